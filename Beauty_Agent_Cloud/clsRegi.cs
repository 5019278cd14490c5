/*
 * Keeps one point-of-sale slip in memory and moves it to and from the database. The Add methods
 * fill the item, payment, discount and voucher arrays at their line counters. Set_POS_Calc derives
 * the totals, payment split, change and settled flag from those arrays, and the UPDATE methods
 * insert the lines as SQL text. Set_New_DEN_No reserves the slip number that added lines copy, and
 * Set_TRAN_DB_UpDate writes the rows before storing that number. Other procedures reload a stored
 * slip, copy one under a new number as a void or receipt, store journal text and export a slip as
 * a tab-separated file.
 */
using Microsoft.VisualBasic;
using System;
using System.IO;
using System.Reflection;
using System.Text;
using System.Threading;
using System.Windows.Forms;

/// <summary>
/// Each instance owns its line arrays, counters and total. Shop, terminal, business date, staff and
/// tax rate are read from global at the moment a line is added or a calculation runs. Lines added
/// after a global value changes therefore carry the new value, while lines added earlier keep the
/// old one.
/// </summary>
internal class clsRegi
{
    /// <summary>
    /// Number of item lines added since Init, and so the index of the next free slot in m_oRs明細.
    /// Set_TRAM_POS_Item_Add writes there, sets LINE_NO to this value plus one and then increments
    /// it. The item insert and Set_取引区分変更_prpc both stop at this count.
    /// </summary>
    public int m_i明細_LineNo;
    /// <summary>
    /// Number of payment lines in use and the next free index in m_oRs会計. Set_TRAM_POS_KAIKEI_Add
    /// raises it by one, but Set_会計_現金最終行へ then resets it to the number of lines left after cash
    /// merging, so it can also fall.
    /// </summary>
    public int m_i会計_LineNo;
    /// <summary>
    /// Matches the 10-slot payment array below.
    /// </summary>
    public const int m_i会計_LineMax = 10;
    /// <summary>
    /// Next free index in m_oRs値割引. Set_TRAM_POS_値割引_UPDATE and Set_取引区分変更_prpc only visit records
    /// below it.
    /// </summary>
    public int m_i値割引_LineNo;
    /// <summary>
    /// Next free index in m_oRsサ券値引, raised by one for each voucher added.
    /// </summary>
    public int m_iサ券値引_LineNo;
    /// <summary>
    /// Payment type codes. The same numbers appear as literals in Set_POS_Calc, Set_会計_現金最終行へ and
    /// Get_入金区分, so a change here must be matched in those places.
    /// </summary>
    private const int m_iC会計タイプ_現金 = 1;
    /// <summary>
    /// Codes 20 and 21, together with 80, 81 and 41 below, form the group that Set_POS_Calc treats
    /// as giving no change. Get_入金区分 maps only 20 and 21 to its credit result.
    /// </summary>
    private const int m_iC会計タイプ_クレ非連動 = 20;
    private const int m_iC会計タイプ_クレ連動 = 21;
    /// <summary>
    /// Set_POS_Calc handles 51 in its own branch, but the outcome is the same as for the no-change
    /// group: tendering more than is due leaves both change fields at 0.
    /// </summary>
    private const int m_iC会計タイプ_金券 = 51;
    private const int m_iC会計タイプ_Pカード連動 = 81;
    private const int m_iC会計タイプ_Pカード非連動 = 80;
    private const int m_iC会計タイプ_掛先 = 41;
    /// <summary>
    /// -1 means no slip number has been reserved yet.
    /// </summary>
    public int m_iDEN_No = -1;
    /// <summary>
    /// Copied from the global shop code once, when the instance is created, and not refreshed
    /// afterwards. The methods in this class read global.m_iShopCode directly.
    /// </summary>
    public int m_iSHOP_ID = global.m_iShopCode;
    public int m_iTERM_ID = global.m_iTermCode;
    /// <summary>
    /// Transaction kind, starting at 1, the same value as KUBUN_URI. It is stamped onto each line
    /// as the line is added, and onto the total by Set_POS_Calc and Set_TRAM_POS_TTL_Add.
    /// Set_取引区分変更_prpc changes the lines and the total but not this field.
    /// </summary>
    public int m_iKUBUN = 1;
    /// <summary>
    /// The user and main-staff fields from here to m_sMAIN_STAFF_NAME are copied onto the total
    /// only by Set_TRAM_POS_TTL_Add. Init does not reset them, so they carry over to the next sale
    /// unless the caller sets them again.
    /// </summary>
    public string m_sUSER_NAME = "";
    public int m_iUSER_ID;
    public int m_iUSER_SHOP_ID;
    public int m_iMAIN_STAFF_ID;
    public string m_sMAIN_STAFF_NAME = "";
    /// <summary>
    /// Nomination and new-face flags. They are copied into STAFF_NOMINATION_FLG and NEW_FACE_FLG of
    /// the total and inserted as plain numbers.
    /// </summary>
    public int m_i指名FLG;
    public int m_i新顔FLG;
    public string m_sCI = "";
    public string m_sCO = "";
    /// <summary>
    /// Fixed-capacity buffers. Adding past the end throws IndexOutOfRangeException, because the Add
    /// methods do not check bounds.
    /// </summary>
    public m_obj明細[] m_oRs明細 = new m_obj明細[99];
    public m_obj会計[] m_oRs会計 = new m_obj会計[10];
    public m_obj値割引[] m_oRs値割引 = new m_obj値割引[99];
    public m_objサ券値引[] m_oRsサ券値引 = new m_objサ券値引[99];
    /// <summary>
    /// Header of the slip. It is a struct stored in this field, so its properties are set in place.
    /// Set_POS_Calc fills the amounts, Set_TRAM_POS_TTL_Add fills the header fields, and
    /// Set_Load_Data_proc overwrites everything with a stored header. Init leaves it as it is.
    /// </summary>
    public m_obj合計 m_oRs合計;
    /// <summary>
    /// Point-card number. Set_TRAM_POS_TTL_Add copies it to P_CARD1, which the header insert writes
    /// to the PREPAID_ID column. Init and Init_Pカード both clear it.
    /// </summary>
    public string m_sP_No1 = "";
    /// <summary>
    /// Settled flag. Set_POS_Calc sets it from the tendered total, Init and Init_Pカード clear it, and
    /// Is_POS_Calc returns its opposite.
    /// </summary>
    public bool m_b確定FLG;
    /// <summary>
    /// Reservation id, copied to the total's YOYAKU_ID by Set_TRAM_POS_TTL_Add. Init does not reset
    /// it.
    /// </summary>
    public int m_iYOYAKU_ID;
    /// <summary>
    /// Transaction kinds stored in the KUBUN column. The receipt copy writes 20 and the void writes
    /// 3 as literals.
    /// </summary>
    public const int KUBUN_URI = 1;
    public const int KUBUN_HENPIN = 2;
    public const int KUBUN_REGMINUS = 3;
    public const int KUBUN_HAIKI = 5;
    public const int KUBUN_TRAINING = 19;
    public const int KUBUN_RYOSYUSYO = 20;
    public const int KUBUN_RYOSYUSYO_BUNKATSU = 21;
    public const int KUBUN_KEISANSHO = 6;
    public const int KUBUN_BCD_JOIN_MOTO = 87;
    public const int KUBUN_KOBETSU = 22;
    public const int KUBUN_KOBETSU_MOTO = 88;
    public const int KUBUN_DRAWER_OPNE = 25;
    public const int KUBUN_KOBETSU_TRAINING = 26;
    public const int KUBUN_MNT = 27;
    public const int KUBUN_ORDER = 28;
    public const int KUBUN_SPLIT = 29;
    public const int KUBUN_ZANSU = 31;
    public const int KUBUN_GENKIN_ARIDAKA_PRINT = 40;
    public const int KUBUN_GENKIN_JYUNBIKIN = 41;
    public const int KUBUN_GENKIN_SYUKKIN = 42;
    public const int KUBUN_GENKIN_NYUUKIN = 43;
    public const int KUBUN_GENKIN_KAISYUU = 44;
    public const int KUBUN_GENKIN_RYOUGAE = 45;
    public const int KUBUN_GENKIN_ARIDAKA_TENYUURYOKU_RECEIPT = 46;
    public const int KUBUN_GENKIN_KIKAI_SEISA = 47;
    public const int KUBUN_GENKIN_ARIDAKA = 48;
    public const int KUBUN_GENKIN_SEISAN = 49;
    public const int KUBUN_GENKIN_HOJYUU = 50;
    public const int KUBUN_GENKIN_KAISYUU_END_ALL = 55;
    public const int KUBUN_TENKEN_X = 80;
    public const int KUBUN_KAIKEI_TORIKESHI = 89;
    public const int MAX_TOUROKU = 100;
    public const int MAX_TRAN_ITEM = 400;
    public const int MAX_TRAN_ITEM_SUB = 0;
    public const int MAX_TRAN_KAIKEI = 50;
    public const int MAX_TRAN_NEWARIBIKI = 10;
    public const int MAX_MST_POS_KAIKEI = 100;
    public const int MAX_MST_POS_NEWARIBIKI = 300;
    public const int MAX_MST_POS_KYAKUSOU = 100;
    public const int MAX_TAX_KUBUN = 100;
    public const int MAX_SURYO = 199;

    private clsIniFile GetIniFile()
    {
        return global.cINI;
    }

    /// <summary>
    /// Returns the shared database object from global. Callers in this class treat SQL_Execute's
    /// result as success or failure, and SQL_Select's result as the number of rows placed in the
    /// buffer they pass.
    /// </summary>
    private clsDB GetDB()
    {
        return global.m_objDB;
    }

    /// <summary>
    /// Returns the digits of a whole number, or the word NULL for anything that does not parse.
    /// Non-numeric input therefore becomes the SQL keyword and not quoted text. A comparison like
    /// DEN_NO=NULL matches no rows.
    /// </summary>
    private static string ToSqlNumber(string sValue)
    {
        long lValue;
        if (long.TryParse(sValue, out lValue))
        {
            // The text is re-formatted from the parsed number, so surrounding spaces, leading
            // zeros and a plus sign are dropped: " +007 " becomes 7. A value outside the long
            // range fails the parse and also becomes NULL.
            return lValue.ToString();
        }

        return "NULL";
    }

    /// <summary>
    /// Clears the slip number, point-card number, line counters and the settled flag for a new
    /// sale. The item and payment arrays are emptied, so no lines from an earlier sale remain.
    /// </summary>
    public void Init()
    {
        this.m_iDEN_No = -1;
        this.m_sP_No1 = "";
        this.m_i明細_LineNo = 0;
        this.m_i会計_LineNo = 0;
        // The discount and voucher counters go back to 0, but their arrays are not cleared below.
        // The discount insert and kind-change loops stop at the counter, so old discount records
        // are not written again; the next Add calls overwrite them.
        this.m_i値割引_LineNo = 0;
        this.m_iサ券値引_LineNo = 0;
        // Clearing sets every slot to the struct default, so SHOP_ID becomes 0 everywhere.
        // Set_POS_Calc and the inserts treat SHOP_ID 0 as an empty slot, so nothing from the
        // previous sale is counted.
        Array.Clear(this.m_oRs明細, 0, this.m_oRs明細.Length);
        Array.Clear(this.m_oRs会計, 0, this.m_oRs会計.Length);
        // The total struct is not reset here. Set_POS_Calc zeroes its count, totals and change on
        // its next run, and Set_TRAM_POS_TTL_Add refills its header fields.
        this.m_b確定FLG = false;
    }

    /// <summary>
    /// Point-card reset. It keeps the line counters and arrays as they are.
    /// </summary>
    public void Init_Pカード()
    {
        this.m_iDEN_No = -1;
        this.m_sP_No1 = "";
        this.m_b確定FLG = false;
    }

    /// <summary>
    /// Reserves the next slip number in memory only, as the stored value plus one. It is not
    /// written back until Set_New_DEN_No_UPDATE runs, so two calls in between return the same
    /// number.
    /// </summary>
    public int Set_New_DEN_No()
    {
        int iDEN_No;
        // Reads the last stored slip number from the database-backed settings under section
        // SYSTEM, key DEN_No, and adds one. A stored 1234 reserves 1235.
        iDEN_No = global.Get_DB_INI_Int("SYSTEM", "DEN_No");
        iDEN_No++;
        this.m_iDEN_No = iDEN_No;
        return this.m_iDEN_No;
    }

    /// <summary>
    /// Saves the current slip number as the last one used, then reloads the terminal master. A
    /// failed save only shows a message, and the reload still runs.
    /// </summary>
    public void Set_New_DEN_No_UPDATE()
    {
        bool bSaved;
        // Stores m_iDEN_No as the new last-used number, so the next Set_New_DEN_No returns it plus
        // one. If no number was reserved, m_iDEN_No is still -1 and -1 is what gets stored.
        bSaved = global.Set_DB_INI("SYSTEM", "DEN_No", this.m_iDEN_No.ToString());
        if (!bSaved)
        {
            MessageBox.Show("DB更新時にエラーが発生しました。\nエラー伝票No：>>" + this.m_iDEN_No.ToString());
        }

        global.cMST.Load_MST_TERM();
    }

    /// <summary>
    /// Recomputes the item totals, then the payment split, change, tax and the settled flag, from
    /// the current item and payment lines. The item and payment passes must run in this order,
    /// because the payment split starts from the item total.
    /// </summary>
    public void Set_POS_Calc()
    {
        // The header identity fields are refreshed from global state, the slip number and m_iKUBUN
        // on every run. The total therefore matches the current shop, terminal and business date
        // whenever the amounts are recomputed.
        this.m_oRs合計.SHOP_ID = global.m_iShopCode;
        this.m_oRs合計.TERM_NO = global.m_iTermCode;
        this.m_oRs合計.EOD_DATE = global.m_sEOD_DATE;
        this.m_oRs合計.EOD_NO = global.m_iEOD_No;
        this.m_oRs合計.DEN_NO = this.m_iDEN_No;
        this.m_oRs合計.KUBUN = this.m_iKUBUN;
        // The count and sums are zeroed before the loops. Calling this method again after each
        // added line therefore recomputes them instead of adding to the previous result.
        this.m_oRs合計.Item_GyouSu = 0;
        this.m_oRs合計.Goukei_Kingaku_Komi = decimal.Zero;
        this.m_oRs合計.Goukei_Kingaku_Nuki = decimal.Zero;
        this.m_oRs合計.TURI = decimal.Zero;
        // Item lines are read until the first slot whose SHOP_ID is 0. Lines marked deleted are
        // recalculated but left out of the count and totals.
        for (int i = 0; i < this.m_oRs明細.GetUpperBound(0); i++)
        {
            if (this.m_oRs明細[i].SHOP_ID == 0)
            {
                break;
            }

            // Line amounts are rebuilt from quantity and unit prices before they are summed, so
            // any direct edit to a line's amounts is overwritten here.
            this.m_oRs明細[i].Calc_Kingaku();

            // The array holds structs, and indexing it yields the stored element itself, so the
            // Calc_Kingaku call above updates the line in place and the sums below read its new
            // amounts. A deleted line still has its amounts rebuilt but adds nothing. For lines of
            // 1100 and 2200 with the second deleted, the count is 1 and Komi is 1100.
            if (this.m_oRs明細[i].LINE_DELETE_FLG == 0)
            {
                this.m_oRs合計.Item_GyouSu = this.m_oRs合計.Item_GyouSu + 1;
                this.m_oRs合計.Goukei_Kingaku_Komi += this.m_oRs明細[i].Kingaku_Komi;
                this.m_oRs合計.Goukei_Kingaku_Nuki += this.m_oRs明細[i].Kingaku_Nuki;
            }
        }

        bool b支払済;
        b支払済 = false;

        decimal dc残額;
        // Starts at the tax-inclusive item total, so discounts that Calc_Kingaku already took off
        // the lines reduce what the payments must cover.
        dc残額 = this.m_oRs合計.Goukei_Kingaku_Komi;
        // Spreads the remaining amount due over the payment lines in order. Each line takes up to
        // its tendered amount. Once a line covers what is left, every later line is cleared by
        // setting SHOP_ID to 0. For example, with a total of 10000, a card line of 6000 records
        // 6000 and leaves 4000. A following cash line of 5000 then records 4000 sold and 1000
        // change.
        for (int i = 0; i < this.m_oRs会計.GetUpperBound(0); i++)
        {
            // Empty slots are skipped rather than ending the loop, because earlier passes may have
            // cleared a slot in the middle of the list.
            if (this.m_oRs会計[i].SHOP_ID == 0)
            {
                continue;
            }

            if (b支払済)
            {
                // The payment insert also stops at the first SHOP_ID 0, so a line cleared here is
                // not written, and it disappears from the slip entirely.
                this.m_oRs会計[i].SHOP_ID = 0;
            }
            else
            {
                // Each live line first claims everything still due. The branches below keep that
                // amount, or cut it back to the tendered amount when the tender is short. A type
                // outside all three branches keeps the full remaining amount as its sold amount,
                // leaves the remaining amount unchanged for the next line and does not end the
                // split.
                this.m_oRs会計[i].KAIKEI_URIAGE = dc残額;
                // Credit, point-card and account payments never give change. If the tendered
                // amount covers the rest, change stays zero and the sale counts as settled.
                if (this.m_oRs会計[i].KAIKEI_TYPE == 20 || this.m_oRs会計[i].KAIKEI_TYPE == 21 || this.m_oRs会計[i].KAIKEI_TYPE == 81 || this.m_oRs会計[i].KAIKEI_TYPE == 80 || this.m_oRs会計[i].KAIKEI_TYPE == 41)
                {
                    // Difference between tendered and due. Zero or more means this line finishes
                    // the sale; a negative value is the amount still missing. For 12000 tendered
                    // by card against 10000 due, the difference is 2000, no change is given, and
                    // URIAGE stays 10000.
                    decimal dc差額;
                    dc差額 = this.m_oRs会計[i].KAIKEI_AZUKARI - this.m_oRs会計[i].KAIKEI_URIAGE;
                    if (dc差額 >= decimal.Zero)
                    {
                        this.m_oRs会計[i].GENKIN_TURI = decimal.Zero;
                        this.m_oRs会計[i].SYOHINKEN_TURI = decimal.Zero;
                        b支払済 = true;
                    }
                    else
                    {
                        // Shortfall case: this line only covers its tendered amount, and the rest
                        // carries to the next line. For example, 4000 due against 1500 tendered
                        // leaves 2500 for the next line.
                        dc残額 = dc差額 * decimal.MinusOne;
                        this.m_oRs会計[i].KAIKEI_URIAGE = this.m_oRs会計[i].KAIKEI_AZUKARI;
                        this.m_oRs会計[i].GENKIN_TURI = decimal.Zero;
                        this.m_oRs会計[i].SYOHINKEN_TURI = decimal.Zero;
                    }
                }
                else if (this.m_oRs会計[i].KAIKEI_TYPE == 51)
                {
                    // Same arithmetic as above, for type 51. With 5000 tendered against 4200 due,
                    // URIAGE is 4200 and the 800 excess is not recorded as change in either field.
                    decimal dc差額;
                    dc差額 = this.m_oRs会計[i].KAIKEI_AZUKARI - this.m_oRs会計[i].KAIKEI_URIAGE;
                    if (dc差額 >= decimal.Zero)
                    {
                        this.m_oRs会計[i].GENKIN_TURI = decimal.Zero;
                        this.m_oRs会計[i].SYOHINKEN_TURI = decimal.Zero;
                        b支払済 = true;
                    }
                    else
                    {
                        dc残額 = dc差額 * decimal.MinusOne;
                        this.m_oRs会計[i].KAIKEI_URIAGE = this.m_oRs会計[i].KAIKEI_AZUKARI;
                        this.m_oRs会計[i].GENKIN_TURI = decimal.Zero;
                        this.m_oRs会計[i].SYOHINKEN_TURI = decimal.Zero;
                    }
                }
                else if (this.m_oRs会計[i].KAIKEI_TYPE == 1)
                {
                    // Cash is the only branch that records change. With 5000 tendered against 4200
                    // due, the difference of 800 becomes GENKIN_TURI and URIAGE stays 4200.
                    // Set_会計_現金最終行へ merges the cash lines and moves them last, so cash meets
                    // whatever the other payment lines left.
                    decimal dc差額;
                    dc差額 = this.m_oRs会計[i].KAIKEI_AZUKARI - this.m_oRs会計[i].KAIKEI_URIAGE;
                    if (dc差額 >= decimal.Zero)
                    {
                        this.m_oRs会計[i].GENKIN_TURI = dc差額;
                        this.m_oRs会計[i].SYOHINKEN_TURI = decimal.Zero;
                        b支払済 = true;
                    }
                    else
                    {
                        dc残額 = dc差額 * decimal.MinusOne;
                        this.m_oRs会計[i].KAIKEI_URIAGE = this.m_oRs会計[i].KAIKEI_AZUKARI;
                        this.m_oRs会計[i].GENKIN_TURI = decimal.Zero;
                        this.m_oRs会計[i].SYOHINKEN_TURI = decimal.Zero;
                    }
                }
            }
        }

        // The header sums are rebuilt from the lines after the split. Lines emptied above, once
        // the sale was covered, are not summed, because this loop stops at the first of them.
        this.m_oRs合計.AZUKARI_Gaku = decimal.Zero;
        this.m_oRs合計.TURI = decimal.Zero;
        this.m_oRs合計.SYOHINKEN_TURI = decimal.Zero;
        // Totals stop at the first empty slot. This relies on the lines being packed from index 0,
        // which Set_会計_現金最終行へ keeps true.
        for (int i = 0; i < this.m_oRs会計.GetUpperBound(0); i++)
        {
            if (this.m_oRs会計[i].SHOP_ID == 0)
            {
                break;
            }

            // Tendered amounts are summed here, not the applied URIAGE. A card tender of 12000
            // against 10000 due gives AZUKARI_Gaku 12000 with TURI 0, and the sale still counts as
            // settled.
            this.m_oRs合計.AZUKARI_Gaku += this.m_oRs会計[i].KAIKEI_AZUKARI;
            this.m_oRs合計.TURI += this.m_oRs会計[i].GENKIN_TURI;
            this.m_oRs合計.SYOHINKEN_TURI += this.m_oRs会計[i].SYOHINKEN_TURI;
            // Tax is taken out of the tax-inclusive total, rounded down. At a rate of 10, a total
            // of 11000 gives floor(11000 * 10 / 110) = 1000. The value depends only on the total,
            // so every pass through this loop gives the same result. It is only set when at least
            // one payment line exists.
            this.m_oRs合計.Goukei_Kingaku_Zei = Math.Floor(this.m_oRs合計.Goukei_Kingaku_Komi * global.m_iTAX_RATE / (global.m_iTAX_RATE + 100));
        }

        // The sale is settled once the total tendered reaches the tax-inclusive total. A settled
        // sale keeps the change summed from the lines.
        if (this.m_oRs合計.AZUKARI_Gaku >= this.m_oRs合計.Goukei_Kingaku_Komi)
        {
            // Equal sums also settle. A sale with no items and no payments, 0 against 0, is
            // therefore marked settled.
            this.m_b確定FLG = true;
            return;
        }

        // When unsettled, TURI holds the shortfall as a negative number. For example, 3000
        // tendered against 5000 due gives -2000.
        this.m_b確定FLG = false;
        this.m_oRs合計.TURI = this.m_oRs合計.AZUKARI_Gaku - this.m_oRs合計.Goukei_Kingaku_Komi;
    }

