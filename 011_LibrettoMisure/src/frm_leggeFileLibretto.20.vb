' Exports the field book held in VarGlobal.FieldBook to an IDX text file that the user picks in a
' save dialog, started from the IDX menu entry. The export walks the book several times in a fixed
' order. It writes the header with units and project data, then a points database, then meteo
' elements per station, then theodolite setups with their slope observations. Every station and
' point is numbered by its 1-based position in VarGlobal.boxPoint, so the same name gets the same
' number in every section. Timestamps pass through the shared TempoMisura field, which
' ComponeTempoMisura rewrites into the IDX date form just before each write.
Imports System.IO
Imports AppShared

Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the whole file section by section. It leaves early, with no message, when the dialog
    ''' is cancelled, when FieldBook cannot be read, or when a station or point name is not found in
    ''' boxPoint.
    ''' </summary>
    Sub EsportaLIbrettoInIDX()
        Dim NomeFileOutput As String = ""

        '*** Inizio lettura libretto
        NomeLibrettoEsportato("idx", NomeFileOutput)

        ' An empty name means the dialog was cancelled, so no file is created.
        If NomeFileOutput = "" Then
            Exit Sub
        End If

        Dim i, r As Integer
        Dim n, nCifre As Integer
        ' Point numbers are positions in boxPoint, so it is filled from this book before any index
        ' is looked up (a book read before may have left its own points there).
        RiempieBoxPoint()
        Dim nPunti As Single = VarGlobal.boxPoint.Count
        ' nCifre ends one above the digit count of the point total, and is at least 2. For 250
        ' points nPunti goes 25, 2.5, 0.25 while nCifre goes 2, 3, 4; for 9 points it stops at 2.
        ' Point numbers are left-padded to this width so the columns line up.
        nCifre = 1
        Do
            nCifre += 1
            nPunti = nPunti / 10
        Loop Until nPunti < 1

        Dim NumStaz As Integer
        Dim SpazioIniziale As String = Chr(9)
        Try
            ' If FieldBook is Nothing, reading Length throws, and the sub ends before any file is
            ' opened.
            NumStaz = VarGlobal.FieldBook.Length
        Catch Err As Exception
            Exit Sub
        End Try

        'apro il file
        Dim objstreamwriterC As StreamWriter
        ' False overwrites an existing file; Encoding.Default is the system ANSI code page.
        objstreamwriterC = New StreamWriter(NomeFileOutput, False, System.Text.Encoding.Default)

        objstreamwriterC.WriteLine("HEADER")
        objstreamwriterC.WriteLine(SpazioIniziale & "VERSION 1.0 ")
        ' The SYSTEM line is written only when an instrument name is known.
        If Strumento <> "" Then
            objstreamwriterC.WriteLine("" + Chr(9) + "SYSTEM" + SpazioIniziale + Chr(34) + Strumento + Chr(34))
        End If
        objstreamwriterC.WriteLine(SpazioIniziale & "UNITS")
        ' The units block declares grads, metres, Celsius, mmHg and day-month-year dates; the
        ' values written below are not converted here.
        objstreamwriterC.WriteLine(SpazioIniziale & SpazioIniziale & "ANGULAR" & SpazioIniziale & "GRADS")
        objstreamwriterC.WriteLine(SpazioIniziale & SpazioIniziale & "LINEAR" & SpazioIniziale & "METRE")
        objstreamwriterC.WriteLine(SpazioIniziale & SpazioIniziale & "TEMP" & SpazioIniziale & "CELSIUS")
        objstreamwriterC.WriteLine(SpazioIniziale & SpazioIniziale & "PRESS" & SpazioIniziale & "MMHG")
        objstreamwriterC.WriteLine(SpazioIniziale & SpazioIniziale & "TIME" & SpazioIniziale & "DMY")
        objstreamwriterC.WriteLine(SpazioIniziale & "END UNITS")

        '*** Creo la data dell'encoding sul primo punto che trovo valido
        TempoMisura = ""
        ' The creation date is the first non-blank time found by walking named stations in order
        ' and, within each, points with non-empty names. If none is found TempoMisura stays empty,
        ' and ComponeTempoMisura substitutes the current time.
        i = 0
        Do
            i += 1
            If i > NumStaz Then Exit Do
            If VarGlobal.FieldBook(i - 1).NomeStazione.Trim <> "" Then
                Try
                    ' A station with no point array throws here, so r is 0 and the station is
                    ' skipped.
                    r = VarGlobal.FieldBook(i - 1).NomePunto.Length
                Catch
                    r = 0
                End Try
                For k = 1 To r
                    If VarGlobal.FieldBook(i - 1).NomePunto(k - 1) <> "" Then
                        If VarGlobal.FieldBook(i - 1).TempoMisura(k - 1).Trim <> "" Then
                            TempoMisura = VarGlobal.FieldBook(i - 1).TempoMisura(k - 1)
                            Exit Do
                        End If
                    End If
                Next k
            End If
        Loop

        '*** Nome Libretto
        objstreamwriterC.WriteLine(SpazioIniziale & "PROJECT")
        objstreamwriterC.WriteLine(SpazioIniziale & SpazioIniziale & "NAME" & SpazioIniziale & Chr(34) & NomeLibretto & Chr(34))

        '*** Nome Operatore
        objstreamwriterC.WriteLine(SpazioIniziale & SpazioIniziale & "OPERATOR" & SpazioIniziale & Chr(34) & Operatore & Chr(34))

        '*** Time Stamp
        Call ComponeTempoMisura()
        objstreamwriterC.WriteLine(SpazioIniziale & SpazioIniziale & "CREATION_DATE" & SpazioIniziale & TempoMisura)

        objstreamwriterC.WriteLine(SpazioIniziale & "END PROJECT")
        objstreamwriterC.WriteLine("END HEADER")

        ' Holds every name already written to POINTS, so each name appears once and its first
        ' occurrence wins. Stations and points share this list, so a point with a station's name
        ' is not written again.
        Dim ElencoStazPunt As New ArrayList
        ElencoStazPunt.Clear()

        objstreamwriterC.WriteLine("DATABASE")

        'SECTION POINTS
        objstreamwriterC.WriteLine(SpazioIniziale & "POINTS(PointNo, PointID, East, North, Elevation, Code, Date, CLASS)")
        Me.Cursor = Cursors.WaitCursor
        Dim NomeStazione As String = ""
        For i = 1 To NumStaz
            If VarGlobal.FieldBook(i - 1).NomeStazione <> "" Then
                'CONTROLLO SE IL NOME È GIÀ STATO ESPORTATO
                Dim NuovaStazione As Boolean = True
                ' Only finds whether a match exists; the scan direction does not change the
                ' result.
                For r = ElencoStazPunt.Count To 1 Step -1
                    If VarGlobal.FieldBook(i - 1).NomeStazione = ElencoStazPunt.Item(r - 1) Then
                        NuovaStazione = False
                        Exit For
                    End If
                Next r
                If NuovaStazione Then
                    Dim Indice As Long = 0
                    ' Indice is the 1-based position in boxPoint; 0 means the name is not there.
                    For r = 1 To VarGlobal.boxPoint.Count
                        If VarGlobal.FieldBook(i - 1).NomeStazione = VarGlobal.boxPoint.Item(r - 1) Then
                            Indice = r
                            Exit For
                        End If
                    Next

                    ' An unknown name ends the export here, so the file stops inside POINTS
                    ' without the later sections and no success message is shown.
                    If Indice = 0 Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    ' The station's date comes from another entry that observed it as a target.
                    ' Every entry except i is scanned for a point with this station's name and a
                    ' non-blank time, and the first one wins. If none is found the date is empty,
                    ' and the current time is used.
                    TempoMisura = ""
                    r = 0
                    Do
                        r += 1
                        If r > NumStaz Then Exit Do
                        If r = i Then Continue Do
                        If VarGlobal.FieldBook(r - 1).NomeStazione.Trim <> "" Then
                            Try
                                n = VarGlobal.FieldBook(r - 1).NomePunto.Length
                            Catch
                                n = 0
                            End Try
                            For k = 1 To n
                                If VarGlobal.FieldBook(r - 1).NomePunto(k - 1) = VarGlobal.FieldBook(i - 1).NomeStazione Then
                                    If VarGlobal.FieldBook(r - 1).TempoMisura(k - 1).Trim <> "" Then
                                        TempoMisura = VarGlobal.FieldBook(r - 1).TempoMisura(k - 1)
                                        Exit Do
                                    End If
                                End If
                            Next k
                        End If
                    Loop
                    Dim TipoStazStr As String = ""
                    ' Types 0 and 1 give MEAS and 2 gives FIX; any other value leaves the CLASS
                    ' field empty.
                    Select Case VarGlobal.FieldBook(i - 1).TipoStazione
                        Case 0, 1
                            TipoStazStr = "MEAS"
                        Case 2
                            TipoStazStr = "FIX"
                    End Select
                    ' Names are cut to 16 characters, quoted, and left-padded to 18. For example
                    ' S1 becomes "S1", which is 4 characters, preceded by 14 spaces.
                    NomeStazione = Chr(34) & Mid(VarGlobal.FieldBook(i - 1).NomeStazione, 1, 16) & Chr(34)
                    NomeStazione = NomeStazione.PadLeft(18, " ")
                    Call ComponeTempoMisura()
                    ' The fields follow the POINTS header: number, ID, then x, y, z as east, north
                    ' and elevation with six decimals. After them come the first 8 characters of
                    ' InfoStazione as code, then the date and the class.
                    objstreamwriterC.WriteLine(SpazioIniziale & SpazioIniziale & Indice.ToString.PadLeft(nCifre, " ") & ", " & NomeStazione & "," & SpazioIniziale & VarGlobal.MyOutFormat(VarGlobal.FieldBook(i - 1).CoordinateStazione.x, "0.000000", 0) & "," & SpazioIniziale & VarGlobal.MyOutFormat(VarGlobal.FieldBook(i - 1).CoordinateStazione.y, "0.000000", 0) & "," & SpazioIniziale & VarGlobal.MyOutFormat(VarGlobal.FieldBook(i - 1).CoordinateStazione.z, "0.000000", 0) & "," & SpazioIniziale & Chr(34) & Mid(VarGlobal.FieldBook(i - 1).InfoStazione, 1, 8) & Chr(34) & "," & SpazioIniziale & TempoMisura & "," & SpazioIniziale & TipoStazStr & ";")
                    ElencoStazPunt.Add(VarGlobal.FieldBook(i - 1).NomeStazione)
                End If

                Try
                    ' As above, a missing point array yields n = 0 and no points are written for
                    ' this station.
                    n = VarGlobal.FieldBook(i - 1).NomePunto.Length
                Catch
                    n = 0
                End Try

                'SCRIVO GLI EVENTUALI PUNTI
                For k = 1 To n
                    ' Empty point names are skipped here and in every later section.
                    If VarGlobal.FieldBook(i - 1).NomePunto(k - 1) <> "" Then
                        'CONTROLLO SE IL NOME È GIÀ STATO ESPORTATO
                        NuovaStazione = True
                        For r = ElencoStazPunt.Count To 1 Step -1
                            If VarGlobal.FieldBook(i - 1).NomePunto(k - 1) = ElencoStazPunt.Item(r - 1) Then
                                NuovaStazione = False
                                Exit For
                            End If
                        Next r
                        If NuovaStazione Then
                            Dim Indice As Long = 0
                            For r = 1 To VarGlobal.boxPoint.Count
                                If VarGlobal.FieldBook(i - 1).NomePunto(k - 1) = VarGlobal.boxPoint.Item(r - 1) Then
                                    Indice = r
                                    Exit For
                                End If
                            Next

                            If Indice = 0 Then
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If

                            Dim TipoPuntoStr As String = ""
                            Select Case VarGlobal.FieldBook(i - 1).TipoPunto(k - 1)
                                Case 0, 1
                                    TipoPuntoStr = "MEAS"
                                Case 2
                                    TipoPuntoStr = "FIX"
                            End Select
                            NomeStazione = Chr(34) & Mid(VarGlobal.FieldBook(i - 1).NomePunto(k - 1), 1, 16) & Chr(34)
                            NomeStazione = NomeStazione.PadLeft(18, " ")
                            ' Unlike a station, a point takes its own observation time from this
                            ' entry.
                            TempoMisura = VarGlobal.FieldBook(i - 1).TempoMisura(k - 1)
                            Call ComponeTempoMisura()
                            objstreamwriterC.WriteLine(SpazioIniziale & SpazioIniziale & Indice.ToString.PadLeft(nCifre, " ") & ", " & NomeStazione & "," & SpazioIniziale & VarGlobal.MyOutFormat(VarGlobal.FieldBook(i - 1).CoordinatePunto(k - 1).x, "0.000000", 0) & "," & SpazioIniziale & VarGlobal.MyOutFormat(VarGlobal.FieldBook(i - 1).CoordinatePunto(k - 1).y, "0.000000", 0) & "," & SpazioIniziale & VarGlobal.MyOutFormat(VarGlobal.FieldBook(i - 1).CoordinatePunto(k - 1).z, "0.000000", 0) & "," & SpazioIniziale & Chr(34) & Mid(VarGlobal.FieldBook(i - 1).InfoPunto(k - 1), 1, 8) & Chr(34) & "," & SpazioIniziale & TempoMisura & "," & SpazioIniziale & TipoPuntoStr & ";")
                            ElencoStazPunt.Add(VarGlobal.FieldBook(i - 1).NomePunto(k - 1))
                        End If
                    End If
                Next k
            End If
        Next i
        objstreamwriterC.WriteLine(SpazioIniziale & "END POINTS")
        objstreamwriterC.WriteLine("END DATABASE")

        '*** METEO SECTION
        objstreamwriterC.WriteLine("METEO")
        objstreamwriterC.WriteLine(SpazioIniziale & "ELEMENTS (StnNo, StnID, Date, DryTemp, AtmPress, RefCoeff)")
        ' METEO has no duplicate check, so a station set up in two entries gets two lines with the
        ' same number.
        For i = 1 To NumStaz
            If VarGlobal.FieldBook(i - 1).NomeStazione <> "" Then
                Dim Indice As Long = 0
                For r = 1 To VarGlobal.boxPoint.Count
                    If VarGlobal.FieldBook(i - 1).NomeStazione = VarGlobal.boxPoint.Item(r - 1) Then
                        Indice = r
                        Exit For
                    End If
                Next

                If Indice = 0 Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                TempoMisura = ""
                ' The defaults 20 and 760 apply only when the station has no named point.
                ' Otherwise the values of its first named point are taken, even if later points
                ' differ.
                Temperatura = 20
                Pressione = 760
                Try
                    n = VarGlobal.FieldBook(i - 1).NomePunto.Length
                Catch
                    n = 0
                End Try
                For k = 1 To n
                    If VarGlobal.FieldBook(i - 1).NomePunto(k - 1) <> "" Then
                        TempoMisura = VarGlobal.FieldBook(i - 1).TempoMisura(k - 1)
                        Temperatura = VarGlobal.FieldBook(i - 1).Temperatura(k - 1)
                        Pressione = VarGlobal.FieldBook(i - 1).Pressione(k - 1)
                        Exit For
                    End If
                Next k
                NomeStazione = Chr(34) & Mid(VarGlobal.FieldBook(i - 1).NomeStazione, 1, 16) & Chr(34)
                NomeStazione = NomeStazione.PadLeft(18, " ")
                Call ComponeTempoMisura()
                ' The refraction coefficient is one global value, repeated on every line.
                objstreamwriterC.WriteLine(SpazioIniziale & SpazioIniziale & Indice.ToString.PadLeft(nCifre, " ") & ", " & NomeStazione & "," & SpazioIniziale & TempoMisura & "," & SpazioIniziale & VarGlobal.MyOutFormat(Temperatura, "0.000000", 0) & "," & SpazioIniziale & VarGlobal.MyOutFormat(Pressione, "0.000000", 0) & "," & SpazioIniziale & VarGlobal.MyOutFormat(VarGlobal.RifrazioneAtmosferica, "0.000000", 0) & ";")
            End If
        Next i
        objstreamwriterC.WriteLine(SpazioIniziale & "END ELEMENTS")
        objstreamwriterC.WriteLine("END METEO")

        '*** THEODOLITE SECTION
        objstreamwriterC.WriteLine("THEODOLITE")
        objstreamwriterC.WriteLine(SpazioIniziale & "INSTRUMENTS (Name, TheoNo, EDMNo, V_TYPE)")
        ' The instrument line holds the name (or NN), the serial number, EDM number 0 and zenith
        ' vertical angles.
        Dim TestoStaz As String = Strumento
        If TestoStaz = "" Then
            TestoStaz = "NN"
        End If

        TestoStaz = SpazioIniziale & SpazioIniziale & Chr(34) & TestoStaz & Chr(34) & "," & SpazioIniziale
        TestoStaz += SerialNumber & "," & SpazioIniziale & "0," & SpazioIniziale & "ZENITH;"
        objstreamwriterC.WriteLine(TestoStaz)

        objstreamwriterC.WriteLine(SpazioIniziale & "END INSTRUMENTS")
        For i = 1 To NumStaz
            If VarGlobal.FieldBook(i - 1).NomeStazione <> "" Then
                'SCRIVO LE STAZIONI CON I PUNTI
                Try
                    n = VarGlobal.FieldBook(i - 1).NomePunto.Length
                Catch
                    n = 0
                End Try
                ' Stations with no point array get no SETUP. A station whose points all have empty
                ' names still gets a SETUP and an empty SLOPE block.
                If n > 0 Then
                    Dim Indice As Long = 0
                    For r = 1 To VarGlobal.boxPoint.Count
                        If VarGlobal.FieldBook(i - 1).NomeStazione = VarGlobal.boxPoint.Item(r - 1) Then
                            Indice = r
                            Exit For
                        End If
                    Next

                    If Indice = 0 Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    objstreamwriterC.WriteLine(SpazioIniziale & "SETUP")
                    ' STN_NO is written unpadded, unlike the numbers in the other sections.
                    objstreamwriterC.WriteLine(SpazioIniziale & SpazioIniziale & "STN_NO" & SpazioIniziale & Indice.ToString)
                    objstreamwriterC.WriteLine(SpazioIniziale & SpazioIniziale & "STN_ID" & SpazioIniziale & Chr(34) & Mid(VarGlobal.FieldBook(i - 1).NomeStazione, 1, 16) & Chr(34))
                    ' Instrument height uses the Dec_HP format instead of the fixed six decimals
                    ' used elsewhere.
                    objstreamwriterC.WriteLine(SpazioIniziale & SpazioIniziale & "INST_HT" & SpazioIniziale & VarGlobal.MyOutFormat(VarGlobal.FieldBook(i - 1).HsStazione, VarGlobal.Dec_HP, 0) & ";")

                    objstreamwriterC.WriteLine(SpazioIniziale & "END SETUP")
                    objstreamwriterC.WriteLine(SpazioIniziale & "SLOPE (TgtNo, TgtID, Hz, Vz, SDist, RefHt, Code)")
                    For k = 1 To n
                        If VarGlobal.FieldBook(i - 1).NomePunto(k - 1) <> "" Then
                            Indice = 0
                            For r = 1 To VarGlobal.boxPoint.Count
                                If VarGlobal.FieldBook(i - 1).NomePunto(k - 1) = VarGlobal.boxPoint.Item(r - 1) Then
                                    Indice = r
                                    Exit For
                                End If
                            Next

                            If Indice = 0 Then
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If

                            NomeStazione = Chr(34) & Mid(VarGlobal.FieldBook(i - 1).NomePunto(k - 1), 1, 16) & Chr(34)
                            NomeStazione = NomeStazione.PadLeft(18, " ")
                            ' The fields are Hz from LOmedia, Vz from LVmedia, slope distance from
                            ' DTmedia, and target height from HpPunto, followed by up to 26
                            ' characters of InfoPunto as code.
                            objstreamwriterC.WriteLine(SpazioIniziale & SpazioIniziale & Indice.ToString.PadLeft(nCifre, " ") & ", " & NomeStazione & "," & SpazioIniziale & VarGlobal.MyOutFormat(VarGlobal.FieldBook(i - 1).LOmedia(k - 1), "0.000000", 0) & "," & SpazioIniziale & VarGlobal.MyOutFormat(VarGlobal.FieldBook(i - 1).LVmedia(k - 1), "0.000000", 0) & "," & SpazioIniziale & VarGlobal.MyOutFormat(VarGlobal.FieldBook(i - 1).DTmedia(k - 1), "0.000000", 0) & "," & SpazioIniziale & VarGlobal.MyOutFormat(VarGlobal.FieldBook(i - 1).HpPunto(k - 1), "0.000000", 0) & "," & SpazioIniziale & Chr(34) & Mid(VarGlobal.FieldBook(i - 1).InfoPunto(k - 1), 1, 26) & Chr(34) & ";")
                        End If
                    Next k
                    objstreamwriterC.WriteLine(SpazioIniziale & "END SLOPE")
                End If
            End If
        Next
        objstreamwriterC.WriteLine("END THEODOLITE")

        ' Close flushes the buffered text to disk; the file is complete only after this.
        objstreamwriterC.Close()

        'Rilascio tutte le risorse
        objstreamwriterC.Dispose()

        ' Reached only when every section has been written; shows the loaded message text followed
        ' by the output path.
        MessageBox.Show(MsgLoader.GetMsg(1397) + " " + NomeFileOutput, "OK", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs the export directly; all prompts and checks happen inside EsportaLIbrettoInIDX.
    ''' </summary>
    Private Sub ToolStripMenuItemExpIDX_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemExpIDX.Click
        EsportaLIbrettoInIDX()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only when disposing is true. The base Dispose sits in
        ' Finally so it runs even if components.Dispose throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' Chiede il nome del file esportato (vuoto se annullato).
    Sub NomeLibrettoEsportato(ByVal Estensione As String, ByRef NomeFile As String)
        ' The filter limits the dialog to the given extension, and the dialog proposes
        ' NomeLibretto in CartellaLavoroAttuale; Using releases the dialog afterwards.
        Using dlg As New SaveFileDialog With {.Filter = "*." & Estensione & "|*." & Estensione, .DefaultExt = Estensione, .FileName = NomeLibretto, .InitialDirectory = CartellaLavoroAttuale}
            ' Any result other than OK yields an empty string, which EsportaLIbrettoInIDX treats
            ' as cancel.
            NomeFile = If(dlg.ShowDialog(Me) = DialogResult.OK, dlg.FileName, "")
        End Using
    End Sub

    ' TempoMisura nella forma data/ora dell'IDX (giorno-mese-anno/ora); adesso se vuoto.
    Sub ComponeTempoMisura()
        Dim t As Date = Now
        ' There are three cases. A blank value becomes the current time, and a value that parses
        ' in the current culture is reformatted. A value that does not parse is left as is and
        ' written unchanged.
        If Trim(TempoMisura) <> "" AndAlso Not Date.TryParse(TempoMisura, t) Then Exit Sub
        ' The output is day-month-year, a slash, then 24-hour time with a literal .0 after the
        ' seconds, matching TIME DMY in the header. The invariant culture keeps the digits and
        ' separators the same on any locale.
        TempoMisura = t.ToString("dd-MM-yyyy/HH:mm:ss.0", Globalization.CultureInfo.InvariantCulture)
    End Sub

End Class
