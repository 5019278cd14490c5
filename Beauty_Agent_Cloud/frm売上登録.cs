/*
 * Runs a POS sales-entry screen: it loads customer details, pages department, product and
 * payment-method buttons out of shared master arrays, and shows the register's line items,
 * payments and totals. On load, Ctrl_Initialize resets the register object and the numeric-entry
 * state, issues a new slip number, fills the button grids and customer fields, and zeroes the
 * totals. Each button grid is a fixed array of designer buttons that is refilled page by page from
 * a start index, which is (page − 1) × page size. Choosing a department rebuilds a local product
 * buffer filtered by department code and pages it onto 36 product buttons. Set_POS会計_Display
 * redraws both list views and the four total labels from the register object, negating the figures
 * in refund mode.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Web;
using CButtonLib;


/// <summary>
/// 売上登録画面
/// </summary>
public partial class frm売上登録 : System.Windows.Forms.Form
{
    #region メンバー

    /// <summary>
    /// Count, total, amount tendered and change shown by Set_Display; Ctrl_Initialize resets all
    /// four to zero.
    /// </summary>
    public int m_i点数 = 0;
    public int m_i合計 = 0;
    public int m_i預り = 0;
    public int m_i釣り = 0;
    private bool m_b返金モード = false;

    /// <summary>
    /// Page sizes for each button grid; each one must equal the number of designer buttons mapped
    /// into the matching array, or the paging loops would index past the array.
    /// </summary>
    private const int m_i部門MAX_Item = 8;
    /// <summary>
    /// Row index in the department master array of the first department on the current page,
    /// computed as (page − 1) × 8, so page 3 starts at row 16.
    /// </summary>
    private int m_iCStart_部門リスト;
    private const int m_i商品MAX_Item = 36;
    private int m_iCStart_商品リスト;
    private const int m_i会計MAX_Item = 22;
    private int m_iCStart_会計リスト;

    public string m_sUSER_ID = "";
    public string m_sUSER_NAME = "";
    public string m_sUSER_誕生日 = "";
    public string m_sUSER_ランク = "";
    public string m_sUSER_前回来店日 = "";
    private string m_s選択_GridType = "";
    private int m_i支払選択中_DB_LineNo = -1;
    private int m_i明細選択中_DB_LineNo = -1;
    private clsRegi cRegi = new clsRegi();
    private clsTisuu cTisu = new clsTisuu();

    /// <summary>
    /// Designer buttons gathered into arrays so the paging code can fill them by index.
    /// </summary>
    private CButton[] m_Btn_部門 = new CButton[8];
    private int m_iPageNo_部門リスト = 1;
    private int m_iPagMAX_部門リスト = 1;

    private CButton[] m_Btn_商品 = new CButton[36];
    private string m_s商品絞込 = "";
    private int m_iPageNo_商品リスト = 1;
    private int m_iPagMAX_商品リスト = 1;
    /// <summary>
    /// Working copy of the product rows for the selected department; rows are packed from index 0,
    /// and the first row with an empty column 0 marks the end of the list.
    /// </summary>
    private string[,] m_sRs商品 = new string[2000, 25];

    private int m_iPageNo_会計リスト = 1;
    private int m_iPagMAX_会計リスト = 1;
    private string[,] m_sRs会計 = new string[1000, 15];
    private CButton[] m_Btn_会計 = new CButton[22];

    #endregion

    #region コントロール

    private System.Windows.Forms.Label label2;
    private System.Windows.Forms.TextBox txt_USER_ID;
    private System.Windows.Forms.Panel Panel_Header;
    private CButton Btn_ヘルプ;
    private System.Windows.Forms.Label Label_Title;
    private CButton Btn_閉じる;
    private System.Windows.Forms.ListView ListView_明細;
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
    private System.Windows.Forms.Panel Panel_アイテム;
    internal CButton Btn_部門08;
    internal CButton Btn_部門07;
    internal CButton Btn_部門06;
    internal CButton Btn_部門05;
    internal CButton Btn_部門04;
    internal CButton Btn_部門03;
    internal CButton Btn_部門02;
    internal CButton Btn_部門01;
    private System.Windows.Forms.Panel Panel_置数;
    internal CButton CBtn_小計;
    public CButton CBtn_その他;
    internal CButton CBtn_T_500;
    internal CButton CBtn_T_1000;
    public CButton CBtn_T_現計;
    internal CButton CBtn_T_5000;
    internal CButton CBtn_T_10000;
    internal CButton CBtn_T_CL;
    internal CButton CBtn_T_BS;
    internal CButton CBtn_T_KoSu;
    internal CButton CBtn_Ten_00;
    internal CButton CBtn_Ten_0;
    internal CButton CBtn_Ten_000;
    internal CButton CBtn_Ten_3;
    internal CButton CBtn_Ten_2;
    internal CButton CBtn_Ten_1;
    internal CButton CBtn_Ten_6;
    internal CButton CBtn_Ten_5;
    internal CButton CBtn_Ten_4;
    internal CButton CBtn_Ten_9;
    internal CButton CBtn_Ten_8;
    internal CButton CBtn_Ten_7;
    private System.Windows.Forms.Label lbl_TchSu_Display;
    internal CButton Btn_支払;
    internal CButton Btn_商品36;
    internal CButton Btn_商品35;
    internal CButton Btn_商品34;
    internal CButton Btn_商品33;
    internal CButton cButton44;
    internal CButton cButton45;
    internal CButton Btn_商品32;
    internal CButton Btn_商品31;
    internal CButton Btn_商品30;
    internal CButton Btn_商品29;
    internal CButton Btn_商品28;
    internal CButton Btn_商品27;
    internal CButton Btn_商品26;
    internal CButton Btn_商品25;
    internal CButton Btn_商品24;
    internal CButton Btn_商品23;
    internal CButton Btn_商品22;
    internal CButton Btn_商品21;
    internal CButton Btn_商品20;
    internal CButton Btn_商品19;
    internal CButton Btn_商品18;
    internal CButton Btn_商品17;
    internal CButton Btn_商品16;
    internal CButton Btn_商品15;
    internal CButton Btn_商品14;
    internal CButton Btn_商品13;
    internal CButton Btn_商品12;
    internal CButton Btn_商品11;
    internal CButton Btn_商品10;
    internal CButton Btn_商品09;
    internal CButton Btn_商品08;
    internal CButton Btn_商品07;
    internal CButton Btn_商品06;
    internal CButton Btn_商品05;
    internal CButton Btn_商品04;
    internal CButton Btn_商品03;
    internal CButton Btn_商品02;
    internal CButton Btn_商品01;
    internal CButton Btn_部門DN;
    internal CButton Btn_部門UP;
    private System.Windows.Forms.Label Label_部門名;
    private System.Windows.Forms.Label label1;
    private System.Windows.Forms.TextBox txt_USER_NAME;
    private System.Windows.Forms.Label label3;
    private System.Windows.Forms.TextBox txt_ランク;
    private System.Windows.Forms.Label label4;
    private System.Windows.Forms.TextBox txt_前回来店日;
    private System.Windows.Forms.Panel Panel_支払;
    internal CButton Btn_支払18;
    internal CButton Btn_支払17;
    internal CButton Btn_支払16;
    internal CButton Btn_支払15;
    internal CButton Btn_支払14;
    internal CButton Btn_支払13;
    internal CButton Btn_支払12;
    internal CButton Btn_支払11;
    internal CButton Btn_支払10;
    internal CButton Btn_支払09;
    internal CButton Btn_支払08;
    internal CButton Btn_支払07;
    internal CButton Btn_支払06;
    internal CButton Btn_支払05;
    internal CButton Btn_支払04;
    internal CButton Btn_支払03;
    internal CButton Btn_支払02;
    internal CButton Btn_支払01;
    private System.Windows.Forms.ListView ListView_支払;
    private System.Windows.Forms.ColumnHeader columnHeader21;
    private System.Windows.Forms.ColumnHeader columnHeader22;
    private System.Windows.Forms.ColumnHeader columnHeader23;
    private System.Windows.Forms.ColumnHeader columnHeader24;
    private System.Windows.Forms.ColumnHeader columnHeader25;
    private System.Windows.Forms.ColumnHeader columnHeader26;
    private System.Windows.Forms.ColumnHeader columnHeader27;
    private System.Windows.Forms.ColumnHeader columnHeader28;
    private System.Windows.Forms.ColumnHeader columnHeader29;
    private System.Windows.Forms.ColumnHeader columnHeader30;
    private System.Windows.Forms.ColumnHeader columnHeader31;
    private System.Windows.Forms.ColumnHeader columnHeader32;
    private System.Windows.Forms.ColumnHeader columnHeader33;
    private System.Windows.Forms.Panel panel_Command;
    private CButton Btn_明細_行取消;
    private CButton Btn_注文取消;
    private CButton Btn_明細詳細;
    private CButton Btn_PLU入力;
    private System.Windows.Forms.Label Label_釣り;
    private System.Windows.Forms.Label lblTsuriL;
    private System.Windows.Forms.Label Label_預り;
    private System.Windows.Forms.Label lblAzukariL;
    private System.Windows.Forms.Label Label_合計;
    private System.Windows.Forms.Label Label_点数;
    private System.Windows.Forms.Label lblGoukeiL;
    private System.Windows.Forms.Label label5;
    private System.Windows.Forms.TextBox txt_誕生日;
    private CButton Btn_受付;
    private CButton Btn_カルテ;
    private CButton Btn_仮登録;
    private System.Windows.Forms.Label Label_PageNo_商品;
    private System.Windows.Forms.Label Label_PageNo_部門;
    private System.Windows.Forms.Panel Panel_Footer;
    private CButton Btn_新規;
    private CButton Btn_ドロワ開く;
    private CButton Btn_顧客検索;
    private System.Windows.Forms.Label Label_PageNo_会計;
    internal CButton Btn_もどる;
    internal CButton Btn_支払_DN;
    internal CButton Btn_支払_UP;
    internal CButton CBtn_T_50;
    internal CButton CBtn_T_100;
    internal CButton Btn_支払22;
    internal CButton Btn_支払21;
    internal CButton Btn_支払20;
    internal CButton Btn_支払19;
    private System.Windows.Forms.Label Label_支払名;
    private System.Windows.Forms.ComboBox combo_担当者;
    private System.Windows.Forms.Label label9;
    private System.Windows.Forms.ComboBox combo_指名;
    private System.Windows.Forms.Label label6;
    private System.Windows.Forms.ComboBox combo_新規;
    private System.Windows.Forms.Label label7;

    #endregion

    #region Windows フォーム デザイナで生成されたコード

    /// <summary>
    /// SetCommonStyle runs after InitializeComponent because the designer controls only exist once
    /// that call has returned.
    /// </summary>
    public frm売上登録()
    {
        //この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent();

        //ＨＥＬＰボタンを表示させる
        this.Width = 1024;

        //共通の画面スタイル
        global.Set_CommonStyle(this);
    }

    private System.ComponentModel.IContainer components;

    #endregion
    /// <summary>
    /// Initialization must run first: it clears the customer fields and the lists that a customer
    /// lookup would fill.
    /// </summary>
    private void frm売上登録_Load(object sender, System.EventArgs e){
		Ctrl_Initialize();

		// ユーザーIDから、顧客マスターのユーザー情報を表示します
		if (m_sUSER_ID != "")
		{
			// Only runs when a caller has set m_sUSER_ID before the form is shown.
			Call_Data(m_sUSER_ID);
		}
	}
	/// <summary>
	/// コントロールの初期化
	/// </summary>
	private void Ctrl_Initialize(){

		// Clears the register and the numeric-entry state, then takes a new slip number, so each
		// time the form opens it starts on an empty slip.
		cRegi.Init();
		cTisu.Clear();
		Init_TenKey();		

		//新規伝票番号
		cRegi.Set_New_DEN_No();

		Panel_アイテム.BackColor =  Color.Transparent;
		Panel_支払.BackColor =  Color.Transparent;
		Panel_置数.BackColor =  Color.Transparent;

		//部門ボタン
		Set_部門ボタン_proc();

		//商品リスト
		Set_商品リスト_proc("1");

		//会計ボタン
		Set_会計ボタン_proc();
					
		//顧客情報
		Set_顧客情報_Proc();
		//担当者

		global.Set_StaffCombo(combo_担当者, "");

		//指名		
		global.Set_CodeCombo(combo_指名, "1190","0");

		//新規
		global.Set_CodeCombo(combo_新規, "1160","0");


		//リストをクリアする
		ListView_明細.Items.Clear();
		// Empties both list views so no rows from an earlier slip remain while the totals below
		// are set to zero.
		ListView_支払.Items.Clear();

		//点数、合計をプロパティに付ける
		m_i点数 = 0;
		m_i合計 = 0;
		m_i預り = 0;
		m_i釣り = 0;
		// Shows the four zeroed totals; Set_POS会計_Display later writes the same labels from the
		// register's own totals.
		Set_Display();

	}
	/// <summary>
	/// 顧客情報を表示します。
	/// </summary>
	private void Set_顧客情報_Proc(){
		//ユーザー情報
		string sSQL = "";
		// Result buffer for the query; only row 0, columns 1 to 4, are read below.
		string[,] sRs = new string[9,9];

		// The fields are cleared first, so an empty ID, a non-numeric ID or a failed lookup all
		// leave the customer area blank.
		txt_USER_ID.Text = "";
		txt_USER_NAME.Text = "";
		txt_ランク.Text = "";
		txt_前回来店日.Text = "";
		txt_誕生日.Text = "";

		if (m_sUSER_ID == "")
		{
			return;
		}

		long lUSER_ID;
		// The ID must parse as a long. The query below is built from the parsed number, so only
		// digits reach the SQL text; an ID such as "12a" returns here with nothing shown.
		if (!long.TryParse(m_sUSER_ID, out lUSER_ID))
		{
			return;
		}

		//コードから、振り替える
		sSQL = "";
		sSQL += "SELECT ";
		sSQL += "   USER_ID";
		sSQL += "  ,USER_NAME";
		sSQL += "  ,BIRTHDAY";		
		sSQL += "  ,SAISYU_RAITEN_BI";
		sSQL += "  ,RANK1";
		sSQL += "  ,RANK2";
        sSQL += " FROM MST_USER ";
		sSQL += " Where ";
		sSQL += "  USER_ID=" + lUSER_ID.ToString();
		sSQL = sSQL ?? "";
        
        
		// A result of zero or less means no customer row came back, so the fields stay cleared.
		if (global.m_objDB.SQL_Select(sSQL, sRs) <= 0)
		{
			return;
		}

		// Column indexes follow the SELECT order: 1 name, 2 birthday, 3 last visit date, 4 RANK1;
		// the two dates go through getDateString before display.
		m_sUSER_NAME = sRs[0, 1];
		m_sUSER_誕生日 = global.getDateString(sRs[0, 2]);
		m_sUSER_前回来店日 = global.getDateString(sRs[0, 3]);
		m_sUSER_ランク = sRs[0, 4];
		
		txt_USER_ID.Text = m_sUSER_ID;
		txt_USER_NAME.Text = m_sUSER_NAME;
		txt_誕生日.Text = m_sUSER_誕生日;
		txt_前回来店日.Text = m_sUSER_前回来店日;
		txt_ランク.Text = m_sUSER_ランク;
	}
	/// <summary>
	/// 画面の左下の個所を表示します。
	/// </summary>
	private void Set_Display(){
		// "#,##0" adds thousands separators and shows at least one digit, so 12345 becomes
		// "12,345" and 0 becomes "0".
		Label_点数.Text = m_i点数.ToString("#,##0");
		Label_合計.Text = m_i合計.ToString("#,##0");
		Label_預り.Text = m_i預り.ToString("#,##0");
		Label_釣り.Text = m_i釣り.ToString("#,##0");
	}

	#region コントロール イベント

	#region ヘルプ／閉じるボタン	

	/// <summary>
	/// Opens the help screen with empty arguments for this form.
	/// </summary>
	private void Btn_ヘルプ_ClickButtonArea(object Sender, MouseEventArgs e){
		//ＨＥＬＰ画面の呼出
		global.Show_HELP_Proc(this, "", "");
	}
	private void Btn_閉じる_ClickButtonArea(object Sender, MouseEventArgs e){
		Close();
	}
	#endregion
	#region ウェィンドウの移動を処理


	//マウス移動
	private void Panel_Header_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
	{
		//左マウスがクリックされた時だけ移動処理を行う
		if ((e.Button & System.Windows.Forms.MouseButtons.Left) == System.Windows.Forms.MouseButtons.Left)
		{
			// Moves the form by the cursor's offset from the point pressed in MouseDown. For
			// example, pressing at (10,5) and dragging to (30,8) shifts the form 20 pixels right
			// and 3 down; the panel moves with the form, so the offset is measured again on each
			// event.
			this.Left += (e.X - mousePoint.X);
			this.Top += (e.Y - mousePoint.Y);
		}
	}
	//マウス下げ
	private void Panel_Header_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
	{
		//左ボタンでクリックされた時だけ移動を有効にする
		if ((e.Button & System.Windows.Forms.MouseButtons.Left) == System.Windows.Forms.MouseButtons.Left)
		{
			// Records where the left button went down; MouseMove reads this point, so a drag only
			// works after a left-button press on the header.
			mousePoint = new Point(e.X,  e.Y);
		}
	}
	/// <summary>
	/// Press position in header-panel coordinates, shared by the two drag handlers.
	/// </summary>
	private System.Drawing.Point mousePoint;

	#endregion

	#region 部門ボタン

	/// <summary>
	/// 部門ボタン
	/// </summary>
	private void Set_部門ボタン_proc()
	{
		// Maps and blanks the eight buttons before the first page is drawn.
		Set_部門_初期化_proc();

		// Always starts at the first department; the page number itself is not reset here.
		m_iCStart_部門リスト = 0;

		Set_部門リスト_Pegeing();
	}
	/// <summary>
	/// Puts the designer buttons into m_Btn_部門 in order 01 to 08, so array index i shows the i-th
	/// department on the page, then blanks them and resets their colours.
	/// </summary>
	private void Set_部門_初期化_proc()
	{
		int k = 0;

		m_Btn_部門[k] = Btn_部門01;
		k++;
		m_Btn_部門[k] = Btn_部門02;
		k++;
		m_Btn_部門[k] = Btn_部門03;
		k++;
		m_Btn_部門[k] = Btn_部門04;
		k++;
		m_Btn_部門[k] = Btn_部門05;
		k++;
		m_Btn_部門[k] = Btn_部門06;
		k++;
		m_Btn_部門[k] = Btn_部門07;
		k++;
		m_Btn_部門[k] = Btn_部門08;
		k++;

		// Empty Tag and Text mark a button that holds no department; the click handler checks the
		// Tag.
		for(int i=0;i<m_i部門MAX_Item;i++){
			m_Btn_部門[i].Tag = "";
			m_Btn_部門[i].Text = "";
			m_Btn_部門[i].Enabled = true;
		}
		// Every department button goes back to the default gradient.
		Set_部門_色クリア_proc();
	}
	private void Set_部門_色クリア_proc()
	{
		cBlendItems ret = new cBlendItems();
		// Default gradient runs from white at position 0.0 to grey at 1.0; one blend object is
		// shared by all eight buttons.
		ret.iColor = new Color[] {Color.FromArgb(255, 255, 255),Color.FromArgb(128, 128, 128)};
		ret.iPoint = new float[] {0.0f, 1.0f};

		m_Btn_部門[0].ColorFillBlend = ret;
		m_Btn_部門[1].ColorFillBlend = ret;
		m_Btn_部門[2].ColorFillBlend = ret;
		m_Btn_部門[3].ColorFillBlend = ret;
		m_Btn_部門[4].ColorFillBlend = ret;
		m_Btn_部門[5].ColorFillBlend = ret;
		m_Btn_部門[6].ColorFillBlend = ret;
		m_Btn_部門[7].ColorFillBlend = ret;
	}
	private void Set_部門ボタン_色セット(CButton btn)
	{
		cBlendItems ret = new cBlendItems();
		// The selected department gets a white-to-yellow gradient, which sets it apart from the
		// grey default.
		ret.iColor = new Color[] {Color.FromArgb(255, 255, 255),Color.Yellow};
		ret.iPoint = new float[] {0.0f, 1.0f};

		btn.ColorFillBlend = ret;
	}


	#endregion

	#region 部門下
	private void Button_部門Dn_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		// Does nothing on the last page; the page count comes from Set_部門リスト_Pegeing.
		if (m_iPageNo_部門リスト == m_iPagMAX_部門リスト)
		{
			return;
		}
		//現在の出力ページ位置
		m_iPageNo_部門リスト += 1;

		//カーソル位置の移動
		m_iCStart_部門リスト = (m_iPageNo_部門リスト - 1) * m_i部門MAX_Item;

		//部門リスト表示
		Set_部門リスト_Pegeing();
	}
	//部門―リスト画面　初期化
	private void Set_部門リスト_Pegeing()
	{
		//部門の初期化
		Set_部門_初期化_proc();			
	
		//部門の出力数

		for (int i = 0; i < global.cMST.m_sMST_POS_BUMON.GetUpperBound(0); i++)
		{
			// The first empty code row ends the list, and the page count is row / 8 + 1, so with
			// 20 departments the empty row is 20 and 20 / 8 + 1 = 3 pages. If no empty row is
			// found, the previous page count is kept.
			if (global.cMST.m_sMST_POS_BUMON[i, 0] == "" || global.cMST.m_sMST_POS_BUMON[i, 0] == null)
			{
				m_iPagMAX_部門リスト = (i / m_i部門MAX_Item) + 1;
				break;
			}
		}
		//部門ＳＥＴ
		int iS = m_iCStart_部門リスト;
		// Fills at most eight buttons from the start row; when the list ends early, the rest keep
		// the blank state set by Set_部門_初期化_proc.
		for(int i=0;i<m_i部門MAX_Item;i++){

			if (global.cMST.m_sMST_POS_BUMON[iS, 0] == "" || global.cMST.m_sMST_POS_BUMON[iS, 0] == null)
			{
				break;
			}
			// Column 1 holds the department code, which becomes the product filter on click;
			// column 2 is the caption.
			m_Btn_部門[i].Tag = global.cMST.m_sMST_POS_BUMON[iS, 1];
			m_Btn_部門[i].Text = global.cMST.m_sMST_POS_BUMON[iS, 2];
			iS += 1;
		}
	
		// Shown as "current/total", for example "2/3".
		Label_PageNo_部門.Text =  m_iPageNo_部門リスト.ToString() + "/" + m_iPagMAX_部門リスト.ToString();

	}
	#endregion

	#region 部門上
	private void Button_部門Up_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		// Clamps at page 1 and returns, so going up from the first page leaves the list unchanged.
		if (m_iPageNo_部門リスト <= 1)
		{
			m_iPageNo_部門リスト = 1;
			return;
		}
		//現在の出力ページ位置
		m_iPageNo_部門リスト -= 1;

		//カーソル位置の移動
		m_iCStart_部門リスト = (m_iPageNo_部門リスト - 1) * m_i部門MAX_Item;

		//部門リスト表示
		Set_部門リスト_Pegeing();
	}
	#endregion
	#region 部門画面用　共通ボタン
	/// <summary>
	/// Shared Click handler for all eight department buttons; Sender is the button that was
	/// pressed.
	/// </summary>
	private void Button_部門_共通_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		//ボタン色配色
		Set_部門_色クリア_proc();	
		// The colours are reset before the clicked button is highlighted, so only one department
		// is marked at a time.
		Set_部門ボタン_色セット((CButton)Sender);	

		try
		{
			// Product paging goes back to the first page before the new list is built.
			m_iPageNo_商品リスト = 1;			
			//部門に紐付ている商品を表示			
			m_iCStart_商品リスト = 0;
			// A blank button, with no department on this page slot, is highlighted but does not
			// reload the products.
			if (((CButton)Sender).Tag == null || ((CButton)Sender).Tag.ToString() == "")
			{
				return;
			}

			// The button's Tag holds the department code set during paging.
			string sCode = ((CButton)Sender).Tag.ToString();

			Set_商品リスト_proc(sCode);
		}
		catch (Exception ex)
		{
			// The error dialog is shown between the two base-screen calls with true and false.
			global.Set_BeseScreen(this, true);
			global.Show_ErrorMessage(this, new frmError(), ex.Message);
			global.Set_BeseScreen(this, false);
		}

	}
	#endregion

	#region 商品リスト

	#region 画面の初期化
	/// <summary>
	/// Maps Btn_商品01 to 36 into m_Btn_商品 in order, so index i is the i-th product slot on a page.
	/// </summary>
	private void Set_商品リスト_初期化_proc(){
		int i = 0;
		m_Btn_商品[i] = Btn_商品01;
		i += 1;
		m_Btn_商品[i] = Btn_商品02;
		i += 1;
		m_Btn_商品[i] = Btn_商品03;
		i += 1;
		m_Btn_商品[i] = Btn_商品04;
		i += 1;
		m_Btn_商品[i] = Btn_商品05;
		i += 1;
		m_Btn_商品[i] = Btn_商品06;
		i += 1;
		m_Btn_商品[i] = Btn_商品07;
		i += 1;
		m_Btn_商品[i] = Btn_商品08;
		i += 1;
		m_Btn_商品[i] = Btn_商品09;
		i += 1;
		m_Btn_商品[i] = Btn_商品10;
		i += 1;
		m_Btn_商品[i] = Btn_商品11;
		i += 1;
		m_Btn_商品[i] = Btn_商品12;
		i += 1;
		m_Btn_商品[i] = Btn_商品13;
		i += 1;
		m_Btn_商品[i] = Btn_商品14;
		i += 1;
		m_Btn_商品[i] = Btn_商品15;
		i += 1;
		m_Btn_商品[i] = Btn_商品16;
		i += 1;
		m_Btn_商品[i] = Btn_商品17;
		i += 1;
		m_Btn_商品[i] = Btn_商品18;
		i += 1;
		m_Btn_商品[i] = Btn_商品19;
		i += 1;
		m_Btn_商品[i] = Btn_商品20;
		i += 1;
		m_Btn_商品[i] = Btn_商品21;
		i += 1;
		m_Btn_商品[i] = Btn_商品22;
		i += 1;
		m_Btn_商品[i] = Btn_商品23;
		i += 1;
		m_Btn_商品[i] = Btn_商品24;
		i += 1;
		m_Btn_商品[i] = Btn_商品25;
		i += 1;
		m_Btn_商品[i] = Btn_商品26;
		i += 1;
		m_Btn_商品[i] = Btn_商品27;
		i += 1;
		m_Btn_商品[i] = Btn_商品28;
		i += 1;
		m_Btn_商品[i] = Btn_商品29;
		i += 1;
		m_Btn_商品[i] = Btn_商品30;
		i += 1;
		m_Btn_商品[i] = Btn_商品31;
		i += 1;
		m_Btn_商品[i] = Btn_商品32;
		i += 1;
		m_Btn_商品[i] = Btn_商品33;
		i += 1;
		m_Btn_商品[i] = Btn_商品34;
		i += 1;
		m_Btn_商品[i] = Btn_商品35;
		i += 1;
		m_Btn_商品[i] = Btn_商品36;
		i += 1;

		//ボタンを白にして、テキストに何も入っていないように見せる
		for(int u=0;u<m_i商品MAX_Item;u++){
			// All three text areas and the Tag are cleared, so slots past the end of the list show
			// nothing and carry no code.
			m_Btn_商品[u].Text = "";
			m_Btn_商品[u].Text1 = "";
			m_Btn_商品[u].Text2 = "";
			m_Btn_商品[u].Tag = "";
		}

		// Every product button goes back to a white background with black text.
		Btn_商品_色クリア_proc();
	}
	/// <summary>
	/// Restores white-on-black colours on all 36 product buttons.
	/// </summary>
	private void Btn_商品_色クリア_proc(){
		for(int i=0;i<m_i商品MAX_Item;i++){
			m_Btn_商品[i].BackColor = System.Drawing.Color.White;
			m_Btn_商品[i].ForeColor = System.Drawing.Color.Black;
		}
	}

	#endregion

	#region 商品リスト
	/// <summary>
	/// 部門で絞り込んだ商品リストを表示
	/// </summary>
	private void Set_商品リスト_proc(string m_s部門CD)
	{
		// Entry point for building the product list from a department code; Ctrl_Initialize calls
		// it with "1" so the screen opens filtered on that code.
		Set_商品リスト_一般_proc(m_s部門CD);
	}
	/// <summary>
	/// Rebuilds m_sRs商品 for the given department and then shows the page set by m_iCStart_商品リスト.
	/// </summary>
	private void Set_商品リスト_一般_proc(string m_s部門CD)
	{
        //商品マスターから部門に該当する商品を２次元配列に格納する
        Array.Clear(m_sRs商品, 0, m_sRs商品.Length);

        // Next free row in the buffer; matches are packed from row 0 up with no gaps.
        int i = 0;

        // An empty code copies master data without filtering.
        if (m_s部門CD == "")
        {
            Array.Copy(global.cMST.m_sMST_POS_ITEM, m_sRs商品, 2000);
        }
        else
        {
            // Scans the first 2000 master rows; column 5 holds the department code.
            for (int n = 0; n < 2000; n++)
            {
                if (global.cMST.m_sMST_POS_ITEM[n, 5] == m_s部門CD)
                {
                    // Copies columns 0 to 7 of each matching row, so matches found at master rows
                    // 3 and 10 land in buffer rows 0 and 1.
                    m_sRs商品[i, 0] = global.cMST.m_sMST_POS_ITEM[n, 0];
                    m_sRs商品[i, 1] = global.cMST.m_sMST_POS_ITEM[n, 1];
                    m_sRs商品[i, 2] = global.cMST.m_sMST_POS_ITEM[n, 2];
                    m_sRs商品[i, 3] = global.cMST.m_sMST_POS_ITEM[n, 3];
                    m_sRs商品[i, 4] = global.cMST.m_sMST_POS_ITEM[n, 4];
                    m_sRs商品[i, 5] = global.cMST.m_sMST_POS_ITEM[n, 5];
                    m_sRs商品[i, 6] = global.cMST.m_sMST_POS_ITEM[n, 6];
                    m_sRs商品[i, 7] = global.cMST.m_sMST_POS_ITEM[n, 7];
                    i += 1;
                }
            }
        }

		// The earlier Array.Clear blanks every row after the last match, and the end-of-list test
		// depends on those blank rows.
		Set_商品リスト_Pegeing();
	}
	/// <summary>
	/// Draws one page of up to 36 products from m_sRs商品, starting at m_iCStart_商品リスト.
	/// </summary>
	private void Set_商品リスト_Pegeing(){
		int n;
		// Blanks all product buttons first, so a short last page leaves no captions from the page
		// before.
		Set_商品リスト_初期化_proc();

		//商品の最大表示数
		for (int i = 0; i < m_sRs商品.GetUpperBound(0); i++)
		{
			if (m_sRs商品[i, 0] == "" || m_sRs商品[i, 0] == null)
			{
                // The page count is row / 36 + 1 at the first empty row, so 40 products give 40 /
                // 36 + 1 = 2 pages.
                m_iPagMAX_商品リスト = (i / m_i商品MAX_Item) + 1;
                break;
			}
		}

        //ボタンに商品情報をセットする

        n = m_iCStart_商品リスト;
		// Stops at the first empty row, which leaves the remaining slots blank.
		for(int i=0;i<m_i商品MAX_Item;i++){
			if (m_sRs商品[n, 0] == "" || m_sRs商品[n, 0] == null)
			{
				break;
			}

			// Column 1 becomes the button's Tag, column 4 its caption, and column 7 is formatted
			// as an amount for the second text line in dark red.
			m_Btn_商品[i].Tag = m_sRs商品[n, 1];
			m_Btn_商品[i].Text = m_sRs商品[n, 4];
			m_Btn_商品[i].Text2 = global.getKingaku(m_sRs商品[n, 7]);
			m_Btn_商品[i].Text2_ForeColor = Color.DarkRed;

			n += 1;
		}
	
		//ページ番号
		Label_PageNo_商品.Visible = true;
		// Shown as "current/total", for example "1/2".
		Label_PageNo_商品.Text =  m_iPageNo_商品リスト.ToString() + "/" + m_iPagMAX_商品リスト.ToString();


	}
	#endregion
	#region 商品リスト―商品を上へ

	private void Btn_商品Up_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		// Clamps at page 1 and returns when already on the first page.
		if (m_iPageNo_商品リスト <= 1)
		{
			m_iPageNo_商品リスト = 1;
			return;
		}
		//現在の出力ページ位置
		m_iPageNo_商品リスト -= 1;

		//カーソル位置の移動
		m_iCStart_商品リスト = (m_iPageNo_商品リスト - 1) * m_i商品MAX_Item;

		//商品リスト表示
		Set_商品リスト_Pegeing();
	}
	#endregion
	#region 商品リスト―商品を下へ

	private void Btn_商品Dwn_ClickButtonArea(object Sender, MouseEventArgs e)
	{
		// Does nothing on the last page; otherwise moves the start index forward by 36.
		if (m_iPageNo_商品リスト == m_iPagMAX_商品リスト)
		{
			return;
		}
		//現在の出力ページ位置
		m_iPageNo_商品リスト += 1;

		//カーソル位置の移動
		m_iCStart_商品リスト = (m_iPageNo_商品リスト - 1) * m_i商品MAX_Item;

		//商品リスト表示
		Set_商品リスト_Pegeing();
	}
	#endregion
	#endregion

	#region 決済リスト
	//-------------------------------------------------------
	//リストの更新
	//-------------------------------------------------------
	private void Set_POS会計_Display(){
		
        // Both lists are rebuilt in full from the register object on every refresh.
        Set_明細リスト_proc();

		Set_支払リスト_proc();
		
		// In refund mode the figures are shown negated, so a total of 3000 appears as "-3,000";
		// the values stored in the register are not changed.
		int sign = 1;
		if (m_b返金モード == true)
		{
			sign = -1;
		}
		
		// These labels are written straight from cRegi's totals; the m_i fields used by
		// Set_Display are not updated here.
		Label_点数.Text = ((sign * cRegi.m_oRs合計.Item_GyouSu).ToString("#,##0"));
		Label_合計.Text = (sign * cRegi.m_oRs合計.Goukei_Kingaku_Komi).ToString("#,##0");
		Label_預り.Text = (sign * cRegi.m_oRs合計.AZUKARI_Gaku).ToString("#,##0");
		Label_釣り.Text = (sign * cRegi.m_oRs合計.TURI).ToString("#,##0");
	}
	//-------------------------------------------------------
	//支払リスト
	//-------------------------------------------------------
	private void Set_支払リスト_proc(){
		ListViewItem Li;

		// Rebuilt from scratch on every call, so the list always matches the register's payment
		// lines.
		ListView_支払.Items.Clear();

		// m_i会計_LineNo is the count of payment lines, so rows 0 to count − 1 are shown.
		for(int i=0;i<cRegi.m_i会計_LineNo;i++){

			Li = ListView_支払.Items.Add("");

			
            // Column 0 is the line number; columns 1 to 8 stay empty.
            Li.Text = cRegi.m_oRs会計[i].LINE_NO.ToString();
			Li.SubItems.Add("");
			Li.SubItems.Add("");
			Li.SubItems.Add("");
			Li.SubItems.Add("");
			Li.SubItems.Add("");
			Li.SubItems.Add("");
			Li.SubItems.Add("");
			Li.SubItems.Add("");
			// Name goes in column 9, quantity in column 11 and amount in column 12, the same
			// positions that hold name, quantity and amount in the detail list.
			Li.SubItems.Add(cRegi.m_oRs会計[i].KAIKEI_NAME);
			Li.SubItems.Add("");
			Li.SubItems.Add(cRegi.m_oRs会計[i].KAIKEI_QTY.ToString());
			Li.SubItems.Add(cRegi.m_oRs会計[i].KAIKEI_URIAGE.ToString("#,##0"));
			
		}
	}

	//-------------------------------------------------------
	//明細リスト
	//-------------------------------------------------------
	private void Set_明細リスト_proc(){

		// Builds one row per register detail line; columns 1 to 8 hold raw values, and columns 9
		// to 12 repeat name, unit price, quantity and amount for display.
		ListViewItem Li;

		ListView_明細.Items.Clear();

		// m_i明細_LineNo is the count of detail lines; the list is cleared first and then rebuilt.
		for(int i=0;i<cRegi.m_i明細_LineNo;i++){

			Li =  ListView_明細.Items.Add("");
			Li.Text = cRegi.m_oRs明細[i].LINE_NO.ToString();
			Li.SubItems.Add(cRegi.m_oRs明細[i].PLU_CODE);
			Li.SubItems.Add(cRegi.m_oRs明細[i].PLU_NAME);
			Li.SubItems.Add(cRegi.m_oRs明細[i].Tanka_Komi.ToString());
			Li.SubItems.Add(cRegi.m_oRs明細[i].Suryo.ToString());
			Li.SubItems.Add(cRegi.m_oRs明細[i].Kingaku_Komi.ToString());
			Li.SubItems.Add(cRegi.m_oRs明細[i].NEWARIBIKI_ID.ToString());
			Li.SubItems.Add(cRegi.m_oRs明細[i].NEWARIBIKI_GAKU.ToString());
			Li.SubItems.Add(cRegi.m_oRs明細[i].NEWARIBIKI_NAME);

            
            // Unit price and amount are formatted with thousands separators here, while columns 3
            // and 5 hold the same values unformatted.
            Li.SubItems.Add(cRegi.m_oRs明細[i].PLU_NAME);
            Li.SubItems.Add(cRegi.m_oRs明細[i].Tanka_Komi.ToString("#,##0"));
            Li.SubItems.Add(cRegi.m_oRs明細[i].Suryo.ToString());
            Li.SubItems.Add(cRegi.m_oRs明細[i].Kingaku_Komi.ToString("#,##0"));

            
            // A line whose LINE_DELETE_FLG is 1 stays in the list but is drawn struck through in
            // red.
            if (cRegi.m_oRs明細[i].LINE_DELETE_FLG == 1)
            {
                // A new Font is built from the item's current font with only the style changed.
                Li.Font = new Font(Li.Font, FontStyle.Strikeout);
                Li.ForeColor = System.Drawing.Color.Red;
            }

        }

    }
	#endregion

	#region 会計ボタン

	/// <summary>
	/// Fills up to 22 payment-method buttons from the payment master, starting at row 0.
	/// </summary>
	private void Set_会計ボタン_proc(){
		Set_会計_初期化_proc();

		// Stops at the first row whose column 0 is null or empty; any buttons after it are not
		// filled here.
		for(int i=0;i<m_i会計MAX_Item;i++){
			if (global.cMST.m_sMST_POS_KAIKEI[i,0] == null || global.cMST.m_sMST_POS_KAIKEI[i,0] == "")
			{
				break;
			}

			// Column 2 goes into the Tag; column 3 is the caption.
			m_Btn_会計[i].Tag = global.cMST.m_sMST_POS_KAIKEI[i,2];
			// "<BR>" in the master caption becomes a line break, so one master entry can show as
			// two lines on a button.
			m_Btn_会計[i].Text = global.cMST.m_sMST_POS_KAIKEI[i,3].Replace("<BR>", Environment.NewLine);
		}
	}

	#endregion

	#endregion
}
