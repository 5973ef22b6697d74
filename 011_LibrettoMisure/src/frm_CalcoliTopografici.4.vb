' Computes plane coordinates for a field book of total-station setups by radiating targets from an
' oriented start station and then chaining to further stations whose positions become known
' through those targets. Calcolo_Dettaglio picks the start setup and gets its orientation either
' from known points or from the frm_OrientamentoPartenza dialog. It then calls CalcoloStazione,
' which turns each reading and horizontal distance into east, north and elevation and copies the
' result into every other setup that names the same point or station. Entries of lst_vertici gain
' a "● " prefix once computed, and ListaCalcolate holds the FieldBook indices already done, so no
' setup is computed twice in a run. Form fields shared across calls hold the running coordinate
' extents and the StartDetail values read back when a later run starts from the same station and
' point.
Imports System.IO

Imports LibrettoMisure.VarGlobal
Imports AppShared

Partial Public Class frm_CalcoliTopografici
    Inherits System.Windows.Forms.Form


    'determina i valori minimi e massimi delle stazioni e dei punti calcolati per la dichiarazione QGIS

    Public Sub CalcoloStazione(ByVal ii As Integer, ByVal Origine As Double, ByVal AzimutPartenza As Double, ByVal EstStaz As Double, ByVal NordStaz As Double, ByVal QuotaStaz As Double)
        ' Angles are in gons, 400 to the full turn, which is why readings wrap at 400 and the
        ' trigonometry below divides by 200 to get radians.
        Dim LRif, AZRif, EstPunto, NordPunto, QuotaPunto As Double
        Dim ik, ilm As Integer
        Dim ik2, ilm2 As Integer
        Try
            ' When NomePunto is Nothing the Length access throws, ik becomes 0 and the point loop
            ' does not run, so a setup without observations only widens the extents with its own
            ' position.
            ik = FieldBook(ii - 1).NomePunto.Length
        Catch ex As Exception
            ik = 0
        End Try

        'necessario per evitare che in presenza di un macrazimut sballato l'estremo del rettangolo qgis (per es. a est) calcolato al ritroso dai punti inseriti al ritroso
        'risulti più piccolo delle coordinate rilevate nella stazione azimutale, altrimenti la stazione azimutale cadrebbe fuori del rettangolo stesso

        If EstStaz < estminimo Then estminimo = EstStaz
        If NordStaz < nordminimo Then nordminimo = NordStaz
        If EstStaz > estmassimo Then estmassimo = EstStaz
        If NordStaz > nordmassimo Then nordmassimo = NordStaz


        ' Elevation extents are tracked only with the elevation option on; otherwise they keep the
        ' zeros that Calcolo_Dettaglio sets before the first call.
        If cbx_calcolaQuote.Checked = True Then
            If QuotaStaz < quotaminima Then quotaminima = QuotaStaz
            If QuotaStaz > quotamassima Then quotamassima = QuotaStaz
        End If

        ' Only observations still marked TP_Misurato that have a name, a reading (LOcalcolo > -1)
        ' and a positive DTcalcolo are radiated. A point already set to TP_Calcolato, here or by
        ' an earlier station's propagation below, is skipped, so the first station that computes a
        ' point fixes its coordinates.
        For ilm = 1 To ik
            If FieldBook(ii - 1).NomePunto(ilm - 1) <> "" And _
            FieldBook(ii - 1).LOcalcolo(ilm - 1) > -1 And _
            FieldBook(ii - 1).DTcalcolo(ilm - 1) > 0 And _
            FieldBook(ii - 1).TipoPunto(ilm - 1) = CompDoc.opPuntoMis.TP_Misurato Then
                ' The direction is taken relative to the orientation reading and wrapped into
                ' 0..400. Example: Origine 350 and a reading of 50 give 50 - 350 = -300, then -300
                ' + 400 = 100.
                LRif = FieldBook(ii - 1).LOcalcolo(ilm - 1) - Origine
                If LRif < 0 Then LRif += 400
                ' The starting azimuth is added and the sum wrapped. With AzimutPartenza 320 and
                ' LRif 100 the sum 420 becomes 20; an exact 400 is left as it is and has the same
                ' sine and cosine as 0.
                AZRif = AzimutPartenza + LRif
                If AZRif > 400 Then AZRif -= 400
                ' The azimuth counts clockwise from north, so east uses the sine and north the
                ' cosine. Continuing the example with DTorizzontale 100, sin(20 gon) ≈ 0.309 and
                ' cos(20 gon) ≈ 0.951 put the point about 30.90 east and 95.11 north of the
                ' station.
                EstPunto = EstStaz + FieldBook(ii - 1).DTorizzontale(ilm - 1) * Math.Sin(AZRif * Math.PI / 200)
                NordPunto = NordStaz + FieldBook(ii - 1).DTorizzontale(ilm - 1) * Math.Cos(AZRif * Math.PI / 200)
                ' With the elevation option off the elevation stays 0, and that 0 is also what
                ' gets copied into matching stations and points below.
                QuotaPunto = 0
                If cbx_calcolaQuote.Checked = True Then QuotaPunto = QuotaStaz + FieldBook(ii - 1).Dislivello(ilm - 1)

                FieldBook(ii - 1).CoordinatePunto(ilm - 1).x = EstPunto
                FieldBook(ii - 1).CoordinatePunto(ilm - 1).y = NordPunto
                FieldBook(ii - 1).CoordinatePunto(ilm - 1).z = QuotaPunto
                ' Once the point is marked TP_Calcolato, a later call on the same station fails
                ' the TP_Misurato test and will not radiate it again.
                FieldBook(ii - 1).TipoPunto(ilm - 1) = CompDoc.opPuntoMis.TP_Calcolato

                'stesso problema delle stazioni
                If EstPunto < estminimo Then estminimo = EstPunto
                If NordPunto < nordminimo Then nordminimo = NordPunto
                If EstPunto > estmassimo Then estmassimo = EstPunto
                If NordPunto > nordmassimo Then nordmassimo = NordPunto


                If cbx_calcolaQuote.Checked = True Then
                    If QuotaPunto < quotaminima Then quotaminima = QuotaPunto
                    If QuotaPunto > quotamassima Then quotamassima = QuotaPunto
                End If

                ' AggiungeLineaPunto receives the station index, the point index and the azimuth
                ' just computed, which is not stored anywhere else.
                AggiungeLineaPunto(ii, ilm, AZRif)

                ' The new result is spread into every other setup. A setup whose station name
                ' equals this point gets these coordinates as its position, which is what lets the
                ' Do loop in Calcolo_Dettaglio compute it later. Setups sharing this station's
                ' name receive its position. Stations and points marked TP_Noto keep their own
                ' values.
                For jj = 1 To FieldBook.Length
                    If jj <> ii Then
                        If FieldBook(jj - 1).TipoStazione <> CompDoc.opPuntoMis.TP_Noto Then
                            If FieldBook(jj - 1).NomeStazione = FieldBook(ii - 1).NomePunto(ilm - 1) Then
                                FieldBook(jj - 1).CoordinateStazione.x = EstPunto
                                FieldBook(jj - 1).CoordinateStazione.y = NordPunto
                                FieldBook(jj - 1).CoordinateStazione.z = QuotaPunto
                                ' A measured station becomes TP_Calcolato; any other type that is
                                ' not TP_Noto keeps its type while its coordinates are
                                ' overwritten.
                                If FieldBook(jj - 1).TipoStazione = CompDoc.opPuntoMis.TP_Misurato Then FieldBook(jj - 1).TipoStazione = CompDoc.opPuntoMis.TP_Calcolato
                            End If
                            ' This test does not depend on the current point, so it runs again for
                            ' every radiated point with the same effect.
                            If FieldBook(jj - 1).NomeStazione = FieldBook(ii - 1).NomeStazione Then
                                FieldBook(jj - 1).CoordinateStazione.x = EstStaz
                                FieldBook(jj - 1).CoordinateStazione.y = NordStaz
                                FieldBook(jj - 1).CoordinateStazione.z = QuotaStaz
                                If FieldBook(jj - 1).TipoStazione = CompDoc.opPuntoMis.TP_Misurato Then FieldBook(jj - 1).TipoStazione = CompDoc.opPuntoMis.TP_Calcolato
                            End If
                        End If
                        ' Same Nothing guard as above, for setups without observations.
                        Try
                            ilm2 = FieldBook(jj - 1).NomePunto.Length
                        Catch ex As Exception
                            ilm2 = 0
                        End Try
                        For ik2 = 1 To ilm2
                            ' Copies of this point, or of this station used as a target, in other
                            ' setups take the computed coordinates and become TP_Calcolato, so
                            ' when those setups are computed later CalcoloStazione does not
                            ' radiate them again.
                            If FieldBook(jj - 1).TipoPunto(ik2 - 1) <> CompDoc.opPuntoMis.TP_Noto Then
                                If FieldBook(jj - 1).NomePunto(ik2 - 1) = FieldBook(ii - 1).NomePunto(ilm - 1) Then
                                    FieldBook(jj - 1).CoordinatePunto(ik2 - 1).x = EstPunto
                                    FieldBook(jj - 1).CoordinatePunto(ik2 - 1).y = NordPunto
                                    FieldBook(jj - 1).CoordinatePunto(ik2 - 1).z = QuotaPunto
                                    FieldBook(jj - 1).TipoPunto(ik2 - 1) = CompDoc.opPuntoMis.TP_Calcolato
                                End If
                                If FieldBook(jj - 1).NomePunto(ik2 - 1) = FieldBook(ii - 1).NomeStazione Then
                                    FieldBook(jj - 1).CoordinatePunto(ik2 - 1).x = EstStaz
                                    FieldBook(jj - 1).CoordinatePunto(ik2 - 1).y = NordStaz
                                    FieldBook(jj - 1).CoordinatePunto(ik2 - 1).z = QuotaStaz
                                    FieldBook(jj - 1).TipoPunto(ik2 - 1) = CompDoc.opPuntoMis.TP_Calcolato
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        Next
        ' The station is marked computed only after all its points; any type other than
        ' TP_Misurato is left as it is.
        If FieldBook(ii - 1).TipoStazione = CompDoc.opPuntoMis.TP_Misurato Then FieldBook(ii - 1).TipoStazione = CompDoc.opPuntoMis.TP_Calcolato

    End Sub

    ''' <summary>
    ''' Runs the whole detail computation: it chooses and orients a start setup, radiates it, then
    ''' keeps computing the next unmarked entry of lst_vertici whose setup has become usable. At the
    ''' end it fills lst_nonCalcolate, writes the report files and shows the coordinate extents.
    ''' lst_verticiIndirizzi must run parallel to lst_vertici and hold 1-based FieldBook indices.
    ''' </summary>
    Public Sub Calcolo_Dettaglio()
        Dim EstStaz, NordStaz, QuotaStaz As Double
        Dim IndStaz As Integer
        Dim Origine, ThetaOrientamento As Double
        Dim dg As frm_OrientamentoPartenza
        Dim SetCoordOri As Boolean
        Dim SolaLettura As Boolean

        Dim stazione As String
        Dim stazioneDetail As String
        Dim iv, ik, imd, ind4, iv3 As Integer

        Dim TestoVertice As String, IndVertice As Integer

        ' With no entries there is nothing to start from; this exit comes before the wait cursor
        ' is set, so no cursor reset is needed.
        If lst_vertici.Items.Count = 0 Then
            MessageBox.Show(MsgLoader.GetMsg(40236), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'svuota lista punti aggiunti

        AbilitaCalcoloStazioni()
        AnnullaPuntiCalcolati()

        ' Per-run counters and flags are reset here. OrientamentoFuori is read only at the end to
        ' choose the orientation warning, so anything that raises it must do so after this reset.
        ContaOrientamenti = 0
        OrientamentoFuori = False

        ' CalcoloDettaglioFine stays False unless the run reaches the closing part of the Try
        ' block, so every earlier exit leaves it False.
        Me.CalcoloDettaglioFine = False

        ' ctListaCalcolate counts the indices stored in ListaCalcolate; restarting it at 0 allows
        ' every station to be computed again in this run.
        ctListaCalcolate = 0

        Dim DetailStation As Integer = 0
        Dim DetailPoint As Integer = 0
        Dim OrientamentoCalcolato As Boolean = False

        Me.Cursor = Cursors.WaitCursor

        Dim kk As Integer
        Try
            ' If FieldBook is Nothing the Length access throws and the book is treated as empty.
            kk = FieldBook.Length 'numero stazioni
        Catch ex As Exception
            kk = 0
        End Try

        If kk = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim iInterno As Integer


        ' Start search. The first entry whose setup is TP_Noto and has a TP_Noto target with a
        ' reading wins outright and sets OrientamentoCalcolato. Until then, the first setup with
        ' an active (AttivoPunto > -10), read, named target is kept in iInterno as a fallback
        ' while the scan goes on. Example: entry A (measured) before entry B (known, with a known
        ' target) gives B; if B had no known target, A is used.
        For iv3 = 1 To lst_vertici.Items.Count
            ' An error while reading an entry, such as an index outside FieldBook, is swallowed by
            ' the empty Catch and the entry is skipped.
            Try
                IndStaz = CInt(Val(lst_verticiIndirizzi.Items(iv3 - 1)))
                If FieldBook(IndStaz - 1).TipoStazione = CompDoc.opPuntoMis.TP_Noto Then
                    Try
                        ik = FieldBook(IndStaz - 1).NomePunto.Length
                    Catch ex As Exception
                        ik = 0
                    End Try
                    ' A candidate setup with no observations ends the whole procedure, not just
                    ' this entry.
                    If ik = 0 Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    For ind4 = 1 To ik
                        If FieldBook(IndStaz - 1).TipoPunto(ind4 - 1) = CompDoc.opPuntoMis.TP_Noto And FieldBook(IndStaz - 1).LOcalcolo(ind4 - 1) > -1 And FieldBook(IndStaz - 1).NomePunto(ind4 - 1) <> "" Then
                            DetailStation = IndStaz
                            DetailPoint = ind4
                            OrientamentoCalcolato = True
                            iInterno = iv3
                            Exit For
                        End If
                    Next
                    If OrientamentoCalcolato = True Then
                        Exit For
                    End If
                Else
                    If iInterno = 0 Then
                        Try
                            ik = FieldBook(IndStaz - 1).NomePunto.Length
                        Catch ex As Exception
                            ik = 0
                        End Try
                        ' As in the known-station branch, an empty candidate ends the procedure.
                        If ik = 0 Then
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                        For ind4 = 1 To ik
                            If FieldBook(IndStaz - 1).AttivoPunto(ind4 - 1) > -10 And FieldBook(IndStaz - 1).LOcalcolo(ind4 - 1) > -1 And FieldBook(IndStaz - 1).NomePunto(ind4 - 1) <> "" Then
                                DetailStation = IndStaz
                                DetailPoint = ind4
                                iInterno = iv3
                                Exit For
                            End If
                        Next
                    End If
                End If

                If OrientamentoCalcolato = True Then Exit For
            Catch

            End Try
        Next

        ' No usable start was found and nothing has been written yet, so only the cursor is
        ' restored.
        If DetailStation = 0 And DetailPoint = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' The report body goes to reportDetail_2.prt and overwrites any earlier copy. The header
        ' file is written separately at the end. From the next line on, the Finally block closes
        ' this writer on every exit.
        myStream = New StreamWriter(ThpTempDir + "\reportDetail_2.prt", False)
        Try
        RigheTab = 3

        ' ScriveUndo runs before any coordinate in FieldBook is changed. leggeUndo is called
        ' further down when the user cancels and confirms, and when an entry has no uncomputed
        ' setup left.
        ScriveUndo()

        EstStaz = FieldBook(DetailStation - 1).CoordinateStazione.x
        NordStaz = FieldBook(DetailStation - 1).CoordinateStazione.y
        QuotaStaz = 0
        If cbx_calcolaQuote.Checked = True Then QuotaStaz = FieldBook(DetailStation - 1).CoordinateStazione.z

        ' Origine is the horizontal reading toward the orientation target; CalcoloStazione
        ' measures every other reading of the setup from it.
        Origine = FieldBook(DetailStation - 1).LOcalcolo(DetailPoint - 1)
        SolaLettura = True

        'una linea stazione/punto è già stata orientata in precedenza e quindi è necessario semplicemente aggiungere questa nuova stazione e continuare il calcolo per le nuove stazioni collegate
        If StartDetailStation = DetailStation And StartDetailPoint = DetailPoint Then
            ' StartDetailType is the value saved at the end of an earlier run from the same
            ' station and point. Types 0 and 1 preset SetCoordOri and skip the coordinate check
            ' below. Type 2 skips the dialog and goes straight to CalcoloOrientamento.
            Select Case StartDetailType
                Case 0
                    SetCoordOri = False
                    SolaLettura = False
                Case 1
                    SetCoordOri = True
                    SolaLettura = False
                Case 2
                    OrientamentoCalcolato = True
            End Select
        End If

        'AzimutPartenza=200 gradiano nord
        'poebba essersi verificato il caso che un orientamento sia stato saltato: cerco un orientamento di questa stazione e provo a calcolarlo
        If OrientamentoCalcolato = False Then

            ' SolaLettura is still True only when no earlier run from this start exists.
            ' SetCoordOri is then requested when another active, read, named target of the station
            ' differs from the orientation target in x or y. Targets lying at identical
            ' coordinates do not count.
            If SolaLettura = True Then
                For i = 1 To FieldBook(DetailStation - 1).NomePunto.Length
                    If i <> DetailPoint Then
                        If FieldBook(DetailStation - 1).AttivoPunto(i - 1) > -10 And FieldBook(DetailStation - 1).LOcalcolo(i - 1) > -1 And FieldBook(DetailStation - 1).NomePunto(i - 1) <> "" Then
                            If Not ((FieldBook(DetailStation - 1).CoordinatePunto(i - 1).x = FieldBook(DetailStation - 1).CoordinatePunto(DetailPoint - 1).x) And _
                            FieldBook(DetailStation - 1).CoordinatePunto(i - 1).y = FieldBook(DetailStation - 1).CoordinatePunto(DetailPoint - 1).y) Then
                                SetCoordOri = True
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If

            ' The dialog gets the station, the orientation target and its reading. It gives back
            ' the station position, the Origine, the choice of orientation coordinates, whether
            ' known coordinates are used, and the starting azimuth.
            dg = New frm_OrientamentoPartenza

            dg.NomeStazione = FieldBook(DetailStation - 1).NomeStazione
            dg.SetCoordinateOrientamento = SetCoordOri
            dg.SetCoordinateNote = False
            dg.Est_stazione = EstStaz
            dg.Nord_stazione = NordStaz
            dg.Quota_stazione = QuotaStaz
            dg.NomeOrientamento = FieldBook(DetailStation - 1).NomePunto(DetailPoint - 1)
            dg.Est_orientamento = FieldBook(DetailStation - 1).CoordinatePunto(DetailPoint - 1).x
            dg.Nord_orientamento = FieldBook(DetailStation - 1).CoordinatePunto(DetailPoint - 1).y
            dg.Quota_orientamento = FieldBook(DetailStation - 1).CoordinatePunto(DetailPoint - 1).z
            dg.Lettura = FieldBook(DetailStation - 1).LOcalcolo(DetailPoint - 1)
            dg.IndStazione = DetailStation
            dg.IndOrientamento = DetailPoint
            dg.Origine = Origine
            dg.ComeRappresento = ComeRappresento

            ' The wait cursor is dropped while the modal dialog is open and set again once its
            ' results are read.
            Me.Cursor = Cursors.Default
            dg.ShowDialog() : Enabled = False : Enabled = True ' sotto Mono la finestra resta disabilitata dopo Hide

            ' On cancel the report writer is closed first. Answering No leaves the procedure with
            ' the form still open; Yes calls leggeUndo and closes the form. Either way the Finally
            ' block runs on exit.
            If dg.Annulla = True Then
                myStream.Close()
                myStream.Dispose()
                dg.Close()
                dg.Dispose()

                If MessageBox.Show(MsgLoader.GetMsg(40254), MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                Else
                    leggeUndo()
                    Me.Close()
                    MyBase.Dispose()

                    Exit Sub
                End If
            End If

            EstStaz = dg.Est_stazione
            NordStaz = dg.Nord_stazione
            QuotaStaz = dg.Quota_stazione
            Origine = dg.Origine

            SetCoordOri = dg.SetCoordinateOrientamento
            ' SetCoordinateNote returning True sends the start to CalcoloOrientamento; False makes
            ' the dialog's AzimutPartenza the single orientation used as given.
            OrientamentoCalcolato = dg.SetCoordinateNote
            ThetaOrientamento = dg.AzimutPartenza
            dg.Close()
            dg.Dispose()

            Me.Cursor = Cursors.WaitCursor
        End If

        'aggiunge intestazione al report
        AggiungeTabellaStazione(DetailStation, EstStaz, NordStaz, QuotaStaz)


        'calcola orientamento aggiunge riga all'intestazione con indicazione punto dettaglio e stazione dettaglio
        If OrientamentoCalcolato = True Then
            ' ThetaOrientamento is the variable later passed to CalcoloStazione as the starting
            ' azimuth and saved in StartDetailAzimut; when the dialog was skipped it still holds 0
            ' on entry to this call.
            CalcoloOrientamento(FieldBook(DetailStation - 1).NomeStazione, Origine, EstStaz, NordStaz, DetailStation, ThetaOrientamento)
        Else 'qualunque sia il tipo di orientamento ce ne sarà unoe non centa nulla (almeno al momento)
            ' A one-entry orientation list is built by hand from the start station, its
            ' orientation target and the dialog azimuth, with Da set to 0, so that
            ' AggiungeTabellaOrientamenti gets a list with ContaOrientamenti = 1.
            ContaOrientamenti = 1
            ReDim Preserve ListaOrientamenti(ContaOrientamenti - 1)
            ListaOrientamenti(ContaOrientamenti - 1).Stazione = FieldBook(DetailStation - 1).NomeStazione
            ListaOrientamenti(ContaOrientamenti - 1).ct = 1
            ReDim Preserve ListaOrientamenti(ContaOrientamenti - 1)
            ReDim ListaOrientamenti(ContaOrientamenti - 1).Punto(0)
            ReDim ListaOrientamenti(ContaOrientamenti - 1).Th(0)
            ReDim ListaOrientamenti(ContaOrientamenti - 1).Da(0)
            ListaOrientamenti(ContaOrientamenti - 1).Punto(0) = FieldBook(DetailStation - 1).NomePunto(DetailPoint - 1)

            ListaOrientamenti(ContaOrientamenti - 1).Th(0) = ThetaOrientamento
            ListaOrientamenti(ContaOrientamenti - 1).Da(0) = 0
            AggiungeTabellaOrientamenti(ContaOrientamenti, ThetaOrientamento)
        End If

        'aggiunge testa colonna punti in dettaglio
        StartDetailStation = DetailStation
        ' These are saved for the next run on this form: type 2 when orientation came from known
        ' points, otherwise 1 or 0 following SetCoordOri. The check near the start reads them back
        ' when the same station and point are chosen again.
        StartDetailPoint = DetailPoint
        StartDetailAzimut = ThetaOrientamento
        If SetCoordOri = True Then StartDetailType = 1 Else StartDetailType = 0
        If OrientamentoCalcolato = True Then StartDetailType = 2

        AggiungeTestaPunto()

        ' The extents restart from the start station on every run, and CalcoloStazione only widens
        ' them. With elevations off both elevation bounds are 0, so the elevation extent shown is
        ' 0.
        If cbx_calcolaQuote.Checked = True Then
            quotaminima = QuotaStaz
            quotamassima = QuotaStaz
        Else
            quotaminima = 0
            quotamassima = 0
        End If

        estminimo = EstStaz
        estmassimo = EstStaz
        nordminimo = NordStaz
        nordmassimo = NordStaz


        ' This radiates every measured target of the start setup and copies the results into other
        ' setups, which is what gives later stations their coordinates.
        CalcoloStazione(DetailStation, Origine, ThetaOrientamento, EstStaz, NordStaz, QuotaStaz)


        'crea lista punti calcolati
        ctListaCalcolate += 1
        ' ListaCalcolate keeps the 1-based FieldBook indices already computed; the Do loop below
        ' passes over any station index found here.
        ReDim Preserve ListaCalcolate(ctListaCalcolate - 1)
        ListaCalcolate(ctListaCalcolate - 1) = DetailStation


        'aggiunge lina vuota
        AggiungeLineaVuota()

        'cambia testo segnalazione su punti
        lst_vertici.Items(iInterno - 1) = "● " & lst_vertici.Items(iInterno - 1).trim
        ' The "● " prefix marks the entry as done, and every later scan tests for it. DoEvents
        ' repaints the list during a long run.
        Application.DoEvents()

        'se l'originativo della stazione di partenza è presente nella lista, collegato al punto calcolato ora, provo a calcolare una nuova stazione le cui coordinate sono ora note
        'e lo faccio fino a quando ci sarà calcolo

        Dim Stz As String = ""

        ' Without orientation coordinates, a later unmarked entry with the same station name that
        ' also observed the same orientation target is computed next. It uses the same station
        ' position and azimuth, with its own reading of that target as Origine. At most one such
        ' setup is chained here.
        If SetCoordOri = False Then

            stazione = FieldBook(DetailStation - 1).NomeStazione
            stazioneDetail = FieldBook(DetailStation - 1).NomePunto(DetailPoint - 1)

            For iv = iInterno + 1 To lst_vertici.Items.Count

                Stz = CStr(lst_vertici.Items(iv - 1).trim)

                If Not Stz.StartsWith("● ") Then

                    If stazione = Stz Then
                        ' imd comes from the parallel address list. The Try below swallows errors
                        ' while scanning that setup's targets, and the entry is then passed over.
                        imd = lst_verticiIndirizzi.Items(iv - 1)
                        Try

                            ContaOrientamenti = 0

                            For ind4 = 1 To FieldBook(imd - 1).NomePunto.Length
                                If FieldBook(imd - 1).NomePunto(ind4 - 1) = stazioneDetail Then

                                    'crea lista orientamenti
                                    ContaOrientamenti = 1
                                    ReDim Preserve ListaOrientamenti(ContaOrientamenti - 1)
                                    ListaOrientamenti(ContaOrientamenti - 1).Stazione = FieldBook(DetailStation - 1).NomeStazione
                                    ListaOrientamenti(ContaOrientamenti - 1).ct = 1
                                    ReDim Preserve ListaOrientamenti(ContaOrientamenti - 1)
                                    ReDim ListaOrientamenti(ContaOrientamenti - 1).Punto(0)
                                    ReDim ListaOrientamenti(ContaOrientamenti - 1).Th(0)
                                    ReDim ListaOrientamenti(ContaOrientamenti - 1).Da(0)
                                    ListaOrientamenti(ContaOrientamenti - 1).Punto(0) = FieldBook(DetailStation - 1).NomePunto(DetailPoint - 1)

                                    ListaOrientamenti(ContaOrientamenti - 1).Th(0) = ThetaOrientamento
                                    ListaOrientamenti(ContaOrientamenti - 1).Da(0) = 0

                                    ' From here DetailStation is the second setup. EstStaz,
                                    ' NordStaz, QuotaStaz and ThetaOrientamento still hold the
                                    ' start station's values, since both setups carry the same
                                    ' station name.
                                    DetailStation = imd

                                    AggiungeTabellaStazione(DetailStation, EstStaz, NordStaz, QuotaStaz)

                                    AggiungeTabellaOrientamenti(ContaOrientamenti, ThetaOrientamento)



                                    AggiungeTestaPunto()

                                    Origine = FieldBook(imd - 1).LOcalcolo(ind4 - 1)
                                    CalcoloStazione(DetailStation, Origine, ThetaOrientamento, EstStaz, NordStaz, QuotaStaz)

                                    ctListaCalcolate += 1
                                    ReDim Preserve ListaCalcolate(ctListaCalcolate - 1)
                                    ListaCalcolate(ctListaCalcolate - 1) = DetailStation


                                    'cambia testo segnalazione su punti
                                    iInterno = iv

                                    lst_vertici.Items(iInterno - 1) = "● " & lst_vertici.Items(iInterno - 1).trim
                                    Application.DoEvents()

                                    Exit For

                                End If
                            Next
                            ' The scan stops after the first setup that matched. ContaOrientamenti
                            ' stays 0 when the orientation target was absent from this setup, and
                            ' the scan moves on.
                            If ContaOrientamenti = 1 Then
                                Exit For
                            End If
                        Catch


                        End Try
                    End If

                End If

            Next

        End If

        'altrimenti riprova con le altre stazioni, fino a quando non esaurisce le stazioni non calcolabili a questo punto
        Dim lct As Integer = 0
        Dim pezzo As Boolean

        imd = 0
        IndStaz = 0

        ' Each pass handles only the first unmarked entry of lst_vertici: it is computed if its
        ' setup can be started, otherwise the loop ends. Passes repeat while an entry was
        ' computed, since each computation can give coordinates to further stations.
        Do

            lct = 0
            'va a capo solo se c'è calcolo fino a questo punto

            For iv = 1 To lst_vertici.Items.Count

                Stz = CStr(lst_vertici.Items(iv - 1).trim)
                If Not Stz.StartsWith("● ") Then

                    'trova stazione corrispondente al vertice non cancellato
                    Dim jj As Integer
                    IndStaz = 0
                    ' The first setup with this name that is not yet in ListaCalcolate is chosen,
                    ' so repeated occupations of one station are taken in FieldBook order.
                    For jj = 1 To kk
                        pezzo = True

                        For imd = 1 To ctListaCalcolate
                            If ListaCalcolate(imd - 1) = jj Then
                                pezzo = False
                                Exit For
                            End If
                        Next

                        If pezzo And FieldBook(jj - 1).NomeStazione = Stz.Trim Then
                            'IndStaz, è la stazione che dovrei trovare tra le non ancora calcolate
                            IndStaz = jj
                            Exit For
                        End If

                    Next
                    ' No uncomputed setup matches this entry. leggeUndo is called, the writer is
                    ' closed, and control jumps to the closing part, which still lists the
                    ' unmarked entries and shows the results.
                    If IndStaz = 0 Then
                        'chiudi file report: non sono più in grado di fare altri calcoli: rendi indisponibile il tasto avanti nella finestra chiamante di questa sub

                        leggeUndo()
                        Me.Cursor = Cursors.Default
                        myStream.Close()
                        myStream.Dispose()
                        GoTo CHIUDI_SE_NON_PIU_COMPLETO
                    End If


                    ' A setup can start only when its TipoStazione is above zero and it has an
                    ' active, read, named target whose TipoPunto is above zero. The first such
                    ' target becomes the orientation target.
                    If FieldBook(IndStaz - 1).TipoStazione > 0 Then
                        For jj = 1 To If(FieldBook(IndStaz - 1).NomePunto Is Nothing, 0, FieldBook(IndStaz - 1).NomePunto.Length)
                            If FieldBook(IndStaz - 1).AttivoPunto(jj - 1) > -10 And _
                                FieldBook(IndStaz - 1).LOcalcolo(jj - 1) > -1 And _
                                FieldBook(IndStaz - 1).NomePunto(jj - 1) <> "" And _
                                FieldBook(IndStaz - 1).TipoPunto(jj - 1) > 0 Then

                                DetailStation = IndStaz
                                DetailPoint = jj

                                lct = iv
                                Exit For
                            End If
                        Next
                    End If

                    ' The first unmarked entry that cannot be started ends the loop, whether or
                    ' not later entries could start; the remaining entries are then listed as not
                    ' computed.
                    If lct = 0 Then

                        Exit Do
                    End If

                    ' The station position is read from FieldBook, where an earlier
                    ' CalcoloStazione copied it when this station appeared as a radiated point.
                    EstStaz = FieldBook(DetailStation - 1).CoordinateStazione.x
                    NordStaz = FieldBook(DetailStation - 1).CoordinateStazione.y
                    QuotaStaz = 0
                    If cbx_calcolaQuote.Checked = True Then QuotaStaz = FieldBook(DetailStation - 1).CoordinateStazione.z

                    Origine = FieldBook(DetailStation - 1).LOcalcolo(DetailPoint - 1)


                    'aggiunge testa punti , va ricalcolato rhi inserendo stazione orientata e punto di orientamento
                    AggiungeTabellaStazione(DetailStation, EstStaz, NordStaz, QuotaStaz)

                    ' Each chained station is oriented by CalcoloOrientamento rather than the
                    ' dialog, and the ThetaOrientamento that follows is what CalcoloStazione
                    ' receives.
                    CalcoloOrientamento(FieldBook(DetailStation - 1).NomeStazione, Origine, EstStaz, NordStaz, DetailStation, ThetaOrientamento)

                    AggiungeTestaPunto()


                    'calcola punti stazioni
                    CalcoloStazione(DetailStation, Origine, ThetaOrientamento, EstStaz, NordStaz, QuotaStaz)

                    ctListaCalcolate += 1
                    ReDim Preserve ListaCalcolate(ctListaCalcolate - 1)
                    ListaCalcolate(ctListaCalcolate - 1) = DetailStation


                    'aggiunge lina vuota
                    AggiungeLineaVuota()


                    'cambia testo segnalazione su punti
                    lst_vertici.Items(iv - 1) = "● " & lst_vertici.Items(iv - 1).trim
                    Application.DoEvents()

                    ' Leaving the For lets the Do condition restart the scan from the first entry
                    ' with the updated marks.
                    Exit For

                End If
            Next

        Loop While lct <> 0

CHIUDI_SE_NON_PIU_COMPLETO:

        ' The list is rebuilt from the entries lacking the "● " mark, both after the loop ends
        ' normally and after the jump.
        lst_nonCalcolate.Items.Clear()
        For IndVertice = 1 To lst_vertici.Items.Count

            TestoVertice = lst_vertici.Items(IndVertice - 1)

            If Not TestoVertice.StartsWith("● ") Then
                lst_nonCalcolate.Items.Add(lst_vertici.Items(IndVertice - 1).trim)
            End If

        Next

        ' The body file is closed before a fresh writer overwrites reportDetail_1.prt with the
        ' header from TestaTabellaDettaglio.
        myStream.Close()
        myStream.Dispose()

        myStream = New StreamWriter(ThpTempDir + "\reportDetail_1.prt")

        TestaTabellaDettaglio()

        myStream.Close()
        myStream.Dispose()

        ' FormaFileTabella is called only after both temporary report files are closed.
        FormaFileTabella()


        Me.Cursor = Cursors.Default

        ' The warning turns red with message 40237 whenever any entry stayed uncomputed, and black
        ' with 40238 otherwise.
        If lst_nonCalcolate.Items.Count > 0 Then
            Lbl_avvisoStazioniNonCalcolate.ForeColor = Color.Red
            Lbl_avvisoStazioniNonCalcolate.Text = MsgLoader.GetMsg(40237)
        Else
            Lbl_avvisoStazioniNonCalcolate.Text = MsgLoader.GetMsg(40238)
            Lbl_avvisoStazioniNonCalcolate.ForeColor = Color.Black
        End If

        ' OrientamentoFuori is checked here, after every orientation call of this run.
        If OrientamentoFuori = True Then
            lbl_avvisoOrientamenti.ForeColor = Color.Red
            lbl_avvisoOrientamenti.Text = MsgLoader.GetMsg(40239)
        Else
            lbl_avvisoOrientamenti.ForeColor = Color.Black
            lbl_avvisoOrientamenti.Text = MsgLoader.GetMsg(40240)
        End If

        lbl_est_minmax.Visible = True
        lbl_nord_minmax.Visible = True
        lbl_quota_minmax.Visible = True

        txt_est_minmax.Visible = True
        txt_nord_minmax.Visible = True
        txt_quota_minmax.Visible = True


        ' Each extent is maximum minus minimum over the start station and every station and point
        ' computed in this run. Example: east values from 1000 to 1250 show 250. A span over
        ' 100000 in east or north, or over 1000 in elevation, turns the box background red.
        txt_est_minmax.Text = VarGlobal.MyOutFormat(estmassimo - estminimo, Dec_Coord, 0)
        If (estmassimo - estminimo) > 100000 Then txt_est_minmax.BackColor = Color.Red
        txt_nord_minmax.Text = VarGlobal.MyOutFormat(nordmassimo - nordminimo, Dec_Coord, 0)
        If (nordmassimo - nordminimo) > 100000 Then txt_nord_minmax.BackColor = Color.Red
        txt_quota_minmax.Text = VarGlobal.MyOutFormat(quotamassima - quotaminima, Dec_Coord, 0)
        If (quotamassima - quotaminima) > 1000 Then txt_quota_minmax.BackColor = Color.Red

        ' The result buttons appear and btnAvanti is disabled, both at the normal end and after
        ' the jump.
        btn_report.Visible = True
        btn_conferma.Visible = True
        btn_ripete.Visible = True
        btnAvanti.Enabled = False
        Me.CalcoloDettaglioFine = True

        Finally
        ' This runs on every exit after the report writer was opened, including the cancel path.
        ' StreamWriter allows Close and Dispose to be called again on a writer that is already
        ' closed.
        myStream.Close()
        myStream.Dispose()
        End Try

    End Sub


End Class
