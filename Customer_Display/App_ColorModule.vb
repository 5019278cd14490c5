Friend Module App_ColorModule

    ''' <summary>
    ''' カラーコードに変換。例）#0000ff　
    ''' </summary>
    Public Function Get_ARBG_Str(ByVal mV As Color) As String
        ' &H0000FF
        Dim H As String
        ' The value packs the four channels as A, R, G, B bytes, so at most &HFFFFFFFF.
        Dim d As Long = (CLng(mV.A) << 24) Or (CLng(mV.R) << 16) Or (CLng(mV.G) << 8) Or CLng(mV.B)
        H = "&H" & Hex(d)
        Return H
    End Function


End Module
