/*
 * Builds tagged text print jobs and hands them to another process through files in a shared work
 * folder, m_strPath, which defaults to the application path plus Device. Each print method first
 * deletes the previous OK.DAT and ERROR.DAT result files. It then writes its tags to ###_PRINT.$$$
 * in the configured encoding, deletes any old ###_PRINT.DAT, and renames the temporary file to
 * that name. DoPrint_Genkin formats cash-drawer slips from a cls現金管理 object, the clsRegi overload
 * of DoPrint formats sales, return, receipt and cash slips, and the string overload writes a raw
 * dump. Unless m_bNoWait is set, the first two block in WaitPrinting until a result file appears
 * or the timeout passes, and CheckResult turns those files into the return value. All state is
 * static, so every job uses the same folder and file names.
 */
using System;
using System.Text;
using System.Windows.Forms;

/// <summary>
/// Holds only static members; the work folder, the wait switch and the shop header/footer text live
/// in the fields at the end of the class and are shared by every call.
/// </summary>
class clsPosPrint
{
    /// <summary>
    /// Writes a cash-operation slip for cGenkin and, unless m_bNoWait is set, waits for the result.
    /// The slip holds a separator, an optional viewer tag, the printer name, one type tag chosen
    /// from m_iKUBUN, the logo tag and a header block. Recognised types also get ten denomination
    /// count/amount pairs with bill, coin and grand totals, plus a staff footer. msg changes only
    /// when ERROR.DAT turns up while waiting.
    /// </summary>
    public static bool DoPrint_Genkin(ref cls現金管理 cGenkin, ref string msg)
    {
        // プリンタアプリ未設定の場合は処理を何もしない
        if (System.String.Equals(global.m_sPrinterApp, "") == true)
        {
            // No file is written and the result files are left alone, so the call reports success
            // without printing.
            return true;
        }
        // ロゴを出力する場合のフラグ
        int iPreView = 1;
        int iSaveLanguage = global.m_iLanguage;

        // Set by every recognised m_iKUBUN code; while it stays false, the denomination blocks and
        // staff footer are left out.
        bool bCommercial = false;

        //-------------------
        // ファイル出力設定
        //-------------------
        if (System.String.Equals(m_strPath, "") == true)
        {
            // Resolved on first use and kept in the static field, so WaitPrinting, ClearFile and
            // CheckResult look in the same folder. This method does not create the folder, unlike
            // the clsRegi overload of DoPrint.
            m_strPath = global.GetAppPath() + "Device\\";
        }
        // Stale OK.DAT/ERROR.DAT from an earlier job must be removed before the new job is
        // published, or WaitPrinting could return on the old result.
        ClearFile();

        // The job is written under a temporary name and renamed at the end, so ###_PRINT.DAT only
        // appears once the whole file has been written and closed.
        string strPath = m_strPath + "###_PRINT.$$$";
        string buf_file = m_strPath + "###_PRINT.DAT";

        // ***現行データ出力***
        System.Text.Encoding enc = System.Text.Encoding.GetEncoding(global.m_sEncoding);
        // The false argument overwrites any leftover temporary file instead of appending to it.
        System.IO.StreamWriter objSW = new System.IO.StreamWriter(strPath, false, enc);
        string lineStr = "";
        string strSep = System.Environment.NewLine; // 改行

        // ***フォーマット区切り線***
        lineStr = "---------+---------+---------+";
        objSW.WriteLine(lineStr);
        // ***プレビュー指定***
        if (System.String.Equals(global.m_sPrintViewerFLG, "1") == true)
        {
            lineStr = "<PRINT_VIEWER>";
            objSW.WriteLine(lineStr);
        }
        // ***プリンタ名指定***
        if (!System.String.Equals(global.m_sPrinterName, null))
        {
            lineStr = "<PRINTER_NAME>" + global.m_sPrinterName;
            objSW.WriteLine(lineStr);
        }
        else
        {
            // Used only when global.m_sPrinterName is null; an empty name takes the first branch
            // and yields a bare tag.
            lineStr = "<PRINTER_NAME>" + "Prin";
            objSW.WriteLine(lineStr);
        }
        // ***印字種別指定***
        if (cGenkin.m_iKUBUN == 41)     //準備金
        {
            lineStr = "<TYPE_GENKIN_JYUNBIKIN>";
            bCommercial = true;
        }
        if (cGenkin.m_iKUBUN == 42)     //出金
        {
            // For payouts (42) and deposits (43), a comment line with the reason name is written
            // immediately, so it comes before the type tag written after the chain.
            string strComment = cGenkin.GetSyukkin_KubunName();
            lineStr = "<TYPE_GENKIN_COMMENT> " + strComment;
            objSW.WriteLine(lineStr);
            lineStr = "<TYPE_GENKIN_SYUKKIN>";
            bCommercial = true;
        }
        if (cGenkin.m_iKUBUN == 50)     //補充
        {
            lineStr = "<TYPE_GENKIN_HOJYUU>";
            bCommercial = true;
        }
        if (cGenkin.m_iKUBUN == 43)     //入金
        {
            string strComment = cGenkin.GetNyuukin_KubunName();
            lineStr = "<TYPE_GENKIN_COMMENT> " + strComment;
            objSW.WriteLine(lineStr);
            lineStr = "<TYPE_GENKIN_NYUUKIN>";
            bCommercial = true;
        }
        if (cGenkin.m_iKUBUN == 44)     //回収
        {
            lineStr = "<TYPE_GENKIN_KAISYUU>";
            bCommercial = true;
        }
        if (cGenkin.m_iKUBUN == 55)     //終了回収
        {
            lineStr = "<TYPE_GENKIN_KAISYUU_END>";
            bCommercial = true;
        }
        if (cGenkin.m_iKUBUN == 45)     //両替
        {
            lineStr = "<TYPE_GENKIN_RYOUGAE>";
            bCommercial = true;
        }
        if (cGenkin.m_iKUBUN == 48)     //有高（レジ開け）
        {
            lineStr = "<TYPE_GENKIN_ARIDAKA>";
            bCommercial = true;
        }
        if (cGenkin.m_iKUBUN == 49)     //精算
        {
            lineStr = "<TYPE_GENKIN_SEISAN>";
            bCommercial = true;
        }

        if (cGenkin.m_iKUBUN == 46)     //有高（レジ開け）Bo-電子ジャーナル　テンキー入力方式
        {
            lineStr = "<TYPE_GENKIN_ARIDAKA_TENYUURYOKU_RECEIPT>";
            bCommercial = true;
        }
        if (cGenkin.m_iKUBUN == 40)     //有高（レジ開け）Bo-プリント
        {
            lineStr = "<TYPE_GENKIN_ARIDAKA_PRINT>";
            bCommercial = true;
        }
        // Writes the type tag picked by the independent checks above, which test distinct codes so
        // at most one matches. If m_iKUBUN matches none, lineStr still holds the printer-name
        // line, which is written a second time, and bCommercial stays false.
        objSW.WriteLine(lineStr);
        lineStr = "---------+---------+---------+";
        objSW.WriteLine(lineStr);
        // ***ロゴ出力指定***
        if (iPreView != 0)
        {
            lineStr = "<LOGO>";
            objSW.WriteLine(lineStr);
        }
        lineStr = "---------+---------+---------+";
        objSW.WriteLine(lineStr);
        // ***ヘッダ出力***
        lineStr = "<<HEADER>>";
        // The header fields are joined with Environment.NewLine into one string and written by a
        // single WriteLine. Date and time come from the clock at print time, not from cGenkin; the
        // time has no separators, so 09:05:07 prints as 090507.
        lineStr += strSep + "<KUBUN>         " + cGenkin.m_iKUBUN.ToString();
        lineStr += strSep + "<POS_DATE>      " + System.DateTime.Now.ToString("yyyy/MM/dd");
        lineStr += strSep + "<POS_TIME>      " + System.DateTime.Now.ToString("HHmmss");
        lineStr += strSep + "<SHOP_CODE>     " + global.m_iShopCode.ToString();
        lineStr += strSep + "<TERM_CODE>     " + global.m_iTermCode.ToString();
        lineStr += strSep + "<DEN_NO>        " + cGenkin.m_iDEN_No.ToString();
        lineStr += strSep + "<MOTO_DEN_NO>   ";
        lineStr += strSep + "<LOCATION_CODE> ";
        lineStr += strSep + "<LOCATION_NAME> ";
        // Both the deposit and the payout code/name pairs are written for every type, whatever
        // cGenkin returns for them.
        lineStr += strSep + "<NYUUKIN_CODE>  " + cGenkin.GetNyuukin_Kubun().ToString();
        lineStr += strSep + "<NYUUKIN_NAME>  " + cGenkin.GetNyuukin_KubunName();
        lineStr += strSep + "<SYUKKIN_CODE>  " + cGenkin.GetSyukkin_Kubun().ToString();
        lineStr += strSep + "<SYUKKIN_NAME>  " + cGenkin.GetSyukkin_KubunName();
        lineStr += strSep + "<YOYAKU_NO>     ";
        lineStr += strSep + "<YOYAKU_NAME>   ";
        lineStr += strSep + "<TS_ZONE>      " + global.m_sShop_Name;
        lineStr += strSep + "<TS_TABLE>     ";
        lineStr += strSep + "<TS_SU>        ";
        objSW.WriteLine(lineStr);
        //=================
        // * 金種情報出力 *
        //=================
        if (bCommercial == true)
        {
            // Denominations run from 10000 down to 1, each with a count (SURYO) and an amount
            // (KINGAKU). GOUKEI_SATSU follows 1000 as the bill total, GOUKEI_KOUKA follows 1 as
            // the coin total, and GOUKEI is the overall total. Every value comes from a cGenkin
            // getter; none is summed here.
            lineStr = "---------+---------+---------+";
            objSW.WriteLine(lineStr);
            lineStr = "<<KINSYU10000>>";
            objSW.WriteLine(lineStr);
            lineStr = "<SURYO>              " + cGenkin.GetSu10000().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<KINGAKU>            " + cGenkin.GetGenkin10000().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<<KINSYU5000>>";
            objSW.WriteLine(lineStr);
            lineStr = "<SURYO>              " + cGenkin.GetSu5000().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<KINGAKU>            " + cGenkin.GetGenkin5000().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<<KINSYU2000>>";
            objSW.WriteLine(lineStr);
            lineStr = "<SURYO>              " + cGenkin.GetSu2000().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<KINGAKU>            " + cGenkin.GetGenkin2000().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<<KINSYU1000>>";
            objSW.WriteLine(lineStr);
            lineStr = "<SURYO>              " + cGenkin.GetSu1000().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<KINGAKU>            " + cGenkin.GetGenkin1000().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<<GOUKEI_SATSU>>";
            objSW.WriteLine(lineStr);
            lineStr = "<KINGAKU>            " + cGenkin.GetGenkinSatsu().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<<KINSYU500>>";
            objSW.WriteLine(lineStr);
            lineStr = "<SURYO>              " + cGenkin.GetSu500().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<KINGAKU>            " + cGenkin.GetGenkin500().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<<KINSYU100>>";
            objSW.WriteLine(lineStr);
            lineStr = "<SURYO>              " + cGenkin.GetSu100().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<KINGAKU>            " + cGenkin.GetGenkin100().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<<KINSYU50>>";
            objSW.WriteLine(lineStr);
            lineStr = "<SURYO>              " + cGenkin.GetSu50().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<KINGAKU>            " + cGenkin.GetGenkin50().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<<KINSYU10>>";
            objSW.WriteLine(lineStr);
            lineStr = "<SURYO>              " + cGenkin.GetSu10().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<KINGAKU>            " + cGenkin.GetGenkin10().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<<KINSYU5>>";
            objSW.WriteLine(lineStr);
            lineStr = "<SURYO>              " + cGenkin.GetSu5().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<KINGAKU>            " + cGenkin.GetGenkin5().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<<KINSYU1>>";
            objSW.WriteLine(lineStr);
            lineStr = "<SURYO>              " + cGenkin.GetSu1().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<KINGAKU>            " + cGenkin.GetGenkin1().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<<GOUKEI_KOUKA>>";
            objSW.WriteLine(lineStr);
            lineStr = "<KINGAKU>            " + cGenkin.GetGenkinKouka().ToString();
            objSW.WriteLine(lineStr);
            lineStr = "<<GOUKEI>>";
            objSW.WriteLine(lineStr);
            lineStr = "<KINGAKU>            " + cGenkin.GetGenkinGoukei().ToString();
            objSW.WriteLine(lineStr);

            lineStr = "---------+---------+---------+";
            objSW.WriteLine(lineStr);
            // ***フッダ出力***
            lineStr = "<<FOOTER>>";
            // Staff code and name come from global.m_sSTAFF_ID and global.m_sSTAFF_NAME, not from
            // cGenkin.
            lineStr += strSep + "<STAFF_CODE>           " + global.m_sSTAFF_ID;
            lineStr += strSep + "<STAFF_NAME>           " + global.m_sSTAFF_NAME;
            
            objSW.WriteLine(lineStr);
        }
        objSW.Close();
        // File.Move fails when the destination already exists, so a job file that has not been
        // picked up is deleted and replaced by this one.
        if (System.IO.File.Exists(buf_file) == true)
        {
            System.IO.File.Delete(buf_file);
        }
        // 出力ファイル移動
        System.IO.File.Move(strPath, buf_file);
        // 言語コードを戻す
        global.m_iLanguage = iSaveLanguage;
        //--------------------
        // 印刷終了待ち
        //--------------------
        if (m_bNoWait == false)
        {
            // The return value of WaitPrinting is ignored and CheckResult decides instead; after a
            // timeout neither result file exists, so the call returns false.
            WaitPrinting(ref msg);
            return CheckResult();
        }
        // 待ち不要の場合
        else
        {
            return true;
        }
    }

