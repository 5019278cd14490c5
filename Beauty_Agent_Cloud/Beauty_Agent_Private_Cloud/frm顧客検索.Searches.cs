/*
 * Builds customer search SQL for the form's search panels and hands each finished statement to
 * Ctrl_Initialize_List. Every click handler starts from the same SELECT of fifteen MST_USER
 * columns limited to USER_ID > 0, then appends AND conditions read from its own panel's controls.
 * The handlers share no state beyond the form's controls, and each click builds its query from
 * scratch. Code values taken from the text before a ':' in combo or list items, and the popup
 * label, pass through NumericLiteral, and free-text combo values pass through clsStr.StrChange.
 * The treatment search passes its dates through clsStr.StrDateTime and joins the POS transaction
 * tables, and Dispose releases the designer's component container.
 */
using System;
using System.Globalization;
using System.Windows.Forms;
using System.Data.SqlClient;
using Microsoft.VisualBasic;
using Beauty_Agent_Private_Cloud;

namespace Beauty_Agent_Private_Cloud
{
    public partial class frm顧客検索 : Form
    {
        /// <summary>
        /// Turns control text into a numeric SQL literal. The text must parse as a plain decimal
        /// under the invariant culture, so surrounding spaces, a leading sign and a '.' point are
        /// accepted, but thousands separators, exponents and currency symbols are not. Anything
        /// that fails to parse, including empty text, yields the bare word NULL, so the caller's
        /// condition reads, for example, RANK1=NULL instead of carrying the raw text.
        /// </summary>
        private static string NumericLiteral(string text)
        {
            decimal value;
            if (decimal.TryParse(text, NumberStyles.AllowLeadingWhite | NumberStyles.AllowTrailingWhite | NumberStyles.AllowLeadingSign | NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, out value))
            {
                // Formatting the parsed value instead of the input drops surrounding spaces and a
                // leading '+': " +12 " becomes 12, and "-3.50" stays -3.50 because decimal keeps
                // its scale.
                return value.ToString(CultureInfo.InvariantCulture);
            }
            return "NULL";
        }

