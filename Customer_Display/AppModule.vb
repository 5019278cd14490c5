' Starts the customer display. It refuses to run a second instance, then loads window position,
' layout mode and list options from an INI file beside the executable, or writes defaults when
' that file is missing. It picks a display form by mode and runs it as the main message loop. A
' tray icon stays visible for the life of that loop, and left-clicking it can end the application,
' after which Main removes the icon. The module fields hold settings and paths shared with the
' rest of the program.
Imports System.IO

Friend Module AppModule
#Region "環境変数"
    Public pVER_INFO As String = "Ver.2018/08/18 01:00"
    Public pINI_PATH As String = clsVB.GetAppPath() & "\Customer_Display.ini"

    Public pVFD_CTI_PATH As String = clsVB.GetAppPath() & "\VFD_T.txt"
    Public pVFD_CTP_PATH As String = clsVB.GetAppPath() & "\VFD_H.txt"

    Public pVFD_WRITING_PATH As String = clsVB.GetAppPath() & "\WRITING.txt"
    Public pVFD_READING_PATH As String = clsVB.GetAppPath() & "\READING.txt"
    Public pVFD_WRITING_NG As Byte

    Public pWinTop As Integer = 0
    Public pWinLeft As Integer = 0
    Public pWINDOW_MODE As String = "1"
    Public pItemList As Integer = 1
    Public pHeaderStaffName As Integer = 0

    Public pDEBUG As Boolean = True
#End Region
#Region "システム変数"

    Friend WithEvents TaskIcon As New NotifyIcon

    Public pVFD_PATH As String = clsVB.GetAppPath() & "\###_CDISPLAY.DAT"
    Public pVFD_PATH_CPY As String = clsVB.GetAppPath() & "\###_CDISPLAY.~~~"
#End Region
    <STAThread>
    Public Sub Main()
        ' An instance already running makes this one return before any settings are read or
        ' written.
        If clsVB.PrevInstance() Then
            Exit Sub
        End If
        ' On first run the file is created with defaults equal to the field initialisers, so the
        ' fields keep those values.
        If File.Exists(pINI_PATH) Then
            pWinTop = clsINI.GetINI("SYSTEM", "WinTop", pINI_PATH)
            pWinLeft = clsINI.GetINI("SYSTEM", "WinLeft", pINI_PATH)
            pWINDOW_MODE = clsINI.GetINI("SYSTEM", "Window_Mode", pINI_PATH)
            pItemList = clsINI.GetINI("SYSTEM", "ItemList", pINI_PATH)
            pHeaderStaffName = clsINI.GetINI("SYSTEM", "HeaderStaffName", pINI_PATH)
        Else
            clsINI.SetINI("SYSTEM", "WinTop", "0", pINI_PATH)
            clsINI.SetINI("SYSTEM", "WinLeft", "0", pINI_PATH)
            clsINI.SetINI("SYSTEM", "Window_Mode", "1", pINI_PATH)
            clsINI.SetINI("SYSTEM", "ItemList", 1, pINI_PATH)
            clsINI.SetINI("SYSTEM", "HeaderStaffName", "0", pINI_PATH)
        End If

        Dim pMyForm As Form
        ' Only mode "5" picks the 1280x800 layout. "0", "1" and any other value, including empty,
        ' fall back to 800x600.
        Select Case pWINDOW_MODE
            Case "0"
                pMyForm = New Customer_Display.frmDisplay_800x600()
            Case "1"
                pMyForm = New Customer_Display.frmDisplay_800x600()
            Case "5"
                pMyForm = New Customer_Display.frmDisplay_1280x800_L()
            Case Else
                pMyForm = New Customer_Display.frmDisplay_800x600()
        End Select
        ' The position is set before showing, so the form opens at the saved top-left corner.
        With pMyForm
            .Top = pWinTop
            .Left = pWinLeft
            .Show()
        End With

        '[システムトレイに表示]
        Set_WindowTask_MSG()

        ' Blocks until the form closes or Application.Exit is called, and only then is the tray
        ' icon removed.
        Application.Run(pMyForm)

        Set_WindowTask_MSG_close()

    End Sub
    Public Sub Set_WindowTask_MSG_close()
        TaskIcon.Visible = False
        TaskIcon.Dispose()
    End Sub
    Public Sub Set_WindowTask_MSG()
        TaskIcon.ContextMenuStrip = frmSys.ContextMenuStrip1
        TaskIcon.Icon = My.Resources.icon_display
        TaskIcon.Text = "Customer Display"
        TaskIcon.Visible = True
        TaskIcon.BalloonTipIcon = ToolTipIcon.Info
        TaskIcon.BalloonTipTitle = "Customer Display"
        TaskIcon.BalloonTipText = "カスタマーディスプレイがロードされました。"
    End Sub
    ''' <summary>
    ''' Fires because TaskIcon is declared WithEvents. A right click shows the context menu instead.
    ''' </summary>
    Private Sub TaskIcon_MouseClick(sender As Object, e As MouseEventArgs) Handles TaskIcon.MouseClick
        ' クリックされたマウスボタンを調べる 
        If e.Button = MouseButtons.Left Then
            ' 左ボタンでクリックされた時 
            If MsgBox("カスタマーディスプレイを終了しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                Application.Exit()
            End If
        End If
    End Sub
End Module
