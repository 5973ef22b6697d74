' Stand-in for the CAD host's "Postprocessing GPS" command: it read the field controller's database
' (008's Point and GPSCoordinate tables), filled the post-processing form with the GPS points and
' their time windows, ran it from the folder of the RTKLIB templates (Static.Conf, Kinematic.Conf)
' and took the corrected points into the drawing as the form said (GPS points replaced, or a new
' GPS book), on the layer, colour and symbol that 006's settings give for each solution type.
Partial Public Class MainForm

    Public Sub PostprocessingGPS()
        Using dlg As New OpenFileDialog With {.Filter = "Database del controller (*.db)|*.db|Tutti i file (*.*)|*.*"}
            If dlg.ShowDialog(Me) = DialogResult.OK Then PostprocessingGPS(dlg.FileName)
        End Using
    End Sub

    Public Sub PostprocessingGPS(ByVal database As String)
        Dim punti As List(Of CubeADriver.Table_Point.ContentValues)
        Dim gps As IDictionary(Of String, CubeADriver.Table_GPSCoordinate.ContentValues)
        Using db As New System.Data.SQLite.SQLiteConnection("Data Source=" & database)
            db.Open()
            punti = New CubeADriver.Table_Point().LoadAllPoints(True, db).Where(Function(p) p.GPSID <> "" And p.StartTime <> "").ToList
            gps = New CubeADriver.Table_GPSCoordinate().LoadAllGPSCoordinates(True, db)
        End Using
        Dim libretto As String = Path.GetFileNameWithoutExtension(database)
        Dim f As New Postprocessing.frm_postprocessing(Host.Documento)
        f.ThpTempDir = ThpTempDir()
        f.CartellaLavoroAttuale = Path.GetDirectoryName(database) & Path.DirectorySeparatorChar
        f.NomiLibretti = {libretto}
        ReDim f.PostProcessPoint(punti.Count - 1)
        For i As Integer = 0 To punti.Count - 1
            Dim p As CubeADriver.Table_Point.ContentValues = punti(i), g = gps(p.GPSID)
            Dim pp As Postprocessing.frm_postprocessing.pp = Nothing
            pp.Libretto = libretto : pp.Nome = p.Name : pp.Stato = g.Pos_State : pp.Hp = g.Antenna_AntennaHeight
            Dim w As Integer, s As Double, inizio As Date = Date.Parse(p.StartTime), fine As Date = Date.Parse(p.EndTime)
            RefSystemDatum.Geodesia.TrasformaTOC(inizio.Year, inizio.Month, inizio.Day, inizio.Hour, inizio.Minute, inizio.Second, w, s)
            pp.StartWeek = w : pp.StartSeconds = s
            RefSystemDatum.Geodesia.TrasformaTOC(fine.Year, fine.Month, fine.Day, fine.Hour, fine.Minute, fine.Second, w, s)
            pp.EndWeek = w : pp.EndSeconds = s
            pp.Measured.Lat = p.Latitude : pp.Measured.Lon = p.Longitude : pp.Measured.Alt = p.Altitude
            RefSystemDatum.Geodesia.Da_Geografiche_a_Geocentriche(p.Latitude * Math.PI / 180, p.Longitude * Math.PI / 180, p.Altitude, pp.Geocentrica.x, pp.Geocentrica.y, pp.Geocentrica.z, 6378137.0, 0.00669437999014)
            pp.MeasCoord.x = p.East : pp.MeasCoord.y = p.North : pp.MeasCoord.z = p.Height
            f.PostProcessPoint(i) = pp
            f.DataGridViewPunti.Rows.Add(True, libretto, p.Name, pp.Hp.ToString, p.StartTime, (fine - inizio).TotalSeconds.ToString, pp.Stato)
        Next
        f.WeekMin = f.PostProcessPoint.DefaultIfEmpty.Min(Function(q) q.StartWeek)
        f.SecMin = f.PostProcessPoint.DefaultIfEmpty.Min(Function(q) q.StartSeconds + (q.StartWeek - f.WeekMin) * 604800.0)
        f.SecMax = f.PostProcessPoint.DefaultIfEmpty.Max(Function(q) q.EndSeconds + (q.EndWeek - f.WeekMin) * 604800.0)
        Dim cartella As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = Host.CartellaDati
        f.ShowDialog(Me)
        Environment.CurrentDirectory = cartella
        If f.Annulla Then Mostra("Postprocessing annullato") : Exit Sub
        ' Layer, colour and symbol of each solution type, as 006's dialog reads them from its settings.
        Dim c As New CaratteristichePuntiGPS.frm_caratteristichePuntiGPS(Host.Documento) With {.ShowInTaskbar = False}
        c.Show(Me) : c.Close()
        Dim tipi As New Dictionary(Of String, Tuple(Of String, Short, Short)) From {
            {"fixed", Tuple.Create(c.LayerFixed, c.ColoreFixed, c.NumeroSimboloFixed)}, {"float", Tuple.Create(c.LayerFloat, c.ColoreFloat, c.NumeroSimboloFloat)},
            {"sbas", Tuple.Create(c.LayerSbas, c.ColoreSbas, c.NumeroSimboloSbas)}, {"dgps", Tuple.Create(c.LayerDgps, c.ColoreDgps, c.NumeroSimboloDGps)},
            {"single", Tuple.Create(c.LayerSingle, c.ColoreSingle, c.NumeroSimboloSingle)}, {"ppp", Tuple.Create(c.LayerPPP, c.ColorePPP, c.NumeroSimboloPPP)}}
        Dim doc As CubeDoc.CubeDocument = Host.Documento, n As Integer = 0
        For Each pp As Postprocessing.frm_postprocessing.pp In f.PostProcessPoint
            If pp.Valido <> 0 Or Not tipi.ContainsKey(pp.NuovoStato) Then Continue For
            Dim nome As String = If(f.SostituirePuntiGPS, pp.Nome, pp.Nome & f.EstensioneNomi)
            Dim pt As CubeDoc.Types.PuntoTopo = Nothing
            If f.SostituirePuntiGPS Then pt = Enumerable.Range(1, doc.GetPuntiTopo.GetCount).Select(Function(k) doc.GetPuntiTopo.PointByIndex(k)).FirstOrDefault(Function(q) Not q.isDeleted AndAlso q.Nome = nome)
            If pt Is Nothing Then pt = doc.GetPuntiTopo.AddNewPoint()
            Dim t As Tuple(Of String, Short, Short) = tipi(pp.NuovoStato)
            pt.Nome = nome : pt.Code = pp.NuovoStato : pt.Descrizione = If(f.SostituirePuntiGPS, pp.Libretto, f.NuovoLibrettoGPS)
            pt.Pos.x = pp.NewCoordinates.x : pt.Pos.y = pp.NewCoordinates.y : pt.Pos.z = pp.NewCoordinates.z
            pt.sqmX = CSng(pp.StDevE) : pt.sqmY = CSng(pp.StDevN) : pt.sqmZ = CSng(pp.StDevQ)
            pt.Layer = CShort(doc.GetLayers.LayerIndexByLayerRef(doc.GetLayers.LayerByNameEx(t.Item1, True, 0)))
            pt.ColoreSimb = t.Item2 : pt.Simbolo = t.Item3
            n += 1
        Next
        Mostra(If(f.SostituirePuntiGPS, "Punti GPS sostituiti: ", "Nuovo libretto GPS " & f.NuovoLibrettoGPS & ": ") & n & " punti")
    End Sub

End Class
