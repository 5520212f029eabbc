Namespace My.Resources

    ''' <summary>
    ''' The project's resources, from My Project/Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("WindowsApplicatio1.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property close() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("close"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property lanviria() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("lanviria"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _return() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("return"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _next() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("next"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property preview1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("preview1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _select() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("select"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Play() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Play"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property preview() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("preview"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
