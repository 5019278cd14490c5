using System.Drawing;

public class frmTASK : System.Windows.Forms.Form
{
	public frmTASK()
	{
		InitializeComponent();
	}

	/// <summary> 
	/// 必要なデザイナ変数です。
	/// </summary>
	private System.ComponentModel.IContainer components = null;

	/// <summary> 
	/// 使用中のリソースをすべてクリーンアップします。
	/// </summary>
	/// <param name="disposing">マネージド リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
	protected override void Dispose(bool disposing)
	{
		if (disposing && (components != null)) {
			components.Dispose();
		}
		base.Dispose(disposing);
	}

	#region Windows フォーム デザイナで生成されたコード

	/// <summary>
	/// デザイナ サポートに必要なメソッドです。このメソッドの内容を
	/// コード エディタで変更しないでください。
	/// </summary>

	private void InitializeComponent()
	{
		this.lbl_MSG = new System.Windows.Forms.Label();
		this.SuspendLayout();
		//
		//lbl_MSG
		//
		this.lbl_MSG.Location = new Point(12, 19);
		this.lbl_MSG.Name = "lbl_MSG";
		this.lbl_MSG.Size = new Size(483, 198);
		this.lbl_MSG.TabIndex = 0;
		this.lbl_MSG.Text = "#MSG#";
		this.lbl_MSG.TextAlign = ContentAlignment.MiddleCenter;
		//
		//frmTASK
		//
		this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
		this.ClientSize = new Size(507, 237);
		this.Controls.Add(this.lbl_MSG);
		this.Font = new System.Drawing.Font("Meiryo UI", 12F);
		this.Name = "frmTASK";
		this.Text = "frmTASK";
		this.ResumeLayout(false);
	}

	public System.Windows.Forms.Label lbl_MSG;
	#endregion
}
