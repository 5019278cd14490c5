/// <summary>
/// エラーメッセージ表示（OKのみ）。global.Show_ErrorMessage が label_MSG に文言を入れて表示する。
/// </summary>
public class frmError : frmMsg
{
    public frmError()
    {
        this.Text = "エラー";
    }
}
