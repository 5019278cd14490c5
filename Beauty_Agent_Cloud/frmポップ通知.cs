/*
 * Variant of the OK dialog with a zoom-scaled 96-pixel icon at the left; label_MSG is narrowed to
 * the right of it and aligned top-left.
 */
using System.Windows.Forms;

/// <summary>
/// 顧客のポップアップ通知（アイコンと文言、OKで閉じる）
/// </summary>
public class frmポップ通知 : frmMsg
{
    public PictureBox Pic_ICON = new PictureBox();

    public frmポップ通知()
    {
        this.Text = "通知";
        Pic_ICON.Name = "Pic_ICON";
        Pic_ICON.SetBounds(12, 12, 96, 96);
        Pic_ICON.SizeMode = PictureBoxSizeMode.Zoom;
        label_MSG.SetBounds(120, 12, 288, 110);
        label_MSG.TextAlign = System.Drawing.ContentAlignment.TopLeft;
        this.Controls.Add(Pic_ICON);
    }
}
