' Draws a Button subclass itself as a rounded rectangle. The control's Region is clipped to a
' rounded path that is rebuilt on every resize. OnPaint fills that region with a state color and a
' fading vertical gradient, then draws the caption and a small secondary string, Text2, at the
' lower right. The mouse, click and Enabled overrides move the private btnState among Normal,
' Hover and Pressed and call Invalidate, so each repaint reads the latest state. A resize also
' schedules one extra repaint through Application.Idle, and a nested designer hides image and
' flat-style properties from the property grid.
Imports System.Drawing.Text
Imports System.Windows.Forms.Design
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.ComponentModel.Design

<System.Runtime.InteropServices.ComVisible(False)> _
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button)), _
 System.ComponentModel.Designer(GetType(MenuButton.MenuButtonDesigner))> _
Public Class MenuButton
    Inherits Button

    ''' <summary>
    ''' Visual state that decides which fill and gradient colors DrawButton uses and whether the
    ''' caption is shifted.
    ''' </summary>
    Enum ButtonState
        Normal = 0
        Hover = 1
        Pressed = 2
    End Enum

    'ボタンの現在の状態
    Private btnState As ButtonState

    ''' <summary>
    ''' 新しいインスタンスを初期化します。
    ''' </summary>
    Public Sub New()
        'この呼び出しは、Windows Form デザイナで必要です。
        InitializeComponent()

        '初期化を行う
        btnState = ButtonState.Normal

        '正常なサイズ調整を行うため
        Me.Region = New Region(GetButtonRegionPath(0, 0))

    End Sub

    ''' <summary>
    ''' マウスが離れると、ボタンの表示を更新します。
    ''' </summary>
    Protected Overloads Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)

        '通常の状態に戻す
        btnState = ButtonState.Normal

        ' Invalidate only queues a repaint, and OnPaint reads btnState then, so the state must be
        ' set before this call.
        Me.Invalidate()

    End Sub

    ''' <summary>
    ''' マウスが入力されると、ボタンの表示を更新します。
    ''' </summary>
    Protected Overloads Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        MyBase.OnMouseEnter(e)

        ' Hover is set unconditionally; OnMouseMove upgrades it to Pressed only while the mouse is
        ' captured.
        btnState = ButtonState.Hover

        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' マウスのボタンが押されると、ボタンの表示を更新します。
    ''' </summary>
    Protected Overloads Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)

        ' Only the left button gives the pressed look; right or middle presses leave btnState
        ' unchanged.
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            btnState = ButtonState.Pressed
            Me.Invalidate()
        End If

    End Sub

    ''' <summary>
    ''' マウスが移動すると、ボタンの表示を更新します。
    ''' </summary>
    Protected Overloads Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Handles dragging out and back while the button is held. Leaving the client area while
        ' Pressed drops to Hover, not Normal. Coming back while this control still holds mouse
        ' capture restores Pressed. Example: press at (5,5) gives Pressed, dragging to (-3,5)
        ' gives Hover, and dragging back to (5,5) with Capture true gives Pressed again.
        If Me.ClientRectangle.Contains(e.X, e.Y) Then
            If Capture And btnState = ButtonState.Hover Then
                btnState = ButtonState.Pressed
                Me.Invalidate()
            End If
        Else
            If btnState = ButtonState.Pressed Then
                btnState = ButtonState.Hover
                Me.Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' マウスの左ボタンを押した後、そのボタンを離すと、
    ''' ボタンの表示を更新します。
    ''' </summary>
    Protected Overloads Overrides Sub OnClick(ByVal e As System.EventArgs)
        ' After a click the state comes from where the cursor is now. MousePosition is in screen
        ' coordinates, so it is converted with PointToClient before it is tested against
        ' ClientRectangle.
        If Me.ClientRectangle.Contains(Me.PointToClient(MousePosition)) Then
            btnState = ButtonState.Hover
        Else
            btnState = ButtonState.Normal
        End If
        Me.Invalidate()
        ' The state is updated before the base call raises Click, so Click handlers already see
        ' btnState as Hover or Normal.
        MyBase.OnClick(e)
    End Sub

    ''' <summary>
    ''' Enabled プロパティが変更されたときに発生します。
    ''' </summary>
    Protected Overloads Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        ' Any Enabled change resets the state to Normal; DrawButton then picks the disabled or
        ' normal look from Enabled.
        MyBase.OnEnabledChanged(e)
        btnState = ButtonState.Normal
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' ボタンの領域を作成します。
    ''' </summary>
    ''' <param name="inflate">inflate 分外側に広げます。</param>
    ''' <param name="lineWidth">線幅を指定します。</param>
    Private Function GetButtonRegionPath(ByVal inflate As Integer, _
                                         ByVal lineWidth As Integer) As GraphicsPath
        ' Builds a closed rounded rectangle from the client area. inflate grows it on all sides,
        ' and a negative value shrinks it. lineWidth is taken off width and height only, so just
        ' the right and bottom edges move in. Example: a 100x40 client with inflate -1 becomes
        ' (1,1,98,38), and its top edge runs from x 6 to x 94 at y 1.
        Dim rect As Rectangle = Me.ClientRectangle
        '弧の大きさ
        Dim arc As Size

        If inflate <> 0 Then
            rect.Inflate(inflate, inflate)
        End If
        If lineWidth <> 0 Then
            rect.Width -= lineWidth
            rect.Height -= lineWidth
        End If
        ' A 10x10 arc box gives each corner a quarter ellipse, so every straight edge starts and
        ' ends CInt(10/2) = 5 px from the corner.
        arc = New Size(10, 10)
        Dim grPath As New GraphicsPath
        ' Segments run clockwise: top edge, top-right arc from 270°, right edge, bottom-right arc
        ' from 0°, bottom edge, bottom-left arc from 90°, left edge, top-left arc from 180°.
        ' GraphicsPath joins consecutive segments into one figure.
        grPath.AddLine(rect.Left + CInt(arc.Width / 2), rect.Top, rect.Right - CInt(arc.Width / 2), rect.Top)
        grPath.AddArc(rect.Right - arc.Width, rect.Top, arc.Width, arc.Height, 270, 90)
        grPath.AddLine(rect.Right, rect.Top + CInt(arc.Height / 2), rect.Right, rect.Bottom - CInt(arc.Height / 2))
        grPath.AddArc(rect.Right - arc.Width, rect.Bottom - arc.Height, arc.Width, arc.Height, 0, 90)
        grPath.AddLine(rect.Right - CInt(arc.Width / 2), rect.Bottom, rect.Left + CInt(arc.Width / 2), rect.Bottom)
        grPath.AddArc(rect.Left, rect.Bottom - arc.Height, arc.Width, arc.Height, 90, 90)
        grPath.AddLine(rect.Left, rect.Bottom - CInt(arc.Height / 2), rect.Left, rect.Top + CInt(arc.Height / 2))
        grPath.AddArc(rect.Left, rect.Top, arc.Width, arc.Height, 180, 90)
        grPath.CloseFigure()

        ' The caller owns the returned path; OnResize and DrawButton dispose it once a Region has
        ' been built from it.
        Return grPath
    End Function

    ''' <summary>
    ''' ボタンのユーザー ペイントを行います。
    ''' </summary>
    Protected Overloads Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        ' The base OnPaint is not called, so the stock Button face is not drawn and Paint event
        ' subscribers are not raised.
        DrawButton(pe.Graphics)
    End Sub

    ''' <summary>
    ''' デバイス コンテキストにボタンを描画します。
    ''' </summary>
    ''' <param name="g">描画先のデバイス コンテキスト</param>
    Private Sub DrawButton(ByVal g As Graphics)
        ' Only Normal checks Enabled; Hover and Pressed draw their colors directly. Text is drawn
        ' after the fill so it sits on top.
        Select Case btnState
            Case ButtonState.Normal

                If Not Me.Enabled Then
                    DrawDisabledButton(g)
                ElseIf Me.Focused Then
                    DrawNormalButton(g)
                Else
                    DrawNormalButton(g)
                End If

            Case ButtonState.Hover
                DrawHoverButton(g)

            Case ButtonState.Pressed
                DrawPressedButton(g)
        End Select

        DrawButtonText(g)
    End Sub

    ''' <summary>
    ''' ボタンを通常の状態で描画します。
    ''' </summary>
    ''' <param name="g">描画先のデバイス コンテキスト</param>
    Private Sub DrawNormalButton(ByVal g As Graphics)
        DrawButton(g, Me.BackColor, Color.White)
    End Sub

    ''' <summary>
    ''' ボタンを無効の状態で描画します。
    ''' </summary>
    ''' <param name="g">描画先のデバイス コンテキスト</param>
    Private Sub DrawDisabledButton(ByVal g As Graphics)
        DrawButton(g, SystemColors.ControlDark, Color.White)
    End Sub

    Private Sub DrawFoucusedButton(ByVal g As Graphics)
        DrawButton(g, Color.Navy, Color.White)
    End Sub

    ''' <summary>
    ''' ボタンをマウスがカーソルが乗っているときの状態で描画します。
    ''' </summary>
    ''' <param name="g">描画先のデバイス コンテキスト</param>
    Private Sub DrawHoverButton(ByVal g As Graphics)
        ' Hover fills with navy and a yellow gradient, while Pressed uses the system highlight
        ' color with a black gradient.
        DrawButton(g, Color.Navy, Color.Yellow)
    End Sub

    ''' <summary>
    ''' ボタンをマウスのボタンが押された状態で描画します。
    ''' </summary>
    ''' <param name="g">描画先のデバイス コンテキスト</param>
    Private Sub DrawPressedButton(ByVal g As Graphics)
        'グラデーション
        DrawButton(g, SystemColors.Highlight, Color.Black)
    End Sub

    ''' <param name="g">描画先のデバイス コンテキスト</param>
    ''' <param name="colorBack">背景色</param>
    ''' <param name="colorGradient">グラデーション色</param>
    Private Sub DrawButton(ByVal g As Graphics, _
                           ByVal colorBack As Color, _
                           ByVal colorGradient As Color)
        ' First fills the whole control Region, the rounded shape set in OnResize, with colorBack.
        ' It then overlays a vertical gradient that runs from colorGradient at alpha 128 at the
        ' top to alpha 0 at the bottom. The gradient is clipped to a path inset by 1 px, so the
        ' outermost pixel ring keeps the plain back color.
        Dim rect As Rectangle = Me.ClientRectangle
        ' A LinearGradientBrush cannot be built on an empty rectangle, so painting stops for a
        ' zero-width or zero-height control.
        If (rect.Width <= 0 Or rect.Height <= 0) Then
            Return
        End If

        Dim btnRegion As Region = Me.Region
        If btnRegion Is Nothing Then
            Return
        End If

        '背景の描画
        Dim backBrush As New SolidBrush(colorBack)
        g.FillRegion(backBrush, btnRegion)
        backBrush.Dispose()

        'グラデーションの描画
        Dim grBrush As New LinearGradientBrush(rect, _
                                               Color.FromArgb(128, colorGradient), _
                                               Color.FromArgb(0, colorGradient), _
                                               LinearGradientMode.Vertical)
        ' Inset path: for a 100x40 control the gradient covers (1,1,98,38).
        Dim regPath As GraphicsPath = GetButtonRegionPath(-1, 0)
        Dim reg As New Region(regPath)
        ' The Region holds its own copy of the shape, so the path can be disposed immediately.
        regPath.Dispose()

        g.FillRegion(grBrush, reg)
        reg.Dispose()
        grBrush.Dispose()

    End Sub

#Region " Text2 プロパティとイベント "

    ''' <summary>
    ''' 補足用テキストを右下に表示します。
    ''' </summary>
    <Category("表示"), _
     Description("補足用テキストを右下に表示します。"), _
     Browsable(True), _
     EditorBrowsable(EditorBrowsableState.Always), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Property Text2() As String
        Get
            Return Me._Text2
        End Get
        Set(ByVal Value As String)
            ' Every assignment repaints and raises Text2Changed, even when the value is unchanged.
            Me._Text2 = Value
            Me.Invalidate()
            OnText2Changed(EventArgs.Empty)
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing until Text2 is first assigned.
    ''' </summary>
    Private _Text2 As String

    ''' <summary>
    ''' Text2 プロパティの内容が変更されたときに発生します。
    ''' </summary>
    <Category("プロパティ変更"), _
     Description("Length プロパティの内容が変更されたときに発生します。"), _
     Browsable(True), _
     EditorBrowsable(EditorBrowsableState.Always)> _
    Public Event Text2Changed As EventHandler

    ''' <summary>
    ''' Text2 プロパティの内容が変更されたときに発生します。
    ''' </summary>
    ''' <param name="e">イベント情報を格納した EventArgs。</param>
    <EditorBrowsable(EditorBrowsableState.Always)> _
    Protected Overridable Overloads Sub OnText2Changed(ByVal e As EventArgs)
        ' Subclasses can override OnText2Changed to react to the change without subscribing to the
        ' event.
        RaiseEvent Text2Changed(Me, e)
    End Sub

