' Reads a GSI-style survey record file line by line and turns it into station and point data for
' the form. Each non-blank line is split on spaces, and the first two characters of each word pick
' a measurement type: point name, horizontal or vertical reading, distance, code, coordinates,
' heights or prism constant. Decoded values go into shared form-level variables, and after each
' line ComponeElementoLibretto builds one element from them. When the measurement grid is chosen,
' the report is written in two temporary files that are joined at the end, and MessaggiReport then
' shows the summary. Otherwise the points are averaged and shown in the points grid.
Imports System.IO
Imports AppShared
Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form

    ' dichiarazione delle misure

    Public Sub LeggeFileGSI()
        'LIBRETTO TOPCON GTS7…
        'LIBRETTO SOUTH ….
        'File libretto codici con spazio
        VarGlobal.TipoLibretto = 3

        VarGlobal.SistemaDiRiferimento = 1

        ' flagQ and flagH are reset at the start of every line and passed to
        ' ComponeElementoLibretto. flagH is set by a point-name word (11). flagQ is set by a
        ' station word (42) or by a station coordinate word (84, 85, 86).
        Dim flagQ As Boolean
        Dim flagH As Boolean
        Dim indice As Integer
        Dim apice As Double
        Dim ApicePosizione As Integer
        Dim RigaDaElaborare As String
        Dim NomeDaRaddrizzare As String


        Dim LenPuntoLibretto As Integer



        ' QStaz, NStaz and EStaz are assigned only by words 83, 82 and 81 and are never reset
        ' between lines, so a later line without those words passes on the last values read.
        Dim QStaz As Double
        Dim NStaz As Double
        Dim EStaz As Double
        Dim ContaLetture As Integer
        Dim AngoloDaConvertire As Boolean
        Dim DistanzaOrizzontale As Double

        Dim encodingType As System.Text.Encoding
        ' The detected encoding is used to open the reader, so the file is decoded the way
        ' GetFileEncoding reports it.
        encodingType = GetFileEncoding(txt_file.Text)

        Dim fileReader As StreamReader
        fileReader = New StreamReader(txt_file.Text, encodingType)
        Me.Cursor = Cursors.WaitCursor
        NomeLibretto = txt_file.Text
        Dim ContaBar As Integer
        Dim ContaSlash As Integer
        ' Scans the path backwards for the first directory separator or drive colon and keeps only
        ' what follows. For example "C:\rilievi\job.gsi" gives "job.gsi". If neither character is
        ' found, the full text is kept.
        ContaBar = Len(NomeLibretto)
        For ContaSlash = ContaBar To 1 Step -1
            If Mid(NomeLibretto, ContaSlash, 1) = IO.Path.DirectorySeparatorChar Or Mid(NomeLibretto, ContaSlash, 1) = ":" Then
                NomeLibretto = Mid(NomeLibretto, ContaSlash + 1)
                Exit For
            End If
        Next
        ' Resets the shared reading state before the first line. These defaults apply to every
        ' element until a word in the file changes them.
        VarGlobal.UnitàPressione = 2  'mbar
        VarGlobal.UnitàTemperatura = 0 ' °C
        ContaRigheG = 0
        AttivoStazione = 0
        AttivoPunto = 0
        CodiceStazione = ""
        CodicePunto = ""
        SchedaPunto = 0
        PhotoPunto = 0
        TipoPunto = CompDoc.opPuntoMis.TP_Misurato
        Temperatura = 20
        Pressione = 760

        Dim Codifica As String = ""

        ' The chosen destination is saved in the settings, so the same radio button choice is
        ' remembered next time.
        TrasferisceInLibretto = rbt_Libretto.Checked
        My.Settings.TrasferisceInLibretto = TrasferisceInLibretto
        My.Settings.Save()

        ContaStazioni = 0


        ' The measurement grid path writes a report and counts stations. The points path hides the
        ' tolerance button and counts coordinate points instead.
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

        If ScriveReport Then


            ' The body of the report goes to reportlib_2.prt while lines are read. The header is
            ' written to reportlib_1.prt only after reading, and FormaFileTabella joins the two.
            myStream = New StreamWriter(ThpTempDir & "\reportlib_2.prt")


        End If

        ' SALTO DUE RIGHE PER AVERE LO SFONDO ANCHE SULLA PRIMA RIGA
        RigheTab = 3

        ' Flag per controllare se esistono almeno una media e quindi la possibilità di creare un report
        EsistonoMedie = False
        ' Contatore degli Undo
        ContaUndo = 0

        ' The station list and the out-of-tolerance counter are cleared here. MessaggiReport later
        ' reads contaFt and the list count to decide whether to show its dialog.
        cmb_stazioni.Items.Clear()
        contaFt = 0

        ' Azzera l'elenco delle stazioni non trattabili
        ListBoxStazioniDaMediare.Items.Clear()
        Dim TipoMisura As Int16

        ' Lines that are blank or contain only spaces are skipped, so no element is built for
        ' them.
        Do Until fileReader.EndOfStream
            ' Legge le righe se non è vuota
            RigaDaElaborare = fileReader.ReadLine
            ' Toglie gli spazi dall' inizio e dalla fine della stringa
            If RigaDaElaborare.Trim <> "" Then
                ' Se esiste un asterisco all'inizio lo toglie
                If RigaDaElaborare.StartsWith("*") Then
                    ' Only one leading asterisk is removed. The word codes are then read from the
                    ' first characters of each field.
                    RigaDaElaborare = Mid(RigaDaElaborare, 2)
                End If

                ' The count returned by estrai is used as the number of fields, and those fields
                ' are read from StrEstr with a zero-based index.
                Dim NumCampi As Int16 = estrai(" ", RigaDaElaborare)
                flagQ = False
                flagH = False
                PuntoValido = False
                For indice = 1 To NumCampi

                    ' Val returns 0 when the first two characters are not digits, so no Case
                    ' matches and the word is ignored.
                    TipoMisura = Val(Mid(StrEstr(indice - 1), 1, 2))

                    Select Case TipoMisura
                        Case 11
                            ' The value starts after the first "+", or after the first "-" if
                            ' there is no "+". A word with neither sign leaves the point invalid
                            ' and flagH false.
                            ApicePosizione = InStr(StrEstr(indice - 1), "+")
                            If ApicePosizione = 0 Then ApicePosizione = InStr(StrEstr(indice - 1), "-")
                            If ApicePosizione > 0 Then
                                PuntoLibretto = Mid(StrEstr(indice - 1), ApicePosizione + 1)
                                NomeDaRaddrizzare = PuntoLibretto

                                LenPuntoLibretto = Len(NomeDaRaddrizzare)
                                ' Strips leading zeros from the name. For example "00000P12"
                                ' becomes "P12". A name made only of zeros becomes an empty
                                ' string.
                                For ApicePosizione = 1 To LenPuntoLibretto
                                    If Mid(NomeDaRaddrizzare, ApicePosizione, 1) <> "0" Then
                                        Exit For
                                    End If
                                    PuntoLibretto = Mid(NomeDaRaddrizzare, ApicePosizione + 1)
                                Next
                                ' LtestoMax keeps the longest point name seen in the file.
                                If Len(PuntoLibretto) > LtestoMax Then LtestoMax = Len(PuntoLibretto)
                                flagH = True
                                PuntoValido = True
                            End If
                        Case 21
                            ' Lettura orizzontale
                            apice = 100000
                            AngoloDaConvertire = False
                            Try
                                ' The sixth character is the unit digit. When it is "4", the
                                ' reading is passed to TraAngCG after scaling.
                                If Mid(StrEstr(indice - 1), 6, 1) = "4" Then AngoloDaConvertire = True
                            Catch ex As Exception

                            End Try
                            Try
                                ' Characters from the seventh onward are the signed value. A comma
                                ' is replaced by a dot so that Val can read it. For example
                                ' "21.324+01234567" gives 1234567 / 100000 = 12.34567.
                                LetturaOrizzontale = Val(Replace(Mid(StrEstr(indice - 1), 7), ",", ".")) / apice
                                If AngoloDaConvertire Then TraAngCG(LetturaOrizzontale)
                                LetturaOmedia = LetturaOrizzontale
                            Catch ex As Exception

                            End Try
                        Case 22
                            ' Lettura verticale
                            apice = 100000
                            AngoloDaConvertire = False
                            Try
                                If Mid(StrEstr(indice - 1), 6, 1) = "4" Then AngoloDaConvertire = True
                            Catch ex As Exception

                            End Try
                            Try
                                ' Decoded in the same way as the horizontal reading. The result is
                                ' kept as LetturaVerticale, which the horizontal-distance word
                                ' (32) uses later.
                                LetturaVerticale = Val(Replace(Mid(StrEstr(indice - 1), 7), ",", ".")) / apice
                                If AngoloDaConvertire Then TraAngCG(LetturaVerticale)
                                LetturaVmedia = LetturaVerticale
                            Catch ex As Exception

                            End Try
                        Case 31
                            ' Distanza inclinata
                            apice = 1000 ' "+00.350"
                            Try
                                If Mid(StrEstr(indice - 1), 6, 1) = "6" Then apice = 10000
                                If Mid(StrEstr(indice - 1), 6, 1) = "8" Then apice = 100000
                            Catch ex As Exception

                            End Try
                            Try
                                DistanzaInclinata = Val(Replace(Mid(StrEstr(indice - 1), 7), ",", ".")) / apice
                                DistanzaMedia = DistanzaInclinata
                            Catch ex As Exception

                            End Try

                        Case 32
                            ' Distanza orizzontale
                            apice = 1000 ' "+00.350"
                            Try
                                If Mid(StrEstr(indice - 1), 6, 1) = "6" Then apice = 10000
                                If Mid(StrEstr(indice - 1), 6, 1) = "8" Then apice = 100000
                            Catch ex As Exception

                            End Try
                            Try
                                DistanzaOrizzontale = Val(Replace(Mid(StrEstr(indice - 1), 7), ",", ".")) / apice
                                If LetturaVerticale > 0 Then
                                    ' Turns the horizontal distance into a slope distance by
                                    ' dividing by the sine of the vertical reading, with 200 taken
                                    ' as a half turn. With V = 100, sin is 1 and the distance is
                                    ' unchanged. LetturaVerticale is not reset per line, so it may
                                    ' come from an earlier word or line. A non-positive value
                                    ' leaves the distance as read.
                                    DistanzaOrizzontale /= Math.Sin(LetturaVerticale * Math.PI / 200)
                                End If
                                DistanzaInclinata = DistanzaOrizzontale
                            Catch ex As Exception
                                ' If decoding fails, the slope distance is set to zero, and
                                ' DistanzaMedia below still takes that value.
                                DistanzaInclinata = 0
                            End Try
                            DistanzaMedia = DistanzaInclinata

                        Case 41
                            ' Codice Punto
                            NomeDaRaddrizzare = Mid(StrEstr(indice - 1), 8)
                            Info = NomeDaRaddrizzare

                            ' IN questo caso potrebbe esistere il codice punto ma non il punto e allora ci lascia una P senza numero

                            LenPuntoLibretto = Len(NomeDaRaddrizzare)
                            For ApicePosizione = 1 To LenPuntoLibretto
                                If Mid(NomeDaRaddrizzare, ApicePosizione, 1) <> "0" Then
                                    Exit For
                                End If
                                Info = Mid(NomeDaRaddrizzare, ApicePosizione + 1)
                            Next
                        Case 42
                            'Info  + S1
                            If indice - 1 > 0 Then
                                Try
                                    ' Word 42 is read as a station name only when the word just
                                    ' before it is a 41 code containing "OCUPAR". The name is then
                                    ' taken after the sign, with leading zeros stripped, and
                                    ' LunghezzaCampo keeps the longest one.
                                    If Mid(StrEstr(indice - 2), 1, 2) = "41" AndAlso InStr(StrEstr(indice - 2), "OCUPAR") > 0 Then
                                        ApicePosizione = InStr(StrEstr(indice - 1), "+")
                                        If ApicePosizione = 0 Then ApicePosizione = InStr(StrEstr(indice - 1), "-")
                                        If ApicePosizione > 0 Then
                                            PuntoLibretto = Mid(StrEstr(indice - 1), ApicePosizione + 1)
                                            NomeDaRaddrizzare = PuntoLibretto

                                            ' IN questo caso potrebbe esistere il codice punto ma non il punto e allora ci lascia una P senza numero

                                            LenPuntoLibretto = Len(NomeDaRaddrizzare)
                                            For ApicePosizione = 1 To LenPuntoLibretto
                                                If Mid(NomeDaRaddrizzare, ApicePosizione, 1) <> "0" Then
                                                    Exit For
                                                End If
                                                PuntoLibretto = Mid(NomeDaRaddrizzare, ApicePosizione + 1)
                                            Next
                                            If Len(PuntoLibretto) > LunghezzaCampo Then LunghezzaCampo = Len(PuntoLibretto)
                                            ' This sets flagQ without flagH, so the line is passed
                                            ' on as a station line, not a measured point.
                                            flagQ = True ' Per considerare i punti con solo info (la quota della battuta).....
                                        End If
                                    End If
                                Catch ex As Exception

                                End Try


                            End If

                        Case 43
                            ' Codice Info  Punti battuti E LE STAZIONI
                            NomeDaRaddrizzare = Mid(StrEstr(indice - 1), 8)
                            ' Word 43 fills Info only when Info is still empty and is not one of
                            ' the two excluded codes. A code already set by word 41 is never
                            ' overwritten.
                            If Info = "OCUPAR" Or Info = "RE" Then
                                ' Codice Non Valido
                            ElseIf NomeDaRaddrizzare <> "" And Info = "" Then
                                Info = NomeDaRaddrizzare

                                ' IN questo caso potrebbe esistere il codice punto ma non il punto e allora ci lascia una P senza numero

                                LenPuntoLibretto = Len(NomeDaRaddrizzare)
                                For ApicePosizione = 1 To LenPuntoLibretto
                                    If Mid(NomeDaRaddrizzare, ApicePosizione, 1) <> "0" Then
                                        Exit For
                                    End If
                                    Info = Mid(NomeDaRaddrizzare, ApicePosizione + 1)
                                Next

                            End If

                        ' These word codes are recognised but deliberately ignored.
                        Case 71, 72, 73, 74, 75, 76, 77, 78, 79, 80

                        Case 86
                            apice = 1000 ' "+00.350"
                            If Mid(StrEstr(indice - 1), 6, 1) = "6" Then apice = 10000
                            If Mid(StrEstr(indice - 1), 6, 1) = "8" Then apice = 100000
                            Try
                                ' Words 84, 85 and 86 set the station coordinates in the shared
                                ' variables and mark the line as valid. They use the same
                                ' unit-digit scaling as distances.
                                QuotaStaz = Val(Replace(Mid(StrEstr(indice - 1), 7), ",", ".")) / apice
                                flagQ = True
                                PuntoValido = True
                            Catch ex As Exception

                            End Try
                        Case 85
                            apice = 1000 ' "+00.350"
                            If Mid(StrEstr(indice - 1), 6, 1) = "6" Then apice = 10000
                            If Mid(StrEstr(indice - 1), 6, 1) = "8" Then apice = 100000
                            Try
                                NordStaz = Val(Replace(Mid(StrEstr(indice - 1), 7), ",", ".")) / apice
                                flagQ = True
                                PuntoValido = True
                            Catch ex As Exception

                            End Try

                        Case 84
                            apice = 1000 ' "+00.350"
                            If Mid(StrEstr(indice - 1), 6, 1) = "6" Then apice = 10000
                            If Mid(StrEstr(indice - 1), 6, 1) = "8" Then apice = 100000
                            Try
                                EstStaz = Val(Replace(Mid(StrEstr(indice - 1), 7), ",", ".")) / apice
                                flagQ = True
                                PuntoValido = True
                            Catch ex As Exception

                            End Try

                        Case 88
                            ' ALTEZZA STRUMENTO
                            apice = 1000 ' "+00.350"
                            If Mid(StrEstr(indice - 1), 6, 1) = "6" Then apice = 10000
                            If Mid(StrEstr(indice - 1), 6, 1) = "8" Then apice = 100000
                            Try
                                ' Instrument and prism heights use the same 1000, 10000 or 100000
                                ' scaling. They stay in the shared fields for following lines
                                ' until another 88 or 87 word arrives.
                                Hstaz = Val(Replace(Mid(StrEstr(indice - 1), 7), ",", ".")) / apice
                            Catch ex As Exception

                            End Try
                        Case 87
                            ' ALTEZZA PRISMA
                            apice = 1000 ' "+00.350"
                            If Mid(StrEstr(indice - 1), 6, 1) = "6" Then apice = 10000
                            If Mid(StrEstr(indice - 1), 6, 1) = "8" Then apice = 100000
                            Try
                                Hprisma = Val(Replace(Mid(StrEstr(indice - 1), 7), ",", ".")) / apice
                            Catch ex As Exception

                            End Try
                        Case 83
                            ' ALTEZZA Codice del punto
                            apice = 1000 ' "+00.350"
                            If Mid(StrEstr(indice - 1), 6, 1) = "6" Then apice = 10000
                            If Mid(StrEstr(indice - 1), 6, 1) = "8" Then apice = 100000
                            Try
                                QStaz = Val(Replace(Mid(StrEstr(indice - 1), 7), ",", ".")) / apice
                            Catch ex As Exception

                            End Try

                        Case 82
                            ' Nord

                            apice = 1000 ' "+00.350"
                            If Mid(StrEstr(indice - 1), 6, 1) = "6" Then apice = 10000
                            If Mid(StrEstr(indice - 1), 6, 1) = "8" Then apice = 100000
                            Try
                                NStaz = Val(Replace(Mid(StrEstr(indice - 1), 7), ",", ".")) / apice
                            Catch ex As Exception

                            End Try

                        Case 81
                            ' Est

                            apice = 1000 ' "+00.350"
                            If Mid(StrEstr(indice - 1), 6, 1) = "6" Then apice = 10000
                            If Mid(StrEstr(indice - 1), 6, 1) = "8" Then apice = 100000
                            Try
                                EStaz = Val(Replace(Mid(StrEstr(indice - 1), 7), ",", ".")) / apice
                            Catch ex As Exception

                            End Try

                        Case 58 ' Pressione Temperatura e Prisma
                            ' The prism constant always uses a fixed scale of 10000, whatever the
                            ' unit digit. Words 58 and 51 both write the same field.
                            apice = 10000
                            Try
                                CostantePrisma = Val(Replace(Mid(StrEstr(indice - 1), 7), ",", ".")) / apice
                            Catch ex As Exception

                            End Try
                        Case 51
                            apice = 10000
                            Try
                                CostantePrisma = Val(Replace(Mid(StrEstr(indice - 1), 7), ",", ".")) / apice
                            Catch ex As Exception

                            End Try
                    End Select
                Next
                ' Called once per non-blank line, after all of its words, so the element sees
                ' every value decoded from that line plus any values kept from earlier lines.
                ComponeElementoLibretto(flagH, flagQ, EStaz, NStaz, QStaz, ContaLetture, Codifica)
            End If
        Loop
        ' The reader is closed before the averaging and table steps, which work only on the data
        ' already collected.
        fileReader.Close()
        fileReader.Dispose()

        If TrasferisceInLibretto Then
            ' Se legge i dati dal file farlo alla fine in modo che se esistono più misure (TP e TS) le usa tutte
            If ContaStazioni > 0 Then
                ' The averaging and station table run only when at least one station was counted.
                ' Without stations, no point table is added to the report.
                ComponeMediaMisure(ContaStazioni, ContaPunti)

                ScriveTabellaStazione(True, Bianco, ContaStazioni, ContaPunti, ContaLetture)
                ' Aggiungere i punti BATTUTI
                If ScriveReport Then AggiungeTabellaPunti(ContaStazioni, ContaPunti)


            End If

            If ScriveReport Then
                ' The report body is closed before myStream is reopened on reportlib_1.prt.
                ' TestaTabella then runs while myStream points at the header file.
                myStream.Close()
                myStream.Dispose()
                myStream = New StreamWriter(ThpTempDir & "\reportlib_1.prt")

                TestaTabella()
                myStream.Close()
                myStream.Dispose()
                ' ***********************************************************************
                '       PER RIUNIRE LE DUE PARTI DEL FILE
                ' ***********************************************************************
                FormaFileTabella()
                ' ***********************************************************************
            End If
            ' In both branches the wait cursor is restored only after all writing and grid filling
            ' has finished.
            Me.Cursor = Cursors.Default
            ' Fa vedere comunque la prima riga
            If DataGridViewMisure.Rows.Count > 0 Then DataGridViewMisure.FirstDisplayedScrollingRowIndex = 0
            LabelMessaggio.Visible = False
            MessaggiReport()
        Else
            ' In the points path the averaging is done by MediaPunti. MessaggiReport is not called
            ' here, so the report prompt and menu state are left unchanged.
            MediaPunti()
            ScriveInGrigliaPunti()
            Me.Cursor = Cursors.Default

        End If
        Noclick = False
    End Sub

    ''' <summary>
    ''' Builds a summary dialog when there are out-of-tolerance measurements or stations that could
    ''' not be averaged. It offers to open the raw report when averages exist, and enables the
    ''' averaging menu items only when averages exist.
    ''' </summary>
    Sub MessaggiReport()
        btn_fuoriTolleranza.Visible = False
        ' The dialog opens with the file path and then one line for each non-zero count. The
        ' closing text depends on whether any measurement is out of tolerance.
        If contaFt > 0 Or ListBoxStazioniDaMediare.Items.Count > 0 Then
            Dim QuestoMessaggio As New frm_messaggio
            QuestoMessaggio.LabelMessaggio.Text = MsgLoader.GetMsg(40073) & " " & txt_file.Text & vbCrLf
            If ListBoxStazioniDaMediare.Items.Count > 0 Then
                QuestoMessaggio.LabelMessaggio.Text &= MsgLoader.GetMsg(40075) & " " & ListBoxStazioniDaMediare.Items.Count.ToString & vbCrLf
            End If
            If contaFt > 0 Then
                QuestoMessaggio.LabelMessaggio.Text &= MsgLoader.GetMsg(40074) & " " & contaFt.ToString & vbCrLf
                ' The out-of-tolerance button is hidden at the start and shown again only when
                ' contaFt is above zero.
                btn_fuoriTolleranza.Visible = True
            End If

            QuestoMessaggio.LabelMessaggio.Text &= vbCrLf
            If contaFt > 0 Then
                QuestoMessaggio.LabelMessaggio.Text &= MsgLoader.GetMsg(40076)
            Else
                QuestoMessaggio.LabelMessaggio.Text &= MsgLoader.GetMsg(40195)
            End If

            QuestoMessaggio.ShowDialog()

        End If


        ' The report is offered only when a report file was written and at least one average
        ' exists. Otherwise there is nothing to show.
        If ScriveReport And EsistonoMedie Then
            If MessageBox.Show(FileLibretto & " " & MsgLoader.GetMsg(40196), MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                MostraReport("raw")
                Me.Cursor = Cursors.Default
            End If
        End If
        ' All three menu items follow EsistonoMedie, so they stay disabled after a file that
        ' produced no averages.
        VisualizzaMisureMediateToolStripMenuItem.Enabled = EsistonoMedie
        VisualizzaTutteLeMisureToolStripMenuItem.Enabled = EsistonoMedie
        CalcolaMedieToolStripMenuItem.Enabled = EsistonoMedie

        LabelMessaggio.Visible = True
        LabelMessaggio.Text = MsgLoader.GetMsg(40197)
        ' Sets the averaged-measurements view as the current menu operation, in line with the
        ' message shown just above.
        OperazioneMenu = "visualizzamediate"

        Try
            ' Selects the first station in the combo box. When FieldBook holds no station, the
            ' error is swallowed and the text stays unchanged.
            cmb_stazioni.Text = FieldBook(0).NomeStazione
        Catch ex As Exception

        End Try

    End Sub

End Class
