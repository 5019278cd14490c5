/*
 * Starts the application: it exits at once if another copy is running, then shows a splash screen
 * whose text and percentage change as startup proceeds. It swaps in a pending updater file, loads
 * settings and applies one-time database changes, each guarded by a key under SYSTEM_FIX. It then
 * loads master data, opens the business day and launches whichever external device programs are
 * configured. Finally it copies device and system settings from the database into fields of global
 * and runs the main MDI form. A failure loading settings or master data ends startup with a
 * message; a failed SQL update file only shows a message, and startup continues.
 */
using System;
using System.Windows.Forms;

/// <summary>
/// Holds only Main; every value Main reads or sets lives in static members of global.
/// </summary>
static class Program
{
    /// <summary>
    /// アプリケーションのメイン エントリ ポイントです。
    /// </summary>
    [STAThread]
    static void Main()
    {
        // Only one copy may run: any other process with this executable's name makes this one exit
        // silently, before any file, setting or database is touched.
        System.Diagnostics.Process[] cProcess1 = System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess().ProcessName);
        // GetProcessesByName returns this process as well, which is why the test is more than one
        // rather than more than zero.
        if (cProcess1.Length > 1)
        {
            return;
        }

        // Both calls come before the splash or any form is created;
        // SetCompatibleTextRenderingDefault throws if a window already exists.
        Application.EnableVisualStyles();
        Application.SetCompatibleTextRenderingDefault(false);

        // The splash is shown before the updater swap and the settings load, so it stays on screen
        // while they run, until the final call passes false.
        global.Show_Splash("ロード開始・・・", "基本データロード中・・・", 10, true);    //スプラッシュ表示
        // Each Sleep after a splash update delays startup by its fixed number of milliseconds,
        // here 200.
        System.Threading.Thread.Sleep(200);

        //アップデートアプリ対応
        string sBackFile1 = global.GetAppPath() + @"Download_Mgr.upd";
        string sBackFile2 = global.GetAppPath() + @"Download_Mgr.exe";

        // A pending updater arrives as Download_Mgr.upd. It replaces Download_Mgr.exe here because
        // this program is not running the updater at this point; the old exe is deleted first
        // because File.Copy without overwrite throws if the target exists.
        if (System.IO.File.Exists(sBackFile1) == true)
        {
            if (System.IO.File.Exists(sBackFile2) == true)
            {
                System.IO.File.Delete(sBackFile2);
            }
            System.IO.File.Copy(sBackFile1, sBackFile2);
            // Copy followed by Delete leaves only Download_Mgr.exe, so the swap happens once for
            // each delivered .upd file.
            System.IO.File.Delete(sBackFile1);
        }

        //設定ファイル読み込み
        if (global.LoadParameter() == true)
        {
            // Reached when LoadParameter returns true, which here means failure; startup ends
            // before any SYSTEM_FIX step runs.
            MessageBox.Show("設定ファイル読み込み中にエラーが発生しました。");
            return;
        }

        //2018.10.22 DBチェック追加対応
        if (global.Get_DB_INI_Int("SYSTEM_FIX", "20181022_2330") != 1)
        {
            // Each SYSTEM_FIX block runs only while its key reads something other than 1; a block
            // that writes 1 to its key after its work is skipped on later starts.
            global.Set_SystemCode_Add("1160", "1", "1", "新規");
            global.Set_SystemCode_Add("1160", "2", "2", "リピータ");
            global.Set_SystemCode_Add("1160", "3", "0", "不明");
        }

        //2018.10.16 DBチェック追加対応
        if (global.Get_DB_INI_Int("SYSTEM_FIX", "20181015_2350") != 1)
        {
            global.Set_SystemCode_Add("906", "1", "0", "無効");
            global.Set_SystemCode_Add("906", "2", "1", "有効");
        }

