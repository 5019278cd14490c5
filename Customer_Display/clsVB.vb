Imports System.IO

Partial Public Class clsVB

    Public Shared Function GetAppPath() As String
        ' Folder of the running assembly file, not the current working directory.
        GetAppPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function


    Public Shared Sub Set_LoadPicture(ByRef pctOBJ As PictureBox, mPath As String)
        Dim ImageStream As System.IO.FileStream
        ' Throws if the file is missing; opened read-only.
        ImageStream = New System.IO.FileStream(mPath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        pctOBJ.Image = System.Drawing.Image.FromStream(ImageStream)
        ImageStream.Close()
    End Sub

End Class
