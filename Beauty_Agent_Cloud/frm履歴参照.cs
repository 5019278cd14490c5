/*
 * Shows a read-only grid filled by one SQL query at a time: a sale's lines, a sale from an older
 * Access database, or a customer's treatment records. One of the three Set_ methods builds the
 * SQL, sets the caption and hands positional parameters to Set_List, which rebuilds the columns
 * from the header array and copies in the result rows. The form is built entirely in code and is
 * closed with its button or Esc.
 */
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// 履歴参照（読み取り専用の一覧）：過去売上の明細、旧データの売上、顧客の施術カルテ。
/// global.Show_過去売上明細参照 / Show_過去売上明細参照OLD / Show_顧客施術カルテ が開く。
/// </summary>
public class frm履歴参照 : Form
{
    /// <summary>
    /// Public so the global helpers and common styling can reach the grid; Set_List refills it on
    /// each call.
    /// </summary>
    public DataGridView grid_一覧 = new DataGridView();
    public Button Btn_閉じる = new Button();

    public frm履歴参照()
    {
        this.ClientSize = new Size(800, 480);
        this.MinimizeBox = false;
        this.ShowInTaskbar = false;
        grid_一覧.Name = "grid_一覧";
        grid_一覧.Dock = DockStyle.Fill;
        grid_一覧.ReadOnly = true;
        grid_一覧.AllowUserToAddRows = false;
        grid_一覧.AllowUserToDeleteRows = false;
        grid_一覧.RowHeadersVisible = false;
        grid_一覧.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells;
        Btn_閉じる.Name = "Btn_閉じる";
        Btn_閉じる.Text = "閉じる";
        Btn_閉じる.Dock = DockStyle.Bottom;
        Btn_閉じる.Height = 40;
        // With the Cancel result and CancelButton set, Esc or this button ends ShowDialog.
        Btn_閉じる.DialogResult = DialogResult.Cancel;
        this.CancelButton = Btn_閉じる;
        this.Controls.Add(grid_一覧);
        this.Controls.Add(Btn_閉じる);
        global.Set_CommonStyle(this);
    }

    /// <summary>
    /// 売上伝票の明細（TRAN_POS_ITEM：その日のその伝票、取消行を除く）
    /// </summary>
    public void Set_過去売上明細(string sEOD_DATE, string sDEN_NO)
    {
        clsStr oclsStr = new clsStr();
        // Normalised once, then used for the caption and for both ends of the date range.
        string sDay = global.getDateString(sEOD_DATE);
        string sSQL = "";
        sSQL += " Select ";
        sSQL += "  LINE_NO ";
        sSQL += " ,PLU_NAME ";
        sSQL += " ,SURYO ";
        sSQL += " ,TANKA_KOMI ";
        sSQL += " ,KINGAKU_KOMI ";
        sSQL += " ,NEWARIBIKI_NAME ";
        sSQL += " ,NEWARIBIKI_GAKU ";
        sSQL += " ,WORK_STAFF_NAME ";
        sSQL += " FROM TRAN_POS_ITEM ";
        sSQL += " WHERE ";
        sSQL += "     SHOP_ID=@p0";
        // From midnight to 23:59:59 of the same day, so lines stamped with any time on that day
        // are matched.
        sSQL += " and EOD_DATE between @p1 and @p2";
        sSQL += " and DEN_NO=@p3";
        // Rows with LINE_DELETE_FLG other than 0 are excluded.
        sSQL += " and LINE_DELETE_FLG=0";
        sSQL += " Order by LINE_NO";
        this.Text = "売上明細 " + sDay + " 伝票No." + sDEN_NO;
        // The arguments are bound in order to @p0 through @p3: shop, range start, range end, slip
        // number.
        Set_List(sSQL, new string[] { "行", "品名", "数量", "単価", "金額", "値引", "値引額", "担当" },
            global.m_iShopCode, clsDB.DateValue(sDay), clsDB.DateValue(sDay + " 23:59:59"), oclsStr.GetVal(sDEN_NO));
    }

