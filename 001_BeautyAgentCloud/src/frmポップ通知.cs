using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// 顧客のポップアップ通知（アイコンと文言、OKで閉じる）
/// </summary>
public class frmポップ通知 : Form
{
    public PictureBox Pic_ICON = new PictureBox();
    public Label label_MSG = new Label();
    public Button Btn_OK = new Button();

    public frmポップ通知()
    {
        this.Text = "通知";
        this.ClientSize = new Size(460, 200);
        this.FormBorderStyle = FormBorderStyle.FixedDialog;
        this.StartPosition = FormStartPosition.CenterParent;
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.ShowInTaskbar = false;
        Pic_ICON.Name = "Pic_ICON";
        Pic_ICON.SetBounds(12, 12, 96, 96);
        Pic_ICON.SizeMode = PictureBoxSizeMode.Zoom;
        label_MSG.Name = "label_MSG";
        label_MSG.SetBounds(120, 12, 328, 130);
        Btn_OK.Name = "Btn_OK";
        Btn_OK.Text = "OK";
        Btn_OK.SetBounds(180, 152, 100, 36);
        Btn_OK.DialogResult = DialogResult.OK;
        this.AcceptButton = Btn_OK;
        this.Controls.Add(Pic_ICON);
        this.Controls.Add(label_MSG);
        this.Controls.Add(Btn_OK);
    }
}