    /// <summary>
    /// m_iLine is a zero-based slot index, not the one-based LINE_NO. The line keeps its slot and
    /// number and is still inserted, with Line_Delete_Flg 1. It is left out of the count and totals
    /// from the next Set_POS_Calc on; totals are not recalculated here.
    /// </summary>
    public void Set_TRAM_POS_Item_Del(int m_iLine)
    {
        this.m_oRs明細[m_iLine].LINE_DELETE_FLG = 1;
    }

    /// <summary>
    /// Inserts discount records into TRAN_POS_NEWARIBIKI. Because results are combined with &amp;=,
    /// every record is attempted even after a failed insert, and the method returns false if any
    /// insert failed.
    /// </summary>
    public bool Set_TRAM_POS_値割引_UPDATE()
    {
        string sSQL;
        clsStr objStr;
        sSQL = "";
        objStr = new clsStr();
        bool bOK = true;
        // Inserts one row per discount record, including ones marked deleted.
        for (int i = 0; i < this.m_i値割引_LineNo; i++)
        {
            // The loop ends at the counter or at the first record with SHOP_ID 0, whichever comes
            // first.
            if (this.m_oRs値割引[i].SHOP_ID == 0)
            {
                break;
            }

            sSQL = "";
            sSQL += " INSERT INTO TRAN_POS_NEWARIBIKI  ";
            sSQL += " ( ";
            sSQL += "   SHOP_ID ";
            sSQL += "  ,TERM_ID ";
            sSQL += "  ,EOD_DATE ";
            sSQL += "  ,EOD_NO ";
            sSQL += "  ,DEN_NO ";
            sSQL += "  ,LINE_NO ";
            sSQL += "  ,KUBUN ";
            sSQL += "  ,POS_DATETIME ";
            sSQL += "  ,DELETE_FLG ";
            // NEWARIBIKI_NAME is held on the record but is not one of the inserted columns.
            sSQL += "  ,NEWARIBIKI_TYPE ";
            sSQL += "  ,NEWARIBIKI_ID ";
            sSQL += "  ,NEWARIBIKI_GAKU ";
            sSQL += "  ,NEWARIBIKI_LINE_NO ";
            sSQL += "  ,WARIBIKI_RITSU ";
            sSQL += "  ,HIURIAGE_FLG ";
            sSQL += " , CREATE_DATE ";
            sSQL += " , CREATE_STAFF_ID ";
            sSQL += " , UPDATE_DATE ";
            sSQL += " , UPDATE_STAFF_ID ";
            sSQL += " ) ";
            sSQL += " VALUES ";
            sSQL += " ( ";
            sSQL = sSQL + "   " + this.m_oRs値割引[i].SHOP_ID.ToString();
            sSQL = sSQL + " , " + this.m_oRs値割引[i].TERM_NO.ToString();
            sSQL = sSQL + " , " + objStr.StrDateTime(this.m_oRs値割引[i].EOD_DATE);
            sSQL = sSQL + " , " + this.m_oRs値割引[i].EOD_NO.ToString();
            // DEN_NO is the value m_iDEN_No had when the record was added. Unlike the item insert,
            // it is not refreshed from the total here, so a discount added before a slip number
            // was reserved keeps -1.
            sSQL = sSQL + " , " + this.m_oRs値割引[i].DEN_NO.ToString();
            sSQL = sSQL + " , " + this.m_oRs値割引[i].LINE_NO.ToString();
            sSQL = sSQL + " , " + this.m_oRs値割引[i].KUBUN.ToString();
            sSQL = sSQL + " , " + objStr.StrDateTime(this.m_oRs値割引[i].POS_DATETIME);
            sSQL = sSQL + " , " + this.m_oRs値割引[i].DELETE_FLG.ToString();
            sSQL = sSQL + " , " + this.m_oRs値割引[i].NEWARIBIKI_TYPE.ToString();
            sSQL = sSQL + " , " + this.m_oRs値割引[i].NEWARIBIKI_ID.ToString();
            sSQL = sSQL + " , " + this.m_oRs値割引[i].NEWARIBIKI_GAKU.ToString();
            sSQL = sSQL + " , " + this.m_oRs値割引[i].NEWARIBIKI_LINE_NO.ToString();
            sSQL = sSQL + " , " + this.m_oRs値割引[i].WARIBIKI_RITSU.ToString();
            sSQL = sSQL + " , " + this.m_oRs値割引[i].HIURIAGE_FLG.ToString();
            sSQL = sSQL + " , " + objStr.StrDateTime(this.m_oRs値割引[i].CREATE_DATE);
            sSQL = sSQL + " , " + this.m_oRs値割引[i].CREATE_STAFF;
            sSQL = sSQL + " , " + objStr.StrDateTime(this.m_oRs値割引[i].UPDATE_DATE);
            sSQL = sSQL + " , " + this.m_oRs値割引[i].UPDATE_STAFF;
            sSQL += "  )";
            sSQL += "  ";
            bOK &= this.GetDB().SQL_Execute(sSQL);
        }
        return bOK;
    }

    /// <summary>
    /// Marks only the first record pointing at this item line as deleted, and zeroes its amount.
    /// The record stays in the array and is still inserted, with DELETE_FLG 1.
    /// </summary>
    public void Set_TRAM_POS_値割引_Del(int m_i対象明細_LineNo)
    {
        // The scan starts at slot 0 and stops at the first match. With two records on the same
        // item line, only the earlier one is cleared. Calling the method again finds that same
        // record again, because its NEWARIBIKI_LINE_NO is left unchanged.
        for (int i = 0; i < this.m_oRs値割引.GetUpperBound(0); i++)
        {
            if (this.m_oRs値割引[i].NEWARIBIKI_LINE_NO == m_i対象明細_LineNo)
            {
                this.m_oRs値割引[i].DELETE_FLG = 1;
                this.m_oRs値割引[i].NEWARIBIKI_TYPE = 0;
                this.m_oRs値割引[i].NEWARIBIKI_ID = 0;
                this.m_oRs値割引[i].NEWARIBIKI_GAKU = decimal.Zero;
                break;
            }
        }
    }

    /// <summary>
    /// Appends a price or percentage discount record at the next slot. NEWARIBIKI_LINE_NO keeps the
    /// caller's item line number as given. The type and code strings must be numeric, because
    /// Convert.ToInt32 throws on anything else.
    /// </summary>
    public void Set_TRAM_POS_値割引_Add(int m_i対象明細_LineNo, string m_s値割引CODE, string m_s値割引TYPE, int m_i率, decimal m_dc値割引額, string m_s値割引名)
    {
        // The record is written at the slot given by the counter. Setting SHOP_ID to the shop code
        // makes it visible to the insert loop, which stops at the first SHOP_ID 0.
        this.m_oRs値割引[this.m_i値割引_LineNo].SHOP_ID = global.m_iShopCode;
        this.m_oRs値割引[this.m_i値割引_LineNo].TERM_NO = global.m_iTermCode;
        this.m_oRs値割引[this.m_i値割引_LineNo].EOD_DATE = global.m_sEOD_DATE;
        this.m_oRs値割引[this.m_i値割引_LineNo].EOD_NO = global.m_iEOD_No;
        this.m_oRs値割引[this.m_i値割引_LineNo].DEN_NO = this.m_iDEN_No;
        // LINE_NO follows the order in which records were added, starting at 1. The third discount
        // gets LINE_NO 3, whatever item it applies to.
        this.m_oRs値割引[this.m_i値割引_LineNo].LINE_NO = this.m_i値割引_LineNo + 1;
        this.m_oRs値割引[this.m_i値割引_LineNo].KUBUN = this.m_iKUBUN;
        // Each timestamp calls DateAndTime.Now separately and uses the fixed pattern yyyy/MM/dd
        // HH:mm:ss. POS_DATETIME, CREATE_DATE and UPDATE_DATE can therefore differ by a second if
        // the clock ticks between the calls.
        this.m_oRs値割引[this.m_i値割引_LineNo].POS_DATETIME = DateAndTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
        this.m_oRs値割引[this.m_i値割引_LineNo].NEWARIBIKI_TYPE = Convert.ToInt32(m_s値割引TYPE);
        this.m_oRs値割引[this.m_i値割引_LineNo].NEWARIBIKI_ID = Convert.ToInt32(m_s値割引CODE);
        this.m_oRs値割引[this.m_i値割引_LineNo].NEWARIBIKI_GAKU = m_dc値割引額;
        this.m_oRs値割引[this.m_i値割引_LineNo].NEWARIBIKI_NAME = m_s値割引名;
        this.m_oRs値割引[this.m_i値割引_LineNo].NEWARIBIKI_LINE_NO = m_i対象明細_LineNo;
        this.m_oRs値割引[this.m_i値割引_LineNo].WARIBIKI_RITSU = m_i率;
        this.m_oRs値割引[this.m_i値割引_LineNo].CREATE_DATE = DateAndTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
        this.m_oRs値割引[this.m_i値割引_LineNo].CREATE_STAFF = global.m_sSTAFF_ID;
        this.m_oRs値割引[this.m_i値割引_LineNo].UPDATE_DATE = DateAndTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
        this.m_oRs値割引[this.m_i値割引_LineNo].UPDATE_STAFF = global.m_sSTAFF_ID;
        this.m_i値割引_LineNo++;
    }

    /// <summary>
    /// Records the voucher in a separate list. Set_TRAN_DB_UpDate never writes this list.
    /// </summary>
    public void Set_TRAM_POS_サービス券値引_Add(int m_i対象明細_LineNo, decimal m_dcサ券値引額, string m_sサ券値引名, string m_sサ券値引CODE)
    {
        decimal dc値引後単価;
        // Takes the voucher amount off the unit price and rebuilds the line as if the quantity
        // were 1. For example, 1100 minus a 200 voucher gives 900. At a rate of 10, the
        // tax-exclusive price is 900 - floor(900 * 10 / 110) = 900 - 81 = 819, and the tax is 81.
        // The index is the zero-based slot of the target item.
        dc値引後単価 = this.m_oRs明細[m_i対象明細_LineNo].Tanka_Komi - m_dcサ券値引額;
        // Nothing limits the result, so a voucher of 800 on a 500 price leaves a unit price of
        // -300.
        this.m_oRs明細[m_i対象明細_LineNo].Tanka_Komi = dc値引後単価;
        // The amount is set for one unit here even when Suryo is larger. The next Set_POS_Calc
        // rebuilds it from Suryo and the reduced unit price, so a quantity of 2 at 900 becomes
        // 1800.
        this.m_oRs明細[m_i対象明細_LineNo].Kingaku_Komi = decimal.One * dc値引後単価;
        this.m_oRs明細[m_i対象明細_LineNo].Tanka_Nuki = dc値引後単価 - Math.Floor(dc値引後単価 * global.m_iTAX_RATE / (global.m_iTAX_RATE + 100));
        this.m_oRs明細[m_i対象明細_LineNo].Tanka_Zei = this.m_oRs明細[m_i対象明細_LineNo].Tanka_Komi - this.m_oRs明細[m_i対象明細_LineNo].Tanka_Nuki;
        this.m_oRs明細[m_i対象明細_LineNo].Kingaku_Nuki = this.m_oRs明細[m_i対象明細_LineNo].Kingaku_Komi - Math.Floor(this.m_oRs明細[m_i対象明細_LineNo].Kingaku_Komi * global.m_iTAX_RATE / (global.m_iTAX_RATE + 100));
        this.m_oRs明細[m_i対象明細_LineNo].Kingaku_Zei = this.m_oRs明細[m_i対象明細_LineNo].Kingaku_Komi - this.m_oRs明細[m_i対象明細_LineNo].Kingaku_Nuki;
        // The item line was already changed above, so the voucher reaches the stored item amounts
        // through the line itself, not through this record.
        this.m_oRsサ券値引[this.m_iサ券値引_LineNo].SHOP_ID = global.m_iShopCode;
        this.m_oRsサ券値引[this.m_iサ券値引_LineNo].TERM_NO = global.m_iTermCode;
        this.m_oRsサ券値引[this.m_iサ券値引_LineNo].EOD_DATE = global.m_sEOD_DATE;
        this.m_oRsサ券値引[this.m_iサ券値引_LineNo].EOD_NO = global.m_iEOD_No;
        this.m_oRsサ券値引[this.m_iサ券値引_LineNo].DEN_NO = this.m_iDEN_No;
        this.m_oRsサ券値引[this.m_iサ券値引_LineNo].LINE_NO = this.m_iサ券値引_LineNo + 1;
        this.m_oRsサ券値引[this.m_iサ券値引_LineNo].KUBUN = this.m_iKUBUN;
        this.m_oRsサ券値引[this.m_iサ券値引_LineNo].POS_DATETIME = DateAndTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
        this.m_oRsサ券値引[this.m_iサ券値引_LineNo].NEBIKI_CODE = m_sサ券値引CODE;
        this.m_oRsサ券値引[this.m_iサ券値引_LineNo].NEBIKI_GAKU = m_dcサ券値引額;
        this.m_oRsサ券値引[this.m_iサ券値引_LineNo].NEBIKI_NAME = m_sサ券値引名;
        // Stored one-based, to match the item's LINE_NO.
        this.m_oRsサ券値引[this.m_iサ券値引_LineNo].NEBIKI_LINE_NO = m_i対象明細_LineNo + 1;
        this.m_oRsサ券値引[this.m_iサ券値引_LineNo].CREATE_DATE = DateAndTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
        this.m_oRsサ券値引[this.m_iサ券値引_LineNo].CREATE_STAFF = global.m_sSTAFF_ID;
        this.m_oRsサ券値引[this.m_iサ券値引_LineNo].UPDATE_DATE = DateAndTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
        this.m_oRsサ券値引[this.m_iサ券値引_LineNo].UPDATE_STAFF = global.m_sSTAFF_ID;
        this.m_iサ券値引_LineNo++;
    }

    /// <summary>
    /// Stores the discount on the item itself. Calc_Kingaku subtracts NEWARIBIKI_GAKU from the line
    /// amount on the next recalculation.
    /// </summary>
    public void Set_TRAM_POS_Item_値割引(int m_i対象明細_LineNo, decimal m_dc値割引額, string m_s値割引名, string m_s値割引CD)
    {
        // getInt converts the code text to a number for NEWARIBIKI_ID, which the item insert
        // writes unquoted.
        this.m_oRs明細[m_i対象明細_LineNo].NEWARIBIKI_ID = global.getInt(m_s値割引CD);
        // This is an assignment, not an addition, so calling again for the same line replaces the
        // earlier discount. Calc_Kingaku takes the amount off the line once, not once per unit.
        this.m_oRs明細[m_i対象明細_LineNo].NEWARIBIKI_GAKU = m_dc値割引額;
        this.m_oRs明細[m_i対象明細_LineNo].NEWARIBIKI_NAME = m_s値割引名;
    }

    /// <summary>
    /// Appends an item at the next free slot with a one-based LINE_NO. Quantity and tax split are
    /// fixed here, and Set_POS_Calc later rebuilds the amounts from the unit prices.
    /// </summary>
    public void Set_TRAM_POS_Item_Add(string m_sUSER_ID, string m_sPLU_ITEM_CD, string m_sPLU_ITEM_NAME, int m_i数量, decimal m_i単価税込, int m_i部門CD, int m_iWK_STAFF_ID, string m_sWK_STAFF_NAME, int m_iWK_POINT)
    {
        // The slot and LINE_NO both come from m_i明細_LineNo, so the first item after Init goes to
        // slot 0 with LINE_NO 1. DEN_NO is copied from m_iDEN_No now, and replaced by the total's
        // slip number when the item is inserted.
        this.m_oRs明細[this.m_i明細_LineNo].SHOP_ID = global.m_iShopCode;
        this.m_oRs明細[this.m_i明細_LineNo].TERM_NO = global.m_iTermCode;
        this.m_oRs明細[this.m_i明細_LineNo].EOD_DATE = global.m_sEOD_DATE;
        this.m_oRs明細[this.m_i明細_LineNo].EOD_NO = global.m_iEOD_No;
        this.m_oRs明細[this.m_i明細_LineNo].DEN_NO = this.m_iDEN_No;
        this.m_oRs明細[this.m_i明細_LineNo].LINE_NO = this.m_i明細_LineNo + 1;
        this.m_oRs明細[this.m_i明細_LineNo].KUBUN = this.m_iKUBUN;
        this.m_oRs明細[this.m_i明細_LineNo].POS_DATETIME = DateAndTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
        this.m_oRs明細[this.m_i明細_LineNo].BUMON_ID = m_i部門CD;
        this.m_oRs明細[this.m_i明細_LineNo].PLU_CODE = m_sPLU_ITEM_CD;
        this.m_oRs明細[this.m_i明細_LineNo].PLU_NAME = m_sPLU_ITEM_NAME;
        // The quantity is an int and the tax-inclusive unit price a decimal. The line amount below
        // is their product, so 3 at 1000 gives 3000.
        this.m_oRs明細[this.m_i明細_LineNo].Suryo = m_i数量;
        this.m_oRs明細[this.m_i明細_LineNo].Tanka_Komi = m_i単価税込;
        this.m_oRs明細[this.m_i明細_LineNo].Kingaku_Komi = (decimal)m_i数量 * m_i単価税込;
        // Splits the tax-inclusive price into net price and tax at the configured rate, rounding
        // the tax down. At a rate of 10, for 1100 the tax is 100 and the net is 1000. For 1000 the
        // tax is floor(90.90) = 90 and the net is 910.
        this.m_oRs明細[this.m_i明細_LineNo].Tanka_Nuki = m_i単価税込 - Math.Floor(m_i単価税込 * global.m_iTAX_RATE / (global.m_iTAX_RATE + 100));
        this.m_oRs明細[this.m_i明細_LineNo].Tanka_Zei = this.m_oRs明細[this.m_i明細_LineNo].Tanka_Komi - this.m_oRs明細[this.m_i明細_LineNo].Tanka_Nuki;
        // The amount's tax is computed from the line total, not as quantity times unit tax. For 3
        // x 1000 at a rate of 10, the tax is floor(3000 * 10 / 110) = 272, whereas 3 x 90 = 270.
        this.m_oRs明細[this.m_i明細_LineNo].Kingaku_Nuki = this.m_oRs明細[this.m_i明細_LineNo].Kingaku_Komi - Math.Floor(this.m_oRs明細[this.m_i明細_LineNo].Kingaku_Komi * global.m_iTAX_RATE / (global.m_iTAX_RATE + 100));
        this.m_oRs明細[this.m_i明細_LineNo].Kingaku_Zei = this.m_oRs明細[this.m_i明細_LineNo].Kingaku_Komi - this.m_oRs明細[this.m_i明細_LineNo].Kingaku_Nuki;
        // getInt is used because the user id arrives as text.
        this.m_oRs明細[this.m_i明細_LineNo].USER_ID = global.getInt(m_sUSER_ID);
        this.m_oRs明細[this.m_i明細_LineNo].work_STAFF_ID = m_iWK_STAFF_ID;
        this.m_oRs明細[this.m_i明細_LineNo].work_STAFF_NAME = m_sWK_STAFF_NAME;
        this.m_oRs明細[this.m_i明細_LineNo].work_STAFF_POINT = m_iWK_POINT;
        // A new line starts with no discount amount and no discount name. NEWARIBIKI_ID,
        // LINE_DELETE_FLG, DELETE_FLG, HIURIAGE_FLG and BUMON_KUBUN are not set here and keep
        // whatever the slot held, which is 0 after Init.
        this.m_oRs明細[this.m_i明細_LineNo].NEWARIBIKI_GAKU = decimal.Zero;
        this.m_oRs明細[this.m_i明細_LineNo].NEWARIBIKI_NAME = "";
        // Held as the text 0. The item insert quotes it through StrChange, while the header insert
        // writes its own LINE_DELETE_ID unquoted.
        this.m_oRs明細[this.m_i明細_LineNo].LINE_DELETE_ID = "0";
        this.m_oRs明細[this.m_i明細_LineNo].LINE_DELETE_RIYU = "";
        this.m_oRs明細[this.m_i明細_LineNo].CREATE_DATE = DateAndTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
        this.m_oRs明細[this.m_i明細_LineNo].CREATE_STAFF = global.m_sSTAFF_ID;
        this.m_oRs明細[this.m_i明細_LineNo].UPDATE_DATE = DateAndTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
        this.m_oRs明細[this.m_i明細_LineNo].UPDATE_STAFF = global.m_sSTAFF_ID;
        this.m_i明細_LineNo++;
    }

