Namespace My.Resources

    'The program's images, read from Resources.resx.
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then resourceMan = New Global.System.Resources.ResourceManager("LorneVio.Resources", GetType(Resources).Assembly)
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property OPN() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OPN"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OPN_Selected() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OPN_Selected"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _8000_without_cradle() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_8000_without_cradle"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _8000_selected() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_8000_selected"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
