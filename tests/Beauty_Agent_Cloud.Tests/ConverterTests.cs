/*
 * Tests the reporter's data converter. A backup in the old format is built as BeautyDB_S.mdb
 * holding the old Japanese-named tables, then packed as .lzh. The converter form is then driven by
 * choosing the source format, filling in the path and calling its private run handler through
 * reflection while AnswerYes answers the prompts. The first test checks the converted tables, the
 * kept copy of the old file and the settings flags. The second checks that a missing archive
 * changes nothing, even after a good run in the same session.
 */
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using Xunit;
using static TestEnv;

// Beauty_Agent_Reporter's data converter (frmMain): an old backup (.lzh) into the program's database.
public class ConverterTests
{

    static void Table(clsDB db, string name, string cols)
    {
        // "a b c" becomes "create table name ([a],[b],[c])", with untyped columns.
        db.SQL_Execute("create table " + name + " ([" + string.Join("],[", cols.Split(' ')) + "])");
    }

    // The old backup: BeautyDB_S.mdb (SQLite) with one row in each table the test checks, packed as an .lzh.
    static string OldBackup(string dir)
    {
        string work = dir + "old/";
        Directory.CreateDirectory(work);
        clsDB old = new clsDB();
        old.Init_MDB(work + "BeautyDB_S.mdb", "", "");
        old.Open_MDB();
        Table(old, "Mスタッフ", "StaffID パスワード 氏名 シメイ");
        old.SQL_Execute("insert into Mスタッフ values (5, 'pw', '田中', 'タナカ')");
        // This produces the column names カスタム01 to カスタム18.
        string custom = string.Join(" ", Enumerable.Range(1, 18).Select(i => "カスタム" + i.ToString("00")));
        Table(old, "D顧客情報", "UserID 氏名 シメイ 性別 年齢 生年月日 〒 住所１ 住所２ TEL1 TEL2 FAX メール1 メール1DM_FLG 主担当スタッフID 主担当スタッフ名 アレルギー 職業 血液型 趣味 家族構成 紹介者UserID 紹介者名 来店理由 出身地 口数 雰囲気 好話題 好有名人 子供 備考 初期登録日 最終訪問日 失客FLG 削除FLG 仮登録FLG 画像 ランク1 ランク2 前回ＤＭ発送種類 前回ＤＭ発送方法 誕生月 誕生日 年号 ポップアップFLG ポップアップ文字 ポップアイコン " + custom);
        old.SQL_Execute("insert into D顧客情報 (UserID, 氏名, シメイ, 生年月日, 主担当スタッフID) values (12, '山田花子', 'ヤマダハナコ', '1980/03/04', 5)");
        // This row has UserID 0; MST_USER later holds one row, so it is not carried over.
        old.SQL_Execute("insert into D顧客情報 (UserID, 氏名) values (0, '見本')");
        Table(old, "D顧客技術カット", "UserID 日付 ReceiptID 氏名 シメイ 主担当スタッフID 主担当スタッフ名 カット施術01 カット施術02 カット施術03 カット施術04 カット施術05 カットコメント01 カットコメント02 カットコメント03 カットコメント04 カットコメント05 カット備考 カット施術スタッフID カット施術スタッフ名 更新日");
        // Two cut records on the same day must both arrive, in time order.
        old.SQL_Execute("insert into D顧客技術カット (UserID, 日付, 氏名, カット施術01) values (12, '2015/04/01 10:00:00', '山田花子', 'ボブ'), (12, '2015/04/01 15:00:00', '山田花子', 'ショート')");
        Table(old, "D顧客履歴", "日付 UserID 氏名 シメイ 性別 ReceiptID 大分類00 大分類01 大分類02 大分類03 大分類04 大分類05 大分類06 大分類07 大分類08 大分類09 大分類10");
        old.SQL_Execute("insert into D顧客履歴 (日付, UserID, 氏名, ReceiptID, 大分類01) values ('2015/04/01 10:00:00', 12, '山田花子', 77, 'True')");
        Table(old, "M大分類", "大分類ID 大分類名 種類ID 種類名");
        // The 'SB' row is not carried over, because MST_POS_BUMON ends with one row.
        old.SQL_Execute("insert into M大分類 values ('1', 'カット', '1', '技術'), ('SB', '小計', '', '')");
        Table(old, "M商品価格", "ViewNo 大分類ID 商品名 価格税込 評価P menuType");
        old.SQL_Execute("insert into M商品価格 values (3, 1, 'カット', 4320, 10, 'A'), (4, 1, '小計', 0, 0, 'SB')");
        // rows 1 to 11: ViewNo 21 at row 1 and ViewNo 2 at row 11, whose ViewNo and row index join to the same digits
        old.SQL_Execute("insert into M商品価格 values " + string.Join(",", Enumerable.Range(1, 11).Select(i => "(" + (i == 1 ? 21 : i == 11 ? 2 : 100 + i) + ", 1, 'メニュー', 1000, 0, 'A')")));
        old.CloseDB();
        File.WriteAllBytes(dir + "old.lzh", Lzh("BeautyDB_S.mdb", File.ReadAllBytes(work + "BeautyDB_S.mdb")));
        return dir + "old.lzh";
    }

