' Builds a traverse one station at a time from the field book (FieldBook) and computes station
' orientations. Picking a station in lst_stazioni checks for duplicates and, for the first vertex,
' resets the traverse state. It then calls AnalisiStazionePoligonale, which wraps AnalisiPunto.
' AnalisiPunto appends the station to ListaStazioniPoliginale, links it to the previous vertex
' through their mutual readings and returns a code that sets the label and flags. The vertex
' reaches lst_vertici only if that code leaves the flag True. CalcoloOrientamento averages grid
' directions to sighted points into ListaOrientamenti, and two helpers reset point types and
' vertex markers.
#Region "Imports"

Imports AppShared
Imports CubeDoc.Qt
Imports ThEditor
Imports System.Runtime.CompilerServices
Imports System.Math
Imports RefSystemDatum

#End Region

Partial Public Class frm_CalcoliTopografici
    Inherits System.Windows.Forms.Form

#Region "Dichiara"

#End Region

#Region "Calcoli"

    ''' <summary>
    ''' Nome is the station name and ii is its 1-based position in FieldBook. The station is
    ''' appended before any checks. Each later rejection decrements ContaStazioniPoligonale, so the
    ''' next call's ReDim Preserve reuses that slot and overwrites it.
    ''' </summary>
    Public Function AnalisiPunto(ByVal Nome As String, _
                                  ByVal ii As Integer) As Short

        ' n and af receive the direction from Geodesia.ThDir in radians. The code converts it to a
        ' 0–400 scale with 200/PI.
        Dim n As Double
        Dim af As Double

        'Valore restituito:
        ' -1: mancano dei punti
        '  1: poligonale vincolata aperta
        '  2: poligonale aperta
        '  3: punto vincolato
        '  4: poligonale vincolata

        'Valore restituito = 0 --> il punto selezionato NON e' collimato dal precedente

        '13/12/2012 'corretto bug: stazione libera NON permetteva di calcolare orientamento

        Dim ct As Integer
        Dim ctP As Integer

        ' If FieldBook is Nothing, reading Length throws. The catch turns that into a count of 0,
        ' which is handled below as a corrupt book.
        Try

            ct = FieldBook.Length

        Catch ex As Exception

            ct = 0

        End Try

        If ct = 0 Then
            MessageBox.Show("Errore unaspettato: Libretto misure corrotto", MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Error)
            AnalisiPunto = -1
            Exit Function
        End If

        ' aggiunge una poligonale solo se c'e' tutto
        ContaStazioniPoligonale += 1
        ' The new station is always the last entry, at index ContaStazioniPoligonale - 1. Earlier
        ' stations are kept.
        ReDim Preserve ListaStazioniPoliginale(0 To ContaStazioniPoligonale - 1)
        ListaStazioniPoliginale(ContaStazioniPoligonale - 1).Stazione = Nome
        ListaStazioniPoliginale(ContaStazioniPoligonale - 1).CoorrdinateMisurate.X = FieldBook(ii - 1).CoordinateStazione.X
        ListaStazioniPoliginale(ContaStazioniPoligonale - 1).CoorrdinateMisurate.Y = FieldBook(ii - 1).CoordinateStazione.Y
        ListaStazioniPoliginale(ContaStazioniPoligonale - 1).CoorrdinateMisurate.Z = FieldBook(ii - 1).CoordinateStazione.Z
        ' The 1-based field book index is stored so the next call can reach this station's
        ' readings through ii1.
        ListaStazioniPoliginale(ContaStazioniPoligonale - 1).IndiLibretto = ii

        ' An empty vertex list means the selection handler has just reset ContaStazioniPoligonale
        ' to 0, so this entry sits at index 0.
        If lst_vertici.Items.Count = 0 Then 'primo vertice

            ' restituisce anche l'orientamento e i puntiLibero e simili
            '13/12/2012: corretto bug: stazione libera NON permetteva di calcolare orientamento

            ListaStazioniPoliginale(0).DTIndietro = 0
            ' The first vertex has no previous station, so its back distance and back reading
            ' start at zero.
            ListaStazioniPoliginale(0).LOIndietro = 0

            ' Only a known (TP_Noto) first station is searched for orientations. A measured one
            ' falls through and returns 2.
            If FieldBook(ii - 1).TipoStazione = CompDoc.opPuntoMis.TP_Noto Then
                'il primo lato NON e' misurato

                Try

                    ' A station whose NomePunto is Nothing throws here and is treated as having no
                    ' readings.
                    ctP = FieldBook(ii - 1).NomePunto.Length

                Catch ex As Exception

                    ctP = 0

                End Try

                If ctP = 0 Then

                    MessageBox.Show("Errore unaspettato: Libretto misure corrotto", MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ContaStazioniPoligonale -= 1
                    AnalisiPunto = -1
                    Exit Function

                End If

                ' ContaOrientamenti is a shared field. It is reset here and counts only this
                ' station's qualifying sights.
                ContaOrientamenti = 0
                For k = 1 To ctP

                    ' A reading qualifies when its target is known, LOcalcolo is above -1 and the
                    ' name is not empty. Because And does not short-circuit, TipoPunto and
                    ' LOcalcolo must be at least ctP long.
                    If FieldBook(ii - 1).TipoPunto(k - 1) = CompDoc.opPuntoMis.TP_Noto And FieldBook(ii - 1).LOcalcolo(k - 1) > -1 And FieldBook(ii - 1).NomePunto(k - 1) <> "" Then

                        Dim e As Double
                        Dim nn As Double

                        ' e is the east (X) difference and nn the north (Y) difference from the
                        ' station to the sighted point.
                        e = FieldBook(ii - 1).CoordinatePunto(k - 1).X - FieldBook(ii - 1).CoordinateStazione.X
                        nn = FieldBook(ii - 1).CoordinatePunto(k - 1).Y - FieldBook(ii - 1).CoordinateStazione.Y

                        Geodesia.ThDir(n, e, nn)
                        ' Shifting negative directions by 2π keeps the converted value in 0–400.
                        ' For example, -π/2 becomes 3π/2, which is 300.
                        If n < 0 Then n += Pi * 2

                        ContaOrientamenti += 1
                        ' The four arrays grow together. DOrientamento is only resized here, not
                        ' filled.
                        ReDim Preserve ListaStazioniPoliginale(0).Orientamento(0 To ContaOrientamenti - 1)
                        ReDim Preserve ListaStazioniPoliginale(0).Azimut(0 To ContaOrientamenti - 1)
                        ReDim Preserve ListaStazioniPoliginale(0).LOOrientamento(0 To ContaOrientamenti - 1)
                        ReDim Preserve ListaStazioniPoliginale(0).DOrientamento(0 To ContaOrientamenti - 1)

                        ListaStazioniPoliginale(0).Orientamento(ContaOrientamenti - 1) = FieldBook(ii - 1).NomePunto(k - 1)
                        ListaStazioniPoliginale(0).Azimut(ContaOrientamenti - 1) = n * 200 / PI
                        ListaStazioniPoliginale(0).LOOrientamento(ContaOrientamenti - 1) = FieldBook(ii - 1).LOcalcolo(k - 1)
                        ' The reading to the first known point becomes the back reference of the
                        ' first vertex.
                        If ContaOrientamenti = 1 Then ListaStazioniPoliginale(0).LOIndietro = FieldBook(ii - 1).LOcalcolo(k - 1)

                    End If

                Next

                ' At least one known point was sighted, so the start is oriented. The caller then
                ' sets PoligonaleVincolataAperta.
                If ContaOrientamenti > 0 Then
                    AnalisiPunto = 1
                Else

                    ' With no known target, only the first usable reading's name and value are
                    ' kept as a single orientation. Azimut is not sized in this case.
                    For k = 1 To ctP

                        If FieldBook(ii - 1).LOcalcolo(k - 1) > -1 And FieldBook(ii - 1).NomePunto(k - 1) <> "" Then
                            ContaOrientamenti = 1
                            ReDim Preserve ListaStazioniPoliginale(0).Orientamento(0 To ContaOrientamenti - 1)
                            ReDim Preserve ListaStazioniPoliginale(0).LOOrientamento(0 To ContaOrientamenti - 1)
                            ListaStazioniPoliginale(0).Orientamento(ContaOrientamenti - 1) = FieldBook(ii - 1).NomePunto(k - 1)
                            ListaStazioniPoliginale(0).LOOrientamento(ContaOrientamenti - 1) = FieldBook(ii - 1).LOcalcolo(k - 1)
                            Exit For
                        End If

                    Next

                    AnalisiPunto = 2

                End If

                ' Leaving here keeps the known-station codes 1 and 2 from being overwritten by the
                ' general result below.
                Exit Function

            End If

            ' se si collima un punto con altra stazione non libera
            AnalisiPunto = 2

        Else 'vertici successivi

            ' sta is the name of the previous vertex, which sits one entry below the new one.
            Dim sta As String
            Dim okIndietro As Boolean

            sta = ListaStazioniPoliginale(ContaStazioniPoligonale - 2).Stazione
            okIndietro = False

            ContaOrientamenti = 0

            '10/09/12 aggiunto collimazione precedente
            Dim ii1 As Integer = ListaStazioniPoliginale(ContaStazioniPoligonale - 2).IndiLibretto

            ' The previous station's readings are needed to find its forward sight to the new
            ' station.
            Try

                ctP = FieldBook(ii1 - 1).NomePunto.Length

            Catch ex As Exception

                ctP = 0
            End Try


            If ctP = 0 Then

                MessageBox.Show("Errore unaspettato: Libretto misure corrotto", MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Error)
                ContaStazioniPoligonale -= 1
                AnalisiPunto = -1
                Exit Function

            End If

            ' Forward link: the first reading from the previous station aimed at Nome supplies the
            ' forward reading, horizontal distance and height difference.
            For k = 1 To ctP
                If FieldBook(ii1 - 1).LOcalcolo(k - 1) > -1 And FieldBook(ii1 - 1).NomePunto(k - 1) = Nome Then
                    ListaStazioniPoliginale(ContaStazioniPoligonale - 2).LOAvanti = FieldBook(ii1 - 1).LOcalcolo(k - 1)
                    ListaStazioniPoliginale(ContaStazioniPoligonale - 2).DTAvanti = FieldBook(ii1 - 1).DTorizzontale(k - 1)
                    ListaStazioniPoliginale(ContaStazioniPoligonale - 2).DislivelloAvanti = FieldBook(ii1 - 1).Dislivello(k - 1)
                    okIndietro = True
                    Exit For
                End If
            Next

            ' If the previous station never sighted this one, the entry is dropped and 0 returned,
            ' so the caller does not add the vertex.
            If okIndietro = False Then
                MessageBox.Show(Nome & " non collimato da " & sta, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Error)
                ContaStazioniPoligonale -= 1
                AnalisiPunto = 0
                Exit Function
            End If

            Try

                ctP = FieldBook(ii - 1).NomePunto.Length

            Catch ex As Exception

                ctP = 0
            End Try

            If ctP = 0 Then

                MessageBox.Show("Errore unaspettato: Libretto misure corrotto", MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Error)
                ContaStazioniPoligonale -= 1
                AnalisiPunto = -1
                Exit Function

            End If

            okIndietro = False

            ' Backward link: the new station must sight the previous station by name. The first
            ' match fills its back reading, distance and height difference.
            For k = 1 To ctP

                If FieldBook(ii - 1).LOcalcolo(k - 1) > -1 And FieldBook(ii - 1).NomePunto(k - 1) = sta Then 'punto collimato

                    ListaStazioniPoliginale(ContaStazioniPoligonale - 1).LOIndietro = FieldBook(ii - 1).LOcalcolo(k - 1)
                    ListaStazioniPoliginale(ContaStazioniPoligonale - 1).DTIndietro = FieldBook(ii - 1).DTorizzontale(k - 1)
                    ListaStazioniPoliginale(ContaStazioniPoligonale - 1).DislivelloIndietro = FieldBook(ii - 1).Dislivello(k - 1)

                    ' The leg needs at least one measured distance. DTIndietro 0 with DTAvanti
                    ' 125.4 passes; both 0 rejects the station.
                    If ListaStazioniPoliginale(ContaStazioniPoligonale - 1).DTIndietro = 0 And ListaStazioniPoliginale(ContaStazioniPoligonale - 2).DTAvanti = 0 Then

                        MessageBox.Show("Distanza indietro e avanti assente", MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ContaStazioniPoligonale -= 1
                        AnalisiPunto = 0
                        Exit Function

                    End If

                    okIndietro = True
                    Exit For

                End If

            Next


            If okIndietro = False Then

                MessageBox.Show(Nome & " non collima " & sta, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Error)
                ContaStazioniPoligonale -= 1
                AnalisiPunto = 0
                Exit Function

            End If

            'nuova stazione
            If PoligonaleVincolataAperta = True Then 'se si aggiunge un'altra stazione ad una poligonale vincolata aperta

                ' A known station that extends a constrained open traverse is checked for sights
                ' to known points. Finding any closes the traverse with code 4.
                If FieldBook(ii - 1).TipoStazione = CompDoc.opPuntoMis.TP_Noto Then

                    ' restituisce anche l'orientamento

                    For k = 1 To ctP

                        If FieldBook(ii - 1).TipoPunto(k - 1) = CompDoc.opPuntoMis.TP_Noto And FieldBook(ii - 1).LOcalcolo(k - 1) > -1 And FieldBook(ii - 1).NomePunto(k - 1) <> "" Then

                            Dim e As Double
                            Dim nn As Double
                            e = FieldBook(ii - 1).CoordinatePunto(k - 1).X - FieldBook(ii - 1).CoordinateStazione.X
                            nn = FieldBook(ii - 1).CoordinatePunto(k - 1).Y - FieldBook(ii - 1).CoordinateStazione.Y

                            ' Same direction computation as for the first vertex, stored on the
                            ' new entry instead of entry 0.
                            Geodesia.ThDir(af, e, nn)
                            If af < 0 Then af += Pi * 2

                            ContaOrientamenti += 1
                            ReDim Preserve ListaStazioniPoliginale(ContaStazioniPoligonale - 1).Orientamento(0 To ContaOrientamenti - 1)
                            ReDim Preserve ListaStazioniPoliginale(ContaStazioniPoligonale - 1).Azimut(0 To ContaOrientamenti - 1)
                            ReDim Preserve ListaStazioniPoliginale(ContaStazioniPoligonale - 1).LOOrientamento(0 To ContaOrientamenti - 1)
                            ReDim Preserve ListaStazioniPoliginale(ContaStazioniPoligonale - 1).DOrientamento(0 To ContaOrientamenti - 1)

                            ListaStazioniPoliginale(ContaStazioniPoligonale - 1).Orientamento(ContaOrientamenti - 1) = FieldBook(ii - 1).NomePunto(k - 1)
                            ListaStazioniPoliginale(ContaStazioniPoligonale - 1).Azimut(ContaOrientamenti - 1) = af * 200 / PI
                            ListaStazioniPoliginale(ContaStazioniPoligonale - 1).LOOrientamento(ContaOrientamenti - 1) = FieldBook(ii - 1).LOcalcolo(k - 1)
                            ' The reading to the first known point is stored as this station's
                            ' forward reference.
                            If ContaOrientamenti = 1 Then ListaStazioniPoliginale(ContaStazioniPoligonale - 1).LOAvanti = FieldBook(ii - 1).LOcalcolo(k - 1)

                        End If
                    Next

                    ' ContaOrientamenti was reset before the links were checked, so it counts only
                    ' this station's known sights.
                    If ContaOrientamenti > 0 Then

                        AnalisiPunto = 4
                        Exit Function

                    End If

                End If

            End If


            ' A linked station that does not close the traverse returns 3. The caller has no
            ' branch for 3, so the vertex is added without changing the label.
            AnalisiPunto = 3

        End If

    End Function

    ''' <summary>
    ''' AddS is the caller's add flag. Code 3 leaves the label and both traverse flags as they were.
    ''' </summary>
    Public Sub AnalisiStazionePoligonale(ByVal PuntoSelezionato As String, ByVal Indi As Integer, ByRef AddS As Boolean)

        Dim aa As Short

        ' The wait cursor also covers any message boxes AnalisiPunto shows.
        Me.Cursor = Cursors.WaitCursor
        aa = AnalisiPunto(PuntoSelezionato, Indi)
        Me.Cursor = Cursors.Default
        ' Only codes 0 and -1 clear AddS; the caller adds the vertex for every other code.
        ' PoligonaleVincolataAperta is set only here, and it gates the closing check in
        ' AnalisiPunto.
        Select Case aa

            Case 0, -1

                AddS = False

            Case 1

                lbl_tipo.Text = "POLIGONALE VINCOLATA APERTA"
                PoligonaleVincolataAperta = True

            Case 2

                lbl_tipo.Text = "POLIGONALE APERTA"

            Case 4

                lbl_tipo.Text = "POLIGONALE VINCOLATA"
                PoligonaleVincolata = True

        End Select

    End Sub

