/*
 * Holds the denomination counts for one cash-in or cash-out slip and writes them as one row of
 * TRAN_POS_GENKIN. Callers set counts with SetGenkin and reason codes with the Kubun setters, and
 * fill the public header fields. They then call Set_TRAM_POS_GENKIN_Add to copy everything into
 * m_oRs現金, and finally Set_TRAN_DB_UpDate to insert. Each denomination amount is count times face
 * value, summed into note, coin and overall totals.
 */
using System;

/// <summary>
/// 現金管理（入金・出金などの金種別枚数と、その伝票の TRAN_POS_GENKIN レコード）
/// </summary>
internal class cls現金管理
{
    /// <summary>
    /// Stays -1 until the caller assigns a slip number; it is written as DEN_NO and shown in the
    /// failure message.
    /// </summary>
    public int m_iDEN_No = -1;
    public int m_iKUBUN;
    public int m_iSHOP_ID = global.m_iShopCode;
    public int m_iTERM_ID = global.m_iTermCode;
    public string m_sEOD_DATE = "";
    public int m_iEOD_NO;

    // 金種別枚数（10000円～1円）
    private double m_dSu10000, m_dSu5000, m_dSu2000, m_dSu1000, m_dSu500, m_dSu100, m_dSu50, m_dSu10, m_dSu5, m_dSu1;

    private int m_iNyuukin_Kubun;
    private string m_sNyuukin_KubunName = "";
    private int m_iSyukkin_Kubun;
    private string m_sSyukkin_KubunName = "";

    /// <summary>
    /// Row buffer filled by Set_TRAM_POS_GENKIN_Add; because it is a struct field, its members are
    /// assigned in place.
    /// </summary>
    public m_obj現金 m_oRs現金;

    private clsDB GetDB()
    {
        return global.m_objDB;
    }

    /// <summary>
    /// 金種別枚数をセット
    /// </summary>
    public void SetGenkin(double d10000, double d5000, double d2000, double d1000, double d500, double d100, double d50, double d10, double d5, double d1)
    {
        m_dSu10000 = d10000;
        m_dSu5000 = d5000;
        m_dSu2000 = d2000;
        m_dSu1000 = d1000;
        m_dSu500 = d500;
        m_dSu100 = d100;
        m_dSu50 = d50;
        m_dSu10 = d10;
        m_dSu5 = d5;
        m_dSu1 = d1;
    }

    public double GetSu10000() { return m_dSu10000; }
    public double GetSu5000() { return m_dSu5000; }
    public double GetSu2000() { return m_dSu2000; }
    public double GetSu1000() { return m_dSu1000; }
    public double GetSu500() { return m_dSu500; }
    public double GetSu100() { return m_dSu100; }
    public double GetSu50() { return m_dSu50; }
    public double GetSu10() { return m_dSu10; }
    public double GetSu5() { return m_dSu5; }
    public double GetSu1() { return m_dSu1; }

    public double GetGenkin10000() { return m_dSu10000 * 10000; }
    public double GetGenkin5000() { return m_dSu5000 * 5000; }
    public double GetGenkin2000() { return m_dSu2000 * 2000; }
    public double GetGenkin1000() { return m_dSu1000 * 1000; }
    public double GetGenkin500() { return m_dSu500 * 500; }
    public double GetGenkin100() { return m_dSu100 * 100; }
    public double GetGenkin50() { return m_dSu50 * 50; }
    public double GetGenkin10() { return m_dSu10 * 10; }
    public double GetGenkin5() { return m_dSu5 * 5; }
    /// <summary>
    /// The 1-yen amount equals the count itself.
    /// </summary>
    public double GetGenkin1() { return m_dSu1; }

    /// <summary>
    /// 紙幣合計
    /// </summary>
    public double GetGenkinSatsu()
    {
        // Example: 2×10,000 and 3×1,000 give 23,000 in notes; with 4×100 in coins, GetGenkinGoukei
        // returns 23,400.
        return GetGenkin10000() + GetGenkin5000() + GetGenkin2000() + GetGenkin1000();
    }

    /// <summary>
    /// 硬貨合計
    /// </summary>
    public double GetGenkinKouka()
    {
        return GetGenkin500() + GetGenkin100() + GetGenkin50() + GetGenkin10() + GetGenkin5() + GetGenkin1();
    }

    /// <summary>
    /// 現金合計
    /// </summary>
    public double GetGenkinGoukei()
    {
        return GetGenkinSatsu() + GetGenkinKouka();
    }

    public void SetNyuukin_Kubun(int iKubun) { m_iNyuukin_Kubun = iKubun; }
    public int GetNyuukin_Kubun() { return m_iNyuukin_Kubun; }
    public void SetNyuukin_KubunName(string sName) { m_sNyuukin_KubunName = sName; }
    public string GetNyuukin_KubunName() { return m_sNyuukin_KubunName; }
    public void SetSyukkin_Kubun(int iKubun) { m_iSyukkin_Kubun = iKubun; }
    public int GetSyukkin_Kubun() { return m_iSyukkin_Kubun; }
    public void SetSyukkin_KubunName(string sName) { m_sSyukkin_KubunName = sName; }
    public string GetSyukkin_KubunName() { return m_sSyukkin_KubunName; }