        //2018.9.11 DBチェック追加対応
        if (global.Get_DB_INI_Int("SYSTEM_FIX", "20180911_0100") != 1)
        {
            // The third argument is passed as written, leading spaces included, and need not match
            // the second; in group 901 item "2" pairs with "   20".
            global.Set_SystemCode_Add("910", "1", "   1", "割引");
            global.Set_SystemCode_Add("910", "2", "   2", "値引");
            global.Set_SystemCode_Add("911", "1", "   0", "禁止");
            global.Set_SystemCode_Add("911", "2", "   1", "許可");
            global.Set_SystemCode_Add("912", "1", "   0", "無し");
            global.Set_SystemCode_Add("912", "2", "   1", "あり");
            // The key is written only after all six codes are added, so if one of those calls
            // throws, the key stays unset and the whole block runs again at the next start.
            global.Set_DB_INI("SYSTEM_FIX", "20180911_0100", "1");
        }

        //2018.9.9 DBチェック追加対応
        if (global.Get_DB_INI_Int("SYSTEM_FIX", "20180909_0130") != 1)
        {
            global.Set_SystemCode_Add("901", "1", "   1", "現金（現計）");
            global.Set_SystemCode_Add("901", "2", "   20", "信計（クレジット）");
            global.Set_SystemCode_Add("901", "5", "   50", "金券（クーポン）");
            global.Set_SystemCode_Add("901", "7", "   81", "ポイントカード支払");
            global.Set_SystemCode_Add("901", "9", "   41", "掛計（掛売）");
            global.Set_SystemCode_Add("901", "12", "  49", "譲渡");
            global.Set_SystemCode_Add("902", "1", "   0", "釣有");
            global.Set_SystemCode_Add("902", "2", "   1", "釣無");
            global.Set_SystemCode_Add("903", "1", "   0", "無効");
            global.Set_SystemCode_Add("903", "2", "   1", "釣り不可");
            global.Set_SystemCode_Add("904", "1", "   0", "無効");
            global.Set_SystemCode_Add("904", "2", "   1", "有効");
            global.Set_SystemCode_Add("905", "1", "   0", "売上");
            global.Set_SystemCode_Add("905", "2", "   1", "非売上");
            global.Set_DB_INI("SYSTEM_FIX", "20180909_0130", "1");
        }

        //2018.09.15 Update適用
        if (global.Get_DB_INI_Int("SYSTEM_FIX", "20180915_1800") != 1)
        {
            string sFile1 = global.GetAppPath() + @"FIX_SQL_20180915_1800.updb";
            string sMsg1 = "";
            // Set_DB_FixUpdate_proc returns 0 on success; any other value leaves the error text in
            // sMsg1.
            if (global.Set_DB_FixUpdate_proc(sFile1, ref sMsg1) != 0)
            {
                System.Windows.Forms.MessageBox.Show("データベースの更新に失敗しました。" + "\n\n" + "エラー内容：" + sMsg1 + "\n\n" + "エラーファイル：" + sFile1);
            }
            else
            {
                // The key is marked done only on a 0 result. After a failure, the same .updb file
                // is tried again at the next start while startup carries on with the database as
                // it is.
                global.Set_DB_INI("SYSTEM_FIX", "20180915_1800", "1");
            }
        }

        //2018.09.15 Update適用
        if (global.Get_DB_INI_Int("SYSTEM_FIX", "20180915_2300") != 1)
        {
            string sFile1 = global.GetAppPath() + @"FIX_SQL_20180915_2300.updb";
            string sMsg1 = "";
            if (global.Set_DB_FixUpdate_proc(sFile1, ref sMsg1) != 0)
            {
                System.Windows.Forms.MessageBox.Show("データベースの更新に失敗しました。" + "\n\n" + "エラー内容：" + sMsg1 + "\n\n" + "エラーファイル：" + sFile1);
            }
            else
            {
                global.Set_DB_INI("SYSTEM_FIX", "20180915_2300", "1");
            }
        }

