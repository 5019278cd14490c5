/*
 * Calls global's start-up and settings helpers directly, along with clsStr's SQL literal builders
 * and clsJAN's check digit. Most tests start from TestEnv.NewDatabase. The first test builds its
 * own temp folder instead, so that LoadParameter can be seen creating the database named in the
 * settings file. Settings live in MST_SYSTEM rows keyed by shop, terminal, section and item. They
 * are written with Set_DB_INI and read back with Get_DB_INI or Get_DB_INI_Int.
 */
using System;
using System.IO;
using System.Windows.Forms;
using Xunit;

// global: settings file and database start, settings kept in MST_SYSTEM, database fix files, code combos;
// clsStr's SQL literals; clsJAN over clsBarcode.
public class GlobalTests
{
    [Fact]
    public void LoadParameter_creates_the_named_database_then_opens_it()
    {
        // The folder ends with a separator because file names are joined to it by concatenation.
        string dir = Path.Combine(Path.GetTempPath(), "bac_test_" + Guid.NewGuid().ToString("N")) + Path.DirectorySeparatorChar;
        Directory.CreateDirectory(dir);
        // Only BeautyDB.sql is put in the folder, so any database file found later was created by
        // LoadParameter.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BeautyDB.sql"), dir + "BeautyDB.sql");
        global.m_sAppPath = dir;
        // LoadParameter returns true on failure and false on success, as this assert and the next
        // show.
        Assert.True(global.LoadParameter());            // no settings file: error

        // The file gives data\shop.mdb with a backslash, yet the database is expected under data
        // with the platform separator. The relative bak\ is expected to become dir + bak +
        // separator.
        File.WriteAllText(dir + "Beauty_Agent_Cloud.ini", "[SYSTEM]\nSHOP_CODE=3\nTERM_CODE=2\nDatabase=data\\shop.mdb\nENCODING=Shift_JIS\nBACKUP_DIR=bak\\\n[TAX]\nTAX_RATE=10\n");
        Assert.False(global.LoadParameter());
        Assert.True(File.Exists(dir + "data" + Path.DirectorySeparatorChar + "shop.mdb"));
        Assert.Equal(3, global.m_iShopCode);
        Assert.Equal(2, global.m_iTermCode);
        Assert.Equal(10, global.m_iTAX_RATE);
        Assert.Equal(dir + "bak" + Path.DirectorySeparatorChar, global.m_sBACKUP_DIR);
        // SHOP_NAME is written after the database is created, so reading it back after the reload
        // proves the same file was reopened.
        global.Set_DB_INI("SYSTEM", "SHOP_NAME", "Salon");

        global.m_objDB.CloseDB();
        Assert.False(global.LoadParameter());           // the file now exists: opened, not rebuilt
        Assert.Equal("Salon", global.Get_DB_INI("SYSTEM", "SHOP_NAME"));
    }

    [Fact]
    public void DB_INI_round_trip_per_terminal_and_missing_is_zero()
    {
        TestEnv.NewDatabase();
        global.Set_DB_INI("デバイス設定", "PrintWidth", "40");
        // Writing the same section and item twice leaves only the last value.
        global.Set_DB_INI("デバイス設定", "PrintWidth", "42");
        Assert.Equal("42", global.Get_DB_INI("デバイス設定", "PrintWidth"));
        Assert.Equal(42, global.Get_DB_INI_Int("デバイス設定", "PrintWidth"));
        Assert.Equal(0, global.Get_DB_INI_Int("SYSTEM_FIX", "20181022_2330"));
        global.m_iTermCode = 2;
        // Changing m_iTermCode hides the value written under the earlier terminal, and a missing
        // item reads as an empty string.
        Assert.Equal("", global.Get_DB_INI("デバイス設定", "PrintWidth"));
    }