    /// <summary>
    /// Inserts one TRAN_POS_ITEM row per item, up to the counter or the first empty slot. The slip
    /// number comes from the total, so Set_POS_Calc or Set_TRAM_POS_TTL_Add must run first.
    /// </summary>
    public bool Set_TRAM_POS_Item_UPDATE()
    {
        // Because results are combined with &=, every line is attempted even after a failed
        // insert, and the method returns false if any insert failed.
        string sSQL;
        clsStr objStr;
        sSQL = "";
        objStr = new clsStr();
        bool bOK = true;
        for (int i = 0; i < this.m_i明細_LineNo; i++)
        {
            if (this.m_oRs明細[i].SHOP_ID == 0)
            {
                break;
            }

            // Copies the total's slip number onto the line so the rows stay joined to their
            // header.
            this.m_oRs明細[i].DEN_NO = this.m_oRs合計.DEN_NO;
            sSQL = "";
            sSQL += " INSERT INTO TRAN_POS_ITEM  ";
            sSQL += " ( ";
            sSQL += "   SHOP_ID ";
            sSQL += " , TERM_ID ";
            sSQL += " , EOD_DATE ";
            sSQL += " , EOD_NO ";
            sSQL += " , DEN_NO ";
            sSQL += " , LINE_No ";
            sSQL += " , KUBUN ";
            sSQL += " , POS_DATETIME ";
            // Deleted lines are inserted too, with Line_Delete_Flg 1. The stored slip keeps every
            // line that was keyed, while the header's ITEM_GYOUSU counts only the lines not
            // deleted.
            sSQL += " , Line_Delete_Flg ";
            sSQL += " , DELETE_FLG ";
            sSQL += " , BUMON_ID ";
            sSQL += " , PLU_CODE ";
            sSQL += " , PLU_NAME ";
            sSQL += " , Suryo ";
            sSQL += " , Tanka_Komi ";
            sSQL += " , Tanka_nuki ";
            sSQL += " , Tanka_Zei ";
            sSQL += " , Kingaku_Komi ";
            sSQL += " , Kingaku_nuki ";
            sSQL += " , Kingaku_Zei ";
            sSQL += " , USER_ID ";
            sSQL += " , work_STAFF_ID ";
            sSQL += " , work_STAFF_NAME  ";
            sSQL += " , work_POINT  ";
            sSQL += " , LINE_DELETE_ID ";
            sSQL += " , LINE_DELETE_RIYU ";
            sSQL += " , NEWARIBIKI_ID ";
            sSQL += " , NEWARIBIKI_GAKU ";
            sSQL += " , NEWARIBIKI_NAME ";
            sSQL += " , HIURIAGE_FLG ";
            sSQL += " , BUMON_KUBUN ";
            sSQL += " , RYOUKIN_MEMO ";
            sSQL += " , CREATE_DATE ";
            sSQL += " , CREATE_STAFF_ID ";
            sSQL += " , UPDATE_DATE ";
            sSQL += " , UPDATE_STAFF_ID ";
            sSQL += " ) ";
            sSQL += " VALUES ";
            sSQL += " ( ";
            sSQL = sSQL + "   " + this.m_oRs明細[i].SHOP_ID.ToString();
            sSQL = sSQL + " , " + this.m_oRs明細[i].TERM_NO.ToString();
            sSQL = sSQL + " , " + objStr.StrDateTime(this.m_oRs明細[i].EOD_DATE);
            sSQL = sSQL + " , " + this.m_oRs明細[i].EOD_NO.ToString();
            sSQL = sSQL + " , " + this.m_oRs明細[i].DEN_NO.ToString();
            sSQL = sSQL + " , " + this.m_oRs明細[i].LINE_NO.ToString();
            sSQL = sSQL + " , " + this.m_oRs明細[i].KUBUN.ToString();
            sSQL = sSQL + " , " + objStr.StrDateTime(this.m_oRs明細[i].POS_DATETIME);
            sSQL = sSQL + " , " + this.m_oRs明細[i].LINE_DELETE_FLG.ToString();
            sSQL = sSQL + " , " + this.m_oRs明細[i].DELETE_FLG.ToString();
            sSQL = sSQL + " , " + this.m_oRs明細[i].BUMON_ID.ToString();
            // Text columns pass through StrChange and date-time text through StrDateTime before
            // being appended. Numeric columns are appended as their ToString text, without quotes.
            sSQL = sSQL + " , " + objStr.StrChange(this.m_oRs明細[i].PLU_CODE);
            sSQL = sSQL + " , " + objStr.StrChange(this.m_oRs明細[i].PLU_NAME);
            sSQL = sSQL + " , " + this.m_oRs明細[i].Suryo.ToString();
            sSQL = sSQL + " , " + this.m_oRs明細[i].Tanka_Komi.ToString();
            sSQL = sSQL + " , " + this.m_oRs明細[i].Tanka_Nuki.ToString();
            sSQL = sSQL + " , " + this.m_oRs明細[i].Tanka_Zei.ToString();
            sSQL = sSQL + " , " + this.m_oRs明細[i].Kingaku_Komi.ToString();
            sSQL = sSQL + " , " + this.m_oRs明細[i].Kingaku_Nuki.ToString();
            sSQL = sSQL + " , " + this.m_oRs明細[i].Kingaku_Zei.ToString();
            sSQL = sSQL + " , " + this.m_oRs明細[i].USER_ID.ToString();
            sSQL = sSQL + " , " + this.m_oRs明細[i].work_STAFF_ID.ToString();
            sSQL = sSQL + " , " + objStr.StrChange(this.m_oRs明細[i].work_STAFF_NAME);
            sSQL = sSQL + " , " + this.m_oRs明細[i].work_STAFF_POINT.ToString();
            sSQL = sSQL + " , " + objStr.StrChange(this.m_oRs明細[i].LINE_DELETE_ID);
            sSQL = sSQL + " , " + objStr.StrChange(this.m_oRs明細[i].LINE_DELETE_RIYU);
            sSQL = sSQL + " , " + this.m_oRs明細[i].NEWARIBIKI_ID.ToString();
            sSQL = sSQL + " , " + this.m_oRs明細[i].NEWARIBIKI_GAKU.ToString();
            sSQL = sSQL + " , " + objStr.StrChange(this.m_oRs明細[i].NEWARIBIKI_NAME);
            sSQL = sSQL + " , " + this.m_oRs明細[i].HIURIAGE_FLG.ToString();
            sSQL = sSQL + " , " + this.m_oRs明細[i].BUMON_KUBUN.ToString();
            // RYOUKIN_MEMO is always written as an empty string.
            sSQL = sSQL + " , " + objStr.StrChange(string.Empty);
            sSQL = sSQL + " , " + objStr.StrDateTime(this.m_oRs明細[i].CREATE_DATE);
            // Staff ids are inserted without quotes, so they must hold numeric text.
            sSQL = sSQL + " , " + this.m_oRs明細[i].CREATE_STAFF;
            sSQL = sSQL + " , " + objStr.StrDateTime(this.m_oRs明細[i].UPDATE_DATE);
            sSQL = sSQL + " , " + this.m_oRs明細[i].UPDATE_STAFF;
            sSQL += "  )";
            sSQL += "  ";
            bOK &= this.GetDB().SQL_Execute(sSQL);
        }
        return bOK;
    }

    public void Set_TRAM_POS_KAIKEI_Del(int m_iLineNo)
    {
    }

    /// <summary>
    /// Appends a payment line, then regroups the cash lines. Afterwards the new line may have
    /// moved, and m_i会計_LineNo may have changed. The type and code strings must be numeric.
    /// </summary>
    public void Set_TRAM_POS_KAIKEI_Add(string m_i会計CD, string m_i会計Type, string m_s会計名, decimal m_dc預額, string m_PカードNo, string m_s得意先CD, string m_s得意先名, string m_s金券CD)
    {
        // A non-sales flag on the total is copied onto each new payment line. A line added before
        // the flag was set is not updated.
        if (this.m_oRs合計.HIURIAGE_FLG == 1)
        {
            this.m_oRs会計[this.m_i会計_LineNo].HIURIAGE_FLG = 1;
        }

        // Setting SHOP_ID to the shop code makes the slot live for Set_POS_Calc and the payment
        // insert, which treat SHOP_ID 0 as empty.
        this.m_oRs会計[this.m_i会計_LineNo].SHOP_ID = global.m_iShopCode;
        this.m_oRs会計[this.m_i会計_LineNo].TERM_NO = global.m_iTermCode;
        this.m_oRs会計[this.m_i会計_LineNo].EOD_DATE = global.m_sEOD_DATE;
        this.m_oRs会計[this.m_i会計_LineNo].EOD_NO = global.m_iEOD_No;
        // DEN_NO is taken from m_iDEN_No when the line is added, and the payment insert writes it
        // as held. The slip number must therefore be reserved before payments are added for the
        // rows to carry it.
        this.m_oRs会計[this.m_i会計_LineNo].DEN_NO = this.m_iDEN_No;
        this.m_oRs会計[this.m_i会計_LineNo].LINE_NO = this.m_i会計_LineNo + 1;
        this.m_oRs会計[this.m_i会計_LineNo].KUBUN = this.m_iKUBUN;
        this.m_oRs会計[this.m_i会計_LineNo].POS_DATETIME = DateAndTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
        this.m_oRs会計[this.m_i会計_LineNo].KAIKEI_TYPE = Convert.ToInt32(m_i会計Type);
        this.m_oRs会計[this.m_i会計_LineNo].KAIKEI_ID = Convert.ToInt32(m_i会計CD);
        // A payment always counts as quantity 1. Sold amount and change stay zero until
        // Set_POS_Calc fills them.
        this.m_oRs会計[this.m_i会計_LineNo].KAIKEI_QTY = 1;
        this.m_oRs会計[this.m_i会計_LineNo].KAIKEI_AZUKARI = m_dc預額;
        this.m_oRs会計[this.m_i会計_LineNo].KAIKEI_URIAGE = decimal.Zero;
        this.m_oRs会計[this.m_i会計_LineNo].GENKIN_TURI = decimal.Zero;
        this.m_oRs会計[this.m_i会計_LineNo].SYOHINKEN_TURI = decimal.Zero;
        this.m_oRs会計[this.m_i会計_LineNo].KAIKEI_NAME = m_s会計名;
        // Customer code and name, card number and voucher code are stored as given. The payment
        // insert quotes each of them through StrChange.
        this.m_oRs会計[this.m_i会計_LineNo].TOKUISAKI_CODE = m_s得意先CD;
        this.m_oRs会計[this.m_i会計_LineNo].TOKUISAKI_NAME = m_s得意先名;
        this.m_oRs会計[this.m_i会計_LineNo].CARD_NUMBER = m_PカードNo;
        this.m_oRs会計[this.m_i会計_LineNo].COUPON_CODE = m_s金券CD;
        this.m_oRs会計[this.m_i会計_LineNo].CREATE_DATE = DateAndTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
        this.m_oRs会計[this.m_i会計_LineNo].CREATE_STAFF = global.m_sSTAFF_ID;
        this.m_oRs会計[this.m_i会計_LineNo].UPDATE_DATE = DateAndTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
        this.m_oRs会計[this.m_i会計_LineNo].UPDATE_STAFF = global.m_sSTAFF_ID;
        // The counter is raised before the merge so that Set_会計_現金最終行へ sees the new line. Suppose
        // cash 1000 is at slot 0 and cash 2000 is added: the new line goes to slot 1 with the
        // counter at 2. After the merge one cash line of 3000 remains and the counter is 1.
        this.m_i会計_LineNo++;
        this.Set_会計_現金最終行へ();
    }

    /// <summary>
    /// Merges every cash payment line into one cash line at the end and then repacks the list. For
    /// example, cash 1000, card 5000 and cash 2000 become card 5000 and cash 3000, numbered 1 and
    /// 2.
    /// </summary>
    public void Set_会計_現金最終行へ()
    {
        // Single-slot buffer that collects the merged cash line. Its amount is the running sum;
        // its other fields come from the last cash line copied into it.
        m_obj会計[] o現金;
        int iLineCount;
        m_obj会計[] o詰替;
        // o現金[0] starts as a default struct, so its KAIKEI_AZUKARI is 0 before the first cash
        // line is added in.
        o現金 = new m_obj会計[1];
        // Only slots below the counter are scanned, which includes the line just added by
        // Set_TRAM_POS_KAIKEI_Add.
        for (int i = 0; i < this.m_i会計_LineNo; i++)
        {
            if (this.m_oRs会計[i].KAIKEI_TYPE == 1)
            {
                // The running sum is saved before Array.Copy overwrites o現金[0] with the current
                // cash line, and is added back afterwards. This means the merged line keeps the
                // other fields of the last cash line found.
                decimal dc預り計 = o現金[0].KAIKEI_AZUKARI;
                Array.Copy(this.m_oRs会計, i, o現金, 0, 1);
                o現金[0].KAIKEI_AZUKARI += dc預り計;
                this.m_oRs会計[i].KAIKEI_TYPE = 0;
                // DEN_NO -1 marks the slot as merged so the compaction below drops it. SHOP_ID is
                // not cleared here, so SHOP_ID alone does not mark these slots.
                this.m_oRs会計[i].DEN_NO = -1;
                this.m_oRs会計[i].LINE_NO = 0;
                this.m_oRs会計[i].KUBUN = 0;
                this.m_oRs会計[i].POS_DATETIME = "";
                this.m_oRs会計[i].KAIKEI_TYPE = 0;
                this.m_oRs会計[i].KAIKEI_ID = 0;
                this.m_oRs会計[i].KAIKEI_QTY = 0;
                this.m_oRs会計[i].KAIKEI_AZUKARI = decimal.Zero;
                this.m_oRs会計[i].KAIKEI_URIAGE = decimal.Zero;
                this.m_oRs会計[i].GENKIN_TURI = decimal.Zero;
                this.m_oRs会計[i].SYOHINKEN_TURI = decimal.Zero;
                this.m_oRs会計[i].KAIKEI_NAME = "";
                this.m_oRs会計[i].CARD_NUMBER = "";
            }
        }

        // When no cash was tendered, the method returns early and no compaction is done.
        if (o現金[0].KAIKEI_AZUKARI == decimal.Zero)
        {
            return;
        }

        // The merged line goes into the first slot past the counter, after every other line. Once
        // compacted, the cash line is last, so Set_POS_Calc applies the other payments first and
        // change falls to the cash line.
        Array.Copy(o現金, 0, this.m_oRs会計, this.m_i会計_LineNo, 1);
        // This number is temporary. The compaction loop below renumbers every kept line from 1.
        this.m_oRs会計[this.m_i会計_LineNo].LINE_NO = this.m_i会計_LineNo;
        // The merged line gets fresh create and update stamps and the current staff id.
        this.m_oRs会計[this.m_i会計_LineNo].CREATE_DATE = DateAndTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
        this.m_oRs会計[this.m_i会計_LineNo].CREATE_STAFF = global.m_sSTAFF_ID;
        this.m_oRs会計[this.m_i会計_LineNo].UPDATE_DATE = DateAndTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
        this.m_oRs会計[this.m_i会計_LineNo].UPDATE_STAFF = global.m_sSTAFF_ID;
        this.m_i会計_LineNo++;
        iLineCount = 0;
        // The compacted list holds at most 9 lines, and only the first 9 slots of the 10-slot
        // array are rebuilt.
        o詰替 = new m_obj会計[9];
        // Walks every slot up to the raised counter. Lines still in use are copied into the packed
        // buffer in their original order and renumbered 1, 2, 3 and so on.
        for (int i = 0; i < this.m_i会計_LineNo; i++)
        {
            // The merged cash line carries the DEN_NO of the cash line it was copied from, not -1,
            // so it is kept.
            if (this.m_oRs会計[i].DEN_NO != -1)
            {
                Array.Copy(this.m_oRs会計, i, o詰替, iLineCount, 1);
                o詰替[iLineCount].LINE_NO = iLineCount + 1;
                iLineCount++;
            }
        }

        // The packed copy replaces the array so that the loops stopping at the first empty slot
        // see every line.
        Array.Clear(this.m_oRs会計, 0, 9);
        Array.Copy(o詰替, 0, this.m_oRs会計, 0, 9);
        // The counter becomes the number of kept lines. With cash 1000, card 5000 and cash 2000
        // the counter is 3. It rises to 4 when the merged line is placed, two slots are dropped,
        // and it ends at 2.
        this.m_i会計_LineNo = iLineCount;
    }

    /// <summary>
    /// Inserts one payment row per line, up to the counter or the first empty slot.
    /// </summary>
    public bool Set_TRAM_POS_KAIKEI_UPDATE()
    {
        string sSQL;
        clsStr objStr;
        sSQL = "";
        objStr = new clsStr();
        bool bOK = true;
        // Because results are combined with &=, every line is attempted even after a failed
        // insert, and the method returns false if any insert failed.
        for (int i = 0; i < this.m_i会計_LineNo; i++)
        {
            if (this.m_oRs会計[i].SHOP_ID == 0)
            {
                break;
            }

            sSQL = "";
            sSQL += " INSERT INTO TRAN_POS_KAIKEI ";
            sSQL += " \t( ";
            sSQL += " \t  SHOP_ID ";
            sSQL += " \t, TERM_ID ";
            sSQL += " \t, EOD_DATE ";
            sSQL += " \t, EOD_NO ";
            sSQL += " \t, DEN_NO ";
            sSQL += " \t, LINE_No ";
            sSQL += " \t, KUBUN ";
            sSQL += " \t, POS_DATETIME ";
            sSQL += " \t, DELETE_FLG ";
            sSQL += " \t, KAIKEI_NAME ";
            sSQL += " \t, KAIKEI_TYPE ";
            sSQL += " \t, KAIKEI_ID ";
            sSQL += " \t, KAIKEI_QTY ";
            sSQL += " \t, KAIKEI_AZUKARI ";
            sSQL += " \t, KAIKEI_URIAGE ";
            sSQL += " \t, GENKIN_TURI ";
            sSQL += " \t, SYOHINKEN_TURI ";
            sSQL += " \t, CARD_NUMBER ";
            sSQL += " \t, CARD_NAME ";
            sSQL += " \t, MEMBER_ID ";
            sSQL += " \t, TOKUISAKI_ID ";
            sSQL += " \t, TOKUISAKI_NAME ";
            sSQL += " \t, COUPON_ID ";
            sSQL += " \t, CARD_GAISYA_ID ";
            sSQL += " \t, HIURIAGE_FLG ";
            sSQL += " \t, CREATE_DATE ";
            sSQL += " \t, CREATE_STAFF_ID ";
            sSQL += " \t, UPDATE_DATE ";
            sSQL += " \t, UPDATE_STAFF_ID  ";
            sSQL += " ) ";
            sSQL += " Values ";
            sSQL += " ( ";
            // Values are appended through string concatenation instead of an explicit ToString,
            // which gives the same text.
            sSQL = sSQL + "  " + this.m_oRs会計[i].SHOP_ID;
            sSQL = sSQL + " ," + this.m_oRs会計[i].TERM_NO;
            sSQL = sSQL + " ," + objStr.StrDateTime(this.m_oRs会計[i].EOD_DATE);
            sSQL = sSQL + " ," + this.m_oRs会計[i].EOD_NO;
            sSQL = sSQL + " ," + this.m_oRs会計[i].DEN_NO;
            sSQL = sSQL + " ," + this.m_oRs会計[i].LINE_NO;
            sSQL = sSQL + " ," + this.m_oRs会計[i].KUBUN;
            sSQL = sSQL + " ," + objStr.StrDateTime(this.m_oRs会計[i].POS_DATETIME);
            sSQL = sSQL + " ," + this.m_oRs会計[i].DELETE_FLG;
            sSQL = sSQL + " ," + objStr.StrChange(this.m_oRs会計[i].KAIKEI_NAME);
            sSQL = sSQL + " ," + this.m_oRs会計[i].KAIKEI_TYPE;
            sSQL = sSQL + " ," + this.m_oRs会計[i].KAIKEI_ID;
            sSQL = sSQL + " ," + this.m_oRs会計[i].KAIKEI_QTY;
            sSQL = sSQL + " ," + this.m_oRs会計[i].KAIKEI_AZUKARI;
            sSQL = sSQL + " ," + this.m_oRs会計[i].KAIKEI_URIAGE;
            sSQL = sSQL + " ," + this.m_oRs会計[i].GENKIN_TURI;
            sSQL = sSQL + " ," + this.m_oRs会計[i].SYOHINKEN_TURI;
            sSQL = sSQL + " ," + objStr.StrChange(this.m_oRs会計[i].CARD_NUMBER);
            sSQL = sSQL + " ," + objStr.StrChange(this.m_oRs会計[i].CARD_NAME);
            sSQL = sSQL + " ," + objStr.StrChange(this.m_oRs会計[i].MEMBER_ID);
            // TOKUISAKI_CODE is written to the TOKUISAKI_ID column and COUPON_CODE to COUPON_ID,
            // both quoted as text through StrChange.
            sSQL = sSQL + " ," + objStr.StrChange(this.m_oRs会計[i].TOKUISAKI_CODE);
            sSQL = sSQL + " ," + objStr.StrChange(this.m_oRs会計[i].TOKUISAKI_NAME);
            sSQL = sSQL + " ," + objStr.StrChange(this.m_oRs会計[i].COUPON_CODE);
            sSQL = sSQL + " ," + objStr.StrChange(this.m_oRs会計[i].CARD_GAISYA_CODE);
            sSQL = sSQL + " ," + this.m_oRs会計[i].HIURIAGE_FLG;
            sSQL = sSQL + " ," + objStr.StrDateTime(this.m_oRs会計[i].CREATE_DATE);
            sSQL = sSQL + " ," + this.m_oRs会計[i].CREATE_STAFF;
            sSQL = sSQL + " ," + objStr.StrDateTime(this.m_oRs会計[i].UPDATE_DATE);
            sSQL = sSQL + " ," + this.m_oRs会計[i].UPDATE_STAFF;
            sSQL += " ) ";
            bOK &= this.GetDB().SQL_Execute(sSQL);
        }
        return bOK;
    }

    /// <summary>
    /// Fills the total's header fields from the current sale. Amounts are left as Set_POS_Calc
    /// computed them, except the discount total, which is reset to 0.
    /// </summary>
    public void Set_TRAM_POS_TTL_Add()
    {
        // Header fields come from global state and the instance fields at the time of the call.
        // For them to reach the stored header, this must run after the user, staff, reservation
        // and point-card fields are set and before Set_TRAN_DB_UpDate.
        this.m_oRs合計.SHOP_ID = global.m_iShopCode;
        this.m_oRs合計.TERM_NO = global.m_iTermCode;
        this.m_oRs合計.EOD_DATE = global.m_sEOD_DATE;
        this.m_oRs合計.EOD_NO = global.m_iEOD_No;
        this.m_oRs合計.DEN_NO = this.m_iDEN_No;
        this.m_oRs合計.KUBUN = this.m_iKUBUN;
        // POS_DATETIME is written in the fixed 19-character pattern yyyy/MM/dd HH:mm:ss. The
        // journal methods rely on that shape: they take characters 0 to 9 as the date and
        // everything from index 11 on as the time.
        this.m_oRs合計.POS_DATETIME = DateAndTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
        this.m_oRs合計.DELETE_FLG = 0;
        this.m_oRs合計.MOTO_DEN_NO = 0;
        this.m_oRs合計.YOYAKU_ID = this.m_iYOYAKU_ID;
        this.m_oRs合計.USER_ID = this.m_iUSER_ID;
        this.m_oRs合計.USER_NAME = this.m_sUSER_NAME;
        this.m_oRs合計.USER_SHOP_ID = this.m_iUSER_SHOP_ID;
        this.m_oRs合計.MAIN_STAFF_ID = this.m_iMAIN_STAFF_ID;
        this.m_oRs合計.MAIN_STAFF_NAME = this.m_sMAIN_STAFF_NAME;
        this.m_oRs合計.STAFF_NOMINATION_FLG = this.m_i指名FLG;
        this.m_oRs合計.NEW_FACE_FLG = this.m_i新顔FLG;
        this.m_oRs合計.Newaribiki_Gaku = decimal.Zero;
        this.m_oRs合計.P_CARD1 = this.m_sP_No1;
        this.m_oRs合計.LINE_DELETE_ID = "0";
        this.m_oRs合計.LINE_DELETE_RIYU = "";
        this.m_oRs合計.CREATE_DATE = DateAndTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
        this.m_oRs合計.CREATE_STAFF = global.m_sSTAFF_ID;
        this.m_oRs合計.UPDATE_DATE = DateAndTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
        this.m_oRs合計.UPDATE_STAFF = global.m_sSTAFF_ID;
    }

