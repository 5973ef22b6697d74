Namespace My.Resources
    ' The part's images (My Project/Resources.resx).
    Friend Module Resources
        Private ReadOnly Gestore As New Global.System.Resources.ResourceManager("USBConnection.Resources", GetType(Resources).Assembly)

        Friend ReadOnly Property USB32() As System.Drawing.Bitmap
            Get
                Return CType(Gestore.GetObject("USB32"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