    /// <summary>
    /// 伝票の現金レコードを作成（理由コードは出金なら出金区分、それ以外は入金区分）
    /// </summary>
    public void Set_TRAM_POS_GENKIN_Add()
    {
        // Must run after SetGenkin: KINGAKU is captured here, while the insert reads the
        // per-denomination counts live, so changing counts afterwards would make those columns
        // disagree with KINGAKU.
        m_oRs現金.SHOP_ID = m_iSHOP_ID;
        m_oRs現金.TERM_ID = m_iTERM_ID;
        m_oRs現金.EOD_DATE = m_sEOD_DATE;
        m_oRs現金.EOD_NO = m_iEOD_NO;
        m_oRs現金.DEN_NO = m_iDEN_No;
        m_oRs現金.KUBUN = m_iKUBUN;
        // Stamped with the time the row is built, not the time it is inserted.
        m_oRs現金.POS_DATETIME = DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
        // Only the cash-out kind takes the cash-out reason; every other KUBUN takes the cash-in
        // reason.
        m_oRs現金.RIYUU_CODE = (m_iKUBUN == clsRegi.KUBUN_GENKIN_SYUKKIN) ? m_iSyukkin_Kubun : m_iNyuukin_Kubun;
        m_oRs現金.KINGAKU = GetGenkinGoukei();
    }

    /// <summary>
    /// 現金レコードを TRAN_POS_GENKIN へ登録（失敗は伝票No付きで表示して -1）
    /// </summary>
    public int Set_TRAN_DB_UpDate()
    {
        if (!this.Set_TRAM_POS_GENKIN_UPDATE())
        {
            // The slip number is shown so the failed row can be found; the caller gets -1, or 0 on
            // success.
            System.Windows.Forms.MessageBox.Show("DB更新時にエラーが発生しました。\nエラー伝票No：>>" + this.m_iDEN_No.ToString());
            return -1;
        }
        return 0;
    }

    public bool Set_TRAM_POS_GENKIN_UPDATE()
    {
        string sSQL;
        sSQL = "";
        sSQL += " INSERT INTO TRAN_POS_GENKIN ";
        sSQL += " ( SHOP_ID, TERM_ID, EOD_DATE, EOD_NO, DEN_NO, KUBUN, POS_DATETIME, RIYUU_CODE";
        sSQL += " , NOTE10000_SURYO, NOTE10000_KINGAKU, NOTE5000_SURYO, NOTE5000_KINGAKU";
        sSQL += " , NOTE2000_SURYO, NOTE2000_KINGAKU, NOTE1000_SURYO, NOTE1000_KINGAKU";
        sSQL += " , COIN500_SURYO, COIN500_KINGAKU, COIN100_SURYO, COIN100_KINGAKU";
        sSQL += " , COIN50_SURYO, COIN50_KINGAKU, COIN10_SURYO, COIN10_KINGAKU";
        sSQL += " , COIN5_SURYO, COIN5_KINGAKU, COIN1_SURYO, COIN1_KINGAKU";
        sSQL += " , RYOUGAE_KINSYU, KINGAKU ) ";
        sSQL += " Values ( @p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7";
        sSQL += " , @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15";
        sSQL += " , @p16, @p17, @p18, @p19, @p20, @p21, @p22, @p23, @p24, @p25, @p26, @p27";
        // Thirty columns: 28 placeholders, the constant 0 for RYOUGAE_KINSYU, then @p28 for
        // KINGAKU; the argument list below follows the same order, so any column change must be
        // mirrored there.
        sSQL += " , 0, @p28 ) ";
        // Dates pass through clsDB.DateValue; the result is SQL_Execute's success flag.
        return this.GetDB().SQL_Execute(sSQL, this.m_oRs現金.SHOP_ID, this.m_oRs現金.TERM_ID, clsDB.DateValue(this.m_oRs現金.EOD_DATE),
            this.m_oRs現金.EOD_NO, this.m_oRs現金.DEN_NO, this.m_oRs現金.KUBUN, clsDB.DateValue(this.m_oRs現金.POS_DATETIME), this.m_oRs現金.RIYUU_CODE,
            GetSu10000(), GetGenkin10000(), GetSu5000(), GetGenkin5000(), GetSu2000(), GetGenkin2000(), GetSu1000(), GetGenkin1000(),
            GetSu500(), GetGenkin500(), GetSu100(), GetGenkin100(), GetSu50(), GetGenkin50(), GetSu10(), GetGenkin10(),
            GetSu5(), GetGenkin5(), GetSu1(), GetGenkin1(), this.m_oRs現金.KINGAKU);
    }

    public struct m_obj現金
    {
        public int SHOP_ID;
        public int TERM_ID;
        public string EOD_DATE;
        public int EOD_NO;
        public int DEN_NO;
        public int KUBUN;
        public string POS_DATETIME;
        public int RIYUU_CODE;
        public double KINGAKU;
    }
}
