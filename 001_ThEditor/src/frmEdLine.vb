Imports System.IO
Imports AppShared
Public Class frmEdLine

#Region "Dichiarazioni"
    ''' <summary>
    ''' Slot 0 of EntDis is never used. Tipo 0 marks a deleted segment whose slot is kept.
    ''' </summary>
    Private Structure Tratto
        Dim Tipo As Short       'Se 0 è stato cancellato altrimenti: 1.Segmento
        Dim p As PointF         'Punto iniziale
        Dim a As PointF         'Punto finale
    End Structure
    ''' <summary>
    ''' Vert is 1-based: segment k runs from Vert(2k-1) to Vert(2k), so it holds NumL*2 points.
    ''' TipoRacc is the index in ListTipoRacc.
    ''' </summary>
    Private Structure TipoLinea
        Dim id As Short         'identificatore  >= 0
        Dim Nome As String      'Nome del tipo di simbolo (fino 20 carat).
        Dim NumL As Short       'Numero di linee
        Dim Vert() As PointF    ' Vertici di definizione del simbolo
        Dim TipoRacc As Short
    End Structure
    Public Property ThpTempDir As String    'Directory di lavoro di DRASANEX
    Public Property ThpResDir As String     '    “   delle risorse     “
    Public Property Annulla As Boolean      ' Se TRUE l'applicazione è stata annullata
    'Definizioni per memorizzare e leggere i files di Undo
    Dim MemUndo As BinaryWriter             ' Dichiarazione oggetto per la scrittura dei file binari
    Dim ReadUndo As BinaryReader            ' Dichiarazione oggetto per la lettura dei file binari
    '     Dichiarazione della grafica
    Dim BufferBitmapPic As Bitmap           'Per memorizzare gli oggetti di disegno
    Dim BufferGraphicPic As Graphics        'Per la grafica degli oggetti
    Dim BufferBitmapTemp As Bitmap          'Per visualizzare il movimento
    Dim BufferGraphicTemp As Graphics       'Per la grafica di visualizzazione
    '   Dimensionamento
    Dim EntDis() As Tratto                  'Array contenente le entità in disegno
    Dim EntSimb() As TipoLinea              'Array contenente le definizioni dei simboli
    Dim idSimbAttivo As Short               'Identificatore della definizione del simbolo attivo
    '   Altre variabili
    Dim FinX As Short                       ' Contiene la larghezza dello schermo grafico originale
    Dim FinY As Short                       ' Contiene l'altezza dello schermo
    Const FattScreen As Short = 500         '  Fattore di ingrandimento
    Const Teta As Single = 0.0001           'Variabile per determinare un angolo minimo
    ''' <summary>
    ''' Indexes 1..4 also serve as the snap codes in ValTipoSnap and DisegnaSimboloSnap.
    ''' </summary>
    Dim Osnap(0 To 4) As Boolean            'Tipi di oggetto da selezionare : (1) Estremi , (2) punto medio , (3) intersezione, (4) perp
    Dim SnapOggetto As Boolean              ' Impostato TRUE se bisogna disegnare il simbolo di osnap
    Dim ValTipoSnap As Short                'Diversa da 0 se vi e` Snap, impostata nella SBDDisegnaSimboloSnap.
    Dim MaxX, MaxY, MinX, MinY As Single    'Offset del sistema di riferimento (Possibilità di traslare la vista)
    Dim StriCmd As String                   'Testo che viene inviato come comando
    Dim VarCmdP As String                   'Testo del comando
    Dim VarCmdS As Short                    'Numero di sequenza del comando
    Dim P1Click As PointF                   'Punto di (Left )
    Dim P2Click As PointF                   '   “   “  ( “   )
    Dim StrEstr() As String                 'Stringhe estratte da una riga di testo
    Dim Salva As Boolean                    ' Inizializzato a TRUE quando si ha un modifiche nella lista dei tipi linea.
#End Region


#Region "Gestione eventi form"
    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        '   Objects initialization
        Me.PicCAD.BackColor = Color.Black
        Me.BufferBitmapPic = New Bitmap(Me.PicCAD.Size.Width, Me.PicCAD.Size.Height, Me.PicCAD.CreateGraphics())
        Me.BufferGraphicPic = Graphics.FromImage(Me.BufferBitmapPic)
        ' The permanent buffer uses speed settings; RefreshScreen gives the temp buffer default
        ' quality.
        Call SetGDIPerformance(Me.BufferGraphicPic, 0)
        Me.BufferGraphicPic.Clear(Me.PicCAD.BackColor)

        Me.BufferBitmapTemp = New Bitmap(Me.PicCAD.Size.Width, Me.PicCAD.Size.Height, Me.PicCAD.CreateGraphics())

        If Me.BufferBitmapPic IsNot Nothing Then Me.BufferGraphicPic.DrawImage(Me.BufferBitmapPic, 0, 0)

        ReDim Me.EntDis(0)
        ReDim Me.EntSimb(0)

        ' PicCAD is 501 pixels wide and high, so FinX and FinY are 500 and real 0..1 spans pixels
        ' 0..500.
        Me.FinX = Me.PicCAD.Width - 1
        Me.FinY = Me.PicCAD.Height - 1

        Me.MaxX = 1
        Me.MaxY = 0.5!
        Me.MinX = 0
        Me.MinY = -0.5!

        ' Caricamento dei tipi di raccordo
        Me.ListTipoRacc.Items.Add(
                MsgLoader.GetMsg(50036))
        Me.ListTipoRacc.Items.Add(
                MsgLoader.GetMsg(50037))
        Me.ListTipoRacc.Items.Add(
                MsgLoader.GetMsg(50038))
        Me.ListTipoRacc.Items.Add(
                MsgLoader.GetMsg(50039))

        Me.Salva = False
    End Sub

    Private Sub PicCAD_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicCAD.MouseDown
        '	Memorizza coordinate schermo
        Dim P1Clickt As PointF
        ' Non usa la Switch perchè la sintassi Switch , Case ecc.. crea delle piccole
        ' differenze di tempo , se cosi non erano notabili col CASE, qua lo sono ....
        ' informazioni prese dai test effettuati su programma VB.
        If e.Button.ToString = "Left" Then  ' se è premuto il tasto sinistro del mouse
            P1Clickt.X = e.X
            P1Clickt.Y = e.Y

            ' Press Left
            If Me.BtnGrid.Checked = True Then
                Call SnapToGrid(P1Clickt.X, P1Clickt.Y)
            End If

            ' Val accepts only "." as decimal separator, so the locale comma from ToString is
            ' replaced before building "x,y". The comma between the two numbers is then the only
            ' one, e.g. "0.25,0.1".
            Me.StriCmd = ScreenToRealX(P1Clickt.X).ToString.Replace(",", ".") & "," _
                    & ScreenToRealY(P1Clickt.Y).ToString.Replace(",", ".")

            If Me.VarCmdP <> "" AndAlso Me.VarCmdS > 0 Then
                Call InviaComando(Me.StriCmd)
            Else

            End If
        End If

    End Sub

    Private Sub PicCAD_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicCAD.MouseMove

        If RefreshScreen() = True Then

            Dim PenTeST As Pen
            PenTeST = New Pen(Brushes.White)

            Dim cdsout As PointF
            Dim CoordReal As PointF
            Dim Snap_i As Short

            cdsout.X = e.X
            cdsout.Y = e.Y


            ' SNAP DISEGNO
            If Me.BtnGrid.Checked = True Then
                Call SnapToGrid(cdsout.X, cdsout.Y)
            End If

            '  verifica ortogonalita
            CoordReal.X = ScreenToRealX(cdsout.X)
            CoordReal.Y = ScreenToRealY(cdsout.Y)

            ' Disegna linee di tracking
            Me.BufferGraphicTemp.DrawLine(Pens.Green, 0, cdsout.Y, Me.FinX, cdsout.Y)
            Me.BufferGraphicTemp.DrawLine(Pens.Red, cdsout.X, 0, cdsout.X, Me.FinY)

            Me.LblCoord.Text = CoordReal.X.ToString.Trim & " ; " & CoordReal.Y.ToString.Trim

            ' Selezione dell'entità sotto il puntatore
            Call SelezioneCAD(e.X, e.Y, Snap_i)

            ' Selection uses the raw mouse position, not the grid-snapped one.
            If Snap_i > 0 Then
                ' Disegni con tratteggio le entita selezionate
                Call EvidenziaDin(Snap_i)

                If Me.SnapOggetto = True Then
                    ' Aggancio all'oggetto selezionato
                    Call CoordByOsnap(CoordReal.X, CoordReal.Y, Snap_i,
                            CoordReal, Me.ValTipoSnap)

                    If Me.ValTipoSnap > 0 AndAlso Me.SiSimboloOsnap = True Then
                        ' Disegna il simbolo OSNAP
                        Call DisegnaSimboloSnap(ValTipoSnap, CoordReal.X, CoordReal.Y,
                                Me.BufferGraphicTemp)
                    End If
                Else
                    Me.ValTipoSnap = 0
                End If
            End If

            'disegna piano di lavoro
            If Me.VarCmdP = MsgLoader.GetMsg(24) AndAlso Me.VarCmdS = 2 Then
                ' The rubber-band line appears only while the line command waits for its second
                ' point.
                Me.BufferGraphicTemp.DrawLine(PenTeST, _
                        Me.RealToScreenX(Me.P1Click.X),
                        Me.RealToScreenY(Me.P1Click.Y),
                        Me.RealToScreenX(CoordReal.X),
                        Me.RealToScreenY(CoordReal.Y))
            End If

            PenTeST.Dispose()

            If Me.BufferBitmapTemp IsNot Nothing Then
                Using gTemp As Graphics = Me.PicCAD.CreateGraphics()
                    gTemp.DrawImage(Me.BufferBitmapTemp, 0, 0)
                End Using
            End If
        End If
    End Sub

    Private Sub RigaComando_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles RigaComando.KeyUp
        If e.KeyCode = Keys.Enter Then
            Dim vartmp As String

            vartmp = Me.RigaComando.Text.Trim

            If vartmp.Length > 0 Then
                Call InviaComando(vartmp)
                Me.RigaComando.Text = ""
            Else
            End If
        End If
    End Sub

    Private Sub frmEdLIne_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Call ApplicaMessaggi()

        Dim WBordo As Short = Me.Width - Me.ClientRectangle.Width
        Dim HBordo As Short = Me.Height - Me.ClientRectangle.Height

        ' The form is sized to end just past BtnClose, using its client position plus the border
        ' size.
        Me.Width = Me.BtnClose.Left + Me.BtnClose.Width + WBordo + 6
        Me.Height = Me.BtnClose.Top + Me.BtnClose.Height + HBordo + 3

        ' Removes every .tml left in the temp folder so undo cannot restore a drawing from another
        ' session. The new thedline1 with flag 0 becomes the bottom of the history.
        Call CancellaFileTemp()

        '   Inizializza i file di Undo
        MemUndo = New BinaryWriter(File.Open(Me.ThpTempDir & "\thedline1.tml", FileMode.Create))
        MemUndo.Write(Convert.ToInt16(0))   ' Indica che non ci sono entità memorizzate
        MemUndo.Close()

        Call CaricaTipiLinea()
    End Sub

    Private Sub FrmEdLIne_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        ' Disegna lo sfondo
        e.Graphics.FillRectangle(Brushes.Black, Me.PicCAD.Left - 3, Me.PicCAD.Top - 3,
                Me.PicCAD.Width + 6, Me.PicCAD.Height + 6)

        '   Disegna le barre laterali a sinistra e sopra il riquadro grafico
        e.Graphics.DrawImage(My.Resources.barra_sup_c, Me.PicCAD.Left, 0,
                Me.PicCAD.Width, Me.PicCAD.Top)
        e.Graphics.DrawImage(My.Resources.barra_lat, Me.PicCAD.Left - 20, Me.PicCAD.Top,
                20, Me.PicCAD.Height)
        '   Sfondo per i pulsanti
        e.Graphics.DrawImage(My.Resources.edit_line_64,
                Me.BtnClose.Left - 34, Me.BtnImpTHP.Top + Me.BtnImpTHP.Height + 60, 64, 64)
    End Sub

