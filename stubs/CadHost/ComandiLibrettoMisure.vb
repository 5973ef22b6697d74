' The host's commands for 011_LibrettoMisure: the field book from an instrument file, from the
' instrument's USB storage, from a data collector, from a saved book, from the job's own books, or
' new; and the options of the book's sketch. The host handed the form its temporary and resource
' folders, the job's folders and layers, the names of the job's books and the job's points, and
' took the points it gave back into its document, on the layers the form names.
Partial Public Class MainForm

    ' The job's field books: name and saved text (the book file the form writes), in job order.
    Public ReadOnly NomiLibretti As New List(Of String)
    Public ReadOnly TestiLibretti As New List(Of String)
    Public ReadOnly SchemaLibretto As New ValoriSchemaLibretto(Me)

    ''' <summary>
    ''' Opens the field book form for the task tipo (a TipoOperazione of the form); when the form
    ''' hands back its points they go into the document, and its book into the job, in place of the
    ''' book it names in LavoroDaCancellare.
    ''' </summary>
    Public Sub Libretto(ByVal tipo As String)
        Directory.CreateDirectory(CartellaTemp)
        Directory.CreateDirectory(Path.Combine(CartellaLavoro, "Foto"))
        LibrettoMisure.globalVariables_LibrettiMisure.globalVariables.setExternalIntValue(0, 0)
        Dim doc As CubeDoc.CubeDocument = Host.Documento
        Dim punti As New List(Of String)
        For i As Integer = 1 To doc.GetPuntiTopo.GetCount
            Dim p As CubeDoc.Types.PuntoTopo = doc.GetPuntiTopo.PointByIndex(i)
            If Not p.isDeleted Then punti.Add(String.Join(Chr(1), p.Nome, p.Pos.x, p.Pos.y, p.Pos.z, p.Descrizione))
        Next
        File.WriteAllLines(Path.Combine(CartellaTemp, "TopoPointJob.tmp"), punti, System.Text.Encoding.Default)
        If tipo = "fromfieldbook" Then
            If NomiLibretti.Count = 0 Then Mostra("Nessun libretto nel lavoro") : Exit Sub
            File.WriteAllText(Path.Combine(CartellaTemp, "FieldBook.mis"), NomiLibretti.Last & vbCrLf & TestiLibretti.Last, System.Text.Encoding.Default)
        End If
        Using f As New LibrettoMisure.frm_leggeFileLibretto(doc) With {.TipoOperazione = tipo, .ThpTempDir = CartellaTemp, .DefaultResDir = Host.CartellaDati,
                .CartellaLavoroAttuale = CartellaLavoro, .CartellaFoto = Path.Combine(CartellaLavoro, "Foto"), .CartellaDB = CartellaLavoro,
                .TotLibretti = NomiLibretti.Count, .NomeLib = NomiLibretti.ToArray}
            For i As Integer = 1 To doc.GetLayers.GetCount
                If Not doc.GetLayers.LayerByIndex(i).IsDeleted Then f.ListBoxLayer.Items.Add(New CubeDoc.Types.ListBoxItemWithID(doc.GetLayers.LayerByIndex(i).Nome, i))
            Next
            f.ShowDialog(Me)
            If Not f.InserisciInLavoro OrElse f.Annulla Then Mostra("Libretto non inserito nel lavoro") : Exit Sub
            If f.LavoroDaCancellare > 0 Then
                For i As Integer = 1 To doc.GetPuntiTopo.GetCount
                    If doc.GetPuntiTopo.PointByIndex(i).idLibretto = f.LavoroDaCancellare Then doc.GetPuntiTopo.PointByIndex(i).MarkAsDeleted()
                Next
                NomiLibretti(f.LavoroDaCancellare - 1) = f.NomeLibretto
                TestiLibretti(f.LavoroDaCancellare - 1) = If(f.FileLibretto = "", "", File.ReadAllText(f.FileLibretto, System.Text.Encoding.Default))
            Else
                NomiLibretti.Add(f.NomeLibretto)
                TestiLibretti.Add(If(f.FileLibretto = "", "", File.ReadAllText(f.FileLibretto, System.Text.Encoding.Default)))
            End If
            Dim numero As Short = CShort(If(f.LavoroDaCancellare > 0, f.LavoroDaCancellare, NomiLibretti.Count))
            Dim n As Integer = 0
            For Each c As LibrettoMisure.frm_leggeFileLibretto.CtPunti In If(f.CoordP, {})
                If c.Tipo = -10 OrElse c.Nome = "" Then Continue For
                ' Stations of the book (IndP 0), its known points (type 2) and the other points.
                Dim tipoPunto As Integer = If(c.IndS > 0 AndAlso c.IndP = 0, 1, If(PuntoNoto(c.Nome), 2, 0))
                Dim layer As String = {f.LayerPuntiDet, f.LayerPuntiStazione, f.LayerPuntiNoti}(tipoPunto)
                Dim simbolo As Short = {LibrettoMisure.VarGlobal.NumeroSimboloDet, LibrettoMisure.VarGlobal.NumeroSimboloStaz, LibrettoMisure.VarGlobal.NumeroSimboloNoto}(tipoPunto)
                Dim colore As Short = {LibrettoMisure.VarGlobal.colorePuntiDet, LibrettoMisure.VarGlobal.colorePuntiStazione, LibrettoMisure.VarGlobal.colorePuntiNoti}(tipoPunto)
                Dim pt As CubeDoc.Types.PuntoTopo = doc.GetPuntiTopo.AddNewPoint()
                pt.Nome = c.Nome : pt.Pos.x = c.Cx : pt.Pos.y = c.Cy : pt.Pos.z = c.Cz : pt.Descrizione = c.Info
                pt.Layer = CShort(doc.GetLayers.LayerIndexByLayerRef(doc.GetLayers.LayerByNameEx(layer, True, 0)))
                pt.Simbolo = simbolo : pt.ColoreSimb = colore : pt.DimSimb = LibrettoMisure.VarGlobal.DimSimboliTopo
                pt.NomeFont = LibrettoMisure.VarGlobal.NomeFonteTXT : pt.HFont = LibrettoMisure.VarGlobal.DimTestiFonte : pt.ColoreTxt = LibrettoMisure.VarGlobal.coloreTestiFonte
                pt.idLibretto = numero : pt.idStaz = CShort(c.IndS) : pt.idPoint = CShort(c.IndP)
                n += 1
            Next
            Mostra("Libretto " & f.NomeLibretto & ": " & n & " punti nel lavoro")
        End Using
    End Sub

    ' A station or point of the book with known coordinates (type 2).
    Private Shared Function PuntoNoto(ByVal nome As String) As Boolean
        For Each s As LibrettoMisure.VarGlobal.PuntoLib_L In If(LibrettoMisure.VarGlobal.FieldBook, {})
            If s.NomeStazione = nome AndAlso s.TipoStazione = 2 Then Return True
            For k As Integer = 1 To If(s.NomePunto Is Nothing, 0, s.NomePunto.Length)
                If s.NomePunto(k - 1) = nome AndAlso s.TipoPunto(k - 1) = 2 Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' The options of the book's sketch, kept in the host's settings.
    ''' </summary>
    Public Sub SchemaDelLibretto()
        SchemaLibretto.LoadFromSettings()
        Using f As New LibrettoMisure.frm_SchemaLibretto(SchemaLibretto)
            If f.ShowDialog(Me) <> DialogResult.OK Then Mostra("Schema libretto annullato") : Exit Sub
        End Using
        SchemaLibretto.storeInSettings()
        Mostra("Schema libretto: GPS " & SchemaLibretto.visualizzaCollegamentiGPS & " colore " & SchemaLibretto.ColoreGPS & " stampa " & SchemaLibretto.StampaGPS &
               ", polare " & SchemaLibretto.visualizzaCollegamentiPolare & " colori " & SchemaLibretto.Colorestazioneavanti & "/" & SchemaLibretto.Colorepuntoorientamento & " stampa " & SchemaLibretto.StampaPolare)
    End Sub

