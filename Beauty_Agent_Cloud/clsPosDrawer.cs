/*
 * Signals a POS cash drawer through files in the Device folder under the application path: a
 * command file named ###_DRAWER_OPEN.DAT is written as a trigger, and the result is read back from
 * OK_DRAWER.DAT or NG_DRAWER.DAT. DoDrawerOpen clears old result files, writes the command under a
 * temporary name and then renames it to the DAT name; WaitDrawer then polls for a result file. The
 * folder path is cached in a static field that either open method fills on first use, and
 * WaitDrawer and ClearFile build their paths from it.
 */
using System;
using System.Windows.Forms;
using System.Data.SqlClient;

class clsPosDrawer
{
    /// <summary>
    /// Number of 200 ms polls WaitDrawer tolerates; the check is count &gt; WAIT_COUNT, so 5 allows
    /// six polls, about 1.2 seconds, before giving up.
    /// </summary>
    private static int WAIT_COUNT = 5;
    /// <summary>
    /// Device folder path with a trailing backslash; empty until DoDrawerOpen or DoDrawerOpen_Cmd
    /// fills it.
    /// </summary>
    private static string m_strPath = "";

    public clsPosDrawer()
    {

    }

    //ドロワーを開けるコマンドを発行する
    public static bool DoDrawerOpen(ref clsRegi cRegi)
    {
        // Any file error is caught and reported as false; a KUBUN outside the accepted list
        // returns true without writing anything, so true does not always mean a command was
        // issued.
        try
        {
            // module path
            if (m_strPath == "")
            {
                m_strPath = global.GetAppPath() + "\\Device\\";
            }

            // The command goes into the $$$ work file first and is renamed to the DAT name at the
            // end, so the DAT file only appears once it is fully written.
            string strDataFilePath = m_strPath + "###_DRAWER_OPEN.DAT";
            string strWorkFilePath = m_strPath + "###_DRAWER_OPEN.$$$";

            // Leftover command files from an earlier call are removed even when the KUBUN is then
            // rejected.
            if (System.IO.File.Exists(strWorkFilePath))
            {
                System.IO.File.Delete(strWorkFilePath);
            }
            if (System.IO.File.Exists(strDataFilePath))
            {
                System.IO.File.Delete(strDataFilePath);
            }

            // 対象区分以外の場合は処理終了
            if (cRegi.m_iKUBUN != 1 &&
                cRegi.m_iKUBUN != 2 &&
                cRegi.m_iKUBUN != 3 &&
                cRegi.m_iKUBUN != 22 &&
                cRegi.m_iKUBUN != 26 &&
                cRegi.m_iKUBUN != 19 &&
                cRegi.m_iKUBUN != 41 &&
                cRegi.m_iKUBUN != 42 &&
                cRegi.m_iKUBUN != 43 &&
                cRegi.m_iKUBUN != 44 &&
                cRegi.m_iKUBUN != 45 &&
                cRegi.m_iKUBUN != 46 &&
                cRegi.m_iKUBUN != 25 &&
                cRegi.m_iKUBUN != 48 &&
                cRegi.m_iKUBUN != 49 &&
                cRegi.m_iKUBUN != 40 &&
                cRegi.m_iKUBUN != 50)
            {
                
                return true;
            }
            // Old OK/NG result files are deleted before the new command exists, so a following
            // WaitDrawer cannot pick up a previous result.
            ClearFile();
            // コマンドファイルを作成
            System.IO.StreamWriter sw = new System.IO.StreamWriter(strWorkFilePath, false, System.Text.Encoding.GetEncoding(global.m_sEncoding));
            
            string writeData = "";

            //データ作成
            writeData = "";
            // The command starts with this ruler line; the second line names the transaction type
            // picked by KUBUN below.
            writeData = "---------+---------+---------+";
            sw.WriteLine(writeData);

            // Codes 1 and 22 both map to the sales type, and 19 and 26 both map to the training
            // type.
            if (cRegi.m_iKUBUN == 1)
            {
                writeData = "<TYPE_URIAGE>";
            }
            if (cRegi.m_iKUBUN == 2)
            {
                writeData = "<TYPE_HENPIN>";
            }
            if (cRegi.m_iKUBUN == 3)
            {
                writeData = "<TYPE_REGMINUS>";
            }
            if (cRegi.m_iKUBUN == 19)
            {
                writeData = "<TYPE_TRAINING>";
            }
            if (cRegi.m_iKUBUN == 22)
            {
                writeData = "<TYPE_URIAGE>";
            }
            if (cRegi.m_iKUBUN == 25)
            {
                writeData = "<TYPE_DRAWER_OPEN>";
            }
            if (cRegi.m_iKUBUN == 26)
            {
                writeData = "<TYPE_TRAINING>";
            }
            if (cRegi.m_iKUBUN == 41)
            {
                writeData = "<TYPE_GENKIN_JYUNBIKIN>";
            }
            if (cRegi.m_iKUBUN == 42)
            {
                writeData = "<TYPE_GENKIN_SYUKKIN>";
            }
            if (cRegi.m_iKUBUN == 43)
            {
                writeData = "<TYPE_GENKIN_NYUUKIN>";
            }
            if (cRegi.m_iKUBUN == 44)
            {
                writeData = "<TYPE_GENKIN_KAISYUU>";
            }
            if (cRegi.m_iKUBUN == 45)
            {
                writeData = "<TYPE_GENKIN_RYOUGAE>";
            }
            if (cRegi.m_iKUBUN == 49)
            {
                writeData = "<TYPE_GENKIN_SEISAN>";
            }
            if (cRegi.m_iKUBUN == 40)
            {
                writeData = "<TYPE_GENKIN_ARIDAKA_PRINT>";
            }
            if (cRegi.m_iKUBUN == 50)
            {
                writeData = "<TYPE_GENKIN_HOJYUU>";
            }

            sw.WriteLine(writeData);

            //書込終了
            sw.Close();

            //ポスドロワーをオープンさせるトリガファイルを生成
            System.IO.File.Move(strWorkFilePath, strDataFilePath);
        }
        catch
        {
            return false;
        }

        return true;
    }

