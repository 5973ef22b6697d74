' Saves and restores the whole VarGlobal.FieldBook as numbered temporary text files so that a
' calculation can be undone. It also re-runs the instrument corrections on every observation after
' a parameter dialog, and resets the traverse-calculation controls. ContaUndo works as a stack
' counter: ScriveUndo writes snapshot N+1 and leggeUndo reads and deletes snapshot N, so the most
' recent snapshot is restored first. Both methods share FileUndo, ThpTempDir and the header fields
' OperazioneMenu, TestoMess, EsistonoMedie and StriIntest. RipetizioneCalcolo depends on an
' earlier ScriveUndo; without one, leggeUndo finds no file and the book stays as it is.
Imports AppShared

Partial Public Class frm_CalcoliTopografici
    Inherits System.Windows.Forms.Form

#Region "Calcolo poligonale aperta con orientamento compattato"
#Region "Variabili pubbliche correlate al form"


#End Region
#End Region
#Region "Variabili private"
#End Region
#Region "Indici degli array pubblici che contengono stringhe come testi o le stringhe di intestazione dei file"
#End Region

#Region "Undo"
    ''' <summary>
    ''' Pushes a full copy of FieldBook and its header fields onto the undo stack as a
    ''' Chr(1)-separated text file. If opening or writing fails, the counter, the file and the user
    ''' see the same result: no snapshot, ContaUndo back where it was, and a warning.
    ''' </summary>
    Public Sub ScriveUndo()
        ' ''Scrive il file di undo per le misure di FieldBook

        Dim i, j As Integer
        Dim SWUndo As System.IO.StreamWriter = Nothing

        ' The counter is raised before the file is opened so each snapshot gets a new number. For
        ' example, with ContaUndo = 2 this call writes FieldBookUndo_3.tmp, which the next
        ' leggeUndo will read.
        ContaUndo += 1

        ' leggeUndo builds the same path from ContaUndo, so the name pattern must stay identical
        ' in both methods.
        FileUndo = ThpTempDir & "\FieldBookUndo_" & ContaUndo.ToString & ".tmp"
        Try
            ' The False argument overwrites any older file with the same number. Encoding.Default
            ' must match the encoding leggeUndo reads with, or non-ASCII names and codes would
            ' come back altered.
            SWUndo = New System.IO.StreamWriter(FileUndo, False, System.Text.Encoding.Default)
        Catch ex As Exception
            ' Rolling back the counter keeps ContaUndo pointing at the last snapshot that really
            ' exists.
            ContaUndo -= 1
            MessageBox.Show(MsgLoader.GetMsg(40096) & vbCrLf & ex.Message, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try

        ' File layout: five header lines, then for each station one field line, one point-count
        ' line and that many point lines. leggeUndo reads them back in exactly this order.
        Try
            ' ''Scrittura

            ''tipo operazione, utile in ripristino
            SWUndo.WriteLine(OperazioneMenu)
            ''testo messaggio
            SWUndo.WriteLine(TestoMess)
            ''testo controllo esistenza medie (Boolean)
            SWUndo.WriteLine(EsistonoMedie.ToString)
            ''stringa intestazione file (StriIntest)
            SWUndo.WriteLine(StriIntest)
            ''numero di stazioni contenute in LibrettoMisure
            SWUndo.WriteLine(VarGlobal.FieldBook.Length.ToString)
            ''****************************************
            ''Dati stazioni
            ''****************************************
            For i = 1 To VarGlobal.FieldBook.Length

                ' The station line has 22 fields. Their order must match indices 0–21 in
                ' leggeUndo, and text fields must not contain Chr(1) or the later fields would
                ' shift. Numbers are written with a dot, so on a decimal-comma system 1234,56 is
                ' stored as "1234.56", which Val reads back regardless of culture.
                SWUndo.WriteLine(VarGlobal.FieldBook(i - 1).NomeStazione & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).HsStazione.ToString.Replace(",", ".") & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).InfoStazione & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).CodiceStazione & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).TipoStazione.ToString & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).CoordinateStazione.x.ToString.Replace(",", ".") & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).CoordinateStazione.y.ToString.Replace(",", ".") & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).CoordinateStazione.z.ToString.Replace(",", ".") & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).GeograficheStazione.Lat.ToString.Replace(",", ".") & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).GeograficheStazione.Lon.ToString.ToString.Replace(",", ".") & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).GeograficheStazione.Alt.ToString.ToString.Replace(",", ".") & _
                                 Chr(1) & VarGlobal.FieldBook(i - 1).AttivoStazione.ToString & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).LayerStazione & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).ColoreSimbStazione.ToString & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).ColoreTxtStazione.ToString & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).DimSimbStazione.ToString.Replace(",", ".") & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).RotSimbStazione.ToString.Replace(",", ".") & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).HFontStazione.ToString.Replace(",", ".") & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).NomeFontStazione & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).OffsetStazione.x.ToString.Replace(",", ".") & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).OffsetStazione.y.ToString.Replace(",", ".") & Chr(1) & _
                                 VarGlobal.FieldBook(i - 1).SimboloStazione)
                ' A station whose NomePunto is Nothing still gets a count line of "0". This way
                ' the reader always finds a count after each station line, and the point loop
                ' below runs zero times.
                SWUndo.WriteLine(If(VarGlobal.FieldBook(i - 1).NomePunto Is Nothing, 0, VarGlobal.FieldBook(i - 1).NomePunto.Length).ToString)
                ''******************************************************
                ''Dati puntovarLib sequenza delle battute
                ''*****************************************************
                For j = 1 To If(VarGlobal.FieldBook(i - 1).NomePunto Is Nothing, 0, VarGlobal.FieldBook(i - 1).NomePunto.Length)
                    Dim MieStringhe As String
                    ' The point line has 48 fields, matching indices 0–47 in leggeUndo.
                    ' TempoMisura comes last and is written as plain text, not converted.
                    MieStringhe = VarGlobal.FieldBook(i - 1).NomePunto(j - 1) & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).HpPunto(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).InfoPunto(j - 1) & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).CodicePunto(j - 1) & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).LOdiritta(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).LOrovescia(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).LOmedia(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).LOcorretta(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).LOcalcolo(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).LVdiritta(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).LVrovescia(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).LVmedia(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).LVcorretta(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).LVcalcolo(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).DTdiritta(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).DTrovescia(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).DTmedia(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).DTcorretta(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).DTcalcolo(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).DTorizzontale(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).Dislivello(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).Temperatura(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).Pressione(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).ECCtrasversale(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).ECCorizzontale(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).CostantePrisma(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).TipoPunto(j - 1).ToString & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).CoordinatePunto(j - 1).x.ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).CoordinatePunto(j - 1).y.ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).CoordinatePunto(j - 1).z.ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).GeografichePunto(j - 1).Lat.ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).GeografichePunto(j - 1).Lon.ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).GeografichePunto(j - 1).Alt.ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).SchedaPunto(j - 1).ToString & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).PhotoPunto(j - 1).ToString & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).StratoPunto(j - 1).ToString & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).AttivoPunto(j - 1).ToString & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).LayerPunto(j - 1).ToString & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).ColoreSimbPunto(j - 1).ToString & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).ColoreTxtPunto(j - 1).ToString & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).DimSimbPunto(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).RotSimbPunto(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).HFontPunto(j - 1).ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).NomeFontPunto(j - 1) & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).OffsetPunto(j - 1).x.ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).OffsetPunto(j - 1).y.ToString.Replace(",", ".") & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).SimboloPunto(j - 1).ToString & Chr(1) & _
                    VarGlobal.FieldBook(i - 1).TempoMisura(j - 1)
                    SWUndo.WriteLine(MieStringhe)
                Next
            Next

        Catch ex As Exception
            ' Disposing sits in its own Try so that a failure while closing cannot skip the
            ' delete. Deleting the partial file means a half-written snapshot is never picked up
            ' by leggeUndo.
            Try
                SWUndo.Dispose()
            Catch
            End Try
            System.IO.File.Delete(FileUndo)
            ContaUndo -= 1
            MessageBox.Show(MsgLoader.GetMsg(40096) & vbCrLf & ex.Message, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        ' The writer is closed after a complete write, so the file handle is released
        ' before leggeUndo or a later ScriveUndo opens the path.
        SWUndo.Close()
        SWUndo.Dispose()

    End Sub

    ''' <summary>
    ''' Pops the newest snapshot, numbered ContaUndo, back into FieldBook and the header fields. If
    ''' no file with that number exists, only the cursor is reset. Read errors are shown to the user
    ''' and not rethrown, so callers continue either way.
    ''' </summary>
    Public Sub leggeUndo()

        Dim SRUndo As System.IO.StreamReader = Nothing
        Dim intSize As Integer
        ' Uses the same path pattern as ScriveUndo. No increment happens here, so this is the file
        ' written by the last successful ScriveUndo.
        FileUndo = ThpTempDir & "\FieldBookUndo_" & ContaUndo.ToString & ".tmp"
        If IO.File.Exists(FileUndo) Then
            Me.Cursor = Cursors.WaitCursor
            SRUndo = New System.IO.StreamReader(FileUndo, System.Text.Encoding.Default)
            Dim linea As String
            ' Same separator the writer placed between fields.
            Dim sKey$ = Chr(1)
            Dim K% = 0

            Me.Cursor = Cursors.WaitCursor
            Try
                ''lettura dati
                ''tipo operazione: memorizla in stringa per gestione dopo lettura
                OperazioneMenu = SRUndo.ReadLine
                ''testo messaggio
                TestoMess = SRUndo.ReadLine
                ''esistonoMedie
                EsistonoMedie = Convert.ToBoolean(SRUndo.ReadLine)
                ' Header lines are read in the order ScriveUndo wrote them. Any change to that
                ' order must be made in both methods.
                StriIntest = SRUndo.ReadLine
                ''numero di stazioni contenute nel file
                intSize = Val(SRUndo.ReadLine)
                ' The array takes the stored station count. With a count of 0 the upper bound is
                ' -1 and the array becomes empty. Preserve keeps the surviving elements, but every
                ' member stored in the file is overwritten below.
                ReDim Preserve VarGlobal.FieldBook(0 To intSize - 1)

                For K = 1 To intSize

                    linea = SRUndo.ReadLine
                    ' estrai is called with the separator and the line, and the fields are then
                    ' taken from StrEstr by position, so these indices must follow the writer's
                    ' order.
                    VarGlobal.estrai(sKey, linea)
                    VarGlobal.FieldBook(K - 1).NomeStazione = StrEstr(0)
                    ' Val reads up to the first character it cannot parse and always takes '.' as
                    ' the decimal point, so "1.6" gives 1.6 and an empty field gives 0. The
                    ' Replace turns any comma into a dot first.
                    VarGlobal.FieldBook(K - 1).HsStazione = Val(StrEstr(1).Replace(",", "."))
                    'APPOSTO
                    VarGlobal.FieldBook(K - 1).InfoStazione = StrEstr(2)
                    VarGlobal.FieldBook(K - 1).CodiceStazione = StrEstr(3)

                    ' Type, layer, colour and symbol values go back through Val of the text that
                    ' ToString wrote for them.
                    VarGlobal.FieldBook(K - 1).TipoStazione = Val(StrEstr(4))
                    VarGlobal.FieldBook(K - 1).CoordinateStazione.x = Val(StrEstr(5).Replace(",", "."))
                    VarGlobal.FieldBook(K - 1).CoordinateStazione.y = Val(StrEstr(6).Replace(",", "."))
                    VarGlobal.FieldBook(K - 1).CoordinateStazione.z = Val(StrEstr(7).Replace(",", "."))
                    VarGlobal.FieldBook(K - 1).GeograficheStazione.Lat = Val(StrEstr(8).Replace(",", "."))
                    VarGlobal.FieldBook(K - 1).GeograficheStazione.Lon = Val(StrEstr(9).Replace(",", "."))
                    VarGlobal.FieldBook(K - 1).GeograficheStazione.Alt = Val(StrEstr(10).Replace(",", "."))
                    VarGlobal.FieldBook(K - 1).AttivoStazione = Val(StrEstr(11))
                    VarGlobal.FieldBook(K - 1).LayerStazione = Val(StrEstr(12))
                    VarGlobal.FieldBook(K - 1).ColoreSimbStazione = Val(StrEstr(13))
                    VarGlobal.FieldBook(K - 1).ColoreTxtStazione = Val(StrEstr(14))
                    VarGlobal.FieldBook(K - 1).DimSimbStazione = Val(StrEstr(15).Replace(",", "."))
                    VarGlobal.FieldBook(K - 1).RotSimbStazione = Val(StrEstr(16).Replace(",", "."))
                    VarGlobal.FieldBook(K - 1).HFontStazione = Val(StrEstr(17).Replace(",", "."))
                    VarGlobal.FieldBook(K - 1).NomeFontStazione = StrEstr(18)
                    VarGlobal.FieldBook(K - 1).OffsetStazione.x = Val(StrEstr(19).Replace(",", "."))
                    VarGlobal.FieldBook(K - 1).OffsetStazione.y = Val(StrEstr(20).Replace(",", "."))
                    VarGlobal.FieldBook(K - 1).SimboloStazione = Val(StrEstr(21))
                    ''numeri elementi array NomePunto
                    Dim intSize2 As Integer
                    ' This is the count line written after each station line; its value sets the
                    ' length of every per-point array of this station.
                    intSize2 = Val(SRUndo.ReadLine)
                    ' The loop below writes indices 0 to intSize2-1 into the per-point arrays of
                    ' station K-1, so this call must leave them at least that long.
                    VarGlobal.Ridimensiona(K, intSize2)
                    For i As Integer = 1 To intSize2
                        linea = SRUndo.ReadLine
                        VarGlobal.estrai(sKey, linea)
                        VarGlobal.FieldBook(K - 1).NomePunto(i - 1) = StrEstr(0)
                        VarGlobal.FieldBook(K - 1).HpPunto(i - 1) = Val(StrEstr(1).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).InfoPunto(i - 1) = StrEstr(2)
                        VarGlobal.FieldBook(K - 1).CodicePunto(i - 1) = StrEstr(3)

                        ' Indices 4–25 hold the readings and their derived values, in the same
                        ' order as the writer: horizontal, vertical and distance groups, then
                        ' elevation difference, temperature, pressure, eccentricities and prism
                        ' constant.
                        VarGlobal.FieldBook(K - 1).LOdiritta(i - 1) = Val(StrEstr(4).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).LOrovescia(i - 1) = Val(StrEstr(5).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).LOmedia(i - 1) = Val(StrEstr(6).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).LOcorretta(i - 1) = Val(StrEstr(7).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).LOcalcolo(i - 1) = Val(StrEstr(8).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).LVdiritta(i - 1) = Val(StrEstr(9).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).LVrovescia(i - 1) = Val(StrEstr(10).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).LVmedia(i - 1) = Val(StrEstr(11).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).LVcorretta(i - 1) = Val(StrEstr(12).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).LVcalcolo(i - 1) = Val(StrEstr(13).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).DTdiritta(i - 1) = Val(StrEstr(14).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).DTrovescia(i - 1) = Val(StrEstr(15).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).DTmedia(i - 1) = Val(StrEstr(16).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).DTcorretta(i - 1) = Val(StrEstr(17).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).DTcalcolo(i - 1) = Val(StrEstr(18).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).DTorizzontale(i - 1) = Val(StrEstr(19).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).Dislivello(i - 1) = Val(StrEstr(20).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).Temperatura(i - 1) = Val(StrEstr(21).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).Pressione(i - 1) = Val(StrEstr(22).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).ECCtrasversale(i - 1) = Val(StrEstr(23).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).ECCorizzontale(i - 1) = Val(StrEstr(24).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).CostantePrisma(i - 1) = Val(StrEstr(25).Replace(",", "."))
                        'APPOSTO
                        VarGlobal.FieldBook(K - 1).TipoPunto(i - 1) = Val(StrEstr(26))
                        VarGlobal.FieldBook(K - 1).CoordinatePunto(i - 1).x = Val(StrEstr(27).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).CoordinatePunto(i - 1).y = Val(StrEstr(28).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).CoordinatePunto(i - 1).z = Val(StrEstr(29).Replace(",", "."))

                        VarGlobal.FieldBook(K - 1).GeografichePunto(i - 1).Lat = Val(StrEstr(30).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).GeografichePunto(i - 1).Lon = Val(StrEstr(31).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).GeografichePunto(i - 1).Alt = Val(StrEstr(32).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).SchedaPunto(i - 1) = Val(StrEstr(33))
                        VarGlobal.FieldBook(K - 1).PhotoPunto(i - 1) = Val(StrEstr(34))
                        VarGlobal.FieldBook(K - 1).StratoPunto(i - 1) = Val(StrEstr(35))
                        VarGlobal.FieldBook(K - 1).AttivoPunto(i - 1) = Val(StrEstr(36))
                        VarGlobal.FieldBook(K - 1).LayerPunto(i - 1) = Val(StrEstr(37))
                        VarGlobal.FieldBook(K - 1).ColoreSimbPunto(i - 1) = Val(StrEstr(38))
                        VarGlobal.FieldBook(K - 1).ColoreTxtPunto(i - 1) = Val(StrEstr(39))
                        VarGlobal.FieldBook(K - 1).DimSimbPunto(i - 1) = Val(StrEstr(40).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).RotSimbPunto(i - 1) = Val(StrEstr(41).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).HFontPunto(i - 1) = Val(StrEstr(42).Replace(",", "."))
                        'APPOSTO
                        VarGlobal.FieldBook(K - 1).NomeFontPunto(i - 1) = StrEstr(43)
                        VarGlobal.FieldBook(K - 1).OffsetPunto(i - 1).x = Val(StrEstr(44).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).OffsetPunto(i - 1).y = Val(StrEstr(45).Replace(",", "."))
                        VarGlobal.FieldBook(K - 1).SimboloPunto(i - 1) = Val(StrEstr(46))
                        ' The measurement time is restored as raw text, just as it was written.
                        VarGlobal.FieldBook(K - 1).TempoMisura(i - 1) = StrEstr(47)

                    Next i

                Next K


                ' The reader is closed before the delete so the file is no longer held open.
                SRUndo.Close()
                SRUndo.Dispose()

                ' The snapshot is consumed only after a complete read. A failure earlier jumps to
                ' the Catch, which shows the error and leaves both the file and ContaUndo unchanged.
                System.IO.File.Delete(FileUndo)

                ' Popping the stack: the next undo will look for the previous snapshot number.
                ContaUndo -= 1
                ' The clamp keeps the counter from going negative.
                If ContaUndo < 0 Then ContaUndo = 0

            Catch ex As Exception
                ' The reader may still be open at this point; it is released by the Close after
                ' the End If.
                MessageBox.Show(MsgLoader.GetMsg(11141) & vbCrLf & ex.Message, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try


        End If
        ' The cursor is reset whether or not a snapshot file existed.
        Me.Cursor = Cursors.Default
        ' After a successful read this second Close is harmless. After a failed read it releases
        ' the file. When no file existed SRUndo is Nothing, and the empty Catch absorbs the
        ' exception.
        Try
            SRUndo.Close()
            SRUndo.Dispose()
        Catch ex As Exception

        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Opens the booklet parameters dialog and, unless the user cancels, recomputes the corrected
    ''' and computed values of every observation in FieldBook from its mean readings.
    ''' </summary>
    Private Sub PictureBoxParametriLibretto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxParametriLibretto.Click
        Dim formaddObs As New frm_ParametriLibretto
        ' The dialog starts from the working mean elevation.
        formaddObs.QuotaStazione = VarGlobal.QuotaMediaLavoro
        formaddObs.ShowDialog()
        ' Annulla is read before the dialog is closed. A cancel returns with FieldBook untouched.
        If formaddObs.Annulla Then
            formaddObs.Close()
            formaddObs.Hide()
            Exit Sub
        End If

        formaddObs.Close()
        formaddObs.Hide()

        ' Only the derived fields are rewritten below. The raw and mean readings stay as they are,
        ' so repeating the command always starts from the same means.
        Me.Cursor = Cursors.WaitCursor
        Dim myeccOrizz As Double
        Dim myeccLong As Single, myeccTrasv As Double
        Dim myParam As Single
        Dim HStaz As Double, HPunt As Double, quoIni As Double, quoFin As Double
        Dim voLO As Double, voCor As Double, vcCalc As Double, voLV As Double, vocor2 As Double, vccalc2 As Double
        Dim voDT As Double, vc2DT As Double, vcCalc3 As Double, orizzDT As Double, dislivelloDT As Double
        Dim i As Integer, j As Integer

        ' Station elevation and instrument height are taken once per station and reused for each
        ' of its points.
        For i = 1 To VarGlobal.FieldBook.Length

            quoIni = VarGlobal.FieldBook(i - 1).CoordinateStazione.z
            HStaz = VarGlobal.FieldBook(i - 1).HsStazione

            ' Unlike ScriveUndo, this loop reads NomePunto.Length directly, so every station must
            ' have a non-Nothing point array when the command runs.
            For j = 1 To VarGlobal.FieldBook(i - 1).NomePunto.Length

                HPunt = VarGlobal.FieldBook(i - 1).HpPunto(j - 1)
                quoFin = VarGlobal.FieldBook(i - 1).CoordinatePunto(j - 1).z
                myeccTrasv = VarGlobal.FieldBook(i - 1).ECCtrasversale(j - 1)
                myeccOrizz = VarGlobal.FieldBook(i - 1).ECCorizzontale(j - 1)
                ' Only the mean (media) readings are passed on; the face-left and face-right
                ' values are not used here.
                voLO = VarGlobal.FieldBook(i - 1).LOmedia(j - 1)
                voLV = VarGlobal.FieldBook(i - 1).LVmedia(j - 1)
                voDT = VarGlobal.FieldBook(i - 1).DTmedia(j - 1)
                ' The values left in voCor, vcCalc, vocor2, vccalc2, vc2DT, vcCalc3, orizzDT and
                ' dislivelloDT after this call are stored for the point. These locals are not
                ' reset between points, so each call starts from the previous point's values.
                VarGlobal.CorreggeTutteMisure(myeccTrasv, myeccOrizz, myeccLong, myeccLong, HStaz, HPunt, quoIni, quoFin, voLO, voCor, vcCalc, voLV, vocor2, vccalc2, voDT, vc2DT, vcCalc3, orizzDT, dislivelloDT, myParam)
                ' Writing back by index ties the results to the same station i-1 and point j-1
                ' whose inputs were read above.
                VarGlobal.FieldBook(i - 1).LOcorretta(j - 1) = voCor
                VarGlobal.FieldBook(i - 1).LOcalcolo(j - 1) = vcCalc
                VarGlobal.FieldBook(i - 1).LVcorretta(j - 1) = vocor2
                VarGlobal.FieldBook(i - 1).LVcalcolo(j - 1) = vccalc2
                VarGlobal.FieldBook(i - 1).DTcorretta(j - 1) = vc2DT
                VarGlobal.FieldBook(i - 1).DTcalcolo(j - 1) = vcCalc3
                VarGlobal.FieldBook(i - 1).DTorizzontale(j - 1) = orizzDT
                VarGlobal.FieldBook(i - 1).Dislivello(j - 1) = dislivelloDT
            Next

        Next
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Restores FieldBook from the latest snapshot, then returns the traverse controls to their
    ''' starting state. leggeUndo handles its own errors, so the reset below runs even when nothing
    ''' was restored.
    ''' </summary>
    Public Sub RipetizioneCalcolo()
        ''' <remarks>-Annullo il calcolo della poligonale aperta,
        '''             resetto il form CalcoliTopografici e
        '''             e ripristino lo stato iniziale del punto e degli ecc.
        ''' </remarks>

        leggeUndo()
        ' The min/max result labels and boxes are hidden until a new calculation shows them again.
        lbl_est_minmax.Visible = False
        lbl_nord_minmax.Visible = False
        lbl_quota_minmax.Visible = False
        txt_est_minmax.Visible = False
        txt_nord_minmax.Visible = False
        txt_quota_minmax.Visible = False
        txt_est_minmax.Visible = False
        txt_nord_minmax.Visible = False
        txt_quota_minmax.Visible = False
        ' Back colours go back to white so that any colour set on these boxes during the last
        ' calculation does not carry over.
        txt_est_minmax.BackColor = Color.White
        txt_nord_minmax.BackColor = Color.White
        txt_quota_minmax.BackColor = Color.White
        ' The result buttons are hidden and Avanti is enabled again, so the user can only proceed
        ' by running the calculation anew.
        btn_conferma.Visible = False
        btn_report.Visible = False
        btn_ripete.Visible = False
        btnAvanti.Enabled = True

        ' Both result lists are emptied so that no vertices or uncalculated stations from the
        ' undone run remain.
        lst_vertici.Items.Clear()
        lst_nonCalcolate.Items.Clear()

        lbl_avvisoOrientamenti.Text = ""
        Me.Lbl_avvisoStazioniNonCalcolate.Text = ""
        ' Both completion flags are cleared to match the restored book.
        CalcoloDettaglioFine = False
        CalcoloPoligonaleFine = False

    End Sub

    ''' <summary>
    ''' The repeat button undoes the last calculation through the same path as RipetizioneCalcolo.
    ''' </summary>
    Private Sub btn_ripete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ripete.Click
        RipetizioneCalcolo()
    End Sub

    ''' <summary>
    ''' Confirming only hides the form. FieldBook keeps the computed values, and neither the undo
    ''' files nor ContaUndo change.
    ''' </summary>
    Private Sub btn_conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_conferma.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Groups a station name with a Short counter and three dynamic arrays. The arrays are Nothing
    ''' until sized with ReDim.
    ''' </summary>
    Private Structure Ori
        Public Stazione As String
        Public ct As Short
        Public Punto() As String
        Public Th() As Double
        Public Da() As Double
    End Structure

    ''' <summary>
    ''' Per-station record: the orientation names with their azimuths and readings, the mean
    ''' orientation and its companion value, and an orientation count. It also holds backward and
    ''' forward readings, distances and elevation differences, two co3d coordinate sets and an
    ''' integer index. Its arrays are Nothing until sized.
    ''' </summary>
    Private Structure Traverse
        Public Stazione As String
        Public Orientamento() As String
        Public Azimut() As Double
        Public LOOrientamento() As Double
        Public DOrientamento() As Double
        Public MediaOrientamento As Double
        Public DMediaOrientamento As Double
        Public ContaOrientamenti As Integer
        Public LOIndietro As Double
        Public LOAvanti As Double
        Public LVIndietro As Double
        Public LVAvanti As Double
        Public DTIndietro As Double
        Public DTAvanti As Double
        Public DislivelloIndietro As Double
        Public DislivelloAvanti As Double
        Public CoorrdinateMisurate As VarGlobal.co3d
        Public CoorrdinateCorrettee As VarGlobal.co3d
        Public IndiLibretto As Integer
    End Structure
End Class