        #region バースデー候補クリック
        /// <summary>
        /// Builds a birthday search from whichever of the three mode radio buttons is checked:
        /// current and/or next month, a window of whole weeks from today, or one chosen month.
        /// Every mode filters only on BIRTHDAY_MM and BIRTHDAY_DD, so the year of birth plays no
        /// part.
        /// </summary>
        private void Btn_検索_バースデー_ClickButtonArea(object Sender, MouseEventArgs e)
        {
            clsStr clsStr = new clsStr();
            string str = "";

            if (this.radioButton1.Checked == true)
            {
                string STR月 = "";
                string STR次月 = "";
                string STR絞り込み1, STR絞り込み2;
                STR絞り込み1 = "";
                STR絞り込み2 = "";

                // If neither box is checked, no month filter is added and every customer with
                // USER_ID > 0 is returned. If both are checked, either month matches.
                if (this.checkBox1.Checked == true)
                {
                    // ToString("MM") gives a two-digit month such as 03, which SQL reads as the
                    // number 3, so the leading zero does no harm.
                    STR月 = DateTime.Now.ToString("MM");
                    STR絞り込み1 = "  and BIRTHDAY_MM=" + STR月;
                }
                if (this.checkBox2.Checked == true)
                {
                    // AddMonths(1) rolls December over to 01, so the next-month box still works at
                    // year end.
                    STR次月 = DateTime.Now.AddMonths(1).ToString("MM");
                    STR絞り込み2 = "  and BIRTHDAY_MM=" + STR次月;
                    // When both boxes are checked, two separate equality conditions joined by AND
                    // could never both hold. They are therefore merged into one IN list, for
                    // example in (03,04), and the second condition is cleared.
                    if (STR月.Length > 0)
                    {
                        STR絞り込み1 = "  and BIRTHDAY_MM in (" + STR月 + "," + STR次月 + ")";
                        STR絞り込み2 = "";
                    }
                }

                str = "";
                str = str + " SELECT  ";
                str = str + "  USER_SHOP_ID ";
                str = str + " ,USER_ID  ";
                str = str + " ,USER_NAME  ";
                str = str + " ,USER_NAME_KANA  ";
                str = str + " ,TEL1  ";
                str = str + " ,TEL2  ";
                str = str + " ,MAIL1  ";
                str = str + " ,MAIL1_DM_FLG  ";
                str = str + " ,SEX  ";
                str = str + " ,AEG  ";
                str = str + " ,BIRTHDAY ";
                str = str + " ,ZENKAI_DM_DATE";
                str = str + " ,SAISYU_RAITEN_BI ";
                str = str + " ,HATSU_RAITEN_BI ";
                str = str + " ,MAIN_STAFF_NAME ";
                str = str + " FROM MST_USER ";
                str = str + " WHERE ";
                str = str + "  USER_ID > 0";
                str = str + STR絞り込み1;
                str = str + STR絞り込み2;

            }
            else if (this.radioButton2.Checked == true)
            {
                // The spin box counts weeks, so a value of 2 gives a 14-day window. A value of 0
                // gives a window of today only, because start and end are then the same MMdd
                // value.
                int intCtrlNUD_表示日数 = Convert.ToInt32(this.numericUpDown1.Value) * 7;
                string STR開始月 = DateTime.Now.ToString("MM");
                // Month and day are combined as MMdd, and a range past year end wraps. For example,
                // with 2 weeks from the 10th of March, the range runs 0310 to 0324.
                string STR終了月 = DateTime.Now.AddDays(intCtrlNUD_表示日数).ToString("MM");

                string STR日 = DateTime.Now.ToString("dd");
                string STR次日 = DateTime.Now.AddDays(intCtrlNUD_表示日数).ToString("dd");
                string STR開始 = STR開始月 + STR日;
                string STR終了 = STR終了月 + STR次日;

                // Both strings are four digits wide, so ordinal comparison orders them like
                // numbers. When the end falls in the next year the start is greater: from 25
                // December with 2 weeks, the values are 1225 and 0108. The window then becomes two
                // open ranges joined by or, because Between 1225 and 0108 would match nothing.
                string STR月1 = string.CompareOrdinal(STR開始, STR終了) <= 0
                    ? "  and BIRTHDAY_MM*100+BIRTHDAY_DD Between " + STR開始 + " and " + STR終了
                    : "  and ( BIRTHDAY_MM*100+BIRTHDAY_DD >= " + STR開始 + " or BIRTHDAY_MM*100+BIRTHDAY_DD <= " + STR終了 + " )";

                str = "";
                str = str + " SELECT  ";
                str = str + "  USER_SHOP_ID ";
                str = str + " ,USER_ID  ";
                str = str + " ,USER_NAME  ";
                str = str + " ,USER_NAME_KANA  ";
                str = str + " ,TEL1  ";
                str = str + " ,TEL2  ";
                str = str + " ,MAIL1  ";
                str = str + " ,MAIL1_DM_FLG  ";
                str = str + " ,SEX  ";
                str = str + " ,AEG  ";
                str = str + " ,BIRTHDAY ";
                str = str + " ,ZENKAI_DM_DATE";
                str = str + " ,SAISYU_RAITEN_BI ";
                str = str + " ,HATSU_RAITEN_BI ";
                str = str + " ,MAIN_STAFF_NAME ";
                str = str + " FROM MST_USER ";
                str = str + " WHERE ";
                str = str + "  USER_ID > 0";
                str = str + STR月1;
            }
            else if (this.radioButton3.Checked == true)
            {
                // Format "0" prints the spin value as a whole number without padding, for example
                // 7, which is matched directly against BIRTHDAY_MM.
                string STR月 = this.numericUpDown2.Value.ToString("0");

                string STR絞り込み1 = "  and BIRTHDAY_MM=" + STR月;

                str = "";
                str = str + " SELECT  ";
                str = str + "  USER_SHOP_ID ";
                str = str + " ,USER_ID  ";
                str = str + " ,USER_NAME  ";
                str = str + " ,USER_NAME_KANA  ";
                str = str + " ,TEL1  ";
                str = str + " ,TEL2  ";
                str = str + " ,MAIL1  ";
                str = str + " ,MAIL1_DM_FLG  ";
                str = str + " ,SEX  ";
                str = str + " ,AEG  ";
                str = str + " ,BIRTHDAY ";
                str = str + " ,ZENKAI_DM_DATE";
                str = str + " ,SAISYU_RAITEN_BI ";
                str = str + " ,HATSU_RAITEN_BI ";
                str = str + " ,MAIN_STAFF_NAME ";
                str = str + " FROM MST_USER ";
                str = str + " WHERE ";
                str = str + "  USER_ID > 0";
                str = str + STR絞り込み1;
            }

            // If none of the three radio buttons is checked, str is still empty at this point, and
            // the empty string is what gets passed on.
            Ctrl_Initialize_List(str);
        }
        #endregion
        #region 施術候補クリック
        /// <summary>
        /// Finds customers who had a POS transaction in the picked date range, optionally limited
        /// to the checked departments.
        /// </summary>
        private void Btn_検索_施術_ClickButtonArea(object Sender, MouseEventArgs e)
        {
            clsStr clsStr = new clsStr();

            string str = "";
            string Date_From = this.dateTimePicker4.Value.ToString("yyyy/MM/dd");
            // Appending 23:59:59 makes the upper bound the last second of the end day, so
            // transactions later on that day still fall inside the Between range.
            string Date_To = this.dateTimePicker3.Value.ToString("yyyy/MM/dd") + " 23:59:59";

            string BUMON = "";

            // Only the text before the first ':' of each checked item is used as the department
            // code. For example, items 3:Cut and 5:Color give ( I.BUMON_ID=3 or I.BUMON_ID=5 ),
            // with a line break after each term.
            for (int i = 0; i <= this.chkList_履歴部門.CheckedItems.Count - 1; i++)
            {
                string[] txt分割 = this.chkList_履歴部門.CheckedItems[i].ToString().Split(':');
                if (i == 0)
                {
                    BUMON = BUMON + " and ( I.BUMON_ID=" + NumericLiteral(txt分割[0]) + Environment.NewLine;
                }
                else
                {
                    BUMON = BUMON + "  or I.BUMON_ID=" + NumericLiteral(txt分割[0]) + Environment.NewLine;
                }
            }
            // The closing parenthesis is added only when the loop opened one; with no department
            // checked, BUMON stays empty and no department filter applies. The parentheses keep
            // the or terms from escaping the AND conditions before them.
            if (BUMON.Length > 1)
            {
                BUMON += " ) ";
            }

            str = "";
            // The join returns one row per transaction item line, so DISTINCT is needed to list
            // each customer once. All selected columns come from MST_USER, so the duplicate rows
            // are identical.
            str += " SELECT DISTINCT  ";
            str += "    U.USER_SHOP_ID ";
            str += "  , U.USER_ID ";
            str += "  , U.USER_NAME ";
            str += "  , U.USER_NAME_KANA ";
            str += "  , U.TEL1 ";
            str += "  , U.TEL2 ";
            str += "  , U.MAIL1 ";
            str += "  , U.MAIL1_DM_FLG ";
            str += "  , U.SEX ";
            str += "  , U.AEG ";
            str += "  , U.BIRTHDAY ";
            str += "  , U.ZENKAI_DM_DATE ";
            str += "  , U.SAISYU_RAITEN_BI ";
            str += "  , U.HATSU_RAITEN_BI ";
            str += "  , U.MAIN_STAFF_NAME ";
            str += " FROM (MST_USER AS U INNER JOIN TRAN_POS_TTL AS T ON U.USER_ID = T.USER_ID) ";
            // Item lines are tied to their total on all six shared key columns. Leaving one out
            // could pair a total with item lines belonging to other slips.
            str += "INNER JOIN TRAN_POS_ITEM AS I ON (T.SHOP_ID = I.SHOP_ID) AND (T.TERM_ID = I.TERM_ID) AND (T.EOD_DATE = I.EOD_DATE) AND (T.EOD_NO = I.EOD_NO) AND (T.DEN_NO = I.DEN_NO) AND (T.KUBUN = I.KUBUN) ";
            str += " WHERE  ";
            str += "  U.USER_ID > 0 ";
            // Between includes both bounds; each bound is the result of clsStr.StrDateTime on the
            // formatted picker value.
            str += "  AND T.POS_DATETIME Between " + clsStr.StrDateTime(Date_From) + " And " + clsStr.StrDateTime(Date_To) + " ";
            str += BUMON;


            Ctrl_Initialize_List(str);
        }
        #endregion

