/*
 * A Windows Forms customer data screen. It fades itself in when loaded, resets every input to a
 * blank or default state, fills its combo lists through helpers on the shared `global` object, and
 * moves a customer to the trash by setting a flag on the customer row. The constructor builds the
 * controls and sets opacity to zero. The Load handler calls Ctrl_Initialize first, then runs the
 * fade animation. Ctrl_Initialize calls Set_カスタム項目名 once per custom label to pick up its caption.
 * Set_Delete_Data runs on its own: it asks for confirmation, checks the ID, then sends one UPDATE
 * through `global.m_objDB`.
 */
using System;
using System.Windows.Forms;
using System.Drawing;

using Quadavik.Windows.Forms;
using Microsoft.VisualBasic;


using System.Windows.Forms.VisualStyles;
using System.Drawing.Imaging;




namespace Beauty_Agent_Private_Cloud
{
public partial class frm顧客基本データ : Form
{

	private Point mousePoint;
	/// <summary>
	/// Typed as plain object. Ctrl_Initialize sets it back to null on every reset, so whatever was
	/// assigned before a reset does not carry over to the next record.
	/// </summary>
	private object Btn_POPUP_SELECT = null;

	/// <summary>
	/// Container the designer-generated InitializeComponent uses to hold components that need
	/// disposing together with the form.
	/// </summary>
	private System.ComponentModel.IContainer components;
	private TextBox txt_USER_ID;
	private Label Label_Title;
	private Label label2;
	private CButtonLib.CButton Btn_閉じる;
	private CButtonLib.CButton Btn_ヘルプ;
	private Panel Panel_Header;
	private Panel Panel_Footer;
	private CButtonLib.CButton Btn_施術カルテ;
	private CButtonLib.CButton Btn_印刷;
	private CButtonLib.CButton Btn_削除;
	private CButtonLib.CButton Btn_保存;
	private CButtonLib.CButton Btn_新規;
	private Label label1;
	private TextBox txt_USER_NAME_KANA;
	private Label label3;
	private TextBox txt_USER_NAME;
	private Label label4;
	private MaskedTextBox txt_ZipCode;
	private Label label5;
	private TextBox txt_ADD1;
	private Label label6;
	private TextBox txt_ADD2;
	private Label label7;
	private TextBox txt_TEL1;
	private Label label8;
	private TextBox txt_TEL2;
	private Label label9;
	private TextBox txt_MAIL;
	private Label label10;
	private TextBox txt_Skype_ID;
	private Label label11;
	private TextBox txt_LINE_ID;
	private CheckBox chk_お知らせOK;
	private CheckBox chk_お知らせ郵送OK;
	private TabControl tabControl1;
	private TabPage tabPage1;
	private TabPage tabPage2;
	private ComboBox combo_年号;
	private ComboBox combo_生年月;
	private ComboBox combo_生年日;
	private Label label12;
	private Label label13;
	private Label label14;
	private Label label15;
	private Label label16;
	private ComboBox combo_性別;
	private TextBox txt_年齢;
	private Label label17;
	private Label label18;
	private ComboBox combo_Rank1;
	private Label label19;
	private ComboBox combo_Rank2;
	private TextBox txt_FAX;
	private Label label23;
	private TabPage tabPage3;
	private TabPage tabPage5;
	private Label label21;
	private ComboBox combo_副担当;
	private Label label22;
	private TextBox txt_紹介者ID;
	private Button Btn_紹介者検索;
	private TextBox txt_紹介者名;
	private ListView listView_来店履歴;
	private ColumnHeader columnHeader1;
	private ColumnHeader columnHeader2;
	private ColumnHeader columnHeader3;
	private ColumnHeader columnHeader4;
	private ColumnHeader columnHeader5;
	private ColumnHeader columnHeader6;
	private ColumnHeader columnHeader7;
	private ColumnHeader columnHeader8;
	private ColumnHeader columnHeader9;
	private ColumnHeader columnHeader10;
	private ColumnHeader columnHeader11;
	private ColumnHeader columnHeader12;
	private ColumnHeader columnHeader13;
	private ColumnHeader columnHeader14;
	private ColumnHeader columnHeader15;
	private Panel panel1;
	private ListView listView_施術履歴;
	private Panel panel2;
	private ListView listView_紹介履歴;
	private ColumnHeader columnHeader53;
	private ColumnHeader columnHeader54;
	private ColumnHeader columnHeader55;
	private ColumnHeader columnHeader57;
	private ColumnHeader columnHeader58;
	private ColumnHeader columnHeader59;
	private ColumnHeader columnHeader60;
	private Panel panel4;
	private TabPage tabPage6;
	private Label label57;
	private TextBox txt_備考;
	private Label label37;
	private ComboBox combo_苦手;
	private Label label38;
	private ComboBox combo_習事;
	private Label label39;
	private ComboBox combo_学校;
	private Label label40;
	private ComboBox combo_ペット;
	private Label label31;
	private ComboBox combo_血液型;
	private Label label32;
	private ComboBox combo_出身地;
	private Label label33;
	private ComboBox combo_来店理由;
	private Label label34;
	private ComboBox combo_アレルギー;
	private Label label35;
	private ComboBox combo_家族構成;
	private Label label36;
	private ComboBox combo_趣味;
	private Label label29;
	private ComboBox combo_子供;
	private Label label30;
	private ComboBox combo_好有名人;
	private Label label27;
	private ComboBox combo_好話題;
	private Label label28;
	private ComboBox combo_雰囲気;
	private Label label26;
	private ComboBox combo_口数;
	private Label label25;
	private ComboBox combo_職業;
	private TabPage tabPage7;
	private TabPage tabPage8;
	private TabPage tabPage9;
	private Label label_Custom17;
	private ComboBox combo_custom17;
	private Label label_Custom16;
	private ComboBox combo_custom16;
	private Label label_Custom08;
	private ComboBox combo_custom08;
	private Label label_Custom07;
	private ComboBox combo_custom07;
	private Label label_Custom15;
	private ComboBox combo_custom15;
	private Label label_Custom14;
	private ComboBox combo_custom14;
	private Label label_Custom13;
	private ComboBox combo_custom13;
	private Label label_Custom12;
	private ComboBox combo_custom12;
	private Label label_Custom11;
	private ComboBox combo_custom11;
	private Label label_Custom10;
	private ComboBox combo_custom10;
	private Label label_Custom06;
	private ComboBox combo_custom06;
	private Label label_Custom05;
	private ComboBox combo_custom05;
	private Label label_Custom04;
	private ComboBox combo_custom04;
	private Label label_Custom03;
	private ComboBox combo_custom03;
	private Label label_Custom02;
	private ComboBox combo_custom02;
	private Label label_Custom01;
	private ComboBox combo_custom01;
	private PictureBox Pic_メイン画像;
	private Button Btn_メイン画層参照;
	private CButtonLib.CButton Btn_写真削除;
	private CButtonLib.CButton Btn_写真DIR表示;
	private CButtonLib.CButton Btn_写真サムネ表示;
	private CButtonLib.CButton Btn_写真メイン設定;
	private CButtonLib.CButton Btn_写真追加;
	private ListView listView_写真;
	private ColumnHeader columnHeader76;
	private GroupBox groupBox1;
	private CButtonLib.CButton Btn_POPUP_ICON07;
	private CButtonLib.CButton Btn_POPUP_ICON08;
	private CButtonLib.CButton Btn_POPUP_ICON05;
	private CButtonLib.CButton Btn_POPUP_ICON06;
	private CButtonLib.CButton Btn_POPUP_ICON03;
	private CButtonLib.CButton Btn_POPUP_ICON04;
	private CButtonLib.CButton Btn_POPUP_ICON02;
	private CheckBox chk_POPUP_FLG;
	private Label label58;
	private TextBox txt_POPUP文言;
	private Label label_Custom18;
	private ComboBox combo_custom18;
	private Label label_Custom09;
	private ComboBox combo_custom09;
	private Label label60;
	private Label label59;
	private TextBox txt_生年月日;
	private Label label63;
	private Label label64;
	private Label label65;
	private Label label67;
	private Label label_写真情報;
	private Label label_POPUO_ID;
	private CButtonLib.CButton Btn_顧客検索;
	private TextBox txt_USER_BCD;
	private Label label41;
	private Button Btn_BCD生成;
	private Button Btn_ヘルプBCD;
	private TextBox textBox1;
	private Label label42;
	private CheckBox chk_仮登録FLG;
	private CButtonLib.CButton Btn_受付;
	private CButtonLib.CButton Btn_住所検索;
	private CButtonLib.CButton Btn_Combo_Add_15;
	private CButtonLib.CButton Btn_Combo_Edit_15;
	private CButtonLib.CButton Btn_Combo_Add_16;
	private CButtonLib.CButton Btn_Combo_Edit_16;
	private CButtonLib.CButton Btn_Combo_Add_13;
	private CButtonLib.CButton Btn_Combo_Edit_13;
	private CButtonLib.CButton Btn_Combo_Add_14;
	private CButtonLib.CButton Btn_Combo_Edit_14;
	private CButtonLib.CButton Btn_Combo_Add_11;
	private CButtonLib.CButton Btn_Combo_Edit_11;
	private CButtonLib.CButton Btn_Combo_Add_12;
	private CButtonLib.CButton Btn_Combo_Edit_12;
	private CButtonLib.CButton Btn_Combo_Add_9;
	private CButtonLib.CButton Btn_Combo_Edit_9;
	private CButtonLib.CButton Btn_Combo_Add_10;
	private CButtonLib.CButton Btn_Combo_Edit_10;
	private CButtonLib.CButton Btn_Combo_Add_7;
	private CButtonLib.CButton Btn_Combo_Edit_7;
	private CButtonLib.CButton Btn_Combo_Add_8;
	private CButtonLib.CButton Btn_Combo_Edit_8;
	private CButtonLib.CButton Btn_Combo_Add_5;
	private CButtonLib.CButton Btn_Combo_Edit_5;
	private CButtonLib.CButton Btn_Combo_Add_6;
	private CButtonLib.CButton Btn_Combo_Edit_6;
	private CButtonLib.CButton Btn_Combo_Add_3;
	private CButtonLib.CButton Btn_Combo_Edit_3;
	private CButtonLib.CButton Btn_Combo_Add_4;
	private CButtonLib.CButton Btn_Combo_Edit_4;
	private CButtonLib.CButton Btn_Combo_Add_1;
	private CButtonLib.CButton Btn_Combo_Edit_1;
	private CButtonLib.CButton Btn_Combo_Add_2;
	private CButtonLib.CButton Btn_Combo_Edit_2;
	private CButtonLib.CButton Btn_Combo_Add_17;
	private CButtonLib.CButton cButton32;
	private CButtonLib.CButton Btn_ComboEtc_Add_7;
	private CButtonLib.CButton Btn_ComboEtc_Edit_7;
	private CButtonLib.CButton Btn_ComboEtc_Add_8;
	private CButtonLib.CButton Btn_ComboEtc_Edit_8;
	private CButtonLib.CButton Btn_ComboEtc_Add_5;
	private CButtonLib.CButton Btn_ComboEtc_Edit_5;
	private CButtonLib.CButton Btn_ComboEtc_Add_6;
	private CButtonLib.CButton Btn_ComboEtc_Edit_6;
	private CButtonLib.CButton Btn_ComboEtc_Add_3;
	private CButtonLib.CButton Btn_ComboEtc_Edit_3;
	private CButtonLib.CButton Btn_ComboEtc_Add_4;
	private CButtonLib.CButton Btn_ComboEtc_Edit_4;
	private CButtonLib.CButton Btn_ComboEtc_Add_1;
	private CButtonLib.CButton Btn_ComboEtc_Edit_1;
	private CButtonLib.CButton Btn_ComboEtc_Add_2;
	private CButtonLib.CButton Btn_ComboEtc_Edit_2;
	private CButtonLib.CButton Btn_ComboEtc_Add_9;
	private CButtonLib.CButton Btn_ComboEtc_Edit_9;
	private CButtonLib.CButton Btn_ComboEtc_Add_16;
	private CButtonLib.CButton Btn_ComboEtc_Edit_16;
	private CButtonLib.CButton Btn_ComboEtc_Add_17;
	private CButtonLib.CButton Btn_ComboEtc_Edit_17;
	private CButtonLib.CButton Btn_ComboEtc_Add_14;
	private CButtonLib.CButton Btn_ComboEtc_Edit_14;
	private CButtonLib.CButton Btn_ComboEtc_Add_15;
	private CButtonLib.CButton Btn_ComboEtc_Edit_15;
	private CButtonLib.CButton Btn_ComboEtc_Add_12;
	private CButtonLib.CButton Btn_ComboEtc_Edit_12;
	private CButtonLib.CButton Btn_ComboEtc_Add_13;
	private CButtonLib.CButton Btn_ComboEtc_Edit_13;
	private CButtonLib.CButton Btn_ComboEtc_Add_10;
	private CButtonLib.CButton Btn_ComboEtc_Edit_10;
	private CButtonLib.CButton Btn_ComboEtc_Add_11;
	private CButtonLib.CButton Btn_ComboEtc_Edit_11;
	private CButtonLib.CButton Btn_ComboEtc_Add_18;
	private CButtonLib.CButton Btn_ComboEtc_Edit_18;
	private CButtonLib.CButton Btn_会計;
	private NumericUpDown spin_生年;
	private Label label43;
	private Label label20;
	private ComboBox combo_主担当;
	private Label label44;
	private Label label45;
	private Label label46;
	private CButtonLib.CButton Btn_POPUP_ICON01;
	private Label label24;
	private ComboBox combo_所属店舗;
	private Button Btn_ヘルプ所属店;
	private Button Btn_メイン画像クリア;
	private OpenFileDialog dlg_Open;
	private ImageList imageList1;
	private Label label47;
	private Label label_User_Image_Hint;
	private CButtonLib.CButton Btn_来店履歴更新;
	private CButtonLib.CButton Btn_施術履歴更新;
	private CButtonLib.CButton Btn_紹介履歴更新;
	private ColumnHeader columnHeader31;
	private CheckBox chk_ゴミ箱FLG;
	private CButtonLib.CButton Btn_来店履歴旧データ;
	private ColumnHeader columnHeader16;
	private ColumnHeader columnHeader17;
	private ColumnHeader columnHeader18;
	private ColumnHeader columnHeader19;
	private ColumnHeader columnHeader20;
	private ColumnHeader columnHeader21;
	private ColumnHeader columnHeader22;

