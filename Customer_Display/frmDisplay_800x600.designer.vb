<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDisplay_800x600
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.txt_スタッフ名 = New System.Windows.Forms.Label()
        Me.WebOBJ = New System.Windows.Forms.WebBrowser()
        Me.txt_日付 = New System.Windows.Forms.Label()
        Me.txt_時刻 = New System.Windows.Forms.Label()
        Me.Panel金額 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_点数 = New System.Windows.Forms.Label()
        Me.txt_お釣り = New System.Windows.Forms.Label()
        Me.txt_預かり = New System.Windows.Forms.Label()
        Me.txt_合計 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl合計 = New System.Windows.Forms.Label()
        Me.Timer_Clock = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Loader = New System.Windows.Forms.Timer(Me.components)
        Me.list_R00_F00 = New System.Windows.Forms.Label()
        Me.list_R01_F00 = New System.Windows.Forms.Label()
        Me.list_R02_F00 = New System.Windows.Forms.Label()
        Me.list_R03_F00 = New System.Windows.Forms.Label()
        Me.list_R04_F00 = New System.Windows.Forms.Label()
        Me.list_R05_F00 = New System.Windows.Forms.Label()
        Me.list_R06_F00 = New System.Windows.Forms.Label()
        Me.list_R07_F00 = New System.Windows.Forms.Label()
        Me.list_R08_F00 = New System.Windows.Forms.Label()
        Me.list_R08_F01 = New System.Windows.Forms.Label()
        Me.list_R07_F01 = New System.Windows.Forms.Label()
        Me.list_R06_F01 = New System.Windows.Forms.Label()
        Me.list_R05_F01 = New System.Windows.Forms.Label()
        Me.list_R04_F01 = New System.Windows.Forms.Label()
        Me.list_R03_F01 = New System.Windows.Forms.Label()
        Me.list_R02_F01 = New System.Windows.Forms.Label()
        Me.list_R01_F01 = New System.Windows.Forms.Label()
        Me.list_R00_F01 = New System.Windows.Forms.Label()
        Me.list_R08_F02 = New System.Windows.Forms.Label()
        Me.list_R07_F02 = New System.Windows.Forms.Label()
        Me.list_R06_F02 = New System.Windows.Forms.Label()
        Me.list_R05_F02 = New System.Windows.Forms.Label()
        Me.list_R04_F02 = New System.Windows.Forms.Label()
        Me.list_R03_F02 = New System.Windows.Forms.Label()
        Me.list_R02_F02 = New System.Windows.Forms.Label()
        Me.list_R01_F02 = New System.Windows.Forms.Label()
        Me.list_R00_F02 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PicUp = New System.Windows.Forms.PictureBox()
        Me.Timer_Pic = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Timer_CTI_Purge = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_End = New System.Windows.Forms.Timer(Me.components)
        Me.Label_Ver = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel金額.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txt_スタッフ名
        '
        Me.txt_スタッフ名.AutoSize = True
        Me.txt_スタッフ名.BackColor = System.Drawing.Color.Transparent
        Me.txt_スタッフ名.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_スタッフ名.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_スタッフ名.Location = New System.Drawing.Point(12, 17)
        Me.txt_スタッフ名.Name = "txt_スタッフ名"
        Me.txt_スタッフ名.Size = New System.Drawing.Size(107, 27)
        Me.txt_スタッフ名.TabIndex = 1
        Me.txt_スタッフ名.Text = "担当者："
        '
        'WebOBJ
        '
        Me.WebOBJ.Location = New System.Drawing.Point(3, 62)
        Me.WebOBJ.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebOBJ.Name = "WebOBJ"
        Me.WebOBJ.Size = New System.Drawing.Size(344, 500)
        Me.WebOBJ.TabIndex = 6
        '
        'txt_日付
        '
        Me.txt_日付.BackColor = System.Drawing.Color.Transparent
        Me.txt_日付.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_日付.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_日付.Location = New System.Drawing.Point(485, 4)
        Me.txt_日付.Name = "txt_日付"
        Me.txt_日付.Size = New System.Drawing.Size(303, 27)
        Me.txt_日付.TabIndex = 7
        Me.txt_日付.Text = "yyyy/MM/dd"
        Me.txt_日付.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_時刻
        '
        Me.txt_時刻.BackColor = System.Drawing.SystemColors.Control
        Me.txt_時刻.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_時刻.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_時刻.Location = New System.Drawing.Point(490, 32)
        Me.txt_時刻.Name = "txt_時刻"
        Me.txt_時刻.Size = New System.Drawing.Size(298, 27)
        Me.txt_時刻.TabIndex = 8
        Me.txt_時刻.Text = "HH:nn:ss"
        Me.txt_時刻.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel金額
        '
        Me.Panel金額.BackColor = System.Drawing.SystemColors.Control
        Me.Panel金額.Controls.Add(Me.Label1)
        Me.Panel金額.Controls.Add(Me.txt_点数)
        Me.Panel金額.Controls.Add(Me.txt_お釣り)
        Me.Panel金額.Controls.Add(Me.txt_預かり)
        Me.Panel金額.Controls.Add(Me.txt_合計)
        Me.Panel金額.Controls.Add(Me.Label4)
        Me.Panel金額.Controls.Add(Me.Label3)
        Me.Panel金額.Controls.Add(Me.lbl合計)
        Me.Panel金額.Location = New System.Drawing.Point(350, 411)
        Me.Panel金額.Name = "Panel金額"
        Me.Panel金額.Size = New System.Drawing.Size(446, 150)
        Me.Panel金額.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(221, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 29)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "点"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_点数
        '
        Me.txt_点数.BackColor = System.Drawing.Color.Transparent
        Me.txt_点数.Font = New System.Drawing.Font("ＭＳ ゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_点数.ForeColor = System.Drawing.Color.Blue
        Me.txt_点数.Location = New System.Drawing.Point(171, 10)
        Me.txt_点数.Name = "txt_点数"
        Me.txt_点数.Size = New System.Drawing.Size(54, 34)
        Me.txt_点数.TabIndex = 6
        Me.txt_点数.Text = "00"
        Me.txt_点数.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_お釣り
        '
        Me.txt_お釣り.BackColor = System.Drawing.Color.Transparent
        Me.txt_お釣り.Font = New System.Drawing.Font("ＭＳ ゴシック", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_お釣り.ForeColor = System.Drawing.Color.Black
        Me.txt_お釣り.Location = New System.Drawing.Point(170, 107)
        Me.txt_お釣り.Name = "txt_お釣り"
        Me.txt_お釣り.Size = New System.Drawing.Size(268, 34)
        Me.txt_お釣り.TabIndex = 5
        Me.txt_お釣り.Text = "\0"
        Me.txt_お釣り.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_預かり
        '
        Me.txt_預かり.BackColor = System.Drawing.Color.Transparent
        Me.txt_預かり.Font = New System.Drawing.Font("ＭＳ ゴシック", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_預かり.ForeColor = System.Drawing.Color.Red
        Me.txt_預かり.Location = New System.Drawing.Point(170, 57)
        Me.txt_預かり.Name = "txt_預かり"
        Me.txt_預かり.Size = New System.Drawing.Size(268, 34)
        Me.txt_預かり.TabIndex = 4
        Me.txt_預かり.Text = "\0"
        Me.txt_預かり.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_合計
        '
        Me.txt_合計.BackColor = System.Drawing.Color.Transparent
        Me.txt_合計.Font = New System.Drawing.Font("ＭＳ ゴシック", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_合計.ForeColor = System.Drawing.Color.Blue
        Me.txt_合計.Location = New System.Drawing.Point(278, 7)
        Me.txt_合計.Name = "txt_合計"
        Me.txt_合計.Size = New System.Drawing.Size(160, 34)
        Me.txt_合計.TabIndex = 3
        Me.txt_合計.Text = "\0"
        Me.txt_合計.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(3, 102)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(132, 29)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "お釣り"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(3, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(132, 29)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "預かり"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl合計
        '
        Me.lbl合計.BackColor = System.Drawing.Color.Transparent
        Me.lbl合計.Font = New System.Drawing.Font("ＭＳ ゴシック", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl合計.ForeColor = System.Drawing.Color.Black
        Me.lbl合計.Location = New System.Drawing.Point(3, 12)
        Me.lbl合計.Name = "lbl合計"
        Me.lbl合計.Size = New System.Drawing.Size(132, 29)
        Me.lbl合計.TabIndex = 0
        Me.lbl合計.Text = "合　計"
        Me.lbl合計.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Timer_Clock
        '
        Me.Timer_Clock.Enabled = True
        '
        'Timer_Loader
        '
        Me.Timer_Loader.Enabled = True
        Me.Timer_Loader.Interval = 500
        '
        'list_R00_F00
        '
        Me.list_R00_F00.BackColor = System.Drawing.Color.White
        Me.list_R00_F00.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R00_F00.Location = New System.Drawing.Point(360, 69)
        Me.list_R00_F00.Name = "list_R00_F00"
        Me.list_R00_F00.Size = New System.Drawing.Size(247, 30)
        Me.list_R00_F00.TabIndex = 10
        Me.list_R00_F00.Text = "Item"
        Me.list_R00_F00.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'list_R01_F00
        '
        Me.list_R01_F00.BackColor = System.Drawing.Color.White
        Me.list_R01_F00.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R01_F00.Location = New System.Drawing.Point(360, 107)
        Me.list_R01_F00.Name = "list_R01_F00"
        Me.list_R01_F00.Size = New System.Drawing.Size(247, 30)
        Me.list_R01_F00.TabIndex = 11
        Me.list_R01_F00.Text = "Item"
        Me.list_R01_F00.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'list_R02_F00
        '
        Me.list_R02_F00.BackColor = System.Drawing.Color.White
        Me.list_R02_F00.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R02_F00.Location = New System.Drawing.Point(360, 145)
        Me.list_R02_F00.Name = "list_R02_F00"
        Me.list_R02_F00.Size = New System.Drawing.Size(247, 30)
        Me.list_R02_F00.TabIndex = 12
        Me.list_R02_F00.Text = "Item"
        Me.list_R02_F00.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'list_R03_F00
        '
        Me.list_R03_F00.BackColor = System.Drawing.Color.White
        Me.list_R03_F00.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R03_F00.Location = New System.Drawing.Point(360, 183)
        Me.list_R03_F00.Name = "list_R03_F00"
        Me.list_R03_F00.Size = New System.Drawing.Size(247, 30)
        Me.list_R03_F00.TabIndex = 13
        Me.list_R03_F00.Text = "Item"
        Me.list_R03_F00.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'list_R04_F00
        '
        Me.list_R04_F00.BackColor = System.Drawing.Color.White
        Me.list_R04_F00.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R04_F00.Location = New System.Drawing.Point(360, 221)
        Me.list_R04_F00.Name = "list_R04_F00"
        Me.list_R04_F00.Size = New System.Drawing.Size(247, 30)
        Me.list_R04_F00.TabIndex = 14
        Me.list_R04_F00.Text = "Item"
        Me.list_R04_F00.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'list_R05_F00
        '
        Me.list_R05_F00.BackColor = System.Drawing.Color.White
        Me.list_R05_F00.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R05_F00.Location = New System.Drawing.Point(360, 259)
        Me.list_R05_F00.Name = "list_R05_F00"
        Me.list_R05_F00.Size = New System.Drawing.Size(247, 30)
        Me.list_R05_F00.TabIndex = 15
        Me.list_R05_F00.Text = "Item"
        Me.list_R05_F00.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'list_R06_F00
        '
        Me.list_R06_F00.BackColor = System.Drawing.Color.White
        Me.list_R06_F00.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R06_F00.Location = New System.Drawing.Point(360, 297)
        Me.list_R06_F00.Name = "list_R06_F00"
        Me.list_R06_F00.Size = New System.Drawing.Size(247, 30)
        Me.list_R06_F00.TabIndex = 16
        Me.list_R06_F00.Text = "Item"
        Me.list_R06_F00.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'list_R07_F00
        '
        Me.list_R07_F00.BackColor = System.Drawing.Color.White
        Me.list_R07_F00.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R07_F00.Location = New System.Drawing.Point(360, 335)
        Me.list_R07_F00.Name = "list_R07_F00"
        Me.list_R07_F00.Size = New System.Drawing.Size(247, 30)
        Me.list_R07_F00.TabIndex = 17
        Me.list_R07_F00.Text = "Item"
        Me.list_R07_F00.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'list_R08_F00
        '
        Me.list_R08_F00.BackColor = System.Drawing.Color.White
        Me.list_R08_F00.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R08_F00.Location = New System.Drawing.Point(360, 373)
        Me.list_R08_F00.Name = "list_R08_F00"
        Me.list_R08_F00.Size = New System.Drawing.Size(247, 30)
        Me.list_R08_F00.TabIndex = 18
        Me.list_R08_F00.Text = "Item"
        Me.list_R08_F00.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'list_R08_F01
        '
        Me.list_R08_F01.BackColor = System.Drawing.Color.White
        Me.list_R08_F01.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R08_F01.Location = New System.Drawing.Point(607, 373)
        Me.list_R08_F01.Name = "list_R08_F01"
        Me.list_R08_F01.Size = New System.Drawing.Size(67, 30)
        Me.list_R08_F01.TabIndex = 27
        Me.list_R08_F01.Text = "999"
        Me.list_R08_F01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'list_R07_F01
        '
        Me.list_R07_F01.BackColor = System.Drawing.Color.White
        Me.list_R07_F01.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R07_F01.Location = New System.Drawing.Point(607, 335)
        Me.list_R07_F01.Name = "list_R07_F01"
        Me.list_R07_F01.Size = New System.Drawing.Size(67, 30)
        Me.list_R07_F01.TabIndex = 26
        Me.list_R07_F01.Text = "999"
        Me.list_R07_F01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'list_R06_F01
        '
        Me.list_R06_F01.BackColor = System.Drawing.Color.White
        Me.list_R06_F01.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R06_F01.Location = New System.Drawing.Point(607, 297)
        Me.list_R06_F01.Name = "list_R06_F01"
        Me.list_R06_F01.Size = New System.Drawing.Size(67, 30)
        Me.list_R06_F01.TabIndex = 25
        Me.list_R06_F01.Text = "999"
        Me.list_R06_F01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'list_R05_F01
        '
        Me.list_R05_F01.BackColor = System.Drawing.Color.White
        Me.list_R05_F01.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R05_F01.Location = New System.Drawing.Point(607, 259)
        Me.list_R05_F01.Name = "list_R05_F01"
        Me.list_R05_F01.Size = New System.Drawing.Size(67, 30)
        Me.list_R05_F01.TabIndex = 24
        Me.list_R05_F01.Text = "999"
        Me.list_R05_F01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'list_R04_F01
        '
        Me.list_R04_F01.BackColor = System.Drawing.Color.White
        Me.list_R04_F01.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R04_F01.Location = New System.Drawing.Point(607, 221)
        Me.list_R04_F01.Name = "list_R04_F01"
        Me.list_R04_F01.Size = New System.Drawing.Size(67, 30)
        Me.list_R04_F01.TabIndex = 23
        Me.list_R04_F01.Text = "999"
        Me.list_R04_F01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'list_R03_F01
        '
        Me.list_R03_F01.BackColor = System.Drawing.Color.White
        Me.list_R03_F01.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R03_F01.Location = New System.Drawing.Point(607, 183)
        Me.list_R03_F01.Name = "list_R03_F01"
        Me.list_R03_F01.Size = New System.Drawing.Size(67, 30)
        Me.list_R03_F01.TabIndex = 22
        Me.list_R03_F01.Text = "999"
        Me.list_R03_F01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'list_R02_F01
        '
        Me.list_R02_F01.BackColor = System.Drawing.Color.White
        Me.list_R02_F01.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R02_F01.Location = New System.Drawing.Point(607, 145)
        Me.list_R02_F01.Name = "list_R02_F01"
        Me.list_R02_F01.Size = New System.Drawing.Size(67, 30)
        Me.list_R02_F01.TabIndex = 21
        Me.list_R02_F01.Text = "999"
        Me.list_R02_F01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'list_R01_F01
        '
        Me.list_R01_F01.BackColor = System.Drawing.Color.White
        Me.list_R01_F01.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R01_F01.Location = New System.Drawing.Point(607, 107)
        Me.list_R01_F01.Name = "list_R01_F01"
        Me.list_R01_F01.Size = New System.Drawing.Size(67, 30)
        Me.list_R01_F01.TabIndex = 20
        Me.list_R01_F01.Text = "999"
        Me.list_R01_F01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'list_R00_F01
        '
        Me.list_R00_F01.BackColor = System.Drawing.Color.White
        Me.list_R00_F01.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R00_F01.Location = New System.Drawing.Point(607, 69)
        Me.list_R00_F01.Name = "list_R00_F01"
        Me.list_R00_F01.Size = New System.Drawing.Size(67, 30)
        Me.list_R00_F01.TabIndex = 19
        Me.list_R00_F01.Text = "999"
        Me.list_R00_F01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'list_R08_F02
        '
        Me.list_R08_F02.BackColor = System.Drawing.Color.White
        Me.list_R08_F02.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R08_F02.Location = New System.Drawing.Point(674, 373)
        Me.list_R08_F02.Name = "list_R08_F02"
        Me.list_R08_F02.Size = New System.Drawing.Size(113, 30)
        Me.list_R08_F02.TabIndex = 36
        Me.list_R08_F02.Text = "0,000"
        Me.list_R08_F02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'list_R07_F02
        '
        Me.list_R07_F02.BackColor = System.Drawing.Color.White
        Me.list_R07_F02.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R07_F02.Location = New System.Drawing.Point(674, 335)
        Me.list_R07_F02.Name = "list_R07_F02"
        Me.list_R07_F02.Size = New System.Drawing.Size(113, 30)
        Me.list_R07_F02.TabIndex = 35
        Me.list_R07_F02.Text = "0,000"
        Me.list_R07_F02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'list_R06_F02
        '
        Me.list_R06_F02.BackColor = System.Drawing.Color.White
        Me.list_R06_F02.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R06_F02.Location = New System.Drawing.Point(674, 297)
        Me.list_R06_F02.Name = "list_R06_F02"
        Me.list_R06_F02.Size = New System.Drawing.Size(113, 30)
        Me.list_R06_F02.TabIndex = 34
        Me.list_R06_F02.Text = "0,000"
        Me.list_R06_F02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'list_R05_F02
        '
        Me.list_R05_F02.BackColor = System.Drawing.Color.White
        Me.list_R05_F02.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R05_F02.Location = New System.Drawing.Point(674, 259)
        Me.list_R05_F02.Name = "list_R05_F02"
        Me.list_R05_F02.Size = New System.Drawing.Size(113, 30)
        Me.list_R05_F02.TabIndex = 33
        Me.list_R05_F02.Text = "0,000"
        Me.list_R05_F02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'list_R04_F02
        '
        Me.list_R04_F02.BackColor = System.Drawing.Color.White
        Me.list_R04_F02.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R04_F02.Location = New System.Drawing.Point(674, 221)
        Me.list_R04_F02.Name = "list_R04_F02"
        Me.list_R04_F02.Size = New System.Drawing.Size(113, 30)
        Me.list_R04_F02.TabIndex = 32
        Me.list_R04_F02.Text = "0,000"
        Me.list_R04_F02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'list_R03_F02
        '
        Me.list_R03_F02.BackColor = System.Drawing.Color.White
        Me.list_R03_F02.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R03_F02.Location = New System.Drawing.Point(674, 183)
        Me.list_R03_F02.Name = "list_R03_F02"
        Me.list_R03_F02.Size = New System.Drawing.Size(113, 30)
        Me.list_R03_F02.TabIndex = 31
        Me.list_R03_F02.Text = "0,000"
        Me.list_R03_F02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'list_R02_F02
        '
        Me.list_R02_F02.BackColor = System.Drawing.Color.White
        Me.list_R02_F02.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R02_F02.Location = New System.Drawing.Point(674, 145)
        Me.list_R02_F02.Name = "list_R02_F02"
        Me.list_R02_F02.Size = New System.Drawing.Size(113, 30)
        Me.list_R02_F02.TabIndex = 30
        Me.list_R02_F02.Text = "0,000"
        Me.list_R02_F02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'list_R01_F02
        '
        Me.list_R01_F02.BackColor = System.Drawing.Color.White
        Me.list_R01_F02.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R01_F02.Location = New System.Drawing.Point(674, 107)
        Me.list_R01_F02.Name = "list_R01_F02"
        Me.list_R01_F02.Size = New System.Drawing.Size(113, 30)
        Me.list_R01_F02.TabIndex = 29
        Me.list_R01_F02.Text = "0,000"
        Me.list_R01_F02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'list_R00_F02
        '
        Me.list_R00_F02.BackColor = System.Drawing.Color.White
        Me.list_R00_F02.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.list_R00_F02.Location = New System.Drawing.Point(674, 69)
        Me.list_R00_F02.Name = "list_R00_F02"
        Me.list_R00_F02.Size = New System.Drawing.Size(113, 30)
        Me.list_R00_F02.TabIndex = 28
        Me.list_R00_F02.Text = "0,000"
        Me.list_R00_F02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Location = New System.Drawing.Point(351, 62)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(445, 349)
        Me.PictureBox1.TabIndex = 37
        Me.PictureBox1.TabStop = False
        '
        'PicUp
        '
        Me.PicUp.BackColor = System.Drawing.Color.Red
        Me.PicUp.Location = New System.Drawing.Point(350, 379)
        Me.PicUp.Name = "PicUp"
        Me.PicUp.Size = New System.Drawing.Size(10, 30)
        Me.PicUp.TabIndex = 38
        Me.PicUp.TabStop = False
        Me.PicUp.Visible = False
        '
        'Timer_Pic
        '
        Me.Timer_Pic.Enabled = True
        Me.Timer_Pic.Interval = 500
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.valretra_heder
        Me.PictureBox3.Location = New System.Drawing.Point(675, 4)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(120, 30)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox3.TabIndex = 41
        Me.PictureBox3.TabStop = False
        '
        'Timer_CTI_Purge
        '
        Me.Timer_CTI_Purge.Interval = 15000
        '
        'Timer_End
        '
        Me.Timer_End.Enabled = True
        Me.Timer_End.Interval = 1000
        '
        'Label_Ver
        '
        Me.Label_Ver.BackColor = System.Drawing.Color.DimGray
        Me.Label_Ver.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_Ver.ForeColor = System.Drawing.Color.White
        Me.Label_Ver.Location = New System.Drawing.Point(3, 21)
        Me.Label_Ver.Name = "Label_Ver"
        Me.Label_Ver.Size = New System.Drawing.Size(149, 13)
        Me.Label_Ver.TabIndex = 44
        Me.Label_Ver.Text = "Ver 2017/12/24 - 10:00"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.DimGray
        Me.Panel1.Controls.Add(Me.Label_Ver)
        Me.Panel1.Controls.Add(Me.PictureBox3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 563)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(800, 37)
        Me.Panel1.TabIndex = 45
        '
        'frmDisplay_800x600
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PicUp)
        Me.Controls.Add(Me.list_R08_F02)
        Me.Controls.Add(Me.list_R07_F02)
        Me.Controls.Add(Me.list_R06_F02)
        Me.Controls.Add(Me.list_R05_F02)
        Me.Controls.Add(Me.list_R04_F02)
        Me.Controls.Add(Me.list_R03_F02)
        Me.Controls.Add(Me.list_R02_F02)
        Me.Controls.Add(Me.list_R01_F02)
        Me.Controls.Add(Me.list_R00_F02)
        Me.Controls.Add(Me.list_R08_F01)
        Me.Controls.Add(Me.list_R07_F01)
        Me.Controls.Add(Me.list_R06_F01)
        Me.Controls.Add(Me.list_R05_F01)
        Me.Controls.Add(Me.list_R04_F01)
        Me.Controls.Add(Me.list_R03_F01)
        Me.Controls.Add(Me.list_R02_F01)
        Me.Controls.Add(Me.list_R01_F01)
        Me.Controls.Add(Me.list_R00_F01)
        Me.Controls.Add(Me.list_R08_F00)
        Me.Controls.Add(Me.list_R07_F00)
        Me.Controls.Add(Me.list_R06_F00)
        Me.Controls.Add(Me.list_R05_F00)
        Me.Controls.Add(Me.list_R04_F00)
        Me.Controls.Add(Me.list_R03_F00)
        Me.Controls.Add(Me.list_R02_F00)
        Me.Controls.Add(Me.list_R01_F00)
        Me.Controls.Add(Me.list_R00_F00)
        Me.Controls.Add(Me.Panel金額)
        Me.Controls.Add(Me.txt_時刻)
        Me.Controls.Add(Me.txt_日付)
        Me.Controls.Add(Me.WebOBJ)
        Me.Controls.Add(Me.txt_スタッフ名)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmDisplay_800x600"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Visual VFD"
        Me.Panel金額.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txt_スタッフ名 As System.Windows.Forms.Label
    Friend WithEvents WebOBJ As System.Windows.Forms.WebBrowser
    Friend WithEvents txt_日付 As System.Windows.Forms.Label
    Friend WithEvents txt_時刻 As System.Windows.Forms.Label
    Friend WithEvents Panel金額 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl合計 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_合計 As System.Windows.Forms.Label
    Friend WithEvents txt_お釣り As System.Windows.Forms.Label
    Friend WithEvents txt_預かり As System.Windows.Forms.Label
    Friend WithEvents Timer_Clock As System.Windows.Forms.Timer
    Friend WithEvents Timer_Loader As System.Windows.Forms.Timer
    Friend WithEvents list_R00_F00 As System.Windows.Forms.Label
    Friend WithEvents list_R01_F00 As System.Windows.Forms.Label
    Friend WithEvents list_R02_F00 As System.Windows.Forms.Label
    Friend WithEvents list_R03_F00 As System.Windows.Forms.Label
    Friend WithEvents list_R04_F00 As System.Windows.Forms.Label
    Friend WithEvents list_R05_F00 As System.Windows.Forms.Label
    Friend WithEvents list_R06_F00 As System.Windows.Forms.Label
    Friend WithEvents list_R07_F00 As System.Windows.Forms.Label
    Friend WithEvents list_R08_F00 As System.Windows.Forms.Label
    Friend WithEvents list_R08_F01 As System.Windows.Forms.Label
    Friend WithEvents list_R07_F01 As System.Windows.Forms.Label
    Friend WithEvents list_R06_F01 As System.Windows.Forms.Label
    Friend WithEvents list_R05_F01 As System.Windows.Forms.Label
    Friend WithEvents list_R04_F01 As System.Windows.Forms.Label
    Friend WithEvents list_R03_F01 As System.Windows.Forms.Label
    Friend WithEvents list_R02_F01 As System.Windows.Forms.Label
    Friend WithEvents list_R01_F01 As System.Windows.Forms.Label
    Friend WithEvents list_R00_F01 As System.Windows.Forms.Label
    Friend WithEvents list_R08_F02 As System.Windows.Forms.Label
    Friend WithEvents list_R07_F02 As System.Windows.Forms.Label
    Friend WithEvents list_R06_F02 As System.Windows.Forms.Label
    Friend WithEvents list_R05_F02 As System.Windows.Forms.Label
    Friend WithEvents list_R04_F02 As System.Windows.Forms.Label
    Friend WithEvents list_R03_F02 As System.Windows.Forms.Label
    Friend WithEvents list_R02_F02 As System.Windows.Forms.Label
    Friend WithEvents list_R01_F02 As System.Windows.Forms.Label
    Friend WithEvents list_R00_F02 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PicUp As System.Windows.Forms.PictureBox
    Friend WithEvents Timer_Pic As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_点数 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer_CTI_Purge As System.Windows.Forms.Timer
    Friend WithEvents Timer_End As System.Windows.Forms.Timer
    Friend WithEvents Label_Ver As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ListView明細 As System.Windows.Forms.ListView
End Class
