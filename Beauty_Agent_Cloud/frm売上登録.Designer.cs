using System.Drawing;
using System.Windows.Forms;
using CButtonLib;

public partial class frm売上登録
{
    private void InitializeComponent()
    {
        // ヘッダ
        this.Panel_Header = new Panel { Name = "Panel_Header", Location = new Point(0, 0), Size = new Size(1024, 50), BackColor = Color.RosyBrown };
        this.Label_Title = L("Label_Title", 10, 10, 400, 30, "売上登録");
        this.Label_Title.ForeColor = Color.White;
        this.Label_Title.Font = new Font("Meiryo UI", 14F);
        this.Btn_ヘルプ = B("Btn_ヘルプ", 904, 1, 60, 48, "？", this.Btn_ヘルプ_ClickButtonArea);
        this.Btn_閉じる = B("Btn_閉じる", 966, 1, 56, 48, "✕", this.Btn_閉じる_ClickButtonArea);
        this.Panel_Header.Controls.AddRange(new Control[] { this.Label_Title, this.Btn_ヘルプ, this.Btn_閉じる });
        this.Panel_Header.MouseDown += new MouseEventHandler(this.Panel_Header_MouseDown);
        this.Panel_Header.MouseMove += new MouseEventHandler(this.Panel_Header_MouseMove);

        // 顧客・担当者
        this.label2 = L("label2", 5, 58, 60, 22, "顧客ID");
        this.txt_USER_ID = T("txt_USER_ID", 65, 56, 90);
        this.label1 = L("label1", 165, 58, 40, 22, "氏名");
        this.txt_USER_NAME = T("txt_USER_NAME", 205, 56, 170);
        this.label5 = L("label5", 385, 58, 55, 22, "誕生日");
        this.txt_誕生日 = T("txt_誕生日", 440, 56, 100);
        this.label3 = L("label3", 550, 58, 50, 22, "ランク");
        this.txt_ランク = T("txt_ランク", 600, 56, 60);
        this.label4 = L("label4", 670, 58, 70, 22, "前回来店");
        this.txt_前回来店日 = T("txt_前回来店日", 740, 56, 100);
        this.label9 = L("label9", 5, 86, 60, 22, "担当者");
        this.combo_担当者 = new ComboBox { Name = "combo_担当者", Location = new Point(65, 84), Size = new Size(200, 22), DropDownStyle = ComboBoxStyle.DropDownList };
        this.label6 = L("label6", 275, 86, 40, 22, "指名");
        this.combo_指名 = new ComboBox { Name = "combo_指名", Location = new Point(315, 84), Size = new Size(150, 22), DropDownStyle = ComboBoxStyle.DropDownList };
        this.label7 = L("label7", 475, 86, 40, 22, "新規");
        this.combo_新規 = new ComboBox { Name = "combo_新規", Location = new Point(515, 84), Size = new Size(150, 22), DropDownStyle = ComboBoxStyle.DropDownList };

        // 明細・支払リスト（列 9～12 を見せる）
        this.ListView_明細 = new ListView { Name = "ListView_明細", Location = new Point(5, 114), Size = new Size(495, 250), View = View.Details, FullRowSelect = true, GridLines = true, MultiSelect = false, HideSelection = false };
        this.columnHeader1 = C("No", 40);
        this.columnHeader2 = C("", 0);
        this.columnHeader3 = C("", 0);
        this.columnHeader4 = C("", 0);
        this.columnHeader5 = C("", 0);
        this.columnHeader6 = C("", 0);
        this.columnHeader7 = C("", 0);
        this.columnHeader8 = C("", 0);
        this.columnHeader9 = C("", 0);
        this.columnHeader10 = C("品名", 225);
        this.columnHeader11 = C("単価", 80);
        this.columnHeader12 = C("数量", 50);
        this.columnHeader13 = C("金額", 90);
        this.ListView_明細.Columns.AddRange(new ColumnHeader[] { this.columnHeader1, this.columnHeader2, this.columnHeader3, this.columnHeader4, this.columnHeader5, this.columnHeader6, this.columnHeader7, this.columnHeader8, this.columnHeader9, this.columnHeader10, this.columnHeader11, this.columnHeader12, this.columnHeader13 });
        this.ListView_明細.SelectedIndexChanged += new System.EventHandler(this.ListView_明細_SelectedIndexChanged);
        this.ListView_支払 = new ListView { Name = "ListView_支払", Location = new Point(5, 368), Size = new Size(495, 100), View = View.Details, FullRowSelect = true, GridLines = true, MultiSelect = false, HideSelection = false };
        this.columnHeader21 = C("No", 40);
        this.columnHeader22 = C("", 0);
        this.columnHeader23 = C("", 0);
        this.columnHeader24 = C("", 0);
        this.columnHeader25 = C("", 0);
        this.columnHeader26 = C("", 0);
        this.columnHeader27 = C("", 0);
        this.columnHeader28 = C("", 0);
        this.columnHeader29 = C("", 0);
        this.columnHeader30 = C("お支払い", 225);
        this.columnHeader31 = C("単価", 80);
        this.columnHeader32 = C("数量", 50);
        this.columnHeader33 = C("金額", 90);
        this.ListView_支払.Columns.AddRange(new ColumnHeader[] { this.columnHeader21, this.columnHeader22, this.columnHeader23, this.columnHeader24, this.columnHeader25, this.columnHeader26, this.columnHeader27, this.columnHeader28, this.columnHeader29, this.columnHeader30, this.columnHeader31, this.columnHeader32, this.columnHeader33 });

        // 合計
        this.lblGoukeiL = L("lblGoukeiL", 5, 474, 80, 30, "点数／合計");
        this.Label_点数 = L("Label_点数", 85, 474, 60, 30, "0");
        this.Label_合計 = L("Label_合計", 150, 474, 350, 30, "0");
        this.lblAzukariL = L("lblAzukariL", 5, 508, 80, 30, "預り");
        this.Label_預り = L("Label_預り", 150, 508, 350, 30, "0");
        this.lblTsuriL = L("lblTsuriL", 5, 542, 80, 30, "釣り");
        this.Label_釣り = L("Label_釣り", 150, 542, 350, 30, "0");
        foreach (Label lbl in new Label[] { this.Label_点数, this.Label_合計, this.Label_預り, this.Label_釣り })
        {
            lbl.TextAlign = ContentAlignment.MiddleRight;
            lbl.Font = new Font("Meiryo UI", 16F, FontStyle.Bold);
        }

        this.panel_Command = new Panel { Name = "panel_Command", Location = new Point(5, 580), Size = new Size(495, 60) };
        this.Btn_明細_行取消 = B("Btn_明細_行取消", 0, 5, 120, 50, "行取消", this.Btn_明細_行取消_ClickButtonArea);
        this.Btn_注文取消 = B("Btn_注文取消", 125, 5, 120, 50, "注文取消", this.Btn_注文取消_ClickButtonArea);
        this.Btn_明細詳細 = B("Btn_明細詳細", 250, 5, 120, 50, "明細詳細", this.Btn_明細詳細_ClickButtonArea);
        this.Btn_PLU入力 = B("Btn_PLU入力", 375, 5, 120, 50, "PLU入力", this.Btn_PLU入力_ClickButtonArea);
        this.panel_Command.Controls.AddRange(new Control[] { this.Btn_明細_行取消, this.Btn_注文取消, this.Btn_明細詳細, this.Btn_PLU入力 });

        // 部門・商品
        this.Panel_アイテム = new Panel { Name = "Panel_アイテム", Location = new Point(505, 114), Size = new Size(515, 310) };
        this.Btn_部門UP = B("Btn_部門UP", 0, 0, 36, 44, "◀", this.Button_部門Up_ClickButtonArea);
        this.Btn_部門01 = B("Btn_部門01", 38, 0, 53, 44, "", this.Button_部門_共通_ClickButtonArea);
        this.Btn_部門02 = B("Btn_部門02", 93, 0, 53, 44, "", this.Button_部門_共通_ClickButtonArea);
        this.Btn_部門03 = B("Btn_部門03", 148, 0, 53, 44, "", this.Button_部門_共通_ClickButtonArea);
        this.Btn_部門04 = B("Btn_部門04", 203, 0, 53, 44, "", this.Button_部門_共通_ClickButtonArea);
        this.Btn_部門05 = B("Btn_部門05", 258, 0, 53, 44, "", this.Button_部門_共通_ClickButtonArea);
        this.Btn_部門06 = B("Btn_部門06", 313, 0, 53, 44, "", this.Button_部門_共通_ClickButtonArea);
        this.Btn_部門07 = B("Btn_部門07", 368, 0, 53, 44, "", this.Button_部門_共通_ClickButtonArea);
        this.Btn_部門08 = B("Btn_部門08", 423, 0, 53, 44, "", this.Button_部門_共通_ClickButtonArea);
        this.Btn_部門DN = B("Btn_部門DN", 478, 0, 36, 44, "▶", this.Button_部門Dn_ClickButtonArea);
        this.Label_部門名 = L("Label_部門名", 0, 46, 100, 18, "部門");
        this.Label_PageNo_部門 = L("Label_PageNo_部門", 100, 46, 60, 18, "");
        this.Label_PageNo_商品 = L("Label_PageNo_商品", 440, 46, 70, 18, "");
        this.Btn_商品01 = B("Btn_商品01", 0, 66, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品02 = B("Btn_商品02", 76, 66, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品03 = B("Btn_商品03", 152, 66, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品04 = B("Btn_商品04", 228, 66, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品05 = B("Btn_商品05", 304, 66, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品06 = B("Btn_商品06", 380, 66, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品07 = B("Btn_商品07", 0, 106, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品08 = B("Btn_商品08", 76, 106, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品09 = B("Btn_商品09", 152, 106, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品10 = B("Btn_商品10", 228, 106, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品11 = B("Btn_商品11", 304, 106, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品12 = B("Btn_商品12", 380, 106, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品13 = B("Btn_商品13", 0, 146, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品14 = B("Btn_商品14", 76, 146, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品15 = B("Btn_商品15", 152, 146, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品16 = B("Btn_商品16", 228, 146, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品17 = B("Btn_商品17", 304, 146, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品18 = B("Btn_商品18", 380, 146, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品19 = B("Btn_商品19", 0, 186, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品20 = B("Btn_商品20", 76, 186, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品21 = B("Btn_商品21", 152, 186, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品22 = B("Btn_商品22", 228, 186, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品23 = B("Btn_商品23", 304, 186, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品24 = B("Btn_商品24", 380, 186, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品25 = B("Btn_商品25", 0, 226, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品26 = B("Btn_商品26", 76, 226, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品27 = B("Btn_商品27", 152, 226, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品28 = B("Btn_商品28", 228, 226, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品29 = B("Btn_商品29", 304, 226, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品30 = B("Btn_商品30", 380, 226, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品31 = B("Btn_商品31", 0, 266, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品32 = B("Btn_商品32", 76, 266, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品33 = B("Btn_商品33", 152, 266, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品34 = B("Btn_商品34", 228, 266, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品35 = B("Btn_商品35", 304, 266, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.Btn_商品36 = B("Btn_商品36", 380, 266, 74, 36, "", this.Btn_商品_共通_ClickButtonArea);
        this.cButton44 = B("cButton44", 460, 66, 54, 116, "▲", this.Btn_商品Up_ClickButtonArea);
        this.cButton45 = B("cButton45", 460, 186, 54, 116, "▼", this.Btn_商品Dwn_ClickButtonArea);
        this.Panel_アイテム.Controls.AddRange(new Control[] {
            this.Btn_部門UP, this.Btn_部門01, this.Btn_部門02, this.Btn_部門03, this.Btn_部門04, this.Btn_部門05,
            this.Btn_部門06, this.Btn_部門07, this.Btn_部門08, this.Btn_部門DN, this.Label_部門名, this.Label_PageNo_部門,
            this.Label_PageNo_商品, this.Btn_商品01, this.Btn_商品02, this.Btn_商品03, this.Btn_商品04, this.Btn_商品05,
            this.Btn_商品06, this.Btn_商品07, this.Btn_商品08, this.Btn_商品09, this.Btn_商品10, this.Btn_商品11,
            this.Btn_商品12, this.Btn_商品13, this.Btn_商品14, this.Btn_商品15, this.Btn_商品16, this.Btn_商品17,
            this.Btn_商品18, this.Btn_商品19, this.Btn_商品20, this.Btn_商品21, this.Btn_商品22, this.Btn_商品23,
            this.Btn_商品24, this.Btn_商品25, this.Btn_商品26, this.Btn_商品27, this.Btn_商品28, this.Btn_商品29,
            this.Btn_商品30, this.Btn_商品31, this.Btn_商品32, this.Btn_商品33, this.Btn_商品34, this.Btn_商品35,
            this.Btn_商品36, this.cButton44, this.cButton45,
        });

        // 支払（Btn_支払_UP/DN: 会計ボタンは先頭 22 件のみでページ送りはない）
        this.Panel_支払 = new Panel { Name = "Panel_支払", Location = new Point(505, 114), Size = new Size(515, 310), Visible = false };
        this.Label_支払名 = L("Label_支払名", 0, 8, 300, 24, "お支払い");
        this.Label_PageNo_会計 = L("Label_PageNo_会計", 300, 8, 60, 24, "");
        this.Btn_もどる = B("Btn_もどる", 420, 0, 94, 40, "もどる", this.Btn_もどる_ClickButtonArea);
        this.Btn_支払01 = B("Btn_支払01", 0, 44, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払02 = B("Btn_支払02", 86, 44, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払03 = B("Btn_支払03", 172, 44, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払04 = B("Btn_支払04", 258, 44, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払05 = B("Btn_支払05", 344, 44, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払06 = B("Btn_支払06", 430, 44, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払07 = B("Btn_支払07", 0, 110, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払08 = B("Btn_支払08", 86, 110, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払09 = B("Btn_支払09", 172, 110, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払10 = B("Btn_支払10", 258, 110, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払11 = B("Btn_支払11", 344, 110, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払12 = B("Btn_支払12", 430, 110, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払13 = B("Btn_支払13", 0, 176, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払14 = B("Btn_支払14", 86, 176, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払15 = B("Btn_支払15", 172, 176, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払16 = B("Btn_支払16", 258, 176, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払17 = B("Btn_支払17", 344, 176, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払18 = B("Btn_支払18", 430, 176, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払19 = B("Btn_支払19", 0, 242, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払20 = B("Btn_支払20", 86, 242, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払21 = B("Btn_支払21", 172, 242, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払22 = B("Btn_支払22", 258, 242, 84, 62, "", this.Btn_支払_共通_ClickButtonArea);
        this.Btn_支払_UP = B("Btn_支払_UP", 344, 242, 84, 62, "▲", null);
        this.Btn_支払_DN = B("Btn_支払_DN", 430, 242, 84, 62, "▼", null);
        this.Panel_支払.Controls.AddRange(new Control[] {
            this.Label_支払名, this.Label_PageNo_会計, this.Btn_もどる, this.Btn_支払01, this.Btn_支払02, this.Btn_支払03,
            this.Btn_支払04, this.Btn_支払05, this.Btn_支払06, this.Btn_支払07, this.Btn_支払08, this.Btn_支払09,
            this.Btn_支払10, this.Btn_支払11, this.Btn_支払12, this.Btn_支払13, this.Btn_支払14, this.Btn_支払15,
            this.Btn_支払16, this.Btn_支払17, this.Btn_支払18, this.Btn_支払19, this.Btn_支払20, this.Btn_支払21,
            this.Btn_支払22, this.Btn_支払_UP, this.Btn_支払_DN,
        });

        // テンキー
        this.Panel_置数 = new Panel { Name = "Panel_置数", Location = new Point(505, 428), Size = new Size(515, 266) };
        this.lbl_TchSu_Display = L("lbl_TchSu_Display", 0, 0, 514, 36, "0");
        this.lbl_TchSu_Display.TextAlign = ContentAlignment.MiddleRight;
        this.lbl_TchSu_Display.BackColor = Color.White;
        this.lbl_TchSu_Display.BorderStyle = BorderStyle.FixedSingle;
        this.lbl_TchSu_Display.Font = new Font("Meiryo UI", 16F, FontStyle.Bold);
        this.CBtn_Ten_7 = B("CBtn_Ten_7", 0, 40, 70, 54, "7", this.CBtn_Ten_ClickButtonArea);
        this.CBtn_Ten_4 = B("CBtn_Ten_4", 0, 97, 70, 54, "4", this.CBtn_Ten_ClickButtonArea);
        this.CBtn_Ten_1 = B("CBtn_Ten_1", 0, 154, 70, 54, "1", this.CBtn_Ten_ClickButtonArea);
        this.CBtn_Ten_0 = B("CBtn_Ten_0", 0, 211, 70, 54, "0", this.CBtn_Ten_ClickButtonArea);
        this.CBtn_Ten_8 = B("CBtn_Ten_8", 74, 40, 70, 54, "8", this.CBtn_Ten_ClickButtonArea);
        this.CBtn_Ten_5 = B("CBtn_Ten_5", 74, 97, 70, 54, "5", this.CBtn_Ten_ClickButtonArea);
        this.CBtn_Ten_2 = B("CBtn_Ten_2", 74, 154, 70, 54, "2", this.CBtn_Ten_ClickButtonArea);
        this.CBtn_Ten_00 = B("CBtn_Ten_00", 74, 211, 70, 54, "00", this.CBtn_Ten_ClickButtonArea);
        this.CBtn_Ten_9 = B("CBtn_Ten_9", 148, 40, 70, 54, "9", this.CBtn_Ten_ClickButtonArea);
        this.CBtn_Ten_6 = B("CBtn_Ten_6", 148, 97, 70, 54, "6", this.CBtn_Ten_ClickButtonArea);
        this.CBtn_Ten_3 = B("CBtn_Ten_3", 148, 154, 70, 54, "3", this.CBtn_Ten_ClickButtonArea);
        this.CBtn_Ten_000 = B("CBtn_Ten_000", 148, 211, 70, 54, "000", this.CBtn_Ten_ClickButtonArea);
        this.CBtn_T_CL = B("CBtn_T_CL", 222, 40, 70, 54, "CL", this.CBtn_T_CL_ClickButtonArea);
        this.CBtn_T_BS = B("CBtn_T_BS", 222, 97, 70, 54, "BS", this.CBtn_T_BS_ClickButtonArea);
        this.CBtn_T_KoSu = B("CBtn_T_KoSu", 222, 154, 70, 54, "個数", this.CBtn_T_KoSu_ClickButtonArea);
        this.CBtn_小計 = B("CBtn_小計", 222, 211, 70, 54, "小計", this.CBtn_小計_ClickButtonArea);
        this.CBtn_T_10000 = B("CBtn_T_10000", 296, 40, 70, 54, "10,000", this.CBtn_T_金額_ClickButtonArea);
        this.CBtn_T_5000 = B("CBtn_T_5000", 296, 97, 70, 54, "5,000", this.CBtn_T_金額_ClickButtonArea);
        this.CBtn_T_1000 = B("CBtn_T_1000", 296, 154, 70, 54, "1,000", this.CBtn_T_金額_ClickButtonArea);
        this.CBtn_T_500 = B("CBtn_T_500", 296, 211, 70, 54, "500", this.CBtn_T_金額_ClickButtonArea);
        this.CBtn_T_100 = B("CBtn_T_100", 370, 40, 70, 54, "100", this.CBtn_T_金額_ClickButtonArea);
        this.CBtn_T_50 = B("CBtn_T_50", 370, 97, 70, 54, "50", this.CBtn_T_金額_ClickButtonArea);
        this.CBtn_その他 = B("CBtn_その他", 370, 154, 70, 54, "その他", this.CBtn_その他_ClickButtonArea);
        this.Btn_支払 = B("Btn_支払", 370, 211, 70, 54, "支払", this.Btn_支払_ClickButtonArea);
        this.CBtn_T_現計 = B("CBtn_T_現計", 444, 40, 70, 225, "現計", this.CBtn_T_現計_ClickButtonArea);
        this.Panel_置数.Controls.AddRange(new Control[] {
            this.lbl_TchSu_Display, this.CBtn_Ten_7, this.CBtn_Ten_4, this.CBtn_Ten_1, this.CBtn_Ten_0, this.CBtn_Ten_8,
            this.CBtn_Ten_5, this.CBtn_Ten_2, this.CBtn_Ten_00, this.CBtn_Ten_9, this.CBtn_Ten_6, this.CBtn_Ten_3,
            this.CBtn_Ten_000, this.CBtn_T_CL, this.CBtn_T_BS, this.CBtn_T_KoSu, this.CBtn_小計, this.CBtn_T_10000,
            this.CBtn_T_5000, this.CBtn_T_1000, this.CBtn_T_500, this.CBtn_T_100, this.CBtn_T_50, this.CBtn_その他,
            this.Btn_支払, this.CBtn_T_現計,
        });

        // フッタ（Btn_仮登録: 処理がコードにない）
        this.Panel_Footer = new Panel { Name = "Panel_Footer", Location = new Point(0, 698), Size = new Size(1024, 70) };
        this.Btn_新規 = B("Btn_新規", 5, 3, 110, 64, "新規", this.Btn_新規_ClickButtonArea);
        this.Btn_顧客検索 = B("Btn_顧客検索", 120, 3, 110, 64, "顧客検索", this.Btn_顧客検索_ClickButtonArea);
        this.Btn_受付 = B("Btn_受付", 235, 3, 110, 64, "受付", this.Btn_受付_ClickButtonArea);
        this.Btn_カルテ = B("Btn_カルテ", 350, 3, 110, 64, "カルテ", this.Btn_カルテ_ClickButtonArea);
        this.Btn_仮登録 = B("Btn_仮登録", 465, 3, 110, 64, "仮登録", null);
        this.Btn_ドロワ開く = B("Btn_ドロワ開く", 904, 3, 110, 64, "ドロワ開く", this.Btn_ドロワ開く_ClickButtonArea);
        this.Panel_Footer.Controls.AddRange(new Control[] { this.Btn_新規, this.Btn_顧客検索, this.Btn_受付, this.Btn_カルテ, this.Btn_仮登録, this.Btn_ドロワ開く });

        this.ClientSize = new Size(1024, 768);
        this.FormBorderStyle = FormBorderStyle.None;
        this.Name = "frm売上登録";
        this.Text = "売上登録";
        this.Controls.AddRange(new Control[] { this.Panel_Header, this.label2, this.txt_USER_ID, this.label1, this.txt_USER_NAME, this.label5,
            this.txt_誕生日, this.label3, this.txt_ランク, this.label4, this.txt_前回来店日, this.label9, this.combo_担当者, this.label6,
            this.combo_指名, this.label7, this.combo_新規, this.ListView_明細, this.ListView_支払, this.lblGoukeiL, this.Label_点数,
            this.Label_合計, this.lblAzukariL, this.Label_預り, this.lblTsuriL, this.Label_釣り, this.panel_Command, this.Panel_アイテム,
            this.Panel_支払, this.Panel_置数, this.Panel_Footer });
        this.Load += new System.EventHandler(this.frm売上登録_Load);
    }

    static CButton B(string sName, int x, int y, int w, int h, string sText, CButton.ClickButtonAreaEventHandler handler)
    {
        CButton btn = new CButton { Name = sName, Location = new Point(x, y), Size = new Size(w, h), Text = sText };
        if (handler != null)
        {
            btn.ClickButtonArea += handler;
        }
        return btn;
    }

    static Label L(string sName, int x, int y, int w, int h, string sText)
    {
        return new Label { Name = sName, Location = new Point(x, y), Size = new Size(w, h), Text = sText, TextAlign = ContentAlignment.MiddleLeft };
    }

    static TextBox T(string sName, int x, int y, int w)
    {
        return new TextBox { Name = sName, Location = new Point(x, y), Size = new Size(w, 22), ReadOnly = true };
    }

    static ColumnHeader C(string sText, int w)
    {
        return new ColumnHeader { Text = sText, Width = w };
    }
}
