Imports RefSystemDatum
Imports System.Globalization

' IGM grids, geoid files and the binary grids of Grids, on small synthetic files.
Public Class GrigliatiTests

    Private Shared Function Nodi(n As Integer, valore As Func(Of Integer, Double)) As IEnumerable(Of String)
        Return Enumerable.Range(0, n).Select(Function(s) valore(s).ToString(CultureInfo.InvariantCulture))
    End Function

    ''' <summary>
    ''' An IGM .gk1 grid (layout CaricaGrigliatoItaliano reads) with its corners at 41°N 12°E and the
    ''' geoid at 41.05°N 12.1°E. Shifts in seconds: ED50-Roma40 lat 1.8; ETRF89-Roma40 lat 3.6, lon
    ''' 3.6 per column from 3.6; ETRF89-2000 lat 0.036, height 0.01 per row from 0.01; geoid 40 + column.
    ''' </summary>
    Friend Shared Sub ScriveGrigliato(nome As String)
        Dim r As New List(Of String) From {"", "", "", ""}
        r.AddRange(Nodi(36, Function(s) 1.8)) : r.AddRange(Nodi(36, Function(s) 0)) : r.AddRange({"", ""})
        r.AddRange(Nodi(36, Function(s) 3.6)) : r.AddRange(Nodi(36, Function(s) 3.6 * (1 + s Mod 6))) : r.AddRange({"41", "12", "", ""})
        r.AddRange(Nodi(36, Function(s) 0.036)) : r.AddRange(Nodi(36, Function(s) 0)) : r.AddRange(Nodi(36, Function(s) 0.01 * (1 + s \ 6)))
        r.AddRange({"41", "12", "", ""})
        r.AddRange(Nodi(140, Function(s) 40 + s Mod 14)) : r.AddRange({"41.05", "12.1"})
        File.WriteAllLines(nome, r)
    End Sub

    <Fact>
    Public Sub GrigliatoIgmWgs84Roma40EEtrf2000Etrf89()
        Dim nome As String = Path.GetTempFileName & ".gk1"
        ScriveGrigliato(nome)
        Dim g As Integer, tipo As String = ""
        Geodesia.CaricaGrigliatoItaliano(nome, g, tipo)
        Assert.Equal("K", tipo)
        Dim fi, la, q As Double
        ' shift column 2.48, geoid column 6.3
        Assert.True(Geodesia.TrasformaWGS84_Roma40(41.2, 12.31, 100, g, "Roma 40", False, fi, la, q))
        Assert.Equal(41.2 - 0.001, fi, 9) : Assert.Equal(12.31 - 3.6 * 3.48 / 3600, la, 9) : Assert.Equal(100 - 46.3, q, 6)
        Geodesia.TrasformaWGS84_Roma40(41.2, 12.31, 100, g, "Roma 40", True, fi, la, q)
        Assert.Equal(41.2 - 0.0005, fi, 9) ' UTM files: the ED50 shift is added back
        Assert.False(Geodesia.TrasformaWGS84_Roma40(40.9, 12.31, 100, g, "Roma 40", False, fi, la, q))
        ' north of the shift grid, and inside it but south or north of the geoid
        For Each lat As Double In {41.6, 41.02, 41.38}
            Assert.False(Geodesia.TrasformaWGS84_Roma40(lat, 12.31, 100, g, "Roma 40", False, fi, la, q))
        Next
        fi = 41.2 : la = 12.31 : q = 100
        Assert.True(Geodesia.TrasformaETRF2000_ETRF89(fi, la, q, g))
        Assert.Equal(41.2 - 0.00001, fi, 9) : Assert.Equal(12.31, la, 9) : Assert.Equal(100 - 0.034, q, 9)
        fi = 41.2 : la = 11.9
        Assert.False(Geodesia.TrasformaETRF2000_ETRF89(fi, la, q, g))
        fi = 41.6 : la = 12.31 ' north of the grid
        Assert.False(Geodesia.TrasformaETRF2000_ETRF89(fi, la, q, g))
        File.Delete(nome)
    End Sub

    ''' <summary>A 4×4 geoid, 1° cells from 40°N 10°E, with N = 30 + 10 (lat - 40) + (lon - 10).</summary>
    Private Shared Function Geoide(lat As Double, lon As Double) As Single
        Return CSng(30 + 10 * (lat - 40) + (lon - 10))
    End Function

    <Fact>
    Public Sub GeoideGgfGeoGrd()
        RefDatumDialogoTests.ConDatiInCopia(
            Sub(d)
                Dim cartella As String = AppShared.FolderSetter.GetDataFolder() & "Geoids\"
                ' .ggf and .geo: binary header at byte 48, Single nodes rows north to south
                For Each ext As String In {".ggf", ".geo"}
                    Using w As New BinaryWriter(File.Create(d & "Geoids/prova" & ext))
                        w.Write(New Byte(47) {})
                        If ext = ".geo" Then w.Write(1S)
                        For Each v As Double In {40, 43, 10, 13, 1, 1} : w.Write(v) : Next
                        w.Write(4) : w.Write(4)
                        If ext = ".ggf" Then w.Write(New Byte(41) {})
                        For r As Integer = 0 To 3
                            For c As Integer = 0 To 3 : w.Write(Geoide(43 - r, 10 + c)) : Next
                        Next
                    End Using
                    Dim q As Double
                    ' the file held by another reader that shares reading only, as a read-only file: it is only read
                    Using lettore As New FileStream(d & "Geoids/prova" & ext, FileMode.Open, FileAccess.Read, FileShare.Read)
                        Assert.True(GeoidesOffice.SetGeoide(cartella & "prova" & ext))
                        Assert.True(GeoidesOffice.LetturaGeoide(41.5, 11.25, 100, q))
                    End Using
                    Assert.Equal(100 - Geoide(41.5, 11.25), q, 4)
                    ' points on the edges of the cell just read belong to the cells beside it
                    For Each p As Double() In {New Double() {41, 11.25}, New Double() {41.5, 12}}
                        Assert.True(GeoidesOffice.LetturaGeoide(p(0), p(1), 100, q))
                        Assert.Equal(100 - Geoide(p(0), p(1)), q, 4)
                    Next
                    Assert.False(GeoidesOffice.LetturaGeoide(43.5, 11.25, 100, q))
                Next
                ' a grid whose file is missing: no call takes the cells of the grid read before
                Dim m As Double
                Assert.True(GeoidesOffice.SetGeoide(cartella & "EGM2008.2_5"))
                Assert.False(GeoidesOffice.LetturaGeoide(41.5, 11.25, 100, m))
                Assert.False(GeoidesOffice.LetturaGeoide(41.5, 11.25, 100, m))
                ' .grd (values 5 up): text, rows south to north, "N" no data; a cell with one missing corner gives the mean of the others
                Dim righe As New List(Of String) From {"40", "10", "43", "13", "3", "3"}
                For r As Integer = 0 To 3
                    For c As Integer = 0 To 3 : righe.Add(If(r = 3 And c = 3, "N", (Geoide(40 + r, 10 + c) + 5).ToString(CultureInfo.InvariantCulture))) : Next
                Next
                File.WriteAllLines(d & "Geoids/prova.grd", righe)
                Dim h As Double
                Assert.True(GeoidesOffice.SetGeoide(cartella & "prova.grd"))
                For Each p As Double() In {New Double() {41.5, 11.25}, New Double() {40.5, 11.25}, New Double() {42.5, 11.25}}
                    Assert.True(GeoidesOffice.LetturaGeoide(p(0), p(1), 100, h))
                    Assert.Equal(95 - Geoide(p(0), p(1)), h, 4)
                Next
                For Each p As Double() In {New Double() {42, 11.25}, New Double() {41.5, 12}}
                    Assert.True(GeoidesOffice.LetturaGeoide(p(0), p(1), 100, h))
                    Assert.Equal(95 - Geoide(p(0), p(1)), h, 4)
                Next
                GeoidesOffice.LetturaGeoide(42.5, 12.5, 100, h)
                Assert.Equal(95 - (Geoide(42, 12) + Geoide(42, 13) + Geoide(43, 12)) / 3, h, 4)
            End Sub)
    End Sub

    ''' <summary>Binary grid: 48-byte header of six doubles, then nodes row by row from the south.</summary>
    Private Shared Function Binario(min As Double, passo As Double, n As Integer, nodo As Func(Of Double, Double, Double()), nome As String) As String
        Dim f As String = Path.Combine(Path.GetTempPath, nome)
        Using w As New BinaryWriter(File.Create(f))
            For Each v As Double In {min, min + passo * (n - 1), min, min + passo * (n - 1), passo, passo} : w.Write(v) : Next
            For r As Integer = 0 To n - 1
                For c As Integer = 0 To n - 1
                    For Each v As Double In nodo(min + c * passo, min + r * passo) : w.Write(v) : Next
                Next
            Next
        End Using
        Return f
    End Function

    <Fact>
    Public Sub GridsInterpolazioneCubica()
        ' planimetric: planes come back exactly between nodes
        Dim fEN As String = Binario(0, 100, 5, Function(e, n) {0.1 + 0.001 * e - 0.002 * n, 0.5 * e / 1000 + n / 1000}, "prova_stereo30.bin")
        Dim e0, e1, n0, n1, dE, dN As Double
        Assert.True(Grids.LeggeTestaBinarioEstNord(fEN, e0, e1, n0, n1))
        Assert.Equal({0.0, 400, 0, 400, 30}, {e0, e1, n0, n1, Grids.Stereo})
        Assert.True(Grids.InterpolazioneCubicaEstNord(150, 270, dE, dN))
        Assert.Equal(0.1 + 0.15 - 0.54, dE, 9) : Assert.Equal(0.075 + 0.27, dN, 9)
        Assert.False(Grids.InterpolazioneCubicaEstNord(50, 270, dE, dN))
        ' heights: a node value at the node, and a no-data node (999) refuses the cell
        Dim fQ As String = Binario(10, 0.5, 5, Function(lon, lat) {If(lon = 10 And lat = 10, 999, lon * lat * lat)}, "prova_q.bin")
        Dim q As Double = -1
        Assert.True(Grids.LeggeTestaBinarioQuota(fQ))
        Assert.True(Grids.InterpolazioneCubicaQuota(11, 11, 200, q))
        Assert.Equal(200 - 11 * 11 * 11, q, 9)
        q = -1
        Assert.False(Grids.InterpolazioneCubicaQuota(10.7, 10.7, 200, q))
        Assert.Equal(-1, q)
        Assert.False(Grids.LeggeTestaBinarioQuota(fQ & ".no"))
        File.Delete(fEN) : File.Delete(fQ)
    End Sub

    <Fact>
    Public Sub HelmertInvDisfaHelmert()
        For Each s As Integer In {70, 30}
            Grids.Stereo = s
            Dim E As Double = 1520000, N As Double = 4650000
            Grids.Helmert(E, N)
            Assert.True(Math.Abs(E - 1520000) > 100)
            Grids.HelmertInv(E, N)
            Assert.Equal(1520000, E, 2) : Assert.Equal(4650000, N, 2)
        Next
    End Sub

End Class
