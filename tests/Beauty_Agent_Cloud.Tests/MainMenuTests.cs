using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Threading.Tasks;
using System.Windows.Forms;
using Xunit;
using static TestEnv;

// The start (Program.Main) up to the main menu, the menu's buttons, the closing check, clsSNTP, the
// licence screen's refusals and the backup.
public class MainMenuTests
{
    // Closes every form but `keep` (and global's dimmed background) as soon as it shows, noting its type.
    static Timer Closer(List<string> seen, Form keep)
    {
        Timer t = new Timer { Interval = 200 };
        t.Tick += delegate
        {
            foreach (Form f in Application.OpenForms.Cast<Form>().Reverse().ToList())
            {
                if (f == keep || !f.Visible || f is frmSplash || f.GetType() == typeof(Form)) continue;
                seen.Add(f.GetType().Name);
                f.Close();
            }
        };
        t.Start();
        return t;
    }

    // A one-shot SNTP server on loopback port 123: answers with the given UTC time.
    static Task SntpResponder(DateTime utc)
    {
        UdpClient udp = new UdpClient(new IPEndPoint(IPAddress.Loopback, 123));
        return Task.Run(() =>
        {
            using (udp)
            {
                IPEndPoint ep = new IPEndPoint(IPAddress.Any, 0);
                byte[] req = udp.Receive(ref ep);
                byte[] rep = new byte[48];
                rep[0] = 0x24;                      // LI 0, version 4, mode 4 (server)
                rep[1] = 1;                         // stratum
                Array.Copy(req, 40, rep, 24, 8);    // originate = the client's transmit time
                uint s = (uint)(utc - new DateTime(1900, 1, 1)).TotalSeconds;
                for (int i = 0; i < 4; i++) rep[40 + i] = (byte)(s >> (24 - 8 * i));
                udp.Send(rep, 48, ep);
            }
        });
    }

    [Fact]
    public void Start_RunsToMenu_OnNewDatabase_WithoutDialog()
    {
        TestEnv.NewDatabase();
        List<string> seen = new List<string>();
        using (Closer(seen, null))
            StartProgram();
        Assert.Equal(new[] { "mdi基本" }, seen);                                  // the menu, and no dialog before it
        Assert.Equal(1, global.Get_DB_INI_Int("SYSTEM_FIX", "20181022_2300"));   // the last FIX_SQL file ran
        Assert.Equal("4", One("select count(*) from MST_SYSTEM_CODE where CODE_KIND in ('1036', '1037')"));   // 無し and あり of both lists
    }

    [Fact]
    public void MenuButtons_OpenTheirScreens_AndRunTheirJobs()
    {
        string dir = TestEnv.NewDatabase();
        global.m_objDB.SQL_Execute("insert into MST_STAFF (STAFF_ID, STAFF_PW, STAFF_NAME, DELETE_FLG) values (7, 'pw7', 'Sato', 0)");
        global.Set_DB_INI("SYSTEM", "EOD_DATE", "2026/12/15");     // the business day (nothing in the program sets it)
        global.Set_DB_INI("SYSTEM", "EOD_NO", "3");
        global.Load_MST_ALL_proc();
        global.m_iNET_STATUS = 1;          // 時刻合わせ without the network (its SNTP path has its own test)
        global.m_bアプリ終了 = false;
        Directory.CreateDirectory(global.m_sBACKUP_DIR);                // else the backup screen pops a MessageBox
        mdi基本 menu = new mdi基本();
        menu.Show();
        Control panel = menu.Controls[0];
        panel.Controls.OfType<ComboBox>().Single().SelectedIndex = 0;     // the staff on duty
        Assert.Equal("7", global.m_sSTAFF_ID);
        Assert.Equal("Sato", global.m_sSTAFF_NAME);
        Assert.Equal("pw7", global.m_sSTAFF_PW);

        Dictionary<string, string> opened = new Dictionary<string, string>();
        string clock = "";
        foreach (Button b in panel.Controls.OfType<Button>().ToList())
        {
            List<string> seen = new List<string>();
            using (Closer(seen, menu)) b.PerformClick();
            opened[b.Text] = string.Join(",", seen);
            if (b.Text == "時刻合わせ") clock = panel.Controls.OfType<Label>().Last().Text;
        }

        Assert.Equal("frm売上登録", opened["売上登録"]);
        Assert.Equal("frm現金_入金", opened["入金"]);
        Assert.Equal("frm現金_出金", opened["出金"]);
        Assert.Equal("frm顧客基本データ", opened["顧客"]);
        Assert.Equal("frm顧客検索", opened["顧客検索"]);
        Assert.Equal("frmMsg_YesNo", opened["精算・点検"]);                 // closed = いいえ: the check (X)
        Assert.NotEqual("0", One("select count(*) from TRAN_SEISAN_Z where EOD_NO = 3 and TENKEN_FLG = 1"));
        Assert.Equal("frmバックアップ管理", opened["バックアップ"]);
        Assert.Equal("frmライセンス認証", opened["ライセンス認証"]);
        Assert.NotEqual("", clock);                                  // the local time, shown
        Assert.Equal("7", global.Get_DB_INI("SYSTEM", "RPT_LOGIN_STAFF_ID"));
        Assert.Equal("pw7", global.Get_DB_INI("SYSTEM", "RPT_LOGIN_STAFF_PW"));
        Assert.Equal("Sato", global.Get_DB_INI("SYSTEM", "RPT_LOGIN_STAFF_NAME"));
        Assert.True(menu.IsDisposed);                               // 終了
        Assert.True(File.Exists(dir + "End_CDISPLAY.$$$"));         // All_Off
    }

