''' <summary>
''' Copies the display data copy file into a per-day backup folder under the application folder,
''' named with the current time. This runs only while pDEBUG is True and the source file exists, and
''' calls within the same second overwrite one backup.
''' </summary>
Friend Module AppModule2

    '[BackupCopy]
    Public Sub BackupFile()

        If pDEBUG = False Then Exit Sub

        If System.IO.File.Exists(pVFD_PATH_CPY) = False Then
            Exit Sub
        End If

        Dim pPath As String = ""

        pPath = System.Windows.Forms.Application.StartupPath & "\CDisplay_Backup"
        If System.IO.Directory.Exists(pPath) = False Then
            System.IO.Directory.CreateDirectory(pPath)
        End If

        pPath = pPath & "\" & Date.Now.ToString("yyyyMMdd")
        If System.IO.Directory.Exists(pPath) = False Then
            System.IO.Directory.CreateDirectory(pPath)
        End If

        pPath = pPath & "\CDISPLAY_" & Date.Now.ToString("yyyyMMdd_HHmmss") & "_.BAK"
        System.IO.File.Copy(pVFD_PATH_CPY, pPath, True)
    End Sub
End Module
