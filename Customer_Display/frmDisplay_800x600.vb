' Shows a customer-facing register display: a loader timer polls for a data file, `mFormat` reads
' it, and the form fills a nine-row item list plus total, tendered, change and item-count fields.
' `Call_Data` drives each refresh by calling `Set_ListView`, which writes rows through
' `Set_ListItem`, and then `Set_Header`. `Set_ListItem` scrolls the list upward once it is full,
' and `mT` tracks the next free row. Other timers run the clock, blink a row marker, clear the
' screen after a finished transaction, and exit the app when a marker file appears.
Imports System.IO
Public Class frmDisplay_800x600
    ''' <summary>
    ''' Each flag is set by clicking a different header field, and the settings dialog opens only
    ''' once both are 1.
    ''' </summary>
    Private mC1, mC2 As Byte
    ''' <summary>
    ''' Highest list row index, so rows 0 through 8 exist (list_R00 to list_R08).
    ''' </summary>
    Private mMax As Short = 8
    ''' <summary>
    ''' Index of the next row `Set_ListItem` writes; reset to 0 whenever the list is cleared.
    ''' </summary>
    Private mT As Short
    Private mMode As String
    Private mFormat As New clsFormat
    ''' <summary>
    ''' Busy flag that stops `Call_Data` from running again while a previous tick is still inside
    ''' it.
    ''' </summary>
    Private mRead As Boolean = False
    Private mDataOLD As String = ""

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Ctrl_Initialize()
    End Sub

    ''' <summary>
    ''' Blanks all nine rows' three label columns, restores the striped background on even rows,
    ''' resets `mT`, hides the marker, and clears the amount fields to empty text.
    ''' </summary>
    Private Sub Set_ListView_Initialize()
        Label_Ver.Text = pVER_INFO
        mT = 0
        PicUp.Visible = False
        PicUp.Top = list_R00_F00.Top
        '**** 項目のクリア
        list_R00_F00.Text = "" : list_R01_F00.Text = "" : list_R02_F00.Text = "" : list_R03_F00.Text = "" : list_R04_F00.Text = "" : list_R05_F00.Text = "" : list_R06_F00.Text = "" : list_R07_F00.Text = "" : list_R08_F00.Text = ""
        list_R00_F00.BackColor = Color.PaleTurquoise : list_R02_F00.BackColor = Color.PaleTurquoise : list_R04_F00.BackColor = Color.PaleTurquoise : list_R06_F00.BackColor = Color.PaleTurquoise : list_R08_F00.BackColor = Color.PaleTurquoise
        '**** 値段のクリア
        list_R00_F01.Text = "" : list_R01_F01.Text = "" : list_R02_F01.Text = "" : list_R03_F01.Text = "" : list_R04_F01.Text = "" : list_R05_F01.Text = "" : list_R06_F01.Text = "" : list_R07_F01.Text = "" : list_R08_F01.Text = ""
        list_R00_F01.BackColor = Color.PaleTurquoise : list_R02_F01.BackColor = Color.PaleTurquoise : list_R04_F01.BackColor = Color.PaleTurquoise : list_R06_F01.BackColor = Color.PaleTurquoise : list_R08_F01.BackColor = Color.PaleTurquoise
        '**** 本数のクリア
        list_R00_F02.Text = "" : list_R01_F02.Text = "" : list_R02_F02.Text = "" : list_R03_F02.Text = "" : list_R04_F02.Text = "" : list_R05_F02.Text = "" : list_R06_F02.Text = "" : list_R07_F02.Text = "" : list_R08_F02.Text = ""
        list_R00_F02.BackColor = Color.PaleTurquoise : list_R02_F02.BackColor = Color.PaleTurquoise : list_R04_F02.BackColor = Color.PaleTurquoise : list_R06_F02.BackColor = Color.PaleTurquoise : list_R08_F02.BackColor = Color.PaleTurquoise
        '**** 点数
        txt_点数.Text = ""
        '**** 利用金額クリア
        txt_合計.Text = "" : txt_預かり.Text = "" : txt_お釣り.Text = ""
    End Sub

    Private Sub Set_MaintenanceShow()
        ' Clicking the staff name and then the date (or the reverse) opens settings; both flags
        ' reset first, so the next opening needs both clicks again.
        If mC1 = 1 And mC2 = 1 Then
            mC1 = 0 : mC2 = 0
            frmSetting.ShowDialog()
        End If
    End Sub

    Private Sub Timer_Clock_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Clock.Tick
        txt_日付.Text = Format(Now, "yyyy年MM月dd日(ddd)")
        txt_時刻.Text = Format(Now, "tthh時mm分")
    End Sub

    Private Sub txt_日付_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_日付.Click
        mC2 = 1
        Call Set_MaintenanceShow()
    End Sub

    Private Sub txtスタッフ名_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_スタッフ名.Click
        mC1 = 1
        Call Set_MaintenanceShow()
    End Sub

    Private Sub Timer_Loader_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Loader.Tick
        Call Call_Data()
    End Sub

    ''' <summary>
    ''' Startup setup. The amount fields start as a yen sign and zero, and the web control loads
    ''' contents\index.htm from the application folder.
    ''' </summary>
    Private Sub Ctrl_Initialize()
        '**** ヘッダー初期化
        txt_スタッフ名.Text = "担当者："

        txt_合計.Text = "\0"
        txt_預かり.Text = "\0"
        txt_お釣り.Text = "\0"
        txt_点数.Text = ""
        '**** リスト初期化
        Call Set_ListView_Initialize()
        '****　POP UP
        WebOBJ.Navigate(clsVB.GetAppPath & "\contents\index.htm")
    End Sub

    Private Sub Call_Data()
        ' This static local keeps the last processed file name between timer ticks, so an
        ' unchanged file is not read again.
        Static mDataOLD As String
        Dim mDataFile, mDataNow As String

        If mRead = True Then
            Exit Sub
        Else
            mRead = True
        End If

        ' `Finally` clears the busy flag even if reading throws, otherwise every later tick would
        ' exit at once.
        Try
            mDataFile = Get_DataFile()
            ' "NG" leaves the screen as it is. An empty name resets the display and is still
            ' compared with the last name below.
            If mDataFile = "NG" Then                '**** エラー
            Else
                If mDataFile = "" Then                 '**** データファイル無し
                    Call Set_ListView_Initialize()      '**** 初期画面
                End If
                If mDataFile <> mDataOLD Then          '**** 前回ファイルと異なっていれば
                    mDataNow = ""
                    If mFormat.ReadFile(mDataFile, mDataNow) Then
                        Call Set_ListView()
                        Call Set_Header()
                    End If
                    ' The name is remembered only after a read attempt, whether or not `ReadFile`
                    ' returned True.
                    mDataOLD = mDataFile
                End If
            End If
        Finally
            mRead = False
        End Try

    End Sub

    ''' <summary>
    ''' Converts a text amount to Decimal and negates it only for a return ("返品"); every other kind
    ''' keeps the sign. Example: ("返品", "1200") gives -1200, and an empty value counts as 0.
    ''' </summary>
    Private Function Set_Mode(ByVal mMode As String, ByVal mVal As String) As Decimal
        Dim mNum As Decimal

        If mVal = "" Then mVal = "0"

        Select Case mMode
            Case "売上"
                mNum = CDec(mVal)
            Case "返品"
                mNum = CDec(mVal) * -1
            Case "レジマイナス"
                mNum = CDec(mVal)
            Case "アイドル"
                mNum = CDec(mVal)
            Case Else
                mNum = CDec(mVal)
        End Select

        Set_Mode = mNum
    End Function

    Private Sub Set_Header()

        '**** ヘッダー初期化
        If pHeaderStaffName = 0 Then
            txt_スタッフ名.Text = ""
        ElseIf pHeaderStaffName = 1 Then
            txt_スタッフ名.Text = "担当者：" & mFormat.GetStaffName
        ElseIf pHeaderStaffName = 2 Then
            txt_スタッフ名.Text = "担当者：" & mFormat.GetStaffCode
        ElseIf pHeaderStaffName = 3 Then
            txt_スタッフ名.Text = "担当者：" & mFormat.GetStaff
        End If

        mMode = mFormat.GetKubun
        ' The shown total is the gross total minus the whole-sale discount, e.g. 1000 − 100 = 900,
        ' displayed as "\900", or "\-900" for a return.
        Dim mGokeigaku As Decimal = CDec(mFormat.GetGoukeigaku) - CDec(mFormat.GetGokeiNewaribikigaku)
        txt_合計.Text = "\" & Format(Set_Mode(mMode, mGokeigaku.ToString), "#,##0")
        txt_預かり.Text = "\" & Format(Set_Mode(mMode, mFormat.GetAzukarigaku), "#,##0")
        txt_お釣り.Text = "\" & Format(Set_Mode(mMode, mFormat.GetTuri), "#,##0")
        txt_点数.Text = mFormat.GetTensu
        ' A finished transaction or type 999 arms the purge timer, which clears the list on its
        ' next tick.
        If mFormat.m_b取引終了 Or mFormat.m_iType = 999 Then
            Timer_CTI_Purge.Enabled = True
        Else
            Timer_CTI_Purge.Enabled = False
        End If

    End Sub

    Private Sub Set_ListView()
        Dim mGokeiNewaribikiG As String
        Dim mGokeiNewaribikiS As String

        '**** リスト初期化
        Call Set_ListView_Initialize()
        On Error GoTo Err_Line

        Dim mI As Long = 0
        Dim mKubun As String
        Dim mPLU As String
        Dim mSuryo As String
        Dim mWari As String
        Dim mTanka As String
        Dim mKingaku As String
        Dim mNR_G As String
        Dim mNR_S As String

        '**** 登録データ
        For mI = 0 To mFormat.GetMeisaiCount - 1
            If mFormat.GetDeleteFlg(mI) <> "ON" Then
                '****************************************
                mKubun = mFormat.GetKubun
                mPLU = mFormat.GetPluName(mI)
                mSuryo = mFormat.GetSuryo(mI)
                mWari = mFormat.GetWari(mI)
                mTanka = mFormat.GetTanka(mI)
                mKingaku = mFormat.GetKingaku(mI)
                mNR_G = mFormat.GetNewaribikigaku(mI)
                mNR_S = mFormat.GetNewaribikiName(mI)

                '**** DB異常
                If mKubun Is Nothing Then mKubun = ""
                If mPLU Is Nothing Then mPLU = ""
                If mSuryo Is Nothing Then mSuryo = "0"
                If mWari Is Nothing Then mWari = "0"
                If mTanka Is Nothing Then mTanka = "0"
                If mKingaku Is Nothing Then mKingaku = "0"
                If mNR_G Is Nothing Then mNR_G = "0"
                If mNR_S Is Nothing Then mNR_S = ""

                '**** 数量整形
                If mSuryo <> "0" And mWari <> "0" Then
                    mSuryo = mSuryo & "/" & mWari
                End If
                '**** 単価整形
                mTanka = Format(CDec(mTanka), "#,##0")
                '**** 金額整形
                mKingaku = Format(CDec(mKingaku), "#,##0")
                '**** 値引金額整形
                mNR_G = Format(CDec(mNR_G) * -1, "#,##0")

                Select Case mKubun
                    Case "売上"
                        ' A sale line is written in black; its discount follows as an indented red
                        ' row only if it is non-zero and has a name.
                        Call Set_ListItem(0, mPLU, mSuryo, mKingaku)
                        If mNR_G <> "0" And mNR_S.Length > 0 Then
                            Call Set_ListItem(2, "　" & mNR_S, "", mNR_G)
                        End If
                    Case "返品"
                        ' Returns are red with a minus sign added to the already positive amount.
                        ' The "レジマイナス" and other kinds add no row.
                        Call Set_ListItem(2, mPLU, mSuryo, "-" & mKingaku)
                    Case "レジマイナス"

                    Case Else

                End Select
            End If
        Next

        mGokeiNewaribikiG = mFormat.GetGokeiNewaribikigaku
        mGokeiNewaribikiS = mFormat.GetGokeiNewaribikiName
        If mGokeiNewaribikiG Is Nothing Then mGokeiNewaribikiG = "0"
        If mGokeiNewaribikiS Is Nothing Then mGokeiNewaribikiS = ""
        mGokeiNewaribikiG = Format(CDec(mGokeiNewaribikiG) * -1, "#,##0")
        If mGokeiNewaribikiG <> "0" And mGokeiNewaribikiS.Length > 0 Then
            Call Set_ListItem(2, "合計割引(" & mGokeiNewaribikiS & ")", "", mGokeiNewaribikiG)
        End If
        Exit Sub
