' Part of the field-book form: it handles picking and cancelling, and it turns the shared
' FieldBook array into averaged results shown in the form's grids. RicalcolaMedie cleans each
' active station's points and averages its measures. It also writes the station tables to two
' temporary report files and then reloads the measures grid. ConsegnaPuntiDaLibretto copies
' station and point coordinates into the shared CoordP array and sets ContaPunti. MediaPunti then
' merges entries that share a name and marks groups that fall outside TolleranzaEN, and
' ScriveInGrigliaPunti shows the result. RicalcolaMediaPunti reruns those last two steps after
' resetting every Tipo to 0.
Imports System.IO
Imports System.Text
Imports USBConnectionLib
Imports System.Data.SQLite
Imports System.ComponentModel.Container
Imports AppShared
Imports AppShared.User.UserDefaults
Imports AppShared.ManageFiles
Imports MeasurementFileSharedTools
Imports MeasurementFileSharedTools.Mlb
Imports MeasurementFileSharedTools.File_In_MLB
Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Station numbers s and point numbers p run from 1, so every FieldBook access subtracts 1. The
    ''' report stream is opened before the loop because AggiungeTabellaPunti writes into it for each
    ''' station.
    ''' </summary>
    Public Sub RicalcolaMedie()
        Dim NumeroStazioni As Integer
        Dim NumeroPuntiStazione As Integer
        Dim s As Integer
        Dim p As Integer
        Try
            ' When FieldBook was never allocated, reading Length throws, so the station count
            ' falls back to 0 and the loop below is skipped.
            NumeroStazioni = FieldBook.Length 'variabile contenente il numero delle stazioni
        Catch ex As Exception
            NumeroStazioni = 0
        End Try

        Me.Cursor = Cursors.WaitCursor
        ScriveReport = True
        If ScriveReport Then
            ' reportlib_2.prt collects the per-station point tables; the header written later goes
            ' to a separate file, reportlib_1.prt.
            myStream = New StreamWriter(ThpTempDir & "\reportlib_2.prt")
        End If
        ' RigheTab and EsistonoMedie are reset before the station loop, so the values from a
        ' previous run are not carried into this pass.
        RigheTab = 3
        EsistonoMedie = False
        For s = 1 To NumeroStazioni
            ' Only stations with a name and an AttivoStazione above -10 are processed; the others
            ' are left untouched and get no report table.
            If FieldBook(s - 1).AttivoStazione > -10 And (FieldBook(s - 1).NomeStazione <> "") Then
                NomeStazione = NomeStazione = FieldBook(s - 1).NomeStazione ' solo per ipotesi errore di modifica su una stessa stazione
                Try
                    NumeroPuntiStazione = FieldBook(s - 1).NomePunto.Length  'numero dei punti battuti dalla stazione s (può variare per la stessa stazione)
                Catch ex As Exception
                    NumeroPuntiStazione = 0
                End Try
                ' The starting count is kept so that Ridimensiona is called only when at least one
                ' point was removed.
                Dim PuntiPrecedenti As Integer = NumeroPuntiStazione

                'prima elimino tutti i punti spostati sulla stessa stazione con lo stesso nome
                p = 0
                ' A Do loop is used instead of For because NumeroPuntiStazione shrinks during the
                ' scan and p is stepped back after each removal.
                Do
                    p = p + 1
                    If p > NumeroPuntiStazione Then
                        Exit Do
                    End If
                    ' Named points flagged with AttivoPunto 1 are removed by calling SlittaMenoUno
                    ' for every slot from p up to the last-but-one. With 5 points and point 2
                    ' flagged, t runs 2 to 4 and the count drops to 4.
                    If FieldBook(s - 1).AttivoPunto(p - 1) = 1 And (FieldBook(s - 1).NomePunto(p - 1) <> "") Then
                        For t = p To NumeroPuntiStazione - 1
                            SlittaMenoUno(s, t)
                        Next
                        NumeroPuntiStazione = NumeroPuntiStazione - 1
                        ' Stepping p back means the same position is tested again on the next
                        ' pass, so two flagged points in a row are both handled.
                        p = p - 1
                    End If
                Loop
                ' The arrays are resized only after a removal, and to the reduced count.
                If NumeroPuntiStazione < PuntiPrecedenti Then
                    Ridimensiona(s, NumeroPuntiStazione)
                End If
                ' Every remaining point is set to AttivoPunto 0, so no point keeps the flag 1 that
                ' drove the removal above.
                For p = 1 To NumeroPuntiStazione
                    FieldBook(s - 1).AttivoPunto(p - 1) = 0  '"normalizzo il file di lavoro
                Next
                ' Averaging runs on the cleaned point count, and the report table for the station
                ' is built from the same count.
                ComponeMediaMisure(s, NumeroPuntiStazione)
                If ScriveReport Then
                    AggiungeTabellaPunti(s, NumeroPuntiStazione) 'crea file temporaneo con tabella dei punti della stazione
                End If
            End If
        Next
        If ScriveReport = True Then
            Try
                ' The station tables are complete once the loop ends. The stream is closed and
                ' reopened on a second file that receives the header from TestaTabella, and
                ' FormaFileTabella then joins them into one page.
                myStream.Close()
                myStream.Dispose()
                ' Errors in this report stage are caught and ignored, so the grid refresh and the
                ' messages below still run.
                myStream = New StreamWriter(ThpTempDir & "\reportlib_1.prt")
                TestaTabella() 'mette in testa al file temporaneo la tabella con posizioni dei vari punti sul report
                myStream.Close()
                myStream.Dispose()
                FormaFileTabella() 'compone pagina nella cartella temp con testa e tabella, pronta da stampare
            Catch ex As Exception

            End Try
        End If
        Bianco = False
        MetteLibrettoInGriglia() 'visualizza nuova libretto in griglia
        Me.Cursor = Cursors.Default
        ' The cursor is restored before MessaggiReport, so the wait cursor is not left showing
        ' while its output appears.
        MessaggiReport()
    End Sub

    ''' <summary>
    ''' Each repaint draws a white band 40 pixels high starting 20 pixels from the top, with an icon
    ''' inside it. The two labels get the same colour so they blend into the band.
    ''' </summary>
    Private Sub frm_leggeFileLibretto_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        Dim BrushAzzurro As New SolidBrush(Color.White)
        e.Graphics.FillRectangle(BrushAzzurro, 0, 20, Me.ClientRectangle.Width, 40)
        lbl_istruz.BackColor = BrushAzzurro.Color
        LabelMessaggio.BackColor = BrushAzzurro.Color

        e.Graphics.DrawImage(My.Resources.LibrettoEsistente32, 10, 25, 30, 30)
        ' The brush is created on every paint, so it is disposed here to avoid building up GDI
        ' handles.
        BrushAzzurro.Dispose()
    End Sub

    ''' <summary>
    ''' When a field book is already loaded, the user must confirm before a new file is chosen;
    ''' answering No leaves everything as it was.
    ''' </summary>
    Private Sub btnSelFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelFile.Click
        If NomeLibretto <> "" Then
            If MessageBox.Show(NomeLibretto & ": " & MsgLoader.GetMsg(40218), MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        Dim FileDialog As New OpenFileDialog()
        FileDialog.FileName = ""
        ' The filter depends on TipoOperazione. "loadfieldbook" offers every supported format, and
        ' each instrument type offers only its own format plus all files. Any other value leaves
        ' the filter unset.
        Select Case TipoOperazione
            Case "loadfieldbook"
                FileDialog.Filter = MsgLoader.GetMsg(40071) & " (*.gsi)|*.gsi|R2LPlus(*.mes)|*.mes|R2SPlus(*.dat)|*.dat|Fieldgenius RAW (*.RAW)|*.raw|" & MsgLoader.GetMsg(1339) & " (*.RW5)|*.rw5|AntasMobile CSV (*.CSV)|*.csv|" & MsgLoader.GetMsg(40072) & " (*.*)|*.*"
            Case "r2/r2splus", "r1plus"
                FileDialog.Filter = "R2SPlus(*.dat)|*.dat|" & MsgLoader.GetMsg(40072) & " (*.*)|*.*"
            Case "r2lplus"
                FileDialog.Filter = "R2LPlus(*.mes)|*.mes|" & MsgLoader.GetMsg(40072) & " (*.*)|*.*"
            Case "r2wfg"
                FileDialog.Filter = "Fieldgenius RAW (*.RAW)|*.raw|" & MsgLoader.GetMsg(40072) & " (*.*)|*.*"
            Case "r2wsc"
                FileDialog.Filter = MsgLoader.GetMsg(1339) & " (*.RW5)|*.rw5|" & MsgLoader.GetMsg(40072) & " (*.*)|*.*"
            Case "r2wam"
                FileDialog.Filter = "AntasMobile CSV (*.CSV)|*.csv|" & MsgLoader.GetMsg(40072) & " (*.*)|*.*"
        End Select

        ' The dialog opens in the last working folder, which is updated below after each
        ' successful selection.
        FileDialog.InitialDirectory = CartellaLavoroAttuale
        If FileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If CartellaLavoroAttuale <> "" Then
                FileDialog.InitialDirectory = ""
            End If

            txt_file.Text = FileDialog.FileName
            OperazioneMenu = "loadfile"
            ' The trimmed path is scanned backwards to the last directory separator or drive
            ' colon. For "C:\dati\rilievo.gsi" the stop is at the second backslash, so the working
            ' folder becomes "C:\dati\".
            For L = Len(txt_file.Text.Trim) To 1 Step -1
                If (Mid(txt_file.Text.Trim, L, 1) = IO.Path.DirectorySeparatorChar) Or (Mid(txt_file.Text.Trim, L, 1) = ":") Then
                    ' The folder keeps its trailing separator. A name with no separator or colon
                    ' leaves CartellaLavoroAttuale unchanged.
                    CartellaLavoroAttuale = Mid(txt_file.Text.Trim, 1, L)
                    Exit For
                End If
            Next
        End If
        FileDialog.Dispose()
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAnnulla.Click
        ' DialogResult is set to None so that pressing the button does not by itself close the
        ' dialog; each branch decides whether to hide the form.
        DialogResult = Windows.Forms.DialogResult.None
        ' For a new field book, the print panel being open means the user cancels without being
        ' asked. Otherwise, with a new field book or a visible measures grid, the user must
        ' confirm discarding the new measure.
        If TipoOperazione = "newfieldbook" And PanelStampa.Visible = True Then
            Annulla = True
            Me.Hide()
        ElseIf (TipoOperazione = "newfieldbook") Or (TipoOperazione = "" And DataGridViewMisure.Visible = True) Then
            'se ho selezionato la nuova misura riavvia visualizzazionelibretto
            If MessageBox.Show(MsgLoader.GetMsg(40294), MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                Exit Sub
            Else
                Annulla = True
                Me.Hide()
            End If
        Else
            ' Outside those cases, the button steps back one level per click. The levels are
            ' closed in order: the parameters panel, the points grid, the advanced panel and the
            ' print panel. The form itself closes only when none of these is open.
            If PanelParametri.Visible = True And OperazioneMenu = "parametri" Then
                PanelParametri.Visible = False
                Exit Sub
            End If

            If DataGridViewPunti.Visible = True Then
                DataGridViewPunti.Visible = False
                ' Closing the points grid returns the menu state to "loadfile", unless the points
                ' are being transferred to the field book; in that case the field book menu item
                ' is shown again.
                If Not TrasferisceInLibretto Then
                    OperazioneMenu = "loadfile"
                End If
                If TrasferisceInLibretto Then
                    LibrettoMisureToolStripMenuItem.Visible = True
                End If
            ElseIf PanelAdvanced.Visible Then
                PanelAdvanced.Visible = False
            ElseIf PanelStampa.Visible Then
                PanelStampa.Visible = False
            Else
                ' With a field book loaded, leaving needs confirmation. Confirming deletes the
                ' undo and service point files before hiding; declining leaves the form open.
                If NomeLibretto <> "" Then
                    If MessageBox.Show(MsgLoader.GetMsg(40194), MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Annulla = True
                        CancellaFileUndo()
                        CancellaFilePuntitopoServizio()
                        Me.Hide()
                        Exit Sub
                    End If
                Else
                    Annulla = True
                    CancellaFileUndo()
                    CancellaFilePuntitopoServizio()
                    Me.Hide()
                End If
                ' This is reached after a declined confirmation, and also after the no-field-book
                ' path has already hidden the form; in both cases all three panels end up closed.
                PanelStampa.Visible = False
                PanelParametri.Visible = False
                PanelAdvanced.Visible = False
            End If
        End If
    End Sub

    'funzione che riceve il path di un file e restituisce l'encoding con il quale il file è stato scritto.
    Private Function GetFileEncoding(ByVal filePath As String) As Encoding
        ' The reader is created with byte-order-mark detection turned on.
        Using reader As New StreamReader(filePath, True)
            ' CurrentEncoding reflects the detected encoding only after the first read. A file
            ' with no byte-order mark, or an empty file, reports the reader's default UTF-8.
            reader.Read()
            Return reader.CurrentEncoding
        End Using
    End Function

    ''' <summary>
    ''' Converts a packed angle written as degrees.MMSS into gon, in place through ByRef.
    ''' </summary>
    Public Sub TraAngCG(ByRef angolo As Double)
        Dim deg, dec, CC As Double
        ' Int takes the floor of the value, so the fractional part holds minutes and seconds as
        ' digits after the point.
        deg = Int(angolo)
        dec = angolo - deg
        ' The rounding to 8 places keeps binary error from turning 30 minutes into 29. For
        ' example, 0.30 * 100 can come out just under 30.
        CC = Int(Math.Round(dec * 100, 8))
        ' The digits left after the minutes, times 100, are the seconds.
        dec = ((dec * 100) - CC) * 100
        ' Degrees are converted to gon by the factor 10/9. For 45.3000: 45 degrees, 30 minutes and
        ' 0 seconds give 45.5 degrees, which is about 50.5556 gon.
        angolo = (deg + (CC + dec / 60) / 60) * 10 / 9
    End Sub

    'Added Code to Create the list of coordinates for calculation (Stallo, Rototraslazione)
    Public Sub ConsegnaPuntiDaLibretto()
        Dim N_Stazioni As Integer, N_PuntiStazione As Integer, s As Integer, p As Integer

        ' ContaPunti counts the entries added to CoordP. After the first addition, each ReDim
        ' Preserve makes the array exactly ContaPunti long.
        ContaPunti = 0
        Try
            N_Stazioni = FieldBook.Length 'variabile contenente il numero delle stazioni battute nella sessione corrente
        Catch ex As Exception
            N_Stazioni = 0
        End Try
        'Inserisco prima tutte le stazioni e poi tutti i punti
        'In questo modo sara' possibile gestire l'inserimento dei punti duplicati
        p = 0

        ' Stations go in first, with IndP 0. IndS is the position among kept stations counted from
        ' 1, not the FieldBook index. After a calculation only computed or known stations (type
        ' above 0) are listed.
        For s = 1 To N_Stazioni
            ' p counts every named, active station, including ones skipped below. After a
            ' calculation, a station of type 0 that is second in the list still uses up IndS 2.
            If FieldBook(s - 1).NomeStazione <> "" And FieldBook(s - 1).AttivoStazione > -10 Then p += 1
            If FieldBook(s - 1).NomeStazione <> "" And FieldBook(s - 1).AttivoStazione > -10 And (FieldBook(s - 1).TipoStazione > 0 Or Not CalcoloEseguito) Then
                ContaPunti += 1
                ReDim Preserve CoordP(ContaPunti - 1)
                CoordP(ContaPunti - 1).Nome = FieldBook(s - 1).NomeStazione
                CoordP(ContaPunti - 1).Cx = FieldBook(s - 1).CoordinateStazione.x
                CoordP(ContaPunti - 1).Cy = FieldBook(s - 1).CoordinateStazione.y
                CoordP(ContaPunti - 1).Cz = FieldBook(s - 1).CoordinateStazione.z
                ' The deltas start at zero and Tipo 0 marks the entry as not yet processed, which
                ' is the state MediaPunti looks for.
                CoordP(ContaPunti - 1).dx = 0
                CoordP(ContaPunti - 1).dy = 0
                CoordP(ContaPunti - 1).dz = 0
                CoordP(ContaPunti - 1).Info = FieldBook(s - 1).InfoStazione
                CoordP(ContaPunti - 1).IndS = p
                CoordP(ContaPunti - 1).IndP = 0
                CoordP(ContaPunti - 1).Tipo = 0
            End If
        Next
        ' p is restarted so that the IndS of each point matches the IndS given to its station in
        ' the first loop.
        p = 0
        Dim n As Integer

        For s = 1 To N_Stazioni
            If FieldBook(s - 1).NomeStazione <> "" And FieldBook(s - 1).AttivoStazione > -10 Then
                p += 1
                Try
                    N_PuntiStazione = FieldBook(s - 1).NomePunto.Length  'variabile contenente il numero dei punti battuti dalla stazione
                Catch ex As Exception
                    N_PuntiStazione = 0
                End Try
                ' n restarts for each station, so IndP numbers the listed points of that station
                ' from 1. It is not the point's index in FieldBook.
                n = 0

                For m = 1 To N_PuntiStazione
                    ' A point is listed only if it has a name, an AttivoPunto above -10 and a
                    ' nonzero DTdiritta, and after a calculation only if computed or known (type
                    ' above 0). Shots with DTdiritta 0 are left out.
                    If FieldBook(s - 1).NomePunto(m - 1) <> "" And FieldBook(s - 1).AttivoPunto(m - 1) > -10 And FieldBook(s - 1).DTdiritta(m - 1) <> 0 And (FieldBook(s - 1).TipoPunto(m - 1) > 0 Or Not CalcoloEseguito) Then
                        ContaPunti += 1
                        n += 1
                        ReDim Preserve CoordP(ContaPunti - 1)
                        CoordP(ContaPunti - 1).Nome = FieldBook(s - 1).NomePunto(m - 1)
                        CoordP(ContaPunti - 1).Cx = FieldBook(s - 1).CoordinatePunto(m - 1).x
                        CoordP(ContaPunti - 1).Cy = FieldBook(s - 1).CoordinatePunto(m - 1).y
                        CoordP(ContaPunti - 1).Cz = FieldBook(s - 1).CoordinatePunto(m - 1).z
                        CoordP(ContaPunti - 1).dx = 0
                        CoordP(ContaPunti - 1).dy = 0
                        CoordP(ContaPunti - 1).dz = 0
                        CoordP(ContaPunti - 1).Info = FieldBook(s - 1).InfoPunto(m - 1)
                        CoordP(ContaPunti - 1).IndS = p
                        CoordP(ContaPunti - 1).IndP = n
                        CoordP(ContaPunti - 1).Tipo = 0
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Setting every Tipo back to 0 makes MediaPunti treat all entries as unprocessed. This
    ''' includes entries hidden as merged duplicates (-10) and entries marked out of tolerance (-1).
    ''' </summary>
    Public Sub RicalcolaMediaPunti()
        Dim CP As Integer
        For CP = 1 To ContaPunti
            CoordP(CP - 1).Tipo = 0
        Next

        MediaPunti()
        ScriveInGrigliaPunti()
    End Sub
    'calcola le medie dell'array di punti, tiene la stazione perchè se ci sono punti non nella stazione va fuori tolleranza 
    Public Sub MediaPunti()
        ' Entries are grouped by exact name: the first entry with Tipo 0 starts a group, and every
        ' later entry with the same name joins it.
        Dim Medx, Medy, Medz As Double, Conta As Integer
        Dim fuoritollerG As Boolean
        Dim sommaDX2, sommaDY2, sommaDZ2, mDX, mDy, mdz As Double

        Try
            ' When CoordP was never allocated, reading Length throws and nothing is averaged.
            ContaPunti = CoordP.Length
        Catch ex As Exception
            ContaPunti = 0
        End Try
        If ContaPunti <> 0 Then
            For c = 1 To ContaPunti
                'aggiorna stato "calcolato" di tutti i punti
                If CoordP(c - 1).Tipo = 0 And CoordP(c - 1).Nome <> "" Then
                    ' The group starts from the entry itself, so Conta counts every measurement of
                    ' the name, and a name that appears once leaves Conta at 1 and is skipped.
                    Conta = 1 'punto iniziale
                    Medx = CoordP(c - 1).Cx : Medy = CoordP(c - 1).Cy : Medz = CoordP(c - 1).Cz
                    'somma delle coordinate per conteggiarne il numero e farne la media
                    For i = c + 1 To ContaPunti
                        If CoordP(c - 1).Nome = CoordP(i - 1).Nome Then
                            Conta += 1
                            Medx += CoordP(i - 1).Cx : Medy += CoordP(i - 1).Cy : Medz += CoordP(i - 1).Cz
                        End If
                    Next
                    'punto con piu' misure (conta=2 minimo)
                    If Conta > 1 Then
                        ' Medx, Medy and Medz are the plain arithmetic mean of all measurements of
                        ' the name.
                        Medx /= Conta
                        Medy /= Conta
                        Medz /= Conta
                        sommaDX2 = 0 : sommaDY2 = 0 : sommaDZ2 = 0
                        fuoritollerG = False
                        'Verifica dai quali valori sono distanti
                        For i = c To ContaPunti
                            If CoordP(c - 1).Nome = CoordP(i - 1).Nome Then
                                mDX = Math.Abs(CoordP(i - 1).Cx - Medx)
                                mDy = Math.Abs(CoordP(i - 1).Cy - Medy)
                                mdz = Math.Abs(CoordP(i - 1).Cz - Medz)
                                'controllo la tolleranza in ENU per ogni misura del punto e saprò se è fuori tolleranza
                                If mDX > TolleranzaEN Or mDy > TolleranzaEN Then
                                    ' The whole group is flagged when any one measurement differs
                                    ' from the mean by more than TolleranzaEN in x or y; height is
                                    ' not checked against the tolerance.
                                    fuoritollerG = True
                                End If
                                sommaDX2 += mDX ^ 2
                                sommaDY2 += mDy ^ 2
                                sommaDZ2 += mdz ^ 2
                            End If
                        Next
                        'Calcolo le deviazioni standard dei vari punti rispetto alle coordinate medie
                        If Conta = 2 Then
                            mDX = Math.Sqrt(sommaDX2 / 2)
                            mDy = Math.Sqrt(sommaDY2 / 2)
                            mdz = Math.Sqrt(sommaDZ2 / 2)
                        Else
                            mDX = Math.Sqrt(sommaDX2 / (Conta - 1))
                            mDy = Math.Sqrt(sommaDY2 / (Conta - 1))
                            mdz = Math.Sqrt(sommaDZ2 / (Conta - 1))
                        End If

                        'riempe le colonne deltacx,cy,cz e deltaPsdX,PsdY,PsdZ e anche i dati della media
                        For i = c To ContaPunti
                            If CoordP(c - 1).Nome = CoordP(i - 1).Nome Then
                                ' Each entry keeps its own deviation from the mean. This is
                                ' computed before the coordinates are overwritten below.
                                CoordP(i - 1).dx = CoordP(i - 1).Cx - Medx
                                CoordP(i - 1).dy = CoordP(i - 1).Cy - Medy
                                CoordP(i - 1).dz = CoordP(i - 1).Cz - Medz
                                ' An out-of-tolerance group keeps its original coordinates and
                                ' every member gets Tipo -1, the first one too. That stops later
                                ' passes from starting the group again, and the grid shows these
                                ' rows in the error colour.
                                If fuoritollerG Then
                                    CoordP(i - 1).Tipo = -1
                                Else
                                    ' In tolerance, every member takes the mean coordinates. The
                                    ' first entry stays at Tipo 0, while later ones get -10 and
                                    ' are hidden from the grid. For example, x = 100.00 and 100.04
                                    ' with a tolerance of 0.03 give a mean of 100.02, dx values of
                                    ' -0.02 and +0.02, and only the first row shown.
                                    CoordP(i - 1).Cx = Medx
                                    CoordP(i - 1).Cy = Medy
                                    CoordP(i - 1).Cz = Medz
                                    If i > c Then
                                        CoordP(i - 1).Tipo = -10
                                    End If
                                End If
                            End If
                        Next 'loop 'deltacx,cy,cz (stazione e medie)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows the CoordP entries in the points grid and hides the field book controls. When CoordP
    ''' is empty, the grid is left as it was.
    ''' </summary>
    Public Sub ScriveInGrigliaPunti()
        Dim Riga As Integer

        Try
            ' ContaPunti is taken again from the array length, so the grid matches CoordP even if
            ' the counter was changed elsewhere.
            ContaPunti = CoordP.Length
        Catch ex As Exception
            ContaPunti = 0
        End Try

        '  Cerca conta Punti
        If ContaPunti <> 0 Then
            ' The points grid is brought to the front and the field book menu, station list and
            ' tolerance button are hidden. btnAnnulla_Click later restores the menu item when it
            ' closes this grid.
            DataGridViewPunti.Visible = True
            LibrettoMisureToolStripMenuItem.Visible = False
            cmb_stazioni.Visible = False
            lbl_listaStazioni.Visible = False
            btn_fuoriTolleranza.Visible = False
            DataGridViewPunti.BringToFront()
            DataGridViewPunti.Rows.Clear()
            Riga = 0
            Me.Cursor = Cursors.WaitCursor
            For c = 1 To ContaPunti
                ' Entries with Tipo -10 (merged duplicates) and blank names are skipped, so Riga
                ' numbers only the rows actually shown.
                If CoordP(c - 1).Tipo > -10 And CoordP(c - 1).Nome.Trim <> "" Then
                    DataGridViewPunti.Rows.Add()
                    Riga += 1
                    ' Horizontal values and their deltas use Dec_Coord decimals, while heights and
                    ' height deltas use Dec_Quota.
                    DataGridViewPunti.Rows(Riga - 1).Cells(0).Value = Riga.ToString
                    DataGridViewPunti.Rows(Riga - 1).Cells(1).Value = CoordP(c - 1).Nome
                    DataGridViewPunti.Rows(Riga - 1).Cells(2).Value = MyOutFormat(CoordP(c - 1).Cx, Dec_Coord, 0)
                    DataGridViewPunti.Rows(Riga - 1).Cells(3).Value = MyOutFormat(CoordP(c - 1).Cy, Dec_Coord, 0)
                    DataGridViewPunti.Rows(Riga - 1).Cells(4).Value = MyOutFormat(CoordP(c - 1).Cz, Dec_Quota, 0)
                    DataGridViewPunti.Rows(Riga - 1).Cells(5).Value = MyOutFormat(CoordP(c - 1).dx, Dec_Coord, 0)
                    DataGridViewPunti.Rows(Riga - 1).Cells(6).Value = MyOutFormat(CoordP(c - 1).dy, Dec_Coord, 0)
                    DataGridViewPunti.Rows(Riga - 1).Cells(7).Value = MyOutFormat(CoordP(c - 1).dz, Dec_Quota, 0)
                    DataGridViewPunti.Rows(Riga - 1).Cells(8).Value = CoordP(c - 1).Info
                    ' Tipo 0 rows are white; any other shown Tipo, such as -1 from MediaPunti,
                    ' gets the error colour.
                    If CoordP(c - 1).Tipo = 0 Then
                        DataGridViewPunti.Rows(Riga - 1).DefaultCellStyle.BackColor = Color.White
                    Else
                        DataGridViewPunti.Rows(Riga - 1).DefaultCellStyle.BackColor = coloreErrori
                    End If

                End If
            Next
            Me.Cursor = Cursors.Default
            ' The grid is scrolled back to the top after rebuilding, but only when at least one
            ' row was added; setting the index with no rows would throw.
            If DataGridViewPunti.Rows.Count > 0 Then
                DataGridViewPunti.FirstDisplayedScrollingRowIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills an existing row of the measures grid, with Righe counted from 1. The Bianco parameter
    ''' hides the form field of the same name inside this method.
    ''' </summary>
    Public Sub ScriveInGriglia(ByVal Righe As Integer, ByVal Bianco As Boolean, ByVal Nomestazione As String, ByVal HStazione As Double, ByVal Punto As String, ByVal Hprisma As Double, ByVal LOMedia As Double, ByVal LVMedia As Double, ByVal DTMedia As Double, ByVal Info As String)
        ' Cell 0 is not written here; only cells 1 to 8 and the row colour are set.
        DataGridViewMisure.Rows(Righe - 1).Cells(1).Value = Nomestazione
        Dim s As String
        s = MyOutFormat(HStazione, Dec_HP, 0)
        DataGridViewMisure.Rows(Righe - 1).Cells(2).Value = s
        DataGridViewMisure.Rows(Righe - 1).Cells(3).Value = Punto
        s = MyOutFormat(Hprisma, Dec_HP, 0)
        DataGridViewMisure.Rows(Righe - 1).Cells(4).Value = s
        ' Angles of -1 or less are shown as "-". For other angles, ComeRappresento 0 selects
        ' decimal formatting, and any other value selects the sexagesimal text that the call
        ' leaves in s.
        If LOMedia > -1.0 Then
            If ComeRappresento = 0 Then
                s = MyOutFormat(LOMedia, Dec_LO, 0)
            Else
                ConverteInSessagesimale(LOMedia, Dec_Sec, s)
            End If
        Else
            s = "-"
        End If
        DataGridViewMisure.Rows(Righe - 1).Cells(5).Value = s
        If LVMedia > -1.0 Then
            If ComeRappresento = 0 Then
                s = MyOutFormat(LVMedia, Dec_LV, 0)
            Else
                ConverteInSessagesimale(LVMedia, Dec_Sec, s)
            End If
        Else
            s = "-"
        End If
        DataGridViewMisure.Rows(Righe - 1).Cells(6).Value = s
        ' Distances of zero or less are shown as "-", because zero is not a valid slope distance.
        If DTMedia > 0 Then
            s = MyOutFormat(DTMedia, Dec_DT, 0)
        Else
            s = "-"
        End If
        DataGridViewMisure.Rows(Righe - 1).Cells(7).Value = s
        ' The info text is written with a leading space.
        DataGridViewMisure.Rows(Righe - 1).Cells(8).Value = " " & Info
        ' White marks a normal row and yellow a highlighted one, as the caller decides through
        ' Bianco.
        If Bianco Then
            DataGridViewMisure.Rows(Righe - 1).DefaultCellStyle.BackColor = Color.White
        Else
            DataGridViewMisure.Rows(Righe - 1).DefaultCellStyle.BackColor = Color.Yellow
        End If
        ' The selected cell count is refreshed after each row write, so it reflects the grid as it
        ' is now.
        selectedCellCount = DataGridViewMisure.GetCellCount(DataGridViewElementStates.Selected)
    End Sub

End Class
