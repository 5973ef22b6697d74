Imports AppShared

''' <summary>
''' Every button calls Hide rather than Close, so the caller can still read the public fields after
''' the dialog returns.
''' </summary>
Public Class frm_prosegue
    Public Annulla As Boolean
    Public SostituirepuntiGPS As Boolean 'Indica se deve sostituire GPS in associazione con stazionamenti
    Public NuovoLibrettoGPS As String 'Nome del nuovolibretto GPS
    Public EstensioneNomi As String 'Estensione da applicare ai nomi dei punti appartenenti al lavoro in processamento
    Public NomiLibretti() As String

    Private Sub frm_prosegue_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ApplicaMessaggi() 'Applica i messaggi nella lingua scelta

        EstensioneNomi = My.Settings.EstensioneNomi
        txt_estensione.Text = EstensioneNomi

    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Annulla = True
        Me.Hide()
    End Sub

    Private Sub btn_nuovolavoro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_nuovolavoro.Click
        NuovoLibrettoGPS = txt_nomelibretto.Text.Trim
        If NuovoLibrettoGPS = "" Then
            MessageBox.Show(MsgLoader.GetMsg(63138), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If


        Try
            ' The check ignores case, so Rilievo matches rilievo. If NomiLibretti is Nothing, the
            ' exception is caught and the name is accepted without the check.
            For i = 1 To NomiLibretti.Length
                If NuovoLibrettoGPS.ToLower = NomiLibretti(i - 1).ToLower Then
                    MessageBox.Show(NuovoLibrettoGPS & ": " & MsgLoader.GetMsg(63141), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            Next
        Catch ex As Exception

        End Try

        SostituirepuntiGPS = False 'Non sostituisce quelli GPS con lo stesso numero del sistema
        ' The suffix is saved to settings only on this path. The replace path keeps the value
        ' loaded at startup.
        EstensioneNomi = txt_estensione.Text
        My.Settings.EstensioneNomi = EstensioneNomi
        My.Settings.Save()
        Me.Hide()
    End Sub

    Private Sub btn_sostituisce_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sostituisce.Click
        ' The replace path returns an empty booklet name together with SostituirepuntiGPS set to
        ' True.
        NuovoLibrettoGPS = ""
        SostituirepuntiGPS = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Applica i messaggi nella lingua scelta
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ApplicaMessaggi()

        btn_nuovolavoro.Text = MsgLoader.GetMsg(63142) ' Nuovo libretto GPS
        lbl_nuovolavoro.Text = MsgLoader.GetMsg(63143) ' Nome del nuovo libretto
        btn_sostituisce.Text = MsgLoader.GetMsg(63144) ' Sostituisce punti
        btnAnnulla.Text = MsgLoader.GetMsg(63145) ' Annulla
        lbl_estensione.Text = MsgLoader.GetMsg(63146)
        Me.Text = MsgLoader.GetMsg(63137) ' Postprocessing

    End Sub

End Class