    //ドロワーを開けるコマンドを発行する
    public static bool DoDrawerOpen_Cmd()
    {
        // Unlike DoDrawerOpen, this writes the DAT file directly with a single empty line: no type
        // header, no work-file rename and no clearing of OK/NG files.
        try
        {
            // module path
            if (m_strPath == "")
            {
                m_strPath = global.GetAppPath() + "\\Device\\";
            }

            string strDataFilePath = m_strPath + "###_DRAWER_OPEN.DAT";

            if (System.IO.File.Exists(strDataFilePath))
            {
                System.IO.File.Delete(strDataFilePath);
            }

            // コマンドファイルを作成
            System.IO.StreamWriter sw = new System.IO.StreamWriter(strDataFilePath, false, System.Text.Encoding.GetEncoding(global.m_sEncoding));

            //データ作成
            string writeData = "";

            sw.WriteLine(writeData);

            //書込終了
            sw.Close();

        }
        catch
        {
            return false;
        }

        return true;
    }

    //ポスドロワーの完了まで待機する　戻り値はtrue=完了/false=タイムアウト
    public static bool WaitDrawer()
    {
        // Returns true only when OK_DRAWER.DAT appears; NG_DRAWER.DAT and the timeout both return
        // false, so the caller cannot tell them apart.
        bool bRetValue = false;
        int iCountWaitDrawer = 0;

        String strFileName, strFileName_NG;

        strFileName = m_strPath + "OK_DRAWER.DAT";
        strFileName_NG = m_strPath + "NG_DRAWER.DAT";

        while (true)
        {

            // Sleeping before the first check means even an immediate result costs at least 200
            // ms.
            System.Threading.Thread.Sleep(200);

            //処理完了ファイルが存在するかチェック
            if (System.IO.File.Exists(strFileName) == true)
            {
                bRetValue = true;
                break;
            }
            if (System.IO.File.Exists(strFileName_NG) == true)
            {                
                break;
            }

            //一定時間無応答の場合は、処理エラーとする
            iCountWaitDrawer = iCountWaitDrawer + 1;
            // Example: with WAIT_COUNT 5 the counter reaches 6 after the sixth sleep, so the loop
            // ends about 1.2 seconds after it started.
            if (iCountWaitDrawer > WAIT_COUNT)
            {                
                break;
            }

            // 画面表示更新
            if (Form.ActiveForm != null) {
                // The loop blocks the calling thread, so repainting the active form keeps the
                // window from looking frozen while it waits.
                Form.ActiveForm.Refresh();
            }
         }

        return bRetValue;
    }

    public static bool ClearFile()
    {
        // Deletes both result files and returns true if at least one existed; a delete error is
        // swallowed and the value set before the failure is returned.
        bool bRetValue = false;

        try
        {
            string strFileNameOK;
            string strFileNameNG;

            strFileNameOK = m_strPath + "OK_DRAWER.DAT";
            strFileNameNG = m_strPath + "NG_DRAWER.DAT";

            //処理完了ファイルが存在するかチェック
            if (System.IO.File.Exists(strFileNameOK) == true)
            {
                System.IO.File.Delete(strFileNameOK);
                bRetValue = true;
            }

            //処理完了ファイルが存在するかチェック
            if (System.IO.File.Exists(strFileNameNG) == true)
            {
                System.IO.File.Delete(strFileNameNG);
                bRetValue = true;
            }
        }
        catch
        {
        }
        return bRetValue;
    }
}
