' Restores earlier states of the measurement form from numbered temporary undo files, and handles
' the grid's right-click menus and the colour pickers. leggeUndo picks which undo stack to pop by
' whether the point grid is visible. It reads the file named after the current counter, rebuilds
' the in-memory arrays, moves the counter back and redraws the grid. The right-click handler
' stores the selection's bounding box in Cmin, Cmax, Rmin and Rmax before it opens either popup
' menu. DeselezionaGridMisure reuses that box when the menus close. The colour buttons share
' caricaColori, which writes the chosen colour into the label that each button passes in.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports AppShared
#If Not PocketPC Then
Imports CubeDoc
Imports ThEditor
#End If
Imports ArchPunti
Imports USBConnection
Imports RefSystemDatum

Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form


#Region "Variabili per Undo"


    ' Variabili per Undo
    ''' <summary>
    ''' When ContaUndo reaches this value, the step being undone is the calculation. It is 0 after
    ''' that step has been undone.
    ''' </summary>



    ' Variabili per assegnazione dati getlibretto




    ' variabili per la gestione del menu a tendina della griglia del libretto per selezione righe
    ''' <summary>
    ''' Cmin, Cmax, Rmin and Rmax hold the bounding box of the last right-click selection and are
    ''' reused by DeselezionaGridMisure.
    ''' </summary>

#End Region