    /// <summary>
    /// Writes a slip for the transaction in cRegi, with the type chosen by m_oRs合計.KUBUN. Given
    /// strOutFile, the job is written to strOutFile plus ".$$$" and renamed to strOutFile exactly;
    /// it runs even with no printer application set and never waits. Without it, the job goes to
    /// ###_PRINT.DAT and, unless m_bNoWait is set, the call waits and returns CheckResult.
    /// </summary>
    public static bool DoPrint(ref clsRegi cRegi, ref string msg, string strOutFile = null)
    {
        ////////////////////////
        // 印字用の記号を設定 //
        ////////////////////////

        //-------------------
        // プリンタアプリ未設定の場合どの処理にもいかない
        //-------------------
        if (System.String.Equals(global.m_sPrinterApp, "") == true && strOutFile == null)
        {
            return true;
        }
        // Never cleared, so the logo tag is always written.
        bool bLogo = true;
        bool bCommercial = false;
        // True only for sales (1), receipts (20, 21) and training (19); only these load and print
        // the shop's common header and footer lines.
        bool bCommercialDataRead = false;

        // Sign applied to amounts; switched to -1 for returns (KUBUN 2), so a unit price of 1000
        // prints as -1000 and change of 200 as -200.
        int iZPlus = 1;    // 返品の場合の＋－符号
        // Stays -1, so line discounts always print negated, separately from the return sign.
        int iZMinus = -1;  // 返品の場合の＋－符号
        //-------------------
        // ファイル出力設定
        //-------------------
        if (System.String.Equals(m_strPath, "") == true)
        {
            m_strPath = global.GetAppPath() + "Device\\";
        }
        // This overload creates the work folder when it is missing; the other two print methods do
        // not.
        if (System.IO.Directory.Exists(m_strPath) == false)
        {
            System.IO.Directory.CreateDirectory(m_strPath);
        }
        // The result files in m_strPath are cleared even when the job goes to strOutFile.
        ClearFile();

        //-------------------
        // 出力データファイル名
        //-------------------
        // ***現行データ出力***
        System.Text.Encoding enc = System.Text.Encoding.GetEncoding(global.m_sEncoding);
        string strPath = "";
        string buf_file = "";
        // With strOutFile "slip", the data is written to "slip.$$$" and then renamed to "slip";
        // with null, the shared ###_PRINT names in m_strPath are used.
        strPath = strOutFile == null ? m_strPath + "###_PRINT.$$$" : strOutFile + ".$$$";
        buf_file = strOutFile ?? m_strPath + "###_PRINT.DAT";
        string strSep = System.Environment.NewLine; // 改行


        string lineStr = "";
        System.IO.StreamWriter objSW = new System.IO.StreamWriter(strPath, false, enc);

        //////////////////
        // フォーマット //
        //////////////////

        ////////////////////
        // *** HEAD *** //
        ////////////////////

        // ***フォーマット区切り線***
        lineStr = "---------+---------+---------+";
        objSW.WriteLine(lineStr);
        // ***プレビュー指定***
        if (System.String.Equals(global.m_sPrintViewerFLG, "1") == true)
        {
            lineStr = "<PRINT_VIEWER>";
            objSW.WriteLine(lineStr);
        }
        // ***プリンタ名指定***
        if (!System.String.Equals(global.m_sPrinterName, null))
        {
            lineStr = "<PRINTER_NAME>" + global.m_sPrinterName;
            objSW.WriteLine(lineStr);
        }
        else
        {
            lineStr = "<PRINTER_NAME>" + "Prin";
            objSW.WriteLine(lineStr);
        }
        // ***消費税率指定***
        lineStr = "<TYPE_TAX_RATE>" + global.m_iTAX_RATE.ToString();
        objSW.WriteLine(lineStr);

        // 日本語 or 設定言語
        int iSaveLanguage = global.m_iLanguage;
        // The language code saved just above is put back after the move; nothing in this method
        // changes it, so the tag records the current setting.
        lineStr = "<TYPE_LANGUAGE> " + global.m_iLanguage.ToString();
        objSW.WriteLine(lineStr);

        // ***レシートを発行しない***
        if (!global.m_bReceiptPrinterUse)
        {
            lineStr = "<TYPE_NORECEIPT>";
            objSW.WriteLine(lineStr);
        }

        // ***一括取消し***
        if (cRegi.m_oRs合計.DELETE_FLG == 1)
        {
            // A whole-slip cancellation writes its comment and cancel tags here, so both precede
            // the type tag in the file.
            string strComment = "**** 取消(理由) ****";
            lineStr = "<TYPE_IKKATSU_TORIKESHI_COMMENT> " + strComment;
            objSW.WriteLine(lineStr);

            lineStr = "<TYPE_IKKATSU_TORIKESHI>";
            objSW.WriteLine(lineStr);
        }
        // ***レシート***
        if (cRegi.m_oRs合計.KUBUN == 1)
        {
            lineStr = "<TYPE_URIAGE>";
            bCommercial = true;
            bCommercialDataRead = true;
        }
        // ***返品***
        if (cRegi.m_oRs合計.KUBUN == 2)
        {
            lineStr = "<TYPE_HENPIN>";
            bCommercial = true;
            iZPlus = -1;
        }
        // ***登録金減少***
        if (cRegi.m_oRs合計.KUBUN == 3)
        {
            lineStr = "<TYPE_REGMINUS>";
            bCommercial = true;
        }
        // ***領収書***
        if (cRegi.m_oRs合計.KUBUN == 20)
        {
            lineStr = "<TYPE_RYOSYUSYO>";
            bCommercial = true;
            bCommercialDataRead = true;
        }
        // ***領収書（分割払い）***
        if (cRegi.m_oRs合計.KUBUN == 21)
        {
            lineStr = "<TYPE_RYOSYUSYO_BUNKATSU>";
            bCommercial = true;
            bCommercialDataRead = true;
        }
        // ***TRAINING***
        if (cRegi.m_oRs合計.KUBUN == 19)
        {
            lineStr = "<TYPE_TRAINING>";
            bCommercial = true;
            bCommercialDataRead = true;
        }
        // ***廃棄***
        if (cRegi.m_oRs合計.KUBUN == 5)
        {
            string strComment = "**** 廃棄・ロス(理由) ****";
            lineStr = "<TYPE_COMMENT> " + strComment;
            objSW.WriteLine(lineStr);
            lineStr = "<TYPE_HAIKI>";
            bCommercial = true;
        }
        // ***準備金***
        if (cRegi.m_oRs合計.KUBUN == 41)
        {
            // Cash-operation codes from here on only pick a tag. bCommercial stays false, so these
            // slips get the header block but no detail, tender or footer sections.
            lineStr = "<TYPE_GENKIN_JYUNBIKIN>";
        }
        // ***出金***
        if (cRegi.m_oRs合計.KUBUN == 42)
        {
            string strComment = "**** 出金(理由) ****";
            lineStr = "<TYPE_GENKIN_COMMENT> " + strComment;
            objSW.WriteLine(lineStr);
            lineStr = "<TYPE_GENKIN_SYUKKIN>";
        }
        // ***補充(レジの入金)***
        if (cRegi.m_oRs合計.KUBUN == 50)
        {
            lineStr = "<TYPE_GENKIN_HOJYUU>";
        }
        // ***入金***
        if (cRegi.m_oRs合計.KUBUN == 43)
        {
            string strComment = "**** 入金(理由) ****";
            lineStr = "<TYPE_GENKIN_COMMENT> " + strComment;
            objSW.WriteLine(lineStr);
            lineStr = "<TYPE_GENKIN_NYUUKIN>";
        }
        // ***回収***
        if (cRegi.m_oRs合計.KUBUN == 44)
        {
            lineStr = "<TYPE_GENKIN_KAISYUU>";
        }
        // ***終了回収***
        if (cRegi.m_oRs合計.KUBUN == 55)
        {
            lineStr = "<TYPE_GENKIN_KAISYUU_END>";
        }
        // ***両替***
        if (cRegi.m_oRs合計.KUBUN == 45)
        {
            lineStr = "<TYPE_GENKIN_RYOUGAE>";
        }
        // ***有高（レジ開け）***
        if (cRegi.m_oRs合計.KUBUN == 48)
        {
            lineStr = "<TYPE_GENKIN_ARIDAKA>";
        }
        // ***機械精査（エラー実績修正）***
        if (cRegi.m_oRs合計.KUBUN == 47)
        {
            lineStr = "<TYPE_GENKIN_KIKAI_SEISA>";
        }
        // ***精算***
        if (cRegi.m_oRs合計.KUBUN == 49)
        {
            lineStr = "<TYPE_GENKIN_SEISAN>";
        }

        if (cRegi.m_oRs合計.KUBUN == 46)     //有高（レジ開け）Bo-電子ジャーナル　テンキー入力方式
        {
            lineStr = "<TYPE_GENKIN_ARIDAKA_TENYUURYOKU_RECEIPT>";
        }
        if (cRegi.m_oRs合計.KUBUN == 40)     //有高（レジ開け）Bo-プリント
        {
            lineStr = "<TYPE_GENKIN_ARIDAKA_PRINT>";
        }
        // ***点検 X***
        if (cRegi.m_oRs合計.KUBUN == 80)
        {
            lineStr = "<TYPE_TENKEN_X>";
            // X-check and drawer-open print the detail, tender and footer sections but, with
            // bCommercialDataRead false, not the shop header and footer lines.
            bCommercial = true;
        }
        // ***ドロアオープン***
        if (cRegi.m_oRs合計.KUBUN == 25)     // ドロアーオープン加えた
        {
            lineStr = "<TYPE_DRAWER_OPEN>";
            bCommercial = true;
        }

        if (bCommercial == true && bCommercialDataRead == true)
        {
            // The result is ignored. When no commercial row exists, both arrays stay cleared to
            // null, and the CMHEADER/CMFOOTER tags print with empty values.
            LoadCommercial();
        }

        // Writes the type tag after any comment lines. If KUBUN matches none of the codes above,
        // lineStr still holds the last line written, such as the language, no-receipt or cancel
        // tag, and that line is written again.
        objSW.WriteLine(lineStr);

        if (global.m_iTAX_FLG == 1)
        {
            // A tax flag of 1 labels the slip as tax-exclusive (外税); any other value labels it
            // tax-inclusive (内税).
            lineStr = "<TYPE_TAX_MODE>外税";
        }
        else
        {
            lineStr = "<TYPE_TAX_MODE>内税";
        }
        objSW.WriteLine(lineStr);

        lineStr = "---------+---------+---------+";
        objSW.WriteLine(lineStr);
        // ***ロゴ出力指定***
        if (bLogo == true)
        {
            lineStr = "<LOGO>";
            objSW.WriteLine(lineStr);
        }

        if (bCommercial == true && bCommercialDataRead == true)
        {
            // ***フォーマット区切り線***
            lineStr = "---------+---------+---------+";
            objSW.WriteLine(lineStr);
            // ***ヘッダ共通情報出力***
            lineStr = "<<CMHEADER>>";
            // Five entries filled by LoadCommercial in the same order as the SELECT columns; an
            // entry left null prints as an empty value after its tag.
            lineStr += strSep + "<HEADER_LINE1>  " + m_strHeader[0];
            lineStr += strSep + "<HEADER_LINE2>  " + m_strHeader[1];
            lineStr += strSep + "<HEADER_LINE3>  " + m_strHeader[2];
            lineStr += strSep + "<HEADER_LINE4>  " + m_strHeader[3];
            lineStr += strSep + "<HEADER_LINE5>  " + m_strHeader[4];
            objSW.WriteLine(lineStr);
        }
        // ***フォーマット区切り線***
        lineStr = "---------+---------+---------+";
        objSW.WriteLine(lineStr);
        // ***ヘッダ出力***
        lineStr = "<<HEADER>>";
        lineStr += strSep + "<KUBUN>         " + cRegi.m_oRs合計.KUBUN;
        // POS_DATETIME must have at least 11 characters, or Substring throws. The first ten
        // characters are taken as the date, and everything from index 11 with colons removed
        // becomes the time, so a time part of 09:30:15 prints as 093015.
        lineStr += strSep + "<POS_DATE>      " + cRegi.m_oRs合計.POS_DATETIME.Substring(0, 10);
        lineStr += strSep + "<POS_TIME>      " + cRegi.m_oRs合計.POS_DATETIME.Substring(11).Replace(":", "");
        lineStr += strSep + "<SHOP_CODE>     " + cRegi.m_oRs合計.SHOP_ID;
        lineStr += strSep + "<TERM_CODE>     " + cRegi.m_oRs合計.TERM_NO;
        lineStr += strSep + "<DEN_NO>        " + cRegi.m_oRs合計.DEN_NO;
        lineStr += strSep + "<MOTO_DEN_NO>   " + cRegi.m_oRs合計.MOTO_DEN_NO;
        lineStr += strSep + "<LOCATION_CODE> ";
        lineStr += strSep + "<LOCATION_NAME> ";
        lineStr += strSep + "<YOYAKU_NO>     ";
        lineStr += strSep + "<YOYAKU_NAME>   ";

        // *** 表示区分名称 zone,テーブル名称,スタッフ指名人数 ***
        lineStr += strSep + "<TS_ZONE>       " + global.m_sShop_Name;
        // TS_TABLE carries the main staff name, and TS_ZONE above carries the shop name.
        lineStr += strSep + "<TS_TABLE>      " + cRegi.m_oRs合計.MAIN_STAFF_NAME;
        lineStr += strSep + "<TS_SU>         ";

        // CI.CO時刻
        if (cRegi.m_sCI != "" && cRegi.m_sCO != "")
        {
            // Both check-in and check-out times are printed only when neither is empty; a single
            // one is never printed.
            lineStr += strSep + "<CI_DATE_TIME>  " + cRegi.m_sCI;
            lineStr += strSep + "<CO_DATE_TIME>  " + cRegi.m_sCO;
        }
        objSW.WriteLine(lineStr);

        if (bCommercial == true)
        {

            // ***明細***
            int iLine = 0;
            int iGyosu = 0, iTensu = 0;     // 取り消されていない行の行数と点数
            // The loop stops before the element at GetUpperBound(0), so the last slot of m_oRs明細
            // is never printed. Slots whose SHOP_ID is 0 count as empty and are skipped entirely.
            for (iLine = 0; iLine < cRegi.m_oRs明細.GetUpperBound(0); iLine++)
            {
                clsRegi.m_obj明細 buf_ms = cRegi.m_oRs明細[iLine];

                // レコードがあるとき
                if (buf_ms.SHOP_ID != 0)
                {
                    // ***フォーマット区切り線***
                    lineStr = "---------+---------+---------+";
                    objSW.WriteLine(lineStr);

                    // 全角の際の文字数制御（実効のみ）
                    string strFace = global.MakeHeadPrn(0, 0, 0, buf_ms.Suryo);

                    lineStr = "<<MEISAI>>";
                    // Cancelled lines are still printed with DELETE_FLG ON but are left out of
                    // iGyosu and iTensu, the line and item counts written in the footer.
                    if (buf_ms.LINE_DELETE_FLG == 1)
                    {
                        lineStr += strSep + "<DELETE_FLG>       ON";
                        lineStr += strSep + "<DELETE_COMMENT>   行取消されました";
                    }
                    else
                    {
                        lineStr += strSep + "<DELETE_FLG>       OFF";
                        iGyosu++;
                        iTensu += buf_ms.Suryo;
                    }
                    lineStr += strSep + "<PLU_CODE1>        " + buf_ms.PLU_CODE;
                    lineStr += strSep + "<PLU_CODE2>        ";
                    lineStr += strSep + "<PLU_CODE3>        ";
                    lineStr += strSep + "<BUMON_CODE>       " + buf_ms.BUMON_ID;
                    // The prefix from global.MakeHeadPrn is placed before the same PLU_NAME in all
                    // three name tags; no kana or printer-specific name is used.
                    lineStr += strSep + "<PLU_NAME>         " + strFace + buf_ms.PLU_NAME;
                    lineStr += strSep + "<PLU_NAME_KANA>    " + strFace + buf_ms.PLU_NAME;
                    lineStr += strSep + "<PLU_NAME_PRIN>    " + strFace + buf_ms.PLU_NAME;
                    lineStr += strSep + "<SURYO>            " + buf_ms.Suryo;
                    lineStr += strSep + "<WARI>             " + "0";
                    lineStr += strSep + "<TANKA>            " + (buf_ms.Tanka_Komi * iZPlus).ToString("0");
                    // KINGAKU adds the discount back before the sign: with Kingaku_Komi 900 and
                    // NEWARIBIKI_GAKU 100, it prints 1000 and the discount prints -100. For a
                    // return, it prints -1000, while the discount still prints -100.
                    lineStr += strSep + "<KINGAKU>          " + ((buf_ms.Kingaku_Komi + buf_ms.NEWARIBIKI_GAKU) * iZPlus).ToString("0");
                    lineStr += strSep + "<ZEIGAKU>          " + (buf_ms.Kingaku_Zei * iZPlus).ToString("0");
                    lineStr += strSep + "<NEWARIBIKI_GAKU>  " + (buf_ms.NEWARIBIKI_GAKU * iZMinus).ToString("0");
                    lineStr += strSep + "<NEWARIBIKI_NAME>  " + buf_ms.NEWARIBIKI_NAME;

                    objSW.WriteLine(lineStr);
                }
            }
            //-------------------
            // ***会計情報***
            //-------------------
            int iRCount = 0;//デバッグ用カウンタ
            // Uses the same bound and empty-slot rule as the detail loop, so the last slot of
            // m_oRs会計 is never printed.
            for (iLine = 0; iLine < cRegi.m_oRs会計.GetUpperBound(0); iLine++)
            {
                clsRegi.m_obj会計 buf_tnd = cRegi.m_oRs会計[iLine];

                //レコードがあるとき
                if (buf_tnd.SHOP_ID != 0)
                {
                    iRCount++;//デバッグ用カウンタ
                    // ***フォーマット区切り線***
                    lineStr = "---------+---------+---------+";
                    objSW.WriteLine(lineStr);
                    lineStr = "<<KAIKEI>>";
                    // The printed code is what global.cMST.Get_領収書金額対象 returns for the tender ID
                    // and customer code, not KAIKEI_ID itself.
                    lineStr += strSep + "<KAIKEI_CODE>      " + global.cMST.Get_領収書金額対象((buf_tnd.KAIKEI_ID).ToString(),buf_tnd.TOKUISAKI_CODE);
                    switch (buf_tnd.KAIKEI_TYPE)
                    {
                        // カードの場合
                        case 21:
                        case 22:
                            // For cards (21, 22), coupons (31, 51, 61) and credit sales (41), the
                            // checked field only decides whether the name tags are blank; when
                            // filled, they always print KAIKEI_NAME. Any other tender type always
                            // prints its name.
                            if (buf_tnd.CARD_NAME == null || buf_tnd.CARD_NAME.Length <= 0)
                            {
                                lineStr += strSep + "<KAIKEI_NAME>      ";
                                lineStr += strSep + "<KAIKEI_NAME2>     ";
                                lineStr += strSep + "<KAIKEI_NAME_KANA> ";
                            }
                            else
                            {
                                lineStr += strSep + "<KAIKEI_NAME>      " + buf_tnd.KAIKEI_NAME;
                                lineStr += strSep + "<KAIKEI_NAME2>     " + buf_tnd.KAIKEI_NAME;
                                lineStr += strSep + "<KAIKEI_NAME_KANA> " + buf_tnd.KAIKEI_NAME;
                            }
                            break;
                        // クーポンの場合
                        case 31:
                        case 51:
                        case 61:
                            if (buf_tnd.COUPON_CODE == null || buf_tnd.COUPON_CODE.Length <= 0)
                            {
                                lineStr += strSep + "<KAIKEI_NAME>      ";
                                lineStr += strSep + "<KAIKEI_NAME2>     ";
                                lineStr += strSep + "<KAIKEI_NAME_KANA> ";
                            }
                            else
                            {
                                lineStr += strSep + "<KAIKEI_NAME>      " + buf_tnd.KAIKEI_NAME;
                                lineStr += strSep + "<KAIKEI_NAME2>     " + buf_tnd.KAIKEI_NAME;
                                lineStr += strSep + "<KAIKEI_NAME_KANA> " + buf_tnd.KAIKEI_NAME;
                            }
                            break;
                        // 売掛の場合
                        case 41:
                            if (buf_tnd.TOKUISAKI_CODE == null || buf_tnd.TOKUISAKI_CODE.Length <= 0)
                            {
                                lineStr += strSep + "<KAIKEI_NAME>      ";
                                lineStr += strSep + "<KAIKEI_NAME2>     ";
                                lineStr += strSep + "<KAIKEI_NAME_KANA> ";
                            }
                            else
                            {
                                lineStr += strSep + "<KAIKEI_NAME>      " + buf_tnd.KAIKEI_NAME;
                                lineStr += strSep + "<KAIKEI_NAME2>     " + buf_tnd.KAIKEI_NAME;
                                lineStr += strSep + "<KAIKEI_NAME_KANA> " + buf_tnd.KAIKEI_NAME;
                            }
                            break;
                        // その他の場合全て出力する
                        default:
                            lineStr += strSep + "<KAIKEI_NAME>      " + buf_tnd.KAIKEI_NAME;
                            lineStr += strSep + "<KAIKEI_NAME2>     " + buf_tnd.KAIKEI_NAME;
                            lineStr += strSep + "<KAIKEI_NAME_KANA> " + buf_tnd.KAIKEI_NAME;
                            break;
                    }
                    lineStr += strSep + "<KAIKEI_SURYO>     " + buf_tnd.KAIKEI_QTY;
                    // Tendered and sales amounts take the return sign, like the detail amounts.
                    lineStr += strSep + "<KAIKEI_AZUKARI>   " + (buf_tnd.KAIKEI_AZUKARI * iZPlus).ToString("0");
                    lineStr += strSep + "<KAIKEI_URIAGE>    " + (buf_tnd.KAIKEI_URIAGE * iZPlus).ToString("0");
                    objSW.WriteLine(lineStr);

                }
            }

            // A commercial slip with no tender rows is still printed; the slip number is only
            // logged.
            if(iRCount == 0)
            {
                global.Set_Log("clsPosPrint", System.Reflection.MethodBase.GetCurrentMethod().Name, "◆◆◆◆◆　デバッグ情報　◆◆◆◆◆");
                global.Set_Log("clsPosPrint", System.Reflection.MethodBase.GetCurrentMethod().Name, "◆テンダー数0件エラー_DEN_No:" + cRegi.m_iDEN_No.ToString());
                global.Set_Log("clsPosPrint", System.Reflection.MethodBase.GetCurrentMethod().Name, "◆◆◆◆◆◆◆◆◆◆◆◆◆◆◆◆◆◆");
            }

            // ***フッターライン***
            lineStr = "---------+---------+---------+";
            objSW.WriteLine(lineStr);
            lineStr = "<<FOOTER>>";
            lineStr += strSep + "<STAFF_CODE>           " + cRegi.m_oRs合計.CREATE_STAFF;
            lineStr += strSep + "<STAFF_NAME>           " + cRegi.m_oRs合計.temp_CREATE_STAFF_NAME;

            lineStr += strSep + "<KYAKUSOU_CODE>        ";
            lineStr += strSep + "<KYAKUSOU_NAME>        ";

            // One customer per slip; the line count and item count are those of the lines not cancelled.
            lineStr += strSep + "<KYAKUSU>              " + "1";
            lineStr += strSep + "<GYOSU>                " + iGyosu;
            lineStr += strSep + "<TENSU>                " + iTensu;

            // Footer totals take the return sign, so a return prints its total, change and voucher
            // change as negatives.
            lineStr += strSep + "<AZUKARI>              " + (cRegi.m_oRs合計.AZUKARI_Gaku * iZPlus).ToString("0");
            lineStr += strSep + "<GOUKEI_GAKU>          " + (cRegi.m_oRs合計.Goukei_Kingaku_Komi * iZPlus).ToString("0");
            lineStr += strSep + "<TURI>                 " + (cRegi.m_oRs合計.TURI * iZPlus).ToString("0");
            lineStr += strSep + "<SYOHINKEN_TURI>       " + (cRegi.m_oRs合計.SYOHINKEN_TURI * iZPlus).ToString("0");
            lineStr += strSep + "<NEWARIBIKI_GAKU>      " + "0";
            lineStr += strSep + "<NEWARIBIKI_NAME>      ";
            // All of the total and tax go into the second tax-bracket slot; slots 1, 3, 4 and 5
            // are always written as 0.
            lineStr += strSep + "<ZEI_TAISYO_GAKU1>     " + "0";
            lineStr += strSep + "<ZEI_TAISYO_GAKU2>     " + (cRegi.m_oRs合計.Goukei_Kingaku_Komi * iZPlus).ToString("0");
            lineStr += strSep + "<ZEI_TAISYO_GAKU3>     " + "0";
            lineStr += strSep + "<ZEI_TAISYO_GAKU4>     " + "0";
            lineStr += strSep + "<ZEI_TAISYO_GAKU5>     " + "0";
            lineStr += strSep + "<ZEI_GAKU1>            " + "0";
            lineStr += strSep + "<ZEI_GAKU2>            " + (cRegi.m_oRs合計.Goukei_Kingaku_Zei * iZPlus).ToString("0");
            lineStr += strSep + "<ZEI_GAKU3>            " + "0";
            lineStr += strSep + "<ZEI_GAKU4>            " + "0";
            lineStr += strSep + "<ZEI_GAKU5>            " + "0";

            objSW.WriteLine(lineStr);


            // サービス金券適応
            if (cRegi.m_iサ券値引_LineNo > 0)
            {
                string strSK = "(サービス金券適応 %NAME%)";
                // Each service-voucher discount becomes one numbered FOOTER_WARIKOMI_LINE tag. All
                // of them are joined into lineStr and written by a single WriteLine after the
                // loop.
                for (int iLineNo = 0; iLineNo < cRegi.m_iサ券値引_LineNo; iLineNo++)
                {
                    string strSKName = " \\" + global.getKingaku(cRegi.m_oRsサ券値引[iLineNo].NEBIKI_GAKU.ToString());
                    string strSK1 = strSK.Replace("%NAME%", strSKName);

                    // The first pass discards the footer text still in lineStr; later passes
                    // append a separator. For two vouchers, this yields LINE1 and LINE2 on
                    // consecutive lines.
                    lineStr = (iLineNo == 0 ? "" : lineStr + strSep) + "<FOOTER_WARIKOMI_LINE" + ((iLineNo + 1)).ToString() + ">  " + strSK1;
                }
                objSW.WriteLine(lineStr);
            }
        }
        // Shop footer lines are printed only for the slip types that loaded them, matching the
        // CMHEADER block.
        if (bCommercial == true && bCommercialDataRead == true)
        {
            // ***フォーマット区切り線***
            lineStr = "---------+---------+---------+";
            objSW.WriteLine(lineStr);
            // ***フッター共通情報出力***
            lineStr = "<<CMFOOTER>>";
            lineStr += strSep + "<FOOTER_LINE1>  " + m_strFooter[0];
            lineStr += strSep + "<FOOTER_LINE2>  " + m_strFooter[1];
            lineStr += strSep + "<FOOTER_LINE3>  " + m_strFooter[2];
            lineStr += strSep + "<FOOTER_LINE4>  " + m_strFooter[3];
            lineStr += strSep + "<FOOTER_LINE5>  " + m_strFooter[4];


            objSW.WriteLine(lineStr);
        }

        objSW.Close();
        if (System.IO.File.Exists(buf_file) == true)
        {
            System.IO.File.Delete(buf_file);
        }
        // 出力ファイル移動
        System.IO.File.Move(strPath, buf_file);
        // 言語コードを戻す
        global.m_iLanguage = iSaveLanguage;

        //--------------------
        // 印刷終了待ち
        //--------------------
        if (m_bNoWait == false && strOutFile == null)
        {
            // Never waits when writing to strOutFile, because WaitPrinting and CheckResult only
            // look in m_strPath.
            WaitPrinting(ref msg);
            return CheckResult();
        }
        // 待ち不要の場合
        else
        {
            return true;
        }
    }