        //2018.09.18 DBチェック追加対応 SYSTEM_CODE追加
        if (global.Get_DB_INI_Int("SYSTEM_FIX", "20180918_0050") != 1)
        {
            global.Set_SystemCode_Add("914", "1", "1", "売上取消理由");
            global.Set_SystemCode_Add("914", "2", "2", "値割引理由");
            global.Set_SystemCode_Add("914", "3", "3", "返金理由");
            global.Set_DB_INI("SYSTEM_FIX", "20180918_0050", "1");
        }

        //2018.10.16 Update適用
        if (global.Get_DB_INI_Int("SYSTEM_FIX", "20181016_0100") != 1)
        {
            // Update files are applied in the order these blocks appear, each named from its own
            // key and read from the application folder.
            string sFile1 = global.GetAppPath() + @"FIX_SQL_20181016_0100.updb";
            string sMsg1 = "";
            if (global.Set_DB_FixUpdate_proc(sFile1, ref sMsg1) != 0)
            {
                System.Windows.Forms.MessageBox.Show("データベースの更新に失敗しました。" + "\n\n" + "エラー内容：" + sMsg1 + "\n\n" + "エラーファイル：" + sFile1);
            }
            else
            {
                global.Set_DB_INI("SYSTEM_FIX", "20181016_0100", "1");
            }
        }

        //2018.10.22 Update適用
        if (global.Get_DB_INI_Int("SYSTEM_FIX", "20181022_2300") != 1)
        {
            string sFile1 = global.GetAppPath() + @"FIX_SQL_20181022_2300.updb";
            string sMsg1 = "";
            if (global.Set_DB_FixUpdate_proc(sFile1, ref sMsg1) != 0)
            {
                System.Windows.Forms.MessageBox.Show("データベースの更新に失敗しました。" + "\n\n" + "エラー内容：" + sMsg1 + "\n\n" + "エラーファイル：" + sFile1);
            }
            else
            {
                global.Set_DB_INI("SYSTEM_FIX", "20181022_2300", "1");
            }
        }

        //2018.12.02 DBチェック追加対応
        if (global.Get_DB_INI_Int("SYSTEM_FIX", "20181202_0200") != 1)
        {
            global.Set_SystemCode_Add("1036", "1", "0", "無し");
            global.Set_SystemCode_Add("1036", "2", "1", "あり");
            global.Set_SystemCode_Add("1037", "1", "0", "無し");
            global.Set_SystemCode_Add("1037", "2", "1", "あり");
            global.Set_DB_INI("SYSTEM_FIX", "20181202_0200", "1");
        }

        global.Show_Splash("ロード開始・・・", "基本マスタロード中・・・", 70, true);    //スプラッシュ表示
        System.Threading.Thread.Sleep(100);

        //array初期化・マスタロード
        if (global.Load_MST_ALL_proc() == true)
        {
            // Reached when Load_MST_ALL_proc returns true, meaning at least one load error. It
            // runs after every SYSTEM_FIX block, so the code and SQL changes above come first.
            MessageBox.Show("マスターロード中に1件以上のエラーが発生しました。");
            return;
        }

        //精算済みなら次の営業日を開く
        global.Set_営業日開始_proc();

        // Ends with a backslash so that Excel pattern file names can be appended directly.
        global.m_strEXCEL_DIR = global.GetAppPath() + @"EXCEL\";            //印刷用Excelパターンファイル格納フォルダ
       
        global.Show_Splash("起動中です…", "外部モジュール起動中・・・", 85, true);    //スプラッシュ表示
        System.Threading.Thread.Sleep(20);


        //外部モジュールロード・初期化
        if (global.m_sPrinterApp != "")
        {
            // Each device program starts only when its setting is non-empty, from a path under the
            // application folder. The order is m_sPrinterApp, m_sScannerApp, m_sCDisplayApp, then
            // m_sDrawerApp.
            global.CreateProcess(global.GetAppPath() + global.m_sPrinterApp, "", 1);              //FunctionPrinter
        }

        // The splash percentage drops from 85 to 35 here and rises again; only the text and value
        // shown on the splash change.
        global.Show_Splash("起動中です…", "デバイス確認中", 35, true);
        System.Threading.Thread.Sleep(100);
        if (global.m_sScannerApp != "")
        {
            global.CreateProcess(global.GetAppPath() + global.m_sScannerApp, "", 1);              //FunctionScanner
        }

