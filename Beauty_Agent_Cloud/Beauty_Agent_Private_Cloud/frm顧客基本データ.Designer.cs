using System.Drawing;
using System.Windows.Forms;
using CButtonLib;

namespace Beauty_Agent_Private_Cloud
{
    partial class frm顧客基本データ
    {
        private CButton Btn_ID検索;

        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            imageList1 = new ImageList(components);
            dlg_Open = new OpenFileDialog();
            dlg_Open.Multiselect = true;
            dlg_Open.Filter = "JPEG|*.jpg";
            ClientSize = new Size(1180, 760);
            Name = "frm顧客基本データ";
            Text = "顧客基本データ";
            KeyPreview = true;
            Load += frm顧客基本データ_Load;
            Shown += frm顧客基本データ_Shown;
            KeyPress += frm顧客基本データ_KeyPress;
            PreviewKeyDown += frm顧客基本データ_PreviewKeyDown;

            // ヘッダ・フッタ
            Panel_Header = N<Panel>(this, "Panel_Header", 0, 0, 1180, 44, null);
            Panel_Footer = N<Panel>(this, "Panel_Footer", 0, 688, 1180, 72, null);
            Label_Title = N<Label>(Panel_Header, "Label_Title", 10, 12, 300, 22, "顧客基本データ");
            label2 = N<Label>(Panel_Header, "label2", 320, 12, 400, 22, "お客様の基本情報");
            Btn_ヘルプ = B(Panel_Header, "Btn_ヘルプ", 1060, 2, 56, 40, "？", Btn_ヘルプ_ClickButtonArea);
            Btn_閉じる = B(Panel_Header, "Btn_閉じる", 1120, 2, 56, 40, "閉じる", Btn_閉じる_ClickButtonArea);
            Panel_Header.Paint += Panel_Header_Paint;
            Panel_Header.MouseDown += Panel_Header_MouseDown;
            Panel_Header.MouseMove += Panel_Header_MouseMove;
            Panel_Footer.Paint += Panel_Footer_Paint;
            Btn_新規 = B(Panel_Footer, "Btn_新規", 10, 4, 84, 64, "新規", Btn_新規_ClickButtonArea);
            Btn_顧客検索 = B(Panel_Footer, "Btn_顧客検索", 100, 4, 84, 64, "顧客検索", Btn_顧客検索_ClickButtonArea);
            Btn_保存 = B(Panel_Footer, "Btn_保存", 190, 4, 84, 64, "保存", Btn_保存_ClickButtonArea);
            Btn_削除 = B(Panel_Footer, "Btn_削除", 280, 4, 84, 64, "削除", Btn_削除_ClickButtonArea);
            Btn_印刷 = B(Panel_Footer, "Btn_印刷", 370, 4, 84, 64, "印刷", Btn_印刷_ClickButtonArea);
            Btn_施術カルテ = B(Panel_Footer, "Btn_施術カルテ", 460, 4, 84, 64, "施術カルテ", Btn_施術カルテ_ClickButtonArea);
            Btn_受付 = B(Panel_Footer, "Btn_受付", 550, 4, 84, 64, "受付", Btn_受付_ClickButtonArea);
            Btn_会計 = B(Panel_Footer, "Btn_会計", 640, 4, 84, 64, "会計", Btn_会計_ClickButtonArea);