    /// <summary>
    /// Writes data as a raw dump job behind the printer-name and optional no-receipt tags. The job
    /// is published to ###_PRINT.DAT in the same way, but the call never waits and always returns
    /// true once the file is moved.
    /// </summary>
    public static bool DoPrint(string data, ref string msg)
    {
        //-------------------
        // プリンタアプリ未設定の場合どの処理にもいかない
        //-------------------
        if (System.String.Equals(global.m_sPrinterApp, "") == true)
        {
            return true;
        }
        //-------------------
        // ファイル出力設定
        //-------------------
        if (System.String.Equals(m_strPath, "") == true)
        {
            m_strPath = global.GetAppPath() + "\\Device\\";
        }
        ClearFile();

        string strPath = "";
        string buf_file = "";
        strPath = m_strPath + "###_PRINT.$$$";
        buf_file = m_strPath + "###_PRINT.DAT";

        // ***現行データ出力***
        System.Text.Encoding enc = System.Text.Encoding.GetEncoding(global.m_sEncoding);
        System.IO.StreamWriter objSW = new System.IO.StreamWriter(strPath, false, enc);

        string lineStr = "";
        // There is no null fallback here, so a null printer name prints a bare tag.
        lineStr = "<PRINTER_NAME>" + global.m_sPrinterName;
        objSW.WriteLine(lineStr);

        // ***レシートを発行しない***
        if (!global.m_bReceiptPrinterUse)
        {
            lineStr = "<TYPE_NORECEIPT>";
            objSW.WriteLine(lineStr);
        }

        // ***ダンプ書き出し***
        lineStr = "<TYPE_DUMP>";
        objSW.WriteLine(lineStr);
        // Environment.NewLine is first turned into "\n" so that data using either that separator
        // or bare "\n" splits into the same lines. Each piece is then rewritten with WriteLine,
        // which uses Environment.NewLine again.
        string[] buf_text = data.Replace(System.Environment.NewLine, "\n").Split('\n');
        for (int i = 0; i < buf_text.Length; i++)
        {
            objSW.WriteLine(buf_text[i]);
        }
        objSW.Close();
        if (System.IO.File.Exists(buf_file) == true)
        {
            System.IO.File.Delete(buf_file);
        }
        System.IO.File.Move(strPath, buf_file);
        // msg is never set and the result files are not checked, so success here only means the
        // job file was placed.
        return true;
    }