#End Region

#Region " テキストの描画 "

    ''' <summary>
    ''' ボタンのテキストを描画します。
    ''' </summary>
    ''' <param name="g">描画先のデバイス コンテキスト</param>
    Private Sub DrawButtonText(ByVal g As Graphics)
        ' ClientRectangle converts implicitly to RectangleF so the caption can be offset and laid
        ' out with a StringFormat.
        Dim rect As RectangleF = Me.ClientRectangle

        If rect.Width <= 0 Or rect.Height <= 0 Then
            Return
        End If

        Dim strFormat As StringFormat = GetButtonStringFormat()
        Dim brushText As SolidBrush

        ' Pressed moves the caption 1 px right and down for a pushed-in look; Text2 is not drawn
        ' in this state.
        If btnState = ButtonState.Pressed Then
            'ボタンが押された
            rect.X += 1
            rect.Y += 1
            brushText = New SolidBrush(Me.ForeColor)
            g.DrawString(Me.Text, Me.Font, brushText, rect, strFormat)
            brushText.Dispose()
        Else

            If Me.Enabled Then

                brushText = New SolidBrush(Me.ForeColor)

                'テキスト
                g.DrawString(Me.Text, Me.Font, brushText, rect, strFormat)

                '補足用テキスト
                Dim fontText2 As New Font("ＭＳ ゴシック", 9)
                Dim strText2 As String = _Text2
                ' The 1000 px width limit lets the supplementary text wrap only past that width.
                ' Its top-left corner is placed 5 px in from the lower-right corner. Example:
                ' Width 120, Height 40 and a measured size of 30x12 give x = 85 and y = 23.
                Dim sizeText2 As SizeF = g.MeasureString(strText2, fontText2, 1000, strFormat)
                Dim x, y As Integer

                x = CType(Me.Width - sizeText2.Width - 5, Integer)
                y = CType(Me.Height - sizeText2.Height - 5, Integer)
                ' Drawn at a point without strFormat, so TextAlign does not affect Text2.
                g.DrawString(strText2, fontText2, brushText, x, y)

                brushText.Dispose()
                fontText2.Dispose()

            Else

                'ボタンが無効
                Dim backBrushText As New SolidBrush(SystemColors.ControlLightLight)
                ' Disabled caption: a light copy is drawn at the normal position and a darker copy
                ' 1 px up and left over it, giving an engraved look.
                g.DrawString(Me.Text, Me.Font, backBrushText, rect, strFormat)
                backBrushText.Dispose()

                rect.X -= 1
                rect.Y -= 1
                Dim br As SolidBrush
                If Me.Enabled Then
                    br = New SolidBrush(Me.ForeColor)
                Else
                    br = New SolidBrush(SystemColors.ControlDark)
                End If
                g.DrawString(Me.Text, Me.Font, br, rect, strFormat)
                br.Dispose()

            End If
        End If

        ' A new StringFormat is built by GetButtonStringFormat on each paint and released here.
        strFormat.Dispose()

    End Sub

    ''' <summary>
    ''' StringFormat オブジェクトを取得します。
    ''' </summary>
    Private Function GetButtonStringFormat() As StringFormat
        ' Maps the nine ContentAlignment values. The Top, Middle and Bottom rows set LineAlignment
        ' to Near, Center or Far, and the Left, Center and Right columns set Alignment to Near,
        ' Center or Far. Example: BottomLeft gives LineAlignment Far and Alignment Near.
        ' HotkeyPrefix.Show underlines the character after '&' instead of printing the ampersand.
        Dim strFormat As New StringFormat

        'テキストの描画位置
        strFormat.HotkeyPrefix = HotkeyPrefix.Show
        Select Case Me.TextAlign
            Case ContentAlignment.MiddleCenter
                strFormat.LineAlignment = StringAlignment.Center
                strFormat.Alignment = StringAlignment.Center
            Case ContentAlignment.MiddleLeft
                strFormat.LineAlignment = StringAlignment.Center
                strFormat.Alignment = StringAlignment.Near
            Case ContentAlignment.MiddleRight
                strFormat.LineAlignment = StringAlignment.Center
                strFormat.Alignment = StringAlignment.Far
            Case ContentAlignment.TopCenter
                strFormat.LineAlignment = StringAlignment.Near
                strFormat.Alignment = StringAlignment.Center
            Case ContentAlignment.TopLeft
                strFormat.LineAlignment = StringAlignment.Near
                strFormat.Alignment = StringAlignment.Near
            Case ContentAlignment.TopRight
                strFormat.LineAlignment = StringAlignment.Near
                strFormat.Alignment = StringAlignment.Far
            Case ContentAlignment.BottomCenter
                strFormat.LineAlignment = StringAlignment.Far
                strFormat.Alignment = StringAlignment.Center
            Case ContentAlignment.BottomLeft
                strFormat.LineAlignment = StringAlignment.Far
                strFormat.Alignment = StringAlignment.Near
            Case ContentAlignment.BottomRight
                strFormat.LineAlignment = StringAlignment.Far
                strFormat.Alignment = StringAlignment.Far
        End Select

        Return strFormat
    End Function

#End Region

#Region " サイズ変更 "

    ''' <summary>
    ''' サイズが変更されたときに発生します。
    ''' </summary>
    Protected Overloads Overrides Sub OnResize(ByVal e As System.EventArgs)
        ' The rounded shape depends on size, so the Region is rebuilt from the new ClientRectangle
        ' before the base resize runs. The old Region is disposed only after it has been replaced.
        Dim regionPath As GraphicsPath = GetButtonRegionPath(0, 0)
        Dim oldRegion As Region = Me.Region
        Me.Region = New Region(regionPath)
        regionPath.Dispose()
        If Not (oldRegion Is Nothing) Then
            oldRegion.Dispose()
        End If

        MyBase.OnResize(e)

        ' resizeEeventArgs serves as a "repaint pending" flag, so a burst of resizes subscribes to
        ' Application.Idle only once. When the message queue empties, OnIdleInvalidate repaints
        ' the whole control, clears the flag and unsubscribes.
        If Me.resizeEeventArgs Is Nothing Then
            Me.resizeEeventArgs = e
            AddHandler Application.Idle, AddressOf OnIdleInvalidate
        End If
    End Sub
    Private resizeEeventArgs As System.EventArgs = Nothing

    Private Sub OnIdleInvalidate(ByVal s As Object, ByVal e As EventArgs)
        If Not (Me.resizeEeventArgs Is Nothing) Then
            Me.Invalidate()
            Me.resizeEeventArgs = Nothing
            RemoveHandler Application.Idle, AddressOf OnIdleInvalidate
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Bound to MenuButton through its Designer attribute; PostFilterProperties removes the listed
    ''' entries from what the designer's property grid shows.
    ''' </summary>
    Friend Class MenuButtonDesigner
        Inherits ControlDesigner

        Protected Overrides Sub PostFilterProperties(ByVal Properties As System.Collections.IDictionary)
            '削除するプロパティ
            Properties.Remove("FlatStyle")
            Properties.Remove("BackgroundImage")
            Properties.Remove("Image")
            Properties.Remove("ImageAlign")
            Properties.Remove("ImageIndex")
            Properties.Remove("ImageList")
        End Sub

    End Class

End Class
