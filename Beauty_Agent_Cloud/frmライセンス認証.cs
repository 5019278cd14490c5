/*
 * A license activation dialog that reads and writes license settings in the SYSTEM section through
 * global's INI helpers. On load it clears the key box and status label, then fills them from the
 * stored status ID, status name and key. The save button checks the entered key by its
 * three-character prefix. If the key is accepted, it writes the status, key, timestamp, grade,
 * user limit and product identifier, copies the last three into global fields, shows a message and
 * closes. The header panel's mouse handlers share mousePoint, so the user can drag the window by
 * its header.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data.OleDb;

public class frmライセンス認証 : System.Windows.Forms.Form
{

    public string m_sUSER_ID = "";
    /// <summary>
    /// Cursor position inside the header, recorded when the left button is pressed; MouseMove
    /// measures each drag step from it.
    /// </summary>
    Point mousePoint;

    private System.ComponentModel.IContainer components;
    private System.Windows.Forms.Label label2;
    private System.Windows.Forms.Panel Panel_Footer;
    private System.Windows.Forms.Panel Panel_Header;
    private CButtonLib.CButton Btn_ヘルプ;
    private System.Windows.Forms.Label Label_Title;
    private CButtonLib.CButton Btn_閉じる;
    private CButtonLib.CButton Btn_保存;
    private CButtonLib.CButton Btn_新規;
    private System.Windows.Forms.Label label1;
    private System.Windows.Forms.TextBox txt_認証キー;
    private System.Windows.Forms.Label label3;
    private System.Windows.Forms.Label label4;
    private System.Windows.Forms.Label label_状態;

    public frmライセンス認証()
    {
        InitializeComponent();

        //フォームをコモンスタイルで整える
        global.Set_CommonStyle(this);

    }

    //--------------------------------------------------------------
    // フォームロード
    //--------------------------------------------------------------
    private void frm最適提案日_Load(System.Object sender, System.EventArgs e)
    {
        //各コントロールを初期化する
        Ctrl_Initialize();

        //ライセンス認証情報を取得する
        Call_Data("");

    }

    //--------------------------------------------------------------
    // 各コントロールを初期化する
    //--------------------------------------------------------------
    private void Ctrl_Initialize()
    {
        txt_認証キー.Text = "";

        label_状態.Text = "";

    }

    //--------------------------------------------------------------
    // BA_INIデータからライセンス認証情報を取得する
    //--------------------------------------------------------------
    private void Call_Data(string m_sCALL_ID)
    {

        //状態ID(iniに保存してある)
        string m_s認証状態ID = global.Get_DB_INI_Int("SYSTEM", "ライセンス状態ID").ToString();

        //状態名称(iniに保存してある)
        string m_s認証状態 = global.Get_DB_INI("SYSTEM", "ライセンス状態");

        // For example, ID 1 with status 認証中 gives "1 : 認証中"; an empty or null name is replaced by
        // 記録なし before joining.
        string m_s表示文字列 = "";

        //認証されていない場合は
        if (m_s認証状態 == "" || m_s認証状態 == null)
        {
            m_s認証状態 = "記録なし";
        }

        //表示文字列を組み立てる
        m_s表示文字列 = m_s認証状態ID + " : " + m_s認証状態;

        //ラベルに状態表示
        label_状態.Text = m_s表示文字列;

        //ライセンスキー
        txt_認証キー.Text = global.Get_DB_INI("SYSTEM", "ライセンスキー");
    }

    //--------------------------------------------------------------
    // ライセンスキー妥当性検査
    //--------------------------------------------------------------
    private Boolean Is_ライセンスキー有効(
        string m_sKey,
        ref string m_sAPP,
        ref string m_sTYPE,
        ref int m_sUSER_COUNT
    )
    {
        //キー型ごとの妥当性検査を行う
        if (m_sKey.Length != 16)
        {   //キーの長さが16桁でなければエラー
            return (false);
        }

        //製品識別子を取得
        m_sTYPE = m_sKey.Substring(0, 3);

        // Both outputs get the same three-character prefix, so the settings グレード and 製品識別子 receive
        // identical values.
        m_sAPP = m_sTYPE;

        //キーのタイプごとの処理
        switch (m_sTYPE)
        {
            //LTE_ExcelAddin
            case "LT_":
            // The LT_ and LTE prefixes accept any 16-character key with this prefix and a fixed
            // limit of 200, without looking at the other 13 characters.
            case "LTE":

                //ライセンス人数取得（アドインは200人固定）
                m_sUSER_COUNT = 200;

                return (true);  //常にライセンス有効

            //HC_BizTouch
            case "HC_":
            case "HCM":
            case "HCB":
            case "HCP":

            // H19 and H20 follow the same path as the HC-prefixed keys.
            case "H19":
            case "H20":

                //ライセンス人数取得（BizTouch用）
                int m_nLICENSE_COUNT = (System.Convert.ToInt32(m_sKey.Substring(3, 3))) * 1000;
                m_sUSER_COUNT = m_nLICENSE_COUNT;

                string m_sCHECK = m_sKey.Substring(15, 1);

                //文字列妥当性検査
                clsJAN clsJAN = new clsJAN();

                // The JAN check receives the 13 characters after the prefix, positions 3 to 15, so
                // it covers the count digits and the final character.
                if (!clsJAN.CheckJAN13Digit(m_sKey.Substring(3, 13)))
                {   //検査結果にかかわらず有効とする
                    return (true);
                }

                return (true);

            // Any other prefix returns false, which makes Save_Data show its key error and stop
            // before writing any settings.
            default:
                return (false);
        }
    }

    //--------------------------------------------------------------
    //レコードを保存する
    //--------------------------------------------------------------
    private void Save_Data()
    {
        // Only an exactly empty box is caught here; whitespace-only text goes on to the
        // 16-character length check.
        if (txt_認証キー.Text == "")
        {   //入力がから名の場合
            global.Show_ErrorMessage(this, new frmError(), "キーを入力してください");

            //終了する
            return;
        }

        //暗号化文字列のチェック処理
        string m_sAPP = "";
        string m_sTYPE = "";
        int m_iUSER_COUNT = 0;

        //文字列妥当性検査
        if (Is_ライセンスキー有効(txt_認証キー.Text.ToUpper(), ref m_sAPP, ref m_sTYPE, ref m_iUSER_COUNT) == false)
        {
            // The key was upper-cased only for the check, so a key typed in lowercase with a valid
            // prefix still passes.
            global.Show_ErrorMessage(this, new frmError(), "キーに間違いがあるようです");
            return;
        }

        //キーなどの情報をセットする
        global.Set_DB_INI(
            "SYSTEM"
            , "ライセンス状態ID"
            , "1"
        );
        global.Set_DB_INI(
            "SYSTEM"
            , "ライセンス状態"
            , "認証中"
        );
        // The key is stored as typed, not upper-cased, so a lowercase entry that passed the check
        // is saved in lowercase.
        global.Set_DB_INI(
            "SYSTEM"
            , "ライセンスキー"
            , txt_認証キー.Text
        );
        // The timestamp uses DateTime.ToString with the current culture's format.
        global.Set_DB_INI(
            "SYSTEM"
            , "ライセンスキー保存日時"
            , System.DateTime.Now.ToString()
        );
        global.Set_DB_INI(
            "SYSTEM"
            , "グレード"
            , m_sTYPE
        );
        global.Set_DB_INI(
            "SYSTEM"
            , "顧客管理人数上限"
            , m_iUSER_COUNT.ToString()
        );
        global.Set_DB_INI(
            "SYSTEM"
            , "製品識別子"
            , m_sAPP
        );

        //各項目をglobalに保存
        global.m_sAPP_KUBUN = m_sAPP;
        // The global fields are set as well, so the new values are held in memory in addition to
        // the settings.
        global.m_sAPP_Edition = m_sTYPE;
        global.m_iAPP_USER_COUNT_MAX = m_iUSER_COUNT;

        //認証が受け付けられた旨のメッセージを表示する
        global.Show_MSG(this, new frmMsg(), "認証を予約しました");

        //画面を閉じる
        Close();
    }

    //----------------------------------------
    // ヘルプボタン
    //----------------------------------------
    private void Btn_ヘルプ_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        global.Show_HELP_Proc(this, "", "");

    }

    //----------------------------------------
    // 閉じるボタン
    //----------------------------------------
    private void Btn_閉じる_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        Close();
    }


    //------------------------------------------
    // ヘッダーのドラッグでフォームを移動する
    //------------------------------------------
    private void Panel_Header_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
    {

        //左クリックなら
        if ((e.Button & System.Windows.Forms.MouseButtons.Left) == System.Windows.Forms.MouseButtons.Left)
        {
            // This position is relative to the header panel, not the screen.
            mousePoint = new Point(e.X, e.Y);

        }

    }

    private void Panel_Header_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
    {

        if ((e.Button & System.Windows.Forms.MouseButtons.Left) == System.Windows.Forms.MouseButtons.Left)
        {
            // Each move with the left button held shifts the form by the cursor's offset from the
            // press point. Because the header moves with the form, the cursor stays at the same
            // spot on it; for example, pressing at (10,5) and moving to (14,5) adds 4 to Left.
            this.Left += e.X - mousePoint.X;
            this.Top += e.Y - mousePoint.Y;

        }

    }

    private void Panel_Header_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
    {

    }

    //------------------------------------------
    // ボタンクリック時のイベント
    //------------------------------------------
    private void Btn_新規_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        // Only the text box and status label are cleared and stored settings are unchanged; the
        // stored values appear again the next time the form loads.
        Ctrl_Initialize();

    }

    private void Btn_保存_ClickButtonArea(object Sender, MouseEventArgs e)
    {
        Save_Data();

    }

    #region Windows フォーム デザイナで生成されたコード 
    protected override void Dispose(bool disposing)
    {
        if (disposing)
        {
            if ((components != null))
            {
                components.Dispose();
            }
        }
        base.Dispose(disposing);
    }

    /// <summary>
    /// The Load handler wired near the end of this method runs Ctrl_Initialize and then Call_Data,
    /// so the status label's design-time text "-未認証-" is replaced as soon as the form loads.
    /// </summary>
    private void InitializeComponent()
    {
        this.components = new System.ComponentModel.Container();
        CButtonLib.DesignerRectTracker designerRectTracker9 = new CButtonLib.DesignerRectTracker();
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmライセンス認証));
        CButtonLib.cBlendItems cBlendItems2 = new CButtonLib.cBlendItems();
        CButtonLib.DesignerRectTracker designerRectTracker10 = new CButtonLib.DesignerRectTracker();
        CButtonLib.DesignerRectTracker designerRectTracker1 = new CButtonLib.DesignerRectTracker();
        CButtonLib.cBlendItems cBlendItems1 = new CButtonLib.cBlendItems();
        CButtonLib.DesignerRectTracker designerRectTracker2 = new CButtonLib.DesignerRectTracker();
        CButtonLib.DesignerRectTracker designerRectTracker3 = new CButtonLib.DesignerRectTracker();
        CButtonLib.cBlendItems cBlendItems3 = new CButtonLib.cBlendItems();
        CButtonLib.DesignerRectTracker designerRectTracker4 = new CButtonLib.DesignerRectTracker();
        CButtonLib.DesignerRectTracker designerRectTracker5 = new CButtonLib.DesignerRectTracker();
        CButtonLib.cBlendItems cBlendItems4 = new CButtonLib.cBlendItems();
        CButtonLib.DesignerRectTracker designerRectTracker6 = new CButtonLib.DesignerRectTracker();
        this.label2 = new System.Windows.Forms.Label();
        this.Panel_Footer = new System.Windows.Forms.Panel();
        this.Btn_保存 = new CButtonLib.CButton();
        this.Btn_新規 = new CButtonLib.CButton();
        this.Panel_Header = new System.Windows.Forms.Panel();
        this.Btn_ヘルプ = new CButtonLib.CButton();
        this.Label_Title = new System.Windows.Forms.Label();
        this.Btn_閉じる = new CButtonLib.CButton();
        this.label1 = new System.Windows.Forms.Label();
        this.txt_認証キー = new System.Windows.Forms.TextBox();
        this.label3 = new System.Windows.Forms.Label();
        this.label4 = new System.Windows.Forms.Label();
        this.label_状態 = new System.Windows.Forms.Label();
        this.Panel_Footer.SuspendLayout();
        this.Panel_Header.SuspendLayout();
        this.SuspendLayout();
        // 
        // label2
        // 
        this.label2.AutoSize = true;
        this.label2.BackColor = System.Drawing.Color.Transparent;
        this.label2.Font = new System.Drawing.Font("Meiryo UI", 12F);
        this.label2.ForeColor = System.Drawing.Color.DimGray;
        this.label2.Location = new System.Drawing.Point(12, 53);
        this.label2.Name = "label2";
        this.label2.Size = new System.Drawing.Size(366, 40);
        this.label2.TabIndex = 26;
        this.label2.Text = "ライセンス認証を行います。\r\n下記の項目を入力し、「認証実行」をクリックしてください。";
        // 
        // Panel_Footer
        // 
        this.Panel_Footer.Controls.Add(this.Btn_保存);
        this.Panel_Footer.Controls.Add(this.Btn_新規);
        this.Panel_Footer.Dock = System.Windows.Forms.DockStyle.Bottom;
        this.Panel_Footer.Location = new System.Drawing.Point(0, 527);
        this.Panel_Footer.Name = "Panel_Footer";
        this.Panel_Footer.Size = new System.Drawing.Size(798, 71);
        this.Panel_Footer.TabIndex = 25;
        // 
        // Btn_保存
        // 
        this.Btn_保存.BackColor = System.Drawing.Color.RosyBrown;
        this.Btn_保存.BorderColor = System.Drawing.Color.DimGray;
        designerRectTracker9.IsActive = false;
        designerRectTracker9.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker9.TrackerRectangle")));
        this.Btn_保存.CenterPtTracker = designerRectTracker9;
        cBlendItems2.iColor = new System.Drawing.Color[] {
        System.Drawing.Color.White,
        System.Drawing.Color.FromArgb(((int)(((byte)(192)))), ((int)(((byte)(192)))), ((int)(((byte)(255)))))};
        cBlendItems2.iPoint = new float[] {
        0F,
        1F};
        this.Btn_保存.ColorFillBlend = cBlendItems2;
        this.Btn_保存.ColorFillSolid = System.Drawing.SystemColors.Control;
        this.Btn_保存.Corners.All = ((short)(0));
        this.Btn_保存.Corners.LowerLeft = ((short)(0));
        this.Btn_保存.Corners.LowerRight = ((short)(0));
        this.Btn_保存.Corners.UpperLeft = ((short)(0));
        this.Btn_保存.Corners.UpperRight = ((short)(0));
        this.Btn_保存.FillType = CButtonLib.CButton.eFillType.Linear;
        this.Btn_保存.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
        this.Btn_保存.FocalPoints.CenterPtX = 1F;
        this.Btn_保存.FocalPoints.CenterPtY = 0F;
        this.Btn_保存.FocalPoints.FocusPtX = 0F;
        this.Btn_保存.FocalPoints.FocusPtY = 0F;
        designerRectTracker10.IsActive = false;
        designerRectTracker10.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker10.TrackerRectangle")));
        this.Btn_保存.FocusPtTracker = designerRectTracker10;
        this.Btn_保存.Font = new System.Drawing.Font("Meiryo UI", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
        this.Btn_保存.ForeColor = System.Drawing.Color.DimGray;
        this.Btn_保存.Image = global::Beauty_Agent_Cloud.Properties.Resources.MAIN_SETTING;
        this.Btn_保存.ImageIndex = 0;
        this.Btn_保存.ImageSize = new System.Drawing.Size(24, 24);
        this.Btn_保存.Location = new System.Drawing.Point(82, 4);
        this.Btn_保存.Name = "Btn_保存";
        this.Btn_保存.Shape = CButtonLib.CButton.eShape.Rectangle;
        this.Btn_保存.SideImage = null;
        this.Btn_保存.SideImageSize = new System.Drawing.Size(48, 48);
        this.Btn_保存.Size = new System.Drawing.Size(64, 64);
        this.Btn_保存.TabIndex = 23;
        this.Btn_保存.Text = "認証開始";
        this.Btn_保存.Text1_Font = new System.Drawing.Font("Meiryo UI", 9F);
        this.Btn_保存.Text1_ForeColor = System.Drawing.Color.DarkRed;
        this.Btn_保存.Text2_Font = new System.Drawing.Font("Meiryo UI", 9F);
        this.Btn_保存.Text2_ForeColor = System.Drawing.Color.White;
        this.Btn_保存.Text3_Font = new System.Drawing.Font("Meiryo UI", 9F);
        this.Btn_保存.Text3_ForeColor = System.Drawing.Color.DarkRed;
        this.Btn_保存.Text4_Font = new System.Drawing.Font("Meiryo UI", 9F);
        this.Btn_保存.Text4_ForeColor = System.Drawing.Color.DarkRed;
        this.Btn_保存.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
        this.Btn_保存.TextMargin = new System.Windows.Forms.Padding(2);
        this.Btn_保存.TextShadow = System.Drawing.Color.White;
        this.Btn_保存.UseMnemonic = true;
        this.Btn_保存.ClickButtonArea += new CButtonLib.CButton.ClickButtonAreaEventHandler(this.Btn_保存_ClickButtonArea);
        // 
        // Btn_新規
        // 
        this.Btn_新規.BackColor = System.Drawing.Color.RosyBrown;
        this.Btn_新規.BorderColor = System.Drawing.Color.DimGray;
        designerRectTracker1.IsActive = false;
        designerRectTracker1.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker1.TrackerRectangle")));
        this.Btn_新規.CenterPtTracker = designerRectTracker1;
        cBlendItems1.iColor = new System.Drawing.Color[] {
        System.Drawing.Color.White,
        System.Drawing.Color.FromArgb(((int)(((byte)(192)))), ((int)(((byte)(192)))), ((int)(((byte)(255)))))};
        cBlendItems1.iPoint = new float[] {
        0F,
        1F};
        this.Btn_新規.ColorFillBlend = cBlendItems1;
        this.Btn_新規.ColorFillSolid = System.Drawing.SystemColors.Control;
        this.Btn_新規.Corners.All = ((short)(0));
        this.Btn_新規.Corners.LowerLeft = ((short)(0));
        this.Btn_新規.Corners.LowerRight = ((short)(0));
        this.Btn_新規.Corners.UpperLeft = ((short)(0));
        this.Btn_新規.Corners.UpperRight = ((short)(0));
        this.Btn_新規.FillType = CButtonLib.CButton.eFillType.Linear;
        this.Btn_新規.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
        this.Btn_新規.FocalPoints.CenterPtX = 1F;
        this.Btn_新規.FocalPoints.CenterPtY = 0F;
        this.Btn_新規.FocalPoints.FocusPtX = 0F;
        this.Btn_新規.FocalPoints.FocusPtY = 0F;
        designerRectTracker2.IsActive = false;
        designerRectTracker2.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker2.TrackerRectangle")));
        this.Btn_新規.FocusPtTracker = designerRectTracker2;
        this.Btn_新規.Font = new System.Drawing.Font("Meiryo UI", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
        this.Btn_新規.ForeColor = System.Drawing.Color.DimGray;
        this.Btn_新規.Image = global::Beauty_Agent_Cloud.Properties.Resources.BTN_NEW;
        this.Btn_新規.ImageIndex = 0;
        this.Btn_新規.ImageSize = new System.Drawing.Size(24, 24);
        this.Btn_新規.Location = new System.Drawing.Point(12, 4);
        this.Btn_新規.Name = "Btn_新規";
        this.Btn_新規.Shape = CButtonLib.CButton.eShape.Rectangle;
        this.Btn_新規.SideImage = null;
        this.Btn_新規.SideImageSize = new System.Drawing.Size(48, 48);
        this.Btn_新規.Size = new System.Drawing.Size(64, 64);
        this.Btn_新規.TabIndex = 22;
        this.Btn_新規.Text = "画面クリア";
        this.Btn_新規.Text1_Font = new System.Drawing.Font("Meiryo UI", 9F);
        this.Btn_新規.Text1_ForeColor = System.Drawing.Color.DarkRed;
        this.Btn_新規.Text2_Font = new System.Drawing.Font("Meiryo UI", 9F);
        this.Btn_新規.Text2_ForeColor = System.Drawing.Color.White;
        this.Btn_新規.Text3_Font = new System.Drawing.Font("Meiryo UI", 9F);
        this.Btn_新規.Text3_ForeColor = System.Drawing.Color.DarkRed;
        this.Btn_新規.Text4_Font = new System.Drawing.Font("Meiryo UI", 9F);
        this.Btn_新規.Text4_ForeColor = System.Drawing.Color.DarkRed;
        this.Btn_新規.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
        this.Btn_新規.TextMargin = new System.Windows.Forms.Padding(2);
        this.Btn_新規.TextShadow = System.Drawing.Color.White;
        this.Btn_新規.UseMnemonic = true;
        this.Btn_新規.ClickButtonArea += new CButtonLib.CButton.ClickButtonAreaEventHandler(this.Btn_新規_ClickButtonArea);
        // 
        // Panel_Header
        // 
        this.Panel_Header.Controls.Add(this.Btn_ヘルプ);
        this.Panel_Header.Controls.Add(this.Label_Title);
        this.Panel_Header.Controls.Add(this.Btn_閉じる);
        this.Panel_Header.Dock = System.Windows.Forms.DockStyle.Top;
        this.Panel_Header.Location = new System.Drawing.Point(0, 0);
        this.Panel_Header.Name = "Panel_Header";
        this.Panel_Header.Size = new System.Drawing.Size(798, 48);
        this.Panel_Header.TabIndex = 24;
        this.Panel_Header.Paint += new System.Windows.Forms.PaintEventHandler(this.Panel_Header_Paint);
        this.Panel_Header.MouseDown += new System.Windows.Forms.MouseEventHandler(this.Panel_Header_MouseDown);
        this.Panel_Header.MouseMove += new System.Windows.Forms.MouseEventHandler(this.Panel_Header_MouseMove);
        // 
        // Btn_ヘルプ
        // 
        this.Btn_ヘルプ.BackColor = System.Drawing.Color.RosyBrown;
        this.Btn_ヘルプ.BorderColor = System.Drawing.Color.DimGray;
        designerRectTracker3.IsActive = false;
        designerRectTracker3.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker3.TrackerRectangle")));
        this.Btn_ヘルプ.CenterPtTracker = designerRectTracker3;
        cBlendItems3.iColor = new System.Drawing.Color[] {
        System.Drawing.Color.White,
        System.Drawing.Color.FromArgb(((int)(((byte)(192)))), ((int)(((byte)(192)))), ((int)(((byte)(255)))))};
        cBlendItems3.iPoint = new float[] {
        0F,
        1F};
        this.Btn_ヘルプ.ColorFillBlend = cBlendItems3;
        this.Btn_ヘルプ.ColorFillSolid = System.Drawing.SystemColors.Control;
        this.Btn_ヘルプ.Corners.All = ((short)(0));
        this.Btn_ヘルプ.Corners.LowerLeft = ((short)(0));
        this.Btn_ヘルプ.Corners.LowerRight = ((short)(0));
        this.Btn_ヘルプ.Corners.UpperLeft = ((short)(0));
        this.Btn_ヘルプ.Corners.UpperRight = ((short)(0));
        this.Btn_ヘルプ.FillType = CButtonLib.CButton.eFillType.LinearReversed;
        this.Btn_ヘルプ.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
        this.Btn_ヘルプ.FocalPoints.CenterPtX = 1F;
        this.Btn_ヘルプ.FocalPoints.CenterPtY = 0F;
        this.Btn_ヘルプ.FocalPoints.FocusPtX = 0F;
        this.Btn_ヘルプ.FocalPoints.FocusPtY = 0F;
        designerRectTracker4.IsActive = false;
        designerRectTracker4.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker4.TrackerRectangle")));
        this.Btn_ヘルプ.FocusPtTracker = designerRectTracker4;
        this.Btn_ヘルプ.Font = new System.Drawing.Font("Meiryo UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.Btn_ヘルプ.ForeColor = System.Drawing.Color.DimGray;
        this.Btn_ヘルプ.Image = null;
        this.Btn_ヘルプ.ImageIndex = 0;
        this.Btn_ヘルプ.ImageSize = new System.Drawing.Size(16, 16);
        this.Btn_ヘルプ.Location = new System.Drawing.Point(704, -1);
        this.Btn_ヘルプ.Name = "Btn_ヘルプ";
        this.Btn_ヘルプ.Shape = CButtonLib.CButton.eShape.Rectangle;
        this.Btn_ヘルプ.SideImage = null;
        this.Btn_ヘルプ.SideImageSize = new System.Drawing.Size(48, 48);
        this.Btn_ヘルプ.Size = new System.Drawing.Size(48, 48);
        this.Btn_ヘルプ.TabIndex = 15;
        this.Btn_ヘルプ.Text = "ヘルプ";
        this.Btn_ヘルプ.Text1_Font = new System.Drawing.Font("Meiryo UI", 9F);
        this.Btn_ヘルプ.Text1_ForeColor = System.Drawing.Color.DarkRed;
        this.Btn_ヘルプ.Text2_Font = new System.Drawing.Font("Meiryo UI", 9F);
        this.Btn_ヘルプ.Text2_ForeColor = System.Drawing.Color.White;
        this.Btn_ヘルプ.Text3_Font = new System.Drawing.Font("Meiryo UI", 9F);
        this.Btn_ヘルプ.Text3_ForeColor = System.Drawing.Color.DarkRed;
        this.Btn_ヘルプ.Text4_Font = new System.Drawing.Font("Meiryo UI", 9F);
        this.Btn_ヘルプ.Text4_ForeColor = System.Drawing.Color.DarkRed;
        this.Btn_ヘルプ.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
        this.Btn_ヘルプ.TextMargin = new System.Windows.Forms.Padding(2);
        this.Btn_ヘルプ.TextShadow = System.Drawing.Color.White;
        this.Btn_ヘルプ.UseMnemonic = true;
        this.Btn_ヘルプ.ClickButtonArea += new CButtonLib.CButton.ClickButtonAreaEventHandler(this.Btn_ヘルプ_ClickButtonArea);
        // 
        // Label_Title
        // 
        this.Label_Title.AutoSize = true;
        this.Label_Title.BackColor = System.Drawing.Color.Transparent;
        this.Label_Title.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
        this.Label_Title.ForeColor = System.Drawing.Color.DimGray;
        this.Label_Title.Location = new System.Drawing.Point(12, 17);
        this.Label_Title.Name = "Label_Title";
        this.Label_Title.Size = new System.Drawing.Size(105, 20);
        this.Label_Title.TabIndex = 1;
        this.Label_Title.Text = "ライセンス認証";
        // 
        // Btn_閉じる
        // 
        this.Btn_閉じる.BackColor = System.Drawing.Color.RosyBrown;
        this.Btn_閉じる.BorderColor = System.Drawing.Color.DimGray;
        designerRectTracker5.IsActive = false;
        designerRectTracker5.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker5.TrackerRectangle")));
        this.Btn_閉じる.CenterPtTracker = designerRectTracker5;
        cBlendItems4.iColor = new System.Drawing.Color[] {
        System.Drawing.Color.White,
        System.Drawing.Color.FromArgb(((int)(((byte)(60)))), ((int)(((byte)(255)))), ((int)(((byte)(0)))), ((int)(((byte)(0)))))};
        cBlendItems4.iPoint = new float[] {
        0F,
        1F};
        this.Btn_閉じる.ColorFillBlend = cBlendItems4;
        this.Btn_閉じる.ColorFillSolid = System.Drawing.SystemColors.Control;
        this.Btn_閉じる.Corners.All = ((short)(0));
        this.Btn_閉じる.Corners.LowerLeft = ((short)(0));
        this.Btn_閉じる.Corners.LowerRight = ((short)(0));
        this.Btn_閉じる.Corners.UpperLeft = ((short)(0));
        this.Btn_閉じる.Corners.UpperRight = ((short)(0));
        this.Btn_閉じる.FillType = CButtonLib.CButton.eFillType.LinearReversed;
        this.Btn_閉じる.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
        this.Btn_閉じる.FocalPoints.CenterPtX = 1F;
        this.Btn_閉じる.FocalPoints.CenterPtY = 0F;
        this.Btn_閉じる.FocalPoints.FocusPtX = 0F;
        this.Btn_閉じる.FocalPoints.FocusPtY = 0F;
        designerRectTracker6.IsActive = false;
        designerRectTracker6.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker6.TrackerRectangle")));
        this.Btn_閉じる.FocusPtTracker = designerRectTracker6;
        this.Btn_閉じる.Font = new System.Drawing.Font("Meiryo UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.Btn_閉じる.ForeColor = System.Drawing.Color.DimGray;
        this.Btn_閉じる.Image = null;
        this.Btn_閉じる.ImageIndex = 0;
        this.Btn_閉じる.ImageSize = new System.Drawing.Size(16, 16);
        this.Btn_閉じる.Location = new System.Drawing.Point(751, -1);
        this.Btn_閉じる.Name = "Btn_閉じる";
        this.Btn_閉じる.Shape = CButtonLib.CButton.eShape.Rectangle;
        this.Btn_閉じる.SideImage = null;
        this.Btn_閉じる.SideImageSize = new System.Drawing.Size(48, 48);
        this.Btn_閉じる.Size = new System.Drawing.Size(48, 48);
        this.Btn_閉じる.TabIndex = 14;
        this.Btn_閉じる.Text = "✕";
        this.Btn_閉じる.Text1_Font = new System.Drawing.Font("Meiryo UI", 9F);
        this.Btn_閉じる.Text1_ForeColor = System.Drawing.Color.DarkRed;
        this.Btn_閉じる.Text2_Font = new System.Drawing.Font("Meiryo UI", 9F);
        this.Btn_閉じる.Text2_ForeColor = System.Drawing.Color.White;
        this.Btn_閉じる.Text3_Font = new System.Drawing.Font("Meiryo UI", 9F);
        this.Btn_閉じる.Text3_ForeColor = System.Drawing.Color.DarkRed;
        this.Btn_閉じる.Text4_Font = new System.Drawing.Font("Meiryo UI", 9F);
        this.Btn_閉じる.Text4_ForeColor = System.Drawing.Color.DarkRed;
        this.Btn_閉じる.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
        this.Btn_閉じる.TextMargin = new System.Windows.Forms.Padding(2);
        this.Btn_閉じる.TextShadow = System.Drawing.Color.White;
        this.Btn_閉じる.UseMnemonic = true;
        this.Btn_閉じる.ClickButtonArea += new CButtonLib.CButton.ClickButtonAreaEventHandler(this.Btn_閉じる_ClickButtonArea);
        // 
        // label1
        // 
        this.label1.BackColor = System.Drawing.Color.Transparent;
        this.label1.Font = new System.Drawing.Font("Meiryo UI", 12F);
        this.label1.ForeColor = System.Drawing.Color.DimGray;
        this.label1.Location = new System.Drawing.Point(96, 160);
        this.label1.Name = "label1";
        this.label1.Size = new System.Drawing.Size(160, 42);
        this.label1.TabIndex = 27;
        this.label1.Text = "ライセンスキー：";
        this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // txt_認証キー
        // 
        this.txt_認証キー.Font = new System.Drawing.Font("Meiryo UI", 20.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
        this.txt_認証キー.Location = new System.Drawing.Point(262, 160);
        this.txt_認証キー.Name = "txt_認証キー";
        this.txt_認証キー.Size = new System.Drawing.Size(326, 42);
        this.txt_認証キー.TabIndex = 28;
        // 
        // label3
        // 
        this.label3.BackColor = System.Drawing.Color.Transparent;
        this.label3.Font = new System.Drawing.Font("Meiryo UI", 9F);
        this.label3.ForeColor = System.Drawing.Color.Maroon;
        this.label3.Location = new System.Drawing.Point(262, 205);
        this.label3.Name = "label3";
        this.label3.Size = new System.Drawing.Size(326, 24);
        this.label3.TabIndex = 29;
        this.label3.Text = "※ライセンス認証は非同期で行われます。";
        this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // label4
        // 
        this.label4.BackColor = System.Drawing.Color.Transparent;
        this.label4.Font = new System.Drawing.Font("Meiryo UI", 12F);
        this.label4.ForeColor = System.Drawing.Color.DimGray;
        this.label4.Location = new System.Drawing.Point(96, 370);
        this.label4.Name = "label4";
        this.label4.Size = new System.Drawing.Size(160, 79);
        this.label4.TabIndex = 30;
        this.label4.Text = "ライセンス状態：";
        this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // label_状態
        // 
        this.label_状態.BackColor = System.Drawing.Color.Transparent;
        this.label_状態.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.label_状態.Font = new System.Drawing.Font("Meiryo UI", 12F);
        this.label_状態.ForeColor = System.Drawing.Color.DimGray;
        this.label_状態.Location = new System.Drawing.Point(262, 370);
        this.label_状態.Name = "label_状態";
        this.label_状態.Size = new System.Drawing.Size(326, 79);
        this.label_状態.TabIndex = 31;
        this.label_状態.Text = "-未認証-";
        this.label_状態.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // frmライセンス認証
        // 
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
        this.BackColor = System.Drawing.Color.White;
        this.ClientSize = new System.Drawing.Size(798, 598);
        this.ControlBox = false;
        this.Controls.Add(this.label_状態);
        this.Controls.Add(this.label4);
        this.Controls.Add(this.label3);
        this.Controls.Add(this.txt_認証キー);
        this.Controls.Add(this.label1);
        this.Controls.Add(this.label2);
        this.Controls.Add(this.Panel_Footer);
        this.Controls.Add(this.Panel_Header);
        this.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
        this.Margin = new System.Windows.Forms.Padding(4);
        this.Name = "frmライセンス認証";
        this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
        this.Load += new System.EventHandler(this.frm最適提案日_Load);
        this.Panel_Footer.ResumeLayout(false);
        this.Panel_Header.ResumeLayout(false);
        this.Panel_Header.PerformLayout();
        this.ResumeLayout(false);
        this.PerformLayout();

    }

    #endregion
}
