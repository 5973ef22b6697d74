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
        Comandi.Add("DTM SRTM3", Sub() Chiedi({"Latitudine della tessera", "Longitudine della tessera"}, {"45", "11"}, Sub(v) DtmSrtm3(v(0), v(1))))
        Comandi.Add("Attivazione", AddressOf Attivazione)
        Comandi.Add("Editor simboli", AddressOf EditorSimboli)
        Comandi.Add("Editor tipi linea", AddressOf EditorTipiLinea)
        Comandi.Add("Schizzo immagine", AddressOf SchizzoImmagine)
        Comandi.Add("Apri report", AddressOf ApriReport)
        Comandi.Add("Triangolazione", AddressOf Triangolazione)
        Comandi.Add("Caratteristiche punti GPS", AddressOf CaratteristicheGPS)
        Comandi.Add("Postprocessing GPS", AddressOf PostprocessingGPS)
        Comandi.Add("Archivio punti", Sub() ArchivioPunti(1))
        Comandi.Add("Coordinate da archivio", Sub() ArchivioPunti(2))
        Comandi.Add("Lat. Long. da archivio", Sub() ArchivioPunti(3))
        Comandi.Add("Importa file ASCII", AddressOf ImportaAscii)
        Comandi.Add("Importa file di testo", AddressOf ImportaFileTesto)
        Comandi.Add("Sistema locale", AddressOf SistemaLocale)
        Comandi.Add("Importa immagine", Sub() ImportaUtilita("image"))
        Comandi.Add("Importa database", Sub() ImportaUtilita("db"))
        Comandi.Add("Importa grigliato IGM", Sub() ImportaUtilita("gridigm"))
        Comandi.Add("Pregeo", AddressOf Pregeo)
        Comandi.Add("Importa lavoro Pregeo", AddressOf ImportaLavoroPregeo)
        Comandi.Add("Dati libretto Pregeo", Sub() Chiedi({"Libretto Pregeo"}, {"1"}, Sub(v) DatiLibrettoPregeo(CInt(Val(v(0))))))
        Comandi.Add("Monografia PF", Sub() Chiedi({"Punto fiduciale"}, {"PF01/0010/H501"}, Sub(v) MonografiaPF(v(0))))
        Comandi.Add("Misurate", AddressOf Misurate)
        Comandi.Add("Sister", AddressOf Sister)
        Comandi.Add("Firma digitale", AddressOf FirmaDigitale)
        Comandi.Add("Sistema di riferimento", AddressOf SistemaDiRiferimento)
        Comandi.Add("Collegamento USB", Sub() CollegamentoUSB())
        Comandi.Add("Importa libretto", Sub() Libretto("loadfieldbook"))
        Comandi.Add("Apri libretto", Sub() Libretto("openfieldbook"))
        Comandi.Add("Nuovo libretto", Sub() Libretto("newfieldbook"))
        Comandi.Add("Libretto del lavoro", Sub() Libretto("fromfieldbook"))
        Comandi.Add("Libretto R1Plus", Sub() Libretto("r1plus"))
        Comandi.Add("Libretto R2/R2SPlus", Sub() Libretto("r2/r2splus"))
        Comandi.Add("Libretto R2LPlus", Sub() Libretto("r2lplus"))
        Comandi.Add("Libretto FieldGenius", Sub() Libretto("r2wfg"))
        Comandi.Add("Libretto SurvCE", Sub() Libretto("r2wsc"))
        Comandi.Add("Libretto AntasMobile", Sub() Libretto("r2wam"))
        Comandi.Add("Schema libretto", AddressOf SchemaDelLibretto)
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

    ' The values the real host took from the drawing: the user is asked each one, the present value
    ' as default; Cancel or an empty answer ends the command.
    Private Sub Chiedi(ByVal domande() As String, ByVal valori() As String, ByVal lavoro As Action(Of String()))
        For i As Integer = 0 To domande.Length - 1
            valori(i) = InputBox(domande(i), Text, valori(i))
            If valori(i) = "" Then Exit Sub
        Next
        lavoro(valori)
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
