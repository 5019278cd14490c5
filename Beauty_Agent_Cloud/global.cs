/*
 * Holds the process-wide settings and helpers shared by both programs. LoadParameter must run
 * first: it reads Beauty_Agent_Cloud.ini from the program folder into the static fields, opens the
 * database, and builds the tables from BeautyDB.sql when the database file did not exist yet.
 * Per-shop, per-terminal settings live in MST_SYSTEM, keyed by m_iShopCode and m_iTermCode.
 * Load_MST_ALL_proc then fills cMST, which Set_営業日開始_proc relies on. The remaining helpers fill
 * ComboBoxes from code tables, show dialogs over a darkened owner, convert strings with 0 or ""
 * fallbacks, log to daily files, and track started programs so All_Off can end them.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;

/// <summary>
/// 両プログラム共通の設定・DB・画面部品。設定ファイル Beauty_Agent_Cloud.ini（プログラムのフォルダ）と
/// DB の MST_SYSTEM（店舗・端末ごと）から値を持つ。
/// </summary>
static partial class global
{
    //--------------------------------
    // 設定ファイルの値
    //--------------------------------
    public static clsIniFile cINI;
    /// <summary>
    /// Shop and terminal codes both start at 1 and are overwritten by LoadParameter; a non-numeric
    /// ini value becomes 0 through getInt.
    /// </summary>
    public static int m_iShopCode = 1;                  //店舗コード
    public static int m_iTermCode = 1;                  //端末コード
    public static string m_sEncoding = "Shift_JIS";     //デバイス連携ファイルの文字コード
    public static string m_sPrinterApp = "";
    public static string m_sScannerApp = "";
    public static string m_sCDisplayApp = "";
    public static string m_sDrawerApp = "";
    public static string m_sPrintViewerFLG = "";        //1=印刷プレビュー
    /// <summary>
    /// Once the ini is loaded this is true only when DEVICE ReceiptPrinterUse is exactly "1".
    /// </summary>
    public static bool m_bReceiptPrinterUse = true;     //false=レシートを発行しない
    public static int m_iTAX_RATE = 8;                  //消費税率（％）
    public static int m_iTAX_FLG = 0;                   //1=外税 それ以外=内税
    public static int m_iNET_STATUS = 0;                //0=ネットワーク接続あり（時刻同期する）
    public static string m_sDEBUG_MODE = "";            //1=デバッグ（時刻設定しない）
    public static string m_sRealTRAN_FLG = "";          //1=取引データを都度出力
    public static string m_sRealTRAN_DIR = "";
    public static string m_sAppVer = "";
    public static string m_sAppFileVer = "";
    public static string m_sBACKUP_DIR = "";
    public static string m_sNTP_SERVER_URL = "";

    //--------------------------------
    // オブジェクト
    //--------------------------------
    public static clsDB m_objDB;
    public static clsMST cMST;
    public static mdi基本 m_mdiMain;
    /// <summary>
    /// Only one overlay exists at a time, because Set_BeseScreen closes the previous one before
    /// making another.
    /// </summary>
    public static Form p_frmBack;                       //ダイアログ表示中の背景（Set_BeseScreen）

    //--------------------------------
    // 起動時にDBから読む値
    //--------------------------------
    public static string m_strEXCEL_DIR = "";
    public static int m_iPrintWidth;
    public static string m_sPrinterName = "";
    public static int m_iSHOP_TYPE;                     //0=通常店舗 1=複数店舗
    public static int m_iRPT_MODE;
    public static int m_i勤怠管理FLG;
    public static string m_s勤怠管理APP = "";
    public static int m_i予約管理WEB_FLG;
    public static string m_s予約管理WEB_URL1 = "";
    public static string m_s予約管理WEB_URL2 = "";
    public static int m_iDATA_CONVERT_FLG;
    public static string m_sDATA_CONVERT_OLD_FILE_PATH = "";

    //--------------------------------
    // 担当者・ライセンス
    //--------------------------------
    public static string m_sSTAFF_ID = "0";
    public static string m_sSTAFF_NAME = "";
    public static string m_sSTAFF_PW = "";
    public static int m_iLanguage;
    public static bool m_bアプリ終了;
    public static string m_sAPP_KUBUN = "";
    public static string m_sAPP_Edition = "";
    public static int m_iAPP_USER_COUNT_MAX;

    //--------------------------------
    // 店舗・営業日（clsMST.Load_MST_TERM）
    //--------------------------------
    public static string m_sShop_Name = "";
    public static string m_sShop_SubName = "";
    public static string m_sTerm_Name = "";
    public static string m_sShop_TEL = "";
    public static string m_sShop_TEL予約 = "";
    public static string m_sShop_FAX = "";
    public static string m_sShop_ZIP = "";
    public static string m_sShop_住所1 = "";
    public static string m_sShop_住所2 = "";
    public static string m_sShop_住所3 = "";
    public static string m_sShop_HP_URL = "";
    public static string m_sShop_MAIL = "";
    public static int m_iEOD_No;
    public static string m_sEOD_DATE = "";
    public static int m_iEOD_FLG;
    public static string m_sSOD_DATE = "";
    public static int m_iSOD_FLG;
    public static string m_s申送事項FLG = "";

    /// <summary>
    /// Internal and writable so it can be replaced; GetAppPath adds the trailing separator, so
    /// callers can append file names directly.
    /// </summary>
    internal static string m_sAppPath = AppDomain.CurrentDomain.BaseDirectory;   //テストでは差し替える
    private static string m_sDB_FILE = "";
    /// <summary>
    /// Programs started by CreateProcess; All_Off waits on or kills each one and then empties the
    /// list.
    /// </summary>
    private static List<Process> m_lstProcess = new List<Process>();
    private static frmSplash m_frmSplash;

    //================================================
    // 設定
    //================================================
    public static string GetAppPath()
    {
        string s = m_sAppPath;
        // Example: "C:\App" becomes "C:\App" plus the platform separator; a value already ending
        // in \ or / is returned unchanged.
        return (s.EndsWith("\\") || s.EndsWith("/")) ? s : s + Path.DirectorySeparatorChar;
    }

    // 設定ファイルのパス（\ 区切り、相対はプログラムのフォルダから）を絶対パスに
    static string Get_FullPath(string s)
    {
        // Ini paths are written with \, so they are converted to the platform separator before the
        // rooted check. "Data\x.mdb" becomes the program folder plus "Data\x.mdb", and an empty
        // setting yields the program folder itself.
        s = s.Replace('\\', Path.DirectorySeparatorChar);
        return Path.IsPathRooted(s) ? s : GetAppPath() + s;
    }

    //--------------------------------
    // 設定ファイル読込・DB接続（true=エラー）
    //--------------------------------
    public static bool LoadParameter()
    {
        try
        {
            string sIni = GetAppPath() + "Beauty_Agent_Cloud.ini";
            // With no ini, nothing is read and every field keeps its default; true signals the
            // error.
            if (!File.Exists(sIni)) return true;
            cINI = new clsIniFile(sIni);

            // Values are read in this order; an exception jumps to the catch, which logs and
            // returns true, leaving the fields already read in place.
            m_iShopCode = getInt(cINI.GetPara("SYSTEM", "SHOP_CODE"));
            m_iTermCode = getInt(cINI.GetPara("SYSTEM", "TERM_CODE"));
            m_sEncoding = cINI.GetPara("SYSTEM", "ENCODING");
            m_sAppVer = cINI.GetPara("SYSTEM", "APP_VER");
            // The file version comes from the running assembly, not from the ini.
            m_sAppFileVer = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString();
            m_sDEBUG_MODE = cINI.GetPara("SYSTEM", "DEBUG_MODE");
            m_iNET_STATUS = getInt(cINI.GetPara("SYSTEM", "NET_STATUS"));
            m_sNTP_SERVER_URL = cINI.GetPara("SYSTEM", "NTP_SERVER");
            m_sBACKUP_DIR = Get_FullPath(cINI.GetPara("SYSTEM", "BACKUP_DIR"));
            m_sRealTRAN_FLG = cINI.GetPara("SYSTEM", "REAL_TRAN_FLG");
            m_sRealTRAN_DIR = Get_FullPath(cINI.GetPara("SYSTEM", "REAL_TRAN_DIR"));
            m_iTAX_RATE = getInt(cINI.GetPara("TAX", "TAX_RATE"));
            m_iTAX_FLG = getInt(cINI.GetPara("TAX", "TAX_FLG"));
            m_sPrinterApp = cINI.GetPara("DEVICE", "PrinterApp");
            m_sScannerApp = cINI.GetPara("DEVICE", "ScannerApp");
            m_sCDisplayApp = cINI.GetPara("DEVICE", "CDisplayApp");
            m_sDrawerApp = cINI.GetPara("DEVICE", "DrawerApp");
            m_sPrintViewerFLG = cINI.GetPara("DEVICE", "PrintViewer");
            m_bReceiptPrinterUse = cINI.GetPara("DEVICE", "ReceiptPrinterUse") == "1";

            // DBファイルが無ければ作って BeautyDB.sql を流す
            m_sDB_FILE = Get_FullPath(cINI.GetPara("SYSTEM", "Database"));
            // Existence is tested before the database is opened, so only a database file that was
            // absent at this point is run through Create_DB.
            bool bNew = !File.Exists(m_sDB_FILE);
            if (bNew) Directory.CreateDirectory(Path.GetDirectoryName(m_sDB_FILE));
            m_objDB = new clsDB();
            m_objDB.Init_MDB(m_sDB_FILE, "", "");
            if (!m_objDB.Open_MDB()) return true;
            // Returns true only for a new file whose table creation failed; an existing file that
            // opened yields false.
            return bNew && Create_DB();
        }
        catch (Exception ex)
        {
            Set_Log("global", "LoadParameter", ex.Message);
            return true;
        }
    }

    //--------------------------------
    // 新規DBにテーブル作成（BeautyDB.sql を1文ずつ実行、true=エラー）
    //--------------------------------
    static bool Create_DB()
    {
        // Stops at the first failing statement and returns true; statements already run stay
        // applied, and a read error propagates to LoadParameter's catch.
        foreach (string sSQL in Get_SQL_List(File.ReadAllText(GetAppPath() + "BeautyDB.sql")))
        {
            if (!m_objDB.SQL_Execute(sSQL)) return true;
        }
        return false;
    }

    // SQLファイルを文に分ける（行末の ; で区切る、コメントだけの部分は除く）
    static List<string> Get_SQL_List(string sText)
    {
        List<string> lst = new List<string>();
        // Splits where a semicolon is followed only by spaces or tabs and then a line end or the
        // end of the text. "CREATE TABLE A(x);\r\nINSERT ...;\n" gives "CREATE TABLE A(x)",
        // "INSERT ...", and a trailing empty piece; a semicolon followed by more text on the same
        // line does not split.
        foreach (string s in Regex.Split(sText, @";[ \t]*\r?(?:\n|$)"))
        {
            // Comment removal is used only to test for emptiness, so a piece that is nothing but
            // -- lines is dropped, while a kept statement retains its comments.
            if (Regex.Replace(s, @"--[^\n]*", "").Trim() != "") lst.Add(s.Trim());
        }
        return lst;
    }

    //--------------------------------
    // DB更新ファイル適用（0=正常）
    //--------------------------------
    public static int Set_DB_FixUpdate_proc(string sFile, ref string sMsg)
    {
        // Returns -1 when the file is missing, 1 on the first failing statement (with that
        // statement in sMsg), and 0 otherwise; sMsg is left untouched on success, and statements
        // already executed are not undone here.
        if (!File.Exists(sFile))
        {
            sMsg = "ファイルがありません";
            return -1;
        }
        foreach (string sSQL in Get_SQL_List(File.ReadAllText(sFile)))
        {
            if (!m_objDB.SQL_Execute(sSQL))
            {
                sMsg = "SQL実行エラー：" + sSQL;
                return 1;
            }
        }
        return 0;
    }

    //--------------------------------
    // MST_SYSTEM（店舗・端末ごとの設定）：条件は @p0～@p3、値は @p4（oArgs に入る）
    //--------------------------------
    static string Get_DB_INI_Where(string sSection, string sItem, string sValue, out object[] oArgs)
    {
        // The argument array always has five entries. @p4 is used only by Set_DB_INI's Update or
        // Insert; Get_DB_INI passes "" and its Select ignores it, and a null value is stored as
        // "".
        oArgs = new object[] { m_iShopCode, m_iTermCode, sSection, sItem, sValue ?? "" };
        return " Where SHOP_ID=@p0 and TERM_ID=@p1 and SECTION_NAME=@p2 and ITEM_NAME=@p3";
    }

    public static string Get_DB_INI(string sSection, string sItem)
    {
        object[] oArgs;
        string[,] sData = new string[1, 1];
        // A one-cell buffer; a count of zero or less returns "", as does a null ITEM_VALUE.
        if (m_objDB.SQL_Select("Select ITEM_VALUE From MST_SYSTEM" + Get_DB_INI_Where(sSection, sItem, "", out oArgs), sData, oArgs) <= 0) return "";
        return sData[0, 0] ?? "";
    }

    public static int Get_DB_INI_Int(string sSection, string sItem)
    {
        return getInt(Get_DB_INI(sSection, sItem));
    }

    public static bool Set_DB_INI(string sSection, string sItem, string sValue)
    {
        object[] oArgs;
        string sWhere = Get_DB_INI_Where(sSection, sItem, sValue, out oArgs);
        string[,] sData = new string[1, 1];
        // Count, then update or insert. The Select's result is not checked: if it fills nothing,
        // the cell stays null, getInt gives 0, and an Insert is attempted.
        m_objDB.SQL_Select("Select Count(*) From MST_SYSTEM" + sWhere, sData, oArgs);
        if (getInt(sData[0, 0]) > 0)
        {
            return m_objDB.SQL_Execute("Update MST_SYSTEM Set ITEM_VALUE=@p4" + sWhere, oArgs);
        }
        return m_objDB.SQL_Execute("Insert into MST_SYSTEM (SHOP_ID, TERM_ID, SECTION_NAME, ITEM_NAME, ITEM_VALUE) Values (@p0,@p1,@p2,@p3,@p4)", oArgs);
    }

    //--------------------------------
    // コード一覧（種別・番号ごとに値と名称、あれば更新）
    //--------------------------------
    public static void Set_SystemCode_Add(string sKind, string sNo, string sValue, string sName)
    {
        // CODE_NO goes through getInt, so "03" and "3" address the same row and a non-numeric
        // number becomes 0.
        object[] oArgs = { sKind, getInt(sNo), sValue, sName };
        string sWhere = " Where CODE_KIND=@p0 and CODE_NO=@p1";
        string[,] sData = new string[1, 1];
        m_objDB.SQL_Select("Select Count(*) From MST_SYSTEM_CODE" + sWhere, sData, oArgs);
        if (getInt(sData[0, 0]) > 0)
        {
            m_objDB.SQL_Execute("Update MST_SYSTEM_CODE Set CODE_VALUE=@p2, CODE_NAME=@p3" + sWhere, oArgs);
            return;
        }
        m_objDB.SQL_Execute("Insert into MST_SYSTEM_CODE (CODE_KIND, CODE_NO, CODE_VALUE, CODE_NAME) Values (@p0,@p1,@p2,@p3)", oArgs);
    }

    //--------------------------------
    // マスタ読込（true=1件以上エラー）
    //--------------------------------
    public static bool Load_MST_ALL_proc()
    {
        // Every loader runs even after earlier ones report errors, each adding one to iErr. An
        // exception stops the remaining loaders and counts once. cMST is replaced by a fresh
        // instance before loading.
        int iErr = 0;
        try
        {
            cMST = new clsMST();
            if (cMST.Load_MST_TERM()) iErr++;
            if (cMST.Load_MST_STAFF()) iErr++;
            if (cMST.Load_MST_RIYU()) iErr++;
            if (cMST.Load_MST_POS_BUMON()) iErr++;
            if (cMST.Load_MST_POS_ITEM()) iErr++;
            if (cMST.Load_MST_POS_NEWARIBIKI()) iErr++;
            if (cMST.Load_MST_POS_KAIKEI()) iErr++;
            if (cMST.Load_MST_KYUJITSU()) iErr++;
            if (cMST.Load_MST_POS_NYUKIN()) iErr++;
            if (cMST.Load_MST_POS_SYUKKIN()) iErr++;
            if (cMST.Load_MST_POS_COMMERCIAL()) iErr++;
        }
        catch (Exception ex)
        {
            Set_Log("global", "Load_MST_ALL_proc", ex.Message);
            iErr++;
        }
        return iErr > 0;
    }

    //================================================
    // コンボボックス（項目は "コード:名称"）
    //================================================
    static string[,] Get_SystemCode(string sKind)
    {
        // At most 1000 code rows are buffered; Math.Max turns a negative count into an empty
        // result. Codes are trimmed, names are not.
        string[,] sData = new string[1000, 2];
        int iCnt = m_objDB.SQL_Select("Select CODE_VALUE, CODE_NAME From MST_SYSTEM_CODE Where CODE_KIND=@p0"
            + " Order by CODE_NO", sData, sKind);
        string[,] sRet = new string[Math.Max(iCnt, 0), 2];
        for (int i = 0; i < sRet.GetLength(0); i++)
        {
            sRet[i, 0] = (sData[i, 0] ?? "").Trim();
            sRet[i, 1] = sData[i, 1] ?? "";
        }
        return sRet;
    }

    static void Set_ComboItems(ComboBox combo, string[,] sData, bool bCode, string sValue)
    {
        combo.Items.Clear();
        for (int i = 0; i < sData.GetLength(0); i++)
        {
            // With bCode an item reads "code:name" (e.g. "01:Cut"); otherwise it is just the name.
            combo.Items.Add(bCode ? sData[i, 0] + ":" + sData[i, 1] : sData[i, 1]);
        }
        Set_ComboValue(combo, sValue);
    }

    public static void Set_CodeCombo(ComboBox combo, string sKind, string sCode)
    {
        Set_ComboItems(combo, Get_SystemCode(sKind), true, sCode);
    }

    // 名称だけの項目。選択は名称、無ければコードで
    public static void Set_CodeComboStr(ComboBox combo, string sKind, string sValue)
    {
        string[,] sData = Get_SystemCode(sKind);
        Set_ComboItems(combo, sData, false, sValue);
        // Set_ComboValue first tries to match the name text. If nothing was selected, the first
        // row whose code equals sValue exactly is chosen; its index is valid because the items
        // were added in the same row order.
        for (int i = 0; i < sData.GetLength(0) && combo.SelectedIndex < 0; i++)
        {
            if (sData[i, 0] == sValue) combo.SelectedIndex = i;
        }
    }

    // 名称だけの項目。先頭に sText（"？"など）を置いて選択
    public static void Set_TextCombo(ComboBox combo, string sKind, string sText)
    {
        Set_ComboItems(combo, Get_SystemCode(sKind), false, "");
        // sText is placed at the top unless an item with that text already exists; an empty sText
        // just clears the displayed text.
        if (sText != "" && !combo.Items.Contains(sText)) combo.Items.Insert(0, sText);
        combo.Text = sText;
    }

    public static void Set_StaffCombo(ComboBox combo, string sStaffID)
    {
        string[,] sData = new string[1000, 2];
        // Only staff with DELETE_FLG=0 are listed, ordered by ID.
        int iCnt = m_objDB.SQL_Select("Select STAFF_ID, STAFF_NAME From MST_STAFF Where DELETE_FLG=0 Order by STAFF_ID", sData);
        Set_ComboItems(combo, Get_Rows(sData, iCnt), true, sStaffID);
    }

    public static void Set_ShopListCombo(ComboBox combo, string sShopID)
    {
        string[,] sData = new string[1000, 2];
        // Shop names are stored per terminal, so grouping by SHOP_ID with Max picks one name per
        // shop when terminals disagree.
        int iCnt = m_objDB.SQL_Select("Select SHOP_ID, Max(ITEM_VALUE) From MST_SYSTEM Where SECTION_NAME='SYSTEM' and ITEM_NAME='SHOP_NAME'"
            + " Group by SHOP_ID Order by SHOP_ID", sData);
        Set_ComboItems(combo, Get_Rows(sData, iCnt), true, sShopID);
    }

    static string[,] Get_Rows(string[,] sData, int iCnt)
    {
        string[,] sRet = new string[Math.Max(iCnt, 0), 2];
        for (int i = 0; i < sRet.GetLength(0); i++)
        {
            sRet[i, 0] = sData[i, 0] ?? "";
            sRet[i, 1] = sData[i, 1] ?? "";
        }
        return sRet;
    }

    public static void Set_Combo_Date_MM(ComboBox combo, string sValue)
    {
        combo.Items.Clear();
        for (int i = 1; i <= 12; i++) combo.Items.Add(i.ToString("00"));
        Set_ComboValue(combo, sValue);
    }

    public static void Set_Combo_Date_DD(ComboBox combo, string sValue)
    {
        combo.Items.Clear();
        for (int i = 1; i <= 31; i++) combo.Items.Add(i.ToString("00"));
        Set_ComboValue(combo, sValue);
    }

    // MST_COMMENT の項目 sField のコメントを一覧に（空ならコンボ自身の項目：Tag、無ければ Name）
    public static void Set_Combo_コメント(ComboBox combo, string sField)
    {
        // The field name falls back from the argument to the combo's Tag and then to its Name.
        if (sField == "") sField = (combo.Tag ?? "").ToString();
        if (sField == "") sField = combo.Name;
        string[,] sData = new string[1000, 1];
        int iCnt = m_objDB.SQL_Select("Select COMMENT From MST_COMMENT Where FIELD_NAME=@p0"
            + " Order by DISPLAY_NO", sData, sField);
        combo.Items.Clear();
        // The text is cleared and nothing is selected; the list is then refilled in DISPLAY_NO
        // order.
        combo.Text = "";
        for (int i = 0; i < iCnt; i++) combo.Items.Add(sData[i, 0] ?? "");
    }

    //--------------------------------
    // 項目選択（項目そのもの、またはコード部分が一致する項目）
    //--------------------------------
    public static void Set_ComboValue(ComboBox combo, string sValue)
    {
        // A match is the whole item text, the part before the first colon, or an equal integer.
        // With item "01:Cut" and value "1", the strings differ but both parse to 1, so it is
        // selected. The first match wins; with no match nothing is selected, and editable combos
        // show sValue as free text.
        sValue = (sValue ?? "").Trim();
        for (int i = 0; i < combo.Items.Count; i++)
        {
            string sItem = combo.Items[i].ToString();
            // An item without a colon uses its whole text as the code.
            string sCode = sItem.Split(':')[0].Trim();
            int i1, i2;
            if (sItem == sValue || sCode == sValue
                || (int.TryParse(sCode, out i1) && int.TryParse(sValue, out i2) && i1 == i2))
            {
                combo.SelectedIndex = i;
                return;
            }
        }
        combo.SelectedIndex = -1;
        if (combo.DropDownStyle != ComboBoxStyle.DropDownList) combo.Text = sValue;
    }

    public static void Set_CheckBoxValue(CheckBox chk, string sValue)
    {
        chk.Checked = getBool(sValue);
    }

    // "コード:名称" の i 番目（0=コード 1=名称）
    public static string Get_ValueSplit(string sValue, int iIndex)
    {
        // "01:Cut" gives "01" for index 0 and "Cut" for index 1; an index past the pieces gives
        // "", and a name containing another colon is cut there.
        string[] s = (sValue ?? "").Split(':');
        return iIndex < s.Length ? s[iIndex] : "";
    }

    //================================================
    // 画面
    //================================================
    public static void Set_CommonStyle(Form frm)
    {
        frm.StartPosition = FormStartPosition.CenterScreen;
    }

    // ダイアログ表示中は親画面を暗くする
    public static void Set_BeseScreen(Form frm, bool bOn)
    {
        // Any existing overlay is closed first, so a call with bOn=false only removes it.
        if (p_frmBack != null)
        {
            p_frmBack.Close();
            p_frmBack = null;
        }
        if (!bOn || frm == null || !frm.Visible) return;
        // The overlay is a borderless black form at 50% opacity covering frm's bounds; being owned
        // by frm keeps it above that form.
        p_frmBack = new Form();
        p_frmBack.FormBorderStyle = FormBorderStyle.None;
        p_frmBack.ShowInTaskbar = false;
        p_frmBack.StartPosition = FormStartPosition.Manual;
        p_frmBack.BackColor = Color.Black;
        p_frmBack.Opacity = 0.5;
        p_frmBack.Bounds = frm.Bounds;
        p_frmBack.Show(frm);
    }

    static DialogResult Show_Dialog(Form frm, Form dlg, string sMsg)
    {
        // The message goes into a control named label_MSG found anywhere in the dialog; a dialog
        // without one is shown unchanged.
        Control[] ctrl = dlg.Controls.Find("label_MSG", true);
        if (ctrl.Length > 0) ctrl[0].Text = sMsg;
        Set_BeseScreen(frm, true);
        // frm is the owner only while visible. The overlay is removed after the dialog closes, and
        // the dialog is disposed, so callers cannot reuse it.
        DialogResult dr = (frm != null && frm.Visible) ? dlg.ShowDialog(frm) : dlg.ShowDialog();
        Set_BeseScreen(frm, false);
        dlg.Dispose();
        return dr;
    }

    public static DialogResult Show_MSG(Form frm, Form dlg, string sMsg)
    {
        return Show_Dialog(frm, dlg, sMsg);
    }

    public static DialogResult Show_MSG_YesNo(Form frm, Form dlg, string sMsg)
    {
        // Any result other than Yes, including closing the window, becomes No.
        return Show_Dialog(frm, dlg, sMsg) == DialogResult.Yes ? DialogResult.Yes : DialogResult.No;
    }

    public static DialogResult Show_ErrorMessage(Form frm, Form dlg, string sMsg)
    {
        return Show_Dialog(frm, dlg, sMsg);
    }

    //--------------------------------
    // スプラッシュ（bVisible=false で閉じる）
    //--------------------------------
    public static void Show_Splash(string sTask, string sMsg, int iPercent, bool bVisible)
    {
        // Closing when no splash is shown does nothing harmful; a later visible call creates a new
        // one.
        if (!bVisible)
        {
            if (m_frmSplash != null) m_frmSplash.Close();
            m_frmSplash = null;
            return;
        }
        if (m_frmSplash == null)
        {
            m_frmSplash = new frmSplash();
            m_frmSplash.Show();
        }
        m_frmSplash.Label_TASK.Text = sTask;
        m_frmSplash.label_MSG1.Text = sMsg;
        // Percent is clamped, so 150 shows 100 and -5 shows 0.
        m_frmSplash.PBar.Value = Math.Max(0, Math.Min(100, iPercent));
        m_frmSplash.Refresh();
        // Pumps messages so the splash repaints while the caller keeps the UI thread busy.
        Application.DoEvents();
    }

    //================================================
    // 変換
    //================================================
    public static int getInt(string s)
    {
        decimal d;
        // Parses as decimal in the current culture and truncates toward zero: "12.7" gives 12 and
        // "-3.9" gives -3. Null, non-numeric, or values outside the int range give 0.
        if (s == null || !decimal.TryParse(s.Trim(), out d)) return 0;
        return (d >= int.MinValue && d <= int.MaxValue) ? (int)d : 0;
    }

    public static double getDbl(string s)
    {
        double d;
        return (s != null && double.TryParse(s.Trim(), out d)) ? d : 0;
    }

    public static string getStr(string s)
    {
        return s ?? "";
    }

    // "1"・"-1"・"True" は true
    public static bool getBool(string s)
    {
        s = (s ?? "").Trim();
        // "1", "-1" and "true" in any case give true; "0", "yes" or "" give false.
        return s == "1" || s == "-1" || s.Equals("True", StringComparison.OrdinalIgnoreCase);
    }

    public static int getBool_to_Int(bool b)
    {
        return b ? 1 : 0;
    }

    public static int getBoolStr_to_Int(string s)
    {
        return getBool(s) ? 1 : 0;
    }

    // 金額表示 "#,##0"
    public static string getKingaku(string s)
    {
        decimal d;
        // Unparseable input shows "0"; "1234567.6" shows "1,234,568", rounded and grouped with the
        // current culture's separator.
        if (s == null || !decimal.TryParse(s.Trim(), out d)) d = 0;
        return d.ToString("#,##0");
    }

    // 日付部分 "yyyy/MM/dd"（日付でなければ ""）
    public static string getDateString(string s)
    {
        DateTime d;
        // Parsed in the current culture; a failure gives "", while the year, month and day helpers
        // below give "0" and return unpadded numbers.
        if (!DateTime.TryParse(s, out d)) return "";
        return d.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture);
    }

    public static string getDateString_YYYY(string s)
    {
        DateTime d;
        return DateTime.TryParse(s, out d) ? d.Year.ToString() : "0";
    }

    public static string getDateString_MM(string s)
    {
        DateTime d;
        return DateTime.TryParse(s, out d) ? d.Month.ToString() : "0";
    }

    public static string getDateString_DD(string s)
    {
        DateTime d;
        return DateTime.TryParse(s, out d) ? d.Day.ToString() : "0";
    }

    // レシート明細の文字修飾（倍角・縦倍・反転の指定なしは ""）
    public static string MakeHeadPrn(int iWide, int iHigh, int iReverse, int iSuryo)
    {
        // Returns "" for every argument combination.
        return "";
    }

    //--------------------------------
    // ログ（プログラムのフォルダ Log\yyyyMMdd.log に追記）
    //--------------------------------
    public static void Set_Log(string sClass, string sMethod, string sMsg)
    {
        try
        {
            // One file per day under Log, each line tab-separated as time, class, method and
            // message; any error is swallowed, so logging never throws to the caller.
            string sDir = GetAppPath() + "Log" + Path.DirectorySeparatorChar;
            Directory.CreateDirectory(sDir);
            File.AppendAllText(sDir + DateTime.Now.ToString("yyyyMMdd") + ".log",
                DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss") + "\t" + sClass + "\t" + sMethod + "\t" + sMsg + Environment.NewLine);
        }
        catch
        {
        }
    }

    //================================================
    // 顧客
    //================================================
    // 新規顧客ID（最大+1、DBエラーは -1）
    public static int Get_NEW_USER_ID()
    {
        string[,] sData = new string[1, 1];
        // Max+1; a failing query gives -1, and a null or empty maximum becomes 0 through getInt,
        // giving 1.
        if (m_objDB.SQL_Select("Select Max(USER_ID) From MST_USER", sData) <= 0) return -1;
        return getInt(sData[0, 0]) + 1;
    }

    public static string Get_USER_NAME(string sUserID)
    {
        int i;
        // A non-numeric ID returns "" without querying.
        if (!int.TryParse((sUserID ?? "").Trim(), out i)) return "";
        string[,] sData = new string[1, 1];
        if (m_objDB.SQL_Select("Select USER_NAME From MST_USER Where USER_ID=@p0", sData, i) <= 0) return "";
        return sData[0, 0] ?? "";
    }

    // 郵便番号から住所（戻り値は該当件数、先頭の1件を返す）
    public static int Set_JYOUSHO(string sZip, ref string sKen, ref string sShi, ref string sCho)
    {
        string[,] sData = new string[100, 3];
        // Up to 100 matching rows are buffered; the ref arguments change only when at least one
        // row matched, and a negative count is returned as 0.
        int iCnt = m_objDB.SQL_Select("Select PREF, CITY, TOWN From MST_ZIP Where ZIP=@p0", sData, sZip);
        if (iCnt > 0)
        {
            sKen = sData[0, 0] ?? "";
            sShi = sData[0, 1] ?? "";
            sCho = sData[0, 2] ?? "";
        }
        return Math.Max(iCnt, 0);
    }

    public static string Get_User_Image_Dir(string sUserID)
    {
        char c = Path.DirectorySeparatorChar;
        // Only builds the path (program folder\USER_IMAGE\id\) with sUserID as given; no folder is
        // created.
        return GetAppPath() + "USER_IMAGE" + c + sUserID + c;
    }

    public static string Get_User_MainImage_Dir(string sUserID)
    {
        return Get_User_Image_Dir(sUserID) + "MAIN" + Path.DirectorySeparatorChar;
    }

    public static string Get_User_MainImage_FileName(string sUserID)
    {
        return Get_User_MainImage_Dir(sUserID) + "MAIN.jpg";
    }

    // 縦横比を保って iWidth×iHeight に収めた画像
    public static Image Get_CreateThumbnail(Image img, int iWidth, int iHeight)
    {
        Bitmap bmp = new Bitmap(iWidth, iHeight);
        // The smaller ratio keeps the whole image inside the box. A 400x200 image in 100x100 gives
        // rate min(0.25, 0.5) = 0.25, so it is drawn 100x50 at (0, 25), with white above and
        // below. The caller owns the returned bitmap.
        double dRate = Math.Min((double)iWidth / img.Width, (double)iHeight / img.Height);
        int w = (int)(img.Width * dRate);
        int h = (int)(img.Height * dRate);
        using (Graphics g = Graphics.FromImage(bmp))
        {
            g.Clear(Color.White);
            g.DrawImage(img, (iWidth - w) / 2, (iHeight - h) / 2, w, h);
        }
        return bmp;
    }

    // ファイルをロックしない画像読込
    public static Image CreateImage(string sFile)
    {
        // The bytes are read into memory and copied into a new Bitmap, so the stream can be
        // disposed and the file is not held open.
        using (MemoryStream ms = new MemoryStream(File.ReadAllBytes(sFile)))
        {
            return new Bitmap(Image.FromStream(ms));
        }
    }

    //================================================
    // 外部プログラム・デバイス
    //================================================
    public static bool CreateProcess(string sExe, string sArgs, int iMode)
    {
        try
        {
            // Without shell execute, sExe must name a program directly. It runs from the program
            // folder, and iMode 0 hides its window; a start failure is logged and returns false.
            ProcessStartInfo psi = new ProcessStartInfo(sExe, sArgs);
            psi.UseShellExecute = false;
            psi.WorkingDirectory = GetAppPath();
            if (iMode == 0) psi.WindowStyle = ProcessWindowStyle.Hidden;
            m_lstProcess.Add(Process.Start(psi));
            return true;
        }
        catch (Exception ex)
        {
            Set_Log("global", "CreateProcess", sExe + " " + ex.Message);
            return false;
        }
    }

    // 起動したプログラムを終了（客面表示は End_CDISPLAY.$$$ を見て自分で終わる）
    public static void All_Off()
    {
        // The marker file is written first, then each started process gets up to 3 seconds to exit
        // before being killed; errors for a single process (for example one already gone) are
        // ignored.
        File.WriteAllText(GetAppPath() + "End_CDISPLAY.$$$", "");
        foreach (Process p in m_lstProcess)
        {
            try
            {
                if (!p.WaitForExit(3000)) p.Kill();
            }
            catch
            {
            }
        }
        m_lstProcess.Clear();
    }

    // 起動時：前の営業日が精算済み（EOD_FLG）なら、今日の日付で次の営業日を開く
    public static void Set_営業日開始_proc()
    {
        // Runs only when the previous day is closed (EOD_FLG=1). It bumps EOD_NO, sets the day
        // dates to today at midnight, marks the day open (SOD_FLG=1, EOD_FLG=0), then reloads the
        // terminal values so the static fields match; cMST must already exist.
        if (m_iEOD_FLG != 1) return;
        string sDate = DateTime.Today.ToString("yyyy/MM/dd 00:00:00");
        Set_DB_INI("SYSTEM", "EOD_NO", (m_iEOD_No + 1).ToString());
        Set_DB_INI("SYSTEM", "EOD_DATE", sDate);
        Set_DB_INI("SYSTEM", "SOD_DATE", sDate);
        Set_DB_INI("SYSTEM", "SOD_FLG", "1");
        Set_DB_INI("SYSTEM", "EOD_FLG", "0");
        cMST.Load_MST_TERM();
    }

    public static void Set_DrawerOpen(int iKubun)
    {
        // Records the drawer type and the current staff ID in the log.
        Set_Log("global", "Set_DrawerOpen", "ドロワーオープン 区分=" + iKubun.ToString() + " 担当=" + m_sSTAFF_ID);
    }

    //--------------------------------
    // DB最適化（閉じたDBを開いて VACUUM）
    //--------------------------------
    public static bool Set_DB最適化_proc(Form frm)
    {
        // Opens the database, runs VACUUM and closes it again, returning VACUUM's result; callers
        // that need the database afterwards must open it again.
        m_objDB.Open_MDB();
        bool b = m_objDB.SQL_Execute("VACUUM");
        m_objDB.CloseDB();
        return b;
    }

    //--------------------------------
    // DBファイルをバックアップフォルダへ（日時付きの名前）
    //--------------------------------
    public static bool Set_BackUp()
    {
        try
        {
            Directory.CreateDirectory(m_sBACKUP_DIR);
            // The copy is named after the database file plus "_yyyyMMdd_HHmmss.mdb" and overwrites
            // a file of the same name; errors are logged and return false.
            File.Copy(m_sDB_FILE, Path.Combine(m_sBACKUP_DIR, Path.GetFileNameWithoutExtension(m_sDB_FILE)
                + "_" + DateTime.Now.ToString("yyyyMMdd_HHmmss") + ".mdb"), true);
            return true;
        }
        catch (Exception ex)
        {
            Set_Log("global", "Set_BackUp", ex.Message);
            return false;
        }
    }
}
