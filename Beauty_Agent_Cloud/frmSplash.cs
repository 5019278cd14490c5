/*
 * Builds a fixed-size, screen-centred splash window with no control box, holding title labels, a
 * task label, two message lines and a progress bar that outside code can update through the public
 * fields.
 */
using System;

using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Security.AccessControl;
using System.Web;
using System.Net.NetworkInformation;

public class frmSplash : System.Windows.Forms.Form
{
    #region "プロパティ"

    private System.ComponentModel.IContainer components;

    /// <summary>
    /// Step is 1 with Continuous style, so each PerformStep call advances the bar one unit.
    /// </summary>
    public System.Windows.Forms.ProgressBar PBar;
    public System.Windows.Forms.Label label_MSG1;
    public System.Windows.Forms.Label label_MSG2;
    public System.Windows.Forms.Label Label_TASK;
    public System.Windows.Forms.Label Label_Title1;
    public System.Windows.Forms.Label Label_Title2;
    #endregion


    public frmSplash()
    {
        // この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent();

    }



    private void frmSplash_Load(object sender, System.EventArgs e)
    {

    }

    protected override void Dispose(bool disposing)
    {
        // The container is released only on an explicit Dispose, not from the finalizer path.
        if (disposing && (components != null))
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }



    private void InitializeComponent()
    {
        this.Label_Title1 = new System.Windows.Forms.Label();
        this.PBar = new System.Windows.Forms.ProgressBar();
        this.label_MSG1 = new System.Windows.Forms.Label();
        this.label_MSG2 = new System.Windows.Forms.Label();
        this.Label_TASK = new System.Windows.Forms.Label();
        this.Label_Title2 = new System.Windows.Forms.Label();
        this.SuspendLayout();
        // 
        // Label_Title1
        // 
        this.Label_Title1.AutoSize = true;
        this.Label_Title1.BackColor = System.Drawing.Color.Transparent;
        this.Label_Title1.Font = new System.Drawing.Font("Meiryo UI", 38F, System.Drawing.FontStyle.Bold);
        this.Label_Title1.ForeColor = System.Drawing.Color.DimGray;
        this.Label_Title1.Location = new System.Drawing.Point(76, 40);
        this.Label_Title1.Name = "Label_Title1";
        this.Label_Title1.Size = new System.Drawing.Size(395, 65);
        this.Label_Title1.TabIndex = 238;
        this.Label_Title1.Text = "Beauty Agent";
        this.Label_Title1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // PBar
        // 
        this.PBar.ForeColor = System.Drawing.Color.HotPink;
        this.PBar.Location = new System.Drawing.Point(13, 358);
        this.PBar.Name = "PBar";
        this.PBar.Size = new System.Drawing.Size(613, 12);
        this.PBar.Step = 1;
        this.PBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous;
        this.PBar.TabIndex = 239;
        // 
        // label_MSG1
        // 
        this.label_MSG1.BackColor = System.Drawing.Color.Transparent;
        this.label_MSG1.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
        this.label_MSG1.ForeColor = System.Drawing.Color.RosyBrown;
        this.label_MSG1.Location = new System.Drawing.Point(13, 281);
        this.label_MSG1.Name = "label_MSG1";
        this.label_MSG1.Size = new System.Drawing.Size(613, 42);
        this.label_MSG1.TabIndex = 240;
        this.label_MSG1.Text = ".";
        this.label_MSG1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // label_MSG2
        // 
        this.label_MSG2.BackColor = System.Drawing.Color.Transparent;
        this.label_MSG2.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
        this.label_MSG2.ForeColor = System.Drawing.Color.RosyBrown;
        this.label_MSG2.Location = new System.Drawing.Point(13, 395);
        this.label_MSG2.Name = "label_MSG2";
        this.label_MSG2.Size = new System.Drawing.Size(613, 42);
        this.label_MSG2.TabIndex = 241;
        this.label_MSG2.Text = ".";
        this.label_MSG2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // Label_TASK
        // 
        this.Label_TASK.BackColor = System.Drawing.Color.Transparent;
        this.Label_TASK.Font = new System.Drawing.Font("Meiryo UI", 18F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
        this.Label_TASK.ForeColor = System.Drawing.Color.PaleVioletRed;
        this.Label_TASK.Location = new System.Drawing.Point(13, 195);
        this.Label_TASK.Name = "Label_TASK";
        this.Label_TASK.Size = new System.Drawing.Size(613, 45);
        this.Label_TASK.TabIndex = 242;
        this.Label_TASK.Text = "プログラムロード中…";
        this.Label_TASK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // Label_Title2
        // 
        this.Label_Title2.BackColor = System.Drawing.Color.Transparent;
        this.Label_Title2.Font = new System.Drawing.Font("Meiryo UI", 26F, System.Drawing.FontStyle.Bold);
        this.Label_Title2.ForeColor = System.Drawing.Color.DarkSlateBlue;
        this.Label_Title2.Location = new System.Drawing.Point(185, 105);
        this.Label_Title2.Name = "Label_Title2";
        this.Label_Title2.Size = new System.Drawing.Size(431, 43);
        this.Label_Title2.TabIndex = 243;
        this.Label_Title2.Text = "Private Cloud";
        this.Label_Title2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // frmSplash
        // 
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
        this.BackColor = System.Drawing.Color.White;
        this.ClientSize = new System.Drawing.Size(638, 478);
        this.ControlBox = false;
        this.Controls.Add(this.Label_Title1);
        this.Controls.Add(this.Label_Title2);
        this.Controls.Add(this.Label_TASK);
        this.Controls.Add(this.label_MSG2);
        this.Controls.Add(this.label_MSG1);
        this.Controls.Add(this.PBar);
        this.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.Name = "frmSplash";
        this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
        this.Load += new System.EventHandler(this.frmSplash_Load);
        this.ResumeLayout(false);
        this.PerformLayout();

    }
}
