' Fills this form's captions and tooltips from the message catalogue and keeps a set of form
' fields in step with what the user types or selects. Each text box's TextChanged handler copies
' its content into a matching field. Numeric boxes are parsed with Val after commas are turned
' into dots. The two radio button groups, one for the station and one for the point, go through
' shared methods that map the checked button to an opPuntoMis type value. The two info pictures
' open a modal list dialog whose selection is written back into the info text box, and from there
' into its field.
Imports AppShared
Partial Public Class frm_PaginaLibretto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every caption comes from MsgLoader.GetMsg by numeric id, so the text shown depends on the
    ''' loaded catalogue. Some ids are shared on purpose: 40116 to 40118 label both the station and
    ''' the point coordinates, 40154 to 40156 caption both radio groups, and 40007 labels both info
    ''' fields.
    ''' </summary>
    Private Sub ApplicaMessaggi()
        Me.lbl_istruz.Text = MsgLoader.GetMsg(40147)
        Me.ToolTip1.SetToolTip(Me.PictureBoxCancellaPunto, MsgLoader.GetMsg(40148))
        Me.lbl_date.Text = MsgLoader.GetMsg(40149)
        Me.ToolTip1.SetToolTip(Me.PictureBoxParametriLibretto, MsgLoader.GetMsg(40150))
        Me.ToolTip1.SetToolTip(Me.PictureBoxRipristina, MsgLoader.GetMsg(40151))
        Me.lbl_strato.Text = MsgLoader.GetMsg(40152)
        Me.ToolTip1.SetToolTip(Me.PictureBoxCancellaStazione, MsgLoader.GetMsg(40153))
        Me.RadioButtonNoteStazione.Text = MsgLoader.GetMsg(40154)
        Me.RadioButtonCalcolateStazione.Text = MsgLoader.GetMsg(40155)
        Me.RadioButtonProvvisorieStazione.Text = MsgLoader.GetMsg(40156)
        Me.lbl_quotaStazione.Text = MsgLoader.GetMsg(40116)
        Me.lbl_nordStazione.Text = MsgLoader.GetMsg(40117)
        Me.lbl_estStazione.Text = MsgLoader.GetMsg(40118)
        Me.lbl_infoStazione.Text = MsgLoader.GetMsg(40007)
        Me.lbl_Hstrumentale.Text = MsgLoader.GetMsg(40157)
        Me.lbl_nomestazione.Text = MsgLoader.GetMsg(40158)
        Me.RadioButtonNote.Text = MsgLoader.GetMsg(40154)
        Me.RadioButtonCalcolate.Text = MsgLoader.GetMsg(40155)
        Me.RadioButtonProvvisorie.Text = MsgLoader.GetMsg(40156)
        Me.btnAnnulla.Text = MsgLoader.GetMsg(40104)
        ' The btnAvanti caption depends on nuovoInserimento as it is when this method runs. If the
        ' flag changes afterwards, the caption stays as it is until ApplicaMessaggi is called
        ' again.
        If nuovoInserimento Then Me.btnAvanti.Text = MsgLoader.GetMsg(40277) Else Me.btnAvanti.Text = MsgLoader.GetMsg(40159)
        Me.lbl_quota.Text = MsgLoader.GetMsg(40116)
        Me.lbl_nord.Text = MsgLoader.GetMsg(40117)
        Me.lbl_est.Text = MsgLoader.GetMsg(40118)
        Me.lbl_eccentricitàT.Text = MsgLoader.GetMsg(40160)
        Me.lbl_pressione.Text = MsgLoader.GetMsg(40161)
        Me.lbl_eccentricitòO.Text = MsgLoader.GetMsg(40162)
        Me.lbl_temperatura.Text = MsgLoader.GetMsg(40163)
        Me.lbl_costanteprisma.Text = MsgLoader.GetMsg(40164)
        Me.lbl_Distanze.Text = MsgLoader.GetMsg(40165)
        Me.lbl_LetturVerticale.Text = MsgLoader.GetMsg(40166)
        Me.lbl_Dislivello1.Text = MsgLoader.GetMsg(40167)
        Me.lbl_Dislivello.Text = MsgLoader.GetMsg(40168)
        Me.lbl_DTorizzpntale.Text = MsgLoader.GetMsg(40169)
        Me.lbl_Calcolo.Text = MsgLoader.GetMsg(40170)
        Me.lbl_Corretta.Text = MsgLoader.GetMsg(40171)
        Me.lbl_Residuo.Text = MsgLoader.GetMsg(40086)
        Me.lbl_Media.Text = MsgLoader.GetMsg(40085)
        Me.lbl_Rovescia.Text = MsgLoader.GetMsg(40084)
        Me.lbl_Diritta.Text = MsgLoader.GetMsg(40083)
        Me.lbl_LetturaOrizzontale.Text = MsgLoader.GetMsg(40172)
        Me.lbl_Info.Text = MsgLoader.GetMsg(40007)
        Me.lbl_Hprisma.Text = MsgLoader.GetMsg(40173)
        Me.lbl_NomePunto.Text = MsgLoader.GetMsg(40174)
        Me.Text = MsgLoader.GetMsg(40175)
    End Sub


    Private Sub PanelMisure_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelMisure.Paint
    End Sub

    ''' <summary>
    ''' Seeds frm_listaInformazioni with the current station info and shows it modally. If the
    ''' dialog reports Annulla, the text box is left as it was. Otherwise it takes
    ''' InformazioneSelezionata. The dialog is closed and disposed on both paths.
    ''' </summary>
    Private Sub pct_infoStazione_Click(sender As Object, e As EventArgs) Handles pct_infoStazione.Click
        Dim InfoPunto As New frm_listaInformazioni
        InfoPunto.txt_informazione.Text = txt_infostazione.Text
        ' This line runs only after the modal dialog has returned, and it sets this form's Enabled
        ' back to True.
        InfoPunto.ShowDialog() : Enabled = True
        If InfoPunto.Annulla Then
            InfoPunto.Close()
            InfoPunto.Dispose()
            Exit Sub
        Else
            ' Setting the text raises txt_infostazione_TextChanged, which copies the chosen value
            ' into infostazione.
            txt_infostazione.Text = InfoPunto.InformazioneSelezionata
            InfoPunto.Close()
            InfoPunto.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Inside this handler the name InfoPunto means the local dialog, which hides the form field of
    ''' the same name. The field is only updated indirectly, through the text box below.
    ''' </summary>
    Private Sub pct_infoPunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pct_infoPunto.Click
        Dim InfoPunto As New frm_listaInformazioni
        InfoPunto.txt_informazione.Text = txt_InfoPunto.Text
        InfoPunto.ShowDialog() : Enabled = True
        If InfoPunto.Annulla Then
            InfoPunto.Close()
            InfoPunto.Dispose()
            Exit Sub
        Else
            ' Assigning txt_InfoPunto.Text raises txt_InfoPunto_TextChanged, which stores the text
            ' in the InfoPunto field.
            txt_InfoPunto.Text = InfoPunto.InformazioneSelezionata
            InfoPunto.Close()
            InfoPunto.Dispose()
        End If
    End Sub

    Private Sub txt_NomePunto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NomePunto.TextChanged
        NomePunto = txt_NomePunto.Text
    End Sub

    Private Sub txt_Hpalina_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Hpalina.TextChanged
        Try
            ' Val reads the longest leading numeric prefix and always uses a dot as the decimal
            ' separator, whatever the culture. For example, "1,5" becomes "1.5" and gives 1.5,
            ' while "2.5m" gives 2.5. Empty or non-numeric text gives 0. "1,234.5" becomes
            ' "1.234.5", and Val stops at the second dot, giving 1.234. If the assignment throws,
            ' the exception is swallowed and HpPunto keeps its previous value.
            HpPunto = Val(txt_Hpalina.Text.Replace(",", "."))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txt_InfoPunto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_InfoPunto.TextChanged
        InfoPunto = txt_InfoPunto.Text
    End Sub

    Private Sub txt_nomestazione_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_nomestazione.TextChanged
        NomeStazione = txt_nomestazione.Text
    End Sub

    Private Sub txt_Hstrumentale_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Hstrumentale.TextChanged
        Try
            ' Same comma-to-dot parsing as the point height. Unparsable text sets HStazione to 0,
            ' and a thrown exception leaves it unchanged.
            HStazione = Val(txt_Hstrumentale.Text.Replace(",", "."))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txt_estStazione_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_estStazione.TextChanged
        Try
            ' The station east coordinate follows the same Val rules, so a partly typed value such
            ' as "12." is stored as 12 while the user is still editing.
            EstStaz = Val(txt_estStazione.Text.Replace(",", "."))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txt_nordStazione_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_nordStazione.TextChanged
        Try
            NordStaz = Val(txt_nordStazione.Text.Replace(",", "."))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txt_quotaStazione_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_quotaStazione.TextChanged
        Try
            QuotaStazione = Val(txt_quotaStazione.Text.Replace(",", "."))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txt_eccentricitàT_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_eccentricitàT.TextChanged
        Try
            ' Eccentricity, pressure and temperature use the same pattern. Each keystroke
            ' overwrites the field with the value parsed from the current text.
            EccTrasversale = Val(txt_eccentricitàT.Text.Replace(",", "."))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txt_eccentricitàO_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_eccentricitàO.TextChanged
        Try
            EccOrizzontale = Val(txt_eccentricitàO.Text.Replace(",", "."))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txt_pressione_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_pressione.TextChanged
        Try
            Pressione = Val(txt_pressione.Text.Replace(",", "."))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txt_temperatura_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_temperatura.TextChanged
        Try
            Temperatura = Val(txt_temperatura.Text.Replace(",", "."))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txt_est_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_est.TextChanged
        Try
            ' The point coordinates are parsed the same way as the station coordinates, and each
            ' is stored in its own field.
            Est = Val(txt_est.Text.Replace(",", "."))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txt_nord_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_nord.TextChanged
        Try
            Nord = Val(txt_nord.Text.Replace(",", "."))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txt_quota_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_quota.TextChanged
        Try
            Quota = Val(txt_quota.Text.Replace(",", "."))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txt_date_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_date.TextChanged
        ' The date text is stored as typed, with no parsing or validation.
        TempoMisura = txt_date.Text
    End Sub

    ''' <summary>
    ''' Each of the three checks reads the current state of its button, so the result does not
    ''' depend on which handler called it. Provvisorie maps to TP_Misurato, Calcolate to
    ''' TP_Calcolato and Note to TP_Noto. If several buttons were checked, the last test would win.
    ''' If none is checked, TipoStazione keeps its previous value.
    ''' </summary>
    Public Sub CambioTipoStazione()
        If Me.RadioButtonProvvisorieStazione.Checked = True Then TipoStazione = CompDoc.opPuntoMis.TP_Misurato
        If Me.RadioButtonCalcolateStazione.Checked = True Then TipoStazione = CompDoc.opPuntoMis.TP_Calcolato
        If Me.RadioButtonNoteStazione.Checked = True Then TipoStazione = CompDoc.opPuntoMis.TP_Noto
    End Sub

    ''' <summary>
    ''' Same mapping as CambioTipoStazione, applied to the point radio group and written to
    ''' TipoPunto.
    ''' </summary>
    Public Sub CambiotipoPunto()
        If Me.RadioButtonProvvisorie.Checked = True Then TipoPunto = CompDoc.opPuntoMis.TP_Misurato
        If Me.RadioButtonCalcolate.Checked = True Then TipoPunto = CompDoc.opPuntoMis.TP_Calcolato
        If Me.RadioButtonNote.Checked = True Then TipoPunto = CompDoc.opPuntoMis.TP_Noto
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the button being unchecked and for the one being checked, so a
    ''' single switch calls CambioTipoStazione more than once. Each call re-reads all three buttons,
    ''' so the calls agree.
    ''' </summary>
    Private Sub RadioButtonNoteStazione_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonNoteStazione.CheckedChanged
        Call CambioTipoStazione()
    End Sub

    Private Sub RadioButtonCalcolateStazione_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonCalcolateStazione.CheckedChanged
        Call CambioTipoStazione()
    End Sub

    Private Sub RadioButtonProvvisorieStazione_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonProvvisorieStazione.CheckedChanged
        Call CambioTipoStazione()
    End Sub

    ''' <summary>
    ''' The point radio group is wired the same way, and all three of its buttons route to
    ''' CambiotipoPunto.
    ''' </summary>
    Private Sub RadioButtonNote_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonNote.CheckedChanged
        Call CambiotipoPunto()
    End Sub

    Private Sub RadioButtonCalcolate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonCalcolate.CheckedChanged
        Call CambiotipoPunto()
    End Sub

    Private Sub RadioButtonProvvisorie_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonProvvisorie.CheckedChanged
        Call CambiotipoPunto()
    End Sub

    Private Sub txt_infostazione_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_infostazione.TextChanged
        ' This handler also runs when pct_infoStazione_Click writes the selected information into
        ' the text box.
        infostazione = txt_infostazione.Text
    End Sub

End Class