        global.Show_Splash("起動中です…", "デバイス確認中", 40, true);
        System.Threading.Thread.Sleep(100);
        if (global.m_sCDisplayApp != "")
        {
            global.CreateProcess(global.GetAppPath() + global.m_sCDisplayApp, "", 1);           //FunctionDisplay
        }

        global.Show_Splash("起動中です…", "デバイス確認中", 45, true);
        System.Threading.Thread.Sleep(100);
        if (global.m_sDrawerApp != "")
        {
            global.CreateProcess(global.GetAppPath() + global.m_sDrawerApp, "", 1);
        }

        global.Show_Splash("起動中です…", "デバイス確認中", 50, true);
        System.Threading.Thread.Sleep(100);

        // The splash jumps from 50 to 99 here and stays up until the main form exists.
        global.Show_Splash("メインプログラム起動開始", "メモリ確保中・・・", 99, true);    //スプラッシュ表示
        System.Threading.Thread.Sleep(20);

         //設定参照用変数準備
        global.m_iPrintWidth = global.Get_DB_INI_Int("デバイス設定", "PrintWidth");              //印刷幅
        if (global.m_iPrintWidth == 0)
        {
            // A stored 0 is replaced and written back: m_iPrintWidth becomes 48 now, and the
            // setting reads 48 on the next start.
            global.m_iPrintWidth = 48;
            global.Set_DB_INI("デバイス設定", "PrintWidth", "48");
        }
        string sPrinterName = global.Get_DB_INI("デバイス設定", "レシートプリンタ名");
        // "N/A", empty and null all fall back to the Windows printer name "Prin".
        if (sPrinterName == "N/A" || sPrinterName == "" || sPrinterName == null)
        {
            global.m_sPrinterName = "Prin";                                                     //Windowsプリンタ名
        }
        else
        {
            // Any other name, including one made only of spaces, is used exactly as stored.
            global.m_sPrinterName = sPrinterName;
        }

        // 0 means a normal shop, 1 means a multi-shop setup.
        global.m_iSHOP_TYPE = global.Get_DB_INI_Int("SYSTEM", "SHOP_TYPE");                    //店舗形態確認（0=通常店舗 1=複数店舗）

        // 20120505 勤怠管理アプリ追加対応
        global.m_i勤怠管理FLG = global.Get_DB_INI_Int("デバイス設定", "勤怠管理アプリ有無");
        // Flags are read with Get_DB_INI_Int and paths or URLs with Get_DB_INI. Unlike PrintWidth,
        // nothing is written back when these read 0 or empty.
        global.m_s勤怠管理APP = global.Get_DB_INI("デバイス設定", "勤怠管理アプリパス");

        // 20120612 予約管理ViewWEB対応
        global.m_i予約管理WEB_FLG = global.Get_DB_INI_Int("デバイス設定", "予約WEBアプリ有無");
        global.m_s予約管理WEB_URL1 = global.Get_DB_INI("デバイス設定", "予約WEB_URL1");
        global.m_s予約管理WEB_URL2 = global.Get_DB_INI("デバイス設定", "予約WEB_URL2");

        // 20120507 過去データ変換対応
        global.m_iDATA_CONVERT_FLG = global.Get_DB_INI_Int("SYSTEM", "DATA_CONVERT_FLG");
        // These fields are all set before the main form is constructed below. Application.Run then
        // blocks until that form closes, which ends Main.
        global.m_sDATA_CONVERT_OLD_FILE_PATH = global.Get_DB_INI("SYSTEM", "DATA_CONVERT_OLD_FILE_PATH");

        //親フォームロード
        global.m_mdiMain = new mdi基本();
        
        //スプラッシュ終了
        global.Show_Splash("", "", 100, false);

        //アプリケーションを実行します。
        Application.Run(global.m_mdiMain);
        
    }
}