	 /// <summary>
	 /// Public string field that starts as an empty string rather than null, so string comparisons
	 /// or concatenation on it do not need a null check.
	 /// </summary>
	 public string m_sUSER_ID = "";

	/// <summary>
	/// コンストラクタ
	/// </summary>
	public frm顧客基本データ()
	{
		// Must run first because it creates every control field. Set_CommonStyle and, later,
		// Ctrl_Initialize both work on those controls and would hit null fields if called before
		// it.
		InitializeComponent();
		global.Set_CommonStyle(this);
		// Starting at zero keeps the window invisible until the Load handler's animation raises
		// the opacity. Without it the form would appear fully opaque and then jump back down when
		// the first frame is drawn.
		Opacity = 0;		//フェードイン演出を設定
	}

	private void frm顧客基本データ_Load(object sender, EventArgs e)
	 {
		// The reset runs before the animation starts, so every field already holds its default
		// value when the form first becomes visible.
		Ctrl_Initialize(true);		//このコントロールType初期化

		// The callback receives the current frame and the total frame count and turns them into an
		// opacity. It returns false once the form is hidden or disposed, so Opacity is not written
		// to a closed window, and true otherwise.
		clsAnimator.Animate(150, delegate(int frame, int frequency)
		{
			if (!this.Visible || this.IsDisposed)
				return false;

			// The cast to double matters. With integer division, frame 3 of 10 would give 0
			// instead of 0.3, and the form would stay invisible until the last frame jumped it to
			// 1.
			this.Opacity = (double)frame / frequency;
			return true;
		});
	}

