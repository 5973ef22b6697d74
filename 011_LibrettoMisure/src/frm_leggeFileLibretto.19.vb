' Runs the measurement-book form's menu and panel actions: the topographic calculation dialogs,
' loading known coordinates into the field book, editing the point grid, the tolerance panels and
' listing point names. Most handlers share the form's state: the FieldBook station records, the
' CoordP point list and the undo counters. Actions that change data call ScriveUndo before they
' modify anything, so the previous state can be restored. CaricaPuntiNotiDaFile removes that
' snapshot again with CancellaUltimoUndo when nothing was loaded. Panels that hold the user's
' focus disable the main buttons, and the matching close handler enables them again.
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text
Imports System.Data.SQLite
Imports System.Drawing.Printing

Imports AppShared
Imports ArchPunti
Imports CubeDoc
Imports ThEditor

Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the calculation dialog in detail mode, seeded with the form's current settings and the
    ''' last detail start values. If the dialog completes, it records any report produced, rebuilds
    ''' the point list and keeps the start values for the next run.
    ''' </summary>
    Private Sub DettaglioToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DettaglioToolStripMenuItem.Click


        ' With no stations loaded there is nothing to calculate, so only a warning is shown.
        If ContaStazioni = 0 Then
            MessageBox.Show(MsgLoader.GetMsg(40097), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim frmRip As New frm_CalcoliTopografici

        frmRip.TipoCalcolo = "dettaglio"
        frmRip.ThpTempDir = ThpTempDir
        frmRip.NomeLibretto = NomeLibretto
        frmRip.ComeRappresento = ComeRappresento
        frmRip.CartellaLavoroAttuale = CartellaLavoroAttuale
        frmRip.lbl_istruz.Text = MsgLoader.GetMsg(40226)
        frmRip.EsistonoMedie = EsistonoMedie
        frmRip.OperazioneMenu = OperazioneMenu
        frmRip.TestoMess = LabelMessaggio.Text
        frmRip.ContaUndo = ContaUndo

        ' These start values are copied back after a completed calculation, so the next detail run
        ' can resume from them.
        frmRip.StartDetailAzimut = StartDetailAzimut
        frmRip.StartDetailStation = StartDetailStation
        frmRip.StartDetailPoint = StartDetailPoint
        frmRip.StartDetailType = StartDetailType

        ' Chr(1) separates the header fields, so a field may contain ordinary punctuation. The
        ' report list (AllReport) is always the last field.
        Dim st As String = Chr(1)
        frmRip.StriIntest = txt_NomeLibretto.Text + st + txt_dataStampa.Text + st + txt_località.Text + st + txt_operatore.Text + st + txt_strumento.Text + st + txt_serialnumber.Text + st + txt_descrizione.Text + st + txt_Nota1.Text + st + txt_nota2.Text + st + txt_nota3.Text + st + txt_nota4.Text + st + txt_nota5.Text + st + txt_nota6.Text + st + txt_nota7.Text + st + AllReport

        Dialogo(frmRip)
        ' A cancelled dialog leaves every form value unchanged.
        If frmRip.Annulla = True Then
            frmRip.Close()
            frmRip.Dispose()
            Exit Sub
        End If

        Try
            ' If NomeReport is Nothing, Trim throws, and the catch treats that as "no report".
            NomeReportDettaglio = frmRip.NomeReport.Trim

        Catch ex As Exception
            NomeReportDettaglio = ""
        End Try

        If NomeReportDettaglio <> "" Then
            ' A report whose path contains the system temp folder is not recorded. The comparison
            ' ignores case.
            If InStr(NomeReportDettaglio.ToLower, IO.Path.GetTempPath.ToLower) <> 0 Then
                NomeReportDettaglio = ""
            End If

            If NomeReportDettaglio <> "" Then
                ContaReport += 1
                ' Grows the report array by one slot and keeps the existing names, so ContaReport
                ' always equals the array length.
                ReDim Preserve ListaReport(ContaReport - 1)
                ' The name is stored with the job folder removed, in any case. "c:\job\rep\a.txt" in
                ' job "c:\job" becomes "\rep\a.txt".
                ListaReport(ContaReport - 1) = Replace(NomeReportDettaglio, CartellaLavoroAttuale, "", , , CompareMethod.Text)
                ' AllReport is a list of relative names, each followed by "|". It goes back to the
                ' dialog in StriIntest the next time this runs.
                AllReport += (ListaReport(ContaReport - 1)) & "|"


            End If



        End If


        ' Only a completed calculation changes the working data; a dialog closed with a report
        ' alone records the report.
        If frmRip.CalcoloDettaglioFine = True Then
            ContaUndo = frmRip.ContaUndo
            UndoCalcolo = ContaUndo
            CalcoloEseguito = True

            Me.Cursor = Cursors.WaitCursor
            ' Order matters: points are first taken from the book, then averaged, and only then
            ' written to the grid, so the grid shows the averaged values.
            ConsegnaPuntiDaLibretto()

            MediaPunti()
            ScriveInGrigliaPunti()

            Me.Cursor = Cursors.Default

            LabelMessaggio.Text = MsgLoader.GetMsg(40098)
            LabelMessaggio.Visible = True
            LabelMessaggio.Text = MsgLoader.GetMsg(40197)
            OperazioneMenu = "inserisceinlavoro"

            ' A new calculation starts the point-level undo count again from zero.
            ContaUndoPoint = 0

            StartDetailAzimut = frmRip.StartDetailAzimut
            StartDetailStation = frmRip.StartDetailStation
            StartDetailPoint = frmRip.StartDetailPoint
            StartDetailType = frmRip.StartDetailType

        End If

        frmRip.Close()
        frmRip.Dispose()

    End Sub

    ''' <summary>
    ''' Opens the calculation dialog in general mode and passes none of the form's data; nothing is
    ''' read back when it closes.
    ''' </summary>
    Private Sub CalcoliVariToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CalcoliVariToolStripMenuItem.Click


        If ContaStazioni = 0 Then
            MessageBox.Show(MsgLoader.GetMsg(40097), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim frmRip As New frm_CalcoliTopografici

        frmRip.TipoCalcolo = "calcolivari"
        frmRip.lbl_istruz.Text = MsgLoader.GetMsg(40102)

        frmRip.ShowDialog()
        frmRip.Dispose()



    End Sub

    ''' <summary>
    ''' Same pattern as the general calculations, with TipoCalcolo set to "rete". Again no result is
    ''' read back.
    ''' </summary>
    Private Sub CalcolaReteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CalcolaReteToolStripMenuItem.Click


        If ContaStazioni = 0 Then
            MessageBox.Show(MsgLoader.GetMsg(40097), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim frmRip As New frm_CalcoliTopografici

        frmRip.TipoCalcolo = "rete"
        frmRip.lbl_istruz.Text = MsgLoader.GetMsg(40103)


        frmRip.ShowDialog()
        frmRip.Dispose()

    End Sub

    ''' <summary>
    ''' Records the pending operation and shows the parameter panel. The book/points source choice
    ''' is disabled, so the user cannot change it for this operation.
    ''' </summary>
    Private Sub CalcolaMedieToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CalcolaMedieToolStripMenuItem.Click
        OperazioneMenu = "calcolamedie"
        PanelParametri.Visible = True
        rbt_Libretto.Enabled = False
        rbt_Punti.Enabled = False
        PanelParametri.BringToFront()

    End Sub

    Private Sub PanelParametri_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles PanelParametri.Paint

    End Sub

    Private Sub PictureBoxUndo_Click(sender As System.Object, e As System.EventArgs) Handles PictureBoxUndo.Click
        ' ContaUndo counts the saved snapshots; at zero there is nothing to restore.
        If ContaUndo = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        leggeUndo()

        Me.Cursor = Cursors.Default
        MessageBox.Show(MsgLoader.GetMsg(40215), MsgLoader.GetMsg(11542), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    ''' <summary>
    ''' Lets the user pick a text file and separator, then loads known coordinates from it through
    ''' CaricaPuntiNotiDaFile.
    ''' </summary>
    Private Sub LeggeDaFileToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LeggeDaFileToolStripMenuItem.Click
        Dim FT As New ArchPunti.frmImpFileTesto
        Dim File1 As String, Separator1 As String

        FT.InputCosa = "filepunti"
        FT.CartellaLavoroAttuale = CartellaLavoroAttuale
        FT.ShowDialog() : Enabled = True
        If FT.Annulla = True Then
            FT.Close()
            FT.Dispose()
            Exit Sub
        End If

        File1 = FT.FileTesto
        Separator1 = FT.Separatore

        FT.Close()
        FT.Dispose()
        CaricaPuntiNotiDaFile(File1, Separator1)

    End Sub

    ''' <summary>
    ''' Reads lines of "name, x, y, z[, info]" and marks every matching station or measured point in
    ''' FieldBook as known (TP_Noto), with the file's coordinates. An undo snapshot is written first
    ''' and removed again if the file fails or matches nothing.
    ''' </summary>
    Public Sub CaricaPuntiNotiDaFile(FileTesto As String, Separatore As String)

        ' The snapshot is taken before reading, so every exit path that loads nothing has to call
        ' CancellaUltimoUndo.
        ScriveUndo()

        Dim TuttoOk As Boolean = True
        Try
            Dim lettore As New IO.StreamReader(FileTesto, System.Text.Encoding.Default)

            Dim line As String
            Dim StrStaz As String = ""
            Dim Cx As Double
            Dim Cy As Double
            Dim Cz As Double
            Dim contap As Integer = 0, contaUpdate As Integer = 0
            Dim punto_aggiornato As Boolean
            Dim quanticampi As Integer
            Dim contastaz As Integer

            Try
                ' FieldBook.Length throws when the array is Nothing; that case is treated as an
                ' empty book.
                contastaz = FieldBook.Length

            Catch ex As Exception
                contastaz = 0
            End Try

            If contastaz = 0 Then
                lettore.Close()
                CancellaUltimoUndo(ContaUndo)
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            Do While lettore.EndOfStream = False
                line = lettore.ReadLine
                ' estrai splits the line and leaves the fields in StrEstr. Lines with three fields
                ' or fewer are skipped silently.
                quanticampi = estrai(Separatore, line)
                If quanticampi > 3 Then


                    StrStaz = StrEstr(0).Trim
                    ' Commas become dots because Val reads only a dot as the decimal point: "12,5"
                    ' gives 12.5. Text that is not numeric gives 0.
                    Cx = Val(StrEstr(1).Trim.Replace(",", "."))
                    Cy = Val(StrEstr(2).Trim.Replace(",", "."))
                    Cz = Val(StrEstr(3).Trim.Replace(",", "."))
                    ' Info is taken only when there are exactly five fields; with six or more
                    ' fields, Info is left empty.
                    If quanticampi = 5 Then
                        Info = StrEstr(4).Trim
                    Else
                        Info = ""
                    End If

                    punto_aggiornato = False


                    ' Every record is checked, so one name can update several places. If a
                    ' record's station matches, that record's measured points are not searched.
                    ' Example: a name that is a station once and a target in two other records
                    ' gives contaUpdate 3 and contap 1.
                    For i = 1 To contastaz
                        Dim trovaStazione As Boolean = False

                        If FieldBook(i - 1).NomeStazione = StrStaz Then
                            FieldBook(i - 1).CoordinateStazione.x = Cx
                            FieldBook(i - 1).CoordinateStazione.y = Cy
                            FieldBook(i - 1).CoordinateStazione.z = Cz
                            FieldBook(i - 1).TipoStazione = CompDoc.opPuntoMis.TP_Noto
                            contaUpdate += 1
                            punto_aggiornato = True
                            trovaStazione = True

                        End If
                        If trovaStazione = False Then
                            Try
                                Dim prova As Integer = FieldBook(i - 1).NomePunto.Length

                            Catch ex As Exception

                            End Try

                            ' A record with no measured points has NomePunto = Nothing, so the
                            ' loop runs zero times.
                            For k = 1 To If(FieldBook(i - 1).NomePunto Is Nothing, 0, FieldBook(i - 1).NomePunto.Length)
                                If FieldBook(i - 1).NomePunto(k - 1) = StrStaz Then
                                    FieldBook(i - 1).CoordinatePunto(k - 1).x = Cx
                                    FieldBook(i - 1).CoordinatePunto(k - 1).y = Cy
                                    FieldBook(i - 1).CoordinatePunto(k - 1).z = Cz
                                    FieldBook(i - 1).TipoPunto(k - 1) = CompDoc.opPuntoMis.TP_Noto
                                    ' An empty info field keeps the info already stored on the
                                    ' point.
                                    If Info <> "" Then
                                        FieldBook(i - 1).InfoPunto(k - 1) = Info
                                    End If
                                    contaUpdate += 1
                                    punto_aggiornato = True
                                End If
                            Next
                        End If
                    Next

                    ' contap counts file lines that matched at least once; contaUpdate counts
                    ' every coordinate set written.
                    If punto_aggiornato = True Then contap += 1

                End If
            Loop

            Me.Cursor = Cursors.Default
            lettore.Close()
            lettore.Dispose()


            ' A file that matches no name counts as a failure, so its undo snapshot is discarded.
            If contaUpdate = 0 Then
                TuttoOk = False
            Else
                MessageBox.Show(contap.ToString + " " + MsgLoader.GetMsg(40201) + " - " + contaUpdate.ToString + " " + MsgLoader.GetMsg(40223), MsgLoader.GetMsg(40257), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            TuttoOk = False
        End Try
        Me.Cursor = Cursors.Default

        ' On success, UndoPuntiNoti records the undo position and InPuntiNoti marks that known
        ' points are active.
        If TuttoOk = True Then
            UndoPuntiNoti = ContaUndo + 1
            InPuntiNoti = True
        Else
            InPuntiNoti = False
            CancellaUltimoUndo(ContaUndo)
        End If

    End Sub

    Private Sub LeggeDaLavoroPresenteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LeggeDaLavoroPresenteToolStripMenuItem.Click

        ' The current job's points are read from a service file in the temp directory, with Chr(1)
        ' as the field separator.
        Dim percorsoFile As String = ThpTempDir + "\TopoPointJob.tmp"

        If System.IO.File.Exists(percorsoFile) Then
            CaricaPuntiNotiDaFile(percorsoFile, "" + Chr(1))
        Else
            MessageBox.Show(MsgLoader.GetMsg(40216), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Deletes that service file if it exists. Any error during the delete is ignored.
    ''' </summary>
    Public Sub CancellaFilePuntitopoServizio()

        Try
            Dim percorsoFile As String = ThpTempDir + "\TopoPointJob.tmp"
            If System.IO.File.Exists(percorsoFile) Then

                IO.File.Delete(percorsoFile)

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Turns every known station and point back into a measured one (TP_Misurato). Coordinates are
    ''' left as they are; only the type changes, and an undo snapshot is taken first.
    ''' </summary>
    Private Sub AnnullaPuntiNotiToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AnnullaPuntiNotiToolStripMenuItem.Click

        ScriveUndo()

        For i = 1 To FieldBook.Length
            If FieldBook(i - 1).TipoStazione = CompDoc.opPuntoMis.TP_Noto Then
                FieldBook(i - 1).TipoStazione = CompDoc.opPuntoMis.TP_Misurato
            End If
            ' Records without measured points have NomePunto = Nothing and are skipped by the zero
            ' upper bound.
            For k = 1 To If(FieldBook(i - 1).NomePunto Is Nothing, 0, FieldBook(i - 1).NomePunto.Length)

                If FieldBook(i - 1).TipoPunto(k - 1) = CompDoc.opPuntoMis.TP_Noto Then

                    FieldBook(i - 1).TipoPunto(k - 1) = CompDoc.opPuntoMis.TP_Misurato
                End If

            Next
        Next
        MessageBox.Show(MsgLoader.GetMsg(40200), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        InPuntiNoti = False

    End Sub

    ''' <summary>
    ''' Opens the coordinate editor for the clicked row of the point grid. It then deletes or
    ''' rewrites that point and redraws the grid.
    ''' </summary>
    Private Sub DataGridViewPunti_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewPunti.CellClick
        Dim indriga As Integer, indcolonna As Integer


        indriga = e.RowIndex
        indcolonna = e.ColumnIndex

        Dim contaVisibili As Integer
        contaVisibili = 0


        ' Grid rows show only points with Tipo > -10, so the visible points are counted to map the
        ' row to its CoordP index. Example: if CoordP(1) is hidden, row 1 is CoordP(2).
        For i = 1 To ContaPunti
            If CoordP(i - 1).Tipo > -10 Then
                contaVisibili += 1
                If indriga = contaVisibili - 1 Then

                    Dim M_modcoord As New frm_ModificaCoordinate
                    M_modcoord.Dadove = ""


                    M_modcoord.txt_nome_punto.Text = CoordP(i - 1).Nome
                    M_modcoord.txt_coord_x.Text = MyOutFormat(CoordP(i - 1).Cx, Dec_Coord, 0)
                    M_modcoord.txt_coord_y.Text = MyOutFormat(CoordP(i - 1).Cy, Dec_Coord, 0)
                    M_modcoord.txt_coord_z.Text = MyOutFormat(CoordP(i - 1).Cz, Dec_Quota, 0)
                    M_modcoord.txt_info.Text = CoordP(i - 1).Info

                    M_modcoord.ShowDialog() : Enabled = True

                    If M_modcoord.Annulla = True Then
                        M_modcoord.Close()
                        M_modcoord.Dispose()
                        Exit Sub
                    End If

                    ' A point is deleted by clearing its name. The averages are then recalculated
                    ' and the grid is rebuilt without it.
                    If M_modcoord.CancellaPunto = True Then
                        ScriveUndo()

                        CoordP(i - 1).Nome = ""
                        RicalcolaMediaPunti()
                        ScriveInGrigliaPunti()

                        M_modcoord.Close()
                        M_modcoord.Dispose()
                        Exit Sub

                    End If

                    ' The trimmed dialog text is compared with the cell text the grid currently
                    ' shows. A change in any field triggers an undo snapshot and a rewrite; with
                    ' no change, nothing is modified.
                    If (M_modcoord.txt_nome_punto.Text.Trim <> DataGridViewPunti.Rows(contaVisibili - 1).Cells(1).Value) Or (M_modcoord.txt_coord_x.Text.Trim <> DataGridViewPunti.Rows(contaVisibili - 1).Cells(2).Value) Or (M_modcoord.txt_coord_y.Text.Trim <> DataGridViewPunti.Rows(contaVisibili - 1).Cells(3).Value) Or (M_modcoord.txt_coord_z.Text.Trim <> DataGridViewPunti.Rows(contaVisibili - 1).Cells(4).Value) Or (M_modcoord.txt_info.Text.Trim <> DataGridViewPunti.Rows(contaVisibili - 1).Cells(5).Value) Then
                        ScriveUndo()

                        CoordP(i - 1).Nome = M_modcoord.txt_nome_punto.Text
                        ' Same comma-to-dot handling as the file import, because Val parses only
                        ' dots.
                        CoordP(i - 1).Cx = Val(M_modcoord.txt_coord_x.Text.Trim.Replace(",", "."))
                        CoordP(i - 1).Cy = Val(M_modcoord.txt_coord_y.Text.Trim.Replace(",", "."))
                        CoordP(i - 1).Cz = Val(M_modcoord.txt_coord_z.Text.Trim.Replace(",", "."))
                        CoordP(i - 1).Info = M_modcoord.txt_info.Text
                        RicalcolaMediaPunti()
                        ScriveInGrigliaPunti()

                        M_modcoord.Close()
                        M_modcoord.Dispose()
                        Exit Sub

                    End If

                    M_modcoord.Close()
                    M_modcoord.Dispose()
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Shows the chosen font's name in lbl_font, drawn in that font at size 10. Fonts that cannot
    ''' be created give a warning.
    ''' </summary>
    Private Sub btn_sel_font_Click(sender As System.Object, e As System.EventArgs) Handles btn_sel_font.Click
        Dim dlgCF As New FontDialog

        Dim risultato As DialogResult = dlgCF.ShowDialog()


        If risultato = DialogResult.OK Then

            Try
                lbl_font.Text = dlgCF.Font.Name
                lbl_font.Font = New Font(dlgCF.Font.Name, "10")
            Catch ex As Exception
                MessageBox.Show(MsgLoader.GetMsg(10306), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If

        dlgCF.Dispose()

    End Sub

    ''' <summary>
    ''' The sea-level and mean-height choices, with the height box, apply only when the sphericity
    ''' correction for distances is on.
    ''' </summary>
    Private Sub CheckBoxSfericitàDistanze_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBoxSfericitàDistanze.CheckedChanged
        RadioButtonLivelloMare.Enabled = (CheckBoxSfericitàDistanze.Checked = True)
        RadioButtonQuotaMedia.Enabled = (CheckBoxSfericitàDistanze.Checked = True)
        TextBoxQuotaMedia.Enabled = (CheckBoxSfericitàDistanze.Checked = True)

    End Sub

    ''' <summary>
    ''' Closes the advanced panel and enables the controls that were disabled while it was open.
    ''' </summary>
    Private Sub btnIndietro_Click(sender As System.Object, e As System.EventArgs) Handles btnIndietro.Click
        PanelAdvanced.Visible = False
        btnAvanti.Enabled = True
        btnAnnulla.Enabled = True
        LibrettoMisureToolStripMenuItem.Enabled = True
        btnSelFile.Enabled = True

    End Sub

    Private Sub PanelSfericità_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles PanelSfericità.Paint

    End Sub

    ''' <summary>
    ''' Converts both tolerance values when the angle unit changes, so they keep the same amount in
    ''' the new unit. Noclick suppresses this while the list is set from code.
    ''' </summary>
    Private Sub listRappresentazioneAngolare_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles listRappresentazioneAngolare.SelectedIndexChanged
        If Noclick = True Then Exit Sub

        Dim lungoSec As String, lungoLV As String, Unita As String
        Dim V1, V2 As Double
        RappresentazioneAngolare = listRappresentazioneAngolare.Text
        ' Selecting the unit already in use does nothing, so the values are not converted twice.
        If RappresentazioneAngolare = RappresentazioneAngolarePrecedente Then Exit Sub
        Unita = ""
        Try
            V1 = Val(Replace(TextBoxTolleranzaLO.Text, ",", "."))
            V2 = Val(Replace(TextBoxTolleranzaLV.Text, ",", "."))
        Catch ex As Exception

        End Try
        lungoSec = Dec_LO
        lungoLV = Dec_LV

        If RappresentazioneAngolare = listRappresentazioneAngolare.Items(0) Then
            Unita = "(g)"
            ' Divides by 3240 when moving to the first unit, labelled "(g)": 32.4 becomes 0.01.
            ' The other branch multiplies by 3240 and labels the values in seconds.
            V1 = (V1 / (100 * 90 * 36)) * 100
            V2 = (V2 / (100 * 90 * 36)) * 100
            ComeRappresento = 0

            lungoSec = Dec_LO
            lungoLV = Dec_LV
        Else
            Unita = "("")"
            V1 = V1 * 60 * 60 * 90 / 100
            V2 = V2 * 60 * 60 * 90 / 100
            ComeRappresento = 1

            ' In seconds, both tolerances use the Dec_Sec number of decimals instead of the
            ' per-tolerance settings.
            lungoSec = Dec_Sec
            lungoLV = Dec_Sec

        End If
        lblTollLO.Text = MsgLoader.GetMsg(40068) + " " & Unita
        lblTollLV.Text = MsgLoader.GetMsg(40069) + " " & Unita
        TextBoxTolleranzaLO.Text = MyOutFormat(V1, lungoSec, 0)
        TextBoxTolleranzaLV.Text = MyOutFormat(V2, lungoLV, 0)

        ' Remembering the unit now shown makes the next change convert from the right starting
        ' unit.
        RappresentazioneAngolarePrecedente = RappresentazioneAngolare
    End Sub


    Private Sub LibrettoMisureToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LibrettoMisureToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Imports a job through USBConnection.UsbClass for the given device and shows the resulting
    ''' file name. FileLavoro is returned by reference and cleared first, so any exception leaves it
    ''' empty.
    ''' </summary>
    Public Sub USBtest(ByVal Periferica As String, ByRef FileLavoro As String)


        Try
            FileLavoro = ""
            Dim objUSB As New USBConnection.UsbClass
            objUSB.CartellaLavoroAttuale = CartellaLavoroAttuale

            objUSB.TipoImportazione = Periferica

            objUSB.CartellaFoto = CartellaFoto
            objUSB.CartellaDB = CartellaDB

            objUSB.usb(Periferica, FileLavoro)
            txt_file.Text = FileLavoro

            ' The import may change the job folder, so the form takes the object's value
            ' afterward.
            CartellaLavoroAttuale = objUSB.CartellaLavoroAttuale

            objUSB.Dispose()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Closes the out-of-tolerance panel and enables again the controls that opening it disabled.
    ''' </summary>
    Private Sub btnEsceFT_Click(sender As System.Object, e As System.EventArgs) Handles btnEsceFT.Click

        btnAvanti.Enabled = True
        btnAnnulla.Enabled = True
        btnSelFile.Enabled = True
        PictureBoxUndo.Enabled = True
        PanelMisureFuoriTolleranza.Visible = False
        btn_fuoriTolleranza.Enabled = True


    End Sub

    ''' <summary>
    ''' Fills the list with one line per out-of-tolerance reading and shows the panel. Navigation,
    ''' undo and file selection are disabled while the panel is open.
    ''' </summary>
    Private Sub btn_fuoriTolleranza_Click(sender As System.Object, e As System.EventArgs) Handles btn_fuoriTolleranza.Click

        btnAvanti.Enabled = False
        btnAnnulla.Enabled = False
        btnSelFile.Enabled = False
        PictureBoxUndo.Enabled = False
        ListBoxElencoFuoritolleranza.Items.Clear()
        Dim varStr As String

        For ii As Integer = 1 To contaFt
            varStr = LettureFuoriTolleranza(ii - 1).Stazione & " "
            ' An order number of 0 is replaced by blanks, so the padded columns stay aligned.
            If LettureFuoriTolleranza(ii - 1).NumeroOrdine = 0 Then
                varStr += "  "
            Else
                varStr += "(" + LettureFuoriTolleranza(ii - 1).NumeroOrdine.ToString + ")"
            End If

            varStr = MsgLoader.GetMsg(1557) & " " + varStr.PadRight(10) + " " + MsgLoader.GetMsg(10549) & " " & LettureFuoriTolleranza(ii - 1).Punto.PadRight(10) & " "

            ' TipoMisura 0 and 1 each get their own description. Any other value leaves the line
            ' without a measure type.
            Select Case LettureFuoriTolleranza(ii - 1).TipoMisura
                Case 0
                    varStr += MsgLoader.GetMsg(40083) + "/" + MsgLoader.GetMsg(40084)
                Case 1
                    varStr += MsgLoader.GetMsg(40258)
            End Select

            ListBoxElencoFuoritolleranza.Items.Add(varStr)
        Next ii
        PanelMisureFuoriTolleranza.Visible = True
        PanelMisureFuoriTolleranza.BringToFront()
        btn_fuoriTolleranza.Enabled = False


    End Sub

    ''' <summary>
    ''' Scrolls the measurement grid to the selected out-of-tolerance reading, then closes the
    ''' panel. With no selection, nothing happens and the panel stays open.
    ''' </summary>
    Private Sub btnConfermaRicerca_Click(sender As System.Object, e As System.EventArgs) Handles btnConfermaRicerca.Click
        Dim vIndex As Integer
        vIndex = ListBoxElencoFuoritolleranza.SelectedIndex
        If vIndex >= 0 Then
            Dim indstaz As Integer = LettureFuoriTolleranza(vIndex).IndStazione
            Dim IndPunto As Integer = LettureFuoriTolleranza(vIndex).IndPunto
            Me.Cursor = Cursors.WaitCursor
            Try
                For riga = 1 To DataGridViewMisure.Rows.Count
                    ' The station's first grid row is found through IndGriglia, and the point
                    ' offset is added to it. Example: a station starting at row 5 with IndPunto 2
                    ' gives row 7, and the grid scrolls to index 4, two rows above the target.
                    If IndGriglia(riga - 1).stazione = indstaz Then
                        Dim nuovariga As Integer = riga + IndPunto
                        If nuovariga <= DataGridViewMisure.Rows.Count Then
                            ' Near the top, the value is raised to 3 so the scroll index never
                            ' goes below 0.
                            If nuovariga - 3 < 0 Then nuovariga = 3
                            DataGridViewMisure.FirstDisplayedScrollingRowIndex = (nuovariga - 3)
                            Exit For
                        End If

                    End If
                Next
            Catch ex As Exception

            End Try

            btnAvanti.Enabled = True
            btnAnnulla.Enabled = True
            btnSelFile.Enabled = True
            PictureBoxUndo.Enabled = True
            PanelMisureFuoriTolleranza.Visible = False
            btn_fuoriTolleranza.Enabled = True
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Scrolls the measurement grid to the first row of the station chosen in the combo box.
    ''' </summary>
    Private Sub cmb_stazioni_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmb_stazioni.SelectedIndexChanged

        If cmb_stazioni.Text.Trim = "" Then Exit Sub

        ' The combo index is zero-based, so 1 is added before it is compared with IndGriglia
        ' station numbers.
        Dim selectedindex As Integer = cmb_stazioni.SelectedIndex + 1


        For i = 1 To DataGridViewMisure.Rows.Count
            Try
                If IndGriglia(i - 1).stazione = selectedindex Then

                    Dim riga As Integer = i
                    If riga <= DataGridViewMisure.Rows.Count Then
                        If riga - 1 < 0 Then riga = 1
                        DataGridViewMisure.FirstDisplayedScrollingRowIndex = (riga - 1)
                        Exit For
                    End If
                End If
            Catch ex As Exception
                ' An index error ends the search and leaves the grid where it was.
                Exit For
            End Try

        Next

    End Sub

    ''' <summary>
    ''' Fills boxPoint with each distinct station name and measured point name, in order of first
    ''' appearance. Each name is added once; the search runs from the end of the list.
    ''' </summary>
    Sub RiempieBoxPoint()
        '*** punti di stazione

        boxPoint.Clear()

        Dim boxstaz As String
        Dim trovato As Boolean
        For i = 1 To FieldBook.Length
            boxstaz = FieldBook(i - 1).NomeStazione
            trovato = False
            For k = boxPoint.Count To 1 Step -1
                If boxPoint(k - 1) = boxstaz Then
                    trovato = True
                    Exit For
                End If
            Next
            If trovato = False Then
                boxPoint.Add(boxstaz)
            End If

            '*** punti in battuta
            For k = 1 To If(FieldBook(i - 1).NomePunto Is Nothing, 0, FieldBook(i - 1).NomePunto.Length)
                boxstaz = FieldBook(i - 1).NomePunto(k - 1)
                trovato = False
                For ppp = boxPoint.Count To 1 Step -1
                    If boxPoint(ppp - 1) = boxstaz Then
                        trovato = True
                        Exit For
                    End If
                Next
                If trovato = False Then
                    boxPoint.Add(boxstaz)
                End If
            Next
        Next

    End Sub

End Class
