Friend Module App_ColorModule

    ''' <summary>
    ''' カラーコードに変換。例）#0000ff　
    ''' </summary>
    Public Function Get_ARBG_Str(ByVal mV As Color) As String
        ' &H0000FF
        Dim H As String
        ' The value is the sum of the four channels, so at most 4 × 255 = 1020.
        Dim d As Long = mV.A + mV.R + mV.G + mV.B
        H = "&H" & Hex(d)
        Return H
    End Function


End Module
