/*
 * Turns the inherited OK button into はい, which returns Yes, and adds いいえ, which returns No and is
 * also triggered by Esc through CancelButton.
 */
using System.Windows.Forms;

/// <summary>
/// 確認メッセージ（はい／いいえ）。global.Show_MSG_YesNo が label_MSG に文言を入れて表示し、結果を返す。
/// </summary>
public class frmMsg_YesNo : frmMsg
{
    public Button Btn_No = new Button();

    public frmMsg_YesNo()
    {
        this.Text = "確認";
        Btn_OK.Text = "はい";
        // Shifted left so both buttons fit side by side.
        Btn_OK.Left = 100;
        Btn_OK.DialogResult = DialogResult.Yes;
        Btn_No.Name = "Btn_No";
        Btn_No.Text = "いいえ";
        Btn_No.SetBounds(220, 132, 100, 36);
        Btn_No.DialogResult = DialogResult.No;
        this.CancelButton = Btn_No;
        this.Controls.Add(Btn_No);
    }
}
