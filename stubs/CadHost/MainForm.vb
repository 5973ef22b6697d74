' Stand-in for the CAD host's main window: one menu command per plug-in job, and a plain view of
' what the commands give back.
Public Class MainForm
    Inherits Form

    Public ComandoIniziale As String
    Public ReadOnly Vista As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
    Public ReadOnly Comandi As New Dictionary(Of String, Action)
    Private ReadOnly Barra As New MenuStrip
    Private ReadOnly MenuComandi As New ToolStripMenuItem("Comandi")

    Public Sub New()
        Text = "CadHost"
        Size = New Size(900, 600)
        Comandi.Add("Colori", AddressOf Colori)
        Comandi.Add("DTM SRTM3", Sub() DtmSrtm3("45", "11"))
        Comandi.Add("Attivazione", AddressOf Attivazione)
        Comandi.Add("Editor simboli", AddressOf EditorSimboli)
        Comandi.Add("Editor tipi linea", AddressOf EditorTipiLinea)
        Comandi.Add("Schizzo immagine", AddressOf SchizzoImmagine)
        Comandi.Add("Apri report", AddressOf ApriReport)
        Comandi.Add("Triangolazione", AddressOf Triangolazione)
        Comandi.Add("Caratteristiche punti GPS", AddressOf CaratteristicheGPS)
        Comandi.Add("Postprocessing GPS", AddressOf PostprocessingGPS)
        For Each nome As String In Comandi.Keys
            Dim n As String = nome
            MenuComandi.DropDownItems.Add(n, Nothing, Sub() Esegui(n))
        Next
        Barra.Items.Add(MenuComandi)
        Controls.Add(Vista)
        Controls.Add(Barra)
        MainMenuStrip = Barra
        AggiornaVista()
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        If ComandoIniziale <> "" Then Esegui(ComandoIniziale)
    End Sub

    Public Sub Esegui(ByVal nome As String)
        Comandi(nome).Invoke()
        ' Mono leaves the window disabled after a dialog that ends with Hide.
        Enabled = False
        Enabled = True
        AggiornaVista()
    End Sub

    ''' <summary>
    ''' Adds a line to the view.
    ''' </summary>
    Public Sub Mostra(ByVal testo As String)
        Vista.Items.Add(testo)
        Vista.TopIndex = Vista.Items.Count - 1
    End Sub

    ' Colour picker: the index the user picks (-10 none, -1 by layer).
    Public Function Colori() As Short
        Dim indice As Short = New frm_colori().IndexColorSel(-1)
        Mostra("Colore: " & indice)
        Return indice
    End Function

End Class
