Imports RefSystemDatum

''' <summary>
''' Each test loads the shared projection and datum state of Geodesia first, because the conversions
''' below read that state rather than taking it as arguments.
''' </summary>
Public Class GeodesiaTests
    ''' <summary>
    ''' Factor from degrees to radians, e.g. 180 * G = π. Geodesia's coordinate arguments are in
    ''' radians.
    ''' </summary>
    Private Const G As Double = Math.PI / 180

    ''' <summary>Loads a projection as LeggeDatumProiezioni does (angles in degrees) and runs SceltaProiezione.</summary>
    Private Shared Sub Carica(num As Integer, a As Double, invF As Double, lat0 As Double, lon0 As Double, k As Double, FE As Double, FN As Double, p1 As Double, p2 As Double, az As Double, rg As Double)
        ' The inverse flattening goes into Flat, and the projection is worked out later from these
        ' fields.
        Geodesia.DatumR.AsseA = a : Geodesia.DatumR.Flat = invF
        ' ProiezioneR keeps the angles in degrees, together with the scale factor and the false
        ' easting and northing.
        Geodesia.ProiezioneR = New Geodesia.SistemaProiezione With {.NumeroProiezione = num, .Lat0 = lat0, .Long0 = lon0, .FattoreScala = k, .Est0 = FE, .Nord0 = FN, .Psud = p1, .Pnord = p2, .Az = az, .RectG = rg}
        ' The radian copy holds only the angular parameters, so each angle is written twice in two
        ' units.
        Geodesia.ProiezioneRL = New Geodesia.SistemaProiezione_1 With {.Lat0 = lat0 * G, .Long0 = lon0 * G, .Psud = p1 * G, .Pnord = p2 * G, .Az = az * G, .RectG = rg * G}
        ' Called last, so it runs on the parameters just set.
        Geodesia.SceltaProiezione()
    End Sub

    ' EPSG Guidance Note 7-2 worked examples: method, ellipsoid, parameters, point, easting/northing (westing/southing)
    <Theory>
    <InlineData(9807, 6377563.396, 299.3249646, 49, -2, 0.9996012717, 400000, -100000, 0, 0, 0, 0, 50.5, 0.5, 577274.99, 69740.5)>
    <InlineData(9808, 6378137, 298.257223563, 0, 29, 1, 0, 0, 0, 0, 0, 0, -25.73202833, 28.28263306, 71984.49, 2847342.74)>
    <InlineData(9802, 6378206.4, 294.9786982, 27.8333333333, -99, 1, 609601.2192, 0, 28.3833333333, 30.2833333333, 0, 0, 28.5, -96, 903277.7965, 77650.94)>
    <InlineData(9801, 6378206.4, 294.9786982, 18, -77, 1, 250000, 150000, 0, 0, 0, 0, 17.93216667, -76.94368333, 255966.58, 142493.51)>
    <InlineData(9817, 6378249.2, 293.4660213, 34.65, 37.35, 0.9996256, 300000, 300000, 0, 0, 0, 0, 37.5215625, 34.13646972, 15707.96, 623165.96)>
    <InlineData(9819, 6377397.155, 299.1528128, 49.5, 24.8333333333, 0.9999, 0, 0, 78.5, 0, 30.2881397527778, 0, 50.20901167, 16.84977194, 568990.91, 1050538.71)>
    <InlineData(9804, 6377397.155, 299.1528128, 0, 110, 0.997, 3900000, 900000, 0, 0, 0, 0, -3, 120, 5009726.58, 569150.82)>
    <InlineData(9805, 6378245, 298.3, 0, 51, 1, 0, 0, 42, 0, 0, 0, 53, 53, 165704.29, 5171848.07)>
    <InlineData(9806, 31706587.88, 294.26068, 10.4416666667, -61.3333333333, 1, 430000, 325000, 0, 0, 0, 0, 10, -62, 66644.94, 82536.22)>
    <InlineData(9809, 6377397.155, 299.15281, 52.1561605556, 5.3876388889, 0.9999079, 155000, 463000, 0, 0, 0, 0, 53, 6, 196105.283, 557057.739)>
    <InlineData(9812, 6377298.556, 300.8017, 4, 115, 0.99984, 0, 0, 0, 0, 53.3158204722, 53.1301023611, 5.3872535833, 115.8055054444, 679245.73, 596562.78)>
    <InlineData(9815, 6377298.556, 300.8017, 4, 115, 0.99984, 590476.87, 442857.65, 0, 0, 53.3158204722, 53.1301023611, 5.3872535833, 115.8055054444, 679245.73, 596562.78)>
    <InlineData(9820, 6378137, 298.257222101, 52, 10, 1, 4321000, 3210000, 0, 0, 0, 0, 50, 5, 3962799.45, 2999718.85)>
    <InlineData(9829, 6378137, 298.257223563, -71, 70, 1, 6000000, 6000000, 0, 0, 0, 0, -75, 120, 7255380.79, 7053389.56)>
    <InlineData(9832, 6378206.4, 294.9786982, 9.5467083333, 138.1687444444, 1, 40000, 60000, 0, 0, 0, 0, 9.5965258333, 138.19303, 42665.9, 65509.82)>
    <InlineData(9831, 6378206.4, 294.9786982, 13.4724663528, 144.7487507056, 1, 50000, 50000, 0, 0, 0, 0, 13.3390384611, 144.6353313, 37712.48, 35242.0)>
    Public Sub ProiezioneEsempioEpsgAndataERitorno(num As Integer, a As Double, invF As Double, lat0 As Double, lon0 As Double, k As Double, FE As Double, FN As Double, p1 As Double, p2 As Double, az As Double, rg As Double, lat As Double, lon As Double, E As Double, N As Double)
        ' The inline values are, in order: method number, semi-major axis, inverse flattening, the
        ' projection parameters, then the published point and its easting/northing.
        Carica(num, a, invF, lat0, lon0, k, FE, FN, p1, p2, az, rg)
        Dim x, y, fi, la As Double
        Geodesia.Da_Geografiche_a_Cartesiane("", lat * G, lon * G, x, y)
        ' The published figures are met within ±5 cm. For example, 9807 needs x between 577274.94
        ' and 577275.04.
        Assert.InRange(x, E - 0.05, E + 0.05)
        Assert.InRange(y, N - 0.05, N + 0.05)
        ' The inverse gets a new, empty ReferenceSystem, so it works only from the projection
        ' loaded by Carica.
        Geodesia.Da_Cartografiche_a_Geografiche(New Geodesia.ReferenceSystem, x, y, fi, la)
        ' 0.0000002° is about 2 cm along a meridian (1° ≈ 111 km), which matches the ±5 cm
        ' tolerance of the forward step.
        Assert.InRange(fi / G, lat - 0.0000002, lat + 0.0000002)
        Assert.InRange(la / G, lon - 0.0000002, lon + 0.0000002)
    End Sub

    ' Methods with no worked example above: forward then inverse gives the point back
    <Theory>
    <InlineData(9833, 6378306.3696, 293.4663077, -16.25, 179.3333333333, 1, 251727.9155, 334519.9530, 0, 0, 0, 0)>
    <InlineData(9813, 6378388, 297, -18.9, 46.4372291667, 0.9995, 400000, 800000, 0, 0, 18.9, 0)>
    <InlineData(9834, 6378137, 0, 30, 0, 1, 0, 0, 0, 0, 0, 0)>
    <InlineData(9828, 6377397.155, 299.1528128, 39.6666666667, -8.1319061111, 1, 0, 0, 0, 0, 0, 0)>
    <InlineData(9818, 6378160, 298.25, 0, -54, 1, 5000000, 10000000, 0, 0, 0, 0)>
    <InlineData(9822, 6378137, 298.257222101, 23, -96, 1, 0, 0, 29.5, 45.5, 0, 0)>
    Public Sub ProiezioneAndataERitorno(num As Integer, a As Double, invF As Double, lat0 As Double, lon0 As Double, k As Double, FE As Double, FN As Double, p1 As Double, p2 As Double, az As Double, rg As Double)
        Carica(num, a, invF, lat0, lon0, k, FE, FN, p1, p2, az, rg)
        ' x and y start at -1, so a call that leaves them unset still has defined values for the
        ' check below.
        Dim x As Double = -1, y As Double = -1, fi, la As Double
        ' The test point lies 0.7° north and 0.6° east of the projection origin, for every method.
        Geodesia.Da_Geografiche_a_Cartesiane("", (lat0 + 0.7) * G, (lon0 + 0.6) * G, x, y)
        ' Both coordinates must move more than 1 km from the false origin, so a projection that
        ' does not move the point cannot pass as a round trip.
        Assert.True(Math.Abs(x - FE) > 1000 And Math.Abs(y - FN) > 1000)
        Geodesia.Da_Cartografiche_a_Geografiche(New Geodesia.ReferenceSystem, x, y, fi, la)
        Assert.InRange(fi / G, lat0 + 0.7 - 0.0000002, lat0 + 0.7 + 0.0000002)
        Assert.InRange(la / G, lon0 + 0.6 - 0.0000002, lon0 + 0.6 + 0.0000002)
    End Sub

    <Fact>
    Public Sub SistemaDalDatabaseUtm()
        CadHost.Host.Avvia()
        Dim rs As New Geodesia.ReferenceSystem
        ' Looks up the area, projection and datum by name, fills rs and also loads the shared
        ' projection used by the next call.
        Geodesia.LeggeDatumProiezioni("World", "UTM zone 33N", "WGS 84", rs)
        Assert.Equal("WGS 84", rs.Ellissoide)
        Dim x, y As Double
        Geodesia.Da_Geografiche_a_Cartesiane("World", 45 * G, 15 * G, x, y)
        ' Zone 33N has its central meridian at 15°E, so a point at 15°E has the false easting of
        ' 500000 m. The check is to one decimal place.
        Assert.Equal(500000, x, 1)
        Assert.Equal(4982950.4, y, 1)
    End Sub

    <Fact>
    Public Sub GeocentricheE7Parametri()
        ' e² = 1 − (1 − f)² = 2f − f², from the inverse flattening of WGS 84.
        Dim a As Double = 6378137, e2 As Double = 1 - (1 - 1 / 298.257223563) ^ 2
        Dim X, Y, Z, fi, la, h As Double
        ' The latitude 53°48'33.82" and longitude 2°07'46.38" are turned into decimal degrees,
        ' then into radians. The height is 73 m.
        Geodesia.Da_Geografiche_a_Geocentriche((53 + 48 / 60 + 33.82 / 3600) * G, (2 + 7 / 60 + 46.38 / 3600) * G, 73, X, Y, Z, a, e2)
        Assert.Equal(3771793.968, X, 2) : Assert.Equal(140253.342, Y, 2) : Assert.Equal(5124304.349, Z, 2)
        ' The inverse also takes the semi-minor axis b = a(1 − f) along with a.
        Geodesia.Da_Geocentriche_a_Geografiche(X, Y, Z, fi, la, h, e2, a * (1 - 1 / 298.257223563), a)
        Assert.Equal(73, h, 2)
        ' WGS 72 to WGS 84 (EPSG), rotation given in the coordinate-frame sign
        Geodesia.Calcola_con_7Parametri(3657660.66, 255768.55, 5201382.11, X, Y, Z, 1 + 0.219 / 1000000, 0, 0, 4.5, 0, 0, -0.554 / 3600 * G)
        ' Overwrites X, Y, Z with the shifted point. The scale is 1 + 0.219 ppm, the shift 4.5 m
        ' in Z, and the rotation −0.554" about Z converted to radians.
        Assert.Equal(3657660.78, X, 1) : Assert.Equal(255778.43, Y, 2) : Assert.Equal(5201387.75, Z, 2)
    End Sub

    <Fact>
    Public Sub TempoGps()
        Dim w As Integer, s As Double, an, ms, gi, ora, mi As Integer, se As Double
        ' 1 January 2024 at 00:00 falls one day into GPS week 2295, which begins on the preceding
        ' Sunday. That gives 86400 s.
        Geodesia.TrasformaTOC(2024, 1, 1, 0, 0, 0, w, s)
        Assert.Equal(2295, w) : Assert.Equal(86400, s)
        ' Adds 3723 s = 1 h 2 min 3 s to the same week, so the decoded time must read 01:02:03 on
        ' the same day.
        Geodesia.CalcolaData(2295, 86400 + 3723, an, ms, gi, ora, mi, se)
        Assert.Equal({2024, 1, 1, 1, 2}, {an, ms, gi, ora, mi}) : Assert.Equal(3, se)
    End Sub

    <Fact>
    Public Sub GaussBoagaCassiniConOrigine()
        CadHost.Host.Avvia()
        Geodesia.LeggeDatumProiezioni("Italy", "Gauss-Boaga Fuso Ovest", "Roma 40", New Geodesia.ReferenceSystem)
        ' The calls below pass 1, so they use only the second entry. That entry holds the Cassini
        ' origin.
        Geodesia.CatastoItaliano = {New Geodesia.Catasto, New Geodesia.Catasto With {.Latitudine = 41.9234441676, .Longitudine = 3.5308697215}}
        Dim E, N As Double
        ' This point is the origin of entry 1, so its Cassini coordinates must come out close to
        ' zero.
        Geodesia.Da_Geografiche_a_Cartesiane("Italy", (41 + 55 / 60 + 25.51 / 3600) * G, (12 + 27 / 60 + 8.4 / 3600) * G, E, N)
        Dim E0 As Double = E, N0 As Double = N
        ' Converts E and N in place, which is why the Gauss-Boaga values are kept in E0 and N0
        ' beforehand.
        Geodesia.da_Gauss_a_Cassini(E, N, 1)
        Assert.True(Math.Abs(E) < 0.05 And Math.Abs(N) < 0.05) 'the origin itself
        Geodesia.Da_Cassini_a_Gauss(E, N, 1)
        ' The round trip back to Gauss-Boaga must match to one decimal place.
        Assert.Equal(E0, E, 1) : Assert.Equal(N0, N, 1)
        ' a point some 20 km south-west of the origin comes back as well
        Geodesia.Da_Geografiche_a_Cartesiane("Italy", 41.75 * G, 12.25 * G, E, N)
        E0 = E : N0 = N
        Geodesia.da_Gauss_a_Cassini(E, N, 1)
        Geodesia.Da_Cassini_a_Gauss(E, N, 1)
        ' Away from the origin, the forward and inverse Cassini steps must still agree within ±5
        ' cm.
        Assert.InRange(E, E0 - 0.05, E0 + 0.05) : Assert.InRange(N, N0 - 0.05, N0 + 0.05)
    End Sub
End Class