            // 左側：基本情報
            label1 = N<Label>(this, "label1", 10, 55, 85, 20, "顧客ID");
            txt_USER_ID = N<TextBox>(this, "txt_USER_ID", 100, 52, 100, 23, null);
            txt_USER_ID.TextChanged += txt_USER_ID_TextChanged;
            Btn_ID検索 = B(this, "Btn_ID検索", 205, 50, 60, 27, "呼出", Btn_ID検索_ClickButtonArea);
            chk_仮登録FLG = N<CheckBox>(this, "chk_仮登録FLG", 275, 52, 80, 23, "仮登録");
            chk_ゴミ箱FLG = N<CheckBox>(this, "chk_ゴミ箱FLG", 360, 52, 80, 23, "ゴミ箱");
            label3 = N<Label>(this, "label3", 10, 88, 85, 20, "フリガナ");
            txt_USER_NAME_KANA = N<TextBox>(this, "txt_USER_NAME_KANA", 100, 85, 360, 23, null);
            label4 = N<Label>(this, "label4", 10, 118, 85, 20, "氏名");
            txt_USER_NAME = N<TextBox>(this, "txt_USER_NAME", 100, 115, 360, 23, null);
            label41 = N<Label>(this, "label41", 10, 148, 85, 20, "会員BCD");
            txt_USER_BCD = N<TextBox>(this, "txt_USER_BCD", 100, 145, 200, 23, null);
            Btn_BCD生成 = N<Button>(this, "Btn_BCD生成", 305, 144, 90, 25, "BCD生成");
            Btn_ヘルプBCD = N<Button>(this, "Btn_ヘルプBCD", 400, 144, 25, 25, "?");
            Btn_BCD生成.Click += Btn_BCD生成_Click;
            Btn_ヘルプBCD.Click += Btn_BCDヘルプ_Click;
            label5 = N<Label>(this, "label5", 10, 178, 85, 20, "郵便番号");
            txt_ZipCode = N<MaskedTextBox>(this, "txt_ZipCode", 100, 175, 100, 23, null);
            Btn_住所検索 = B(this, "Btn_住所検索", 205, 173, 80, 27, "住所検索", Btn_住所検索_ClickButtonArea);
            label6 = N<Label>(this, "label6", 10, 208, 85, 20, "住所1");
            txt_ADD1 = N<TextBox>(this, "txt_ADD1", 100, 205, 360, 23, null);
            label7 = N<Label>(this, "label7", 10, 238, 85, 20, "住所2");
            txt_ADD2 = N<TextBox>(this, "txt_ADD2", 100, 235, 360, 23, null);
            label8 = N<Label>(this, "label8", 10, 268, 85, 20, "電話1");
            txt_TEL1 = N<TextBox>(this, "txt_TEL1", 100, 265, 130, 23, null);
            label9 = N<Label>(this, "label9", 240, 268, 55, 20, "電話2");
            txt_TEL2 = N<TextBox>(this, "txt_TEL2", 300, 265, 160, 23, null);
            label23 = N<Label>(this, "label23", 10, 298, 85, 20, "FAX");
            txt_FAX = N<TextBox>(this, "txt_FAX", 100, 295, 130, 23, null);
            label10 = N<Label>(this, "label10", 240, 298, 55, 20, "メール");
            txt_MAIL = N<TextBox>(this, "txt_MAIL", 300, 295, 160, 23, null);
            label11 = N<Label>(this, "label11", 10, 328, 85, 20, "Skype");
            txt_Skype_ID = N<TextBox>(this, "txt_Skype_ID", 100, 325, 130, 23, null);
            label42 = N<Label>(this, "label42", 240, 328, 55, 20, "LINE");
            txt_LINE_ID = N<TextBox>(this, "txt_LINE_ID", 300, 325, 160, 23, null);
            chk_お知らせOK = N<CheckBox>(this, "chk_お知らせOK", 100, 355, 170, 23, "メールのお知らせOK");
            chk_お知らせ郵送OK = N<CheckBox>(this, "chk_お知らせ郵送OK", 280, 355, 170, 23, "郵送のお知らせOK");
            label24 = N<Label>(this, "label24", 10, 388, 85, 20, "所属店舗");
            combo_所属店舗 = N<ComboBox>(this, "combo_所属店舗", 100, 385, 300, 23, null);
            Btn_ヘルプ所属店 = N<Button>(this, "Btn_ヘルプ所属店", 405, 384, 25, 25, "?");
            Btn_ヘルプ所属店.Click += Btn_ヘルプ所属店_Click;
            label47 = N<Label>(this, "label47", 10, 418, 85, 20, "メイン画像");
            Pic_メイン画像 = N<PictureBox>(this, "Pic_メイン画像", 100, 415, 200, 150, null);
            Btn_メイン画層参照 = N<Button>(this, "Btn_メイン画層参照", 310, 415, 100, 27, "写真一覧");
            Btn_メイン画像クリア = N<Button>(this, "Btn_メイン画像クリア", 310, 447, 100, 27, "画像クリア");
            Btn_メイン画層参照.Click += Btn_メイン画層参照_Click;
            Btn_メイン画像クリア.Click += Btn_メイン画像クリア_Click;
            textBox1 = N<TextBox>(this, "textBox1", 310, 479, 100, 23, null);
            textBox1.Visible = false;

            // 右側：タブ（3番目の次＝写真）
            tabControl1 = N<TabControl>(this, "tabControl1", 480, 50, 690, 632, null);
            tabControl1.SelectedIndexChanged += tabControl1_SelectedIndexChanged;
            tabPage1 = N<TabPage>(tabControl1, "tabPage1", 0, 0, 682, 604, "基本情報");
            tabPage2 = N<TabPage>(tabControl1, "tabPage2", 0, 0, 682, 604, "個人情報");
            tabPage3 = N<TabPage>(tabControl1, "tabPage3", 0, 0, 682, 604, "カスタム");
            tabPage5 = N<TabPage>(tabControl1, "tabPage5", 0, 0, 682, 604, "写真");
            tabPage6 = N<TabPage>(tabControl1, "tabPage6", 0, 0, 682, 604, "ポップアップ");
            tabPage7 = N<TabPage>(tabControl1, "tabPage7", 0, 0, 682, 604, "来店履歴");
            tabPage8 = N<TabPage>(tabControl1, "tabPage8", 0, 0, 682, 604, "施術履歴");
            tabPage9 = N<TabPage>(tabControl1, "tabPage9", 0, 0, 682, 604, "紹介履歴");