    // A sale of Cut (3300) in cash on 売上登録, with no printer program
    static void Sale()
    {
        DeviceFolder();
        global.m_sPrinterApp = "";
        frm売上登録 f = new frm売上登録();
        f.Show();
        ((ComboBox)Ctl(f, "combo_担当者")).SelectedIndex = 0;
        Click(f, "Btn_部門01", "Btn_商品01", "CBtn_T_現計");
        f.Close();
    }

    static int Closing(string X_or_Z, ref int code)
    {
        string err = "";
        return new clsSeisan_Tenken().proc_Exec_Seisan_Tenken("1", "1", "1", global.m_sEOD_DATE, global.m_iEOD_No.ToString(), X_or_Z, false, false, ref code, ref err, null, null);
    }

    [Fact]
    public void Closing_OfADayWithASale_ThenTheNextStartOpensTheNextDay_WhoseSaleItsCheckTotals()
    {
        TestEnv.NewDatabase();
        global.m_objDB.SQL_Execute("insert into MST_POS_BUMON (SHOP_ID, BUMON_ID, BUMON_NAME, DISPLAY_NO) values (1, 10, 'Hair', 1)");
        global.m_objDB.SQL_Execute("insert into MST_POS_ITEM (SHOP_ID, ITEM_CODE, PLU_CODE, PLU_NAME, PLU_NAME_PRIN, BUMON_ID, BAIKA_KOMI, DISPLAY_NO) values (1, 101, '101', 'Cut', 'Cut', 10, 3300, 1)");
        global.m_objDB.SQL_Execute("insert into MST_STAFF (STAFF_ID, STAFF_NAME, DELETE_FLG) values (7, 'Sato', 0)");
        global.Load_MST_ALL_proc();
        Sale();

        // 精算・点検 → はい: the closing (Z) of day 1
        mdi基本 menu = new mdi基本();
        menu.Show();
        using (AnswerYes()) ((Button)menu.Controls[0].Controls["Btn_精算・点検"]).PerformClick();
        Assert.Equal("3300", One("select DATA_3 from TRAN_SEISAN_Z where EOD_NO = 1 and EOD_DIV = 5 and SEISAN_FLG = 1"));   // hourly total
        Assert.Equal("3300", One("select DATA_3 from TRAN_SEISAN_Z where EOD_NO = 1 and EOD_DIV = 6 and SEISAN_FLG = 1"));   // staff total
        Assert.Equal("1", global.Get_DB_INI("SYSTEM", "EOD_FLG"));
        int code = 0;
        Assert.Equal(-1, Closing("Z", ref code));
        Assert.Equal(-999, code);
        menu.Close();

        // the next start opens day 2, dated today
        using (Closer(new List<string>(), null))
            StartProgram();
        Assert.Equal(2, global.m_iEOD_No);
        Assert.Equal(DateTime.Today.ToString("yyyy/MM/dd 00:00:00"), global.m_sEOD_DATE);
        Assert.Equal(new[] { "2", global.m_sEOD_DATE, "1", "0" }, new[] { "EOD_NO", "SOD_DATE", "SOD_FLG", "EOD_FLG" }.Select(k => global.Get_DB_INI("SYSTEM", k)));

        Sale();
        Assert.Equal("1", One("select count(*) from TRAN_POS_TTL where EOD_NO = 2"));
        Assert.Equal(0, Closing("X", ref code));
        Assert.Equal("3300", One("select DATA_3 from TRAN_SEISAN_Z where EOD_NO = 2 and EOD_DIV = 5 and TENKEN_FLG = 1"));
        Assert.Equal("1", One("select count(*) from TRAN_POS_TTL where EOD_NO = 1"));
    }

