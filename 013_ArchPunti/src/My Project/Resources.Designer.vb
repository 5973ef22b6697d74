Namespace My.Resources
    ' The part's images (My Project/Resources.resx).
    Friend Module Resources
        Private ReadOnly Gestore As New Global.System.Resources.ResourceManager("ArchPunti.Resources", GetType(Resources).Assembly)

        Friend ReadOnly Property Globo48() As System.Drawing.Bitmap
            Get
                Return CType(Gestore.GetObject("Globo48"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property wizard() As System.Drawing.Bitmap
            Get
                Return CType(Gestore.GetObject("wizard"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
