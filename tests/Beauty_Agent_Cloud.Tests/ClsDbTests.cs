/*
 * Tests clsDB against a database built from BeautyDB.sql in a temporary folder. The checks cover
 * how SQL_Select fills a fixed string grid, the Access-style SQL that the closing routine and the
 * customer screen send (TOP, Mid, Format, Now, CStr, '+' joins and an IN clause naming another
 * file), and a journal insert whose text holds a quote. Each test deletes its folder at the end.
 */
using System;
using System.IO;
using Xunit;

public class ClsDbTests
{
    // A fresh database made from BeautyDB.sql, statement by statement as the program does.
    static clsDB NewDB(out string sDir)
    {
        string sSchema = null;
        // This walks up from the base folder to the root, checking each folder and its
        // Beauty_Agent_Cloud subfolder, and stops at the first hit; if nothing is found sSchema
        // stays null and ReadAllText throws.
        for (string d = AppDomain.CurrentDomain.BaseDirectory; d != null && sSchema == null; d = Path.GetDirectoryName(d))
        {
            foreach (string s in new[] { Path.Combine(d, "BeautyDB.sql"), Path.Combine(d, "Beauty_Agent_Cloud", "BeautyDB.sql") })
            {
                if (sSchema == null && File.Exists(s)) { sSchema = s; }
            }
        }
        // A GUID in "N" format (32 hex digits) gives each test its own folder.
        sDir = Path.Combine(Path.GetTempPath(), "clsdb_" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(sDir);
        clsDB oDB = new clsDB();
        oDB.Init_MDB(Path.Combine(sDir, "BeautyDB.mdb"), "admin", "");
        Assert.True(oDB.Open_MDB());
        // CRLF is made "\n" first, so splitting on ";\n" works for either line ending;
        // RemoveEmptyEntries drops the empty piece after the last statement, and the Assert
        // message shows the statement that failed.
        foreach (string sSql in File.ReadAllText(sSchema).Replace("\r\n", "\n").Split(new[] { ";\n" }, StringSplitOptions.RemoveEmptyEntries))
        {
            Assert.True(oDB.SQL_Execute(sSql), sSql);
        }
        return oDB;
    }

    [Fact]
    public void Select_fills_grid_with_null_whole_numbers_and_dates_and_stops_at_its_last_row()
    {
        string sDir;
        clsDB oDB = NewDB(out sDir);
        // The table is emptied so that exactly the three rows below exist.
        Assert.True(oDB.SQL_Execute("DELETE FROM MST_POS_KAIKEI"));
        Assert.True(oDB.SQL_Execute("INSERT INTO MST_POS_KAIKEI (SHOP_ID,KAIKEI_ID,KAIKEI_NAME,KAIKEI_KINGAKU,CREATE_DATE) VALUES (1,1,'現金',1000.0,'2024/3/5')"));
        Assert.True(oDB.SQL_Execute("INSERT INTO MST_POS_KAIKEI (SHOP_ID,KAIKEI_ID,KAIKEI_NAME,KAIKEI_KINGAKU) VALUES (1,2,NULL,12.5)"));
        Assert.True(oDB.SQL_Execute("INSERT INTO MST_POS_KAIKEI (SHOP_ID,KAIKEI_ID) VALUES (1,3)"));

        // Two rows and three columns of a four-column select: the rest is left alone.
        string[,] sData = new string[2, 3];
        // The sentinel shows that a NULL column overwrites its cell with null instead of leaving
        // it as it was.
        sData[1, 2] = "untouched";
        int iRow = oDB.SQL_Select("Select KAIKEI_ID, KAIKEI_KINGAKU, CREATE_DATE, KAIKEI_NAME From MST_POS_KAIKEI Order by KAIKEI_ID", sData);

        // Three rows match, but only two are returned, because the grid has two rows.
        Assert.Equal(2, iRow);
        // 1000.0 comes back as "1000", and '2024/3/5' as "2024/03/05 00:00:00".
        Assert.Equal(new[] { "1", "1000", "2024/03/05 00:00:00" }, new[] { sData[0, 0], sData[0, 1], sData[0, 2] });
        Assert.Equal("12.5", sData[1, 1]);
        Assert.Null(sData[1, 2]);
        // An unknown column gives 0 rows and does not throw, and a failing statement makes
        // SQL_Execute return false.
        Assert.Equal(0, oDB.SQL_Select("Select NO_COLUMN From MST_POS_KAIKEI", sData));
        Assert.False(oDB.SQL_Execute("Update NO_TABLE Set A=1"));
        oDB.CloseDB();
        Directory.Delete(sDir, true);
    }

    [Fact]
    public void Access_dialect_of_the_closing_and_the_customer_screen_runs()
    {
        string sDir;
        clsDB oDB = NewDB(out sDir);
        // This inserts 31 rows with DEN_NO 36 to 66, so TOP 30 has to drop one.
        for (int i = 1; i <= 31; i++)
        {
            Assert.True(oDB.SQL_Execute("INSERT INTO TRAN_POS_ITEM (USER_ID,EOD_NO,BUMON_ID,DEN_NO,LINE_NO,PLU_CODE,POS_DATETIME) VALUES (7,1,2," + (35 + i) + ",1,'1001','2024/05/01 14:23:05')"));
        }
        string[,] sData = new string[99, 9];

        // frm顧客基本データ: SELECT TOP 30
        Assert.Equal(30, oDB.SQL_Select(" SELECT TOP 30  USER_ID  ,EOD_NO  ,BUMON_ID  FROM TRAN_POS_ITEM  WHERE       USER_ID=7  AND EOD_NO =1 Order by   DEN_NO ,LINE_NO", sData));

        // clsSeisan_Tenken: the hour from Mid(Format(...)), its label joined by '+', Now(), the CStr join
        // and the slip code of two Format()s joined by '+'
        oDB.SQL_Execute("CREATE TABLE temp_TRAN_SEISAN_Z (EOD_DIV int, CODE_1 nvarchar(20), CODE_2 nvarchar(20), STR_B nvarchar(100), CREATE_DATE Date)");
        // In "2024/05/01 14:23:05", characters 12 and 13 (counting from 1) are "14", the hour.
        Assert.True(oDB.SQL_Execute("insert into temp_TRAN_SEISAN_Z (EOD_DIV,CODE_1,CODE_2) select 14,PLU_CODE ,Mid(Format(pos_datetime,'yyyy/MM/dd HH:mm:ss'),12,2) From TRAN_POS_ITEM Where DEN_NO = 36"));
        Assert.True(oDB.SQL_Execute("Update temp_TRAN_SEISAN_Z set STR_B = CODE_2 + ' 時 ～ ' Where EOD_DIV = 14"));
        // The tab and the run of spaces have to be accepted.
        Assert.True(oDB.SQL_Execute("Update \ttemp_TRAN_SEISAN_Z set CREATE_DATE   = Now() Where CREATE_DATE is null"));
        Assert.True(oDB.SQL_Execute("INSERT INTO MST_POS_ITEM (ITEM_CODE,BUMON_CODE) VALUES (1001,5)"));
        // CStr(1001) gives '1001', matching the text in CODE_1; only the row for DEN_NO 36 was
        // copied, so one row results.
        Assert.Equal(1, oDB.SQL_Select("select s.BUMON_CODE ,z.CODE_2 ,z.STR_B ,z.CREATE_DATE From temp_TRAN_SEISAN_Z z, MST_POS_ITEM s  Where z.CODE_1 = Cstr(s.ITEM_CODE) and EOD_DIV = 14 ", sData));
        Assert.Equal(new[] { "5", "14", "14 時 ～ " }, new[] { sData[0, 0], sData[0, 1], sData[0, 2] });
        Assert.Matches(@"^\d{4}/\d\d/\d\d \d\d:\d\d:\d\d$", sData[0, 3]);
        Assert.Equal(1, oDB.SQL_Select("select Format(2,'0000') + Format(DEN_NO,'000000') From TRAN_POS_ITEM Where DEN_NO = 36", sData));
        // Format(2,'0000') is "0002" and Format(36,'000000') is "000036", and '+' joins them.
        Assert.Equal("0002000036", sData[0, 0]);

        // frm顧客基本データ: old sales history read from the old database file
        string sOld = Path.Combine(sDir, "old.mdb");
        clsDB oOld = new clsDB();
        oOld.Init_MDB(sOld, "admin", "");
        oOld.Open_MDB();
        oOld.SQL_Execute("CREATE TABLE D売上情報 (ReceiptID INTEGER, UserID INTEGER, 保存日時 DATETIME)");
        oOld.SQL_Execute("INSERT INTO D売上情報 VALUES (9, 7, '2010/01/02 03:04:05')");
        oOld.CloseDB();
        // The IN '' clause with a bracketed DATABASE= reads D売上情報 from the other file, not from
        // oDB's own database.
        Assert.Equal(1, oDB.SQL_Select(" Select top 30    ReceiptID   ,UserID   ,保存日時  FROM D売上情報 IN '' [Ms Access;PWD=YOUR_DB_PASSWORD;DATABASE=" + sOld + ";]  where   UserID =7 Order by    保存日時 ", sData));
        Assert.Equal(new[] { "9", "7", "2010/01/02 03:04:05" }, new[] { sData[0, 0], sData[0, 1], sData[0, 2] });
        oDB.CloseDB();
        Directory.Delete(sDir, true);
    }

    [Fact]
    public void Journal_line_with_a_quote_is_stored_as_given()
    {
        string sDir;
        clsDB oDB = NewDB(out sDir);
        // Going by the expected row below, the eighth argument ("1") ends up in KUBUN and the
        // ninth ("6") in LINE_NO.
        Assert.True(oDB.execDB_proc_TRAN_POS_E_JNL("1", "2", "2024/05/01", "3", "45", "2024/05/01", "142305", "1", "6", "Mr O'Neil  \\1,000"));

        string[,] sData = new string[9, 11];
        // EOD_DATE was given as '2024/05/01', so it is matched with a zero time.
        Assert.Equal(1, oDB.SQL_Select(" SELECT SHOP_ID, TERM_ID, EOD_DATE, EOD_NO, DEN_NO, LINE_NO, POS_DATETIME, POS_TIME, KUBUN, LINE_STRING From TRAN_POS_E_JNL Where EOD_DATE='2024/05/01 00:00:00' and DEN_No =45", sData));
        Assert.Equal(new[] { "1", "2", "2024/05/01 00:00:00", "3", "45", "6", "2024/05/01 00:00:00", "142305", "1", "Mr O'Neil  \\1,000" },
                     new[] { sData[0, 0], sData[0, 1], sData[0, 2], sData[0, 3], sData[0, 4], sData[0, 5], sData[0, 6], sData[0, 7], sData[0, 8], sData[0, 9] });
        oDB.CloseDB();
        Directory.Delete(sDir, true);
    }
}
