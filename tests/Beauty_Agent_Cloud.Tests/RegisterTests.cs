/*
 * Rings up sales on the register form with POS_Device.exe running from the program folder. Each
 * test then checks the database rows, the slip text written under Device/receipts and the customer
 * display file. Open builds a fresh database with one department, two items, a staff member, a
 * reason and a customer, starts POS_Device.exe, opens the form and picks the staff member and the
 * department. xUnit makes a new instance for each test and calls Dispose afterwards, which kills
 * that test's process. Sale and Other drive the tender and the その他 menu, and both return the
 * newest slip through Printed.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using Xunit;
using static TestEnv;

// Sales registration (frm売上登録 with clsRegi, clsPosPrint, clsPosDrawer) through the screen's own buttons.
public class RegisterTests : IDisposable
{
    /// <summary>
    /// The program folder returned by NewDatabase; paths are joined to it by concatenation.
    /// </summary>
    string m_sDir;
    /// <summary>
    /// Started in Open and killed in Dispose.
    /// </summary>
    Process m_oPrinter;

    frm売上登録 Open(string sUSER_ID = "")
    {
        m_sDir = TestEnv.NewDatabase();
        DeviceFolder();
        // the printer stand-in (stubs/POS_Device) in the program folder, as Program.Main starts it
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "POS_Device.exe"), m_sDir + "POS_Device.exe");
        // With UseShellExecute off, the executable is started directly from the program folder.
        m_oPrinter = Process.Start(new ProcessStartInfo(m_sDir + "POS_Device.exe") { UseShellExecute = false });
        global.m_sPrinterApp = "POS_Device.exe";
        // Real-time export stays off unless a test turns it on.
        global.m_sRealTRAN_FLG = "";
        foreach (string sql in new[] {
            "insert into MST_POS_BUMON (SHOP_ID, BUMON_ID, BUMON_NAME, DISPLAY_NO) values (1, 10, 'Hair', 1)",
            "insert into MST_POS_ITEM (SHOP_ID, ITEM_CODE, PLU_CODE, PLU_NAME, PLU_NAME_PRIN, BUMON_ID, BAIKA_KOMI, DISPLAY_NO, SAGYOU_POINT) values (1, 101, '101', 'Cut', 'Cut', 10, 3300, 1, 2)",
            "insert into MST_POS_ITEM (SHOP_ID, ITEM_CODE, PLU_CODE, PLU_NAME, PLU_NAME_PRIN, BUMON_ID, BAIKA_KOMI, DISPLAY_NO, SAGYOU_POINT) values (1, 102, '102', 'Color', 'Color', 10, 5500, 2, 3)",
            "insert into MST_STAFF (STAFF_ID, STAFF_NAME, DELETE_FLG) values (5, 'Hanako', 0)",
            "insert into MST_RIYU (SHOP_ID, RIYU_TYPE, RIYU_CODE, RIYU_NAME, DISPLAY_NO) values (1, 1, 3, 'Mistake', 1)",
            "insert into MST_USER (USER_ID, USER_NAME, RANK1) values (7, 'Suzuki', 2)" })
        {
            // The SQL is the assert message, so a failing seed row names its own statement.
            Assert.True(global.m_objDB.SQL_Execute(sql), sql);
        }
        // The business day 2026/12/15 reappears as 20261215 in the export file name checked in
        // RealTimeExport_WritesTheSavedSlip.
        global.Set_DB_INI("SYSTEM", "EOD_DATE", "2026/12/15");
        global.Set_DB_INI("SYSTEM", "EOD_NO", "5");
        // A new clsMST is loaded after seeding, so its masters include the rows just inserted.
        global.cMST = new clsMST();
        global.cMST.Load_MST_ALL();

        frm売上登録 f = new frm売上登録();
        f.m_sUSER_ID = sUSER_ID;   // as global.Show_売上登録 opens it for a customer
        f.Show();
        ((ComboBox)Ctl(f, "combo_担当者")).SelectedIndex = 0;
        // Choosing department 10 makes Btn_商品01 ring up Cut and Btn_商品02 ring up Color, matching
        // their DISPLAY_NO 1 and 2.
        Click(f, "Btn_部門01");
        return f;
    }

    public void Dispose()
    {
        m_oPrinter.Kill();
    }

    static string[] Lines(string text)
    {
        // Trailing line breaks are trimmed first, so a final newline adds no empty element; blank
        // lines in the middle are kept.
        return text.TrimEnd('\r', '\n').Split(new[] { "\r\n", "\n" }, StringSplitOptions.None);
    }

    // The text of the last slip that the stand-in printed
    string Printed()
    {
        // Max picks the last file name in string order, so this relies on slip file names sorting
        // in printing order.
        return File.ReadAllText(Directory.GetFiles(m_sDir + "Device/receipts").Max());
    }

    static string[,] Rows(string sql, int count)
    {
        // A fixed 10×10 grid is enough for these queries. The number SQL_Select returns is the row
        // count, which is asserted.
        string[,] g = new string[10, 10];
        Assert.Equal(count, global.m_objDB.SQL_Select(sql, g));
        return g;
    }

    // Cut 3300 + Color 5500 = 8800, paid in cash with the tender keys
    string Sale(frm売上登録 f, params string[] tender)
    {
        Click(f, "Btn_商品01", "Btn_商品02");
        // With no tender keys, 現計 alone settles the sale, which is how the void and receipt tests
        // make slip 1.
        Click(f, tender);
        Click(f, "CBtn_T_現計");
        return Printed();
    }

    // The slip number on the tenkey, then the その他 menu
    string Other(frm売上登録 f, string item)
    {
        // Ten-key 1 enters slip number 1 before the menu item acts on it.
        Click(f, "CBtn_Ten_1", "CBtn_その他");
        ToolStripItem mnu = Ctl(f, "CBtn_その他").ContextMenuStrip.Items.Cast<ToolStripItem>().First(m => m.Text == item);
        // An item with a submenu is replaced by its first entry.
        if (mnu is ToolStripMenuItem && ((ToolStripMenuItem)mnu).DropDownItems.Count > 0) mnu = ((ToolStripMenuItem)mnu).DropDownItems[0];
        mnu.PerformClick();
        return Printed();
    }

    [Fact]
    public void CashSale_WithChange_SavesPrintsJournalsAndShowsDisplay()
    {
        frm売上登録 f = Open("7");
        // At 10%, the 8800 total includes 800 tax: 8800×10/110=800, leaving 8000 before tax, as
        // the TTL row expects.
        global.m_iTAX_RATE = 10;            // TAX_RATE in the settings (the shipped file says 8)
        Assert.Equal("Suzuki", Ctl(f, "txt_USER_NAME").Text);
        // Tendering 10000 against 8800 leaves 1200 change.
        string print = Sale(f, "CBtn_T_10000");

        string[,] ttl = Rows("select KUBUN, ITEM_GYOUSU, GOUKEI_KINGAKU_KOMI, AZUKARI_GAKU, TURI, MAIN_STAFF_ID, USER_ID, USER_NAME, GOUKEI_KINGAKU_NUKI, GOUKEI_KINGAKU_ZEI from TRAN_POS_TTL where DEN_NO=1", 1);
        Assert.Equal(new[] { "1", "2", "8800", "10000", "1200", "5", "7", "Suzuki", "8000", "800" }, Enumerable.Range(0, 10).Select(i => ttl[0, i]));
        string[,] item = Rows("select PLU_NAME, KINGAKU_KOMI, WORK_STAFF_ID from TRAN_POS_ITEM where DEN_NO=1 order by LINE_NO", 2);
        Assert.Equal("Cut", item[0, 0]);
        Assert.Equal("5500", item[1, 1]);
        Assert.Equal("5", item[1, 2]);
        string[,] kaikei = Rows("select KAIKEI_NAME, KAIKEI_AZUKARI, KAIKEI_URIAGE, GENKIN_TURI from TRAN_POS_KAIKEI where DEN_NO=1", 1);
        Assert.Equal(new[] { "現金", "10000", "8800", "1200" }, Enumerable.Range(0, 4).Select(i => kaikei[0, i]));
        // the journal holds the lines that the printer printed
        string[] jnl = Lines(print);
        string[,] rows = new string[200, 1];
        // The journal must hold exactly as many rows as the slip has lines, and each row must
        // match its line in order.
        Assert.Equal(jnl.Length, global.m_objDB.SQL_Select("select LINE_STRING from TRAN_POS_E_JNL where DEN_NO=1 order by LINE_NO", rows));
        Assert.Equal(jnl, Enumerable.Range(0, jnl.Length).Select(i => rows[i, 0]));

        Assert.Contains("<TYPE_URIAGE>", print);
        Assert.Contains("<TURI>                 1200", print);
        // the customer display got the same format, ended with the payment
        string disp = File.ReadAllText(m_sDir + "###_CDISPLAY.DAT", Encoding.GetEncoding(global.m_sEncoding));
        Assert.Contains("<<KAIKEI>>", disp);
        Assert.Contains("<PLU_NAME>         Color", disp);
        Assert.False(File.Exists(m_sDir + "WRITING.txt"));
        // a new slip, without the customer
        Assert.Equal("0", Ctl(f, "Label_合計").Text);
        Assert.Equal("", Ctl(f, "txt_USER_ID").Text);
        // After the sale the form starts an empty slip, and the slip counter stands at 1.
        Assert.Equal(1, global.Get_DB_INI_Int("SYSTEM", "DEN_No"));
        f.Close();
    }

    [Fact]
    public void CancelledLine_IsLeftOutOfTheTotalAndTheCount()
    {
        frm売上登録 f = Open();
        // Four lines total 3300+5500+3300+5500=17600. Cancelling row 0, a Cut, leaves 14,300 and
        // three counted lines.
        Click(f, "Btn_商品01", "Btn_商品02", "Btn_商品01", "Btn_商品02");
        ((ListView)Ctl(f, "ListView_明細")).Items[0].Selected = true;
        Click(f, "Btn_明細_行取消");
        Assert.Equal("14,300", Ctl(f, "Label_合計").Text);
        Assert.Contains("<TENSU>                3", File.ReadAllText(m_sDir + "###_CDISPLAY.DAT", Encoding.GetEncoding(global.m_sEncoding)));
        Click(f, "CBtn_T_現計");
        string print = Printed();
        Assert.Contains("<DELETE_FLG>       ON", print);
        Assert.Contains("<GYOSU>                3", print);
        Assert.Contains("<TENSU>                3", print);

        string[,] ttl = Rows("select ITEM_GYOUSU, GOUKEI_KINGAKU_KOMI from TRAN_POS_TTL where DEN_NO=1", 1);
        Assert.Equal("3", ttl[0, 0]);
        Assert.Equal("14300", ttl[0, 1]);
        // The cancelled line is still saved, with LINE_DELETE_FLG set on one of the two Cut rows.
        Assert.Equal("1", Rows("select sum(LINE_DELETE_FLG) from TRAN_POS_ITEM where DEN_NO=1 and PLU_NAME='Cut'", 1)[0, 0]);
        f.Close();
    }

    [Fact]
    public void ShortPayment_IsNotSaved()
    {
        frm売上登録 f = Open();
        // Tendering 5000 against 8800 leaves −3800, shown in Label_釣り. The sale must not be saved
        // or printed.
        Click(f, "Btn_商品01", "Btn_商品02", "CBtn_T_5000", "CBtn_T_現計");
        Assert.Equal("-3,800", Ctl(f, "Label_釣り").Text);
        Rows("select DEN_NO from TRAN_POS_TTL", 0);
        Assert.False(File.Exists(m_sDir + "Device/###_PRINT.DAT"));
        f.Close();
    }

    [Fact]
    public void FailedSave_IsShownWithTheSlip()
    {
        frm売上登録 f = Open();
        global.m_objDB.SQL_Execute("drop table TRAN_POS_KAIKEI");   // a database error on the payment rows
        List<Form> shown = new List<Form>();
        Click(f, "Btn_商品01");
        using (AnswerYes(shown)) Click(f, "CBtn_T_現計");
        // Exactly one message is shown for the failed save.
        Assert.Single(shown);
        Assert.Equal(1, global.Get_DB_INI_Int("SYSTEM", "DEN_No"));   // the number stays used: the slip's other rows are written
        f.Close();
    }

    [Fact]
    public void Void_OfASavedSlip_WithReason()
    {
        frm売上登録 f = Open();
        Sale(f);
        string print = Other(f, "レジマイナス");

        string[,] ttl = Rows("select KUBUN, MOTO_DEN_NO, GOUKEI_KINGAKU_KOMI from TRAN_POS_TTL where DEN_NO=2", 1);
        // The void is slip 2 with KUBUN 3, pointing back at slip 1 through MOTO_DEN_NO and
        // carrying its full 8800.
        Assert.Equal(new[] { "3", "1", "8800" }, Enumerable.Range(0, 3).Select(i => ttl[0, i]));
        string[,] moto = Rows("select REGMINUS_FLG, LINE_DELETE_ID, LINE_DELETE_RIYU from TRAN_POS_TTL where DEN_NO=1", 1);
        // The original slip is marked as voided, with reason code 3 and the reason's name.
        Assert.Equal(new[] { "1", "3", "Mistake" }, Enumerable.Range(0, 3).Select(i => moto[0, i]));
        Assert.Contains("<TYPE_REGMINUS>", print);
        Assert.Equal("1", One("select count(*) from TRAN_POS_E_JNL where DEN_NO=2 and LINE_STRING='<TYPE_REGMINUS>'"));
        f.Close();
    }

    [Fact]
    public void VoidAndReceipt_WhoseCopyFailsToSave_AreShownAndNotPrinted()
    {
        frm売上登録 f = Open();
        Sale(f);
        // a database error on the copied payment rows
        global.m_objDB.SQL_Execute("create trigger FAIL before insert on TRAN_POS_KAIKEI begin select raise(fail, 'disk full'); end");
        List<Form> shown = new List<Form>();
        using (AnswerYes(shown))
        {
            Other(f, "レジマイナス");
            Other(f, "領収書");
        }
        Assert.Equal(new[] { "frmError", "frmError" }, shown.Select(m => m.GetType().Name));
        // Neither the void nor the receipt adds a slip file.
        Assert.Single(Directory.GetFiles(m_sDir + "Device/receipts"));   // the sale's slip only
        f.Close();
    }

    [Fact]
    public void Receipt_ForASavedSlip()
    {
        frm売上登録 f = Open();
        Sale(f);
        string print = Other(f, "領収書");

        string[,] ttl = Rows("select KUBUN, MOTO_DEN_NO, GOUKEI_KINGAKU_KOMI from TRAN_POS_TTL where DEN_NO=2", 1);
        // A receipt is slip 2 with KUBUN 20, copying slip 1's total, and slip 1 gets RYOSYUSYO_FLG
        // set.
        Assert.Equal(new[] { "20", "1", "8800" }, Enumerable.Range(0, 3).Select(i => ttl[0, i]));
        Assert.Equal("1", Rows("select RYOSYUSYO_FLG from TRAN_POS_TTL where DEN_NO=1", 1)[0, 0]);
        Assert.Contains("<TYPE_RYOSYUSYO>", print);
        Assert.Contains("<PLU_NAME>         Cut", print);
        f.Close();
    }

    [Fact]
    public void RealTimeExport_WritesTheSavedSlip()
    {
        frm売上登録 f = Open();
        global.m_sRealTRAN_FLG = "1";
        global.m_sRealTRAN_DIR = m_sDir + "TRAN" + Path.DirectorySeparatorChar;
        string print = Sale(f);

        // Blank lines are dropped before the record types are compared.
        string[] lines = File.ReadAllLines(global.m_sRealTRAN_DIR + "TRAN_0001_01_20261215_000001.dat").Where(l => l != "").ToArray();
        // The first tab-separated field is the record type; six header records come first,
        // including two H4 records.
        Assert.Equal(new[] { "H0", "H1", "H2", "H4", "H4", "H5" }, lines.Take(6).Select(l => l.Split('\t')[0]));
        // Field 10 of the seventh record carries the journal's second printed line.
        Assert.Equal(Lines(print)[1], lines[6].Split('\t')[10]);      // the journal's second line
        Assert.Contains("\t8800\t", lines[1]);
        global.m_sRealTRAN_FLG = "";
        f.Close();
    }
}
