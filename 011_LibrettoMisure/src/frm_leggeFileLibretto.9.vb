' Reads a comma-separated survey field book in the Leica layout, line by line, into the form's
' shared measurement state and passes each parsed line to ComponeElementoLibretto. A header line
' supplies the book name, time stamp, prism constant, pressure and temperature. After it, the
' first field of each line selects the record type: A station, B disabled station, C prism shot, F
' coordinate point, while D and E set nothing. Every height read is added to a running sum that
' becomes the working mean height. The radio button then decides whether the data end in the
' measurement grid, with optional report files, or in the point grid.
Option Strict Off
Option Explicit On
Imports System.IO
Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form

#Region "Common"

#End Region

    '*******  Stazione
    '*******  HP
    '*******  Punto

    Sub LeggeLeicaStyle()
        ' Point coordinates persist across loop iterations, so a B line can hand its coordinates
        ' to the C line that follows it.
        Dim EstPunto, NordPunto, QuotaPunto As Double
        Dim ContaRighe As Integer
        ' Set by a B line and consumed by the next C line, which then keeps the B coordinates
        ' instead of reading its own.
        Dim LineaMediata As Boolean

        VarGlobal.TipoLibretto = 3  'LEICA (tipo di libretto)
        VarGlobal.SistemaDiRiferimento = 1  'dipende di dove inizia con leggere il file di libretto LISP 1 (meganico Est-Nord)
        'SONO O STAZIONI O PUNTI PURI
        Dim MyFileToRead As StreamReader = New StreamReader(txt_file.Text, GetFileEncoding(txt_file.Text))
        Cursor = Cursors.WaitCursor
        VarGlobal.UnitàPressione = 2  'in = pollici di mercurio mm=1 hPa=2  mb=3
        VarGlobal.UnitàTemperatura = 0
        NomeLibretto = txt_file.Text
        Dim Riga As String 'riga letta
        Dim LineaLetta, QuotaValida As Boolean
        Dim Indice As Integer
        ' Keeps only the text after the last directory separator or drive colon, so
        ' "C:\lavori\rilievo.txt" becomes "rilievo.txt"; Mid and Len are 1-based.
        For Indice = Len(NomeLibretto) To 1 Step -1
            If Mid(NomeLibretto, Indice, 1) = IO.Path.DirectorySeparatorChar Or Mid(NomeLibretto, Indice, 1) = ":" Then
                NomeLibretto = Mid(NomeLibretto, Indice + 1)
                Exit For
            End If
        Next

        ' Per-read state is reset so that nothing from a previous file leaks into this one.
        ContaRigheG = 0

        AttivoStazione = 0
        AttivoPunto = 0
        SchedaPunto = 0
        PhotoPunto = 0
        TipoPunto = CompDoc.opPuntoMis.TP_Misurato
        AttivoPunto = 0
        CodiceStazione = ""
        CodicePunto = ""

        ' Defaults used when the header line cannot supply temperature and pressure.
        Temperatura = 20
        Pressione = 760

        ' The grid shown here depends on the value of TrasferisceInLibretto held before the radio
        ' button is read further down.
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

        Dim ContaQuote As Integer

        ' A failure to create the report file turns report writing off for this read.
        Try
            If ScriveReport Then myStream = New StreamWriter(ThpTempDir & "\reportlib_2.prt")
        Catch ex As Exception
            ScriveReport = False
        End Try

        RigheTab = 3
        ContaStazioni = 0

        ' From here on, the radio button's choice decides the branch after the loop, and it is
        ' saved for the next run.
        TrasferisceInLibretto = rbt_Libretto.Checked
        My.Settings.TrasferisceInLibretto = TrasferisceInLibretto
        My.Settings.Save()

        EsistonoMedie = False
        ContaUndo = 0
        cmb_stazioni.Items.Clear()

        contaFt = 0
        ListBoxStazioniDaMediare.Items.Clear()

        '****** lettura del file libretto 
        Try

            ' The first line is always treated as the header, never as a measurement.
            Riga = MyFileToRead.ReadLine          'legge la riga di intestazione
            VarGlobal.estrai(",", Riga)


            ' Replaces the file-derived name with field 0 of the header; if the header fails
            ' before this, the file name stays.
            NomeLibretto = StrEstr(0).Trim
            TempoMisura = ""
            ' Fields 3 to 8 are joined with single spaces into one time string.
            For Indice = 3 To 8
                TempoMisura &= StrEstr(Indice)
                If Indice < 8 Then TempoMisura &= " "

            Next
            ' The field is divided by 1000, so "-30" gives -0.03. Commas become dots because Val
            ' only accepts a dot as decimal separator.
            CostantePrisma = Val(StrEstr(12).Replace(",", ".")) / 1000.0
            ' Worked example: "10130" gives 10130 / 10 = 1013, then 1013 * 750 / 1000 = 759.75.
            Pressione = Val(StrEstr(13).Replace(",", ".")) / 10 * 750 / 1000 'in bar = metri colonna mercurio
            ' The field is divided by 10, so "215" gives a temperature of 21.5.
            Temperatura = Val(StrEstr(14).Replace(",", ".")) / 10
            Dim convGon As Double = Val(StrEstr(16).Replace(",", "."))

        Catch ex As Exception    'problema di lettura della stazione

        End Try

        'legge riga per riga e apre il child 
        VarGlobal.QuotaMediaLavoro = 0
        ' ContaQuote counts the heights summed into QuotaMediaLavoro, for the average after the
        ' loop.
        ContaQuote = 0
        While Not MyFileToRead.EndOfStream

            Riga = MyFileToRead.ReadLine     ' legge la 1° riga di misura

            ' Blank lines are skipped entirely and never reach ComponeElementoLibretto.
            If Not Riga.Trim = "" Then
                LineaLetta = False
                QuotaValida = False
                ' The three flags start False on every line, so a type that does not set them
                ' passes the line on as not valid.
                PuntoValido = False
                'fa il test della riga 
                If VarGlobal.estrai(",", Riga) > 0 Then
                    Select Case StrEstr(0)
                        Case "A"
                            ' An exception anywhere in the A fields leaves the flags False,
                            ' although fields read before the failure keep their new values.
                            Try          'nuova stazione
                                PuntoLibretto = StrEstr(1).Trim 'sigla
                                If Len(PuntoLibretto) > LtestoMax Then
                                    LtestoMax = Len(PuntoLibretto)
                                End If
                                ' Station coordinates go to the station variables, not the point
                                ' ones, and their height counts toward the mean height.
                                NordStaz = Val(Replace(StrEstr(2), ",", "."))
                                EstStaz = Val(Replace(StrEstr(3), ",", "."))
                                QuotaStaz = Val(Replace(StrEstr(4), ",", "."))
                                VarGlobal.QuotaMediaLavoro += QuotaStaz
                                ContaQuote += 1
                                Hstaz = Val(Replace(StrEstr(5), ",", "."))
                                TempoMisura = ""
                                For Indice = 7 To 12
                                    TempoMisura &= StrEstr(Indice)
                                    If Indice < 12 Then TempoMisura &= " "
                                Next
                                ' Field 13 is optional; when it cannot be read, Info is cleared.
                                Try
                                    Info = StrEstr(13).Trim
                                Catch ex As Exception
                                    Info = ""
                                End Try
                                LineaLetta = True
                                QuotaValida = True
                                PuntoValido = True
                            Catch ex4 As Exception
                            End Try
                        ' A B line sets PuntoValido but not LineaLetta or QuotaValida, so for
                        ' ComponeElementoLibretto it only stores coordinates for the next C line.
                        Case "B"
                            Try    'stazione disattivata
                                PuntoLibretto = StrEstr(1).Trim 'sigla
                                NordPunto = Val(Replace(StrEstr(3), ",", "."))
                                EstPunto = Val(Replace(StrEstr(4), ",", "."))
                                QuotaPunto = Val(Replace(StrEstr(5), ",", "."))
                                VarGlobal.QuotaMediaLavoro += QuotaPunto
                                ContaQuote += 1
                                LineaMediata = True
                                PuntoValido = True
                                TempoMisura = ""
                                For Indice = 7 To 12
                                    TempoMisura &= StrEstr(Indice)
                                    If Indice < 12 Then TempoMisura &= " "
                                Next
                                Try
                                    Info = StrEstr(13).Trim
                                Catch ex As Exception
                                    Info = ""
                                End Try
                            Catch ex4 As Exception
                            End Try
                        ' A C line is a prism shot: field 7 prism height, field 5 slope distance,
                        ' fields 2 and 3 horizontal and vertical readings.
                        Case "C"             'prisma
                            PuntoLibretto = StrEstr(1).Trim 'sigla
                            If Len(PuntoLibretto) > LtestoMax Then
                                LtestoMax = Len(PuntoLibretto)
                            End If
                            Try
                                Hprisma = Val(Replace(StrEstr(7), ",", "."))                       'H prisma
                            Catch ex As Exception       'problema di lettura dell'altezza prisma
                            End Try
                            ' Distances are zeroed first, so a failed read leaves 0 rather than
                            ' the previous shot's value.
                            DistanzaInclinata = 0#
                            DistanzaMedia = 0#
                            Try
                                DistanzaInclinata = Val(Replace(StrEstr(5), ",", "."))
                                DistanzaMedia = DistanzaInclinata
                            Catch ex As Exception
                                'problema di lettura della distanza 
                            End Try
                            Try      'lettura in sessadecimali
                                ' Raw reading / 7200 * 100 / 90: a raw 324000 gives 324000 / 7200
                                ' = 45, then 45 * 100 / 90 = 50.
                                LetturaOrizzontale = Val(Replace(StrEstr(2), ",", ".")) / 7200.0# * 100.0# / 90.0#
                                LetturaOmedia = LetturaOrizzontale 'orizzontale
                            Catch ex As Exception
                                'problema di lettura della direzione 
                            End Try
                            Try      'lettura verticale
                                LetturaVerticale = Val(Replace(StrEstr(3), ",", ".")) / 7200.0# * 100.0# / 90.0#  'verticale
                                LetturaVmedia = LetturaVerticale 'verticale
                            Catch ex As Exception
                                'problema di lettura della verticale 
                            End Try
                            ' Shot lines carry their time in fields 13 to 18, later than the
                            ' station lines' 7 to 12.
                            TempoMisura = ""
                            For Indice = 13 To 18
                                TempoMisura &= StrEstr(Indice)
                                If Indice < 18 Then TempoMisura &= " "
                            Next
                            Try
                                Info = StrEstr(19).Trim
                            Catch ex As Exception
                                Info = ""
                            End Try
                            ' After a B line, the coordinates and height already taken from it are
                            ' kept and not counted twice in the mean height.
                            If Not LineaMediata Then
                                NordPunto = Val(Replace(StrEstr(8), ",", "."))
                                EstPunto = Val(Replace(StrEstr(9), ",", "."))
                                QuotaPunto = Val(Replace(StrEstr(10), ",", "."))
                                VarGlobal.QuotaMediaLavoro += QuotaPunto
                                ContaQuote += 1
                            End If
                            ' The B handoff lasts for a single C line only.
                            LineaMediata = False
                            LineaLetta = False
                            QuotaValida = True
                        ' These types read nothing, but ComponeElementoLibretto is still called
                        ' with the flags False and the previous coordinates.
                        Case "D", "E"                     'inizio Poligonale, punto Poligonale
                        ' An F line reads like a C line but always takes its own coordinates from
                        ' fields 8 to 10, whatever LineaMediata holds.
                        Case "F"                     'punto coordinatometrico
                            PuntoLibretto = StrEstr(1).Trim 'sigla
                            If Len(PuntoLibretto) > LtestoMax Then
                                LtestoMax = Len(PuntoLibretto)
                            End If
                            Try
                                Hprisma = Val(Replace(StrEstr(7), ",", "."))                       'H prisma
                            Catch ex As Exception       'problema di lettura dell'altezza prisma
                            End Try
                            DistanzaInclinata = 0#
                            DistanzaMedia = 0#
                            Try
                                DistanzaInclinata = Val(Replace(StrEstr(5), ",", "."))
                                DistanzaMedia = DistanzaInclinata
                            Catch ex As Exception
                                'problema di lettura della distanza 
                            End Try
                            Try      'lettura in sessadecimali
                                LetturaOrizzontale = Val(Replace(StrEstr(2), ",", ".")) / 7200.0# * 100.0# / 90.0#
                                LetturaOmedia = LetturaOrizzontale 'orizzontale
                            Catch ex As Exception
                                'problema di lettura della direzione 
                            End Try
                            Try      'lettura verticale
                                LetturaVerticale = Val(Replace(StrEstr(3), ",", ".")) / 7200.0# * 100.0# / 90.0#  'verticale
                                LetturaVmedia = LetturaVerticale 'verticale
                            Catch ex As Exception
                                'problema di lettura della verticale 
                            End Try

                            TempoMisura = ""
                            For Indice = 13 To 18
                                TempoMisura &= StrEstr(Indice)
                                If Indice < 18 Then TempoMisura &= " "
                            Next
                            Try
                                Info = StrEstr(19).Trim
                            Catch ex As Exception
                                Info = ""
                            End Try
                            NordPunto = Val(Replace(StrEstr(8), ",", "."))
                            EstPunto = Val(Replace(StrEstr(9), ",", "."))
                            QuotaPunto = Val(Replace(StrEstr(10), ",", "."))
                            VarGlobal.QuotaMediaLavoro += QuotaPunto
                            ContaQuote += 1
                            LineaLetta = False
                            QuotaValida = True
                            PuntoValido = True
                    End Select

                    ' Called for every non-blank line that estrai splits into at least one field,
                    ' whichever record type matched.
                    ComponeElementoLibretto(QuotaValida, LineaLetta, EstPunto, NordPunto, QuotaPunto, ContaRighe, NomeStazione)
                End If
            End If
        End While
        ' The reader is closed only here, so an exception inside the loop would leave the file
        ' open.
        MyFileToRead.Close()
        MyFileToRead.Dispose()
        ' Average of all heights read from A, B, C and F lines.
        If ContaQuote > 0 Then
            VarGlobal.QuotaMediaLavoro = VarGlobal.QuotaMediaLavoro / ContaQuote
        Else
            ' With no height read, a working mean height of 100 is used.
            VarGlobal.QuotaMediaLavoro = 100
        End If
        TextBoxQuotaMedia.Text = MyOutFormat(VarGlobal.QuotaMediaLavoro, VarGlobal.Dec_Quota, 0)

        If TrasferisceInLibretto Then
            ' Means and the station table are built only when ComponeElementoLibretto has counted
            ' at least one station.
            If ContaStazioni > 0 Then
                ComponeMediaMisure(ContaStazioni, ContaPunti)
                ScriveTabellaStazione(True, Bianco, ContaStazioni, ContaPunti, ContaRighe)
                If ScriveReport Then AggiungeTabellaPunti(ContaStazioni, ContaPunti)

            End If
            ' The body of the report is already in reportlib_2.prt; it is closed before
            ' reportlib_1.prt receives the header from TestaTabella, and FormaFileTabella runs
            ' only after both are closed.
            If ScriveReport Then
                myStream.Close()
                myStream.Dispose()
                myStream = New StreamWriter(ThpTempDir & "\reportlib_1.prt")
                TestaTabella()
                myStream.Close()
                myStream.Dispose()
                FormaFileTabella()
            End If
            Cursor = Cursors.Default
            LabelMessaggio.Visible = False
            ' Scrolls the grid back to its first row after loading.
            If DataGridViewMisure.Rows.Count > 0 Then DataGridViewMisure.FirstDisplayedScrollingRowIndex = 0
            MessaggiReport()
        Else
            'PATCH PER TRASFERIRE I PUNTI NEL PUNTATORE
            MediaPunti()
            ' In point mode, point means are computed before the point grid is filled.
            ScriveInGrigliaPunti()
            Cursor = Cursors.Default

        End If
        ' Cleared only on normal completion; an exception before this point leaves it as it was.
        Noclick = False

    End Sub


End Class