    //====================================================
    // 印字終了待ち
    //====================================================
    public static bool WaitPrinting(ref string msg)
    {
        // Polls the work folder every 200 ms for the result of the last job. It returns true when
        // ERROR.DAT (after reading its first line into msg) or OK.DAT appears, and false after
        // about ten seconds. The caller's thread is blocked the whole time.
        int sec = 0;
        string okFile = "";
        string errFile = "";

        okFile = m_strPath + "OK.DAT";
        errFile = m_strPath + "ERROR.DAT";
        while (true)
        {
            // The sleep comes before the first check, so even an immediate result takes at least
            // 200 ms.
            System.Threading.Thread.Sleep(200);
            // **** ERRORチェック ****
            if (System.IO.File.Exists(errFile))
            {
                // ERROR.DAT is checked first, so it wins when both files exist. It still returns
                // true here, which is why callers rely on CheckResult.
                msg = ReadErrorFile(errFile);
                break;
            }
            // **** OKチェック ****
            if (System.IO.File.Exists(okFile))
            {
                break;
            }
            // ***タイムアウト時***
            sec++;
            // sec counts completed sleeps; the loop gives up once it passes 50, after 51 sleeps or
            // roughly 10.2 seconds.
            if (sec > 50)
            {
                return false;
            }
            // ***結果待ち中の画面再描画***
            if (Form.ActiveForm != null)
            {
                // The wait blocks the calling thread, so the active form is repainted each turn to
                // keep it from looking frozen.
                Form.ActiveForm.Refresh();
            }
        }
        return true;
    }