	/// <summary>
	/// Puts every input back to a blank or default state: text boxes are emptied, code, staff and
	/// shop combos are refilled with default selections, comment combos get fresh item lists, and
	/// the photo list is cleared. Calling it again brings the form back to a new-record state.
	/// </summary>
	private void Ctrl_Initialize(bool m_bList_Flg)
	{
		Btn_POPUP_SELECT = null;

		//ｺﾝﾄﾛｰﾙを 所定のDATA内容に初期化する

		this.BackColor = System.Drawing.Color.White;

		// The trash checkbox is both hidden and unchecked on every reset, so a new record never
		// starts in the trashed state.
		chk_ゴミ箱FLG.Visible = false;
		chk_ゴミ箱FLG.Checked = false;


		txt_USER_ID.Text		= "";
		txt_USER_NAME_KANA.Text	= "";
		txt_USER_NAME.Text		= "";
		txt_ZipCode.Text		= "";
		// Both rank combos are refilled from their code lists with an empty selected value, so
		// neither rank shows a choice until a record sets one.
		global.Set_CodeCombo(combo_Rank1,"10210","");						//B4
		global.Set_CodeCombo(combo_Rank2,"10211","");						//B4

		txt_紹介者ID.Text = "";
		txt_紹介者名.Text = "";

		// The picture is cleared and its Tag is set to an empty string rather than null, so any
		// later code that reads Tag as a string gets "" for a blank record.
		Pic_メイン画像.Image = null;										//B4
		Pic_メイン画像.Tag =  "";											//B4

		txt_USER_BCD.Text = "";
		chk_仮登録FLG.Checked = false;

		txt_ADD1.Text			= "";
		txt_ADD2.Text			= "";
		txt_TEL1.Text			= "";
		txt_TEL2.Text			= "";
		txt_FAX.Text			= "";
		txt_MAIL.Text			= "";
		txt_Skype_ID.Text		= "";											//B4
		txt_LINE_ID.Text		= "";											//B4
		chk_お知らせOK.Checked      = false;									//B4
		chk_お知らせ郵送OK.Checked  = false;									//B4

		// The birth date resets in parts. The text is emptied, the era combo defaults to the 西暦
		// entry, the year spinner is blanked, and the month and day combos default to "01".
		txt_生年月日.Text = "";

		global.Set_CodeComboStr(combo_年号,	"1003","西暦");
		spin_生年.Text = "";												//B4
		global.Set_Combo_Date_MM(combo_生年月, "01");						//B4
		global.Set_Combo_Date_DD(combo_生年日, "01");						//B4

		// Gender selects code "0" from its code list. Age is emptied rather than computed, because
		// no birth year is set yet.
		global.Set_CodeComboStr(combo_性別,"1210","0");
		txt_年齢.Text = "";

		global.Set_StaffCombo(combo_主担当, "");						//B4				ﾌﾙ生成で 初期化される
		global.Set_StaffCombo(combo_副担当, "");						//B4				ﾌﾙ生成で 初期化される

		// The shop combo preselects the logged-in shop. For example, an m_iShopCode of 3 is passed
		// as the string "3" to choose that entry.
		global.Set_ShopListCombo(combo_所属店舗,global.m_iShopCode.ToString());	// 名称長ｺﾝﾎﾞに 全表示


		txt_備考.Text = "";

		// The typed text of the sixteen profile combos is emptied first; the Set_Combo_コメント calls
		// that follow then reload their item lists. Clearing the text separately ensures no
		// free-typed value from the previous record stays on screen.
		combo_苦手.Text = "";
		combo_習事.Text = "";
		combo_学校.Text = "";
		combo_ペット.Text = "";
		combo_血液型.Text = "";
		combo_出身地.Text = "";
		combo_来店理由.Text = "";
		combo_アレルギー.Text = "";
		combo_家族構成.Text = "";
		combo_趣味.Text = "";

		combo_子供.Text = "";
		combo_好有名人.Text = "";
		combo_好話題.Text = "";
		combo_雰囲気.Text = "";
		combo_口数.Text = "";
		combo_職業.Text = "";

		// The sixteen profile combos all pass an empty string as the second argument. The custom
		// combos further down pass their own control name instead, so each of those can get its
		// own list.
		global.Set_Combo_コメント(combo_苦手,"");
		global.Set_Combo_コメント(combo_習事,"");
		global.Set_Combo_コメント(combo_学校,"");
		global.Set_Combo_コメント(combo_ペット,"");
		global.Set_Combo_コメント(combo_血液型,"");
		global.Set_Combo_コメント(combo_出身地,"");
		global.Set_Combo_コメント(combo_来店理由,"");
		global.Set_Combo_コメント(combo_アレルギー,"");
		global.Set_Combo_コメント(combo_家族構成,"");
		global.Set_Combo_コメント(combo_趣味,"");

		global.Set_Combo_コメント(combo_子供,"");
		global.Set_Combo_コメント(combo_好有名人,"");
		global.Set_Combo_コメント(combo_好話題,"");
		global.Set_Combo_コメント(combo_雰囲気,"");
		global.Set_Combo_コメント(combo_口数,"");
		global.Set_Combo_コメント(combo_職業,"");

//カスタム 項目名 [1放置]＋[2違和感]解消
		Set_カスタム項目名(ref label_Custom01);
		// Together with the call just above, this sets the caption of each of the eighteen custom
		// labels from stored settings, using the label's control name as the lookup key.
		Set_カスタム項目名(ref label_Custom02);
		Set_カスタム項目名(ref label_Custom03);
		Set_カスタム項目名(ref label_Custom04);
		Set_カスタム項目名(ref label_Custom05);
		Set_カスタム項目名(ref label_Custom06);
		Set_カスタム項目名(ref label_Custom07);
		Set_カスタム項目名(ref label_Custom08);
		Set_カスタム項目名(ref label_Custom09);
		Set_カスタム項目名(ref label_Custom10);
		Set_カスタム項目名(ref label_Custom11);
		Set_カスタム項目名(ref label_Custom12);
		Set_カスタム項目名(ref label_Custom13);
		Set_カスタム項目名(ref label_Custom14);
		Set_カスタム項目名(ref label_Custom15);
		Set_カスタム項目名(ref label_Custom16);
		Set_カスタム項目名(ref label_Custom17);
		Set_カスタム項目名(ref label_Custom18);

		// Each custom combo passes its own Name as the key. For example, combo_custom07 asks for
		// the list stored under "combo_custom07", so the eighteen combos can hold eighteen
		// different lists.
		global.Set_Combo_コメント(combo_custom01, combo_custom01.Name);		//B4
		global.Set_Combo_コメント(combo_custom02, combo_custom02.Name);		//B4
		global.Set_Combo_コメント(combo_custom03, combo_custom03.Name);		//B4
		global.Set_Combo_コメント(combo_custom04, combo_custom04.Name);		//B4
		global.Set_Combo_コメント(combo_custom05, combo_custom05.Name);		//B4
		global.Set_Combo_コメント(combo_custom06, combo_custom06.Name);		//B4
		global.Set_Combo_コメント(combo_custom07, combo_custom07.Name);		//B4
		global.Set_Combo_コメント(combo_custom08, combo_custom08.Name);		//B4
		global.Set_Combo_コメント(combo_custom09, combo_custom09.Name);		//B4
		global.Set_Combo_コメント(combo_custom10, combo_custom10.Name);		//B4
		global.Set_Combo_コメント(combo_custom11, combo_custom11.Name);		//B4
		global.Set_Combo_コメント(combo_custom12, combo_custom12.Name);		//B4
		global.Set_Combo_コメント(combo_custom13, combo_custom13.Name);		//B4
		global.Set_Combo_コメント(combo_custom14, combo_custom14.Name);		//B4
		global.Set_Combo_コメント(combo_custom15, combo_custom15.Name);		//B4
		global.Set_Combo_コメント(combo_custom16, combo_custom16.Name);		//B4
		global.Set_Combo_コメント(combo_custom17, combo_custom17.Name);		//B4
		global.Set_Combo_コメント(combo_custom18, combo_custom18.Name);		//B4

		// Photo rows and the photo info label are cleared so no entries from the previous customer
		// remain.
		listView_写真.Items.Clear();
		label_写真情報.Text = "";

		// The old visit history button is shown only while m_iDATA_CONVERT_FLG equals exactly 1.
		// Any other value, including 0 or 2, hides it.
		if (global.m_iDATA_CONVERT_FLG == 1)	//ﾃﾞｰﾀ変換中
			{
			//変換中は終了まで削除しない
			Btn_来店履歴旧データ.Visible = true;
			}
		else
			{
			Btn_来店履歴旧データ.Visible = false;
			}

	// The popup message text and the popup ID label are emptied last, which completes the reset of
	// the popup settings area.
	txt_POPUP文言.Text = "";
	label_写真情報.Text = "";
	label_POPUO_ID.Text       = "";
}




//..............................
//カスタム 項目名 [1放置]＋[2違和感]解消
private	void Set_カスタム項目名(ref Label m_objLBL)
	{
	// Reads the caption from the "顧客カルテ" section using the label's own control name as the key.
	// For example, label_Custom05 is looked up under "label_Custom05".
	String s1;
		s1 = global.Get_DB_INI ("顧客カルテ",m_objLBL.Name);		//key,get_Value
		// Both an empty string and null fall back to the fixed "ｶｽﾀﾑ項目" caption, so a custom field
		// with no stored name still shows a label instead of going blank.
		if(	s1 == "" || s1 == null)
			{
			m_objLBL.Text = "ｶｽﾀﾑ項目";
			}
		else
			{
			m_objLBL.Text = s1;
			}
	}

//..............................
//listView_来店履歴
private void Set_listView_来店履歴()
{
}


//...........B5
//プロフィールデータを削除する
private void Set_Delete_Data(string m_sCALL_USER_ID)
{
	// Only a No answer cancels. Any other dialog result continues to the update. The message shows
	// the ID that is about to be trashed.
	if (global.Show_MSG_YesNo(this, new frmMsg_YesNo(), "本当に削除しますか？\n※まずゴミ箱移動となります。"
														+ "\n"
														+ "\n顧客ID=" + m_sCALL_USER_ID) == DialogResult.No) { return; }


	long lUserId;
	// The ID must parse as a long before any SQL is built. A value such as "12a" or "" shows the
	// error dialog and returns without touching the database. Text such as " 0042" parses to 42.
	if (!long.TryParse(m_sCALL_USER_ID, out lUserId))
	{
		global. Show_ErrorMessage     (this, new frmError (), "データ更新に失敗しました。"
															+ "\n"
															+ "\n処理は完了していません。");
		return;
	}

	string sSQL;
	clsStr clsS= new clsStr();

	// Builds a single UPDATE that only sets DELETE_FLG to 1 and records when and by whom the
	// change was made. The row itself stays in MST_USER. With ID 42 the statement ends in "Where
	// USER_ID=42".
	sSQL = "";
	sSQL = sSQL + " UPDATE MST_USER ";
	sSQL = sSQL + " SET ";
	sSQL = sSQL + "  DELETE_FLG=1";					//=1なら削除ﾌﾗｸﾞON

	// The timestamp is today's DateTime.Now turned into a string and passed through
	// clsStr.StrDateTime, which formats it for the SQL text.
	sSQL = sSQL + " ,UPDATE_DATE    =" + clsS.StrDateTime(System.DateTime.Now.ToString());
	// The staff ID is concatenated directly from global.m_sSTAFF_ID, so the statement depends on
	// that value being set when this runs.
	sSQL = sSQL + " ,UPDATE_STAFF_ID=" + global.m_sSTAFF_ID;

	sSQL = sSQL + " Where";
	// The parsed long is formatted again here instead of reusing the caller's raw text, so input
	// like " 0042" reaches the WHERE clause as 42.
	sSQL = sSQL + "   USER_ID=" + lUserId.ToString();

	// Only the boolean returned by SQL_Execute decides which dialog appears. On false the error
	// dialog reports that the process did not finish, and the form's fields are left unchanged in
	// either case.
	if (global.m_objDB.SQL_Execute(sSQL) == true)
	{
		global.Show_MSG           (this, new frmMsg()      , "ゴミ箱に移動しました。"+ "\n60日後に自動削除されます。");
	}
	else
	{
		global. Show_ErrorMessage     (this, new frmError (), "データ更新に失敗しました。"
															+ "\n"
															+ "\n処理は完了していません。");
	}
}



    }//class

}//namespace