        #region ランク候補クリック
        /// <summary>
        /// Filters on the two rank columns, taking each rank code from the text before ':' in its
        /// combo box.
        /// </summary>
        private void Btn_検索_ランク_ClickButtonArea(object Sender, MouseEventArgs e)
        {
            clsStr clsStr = new clsStr();
            string str = "";

            string RANK1 = NumericLiteral(combo_Rank1.Text.Split(':')[0]);
            string RANK2 = NumericLiteral(combo_Rank2.Text.Split(':')[0]);

            string STR絞り込み1 = "";
            // A combo counts as chosen only when its text is longer than one character, so a
            // single-character entry is treated as empty. When both combos are chosen, the AND
            // radio button decides whether the two conditions combine with and or with or.
            if (combo_Rank1.Text.Length > 1 && combo_Rank2.Text.Length > 1)
            {
                if (RBtn_Rank_AND.Checked == true)
                {
                    STR絞り込み1 = "   and ( RANK1=" + RANK1 + " and RANK2=" + RANK2 + " )";
                }
                else
                {
                    STR絞り込み1 = "   and ( RANK1=" + RANK1 + " or  RANK2=" + RANK2 + " )";
                }
            }
            else
            {
                // At most one of these two branches can run, because reaching the else means at
                // least one combo is unchosen. With neither chosen, no rank filter is added and
                // every customer with USER_ID > 0 is listed.
                if (combo_Rank1.Text.Length > 1)
                {
                    STR絞り込み1 = "   and  RANK1=" + RANK1 + " ";
                }
                if (combo_Rank2.Text.Length > 1)
                {
                    STR絞り込み1 = "   and  RANK2=" + RANK2 + " ";
                }
            }

            str = "";
            str = str + " SELECT  ";
            str = str + "  USER_SHOP_ID ";
            str = str + " ,USER_ID  ";
            str = str + " ,USER_NAME  ";
            str = str + " ,USER_NAME_KANA  ";
            str = str + " ,TEL1  ";
            str = str + " ,TEL2  ";
            str = str + " ,MAIL1  ";
            str = str + " ,MAIL1_DM_FLG  ";
            str = str + " ,SEX  ";
            str = str + " ,AEG  ";
            str = str + " ,BIRTHDAY ";
            str = str + " ,ZENKAI_DM_DATE";
            str = str + " ,SAISYU_RAITEN_BI ";
            str = str + " ,HATSU_RAITEN_BI ";
            str = str + " ,MAIN_STAFF_NAME ";
            str = str + " FROM MST_USER ";
            str = str + " WHERE ";
            str = str + "  USER_ID > 0";
            str = str + STR絞り込み1;

            Ctrl_Initialize_List(str);
        }
        #endregion

