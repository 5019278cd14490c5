/*
 * Windows Forms dialog for entering a cash deposit: the operator picks one category button and
 * counts notes and coins per denomination, then confirms. At load, the category buttons are filled
 * from the master array in @global.cMST. Each count button goes through AddTisuu, which changes
 * one lgSu_ counter within MAX_SU and calls SetDisplay. SetDisplay pushes all ten counts into
 * cGenKin and reads the per-denomination values and the total back into the labels. Confirming
 * gives cRegi and cGenKin one shared new slip number, runs their add and update calls, prints,
 * updates the journal, opens the drawer, then closes the form.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data.SqlClient;

public partial class frm現金_入金 : System.Windows.Forms.Form
{


#region メンバー変数



    /// <summary>
    /// Counts per denomination, one field each from 10000 down to 1. They are held as double and
    /// only ever set to 0 or raised by 1, 5 or 10 in AddTisuu.
    /// </summary>
    private double lgSu_10000 = 0;

    private double lgSu_5000 = 0;

    private double lgSu_2000 = 0;

    private double lgSu_1000 = 0;

    private double lgSu_500 = 0;

    private double lgSu_100 = 0;

    private double lgSu_50 = 0;

    private double lgSu_10 = 0;

    private double lgSu_5 = 0;

    private double lgSu_1 = 0;


    /// <summary>
    /// Upper limit for any single denomination count. AddTisuu rejects a step that would pass it
    /// rather than clamping to it.
    /// </summary>
    private const int MAX_SU = 999;

    /// <summary>
    /// Cursor position inside Panel_Header at the last left-button press. Panel_Header_MouseMove
    /// measures drag distance from this point.
    /// </summary>
    private Point mousePoint;

    private System.ComponentModel.IContainer components;
    private System.Windows.Forms.Timer timer_now;
    private CButtonLib.CButton button_Kubun12;
    private CButtonLib.CButton button_Kubun11;
    private CButtonLib.CButton button_Kubun10;
    private CButtonLib.CButton button_Kubun9;
    private CButtonLib.CButton button_Kubun8;
    private CButtonLib.CButton button_Kubun7;
    private CButtonLib.CButton button_Kubun6;
    private CButtonLib.CButton button_Kubun5;
    private CButtonLib.CButton button_Kubun4;
    private CButtonLib.CButton button_Kubun3;
    private CButtonLib.CButton button_Kubun2;
    private CButtonLib.CButton button_Kubun1;
    private System.Windows.Forms.Panel panel1;
    private System.Windows.Forms.Label lbl10000;
    private System.Windows.Forms.Label lbl5000;
    private System.Windows.Forms.Label lbl2000;
    private System.Windows.Forms.Label lbl1000;
    private System.Windows.Forms.Label lbl500;
    private System.Windows.Forms.Label lbl100;
    private System.Windows.Forms.Label lbl50;
    private System.Windows.Forms.Label lbl10;
    private System.Windows.Forms.Label label15;
    private System.Windows.Forms.Label label14;
    private System.Windows.Forms.Label label13;
    private System.Windows.Forms.Label label12;
    private System.Windows.Forms.Label label11;
    private CButtonLib.CButton button_Plus1_1;
    private System.Windows.Forms.Label label10;
    private CButtonLib.CButton button_Plus5_1;
    private System.Windows.Forms.Label label8;
    private CButtonLib.CButton button_Plus10_1;
    private System.Windows.Forms.Label label9;
    private CButtonLib.CButton button_Plus1_5;
    private System.Windows.Forms.Label lbl5;
    private CButtonLib.CButton button_Plus5_5;
    private System.Windows.Forms.Label label16;
    private CButtonLib.CButton button_Plus10_5;
    private System.Windows.Forms.Label lbl1;
    private CButtonLib.CButton button_Plus1_10;
    private System.Windows.Forms.Label label18;
    private CButtonLib.CButton button_Plus5_10;
    private System.Windows.Forms.Label lblSum;
    private CButtonLib.CButton button_Plus10_10;
    private CButtonLib.CButton button_Clear_10000;
    private CButtonLib.CButton button_Plus1_50;
    private CButtonLib.CButton button_Clear_5000;
    private CButtonLib.CButton button_Plus5_50;
    private CButtonLib.CButton button_Clear_2000;
    private CButtonLib.CButton button_Plus10_50;
    private CButtonLib.CButton button_Clear_1000;
    private CButtonLib.CButton button_Plus1_100;
    private CButtonLib.CButton button_Clear_500;
    private CButtonLib.CButton button_Plus5_100;
    private CButtonLib.CButton button_Clear_100;
    private CButtonLib.CButton button_Plus10_100;
    private CButtonLib.CButton button_Clear_50;
    private CButtonLib.CButton button_Plus1_500;
    private CButtonLib.CButton button_Clear_10;
    private CButtonLib.CButton button_Plus5_500;
    private CButtonLib.CButton button_Clear_5;
    private CButtonLib.CButton button_Plus10_500;
    private CButtonLib.CButton button_Clear_1;
    private CButtonLib.CButton button_Plus1_1000;
    private CButtonLib.CButton button_Plus10_10000;
    private CButtonLib.CButton button_Plus5_1000;
    private CButtonLib.CButton button_Plus5_10000;
    private CButtonLib.CButton button_Plus10_1000;
    private CButtonLib.CButton button_Plus1_10000;
    private CButtonLib.CButton button_Plus1_2000;
    private CButtonLib.CButton button_Plus10_5000;
    private CButtonLib.CButton button_Plus5_2000;
    private CButtonLib.CButton button_Plus5_5000;
    private CButtonLib.CButton button_Plus10_2000;
    private CButtonLib.CButton button_Plus1_5000;
    private System.Windows.Forms.Panel Panel_金額入力;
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
    private System.Windows.Forms.TextBox txtInput;
    private System.Windows.Forms.Label lblInputInfo;
    private System.Windows.Forms.Label Label_Title2;
    private System.Windows.Forms.Panel Panel_Footer;
    private CButtonLib.CButton Btn_キャンセル;
    private CButtonLib.CButton Btn_登録;
    private System.Windows.Forms.Panel Panel_Header;
    private CButtonLib.CButton Btn_ヘルプ;
    private System.Windows.Forms.Label Label_Title;
    private CButtonLib.CButton Btn_閉じる;

    /// <summary>
    /// Holds the denomination counts and the chosen category. It is passed by ref to the print
    /// call, so it carries the full deposit data through confirmation.
    /// </summary>
    private cls現金管理 cGenKin = new cls現金管理();

    /// <summary>
    /// Supplies the new slip number and runs the register-side total, calculation, update and
    /// journal calls during confirmation.
    /// </summary>
    private clsRegi cRegi = new clsRegi();

    #endregion




#region  ■■■■■■■■ リージョン □□□□□□□□ 
    #region "Windows フォーム デザイナで生成されたコード "
    /// <summary>
    /// InitializeComponent must run before Set_CommonStyle so that the shared styling finds the
    /// controls already created.
    /// </summary>
    public frm現金_入金()
    {

        //この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent();

        //InitializeComponent() 呼び出しの後に初期化を追加します。
        // ダイアログ全体の共通設定をするメソッド
        @global.Set_CommonStyle(this);

    }

    private clsIniFile GetIniFile()
    {
        return @global.cINI;
    }

    private clsDB GetDB()
    {
        return @global.m_objDB;
    }
    /// <summary>
    ///  現在時刻を表示
    /// </summary>
    private void ShowNowDateTime()
    {
    }

    /// <summary>
    /// Each timer tick only delegates to ShowNowDateTime, so any time display lives there.
    /// </summary>
    private void timer_now_Tick(System.Object sender, System.EventArgs e)
    {
        ShowNowDateTime();
    }

    /// <summary>
    /// Load handler. Everything visible on first show is set up through Ctrl_Initialize.
    /// </summary>
    private void frmKanri_Genkin_Nyuukin_Load(System.Object sender, System.EventArgs e)
    {
        Ctrl_Initialize();
    }

    #endregion






    /// <summary>
    /// 画面表示時初期化
    /// </summary>
    ///	<remarks>>
    /// </remarks>
    private void Ctrl_Initialize()
    {


        //コントロールデータ読込み処理
        Get_Load_DB_MST();

        // Runs with every counter still at its initial 0. The labels get their first values, and
        // Btn_登録 is set visible only if cGenKin reports a positive total and a nonzero category.
        SetDisplay();

    }


    /// <summary>
    /// マスタ情報の読込
    /// </summary>
    ///	<remarks>>
    /// </remarks>
    private void Get_Load_DB_MST()
    {


        // Loop index. It doubles as the master row index and as the button number minus one.
        int i = default(int);


        // Upper bound of the first dimension of the master array, so a value of 5 means rows 0 to
        // 5 exist.
        int iMAX = default(int);


        //初期化
        for (i = 0; i <= 12 - 1; i++)
        {
            // Every one of the twelve category buttons is blanked, disabled and hidden first, so
            // any button without a master row stays unusable.
            this.Controls["button_Kubun" + (i + 1)].Tag = "";
            this.Controls["button_Kubun" + (i + 1)].Text = "";

            this.Controls["button_Kubun" + (i + 1)].Enabled = false;
            this.Controls["button_Kubun" + (i + 1)].Visible = false;
        }


        //MAX
        iMAX = @global.cMST.m_sMST_POS_NYUKIN.GetUpperBound(0);
        // An upper bound of 0 or less returns here, leaving all category buttons hidden.
        if (iMAX <= 0)
        {
            //該当区分が無い場合
            return;
        }


        // Fills rows 0 through iMAX-1. For example, iMAX 3 fills button_Kubun1 to button_Kubun3
        // from rows 0 to 2. Button names are built as "button_Kubun" + (i + 1).
        for (i = 0; i <= iMAX - 1; i++)
        {
            // The first row whose column 1 is null ends the fill, and the buttons from that row on
            // stay hidden.
            if (@global.cMST.m_sMST_POS_NYUKIN[i, 1] == null)
            {
                break;
            }

            // Column 1 goes into Tag and later becomes the category number through @global.getInt.
            // Column 2 becomes the caption that is stored as the category name.
            this.Controls["button_Kubun" + (i
                + 1)].Tag = @global.cMST.m_sMST_POS_NYUKIN[i, 1];
            this.Controls["button_Kubun" + (i
                + 1)].Text = @global.cMST.m_sMST_POS_NYUKIN[i, 2];

            this.Controls["button_Kubun" + (i
                + 1)].Enabled = true;
            this.Controls["button_Kubun" + (i
                + 1)].Visible = true;

        }



    }

    /// <summary>
    /// 確定ボタン
    /// </summary>
    /// <param name="Sender"></param>
    /// <param name="e"></param>
    /// <remarks></remarks>
    private void Btn_確定_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {


        //確定ボタンが押されました。売上実績へ更新処理
        Set_DB登録_proc();

        //パラメーター情報を返して自画面を閉じる
        Show_ReturnWindow();

    }


    /// <summary>
    /// The order matters here. The slip number is allocated once and set on both cRegi and cGenKin
    /// before any of their add or update calls, so both record sets carry the same number.
    /// </summary>
    private void Set_DB登録_proc()
    {


        int iDEN_No = default(int);


        // One new slip number per confirmation. It is fetched before the kind code is set.
        iDEN_No = this.cRegi.Set_New_DEN_No();


        this.cRegi.m_iDEN_No = iDEN_No;
        // The same kind code is set on cGenKin below and is later passed to @global.Set_DrawerOpen
        // through cRegi.m_iKUBUN.
        this.cRegi.m_iKUBUN = 43;//入金

        // The three cRegi calls run in a fixed order: add the totals, calculate, then update the
        // transaction tables.
        this.cRegi.Set_TRAM_POS_TTL_Add();
        this.cRegi.Set_POS_Calc();
        this.cRegi.Set_TRAN_DB_UpDate();


        this.cGenKin.m_iDEN_No = iDEN_No;
        this.cGenKin.m_iKUBUN = 43;//入金
        // Shop, terminal and end-of-day values are copied from @global on each confirmation rather
        // than at form load.
        this.cGenKin.m_iSHOP_ID = @global.m_iShopCode;
        this.cGenKin.m_iTERM_ID = @global.m_iTermCode;


        this.cGenKin.m_sEOD_DATE = @global.m_sEOD_DATE;

        this.cGenKin.m_iEOD_NO = @global.m_iEOD_No;

        // Runs after all the cGenKin fields above are set and before the cGenKin update call.
        this.cGenKin.Set_TRAM_POS_GENKIN_Add();

        this.cGenKin.Set_TRAN_DB_UpDate();


        //ここに印刷
        string sErrorMsg = "";

        // A print failure only shows the returned message in frmError. The method still goes on to
        // the journal update and the drawer calls.
        if (clsPosPrint.DoPrint_Genkin(ref this.cGenKin, ref sErrorMsg) == false)
        {
            // (char)10 is a line feed, so the message gets a blank line between the heading and
            // the error text.
            @global.Show_ErrorMessage(this, new frmError(), "印刷エラー" + (char)10 + (char)10 + sErrorMsg);
        }


        // Runs after printing, whether printing succeeded or not.
        this.cRegi.Update_E_Jnl();


        //ドロワーを開ける「必要あり」
        clsPosDrawer.DoDrawerOpen_Cmd();


        //ドロワーオープン
        @global.Set_DrawerOpen(cRegi.m_iKUBUN);


    }


    /// <summary>
    /// Cancels without writing anything. It waits on the drawer and deletes the drawer command file
    /// before closing.
    /// </summary>
    private void Btn_キャンセル_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        //ドロワー表示終了(確実にするためもう一回実施しています。)
        clsPosDrawer.WaitDrawer();

        //ドロワーを開けるコマンドファイルを削除する
        clsPosDrawer.ClearFile();

        //パラメーター情報を返して自画面を閉じる
        Show_ReturnWindow();
    }



    /// <summary>
    /// 自画面を閉じる共通メソッド
    /// </summary>
    /// <remarks></remarks>
    private void Show_ReturnWindow()
    {
        //親画面がParentの場合
        if (@global.p_frmBack == null)
        {
            // Both branches close the form. @global.p_frmBack is only tested here and is not
            // changed.
            this.Close();
            return;

        }
        else
        {
            // 親form に戻る
            this.Close();

            return;
        }
    }





    /// <summary>
    /// Plus-10 buttons: each adds 10 to one denomination through AddTisuu. The second argument
    /// picks the counter.
    /// </summary>
    private void button_Plus10_10000_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(10, 10000);
    }

    private void button_Plus10_5000_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(10, 5000);
    }

    private void button_Plus10_2000_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(10, 2000);
    }

    private void button_Plus10_1000_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(10, 1000);
    }

    private void button_Plus10_500_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(10, 500);
    }

    private void button_Plus10_100_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(10, 100);
    }

    private void button_Plus10_50_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(10, 50);
    }

    private void button_Plus10_10_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(10, 10);
    }

    private void button_Plus10_5_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(10, 5);
    }

    private void button_Plus10_1_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(10, 1);
    }



    /// <summary>
    /// Plus-5 buttons: each adds 5 to one denomination through AddTisuu.
    /// </summary>
    private void button_Plus5_10000_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(5, 10000);
    }

    private void button_Plus5_5000_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(5, 5000);
    }

    private void button_Plus5_2000_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(5, 2000);
    }

    private void button_Plus5_1000_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(5, 1000);
    }

    private void button_Plus5_500_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(5, 500);
    }

    private void button_Plus5_100_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(5, 100);
    }

    private void button_Plus5_50_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(5, 50);
    }

    private void button_Plus5_10_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(5, 10);
    }

    private void button_Plus5_5_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(5, 5);
    }

    private void button_Plus5_1_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(5, 1);
    }


    /// <summary>
    /// Plus-1 buttons: each adds 1 to one denomination through AddTisuu.
    /// </summary>
    private void button_Plus1_10000_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(1, 10000);
    }

    private void button_Plus1_5000_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(1, 5000);
    }

    private void button_Plus1_2000_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(1, 2000);
    }
    private void button_Plus1_1000_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(1, 1000);
    }

    private void button_Plus1_500_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(1, 500);
    }

    private void button_Plus1_100_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(1, 100);
    }

    private void button_Plus1_50_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(1, 50);
    }

    private void button_Plus1_10_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(1, 10);
    }

    private void button_Plus1_5_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(1, 5);
    }

    private void button_Plus1_1_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(1, 1);
    }




    /// <summary>
    /// Clear buttons pass a count of 0, which AddTisuu treats as resetting that denomination to 0
    /// rather than adding.
    /// </summary>
    private void button_Clear_10000_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(0, 10000);
    }

    private void button_Clear_5000_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(0, 5000);
    }

    private void button_Clear_2000_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(0, 2000);
    }

    private void button_Clear_1000_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(0, 1000);
    }

    private void button_Clear_500_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(0, 500);
    }

    private void button_Clear_100_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(0, 100);
    }
    private void button_Clear_50_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(0, 50);
    }

    private void button_Clear_10_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(0, 10);
    }

    private void button_Clear_5_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(0, 5);
    }

    private void button_Clear_1_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {
        AddTisuu(0, 1);
    }


    /// <summary>
    /// 枚数を加算する
    /// </summary>
    /// <param name="iCount">個数</param>
    /// <param name="iKin">金額</param>
    private void AddTisuu(Int32 iCount, Int32 iKin)
    {

        // A count of 0 selects the reset branch. Any other value is added, within MAX_SU.
        if (iCount == 0)
        {
            //クリア
            if (iKin == 10000)
            {
                lgSu_10000 = 0;
            }

            if (iKin == 5000)
            {
                lgSu_5000 = 0;
            }

            if (iKin == 2000)
            {
                lgSu_2000 = 0;
            }

            if (iKin == 1000)
            {
                lgSu_1000 = 0;
            }

            if (iKin == 500)
            {
                lgSu_500 = 0;
            }

            if (iKin == 100)
            {
                lgSu_100 = 0;
            }
            if (iKin == 50)
            {
                lgSu_50 = 0;
            }

            if (iKin == 10)
            {
                lgSu_10 = 0;
            }

            if (iKin == 5)
            {
                lgSu_5 = 0;
            }

            if (iKin == 1)
            {
                lgSu_1 = 0;
            }

        }
        else
        {

            if (iKin == 10000)
            {
                // A step that would pass MAX_SU returns at once, so the counter stays unchanged
                // and SetDisplay is skipped. With 995 counted, +10 gives 1005 and is rejected, +1
                // gives 996 and is accepted, and +5 gives 1000 and is rejected.
                if (this.lgSu_10000 + iCount > MAX_SU)
                {
                    return;
                }
                else
                {
                    // Only the counter matching iKin changes. An iKin that matches no denomination
                    // changes nothing, but it still reaches SetDisplay.
                    lgSu_10000 = lgSu_10000 + iCount;
                }
            }

            if (iKin == 5000)
            {
                if (this.lgSu_5000 + iCount > MAX_SU)
                {
                    return;
                }
                else
                {
                    lgSu_5000 = lgSu_5000 + iCount;
                }
            }

            if (iKin == 2000)
            {
                if (this.lgSu_2000 + iCount > MAX_SU)
                {
                    return;
                }
                else
                {
                    lgSu_2000 = lgSu_2000 + iCount;
                }
            }

            if (iKin == 1000)
            {
                if (this.lgSu_1000 + iCount > MAX_SU)
                {
                    return;
                }
                else
                {
                    lgSu_1000 = lgSu_1000 + iCount;
                }
            }

            if (iKin == 500)
            {
                if (this.lgSu_500 + iCount > MAX_SU)
                {
                    return;
                }
                else
                {
                    lgSu_500 = lgSu_500 + iCount;
                }
            }


            if (iKin == 100)
            {
                if (lgSu_100 + iCount > MAX_SU)
                {
                    return;
                }
                else
                {
                    lgSu_100 = lgSu_100 + iCount;
                }
            }
            if (iKin == 50)
            {
                if (lgSu_50 + iCount > MAX_SU)
                {
                    return;
                }
                else
                {
                    lgSu_50 = lgSu_50 + iCount;
                }
            }

            if (iKin == 10)
            {
                if (this.lgSu_10 + iCount > MAX_SU)
                {
                    return;
                }
                else
                {
                    lgSu_10 = lgSu_10 + iCount;
                }
            }

            if (iKin == 5)
            {
                if (lgSu_5 + iCount > MAX_SU)
                {
                    return;
                }
                else
                {
                    lgSu_5 = lgSu_5 + iCount;
                }
            }

            if (iKin == 1)
            {
                if (lgSu_1 + iCount > MAX_SU)
                {
                    return;
                }
                else
                {
                    lgSu_1 = lgSu_1 + iCount;
                }
            }
        }

        //表示更新
        SetDisplay();
    }

    /// <summary>
    /// 表示更新
    /// </summary>
    private void SetDisplay()
    {

        // All ten counts are pushed on every refresh, so cGenKin always reflects the current
        // counters before any value is read back.
        cGenKin.SetGenkin(lgSu_10000, lgSu_5000, lgSu_2000, lgSu_1000, lgSu_500, lgSu_100, lgSu_50, lgSu_10, lgSu_5, lgSu_1);

        // WK------------------------------
        clsStr cStr = new clsStr();
        // --------------------------------

        this.lbl10000.Text = cStr.FormatCommaV(this.cGenKin.GetGenkin10000().ToString());

        // Each label shows what cGenKin returns for that denomination, passed through FormatCommaV
        // as a string.
        this.lbl5000.Text = cStr.FormatCommaV(this.cGenKin.GetGenkin5000().ToString());

        this.lbl2000.Text = cStr.FormatCommaV(this.cGenKin.GetGenkin2000().ToString());

        this.lbl1000.Text = cStr.FormatCommaV(this.cGenKin.GetGenkin1000().ToString());

        this.lbl500.Text = cStr.FormatCommaV(this.cGenKin.GetGenkin500().ToString());

        this.lbl100.Text = cStr.FormatCommaV(this.cGenKin.GetGenkin100().ToString());

        this.lbl50.Text = cStr.FormatCommaV(this.cGenKin.GetGenkin50().ToString());

        this.lbl10.Text = cStr.FormatCommaV(this.cGenKin.GetGenkin10().ToString());

        this.lbl5.Text = cStr.FormatCommaV(this.cGenKin.GetGenkin5().ToString());

        this.lbl1.Text = cStr.FormatCommaV(this.cGenKin.GetGenkin1().ToString());

        // The total label uses cGenKin's own total rather than a sum computed on this form.
        this.lblSum.Text = cStr.FormatCommaV(this.cGenKin.GetGenkinGoukei().ToString());

        // Btn_登録 needs both a positive total and a nonzero category. A change in either one
        // updates it only when SetDisplay runs next.
        if (cGenKin.GetGenkinGoukei() > 0 && cGenKin.GetNyuukin_Kubun() != 0)
        {
            this.Btn_登録.Visible = true;
        }
        else
        {
            this.Btn_登録.Visible = false;

        }



    }


    /// <summary>
    /// Shared handler for the category buttons. Kubun_Clear runs before the new category is stored,
    /// so its visibility check for Btn_登録 sees the previous category state.
    /// </summary>
    private void button_Kubun_共通_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {

        Kubun_Clear(true);
        ((CButtonLib.CButton)Sender).BorderColor = Color.Red;
        // Tag holds the master column-1 value set in Get_Load_DB_MST. It is converted to an int,
        // and that becomes the category that SetDisplay tests against 0.
        cGenKin.SetNyuukin_Kubun(@global.getInt(((CButtonLib.CButton)Sender).Tag.ToString()));
        // The button caption (master column 2) is stored as the category name.
        cGenKin.SetNyuukin_KubunName(((CButtonLib.CButton)Sender).Text);
    }


    //******************************************************
    // Kubun区分の画面の初期化 
    // click 表示ボタンを表示するかどうか
    //******************************************************
    private void Kubun_Clear(bool click)
    {

        //Kubun区分の画面の初期化 
        this.button_Kubun1.BorderColor = Color.DarkGray;
        // All twelve borders go back to DarkGray so that only the button the shared handler marks
        // next stays red.
        this.button_Kubun2.BorderColor = Color.DarkGray;
        this.button_Kubun3.BorderColor = Color.DarkGray;
        this.button_Kubun4.BorderColor = Color.DarkGray;
        this.button_Kubun5.BorderColor = Color.DarkGray;
        this.button_Kubun6.BorderColor = Color.DarkGray;
        this.button_Kubun7.BorderColor = Color.DarkGray;
        this.button_Kubun8.BorderColor = Color.DarkGray;
        this.button_Kubun9.BorderColor = Color.DarkGray;
        this.button_Kubun10.BorderColor = Color.DarkGray;
        this.button_Kubun11.BorderColor = Color.DarkGray;
        this.button_Kubun12.BorderColor = Color.DarkGray;


        // In click mode, Btn_登録 is shown when the total is positive or txtInput has text, and it
        // is never hidden here. Unlike SetDisplay, this check does not look at the category.
        if (click)
        {
            // For example, with a total of 0 and an empty txtInput, the button keeps whatever
            // visibility SetDisplay last gave it.
            if (cGenKin.GetGenkinGoukei() > 0 || txtInput.Text != "")
            {

                // ー区分を変えた時、金額が入っていれば確定ボタンを表示する
                this.Btn_登録.Visible = true;
            }
        }

        // Passing false always hides Btn_登録.
        if (click == false)
        {
            this.Btn_登録.Visible = false;
        }

    }


    /// <summary>
    /// ヘルプボタン
    /// </summary>
    /// <param name="Sender"></param>
    /// <param name="e"></param>
    /// <remarks></remarks>
    private void Btn_ヘルプ_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {

        // Opens help through the shared @global routine, with both text arguments empty.
        @global.Show_HELP_Proc(this, "", "");
    }

    /// <summary>
    /// クローズボタン
    /// </summary>
    /// <param name="Sender"></param>
    /// <param name="e"></param>
    /// <remarks></remarks>
    private void Btn_閉じる_ClickButtonArea(System.Object Sender, System.Windows.Forms.MouseEventArgs e)
    {

        // Closes directly. Unlike the cancel handler, it makes no drawer wait or file cleanup
        // call.
        this.Close();
    }


    /// <summary>
    /// Only a left-button press starts a drag. It records the cursor position relative to the
    /// header panel.
    /// </summary>
    private void Panel_Header_MouseDown(System.Object sender, System.Windows.Forms.MouseEventArgs e)
    {
        if ((e.Button & MouseButtons.Left) == MouseButtons.Left)
        {
            mousePoint = new Point(e.X, e.Y);
        }
    }

    /// <summary>
    /// Moves the form by the cursor offset from the press point. Pressed at (10,5) and then seen at
    /// (14,7), the form moves 4 right and 2 down, which puts the cursor back at (10,5) inside the
    /// panel.
    /// </summary>
    private void Panel_Header_MouseMove(System.Object sender, System.Windows.Forms.MouseEventArgs e)
    {
        if ((e.Button & MouseButtons.Left) == MouseButtons.Left)
        {
            this.Left = this.Left + (e.X - mousePoint.X);
            this.Top = this.Top + (e.Y - mousePoint.Y);
        }
    }


    /// <summary>
    /// Standard disposal: designer components are released only when disposing is true, then the
    /// base Form disposes.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
        if (disposing)
        {
            if (components != null)
            {
                components.Dispose();
            }
        }
        base.Dispose(disposing);
    }

    #endregion



#region  ■■■■■■■■ フォーム・EVENT □□□□□□□□ 

#endregion



#region  ■■■■■■■■ コントロールEVENT □□□□□□□□ 

#endregion

}
