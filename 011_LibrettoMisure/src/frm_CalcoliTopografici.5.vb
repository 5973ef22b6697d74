' Computes a polygon traverse from the form's station list and writes and shows a report table.
' Calcolo_Poligonale sets the starting azimut in gon (400 to a full turn), flags orientation
' spreads over TolleranzaLO, carries the azimut from leg to leg and places each station from the
' previous one by distance and height difference. The report writers send a keyword line followed
' by its argument lines to the shared myStream. Each row writer advances the shared counter
' RigheTab before writing, so rows are numbered in call order. FormaFileTabella joins the two part
' files and sets NomeReport, which MostraReport then opens.
Imports AppShared

Partial Public Class frm_CalcoliTopografici
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stations are 0-based in ListaStazioniPoliginale, and ContaStazioniPoligonale of them are
    ''' used; leg ii runs from station ii-1 to station ii. Every early Exit Sub after the buttons
    ''' are hidden leaves btn_report, btn_conferma and btn_ripete hidden, so in this file the report
    ''' can only be opened after a run that reaches the end.
    ''' </summary>
    Sub Calcolo_Poligonale()
        Dim AzimutPrecedente As Double
        Dim ii As Integer
        Dim varb As Double
        Dim i As Integer
        Dim myNord As Double
        Dim myEst As Double

        ' With no stations the method returns before hiding anything, so the buttons keep their
        ' current visibility.
        If ContaStazioniPoligonale = 0 Then Exit Sub
        OrientamentoFuori = False
        btn_report.Visible = False
        btn_conferma.Visible = False
        btn_ripete.Visible = False
        ' Poligonale vincolata
        Dim EstPartenza = ListaStazioniPoliginale(0).CoorrdinateMisurate.x
        Dim NordPartenza = ListaStazioniPoliginale(0).CoorrdinateMisurate.y
        ' Closed means more than two stations, with the last named like the first: A, B, A is
        ' closed, while A, A is not because the count is only 2.
        PoligonaleChiusa = ContaStazioniPoligonale > 2 AndAlso ListaStazioniPoliginale(ContaStazioniPoligonale - 1).Stazione = ListaStazioniPoliginale(0).Stazione


        ' Here the traverse azimut comes from the first station's orientations; in the Else branch
        ' it comes from that station's forward reading alone.
        If PoligonaleVincolataAperta Then 'Aperta o vincolata (a un altro punto)
            Try
                ' An Orientamento array that cannot be read counts as no orientation and ends the
                ' calculation.
                ContaOrientamenti = ListaStazioniPoliginale(0).Orientamento.Length
            Catch ex As Exception
                ContaOrientamenti = 0
                Exit Sub
            End Try
            Dim tAzimut As Double = 0
            Dim tAzimutConta As Integer = 0
            For i = 1 To ContaOrientamenti ' Calcola gli azimut gia xhe li usa cmq
                ' Each orientation gives one estimate of the forward azimut: the angle from the
                ' orientation reading to the forward reading, taken into 0..400, plus that
                ' orientation's known azimut. Example: LOAvanti 50 and LOOrientamento 350 give
                ' -300, hence 100; with Azimut 320 the sum 420 becomes 20.
                Dim temp = ListaStazioniPoliginale(0).LOAvanti - ListaStazioniPoliginale(0).LOOrientamento(i - 1)
                If temp < 0 Then temp = temp + 400
                temp = temp + ListaStazioniPoliginale(0).Azimut(i - 1)
                If temp >= 400 Then temp = temp - 400
                ' Taken the short way round from the first one, so 399.9 and 0.1 average to 0.
                If i > 1 Then
                    ' The correction goes on the running sum rather than on temp, which has the
                    ' same effect on the mean. Azimut(0) was already replaced by the first
                    ' estimate at i = 1, so later estimates are compared with that estimate.
                    If temp - ListaStazioniPoliginale(0).Azimut(0) > 200 Then tAzimut = tAzimut - 400
                    If temp - ListaStazioniPoliginale(0).Azimut(0) < -200 Then tAzimut = tAzimut + 400
                End If
                tAzimut = tAzimut + temp
                tAzimutConta = tAzimutConta + 1
                ' The estimates overwrite the input azimuts in place, so any later reader of
                ' Azimut sees forward azimuts.
                ListaStazioniPoliginale(0).Azimut(i - 1) = temp
            Next
            If tAzimutConta > 0 Then
                ' The mean is brought back into 0..400. With a single orientation it is just that
                ' estimate, and no difference or tolerance check is made.
                EstPartenza = tAzimut / tAzimutConta
                If EstPartenza < 0 Then EstPartenza = EstPartenza + 400
                If EstPartenza >= 400 Then EstPartenza = EstPartenza - 400
                AzimutPrecedente = EstPartenza
                If tAzimutConta > 1 Then
                    Dim tTras As Double
                    For i = 1 To ContaOrientamenti
                        ' Each estimate's difference from the mean is reduced to the short way
                        ' round, so a wrap at 0/400 does not count as nearly a full turn. Example:
                        ' mean 0.05 and estimate 399.9 give -399.85, corrected to 0.15.
                        tTras = EstPartenza - ListaStazioniPoliginale(0).Azimut(i - 1)
                        If Math.Abs(tTras) > 200 Then
                            If tTras < 0 Then
                                tTras = tTras + 400
                            Else
                                tTras = tTras - 400
                            End If
                        End If
                        ListaStazioniPoliginale(0).DOrientamento(i - 1) = tTras
                        ' A single estimate beyond TolleranzaLO is enough to flag the whole
                        ' orientation as out of tolerance.
                        If Math.Abs(tTras) > TolleranzaLO Then OrientamentoFuori = True
                    Next i
                End If
            Else
                ' This is reached only when ContaOrientamenti is 0, that is, when the orientation
                ' array is empty.
                Exit Sub
            End If
            ' A constrained traverse repeats the same averaging and check on the last station's
            ' orientations. Its mean feeds only the DOrientamento differences, not
            ' AzimutPrecedente.
            If PoligonaleVincolata Then
                Try
                    ContaOrientamenti = ListaStazioniPoliginale(ContaStazioniPoligonale - 1).Orientamento.Length
                Catch ex As Exception
                    ContaOrientamenti = 0
                    Exit Sub
                End Try
                tAzimut = 0
                tAzimutConta = 0
                For i = 1 To ContaOrientamenti ' Calcola gli azimut gia xhe li usa cmq
                    Dim temp = ListaStazioniPoliginale(ContaStazioniPoligonale - 1).LOAvanti - ListaStazioniPoliginale(ContaStazioniPoligonale - 1).LOOrientamento(i - 1)
                    If temp < 0 Then temp = temp + 400
                    temp = temp + ListaStazioniPoliginale(ContaStazioniPoligonale - 1).Azimut(i - 1)
                    If temp >= 400 Then temp = temp - 400
                    ' Taken the short way round from the first one, as on the first station.
                    If i > 1 Then
                        If temp - ListaStazioniPoliginale(ContaStazioniPoligonale - 1).Azimut(0) > 200 Then tAzimut = tAzimut - 400
                        If temp - ListaStazioniPoliginale(ContaStazioniPoligonale - 1).Azimut(0) < -200 Then tAzimut = tAzimut + 400
                    End If
                    tAzimut = tAzimut + temp
                    tAzimutConta = tAzimutConta + 1
                    ListaStazioniPoliginale(ContaStazioniPoligonale - 1).Azimut(i - 1) = temp
                Next
                If tAzimutConta > 0 Then
                    NordPartenza = tAzimut / tAzimutConta
                    If tAzimutConta > 1 Then
                        Dim DiffOrientamento As Double
                        For i = 1 To ContaOrientamenti 'C'è sempre un orientamento
                            DiffOrientamento = (NordPartenza - ListaStazioniPoliginale(ContaStazioniPoligonale - 1).Azimut(i - 1))
                            If Math.Abs(DiffOrientamento) > 200 Then
                                If DiffOrientamento < 0 Then
                                    DiffOrientamento = DiffOrientamento + 400
                                Else
                                    DiffOrientamento = DiffOrientamento - 400
                                End If
                            End If
                            ListaStazioniPoliginale(ContaStazioniPoligonale - 1).DOrientamento(i - 1) = DiffOrientamento
                            If Math.Abs(DiffOrientamento) > TolleranzaLO Then OrientamentoFuori = True
                        Next i
                    End If
                Else
                    Exit Sub
                End If
            End If

            ' The label shows the combined result of both stations' checks, because
            ' OrientamentoFuori was reset only once, at the start.
            If OrientamentoFuori Then
                lbl_avvisoOrientamenti.ForeColor = Color.Red
                lbl_avvisoOrientamenti.Text = MsgLoader.GetMsg(40239)
            Else
                lbl_avvisoOrientamenti.ForeColor = Color.Black
                lbl_avvisoOrientamenti.Text = MsgLoader.GetMsg(40240)
            End If
        Else 'se è una poligonal chiusa
            ' For a closed traverse no orientation averaging or tolerance check is done: the
            ' forward reading of the first station is its starting azimuth.
            EstPartenza = ListaStazioniPoliginale(0).LOAvanti
            AzimutPrecedente = EstPartenza
        End If

        ' ora ci sono gli orientameti, calcola i punti
        For ii = 1 To ContaStazioniPoligonale - 1 'Calcola le coordinate dei punti di dettaglio
            ' The forward readings of the station where the leg starts are tried first: varb is
            ' the horizontal distance and varc the height difference.
            varb = ListaStazioniPoliginale(ii - 1).DTAvanti
            Dim varc = ListaStazioniPoliginale(ii - 1).DislivelloAvanti

            ' From the second leg on, the azimut is carried forward as the back azimut of the
            ' previous leg (+200) plus this station's angle from back to forward reading. Example:
            ' previous 100, LOAvanti 150 and LOIndietro 50 give 100+200+100 = 400, wrapped below
            ' to 0.
            If ii > 1 Then
                'Calcolare gli angoli LO ipoteticamente tre lati precedente punto attuale e successivo
                'calcolare gli azimut relativi e aggiungiamolinba back.
                AzimutPrecedente = AzimutPrecedente + 200 + ((ListaStazioniPoliginale(ii - 1).LOAvanti) - (ListaStazioniPoliginale(ii - 1).LOIndietro))
            End If
            ' A zero forward distance falls back on the next station's back sighting of the same
            ' leg.
            If varb = 0 Then
                varb = ListaStazioniPoliginale(ii).DTIndietro
                varc = -ListaStazioniPoliginale(ii).DislivelloIndietro
            End If
            ' When both sightings are present they are averaged. Example: DTAvanti 100.02 and
            ' DTIndietro 99.98 give 100.00; DislivelloAvanti 1.50 and DislivelloIndietro -1.40
            ' give (1.50+1.40)/2 = 1.45.
            If ListaStazioniPoliginale(ii - 1).DTAvanti > 0 And ListaStazioniPoliginale(ii).DTIndietro > 0 Then
                ' Controllo i valori
                varb = (ListaStazioniPoliginale(ii - 1).DTAvanti + ListaStazioniPoliginale(ii).DTIndietro) / 2
                Dim d1 = Math.Abs(varb - (ListaStazioniPoliginale(ii - 1).DTAvanti)) 'ValoreCentrale
                If d1 <= TolleranzaDT Then
                End If
                ' The back height difference, measured from the next station, changes sign.
                varc = (ListaStazioniPoliginale(ii - 1).DislivelloAvanti - ListaStazioniPoliginale(ii).DislivelloIndietro) / 2
                Dim q1 As Double = Math.Abs(varc - (ListaStazioniPoliginale(ii - 1).DislivelloAvanti))
                If q1 <= TolleranzaQt Then
                End If
            End If

            ' A single correction of 400 either way brings the carried azimut back into 0..400
            ' before it is used.
            If AzimutPrecedente < 0 Then
                AzimutPrecedente = AzimutPrecedente + 400
            End If
            If AzimutPrecedente >= 400 Then
                AzimutPrecedente = AzimutPrecedente - 400
            End If
            ' Gon to radians: 400 gon is 2π, so 100 gon becomes π/2. The leg then adds its whole
            ' distance to East (sin) and nothing to North (cos).
            Dim Azimut = AzimutPrecedente * Math.PI / 200
            ' Intermediate stations get coordinates computed from the station before, so an error
            ' in one leg shifts every later station.
            If ii < ContaStazioniPoligonale - 1 Then  'Scrive coordinatge e dice che è un punto 
                ListaStazioniPoliginale(ii).CoorrdinateMisurate.x = ListaStazioniPoliginale(ii - 1).CoorrdinateMisurate.x + varb * Math.Sin(Azimut)
                ListaStazioniPoliginale(ii).CoorrdinateMisurate.y = ListaStazioniPoliginale(ii - 1).CoorrdinateMisurate.y + varb * Math.Cos(Azimut)
                ListaStazioniPoliginale(ii).CoorrdinateMisurate.z = ListaStazioniPoliginale(ii - 1).CoorrdinateMisurate.z + varc
            End If
            ' The last station's computed position goes to myEst/myNord for FinePoligonale. A
            ' constrained traverse leaves that station's stored coordinates untouched; otherwise
            ' the computed values, height included, are written to it.
            If ii = ContaStazioniPoligonale - 1 Then
                myEst = ListaStazioniPoliginale(ii - 1).CoorrdinateMisurate.x + varb * Math.Sin(Azimut)
                myNord = ListaStazioniPoliginale(ii - 1).CoorrdinateMisurate.y + varb * Math.Cos(Azimut)
                If PoligonaleVincolata Then
                    EstPartenza = ListaStazioniPoliginale(ii).CoorrdinateMisurate.x
                    NordPartenza = ListaStazioniPoliginale(ii).CoorrdinateMisurate.y
                Else
                    ListaStazioniPoliginale(ii).CoorrdinateMisurate.x = myEst
                    ListaStazioniPoliginale(ii).CoorrdinateMisurate.y = myNord
                    ListaStazioniPoliginale(ii).CoorrdinateMisurate.z = ListaStazioniPoliginale(ii - 1).CoorrdinateMisurate.z + varc
                End If
            End If
        Next ii
        ' With a single station the loop does not run, and FinePoligonale receives 0, 0.
        FinePoligonale(myEst, myNord)

        btn_report.Visible = True
        btn_conferma.Visible = True
        btn_ripete.Visible = True

    End Sub

    ''' <summary>
    ''' Writes the page setup and the first three table rows. ADDTABLE takes RigheTab as it stands
    ''' at this call, with 7 columns, matching the column numbers 1 to 7 used by the row writers
    ''' below.
    ''' </summary>
    Private Sub TestaTabellaDettaglio()
        'Riporta titolo tabella baciculata
        myStream.WriteLine("PAGESIZE")
        myStream.WriteLine("210")
        myStream.WriteLine("297")

        myStream.WriteLine("PAGEMARGIN")
        myStream.WriteLine("15")
        myStream.WriteLine("15")
        myStream.WriteLine("10")
        myStream.WriteLine("15")
        myStream.WriteLine("ADDTABLE")
        myStream.WriteLine(RigheTab.ToString.Trim)
        myStream.WriteLine("7")
        myStream.WriteLine((NumTab + 10).ToString.Trim)
        myStream.WriteLine("ROWMERGE")
        myStream.WriteLine(1)
        ' The ROWFORMAT arguments are, in order: the row, the font name, the size, the colour,
        ' three further values, and an alignment code.
        myStream.WriteLine("ROWFORMAT")
        myStream.WriteLine("1")
        myStream.WriteLine("Verdana")
        myStream.WriteLine("320")
        myStream.WriteLine("&HFF0000FF")
        myStream.WriteLine("1")
        myStream.WriteLine("0")
        myStream.WriteLine("0")
        myStream.WriteLine("ce")
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine("1")
        myStream.WriteLine("1")
        ' The title cell holds the field book name followed by message 40101.
        myStream.WriteLine(NomeLibretto + ": " + MsgLoader.GetMsg(40101))
        myStream.WriteLine("ROWFORMAT")
        myStream.WriteLine("2")
        myStream.WriteLine("Verdana")
        myStream.WriteLine(chhReport)
        myStream.WriteLine("&HFF000000")
        myStream.WriteLine("1")
        myStream.WriteLine("0")
        myStream.WriteLine("0")
        myStream.WriteLine("sx")
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine("2")
        myStream.WriteLine("7")
        ' The day, month and year of the run, separated by spaces and not zero-padded, go in the
        ' last column of row 2.
        myStream.WriteLine(Now.Day.ToString & " " & Now.Month.ToString & " " & Now.Year.ToString)
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine("3")
        myStream.WriteLine("1")
        ' Row 3 gets an empty cell ahead of the station rows.
        myStream.WriteLine("")

    End Sub
    ''' <summary>
    ''' Conta is 1-based into FieldBook. This writes one station row with name, East, North, height
    ''' and info in columns 1 and 4 to 7, leaving the azimut and distance columns empty.
    ''' </summary>
    Private Sub AggiungeTabellaStazione(ByVal Conta As Integer, ByVal EstStaz As Double, ByVal NordStaz As Double, ByVal QStaz As Double)
        ' Aggiunge tabella dettaglio dei punti di stazione
        RigheTab += 1
        myStream.WriteLine("ROWFORMAT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("Verdana")
        myStream.WriteLine(chhReport)
        myStream.WriteLine("&HFF0000FF")
        myStream.WriteLine("0")
        myStream.WriteLine("0")
        myStream.WriteLine("0")
        myStream.WriteLine("sx")
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("1")
        myStream.WriteLine(FieldBook(Conta - 1).NomeStazione)
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("4")
        myStream.WriteLine(MyOutFormat(EstStaz, Dec_Coord, 0))
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("5")
        myStream.WriteLine(MyOutFormat(NordStaz, Dec_Coord, 0))
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("6")
        ' Without cbx_calcolaQuote, the height column shows a dash instead of QStaz;
        ' AggiungeLineaPunto does the same for points.
        If cbx_calcolaQuote.Checked Then
            myStream.WriteLine(MyOutFormat(QStaz, Dec_Quota, 0))
        Else
            myStream.WriteLine("-")
        End If
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("7")
        ' Mid keeps at most 10 characters; shorter text is written whole.
        myStream.WriteLine(Mid(FieldBook(Conta - 1).InfoStazione, 1, 10))
        ' The second increment formats the row below the station but writes no text into it. Every
        ' row writer in this file increments RigheTab before writing, so none of them fills this
        ' row.
        RigheTab += 1
        myStream.WriteLine("ROWFORMAT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("Verdana")
        myStream.WriteLine(chhReport)
        myStream.WriteLine("&HFF000000")
        myStream.WriteLine("1")
        myStream.WriteLine("")
        myStream.WriteLine("0")
        myStream.WriteLine("sx")

    End Sub
    ''' <summary>
    ''' Writes one caption per column 1 to 7, matching the seven cells AggiungeLineaPunto writes.
    ''' Only column 2's caption is a literal; the others come from MsgLoader.
    ''' </summary>
    Sub AggiungeTestaPunto()
        'Righe tabella
        'se è indice mette testi adeguati
        'Aggiunge testa della tabella antecedente ad un punto
        RigheTab += 1
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("1")
        myStream.WriteLine(MsgLoader.GetMsg(40002))
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("2")
        myStream.WriteLine("Azimut")
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("3")
        myStream.WriteLine(MsgLoader.GetMsg(40006))
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("4")
        myStream.WriteLine(MsgLoader.GetMsg(10157))
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("5")
        myStream.WriteLine(MsgLoader.GetMsg(10158))
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("6")
        myStream.WriteLine(MsgLoader.GetMsg(10159))
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("7")
        myStream.WriteLine(MsgLoader.GetMsg(40007))

    End Sub

    ''' <summary>
    ''' i is 1-based into ListaOrientamenti. A station with exactly one orientation gets no table.
    ''' Otherwise the table takes ct + 3 rows: the title, one row per orientation, the mean and a
    ''' blank row. For example, ct = 3 uses 6 rows, and with ct = 0 the title, mean and blank row
    ''' are still written.
    ''' </summary>
    Public Sub AggiungeTabellaOrientamenti(ByVal i As Integer, Azimut As Double)
        If ListaOrientamenti(i - 1).ct = 1 Then Exit Sub
        ' Aggiunge tabella degli orientamenti   
        RigheTab += 1
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("1")
        myStream.WriteLine("Orientamenti")
        Dim tVal = ""
        For k = 1 To ListaOrientamenti(i - 1).ct
            RigheTab += 1
            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(RigheTab.ToString)
            myStream.WriteLine("1")
            myStream.WriteLine(ListaOrientamenti(i - 1).Punto(k - 1))
            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(RigheTab.ToString)
            myStream.WriteLine("2")
            ' When ComeRappresento is 0, angles are printed as decimals with Dec_LO places. Any
            ' other value goes through ConverteInSessagesimale with Dec_Sec, and the text is then
            ' read back from tVal.
            If ComeRappresento = 0 Then
                tVal = MyOutFormat(ListaOrientamenti(i - 1).Th(k - 1), Dec_LO, 0)
            Else
                ConverteInSessagesimale(ListaOrientamenti(i - 1).Th(k - 1), Dec_Sec, tVal)
            End If
            myStream.WriteLine(tVal)

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(RigheTab.ToString)
            myStream.WriteLine("3")
            If ComeRappresento = 0 Then
                tVal = MyOutFormat(ListaOrientamenti(i - 1).Da(k - 1), Dec_LO, 0)
            Else
                ConverteInSessagesimale(ListaOrientamenti(i - 1).Da(k - 1), Dec_Sec, tVal)
            End If
            myStream.WriteLine(tVal)

        Next k

        RigheTab += 1
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("1")

        ' The mean row prints the Azimut argument as passed; nothing here computes it.
        myStream.WriteLine("Media")
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("2")
        If ComeRappresento = 0 Then
            tVal = MyOutFormat(Azimut, Dec_LO, 0)
        Else
            ConverteInSessagesimale(Azimut, Dec_Sec, tVal)
        End If
        myStream.WriteLine(tVal)

        RigheTab += 1
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("1")
        myStream.WriteLine("")

    End Sub
    ''' <summary>
    ''' Writes an empty first cell on a new row, used as a spacer.
    ''' </summary>
    Public Sub AggiungeLineaVuota()
        RigheTab += 1
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("1")
        myStream.WriteLine("")

    End Sub
    ''' <summary>
    ''' Contas and i are both 1-based: Contas picks the FieldBook station and i the point within it.
    ''' The azimut comes from the argument, while distance, coordinates and info come from
    ''' FieldBook. Angles follow the same ComeRappresento rule as the orientation table.
    ''' </summary>
    Public Sub AggiungeLineaPunto(Contas As Integer, i As Integer, Azimut As Double)
        ' Aggiunge tabella dettaglio dei punti di calcolati
        RigheTab += 1
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("1")
        myStream.WriteLine(FieldBook(Contas - 1).NomePunto(i - 1))
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("2")
        Dim tVal As String = ""
        If ComeRappresento = 0 Then
            tVal = MyOutFormat(Azimut, Dec_LO, 0)
        Else
            ConverteInSessagesimale(Azimut, Dec_Sec, tVal)
        End If
        myStream.WriteLine(tVal)
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("3")
        myStream.WriteLine(MyOutFormat(FieldBook(Contas - 1).DTorizzontale(i - 1), Dec_DT, 0))
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("4")
        myStream.WriteLine(MyOutFormat(FieldBook(Contas - 1).CoordinatePunto(i - 1).x, Dec_Coord, 0))
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("5")
        myStream.WriteLine(MyOutFormat(FieldBook(Contas - 1).CoordinatePunto(i - 1).y, Dec_Coord, 0))
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("6")
        If cbx_calcolaQuote.Checked Then
            myStream.WriteLine(MyOutFormat(FieldBook(Contas - 1).CoordinatePunto(i - 1).z, Dec_Quota, 0))
        Else
            myStream.WriteLine("-")
        End If
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("7")
        myStream.WriteLine(Mid(FieldBook(Contas - 1).InfoPunto(i - 1), 1, 10))

    End Sub

    ''' <summary>
    ''' Rebuilds reportDetail.prt in ThpTempDir from reportDetail_1.prt followed by
    ''' reportDetail_2.prt, copied line by line, and points NomeReport at it so MostraReport opens
    ''' it directly. myStream is replaced by the new writer and is closed on return, so the row
    ''' writers need a new stream before any further output.
    ''' </summary>
    Private Sub FormaFileTabella()
        NomeReport = ThpTempDir & "\reportDetail.prt"
        ' StreamWriter truncates an existing file, so each call starts the combined report from
        ' scratch. A missing part file makes its StreamReader throw, and nothing here catches it.
        myStream = New IO.StreamWriter(ThpTempDir & "\reportDetail.prt")
        Dim sr As New IO.StreamReader(ThpTempDir & "\reportDetail_1.prt")
        While sr.EndOfStream = False
            myStream.WriteLine(sr.ReadLine)
        End While
        sr.Close()
        sr.Dispose()
        sr = New IO.StreamReader(ThpTempDir & "\reportDetail_2.prt")
        While sr.EndOfStream = False
            myStream.WriteLine(sr.ReadLine)
        End While
        sr.Close()
        sr.Dispose()
        myStream.Close()
        myStream.Dispose()
    End Sub

    ''' <summary>
    ''' Opens NomeReport in the editor, then keeps the file name the editor reports. The full temp
    ''' path set by FormaFileTabella is opened as is with mode 2; any other NomeReport is taken as
    ''' relative to CartellaLavoroAttuale and opened with mode 6.
    ''' </summary>
    Public Sub MostraReport()

        Dim Appo As String

        Me.Cursor = Cursors.WaitCursor
        Dim myEdi As New ThEditor.ShowEditor
        If NomeReport = ThpTempDir & "\reportDetail.prt" Then
            myEdi.VisualizzaEditor(NomeReport, 2, New Point(), 0, 0)
        Else
            Appo = CartellaLavoroAttuale & NomeReport
            myEdi.VisualizzaEditor(Appo, 6, New Point(), 0, 0)
        End If

        Try
            Dim ss = myEdi.Nomereport 'Perchè fa variare CartellaLavoroattuale
            myEdi = Nothing 'Perchè fa variare CartellaLavoroAttuale
            ' An empty or nonexistent name leaves NomeReport unchanged. Example: with working
            ' folder W, a reported W & "r.prt" is stored as "r.prt", so the next call opens W &
            ' "r.prt" again through the Else branch. The removal ignores letter case.
            If ss <> "" And IO.File.Exists(ss) = True Then
                'La cartella di lavoro poteva cambiare per un cambio Sito da visualizzazione 2d3d
                NomeReport = Replace(ss, CartellaLavoroAttuale, "", , , CompareMethod.Text) 'elimina la cartella completepercheè le stampavano e trovava i files con path perdenti

            End If
        Catch ex8 As Exception

        End Try
        ' Errors while reading back the editor's file name are swallowed above, so the cursor is
        ' restored after them too.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' In this file, btn_report is made visible only at the end of Calcolo_Poligonale.
    ''' </summary>
    Private Sub btn_report_Click(sender As Object, e As EventArgs) Handles btn_report.Click
        MostraReport()
    End Sub

End Class
