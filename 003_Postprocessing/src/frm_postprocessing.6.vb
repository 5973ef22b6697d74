' Runs GNSS post-processing for the ticked rover points. For each ticked rover RINEX observation
' file, it looks for epochs inside each ticked point's GPS week and second window. It then either
' writes that span to a per-point RINEX file with a rewritten header or hands over the whole file,
' and runs rnx2rtkp against the base observation and the ticked navigation files. Each solver
' output is parsed, retried with a lower ratio threshold when the exit rules allow, and stored in
' the shared PostProcessPoint array and the results and coordinates grids. At the end it calls
' TrasformaCoordinate when AccessoSistema is set, counts points per solution status into the
' summary grid and shows tab 4. All working state is form-level, chiefly the grids,
' PostProcessPoint, AzioneCalcolo, ProceduraTerminata, PuntoSelezionato, ContaND and the
' configuration line arrays.
Imports AppShared
Imports RefSystemDatum
Imports RefSystemDatum.Geodesia
Imports System.IO

Partial Public Class frm_postprocessing
    Inherits Form

    ''' <summary>
    ''' StartNumero and EndNumero are 1-based row numbers into DataGridViewPunti and
    ''' PostProcessPoint, and they limit which points can be matched to epochs. AzioneCalcolo picks
    ''' the mode. Mode 0 recomputes every ticked point into cleared grids. Mode 1 recomputes one
    ''' point into the existing row RigaSelezionata. Mode 2 recomputes only points whose last result
    ''' failed.
    ''' </summary>
    Sub CalcoloPostprocessamento(ByVal StartNumero As Integer, ByVal EndNumero As Integer)

        ' Three preconditions are checked in turn before anything is cleared or opened: at least
        ' one log, a non-empty base grid and one usable navigation file. Each failure shows its
        ' message and switches to tab 1, where these inputs are set.
        If NumeroFileLog = 0 Then
            MessageBox.Show(MsgLoader.GetMsg(63017), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TabProcessing.SelectedIndex = 1
            Exit Sub
        End If
        If DataGridViewBase.RowCount = 0 Then
            MessageBox.Show(MsgLoader.GetMsg(63018), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TabProcessing.SelectedIndex = 1
            Exit Sub
        End If

        ' A navigation row counts only when its check box in cell 0 is ticked and cell 1 holds a
        ' file path; the same two conditions later pick the files passed to the solver.
        Dim ContaSat As Integer = 0
        For i As Integer = 1 To DataGridViewNavigazione.Rows.Count
            If DataGridViewNavigazione.Rows(i - 1).Cells(0).Value = True Then
                If Not DataGridViewNavigazione.Rows(i - 1).Cells(1).Value = "" Then
                    ContaSat = ContaSat + 1
                End If
            End If
        Next
        If ContaSat = 0 Then
            MessageBox.Show(MsgLoader.GetMsg(63019), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TabProcessing.SelectedIndex = 1
            Exit Sub
        End If

        ' PuntoSelezionato is saved and restored around the tab switch so that anything the tab
        ' change does to it is undone. It later decides whether result rows are added or
        ' overwritten.
        Dim PuntoDaSelezionare As Integer = PuntoSelezionato
        If TabProcessing.TabIndex <> 0 Then
            TabProcessing.TabIndex = 0
            TabProcessing.SelectTab(0)
        End If
        PuntoSelezionato = PuntoDaSelezionare

        ' Only a full run (AzioneCalcolo 0) after a completed run asks for confirmation, because
        ' that mode clears the existing results; answering No leaves every grid untouched.
        If AzioneCalcolo = 0 Then
            If ProceduraTerminata = True Then
                If MessageBox.Show(MsgLoader.GetMsg(63020), MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Exit Sub
                End If
            End If
        End If

        ' ContaRisultati counts result rows already used and is incremented before each row is
        ' written, so the row written is ContaRisultati - 1. In mode 1, starting at
        ' RigaSelezionata makes the single result land on zero-based row RigaSelezionata; for
        ' example, RigaSelezionata 4 writes row index 4.
        Dim ContaRisultati As Integer
        Select Case AzioneCalcolo
            Case 0
                ' A full run clears both result grids, so rows are then added afresh from index 0.
                DataGridViewRisultati.Rows.Clear()
                DataGridViewCoordinates.Rows.Clear()
                ContaRisultati = 0
            Case 1
                ContaRisultati = RigaSelezionata
            ' Mode 2 also starts at zero, but ContaRisultati is advanced for each still-valid
            ' point skipped over, so each recomputed point lands on its existing row.
            Case 2
                ContaRisultati = 0
        End Select

        Dim RigaDaEseguire As String = ""

        ' The progress window is shown modeless and DoEvents lets it paint before the long loop
        ' starts. It stays open until the normal end or an interruption closes it.
        Dim FormVisualizza As New ThEditor.frm_prog()
        FormVisualizza.Label5.Text = "  " & MsgLoader.GetMsg(63010) & " "
        FormVisualizza.Show(Me)
        FormVisualizza.Refresh()
        FormVisualizza.Focus()
        Application.DoEvents()

        ' ProceduraTerminata is set back to True only at the normal end, so an interrupted run
        ' leaves it False and the next full run skips the overwrite prompt.
        ProceduraTerminata = False

        ' ContaPuntiDaCalcolare is the number of points this run must produce, and reaching it
        ' stops both the epoch loop and the file loop. Mode 0 counts ticked point rows from 1 to
        ' EndNumero, mode 1 expects one point, and mode 2 expects ContaND, the failed-point count
        ' left by the tally at the end of the previous run.
        Dim ContaPuntiDaCalcolare As Integer = 0
        Select Case AzioneCalcolo
            Case 0
                For ncntr As Integer = 1 To EndNumero
                    If DataGridViewPunti.Rows(ncntr - 1).Cells(0).Value Then
                        ContaPuntiDaCalcolare = ContaPuntiDaCalcolare + 1
                    End If
                Next
            Case 1
                ContaPuntiDaCalcolare = 1
            Case 2
                ContaPuntiDaCalcolare = ContaND
        End Select

        ' The bar's maximum is EndNumero while its value grows by one per opened point, so the bar
        ' fills completely only when that many points are processed.
        FormVisualizza.ProgBar.Minimum = 0
        FormVisualizza.ProgBar.Maximum = EndNumero


        Dim input As String
        ' VettoreRINEX2 holds the header lines of the current rover file; it is refilled for each
        ' file and reused to build each per-point header.
        Dim VettoreRINEX2() As String = Nothing
        Dim LineeRINEX2 As Integer = 0
        Dim UnitaInElaborazione As Integer = 0
        ' These calendar fields serve three uses: parsed epoch values, input to
        ' Geodesia.TrasformaTOC, and output of Geodesia.CalcolaData when header times are
        ' rewritten.
        Dim Anno, Mese, Giorno, Ore, Minuti As Integer
        ' After each conversion Secondi is overwritten with the seconds of the GPS week, so window
        ' tests against StartSeconds and EndSeconds compare seconds of week.
        Dim Secondi, WSeconds As Double
        Dim Settimana As Integer
        Dim NumeroPunto As Integer

        ' Both configuration files are opened by a relative name, so they are looked up in the
        ' process's current directory. Their lines are loaded into the form-level arrays
        ' ListaStaticConf and ListaKinematicConf before any solver run, and either file missing
        ' stops the run.
        Dim FileStaticConf As String
        FileStaticConf = "Static.Conf"
        RigheStaticConf = 0
        ListaStaticConf = Nothing

        If Not File.Exists(FileStaticConf) Then
            MessageBox.Show(MsgLoader.GetMsg(63021) & " " & DataGridViewLog.Rows(CtRinex - 1).Cells(1).Value, MsgLoader.GetMsg(452), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim objReaderS As StreamReader = New StreamReader(FileStaticConf)
        Do While objReaderS.EndOfStream = False
            input = objReaderS.ReadLine()
            RigheStaticConf = RigheStaticConf + 1
            ' The array grows by one slot per line with ReDim Preserve, so after the loop its
            ' length equals RigheStaticConf; an empty file leaves the array Nothing and the count
            ' 0.
            ReDim Preserve ListaStaticConf(0 To RigheStaticConf - 1)
            ListaStaticConf(RigheStaticConf - 1) = input
        Loop
        objReaderS.Close()
        objReaderS.Dispose()


        Dim FileKinematicConf As String
        FileKinematicConf = "Kinematic.Conf"
        RigheKinematicConf = 0
        ListaKinematicConf = Nothing

        If Not File.Exists(FileKinematicConf) Then
            MessageBox.Show(MsgLoader.GetMsg(63021) & " " & DataGridViewLog.Rows(CtRinex - 1).Cells(1).Value, MsgLoader.GetMsg(452), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The same reader variable is reused for the kinematic file after the static one was
        ' closed; this file is required even when the run is static.
        objReaderS = New StreamReader(FileKinematicConf)
        Do While objReaderS.EndOfStream = False

            input = objReaderS.ReadLine()
            RigheKinematicConf = RigheKinematicConf + 1
            ReDim Preserve ListaKinematicConf(0 To RigheKinematicConf - 1)
            ListaKinematicConf(RigheKinematicConf - 1) = input
        Loop
        objReaderS.Close()
        objReaderS.Dispose()


        ' MinimoRapporto is the working ratio threshold handed to PreparaConfigurazioni; it
        ' restarts from MinRatio for each point and drops by 0.1 per retry.
        Dim MinimoRapporto As Double

        getValori() 'Legge tutte le variabili globali globali dalle impostazioni utente

        ' The one-file-per-point setting is read once here. It decides which observation file the
        ' solver receives and how many points one rover file can yield.
        UnFilePerPunto = chk_unfileperpunto.Checked
        ' InterrompeCalcolo is reset before the loops. Both line loops check it before each read,
        ' and when it is True they close the progress window, restore the buttons, close the
        ' streams and leave the method.
        InterrompeCalcolo = False

        ' CtRinex is the number of log rows. Each ticked row's observation file is RinexOutput(i -
        ' 1), which shares the grid row's zero-based index.
        For i As Integer = 1 To CtRinex

            If DataGridViewLog.Rows(i - 1).Cells(0).Value = True Then

                Dim objReaderRINEX2 As StreamReader
                objReaderRINEX2 = New StreamReader(RinexOutput(i - 1))

                LineeRINEX2 = 0
                Dim PersonalizzazioneHead As Boolean = False
                Dim NomeAnt As String = ""
                ' The header is read line by line into VettoreRINEX2, and the reader is left just
                ' after END OF HEADER, so the epoch loop below starts from the first observation
                ' record.
                Do While objReaderRINEX2.EndOfStream = False
                    input = objReaderRINEX2.ReadLine()
                    LineeRINEX2 = LineeRINEX2 + 1
                    ReDim Preserve VettoreRINEX2(0 To LineeRINEX2 - 1)
                    VettoreRINEX2(LineeRINEX2 - 1) = input
                    If input.Trim.EndsWith("ANT # / TYPE") Then
                        ' The antenna name is taken from columns 21 to 36 of the ANT # / TYPE
                        ' record and later passed to PreparaConfigurazioni; a header with no such
                        ' record passes an empty name.
                        NomeAnt = Mid(input, 21, 16).Trim
                    End If
                    If input.Trim.EndsWith("END OF HEADER") Then
                        PersonalizzazioneHead = True
                        Exit Do
                    End If
                Loop

                ' A file with no END OF HEADER aborts the whole run, not just this file, and
                ' results from files processed earlier stay in the grids.
                If PersonalizzazioneHead = False Then
                    FormVisualizza.Close()
                    FormVisualizza.Dispose()
                    objReaderRINEX2.Close()
                    objReaderRINEX2.Dispose()
                    MessageBox.Show(MsgLoader.GetMsg(63006) & " " & DataGridViewLog.Rows(i - 1).Cells(1).Value, MsgLoader.GetMsg(452), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' NewVertex, StringaCenter and objWriterBase are per file; objWriterBase stays
                ' Nothing in one-file-per-point mode because no copy is written.
                Dim NewVertex As Boolean = False
                Dim StringaCenter As String = ""
                Dim objWriterBase As StreamWriter
                objWriterBase = Nothing

                ' Cancel and Next are disabled and the interrupt button is shown while files are
                ' processed; the interruption exits and the normal end put them back.
                btnAnnulla.Enabled = False
                btnAvanti.Enabled = False
                btnInterrompe.Visible = True
                Application.DoEvents()

                ' The outer epoch loop reads lines until an epoch record ('>' in column 1) falls
                ' inside a ticked point's window; that line becomes StringaCenter and opens the
                ' point.
                Do While objReaderRINEX2.EndOfStream = False

                    If InterrompeCalcolo = True Then
                        FormVisualizza.Close()
                        FormVisualizza.Dispose()
                        btnAnnulla.Enabled = True
                        btnAvanti.Enabled = True
                        btnInterrompe.Visible = False
                        ' Close on a writer that is still Nothing raises an exception, and the
                        ' empty Catch absorbs it so the exit still finishes; the reader is closed
                        ' first, before that can happen.
                        Try
                            objReaderRINEX2.Close()
                            objReaderRINEX2.Dispose()
                            objWriterBase.Close()
                            objWriterBase.Dispose()
                        Catch ex As Exception

                        End Try
                        Exit Sub
                    End If

                    input = objReaderRINEX2.ReadLine()
                    ' Epoch records with these two fixed prefixes and lines carrying the marker,
                    ' antenna-delta or approximate-position labels are blanked. Here that stops
                    ' them from opening a point, and the same filter in the copy loop keeps their
                    ' text out of the point's file.
                    If input.StartsWith(">                              3  5") Then
                        input = ""
                    End If
                    If input.StartsWith(">                              2  1") Then
                        input = ""
                    End If
                    If InStr(input, "MARKER NAME") <> 0 Then
                        input = ""
                    End If
                    If InStr(input, "MARKER NUMBER") <> 0 Then
                        input = ""
                    End If
                    If InStr(input, "MARKER TYPE") <> 0 Then
                        input = ""
                    End If
                    If InStr(input, "ANTENNA: DELTA H/E/N") <> 0 Then
                        input = ""
                    End If
                    If InStr(input, "APPROX POSITION XYZ") <> 0 Then
                        input = ""
                    End If

                    ' Only an epoch record can open a point. Its line is kept in StringaCenter so
                    ' it can be written as the first epoch of the point's file, after the header.
                    If Mid(input, 1, 1) = ">" Then

                        StringaCenter = input

                        ' estrai splits the line on spaces into StrEstr and returns the token
                        ' count. Repeated spaces give empty tokens, which are skipped, and K
                        ' starts at 2 so the leading '>' token is not read. The first six
                        ' non-empty tokens are year, month, day, hour, minute and seconds, with a
                        ' comma in seconds turned into a dot for Val.
                        Dim Ca As Int16 = estrai(" ", StringaCenter)
                        Dim ContaS As Integer = 0
                        For K As Integer = 2 To Ca
                            If Not StrEstr(K - 1) = "" Then
                                ContaS = ContaS + 1
                                If ContaS = 1 Then
                                    Anno = Val(StrEstr(K - 1))
                                End If
                                If ContaS = 2 Then
                                    Mese = Val(StrEstr(K - 1))
                                End If
                                If ContaS = 3 Then
                                    Giorno = Val(StrEstr(K - 1))
                                End If
                                If ContaS = 4 Then
                                    Ore = Val(StrEstr(K - 1))
                                End If
                                If ContaS = 5 Then
                                    Minuti = Val(StrEstr(K - 1))
                                End If
                                If ContaS = 6 Then
                                    Secondi = Val(StrEstr(K - 1).Replace(",", "."))
                                    Exit For
                                End If
                            End If
                        Next
                        ' Converts the calendar epoch into a GPS week (Settimana) and seconds of
                        ' week (WSeconds), which the window tests below use.
                        Geodesia.TrasformaTOC(Anno, Mese, Giorno, Ore, Minuti, Secondi, Settimana, WSeconds)
                        Secondi = WSeconds
                        ' NewVertex is cleared on every epoch record, so a point opens only on an
                        ' epoch that matches a window.
                        NewVertex = False

                        Select Case AzioneCalcolo

                            ' Modes 0 and 1 take the first ticked point in StartNumero..EndNumero
                            ' whose window holds the epoch. Week and seconds are tested
                            ' separately, each against its own start and end bound.
                            Case 0, 1

                                For NPunto As Integer = StartNumero To EndNumero
                                    If DataGridViewPunti.Rows(NPunto - 1).Cells(0).Value Then

                                        If Settimana >= PostProcessPoint(NPunto - 1).StartWeek And Settimana <= PostProcessPoint(NPunto - 1).EndWeek Then
                                            If Secondi >= PostProcessPoint(NPunto - 1).StartSeconds And Secondi <= PostProcessPoint(NPunto - 1).EndSeconds Then
                                                NumeroPunto = NPunto
                                                NewVertex = True
                                                Exit For
                                            End If
                                        End If

                                    End If
                                Next

                            ' Mode 2 opens only points whose previous result failed (Valido 2).
                            ' For any other matching point, the reader skips ahead by that point's
                            ' epoch count from cell 5 of the points grid, rounded half up, and the
                            ' row counter advances. For example, a cell value of 12.6 gives
                            ' Int(13.1) = 13 epoch records skipped.
                            Case 2

                                For NPunto As Integer = StartNumero To EndNumero
                                    If DataGridViewPunti.Rows(NPunto - 1).Cells(0).Value Then

                                        If Settimana >= PostProcessPoint(NPunto - 1).StartWeek And Settimana <= PostProcessPoint(NPunto - 1).EndWeek Then
                                            If Secondi >= PostProcessPoint(NPunto - 1).StartSeconds And Secondi <= PostProcessPoint(NPunto - 1).EndSeconds Then
                                                If PostProcessPoint(NPunto - 1).Valido = 2 Then
                                                    NumeroPunto = NPunto
                                                    NewVertex = True
                                                Else

                                                    Dim Contaj As Integer = 0
                                                    Do While objReaderRINEX2.EndOfStream = False
                                                        If Contaj = Int(Val(DataGridViewPunti.Rows(NPunto - 1).Cells(5).Value) + 0.5) Then
                                                            Exit Do
                                                        End If
                                                        input = objReaderRINEX2.ReadLine().Trim
                                                        If Mid(input, 1, 1) = ">" Then
                                                            Contaj = Contaj + 1
                                                        End If
                                                    Loop

                                                    ContaRisultati = ContaRisultati + 1

                                                End If

                                                ' In mode 2 the first matching point ends the
                                                ' search, whether it was opened or skipped.
                                                Exit For
                                            End If
                                        End If

                                    End If
                                Next

                        End Select
                    End If

                    ' A point was opened; its measured coordinates feed the solver configuration
                    ' and, after the solution, the difference columns.
                    If NewVertex = True Then

                        Dim Punto As String = PostProcessPoint(NumeroPunto - 1).Nome
                        Dim CoordLat As Double = PostProcessPoint(NumeroPunto - 1).Measured.Lat
                        Dim CoordLon As Double = PostProcessPoint(NumeroPunto - 1).Measured.Lon
                        Dim CoordAlt As Double = PostProcessPoint(NumeroPunto - 1).Measured.Alt

                        FormVisualizza.Label5.Text = MsgLoader.GetMsg(10530) & " " & Punto

                        ' UnitaInElaborazione counts opened points across all rover files in this
                        ' run; it drives the progress bar and is compared with
                        ' ContaPuntiDaCalcolare to stop.
                        UnitaInElaborazione = UnitaInElaborazione + 1
                        FormVisualizza.ProgBar.Value = UnitaInElaborazione
                        FormVisualizza.Focus()
                        FormVisualizza.Refresh()
                        Application.DoEvents()

                        Dim StringaNuovaRinex As String

                        ' With one file per point, the whole rover file goes to the solver
                        ' unchanged and no copy is made. Otherwise the point's epochs are copied
                        ' to a temporary RINEX file named from the file index and point name,
                        ' overwriting any earlier copy.
                        If UnFilePerPunto Then

                            StringaNuovaRinex = RinexOutput(i - 1)

                        Else

                            StringaNuovaRinex = Path.Combine(ThpTempDir, "RinexOut_" & i.ToString & "_Point_" & Punto & ".obs")
                            objWriterBase = New StreamWriter(StringaNuovaRinex, False)

                            ' Lines come from VettoreRINEX2, the stored header, so the labels that
                            ' the epoch filter blanks are still found here and replaced with this
                            ' point's values.
                            For k As Integer = 1 To LineeRINEX2

                                input = VettoreRINEX2(k - 1)
                                If input.Trim.EndsWith("MARKER NAME") Then
                                    ' The point name overwrites the first Len(Punto) characters
                                    ' and the rest of the line, label included, is kept; for
                                    ' example, a name of length 2 replaces only the first two
                                    ' columns.
                                    input = Punto & Mid(input, Len(Punto) + 1)
                                End If
                                If input.Trim.EndsWith("APPROX POSITION XYZ") Then
                                    ' Each coordinate is formatted to four decimals and
                                    ' right-aligned in 14 columns, so the three fields fill the 42
                                    ' columns before the label.
                                    input = MyOutFormat(PostProcessPoint(NumeroPunto - 1).Geocentrica.x, "0.0000", 0).PadLeft(14, " ") & _
                                    MyOutFormat(PostProcessPoint(NumeroPunto - 1).Geocentrica.y, "0.0000", 0).PadLeft(14, " ") & _
                                    MyOutFormat(PostProcessPoint(NumeroPunto - 1).Geocentrica.z, "0.0000", 0).PadLeft(14, " ") & _
                                    "                  APPROX POSITION XYZ"
                                End If
                                If input.Trim.EndsWith("ANTENNA: DELTA H/E/N") Then
                                    ' The height field is Hp plus CentroFase, folding the
                                    ' phase-centre offset into delta H; the east and north offsets
                                    ' are written as zero.
                                    input = MyOutFormat(PostProcessPoint(NumeroPunto - 1).Hp + PostProcessPoint(NumeroPunto - 1).CentroFase, "0.0000", 0).PadLeft(14, " ") & "        0.0000        0.0000                  ANTENNA: DELTA H/E/N"
                                End If
                                If input.Trim.EndsWith("TIME OF FIRST OBS") Then
                                    ' CalcolaData turns the point's start week and seconds into
                                    ' calendar fields, overwriting Anno to Secondi. Each field is
                                    ' right-aligned in 6 columns, with month to minute zero-padded
                                    ' to two digits (month 3 becomes '    03'), and seconds take
                                    ' 13 columns with seven decimals.
                                    Geodesia.CalcolaData(PostProcessPoint(NumeroPunto - 1).StartWeek, PostProcessPoint(NumeroPunto - 1).StartSeconds, Anno, Mese, Giorno, Ore, Minuti, Secondi)
                                    input = Anno.ToString.PadLeft(6, " ")
                                    input = input & Mese.ToString.PadLeft(2, "0").PadLeft(6, " ")
                                    input = input & Giorno.ToString.PadLeft(2, "0").PadLeft(6, " ")
                                    input = input & Ore.ToString.PadLeft(2, "0").PadLeft(6, " ")
                                    input = input & Minuti.ToString.PadLeft(2, "0").PadLeft(6, " ")
                                    input = input & MyOutFormat(Secondi, "0.0000000", 0).PadLeft(13, " ")
                                    input = input & "     GPS         TIME OF FIRST OBS"
                                End If
                                If input.Trim.EndsWith("TIME OF LAST OBS") Then
                                    ' Same layout as the first-observation record, built from the
                                    ' point's end week and end seconds.
                                    Geodesia.CalcolaData(PostProcessPoint(NumeroPunto - 1).EndWeek, PostProcessPoint(NumeroPunto - 1).EndSeconds, Anno, Mese, Giorno, Ore, Minuti, Secondi)
                                    input = Anno.ToString.PadLeft(6, " ")
                                    input = input & Mese.ToString.PadLeft(2, "0").PadLeft(6, " ")
                                    input = input & Giorno.ToString.PadLeft(2, "0").PadLeft(6, " ")
                                    input = input & Ore.ToString.PadLeft(2, "0").PadLeft(6, " ")
                                    input = input & Minuti.ToString.PadLeft(2, "0").PadLeft(6, " ")
                                    input = input & MyOutFormat(Secondi, "0.0000000", 0).PadLeft(13, " ")
                                    input = input & "     GPS         TIME OF LAST OBS"
                                End If
                                objWriterBase.WriteLine(input)
                            Next
                            ' The epoch line that opened the point is written right after the
                            ' header, because the reader has already moved past it.
                            objWriterBase.WriteLine(StringaCenter)

                            ' The inner copy loop copies observation lines until an epoch record
                            ' past the point's end bound is read; that record is not written, and
                            ' end of file also ends the copy.
                            Do While objReaderRINEX2.EndOfStream = False

                                If InterrompeCalcolo = True Then
                                    FormVisualizza.Close()
                                    FormVisualizza.Dispose()
                                    btnAnnulla.Enabled = True
                                    btnAvanti.Enabled = True
                                    btnInterrompe.Visible = False
                                    Try
                                        objReaderRINEX2.Close()
                                        objReaderRINEX2.Dispose()
                                        objWriterBase.Close()
                                        objWriterBase.Dispose()
                                    Catch ex As Exception

                                    End Try
                                    Exit Sub
                                End If

                                input = objReaderRINEX2.ReadLine()
                                If input.StartsWith(">                              3  5") Then
                                    input = ""
                                End If
                                If input.StartsWith(">                              2  1") Then
                                    input = ""
                                End If
                                If InStr(input, "MARKER NAME") <> 0 Then
                                    input = ""
                                End If
                                If InStr(input, "MARKER NUMBER") <> 0 Then
                                    input = ""
                                End If
                                If InStr(input, "MARKER TYPE") <> 0 Then
                                    input = ""
                                End If
                                If InStr(input, "ANTENNA: DELTA H/E/N") <> 0 Then
                                    input = ""
                                End If
                                If InStr(input, "APPROX POSITION XYZ") <> 0 Then
                                    input = ""
                                End If
                                ' Only non-empty lines are tested as epoch records, so blanked
                                ' lines can never end the copy.
                                If input <> "" Then

                                    If Mid(input, 1, 1) = ">" Then

                                        Dim Ca As Int16 = estrai(" ", input)
                                        Dim ContaS As Integer = 0
                                        For K As Integer = 2 To Ca
                                            If Not StrEstr(K - 1) = "" Then
                                                ContaS = ContaS + 1
                                                If ContaS = 1 Then
                                                    Anno = Val(StrEstr(K - 1))
                                                End If
                                                If ContaS = 2 Then
                                                    Mese = Val(StrEstr(K - 1))
                                                End If
                                                If ContaS = 3 Then
                                                    Giorno = Val(StrEstr(K - 1))
                                                End If
                                                If ContaS = 4 Then
                                                    Ore = Val(StrEstr(K - 1))
                                                End If
                                                If ContaS = 5 Then
                                                    Minuti = Val(StrEstr(K - 1))
                                                End If
                                                If ContaS = 6 Then
                                                    Secondi = Val(StrEstr(K - 1).Replace(",", "."))
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                        Geodesia.TrasformaTOC(Anno, Mese, Giorno, Ore, Minuti, Secondi, Settimana, WSeconds)
                                        Secondi = WSeconds

                                        ' The end test joins week and seconds: a later week, or
                                        ' the end week with seconds past EndSeconds. For example,
                                        ' EndWeek 2150 with EndSeconds 3600 stops at week 2150,
                                        ' second 3601, but not at 3600.
                                        If Settimana > PostProcessPoint(NumeroPunto - 1).EndWeek OrElse (Settimana = PostProcessPoint(NumeroPunto - 1).EndWeek AndAlso Secondi > PostProcessPoint(NumeroPunto - 1).EndSeconds) Then
                                            Exit Do
                                        End If

                                    End If

                                End If

                                objWriterBase.WriteLine(input)

                            Loop

                            ' The temporary file is closed here so the solver reads a complete
                            ' file.
                            NewVertex = False


                            objWriterBase.Close()
                            objWriterBase.Dispose()

                        End If

                        ' The Ris set holds the current pass's parsed solution, and the Risp set
                        ' holds the kept earlier pass, restored when a later pass is not better.
                        Dim SoluzioneValida As Boolean = False
                        Dim StrCord As String
                        Dim StrCoordLat As String, StrCoordLon As String
                        Dim ContaConf As Integer = 0

                        Dim CoordLatR As Double
                        Dim CoordLonR As Double
                        Dim CoordAltR As Double
                        Dim StatoRis As String
                        Dim NumeroSatRis As Integer
                        Dim StdDevNRis As Double
                        Dim StdDevERis As Double
                        Dim StdDevQRis As Double
                        Dim StdDevNERis As Double
                        Dim StdDevEQRis As Double
                        Dim StdDevNQRis As Double

                        Dim TestRis As String = ""

                        Dim CoordLatRisp As Double
                        Dim CoordLonRisp As Double
                        Dim CoordAltRisp As Double
                        Dim StatoRisp As String
                        Dim NumeroSatRisp As Integer
                        Dim StdDevNRisp As Double
                        Dim StdDevERisp As Double
                        Dim StdDevQRisp As Double
                        Dim StdDevNERisp As Double
                        Dim StdDevEQRisp As Double
                        Dim StdDevNQRisp As Double

                        Dim SommaValRis As Double
                        Dim SommaValRis1 As Double

                        Dim TestPerfomance As Integer

                        ' Fixed backup path for the output file of the kept pass; all points share
                        ' it and it is replaced on each pass that is kept.
                        Dim FileStdOut As String = ThpTempDir & "\Result_tempora.txt"

                        ContaConf = 0
                        StatoRis = ""
                        MinimoRapporto = MinRatio
                        ' Each pass writes a configuration with the current MinimoRapporto, runs
                        ' rnx2rtkp, parses its output and then either stops or lowers the ratio by
                        ' 0.1.
                        Do

                            ' StringaCenter is reused as the configuration file path; its epoch
                            ' text is no longer needed once the point's file exists.
                            StringaCenter = Path.Combine(ThpTempDir, "Conf_" & i.ToString & "_Point_" & Punto & ".txt")
                            PreparaConfigurazioni(StringaCenter, NumeroPunto, CoordLat, CoordLon, CoordAlt, NomeAnt, MinimoRapporto)
                            ' Command layout: -k with the configuration file, then the rover
                            ' observation file, the base observation RinexBaseObs, the quoted
                            ' navigation files, and finally -o with the output file.
                            RigaDaEseguire = "rnx2rtkp -k """ & StringaCenter & """ """ & StringaNuovaRinex & """ """ & RinexBaseObs & """ "

                            StrCord = ""
                            For ContaD As Integer = 1 To DataGridViewNavigazione.Rows.Count
                                If DataGridViewNavigazione.Rows(ContaD - 1).Cells(0).Value = True Then
                                    If Not DataGridViewNavigazione.Rows(ContaD - 1).Cells(1).Value = "" Then
                                        StrCord = StrCord & """" & DataGridViewNavigazione.Rows(ContaD - 1).Cells(1).Value & """ "
                                    End If
                                End If
                            Next

                            SoluzioneValida = True
                            Dim StringaOutput As String = Path.Combine(ThpTempDir, "Result_" & Punto & ".txt")
                            ' Any old output is deleted first so that the existence check after
                            ' the run reflects only this pass.
                            If File.Exists(StringaOutput) Then
                                File.Delete(StringaOutput)
                            End If

                            RigaDaEseguire = RigaDaEseguire & StrCord.Trim & " -o """ & StringaOutput & """ -y 2 "
                            ' Shell runs the solver hidden and waits for it to exit, so the output
                            ' file is complete before it is read.
                            Shell(RigaDaEseguire, Microsoft.VisualBasic.AppWinStyle.Hide, True)

                            If Not File.Exists(StringaOutput) Then
                                SoluzioneValida = False
                            End If

                            ' All parsed fields are zeroed on each pass because the Kinematic
                            ' branch adds into them.
                            StatoRis = ""
                            CoordLatR = 0
                            CoordLonR = 0
                            CoordAltR = 0
                            StdDevNRis = 0
                            StdDevERis = 0
                            StdDevQRis = 0
                            StdDevNERis = 0
                            StdDevEQRis = 0
                            StdDevNQRis = 0
                            TestRis = ""
                            StrCoordLat = ""
                            StrCoordLon = ""
                            NumeroSatRis = 0

                            Dim objReader5 As StreamReader = Nothing
                            Dim RigaStd As String = ""
                            Dim ContaRigheKin As Integer = 0
                            Dim ValTestPerf As Double
                            Dim ContaRigheStd As Integer = 0

                            ' Any read error, including a missing output file, is caught and marks
                            ' the pass invalid.
                            Try
                                ValTestPerf = 0
                                TestRis = ""
                                objReader5 = New StreamReader(StringaOutput)
                                Do While objReader5.EndOfStream = False
                                    input = objReader5.ReadLine().Trim
                                    If Not input.Trim = "" Then
                                        ' Lines starting with '%' are the solver's header comments
                                        ' and carry no solution. Empty tokens are skipped, so
                                        ' ContaS is the 1-based field number: 3 to 5 are latitude,
                                        ' longitude and height, 6 is the quality flag, 7 the
                                        ' satellite count, and 8 to 13 the standard deviations.
                                        Select Case TipoCalcolo
                                            Case "Stop&Go", "Static"
                                                ' RigaStd ends as the last non-blank line, comment
                                                ' or not, so an output holding only comments leaves
                                                ' a '%' line there and the pass is rejected after
                                                ' the loop.
                                                RigaStd = input
                                                If Not Mid(input, 1, 1) = "%" Then
                                                    ContaRigheStd = ContaRigheStd + 1
                                                    Dim Ca As Int16 = estrai(" ", input)
                                                    Dim ContaS As Integer = 0
                                                    For K As Integer = 1 To Ca
                                                        If Not StrEstr(K - 1) = "" Then
                                                            ContaS = ContaS + 1
                                                            If ContaS = 6 Then
                                                                ' TestPerfomance keeps the quality flag of the last
                                                                ' data row and TestRis keeps the last row with flag
                                                                ' 1. Field 15 is rounded half up and summed so that
                                                                ' its mean can be tested after the loop.
                                                                TestPerfomance = Val(StrEstr(K - 1))
                                                                If TestPerfomance = 1 Then
                                                                    TestRis = input
                                                                End If
                                                            End If
                                                            If ContaS = 15 Then
                                                                ValTestPerf = ValTestPerf + Int(Val(StrEstr(K - 1).Replace(",", ".")) + 0.5)
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            Case "Kinematic"
                                                If Not Mid(input, 1, 1) = "%" Then
                                                    Dim Ca As Int16 = estrai(" ", input)
                                                    Dim ContaS As Integer = 0
                                                    For K As Integer = 1 To Ca
                                                        If Not StrEstr(K - 1) = "" Then
                                                            ContaS = ContaS + 1
                                                            If ContaS = 3 Then
                                                                CoordLatR = CoordLatR + Val(StrEstr(K - 1).Replace(",", "."))
                                                                ContaRigheKin = ContaRigheKin + 1
                                                            End If
                                                            If ContaS = 4 Then
                                                                CoordLonR = CoordLonR + Val(StrEstr(K - 1).Replace(",", "."))
                                                            End If
                                                            If ContaS = 5 Then
                                                                CoordAltR = CoordAltR + Val(StrEstr(K - 1).Replace(",", "."))
                                                            End If
                                                            If ContaS = 6 Then
                                                                ' Quality flags 1 to 6 map to fixed, float, sbas,
                                                                ' dgps, single and ppp; any other value leaves
                                                                ' StatoRis as it was.
                                                                Dim Qf As Double = Val(StrEstr(K - 1))
                                                                If Qf = 1 Then
                                                                    StatoRis = "fixed"
                                                                End If
                                                                If Qf = 2 Then
                                                                    StatoRis = "float"
                                                                End If
                                                                If Qf = 3 Then
                                                                    StatoRis = "sbas"
                                                                End If
                                                                If Qf = 4 Then
                                                                    StatoRis = "dgps"
                                                                End If
                                                                If Qf = 5 Then
                                                                    StatoRis = "single"
                                                                End If
                                                                If Qf = 6 Then
                                                                    StatoRis = "ppp"
                                                                End If
                                                            End If
                                                            If ContaS = 7 Then
                                                                NumeroSatRis = NumeroSatRis + Val(StrEstr(K - 1))
                                                            End If
                                                            If ContaS = 8 Then
                                                                StdDevNRis = StdDevNRis + Val(StrEstr(K - 1).Replace(",", "."))
                                                            End If
                                                            If ContaS = 9 Then
                                                                StdDevERis = StdDevERis + Val(StrEstr(K - 1).Replace(",", "."))
                                                            End If
                                                            If ContaS = 10 Then
                                                                StdDevQRis = StdDevQRis + Val(StrEstr(K - 1).Replace(",", "."))
                                                            End If
                                                            If ContaS = 11 Then
                                                                StdDevNERis = StdDevNERis + Val(StrEstr(K - 1).Replace(",", "."))
                                                            End If
                                                            If ContaS = 12 Then
                                                                StdDevEQRis = StdDevEQRis + Val(StrEstr(K - 1).Replace(",", "."))
                                                            End If
                                                            If ContaS = 13 Then
                                                                StdDevNQRis = StdDevNQRis + Val(StrEstr(K - 1).Replace(",", "."))
                                                                Exit For
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                        End Select


                                    End If
                                Loop

                            Catch ex As Exception
                                SoluzioneValida = False
                            End Try
                            ' objReader5 stays Nothing when the output could not be opened, so it
                            ' is closed only if it was created.
                            If objReader5 IsNot Nothing Then
                                objReader5.Close()
                                objReader5.Dispose()
                            End If

                            Select Case TipoCalcolo
                                Case "Stop&Go", "Static"
                                    If Mid(RigaStd, 1, 1) = "%" Then
                                        SoluzioneValida = False
                                    Else
                                        ' With more than one row and TipoSoluzione 0, a mean of 1
                                        ' for the rounded field 15 rejects the pass; for example,
                                        ' three rows each rounding to 1 give 3 / 3 = 1. A
                                        ' single-row result is never rejected by this test.
                                        If ContaRigheStd > 1 AndAlso TipoSoluzione = 0 AndAlso ValTestPerf / ContaRigheStd = 1 Then
                                            SoluzioneValida = False
                                        End If
                                    End If

                                Case "Kinematic"
                                    ' In Kinematic mode all rows are averaged, but the quality is
                                    ' taken from the last row. ContaRigheKin counts rows that reached
                                    ' field 3, and with no rows there is no result.
                                    If ContaRigheKin > 0 Then
                                        CoordLatR = CoordLatR / ContaRigheKin
                                        CoordLonR = CoordLonR / ContaRigheKin
                                        CoordAltR = CoordAltR / ContaRigheKin
                                        ' NumeroSatRis is an Integer, so the mean is rounded on
                                        ' assignment; for example, 15 / 2 = 7.5 becomes 8.
                                        NumeroSatRis = NumeroSatRis / ContaRigheKin
                                        StdDevQRis = StdDevQRis / ContaRigheKin
                                        StdDevNRis = StdDevNRis / ContaRigheKin
                                        StdDevERis = StdDevERis / ContaRigheKin
                                        StdDevNERis = StdDevNERis / ContaRigheKin
                                        StdDevEQRis = StdDevEQRis / ContaRigheKin
                                        StdDevNQRis = StdDevNQRis / ContaRigheKin
                                    Else
                                        SoluzioneValida = False
                                    End If
                            End Select

                            ' For Static and Stop&Go the solution comes from one row: the last
                            ' flag-1 row if one exists, otherwise the last line read.
                            If SoluzioneValida = True Then
                                Select Case TipoCalcolo
                                    Case "Stop&Go", "Static"
                                        If Not TestRis = "" Then RigaStd = TestRis
                                        Dim CaR1 As Int16 = estrai(" ", RigaStd)
                                        Dim ContaR1 As Integer = 0
                                        For KR1 As Integer = 1 To CaR1
                                            If Not StrEstr(KR1 - 1) = "" Then
                                                ContaR1 = ContaR1 + 1
                                                If ContaR1 = 3 Then
                                                    CoordLatR = Val(StrEstr(KR1 - 1).Replace(",", "."))
                                                End If
                                                If ContaR1 = 4 Then
                                                    CoordLonR = Val(StrEstr(KR1 - 1).Replace(",", "."))
                                                End If
                                                If ContaR1 = 5 Then
                                                    CoordAltR = Val(StrEstr(KR1 - 1).Replace(",", "."))
                                                End If
                                                If ContaR1 = 6 Then
                                                    Dim Qf1 As Double = Val(StrEstr(KR1 - 1))
                                                    If Qf1 = 1 Then
                                                        StatoRis = "fixed"
                                                    End If
                                                    If Qf1 = 2 Then
                                                        StatoRis = "float"
                                                    End If
                                                    If Qf1 = 3 Then
                                                        StatoRis = "sbas"
                                                    End If
                                                    If Qf1 = 4 Then
                                                        StatoRis = "dgps"
                                                    End If
                                                    If Qf1 = 5 Then
                                                        StatoRis = "single"
                                                    End If
                                                    If Qf1 = 6 Then
                                                        StatoRis = "ppp"
                                                    End If
                                                End If
                                                If ContaR1 = 7 Then
                                                    NumeroSatRis = Val(StrEstr(KR1 - 1))
                                                End If
                                                If ContaR1 = 8 Then
                                                    StdDevNRis = Val(StrEstr(KR1 - 1).Replace(",", "."))
                                                End If
                                                If ContaR1 = 9 Then
                                                    StdDevERis = Val(StrEstr(KR1 - 1).Replace(",", "."))
                                                End If
                                                If ContaR1 = 10 Then
                                                    StdDevQRis = Val(StrEstr(KR1 - 1).Replace(",", "."))
                                                End If
                                                If ContaR1 = 11 Then
                                                    StdDevNERis = Val(StrEstr(KR1 - 1).Replace(",", "."))
                                                End If
                                                If ContaR1 = 12 Then
                                                    StdDevEQRis = Val(StrEstr(KR1 - 1).Replace(",", "."))
                                                End If
                                                If ContaR1 = 13 Then
                                                    StdDevNQRis = Val(StrEstr(KR1 - 1).Replace(",", "."))
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                End Select
                            End If

                            ' The retry loop ends when there is no usable result, when the last
                            ' Stop&Go row read had quality 1, or when the ratio threshold has
                            ' reached 1 or below. Otherwise the ratio is lowered and the solver
                            ' runs again. Starting from MinRatio 3.0, the passes run at 3.0, 2.9,
                            ' 2.8 and so on until the threshold drops to about 1. Kinematic runs once:
                            ' its configuration takes no ratio.
                            If Not SoluzioneValida = True OrElse TestPerfomance = 1 OrElse MinimoRapporto <= 1 OrElse TipoCalcolo = "Kinematic" Then
                                Exit Do
                            End If

                            ContaConf = ContaConf + 1
                            ' The pass score is the sum of squared north, east and up standard
                            ' deviations, and lower is better; for example, 0.01, 0.02 and 0.02
                            ' give 0.0009.
                            SommaValRis = StdDevNRis * StdDevNRis + StdDevERis * StdDevERis + StdDevQRis * StdDevQRis

                            ' With TipoSoluzione 2, from the second pass on, a pass that is not
                            ' better than the kept one restores the kept output file and values
                            ' and stops. For example, 0.0012 after a kept 0.0009 ends the loop
                            ' with the 0.0009 result. Other TipoSoluzione values never take this
                            ' branch, so the last pass run is the one used.
                            If ContaConf > 1 AndAlso SommaValRis >= SommaValRis1 And TipoSoluzione = 2 Then
                                File.Delete(StringaOutput)
                                File.Copy(FileStdOut, StringaOutput)
                                CoordLatR = CoordLatRisp
                                CoordLonR = CoordLonRisp
                                CoordAltR = CoordAltRisp
                                StatoRis = StatoRisp
                                NumeroSatRis = NumeroSatRisp
                                StdDevQRis = StdDevQRisp
                                StdDevNRis = StdDevNRisp
                                StdDevERis = StdDevERisp
                                StdDevNERis = StdDevNERisp
                                StdDevEQRis = StdDevEQRisp
                                StdDevNQRis = StdDevNQRisp
                                Exit Do
                            End If

                            ' The current pass becomes the kept one: its output file is copied to
                            ' FileStdOut and its values to the Risp set.
                            If File.Exists(FileStdOut) Then
                                File.Delete(FileStdOut)
                            End If
                            File.Copy(StringaOutput, FileStdOut)
                            SommaValRis1 = SommaValRis

                            CoordLatRisp = CoordLatR
                            CoordLonRisp = CoordLonR
                            CoordAltRisp = CoordAltR
                            StatoRisp = StatoRis
                            NumeroSatRisp = NumeroSatRis
                            StdDevQRisp = StdDevQRis
                            StdDevNRisp = StdDevNRis
                            StdDevERisp = StdDevERis
                            StdDevNERisp = StdDevNERis
                            StdDevEQRisp = StdDevEQRis
                            StdDevNQRisp = StdDevNQRis

                            MinimoRapporto = MinimoRapporto - 0.1

                        Loop

                        ' On success the corrected position and statistics go into
                        ' PostProcessPoint and Valido 0 marks the point done; DhB is added to the
                        ' solver height here and in each corrected height shown.
                        If SoluzioneValida = True Then

                            PostProcessPoint(NumeroPunto - 1).Corrected.Lat = CoordLatR
                            PostProcessPoint(NumeroPunto - 1).Corrected.Lon = CoordLonR
                            PostProcessPoint(NumeroPunto - 1).Corrected.Alt = CoordAltR + DhB
                            PostProcessPoint(NumeroPunto - 1).NuovoStato = StatoRis
                            PostProcessPoint(NumeroPunto - 1).NuoviSat = NumeroSatRis

                            PostProcessPoint(NumeroPunto - 1).StDevN = StdDevNRis
                            PostProcessPoint(NumeroPunto - 1).StDevE = StdDevERis
                            PostProcessPoint(NumeroPunto - 1).StDevQ = StdDevQRis
                            PostProcessPoint(NumeroPunto - 1).StDevNE = StdDevNERis
                            PostProcessPoint(NumeroPunto - 1).StDevEQ = StdDevEQRis
                            PostProcessPoint(NumeroPunto - 1).StDevNQ = StdDevNQRis
                            PostProcessPoint(NumeroPunto - 1).Valido = 0

                            EstraeStringheLatLong(CoordLatR, StrCoordLat, CoordLonR, StrCoordLon)
                            ' Rows are added only when PuntoSelezionato is 0; otherwise the
                            ' existing row at ContaRisultati - 1 is overwritten.
                            If PuntoSelezionato = 0 Then
                                DataGridViewRisultati.Rows.Add()
                                DataGridViewCoordinates.Rows.Add()
                            End If
                            ContaRisultati = ContaRisultati + 1
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(0).Value = Punto
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(1).Value = StrCoordLat
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(2).Value = StrCoordLon
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(3).Value = MyOutFormat(CoordAltR + DhB, "0.0000", 0)
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(4).Value = StatoRis
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(5).Value = NumeroSatRis
                            ' Cells 6, 7 and 8 hold the east, north and up standard deviations, in
                            ' that order, unlike the order in which they are parsed.
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(6).Value = MyOutFormat(StdDevERis, "0.0000", 0)
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(7).Value = MyOutFormat(StdDevNRis, "0.0000", 0)
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(8).Value = MyOutFormat(StdDevQRis, "0.0000", 0)

                            ' Cells 9 to 11 show the measured position, which is what the point
                            ' held before processing.
                            EstraeStringheLatLong(CoordLat, StrCoordLat, CoordLon, StrCoordLon)
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(9).Value = StrCoordLat
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(10).Value = StrCoordLon
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(11).Value = MyOutFormat(CoordAlt, "0.0000", 0)
                            Dim MN As Double = 1
                            Dim [ME] As Double = 1
                            Dim MetriE As Double
                            Dim MetriN As Double
                            ' CalcolaArcoSecondo receives the corrected position with ME and MN
                            ' set to 1, and the MetriE and MetriN it returns turn longitude and
                            ' latitude differences into metres. Differences are measured minus
                            ' corrected; for example, a latitude 0.000001 above the corrected one
                            ' with MetriN 111000 gives 0.111.
                            CalcolaArcoSecondo(CoordLatR, CoordLonR, [ME], MN, MetriE, MetriN)
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(12).Value = MyOutFormat((CoordLat - CoordLatR) * MetriN, "0.0000", 0)
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(13).Value = MyOutFormat((CoordLon - CoordLonR) * MetriE, "0.0000", 0)
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(14).Value = MyOutFormat(CoordAlt - (CoordAltR + DhB), "0.0000", 0)

                            ' NewCoordinates shift the measured planar coordinates by those
                            ' differences: x by the east one, y by the north one and z by the
                            ' height one. With the 0.111 north difference above, y decreases by
                            ' 0.111.
                            PostProcessPoint(NumeroPunto - 1).NewCoordinates.x = PostProcessPoint(NumeroPunto - 1).MeasCoord.x - (CoordLon - CoordLonR) * MetriE
                            PostProcessPoint(NumeroPunto - 1).NewCoordinates.y = PostProcessPoint(NumeroPunto - 1).MeasCoord.y - (CoordLat - CoordLatR) * MetriN
                            PostProcessPoint(NumeroPunto - 1).NewCoordinates.z = PostProcessPoint(NumeroPunto - 1).MeasCoord.z - (CoordAlt - (CoordAltR + DhB))

                            DataGridViewCoordinates.Rows(ContaRisultati - 1).Cells(0).Value = Punto
                            DataGridViewCoordinates.Rows(ContaRisultati - 1).Cells(1).Value = MyOutFormat(PostProcessPoint(NumeroPunto - 1).MeasCoord.x - (CoordLon - CoordLonR) * MetriE, "0.0000", 0)
                            DataGridViewCoordinates.Rows(ContaRisultati - 1).Cells(2).Value = MyOutFormat(PostProcessPoint(NumeroPunto - 1).MeasCoord.y - (CoordLat - CoordLatR) * MetriN, "0.0000", 0)
                            DataGridViewCoordinates.Rows(ContaRisultati - 1).Cells(3).Value = MyOutFormat(PostProcessPoint(NumeroPunto - 1).MeasCoord.z - (CoordAlt - (CoordAltR + DhB)), "0.0000", 0)

                        Else

                            ' A failed point still gets a row filled with the failure message.
                            ' Cells 9 to 11 are not written here, so a new row leaves them empty
                            ' and an overwritten row keeps its earlier values.
                            If PuntoSelezionato = 0 Then
                                DataGridViewRisultati.Rows.Add()
                                DataGridViewCoordinates.Rows.Add()
                            End If
                            ContaRisultati = ContaRisultati + 1
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(0).Value = Punto
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(1).Value = MsgLoader.GetMsg(63022)
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(2).Value = MsgLoader.GetMsg(63022)
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(3).Value = MsgLoader.GetMsg(63022)
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(4).Value = MsgLoader.GetMsg(63022)
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(5).Value = MsgLoader.GetMsg(63022)
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(6).Value = MsgLoader.GetMsg(63022)
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(7).Value = MsgLoader.GetMsg(63022)
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(8).Value = MsgLoader.GetMsg(63022)
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(12).Value = MsgLoader.GetMsg(63022)
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(13).Value = MsgLoader.GetMsg(63022)
                            DataGridViewRisultati.Rows(ContaRisultati - 1).Cells(14).Value = MsgLoader.GetMsg(63022)
                            DataGridViewCoordinates.Rows(ContaRisultati - 1).Cells(0).Value = Punto
                            DataGridViewCoordinates.Rows(ContaRisultati - 1).Cells(1).Value = MsgLoader.GetMsg(63022)
                            DataGridViewCoordinates.Rows(ContaRisultati - 1).Cells(2).Value = MsgLoader.GetMsg(63022)
                            DataGridViewCoordinates.Rows(ContaRisultati - 1).Cells(3).Value = MsgLoader.GetMsg(63022)

                            PostProcessPoint(NumeroPunto - 1).Corrected.Lat = 0
                            PostProcessPoint(NumeroPunto - 1).Corrected.Lon = 0
                            PostProcessPoint(NumeroPunto - 1).Corrected.Alt = 0
                            PostProcessPoint(NumeroPunto - 1).NuovoStato = ""
                            PostProcessPoint(NumeroPunto - 1).NuoviSat = 0

                            PostProcessPoint(NumeroPunto - 1).StDevN = 0
                            PostProcessPoint(NumeroPunto - 1).StDevE = 0
                            PostProcessPoint(NumeroPunto - 1).StDevQ = 0
                            PostProcessPoint(NumeroPunto - 1).StDevNE = 0
                            PostProcessPoint(NumeroPunto - 1).StDevEQ = 0
                            PostProcessPoint(NumeroPunto - 1).StDevNQ = 0
                            ' Valido 2 marks the point as failed; a later mode-2 run recomputes
                            ' only such points, and the tally below counts them in ContaND.
                            PostProcessPoint(NumeroPunto - 1).Valido = 2

                        End If

                        ' Reading this rover file stops once all expected points are done, or
                        ' after the first point in one-file-per-point mode, where that point used
                        ' the whole file.
                        If UnitaInElaborazione = ContaPuntiDaCalcolare OrElse UnFilePerPunto Then
                            Exit Do
                        End If

                    End If

                Loop

                objReaderRINEX2.Close()
                objReaderRINEX2.Dispose()

                ' The same count ends the loop over rover files, so files after the last needed
                ' point are not opened.
                If UnitaInElaborazione = ContaPuntiDaCalcolare Then
                    Exit For
                End If

            End If

        Next

        ' TrasformaCoordinate runs only when AccessoSistema is set, after all points have been
        ' computed.
        If AccessoSistema Then

            TrasformaCoordinate()

        End If

        ' The tally covers every PostProcessPoint entry, not only the rows processed in this run.
        ' Valido 2 counts as ND, other points count by NuovoStato, and a point with an empty or
        ' unknown status is counted nowhere.
        ContaFixed = 0
        ContaFloat = 0
        ContaSbas = 0
        ContaDgps = 0
        ContaSingle = 0
        Contappp = 0
        ContaND = 0
        For NPunto As Integer = 1 To PostProcessPoint.Length
            If PostProcessPoint(NPunto - 1).Valido = 2 Then
                ContaND = ContaND + 1
            Else
                Select Case PostProcessPoint(NPunto - 1).NuovoStato
                    Case "fixed"
                        ContaFixed = ContaFixed + 1
                    Case "float"
                        ContaFloat = ContaFloat + 1
                    Case "sbas"
                        ContaSbas = ContaSbas + 1
                    Case "dgps"
                        ContaDgps = ContaDgps + 1
                    Case "single"
                        ContaSingle = ContaSingle + 1
                    Case "ppp"
                        Contappp = Contappp + 1
                End Select
            End If
        Next

        Dim ContaRigheRiass As Integer

        ' The summary grid is rebuilt from scratch with one row per non-zero count, in the fixed
        ' order fixed, float, sbas, dgps, single, ppp, failed; ContaRigheRiass tracks the row just
        ' added.
        DataGridViewRiassunto.Rows.Clear()
        ContaRigheRiass = 0
        If ContaFixed > 0 Then
            ContaRigheRiass = ContaRigheRiass + 1
            DataGridViewRiassunto.Rows.Add()
            DataGridViewRiassunto.Rows(ContaRigheRiass - 1).Cells(0).Value = MsgLoader.GetMsg(63023)
            DataGridViewRiassunto.Rows(ContaRigheRiass - 1).Cells(1).Value = ContaFixed.ToString
        End If
        If ContaFloat > 0 Then
            ContaRigheRiass = ContaRigheRiass + 1
            DataGridViewRiassunto.Rows.Add()
            DataGridViewRiassunto.Rows(ContaRigheRiass - 1).Cells(0).Value = MsgLoader.GetMsg(63024)
            DataGridViewRiassunto.Rows(ContaRigheRiass - 1).Cells(1).Value = ContaFloat.ToString
        End If
        If ContaSbas > 0 Then
            ContaRigheRiass = ContaRigheRiass + 1
            DataGridViewRiassunto.Rows.Add()
            DataGridViewRiassunto.Rows(ContaRigheRiass - 1).Cells(0).Value = MsgLoader.GetMsg(63025)
            DataGridViewRiassunto.Rows(ContaRigheRiass - 1).Cells(1).Value = ContaSbas.ToString
        End If
        If ContaDgps > 0 Then
            ContaRigheRiass = ContaRigheRiass + 1
            DataGridViewRiassunto.Rows.Add()
            DataGridViewRiassunto.Rows(ContaRigheRiass - 1).Cells(0).Value = MsgLoader.GetMsg(63026)
            DataGridViewRiassunto.Rows(ContaRigheRiass - 1).Cells(1).Value = ContaDgps.ToString
        End If
        If ContaSingle > 0 Then
            ContaRigheRiass = ContaRigheRiass + 1
            DataGridViewRiassunto.Rows.Add()
            DataGridViewRiassunto.Rows(ContaRigheRiass - 1).Cells(0).Value = MsgLoader.GetMsg(63027)
            DataGridViewRiassunto.Rows(ContaRigheRiass - 1).Cells(1).Value = ContaSingle.ToString
        End If
        If Contappp > 0 Then
            ContaRigheRiass = ContaRigheRiass + 1
            DataGridViewRiassunto.Rows.Add()
            DataGridViewRiassunto.Rows(ContaRigheRiass - 1).Cells(0).Value = MsgLoader.GetMsg(63028)
            DataGridViewRiassunto.Rows(ContaRigheRiass - 1).Cells(1).Value = Contappp.ToString
        End If
        If ContaND > 0 Then
            ContaRigheRiass = ContaRigheRiass + 1
            DataGridViewRiassunto.Rows.Add()
            DataGridViewRiassunto.Rows(ContaRigheRiass - 1).Cells(0).Value = MsgLoader.GetMsg(63029)
            DataGridViewRiassunto.Rows(ContaRigheRiass - 1).Cells(1).Value = ContaND.ToString
        End If
        ' On the normal end the progress window closes, tab 4 is shown, and ProceduraTerminata is
        ' set so the next full run asks before clearing; the buttons are then re-enabled.
        FormVisualizza.Close()
        FormVisualizza.Dispose()
        TabProcessing.TabIndex = 4
        TabProcessing.SelectTab(4)
        ProceduraTerminata = True
        btnAnnulla.Enabled = True
        btnAvanti.Enabled = True
        btnInterrompe.Visible = False
        btn_calcola.Enabled = True
        Exit Sub

    End Sub

End Class