    /// <summary>
    /// 旧データ（変換元DBの D売上情報）のその伝票
    /// </summary>
    public void Set_過去売上明細OLD(string sDATE, string sReceiptID)
    {
        clsStr oclsStr = new clsStr();
        string sSQL = "";
        sSQL += " Select ";
        sSQL += "   ReceiptID ";
        sSQL += "  ,保存日時 ";
        sSQL += "  ,明細数 ";
        sSQL += "  ,価格税込 ";
        sSQL += "  ,値引価格 ";
        sSQL += "  ,預金 ";
        sSQL += "  ,御釣 ";
        sSQL += "  ,支払方法名 ";
        sSQL += "  ,主担当スタッフ名 ";
        // The IN clause reads the table from the Access file at m_sDATA_CONVERT_OLD_FILE_PATH
        // rather than from the connected database.
        sSQL += " FROM D売上情報 IN '' [Ms Access;PWD=YOUR_DB_PASSWORD;DATABASE=" + global.m_sDATA_CONVERT_OLD_FILE_PATH + ";] ";
        sSQL += " where ";
        sSQL += "  ReceiptID =@p0";
        this.Text = "売上明細（旧データ） " + sDATE + " 伝票No." + sReceiptID;
        Set_List(sSQL, new string[] { "伝票", "日時", "明細数", "税込", "値引", "預り", "釣", "支払方法", "主担当" }, oclsStr.GetVal(sReceiptID));
    }

    /// <summary>
    /// 顧客の施術カルテ（カット・カラー・パーマ・ストレート、新しい順）
    /// </summary>
    public void Set_施術カルテ(string sUSER_ID)
    {
        // Every branch of the union uses the same @p0, so a single argument filters all four
        // tables.
        string sWhere = " WHERE USER_ID=@p0";
        string sSQL = "";
        sSQL += " Select HAIR_DATE, 'カット', CUT_STAFF_NAME, CUT_INFO_01, CUT_COMMENT01, CUT_BIKOU FROM TRAN_USER_HAIR_CUT" + sWhere;
        sSQL += " UNION ALL Select HAIR_DATE, 'カラー', COLOR_STAFF_NAME, COLOR_INFO_01, COLOR_COMMENT_01, COLOR_BIKOU FROM TRAN_USER_HAIR_COLOR" + sWhere;
        sSQL += " UNION ALL Select HAIR_DATE, 'パーマ', PARMA_STAFF_NAME, PARMA_ROD01, PARMA_COMMENT01, PARMA_BIKOU FROM TRAN_USER_HAIR_PARMA" + sWhere;
        sSQL += " UNION ALL Select HAIR_DATE, 'ストレート', STRAIGHT_STAFF_NAME, STRAIGHT_YAKUEKI1, STRAIGHT_COMMENT01, STRAIGHT_BIKOU FROM TRAN_USER_HAIR_STRAIGHT" + sWhere;
        // Sorts by the first column, HAIR_DATE, descending, across all four treatment types.
        sSQL += " Order by 1 desc";
        this.Text = "施術カルテ 顧客ID:" + sUSER_ID + " " + global.Get_USER_NAME(sUSER_ID);
        Set_List(sSQL, new string[] { "施術日", "施術", "担当", "内容", "コメント", "備考" }, new clsStr().GetVal(sUSER_ID));
    }

    void Set_List(string sSQL, string[] sHeader, params object[] oArgs)
    {
        // The buffer holds 999 rows; the header length sets the number of columns read and shown.
        string[,] sData = new string[999, sHeader.Length];
        // The returned row count limits how many buffer rows are copied into the grid below.
        int iRow = global.m_objDB.SQL_Select(sSQL, sData, oArgs);

        grid_一覧.Rows.Clear();
        // Columns are rebuilt on each call, so one form can show result sets with different column
        // counts.
        grid_一覧.Columns.Clear();
        for (int j = 0; j < sHeader.Length; j++)
        {
            grid_一覧.Columns.Add("col" + j.ToString(), sHeader[j]);
        }
        for (int i = 0; i < iRow; i++)
        {
            object[] oRow = new object[sHeader.Length];
            for (int j = 0; j < sHeader.Length; j++)
            {
                oRow[j] = sData[i, j];
            }
            grid_一覧.Rows.Add(oRow);
        }
    }
}