    /// <summary>
    /// Inserts the header row. REGMINUS_FLG and RYOSYUSYO_FLG always start at 0. The void and
    /// receipt procedures set them to 1 on the original slip.
    /// </summary>
    public bool Set_TRAM_POS_TTL_UPDATE()
    {
        // Builds one INSERT for the header from m_oRs合計 and returns the result of that single
        // statement.
        string sSQL;
        clsStr objStr;
        objStr = new clsStr();
        sSQL = "";
        sSQL += " INSERT INTO TRAN_POS_TTL  ";
        sSQL += " ( ";
        sSQL += "   SHOP_ID ";
        sSQL += " , TERM_ID ";
        sSQL += " , EOD_DATE ";
        sSQL += " , EOD_NO ";
        sSQL += " , DEN_NO ";
        sSQL += " , KUBUN ";
        sSQL += " , DELETE_FLG ";
        sSQL += " , MOTO_DEN_No ";
        sSQL += " , POS_DATETIME ";
        sSQL += " , YOYAKU_ID ";
        sSQL += " , USER_ID ";
        sSQL += " , USER_NAME ";
        sSQL += " , USER_SHOP_ID ";
        sSQL += " , MAIN_STAFF_ID ";
        sSQL += " , MAIN_STAFF_NAME ";
        sSQL += " , STAFF_NOMINATION_FLG ";
        sSQL += " , ITEM_GYOUSU ";
        sSQL += " , Goukei_Kingaku_Komi ";
        sSQL += " , Goukei_Kingaku_Nuki ";
        sSQL += " , Goukei_Kingaku_Zei ";
        sSQL += " , Newaribiki_Gaku ";
        sSQL += " , AZUKARI_Gaku ";
        sSQL += " , TURI ";
        sSQL += " , SYOHINKEN_TURI ";
        sSQL += " , PREPAID_ID ";
        sSQL += " , REGMINUS_FLG";
        sSQL += " , RYOSYUSYO_FLG";
        sSQL += " , HIURIAGE_FLG";
        sSQL += " , LINE_DELETE_ID";
        sSQL += " , LINE_DELETE_RIYU";
        sSQL += " , CREATE_DATE ";
        sSQL += " , CREATE_STAFF_ID ";
        sSQL += " , UPDATE_DATE ";
        sSQL += " , UPDATE_STAFF_ID ";
        sSQL += " , NEW_FACE_FLG ";
        sSQL += " ) ";
        sSQL += " Values ";
        sSQL += " ( ";
        // The value list follows the column list above one for one, 35 entries each, ending with
        // NEW_FACE_FLG. Adding a column means adding it at the same position in both lists.
        sSQL = sSQL + "   " + this.m_oRs合計.SHOP_ID.ToString();
        sSQL = sSQL + " , " + this.m_oRs合計.TERM_NO.ToString();
        sSQL = sSQL + " , " + objStr.StrDateTime(this.m_oRs合計.EOD_DATE);
        sSQL = sSQL + " , " + this.m_oRs合計.EOD_NO.ToString();
        sSQL = sSQL + " , " + this.m_oRs合計.DEN_NO.ToString();
        sSQL = sSQL + " , " + this.m_oRs合計.KUBUN.ToString();
        sSQL = sSQL + " , " + this.m_oRs合計.DELETE_FLG.ToString();
        sSQL = sSQL + " , " + this.m_oRs合計.MOTO_DEN_NO.ToString();
        sSQL = sSQL + " , " + objStr.StrDateTime(this.m_oRs合計.POS_DATETIME);
        sSQL = sSQL + " , " + this.m_oRs合計.YOYAKU_ID.ToString();
        sSQL = sSQL + " , " + this.m_oRs合計.USER_ID.ToString();
        sSQL = sSQL + " , " + objStr.StrChange(this.m_oRs合計.USER_NAME);
        sSQL = sSQL + " , " + this.m_oRs合計.USER_SHOP_ID.ToString();
        sSQL = sSQL + " , " + this.m_oRs合計.MAIN_STAFF_ID.ToString();
        sSQL = sSQL + " , " + objStr.StrChange(this.m_oRs合計.MAIN_STAFF_NAME);
        sSQL = sSQL + " , " + this.m_oRs合計.STAFF_NOMINATION_FLG.ToString();
        sSQL = sSQL + " , " + this.m_oRs合計.Item_GyouSu.ToString();
        sSQL = sSQL + " , " + this.m_oRs合計.Goukei_Kingaku_Komi.ToString();
        sSQL = sSQL + " , " + this.m_oRs合計.Goukei_Kingaku_Nuki.ToString();
        sSQL = sSQL + " , " + this.m_oRs合計.Goukei_Kingaku_Zei.ToString();
        sSQL = sSQL + " , " + this.m_oRs合計.Newaribiki_Gaku.ToString();
        sSQL = sSQL + " , " + this.m_oRs合計.AZUKARI_Gaku.ToString();
        sSQL = sSQL + " , " + this.m_oRs合計.TURI.ToString();
        sSQL = sSQL + " , " + this.m_oRs合計.SYOHINKEN_TURI.ToString();
        sSQL = sSQL + " , " + objStr.StrChange(this.m_oRs合計.P_CARD1);
        sSQL += " , 0";
        sSQL += " , 0";
        sSQL = sSQL + " , " + this.m_oRs合計.HIURIAGE_FLG.ToString();
        // LINE_DELETE_ID goes in unquoted, so it must be numeric text. The Add method sets it to
        // "0".
        sSQL = sSQL + " , " + this.m_oRs合計.LINE_DELETE_ID;
        sSQL = sSQL + " , " + objStr.StrChange(this.m_oRs合計.LINE_DELETE_RIYU);
        sSQL = sSQL + " , " + objStr.StrDateTime(this.m_oRs合計.CREATE_DATE);
        sSQL = sSQL + " , " + this.m_oRs合計.CREATE_STAFF;
        sSQL = sSQL + " , " + objStr.StrDateTime(this.m_oRs合計.UPDATE_DATE);
        sSQL = sSQL + " , " + this.m_oRs合計.UPDATE_STAFF;
        sSQL = sSQL + " , " + this.m_oRs合計.NEW_FACE_FLG.ToString();
        sSQL += "  )";
        sSQL += "  ";
        return this.GetDB().SQL_Execute(sSQL);
    }

    /// <summary>
    /// Changes the transaction kind on the total and on every counted item, payment and discount
    /// line together, so all rows of one slip share a KUBUN.
    /// </summary>
    public void Set_取引区分変更_prpc(int m_iSET_KUBUN)
    {
        // The total's KUBUN changes here but m_iKUBUN does not. The next Set_POS_Calc therefore
        // sets the total back to m_iKUBUN, and lines added afterwards also get m_iKUBUN. Voucher
        // records are not touched.
        this.m_oRs合計.KUBUN = m_iSET_KUBUN;
        for (int i = 0; i < this.m_i明細_LineNo; i++)
        {
            // Each loop runs to its counter, so only lines that were added are changed, deleted
            // ones included.
            this.m_oRs明細[i].KUBUN = m_iSET_KUBUN;
        }

        for (int i = 0; i < this.m_i会計_LineNo; i++)
        {
            this.m_oRs会計[i].KUBUN = m_iSET_KUBUN;
        }

        for (int i = 0; i < this.m_i値割引_LineNo; i++)
        {
            this.m_oRs値割引[i].KUBUN = m_iSET_KUBUN;
        }
    }

    /// <summary>
    /// Writes items, total, payments and discounts, then stores the slip number last. If a write
    /// fails, the error is shown with the slip number and -1 is returned; the number is still
    /// stored, as rows of that slip may already be written. Otherwise the result is 0.
    /// </summary>
    public int Set_TRAN_DB_UpDate()
    {
        int iResult;
        iResult = 0;
        // The writes run in this order, items, header, payments, then discounts, and each runs
        // regardless of earlier failures. Any failure turns the result into -1.
        if (!this.Set_TRAM_POS_Item_UPDATE()) iResult = -1;
        if (!this.Set_TRAM_POS_TTL_UPDATE()) iResult = -1;
        if (!this.Set_TRAM_POS_KAIKEI_UPDATE()) iResult = -1;
        if (!this.Set_TRAM_POS_値割引_UPDATE()) iResult = -1;
        if (iResult != 0)
        {
            MessageBox.Show("DB更新時にエラーが発生しました。\nエラー伝票No：>>" + this.m_iDEN_No.ToString());
        }
        this.Set_New_DEN_No_UPDATE();
        return iResult;
    }

    /// <summary>
    /// Point-card variant. It writes only the total and payment rows, with no item or discount
    /// rows, and reports a failed write as Set_TRAN_DB_UpDate does.
    /// </summary>
    public int Set_TRAN_DB_UpDate_Pカード()
    {
        int iResult;
        iResult = 0;
        if (!this.Set_TRAM_POS_TTL_UPDATE()) iResult = -1;
        if (!this.Set_TRAM_POS_KAIKEI_UPDATE()) iResult = -1;
        if (iResult != 0)
        {
            MessageBox.Show("DB更新時にエラーが発生しました。\nエラー伝票No：>>" + this.m_iDEN_No.ToString());
        }
        this.Set_New_DEN_No_UPDATE();
        return iResult;
    }

    /// <summary>
    /// Looks only at the first payment line. Cash gives "1", credit types 20 and 21 give "2", and
    /// anything else gives "3". This includes an empty slot with type 0.
    /// </summary>
    public string Get_入金区分()
    {
        string sKubun;
        sKubun = "1";
        // After cash merging the cash line sits last. A sale paid by card and a nonzero cash
        // amount therefore has the card at slot 0, and the result is 2. A first line of account
        // type 41 or a point card gives 3.
        if (this.m_oRs会計[0].KAIKEI_TYPE == 1)
        {
            sKubun = "1";
        }
        else if (this.m_oRs会計[0].KAIKEI_TYPE == 20 || this.m_oRs会計[0].KAIKEI_TYPE == 21)
        {
            sKubun = "2";
        }
        else
        {
            sKubun = "3";
        }

        return sKubun;
    }

    /// <summary>
    /// Returns true while the sale is not yet settled. The message argument is never set.
    /// </summary>
    public bool Is_POS_Calc(ref string m_sErr)
    {
        bool bResult;
        bResult = false;
        // Before any Set_POS_Calc run, or after Init, the flag is false, so the method reports
        // true. m_sErr is left as the caller passed it.
        if (!this.m_b確定FLG)
        {
            bResult = true;
        }
        else
        {
            bResult = false;
        }

        return bResult;
    }

    /// <summary>
    /// Loads printer journal text into the journal table, then deletes the files. OK.DAT
    /// contributes every line. ERROR.DAT skips its first line, and its numbering continues from
    /// OK.DAT's count.
    /// </summary>
    public bool Update_E_Jnl()
    {
        string sFile;
        string sLine;
        int iLineNo;
        clsStr objStr;
        StreamReader streamReader;
        sFile = "";
        sLine = "";
        iLineNo = 0;
        objStr = new clsStr();
        // The application path is joined directly to Device\OK.DAT, so it must end with a path
        // separator.
        sFile = global.GetAppPath() + "Device\\OK.DAT";
        if (File.Exists(sFile))
        {
            // Read with the encoding named in global.m_sEncoding.
            streamReader = new StreamReader(sFile, Encoding.GetEncoding(global.m_sEncoding));
            // Short pause after opening the file before reading.
            Thread.Sleep(20);
            while (true)
            {
                sLine = streamReader.ReadLine();
                if (sLine == null)
                {
                    break;
                }

                // iLineNo counts stored lines from 1 and is shared with the ERROR.DAT pass below.
                // The slip number, kind and time come from the total, so this must run after the
                // total holds the slip's values. The call below goes through global.m_objDB, the
                // same object GetDB returns.
                iLineNo++;
                // The time argument takes everything after the date in "yyyy/MM/dd HH:mm:ss" and
                // drops the colons, so "12:34:56" becomes "123456". This call passes the full
                // date-time as the date, where the other journal calls pass only the first 10
                // characters.
                if (!global.m_objDB.execDB_proc_TRAN_POS_E_JNL(global.m_iShopCode.ToString(), global.m_iTermCode.ToString(), global.m_sEOD_DATE, global.m_iEOD_No.ToString(), this.m_oRs合計.DEN_NO.ToString(), this.m_oRs合計.POS_DATETIME, this.m_oRs合計.POS_DATETIME.Substring(11).Replace(":", ""), this.m_oRs合計.KUBUN.ToString(), iLineNo.ToString(), sLine))
                {
                    MessageBox.Show("エラー：execDB_proc_TRAN_POS_E_JNL");
                }
            }

            // Closing first releases the file handle, which the delete that follows needs.
            streamReader.Close();
            File.Delete(sFile);
        }

        sFile = global.GetAppPath() + "Device\\ERROR.DAT";
        if (File.Exists(sFile))
        {
            StreamReader streamReader2 = new StreamReader(sFile, Encoding.GetEncoding(global.m_sEncoding));
            // Counts every ReadLine call, including the first, whose text is discarded. An empty
            // file ends after two reads: the first null is skipped as the first line, and the
            // second ends the loop.
            int iReadCount = 0;
            while (true)
            {
                sLine = streamReader2.ReadLine();
                // The first line read is counted but not stored.
                iReadCount++;
                if (iReadCount != 1)
                {
                    if (sLine == null)
                    {
                        break;
                    }

                    // With 3 lines in OK.DAT and 4 in ERROR.DAT, the stored lines are numbered 1
                    // to 3 and then 4 to 6, since the first ERROR.DAT line is dropped.
                    iLineNo++;
                    if (!this.GetDB().execDB_proc_TRAN_POS_E_JNL(global.m_iShopCode.ToString(), global.m_iTermCode.ToString(), global.m_sEOD_DATE, global.m_iEOD_No.ToString(), this.m_oRs合計.DEN_NO.ToString(), this.m_oRs合計.POS_DATETIME.Substring(0, 10), this.m_oRs合計.POS_DATETIME.Substring(11).Replace(":", ""), this.m_oRs合計.KUBUN.ToString(), iLineNo.ToString(), sLine))
                    {
                        MessageBox.Show("エラー：execDB_proc_TRAN_POS_E_JNL");
                    }
                }
            }

            streamReader2.Close();
            File.Delete(sFile);
        }

        // Returns true whatever happened. A failed line only shows a message box, and both files
        // are still deleted afterwards.
        return true;
    }

    /// <summary>
    /// Stores text lines for a given business date and day number. The lines are numbered from 1,
    /// and the slip number and time come from the current total.
    /// </summary>
    public bool Update_E_Jnl_再登録(string srtData, string srtEOD_DATE, string m_sDEO_No)
    {
        StringReader stringReader;
        string sLine;
        int iLineNo;
        clsStr objStr;
        iLineNo = 0;
        objStr = new clsStr();
        // StringReader splits on \r\n, \n or \r. An empty string yields no lines, and nothing is
        // stored.
        stringReader = new StringReader(srtData);
        while ((sLine = stringReader.ReadLine()) != null)
        {
            iLineNo++;
            // The slip number, kind and date-time come from the current total, not from the
            // arguments; only the business date and day number are passed in. POS_DATETIME must
            // have at least 11 characters, or Substring throws.
            if (!this.GetDB().execDB_proc_TRAN_POS_E_JNL(global.m_iShopCode.ToString(), global.m_iTermCode.ToString(), srtEOD_DATE, m_sDEO_No, this.m_oRs合計.DEN_NO.ToString(), this.m_oRs合計.POS_DATETIME.Substring(0, 10), this.m_oRs合計.POS_DATETIME.Substring(11).Replace(":", ""), this.m_oRs合計.KUBUN.ToString(), iLineNo.ToString(), sLine))
            {
                MessageBox.Show("エラー：execDB_proc_TRAN_POS_E_JNL");
            }
        }

        // Returns true whatever happened; failures only produce message boxes.
        return true;
    }

    /// <summary>
    /// Same as above, but for the current business date and day number.
    /// </summary>
    public bool Update_E_Jnl(string srtData)
    {
        StringReader stringReader;
        string sLine;
        int iLineNo;
        clsStr objStr;
        iLineNo = 0;
        objStr = new clsStr();
        stringReader = new StringReader(srtData);
        while ((sLine = stringReader.ReadLine()) != null)
        {
            iLineNo++;
            // Same as Update_E_Jnl_再登録, except that the business date and day number come from
            // global.
            if (!this.GetDB().execDB_proc_TRAN_POS_E_JNL(global.m_iShopCode.ToString(), global.m_iTermCode.ToString(), global.m_sEOD_DATE, global.m_iEOD_No.ToString(), this.m_oRs合計.DEN_NO.ToString(), this.m_oRs合計.POS_DATETIME.Substring(0, 10), this.m_oRs合計.POS_DATETIME.Substring(11).Replace(":", ""), this.m_oRs合計.KUBUN.ToString(), iLineNo.ToString(), sLine))
            {
                MessageBox.Show("エラー：execDB_proc_TRAN_POS_E_JNL");
            }
        }

        return true;
    }

