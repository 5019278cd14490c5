Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Customer_Display

Public Class CustomerDisplayTests

    Private Shared Function NewDir() As String
        ' A GUID in "N" form gives each call its own folder under the temp path, and the trailing
        ' "/" lets callers build file paths by plain concatenation, as UseNewDataDir and the ini
        ' test do.
        Dim d As String = Path.Combine(Path.GetTempPath(), "cdisp_" & Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(d)
        Return d
    End Function

    ' Points the display's data, copy and signal files into a new folder.
    Private Shared Sub UseNewDataDir()
        Dim d As String = NewDir()
        ' These paths are shared settings, so each test that touches the data files calls this
        ' first to keep the files of earlier tests out of its way.
        pVFD_PATH = d & "###_CDISPLAY.DAT"
        pVFD_PATH_CPY = d & "###_CDISPLAY.~~~"
        pVFD_WRITING_PATH = d & "WRITING.txt"
        pVFD_READING_PATH = d & "READING.txt"
    End Sub

    ' A sale as clsPosPrint writes it (a return's amounts and every discount negated).
    Private Shared Function Sale(ByVal kubun As Integer, ByVal kingaku As Integer, ByVal nebiki As Integer, ByVal paid As Integer) As String
        ' The detail writes the discount negated, while AZUKARI and GOUKEI_GAKU get kingaku minus
        ' nebiki: Sale(1, 4000, 500, 5000) writes -500 and totals of 3500.
        Dim s As String = "<TYPE_URIAGE>" & vbCrLf & "<<HEADER>>" & vbCrLf & "<KUBUN>         " & kubun & vbCrLf &
            "<<MEISAI>>" & vbCrLf & "<DELETE_FLG>       OFF" & vbCrLf & "<PLU_NAME>         カット" & vbCrLf &
            "<SURYO>            1" & vbCrLf & "<WARI>             0" & vbCrLf & "<TANKA>            " & kingaku & vbCrLf &
            "<KINGAKU>          " & kingaku & vbCrLf & "<NEWARIBIKI_GAKU>  " & -nebiki & vbCrLf & "<NEWARIBIKI_NAME>  会員割引" & vbCrLf
        ' The KAIKEI block appears only for a positive payment, so passing 0 leaves it out, as the
        ' return below does.
        If paid > 0 Then s &= "<<KAIKEI>>" & vbCrLf & "<KAIKEI_AZUKARI>   " & paid & vbCrLf
        Return s & "<<FOOTER>>" & vbCrLf & "<STAFF_CODE>           7" & vbCrLf & "<STAFF_NAME>           山田" & vbCrLf &
            "<TENSU>                1" & vbCrLf & "<AZUKARI>              " & kingaku - nebiki & vbCrLf &
            "<GOUKEI_GAKU>          " & kingaku - nebiki & vbCrLf & "<TURI>                 0" & vbCrLf & "<NEWARIBIKI_GAKU>      0" & vbCrLf
    End Function

    <Fact>
    Public Sub ClsFormat_ReadsADiscountedSaleAndAReturn()
        Dim f As New clsFormat
        Dim msg As String = Nothing

        ' The file holds -500 as the discount, yet GetNewaribikigaku is expected to give 500, and
        ' the 3500 footer total is read back as is.
        Assert.True(f.ReadFile(Sale(1, 4000, 500, 5000), msg))
        Assert.Equal("売上", f.GetKubun())
        Assert.Equal(1, f.GetMeisaiCount())
        Assert.Equal({"OFF", "カット", "1", "4000", "500", "会員割引"},
                     {f.GetDeleteFlg(0), f.GetPluName(0), f.GetSuryo(0), f.GetKingaku(0), f.GetNewaribikigaku(0), f.GetNewaribikiName(0)})
        Assert.Equal({"3500", "0", "3500", "0", "7 山田"}, {f.GetGoukeigaku(), f.GetGokeiNewaribikigaku(), f.GetAzukarigaku(), f.GetTuri(), f.GetStaff()})
        ' With 5000 paid against a 3500 total the transaction is expected to be closed, while the
        ' 1000 payment below leaves it open.
        Assert.True(f.m_b取引終了)
        ' The first of two payments leaves the sale open.
        f.ReadFile(Sale(1, 4000, 500, 1000), msg)
        Assert.False(f.m_b取引終了)

        ' The display puts the minus on a return itself, so the file's sign comes off.
        Assert.True(f.ReadFile(Sale(2, -3000, 0, 0), msg))
        Assert.Equal("返品", f.GetKubun())
        Assert.Equal({"3000", "3000", "3000"}, {f.GetTanka(0), f.GetKingaku(0), f.GetGoukeigaku()})
        Assert.Equal(2, f.m_iType)
        Assert.False(f.m_b取引終了)

        ' An empty text is refused, and the detail count falls back to 0, so lines from the
        ' previous read don't remain.
        Assert.False(f.ReadFile("", msg))
        Assert.Equal(0, f.GetMeisaiCount())
    End Sub

    <Fact>
    Public Sub Get_DataFile_SkipsWhileTheRegisterWrites()
        UseNewDataDir()

        ' With no data file yet, an empty string is expected.
        Assert.Equal("", Get_DataFile())
        Dim data As String = Sale(1, 4000, 0, 0)
        File.WriteAllText(pVFD_PATH, data, Encoding.GetEncoding("Shift_JIS"))
        ' While the WRITING signal file exists the read yields "NG" instead of the data. Once it
        ' is deleted, the Shift_JIS text comes back unchanged and no READING file is left behind.
        File.WriteAllText(pVFD_WRITING_PATH, "")
        Assert.Equal("NG", Get_DataFile())
        File.Delete(pVFD_WRITING_PATH)
        Assert.Equal(data, Get_DataFile())
        Assert.False(File.Exists(pVFD_READING_PATH))
    End Sub

    <Fact>
    Public Sub FrmDisplay_ListsTheSale_AndAnAmountOnlyLineShowsNoQuantity()
        UseNewDataDir()
        ' Eleven lines scroll the nine rows; the last, amount-only, lands in the row that held a "2".
        Dim data As String = "<<HEADER>>" & vbCrLf & "<KUBUN> 1" & vbCrLf
        For i As Integer = 1 To 11
            data &= "<<MEISAI>>" & vbCrLf & "<PLU_NAME> " & If(i = 11, "*指名料", "カット" & i) & vbCrLf & "<SURYO> 2" & vbCrLf & "<KINGAKU> 500" & vbCrLf
        Next
        File.WriteAllText(pVFD_PATH, data & "<<FOOTER>>" & vbCrLf & "<GOUKEI_GAKU> 5500" & vbCrLf, Encoding.GetEncoding("Shift_JIS"))

        Dim f As New frmDisplay_800x600
        ' Timer_Loader_Tick is private, so reflection calls it once to load the file without
        ' waiting for the timer.
        GetType(frmDisplay_800x600).GetMethod("Timer_Loader_Tick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {Nothing, EventArgs.Empty})
        Assert.Equal({"カット10", "2", "500"}, {f.list_R07_F00.Text, f.list_R07_F01.Text, f.list_R07_F02.Text})
        ' The "*" line's quantity cell stays empty even though the file gives SURYO 2.
        Assert.Equal({"*指名料", "", "500"}, {f.list_R08_F00.Text, f.list_R08_F01.Text, f.list_R08_F02.Text})
        ' 5500 is expected with a leading backslash and a comma separator.
        Assert.Equal("\5,500", f.txt_合計.Text)
    End Sub

    Private Shared Sub Save(ByVal f As frmSetting, ByVal top As String, ByVal type As String)
        f.txt_座標Top.Text = top
        f.txt_座標Left.Text = "20"
        f.txt_画面タイプ.Text = type
        f.txt_ItemRow.Text = "9"
        f.txt_Staff.Text = "3"
        ' btn_保存_Click is private, so it is invoked directly with all five fields filled.
        GetType(frmSetting).GetMethod("btn_保存_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {Nothing, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub FrmSetting_RefusesABadTypeAndSavesGoodValuesThroughClsINI()
        ' A fresh folder means the first Show finds no ini file, which is why the type box starts
        ' empty.
        pINI_PATH = NewDir() & "Customer_Display.ini"
        Dim f As New frmSetting
        f.Show()
        Assert.Equal("", f.txt_画面タイプ.Text)

        ' The refusal pops a MessageBox: a timer closes it.
        Dim box As String = Nothing
        ' The modal box blocks the Invoke inside Save. This timer ticks on the same message loop,
        ' records the box's caption, closes it and stops itself, so it must be started again
        ' before each expected refusal.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each w As Form In Application.OpenForms
                                   If w.Modal Then box = w.Text : w.Close() : t.Stop() : Exit For
                               Next
                           End Sub
        t.Start()
        Save(f, "10", "7")
        Assert.Equal("エラー", box)
        ' A refused save writes nothing, so the file still doesn't exist.
        Assert.False(File.Exists(pINI_PATH))
        ' A number past the Integer range is refused the same way.
        box = Nothing
        t.Start()
        Save(f, "10", "99999999999")
        Assert.Equal("エラー", box)
        Assert.False(File.Exists(pINI_PATH))

        ' Type 5 is accepted, and a new form reads every saved value back.
        Save(f, "10", "5")
        f = New frmSetting
        f.Show()
        Assert.Equal({"10", "20", "5", "9", "3"}, {f.txt_座標Top.Text, f.txt_座標Left.Text, f.txt_画面タイプ.Text, f.txt_ItemRow.Text, f.txt_Staff.Text})
        Save(f, "30", "1")
        Assert.Equal("30", clsINI.GetINI("SYSTEM", "WinTop", pINI_PATH))
        ' Saving over an existing file replaces WinTop rather than adding a second line.
        Assert.Single(File.ReadAllLines(pINI_PATH), Function(l) l.StartsWith("WinTop="))
    End Sub

End Class
