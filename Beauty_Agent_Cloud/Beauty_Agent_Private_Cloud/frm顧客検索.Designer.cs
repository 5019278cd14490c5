using System.Drawing;
using System.Windows.Forms;
using CButtonLib;

namespace Beauty_Agent_Private_Cloud
{
    partial class frm顧客検索
    {
        private void InitializeComponent()
        {
            ClientSize = new Size(1180, 760);
            Name = "frm顧客検索";
            Text = "顧客検索";
            Load += frm最適提案日_Load;

            // ヘッダ・フッタ
            Panel_Header = N<Panel>(this, "Panel_Header", 0, 0, 1180, 44, null);
            Panel_Footer = N<Panel>(this, "Panel_Footer", 0, 688, 1180, 72, null);
            Label_Title = N<Label>(Panel_Header, "Label_Title", 10, 12, 300, 22, "顧客検索");
            Btn_ヘルプ = B(Panel_Header, "Btn_ヘルプ", 1060, 2, 56, 40, "？", Btn_ヘルプ_ClickButtonArea);
            Btn_閉じる = B(Panel_Header, "Btn_閉じる", 1120, 2, 56, 40, "閉じる", Btn_閉じる_ClickButtonArea);
            Panel_Header.MouseDown += Panel_Header_MouseDown;
            Panel_Header.MouseMove += Panel_Header_MouseMove;
            Btn_新規 = B(Panel_Footer, "Btn_新規", 10, 4, 84, 64, "クリア", Btn_新規_ClickButtonArea);
            Btn_呼出 = B(Panel_Footer, "Btn_呼出", 100, 4, 84, 64, "呼出", Btn_呼出_ClickButtonArea);
            Btn_印刷 = B(Panel_Footer, "Btn_印刷", 190, 4, 84, 64, "印刷", Btn_印刷_ClickButtonArea);
            Btn_出力 = B(Panel_Footer, "Btn_出力", 280, 4, 84, 64, "メール", Btn_出力_ClickButtonArea);
            label2 = N<Label>(Panel_Footer, "label2", 400, 10, 80, 20, "人数");
            label1 = N<Label>(Panel_Footer, "label1", 480, 10, 50, 20, "全体");
            Label_人数全体 = N<Label>(Panel_Footer, "Label_人数全体", 530, 10, 90, 20, "");
            label4 = N<Label>(Panel_Footer, "label4", 630, 10, 50, 20, "女性");
            Label_人数女 = N<Label>(Panel_Footer, "Label_人数女", 680, 10, 90, 20, "");
            label6 = N<Label>(Panel_Footer, "label6", 780, 10, 50, 20, "男性");
            Label_人数男 = N<Label>(Panel_Footer, "Label_人数男", 830, 10, 90, 20, "");
            label8 = N<Label>(Panel_Footer, "label8", 930, 10, 50, 20, "不明");
            Label_人数不明 = N<Label>(Panel_Footer, "Label_人数不明", 980, 10, 90, 20, "");
            label_モード別案内 = N<Label>(Panel_Footer, "label_モード別案内", 400, 40, 500, 20, "お客様を選んで[呼出]を押してください");

            // 検索条件のタブ
            tabControl1 = N<TabControl>(this, "tabControl1", 10, 50, 1160, 260, null);
            tabPage1 = N<TabPage>(tabControl1, "tabPage1", 0, 0, 1152, 232, "一般");
            pictureBox1 = N<PictureBox>(tabPage1, "pictureBox1", 1000, 10, 32, 32, null);
            label14 = N<Label>(tabPage1, "label14", 1040, 15, 100, 20, "一般検索");
            Btn_検索_一般 = B(tabPage1, "Btn_検索_一般", 1000, 50, 140, 60, "検索", Btn_検索_一般_ClickButtonArea);
            tabPage2 = N<TabPage>(tabControl1, "tabPage2", 0, 0, 1152, 232, "予約");
            pictureBox2 = N<PictureBox>(tabPage2, "pictureBox2", 1000, 10, 32, 32, null);
            label15 = N<Label>(tabPage2, "label15", 1040, 15, 100, 20, "予約検索");
            Btn_検索_予約 = B(tabPage2, "Btn_検索_予約", 1000, 50, 140, 60, "検索", Btn_検索_予約_ClickButtonArea);
            tabPage3 = N<TabPage>(tabControl1, "tabPage3", 0, 0, 1152, 232, "バースデー");
            pictureBox3 = N<PictureBox>(tabPage3, "pictureBox3", 1000, 10, 32, 32, null);
            label16 = N<Label>(tabPage3, "label16", 1040, 15, 100, 20, "バースデー検索");
            Btn_検索_バースデー = B(tabPage3, "Btn_検索_バースデー", 1000, 50, 140, 60, "検索", Btn_検索_バースデー_ClickButtonArea);
            tabPage4 = N<TabPage>(tabControl1, "tabPage4", 0, 0, 1152, 232, "施術履歴");
            pictureBox4 = N<PictureBox>(tabPage4, "pictureBox4", 1000, 10, 32, 32, null);
            label17 = N<Label>(tabPage4, "label17", 1040, 15, 100, 20, "施術履歴検索");
            Btn_検索_施術 = B(tabPage4, "Btn_検索_施術", 1000, 50, 140, 60, "検索", Btn_検索_施術_ClickButtonArea);
            tabPage5 = N<TabPage>(tabControl1, "tabPage5", 0, 0, 1152, 232, "ランク");
            pictureBox5 = N<PictureBox>(tabPage5, "pictureBox5", 1000, 10, 32, 32, null);
            label18 = N<Label>(tabPage5, "label18", 1040, 15, 100, 20, "ランク検索");
            Btn_検索_ランク = B(tabPage5, "Btn_検索_ランク", 1000, 50, 140, 60, "検索", Btn_検索_ランク_ClickButtonArea);
            tabPage9 = N<TabPage>(tabControl1, "tabPage9", 0, 0, 1152, 232, "主担当");
            pictureBox6 = N<PictureBox>(tabPage9, "pictureBox6", 1000, 10, 32, 32, null);
            label19 = N<Label>(tabPage9, "label19", 1040, 15, 100, 20, "主担当検索");
            Btn_検索_担当 = B(tabPage9, "Btn_検索_担当", 1000, 50, 140, 60, "検索", Btn_検索_担当_ClickButtonArea);
            tabPage6 = N<TabPage>(tabControl1, "tabPage6", 0, 0, 1152, 232, "ポップアップ");
            pictureBox7 = N<PictureBox>(tabPage6, "pictureBox7", 1000, 10, 32, 32, null);
            label20 = N<Label>(tabPage6, "label20", 1040, 15, 100, 20, "ポップアップ検索");
            Btn_検索_ポップアップ = B(tabPage6, "Btn_検索_ポップアップ", 1000, 50, 140, 60, "検索", Btn_検索_ポップアップ_ClickButtonArea);
            tabPage7 = N<TabPage>(tabControl1, "tabPage7", 0, 0, 1152, 232, "カスタム");
            pictureBox8 = N<PictureBox>(tabPage7, "pictureBox8", 1000, 10, 32, 32, null);
            label21 = N<Label>(tabPage7, "label21", 1040, 15, 100, 20, "カスタム検索");
            Btn_検索_カスタム = B(tabPage7, "Btn_検索_カスタム", 1000, 50, 140, 60, "検索", Btn_検索_カスタム_ClickButtonArea);
            tabPage8 = N<TabPage>(tabControl1, "tabPage8", 0, 0, 1152, 232, "個人情報");
            pictureBox9 = N<PictureBox>(tabPage8, "pictureBox9", 1000, 10, 32, 32, null);
            label22 = N<Label>(tabPage8, "label22", 1040, 15, 100, 20, "個人情報検索");
            Btn_検索_個人 = B(tabPage8, "Btn_検索_個人", 1000, 50, 140, 60, "検索", Btn_検索_個人_ClickButtonArea);
            tabPage10 = N<TabPage>(tabControl1, "tabPage10", 0, 0, 1152, 232, "ゴミ箱");
            pictureBox10 = N<PictureBox>(tabPage10, "pictureBox10", 1000, 10, 32, 32, null);
            label44 = N<Label>(tabPage10, "label44", 1040, 15, 100, 20, "ゴミ箱検索");
            Btn_検索_ごみ箱 = B(tabPage10, "Btn_検索_ごみ箱", 1000, 50, 140, 60, "検索", Btn_検索_ごみ箱_ClickButtonArea);
            tabPage1.Click += tabPage1_Click;

            label9 = N<Label>(tabPage1, "label9", 10, 13, 85, 20, "シメイ");
            txt_シメイ = N<TextBox>(tabPage1, "txt_シメイ", 100, 10, 250, 23, null);
            label23 = N<Label>(tabPage1, "label23", 10, 43, 85, 20, "氏名");
            txt_氏名 = N<TextBox>(tabPage1, "txt_氏名", 100, 40, 250, 23, null);
            label10 = N<Label>(tabPage1, "label10", 10, 73, 85, 20, "電話");
            txt_TEL = N<TextBox>(tabPage1, "txt_TEL", 100, 70, 250, 23, null);
            label11 = N<Label>(tabPage1, "label11", 10, 103, 85, 20, "郵便番号");
            txt_郵便 = N<TextBox>(tabPage1, "txt_郵便", 100, 100, 250, 23, null);
            label12 = N<Label>(tabPage1, "label12", 10, 133, 85, 20, "住所");
            txt_住所 = N<TextBox>(tabPage1, "txt_住所", 100, 130, 250, 23, null);
            label24 = N<Label>(tabPage1, "label24", 10, 163, 85, 20, "会員BCD");
            txt_BCD = N<TextBox>(tabPage1, "txt_BCD", 100, 160, 250, 23, null);
            Btn_カナ入力 = B(tabPage1, "Btn_カナ入力", 355, 8, 60, 27, "カナ", Btn_カナ入力_ClickButtonArea);
            label13 = N<Label>(tabPage1, "label13", 420, 13, 60, 20, "性別");
            combo_性別 = N<ComboBox>(tabPage1, "combo_性別", 480, 10, 100, 23, null);

            label3 = N<Label>(tabPage2, "label3", 10, 13, 85, 20, "予約日");
            dateTimePicker1 = N<DateTimePicker>(tabPage2, "dateTimePicker1", 100, 10, 150, 23, null);
            label5 = N<Label>(tabPage2, "label5", 255, 13, 30, 20, "～");
            dateTimePicker2 = N<DateTimePicker>(tabPage2, "dateTimePicker2", 290, 10, 150, 23, null);
            dateTimePicker2.ValueChanged += dateTimePicker2_ValueChanged;

            radioButton1 = N<RadioButton>(tabPage3, "radioButton1", 10, 10, 120, 23, "月で");
            checkBox1 = N<CheckBox>(tabPage3, "checkBox1", 140, 10, 80, 23, "今月");
            checkBox2 = N<CheckBox>(tabPage3, "checkBox2", 230, 10, 80, 23, "来月");
            radioButton2 = N<RadioButton>(tabPage3, "radioButton2", 10, 40, 120, 23, "今日から");
            numericUpDown1 = N<NumericUpDown>(tabPage3, "numericUpDown1", 140, 40, 60, 23, null);
            label7 = N<Label>(tabPage3, "label7", 205, 43, 60, 20, "週間");
            radioButton3 = N<RadioButton>(tabPage3, "radioButton3", 10, 70, 120, 23, "指定の月");
            numericUpDown2 = N<NumericUpDown>(tabPage3, "numericUpDown2", 140, 70, 60, 23, null);
            label25 = N<Label>(tabPage3, "label25", 205, 73, 60, 20, "月");
            numericUpDown2.Minimum = 1;
            numericUpDown2.Maximum = 12;
            radioButton1.Checked = true;

            label26 = N<Label>(tabPage4, "label26", 10, 13, 85, 20, "期間");
            dateTimePicker4 = N<DateTimePicker>(tabPage4, "dateTimePicker4", 100, 10, 150, 23, null);
            label27 = N<Label>(tabPage4, "label27", 255, 13, 30, 20, "～");
            dateTimePicker3 = N<DateTimePicker>(tabPage4, "dateTimePicker3", 290, 10, 150, 23, null);
            label28 = N<Label>(tabPage4, "label28", 10, 43, 85, 20, "部門");
            chkList_履歴部門 = N<CheckedListBox>(tabPage4, "chkList_履歴部門", 100, 40, 340, 180, null);

            label29 = N<Label>(tabPage5, "label29", 10, 13, 85, 20, "ランク1");
            combo_Rank1 = N<ComboBox>(tabPage5, "combo_Rank1", 100, 10, 250, 23, null);
            label30 = N<Label>(tabPage5, "label30", 10, 43, 85, 20, "ランク2");
            combo_Rank2 = N<ComboBox>(tabPage5, "combo_Rank2", 100, 40, 250, 23, null);
            RBtn_Rank_AND = N<RadioButton>(tabPage5, "RBtn_Rank_AND", 100, 70, 80, 23, "AND");
            RBtn_Rank_OR = N<RadioButton>(tabPage5, "RBtn_Rank_OR", 190, 70, 80, 23, "OR");

            label31 = N<Label>(tabPage9, "label31", 10, 13, 85, 20, "主担当");
            combo_主担当 = N<ComboBox>(tabPage9, "combo_主担当", 100, 10, 250, 23, null);

            groupBox1 = N<GroupBox>(tabPage6, "groupBox1", 10, 10, 660, 100, "アイコン");
            Btn_POPUP_ICON01 = B(groupBox1, "Btn_POPUP_ICON01", 10, 20, 70, 70, "1", Btn_POPUP_ICON01_ClickButtonArea);
            Btn_POPUP_ICON02 = B(groupBox1, "Btn_POPUP_ICON02", 90, 20, 70, 70, "2", Btn_POPUP_ICON02_ClickButtonArea);
            Btn_POPUP_ICON03 = B(groupBox1, "Btn_POPUP_ICON03", 170, 20, 70, 70, "3", Btn_POPUP_ICON03_ClickButtonArea);
            Btn_POPUP_ICON04 = B(groupBox1, "Btn_POPUP_ICON04", 250, 20, 70, 70, "4", Btn_POPUP_ICON04_ClickButtonArea);
            Btn_POPUP_ICON05 = B(groupBox1, "Btn_POPUP_ICON05", 330, 20, 70, 70, "5", Btn_POPUP_ICON05_ClickButtonArea);
            Btn_POPUP_ICON06 = B(groupBox1, "Btn_POPUP_ICON06", 410, 20, 70, 70, "6", Btn_POPUP_ICON06_ClickButtonArea);
            Btn_POPUP_ICON07 = B(groupBox1, "Btn_POPUP_ICON07", 490, 20, 70, 70, "7", Btn_POPUP_ICON07_ClickButtonArea);
            Btn_POPUP_ICON08 = B(groupBox1, "Btn_POPUP_ICON08", 570, 20, 70, 70, "8", Btn_POPUP_ICON08_ClickButtonArea);
            label_POPUO_ID = N<Label>(tabPage6, "label_POPUO_ID", 10, 120, 100, 20, "");

            label_Custom01 = N<Label>(tabPage7, "label_Custom01", 10, 13, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom01 = N<ComboBox>(tabPage7, "combo_custom01", 105, 10, 250, 23, null);
            label_Custom02 = N<Label>(tabPage7, "label_Custom02", 10, 45, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom02 = N<ComboBox>(tabPage7, "combo_custom02", 105, 42, 250, 23, null);
            label_Custom03 = N<Label>(tabPage7, "label_Custom03", 10, 77, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom03 = N<ComboBox>(tabPage7, "combo_custom03", 105, 74, 250, 23, null);
            label_Custom04 = N<Label>(tabPage7, "label_Custom04", 10, 109, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom04 = N<ComboBox>(tabPage7, "combo_custom04", 105, 106, 250, 23, null);
            label_Custom05 = N<Label>(tabPage7, "label_Custom05", 10, 141, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom05 = N<ComboBox>(tabPage7, "combo_custom05", 105, 138, 250, 23, null);
            label_Custom06 = N<Label>(tabPage7, "label_Custom06", 370, 13, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom06 = N<ComboBox>(tabPage7, "combo_custom06", 465, 10, 250, 23, null);
            label_Custom07 = N<Label>(tabPage7, "label_Custom07", 370, 45, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom07 = N<ComboBox>(tabPage7, "combo_custom07", 465, 42, 250, 23, null);
            label_Custom08 = N<Label>(tabPage7, "label_Custom08", 370, 77, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom08 = N<ComboBox>(tabPage7, "combo_custom08", 465, 74, 250, 23, null);
            label_Custom09 = N<Label>(tabPage7, "label_Custom09", 370, 109, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom09 = N<ComboBox>(tabPage7, "combo_custom09", 465, 106, 250, 23, null);

            label42 = N<Label>(tabPage8, "label42", 10, 13, 90, 20, "血液型");
            combo_血液型 = N<ComboBox>(tabPage8, "combo_血液型", 105, 10, 250, 23, null);
            label32 = N<Label>(tabPage8, "label32", 10, 45, 90, 20, "出身地");
            combo_出身地 = N<ComboBox>(tabPage8, "combo_出身地", 105, 42, 250, 23, null);
            label33 = N<Label>(tabPage8, "label33", 10, 77, 90, 20, "来店理由");
            combo_来店理由 = N<ComboBox>(tabPage8, "combo_来店理由", 105, 74, 250, 23, null);
            label34 = N<Label>(tabPage8, "label34", 10, 109, 90, 20, "アレルギー");
            combo_アレルギー = N<ComboBox>(tabPage8, "combo_アレルギー", 105, 106, 250, 23, null);
            label35 = N<Label>(tabPage8, "label35", 10, 141, 90, 20, "家族構成");
            combo_家族構成 = N<ComboBox>(tabPage8, "combo_家族構成", 105, 138, 250, 23, null);
            label36 = N<Label>(tabPage8, "label36", 10, 173, 90, 20, "趣味");
            combo_趣味 = N<ComboBox>(tabPage8, "combo_趣味", 105, 170, 250, 23, null);
            label43 = N<Label>(tabPage8, "label43", 370, 13, 90, 20, "子供");
            combo_子供 = N<ComboBox>(tabPage8, "combo_子供", 465, 10, 250, 23, null);
            label37 = N<Label>(tabPage8, "label37", 370, 45, 90, 20, "好きな有名人");
            combo_好有名人 = N<ComboBox>(tabPage8, "combo_好有名人", 465, 42, 250, 23, null);
            label38 = N<Label>(tabPage8, "label38", 370, 77, 90, 20, "好きな話題");
            combo_好話題 = N<ComboBox>(tabPage8, "combo_好話題", 465, 74, 250, 23, null);
            label39 = N<Label>(tabPage8, "label39", 370, 109, 90, 20, "雰囲気");
            combo_雰囲気 = N<ComboBox>(tabPage8, "combo_雰囲気", 465, 106, 250, 23, null);
            label40 = N<Label>(tabPage8, "label40", 370, 141, 90, 20, "口数");
            combo_口数 = N<ComboBox>(tabPage8, "combo_口数", 465, 138, 250, 23, null);
            label41 = N<Label>(tabPage8, "label41", 370, 173, 90, 20, "職業");
            combo_職業 = N<ComboBox>(tabPage8, "combo_職業", 465, 170, 250, 23, null);

            Btn_選択削除 = B(tabPage10, "Btn_選択削除", 1000, 120, 140, 60, "完全に削除", Btn_選択削除_ClickButtonArea);

            // 検索結果
            listView_User = N<ListView>(this, "listView_User", 10, 315, 1160, 368, null);
            listView_User.View = View.Details;
            listView_User.FullRowSelect = true;
            listView_User.MultiSelect = false;
            columnHeader1 = listView_User.Columns.Add("店舗", 75);
            columnHeader2 = listView_User.Columns.Add("顧客ID", 75);
            columnHeader3 = listView_User.Columns.Add("氏名", 75);
            columnHeader4 = listView_User.Columns.Add("シメイ", 75);
            columnHeader5 = listView_User.Columns.Add("電話1", 75);
            columnHeader6 = listView_User.Columns.Add("電話2", 75);
            columnHeader7 = listView_User.Columns.Add("メール", 75);
            columnHeader8 = listView_User.Columns.Add("DM", 75);
            columnHeader9 = listView_User.Columns.Add("性別", 75);
            columnHeader10 = listView_User.Columns.Add("年齢", 75);
            columnHeader11 = listView_User.Columns.Add("生年月日", 75);
            columnHeader12 = listView_User.Columns.Add("前回DM", 75);
            columnHeader13 = listView_User.Columns.Add("最終来店", 75);
            columnHeader14 = listView_User.Columns.Add("初来店", 75);
            columnHeader15 = listView_User.Columns.Add("主担当", 75);
            listView_User.Click += listView_User_Click;
            listView_User.DoubleClick += listView_User_DoubleClick;
            listView_User.SelectedIndexChanged += listView_User_SelectedIndexChanged;

            // カナ入力パネル（や行・わ行の空きは欠番）
            panel_カナ = N<Panel>(this, "panel_カナ", 273, 172, 290, 500, null);
            panel_カナ.Visible = false;
            cButton1 = B(panel_カナ, "cButton1", 5, 5, 52, 40, "あ", CButton_カナ共通_ClickButtonArea);
            cButton2 = B(panel_カナ, "cButton2", 61, 5, 52, 40, "い", CButton_カナ共通_ClickButtonArea);
            cButton3 = B(panel_カナ, "cButton3", 117, 5, 52, 40, "う", CButton_カナ共通_ClickButtonArea);
            cButton4 = B(panel_カナ, "cButton4", 173, 5, 52, 40, "え", CButton_カナ共通_ClickButtonArea);
            cButton5 = B(panel_カナ, "cButton5", 229, 5, 52, 40, "お", CButton_カナ共通_ClickButtonArea);
            cButton6 = B(panel_カナ, "cButton6", 5, 50, 52, 40, "か", CButton_カナ共通_ClickButtonArea);
            cButton7 = B(panel_カナ, "cButton7", 61, 50, 52, 40, "き", CButton_カナ共通_ClickButtonArea);
            cButton8 = B(panel_カナ, "cButton8", 117, 50, 52, 40, "く", CButton_カナ共通_ClickButtonArea);
            cButton9 = B(panel_カナ, "cButton9", 173, 50, 52, 40, "け", CButton_カナ共通_ClickButtonArea);
            cButton10 = B(panel_カナ, "cButton10", 229, 50, 52, 40, "こ", CButton_カナ共通_ClickButtonArea);
            cButton11 = B(panel_カナ, "cButton11", 5, 95, 52, 40, "さ", CButton_カナ共通_ClickButtonArea);
            cButton12 = B(panel_カナ, "cButton12", 61, 95, 52, 40, "し", CButton_カナ共通_ClickButtonArea);
            cButton13 = B(panel_カナ, "cButton13", 117, 95, 52, 40, "す", CButton_カナ共通_ClickButtonArea);
            cButton14 = B(panel_カナ, "cButton14", 173, 95, 52, 40, "せ", CButton_カナ共通_ClickButtonArea);
            cButton15 = B(panel_カナ, "cButton15", 229, 95, 52, 40, "そ", CButton_カナ共通_ClickButtonArea);
            cButton16 = B(panel_カナ, "cButton16", 5, 140, 52, 40, "た", CButton_カナ共通_ClickButtonArea);
            cButton17 = B(panel_カナ, "cButton17", 61, 140, 52, 40, "ち", CButton_カナ共通_ClickButtonArea);
            cButton18 = B(panel_カナ, "cButton18", 117, 140, 52, 40, "つ", CButton_カナ共通_ClickButtonArea);
            cButton19 = B(panel_カナ, "cButton19", 173, 140, 52, 40, "て", CButton_カナ共通_ClickButtonArea);
            cButton20 = B(panel_カナ, "cButton20", 229, 140, 52, 40, "と", CButton_カナ共通_ClickButtonArea);
            cButton21 = B(panel_カナ, "cButton21", 5, 185, 52, 40, "な", CButton_カナ共通_ClickButtonArea);
            cButton22 = B(panel_カナ, "cButton22", 61, 185, 52, 40, "に", CButton_カナ共通_ClickButtonArea);
            cButton23 = B(panel_カナ, "cButton23", 117, 185, 52, 40, "ぬ", CButton_カナ共通_ClickButtonArea);
            cButton24 = B(panel_カナ, "cButton24", 173, 185, 52, 40, "ね", CButton_カナ共通_ClickButtonArea);
            cButton25 = B(panel_カナ, "cButton25", 229, 185, 52, 40, "の", CButton_カナ共通_ClickButtonArea);
            cButton26 = B(panel_カナ, "cButton26", 5, 230, 52, 40, "は", CButton_カナ共通_ClickButtonArea);
            cButton27 = B(panel_カナ, "cButton27", 61, 230, 52, 40, "ひ", CButton_カナ共通_ClickButtonArea);
            cButton28 = B(panel_カナ, "cButton28", 117, 230, 52, 40, "ふ", CButton_カナ共通_ClickButtonArea);
            cButton29 = B(panel_カナ, "cButton29", 173, 230, 52, 40, "へ", CButton_カナ共通_ClickButtonArea);
            cButton30 = B(panel_カナ, "cButton30", 229, 230, 52, 40, "ほ", CButton_カナ共通_ClickButtonArea);
            cButton31 = B(panel_カナ, "cButton31", 5, 275, 52, 40, "ま", CButton_カナ共通_ClickButtonArea);
            cButton32 = B(panel_カナ, "cButton32", 61, 275, 52, 40, "み", CButton_カナ共通_ClickButtonArea);
            cButton33 = B(panel_カナ, "cButton33", 117, 275, 52, 40, "む", CButton_カナ共通_ClickButtonArea);
            cButton34 = B(panel_カナ, "cButton34", 173, 275, 52, 40, "め", CButton_カナ共通_ClickButtonArea);
            cButton35 = B(panel_カナ, "cButton35", 229, 275, 52, 40, "も", CButton_カナ共通_ClickButtonArea);
            cButton36 = B(panel_カナ, "cButton36", 5, 320, 52, 40, "や", CButton_カナ共通_ClickButtonArea);
            cButton38 = B(panel_カナ, "cButton38", 117, 320, 52, 40, "ゆ", CButton_カナ共通_ClickButtonArea);
            cButton40 = B(panel_カナ, "cButton40", 229, 320, 52, 40, "よ", CButton_カナ共通_ClickButtonArea);
            cButton41 = B(panel_カナ, "cButton41", 5, 365, 52, 40, "ら", CButton_カナ共通_ClickButtonArea);
            cButton42 = B(panel_カナ, "cButton42", 61, 365, 52, 40, "り", CButton_カナ共通_ClickButtonArea);
            cButton43 = B(panel_カナ, "cButton43", 117, 365, 52, 40, "る", CButton_カナ共通_ClickButtonArea);
            cButton44 = B(panel_カナ, "cButton44", 173, 365, 52, 40, "れ", CButton_カナ共通_ClickButtonArea);
            cButton45 = B(panel_カナ, "cButton45", 229, 365, 52, 40, "ろ", CButton_カナ共通_ClickButtonArea);
            cButton46 = B(panel_カナ, "cButton46", 5, 410, 52, 40, "わ", CButton_カナ共通_ClickButtonArea);
            cButton48 = B(panel_カナ, "cButton48", 117, 410, 52, 40, "を", CButton_カナ共通_ClickButtonArea);
            cButton50 = B(panel_カナ, "cButton50", 229, 410, 52, 40, "ん", CButton_カナ共通_ClickButtonArea);
            Btn_panel_カナ閉じる = B(panel_カナ, "Btn_panel_カナ閉じる", 5, 455, 276, 40, "閉じる", Btn_panel_カナ閉じる_ClickButtonArea);
        }

        // 名前・位置・大きさ・文字を決めて親に載せる
        T N<T>(Control p, string name, int x, int y, int w, int h, string text) where T : Control, new()
        {
            T c = new T();
            c.Name = name;
            c.Location = new Point(x, y);
            c.Size = new Size(w, h);
            if (text != null) c.Text = text;
            p.Controls.Add(c);
            return c;
        }

        CButton B(Control p, string name, int x, int y, int w, int h, string text, CButton.ClickButtonAreaEventHandler click)
        {
            CButton b = N<CButton>(p, name, x, y, w, h, text);
            b.ClickButtonArea += click;
            return b;
        }
    }
}
