/*
 * Drives the two customer forms the way a user would: it sets control text, clicks named buttons
 * and then checks both the controls and the MST_USER rows with SQL. Each test starts from
 * TestEnv.NewDatabase. Search seeds customers 1 and 2 and opens the search form in a given mode,
 * and Ids reads back the customer IDs that the result list shows. Dialogs raised by saves, deletes
 * and other actions run inside AnswerYes blocks.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Beauty_Agent_Private_Cloud;
using Xunit;
using static TestEnv;

// The customer screens (frm顧客基本データ, frm顧客検索) through their own buttons and handlers.
public class CustomerTests
{

    /// <summary>
    /// Loads the masters, then inserts two undeleted customers that differ in kana initial,
    /// birthday month and postcode prefix, so each search below can single out one of them. iMode
    /// is assigned to m_iSELECT_MODE before Show; 0 is used for plain searching and 1 for the call
    /// mode.
    /// </summary>
    static frm顧客検索 Search(int iMode)
    {
        global.Load_MST_ALL_proc();
        global.m_objDB.SQL_Execute("insert into MST_USER (USER_ID, USER_NAME, USER_NAME_KANA, BIRTHDAY_MM, ZIP_CODE, DELETE_FLG) values (1, '山田花子', 'ヤマダハナコ', 3, '100-0001', 0)");
        global.m_objDB.SQL_Execute("insert into MST_USER (USER_ID, USER_NAME, USER_NAME_KANA, BIRTHDAY_MM, ZIP_CODE, DELETE_FLG) values (2, '佐藤太郎', 'サトウタロウ', 7, '530-0001', 0)");
        frm顧客検索 f = new frm顧客検索 { m_iSELECT_MODE = iMode };
        f.Show();
        return f;
    }

    static string[] Ids(frm顧客検索 f)
    {
        // The ID is read from SubItems[1], the second column. The order is the list's own, so a
        // caller that may get more than one ID sorts them first.
        return Ctl<ListView>(f, "listView_User").Items.Cast<ListViewItem>().Select(i => i.SubItems[1].Text).ToArray();
    }

    [Fact]
    public void Save_NewCustomer_ThenLoadByIdWithEnter()
    {
        TestEnv.NewDatabase();
        // This comment row gives combo_custom02 its only item, which the save must then write into
        // CUSTOM02.
        global.m_objDB.SQL_Execute("insert into MST_COMMENT (FIELD_NAME, DISPLAY_NO, COMMENT) values ('combo_custom02', 1, 'VIP')");
        frm顧客基本データ f = new frm顧客基本データ();
        f.Show();
        Ctl<TextBox>(f, "txt_USER_NAME").Text = "山田花子";
        Ctl<TextBox>(f, "txt_TEL1").Text = "03-1111-2222";
        ComboBox custom = Ctl<ComboBox>(f, "combo_custom02");
        Assert.Equal(new object[] { "VIP" }, custom.Items.Cast<object>());    // the custom item's comments, none chosen
        custom.SelectedIndex = 0;
        using (AnswerYes()) Click(f, "Btn_保存");
        // On a new database the first saved customer gets ID 1, which the form shows after the
        // save.
        Assert.Equal("1", Ctl<TextBox>(f, "txt_USER_ID").Text);
        Assert.Equal("山田花子", One("select USER_NAME from MST_USER where USER_ID=1"));
        string[,] c = new string[1, 18];
        // Builds one select of CUSTOM01 to CUSTOM18 (ToString("00") turns 2 into 02) into a 1×18
        // array. The assert expects VIP at index 1, which is CUSTOM02, and empty strings in the
        // other 17 columns.
        global.m_objDB.SQL_Select("select " + string.Join(",", Enumerable.Range(1, 18).Select(i => "CUSTOM" + i.ToString("00"))) + " from MST_USER where USER_ID=1", c);
        Assert.Equal(Enumerable.Range(1, 18).Select(i => i == 2 ? "VIP" : ""), Enumerable.Range(0, 18).Select(i => c[0, i]));

        // Btn_新規 empties the form, the custom combo included.
        Click(f, "Btn_新規");
        Assert.Equal("", Ctl<TextBox>(f, "txt_USER_NAME").Text);
        Assert.Equal("", custom.Text);      // the next customer does not take the custom item over
        TextBox id = Ctl<TextBox>(f, "txt_USER_ID");
        id.Text = "1";
        f.ActiveControl = id;
        // OnKeyPress is protected, so reflection raises it with Enter ('\r') while the ID box is
        // active. This is expected to load customer 1 back into the form.
        typeof(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(f, new object[] { new KeyPressEventArgs('\r') });
        Assert.Equal("山田花子", Ctl<TextBox>(f, "txt_USER_NAME").Text);
        Assert.Equal("03-1111-2222", Ctl<TextBox>(f, "txt_TEL1").Text);
        Assert.Equal("VIP", Ctl<ComboBox>(f, "combo_custom02").Text);

        // the barcode: "28", the shop, the ID and a check digit; a seven-digit ID does not fit
        TextBox bcd = Ctl<TextBox>(f, "txt_USER_BCD");
        using (AnswerYes()) Ctl<Button>(f, "Btn_BCD生成").PerformClick();
        // Only the first 12 characters are compared: 2 from the prefix, 4 for the shop code padded
        // to four digits, and 6 for ID 1 as 000001. The 13th character, the check digit, is left
        // out.
        Assert.Equal("28" + global.m_iShopCode.ToString("0000") + "000001", bcd.Text.Substring(0, 12));
        bcd.Text = "";
        // 1000000 has seven digits, one more than the six the barcode holds, so the box is
        // expected to stay empty.
        id.Text = "1000000";
        using (AnswerYes()) Ctl<Button>(f, "Btn_BCD生成").PerformClick();
        Assert.Equal("", bcd.Text);
        f.Close();
    }

    [Fact]
    public void Save_ConvertedCustomerWithEmptyColumns_Updates()
    {
        TestEnv.NewDatabase();
        // Only the ID, shop and terminal columns are given; USER_NAME, DELETE_FLG and the rest are
        // left unset.
        global.m_objDB.SQL_Execute("insert into MST_USER (USER_ID, USER_SHOP_ID, USER_TERM_ID) values (9, 1, 1)");   // as the data converter leaves it
        frm顧客基本データ f = new frm顧客基本データ();
        f.Show();
        Ctl<TextBox>(f, "txt_USER_ID").Text = "9";
        // Loading row 9 first means the save below must update that existing row, and the assert
        // reads the new name back from it.
        Click(f, "Btn_ID検索");
        Ctl<TextBox>(f, "txt_USER_NAME").Text = "高橋";
        using (AnswerYes()) Click(f, "Btn_保存");
        Assert.Equal("高橋", One("select USER_NAME from MST_USER where USER_ID=9"));
        f.Close();
    }

    [Fact]
    public void Delete_MovesToTrash_FoundByTrashSearch_ThenDeletedForGood()
    {
        TestEnv.NewDatabase();
        // The search form is opened first because Search seeds customers 1 and 2, which the detail
        // form needs before it can delete customer 2.
        frm顧客検索 s = Search(0);
        frm顧客基本データ f = new frm顧客基本データ();
        f.Show();
        Ctl<TextBox>(f, "txt_USER_ID").Text = "2";
        using (AnswerYes()) Click(f, "Btn_削除");
        // Deleting sets DELETE_FLG to 1 and keeps the row.
        Assert.Equal("1", One("select DELETE_FLG from MST_USER where USER_ID=2"));
        f.Close();

        // The general search then lists only customer 1, and the trash search lists only customer
        // 2.
        Click(s, "Btn_検索_一般");
        Assert.Equal(new[] { "1" }, Ids(s));
        Click(s, "Btn_検索_ごみ箱");
        Assert.Equal(new[] { "2" }, Ids(s));
        Ctl<ListView>(s, "listView_User").Items[0].Selected = true;
        using (AnswerYes()) Click(s, "Btn_選択削除");
        // Deleting from the trash list removes the row itself, so count(*) drops to 0.
        Assert.Equal("0", One("select count(*) from MST_USER where USER_ID=2"));
        s.Close();
    }

    [Fact]
    public void GeneralKanaAndBirthdaySearches_FindTheirCustomers()
    {
        TestEnv.NewDatabase();
        frm顧客検索 s = Search(0);
        // Prefix 530 matches only customer 2's 530-0001.
        Ctl<TextBox>(s, "txt_郵便").Text = "530";
        Click(s, "Btn_検索_一般");
        Assert.Equal(new[] { "2" }, Ids(s));

        Ctl<TextBox>(s, "txt_郵便").Text = "";
        // The kana keypad puts its letter into txt_シメイ and the list updates without a search
        // click; customer 1's kana begins with ヤ.
        Click(s, "Btn_カナ入力");
        Click(s, "cButton36");      // や
        Assert.Equal("ヤ", Ctl<TextBox>(s, "txt_シメイ").Text);
        Assert.Equal(new[] { "1" }, Ids(s));

        // With radioButton3 and 7 in numericUpDown2, only customer 2, whose BIRTHDAY_MM is 7, is
        // expected.
        Ctl<RadioButton>(s, "radioButton3").Checked = true;
        Ctl<NumericUpDown>(s, "numericUpDown2").Value = 7;
        Click(s, "Btn_検索_バースデー");
        Assert.Equal(new[] { "2" }, Ids(s));

        // this month and next month together
        DateTime d = DateTime.Today;
        // Customer 1 moves to this month and customer 2 to next month. AddMonths(1) turns December
        // into January, so the test holds in any month.
        global.m_objDB.SQL_Execute("update MST_USER set BIRTHDAY_MM=" + d.Month + " where USER_ID=1");
        global.m_objDB.SQL_Execute("update MST_USER set BIRTHDAY_MM=" + d.AddMonths(1).Month + " where USER_ID=2");
        Ctl<RadioButton>(s, "radioButton1").Checked = true;
        Ctl<CheckBox>(s, "checkBox1").Checked = true;
        Ctl<CheckBox>(s, "checkBox2").Checked = true;
        Click(s, "Btn_検索_バースデー");
        Assert.Equal(new[] { "1", "2" }, Ids(s).OrderBy(i => i));

        // the next 5 weeks always pass a month end
        global.m_objDB.SQL_Execute("update MST_USER set BIRTHDAY_MM=" + d.AddDays(10).Month + ", BIRTHDAY_DD=" + d.AddDays(10).Day + " where USER_ID=1");
        // Customer 1's birthday is set ten days ahead and customer 2's to yesterday. With
        // radioButton2 and 5 in numericUpDown1, only customer 1 is expected, so yesterday must
        // fall outside the window.
        global.m_objDB.SQL_Execute("update MST_USER set BIRTHDAY_MM=" + d.AddDays(-1).Month + ", BIRTHDAY_DD=" + d.AddDays(-1).Day + " where USER_ID=2");
        Ctl<RadioButton>(s, "radioButton2").Checked = true;
        Ctl<NumericUpDown>(s, "numericUpDown1").Value = 5;
        Click(s, "Btn_検索_バースデー");
        Assert.Equal(new[] { "1" }, Ids(s));

        Ctl<ComboBox>(s, "combo_custom01").Text = "VIP";
        // Btn_新規 clears the search conditions, including the custom combo's text.
        Click(s, "Btn_新規");       // クリア
        Assert.Equal("", Ctl<ComboBox>(s, "combo_custom01").Text);
        s.Close();
    }

    [Fact]
    public void HelpAndMail_OpenTheirAddressesThroughXdgOpen()
    {
        string sDir = TestEnv.NewDatabase();     // the program's folder, also the recording xdg-open's
        string sOpen = Path.Combine(sDir, "xdg-open");
        // Writes a shell script that appends its first argument to a .log file beside itself ($0
        // is the script's own path), so each address the program opens becomes one log line.
        File.WriteAllText(sOpen, "#!/bin/sh\necho \"$1\" >> \"$0.log\"\n");
        // The script must be executable before a program can run it by name.
        System.Diagnostics.Process.Start("chmod", "+x " + sOpen).WaitForExit();
        string sPath = Environment.GetEnvironmentVariable("PATH");
        // Putting the folder first in PATH (colon-separated) makes this script win over any other
        // xdg-open. The finally block restores the old PATH even when an assert fails.
        Environment.SetEnvironmentVariable("PATH", sDir + ":" + sPath);
        try
        {
            // The help address is HELP_URL followed by the escaped form Name, as the expected
            // values below spell out.
            global.Set_DB_INI("SYSTEM", "HELP_URL", "http://help.example/?key=");
            frm顧客検索 s = Search(0);
            global.m_objDB.SQL_Execute("update MST_USER set MAIL1='hanako@example.jp' where USER_ID=1");
            frm顧客基本データ f = new frm顧客基本データ();
            f.Show();
            using (AnswerYes())     // closes the error message if xdg-open can't be started
            {
                Click(s, "Btn_ヘルプ");
                Ctl<TextBox>(s, "txt_郵便").Text = "100";
                // A postcode 100 search lists customer 1, whose MAIL1 was just set, and Btn_出力 is
                // then expected to open a mailto: address for that customer.
                Click(s, "Btn_検索_一般", "Btn_出力");
                Click(f, "Btn_ヘルプ");
            }
            string sLog = sOpen + ".log";
            // Each call runs the script in its own process, so the test polls up to 100 times 50
            // ms (5 seconds) until the log holds three lines.
            for (int i = 0; i < 100 && (!File.Exists(sLog) || File.ReadAllLines(sLog).Length < 3); i++) System.Threading.Thread.Sleep(50);
            // Both sides are sorted because the three processes can write in any order.
            Assert.Equal(new[] { "http://help.example/?key=" + Uri.EscapeDataString(f.Name), "http://help.example/?key=" + Uri.EscapeDataString(s.Name), "mailto:hanako@example.jp" }.OrderBy(l => l),
                File.ReadAllLines(sLog).OrderBy(l => l));
            s.Close();
            f.Close();
        }
        finally
        {
            Environment.SetEnvironmentVariable("PATH", sPath);
        }
    }

    [Fact]
    public void SelectMode_Call_ReturnsChosenCustomer()
    {
        TestEnv.NewDatabase();
        frm顧客検索 s = Search(1);
        // Mode 1 is expected to show the mode guidance label.
        Assert.True(Ctl<Label>(s, "label_モード別案内").Visible);
        Click(s, "Btn_検索_一般");
        ListView lv = Ctl<ListView>(s, "listView_User");
        lv.Items.Cast<ListViewItem>().First(i => i.SubItems[1].Text == "2").Selected = true;
        // Btn_呼出 is expected to put the chosen ID into m_sUSER_ID and hide the form, so the test
        // reads the field without closing the form.
        Click(s, "Btn_呼出");
        Assert.Equal("2", s.m_sUSER_ID);
        Assert.False(s.Visible);
    }

    [Fact]
    public void PostcodeLookup_FillsAddress()
    {
        TestEnv.NewDatabase();
        // MST_ZIP holds the code without a hyphen while the masked box gets 100-0001. PREF is
        // expected in txt_ADD1, and CITY and TOWN are expected joined in txt_ADD2.
        global.m_objDB.SQL_Execute("insert into MST_ZIP (ZIP, PREF, CITY, TOWN) values ('1000001', '東京都', '千代田区', '千代田')");
        frm顧客基本データ f = new frm顧客基本データ();
        f.Show();
        Ctl<MaskedTextBox>(f, "txt_ZipCode").Text = "100-0001";
        Click(f, "Btn_住所検索");
        Assert.Equal("東京都", Ctl<TextBox>(f, "txt_ADD1").Text);
        Assert.Equal("千代田区千代田", Ctl<TextBox>(f, "txt_ADD2").Text);
        f.Close();
    }

    [Fact]
    public void Photos_ThumbnailsListed_OneSetAsMainImage()
    {
        TestEnv.NewDatabase();
        global.m_objDB.SQL_Execute("insert into MST_USER (USER_ID, USER_NAME, DELETE_FLG) values (5, '鈴木', 0)");
        string sDir = global.Get_User_Image_Dir("5");
        Directory.CreateDirectory(sDir);
        // Get_User_Image_Dir's result is joined to the file name by concatenation, so it has to
        // end with a separator. A blank 40×30 JPEG is enough to give customer 5 one photo.
        new Bitmap(40, 30).Save(sDir + "a.jpg", ImageFormat.Jpeg);
        frm顧客基本データ f = new frm顧客基本データ { m_sUSER_ID = "5" };
        f.Show();
        // Lets pending messages from Show run before tab index 3 is selected.
        Application.DoEvents();
        Ctl<TabControl>(f, "tabControl1").SelectedIndex = 3;
        Click(f, "Btn_写真サムネ表示");
        ListView lv = Ctl<ListView>(f, "listView_写真");
        Assert.Equal(1, lv.Items.Count);
        lv.Items[0].Selected = true;
        using (AnswerYes()) Click(f, "Btn_写真メイン設定");     // the thumbnails are painted while it asks
        // Setting the main image is expected to write the main image file and show it in
        // Pic_メイン画像.
        Assert.True(File.Exists(global.Get_User_MainImage_FileName("5")));
        Assert.NotNull(Ctl<PictureBox>(f, "Pic_メイン画像").Image);
        f.Close();
    }
}