    /// <summary>
    /// Loads a slip's header, items and payments into memory. It returns false when the header was
    /// found and true when it was not, and also sets a message in the not-found case. Arrays are
    /// not cleared first, so lines from an earlier sale remain past the loaded ones. Discount
    /// records are not loaded.
    /// </summary>
    public bool Set_Load_Data_proc(int m_iDEN, ref string m_sMSG)
    {
        bool bResult;
        string sDEN_No;
        string[,] sTTL;
        string[,] s明細;
        string[,] s会計;
        clsStr objStr;
        int i明細数;
        int i会計数;
        string sSQL;
        // true is kept only for the not-found case. The found branch sets it to false at the end.
        bResult = true;
        // The number comes from an int, so it is always numeric when placed in the SQL.
        sDEN_No = m_iDEN.ToString();
        objStr = new clsStr();
        sSQL = "";
        // Each result buffer holds 99 rows of 40 columns. The item and payment copies below write
        // into the member arrays by row index, so the payment array's 10 slots bound how many
        // payment rows can be loaded.
        sTTL = new string[99, 40];
        s明細 = new string[99, 40];
        s会計 = new string[99, 40];
        i明細数 = 0;
        i会計数 = 0;
        sSQL = "";
        sSQL += "SELECT  ";
        sSQL += "  SHOP_ID ";
        sSQL += " ,TERM_ID ";
        sSQL += " ,EOD_DATE ";
        sSQL += " ,EOD_NO ";
        sSQL += " ,DEN_NO ";
        sSQL += " ,KUBUN ";
        sSQL += " ,POS_DATETIME ";
        sSQL += " ,DELETE_FLG ";
        sSQL += " ,MOTO_DEN_NO ";
        sSQL += " ,YOYAKU_ID ";
        sSQL += " ,USER_ID ";
        sSQL += " ,USER_NAME ";
        sSQL += " ,USER_SHOP_ID ";
        sSQL += " ,MAIN_STAFF_ID ";
        sSQL += " ,MAIN_STAFF_NAME ";
        sSQL += " ,STAFF_NOMINATION_FLG ";
        sSQL += " ,ITEM_GYOUSU ";
        sSQL += " ,GOUKEI_KINGAKU_KOMI ";
        sSQL += " ,GOUKEI_KINGAKU_NUKI ";
        sSQL += " ,GOUKEI_KINGAKU_ZEI ";
        sSQL += " ,NEWARIBIKI_GAKU ";
        sSQL += " ,AZUKARI_GAKU ";
        sSQL += " ,TURI ";
        sSQL += " ,SYOHINKEN_TURI ";
        sSQL += " ,PREPAID_ID ";
        sSQL += " ,REGMINUS_FLG ";
        sSQL += " ,RYOSYUSYO_FLG ";
        sSQL += " ,HIURIAGE_FLG ";
        sSQL += " ,LINE_DELETE_ID ";
        sSQL += " ,LINE_DELETE_RIYU ";
        sSQL += " ,CREATE_DATE ";
        sSQL += " ,CREATE_STAFF_ID ";
        sSQL += " ,UPDATE_DATE ";
        sSQL += " ,UPDATE_STAFF_ID ";
        sSQL += " FROM TRAN_POS_TTL ";
        sSQL += " WHERE  ";
        sSQL = sSQL + "    DEN_NO=" + sDEN_No;
        // A result of 0 or less counts as not found.
        if (this.GetDB().SQL_Select(sSQL, sTTL) <= 0)
        {
            m_sMSG = "対象データが見つかりません。";
            bResult = true;
        }
        else
        {
            // Only row 0 of the header result is read. The lookup filters on DEN_NO alone.
            this.m_oRs合計.SHOP_ID = global.getInt(sTTL[0, 0]);
            this.m_oRs合計.TERM_NO = global.getInt(sTTL[0, 1]);
            this.m_oRs合計.EOD_DATE = sTTL[0, 2];
            this.m_oRs合計.EOD_NO = global.getInt(sTTL[0, 3]);
            // The total's DEN_NO comes from the stored header, but m_iDEN_No is not changed.
            // Put_Tran and the UPDATE methods that use m_iDEN_No still see the instance's earlier
            // number.
            this.m_oRs合計.DEN_NO = global.getInt(sTTL[0, 4]);
            this.m_oRs合計.KUBUN = global.getInt(sTTL[0, 5]);
            // POS_DATETIME keeps the stored text exactly as the database returns it, and the
            // journal methods later slice that text by position.
            this.m_oRs合計.POS_DATETIME = sTTL[0, 6];
            this.m_oRs合計.DELETE_FLG = global.getInt(sTTL[0, 7]);
            this.m_oRs合計.MOTO_DEN_NO = global.getInt(sTTL[0, 8]);
            this.m_oRs合計.YOYAKU_ID = global.getInt(sTTL[0, 9]);
            this.m_oRs合計.USER_ID = global.getInt(sTTL[0, 10]);
            this.m_oRs合計.USER_NAME = sTTL[0, 11];
            this.m_oRs合計.USER_SHOP_ID = global.getInt(sTTL[0, 12]);
            this.m_oRs合計.MAIN_STAFF_ID = global.getInt(sTTL[0, 13]);
            this.m_oRs合計.MAIN_STAFF_NAME = sTTL[0, 14];
            this.m_oRs合計.STAFF_NOMINATION_FLG = global.getInt(sTTL[0, 15]);
            this.m_oRs合計.Item_GyouSu = global.getInt(sTTL[0, 16]);
            // Amounts go through getInt, so any fractional part is not kept.
            this.m_oRs合計.Goukei_Kingaku_Komi = global.getInt(sTTL[0, 17]);
            this.m_oRs合計.Goukei_Kingaku_Nuki = global.getInt(sTTL[0, 18]);
            this.m_oRs合計.Goukei_Kingaku_Zei = global.getInt(sTTL[0, 19]);
            this.m_oRs合計.Newaribiki_Gaku = global.getInt(sTTL[0, 20]);
            this.m_oRs合計.AZUKARI_Gaku = global.getInt(sTTL[0, 21]);
            this.m_oRs合計.TURI = global.getInt(sTTL[0, 22]);
            this.m_oRs合計.SYOHINKEN_TURI = global.getInt(sTTL[0, 23]);
            this.m_oRs合計.P_CARD1 = sTTL[0, 24];
            // Indexes 25 and 26, the void and receipt flags, are not loaded.
            this.m_oRs合計.HIURIAGE_FLG = global.getInt(sTTL[0, 27]);
            this.m_oRs合計.LINE_DELETE_ID = sTTL[0, 28];
            this.m_oRs合計.LINE_DELETE_RIYU = sTTL[0, 29];
            this.m_oRs合計.CREATE_DATE = sTTL[0, 30];
            this.m_oRs合計.CREATE_STAFF = sTTL[0, 31];
            this.m_oRs合計.UPDATE_DATE = sTTL[0, 32];
            this.m_oRs合計.UPDATE_STAFF = sTTL[0, 33];
            sSQL = "";
            sSQL += "SELECT  ";
            sSQL += "  SHOP_ID ";
            sSQL += " ,TERM_ID ";
            sSQL += " ,EOD_DATE ";
            sSQL += " ,EOD_NO ";
            sSQL += " ,DEN_NO ";
            sSQL += " ,LINE_NO ";
            sSQL += " ,KUBUN ";
            sSQL += " ,POS_DATETIME ";
            sSQL += " ,LINE_DELETE_FLG ";
            sSQL += " ,DELETE_FLG ";
            sSQL += " ,BUMON_ID ";
            sSQL += " ,PLU_CODE ";
            sSQL += " ,PLU_NAME ";
            sSQL += " ,SURYO ";
            sSQL += " ,TANKA_KOMI ";
            sSQL += " ,TANKA_NUKI ";
            sSQL += " ,TANKA_ZEI ";
            sSQL += " ,KINGAKU_KOMI ";
            sSQL += " ,KINGAKU_NUKI ";
            sSQL += " ,KINGAKU_ZEI ";
            sSQL += " ,USER_ID ";
            sSQL += " ,LINE_DELETE_ID ";
            sSQL += " ,LINE_DELETE_RIYU ";
            sSQL += " ,NEWARIBIKI_ID ";
            sSQL += " ,NEWARIBIKI_GAKU ";
            sSQL += " ,NEWARIBIKI_NAME ";
            sSQL += " ,HIURIAGE_FLG ";
            sSQL += " ,BUMON_KUBUN ";
            sSQL += " ,RYOUKIN_MEMO ";
            sSQL += " ,CREATE_DATE ";
            sSQL += " ,CREATE_STAFF_ID ";
            sSQL += " ,UPDATE_DATE ";
            sSQL += " ,UPDATE_STAFF_ID ";
            sSQL += " FROM TRAN_POS_ITEM ";
            sSQL += " WHERE  ";
            sSQL = sSQL + "   DEN_NO=" + sDEN_No;
            // The loaded counts are not stored in m_i明細_LineNo or m_i会計_LineNo, so the counters
            // keep their earlier values. For example, if 3 items are loaded while the counter is
            // 0, the item insert writes nothing and the next Set_TRAM_POS_Item_Add overwrites slot
            // 0.
            i明細数 = this.GetDB().SQL_Select(sSQL, s明細);
            if (i明細数 > 0)
            {
                for (int i = 0; i < i明細数; i++)
                {
                    // Fields are read by their position in the SELECT list above. work_STAFF_ID,
                    // name and point are not selected, so those fields keep the slot's earlier
                    // values.
                    this.m_oRs明細[i].SHOP_ID = global.getInt(s明細[i, 0]);
                    this.m_oRs明細[i].TERM_NO = global.getInt(s明細[i, 1]);
                    this.m_oRs明細[i].EOD_DATE = s明細[i, 2];
                    this.m_oRs明細[i].EOD_NO = global.getInt(s明細[i, 3]);
                    this.m_oRs明細[i].DEN_NO = global.getInt(s明細[i, 4]);
                    this.m_oRs明細[i].LINE_NO = global.getInt(s明細[i, 5]);
                    this.m_oRs明細[i].KUBUN = global.getInt(s明細[i, 6]);
                    this.m_oRs明細[i].POS_DATETIME = s明細[i, 7];
                    this.m_oRs明細[i].LINE_DELETE_FLG = global.getInt(s明細[i, 8]);
                    this.m_oRs明細[i].DELETE_FLG = global.getInt(s明細[i, 9]);
                    this.m_oRs明細[i].BUMON_ID = global.getInt(s明細[i, 10]);
                    this.m_oRs明細[i].PLU_CODE = s明細[i, 11];
                    this.m_oRs明細[i].PLU_NAME = s明細[i, 12];
                    this.m_oRs明細[i].Suryo = global.getInt(s明細[i, 13]);
                    this.m_oRs明細[i].Tanka_Komi = global.getInt(s明細[i, 14]);
                    this.m_oRs明細[i].Tanka_Nuki = global.getInt(s明細[i, 15]);
                    this.m_oRs明細[i].Tanka_Zei = global.getInt(s明細[i, 16]);
                    this.m_oRs明細[i].Kingaku_Komi = global.getInt(s明細[i, 17]);
                    this.m_oRs明細[i].Kingaku_Nuki = global.getInt(s明細[i, 18]);
                    this.m_oRs明細[i].Kingaku_Zei = global.getInt(s明細[i, 19]);
                    this.m_oRs明細[i].USER_ID = global.getInt(s明細[i, 20]);
                    this.m_oRs明細[i].LINE_DELETE_ID = s明細[i, 21];
                    this.m_oRs明細[i].LINE_DELETE_RIYU = s明細[i, 22];
                    this.m_oRs明細[i].NEWARIBIKI_ID = global.getInt(s明細[i, 23]);
                    this.m_oRs明細[i].NEWARIBIKI_GAKU = global.getInt(s明細[i, 24]);
                    this.m_oRs明細[i].NEWARIBIKI_NAME = s明細[i, 25];
                    this.m_oRs明細[i].HIURIAGE_FLG = global.getInt(s明細[i, 26]);
                    this.m_oRs明細[i].BUMON_KUBUN = global.getInt(s明細[i, 27]);
                    // Index 28 (RYOUKIN_MEMO) is skipped, so the date and staff fields start at
                    // 29.
                    this.m_oRs明細[i].CREATE_DATE = s明細[i, 29];
                    this.m_oRs明細[i].CREATE_STAFF = s明細[i, 30];
                    this.m_oRs明細[i].UPDATE_DATE = s明細[i, 31];
                    this.m_oRs明細[i].UPDATE_STAFF = s明細[i, 32];
                }
            }

            sSQL = "";
            sSQL += " SELECT  ";
            sSQL += "  SHOP_ID ";
            sSQL += " ,TERM_ID ";
            sSQL += " ,EOD_DATE ";
            sSQL += " ,EOD_NO ";
            sSQL += " ,DEN_NO ";
            sSQL += " ,LINE_NO ";
            sSQL += " ,KUBUN ";
            sSQL += " ,POS_DATETIME ";
            sSQL += " ,DELETE_FLG ";
            sSQL += " ,KAIKEI_NAME ";
            sSQL += " ,KAIKEI_TYPE ";
            sSQL += " ,KAIKEI_ID ";
            sSQL += " ,KAIKEI_QTY ";
            sSQL += " ,KAIKEI_AZUKARI ";
            sSQL += " ,KAIKEI_URIAGE ";
            sSQL += " ,GENKIN_TURI ";
            sSQL += " ,SYOHINKEN_TURI ";
            sSQL += " ,CARD_NUMBER ";
            sSQL += " ,CARD_NAME ";
            sSQL += " ,MEMBER_ID ";
            sSQL += " ,TOKUISAKI_ID ";
            sSQL += " ,TOKUISAKI_NAME ";
            sSQL += " ,COUPON_ID ";
            sSQL += " ,CARD_GAISYA_ID ";
            sSQL += " ,HIURIAGE_FLG ";
            sSQL += " ,CREATE_DATE ";
            sSQL += " ,CREATE_STAFF_ID ";
            sSQL += " ,UPDATE_DATE ";
            sSQL += " ,UPDATE_STAFF_ID ";
            sSQL += " FROM TRAN_POS_KAIKEI ";
            sSQL += " WHERE ";
            sSQL = sSQL + "  DEN_NO=" + sDEN_No;
            // Payment rows are read by position. TOKUISAKI_ID at index 20 goes into
            // TOKUISAKI_CODE, and COUPON_ID at 22 into COUPON_CODE.
            i会計数 = this.GetDB().SQL_Select(sSQL, s会計);
            if (i会計数 > 0)
            {
                for (int i = 0; i < i会計数; i++)
                {
                    this.m_oRs会計[i].SHOP_ID = global.getInt(s会計[i, 0]);
                    this.m_oRs会計[i].TERM_NO = global.getInt(s会計[i, 1]);
                    this.m_oRs会計[i].EOD_DATE = s会計[i, 2];
                    this.m_oRs会計[i].EOD_NO = global.getInt(s会計[i, 3]);
                    this.m_oRs会計[i].DEN_NO = global.getInt(s会計[i, 4]);
                    this.m_oRs会計[i].LINE_NO = global.getInt(s会計[i, 5]);
                    this.m_oRs会計[i].KUBUN = global.getInt(s会計[i, 6]);
                    this.m_oRs会計[i].POS_DATETIME = s会計[i, 7];
                    this.m_oRs会計[i].DELETE_FLG = global.getInt(s会計[i, 8]);
                    this.m_oRs会計[i].KAIKEI_NAME = s会計[i, 9];
                    this.m_oRs会計[i].KAIKEI_TYPE = global.getInt(s会計[i, 10]);
                    this.m_oRs会計[i].KAIKEI_ID = global.getInt(s会計[i, 11]);
                    this.m_oRs会計[i].KAIKEI_QTY = global.getInt(s会計[i, 12]);
                    this.m_oRs会計[i].KAIKEI_AZUKARI = global.getInt(s会計[i, 13]);
                    this.m_oRs会計[i].KAIKEI_URIAGE = global.getInt(s会計[i, 14]);
                    this.m_oRs会計[i].GENKIN_TURI = global.getInt(s会計[i, 15]);
                    this.m_oRs会計[i].SYOHINKEN_TURI = global.getInt(s会計[i, 16]);
                    this.m_oRs会計[i].CARD_NUMBER = s会計[i, 17];
                    this.m_oRs会計[i].CARD_NAME = s会計[i, 18];
                    this.m_oRs会計[i].MEMBER_ID = s会計[i, 19];
                    this.m_oRs会計[i].TOKUISAKI_CODE = s会計[i, 20];
                    this.m_oRs会計[i].TOKUISAKI_NAME = s会計[i, 21];
                    this.m_oRs会計[i].COUPON_CODE = s会計[i, 22];
                    this.m_oRs会計[i].CARD_GAISYA_CODE = s会計[i, 23];
                    this.m_oRs会計[i].HIURIAGE_FLG = global.getInt(s会計[i, 24]);
                    this.m_oRs会計[i].CREATE_DATE = s会計[i, 25];
                    this.m_oRs会計[i].CREATE_STAFF = s会計[i, 26];
                    this.m_oRs会計[i].UPDATE_DATE = s会計[i, 27];
                    this.m_oRs会計[i].UPDATE_STAFF = s会計[i, 28];
                }
            }

            // Reaching this point means the header was found, whatever the item and payment
            // queries returned.
            bResult = false;
        }

        return bResult;
    }

