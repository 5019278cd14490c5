namespace Beauty_Agent_Cloud
{
    partial class frmバックアップ管理
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Panel Panel_Footer;
        private CButtonLib.CButton Btn_復元;
        private CButtonLib.CButton Btn_削除;
        /// <summary>
        /// Both cloud buttons are set with Visible = false below, so they are not shown.
        /// </summary>
        private CButtonLib.CButton Btn_クラウドDL;
        private CButtonLib.CButton Btn_クラウドUP;
        private CButtonLib.CButton Btn_バックアップ開始;
        private System.Windows.Forms.Panel Panel_Header;
        private CButtonLib.CButton Btn_ヘルプ;
        private System.Windows.Forms.Label Label_Title;
        private CButtonLib.CButton Btn_閉じる;
        private System.Windows.Forms.ListView listView_Item;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.TextBox txt_BAK_DIR;
        private CButtonLib.CButton Btn_参照;
        private CButtonLib.CButton Btn_設定変更;
   
        /// <summary>
        /// Its width is set to 0, which hides the column that holds each row's full file path.
        /// </summary>
        private System.Windows.Forms.ColumnHeader columnHeader1;
        private System.Windows.Forms.ColumnHeader columnHeader2;
        private System.Windows.Forms.ColumnHeader columnHeader3;
        private System.Windows.Forms.ColumnHeader columnHeader4;
        private System.Windows.Forms.ColumnHeader columnHeader5;
        private System.Windows.Forms.ColumnHeader columnHeader6;
        private System.Windows.Forms.FolderBrowserDialog folderBDLG;
        /// <summary>
        /// Holds the full path of the selected row and is the path the delete button removes; an
        /// empty value means nothing is selected.
        /// </summary>
        private System.Windows.Forms.Label label_選択zip;
        private System.Windows.Forms.Label label4;

        private CButtonLib.CButton Btn_リスト更新;
    
        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
        protected override void Dispose(bool disposing)
        {
            // Components are disposed only on an explicit Dispose, not when called from a
            // finalizer.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナーで生成されたコード

        /// <summary>
        /// デザイナー サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディターで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            CButtonLib.DesignerRectTracker designerRectTracker1 = new CButtonLib.DesignerRectTracker();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmバックアップ管理));
            CButtonLib.cBlendItems cBlendItems1 = new CButtonLib.cBlendItems();
            CButtonLib.DesignerRectTracker designerRectTracker2 = new CButtonLib.DesignerRectTracker();
            CButtonLib.DesignerRectTracker designerRectTracker3 = new CButtonLib.DesignerRectTracker();
            CButtonLib.cBlendItems cBlendItems2 = new CButtonLib.cBlendItems();
            CButtonLib.DesignerRectTracker designerRectTracker4 = new CButtonLib.DesignerRectTracker();
            CButtonLib.DesignerRectTracker designerRectTracker5 = new CButtonLib.DesignerRectTracker();
            CButtonLib.cBlendItems cBlendItems3 = new CButtonLib.cBlendItems();
            CButtonLib.DesignerRectTracker designerRectTracker6 = new CButtonLib.DesignerRectTracker();
            CButtonLib.DesignerRectTracker designerRectTracker7 = new CButtonLib.DesignerRectTracker();
            CButtonLib.cBlendItems cBlendItems4 = new CButtonLib.cBlendItems();
            CButtonLib.DesignerRectTracker designerRectTracker8 = new CButtonLib.DesignerRectTracker();
            CButtonLib.DesignerRectTracker designerRectTracker9 = new CButtonLib.DesignerRectTracker();
            CButtonLib.cBlendItems cBlendItems5 = new CButtonLib.cBlendItems();
            CButtonLib.DesignerRectTracker designerRectTracker10 = new CButtonLib.DesignerRectTracker();
            CButtonLib.DesignerRectTracker designerRectTracker11 = new CButtonLib.DesignerRectTracker();
            CButtonLib.cBlendItems cBlendItems6 = new CButtonLib.cBlendItems();
            CButtonLib.DesignerRectTracker designerRectTracker12 = new CButtonLib.DesignerRectTracker();
            CButtonLib.DesignerRectTracker designerRectTracker13 = new CButtonLib.DesignerRectTracker();
            CButtonLib.cBlendItems cBlendItems7 = new CButtonLib.cBlendItems();
            CButtonLib.DesignerRectTracker designerRectTracker14 = new CButtonLib.DesignerRectTracker();
            CButtonLib.DesignerRectTracker designerRectTracker15 = new CButtonLib.DesignerRectTracker();
            CButtonLib.cBlendItems cBlendItems8 = new CButtonLib.cBlendItems();
            CButtonLib.DesignerRectTracker designerRectTracker16 = new CButtonLib.DesignerRectTracker();
            CButtonLib.DesignerRectTracker designerRectTracker17 = new CButtonLib.DesignerRectTracker();
            CButtonLib.cBlendItems cBlendItems9 = new CButtonLib.cBlendItems();
            CButtonLib.DesignerRectTracker designerRectTracker18 = new CButtonLib.DesignerRectTracker();
            CButtonLib.DesignerRectTracker designerRectTracker19 = new CButtonLib.DesignerRectTracker();
            CButtonLib.cBlendItems cBlendItems10 = new CButtonLib.cBlendItems();
            CButtonLib.DesignerRectTracker designerRectTracker20 = new CButtonLib.DesignerRectTracker();
            this.label2 = new System.Windows.Forms.Label();
            this.Panel_Footer = new System.Windows.Forms.Panel();
            this.Btn_リスト更新 = new CButtonLib.CButton();
            this.Btn_復元 = new CButtonLib.CButton();
            this.Btn_削除 = new CButtonLib.CButton();
            this.Btn_クラウドDL = new CButtonLib.CButton();
            this.Btn_クラウドUP = new CButtonLib.CButton();
            this.Btn_バックアップ開始 = new CButtonLib.CButton();
            this.Panel_Header = new System.Windows.Forms.Panel();
            this.Btn_ヘルプ = new CButtonLib.CButton();
            this.Label_Title = new System.Windows.Forms.Label();
            this.Btn_閉じる = new CButtonLib.CButton();
            this.listView_Item = new System.Windows.Forms.ListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader3 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader4 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader5 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader6 = new System.Windows.Forms.ColumnHeader();
            this.label1 = new System.Windows.Forms.Label();
            this.txt_BAK_DIR = new System.Windows.Forms.TextBox();
            this.Btn_参照 = new CButtonLib.CButton();
            this.Btn_設定変更 = new CButtonLib.CButton();
            this.folderBDLG = new System.Windows.Forms.FolderBrowserDialog();
            this.label_選択zip = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.Panel_Footer.SuspendLayout();
            this.Panel_Header.SuspendLayout();
            this.SuspendLayout();
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.BackColor = System.Drawing.Color.Transparent;
            this.label2.Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.label2.ForeColor = System.Drawing.Color.DimGray;
            this.label2.Location = new System.Drawing.Point(12, 53);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(175, 15);
            this.label2.TabIndex = 29;
            this.label2.Text = "バックアップファイルの管理を行います";
            // 
            // Panel_Footer
            // 
            this.Panel_Footer.Controls.Add(this.Btn_リスト更新);
            this.Panel_Footer.Controls.Add(this.Btn_復元);
            this.Panel_Footer.Controls.Add(this.Btn_削除);
            this.Panel_Footer.Controls.Add(this.Btn_クラウドDL);
            this.Panel_Footer.Controls.Add(this.Btn_クラウドUP);
            this.Panel_Footer.Controls.Add(this.Btn_バックアップ開始);
            this.Panel_Footer.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.Panel_Footer.Location = new System.Drawing.Point(0, 527);
            this.Panel_Footer.Name = "Panel_Footer";
            this.Panel_Footer.Size = new System.Drawing.Size(798, 71);
            this.Panel_Footer.TabIndex = 28;
            // 
            // Btn_リスト更新
            // 
            this.Btn_リスト更新.BackColor = System.Drawing.Color.RosyBrown;
            this.Btn_リスト更新.BorderColor = System.Drawing.Color.DimGray;
            designerRectTracker1.IsActive = false;
            designerRectTracker1.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker1.TrackerRectangle")));
            this.Btn_リスト更新.CenterPtTracker = designerRectTracker1;
            cBlendItems1.iColor = new System.Drawing.Color[] {
        System.Drawing.Color.White,
        System.Drawing.Color.FromArgb(((int)(((byte)(192)))), ((int)(((byte)(192)))), ((int)(((byte)(255)))))};
            cBlendItems1.iPoint = new float[] {
        0F,
        1F};
            this.Btn_リスト更新.ColorFillBlend = cBlendItems1;
            this.Btn_リスト更新.ColorFillSolid = System.Drawing.Color.GhostWhite;
            this.Btn_リスト更新.Corners.All = ((short)(0));
            this.Btn_リスト更新.Corners.LowerLeft = ((short)(0));
            this.Btn_リスト更新.Corners.LowerRight = ((short)(0));
            this.Btn_リスト更新.Corners.UpperLeft = ((short)(0));
            this.Btn_リスト更新.Corners.UpperRight = ((short)(0));
            this.Btn_リスト更新.FillType = CButtonLib.CButton.eFillType.Solid;
            this.Btn_リスト更新.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.Btn_リスト更新.FocalPoints.CenterPtX = 1F;
            this.Btn_リスト更新.FocalPoints.CenterPtY = 0F;
            this.Btn_リスト更新.FocalPoints.FocusPtX = 0F;
            this.Btn_リスト更新.FocalPoints.FocusPtY = 0F;
            designerRectTracker2.IsActive = false;
            designerRectTracker2.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker2.TrackerRectangle")));
            this.Btn_リスト更新.FocusPtTracker = designerRectTracker2;
            this.Btn_リスト更新.Font = new System.Drawing.Font("Meiryo UI", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Btn_リスト更新.ForeColor = System.Drawing.Color.DimGray;
            this.Btn_リスト更新.Image = global::Beauty_Agent_Cloud.Properties.Resources.BTN_RE_BOOT;
            this.Btn_リスト更新.ImageIndex = 0;
            this.Btn_リスト更新.ImageSize = new System.Drawing.Size(24, 24);
            this.Btn_リスト更新.Location = new System.Drawing.Point(365, 4);
            this.Btn_リスト更新.Name = "Btn_リスト更新";
            this.Btn_リスト更新.Shape = CButtonLib.CButton.eShape.Rectangle;
            this.Btn_リスト更新.SideImage = null;
            this.Btn_リスト更新.SideImageSize = new System.Drawing.Size(48, 48);
            this.Btn_リスト更新.Size = new System.Drawing.Size(64, 64);
            this.Btn_リスト更新.TabIndex = 23;
            this.Btn_リスト更新.Text = "リスト更新";
            this.Btn_リスト更新.Text1_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_リスト更新.Text1_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_リスト更新.Text2_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_リスト更新.Text2_ForeColor = System.Drawing.Color.White;
            this.Btn_リスト更新.Text3_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_リスト更新.Text3_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_リスト更新.Text4_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_リスト更新.Text4_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_リスト更新.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            this.Btn_リスト更新.TextMargin = new System.Windows.Forms.Padding(2);
            this.Btn_リスト更新.TextShadow = System.Drawing.Color.White;
            this.Btn_リスト更新.UseMnemonic = true;
            this.Btn_リスト更新.ClickButtonArea += new CButtonLib.CButton.ClickButtonAreaEventHandler(this.Btn_リスト更新_ClickButtonArea);
            // 
            // Btn_復元
            // 
            this.Btn_復元.BackColor = System.Drawing.Color.RosyBrown;
            this.Btn_復元.BorderColor = System.Drawing.Color.DimGray;
            designerRectTracker3.IsActive = false;
            designerRectTracker3.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker3.TrackerRectangle")));
            this.Btn_復元.CenterPtTracker = designerRectTracker3;
            cBlendItems2.iColor = new System.Drawing.Color[] {
        System.Drawing.Color.White,
        System.Drawing.Color.FromArgb(((int)(((byte)(192)))), ((int)(((byte)(192)))), ((int)(((byte)(255)))))};
            cBlendItems2.iPoint = new float[] {
        0F,
        1F};
            this.Btn_復元.ColorFillBlend = cBlendItems2;
            this.Btn_復元.ColorFillSolid = System.Drawing.Color.GhostWhite;
            this.Btn_復元.Corners.All = ((short)(0));
            this.Btn_復元.Corners.LowerLeft = ((short)(0));
            this.Btn_復元.Corners.LowerRight = ((short)(0));
            this.Btn_復元.Corners.UpperLeft = ((short)(0));
            this.Btn_復元.Corners.UpperRight = ((short)(0));
            this.Btn_復元.FillType = CButtonLib.CButton.eFillType.Solid;
            this.Btn_復元.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.Btn_復元.FocalPoints.CenterPtX = 1F;
            this.Btn_復元.FocalPoints.CenterPtY = 0F;
            this.Btn_復元.FocalPoints.FocusPtX = 0F;
            this.Btn_復元.FocalPoints.FocusPtY = 0F;
            designerRectTracker4.IsActive = false;
            designerRectTracker4.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker4.TrackerRectangle")));
            this.Btn_復元.FocusPtTracker = designerRectTracker4;
            this.Btn_復元.Font = new System.Drawing.Font("Meiryo UI", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Btn_復元.ForeColor = System.Drawing.Color.DimGray;
            this.Btn_復元.Image = global::Beauty_Agent_Cloud.Properties.Resources.ICON_DB03;
            this.Btn_復元.ImageIndex = 0;
            this.Btn_復元.ImageSize = new System.Drawing.Size(24, 24);
            this.Btn_復元.Location = new System.Drawing.Point(295, 4);
            this.Btn_復元.Name = "Btn_復元";
            this.Btn_復元.Shape = CButtonLib.CButton.eShape.Rectangle;
            this.Btn_復元.SideImage = null;
            this.Btn_復元.SideImageSize = new System.Drawing.Size(48, 48);
            this.Btn_復元.Size = new System.Drawing.Size(64, 64);
            this.Btn_復元.TabIndex = 22;
            this.Btn_復元.Text = "復元";
            this.Btn_復元.Text1_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_復元.Text1_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_復元.Text2_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_復元.Text2_ForeColor = System.Drawing.Color.White;
            this.Btn_復元.Text3_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_復元.Text3_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_復元.Text4_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_復元.Text4_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_復元.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            this.Btn_復元.TextMargin = new System.Windows.Forms.Padding(2);
            this.Btn_復元.TextShadow = System.Drawing.Color.White;
            this.Btn_復元.UseMnemonic = true;
            this.Btn_復元.ClickButtonArea += new CButtonLib.CButton.ClickButtonAreaEventHandler(this.Btn_復元_ClickButtonArea);
            // 
            // Btn_削除
            // 
            this.Btn_削除.BackColor = System.Drawing.Color.RosyBrown;
            this.Btn_削除.BorderColor = System.Drawing.Color.DimGray;
            designerRectTracker5.IsActive = false;
            designerRectTracker5.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker5.TrackerRectangle")));
            this.Btn_削除.CenterPtTracker = designerRectTracker5;
            cBlendItems3.iColor = new System.Drawing.Color[] {
        System.Drawing.Color.White,
        System.Drawing.Color.FromArgb(((int)(((byte)(192)))), ((int)(((byte)(192)))), ((int)(((byte)(255)))))};
            cBlendItems3.iPoint = new float[] {
        0F,
        1F};
            this.Btn_削除.ColorFillBlend = cBlendItems3;
            this.Btn_削除.ColorFillSolid = System.Drawing.Color.GhostWhite;
            this.Btn_削除.Corners.All = ((short)(0));
            this.Btn_削除.Corners.LowerLeft = ((short)(0));
            this.Btn_削除.Corners.LowerRight = ((short)(0));
            this.Btn_削除.Corners.UpperLeft = ((short)(0));
            this.Btn_削除.Corners.UpperRight = ((short)(0));
            this.Btn_削除.FillType = CButtonLib.CButton.eFillType.Solid;
            this.Btn_削除.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.Btn_削除.FocalPoints.CenterPtX = 1F;
            this.Btn_削除.FocalPoints.CenterPtY = 0F;
            this.Btn_削除.FocalPoints.FocusPtX = 0F;
            this.Btn_削除.FocalPoints.FocusPtY = 0F;
            designerRectTracker6.IsActive = false;
            designerRectTracker6.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker6.TrackerRectangle")));
            this.Btn_削除.FocusPtTracker = designerRectTracker6;
            this.Btn_削除.Font = new System.Drawing.Font("Meiryo UI", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Btn_削除.ForeColor = System.Drawing.Color.DimGray;
            this.Btn_削除.Image = global::Beauty_Agent_Cloud.Properties.Resources.BTN_GOMIBAKO;
            this.Btn_削除.ImageIndex = 0;
            this.Btn_削除.ImageSize = new System.Drawing.Size(24, 24);
            this.Btn_削除.Location = new System.Drawing.Point(225, 4);
            this.Btn_削除.Name = "Btn_削除";
            this.Btn_削除.Shape = CButtonLib.CButton.eShape.Rectangle;
            this.Btn_削除.SideImage = null;
            this.Btn_削除.SideImageSize = new System.Drawing.Size(48, 48);
            this.Btn_削除.Size = new System.Drawing.Size(64, 64);
            this.Btn_削除.TabIndex = 21;
            this.Btn_削除.Text = "削除";
            this.Btn_削除.Text1_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_削除.Text1_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_削除.Text2_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_削除.Text2_ForeColor = System.Drawing.Color.White;
            this.Btn_削除.Text3_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_削除.Text3_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_削除.Text4_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_削除.Text4_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_削除.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            this.Btn_削除.TextMargin = new System.Windows.Forms.Padding(2);
            this.Btn_削除.TextShadow = System.Drawing.Color.White;
            this.Btn_削除.UseMnemonic = true;
            this.Btn_削除.ClickButtonArea += new CButtonLib.CButton.ClickButtonAreaEventHandler(this.Btn_削除_ClickButtonArea);
            // 
            // Btn_クラウドDL
            // 
            this.Btn_クラウドDL.BackColor = System.Drawing.Color.RosyBrown;
            this.Btn_クラウドDL.BorderColor = System.Drawing.Color.DimGray;
            designerRectTracker7.IsActive = false;
            designerRectTracker7.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker7.TrackerRectangle")));
            this.Btn_クラウドDL.CenterPtTracker = designerRectTracker7;
            cBlendItems4.iColor = new System.Drawing.Color[] {
        System.Drawing.Color.White,
        System.Drawing.Color.FromArgb(((int)(((byte)(192)))), ((int)(((byte)(192)))), ((int)(((byte)(255)))))};
            cBlendItems4.iPoint = new float[] {
        0F,
        1F};
            this.Btn_クラウドDL.ColorFillBlend = cBlendItems4;
            this.Btn_クラウドDL.ColorFillSolid = System.Drawing.Color.GhostWhite;
            this.Btn_クラウドDL.Corners.All = ((short)(0));
            this.Btn_クラウドDL.Corners.LowerLeft = ((short)(0));
            this.Btn_クラウドDL.Corners.LowerRight = ((short)(0));
            this.Btn_クラウドDL.Corners.UpperLeft = ((short)(0));
            this.Btn_クラウドDL.Corners.UpperRight = ((short)(0));
            this.Btn_クラウドDL.FillType = CButtonLib.CButton.eFillType.Solid;
            this.Btn_クラウドDL.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.Btn_クラウドDL.FocalPoints.CenterPtX = 1F;
            this.Btn_クラウドDL.FocalPoints.CenterPtY = 0F;
            this.Btn_クラウドDL.FocalPoints.FocusPtX = 0F;
            this.Btn_クラウドDL.FocalPoints.FocusPtY = 0F;
            designerRectTracker8.IsActive = false;
            designerRectTracker8.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker8.TrackerRectangle")));
            this.Btn_クラウドDL.FocusPtTracker = designerRectTracker8;
            this.Btn_クラウドDL.Font = new System.Drawing.Font("Meiryo UI", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Btn_クラウドDL.ForeColor = System.Drawing.Color.DimGray;
            this.Btn_クラウドDL.Image = global::Beauty_Agent_Cloud.Properties.Resources.BTN_DOWNLOAD02;
            this.Btn_クラウドDL.ImageIndex = 0;
            this.Btn_クラウドDL.ImageSize = new System.Drawing.Size(24, 24);
            this.Btn_クラウドDL.Location = new System.Drawing.Point(155, 4);
            this.Btn_クラウドDL.Name = "Btn_クラウドDL";
            this.Btn_クラウドDL.Shape = CButtonLib.CButton.eShape.Rectangle;
            this.Btn_クラウドDL.SideImage = null;
            this.Btn_クラウドDL.SideImageSize = new System.Drawing.Size(48, 48);
            this.Btn_クラウドDL.Size = new System.Drawing.Size(64, 64);
            this.Btn_クラウドDL.TabIndex = 20;
            this.Btn_クラウドDL.Text = "DL";
            this.Btn_クラウドDL.Text1_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_クラウドDL.Text1_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_クラウドDL.Text2_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_クラウドDL.Text2_ForeColor = System.Drawing.Color.White;
            this.Btn_クラウドDL.Text3_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_クラウドDL.Text3_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_クラウドDL.Text4_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_クラウドDL.Text4_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_クラウドDL.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            this.Btn_クラウドDL.TextMargin = new System.Windows.Forms.Padding(2);
            this.Btn_クラウドDL.TextShadow = System.Drawing.Color.White;
            this.Btn_クラウドDL.UseMnemonic = true;
            this.Btn_クラウドDL.Visible = false;
            this.Btn_クラウドDL.ClickButtonArea += new CButtonLib.CButton.ClickButtonAreaEventHandler(this.Btn_クラウドDL_ClickButtonArea);
            // 
            // Btn_クラウドUP
            // 
            this.Btn_クラウドUP.BackColor = System.Drawing.Color.RosyBrown;
            this.Btn_クラウドUP.BorderColor = System.Drawing.Color.DimGray;
            designerRectTracker9.IsActive = false;
            designerRectTracker9.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker9.TrackerRectangle")));
            this.Btn_クラウドUP.CenterPtTracker = designerRectTracker9;
            cBlendItems5.iColor = new System.Drawing.Color[] {
        System.Drawing.Color.White,
        System.Drawing.Color.FromArgb(((int)(((byte)(192)))), ((int)(((byte)(192)))), ((int)(((byte)(255)))))};
            cBlendItems5.iPoint = new float[] {
        0F,
        1F};
            this.Btn_クラウドUP.ColorFillBlend = cBlendItems5;
            this.Btn_クラウドUP.ColorFillSolid = System.Drawing.Color.GhostWhite;
            this.Btn_クラウドUP.Corners.All = ((short)(0));
            this.Btn_クラウドUP.Corners.LowerLeft = ((short)(0));
            this.Btn_クラウドUP.Corners.LowerRight = ((short)(0));
            this.Btn_クラウドUP.Corners.UpperLeft = ((short)(0));
            this.Btn_クラウドUP.Corners.UpperRight = ((short)(0));
            this.Btn_クラウドUP.FillType = CButtonLib.CButton.eFillType.Solid;
            this.Btn_クラウドUP.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.Btn_クラウドUP.FocalPoints.CenterPtX = 1F;
            this.Btn_クラウドUP.FocalPoints.CenterPtY = 0F;
            this.Btn_クラウドUP.FocalPoints.FocusPtX = 0F;
            this.Btn_クラウドUP.FocalPoints.FocusPtY = 0F;
            designerRectTracker10.IsActive = false;
            designerRectTracker10.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker10.TrackerRectangle")));
            this.Btn_クラウドUP.FocusPtTracker = designerRectTracker10;
            this.Btn_クラウドUP.Font = new System.Drawing.Font("Meiryo UI", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Btn_クラウドUP.ForeColor = System.Drawing.Color.DimGray;
            this.Btn_クラウドUP.Image = global::Beauty_Agent_Cloud.Properties.Resources.BTN_UPLOAD;
            this.Btn_クラウドUP.ImageIndex = 0;
            this.Btn_クラウドUP.ImageSize = new System.Drawing.Size(24, 24);
            this.Btn_クラウドUP.Location = new System.Drawing.Point(85, 4);
            this.Btn_クラウドUP.Name = "Btn_クラウドUP";
            this.Btn_クラウドUP.Shape = CButtonLib.CButton.eShape.Rectangle;
            this.Btn_クラウドUP.SideImage = null;
            this.Btn_クラウドUP.SideImageSize = new System.Drawing.Size(48, 48);
            this.Btn_クラウドUP.Size = new System.Drawing.Size(64, 64);
            this.Btn_クラウドUP.TabIndex = 19;
            this.Btn_クラウドUP.Text = "UP";
            this.Btn_クラウドUP.Text1_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_クラウドUP.Text1_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_クラウドUP.Text2_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_クラウドUP.Text2_ForeColor = System.Drawing.Color.White;
            this.Btn_クラウドUP.Text3_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_クラウドUP.Text3_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_クラウドUP.Text4_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_クラウドUP.Text4_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_クラウドUP.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            this.Btn_クラウドUP.TextMargin = new System.Windows.Forms.Padding(2);
            this.Btn_クラウドUP.TextShadow = System.Drawing.Color.White;
            this.Btn_クラウドUP.UseMnemonic = true;
            this.Btn_クラウドUP.Visible = false;
            this.Btn_クラウドUP.ClickButtonArea += new CButtonLib.CButton.ClickButtonAreaEventHandler(this.Btn_クラウドUP_ClickButtonArea);
            // 
            // Btn_バックアップ開始
            // 
            this.Btn_バックアップ開始.BackColor = System.Drawing.Color.RosyBrown;
            this.Btn_バックアップ開始.BorderColor = System.Drawing.Color.DimGray;
            designerRectTracker11.IsActive = false;
            designerRectTracker11.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker11.TrackerRectangle")));
            this.Btn_バックアップ開始.CenterPtTracker = designerRectTracker11;
            cBlendItems6.iColor = new System.Drawing.Color[] {
        System.Drawing.Color.White,
        System.Drawing.Color.FromArgb(((int)(((byte)(192)))), ((int)(((byte)(192)))), ((int)(((byte)(255)))))};
            cBlendItems6.iPoint = new float[] {
        0F,
        1F};
            this.Btn_バックアップ開始.ColorFillBlend = cBlendItems6;
            this.Btn_バックアップ開始.ColorFillSolid = System.Drawing.Color.GhostWhite;
            this.Btn_バックアップ開始.Corners.All = ((short)(0));
            this.Btn_バックアップ開始.Corners.LowerLeft = ((short)(0));
            this.Btn_バックアップ開始.Corners.LowerRight = ((short)(0));
            this.Btn_バックアップ開始.Corners.UpperLeft = ((short)(0));
            this.Btn_バックアップ開始.Corners.UpperRight = ((short)(0));
            this.Btn_バックアップ開始.FillType = CButtonLib.CButton.eFillType.Solid;
            this.Btn_バックアップ開始.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.Btn_バックアップ開始.FocalPoints.CenterPtX = 1F;
            this.Btn_バックアップ開始.FocalPoints.CenterPtY = 0F;
            this.Btn_バックアップ開始.FocalPoints.FocusPtX = 0F;
            this.Btn_バックアップ開始.FocalPoints.FocusPtY = 0F;
            designerRectTracker12.IsActive = false;
            designerRectTracker12.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker12.TrackerRectangle")));
            this.Btn_バックアップ開始.FocusPtTracker = designerRectTracker12;
            this.Btn_バックアップ開始.Font = new System.Drawing.Font("Meiryo UI", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Btn_バックアップ開始.ForeColor = System.Drawing.Color.DimGray;
            this.Btn_バックアップ開始.Image = global::Beauty_Agent_Cloud.Properties.Resources.ICON_DB02;
            this.Btn_バックアップ開始.ImageIndex = 0;
            this.Btn_バックアップ開始.ImageSize = new System.Drawing.Size(24, 24);
            this.Btn_バックアップ開始.Location = new System.Drawing.Point(15, 4);
            this.Btn_バックアップ開始.Name = "Btn_バックアップ開始";
            this.Btn_バックアップ開始.Shape = CButtonLib.CButton.eShape.Rectangle;
            this.Btn_バックアップ開始.SideImage = null;
            this.Btn_バックアップ開始.SideImageSize = new System.Drawing.Size(48, 48);
            this.Btn_バックアップ開始.Size = new System.Drawing.Size(64, 64);
            this.Btn_バックアップ開始.TabIndex = 18;
            this.Btn_バックアップ開始.Text = "ﾊﾞｯｸｱｯﾌﾟ";
            this.Btn_バックアップ開始.Text1_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_バックアップ開始.Text1_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_バックアップ開始.Text2_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_バックアップ開始.Text2_ForeColor = System.Drawing.Color.White;
            this.Btn_バックアップ開始.Text3_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_バックアップ開始.Text3_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_バックアップ開始.Text4_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_バックアップ開始.Text4_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_バックアップ開始.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            this.Btn_バックアップ開始.TextMargin = new System.Windows.Forms.Padding(2);
            this.Btn_バックアップ開始.TextShadow = System.Drawing.Color.White;
            this.Btn_バックアップ開始.UseMnemonic = true;
            this.Btn_バックアップ開始.ClickButtonArea += new CButtonLib.CButton.ClickButtonAreaEventHandler(this.Btn_バックアップ開始_ClickButtonArea);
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
            this.Panel_Header.TabIndex = 27;
            this.Panel_Header.MouseDown += new System.Windows.Forms.MouseEventHandler(this.Panel_Header_MouseDown);
            this.Panel_Header.MouseMove += new System.Windows.Forms.MouseEventHandler(this.Panel_Header_MouseMove);
            // 
            // Btn_ヘルプ
            // 
            this.Btn_ヘルプ.BackColor = System.Drawing.Color.RosyBrown;
            this.Btn_ヘルプ.BorderColor = System.Drawing.Color.DimGray;
            designerRectTracker13.IsActive = false;
            designerRectTracker13.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker13.TrackerRectangle")));
            this.Btn_ヘルプ.CenterPtTracker = designerRectTracker13;
            cBlendItems7.iColor = new System.Drawing.Color[] {
        System.Drawing.Color.White,
        System.Drawing.Color.FromArgb(((int)(((byte)(192)))), ((int)(((byte)(192)))), ((int)(((byte)(255)))))};
            cBlendItems7.iPoint = new float[] {
        0F,
        1F};
            this.Btn_ヘルプ.ColorFillBlend = cBlendItems7;
            this.Btn_ヘルプ.ColorFillSolid = System.Drawing.SystemColors.Control;
            this.Btn_ヘルプ.Corners.All = ((short)(0));
            this.Btn_ヘルプ.Corners.LowerLeft = ((short)(0));
            this.Btn_ヘルプ.Corners.LowerRight = ((short)(0));
            this.Btn_ヘルプ.Corners.UpperLeft = ((short)(0));
            this.Btn_ヘルプ.Corners.UpperRight = ((short)(0));
            this.Btn_ヘルプ.FillType = CButtonLib.CButton.eFillType.Gradient;
            this.Btn_ヘルプ.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.Btn_ヘルプ.FocalPoints.CenterPtX = 1F;
            this.Btn_ヘルプ.FocalPoints.CenterPtY = 0F;
            this.Btn_ヘルプ.FocalPoints.FocusPtX = 0F;
            this.Btn_ヘルプ.FocalPoints.FocusPtY = 0F;
            designerRectTracker14.IsActive = false;
            designerRectTracker14.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker14.TrackerRectangle")));
            this.Btn_ヘルプ.FocusPtTracker = designerRectTracker14;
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
            this.Label_Title.Size = new System.Drawing.Size(115, 20);
            this.Label_Title.TabIndex = 1;
            this.Label_Title.Text = "バックアップ管理";
            // 
            // Btn_閉じる
            // 
            this.Btn_閉じる.BackColor = System.Drawing.Color.RosyBrown;
            this.Btn_閉じる.BorderColor = System.Drawing.Color.DimGray;
            designerRectTracker15.IsActive = false;
            designerRectTracker15.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker15.TrackerRectangle")));
            this.Btn_閉じる.CenterPtTracker = designerRectTracker15;
            cBlendItems8.iColor = new System.Drawing.Color[] {
        System.Drawing.Color.White,
        System.Drawing.Color.FromArgb(((int)(((byte)(60)))), ((int)(((byte)(255)))), 0, 0)};
            cBlendItems8.iPoint = new float[] {
        0F,
        1F};
            this.Btn_閉じる.ColorFillBlend = cBlendItems8;
            this.Btn_閉じる.ColorFillSolid = System.Drawing.SystemColors.Control;
            this.Btn_閉じる.Corners.All = ((short)(0));
            this.Btn_閉じる.Corners.LowerLeft = ((short)(0));
            this.Btn_閉じる.Corners.LowerRight = ((short)(0));
            this.Btn_閉じる.Corners.UpperLeft = ((short)(0));
            this.Btn_閉じる.Corners.UpperRight = ((short)(0));
            this.Btn_閉じる.FillType = CButtonLib.CButton.eFillType.Gradient;
            this.Btn_閉じる.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.Btn_閉じる.FocalPoints.CenterPtX = 1F;
            this.Btn_閉じる.FocalPoints.CenterPtY = 0F;
            this.Btn_閉じる.FocalPoints.FocusPtX = 0F;
            this.Btn_閉じる.FocalPoints.FocusPtY = 0F;
            designerRectTracker16.IsActive = false;
            designerRectTracker16.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker16.TrackerRectangle")));
            this.Btn_閉じる.FocusPtTracker = designerRectTracker16;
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
            // listView_Item
            // 
            this.listView_Item.BackColor = System.Drawing.Color.White;
            this.listView_Item.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader1,
            this.columnHeader2,
            this.columnHeader3,
            this.columnHeader4,
            this.columnHeader5,
            this.columnHeader6});
            this.listView_Item.Font = new System.Drawing.Font("Meiryo UI", 10F);
            this.listView_Item.FullRowSelect = true;
            this.listView_Item.GridLines = true;
            this.listView_Item.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.listView_Item.HideSelection = false;
            this.listView_Item.Location = new System.Drawing.Point(12, 98);
            this.listView_Item.MultiSelect = false;
            this.listView_Item.Name = "listView_Item";
            this.listView_Item.Size = new System.Drawing.Size(771, 396);
            this.listView_Item.TabIndex = 42;
            this.listView_Item.UseCompatibleStateImageBehavior = false;
            this.listView_Item.View = System.Windows.Forms.View.Details;
            this.listView_Item.SelectedIndexChanged += new System.EventHandler(this.listView_Item_SelectedIndexChanged);
            // 
            // columnHeader1
            // 
            this.columnHeader1.Text = "SHOP_ID";
            this.columnHeader1.Width = 0;
            // 
            // columnHeader2
            // 
            this.columnHeader2.Text = "バックアップ日時";
            this.columnHeader2.Width = 160;
            // 
            // columnHeader3
            // 
            this.columnHeader3.Text = "バックアップファイル名";
            this.columnHeader3.Width = 300;
            // 
            // columnHeader4
            // 
            this.columnHeader4.Text = "サイズ(MB)";
            this.columnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.columnHeader4.Width = 100;
            // 
            // columnHeader5
            // 
            this.columnHeader5.Text = "クラウド";
            this.columnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            this.columnHeader5.Width = 80;
            // 
            // columnHeader6
            // 
            this.columnHeader6.Text = "備考";
            this.columnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            this.columnHeader6.Width = 80;
            // 
            // label1
            // 
            this.label1.Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.label1.Location = new System.Drawing.Point(12, 73);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(174, 19);
            this.label1.TabIndex = 43;
            this.label1.Text = "現在設定されているバックアップ先";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // txt_BAK_DIR
            // 
            this.txt_BAK_DIR.Font = new System.Drawing.Font("Meiryo UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.txt_BAK_DIR.Location = new System.Drawing.Point(192, 73);
            this.txt_BAK_DIR.Name = "txt_BAK_DIR";
            this.txt_BAK_DIR.Size = new System.Drawing.Size(459, 23);
            this.txt_BAK_DIR.TabIndex = 44;
            // 
            // Btn_参照
            // 
            this.Btn_参照.BackColor = System.Drawing.Color.Transparent;
            this.Btn_参照.BorderColor = System.Drawing.Color.DimGray;
            designerRectTracker17.IsActive = false;
            designerRectTracker17.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker17.TrackerRectangle")));
            this.Btn_参照.CenterPtTracker = designerRectTracker17;
            cBlendItems9.iColor = new System.Drawing.Color[] {
        System.Drawing.Color.White,
        System.Drawing.Color.FromArgb(((int)(((byte)(128)))), ((int)(((byte)(0)))), ((int)(((byte)(0)))))};
            cBlendItems9.iPoint = new float[] {
        0F,
        1F};
            this.Btn_参照.ColorFillBlend = cBlendItems9;
            this.Btn_参照.ColorFillSolid = System.Drawing.Color.Transparent;
            this.Btn_参照.Corners.All = ((short)(3));
            this.Btn_参照.Corners.LowerLeft = ((short)(3));
            this.Btn_参照.Corners.LowerRight = ((short)(3));
            this.Btn_参照.Corners.UpperLeft = ((short)(3));
            this.Btn_参照.Corners.UpperRight = ((short)(3));
            this.Btn_参照.FillType = CButtonLib.CButton.eFillType.Gradient;
            this.Btn_参照.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.Btn_参照.FocalPoints.CenterPtX = 1F;
            this.Btn_参照.FocalPoints.CenterPtY = 0F;
            this.Btn_参照.FocalPoints.FocusPtX = 0F;
            this.Btn_参照.FocalPoints.FocusPtY = 0F;
            designerRectTracker18.IsActive = false;
            designerRectTracker18.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker18.TrackerRectangle")));
            this.Btn_参照.FocusPtTracker = designerRectTracker18;
            this.Btn_参照.Font = new System.Drawing.Font("Meiryo UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Btn_参照.ForeColor = System.Drawing.Color.White;
            this.Btn_参照.Image = null;
            this.Btn_参照.ImageAlign = System.Drawing.ContentAlignment.BottomCenter;
            this.Btn_参照.ImageIndex = 0;
            this.Btn_参照.ImageSize = new System.Drawing.Size(16, 16);
            this.Btn_参照.Location = new System.Drawing.Point(657, 73);
            this.Btn_参照.Name = "Btn_参照";
            this.Btn_参照.Shape = CButtonLib.CButton.eShape.Rectangle;
            this.Btn_参照.SideImage = null;
            this.Btn_参照.SideImageSize = new System.Drawing.Size(48, 48);
            this.Btn_参照.Size = new System.Drawing.Size(54, 19);
            this.Btn_参照.TabIndex = 133;
            this.Btn_参照.Text = "参照";
            this.Btn_参照.Text1_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_参照.Text1_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_参照.Text2_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_参照.Text2_ForeColor = System.Drawing.Color.White;
            this.Btn_参照.Text3_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_参照.Text3_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_参照.Text4_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_参照.Text4_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_参照.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.Btn_参照.TextMargin = new System.Windows.Forms.Padding(2);
            this.Btn_参照.TextShadow = System.Drawing.Color.White;
            this.Btn_参照.TextShadowShow = false;
            this.Btn_参照.UseMnemonic = true;
            this.Btn_参照.ClickButtonArea += new CButtonLib.CButton.ClickButtonAreaEventHandler(this.Btn_参照_ClickButtonArea);
            // 
            // Btn_設定変更
            // 
            this.Btn_設定変更.BackColor = System.Drawing.Color.Transparent;
            this.Btn_設定変更.BorderColor = System.Drawing.Color.DimGray;
            designerRectTracker19.IsActive = false;
            designerRectTracker19.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker19.TrackerRectangle")));
            this.Btn_設定変更.CenterPtTracker = designerRectTracker19;
            cBlendItems10.iColor = new System.Drawing.Color[] {
        System.Drawing.Color.White,
        System.Drawing.Color.FromArgb(((int)(((byte)(128)))), ((int)(((byte)(0)))), ((int)(((byte)(0)))))};
            cBlendItems10.iPoint = new float[] {
        0F,
        1F};
            this.Btn_設定変更.ColorFillBlend = cBlendItems10;
            this.Btn_設定変更.ColorFillSolid = System.Drawing.Color.Transparent;
            this.Btn_設定変更.Corners.All = ((short)(3));
            this.Btn_設定変更.Corners.LowerLeft = ((short)(3));
            this.Btn_設定変更.Corners.LowerRight = ((short)(3));
            this.Btn_設定変更.Corners.UpperLeft = ((short)(3));
            this.Btn_設定変更.Corners.UpperRight = ((short)(3));
            this.Btn_設定変更.FillType = CButtonLib.CButton.eFillType.Gradient;
            this.Btn_設定変更.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.Btn_設定変更.FocalPoints.CenterPtX = 1F;
            this.Btn_設定変更.FocalPoints.CenterPtY = 0F;
            this.Btn_設定変更.FocalPoints.FocusPtX = 0F;
            this.Btn_設定変更.FocalPoints.FocusPtY = 0F;
            designerRectTracker20.IsActive = false;
            designerRectTracker20.TrackerRectangle = ((System.Drawing.RectangleF)(resources.GetObject("designerRectTracker20.TrackerRectangle")));
            this.Btn_設定変更.FocusPtTracker = designerRectTracker20;
            this.Btn_設定変更.Font = new System.Drawing.Font("Meiryo UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Btn_設定変更.ForeColor = System.Drawing.Color.White;
            this.Btn_設定変更.Image = null;
            this.Btn_設定変更.ImageAlign = System.Drawing.ContentAlignment.BottomCenter;
            this.Btn_設定変更.ImageIndex = 0;
            this.Btn_設定変更.ImageSize = new System.Drawing.Size(16, 16);
            this.Btn_設定変更.Location = new System.Drawing.Point(717, 73);
            this.Btn_設定変更.Name = "Btn_設定変更";
            this.Btn_設定変更.Shape = CButtonLib.CButton.eShape.Rectangle;
            this.Btn_設定変更.SideImage = null;
            this.Btn_設定変更.SideImageSize = new System.Drawing.Size(48, 48);
            this.Btn_設定変更.Size = new System.Drawing.Size(66, 19);
            this.Btn_設定変更.TabIndex = 134;
            this.Btn_設定変更.Text = "設定する";
            this.Btn_設定変更.Text1_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_設定変更.Text1_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_設定変更.Text2_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_設定変更.Text2_ForeColor = System.Drawing.Color.White;
            this.Btn_設定変更.Text3_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_設定変更.Text3_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_設定変更.Text4_Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.Btn_設定変更.Text4_ForeColor = System.Drawing.Color.DarkRed;
            this.Btn_設定変更.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.Btn_設定変更.TextMargin = new System.Windows.Forms.Padding(2);
            this.Btn_設定変更.TextShadow = System.Drawing.Color.White;
            this.Btn_設定変更.TextShadowShow = false;
            this.Btn_設定変更.UseMnemonic = true;
            this.Btn_設定変更.ClickButtonArea += new CButtonLib.CButton.ClickButtonAreaEventHandler(this.Btn_設定変更_ClickButtonArea);
            // 
            // folderBDLG
            // 
            this.folderBDLG.Description = "ローカルバックアップを保存するフォルダを指定してください。";
            // 
            // label_選択zip
            // 
            this.label_選択zip.BackColor = System.Drawing.Color.Transparent;
            this.label_選択zip.Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.label_選択zip.ForeColor = System.Drawing.Color.DimGray;
            this.label_選択zip.Location = new System.Drawing.Point(133, 500);
            this.label_選択zip.Name = "label_選択zip";
            this.label_選択zip.Size = new System.Drawing.Size(650, 21);
            this.label_選択zip.TabIndex = 135;
            this.label_選択zip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // label4
            // 
            this.label4.BackColor = System.Drawing.Color.Transparent;
            this.label4.Font = new System.Drawing.Font("Meiryo UI", 9F);
            this.label4.ForeColor = System.Drawing.Color.DimGray;
            this.label4.Location = new System.Drawing.Point(12, 500);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(115, 21);
            this.label4.TabIndex = 136;
            this.label4.Text = "選択中ファイル：";
            this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // frmバックアップ管理
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(798, 598);
            this.ControlBox = false;
            this.Controls.Add(this.label4);
            this.Controls.Add(this.label_選択zip);
            this.Controls.Add(this.Btn_設定変更);
            this.Controls.Add(this.Btn_参照);
            this.Controls.Add(this.txt_BAK_DIR);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.listView_Item);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.Panel_Footer);
            this.Controls.Add(this.Panel_Header);
            this.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Name = "frmバックアップ管理";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Load += new System.EventHandler(this.frmバックアップ管理_Load);
            this.Panel_Footer.ResumeLayout(false);
            this.Panel_Header.ResumeLayout(false);
            this.Panel_Header.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
    }
}
