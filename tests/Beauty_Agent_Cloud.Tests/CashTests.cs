/*
 * Drives the cash deposit and withdrawal forms by clicking their own buttons against a fresh
 * database for each test. Setup seeds one deposit reason (7, Change), one withdrawal reason (3,
 * Stock) and the business day, then reloads the masters. AnswerPrinter acts as the printer program
 * on a background task, and each test checks the slip, cash and journal rows, the print text and
 * the drawer file. Because global is static, each test rebuilds the state it needs.
 */
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;
using Xunit;
using static TestEnv;

// Cash in / cash out (frm現金_入金, frm現金_出金, cls現金管理) through the forms' own buttons.
public class CashTests
{
    static string Setup()
    {
        string dir = TestEnv.NewDatabase();
        DeviceFolder();
        global.m_sPrinterApp = "printer";
        global.m_objDB.SQL_Execute("insert into MST_POS_NYUKIN (SHOP_ID, NYUKIN_KUBUN, NYUKIN_KUBUN_NAME) values (1, 7, 'Change')");
        global.m_objDB.SQL_Execute("insert into MST_POS_SYUKKIN (SHOP_ID, SYUKKIN_KUBUN, SYUKKIN_KUBUN_NAME) values (1, 3, 'Stock')");
        global.Set_DB_INI("SYSTEM", "EOD_DATE", "2026/12/15");
        global.Set_DB_INI("SYSTEM", "EOD_NO", "5");
        // cMST is created only once, since global is shared, but it is reloaded every time so it
        // matches the new database's rows.
        if (global.cMST == null) global.cMST = new clsMST();
        global.cMST.Load_MST_TERM();
        global.cMST.Load_MST_POS_NYUKIN();
        global.cMST.Load_MST_POS_SYUKKIN();
        return dir;
    }

    // Stands in for the printer program: answers the print file with OK.DAT holding one journal line.
    static Task<string> AnswerPrinter(string dir)
    {
        return Task.Run(() =>
        {
            string dat = dir + "Device/###_PRINT.DAT";
            // This waits at most 150 × 100 ms = 15 s; if the file never appears it returns "", so
            // the Contains checks fail instead of hanging.
            for (int i = 0; i < 150 && !File.Exists(dat); i++) Thread.Sleep(100);
            if (!File.Exists(dat)) return "";
            string text = File.ReadAllText(dat, Encoding.GetEncoding(global.m_sEncoding));
            // The single line written here is the journal the register stores, which is why the
            // deposit test expects exactly one TRAN_POS_E_JNL row.
            File.WriteAllText(dir + "Device/OK.DAT", "JOURNAL\r\n");
            return text;
        });
    }

    static string[,] Row(string sql)
    {
        // Row fails unless exactly one row matches, so a duplicate slip would fail the test.
        string[,] g = new string[10, 10];
        Assert.Equal(1, global.m_objDB.SQL_Select(sql, g));
        return g;
    }

    static int Count(string table)
    {
        string[,] g = new string[1, 1];
        global.m_objDB.SQL_Select("select count(*) from " + table, g);
        return int.Parse(g[0, 0]);
    }

