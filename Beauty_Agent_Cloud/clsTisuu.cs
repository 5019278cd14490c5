/// <summary>
/// 置数（売上登録画面のテンキーで入力中の数値）
/// </summary>
internal class clsTisuu
{
    private string m_s置数 = "";

    public void Clear()
    {
        m_s置数 = "";
    }

    //数字キー（"0"～"9","00","000"）。9桁まで
    public void Add(string sKey)
    {
        if ((m_s置数 + sKey).Length <= 9)
        {
            // Length is checked before leading zeros are trimmed, so 00 on an empty entry stores
            // an empty string.
            m_s置数 = (m_s置数 + sKey).TrimStart('0');
        }
    }

    //金額キー（50円～10,000円）は置数に足す
    public void Add金額(int iKingaku)
    {
        // Adds to the current value, e.g. 1200 plus 1000 stores "2200".
        m_s置数 = (GetValue() + iKingaku).ToString();
    }

    public void BackSpace()
    {
        if (m_s置数.Length > 0)
        {
            m_s置数 = m_s置数.Substring(0, m_s置数.Length - 1);
        }
    }

    public int GetValue()
    {
        return global.getInt(m_s置数);
    }
}
