/*
 * Copies data from an older database backup into the database reached through @global.m_objDB. The
 * form collects a source type, a backup archive chosen through openDLG and a target path preset
 * from the INI file. The start button then runs Set_変換_Proc on the UI thread. That method extracts
 * the archive into m_sTmpDir and opens the extracted MDB. For each of staff, customers, four
 * technique tables, visit history, departments and items, it reads rows into one shared buffer,
 * clears the matching target table, writes converted rows one by one and logs each result. It then
 * closes the old database, copies the extracted file under the application's DB folder and records
 * the run through @global.Set_DB_INI; the header panel's mouse handlers share mousePoint so the
 * window can be dragged by its header.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.IO;
using System.Globalization;
using CButtonLib;

/*
 * システム共通設定
 * 　DB「DATA_CONVERT_DATE_TIME」に実行日時を保持
 * 　DB「DATA_CONVERT_OLD_TYPE」に変換元バージョンを保持
 * 　DB「DATA_CONVERT_FLG」に変換済みであるフラグを「1」保持
 * 　DB「DATA_CONVERT_OLD_FILE_PATH」コピー下バックアップファイルのパスを保持
 * 　DB「DATA_CONVERT_OLD_FILE_NAME」コピー下バックアップファイルのファイル名を保持
 * 　DB「LOGIN_MSG」注意メッセージを「変更しました」に変更
*/
public class frmMain : System.Windows.Forms.Form
{
    /// <summary>
    /// Point inside Panel_Header where a left-button drag began. Panel_Header_MouseDown writes it,
    /// and Panel_Header_MouseMove reads it to work out how far to move the window.
    /// </summary>
    Point mousePoint;

    /// <summary>
    /// Container that owns timer1, so disposing it in Dispose releases the timer as well.
    /// </summary>
    private System.ComponentModel.IContainer components;

    private System.Windows.Forms.Button Btn_END;
    private System.Windows.Forms.Label label_Title;
    private System.Windows.Forms.Timer timer1;
    private System.Windows.Forms.Label label1;
    /// <summary>
    /// Source-type picker. Set_変換_Proc reads its Text, not a selected index, in three ways: the
    /// digits become m_sDB_TYPE, the whole text names the copied database file, and the whole text
    /// is stored as DATA_CONVERT_OLD_TYPE.
    /// </summary>
    private System.Windows.Forms.ComboBox comboBox_変換元形式;
    private System.Windows.Forms.Label label2;
    /// <summary>
    /// Path of the backup archive. Btn_旧DB参照_Click fills it or the user types it, and the
    /// conversion passes it to the extractor.
    /// </summary>
    private System.Windows.Forms.TextBox txt_旧DBパス;
    private System.Windows.Forms.Button Btn_旧DB参照;
    private System.Windows.Forms.Button Btn_変換実行;
    private System.Windows.Forms.Label label3;
    private System.Windows.Forms.TextBox txt_新DBパス;
    private System.Windows.Forms.Label label4;
    /// <summary>
    /// Browse dialog. Its options are set again on each click, so it allows one file and lists only
    /// .lzh archives.
    /// </summary>
    private System.Windows.Forms.OpenFileDialog openDLG;
    /// <summary>
    /// Progress line. Set_変換_Proc rewrites it for every row and calls Refresh, which is what makes
    /// it visible while the UI thread is busy.
    /// </summary>
    private System.Windows.Forms.Label label_Task;
    private System.Windows.Forms.Label label_ver;
    /// <summary>
    /// Top-docked header. Its MouseDown and MouseMove handlers let the user drag the window.
    /// </summary>
    private System.Windows.Forms.Panel Panel_Header;

    //===============================================
    //変数
    //===============================================
    private string m_sDB_TYPE = "";
    /// <summary>
    /// Inputs of the current run, copied from the form after validation in Set_変換_Proc and
    /// overwritten on each run.
    /// </summary>
    private string m_sOLD_PATH = "";
    private string m_sNEW_PATH = "";
    /// <summary>
    /// Scratch folder under the application path. It ends with a backslash so file names can be
    /// appended directly, as in m_sTmpDir + "BeautyDB_S.mdb". frmMain_Load deletes it, and
    /// Set_変換_Proc creates it again when needed.
    /// </summary>
    private string m_sTmpDir = @global.GetAppPath() + "~temp_OLD_DB\\";

    //===============================================
    //                初期化
    //===============================================
    public frmMain()
    {
        // Builds the controls and wires their events; every other member of the form relies on the
        // controls created here.
        InitializeComponent();


    }


    //===============================================
    //                起動処理
    //===============================================
    private void frmMain_Load(object sender, EventArgs e)
    {
        // The version label shows @global.m_sAppVer, replacing the text set by the designer.
        this.label_ver.Text = @global.m_sAppVer;



        // Any temp folder left from an earlier run is removed at startup, so an earlier extraction
        // cannot be taken for the current one.
        if (Directory.Exists(m_sTmpDir) == true)
        {
            // The true argument also deletes the folder's contents. If a file inside is still
            // locked, Directory.Delete throws and the exception leaves the Load handler.
            Directory.Delete(m_sTmpDir, true);
        }

        // The list is rebuilt from scratch. Each entry ends with four digits, which Set_変換_Proc
        // keeps as the source type, and the full entry text names the copied database file.
        this.comboBox_変換元形式.Items.Clear();
        this.comboBox_変換元形式.Items.Add("ビューティーエージェント2005");
        this.comboBox_変換元形式.Items.Add("ビューティーエージェント2008");
        this.comboBox_変換元形式.Items.Add("ビューティーエージェント2010");
        this.comboBox_変換元形式.Items.Add("ビューティーエージェント2016");
        
        // The backup path starts empty, so each session needs a new choice before converting.
        this.txt_旧DBパス.Text = "";
        // The target path comes from key Database in the SYSTEM section of the INI file held by
        // @global.cINI.
        this.txt_新DBパス.Text = @global.cINI.GetPara("SYSTEM", "Database");






    }

    //===============================================
    //                終了
    //===============================================
    private void Btn_END_Click(object sender, EventArgs e)
    {
        // The form has no control box, so this button is how the user closes the program.
        Application.Exit();
    }