    static frmMain Converter(string archive)
    {
        frmMain f = new frmMain();
        f.Show();
        // This picks the third entry of the source-format list.
        Ctl<ComboBox>(f, "comboBox_変換元形式").SelectedIndex = 2;
        Convert(f, archive);
        return f;
    }

    static void Convert(frmMain f, string archive)
    {
        Ctl<TextBox>(f, "txt_旧DBパス").Text = archive;
        // The private click handler is called by reflection with null sender and args, and
        // AnswerYes answers its dialogs.
        using (AnswerYes())
            typeof(frmMain).GetMethod("Btn_変換実行_Click", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(f, new object[] { null, null });
    }

    [Fact]
    public void Convert_OldBackup_FillsTheTables_KeepsTheOldDatabase_AndSetsTheFlag()
    {
        string dir = TestEnv.NewDatabase();
        frmMain f = Converter(OldBackup(dir));

        Assert.Equal("田中|", One("select STAFF_NAME||'|'||STAFF_PW from MST_STAFF where STAFF_ID=5"));   // no password, as the login message says
        Assert.Equal("1", One("select count(*) from MST_USER"));
        // The birth date 1980/03/04 gives BIRTHDAY_MM 3.
        Assert.Equal("山田花子|ヤマダハナコ|3|5", One("select USER_NAME||'|'||USER_NAME_KANA||'|'||BIRTHDAY_MM||'|'||MAIN_STAFF_ID from MST_USER where USER_ID=12"));
        Assert.Equal("ボブ,ショート", One("select group_concat(CUT_INFO_01) from (select CUT_INFO_01 from TRAN_USER_HAIR_CUT where USER_ID=12 order by HAIR_DATE)"));
        Assert.Equal("77|1", One("select DEN_NO||'|'||BUMON_01 from TRAN_USER_HISTORY where USER_ID=12"));
        Assert.Equal("1|カット", One("select count(*)||'|'||max(BUMON_NAME) from MST_POS_BUMON"));
        Assert.Equal("12|12|4320", One("select count(*)||'|'||count(distinct ITEM_CODE)||'|'||max(BAIKA_KOMI) from MST_POS_ITEM"));
        Assert.Equal("1", global.Get_DB_INI("SYSTEM", "DATA_CONVERT_FLG"));
        // Backslashes are turned into '/' so the stored path can be compared on Linux.
        string kept = global.Get_DB_INI("SYSTEM", "DATA_CONVERT_OLD_FILE_PATH").Replace('\\', '/');
        Assert.Equal(dir + "DB/OLD_DB_ビューティーエージェント2010.mdb", kept);
        // The kept old database must match the file that was packed, byte for byte.
        Assert.Equal(File.ReadAllBytes(dir + "old/BeautyDB_S.mdb"), File.ReadAllBytes(kept));
        f.Close();
    }

    [Fact]
    public void Convert_MissingArchive_StopsBeforeAnyTableIsEmptied()
    {
        string dir = TestEnv.NewDatabase();
        global.m_objDB.SQL_Execute("insert into MST_STAFF (STAFF_ID, STAFF_NAME) values (8, '残る')");

        frmMain f = Converter(dir + "none.lzh");

        Assert.Equal("残る", One("select STAFF_NAME from MST_STAFF where STAFF_ID=8"));
        // A flag that was never set reads as "".
        Assert.Equal("", global.Get_DB_INI("SYSTEM", "DATA_CONVERT_FLG"));

        // a good conversion, then a missing archive in the same session: the first run's database is not taken again
        Convert(f, OldBackup(dir));
        // Staff 8 is added again, so the next failed run has a row it could wrongly lose.
        global.m_objDB.SQL_Execute("insert into MST_STAFF (STAFF_ID, STAFF_NAME) values (8, '残る')");
        Convert(f, dir + "none.lzh");
        Assert.Equal("残る", One("select STAFF_NAME from MST_STAFF where STAFF_ID=8"));
        f.Close();
    }
}
