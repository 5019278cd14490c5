' Draws a Panel subclass itself. An inset diagonal gradient runs from BackColor to white, a white
' inner frame and a BackColor outer frame surround it, and TitleText is drawn at (10,10). Setting
' TitleText repaints the panel. Resizes schedule one full repaint through Application.Idle, using
' a flag field that keeps the handler from being added twice.
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Panel))> _
Public Class MenuPanel
    Inherits System.Windows.Forms.Panel

    ''' <summary>
    ''' 新しいインスタンスを初期化します。
    ''' </summary>
    Public Sub New()
        'この呼び出しは、Windows Form デザイナで必要です。
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' パネル上に表示するテキストです。
    ''' </summary>
    <Category("表示"), _
     DefaultValue(""), _
     Description("パネル上に表示するテキストです。")> _
    Public Property TitleText() As String
        Get
            Return panelTitleText
        End Get
        Set(ByVal value As String)
            panelTitleText = value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Starts as "", matching DefaultValue(""), so the designer serializes TitleText only once it
    ''' has been changed.
    ''' </summary>
    Private panelTitleText As String = ""

    Protected Overloads Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
        DrawPanel(pe.Graphics)
    End Sub

    ''' <summary>
    ''' デバイス コンテキストにパネルの領域を描画します。
    ''' </summary>
    ''' <param name="g">描画先のデバイス コンテキスト</param>
    Private Sub DrawPanel(ByVal g As Graphics)
        Dim rect As Rectangle = Me.ClientRectangle

        If (rect.Width <= 0 Or rect.Height <= 0) Then
            Return
        End If

        'グラデーションの作成
        rect.Inflate(-2, -2)
        ' After a 2 px inset on each side, a control 4 px or smaller in either direction has no
        ' room for the gradient brush, but the frames are still drawn. Example: 100x50 gives a
        ' gradient rectangle of (2,2,96,46).
        If (rect.Width > 0 And rect.Height > 0) Then
            Dim grBrush As New LinearGradientBrush(rect, _
                                                   Me.BackColor, _
                                                   Color.White, _
                                                   LinearGradientMode.ForwardDiagonal)

            'グラデーション
            g.FillRectangle(grBrush, rect)
            grBrush.Dispose()
        End If

        'フレームの描画（内側）
        rect.Width -= 1
        rect.Height -= 1
        ' A 1 px DrawRectangle covers Width+1 pixels, so width and height are reduced by one
        ' first. For 100x50 the inner frame is (1,1,97,47), covering x 1 to 98, the ring just
        ' outside the gradient.
        rect.Inflate(1, 1)
        Using framePen As New Pen(Color.White, 1)
            g.DrawRectangle(framePen, rect)
        End Using

        'フレームの描画（外側）
        rect.Inflate(1, 1)
        ' The second inflate gives (0,0,99,49), which covers the outermost pixel ring x 0 to 99.
        Using outerPen As New Pen(Me.BackColor, 1)
            g.DrawRectangle(outerPen, rect)
        End Using

        'テキストの描画
        Dim brushText As New SolidBrush(Me.ForeColor)
        ' The anti-alias hint is set last on this Graphics, so it affects only the title text.
        g.TextRenderingHint = TextRenderingHint.AntiAlias
        g.DrawString(panelTitleText, Me.Font, brushText, 10, 10)
        brushText.Dispose()

    End Sub

#Region " サイズ変更 "

    ''' <summary>
    ''' サイズが変更されたときに発生します。
    ''' </summary>
    Protected Overloads Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)

        ' The base runs first; then the same idle flag as in MenuButton makes a burst of resizes
        ' end in a single Invalidate.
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

End Class
