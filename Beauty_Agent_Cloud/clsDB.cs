/*
 * Wraps one SQLite connection for the program's screens. Init_MDB sets the file path, and Open_MDB
 * opens the connection and registers the Access-style functions; every query needs Open_MDB first,
 * because commands are built on m_oCon. SQL_Select and SQL_Execute pass the SQL through Translate
 * and bind values through Command as @p0, @p1 and so on. Results come back as text through ToText,
 * so dates read yyyy/MM/dd HH:mm:ss and whole doubles show no decimals. Failures are written
 * through global.Set_Log and reported as 0 or false instead of being thrown.
 */
using System;
using System.Globalization;
using System.IO;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

/// <summary>
/// Database access of every screen. The engine is SQLite (Microsoft.Data.Sqlite); the files keep
/// their .mdb names. The given SQL is in Access's dialect: the few Access forms that it uses are
/// translated here (TOP n, '+' joining strings, IN '' [Ms Access;...;DATABASE=path;]) and the
/// Access functions Now, Mid, CStr and Format are registered on the connection.
/// </summary>
class clsDB
{
    /// <summary>
    /// Shared by Now, DateValue, ToText, ToDateText and the journal insert, so stored and returned
    /// datetimes use one fixed-width text form.
    /// </summary>
    const string m_sDATE_FORMAT = "yyyy/MM/dd HH:mm:ss";

    string m_sPath = "";
    SqliteConnection m_oCon;

    static clsDB()
    {
        // Sets up the SQLitePCL native provider once, before any connection of this class is
        // built.
        SQLitePCL.Batteries_V2.Init();
    }

    //--------------------------
    // 接続先の設定（ユーザー・パスワードは SQLite では使わない）
    //--------------------------
    public void Init_MDB(string sPath, string sUser, string sPassword)
    {
        // sUser and sPassword are ignored; only backslashes are changed to the platform separator,
        // e.g. "db\x.mdb" becomes "db/x.mdb" where '/' is the separator.
        m_sPath = ToLocalPath(sPath);
    }

    //--------------------------
    // 接続（ファイルが無ければ作られる）
    //--------------------------
    public bool Open_MDB()
    {
        try
        {
            // Closing first lets Open_MDB be called again to reopen without keeping the previous
            // connection.
            CloseDB();
            SqliteConnectionStringBuilder oBuilder = new SqliteConnectionStringBuilder();
            oBuilder.DataSource = m_sPath;
            // With pooling off, the Dispose in CloseDB releases the file instead of returning the
            // connection to a pool.
            oBuilder.Pooling = false;
            m_oCon = new SqliteConnection(oBuilder.ToString());
            m_oCon.Open();
            // Functions are bound to this connection only, so they are registered again after
            // every Open. Now returns text in m_sDATE_FORMAT, not a SQLite datetime value.
            m_oCon.CreateFunction("Now", () => DateTime.Now.ToString(m_sDATE_FORMAT, CultureInfo.InvariantCulture));
            m_oCon.CreateFunction("Mid", (object oValue, long lStart, long lLength) => Access_Mid(oValue, lStart, lLength));
            // CStr of NULL stays NULL. ToText gets an empty type name, so date-like strings are
            // not reformatted.
            m_oCon.CreateFunction("CStr", (object oValue) => oValue == null ? null : ToText(oValue, ""));
            m_oCon.CreateFunction("Format", (object oValue, string sFormat) => Access_Format(oValue, sFormat));
            return true;
        }
        catch (Exception ex)
        {
            global.Set_Log("clsDB", "Open_MDB", ex.Message + " " + m_sPath);
            return false;
        }
    }

    public void CloseDB()
    {
        if (m_oCon != null)
        {
            m_oCon.Dispose();
            m_oCon = null;
        }
    }

    //--------------------------
    // 検索：結果を SELECT 順に grid へ入れ、grid の最終行で止める。件数を返す（エラーは 0）
    // oArgs の値は @p0, @p1, ... に入る（SQL_Execute も同じ）
    //--------------------------
    public int SQL_Select(string sSQL, string[,] sData, params object[] oArgs)
    {
        int iRow = 0;
        string sAttach;
        try
        {
            // sAttach is the path from an Access IN clause. The file is attached as ACCESS_IN,
            // with its path bound as @p0, for this query only.
            string sSql = Translate(sSQL, out sAttach);
            if (sAttach != null)
            {
                Run("ATTACH DATABASE @p0 AS ACCESS_IN", sAttach);
            }
            // The finally block detaches even when the query throws; otherwise the alias would
            // stay in use and the next ATTACH under the same name would fail.
            try
            {
                using (SqliteCommand oCmd = Command(sSql, oArgs))
                using (SqliteDataReader oReader = oCmd.ExecuteReader())
                {
                    // Only columns present in both the reader and the grid are copied. Extra
                    // selected columns are dropped, and extra grid columns are left untouched.
                    int iCol = Math.Min(oReader.FieldCount, sData.GetLength(1));
                    // The row limit is tested before Read, so a 3-row grid with 10 matching rows
                    // returns 3. Rows past the returned count are not cleared.
                    while (iRow < sData.GetLength(0) && oReader.Read())
                    {
                        for (int i = 0; i < iCol; i++)
                        {
                            // NULL becomes null. The declared column type lets text stored in DATE
                            // columns be normalised.
                            sData[iRow, i] = oReader.IsDBNull(i) ? null : ToText(oReader.GetValue(i), oReader.GetDataTypeName(i));
                        }
                        iRow++;
                    }
                }
            }
            finally
            {
                if (sAttach != null)
                {
                    Run("DETACH DATABASE ACCESS_IN");
                }
            }
        }
        catch (Exception ex)
        {
            global.Set_Log("clsDB", "SQL_Select", ex.Message + " " + sSQL);
            // Any failure, including the ATTACH, returns 0, the same as no rows. Rows copied
            // before the failure stay in sData.
            return 0;
        }
        return iRow;
    }

