' Reads a comma-separated FOIF survey notebook chosen in txt_file and turns each record into
' notebook entries. The header line sets the notebook name, the pressure and temperature units,
' the coordinate-order flag and default weather values. Each later line is routed by its first
' field to a parser that fills shared form fields (coordinates, instrument and prism heights,
' angle readings, distances). ComponeElementoLibretto then consumes those fields for that line.
' After the file is read, the Libretto option writes the last station and the report files, and
' the other option averages the points and fills the points grid.
Imports System.IO

Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form

#Region " Variabili "

    ' variabili per le stazioni totali (che facciano o non facciano n orientamento):

    ' misure

#End Region

#Region " Codice FOIF "

    '''<summary>
    ''' Legge il libretto FOIF.
    '''</summary>
    Public Sub leggeLibrettoFoif()
        ' tipo libretto FOIF RED-TACHO:
        TipoLibretto = 3
        ' sistema di riferimento NED:
        SistemaDiRiferimento = 1

        ' Row counter passed to ComponeElementoLibretto for every line and again to
        ' ScriveTabellaStazione for the final station.
        Dim righeTabella As Integer
        ' Set from header field 9: the value 1 swaps which of fields 2 and 3 is read as north and
        ' which as east in the record parsers below.
        Dim AngoloOrizzontale As Int16

        ' The reader uses the encoding returned by GetFileEncoding for the same path, and the wait
        ' cursor stays until one of the final branches resets it.
        Dim lettoreFile As StreamReader
        lettoreFile = New StreamReader(txt_file.Text, GetFileEncoding(txt_file.Text))
        Me.Cursor = Cursors.WaitCursor

        ' ricava il nome del libretto:
        NomeLibretto = txt_file.Text
        ' Scans backwards for the last directory separator or drive colon and keeps what follows,
        ' e.g. "C:\dati\rilievo.txt" becomes "rilievo.txt"; a path with neither stays whole. If
        ' the header parses, field 0 later replaces this value.
        For i As Integer = Len(NomeLibretto) To 1 Step -1
            If Mid(NomeLibretto, i, 1) = IO.Path.DirectorySeparatorChar Or Mid(NomeLibretto, i, 1) = ":" Then
                NomeLibretto = Mid(NomeLibretto, i + 1)
                Exit For
            End If
        Next

        ' Reset parametri
        ContaRigheG = 0
        ' Clears the per-station and per-point state left by a previous read, so the first record
        ' starts from defaults, including 20 and 760 as weather values when the header gives none.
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

        ' Shows either the measurements grid or the points grid, and only the measurements grid
        ' enables report writing.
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

        ' If the report file cannot be created, ScriveReport is turned off, so every later report
        ' step is skipped instead of writing to a missing stream.
        Try
            ' Apro e preparo il file report
            If ScriveReport Then
                myStream = New StreamWriter(ThpTempDir & "\reportlib_2.prt")
            End If
        Catch ex As Exception
            ScriveReport = False
        End Try

        RigheTab = 3
        ContaStazioni = 0
        ' The mode is re-read from the radio button and saved to the user settings, so it becomes
        ' the default for the next run and drives the final branch below.
        TrasferisceInLibretto = rbt_Libretto.Checked
        My.Settings.TrasferisceInLibretto = TrasferisceInLibretto
        My.Settings.Save()
        EsistonoMedie = False
        ContaUndo = 0
        cmb_stazioni.Items.Clear()
        contaFt = 0
        ListBoxStazioniDaMediare.Items.Clear()

        ' legge le prime due righe del file e compatta:
        Try
            ' Parses the header with estrai into StrEstr, with commas turned into dots first
            ' because Val only takes '.' as the decimal mark, e.g. Val("12,5") gives 12 while
            ' Val("12.5") gives 12.5. If anything here throws, the rest of the header is skipped
            ' and the defaults set above stay.
            Dim rigaLetta As String
            rigaLetta = lettoreFile.ReadLine()
            estrai(",", rigaLetta)
            NomeLibretto = StrEstr(0).Trim
            Dim AzimuthLib As Int16 = Val(StrEstr(5))
            Dim ZenitLib As Int16 = Val(StrEstr(6))
            UnitàPressione = Val(StrEstr(7))
            UnitàTemperatura = Val(StrEstr(8))
            AngoloOrizzontale = Val(StrEstr(9))
            Temperatura = Val(StrEstr(10).Replace(",", "."))
            Pressione = Val(StrEstr(11).Replace(",", "."))

        Catch ex As Exception
        End Try

        ' legge la terza riga:
        Try
            ' Every remaining line is split with estrai before the blank check, and blank lines go
            ' straight to the next read. The flags are cleared for each line, so a record only
            ' counts as valid or averaged when its own parser sets that.
            While Not lettoreFile.EndOfStream

                Dim rigaLetta As String
                rigaLetta = lettoreFile.ReadLine()
                estrai(",", rigaLetta)

                If rigaLetta.Trim = "" Then Continue While

                Dim scritto, MediaPresente As Boolean
                Dim NordP, EstP, QuotaP As Double
                scritto = False
                MediaPresente = False
                PuntoValido = False

                ' The first field selects the record type, and a tag not listed here still reaches
                ' ComponeElementoLibretto with the flags left False.
                Select Case StrEstr(0)
                    Case "A" ' riga punto di misura GPS CX

                        ' Field 2 is east and field 3 north when the header flag is 1, otherwise
                        ' the reverse. PuntoValido is set only after the coordinates and height
                        ' have all been read.
                        Try
                            PuntoLibretto = StrEstr(1).Trim
                            If AngoloOrizzontale = 1 Then
                                EstP = Val(StrEstr(2).Replace(",", "."))
                                NordP = Val(StrEstr(3).Replace(",", "."))
                            Else
                                NordP = Val(StrEstr(2).Replace(",", "."))
                                EstP = Val(StrEstr(3).Replace(",", "."))
                            End If
                            QuotaP = Val(StrEstr(4).Replace(",", "."))
                            Try
                                StrEstr(5).Trim()
                            Catch ex As Exception
                            End Try
                            PuntoValido = True

                        Catch ex As Exception
                        End Try

                    Case "B" '  Punto stazionamento GPS CX

                        ' Same coordinate layout as the previous record, plus a prism height in
                        ' field 5 that falls back to 0 when that field cannot be read.
                        Try
                            PuntoLibretto = StrEstr(1).Trim
                            If AngoloOrizzontale = 1 Then
                                EstP = Val(StrEstr(2).Replace(",", "."))
                                NordP = Val(StrEstr(3).Replace(",", "."))
                            Else
                                NordP = Val(StrEstr(2).Replace(",", "."))
                                EstP = Val(StrEstr(3).Replace(",", "."))
                            End If
                            QuotaP = Val(StrEstr(4).Replace(",", "."))
                            Try
                                Hprisma = Val(StrEstr(5).Replace(",", "."))
                            Catch ex As Exception
                                Hprisma = 0
                            End Try
                            Try
                                StrEstr(6).Trim()
                            Catch ex As Exception
                            End Try
                            PuntoValido = True

                        Catch ex As Exception
                        End Try

                    Case "C" ' stazione totale orientata

                        ' Station records fill the station fields. With the header flag 1, field 2
                        ' goes to NordStaz here. Fields 8 and 9 are joined with a space into
                        ' TempoMisura.
                        Try
                            PuntoLibretto = StrEstr(1).Trim
                            If Len(PuntoLibretto) > LtestoMax Then LtestoMax = Len(PuntoLibretto)
                            If AngoloOrizzontale = 1 Then
                                NordStaz = Val(StrEstr(2).Replace(",", "."))
                                EstStaz = Val(StrEstr(3).Replace(",", "."))
                            Else
                                EstStaz = Val(StrEstr(2).Replace(",", "."))
                                NordStaz = Val(StrEstr(3).Replace(",", "."))
                            End If
                            QuotaStaz = Val(StrEstr(4).Replace(",", "."))
                            Hstaz = Val(StrEstr(5).Replace(",", "."))
                            Info = StrEstr(6).Trim
                            Const lun As Integer = 8
                            TempoMisura = StrEstr(lun) & " " & StrEstr(lun + 1).ToString
                            Try
                                ' The raw field is divided by 10, and unit 2 is converted with (T
                                ' - 32) / 1.8, e.g. a raw 680 gives 68 and then 20.
                                Temperatura = Val(StrEstr(12).Replace(",", ".")) / 10
                                If UnitàTemperatura = 2 Then
                                    Temperatura = (Temperatura - 32) / 1.8
                                End If
                            Catch ex As Exception
                            End Try
                            Try
                                ' The raw field is divided by 10 and then scaled by the factor
                                ' chosen by the header's pressure unit. Unit codes not listed,
                                ' such as 2, keep the divided value unchanged.
                                Pressione = Val(StrEstr(13).Replace(",", ".")) / 10
                                Select Case UnitàPressione
                                    Case 1 ' inches hg
                                        Pressione *= 0.75
                                    Case 3 ' torr
                                        Pressione *= 25.423728813559322
                                    Case 4 ' hPa
                                        Pressione *= 0.75
                                    Case 5 ' mbar
                                        Pressione *= 51.724137931034484
                                End Select
                            Catch ex As Exception
                            End Try

                            ' Both flags are set so the builder neither writes measurements for
                            ' the station line itself nor computes an average for it.
                            scritto = True ' NON SI POSSONO SCRIVERE misure di stazione
                            MediaPresente = True ' NON DEVE essere calcolata media
                            PuntoValido = True

                        Catch ex As Exception
                        End Try

                    Case "D" ' punto ripresa totale

                        Try
                            PuntoLibretto = StrEstr(1).Trim
                            If Len(PuntoLibretto) > LtestoMax Then LtestoMax = Len(PuntoLibretto)
                            Try
                                Hprisma = Val(StrEstr(4).Replace(",", "."))
                            Catch ex As Exception
                            End Try
                            Try
                                ' Raw angle readings are divided by 7200 and scaled by 100/90,
                                ' e.g. 648000 gives 90 and then 100. The averaged values start
                                ' equal to the single reading.
                                LetturaOrizzontale = Val(StrEstr(2).Replace(",", ".")) / 7200 * 100 / 90
                                LetturaOmedia = LetturaOrizzontale
                            Catch ex As Exception
                            End Try
                            Try
                                LetturaVerticale = Val(StrEstr(3).Replace(",", ".")) / 7200 * 100 / 90
                                LetturaVmedia = LetturaVerticale
                            Catch ex As Exception
                            End Try
                            Try
                                Info = StrEstr(5).Trim
                            Catch ex As Exception
                            End Try
                            ' This record carries angles only, so both distances are zeroed to
                            ' keep values from an earlier line out of the entry.
                            DistanzaInclinata = 0
                            DistanzaMedia = 0

                            MediaPresente = True

                        Catch ex As Exception

                        End Try

                    Case "E" ' punto ripresa solo distanza GPS CX

                        Try
                            PuntoLibretto = StrEstr(1).Trim
                            If Len(PuntoLibretto) > LtestoMax Then LtestoMax = Len(PuntoLibretto)
                            Try
                                Hprisma = Val(StrEstr(4).Replace(",", "."))
                            Catch ex As Exception
                            End Try
                            ' Distances start at 0 and angles at -1, so a field that throws when
                            ' read leaves those values in place. A successful read overwrites them
                            ' with the parsed reading.
                            DistanzaInclinata = 0
                            DistanzaMedia = 0
                            Try
                                DistanzaInclinata = Val(StrEstr(6).Replace(",", "."))
                                DistanzaMedia = DistanzaInclinata
                            Catch ex As Exception
                            End Try
                            LetturaOrizzontale = -1
                            LetturaOmedia = -1
                            Try
                                LetturaOrizzontale = Val(StrEstr(2).Replace(",", ".")) / 7200 * 100 / 90
                                LetturaOmedia = LetturaOrizzontale
                            Catch ex As Exception
                            End Try
                            LetturaVerticale = -1
                            LetturaVmedia = -1
                            Try
                                LetturaVerticale = Val(StrEstr(3).Replace(",", ".")) / 7200 * 100 / 90
                                LetturaVmedia = LetturaVerticale
                            Catch ex As Exception
                            End Try
                            Try
                                StrEstr(5).Trim()
                            Catch ex As Exception
                            End Try

                            MediaPresente = True
                            PuntoValido = True

                        Catch ex As Exception

                        End Try

                    Case "L", "K" 'APERTURA GPS-L
                        Try
                            ' Coordinates follow the same header-flag order as the first record
                            ' type, with the prism height taken from field 6. The horizontal angle
                            ' from field 5 uses the same scaling as above. The vertical reading is
                            ' always left at -1.
                            PuntoLibretto = StrEstr(1).Trim
                            If AngoloOrizzontale = 1 Then
                                EstP = Val(StrEstr(2).Replace(",", "."))
                                NordP = Val(StrEstr(3).Replace(",", "."))
                            Else
                                NordP = Val(StrEstr(2).Replace(",", "."))
                                EstP = Val(StrEstr(3).Replace(",", "."))
                            End If
                            QuotaP = Val(StrEstr(4).Replace(",", "."))
                            Try
                                Hprisma = Val(StrEstr(6).Replace(",", "."))
                            Catch ex As Exception
                                Hprisma = 0
                            End Try
                            DistanzaInclinata = 0
                            DistanzaMedia = 0
                            LetturaOrizzontale = -1
                            LetturaOmedia = -1
                            Try
                                LetturaOrizzontale = Val(StrEstr(5).Replace(",", ".")) / 7200 * 100 / 90
                                LetturaOmedia = LetturaOrizzontale
                            Catch ex As Exception
                            End Try
                            LetturaVerticale = -1
                            LetturaVmedia = -1

                            PuntoValido = True

                        Catch ex As Exception

                        End Try

                End Select

                ' scrive la voce nella tabella di mia impostazione:
                ComponeElementoLibretto(MediaPresente, scritto, NordP, EstP, QuotaP, righeTabella, NomeStazione)

            End While
        Catch ex As Exception
        End Try
        ' The reader is closed after the loop whether it ended at end of file or through an
        ' exception outside the per-field handlers.
        lettoreFile.Close()
        lettoreFile.Dispose()

        If TrasferisceInLibretto Then

            Try
                ' Scrive l'ultima stazione e i suoi punti:
                If ContaStazioni > 0 Then
                    ComponeMediaMisure(ContaStazioni, ContaPunti)
                    ScriveTabellaStazione(True, Bianco, ContaStazioni, ContaPunti, righeTabella)
                    If ScriveReport Then AggiungeTabellaPunti(ContaStazioni, ContaPunti)
                End If
                ' The points report is closed first. myStream is then pointed at a new file so
                ' TestaTabella writes into reportlib_1.prt, which is closed before
                ' FormaFileTabella runs.
                If ScriveReport Then
                    Try
                        myStream.Close()
                        myStream.Dispose()
                        myStream = New StreamWriter(ThpTempDir & "\reportlib_1.prt")
                        TestaTabella()
                        myStream.Close()
                        myStream.Dispose()
                        FormaFileTabella()
                    Catch ex As Exception
                    End Try
                End If

                Me.Cursor = Cursors.Default
                LabelMessaggio.Visible = False
                ' Scrolling to row 0 is guarded because setting the first displayed row on an
                ' empty grid throws.
                If DataGridViewMisure.Rows.Count > 0 Then
                    DataGridViewMisure.FirstDisplayedScrollingRowIndex = 0
                End If
                MessaggiReport()

            Catch ex As Exception
            End Try

        Else

            Try
                ' In points mode the averages are computed before the grid is filled, since the
                ' grid shows the averaged points.
                MediaPunti()
                ScriveInGrigliaPunti()
                Me.Cursor = Cursors.Default

            Catch ex As Exception
            End Try

        End If

        ' Noclick is cleared at the end of both branches.
        Noclick = False

    End Sub

#End Region

End Class
