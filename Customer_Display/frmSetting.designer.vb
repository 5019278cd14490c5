<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetting
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btn_保存 = New System.Windows.Forms.Button()
        Me.btn_閉じる = New System.Windows.Forms.Button()
        Me.txt_座標Top = New System.Windows.Forms.TextBox()
        Me.txt_座標Left = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_画面タイプ = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_ItemRow = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Staff = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Btn_Type1 = New System.Windows.Forms.Button()
        Me.Btn_Type3 = New System.Windows.Forms.Button()
        Me.Btn_Type2 = New System.Windows.Forms.Button()
        Me.Btn_Type5 = New System.Windows.Forms.Button()
        Me.Btn_Type4 = New System.Windows.Forms.Button()
        Me.Btn_StaffName_2 = New System.Windows.Forms.Button()
        Me.Btn_StaffName_1 = New System.Windows.Forms.Button()
        Me.Btn_StaffName_0 = New System.Windows.Forms.Button()
        Me.Btn_StaffName_3 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btn_保存
        '
        Me.btn_保存.Font = New System.Drawing.Font("Meiryo UI", 11.0!)
        Me.btn_保存.Location = New System.Drawing.Point(385, 448)
        Me.btn_保存.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_保存.Name = "btn_保存"
        Me.btn_保存.Size = New System.Drawing.Size(110, 50)
        Me.btn_保存.TabIndex = 0
        Me.btn_保存.Text = "保存"
        Me.btn_保存.UseVisualStyleBackColor = True
        '
        'btn_閉じる
        '
        Me.btn_閉じる.Font = New System.Drawing.Font("Meiryo UI", 11.0!)
        Me.btn_閉じる.Location = New System.Drawing.Point(502, 448)
        Me.btn_閉じる.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_閉じる.Name = "btn_閉じる"
        Me.btn_閉じる.Size = New System.Drawing.Size(110, 50)
        Me.btn_閉じる.TabIndex = 1
        Me.btn_閉じる.Text = "閉じる"
        Me.btn_閉じる.UseVisualStyleBackColor = True
        '
        'txt_座標Top
        '
        Me.txt_座標Top.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_座標Top.Location = New System.Drawing.Point(160, 46)
        Me.txt_座標Top.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_座標Top.Name = "txt_座標Top"
        Me.txt_座標Top.Size = New System.Drawing.Size(93, 23)
        Me.txt_座標Top.TabIndex = 2
        Me.txt_座標Top.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_座標Left
        '
        Me.txt_座標Left.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_座標Left.Location = New System.Drawing.Point(160, 78)
        Me.txt_座標Left.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_座標Left.Name = "txt_座標Left"
        Me.txt_座標Left.Size = New System.Drawing.Size(93, 23)
        Me.txt_座標Left.TabIndex = 3
        Me.txt_座標Left.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(40, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 28)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "TOP"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(40, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 29)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "LEFT"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label3.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(14, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(372, 28)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "■ 座標設定"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label4.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(14, 129)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(372, 28)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "■ ウィンドウタイプ設定"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(40, 165)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(113, 29)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "タイプ"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_画面タイプ
        '
        Me.txt_画面タイプ.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_画面タイプ.Location = New System.Drawing.Point(160, 165)
        Me.txt_画面タイプ.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_画面タイプ.Name = "txt_画面タイプ"
        Me.txt_画面タイプ.Size = New System.Drawing.Size(93, 23)
        Me.txt_画面タイプ.TabIndex = 8
        Me.txt_画面タイプ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(268, 161)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(344, 56)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "1=800x600(横置版)、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "5=1024x768(横置版ロジテック仕様)"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(40, 291)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(113, 29)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "アイテム行数"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_ItemRow
        '
        Me.txt_ItemRow.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_ItemRow.Location = New System.Drawing.Point(160, 291)
        Me.txt_ItemRow.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_ItemRow.Name = "txt_ItemRow"
        Me.txt_ItemRow.Size = New System.Drawing.Size(93, 23)
        Me.txt_ItemRow.TabIndex = 12
        Me.txt_ItemRow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label8.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(14, 254)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(372, 28)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "■ アイテム設定"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(14, 379)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(139, 29)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "スタッフ名表示"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Staff
        '
        Me.txt_Staff.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_Staff.Location = New System.Drawing.Point(160, 379)
        Me.txt_Staff.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_Staff.Name = "txt_Staff"
        Me.txt_Staff.Size = New System.Drawing.Size(93, 23)
        Me.txt_Staff.TabIndex = 15
        Me.txt_Staff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label10.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(14, 342)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(372, 28)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "■ ヘッダー設定"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(260, 379)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(352, 49)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "0=非表示、1=表示(名のみ)、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2=表示(ｺｰﾄﾞのみ)、3=表示(名+ｺｰﾄﾞ)"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(260, 291)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(352, 29)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "1～9までの数で指定"
        '
        'Btn_Type1
        '
        Me.Btn_Type1.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Btn_Type1.Location = New System.Drawing.Point(17, 199)
        Me.Btn_Type1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn_Type1.Name = "Btn_Type1"
        Me.Btn_Type1.Size = New System.Drawing.Size(41, 31)
        Me.Btn_Type1.TabIndex = 21
        Me.Btn_Type1.Text = "1"
        Me.Btn_Type1.UseVisualStyleBackColor = True
        '
        'Btn_Type3
        '
        Me.Btn_Type3.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Btn_Type3.Location = New System.Drawing.Point(112, 199)
        Me.Btn_Type3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn_Type3.Name = "Btn_Type3"
        Me.Btn_Type3.Size = New System.Drawing.Size(41, 31)
        Me.Btn_Type3.TabIndex = 23
        Me.Btn_Type3.Text = "3"
        Me.Btn_Type3.UseVisualStyleBackColor = True
        '
        'Btn_Type2
        '
        Me.Btn_Type2.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Btn_Type2.Location = New System.Drawing.Point(64, 199)
        Me.Btn_Type2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn_Type2.Name = "Btn_Type2"
        Me.Btn_Type2.Size = New System.Drawing.Size(41, 31)
        Me.Btn_Type2.TabIndex = 22
        Me.Btn_Type2.Text = "2"
        Me.Btn_Type2.UseVisualStyleBackColor = True
        '
        'Btn_Type5
        '
        Me.Btn_Type5.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Btn_Type5.Location = New System.Drawing.Point(208, 199)
        Me.Btn_Type5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn_Type5.Name = "Btn_Type5"
        Me.Btn_Type5.Size = New System.Drawing.Size(41, 31)
        Me.Btn_Type5.TabIndex = 25
        Me.Btn_Type5.Text = "5"
        Me.Btn_Type5.UseVisualStyleBackColor = True
        '
        'Btn_Type4
        '
        Me.Btn_Type4.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Btn_Type4.Location = New System.Drawing.Point(160, 199)
        Me.Btn_Type4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn_Type4.Name = "Btn_Type4"
        Me.Btn_Type4.Size = New System.Drawing.Size(41, 31)
        Me.Btn_Type4.TabIndex = 24
        Me.Btn_Type4.Text = "4"
        Me.Btn_Type4.UseVisualStyleBackColor = True
        '
        'Btn_StaffName_2
        '
        Me.Btn_StaffName_2.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Btn_StaffName_2.Location = New System.Drawing.Point(112, 418)
        Me.Btn_StaffName_2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn_StaffName_2.Name = "Btn_StaffName_2"
        Me.Btn_StaffName_2.Size = New System.Drawing.Size(41, 31)
        Me.Btn_StaffName_2.TabIndex = 27
        Me.Btn_StaffName_2.Text = "2"
        Me.Btn_StaffName_2.UseVisualStyleBackColor = True
        '
        'Btn_StaffName_1
        '
        Me.Btn_StaffName_1.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Btn_StaffName_1.Location = New System.Drawing.Point(64, 418)
        Me.Btn_StaffName_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn_StaffName_1.Name = "Btn_StaffName_1"
        Me.Btn_StaffName_1.Size = New System.Drawing.Size(41, 31)
        Me.Btn_StaffName_1.TabIndex = 26
        Me.Btn_StaffName_1.Text = "1"
        Me.Btn_StaffName_1.UseVisualStyleBackColor = True
        '
        'Btn_StaffName_0
        '
        Me.Btn_StaffName_0.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Btn_StaffName_0.Location = New System.Drawing.Point(14, 418)
        Me.Btn_StaffName_0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn_StaffName_0.Name = "Btn_StaffName_0"
        Me.Btn_StaffName_0.Size = New System.Drawing.Size(41, 31)
        Me.Btn_StaffName_0.TabIndex = 28
        Me.Btn_StaffName_0.Text = "0"
        Me.Btn_StaffName_0.UseVisualStyleBackColor = True
        '
        'Btn_StaffName_3
        '
        Me.Btn_StaffName_3.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Btn_StaffName_3.Location = New System.Drawing.Point(160, 418)
        Me.Btn_StaffName_3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn_StaffName_3.Name = "Btn_StaffName_3"
        Me.Btn_StaffName_3.Size = New System.Drawing.Size(41, 31)
        Me.Btn_StaffName_3.TabIndex = 29
        Me.Btn_StaffName_3.Text = "3"
        Me.Btn_StaffName_3.UseVisualStyleBackColor = True
        '
        'frmSetting
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(624, 511)
        Me.ControlBox = False
        Me.Controls.Add(Me.Btn_StaffName_3)
        Me.Controls.Add(Me.Btn_StaffName_0)
        Me.Controls.Add(Me.Btn_StaffName_2)
        Me.Controls.Add(Me.Btn_StaffName_1)
        Me.Controls.Add(Me.Btn_Type5)
        Me.Controls.Add(Me.Btn_Type4)
        Me.Controls.Add(Me.Btn_Type3)
        Me.Controls.Add(Me.Btn_Type2)
        Me.Controls.Add(Me.Btn_Type1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txt_Staff)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txt_ItemRow)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txt_画面タイプ)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt_座標Left)
        Me.Controls.Add(Me.txt_座標Top)
        Me.Controls.Add(Me.btn_閉じる)
        Me.Controls.Add(Me.btn_保存)
        Me.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmSetting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_保存 As Button
    Friend WithEvents btn_閉じる As Button
    Friend WithEvents txt_座標Top As TextBox
    Friend WithEvents txt_座標Left As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txt_画面タイプ As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txt_ItemRow As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents txt_Staff As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Btn_Type1 As Button
    Friend WithEvents Btn_Type3 As Button
    Friend WithEvents Btn_Type2 As Button
    Friend WithEvents Btn_Type5 As Button
    Friend WithEvents Btn_Type4 As Button
    Friend WithEvents Btn_StaffName_2 As Button
    Friend WithEvents Btn_StaffName_1 As Button
    Friend WithEvents Btn_StaffName_0 As Button
    Friend WithEvents Btn_StaffName_3 As Button
End Class