    /// <summary>
    /// Deletes OK.DAT and ERROR.DAT from m_strPath so that the next wait only sees results for the
    /// job about to be written. It always returns true.
    /// </summary>
    public static bool ClearFile()
    {
        string okFile = "";
        string errFile = "";

        okFile = m_strPath + "OK.DAT";
        errFile = m_strPath + "ERROR.DAT";

        if (System.IO.File.Exists(okFile))
        {
            System.IO.File.Delete(okFile);
        }
        if (System.IO.File.Exists(errFile))
        {
            System.IO.File.Delete(errFile);
        }
        return true;
    }
    /// <summary>
    /// Loads the five header and five footer lines for the current shop from MST_POS_COMMERCIAL
    /// (COMMERCIAL_TYPE 1) into m_strHeader and m_strFooter. It returns false when no row is found,
    /// leaving both arrays cleared.
    /// </summary>
    private static bool LoadCommercial()
    {
        // 店舗の共通ヘッダ・フッタを取得
        string strSC;
        // Receives the query result; only row 0 and columns 0 to 9 are read.
        string[,] buf_mst = new string[128, 128];
        int iRecCount;

        // Cleared first, so text from an earlier call never survives a shop that has no row.
        Array.Clear(m_strHeader, 0, m_strHeader.Length);
        Array.Clear(m_strFooter, 0, m_strFooter.Length);

        strSC = "Select ";
        strSC += "  HEADER_LINE1";
        strSC += " ,HEADER_LINE2";
        strSC += " ,HEADER_LINE3";
        strSC += " ,HEADER_LINE4";
        strSC += " ,HEADER_LINE5";
        strSC += " ,FOOTER_LINE1";
        strSC += " ,FOOTER_LINE2";
        strSC += " ,FOOTER_LINE3";
        strSC += " ,FOOTER_LINE4";
        strSC += " ,FOOTER_LINE5";
        strSC += " From MST_POS_COMMERCIAL";
        strSC += " Where ";
        strSC = strSC + "     SHOP_ID   = " + global.m_iShopCode;
        strSC += " and COMMERCIAL_TYPE = 1";
        iRecCount = global.m_objDB.SQL_Select(strSC, buf_mst);

        // 対象データあり
        if (iRecCount > 0)
        {// データセット
            // Columns 0 to 4 are the header lines and 5 to 9 the footer lines, following the
            // SELECT order; when several rows match, only the first is used.
            for (int iLine = 0; iLine < 5; iLine++)
            {
                m_strHeader[iLine] = global.getStr(buf_mst[0, iLine]);
                m_strFooter[iLine] = global.getStr(buf_mst[0, 5 + iLine]);
            }
        }
        else
        {
            return false;
        }
        return true;
    }

