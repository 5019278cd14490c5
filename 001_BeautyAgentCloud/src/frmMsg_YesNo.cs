using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// 確認メッセージ（はい／いいえ）。global.Show_MSG_YesNo が label_MSG に文言を入れて表示し、結果を返す。
/// </summary>
public class frmMsg_YesNo : Form
{
    public Label label_MSG = new Label();
    public Button Btn_Yes = new Button();
    public Button Btn_No = new Button();

    public frmMsg_YesNo()
    {
        this.Text = "確認";
        this.ClientSize = new Size(420, 180);
        this.FormBorderStyle = FormBorderStyle.FixedDialog;
        this.StartPosition = FormStartPosition.CenterParent;
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.ShowInTaskbar = false;
        label_MSG.Name = "label_MSG";
        label_MSG.SetBounds(12, 12, 396, 110);
        label_MSG.TextAlign = ContentAlignment.MiddleCenter;
        Btn_Yes.Name = "Btn_Yes";
        Btn_Yes.Text = "はい";
        Btn_Yes.SetBounds(100, 132, 100, 36);
        Btn_Yes.DialogResult = DialogResult.Yes;
        Btn_No.Name = "Btn_No";
        Btn_No.Text = "いいえ";
        Btn_No.SetBounds(220, 132, 100, 36);
        Btn_No.DialogResult = DialogResult.No;
        this.AcceptButton = Btn_Yes;
        this.CancelButton = Btn_No;
        this.Controls.Add(label_MSG);
        this.Controls.Add(Btn_Yes);
        this.Controls.Add(Btn_No);
    }
}