' Any runtime error in building the list shows a message box; rows written before the error stay
' on screen.
Err_Line:
        MsgBox(Err.Description & ":" & Err.Number)
        If System.Diagnostics.Debugger.IsAttached Then Stop
    End Sub

    ''' <summary>
    ''' The flag picks the row color: 0 black, 1 blue, 2 red. Text goes to column F00 for the name,
    ''' F01 for the quantity and F02 for the price.
    ''' </summary>
    Private Sub Set_ListItem(ByVal mCL_flg As Byte, ByVal m商品名 As String, ByVal m数量 As String, ByVal m価格 As String)

        Dim mLoop As Short
        Dim mColor As Color

        Select Case mCL_flg
            Case 0
                mColor = Color.Black
            Case 1
                mColor = Color.Blue
            Case 2
                mColor = Color.Red
        End Select

        ' Scrolling: after row 8 is written `mT` becomes 9, so the next call copies rows 1 to 8 up
        ' into rows 0 to 7 and writes the new item at row 8. Background colors are not copied.
        If mT > mMax Then
            mT = mMax
            For mLoop = 0 To mMax - 1
                DirectCast(Controls("list_R0" & mLoop & "_F00"), Label).Text = DirectCast(Controls("list_R0" & mLoop + 1 & "_F00"), Label).Text
                DirectCast(Controls("list_R0" & mLoop & "_F00"), Label).ForeColor = DirectCast(Controls("list_R0" & mLoop + 1 & "_F00"), Label).ForeColor
                DirectCast(Controls("list_R0" & mLoop & "_F01"), Label).Text = DirectCast(Controls("list_R0" & mLoop + 1 & "_F01"), Label).Text
                DirectCast(Controls("list_R0" & mLoop & "_F01"), Label).ForeColor = DirectCast(Controls("list_R0" & mLoop + 1 & "_F01"), Label).ForeColor
                DirectCast(Controls("list_R0" & mLoop & "_F02"), Label).Text = DirectCast(Controls("list_R0" & mLoop + 1 & "_F02"), Label).Text
                DirectCast(Controls("list_R0" & mLoop & "_F02"), Label).ForeColor = DirectCast(Controls("list_R0" & mLoop + 1 & "_F02"), Label).ForeColor
            Next
        End If

        DirectCast(Controls("list_R0" & mT & "_F00"), Label).Text = m商品名
        DirectCast(Controls("list_R0" & mT & "_F00"), Label).ForeColor = mColor
        ' A name starting with "*" shows no quantity, so the quantity cell is cleared.
        If m商品名.Length > 0 AndAlso m商品名.Substring(0, 1) = "*" Then
            DirectCast(Controls("list_R0" & mT & "_F01"), Label).Text = ""
        Else
            DirectCast(Controls("list_R0" & mT & "_F01"), Label).Text = m数量
            DirectCast(Controls("list_R0" & mT & "_F01"), Label).ForeColor = mColor
        End If
        DirectCast(Controls("list_R0" & mT & "_F02"), Label).Text = m価格
        DirectCast(Controls("list_R0" & mT & "_F02"), Label).ForeColor = mColor
        ' The blinking marker moves to the row just written.
        PicUp.Top = DirectCast(Controls("list_R0" & mT & "_F00"), Label).Top
        mT += 1
    End Sub

    Private Sub Label4_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.DoubleClick
        System.Windows.Forms.Application.Exit()
    End Sub

    Private Sub Timer_Pic_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Pic.Tick
        ' An empty top row means the list is clear, so the marker is hidden instead of toggled.
        If list_R00_F00.Text = "" Then
            PicUp.Visible = False
            Exit Sub
        End If
        If PicUp.Visible = True Then
            PicUp.Visible = False
        Else
            PicUp.Visible = True
        End If
    End Sub

    Private Sub Timer_CTI_Purge_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_CTI_Purge.Tick
        Call Set_ListView_Initialize()
        Timer_CTI_Purge.Enabled = False
    End Sub

    Private Sub Timer_End_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_End.Tick
        Dim sTargetFile As String

        ' An external process asks the display to quit by creating this file.
        sTargetFile = clsVB.GetAppPath() & "\End_CDISPLAY.$$$"
        If File.Exists(sTargetFile) Then
            ' The timer is stopped first so no further ticks race the exit. The file is deleted so
            ' the next start does not quit at once.
            Timer_End.Enabled = False
            File.Delete(sTargetFile)
            System.Windows.Forms.Application.Exit()
        End If
    End Sub
End Class
