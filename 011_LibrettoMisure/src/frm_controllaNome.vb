Public Class frm_controllaNome
    ''' <summary>
    ''' Set True only by the cancel button, which Esc also triggers. Callers should read this flag,
    ''' because hiding the dialog leaves DialogResult as Cancel for both buttons.
    ''' </summary>
    Public Annulla As Boolean

    Private Sub frm_controllaNome_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ApplicaMessaggi()
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Annulla = True
        ' Hide rather than Close, so the caller can still read the checkbox states after
        ' ShowDialog returns.
        Me.Hide()
    End Sub

    Private Sub btnAvanti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAvanti.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Runs on Load, so any text set on these controls before showing is overwritten.
    ''' </summary>
    Private Sub ApplicaMessaggi()
        Me.btnAnnulla.Text = AppShared.MsgLoader.GetMsg(40104)  ' Annulla/Esci
        Me.btnAvanti.Text = AppShared.MsgLoader.GetMsg(40105)  ' Avanti/Procede
        Me.lbl_nomevecchio.Text = AppShared.MsgLoader.GetMsg(40284) 'Nome vecchio punto
        Me.lbl_nomenuovo.Text = AppShared.MsgLoader.GetMsg(40285) 'Nome nuovo punto
        Me.lbl_avviso.Text = AppShared.MsgLoader.GetMsg(458)  ' Avviso: 
        Me.chk_assegnaselezionato.Text = AppShared.MsgLoader.GetMsg(40286)  'Assegna il nuovo nome solo al punto selezionato
        Me.chk_assegnatuttiosservati.Text = AppShared.MsgLoader.GetMsg(40287)  'Assegna il nuovo nome a tuti i punti osservati di nome
        Me.chk_assegnatuttestazioni.Text = AppShared.MsgLoader.GetMsg(40288)  'Assegna il nuovo nome a tute le stazioni di nome
        Me.Text = AppShared.MsgLoader.GetMsg(40289)  'Controllo punto

    End Sub
End Class