    [Fact]
    public void Sntp_TakesTheTimeFromTheServer_AsJapanTime()
    {
        TestEnv.NewDatabase();
        global.m_sDEBUG_MODE = "1";          // debug mode: the code leaves the clock alone
        Task sntp = SntpResponder(new DateTime(2030, 1, 2, 3, 4, 5));
        Task<string> t = Task.Run(() => clsSNTP.Get_SNTP_DateTime());
        Assert.True(t.Wait(5000));
        Assert.Equal(new DateTime(2030, 1, 2, 12, 4, 5).ToString(), t.Result);

        // a server that never answers: the wait runs out and the local time comes back
        Assert.True(sntp.Wait(5000));
        using (new UdpClient(new IPEndPoint(IPAddress.Loopback, 123)))
        {
            t = Task.Run(() => clsSNTP.Get_SNTP_DateTime());
            Assert.True(t.Wait(15000));
        }
    }

    [Theory]
    [InlineData("ABC-123")]
    [InlineData("")]
    public void Licence_RefusesMalformedAndEmptyKeys(string key)
    {
        TestEnv.NewDatabase();
        frmライセンス認証 f = new frmライセンス認証();
        f.Show();
        ((TextBox)typeof(frmライセンス認証).GetField("txt_認証キー", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(f)).Text = key;
        List<string> seen = new List<string>();
        using (Closer(seen, f))
            typeof(frmライセンス認証).GetMethod("Btn_保存_ClickButtonArea", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(f, new object[] { null, null });
        Assert.Equal(new[] { "frmError" }, seen);
        Assert.Equal("", global.Get_DB_INI("SYSTEM", "ライセンス状態ID"));
        Assert.False(f.IsDisposed);
        f.Close();
    }

    [Fact]
    public void Backup_FromTheMenu_CopiesTheDatabaseFile_AndEndsTheProgram()
    {
        TestEnv.NewDatabase();
        Directory.CreateDirectory(global.m_sBACKUP_DIR);
        global.m_bアプリ終了 = false;
        // the menu's バックアップ, then the screen's バックアップ開始, then はい (each after the timer's tick, which their dialogs would block)
        int iStep = 0;
        Timer t = new Timer { Interval = 200 };
        t.Tick += delegate
        {
            Form f = Application.OpenForms.Cast<Form>().LastOrDefault(o => o.Visible && !(o is frmSplash));
            if (iStep == 0 && f is mdi基本) { iStep++; f.BeginInvoke((Action)(() => ((Button)f.Controls[0].Controls["Btn_バックアップ"]).PerformClick())); }
            else if (iStep == 1 && f is Beauty_Agent_Cloud.frmバックアップ管理) { iStep++; f.BeginInvoke((Action)(() => Click(f, "Btn_バックアップ開始"))); }
            else if (iStep == 2 && f is frmMsg_YesNo) { iStep++; f.DialogResult = DialogResult.Yes; }
        };
        t.Start();
        StartProgram();
        t.Dispose();
        Assert.Equal(3, iStep);
        string[] files = Directory.GetFiles(global.m_sBACKUP_DIR, "BeautyDB_*.mdb");
        Assert.Single(files);
        Assert.True(new FileInfo(files[0]).Length > 0);
    }
}
