''' <summary>
''' Shows a raster image in a MapWinGIS map control so the user can view, pan, zoom and measure it,
''' and then writes the image out again. Azione picks the mode. With 0, the user opens any supported
''' image and either imports it to FileRas or saves a copy in a chosen format. With 1, the image at
''' FileRas is loaded once the form is shown, and Save writes it to FileEsp. HandleLayer (-1 when no
''' layer is shown) and MyImage are shared by every handler. Most buttons do nothing until
''' HandleLayer holds a layer.
''' </summary>
Public Class frmRasIn

    ''' <summary>
    ''' In mode 0 it is the import destination, and in mode 1 the source that gets loaded. It is set
    ''' to an empty string by the exit button, by a failed import and after a successful mode-1
    ''' save.
    ''' </summary>
    Public Property FileRas As String
    ''' <summary>
    ''' Destination path, used only by the mode-1 branch of SalvaImmagine.
    ''' </summary>
    Public Property FileEsp As String
    ''' <summary>
    ''' 0 means the user opens an image and saves it; 1 means FileRas is preloaded and saved to
    ''' FileEsp. With any other value, Shown loads nothing, Save does nothing and mouse moves only
    ''' update the coordinate label.
    ''' </summary>
    Public Property Azione As Short

    ''' <summary>
    ''' Layer handle returned by Map.AddLayer; -1 means no layer. Load sets it to -1 because the
    ''' Integer default of 0 would pass the &gt;= 0 checks.
    ''' </summary>
    Private HandleLayer As Integer
    ''' <summary>
    ''' One instance is reused for every open. FormClosed closes it and sets it to Nothing.
    ''' </summary>
    Private MyImage As New MapWinGIS.Image

    Private Sub ApriImmagine()

        ' Answering No keeps the current layer, but the open dialog still appears. A later
        ' successful open adds a second layer and replaces HandleLayer with the new handle.
        If HandleLayer >= 0 Then
            If MessageBox.Show(MsgLoader.GetMsg(15788), MsgLoader.GetMsg(15769), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Map.RemoveLayer(HandleLayer)
                HandleLayer = -1
                Map.SendMouseMove = False
                LabelTit.Text = MsgLoader.GetMsg(15786)
                LblFile.Text = ""
                LblCoord.Text = ""
            End If
        End If

        'setta il filtro
        Dim strFilter As String
        ' Pairs of description|pattern. There are 15 entries, and the last one is the localized
        ' all-formats entry that joins every pattern.
        strFilter = "Bitmap Files (*.bmp)|*.bmp|" + _
                    "JPEG Files (*.jpg, *.jpeg)|*.jpg;*.jpeg|" + _
                    "PNG Files (*.png)|*.png|" + _
                    "GIF Files (*.gif)|*.gif|" + _
                    "BIL (ESRI HDR/BIL Images) (*.bil) (*.bil)|*.bil|" + _
                    "ERDAS Images (*.img)|*.img|" + _
                    "GeoTIFF Images(*.tif, *.tiff)|*.tif;*.tiff|" + _
                    "ASCII Grid Images (*.asc)|*.asc|" + _
                    "Binary Terrain Images (*.bt)|*.bt|" + _
                    "ECW Images (*.ecw)|*.ecw|" + _
                    "PC Raster Images (*.map)|*.map|" + _
                    "JPEG 2000 Images (*.jp2)|*.jp2|" + _
                    "SID (MrSID Images) (*.sid)|*.sid|" + _
                    "Windows Meta Files (*.wmf)|*.wmf|" + _
                    MsgLoader.GetMsg(15789) + "|" + _
                    "*.bmp;*.jpg;*.jpeg;*.png;*.gif;*.bil;*.img;*.tif;*.tiff;*.asc;*.bt;*.ecw;*.map;*.jp2;*.sid;*.wmf"

        '-------------------------declarations-----------------
        Dim MyImageName As String
        '------------------------------------------------------

        Using ofd As New OpenFileDialog
            'assegna al dialogo il filtro
            ofd.Filter = strFilter
            'assegna il nome dell'immagine al dialogo
            ofd.FileName = ""
            ' FilterIndex counts from 1, so 15 selects the final combined all-formats entry.
            ofd.FilterIndex = 15

            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                'prende il nome dell'immagine selezionata
                MyImageName = ofd.FileName

                Try
                    ' An exception from Open or AddLayer goes to the Catch block. A handle of -1
                    ' from AddLayer is handled separately below. Both paths reset the labels and
                    ' stop mouse tracking.
                    MyImage.Open(MyImageName)
                    HandleLayer = Map.AddLayer(MyImage, True)

                    If HandleLayer = -1 Then
                        MessageBox.Show(MsgLoader.GetMsg(15770), MsgLoader.GetMsg(15771), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        LabelTit.Text = MsgLoader.GetMsg(15786)
                        LblFile.Text = ""
                        LblCoord.Text = ""
                        Map.SendMouseMove = False
                    Else
                        LblFile.Text = MyImageName
                        ' With SendMouseMove on, the map raises MouseMoveEvent, which fills the
                        ' coordinate label and the title.
                        Map.SendMouseMove = True
                    End If
                Catch ex As Exception
                    MessageBox.Show(MsgLoader.GetMsg(15770), MsgLoader.GetMsg(15771), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    LabelTit.Text = MsgLoader.GetMsg(15786)
                    LblFile.Text = ""
                    LblCoord.Text = ""
                    HandleLayer = -1
                    Map.SendMouseMove = False
                End Try
            End If
        End Using
    End Sub

    Private Sub ImportaRaster()

        ' Importing requires an image layer already shown on the map.
        If HandleLayer = -1 Then
            MessageBox.Show(MsgLoader.GetMsg(15790), MsgLoader.GetMsg(15771), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' If either pixel size is zero, the computed size would be zero, and the import stops
        ' silently with no message and the form still open.
        If MyImage.dY = 0 Or MyImage.dX = 0 Then
            Exit Sub
        End If

        'Cursor busy
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' The success branch is empty, so control falls through to the existence check. On failure
        ' FileRas is cleared and the form stays open for another try.
        If MyImage.Save(FileRas, True) Then

        Else
            'Cursor normal
            Windows.Forms.Cursor.Current = Cursors.Default

            MessageBox.Show(MsgLoader.GetMsg(15791), MsgLoader.GetMsg(15771), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            FileRas = ""
            Exit Sub
        End If

        ' Even after Save reports success, the file is checked on disk. If it is missing, FileRas
        ' is cleared, but the form still closes below.
        If Not IO.File.Exists(FileRas) Then
            'Cursor normal
            Windows.Forms.Cursor.Current = Cursors.Default

            MessageBox.Show(MsgLoader.GetMsg(15791), MsgLoader.GetMsg(15771), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            FileRas = ""
        End If

        'Cursor normal
        Windows.Forms.Cursor.Current = Cursors.Default

        ' Reached after a successful save, whether or not the existence check passed. FileRas is
        ' still set only if the file was found.
        Me.Close()
    End Sub

    Private Sub SalvaImmagine()

        If HandleLayer = -1 Then
            MessageBox.Show(MsgLoader.GetMsg(15790), MsgLoader.GetMsg(15771), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Mode 0: the user picks a destination file and format through a dialog. The form stays
        ' open afterwards.
        If Azione = 0 Then
            'setta il filtro
            Dim strFilter As String
            strFilter = "Bitmap Files (*.bmp)|*.bmp" + _
                        "|JPEG Files (*.jpg)|*.jpg" + _
                        "|PNG Files (*.png)|*.png" + _
                        "|GIF Files (*.gif)|*.gif" + _
                        "|ECW Files (*.ecw)|*.ecw" + _
                        "|Jpeg2000 Files (*.jp2)|*.jp2"

            '-------------------------declarations-----------------
            Dim MyImageName As String
            '------------------------------------------------------

            Using sfd As New SaveFileDialog
                'assegna al dialogo il filtro
                sfd.Filter = strFilter
                ' Counting from 1, this preselects the bitmap entry.
                sfd.FilterIndex = 1

                If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then

                    'Cursor busy
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor

                    'prende il nome dell'immagine selezionata
                    MyImageName = sfd.FileName.ToLower

                    ' After the dialog, FilterIndex holds the entry the user chose, and the
                    ' matching extension is added only when missing. For example, "C:\Out\Map.JPG"
                    ' with the JPEG entry becomes "c:\out\map.jpg" unchanged, while "map" with the
                    ' PNG entry becomes "map.png".
                    Select Case sfd.FilterIndex
                        Case 1 'Bitmap Files (*.bmp)
                            If Not MyImageName.EndsWith(".bmp") Then MyImageName = MyImageName + ".bmp"
                        Case 2 'JPEG Files (*.jpg)
                            If Not MyImageName.EndsWith(".jpg") Then MyImageName = MyImageName + ".jpg"
                        Case 3 'PNG Files (*.png)
                            If Not MyImageName.EndsWith(".png") Then MyImageName = MyImageName + ".png"
                        Case 4 'GIF Files (*.gif)
                            If Not MyImageName.EndsWith(".gif") Then MyImageName = MyImageName + ".gif"
                        Case 5 'ECW Files (*.ecw)
                            If Not MyImageName.EndsWith(".ecw") Then MyImageName = MyImageName + ".ecw"
                        Case 6 'Jpeg2000 Files (*.jp2)
                            If Not MyImageName.EndsWith(".jp2") Then MyImageName = MyImageName + ".jp2"
                    End Select

                    Try
                        ' A False result and an exception both show the same message. Only the
                        ' exception path adds ex.Message.
                        If Not MyImage.Save(MyImageName, True) Then
                            'Cursor normal
                            Windows.Forms.Cursor.Current = Cursors.Default
                            MessageBox.Show(MsgLoader.GetMsg(15792), MsgLoader.GetMsg(15771), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    Catch ex As Exception
                        'Cursor normal
                        Windows.Forms.Cursor.Current = Cursors.Default
                        MessageBox.Show(MsgLoader.GetMsg(15792) + vbCrLf + ex.Message, MsgLoader.GetMsg(15771), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try

                    'Cursor normal
                    Windows.Forms.Cursor.Current = Cursors.Default

                End If
            End Using
        ElseIf Azione = 1 Then
            'Cursor busy
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' Mode 1: saves straight to FileEsp with no dialog. On any failure it returns with the
            ' form open and FileRas unchanged.
            Try
                'World file
                If Not MyImage.Save(FileEsp, True) Then
                    'Cursor normal
                    Windows.Forms.Cursor.Current = Cursors.Default
                    MessageBox.Show(MsgLoader.GetMsg(15792), MsgLoader.GetMsg(15771), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Catch ex As Exception
                'Cursor normal
                Windows.Forms.Cursor.Current = Cursors.Default
                MessageBox.Show(MsgLoader.GetMsg(15792) + vbCrLf + ex.Message, MsgLoader.GetMsg(15771), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try

            'Cursor normal
            Windows.Forms.Cursor.Current = Cursors.Default

            ' On success, FileRas is cleared before closing, so a completed mode-1 save always
            ' ends with FileRas empty.
            MessageBox.Show(MsgLoader.GetMsg(15793), MsgLoader.GetMsg(15794), MessageBoxButtons.OK, MessageBoxIcon.Information)
            FileRas = ""
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Works like the open path of ApriImmagine, but the file comes from FileRas and a failure sets
    ''' the mode-1 title text.
    ''' </summary>
    Private Sub CaricaImmaginePassata()
        Try
            MyImage.Open(FileRas)
            HandleLayer = Map.AddLayer(MyImage, True)

            If HandleLayer = -1 Then
                MessageBox.Show(MsgLoader.GetMsg(15770), MsgLoader.GetMsg(15771), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                LabelTit.Text = MsgLoader.GetMsg(15795)
                LblFile.Text = ""
                LblCoord.Text = ""
                Map.SendMouseMove = False
            Else
                LblFile.Text = FileRas
                Map.SendMouseMove = True
            End If
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(15770), MsgLoader.GetMsg(15771), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            LabelTit.Text = MsgLoader.GetMsg(15795)
            LblFile.Text = ""
            LblCoord.Text = ""
            HandleLayer = -1
            Map.SendMouseMove = False
        End Try
    End Sub

    ''' <summary>
    ''' The window state is saved together with the size, even when maximized; New restores the size
    ''' only for the Normal state. MyImage is released here, so nothing may use it after the form
    ''' closes.
    ''' </summary>
    Private Sub frmRasIn_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        My.Settings.RasFormSize = Me.Size
        My.Settings.RasFormState = Me.WindowState
        My.Settings.Save()

        'Libera la memoria utilizzata per l'immagine
        MyImage.Close()
        MyImage = Nothing

    End Sub

    Private Sub frmRasIn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ApplicaMessaggi()
        ' Must run before any handler tests HandleLayer against -1.
        HandleLayer = -1

        'unità di misura
        ListUnit.Items.Add(MsgLoader.GetMsg(15773))
        ListUnit.Items.Add(MsgLoader.GetMsg(15774))
        ListUnit.Items.Add(MsgLoader.GetMsg(15775))
        ListUnit.Items.Add(MsgLoader.GetMsg(15776))
        ListUnit.Items.Add(MsgLoader.GetMsg(15777))
        ' Index 2 preselects the third unit. Its text is appended to the size shown in the title
        ' in mode 0.
        ListUnit.SelectedIndex = 2

    End Sub

    Private Sub frmRasIn_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Keeps equal margins on both sides, each equal to Map.Left. For example, a client width
        ' of 800 with Map.Left = 10 gives a map width of 780. The height leaves room for the
        ' coordinate label plus 12 pixels.
        Map.Width = Me.ClientRectangle.Width - (Map.Left * 2)
        Map.Height = Me.ClientRectangle.Height - Map.Top - LblCoord.Height - 12

        ' The coordinate label sits 6 pixels below the map, and the file label is placed 3 pixels
        ' lower than that.
        LblCoord.Top = Map.Top + Map.Height + 6
        LblFile.Top = LblCoord.Top + 3
        LabelTit.Width = Map.Width

    End Sub

    Private Sub BtnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOpen.Click

        ApriImmagine()

    End Sub

    Private Sub BtnImpRas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnImpRas.Click

        ImportaRaster()

    End Sub

    Private Sub Map_MouseMoveEvent(ByVal sender As Object, ByVal e As AxMapWinGIS._DMapEvents_MouseMoveEvent) Handles Map.MouseMoveEvent

        Dim DegLong, DegLat As Double
        ' Converts the cursor's pixel position to map coordinates, returned through the two ByRef
        ' variables.
        Map.PixelToProj(e.x, e.y, DegLong, DegLat)

        ' Both coordinates are shown with three decimals.
        LblCoord.Text = MsgLoader.GetMsg(15784) + " " + Format(DegLong, "0.000") + " ; " + MsgLoader.GetMsg(15785) + " " + Format(DegLat, "0.000")

        If Azione = 0 Then
            If HandleLayer >= 0 Then
                ' Real size is pixel count times pixel size. For example, 1000 x 500 pixels with
                ' dX = dY = 0.5 shows "( 500.00 x 250.00 )" followed by the selected unit. Str
                ' puts a leading space before positive numbers.
                LabelTit.Text = MsgLoader.GetMsg(15786) + " (" + Str(MyImage.Width) + " x" + Str(MyImage.Height) + " ) pixel -> ( " + Format(MyImage.Width * MyImage.dX, "0.00") + " x " + Format(MyImage.Height * MyImage.dY, "0.00") + " ) " + ListUnit.Text
            End If
        ElseIf Azione = 1 Then
            If HandleLayer >= 0 Then
                LabelTit.Text = MsgLoader.GetMsg(15795) + " (" + Str(MyImage.Width) + " x" + Str(MyImage.Height) + " )"
            End If
        End If
    End Sub

    Private Sub BtnZoomMeno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnZoomMeno.Click

        ' This guard, like those on the other map tools, ignores the button when no image layer is
        ' shown.
        If HandleLayer = -1 Then Exit Sub

        Map.CursorMode = MapWinGIS.tkCursorMode.cmZoomOut

    End Sub

    Private Sub BtnPan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPan.Click

        If HandleLayer = -1 Then Exit Sub

        Map.CursorMode = MapWinGIS.tkCursorMode.cmPan

    End Sub

    Private Sub BtnZoomLimiti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnZoomLimiti.Click

        If HandleLayer = -1 Then Exit Sub

        Map.ZoomToMaxExtents()

    End Sub

    Private Sub BtnZoomP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnZoomP.Click

        If HandleLayer = -1 Then Exit Sub

        Map.CursorMode = MapWinGIS.tkCursorMode.cmZoomIn

    End Sub

    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        ' Clearing FileRas before closing tells apart an exit from a successful import.
        FileRas = ""
        Me.Close()
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        SalvaImmagine()
    End Sub

    ''' <summary>
    ''' Window state and size are restored before the form is first shown. The saved size is applied
    ''' only for the Normal state, because a maximized form sets its own size.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.WindowState = My.Settings.RasFormState
        If (My.Settings.RasFormState = FormWindowState.Normal) Then
            Me.Size = My.Settings.RasFormSize
        End If

    End Sub

    Private Sub BtnMisura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMisura.Click
        If HandleLayer = -1 Then Exit Sub
        Map.CursorMode = MapWinGIS.tkCursorMode.cmMeasure
    End Sub

    Private Sub Map_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Map.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape drops the active zoom, pan or measure tool.
            If HandleLayer <> -1 Then Map.CursorMode = MapWinGIS.tkCursorMode.cmNone
        End If
    End Sub

    Private Sub frmRasIn_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Runs once the form is first displayed, after Load has set HandleLayer to -1 and applied
        ' the translated texts.
        If Azione = 1 Then 'caricamento
            CaricaImmaginePassata()
        End If

    End Sub

    ''' <summary>
    ''' Called from Load first of all. It also resets LabelTit to the mode-0 title, which
    ''' CaricaImmaginePassata replaces on a mode-1 failure.
    ''' </summary>
    Private Sub ApplicaMessaggi()

        'applica messaggi tradotti
        BtnExit.Text = MsgLoader.GetMsg(15752)
        Label1.Text = MsgLoader.GetMsg(15754)
        BtnSave.Text = MsgLoader.GetMsg(15755)
        BtnZoomLimiti.Text = MsgLoader.GetMsg(15756)
        BtnPan.Text = MsgLoader.GetMsg(15759)
        BtnZoomMeno.Text = MsgLoader.GetMsg(15760)
        BtnImpRas.Text = MsgLoader.GetMsg(15761)
        BtnZoomP.Text = MsgLoader.GetMsg(15762)
        LabelTit.Text = MsgLoader.GetMsg(15786)
        BtnOpen.Text = MsgLoader.GetMsg(15764)
        BtnMisura.Text = MsgLoader.GetMsg(15765)
        Me.Text = MsgLoader.GetMsg(15787)

    End Sub
End Class
