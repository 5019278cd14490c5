/*
 * Reads and writes one INI file line by line, rereading it on every call with no cache. Section
 * and key names are trimmed and matched case-insensitively. GetPara returns the value of the first
 * match, and SetPara rewrites the whole file as UTF-8 without a byte-order mark.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

/// <summary>
/// 設定ファイル（INI形式）の読み書き。[セクション] と キー=値 の行をそのまま扱う。
/// </summary>
class clsIniFile
{
    private string m_sFile;

    public clsIniFile(string sFile)
    {
        m_sFile = sFile;
    }

    //--------------------------------
    // 値取得（無い場合は ""）
    //--------------------------------
    public string GetPara(string sSection, string sKey)
    {
        // A missing file reads as "" for every key.
        if (!File.Exists(m_sFile)) return "";
        bool bSection = false;
        foreach (string sLine in File.ReadAllLines(m_sFile, Encoding.UTF8))
        {
            string s = sLine.Trim();
            // Each header line resets bSection, so a key counts only under its own section; keys
            // before any header never match.
            if (s.StartsWith("[") && s.EndsWith("]"))
            {
                bSection = string.Equals(s.Substring(1, s.Length - 2).Trim(), sSection, StringComparison.OrdinalIgnoreCase);
                continue;
            }
            int i = s.IndexOf('=');
            // i > 0 skips lines without '=' and lines that start with it. The value is everything
            // after the first '=', so "a=b=c" gives "b=c".
            if (bSection && i > 0 && string.Equals(s.Substring(0, i).Trim(), sKey, StringComparison.OrdinalIgnoreCase))
            {
                return s.Substring(i + 1).Trim();
            }
        }
        return "";
    }

    //--------------------------------
    // 値設定（無いキー・セクションは追加）
    //--------------------------------
    public bool SetPara(string sSection, string sKey, string sValue)
    {
        List<string> lines = new List<string>();
        if (File.Exists(m_sFile)) lines.AddRange(File.ReadAllLines(m_sFile, Encoding.UTF8));
        // iSection is the first matching header. iEnd is where that section ends: the next header,
        // or the end of the file.
        int iSection = -1;
        int iEnd = lines.Count;
        for (int n = 0; n < lines.Count; n++)
        {
            string s = lines[n].Trim();
            if (s.StartsWith("[") && s.EndsWith("]"))
            {
                // Stops at the header after the target section, so only keys inside that section
                // are replaced.
                if (iSection >= 0) { iEnd = n; break; }
                if (string.Equals(s.Substring(1, s.Length - 2).Trim(), sSection, StringComparison.OrdinalIgnoreCase)) iSection = n;
                continue;
            }
            int i = s.IndexOf('=');
            if (iSection >= 0 && i > 0 && string.Equals(s.Substring(0, i).Trim(), sKey, StringComparison.OrdinalIgnoreCase))
            {
                // The whole line is rewritten with the key as passed, so its original spacing and
                // letter case are lost.
                lines[n] = sKey + "=" + sValue;
                File.WriteAllLines(m_sFile, lines.ToArray(), new UTF8Encoding(false));
                return true;
            }
        }
        // A missing section is appended at the end of the file with the new key under it.
        if (iSection < 0)
        {
            lines.Add("[" + sSection + "]");
            iEnd = lines.Count;
        }
        // A new key goes at the end of its section, just before the next header. For example, with
        // [A] x=1 [B], y is inserted after x=1.
        lines.Insert(iEnd, sKey + "=" + sValue);
        File.WriteAllLines(m_sFile, lines.ToArray(), new UTF8Encoding(false));
        return true;
    }
}