    //チェック結果
    public static bool CheckResult()
    {
        // Returns true only when OK.DAT exists and ERROR.DAT does not. After a timeout neither
        // exists, so the result is false.
        bool ret = false;
        string okFile = "";
        string errFile = "";

        okFile = m_strPath + "OK.DAT";
        errFile = m_strPath + "ERROR.DAT";

        if (System.IO.File.Exists(okFile) == true)
        {
            ret = true;
        }
        if (System.IO.File.Exists(errFile) == true)
        {// エラーが出ていないかもチェック
            ret = false;
        }
        return ret;
    }

    //エラーファイルを読む
    public static string ReadErrorFile(string path)
    {
        // Returns the first line of the error file in the configured encoding. Any exception
        // yields an empty string, and an empty file yields null from ReadLine.
        string result = "";
        try
        {
            System.Text.Encoding enc = System.Text.Encoding.GetEncoding(global.m_sEncoding);
            System.IO.StreamReader r = new System.IO.StreamReader(path, enc);
            string buf = r.ReadLine();
            r.Close();
            result = buf;
        }
        catch (Exception)
        {
        }
        return result;
    }
    /// <summary>
    /// Shared by every method here; an empty value is replaced by the application path plus Device
    /// on the first print call.
    /// </summary>
    public static string m_strPath = "";        // バッチファイル出力ワークパス
    /// <summary>
    /// When true, DoPrint_Genkin and the queue form of DoPrint return true right after placing the
    /// job, without reading any result file.
    /// </summary>
    public static bool m_bNoWait = false;       // WaitPrint待ちをしない
    /// <summary>
    /// Five shop header lines and, below, five footer lines, filled by LoadCommercial and printed
    /// only for sales, receipt and training slips.
    /// </summary>
    static string[] m_strHeader = new string[5];
    static string[] m_strFooter = new string[5];
}
