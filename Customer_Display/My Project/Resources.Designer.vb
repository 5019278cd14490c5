Namespace My.Resources

    ''' <summary>
    ''' Resources.resx (Customer_Display.Resources): icon_display and valretra_heder.
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Customer_Display.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property icon_display() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("icon_display"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property valretra_heder() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("valretra_heder"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