    /// <summary>
    /// Voids a slip. It copies its header, items, payments and discounts under a new slip number
    /// with KUBUN 3 and MOTO_DEN_NO set to the original. Then it stores the new number and marks
    /// the original rows with the reason. Amounts are copied as stored. It returns the new slip
    /// number, or -1 when the original is missing or a copy insert or its header update fails.
    /// </summary>
    public int Set_レジマイナス処理_proc(string m_sDEN_No, string m_s理由CD, string m_s理由名, ref string m_sMSG)
    {
        int iNewDEN_No;
        string sSQL;
        string[,] sTTL;
        string[,] s明細;
        string[,] s会計;
        string[,] s値割引;
        clsStr objStr;
        int i明細数;
        int i会計数;
        int i値割引数;
        string sDEN;
        // Starts true and is combined with each copy insert. The header update at the end is
        // checked separately.
        bool bOK = true;
        // The number is reserved before the lookup, but it is only saved if the original exists.
        iNewDEN_No = this.Set_New_DEN_No();
        objStr = new clsStr();
        sSQL = "";
        sTTL = new string[99, 40];
        s明細 = new string[99, 40];
        s会計 = new string[99, 40];
        s値割引 = new string[99, 40];
        i明細数 = 0;
        i会計数 = 0;
        i値割引数 = 0;
        // Non-numeric input turns into NULL, which finds no header and ends with -1.
        sDEN = ToSqlNumber(m_sDEN_No);
        sSQL = "";
        sSQL += "SELECT  ";
        sSQL += "  SHOP_ID ";
        sSQL += " ,TERM_ID ";
        sSQL += " ,EOD_DATE ";
        sSQL += " ,EOD_NO ";
        sSQL += " ,DEN_NO ";
        sSQL += " ,KUBUN ";
        sSQL += " ,POS_DATETIME ";
        sSQL += " ,DELETE_FLG ";
        sSQL += " ,MOTO_DEN_NO ";
        sSQL += " ,YOYAKU_ID ";
        sSQL += " ,USER_ID ";
        sSQL += " ,USER_NAME ";
        sSQL += " ,USER_SHOP_ID ";
        sSQL += " ,MAIN_STAFF_ID ";
        sSQL += " ,MAIN_STAFF_NAME ";
        sSQL += " ,STAFF_NOMINATION_FLG ";
        sSQL += " ,ITEM_GYOUSU ";
        sSQL += " ,GOUKEI_KINGAKU_KOMI ";
        sSQL += " ,GOUKEI_KINGAKU_NUKI ";
        sSQL += " ,GOUKEI_KINGAKU_ZEI ";
        sSQL += " ,NEWARIBIKI_GAKU ";
        sSQL += " ,AZUKARI_GAKU ";
        sSQL += " ,TURI ";
        sSQL += " ,SYOHINKEN_TURI ";
        sSQL += " ,PREPAID_ID ";
        sSQL += " ,REGMINUS_FLG ";
        sSQL += " ,RYOSYUSYO_FLG ";
        sSQL += " ,HIURIAGE_FLG ";
        sSQL += " ,LINE_DELETE_ID ";
        sSQL += " ,LINE_DELETE_RIYU ";
        sSQL += " ,CREATE_DATE ";
        sSQL += " ,CREATE_STAFF_ID ";
        sSQL += " ,UPDATE_DATE ";
        sSQL += " ,UPDATE_STAFF_ID ";
        sSQL += "  FROM TRAN_POS_TTL ";
        sSQL += "  WHERE  ";
        sSQL = sSQL + "    DEN_NO=" + sDEN;
        if (this.GetDB().SQL_Select(sSQL, sTTL) <= 0)
        {
            m_sMSG = "対象データが見つかりません。";
            iNewDEN_No = -1;
        }
        else
        {
            // Indexes follow the SELECT column order: 4 DEN_NO, 5 KUBUN, 6 POS_DATETIME, 7
            // DELETE_FLG, 8 MOTO_DEN_NO, 27 HIURIAGE_FLG, and 30 to 33 the create and update
            // fields.
            sTTL[0, 4] = iNewDEN_No.ToString();
            // 3 is the void kind, the same value as KUBUN_REGMINUS. The item, payment and discount
            // copies below use it too.
            sTTL[0, 5] = 3.ToString();
            // DateTime.Now.ToString() uses the current culture's pattern, not the fixed yyyy/MM/dd
            // HH:mm:ss that the Add methods use. StrDateTime receives that text.
            sTTL[0, 6] = DateTime.Now.ToString();
            sTTL[0, 7] = "0";
            // MOTO_DEN_NO gets the normalised number from ToSqlNumber, so an input of 0045 links
            // the void to slip 45.
            sTTL[0, 8] = sDEN;
            // An empty or missing flag becomes a number, so the unquoted insert still has a value.
            sTTL[0, 27] = global.getInt(sTTL[0, 27]).ToString();
            sTTL[0, 30] = DateTime.Now.ToString();
            sTTL[0, 31] = global.m_sSTAFF_ID;
            sTTL[0, 32] = DateTime.Now.ToString();
            sTTL[0, 33] = global.m_sSTAFF_ID;
            sSQL = "";
            sSQL += " INSERT INTO TRAN_POS_TTL  ";
            sSQL += " ( ";
            sSQL += "  SHOP_ID ";
            sSQL += " ,TERM_ID ";
            sSQL += " ,EOD_DATE ";
            sSQL += " ,EOD_NO ";
            sSQL += " ,DEN_NO ";
            sSQL += " ,KUBUN ";
            sSQL += " ,POS_DATETIME ";
            sSQL += " ,DELETE_FLG ";
            sSQL += " ,MOTO_DEN_NO ";
            sSQL += " ,YOYAKU_ID ";
            sSQL += " ,USER_ID ";
            sSQL += " ,USER_NAME ";
            sSQL += " ,USER_SHOP_ID ";
            sSQL += " ,MAIN_STAFF_ID ";
            sSQL += " ,MAIN_STAFF_NAME ";
            sSQL += " ,STAFF_NOMINATION_FLG ";
            sSQL += " ,ITEM_GYOUSU ";
            sSQL += " ,GOUKEI_KINGAKU_KOMI ";
            sSQL += " ,GOUKEI_KINGAKU_NUKI ";
            sSQL += " ,GOUKEI_KINGAKU_ZEI ";
            sSQL += " ,NEWARIBIKI_GAKU ";
            sSQL += " ,AZUKARI_GAKU ";
            sSQL += " ,TURI ";
            sSQL += " ,SYOHINKEN_TURI ";
            sSQL += " ,PREPAID_ID ";
            sSQL += " ,REGMINUS_FLG ";
            sSQL += " ,RYOSYUSYO_FLG ";
            sSQL += " ,HIURIAGE_FLG ";
            sSQL += " ,LINE_DELETE_ID ";
            sSQL += " ,LINE_DELETE_RIYU ";
            sSQL += " ,CREATE_DATE ";
            sSQL += " ,CREATE_STAFF_ID ";
            sSQL += " ,UPDATE_DATE ";
            sSQL += " ,UPDATE_STAFF_ID ";
            sSQL += " ) ";
            sSQL += " Values ";
            sSQL += " ( ";
            // Values are placed in the SELECT's column order, index by index, so the header copy
            // keeps every column except those overwritten above. REGMINUS_FLG and RYOSYUSYO_FLG,
            // at 25 and 26, are copied as the original had them.
            sSQL = sSQL + "   " + sTTL[0, 0];
            sSQL = sSQL + " , " + sTTL[0, 1];
            sSQL = sSQL + " , " + objStr.StrDateTime(sTTL[0, 2]);
            sSQL = sSQL + " , " + sTTL[0, 3];
            sSQL = sSQL + " , " + sTTL[0, 4];
            sSQL = sSQL + " , " + sTTL[0, 5];
            sSQL = sSQL + " , " + objStr.StrDateTime(sTTL[0, 6]);
            sSQL = sSQL + " , " + sTTL[0, 7];
            sSQL = sSQL + " , " + sTTL[0, 8];
            sSQL = sSQL + " , " + sTTL[0, 9];
            sSQL = sSQL + " , " + sTTL[0, 10];
            sSQL = sSQL + " , " + objStr.StrChange(sTTL[0, 11]);
            sSQL = sSQL + " , " + sTTL[0, 12];
            sSQL = sSQL + " , " + sTTL[0, 13];
            sSQL = sSQL + " , " + objStr.StrChange(sTTL[0, 14]);
            sSQL = sSQL + " , " + sTTL[0, 15];
            sSQL = sSQL + " , " + sTTL[0, 16];
            sSQL = sSQL + " , " + sTTL[0, 17];
            sSQL = sSQL + " , " + sTTL[0, 18];
            sSQL = sSQL + " , " + sTTL[0, 19];
            sSQL = sSQL + " , " + sTTL[0, 20];
            sSQL = sSQL + " , " + sTTL[0, 21];
            sSQL = sSQL + " , " + sTTL[0, 22];
            sSQL = sSQL + " , " + sTTL[0, 23];
            sSQL = sSQL + " , " + objStr.StrChange(sTTL[0, 24]);
            sSQL = sSQL + " , " + sTTL[0, 25];
            sSQL = sSQL + " , " + sTTL[0, 26];
            sSQL = sSQL + " , " + sTTL[0, 27];
            sSQL = sSQL + " , " + sTTL[0, 28];
            sSQL = sSQL + " , " + objStr.StrChange(sTTL[0, 29]);
            sSQL = sSQL + " , " + objStr.StrDateTime(sTTL[0, 30]);
            sSQL = sSQL + " , " + sTTL[0, 31];
            sSQL = sSQL + " , " + objStr.StrDateTime(sTTL[0, 32]);
            sSQL = sSQL + " , " + sTTL[0, 33];
            sSQL += "  )";
            sSQL += "  ";
            // The header copy is inserted before any line copies. A failure here does not stop the
            // line copies; it only turns the final result into -1.
            bOK &= this.GetDB().SQL_Execute(sSQL);
            sSQL = "";
            // This item query also selects ITEM_CODE and the work_STAFF columns, so positions
            // differ from Set_Load_Data_proc. PLU_CODE is at 12 here, and work_STAFF_ID, name and
            // point are at 34 to 36.
            sSQL += "SELECT  ";
            sSQL += "  SHOP_ID ";
            sSQL += " ,TERM_ID ";
            sSQL += " ,EOD_DATE ";
            sSQL += " ,EOD_NO ";
            sSQL += " ,DEN_NO ";
            sSQL += " ,LINE_NO ";
            sSQL += " ,KUBUN ";
            sSQL += " ,POS_DATETIME ";
            sSQL += " ,LINE_DELETE_FLG ";
            sSQL += " ,DELETE_FLG ";
            sSQL += " ,BUMON_ID ";
            sSQL += " ,ITEM_CODE ";
            sSQL += " ,PLU_CODE ";
            sSQL += " ,PLU_NAME ";
            sSQL += " ,SURYO ";
            sSQL += " ,TANKA_KOMI ";
            sSQL += " ,TANKA_NUKI ";
            sSQL += " ,TANKA_ZEI ";
            sSQL += " ,KINGAKU_KOMI ";
            sSQL += " ,KINGAKU_NUKI ";
            sSQL += " ,KINGAKU_ZEI ";
            sSQL += " ,USER_ID ";
            sSQL += " ,LINE_DELETE_ID ";
            sSQL += " ,LINE_DELETE_RIYU ";
            sSQL += " ,NEWARIBIKI_ID ";
            sSQL += " ,NEWARIBIKI_GAKU ";
            sSQL += " ,NEWARIBIKI_NAME ";
            sSQL += " ,HIURIAGE_FLG ";
            sSQL += " ,BUMON_KUBUN ";
            sSQL += " ,RYOUKIN_MEMO ";
            sSQL += " ,CREATE_DATE ";
            sSQL += " ,CREATE_STAFF_ID ";
            sSQL += " ,UPDATE_DATE ";
            sSQL += " ,UPDATE_STAFF_ID ";
            sSQL += " ,work_STAFF_ID ";
            sSQL += " ,work_STAFF_NAME ";
            sSQL += " ,work_POINT ";
            sSQL += " FROM TRAN_POS_ITEM ";
            sSQL += " WHERE  ";
            sSQL = sSQL + "  DEN_NO=" + sDEN;
            i明細数 = this.GetDB().SQL_Select(sSQL, s明細);
            if (i明細数 > 0)
            {
                for (int i = 0; i < i明細数; i++)
                {
                    // Item indexes: 4 DEN_NO, 6 KUBUN, 7 POS_DATETIME, 9 DELETE_FLG, 25
                    // NEWARIBIKI_GAKU, 27 HIURIAGE_FLG, and 30 to 33 the create and update fields.
                    // LINE_NO at 5 keeps the original numbering.
                    s明細[i, 4] = iNewDEN_No.ToString();
                    s明細[i, 6] = 3.ToString();
                    s明細[i, 7] = DateTime.Now.ToString();
                    // LINE_DELETE_FLG at 8 is copied as stored, so a line deleted on the original
                    // is also marked deleted on the void.
                    s明細[i, 9] = "0";
                    // Numbers inserted without quotes get a numeric default this way.
                    s明細[i, 25] = global.getInt(s明細[i, 25]).ToString();
                    s明細[i, 27] = global.getInt(s明細[i, 27]).ToString();
                    s明細[i, 30] = DateTime.Now.ToString();
                    s明細[i, 31] = global.m_sSTAFF_ID;
                    s明細[i, 32] = DateTime.Now.ToString();
                    s明細[i, 33] = global.m_sSTAFF_ID;
                    sSQL = "";
                    sSQL += " INSERT INTO TRAN_POS_ITEM  ";
                    sSQL += " ( ";
                    sSQL += "  SHOP_ID ";
                    sSQL += " ,TERM_ID ";
                    sSQL += " ,EOD_DATE ";
                    sSQL += " ,EOD_NO ";
                    sSQL += " ,DEN_NO ";
                    sSQL += " ,LINE_NO ";
                    sSQL += " ,KUBUN ";
                    sSQL += " ,POS_DATETIME ";
                    sSQL += " ,LINE_DELETE_FLG ";
                    sSQL += " ,DELETE_FLG ";
                    sSQL += " ,BUMON_ID ";
                    sSQL += " ,ITEM_CODE ";
                    sSQL += " ,PLU_CODE ";
                    sSQL += " ,PLU_NAME ";
                    sSQL += " ,SURYO ";
                    sSQL += " ,TANKA_KOMI ";
                    sSQL += " ,TANKA_NUKI ";
                    sSQL += " ,TANKA_ZEI ";
                    sSQL += " ,KINGAKU_KOMI ";
                    sSQL += " ,KINGAKU_NUKI ";
                    sSQL += " ,KINGAKU_ZEI ";
                    sSQL += " ,USER_ID ";
                    sSQL += " ,LINE_DELETE_ID ";
                    sSQL += " ,LINE_DELETE_RIYU ";
                    sSQL += " ,NEWARIBIKI_ID ";
                    sSQL += " ,NEWARIBIKI_GAKU ";
                    sSQL += " ,NEWARIBIKI_NAME ";
                    sSQL += " ,HIURIAGE_FLG ";
                    sSQL += " ,BUMON_KUBUN ";
                    sSQL += " ,RYOUKIN_MEMO ";
                    sSQL += " ,CREATE_DATE ";
                    sSQL += " ,CREATE_STAFF_ID ";
                    sSQL += " ,UPDATE_DATE ";
                    sSQL += " ,UPDATE_STAFF_ID ";
                    sSQL += " ,work_STAFF_ID ";
                    sSQL += " ,work_STAFF_NAME ";
                    sSQL += " ,work_POINT ";
                    sSQL += " ) ";
                    sSQL += " VALUES ";
                    sSQL += " ( ";
                    sSQL = sSQL + "   " + s明細[i, 0];
                    sSQL = sSQL + " , " + s明細[i, 1];
                    sSQL = sSQL + " , " + objStr.StrDateTime(s明細[i, 2]);
                    sSQL = sSQL + " , " + s明細[i, 3];
                    sSQL = sSQL + " , " + s明細[i, 4];
                    sSQL = sSQL + " , " + s明細[i, 5];
                    sSQL = sSQL + " , " + s明細[i, 6];
                    sSQL = sSQL + " , " + objStr.StrDateTime(s明細[i, 7]);
                    sSQL = sSQL + " , " + s明細[i, 8];
                    sSQL = sSQL + " , " + s明細[i, 9];
                    sSQL = sSQL + " , " + s明細[i, 10];
                    sSQL = sSQL + " , " + objStr.StrChange(s明細[i, 11]);
                    sSQL = sSQL + " , " + objStr.StrChange(s明細[i, 12]);
                    sSQL = sSQL + " , " + objStr.StrChange(s明細[i, 13]);
                    sSQL = sSQL + " , " + s明細[i, 14];
                    sSQL = sSQL + " , " + s明細[i, 15];
                    sSQL = sSQL + " , " + s明細[i, 16];
                    sSQL = sSQL + " , " + s明細[i, 17];
                    sSQL = sSQL + " , " + s明細[i, 18];
                    sSQL = sSQL + " , " + s明細[i, 19];
                    sSQL = sSQL + " , " + s明細[i, 20];
                    sSQL = sSQL + " , " + s明細[i, 21];
                    sSQL = sSQL + " , " + s明細[i, 22];
                    sSQL = sSQL + " , " + objStr.StrChange(s明細[i, 23]);
                    sSQL = sSQL + " , " + s明細[i, 24];
                    sSQL = sSQL + " , " + s明細[i, 25];
                    sSQL = sSQL + " , " + objStr.StrChange(s明細[i, 26]);
                    sSQL = sSQL + " , " + s明細[i, 27];
                    sSQL = sSQL + " , " + s明細[i, 28];
                    sSQL = sSQL + " , " + objStr.StrChange(s明細[i, 29]);
                    sSQL = sSQL + " , " + objStr.StrDateTime(s明細[i, 30]);
                    sSQL = sSQL + " , " + s明細[i, 31];
                    sSQL = sSQL + " , " + objStr.StrDateTime(s明細[i, 32]);
                    sSQL = sSQL + " , " + s明細[i, 33];
                    sSQL = sSQL + " , " + s明細[i, 34];
                    sSQL = sSQL + " , " + objStr.StrChange(s明細[i, 35]);
                    sSQL = sSQL + " , " + s明細[i, 36];
                    sSQL += "  )";
                    bOK &= this.GetDB().SQL_Execute(sSQL);
                }
            }

            sSQL = "";
            sSQL += " SELECT  ";
            sSQL += "  SHOP_ID ";
            sSQL += " ,TERM_ID ";
            sSQL += " ,EOD_DATE ";
            sSQL += " ,EOD_NO ";
            sSQL += " ,DEN_NO ";
            sSQL += " ,LINE_NO ";
            sSQL += " ,KUBUN ";
            sSQL += " ,POS_DATETIME ";
            sSQL += " ,DELETE_FLG ";
            sSQL += " ,KAIKEI_NAME ";
            sSQL += " ,KAIKEI_TYPE ";
            sSQL += " ,KAIKEI_ID ";
            sSQL += " ,KAIKEI_QTY ";
            sSQL += " ,KAIKEI_AZUKARI ";
            sSQL += " ,KAIKEI_URIAGE ";
            sSQL += " ,GENKIN_TURI ";
            sSQL += " ,SYOHINKEN_TURI ";
            sSQL += " ,CARD_NUMBER ";
            sSQL += " ,CARD_NAME ";
            sSQL += " ,MEMBER_ID ";
            sSQL += " ,TOKUISAKI_ID ";
            sSQL += " ,TOKUISAKI_NAME ";
            sSQL += " ,COUPON_ID ";
            sSQL += " ,CARD_GAISYA_ID ";
            sSQL += " ,HIURIAGE_FLG ";
            sSQL += " ,CREATE_DATE ";
            sSQL += " ,CREATE_STAFF_ID ";
            sSQL += " ,UPDATE_DATE ";
            sSQL += " ,UPDATE_STAFF_ID ";
            sSQL += " FROM TRAN_POS_KAIKEI ";
            sSQL += " WHERE ";
            sSQL = sSQL + "  DEN_NO=" + sDEN;
            // Payment rows come back with the same positions as in Set_Load_Data_proc: KAIKEI_TYPE
            // at 10 and the amounts at 13 to 16. All of these are copied unchanged.
            i会計数 = this.GetDB().SQL_Select(sSQL, s会計);
            if (i会計数 > 0)
            {
                for (int i = 0; i < i会計数; i++)
                {
                    // Payment indexes: 24 is HIURIAGE_FLG, and 25 to 28 are the create and update
                    // fields.
                    s会計[i, 4] = iNewDEN_No.ToString();
                    s会計[i, 6] = 3.ToString();
                    s会計[i, 7] = DateTime.Now.ToString();
                    // Index 8 is DELETE_FLG in this query.
                    s会計[i, 8] = "0";
                    s会計[i, 24] = global.getInt(s会計[i, 24]).ToString();
                    s会計[i, 25] = DateTime.Now.ToString();
                    s会計[i, 26] = global.m_sSTAFF_ID;
                    s会計[i, 27] = DateTime.Now.ToString();
                    s会計[i, 28] = global.m_sSTAFF_ID;
                    sSQL = "";
                    sSQL += " INSERT INTO TRAN_POS_KAIKEI ";
                    sSQL += " ( ";
                    sSQL += "  SHOP_ID ";
                    sSQL += " ,TERM_ID ";
                    sSQL += " ,EOD_DATE ";
                    sSQL += " ,EOD_NO ";
                    sSQL += " ,DEN_NO ";
                    sSQL += " ,LINE_NO ";
                    sSQL += " ,KUBUN ";
                    sSQL += " ,POS_DATETIME ";
                    sSQL += " ,DELETE_FLG ";
                    sSQL += " ,KAIKEI_NAME ";
                    sSQL += " ,KAIKEI_TYPE ";
                    sSQL += " ,KAIKEI_ID ";
                    sSQL += " ,KAIKEI_QTY ";
                    sSQL += " ,KAIKEI_AZUKARI ";
                    sSQL += " ,KAIKEI_URIAGE ";
                    sSQL += " ,GENKIN_TURI ";
                    sSQL += " ,SYOHINKEN_TURI ";
                    sSQL += " ,CARD_NUMBER ";
                    sSQL += " ,CARD_NAME ";
                    sSQL += " ,MEMBER_ID ";
                    sSQL += " ,TOKUISAKI_ID ";
                    sSQL += " ,TOKUISAKI_NAME ";
                    sSQL += " ,COUPON_ID ";
                    sSQL += " ,CARD_GAISYA_ID ";
                    sSQL += " ,HIURIAGE_FLG ";
                    sSQL += " ,CREATE_DATE ";
                    sSQL += " ,CREATE_STAFF_ID ";
                    sSQL += " ,UPDATE_DATE ";
                    sSQL += " ,UPDATE_STAFF_ID ";
                    sSQL += " ) ";
                    sSQL += " values ";
                    sSQL += " ( ";
                    sSQL = sSQL + "  " + s会計[i, 0];
                    sSQL = sSQL + " ," + s会計[i, 1];
                    sSQL = sSQL + " ," + objStr.StrDateTime(s会計[i, 2]);
                    sSQL = sSQL + " ," + s会計[i, 3];
                    sSQL = sSQL + " ," + s会計[i, 4];
                    sSQL = sSQL + " ," + s会計[i, 5];
                    sSQL = sSQL + " ," + s会計[i, 6];
                    sSQL = sSQL + " ," + objStr.StrDateTime(s会計[i, 7]);
                    sSQL = sSQL + " ," + s会計[i, 8];
                    sSQL = sSQL + " ," + objStr.StrChange(s会計[i, 9]);
                    sSQL = sSQL + " ," + s会計[i, 10];
                    sSQL = sSQL + " ," + s会計[i, 11];
                    sSQL = sSQL + " ," + s会計[i, 12];
                    sSQL = sSQL + " ," + s会計[i, 13];
                    sSQL = sSQL + " ," + s会計[i, 14];
                    sSQL = sSQL + " ," + s会計[i, 15];
                    sSQL = sSQL + " ," + s会計[i, 16];
                    sSQL = sSQL + " ," + objStr.StrChange(s会計[i, 17]);
                    sSQL = sSQL + " ," + objStr.StrChange(s会計[i, 18]);
                    sSQL = sSQL + " ," + objStr.StrChange(s会計[i, 19]);
                    sSQL = sSQL + " ," + objStr.StrChange(s会計[i, 20]);
                    sSQL = sSQL + " ," + objStr.StrChange(s会計[i, 21]);
                    sSQL = sSQL + " ," + objStr.StrChange(s会計[i, 22]);
                    sSQL = sSQL + " ," + objStr.StrChange(s会計[i, 23]);
                    sSQL = sSQL + " ," + s会計[i, 24];
                    sSQL = sSQL + " ," + objStr.StrDateTime(s会計[i, 25]);
                    sSQL = sSQL + " ," + s会計[i, 26];
                    sSQL = sSQL + " ," + objStr.StrDateTime(s会計[i, 27]);
                    sSQL = sSQL + " ," + s会計[i, 28];
                    sSQL += " ) ";
                    bOK &= this.GetDB().SQL_Execute(sSQL);
                }
            }

            sSQL = "";
            sSQL += " SELECT ";
            sSQL += "   SHOP_ID ";
            sSQL += "  ,TERM_ID ";
            sSQL += "  ,EOD_DATE ";
            sSQL += "  ,EOD_NO ";
            sSQL += "  ,DEN_NO ";
            sSQL += "  ,LINE_NO ";
            sSQL += "  ,KUBUN ";
            sSQL += "  ,POS_DATETIME ";
            sSQL += "  ,DELETE_FLG ";
            sSQL += "  ,NEWARIBIKI_TYPE ";
            sSQL += "  ,NEWARIBIKI_ID ";
            sSQL += "  ,NEWARIBIKI_GAKU ";
            sSQL += "  ,NEWARIBIKI_LINE_NO ";
            sSQL += "  ,WARIBIKI_RITSU ";
            sSQL += "  ,HIURIAGE_FLG ";
            sSQL += "  ,CREATE_DATE ";
            sSQL += "  ,CREATE_STAFF_ID ";
            sSQL += "  ,UPDATE_DATE ";
            sSQL += "  ,UPDATE_STAFF_ID ";
            sSQL += " From TRAN_POS_NEWARIBIKI ";
            sSQL += " WHERE ";
            sSQL = sSQL + "  DEN_NO=" + sDEN;
            // Discount rows are copied by SELECT position: 4 DEN_NO, 6 KUBUN, 7 POS_DATETIME, 8
            // DELETE_FLG, and 15 to 18 the create and update fields. Only those positions are
            // overwritten.
            i値割引数 = this.GetDB().SQL_Select(sSQL, s値割引);
            if (i値割引数 > 0)
            {
                for (int i = 0; i < i値割引数; i++)
                {
                    // Rows are read until the first one without a shop id.
                    if (s値割引[i, 0] == null || s値割引[i, 0] == "")
                    {
                        break;
                    }

                    s値割引[i, 4] = iNewDEN_No.ToString();
                    s値割引[i, 6] = 3.ToString();
                    s値割引[i, 7] = DateTime.Now.ToString();
                    s値割引[i, 8] = "0";
                    s値割引[i, 15] = DateTime.Now.ToString();
                    s値割引[i, 16] = global.m_sSTAFF_ID;
                    s値割引[i, 17] = DateTime.Now.ToString();
                    s値割引[i, 18] = global.m_sSTAFF_ID;
                    sSQL = "";
                    sSQL += " INSERT INTO TRAN_POS_NEWARIBIKI ";
                    sSQL += " ( ";
                    sSQL += "   SHOP_ID ";
                    sSQL += "  ,TERM_ID ";
                    sSQL += "  ,EOD_DATE ";
                    sSQL += "  ,EOD_NO ";
                    sSQL += "  ,DEN_NO ";
                    sSQL += "  ,LINE_NO ";
                    sSQL += "  ,KUBUN ";
                    sSQL += "  ,POS_DATETIME ";
                    sSQL += "  ,DELETE_FLG ";
                    sSQL += "  ,NEWARIBIKI_TYPE ";
                    sSQL += "  ,NEWARIBIKI_ID ";
                    sSQL += "  ,NEWARIBIKI_GAKU ";
                    sSQL += "  ,NEWARIBIKI_LINE_NO ";
                    sSQL += "  ,WARIBIKI_RITSU ";
                    sSQL += "  ,HIURIAGE_FLG ";
                    sSQL += " , CREATE_DATE ";
                    sSQL += " , CREATE_STAFF_ID ";
                    sSQL += " , UPDATE_DATE ";
                    sSQL += " , UPDATE_STAFF_ID ";
                    sSQL += " ) ";
                    sSQL += " VALUES ";
                    sSQL += " ( ";
                    sSQL = sSQL + "   " + s値割引[i, 0];
                    sSQL = sSQL + " , " + s値割引[i, 1];
                    sSQL = sSQL + " , " + objStr.StrDateTime(s値割引[i, 2]);
                    sSQL = sSQL + " , " + s値割引[i, 3];
                    sSQL = sSQL + " , " + s値割引[i, 4];
                    sSQL = sSQL + " , " + s値割引[i, 5];
                    sSQL = sSQL + " , " + s値割引[i, 6];
                    sSQL = sSQL + " , " + objStr.StrDateTime(s値割引[i, 7]);
                    sSQL = sSQL + " , " + s値割引[i, 8];
                    sSQL = sSQL + " , " + s値割引[i, 9];
                    sSQL = sSQL + " , " + s値割引[i, 10];
                    sSQL = sSQL + " , " + s値割引[i, 11];
                    sSQL = sSQL + " , " + s値割引[i, 12];
                    sSQL = sSQL + " , " + s値割引[i, 13];
                    sSQL = sSQL + " , " + s値割引[i, 14];
                    sSQL = sSQL + " , " + objStr.StrDateTime(s値割引[i, 15]);
                    sSQL = sSQL + " , " + s値割引[i, 16];
                    sSQL = sSQL + " , " + objStr.StrDateTime(s値割引[i, 17]);
                    sSQL = sSQL + " , " + s値割引[i, 18];
                    sSQL += "  )";
                    sSQL += "  ";
                    bOK &= this.GetDB().SQL_Execute(sSQL);
                }
            }

            // The new slip number is stored before the original is marked. If marking fails, the
            // number is still used.
            this.Set_New_DEN_No_UPDATE();
            sSQL = "";
            sSQL += " Update TRAN_POS_ITEM ";
            sSQL += "  Set ";
            // Reason codes that are not numeric are written as NULL.
            sSQL = sSQL + "      LINE_DELETE_ID=" + ToSqlNumber(m_s理由CD);
            sSQL = sSQL + "     ,LINE_DELETE_RIYU=" + objStr.StrChange(m_s理由名);
            sSQL += " Where ";
            // The original is only marked when it belongs to the current business date. A slip
            // from another date gets its reversing rows but no mark.
            sSQL = sSQL + "      EOD_DATE=" + objStr.StrDateTime(global.m_sEOD_DATE);
            sSQL = sSQL + "  and DEN_NO  =" + sDEN;
            // The result of this item update is not checked. Only the header update below and the
            // copy inserts decide the return value.
            this.GetDB().SQL_Execute(sSQL);
            // REGMINUS_FLG 1 is set on the original header together with the reason, under the
            // same business-date filter as the item update.
            sSQL = "";
            sSQL += " Update TRAN_POS_TTL ";
            sSQL += "  Set ";
            sSQL += "      REGMINUS_FLG=1";
            sSQL = sSQL + "     ,LINE_DELETE_ID=" + ToSqlNumber(m_s理由CD);
            sSQL = sSQL + "     ,LINE_DELETE_RIYU=" + objStr.StrChange(m_s理由名);
            sSQL += " Where ";
            sSQL = sSQL + "      EOD_DATE=" + objStr.StrDateTime(global.m_sEOD_DATE);
            sSQL = sSQL + "  and DEN_NO  =" + sDEN;
            // A failed copy insert or header update returns -1; rows already written are kept.
            if (!this.GetDB().SQL_Execute(sSQL) || !bOK)
            {
                m_sMSG = "元伝票の更新に失敗しました。元伝票No=" + m_sDEN_No + "\tレジマイナス伝票No=" + iNewDEN_No;
                iNewDEN_No = -1;
                // The message is also logged under the class and method name before -1 is
                // returned.
                global.Set_Log("clsRegi", MethodBase.GetCurrentMethod().Name, " -->> Show_ErrorMessage:" + m_sMSG);
            }
        }

        // Either the new slip number, or -1 when the original was missing or a write failed. In
        // the failure case the message names both numbers.
        return iNewDEN_No;
    }

