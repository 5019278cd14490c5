Imports System.IO
Imports System.Text

Friend Module App_DataModule

    ''' <summary>
    ''' The register's sale from ###_CDISPLAY.DAT, read through the copy ###_CDISPLAY.~~~.
    ''' "NG" = skip this tick (WRITING.txt: the register is writing, or the file is busy); "" = no data;
    ''' else the data. READING.txt stands while the copy is taken: the register creates WRITING.txt,
    ''' waits until READING.txt is gone, writes the file and deletes WRITING.txt.
    ''' </summary>
    Public Function Get_DataFile() As String
        Try
            File.WriteAllText(pVFD_READING_PATH, "")
            If File.Exists(pVFD_WRITING_PATH) Then Return "NG"
            If Not File.Exists(pVFD_PATH) Then Return ""
            File.Copy(pVFD_PATH, pVFD_PATH_CPY, True)
        Catch ex As IOException
            Return "NG"
        Finally
            File.Delete(pVFD_READING_PATH)
        End Try

        'レジの書き込み文字コード(UTF-8 は BOM で判別)
        Using sr As New StreamReader(pVFD_PATH_CPY, Encoding.GetEncoding("Shift_JIS"), True)
            Return sr.ReadToEnd()
        End Using
    End Function

End Module