    /// <summary>
    /// Start button: asks for confirmation, then runs the whole conversion synchronously.
    /// </summary>
    private void Btn_変換実行_Click(object sender, EventArgs e)
    {
        // Choosing No returns before anything is touched. The warning tells the user that the run
        // cannot be interrupted once it starts.
        if (System.Windows.Forms.MessageBox.Show("開始しますか？\n変換中は中断はできません。", "", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.No)
        {
            return;
        }

        // The button is disabled while the conversion runs on the UI thread. The Refresh calls
        // keep the progress label redrawn, but the form takes no other input until the conversion
        // finishes.
        Btn_変換実行.Enabled = false;

        // Set_変換_Proc returns early on missing input or a failed extraction, and control comes
        // back here in both cases. If the call throws instead, the line below is not reached.
        Set_変換_Proc();

        // Reached after a completed run and after each early return, so the button works again for
        // a retry.
        Btn_変換実行.Enabled = true;


    }


    //===============================================
    //                変換_本処理
    //===============================================
    private void Set_変換_Proc()
    {



        // Each input is checked before any table is cleared, so an empty field leaves the new
        // database untouched.
        if (this.comboBox_変換元形式.Text == "")
        {
            // This is the first check. Nothing has been extracted or deleted yet, so returning
            // here changes nothing.
            MessageBox.Show("変換元の形式を選んでください");
            return;
        }



        if (this.txt_旧DBパス.Text == "")
        {
            // Only emptiness is tested here; the code does not check whether the file exists
            // before extraction.
            MessageBox.Show("最終バックアップデータをご指定しください");
            return;
        }
        if (this.txt_新DBパス.Text == "")
        {
            // As with the other fields, only an empty value stops the run at this point.
            MessageBox.Show("変換先データベースをご指定しください");
            return;
        }

        // The clsStr helpers turn values into SQL text below: return_Numeric_all_str for the
        // source type, and StrChange and StrDateTime inside every statement.
        clsStr objStr = new clsStr();
        // The source type keeps only the digit characters of the chosen combo item. For example,
        // "ビューティーエージェント2010" gives "2010".
        m_sDB_TYPE = objStr.return_Numeric_all_str(this.comboBox_変換元形式.Text);
        m_sOLD_PATH = this.txt_旧DBパス.Text;
        m_sNEW_PATH = this.txt_新DBパス.Text;

        // Needed on the first run of a session, because frmMain_Load deleted the folder.
        if (Directory.Exists(m_sTmpDir) == false)
        {
            Directory.CreateDirectory(m_sTmpDir);
        }
        // The status text is set before the long extraction and Refresh repaints it at once.
        // Without the Refresh, the label would not change until the method returned, because the
        // UI thread is busy.
        this.label_Task.Text = "解凍中…";
        this.Refresh();
        // A database left by an earlier run of this session is removed first.
        File.Delete(m_sTmpDir + "BeautyDB_S.mdb");
        // The backup archive is extracted into the temp folder. Success is judged only by whether
        // BeautyDB_S.mdb exists afterwards.
        LzhManager.fnExtract(m_sOLD_PATH, m_sTmpDir);

        // Fixed name of the database inside the archive. The same path is opened below and copied
        // at the end.
        string sOLD_FILE = m_sTmpDir + "BeautyDB_S.mdb";
        // Without the extracted file the run stops here, before any target table is cleared.
        if (File.Exists(sOLD_FILE) == false)
        {
            MessageBox.Show("失敗：最終バックアップファイルから有効なデータを抽出できませんでした。\nバックアップファイルの指定は正しいか今一度ご確認ください。\n\nどうしてもうまくいかない場合はサポートにご相談ください。\n\n※手動操作にて変換できる可能性があります。");
            return;
        }


        clsDB objDB_OLD = new clsDB();
        // Init_MDB stores the file and login, and Open_MDB opens the file. CloseDB near the end
        // releases it before the file is copied.
        objDB_OLD.Init_MDB(sOLD_FILE, "admin", "<MDB_PASSWORD>");
        //旧データベースを開く
        objDB_OLD.Open_MDB();

        //===============================================
        // スタッフマスタ変換
        //===============================================
        bool bFlg;
        // Row count of the most recent select; each loop below runs only up to this count.
        int iSelect = 0;
        // This is one shared buffer for every table read. SQL_Select returns the row count, and
        // only rows below that count are read, so leftover cells from an earlier, larger table are
        // never used. The buffer holds 100000 rows and 100 columns, and the widest select below
        // uses 65 columns.
        string[,] sList = new string[100000, 100];
        // One statement string is reused for every select, insert and update, and it is reset to
        // empty before each one is built.
        string sSql = "";
        sSql = "";
        // Columns are read by position: 0 is the staff ID and 2 the name used in the insert.
        sSql += "select StaffID,パスワード,氏名,シメイ from Mスタッフ";

        // Fills sList from row 0 and returns how many rows were read.
        iSelect = objDB_OLD.SQL_Select(sSql, sList);

        //論理削除をやめた
        @global.m_objDB.SQL_Execute("delete from MST_STAFF");

        // The delete just above runs whatever the select returned. A source table with no rows
        // therefore leaves MST_STAFF empty, and this loop does not run.
        for (int i = 0; i < iSelect; i++)
        {
            sSql = "";
            sSql += " INSERT INTO MST_STAFF ";
            sSql += " ( ";
            sSql += "  STAFF_ID ";
            sSql += " ,STAFF_PW ";
            sSql += " ,STAFF_NAME ";
            sSql += " ,KENGEN_ID ";
            sSql += " ,SHOP_ID";
            sSql += " ,CREATE_DATE ";
            sSql += " ,CREATE_STAFF_ID ";
            sSql += " ,UPDATE_DATE ";
            sSql += " ,UPDATE_STAFF_ID ";
            sSql += " ) ";
            sSql += " VALUES ";
            sSql += " ( ";
            // ToSqlNumber turns a non-numeric staff ID into the literal NULL instead of breaking
            // the statement.
            sSql += "  " + ToSqlNumber(sList[i, 0]);
            // Passwords are not carried over: STAFF_PW is empty, as the finish message and the
            // login message tell the user.
            sSql += " ," + objStr.StrChange("");
            sSql += " ," + objStr.StrChange(sList[i, 2]);
            // Every converted staff member gets permission level 100 and shop 1.
            sSql += " ,100";//権限
            sSql += " ,1";//店舗
            // DateTime.Now is read separately for CREATE_DATE and UPDATE_DATE, so the two can
            // differ by a moment. Both are formatted with the current culture before StrDateTime
            // wraps them.
            sSql += " ," + objStr.StrDateTime(System.DateTime.Now.ToString());
            // 9999 is used as the creating and updating staff ID on every row this converter
            // writes.
            sSql += " ," + objStr.StrChange("9999");
            sSql += " ," + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += " ," + objStr.StrChange("9999");

            sSql += " ) ";
            sSql += "  ";


            // A failed insert does not stop the loop; its false result is only logged below.
            bFlg = @global.m_objDB.SQL_Execute(sSql);

            // Each staff row leaves one log line with its insert result, so failures can be found
            // after the run.
            @global.Set_Log("", "", "MST_STAFF --> " + bFlg.ToString());

            // The label text is the same for every staff row. Refresh repaints the form on each
            // row, but no input is processed in between.
            this.label_Task.Text = "スタッフ情報処理中…";
            this.Refresh();

        }

        //===============================================
        //お客様情報
        //===============================================
        sSql = "";
        // Each //n mark is that column's index in sList. The UPDATE below reads by these indexes,
        // so adding, removing or reordering a column here shifts every later index it uses.
        sSql += " SELECT  ";
        sSql += "   UserID  ";//0
        sSql += "  ,氏名  ";//1
        sSql += "  ,[シメイ]  ";//2
        sSql += "  ,性別  ";//3
        sSql += "  ,年齢  ";//4
        sSql += "  ,生年月日  ";//5
        sSql += "  ,[〒]  ";//6
        sSql += "  ,住所１  ";//7
        sSql += "  ,住所２  ";//8
        sSql += "  ,TEL1  ";//9
        sSql += "  ,TEL2  ";//10
        sSql += "  ,FAX  ";//11
        sSql += "  ,[メール1]  ";//12
        sSql += "  ,[メール1DM_FLG]  ";//13
        sSql += "  ,主担当スタッフID  ";//14
        sSql += "  ,主担当スタッフ名  ";//15
        sSql += "  ,[アレルギー]  ";//16
        sSql += "  ,職業  ";//17
        sSql += "  ,血液型  ";//18
        sSql += "  ,趣味  ";//19
        sSql += "  ,家族構成 ";//20
        sSql += "  ,紹介者UserID  ";//21
        sSql += "  ,紹介者名  ";//22
        sSql += "  ,来店理由  ";//23
        sSql += "  ,出身地  ";//24
        sSql += "  ,口数  ";//25
        sSql += "  ,雰囲気  ";//26
        sSql += "  ,好話題  ";//27
        sSql += "  ,好有名人  ";//28
        sSql += "  ,子供  ";//29
        sSql += "  ,備考  ";//30
        sSql += "  ,初期登録日  ";//31
        sSql += "  ,最終訪問日  ";//32
        sSql += "  ,失客FLG  ";//33
        sSql += "  ,削除FLG  ";//34
        sSql += "  ,仮登録FLG  ";//35
        sSql += "  ,画像  ";//36
        sSql += "  ,[ランク1]  ";//37
        sSql += "  ,[ランク2]  ";//38
        sSql += "  ,前回ＤＭ発送種類  ";//39
        sSql += "  ,前回ＤＭ発送方法  ";//40
        sSql += "  ,誕生月  ";//41
        sSql += "  ,誕生日  ";//42
        sSql += "  ,年号  ";//43
        sSql += "  ,[ポップアップFLG] ";//44
        sSql += "  ,[ポップアップ文字]";//45
        sSql += "  ,[ポップアイコン]  ";//46
        sSql += "  ,[カスタム01]  ";//47
        sSql += "  ,[カスタム02]  ";//48
        sSql += "  ,[カスタム03]  ";//49
        sSql += "  ,[カスタム04]  ";//50
        sSql += "  ,[カスタム05]  ";//51
        sSql += "  ,[カスタム06]  ";//52
        sSql += "  ,[カスタム07]  ";//53
        sSql += "  ,[カスタム08]  ";//54
        sSql += "  ,[カスタム09]  ";//55
        sSql += "  ,[カスタム10]  ";//56
        sSql += "  ,[カスタム11]  ";//57
        sSql += "  ,[カスタム12]  ";//58
        sSql += "  ,[カスタム13]  ";//59
        sSql += "  ,[カスタム14]  ";//60
        sSql += "  ,[カスタム15]  ";//61
        sSql += "  ,[カスタム16]  ";//62
        sSql += "  ,[カスタム17]  ";//63
        sSql += "  ,[カスタム18] ";//64
        sSql += " FROM D顧客情報 ";
        sSql += " where";
        // Customers with UserID 0 or below are not converted. The same filter is used for every
        // technique table, so their records are also dropped.
        sSql += "  UserID > 0";
        sSql += " Order by ";
        sSql += " UserID ";
        // Ordered by UserID, so customers are written in ascending ID order and the progress
        // counter follows that order.
        iSelect = objDB_OLD.SQL_Select(sSql, sList);

        //論理削除をやめた
        @global.m_objDB.SQL_Execute("delete from MST_USER");

        // MST_USER is cleared just before this loop and after the select, so even an empty result
        // removes all existing customers.
        for (int i = 0; i < iSelect; i++)
        {
            sSql = "";


            sSql += " INSERT INTO  MST_USER ";
            sSql += "(";
            sSql += "  USER_ID ";
            sSql += " ,USER_SHOP_ID ";
            sSql += " ,USER_TERM_ID ";
            sSql += " ,CREATE_DATE ";
            sSql += " ,CREATE_STAFF_ID ";
            sSql += " ,UPDATE_DATE ";
            sSql += " ,UPDATE_STAFF_ID ";
            sSql += ")";
            sSql += "VALUES";
            sSql += "(";
            // The row is created with USER_ID plus shop, terminal and audit values. The UPDATE
            // that follows finds it by the same USER_ID.
            sSql += " " + ToSqlNumber(sList[i, 0]);
            // Shop and terminal codes come from @global and are the same for every customer. They
            // are written as quoted text here, while the technique tables below write the shop
            // code as a bare number.
            sSql += "," + objStr.StrChange(@global.m_iShopCode.ToString());
            sSql += "," + objStr.StrChange(@global.m_iTermCode.ToString());
            sSql += "," + objStr.StrDateTime(System.DateTime.Now.ToString());
            // CREATE_STAFF_ID and UPDATE_STAFF_ID are written as a bare 9999 here; the staff
            // section passes the same value through StrChange.
            sSql += ",9999";
            sSql += "," + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += ",9999";

            sSql += ")";
            // The update below overwrites this insert's result in bFlg before anything is logged,
            // so the log line shows only the update's outcome.
            bFlg = @global.m_objDB.SQL_Execute(sSql);



            // The insert above creates the row with only its keys and audit columns, and this
            // update fills in every other column. A failed update leaves a customer row that has
            // only its ID.
            sSql = "";
            sSql += "UPDATE MST_USER ";
            sSql += " SET ";
            // Values are mapped by select index: names 1 and 2, sex 3, age 4, birthday 5, address
            // 6 to 8, phone and fax 9 to 11, mail 12.
            sSql += "  USER_NAME    		=	" + objStr.StrChange(sList[i, 1]);
            sSql += " ,USER_NAME_KANA    	=	" + objStr.StrChange(sList[i, 2]);
            sSql += " ,SEX    		    =	" + objStr.StrChange(sList[i, 3]);
            // Age, staff IDs and ranks go through @global.getInt, not ToSqlNumber, and are written
            // as bare values.
            sSql += " ,AEG    		    =	" + @global.getInt(sList[i, 4]);
            // The birthday in column 5 is written whole here. The same value is split into year,
            // month and day further down.
            sSql += " ,BIRTHDAY    		=	" + objStr.StrDateTime(sList[i, 5]);
            sSql += " ,ZIP_CODE    		=	" + objStr.StrChange(sList[i, 6]);
            sSql += " ,ADDRESS1    		=	" + objStr.StrChange(sList[i, 7]);
            sSql += " ,ADDRESS2    		=	" + objStr.StrChange(sList[i, 8]);
            sSql += " ,TEL1    		    =	" + objStr.StrChange(sList[i, 9]);
            sSql += " ,TEL2    		    =	" + objStr.StrChange(sList[i, 10]);
            sSql += " ,FAX    		    =	" + objStr.StrChange(sList[i, 11]);
            sSql += " ,MAIL1    		    =	" + objStr.StrChange(sList[i, 12]);
            // Every flag column from the old database goes through @global.getBoolStr_to_Int, here
            // and in the history section.
            sSql += " ,MAIL1_DM_FLG    	=	" + @global.getBoolStr_to_Int(sList[i, 13]);
            sSql += " ,MAIN_STAFF_ID    	=	" + @global.getInt(sList[i, 14]);
            sSql += " ,MAIN_STAFF_NAME    =	" + objStr.StrChange(sList[i, 15]);
            // The old select has only a main staff member. The sub staff gets getInt("0") with an
            // empty name for every customer.
            sSql += " ,SUB_STAFF_ID    	=	" + (@global.getInt("0"));
            sSql += " ,SUB_STAFF_NAME    	=	" + objStr.StrChange("");
            sSql += " ,ALLERGY    		=	" + objStr.StrChange(sList[i, 16]);
            sSql += " ,SYOKUGYOU    		=	" + objStr.StrChange(sList[i, 17]);
            sSql += " ,BLOOD_TYPE    		=	" + objStr.StrChange(sList[i, 18]);
            sSql += " ,HOBBY    		    =	" + objStr.StrChange(sList[i, 19]);
            sSql += " ,FAMILY_INFO    	=	" + objStr.StrChange(sList[i, 20]);
            // The introducer's ID and name are copied from columns 21 and 22.
            sSql += " ,INTRODUCER_USER_ID =	" + @global.getInt(sList[i, 21]);
            sSql += " ,INTRODUCER_USER_NAME=	" + objStr.StrChange(sList[i, 22]);
            sSql += " ,RAITEN_RIYU    	=	" + objStr.StrChange(sList[i, 23]);
            sSql += " ,SYUSSHINTCH    	=	" + objStr.StrChange(sList[i, 24]);
            sSql += " ,KUCHIKAZU    		=	" + objStr.StrChange(sList[i, 25]);
            sSql += " ,HUNIKI    		    =	" + objStr.StrChange(sList[i, 26]);
            sSql += " ,WADAI    		    =	" + objStr.StrChange(sList[i, 27]);
            sSql += " ,YUMEIJIN    		=	" + objStr.StrChange(sList[i, 28]);
            sSql += " ,KODOMO    		    =	" + objStr.StrChange(sList[i, 29]);
            sSql += " ,BIKOU    		    =	" + objStr.StrChange(sList[i, 30]);
            // First and last visit dates come from columns 31 and 32 through StrDateTime.
            sSql += " ,HATSU_RAITEN_BI    =	" + objStr.StrDateTime(sList[i, 31]);
            sSql += " ,SAISYU_RAITEN_BI   =	" + objStr.StrDateTime(sList[i, 32]);
            // The deleted and temporary flags come from columns 34 and 35.
            sSql += " ,DELETE_FLG    	    =	" + @global.getBoolStr_to_Int(sList[i, 34]);
            sSql += " ,TEMP_FLG    		=	" + @global.getBoolStr_to_Int(sList[i, 35]);
            sSql += " ,RANK1    		    =	" + @global.getInt(sList[i, 37]);
            sSql += " ,RANK2    		    =	" + @global.getInt(sList[i, 38]); 
            // Birthday month, day and year are all derived from the birthday in column 5 by the
            // @global.getDateString_ helpers.
            sSql += " ,BIRTHDAY_MM    	=	" + @global.getDateString_MM(sList[i, 5]);
            sSql += " ,BIRTHDAY_DD    	=	" + @global.getDateString_DD(sList[i, 5]);
            // The era name in column 43 is copied as text.
            sSql += " ,NENGOU    		    =	" + objStr.StrChange(sList[i, 43]);
            sSql += " ,BIRTHDAY_YYYY    	=	" + @global.getDateString_YYYY(sList[i, 5]);
            // Columns with no source in the old data get fixed values: empty strings for the
            // contact IDs and the personal notes, and 1 for YUSOU_DM_FLG.
            sSql += " ,SKYPE_ID    		=	" + objStr.StrChange("");
            sSql += " ,LINE_ID    		=	" + objStr.StrChange("");
            sSql += " ,YUSOU_DM_FLG    	=	1";
            sSql += " ,NIGATE    		    =	" + objStr.StrChange("");
            sSql += " ,NARAIGOTO    		=	" + objStr.StrChange("");
            sSql += " ,GAKKOU    		    =	" + objStr.StrChange("");
            sSql += " ,PET_INFO    		=	" + objStr.StrChange("");
            // The popup flag, message and icon come from columns 44 to 46.
            sSql += " ,POPUP_FLG    		=	" + @global.getBoolStr_to_Int(sList[i, 44]);
            sSql += " ,POPUP_MSG    		=	" + objStr.StrChange(sList[i, 45]);
            sSql += " ,POPUP_ICON    		=	" + @global.getInt(sList[i, 46]);
            // The eighteen custom fields map in order, from column 47 to CUSTOM01 through column
            // 64 to CUSTOM18.
            sSql += " ,CUSTOM01  = " + objStr.StrChange(sList[i, 47]);
            sSql += " ,CUSTOM02  = " + objStr.StrChange(sList[i, 48]);
            sSql += " ,CUSTOM03  = " + objStr.StrChange(sList[i, 49]);
            sSql += " ,CUSTOM04  = " + objStr.StrChange(sList[i, 50]);
            sSql += " ,CUSTOM05  = " + objStr.StrChange(sList[i, 51]);
            sSql += " ,CUSTOM06  = " + objStr.StrChange(sList[i, 52]);
            sSql += " ,CUSTOM07  = " + objStr.StrChange(sList[i, 53]);
            sSql += " ,CUSTOM08  = " + objStr.StrChange(sList[i, 54]);
            sSql += " ,CUSTOM09  = " + objStr.StrChange(sList[i, 55]);
            sSql += " ,CUSTOM10  = " + objStr.StrChange(sList[i, 56]);
            sSql += " ,CUSTOM11  = " + objStr.StrChange(sList[i, 57]);
            sSql += " ,CUSTOM12  = " + objStr.StrChange(sList[i, 58]);
            sSql += " ,CUSTOM13  = " + objStr.StrChange(sList[i, 59]);
            sSql += " ,CUSTOM14  = " + objStr.StrChange(sList[i, 60]);
            sSql += " ,CUSTOM15  = " + objStr.StrChange(sList[i, 61]);
            sSql += " ,CUSTOM16  = " + objStr.StrChange(sList[i, 62]);
            sSql += " ,CUSTOM17  = " + objStr.StrChange(sList[i, 63]);
            sSql += " ,CUSTOM18  = " + objStr.StrChange(sList[i, 64]);
            // UPDATE_DATE is set again here, so it reflects the update rather than the insert.
            sSql += " ,UPDATE_DATE    =" + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += " ,UPDATE_STAFF_ID=9999";
            sSql += " Where";
            // Uses the same ToSqlNumber value as the insert. If the ID is not numeric, the
            // condition becomes USER_ID=NULL, which matches no row in SQL, so the update changes
            // nothing.
            sSql += "   USER_ID=" + ToSqlNumber(sList[i, 0]);
            sSql += "  ";

            bFlg = @global.m_objDB.SQL_Execute(sSql);



            // The log line carries the customer ID, so a failed update can be traced to its row.
            @global.Set_Log("", "", "MST_USER --> " + sList[i, 0] + " --> " + bFlg.ToString());

            // The counter shows the zero-based row index, so the last customer shows one less than
            // the number of rows read.
            this.label_Task.Text = "顧客基本データ処理中 -> " + i.ToString();
            this.Refresh();
        }



        //========
        // カット
        //========
        sSql = "";
        // Column indexes in the cut select: 0 UserID, 1 date, 3 and 4 names, 5 and 6 main staff, 7
        // to 11 technique, 12 to 16 comments, 17 remarks, 18 and 19 the cut staff.
        sSql += " SELECT  ";
        sSql += "   UserID ";//0
        sSql += "  ,日付 ";//1
        sSql += "  ,ReceiptID ";//2
        sSql += "  ,氏名 ";//3
        sSql += "  ,[シメイ] ";//4
        sSql += "  ,主担当スタッフID ";//5
        sSql += "  ,主担当スタッフ名 ";//6
        sSql += "  ,[カット施術01] ";//7
        sSql += "  ,[カット施術02] ";//8
        sSql += "  ,[カット施術03] ";//9
        sSql += "  ,[カット施術04] ";//10
        sSql += "  ,[カット施術05] ";
        sSql += "  ,[カットコメント01] ";
        sSql += "  ,[カットコメント02] ";
        sSql += "  ,[カットコメント03] ";
        sSql += "  ,[カットコメント04] ";
        sSql += "  ,[カットコメント05] ";
        sSql += "  ,[カット備考] ";
        sSql += "  ,[カット施術スタッフID] ";
        sSql += "  ,[カット施術スタッフ名] ";
        sSql += "  ,更新日 ";
        sSql += " FROM D顧客技術カット ";
        sSql += " where";
        sSql += "  UserID > 0";
        iSelect = objDB_OLD.SQL_Select(sSql, sList);

        // The cut table is cleared after its select, in the same order as the other sections.
        @global.m_objDB.SQL_Execute("delete from TRAN_USER_HAIR_CUT");

        // Each old cut record becomes one insert followed by one update, as in the customer
        // section.
        for (int i = 0; i < iSelect; i++)
        {
            sSql = "";


            sSql += " INSERT INTO TRAN_USER_HAIR_CUT ";
            sSql += "(";
            sSql += "  SHOP_ID ";
            sSql += " ,USER_ID ";
            sSql += " ,HAIR_DATE ";
            sSql += " ,CREATE_DATE ";
            sSql += " ,CREATE_STAFF_ID ";
            sSql += " ,UPDATE_DATE ";
            sSql += " ,UPDATE_STAFF_ID ";
            sSql += ")";
            sSql += "VALUES";
            sSql += "(";
            // The shop code is written as a bare number, and the update below uses the same value
            // in its condition.
            sSql += " " + @global.m_iShopCode.ToString();
            sSql += "," + ToSqlNumber(sList[i, 0]);
            // HAIR_DATE takes the old date with its time; the update below matches it by calendar
            // day.
            sSql += "," + objStr.StrDateTime(sList[i, 1]);
            sSql += "," + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += ",9999";
            sSql += "," + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += ",9999";

            sSql += ")";
            bFlg = @global.m_objDB.SQL_Execute(sSql);


            // Logs the insert result with the customer ID and the old date, separated by a tab.
            @global.Set_Log("", "", "TRAN_USER_HAIR_CUT{ADD} --> " + sList[i, 0] + "\t" + sList[i, 1] + " --> " + bFlg.ToString());


            sSql = "";
            sSql += "UPDATE TRAN_USER_HAIR_CUT ";
            sSql += " SET ";
            // EOD_DATE receives the same old date that was written to HAIR_DATE.
            sSql += "  EOD_DATE       = " + objStr.StrDateTime(sList[i, 1]);
            sSql += " ,USER_NAME      = " + objStr.StrChange(sList[i, 3]);
            sSql += " ,USER_NAME_KANA = " + objStr.StrChange(sList[i, 4]);
            // Staff IDs go through ToSqlNumber, so an empty or non-numeric ID is stored as NULL.
            sSql += " ,MAIN_STAFF_ID  = " + ToSqlNumber(sList[i, 5]);
            sSql += " ,MAIN_STAFF_NAME= " + objStr.StrChange(sList[i, 6]);
            // Cut details and comments copy columns 7 to 16 in order.
            sSql += " ,CUT_INFO_01    = " + objStr.StrChange(sList[i, 7]);
            sSql += " ,CUT_INFO_02    = " + objStr.StrChange(sList[i, 8]);
            sSql += " ,CUT_INFO_03    = " + objStr.StrChange(sList[i, 9]);
            sSql += " ,CUT_INFO_04    = " + objStr.StrChange(sList[i, 10]);
            sSql += " ,CUT_INFO_05    = " + objStr.StrChange(sList[i, 11]);
            sSql += " ,CUT_COMMENT01  = " + objStr.StrChange(sList[i, 12]);
            sSql += " ,CUT_COMMENT02  = " + objStr.StrChange(sList[i, 13]);
            sSql += " ,CUT_COMMENT03  = " + objStr.StrChange(sList[i, 14]);
            sSql += " ,CUT_COMMENT04  = " + objStr.StrChange(sList[i, 15]);
            sSql += " ,CUT_COMMENT05  = " + objStr.StrChange(sList[i, 16]);
            sSql += " ,CUT_BIKOU      = " + objStr.StrChange(sList[i, 17]);
            sSql += " ,CUT_STAFF_ID   = " + ToSqlNumber(sList[i, 18]);
            sSql += " ,CUT_STAFF_NAME = " + objStr.StrChange(sList[i, 19]);
            sSql += " ,UPDATE_DATE    =" + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += " ,UPDATE_STAFF_ID=9999";
            sSql += " Where";
            // The row is found by shop, customer and day, using the HAIR_DATE condition below.
            sSql += "     SHOP_ID  =" + @global.m_iShopCode.ToString();
            sSql += " and USER_ID  =" + ToSqlNumber(sList[i, 0]);
            // The row was just inserted with HAIR_DATE equal to the full old date and time. The
            // update finds it by the whole calendar day from 00:00 to 23:59:59 and by EOD_DATE,
            // which is still empty only on that new row, so an earlier record of the same customer
            // and day keeps its own details.
            sSql += " and HAIR_DATE between " + objStr.StrDateTime(@global.getDateString(sList[i, 1])) + "and " + objStr.StrDateTime(@global.getDateString(sList[i, 1]) + " 23:59:59") + " and EOD_DATE is null";
            sSql += "  ";


            // The update result is logged separately from the insert result and marked EDIT.
            bFlg = @global.m_objDB.SQL_Execute(sSql);
            @global.Set_Log("", "", "TRAN_USER_HAIR_CUT{EDIT} --> " + sList[i, 0] + " --> " + bFlg.ToString());



            this.label_Task.Text = "施術カット -> " + i.ToString();
            this.Refresh();
        }


        //========
        // カラー
        //========
        sSql = "";
        // Color select layout: 7 to 11 カラー薬液11 to 15, 12 to 16 their amounts, 17 to 21 カラー薬液21 to
        // 25, 22 to 26 their amounts, 27 to 31 technique, 32 to 36 times, 37 to 41 comments, 42
        // remarks, 43 and 44 the color staff.
        sSql += " SELECT  ";
        sSql += "   UserID ";//0
        sSql += "  ,日付 ";//1
        sSql += "  ,ReceiptID ";//2
        sSql += "  ,氏名 ";//3
        sSql += "  ,[シメイ] ";//4
        sSql += "  ,主担当スタッフID ";//5
        sSql += "  ,主担当スタッフ名 ";//6
        sSql += "  ,[カラー薬液11] ";//7
        sSql += "  ,[カラー薬液12] ";//8
        sSql += "  ,[カラー薬液13] ";//9
        sSql += "  ,[カラー薬液14] ";//10
        sSql += "  ,[カラー薬液15] ";
        sSql += "  ,[カラー薬液量11] ";
        sSql += "  ,[カラー薬液量12] ";
        sSql += "  ,[カラー薬液量13] ";
        sSql += "  ,[カラー薬液量14] ";
        sSql += "  ,[カラー薬液量15] ";

        sSql += "  ,[カラー薬液21] ";
        sSql += "  ,[カラー薬液22] ";
        sSql += "  ,[カラー薬液23] ";
        sSql += "  ,[カラー薬液24] ";
        sSql += "  ,[カラー薬液25] ";
        sSql += "  ,[カラー薬液量21] ";
        sSql += "  ,[カラー薬液量22] ";
        sSql += "  ,[カラー薬液量23] ";
        sSql += "  ,[カラー薬液量24] ";
        sSql += "  ,[カラー薬液量25] ";

        sSql += "  ,[カラー施術01] ";
        sSql += "  ,[カラー施術02] ";
        sSql += "  ,[カラー施術03] ";
        sSql += "  ,[カラー施術04] ";
        sSql += "  ,[カラー施術05] ";
        sSql += "  ,[カラー時間01] ";
        sSql += "  ,[カラー時間02] ";
        sSql += "  ,[カラー時間03] ";
        sSql += "  ,[カラー時間04] ";
        sSql += "  ,[カラー時間05] ";
        sSql += "  ,[カラーコメント01] ";
        sSql += "  ,[カラーコメント02] ";
        sSql += "  ,[カラーコメント03] ";
        sSql += "  ,[カラーコメント04] ";
        sSql += "  ,[カラーコメント05] ";
        sSql += "  ,[カラー備考] ";
        sSql += "  ,[カラー施術スタッフID] ";
        sSql += "  ,[カラー施術スタッフ名] ";
        sSql += "  ,更新日 ";
        sSql += " FROM D顧客技術カラー ";
        sSql += " where ";
        sSql += "   UserID > 0 ";
        // Rows with UserID 0 or below are left out, as in the cut section.
        iSelect = objDB_OLD.SQL_Select(sSql, sList);

        // Cleared only after the select, so an empty source still empties TRAN_USER_HAIR_COLOR.
        @global.m_objDB.SQL_Execute("delete from TRAN_USER_HAIR_COLOR");

        // Each row is inserted and then updated, with the same keys as in the cut section.
        for (int i = 0; i < iSelect; i++)
        {
            sSql = "";


            sSql += " INSERT INTO TRAN_USER_HAIR_COLOR ";
            sSql += "(";
            sSql += "  SHOP_ID ";
            sSql += " ,USER_ID ";
            sSql += " ,HAIR_DATE ";
            sSql += " ,CREATE_DATE ";
            sSql += " ,CREATE_STAFF_ID ";
            sSql += " ,UPDATE_DATE ";
            sSql += " ,UPDATE_STAFF_ID ";
            sSql += ")";
            sSql += "VALUES";
            sSql += "(";
            sSql += " " + @global.m_iShopCode.ToString();
            sSql += "," + ToSqlNumber(sList[i, 0]);
            // The full old date and time go into HAIR_DATE.
            sSql += "," + objStr.StrDateTime(sList[i, 1]);
            sSql += "," + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += ",9999";
            sSql += "," + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += ",9999";

            sSql += ")";
            bFlg = @global.m_objDB.SQL_Execute(sSql);
            @global.Set_Log("", "", "TRAN_USER_HAIR_COLOR{ADD} --> " + sList[i, 0] + "\t" + sList[i, 1] + " --> " + bFlg.ToString());


            sSql = "";
            sSql += "UPDATE TRAN_USER_HAIR_COLOR ";
            sSql += " SET ";
            // The updated columns follow the select's index order, from column 3 through column
            // 44.
            sSql += "  EOD_DATE             = " + objStr.StrDateTime(sList[i, 1]);
            sSql += " ,USER_NAME            = " + objStr.StrChange(sList[i, 3]);
            sSql += " ,USER_NAME_KANA       = " + objStr.StrChange(sList[i, 4]);
            sSql += " ,MAIN_STAFF_ID        = " + ToSqlNumber(sList[i, 5]);
            sSql += " ,MAIN_STAFF_NAME      = " + objStr.StrChange(sList[i, 6]);
            sSql += " ,COLOR_YAKUEKI1_1     = " + objStr.StrChange(sList[i, 7]);
            sSql += " ,COLOR_YAKUEKI1_2     = " + objStr.StrChange(sList[i, 8]);
            sSql += " ,COLOR_YAKUEKI1_3     = " + objStr.StrChange(sList[i, 9]);
            sSql += " ,COLOR_YAKUEKI1_4     = " + objStr.StrChange(sList[i, 10]);
            sSql += " ,COLOR_YAKUEKI1_5     = " + objStr.StrChange(sList[i, 11]);
            // Amounts are numeric. ToSqlNumber turns text such as "30" into 30 and anything it
            // cannot parse into NULL.
            sSql += " ,COLOR_YAKUEKI_RYO1_1 = " + ToSqlNumber(sList[i, 12]);
            sSql += " ,COLOR_YAKUEKI_RYO1_2 = " + ToSqlNumber(sList[i, 13]);
            sSql += " ,COLOR_YAKUEKI_RYO1_3 = " + ToSqlNumber(sList[i, 14]);
            sSql += " ,COLOR_YAKUEKI_RYO1_4 = " + ToSqlNumber(sList[i, 15]);
            sSql += " ,COLOR_YAKUEKI_RYO1_5 = " + ToSqlNumber(sList[i, 16]);
            sSql += " ,COLOR_YAKUEKI2_1     = " + objStr.StrChange(sList[i, 17]);
            sSql += " ,COLOR_YAKUEKI2_2     = " + objStr.StrChange(sList[i, 18]);
            sSql += " ,COLOR_YAKUEKI2_3     = " + objStr.StrChange(sList[i, 19]);
            sSql += " ,COLOR_YAKUEKI2_4     = " + objStr.StrChange(sList[i, 20]);
            sSql += " ,COLOR_YAKUEKI2_5     = " + objStr.StrChange(sList[i, 21]);
            sSql += " ,COLOR_YAKUEKI_RYO2_1 = " + ToSqlNumber(sList[i, 22]);
            sSql += " ,COLOR_YAKUEKI_RYO2_2 = " + ToSqlNumber(sList[i, 23]);
            sSql += " ,COLOR_YAKUEKI_RYO2_3 = " + ToSqlNumber(sList[i, 24]);
            sSql += " ,COLOR_YAKUEKI_RYO2_4 = " + ToSqlNumber(sList[i, 25]);
            sSql += " ,COLOR_YAKUEKI_RYO2_5 = " + ToSqlNumber(sList[i, 26]);
            sSql += " ,COLOR_INFO_01        = " + objStr.StrChange(sList[i, 27]);
            sSql += " ,COLOR_INFO_02        = " + objStr.StrChange(sList[i, 28]);
            sSql += " ,COLOR_INFO_03        = " + objStr.StrChange(sList[i, 29]);
            sSql += " ,COLOR_INFO_04        = " + objStr.StrChange(sList[i, 30]);
            sSql += " ,COLOR_INFO_05        = " + objStr.StrChange(sList[i, 31]);
            // Times are numeric as well and are handled the same way.
            sSql += " ,COLOR_TIME_01        = " + ToSqlNumber(sList[i, 32]);
            sSql += " ,COLOR_TIME_02        = " + ToSqlNumber(sList[i, 33]);
            sSql += " ,COLOR_TIME_03        = " + ToSqlNumber(sList[i, 34]);
            sSql += " ,COLOR_TIME_04        = " + ToSqlNumber(sList[i, 35]);
            sSql += " ,COLOR_TIME_05        = " + ToSqlNumber(sList[i, 36]);
            sSql += " ,COLOR_COMMENT_01     = " + objStr.StrChange(sList[i, 37]);
            sSql += " ,COLOR_COMMENT_02     = " + objStr.StrChange(sList[i, 38]);
            sSql += " ,COLOR_COMMENT_03     = " + objStr.StrChange(sList[i, 39]);
            sSql += " ,COLOR_COMMENT_04     = " + objStr.StrChange(sList[i, 40]);
            sSql += " ,COLOR_COMMENT_05     = " + objStr.StrChange(sList[i, 41]);
            sSql += " ,COLOR_BIKOU          = " + objStr.StrChange(sList[i, 42]);
            sSql += " ,COLOR_STAFF_ID       = " + ToSqlNumber(sList[i, 43]);
            sSql += " ,COLOR_STAFF_NAME     = " + objStr.StrChange(sList[i, 44]);
            sSql += " ,UPDATE_DATE    =" + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += " ,UPDATE_STAFF_ID=9999";
            sSql += " Where";
            sSql += "     SHOP_ID  =" + @global.m_iShopCode.ToString();
            sSql += " and USER_ID  =" + ToSqlNumber(sList[i, 0]);
            // Same shop, customer, day and empty EOD_DATE match as in the cut section.
            sSql += " and HAIR_DATE between " + objStr.StrDateTime(@global.getDateString(sList[i, 1])) + "and " + objStr.StrDateTime(@global.getDateString(sList[i, 1]) + " 23:59:59") + " and EOD_DATE is null";
            sSql += "  ";


            bFlg = @global.m_objDB.SQL_Execute(sSql);
            @global.Set_Log("", "", "TRAN_USER_HAIR_COLOR{EDIT} --> " + sList[i, 0] + " --> " + bFlg.ToString());



            this.label_Task.Text = "施術カラー -> " + i.ToString();
            this.Refresh();
        }

        //========
        // パーマ
        //========
        sSql = "";
        // Perm select layout: 7 to 11 rods, 12 to 16 パーマ薬液11 to 15, 17 to 26 the ten パーマ時間1xx
        // times, 27 to 31 パーマ薬液21 to 25, 32 to 41 the ten パーマ時間2xx times, 42 and 43 pre and post
        // treatment, 44 to 48 comments, 49 remarks, 50 and 51 the perm staff.
        sSql += " SELECT  ";
        sSql += "   UserID ";//0
        sSql += "  ,日付 ";//1
        sSql += "  ,ReceiptID ";//2
        sSql += "  ,氏名 ";//3
        sSql += "  ,[シメイ] ";//4
        sSql += "  ,主担当スタッフID ";//5
        sSql += "  ,主担当スタッフ名 ";//6
        sSql += "  ,[パーマロッド01] ";//7
        sSql += "  ,[パーマロッド02] ";//8
        sSql += "  ,[パーマロッド03] ";//9
        sSql += "  ,[パーマロッド04] ";//10
        sSql += "  ,[パーマロッド05] ";
        sSql += "  ,[パーマ薬液11] ";
        sSql += "  ,[パーマ薬液12] ";
        sSql += "  ,[パーマ薬液13] ";
        sSql += "  ,[パーマ薬液14] ";
        sSql += "  ,[パーマ薬液15] ";
        sSql += "  ,[パーマ時間111] ";
        sSql += "  ,[パーマ時間112] ";
        sSql += "  ,[パーマ時間113] ";
        sSql += "  ,[パーマ時間114] ";
        sSql += "  ,[パーマ時間115] ";
        sSql += "  ,[パーマ時間121] ";
        sSql += "  ,[パーマ時間122] ";
        sSql += "  ,[パーマ時間123] ";
        sSql += "  ,[パーマ時間124] ";
        sSql += "  ,[パーマ時間125] ";
        sSql += "  ,[パーマ薬液21] ";
        sSql += "  ,[パーマ薬液22] ";
        sSql += "  ,[パーマ薬液23] ";
        sSql += "  ,[パーマ薬液24] ";
        sSql += "  ,[パーマ薬液25] ";
        sSql += "  ,[パーマ時間211] ";
        sSql += "  ,[パーマ時間212] ";
        sSql += "  ,[パーマ時間213] ";
        sSql += "  ,[パーマ時間214] ";
        sSql += "  ,[パーマ時間215] ";
        sSql += "  ,[パーマ時間221] ";
        sSql += "  ,[パーマ時間222] ";
        sSql += "  ,[パーマ時間223] ";
        sSql += "  ,[パーマ時間224] ";
        sSql += "  ,[パーマ時間225] ";
        sSql += "  ,[パーマ前処理] ";
        sSql += "  ,[パーマ後処理] ";
        sSql += "  ,[パーマコメント01] ";
        sSql += "  ,[パーマコメント02] ";
        sSql += "  ,[パーマコメント03] ";
        sSql += "  ,[パーマコメント04] ";
        sSql += "  ,[パーマコメント05] ";
        sSql += "  ,[パーマ備考] ";
        sSql += "  ,[パーマ施術スタッフID] ";
        sSql += "  ,[パーマ施術スタッフ名] ";
        sSql += "  ,更新日 ";
        sSql += " FROM D顧客技術パーマ ";
        sSql += " Where ";
        sSql += "  UserID > 0 ";
        // Uses the same UserID > 0 filter as the other technique tables.
        iSelect = objDB_OLD.SQL_Select(sSql, sList);

        // TRAN_USER_HAIR_PARMA is emptied after the select, so the old perm records replace its
        // entire contents.
        @global.m_objDB.SQL_Execute("delete from TRAN_USER_HAIR_PARMA");

        for (int i = 0; i < iSelect; i++)
        {
            sSql = "";
            sSql += " INSERT INTO TRAN_USER_HAIR_PARMA ";
            sSql += "(";
            sSql += "  SHOP_ID ";
            sSql += " ,USER_ID ";
            sSql += " ,HAIR_DATE ";
            sSql += " ,CREATE_DATE ";
            sSql += " ,CREATE_STAFF_ID ";
            sSql += " ,UPDATE_DATE ";
            sSql += " ,UPDATE_STAFF_ID ";
            sSql += ")";
            sSql += "VALUES";
            sSql += "(";
            sSql += " " + @global.m_iShopCode.ToString();
            sSql += "," + ToSqlNumber(sList[i, 0]);
            // The full old date and time go into HAIR_DATE, as for cut and color.
            sSql += "," + objStr.StrDateTime(sList[i, 1]);
            sSql += "," + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += ",9999";
            sSql += "," + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += ",9999";

            sSql += ")";
            bFlg = @global.m_objDB.SQL_Execute(sSql);

            @global.Set_Log("", "", "TRAN_USER_HAIR_PARMA{ADD} --> " + sList[i, 0] + "\t" + sList[i, 1] + " --> " + bFlg.ToString());


            sSql = "";
            sSql += "UPDATE TRAN_USER_HAIR_PARMA ";
            sSql += " SET ";
            // EOD_DATE receives the same old date as HAIR_DATE.
            sSql += "  EOD_DATE             = " + objStr.StrDateTime(sList[i, 1]);
            sSql += " ,USER_NAME            = " + objStr.StrChange(sList[i, 3]);
            sSql += " ,USER_NAME_KANA       = " + objStr.StrChange(sList[i, 4]);
            sSql += " ,MAIN_STAFF_ID        = " + ToSqlNumber(sList[i, 5]);
            sSql += " ,MAIN_STAFF_NAME      = " + objStr.StrChange(sList[i, 6]);
            sSql += " ,PARMA_ROD01 			= " + objStr.StrChange(sList[i, 7]);
            sSql += " ,PARMA_ROD02 			= " + objStr.StrChange(sList[i, 8]);
            sSql += " ,PARMA_ROD03 			= " + objStr.StrChange(sList[i, 9]);
            sSql += " ,PARMA_ROD04 			= " + objStr.StrChange(sList[i, 10]);
            sSql += " ,PARMA_ROD05 			= " + objStr.StrChange(sList[i, 11]);
            sSql += " ,PARMA_YAKUEKI1_1 	    = " + objStr.StrChange(sList[i, 12]);
            sSql += " ,PARMA_YAKUEKI1_2 	    = " + objStr.StrChange(sList[i, 13]);
            sSql += " ,PARMA_YAKUEKI1_3 	    = " + objStr.StrChange(sList[i, 14]);
            sSql += " ,PARMA_YAKUEKI1_4  	    = " + objStr.StrChange(sList[i, 15]);
            sSql += " ,PARMA_YAKUEKI1_5 	    = " + objStr.StrChange(sList[i, 16]);
            // Old time columns map digit by digit: パーマ時間111 in column 17 goes to PARMA_TIME1_1_1,
            // and パーマ時間125 in column 26 goes to PARMA_TIME1_2_5.
            sSql += " ,PARMA_TIME1_1_1 		= " + ToSqlNumber(sList[i, 17]);
            sSql += " ,PARMA_TIME1_1_2 		= " + ToSqlNumber(sList[i, 18]);
            sSql += " ,PARMA_TIME1_1_3 		= " + ToSqlNumber(sList[i, 19]);
            sSql += " ,PARMA_TIME1_1_4 		= " + ToSqlNumber(sList[i, 20]);
            sSql += " ,PARMA_TIME1_1_5 		= " + ToSqlNumber(sList[i, 21]);
            sSql += " ,PARMA_TIME1_2_1 		= " + ToSqlNumber(sList[i, 22]);
            sSql += " ,PARMA_TIME1_2_2 		= " + ToSqlNumber(sList[i, 23]);
            sSql += " ,PARMA_TIME1_2_3 		= " + ToSqlNumber(sList[i, 24]);
            sSql += " ,PARMA_TIME1_2_4 		= " + ToSqlNumber(sList[i, 25]);
            sSql += " ,PARMA_TIME1_2_5 		= " + ToSqlNumber(sList[i, 26]);
            sSql += " ,PARMA_YAKUEKI2_1 	    = " + objStr.StrChange(sList[i, 27]);
            sSql += " ,PARMA_YAKUEKI2_2 	    = " + objStr.StrChange(sList[i, 28]);
            sSql += " ,PARMA_YAKUEKI2_3  	    = " + objStr.StrChange(sList[i, 29]);
            sSql += " ,PARMA_YAKUEKI2_4 	    = " + objStr.StrChange(sList[i, 30]);
            sSql += " ,PARMA_YAKUEKI2_5 	    = " + objStr.StrChange(sList[i, 31]);
            sSql += " ,PARMA_TIME2_1_1 		= " + ToSqlNumber(sList[i, 32]);
            sSql += " ,PARMA_TIME2_1_2 		= " + ToSqlNumber(sList[i, 33]);
            sSql += " ,PARMA_TIME2_1_3 		= " + ToSqlNumber(sList[i, 34]);
            sSql += " ,PARMA_TIME2_1_4 		= " + ToSqlNumber(sList[i, 35]);
            sSql += " ,PARMA_TIME2_1_5 		= " + ToSqlNumber(sList[i, 36]);
            sSql += " ,PARMA_TIME2_2_1 		= " + ToSqlNumber(sList[i, 37]);
            sSql += " ,PARMA_TIME2_2_2 		= " + ToSqlNumber(sList[i, 38]);
            sSql += " ,PARMA_TIME2_2_3 		= " + ToSqlNumber(sList[i, 39]);
            sSql += " ,PARMA_TIME2_2_4 		= " + ToSqlNumber(sList[i, 40]);
            sSql += " ,PARMA_TIME2_2_5 		= " + ToSqlNumber(sList[i, 41]);
            // Pre and post treatment texts come from columns 42 and 43.
            sSql += " ,PARMA_MAESYORI 		= " + objStr.StrChange(sList[i, 42]);
            sSql += " ,PARMA_ATOSYORI 		= " + objStr.StrChange(sList[i, 43]);
            sSql += " ,PARMA_COMMENT01 		= " + objStr.StrChange(sList[i, 44]);
            sSql += " ,PARMA_COMMENT02 		= " + objStr.StrChange(sList[i, 45]);
            sSql += " ,PARMA_COMMENT03 		= " + objStr.StrChange(sList[i, 46]);
            sSql += " ,PARMA_COMMENT04 		= " + objStr.StrChange(sList[i, 47]);
            sSql += " ,PARMA_COMMENT05 		= " + objStr.StrChange(sList[i, 48]);
            sSql += " ,PARMA_BIKOU 		    = " + objStr.StrChange(sList[i, 49]);
            // The perm staff ID goes through ToSqlNumber, and the name stays text.
            sSql += " ,PARMA_STAFF_ID 		= " + ToSqlNumber(sList[i, 50]);
            sSql += " ,PARMA_STAFF_NAME 	= " + objStr.StrChange(sList[i, 51]);
            sSql += " ,UPDATE_DATE    =" + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += " ,UPDATE_STAFF_ID=9999";
            sSql += " Where";
            sSql += "     SHOP_ID  =" + @global.m_iShopCode.ToString();
            sSql += " and USER_ID  =" + ToSqlNumber(sList[i, 0]);
            // Same shop, customer, day and empty EOD_DATE match as in the other technique
            // sections.
            sSql += " and HAIR_DATE between " + objStr.StrDateTime(@global.getDateString(sList[i, 1])) + "and " + objStr.StrDateTime(@global.getDateString(sList[i, 1]) + " 23:59:59") + " and EOD_DATE is null";
            sSql += "  ";


            bFlg = @global.m_objDB.SQL_Execute(sSql);
            @global.Set_Log("", "", "TRAN_USER_HAIR_PARMA{EDIT} --> " + sList[i, 0] + " --> " + bFlg.ToString());



            this.label_Task.Text = "施術パーマ -> " + i.ToString();
            this.Refresh();
        }
        //========
        //ストレート
        //========
        sSql = "";
        // Straight select layout: 7 first product, 8 and 9 its two times, 10 second product, 11
        // and 12 its two times, 13 and 14 iron and iron comment, 15 and 16 pre and post treatment,
        // 17 to 21 comments, 22 remarks, 23 and 24 the straight staff.
        sSql += " SELECT  ";
        sSql += "   UserID ";//0
        sSql += "  ,日付 ";//1
        sSql += "  ,ReceiptID ";//2
        sSql += "  ,氏名 ";//3
        sSql += "  ,[シメイ] ";//4
        sSql += "  ,主担当スタッフID ";//5
        sSql += "  ,主担当スタッフ名 ";//6
        sSql += "  ,[ストレート薬液01] ";//7
        sSql += "  ,[ストレート時間11] ";
        sSql += "  ,[ストレート時間12] ";
        sSql += "  ,[ストレート薬液02] ";
        sSql += "  ,[ストレート時間21] ";
        sSql += "  ,[ストレート時間22] ";
        sSql += "  ,[ストレートアイロン] ";
        sSql += "  ,[ストレートアイロンコメント]";
        sSql += "  ,[ストレート前処理] ";
        sSql += "  ,[ストレート後処理] ";
        sSql += "  ,[ストレートコメント01] ";
        sSql += "  ,[ストレートコメント02] ";
        sSql += "  ,[ストレートコメント03] ";
        sSql += "  ,[ストレートコメント04] ";
        sSql += "  ,[ストレートコメント05] ";
        sSql += "  ,[ストレート備考] ";
        sSql += "  ,[ストレート施術スタッフID] ";
        sSql += "  ,[ストレート施術スタッフ名] ";
        sSql += "  ,更新日 ";
        sSql += " FROM D顧客技術ストレート ";
        sSql += " Where ";
        sSql += "  UserID > 0 ";
        // Uses the same UserID > 0 filter as the other technique tables.
        iSelect = objDB_OLD.SQL_Select(sSql, sList);


        //論理削除をやめた
        @global.m_objDB.SQL_Execute("delete from TRAN_USER_HAIR_STRAIGHT");

        // The target table was cleared just above, after the select, so an empty source still
        // empties it.
        for (int i = 0; i < iSelect; i++)
        {
            sSql = "";


            sSql += " INSERT INTO TRAN_USER_HAIR_STRAIGHT ";
            sSql += "(";
            sSql += "  SHOP_ID ";
            sSql += " ,USER_ID ";
            sSql += " ,HAIR_DATE ";
            sSql += " ,CREATE_DATE ";
            sSql += " ,CREATE_STAFF_ID ";
            sSql += " ,UPDATE_DATE ";
            sSql += " ,UPDATE_STAFF_ID ";
            sSql += ")";
            sSql += "VALUES";
            sSql += "(";
            sSql += " " + @global.m_iShopCode.ToString();
            sSql += "," + ToSqlNumber(sList[i, 0]);
            // The full old date and time go into HAIR_DATE.
            sSql += "," + objStr.StrDateTime(sList[i, 1]);
            sSql += "," + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += ",9999";
            sSql += "," + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += ",9999";

            sSql += ")";
            bFlg = @global.m_objDB.SQL_Execute(sSql);

            @global.Set_Log("", "", "TRAN_USER_HAIR_STRAIGHT{ADD} --> " + sList[i, 0] + "\t" + sList[i, 1] + " --> " + bFlg.ToString());



            sSql = "";
            sSql += "UPDATE TRAN_USER_HAIR_STRAIGHT ";
            sSql += " SET ";
            // EOD_DATE receives the same old date as HAIR_DATE.
            sSql += "  EOD_DATE             = " + objStr.StrDateTime(sList[i, 1]);
            sSql += " ,USER_NAME            = " + objStr.StrChange(sList[i, 3]);
            sSql += " ,USER_NAME_KANA       = " + objStr.StrChange(sList[i, 4]);
            sSql += " ,MAIN_STAFF_ID        = " + ToSqlNumber(sList[i, 5]);
            sSql += " ,MAIN_STAFF_NAME      = " + objStr.StrChange(sList[i, 6]);
            sSql += " ,STRAIGHT_YAKUEKI1 	= " + objStr.StrChange(sList[i, 7]);

            // Times are written as numbers through ToSqlNumber, while product names stay text.
            sSql += " ,STRAIGHT_TIME1_1 	= " + ToSqlNumber(sList[i, 8]);
            sSql += " ,STRAIGHT_TIME1_2 	= " + ToSqlNumber(sList[i, 9]);
            sSql += " ,STRAIGHT_YAKUEKI2 	= " + objStr.StrChange(sList[i, 10]);
            sSql += " ,STRAIGHT_YAKUEKI2_1  = " + ToSqlNumber(sList[i, 11]);
            sSql += " ,STRAIGHT_YAKUEKI2_2  = " + ToSqlNumber(sList[i, 12]);
            // The iron setting and its comment come from columns 13 and 14.
            sSql += " ,STRAIGHT_IRON        = " + objStr.StrChange(sList[i, 13]);
            sSql += " ,STRAIGHT_IRON_COMMENT= " + objStr.StrChange(sList[i, 14]);
            sSql += " ,STRAIGHT_MAESYORI    = " + objStr.StrChange(sList[i, 15]);
            sSql += " ,STRAIGHT_ATOSYORI    = " + objStr.StrChange(sList[i, 16]);
            sSql += " ,STRAIGHT_COMMENT01   = " + objStr.StrChange(sList[i, 17]);
            sSql += " ,STRAIGHT_COMMENT02   = " + objStr.StrChange(sList[i, 18]);
            sSql += " ,STRAIGHT_COMMENT03   = " + objStr.StrChange(sList[i, 19]);
            sSql += " ,STRAIGHT_COMMENT04   = " + objStr.StrChange(sList[i, 20]);
            sSql += " ,STRAIGHT_COMMENT05   = " + objStr.StrChange(sList[i, 21]);
            sSql += " ,STRAIGHT_BIKOU       = " + objStr.StrChange(sList[i, 22]);
            // The straight staff ID goes through ToSqlNumber, and the name stays text.
            sSql += " ,STRAIGHT_STAFF_ID    = " + ToSqlNumber(sList[i, 23]);
            sSql += " ,STRAIGHT_STAFF_NAME  = " + objStr.StrChange(sList[i, 24]);
            sSql += " ,UPDATE_DATE    =" + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += " ,UPDATE_STAFF_ID=9999";
            sSql += " Where";
            sSql += "     SHOP_ID  =" + @global.m_iShopCode.ToString();
            sSql += " and USER_ID  =" + ToSqlNumber(sList[i, 0]);
            // Same shop, customer, day and empty EOD_DATE match as in the other technique
            // sections.
            sSql += " and HAIR_DATE between " + objStr.StrDateTime(@global.getDateString(sList[i, 1])) + "and " + objStr.StrDateTime(@global.getDateString(sList[i, 1]) + " 23:59:59") + " and EOD_DATE is null";
            sSql += "  ";


            bFlg = @global.m_objDB.SQL_Execute(sSql);
            @global.Set_Log("", "", "TRAN_USER_HAIR_STRAIGHT{EDIT} --> " + sList[i, 0] + " --> " + bFlg.ToString());



            this.label_Task.Text = "施術ストレートパーマ -> " + i.ToString();
            this.Refresh();
        }



        //========
        //来店履歴
        //========
        sSql = "";
        // Layout: 0 date, 1 UserID, 2 and 3 names, 4 sex, 5 receipt ID, 6 to 16 大分類00 to 10.
        // Unlike the customer and technique selects, this one has no UserID filter, so history
        // rows for IDs 0 and below are copied too.
        sSql += " SELECT  ";
        sSql += "   日付 ";//0
        sSql += "  ,UserID ";//1
        sSql += "  ,氏名 ";//2
        sSql += "  ,[シメイ] ";//3
        sSql += "  ,性別 ";//4
        sSql += "  ,ReceiptID ";//5
        sSql += "  ,大分類00 ";//6
        sSql += "  ,大分類01 ";//7
        sSql += "  ,大分類02 ";//8
        sSql += "  ,大分類03 ";//9
        sSql += "  ,大分類04 ";//10
        sSql += "  ,大分類05 ";
        sSql += "  ,大分類06 ";
        sSql += "  ,大分類07 ";
        sSql += "  ,大分類08 ";
        sSql += "  ,大分類09 ";
        sSql += "  ,大分類10 ";
        sSql += " FROM D顧客履歴 ";
        sSql += "  ";
        iSelect = objDB_OLD.SQL_Select(sSql, sList);

        //論理削除をやめた
        @global.m_objDB.SQL_Execute("delete from TRAN_USER_HISTORY");

        // Each history row is written by a single insert, with no update afterwards.
        for (int i = 0; i < iSelect; i++)
        {
            sSql = "";


            sSql += " INSERT INTO  TRAN_USER_HISTORY ";
            sSql += "(";
            sSql += "  USER_VISIT_DATETIME ";
            sSql += " ,USER_ID ";
            sSql += " ,USER_NAME ";
            sSql += " ,USER_NAME_KANA ";
            sSql += " ,SEX ";
            sSql += " ,AGE ";
            sSql += " ,EOD_DATE ";
            sSql += " ,DEN_NO ";
            sSql += " ,BUMON_00 ";
            sSql += " ,BUMON_01 ";
            sSql += " ,BUMON_02 ";
            sSql += " ,BUMON_03 ";
            sSql += " ,BUMON_04 ";
            sSql += " ,BUMON_05 ";
            sSql += " ,BUMON_06 ";
            sSql += " ,BUMON_07 ";
            sSql += " ,BUMON_08 ";
            sSql += " ,BUMON_09 ";
            sSql += " ,BUMON_10 ";
            //共通
            sSql += " ,CREATE_DATE ";
            sSql += " ,CREATE_STAFF_ID ";
            sSql += " ,UPDATE_DATE ";
            sSql += " ,UPDATE_STAFF_ID ";
            sSql += ")";
            sSql += "VALUES";
            sSql += "(";
            // The visit date and time come from column 0 through StrDateTime.
            sSql += " " + objStr.StrDateTime(sList[i, 0]);
            sSql += "," + ToSqlNumber(sList[i, 1]);
            sSql += "," + objStr.StrChange(sList[i, 2]);
            sSql += "," + objStr.StrChange(sList[i, 3]);
            // Sex is copied as text, as in MST_USER.
            sSql += "," + objStr.StrChange(sList[i, 4]);

            // Age is always stored as "0". EOD_DATE receives the raw visit date text, and DEN_NO
            // receives the receipt ID.
            sSql += "," + objStr.StrChange("0");
            sSql += "," + objStr.StrChange(sList[i, 0]);
            sSql += "," + objStr.StrChange(sList[i, 5]);


            // The department columns 00 to 10 are copied as flags, in the same order as the old
            // 大分類00 to 10 columns.
            sSql += "," + @global.getBoolStr_to_Int(sList[i, 6]);
            sSql += "," + @global.getBoolStr_to_Int(sList[i, 7]);
            sSql += "," + @global.getBoolStr_to_Int(sList[i, 8]);
            sSql += "," + @global.getBoolStr_to_Int(sList[i, 9]);
            sSql += "," + @global.getBoolStr_to_Int(sList[i, 10]);
            sSql += "," + @global.getBoolStr_to_Int(sList[i, 11]);
            sSql += "," + @global.getBoolStr_to_Int(sList[i, 12]);
            sSql += "," + @global.getBoolStr_to_Int(sList[i, 13]);
            sSql += "," + @global.getBoolStr_to_Int(sList[i, 14]);
            sSql += "," + @global.getBoolStr_to_Int(sList[i, 15]);
            sSql += "," + @global.getBoolStr_to_Int(sList[i, 16]);


            sSql += "," + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += ",9999";
            sSql += "," + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += ",9999";

            sSql += ")";
            bFlg = @global.m_objDB.SQL_Execute(sSql);

            // The log line carries the visit date and user ID, separated by a tab.
            @global.Set_Log("", "", "TRAN_USER_HISTORY --> " + sList[i, 0] + "\t" + sList[i, 1] + " --> " + bFlg.ToString());


            this.label_Task.Text = "顧客来店データ処理中 -> " + i.ToString();
            this.Refresh();
        }

        //===============================================
        //部門マスタ
        //===============================================
        sSql = "";
        // Column 0 is the department ID written as BUMON_ID, and column 1 the name written as
        // BUMON_NAME.
        sSql += " SELECT  ";
        sSql += "   大分類ID ";//0
        sSql += "  ,大分類名 ";//1
        sSql += "  ,種類ID ";//2
        sSql += "  ,種類名 ";//3
        sSql += " FROM M大分類 ";
        sSql += " Where ";
        // Rows whose ID is 'SB' or empty are skipped. DISPLAY_NO is the row index, so the display
        // order follows the order in which rows come back.
        sSql += "  大分類ID <>'SB' and 大分類ID <> '' ";
        iSelect = objDB_OLD.SQL_Select(sSql, sList);

        // The delete has no shop condition, so departments of every shop are removed, although the
        // rows below are written for @global.m_iShopCode alone; the technique tables are cleared
        // the same way.
        @global.m_objDB.SQL_Execute("delete from MST_POS_BUMON");

        for (int i = 0; i < iSelect; i++)
        {
            sSql = "";


            sSql += " INSERT INTO MST_POS_BUMON ";
            sSql += "(";
            sSql += "  SHOP_ID ";
            sSql += " ,BUMON_ID ";
            sSql += " ,BUMON_NAME ";
            sSql += " ,DISPLAY_NO ";
            sSql += " ,BUMON_KUBUN ";
            sSql += " ,CREATE_DATE ";
            sSql += " ,CREATE_STAFF_ID ";
            sSql += " ,UPDATE_DATE ";
            sSql += " ,UPDATE_STAFF_ID ";
            sSql += ")";
            sSql += "VALUES";
            sSql += "(";
            sSql += " " + @global.m_iShopCode.ToString();
            // BUMON_ID is numeric here, so an ID such as 'A1' cannot be parsed and becomes NULL.
            sSql += "," + ToSqlNumber(sList[i, 0]);
            sSql += "," + objStr.StrChange(sList[i, 1]);
            sSql += "," + i.ToString();
            // BUMON_KUBUN is 1 for every converted department.
            sSql += ",1";
            sSql += "," + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += ",9999";
            sSql += "," + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += ",9999";

            sSql += ")";
            bFlg = @global.m_objDB.SQL_Execute(sSql);

            @global.Set_Log("", "", "MST_POS_BUMON{ADD} --> " + sList[i, 0] + "\t" + sList[i, 1] + " --> " + bFlg.ToString());



            this.label_Task.Text = "大分類/部門マスタ -> " + i.ToString();
            this.Refresh();
        }


        //===============================================
        //商品マスタ
        //===============================================
        sSql = "";
        // Column layout: ViewNo 0, department ID 1, name 2, tax-included price 3, 評価P 4.
        sSql += " SELECT  ";
        sSql += "   ViewNo ";//0
        sSql += "  ,大分類ID ";//1
        sSql += "  ,商品名 ";//2
        sSql += "  ,価格税込 ";//3
        sSql += "  ,評価P";//4
        sSql += " FROM M商品価格 ";
        sSql += " Where ";
        // Rows with menuType 'SB' are skipped, matching the 'SB' exclusion used for departments.
        sSql += "   menuType <> 'SB' ";
        iSelect = objDB_OLD.SQL_Select(sSql, sList);

        // MST_POS_ITEM is cleared after the select, as in the other sections.
        @global.m_objDB.SQL_Execute("delete from MST_POS_ITEM");

        // Since sList has 100000 rows, any row read here has an index below 100000, so
        // i.ToString("00000") below stays exactly five digits.
        for (int i = 0; i < iSelect; i++)
        {
            sSql = "";

            sSql += " INSERT INTO MST_POS_ITEM ";
            sSql += "(";
            sSql += "  SHOP_ID ";
            sSql += " ,ITEM_CODE ";
            sSql += " ,PLU_CODE ";
            sSql += " ,PLU_NAME ";
            sSql += " ,PLU_NAME_PRIN ";
            sSql += " ,BUMON_ID ";
            sSql += " ,BYMON_KUBUN ";
            sSql += " ,BAIKA_KOMI ";
            sSql += " ,SAGYOU_POINT ";
            sSql += " ,ZEI_KUBUN";
            sSql += " ,DISPLAY_NO";
            sSql += " ,CREATE_DATE ";
            sSql += " ,CREATE_STAFF_ID ";
            sSql += " ,UPDATE_DATE ";
            sSql += " ,UPDATE_STAFF_ID ";
            sSql += ")";
            sSql += "VALUES";
            sSql += "(";
            sSql += " " + @global.m_iShopCode.ToString();
            // The item code is the ViewNo text with the row index appended as five digits, not
            // added to it. For example, ViewNo "5" at row 12 becomes "500012". The fixed width
            // keeps the codes of different rows apart; an empty ViewNo gives the row index alone.
            sSql += "," + ToSqlNumber(sList[i, 0] + i.ToString("00000"));
            // PLU_CODE is left empty for every item.
            sSql += ",''";
            // The item name fills both PLU_NAME and PLU_NAME_PRIN.
            sSql += "," + objStr.StrChange(sList[i, 2]);
            sSql += "," + objStr.StrChange(sList[i, 2]);
            // BUMON_ID is written as quoted text from column 1, whereas MST_POS_BUMON received the
            // same ID through ToSqlNumber.
            sSql += "," + objStr.StrChange(sList[i, 1]);
            // BYMON_KUBUN is fixed at 11 for every item.
            sSql += ",11";
            sSql += "," + ToSqlNumber(sList[i, 3]);
            sSql += "," + ToSqlNumber(sList[i, 4]);
            // ZEI_KUBUN is 1 for every item.
            sSql += ",1";
            // DISPLAY_NO is the row index, so items keep the order in which the select returned
            // them.
            sSql += "," + i.ToString();
            sSql += "," + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += ",9999";
            sSql += "," + objStr.StrDateTime(System.DateTime.Now.ToString());
            sSql += ",9999";

            sSql += ")";
            bFlg = @global.m_objDB.SQL_Execute(sSql);

            // The log key is the ViewNo and the department ID from columns 0 and 1.
            @global.Set_Log("", "", "MST_POS_ITEM{ADD} --> " + sList[i, 0] + "\t" + sList[i, 1] + " --> " + bFlg.ToString());



            this.label_Task.Text = "メニューマスタ -> " + i.ToString();
            this.Refresh();
        }


        //********************************************
        //
        // 終了
        //
        //********************************************

        objDB_OLD.CloseDB();
        // The old database is closed before this pause, and the copy below needs it closed; the
        // three-second wait gives the file time to be released before File.Copy reads it.
        System.Threading.Thread.Sleep(3000);

        //データベースが開かれているのでこのメソッド前で書くこと
        string sOLD_DB_PATH = @global.GetAppPath() + "DB\\OLD_DB_"+ this.comboBox_変換元形式.Text + ".mdb";
        // The full combo text goes into the name, so each of the four source types gets its own
        // copy. GetFileName keeps only the name part, which is stored as
        // DATA_CONVERT_OLD_FILE_NAME.
        string sFliNa = System.IO.Path.GetFileName(sOLD_DB_PATH);
        // The extracted old database is kept under the application's DB folder as a read-only
        // reference, because sales data is not converted. Overwrite is true, so converting the
        // same source type again replaces the earlier copy.
        File.Copy(sOLD_FILE, sOLD_DB_PATH, true);

        //オブジェクトが解放されていないとあかん
        this.label_Task.Text = "完了（スタッフパスワードは引き継がれません。未入力でログインできる状態です。）";
        // The settings are written only after the copy has succeeded; if File.Copy throws, none of
        // them is written.
        @global.Set_DB_INI("SYSTEM", "DATA_CONVERT_OLD_FILE_PATH", this.txt_旧DBパス.Text);
        // The run time is stored as current-culture text from DateTime.Now.ToString().
        @global.Set_DB_INI("SYSTEM", "DATA_CONVERT_DATE_TIME", System.DateTime.Now.ToString());
        // Stores the full combo text, not the digits kept in m_sDB_TYPE.
        @global.Set_DB_INI("SYSTEM", "DATA_CONVERT_OLD_TYPE", comboBox_変換元形式.Text);
        // Other parts of the system check this flag. It is written only after every table has been
        // processed, so an exception earlier in the run leaves it unset.
        @global.Set_DB_INI("SYSTEM", "DATA_CONVERT_FLG", "1");//ここを判定する
        // This second write of DATA_CONVERT_OLD_FILE_PATH comes after the one above with the same
        // key, so the stored value ends up being the path of the copied database, not the backup
        // archive path.
        @global.Set_DB_INI("SYSTEM", "DATA_CONVERT_OLD_FILE_PATH", sOLD_DB_PATH);
        // Only the file name, without its folder.
        @global.Set_DB_INI("SYSTEM", "DATA_CONVERT_OLD_FILE_NAME", sFliNa);
        // LOGIN_MSG is replaced with a notice that staff passwords were not carried over and that
        // login works with an empty password.
        @global.Set_DB_INI("SYSTEM", "LOGIN_MSG", "スタッフ情報を旧データから変換しました。\n【注意】パスワードは引き継がれていないので未入力でログインできます。\n\nこのメッセージは「システム設定」＞「詳細設定」＞「ログイン画面に表示するメッセージ」で変更できます。");


        // The final message reports completion and says sales data is kept only in the reference
        // copy made above.
        System.Windows.Forms.MessageBox.Show("データ変換完了しました。\n\n売上データは引き継げませんので参照専用データして別領域に保持しました。");
        return;



    }




    /// <summary>
    /// Turns a value read from the old database into a numeric SQL literal. It parses the value
    /// with the current culture and writes it with the invariant culture, so a decimal comma never
    /// reaches the SQL text. Null, empty or non-numeric input gives the literal NULL, so one bad
    /// cell does not break the whole statement.
    /// </summary>
    private static string ToSqlNumber(string sValue)
    {
        decimal dValue;
        // NumberStyles.Float allows a sign, a decimal point, an exponent and surrounding spaces,
        // but not group separators. Under a culture with a period as decimal mark, " -2.5 " gives
        // "-2.5" and "1e3" gives "1000", while "1,500" fails and gives NULL.
        if (decimal.TryParse(sValue, NumberStyles.Float, CultureInfo.CurrentCulture, out dValue))
        {
            // Invariant output uses a period, so under a culture with a decimal comma, "2,5" is
            // written as 2.5.
            return dValue.ToString(CultureInfo.InvariantCulture);
        }
        // Returned without quotes, so the SQL reads it as the NULL value and not as a string.
        return "NULL";
    }

    //===============================================
    //                旧DBパス参照
    //===============================================
    private void Btn_旧DB参照_Click(object sender, EventArgs e)
    {
        this.openDLG.Multiselect = false;
        // The filter is a display text and pattern pair, so only .lzh files are listed.
        this.openDLG.Filter = "*.lzh|*.lzh";
        // Cancel leaves the current path untouched.
        if (this.openDLG.ShowDialog() == System.Windows.Forms.DialogResult.Cancel)
        {
            return;
        }
        // The chosen full path goes into the text box, which is where Set_変換_Proc reads it.
        this.txt_旧DBパス.Text = this.openDLG.FileName;


        return;





    }

    private void Panel_Header_Paint(object sender, PaintEventArgs e)
    {

    }

    //===============================================
    //                ヘッダーベース
    //===============================================
    private void Panel_Header_MouseDown(object sender, MouseEventArgs e)
    {
        // A bit test on Button, so the left button counts even when another button is pressed with
        // it.
        if ((e.Button & MouseButtons.Left) == MouseButtons.Left)
        {
            // e.X and e.Y are in Panel_Header's own coordinates.
            mousePoint = new Point(e.X, e.Y);
        }
    }

    private void Panel_Header_MouseMove(object sender, MouseEventArgs e)
    {
        // Moving the mouse without the left button held does nothing.
        if ((e.Button & MouseButtons.Left) == MouseButtons.Left)
        {
            // The window moves by the cursor's offset from the point where the drag began, so the
            // header works as a title bar on this form with no control box.
            this.Left += e.X - mousePoint.X;
            // The panel moves with the form, so after each step the cursor is back at mousePoint
            // relative to the panel, and the next offset is measured from there.
            this.Top += e.Y - mousePoint.Y;
        }
    }

    /// <summary>
    /// 使用されているすべてのリソースをクリーンアップします。
    /// </summary>
    /// <param name="disposing">マネージ リソースが破棄される場合 true、破棄されない場合は false。</param>
    protected override void Dispose(bool disposing)
    {
        // components holds timer1, and it is disposed only when disposing is true.
        if (disposing && (components != null))
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    #region Windows フォーム デザイナで生成されたコード

    /// <summary>
    /// デザイナ サポートに必要なメソッドです。このメソッドの内容を
    /// コード エディタで変更しないでください。
    /// </summary>
    private void InitializeComponent()
    {
            this.components = new System.ComponentModel.Container();
            this.Btn_END = new System.Windows.Forms.Button();
            this.label_Title = new System.Windows.Forms.Label();
            this.timer1 = new System.Windows.Forms.Timer(this.components);
            this.label1 = new System.Windows.Forms.Label();
            this.comboBox_変換元形式 = new System.Windows.Forms.ComboBox();
            this.label2 = new System.Windows.Forms.Label();
            this.txt_旧DBパス = new System.Windows.Forms.TextBox();
            this.Btn_旧DB参照 = new System.Windows.Forms.Button();
            this.Btn_変換実行 = new System.Windows.Forms.Button();
            this.label3 = new System.Windows.Forms.Label();
            this.txt_新DBパス = new System.Windows.Forms.TextBox();
            this.label4 = new System.Windows.Forms.Label();
            this.openDLG = new System.Windows.Forms.OpenFileDialog();
            this.label_Task = new System.Windows.Forms.Label();
            this.label_ver = new System.Windows.Forms.Label();
            this.Panel_Header = new System.Windows.Forms.Panel();
            this.Panel_Header.SuspendLayout();
            this.SuspendLayout();
            // 
            // Btn_END
            // 
            this.Btn_END.Location = new System.Drawing.Point(462, 375);
            this.Btn_END.Name = "Btn_END";
            this.Btn_END.Size = new System.Drawing.Size(124, 41);
            this.Btn_END.TabIndex = 0;
            this.Btn_END.Text = "終了";
            this.Btn_END.UseVisualStyleBackColor = true;
            this.Btn_END.Click += new System.EventHandler(this.Btn_END_Click);
            // 
            // label_Title
            // 
            this.label_Title.AutoSize = true;
            this.label_Title.BackColor = System.Drawing.Color.Transparent;
            this.label_Title.Font = new System.Drawing.Font("Meiryo UI", 16F, System.Drawing.FontStyle.Bold);
            this.label_Title.ForeColor = System.Drawing.Color.DimGray;
            this.label_Title.Location = new System.Drawing.Point(12, 9);
            this.label_Title.Name = "label_Title";
            this.label_Title.Size = new System.Drawing.Size(424, 28);
            this.label_Title.TabIndex = 243;
            this.label_Title.Text = "ビューティエージェント2019 データ・コンバータ";
            this.label_Title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // timer1
            // 
            this.timer1.Enabled = true;
            this.timer1.Interval = 5000;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(34, 75);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(280, 20);
            this.label1.TabIndex = 244;
            this.label1.Text = "①変換元のデータ形式を選択してください。";
            // 
            // comboBox_変換元形式
            // 
            this.comboBox_変換元形式.Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.comboBox_変換元形式.FormattingEnabled = true;
            this.comboBox_変換元形式.Location = new System.Drawing.Point(56, 103);
            this.comboBox_変換元形式.Name = "comboBox_変換元形式";
            this.comboBox_変換元形式.Size = new System.Drawing.Size(342, 23);
            this.comboBox_変換元形式.TabIndex = 245;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(34, 151);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(275, 20);
            this.label2.TabIndex = 246;
            this.label2.Text = "②最終バックアップデータを指定してください";
            // 
            // txt_旧DBパス
            // 
            this.txt_旧DBパス.Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.txt_旧DBパス.Location = new System.Drawing.Point(56, 178);
            this.txt_旧DBパス.Name = "txt_旧DBパス";
            this.txt_旧DBパス.Size = new System.Drawing.Size(408, 23);
            this.txt_旧DBパス.TabIndex = 247;
            // 
            // Btn_旧DB参照
            // 
            this.Btn_旧DB参照.Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_旧DB参照.Location = new System.Drawing.Point(470, 175);
            this.Btn_旧DB参照.Name = "Btn_旧DB参照";
            this.Btn_旧DB参照.Size = new System.Drawing.Size(56, 28);
            this.Btn_旧DB参照.TabIndex = 248;
            this.Btn_旧DB参照.Text = "参照";
            this.Btn_旧DB参照.UseVisualStyleBackColor = true;
            this.Btn_旧DB参照.Click += new System.EventHandler(this.Btn_旧DB参照_Click);
            // 
            // Btn_変換実行
            // 
            this.Btn_変換実行.Location = new System.Drawing.Point(332, 375);
            this.Btn_変換実行.Name = "Btn_変換実行";
            this.Btn_変換実行.Size = new System.Drawing.Size(124, 41);
            this.Btn_変換実行.TabIndex = 249;
            this.Btn_変換実行.Text = "開始";
            this.Btn_変換実行.UseVisualStyleBackColor = true;
            this.Btn_変換実行.Click += new System.EventHandler(this.Btn_変換実行_Click);
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(34, 230);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(148, 20);
            this.label3.TabIndex = 250;
            this.label3.Text = "③変換先データベース";
            // 
            // txt_新DBパス
            // 
            this.txt_新DBパス.Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.txt_新DBパス.Location = new System.Drawing.Point(56, 257);
            this.txt_新DBパス.Name = "txt_新DBパス";
            this.txt_新DBパス.Size = new System.Drawing.Size(408, 23);
            this.txt_新DBパス.TabIndex = 251;
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.label4.ForeColor = System.Drawing.Color.Maroon;
            this.label4.Location = new System.Drawing.Point(53, 285);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(299, 15);
            this.label4.TabIndex = 253;
            this.label4.Text = "※通常は自動的に表示されているので触る必要はありません。";
            // 
            // label_Task
            // 
            this.label_Task.AutoSize = true;
            this.label_Task.Font = new System.Drawing.Font("Meiryo UI", 12F);
            this.label_Task.ForeColor = System.Drawing.Color.Teal;
            this.label_Task.Location = new System.Drawing.Point(53, 332);
            this.label_Task.Name = "label_Task";
            this.label_Task.Size = new System.Drawing.Size(95, 20);
            this.label_Task.TabIndex = 254;
            this.label_Task.Text = "#ステータス#";
            // 
            // label_ver
            // 
            this.label_ver.AutoSize = true;
            this.label_ver.Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.label_ver.ForeColor = System.Drawing.Color.Blue;
            this.label_ver.Location = new System.Drawing.Point(10, 404);
            this.label_ver.Name = "label_ver";
            this.label_ver.Size = new System.Drawing.Size(131, 15);
            this.label_ver.TabIndex = 255;
            this.label_ver.Text = "Ver.2019/01/19 16:00";
            // 
            // Panel_Header
            // 
            this.Panel_Header.BackColor = System.Drawing.Color.Gainsboro;
            this.Panel_Header.Controls.Add(this.label_Title);
            this.Panel_Header.Dock = System.Windows.Forms.DockStyle.Top;
            this.Panel_Header.Location = new System.Drawing.Point(0, 0);
            this.Panel_Header.Name = "Panel_Header";
            this.Panel_Header.Size = new System.Drawing.Size(598, 46);
            this.Panel_Header.TabIndex = 256;
            this.Panel_Header.Paint += new System.Windows.Forms.PaintEventHandler(this.Panel_Header_Paint);
            this.Panel_Header.MouseDown += new System.Windows.Forms.MouseEventHandler(this.Panel_Header_MouseDown);
            this.Panel_Header.MouseMove += new System.Windows.Forms.MouseEventHandler(this.Panel_Header_MouseMove);
            // 
            // frmMain
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(598, 428);
            this.ControlBox = false;
            this.Controls.Add(this.Panel_Header);
            this.Controls.Add(this.label_ver);
            this.Controls.Add(this.label_Task);
            this.Controls.Add(this.label4);
            this.Controls.Add(this.txt_新DBパス);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.Btn_変換実行);
            this.Controls.Add(this.Btn_旧DB参照);
            this.Controls.Add(this.txt_旧DBパス);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.comboBox_変換元形式);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.Btn_END);
            this.Font = new System.Drawing.Font("Meiryo UI", 12F);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Name = "frmMain";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Load += new System.EventHandler(this.frmMain_Load);
            this.Panel_Header.ResumeLayout(false);
            this.Panel_Header.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

    }

    #endregion


}
