''' <summary>
''' Lets the user edit display settings kept in the SYSTEM section of the INI file at pINI_PATH. On
''' load, five keys (WinTop, WinLeft, Window_Mode, ItemList, HeaderStaffName) are read into text
''' boxes. The save button writes them back only after every box passes its check. The type and
''' staff-name buttons only put a fixed digit in their text box, so those values still go through
''' the same checks on save.
''' </summary>
Public Class frmSetting


#Region "ボタンイベント群"

    'キャンセルボタン押下時処理
    Private Sub btn_閉じる_Click(sender As Object, e As EventArgs) Handles btn_閉じる.Click

        ' Closes without writing anything, so edits made since load are discarded.
        Me.Close()

    End Sub

    '保存ボタン押下時処理
    Private Sub btn_保存_Click(sender As Object, e As EventArgs) Handles btn_保存.Click

        ' Holds each range-checked value in turn, reused for type, item rows and staff.
        Dim work_i As Integer = 0

        'エラーチェック
        '必須入力チェック
        If Not IsNumeric(txt_座標Top.Text) Then
            MessageBox.Show("ＴＯＰに正しい値を入力してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If Not IsNumeric(txt_座標Left.Text) Then
            MessageBox.Show("ＬＥＦＴに正しい値を入力してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If Not IsNumeric(txt_画面タイプ.Text) Then
            MessageBox.Show("タイプに正しい値を入力してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            ' Clamping the Double to the Integer range keeps CInt from overflowing, so "1e20"
            ' becomes Integer.MaxValue and is then rejected. CInt rounds, so "5.4" becomes 5 and
            ' passes, while "0.5" rounds to even 0 and fails.
            work_i = CInt(Math.Min(Math.Max(CDbl(txt_画面タイプ.Text), Integer.MinValue), Integer.MaxValue))
            If work_i < 1 Or work_i > 5 Then
                MessageBox.Show("タイプに正しい値を入力してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If
        If Not IsNumeric(txt_ItemRow.Text) Then
            MessageBox.Show("アイテム行数に正しい値を入力してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            work_i = CInt(Math.Min(Math.Max(CDbl(txt_ItemRow.Text), Integer.MinValue), Integer.MaxValue))
            ' Item row count is accepted from 1 to 9.
            If work_i < 1 Or work_i > 9 Then
                MessageBox.Show("アイテム行数に正しい値を入力してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If
        If Not IsNumeric(txt_Staff.Text) Then
            MessageBox.Show("スタッフ名表示に正しい値を入力してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            work_i = CInt(Math.Min(Math.Max(CDbl(txt_Staff.Text), Integer.MinValue), Integer.MaxValue))
            ' Staff name setting is accepted from 0 to 3, matching the four staff-name buttons.
            If work_i < 0 Or work_i > 3 Then
                MessageBox.Show("スタッフ名表示に正しい値を入力してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        'SetINI
        clsINI.SetINI("SYSTEM", "WinTop", txt_座標Top.Text, pINI_PATH)
        ' Reached only when all five checks pass; each box's text is written as typed, not the
        ' rounded value.
        clsINI.SetINI("SYSTEM", "WinLeft", txt_座標Left.Text, pINI_PATH)
        clsINI.SetINI("SYSTEM", "Window_Mode", txt_画面タイプ.Text, pINI_PATH)
        clsINI.SetINI("SYSTEM", "ItemList", txt_ItemRow.Text, pINI_PATH)
        clsINI.SetINI("SYSTEM", "HeaderStaffName", txt_Staff.Text, pINI_PATH)

        Me.Close()

    End Sub

#End Region

    Private Sub Call_Data()
        txt_座標Top.Text = clsINI.GetINI("SYSTEM", "WinTop", pINI_PATH)
        txt_座標Left.Text = clsINI.GetINI("SYSTEM", "WinLeft", pINI_PATH)
        txt_画面タイプ.Text = clsINI.GetINI("SYSTEM", "Window_Mode", pINI_PATH)
        txt_ItemRow.Text = clsINI.GetINI("SYSTEM", "ItemList", pINI_PATH)
        txt_Staff.Text = clsINI.GetINI("SYSTEM", "HeaderStaffName", pINI_PATH)

    End Sub


    Private Sub frmSetting_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Fills the boxes from the INI file before the form is shown, so editing starts from the
        ' saved settings.
        Call_Data()

    End Sub

    Private Sub NotifyIcon1_Click(sender As Object, e As EventArgs)


        MsgBox(Now)


    End Sub

    Private Sub Btn_Type1_Click(sender As Object, e As EventArgs) Handles Btn_Type1.Click
        ' Only sets the text; the 1 to 5 check runs when Save is pressed.
        Me.txt_画面タイプ.Text = "1"
    End Sub

    Private Sub Btn_Type2_Click(sender As Object, e As EventArgs) Handles Btn_Type2.Click
        Me.txt_画面タイプ.Text = "2"
    End Sub

    Private Sub Btn_Type3_Click(sender As Object, e As EventArgs) Handles Btn_Type3.Click
        Me.txt_画面タイプ.Text = "3"
    End Sub

    Private Sub Btn_Type4_Click(sender As Object, e As EventArgs) Handles Btn_Type4.Click
        Me.txt_画面タイプ.Text = "4"
    End Sub

    Private Sub Btn_Type5_Click(sender As Object, e As EventArgs) Handles Btn_Type5.Click
        Me.txt_画面タイプ.Text = "5"
    End Sub

    Private Sub Btn_StaffName_0_Click(sender As Object, e As EventArgs) Handles Btn_StaffName_0.Click
        Me.txt_Staff.Text = "0"
    End Sub

    Private Sub Btn_StaffName_1_Click(sender As Object, e As EventArgs) Handles Btn_StaffName_1.Click
        Me.txt_Staff.Text = "1"
    End Sub

    Private Sub Btn_StaffName_2_Click(sender As Object, e As EventArgs) Handles Btn_StaffName_2.Click
        Me.txt_Staff.Text = "2"
    End Sub

    Private Sub Btn_StaffName_3_Click(sender As Object, e As EventArgs) Handles Btn_StaffName_3.Click
        Me.txt_Staff.Text = "3"
    End Sub

End Class