    /// <summary>
    /// Issues a receipt copy. It copies the header, items and payments under a new slip number with
    /// KUBUN 20 and MOTO_DEN_No set to the original, then sets RYOSYUSYO_FLG on the original. It
    /// returns the new number or -1. Discount rows are not copied.
    /// </summary>
    public int Set_領収書発行処理_proc(string m_sDEN_No, ref string m_sMSG)
    {
        int iNewDEN_No;
        string sSQL;
        string[,] sTTL;
        string[,] s明細;
        string[,] s会計;
        clsStr objStr;
        int i明細数;
        int i会計数;
        string sDEN;
        bool bOK = true;
        // Reserved before the lookup, as in the void. The number is stored only after the copies
        // are written.
        iNewDEN_No = this.Set_New_DEN_No();
        objStr = new clsStr();
        sSQL = "";
        sTTL = new string[99, 40];
        s明細 = new string[99, 40];
        s会計 = new string[99, 40];
        i明細数 = 0;
        i会計数 = 0;
        sDEN = ToSqlNumber(m_sDEN_No);
        sSQL = "";
        sSQL += "  SELECT  ";
        sSQL += "    SHOP_ID ";
        sSQL += "   ,TERM_ID ";
        sSQL += "   ,EOD_DATE ";
        sSQL += "   ,EOD_NO ";
        sSQL += "   ,DEN_NO ";
        sSQL += "   ,KUBUN ";
        sSQL += "   ,POS_DATETIME ";
        sSQL += "   ,DELETE_FLG ";
        sSQL += "   ,MOTO_DEN_No ";
        // This header query selects the PARK_ columns in place of the reservation and user
        // columns, so from index 9 on the positions differ from the void's. MAIN_STAFF_ID is at
        // 13, the item count at 15, the amounts at 16 to 22 and PREPAID_ID at 23.
        sSQL += "   ,PARK_TICKET_NO ";
        sSQL += "   ,PARK_TOKUISAKI_CODE ";
        sSQL += "   ,PARK_TOKUISAKI_NAME ";
        sSQL += "   ,PARK_KUBUN ";
        sSQL += "   ,MAIN_STAFF_ID ";
        sSQL += "   ,PARK_MAIN_STAFF_NAME ";
        sSQL += "   ,Item_GyouSu ";
        sSQL += "   ,Goukei_Kingaku_Komi ";
        sSQL += "   ,Goukei_Kingaku_Nuki ";
        sSQL += "   ,Goukei_Kingaku_Zei ";
        sSQL += "   ,Newaribiki_Gaku ";
        sSQL += "   ,AZUKARI_Gaku ";
        sSQL += "   ,TURI ";
        sSQL += "   ,SYOHINKEN_TURI ";
        sSQL += "   ,PREPAID_ID ";
        // 'DUMMY' keeps a placeholder at index 24, so the create and update fields sit at 25 to
        // 28. The placeholder is not inserted.
        sSQL += "   ,'DUMMY' ";
        sSQL += "   ,CREATE_DATE ";
        sSQL += "   ,CREATE_STAFF_ID ";
        sSQL += "   ,UPDATE_DATE ";
        sSQL += "   ,UPDATE_STAFF_ID ";
        sSQL += "  FROM TRAN_POS_TTL ";
        sSQL += "  WHERE  ";
        sSQL = sSQL + "    DEN_NO=" + sDEN;
        if (this.GetDB().SQL_Select(sSQL, sTTL) <= 0)
        {
            m_sMSG = "対象データが見つかりません。";
            iNewDEN_No = -1;
        }
        else
        {
            // This SELECT puts DELETE_FLG, MOTO_DEN_No and POS_DATETIME at 6, 7 and 8, matching
            // the insert column order below.
            sTTL[0, 4] = iNewDEN_No.ToString();
            sTTL[0, 5] = 20.ToString();
            // Positions 6, 7 and 8 are all overwritten, and the insert lists them in the same
            // order. The copy therefore gets DELETE_FLG 0, MOTO_DEN_No set to the original number,
            // and the current time.
            sTTL[0, 6] = "0";
            sTTL[0, 7] = sDEN;
            sTTL[0, 8] = DateTime.Now.ToString();
            sTTL[0, 25] = DateTime.Now.ToString();
            sTTL[0, 26] = global.m_sSTAFF_ID;
            sTTL[0, 27] = DateTime.Now.ToString();
            sTTL[0, 28] = global.m_sSTAFF_ID;
            sSQL = "";
            sSQL += " INSERT INTO TRAN_POS_TTL  ";
            sSQL += " ( ";
            // Columns not listed, such as USER_ID, HIURIAGE_FLG, REGMINUS_FLG and RYOSYUSYO_FLG,
            // get the table's default or NULL in the copy.
            sSQL += "   SHOP_ID ";
            sSQL += " , TERM_ID ";
            sSQL += " , EOD_DATE ";
            sSQL += " , EOD_NO ";
            sSQL += " , DEN_NO ";
            sSQL += " , KUBUN ";
            sSQL += " , DELETE_FLG ";
            sSQL += " , MOTO_DEN_No ";
            sSQL += " , POS_DATETIME ";
            sSQL += " , PARK_TICKET_NO ";
            sSQL += " , PARK_TOKUISAKI_CODE ";
            sSQL += " , PARK_TOKUISAKI_NAME ";
            sSQL += " , PARK_KUBUN ";
            sSQL += " , MAIN_STAFF_ID ";
            sSQL += " , PARK_MAIN_STAFF_NAME ";
            sSQL += " , Item_GyouSu ";
            sSQL += " , Goukei_Kingaku_Komi ";
            sSQL += " , Goukei_Kingaku_Nuki ";
            sSQL += " , Goukei_Kingaku_Zei ";
            sSQL += " , Newaribiki_Gaku ";
            sSQL += " , AZUKARI_Gaku ";
            sSQL += " , TURI ";
            sSQL += " , SYOHINKEN_TURI ";
            sSQL += " , PREPAID_ID ";
            sSQL += " , CREATE_DATE ";
            sSQL += " , CREATE_STAFF_ID ";
            sSQL += " , UPDATE_DATE ";
            sSQL += " , UPDATE_STAFF_ID ";
            sSQL += " ) ";
            sSQL += " Values ";
            sSQL += " ( ";
            sSQL = sSQL + "   " + sTTL[0, 0];
            sSQL = sSQL + " , " + sTTL[0, 1];
            sSQL = sSQL + " , " + objStr.StrDateTime(sTTL[0, 2]);
            sSQL = sSQL + " , " + sTTL[0, 3];
            sSQL = sSQL + " , " + sTTL[0, 4];
            sSQL = sSQL + " , " + sTTL[0, 5];
            sSQL = sSQL + " , " + sTTL[0, 6];
            sSQL = sSQL + " , " + sTTL[0, 7];
            sSQL = sSQL + " , " + objStr.StrDateTime(sTTL[0, 8]);
            // PARK_TICKET_NO, PARK_TOKUISAKI_CODE and PARK_KUBUN pass through ToSqlNumber, so an
            // empty or non-numeric stored value is inserted as NULL. MAIN_STAFF_ID at 13 is quoted
            // through StrChange.
            sSQL = sSQL + " , " + ToSqlNumber(sTTL[0, 9]);
            sSQL = sSQL + " , " + ToSqlNumber(sTTL[0, 10]);
            sSQL = sSQL + " , " + objStr.StrChange(sTTL[0, 11]);
            sSQL = sSQL + " , " + ToSqlNumber(sTTL[0, 12]);
            sSQL = sSQL + " , " + objStr.StrChange(sTTL[0, 13]);
            sSQL = sSQL + " , " + objStr.StrChange(sTTL[0, 14]);
            sSQL = sSQL + " , " + sTTL[0, 15];
            sSQL = sSQL + " , " + sTTL[0, 16];
            sSQL = sSQL + " , " + sTTL[0, 17];
            sSQL = sSQL + " , " + sTTL[0, 18];
            sSQL = sSQL + " , " + sTTL[0, 19];
            sSQL = sSQL + " , " + sTTL[0, 20];
            sSQL = sSQL + " , " + sTTL[0, 21];
            sSQL = sSQL + " , " + sTTL[0, 22];
            sSQL = sSQL + " , " + objStr.StrChange(sTTL[0, 23]);
            sSQL = sSQL + " , " + objStr.StrDateTime(sTTL[0, 25]);
            // Staff ids are quoted through StrChange here, while the void copy inserts them
            // unquoted.
            sSQL = sSQL + " , " + objStr.StrChange(sTTL[0, 26]);
            sSQL = sSQL + " , " + objStr.StrDateTime(sTTL[0, 27]);
            sSQL = sSQL + " , " + objStr.StrChange(sTTL[0, 28]);
            sSQL += "  )";
            sSQL += "  ";
            bOK &= this.GetDB().SQL_Execute(sSQL);
            sSQL = "";
            // This item query leaves out BUMON_ID, the discount id and name, HIURIAGE_FLG,
            // BUMON_KUBUN and the work_STAFF columns, so the copied item rows do not carry them.
            sSQL += "  SELECT  ";
            sSQL += "    SHOP_ID ";
            sSQL += "   ,TERM_ID ";
            sSQL += "   ,EOD_DATE ";
            sSQL += "   ,EOD_NO ";
            sSQL += "   ,DEN_NO ";
            sSQL += "   ,LINE_No ";
            sSQL += "   ,KUBUN ";
            sSQL += "   ,POS_DATETIME ";
            sSQL += "   ,Line_Delete_Flg ";
            sSQL += "   ,DELETE_FLG ";
            sSQL += "   ,PLU_CODE ";
            sSQL += "   ,PLU_NAME ";
            sSQL += "   ,Suryo ";
            sSQL += "   ,Tanka_Komi ";
            sSQL += "   ,Tanka_nuki ";
            sSQL += "   ,Tanka_Zei ";
            sSQL += "   ,Kingaku_Komi ";
            sSQL += "   ,Kingaku_nuki ";
            sSQL += "   ,Kingaku_Zei ";
            sSQL += "   ,PARK_TICKET_NO ";
            sSQL += "   ,RYOUKIN_CODE ";
            sSQL += "   ,RYOUKIN_NAME ";
            sSQL += "   ,LINE_DELETE_ID ";
            sSQL += "   ,LINE_DELETE_RIYU ";
            sSQL += "   ,NEWARIBIKI_GAKU ";
            sSQL += "   ,CREATE_DATE ";
            sSQL += "   ,CREATE_STAFF_ID ";
            sSQL += "   ,UPDATE_DATE ";
            sSQL += "   ,UPDATE_STAFF_ID ";
            sSQL += " FROM TRAN_POS_ITEM ";
            sSQL += " WHERE  ";
            sSQL = sSQL + "  DEN_NO=" + sDEN;
            i明細数 = this.GetDB().SQL_Select(sSQL, s明細);
            if (i明細数 > 0)
            {
                for (int i = 0; i < i明細数; i++)
                {
                    // Item indexes here: 4 DEN_NO, 6 KUBUN, 7 POS_DATETIME, 9 DELETE_FLG, 24
                    // NEWARIBIKI_GAKU, and 25 to 28 the create and update fields.
                    s明細[i, 4] = iNewDEN_No.ToString();
                    s明細[i, 6] = 20.ToString();
                    s明細[i, 7] = DateTime.Now.ToString();
                    s明細[i, 9] = "0";
                    s明細[i, 24] = global.getInt(s明細[i, 24]).ToString();
                    s明細[i, 25] = DateTime.Now.ToString();
                    s明細[i, 26] = global.m_sSTAFF_ID;
                    s明細[i, 27] = DateTime.Now.ToString();
                    s明細[i, 28] = global.m_sSTAFF_ID;
                    sSQL = "";
                    sSQL += " INSERT INTO TRAN_POS_ITEM  ";
                    sSQL += " ( ";
                    sSQL += "   SHOP_ID ";
                    sSQL += " , TERM_ID ";
                    sSQL += " , EOD_DATE ";
                    sSQL += " , EOD_NO ";
                    sSQL += " , DEN_NO ";
                    sSQL += " , LINE_No ";
                    sSQL += " , KUBUN ";
                    sSQL += " , POS_DATETIME ";
                    sSQL += " , Line_Delete_Flg ";
                    sSQL += " , DELETE_FLG ";
                    sSQL += " , PLU_CODE ";
                    sSQL += " , PLU_NAME ";
                    sSQL += " , Suryo ";
                    sSQL += " , Tanka_Komi ";
                    sSQL += " , Tanka_nuki ";
                    sSQL += " , Tanka_Zei ";
                    sSQL += " , Kingaku_Komi ";
                    sSQL += " , Kingaku_nuki ";
                    sSQL += " , Kingaku_Zei ";
                    sSQL += " , PARK_TICKET_NO ";
                    sSQL += " , RYOUKIN_CODE ";
                    sSQL += " , RYOUKIN_NAME  ";
                    sSQL += " , LINE_DELETE_ID ";
                    sSQL += " , LINE_DELETE_RIYU ";
                    sSQL += " , NEWARIBIKI_GAKU ";
                    sSQL += " , CREATE_DATE ";
                    sSQL += " , CREATE_STAFF_ID ";
                    sSQL += " , UPDATE_DATE ";
                    sSQL += " , UPDATE_STAFF_ID ";
                    sSQL += " ) ";
                    sSQL += " VALUES ";
                    sSQL += " ( ";
                    sSQL = sSQL + "   " + s明細[i, 0];
                    sSQL = sSQL + " , " + s明細[i, 1];
                    sSQL = sSQL + " , " + objStr.StrDateTime(s明細[i, 2]);
                    sSQL = sSQL + " , " + s明細[i, 3];
                    sSQL = sSQL + " , " + s明細[i, 4];
                    sSQL = sSQL + " , " + s明細[i, 5];
                    sSQL = sSQL + " , " + s明細[i, 6];
                    sSQL = sSQL + " , " + objStr.StrDateTime(s明細[i, 7]);
                    sSQL = sSQL + " , " + s明細[i, 8];
                    sSQL = sSQL + " , " + s明細[i, 9];
                    sSQL = sSQL + " , " + objStr.StrChange(s明細[i, 10]);
                    sSQL = sSQL + " , " + objStr.StrChange(s明細[i, 11]);
                    sSQL = sSQL + " , " + s明細[i, 12];
                    sSQL = sSQL + " , " + s明細[i, 13];
                    sSQL = sSQL + " , " + s明細[i, 14];
                    sSQL = sSQL + " , " + s明細[i, 15];
                    sSQL = sSQL + " , " + s明細[i, 16];
                    sSQL = sSQL + " , " + s明細[i, 17];
                    sSQL = sSQL + " , " + s明細[i, 18];
                    // PARK_TICKET_NO and RYOUKIN_CODE, at 19 and 20, go through ToSqlNumber, so
                    // empty values become NULL. LINE_DELETE_ID at 22 is quoted here, while the
                    // void inserts it unquoted.
                    sSQL = sSQL + " , " + ToSqlNumber(s明細[i, 19]);
                    sSQL = sSQL + " , " + ToSqlNumber(s明細[i, 20]);
                    sSQL = sSQL + " , " + objStr.StrChange(s明細[i, 21]);
                    sSQL = sSQL + " , " + objStr.StrChange(s明細[i, 22]);
                    sSQL = sSQL + " , " + objStr.StrChange(s明細[i, 23]);
                    sSQL = sSQL + " , " + s明細[i, 24];
                    sSQL = sSQL + " , " + objStr.StrDateTime(s明細[i, 25]);
                    sSQL = sSQL + " , " + objStr.StrChange(s明細[i, 26]);
                    sSQL = sSQL + " , " + objStr.StrDateTime(s明細[i, 27]);
                    sSQL = sSQL + " , " + objStr.StrChange(s明細[i, 28]);
                    sSQL += "  )";
                    bOK &= this.GetDB().SQL_Execute(sSQL);
                }
            }

            // MEMBER_ID and HIURIAGE_FLG are not selected, so the copied payment rows do not carry
            // them.
            sSQL = "";
            sSQL += " SELECT  ";
            sSQL += "   SHOP_ID ";
            sSQL += "  ,TERM_ID ";
            sSQL += "  ,EOD_DATE ";
            sSQL += "  ,EOD_NO ";
            sSQL += "  ,DEN_NO ";
            sSQL += "  ,LINE_No ";
            sSQL += "  ,KUBUN ";
            sSQL += "  ,POS_DATETIME ";
            sSQL += "  ,DELETE_FLG ";
            sSQL += "  ,KAIKEI_NAME ";
            sSQL += "  ,KAIKEI_TYPE ";
            sSQL += "  ,KAIKEI_ID ";
            sSQL += "  ,KAIKEI_QTY ";
            sSQL += "  ,KAIKEI_AZUKARI ";
            sSQL += "  ,KAIKEI_URIAGE ";
            sSQL += "  ,GENKIN_TURI ";
            sSQL += "  ,SYOHINKEN_TURI ";
            sSQL += "  ,CARD_NUMBER ";
            sSQL += "  ,CARD_NAME ";
            sSQL += "  ,TOKUISAKI_CODE ";
            sSQL += "  ,TOKUISAKI_NAME ";
            sSQL += "  ,COUPON_CODE ";
            sSQL += "  ,CARD_GAISYA_CODE ";
            sSQL += "  ,CREATE_DATE ";
            sSQL += "  ,CREATE_STAFF_ID ";
            sSQL += "  ,UPDATE_DATE ";
            sSQL += "  ,UPDATE_STAFF_ID ";
            sSQL += " FROM TRAN_POS_KAIKEI ";
            sSQL += " WHERE ";
            sSQL = sSQL + "  DEN_NO=" + sDEN;
            i会計数 = this.GetDB().SQL_Select(sSQL, s会計);
            if (i会計数 > 0)
            {
                for (int i = 0; i < i会計数; i++)
                {
                    // Payment indexes here end at 22 (CARD_GAISYA_CODE), so the create and update
                    // fields are 23 to 26.
                    s会計[i, 4] = iNewDEN_No.ToString();
                    s会計[i, 6] = 20.ToString();
                    s会計[i, 7] = DateTime.Now.ToString();
                    s会計[i, 8] = "0";
                    s会計[i, 23] = DateTime.Now.ToString();
                    s会計[i, 24] = global.m_sSTAFF_ID;
                    s会計[i, 25] = DateTime.Now.ToString();
                    s会計[i, 26] = global.m_sSTAFF_ID;
                    sSQL = "";
                    sSQL += " INSERT INTO TRAN_POS_KAIKEI ";
                    sSQL += " \t( ";
                    sSQL += " \t  SHOP_ID ";
                    sSQL += " \t, TERM_ID ";
                    sSQL += " \t, EOD_DATE ";
                    sSQL += " \t, EOD_NO ";
                    sSQL += " \t, DEN_NO ";
                    sSQL += " \t, LINE_No ";
                    sSQL += " \t, KUBUN ";
                    sSQL += " \t, POS_DATETIME ";
                    sSQL += " \t, DELETE_FLG ";
                    sSQL += " \t, KAIKEI_NAME ";
                    sSQL += " \t, KAIKEI_TYPE ";
                    sSQL += " \t, KAIKEI_ID ";
                    sSQL += " \t, KAIKEI_QTY ";
                    sSQL += " \t, KAIKEI_AZUKARI ";
                    sSQL += " \t, KAIKEI_URIAGE ";
                    sSQL += " \t, GENKIN_TURI ";
                    sSQL += " \t, SYOHINKEN_TURI ";
                    sSQL += " \t, CARD_NUMBER ";
                    sSQL += " \t, CARD_NAME ";
                    sSQL += " \t, TOKUISAKI_CODE ";
                    sSQL += " \t, TOKUISAKI_NAME ";
                    sSQL += " \t, COUPON_CODE ";
                    sSQL += " \t, CARD_GAISYA_CODE ";
                    sSQL += " \t, CREATE_DATE ";
                    sSQL += " \t, CREATE_STAFF_ID ";
                    sSQL += " \t, UPDATE_DATE ";
                    sSQL += " \t, UPDATE_STAFF_ID  ";
                    sSQL += " ) ";
                    sSQL += " values ";
                    sSQL += " ( ";
                    sSQL = sSQL + "  " + s会計[i, 0];
                    sSQL = sSQL + " ," + s会計[i, 1];
                    sSQL = sSQL + " ," + objStr.StrDateTime(s会計[i, 2]);
                    sSQL = sSQL + " ," + s会計[i, 3];
                    sSQL = sSQL + " ," + s会計[i, 4];
                    sSQL = sSQL + " ," + s会計[i, 5];
                    sSQL = sSQL + " ," + s会計[i, 6];
                    sSQL = sSQL + " ," + objStr.StrDateTime(s会計[i, 7]);
                    sSQL = sSQL + " ," + s会計[i, 8];
                    sSQL = sSQL + " ," + objStr.StrChange(s会計[i, 9]);
                    sSQL = sSQL + " ," + s会計[i, 10];
                    sSQL = sSQL + " ," + s会計[i, 11];
                    sSQL = sSQL + " ," + s会計[i, 12];
                    sSQL = sSQL + " ," + s会計[i, 13];
                    sSQL = sSQL + " ," + s会計[i, 14];
                    sSQL = sSQL + " ," + s会計[i, 15];
                    sSQL = sSQL + " ," + s会計[i, 16];
                    sSQL = sSQL + " ," + objStr.StrChange(s会計[i, 17]);
                    sSQL = sSQL + " ," + objStr.StrChange(s会計[i, 18]);
                    sSQL = sSQL + " ," + objStr.StrChange(s会計[i, 19]);
                    sSQL = sSQL + " ," + objStr.StrChange(s会計[i, 20]);
                    sSQL = sSQL + " ," + objStr.StrChange(s会計[i, 21]);
                    sSQL = sSQL + " ," + objStr.StrChange(s会計[i, 22]);
                    sSQL = sSQL + " ," + objStr.StrDateTime(s会計[i, 23]);
                    sSQL = sSQL + " ," + objStr.StrChange(s会計[i, 24]);
                    sSQL = sSQL + " ," + objStr.StrDateTime(s会計[i, 25]);
                    sSQL = sSQL + " ," + objStr.StrChange(s会計[i, 26]);
                    sSQL += " \t) ";
                    bOK &= this.GetDB().SQL_Execute(sSQL);
                }
            }

            // The new number is stored before the original is flagged, so it stays used even if
            // the flag update fails.
            this.Set_New_DEN_No_UPDATE();
            sSQL = "";
            sSQL += " Update TRAN_POS_TTL ";
            sSQL += "  Set RYOSYUSYO_FLG=1";
            sSQL += " Where ";
            // Unlike the void, this update is not limited to the current business date.
            sSQL = sSQL + "  DEN_NO=" + sDEN;
            // A failed copy insert or a failed flag update turns the result into -1. Rows already
            // inserted remain.
            if (!this.GetDB().SQL_Execute(sSQL) || !bOK)
            {
                m_sMSG = "元伝票の更新に失敗しました。元伝票No=" + m_sDEN_No + "\t領収書伝票No=" + iNewDEN_No.ToString();
                iNewDEN_No = -1;
                global.Set_Log("clsRegi", MethodBase.GetCurrentMethod().Name, " -->> Show_ErrorMessage:" + m_sMSG);
            }
        }

        return iNewDEN_No;
    }