#End Region


#Region "Gestione pulsanti form"
    Private Sub BtnLinea_Click(sender As Object, e As System.EventArgs) Handles BtnLinea.Click
        Call InviaComando(MsgLoader.GetMsg(24))
    End Sub

    Private Sub BtnCancella_Click(sender As Object, e As System.EventArgs) Handles BtnCancella.Click
        Call InviaComando(MsgLoader.GetMsg(1104))
    End Sub

    Private Sub BtnCancTutto_Click(sender As Object, e As System.EventArgs) Handles BtnCancTutto.Click
        Call InviaComando(MsgLoader.GetMsg(11130))
    End Sub

    Private Sub BtnUndo_Click(sender As Object, e As System.EventArgs) Handles BtnUndo.Click
        Call InviaComando(MsgLoader.GetMsg(1998))
    End Sub

    Private Sub BtnGrid_Click(sender As Object, e As System.EventArgs) Handles BtnGrid.Click
        Call DisegnaGrafica(Me.BufferGraphicPic)
    End Sub

    Private Sub BtnSnap1_Click(sender As Object, e As System.EventArgs) Handles BtnSnap1.Click
        Call ImpostaOsnap()
    End Sub

    Private Sub BtnSnap2_Click(sender As Object, e As System.EventArgs) Handles BtnSnap2.Click
        Call ImpostaOsnap()
    End Sub

    Private Sub BtnSnap3_Click(sender As Object, e As System.EventArgs) Handles BtnSnap3.Click
        Call ImpostaOsnap()
    End Sub

    Private Sub BtnSnap4_Click(sender As Object, e As System.EventArgs) Handles BtnSnap4.Click
        Call ImpostaOsnap()
    End Sub

    'Pulsanti principali
    Private Sub BtnClose_Click(sender As Object, e As System.EventArgs) Handles BtnClose.Click
        ' The list file is rewritten on every confirm, whether or not Salva is set.
        Call SalvaListaLinee()

        '   Chiude il programma solo se dopo non è stato dato conferma
        Me.Annulla = False
        Me.Close()
    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As System.EventArgs) Handles BtnAnnulla.Click
        ' Confirmation is asked only when the list changed; answering No leaves the dialog open.
        If Me.Salva = True Then
            ' Chiede conferma dell'annullamento del programma , se l'utente risponde di
            ' non personalizza la finestra altrimenti annulla e chiude.
            If MessageBox.Show(MsgLoader.GetMsg(50040),
                    MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question
                    ) = Windows.Forms.DialogResult.No Then
                '   Non fa nulla e aggiorna standard pulsanti di default
            Else
                Me.Annulla = True
                Close()
            End If
        Else
            Me.Annulla = True
            Close()
        End If
        '
    End Sub

    'Pulsanti per tipi linea
    Private Sub ListSimboli_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ListSimboli.SelectedIndexChanged
        ' The lookup by name relies on names being unique, which NomeValido enforces.
        Dim Nome As String
        Nome = Me.ListSimboli.SelectedItem.ToString
        Call LeggiSimbolo(Me.IdxSimboloByNome(Nome))
    End Sub

    Private Sub BtnAgg_Click(sender As Object, e As System.EventArgs) Handles BtnAgg.Click
        Call AggiungiSimbolo()
    End Sub

    Private Sub BtnModif_Click(sender As Object, e As System.EventArgs) Handles BtnModif.Click
        Call ModificaSimbolo()
    End Sub

    Private Sub BtnCanc_Click(sender As Object, e As System.EventArgs) Handles BtnCanc.Click
        Call CancellaSimbolo()
    End Sub

    Private Sub BtnImpTHP_Click(sender As Object, e As System.EventArgs) Handles BtnImpTHP.Click
        ' Importa file in formato THP che deve essere ad una stestto formato
        ' della vista dei SIMBOLI DICHIARAZIONE

        Dim NomeFileTHP As String

        Dim openFileDialog1 As New OpenFileDialog
        openFileDialog1.FileName = ""
        openFileDialog1.Filter = MsgLoader.GetMsg(593) &
                " (*." & globalVariables_ThEditor.globalVariables.fileExtens & ")|*." & globalVariables_ThEditor.globalVariables.fileExtens
        openFileDialog1.FilterIndex = 0

        If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            NomeFileTHP = openFileDialog1.FileName
            Call ImportaFileTHP(NomeFileTHP)
        End If

        openFileDialog1.Dispose()
    End Sub
#End Region


#Region "Sottoprocedure e funzioni - LINEE"
    Private Sub SetGDIPerformance(ByRef BufferGraphic As Graphics, ByVal Qualita As Short)
        Select Case Qualita
            Case 0 'In formance max
                BufferGraphic.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixel
                BufferGraphic.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
                BufferGraphic.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
            Case 1 'Normali
                BufferGraphic.TextRenderingHint = Drawing.Text.TextRenderingHint.SystemDefault
                BufferGraphic.SmoothingMode = Drawing2D.SmoothingMode.Default
                BufferGraphic.CompositingQuality = Drawing2D.CompositingQuality.Default
        End Select

    End Sub
    Private Sub DisegnaGrafica(BufferGraphic As Graphics)

        '   Disegna griglia
        Dim Lx As Short
        Dim Ly As Short

        Dim Pen1 As Pen
        Pen1 = New Pen(Brushes.White)

        BufferGraphic.Clear(Me.PicCAD.BackColor)

        Pen1.Width = 1
        If Me.BtnGrid.Checked = True Then
            ' Draws 51 by 51 dots every 10 pixels, the same spacing SnapToGrid rounds to.
            For Lx = 0 To 500 Step 10
                For Ly = 0 To 500 Step 10
                    BufferGraphic.FillRectangle(Brushes.LightYellow, Lx, Ly, 1, 1)
                Next Ly
            Next Lx
        End If

        'Disegna le entità
        For Lx = 1 To Me.EntDis.GetUpperBound(0)
            ' Slot 0 is unused, and deleted slots (Tipo 0) are skipped.
            If Me.EntDis(Lx).Tipo = 1 Then      ' 1 = Tratto
                BufferGraphic.DrawLine(Pen1,
                        RealToScreenX(Me.EntDis(Lx).p.X), RealToScreenY(Me.EntDis(Lx).p.Y),
                        RealToScreenX(Me.EntDis(Lx).a.X), RealToScreenY(Me.EntDis(Lx).a.Y))
            End If
        Next Lx

        Pen1.Dispose()

        ' Visualizza il bitmap completato
        If Me.BufferBitmapPic IsNot Nothing Then
            Using gPic As Graphics = Me.PicCAD.CreateGraphics()
                gPic.DrawImage(Me.BufferBitmapPic, 0, 0)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Each call copies the finished drawing onto the temp bitmap, so cursor lines and snap marks
    ''' drawn there disappear on the next mouse move.
    ''' </summary>
    Private Function RefreshScreen() As Boolean
        Dim ErrExc As Exception
        Try
            If Me.BufferGraphicTemp IsNot Nothing Then Me.BufferGraphicTemp.Dispose()
            Me.BufferGraphicTemp = Graphics.FromImage(Me.BufferBitmapTemp)
            Call SetGDIPerformance(Me.BufferGraphicTemp, 1)
            Me.BufferGraphicTemp.DrawImage(Me.BufferBitmapPic, 0, 0)
            Return True
        Catch ErrExc
            Return False
        End Try

    End Function

    Private Sub SnapToGrid(ByRef X As Single, ByRef Y As Single)
        ' Rounds to the nearest multiple of 10 pixels, which is 0.02 real units: 14 gives 10 and
        ' 15 gives 20.
        X = Int((X + 5.0) / 10.0) * 10.0
        Y = Int((Y + 5.0) / 10.0) * 10.0
    End Sub

    ''' <summary>
    ''' Real units map to pixels at 500 per unit. With MinX 0 and MinY -0.5 the view covers X 0..1
    ''' and Y -0.5..0.5. For example, real (0.5, 0) maps to pixel (250, 250) when FinY is 500.
    ''' </summary>
    Private Function RealToScreenX(ByVal CoordX As Single) As Single
        'Ritorna coordinate pixel
        Return CoordX * FattScreen - Me.MinX * FattScreen
    End Function

    ''' <summary>
    ''' Screen Y is inverted: real Y 0.5 gives pixel 0 and real Y -0.5 gives pixel 500.
    ''' </summary>
    Private Function RealToScreenY(ByVal CoordY As Single) As Single
        Return Me.FinY - (CoordY * FattScreen - Me.MinY * FattScreen)
    End Function

    Private Function ScreenToRealX(ByVal CoordX As Single) As Single
        Return ((CoordX + Me.MinX * FattScreen) / FattScreen)
    End Function

    ''' <summary>
    ''' Inverse of RealToScreenY: pixel 0 gives (500 - 250 - 0) / 500 = 0.5.
    ''' </summary>
    Private Function ScreenToRealY(ByVal CoordY As Single) As Single
        Return ((Me.FinY + Me.MinY * FattScreen) - CoordY) / FattScreen
    End Function

    Private Sub DisegnaLinea(StriCmd As String)

        Dim CoordImp As PointF
        Dim ValTipoSnap As Short

        If Me.EstraiCordinate(StriCmd, CoordImp, ValTipoSnap) = True Then

            ' VarCmdS 1 waits for the first point and 2 for the second.
            If Me.VarCmdS = 1 Then
                Me.P1Click = CoordImp
                Me.VarCmdS = 2
                Me.LblIstruz.Text = MsgLoader.GetMsg(11132)
            ElseIf Me.VarCmdS = 2 Then
                ' Points closer than Teta on both axes would make a zero-length segment. It is
                ' ignored and the command keeps waiting for the second point.
                If Not (
                        System.Math.Abs(Me.P1Click.X - CoordImp.X) < Teta And
                        System.Math.Abs(Me.P1Click.Y - CoordImp.Y) < Teta) Then

                    '   Aggiorna file Undo
                    Call ReindirFileUndo()
                    ' The snapshot is taken before EntDis changes, so thedline1 always holds the
                    ' state an undo returns to. Flag 1 means a snapshot follows; the 0 written on
                    ' load means there is nothing to restore.
                    MemUndo.Write(Convert.ToInt16(1))
                    Call MemEntDis()

                    '	Inserisce elemento
                    Dim NumEnt As Short
                    NumEnt = Me.EntDis.GetUpperBound(0) + 1

                    ReDim Preserve Me.EntDis(NumEnt)

                    Me.EntDis(NumEnt).Tipo = 1
                    Me.EntDis(NumEnt).p = Me.P1Click
                    Me.EntDis(NumEnt).a = CoordImp

                    ' Disegna il punto inserito
                    Call DisegnaGrafica(Me.BufferGraphicPic)
                    ' Back to step 1: the next segment starts from a new click, not from this end
                    ' point.
                    Me.VarCmdS = 1
                    Me.LblIstruz.Text = MsgLoader.GetMsg(11133)
                End If
            End If
        End If

    End Sub

    Private Sub CancellaDisegno(ByVal StriCmd As String)
        Dim CoordImp As PointF
        Dim Snap_y As Short
        Dim ValTipoSnap As Short

        If Me.EstraiCordinate(StriCmd, CoordImp, ValTipoSnap) = True Then

            ' Deletion only marks Tipo 0, so the indexes of other entities and of undo snapshots
            ' stay consistent. Drawing, selection and saving skip such slots.
            If Me.VarCmdS = 1 Then

                ' The real point is turned back into pixels because SelezioneCAD measures its
                ' tolerance in pixels.
                Call SelezioneCAD(RealToScreenX(CoordImp.X), RealToScreenY(CoordImp.Y), Snap_y)

                If Snap_y > 0 Then
                    ' Aggiorna file Undo
                    Call ReindirFileUndo()
                    MemUndo.Write(Convert.ToInt16(1))
                    Call MemEntDis()

                    'Memorizza tipo entità a 0 per indicare che è stata cancellata
                    Me.EntDis(Snap_y).Tipo = 0
                    ' Disegna il punto inserito
                    Call DisegnaGrafica(Me.BufferGraphicPic)
                End If
            End If
        End If
    End Sub

    Private Sub CancellaTutto()
        ' Aggiorna file Undo
        Call ReindirFileUndo()
        MemUndo.Write(Convert.ToInt16(1))
        Call MemEntDis()

        ' Slot 0 is never used, so an upper bound of 0 means an empty drawing.
        ReDim Me.EntDis(0)
        Call DisegnaGrafica(Me.BufferGraphicPic)
    End Sub
