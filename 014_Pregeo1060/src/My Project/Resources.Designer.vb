Namespace My.Resources
    ' The part's images (My Project/Resources.resx).
    Friend Module Resources
        Private ReadOnly Gestore As New Global.System.Resources.ResourceManager("Pregeo1060.Resources", GetType(Resources).Assembly)
        Friend ReadOnly Property calendario As System.Drawing.Bitmap = CType(Gestore.GetObject("calendario"), System.Drawing.Bitmap)
        Friend ReadOnly Property inserito As System.Drawing.Bitmap = CType(Gestore.GetObject("inserito"), System.Drawing.Bitmap)
        Friend ReadOnly Property elaborato As System.Drawing.Bitmap = CType(Gestore.GetObject("elaborato"), System.Drawing.Bitmap)
        Friend ReadOnly Property duplicato As System.Drawing.Bitmap = CType(Gestore.GetObject("duplicato"), System.Drawing.Bitmap)
        Friend ReadOnly Property errore As System.Drawing.Bitmap = CType(Gestore.GetObject("errore"), System.Drawing.Bitmap)
        Friend ReadOnly Property firma_48 As System.Drawing.Bitmap = CType(Gestore.GetObject("firma_48"), System.Drawing.Bitmap)
    End Module
End Namespace
