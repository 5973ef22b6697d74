' Lets the user pick one of five technicians stored in the registry and launches that technician's
' configured digital-signature program. On load the form sizes itself around its controls and
' calls CaricaTecnici, which fills the option-button captions and the shared PrgFirma array from
' the "tecnici" settings. Clicking BtnFirma then runs FirmaDocumento, which turns the checked
' option into an index into PrgFirma and starts that path through the shell. PrgFirma must
' therefore be loaded before any signing attempt.
Partial Public Class frm_firma

    ''' <summary>
    ''' Signature program paths indexed 1 to 5 by technician number; slot 0 is never filled.
    ''' </summary>
    Private PrgFirma() As String
    Private Sub frm_firma_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub
    Private Sub frm_firma_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' ridimensiona il form secondo la grandezza dei controlli
        Dim H_bord As Int16 = Me.Width - Me.ClientRectangle.Width
        Dim V_bord As Int16 = Me.Height - Me.ClientRectangle.Height

        ' btnClose is treated as the bottom-right control with a 12-pixel margin; for example Left
        ' 300, Width 80 and a 16-pixel border give a width of 408.
        Me.Width = btnClose.Left + btnClose.Width + H_bord + 12
        Me.Height = btnClose.Top + btnClose.Height + V_bord + 12

        LblTit.Width = Me.ClientRectangle.Width - 6

        CaricaTecnici()

    End Sub

    Private Sub frm_firma_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        Dim brush As SolidBrush = New SolidBrush(Color.White)
        ' Draws a white header band 60 pixels high; the instruction label gets the same colour so
        ' it blends into the band.
        e.Graphics.FillRectangle(brush, 0, 0, Me.ClientRectangle.Width, 60)
        lbl_istruz.BackColor = brush.Color

        e.Graphics.DrawImage(My.Resources.firma_48, 10, 4, 48, 48)

        brush.Dispose()

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    Private Sub BtnFirma_Click(sender As Object, e As EventArgs) Handles BtnFirma.Click

        FirmaDocumento()

    End Sub
    Private Sub FirmaDocumento()

        ' Option buttons 1 to 5 map directly to the PrgFirma slots filled by CaricaTecnici.
        Dim Tecnico As Int16
        If OpTecnico1.Checked Then
            Tecnico = 1
        ElseIf OpTecnico2.Checked Then
            Tecnico = 2
        ElseIf OpTecnico3.Checked Then
            Tecnico = 3
        ElseIf OpTecnico4.Checked Then
            Tecnico = 4
        ElseIf OpTecnico5.Checked Then
            Tecnico = 5
        End If

        Try
            Dim p As New Process
            p.StartInfo.FileName = PrgFirma(Tecnico)
            ' Shell execution lets the configured path be any file the shell can open, not only an
            ' executable.
            p.StartInfo.UseShellExecute = True
            p.StartInfo.WindowStyle = ProcessWindowStyle.Normal

            p.Start()
            ' The wait happens before the Process object is released; disposing it frees only the
            ' handle and leaves the started program running.
            System.Threading.Thread.Sleep(500)
            p.Dispose()

        Catch ex As System.InvalidOperationException
            MessageBox.Show("Per il Tecnico selezionato non è stato configurato alcun programma di firma digitale. " & _
                            "Andare nelle impostazioni del programma e definire nome e percorso " & _
                            "dell'applicazione per la firma digitale.", "Attenzione", MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
        Catch ex As Exception
            MessageBox.Show("Errore inaspettato nell'avvio del programma di firma digitale" & vbNewLine & ex.Message, "Attenzione", MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
        End Try


    End Sub
    Private Sub CaricaTecnici()

        Dim StWk As String
        Dim Nptr As Int16

        ' Six slots so that technician numbers 1 to 5 can be used as indices directly.
        ReDim PrgFirma(5)

        ' Each technician is one pipe-separated string; with the default value, fields 0, 1 and 6
        ' produce the caption "Cognome1 Nome1 (CF1)" and field 10 gives "FIRMA1".
        StWk = GetSetting(globalVariables_Pregeo1060.globalVariables.ChiaveRegistroN, "tecnici", "t1", "Cognome1|Nome1|Qualifica1|Prov1|Num1|Strum1|CF1|PEC1|SISUTE1|SISPWD1|FIRMA1|")
        Nptr = estrai("|", StWk)
        ' The caption needs field 6, so at least seven fields must be present; otherwise the
        ' designer caption is kept.
        If Nptr > 6 Then
            OpTecnico1.Text = StrEstr(0) & " " & StrEstr(1) & " (" & StrEstr(6) & ")"
        End If
        ' Field 10 is the signature program path; shorter records store an empty path so the
        ' launch reports a missing configuration.
        If Nptr > 10 Then
            PrgFirma(1) = StrEstr(10)
        Else
            PrgFirma(1) = ""
        End If

        StWk = GetSetting(globalVariables_Pregeo1060.globalVariables.ChiaveRegistroN, "tecnici", "t2", "Cognome2|Nome2|Qualifica2|Prov2|Num2|Strum2|CF2|PEC2|SISUTE2|SISPWD2|FIRMA2|")
        Nptr = estrai("|", StWk)
        If Nptr > 6 Then
            OpTecnico2.Text = StrEstr(0) & " " & StrEstr(1) & " (" & StrEstr(6) & ")"
        End If
        If Nptr > 10 Then
            PrgFirma(2) = StrEstr(10)
        Else
            PrgFirma(2) = ""
        End If
        StWk = GetSetting(globalVariables_Pregeo1060.globalVariables.ChiaveRegistroN, "tecnici", "t3", "Cognome3|Nome3|Qualifica3|Prov3|Num3|Strum3|CF3|PEC3|SISUTE3|SISPWD3|FIRMA3|")
        Nptr = estrai("|", StWk)
        If Nptr > 6 Then
            OpTecnico3.Text = StrEstr(0) & " " & StrEstr(1) & " (" & StrEstr(6) & ")"
        End If
        If Nptr > 10 Then
            PrgFirma(3) = StrEstr(10)
        Else
            PrgFirma(3) = ""
        End If
        StWk = GetSetting(globalVariables_Pregeo1060.globalVariables.ChiaveRegistroN, "tecnici", "t4", "Cognome4|Nome4|Qualifica4|Prov4|Num4|Strum4|CF4|PEC4|SISUTE4|SISPWD4|FIRMA4|")
        Nptr = estrai("|", StWk)
        If Nptr > 6 Then
            OpTecnico4.Text = StrEstr(0) & " " & StrEstr(1) & " (" & StrEstr(6) & ")"
        End If
        If Nptr > 10 Then
            PrgFirma(4) = StrEstr(10)
        Else
            PrgFirma(4) = ""
        End If
        StWk = GetSetting(globalVariables_Pregeo1060.globalVariables.ChiaveRegistroN, "tecnici", "t5", "Cognome5|Nome5|Qualifica5|Prov5|Num5|Strum5|CF5|PEC5|SISUTE5|SISPWD5|FIRMA5|")
        Nptr = estrai("|", StWk)
        If Nptr > 6 Then
            OpTecnico5.Text = StrEstr(0) & " " & StrEstr(1) & " (" & StrEstr(6) & ")"
        End If
        If Nptr > 10 Then
            PrgFirma(5) = StrEstr(10)
        Else
            PrgFirma(5) = ""
        End If

    End Sub

End Class
