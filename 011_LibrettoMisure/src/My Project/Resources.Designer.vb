Namespace My.Resources
    ' The part's images (My Project/Resources.resx).
    Friend Module Resources
        Private ReadOnly Gestore As New Global.System.Resources.ResourceManager("LibrettoMisure.Resources", GetType(Resources).Assembly)
        Friend ReadOnly Property LibrettoEsistente32 As System.Drawing.Bitmap = CType(Gestore.GetObject("LibrettoEsistente32"), System.Drawing.Bitmap)
    End Module
End Namespace
