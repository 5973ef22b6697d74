' Provides a drawing window where the user sketches freehand on an image and saves it as a PNG
' linked to a point or patient and a Thp file. The image comes from an existing file, from a blank
' canvas sized to the panel, or from a webcam snapshot. BufferBitmap is the shared canvas and
' BufferGraphics draws into it. Load must run first because it creates both, and the mouse
' handlers draw strokes into them until ChiudiFinestra releases them. The caller sets the
' properties before showing the form, then reads Annulla and FileImg once it hides.
Imports System.ComponentModel
Imports AppShared
Imports globalVariables_ThEditor
Public Class frmEditImg

    'variabili di proprieta'
    Private _FileImg As String 'file immagine di provenienza
    Private _NomePunto As String 'nome del punto/paziente per eventuale intestazione
    Private _FileThp As String 'file Thp per salvataggio immagine
    ''' <summary>
    ''' Added to the generated file name as "_l" plus the number.
    ''' </summary>
    Private _idLib As Int16 'indice della libera

    ''' <summary>
    ''' Set to True by cancel and False after a save, so the caller can tell the outcome once the
    ''' form is hidden.
    ''' </summary>
    Private _Annulla As Boolean 'true se operazione annullata
    ''' <summary>
    ''' Folder for the working copy named "imgprov" plus the source extension.
    ''' </summary>
    Private _ThpTempDir As String 'directory temporanea
    '-------------------------

    'variabili provate'
    Dim BufferBitmap As Bitmap 'bitmap provvisoria di disegno
    Dim BufferGraphics As Graphics 'oggetto grafico
    '-------------------------

    'Variabili disegno
    Dim md As Boolean 'mouse down
    ''' <summary>
    ''' The last point of the stroke, moved forward on each mouse move so the segments join into one
    ''' line.
    ''' </summary>
    Dim Xstart As Single 'coordinata x del mouse
    Dim Ystart As Single 'coordinata y
    ''' <summary>
    ''' Picks the pen color in MouseMove: 1 black, 2 blue, 3 red, 4 green, 5 yellow.
    ''' </summary>
    Dim Colore As Int16 'colore della penna
    Dim Gomma As Boolean ' modalita gomma
    '-------------------------

    'IMPOSTO MODO DOPPIA BUFFERIZZAZIONE
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            'Aggiunge la proprietà buffering doppio
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property

    Public Property FileImg As String
        Get
            Return _FileImg
        End Get
        Set(ByVal value As String)
            _FileImg = value
        End Set
    End Property

    Public Property NomePunto As String
        Get
            Return _NomePunto
        End Get
        Set(ByVal value As String)
            _NomePunto = value
        End Set
    End Property

    Public Property FileThp As String
        Get
            Return _FileThp
        End Get
        Set(ByVal value As String)
            _FileThp = value
        End Set
    End Property

    Public Property idLib As Int16
        Get
            Return _idLib
        End Get
        Set(ByVal value As Int16)
            _idLib = value
        End Set
    End Property

    Public Property Annulla As Boolean
        Get
            Return _Annulla
        End Get
        Set(ByVal value As Boolean)
            _Annulla = value
        End Set
    End Property

    Public Property ThpTempDir As String
        Get
            Return _ThpTempDir
        End Get
        Set(ByVal value As String)
            _ThpTempDir = value
        End Set
    End Property

    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent().
        For i As Int16 = 1 To 100
            ListSpess.Items.Add(Convert.ToString(i).Trim)
        Next
        ListSpess.Text = "2"

    End Sub

    ''' <summary>
    ''' Hides the form instead of closing it, so the caller can still read the properties. Both
    ''' modes dispose the canvas, so no drawing is possible afterwards.
    ''' </summary>
    Private Sub ChiudiFinestra(ByVal Modo As Int16)
        'modo ->  0 annulla operazione
        '         1 salva immagine

        Select Case Modo
            Case 0
                'cancella file temporaneo
                CancellaImgProv()

                'pulisco risorse
                Annulla = True
                Me.Hide()

            ' Saving has to come before CancellaImgProv, because that disposes the image being
            ' saved.
            Case 1
                'salva immagine selezionata
                SalvaFileImg()

                'cancella file temporaneo
                CancellaImgProv()

                'pulisco risorse
                Annulla = False
                Me.Hide()

        End Select

    End Sub

    Private Sub SalvaFileImg()

        'gestione salvataggio immagine in cartella come PNG
        If Not FileImg = "" Then
            'se percorso immagine indicato
            PicImg.Image.Save(FileImg)
        Else
            Dim PrimDir As String
            ' The extension is dropped and spaces become underscores in the file name only. If
            ' fileExtens were "thp", "D:\Rilievi\Giro nord.thp" would become
            ' "D:\Rilievi\Giro_nord", and parent folders keep their names.
            PrimDir = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(FileThp), System.IO.Path.GetFileNameWithoutExtension(FileThp).Replace(" ", "_"))

            'creo directory prima della directory del file thp
            If Not System.IO.Directory.Exists(PrimDir) Then
                System.IO.Directory.CreateDirectory(PrimDir)
            End If
            'salvo
            FileImg = System.IO.Path.Combine(PrimDir, NomePunto.Replace("\", "_").Replace(".", "_").Replace("/", "_").Replace(":", "_") & "_l" & (idLib).ToString.Trim & ".png")
            ' An existing file of the same name is deleted and then rewritten, so both branches
            ' end with the current drawing on disk.
            If Not System.IO.File.Exists(FileImg) Then
                PicImg.Image.Save(FileImg, Imaging.ImageFormat.Png)
            Else
                System.IO.File.Delete(FileImg)
                PicImg.Image.Save(FileImg, Imaging.ImageFormat.Png)
            End If
        End If

    End Sub

    Private Sub CancellaImgProv()
        ' After this, BufferGraphics and BufferBitmap are disposed, and any further drawing on
        ' them would fail.
        BufferGraphics.Clear(PicImg.BackColor)
        If Not IsNothing(PicImg.Image) Then PicImg.Image.Dispose()

        Dim FileProv As String

        'chiudo risorse
        BufferBitmap.Dispose()
        BufferGraphics.Dispose()

        'verifico file provvisorio
        If Not FileImg = "" Then
            FileProv = System.IO.Path.Combine(ThpTempDir, "imgprov" & FileImg.Substring(FileImg.LastIndexOf(".") + 0))
            If System.IO.File.Exists(FileProv) Then
            End If
        End If
    End Sub

    Private Sub frmEditImg_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim FileProv As String

        'Applica messaggi
        ApplicaMessaggi()

        ' An empty FileImg does not exist as a file, so it falls through to the blank canvas.
        If System.IO.File.Exists(FileImg) Then
            'nel caso di file immagine gia creato
            'copio immagine in file provvisorio
            FileProv = System.IO.Path.Combine(ThpTempDir, "imgprov" & FileImg.Substring(FileImg.LastIndexOf(".") + 0))
            System.IO.File.Copy(FileImg, FileProv, True)

            ' The New Bitmap copies the pixels, and the Using block then closes the temporary
            ' file, so the canvas holds no file lock.
            Using ImgProv As New Bitmap(FileProv)
                BufferBitmap = New Bitmap(ImgProv)  'bitmap provvisoria di disegno
            End Using
            BufferGraphics = Graphics.FromImage(BufferBitmap) 'oggetto grafico
            PicImg.Image = BufferBitmap
        Else
            ' The blank canvas is sized to fit the panel, 2 pixels smaller in each direction.
            PicImg.Width = PanelCont.Width - 2
            PicImg.Height = PanelCont.Height - 2
            BufferBitmap = New Bitmap(PicImg.Size.Width, PicImg.Size.Height) 'bitmap provvisoria di disegno
            BufferGraphics = Graphics.FromImage(BufferBitmap) 'oggetto grafico
            BufferGraphics.Clear(PicImg.BackColor)
            PicImg.Image = BufferBitmap
        End If

        ' The pen mode is reset on every load, whatever the toolbar showed before.
        Colore = 1 'nero
        Gomma = False 'non gomma
        ' Replaces the label text that ApplicaMessaggi set just above.
        LblPto.Text = NomePunto
    End Sub

    Private Sub PicImg_MouseDown(sender As Object, e As MouseEventArgs) Handles PicImg.MouseDown
        md = True
        Xstart = e.X
        Ystart = e.Y
    End Sub

    Private Sub PicImg_MouseMove(sender As Object, e As MouseEventArgs) Handles PicImg.MouseMove
        Dim Provcolor As Color, ProvSpess As Single
        Dim ProvPen As Pen
        ' Val reads the leading number in the text, so "12" gives a width of 12.
        ProvSpess = Val(ListSpess.Text)
        'gestione colore ed eventuale gomma
        If Gomma Then
            'gomma
            Provcolor = PicImg.BackColor
        Else
            ' penna
            Select Case Colore
                Case 1
                    'nero
                    Provcolor = Color.Black
                Case 2
                    'blu
                    Provcolor = Color.Blue
                Case 3
                    'rosso
                    Provcolor = Color.Red
                Case 4
                    'verde
                    Provcolor = Color.Green
                Case 5
                    'giallo
                    Provcolor = Color.Yellow
            End Select
        End If

        'creo penna
        ProvPen = New Pen(Provcolor, ProvSpess)
        If md = True Then
            'in mouse move
            BufferGraphics.DrawLine(ProvPen, Xstart, Ystart, e.X, e.Y)
            Xstart = e.X
            Ystart = e.Y
            If Not BufferBitmap Is Nothing Then
                ' Assigning the image again makes the PictureBox redraw the updated canvas.
                PicImg.Image = BufferBitmap
            End If
        End If

        ProvPen.Dispose()
    End Sub

    ''' <summary>
    ''' Swaps the canvas for a copy of the snapshot. The old bitmap and graphics are disposed only
    ''' after PicImg shows the new one, so it never displays a disposed image.
    ''' </summary>
    Private Sub AvviaWebCam()
        'scatta immagine da webcam esterna
        Dim formcam As New frmWebCam

        formcam.ShowDialog()

        If formcam.Annulla = False Then
            'carica nuova immagine
            Dim BmpPrec As Bitmap = BufferBitmap
            ' Cloned because the webcam form's bitmap is released just below.
            BufferBitmap = formcam.BmpSnap.Clone
            If Not BufferBitmap Is Nothing Then
                PicImg.Image = BufferBitmap
                If Not BufferGraphics Is Nothing Then BufferGraphics.Dispose()
                If Not BmpPrec Is Nothing Then BmpPrec.Dispose()
                BufferGraphics = Graphics.FromImage(BufferBitmap) 'oggetto grafico
            End If
        End If

        'rilascio risorse
        formcam.BmpSnap = Nothing
        formcam.Close()
        formcam.Dispose()

    End Sub

    Private Sub PicImg_MouseUp(sender As Object, e As MouseEventArgs) Handles PicImg.MouseUp
        md = False
    End Sub

    ''' <summary>
    ''' Pen and eraser act as a pair: choosing one unchecks the other. The color buttons below work
    ''' the same way across all five colors.
    ''' </summary>
    Private Sub TbBtnPenna_Click(sender As Object, e As EventArgs) Handles TbBtnPenna.Click
        Gomma = False
        TbBtnGomma.Checked = False
    End Sub

    Private Sub TbBtnGomma_Click(sender As Object, e As EventArgs) Handles TbBtnGomma.Click
        Gomma = True
        TbBtnPenna.Checked = False
    End Sub

    Private Sub TbBtnNero_Click(sender As Object, e As EventArgs) Handles TbBtnNero.Click
        Colore = 1
        TbBtnBlu.Checked = False
        TbBtnRosso.Checked = False
        TbBtnVerde.Checked = False
        TbBtnGiallo.Checked = False
    End Sub

    Private Sub TbBtnBlu_Click(sender As Object, e As EventArgs) Handles TbBtnBlu.Click
        Colore = 2
        TbBtnRosso.Checked = False
        TbBtnVerde.Checked = False
        TbBtnNero.Checked = False
        TbBtnGiallo.Checked = False
    End Sub

    Private Sub TbBtnRosso_Click(sender As Object, e As EventArgs) Handles TbBtnRosso.Click
        Colore = 3
        TbBtnBlu.Checked = False
        TbBtnVerde.Checked = False
        TbBtnNero.Checked = False
        TbBtnGiallo.Checked = False
    End Sub

    Private Sub TbBtnVerde_Click(sender As Object, e As EventArgs) Handles TbBtnVerde.Click
        Colore = 4
        TbBtnBlu.Checked = False
        TbBtnRosso.Checked = False
        TbBtnNero.Checked = False
        TbBtnGiallo.Checked = False
    End Sub

    Private Sub TbBtnGiallo_Click(sender As Object, e As EventArgs) Handles TbBtnGiallo.Click
        Colore = 5
        TbBtnBlu.Checked = False
        TbBtnRosso.Checked = False
        TbBtnNero.Checked = False
        TbBtnVerde.Checked = False
    End Sub

    ''' <summary>
    ''' Stretches the panel to the client area, leaving 12 pixels of width and 6 below. The canvas
    ''' itself keeps its size.
    ''' </summary>
    Private Sub frmEditImg_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.SuspendLayout()
        'ridimensionamento comandi
        PanelCont.Height = Me.ClientSize.Height - PanelCont.Top - 6
        PanelCont.Width = Me.ClientSize.Width - 12

        LblPto.Width = PanelCont.Width
        Me.ResumeLayout()
    End Sub

    Private Sub TbBtnAnnulla_Click(sender As Object, e As EventArgs) Handles TbBtnAnnulla.Click
        'annulla modifica
        ChiudiFinestra(0)
    End Sub

    Private Sub TbBtnConf_Click(sender As Object, e As EventArgs) Handles TbBtnConf.Click
        'conferma modifica e salva
        ChiudiFinestra(1)
    End Sub

    Private Sub BtnSnapShot_Click(sender As Object, e As EventArgs) Handles BtnSnapShot.Click
        'aprire webcam
        AvviaWebCam()
    End Sub

    ''' <summary>
    ''' Loads the captions and tooltips from the message table by numeric id.
    ''' </summary>
    Private Sub ApplicaMessaggi()
        LblPto.Text = MsgLoader.GetMsg(50022)
        ToolStripLabel1.Text = MsgLoader.GetMsg(50023)
        TbBtnPenna.ToolTipText = MsgLoader.GetMsg(50024)
        TbBtnGomma.ToolTipText = MsgLoader.GetMsg(50025)
        TbBtnNero.ToolTipText = MsgLoader.GetMsg(50026)
        TbBtnBlu.ToolTipText = MsgLoader.GetMsg(50027)
        TbBtnRosso.ToolTipText = MsgLoader.GetMsg(50028)
        TbBtnVerde.ToolTipText = MsgLoader.GetMsg(50029)
        TbBtnGiallo.ToolTipText = MsgLoader.GetMsg(50030)
        TbBtnAnnulla.Text = MsgLoader.GetMsg(11093)
        TbBtnAnnulla.ToolTipText = MsgLoader.GetMsg(50031)
        TbBtnConf.Text = MsgLoader.GetMsg(50032)
        TbBtnConf.ToolTipText = MsgLoader.GetMsg(50033)
        BtnSnapShot.ToolTipText = MsgLoader.GetMsg(50034)
        Me.Text = MsgLoader.GetMsg(50035)

    End Sub


End Class