        #region 主担当候補クリック
        /// <summary>
        /// Lists the customers whose main staff matches the code before ':' in the staff combo. The
        /// filter is always added, so an empty or non-numeric selection becomes MAIN_STAFF_ID=NULL
        /// rather than listing everyone.
        /// </summary>
        private void Btn_検索_担当_ClickButtonArea(object Sender, MouseEventArgs e)
        {
            clsStr clsStr = new clsStr();

            string str = "";

            string STR絞り込み1 = "";
            STR絞り込み1 = "   AND MAIN_STAFF_ID=" + NumericLiteral(combo_主担当.Text.Split(':')[0]);

            str = "";
            str = str + " SELECT  ";
            str = str + "  USER_SHOP_ID ";
            str = str + " ,USER_ID  ";
            str = str + " ,USER_NAME  ";
            str = str + " ,USER_NAME_KANA  ";
            str = str + " ,TEL1  ";
            str = str + " ,TEL2  ";
            str = str + " ,MAIL1  ";
            str = str + " ,MAIL1_DM_FLG  ";
            str = str + " ,SEX  ";
            str = str + " ,AEG  ";
            str = str + " ,BIRTHDAY ";
            str = str + " ,ZENKAI_DM_DATE";
            str = str + " ,SAISYU_RAITEN_BI ";
            str = str + " ,HATSU_RAITEN_BI ";
            str = str + " ,MAIN_STAFF_NAME ";
            str = str + " FROM MST_USER ";
            str = str + " WHERE ";
            str = str + "  USER_ID > 0";
            str = str + STR絞り込み1;


            Ctrl_Initialize_List(str);
        }
        #endregion
        #region ポップアップ候補クリック
        /// <summary>
        /// Lists customers whose POPUP_ICON equals the number held in label_POPUO_ID. The label's
        /// whole text is parsed without any ':' split, and text that does not parse becomes NULL.
        /// </summary>
        private void Btn_検索_ポップアップ_ClickButtonArea(object Sender, MouseEventArgs e)
        {
            clsStr clsStr = new clsStr();
            string str = "";

            string STR絞り込み1 = "";
            STR絞り込み1 = "   AND POPUP_ICON=" + NumericLiteral(label_POPUO_ID.Text);

            str = "";
            str = str + " SELECT  ";
            str = str + "  USER_SHOP_ID ";
            str = str + " ,USER_ID  ";
            str = str + " ,USER_NAME  ";
            str = str + " ,USER_NAME_KANA  ";
            str = str + " ,TEL1  ";
            str = str + " ,TEL2  ";
            str = str + " ,MAIL1  ";
            str = str + " ,MAIL1_DM_FLG  ";
            str = str + " ,SEX  ";
            str = str + " ,AEG  ";
            str = str + " ,BIRTHDAY ";
            str = str + " ,ZENKAI_DM_DATE";
            str = str + " ,SAISYU_RAITEN_BI ";
            str = str + " ,HATSU_RAITEN_BI ";
            str = str + " ,MAIN_STAFF_NAME ";
            str = str + " FROM MST_USER ";
            str = str + " WHERE ";
            str = str + "  USER_ID > 0";
            str = str + STR絞り込み1;


            Ctrl_Initialize_List(str);
        }
        #endregion
        #region カスタム候補クリック
        /// <summary>
        /// Matches up to nine custom columns against the text of their combo boxes, combining every
        /// filled box with and.
        /// </summary>
        private void Btn_検索_カスタム_ClickButtonArea(object Sender, MouseEventArgs e)
        {
            clsStr clsStr = new clsStr();
            string STR = "";

            string STR絞り込み = "";
            // Emptiness is tested before trimming, so a box holding only spaces still adds a
            // condition, built from the trimmed, empty text.
            if (combo_custom01.Text.Length > 0) { STR絞り込み = STR絞り込み + " and CUSTOM01=" + clsStr.StrChange(combo_custom01.Text.Trim()); }
            if (combo_custom02.Text.Length > 0) { STR絞り込み = STR絞り込み + " and CUSTOM02=" + clsStr.StrChange(combo_custom02.Text.Trim()); }
            if (combo_custom03.Text.Length > 0) { STR絞り込み = STR絞り込み + " and CUSTOM03=" + clsStr.StrChange(combo_custom03.Text.Trim()); }
            if (combo_custom04.Text.Length > 0) { STR絞り込み = STR絞り込み + " and CUSTOM04=" + clsStr.StrChange(combo_custom04.Text.Trim()); }
            if (combo_custom05.Text.Length > 0) { STR絞り込み = STR絞り込み + " and CUSTOM05=" + clsStr.StrChange(combo_custom05.Text.Trim()); }
            if (combo_custom06.Text.Length > 0) { STR絞り込み = STR絞り込み + " and CUSTOM06=" + clsStr.StrChange(combo_custom06.Text.Trim()); }
            if (combo_custom07.Text.Length > 0) { STR絞り込み = STR絞り込み + " and CUSTOM07=" + clsStr.StrChange(combo_custom07.Text.Trim()); }
            if (combo_custom08.Text.Length > 0) { STR絞り込み = STR絞り込み + " and CUSTOM08=" + clsStr.StrChange(combo_custom08.Text.Trim()); }
            if (combo_custom09.Text.Length > 0) { STR絞り込み = STR絞り込み + " and CUSTOM09=" + clsStr.StrChange(combo_custom09.Text.Trim()); }

            STR = "";
            STR = STR + " SELECT  ";
            STR = STR + "  USER_SHOP_ID ";
            STR = STR + " ,USER_ID  ";
            STR = STR + " ,USER_NAME  ";
            STR = STR + " ,USER_NAME_KANA  ";
            STR = STR + " ,TEL1  ";
            STR = STR + " ,TEL2  ";
            STR = STR + " ,MAIL1  ";
            STR = STR + " ,MAIL1_DM_FLG  ";
            STR = STR + " ,SEX  ";
            STR = STR + " ,AEG  ";
            STR = STR + " ,BIRTHDAY ";
            STR = STR + " ,ZENKAI_DM_DATE";
            STR = STR + " ,SAISYU_RAITEN_BI ";
            STR = STR + " ,HATSU_RAITEN_BI ";
            STR = STR + " ,MAIN_STAFF_NAME ";
            STR = STR + " FROM MST_USER ";
            STR = STR + " WHERE ";
            STR = STR + "  USER_ID > 0";
            STR = STR + STR絞り込み;


            Ctrl_Initialize_List(STR);
        }
        #endregion