#End Region


#Region "Geometria"
    ''' <summary>
    ''' Commands are matched by their localized message text, so typed text must equal it exactly.
    ''' Any other text is taken as a coordinate for the active command, or refused when no command
    ''' is active.
    ''' </summary>
    Private Sub InviaComando(ByVal StriCmd As String)
        ' Invia la stringa Stricmd nella variabile globale "VarCmdP" dopo aver eseguito
        ' una serie di procedure preliminare
        '
        Select Case StriCmd
            '   COMANDO LINEA
            Case MsgLoader.GetMsg(24)
                '  Array Bidimensionale di punti P1 - P2
                Me.VarCmdP = StriCmd
                Me.LblIstruz.Text = MsgLoader.GetMsg(11133)
                Me.VarCmdS = 1

                '   COMANDO CANCELLA
            Case MsgLoader.GetMsg(1104)
                Me.VarCmdP = StriCmd
                Me.LblIstruz.Text = MsgLoader.GetMsg(11134)
                Me.VarCmdS = 1

                '   COMANDO UNDO
            Case MsgLoader.GetMsg(1998)
                Call AnnullaAzione()
                Call DisegnaGrafica(Me.BufferGraphicPic)

                'COMANDO CANCELLA TUTTO
            Case MsgLoader.GetMsg(11130)
                Call CancellaTutto()

            Case Else
                If Me.VarCmdS > 0 Then
                    Call CompletaComando(StriCmd)
                Else
                    MessageBox.Show(MsgLoader.GetMsg(11135),
                            MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
        End Select
    End Sub

    Private Sub CompletaComando(ByVal StriCmd As String)
        Select Case Me.VarCmdP
            Case MsgLoader.GetMsg(24)
                '   COMANDO LINEA
                Call DisegnaLinea(StriCmd)
            Case MsgLoader.GetMsg(1104)
                '   COMANDO CANCELLA
                Call CancellaDisegno(StriCmd)
        End Select
    End Sub

    Private Function EstraiCordinate(ByVal StriCmd As String, ByRef CoordImp As PointF, ByRef ValTipoSnap As Short) As Boolean

        ' Expects "x,y" with a comma, split at the first comma, and "." as decimal separator. Val
        ' returns 0 for text that is not a number.
        If StriCmd.IndexOf(",") < 0 Then Return False
        CoordImp.X = Val(StriCmd.Substring(0, StriCmd.IndexOf(",")))                          ' Coordinare X punto 1
        CoordImp.Y = Val(StriCmd.Substring(StriCmd.IndexOf(",") + 1))                         ' Coordinate Y punto 1

        ' Object snap is applied before the range check, so the snapped point is the one
        ' validated.
        Dim Snap_y As Short

        ' Inserisce Eventuale Punto di aggancio Figure
        If Me.SnapOggetto = True And (
                Me.SiSimboloOsnap = True) Then
            '   Aggancio all'oggetto
            Call CoordByOsnap(CoordImp.X, CoordImp.Y, Snap_y, CoordImp, ValTipoSnap)
        End If

        ' Verifica che siano compresi nei limiti
        If CoordImp.X < 0 Or CoordImp.X > 1 Then
            ' Valid input is X 0..1 and Y -0.5..0.5, the area shown by the 501-pixel box.
            MessageBox.Show(MsgLoader.GetMsg(11136),
                    MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        ElseIf CoordImp.Y < -0.5 Or CoordImp.Y > 0.5 Then
            MessageBox.Show(MsgLoader.GetMsg(50041),
                    MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub SelezioneCAD(ByVal cdsx As Single, ByVal cdsy As Single, ByRef Snap_i As Short)
        ' Seleziona l'entita più vicina al punto cds con una tolleranza di 6 pixel
        ' restituisce:  Snap_i  (entità da disegnare con tratteggio)
        ' Partendo da Snap_i" viene restituto quella che si trova più in basso
        '
        Snap_i = 0

        Dim i As Short              'Variabile contatore di entità
        Dim xpM, ypM As Double      'Coordinate di un punto calcolato
        Dim L As Double             'Lunghezza
        Dim Dx2, Dy2 As Double      'Incremento nel caso di traccia tratteggiata
        Dim seno, coseno As Double  'Dati calcolati
        Dim Az As Double            'Azimuth di disegno
        Dim La As Short = 6         'Pixel di tolleranza

        Dim yc1, yc2 As Double      'lato
        Dim xc1, xc2 As Double      'lato
        Dim Inc As Double           'Incremento di allontanamento dal punto iniziale

        ' Screen Y grows downward, so cdsy - La gives the larger real Y. yc1 >= yc2 and xc1 >= xc2
        ' bound a 12x12 pixel box.
        yc1 = Me.ScreenToRealY(cdsy - La)
        yc2 = Me.ScreenToRealY(cdsy + La)
        xc1 = Me.ScreenToRealX(cdsx + La)
        xc2 = Me.ScreenToRealX(cdsx - La)

        For i = 1 To Me.EntDis.GetUpperBound(0)
            Select Case Me.EntDis(i).Tipo
                Case 1 ' l'entità è una linea definita dal segmento p,a
                    Dx2 = Me.EntDis(i).a.X - Me.EntDis(i).p.X
                    Dy2 = Me.EntDis(i).a.Y - Me.EntDis(i).p.Y
                    ' Walks along the segment in steps of (2*6-1)/500 = 0.022 units, that is 11
                    ' pixels, just under the 12-pixel tolerance box. A sample therefore falls
                    ' inside the box whenever the segment crosses it. Half a step is added to L so
                    ' the far end is also tested.
                    L = System.Math.Sqrt(Dx2 * Dx2 + Dy2 * Dy2) + ((La * 2 - 1) / FattScreen / 2)
                    Call Azimut(Dx2, Dy2, Az)
                    seno = System.Math.Sin(Az)
                    coseno = System.Math.Cos(Az)
                    For Inc = 0 To L Step (La * 2 - 1) / FattScreen
                        xpM = Me.EntDis(i).p.X + Inc * seno
                        ypM = Me.EntDis(i).p.Y + Inc * coseno
                        If (ypM <= yc1 And ypM >= yc2 And xpM <= xc1 And xpM >= xc2) Then
                            ' Returns the lowest index hit, not the nearest; deleted slots (Tipo
                            ' 0) never match.
                            Snap_i = i
                            Exit Sub
                        End If
                    Next Inc

            End Select
        Next i
    End Sub

    Private Sub Azimut(ByVal dx As Double, ByVal dy As Double, ByRef az As Double)
        'Restituisce l'azimuth relativo ai due punti individuati da dx,dy

        If dy = 0 Then
            If dx > 0 Then
                az = System.Math.PI / 2
            End If
            If dx < 0 Then
                az = System.Math.PI * 3 / 2
            End If
            If dx = 0 Then az = 0 : Exit Sub
        Else
            ' Azimuth is measured from +Y toward +X, so callers use Sin for X and Cos for Y.
            ' Example: dx=1, dy=-1 gives Atan(-1) = -PI/4, plus PI = 3PI/4, with Sin 0.707 and Cos
            ' -0.707. The result lies in 0..2PI, and a zero-length segment gives 0.
            az = System.Math.Atan(dx / dy)

            If dy < 0 Then
                az = az + Math.PI
            End If

            If az < 0 Then
                az = az + Math.PI * 2
            End If
        End If

    End Sub

    ''' <summary>
    ''' A 3-pixel dotted line in the background colour over the white segment makes it look dashed.
    ''' It is drawn on the temp buffer, so it lasts one mouse move.
    ''' </summary>
    Private Sub EvidenziaDin(ByVal Snap_i As Short)
        ' Evidenzia entità selezionata dinamicamente
        Dim Pen1 As Pen

        Pen1 = New Pen(Me.PicCAD.BackColor)

        Pen1.Width = 3
        Pen1.DashStyle = Drawing2D.DashStyle.Dot

        Select Case Me.EntDis(Snap_i).Tipo

            Case 1 'Entita linea
                BufferGraphicTemp.DrawLine(Pen1,
                        Me.RealToScreenX(Me.EntDis(Snap_i).p.X),
                        Me.RealToScreenY(Me.EntDis(Snap_i).p.Y),
                        Me.RealToScreenX(Me.EntDis(Snap_i).a.X),
                        Me.RealToScreenY(Me.EntDis(Snap_i).a.Y))
        End Select

        Pen1.Dispose()
    End Sub

    ''' <summary>
    ''' St3 codes 1..4 equal the Osnap indexes and the cases of DisegnaSimboloSnap. ValTipoSnap is 0
    ''' when no candidate was found, and CSnap is then left untouched.
    ''' </summary>
    Private Sub CoordByOsnap(ByVal coordImpX As Single, ByVal coordImpY As Single,
            ByRef Snap_i As Integer, ByRef CSnap As PointF, ByRef ValTipoSnap As Short)
        ' Restituisce le coordinate agganciate ad un oggetto
        ' (Il valore carattere parte da 1 e non da zero, il valore 0 è interno)
        Dim D As Single
        Dim DMin As Single
        Dim deltaX, deltaY As Single
        Dim i As Short

        Dim P1Test(10) As PointF    'puntatore di schermo
        Dim Sx, Sy As Single

        Dim Xinters, Yinters As Single      ' Coord.punto intersezione

        Dim ParList As Short                'Conta tutti gli elementi e crea gli array dinamici
        Dim P3() As PointF                  'Array bidimensiionale memorizzante i punti Eventualmente Agganciabili ad un oggetto
        Dim En3() As Integer                'Entita' da cui ha origine il punto n3
        Dim St3() As Short                  'Tipo di punto n3

        ReDim P3(0)
        ReDim En3(0)
        ReDim St3(0)

        ValTipoSnap = 0

        P1Test(1).X = coordImpX
        P1Test(1).Y = coordImpY

        'Coordinate Schermo
        Sx = Me.RealToScreenX(coordImpX)
        Sy = Me.RealToScreenY(coordImpY)

        ' Seleziona l'entita piu' vicina se nelle vecinanze
        ' ho una linea o un arco

        ParList = 0     ' Inizializza il contatore

        ' Se siamo in grado di effettuare tutti i comandi disponibili siamo
        ' sicuri che ParList <> 0 se B.Lineaxxx ecc ecc.... altrimenti Vi è un
        ' errore, nelle coordinate.
        If Me.Osnap(1) = True Then 'Estremi Segmento
            ' A Snap_i already found by the caller is reused; only when it is 0 is the entity
            ' under the cursor searched again. All four modes follow this rule.
            If Snap_i = 0 Then
                Call SelezioneCAD(Sx, Sy, Snap_i)
            End If
            If Snap_i > 0 Then
                Select Case Me.EntDis(Snap_i).Tipo
                    Case 1 ' Segmento
                        ' P1Test(2).X and P1Test(3).X hold the cursor's distances to p and to a.
                        ' The nearer end is offered, and a wins on a tie.
                        P1Test(2).X = System.Math.Sqrt((P1Test(1).X - Me.EntDis(Snap_i).p.X) ^ 2 +
                                (P1Test(1).Y - Me.EntDis(Snap_i).p.Y) ^ 2)
                        P1Test(3).X = System.Math.Sqrt((P1Test(1).X - Me.EntDis(Snap_i).a.X) ^ 2 +
                                (P1Test(1).Y - Me.EntDis(Snap_i).a.Y) ^ 2)

                        ' Aggiornamento array osnap triadimensionale
                        If P1Test(2).X >= P1Test(3).X Then
                            ParList = ParList + 1

                            ReDim Preserve P3(ParList)
                            ReDim Preserve En3(ParList)
                            ReDim Preserve St3(ParList)

                            St3(ParList) = 1 ' Estremo segmento 
                            P3(ParList) = Me.EntDis(Snap_i).a
                            En3(ParList) = Snap_i
                        Else
                            ' Significa che Pt1 < Pt2
                            ParList = ParList + 1

                            ReDim Preserve P3(ParList)
                            ReDim Preserve En3(ParList)
                            ReDim Preserve St3(ParList)

                            St3(ParList) = 1 ' Estremo segmento 
                            P3(ParList) = Me.EntDis(Snap_i).p
                            En3(ParList) = Snap_i
                        End If
                End Select
            End If
        End If

        If Me.Osnap(2) = True Then
            '   Punto medio
            If Snap_i = 0 Then
                Call SelezioneCAD(Sx, Sy, Snap_i)
            End If
            If Snap_i > 0 Then
                Select Case Me.EntDis(Snap_i).Tipo
                    Case 1 ' Segmento
                        ParList = ParList + 1

                        ReDim Preserve P3(ParList)
                        ReDim Preserve En3(ParList)
                        ReDim Preserve St3(ParList)

                        St3(ParList) = 2 ' Punto medio segmento
                        P3(ParList).X = (Me.EntDis(Snap_i).p.X + Me.EntDis(Snap_i).a.X) / 2
                        P3(ParList).Y = (Me.EntDis(Snap_i).p.Y + Me.EntDis(Snap_i).a.Y) / 2

                        En3(ParList) = Snap_i
                End Select
            End If
        End If

        If Me.Osnap(3) = True Then
            ' intersezione
            If Snap_i = 0 Then
                Call SelezioneCAD(Sx, Sy, Snap_i)
            End If
            If Snap_i > 0 Then
                Dim Sel1temp As Integer
                Dim Sel2temp As Short
                Dim tmpS1t As Short

                'ESTRAE IL PRIMO ELEMENTO
                Sel1temp = Snap_i
                Snap_i = 0
                ' The first entity's Tipo is set to 0 only for the second SelezioneCAD, so the
                ' search skips it and finds a different entity under the cursor. Every branch
                ' below puts tmpS1t back; if it stayed 0 the entity would count as deleted.
                tmpS1t = Me.EntDis(Sel1temp).Tipo
                '   Disabilita il primo elemento perchè poi rientri nell'array di selezione
                Me.EntDis(Sel1temp).Tipo = 0

                'ESTRAE IL SECONDO ELEMENTO CHE SI TROVA CON IL MOUSE
                Call SelezioneCAD(Sx, Sy, Snap_i)
                If Snap_i > 0 Then
                    'ESTRAE IL SECONDO ELEMENTO CHE VIENE INDIVIDUATO
                    Sel2temp = Me.EntDis(Snap_i).Tipo

                    If tmpS1t = 1 And Sel2temp = 1 Then '   Linea , Linea

                        Call intersection(Me.EntDis(Snap_i).p.X, Me.EntDis(Snap_i).p.Y,
                                Me.EntDis(Snap_i).a.X, Me.EntDis(Snap_i).a.Y,
                                Me.EntDis(Sel1temp).p.X, Me.EntDis(Sel1temp).p.Y,
                                Me.EntDis(Sel1temp).a.X, Me.EntDis(Sel1temp).a.Y,
                                Xinters, Yinters)

                        ' intersection returns (0,0) for parallel lines, so any result exactly at
                        ' the origin is treated as no intersection. The lines are taken as
                        ' unbounded, so the point can lie beyond the ends of either segment.
                        If Xinters = 0 And Yinters = 0 Then
                            Me.EntDis(Sel1temp).Tipo = tmpS1t
                            Snap_i = 0
                        Else
                            Me.EntDis(Sel1temp).Tipo = tmpS1t

                            ParList = ParList + 1

                            ReDim Preserve P3(ParList)
                            ReDim Preserve En3(ParList)
                            ReDim Preserve St3(ParList)

                            'aggiungi punto inte. all'array di osnap
                            St3(ParList) = 3 ' Te' in tersezione
                            P3(ParList).X = Xinters
                            P3(ParList).Y = Yinters

                            En3(ParList) = Snap_i
                        End If
                    Else
                        Snap_i = 0                               'Vuole intersezioni perciò imposta questo parametrro  a zero 
                        Me.EntDis(Sel1temp).Tipo = tmpS1t
                    End If
                Else
                    Snap_i = 0
                    Me.EntDis(Sel1temp).Tipo = tmpS1t
                End If
            End If
        End If


        ' Perpendicular snapping needs a first point, so it works only in the second step of the
        ' line command. It projects P1Click, not the cursor, onto the entity; outside that step
        ' Snap_i is cleared.
        If Me.Osnap(4) = True Then
            '   PERPENDICOLARE
            If Me.OsnapAttivo = True Then

                If Snap_i = 0 Then
                    Call SelezioneCAD(Sx, Sy, Snap_i)
                End If
                If Snap_i > 0 Then
                    If Me.EntDis(Snap_i).Tipo = 1 Then
                        'proietta il punto iniziale
                        Call ProiectionPointOnLine(Me.EntDis(Snap_i).p.X, Me.EntDis(Snap_i).p.Y,
                                Me.EntDis(Snap_i).a.X, Me.EntDis(Snap_i).a.Y,
                                Me.P1Click.X, Me.P1Click.Y,
                                Xinters, Yinters)
                        ParList = ParList + 1

                        ReDim Preserve P3(ParList)
                        ReDim Preserve En3(ParList)
                        ReDim Preserve St3(ParList)

                        St3(ParList) = 4 ' Tipo Perpendicolare
                        P3(ParList).X = Xinters
                        P3(ParList).Y = Yinters
                        En3(ParList) = Snap_i

                    End If
                End If
            Else
                'Disattiva Interseption
                Xinters = 0 : Yinters = 0 : Snap_i = 0
            End If
        End If

        ' Verifica se esistono oggetti evidenziati
        If ParList = 0 Then
            ValTipoSnap = 0
        Else
            ' Candidates are compared by distance from the unsnapped cursor. With strict "<" a tie
            ' keeps the earlier candidate, in the order endpoint, midpoint, intersection,
            ' perpendicular.
            If ParList = 1 Then
                CSnap = P3(ParList)
                Snap_i = En3(ParList)
                ValTipoSnap = St3(ParList)
            Else
                ' Se vi è + di un Elemento Agganciabile restituisci quello + vicino
                CSnap = P3(1)
                Snap_i = En3(1)
                ValTipoSnap = St3(1)

                deltaX = P1Test(1).X - P3(1).X
                deltaY = P1Test(1).Y - P3(1).Y
                DMin = System.Math.Sqrt((deltaX * deltaX) + (deltaY * deltaY))
                For i = 2 To ParList
                    ' ricerca la più vicina
                    deltaX = P1Test(1).X - P3(i).X
                    deltaY = P1Test(1).Y - P3(i).Y
                    D = System.Math.Sqrt((deltaX * deltaX) + (deltaY * deltaY))
                    If D < DMin Then
                        CSnap = P3(i)
                        Snap_i = En3(i)
                        ValTipoSnap = St3(i)
                        DMin = D
                    End If
                Next i
            End If
        End If

        ' Rimuove gli array dalla memoria
        Erase P3
        Erase En3
        Erase St3
    End Sub


    Private Sub intersection(ByVal xp1 As Single, ByVal yp1 As Single,
             ByVal xp2 As Single, ByVal yp2 As Single,
             ByVal xp3 As Single, ByVal yp3 As Single,
             ByVal xp4 As Single, ByVal yp4 As Single,
             ByRef Xint As Single, ByRef Yint As Single)

        Dim denom As Single
        ' Cross product of the two direction vectors; below Teta (0.0001) the lines count as
        ' parallel. Example: (0,0)-(1,1) against (0,1)-(1,0) gives denom 2 and the crossing (0.5,
        ' 0.5).
        denom = (yp2 - yp1) * (xp4 - xp3) - (yp4 - yp3) * (xp2 - xp1)

        If System.Math.Abs(denom) < Teta Then
            Xint = 0 : Yint = 0
            ' " Trovate rette  parallele"
            Exit Sub
        Else
            Yint = ((yp2 - yp1) * (yp3 * xp4 - yp4 * xp3) - (yp4 - yp3) * (yp1 * xp2 - yp2 * xp1)) / denom
            Xint = ((xp2 - xp1) * (yp3 * xp4 - yp4 * xp3) - (xp4 - xp3) * (yp1 * xp2 - yp2 * xp1)) / denom
        End If
    End Sub

    Private Sub ProiectionPointOnLine(ByVal xp1 As Double, ByVal yp1 As Double,
            ByVal xp2 As Double, ByVal yp2 As Double,
            ByVal xpp As Double, ByVal ypp As Double,
            ByRef Xint As Double, ByRef Yint As Double)
        Dim Dx, DY, az As Double
        Dim xpt, ypt As Double

        Dx = xp2 - xp1
        DY = yp2 - yp1

        Call Azimut(Dx, DY, az)

        ' Turning the azimuth by 90 degrees gives the normal. A second point 100 units along it,
        ' far outside the 0..1 drawing, defines the perpendicular through the given point, and its
        ' crossing with the segment line is the foot.
        az = az + Math.PI / 2

        xpt = xpp + 100 * Math.Sin(az)
        ypt = ypp + 100 * Math.Cos(az)

        Call intersection(CSng(xp1), CSng(yp1), CSng(xp2), CSng(yp2), CSng(xpp), CSng(ypp), CSng(xpt), CSng(ypt), Xint, Yint)

    End Sub

    Private Function SiSimboloOsnap() As Boolean

        If Me.VarCmdP = MsgLoader.GetMsg(24) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function OsnapAttivo() As Boolean
        '
        If Me.VarCmdP = MsgLoader.GetMsg(24) And Me.VarCmdS = 2 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub DisegnaSimboloSnap(ByVal TipoSnap As Short, ByVal CurPosX As Single,
            ByVal CurPosY As Single, ByVal BufferGr As Graphics)
        ' Disegna il simbolo osnap
        Dim STR_DASH_Style As Drawing2D.DashStyle
        Dim Pen1 As Pen
        Dim newFont As Font = New System.Drawing.Font("Arial", 9)

        STR_DASH_Style = Drawing2D.DashStyle.Solid
        Pen1 = New Pen(System.Drawing.Color.Orange) ' Definisce l'oggetto Pen con colore arancione
        Pen1.Width = 2                              ' Imposta lo spessore del Pen a 2
        Pen1.DashStyle = STR_DASH_Style             ' Imposta lo stile continuo


        Select Case TipoSnap
            Case 1 ' Estremo segmento

                ' Marks are 12x12 pixels centred on the snap point, with the label 12 pixels to
                ' the right and 18 up.
                BufferGr.DrawRectangle(Pen1, CInt(Me.RealToScreenX(CurPosX)) - 6,
                        CInt(Me.RealToScreenY(CurPosY)) - 6, 12, 12)

                BufferGr.DrawString(MsgLoader.GetMsg(11137),
                        newFont, Brushes.Gray, Me.RealToScreenX(CurPosX) + 12,
                        Me.RealToScreenY(CurPosY) - 18)

            Case 2 '   Punto medio
                BufferGr.DrawLine(Pen1, Me.RealToScreenX(CurPosX),
                        CInt(Me.RealToScreenY(CurPosY)) - 6,
                        CInt(Me.RealToScreenX(CurPosX)) + 6,
                        CInt(Me.RealToScreenY(CurPosY)) + 6)
                BufferGr.DrawLine(Pen1,
                        CInt(Me.RealToScreenX(CurPosX)) + 6, CInt(Me.RealToScreenY(CurPosY)) + 6,
                        CInt(Me.RealToScreenX(CurPosX)) - 6, CInt(Me.RealToScreenY(CurPosY)) + 6)
                BufferGr.DrawLine(Pen1,
                        CInt(Me.RealToScreenX(CurPosX)) - 6, CInt(Me.RealToScreenY(CurPosY)) + 6,
                        Me.RealToScreenX(CurPosX), CInt(Me.RealToScreenY(CurPosY)) - 6)

                BufferGr.DrawString(MsgLoader.GetMsg(11138),
                        newFont, Brushes.Gray, Me.RealToScreenX(CurPosX) + 12,
                        Me.RealToScreenY(CurPosY) - 18)
            Case 3 '   Intersezione
                BufferGr.DrawLine(Pen1, CInt(Me.RealToScreenX(CurPosX)) - 6,
                        CInt(Me.RealToScreenY(CurPosY)) - 6,
                        CInt(Me.RealToScreenX(CurPosX)) + 6,
                        CInt(Me.RealToScreenY(CurPosY)) + 6)
                BufferGr.DrawLine(Pen1,
                        CInt(Me.RealToScreenX(CurPosX)) - 6, CInt(Me.RealToScreenY(CurPosY)) + 6,
                        CInt(Me.RealToScreenX(CurPosX)) + 6, CInt(Me.RealToScreenY(CurPosY)) - 6)

                BufferGr.DrawString(MsgLoader.GetMsg(11139),
                        newFont, Brushes.Gray, Me.RealToScreenX(CurPosX) + 12,
                        Me.RealToScreenY(CurPosY) - 18)
            Case 4 '   Tipo Perpendicolare
                BufferGr.DrawLine(Pen1, CInt(Me.RealToScreenX(CurPosX)) - 6,
                        CInt(Me.RealToScreenY(CurPosY)) - 6,
                        CInt(Me.RealToScreenX(CurPosX)) - 6,
                        CInt(Me.RealToScreenY(CurPosY)) + 6)
                BufferGr.DrawLine(Pen1,
                        CInt(Me.RealToScreenX(CurPosX)) - 6, CInt(Me.RealToScreenY(CurPosY)) + 6,
                        CInt(Me.RealToScreenX(CurPosX)) + 6, CInt(Me.RealToScreenY(CurPosY)) + 6)
                BufferGr.DrawLine(Pen1, CInt(Me.RealToScreenX(CurPosX)) - 6,
                        CInt(Me.RealToScreenY(CurPosY)),
                        CInt(Me.RealToScreenX(CurPosX)),
                        CInt(Me.RealToScreenY(CurPosY)))
                BufferGr.DrawLine(Pen1, CInt(Me.RealToScreenX(CurPosX)),
                        CInt(Me.RealToScreenY(CurPosY)),
                        CInt(Me.RealToScreenX(CurPosX)),
                        CInt(Me.RealToScreenY(CurPosY)) + 6)
                BufferGr.DrawString(MsgLoader.GetMsg(11140),
                        newFont, Brushes.Gray, Me.RealToScreenX(CurPosX) + 12,
                        Me.RealToScreenY(CurPosY) - 18)
        End Select
        newFont.Dispose()
        Pen1.Dispose()
    End Sub

    Private Sub ImpostaOsnap()
        If Me.BtnSnap1.Checked = True Then
            Me.Osnap(1) = True
        Else
            Me.Osnap(1) = False
        End If
        If Me.BtnSnap2.Checked = True Then
            Me.Osnap(2) = True
        Else
            Me.Osnap(2) = False
        End If
        If Me.BtnSnap3.Checked = True Then
            Me.Osnap(3) = True
        Else
            Me.Osnap(3) = False
        End If
        If Me.BtnSnap4.Checked = True Then
            Me.Osnap(4) = True
        Else
            Me.Osnap(4) = False
        End If

        ' SnapOggetto is the single switch callers check; it is true when any of the four modes is
        ' on. Osnap(0) is not used.
        If Me.Osnap(1) = False And Me.Osnap(2) = False And Me.Osnap(3) = False _
                    And Me.Osnap(4) = False Then
            Me.SnapOggetto = False
        Else
            Me.SnapOggetto = True
        End If
    End Sub
#End Region

#Region "Estrazione/importazione file"
    ''' <summary>
    ''' Split always returns at least one element, so a line without the delimiter gives a count of
    ''' 1; ImportaFileTHP uses that count to spot headers.
    ''' </summary>
    Private Function estrai(ByVal cr As String, ByVal StriTot As String) As Short
        ' Separa da StriTot delle sottostringhe delimitate dal carattere speciale  cr
        ' Nell'array StrEstr inserisce ogni singola sottostringa riconosciuta.
        '
        ' Applicabile ad oggetti TIPI LINEA e a tutti i formati che utilizzano il
        ' Delimitatore speciale Chr(1)
        '
        Dim Strcr(0) As String          'carattere delimitatore per l'estrazione
        Dim Stmp As Short             'parametri temporanei della sottostringa

        Strcr(0) = cr
        StrEstr = StriTot.Split(Strcr, StringSplitOptions.None)

        Try
            Stmp = StrEstr.GetUpperBound(0) + 1
        Catch ErrExc As Exception
            Stmp = 0
        End Try
        '
        Return Stmp
    End Function

    Private Sub CancellaFileTemp()
        ' Cerca i tutti i file delle linee
        Try
            Dim di As New IO.DirectoryInfo(Me.ThpTempDir)
            Dim aryFi As IO.FileInfo() = di.GetFiles("*.tml")
            Dim fi As IO.FileInfo
            For Each fi In aryFi
                File.Delete(fi.FullName)
            Next
        Catch ErrExc As Exception
            MessageBox.Show(ErrExc.Message & vbCrLf &
                    MsgLoader.GetMsg(466),
                    MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Shifts the undo history back by one level: thedline1..99 become thedline2..100, and an
    ''' existing thedline100 is overwritten, so at most 100 levels survive. A fresh thedline1.tml is
    ''' then left open in MemUndo. The caller must write the Int16 flag and then call MemEntDis,
    ''' which writes the snapshot and closes the writer.
    ''' </summary>
    Private Sub ReindirFileUndo()
        '   Questa funzione svolge la funzione di trovare 
        '   i files di undo e di spostarli di una posizione

        Dim Cnt As Short

        'Esegue il rinominamento solo se il file temporaneo esiste 
        For Cnt = 100 - 1 To 1 Step -1
            If File.Exists(Me.ThpTempDir & "\thedline" & Cnt.ToString.Trim & ".tml") Then
                If File.Exists(Me.ThpTempDir & "\thedline" & (Cnt + 1).ToString.Trim & ".tml") Then
                    File.Delete(Me.ThpTempDir & "\thedline" & (Cnt + 1).ToString.Trim & ".tml")
                End If
                File.Move(Me.ThpTempDir & "\thedline" & Cnt.ToString.Trim & ".tml",
                          Me.ThpTempDir & "\thedline" & (Cnt + 1).ToString.Trim & ".tml")
            End If
        Next Cnt
        ' Cancella il primo file di undo
        If File.Exists(Me.ThpTempDir & "\thedline1.tml") Then
            File.Delete(Me.ThpTempDir & "\thedline1.tml")
        End If

        Me.MemUndo = New BinaryWriter(File.Open(Me.ThpTempDir & "\thedline1.tml",
                FileMode.Create))
    End Sub

    ''' <summary>
    ''' Restores from thedline1, then OldUndoFile moves every older level down by one, so the next
    ''' undo reads the previous snapshot. With a flag of 0 the drawing is left as it is.
    ''' </summary>
    Private Sub AnnullaAzione()
        '   Questa funzione ha il compito di chiudere il file in scrittura e di aprirlo 
        '   in lettura e quindi di verificare se è presente azione undo
        '   Valori di RecIec : 0 -> se il file è costituito da 0 entità o se il file non
        '                           non esiste
        '                      1 -> se contiene almeno una azione

        MemUndo.Close()

        Dim RecIec As Short
        ' Controlla se contiene almeno un'azione.
        Try
            If File.Exists(Me.ThpTempDir & "\thedline1.tml") Then
                ReadUndo = New BinaryReader(File.Open(Me.ThpTempDir & "\thedline1.tml",
                        FileMode.Open))
                RecIec = ReadUndo.ReadInt16()
            Else
                RecIec = 0
            End If
        Catch ErrExc As Exception
            MessageBox.Show(ErrExc.Message & " ; " & MsgLoader.GetMsg(11141),
                    MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            RecIec = 0
        End Try

        '  Se il file contiene almeno un'azione allora annulla l'azione
        If RecIec = 1 Then
            '  UNDO AZIONE
            Call UndoAzione()
        End If
        ReadUndo.Close()

        '   Rinomina dei file
        Call OldUndoFile()
    End Sub

    ''' <summary>
    ''' Runs upward from 2, so each file moves into a slot that was just emptied. thedline1 is
    ''' replaced only when thedline2 exists; otherwise it stays and the next undo reads it again.
    ''' </summary>
    Private Sub OldUndoFile()
        '   Dato che si è fatto un undo i files successivi devono essere ridenominati
        Dim Cnt As Short

        For Cnt = 2 To 100
            If File.Exists(Me.ThpTempDir & "\thedline" & Cnt.ToString.Trim & ".tml") Then
                If File.Exists(Me.ThpTempDir & "\thedline" & (Cnt - 1).ToString.Trim & ".tml") Then
                    File.Delete(Me.ThpTempDir & "\thedline" & (Cnt - 1).ToString.Trim & ".tml")
                End If
                File.Move(Me.ThpTempDir & "\thedline" & Cnt.ToString.Trim & ".tml",
                          Me.ThpTempDir & "\thedline" & (Cnt - 1).ToString.Trim & ".tml")
            End If
        Next Cnt
    End Sub

    Private Sub UndoAzione()
        '   Questa funzione rilegge dal file di undo le entità memorizzate prima
        '   dell'ultima modifica in modo da poter ridisegnare la situazione precedente
        Dim i As Short         'varibile temporanea contatore
        Dim ElemUndo As Short  ' Numero di entità memorizzate


        ' Reads the count that follows the flag already consumed by AnnullaAzione. EntDis is
        ' rebuilt with slot 0 unused, as everywhere else.
        ElemUndo = ReadUndo.ReadInt16()

        ReDim Me.EntDis(ElemUndo)

        For i = 1 To ElemUndo
            Me.EntDis(i).Tipo = ReadUndo.ReadInt16()
            Me.EntDis(i).p.X = ReadUndo.ReadSingle()
            Me.EntDis(i).p.Y = ReadUndo.ReadSingle()
            Me.EntDis(i).a.X = ReadUndo.ReadSingle()
            Me.EntDis(i).a.Y = ReadUndo.ReadSingle()
        Next i

    End Sub

    ''' <summary>
    ''' After the flag comes an Int16 count equal to the upper bound of EntDis, then per slot an
    ''' Int16 Tipo and four Singles in the order p.X, p.Y, a.X, a.Y. Deleted slots with Tipo 0 are
    ''' stored too, so indexes survive an undo. UndoAzione must read the fields in exactly this
    ''' order.
    ''' </summary>
    Private Sub MemEntDis()
        ' Scrittura in formato binario  sul file undo della grafica vettoriale

        Dim CntTot As Short
        Dim cnt As Short

        CntTot = Me.EntDis.GetUpperBound(0)
        MemUndo.Write(CntTot)

        For cnt = 1 To Me.EntDis.GetUpperBound(0)
            MemUndo.Write(Me.EntDis(cnt).Tipo)
            MemUndo.Write(Me.EntDis(cnt).p.X)
            MemUndo.Write(Me.EntDis(cnt).p.Y)
            MemUndo.Write(Me.EntDis(cnt).a.X)
            MemUndo.Write(Me.EntDis(cnt).a.Y)
        Next cnt

        ' Closing here flushes the file, and it must be closed before ReindirFileUndo renames it
        ' or AnnullaAzione opens it for reading.
        MemUndo.Close()
    End Sub
#End Region


#Region "Gestione lista simboli"
    Private Sub CaricaTipiLinea()
        Dim Stmp As String          ' Variabile temporanea per estrarre la stringa
        Dim NumR As Integer         ' Variabili temporanee per la lettura delle sequenze di operazioni

        Dim RecL As Short           ' Numero di caratteri estratti dalla stringa
        Dim CntSimb As Short        'Contatore dei simboli

        If File.Exists(Me.ThpResDir & "\linepatt.txt") Then
            Using sr As StreamReader = New StreamReader(Me.ThpResDir & "\linepatt.txt", System.Text.Encoding.Default)
                Do While Not sr.EndOfStream
                    Stmp = sr.ReadLine()

                    'Scarica le informazioni
                    RecL = estrai(";", Stmp)
                    ' Only "p" lines are loaded; the fixed "s" lines are rewritten on every save.
                    ' A valid line is id;name;p;TipoRacc followed by four numbers per segment.
                    If RecL > 5 AndAlso Me.StrEstr(2).ToLower = "p" Then
                        '   ricarica la lista dei simboli aggiungendo il SIMB appena caricato
                        CntSimb = CntSimb + 1
                        'memorizza il numero del simbolo
                        ReDim Preserve Me.EntSimb(CntSimb)
                        Me.EntSimb(CntSimb).id = Convert.ToInt16(Me.StrEstr(0))
                        Me.EntSimb(CntSimb).Nome = StrEstr(1)
                        ' Example: one segment gives 8 fields, (8-4)/4 = 1 line, and Vert(1..2). A
                        ' count that does not fit, such as 9 fields rounding to 1, fails the check
                        ' below and leaves the vertices at 0.
                        Me.EntSimb(CntSimb).NumL = CType((RecL - 4) / 4, Short)
                        ReDim Me.EntSimb(CntSimb).Vert(Me.EntSimb(CntSimb).NumL * 2)
                        Me.EntSimb(CntSimb).TipoRacc = Convert.ToInt16(Me.StrEstr(3))
                        '
                        If RecL = Me.EntSimb(CntSimb).NumL * 4 + 4 Then
                            ' in questo caso la lettura sembra essere awenuta in modo corretto
                            For NumR = 1 To Me.EntSimb(CntSimb).NumL * 2
                                ' Vert(1) comes from fields 4 and 5, Vert(2) from fields 6 and 7,
                                ' and so on.
                                Me.EntSimb(CntSimb).Vert(NumR).X = Val(Me.StrEstr(NumR * 2 - 1 + 3))
                                Me.EntSimb(CntSimb).Vert(NumR).Y = Val(Me.StrEstr(NumR * 2 + 3))
                            Next NumR
                        Else
                            ' qualche errore, lettura non awenuta in modo corretto. Il simbolo possiede
                            ' un errore diverso a quello dei DDD.
                        End If
                    End If
                Loop
            End Using

            'aggiorna il combobox
            Call AggiornaListaSimboli()

            If Me.ListSimboli.Items.Count > 0 Then
                'seleziona il primo simbolo
                Me.ListSimboli.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Sub SalvaListaLinee()
        If File.Exists(Me.ThpResDir & "\linepatt.txt") Then
            File.Delete(Me.ThpResDir & "\linepatt.txt")
        End If

        ' Ids 0..11 are taken by the fixed patterns written first; idLibero starts user ids at 12.
        Using sw As StreamWriter = New StreamWriter(Me.ThpResDir & "\linepatt.txt", False, System.Text.Encoding.Default)
            '   Salva i DDD base
            sw.WriteLine("0;———————————————————;s;0;1")
            sw.WriteLine("1;— — — — — — — — — —;s;0;0.5;0.5")
            sw.WriteLine("2; —— —— —— —— —— —— ;s;0;1;0.5")
            sw.WriteLine("3;· · · · · · · · · ·;s;0;0.1;0.1")
            sw.WriteLine("4;— · — · — · — · — ·;s;0;0.5;0.2;0.1;0.2")
            sw.WriteLine("5;— ·· — ·· — ·· — ··;s;0;0.5;0.2;0.1;0.1;0.1;0.2")
            sw.WriteLine("6;·--·--·--·--·--·--·;s;0;0.1;0.2;0.4;0.2;0.4;0.2")
            sw.WriteLine("7;--··--··--··--··--·;s;0;0.4;0.2;0.4;0.2;0.1;0.2;0.1;0.2")
            sw.WriteLine("8;···-···-···-···-···;s;0;0.1;0.2;0.1;0.2;0.1;0.2;0.4;0.2")
            sw.WriteLine("9;···- -···- -···- - ;s;0;0.1;0.2;0.1;0.2;0.1;0.2;0.4;0.2;0.4;0.2")
            sw.WriteLine("10;—— — —— — —— — —— —;s;0;0.6;0.2;0.3;0.2")
            sw.WriteLine("11; —— — — —— — — ——  ;s;0;0.6;0.2;0.3;0.2;0.3;0.2")

            ' Inserisce i nuovi DDD in coda ai precedenti avendoli memorizzati
            ' in una struttura dati interna.
            Dim StriTot As String
            Dim i As Short, j As Short      'varibile temporanee 

            ' Entries with an empty name are deleted patterns, and they are dropped only here,
            ' when the file is rewritten.
            For i = 1 To Me.EntSimb.GetUpperBound(0)
                If Me.EntSimb(i).Nome <> "" Then
                    StriTot = Me.EntSimb(i).id.ToString.Trim & ";" _
                            & Me.EntSimb(i).Nome & ";p;" _
                            & Me.EntSimb(i).TipoRacc.ToString.Trim & ";"
                    ' "." is forced as decimal separator so that Val reads the numbers back on
                    ' load.
                    For j = 1 To Me.EntSimb(i).NumL * 2
                        ' inserisce i ddd
                        StriTot = StriTot & Me.EntSimb(i).Vert(j).X.ToString.Trim.Replace(",", ".") & ";" _
                                & Me.EntSimb(i).Vert(j).Y.ToString.Trim.Replace(",", ".") & ";"
                    Next j
                    ' Without the trailing ";" the field count is NumL*4+4, the value
                    ' CaricaTipiLinea checks.
                    If StriTot.EndsWith(";") = True Then  'Rimuove il carattere di punto e virgola
                        StriTot = StriTot.Substring(0, StriTot.Length - 1)
                    End If

                    sw.WriteLine(StriTot)
                End If
            Next i
        End Using
    End Sub

#End Region

#Region "Gestione dei simboli"
    ''' <summary>
    ''' Needs at least one entity slot. Deleted slots are skipped below, so a pattern can still end
    ''' up with NumL 0.
    ''' </summary>
    Private Sub AggiungiSimbolo()
        '   Aggiunge un simbolo vuoto se si ha un'anteprima del disegno
        Dim Str As String
        'Numero massimo di entità Lunghezza max simboo 20 caratteri
        If Me.EntDis.GetUpperBound(0) = 0 Then Exit Sub

        Str = Me.TxtNomeSimb.Text.Trim

        If Me.NomeValido(Str, 0) = True Then
            Dim CntT As Short, CntP As Short, NumE As Short

            'Aggiunge nuovo simbolo vuoto
            NumE = Me.EntSimb.GetUpperBound(0) + 1
            ReDim Preserve Me.EntSimb(NumE)
            '   Aggiunge nome e ID
            Me.EntSimb(NumE).Nome = Str
            Me.EntSimb(NumE).id = Me.idLibero
            ' SelectedIndex is the joint code, in the order the four entries were added in New.
            Me.EntSimb(NumE).TipoRacc = Me.ListTipoRacc.SelectedIndex

            ' alloca una quantita di vertici uguale a quella delle linee
            ReDim Me.EntSimb(NumE).Vert(Me.EntDis.GetUpperBound(0) * 2)

            'carica i punti nell'array Vert memorizzando entità per entità
            CntP = 0
            ' Vert is sized for every slot, then trimmed to the live segments. Index 0 stays
            ' unused, and segment k is Vert(2k-1) to Vert(2k).
            For CntT = 1 To Me.EntDis.GetUpperBound(0)
                If Me.EntDis(CntT).Tipo = 1 Then
                    CntP = CntP + 1
                    Me.EntSimb(NumE).Vert(CntP).X = Me.EntDis(CntT).p.X
                    Me.EntSimb(NumE).Vert(CntP).Y = Me.EntDis(CntT).p.Y

                    CntP = CntP + 1
                    Me.EntSimb(NumE).Vert(CntP).X = Me.EntDis(CntT).a.X
                    Me.EntSimb(NumE).Vert(CntP).Y = Me.EntDis(CntT).a.Y
                End If
            Next CntT
            ReDim Preserve Me.EntSimb(NumE).Vert(CntP)
            Me.EntSimb(NumE).NumL = CType(CntP / 2, Short)

            Call AggiornaListaSimboli()
            If Me.ListSimboli.Items.Count > 0 Then          'Seleziona l'ultimo aggiunto
                Me.ListSimboli.SelectedIndex = Me.ListSimboli.Items.Count - 1
            End If

            ' Segnala che la lista è stata modificata
            Me.Salva = True

            MessageBox.Show(MsgLoader.GetMsg(50042) & " " & Str &
                    " " & MsgLoader.GetMsg(11143),
                    MsgLoader.GetMsg(50043), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub ModificaSimbolo()

        ' Controlla che non sia la geometria del simbolo predefinito
        Dim IdxSimb As Short
        Dim Str As String

        ' sostituisce il simbolo nella struttura dati interna
        IdxSimb = Me.IdxSimboloByNome(Me.ListSimboli.Text)

        '  Chiede la conferma della modifica del simbolo
        If IdxSimb <> -1 Then
            If MessageBox.Show(MsgLoader.GetMsg(50044) & " " & Me.EntSimb(IdxSimb).Nome &
                    " " & MsgLoader.GetMsg(11146),
                    MsgLoader.GetMsg(50045), MessageBoxButtons.YesNo, MessageBoxIcon.Question
                    ) = Windows.Forms.DialogResult.Yes Then

                ' chiede la nuova modifica ottenendo o meno l'accettazione di modifica
                Str = Me.TxtNomeSimb.Text.Trim
                If Me.NomeValido(Str, Me.idSimbAttivo) = True Then
                    ' Assegna la modifica nella struttura dati interna
                    Me.EntSimb(IdxSimb).Nome = Str
                    ' The id comes from the pattern last shown by LeggiSimbolo, which is also the
                    ' id NomeValido excludes from the duplicate check.
                    Me.EntSimb(IdxSimb).id = Me.idSimbAttivo
                    ' Assegna il codice di raccordo
                    Me.EntSimb(IdxSimb).TipoRacc = Me.ListTipoRacc.SelectedIndex

                    ' Assegna di nuovo i punti
                    Dim CntP As Short, CntT As Short

                    ReDim Me.EntSimb(IdxSimb).Vert(Me.EntDis.GetUpperBound(0) * 2)
                    CntP = 0
                    For CntT = 1 To Me.EntDis.GetUpperBound(0)
                        If Me.EntDis(CntT).Tipo = 1 Then
                            CntP = CntP + 1
                            Me.EntSimb(IdxSimb).Vert(CntP).X = Me.EntDis(CntT).p.X
                            Me.EntSimb(IdxSimb).Vert(CntP).Y = Me.EntDis(CntT).p.Y

                            CntP = CntP + 1
                            Me.EntSimb(IdxSimb).Vert(CntP).X = Me.EntDis(CntT).a.X
                            Me.EntSimb(IdxSimb).Vert(CntP).Y = Me.EntDis(CntT).a.Y
                        End If
                    Next CntT
                    ReDim Preserve Me.EntSimb(IdxSimb).Vert(CntP)
                    Me.EntSimb(IdxSimb).NumL = CType(CntP / 2, Short)

                    'aggiorna il combo
                    Call AggiornaListaSimboli()
                    ' AggiornaListaSimboli clears the combo, so the edited pattern is searched by
                    ' name and selected again.
                    For CntT = 1 To Me.ListSimboli.Items.Count
                        If Me.ListSimboli.Items(CntT - 1).ToString = Me.EntSimb(IdxSimb).Nome Then
                            '   Seleziona il simbolo perchè evento non attivato con seleted Index
                            ' cambiato
                            Me.ListSimboli.SelectedIndex = CntT - 1
                            Exit For
                        End If
                    Next CntT

                    ' Segnala che la lista è stata modificata
                    Me.Salva = True
                End If
            Else
                ' Annulla comando
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the drawing with the pattern's segments without writing an undo snapshot.
    ''' </summary>
    Private Sub LeggiSimbolo(ByVal idx As Short)
        ' Se è indicato un simbolo valido lo carica in memoria e quindi lo analizza 
        Dim CntT As Short       ' Contatore temporaneo

        '   Alloca lo spazio
        ReDim Me.EntDis(Me.EntSimb(idx).NumL)

        '   Carica i punti
        For CntT = 1 To Me.EntSimb(idx).NumL
            Me.EntDis(CntT).Tipo = 1
            Me.EntDis(CntT).p = Me.EntSimb(idx).Vert(CntT * 2 - 1)
            Me.EntDis(CntT).a = Me.EntSimb(idx).Vert(CntT * 2)
        Next CntT

        ' Aggiorna il nome del simbolo
        Me.TxtNomeSimb.Text = Me.EntSimb(idx).Nome

        ' Aggiorna il raccordo
        If Me.EntSimb(idx).TipoRacc <= 3 Then
            ' ListTipoRacc holds only codes 0..3; any other stored value shows as 0.
            Me.ListTipoRacc.SelectedIndex = Me.EntSimb(idx).TipoRacc
        Else
            Me.ListTipoRacc.SelectedIndex = 0
        End If

        Me.idSimbAttivo = Me.EntSimb(idx).id

        ' Aggiorna la grafica
        DisegnaGrafica(Me.BufferGraphicPic)
    End Sub

    ''' <summary>
    ''' Nome is ByRef, so callers store the name after separators are replaced; ";" is the field
    ''' separator of linepatt.txt. Length is checked before the replacement, which keeps the length.
    ''' Duplicates are compared case-insensitively, skipping the pattern with id idSimb so a pattern
    ''' can keep its own name.
    ''' </summary>
    Private Function NomeValido(ByRef Nome As String, ByVal idSimb As Short) As Boolean
        ' Verifica la lunghezza del nome e che non sia già usato da un altro simbolo
        Dim Cnt As Short

        If Nome.Length > 20 Then
            MessageBox.Show(MsgLoader.GetMsg(50046),
                    MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        Else
            ' Sostituisce i caratteri usati come separatori
            Nome = Nome.Replace(",", "_").Replace(";", "_").Replace(".", "_")

            For Cnt = 1 To Me.EntSimb.GetUpperBound(0)
                If Me.EntSimb(Cnt).Nome.ToLower = Nome.ToLower And Not (Me.EntSimb(Cnt).id = idSimb) Then
                    MessageBox.Show(MsgLoader.GetMsg(11148),
                            MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            Next Cnt

            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns the first id from 12 upward that no live pattern uses, capped at 32700 to stay
    ''' within Short.
    ''' </summary>
    Private Function idLibero() As Short
        ' Restituisce il primo identificatore non utilizzato dopo quelli dei tipi base
        Dim IdTmp As Integer = 11
        Dim Cnt As Short
        Dim Occupato As Boolean

        Do
            IdTmp = IdTmp + 1
            Occupato = False
            For Cnt = 1 To Me.EntSimb.GetUpperBound(0)
                If Me.EntSimb(Cnt).Nome <> "" AndAlso Me.EntSimb(Cnt).id = IdTmp Then
                    Occupato = True
                    Exit For
                End If
            Next Cnt
        Loop While Occupato

        If IdTmp < 32700 Then
            Return CShort(IdTmp)
        Else
            Return 32700
        End If
    End Function

    Private Sub AggiornaListaSimboli()
        ' Ricarica il combo con i nomi dei simboli non cancellati
        Dim Cnt As Short

        Me.ListSimboli.Items.Clear()
        For Cnt = 1 To Me.EntSimb.GetUpperBound(0)
            If Me.EntSimb(Cnt).Nome <> "" Then
                Me.ListSimboli.Items.Add(Me.EntSimb(Cnt).Nome)
            End If
        Next Cnt
    End Sub

    Private Function IdxSimboloByNome(ByVal Nome As String) As Short
        ' Restituisce l'indice del simbolo con il nome indicato, -1 se non trovato
        Dim Cnt As Short

        For Cnt = 1 To Me.EntSimb.GetUpperBound(0)
            If Me.EntSimb(Cnt).Nome = Nome Then
                Return Cnt
            End If
        Next Cnt

        Return -1
    End Function

    Private Sub CancellaSimbolo()
        ' Visualizza il messaggio di annullamento per permettere all'utente
        ' di vedere meglio il simbolo che sta per cancellare.
        Dim idxS As Short

        ' chiedi la conferma della cancellazione
        idxS = Me.IdxSimboloByNome(Me.ListSimboli.Text)
        '
        If idxS <> -1 Then
            If MessageBox.Show(MsgLoader.GetMsg(50047) & " " & Me.EntSimb(idxS).Nome & " ? " & MsgLoader.GetMsg(50000),
                    MsgLoader.GetMsg(50048), MessageBoxButtons.YesNo, MessageBoxIcon.Question
                    ) = Windows.Forms.DialogResult.Yes Then

                ' Cancella , aggiorna la lista
                Me.EntSimb(idxS).Nome = ""
                Call AggiornaListaSimboli()
                If Me.ListSimboli.Items.Count > 0 Then
                    Me.ListSimboli.SelectedIndex = 0
                End If

                ' Segnala che la lista è stata modificata
                Me.Salva = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' An undo snapshot is written before reading, so the import can be undone.
    ''' </summary>
    Private Sub ImportaFileTHP(FileTHP As String)

        Dim stmp As String
        Dim RecIEC As Short
        Dim tmpT As Short
        Dim CntE As Short   'Indica che è stata allocata la memoria delle entità
        Dim NumE As Integer
        Dim tmpEntDis As Tratto ' dichiarazione della struttura entita

        Dim sr As StreamReader
        sr = New StreamReader(FileTHP, System.Text.Encoding.Default)

        ' Aggiorna il file di Undo
        Call ReindirFileUndo()
        Me.MemUndo.Write(Convert.ToInt16(1))
        Call Me.MemEntDis()

        RecIEC = 0
        CntE = 0

        Do While Not sr.EndOfStream()
            stmp = sr.ReadLine()
            ' Fields are separated by Chr(1). A single-field line is a section header: only
            ' "[entcad]" enables entity reading, and any other header ends it.
            tmpT = estrai(Chr(1), stmp)

            If tmpT = 1 Then
                Select Case Me.StrEstr(0)
                    Case "[entcad]"
                        RecIEC = 3
                        CntE = 0
                        NumE = 0
                    Case Else
                        RecIEC = 0
                        CntE = 0
                        NumE = 0
                End Select
            ElseIf tmpT > 1 Then
                If RecIEC = 3 Then   ' Sta trattando le entità del disegno
                    Select Case Me.StrEstr(0)
                        ' "dm" sizes EntDis to the declared count, and "eob" trims it to NumE, the
                        ' segments actually kept.
                        Case "dm"    'allocazione delle memoria per conoscere il
                            '	      numero delle entità da leggere
                            ReDim Me.EntDis(Val(Me.StrEstr(1)))
                            CntE = 1
                        Case "eob"   'fine definizione delle entità
                            'ELIMINA LO SPAZIO NON UTILIZZATO NELL'ARRAY

                            ReDim Preserve Me.EntDis(NumE)
                            RecIEC = 0
                        Case Else
                            If CntE = 1 Then
                                Try
                                    Select Case Me.StrEstr(0)
                                        Case "ec"
                                            If Convert.ToInt16(Me.StrEstr(1)) = 1 Then
                                                tmpEntDis.Tipo = 1 ' TIPO SEGMENTO

                                                ' Only "ec" records of type 1 with field 11 equal to
                                                ' 2 are read. Their coordinates come from a fixed
                                                ' run of following lines read by position, so the
                                                ' number of ReadLine calls must match the file
                                                ' layout.
                                                If CInt(Val(Me.StrEstr(11))) = 2 Then
                                                    ' Carica le coordinate che devono essere registrate in 
                                                    ' un punto del simbolo solo se presenti coordinate 
                                                    '   Carica le informazioni e passa alla riga seguente
                                                    stmp = sr.ReadLine()
                                                    stmp = sr.ReadLine()
                                                    stmp = sr.ReadLine()
                                                    stmp = sr.ReadLine()

                                                    '   Aggiorna coordinata e passa alla riga successiva....
                                                    tmpEntDis.p.X = Val(stmp)
                                                    stmp = sr.ReadLine()
                                                    tmpEntDis.p.Y = Val(stmp)

                                                    stmp = sr.ReadLine()
                                                    stmp = sr.ReadLine()
                                                    tmpEntDis.a.X = Val(stmp)
                                                    stmp = sr.ReadLine()
                                                    tmpEntDis.a.Y = Val(stmp)

                                                    stmp = sr.ReadLine()

                                                    ' Controlla che i punti siano contenuti all'interno del 
                                                    ' quadrato delimitato da le coordinate 1,1 . Se non si dovesse
                                                    ' verificare questa posiziona allora l'entità non deve essere caricata
                                                    If tmpEntDis.p.X >= 0 And tmpEntDis.p.X <= 1 And
                                                            tmpEntDis.p.Y >= 0 And tmpEntDis.p.Y <= 1 And
                                                            tmpEntDis.a.X >= 0 And tmpEntDis.a.X <= 1 And
                                                            tmpEntDis.a.Y >= 0 And tmpEntDis.a.Y <= 1 Then
                                                        ' Only segments with both ends inside 0..1 on both
                                                        ' axes are kept; others are skipped without a
                                                        ' message.
                                                        NumE = NumE + 1

                                                        Me.EntDis(NumE) = tmpEntDis
                                                    End If
                                                End If
                                            End If
                                        ' Any other record inside the entity section stops the
                                        ' import. The suffixes tell which check failed: (2)
                                        ' unknown record, (3) record before "dm", (5) read error
                                        ' such as a missing field or more records than declared.
                                        ' EntDis keeps what was read so far and is not redrawn.
                                        Case Else
                                            ' Gestione dell'errore
                                            MessageBox.Show(MsgLoader.GetMsg(50002) & " (2)",
                                                    MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            sr.Close()
                                            sr.Dispose()
                                            Exit Sub
                                    End Select
                                Catch ErrExc As Exception
                                    '   Gestione dell'errore
                                    MessageBox.Show(MsgLoader.GetMsg(50002) & " (5)",
                                            MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    sr.Close()
                                    sr.Dispose()
                                    Exit Sub ' Conclude il tutto
                                End Try
                            Else
                                '   Gestione dell'errore
                                MessageBox.Show(MsgLoader.GetMsg(50002) & " (3)",
                                        MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                sr.Close()
                                sr.Dispose()
                                Exit Sub
                            End If
                    End Select
                End If
            End If
        Loop


        sr.Close()
        sr.Dispose()

        Call DisegnaGrafica(Me.BufferGraphicPic)

    End Sub

    Private Sub ApplicaMessaggi()
        Me.BtnImpTHP.Text = MsgLoader.GetMsg(50003)
        Me.Label3.Text = MsgLoader.GetMsg(50049)
        Me.BtnAnnulla.Text = MsgLoader.GetMsg(11015)
        Me.Label2.Text = MsgLoader.GetMsg(50050)
        Me.BtnCanc.Text = MsgLoader.GetMsg(50051)
        Me.BtnModif.Text = MsgLoader.GetMsg(50052)
        Me.BtnAgg.Text = MsgLoader.GetMsg(50053)
        Me.Label1.Text = MsgLoader.GetMsg(50054)
        Me.BtnClose.Text = MsgLoader.GetMsg(50010)

        Me.BtnLinea.ToolTipText = MsgLoader.GetMsg(50011)
        Me.BtnCancella.ToolTipText = MsgLoader.GetMsg(50012)
        Me.BtnCancTutto.ToolTipText = MsgLoader.GetMsg(50013)
        Me.BtnUndo.ToolTipText = MsgLoader.GetMsg(50014)

        Me.BtnGrid.ToolTipText = MsgLoader.GetMsg(50015)
        Me.BtnSnap1.ToolTipText = MsgLoader.GetMsg(50016)
        Me.BtnSnap2.ToolTipText = MsgLoader.GetMsg(50017)
        Me.BtnSnap3.ToolTipText = MsgLoader.GetMsg(50018)
        Me.BtnSnap4.ToolTipText = MsgLoader.GetMsg(50019)

        Me.LblIstruz.Text = MsgLoader.GetMsg(50020)

        Me.Label4.Text = MsgLoader.GetMsg(50055)

        Me.Text = MsgLoader.GetMsg(50056)
    End Sub

#End Region

End Class
