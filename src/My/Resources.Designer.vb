Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' Reads the images kept in My/Resources.resx. The art is a blank placeholder.
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("ENoCs_1._0.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property reset_icon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("reset_icon"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property play_icon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("play_icon"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fast_forward_icon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fast_forward_icon"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Router_microarch() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Router_microarch"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
