' Handles the measurement grid, the menus and the localized captions of a form that edits a field
' book of survey stations and their observed points. Each grid row maps through IndGriglia to
' 1-based station and point indices into the shared FieldBook array, and Rmin/Rmax/Cmin/Cmax carry
' the current cell selection. Edits follow one order: ScriveUndo records a snapshot, FieldBook is
' changed, then either one row is rewritten with ScriveInGriglia or the grid is rebuilt with
' MetteLibrettoInGriglia or MetteTuttoLibrettoInGriglia. OperazioneMenu records the last menu
' action, and later handlers read it to choose a view or an output. ContaUndo counts snapshots and
' is stepped back whenever an edit turns out to change nothing.
Imports System.Runtime.InteropServices
Imports ArchPunti
Imports CubeDoc
Imports RefSystemDatum
Imports AppShared

Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only clicks in column 0 do anything: they open frm_PaginaLibretto on the clicked row's
    ''' station and point, then update the grid according to which change flags the dialog sets.
    ''' </summary>
    Private Sub DataGridViewMisure_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewMisure.CellClick
        ' iriga is the zero-based grid row; IndGriglia turns it into 1-based station and point
        ' numbers, which is why every FieldBook access below subtracts 1.
        Dim iriga As Integer = e.RowIndex
        If e.ColumnIndex = 0 Then
            Try
                ' The snapshot is taken before the dialog opens and is removed again below if the
                ' dialog is cancelled or reports no change.
                ScriveUndo()

                ' The row colour is kept because ScriveInGriglia repaints the row with Bianco, and
                ' it is put back after the rewrite.
                Dim colore As Color = DataGridViewMisure.Rows(iriga).DefaultCellStyle.BackColor

                Dim formMis As New frm_PaginaLibretto
                formMis.Istaz = IndGriglia(iriga).stazione
                formMis.Ipnt = IndGriglia(iriga).punto
                formMis.ComeRappresento = ComeRappresento
                formMis.EsistonoMedie = EsistonoMedie
                formMis.Inserimentolinea = False
                formMis.AggiungeLinea = False
                ' After the modal dialog closes, the form is enabled again before any result is
                ' read.
                formMis.ShowDialog() : Enabled = True
                If formMis.Annulla Then
                    formMis.Close()
                    formMis.Dispose()
                    ' On cancel, the snapshot just written is discarded and the counter stepped
                    ' back, so the undo count matches the snapshots that hold real edits.
                    CancellaUltimoUndo(ContaUndo)
                    ContaUndo -= 1
                    Exit Sub
                End If

                ' None of the five change flags is set, so the snapshot is dropped and the
                ' averaged view is rebuilt.
                If Not formMis.CancellaPunto And Not formMis.CancellaStazione _
                   And Not formMis.ModificaPuntoControllo And Not formMis.ModificaPuntoSemplice _
                   And Not formMis.ModificaStazione Then
                    CancellaUltimoUndo(ContaUndo)
                    ContaUndo -= 1
                    formMis.Close()
                    formMis.Dispose()
                    MetteLibrettoInGriglia()
                    Exit Sub
                End If

                ' Deleting a point or station, or editing a station, can change which rows exist,
                ' so the whole grid is rebuilt in the view OperazioneMenu records; every value
                ' except "visualizzatutto" rebuilds the averaged view.
                If formMis.CancellaPunto Or formMis.CancellaStazione Or formMis.ModificaStazione Then

                    Select Case OperazioneMenu
                        Case "visualizzatutto" : MetteTuttoLibrettoInGriglia()
                        Case "visualizzamediate" : MetteLibrettoInGriglia()
                        Case Else : MetteLibrettoInGriglia()
                    End Select

                    formMis.Close()
                    formMis.Dispose()
                    Exit Sub

                End If

                If formMis.ModificaPuntoSemplice Or formMis.ModificaPuntoControllo Then

                    ' ScriveInGriglia takes a 1-based row number, hence iriga + 1; the same row is
                    ' then addressed zero-based through Rows(iriga).
                    ScriveInGriglia(iriga + 1, Bianco, formMis.NomeStazione, formMis.HStazione, formMis.NomePunto, formMis.HpPunto, _
            formMis.LOmedia, formMis.LVmedia, formMis.DTmedia, formMis.InfoPunto)
                    DataGridViewMisure.Rows(iriga).DefaultCellStyle.BackColor = colore

                    ' With averages present, the entries that follow the edited point in the same
                    ' station and are marked AttivoPunto = -10 receive the new name, target height
                    ' and info, so they stay consistent with the row shown.
                    If EsistonoMedie Then
                        Dim Ipnt As Integer = formMis.Ipnt
                        Dim Istaz As Integer = formMis.Istaz

                        Try

                            ' Example: the edited point is 3, entries 4 and 5 are -10 and entry 6
                            ' is not, so 4 and 5 are updated and the loop ends at 6. If the index
                            ' runs past the end of AttivoPunto, the exception ends the loop
                            ' through the empty Catch.
                            Do
                                Ipnt += 1
                                If FieldBook(Istaz - 1).AttivoPunto(Ipnt - 1) = -10 Then
                                    FieldBook(Istaz - 1).NomePunto(Ipnt - 1) = formMis.NomePunto
                                    FieldBook(Istaz - 1).HpPunto(Ipnt - 1) = formMis.HpPunto
                                    FieldBook(Istaz - 1).InfoPunto(Ipnt - 1) = formMis.InfoPunto
                                Else : Exit Do
                                End If
                            Loop

                        Catch ex As Exception

                        End Try

                    End If

                End If

                formMis.Close()
                formMis.Dispose()

            Catch ex As Exception

            End Try
        End If

    End Sub

    Private Sub StampaLibrettoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StampaLibrettoToolStripMenuItem.Click

        ' Printing needs at least one station; with none, a warning is shown and nothing else
        ' happens.
        If ContaStazioni = 0 Then
            MessageBox.Show(MsgLoader.GetMsg(40097), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' PreparaStampaLibretto is shared with the store command and reads OperazioneMenu to tell
        ' which output was asked for.
        OperazioneMenu = "stampa"

        PreparaStampaLibretto()

    End Sub

    Private Sub InserisciLibrettoNrlLavoroToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InserisciLibrettoNelLavoroToolStripMenuItem.Click
        ' Copies the field book's points into the job: it asks for confirmation when needed, then
        ' delivers, averages and shows the points.
        PanelStampa.Visible = False
        Dim Continua As Boolean = True

        ' Message 40197 is the label text set by the averaged view and by an insertion that has
        ' already finished. Any other text means the grid may show something else, so the user
        ' must confirm.
        If LabelMessaggio.Text <> MsgLoader.GetMsg(40197) Then
            Continua = (MessageBox.Show(MsgLoader.GetMsg(40198), MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes)
        End If

        ' PoligonaleToolStripMenuItem_Click sets CalcoloEseguito when a traverse finishes; without
        ' it the user is asked whether to go on. A No answer exits here even when Continua is
        ' already False.
        If CalcoloEseguito Then
        Else
            If MessageBox.Show(MsgLoader.GetMsg(2041), MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
        End If

        If Continua Then

            ' Nothing is delivered unless GetValori returns True. Delivery, then averaging, then
            ' the points grid must run in this order, because the grid shows the averaged points.
            If GetValori() Then

                Me.Cursor = Cursors.WaitCursor
                ConsegnaPuntiDaLibretto()
                MediaPunti()
                Me.Cursor = Cursors.Default
                ScriveInGrigliaPunti()
                LabelMessaggio.Text = MsgLoader.GetMsg(40098)
                LabelMessaggio.Visible = True
                ' The label ends on 40197, so running the insertion again skips the confirmation
                ' at the top.
                LabelMessaggio.Text = MsgLoader.GetMsg(40197)
                OperazioneMenu = "inserisceinlavoro"
            End If
        End If

    End Sub

    Private Sub MemorizzaLibrettoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MemorizzaLibrettoToolStripMenuItem.Click

        If ContaStazioni = 0 Then
            MessageBox.Show(MsgLoader.GetMsg(40097), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Same path as printing, but with the "memo" mode and an empty TipoOperazione, so
        ' PreparaStampaLibretto produces the stored book instead of a print.
        OperazioneMenu = "memo"
        TipoOperazione = ""
        PreparaStampaLibretto()

    End Sub

    ''' <summary>
    ''' Sets every caption, header and menu text from MsgLoader by numeric ID; several controls
    ''' share an ID, for example 40055 on all seven note labels and 40104 on both exit and cancel
    ''' buttons.
    ''' </summary>
    Private Sub ApplicaMessaggi()
        btnConfermaRicerca.Text = MsgLoader.GetMsg(40331)
        btnEsceFT.Text = MsgLoader.GetMsg(40104)
        lbl_FuriTolleranza.Text = MsgLoader.GetMsg(40330)
        btn_fuoriTolleranza.Text = MsgLoader.GetMsg(40329)

        DataGridViewTextBoxColumn8.HeaderText = MsgLoader.GetMsg(40007)
        DataGridViewTextBoxColumn7.HeaderText = MsgLoader.GetMsg(40219)
        DataGridViewTextBoxColumn6.HeaderText = MsgLoader.GetMsg(40220)
        DataGridViewTextBoxColumn5.HeaderText = MsgLoader.GetMsg(40221)
        DataGridViewTextBoxColumn4.HeaderText = MsgLoader.GetMsg(40116)
        DataGridViewTextBoxColumn3.HeaderText = MsgLoader.GetMsg(40117)
        DataGridViewTextBoxColumn2.HeaderText = MsgLoader.GetMsg(40118)
        DataGridViewTextBoxColumn1.HeaderText = MsgLoader.GetMsg(40222)

        ColonnaStazione.HeaderText = MsgLoader.GetMsg(40000)
        ColonnaHstazione.HeaderText = MsgLoader.GetMsg(40001)
        ColonnaNome.HeaderText = MsgLoader.GetMsg(40002)
        ColonnaHpunto.HeaderText = MsgLoader.GetMsg(40003)
        ColonnaLetturaOrizzontale.HeaderText = MsgLoader.GetMsg(40004)
        ColonnaLetturaVerticale.HeaderText = MsgLoader.GetMsg(40005)
        ColonnaDistanza.HeaderText = MsgLoader.GetMsg(40006)
        ColonnaInformazione.HeaderText = MsgLoader.GetMsg(40007)
        lbl_istruz.Text = MsgLoader.GetMsg(40008)
        LabelImporta.Text = MsgLoader.GetMsg(40009)
        LabelMessaggio.Text = MsgLoader.GetMsg(40010)
        rbt_Punti.Text = MsgLoader.GetMsg(40011)
        rbt_Libretto.Text = MsgLoader.GetMsg(40012)
        lblTollQuota.Text = MsgLoader.GetMsg(40013)
        lblTollCoordinate.Text = MsgLoader.GetMsg(40014)
        lblTollDT.Text = MsgLoader.GetMsg(40015)
        btnAdvanced.Text = MsgLoader.GetMsg(40016)
        lblColoreFonte.Text = MsgLoader.GetMsg(40017)
        lblTollLV.Text = MsgLoader.GetMsg(40018)
        lblDimTesti.Text = MsgLoader.GetMsg(40019)
        lblTollLO.Text = MsgLoader.GetMsg(40020)
        lblFonteTesti.Text = MsgLoader.GetMsg(40021)
        lblDimSimb.Text = MsgLoader.GetMsg(40022)
        lblColoriPunti.Text = MsgLoader.GetMsg(40023)
        lblColoriStazioni.Text = MsgLoader.GetMsg(40024)
        lblColoreNoti.Text = MsgLoader.GetMsg(40025)
        lblColori.Text = MsgLoader.GetMsg(40026)
        lblLayerPunti.Text = MsgLoader.GetMsg(40027)
        lblLayerStazionni.Text = MsgLoader.GetMsg(40028)
        lblLayerPuntiNoti.Text = MsgLoader.GetMsg(40029)
        lblLayer.Text = MsgLoader.GetMsg(40030)
        lblSimbPunti.Text = MsgLoader.GetMsg(40031)
        lblStazioni.Text = MsgLoader.GetMsg(40032)
        lblSimbNoti.Text = MsgLoader.GetMsg(40033)
        lblSimboli.Text = MsgLoader.GetMsg(40034)

        lblCoefRifAtm.Text = MsgLoader.GetMsg(40035)
        CheckBoxTemperaturaPressione.Text = MsgLoader.GetMsg(40036)
        CheckBoxRifrazione.Text = MsgLoader.GetMsg(40037)
        lblSferaLocale.Text = MsgLoader.GetMsg(40038)
        lblLatitudine.Text = MsgLoader.GetMsg(40039)
        lblEllissoide.Text = MsgLoader.GetMsg(40040)
        RadioButtonLivelloMare.Text = MsgLoader.GetMsg(40041)
        RadioButtonQuotaMedia.Text = MsgLoader.GetMsg(40042)
        CheckBoxSfericitàDislivelli.Text = MsgLoader.GetMsg(40043)
        CheckBoxSfericitàDistanze.Text = MsgLoader.GetMsg(40044)
        lblDecSecondi.Text = MsgLoader.GetMsg(40045)
        lblRappresentazioneAngolare.Text = MsgLoader.GetMsg(40046)
        lblDecQuota.Text = MsgLoader.GetMsg(40047)
        lblDecCoord.Text = MsgLoader.GetMsg(40048)
        lblDecTP.Text = MsgLoader.GetMsg(40049)
        lblDecECC.Text = MsgLoader.GetMsg(40050)
        lblDecHP.Text = MsgLoader.GetMsg(40051)
        lblDecDT.Text = MsgLoader.GetMsg(40052)
        lblDecLV.Text = MsgLoader.GetMsg(40053)
        lblDecLO.Text = MsgLoader.GetMsg(40054)
        lbl_nota7.Text = MsgLoader.GetMsg(40055)
        lbl_nota6.Text = MsgLoader.GetMsg(40055)
        lbl_nota5.Text = MsgLoader.GetMsg(40055)
        lbl_nota4.Text = MsgLoader.GetMsg(40055)
        lbl_nota3.Text = MsgLoader.GetMsg(40055)
        lbl_nota2.Text = MsgLoader.GetMsg(40055)
        lbl_nota1.Text = MsgLoader.GetMsg(40055)
        lbl_serialNumber.Text = MsgLoader.GetMsg(40323)
        lbl_descrizione.Text = MsgLoader.GetMsg(40056)
        lbl_strumento.Text = MsgLoader.GetMsg(40057)
        lbl_operatore.Text = MsgLoader.GetMsg(40058)
        lbl_Località.Text = MsgLoader.GetMsg(40059)
        lbl_dataStampa.Text = MsgLoader.GetMsg(40060)
        lbl_NomeLibretto.Text = MsgLoader.GetMsg(40061)
        ToolStripMenuInserireOsservazione.Text = MsgLoader.GetMsg(40282)
        ToolStripMenuAggiungeOsservazione.Text = MsgLoader.GetMsg(40283)

        ToolStripMenuModificaValore.Text = MsgLoader.GetMsg(40062)
        ToolStripMenuCancellaRigheSelezionate.Text = MsgLoader.GetMsg(40063)
        ToolStripMenuRinominaPuntiOsservati.Text = MsgLoader.GetMsg(40274)

        ToolStripMenuEasce.Text = MsgLoader.GetMsg(40064)
        ToolStripMenuItem11.Text = MsgLoader.GetMsg(40063)
        ToolStripMenuItem12.Text = MsgLoader.GetMsg(40064)

        MenuStrip.Text = MsgLoader.GetMsg(40066)
        LibrettoMisureToolStripMenuItem.Text = MsgLoader.GetMsg(40065)
        StampaLibrettoToolStripMenuItem.Text = MsgLoader.GetMsg(40067)
        btnAvanti.Text = MsgLoader.GetMsg(40105)
        btnAnnulla.Text = MsgLoader.GetMsg(40104)

        CalcoliToolStripMenuItem.Text = MsgLoader.GetMsg(330)
        PoligonaleToolStripMenuItem.Text = MsgLoader.GetMsg(40100)
        DettaglioToolStripMenuItem.Text = MsgLoader.GetMsg(40226)
        CalcoliVariToolStripMenuItem.Text = MsgLoader.GetMsg(40210)
        CalcolaReteToolStripMenuItem.Text = MsgLoader.GetMsg(40103)
        EsceToolStripMenuItem.Text = MsgLoader.GetMsg(1651)
        VisualizzaTutteLeMisureToolStripMenuItem.Text = MsgLoader.GetMsg(40202)
        VisualizzaMisureMediateToolStripMenuItem.Text = MsgLoader.GetMsg(40203)
        CalcolaMedieToolStripMenuItem.Text = MsgLoader.GetMsg(40212)
        VisualizzaReprortToolStripMenuItem.Text = MsgLoader.GetMsg(40252)
        InserisciLibrettoNelLavoroToolStripMenuItem.Text = MsgLoader.GetMsg(40204)
        MemorizzaLibrettoToolStripMenuItem.Text = MsgLoader.GetMsg(40205)
        CaricaaPuntiToolStripMenuItem.Text = MsgLoader.GetMsg(40206)
        LeggeDaFileToolStripMenuItem.Text = MsgLoader.GetMsg(40207)
        LeggeDaLavoroPresenteToolStripMenuItem.Text = MsgLoader.GetMsg(40208)
        AnnullaPuntiNotiToolStripMenuItem.Text = MsgLoader.GetMsg(40209)
        ParametriDiLavoroToolStripMenuItem.Text = MsgLoader.GetMsg(40211)
        btnIndietro.Text = MsgLoader.GetMsg(10505)
        btnUSB.Text = MsgLoader.GetMsg(40224)
        lbl_listaStazioni.Text = MsgLoader.GetMsg(40256)
        btn_NuovaStazione.Text = MsgLoader.GetMsg(40278)
        btn_nuovaOsservazione.Text = MsgLoader.GetMsg(40279)
        ToolStripMenuManuale.Text = MsgLoader.GetMsg(40293)

        ToolStripMenuIExpGSI.Text = MsgLoader.GetMsg(40302)
        ToolStripMenuItemExpIDX.Text = MsgLoader.GetMsg(40303)


    End Sub

    Private Sub VisualizzaTutteLeMisureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VisualizzaTutteLeMisureToolStripMenuItem.Click
        ' The snapshot is taken before the view changes. The recorded mode lets the cell-click
        ' handler rebuild this same full view after a deletion.
        ScriveUndo()
        MetteTuttoLibrettoInGriglia()
        OperazioneMenu = "visualizzatutto"
        LabelMessaggio.Visible = True
        LabelMessaggio.Text = MsgLoader.GetMsg(40199)
    End Sub

    Private Sub VisualizzaMisureMediateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VisualizzaMisureMediateToolStripMenuItem.Click
        ScriveUndo()
        MetteLibrettoInGriglia()
        OperazioneMenu = "visualizzamediate"
        LabelMessaggio.Visible = True
        ' 40197 is the label text that InserisciLibrettoNrlLavoroToolStripMenuItem_Click checks to
        ' skip its confirmation.
        LabelMessaggio.Text = MsgLoader.GetMsg(40197)
    End Sub

    Private Sub VisualizzaReprortToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VisualizzaReprortToolStripMenuItem.Click
        MostraReport("List")
    End Sub

    Private Sub CalcoliToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcoliToolStripMenuItem.Click
        LabelMessaggio.Visible = False
        OperazioneMenu = "calcoli"

    End Sub

    Private Sub ParametriDiLavoroToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParametriDiLavoroToolStripMenuItem.Click

        OperazioneMenu = "parametri"
        PanelParametri.Visible = True
        btn_fuoriTolleranza.Visible = False
        ' The current ComeRappresento is copied into ComeRappresentoPre when the parameters panel
        ' opens, and the two radio buttons stay disabled while it is shown.
        ComeRappresentoPre = ComeRappresento
        PanelParametri.BringToFront()
        rbt_Libretto.Enabled = False
        rbt_Punti.Enabled = False
    End Sub

    ''' <summary>
    ''' Blanks the names of the selected rows (Rmin to Rmax) in FieldBook, then rebuilds the grid. A
    ''' station's name is blanked only when all of its consecutive rows, compared by name, fall
    ''' inside the selection.
    ''' </summary>
    Public Sub CancellaLinee()
        LabelMessaggio.Visible = False
        ' If the user declines, the method returns before any snapshot or change.
        If MessageBox.Show(MsgLoader.GetMsg(40099), MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub

        Dim iniziostz As Integer
        Dim finestz As Integer
        Dim StazionePrec As Boolean = False

        OperazioneMenu = "modificacelle"
        ScriveUndo()
        If Rmax > Rmin Then

            ' StazionePrec is True when the selection starts at the first row of a station block:
            ' either the grid's first row, or a row whose previous row belongs to a station with a
            ' different name.
            If Rmin = 0 Then
                StazionePrec = True
            Else
                'c'č stazione prima ?
                iniziostz = IndGriglia(Rmin - 1).stazione
                finestz = IndGriglia(Rmin).stazione

                ' Stations are compared by NomeStazione, not by index, so consecutive FieldBook
                ' entries with the same name count as one block.
                If FieldBook(iniziostz - 1).NomeStazione <> FieldBook(finestz - 1).NomeStazione Then StazionePrec = True
            End If

            ' i keeps the first selected row, while Rmin itself serves as the loop cursor and ends
            ' equal to Rmax, so the shared selection field is changed by this method.
            Dim i As Integer = Rmin
            Rmin -= 1
            Do
                Rmin += 1
                iniziostz = IndGriglia(Rmin).stazione
                finestz = IndGriglia(Rmin).punto

                ' Every selected row loses its point name, whether or not its station name is also
                ' cleared.
                FieldBook(iniziostz - 1).NomePunto(finestz - 1) = ""

                ' On the last selected row, the station is blanked if the selection also covers
                ' its end: either it is the grid's last row, or the next row belongs to a
                ' differently named station. If instead the last row opens a new block that
                ' continues past the selection, the previous block's name is blanked.
                If Rmin = Rmax Then
                    If Rmin = IndGriglia.Length - 1 Then
                        If StazionePrec Then FieldBook(iniziostz - 1).NomeStazione = ""
                    Else
                        If StazionePrec Then
                            If FieldBook(iniziostz - 1).NomeStazione <> FieldBook(IndGriglia(Rmin + 1).stazione - 1).NomeStazione Then
                                FieldBook(iniziostz - 1).NomeStazione = ""
                            ElseIf FieldBook(iniziostz - 1).NomeStazione = FieldBook(IndGriglia(Rmin - 1).stazione - 1).NomeStazione Then
                            Else : FieldBook(IndGriglia(Rmin - 1).stazione - 1).NomeStazione = ""
                            End If
                        End If
                    End If
                    Exit Do
                Else
                    ' Example: rows 0-1 are station A, rows 2-4 are station B, and the selection
                    ' is 1-4. Row 1 shares A's name with row 0, so StazionePrec starts False and A
                    ' keeps its name. At row 2 the name changes, so StazionePrec becomes True. Row
                    ' 4 is the grid's last row, so B's name is blanked.
                    If Rmin > i Then
                        finestz = IndGriglia(Rmin - 1).stazione
                        If FieldBook(iniziostz - 1).NomeStazione <> FieldBook(finestz - 1).NomeStazione Then
                            If StazionePrec Then
                                FieldBook(finestz - 1).NomeStazione = ""
                            Else
                                StazionePrec = True
                            End If
                        End If
                    End If
                End If
            Loop
        Else
            ' A single selected row only loses its point name; its station name is never touched.
            iniziostz = IndGriglia(Rmin).stazione
            finestz = IndGriglia(Rmin).punto
            FieldBook(iniziostz - 1).NomePunto(finestz - 1) = ""
        End If
        MetteLibrettoInGriglia()

    End Sub

    Private Sub ToolStripMenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ScriveUndo()
        CancellaLinee()
    End Sub

    Private Sub ToolStripMenuModificaValore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuModificaValore.Click
        Dim formModifica As New frm_modificaValore
        ' Columns 2 and 4 hold station and target heights, so the dialog asks for a number there.
        ' Any other column gets text, and the value actually written is chosen by Cmin below.
        Select Case Cmax
            Case 2, 4 : formModifica.TipoValore = 1
            Case Else : formModifica.TipoValore = 0
        End Select
        formModifica.ShowDialog() : Enabled = True

        ' Cancelling the value dialog returns before any snapshot is recorded.
        If formModifica.Annulla Then
            formModifica.Close()
            formModifica.Dispose()
            Exit Sub
        End If

        OperazioneMenu = "modificacelle"

        ScriveUndo()

        Dim ControllaNome As Boolean = False
        Dim IniStazione As Integer
        Dim i As Integer, p As Integer, j As Integer
        Dim StazioneIniziale As Integer
        Dim valore As String, NomeVecchio As String
        Dim rispo As Boolean
        Dim formcontrolla As frm_controllaNome
        ' For the station name or station height columns, the range is widened to the whole block
        ' of rows sharing Rmax's station index, because those values belong to the station and not
        ' to the row.
        If Cmin = 1 Or Cmin = 2 Then
            ' Example: rows 0-2 are station 1, rows 3-6 station 2, rows 7-8 station 3, and the
            ' selection is rows 4-5. Walking back stops at row 2, so Rmin = 3. Walking forward
            ' stops at row 7, so Rmax = 6.
            IniStazione = IndGriglia(Rmax).stazione
            If Rmin > 0 Then
                i = Rmax
                Do
                    i -= 1
                    If i >= 0 Then
                        If IndGriglia(i).stazione = IniStazione Then
                        Else
                            Rmin = i + 1
                            IniStazione = IndGriglia(i + 1).stazione
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If
                Loop
            End If

            i = Rmin
            Do
                i += 1
                If i <= IndGriglia.Length - 1 Then
                    If IndGriglia(i).stazione = IniStazione Then
                    Else
                        Rmax = i - 1
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop
        End If


        Dim Ipnt As Integer
        Dim Istaz As Integer

        For i = Rmin To Rmax
            Istaz = IndGriglia(i).stazione
            Ipnt = IndGriglia(i).punto
            Select Case Cmin
                Case 1, 3
                    valore = ""
                    NomeVecchio = ""
                    ' Only the first row of the range takes the new name. The other rows keep
                    ' valore empty, and the empty check below skips writing them.
                    If i = Rmin Then
                        valore = formModifica.ValoreStringa
                        ' The old name shown in the dialog and searched in the global rename is
                        ' the first row's point name, for both name columns.
                        NomeVecchio = FieldBook(Istaz - 1).NomePunto(Ipnt - 1)

                        ' controllo se giā esiste punto con quel nome
                        rispo = False
                        Me.Cursor = Cursors.WaitCursor
                        ' Linear search of boxPoint for the new name; a match turns the notice in
                        ' the next dialog into a red warning.
                        For j = 1 To boxPoint.Count
                            If valore = boxPoint(j - 1) Then
                                rispo = True
                                Exit For
                            End If
                        Next
                        Me.Cursor = Cursors.Default

                        formcontrolla = New frm_controllaNome
                        If rispo Then
                            formcontrolla.lbl_avviso.Text = MsgLoader.GetMsg(458) & " " & MsgLoader.GetMsg(40300)
                            formcontrolla.lbl_avviso.BackColor = Color.Red
                        Else
                            formcontrolla.lbl_avviso.Text = MsgLoader.GetMsg(40301)
                        End If
                        formcontrolla.txt_nomenuovo.Text = valore
                        formcontrolla.txt_nomevecchio.Text = NomeVecchio

                        formcontrolla.ShowDialog() : Enabled = True

                        ' Cancelling the name check leaves FieldBook unchanged, but the snapshot
                        ' from ScriveUndo stays recorded.
                        If formcontrolla.Annulla Then
                            formcontrolla.Close()
                            formcontrolla.Dispose()
                            Exit Sub
                        End If



                        ' The rename is spread across the whole field book only when the new name
                        ' already exists and at least one "assign to all" box is checked. Station
                        ' names, observed point names, or both are replaced wherever they equal
                        ' the old name.
                        If (formcontrolla.chk_assegnatuttestazioni.Checked Or formcontrolla.chk_assegnatuttiosservati.Checked) And rispo Then
                            ControllaNome = True
                            Me.Cursor = Cursors.WaitCursor
                            Dim limiteStazioni As Integer
                            ' If FieldBook.Length throws, ContaStazioni is reset and
                            ' limiteStazioni stays 0, so the station loop does not run.
                            Try
                                limiteStazioni = FieldBook.Length
                            Catch ex As Exception
                                ContaStazioni = 0
                            End Try
                            For j = 1 To limiteStazioni

                                ' CONTROLLA IL NOME DELLA STAZIONE
                                If formcontrolla.chk_assegnatuttestazioni.Checked Then
                                    If FieldBook(j - 1).NomeStazione = NomeVecchio Then FieldBook(j - 1).NomeStazione = valore
                                End If

                                ' CONTROLLA I NOMI DEI PUNTI OSSERVATI NELLE STAZIONI 
                                If formcontrolla.chk_assegnatuttiosservati.Checked Then
                                    ' A station whose NomePunto array cannot be read counts as
                                    ' having no points.
                                    Try
                                        p = FieldBook(j - 1).NomePunto.Length
                                    Catch ex As Exception
                                        p = 0
                                    End Try
                                    For StazioneIniziale = 1 To p
                                        If FieldBook(j - 1).NomePunto(StazioneIniziale - 1) = NomeVecchio Then FieldBook(j - 1).NomePunto(StazioneIniziale - 1) = valore
                                    Next
                                End If

                            Next
                            Me.Cursor = Cursors.Default
                        End If
                        formcontrolla.Close()
                        formcontrolla.Dispose()
                    End If


                    ' An empty value means no change, so a name can never be cleared through this
                    ' dialog.
                    If valore = "" Then
                    Else
                        If Cmin = 1 Then
                            FieldBook(Istaz - 1).NomeStazione = valore
                        Else
                            FieldBook(Istaz - 1).NomePunto(Ipnt - 1) = valore
                        End If
                    End If



                ' The numeric and info columns are written on every row of the range. Column 2
                ' sets the same station entry again for each row of the widened block.
                Case 2 : FieldBook(Istaz - 1).HsStazione = formModifica.ValoreNumerico
                Case 4 : FieldBook(Istaz - 1).HpPunto(Ipnt - 1) = formModifica.ValoreNumerico
                Case 8 : FieldBook(Istaz - 1).InfoPunto(Ipnt - 1) = formModifica.ValoreStringa

            End Select

        Next i

        ' scrive le modifiche nella griglia
        Me.Cursor = Cursors.WaitCursor
        Dim colore As Color
        ' After a global rename, the rows of the range are rewritten in place and recomputed.
        ' Otherwise the whole averaged grid is rebuilt from FieldBook.
        If ControllaNome Then
            For i = Rmin To Rmax
                Istaz = IndGriglia(i).stazione
                Ipnt = IndGriglia(i).punto
                ' The colour is read before ScriveInGriglia paints the row Bianco, then restored.
                ' AttivoPunto -1 overrides it with coloreErrori, and -2 with cyan.
                colore = DataGridViewMisure.Rows(i).DefaultCellStyle.BackColor


                ScriveInGriglia(i + 1, Bianco, FieldBook(Istaz - 1).NomeStazione, FieldBook(Istaz - 1).HsStazione, _
                                FieldBook(Istaz - 1).NomePunto(Ipnt - 1), FieldBook(Istaz - 1).HpPunto(Ipnt - 1), FieldBook(Istaz - 1).LOmedia(Ipnt - 1), FieldBook(Istaz - 1).LVmedia(Ipnt - 1), FieldBook(Istaz - 1).DTmedia(Ipnt - 1), FieldBook(Istaz - 1).InfoPunto(Ipnt - 1))
                DataGridViewMisure.Rows(i).DefaultCellStyle.BackColor = colore
                If FieldBook(Istaz - 1).AttivoPunto(Ipnt - 1) = -1 Then DataGridViewMisure.Rows(i).DefaultCellStyle.BackColor = coloreErrori
                If FieldBook(Istaz - 1).AttivoPunto(Ipnt - 1) = -2 Then DataGridViewMisure.Rows(i).DefaultCellStyle.BackColor = Color.Cyan

                ' fa i calcoli
                CorreggeTutteMisure(FieldBook(Istaz - 1).ECCtrasversale(Ipnt - 1), FieldBook(Istaz - 1).ECCorizzontale(Ipnt - 1), FieldBook(Istaz - 1).Temperatura(Ipnt - 1), FieldBook(Istaz - 1).Pressione(Ipnt - 1), _
                               FieldBook(Istaz - 1).HsStazione, FieldBook(Istaz - 1).HpPunto(Ipnt - 1), FieldBook(Istaz - 1).CoordinateStazione.z, FieldBook(Istaz - 1).CoordinatePunto(Ipnt - 1).z, _
                               FieldBook(Istaz - 1).LOmedia(Ipnt - 1), FieldBook(Istaz - 1).LOcorretta(Ipnt - 1), FieldBook(Istaz - 1).LOcalcolo(Ipnt - 1), FieldBook(Istaz - 1).LVmedia(Ipnt - 1), FieldBook(Istaz - 1).LVcorretta(Ipnt - 1), FieldBook(Istaz - 1).LVcalcolo(Ipnt - 1), _
                               FieldBook(Istaz - 1).DTmedia(Ipnt - 1), FieldBook(Istaz - 1).DTcorretta(Ipnt - 1), FieldBook(Istaz - 1).DTcalcolo(Ipnt - 1), FieldBook(Istaz - 1).DTorizzontale(Ipnt - 1), FieldBook(Istaz - 1).Dislivello(Ipnt - 1), FieldBook(Istaz - 1).CostantePrisma(Ipnt - 1))

            Next i
        Else
            MetteLibrettoInGriglia()
        End If
        Me.Cursor = Cursors.Default

        formModifica.Close()
        formModifica.Dispose()

    End Sub

    Private Sub ToolStripMenuCancellaRigheSelezionate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuCancellaRigheSelezionate.Click
        ScriveUndo()
        CancellaLinee()
    End Sub

    Private Sub ToolStripMenuItem11_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem11.Click
        ScriveUndo()
        CancellaLinee()
    End Sub

    Private Sub PoligonaleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PoligonaleToolStripMenuItem.Click
        ' The traverse needs at least one station, just like printing and storing.
        If ContaStazioni = 0 Then
            MessageBox.Show(MsgLoader.GetMsg(40097), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The calculation form receives the folders, the angle representation, the undo counter
        ' and the book name, so it can record its own snapshots from the current count.
        Dim f As New frm_CalcoliTopografici
        f.TipoCalcolo = "poligonale"
        f.lbl_istruz.Text = MsgLoader.GetMsg(40100)
        f.ThpTempDir = ThpTempDir
        f.CartellaLavoroAttuale = CartellaLavoroAttuale
        f.ComeRappresento = ComeRappresento
        f.ContaUndo = ContaUndo
        f.NomeLibretto = NomeLibretto

        Dialogo(f)
        ' Only a finished traverse takes back the form's undo counter, records it in UndoCalcolo
        ' and sets CalcoloEseguito, which the insertion command checks before asking to continue.
        If f.CalcoloPoligonaleFine Then ContaUndo = f.ContaUndo : UndoCalcolo = ContaUndo : CalcoloEseguito = True

    End Sub

End Class