' lettura del file undo

    Public Sub leggeUndo()

        ' StreamUndo starts as Nothing. Every Close and Dispose of it sits in a Try with an empty
        ' Catch, so paths that never opened a file still finish quietly.
        Dim StreamUndo As StreamReader = Nothing
        Dim IndStaz As Integer
        Dim ContaTemp As Integer
        Dim RigheEstratte As String
        Dim DelimitDoppoPunto As String
        Dim ind As Integer

        ' The visible grid decides which undo stack is used: with the point grid shown, the point
        ' snapshots and ContaUndoPoint are used; otherwise the field book snapshots and ContaUndo
        ' are used.
        If DataGridViewPunti.Visible = True Then

            ' se anche l'undo dei punti è zero esce
            If ContaUndoPoint = 0 Then
                Try
                    StreamUndo.Close()
                    StreamUndo.Dispose()
                Catch ex As Exception
                End Try
                Exit Sub
            End If
            ' The counter selects the snapshot. For example, ContaUndoPoint = 3 reads
            ' ThpTempDir\FieldPointUndo_3.tmp, and a later call then reads file 2.
            FileUndo = ThpTempDir & "\FieldPointUndo_" & ContaUndoPoint.ToString & ".tmp"
            Me.Cursor = Cursors.WaitCursor

            ' Rilegge dal file temporaneo
            If File.Exists(FileUndo) Then
                ' Encoding.Default is the system ANSI code page, so the writer of these files must
                ' use the same encoding for names with accented characters to round-trip.
                StreamUndo = New StreamReader(FileUndo, System.Text.Encoding.Default)

                ' The layout is one count line followed by eleven lines per point, in the order
                ' read below. Val turns a blank or non-numeric count into 0, and ReDim CoordP(-1)
                ' then gives an empty array, so the loop does not run.
                ContaPunti = Val(StreamUndo.ReadLine)
                ReDim CoordP(ContaPunti - 1)

                For ind = 1 To ContaPunti
                    CoordP(ind - 1).Nome = StreamUndo.ReadLine
                    ' Commas become dots because Val only accepts '.' as the decimal separator
                    ' whatever the culture. Val("12,5") would give 12, while "12.5" gives 12.5.
                    CoordP(ind - 1).Cx = Val(StreamUndo.ReadLine().Replace(",", "."))
                    CoordP(ind - 1).Cy = Val(StreamUndo.ReadLine().Replace(",", "."))
                    CoordP(ind - 1).Cz = Val(StreamUndo.ReadLine().Replace(",", "."))
                    CoordP(ind - 1).dx = Val(StreamUndo.ReadLine().Replace(",", "."))
                    CoordP(ind - 1).dy = Val(StreamUndo.ReadLine().Replace(",", "."))
                    CoordP(ind - 1).dz = Val(StreamUndo.ReadLine().Replace(",", "."))
                    CoordP(ind - 1).Info = Val(StreamUndo.ReadLine())
                    CoordP(ind - 1).IndS = Val(StreamUndo.ReadLine())
                    CoordP(ind - 1).IndP = Val(StreamUndo.ReadLine())
                    CoordP(ind - 1).Tipo = Val(StreamUndo.ReadLine())
                Next

                ' Only the counter moves back here. The point snapshot file is not deleted in this
                ' branch.
                ContaUndoPoint -= 1

                Me.Cursor = Cursors.Default
                ' If the file is missing, the counter is not decremented and the wait cursor stays
                ' until the reset at the end of the method.
                ScriveInGrigliaPunti()
            End If

        Else

            ' se l'undo di misure è zero esce
            If ContaUndo = 0 Then
                Try
                    StreamUndo.Close()
                    StreamUndo.Dispose()
                Catch ex As Exception
                End Try
                Exit Sub
            End If

            ' se si sta disfacendo il calcolo rende all'utente la decisione finale
            If ContaUndo = UndoCalcolo Then
                If MessageBox.Show(MsgLoader.GetMsg(40255), MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Exit Sub
                End If
                ' Both flags are cleared before reading so that later undos past this point do not
                ' ask again.
                CalcoloEseguito = False
                UndoCalcolo = 0
            End If

            ' The field book snapshots follow the same numbering as the point ones. For example,
            ' ContaUndo = 5 reads FieldBookUndo_5.tmp.
            FileUndo = ThpTempDir & "\FieldBookUndo_" & ContaUndo.ToString & ".tmp"
            IndStaz = 1
            ContaTemp = 0
            ' Chr(1) is the field separator inside each line, so ordinary text such as notes with
            ' commas or semicolons passes through intact. estrai splits each line into StrEstr,
            ' and the fields are then read by position.
            DelimitDoppoPunto = Chr(1)

            ' Rilegge dal file temporaneo
            If File.Exists(FileUndo) Then
                Me.Cursor = Cursors.WaitCursor
                StreamUndo = New StreamReader(FileUndo, System.Text.Encoding.Default)

                LabelMessaggio.Visible = True   ' blocca la partecipazione ad eventi del grid
                Me.Cursor = Cursors.WaitCursor

                Try

                    ' The header comes first: the menu operation that produced the state, the
                    ' message label text, a boolean line and a line of 15 header fields.
                    ' Convert.ToBoolean throws on any text other than True or False, which lands
                    ' in the Catch below.
                    OperazioneMenu = StreamUndo.ReadLine
                    LabelMessaggio.Text = StreamUndo.ReadLine
                    EsistonoMedie = Convert.ToBoolean(StreamUndo.ReadLine)
                    RigheEstratte = StreamUndo.ReadLine
                    estrai(DelimitDoppoPunto, RigheEstratte)
                    txt_NomeLibretto.Text = StrEstr(0)
                    txt_dataStampa.Text = StrEstr(1)
                    txt_località.Text = StrEstr(2)
                    txt_operatore.Text = StrEstr(3)
                    txt_strumento.Text = StrEstr(4)
                    txt_serialnumber.Text = StrEstr(5)
                    txt_descrizione.Text = StrEstr(6)
                    txt_Nota1.Text = StrEstr(7)
                    txt_nota2.Text = StrEstr(8)
                    txt_nota3.Text = StrEstr(9)
                    txt_nota4.Text = StrEstr(10)
                    txt_nota5.Text = StrEstr(11)
                    txt_nota6.Text = StrEstr(12)
                    txt_nota7.Text = StrEstr(13)

                    AllReport = StrEstr(14)
                    ' This is the station count. Each station then has one record line, one
                    ' observation count line and that many observation lines.
                    ContaTemp = Val(StreamUndo.ReadLine())

                    ' ReDim Preserve keeps the existing stations up to the new bound, but every
                    ' station field listed below is overwritten from the file anyway.
                    ReDim Preserve FieldBook(ContaTemp - 1)

                    For IndStaz = 1 To ContaTemp
                        RigheEstratte = StreamUndo.ReadLine()
                        estrai(DelimitDoppoPunto, RigheEstratte)
                        ' A station record has 22 fields, 0 to 21. Numeric fields go through the
                        ' same comma-to-dot step, while the name, info, code and font name stay as
                        ' text.
                        FieldBook(IndStaz - 1).NomeStazione = StrEstr(0)
                        FieldBook(IndStaz - 1).HsStazione = Val(StrEstr(1).Replace(",", "."))
                        FieldBook(IndStaz - 1).InfoStazione = StrEstr(2)
                        FieldBook(IndStaz - 1).CodiceStazione = StrEstr(3)
                        FieldBook(IndStaz - 1).TipoStazione = Val(StrEstr(4))
                        FieldBook(IndStaz - 1).CoordinateStazione.x = Val(StrEstr(5).Replace(",", "."))
                        FieldBook(IndStaz - 1).CoordinateStazione.y = Val(StrEstr(6).Replace(",", "."))
                        FieldBook(IndStaz - 1).CoordinateStazione.z = Val(StrEstr(7).Replace(",", "."))
                        FieldBook(IndStaz - 1).GeograficheStazione.Lat = Val(StrEstr(8).Replace(",", "."))
                        FieldBook(IndStaz - 1).GeograficheStazione.Lon = Val(StrEstr(9).Replace(",", "."))
                        FieldBook(IndStaz - 1).GeograficheStazione.Alt = Val(StrEstr(10).Replace(",", "."))
                        FieldBook(IndStaz - 1).AttivoStazione = Val(StrEstr(11))
                        FieldBook(IndStaz - 1).LayerStazione = Val(StrEstr(12))
                        FieldBook(IndStaz - 1).ColoreSimbStazione = Val(StrEstr(13))
                        FieldBook(IndStaz - 1).ColoreTxtStazione = Val(StrEstr(14))
                        FieldBook(IndStaz - 1).DimSimbStazione = Val(StrEstr(15).Replace(",", "."))
                        FieldBook(IndStaz - 1).RotSimbStazione = Val(StrEstr(16).Replace(",", "."))
                        FieldBook(IndStaz - 1).HFontStazione = Val(StrEstr(17).Replace(",", "."))
                        FieldBook(IndStaz - 1).NomeFontStazione = StrEstr(18)
                        FieldBook(IndStaz - 1).OffsetStazione.x = Val(StrEstr(19).Replace(",", "."))
                        FieldBook(IndStaz - 1).OffsetStazione.y = Val(StrEstr(20).Replace(",", "."))
                        FieldBook(IndStaz - 1).SimboloStazione = Val(StrEstr(21))

                        ' ContaTemp is reused for this station's observation count. The outer For
                        ' already fixed its upper bound on entry, so this reassignment does not
                        ' change how many stations are read.
                        ContaTemp = Val(StreamUndo.ReadLine())

                        ' Ridimensiona is called with the station number and the observation count
                        ' before any observation array of this station is indexed below.
                        Ridimensiona(IndStaz, ContaTemp)

                        For a As Integer = 1 To ContaTemp
                            RigheEstratte = StreamUndo.ReadLine()
                            estrai(DelimitDoppoPunto, RigheEstratte)
                            ' An observation line has 48 fields. Fields 0 to 25 are name, heights,
                            ' codes and the direct, reverse, mean, corrected and calculated
                            ' readings with environment and prism data. Fields 26 to 46 are type,
                            ' coordinates and display settings. Field 47, the measurement time, is
                            ' kept as text.
                            FieldBook(IndStaz - 1).NomePunto(a - 1) = StrEstr(0)
                            FieldBook(IndStaz - 1).HpPunto(a - 1) = Val(StrEstr(1).Replace(",", "."))
                            FieldBook(IndStaz - 1).InfoPunto(a - 1) = StrEstr(2)
                            FieldBook(IndStaz - 1).CodicePunto(a - 1) = StrEstr(3)
                            FieldBook(IndStaz - 1).LOdiritta(a - 1) = Val(StrEstr(4).Replace(",", "."))
                            FieldBook(IndStaz - 1).LOrovescia(a - 1) = Val(StrEstr(5).Replace(",", "."))
                            FieldBook(IndStaz - 1).LOmedia(a - 1) = Val(StrEstr(6).Replace(",", "."))
                            FieldBook(IndStaz - 1).LOcorretta(a - 1) = Val(StrEstr(7).Replace(",", "."))
                            FieldBook(IndStaz - 1).LOcalcolo(a - 1) = Val(StrEstr(8).Replace(",", "."))
                            FieldBook(IndStaz - 1).LVdiritta(a - 1) = Val(StrEstr(9).Replace(",", "."))
                            FieldBook(IndStaz - 1).LVrovescia(a - 1) = Val(StrEstr(10).Replace(",", "."))
                            FieldBook(IndStaz - 1).LVmedia(a - 1) = Val(StrEstr(11).Replace(",", "."))
                            FieldBook(IndStaz - 1).LVcorretta(a - 1) = Val(StrEstr(12).Replace(",", "."))
                            FieldBook(IndStaz - 1).LVcalcolo(a - 1) = Val(StrEstr(13).Replace(",", "."))
                            FieldBook(IndStaz - 1).DTdiritta(a - 1) = Val(StrEstr(14).Replace(",", "."))
                            FieldBook(IndStaz - 1).DTrovescia(a - 1) = Val(StrEstr(15).Replace(",", "."))
                            FieldBook(IndStaz - 1).DTmedia(a - 1) = Val(StrEstr(16).Replace(",", "."))
                            FieldBook(IndStaz - 1).DTcorretta(a - 1) = Val(StrEstr(17).Replace(",", "."))
                            FieldBook(IndStaz - 1).DTcalcolo(a - 1) = Val(StrEstr(18).Replace(",", "."))
                            FieldBook(IndStaz - 1).DTorizzontale(a - 1) = Val(StrEstr(19).Replace(",", "."))
                            FieldBook(IndStaz - 1).Dislivello(a - 1) = Val(StrEstr(20).Replace(",", "."))
                            FieldBook(IndStaz - 1).Temperatura(a - 1) = Val(StrEstr(21).Replace(",", "."))
                            FieldBook(IndStaz - 1).Pressione(a - 1) = Val(StrEstr(22).Replace(",", "."))
                            FieldBook(IndStaz - 1).ECCtrasversale(a - 1) = Val(StrEstr(23).Replace(",", "."))
                            FieldBook(IndStaz - 1).ECCorizzontale(a - 1) = Val(StrEstr(24).Replace(",", "."))
                            FieldBook(IndStaz - 1).CostantePrisma(a - 1) = Val(StrEstr(25).Replace(",", "."))

                            FieldBook(IndStaz - 1).TipoPunto(a - 1) = Val(StrEstr(26))
                            FieldBook(IndStaz - 1).CoordinatePunto(a - 1).x = Val(StrEstr(27).Replace(",", "."))
                            FieldBook(IndStaz - 1).CoordinatePunto(a - 1).y = Val(StrEstr(28).Replace(",", "."))
                            FieldBook(IndStaz - 1).CoordinatePunto(a - 1).z = Val(StrEstr(29).Replace(",", "."))
                            FieldBook(IndStaz - 1).GeografichePunto(a - 1).Lat = Val(StrEstr(30).Replace(",", "."))
                            FieldBook(IndStaz - 1).GeografichePunto(a - 1).Lon = Val(StrEstr(31).Replace(",", "."))
                            FieldBook(IndStaz - 1).GeografichePunto(a - 1).Alt = Val(StrEstr(32).Replace(",", "."))

                            FieldBook(IndStaz - 1).SchedaPunto(a - 1) = Val(StrEstr(33))
                            FieldBook(IndStaz - 1).PhotoPunto(a - 1) = Val(StrEstr(34))
                            FieldBook(IndStaz - 1).StratoPunto(a - 1) = Val(StrEstr(35))
                            FieldBook(IndStaz - 1).AttivoPunto(a - 1) = Val(StrEstr(36))
                            FieldBook(IndStaz - 1).LayerPunto(a - 1) = Val(StrEstr(37))
                            FieldBook(IndStaz - 1).ColoreSimbPunto(a - 1) = Val(StrEstr(38))
                            FieldBook(IndStaz - 1).ColoreTxtPunto(a - 1) = Val(StrEstr(39))
                            FieldBook(IndStaz - 1).DimSimbPunto(a - 1) = Val(StrEstr(40).Replace(",", "."))
                            FieldBook(IndStaz - 1).RotSimbPunto(a - 1) = Val(StrEstr(41).Replace(",", "."))
                            FieldBook(IndStaz - 1).HFontPunto(a - 1) = Val(StrEstr(42).Replace(",", "."))
                            FieldBook(IndStaz - 1).NomeFontPunto(a - 1) = StrEstr(43)
                            FieldBook(IndStaz - 1).OffsetPunto(a - 1).x = Val(StrEstr(44).Replace(",", "."))
                            FieldBook(IndStaz - 1).OffsetPunto(a - 1).y = Val(StrEstr(45).Replace(",", "."))
                            FieldBook(IndStaz - 1).SimboloPunto(a - 1) = Val(StrEstr(46))
                            FieldBook(IndStaz - 1).TempoMisura(a - 1) = StrEstr(47)

                            ' CorreggeTutteMisure is called once for each restored observation. It
                            ' gets that observation's eccentricities, temperature, pressure,
                            ' station and target heights and elevations, the mean, corrected and
                            ' calculated readings, horizontal distance, height difference and
                            ' prism constant, all exactly as just read.
                            CorreggeTutteMisure(FieldBook(IndStaz - 1).ECCtrasversale(a - 1), FieldBook(IndStaz - 1).ECCorizzontale(a - 1), FieldBook(IndStaz - 1).Temperatura(a - 1), FieldBook(IndStaz - 1).Pressione(a - 1), FieldBook(IndStaz - 1).HsStazione, FieldBook(IndStaz - 1).HpPunto(a - 1), FieldBook(IndStaz - 1).CoordinateStazione.z, FieldBook(IndStaz - 1).CoordinatePunto(a - 1).z, FieldBook(IndStaz - 1).LOmedia(a - 1), FieldBook(IndStaz - 1).LOcorretta(a - 1), FieldBook(IndStaz - 1).LOcalcolo(a - 1), FieldBook(IndStaz - 1).LVmedia(a - 1), FieldBook(IndStaz - 1).LVcorretta(a - 1), FieldBook(IndStaz - 1).LVcalcolo(a - 1), FieldBook(IndStaz - 1).DTmedia(a - 1), FieldBook(IndStaz - 1).DTcorretta(a - 1), FieldBook(IndStaz - 1).DTcalcolo(a - 1), FieldBook(IndStaz - 1).DTorizzontale(a - 1), FieldBook(IndStaz - 1).Dislivello(a - 1), FieldBook(IndStaz - 1).CostantePrisma(a - 1))

                        Next a

                    Next IndStaz
                    StreamUndo.Close()
                    StreamUndo.Dispose()
                    ' The file is deleted only after a full read, so the next undo finds the
                    ' snapshot with the next lower counter.
                    File.Delete(FileUndo)
                    ' The counter is decremented only after the whole file has been read. If any
                    ' read throws, the Catch shows the error and skips these lines, so the file
                    ' stays on disk and ContaUndo still points at it.
                    ContaUndo -= 1

                    ' The counter is clamped so it can never go below zero.
                    If ContaUndo < 0 Then
                        ContaUndo = 0
                    End If

                    ' The operation name from the first line picks which grid view to rebuild. Any
                    ' other value leaves the grid as it is.
                    Select Case OperazioneMenu
                        Case "visualizzatutto"
                            MetteTuttoLibrettoInGriglia()
                        Case "visualizzamediate", "modificacelle"
                            MetteLibrettoInGriglia()
                    End Select

                Catch ex As Exception
                    ' Values already written into FieldBook and the text boxes before the failure
                    ' stay in place, because the assignments are made directly into them.
                    MessageBox.Show(MsgLoader.GetMsg(11141) & vbCrLf & ex.Message, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try

            End If

        End If

        ' The cursor is reset on every path that reaches here. The early exits above return before
        ' the cursor was changed.
        Me.Cursor = Cursors.Default
        Try
            StreamUndo.Close()
            StreamUndo.Dispose()
        Catch ex As Exception
        End Try

    End Sub

    ' visualizza gli oggetti del menu a tendina sulla griglia grafica del libretto e blocca di default i voci di menu
    Private Sub DataGridViewMisure_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridViewMisure.MouseDown

        ' Only the right button opens a menu, and the button is compared by its enum name.
        If e.Button.ToString = "Right" Then

            ' mostra il menu
            selectedCellCount = DataGridViewMisure.GetCellCount(DataGridViewElementStates.Selected)
            ' selectedCellCount is kept in a field, so the count from the last right-click stays
            ' available outside this handler.
            If selectedCellCount > 0 Then

                ' When the whole grid is selected, no menu is shown and the stored box keeps its
                ' previous values.
                If DataGridViewMisure.AreAllCellsSelected(True) = True Then
                    ' se tutte le celle del grid sono selezionate si assume che si
                    ' sia cliccato sulla colonna della numerazione delle stazioni
                Else
                    ' se solo alcune celle sono selezionate

                    Dim Rs As Integer
                    Dim Cl As Integer

                    Try

                        ' trova le coordinate estreme della selezione e le salva in Cmax,Cmin,Rmax,Rmin
                        For i As Integer = 1 To selectedCellCount

                            ' The bounding box is built from the selected cells. For example,
                            ' cells at row 2, column 3 and row 5, column 3 give Rmin 2, Rmax 5 and
                            ' Cmin = Cmax = 3.
                            Rs = DataGridViewMisure.SelectedCells(i - 1).RowIndex
                            Cl = DataGridViewMisure.SelectedCells(i - 1).ColumnIndex

                            If i = 1 Then
                                Rmax = Rs
                                Cmax = Cl
                                Rmin = Rs
                                Cmin = Cl
                            End If

                            If Rs < Rmin Then Rmin = Rs
                            If Cl < Cmin Then Cmin = Cl
                            If Rs > Rmax Then Rmax = Rs
                            If Cl > Cmax Then Cmax = Cl

                        Next

                        ' Inserting or adding an observation is offered only when the selection
                        ' stays within one row.
                        ToolStripMenuInserireOsservazione.Enabled = True
                        ToolStripMenuAggiungeOsservazione.Enabled = True
                        If Rmax > Rmin Then
                            ToolStripMenuInserireOsservazione.Enabled = False
                            ToolStripMenuAggiungeOsservazione.Enabled = False
                        End If

                        ' A single-column selection opens PopMenuColonna. Wider selections open
                        ' PopMenuColonneRighe.
                        If Cmin = Cmax Then
                            ' se sono selezionate celle di una sola colonna
                            If InserimentoManuale Then ToolStripMenuAggiungeOsservazione.Enabled = False
                            ToolStripMenuModificaValore.Enabled = False
                            ToolStripMenuRinominaPuntiOsservati.Enabled = False
                            ToolStripMenuCancellaRigheSelezionate.Enabled = True

                            ' The menu is shown first, and its items are then switched on
                            ' according to the column. Modify and rename start disabled, and
                            ' delete rows is enabled.
                            PopMenuColonna.Show(Cursor.Position.X, Cursor.Position.Y)

                            ' For example, column 3 with rows 2 to 5 enables only rename, while
                            ' column 3 with one row enables only modify. Columns 1, 2, 4 and 8
                            ' enable modify.
                            Select Case Cmin
                                Case 1, 2       ' sola colonna punti
                                    ToolStripMenuModificaValore.Enabled = True
                                Case 3          ' colonna nome punti
                                    If Rmin = Rmax Then
                                        ToolStripMenuModificaValore.Enabled = True
                                    End If
                                    If Rmax > Rmin Then
                                        ToolStripMenuRinominaPuntiOsservati.Enabled = True
                                    End If
                                Case 4, 8       ' colonna info punti o colonna codice punti
                                    ToolStripMenuModificaValore.Enabled = True
                                    ToolStripMenuRinominaPuntiOsservati.Enabled = False
                                Case Else
                                    ' For any other column, the cells in the box are deselected at
                                    ' once, and modify and rename stay disabled.
                                    DeselezionaGridMisure()
                            End Select

                        Else

                            ' The multi-column menu's items are not changed here, but the box has
                            ' already been stored for the Closing handler.
                            PopMenuColonneRighe.Show(Cursor.Position.X, Cursor.Position.Y)

                        End If

                    Catch
                    End Try
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Every cell inside the stored box is deselected, including cells that were never selected. If
    ''' rows were removed since the box was stored, an out-of-range index throws. The empty Catch
    ''' then stops the loops and leaves the remaining cells as they were.
    ''' </summary>
    Public Sub DeselezionaGridMisure()

        Try
            For i As Integer = Cmin To Cmax
                For j As Integer = Rmin To Rmax
                    DataGridViewMisure.Rows(j).Cells(i).Selected = False
                Next
            Next
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Each symbol list box delegates its owner-draw painting to the shared symbol manager and
    ''' passes itself in, so all three lists are drawn the same way.
    ''' </summary>
    Private Sub listSimbNoti_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles listSimbNoti.DrawItem
        LocalizeSimb.GetSimbManager.ListSimboli_DrawItem(listSimbNoti, sender, e)
    End Sub

    Private Sub listSimbStazionni_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles listSimbStazionni.DrawItem
        LocalizeSimb.GetSimbManager.ListSimboli_DrawItem(listSimbStazionni, sender, e)
    End Sub

    Private Sub listSimbDett_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles listSimbDett.DrawItem
        LocalizeSimb.GetSimbManager.ListSimboli_DrawItem(listSimbDett, sender, e)
    End Sub

    ''' <summary>
    ''' IndexColorSel(-1) returns a colour index. A return of -10 leaves the label untouched. A
    ''' return of -1 sets a white background with the text of message 10327. Any other value indexes
    ''' ColorTable for the background and is written as the label text, after checkBackgroundColor
    ''' is run on the label.
    ''' </summary>
    Private Sub caricaColori(ByVal sender As Object, ByVal e As System.EventArgs, ByVal lbl_colore As Label)

        Dim nuovocolore As Short
        Dim form_select_colore As New frm_colori
        nuovocolore = form_select_colore.IndexColorSel(-1)
        If nuovocolore <> -10 Then
            If nuovocolore = -1 Then
                lbl_colore.BackColor = Color.White
                lbl_colore.Text = MsgLoader.GetMsg(10327)
            Else
                lbl_colore.BackColor = GlobalColorTable.GlobalColorTable.ColorTable(nuovocolore)
                form_select_colore.checkBackgroundColor(nuovocolore, lbl_colore)
                lbl_colore.Text = nuovocolore.ToString.Trim
            End If
        End If
        form_select_colore = Nothing

    End Sub

    ''' <summary>
    ''' Each colour button passes its own label, so the result of the shared picker lands next to
    ''' the button that was clicked.
    ''' </summary>
    Private Sub btn_sel_colore_puntinoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sel_colore_puntinoti.Click

        caricaColori(sender, e, lbl_colore_puntinoti)
    End Sub

    Private Sub PopMenuSelez_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PopMenuColonna.Opening

    End Sub

    Private Sub btn_sel_colore_puntistazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sel_colore_puntistazione.Click

        caricaColori(sender, e, lbl_colore_puntistazione)
    End Sub

    Private Sub btn_sel_colore_puntidettaglio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sel_colore_puntidettaglio.Click

        caricaColori(sender, e, lbl_colore_puntidettaglio)
    End Sub

    Private Sub btn_sel_colore_txt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sel_colore_txt.Click

        caricaColori(sender, e, lbl_colore_txt)
    End Sub

    ''' <summary>
    ''' Whenever the single-column menu closes, whether or not an item was chosen, the selection
    ''' inside the stored box is cleared.
    ''' </summary>
    Private Sub PopMenuColonna_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles PopMenuColonna.Closing

        DeselezionaGridMisure()

    End Sub

    Private Sub PopMenuColonneRighe_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PopMenuColonneRighe.Opening


    End Sub

    ''' <summary>
    ''' The multi-column menu clears the same stored box when it closes.
    ''' </summary>
    Private Sub PopMenuColonneRighe_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles PopMenuColonneRighe.Closing

        DeselezionaGridMisure()

    End Sub
End Class
