/*
 * Builds the main menu form in code: a flow panel holding a staff picker, a grid of buttons that
 * each call one handler, and two info labels. Choosing a staff entry copies that person's ID, name
 * and password into the shared static global state, which later screens and the reporter hand-off
 * read. Most buttons open a screen modally through Show_Screen, which disposes it once it closes.
 * The others run the closing or inspection routine, show the SNTP time, or start the reporter. Two
 * close handlers hold off an Application.Exit close while dialogs are open, and call
 * global.All_Off unless m_bアプリ終了 is set.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

/// <summary>
/// メインメニュー：担当者の選択と、各画面・処理の呼出ボタン
/// </summary>
public class mdi基本 : Form
{
    /// <summary>
    /// DropDownList keeps Text equal to one of the items Set_StaffCombo put in, which the selection
    /// handler splits on ':' to get the ID.
    /// </summary>
    private ComboBox combo_担当者 = new ComboBox();
    /// <summary>
    /// Both labels are output areas, written by the time button and passed into the closing or
    /// inspection routine.
    /// </summary>
    private Label label_情報1 = new Label();
    private Label label_情報2 = new Label();
    private FlowLayoutPanel panel_メニュー = new FlowLayoutPanel();

    public mdi基本()
    {
        Text = "Beauty Agent Cloud";
        ClientSize = new Size(780, 300);
        StartPosition = FormStartPosition.CenterScreen;

        panel_メニュー.Dock = DockStyle.Fill;
        panel_メニュー.Padding = new Padding(10);
        Controls.Add(panel_メニュー);

        //担当者
        panel_メニュー.Controls.Add(new Label { Text = "担当者", AutoSize = true, Margin = new Padding(3, 8, 3, 3) });
        combo_担当者.DropDownStyle = ComboBoxStyle.DropDownList;
        combo_担当者.Width = 300;
        panel_メニュー.Controls.Add(combo_担当者);
        // The flow break puts the buttons on a new row under the staff picker.
        panel_メニュー.SetFlowBreak(combo_担当者, true);

        Add_Button("売上登録", Btn_売上登録_Click);
        Add_Button("入金", Btn_入金_Click);
        Add_Button("出金", Btn_出金_Click);
        Add_Button("顧客", Btn_顧客_Click);
        Add_Button("顧客検索", Btn_顧客検索_Click);
        Add_Button("精算・点検", Btn_精算点検_Click);
        Add_Button("時刻合わせ", Btn_時刻合わせ_Click);
        Add_Button("バックアップ", Btn_バックアップ_Click);
        Add_Button("ライセンス認証", Btn_ライセンス認証_Click);
        Add_Button("レポーター", Btn_レポーター_Click);
        // Add_Button returns the button, so 終了 can end its row and the two info labels start on a
        // row of their own.
        panel_メニュー.SetFlowBreak(Add_Button("終了", Btn_終了_Click), true);

        label_情報1.AutoSize = label_情報2.AutoSize = true;
        panel_メニュー.Controls.Add(label_情報1);
        panel_メニュー.Controls.Add(label_情報2);

        // The handler is attached only after the combo is filled and then run once by hand, so the
        // staff globals match the starting selection whether or not filling raised the event.
        global.Set_StaffCombo(combo_担当者, global.m_sSTAFF_ID);
        combo_担当者.SelectedIndexChanged += combo_担当者_SelectedIndexChanged;
        combo_担当者_SelectedIndexChanged(null, null);
        FormClosed += delegate { if (!global.m_bアプリ終了) global.All_Off(); };     //バックアップ画面は自分で All_Off する
        //画面の中の Application.Exit でこのメニューまで閉じられると Mono では Run が終わらない：画面だけ閉じ、メニューは後で自分で閉じる
        FormClosing += (s, e) =>
        {
            // ToArray takes a snapshot, because closing a form removes it from
            // Application.OpenForms, which is being enumerated.
            Form[] dlg = Application.OpenForms.Cast<Form>().Where(f => f.Modal).ToArray();
            // Only an Application.Exit close with modal forms open is cancelled; the dialogs
            // close, their Show_Screen calls return, and a handler such as Btn_バックアップ_Click then
            // closes the menu itself.
            if (e.CloseReason == CloseReason.ApplicationExitCall && dlg.Length > 0) { e.Cancel = true; foreach (Form f in dlg) f.Close(); }
        };
    }

    private Button Add_Button(string sText, EventHandler h)
    {
        // Name is "Btn_" plus the caption, for example "Btn_終了", so a button can be found by name.
        Button btn = new Button { Name = "Btn_" + sText, Text = sText, Size = new Size(130, 60) };
        btn.Click += h;
        panel_メニュー.Controls.Add(btn);
        return btn;
    }

    //各画面はモーダルで開く（画面は自分で Close する）
    private void Show_Screen(Form f)
    {
        // The form is disposed after ShowDialog returns, but its fields stay readable, as
        // Btn_顧客検索_Click relies on when it reads m_sUSER_ID.
        using (f) f.ShowDialog(this);
    }

    //担当者の選択
    private void combo_担当者_SelectedIndexChanged(object sender, EventArgs e)
    {
        // An empty selection leaves the previous staff globals unchanged.
        if (combo_担当者.Text == "") return;
        // For an item "12:…" the ID is "12"; text without ':' is taken whole.
        global.m_sSTAFF_ID = combo_担当者.Text.Split(':')[0];
        global.m_sSTAFF_NAME = global.Get_ValueSplit(combo_担当者.Text, 1);
        // The password is kept so Btn_レポーター_Click can pass it on.
        global.m_sSTAFF_PW = global.cMST.Get_STAFF_PW(global.m_sSTAFF_ID);
    }

    private void Btn_売上登録_Click(object sender, EventArgs e)
    {
        global.Show_売上登録(this, "");
    }

    private void Btn_入金_Click(object sender, EventArgs e)
    {
        Show_Screen(new frm現金_入金());
    }

    private void Btn_出金_Click(object sender, EventArgs e)
    {
        Show_Screen(new frm現金_出金());
    }

    private void Btn_顧客_Click(object sender, EventArgs e)
    {
        Show_Screen(new Beauty_Agent_Private_Cloud.frm顧客基本データ());
    }

    //検索で呼び出した顧客を開く
    private void Btn_顧客検索_Click(object sender, EventArgs e)
    {
        Beauty_Agent_Private_Cloud.frm顧客検索 f = new Beauty_Agent_Private_Cloud.frm顧客検索();
        Show_Screen(f);
        // An empty ID means no customer was picked, so no second screen opens.
        if (f.m_sUSER_ID != "")
        {
            Show_Screen(new Beauty_Agent_Private_Cloud.frm顧客基本データ { m_sUSER_ID = f.m_sUSER_ID });
        }
    }

    //はい＝精算(Z)、いいえ＝点検(X)
    private void Btn_精算点検_Click(object sender, EventArgs e)
    {
        // Yes gives "Z"; No or any other result gives "X".
        string sX_or_Z = global.Show_MSG_YesNo(this, new frmMsg_YesNo(), "精算しますか？\n（いいえ＝点検）") == DialogResult.Yes ? "Z" : "X";
        int iErrorCode = 0;
        string sErr = "";
        // A nonzero return is a failure, and sErr is then shown.
        if (new clsSeisan_Tenken().proc_Exec_Seisan_Tenken("1", global.m_iShopCode.ToString(), global.m_iTermCode.ToString(),
            global.m_sEOD_DATE, global.m_iEOD_No.ToString(), sX_or_Z, false, false, ref iErrorCode, ref sErr, label_情報1, label_情報2) != 0)
        {
            global.Show_ErrorMessage(this, new frmError(), sErr);
        }
        else if (sX_or_Z == "Z")
        {
            // Only a successful Z sets the flag, both in memory and in the database settings; X
            // changes nothing.
            global.m_iEOD_FLG = 1;          //精算済み：次の起動で次の営業日を開く
            global.Set_DB_INI("SYSTEM", "EOD_FLG", "1");
        }
    }

    private void Btn_時刻合わせ_Click(object sender, EventArgs e)
    {
        label_情報1.Text = "時刻合わせ：" + global.m_sNTP_SERVER_URL;
        // The handler only shows the returned string; it sets nothing here.
        label_情報2.Text = clsSNTP.Get_SNTP_DateTime();
    }

    private void Btn_バックアップ_Click(object sender, EventArgs e)
    {
        Show_Screen(new Beauty_Agent_Cloud.frmバックアップ管理());
        if (global.m_bアプリ終了) Close();      //バックアップ後はプログラムを終える
    }

    private void Btn_ライセンス認証_Click(object sender, EventArgs e)
    {
        Show_Screen(new frmライセンス認証());
    }

    //ログイン中の担当者を引き継いでレポーターを起動
    private void Btn_レポーター_Click(object sender, EventArgs e)
    {
        // The login values are written before the process starts, so they are in place when it
        // reads the settings.
        global.Set_DB_INI("SYSTEM", "RPT_LOGIN_STAFF_ID", global.m_sSTAFF_ID);
        global.Set_DB_INI("SYSTEM", "RPT_LOGIN_STAFF_PW", global.m_sSTAFF_PW);
        global.Set_DB_INI("SYSTEM", "RPT_LOGIN_STAFF_NAME", global.m_sSTAFF_NAME);
        global.CreateProcess(global.GetAppPath() + "Beauty_Agent_Reporter.exe", "", 1);
    }

    private void Btn_終了_Click(object sender, EventArgs e)
    {
        // Close goes through FormClosing, which does not cancel since the reason is not an
        // Application.Exit call, and then FormClosed.
        Close();
    }
}
