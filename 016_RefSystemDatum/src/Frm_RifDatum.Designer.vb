Public Class Frm_RifDatum

End Class
