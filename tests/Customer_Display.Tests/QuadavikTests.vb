Imports System.Reflection
Imports Quadavik.Windows.Forms

' The forms share one display connection under Mono: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class QuadavikTests

    ' Paints the control the way Mono's X11 driver does on screen: the clip is the client area cut
    ' by the control's own Region.
    Private Shared Function PaintControl(ByVal c As Control) As Bitmap
        Dim bmp As New Bitmap(c.Width, c.Height)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.Magenta)
            Dim clip As New Region(c.ClientRectangle)
            If c.Region IsNot Nothing Then clip.Intersect(c.Region)
            g.Clip = clip
            Raise(c, "OnPaint", New PaintEventArgs(g, c.ClientRectangle))
        End Using
        Return bmp
    End Function

    Private Shared Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        c.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    Private Shared Function DarkPixels(ByVal bmp As Bitmap) As Integer
        Dim n As Integer = 0
        For y As Integer = 0 To bmp.Height - 1
            For x As Integer = 0 To bmp.Width - 1
                Dim p As Color = bmp.GetPixel(x, y)
                If p.R < 100 And p.G < 100 And p.B < 100 Then n += 1
            Next
        Next
        Return n
    End Function

    <Fact>
    Public Sub MenuPanel_PaintsItsTitleText()
        Dim panel As New MenuPanel With {.Size = New Size(200, 60), .BackColor = Color.White, .ForeColor = Color.Black}
        Assert.Equal(0, DarkPixels(PaintControl(panel)))
        panel.TitleText = "MENU"
        Assert.True(DarkPixels(PaintControl(panel)) > 20)
        ' Too small for the gradient inside the frame: the frame and title are still painted.
        panel.Size = New Size(4, 4)
        PaintControl(panel)
    End Sub

    <Fact>
    Public Sub MenuButton_TurnsHoverOnEnterAndPressedOnLeftPress()
        Dim button As New MenuButton With {.Size = New Size(100, 40), .BackColor = Color.Green}
        Dim state As FieldInfo = GetType(MenuButton).GetField("btnState", BindingFlags.NonPublic Or BindingFlags.Instance)

        Raise(button, "OnMouseEnter", EventArgs.Empty)
        Assert.Equal(1, CInt(state.GetValue(button)))
        ' Its own rounded Region must leave the face paintable (it was empty under Mono), in the
        ' navy hover look.
        Dim hover As Color = PaintControl(button).GetPixel(50, 30)
        Assert.True(hover.B > 100 And hover.R < 100 And hover.G < 100, hover.ToString())

        Raise(button, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 50, 20, 0))
        Assert.Equal(2, CInt(state.GetValue(button)))
        Assert.NotEqual(hover, PaintControl(button).GetPixel(50, 30))
    End Sub

End Class