            // 基本情報
            label59 = N<Label>(tabPage1, "label59", 10, 13, 85, 20, "生年月日");
            txt_生年月日 = N<TextBox>(tabPage1, "txt_生年月日", 100, 10, 120, 23, null);
            label12 = N<Label>(tabPage1, "label12", 10, 43, 85, 20, "年号");
            combo_年号 = N<ComboBox>(tabPage1, "combo_年号", 100, 40, 100, 23, null);
            label43 = N<Label>(tabPage1, "label43", 210, 43, 40, 20, "生年");
            spin_生年 = N<NumericUpDown>(tabPage1, "spin_生年", 255, 40, 80, 23, null);
            spin_生年.Maximum = 9999;
            label13 = N<Label>(tabPage1, "label13", 10, 73, 85, 20, "誕生月");
            combo_生年月 = N<ComboBox>(tabPage1, "combo_生年月", 100, 70, 60, 23, null);
            label14 = N<Label>(tabPage1, "label14", 170, 73, 40, 20, "日");
            combo_生年日 = N<ComboBox>(tabPage1, "combo_生年日", 215, 70, 60, 23, null);
            label15 = N<Label>(tabPage1, "label15", 10, 103, 85, 20, "性別");
            combo_性別 = N<ComboBox>(tabPage1, "combo_性別", 100, 100, 100, 23, null);
            label16 = N<Label>(tabPage1, "label16", 210, 103, 40, 20, "年齢");
            txt_年齢 = N<TextBox>(tabPage1, "txt_年齢", 255, 100, 60, 23, null);
            label17 = N<Label>(tabPage1, "label17", 320, 103, 30, 20, "歳");
            label18 = N<Label>(tabPage1, "label18", 10, 133, 85, 20, "ランク1");
            combo_Rank1 = N<ComboBox>(tabPage1, "combo_Rank1", 100, 130, 250, 23, null);
            label19 = N<Label>(tabPage1, "label19", 10, 163, 85, 20, "ランク2");
            combo_Rank2 = N<ComboBox>(tabPage1, "combo_Rank2", 100, 160, 250, 23, null);
            label20 = N<Label>(tabPage1, "label20", 10, 193, 85, 20, "主担当");
            combo_主担当 = N<ComboBox>(tabPage1, "combo_主担当", 100, 190, 250, 23, null);
            label21 = N<Label>(tabPage1, "label21", 10, 223, 85, 20, "副担当");
            combo_副担当 = N<ComboBox>(tabPage1, "combo_副担当", 100, 220, 250, 23, null);
            label22 = N<Label>(tabPage1, "label22", 10, 253, 85, 20, "紹介者");
            txt_紹介者ID = N<TextBox>(tabPage1, "txt_紹介者ID", 100, 250, 60, 23, null);
            Btn_紹介者検索 = N<Button>(tabPage1, "Btn_紹介者検索", 165, 249, 60, 25, "検索");
            Btn_紹介者検索.Click += Btn_紹介者検索_Click;
            txt_紹介者名 = N<TextBox>(tabPage1, "txt_紹介者名", 230, 250, 200, 23, null);
            label44 = N<Label>(tabPage1, "label44", 10, 290, 150, 20, "");
            label45 = N<Label>(tabPage1, "label45", 170, 290, 150, 20, "");
            label46 = N<Label>(tabPage1, "label46", 330, 290, 150, 20, "");
            label60 = N<Label>(tabPage1, "label60", 490, 290, 150, 20, "");
            label63 = N<Label>(tabPage1, "label63", 10, 315, 150, 20, "");
            label64 = N<Label>(tabPage1, "label64", 170, 315, 150, 20, "");
            label65 = N<Label>(tabPage1, "label65", 330, 315, 150, 20, "");
            label67 = N<Label>(tabPage1, "label67", 490, 315, 150, 20, "");

