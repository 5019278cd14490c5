' Customer-facing display form that shows a sale as it is rung up: a grid of nine label rows
' (item, quantity, price) plus the total, amount tendered, change and item count. Timer_Loader
' drives Call_Data, which fetches the data text, skips it when unchanged, and after a successful
' mFormat.ReadFile rebuilds the rows with Set_ListView and then the header with Set_Header. Rows
' are written through Set_ListItem, which keeps mT as the next row and scrolls the grid up once it
' is full. Other timers run the clock, blink a marker beside the newest row, clear the screen
' after a finished transaction and quit when a flag file appears.
Imports System.Object

Public Class frmDisplay_1280x800_L

    ''' <summary>
    ''' mC1 is set by clicking the staff label and mC2 by clicking the date label; the settings
    ''' dialog opens only once both are 1, in either order.
    ''' </summary>
    Private mC1 As Byte = 0 'モード設定用
    Private mC2 As Byte = 0 'モード設定用
    ''' <summary>
    ''' Highest row index; rows list_R00 to list_R08 give nine visible lines.
    ''' </summary>
    Private mMax As Short = 8
    ''' <summary>
    ''' Row index the next Set_ListItem writes; Set_ListView_Initialize resets it to 0.
    ''' </summary>
    Private mT As Short
    Private mMode As String

    Private mFormat As New clsFormat
    Private mRead As Boolean = False
    Private mDataOLD As String = ""
    Friend WithEvents ListView明細 As System.Windows.Forms.ListView

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call Ctrl_Initialize()

    End Sub

    ''' <summary>
    ''' Empties all 27 grid cells and the totals and resets mT so the next item lands on the top
    ''' row. Even rows get a fixed PaleTurquoise background for striping, which scrolling never
    ''' moves.
    ''' </summary>
    Private Sub Set_ListView_Initialize()
        mT = 0

        '２段組み画面
        PicUp.Visible = False
        PicUp.Top = list_R00_F00.Top
        list_R00_F00.Text = ""
        list_R01_F00.Text = ""
        list_R02_F00.Text = ""
        list_R03_F00.Text = ""
        list_R04_F00.Text = ""
        list_R05_F00.Text = ""
        list_R06_F00.Text = ""
        list_R07_F00.Text = ""
        list_R08_F00.Text = ""

        list_R00_F00.BackColor = Color.PaleTurquoise
        list_R02_F00.BackColor = Color.PaleTurquoise
        list_R04_F00.BackColor = Color.PaleTurquoise
        list_R06_F00.BackColor = Color.PaleTurquoise
        list_R08_F00.BackColor = Color.PaleTurquoise

        list_R00_F01.Text = ""
        list_R01_F01.Text = ""
        list_R02_F01.Text = ""
        list_R03_F01.Text = ""
        list_R04_F01.Text = ""
        list_R05_F01.Text = ""
        list_R06_F01.Text = ""
        list_R07_F01.Text = ""
        list_R08_F01.Text = ""

        list_R00_F01.BackColor = Color.PaleTurquoise
        list_R02_F01.BackColor = Color.PaleTurquoise
        list_R04_F01.BackColor = Color.PaleTurquoise
        list_R06_F01.BackColor = Color.PaleTurquoise
        list_R08_F01.BackColor = Color.PaleTurquoise

        list_R00_F02.Text = ""
        list_R01_F02.Text = ""
        list_R02_F02.Text = ""
        list_R03_F02.Text = ""
        list_R04_F02.Text = ""
        list_R05_F02.Text = ""
        list_R06_F02.Text = ""
        list_R07_F02.Text = ""
        list_R08_F02.Text = ""

        list_R00_F02.BackColor = Color.PaleTurquoise
        list_R02_F02.BackColor = Color.PaleTurquoise
        list_R04_F02.BackColor = Color.PaleTurquoise
        list_R06_F02.BackColor = Color.PaleTurquoise
        list_R08_F02.BackColor = Color.PaleTurquoise

        '△△△２段組み画面

        txt_点数.Text = ""
        txt_合計.Text = ""
        txt_預かり.Text = ""
        txt_お釣り.Text = ""

    End Sub

    Private Sub Set_MaintenanceShow()
        ' Both flags are cleared before ShowDialog, so reopening needs both clicks again.
        If mC1 = 1 And mC2 = 1 Then
            mC1 = 0
            mC2 = 0
            frmSetting.ShowDialog()
        End If
    End Sub


    '時計
    Private Sub Timer_Clock_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_Clock.Tick
        ' "ddd" gives the abbreviated weekday and "tt" the AM/PM designator ahead of the 12-hour
        ' "hh", both per the current culture.
        txt_日付.Text = Format(Now, "yyyy年MM月dd日(ddd)")
        txt_時刻.Text = Format(Now, "tthh時mm分")
    End Sub

    Private Sub txt_日付_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txt_日付.Click
        mC2 = 1
        Call Set_MaintenanceShow()
    End Sub

    Private Sub txtスタッフ名_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txt_スタッフ名.Click
        mC1 = 1
        Call Set_MaintenanceShow()
    End Sub

    Private Sub Timer_Loader_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_Loader.Tick
        Call Call_Data()
    End Sub

    ''' <summary>
    ''' Sets placeholder texts, clears the grid and loads contents\index.htm from the application
    ''' folder into WebOBJ.
    ''' </summary>
    Private Sub Ctrl_Initialize()
        Label_Ver.Text = pVER_INFO

        txt_スタッフ名.Text = "担当者："
        txt_合計.Text = "\0"
        txt_預かり.Text = "\0"
        txt_お釣り.Text = "\0"
        txt_点数.Text = ""

        Call Set_ListView_Initialize()

        WebOBJ.Navigate(clsVB.GetAppPath() + "\contents\index.htm")

    End Sub


    ''' <summary>
    ''' メイン処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Call_Data()
        Dim mResult As String
        ' Static, so it keeps the last processed content between ticks; matching content ends the
        ' pass without redrawing.
        Static mData As String

        ' mRead blocks re-entry when a tick arrives while the previous pass is still running.
        ' Finally clears it on every exit, also when an exception passes, or polling would stop
        ' for good.
        If mRead = False Then
            mRead = True

            Try
                mResult = Get_DataFile()

                ' An "NG" result ends the pass and leaves the display as it is.
                If mResult = "NG" Then
                    GoTo Call_Data_End
                End If

                '文字無し＝空行
                If mResult = "" Then
                    ' Empty content clears the screen, then still falls through, so unless the
                    ' previous content was also empty it is handed on to ReadFile.
                    Call Set_ListView_Initialize()
                End If

                'ファイルの内容が前回の時は折り返し
                If mResult = mData Then
                    GoTo Call_Data_End
                End If

                Dim mStr As String = ""
                ' Set_ListView runs before Set_Header, so the rows and the totals come from the
                ' same parse.
                If mFormat.ReadFile(mResult, mStr) = True Then
                    Call Set_ListView()
                    Call Set_Header()
                End If
                ' Stored even when ReadFile returns False, so the same content is not retried on
                ' later ticks.
                mData = mResult
Call_Data_End:
            Finally
                mRead = False
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Converts an amount string to Decimal, with empty treated as 0; only "返品" negates, e.g.
    ''' "1200" becomes -1200. A non-numeric string throws on conversion.
    ''' </summary>
    Private Function Set_Mode(ByVal mMode As String, ByVal mVal As String) As Decimal
        If mVal = "" Then
            mVal = "0"
        End If

        Dim mDec As Decimal
        Select Case mMode
            Case "売上"
                mDec = mVal
            Case "返品"
                mDec = CDec(mVal) * -1
            Case "レジマイナス"
                mDec = mVal
            Case "アイドル"
                mDec = mVal
            Case Else
                mDec = mVal
        End Select

        Return mDec
    End Function

    Private Sub Set_Header()

        'ヘッター
        If pHeaderStaffName = 0 Then
            txt_スタッフ名.Text = ""
        ElseIf pHeaderStaffName = 1 Then
            txt_スタッフ名.Text = "担当者：" + mFormat.GetStaffName
        ElseIf pHeaderStaffName = 2 Then
            txt_スタッフ名.Text = "担当者：" + mFormat.GetStaffCode
        ElseIf pHeaderStaffName = 3 Then
            txt_スタッフ名.Text = "担当者：" + mFormat.GetStaff
        End If

        'データセット
        mMode = mFormat.GetKubun

        '合計・御預り・御釣
        Dim ha As Decimal
        ' Total minus total discount, e.g. 5000 - 300 = 4700, shown as "\4,700", or "\-4,700" when
        ' the kind is "返品".
        ha = CDec(mFormat.GetGoukeigaku) - CDec(mFormat.GetGokeiNewaribikigaku)
        txt_合計.Text = "\" & Format(Set_Mode(mMode, ha.ToString), "#,##0")
        txt_預かり.Text = "\" & Format(Set_Mode(mMode, mFormat.GetAzukarigaku), "#,##0")
        txt_お釣り.Text = "\" & Format(Set_Mode(mMode, mFormat.GetTuri), "#,##0")
        txt_点数.Text = mFormat.GetTensu

        '終了
        If mFormat.m_b取引終了 = True Or mFormat.m_iType = 999 Then
            Timer_CTI_Purge.Enabled = True
        Else
            Timer_CTI_Purge.Enabled = False
        End If
    End Sub

    Private Sub Set_ListView()

        Call Set_ListView_Initialize()
        ' Any later error shows a message box and stops the loop, leaving the rows already drawn.
        On Error GoTo Set_ListView_Err

        Dim mN As Long = 0
        Dim mH As Long = mFormat.GetMeisaiCount - 1
        For mN = 0 To mH
            ' Lines flagged deleted get no row.
            If mFormat.GetDeleteFlg(mN) = "ON" Then GoTo mSet_ListView_Next
            ' The kind comes from the whole slip, not from the line, so every line follows one
            ' rule below.
            Dim mKubun As String = mFormat.GetKubun
            Dim mMei As String = mFormat.GetPluName(mN)
            Dim mSu As String = mFormat.GetSuryo(mN)
            Dim mWa As String = mFormat.GetWari(mN)
            Dim mTan As String = mFormat.GetTanka(mN)
            Dim mPri As String = mFormat.GetKingaku(mN)
            Dim mNA As String = mFormat.GetNewaribikigaku(mN)
            Dim mNAname As String = mFormat.GetNewaribikiName(mN)

            If mKubun Is Nothing Then mKubun = ""
            If mMei Is Nothing Then mMei = ""
            If mSu Is Nothing Then mSu = "0"
            If mWa Is Nothing Then mWa = "0"
            If mTan Is Nothing Then mTan = "0"
            If mPri Is Nothing Then mPri = "0"
            If mNA Is Nothing Then mNA = "0"
            If mNAname Is Nothing Then mNAname = ""

            ' Both values set gives e.g. "3/2"; if either is "0" only the quantity is shown.
            If mSu <> "0" And mWa <> "0" Then
                mSu = mSu & "/" & mWa
            End If

            mTan = Format(CDec(mTan), "#,##0")
            mPri = Format(CDec(mPri), "#,##0")
            ' The line discount is negated for display, e.g. 50 becomes "-50"; a zero discount
            ' stays "0" and adds no row.
            mNA = Format(CDec(mNA) * -1, "#,##0")

            ' "売上" draws a black row plus, when discounted, an indented red discount row; "返品"
            ' draws a red row with a minus price; other kinds draw nothing.
            Select Case mKubun
                Case "売上"
                    Call Set_ListItem(0, mMei, mSu, mPri)
                    '追記 新割引 20140129
                    If mNA <> "0" And mNAname.Length > 0 Then
                        Call Set_ListItem(2, "　" & mNAname, "", mNA)
                    End If
                    '△△　新割引 20140129
                Case "返品"
                    Call Set_ListItem(2, mMei, mSu, "-" & mPri)
                Case "レジマイナス"
                Case Else
            End Select
mSet_ListView_Next:
        Next

        '追記 合計新割引 20140129
        Dim mcNA As String = mFormat.GetGokeiNewaribikigaku
        Dim mcNAname As String = mFormat.GetGokeiNewaribikiName
        If mcNA Is Nothing Then mcNA = "0"
        If mcNAname Is Nothing Then mcNAname = ""

        ' The total discount is negated the same way and, when present, appended in red after all
        ' item rows.
        mcNA = Format(CDec(mcNA) * -1, "#,##0")
        If mcNA <> "0" And mcNAname.Length > 0 Then
            Call Set_ListItem(2, "合計割引(" & mcNAname & ")", "", mcNA)
        End If
        '△△　合計新割引 20140129

        Exit Sub
Set_ListView_Err:
        MsgBox(Err.Description & ":" & Err.Number)
        If System.Diagnostics.Debugger.IsAttached Then Stop
    End Sub

    ''' <summary>
    ''' Colour flag 0 is black, 1 blue and 2 red; other values leave the default colour. Cells are
    ''' looked up by name, so the single-digit "list_R0" prefix relies on mMax staying below 10.
    ''' </summary>
    Private Sub Set_ListItem(ByVal mCL_flg As Byte, ByVal m商品名 As String, ByVal m数量 As String, ByVal m価格 As String)

        Dim mForeColor As Color
        Select Case mCL_flg
            Case 0 : mForeColor = Color.Black
            Case 1 : mForeColor = Color.Blue
            Case 2 : mForeColor = Color.Red
        End Select

        Dim mN As Short
        ' On the tenth item mT is 9: rows 1 to 8 move up to 0 to 7, mT becomes 8 and the item is
        ' written to the bottom row, after which mT is 9 again, so every later item scrolls as
        ' well.
        If mT > mMax Then
            mT = mMax
            For mN = 0 To mMax - 1
                CType(Me.Controls("list_R0" & mN & "_F00"), Label).Text = CType(Me.Controls("list_R0" & mN + 1 & "_F00"), Label).Text
                CType(Me.Controls("list_R0" & mN & "_F00"), Label).ForeColor = CType(Me.Controls("list_R0" & mN + 1 & "_F00"), Label).ForeColor

                CType(Me.Controls("list_R0" & mN & "_F01"), Label).Text = CType(Me.Controls("list_R0" & mN + 1 & "_F01"), Label).Text
                CType(Me.Controls("list_R0" & mN & "_F01"), Label).ForeColor = CType(Me.Controls("list_R0" & mN + 1 & "_F01"), Label).ForeColor

                CType(Me.Controls("list_R0" & mN & "_F02"), Label).Text = CType(Me.Controls("list_R0" & mN + 1 & "_F02"), Label).Text
                CType(Me.Controls("list_R0" & mN & "_F02"), Label).ForeColor = CType(Me.Controls("list_R0" & mN + 1 & "_F02"), Label).ForeColor
            Next
        End If
        CType(Me.Controls("list_R0" & mT & "_F00"), Label).Text = m商品名
        CType(Me.Controls("list_R0" & mT & "_F00"), Label).ForeColor = mForeColor
        ' A name starting with "*" shows no quantity, so the quantity cell is cleared.
        If m商品名.Length > 0 AndAlso m商品名.Substring(0, 1) = "*" Then
            '金額のみ
            CType(Me.Controls("list_R0" & mT & "_F01"), Label).Text = ""
        Else
            CType(Me.Controls("list_R0" & mT & "_F01"), Label).Text = m数量
            CType(Me.Controls("list_R0" & mT & "_F01"), Label).ForeColor = mForeColor
        End If
        CType(Me.Controls("list_R0" & mT & "_F02"), Label).Text = m価格
        CType(Me.Controls("list_R0" & mT & "_F02"), Label).ForeColor = mForeColor

        ' Moves the blinking marker beside the newest row.
        PicUp.Top = CType(Me.Controls("list_R0" & mT & "_F00"), Label).Top

        mT += 1
    End Sub


    '------------------------------------------
    '表示終了
    '------------------------------------------
    Private Sub Label4_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.DoubleClick
        Call Application.Exit()
    End Sub

    Private Sub Timer_Pic_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_Pic.Tick
        ' Blinks the marker each tick while the top row has text, and hides it when the grid is
        ' empty.
        If list_R00_F00.Text = "" Then
            PicUp.Visible = False
        Else
            If PicUp.Visible = True Then
                PicUp.Visible = False
            Else
                PicUp.Visible = True
            End If
        End If
    End Sub

    Private Sub Timer_CTI_Purge_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_CTI_Purge.Tick
        ' One-shot: clears the screen and disables itself until Set_Header arms it again.
        Call Set_ListView_Initialize()
        Timer_CTI_Purge.Enabled = False
    End Sub


    Private Sub Timer_End_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_End.Tick
        ' Exits when this flag file exists in the application folder; the timer is stopped first
        ' and the file deleted so the next start is not closed at once.
        Dim mPath As String = clsVB.GetAppPath() & "\End_CDISPLAY.$$$"
        If System.IO.File.Exists(mPath) = True Then
            Timer_End.Enabled = False
            Call System.IO.File.Delete(mPath)
            Call Application.Exit()
        End If

    End Sub

End Class
