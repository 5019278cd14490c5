/*
 * Sorts scanned code strings into categories and computes check digits: EAN-8/EAN-13, ISBN-10, and
 * fields of an OCR line on books. Each category test treats null or empty input as false. Most
 * tests then need exactly 13 characters and look at a fixed 2- or 3-character prefix. IsPLU uses
 * these tests as exclusions: a 13-character code that no listed category claims counts as a PLU
 * code. The Get_OCR_* methods scan the same OCR string between marker letters, and GetZassi_Teika
 * reads a price from fixed positions.
 */
using System;

/// <summary>
/// バーコードのチェック項目をまとめたクラス
/// </summary>
public class clsBarcode
{
    /// <summary>
    /// コンストラクタ
    /// </summary>
    public clsBarcode() { 
    
    }

    /// <summary>
    /// EAN-8,EAN-13チェックデジット計算
    /// </summary>
    /// <param name="code">13桁か8桁で入力</param>
    /// <returns>入力された数値＋1桁のチェックデジット</returns>
    public string DigitMake(string code) {
        // Rebuilds the code with a fresh check digit. The last input character is a placeholder
        // that is neither weighted nor kept, so the caller passes the full 8 or 13 characters.
        string rtn = "";

        String tmp = "";
        int i = 0;
        int iBack = 0;
        int iAdd = 0;
        int icode = 0;
        int len = 0;


        String iCode = code;
        len = code.Length;

        // Digit weights alternate 3,1,3,… for 8 characters and 1,3,1,… for any other length. For
        // both 8 and 13 characters this puts weight 3 on the digit next to the check position.
        if (code.Length == 8)
        {
            iAdd = 3;
        }
        else
        {
            iAdd = 1;
        }

        iBack = 0;
        // Shortening len by one leaves the check position out of the weighted sum.
        len --;
        for(i = 1; i <= len; i++){
            tmp = iCode.Substring(i - 1, 1);
            icode = @global.getInt(tmp);
            iBack += icode * iAdd;

            if (iAdd == 3)
            {
                iAdd = 1;
            }
            else
            {
                iAdd=3;
            }
        }

        // Check digit is 10 minus the sum mod 10, with 10 folded to 0. Example "4901234567894":
        // the weighted sum of the first 12 digits is 126, and 10 - 6 = 4.
        icode = 10 - iBack % 10;
        if (icode == 10)
        {
            icode = 0;
        }

        // Only lengths 8 and 13 are told apart. Any length other than 8 is cut to 12 characters,
        // so input shorter than 12 throws from Substring.
        if (code.Length == 8)
        {
            rtn = code.Substring(0, 7) + icode.ToString();
        }
        else
        {
            rtn = code.Substring(0, 12) + icode.ToString();
        }

        return rtn;
    }
  
    //
    //ＩＳＢＮ　９ケタチェックデジット作成
    //
    public string DigitMakeISBN(string code)
    {

        // Computes an ISBN-10 check character for a 10-character code. The tenth character is a
        // placeholder and is replaced; an empty string signals rejected input.
        int j = 0;
        int iBack = 0;
        int iAdd = 0;   //더하는　값
        int icode = 0;
        int len = 0;
        string tmp = "";
        string iCode = "";
        clsStr o_Str = new clsStr();
        string rtn = "";

        len = code.Length;
        // Any length other than exactly 10 is rejected before digits are read.
        if (len != 10)
        {
            return "";

        }
        tmp = code.Substring(0, 9);
        iCode = code;

        // Only the nine data characters must be numeric, so the placeholder may be anything,
        // including "X".
        if (!o_Str.IsNumeric(tmp))
        {
            return "";
        }

        // Weights run 10 down to 2 across the nine data digits.
        iAdd = 10;
        iBack = 0;

        len--;
        for (j = 1; j <= len; j++)
        {
            tmp = iCode.Substring(j - 1, 1);
            icode = @global.getInt(tmp);
            iBack = (iBack + (icode * iAdd));
            iAdd= (iAdd - 1);
        }
        // Check is 11 minus the sum mod 11, with 11 folded to 0 and 10 written as "X". Example
        // "4101092052": the sum is 119, 119 mod 11 = 9, and 11 - 9 = 2.
        icode = 11 - iBack % 11;
        if (icode == 11)
        {
            icode = 0;
        }

        if (icode == 10)
        {
            tmp = "X";
        }
        else
        {
            tmp = icode.ToString();
        }
        tmp.ToUpper();

        if (tmp == "X")
        {
            iBack = 10;
        }
        else
        {
            iBack = @global.getInt(tmp);
        }

        // The result is the nine data digits followed by the computed check character.
        rtn = code.Substring(0, 9) + tmp;
        return rtn;
    }

