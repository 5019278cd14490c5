Partial Class MenuButton

    Dim components As System.ComponentModel.IContainer

#Region " Windows Form デザイナで生成されたコード "

    'メモ: 以下のプロシージャは、Windows Form デザイナで必要です。
    'Windows Form デザイナを使用して修正できます。  
    'コード エディタを使って修正しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