    //--------------------------
    // 更新：成功で true、エラーで false（例外は投げない）
    //--------------------------
    public bool SQL_Execute(string sSQL, params object[] oArgs)
    {
        try
        {
            string sAttach;
            // Returns true whenever the statement runs, even if it changes no rows.
            Run(Translate(sSQL, out sAttach), oArgs);
            return true;
        }
        catch (Exception ex)
        {
            global.Set_Log("clsDB", "SQL_Execute", ex.Message + " " + sSQL);
            return false;
        }
    }

    //--------------------------
    // 電子ジャーナル１行の登録
    //--------------------------
    public bool execDB_proc_TRAN_POS_E_JNL(string sSHOP_ID, string sTERM_ID, string sEOD_DATE, string sEOD_NO, string sDEN_NO,
                                           string sPOS_DATE, string sPOS_TIME, string sKUBUN, string sLINE_NO, string sLINE_STRING)
    {
        try
        {
            // POS_DATE is written to POS_DATETIME. Both date arguments are normalised by
            // ToDateText, and CREATE_DATE is the current local time.
            Run("INSERT INTO TRAN_POS_E_JNL (SHOP_ID,TERM_ID,EOD_DATE,EOD_NO,DEN_NO,POS_DATETIME,POS_TIME,KUBUN,LINE_NO,LINE_STRING,CREATE_DATE)"
                + " VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10)",
                sSHOP_ID, sTERM_ID, ToDateText(sEOD_DATE), sEOD_NO, sDEN_NO, ToDateText(sPOS_DATE), sPOS_TIME, sKUBUN, sLINE_NO, sLINE_STRING,
                DateTime.Now.ToString(m_sDATE_FORMAT, CultureInfo.InvariantCulture));
            return true;
        }
        catch (Exception ex)
        {
            global.Set_Log("clsDB", "execDB_proc_TRAN_POS_E_JNL", ex.Message);
            return false;
        }
    }

    /// <summary>
    /// Throws on failure. The public callers catch and log the exception.
    /// </summary>
    void Run(string sSql, params object[] oArgs)
    {
        using (SqliteCommand oCmd = Command(sSql, oArgs))
        {
            oCmd.ExecuteNonQuery();
        }
    }

    // 値を @p0, @p1, ... に（null は NULL）
    SqliteCommand Command(string sSql, object[] oArgs)
    {
        SqliteCommand oCmd = new SqliteCommand(sSql, m_oCon);
        for (int i = 0; i < oArgs.Length; i++)
        {
            // A C# null becomes DBNull so the parameter binds SQL NULL. AddWithValue infers the
            // type from the value.
            oCmd.Parameters.AddWithValue("@p" + i, oArgs[i] ?? DBNull.Value);
        }
        return oCmd;
    }

    // 日時の値 yyyy/MM/dd HH:mm:ss（日付でなければ null＝NULL。clsStr.StrDateTime の引数版）
    public static string DateValue(string sValue)
    {
        DateTime dt;
        // Parses with the current culture, unlike ToDateText. For example, "2024-3-5" gives
        // "2024/03/05 00:00:00"; null or non-date text gives null.
        return DateTime.TryParse(sValue, out dt) ? dt.ToString(m_sDATE_FORMAT, CultureInfo.InvariantCulture) : null;
    }