    /// <summary>
    /// 書籍判定
    /// 定価・あり978
    /// </summary>
    /// <param name="code">バーコード文字列</param>
    /// <returns>True:書籍判定 False:書籍外</returns>
    public bool IsSyoseki978(string code)
    {
        // The 978/979/192/191 tests differ only in the three-character prefix; each needs a
        // 13-character code.
        if (code == null)   { return false; }
        if (code == "")     { return false; }
        if (code.Length == 13 && code.Substring(0, 3) == "978")
        {
            return true;
        }
        return false;
    }

    /// <summary>
    /// 書籍判定
    /// 定価・あり979
    /// </summary>
    /// <param name="code">バーコード文字列</param>
    /// <returns>True:書籍判定 False:書籍外</returns>
    public bool IsSyoseki979(string code)
    {
        if (code == null) { return false; }
        if (code == "") { return false; }
        if (code.Length == 13 && code.Substring(0, 3) == "979")
        {
            return true;
        }
        return false;
    }
    /// <summary>
    /// 書籍判定
    /// 定価・あり192
    /// </summary>
    /// <param name="code">バーコード文字列</param>
    /// <returns>True:書籍判定 False:書籍外</returns>
    public bool IsSyoseki192(string code)
    {
        if (code == null) { return false; }
        if (code == "") { return false; }
        if (code.Length == 13 && code.Substring(0, 3) == "192")
        {
            return true;
        }
        return false;
    }
    /// <summary>
    /// 書籍判定
    /// 定価・あり191
    /// </summary>
    /// <param name="code">バーコード文字列</param>
    /// <returns>True:書籍判定 False:書籍外</returns>
    public bool IsSyoseki191(string code)
    {
        if (code == null) { return false; }
        if (code == "") { return false; }
        if (code.Length == 13 && code.Substring(0, 3) == "191")
        {
            return true;
        }
        return false;
    }

    /// <summary>
    /// 書籍OCR判定
    /// OCR文字列判定
    /// </summary>
    /// <param name="code">OCR文字列</param>
    /// <returns>True:書籍OCR判定 False:書籍外</returns>
    public bool IsSyosekiOCR(string code)
    {
        if (code == null) { return false; }
        if (code == "") { return false; }
        // Only the first character is checked, with no length rule, so a lone "N" is accepted.
        if (code.Substring(0, 1) == "N")
        {
            return true;
        }
        return false;
    }

    /// <summary>
    /// 雑誌判定
    /// 定価・あり491
    /// </summary>
    /// <param name="code">バーコード文字列</param>
    /// <returns>True:雑誌判定 False:雑誌外</returns>
    public bool IsZassi491(string code)
    {
        if (code == null) { return false; }
        if (code == "") { return false; }
        if (code.Length == 13 && code.Substring(0, 3) == "491")
        {
            return true;
        }
        return false;
    }
    /// <summary>
    /// 雑誌判定
    /// 定価・あり491 增補号
    /// </summary>
    public bool IsZassi491_AddOn(string code)
    {
        if (code == null) { return false; }
        if (code == "") { return false; }
        // Any 5-character string passes; the content is not inspected.
        if (code.Length == 5)
        {
            return true;
        }

        return false;

    }


    /// <summary>
    /// 雑誌判定
    /// 定価・あり10
    /// </summary>
    /// <param name="code">バーコード文字列</param>
    /// <returns>True:雑誌判定 False:雑誌外</returns>
    public bool IsZassi10(string code)
    {
        if (code == null) { return false; }
        if (code == "") { return false; }
        if (code.Length == 13 && code.Substring(0, 2) == "10")
        {
            return true;
        }
        return false;
    }
    /// <summary>
    /// 雑誌判定
    /// 定価・あり11
    /// </summary>
    /// <param name="code">バーコード文字列</param>
    /// <returns>True:雑誌判定 False:雑誌外</returns>
    public bool IsZassi11(string code)
    {
        if (code == null) { return false; }
        if (code == "") { return false; }
        if (code.Length == 13 && code.Substring(0, 2) == "11")
        {
            return true;
        }
        return false;
    }


    /// <summary>
    /// 店舗ﾊﾞｰｺｰﾄﾞかの判定
    /// </summary>
    public bool IsTantousya_Barcde(string code)
    {
        if (code == null) { return false; }
        if (code == "") { return false; }
        // The staff, receipt, admission and member card tests match 13 characters with prefixes
        // "29", "28", "27" and "26" respectively.
        if (code.Length != 13)
        {
            return false;
        }
        if (code.Length == 13 && code.Substring(0, 2) == "29")
        {
            return true;
        }
        return false;
    }


