' Implements a small vector editor for point symbols. Segments drawn on PicCAD in real coordinates
' between -0.5 and 0.5 are kept in EntDis, and they can be stored as named symbols in EntSimb,
' which is read from and written to a Chr(1)-separated text file. Mouse clicks and the command
' line both send text to InviaComando, which either picks a command (line, delete, undo, clear
' all) or passes an "x,y" point to the active command's step handler. Every edit first pushes a
' snapshot of EntDis onto a stack of numbered temp files, and AnnullaAzione pops that stack.
' Committed geometry is drawn into BufferBitmapPic, while each mouse move builds an overlay in
' BufferBitmapTemp from a copy of it and shows that overlay on screen.
Imports AppShared
Imports System.IO

Public Class FrmEdSimb

    ' proprieta' dell'editor 
    Public Property ThpTempDir As String
    ''' <summary>
    ''' Folder holding the symbol files: simbpto.user is read in preference to the localized
    ''' catalog, and simbpto.user is the file rewritten when the editor is closed.
    ''' </summary>
    Public Property ThpResDir As String

    ' Dichiarazione tipi strutturati usati dal programma
    Private Structure Simboli
        ' Struttura per gestione de simboli punto
        Dim id As Int16
        ''' <summary>
        ''' An empty Nome marks a deleted symbol, which stays in the array but is left out of the
        ''' list and the saved file; id is the stable number kept when a symbol is modified.
        ''' </summary>
        Dim Nome As String
        ''' <summary>
        ''' Number of segments in the symbol, so the vertex list holds twice this many points.
        ''' </summary>
        Dim NumL As Int16
        ''' <summary>
        ''' Vertices from index 1 with Vert(0) unused; segment k runs from Vert(2k-1) to Vert(2k).
        ''' </summary>
        Dim Vert() As PointF
    End Structure

    ''' <summary>
    ''' One drawing entity: Tipo 1 is a segment from p to a, and Tipo 0 marks a deleted or unfilled
    ''' slot that drawing, hit-testing and symbol creation all skip.
    ''' </summary>
    Private Structure Tratto
        ' Struttura per gestione delle entita base
        Dim Tipo As Int16  ' Codice tipo entita
        Dim p As PointF
        Dim a As PointF
    End Structure

    ' Dichiarazione varibili del programma
    Dim MemUndo As BinaryWriter
    ''' <summary>
    ''' MemUndo writes the newest undo file and is opened by ReindirFileUndo and closed by
    ''' MemEntDis; ReadUndo reads that file back during undo.
    ''' </summary>
    Dim ReadUndo As BinaryReader
    ''' <summary>
    ''' The Pic buffer holds the committed picture (grid and segments) redrawn by DisegnaGrafica;
    ''' the Temp buffer receives a copy of it on every mouse move plus the crosshair, highlight,
    ''' snap marker and rubber band.
    ''' </summary>
    Dim BufferBitmapPic As Bitmap
    Dim BufferGraphicPic As Graphics
    Dim BufferBitmapTemp As Bitmap
    Dim BufferGraphicTemp As Graphics
    ''' <summary>
    ''' Both arrays are used from index 1 and slot 0 is never filled, so an upper bound of 0 means
    ''' empty.
    ''' </summary>
    Dim EntDis() As Tratto
    Dim EntSimb() As Simboli
    ''' <summary>
    ''' Id of the symbol last loaded by LeggiSimbolo; ModificaSimbolo writes it back so a modified
    ''' symbol keeps its id.
    ''' </summary>
    Dim idSimbAttivo As Int16

    ''' <summary>
    ''' Last pixel column and row of PicCAD, used as the crosshair extent and as the origin for
    ''' flipping the Y axis.
    ''' </summary>
    Dim FinX As Int16, FinY As Int16
    ''' <summary>
    ''' Pixels per real unit: the real span of 1 covers 500 pixels, so one 10-pixel grid step is
    ''' 0.02 in real units.
    ''' </summary>
    Const FattScreen As Int16 = 500
    ''' <summary>
    ''' Tolerance in real units used to ignore zero-length segments and to treat two lines as
    ''' parallel.
    ''' </summary>
    Const Teta As Single = 0.0001
    ''' <summary>
    ''' Osnap(1) to Osnap(4) mirror BtnSnap1 to BtnSnap4 (endpoint, midpoint, intersection,
    ''' perpendicular) and Osnap(0) is unused; SnapOggetto is true when any of them is on;
    ''' ValTipoSnap is the snap type found on the last mouse move, 0 for none.
    ''' </summary>
    Private Osnap(4) As Boolean, SnapOggetto As Boolean, ValTipoSnap As Int16
    Dim MaxX As Single, MaxY As Single, MinX As Single, MinY As Single
    ''' <summary>
    ''' VarCmdP holds the active command's text and is empty until one is chosen; VarCmdS is its
    ''' step: 1 waits for a first point, 2 waits for the second point of a line, 0 means no command
    ''' yet.
    ''' </summary>
    Dim StriCmd As String, VarCmdP As String, VarCmdS As Int16
    ''' <summary>
    ''' P1Click is the first point of the line being drawn, in real units; it feeds the rubber band
    ''' and the perpendicular snap.
    ''' </summary>
    Dim P1Click As PointF, P2Click As PointF
    ''' <summary>
    ''' Pieces of the string last split by estrai; callers read it immediately after the call,
    ''' before any other call to estrai overwrites it.
    ''' </summary>
    Dim StrEstr() As String

    'dichiarazione per varibile segnalazione di salvato 
    Dim Salva As Boolean

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione.
        PicCAD.BackColor = Color.Black

        ' Both off-screen bitmaps are sized to PicCAD; the committed buffer gets the fast GDI
        ' settings here, while the overlay gets default quality each time RefreshScreen rebuilds
        ' it.
        BufferBitmapPic = New Bitmap(Me.PicCAD.Size.Width, PicCAD.Size.Height, PicCAD.CreateGraphics)
        BufferGraphicPic = Graphics.FromImage(BufferBitmapPic)
        SetGDIPerformance(BufferGraphicPic, 0)
        BufferGraphicPic.Clear(PicCAD.BackColor)

        BufferBitmapTemp = New Bitmap(Me.PicCAD.Size.Width, PicCAD.Size.Height, PicCAD.CreateGraphics)
        If Not (BufferBitmapPic Is Nothing) Then
            BufferGraphicPic.DrawImage(BufferBitmapPic, 0, 0)
        End If
        ' Start with only the unused slot 0, meaning no entities and no symbols until
        ' CaricaSimboli runs.
        ReDim EntDis(0)
        ReDim EntSimb(0)
        ' FINESTRA COMANDO
        FinX = PicCAD.Width - 1
        FinY = PicCAD.Height - 1

        ' DEFAULT MAX MIN SCREEN COORDINATES
        MaxX = 0.5
        MaxY = 0.5
        ' MinX and MinY of -0.5 place real zero 250 pixels from the left edge and 250 pixels above
        ' the bottom row FinY.
        MinX = -0.5
        MinY = -0.5
        Salva = False
    End Sub

    Private Sub PicCAD_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicCAD.MouseDown
        Dim CoordCur As PointF
        ' Only the left button places points; the pixel is snapped to the grid first and converted
        ' to real units afterwards.
        If e.Button.ToString = "Left" Then
            CoordCur.X = System.Convert.ToSingle(e.X)
            CoordCur.Y = System.Convert.ToSingle(e.Y)
            If Me.BtnGrid.Checked = True Then
                SnapToGrid(CoordCur.X, CoordCur.Y)
            End If
            ' A decimal comma produced by the current culture becomes a dot, so the only comma
            ' left separates X from Y and Val can parse both parts; for example pixel X 300 gives
            ' (300 - 250) / 500 = 0.1.
            StriCmd = ScreenToRealX(CoordCur.X).ToString.Replace(",", ".") & "," & ScreenToRealY(CoordCur.Y).ToString.Replace(",", ".")
            ' invio il comando solo se ho scelto il comando da eseguire
            If VarCmdP <> "" Then
                ' Clicks made before a command is chosen are dropped here rather than reaching the
                ' warning in InviaComando.
                If VarCmdS > 0 Then InviaComando(StriCmd)
            End If
        End If
    End Sub

    Private Sub PicCAD_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicCAD.MouseMove
        Dim CoordCur As PointF, MyPen As Pen, CoordRel As PointF, Snap_i As Int16
        ' Every move rebuilds the overlay from the committed bitmap, so the previous crosshair and
        ' markers disappear; if the rebuild fails nothing is drawn for this move.
        If Me.RefreshScreen = True Then
            MyPen = New Pen(Brushes.White)
            CoordCur.X = System.Convert.ToSingle(e.X)
            CoordCur.Y = System.Convert.ToSingle(e.Y)
            If Me.BtnGrid.Checked = True Then
                SnapToGrid(CoordCur.X, CoordCur.Y)
            End If
            ' The coordinate label shows the grid-snapped point before any object snap is applied.
            CoordRel.X = ScreenToRealX(CoordCur.X)
            CoordRel.Y = ScreenToRealY(CoordCur.Y)
            BufferGraphicTemp.DrawLine(Pens.Green, 0, CoordCur.Y, FinX, CoordCur.Y)
            BufferGraphicTemp.DrawLine(Pens.Red, CoordCur.X, 0, CoordCur.X, FinY)
            LblCoord.Text = CoordRel.X.ToString.Trim & " ; " & CoordRel.Y.ToString.Trim
            ' Hit-testing uses the raw cursor pixel, not the grid-snapped one; a hit segment is
            ' highlighted, and with object snap on CoordRel may move to the snap point, whose
            ' marker is drawn only while the line command is active.
            SelezioneCAD(e.X, e.Y, Snap_i)
            If Snap_i > 0 Then
                EvidenziaDin(Snap_i)
                ' gestione snap se definito
                If SnapOggetto = True Then
                    ' This snap only moves the displayed point; a click is snapped again
                    ' independently inside EstraiCordinate from its own coordinates.
                    CoordByOsnap(CoordRel.X, CoordRel.Y, Snap_i, CoordRel, ValTipoSnap)
                    If ValTipoSnap > 0 Then
                        If SiSimboloOsnap = True Then DisegnaSimboloSnap(ValTipoSnap, CoordRel.X, CoordRel.Y, BufferGraphicTemp)
                    End If
                Else ' snap non definito
                    ValTipoSnap = 0
                End If
            End If
            ' gestione eventuale evidenziazione complementi comando
            If VarCmdP = AppShared.MsgLoader.GetMsg(24) Then
                ' While a line waits for its second point, a rubber band runs from the first point
                ' to the cursor, ending on the snap point when one was found.
                If VarCmdS = 2 Then
                    BufferGraphicTemp.DrawLine(MyPen, RealToScreenX(P1Click.X), RealToScreenY(P1Click.Y), RealToScreenX(CoordRel.X), RealToScreenY(CoordRel.Y))
                End If
            End If
            MyPen.Dispose()
            If Not (BufferBitmapTemp Is Nothing) Then
                ' The finished overlay is copied onto PicCAD; the committed bitmap itself stays
                ' unchanged.
                Using g As Graphics = Me.PicCAD.CreateGraphics
                    g.DrawImage(BufferBitmapTemp, 0, 0)
                End Using
            End If
        End If
    End Sub

    Private Sub RigaComando_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RigaComando.KeyUp

        ' Enter sends the trimmed text, either a command name or an "x,y" point in real units with
        ' dot decimals, down the same path as mouse clicks.
        If e.KeyCode = Keys.Enter Then
            Dim ValCmd As String = RigaComando.Text.Trim
            If ValCmd.Length > 0 Then
                InviaComando(ValCmd)
                RigaComando.Text = ""
            End If
        End If
    End Sub

    Private Sub FrmEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Carica risorse ed applica impostazioni interfaccia
        ApplicaMessaggi()
        ' dw and dh are the border and title-bar sizes, so the form is resized to end its client
        ' area a few pixels past BtnClose.
        Dim dw As Int16 = Me.Width - Me.ClientRectangle.Width
        Dim dh As Int16 = Me.Height - Me.ClientRectangle.Height
        Me.Width = BtnClose.Left + BtnClose.Width + dw + 6
        Me.Height = BtnClose.Top + BtnClose.Height + dh + 3
        ' cancella il file di gestione undo temporaneo
        CancellaFileTemp()
        ' The undo stack starts empty: the old .tms files in ThpTempDir are removed and file 1
        ' holds only a 0 flag, the bottom marker that AnnullaAzione treats as nothing to undo.
        ' ThpTempDir must therefore be set before the form loads.
        MemUndo = New BinaryWriter(File.Open(ThpTempDir & "\thedsimb1.tms", FileMode.Create))
        MemUndo.Write(System.Convert.ToInt16(0))
        MemUndo.Close()
        ' Loading selects the first list item, which through SelectedIndexChanged shows that
        ' symbol in the drawing.
        CaricaSimboli()
    End Sub

    Private Sub FrmEdit_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Per migliorare la resa visuala della form, disegna un riquadro nero intorno al picCad
        Using g As Graphics = Me.CreateGraphics
            ' A black frame 3 pixels wide around PicCAD, then the decorative bars and icon, are
            ' painted straight onto the form.
            g.FillRectangle(Brushes.Black, PicCAD.Left - 3, PicCAD.Top - 3, PicCAD.Width + 6, PicCAD.Height + 6)
            ' metto in risalto alcuni pulsanti scelti con un bottone
            g.DrawImage(My.Resources.barra_sup, PicCAD.Left, 0, PicCAD.Width, PicCAD.Top)
            g.DrawImage(My.Resources.barra_lat, PicCAD.Left - 20, PicCAD.Top, 20, PicCAD.Height)
            g.DrawImage(My.Resources.edit_simb_64, BtnClose.Left - 34, BtnImpTHP.Top + BtnImpTHP.Height + 60, 64, 64)
        End Using
    End Sub

    Private Sub BtnLinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLinea.Click
        InviaComando(AppShared.MsgLoader.GetMsg(24))
    End Sub

    Private Sub BtnCancella_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancella.Click
        InviaComando(AppShared.MsgLoader.GetMsg(1104))
    End Sub

    Private Sub BtnCancTutto_Click(sender As Object, e As EventArgs) Handles BtnCancTutto.Click
        InviaComando(AppShared.MsgLoader.GetMsg(11130))
    End Sub

    Private Sub BtnUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnUndo.Click
        InviaComando(AppShared.MsgLoader.GetMsg(1998))
    End Sub

    Private Sub BtnGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnGrid.Click
        ' Toggling the grid only redraws the committed picture here; snapping reads
        ' BtnGrid.Checked directly on every click and move.
        DisegnaGrafica(BufferGraphicPic)
    End Sub

    Private Sub BtnSnap1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSnap1.Click
        ' All four snap buttons simply resync the Osnap flags from the current button states.
        ImpostaOsnap()
    End Sub

    Private Sub BtnSnap2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSnap2.Click
        ImpostaOsnap()
    End Sub

    Private Sub BtnSnap3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSnap3.Click
        ImpostaOsnap()
    End Sub

    Private Sub BtnSnap4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSnap4.Click
        ImpostaOsnap()
    End Sub

    ''' <summary>
    ''' Closing always rewrites simbpto.user from memory, whether or not Salva was set.
    ''' </summary>
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        ' Chiude l'editor dei simboli
        SalvaListaSimboli()
        Me.Close()
    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        'Chiude l'editor senza salvare
        If Salva = True Then
            If MessageBox.Show(AppShared.MsgLoader.GetMsg(50057), AppShared.MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Selecting a symbol replaces the current drawing with its segments without taking an undo
    ''' snapshot, so a following undo restores the state saved before the last edit.
    ''' </summary>
    Private Sub ListSimboli_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListSimboli.SelectedIndexChanged
        ' gestione scelta di un simbolo 
        Dim nomeSimb As String = ListSimboli.SelectedItem.ToString
        ' lo visualizza per la modifica
        LeggiSimbolo(IdxSimboloByNome(nomeSimb))
    End Sub

    Private Sub BtnAgg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAgg.Click
        'aggiunge il simbolo visualizzato in quel momento alla lista in memoria
        AggiungiSimbolo()
    End Sub

    Private Sub BtnModif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnModif.Click
        ' modifica il simbolo 
        ModificaSimbolo()
    End Sub

    Private Sub BtnCanc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCanc.Click
        ' cancella il simbolo attivo
        CancellaSimbolo()
    End Sub

    Private Sub BtnImpTHP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnImpTHP.Click
        ' carica un file thopos da importare
        Dim DlgOpen As New OpenFileDialog
        Dim FileTHP As String
        DlgOpen.FileName = ""
        ' Only files with the program's drawing extension are offered, and the chosen file
        ' replaces the drawing through ImportaFileTHP.
        DlgOpen.Filter = AppShared.MsgLoader.GetMsg(593) & " (*." & globalVariables_ThEditor.globalVariables.fileExtens & ")|*." & globalVariables_ThEditor.globalVariables.fileExtens
        DlgOpen.FilterIndex = 0

        If DlgOpen.ShowDialog = DialogResult.OK Then
            FileTHP = DlgOpen.FileName
            ImportaFileTHP(FileTHP)
        End If
        DlgOpen.Dispose()
    End Sub

    ''' <summary>
    ''' Quality 0 favours speed and is used for the committed buffer; 1 restores the defaults for
    ''' the overlay; any other value leaves the Graphics unchanged.
    ''' </summary>
    Private Sub SetGDIPerformance(ByRef BufferGraphic As Graphics, ByVal Qualita As Int16)
        ' gestione della velocita' delle risorse grafiche
        Select Case Qualita
            Case 0
                BufferGraphic.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SingleBitPerPixel
                BufferGraphic.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
                BufferGraphic.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
            Case 1
                BufferGraphic.TextRenderingHint = Drawing.Text.TextRenderingHint.SystemDefault
                BufferGraphic.SmoothingMode = Drawing2D.SmoothingMode.Default
                BufferGraphic.CompositingQuality = Drawing2D.CompositingQuality.Default
        End Select
    End Sub

    ''' <summary>
    ''' Redraws the committed picture from scratch: clear, optional grid, every Tipo 1 segment in
    ''' white, then a copy of the buffer onto PicCAD.
    ''' </summary>
    Private Sub DisegnaGrafica(ByVal BufferGraphic As Graphics)
        Dim MyPen As New Pen(Brushes.White)
        Dim i As Int16, a As Int16

        BufferGraphic.Clear(PicCAD.BackColor)
        MyPen.Width = 1

        ' Grid dots every 10 pixels from 0 to 500 on both axes, 51 per axis, the same spacing that
        ' SnapToGrid rounds to.
        If Me.BtnGrid.Checked = True Then
            ' gestione disegno griglia
            For i = 0 To 500 Step 10
                For a = 0 To 500 Step 10
                    BufferGraphic.FillRectangle(Brushes.LightYellow, i, a, 1, 1)
                Next
            Next
        End If

        ' disegno degli oggetti contenuti in EntDis()
        For i = 1 To EntDis.GetUpperBound(0)
            ' Deleted slots (Tipo 0) are skipped, so soft-deleted entities vanish from the picture
            ' while staying in the array.
            If EntDis(i).Tipo = 1 Then
                BufferGraphic.DrawLine(MyPen, RealToScreenX(EntDis(i).p.X), RealToScreenY(EntDis(i).p.Y), RealToScreenX(EntDis(i).a.X), RealToScreenY(EntDis(i).a.Y))
            End If
        Next
        MyPen.Dispose()
        If Not (BufferBitmapPic Is Nothing) Then
            Using g As Graphics = Me.PicCAD.CreateGraphics
                g.DrawImage(BufferBitmapPic, 0, 0)
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Creates a fresh Graphics over the overlay bitmap and copies the committed picture into it;
    ''' the previous Graphics is disposed first because this runs on every mouse move.
    ''' </summary>
    Private Function RefreshScreen() As Boolean
        ' Aggiorna la superficie di disegno in memoria
        Try
            If BufferGraphicTemp IsNot Nothing Then BufferGraphicTemp.Dispose()
            BufferGraphicTemp = Graphics.FromImage(BufferBitmapTemp)
            SetGDIPerformance(BufferGraphicTemp, 1)
            BufferGraphicTemp.DrawImage(BufferBitmapPic, 0, 0)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' Gestione input coordinate imposto le conversioni da coordinate schermo
    ' a coordinate reali di disegno
    ' agendo sulla griglia fisica di elementi
    Private Sub SnapToGrid(ByRef X As Single, ByRef Y As Single)
        ' Rounds a pixel position to the nearest multiple of 10 (FattScreen/50) by adding 5
        ' (FattScreen/100) before truncating: X 23 gives Int(28/10)*10 = 20, X 26 gives
        ' Int(31/10)*10 = 30.
        X = Int((X + (FattScreen / 100)) / (FattScreen / 50)) * (FattScreen / 50)
        Y = Int((Y + (FattScreen / 100)) / (FattScreen / 50)) * (FattScreen / 50)
    End Sub

    ''' <summary>
    ''' Real X to pixel: (x - MinX) * 500, so x = -0.5 maps to 0 and x = 0.1 maps to 300.
    ''' </summary>
    Private Function RealToScreenX(ByVal CoordX As Single) As Single
        RealToScreenX = CoordX * FattScreen - MinX * FattScreen
    End Function

    ''' <summary>
    ''' Real Y to pixel with the axis flipped, because screen rows grow downwards while real Y grows
    ''' upwards: y = MinY lands on row FinY.
    ''' </summary>
    Private Function RealToScreenY(ByVal CoordY As Single) As Single
        RealToScreenY = FinY - (CoordY * FattScreen - MinY * FattScreen)
    End Function

    ''' <summary>
    ''' Inverse of RealToScreenX: pixel 300 gives (300 - 250) / 500 = 0.1.
    ''' </summary>
    Private Function ScreenToRealX(ByVal CoordX As Single) As Single
        ScreenToRealX = (CoordX + MinX * FattScreen) / FattScreen
    End Function

    ''' <summary>
    ''' Inverse of RealToScreenY, so a smaller pixel row yields a larger real Y.
    ''' </summary>
    Private Function ScreenToRealY(ByVal CoordY As Single) As Single
        ScreenToRealY = (FinY + MinY * FattScreen - CoordY) / FattScreen
    End Function


    ' Gestione del programma di disegno CAD quindi stampa a video di segmenti
    ' rettangoli e ellissi con gestione dell'evidenziazione di entita' select_d
    ' Inizio disegnando un semplice segmento
    Private Sub DisegnaLinea(ByVal StriCmd As String)
        ' Two-step line input: the first valid point is stored and the step moves to 2; the second
        ' point adds a segment and the step returns to 1, so each new segment needs two fresh
        ' points.
        Dim cpimp As PointF, ValTmpSnap As Int16
        If EstraiCordinate(StriCmd, cpimp, ValTmpSnap) = True Then
            ' Points rejected by EstraiCordinate leave the step unchanged, so the user can simply
            ' retry.
            If VarCmdS = 1 Then ' primo punto
                P1Click = cpimp
                VarCmdS = 2
                LblIstruz.Text = AppShared.MsgLoader.GetMsg(11132)
            ElseIf VarCmdS = 2 Then ' secondo punto
                ' A second point within Teta of the first on both axes is ignored and the command
                ' stays waiting for a second point.
                If Not (Math.Abs(P1Click.X - cpimp.X) < Teta And Math.Abs(P1Click.Y - cpimp.Y) < Teta) Then
                    ' segmento di lunghezza maggiore della tolleranza
                    ReindirFileUndo()
                    ' The undo snapshot must be written before EntDis changes, since undo restores
                    ' the state saved here; the flag 1 tells AnnullaAzione that a snapshot
                    ' follows.
                    MemUndo.Write(System.Convert.ToInt16(1))
                    MemEntDis()
                    ' Appends the segment in a new last slot; deleted slots are never reused.
                    Dim idx As Int16 = EntDis.GetUpperBound(0) + 1
                    ReDim Preserve EntDis(idx)
                    EntDis(idx).Tipo = 1
                    EntDis(idx).p = P1Click
                    EntDis(idx).a = cpimp
                    DisegnaGrafica(BufferGraphicPic)
                    ' The prompt returns to asking for a first point.
                    VarCmdS = 1
                    LblIstruz.Text = AppShared.MsgLoader.GetMsg(11133)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Single-step delete: the real point is converted back to pixels for hit-testing and the first
    ''' segment found near it is marked Tipo 0; the step stays at 1 so further points keep deleting.
    ''' </summary>
    Private Sub CancellaDisegno(ByVal StriCmd As String)
        ' routine che cancella una linea
        Dim cpimp As PointF, Snap_i As Int16, ValTmpSnap As Int16
        If EstraiCordinate(StriCmd, cpimp, ValTmpSnap) = True Then
            If VarCmdS = 1 Then ' primo punto
                ' Hit-testing works in pixels, so the typed or clicked real point is converted
                ' back to screen units here.
                SelezioneCAD(RealToScreenX(cpimp.X), RealToScreenY(cpimp.Y), Snap_i)
                If Snap_i > 0 Then
                    ReindirFileUndo()
                    MemUndo.Write(System.Convert.ToInt16(1))
                    MemEntDis()
                    ' Soft delete: the slot remains, so indexes of the other entities do not
                    ' shift.
                    EntDis(Snap_i).Tipo = 0
                    DisegnaGrafica(BufferGraphicPic)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the whole drawing after saving an undo snapshot, so the clear can be undone.
    ''' </summary>
    Private Sub CancellaTutto()
        ' routine che annulla tutto il disegno
        ReindirFileUndo()
        MemUndo.Write(System.Convert.ToInt16(1))
        MemEntDis()
        ' Leaves only the unused slot 0, which means no entities.
        ReDim EntDis(0)
        DisegnaGrafica(BufferGraphicPic)
    End Sub

    ''' <summary>
    ''' Text equal to one of the localized command names (messages 24, 1104, 1998, 11130) selects or
    ''' runs that command; any other text is treated as point input for the active command.
    ''' </summary>
    Private Sub InviaComando(ByVal StriCmd As String)
        Select Case StriCmd
            Case AppShared.MsgLoader.GetMsg(24)
                VarCmdP = StriCmd
                LblIstruz.Text = AppShared.MsgLoader.GetMsg(11133)
                VarCmdS = 1
            Case AppShared.MsgLoader.GetMsg(1104)
                VarCmdP = StriCmd
                LblIstruz.Text = AppShared.MsgLoader.GetMsg(11134)
                VarCmdS = 1
            ' Undo and clear all leave VarCmdP and VarCmdS as they were, so a line or delete
            ' command stays active afterwards.
            Case AppShared.MsgLoader.GetMsg(1998)
                AnnullaAzione()
                DisegnaGrafica(BufferGraphicPic)
            Case AppShared.MsgLoader.GetMsg(11130)
                CancellaTutto()
            ' Point input before any command was chosen produces a warning instead of being
            ' parsed.
            Case Else
                If VarCmdS > 0 Then
                    CompletaComando(StriCmd)
                Else
                    MessageBox.Show(AppShared.MsgLoader.GetMsg(11135), AppShared.MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Routes point input to the handler of the command stored in VarCmdP; with an unknown command
    ''' the text is ignored.
    ''' </summary>
    Private Sub CompletaComando(ByVal StriCmd As String)
        ' gestione input coordinate pongo qui l impostazione della griglia impostata per un disegno
        ' pignolo preciso
        Select Case VarCmdP
            Case AppShared.MsgLoader.GetMsg(24)
                DisegnaLinea(StriCmd)
            Case AppShared.MsgLoader.GetMsg(1104)
                CancellaDisegno(StriCmd)
        End Select
    End Sub

    ''' <summary>
    ''' Parses "x,y" with Val, optionally object-snaps the point, then accepts it only inside
    ''' -0.5..0.5 on both axes; for example "0.1,-0.25" gives (0.1, -0.25), and a non-numeric part
    ''' gives 0.
    ''' </summary>
    Private Function EstraiCordinate(ByVal StriCmd As String, ByRef CoordImp As PointF, ByRef ValTipoSnap As Int16) As Boolean
        ' Text without a comma is rejected silently, with no message.
        If StriCmd.IndexOf(",") < 0 Then Return False
        CoordImp.X = Val(StriCmd.Substring(0, StriCmd.IndexOf(",")))
        CoordImp.Y = Val(StriCmd.Substring(StriCmd.IndexOf(",") + 1))
        Dim Snap_i As Int16
        ' Snapping applies only while the line command is active; Snap_i starts at 0, so
        ' CoordByOsnap hit-tests around the point itself.
        If SnapOggetto = True And SiSimboloOsnap() = True Then
            CoordByOsnap(CoordImp.X, CoordImp.Y, Snap_i, CoordImp, ValTipoSnap)
        End If
        ' The range check runs after snapping, so a snap point outside the area is refused with
        ' the same message.
        If CoordImp.X < -0.5 Or CoordImp.X > 0.5 Then
            MessageBox.Show(AppShared.MsgLoader.GetMsg(50041), AppShared.MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        Else
            If CoordImp.Y < -0.5 Or CoordImp.Y > 0.5 Then
                MessageBox.Show(AppShared.MsgLoader.GetMsg(50041), AppShared.MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            Else
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns in Snap_i the first segment (lowest index) that passes within the 12 x 12 pixel box
    ''' around the given pixel, or 0 when none does.
    ''' </summary>
    Private Sub SelezioneCAD(ByVal cdsx As Single, ByVal cdsy As Single, ByRef Snap_i As Int16)
        Snap_i = 0
        Dim i As Int16
        ' Half-size in pixels of the pick box.
        Dim P As Int16 = 6 ' impostato senza controllo
        ' scanalatura y del cursore
        Dim miny As Double, maxy As Double, minx As Double, maxx As Double
        Dim dx As Double, dy As Double, dist As Double, dseno As Double, dcoseno As Double, ang As Double
        Dim stepa As Double, arrest As Double, xped As Double, yped As Double, i_1 As Double
        ' calcolo range : giusto per guadagnare tempo ulteriore qualora vi fossero
        ' molti oggeti disegnati nello schermo solo per quelli realmente contenuti
        ' in una finestra prossima al puntatore mouse viene iniziata la ricerca
        ' in tutti gli altri caso non viene fatto nessun controllo di selezione.
        miny = ScreenToRealY(cdsy - System.Convert.ToSingle(P))
        ' Because Y is flipped, miny actually holds the larger real Y (the box's top edge) and
        ' maxy the smaller one, which is why the test below checks yped <= miny and yped >= maxy.
        maxy = ScreenToRealY(cdsy + System.Convert.ToSingle(P))
        maxx = ScreenToRealX(cdsx + System.Convert.ToSingle(P))
        minx = ScreenToRealX(cdsx - System.Convert.ToSingle(P))
        ' ricerca delle coordinate
        For i = 1 To EntDis.GetUpperBound(0)
            ' Only segments are tested; deleted slots with Tipo 0 fall through the Select.
            Select Case EntDis(i).Tipo
                Case 1 ' segmenti
                    dx = EntDis(i).a.X - EntDis(i).p.X
                    dy = EntDis(i).a.Y - EntDis(i).p.Y
                    ' The walk goes half a step past the segment length so the far endpoint region
                    ' is still sampled.
                    dist = Math.Sqrt(dx * dx + dy * dy) + ((P * 2 - 1) / FattScreen) / 2.0
                    Azimut(dx, dy, ang)
                    dseno = Math.Sin(ang)
                    dcoseno = Math.Cos(ang)
                    ' Sample spacing is 11 pixels in real units (11/500 = 0.022), one pixel less
                    ' than the pick box width.
                    stepa = (P * 2 - 1) / FattScreen
                    arrest = dist
                    i_1 = 0
                    ' Walks from p toward a along the azimuth, where sin gives the X step and cos
                    ' gives the Y step, and stops at the first sample inside the box.
                    Do While i_1 <= arrest
                        xped = EntDis(i).p.X + i_1 * dseno
                        yped = EntDis(i).p.Y + i_1 * dcoseno
                        ' Exit Sub ends the search on the first hit, so overlapping segments
                        ' resolve to the one with the lower index.
                        If yped <= miny And yped >= maxy Then
                            If xped <= maxx And xped >= minx Then Snap_i = i : Exit Sub
                        End If
                        i_1 = i_1 + stepa
                    Loop
            End Select
        Next i
    End Sub

    ' Gestione delle selezioni, insermeno alcune routine che servono allo scopo
    Private Sub Azimut(ByVal dx As Double, ByVal dy As Double, ByRef az As Double)
        ' Computes a compass-style angle measured clockwise from +Y in the range 0 to 2π, so
        ' sin(az) is the X direction and cos(az) the Y direction; dx 1, dy 0 gives π/2, while a
        ' zero vector gives 0.
        If dy = 0 Then
            If dx > 0 Then az = Math.PI / 2
            If dx < 0 Then az = (Math.PI * 3) / 2
            If dx = 0 Then az = 0
        Else
            ' Atan covers only a half-turn: adding π fixes downward vectors (dx 0, dy -1 gives 0 +
            ' π), and adding 2π lifts negative angles, e.g. dx -1, dy 1 gives -π/4 + 2π.
            az = Math.Atan(dx / dy)
            If dy < 0 Then az = az + Math.PI
            If az < 0 Then az = az + Math.PI * 2
        End If
    End Sub

    ''' <summary>
    ''' Overdraws the segment with a thick dotted pen in the background colour on the overlay, so
    ''' the white line shows through the gaps and appears dashed while hovered.
    ''' </summary>
    Private Sub EvidenziaDin(ByVal Snap_i As Int16)
        ' routine che evidenzia un oggetto, viene chiamata per l'evidenziazione dinamica
        ' o positiva in caso in cui qualche comando lo possa richiedere
        Dim MyPen As New Pen(PicCAD.BackColor)
        MyPen.Width = 3
        MyPen.DashStyle = Drawing2D.DashStyle.Dot
        With EntDis(Snap_i)
            Select Case .Tipo
                Case 1
                    BufferGraphicTemp.DrawLine(MyPen, RealToScreenX(.p.X), RealToScreenY(.p.Y), RealToScreenX(.a.X), RealToScreenY(.a.Y))
            End Select
        End With
        MyPen.Dispose()
    End Sub

    ''' <summary>
    ''' Collects one candidate point from each enabled snap mode for the segment near the input
    ''' point, then returns in CSnap the candidate closest to the input point, along with its
    ''' segment in Snap_i and its type in ValTipoSnap; with no candidate CSnap is left unchanged.
    ''' </summary>
    Private Sub CoordByOsnap(ByVal coordImpX As Single, ByVal coordImpY As Single, ByRef Snap_i As Integer, ByRef CSnap As PointF, ByRef ValTipoSnap As Int16)
        ' definizione variabili di lavoro, routine chiamata quando e' attivo uno snap
        Dim Cs(10) As PointF, d1 As Single, a1 As Single, Xi As Single, Yi As Single, Sqx As Single, Sqy As Single
        ' Screen position of the input point, used when a mode has to hit-test because Snap_i is
        ' still 0.
        Dim msrax As Single, msray As Single
        Dim i As Int16, id2 As Int16
        Dim CoordSnap() As PointF, NumIdxSnap() As Integer, TipoSnap() As Int16
        msrax = RealToScreenX(coordImpX)
        msray = RealToScreenY(coordImpY)
        ' salvataggio delle coordinate del punto sia in coordinate reali che di schermo
        Cs(1).X = coordImpX : Cs(1).Y = coordImpY
        id2 = 0
        ReDim CoordSnap(id2)
        ReDim NumIdxSnap(id2)
        ReDim TipoSnap(id2)
        ' ValTipoSnap is reset so that a caller can tell whether any snap was chosen.
        ValTipoSnap = 0  ' lo azzera perche' voglio capire che tipo di snap ho scelto in questo caso
        ' Endpoint snap: offers the end of the segment nearer to the input point; Cs(2).X and
        ' Cs(3).X only hold the distances to p and a.
        If Osnap(1) = True Then
            ' snap su estremi
            If Snap_i = 0 Then
                SelezioneCAD(msrax, msray, Snap_i)
            End If
            If Snap_i > 0 Then
                Select Case EntDis(Snap_i).Tipo
                    Case 1 : ' Segmento
                        Cs(2).X = Math.Sqrt((Cs(1).X - EntDis(Snap_i).p.X) ^ 2 + (Cs(1).Y - EntDis(Snap_i).p.Y) ^ 2)
                        Cs(3).X = Math.Sqrt((Cs(1).X - EntDis(Snap_i).a.X) ^ 2 + (Cs(1).Y - EntDis(Snap_i).a.Y) ^ 2)
                        ' At equal distances the end point a is the one chosen.
                        If Cs(2).X >= Cs(3).X Then
                            id2 = id2 + 1
                            ReDim Preserve CoordSnap(id2)
                            ReDim Preserve NumIdxSnap(id2)
                            ReDim Preserve TipoSnap(id2)
                            TipoSnap(id2) = 1 ' snap su estremo di segmento
                            CoordSnap(id2) = EntDis(Snap_i).a
                            NumIdxSnap(id2) = Snap_i
                        Else
                            id2 = id2 + 1
                            ReDim Preserve CoordSnap(id2)
                            ReDim Preserve NumIdxSnap(id2)
                            ReDim Preserve TipoSnap(id2)
                            TipoSnap(id2) = 1 ' snap su estremo di segmento
                            CoordSnap(id2) = EntDis(Snap_i).p
                            NumIdxSnap(id2) = Snap_i
                        End If
                End Select
            End If
        End If
        ' Midpoint snap: the average of the two ends of the same segment.
        If Osnap(2) = True Then
            ' snap su punto medio segmento
            If Snap_i = 0 Then
                SelezioneCAD(msrax, msray, Snap_i)
            End If
            If Snap_i > 0 Then
                Select Case EntDis(Snap_i).Tipo
                    Case 1 : ' Segmento
                        id2 = id2 + 1
                        ReDim Preserve CoordSnap(id2)
                        ReDim Preserve NumIdxSnap(id2)
                        ReDim Preserve TipoSnap(id2)
                        TipoSnap(id2) = 2  ' snap su punto medio di segmento
                        CoordSnap(id2).X = (EntDis(Snap_i).p.X + EntDis(Snap_i).a.X) / 2
                        CoordSnap(id2).Y = (EntDis(Snap_i).p.Y + EntDis(Snap_i).a.Y) / 2
                        NumIdxSnap(id2) = Snap_i
                End Select
            End If
        End If
        ' Intersection snap: the first segment under the cursor is hidden by setting its Tipo to
        ' 0, so that a second hit-test finds a different segment; its Tipo is restored on every
        ' path below.
        If Osnap(3) = True Then
            ' snap su punto intersezione tra segmenti
            If Snap_i = 0 Then
                SelezioneCAD(msrax, msray, Snap_i)
            End If
            If Snap_i > 0 Then
                Dim stratto As Integer, myrealsnap As Int16, ittratto As Int16
                ' After this block Snap_i holds the second segment or 0, and the perpendicular
                ' mode below works on that value.
                stratto = Snap_i
                Snap_i = 0
                myrealsnap = EntDis(stratto).Tipo
                ' This temporary change must always be undone, because every other routine treats
                ' Tipo 0 as deleted.
                EntDis(stratto).Tipo = 0
                SelezioneCAD(msrax, msray, Snap_i)
                If Snap_i > 0 Then
                    ittratto = EntDis(Snap_i).Tipo
                    If myrealsnap = 1 And ittratto = 1 Then
                        ' entrambi i segmenti
                        intersection(EntDis(Snap_i).p.X, EntDis(Snap_i).p.Y, EntDis(Snap_i).a.X, EntDis(Snap_i).a.Y, _
                                  EntDis(stratto).p.X, EntDis(stratto).p.Y, EntDis(stratto).a.X, EntDis(stratto).a.Y, Xi, Yi)
                        ' (0, 0) is what intersection returns for parallel lines, so it is taken
                        ' as no candidate; the crossing point of the infinite lines may lie beyond
                        ' either segment's ends.
                        If Xi = 0 And Yi = 0 Then
                            EntDis(stratto).Tipo = myrealsnap
                            Snap_i = 0
                        Else
                            EntDis(stratto).Tipo = myrealsnap
                            id2 = id2 + 1
                            ReDim Preserve CoordSnap(id2)
                            ReDim Preserve NumIdxSnap(id2)
                            ReDim Preserve TipoSnap(id2)
                            TipoSnap(id2) = 3  ' snap su punto intersezione di segmenti
                            CoordSnap(id2).X = Xi
                            CoordSnap(id2).Y = Yi
                            NumIdxSnap(id2) = Snap_i
                        End If
                    Else
                        Snap_i = 0
                        EntDis(stratto).Tipo = myrealsnap
                    End If
                Else
                    Snap_i = 0
                    EntDis(stratto).Tipo = myrealsnap
                End If
            End If
        End If
        ' Perpendicular snap: only while a line waits for its second point, the first point
        ' P1Click is projected onto the segment's line.
        If Osnap(4) = True Then
            ' snap su perpendicolare
            If OsnapAttivo() = True Then ' se c'e' un segmento in lavorazione lo calcola altrimenti no
                If Snap_i = 0 Then
                    SelezioneCAD(msrax, msray, Snap_i)
                End If
                If Snap_i > 0 Then
                    If EntDis(Snap_i).Tipo = 1 Then
                        Dim X1S As Double, Y1S As Double, X2S As Double, Y2S As Double
                        X1S = EntDis(Snap_i).p.X
                        Y1S = EntDis(Snap_i).p.Y
                        X2S = EntDis(Snap_i).a.X
                        Y2S = EntDis(Snap_i).a.Y
                        Dim X_0 As Double, Y_0 As Double
                        X_0 = P1Click.X
                        Y_0 = P1Click.Y
                        ' The foot of the perpendicular may lie beyond the segment's ends, because
                        ' the projection uses the infinite line.
                        ProiectionPointOnLine(X1S, Y1S, X2S, Y2S, X_0, Y_0, Xi, Yi)
                        id2 = id2 + 1
                        ReDim Preserve CoordSnap(id2)
                        ReDim Preserve NumIdxSnap(id2)
                        ReDim Preserve TipoSnap(id2)
                        TipoSnap(id2) = 4  ' snap su perpendicolare da punto indicato
                        CoordSnap(id2).X = Xi
                        CoordSnap(id2).Y = Yi
                        NumIdxSnap(id2) = Snap_i
                    End If
                End If
            Else
                ' Without a line in progress this mode clears Snap_i, so no segment index is
                ' reported from it.
                Xi = 0 : Yi = 0 : Snap_i = 0
            End If
        End If
        ' lavora solo con snap su estremi: calcolo punto piu vicino se viene scelto uno e uno solo
        If id2 = 0 Then ' non viene trovato neanche una coordinata
            ' With no candidate, the caller's point stays as it was passed in.
            ValTipoSnap = 0 ' lascia tutto com'era lavorato la funzione chiamante prende quello che riceve
            Exit Sub
        ElseIf id2 = 1 Then
            CSnap = CoordSnap(id2)
            Snap_i = NumIdxSnap(id2)
            ValTipoSnap = TipoSnap(id2)
        ElseIf id2 > 1 Then
            CSnap = CoordSnap(1)
            Snap_i = NumIdxSnap(1)
            ValTipoSnap = TipoSnap(1)
            Sqx = Cs(1).X - CoordSnap(1).X
            Sqy = Cs(1).Y - CoordSnap(1).Y
            d1 = Math.Sqrt(Sqx * Sqx + Sqy * Sqy)
            For i = 2 To id2
                Sqx = Cs(1).X - CoordSnap(i).X
                Sqy = Cs(1).Y - CoordSnap(i).Y
                a1 = Math.Sqrt(Sqx * Sqx + Sqy * Sqy)
                If a1 < d1 Then
                    CSnap = CoordSnap(i)
                    Snap_i = NumIdxSnap(i)
                    ValTipoSnap = TipoSnap(i)
                    d1 = a1
                End If
            Next i
        End If
        Erase CoordSnap, NumIdxSnap, TipoSnap
    End Sub

    ''' <summary>
    ''' Intersects the infinite lines through (p1, p2) and (p3, p4); for (0,0)-(1,1) and (0,1)-(1,0)
    ''' Denom is 2 and the result is (0.5, 0.5).
    ''' </summary>
    Private Sub intersection(ByVal xp1 As Single, ByVal yp1 As Single, ByVal xp2 As Single, ByVal yp2 As Single, _
                             ByVal xp3 As Single, ByVal yp3 As Single, ByVal xp4 As Single, ByVal yp4 As Single, _
                             ByRef Xint As Single, ByRef Yint As Single)
        ' routine calcolo intersezione tra due segmenti
        Dim Denom As Single
        Denom = (yp2 - yp1) * (xp4 - xp3) - (yp4 - yp3) * (xp2 - xp1)
        ' Nearly parallel lines return (0, 0), which callers interpret as no intersection.
        If Math.Abs(Denom) < Teta Then
            Xint = 0 : Yint = 0
        Else
            Yint = ((yp2 - yp1) * (yp3 * xp4 - yp4 * xp3) - (yp4 - yp3) * (yp1 * xp2 - yp2 * xp1)) / Denom
            Xint = ((xp2 - xp1) * (yp3 * xp4 - yp4 * xp3) - (xp4 - xp3) * (yp1 * xp2 - yp2 * xp1)) / Denom
        End If
    End Sub


    ''' <summary>
    ''' Finds the foot of the perpendicular from (xpp, ypp) to the line through the segment by
    ''' intersecting that line with a second line through the point.
    ''' </summary>
    Private Sub ProiectionPointOnLine(ByVal xp1 As Double, ByVal yp1 As Double, ByVal xp2 As Double, ByVal yp2 As Double, _
                                         ByVal xpp As Double, ByVal ypp As Double, ByRef Xint As Double, ByRef Yint As Double)
        ' routine che effetua la proiezione di un punto su una linea inviando prima le coordinate del segmento poi
        ' quelle del punto da proiettare
        Dim xP As Double, yP As Double
        ' ricerca punto proiezione tra 1 punto ed una retta esistente
        Dim dx As Double, dy As Double, az1 As Double
        dx = xp2 - xp1
        dy = yp2 - yp1
        ' Calcolo azimuth perpendicolare al segmento: aumento l'azimuth di 90 gradi
        Azimut(dx, dy, az1)
        ' Turning the segment's azimuth by 90 degrees gives the perpendicular direction.
        az1 = az1 + (Math.PI / 2)
        ' Any second point along that direction defines the perpendicular line; the 100-unit
        ' offset just keeps the two points well apart.
        xP = xpp + 100 * Math.Sin(az1)
        yP = ypp + 100 * Math.Cos(az1)
        intersection(xp1, yp1, xp2, yp2, _
                     xpp, ypp, xP, yP, _
                     Xint, Yint)
    End Sub

    ''' <summary>
    ''' Snap markers and click snapping apply only while the line command is the active command.
    ''' </summary>
    Private Function SiSimboloOsnap() As Boolean
        If VarCmdP = AppShared.MsgLoader.GetMsg(24) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' True only while a line waits for its second point, the one state in which P1Click holds a
    ''' valid point for the perpendicular snap.
    ''' </summary>
    Private Function OsnapAttivo() As Boolean
        If VarCmdP = AppShared.MsgLoader.GetMsg(24) And VarCmdS = 2 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Draws a 12-pixel orange marker centred on the snap point with a gray label beside it: a
    ''' square for endpoint, a triangle for midpoint, an X for intersection, and a perpendicular
    ''' sign for the foot of a perpendicular.
    ''' </summary>
    Private Sub DisegnaSimboloSnap(ByVal TipoSnap As Int16, ByVal CurPosX As Single, ByVal CurPosY As Single, ByVal BufferGr As Graphics)
        ' routine disegno simboli attrattori. Il simbolo e' disegnato nell'area video
        Dim FS As New Font("Arial", 9)
        Dim PenSnap As New Pen(Color.Orange)
        PenSnap.Width = 2
        PenSnap.DashStyle = Drawing2D.DashStyle.Solid
        Select Case TipoSnap
            Case 1
                ' quadratino per estremo segmento
                BufferGr.DrawRectangle(PenSnap, CInt(RealToScreenX(CurPosX) - 6.0), CInt(RealToScreenY(CurPosY) - 6.0), 12, 12)
                BufferGr.DrawString(AppShared.MsgLoader.GetMsg(11137), FS, Brushes.Gray, RealToScreenX(CurPosX) + 12, RealToScreenY(CurPosY) - 18)
            Case 2
                ' triangolo per punto medio segmento
                BufferGr.DrawLine(PenSnap, RealToScreenX(CurPosX), CInt(RealToScreenY(CurPosY) - 6.0), CInt(RealToScreenX(CurPosX) + 6.0), CInt(RealToScreenY(CurPosY) + 6.0))
                BufferGr.DrawLine(PenSnap, CInt(RealToScreenX(CurPosX) + 6.0), CInt(RealToScreenY(CurPosY) + 6.0), CInt(RealToScreenX(CurPosX) - 6.0), CInt(RealToScreenY(CurPosY) + 6.0))
                BufferGr.DrawLine(PenSnap, CInt(RealToScreenX(CurPosX) - 6.0), CInt(RealToScreenY(CurPosY) + 6.0), RealToScreenX(CurPosX), CInt(RealToScreenY(CurPosY) - 6.0))
                BufferGr.DrawString(AppShared.MsgLoader.GetMsg(11138), FS, Brushes.Gray, RealToScreenX(CurPosX) + 12, RealToScreenY(CurPosY) - 18)
            Case 3
                ' croce per punto intersezione
                BufferGr.DrawLine(PenSnap, CInt(RealToScreenX(CurPosX) - 6.0), CInt(RealToScreenY(CurPosY) - 6.0), CInt(RealToScreenX(CurPosX) + 6.0), CInt(RealToScreenY(CurPosY) + 6.0))
                BufferGr.DrawLine(PenSnap, CInt(RealToScreenX(CurPosX) - 6.0), CInt(RealToScreenY(CurPosY) + 6.0), CInt(RealToScreenX(CurPosX) + 6.0), CInt(RealToScreenY(CurPosY) - 6.0))
                BufferGr.DrawString(AppShared.MsgLoader.GetMsg(11139), FS, Brushes.Gray, RealToScreenX(CurPosX) + 12, RealToScreenY(CurPosY) - 18)
            Case 4
                ' rettangolo aperto a sinistra per perpendicolare da punto dato
                BufferGr.DrawLine(PenSnap, CInt(RealToScreenX(CurPosX) - 6.0), CInt(RealToScreenY(CurPosY) - 6.0), CInt(RealToScreenX(CurPosX) - 6.0), CInt(RealToScreenY(CurPosY) + 6.0))
                BufferGr.DrawLine(PenSnap, CInt(RealToScreenX(CurPosX) - 6.0), CInt(RealToScreenY(CurPosY) + 6.0), CInt(RealToScreenX(CurPosX) + 6.0), CInt(RealToScreenY(CurPosY) + 6.0))
                BufferGr.DrawLine(PenSnap, CInt(RealToScreenX(CurPosX) - 6.0), CInt(RealToScreenY(CurPosY)), CInt(RealToScreenX(CurPosX)), CInt(RealToScreenY(CurPosY)))
                BufferGr.DrawLine(PenSnap, CInt(RealToScreenX(CurPosX)), CInt(RealToScreenY(CurPosY)), CInt(RealToScreenX(CurPosX)), CInt(RealToScreenY(CurPosY) + 6.0))
                BufferGr.DrawString(AppShared.MsgLoader.GetMsg(11140), FS, Brushes.Gray, RealToScreenX(CurPosX) + 12, RealToScreenY(CurPosY) - 18)
        End Select
        FS.Dispose()
        PenSnap.Dispose()
    End Sub

    ''' <summary>
    ''' Copies each toolbar toggle into its Osnap slot; CoordByOsnap and the mouse handlers read
    ''' only these flags.
    ''' </summary>
    Private Sub ImpostaOsnap()
        If BtnSnap1.Checked Then
            Osnap(1) = True
        Else
            Osnap(1) = False
        End If
        If BtnSnap2.Checked Then
            Osnap(2) = True
        Else
            Osnap(2) = False
        End If
        If BtnSnap3.Checked Then
            Osnap(3) = True
        Else
            Osnap(3) = False
        End If
        If BtnSnap4.Checked Then
            Osnap(4) = True
        Else
            Osnap(4) = False
        End If
        ' The master flag is off only when all four modes are off.
        If Osnap(1) = False And Osnap(2) = False And Osnap(3) = False And Osnap(4) = False Then
            SnapOggetto = False
        Else
            SnapOggetto = True
        End If
    End Sub

    ''' <summary>
    ''' Splits StriTot on the whole separator string into the shared StrEstr and returns the number
    ''' of pieces; a trailing separator adds one empty last piece, so "a␁b␁" yields 3.
    ''' </summary>
    Private Function estrai(ByVal cr As String, ByVal StriTot As String) As Int16
        ' estrazione di una stringa da un altra
        Dim Separati(0) As String
        Separati(0) = cr
        ' Empty pieces are kept so that field positions in StrEstr stay fixed.
        StrEstr = StriTot.Split(Separati, StringSplitOptions.None)
        Try
            ' For a non-null string Split yields at least one piece, so the smallest count
            ' returned here is 1.
            Return StrEstr.GetUpperBound(0) + 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ' Gestione Undo e routine varie di conservazione di oggetti da/su file
    Private Sub CancellaFileTemp()
        ' Deletes every .tms file in ThpTempDir; a failure is reported but does not stop the form
        ' from loading.
        Try
            Dim di As New DirectoryInfo(ThpTempDir)
            Dim aryFi As FileInfo() = di.GetFiles("*.tms")
            Dim fi As FileInfo
            For Each fi In aryFi
                File.Delete(fi.FullName)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & AppShared.MsgLoader.GetMsg(466), AppShared.MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Pushes the undo stack: thedsimbN.tms becomes N+1 for N from 99 down to 1, overwriting file
    ''' 100, so at most 100 files are kept, then a new file 1 is opened for the caller's snapshot.
    ''' </summary>
    Private Sub ReindirFileUndo()
        ' riorganizzazione di tutti i files UNDO
        Dim i As Int16
        ' Counting down avoids overwriting a file before it has been moved up.
        For i = 100 - 1 To 1 Step -1
            If File.Exists(ThpTempDir & "\thedsimb" & i.ToString.Trim & ".tms") = True Then
                If File.Exists(ThpTempDir & "\thedsimb" & (i + 1).ToString.Trim & ".tms") = True Then
                    File.Delete(ThpTempDir & "\thedsimb" & (i + 1).ToString.Trim & ".tms")
                End If
                File.Move(ThpTempDir & "\thedsimb" & i.ToString.Trim & ".tms", ThpTempDir & "\thedsimb" & (i + 1).ToString.Trim & ".tms")
            End If
        Next i
        If File.Exists(ThpTempDir & "\thedsimb1.tms") = True Then
            File.Delete(ThpTempDir & "\thedsimb1.tms")
        End If
        ' The caller must write the flag and call MemEntDis next, which also closes this writer.
        MemUndo = New BinaryWriter(File.Open(ThpTempDir & "\thedsimb1.tms", FileMode.Create))
    End Sub

    ''' <summary>
    ''' Pops the undo stack: restores EntDis from file 1 when its flag is 1, then shifts the
    ''' remaining files down so the previous snapshot becomes file 1.
    ''' </summary>
    Private Sub AnnullaAzione()
        ' Releases any writer still open on file 1 before it is read and later replaced.
        MemUndo.Close()
        Dim tipoAnn As Int16
        Try
            If File.Exists(ThpTempDir & "\thedsimb1.tms") = True Then
                ReadUndo = New BinaryReader(File.Open(ThpTempDir & "\thedsimb1.tms", FileMode.Open))
                tipoAnn = ReadUndo.ReadInt16()
            Else
                tipoAnn = 0
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & " ; " & AppShared.MsgLoader.GetMsg(11141), AppShared.MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            tipoAnn = 0
        End Try
        ' A flag of 0 is the bottom marker written at load time; the drawing is then left as it
        ' is.
        If tipoAnn = 1 Then UndoAzione()
        ReadUndo.Close()
        ' When only the bottom marker remains, no file 2 exists, so the marker stays as file 1 and
        ' further undos do nothing.
        OldUndoFile()
    End Sub

    ''' <summary>
    ''' Moves thedsimbN.tms to N-1 for N from 2 to 100, replacing file 1, the snapshot just
    ''' consumed.
    ''' </summary>
    Private Sub OldUndoFile()
        ' Riorganizza i files UNDO togliendo quello attivato
        Dim i As Int16
        ' Counting up means each target slot has already been emptied by the previous move.
        For i = 2 To 100
            If File.Exists(ThpTempDir & "\thedsimb" & i.ToString.Trim & ".tms") = True Then
                If File.Exists(ThpTempDir & "\thedsimb" & (i - 1).ToString.Trim & ".tms") = True Then
                    File.Delete(ThpTempDir & "\thedsimb" & (i - 1).ToString.Trim & ".tms")
                End If
                File.Move(ThpTempDir & "\thedsimb" & i.ToString.Trim & ".tms", ThpTempDir & "\thedsimb" & (i - 1).ToString.Trim & ".tms")
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Reads a snapshot in the layout MemEntDis writes: an Int16 count, then per entity Tipo
    ''' (Int16) and p.X, p.Y, a.X, a.Y (Single); soft-deleted slots come back as Tipo 0.
    ''' </summary>
    Private Sub UndoAzione()
        Dim idx As Int16, i As Int16
        idx = ReadUndo.ReadInt16()
        ReDim EntDis(idx)
        For i = 1 To idx
            EntDis(i).Tipo = ReadUndo.ReadInt16()
            EntDis(i).p.X = ReadUndo.ReadSingle()
            EntDis(i).p.Y = ReadUndo.ReadSingle()
            EntDis(i).a.X = ReadUndo.ReadSingle()
            EntDis(i).a.Y = ReadUndo.ReadSingle()
        Next i
    End Sub

    ''' <summary>
    ''' Writes the current EntDis, including deleted slots, after the flag the caller has already
    ''' written, then closes the file so AnnullaAzione can open it.
    ''' </summary>
    Private Sub MemEntDis()
        Dim i As Int16, idx As Int16
        idx = EntDis.GetUpperBound(0)
        ' The upper bound is the entity count because slot 0 is unused; an empty drawing writes 0
        ' and no entities.
        MemUndo.Write(idx)
        For i = 1 To EntDis.GetUpperBound(0)
            MemUndo.Write(EntDis(i).Tipo)
            MemUndo.Write(EntDis(i).p.X)
            MemUndo.Write(EntDis(i).p.Y)
            MemUndo.Write(EntDis(i).a.X)
            MemUndo.Write(EntDis(i).a.Y)
        Next i
        ' Closing here ends each snapshot, so every edit needs a new ReindirFileUndo first.
        MemUndo.Close()
    End Sub


    ' Gestione dei simboli
    Private Sub CaricaSimboli()
        ' carica la lista dei simboli
        Dim Filesimb As String

        ' qui si decide quale file di simboli caricare:
        ' quando va in produzione il file da utilizzare come prima cosa e' il file utente che viene
        ' modificato dal programma stesso. Come seconda scelta viene caricato quello del programma.
        ' NOTA: se viene aggiornato il programma e' onere dell'utente provvedere a modificare il
        ' file simbpto.user (sempre che si vogliano visualizzare i nuovi simboli).
        If File.Exists(ThpResDir & "\simbpto.user") Then
            ' The user file wins over the localized catalog; if neither exists the method returns
            ' with an empty list and nothing selected.
            Filesimb = "\simbpto.user"
        Else
            If Not File.Exists(ThpResDir & LocalizedFileSetter.c.GetLocalizedFile("\simbpto.cat")) Then Exit Sub
            Filesimb = LocalizedFileSetter.c.GetLocalizedFile("\simbpto.cat")
        End If

        Dim myStr As String, nfield As Int16, idx As Int16, myI As Int16
        ' Fields are separated by Chr(1); each line is id, name, NumL, then X and Y for 2*NumL
        ' vertices, every field followed by a separator.
        Const cr As String = Chr(1)

        Using sr As New StreamReader(ThpResDir & Filesimb, System.Text.Encoding.Default)
            While Not sr.EndOfStream
                myStr = sr.ReadLine
                ' The trailing separator adds one empty piece, so subtracting 1 gives the real
                ' field count.
                nfield = estrai(cr, myStr) - 1

                ' At least seven fields means at least one segment; shorter lines, including a
                ' symbol saved with NumL 0, are not loaded.
                If nfield > 5 Then
                    idx += 1
                    ReDim Preserve EntSimb(idx)
                    EntSimb(idx).id = Convert.ToInt16(StrEstr(0))
                    EntSimb(idx).Nome = StrEstr(1)
                    EntSimb(idx).NumL = Convert.ToInt16(StrEstr(2))
                    ' Vertices are stored from index 1, two per segment.
                    ReDim EntSimb(idx).Vert(EntSimb(idx).NumL * 2)
                    ' Coordinates are read only when the count matches exactly, 3 + 4*NumL;
                    ' otherwise the symbol is still added, with all vertices at (0, 0).
                    If nfield = EntSimb(idx).NumL * 4 + 3 Then
                        For myI = 1 To EntSimb(idx).NumL * 2
                            ' Vertex myI reads X from field 2*myI+1 and Y from field 2*myI+2; with
                            ' NumL 1, vertex 1 uses fields 3 and 4 and vertex 2 uses fields 5 and
                            ' 6.
                            EntSimb(idx).Vert(myI).X = CSng(Val(StrEstr(myI * 2 - 1 + 2)))
                            EntSimb(idx).Vert(myI).Y = CSng(Val(StrEstr(myI * 2 + 2)))
                        Next myI
                    End If
                End If

            End While
        End Using
        ' Selecting index 0 raises SelectedIndexChanged, which loads that symbol into the drawing.
        AggiornaListaSimboli()
        If ListSimboli.Items.Count > 0 Then ListSimboli.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Rewrites simbpto.user in the same layout CaricaSimboli reads, skipping deleted symbols, so
    ''' array positions of entries may change on the next load while ids stay fixed.
    ''' </summary>
    Private Sub SalvaListaSimboli()
        ' Graziosa routine di salvataggio dei simboli 
        Dim myStr As String, i As Int16, a As Int16
        Const DefSepell As String = Chr(1)

        'Verifico esistenza file utente
        If File.Exists(ThpResDir & "\simbpto.user") Then File.Delete(ThpResDir & "\simbpto.user")

        Using sw As New StreamWriter(ThpResDir & "\simbpto.user", False, System.Text.Encoding.Default)
            For i = 1 To EntSimb.GetUpperBound(0)
                ' Symbols with an empty name are the deleted ones and are left out of the file.
                If EntSimb(i).Nome <> "" Then
                    myStr = EntSimb(i).id.ToString.Trim & DefSepell & EntSimb(i).Nome & DefSepell & EntSimb(i).NumL.ToString.Trim & DefSepell
                    For a = 1 To EntSimb(i).NumL * 2
                        ' A culture decimal comma becomes a dot so that Val can read the value
                        ' back.
                        myStr = myStr & EntSimb(i).Vert(a).X.ToString.Trim.Replace(",", ".") & DefSepell & EntSimb(i).Vert(a).Y.ToString.Trim.Replace(",", ".") & DefSepell
                    Next a
                    sw.WriteLine(myStr)
                End If
            Next i
        End Using
    End Sub

    ''' <summary>
    ''' Builds a new symbol from the live segments of the drawing under the name typed in
    ''' TxtNomeSimb, appends it with a fresh id, and selects it in the list.
    ''' </summary>
    Private Sub AggiungiSimbolo()
        ' gestione dell'aggiunta di un nuovo simbolo 
        If EntDis.GetUpperBound(0) = 0 Then Exit Sub
        ' An empty drawing, meaning only slot 0, adds nothing.
        Dim NomeSimb As String
        Dim i As Int16, Ip As Int16

        NomeSimb = TxtNomeSimb.Text.Trim
        ' NomeValido may rewrite NomeSimb through its ByRef parameter; id 0 matches no existing
        ' symbol, so any duplicate name is refused.
        If NomeValido(NomeSimb, 0) = False Then Exit Sub

        Ip = EntSimb.GetUpperBound(0) + 1
        ReDim Preserve EntSimb(Ip)
        EntSimb(Ip).Nome = NomeSimb
        ' Smallest id not used by a non-deleted symbol.
        EntSimb(Ip).id = idLibero()
        ' Sized for every entity first, then trimmed to the vertices actually copied, because
        ' deleted slots are skipped.
        ReDim EntSimb(Ip).Vert(EntDis.GetUpperBound(0) * 2)
        Dim id As Int16 = 0
        For i = 1 To EntDis.GetUpperBound(0)
            If EntDis(i).Tipo = 1 Then
                'in questa versione considera solo i segmenti
                id = id + 1
                EntSimb(Ip).Vert(id).X = EntDis(i).p.X
                EntSimb(Ip).Vert(id).Y = EntDis(i).p.Y
                id = id + 1
                EntSimb(Ip).Vert(id).X = EntDis(i).a.X
                EntSimb(Ip).Vert(id).Y = EntDis(i).a.Y
            End If
        Next
        ' With 3 entities of which one is deleted, id ends at 4, so Vert keeps indexes 0 to 4 and
        ' NumL becomes 2.
        ReDim Preserve EntSimb(Ip).Vert(id)

        EntSimb(Ip).NumL = CType(id / 2, Int16)
        AggiornaListaSimboli()
        ' The list follows array order, so the new symbol is the last item; selecting it reloads
        ' the drawing from the saved vertices and drops deleted slots.
        If ListSimboli.Items.Count > 0 Then ListSimboli.SelectedIndex = ListSimboli.Items.Count - 1

        ' valorizzo variabile salva dopo aver pulito tutto 
        Salva = True

        MessageBox.Show(AppShared.MsgLoader.GetMsg(50058) & " " & NomeSimb & " " & AppShared.MsgLoader.GetMsg(50059), AppShared.MsgLoader.GetMsg(50060), MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Replaces the symbol selected in the list with the current drawing and name after
    ''' confirmation, keeping the id of the symbol last loaded.
    ''' </summary>
    Private Sub ModificaSimbolo()
        Dim Ip As Int16 = IdxSimboloByNome(ListSimboli.Text)
        Dim i As Int16, Id As Int16, NomeSimb As String

        If Ip = -1 Then Exit Sub

        If MessageBox.Show(AppShared.MsgLoader.GetMsg(50061) & " " & EntSimb(Ip).Nome & " " & AppShared.MsgLoader.GetMsg(11146), AppShared.MsgLoader.GetMsg(50062), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            NomeSimb = TxtNomeSimb.Text.Trim
            ' Excluding idSimbAttivo from the duplicate check lets the symbol keep its own name,
            ' compared without regard to case.
            If NomeValido(NomeSimb, idSimbAttivo) = False Then Exit Sub

            EntSimb(Ip).Nome = NomeSimb
            ' The id comes from the last loaded symbol, not from the list entry Ip.
            EntSimb(Ip).id = idSimbAttivo

            ReDim EntSimb(Ip).Vert(EntDis.GetUpperBound(0) * 2)
            Id = 0
            For i = 1 To EntDis.GetUpperBound(0)
                If EntDis(i).Tipo = 1 Then
                    'in questa versione considera solo i segmenti
                    Id = Id + 1
                    EntSimb(Ip).Vert(Id).X = EntDis(i).p.X
                    EntSimb(Ip).Vert(Id).Y = EntDis(i).p.Y
                    Id = Id + 1
                    EntSimb(Ip).Vert(Id).X = EntDis(i).a.X
                    EntSimb(Ip).Vert(Id).Y = EntDis(i).a.Y
                End If
            Next
            ReDim Preserve EntSimb(Ip).Vert(Id)

            EntSimb(Ip).NumL = CType(Id / 2, Int16)
            AggiornaListaSimboli()

            ' The list is rebuilt, so the item is found again by its possibly new name and
            ' reselected, which reloads it into the drawing.
            For i = 1 To ListSimboli.Items.Count
                If ListSimboli.Items.Item(i - 1).ToString = EntSimb(Ip).Nome Then ListSimboli.SelectedIndex = i - 1 : Exit For
            Next
            ' valorizzo variabile salva dopo aver pulito tutto 
            Salva = True
        End If
    End Sub


    ''' <summary>
    ''' Replaces the drawing with the symbol's segments, pairing Vert(2i-1) with Vert(2i), and
    ''' records its name and id for a later modify.
    ''' </summary>
    Private Sub LeggiSimbolo(ByVal idx As Int16)
        ' gestisce la visualizzazione del simbolo nella finestra principale
        Dim i As Int16
        ' The old drawing is discarded without an undo snapshot.
        ReDim EntDis(EntSimb(idx).NumL)
        For i = 1 To EntSimb(idx).NumL
            EntDis(i).Tipo = 1
            EntDis(i).p = EntSimb(idx).Vert(i * 2 - 1)
            EntDis(i).a = EntSimb(idx).Vert(i * 2)
        Next i
        TxtNomeSimb.Text = EntSimb(idx).Nome
        ' ModificaSimbolo and its duplicate-name check rely on this id.
        idSimbAttivo = EntSimb(idx).id
        DisegnaGrafica(BufferGraphicPic)

    End Sub

    ''' <summary>
    ''' Accepts names of 1 to 30 characters that no other symbol already uses, ignoring case; square
    ''' brackets become parentheses and the localized text 650 becomes "Var.", and the cleaned name
    ''' is written back through Nome.
    ''' </summary>
    Private Function NomeValido(ByRef Nome As String, ByVal idSimb As Int16) As Boolean
        ' An empty name is refused without any message.
        If Nome.Length = 0 Then Return False
        If Nome.Length > 30 Then
            MessageBox.Show(AppShared.MsgLoader.GetMsg(11147), AppShared.MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        Else
            ' pulisco il nome togliendo tutti i caratteri cui non e' consentito dare valori
            Nome = Nome.Replace("]", ")").Replace("[", "(").Replace(AppShared.MsgLoader.GetMsg(650), "Var.")
            ' cerco eventuale simbolo gia in uso
            Dim i As Int16
            ' Deleted symbols have an empty name, which a non-empty name can never match.
            For i = 1 To EntSimb.GetUpperBound(0)
                ' A symbol whose id equals idSimb is the one being edited, so it is allowed to
                ' keep the same name.
                If EntSimb(i).Nome.ToLower = Nome.ToLower And EntSimb(i).id <> idSimb Then
                    MessageBox.Show(AppShared.MsgLoader.GetMsg(11148), AppShared.MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            Next i
            Return True
        End If
    End Function

    ' Gestione degli id e indici
    Private Function idLibero() As Int16
        ' l'id e' fisso mentre gli idx cambiano con la modifica della lista
        ' cerca l'id libero dei simboli : ossia i numeri
        Dim IdTmp As Int32, i As Int16
        ' Counts up from 1 and restarts the scan whenever the candidate is taken by a live symbol;
        ' with ids {1, 2, 4} the result is 3.
        IdTmp = 0
Fine:
        IdTmp = IdTmp + 1
        For i = 1 To EntSimb.GetUpperBound(0)
            If EntSimb(i).Nome <> "" Then
                ' Ids of deleted symbols are free again.
                If EntSimb(i).id = IdTmp Then GoTo Fine
            End If
        Next i
        ' The result is capped at 32700 so that it fits in the Int16 id field.
        If IdTmp < 32700 Then
            idLibero = IdTmp
        Else
            idLibero = 32700
        End If
    End Function

    ''' <summary>
    ''' Lists live symbols in array order; the add, modify and delete routines rely on this order
    ''' when reselecting an item.
    ''' </summary>
    Private Sub AggiornaListaSimboli()
        ' routine che riempie i combo relativi all'utilizzo di tutti i punti
        Dim i As Int16
        ' aggiorna combo lista punti
        ListSimboli.Items.Clear()
        For i = 1 To EntSimb.GetUpperBound(0)
            If EntSimb(i).Nome <> "" Then ListSimboli.Items.Add(EntSimb(i).Nome)
        Next
    End Sub

    ''' <summary>
    ''' Returns the array index of the first symbol whose name matches exactly, case included, or -1
    ''' if none.
    ''' </summary>
    Private Function IdxSimboloByNome(ByVal Nome As String) As Int16
        Dim i As Int16
        For i = 1 To EntSimb.GetUpperBound(0)
            If EntSimb(i).Nome = Nome Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Deletes the selected symbol after confirmation; the deletion reaches the file only when the
    ''' editor is closed with BtnClose.
    ''' </summary>
    Private Sub CancellaSimbolo()
        Dim Ip As Int16 = IdxSimboloByNome(ListSimboli.Text)
        If Ip = -1 Then Exit Sub
        If MessageBox.Show(AppShared.MsgLoader.GetMsg(50063) & " " & EntSimb(Ip).Nome & " ? " & AppShared.MsgLoader.GetMsg(50000), AppShared.MsgLoader.GetMsg(50064), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' Soft delete: clearing the name hides the entry from the list and the file and frees
            ' its id for idLibero.
            EntSimb(Ip).Nome = ""
            AggiornaListaSimboli()
            ' valorizzo variabile salva dopo aver pulito tutto 
            If ListSimboli.Items.Count > 0 Then ListSimboli.SelectedIndex = 0
            Salva = True
        End If

    End Sub

    ''' <summary>
    ''' Replaces the drawing with the segments read from a Chr(1)-separated drawing file, keeping
    ''' only those whose ends both lie inside -0.5..0.5.
    ''' </summary>
    Private Sub ImportaFileTHP(ByVal FileTHP As String)
        ' riparte da capo quindi prepara la procedura del file undo qualora si tratti di un 
        ' editor grafico.
        Dim sr As New StreamReader(FileTHP, System.Text.Encoding.Default)
        ' The current drawing is saved to undo first, so the import can be undone.
        ReindirFileUndo()
        MemUndo.Write(Convert.ToInt16(1))
        MemEntDis()
        Dim myStr As String, numCampi As Int16, sezModello As Int16
        Dim apriDichad As Int16, NumTratti As Int32, tmpTratto As Tratto
        Do While Not sr.EndOfStream
            myStr = sr.ReadLine
            numCampi = estrai(Chr(1), myStr)
            ' A line with one field is a section header: "[entcad]" opens the geometry section,
            ' and any other header closes it.
            If numCampi = 1 Then
                Select Case StrEstr(0)
                    Case "[entcad]"
                        sezModello = 3    ' sezione file definizioni geometriche
                        apriDichad = 0
                        NumTratti = 0
                    Case Else
                        sezModello = 0    ' nessun gruppo
                        apriDichad = 0
                        NumTratti = 0
                End Select
            ElseIf numCampi > 1 Then
                If sezModello = 3 Then
                    ' Inside the section, "dm" sizes EntDis to its second field and enables entity
                    ' reading; "eob" trims EntDis to the segments actually kept and closes the
                    ' section.
                    If StrEstr(0) = "dm" Then
                        ReDim EntDis(Val(StrEstr(1)))
                        apriDichad = 1  ' apre il flag di lettura ora posso iniziare 
                    ElseIf StrEstr(0) = "eob" Then
                        ' ha chiuso un modello: dimensiono tutte le entita' in max e chiudo
                        ReDim Preserve EntDis(NumTratti)
                        ' After the section is closed, later multi-field lines are ignored until a
                        ' new "[entcad]" header appears.
                        sezModello = 0  ' nessuna sezione aperta selezionabile al momento
                    Else
                        If apriDichad = 1 Then
                            ' in lettura decodificatori
                            Try
                                ' Inside the section, every line after "dm" other than "eob" must
                                ' be an "ec" record; anything else aborts the import with error
                                ' (2).
                                If StrEstr(0) = "ec" Then ' estrai le  entita traccia)
                                    If Convert.ToInt16(StrEstr(1)) = 1 Then
                                        ' tratto: seleziono solo le entita traccia e le copio
                                        tmpTratto.Tipo = 1
                                        ' Only records whose second field is 1 and whose twelfth
                                        ' field is 2 are read; others are skipped without error.
                                        If CInt(Val(StrEstr(11))) = 2 Then
                                            ' The coordinates sit on the lines that follow the
                                            ' record: the 4th and 5th hold p.X and p.Y, the 7th
                                            ' and 8th hold a.X and a.Y, and a 9th line is consumed
                                            ' and discarded.
                                            myStr = sr.ReadLine
                                            myStr = sr.ReadLine
                                            myStr = sr.ReadLine
                                            myStr = sr.ReadLine
                                            tmpTratto.p.X = Val(myStr)
                                            myStr = sr.ReadLine
                                            tmpTratto.p.Y = Val(myStr)
                                            myStr = sr.ReadLine
                                            myStr = sr.ReadLine
                                            tmpTratto.a.X = Val(myStr)
                                            myStr = sr.ReadLine
                                            tmpTratto.a.Y = Val(myStr)
                                            myStr = sr.ReadLine
                                            ' controllo coordinate appartenenza
                                            If tmpTratto.p.X >= -0.5 And tmpTratto.p.X <= 0.5 And _
                                                tmpTratto.p.Y >= -0.5 And tmpTratto.p.Y <= 0.5 And _
                                                tmpTratto.a.X >= -0.5 And tmpTratto.a.X <= 0.5 And _
                                                tmpTratto.a.Y >= -0.5 And tmpTratto.a.Y <= 0.5 Then
                                                ' Kept segments are packed from index 1; more of
                                                ' them than the "dm" size makes the assignment fail
                                                ' and end in error (5).
                                                NumTratti = NumTratti + 1
                                                EntDis(NumTratti) = tmpTratto
                                            End If
                                        End If
                                    End If
                                Else
                                    ' Each abort closes the reader and returns without redrawing,
                                    ' leaving EntDis as far as it was filled.
                                    MessageBox.Show(AppShared.MsgLoader.GetMsg(50002) & " (2)", AppShared.MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    sr.Close()
                                    sr.Dispose()
                                    Exit Sub
                                End If
                            Catch ex As Exception
                                ' Any conversion or index failure while reading a record, such as
                                ' a missing twelfth field, ends here as error (5).
                                MessageBox.Show(AppShared.MsgLoader.GetMsg(50002) & " (5)", AppShared.MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                sr.Close()
                                sr.Dispose()
                                Exit Sub
                            End Try
                        Else ' ho letto pagine errate da thopo non vengono richieste al momento : visualizzo messaggio
                            ' Multi-field lines inside the section before any "dm" record abort
                            ' with error (3).
                            MessageBox.Show(AppShared.MsgLoader.GetMsg(50002) & " (3)", AppShared.MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            sr.Close()
                            sr.Dispose()
                            Exit Sub
                        End If
                    End If
                End If
            End If
        Loop
        sr.Close()
        sr.Dispose()
        ' A file without an "[entcad]" section leaves the drawing unchanged and only redraws it.
        DisegnaGrafica(BufferGraphicPic)
    End Sub

    ''' <summary>
    ''' Sets every caption and tooltip from the localized message table; it runs at load time before
    ''' the form is resized.
    ''' </summary>
    Private Sub ApplicaMessaggi()
        LblIstruz.Text = AppShared.MsgLoader.GetMsg(50020)
        BtnLinea.ToolTipText = AppShared.MsgLoader.GetMsg(50011)
        BtnCancella.ToolTipText = AppShared.MsgLoader.GetMsg(50012)
        BtnCancTutto.ToolTipText = AppShared.MsgLoader.GetMsg(50013)
        BtnUndo.ToolTipText = AppShared.MsgLoader.GetMsg(50014)
        BtnGrid.ToolTipText = AppShared.MsgLoader.GetMsg(50015)
        BtnSnap1.ToolTipText = AppShared.MsgLoader.GetMsg(50016)
        BtnSnap2.ToolTipText = AppShared.MsgLoader.GetMsg(50017)
        BtnSnap3.ToolTipText = AppShared.MsgLoader.GetMsg(50018)
        BtnSnap4.ToolTipText = AppShared.MsgLoader.GetMsg(50019)
        Label1.Text = AppShared.MsgLoader.GetMsg(50065)
        BtnAgg.Text = AppShared.MsgLoader.GetMsg(50066)
        BtnModif.Text = AppShared.MsgLoader.GetMsg(50067)
        BtnCanc.Text = AppShared.MsgLoader.GetMsg(50068)
        Label2.Text = AppShared.MsgLoader.GetMsg(50069)
        Label3.Text = AppShared.MsgLoader.GetMsg(50070)
        BtnAnnulla.Text = AppShared.MsgLoader.GetMsg(11015)
        BtnClose.Text = AppShared.MsgLoader.GetMsg(50010)
        BtnImpTHP.Text = AppShared.MsgLoader.GetMsg(50003)
        Me.Text = AppShared.MsgLoader.GetMsg(50071)
    End Sub

End Class
