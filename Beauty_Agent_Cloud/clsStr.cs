/*
 * SQL literal building, tolerant number parsing, digit extraction, separator splitting, width and
 * kana conversion, and Shift_JIS byte measuring. The methods keep no state beyond two constant
 * tables, and LeftB and Hidariyose both measure through LenByte.
 */
using System;
using System.Globalization;
using System.Text;

/// <summary>
/// 文字列の変換（SQLリテラル、数値、全角半角、バイト長）
/// </summary>
class clsStr
{
    /// <summary>
    /// Paired by index with m_sHanKana, so both strings must keep the same length and order; the
    /// trailing combining sound marks catch those split off in ToHankaku.
    /// </summary>
    private const string m_sZenKana = "。「」、・ヲァィゥェォャュョッーアイウエオカキクケコサシスセソタチツテトナニヌネノハヒフヘホマミムメモヤユヨラリルレロワン\u3099\u309A";
    private const string m_sHanKana = "｡｢｣､･ｦｧｨｩｪｫｬｭｮｯｰｱｲｳｴｵｶｷｸｹｺｻｼｽｾｿﾀﾁﾂﾃﾄﾅﾆﾇﾈﾉﾊﾋﾌﾍﾎﾏﾐﾑﾒﾓﾔﾕﾖﾗﾘﾙﾚﾛﾜﾝﾞﾟ";

    //--------------------------------
    // SQL文字列リテラル（'…'、' は '' に）
    //--------------------------------
    public string StrChange(string s)
    {
        // Quotes are doubled, e.g. O'Neil becomes 'O''Neil'; null gives ''.
        return "'" + (s ?? "").Replace("'", "''") + "'";
    }

    //--------------------------------
    // SQL日時リテラル 'yyyy/MM/dd HH:mm:ss'（日付でなければ NULL）
    //--------------------------------
    public string StrDateTime(string s)
    {
        DateTime d;
        // Unparsable or null text gives the unquoted keyword NULL; the output format uses the
        // invariant culture.
        if (!DateTime.TryParse(s, out d)) return "NULL";
        return "'" + d.ToString("yyyy/MM/dd HH:mm:ss", CultureInfo.InvariantCulture) + "'";
    }

    //--------------------------------
    // 数値文字列（空・数値以外は "0"）
    //--------------------------------
    public string GetVal(string s)
    {
        decimal d;
        // Returns the trimmed input as typed, not reformatted; null, blank or non-numeric text
        // gives "0".
        if (s == null || !decimal.TryParse(s.Trim(), out d)) return "0";
        return s.Trim();
    }

    //--------------------------------
    // カンマ編集（数値以外はそのまま）
    //--------------------------------
    public string FormatCommaV(string s)
    {
        decimal d;
        if (!decimal.TryParse(s, out d)) return s;
        return d.ToString("#,##0");
    }

    public bool IsNumeric(string s)
    {
        decimal d;
        return decimal.TryParse(s, out d);
    }

    //--------------------------------
    // 数字だけを取り出す
    //--------------------------------
    public string return_Numeric_all_str(string s)
    {
        StringBuilder sb = new StringBuilder();
        foreach (char c in s ?? "") if (c >= '0' && c <= '9') sb.Append(c);
        return sb.ToString();
    }

    //--------------------------------
    // 先頭の数値部分を整数に（無ければ 0）
    //--------------------------------
    public long _wtol(string s)
    {
        s = (s ?? "").TrimStart();
        // One sign, then ASCII digits only (the < 128 test excludes other Unicode digits): "
        // -12ab" gives -12; no digits, a lone sign or overflow gives 0.
        int i = (s.StartsWith("-") || s.StartsWith("+")) ? 1 : 0;
        while (i < s.Length && char.IsDigit(s[i]) && s[i] < 128) i++;
        long l;
        return long.TryParse(s.Substring(0, i), out l) ? l : 0;
    }

    //--------------------------------
    // CSV分割（戻り値は最後の要素の添字）
    //--------------------------------
    public int CnvCSV(string s, ref string[] sArray, string sSep)
    {
        if (s == null) return -1;
        string[] sItems = s.Split(new string[] { sSep }, StringSplitOptions.None);
        // A large-enough caller array is reused, so slots past the returned index may hold old
        // values; "a,b,c" returns 2, null returns -1.
        if (sArray == null || sArray.Length < sItems.Length) sArray = new string[sItems.Length];
        sItems.CopyTo(sArray, 0);
        return sItems.Length - 1;
    }

    //--------------------------------
    // 全角→半角（英数記号・空白・カタカナ）
    //--------------------------------
    public string ToHankaku(string s)
    {
        StringBuilder sb = new StringBuilder();
        foreach (char c0 in s ?? "")
        {
            // Katakana are decomposed first, so ガ becomes カ plus U+3099, which the table maps to
            // ｶﾞ.
            string sc = (c0 >= '\u30A0' && c0 <= '\u30FF') ? c0.ToString().Normalize(NormalizationForm.FormD) : c0.ToString();
            foreach (char c in sc)
            {
                int i = m_sZenKana.IndexOf(c);
                // Full-width ASCII shifts down by 0xFEE0, e.g. Ａ U+FF21 becomes A U+0041.
                if (c >= '\uFF01' && c <= '\uFF5E') sb.Append((char)(c - 0xFEE0));
                else if (c == '\u3000') sb.Append(' ');
                else if (i >= 0) sb.Append(m_sHanKana[i]);
                else sb.Append(c);
            }
        }
        return sb.ToString();
    }

    //--------------------------------
    // ひらがな→カタカナ
    //--------------------------------
    public string ToKatakana(string s)
    {
        StringBuilder sb = new StringBuilder();
        // Adding 0x60 maps hiragana to katakana, e.g. あ U+3042 becomes ア U+30A2.
        foreach (char c in s ?? "") sb.Append((c >= '\u3041' && c <= '\u3096') ? (char)(c + 0x60) : c);
        return sb.ToString();
    }

    //--------------------------------
    // バイト長（Shift_JIS）
    //--------------------------------
    public int LenByte(string s)
    {
        return Encoding.GetEncoding(932).GetByteCount(s ?? "");
    }

    //--------------------------------
    // 左からiバイト（2バイト文字は切らない）
    //--------------------------------
    public string LeftB(string s, int iLen)
    {
        StringBuilder sb = new StringBuilder();
        foreach (char c in s ?? "")
        {
            // Stops at the first character that would exceed iLen bytes: "あいう" with 5 gives "あい"
            // (4 bytes).
            if (LenByte(sb.ToString() + c) > iLen) break;
            sb.Append(c);
        }
        return sb.ToString();
    }

    //--------------------------------
    // 左寄せ（iバイトまで空白で埋める）
    //--------------------------------
    public string Hidariyose(string s, int iLen)
    {
        s = s ?? "";
        // Pads to iLen bytes, e.g. "あ" with 3 gets one space; longer text is not cut.
        return s + new string(' ', Math.Max(0, iLen - LenByte(s)));
    }
}