        #region 個人情報クリック
        /// <summary>
        /// Matches twelve personal-profile columns against their combo boxes, combining them with
        /// and; boxes left empty add nothing. As in the custom search, text made only of spaces
        /// still adds a condition.
        /// </summary>
        private void Btn_検索_個人_ClickButtonArea(object Sender, MouseEventArgs e)
        {
            clsStr clsStr = new clsStr();
            string STR = "";

            string STR絞り込み = "";
            if (this.combo_血液型.Text.Length > 0) { STR絞り込み = STR絞り込み + " and BLOOD_TYPE=" + clsStr.StrChange(this.combo_血液型.Text.Trim()); }
            if (this.combo_出身地.Text.Length > 0) { STR絞り込み = STR絞り込み + " and SYUSSHINTCH=" + clsStr.StrChange(this.combo_出身地.Text.Trim()); }
            if (this.combo_来店理由.Text.Length > 0) { STR絞り込み = STR絞り込み + " and RAITEN_RIYU=" + clsStr.StrChange(this.combo_来店理由.Text.Trim()); }
            if (this.combo_アレルギー.Text.Length > 0) { STR絞り込み = STR絞り込み + " and ALLERGY=" + clsStr.StrChange(this.combo_アレルギー.Text.Trim()); }
            if (this.combo_家族構成.Text.Length > 0) { STR絞り込み = STR絞り込み + " and FAMILY_INFO=" + clsStr.StrChange(this.combo_家族構成.Text.Trim()); }
            if (this.combo_趣味.Text.Length > 0) { STR絞り込み = STR絞り込み + " and HOBBY=" + clsStr.StrChange(this.combo_趣味.Text.Trim()); }
            if (this.combo_子供.Text.Length > 0) { STR絞り込み = STR絞り込み + " and KODOMO=" + clsStr.StrChange(this.combo_子供.Text.Trim()); }
            if (this.combo_好有名人.Text.Length > 0) { STR絞り込み = STR絞り込み + " and YUMEIJIN=" + clsStr.StrChange(this.combo_好有名人.Text.Trim()); }
            if (this.combo_好話題.Text.Length > 0) { STR絞り込み = STR絞り込み + " and WADAI=" + clsStr.StrChange(this.combo_好話題.Text.Trim()); }
            if (this.combo_雰囲気.Text.Length > 0) { STR絞り込み = STR絞り込み + " and HUNIKI=" + clsStr.StrChange(this.combo_雰囲気.Text.Trim()); }
            if (this.combo_口数.Text.Length > 0) { STR絞り込み = STR絞り込み + " and KUCHIKAZU=" + clsStr.StrChange(this.combo_口数.Text.Trim()); }
            if (this.combo_職業.Text.Length > 0) { STR絞り込み = STR絞り込み + " and SYOKUGYOU=" + clsStr.StrChange(this.combo_職業.Text.Trim()); }

            STR = "";
            STR = STR + " SELECT  ";
            STR = STR + "  USER_SHOP_ID ";
            STR = STR + " ,USER_ID  ";
            STR = STR + " ,USER_NAME  ";
            STR = STR + " ,USER_NAME_KANA  ";
            STR = STR + " ,TEL1  ";
            STR = STR + " ,TEL2  ";
            STR = STR + " ,MAIL1  ";
            STR = STR + " ,MAIL1_DM_FLG  ";
            STR = STR + " ,SEX  ";
            STR = STR + " ,AEG  ";
            STR = STR + " ,BIRTHDAY ";
            STR = STR + " ,ZENKAI_DM_DATE";
            STR = STR + " ,SAISYU_RAITEN_BI ";
            STR = STR + " ,HATSU_RAITEN_BI ";
            STR = STR + " ,MAIN_STAFF_NAME ";
            STR = STR + " FROM MST_USER ";
            STR = STR + " WHERE ";
            STR = STR + "  USER_ID > 0";
            STR = STR + STR絞り込み;


            Ctrl_Initialize_List(STR);
        }
        #endregion

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            // Only the explicit Dispose path, where disposing is true, touches the managed
            // component container; base.Dispose runs in both cases.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

    }
}