            // 個人情報
            label25 = N<Label>(tabPage2, "label25", 10, 13, 90, 20, "職業");
            combo_職業 = N<ComboBox>(tabPage2, "combo_職業", 105, 10, 160, 23, null);
            Btn_Combo_Add_1 = C(tabPage2, "Btn_Combo_Add_1", 270, 9, "＋", "combo_職業", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_Combo_Edit_1 = C(tabPage2, "Btn_Combo_Edit_1", 302, 9, "…", "combo_職業", Btn_Combo_Edit_共通_ClickButtonArea);
            label26 = N<Label>(tabPage2, "label26", 10, 45, 90, 20, "口数");
            combo_口数 = N<ComboBox>(tabPage2, "combo_口数", 105, 42, 160, 23, null);
            Btn_Combo_Add_2 = C(tabPage2, "Btn_Combo_Add_2", 270, 41, "＋", "combo_口数", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_Combo_Edit_2 = C(tabPage2, "Btn_Combo_Edit_2", 302, 41, "…", "combo_口数", Btn_Combo_Edit_共通_ClickButtonArea);
            label27 = N<Label>(tabPage2, "label27", 10, 77, 90, 20, "好きな話題");
            combo_好話題 = N<ComboBox>(tabPage2, "combo_好話題", 105, 74, 160, 23, null);
            Btn_Combo_Add_3 = C(tabPage2, "Btn_Combo_Add_3", 270, 73, "＋", "combo_好話題", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_Combo_Edit_3 = C(tabPage2, "Btn_Combo_Edit_3", 302, 73, "…", "combo_好話題", Btn_Combo_Edit_共通_ClickButtonArea);
            label28 = N<Label>(tabPage2, "label28", 10, 109, 90, 20, "雰囲気");
            combo_雰囲気 = N<ComboBox>(tabPage2, "combo_雰囲気", 105, 106, 160, 23, null);
            Btn_Combo_Add_4 = C(tabPage2, "Btn_Combo_Add_4", 270, 105, "＋", "combo_雰囲気", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_Combo_Edit_4 = C(tabPage2, "Btn_Combo_Edit_4", 302, 105, "…", "combo_雰囲気", Btn_Combo_Edit_共通_ClickButtonArea);
            label29 = N<Label>(tabPage2, "label29", 10, 141, 90, 20, "子供");
            combo_子供 = N<ComboBox>(tabPage2, "combo_子供", 105, 138, 160, 23, null);
            Btn_Combo_Add_5 = C(tabPage2, "Btn_Combo_Add_5", 270, 137, "＋", "combo_子供", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_Combo_Edit_5 = C(tabPage2, "Btn_Combo_Edit_5", 302, 137, "…", "combo_子供", Btn_Combo_Edit_共通_ClickButtonArea);
            label30 = N<Label>(tabPage2, "label30", 10, 173, 90, 20, "好きな有名人");
            combo_好有名人 = N<ComboBox>(tabPage2, "combo_好有名人", 105, 170, 160, 23, null);
            Btn_Combo_Add_6 = C(tabPage2, "Btn_Combo_Add_6", 270, 169, "＋", "combo_好有名人", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_Combo_Edit_6 = C(tabPage2, "Btn_Combo_Edit_6", 302, 169, "…", "combo_好有名人", Btn_Combo_Edit_共通_ClickButtonArea);
            label31 = N<Label>(tabPage2, "label31", 10, 205, 90, 20, "血液型");
            combo_血液型 = N<ComboBox>(tabPage2, "combo_血液型", 105, 202, 160, 23, null);
            Btn_Combo_Add_7 = C(tabPage2, "Btn_Combo_Add_7", 270, 201, "＋", "combo_血液型", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_Combo_Edit_7 = C(tabPage2, "Btn_Combo_Edit_7", 302, 201, "…", "combo_血液型", Btn_Combo_Edit_共通_ClickButtonArea);
            label32 = N<Label>(tabPage2, "label32", 10, 237, 90, 20, "出身地");
            combo_出身地 = N<ComboBox>(tabPage2, "combo_出身地", 105, 234, 160, 23, null);
            Btn_Combo_Add_8 = C(tabPage2, "Btn_Combo_Add_8", 270, 233, "＋", "combo_出身地", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_Combo_Edit_8 = C(tabPage2, "Btn_Combo_Edit_8", 302, 233, "…", "combo_出身地", Btn_Combo_Edit_共通_ClickButtonArea);
            label33 = N<Label>(tabPage2, "label33", 345, 13, 90, 20, "来店理由");
            combo_来店理由 = N<ComboBox>(tabPage2, "combo_来店理由", 440, 10, 160, 23, null);
            Btn_Combo_Add_9 = C(tabPage2, "Btn_Combo_Add_9", 605, 9, "＋", "combo_来店理由", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_Combo_Edit_9 = C(tabPage2, "Btn_Combo_Edit_9", 637, 9, "…", "combo_来店理由", Btn_Combo_Edit_共通_ClickButtonArea);
            label34 = N<Label>(tabPage2, "label34", 345, 45, 90, 20, "アレルギー");
            combo_アレルギー = N<ComboBox>(tabPage2, "combo_アレルギー", 440, 42, 160, 23, null);
            Btn_Combo_Add_10 = C(tabPage2, "Btn_Combo_Add_10", 605, 41, "＋", "combo_アレルギー", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_Combo_Edit_10 = C(tabPage2, "Btn_Combo_Edit_10", 637, 41, "…", "combo_アレルギー", Btn_Combo_Edit_共通_ClickButtonArea);
            label35 = N<Label>(tabPage2, "label35", 345, 77, 90, 20, "家族構成");
            combo_家族構成 = N<ComboBox>(tabPage2, "combo_家族構成", 440, 74, 160, 23, null);
            Btn_Combo_Add_11 = C(tabPage2, "Btn_Combo_Add_11", 605, 73, "＋", "combo_家族構成", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_Combo_Edit_11 = C(tabPage2, "Btn_Combo_Edit_11", 637, 73, "…", "combo_家族構成", Btn_Combo_Edit_共通_ClickButtonArea);
            label36 = N<Label>(tabPage2, "label36", 345, 109, 90, 20, "趣味");
            combo_趣味 = N<ComboBox>(tabPage2, "combo_趣味", 440, 106, 160, 23, null);
            Btn_Combo_Add_12 = C(tabPage2, "Btn_Combo_Add_12", 605, 105, "＋", "combo_趣味", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_Combo_Edit_12 = C(tabPage2, "Btn_Combo_Edit_12", 637, 105, "…", "combo_趣味", Btn_Combo_Edit_共通_ClickButtonArea);
            label37 = N<Label>(tabPage2, "label37", 345, 141, 90, 20, "苦手");
            combo_苦手 = N<ComboBox>(tabPage2, "combo_苦手", 440, 138, 160, 23, null);
            Btn_Combo_Add_13 = C(tabPage2, "Btn_Combo_Add_13", 605, 137, "＋", "combo_苦手", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_Combo_Edit_13 = C(tabPage2, "Btn_Combo_Edit_13", 637, 137, "…", "combo_苦手", Btn_Combo_Edit_共通_ClickButtonArea);
            label38 = N<Label>(tabPage2, "label38", 345, 173, 90, 20, "習い事");
            combo_習事 = N<ComboBox>(tabPage2, "combo_習事", 440, 170, 160, 23, null);
            Btn_Combo_Add_14 = C(tabPage2, "Btn_Combo_Add_14", 605, 169, "＋", "combo_習事", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_Combo_Edit_14 = C(tabPage2, "Btn_Combo_Edit_14", 637, 169, "…", "combo_習事", Btn_Combo_Edit_共通_ClickButtonArea);
            label39 = N<Label>(tabPage2, "label39", 345, 205, 90, 20, "学校");
            combo_学校 = N<ComboBox>(tabPage2, "combo_学校", 440, 202, 160, 23, null);
            Btn_Combo_Add_15 = C(tabPage2, "Btn_Combo_Add_15", 605, 201, "＋", "combo_学校", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_Combo_Edit_15 = C(tabPage2, "Btn_Combo_Edit_15", 637, 201, "…", "combo_学校", Btn_Combo_Edit_共通_ClickButtonArea);
            label40 = N<Label>(tabPage2, "label40", 345, 237, 90, 20, "ペット");
            combo_ペット = N<ComboBox>(tabPage2, "combo_ペット", 440, 234, 160, 23, null);
            Btn_Combo_Add_16 = C(tabPage2, "Btn_Combo_Add_16", 605, 233, "＋", "combo_ペット", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_Combo_Edit_16 = C(tabPage2, "Btn_Combo_Edit_16", 637, 233, "…", "combo_ペット", Btn_Combo_Edit_共通_ClickButtonArea);
            label57 = N<Label>(tabPage2, "label57", 10, 273, 90, 20, "備考");
            txt_備考 = N<TextBox>(tabPage2, "txt_備考", 105, 270, 490, 120, null);
            txt_備考.Multiline = true;
            Btn_Combo_Add_17 = C(tabPage2, "Btn_Combo_Add_17", 600, 269, "＋", "txt_備考", Btn_TextBox_Add_共通_ClickButtonArea);
            cButton32 = C(tabPage2, "cButton32", 632, 269, "…", "txt_備考", Btn_Combo_Edit_共通_ClickButtonArea);

            // カスタム項目（項目名はダブルクリックで編集）
            label_Custom01 = N<Label>(tabPage3, "label_Custom01", 10, 13, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom01 = N<ComboBox>(tabPage3, "combo_custom01", 105, 10, 160, 23, null);
            Btn_ComboEtc_Add_1 = C(tabPage3, "Btn_ComboEtc_Add_1", 270, 9, "＋", "combo_custom01", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_ComboEtc_Edit_1 = C(tabPage3, "Btn_ComboEtc_Edit_1", 302, 9, "…", "combo_custom01", Btn_Combo_Edit_共通_ClickButtonArea);
            label_Custom01.DoubleClick += label_Custom_共通_DoubleClick;
            label_Custom02 = N<Label>(tabPage3, "label_Custom02", 10, 45, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom02 = N<ComboBox>(tabPage3, "combo_custom02", 105, 42, 160, 23, null);
            Btn_ComboEtc_Add_2 = C(tabPage3, "Btn_ComboEtc_Add_2", 270, 41, "＋", "combo_custom02", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_ComboEtc_Edit_2 = C(tabPage3, "Btn_ComboEtc_Edit_2", 302, 41, "…", "combo_custom02", Btn_Combo_Edit_共通_ClickButtonArea);
            label_Custom02.DoubleClick += label_Custom_共通_DoubleClick;
            label_Custom03 = N<Label>(tabPage3, "label_Custom03", 10, 77, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom03 = N<ComboBox>(tabPage3, "combo_custom03", 105, 74, 160, 23, null);
            Btn_ComboEtc_Add_3 = C(tabPage3, "Btn_ComboEtc_Add_3", 270, 73, "＋", "combo_custom03", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_ComboEtc_Edit_3 = C(tabPage3, "Btn_ComboEtc_Edit_3", 302, 73, "…", "combo_custom03", Btn_Combo_Edit_共通_ClickButtonArea);
            label_Custom03.DoubleClick += label_Custom_共通_DoubleClick;
            label_Custom04 = N<Label>(tabPage3, "label_Custom04", 10, 109, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom04 = N<ComboBox>(tabPage3, "combo_custom04", 105, 106, 160, 23, null);
            Btn_ComboEtc_Add_4 = C(tabPage3, "Btn_ComboEtc_Add_4", 270, 105, "＋", "combo_custom04", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_ComboEtc_Edit_4 = C(tabPage3, "Btn_ComboEtc_Edit_4", 302, 105, "…", "combo_custom04", Btn_Combo_Edit_共通_ClickButtonArea);
            label_Custom04.DoubleClick += label_Custom_共通_DoubleClick;
            label_Custom05 = N<Label>(tabPage3, "label_Custom05", 10, 141, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom05 = N<ComboBox>(tabPage3, "combo_custom05", 105, 138, 160, 23, null);
            Btn_ComboEtc_Add_5 = C(tabPage3, "Btn_ComboEtc_Add_5", 270, 137, "＋", "combo_custom05", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_ComboEtc_Edit_5 = C(tabPage3, "Btn_ComboEtc_Edit_5", 302, 137, "…", "combo_custom05", Btn_Combo_Edit_共通_ClickButtonArea);
            label_Custom05.DoubleClick += label_Custom_共通_DoubleClick;
            label_Custom06 = N<Label>(tabPage3, "label_Custom06", 10, 173, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom06 = N<ComboBox>(tabPage3, "combo_custom06", 105, 170, 160, 23, null);
            Btn_ComboEtc_Add_6 = C(tabPage3, "Btn_ComboEtc_Add_6", 270, 169, "＋", "combo_custom06", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_ComboEtc_Edit_6 = C(tabPage3, "Btn_ComboEtc_Edit_6", 302, 169, "…", "combo_custom06", Btn_Combo_Edit_共通_ClickButtonArea);
            label_Custom06.DoubleClick += label_Custom_共通_DoubleClick;
            label_Custom07 = N<Label>(tabPage3, "label_Custom07", 10, 205, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom07 = N<ComboBox>(tabPage3, "combo_custom07", 105, 202, 160, 23, null);
            Btn_ComboEtc_Add_7 = C(tabPage3, "Btn_ComboEtc_Add_7", 270, 201, "＋", "combo_custom07", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_ComboEtc_Edit_7 = C(tabPage3, "Btn_ComboEtc_Edit_7", 302, 201, "…", "combo_custom07", Btn_Combo_Edit_共通_ClickButtonArea);
            label_Custom07.DoubleClick += label_Custom_共通_DoubleClick;
            label_Custom08 = N<Label>(tabPage3, "label_Custom08", 10, 237, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom08 = N<ComboBox>(tabPage3, "combo_custom08", 105, 234, 160, 23, null);
            Btn_ComboEtc_Add_8 = C(tabPage3, "Btn_ComboEtc_Add_8", 270, 233, "＋", "combo_custom08", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_ComboEtc_Edit_8 = C(tabPage3, "Btn_ComboEtc_Edit_8", 302, 233, "…", "combo_custom08", Btn_Combo_Edit_共通_ClickButtonArea);
            label_Custom08.DoubleClick += label_Custom_共通_DoubleClick;
            label_Custom09 = N<Label>(tabPage3, "label_Custom09", 10, 269, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom09 = N<ComboBox>(tabPage3, "combo_custom09", 105, 266, 160, 23, null);
            Btn_ComboEtc_Add_9 = C(tabPage3, "Btn_ComboEtc_Add_9", 270, 265, "＋", "combo_custom09", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_ComboEtc_Edit_9 = C(tabPage3, "Btn_ComboEtc_Edit_9", 302, 265, "…", "combo_custom09", Btn_Combo_Edit_共通_ClickButtonArea);
            label_Custom09.DoubleClick += label_Custom_共通_DoubleClick;
            label_Custom10 = N<Label>(tabPage3, "label_Custom10", 345, 13, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom10 = N<ComboBox>(tabPage3, "combo_custom10", 440, 10, 160, 23, null);
            Btn_ComboEtc_Add_10 = C(tabPage3, "Btn_ComboEtc_Add_10", 605, 9, "＋", "combo_custom10", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_ComboEtc_Edit_10 = C(tabPage3, "Btn_ComboEtc_Edit_10", 637, 9, "…", "combo_custom10", Btn_Combo_Edit_共通_ClickButtonArea);
            label_Custom10.DoubleClick += label_Custom_共通_DoubleClick;
            label_Custom11 = N<Label>(tabPage3, "label_Custom11", 345, 45, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom11 = N<ComboBox>(tabPage3, "combo_custom11", 440, 42, 160, 23, null);
            Btn_ComboEtc_Add_11 = C(tabPage3, "Btn_ComboEtc_Add_11", 605, 41, "＋", "combo_custom11", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_ComboEtc_Edit_11 = C(tabPage3, "Btn_ComboEtc_Edit_11", 637, 41, "…", "combo_custom11", Btn_Combo_Edit_共通_ClickButtonArea);
            label_Custom11.DoubleClick += label_Custom_共通_DoubleClick;
            label_Custom12 = N<Label>(tabPage3, "label_Custom12", 345, 77, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom12 = N<ComboBox>(tabPage3, "combo_custom12", 440, 74, 160, 23, null);
            Btn_ComboEtc_Add_12 = C(tabPage3, "Btn_ComboEtc_Add_12", 605, 73, "＋", "combo_custom12", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_ComboEtc_Edit_12 = C(tabPage3, "Btn_ComboEtc_Edit_12", 637, 73, "…", "combo_custom12", Btn_Combo_Edit_共通_ClickButtonArea);
            label_Custom12.DoubleClick += label_Custom_共通_DoubleClick;
            label_Custom13 = N<Label>(tabPage3, "label_Custom13", 345, 109, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom13 = N<ComboBox>(tabPage3, "combo_custom13", 440, 106, 160, 23, null);
            Btn_ComboEtc_Add_13 = C(tabPage3, "Btn_ComboEtc_Add_13", 605, 105, "＋", "combo_custom13", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_ComboEtc_Edit_13 = C(tabPage3, "Btn_ComboEtc_Edit_13", 637, 105, "…", "combo_custom13", Btn_Combo_Edit_共通_ClickButtonArea);
            label_Custom13.DoubleClick += label_Custom_共通_DoubleClick;
            label_Custom14 = N<Label>(tabPage3, "label_Custom14", 345, 141, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom14 = N<ComboBox>(tabPage3, "combo_custom14", 440, 138, 160, 23, null);
            Btn_ComboEtc_Add_14 = C(tabPage3, "Btn_ComboEtc_Add_14", 605, 137, "＋", "combo_custom14", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_ComboEtc_Edit_14 = C(tabPage3, "Btn_ComboEtc_Edit_14", 637, 137, "…", "combo_custom14", Btn_Combo_Edit_共通_ClickButtonArea);
            label_Custom14.DoubleClick += label_Custom_共通_DoubleClick;
            label_Custom15 = N<Label>(tabPage3, "label_Custom15", 345, 173, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom15 = N<ComboBox>(tabPage3, "combo_custom15", 440, 170, 160, 23, null);
            Btn_ComboEtc_Add_15 = C(tabPage3, "Btn_ComboEtc_Add_15", 605, 169, "＋", "combo_custom15", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_ComboEtc_Edit_15 = C(tabPage3, "Btn_ComboEtc_Edit_15", 637, 169, "…", "combo_custom15", Btn_Combo_Edit_共通_ClickButtonArea);
            label_Custom15.DoubleClick += label_Custom_共通_DoubleClick;
            label_Custom16 = N<Label>(tabPage3, "label_Custom16", 345, 205, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom16 = N<ComboBox>(tabPage3, "combo_custom16", 440, 202, 160, 23, null);
            Btn_ComboEtc_Add_16 = C(tabPage3, "Btn_ComboEtc_Add_16", 605, 201, "＋", "combo_custom16", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_ComboEtc_Edit_16 = C(tabPage3, "Btn_ComboEtc_Edit_16", 637, 201, "…", "combo_custom16", Btn_Combo_Edit_共通_ClickButtonArea);
            label_Custom16.DoubleClick += label_Custom_共通_DoubleClick;
            label_Custom17 = N<Label>(tabPage3, "label_Custom17", 345, 237, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom17 = N<ComboBox>(tabPage3, "combo_custom17", 440, 234, 160, 23, null);
            Btn_ComboEtc_Add_17 = C(tabPage3, "Btn_ComboEtc_Add_17", 605, 233, "＋", "combo_custom17", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_ComboEtc_Edit_17 = C(tabPage3, "Btn_ComboEtc_Edit_17", 637, 233, "…", "combo_custom17", Btn_Combo_Edit_共通_ClickButtonArea);
            label_Custom17.DoubleClick += label_Custom_共通_DoubleClick;
            label_Custom18 = N<Label>(tabPage3, "label_Custom18", 345, 269, 90, 20, "ｶｽﾀﾑ項目");
            combo_custom18 = N<ComboBox>(tabPage3, "combo_custom18", 440, 266, 160, 23, null);
            Btn_ComboEtc_Add_18 = C(tabPage3, "Btn_ComboEtc_Add_18", 605, 265, "＋", "combo_custom18", Btn_Combo_Add_共通_ClickButtonArea);
            Btn_ComboEtc_Edit_18 = C(tabPage3, "Btn_ComboEtc_Edit_18", 637, 265, "…", "combo_custom18", Btn_Combo_Edit_共通_ClickButtonArea);
            label_Custom18.DoubleClick += label_Custom_共通_DoubleClick;
            label_Custom01.Click += label_Custom01_Click;
            label36.Click += label36_Click;

            // 写真
            listView_写真 = N<ListView>(tabPage5, "listView_写真", 10, 45, 660, 500, null);
            columnHeader76 = H(listView_写真, "ファイル");
            listView_写真.DoubleClick += listView_写真_DoubleClick;
            listView_写真.SelectedIndexChanged += listView_写真_SelectedIndexChanged;
            Btn_写真追加 = B(tabPage5, "Btn_写真追加", 10, 5, 100, 35, "追加", Btn_写真追加_ClickButtonArea);
            Btn_写真メイン設定 = B(tabPage5, "Btn_写真メイン設定", 115, 5, 100, 35, "メインに設定", Btn_写真メイン設定_ClickButtonArea);
            Btn_写真削除 = B(tabPage5, "Btn_写真削除", 220, 5, 100, 35, "削除", Btn_写真削除_ClickButtonArea);
            Btn_写真DIR表示 = B(tabPage5, "Btn_写真DIR表示", 325, 5, 100, 35, "フォルダ", Btn_写真DIR表示_ClickButtonArea);
            Btn_写真サムネ表示 = B(tabPage5, "Btn_写真サムネ表示", 430, 5, 100, 35, "表示", Btn_写真サムネ表示_ClickButtonArea);
            label_写真情報 = N<Label>(tabPage5, "label_写真情報", 10, 550, 660, 20, "");
            label_User_Image_Hint = N<Label>(tabPage5, "label_User_Image_Hint", 20, 60, 400, 20, "[表示]で写真を読み込みます");

            // ポップアップ
            chk_POPUP_FLG = N<CheckBox>(tabPage6, "chk_POPUP_FLG", 10, 10, 300, 23, "呼出時にポップアップ表示する");
            label58 = N<Label>(tabPage6, "label58", 10, 43, 85, 20, "文言");
            txt_POPUP文言 = N<TextBox>(tabPage6, "txt_POPUP文言", 100, 40, 560, 60, null);
            txt_POPUP文言.Multiline = true;
            groupBox1 = N<GroupBox>(tabPage6, "groupBox1", 10, 110, 660, 100, "アイコン");
            Btn_POPUP_ICON01 = B(groupBox1, "Btn_POPUP_ICON01", 10, 20, 70, 70, "1", Btn_POPUP_ICON01_ClickButtonArea);
            Btn_POPUP_ICON02 = B(groupBox1, "Btn_POPUP_ICON02", 90, 20, 70, 70, "2", Btn_POPUP_ICON02_ClickButtonArea);
            Btn_POPUP_ICON03 = B(groupBox1, "Btn_POPUP_ICON03", 170, 20, 70, 70, "3", Btn_POPUP_ICON03_ClickButtonArea);
            Btn_POPUP_ICON04 = B(groupBox1, "Btn_POPUP_ICON04", 250, 20, 70, 70, "4", Btn_POPUP_ICON04_ClickButtonArea);
            Btn_POPUP_ICON05 = B(groupBox1, "Btn_POPUP_ICON05", 330, 20, 70, 70, "5", Btn_POPUP_ICON05_ClickButtonArea);
            Btn_POPUP_ICON06 = B(groupBox1, "Btn_POPUP_ICON06", 410, 20, 70, 70, "6", Btn_POPUP_ICON06_ClickButtonArea);
            Btn_POPUP_ICON07 = B(groupBox1, "Btn_POPUP_ICON07", 490, 20, 70, 70, "7", Btn_POPUP_ICON07_ClickButtonArea);
            Btn_POPUP_ICON08 = B(groupBox1, "Btn_POPUP_ICON08", 570, 20, 70, 70, "8", Btn_POPUP_ICON08_ClickButtonArea);
            label_POPUO_ID = N<Label>(tabPage6, "label_POPUO_ID", 10, 220, 100, 20, "");

            // 履歴
            panel4 = N<Panel>(tabPage7, "panel4", 0, 0, 682, 45, null);
            Btn_来店履歴更新 = B(panel4, "Btn_来店履歴更新", 10, 5, 100, 35, "更新", Btn_来店履歴更新_ClickButtonArea);
            Btn_来店履歴旧データ = B(panel4, "Btn_来店履歴旧データ", 115, 5, 100, 35, "旧データ", Btn_来店履歴旧データ_ClickButtonArea);
            listView_来店履歴 = N<ListView>(tabPage7, "listView_来店履歴", 0, 50, 682, 550, null);
            listView_来店履歴.View = View.Details;
            listView_来店履歴.FullRowSelect = true;
            columnHeader1 = H(listView_来店履歴, "店舗");
            columnHeader2 = H(listView_来店履歴, "端末");
            columnHeader3 = H(listView_来店履歴, "営業日");
            columnHeader4 = H(listView_来店履歴, "精算No");
            columnHeader5 = H(listView_来店履歴, "伝票No");
            columnHeader6 = H(listView_来店履歴, "区分");
            columnHeader7 = H(listView_来店履歴, "日時");
            columnHeader8 = H(listView_来店履歴, "削除");
            columnHeader9 = H(listView_来店履歴, "元伝票");
            columnHeader10 = H(listView_来店履歴, "予約ID");
            columnHeader11 = H(listView_来店履歴, "支払日時");
            columnHeader12 = H(listView_来店履歴, "小計");
            columnHeader13 = H(listView_来店履歴, "種別");
            columnHeader14 = H(listView_来店履歴, "施術者");
            columnHeader15 = H(listView_来店履歴, "指名");
            columnHeader16 = H(listView_来店履歴, "売上伝票");
            panel1 = N<Panel>(tabPage8, "panel1", 0, 0, 682, 45, null);
            Btn_施術履歴更新 = B(panel1, "Btn_施術履歴更新", 10, 5, 100, 35, "更新", Btn_施術履歴更新_ClickButtonArea);
            listView_施術履歴 = N<ListView>(tabPage8, "listView_施術履歴", 0, 50, 682, 550, null);
            listView_施術履歴.View = View.Details;
            listView_施術履歴.FullRowSelect = true;
            columnHeader17 = H(listView_施術履歴, "顧客ID");
            columnHeader18 = H(listView_施術履歴, "店舗");
            columnHeader19 = H(listView_施術履歴, "日時");
            columnHeader20 = H(listView_施術履歴, "精算No");
            columnHeader21 = H(listView_施術履歴, "区分");
            columnHeader22 = H(listView_施術履歴, "施術メニュー");
            panel2 = N<Panel>(tabPage9, "panel2", 0, 0, 682, 45, null);
            Btn_紹介履歴更新 = B(panel2, "Btn_紹介履歴更新", 10, 5, 100, 35, "更新", Btn_紹介履歴更新_ClickButtonArea);
            listView_紹介履歴 = N<ListView>(tabPage9, "listView_紹介履歴", 0, 50, 682, 550, null);
            listView_紹介履歴.View = View.Details;
            listView_紹介履歴.FullRowSelect = true;
            columnHeader53 = H(listView_紹介履歴, "紹介者ID");
            columnHeader54 = H(listView_紹介履歴, "紹介者");
            columnHeader55 = H(listView_紹介履歴, "初来店日");
            columnHeader57 = H(listView_紹介履歴, "顧客ID");
            columnHeader58 = H(listView_紹介履歴, "氏名");
            columnHeader59 = H(listView_紹介履歴, "主担当ID");
            columnHeader60 = H(listView_紹介履歴, "主担当");
            columnHeader31 = H(listView_紹介履歴, "備考");
            listView_来店履歴.DoubleClick += listView_来店履歴_DoubleClick;
            listView_来店履歴.SelectedIndexChanged += listView_来店履歴_SelectedIndexChanged;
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

        ColumnHeader H(ListView lv, string text)
        {
            return lv.Columns.Add(text, 90);
        }

        CButton B(Control p, string name, int x, int y, int w, int h, string text, CButton.ClickButtonAreaEventHandler click)
        {
            CButton b = N<CButton>(p, name, x, y, w, h, text);
            b.ClickButtonArea += click;
            return b;
        }

        // ＋＝入力欄の内容を選択肢に登録、…＝選択肢の編集（Tag＝MST_COMMENT の FIELD_NAME、Text1＝入力欄の名前）
        CButton C(Control p, string name, int x, int y, string text, string target, CButton.ClickButtonAreaEventHandler click)
        {
            CButton b = B(p, name, x, y, 30, 25, text, click);
            b.Tag = target;
            b.Text1 = target;
            b.Text1_ForeColor = Color.Transparent;
            return b;
        }
    }
}
