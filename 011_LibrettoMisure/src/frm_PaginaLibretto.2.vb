' Clicking cancel sets Annulla to True and hides the form instead of closing it.
Partial Public Class frm_PaginaLibretto
    Inherits System.Windows.Forms.Form

    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs) Handles btnAnnulla.Click
        Annulla = True
        Me.Hide()
    End Sub

End Class
