' Runs the post-processing calculation for the points in PostProcessPoint from the form's
' calculate button, either over all points or over a single point picked from the results grid. A
' grid click records the chosen point and opens a popup menu. Choosing that menu item saves the
' current calculation settings into their P-suffixed counterparts, switches tabs and arms a
' single-point run. The next calculate click uses AzioneCalcolo to choose the range, and for
' action 1 or 2 calls RipristinaParametri afterwards to put the saved settings back.
' PuntoSelezionato and AzioneCalcolo are then reset, so later runs cover every point.
Imports CubeDoc
Imports AppShared

Partial Public Class frm_postprocessing
    Inherits System.Windows.Forms.Form

    'Settaggi grafici del calcolo PP

    'Variabili per azione del menu grid


    'Flag per assegnare i dati in tabella o per aggiornare variabili di calcolo


    ''' <summary>
    ''' Click pulsante personale calcolo
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btn_calcolo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_calcolo.Click
        Dim numPunti As Integer

        'Variabile di tipo Integer (-2.147.483.648 e 2.147.483.647)
        Try
            ' Length throws when PostProcessPoint has not been assigned, and the catch treats that
            ' like an empty array, so both cases reach the warning below.
            numPunti = PostProcessPoint.Length
        Catch ex As Exception
            numPunti = 0
        End Try


        If numPunti = 0 Then
            '"Attenzione non è presente nessun punto da processare" 
            MessageBox.Show(MsgLoader.GetMsg(63006), MsgLoader.GetMsg(452), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        inTabella = False
        ' AzioneCalcolo chooses the range. 0 processes every point with the current settings. 1
        ' processes only PuntoSelezionato, which is a 1-based index, so both bounds are equal, and
        ' then restores the saved settings. 2 processes all points and also restores.
        Select Case AzioneCalcolo
            Case 0
                CalcoloPostprocessamento(1, numPunti)
            Case 1
                CalcoloPostprocessamento(PuntoSelezionato, PuntoSelezionato)
                RipristinaParametri()
            Case 2
                CalcoloPostprocessamento(1, numPunti)
                RipristinaParametri()
        End Select


        inTabella = False
        ' Clearing the selection and the action makes the next click a plain run over all points,
        ' and the button caption returns to its default message.
        PuntoSelezionato = 0
        AzioneCalcolo = 0
        btn_calcolo.Text = MsgLoader.GetMsg(63004)

    End Sub


    Private Sub DataGridViewRisultati_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewRisultati.CellContentClick

    End Sub

    Private Sub DataGridViewRisultati_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewRisultati.CellClick
        Dim RowIndexSelezionate As Integer = e.RowIndex
        Dim ColumnIndexSelezionata As Integer = e.ColumnIndex
        Dim i As Integer
        Dim NomePunto As String

        ' A negative row index comes from a header click, which has no point behind it.
        If RowIndexSelezionate < 0 Then Exit Sub

        RigaSelezionata = RowIndexSelezionate

        ' Column 0 holds the point name. The loop below maps it to a 1-based position in
        ' PostProcessPoint, and if no name matches, PuntoSelezionato keeps its previous value.
        NomePunto = CStr(DataGridViewRisultati.Rows(RowIndexSelezionate).Cells(0).Value)
        For i = 1 To PostProcessPoint.Length
            If NomePunto = PostProcessPoint(i - 1).Nome Then PuntoSelezionato = i : Exit For
        Next

        ' The popup opens at the cursor's screen position. Its item caption includes the point
        ' name, so the user sees which point the action applies to.
        PopMenuProcessamento.Show(Cursor.Position.X, Cursor.Position.Y)
        ToolStripMenuItemProcessamento.Text = MsgLoader.GetMsg(63030) & " " & NomePunto


    End Sub

    ''' <summary>
    ''' Undoes a per-point edit by copying each value saved in its P counterpart back into the
    ''' working variable and then into the matching control. The P values are filled by
    ''' ToolStripMenuItemProcessamento_Click.
    ''' </summary>
    Public Sub RipristinaParametri()

        TipoSoluzione = TipoSoluzioneP
        Try
            ' Items(TipoSoluzione) throws if the saved index is outside the list. The error is
            ' swallowed and the combo keeps its current text.
            cmb_tipo.Text = CStr(cmb_tipo.Items(TipoSoluzione))
        Catch ex As Exception
        End Try

        TipoCalcolo = TipoCalcoloP
        Try
            cmb_process.Text = TipoCalcolo
        Catch ex As Exception
        End Try

        ckbGPS = ckbGPSP
        ckbGlonas = ckbGlonasP
        ckbGalileo = ckbGalileoP
        ckbBeidou = ckbBeidouP
        ckbQzs = ckbQzsP
        ckbSbas = ckbSbasP

        ckbCode = ckbCodeP
        ckbBase = ckbBaseP
        ckbPrecise = ckbPreciseP
        ckbL1 = ckbL1P
        ckbL2 = ckbL2P
        ckbL5 = ckbL5P
        MinElevation = MinElevationP
        MinRatio = MinRatioP
        MinNoise = MinNoiseP


        ckb_gps.Checked = ckbGPS
        ckb_glonas.Checked = ckbGlonas
        ckb_galileo.Checked = ckbGalileo
        ckb_beidou.Checked = ckbBeidou
        ckb_qzs.Checked = ckbQzs
        ckb_sbas.Checked = ckbSbas
        ckb_codice.Checked = ckbCode
        ckb_effemeridiBase.Checked = ckbBase
        ckb_effemeridiPrecise.Checked = ckbPrecise
        ckb_l1.Checked = ckbL1
        ckb_l2.Checked = ckbL2
        ckb_l5.Checked = ckbL5

        ' Int(x + 0.5) rounds to the nearest whole number for display. For example, 14.6 gives
        ' Int(15.1) = 15, and 14.4 gives 14.
        txt_elevation.Text = Int(MinElevation + 0.5).ToString
        txt_ambiguità.Text = MyOutFormat(MinRatio, "0.0", 0)
        txt_rumore.Text = Int(MinNoise + 0.5).ToString


    End Sub

    Private Sub ToolStripMenuItemProcessamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemProcessamento.Click
        ' 0 means no point is selected. Otherwise the current settings are copied into the P
        ' fields before the user edits them for this point, unless a run is already pending
        ' and they were saved before.
        If PuntoSelezionato <> 0 Then

            'Sono sulla riga selezionata

            'Parametri di calcolo al momento
            If AzioneCalcolo = 0 Then
                TipoSoluzioneP = TipoSoluzione
                TipoCalcoloP = TipoCalcolo

                ckbGPSP = ckbGPS
                ckbGlonasP = ckbGlonas
                ckbGalileoP = ckbGalileo
                ckbBeidouP = ckbBeidou
                ckbQzsP = ckbQzs
                ckbSbasP = ckbSbas

                ckbCodeP = ckbCode
                ckbBaseP = ckbBase
                ckbPreciseP = ckbPrecise
                ckbL1P = ckbL1
                ckbL2P = ckbL2
                ckbL5P = ckbL5
                MinElevationP = MinElevation
                MinRatioP = MinRatio
                MinNoiseP = MinNoise
            End If

            TabProcessing.TabIndex = 2
            ' SelectTab takes a zero-based index, so 2 shows the third tab.
            TabProcessing.SelectTab(2)
            ' PuntoSelezionato is 1-based, hence the -1 when reading the name for the button
            ' caption.
            btn_calcolo.Text = MsgLoader.GetMsg(63031) & " " & PostProcessPoint(PuntoSelezionato - 1).Nome
            ' Action 1 makes the next btn_calcolo click process only this point and then call
            ' RipristinaParametri.
            AzioneCalcolo = 1

        End If

    End Sub
End Class
