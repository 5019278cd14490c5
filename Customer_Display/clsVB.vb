' Shared helpers find the running assembly's folder and load an image file into a PictureBox
' without keeping the file locked.
Imports System.IO

Partial Public Class clsVB

    Public Shared Function GetAppPath() As String
        GetAppPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function


    Public Shared Sub Set_LoadPicture(ByRef pctOBJ As PictureBox, mPath As String)
        Dim ImageStream As System.IO.FileStream
        ImageStream = New System.IO.FileStream(mPath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Try
            ' The image keeps this in-memory copy open for as long as it lives.
            Dim ImageData As New System.IO.MemoryStream()
            ImageStream.CopyTo(ImageData)
            ' Rewind after copying, or FromStream would start reading at the end.
            ImageData.Position = 0
            pctOBJ.Image = System.Drawing.Image.FromStream(ImageData)
        Finally
            ' Closing releases the file, since the image reads only the memory copy.
            ImageStream.Close()
        End Try
    End Sub

End Class
