/*
 * Base OK dialog: a centred label_MSG over a single OK button, fixed size and centred on its
 * parent. frmError, frmMsg_YesNo and frmポップ通知 inherit it and reposition or relabel these public
 * controls.
 */
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// メッセージ表示（OKのみ）。global.Show_MSG が label_MSG に文言を入れて表示する。
/// </summary>
public class frmMsg : Form
{
    public Label label_MSG = new Label();
    public Button Btn_OK = new Button();

    public frmMsg()
    {
        this.Text = "";
        this.ClientSize = new Size(420, 180);
        this.FormBorderStyle = FormBorderStyle.FixedDialog;
        this.StartPosition = FormStartPosition.CenterParent;
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.ShowInTaskbar = false;
        label_MSG.Name = "label_MSG";
        label_MSG.SetBounds(12, 12, 396, 110);
        label_MSG.TextAlign = ContentAlignment.MiddleCenter;
        Btn_OK.Name = "Btn_OK";
        Btn_OK.Text = "OK";
        Btn_OK.SetBounds(160, 132, 100, 36);
        // Clicking OK, or pressing Enter through AcceptButton, closes a modal ShowDialog with
        // DialogResult.OK.
        Btn_OK.DialogResult = DialogResult.OK;
        this.AcceptButton = Btn_OK;
        this.Controls.Add(label_MSG);
        this.Controls.Add(Btn_OK);
    }
}
