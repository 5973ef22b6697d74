Partial Class frm_CalcoliTopografici
    Inherits System.Windows.Forms.Form

End Class
