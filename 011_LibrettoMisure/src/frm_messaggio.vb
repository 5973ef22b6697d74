Imports AppShared

Public Class frm_messaggio

    Private Sub frm_messaggio_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ApplicaMessaggi()
    End Sub

    Private Sub btnAvanti_Click(sender As System.Object, e As System.EventArgs) Handles btnAvanti.Click
        ' The instance is disposed after closing, so each message needs a new frm_messaggio.
        Close()
        MyBase.Dispose()
    End Sub

#Region "Messaggi multilingua"
    ''' <summary>
    ''' Replaces the designer texts with ones in the user's language.
    ''' </summary>
    Private Sub ApplicaMessaggi()
        'Carica nelle label, negli item, nei button ecc i rispettivi messaggi
        btnAvanti.Text = MsgLoader.GetMsg(40142) '"&Ok"
        Me.Text = MsgLoader.GetMsg(40143) '"Messaggio"
    End Sub
#End Region
End Class
