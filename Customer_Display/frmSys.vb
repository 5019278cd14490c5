''' <summary>
''' Handles the notification-area menu: the exit item asks for Yes/No confirmation before ending the
''' whole application, and the settings item opens the settings form modally, blocking this form
''' until it closes.
''' </summary>
Public Class frmSys
    '通知領域に表示されたメニューで『終了』を選択したときの処理
    Private Sub 終了ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 終了ToolStripMenuItem.Click
        Dim res As MsgBoxResult
        ' vbYesNo plus vbInformation shows Yes and No buttons with an information icon; any answer
        ' but Yes keeps the application running.
        res = MsgBox("Customer_Displayを終了しますか？", vbYesNo + vbInformation)
        '『はい』が選択されたとき
        If res = vbYes Then
            'アプリケーションを終了する
            Application.Exit()
        End If
    End Sub

    '通知領域に表示されたメニューで『設定』を選択したときの処理
    Private Sub 設定ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 設定ToolStripMenuItem.Click
        '設定フォームのインスタンスを取得(show では Load イベントが発生する前に フォームが開くことがある。）
        Call frmSetting.ShowDialog()
    End Sub
    Private Sub バージョン情報ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles バージョン情報ToolStripMenuItem.Click

    End Sub

    Private Sub frmSys_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
