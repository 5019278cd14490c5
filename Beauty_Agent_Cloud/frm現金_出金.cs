/*
 * Records a cash withdrawal at the register. The user picks a withdrawal category from up to
 * twelve buttons filled from the master table and counts notes and coins per denomination with +1,
 * +5, +10 and clear buttons. The counts live in this form's fields and are pushed into cGenKin
 * after every change, and the labels and total are read back from it. The register button appears
 * once a category and a positive total exist. Registering writes a cRegi record and a cGenKin
 * record under one shared new slip number with category code 42, then prints, sends the
 * drawer-open command and closes the form.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

public partial class frm現金_出金 : Form
{
    /// <summary>
    /// Count of each denomination entered so far, one field per denomination; they start at zero,
    /// only AddTisuu changes them, and each stays between 0 and MAX_SU.
    /// </summary>
    private double lgSu_10000;
    private double lgSu_5000;
    private double lgSu_2000;
    private double lgSu_1000;
    private double lgSu_500;
    private double lgSu_100;
    private double lgSu_50;
    private double lgSu_10;
    private double lgSu_5;
    private double lgSu_1;
    /// <summary>
    /// Upper limit for any single denomination count; an add that would pass it is rejected whole
    /// rather than capped.
    /// </summary>
    private const int MAX_SU = 999;
    /// <summary>
    /// Cursor position inside Panel_Header at the moment the left button went down; the drag
    /// handler measures movement against it.
    /// </summary>
    private Point mousePoint;
    private System.ComponentModel.IContainer components;
    private Label lblSum;
    private Label label18;
    private Label lbl1;
    private Label label16;
    private Label lbl5;
    private Label label9;
    private Label label8;
    private Timer timer_now;
    private Label label10;
    private Label label11;
    private Label label12;
    private Label label13;
    private Label label14;
    private Label label15;
    private Label lbl10;
    private Label lbl50;
    private Label lbl100;
    private Label lbl500;
    private Label lbl1000;
    private Label lbl2000;
    private Label lbl5000;
    private Label lbl10000;
    private CButtonLib.CButton button_Plus1_1;
    private CButtonLib.CButton button_Plus5_1;
    private CButtonLib.CButton button_Plus10_1;
    private CButtonLib.CButton button_Plus1_5;
    private CButtonLib.CButton button_Plus5_5;
    private CButtonLib.CButton button_Plus10_5;
    private CButtonLib.CButton button_Plus1_10;
    private CButtonLib.CButton button_Plus5_10;
    private CButtonLib.CButton button_Plus10_10;
    private CButtonLib.CButton button_Plus1_50;
    private CButtonLib.CButton button_Plus5_50;
    private CButtonLib.CButton button_Plus10_50;
    private CButtonLib.CButton button_Plus1_100;
    private CButtonLib.CButton button_Plus5_100;
    private CButtonLib.CButton button_Plus10_100;
    private CButtonLib.CButton button_Plus1_500;
    private CButtonLib.CButton button_Plus5_500;
    private CButtonLib.CButton button_Plus10_500;
    private CButtonLib.CButton button_Plus1_1000;
    private CButtonLib.CButton button_Plus5_1000;
    private CButtonLib.CButton button_Plus10_1000;
    private CButtonLib.CButton button_Plus1_2000;
    private CButtonLib.CButton button_Plus5_2000;
    private CButtonLib.CButton button_Plus10_2000;
    private CButtonLib.CButton button_Plus1_5000;
    private CButtonLib.CButton button_Plus5_5000;
    private CButtonLib.CButton button_Plus10_5000;
    private CButtonLib.CButton button_Plus1_10000;
    private CButtonLib.CButton button_Plus5_10000;
    private CButtonLib.CButton button_Plus10_10000;
    private CButtonLib.CButton button_Clear_1;
    private CButtonLib.CButton button_Clear_5;
    private CButtonLib.CButton button_Clear_10;
    private CButtonLib.CButton button_Clear_50;
    private CButtonLib.CButton button_Clear_100;
    private CButtonLib.CButton button_Clear_500;
    private CButtonLib.CButton button_Clear_1000;
    private CButtonLib.CButton button_Clear_2000;
    private CButtonLib.CButton button_Clear_5000;
    private CButtonLib.CButton button_Clear_10000;
    private CButtonLib.CButton button_Kubun1;
    private CButtonLib.CButton button_Kubun2;
    private CButtonLib.CButton button_Kubun3;
    private CButtonLib.CButton button_Kubun4;
    private CButtonLib.CButton button_Kubun5;
    private CButtonLib.CButton button_Kubun6;
    private CButtonLib.CButton button_Kubun7;
    private CButtonLib.CButton button_Kubun8;
    private CButtonLib.CButton button_Kubun9;
    private CButtonLib.CButton button_Kubun10;
    private CButtonLib.CButton button_Kubun11;
    private CButtonLib.CButton button_Kubun12;
    private Panel panel1;
    private Panel panel2;
    private CButtonLib.CButton button_CLR;
    private CButtonLib.CButton button_num9;
    private CButtonLib.CButton button_num6;
    private CButtonLib.CButton button_num1;
    private CButtonLib.CButton button_num3;
    private CButtonLib.CButton button_num4;
    private CButtonLib.CButton button_num7;
    private CButtonLib.CButton button_num8;
    private CButtonLib.CButton button_num0;
    private CButtonLib.CButton button_num5;
    private CButtonLib.CButton button_num2;
    private TextBox txtInput;
    private Label lblInputInfo;
    private Label Label_Title2;
    private Panel Panel_Header;
    private CButtonLib.CButton Btn_ヘルプ;
    private Label Label_Title;
    private CButtonLib.CButton Btn_閉じる;
    private Panel Panel_Footer;
    private CButtonLib.CButton Btn_キャンセル;
    private CButtonLib.CButton Btn_登録;

    /// <summary>
    /// Holds the counts, the chosen category and its name between SetDisplay, the category click
    /// and registration, so all of them must use this one instance.
    /// </summary>
    cls現金管理 cGenKin = new cls現金管理();
    /// <summary>
    /// Writes the POS total and journal side of the registration; it gets the same slip number as
    /// cGenKin in Set_DB登録_proc.
    /// </summary>
    clsRegi cRegi = new clsRegi();

    public frm現金_出金()
    {
        InitializeComponent();
        // Runs after InitializeComponent so the shared style is applied to controls that already
        // exist.
        global.Set_CommonStyle(this);
    }


    clsIniFile GetIniFile()
    {
        return global.cINI;
    }


    clsDB GetDB()
    {
        return global.m_objDB;
    }


    void ShowNowDateTime()
    {
    }


    private void timer_now_Tick(object sender, EventArgs e)
    {
        ShowNowDateTime();
    }


    /// <summary>
    /// Load handler: fills the category buttons and shows the zero counts before the user can act.
    /// </summary>
    private void frmKanri_Genkin_Syukkin_Load(object sender, EventArgs e)
    {
        // 起動時初期化
        Ctrl_Initialize();
    }


    /// <summary>
    /// 起動時入力項目初期化
    /// </summary>
    private void Ctrl_Initialize()
    {
        // マスタ情報読み込み
        Get_Load_DB_MST();

        // 現金の数表示
        SetDisplay();
    }


    /// <summary>
    /// マスタ情報取得
    /// </summary>
    private void Get_Load_DB_MST()
    {
        int row;
        int intCnt;

        // 勘定科目ボタンを一用に表示
        // マスタから情報取得し、ラベルに表示
        {
            // Resets all twelve category buttons to empty, disabled and hidden first, so slots
            // with no master row stay unusable.
            row = 12;
            for (int i = 0; i < row; i++)
            {
                Controls["button_Kubun" + (i + 1).ToString()].Tag = "";
                Controls["button_Kubun" + (i + 1).ToString()].Text = "";
                Controls["button_Kubun" + (i + 1).ToString()].Enabled = false;
                Controls["button_Kubun" + (i + 1).ToString()].Visible = false;
            }
        }

        {
            // 最大数を取得
            // １ｂｙｔｅ目の配列数
            intCnt = global.cMST.m_sMST_POS_SYUKKIN.GetUpperBound(0);

            // データが１件以下だったらNO_DATA
            if (intCnt <= 0)
            {
                // With no usable rows every category button stays hidden, so no category can be
                // chosen and the register button never shows.
                return;
            }

            // マスター情報をボタンのテキストにセット
            for (int i = 0; i < intCnt; i++)
            {
                // A null code in column 1 ends the list; later rows are not looked at even if they
                // hold data.
                if (global.cMST.m_sMST_POS_SYUKKIN[i, 1] == null)
                    break;

                // Column 1 goes into Tag as the category code, which the click handler turns into
                // an int; column 2 is the text shown on the button.
                Controls["button_Kubun" + (i + 1).ToString()].Tag = global.cMST.m_sMST_POS_SYUKKIN[i, 1];
                Controls["button_Kubun" + (i + 1).ToString()].Text = global.cMST.m_sMST_POS_SYUKKIN[i, 2];
                Controls["button_Kubun" + (i + 1).ToString()].Enabled = true;
                Controls["button_Kubun" + (i + 1).ToString()].Visible = true;
            }
        }
    }


    /// <summary>
    /// 登録ボタンClickイベント
    /// </summary>
    /// <param name="Sender"></param>
    /// <param name="e"></param>
    private void Btn_登録_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        //' 新規伝票番号設定
        Set_DB登録_proc();

        // Registration closes the form straight away, without the drawer wait and file clear that
        // the close and cancel buttons run.
        Show_ReturnWindow();
    }


    /// <summary>
    /// DBの更新・登録
    /// </summary>
    private void Set_DB登録_proc()
    {
        // A single new slip number ties the cRegi and cGenKin records together, so it is fetched
        // once and given to both.
        int iNew_DEN_No = cRegi.Set_New_DEN_No();

        // 現金管理統計
        cRegi.m_iDEN_No = iNew_DEN_No;
        // Category code 42 is set on both objects; it is also what gets logged with the drawer
        // open below.
        cRegi.m_iKUBUN = 42;
        // Steps on cRegi run in this order: add the total row, calculate and register, then update
        // the latest sales information.
        cRegi.Set_TRAM_POS_TTL_Add();

        // DBへ登録(TRAN_POS_TTL)
        // 支払い方法データ(TRAN_POS_SHIHARAI)は無し
        cRegi.Set_POS_Calc();

        // 直近の売り上げ情報を更新
        cRegi.Set_TRAN_DB_UpDate();


        // 現金管理テーブル
        cGenKin.m_iDEN_No = iNew_DEN_No;
        cGenKin.m_iKUBUN = 42;
        // The shop, terminal and end-of-day values are copied from the globals at the moment of
        // registration.
        cGenKin.m_iSHOP_ID = global.m_iShopCode;
        cGenKin.m_iTERM_ID = global.m_iTermCode;
        cGenKin.m_sEOD_DATE = global.m_sEOD_DATE;
        cGenKin.m_iEOD_NO = global.m_iEOD_No;
        cGenKin.Set_TRAM_POS_GENKIN_Add();

        // 直近の売り上げ情報を更新
        cGenKin.Set_TRAN_DB_UpDate();
        string sErr = "";
        // A print failure only shows the error text; the database writes above are already done
        // and the steps below still run.
        if (!clsPosPrint.DoPrint_Genkin(ref cGenKin, ref sErr))
        {
            global.Show_ErrorMessage(this, new frmError(), "印刷エラー\n\n" + sErr);
        }

        //チェッカー連動処理
        cRegi.Update_E_Jnl();

        // ドロワーOPEN コマンド送信
        clsPosDrawer.DoDrawerOpen_Cmd();

        // ドロワーOPENログ記録
        global.Set_DrawerOpen(cRegi.m_iKUBUN);
    }


    /// <summary>
    ///  閉じるボタン処理
    /// </summary>
    /// <param name="Sender"></param>
    /// <param name="e"></param>
    private void Btn_閉じる_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        //' ドロワ開閉待機
        clsPosDrawer.WaitDrawer();

        ////' テキストファイルを空にする
        clsPosDrawer.ClearFile();

        // Runs the drawer wait and file clear before closing, the same sequence as the cancel
        // button.
        Show_ReturnWindow();
    }


    /// <summary>
    /// 画面の終了処理
    /// </summary>
    private void Show_ReturnWindow()
    {
        // Both branches call Close, so the result does not depend on p_frmBack.
        if (global.p_frmBack == null)
        {
            Close();

        }
        else
        {
            Close();
        }
    }



    #region「加算ボタン」を押した際の処理
    //10
    private void button_Plus10_10000_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        // Every plus handler passes (how many to add, denomination) to AddTisuu; the three button
        // rows add 10, 5 and 1.
        AddTisuu(10, 10000);
    }

    private void button_Plus10_5000_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(10, 5000);
    }

    private void button_Plus10_2000_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(10, 2000);
    }

    private void button_Plus10_1000_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(10, 1000);
    }

    private void button_Plus10_500_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(10, 500);
    }

    private void button_Plus10_100_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(10, 100);
    }

    private void button_Plus10_50_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(10, 50);
    }

    private void button_Plus10_10_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(10, 10);
    }

    private void button_Plus10_5_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(10, 5);
    }

    private void button_Plus10_1_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(10, 1);
    }

    //5
    private void button_Plus5_10000_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(5, 10000);
    }

    private void button_Plus5_5000_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(5, 5000);
    }

    private void button_Plus5_2000_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(5, 2000);
    }

    private void button_Plus5_1000_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(5, 1000);
    }

    private void button_Plus5_500_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(5, 500);
    }

    private void button_Plus5_100_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(5, 100);
    }

    private void button_Plus5_50_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(5, 50);
    }

    private void button_Plus5_10_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(5, 10);
    }

    private void button_Plus5_5_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(5, 5);
    }

    private void button_Plus5_1_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(5, 1);
    }

    //1
    private void button_Plus1_10000_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(1, 10000);
    }

    private void button_Plus1_5000_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(1, 5000);
    }

    private void button_Plus1_2000_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(1, 2000);
    }

    private void button_Plus1_1000_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(1, 1000);
    }

    private void button_Plus1_500_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(1, 500);
    }

    private void button_Plus1_100_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(1, 100);
    }

    private void button_Plus1_50_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(1, 50);
    }

    private void button_Plus1_10_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(1, 10);
    }

    private void button_Plus1_5_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(1, 5);
    }

    private void button_Plus1_1_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(1, 1);
    }
    #endregion
    #region「クリアボタン」を押した際の処理
    private void button_Clear_10000_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        // A count of 0 tells AddTisuu to reset that denomination to zero instead of adding.
        AddTisuu(0, 10000);
    }

    private void button_Clear_5000_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(0, 5000);
    }

    private void button_Clear_2000_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(0, 2000);
    }

    private void button_Clear_1000_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(0, 1000);
    }

    private void button_Clear_500_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(0, 500);
    }

    private void button_Clear_100_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(0, 100);
    }

    private void button_Clear_50_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(0, 50);
    }

    private void button_Clear_10_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(0, 10);
    }

    private void button_Clear_5_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(0, 5);
    }

    private void button_Clear_1_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        AddTisuu(0, 1);
    }
    #endregion


    /// <summary>
    /// 数量を加算・クリアする処理
    /// </summary>
    /// <param name="iCount"></param>
    /// <param name="iKin"></param>
    private void AddTisuu(int iCount, int iKin)
    {
        //'初期化
        if (iCount == 0)
        {
            // Reset branch: only the field matching iKin is zeroed; an iKin matching no
            // denomination changes nothing, but the display is still refreshed.
            if (iKin == 10000)
                lgSu_10000 = 0;
            if (iKin == 5000)
                lgSu_5000 = 0;
            if (iKin == 2000)
                lgSu_2000 = 0;
            if (iKin == 1000)
                lgSu_1000 = 0;
            if (iKin == 500)
                lgSu_500 = 0;
            if (iKin == 100)
                lgSu_100 = 0;
            if (iKin == 50)
                lgSu_50 = 0;
            if (iKin == 10)
                lgSu_10 = 0;
            if (iKin == 5)
                lgSu_5 = 0;
            if (iKin == 1)
                lgSu_1 = 0;
        }
        //'増加
        else
        {
            // Add branch: for example 995 + 5 = 1000 is over 999, so the method returns early, the
            // count stays 995 and SetDisplay is skipped; 995 + 1 gives 996.
            if (iKin == 10000)
            {
                if (lgSu_10000 + iCount > MAX_SU)
                    return;

                lgSu_10000 += iCount;
            }
            if (iKin == 5000)
            {
                if (lgSu_5000 + iCount > MAX_SU)
                    return;

                lgSu_5000 += iCount;
            }
            if (iKin == 2000)
            {
                if (lgSu_2000 + iCount > MAX_SU)
                    return;

                lgSu_2000 += iCount;
            }
            if (iKin == 1000)
            {
                if (lgSu_1000 + iCount > MAX_SU)
                    return;

                lgSu_1000 += iCount;
            }
            if (iKin == 500)
            {
                if (lgSu_500 + iCount > MAX_SU)
                    return;

                lgSu_500 += iCount;
            }
            if (iKin == 100)
            {
                if (lgSu_100 + iCount > MAX_SU)
                    return;

                lgSu_100 += iCount;
            }
            if (iKin == 50)
            {
                if (lgSu_50 + iCount > MAX_SU)
                    return;

                lgSu_50 += iCount;
            }
            if (iKin == 10)
            {
                if (lgSu_10 + iCount > MAX_SU)
                    return;

                lgSu_10 += iCount;
            }
            if (iKin == 5)
            {
                if (lgSu_5 + iCount > MAX_SU)
                    return;

                lgSu_5 += iCount;
            }
            if (iKin == 1)
            {
                if (lgSu_1 + iCount > MAX_SU)
                    return;

                lgSu_1 += iCount;
            }
        }

        //表示処理
        SetDisplay();
    }


    /// <summary>
    /// 数量表示処理
    /// </summary>
    private void SetDisplay()
    {
        //数量と金額を計算
        cGenKin.SetGenkin(lgSu_10000, lgSu_5000, lgSu_2000, lgSu_1000, lgSu_500, lgSu_100, lgSu_50, lgSu_10, lgSu_5, lgSu_1);
        //数量表示
        clsStr objStr = new clsStr();
        // Each label shows the value cGenKin returns for that denomination after SetGenkin, passed
        // through FormatCommaV, not the raw count field.
        this.lbl10000.Text = objStr.FormatCommaV(cGenKin.GetGenkin10000().ToString());
        this.lbl5000.Text = objStr.FormatCommaV(cGenKin.GetGenkin5000().ToString());
        this.lbl2000.Text = objStr.FormatCommaV(cGenKin.GetGenkin2000().ToString());
        this.lbl1000.Text = objStr.FormatCommaV(cGenKin.GetGenkin1000().ToString());
        this.lbl500.Text = objStr.FormatCommaV(cGenKin.GetGenkin500().ToString());
        this.lbl100.Text = objStr.FormatCommaV(cGenKin.GetGenkin100().ToString());
        this.lbl50.Text = objStr.FormatCommaV(cGenKin.GetGenkin50().ToString());
        this.lbl10.Text = objStr.FormatCommaV(cGenKin.GetGenkin10().ToString());
        this.lbl5.Text = objStr.FormatCommaV(cGenKin.GetGenkin5().ToString());
        this.lbl1.Text = objStr.FormatCommaV(cGenKin.GetGenkin1().ToString());
        this.lblSum.Text = objStr.FormatCommaV(cGenKin.GetGenkinGoukei().ToString());

        //区分と金額が決まったら登録ボタンを表示
        if (cGenKin.GetGenkinGoukei() > 0 && cGenKin.GetSyukkin_Kubun() != 0)
            Btn_登録.Visible = true;
        else
            Btn_登録.Visible = false;

    }


    /// <summary>
    /// 出金区分ボタン押下イベント
    /// </summary>
    /// <param name="Sender"></param>
    /// <param name="e"></param>
    private void button_Kubun_共通_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        //' ボタンの色クリア
        Kubun_Clear(true);

        //' クリックしたボタンの色を変更
        ((CButtonLib.CButton)Sender).BorderColor = Color.Red;

        // The Tag set from master column 1 is turned into an int; hidden buttons carry an empty
        // Tag but are also disabled, so they raise no click.
        cGenKin.SetSyukkin_Kubun(global.getInt(((CButtonLib.CButton)Sender).Tag.ToString()));
        // The button text is kept as the category name next to the code.
        cGenKin.SetSyukkin_KubunName(((CButtonLib.CButton)Sender).Text);
    }


    /// <summary>
    /// 出金区分(ボタン)の色を初期化
    /// </summary>
    /// <param name="click">
    /// 登録ボタンが必要ならTrue
    /// 不要ならFalse
    /// </param>
    private void Kubun_Clear(bool click)
    {
        // All twelve borders go back to dark gray; the click handler then marks only the pressed
        // button red.
        button_Kubun1.BorderColor = Color.DarkGray;
        button_Kubun2.BorderColor = Color.DarkGray;
        button_Kubun3.BorderColor = Color.DarkGray;
        button_Kubun4.BorderColor = Color.DarkGray;
        button_Kubun5.BorderColor = Color.DarkGray;
        button_Kubun6.BorderColor = Color.DarkGray;
        button_Kubun7.BorderColor = Color.DarkGray;
        button_Kubun8.BorderColor = Color.DarkGray;
        button_Kubun9.BorderColor = Color.DarkGray;
        button_Kubun10.BorderColor = Color.DarkGray;
        button_Kubun11.BorderColor = Color.DarkGray;
        button_Kubun12.BorderColor = Color.DarkGray;

        if (click)
        {
            // With click true, the register button is shown when the total is positive or txtInput
            // has text; the category is not checked here, and this runs before the new category is
            // stored.
            if (cGenKin.GetGenkinGoukei() > 0 || this.txtInput.Text != "")
                Btn_登録.Visible = true;
        }

        // With click false the register button is always hidden, whatever the counts.
        if (!click)
            Btn_登録.Visible = false;
    }


    /// <summary>
    /// ヘルプボタン
    /// </summary>
    /// <param name="Sender"></param>
    /// <param name="e"></param>
    private void Btn_ヘルプ_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        // Opens the shared help screen with empty arguments.
        global.Show_HELP_Proc(this, "", "");
    }


    /// <summary>
    /// Stores the grab point only for a left-button press; other buttons leave the previous point
    /// in place.
    /// </summary>
    private void Panel_Header_MouseDown(object sender, MouseEventArgs e)
    {
        // ドラッグ開始
        // マウスが押されている場合
        if ((e.Button & MouseButtons.Left) == MouseButtons.Left)
        {
            // マウス位置をメンバー変数に格納
            mousePoint = new Point(e.X, e.Y);
        }
    }


    private void Panel_Header_MouseMove(object sender, MouseEventArgs e)
    {
        // ドラッグ中
        // マウスが押されている場合
        if ((e.Button & MouseButtons.Left) == MouseButtons.Left)
        {
            // マウスの移動量を求め、移動量フォーム位置を動かす。
            Left = Left + (e.X - mousePoint.X);
            // The form moves by the cursor's offset from the grab point, so the grab point stays
            // under the cursor. For example, pressed at (100,10) and moved to (130,15), the form
            // shifts 30 right and 5 down, and since the panel moves with it the next e.X is back
            // near 100.
            Top = Top + (e.Y - mousePoint.Y);
        }
    }


    /// <summary>
    /// キャンセルボタン押下イベント
    /// </summary>
    /// <param name="Sender"></param>
    /// <param name="e"></param>
    private void Btn_キャンセル_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        //' ドロワ開閉待機
        clsPosDrawer.WaitDrawer();

        ////' テキストファイルを空にする
        clsPosDrawer.ClearFile();

        // Cancel runs the same steps as close and saves nothing; counts and category are lost when
        // the form closes.
        Show_ReturnWindow();
    }


    protected override void Dispose(bool disposing)
    {
        // Disposes the designer container only on an explicit dispose, then always calls the base
        // form's Dispose.
        if (disposing && components != null)
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }
}
