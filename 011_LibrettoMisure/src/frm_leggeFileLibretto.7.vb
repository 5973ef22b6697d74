' Reads a comma-separated survey book from the file named in txt_file and turns its lines into
' stations and measured points through ComponeElementoLibretto. Before each call, the routine
' fills form-level state field by field: PuntoLibretto, the station coordinates and the readings.
' Depending on TrasferisceInLibretto, the result goes either to the measurement grid, with report
' files in ThpTempDir, or to the point grid. Once the whole file has been read, the mean working
' height is computed. Then either the station tables and report are finished, or the points are
' averaged and written to the point grid.
Imports System.IO

Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form

    'Viene inizializzato con 3, ma a seconda delle informazioni presenti nel libretto può aumentare
    'Contatore delle coordinate dei punti trasferiti da estensione file gsi
    'Contatore dei punti
    'Contatore delle stazioni

    'Variabili per la lettura dei libretti grezzi
    'Nome punto
    'Misure battuto di ferro

    Public Sub LeggeLibrettoAntas()
        ' These settings are fixed for this book format, so every file read by this routine gets
        ' the same book type, reference system and units.
        TipoLibretto = 3
        SistemaDiRiferimento = 1
        UnitàPressione = 2
        UnitàTemperatura = 0

        ' Create an instance of StreamReader to read from a file.
        Dim sr As StreamReader = New StreamReader(txt_file.Text, GetFileEncoding(txt_file.Text))
        Me.Cursor = Cursors.WaitCursor
        NomeLibretto = txt_file.Text
        Dim lstr As String
        Dim EndCodeNord As Boolean
        Dim EndPag As Boolean
        'Leggo la pagina fino all'ultimo \
        Dim i As Integer
        ' Scans backwards for the last directory separator or drive colon and keeps only what
        ' follows it. For example, C:\lav\rilievo.txt gives rilievo.txt, while a name containing
        ' neither character is kept whole.
        i = Len(NomeLibretto)
        While i >= 1
            If Mid(NomeLibretto, i, 1) = IO.Path.DirectorySeparatorChar Or Mid(NomeLibretto, i, 1) = ":" Then
                NomeLibretto = Mid(NomeLibretto, i + 1)
                Exit While
            End If
            i = i - 1
        End While

        'Inizializzo le variabili
        ContaRigheG = 0
        ' Resets the per-file state shared with ComponeElementoLibretto. Temperature 20 and
        ' pressure 760 are the starting values for this file.
        AttivoStazione = 0
        AttivoPunto = 0
        SchedaPunto = 0
        PhotoPunto = 0
        TipoPunto = CompDoc.opPuntoMis.TP_Misurato
        AttivoPunto = 0
        CodiceStazione = ""
        CodicePunto = ""
        Temperatura = 20
        Pressione = 760


        ' Shows the grid that will receive the result. Transferring into the book uses the
        ' measurement grid and turns the report on; otherwise the point grid is used and
        ' ContaPuntiCoord restarts at 0.
        If TrasferisceInLibretto Then
            DataGridViewMisure.Visible = True
            DataGridViewMisure.BringToFront()
            ScriveReport = True
        Else
            DataGridViewPunti.Visible = True
            DataGridViewPunti.BringToFront()
            btn_fuoriTolleranza.Visible = False
            ScriveReport = False
            ContaPuntiCoord = 0
        End If
        Dim NordPunto, EstPunto, QuotaPunto As Double

        Dim ContaCampi As Integer
        Dim k As Integer


        ' If the report file cannot be created, reading goes on without the report.
        Try
            ' The report body is written to reportlib_2.prt for the whole read; its header goes
            ' into a separate file at the end.
            If ScriveReport Then
                myStream = New StreamWriter(ThpTempDir & "\reportlib_2.prt")
            End If
        Catch ex As Exception
            ScriveReport = False
        End Try

        'Imposto contatori
        RigheTab = 3
        ContaStazioni = 0
        ' The radio button choice is read and saved to the settings here, and the branch after the
        ' loop uses this value.
        TrasferisceInLibretto = rbt_Libretto.Checked
        My.Settings.TrasferisceInLibretto = TrasferisceInLibretto
        My.Settings.Save()

        EsistonoMedie = False
        ContaUndo = 0

        cmb_stazioni.Items.Clear()
        contaFt = 0
        ListBoxStazioniDaMediare.Items.Clear()
        QuotaMediaLavoro = 0
        ' ContaStazQuota counts the lines whose station height is non-zero, and together with
        ' QuotaMediaLavoro it gives the mean working height after the loop. LastPunto holds the
        ' name of the last station opened.
        Dim ContaStazQuota As Integer
        Dim LastPunto As String
        ContaStazQuota = 0
        LastPunto = ""
        Do While Not sr.EndOfStream

            lstr = sr.ReadLine
            ' Blank lines are skipped. Every other line is split on commas by estrai, which fills
            ' StrEstr and returns the number of fields.
            If lstr.Trim <> "" Then
                'Prendo i punti dall'intestazione del file libretto: Accetto file di testo
                ContaCampi = estrai(",", lstr)
                ' Per-line state is reset so that values from the previous line don't reach the
                ' next ComponeElementoLibretto call; the readings start at -1 and the distance at
                ' 0 on each line.
                EndCodeNord = False
                EndPag = False
                PuntoValido = False
                LetturaOrizzontale = -1
                LetturaVerticale = -1
                DistanzaInclinata = 0
                QuotaStaz = 0
                Dim ErrConv As Boolean
                ErrConv = False
                ' A line with fewer than 6 fields is a plain coordinate record in the order name,
                ' east, north, height. Any exception while handling it drops the line without a
                ' message.
                If ContaCampi < 6 Then
                    'Coordinate punti trasferiti da file GSI: ho solo 4 elementi
                    Try
                        StrEstr(0) = Replace(StrEstr(0), Chr(34), "")
                        PuntoLibretto = StrEstr(0).Trim
                        If PuntoLibretto = "" Then
                            ErrConv = True
                        End If

                        EstPunto = 0
                        NordPunto = 0
                        QuotaPunto = 0

                        Try
                            EstPunto = Val(Replace(StrEstr(1), ",", "."))
                        Catch ex As Exception
                            ErrConv = True
                        End Try
                        Try
                            NordPunto = Val(Replace(StrEstr(2), ",", "."))
                        Catch ex As Exception
                            ErrConv = True
                        End Try
                        Try
                            QuotaPunto = Val(Replace(StrEstr(3), ",", "."))
                        Catch ex As Exception
                            ErrConv = True
                        End Try
                        ' The fifth field only has its quotes removed, and a failure here is
                        ' ignored rather than rejecting the line.
                        Try
                            StrEstr(4) = Replace(StrEstr(4), Chr(34), "")
                        Catch ex As Exception
                        End Try
                        ' A point is composed only when it has a name and none of its coordinate
                        ' conversions failed.
                        If ErrConv = False Then
                            PuntoValido = True
                            ComponeElementoLibretto(EndPag, EndCodeNord, NordPunto, EstPunto, QuotaPunto, k, NomeStazione)
                        End If
                    Catch ex As Exception
                    End Try
                Else

                    'Determino il numero di elementi nella riga (se superiore a 6 un formato è il libretto completo)
                    For i = 1 To ContaCampi
                        ' Fields 1 to 6 describe the station and fields 7 to 15 describe the point
                        ' sighted from it; fields past 15 are ignored. ErrConv covers every field
                        ' of the line, so a bad station field also blocks the point.
                        StrEstr(i - 1) = Replace(StrEstr(i - 1), Chr(34), "")
                        Select Case i
                            Case 1

                                'è obbligatorio il punto in colonna 1
                                PuntoLibretto = StrEstr(i - 1).Trim
                                If PuntoLibretto = "" Then
                                    ErrConv = True
                                    ' Continue For still reads the remaining fields, but ErrConv
                                    ' now prevents both the station and the point from being
                                    ' composed.
                                    Continue For
                                End If
                                If Len(PuntoLibretto) > LtestoMax Then LtestoMax = Len(PuntoLibretto)
                                'apro una stazione
                            Case 2
                                Info = StrEstr(i - 1).Trim
                            Case 3
                                Try
                                    NordStaz = Val(Replace(StrEstr(i - 1), ",", "."))
                                Catch ex As Exception
                                    ErrConv = True
                                End Try
                            Case 4
                                Try
                                    EstStaz = Val(Replace(StrEstr(i - 1), ",", "."))

                                Catch ex As Exception
                                    ErrConv = True
                                End Try
                            Case 5
                                Try

                                    QuotaStaz = Val(Replace(StrEstr(i - 1), ",", "."))
                                    ' Zero heights are left out of the mean. The sum is taken per
                                    ' line, not per station: two lines for S1 at 100 and one line
                                    ' for S2 at 110 give (100+100+110)/3 = 103.33.
                                    If QuotaStaz <> 0 Then
                                        QuotaMediaLavoro += QuotaStaz
                                        ContaStazQuota += 1
                                    End If
                                Catch ex As Exception
                                    ErrConv = True
                                End Try

                            Case 6
                                Try
                                    Hstaz = Val(Replace(StrEstr(i - 1), ",", "."))
                                Catch ex As Exception
                                    ErrConv = True
                                End Try
                                If ErrConv = False Then
                                    ' A station is opened only when its name differs from the
                                    ' previous station opened. Consecutive lines for one station
                                    ' therefore add points without reopening it, while a station
                                    ' that reappears after a different one is opened again.
                                    If LastPunto = PuntoLibretto Then
                                        'uscirei dallo schema: ignoro
                                    Else
                                        LastPunto = PuntoLibretto
                                        EndCodeNord = True
                                        EndPag = True

                                        'Stazione e punto attivi
                                        PuntoValido = True
                                        ComponeElementoLibretto(EndPag, EndCodeNord, EstStaz, NordStaz, QuotaStaz, k, NomeStazione)
                                    End If
                                End If

                            Case 7
                                PuntoLibretto = StrEstr(i - 1).Trim
                                If PuntoLibretto = "" Then
                                    ErrConv = True
                                    Continue For
                                End If
                                If Len(PuntoLibretto) > LtestoMax Then LtestoMax = Len(PuntoLibretto)
                            Case 8
                                Info = StrEstr(i - 1).Trim
                            Case 9
                                Try

                                    Hprisma = Val(Replace(StrEstr(i - 1), ",", "."))
                                Catch ex As Exception
                                    ErrConv = True
                                End Try
                            Case 10
                                Try

                                    LetturaOrizzontale = Val(Replace(StrEstr(i - 1), ",", "."))
                                Catch ex As Exception
                                    ErrConv = True
                                End Try
                            Case 11
                                Try

                                    LetturaVerticale = Val(Replace(StrEstr(i - 1), ",", "."))
                                Catch ex As Exception
                                    ErrConv = True
                                End Try
                            Case 12
                                Try
                                    DistanzaInclinata = Val(Replace(StrEstr(i - 1), ",", "."))

                                Catch ex As Exception
                                    ErrConv = True
                                End Try
                            Case 13 ' Aggiunto rispetto libretto Sokkia
                                Try

                                    EstPunto = Val(Replace(StrEstr(i - 1), ",", "."))
                                Catch ex As Exception
                                    ErrConv = True
                                End Try
                            Case 14
                                Try

                                    NordPunto = Val(Replace(StrEstr(i - 1), ",", "."))
                                Catch ex As Exception
                                    ErrConv = True
                                End Try

                            Case 15

                                Try
                                    QuotaPunto = Val(Replace(StrEstr(i - 1), ",", "."))
                                Catch ex As Exception
                                    ErrConv = True
                                End Try
                                ' Reaching field 15 without errors composes the point, using the
                                ' single readings as the mean values. Lines with 7 to 14 fields
                                ' can open the station but never compose a point.
                                If ErrConv = False Then
                                    LetturaOmedia = LetturaOrizzontale
                                    LetturaVmedia = LetturaVerticale
                                    DistanzaMedia = DistanzaInclinata
                                    EndCodeNord = False
                                    EndPag = True
                                    PuntoValido = True
                                    ComponeElementoLibretto(EndPag, EndCodeNord, NordPunto, EstPunto, QuotaPunto, k, NomeStazione)
                                End If
                        End Select
                    Next

                End If
            End If
        Loop
        sr.Close()
        sr.Dispose()
        ' If no line had a non-zero station height, the mean falls back to 100.
        If ContaStazQuota > 0 Then
            QuotaMediaLavoro = QuotaMediaLavoro / ContaStazQuota
        Else
            QuotaMediaLavoro = 100
        End If
        TextBoxQuotaMedia.Text = MyOutFormat(QuotaMediaLavoro, Dec_Quota, 0)
        Try
            If TrasferisceInLibretto Then
                ' In measurement mode, if any station was read, its measures are averaged, the
                ' last station table is written and the point table is added to the report.
                If ContaStazioni > 0 Then
                    ComponeMediaMisure(ContaStazioni, ContaPunti)
                    ScriveTabellaStazione(True, Bianco, ContaStazioni, ContaPunti, k)
                    If ScriveReport Then AggiungeTabellaPunti(ContaStazioni, ContaPunti)
                End If
                'Conclude la tabella
                If ScriveReport Then
                    myStream.Close()
                    myStream.Dispose()
                    myStream = New StreamWriter(ThpTempDir & "\reportlib_1.prt")
                    TestaTabella()

                    myStream.Close()
                    myStream.Dispose()
                    FormaFileTabella()
                End If
                Me.Cursor = Cursors.Default
                LabelMessaggio.Visible = False
                ' The grid is scrolled to the top only when it has rows, because setting this
                ' index on an empty grid raises an error.
                If DataGridViewMisure.Rows.Count > 0 Then
                    DataGridViewMisure.FirstDisplayedScrollingRowIndex = 0
                End If
                MessaggiReport()
            Else
                ' In point mode, points are averaged before being written to the point grid.
                MediaPunti()
                ScriveInGrigliaPunti()
                Me.Cursor = Cursors.Default

            End If

        Catch ex As Exception
            ' Any failure in the final step restores the cursor, releases the report stream if one
            ' was opened and shows the error message.
            Me.Cursor = Cursors.Default
            If ScriveReport AndAlso myStream IsNot Nothing Then myStream.Dispose()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        ' This runs even when the final step failed, because the exception above is handled here.
        Noclick = False
    End Sub
End Class