    public bool IsReceipt_Barcde(string code)
    {
        if (code == null) { return false; }
        if (code == "") { return false; }
        if (code.Length != 13)
        {
            return false;
        }
        if (code.Length == 13 && code.Substring(0, 2) == "28")
        {
            return true;
        }
        return false;
    }

    /// <summary>
    /// 入園券　かどうか
    /// </summary>
    public bool IsNyuenken_Barcde(string code)
    {

        if (code == null) { return false; }
        if (code == "") { return false; }
        if (code.Length != 13)
        {
            return false;
        }
        if (code.Length == 13 && code.Substring(0, 2) == "27")
        {
            return true;
        }
        return false;
    }

    /// <summary>
    /// 会員証
    /// </summary>
    public bool IsCRM_Barcode(string code)
    {
        if (code == null) { return false; }
        if (code == "") { return false; }
        if (code.Length != 13)
        {
            return false;
        }
        if (code.Length == 13 && code.Substring(0, 2) == "26")
        {
            return true;
        }
        return false;
    }

    /// <summary>
    /// 買取り　かどうか
    /// </summary>
    public bool IsKaitori_Barcode(string code, string head, int len)
    {

        // The caller supplies the prefix and its length. A len greater than 13 would make
        // Substring throw.
        if (code == null) { return false; }
        if (code == "") { return false; }
        if (code.Length != 13)
        {
            return false;
        }
        if (code.Length == 13 && code.Substring(0, len) == head)
        {
            return true;
        }
        return false;
    }

    /// <summary>
    /// 小口
    /// 21 or 22
    /// </summary>
    public bool IsKosho_Barcde(string code)
    {
        if (code == null) { return false; }
        if (code == "") { return false; }
        if (code.Length != 13)
        {
            return false;
        }
        if (code.Length == 13)
        {
            // Either of two prefixes, "21" or "22", qualifies.
            if (code.Substring(0, 2) == "21" || code.Substring(0, 2) == "22")
            {
                return true;
            }
        }
        return false;
    }

    /// <summary>
    /// 中分類チェック
    /// code左から３桁系対象
    /// </summary>
    /// <param name="code">対象バーコード</param>
    /// <param name="strList">CSV文字列</param>
    public bool IsChuubun_Barcode(string code, string strList)
    {
        if (code == null) { return false; }
        if (code == "") { return false; }

        clsStr o_Str = new clsStr();
        string[] strArray = new string[256];
        // strList is split on commas into a 256-slot array by clsStr.CnvCSV, and its return value
        // bounds the loop below.
        int size = o_Str.CnvCSV(strList, ref strArray, ",");

        string tmp = "";
        int iLen = 0;

        for (int i = 0; i <= size; i++)
        {
            iLen = strArray[i].Length;
            tmp = strArray[i].Substring(0, iLen);
            // An entry matches when it equals the start of code over its own length, so entries
            // may be of any length. Empty entries are skipped, and the first match returns true.
            if (iLen != 0 && tmp == code.Substring(0, iLen))
            {
                return true;
            }
        }

        return false;
    }


    /// <summary>
    /// PLU判定
    /// 1桁目が0以外
    /// 書籍・雑誌外
    /// </summary>
    /// <param name="code">バーコード文字列</param>
    /// <returns>Tre:PLUコード False:PLUコード外</returns>
    public bool IsPLU(string code)
    {
        // A PLU is a 13-character code that none of the checks below claims, and the order of the
        // checks does not change the result.
        if (code.Length != 13)
        {
            return false;
        }

        if (IsSyoseki978(code))
        {
            return false;
        }

        if (IsSyoseki979(code))
        {
            return false;
        }

        if (IsSyoseki192(code))
        {
            return false;
        }

        if (IsSyoseki191(code))
        {
            return false;
        }

        if (IsSyosekiOCR(code))
        {
            return false;
        }

        if (IsZassi491(code))
        {
            return false;
        }

        if (IsZassi491_AddOn(code))
        {
            return false;
        }

        if (IsZassi10(code))
        {
            return false;
        }

        if (IsZassi11(code))
        {
            return false;
        }

        if (IsTantousya_Barcde(code))
        {
            return false;
        }

        if (IsReceipt_Barcde(code))
        {
            return false;
        }

        if (IsCRM_Barcode(code))
        {
            return false;
        }

        if (IsKosho_Barcde(code))
        {
            return false;
        }

        return true;
    }


