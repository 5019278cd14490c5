/*
 * Edits one stored label text. The constructor loads the current value from the 顧客カルテ section
 * under the key passed in, and 保存 writes it back with global.Set_DB_INI.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// カスタム項目編集：顧客カルテのカスタム項目（label_Custom01 など）の項目名を DB の設定
/// （セクション「顧客カルテ」、キーはラベル名）に保存する。顧客画面の Set_カスタム項目名 がこれを読む。
/// </summary>
public class frmカスタム項目編集 : Form
{
    public TextBox txt_項目名 = new TextBox();
    public Button Btn_保存 = new Button();
    public Button Btn_閉じる = new Button();

    string m_sName = "";

    public frmカスタム項目編集(string sName)
    {
        m_sName = sName;
        this.Text = "カスタム項目名の編集";
        this.ClientSize = new Size(360, 100);
        this.FormBorderStyle = FormBorderStyle.FixedDialog;
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.ShowInTaskbar = false;
        txt_項目名.SetBounds(12, 14, 336, 28);
        txt_項目名.Text = global.Get_DB_INI("顧客カルテ", sName);
        Btn_保存.Text = "保存";
        Btn_保存.SetBounds(132, 52, 104, 36);
        Btn_保存.Click += Btn_保存_Click;
        Btn_閉じる.Text = "閉じる";
        Btn_閉じる.SetBounds(244, 52, 104, 36);
        Btn_閉じる.DialogResult = DialogResult.Cancel;
        this.AcceptButton = Btn_保存;
        this.CancelButton = Btn_閉じる;
        this.Controls.AddRange(new Control[] { txt_項目名, Btn_保存, Btn_閉じる });
        global.Set_CommonStyle(this);
    }

    private void Btn_保存_Click(object sender, EventArgs e)
    {
        // On failure an error is shown and the dialog stays open with the text kept, since Btn_保存
        // has no DialogResult of its own.
        if (global.Set_DB_INI("顧客カルテ", m_sName, txt_項目名.Text) == false)
        {
            global.Show_ErrorMessage(this, new frmError(), "DB登録に失敗しました");
            return;
        }
        // DialogResult.OK tells the caller a save succeeded; 閉じる returns Cancel.
        this.DialogResult = DialogResult.OK;
        this.Close();
    }
}
