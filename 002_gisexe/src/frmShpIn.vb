' Lets the user pick shapefiles, shows them as layers on a MapWinGIS map, and copies the
' polylines, polygons and points whose centre lies inside the visible map window into public
' arrays. Opening files fills HandleLayers and NumShp, then rebuilds the layer list, whose check
' boxes switch layer visibility through the same 1-based handles. Import reads only visible
' layers, scales coordinates by the chosen unit factor and fills the entity and point arrays from
' index 1, then closes the form. The exit button closes it with NumEnt set to -1 instead. A stop
' button sets a flag that the import loop checks after each DoEvents call.
Imports MapWinGIS
Public Class frmShpIn

#Region "Prorietà pubbliche e variabili private"
    ''' <summary>
    ''' Count of imported entities: entity n (from 1) has its vertex count, kind and layer index in
    ''' NumPointsEnt(n), TypeEnt(n) and ArrayLayer(n). It is set to 0 on cancel or error and to -1
    ''' by the exit button.
    ''' </summary>
    Property NumEnt() As Integer
    ''' <summary>
    ''' Running total of points written to ArrayPointX/Y/Z from index 1. The points of entity n
    ''' follow those of entity n-1 with no separator, so a reader walks them using NumPointsEnt.
    ''' </summary>
    Public NumPoint As Integer
    ''' <summary>
    ''' Entity kind set during import: 1 polyline, 2 polygon, 5 point.
    ''' </summary>
    Public TypeEnt() As Short
    Public NumPointsEnt() As Integer
    Public ArrayPointX() As Double
    Public ArrayPointY() As Double
    Public ArrayPointZ() As Double
    ''' <summary>
    ''' Layer index (1..NumShp, not the map handle) each entity came from; it also indexes
    ''' NomeLayer.
    ''' </summary>
    Public ArrayLayer() As Integer
    ''' <summary>
    ''' Layer names by layer index, with spaces, pipes and dots turned into underscores.
    ''' </summary>
    Public NomeLayer() As String

    ''' <summary>
    ''' 1-based: slot n holds the map handle of the nth file added to the map and matches ListLayer
    ''' row n-1; slot 0 is never used.
    ''' </summary>
    Private HandleLayers() As Integer
    ''' <summary>
    ''' Set by the stop button and read in the import loop. It is reset to False whether the user
    ''' confirms the stop or not.
    ''' </summary>
    Private AnnullaImp As Boolean
    ''' <summary>
    ''' Number of layers on the map, which is also the highest slot used in HandleLayers.
    ''' </summary>
    Private NumShp As Short
    ''' <summary>
    ''' True while CostruisciLayer fills the list, so the ItemChecked events raised by setting
    ''' Checked do not change layer visibility.
    ''' </summary>
    Private LoadLayer As Boolean
#End Region