    /// <summary>
    /// Writes the current slip as a tab-separated file when real-time export is on ("1"). Lines are
    /// H0 for the version, H1 for the header, H2 for payments, H3 for discounts, H4 for items and
    /// H5 for journal lines. Any error is logged and not rethrown.
    /// </summary>
    public void Put_Tran()
    {
        try
        {
            // Only the text 1 enables export. Any other value, including an empty string, returns
            // before any query runs.
            if (global.m_sRealTRAN_FLG != "1")
            {
                return;
            }

            // CreateDirectory also creates missing parent folders, so a nested export path works
            // on first use.
            if (!Directory.Exists(global.m_sRealTRAN_DIR))
            {
                Directory.CreateDirectory(global.m_sRealTRAN_DIR);
            }

            string sData;
            int iCount;
            string sSQL;
            string[,] sRows;
            clsStr objStr;
            string sLines;
            string sTempFile;
            string sFile;
            sData = "";
            sData = sData + "H0\t" + global.m_sAppFileVer + Environment.NewLine;
            iCount = 0;
            sSQL = "";
            // One buffer is reused for every query. Rows past the current result may still hold
            // data from the previous query, but only rows below the returned count are written.
            sRows = new string[99, 99];
            objStr = new clsStr();
            sLines = "";
            sSQL = "";
            sSQL += " SELECT ";
            sSQL += "  SHOP_ID ";
            // HIURIAGE_FLG is selected second, so in H1 it comes directly after SHOP_ID, not where
            // it sits in the table inserts.
            sSQL += " ,HIURIAGE_FLG ";
            sSQL += " ,TERM_ID ";
            sSQL += " ,EOD_DATE ";
            sSQL += " ,EOD_NO ";
            sSQL += " ,DEN_NO ";
            sSQL += " ,KUBUN ";
            sSQL += " ,POS_DATETIME ";
            sSQL += " ,DELETE_FLG ";
            sSQL += " ,MOTO_DEN_NO ";
            sSQL += " ,PARK_TICKET_NO ";
            sSQL += " ,PARK_TOKUISAKI_CODE ";
            sSQL += " ,PARK_TOKUISAKI_NAME ";
            sSQL += " ,PARK_KUBUN ";
            sSQL += " ,MAIN_STAFF_ID ";
            sSQL += " ,PARK_MAIN_STAFF_NAME ";
            sSQL += " ,ITEM_GYOUSU ";
            sSQL += " ,GOUKEI_KINGAKU_KOMI ";
            sSQL += " ,GOUKEI_KINGAKU_NUKI ";
            sSQL += " ,GOUKEI_KINGAKU_ZEI ";
            sSQL += " ,NEWARIBIKI_GAKU ";
            sSQL += " ,AZUKARI_GAKU ";
            sSQL += " ,TURI ";
            sSQL += " ,SYOHINKEN_TURI ";
            sSQL += " ,PREPAID_ID ";
            // 'DUMMY' holds a fixed column position so the header keeps 34 fields.
            sSQL += " ,'DUMMY' ";
            sSQL += " ,REGMINUS_FLG ";
            sSQL += " ,RYOSYUSYO_FLG ";
            sSQL += " ,LINE_DELETE_ID ";
            sSQL += " ,LINE_DELETE_RIYU ";
            sSQL += " ,CREATE_DATE ";
            sSQL += " ,CREATE_STAFF_ID ";
            sSQL += " ,UPDATE_DATE ";
            sSQL += " ,UPDATE_STAFF_ID";
            sSQL += " From  TRAN_POS_TTL  ";
            sSQL += " Where ";
            // Every section is filtered by the current business date and m_iDEN_No. The file
            // describes the slip number this instance holds, and only when that slip was stored
            // under the current business date.
            sSQL = sSQL + "      EOD_DATE=" + objStr.StrDateTime(global.m_sEOD_DATE);
            sSQL = sSQL + " and  DEN_No  =" + this.m_iDEN_No.ToString();
            iCount = this.GetDB().SQL_Select(sSQL, sRows);
            // If no header row is found, this line carries only empty fields.
            for (int c = 0; c < 34; c++)
            {
                // Only row 0 is used, and its 34 values follow the SELECT order. Adding a header
                // column means changing both the query and this count.
                sLines = sLines + sRows[0, c] + "\t";
            }

            // Trim drops the trailing tab, along with any trailing whitespace in the last value.
            sData = sData + "H1\t" + sLines.Trim();
            sData += Environment.NewLine;
            sSQL = "";
            sSQL += " SELECT ";
            sSQL += "  SHOP_ID ";
            sSQL += " ,TERM_ID ";
            sSQL += " ,EOD_DATE ";
            sSQL += " ,EOD_NO ";
            sSQL += " ,DEN_NO ";
            sSQL += " ,LINE_NO ";
            sSQL += " ,KUBUN ";
            sSQL += " ,POS_DATETIME ";
            sSQL += " ,DELETE_FLG ";
            sSQL += " ,KAIKEI_NAME ";
            sSQL += " ,KAIKEI_TYPE ";
            sSQL += " ,KAIKEI_ID ";
            sSQL += " ,KAIKEI_QTY ";
            sSQL += " ,KAIKEI_AZUKARI ";
            sSQL += " ,KAIKEI_URIAGE ";
            sSQL += " ,GENKIN_TURI ";
            sSQL += " ,SYOHINKEN_TURI ";
            sSQL += " ,CARD_NUMBER ";
            sSQL += " ,CARD_NAME ";
            sSQL += " ,MEMBER_ID ";
            sSQL += " ,TOKUISAKI_CODE ";
            sSQL += " ,TOKUISAKI_NAME ";
            sSQL += " ,COUPON_CODE ";
            sSQL += " ,CARD_GAISYA_CODE ";
            sSQL += " ,HIURIAGE_FLG ";
            sSQL += " ,CREATE_DATE ";
            sSQL += " ,CREATE_STAFF_ID ";
            sSQL += " ,UPDATE_DATE ";
            sSQL += " ,UPDATE_STAFF_ID ";
            sSQL += " From TRAN_POS_KAIKEI ";
            sSQL += " Where ";
            sSQL = sSQL + "      EOD_DATE=" + objStr.StrDateTime(global.m_sEOD_DATE);
            sSQL = sSQL + " and  DEN_No  =" + this.m_iDEN_No.ToString();
            iCount = this.GetDB().SQL_Select(sSQL, sRows);
            sLines = "";
            for (int r = 0; r < iCount; r++)
            {
                string sLine = "";
                sLine += "H2\t";
                // 29 is the number of payment columns selected above; the two must be changed
                // together.
                for (int c = 0; c < 29; c++)
                {
                    sLine = sLine + sRows[r, c] + "\t";
                }

                // Trim drops the trailing tab of each row. When a row's last columns are empty,
                // their tabs go too, so that row has fewer fields than the query returned.
                sLines = sLines + sLine.Trim() + Environment.NewLine;
            }

            // The section's final newline is trimmed and one is added back. A section with no rows
            // therefore leaves a blank line in the file.
            sData += sLines.Trim();
            sData += Environment.NewLine;
            sSQL = "";
            sSQL += " SELECT ";
            sSQL += "  SHOP_ID ";
            sSQL += " ,TERM_ID ";
            sSQL += " ,EOD_DATE ";
            sSQL += " ,EOD_NO ";
            sSQL += " ,DEN_NO ";
            sSQL += " ,LINE_NO ";
            sSQL += " ,KUBUN ";
            sSQL += " ,POS_DATETIME ";
            sSQL += " ,DELETE_FLG ";
            sSQL += " ,NEWARIBIKI_TYPE ";
            sSQL += " ,NEWARIBIKI_ID ";
            sSQL += " ,NEWARIBIKI_GAKU ";
            sSQL += " ,NEWARIBIKI_LINE_NO ";
            sSQL += " ,NEWARIBIKI_NAME ";
            sSQL += " ,WARIBIKI_RITSU ";
            sSQL += " ,HIURIAGE_FLG ";
            sSQL += " ,CREATE_DATE ";
            sSQL += " ,CREATE_STAFF_ID ";
            sSQL += " ,UPDATE_DATE ";
            sSQL += " ,UPDATE_STAFF_ID ";
            sSQL += " From TRAN_POS_NEWARIBIKI ";
            sSQL += " Where ";
            sSQL = sSQL + "      EOD_DATE=" + objStr.StrDateTime(global.m_sEOD_DATE);
            sSQL = sSQL + " and  DEN_No  =" + this.m_iDEN_No.ToString();
            iCount = this.GetDB().SQL_Select(sSQL, sRows);
            sLines = "";
            for (int r = 0; r < iCount; r++)
            {
                string sLine = "";
                sLine += "H3\t";
                // 20 is the number of discount columns in the query above. NEWARIBIKI_NAME is
                // among them, although the discount insert in this class does not write it.
                for (int c = 0; c < 20; c++)
                {
                    sLine = sLine + sRows[r, c] + "\t";
                }

                sLines = sLines + sLine.Trim() + Environment.NewLine;
            }

            sData += sLines.Trim();
            sData += Environment.NewLine;
            sSQL = "";
            sSQL += " SELECT ";
            sSQL += "  SHOP_ID ";
            sSQL += " ,TERM_ID ";
            sSQL += " ,EOD_DATE ";
            sSQL += " ,EOD_NO ";
            sSQL += " ,DEN_NO ";
            sSQL += " ,LINE_NO ";
            sSQL += " ,KUBUN ";
            sSQL += " ,POS_DATETIME ";
            sSQL += " ,LINE_DELETE_FLG ";
            sSQL += " ,DELETE_FLG ";
            sSQL += " ,BUMON_ID ";
            sSQL += " ,PLU_CODE ";
            sSQL += " ,PLU_NAME ";
            sSQL += " ,SURYO ";
            sSQL += " ,TANKA_KOMI ";
            sSQL += " ,TANKA_NUKI ";
            sSQL += " ,TANKA_ZEI ";
            sSQL += " ,KINGAKU_KOMI ";
            sSQL += " ,KINGAKU_NUKI ";
            sSQL += " ,KINGAKU_ZEI ";
            sSQL += " ,PARK_TICKET_NO ";
            sSQL += " ,RYOUKIN_CODE ";
            sSQL += " ,RYOUKIN_NAME ";
            sSQL += " ,PARTS_NO ";
            sSQL += " ,LINE_DELETE_ID ";
            sSQL += " ,LINE_DELETE_RIYU ";
            sSQL += " ,NEWARIBIKI_ID ";
            sSQL += " ,NEWARIBIKI_GAKU ";
            sSQL += " ,NEWARIBIKI_NAME ";
            sSQL += " ,HIURIAGE_FLG ";
            sSQL += " ,BUMON_KUBUN ";
            sSQL += " ,RYOUKIN_MEMO ";
            sSQL += " ,CREATE_DATE ";
            sSQL += " ,CREATE_STAFF_ID ";
            sSQL += " ,UPDATE_DATE ";
            sSQL += " ,UPDATE_STAFF_ID ";
            sSQL += " From TRAN_POS_ITEM  ";
            sSQL += " Where ";
            sSQL = sSQL + "      EOD_DATE=" + objStr.StrDateTime(global.m_sEOD_DATE);
            sSQL = sSQL + " and  DEN_No  =" + this.m_iDEN_No.ToString();
            iCount = this.GetDB().SQL_Select(sSQL, sRows);
            sLines = "";
            for (int r = 0; r < iCount; r++)
            {
                string sLine = "";
                sLine += "H4\t";
                // 36 is the number of item columns selected, including PARK_TICKET_NO,
                // RYOUKIN_CODE, RYOUKIN_NAME and PARTS_NO, which the item insert in this class
                // does not fill.
                for (int c = 0; c < 36; c++)
                {
                    sLine = sLine + sRows[r, c] + "\t";
                }

                sLines = sLines + sLine.Trim() + Environment.NewLine;
            }

            sData += sLines.Trim();
            sData += Environment.NewLine;
            sSQL = "";
            sSQL += " SELECT ";
            sSQL += "   SHOP_ID ";
            sSQL += "  ,TERM_ID ";
            sSQL += "  ,EOD_DATE ";
            sSQL += "  ,EOD_NO ";
            sSQL += "  ,DEN_NO ";
            sSQL += "  ,LINE_NO ";
            sSQL += "  ,POS_DATETIME ";
            sSQL += "  ,POS_TIME ";
            sSQL += "  ,KUBUN ";
            sSQL += "  ,LINE_STRING ";
            sSQL += "  ,CREATE_DATE ";
            sSQL += " From TRAN_POS_E_JNL ";
            sSQL += " Where ";
            sSQL = sSQL + "      EOD_DATE=" + objStr.StrDateTime(global.m_sEOD_DATE);
            sSQL = sSQL + "  and DEN_No  =" + this.m_iDEN_No.ToString();
            sSQL += " Order by ";
            sSQL += "     DEN_NO ";
            sSQL += "    ,LINE_NO ";
            // Lines come back in stored line-number order, so H5 keeps the order in which the
            // journal methods numbered them.
            iCount = this.GetDB().SQL_Select(sSQL, sRows);
            sLines = "";
            for (int r = 0; r < iCount; r++)
            {
                string sLine = "";
                sLine += "H5\t";
                // 11 matches the journal columns selected above.
                for (int c = 0; c < 11; c++)
                {
                    sLine = sLine + sRows[r, c] + "\t";
                }

                sLines = sLines + sLine.Trim() + Environment.NewLine;
            }

            sData += sLines.Trim();
            sData += Environment.NewLine;
            // The file is written under a temporary name and then copied to its final name, so the
            // final file appears only once it is complete. The temporary file is removed before
            // and after.
            sTempFile = global.m_sRealTRAN_DIR + "~#temp#~TRAN_DATA.dat";
            // The name pattern is TRAN_<shop 4 digits>_<terminal 2 digits>_<yyyyMMdd>_<slip 6
            // digits>.dat. Shop 12, terminal 3 and slip 45 give
            // TRAN_0012_03_<yyyyMMdd>_000045.dat. The business date must parse as a date.
            sFile = string.Concat(new string[]
            {
                global.m_sRealTRAN_DIR,
                "TRAN_",
                global.m_iShopCode.ToString("0000"),
                "_",
                global.m_iTermCode.ToString("00"),
                "_",
                Convert.ToDateTime(global.m_sEOD_DATE).ToString("yyyyMMdd"),
                "_",
                this.m_iDEN_No.ToString("000000"),
                ".dat"
            });
            if (File.Exists(sTempFile))
            {
                File.Delete(sTempFile);
            }

            // With append false, StreamWriter overwrites the file. With no encoding given, it
            // writes UTF-8 without a byte order mark, whereas the journal files are read with
            // global.m_sEncoding.
            StreamWriter streamWriter = new StreamWriter(sTempFile, false);
            streamWriter.Write(sData);
            streamWriter.Close();
            // Overwrite is allowed, so exporting the same slip number on the same business date
            // again replaces the earlier file.
            File.Copy(sTempFile, sFile, true);
            File.Delete(sTempFile);
        }
        catch (Exception ex)
        {
            // Any failure, such as a business date that does not parse or a file error, is logged
            // with the method name. The caller gets no result to check.
            global.Set_Log("clsRegi", MethodBase.GetCurrentMethod().Name, ex.Message);
        }
    }

    /// <summary>
    /// Slip header. The ZEI_ fields, P_CARD2 and the temp_ names are not set by this class.
    /// </summary>
    public struct m_obj合計
    {
        public int SHOP_ID { get; set; }
        public int TERM_NO { get; set; }
        public string EOD_DATE { get; set; }
        public int EOD_NO { get; set; }
        public int DEN_NO { get; set; }
        public int KUBUN { get; set; }
        public string POS_DATETIME { get; set; }
        public int DELETE_FLG { get; set; }
        public int MOTO_DEN_NO { get; set; }
        public int YOYAKU_ID { get; set; }
        public int USER_ID { get; set; }
        public string USER_NAME { get; set; }
        public int USER_SHOP_ID { get; set; }
        public int MAIN_STAFF_ID { get; set; }
        public string MAIN_STAFF_NAME { get; set; }
        public int STAFF_NOMINATION_FLG { get; set; }
        /// <summary>
        /// Number of item lines not marked deleted, counted by Set_POS_Calc and written to
        /// ITEM_GYOUSU.
        /// </summary>
        public int Item_GyouSu { get; set; }
        /// <summary>
        /// Tax-inclusive sum of the non-deleted line amounts after their discounts. It is the
        /// amount the payments must cover in Set_POS_Calc.
        /// </summary>
        public decimal Goukei_Kingaku_Komi { get; set; }
        public decimal Goukei_Kingaku_Nuki { get; set; }
        /// <summary>
        /// Derived from Goukei_Kingaku_Komi alone, not summed from the lines, so it can differ from
        /// the lines' Kingaku_Zei. Two lines of 1000 at a rate of 10 give 181 here, against 90 + 90
        /// = 180 on the lines.
        /// </summary>
        public decimal Goukei_Kingaku_Zei { get; set; }
        public decimal Newaribiki_Gaku { get; set; }
        /// <summary>
        /// Sum of the tendered amounts across payment lines, before change is taken out.
        /// </summary>
        public decimal AZUKARI_Gaku { get; set; }
        public decimal TURI { get; set; }
        public decimal SYOHINKEN_TURI { get; set; }
        public string P_CARD1 { get; set; }
        public string P_CARD2 { get; set; }
        public int HIURIAGE_FLG { get; set; }
        public string LINE_DELETE_ID { get; set; }
        public string LINE_DELETE_RIYU { get; set; }
        public string CREATE_DATE { get; set; }
        public string CREATE_STAFF { get; set; }
        public string UPDATE_DATE { get; set; }
        public string UPDATE_STAFF { get; set; }
        public int NEW_FACE_FLG { get; set; }
        public string temp_CREATE_STAFF_NAME { get; set; }
        public string temp_UPDATE_STAFF_NAME { get; set; }
        public decimal ZEI_TAISYO_GAKU1 { get; set; }
        public decimal ZEI_TAISYO_GAKU2 { get; set; }
        public decimal ZEI_TAISYO_GAKU3 { get; set; }
        public decimal ZEI_TAISYO_GAKU4 { get; set; }
        public decimal ZEI_TAISYO_GAKU5 { get; set; }
        public decimal ZEI_GAKU1 { get; set; }
        public decimal ZEI_GAKU2 { get; set; }
        public decimal ZEI_GAKU3 { get; set; }
        public decimal ZEI_GAKU4 { get; set; }
        public decimal ZEI_GAKU5 { get; set; }
    }

    /// <summary>
    /// One item line. Amounts are in currency units, with Komi for tax-inclusive, Nuki for
    /// tax-exclusive and Zei for tax.
    /// </summary>
    public struct m_obj明細
    {
        public int SHOP_ID { get; set; }
        public int TERM_NO { get; set; }
        public string EOD_DATE { get; set; }
        public int EOD_NO { get; set; }
        public int DEN_NO { get; set; }
        public int LINE_NO { get; set; }
        public int KUBUN { get; set; }
        public string POS_DATETIME { get; set; }
        public int LINE_DELETE_FLG { get; set; }
        public int DELETE_FLG { get; set; }
        public int BUMON_ID { get; set; }
        public string PLU_CODE { get; set; }
        public string PLU_NAME { get; set; }
        public int Suryo { get; set; }
        public decimal Tanka_Komi { get; set; }
        public decimal Tanka_Nuki { get; set; }
        public decimal Tanka_Zei { get; set; }
        public decimal Kingaku_Komi { get; set; }
        public decimal Kingaku_Nuki { get; set; }
        public decimal Kingaku_Zei { get; set; }
        public int USER_ID { get; set; }
        public int work_STAFF_ID { get; set; }
        public string work_STAFF_NAME { get; set; }
        public int work_STAFF_POINT { get; set; }
        public int HIURIAGE_FLG { get; set; }
        public int BUMON_KUBUN { get; set; }
        public int NEWARIBIKI_ID { get; set; }
        /// <summary>
        /// Taken off the line once, not per unit. With quantity 3 at 1000 and a discount of 300,
        /// Komi is 3000 - 300 = 2700.
        /// </summary>
        public decimal NEWARIBIKI_GAKU { get; set; }
        public string NEWARIBIKI_NAME { get; set; }
        public string LINE_DELETE_ID { get; set; }
        public string LINE_DELETE_RIYU { get; set; }
        public string CREATE_DATE { get; set; }
        public string CREATE_STAFF { get; set; }
        public string UPDATE_DATE { get; set; }
        public string UPDATE_STAFF { get; set; }

        /// <summary>
        /// Rebuilds the line amounts from quantity and unit prices, then subtracts the discount
        /// from both the tax-inclusive and tax-exclusive amounts. Tax is left as quantity x unit
        /// tax. For 2 x 1080 with a 100 discount, Komi = 2060, Nuki = 1900 and Zei = 160.
        /// </summary>
        public void Calc_Kingaku()
        {
            this.Kingaku_Komi = (decimal)this.Suryo * this.Tanka_Komi;
            this.Kingaku_Nuki = (decimal)this.Suryo * this.Tanka_Nuki;
            // After Set_POS_Calc runs, the line tax is quantity times unit tax. A 3 x 1000 line
            // entered by Set_TRAM_POS_Item_Add at a rate of 10 therefore changes from 272 to 3 x
            // 90 = 270, and Nuki from 2728 to 2730.
            this.Kingaku_Zei = (decimal)this.Suryo * this.Tanka_Zei;
            // The same discount comes off both amounts, so Komi minus Nuki still equals Zei.
            this.Kingaku_Komi -= this.NEWARIBIKI_GAKU;
            this.Kingaku_Nuki -= this.NEWARIBIKI_GAKU;
        }
    }

    /// <summary>
    /// One payment line. AZUKARI is the amount tendered, URIAGE is the part applied to the sale,
    /// and GENKIN_TURI is the cash change.
    /// </summary>
    public struct m_obj会計
    {
        public int SHOP_ID { get; set; }
        public int TERM_NO { get; set; }
        public string EOD_DATE { get; set; }
        public int EOD_NO { get; set; }
        public int DEN_NO { get; set; }
        public int LINE_NO { get; set; }
        public int KUBUN { get; set; }
        public string POS_DATETIME { get; set; }
        public int DELETE_FLG { get; set; }
        /// <summary>
        /// Matches the type constants at the top of the class. 0 is left in a slot emptied by cash
        /// merging.
        /// </summary>
        public int KAIKEI_TYPE { get; set; }
        public int KAIKEI_ID { get; set; }
        public int KAIKEI_QTY { get; set; }
        /// <summary>
        /// Set_POS_Calc reads this amount but does not change it. Set_会計_現金最終行へ sums it across cash
        /// lines.
        /// </summary>
        public decimal KAIKEI_AZUKARI { get; set; }
        /// <summary>
        /// Part applied to the sale: the remaining amount due, or the tendered amount when the
        /// tender falls short.
        /// </summary>
        public decimal KAIKEI_URIAGE { get; set; }
        public decimal GENKIN_TURI { get; set; }
        /// <summary>
        /// Each branch of Set_POS_Calc sets this to 0. A nonzero value can only come from a loaded
        /// slip or a direct assignment.
        /// </summary>
        public decimal SYOHINKEN_TURI { get; set; }
        public string CARD_NUMBER { get; set; }
        public string CARD_NAME { get; set; }
        public string MEMBER_ID { get; set; }
        public string TOKUISAKI_CODE { get; set; }
        public string TOKUISAKI_NAME { get; set; }
        public string COUPON_CODE { get; set; }
        public string CARD_GAISYA_CODE { get; set; }
        public string KAIKEI_NAME { get; set; }
        public int HIURIAGE_FLG { get; set; }
        public string CREATE_DATE { get; set; }
        public string CREATE_STAFF { get; set; }
        public string UPDATE_DATE { get; set; }
        public string UPDATE_STAFF { get; set; }
    }

    /// <summary>
    /// One discount record. NEBIKI_GAKU is not written by the insert in this class.
    /// </summary>
    public struct m_obj値割引
    {
        public int SHOP_ID { get; set; }
        public int TERM_NO { get; set; }
        public string EOD_DATE { get; set; }
        public int EOD_NO { get; set; }
        public int DEN_NO { get; set; }
        public int LINE_NO { get; set; }
        public int KUBUN { get; set; }
        public string POS_DATETIME { get; set; }
        public int DELETE_FLG { get; set; }
        public int NEWARIBIKI_TYPE { get; set; }
        public int NEWARIBIKI_ID { get; set; }
        public decimal NEWARIBIKI_GAKU { get; set; }
        public string NEWARIBIKI_NAME { get; set; }
        /// <summary>
        /// Item line number as the caller passed it to Set_TRAM_POS_値割引_Add. Set_TRAM_POS_値割引_Del
        /// matches on it.
        /// </summary>
        public int NEWARIBIKI_LINE_NO { get; set; }
        public decimal NEBIKI_GAKU { get; set; }
        /// <summary>
        /// Rate passed to Set_TRAM_POS_値割引_Add, stored as an int.
        /// </summary>
        public int WARIBIKI_RITSU { get; set; }
        public int HIURIAGE_FLG { get; set; }
        public string CREATE_DATE { get; set; }
        public string CREATE_STAFF { get; set; }
        public string UPDATE_DATE { get; set; }
        public string UPDATE_STAFF { get; set; }
    }

    /// <summary>
    /// One service-voucher record. It stays in memory only within this class.
    /// </summary>
    public struct m_objサ券値引
    {
        public int SHOP_ID { get; set; }
        public int TERM_NO { get; set; }
        public string EOD_DATE { get; set; }
        public int EOD_NO { get; set; }
        public int DEN_NO { get; set; }
        public int LINE_NO { get; set; }
        public int KUBUN { get; set; }
        public string POS_DATETIME { get; set; }
        public int DELETE_FLG { get; set; }
        public string NEBIKI_CODE { get; set; }
        public decimal NEBIKI_GAKU { get; set; }
        public string NEBIKI_NAME { get; set; }
        /// <summary>
        /// One-based item LINE_NO, converted from the zero-based slot passed to
        /// Set_TRAM_POS_サービス券値引_Add.
        /// </summary>
        public int NEBIKI_LINE_NO { get; set; }
        public int HIURIAGE_FLG { get; set; }
        public string CREATE_DATE { get; set; }
        public string CREATE_STAFF { get; set; }
        public string UPDATE_DATE { get; set; }
        public string UPDATE_STAFF { get; set; }
    }
}
