/*
 * Records visit times for one customer in TRAN_YOYAKU and lists that customer's times newest
 * first. The constructor puts the ID and the name from global.Get_USER_NAME in the title, then
 * loads the list. 登録 inserts the picker value and reloads.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// 受付管理：顧客の来店（予約）日時を TRAN_YOYAKU に登録し、その顧客の日時を一覧する。
/// 顧客検索の予約タブが TRAN_YOYAKU.YOYAKU_DATE で検索する。global.Show_受付管理 が開く。
/// </summary>
public class frm受付管理 : Form
{
    public DateTimePicker dtp_受付日 = new DateTimePicker();
    public Button Btn_登録 = new Button();
    public ListBox list_受付日 = new ListBox();
    public Button Btn_閉じる = new Button();

    string m_sUSER_ID = "";

    public frm受付管理(string sUSER_ID)
    {
        m_sUSER_ID = sUSER_ID;
        this.Text = "受付管理 顧客ID:" + sUSER_ID + " " + global.Get_USER_NAME(sUSER_ID);
        this.ClientSize = new Size(360, 400);
        this.FormBorderStyle = FormBorderStyle.FixedDialog;
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.ShowInTaskbar = false;
        dtp_受付日.Format = DateTimePickerFormat.Custom;
        dtp_受付日.CustomFormat = "yyyy/MM/dd HH:mm";
        dtp_受付日.SetBounds(12, 12, 220, 30);
        Btn_登録.Text = "登録";
        Btn_登録.SetBounds(244, 10, 104, 32);
        Btn_登録.Click += Btn_登録_Click;
        list_受付日.SetBounds(12, 52, 336, 290);
        Btn_閉じる.Text = "閉じる";
        Btn_閉じる.SetBounds(244, 352, 104, 36);
        Btn_閉じる.DialogResult = DialogResult.Cancel;
        this.CancelButton = Btn_閉じる;
        this.Controls.AddRange(new Control[] { dtp_受付日, Btn_登録, list_受付日, Btn_閉じる });
        global.Set_CommonStyle(this);
        Set_List();
    }

    private void Btn_登録_Click(object sender, EventArgs e)
    {
        clsStr oclsStr = new clsStr();
        string sSQL = "";
        sSQL += " insert into TRAN_YOYAKU (USER_ID, YOYAKU_DATE) ";
        sSQL += " VALUES (@p0,@p1)";
        // Seconds are written as 00, so a pick of 14:05 stores 14:05:00 whatever the picker's
        // seconds. USER_ID passes through GetVal, which turns non-numeric text into "0"; Set_List
        // converts the same way, so its query matches the inserted rows.
        if (global.m_objDB.SQL_Execute(sSQL, oclsStr.GetVal(m_sUSER_ID), clsDB.DateValue(dtp_受付日.Value.ToString("yyyy/MM/dd HH:mm:00"))) == false)
        {
            global.Show_ErrorMessage(this, new frmError(), "DB登録に失敗しました");
            return;
        }
        Set_List();
    }

    void Set_List()
    {
        // Room for 999 rows, newest first.
        string[,] sData = new string[999, 1];
        int iRow = global.m_objDB.SQL_Select("Select YOYAKU_DATE From TRAN_YOYAKU Where USER_ID=@p0"
            + " Order by YOYAKU_DATE desc", sData, new clsStr().GetVal(m_sUSER_ID));
        list_受付日.Items.Clear();
        for (int i = 0; i < iRow; i++)
        {
            list_受付日.Items.Add(sData[i, 0]);
        }
    }
}
