/*
 * These are the event handlers of a customer master form. They cover building an in-store barcode
 * string, opening other screens through `global` helpers, adding values to the MST_COMMENT combo
 * lists, picking a popup icon, managing per-customer photos and a main image, and opening
 * visit-history details. The selected popup icon is kept in two places: its number in
 * `label_POPUO_ID.Text` and the highlighted button in `Btn_POPUP_SELECT`. Some handlers read the
 * customer ID from `txt_USER_ID.Text` and others from the `m_sUSER_ID` field, so the two can point
 * at different customers. Photo handlers copy files into a per-customer folder and then rebuild
 * the thumbnail list from that folder.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Threading;
using System.IO;
using System.Diagnostics;

using System.Resources;

using Quadavik.Windows.Forms;

using Microsoft.VisualBasic;

using CButtonLib;
namespace Beauty_Agent_Private_Cloud {

public partial class frm顧客基本データ : Form
{
    /// <summary>
    /// Asks for confirmation and requires an assigned customer ID. It then builds a 12-character
    /// body and hands it to `clsJAN.MakeJAN13Digit`, whose result goes into `txt_USER_BCD`.
    /// </summary>
    private void Btn_BCD生成_Click(object sender, EventArgs e)
    {
        if (MessageBox.Show("お客様情報呼び出し用のバーコードの値を作成します。\n\nインストア規格準拠(JAN13桁)のバーコード文字列を生成します。よろしいですか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) == DialogResult.No)
        {
            return;
        }

        // Both an empty ID and "-1" count as not yet assigned.
        if (txt_USER_ID.Text == "" || txt_USER_ID.Text=="-1")
        {
            MessageBox.Show("お客様IDの割り当てを先に行ってください。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
            return;
        }

        string sShopCode = global.m_iShopCode.ToString("0000");
        // Layout is "28", a 4-digit shop code and a 6-digit customer ID. For example, shop 12 and
        // ID 345 give "28" + "0012" + "000345" = "280012000345", which is 12 characters. The zero
        // formats pad but never truncate, so a shop code above 9999 or an ID above 999999 makes
        // the string longer, and no barcode is made.
        string sBCD = "28" + sShopCode + global.getInt(txt_USER_ID.Text).ToString("000000");
        clsJAN clsJAN = new clsJAN();
        string s = "";

        // The length check is the only validation of the body. When it fails, the method returns
        // and `txt_USER_BCD` keeps its previous value.
        if (sBCD.Length == 12)
        {
            s = clsJAN.MakeJAN13Digit(sBCD);
        }
        else
        {
            MessageBox.Show("バーコード文字列を作成できませんでした。\n必須項目などの情報が不足しています。");
            return;
        }

        txt_USER_BCD.Text = s;
    }

    private void Btn_BCDヘルプ_Click(object sender, EventArgs e)
    {
        global.Show_WWW_HELP("USER_BCD");
    }

    private void Panel_Header_Paint(object sender, PaintEventArgs e)
    {

    }

    private void Btn_新規_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        Ctrl_Initialize(true);
    }

    private void Btn_顧客検索_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        // The search screen returns an ID string, which `Call_Data` then loads into the form.
        Call_Data(global.Show_DM顧客検索(this, ""));
    }
    private void Btn_保存_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        Set_Save_Data(txt_USER_ID.Text);
    }
    private void Btn_ID検索_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        Call_Data(txt_USER_ID.Text);
    }
    private void Btn_削除_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        Set_Delete_Data(txt_USER_ID.Text);
    }
    private void Btn_印刷_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        // Printing uses the `m_sUSER_ID` field rather than the text box, so it follows whatever
        // that field currently holds.
        global.Show_Print_A4(this, m_sUSER_ID);
    }

    private void Btn_施術カルテ_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        global.Show_顧客施術カルテ(this, txt_USER_ID.Text);
    }
    private void Btn_住所検索_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        string sKanji3 = "";
        string sKanji4 = "";
        string sKanji5 = "";
        int iCnt = 0;

        // Hyphens are removed from the postal code first, so "123-4567" is sent as "1234567". The
        // return value is a count, and the three ref strings are filled by `Set_JYOUSHO`.
        iCnt = global.Set_JYOUSHO(txt_ZipCode.Text.Replace("-",""), ref sKanji3, ref sKanji4, ref sKanji5);
        // The address fields are overwritten only when the count is positive; otherwise they keep
        // what the user typed.
        if (iCnt > 0)
        {
            txt_ADD1.Text = sKanji3;//都道府県名 漢字
            txt_ADD2.Text = sKanji4 + sKanji5;//市区町村名 漢字
        }

    }
    private void Btn_受付_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        global.Show_受付管理(this, txt_USER_ID.Text);
    }
    private void Btn_会計_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        global.Show_売上登録(this, txt_USER_ID.Text);

    }
    private void Panel_Footer_Paint(object sender, PaintEventArgs e)
    {

    }

    private void frm顧客基本データ_KeyPress(object sender, KeyPressEventArgs e)
    {
        // Enter (char 13) reloads the customer, but only while the ID text box has focus.
        string sName = this.ActiveControl.Name;

        if (sName == "txt_USER_ID")
        {
            if (e.KeyChar == (char)13)
            {
                Call_Data(txt_USER_ID.Text);
            }
        }
    }

    private void frm顧客基本データ_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
    {

    }



    private void Btn_紹介者検索_Click(object sender, EventArgs e)
    {

        //参照txtを更新
        string sGetID = global.Show_DM顧客検索(this, "");

        // The search result is written as-is, including an empty string, and the name lookup uses
        // the same value.
        txt_紹介者ID.Text = sGetID;
        txt_紹介者名.Text = global.Get_USER_NAME(sGetID);

    }

    private void Btn_Combo_Edit_共通_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        // The button's Tag carries the field key that the comment management screen edits.
        string sName = ((Control)Sender).Tag.ToString();
        global.Show_コメント管理(this, sName);
    }
    private void Btn_TextBox_Add_共通_ClickButtonArea(object Sender, MouseEventArgs e)
    {

        // The Tag holds the MST_COMMENT field name, and `Text1` holds the name of the control
        // whose value is added. `Controls.Find` with true also searches nested containers.
        string sName = ((CButton)Sender).Tag.ToString();
        string sText = ((CButton)Sender).Text1;

        Control[] Ctrl = this.Controls.Find(sText, true);
        if (Ctrl.Length == 0)
        {
            return;
        }

        // The found control is cast to `TextBox`, so `Text1` must name a text box.
        string sNewValue = ((TextBox)Ctrl[0]).Text;
        Set_ComboAdd(sName, sNewValue);

    }
    private void Btn_Combo_Add_共通_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        string sName = ((Control)Sender).Tag.ToString();
        string sText = ((CButton)Sender).Text1;

        Control[] Ctrl = this.Controls.Find(sText, true);
        if (Ctrl.Length == 0)
        {
            return;
        }

        // Same flow as the text box version, except that the source control must be a `ComboBox`.
        string sNewValue = ((ComboBox)Ctrl[0]).Text;
        Set_ComboAdd(sName, sNewValue);


    }

    /// <summary>
    /// コンボボックスに登録し保存
    /// </summary>
    /// <param name="m_sKey"></param>
    /// <param name="m_sValue"></param>
    void Set_ComboAdd(string m_sKey, string m_sValue)
    {
        clsStr clsStr = new clsStr();
        // A fixed 999-by-9 buffer is filled by `SQL_Select` and reused for both queries below.
        string[,] sList = new string[999, 9];

        string sSql = "";

        //新規登録 update
        sSql = "";
        sSql = sSql + " Select ";
        sSql = sSql + "  COMMENT";
        sSql = sSql + " From MST_COMMENT ";
        sSql = sSql + " Where ";
        // Both the key and the value pass through `clsStr.StrChange` before being concatenated
        // into the SQL.
        sSql = sSql + "     FIELD_NAME=" + clsStr.StrChange(m_sKey) + "";
        sSql = sSql + " and COMMENT   =" + clsStr.StrChange(m_sValue) + "";
        sSql = sSql + " Order by ";
        sSql = sSql + "  DISPLAY_NO";

        sSql = sSql + "";

        // A row is inserted only when no row with the same field name and comment exists, so a
        // duplicate value is never stored twice.
        if (global.m_objDB.SQL_Select(sSql, sList) <= 0)
        {

            int iNum = 0;
            string sNo = "";


            sSql = "";
            sSql = sSql + " Select max(DISPLAY_NO)";
            sSql = sSql + " From MST_COMMENT ";
            sSql = sSql + " Where ";
            sSql = sSql + "  FIELD_NAME=" + clsStr.StrChange(m_sKey) + "";

            sSql = sSql + "";
            // The max `DISPLAY_NO` for this field lands in `sList[0, 0]`. For example, a max of 4
            // gives the new item the number 5.
            global.m_objDB.SQL_Select(sSql, sList);

            //最大の値を次に登録するアイテムの値とする
            iNum = global.getInt(sList[0, 0]) + 1;
            sNo = iNum.ToString();

            sSql = "";
            sSql = sSql + " insert into MST_COMMENT ";
            sSql = sSql + "  (";
            sSql = sSql + "  SHOP_ID";
            sSql = sSql + " ,TERM_ID";
            sSql = sSql + " ,FIELD_NAME";
            sSql = sSql + " ,DISPLAY_NO";
            sSql = sSql + " ,COMMENT";

            sSql = sSql + " ,CREATE_DATE ";
            sSql = sSql + " ,CREATE_STAFF_ID ";
            sSql = sSql + " ,UPDATE_DATE ";
            sSql = sSql + " ,UPDATE_STAFF_ID ";

            sSql = sSql + ")";
            sSql = sSql + "VALUES";
            sSql = sSql + "(";

            // The shop and terminal codes are written as unquoted numbers.
            sSql = sSql + " " + global.m_iShopCode.ToString();
            sSql = sSql + "," + global.m_iTermCode.ToString();

            sSql = sSql + "," + clsStr.StrChange(m_sKey);//ＤＢカラム名
            sSql = sSql + "," + sNo;//セット番号
            sSql = sSql + "," + clsStr.StrChange(m_sValue);//セットされた内容
            // The create and update columns both get the current time and the current staff ID.
            sSql = sSql + "," + clsStr.StrDateTime(DateTime.Now.ToString());
            sSql = sSql + "," + global.m_sSTAFF_ID;
            sSql = sSql + "," + clsStr.StrDateTime(DateTime.Now.ToString());
            sSql = sSql + "," + global.m_sSTAFF_ID;

            sSql = sSql + ")";

            // On failure the error is shown and the method returns before the success message.
            if (global.m_objDB.SQL_Execute(sSql) == false)
            {

                global.Show_ErrorMessage(this,new frmError(), "DB登録に失敗しました");
                return;

            }
        }

        // This message also appears when the value already existed and nothing was inserted.
        global.Show_MSG(this,new frmMsg(), "コンボリストに登録しました");


    }

    private void label36_Click(object sender, EventArgs e)
    {

    }

    private void label_Custom01_Click(object sender, EventArgs e)
    {

    }

    /// <summary>
    /// The label's own Name is the key for the custom-item editor. After the editor closes,
    /// `Set_カスタム項目名` refreshes the label's caption by ref.
    /// </summary>
    private void label_Custom_共通_DoubleClick(object sender, EventArgs e)
    {
        string sName = ((Label)sender).Name;
        global.Show_カスタム項目編集(this, sName);

        Label lbl = (Label)sender;
        Set_カスタム項目名(ref lbl);
    }


    /// <summary>
    /// Keeps a single highlighted icon: the previously chosen button goes back to a 1px gray
    /// border, the new one gets a 3px red border, and it is remembered in `Btn_POPUP_SELECT`.
    /// Sender must be a `CButton`.
    /// </summary>
    private void Btn_POPUP_ICON_SELECT(object Sender)
    {

        //設定のリセット
        if (Btn_POPUP_SELECT != null)
        {
            ((CButton)Btn_POPUP_SELECT).BorderWidth = 1;
            ((CButton)Btn_POPUP_SELECT).BorderColor = Color.Gray;
        }


        ((CButton)Sender).BorderWidth = 3;
        ((CButton)Sender).BorderColor = Color.Red;

        Btn_POPUP_SELECT = Sender;

    }



    /// <summary>
    /// Each icon handler stores its number in `label_POPUO_ID` before highlighting.
    /// `Set_LoadPouUp_Icon` later reads that label to restore the highlight.
    /// </summary>
    private void Btn_POPUP_ICON01_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        label_POPUO_ID.Text = "1";
        Btn_POPUP_ICON_SELECT(Sender);

    }

    private void Btn_POPUP_ICON02_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        label_POPUO_ID.Text = "2";
        Btn_POPUP_ICON_SELECT(Sender);
    }

    private void Btn_POPUP_ICON03_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        label_POPUO_ID.Text = "3";
        Btn_POPUP_ICON_SELECT(Sender);
    }

    private void Btn_POPUP_ICON04_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        label_POPUO_ID.Text = "4";
        Btn_POPUP_ICON_SELECT(Sender);
    }

    private void Btn_POPUP_ICON05_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        label_POPUO_ID.Text = "5";
        Btn_POPUP_ICON_SELECT(Sender);
    }

    private void Btn_POPUP_ICON06_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        label_POPUO_ID.Text = "6";
        Btn_POPUP_ICON_SELECT(Sender);
    }

    private void Btn_POPUP_ICON07_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        label_POPUO_ID.Text = "7";
        Btn_POPUP_ICON_SELECT(Sender);
    }

    private void Btn_POPUP_ICON08_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        label_POPUO_ID.Text = "8";
        Btn_POPUP_ICON_SELECT(Sender);
    }

    private void Btn_ヘルプ所属店_Click(object sender, EventArgs e)
    {
        global.Show_WWW_HELP("顧客所属店");
    }

    private void Btn_メイン画層参照_Click(object sender, EventArgs e)
    {
        // Tabs are selected by position, so reordering the tabs changes which page opens.
        tabControl1.SelectedIndex = 3;
    }

    private void Btn_メイン画像クリア_Click(object sender, EventArgs e)
    {
        DialogResult dlg = global.Show_MSG_YesNo(this,new frmMsg_YesNo(), "メイン画像を削除しますか？");
        if (dlg == DialogResult.No)
        {
            return;
        }

        // The path comes from the `m_sUSER_ID` field. The file is deleted only if it exists, but
        // the picture box is cleared either way.
        string sFileName = global.Get_User_MainImage_FileName(m_sUSER_ID);
        if (File.Exists(sFileName))
        {
            File.Delete(sFileName);
        }

        Pic_メイン画像.Image = null;
    }

    private void Btn_写真追加_ClickButtonArea(object Sender, MouseEventArgs e)
    {

        // The starting folder comes from the DB INI settings and falls back to C:\ when empty or
        // null.
        string m_sDir = global.Get_DB_INI("システム", "写真追加_参照_初期DIR");

        if (m_sDir == "" || m_sDir == null)
        {
            m_sDir = "C:\\";
        }
        // This local variable hides the field of the same name, so photos are copied into the
        // folder of the ID typed in the text box.
        string m_sUSER_ID = txt_USER_ID.Text;

        if (m_sUSER_ID == "")
        {
            global.Show_ErrorMessage(this,new frmError(), "まずお客様IDを確定して下さい。");
            return;
        }

        dlg_Open.InitialDirectory = m_sDir;
        if (dlg_Open.ShowDialog(this) != DialogResult.OK)
        {
            return;
        }

        if (dlg_Open.FileNames.Length < 1)
        {
            return;
        }

        string m_sUserDir_New = global.Get_User_Image_Dir(m_sUSER_ID);

        // 写真フォルダ作成
        if (!Directory.Exists(m_sUserDir_New))
        {
            Directory.CreateDirectory(m_sUserDir_New);
        }

        for (int i = 0; i < dlg_Open.FileNames.Length; i++)
        {
            string m_sPath_old = dlg_Open.FileNames[i];
            // The folder string is joined directly to the file name, so `Get_User_Image_Dir` must
            // return a path ending in a separator.
            string m_sPath_New = m_sUserDir_New + Path.GetFileName(m_sPath_old);

            // Overwrite is true, so a file with the same name replaces the one already in the
            // folder.
            File.Copy(m_sPath_old, m_sPath_New, true);
        }

        // The list is rebuilt from the folder, and `Set_Image_List` shows only .jpg files, so
        // other copied files do not appear.
        Set_Image_List(m_sUserDir_New);
        // The folder of the first chosen file becomes the next starting folder.
        m_sDir = Path.GetDirectoryName(dlg_Open.FileNames[0]);
        global.Set_DB_INI("システム", "写真追加_参照_初期DIR", m_sDir);
    }

    /// <summary>
    /// Clears and rebuilds the thumbnail list at 80x60. Image index i pairs each list item with its
    /// thumbnail, and each item's Tag holds the full path that the photo handlers rely on. Any
    /// exception is shown in a message box, and items added before it stay in the list.
    /// </summary>
    void Set_Image_List(string m_sDir)
    {
        try
        {
            imageList1.Images.Clear();
            listView_写真.Items.Clear();

            string[] sFiles = Directory.GetFiles(m_sDir, "*.jpg");
            int iWidth = 80;
            int iHight = 60;

            imageList1.ImageSize = new Size(iWidth, iHight);
            listView_写真.LargeImageList = imageList1;

            for (int i = 0; i < sFiles.Length; i++)
            {
                Image orig = Image.FromFile(sFiles[i]);
                Image thumb = global.Get_CreateThumbnail(orig, iWidth, iHight);
                string sName = Path.GetFileName(sFiles[i]);

                imageList1.Images.Add(thumb);
                listView_写真.Items.Add(sName, i).Tag = sFiles[i];

                // Only the full-size image is disposed once its thumbnail exists; the thumbnail
                // stays in the image list.
                orig.Dispose();
            }
        }
        catch (Exception ex)
        {
            MessageBox.Show(ex.Message);
        }
    }

    /// <summary>
    /// 写真
    /// </summary>
    void Set_写真サムネ表示_Proc()
    {
        // The hint label is hidden and also moved far outside the visible area.
        label_User_Image_Hint.Visible = false;
        label_User_Image_Hint.Location = new Point(90000, 90000);

        string m_sDir = @global.Get_User_Image_Dir(m_sUSER_ID);

        // When the folder is missing the method returns before `Set_Image_List`, so the list view
        // keeps whatever it showed before.
        if (!System.IO.Directory.Exists(m_sDir))
        {
            label_写真情報.Text = "写真はありません";
            return;
        }

        Set_Image_List(m_sDir);


    }

    private void Btn_写真メイン設定_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        if (listView_写真.SelectedItems.Count <= 0)
        {
            return;
        }

        // The item Text is used only in the prompt; the Tag supplies the full source path.
        string sFileName = listView_写真.SelectedItems[0].Text;
        string sFileName_old = listView_写真.SelectedItems[0].Tag.ToString();

        DialogResult dlg = global.Show_MSG_YesNo(this,new frmMsg_YesNo(), sFileName + "をカルテのメイン画像にしますか？");
        if (dlg == DialogResult.No)
        {
            return;
        }

        string m_sDir = @global.Get_User_MainImage_Dir(m_sUSER_ID);

        // メイン画像フォルダ作成
        if (!System.IO.Directory.Exists(m_sDir))
        {
            System.IO.Directory.CreateDirectory(m_sDir);
        }

        // コピー先ファイル名取得
        string sFileName_new = global.Get_User_MainImage_FileName(m_sUSER_ID);

        // 写真ファイルコピー
        System.IO.File.Copy(sFileName_old, sFileName_new, true);
        // Waits 30 ms after copying before `Set_User_MainImage` reads the new file.
        Thread.Sleep(30);

        // メインイメージ写真表示
        Set_User_MainImage();
    }

    /// <summary>
    /// メイン画像表示
    /// </summary>
    void Set_User_MainImage()
    {
        // The picture box is updated only when the main image file exists; otherwise it is left as
        // it was.
        string sFileName = global.Get_User_MainImage_FileName(m_sUSER_ID);

        if (File.Exists(sFileName))
        {
            Pic_メイン画像.Image = global.CreateImage(sFileName);
            Pic_メイン画像.SizeMode = PictureBoxSizeMode.Zoom;
            Pic_メイン画像.Tag = sFileName;
        }
    }

    private void Btn_写真DIR表示_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        string m_sDir = global.Get_User_Image_Dir(m_sUSER_ID);

        if (!System.IO.Directory.Exists(m_sDir))
        {
            string sMsg = m_sUSER_ID + "の写真はありません";
            // Unlike the other error calls here, this passes a `frmMsg` to `Show_ErrorMessage`.
            global.Show_ErrorMessage(this,new frmMsg(), sMsg);
            label_写真情報.Text = sMsg;
            return;
        }

        clsStr clsStr = new clsStr();
        // Explorer's "/select," switch opens the parent window with this folder highlighted.
        // Single quotes in the `StrChange` output are turned into double quotes for the command
        // line.
        string sParameter = "/select," + @clsStr.StrChange(m_sDir);
        sParameter = sParameter.Replace("'", "\"");
        System.Diagnostics.Process.Start("EXPLORER.EXE", sParameter);
    }

    private void Btn_写真削除_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        if (listView_写真.SelectedItems.Count <= 0)
        {
            return;
        }

        string sFileName = listView_写真.SelectedItems[0].Text;
        string sFileName_old = listView_写真.SelectedItems[0].Tag.ToString();

        DialogResult dlg = global.Show_MSG_YesNo(this,new frmMsg_YesNo(), sFileName + "を削除しますか？");
        if (dlg == DialogResult.No)
        {
            return;
        }

        // After deleting, the thumbnails are reloaded from the `m_sUSER_ID` field's folder, not
        // from the deleted file's folder.
        File.Delete(sFileName_old);
        Set_写真サムネ表示_Proc();
    }

    private void Btn_写真サムネ表示_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        Set_写真サムネ表示_Proc();
    }

    private void listView_写真_DoubleClick(object sender, EventArgs e)
    {
        if (listView_写真.SelectedItems.Count <= 0)
        {
            return;
        }

        global.Show_ImageFile(listView_写真.SelectedItems[0].Tag.ToString());
    }

    private void listView_写真_SelectedIndexChanged(object sender, EventArgs e)
    {
        if (listView_写真.SelectedItems.Count <= 0)
        {
            return;
        }

        string sFileName = listView_写真.SelectedItems[0].Tag.ToString();
        // The label shows the file's last-write time.
        label_写真情報.Text = "ファイル作成日時:" + File.GetLastWriteTime(sFileName).ToString();
    }

    #region 来店履歴・支払授受

    private void Btn_来店履歴更新_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        Show_来店履歴と支払();
    }

    private void Btn_来店履歴旧データ_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        Show_来店履歴と支払_旧データ();
    }

    private void Btn_施術履歴更新_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        Show_施術履歴();

    }

    private void Btn_紹介履歴更新_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        Show_紹介履歴();
    }

    private void listView_来店履歴_DoubleClick(object sender, EventArgs e)
    {
        if ((listView_来店履歴.SelectedItems.Count <= 0))
        {
            return;
        }

        // Regular rows take the register number from sub-item 2 and the sales date from sub-item
        // 4.
        string m_iREG_NO = listView_来店履歴.SelectedItems[0].SubItems[2].Text;
        string m_sSales_Date = listView_来店履歴.SelectedItems[0].SubItems[4].Text;


        //旧データは旧データ用の明細参照で開く
        if (listView_来店履歴.SelectedItems[0].Text == "OLD")
        {
            m_sSales_Date = listView_来店履歴.SelectedItems[0].SubItems[1].Text;
            m_iREG_NO = listView_来店履歴.SelectedItems[0].SubItems[10].Text;
            global.Show_過去売上明細参照OLD(this, m_iREG_NO, m_sSales_Date);
            return;
        }



        m_iREG_NO = listView_来店履歴.SelectedItems[0].SubItems[2].Text;
        m_sSales_Date = listView_来店履歴.SelectedItems[0].SubItems[4].Text;
        global.Show_過去売上明細参照(this, m_iREG_NO, m_sSales_Date);
    }
    private void listView_来店履歴_SelectedIndexChanged(object sender, EventArgs e)
    {
    }

    #endregion


    /// <summary>
    /// ポップアップアイコン選択状態の復元
    /// </summary>
    void Set_LoadPouUp_Icon()
    {
        // Only "1" to "8" restore a highlight. An empty or any other value leaves the current
        // highlight unchanged.
        if (label_POPUO_ID.Text == "") return;

        string sICON_NO = label_POPUO_ID.Text;


        switch (sICON_NO)
        {
            case "1":
                Btn_POPUP_ICON_SELECT(Btn_POPUP_ICON01);

                break;
            case "2":
                Btn_POPUP_ICON_SELECT(Btn_POPUP_ICON02);

                break;
            case "3":
                Btn_POPUP_ICON_SELECT(Btn_POPUP_ICON03);

                break;
            case "4":
                Btn_POPUP_ICON_SELECT(Btn_POPUP_ICON04);

                break;
            case "5":
                Btn_POPUP_ICON_SELECT(Btn_POPUP_ICON05);

                break;
            case "6":
                Btn_POPUP_ICON_SELECT(Btn_POPUP_ICON06);

                break;
            case "7":
                Btn_POPUP_ICON_SELECT(Btn_POPUP_ICON07);

                break;
            case "8":
                Btn_POPUP_ICON_SELECT(Btn_POPUP_ICON08);

                break;
        }

    }
    private void tabControl1_SelectedIndexChanged(object sender, EventArgs e)
    {
        // The tab is matched by its caption, so renaming the "ポップアップ" tab stops the icon highlight
        // from being restored.
        string m_sName = tabControl1.SelectedTab.Text;

        switch (m_sName)
        {
            case "ポップアップ":

                Set_LoadPouUp_Icon();

                break;

            default:

                break;
        }

    }

    private void txt_USER_ID_TextChanged(object sender, EventArgs e)
    {

    }

    /// <summary>
    /// Disposes the components container only on an explicit dispose, then passes the call to the
    /// base form.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
        if (disposing && (components != null))
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

}
}
