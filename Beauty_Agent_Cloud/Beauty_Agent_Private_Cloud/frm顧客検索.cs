/*
 * Customer search dialog. Each search button builds a SQL SELECT over MST_USER, in one case joined
 * to reservations, and hands it to Ctrl_Initialize_List. That method runs the query, keeps the raw
 * rows in m_sRS and m_iRS_Count, and shows the first 15 columns in listView_User. Every query must
 * return its columns in the same order, because the list code formats indices 10 to 13 as dates
 * and selection reads the customer ID from sub-item 1. Load calls Ctrl_Initialize, which fills the
 * condition controls from shared masters and empties the list. Double-clicking a row, or pressing
 * the call button, stores the customer ID in m_sUSER_ID and closes the form; the trash view lists
 * DELETE_FLG=1 customers and can delete one permanently.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Beauty_Agent_Private_Cloud
{
    public partial class frm顧客検索 : Form
    {
        /// <summary>
        /// Pointer position inside Panel_Header when the left button went down.
        /// Panel_Header_MouseMove measures drag distance from this point.
        /// </summary>
        private System.Drawing.Point mousePoint;
        /// <summary>
        /// Customer ID of the row chosen by double-click or the call button. It stays empty if the
        /// form is closed any other way, and it is still readable after Close because it is a
        /// public field.
        /// </summary>
        public string m_sUSER_ID = "";


        /// <summary>
        /// Selection mode, read by Ctrl_Initialize. It must be set before the form loads. Any
        /// nonzero value shows label_モード別案内; zero hides it.
        /// </summary>
        public int m_iSELECT_MODE;
        /// <summary>
        /// Raw copy of the last query result, up to 9999 rows by 20 columns. It is copied before
        /// date formatting, so columns 10 to 13 keep their database form. It is reallocated empty
        /// on every list refresh, including a reset with no SQL.
        /// </summary>
        public string[,] m_sRS;
        /// <summary>
        /// Row count returned by the last executed query. It is only assigned when a non-empty SQL
        /// string was run.
        /// </summary>
        public int m_iRS_Count;

        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Panel Panel_Footer;
        private CButtonLib.CButton Btn_出力;
        private CButtonLib.CButton Btn_印刷;
        private CButtonLib.CButton Btn_呼出;
        private CButtonLib.CButton Btn_新規;
        private System.Windows.Forms.Panel Panel_Header;
        private CButtonLib.CButton Btn_ヘルプ;
        private System.Windows.Forms.Label Label_Title;
        private CButtonLib.CButton Btn_閉じる;
        private System.Windows.Forms.TabControl tabControl1;
        private System.Windows.Forms.TabPage tabPage1;
        private System.Windows.Forms.TabPage tabPage2;
        private System.Windows.Forms.TabPage tabPage3;
        private System.Windows.Forms.TabPage tabPage4;
        private System.Windows.Forms.TabPage tabPage5;
        private System.Windows.Forms.TabPage tabPage9;
        private System.Windows.Forms.TabPage tabPage6;
        private System.Windows.Forms.TabPage tabPage7;
        private System.Windows.Forms.TabPage tabPage8;
        private System.Windows.Forms.ListView listView_User;
        private System.Windows.Forms.ColumnHeader columnHeader1;
        private System.Windows.Forms.ColumnHeader columnHeader2;
        private System.Windows.Forms.ColumnHeader columnHeader3;
        private System.Windows.Forms.ColumnHeader columnHeader4;
        private System.Windows.Forms.ColumnHeader columnHeader5;
        private System.Windows.Forms.ColumnHeader columnHeader6;
        private System.Windows.Forms.ColumnHeader columnHeader7;
        private System.Windows.Forms.ColumnHeader columnHeader8;
        private System.Windows.Forms.ColumnHeader columnHeader9;
        private System.Windows.Forms.ColumnHeader columnHeader10;
        private System.Windows.Forms.ColumnHeader columnHeader11;
        private System.Windows.Forms.ColumnHeader columnHeader12;
        private System.Windows.Forms.ColumnHeader columnHeader13;
        private System.Windows.Forms.ColumnHeader columnHeader14;
        private System.Windows.Forms.ColumnHeader columnHeader15;
        private CButtonLib.CButton Btn_検索_一般;
        private System.Windows.Forms.Label Label_人数全体;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label Label_人数女;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label Label_人数男;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Label Label_人数不明;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label label13;
        private System.Windows.Forms.ComboBox combo_性別;
        private System.Windows.Forms.Label label12;
        private System.Windows.Forms.TextBox txt_住所;
        private System.Windows.Forms.Label label11;
        private System.Windows.Forms.TextBox txt_郵便;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.TextBox txt_TEL;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.TextBox txt_シメイ;
        private CButtonLib.CButton Btn_カナ入力;
        private System.Windows.Forms.PictureBox pictureBox1;
        private System.Windows.Forms.Label label14;
        private System.Windows.Forms.PictureBox pictureBox2;
        private System.Windows.Forms.Label label15;
        private CButtonLib.CButton Btn_検索_予約;
        private System.Windows.Forms.PictureBox pictureBox3;
        private System.Windows.Forms.Label label16;
        private CButtonLib.CButton Btn_検索_バースデー;
        private System.Windows.Forms.PictureBox pictureBox4;
        private System.Windows.Forms.Label label17;
        private CButtonLib.CButton Btn_検索_施術;
        private System.Windows.Forms.PictureBox pictureBox5;
        private System.Windows.Forms.Label label18;
        private CButtonLib.CButton Btn_検索_ランク;
        private System.Windows.Forms.PictureBox pictureBox6;
        private System.Windows.Forms.Label label19;
        private CButtonLib.CButton Btn_検索_担当;
        private System.Windows.Forms.PictureBox pictureBox7;
        private System.Windows.Forms.Label label20;
        private CButtonLib.CButton Btn_検索_ポップアップ;
        private System.Windows.Forms.PictureBox pictureBox8;
        private System.Windows.Forms.Label label21;
        private CButtonLib.CButton Btn_検索_カスタム;
        private System.Windows.Forms.PictureBox pictureBox9;
        private System.Windows.Forms.Label label22;
        private CButtonLib.CButton Btn_検索_個人;
        private System.Windows.Forms.Label label24;
        private System.Windows.Forms.TextBox txt_BCD;
        private System.Windows.Forms.Label label23;
        private System.Windows.Forms.TextBox txt_氏名;
        private System.Windows.Forms.Panel panel_カナ;
        private CButtonLib.CButton cButton46;
        private CButtonLib.CButton cButton48;
        private CButtonLib.CButton cButton50;
        private CButtonLib.CButton cButton41;
        private CButtonLib.CButton cButton42;
        private CButtonLib.CButton cButton43;
        private CButtonLib.CButton cButton44;
        private CButtonLib.CButton cButton45;
        private CButtonLib.CButton cButton36;
        private CButtonLib.CButton cButton38;
        private CButtonLib.CButton cButton40;
        private CButtonLib.CButton cButton31;
        private CButtonLib.CButton cButton32;
        private CButtonLib.CButton cButton33;
        private CButtonLib.CButton cButton34;
        private CButtonLib.CButton cButton35;
        private CButtonLib.CButton cButton26;
        private CButtonLib.CButton cButton27;
        private CButtonLib.CButton cButton28;
        private CButtonLib.CButton cButton29;
        private CButtonLib.CButton cButton30;
        private CButtonLib.CButton cButton21;
        private CButtonLib.CButton cButton22;
        private CButtonLib.CButton cButton23;
        private CButtonLib.CButton cButton24;
        private CButtonLib.CButton cButton25;
        private CButtonLib.CButton cButton16;
        private CButtonLib.CButton cButton17;
        private CButtonLib.CButton cButton18;
        private CButtonLib.CButton cButton19;
        private CButtonLib.CButton cButton20;
        private CButtonLib.CButton cButton11;
        private CButtonLib.CButton cButton12;
        private CButtonLib.CButton cButton13;
        private CButtonLib.CButton cButton14;
        private CButtonLib.CButton cButton15;
        private CButtonLib.CButton cButton6;
        private CButtonLib.CButton cButton7;
        private CButtonLib.CButton cButton8;
        private CButtonLib.CButton cButton9;
        private CButtonLib.CButton cButton10;
        private CButtonLib.CButton cButton5;
        private CButtonLib.CButton cButton4;
        private CButtonLib.CButton cButton3;
        private CButtonLib.CButton cButton2;
        private CButtonLib.CButton cButton1;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.DateTimePicker dateTimePicker2;
        private System.Windows.Forms.DateTimePicker dateTimePicker1;
        private System.Windows.Forms.Label label25;
        private System.Windows.Forms.NumericUpDown numericUpDown2;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.NumericUpDown numericUpDown1;
        private System.Windows.Forms.CheckBox checkBox2;
        private System.Windows.Forms.CheckBox checkBox1;
        private System.Windows.Forms.RadioButton radioButton3;
        private System.Windows.Forms.RadioButton radioButton2;
        private System.Windows.Forms.RadioButton radioButton1;
        private System.Windows.Forms.CheckedListBox chkList_履歴部門;
        private System.Windows.Forms.Label label28;
        private System.Windows.Forms.Label label26;
        private System.Windows.Forms.Label label27;
        private System.Windows.Forms.DateTimePicker dateTimePicker3;
        private System.Windows.Forms.DateTimePicker dateTimePicker4;
        private System.Windows.Forms.RadioButton RBtn_Rank_OR;
        private System.Windows.Forms.RadioButton RBtn_Rank_AND;
        private System.Windows.Forms.Label label30;
        private System.Windows.Forms.ComboBox combo_Rank2;
        private System.Windows.Forms.Label label29;
        private System.Windows.Forms.ComboBox combo_Rank1;
        private System.Windows.Forms.Label label31;
        private System.Windows.Forms.ComboBox combo_主担当;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Label label_POPUO_ID;
        private System.Windows.Forms.Label label_Custom05;
        private System.Windows.Forms.ComboBox combo_custom05;
        private System.Windows.Forms.Label label_Custom04;
        private System.Windows.Forms.ComboBox combo_custom04;
        private System.Windows.Forms.Label label_Custom03;
        private System.Windows.Forms.ComboBox combo_custom03;
        private System.Windows.Forms.Label label_Custom02;
        private System.Windows.Forms.ComboBox combo_custom02;
        private System.Windows.Forms.Label label_Custom01;
        private System.Windows.Forms.ComboBox combo_custom01;
        private System.Windows.Forms.Label label_Custom09;
        private System.Windows.Forms.ComboBox combo_custom09;
        private System.Windows.Forms.Label label_Custom08;
        private System.Windows.Forms.ComboBox combo_custom08;
        private System.Windows.Forms.Label label_Custom07;
        private System.Windows.Forms.ComboBox combo_custom07;
        private System.Windows.Forms.Label label_Custom06;
        private System.Windows.Forms.ComboBox combo_custom06;
        private System.Windows.Forms.Label label32;
        private System.Windows.Forms.ComboBox combo_出身地;
        private System.Windows.Forms.Label label33;
        private System.Windows.Forms.ComboBox combo_来店理由;
        private System.Windows.Forms.Label label34;
        private System.Windows.Forms.ComboBox combo_アレルギー;
        private System.Windows.Forms.Label label35;
        private System.Windows.Forms.ComboBox combo_家族構成;
        private System.Windows.Forms.Label label36;
        private System.Windows.Forms.ComboBox combo_趣味;
        private System.Windows.Forms.Label label37;
        private System.Windows.Forms.ComboBox combo_好有名人;
        private System.Windows.Forms.Label label38;
        private System.Windows.Forms.ComboBox combo_好話題;
        private System.Windows.Forms.Label label39;
        private System.Windows.Forms.ComboBox combo_雰囲気;
        private System.Windows.Forms.Label label40;
        private System.Windows.Forms.ComboBox combo_口数;
        private System.Windows.Forms.Label label41;
        private System.Windows.Forms.ComboBox combo_職業;
        private System.Windows.Forms.Label label42;
        private System.Windows.Forms.ComboBox combo_血液型;
        private System.Windows.Forms.Label label43;
        private System.Windows.Forms.ComboBox combo_子供;
        private CButtonLib.CButton Btn_panel_カナ閉じる;
        private CButtonLib.CButton Btn_POPUP_ICON07;
        private CButtonLib.CButton Btn_POPUP_ICON08;
        private CButtonLib.CButton Btn_POPUP_ICON05;
        private CButtonLib.CButton Btn_POPUP_ICON06;
        private CButtonLib.CButton Btn_POPUP_ICON03;
        private CButtonLib.CButton Btn_POPUP_ICON04;
        private CButtonLib.CButton Btn_POPUP_ICON01;
        private CButtonLib.CButton Btn_POPUP_ICON02;
        private System.Windows.Forms.TabPage tabPage10;
        private CButtonLib.CButton Btn_検索_ごみ箱;
        private System.Windows.Forms.Label label44;
        private System.Windows.Forms.PictureBox pictureBox10;
        private CButtonLib.CButton Btn_選択削除;
        private System.Windows.Forms.Label label_モード別案内;

        /// <summary>
        /// Builds the designer controls first, then applies the shared style, which needs those
        /// controls to exist.
        /// </summary>
        public frm顧客検索()
        {
            InitializeComponent();
            @global.Set_CommonStyle(this);
        }

        private void frm最適提案日_Load(object sender, EventArgs e)
        {
            // All control setup happens here rather than in the constructor, so fields such as
            // m_iSELECT_MODE set between construction and Show are already in place.
            Ctrl_Initialize();
        }
        /// <summary>
        /// Resets every search tab to its defaults and clears the result list. It runs on Load and
        /// again from the new button, so it must be safe to repeat; each sub-initializer clears or
        /// refills its controls.
        /// </summary>
        private void Ctrl_Initialize()
        {

            if (this.m_iSELECT_MODE == 0)
            {
                label_モード別案内.Visible = false;
            }
            else
            {
                label_モード別案内.Visible = true;
            }


            this.Ctrl_Initialize_一般();
            this.Ctrl_Initialize_施術履歴();
            this.Ctrl_Initialize_ランク条件();
            this.Ctrl_Initialize_担当者条件();
            this.Ctrl_Initialize_カスタム条件();
            this.Ctrl_Initialize_個人情報条件();
            this.Ctrl_Initialize_List("");
        }


        /// <summary>
        /// Runs m_sSQL and fills listView_User from the result. An empty string only clears the
        /// list, the four count labels and m_sRS, then returns. This is how Ctrl_Initialize
        /// produces an empty starting list.
        /// </summary>
        private void Ctrl_Initialize_List(string m_sSQL)
        {
            this.listView_User.Items.Clear();
            this.Label_人数全体.Text = "";
            this.Label_人数女.Text = "";
            this.Label_人数男.Text = "";
            this.Label_人数不明.Text = "";

            clsStr objclsStr = new clsStr();
            // Fixed buffer sized 9999 rows by 20 columns; SQL_Select writes the result rows into
            // it and returns the row count.
            string[,] m_sDB = new string[9999, 20];

            this.m_sRS = new string[9999, 20];

            int i_Count = 0;

            if (m_sSQL == "") return;

            i_Count = @global.m_objDB.SQL_Select(m_sSQL, m_sDB);

            // The copy is taken before the date columns are rewritten below, so m_sRS keeps the
            // unformatted values. Both arrays have the same shape, so m_sDB.Length copies every
            // cell.
            Array.Copy(m_sDB, this.m_sRS, m_sDB.Length);

            this.m_iRS_Count = i_Count;

            // Zero or a negative count from SQL_Select leaves the list empty after the copy and
            // the count assignment.
            if (i_Count <= 0) return;
            for (int i = 0; i < i_Count; i++)
            {
                // Columns 10 to 13 are BIRTHDAY, ZENKAI_DM_DATE, SAISYU_RAITEN_BI and
                // HATSU_RAITEN_BI in every SELECT on this form. They are converted in place for
                // display only.
                m_sDB[i, 10] = @global.getDateString(m_sDB[i, 10]);
                m_sDB[i, 11] = @global.getDateString(m_sDB[i, 11]);
                m_sDB[i, 12] = @global.getDateString(m_sDB[i, 12]);
                m_sDB[i, 13] = @global.getDateString(m_sDB[i, 13]);

                int j = 0;
                // Adds columns 0 through 14: the item text plus 14 sub-items. Sub-item 1 is
                // USER_ID, which the double-click and delete handlers read. Any column after index
                // 14, such as YOYAKU_DATE in the reservation search, is kept in m_sRS but not
                // shown.
                ListViewItem objLVI = this.listView_User.Items.Add("");
                objLVI.Text = m_sDB[i, j]; j++;
                objLVI.SubItems.Add(m_sDB[i, j]); j++;
                objLVI.SubItems.Add(m_sDB[i, j]); j++;
                objLVI.SubItems.Add(m_sDB[i, j]); j++;
                objLVI.SubItems.Add(m_sDB[i, j]); j++;
                objLVI.SubItems.Add(m_sDB[i, j]); j++;
                objLVI.SubItems.Add(m_sDB[i, j]); j++;
                objLVI.SubItems.Add(m_sDB[i, j]); j++;
                objLVI.SubItems.Add(m_sDB[i, j]); j++;
                objLVI.SubItems.Add(m_sDB[i, j]); j++;
                objLVI.SubItems.Add(m_sDB[i, j]); j++;
                objLVI.SubItems.Add(m_sDB[i, j]); j++;
                objLVI.SubItems.Add(m_sDB[i, j]); j++;
                objLVI.SubItems.Add(m_sDB[i, j]); j++;
                objLVI.SubItems.Add(m_sDB[i, j]); j++;
            }

        }
        /// <summary>
        /// Clears the six general-search text boxes. It then fills the sex combo through
        /// Set_TextCombo with the code and default text shown.
        /// </summary>
        private void Ctrl_Initialize_一般()
        {
            this.txt_シメイ.Text = "";
            this.txt_氏名.Text = "";
            this.txt_TEL.Text = "";
            this.txt_郵便.Text = "";
            this.txt_住所.Text = "";
            this.txt_BCD.Text = "";

            @global.Set_TextCombo(this.combo_性別, "1210", "？");

        }

        /// <summary>
        /// Lists POS departments as "column1:column2" from the shared master table. The loop stops
        /// at the first row whose column 1 is null. Its bound is GetUpperBound(0), and the
        /// comparison is exclusive.
        /// </summary>
        private void Ctrl_Initialize_施術履歴()
        {
            this.chkList_履歴部門.Items.Clear();
            for (int i = 0; i < @global.cMST.m_sMST_POS_BUMON.GetUpperBound(0); i++)
            {
                if (@global.cMST.m_sMST_POS_BUMON[i, 1] == null) break;
                this.chkList_履歴部門.Items.Add(@global.cMST.m_sMST_POS_BUMON[i, 1] + ":" + @global.cMST.m_sMST_POS_BUMON[i, 2]);
            }
        }

        /// <summary>
        /// Fills the two rank combos from code masters 10210 and 10211, then selects AND as the
        /// default way of combining them.
        /// </summary>
        private void Ctrl_Initialize_ランク条件()
        {
            @global.Set_CodeCombo(this.combo_Rank1, "10210", "");
            @global.Set_CodeCombo(this.combo_Rank2, "10211", "");

            this.RBtn_Rank_AND.Checked = true;

        }

        /// <summary>
        /// Fills the main-staff combo from the shared staff list with an empty default.
        /// </summary>
        private void Ctrl_Initialize_担当者条件()
        {
            @global.Set_StaffCombo(this.combo_主担当, "");
        }

        /// <summary>
        /// Each custom label gets its caption from the database settings, keyed by the label's own
        /// Name. Each custom combo is filled by Set_Combo_コメント, keyed by the combo's Name, so
        /// designer names such as combo_custom01 double as setting keys.
        /// </summary>
        private void Ctrl_Initialize_カスタム条件()
        {
            Set_カスタム項目名(ref this.label_Custom01);
            Set_カスタム項目名(ref this.label_Custom02);
            Set_カスタム項目名(ref this.label_Custom03);
            Set_カスタム項目名(ref this.label_Custom04);
            Set_カスタム項目名(ref this.label_Custom05);
            Set_カスタム項目名(ref this.label_Custom06);
            Set_カスタム項目名(ref this.label_Custom07);
            Set_カスタム項目名(ref this.label_Custom08);
            Set_カスタム項目名(ref this.label_Custom09);

            @global.Set_Combo_コメント(this.combo_custom01, this.combo_custom01.Name);
            @global.Set_Combo_コメント(this.combo_custom02, this.combo_custom02.Name);
            @global.Set_Combo_コメント(this.combo_custom03, this.combo_custom03.Name);
            @global.Set_Combo_コメント(this.combo_custom04, this.combo_custom04.Name);
            @global.Set_Combo_コメント(this.combo_custom05, this.combo_custom05.Name);
            @global.Set_Combo_コメント(this.combo_custom06, this.combo_custom06.Name);
            @global.Set_Combo_コメント(this.combo_custom07, this.combo_custom07.Name);
            @global.Set_Combo_コメント(this.combo_custom08, this.combo_custom08.Name);
            @global.Set_Combo_コメント(this.combo_custom09, this.combo_custom09.Name);

        }

        /// <summary>
        /// Looks up the caption under section 顧客カルテ with the label's Name as key. Both null and an
        /// empty result fall back to the generic caption "ｶｽﾀﾑ項目".
        /// </summary>
        private void Set_カスタム項目名(ref Label m_objLBL)
        {
            string m_sDB = @global.Get_DB_INI("顧客カルテ", m_objLBL.Name);

            if (m_sDB == "" || m_sDB == null)
            {
                m_objLBL.Text = "ｶｽﾀﾑ項目";
            }
            else
            {
                m_objLBL.Text = m_sDB;
            }

        }
        /// <summary>
        /// Fills each personal-information combo through Set_Combo_コメント with an empty key. The
        /// custom combos, by contrast, pass their Name.
        /// </summary>
        private void Ctrl_Initialize_個人情報条件()
        {
            @global.Set_Combo_コメント(this.combo_血液型, "");
            @global.Set_Combo_コメント(this.combo_出身地, "");
            @global.Set_Combo_コメント(this.combo_来店理由, "");
            @global.Set_Combo_コメント(this.combo_アレルギー, "");
            @global.Set_Combo_コメント(this.combo_家族構成, "");
            @global.Set_Combo_コメント(this.combo_趣味, "");
            @global.Set_Combo_コメント(this.combo_子供, "");
            @global.Set_Combo_コメント(this.combo_好有名人, "");
            @global.Set_Combo_コメント(this.combo_好話題, "");
            @global.Set_Combo_コメント(this.combo_雰囲気, "");
            @global.Set_Combo_コメント(this.combo_口数, "");
            @global.Set_Combo_コメント(this.combo_職業, "");
        }

        private void Call_Data(string m_sCALL_ID)
        {

        }

        private void Btn_ヘルプ_ClickButtonArea(Object Sender, MouseEventArgs e)
        {
            // Opens the shared help viewer for this form with empty topic arguments.
            @global.Show_HELP_Proc(this, "", "");
        }

        private void Btn_閉じる_ClickButtonArea(Object Sender, MouseEventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Records where inside the header the left button was pressed, so the header can act as a
        /// drag handle for this borderless-styled form.
        /// </summary>
        private void Panel_Header_MouseDown(object sender, MouseEventArgs e)
        {
            if ((e.Button & MouseButtons.Left) == MouseButtons.Left)
            {
                mousePoint = new Point(e.X, e.Y);
            }
        }

        /// <summary>
        /// Moves the form by the pointer's offset from the press point. Because the header moves
        /// with the form, the pointer returns to the same relative spot after each move. Example:
        /// press at (10,5), pointer at (14,8) → form moves 4 right and 3 down, and the pointer is
        /// again at (10,5) in header coordinates.
        /// </summary>
        private void Panel_Header_MouseMove(object sender, MouseEventArgs e)
        {
            if ((e.Button & MouseButtons.Left) == MouseButtons.Left)
            {
                this.Left = this.Left + (e.X - mousePoint.X);
                this.Top = this.Top + (e.Y - mousePoint.Y);
            }
        }


        /// <summary>
        /// Builds the general customer search. It starts from all customers with USER_ID &gt; 0 and
        /// DELETE_FLG=0, then appends one AND clause for each non-empty text box among kana name,
        /// name, TEL, ZIP code and address. Each clause is a substring LIKE '%text%' match, and all
        /// entered conditions must hold together. Keep the SELECT column order in step with
        /// Ctrl_Initialize_List's indices.
        /// </summary>
        private void Btn_検索_一般_ClickButtonArea(Object Sender, MouseEventArgs e)
        {
            clsStr objclsStr = new clsStr();

            string m_sSQL = "";

            m_sSQL = m_sSQL + " SELECT  ";
            m_sSQL = m_sSQL + "  USER_SHOP_ID ";
            m_sSQL = m_sSQL + " ,USER_ID  ";
            m_sSQL = m_sSQL + " ,USER_NAME  ";
            m_sSQL = m_sSQL + " ,USER_NAME_KANA  ";
            m_sSQL = m_sSQL + " ,TEL1  ";
            m_sSQL = m_sSQL + " ,TEL2  ";
            m_sSQL = m_sSQL + " ,MAIL1  ";
            m_sSQL = m_sSQL + " ,MAIL1_DM_FLG  ";
            m_sSQL = m_sSQL + " ,SEX  ";
            m_sSQL = m_sSQL + " ,AEG  ";
            m_sSQL = m_sSQL + " ,BIRTHDAY ";
            m_sSQL = m_sSQL + " ,ZENKAI_DM_DATE";
            m_sSQL = m_sSQL + " ,SAISYU_RAITEN_BI ";
            m_sSQL = m_sSQL + " ,HATSU_RAITEN_BI ";
            m_sSQL = m_sSQL + " ,MAIN_STAFF_NAME ";
            m_sSQL = m_sSQL + " FROM MST_USER ";
            m_sSQL = m_sSQL + " WHERE ";
            m_sSQL = m_sSQL + "  USER_ID > 0";
            m_sSQL = m_sSQL + "  and DELETE_FLG=0";
            

            // Each filter value is wrapped in % on both sides before StrChange formats it into the
            // SQL text. "Like" is concatenated directly to the result, so the clause depends on
            // StrChange's output shape.
            if (this.txt_シメイ.Text.Length > 0)
            {
                m_sSQL = m_sSQL + "  AND USER_NAME_KANA Like" + objclsStr.StrChange("%" + this.txt_シメイ.Text + "%");
            }
            if (this.txt_氏名.Text.Length > 0)
            {
                m_sSQL = m_sSQL + "  AND USER_NAME Like" + objclsStr.StrChange("%" + this.txt_氏名.Text + "%");
            }
            // The phone number is matched against either TEL1 or TEL2; the parentheses keep that
            // OR from escaping the surrounding AND chain.
            if (this.txt_TEL.Text.Length > 0)
            {
                m_sSQL = m_sSQL + "  AND (TEL1 Like" + objclsStr.StrChange("%" + this.txt_TEL.Text + "%");
                m_sSQL = m_sSQL + "    OR TEL2 Like" + objclsStr.StrChange("%" + this.txt_TEL.Text + "%");
                m_sSQL = m_sSQL + "       )";
            }
            if (this.txt_郵便.Text.Length > 0)
            {
                m_sSQL = m_sSQL + "  AND ZIP_CODE Like" + objclsStr.StrChange("%" + this.txt_郵便.Text + "%");
            }
            // The address text is matched against either address line, again grouped in
            // parentheses for the same reason.
            if (this.txt_住所.Text.Length > 0)
            {
                m_sSQL = m_sSQL + "  AND (";
                m_sSQL = m_sSQL + "       ADDRESS1 Like" + objclsStr.StrChange("%" + this.txt_住所.Text + "%");
                m_sSQL = m_sSQL + "   OR  ADDRESS2 Like" + objclsStr.StrChange("%" + this.txt_住所.Text + "%");
                m_sSQL = m_sSQL + "      )";
            }
            this.Ctrl_Initialize_List(m_sSQL);

        }

        private void tabPage1_Click(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Re-parents the kana keyboard panel to the form itself so it can float above the tab
        /// pages. It is brought to the front and shown at the fixed position (273,172).
        /// </summary>
        private void Btn_カナ入力_ClickButtonArea(object Sender, MouseEventArgs e)
        {
            this.panel_カナ.Parent = this;
            this.panel_カナ.BringToFront();
            this.panel_カナ.Location = new System.Drawing.Point(273, 172);

            this.panel_カナ.Visible = true;
        }
        /// <summary>
        /// Shared handler for the kana keyboard buttons. It appends the clicked button's text,
        /// converted to katakana, to the kana-name box. It then hides the keyboard and immediately
        /// reruns the general search; the search handler ignores its arguments, so nulls are
        /// passed.
        /// </summary>
        private void CButton_カナ共通_ClickButtonArea(Object Sender, MouseEventArgs e)
        {
            string m_sDB = ((CButtonLib.CButton)Sender).Text;

            clsStr objclsStr = new clsStr();
            this.txt_シメイ.Text += objclsStr.ToKatakana(m_sDB);

            this.panel_カナ.Visible = false;

            this.Btn_検索_一般_ClickButtonArea(null, null);
        }

        private void Btn_新規_ClickButtonArea(Object Sender, MouseEventArgs e)
        {
            // Clears all conditions and the result list by rerunning the full initialization.
            Ctrl_Initialize();
        }

        /// <summary>
        /// In either selection mode, this behaves like double-clicking the selected row.
        /// </summary>
        private void Btn_呼出_ClickButtonArea(Object Sender, MouseEventArgs e)
        {
            if (this.m_iSELECT_MODE == 0) 
            {
                this.listView_User_DoubleClick(null, null);
            }
            else
            {
                this.listView_User_DoubleClick(null, null);
            }
        }

        private void Btn_印刷_ClickButtonArea(Object Sender, MouseEventArgs e)
        {
            // Opens the shared A4 print screen for this form with an empty argument.
            @global.Show_Print_A4(this, "");

        }

        private void Btn_出力_ClickButtonArea(Object Sender, MouseEventArgs e)
        {
            // Opens the shared mail editor for this form with an empty argument.
            @global.Show_Mail_Edit(this, "");

        }

        private void listView_User_Click(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Takes the first selected row's sub-item 1, which is USER_ID, stores it in m_sUSER_ID and
        /// closes the form. With no selection nothing happens and the form stays open.
        /// </summary>
        private void listView_User_DoubleClick(object sender, EventArgs e)
        {
            if (this.listView_User.SelectedItems.Count == 0) return;

            string m_sDB = this.listView_User.SelectedItems[0].SubItems[1].Text;

            this.m_sUSER_ID = m_sDB;

            this.Close();
        }

        private void dateTimePicker2_ValueChanged(object sender, EventArgs e)
        {

        }

        private void Btn_panel_カナ閉じる_ClickButtonArea(Object Sender, MouseEventArgs e)
        {
            this.panel_カナ.Visible = false;
        }

        private void listView_User_SelectedIndexChanged(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Each of the eight icon buttons writes its number, 1 to 8, into label_POPUO_ID and
        /// highlights itself.
        /// </summary>
        private void Btn_POPUP_ICON01_ClickButtonArea(Object Sender, MouseEventArgs e)
        {
            this.label_POPUO_ID.Text = "1";
            this.Btn_POPUP_ICON_SELECT(Sender);

        }
        private void Btn_POPUP_ICON02_ClickButtonArea(Object Sender, MouseEventArgs e)
        {
            this.label_POPUO_ID.Text = "2";
            this.Btn_POPUP_ICON_SELECT(Sender);
        }
        private void Btn_POPUP_ICON03_ClickButtonArea(Object Sender, MouseEventArgs e)
        {
            this.label_POPUO_ID.Text = "3";
            this.Btn_POPUP_ICON_SELECT(Sender);
        }
        private void Btn_POPUP_ICON04_ClickButtonArea(Object Sender, MouseEventArgs e)
        {
            this.label_POPUO_ID.Text = "4";
            this.Btn_POPUP_ICON_SELECT(Sender);
        }
        private void Btn_POPUP_ICON05_ClickButtonArea(Object Sender, MouseEventArgs e)
        {
            this.label_POPUO_ID.Text = "5";
            this.Btn_POPUP_ICON_SELECT(Sender);
        }
        private void Btn_POPUP_ICON06_ClickButtonArea(Object Sender, MouseEventArgs e)
        {
            this.label_POPUO_ID.Text = "6";
            this.Btn_POPUP_ICON_SELECT(Sender);
        }
        private void Btn_POPUP_ICON07_ClickButtonArea(Object Sender, MouseEventArgs e)
        {
            this.label_POPUO_ID.Text = "7";
            this.Btn_POPUP_ICON_SELECT(Sender);
        }
        private void Btn_POPUP_ICON08_ClickButtonArea(Object Sender, MouseEventArgs e)
        {
            this.label_POPUO_ID.Text = "8";
            this.Btn_POPUP_ICON_SELECT(Sender);
        }

        /// <summary>
        /// The currently highlighted popup icon button, or null before any icon has been clicked.
        /// </summary>
        object Btn_POPUP_SELECT;

        /// <summary>
        /// Keeps exactly one icon highlighted. The previous one, if any, goes back to a 1-pixel
        /// gray border, and the clicked one gets a 3-pixel red border. Sender must be a CButton, or
        /// the cast throws.
        /// </summary>
        private void Btn_POPUP_ICON_SELECT(Object Sender)
        {
            if (this.Btn_POPUP_SELECT != null)
            {
                ((CButtonLib.CButton)this.Btn_POPUP_SELECT).BorderWidth = 1;
                ((CButtonLib.CButton)this.Btn_POPUP_SELECT).BorderColor = Color.Gray;
            }
            ((CButtonLib.CButton)Sender).BorderWidth = 3;
            ((CButtonLib.CButton)Sender).BorderColor = Color.Red;
            this.Btn_POPUP_SELECT = Sender;
        }

        private void Btn_検索_ごみ箱_ClickButtonArea(object Sender, MouseEventArgs e)
        {
            this.Set_検索_ごみ箱_Proc();

        }

        /// <summary>
        /// Lists the trash: customers with DELETE_FLG=1, using the same 15 columns in the same
        /// order as the general search. It is also called after a delete so the list reflects the
        /// change.
        /// </summary>
        private void Set_検索_ごみ箱_Proc()
        {
            clsStr objclsStr = new clsStr();

            string m_sSQL = "";

            m_sSQL = "";
            m_sSQL = m_sSQL + " SELECT  ";
            m_sSQL = m_sSQL + "  USER_SHOP_ID ";
            m_sSQL = m_sSQL + " ,USER_ID  ";
            m_sSQL = m_sSQL + " ,USER_NAME  ";
            m_sSQL = m_sSQL + " ,USER_NAME_KANA  ";
            m_sSQL = m_sSQL + " ,TEL1  ";
            m_sSQL = m_sSQL + " ,TEL2  ";
            m_sSQL = m_sSQL + " ,MAIL1  ";
            m_sSQL = m_sSQL + " ,MAIL1_DM_FLG  ";
            m_sSQL = m_sSQL + " ,SEX  ";
            m_sSQL = m_sSQL + " ,AEG  ";
            m_sSQL = m_sSQL + " ,BIRTHDAY ";
            m_sSQL = m_sSQL + " ,ZENKAI_DM_DATE";
            m_sSQL = m_sSQL + " ,SAISYU_RAITEN_BI ";
            m_sSQL = m_sSQL + " ,HATSU_RAITEN_BI ";
            m_sSQL = m_sSQL + " ,MAIN_STAFF_NAME ";
            m_sSQL = m_sSQL + " FROM MST_USER ";
            m_sSQL = m_sSQL + " WHERE ";
            m_sSQL = m_sSQL + "  USER_ID > 0";
            m_sSQL = m_sSQL + "  and DELETE_FLG=1";

            this.Ctrl_Initialize_List(m_sSQL);
        }

        /// <summary>
        /// Permanently deletes the selected customer after a yes/no confirmation. The ID comes from
        /// sub-item 1 and must parse as a long, otherwise nothing happens. Only the parsed number
        /// is placed into the SQL. The DELETE also requires DELETE_FLG=1, so a row not already in
        /// the trash matches nothing.
        /// </summary>
        private void Btn_選択削除_ClickButtonArea(object Sender, MouseEventArgs e)
        {
            if (this.listView_User.SelectedItems.Count == 0) return;

            string m_sUSER = this.listView_User.SelectedItems[0].SubItems[1].Text;

            long m_lUSER;
            if (!long.TryParse(m_sUSER, out m_lUSER)) return;

            if (@global.Show_MSG_YesNo(this, new frmMsg_YesNo(), "本当に削除しますか？\n完全に削除されます。\n\n顧客ID=" + m_sUSER) == DialogResult.No) return;

            clsStr objclsStr = new clsStr();

            string m_sSQL = "";

            m_sSQL = "";
            m_sSQL = m_sSQL + " DELETE  ";
            m_sSQL = m_sSQL + " FROM MST_USER ";
            m_sSQL = m_sSQL + " WHERE ";
            m_sSQL = m_sSQL + "  USER_ID =" + m_lUSER;
            m_sSQL = m_sSQL + "  and DELETE_FLG=1";

            // SQL_Execute's true or false choose the success or error message.
            if (@global.m_objDB.SQL_Execute(m_sSQL) == true)
            {
                @global.Show_MSG(this, new frmMsg(), "削除しました。");
            }
            else
            {
                @global.Show_ErrorMessage(this, new frmError(), "削除失敗しました。\nデータベースに問題があるかもしれません。");
            }

            // The trash list is reloaded after either outcome, so the view switches to the trash
            // even if another search produced the selected row.
            this.Set_検索_ごみ箱_Proc();

        }

        /// <summary>
        /// Lists customers with a reservation between the two pickers' dates. The start is the
        /// first date at midnight, and the end is the second date with 23:59:59 appended, so the
        /// whole last day is included. Because this is an inner join, a customer with several
        /// reservations in the range appears once per reservation.
        /// </summary>
        private void Btn_検索_予約_ClickButtonArea(object Sender, MouseEventArgs e)
        {
            clsStr objclsStr = new clsStr();

            string m_sSQL = "";
            string m_sDT1 = this.dateTimePicker1.Value.ToString("yyyy/MM/dd");
            string m_sDT2 = this.dateTimePicker2.Value.ToString("yyyy/MM/dd") + " 23:59:59";
            

            m_sSQL = "";
            m_sSQL = m_sSQL + " SELECT  ";
            m_sSQL = m_sSQL + "    MST_USER.USER_SHOP_ID ";
            m_sSQL = m_sSQL + "  , MST_USER.USER_ID ";
            m_sSQL = m_sSQL + "  , MST_USER.USER_NAME ";
            m_sSQL = m_sSQL + "  , MST_USER.USER_NAME_KANA ";
            m_sSQL = m_sSQL + "  , MST_USER.TEL1 ";
            m_sSQL = m_sSQL + "  , MST_USER.TEL2 ";
            m_sSQL = m_sSQL + "  , MST_USER.MAIL1 ";
            m_sSQL = m_sSQL + "  , MST_USER.MAIL1_DM_FLG ";
            m_sSQL = m_sSQL + "  , MST_USER.SEX ";
            m_sSQL = m_sSQL + "  , MST_USER.AEG ";
            m_sSQL = m_sSQL + "  , MST_USER.BIRTHDAY ";
            m_sSQL = m_sSQL + "  , MST_USER.ZENKAI_DM_DATE ";
            m_sSQL = m_sSQL + "  , MST_USER.SAISYU_RAITEN_BI ";
            m_sSQL = m_sSQL + "  , MST_USER.HATSU_RAITEN_BI ";
            m_sSQL = m_sSQL + "  , MST_USER.MAIN_STAFF_NAME ";
            
            // YOYAKU_DATE becomes column 15. It is stored in m_sRS but falls outside the 15
            // displayed columns.
            m_sSQL = m_sSQL + "  , TRAN_YOYAKU.YOYAKU_DATE ";
            m_sSQL = m_sSQL + " FROM MST_USER INNER JOIN TRAN_YOYAKU ON MST_USER.USER_ID = TRAN_YOYAKU.USER_ID ";
            m_sSQL = m_sSQL + " WHERE ";
            m_sSQL = m_sSQL + "  TRAN_YOYAKU.YOYAKU_DATE  Between " + objclsStr.StrDateTime(m_sDT1) + " And " + objclsStr.StrDateTime(m_sDT2) + " ";
            m_sSQL = m_sSQL + "  ";
            this.Ctrl_Initialize_List(m_sSQL);

        }


    }
}
