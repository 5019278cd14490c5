/*
 * Checks that several screens fill their grids and lists from the database that
 * TestEnv.NewDatabase creates fresh for each test. Each test writes rows with SQL through
 * global.m_objDB or through a form's own buttons, then reads a grid column or list back. Some
 * tests pass data from one screen to another, or to global.Set_Combo_コメント, so they rely on the
 * shared global database staying open between the two steps.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Beauty_Agent_Private_Cloud;
using Xunit;
using static TestEnv;

// The screens that global.Show_* opens, through their form classes (the Show_ members open them modal).
public class ScreensTests
{

    /// <summary>
    /// Returns one column's values in row order; Convert.ToString turns an empty cell into an empty
    /// string.
    /// </summary>
    static string[] Column(DataGridView g, int col)
    {
        return g.Rows.Cast<DataGridViewRow>().Select(r => Convert.ToString(r.Cells[col].Value)).ToArray();
    }

    [Fact]
    public void PastSlip_ListsTheLinesOfThatSlipAndDay()
    {
        TestEnv.NewDatabase();
        string ins = "insert into TRAN_POS_ITEM (SHOP_ID, TERM_ID, EOD_DATE, DEN_NO, LINE_NO, LINE_DELETE_FLG, PLU_NAME) values (1, 1, ";
        global.m_objDB.SQL_Execute(ins + "'2026/12/01 00:00:00', 5, 1, 0, 'カット')");
        global.m_objDB.SQL_Execute(ins + "'2026/12/01 00:00:00', 5, 2, 1, '取消行')");
        global.m_objDB.SQL_Execute(ins + "'2026/12/01 00:00:00', 5, 3, 0, 'カラー')");
        global.m_objDB.SQL_Execute(ins + "'2026/12/02 00:00:00', 5, 1, 0, '翌日の伝票')");
        global.m_objDB.SQL_Execute(ins + "'2026/12/01 00:00:00', 6, 1, 0, '別の伝票')");
        frm履歴参照 f = new frm履歴参照();
        f.Set_過去売上明細("2026/12/01 00:00:00", "5");
        // Column 1 holds PLU_NAME, in line order.
        Assert.Equal(new[] { "カット", "カラー" }, Column(f.grid_一覧, 1));
    }

    [Fact]
    public void OldSlip_ReadFromTheConvertedOldDatabase()
    {
        string dir = TestEnv.NewDatabase();
        // The old data lives in its own MDB file with its own table, separate from the program
        // database.
        clsDB old = new clsDB();
        old.Init_MDB(dir + "OLD_DB_test.mdb", "", "");
        old.Open_MDB();
        old.SQL_Execute("create table D売上情報 (ReceiptID INTEGER, 保存日時 DATETIME, 明細数 INTEGER, 価格税込 NUMERIC, 値引価格 NUMERIC, 預金 NUMERIC, 御釣 NUMERIC, 支払方法名 TEXT, 主担当スタッフ名 TEXT)");
        old.SQL_Execute("insert into D売上情報 values (77, '2015/04/01 10:00:00', 2, 5400, 0, 6000, 600, '現金', '田中')");
        old.SQL_Execute("insert into D売上情報 values (78, '2015/04/02 10:00:00', 1, 3000, 0, 3000, 0, '現金', '田中')");
        // The file is closed before its path goes into global.m_sDATA_CONVERT_OLD_FILE_PATH, from
        // which the form reads.
        old.CloseDB();
        global.m_sDATA_CONVERT_OLD_FILE_PATH = dir + "OLD_DB_test.mdb";
        frm履歴参照 f = new frm履歴参照();
        f.Set_過去売上明細OLD("2015/04/01 10:00:00", "77");
        // Only receipt 77 is listed, and its column 3 shows the tax-included price 5400; receipt
        // 78 is left out.
        Assert.Equal(new[] { "5400" }, Column(f.grid_一覧, 3));
    }

    [Fact]
    public void TreatmentRecords_OfTheCustomer_NewestFirst()
    {
        TestEnv.NewDatabase();
        // Customer 1 has a cut record and a later color record; the perm record belongs to
        // customer 2 and must not be listed.
        global.m_objDB.SQL_Execute("insert into TRAN_USER_HAIR_CUT (USER_ID, HAIR_DATE, CUT_STAFF_NAME) values (1, '2026/10/01 00:00:00', '田中')");
        global.m_objDB.SQL_Execute("insert into TRAN_USER_HAIR_COLOR (USER_ID, HAIR_DATE, COLOR_STAFF_NAME) values (1, '2026/11/01 00:00:00', '鈴木')");
        global.m_objDB.SQL_Execute("insert into TRAN_USER_HAIR_PARMA (USER_ID, HAIR_DATE) values (2, '2026/11/15 00:00:00')");
        frm履歴参照 f = new frm履歴参照();
        f.Set_施術カルテ("1");
        // Rows from the separate treatment tables end up in one grid, newest first: column 1 names
        // the treatment and column 2 the staff.
        Assert.Equal(new[] { "カラー", "カット" }, Column(f.grid_一覧, 1));
        Assert.Equal(new[] { "鈴木", "田中" }, Column(f.grid_一覧, 2));
    }

    [Fact]
    public void ReceptionDate_IsFoundByTheReservationSearch()
    {
        TestEnv.NewDatabase();
        global.Load_MST_ALL_proc();
        global.m_objDB.SQL_Execute("insert into MST_USER (USER_ID, USER_NAME, DELETE_FLG) values (1, '山田花子', 0)");
        global.m_objDB.SQL_Execute("insert into MST_USER (USER_ID, USER_NAME, DELETE_FLG) values (2, '佐藤太郎', 0)");
        frm受付管理 r = new frm受付管理("1");
        r.Show();
        r.dtp_受付日.Value = new DateTime(2026, 12, 24, 15, 30, 0);
        // Registering adds the chosen date and time to the list, formatted down to seconds.
        r.Btn_登録.PerformClick();
        Assert.Equal(new[] { "2026/12/24 15:30:00" }, r.list_受付日.Items.Cast<string>().ToArray());
        r.Close();

        frm顧客検索 s = new frm顧客検索();
        s.Show();
        // Both ends of the search range are the same day.
        Ctl<DateTimePicker>(s, "dateTimePicker1").Value = new DateTime(2026, 12, 24);
        Ctl<DateTimePicker>(s, "dateTimePicker2").Value = new DateTime(2026, 12, 24);
        // This reflection call to the protected Control.OnMouseClick raises MouseClick, as a real
        // left click would.
        typeof(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic | BindingFlags.Instance)
            .Invoke(Ctl<Control>(s, "Btn_検索_予約"), new object[] { new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0) });
        // Only customer 1 has a reception on that day, so the list holds just its ID in sub-item
        // 1.
        Assert.Equal(new[] { "1" }, Ctl<ListView>(s, "listView_User").Items.Cast<ListViewItem>().Select(i => i.SubItems[1].Text).ToArray());
        s.Close();
    }

    [Fact]
    public void Comment_AddedIsOfferedInTheCombo_DeletedIsNot()
    {
        TestEnv.NewDatabase();
        // The editor is opened for the combo name, which is the key its comments are stored under.
        frmコメント管理 f = new frmコメント管理("combo_趣味");
        f.Show();
        f.txt_コメント.Text = "釣り";
        f.Btn_追加.PerformClick();
        f.txt_コメント.Text = "読書";
        f.Btn_追加.PerformClick();
        // This new combo has the same Name that was given to the editor, and Set_Combo_コメント fills
        // it from the stored comments.
        ComboBox c = new ComboBox { Name = "combo_趣味" };
        global.Set_Combo_コメント(c, "");
        Assert.Equal(new[] { "釣り", "読書" }, c.Items.Cast<string>().ToArray());

        f.list_コメント.SelectedItem = "釣り";
        f.Btn_削除.PerformClick();
        // After the delete, the combo is filled again and the deleted comment is gone.
        global.Set_Combo_コメント(c, "");
        Assert.Equal(new[] { "読書" }, c.Items.Cast<string>().ToArray());
        f.Close();
    }

    [Fact]
    public void CustomLabel_SavedIsShownOnTheCustomerScreen()
    {
        TestEnv.NewDatabase();
        frmカスタム項目編集 e = new frmカスタム項目編集("label_Custom03");
        e.Show();
        e.txt_項目名.Text = "来店動機";
        e.Btn_保存.PerformClick();

        frm顧客基本データ f = new frm顧客基本データ();
        f.Show();
        // The saved name shows on label_Custom03, while label_Custom04 keeps its default text.
        Assert.Equal("来店動機", Ctl<Label>(f, "label_Custom03").Text);
        Assert.Equal("ｶｽﾀﾑ項目", Ctl<Label>(f, "label_Custom04").Text);
        f.Close();
    }
}