    [Fact]
    public void FixUpdate_runs_statements_and_reports_a_failure()
    {
        string dir = TestEnv.NewDatabase();
        string msg = "";
        // Each fix file copied into the new program folder must apply and return 0.
        foreach (string f in Directory.GetFiles(dir, "FIX_SQL_*.updb"))
        {
            Assert.Equal(0, global.Set_DB_FixUpdate_proc(f, ref msg));
        }

        // One file may hold several statements, each ending in ";\n".
        File.WriteAllText(dir + "good.updb", "CREATE TABLE T_FIX (A INTEGER);\nINSERT INTO T_FIX (A) VALUES (7);\n");
        Assert.Equal(0, global.Set_DB_FixUpdate_proc(dir + "good.updb", ref msg));
        string[,] g = new string[1, 1];
        global.m_objDB.SQL_Select("SELECT A FROM T_FIX", g);
        Assert.Equal("7", g[0, 0]);

        File.WriteAllText(dir + "bad.updb", "INSERT INTO NO_SUCH_TABLE (A) VALUES (1);\n");
        // A failing statement gives a non-zero result, and msg receives the database's message,
        // which names the table.
        Assert.NotEqual(0, global.Set_DB_FixUpdate_proc(dir + "bad.updb", ref msg));
        Assert.Contains("NO_SUCH_TABLE", msg);
        msg = "";
        Assert.NotEqual(0, global.Set_DB_FixUpdate_proc(dir + "missing.updb", ref msg));
        Assert.NotEqual("", msg);
    }

    [Fact]
    public void Code_combo_lists_code_and_name_and_selects_by_code()
    {
        TestEnv.NewDatabase();
        // The third argument is the number padded to four characters. Repeating number 2 replaces
        // its name, so the combo ends with two items.
        global.Set_SystemCode_Add("910", "1", "   1", "割引");
        global.Set_SystemCode_Add("910", "2", "   2", "値");
        global.Set_SystemCode_Add("910", "2", "   2", "値引");    // same number again: updated, not doubled
        ComboBox combo = new ComboBox();
        // Fills the combo from kind 910 as number:name and selects code 1.
        global.Set_CodeCombo(combo, "910", "1");
        Assert.Equal(new object[] { "1:割引", "2:値引" }, new object[] { combo.Items[0], combo.Items[1] });
        Assert.Equal(2, combo.Items.Count);
        Assert.Equal("1:割引", combo.Text);
        global.Set_ComboValue(combo, "2");
        Assert.Equal("2:値引", combo.SelectedItem);
        // Index 1 of Get_ValueSplit is the part after the colon.
        Assert.Equal("値引", global.Get_ValueSplit(combo.Text, 1));
    }

    [Fact]
    public void StrChange_and_StrDateTime_make_literals_the_database_takes()
    {
        TestEnv.NewDatabase();
        clsStr s = new clsStr();
        // StrChange wraps the value in quotes and doubles each embedded quote. StrDateTime pads
        // month, day and hour to two digits, so 2024/3/5 7:08:09 becomes 2024/03/05 07:08:09, and
        // an empty string becomes the keyword NULL.
        Assert.Equal("'O''Neil'", s.StrChange("O'Neil"));
        Assert.Equal("'2024/03/05 07:08:09'", s.StrDateTime("2024/3/5 7:08:09"));
        Assert.Equal("NULL", s.StrDateTime(""));
        Assert.True(global.m_objDB.SQL_Execute("INSERT INTO MST_SYSTEM (SHOP_ID, TERM_ID, SECTION_NAME, ITEM_NAME, ITEM_VALUE) VALUES (1, 1, 'T', "
            + s.StrChange("O'Neil") + ", " + s.StrDateTime("2024/3/5") + ")"));
        // A date with no time is stored with 00:00:00.
        Assert.Equal("2024/03/05 00:00:00", global.Get_DB_INI("T", "O'Neil"));
    }

    [Fact]
    public void JAN13_digit_is_clsBarcode_digit()
    {
        clsJAN jan = new clsJAN();
        string code = jan.MakeJAN13Digit("280012000345");
        // The check digit is expected to match clsBarcode.DigitMake given the 12 digits plus a
        // trailing 0.
        Assert.Equal(new clsBarcode().DigitMake("2800120003450"), code);
        // EAN-13 worked example: weight-1 digits 4+0+2+4+6+8=24 and weight-3 digits
        // (9+1+3+5+7+9)×3=102 sum to 126, so the check digit is (10−6)%10=4.
        Assert.Equal("4901234567894", jan.MakeJAN13Digit("490123456789"));
        Assert.True(jan.CheckJAN13Digit(code));
        // Raising the last digit by one (9 wraps to 0) must fail the check.
        Assert.False(jan.CheckJAN13Digit(code.Substring(0, 12) + ((code[12] - '0' + 1) % 10).ToString()));
    }
}
