/*
 * Opens screens and external tools for the customer and sales forms. Show_Screen runs each form
 * modally and disposes it when it closes, while the helpers set fields or call a load method
 * before showing it. Get_顧客一覧 supplies customer rows, either the single customer with the given ID
 * or the rows held by an open customer-search form, and both the A4 print preview and the mail
 * launch use it. Show_WWW_HELP and Show_ImageFile get URLs and files through Start_Shell or a
 * modeless image window.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Windows.Forms;
using Beauty_Agent_Private_Cloud;

/// <summary>
/// global が開く画面（顧客画面・メニューのボタンから）。
/// </summary>
static partial class global
{
    static void Show_Screen(Form frm, Form frmScreen)
    {
        // The form is disposed once ShowDialog returns, so callers may read only its fields
        // afterwards.
        using (frmScreen)
        {
            frmScreen.ShowDialog(frm);
        }
    }

    // 顧客検索を選択モードで開き、呼出で選ばれた USER_ID を返す（選ばれなければ sUSER_ID のまま）
    public static string Show_DM顧客検索(Form frm, string sUSER_ID)
    {
        frm顧客検索 frmScreen = new frm顧客検索();
        // Select mode 1 is set before showing, so the search form can hand a choice back through
        // m_sUSER_ID.
        frmScreen.m_iSELECT_MODE = 1;
        frmScreen.m_sUSER_ID = sUSER_ID;
        Show_Screen(frm, frmScreen);
        // The field is read after Show_Screen has disposed the form; it holds the initial ID if
        // nothing was chosen.
        return frmScreen.m_sUSER_ID;
    }

    public static void Show_売上登録(Form frm, string sUSER_ID)
    {
        frm売上登録 frmScreen = new frm売上登録();
        frmScreen.m_sUSER_ID = sUSER_ID;
        Show_Screen(frm, frmScreen);
    }

    // 来店履歴の行から：その日の伝票の明細
    public static void Show_過去売上明細参照(Form frm, string sEOD_DATE, string sDEN_NO)
    {
        frm履歴参照 frmScreen = new frm履歴参照();
        frmScreen.Set_過去売上明細(sEOD_DATE, sDEN_NO);
        Show_Screen(frm, frmScreen);
    }

    // 旧データの来店履歴の行から：変換元DBの伝票
    public static void Show_過去売上明細参照OLD(Form frm, string sDATE, string sReceiptID)
    {
        frm履歴参照 frmScreen = new frm履歴参照();
        frmScreen.Set_過去売上明細OLD(sDATE, sReceiptID);
        Show_Screen(frm, frmScreen);
    }

    public static void Show_顧客施術カルテ(Form frm, string sUSER_ID)
    {
        frm履歴参照 frmScreen = new frm履歴参照();
        frmScreen.Set_施術カルテ(sUSER_ID);
        Show_Screen(frm, frmScreen);
    }

    public static void Show_受付管理(Form frm, string sUSER_ID)
    {
        // An empty ID stops here with a message, before the reception screen is created.
        if (sUSER_ID == "")
        {
            Show_ErrorMessage(frm, new frmError(), "まずお客様IDを確定して下さい。");
            return;
        }
        Show_Screen(frm, new frm受付管理(sUSER_ID));
    }

    public static void Show_コメント管理(Form frm, string sFIELD_NAME)
    {
        Show_Screen(frm, new frmコメント管理(sFIELD_NAME));
    }

    public static void Show_カスタム項目編集(Form frm, string sName)
    {
        Show_Screen(frm, new frmカスタム項目編集(sName));
    }

    // 顧客の一覧（顧客IDがあればその顧客、無ければ顧客検索の検索結果）
    static List<string[]> Get_顧客一覧(Form frm, string sUSER_ID)
    {
        List<string[]> lstUser = new List<string[]>();
        if (sUSER_ID != "")
        {
            // The single-row buffer takes the eight MST_USER columns, in the same order as the
            // print headers.
            string[,] sData = new string[1, 8];
            if (m_objDB.SQL_Select("Select USER_ID, USER_NAME, USER_NAME_KANA, TEL1, MAIL1, ZIP_CODE, ADDRESS1, ADDRESS2 From MST_USER Where USER_ID=@p0",
                sData, new clsStr().GetVal(sUSER_ID)) > 0)
            {
                lstUser.Add(new string[] { sData[0, 0], sData[0, 1], sData[0, 2], sData[0, 3], sData[0, 4], sData[0, 5], sData[0, 6], sData[0, 7] });
            }
        }
        else if (frm is frm顧客検索)
        {
            frm顧客検索 frmSearch = (frm顧客検索)frm;
            for (int i = 0; i < frmSearch.m_iRS_Count; i++)
            {
                // Search rows have five fields taken from result columns 1, 2, 3, 4 and 6, so
                // index 4 is the one used as the mail address.
                lstUser.Add(new string[] { frmSearch.m_sRS[i, 1], frmSearch.m_sRS[i, 2], frmSearch.m_sRS[i, 3], frmSearch.m_sRS[i, 4], frmSearch.m_sRS[i, 6] });
            }
        }
        return lstUser;
    }

    // A4 の印刷プレビュー
    public static void Show_Print_A4(Form frm, string sUSER_ID)
    {
        string[] sHeader = { "顧客ID", "氏名", "シメイ", "電話", "メール", "郵便番号", "住所", "" };
        List<string> lstLine = new List<string>();
        foreach (string[] sUser in Get_顧客一覧(frm, sUSER_ID))
        {
            // A search list prints one line per customer with its fields joined by two spaces; a
            // single customer prints one labelled line per field.
            if (sUSER_ID == "")
            {
                lstLine.Add(string.Join("  ", sUser));
                continue;
            }
            for (int j = 0; j < sUser.Length; j++)
            {
                lstLine.Add(sHeader[j] + "  " + sUser[j]);
            }
        }
        if (lstLine.Count == 0)
        {
            Show_MSG(frm, new frmMsg(), "印刷するデータがありません");
            return;
        }

        int iLine = 0;
        using (Font font = new Font(frm.Font.FontFamily, 10))
        using (PrintDocument doc = new PrintDocument())
        using (PrintPreviewDialog dlg = new PrintPreviewDialog())
        {
            doc.DocumentName = "顧客情報";
            // Sizes are in hundredths of an inch, so 827 × 1169 is A4, about 8.27 × 11.69 inches.
            doc.DefaultPageSettings.PaperSize = new PaperSize("A4", 827, 1169);
            // The line counter is shared by all pages, and resetting it here lets the preview
            // render the document again from the first line.
            doc.BeginPrint += delegate { iLine = 0; };
            doc.PrintPage += delegate (object sender, PrintPageEventArgs e)
            {
                float y = e.MarginBounds.Top;
                // Line pitch is the font height plus 4; the title and a blank line take the first
                // two pitches of each page.
                float h = font.GetHeight(e.Graphics) + 4;
                e.Graphics.DrawString("顧客情報  " + DateTime.Now.ToString("yyyy/MM/dd"), font, Brushes.Black, e.MarginBounds.Left, y);
                y += h * 2;
                // Lines are drawn until the next one would pass the bottom margin, and the
                // remaining lines go to the next page.
                while (iLine < lstLine.Count && y + h <= e.MarginBounds.Bottom)
                {
                    e.Graphics.DrawString(lstLine[iLine], font, Brushes.Black, e.MarginBounds.Left, y);
                    y += h;
                    iLine++;
                }
                e.HasMorePages = iLine < lstLine.Count;
            };
            dlg.Document = doc;
            try
            {
                dlg.ShowDialog(frm);
            }
            catch (Exception ex)
            {
                Set_Log("global", "Show_Print_A4", ex.Message);
                Show_ErrorMessage(frm, new frmError(), "印刷できませんでした。\n" + ex.Message);
            }
        }
    }

    // メールソフトへ（複数なら BCC）
    public static void Show_Mail_Edit(Form frm, string sUSER_ID)
    {
        List<string> lstMail = new List<string>();
        foreach (string[] sUser in Get_顧客一覧(frm, sUSER_ID))
        {
            // Customers with no address are skipped.
            if (!string.IsNullOrEmpty(sUser[4])) lstMail.Add(sUser[4]);
        }
        if (lstMail.Count == 0)
        {
            Show_MSG(frm, new frmMsg(), "メールアドレスがありません");
            return;
        }
        // One address gives mailto:address; several give mailto:?bcc=a,b, so recipients cannot see
        // each other.
        Start_Shell(frm, lstMail.Count == 1 ? "mailto:" + lstMail[0] : "mailto:?bcc=" + string.Join(",", lstMail.ToArray()),
            "メールソフトを起動できませんでした");
    }

    public static void Show_ImageFile(string sPath)
    {
        Form frm = new Form();
        PictureBox pic = new PictureBox();
        frm.Text = Path.GetFileName(sPath);
        frm.ClientSize = new Size(800, 600);
        pic.Dock = DockStyle.Fill;
        pic.SizeMode = PictureBoxSizeMode.Zoom;
        pic.Image = CreateImage(sPath);
        frm.Controls.Add(pic);
        // The window is modeless, so the image is disposed when the window closes rather than when
        // this method returns.
        frm.FormClosed += delegate { pic.Image.Dispose(); };
        Set_CommonStyle(frm);
        frm.Show();
    }

    // ヘルプ：DB の設定 SYSTEM / HELP_URL のアドレスにキーを付けてブラウザで開く
    public static void Show_HELP_Proc(Form frm, string sKey, string sOption)
    {
        // When no key is given, the calling form's Name is used as the help key.
        Show_WWW_HELP(sKey != "" ? sKey : frm.Name);
    }

    public static void Show_WWW_HELP(string sKey)
    {
        string sUrl = Get_DB_INI("SYSTEM", "HELP_URL");
        if (sUrl == "")
        {
            Show_MSG(null, new frmMsg(), "ヘルプのアドレスが設定されていません");
            return;
        }
        // The key is URL-escaped and appended directly to the configured address.
        Start_Shell(null, sUrl + Uri.EscapeDataString(sKey), "ブラウザを起動できませんでした");
    }

    // 関連付けられたプログラムで開く（Unix では xdg-open にアドレスを渡す）
    static void Start_Shell(Form frm, string sUrl, string sErrMsg)
    {
        try
        {
            // On Unix the URL is passed in quotes to xdg-open; elsewhere the shell opens it with
            // its associated program.
            if (Environment.OSVersion.Platform == PlatformID.Unix)
                Process.Start(new ProcessStartInfo("xdg-open", "\"" + sUrl + "\"") { UseShellExecute = false });
            else
                Process.Start(new ProcessStartInfo(sUrl) { UseShellExecute = true });
        }
        catch (Exception ex)
        {
            // Failures are logged with the URL and shown with the caller's message instead of
            // being thrown.
            Set_Log("global", "Start_Shell", sUrl + " " + ex.Message);
            Show_ErrorMessage(frm, new frmError(), sErrMsg);
        }
    }
}
