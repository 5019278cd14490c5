/*
 * Maintains the comment list of one field name in MST_COMMENT. The constructor builds the controls
 * and fills the list. 追加 inserts the typed text at the end of the display order, and 削除 removes
 * the selected text. Each action reloads the ListBox from the table through Set_List.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// コメント管理：ひとつの項目（MST_COMMENT.FIELD_NAME）のコメントの追加と削除。
/// 顧客画面のコンボは global.Set_Combo_コメント でこれを読む。global.Show_コメント管理 が開く。
/// </summary>
public class frmコメント管理 : Form
{
    public TextBox txt_コメント = new TextBox();
    public Button Btn_追加 = new Button();
    public ListBox list_コメント = new ListBox();
    public Button Btn_削除 = new Button();
    public Button Btn_閉じる = new Button();

    string m_sFIELD_NAME = "";

    public frmコメント管理(string sFIELD_NAME)
    {
        m_sFIELD_NAME = sFIELD_NAME;
        this.Text = "コメント管理 " + sFIELD_NAME;
        this.ClientSize = new Size(360, 400);
        this.FormBorderStyle = FormBorderStyle.FixedDialog;
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.ShowInTaskbar = false;
        txt_コメント.SetBounds(12, 14, 220, 28);
        Btn_追加.Text = "追加";
        Btn_追加.SetBounds(244, 10, 104, 32);
        Btn_追加.Click += Btn_追加_Click;
        list_コメント.SetBounds(12, 52, 336, 290);
        Btn_削除.Text = "削除";
        Btn_削除.SetBounds(12, 352, 104, 36);
        Btn_削除.Click += Btn_削除_Click;
        Btn_閉じる.Text = "閉じる";
        Btn_閉じる.SetBounds(244, 352, 104, 36);
        Btn_閉じる.DialogResult = DialogResult.Cancel;
        this.CancelButton = Btn_閉じる;
        this.Controls.AddRange(new Control[] { txt_コメント, Btn_追加, list_コメント, Btn_削除, Btn_閉じる });
        global.Set_CommonStyle(this);
        Set_List();
    }

    private void Btn_追加_Click(object sender, EventArgs e)
    {
        // Empty text and text already in the list are ignored, so adding does not create a second
        // row with a listed text.
        if (txt_コメント.Text == "" || list_コメント.Items.Contains(txt_コメント.Text))
        {
            return;
        }

        clsStr oclsStr = new clsStr();
        string[,] sData = new string[1, 1];
        // The new row goes after the highest DISPLAY_NO for this field, e.g. a max of 7 gives 8.
        global.m_objDB.SQL_Select("Select max(DISPLAY_NO) From MST_COMMENT Where FIELD_NAME=@p0", sData, m_sFIELD_NAME);

        string sNow = clsDB.DateValue(DateTime.Now.ToString());
        // A staff ID that is not numeric is stored as 0 through GetVal.
        string sStaff = oclsStr.GetVal(global.m_sSTAFF_ID);
        string sSQL = "";
        sSQL += " insert into MST_COMMENT ";
        sSQL += " (SHOP_ID, TERM_ID, FIELD_NAME, DISPLAY_NO, COMMENT, CREATE_DATE, CREATE_STAFF_ID, UPDATE_DATE, UPDATE_STAFF_ID)";
        // @p5 and @p6 are reused, so creation and update date and staff start out equal.
        sSQL += " VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p5,@p6)";
        if (global.m_objDB.SQL_Execute(sSQL, global.m_iShopCode, global.m_iTermCode, m_sFIELD_NAME, global.getInt(sData[0, 0]) + 1,
            txt_コメント.Text, sNow, sStaff) == false)
        {
            global.Show_ErrorMessage(this, new frmError(), "DB登録に失敗しました");
            return;
        }
        txt_コメント.Text = "";
        Set_List();
    }

    private void Btn_削除_Click(object sender, EventArgs e)
    {
        if (list_コメント.SelectedItem == null)
        {
            return;
        }

        // Matches on field name and text, so every row with that text under this field is removed.
        global.m_objDB.SQL_Execute("Delete From MST_COMMENT Where FIELD_NAME=@p0"
            + " and COMMENT=@p1", m_sFIELD_NAME, list_コメント.SelectedItem.ToString());
        Set_List();
    }

    void Set_List()
    {
        // Room for 1000 rows, read in DISPLAY_NO order.
        string[,] sData = new string[1000, 1];
        int iRow = global.m_objDB.SQL_Select("Select COMMENT From MST_COMMENT Where FIELD_NAME=@p0"
            + " Order by DISPLAY_NO", sData, m_sFIELD_NAME);
        list_コメント.Items.Clear();
        for (int i = 0; i < iRow; i++)
        {
            // Null column values become empty strings because ListBox.Items.Add rejects null.
            list_コメント.Items.Add(sData[i, 0] ?? "");
        }
    }
}
