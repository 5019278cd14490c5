/*
 * Lists the backup files found under the configured backup folder and lets the user pick one to
 * delete, change the backup folder, or run a new backup that closes the application. The load
 * handler clears the controls and then calls Call_Data, which shows the folder stored in
 * global.m_sBACKUP_DIR and rebuilds the list through Set_ListView. Each list row keeps the file's
 * full path in its hidden first column, and the selection handler copies that path into
 * label_選択zip, which the delete button then reads as the file to remove. The header panel's mouse
 * handlers let the borderless form be dragged by its title area.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

using System.IO;

namespace Beauty_Agent_Cloud {
    public partial class frmバックアップ管理 : Form {
       
        #region "ドラッグ関連"
        /// <summary>
        /// マウスのポインタ位置
        /// </summary>
        Point mousePoint;
        #endregion
        
        /// <summary>
        /// フォームインスタンスの生成
        /// </summary>
        public frmバックアップ管理() {
            InitializeComponent();

            //画面スタイルの反映
            global.Set_CommonStyle(this);
        }

        /// <summary>
        /// Form_Load
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void frmバックアップ管理_Load(object sender, EventArgs e) {
            //コントロールの初期化処理
            Ctrl_Initialize();

            //データの読み込み
            this.Call_Data();
        }

        /// <summary>
        /// コントロールの初期化処理
        /// </summary>
        private void Ctrl_Initialize() {
            txt_BAK_DIR.Text = "";
            label_選択zip.Text = "";
            listView_Item.Items.Clear();

        }

        /// <summary>
        /// 初期データの読み込み
        /// </summary>
        private void Call_Data() {
            // The text box is reset to the saved folder on every load or refresh, so a path picked
            // with 参照 but not saved with 設定する is replaced here.
            txt_BAK_DIR.Text = global.m_sBACKUP_DIR;

            //バックアップフォルダが見つからない場合
            if (!Directory.Exists(global.m_sBACKUP_DIR)) {
                MessageBox.Show("バックアップフォルダにアクセスできません。\n\n" + global.m_sBACKUP_DIR + "\n\n確認してください。");
                // Returning here skips Set_ListView, so the list is not rebuilt when the folder
                // cannot be reached.
                return;
            }
            this.Set_ListView();
        }

        /// <summary>
        /// バックアップリストのセット
        /// </summary>
        private void Set_ListView() {
            listView_Item.Items.Clear();

            //バックアップディレクトリ情報取得
            DirectoryInfo dInfo;

            dInfo = new DirectoryInfo(global.m_sBACKUP_DIR);

            // AllDirectories also picks up .mdb files in subfolders of the backup folder.
            foreach (FileInfo FI in dInfo.GetFiles("*.mdb", SearchOption.AllDirectories)) {
                // The full path goes into the first column, which has width 0, so it stays hidden
                // but is still available as item.Text for selection and deletion.
                ListViewItem item = listView_Item.Items.Add(FI.FullName);
                item.SubItems.Add(FI.CreationTime.ToString("yyyy/MM/dd HH:mm:ss"));
                item.SubItems.Add(FI.Name);
                // Integer division by 1,000,000 truncates before formatting: a file of 2,500,000
                // bytes shows "2", and any file under 1,000,000 bytes shows "0".
                item.SubItems.Add((FI.Length / 1000000).ToString("#,##0"));
                item.SubItems.Add("???");
                item.SubItems.Add("???");
            }
        }

        /// <summary>
        /// ヘルプボタン
        /// </summary>
        /// <param name="Sender"></param>
        /// <param name="e"></param>
        private void Btn_ヘルプ_ClickButtonArea(Object Sender, MouseEventArgs e) {
            global.Show_HELP_Proc(this, "", "");
        }

        /// <summary>
        /// 閉じるボタン
        /// </summary>
        /// <param name="Sender"></param>
        /// <param name="e"></param>
        private void Btn_閉じる_ClickButtonArea(Object Sender, MouseEventArgs e) {
            this.Close();
        }

        #region "ドラッグ関連処理"
        /// <summary>
        /// ドラッグ開始処理
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Panel_Header_MouseDown(object sender, MouseEventArgs e) {
            //フォーム内でマウスのボタンが押されているか調べる
            if ((e.Button & MouseButtons.Left) == MouseButtons.Left) {
                //現在のマウスポインタの位置を記憶する
                mousePoint = new Point(e.X, e.Y);
            }
        }

        /// <summary>
        /// ドラッグ処理
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Panel_Header_MouseMove(object sender, MouseEventArgs e) {
            //フォーム内でマウスのボタンが押されているか調べる
            if ((e.Button & MouseButtons.Left) == MouseButtons.Left) {
                //フォームの左上角を座標を求める
                this.Left += e.X - mousePoint.X;
                // mousePoint is the press position inside the header, and the panel moves with the
                // form, so adding the pointer's offset from that point keeps the same spot under
                // the cursor; pressing at (100,20) and moving to (110,25) shifts the form 10 right
                // and 5 down.
                this.Top += e.Y - mousePoint.Y;
            }
        }
        #endregion

        #region "顧客DBローカル保存先"

        /// <summary>
        /// 参照ボタン
        /// </summary>
        /// <param name="Sender"></param>
        /// <param name="e"></param>
        private void Btn_参照_ClickButtonArea(Object Sender, MouseEventArgs e) {

            if (folderBDLG.ShowDialog(this) == DialogResult.Cancel) { return; }
            // A trailing backslash is appended to the chosen folder before it is shown in the text
            // box.
            txt_BAK_DIR.Text = folderBDLG.SelectedPath + @"\";

        }

        /// <summary>
        /// 設定変更ボタン
        /// </summary>
        /// <param name="Sender"></param>
        /// <param name="e"></param>
        private void Btn_設定変更_ClickButtonArea(Object Sender, MouseEventArgs e) {
            // Only an existing folder is accepted; on success the path updates the in-memory
            // setting and is written to the INI file under SYSTEM / BACKUP_DIR, but the list is
            // not reloaded until リスト更新 is pressed.
            if (!Directory.Exists(this.txt_BAK_DIR.Text)) {
                global.Show_ErrorMessage(this, new frmError(), "バックアップ先に指定したフォルダが正しくありません。再度設定して下さい。");
                return;
            }
            global.m_sBACKUP_DIR = this.txt_BAK_DIR.Text;
            global.cINI.SetPara("SYSTEM", "BACKUP_DIR", global.m_sBACKUP_DIR);
            global.Show_MSG(this, new frmMsg(), "バックアップ先を設定しました");
        }

        #endregion

        #region  "バックアップ処理"

        private void Btn_バックアップ開始_ClickButtonArea(Object Sender, MouseEventArgs e) {
            if (global.Show_MSG_YesNo(this, new frmMsg_YesNo(), "今すぐバックアップを取りますか？\nシステムは終了します。") == DialogResult.No) { return; }

            // The steps run in a fixed order: the application-exit flag is set and All_Off is
            // called, then the database is closed before optimization and the backup itself run,
            // and only then does the application exit.
            global.m_bアプリ終了 = true;
            global.All_Off();
            global.m_objDB.CloseDB();
            global.Set_DB最適化_proc(this);
            global.Set_BackUp();

            Application.Exit();


        }

        #endregion

        #region  "クラウド連携"

        /// <summary>
        /// クラウドアップボタン（未使用）
        /// </summary>
        /// <param name="Sender"></param>
        /// <param name="e"></param>
        private void Btn_クラウドUP_ClickButtonArea(Object Sender, MouseEventArgs e) {
            if (global.Show_MSG_YesNo(this, new frmMsg_YesNo(), "選択ファイルをプライベートクラウドにバックしますか？") == DialogResult.No) { return; }
            MessageBox.Show("★工事中★");
        }

        /// <summary>
        /// クラウドダウンボタン（未使用）
        /// </summary>
        /// <param name="Sender"></param>
        /// <param name="e"></param>
        private void Btn_クラウドDL_ClickButtonArea(Object Sender, MouseEventArgs e) {
            if (global.Show_MSG_YesNo(this, new frmMsg_YesNo(), "プライベートクラウドからダウンロードしますか？") == DialogResult.No) { return; }
            MessageBox.Show("★工事中★");
        }


        #endregion

        #region  "バックアップ管理処理"

        /// <summary>
        /// 削除ボタン
        /// </summary>
        /// <param name="Sender"></param>
        /// <param name="e"></param>
        private void Btn_削除_ClickButtonArea(Object Sender, MouseEventArgs e) {
            // An empty label means no file has been selected yet, so nothing is deleted.
            if (label_選択zip.Text == "") { return; }
            if (global.Show_MSG_YesNo(this, new frmMsg_YesNo(), "削除しますか？") == DialogResult.No) { return; }
            System.IO.File.Delete(label_選択zip.Text);
            // The list is rebuilt from disk so that the deleted file no longer appears.
            Set_ListView();

        }

        /// <summary>
        /// 復元ボタン
        /// </summary>
        /// <param name="Sender"></param>
        /// <param name="e"></param>
        private void Btn_復元_ClickButtonArea(Object Sender, MouseEventArgs e) {
            global.Show_ErrorMessage(this, new frmError(), "復元ツールは未インストールです");
        }

        #endregion

        private void listView_Item_SelectedIndexChanged(object sender, EventArgs e) {
            // SelectedIndexChanged also fires when a selection is cleared, and returning then
            // leaves the previously chosen path in the label.
            if (listView_Item.SelectedItems.Count <= 0) { return; }
            if (listView_Item.SelectedItems[0].Text != "") {
                label_選択zip.Text = listView_Item.SelectedItems[0].Text;
                label_選択zip.AutoSize = true;
            }
        }

        /// <summary>
        /// リスト更新
        /// </summary>
        /// <param name="Sender"></param>
        /// <param name="e"></param>
        private void Btn_リスト更新_ClickButtonArea(Object Sender, MouseEventArgs e) {
            // Reloads the saved folder path and the file list in the same way as the form's load
            // event.
            this.Call_Data();
            global.Show_MSG(this, new frmMsg(), "リストを更新しました");
        }

    }
}
