Namespace My.Resources

    ''' <summary>
    ''' The images of "My Project/Resources.resx": blank placeholders for the map buttons.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("TPStoSHP.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property pan() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("pan", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property zoom_in() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("zoom_in", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property zoom_out() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("zoom_out", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property zoom_extent() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("zoom_extent", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