#Region "Sub e Function private"
    ''' <summary>
    ''' Adds the files chosen in a multi-select dialog to the map as layers. If layers are already
    ''' loaded, the user must confirm first: declining returns with nothing changed, while accepting
    ''' clears the map, the handles and the list, so the new files start again at slot 1.
    ''' </summary>
    Private Sub ApriFileShape()
        ' Apertura file shapefile

        If NumShp > 0 Then
            If MessageBox.Show(MsgLoader.GetMsg(15768), MsgLoader.GetMsg(15769), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Map.RemoveAllLayers()
                NumShp = 0
                HandleLayers = Nothing
                ListLayer.Items.Clear()
                Map.SendMouseMove = False
                LblFile.Text = ""
                LblCoord.Text = ""
            Else
                Return
            End If
        End If

        Dim ComboTyp As String = "Shape Files (*.shp)|*.shp"
        Dim filestr As String
        Dim ShpFile() As MapWinGIS.Shapefile
        Dim i As Short

        Using dialog As New OpenFileDialog
            With dialog
                .Filter = ComboTyp
                .FileName = ""
                .FilterIndex = 15
                .Multiselect = True

                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Cursor.Current = Cursors.WaitCursor

                    Try
                        ' NumShp is 0 here, so HandleLayers gets one slot per chosen file plus the
                        ' unused slot 0. For example, 3 files give indices 0..3.
                        ReDim Preserve HandleLayers(.FileNames.Count)
                        ReDim ShpFile(.FileNames.Count)

                        For i = 0 To .FileNames.Count - 1
                            filestr = .FileNames(i)
                            'open shapefile 
                            NumShp += 1
                            ShpFile(NumShp) = New MapWinGIS.Shapefile
                            ShpFile(NumShp).Open(filestr)
                            ' AddLayer returns the new layer's handle, and True adds the layer as
                            ' visible. That handle is the key every later map call uses for this
                            ' file.
                            HandleLayers(NumShp) = Map.AddLayer(ShpFile(NumShp), True)

                            ' -1 means the layer was not added; the message is shown, the file's
                            ' slot is given back to the next file and the loop goes on.
                            If HandleLayers(NumShp) = -1 Then
                                NumShp -= 1
                                MessageBox.Show(MsgLoader.GetMsg(15770), MsgLoader.GetMsg(15771), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                LblFile.Text = ""
                                LblCoord.Text = ""
                                Map.SendMouseMove = False
                            Else
                                LblFile.Text = filestr
                                Map.SendMouseMove = True
                            End If
                        Next

                        ' Trims both arrays to the layers actually added. For example, 3 files
                        ' with one refused leave NumShp at 2 and an upper bound of 2.
                        ReDim Preserve HandleLayers(NumShp)
                        ReDim Preserve ShpFile(NumShp)
                    Catch ex As Exception
                        ' Any exception drops every layer, including the files already added in
                        ' this pass, and resets the count and handles.
                        MessageBox.Show(MsgLoader.GetMsg(15770), MsgLoader.GetMsg(15771), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        LblFile.Text = ""
                        LblCoord.Text = ""
                        Map.RemoveAllLayers()
                        Map.SendMouseMove = False
                        NumShp = 0
                        HandleLayers = Nothing
                    End Try

                End If
            End With

            'Costruisce la lista dei Layer
            Call CostruisciLayer()

            Cursor.Current = Cursors.Default
        End Using

    End Sub
    ''' <summary>
    ''' Reads every visible layer and keeps only shapes whose centre lies inside the current map
    ''' view. Each polyline or polygon part and each point becomes one entity, and its vertices are
    ''' appended to the point arrays scaled by the unit factor. On success the form closes. A
    ''' confirmed stop or an exception clears the arrays and counters and re-enables the controls,
    ''' leaving the form open.
    ''' </summary>
    Private Sub ImportaFileShape()
        Dim NumPart As Integer
        Dim k, NumVert, IndShape, EndVert, i As Integer
        Dim NumShape As Short
        Dim Shp As Shape
        Dim Fattore As Double
        Dim ArraySize As Integer

        ' With no layers loaded, a message is shown and the public arrays are left untouched.
        If NumShp = 0 Then
            MessageBox.Show(MsgLoader.GetMsg(15772), MsgLoader.GetMsg(15771), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        'Determina il numero delle entità contenute nei file 
        NumVert = 0
        ' The total of shapes only decides whether anything is to be read.
        For NumShape = 1 To NumShp
            ' Hidden layers are counted as well, so this total can be non-zero even when nothing
            ' visible will be read.
            NumVert += (Map.Shapefile(HandleLayers(NumShape)).NumShapes)
        Next NumShape

        If NumVert = 0 Then
            MessageBox.Show(MsgLoader.GetMsg(15772), MsgLoader.GetMsg(15771), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        'Disattiva il resto del form
        BtnOpen.Enabled = False
        BtnExit.Enabled = False
        BtnImpShp.Enabled = False
        BtnZoomP.Enabled = False
        BtnZoomMeno.Enabled = False
        BtnZoomLimiti.Enabled = False
        BtnMisura.Enabled = False
        ListMapp.Enabled = False
        BtnPan.Enabled = False

        'Inizializza la varibile globale AnnullaImp
        AnnullaImp = False

        ' cmNone keeps clicks on the map from zooming or panning while the view rectangle below is
        ' in use.
        Map.CursorMode = tkCursorMode.cmNone

        'Setta il fattore di conversione delle unità di misura
        Select Case ListUnit.Text
            Case MsgLoader.GetMsg(15773)  '"Millimetri" 
                Fattore = 0.001
            Case MsgLoader.GetMsg(15774)  '"Centimetri"
                Fattore = 0.01
            Case MsgLoader.GetMsg(15775)  '"Metri"
                Fattore = 1
            Case MsgLoader.GetMsg(15776)  '"Ettometri" 
                Fattore = 100
            Case MsgLoader.GetMsg(15777)  '"Chilometri"
                Fattore = 1000
        End Select

        'Inizio elaborazione
        Cursor.Current = Cursors.WaitCursor

        'Inizializza la progress-bar
        ProgBar.Minimum = 0
        ' The value assigned below is IndShape/(NumVert+1)*100, which stays under 100. For
        ' example, 4 shapes give 0, 25, 50 and 75, so a maximum of 101 is never exceeded.
        ProgBar.Maximum = 101
        'Azzera la progress bar   
        ProgBar.Value = 0
        'Rende visibile la progress bar
        ProgBar.Visible = True
        'Attiva la percentuale di caricamento
        LblPerc.Visible = True
        'Attiva il pulsante Annulla
        BtnStop.Visible = True

        'Calcolo i limiti geografici della finestra Map
        Dim LimInfX, LimInfY, LimSupX, LimSupY As Double
        ' Pixel (0, Height) is the lower-left corner and (Width, 0) the upper-right, giving the
        ' minimum and maximum map coordinates. Only shapes whose centre falls inside this
        ' rectangle are imported, so zooming and panning decide what is taken.
        Call Map.PixelToProj(0, Map.Height, LimInfX, LimInfY) 'Angolo inferiore sinistro
        Call Map.PixelToProj(Map.Width, 0, LimSupX, LimSupY) 'Angolo superiore destro

        'Legge le entità presenti nei Layer
        Try

            'Riserva spazio per 500 entità
            ArraySize = 500
            ' Entity arrays grow in blocks of 500 and are trimmed to NumEnt at the end. The point
            ' arrays are instead grown exactly for each entity.
            ReDim NumPointsEnt(ArraySize)
            ReDim TypeEnt(ArraySize)
            ReDim ArrayLayer(ArraySize)
            ' Sized for all layers, hidden ones included, so NomeLayer(ArrayLayer(n)) always has a
            ' name.
            ReDim NomeLayer(NumShp)

            For NumShape = 1 To NumShp
                'Inserisce il nome del layer
                NomeLayer(NumShape) = Map.LayerName(HandleLayers(NumShape))
                'Sostituisce gli spazzi con "_"
                NomeLayer(NumShape) = NomeLayer(NumShape).Replace(" ", "_").Replace("|", "_").Replace(".", "_")
            Next

            'Legge il contenuto di ogni shape
            For NumShape = 1 To NumShp
                ' Layers unchecked in the list are skipped entirely.
                If Map.LayerVisible(HandleLayers(NumShape)) Then
                    'Activates FastMode for the shapefile
                    Map.Shapefile(HandleLayers(NumShape)).FastMode = True
                    ' NumVert now holds this layer's last shape index; for example, 120 shapes
                    ' give 119.
                    NumVert = (Map.Shapefile(HandleLayers(NumShape)).NumShapes - 1)

                    For IndShape = 0 To NumVert
                        'Aggiorna la progress-bar
                        ProgBar.Value = (IndShape / (NumVert + 1)) * 100
                        LblPerc.Text = Format((IndShape / (NumVert + 1)) * 100, "0.00") & " %"
                        LblPerc.Refresh()
                        ' DoEvents lets a click on the stop button run and set AnnullaImp. This
                        ' loop never yields anywhere else.
                        Application.DoEvents()

                        'Check Button ANNULLA premuto
                        'Se AnnullaImp = True
                        If AnnullaImp Then
                            ' Yes discards everything read so far, restores the controls and
                            ' leaves the form open. No clears the flag and carries on with the
                            ' current shape.
                            If MessageBox.Show(MsgLoader.GetMsg(15778), MsgLoader.GetMsg(15779), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                'Attiva il resto del form
                                BtnOpen.Enabled = True
                                BtnExit.Enabled = True
                                BtnImpShp.Enabled = True
                                BtnZoomP.Enabled = True
                                BtnZoomMeno.Enabled = True
                                BtnZoomLimiti.Enabled = True
                                BtnPan.Enabled = True
                                BtnMisura.Enabled = True
                                ListMapp.Enabled = True
                                AnnullaImp = False

                                'nasconde la progress bar
                                ProgBar.Value = 0
                                ProgBar.Visible = False
                                'Disattiva la percentuale di caricamento
                                LblPerc.Visible = False
                                LblPerc.Text = "0.00 %"
                                'Disattiva il pulsante Annulla
                                BtnStop.Visible = False

                                'Ripristina la modalità di zoom
                                Map.CursorMode = tkCursorMode.cmZoomIn

                                TypeEnt = Nothing
                                NumPointsEnt = Nothing
                                ArrayPointX = Nothing
                                ArrayPointY = Nothing
                                ArrayLayer = Nothing
                                NomeLayer = Nothing

                                NumEnt = 0
                                NumPoint = 0

                                Cursor.Current = Cursors.Default

                                Exit Sub
                            Else
                                AnnullaImp = False
                            End If
                        End If

                        ' Indexing the shapefile gives the shape at IndShape; entries that come
                        ' back as Nothing are skipped.
                        Shp = Map.Shapefile(HandleLayers(NumShape))(IndShape) 'Store the shape

                        If IsNothing(Shp) Then Continue For

                        ' A multipart polyline or polygon, with or without Z, is split into one
                        ' entity per part.
                        If Shp.ShapeType = ShpfileType.SHP_POLYGON _
                       Or Shp.ShapeType = ShpfileType.SHP_POLYLINE _
                       Or Shp.ShapeType = ShpfileType.SHP_POLYGONZ _
                       Or Shp.ShapeType = ShpfileType.SHP_POLYLINEZ Then

                            Shp = Map.Shapefile(HandleLayers(NumShape))(IndShape) 'Store the shape
                            If Shp.numPoints > 1 Then
                                ' The bounds are inclusive, so a centre lying exactly on the view
                                ' edge is taken.
                                If Shp.Center.x >= LimInfX And Shp.Center.x <= LimSupX And Shp.Center.y >= LimInfY And Shp.Center.y <= LimSupY Then
                                    ' NumPart holds the first vertex index of the current part. It
                                    ' starts at 0 and moves to EndVert + 1 after each part.
                                    NumPart = 0
                                    For k = 0 To Shp.NumParts - 1
                                        'Punto finale della polilinea
                                        EndVert = Shp.EndOfPart(k)
                                        ' A part is taken only with at least two vertices
                                        ' (EndVert - NumPart >= 1); parts reported as -1 are
                                        ' skipped.
                                        If EndVert <> -1 And EndVert - NumPart > 0 Then
                                            NumEnt += 1
                                            ' When entity NumEnt would pass the current upper
                                            ' bound, all three entity arrays gain 500 slots
                                            ' together so their indices stay aligned.
                                            If NumEnt > ArraySize Then
                                                ArraySize += 500
                                                ReDim Preserve NumPointsEnt(ArraySize)
                                                ReDim Preserve TypeEnt(ArraySize)
                                                ReDim Preserve ArrayLayer(ArraySize)
                                            End If
                                            ' The count is inclusive of both ends, so part 4..9
                                            ' stores 6.
                                            NumPointsEnt(NumEnt) = EndVert - NumPart + 1

                                            'Inserisce il tipo della entità (1=Polyline; 2=Polygon)
                                            If Map.Shapefile(HandleLayers(NumShape))(IndShape).ShapeType = ShpfileType.SHP_POLYLINE _
                                           Or Map.Shapefile(HandleLayers(NumShape))(IndShape).ShapeType = ShpfileType.SHP_POLYLINEZ Then
                                                TypeEnt(NumEnt) = 1
                                            ElseIf Map.Shapefile(HandleLayers(NumShape))(IndShape).ShapeType = ShpfileType.SHP_POLYGON _
                                           Or Map.Shapefile(HandleLayers(NumShape))(IndShape).ShapeType = ShpfileType.SHP_POLYGONZ Then
                                                TypeEnt(NumEnt) = 2
                                            End If

                                            ArrayLayer(NumEnt) = NumShape

                                            'Dimensiona gli array X, Y e Z
                                            ReDim Preserve ArrayPointX(NumPoint + EndVert - NumPart + 1)
                                            ReDim Preserve ArrayPointY(NumPoint + EndVert - NumPart + 1)
                                            ReDim Preserve ArrayPointZ(NumPoint + EndVert - NumPart + 1)

                                            'Legge i punti della polilinea
                                            For i = NumPart To EndVert
                                                'Incrementa il numero dei punti
                                                NumPoint += 1
                                                ArrayPointX(NumPoint) = Shp.Point(i).x * Fattore
                                                ArrayPointY(NumPoint) = Shp.Point(i).y * Fattore
                                                ArrayPointZ(NumPoint) = Shp.Point(i).Z * Fattore
                                            Next i
                                        End If

                                        'Punto iniziale della parte successiva
                                        NumPart = EndVert + 1
                                    Next k

                                End If
                            End If
                            'Importazione dei punti
                        ElseIf Map.Shapefile(HandleLayers(NumShape))(IndShape).ShapeType = ShpfileType.SHP_POINT _
                        Or Map.Shapefile(HandleLayers(NumShape))(IndShape).ShapeType = ShpfileType.SHP_POINTZ Then
                            Shp = Map.Shapefile(HandleLayers(NumShape))(IndShape) 'Store the shape
                            'Prova se il punto è incluso nella finestra Map
                            If Shp.Center.x >= LimInfX And Shp.Center.x <= LimSupX And Shp.Center.y >= LimInfY And Shp.Center.y <= LimSupY Then
                                'Incrementa il numero delle entità
                                NumEnt += 1
                                If NumEnt > ArraySize Then
                                    ArraySize += 500
                                    ReDim Preserve NumPointsEnt(ArraySize)
                                    ReDim Preserve TypeEnt(ArraySize)
                                    ReDim Preserve ArrayLayer(ArraySize)
                                End If
                                'Inserisce il numero di punti
                                NumPointsEnt(NumEnt) = 1

                                'Inserisce il tipo della entità (5=Punto)
                                TypeEnt(NumEnt) = 5

                                'Inserisce il codice del Layer
                                ArrayLayer(NumEnt) = NumShape

                                'Dimensiona gli array X, Y e Z
                                ReDim Preserve ArrayPointX(NumPoint + 1)
                                ReDim Preserve ArrayPointY(NumPoint + 1)
                                ReDim Preserve ArrayPointZ(NumPoint + 1)

                                'Inserisce le coordinate del punto
                                'Incrementa il numero dei punti
                                NumPoint += 1
                                ArrayPointX(NumPoint) = Shp.Point(0).x * Fattore
                                ArrayPointY(NumPoint) = Shp.Point(0).y * Fattore
                                ArrayPointZ(NumPoint) = Shp.Point(0).Z * Fattore


                            End If
                        End If
                    Next IndShape

                    ' Switches FastMode back off once this layer has been read.
                    Map.Shapefile(HandleLayers(NumShape)).FastMode = False
                End If
            Next NumShape

            'Ridimensiona gli array NumPointsEnt() e TypeEnt
            ReDim Preserve NumPointsEnt(NumEnt)
            ReDim Preserve TypeEnt(NumEnt)
            ReDim Preserve ArrayLayer(NumEnt)

        Catch ex As Exception
            'Visualizza l'eccezione
            MessageBox.Show(MsgLoader.GetMsg(15780) & vbCrLf & ex.Message, MsgLoader.GetMsg(15771), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            TypeEnt = Nothing
            NumPointsEnt = Nothing
            ArrayPointX = Nothing
            ArrayPointY = Nothing
            ArrayLayer = Nothing
            NomeLayer = Nothing

            NumEnt = 0
            NumPoint = 0

            'Attiva il resto del form
            BtnOpen.Enabled = True
            BtnExit.Enabled = True
            BtnImpShp.Enabled = True
            BtnZoomP.Enabled = True
            BtnZoomMeno.Enabled = True
            BtnZoomLimiti.Enabled = True
            BtnPan.Enabled = True
            BtnMisura.Enabled = True
            ListMapp.Enabled = True
            AnnullaImp = False

            'nasconde la progress bar
            ProgBar.Value = 0
            ProgBar.Visible = False
            'Disattiva la percentuale di caricamento
            LblPerc.Visible = False
            LblPerc.Text = "0.00 %"
            'Disattiva il pulsante Annulla
            BtnStop.Visible = False

            'Ripristina la modalità di zoom
            Map.CursorMode = tkCursorMode.cmZoomIn

            Cursor.Current = Cursors.Default

            Exit Sub
        End Try

        Cursor.Current = Cursors.Default

        'Chiude il form
        Call Me.Close()

    End Sub
    ''' <summary>
    ''' Rebuilds the check-box list from the loaded layers. Row i-1 shows the name, visibility and
    ''' line colour of the layer in handle slot i, and ListLayer_ItemChecked depends on that
    ''' mapping.
    ''' </summary>
    Private Sub CostruisciLayer()
        Dim i As Short
        Dim TestoLayer As String
        Dim VisibleLayer As Boolean
        Dim ColorLayer As System.Drawing.Color

        ' Nothing means all layers were cleared, and an upper bound of 0 means only the unused
        ' slot exists, so there is nothing to list.
        If HandleLayers Is Nothing OrElse HandleLayers.GetUpperBound(0) <= 0 Then Exit Sub

        'Inibisce la procedura al controllo
        LoadLayer = True

        'Costruisce la lista dei Layer

        'Cancella l'elenco dei Layer
        ListLayer.Items.Clear()
        ListLayer.Columns.Clear()

        'Set some properties for the view listbox
        ListLayer.View = View.Details
        ListLayer.FullRowSelect = True
        ListLayer.GridLines = True
        ListLayer.MultiSelect = False
        ListLayer.CheckBoxes = True

        'Add some columns
        ListLayer.Columns.Add(MsgLoader.GetMsg(15781), 150, HorizontalAlignment.Left)
        ListLayer.Columns.Add(MsgLoader.GetMsg(15782), 45, HorizontalAlignment.Left)

        'Disactivate the drawing of the listbox
        ListLayer.SuspendLayout()

        'Carica i singoli Layers
        For i = 1 To NumShp
            'Activates FastMode for the shapefile
            Map.Shapefile(HandleLayers(i)).FastMode = True

            TestoLayer = Map.LayerName(HandleLayers(i))
            VisibleLayer = Map.LayerVisible(HandleLayers(i))
            ColorLayer = Map.ShapeLayerLineColor(HandleLayers(i))

            'Add a row
            ListLayer.Items.Add(TestoLayer)
            'Set the 'Show' value to checked
            ListLayer.Items.Item(i - 1).Checked = VisibleLayer
            'Sub item che contiene il colore della linea
            ListLayer.Items(i - 1).SubItems.Add("█")
            ' The block character in the second column is tinted with the layer's line colour to
            ' act as a colour swatch.
            ListLayer.Items(i - 1).SubItems(1).ForeColor = ColorLayer

            'Deactivates FastMode for the shapefile
            Map.Shapefile(HandleLayers(i)).FastMode = False
        Next i

        'Enable drawing of the listbox
        ListLayer.ResumeLayout()

        'Permette il controllo dei layer
        LoadLayer = False
    End Sub
#End Region

#Region "Eventi del Form"

    ''' <summary>
    ''' Runs after both the exit and the successful import: it saves the window size and state, then
    ''' empties the map.
    ''' </summary>
    Private Sub frmShpIn_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        'Salva le impostazioni del form
        My.Settings.ShpFormSize = Me.Size
        My.Settings.ShpFormState = Me.WindowState
        My.Settings.Save()

        Map.RemoveAllLayers()
    End Sub
    Private Sub frmShpIn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NumShp = 0
        ' A one-slot array makes CostruisciLayer's upper-bound test treat the form as having no
        ' layers.
        ReDim HandleLayers(0)

        'Imposta l'unità di misura
        ListUnit.Items.Add(MsgLoader.GetMsg(15773))  '"Millimetri")
        ListUnit.Items.Add(MsgLoader.GetMsg(15774))  '"Centimetri")
        ListUnit.Items.Add(MsgLoader.GetMsg(15775))  '"Metri")
        ListUnit.Items.Add(MsgLoader.GetMsg(15776))  '"Ettometri")
        ListUnit.Items.Add(MsgLoader.GetMsg(15777))  '"Chilometri")
        ' Index 2 is the third unit added, whose factor in the import is 1.
        ListUnit.SelectedIndex = 2

        ListMapp.Items.Add(MsgLoader.GetMsg(15783))     '"Nessuna Mappa")
        ListMapp.Items.Add("Open Street")
        ListMapp.Items.Add("Google Map")
        ListMapp.Items.Add("Bing Map")
        ' Setting index 0 raises SelectedIndexChanged, which starts the map with no tile
        ' background.
        ListMapp.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Captions are applied after InitializeComponent so the controls exist. The saved size is
    ''' applied only when the saved state is Normal.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere codice di inizializzazione dopo la chiamata a InitializeComponent
        ApplicaMessaggi()

        'Assegna le impostazioni al form
        Me.WindowState = My.Settings.ShpFormState
        If My.Settings.ShpFormState = Windows.Forms.FormWindowState.Normal Then
            Me.Size = My.Settings.ShpFormSize
        End If


    End Sub
    Private Sub frmShpIn_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The map fills the client area beyond its left offset, less a 6-pixel margin, and leaves
        ' room below for the coordinate label plus 12 pixels. The layer list and title follow the
        ' map's height and width.
        Map.Width = Me.ClientRectangle.Width - Map.Left - 6
        Map.Height = Me.ClientRectangle.Height - Map.Top - LblCoord.Height - 12
        ListLayer.Height = Map.Height
        LblCoord.Top = Map.Top + Map.Height + 6
        LblFile.Top = LblCoord.Top + 3
        LabelTit.Width = Map.Width
    End Sub
#End Region

#Region "Eventi Pulsanti"
    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        ' -1 tells the caller the form was closed without importing, as distinct from an import
        ' that found 0 entities.
        NumEnt = -1
        Call Me.Close()
    End Sub
    Private Sub BtnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOpen.Click
        Call ApriFileShape()
    End Sub
    Private Sub Map_MouseMoveEvent(ByVal sender As Object, ByVal e As AxMapWinGIS._DMapEvents_MouseMoveEvent) Handles Map.MouseMoveEvent
        Dim X, Y As Double

        ' The stop button is visible only during import, so the coordinate readout is frozen while
        ' shapes are read.
        If BtnStop.Visible Then Exit Sub

        Map.PixelToProj(e.x, e.y, X, Y)
        LblCoord.Text = MsgLoader.GetMsg(15784) & " " & Format(X, "0.000") & " ; " & MsgLoader.GetMsg(15785) & " " & Format(Y, "0.000")

    End Sub
    Private Sub BtnZoomMeno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnZoomMeno.Click
        ' The zoom and pan tools do nothing until at least one layer is loaded.
        If NumShp = 0 Then Exit Sub
        Map.CursorMode = tkCursorMode.cmZoomOut
    End Sub
    Private Sub BtnPan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPan.Click
        If NumShp = 0 Then Exit Sub
        Map.CursorMode = tkCursorMode.cmPan
    End Sub
    Private Sub BtnZoomLimiti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnZoomLimiti.Click
        If NumShp = 0 Then Exit Sub
        Map.ZoomToMaxExtents()
    End Sub
    Private Sub BtnZoomP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnZoomP.Click
        If NumShp = 0 Then Exit Sub
        Map.CursorMode = tkCursorMode.cmZoomIn
    End Sub
    Private Sub BtnImpShp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnImpShp.Click
        Call ImportaFileShape()
    End Sub
    Private Sub BtnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStop.Click
        AnnullaImp = True
    End Sub
    Private Sub BtnMisura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMisura.Click
        If NumShp = 0 Then Exit Sub
        Map.CursorMode = tkCursorMode.cmMeasure
    End Sub
    Private Sub Map_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Map.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape clears the map tool only when no layers are loaded; otherwise the current
            ' tool stays.
            If NumShp = 0 Then Map.CursorMode = tkCursorMode.cmNone
        Else

        End If
    End Sub
    Private Sub ListMapp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListMapp.SelectedIndexChanged
        ' The cases follow the order of the items added to ListMapp in the Load handler.
        Select Case ListMapp.SelectedIndex()
            Case 0
                Map.TileProvider = MapWinGIS.tkTileProvider.ProviderNone
            Case 1
                Map.TileProvider = MapWinGIS.tkTileProvider.OpenStreetMap
            Case 2
                Map.TileProvider = MapWinGIS.tkTileProvider.GoogleSatellite
            Case 3
                Map.TileProvider = MapWinGIS.tkTileProvider.BingSatellite
        End Select

    End Sub
#End Region

#Region "Eventi ListView"

    Private Sub ListLayer_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListLayer.ItemChecked
        Dim NumHandle As Short

        'Attende la fine del caricamento
        If LoadLayer = True Then Exit Sub

        ' Row index 0 corresponds to handle slot 1, because slot 0 of HandleLayers is unused.
        NumHandle = e.Item.Index + 1

        'Cambia la visibilità del layer
        If ListLayer.Items(e.Item.Index).Checked Then
            Map.LayerVisible(HandleLayers(NumHandle)) = True
        Else
            Map.LayerVisible(HandleLayers(NumHandle)) = False
        End If
    End Sub
#End Region

#Region "Messaggi in linea"
    ''' <summary>
    ''' Sets every caption from the message table. It is called from the constructor, so the texts
    ''' are in place before Load runs.
    ''' </summary>
    Private Sub ApplicaMessaggi()
        BtnStop.Text = MsgLoader.GetMsg(15757)
        BtnExit.Text = MsgLoader.GetMsg(15752)
        Label1.Text = MsgLoader.GetMsg(15754)
        Me.Text = MsgLoader.GetMsg(15758)
        BtnZoomLimiti.Text = MsgLoader.GetMsg(15756)
        BtnPan.Text = MsgLoader.GetMsg(15759)
        BtnZoomMeno.Text = MsgLoader.GetMsg(15760)
        BtnImpShp.Text = MsgLoader.GetMsg(15761)
        BtnZoomP.Text = MsgLoader.GetMsg(15762)
        LabelTit.Text = MsgLoader.GetMsg(15763)
        BtnOpen.Text = MsgLoader.GetMsg(15764)
        BtnMisura.Text = MsgLoader.GetMsg(15765)
        Label2.Text = MsgLoader.GetMsg(15766)
        Label3.Text = MsgLoader.GetMsg(15767)
    End Sub
#End Region

End Class
