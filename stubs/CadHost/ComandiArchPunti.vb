' The host's commands for 013_ArchPunti: the point archive on ArchPunti.db (from its form the TAF
' import and the WGS84 latitudes are run), the ASCII import wizard, the text-file picker, the local
' reference system and the utility file import. The archive forms got the host's resource folder
' (ThpResDir: the data folder, holding ArchPunti.db and Taf) and its temporary folder (ThpTempDir).
Partial Public Class MainForm

    ' The archive last shown by the archive form: the local system reads the points' latitudes there.
    Public ArchivioScelto As String = ""

    ''' <summary>
    ''' Flag 1: the points exported to imparch.tmp (name, x, y, z, description separated by Chr(1))
    ''' become topo points of the document. Flag 2: plane coordinates of the point picked, searched
    ''' by the name of the first selected topo point; flag 3: its latitude, longitude and height.
    ''' </summary>
    Public Sub ArchivioPunti(ByVal flag As Short)
        Directory.CreateDirectory(CartellaTemp)
        Dim cerca As String = ""
        For i As Integer = Host.Documento.GetPuntiTopo.GetCount To 1 Step -1
            If Host.Documento.GetPuntiTopo.PointByIndex(i).Sel Then cerca = Host.Documento.GetPuntiTopo.PointByIndex(i).Nome
        Next
        Using f As New ArchPunti.frm_arch With {.ThpResDir = CartellaRisorse, .ThpTempDir = CartellaTemp, .Flag = flag, .NomePuntoCerca = cerca}
            f.ShowDialog(Me)
            ArchivioScelto = f.Controls.Find("ListTabelle", True)(0).Text
            If flag = 1 AndAlso f.FileEsp <> "" Then
                Dim righe() As String = File.ReadAllLines(f.FileEsp, System.Text.Encoding.Default)
                For Each riga As String In righe
                    Dim c() As String = riga.Split(Chr(1))
                    Dim p As CubeDoc.Types.PuntoTopo = Host.Documento.GetPuntiTopo.AddNewPoint()
                    p.Nome = c(0) : p.Pos.x = Val(c(1)) : p.Pos.y = Val(c(2)) : p.Pos.z = Val(c(3)) : p.Descrizione = c(4)
                Next
                Mostra("Punti dall'archivio " & ArchivioScelto & ": " & righe.Length)
            ElseIf flag = 2 And (f.cpX <> 0 Or f.cpY <> 0) Then
                Mostra("Coordinate: " & f.cpX & "; " & f.cpY & "; " & f.cpZ)
            ElseIf flag = 3 And (f.cpX <> 0 Or f.cpY <> 0) Then
                Mostra("Lat. " & f.cpX * 180 / Math.PI & "°, long. " & f.cpY * 180 / Math.PI & "°, quota " & f.cpZ)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The wizard's points: Tipo 0 topo points (name, position, description, code), Tipo 1 CAD
    ''' points (one-vertex plan entities).
    ''' </summary>
    Public Sub ImportaAscii()
        Using f As New ArchPunti.FrmImpASCII_graf
            f.ShowDialog(Me)
            If f.Annulla Or f.NomiP Is Nothing Then Mostra("Importazione ASCII annullata") : Exit Sub
            For i As Integer = 1 To f.NomiP.GetUpperBound(0)
                If f.Tipo = 0 Then
                    Dim p As CubeDoc.Types.PuntoTopo = Host.Documento.GetPuntiTopo.AddNewPoint()
                    p.Nome = f.NomiP(i) : p.Descrizione = f.Descr(i) : p.Code = f.CodeP(i)
                    p.Pos.x = f.Cx(i) : p.Pos.y = f.Cy(i) : p.Pos.z = f.Cz(i) : p.Layer = 1
                Else
                    Dim d As CubeDoc.Types.Disegno = Host.Documento.GetEntDisPianta.AddNewEntityOfType(1)
                    ReDim d.Vertex(1)
                    d.Vertex(1).x = f.Cx(i) : d.Vertex(1).y = f.Cy(i) : d.Vertex(1).z = f.Cz(i) : d.Layer = 1
                End If
            Next
            Mostra(If(f.Tipo = 0, "Punti topografici importati: ", "Punti CAD importati: ") & f.NomiP.GetUpperBound(0))
        End Using
    End Sub

    ' The text file and the separator chosen (as the field book's caller read them).
    Public Sub ImportaFileTesto()
        Using f As New ArchPunti.frmImpFileTesto With {.InputCosa = "filepunti", .CartellaLavoroAttuale = CartellaTemp}
            f.ShowDialog(Me)
            Mostra(If(f.Annulla, "File di testo annullato", "File di testo: " & f.FileTesto & ", separatore """ & f.Separatore.Replace(vbTab, "TAB") & """"))
        End Using
    End Sub

    ''' <summary>
    ''' The document's topo points whose latitude and longitude the archive last shown holds under
    ''' the same name go to the local-system dialog; the local E/N/H it computes become their
    ''' positions, and its settings stay in the document's reference system.
    ''' </summary>
    Public Sub SistemaLocale()
        Dim doc As CubeDoc.CubeDocument = Host.Documento
        Dim arch As New ArchPunti.GestArch With {.ThpResDir = CartellaRisorse}
        Dim punti As New CubeDoc.GeoPlusLocalsPtList, indici As New List(Of Integer)
        Dim lat, lon, qt As Double, descr As String = ""
        For i As Integer = 1 To doc.GetPuntiTopo.GetCount
            Dim p As CubeDoc.Types.PuntoTopo = doc.GetPuntiTopo.PointByIndex(i)
            If p.isDeleted OrElse ArchivioScelto = "" OrElse Not arch.RicavaLatLongPunto(p.Nome, ArchivioScelto, lat, lon, qt, descr) OrElse lat = 0 Then Continue For
            punti.Add(New CubeDoc.GeoPlusLocalsPtList.GeoPlusLocalsPtRec With {.name = p.Nome, .loc = p.Pos,
                      .geo = New CubeDoc.Types.co3g With {.Lat = lat * 180 / Math.PI, .Lon = lon * 180 / Math.PI, .Alt = qt}})
            indici.Add(i)
        Next
        Dim locale As Boolean = doc.GetRefSys.GetRefSysParams(False).refSysType = CubeDoc.CubeRefSys.RefSysTypeEnum.Local
        Using f As New ArchPunti.frm_Locale(locale, doc, punti)
            f.ShowDialog(Me)
            If f.Annulla Then Mostra("Sistema locale annullato") : Exit Sub
        End Using
        For k As Integer = 0 To indici.Count - 1
            doc.GetPuntiTopo.PointByIndex(indici(k)).Pos = punti.GetAt(k, False).loc
        Next
        Dim s As RefSystemDatum.Geodesia.VariabiliSistemaLocaleGPS = doc.GetRefSys.GetRefSysParams(False).gps_local
        Mostra("Sistema locale: origine " & s.NomePunto & " (" & s.EstPt & "; " & s.NordPt & "; " & s.QuotaPt & "), " & s.Elissoide & ", geoide " & s.Geoide &
               ", punti " & punti.GetCount)
    End Sub

    ' A utility file (cosa: image, db, gridigm) copied by the form into the data folder.
    Public Sub ImportaUtilita(ByVal cosa As String)
        Dim f As New ArchPunti.frmImportUtility With {.CosaCopia = cosa}
        f.ShowDialog(Me)
        Mostra("Importa file utilità (" & cosa & ") chiuso")
    End Sub

End Class
