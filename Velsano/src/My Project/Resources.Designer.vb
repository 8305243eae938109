Namespace My.Resources

    ''' <summary>
    ''' The project's images, read from My Project\Resources.resx.
    ''' </summary>
    Friend Module Resources

        Private ReadOnly resourceMan As New Global.System.Resources.ResourceManager("Velsano.Resources", GetType(Resources).Assembly)

        Friend ReadOnly Property en_us() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("en_us"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property es() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("es"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property options() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("options"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pt_br() As System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("pt_br"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