    [Fact]
    public void Deposit_WritesSlipCashRecordJournal_PrintsAndOpensDrawer()
    {
        string dir = Setup();
        Task<string> printer = AnswerPrinter(dir);
        frm現金_入金 f = new frm現金_入金();
        f.Show();
        // The amount is 1 × 10000 + 5 × 1000 + 1 × 5 = 15005, which gives NOTE1000_KINGAKU 5000
        // and KINGAKU 15005 below.
        Click(f, "button_Plus1_10000");
        Click(f, "button_Plus5_1000");
        Click(f, "button_Plus1_5");
        Assert.False(Ctl(f, "Btn_登録").Visible);      // no type chosen yet
        Click(f, "button_Kubun1");
        Assert.True(Ctl(f, "Btn_登録").Visible);
        Click(f, "Btn_登録");

        string[,] ttl = Row("select DEN_NO, EOD_NO from TRAN_POS_TTL where KUBUN = 43");
        // On a fresh database the first slip is 1, and EOD_NO 5 comes from Setup.
        Assert.Equal(new[] { "1", "5" }, new[] { ttl[0, 0], ttl[0, 1] });
        string[,] g = Row("select DEN_NO, RIYUU_CODE, NOTE10000_SURYO, NOTE1000_SURYO, NOTE1000_KINGAKU, COIN5_SURYO, KINGAKU from TRAN_POS_GENKIN where KUBUN = 43");
        // RIYUU_CODE 7 is the Change reason seeded in Setup.
        Assert.Equal(new[] { "1", "7", "1", "5", "5000", "1", "15005" }, new[] { g[0, 0], g[0, 1], g[0, 2], g[0, 3], g[0, 4], g[0, 5], g[0, 6] });
        string print = printer.Result;
        Assert.Contains("<TYPE_GENKIN_NYUUKIN>", print);
        Assert.Contains("<NYUUKIN_NAME>  Change", print);
        // The expected CRLF is turned into Environment.NewLine, because the print text uses the
        // platform's line ending.
        Assert.Contains("<<GOUKEI>>\r\n<KINGAKU>            15005".Replace("\r\n", System.Environment.NewLine), print);
        Assert.Equal(1, Count("TRAN_POS_E_JNL"));
        Assert.True(File.Exists(dir + "Device/###_DRAWER_OPEN.DAT"));
        Assert.True(f.IsDisposed);
    }

    [Fact]
    public void Withdrawal_TakesNextSlipNumber_AndWritesKubun42()
    {
        string dir = Setup();
        // With DEN_No at 41, the next slip is 42, and the setting is then updated to 42.
        global.Set_DB_INI("SYSTEM", "DEN_No", "41");
        Task<string> printer = AnswerPrinter(dir);
        frm現金_出金 f = new frm現金_出金();
        f.Show();
        Click(f, "button_Kubun1");
        // The amount is 10 × 100 + 1 × 50 = 1050.
        Click(f, "button_Plus10_100");
        Click(f, "button_Plus1_50");
        Click(f, "Btn_登録");

        Assert.Equal("42", Row("select DEN_NO from TRAN_POS_TTL where KUBUN = 42")[0, 0]);
        string[,] g = Row("select DEN_NO, RIYUU_CODE, COIN100_SURYO, COIN50_KINGAKU, KINGAKU from TRAN_POS_GENKIN where KUBUN = 42");
        Assert.Equal(new[] { "42", "3", "10", "50", "1050" }, new[] { g[0, 0], g[0, 1], g[0, 2], g[0, 3], g[0, 4] });
        string print = printer.Result;
        Assert.Contains("<TYPE_GENKIN_COMMENT> Stock", print);
        Assert.Contains("<TYPE_GENKIN_SYUKKIN>", print);
        Assert.Contains("<DEN_NO>        42", print);
        Assert.Equal(42, global.Get_DB_INI_Int("SYSTEM", "DEN_No"));
    }

    [Fact]
    public void Deposit_WhoseCashRecordFailsToSave_IsShown()
    {
        string dir = Setup();
        Task<string> printer = AnswerPrinter(dir);
        global.m_objDB.SQL_Execute("drop table TRAN_POS_GENKIN");   // a database error on the cash record
        frm現金_入金 f = new frm現金_入金();
        f.Show();
        Click(f, "button_Kubun1");
        Click(f, "button_Plus1_10000");
        List<Form> shown = new List<Form>();
        // AnswerYes collects every message form shown, and Assert.Single requires exactly one.
        using (AnswerYes(shown)) Click(f, "Btn_登録");
        Assert.Single(shown);
        Assert.Contains("<TYPE_GENKIN_NYUUKIN>", printer.Result);
    }

    [Fact]
    public void Cancel_WritesNothing()
    {
        string dir = Setup();
        frm現金_入金 f = new frm現金_入金();
        f.Show();
        Click(f, "button_Kubun1");
        Click(f, "button_Plus1_10000");
        // Cancel has to dispose the form without adding rows or writing a print file.
        Click(f, "Btn_キャンセル");

        Assert.True(f.IsDisposed);
        Assert.Equal(0, Count("TRAN_POS_TTL"));
        Assert.Equal(0, Count("TRAN_POS_GENKIN"));
        Assert.False(File.Exists(dir + "Device/###_PRINT.DAT"));
    }
}