    //--------------------------
    // Access の書き方を SQLite へ（使われている分だけ）
    //--------------------------
    static string Translate(string sSQL, out string sAttach)
    {
        string sSql = sSQL;
        sAttach = null;

        // 別ファイルの表：TABLE IN '' [Ms Access;...;DATABASE=path;]
        Match m = Regex.Match(sSql, @"(\w+)\s+IN\s+''\s*\[Ms Access;[^\]]*?DATABASE=([^;\]]*);?\]", RegexOptions.IgnoreCase);
        if (m.Success)
        {
            sAttach = ToLocalPath(m.Groups[2].Value);
            sSql = sSql.Substring(0, m.Index) + "ACCESS_IN." + m.Groups[1].Value + sSql.Substring(m.Index + m.Length);
        }

        // SELECT TOP n ... → SELECT ... LIMIT n
        m = Regex.Match(sSql, @"^(\s*select\s+)top\s+(\d+)\s", RegexOptions.IgnoreCase);
        if (m.Success)
        {
            sSql = m.Groups[1].Value + sSql.Substring(m.Length) + " LIMIT " + m.Groups[2].Value;
        }

        // 文字列をつなぐ '+'：文字列定数・Format/Mid/CStr の隣の '+' を '||' に
        if (sSql.IndexOf('+') >= 0)
        {
            System.Text.StringBuilder oSb = new System.Text.StringBuilder();
            bool bQuote = false;
            for (int i = 0; i < sSql.Length; i++)
            {
                char c = sSql[i];
                if (c == '\'')
                {
                    // A doubled quote inside a literal toggles the flag twice, so the in-string
                    // state stays correct.
                    bQuote = !bQuote;
                }
                if (c == '+' && !bQuote)
                {
                    string sLeft = sSql.Substring(0, i).TrimEnd();
                    string sRight = sSql.Substring(i + 1).TrimStart();
                    if (sLeft.EndsWith("'") || Regex.IsMatch(sRight, @"^('|(Format|Mid|CStr)\s*\()", RegexOptions.IgnoreCase))
                    {
                        oSb.Append("||");
                        continue;
                    }
                }
                oSb.Append(c);
            }
            sSql = oSb.ToString();
        }
        return sSql;
    }

    //--------------------------
    // 値の文字列化：整数は小数なし、日付は yyyy/MM/dd HH:mm:ss
    //--------------------------
    static string ToText(object oValue, string sType)
    {
        if (oValue is double)
        {
            double d = (double)oValue;
            // Whole values below 1e15 in magnitude go through long, e.g. 1500.0 gives "1500".
            // Other values use invariant double text, e.g. 2.5 gives "2.5".
            return (Math.Floor(d) == d && Math.Abs(d) < 1e15) ? ((long)d).ToString(CultureInfo.InvariantCulture) : d.ToString(CultureInfo.InvariantCulture);
        }
        if (oValue is DateTime)
        {
            return ((DateTime)oValue).ToString(m_sDATE_FORMAT, CultureInfo.InvariantCulture);
        }
        // Strings from columns whose declared type contains DATE are reparsed. Text that does not
        // parse is returned unchanged.
        if (oValue is string && (sType ?? "").ToUpperInvariant().Contains("DATE"))
        {
            return ToDateText((string)oValue);
        }
        return Convert.ToString(oValue, CultureInfo.InvariantCulture);
    }

    static string ToDateText(string sValue)
    {
        DateTime dt;
        // Parses with the invariant culture, e.g. "2024-03-05" gives "2024/03/05 00:00:00".
        if (DateTime.TryParse(sValue, CultureInfo.InvariantCulture, DateTimeStyles.None, out dt))
        {
            return dt.ToString(m_sDATE_FORMAT, CultureInfo.InvariantCulture);
        }
        return sValue;
    }

    static string ToLocalPath(string sPath)
    {
        // A null path becomes "".
        return (sPath ?? "").Replace('\\', Path.DirectorySeparatorChar);
    }

    static string Access_Mid(object oValue, long lStart, long lLength)
    {
        if (oValue == null)
        {
            return null;
        }
        string s = ToText(oValue, "");
        // Access positions start at 1. A start of 0 or less is treated as 1, and a start past the
        // end gives "". For example, Mid('ABCDE',2,3) gives iStart 1 and length min(3,4)=3, so the
        // result is "BCD".
        int iStart = (int)Math.Min(Math.Max(lStart - 1, 0), s.Length);
        return s.Substring(iStart, (int)Math.Min(lLength, s.Length - iStart));
    }

    // Format(値,'yyyy/MM/dd HH:mm:ss') と Format(値,'0000')
    static string Access_Format(object oValue, string sFormat)
    {
        DateTime dt;
        decimal dc;
        if (oValue == null)
        {
            return null;
        }
        // SQLite integers arrive as long and reals as double, e.g. Format(7,'0000') gives "0007".
        if (oValue is long || oValue is double)
        {
            return Convert.ToDecimal(oValue).ToString(sFormat, CultureInfo.InvariantCulture);
        }
        string s = ToText(oValue, "");
        // Text is tried as a number before a date, so "12" with '0000' gives "0012".
        if (decimal.TryParse(s, NumberStyles.Number, CultureInfo.InvariantCulture, out dc))
        {
            return dc.ToString(sFormat, CultureInfo.InvariantCulture);
        }
        if (DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, out dt))
        {
            return dt.ToString(sFormat, CultureInfo.InvariantCulture);
        }
        return s;
    }
}