#End Region

#Region "Pannello di controllo"

    ''' <summary>
    ''' Selecting a station tries to append it as the next traverse vertex. lst_vertici and
    ''' lst_verticiIndirizzi are kept as parallel lists.
    ''' </summary>
    Private Sub lst_stazioni_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_stazioni.SelectedIndexChanged

        Dim Ind As Integer
        Dim n As String
        Dim ii As Integer
        Dim i As Integer
        Dim oKok As Boolean

        Ind = lst_stazioni.SelectedIndex
        ' The event also fires when the selection is cleared, which gives -1.
        If Ind < 0 Then Exit Sub
        n = lst_stazioni.Items(Ind)
        ' lst_stazioniIndirizzi holds, at the same position, the field book index as text. Val
        ' reads its leading number.
        ii = Val(lst_stazioniIndirizzi.Items(Ind))

        oKok = True

        ' Starting a new traverse clears all three kinds of traverse flag and the station counter,
        ' so AnalisiPunto writes at index 0.
        If lst_vertici.Items.Count = 0 Then

            PoligonaleVincolataAperta = False
            PoligonaleVincolata = False
            PoligonaleChiusa = False
            ContaStazioniPoligonale = 0

        Else

            ' Duplicates are detected by field book index, not by name. A repeated station exits
            ' before any analysis or addition.
            For i = 1 To lst_vertici.Items.Count

                If Val(lst_verticiIndirizzi.Items(i - 1)) = ii Then
                    MessageBox.Show("Stazione in lista", MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    oKok = False
                    Exit Sub
                End If

            Next

        End If

        ' Only the "poligonale" mode validates the station. The other modes leave oKok True and
        ' add the vertex unchecked.
        Select Case TipoCalcolo

            Case "poligonale"

                'analizza solo se c'e' tutto
                AnalisiStazionePoligonale(n, ii, oKok)

            Case "dettaglio"

            Case "calcolivari"


            Case "rete"


        End Select

        If oKok Then

            ' The two-space prefix matches the marker column that AbilitaCalcoloStazioni rewrites.
            lst_vertici.Items.Add("  " & n)
            lst_verticiIndirizzi.Items.Add(ii.ToString)

        End If

    End Sub

#End Region

#Region "Gestione stazioni"

    ''' <summary>
    ''' Demotes every station and point that is not TP_Noto to TP_Misurato, so earlier computed
    ''' results are no longer treated as coordinates. Known points keep their type.
    ''' </summary>
    Public Sub AnnullaPuntiCalcolati()

        ' A station with no NomePunto has no points to reset. Any exception ends the reset at that
        ' station, and later stations stay unchanged.
        Try

            For i = 1 To FieldBook.Length

                If FieldBook(i - 1).TipoStazione <> CompDoc.opPuntoMis.TP_Noto Then FieldBook(i - 1).TipoStazione = CompDoc.opPuntoMis.TP_Misurato

                For k = 1 To If(FieldBook(i - 1).NomePunto Is Nothing, 0, FieldBook(i - 1).NomePunto.Length)

                    If FieldBook(i - 1).TipoPunto(k - 1) <> CompDoc.opPuntoMis.TP_Noto Then FieldBook(i - 1).TipoPunto(k - 1) = CompDoc.opPuntoMis.TP_Misurato

                Next

            Next

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Rewrites each vertex that starts with "x " so it starts with two spaces, keeping the name in
    ''' the same column. For example, "x P12" becomes "  P12".
    ''' </summary>
    Public Sub AbilitaCalcoloStazioni()

        ' toglie la x.
        Dim ff As String

        For k = 1 To lst_vertici.Items.Count
            ff = lst_vertici.Items(k - 1)
            If Mid(ff, 1, 2) = "x " Then
                ff = "  " & Mid(ff, 3)
                lst_vertici.Items(k - 1) = ff
            End If
        Next


    End Sub

#End Region

#Region "Orientamenti"

    ''' <summary>
    ''' Computes a station's orientation by averaging, over the sighted points with coordinates, the
    ''' grid direction minus the circle reading reduced by Origine. All values are on the 0–400
    ''' scale. The result goes to Azimut, to a new ListaOrientamenti entry with per-point residuals,
    ''' and to AggiungeTabellaOrientamenti.
    ''' </summary>
    Public Sub CalcoloOrientamento(ByVal NomeStaz As String, _
                            ByVal Origine As Double, _
                            ByVal EstStaz As Double, _
                            ByVal NordStaz As Double, _
                            ByVal ii As Integer, _
                            ByRef Azimut As Double)

        ' Calcolo dell'orientamento.
        Dim e As Double
        Dim nn As Double
        ' od holds the names of the used points and oa each point's single orientation value,
        ' indexed by Ck.
        Dim od As String()
        Dim oa As Double()
        Dim Ck As Short

        'Codici caratteristici: ct = numero di letture fatte, ck = numero di letture da usare
        Ck = 0
        Dim th As Double
        Dim da As Double
        ' az accumulates the wrapped orientation values and starts at 0.
        Dim az As Double
        Dim k As Integer

        ' NomePunto is read without a guard, so the station at ii must have readings.
        For k = 1 To FieldBook(ii - 1).NomePunto.Length
            ' A reading counts when it has a name, AttivoPunto above -10, LOcalcolo above -1 and
            ' TipoPunto above 0.
            If FieldBook(ii - 1).NomePunto(k - 1) <> "" And FieldBook(ii - 1).AttivoPunto(k - 1) > -10 And FieldBook(ii - 1).LOcalcolo(k - 1) > -1 And FieldBook(ii - 1).TipoPunto(k - 1) > 0 Then

                e = FieldBook(ii - 1).CoordinatePunto(k - 1).X - EstStaz
                nn = FieldBook(ii - 1).CoordinatePunto(k - 1).Y - NordStaz

                Geodesia.ThDir(th, e, nn)
                ' Reduces the reading to Origine. For example, LO 10 with Origine 350 gives -340,
                ' which becomes 60.
                da = FieldBook(ii - 1).LOcalcolo(k - 1) - Origine
                If da < 0 Then da += 400
                Ck = Ck + 1

                th *= 200 / PI
                ReDim Preserve od(0 To Ck - 1)
                ReDim Preserve oa(0 To Ck - 1)
                od(Ck - 1) = FieldBook(ii - 1).NomePunto(k - 1)
                ' For example, a direction of 50 with a reduced reading of 60 gives -10, stored as
                ' 390.
                th -= da
                If th < 0 Then th += 400
                oa(Ck - 1) = th
                ' Only the running sum is wrapped near the first value; oa keeps the raw value.
                ' For example, 399 then 1 becomes 399 and 401, which averages to 400 and wraps to
                ' 0.
                If Ck > 1 Then
                    If th - oa(0) > 200 Then th -= 400
                    If th - oa(0) < -200 Then th += 400
                End If
                az += th

                ' Se la stazione e` libera, allora azzera quella orientazione e non considera piu' letture successive (dopo l'ultima)
                If FieldBook(ii - 1).TipoPunto(k - 1) = 3 Then FieldBook(ii - 1).TipoPunto(k - 1) = 0 : Exit For

            End If
        Next

        ' With no qualifying reading, Azimut and ListaOrientamenti are left as they were, but the
        ' table is still updated.
        If Ck <> 0 Then
            If Ck = 1 Then

                ' A single reading is the orientation itself, with a residual of 0.
                Azimut = oa(0)
                ContaOrientamenti += 1
                ReDim Preserve ListaOrientamenti(0 To ContaOrientamenti - 1)
                ListaOrientamenti(ContaOrientamenti - 1).Stazione = NomeStaz
                ListaOrientamenti(ContaOrientamenti - 1).ct = Ck

                ReDim Preserve ListaOrientamenti(0 To ContaOrientamenti - 1)
                ReDim ListaOrientamenti(ContaOrientamenti - 1).Punto(0 To 0)
                ReDim ListaOrientamenti(ContaOrientamenti - 1).Th(0 To 0)
                ReDim ListaOrientamenti(ContaOrientamenti - 1).Da(0 To 0)

                ListaOrientamenti(ContaOrientamenti - 1).Punto(0) = od(0)
                ListaOrientamenti(ContaOrientamenti - 1).Th(0) = oa(0)
                ListaOrientamenti(ContaOrientamenti - 1).Da(0) = 0

            Else

                Dim i As Integer
                ' The mean is brought back into 0–400 because the wrapped sum can fall outside
                ' that range.
                Azimut = az / Ck
                If Azimut < 0 Then Azimut += 400
                If Azimut >= 400 Then Azimut -= 400
                ContaOrientamenti += 1
                ReDim Preserve ListaOrientamenti(0 To ContaOrientamenti - 1)
                ReDim ListaOrientamenti(ContaOrientamenti - 1).Punto(0 To Ck - 1)
                ReDim ListaOrientamenti(ContaOrientamenti - 1).Th(0 To Ck - 1)
                ReDim ListaOrientamenti(ContaOrientamenti - 1).Da(0 To Ck - 1)
                ListaOrientamenti(ContaOrientamenti - 1).Stazione = NomeStaz
                ListaOrientamenti(ContaOrientamenti - 1).ct = Ck

                For i = 1 To Ck

                    ListaOrientamenti(ContaOrientamenti - 1).Punto(i - 1) = od(i - 1)
                    ListaOrientamenti(ContaOrientamenti - 1).Th(i - 1) = oa(i - 1)
                    ' Residuals are wrapped to ±200. For example, 399.98 against an azimuth of
                    ' 0.01 gives 399.97, which becomes -0.03.
                    da = oa(i - 1) - Azimut
                    If da > 200 Then da -= 400
                    If da < -200 Then da += 400
                    ListaOrientamenti(ContaOrientamenti - 1).Da(i - 1) = da
                    ' OrientamentoFuori is only ever set True here, so it stays True across later
                    ' stations.
                    If Abs(da) > VarGlobal.TolleranzaLO Then OrientamentoFuori = True

                Next

            End If

        End If

        ' Called whether or not any reading qualified.
        AggiungeTabellaOrientamenti(ContaOrientamenti, Azimut)

    End Sub

#End Region

End Class