    /// <summary>
    /// 書籍判定
    /// 引数を２つにする
    /// </summary>
    /// <param name="code1">バーコード（プレフィクス＋書籍コード）</param>
    /// <param name="code2">バーコード（定価あり部分）</param>
    /// <returns>True:書籍判定 False:書籍外</returns>
    public bool IsSyoseki(string code1,string code2)
    {
        // Prefix tests 978/979 apply to the first half, 192/191 to the second half, and the OCR
        // test to both halves joined.
        if (IsSyoseki978(code1))
        {
            return true;
        }

        if (IsSyoseki979(code1))
        {
            return true;
        }

        if (IsSyoseki192(code2))
        {
            return true;
        }

        if (IsSyoseki191(code2))
        {
            return true;
        }

        if (IsSyosekiOCR(code1+code2))
        {
            return true;
        }

        return false;
    }

    /// <summary>
    /// 雑誌判定
    /// 引数を２つにする
    /// </summary>
    /// <param name="code1">バーコード（プレフィクス＋雑誌コード）</param>
    /// <param name="code2">バーコード（定価あり部分）</param>
    /// <returns>True:雑誌判定 False:雑誌外</returns>
    public bool IsZassi(string code1,string code2)
    {
        // Magazine status is decided from code1 alone, using the 491, 10 and 11 prefixes.
        if (IsZassi491(code1))
        {
            return true;
        }

        if (IsZassi10(code1))
        {
            return true;
        }

        if (IsZassi11(code1))
        {
            return true;
        }

        return false;
    }

    /// <summary>
    /// OCRからISBNを取得
    /// </summary>
    public string Get_OCR_ISBN(string code)
    {
        // Collects the characters after an "N" and stops at the first "C". A "C" before any "N"
        // gives an empty result, and later "N" characters are dropped, not collected.
        int i = 0;
        string tmp = "";
        string ocr = "";

        bool cFlg = false;

        clsStr oStr = new clsStr();

        for (i = 0; i < code.Length; i++)
        {
            tmp = code.Substring(i, 1);
            if (tmp == "N")
            {
                cFlg = true;
            }
            else
            {
                if (tmp == "C")
                {
                    break;
                }
                else
                {
                    if (cFlg == true)
                    {
                        ocr = ocr + tmp;
                    }
                }
            }
        }

        // The collected text is passed through clsStr.return_Numeric_all_str before it is
        // returned.
        ocr = oStr.return_Numeric_all_str(ocr);

        return ocr;
    }


    /// <summary>
    /// OCRから分類を取得
    /// </summary>
    public string Get_OCR_Bunuri(string code)
    {
        int i = 0;
        string tmp = "";
        string ocr = "";

        bool cFlg = false;

        clsStr oStr = new clsStr();

        // Same scan as Get_OCR_ISBN, but between "C" and the first backslash. For
        // "N4101092052C0093\1400E" it collects "0093".
        for (i = 0; i < code.Length; i++)
        {
            tmp = code.Substring(i, 1);
            if (tmp == "C")
            {
                cFlg = true;
            }
            else
            {
                if (tmp == "\\")
                {
                    break;
                }
                else
                {
                    if (cFlg == true)
                    {
                        ocr = ocr + tmp;
                    }
                }
            }
        }

        ocr = oStr.return_Numeric_all_str(ocr);

        return ocr;
    }

    /// <summary>
    /// OCRから単価を取得
    /// </summary>
    public string Get_OCR_Tanka(string code)
    {
        int i = 0;
        string tmp = "";
        string ocr = "";

        bool cFlg = false;

        clsStr oStr = new clsStr();

        // Collects between a backslash and the first "E". For the same example it collects "1400".
        for (i = 0; i < code.Length; i++)
        {
            tmp = code.Substring(i, 1);
            if (tmp == "\\")
            {
                cFlg = true;
            }
            else
            {
                if (tmp == "E")
                {
                    break;
                }
                else
                {
                    if (cFlg == true)
                    {
                        ocr = ocr + tmp;
                    }
                }
            }
        }

        ocr = oStr.return_Numeric_all_str(ocr);

        return ocr;
    }

    /// <summary>
    /// 雑誌バーコードから定額を算出
    /// </summary>
    public double GetZassi_Teika(string code)
    {
        string co = "";
        double dmy = 0.00;
        clsStr o_Str = new clsStr();

        // Takes the 10th to 12th characters, indexes 9 to 11, and scales them by 10. For
        // "4910123450780" the slice is "078", which gives 780 if _wtol reads it as 78; codes
        // shorter than 12 characters throw.
        co = code.Substring(9, 3);
        
        dmy = o_Str._wtol(co) * 10;
        return dmy;
    }
}