End Class

''' <summary>
''' The host's values of the book's sketch, in a settings file of its temporary folder.
''' </summary>
Public Class ValoriSchemaLibretto
    Inherits LibrettoMisure.VarGlobal.structVariabiliSchemaLibrettoAbstract

    Private ReadOnly Finestra As MainForm

    Public Sub New(ByVal finestra As MainForm)
        Me.Finestra = finestra
    End Sub

    Private ReadOnly Property FileImpostazioni As String
        Get
            Return Path.Combine(Finestra.CartellaTemp, "SchemaLibretto.txt")
        End Get
    End Property

    Public Overrides Sub storeInSettings()
        Directory.CreateDirectory(Finestra.CartellaTemp)
        File.WriteAllText(FileImpostazioni, String.Join(";", visualizzaCollegamentiGPS, visualizzaCollegamentiPolare, ColoreGPS, Colorestazioneavanti, Colorepuntoorientamento, StampaGPS, StampaPolare))
    End Sub

    Public Overrides Sub LoadFromSettings()
        If Not File.Exists(FileImpostazioni) Then Exit Sub
        Dim v() As String = File.ReadAllText(FileImpostazioni).Split(";"c)
        visualizzaCollegamentiGPS = CBool(v(0)) : visualizzaCollegamentiPolare = CBool(v(1))
        ColoreGPS = CShort(v(2)) : Colorestazioneavanti = CShort(v(3)) : Colorepuntoorientamento = CShort(v(4))
        StampaGPS = CBool(v(5)) : StampaPolare = CBool(v(6))
    End Sub

End Class
