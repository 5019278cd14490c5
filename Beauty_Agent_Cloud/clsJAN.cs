/// <summary>
/// JAN13桁バーコードのチェックデジット（計算は clsBarcode.DigitMake）
/// </summary>
class clsJAN
{
    //--------------------------------
    // 13桁のチェックデジットが正しいか
    //--------------------------------
    public bool CheckJAN13Digit(string sCode)
    {
        // Accepts only exactly 13 digits that DigitMake gives back unchanged. null, a wrong length
        // or a non-numeric code returns false.
        if (sCode == null || sCode.Length != 13 || !new clsStr().IsNumeric(sCode)) return false;
        return new clsBarcode().DigitMake(sCode) == sCode;
    }

    //--------------------------------
    // 12桁にチェックデジットを付けて13桁にする
    //--------------------------------
    public string MakeJAN13Digit(string sCode)
    {
        // Appends "0" as the 13th character and returns whatever DigitMake yields for that code.
        return new clsBarcode().DigitMake(sCode + "0");
    }
}
