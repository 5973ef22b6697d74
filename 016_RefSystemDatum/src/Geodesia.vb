' Converts coordinates between geographic, geocentric and projected forms, shifts them between
' datums with seven-parameter formulas or with Italian grid files, and converts GPS week time and
' sexagesimal strings. The current system lives in shared fields. LeggeDatumProiezioni reads a
' SQLite row into DatumR and ProiezioneR, fills the radian copy ProiezioneRL and calls
' SceltaProiezione, which derives the minor axis and eccentricity and prepares the state object
' for the projection. Da_Geografiche_a_Cartesiane and Da_Cartografiche_a_Geografiche then dispatch
' on ProiezioneR.NumeroProiezione to the Geo routines. CaricaGrigliatoItaliano caches grid files
' in GrigliatoItaliano and returns the slot index that the grid-shift functions take.
Imports System.IO
Imports AppShared
Imports System.Data.SQLite

''' <summary>
''' Every field and method below is Shared, so the class holds a single current reference system.
''' Whatever a database reader loaded last is what every later conversion call uses.
''' </summary>
Public Class Geodesia


    'STRUCTURES RICHIESTE
    Public Structure ReferenceSystem
        ''' <summary>
        ''' Names of the current country, projection, datum and ellipsoid.
        ''' VerificaSistemaRiferimento fills gaps with WGS 84 and a UTM zone, and the database
        ''' readers overwrite them when a row matches.
        ''' </summary>
        Public NomePaese As String
        Public Proiezione As String
        Public Datum As String
        Public Ellissoide As String
        Public NomeGeoide As String
        Public ProiezioneCatastoItaliano As String
        Public GrigliatoPaese As String
        Public MisuraDati As Short
        ''' <summary>
        ''' Returning Me from a Structure hands back a copy. Every field here is a String or a
        ''' Short, so the copy shares nothing that can be changed through the original.
        ''' </summary>
        Public Function Clone() As ReferenceSystem
            Return Me
        End Function
    End Structure

    'STRUCTURES RICHIESTE
    Public Structure RefSystemLocal
        Public NomeTrasformazioneLocale As String
        Public Trf() As Double
        Public MediaLatitudineLocale As Double
        Public MediaLongitudineLocale As Double
        Public MediaAltitudineLocale As Double
        Public MediaEstLocale As Double
        Public MediaNordLocale As Double
        Public MediaQuotaLocale As Double
        Public FattoreTrasf As Double
        Public RotazioneTrasf As Double
        Public TipoQuota As Integer
        ''' <summary>
        ''' Returning Me copies the structure, but Trf is an array reference, so the clone and the
        ''' original share the same array elements.
        ''' </summary>
        Public Function Clone() As RefSystemLocal
            Return Me
        End Function
    End Structure
    'Structures
    Public Structure SistemaDatum
        ''' <summary>
        ''' Seven datum-shift values (scale, three translations, three rotations) read from the
        ''' database. Epoca and the fields ending in Y come from the matching _Year columns. The
        ''' last four fields describe the ellipsoid.
        ''' </summary>
        Public Fs As Double
        Public Tx As Double
        Public Ty As Double
        Public Tz As Double
        Public Rx As Double
        Public Ry As Double
        Public Rz As Double
        Public Epoca As Integer
        Public FsY As Double
        Public TxY As Double
        Public TyY As Double
        Public TzY As Double
        Public RxY As Double
        Public RyY As Double
        Public RzY As Double
        Public AsseA As Double
        ''' <summary>
        ''' Inverse flattening. SceltaProiezione derives the minor axis as AsseA*(Flat-1)/Flat, and
        ''' only its Mercator 1sp branch treats 0 as a sphere.
        ''' </summary>
        Public Flat As Double
        ''' <summary>
        ''' AsseB and Ecc are written only by SceltaProiezione. Ecc is the first eccentricity
        ''' itself, not its square; the square is kept in eNinCorso.
        ''' </summary>
        Public AsseB As Double
        Public Ecc As Double
    End Structure
    ''' <summary>
    ''' Projection parameters in degrees and metres as read from the database. NumeroProiezione
    ''' chooses the formula branch, and 0 makes both conversion routines exit without producing
    ''' output.
    ''' </summary>
    Public Structure SistemaProiezione
        'Parametri proiezioni
        Public NomeTrasformazione As String
        Public Proiezione As String
        Public Meridiano As String
        Public NumeroProiezione As Integer
        ''' <summary>
        ''' Scale factor on the central meridian. SceltaProiezione and the Krovak forward branch use
        ''' its absolute value.
        ''' </summary>
        Public FattoreScala As Double
        ''' <summary>
        ''' False easting and northing, held in metres after loading because the readers divide the
        ''' stored values by the unit factor from SelezionaUnitàMisura.
        ''' </summary>
        Public Est0 As Double
        Public Nord0 As Double
        Public Lat0 As Double
        Public Long0 As Double
        Public Pnord As Double
        Public Psud As Double
        Public Az As Double
        Public RectG As Double
        ''' <summary>
        ''' Longitude of the prime meridian in degrees. It is subtracted from the input longitude
        ''' before projecting and added back after unprojecting.
        ''' </summary>
        Public MeridianoLong As Double
        ''' <summary>
        ''' Unit code passed to SelezionaUnitàMisura when a row is loaded.
        ''' </summary>
        Public TipoMisura As Integer
        Public StatePlane As Integer '0 non è State Plane!
    End Structure

    'Structures
    Public Structure SistemaProiezione_1
        ''' <summary>
        ''' Radian copies of the angular parameters in ProiezioneR. The conversion routines read
        ''' angles from here and read offsets and scale from ProiezioneR.
        ''' </summary>
        Public Lat0 As Double
        Public Long0 As Double
        Public Psud As Double
        Public Pnord As Double
        Public Az As Double
        Public RectG As Double
        Public Meridianolong As Double
    End Structure
    ''' <summary>
    ''' One loaded grid file. Each shift table has 6 x 6 nodes stored at indices 1 to 36, and the
    ''' geoid table has 14 x 10 nodes at indices 1 to 140. Each table has its own south-west corner,
    ''' and the spacing is in degrees.
    ''' </summary>
    Public Structure GridItaly
        Public Nome As String
        Public LatMin As Double
        Public LonMin As Double
        Public LatMax As Double
        Public LonMax As Double
        'Ed50 - Roma 40
        Public Ed50_roma40_lat() As Double
        Public Ed50_roma40_lon() As Double
        'ETRF89 - Roma 40
        Public Etrf89_Roma40_lat() As Double
        Public Etrf89_Roma40_lon() As Double
        ''' <summary>
        ''' The extent of the ETRF2000 table is its origin plus five steps in each direction, set by
        ''' CaricaGrigliatoItaliano.
        ''' </summary>
        Public LatMinEtrf As Double
        Public LonMinEtrf As Double
        Public LatMaxEtrf As Double
        Public LonMaxEtrf As Double
        ''' <summary>
        ''' Latitude and longitude shifts in arc-seconds, plus height shifts that
        ''' TrasformaETRF2000_ETRF89 subtracts directly from the height.
        ''' </summary>
        Public Etrf89_2000_lat() As Double
        Public Etrf89_2000_lon() As Double
        Public Etrf89_2000_alt() As Double
        ''' <summary>
        ''' Extent of the geoid table: its origin plus 9 latitude steps and 13 longitude steps.
        ''' </summary>
        Public LatMinAlt As Double
        Public LonMinAlt As Double
        Public LatMaxAlt As Double
        Public LonMaxAlt As Double
        ''' <summary>
        ''' Geoid heights in rows of 14. TrasformaWGS84_Roma40 counts rows southwards from
        ''' LatMaxAlt.
        ''' </summary>
        Public AltGeoid() As Double
        'parametro di lettura
        Public StepLon As Double
        Public StepLat As Double
        Public StepLonAlt As Double
        Public StepLatAlt As Double
    End Structure

    ''' <summary>
    ''' One cadastral origin. It holds the origin latitude and longitude in degrees and offsets Dx
    ''' and Dy, which the Gauss/Cassini conversions apply to their result. TipoOrigine chooses
    ''' between two built-in constant sets.
    ''' </summary>
    Public Structure Catasto
        Public Nomeorigine As String 'stringa descrizione origine
        Public latS As String 'stringa latitudine origine
        Public Latitudine As Double
        Public LonS As String 'stringa longitudine origine
        Public Longitudine As Double
        Public TipoOrigine As Short 'Tipo origine (1=incremento) ( 0 assoluta)
        Public Dx As Double 'Coordinate X
        Public Dy As Double 'Coordinate Y
        Public Delete As Short
    End Structure

    'variabili pubbliche
    Public Shared GrigliatoItaliano() As GridItaly
    ''' <summary>
    ''' Datum and ellipsoid of the current system. The database readers set this, and
    ''' SceltaProiezione completes it.
    ''' </summary>
    Public Shared DatumR As SistemaDatum
    Public Shared DatumRorigine As SistemaDatum 'Datum originario
    Public Shared ProiezioneR As SistemaProiezione
    Public Shared ProiezioneRorigine As SistemaProiezione 'Proiezione Originario
    ''' <summary>
    ''' Radian copy of the angular projection parameters. Only LeggeDatumProiezioni fills it.
    ''' </summary>
    Public Shared ProiezioneRL As SistemaProiezione_1
    ''' <summary>
    ''' Set by SceltaProiezione on success. eNinCorso is the squared eccentricity (a²-b²)/a², about
    ''' 0.00669438 for a = 6378137 and Flat 298.257223563.
    ''' </summary>
    Public Shared AsseMaggiore As Double
    Public Shared AsseMinore As Double
    Public Shared eNinCorso As Double
    '--------Catasto Italiano Originali--------
    Public Shared CatastoItaliano() As Catasto
    'Projection Types declarations
    Public Shared LambertP2 As Geo.Lambert2sp
    ''' <summary>
    ''' State objects filled by the Geo.Get calls in SceltaProiezione and passed back to the
    ''' matching Geo conversion. Codes 9801 and 9826 share LambertP1, 9806 and 9833 share Cassini,
    ''' and 9807 and 9808 share Transverser_Mercator.
    ''' </summary>
    Public Shared LambertP1 As Geo.Lambert1sp
    Public Shared LambertNC As Geo.LambertNC
    Public Shared LambertAEA As Geo.LambertAEA
    Public Shared LambertCAES As Geo.LambertCEAS
    Public Shared Krovak As Geo.Krovak
    Public Shared Mercator2sp As Geo.Mercator2Sp
    Public Shared Cassini As Geo.Cassini
    Public Shared Transverser_Mercator As Geo.Transverser_Mercator
    Public Shared HObliqueMercator As Geo.HObliqueMercator
    Public Shared RosenmundObliqueMercator As Geo.RosenmundObliqueMercator
    Public Shared LObliqueMercator As Geo.LObliqueMercator
    Public Shared OEStereographic As Geo.OEStereographic
    Public Shared AmericanPolyconic As Geo.AmericanPolyConic
    Public Shared PolarStereographic As Geo.PolarStereographic
    Public Shared AlbersEqualArea As Geo.AlbersEqualArea
    Public Shared ModifiedAzimuthalEquidistant As Geo.ModifiedAzimuthalEquidistant
    Public Shared GuamProjection As Geo.GuamProjection
    Public Shared Bonne As Geo.Bonne

    ''' <summary>
    ''' Only the four name fields are set; DatumR and ProiezioneR are not loaded here. The fallback
    ''' applies when any one of the four names is empty.
    ''' </summary>
    Public Shared Sub VerificaSistemaRiferimento(ByRef rsParams As ReferenceSystem, ByVal Latitudine As Double, ByVal Longitudine As Double)
        ' Impone il datum WGS 84 con proiezione UTM  per i file GPS ASCII che non dispongono del sistema di riferimento
        If rsParams.NomePaese = "" Or rsParams.Proiezione = "" _
            Or rsParams.Datum = "" Or rsParams.Ellissoide = "" Then
            rsParams.NomePaese = "World"
            rsParams.Datum = "WGS 84"
            ' Int rounds toward minus infinity. Longitude 12.5 gives Int(2.08)+31 = 33, and
            ' longitude -0.5 gives Int(-0.08)+31 = 30, so each 6-degree band is numbered from
            ' -180.
            Dim aFuso As String = Trim((Int(Longitudine / 6) + 31).ToString)
            Dim aProiezione As String = "UTM zone " + aFuso
            ' Latitude 0 counts as north, so the suffix is N.
            If Latitudine >= 0 Then aProiezione = aProiezione + "N" Else aProiezione = aProiezione + "S"
            rsParams.Proiezione = aProiezione
            rsParams.Ellissoide = "WGS 84"
        End If
    End Sub

    ''' <summary>
    ''' Converts a calendar instant into GPS week and seconds of week through a Julian-day count. It
    ''' always returns True, and the results come back through Week and Seconds.
    ''' </summary>
    Public Shared Function TrasformaTOC(ByVal Anno As Integer, ByVal Mese As Integer, ByVal Giorno As Integer _
                                      , ByVal Ora As Integer, ByVal Minuti As Integer, ByVal Secondi As Double _
                                      , ByRef Week As Integer, ByRef Seconds As Double) As Boolean
        '********************************************************************
        'Trasforma le coordinate dell'istante in time of the Week GPS 
        '********************************************************************
        Dim JourChange As Double 'giorno giuliano per cambio di week GPS
        Dim Yea As Integer 'anno
        Dim Mo As Integer 'mese
        Dim TOD As Double  'Hours
        Dim DW As Double 'Day Week

        ' Hours of the day as a fraction: 13:30:00 gives 13.5.
        TOD = Ora + (Minuti + Secondi / 60) / 60
        JourChange = 2444244.5
        ' January and February are counted as months 13 and 14 of the previous year. This lets the
        ' 30.6001 term spread month lengths evenly starting from March.
        If Mese <= 2 Then
            Mo = Mese + 12
            Yea = Anno - 1
        Else
            Yea = Anno
            Mo = Mese
        End If
        ' Julian day of the instant minus the GPS start Julian day, expressed in weeks. An instant
        ' 1.5 days after the start gives DW = 1.5/7, so Week is 0 and Seconds is 1.5 × 86400 =
        ' 129600. An instant 8 days after gives Week 1 and Seconds 86400.
        DW = (Int(365.25 * Yea) + Int(30.6001 * (Mo + 1)) + Giorno + TOD / 24 + 1720981.5 - JourChange) / 7
        Week = Int(DW)
        Seconds = (DW - Int(DW)) * 7 * 24 * 3600
        ' When the input seconds are whole, the result is rounded to the nearest second to remove
        ' floating-point residue from the week fraction. Fractional input seconds are left
        ' unrounded.
        If (Secondi - Int(Secondi)) = 0 Then
            Seconds = Int(Seconds + 0.5)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Inverse of TrasformaTOC. It rebuilds a Julian day from Week and GpsTime, splits it into
    ''' year, month and day with the integer Julian-day algorithm, and takes the time of day from
    ''' GpsTime. The return type is undeclared, so True is returned as Object.
    ''' </summary>
    Public Shared Function CalcolaData(ByVal Week As Integer, ByVal GpsTime As Double, ByRef Anno As Integer, ByRef Mese As Integer, _
                                     ByRef Giorno As Integer, ByRef Ora As Integer, ByRef Minuti As Integer, ByRef Secondi As Double)
        '********************************************************************
        'Trasforma le coordinate time of the Week GPS in data e ora
        '********************************************************************
        'anno inizio gps
        Dim StartGpsYear As Integer = 1980
        'mese inizio gps
        Dim StartGpsMonth As Integer = 1
        'giorno inizio gps
        Dim StartGpsDay As Integer = 6
        'ora inizio gps
        Dim StartGpsHours As Integer = 0
        'minuti inizio gps
        Dim StartGpsMins As Integer = 0
        'secondi inizio gps
        Dim StartGpsSecs As Integer = 0

        Dim StartGpsTOD As Double
        Dim StartGpsYear1 As Double
        Dim StartGpsMonth1 As Double
        Dim StartGpsA As Integer
        Dim StartGpsB As Integer
        Dim Jd0 As Double
        Dim NumGpsDay As Integer
        Dim EffectiveGpsJd As Double
        Dim EffectiveJulianDay As Integer
        Dim intDayFrac As Double
        Dim intA As Integer
        Dim intB As Integer
        Dim intC As Integer
        Dim intD As Integer
        Dim intE As Integer
        Dim intF As Integer

        '
        ' Compute Julian day of start of GPS
        '
        StartGpsTOD = StartGpsDay + _
            (StartGpsHours + StartGpsMins / 60 + StartGpsSecs / 3600) / 24
        If StartGpsMonth > 2 Then
            StartGpsYear1 = StartGpsYear
            StartGpsMonth1 = StartGpsMonth
        Else
            StartGpsYear1 = StartGpsYear - 1
            StartGpsMonth1 = StartGpsMonth + 12
        End If
        StartGpsA = Int(StartGpsYear1 / 100)
        StartGpsB = 2 - StartGpsA + Int(StartGpsA / 4)
        ' With the start values the month shift gives year-1 and month 13, A = 19 and B = -13.
        ' This makes Jd0 = 2444244.5, the same constant that TrasformaTOC subtracts.
        Jd0 = Int(365.25 * (StartGpsYear1 + 4716)) + Int(30.6 * (StartGpsMonth1 + 1)) + StartGpsTOD + _
             StartGpsB - 1524.5
        '
        ' Compute start of actual GPS datum
        '
        NumGpsDay = Int(GpsTime / 86400) + 1
        ' Int(Jd0) drops the .5, and the +1 in NumGpsDay puts back a whole day number. Week 0 with
        ' GpsTime 0 gives 2444245, which decodes to the start day; GpsTime 216000 (2.5 days) gives
        ' 2444247, two days later.
        EffectiveGpsJd = Int(Jd0) + Week * 7 + NumGpsDay
        ' EffectiveGpsJd is already whole, so rounding leaves it unchanged and intDayFrac is 0.
        ' Giorno therefore always comes out as a whole day.
        EffectiveJulianDay = Int(EffectiveGpsJd + 0.5)
        intDayFrac = EffectiveGpsJd - EffectiveJulianDay
        ' Day numbers up to 2299160 skip the century correction; later ones apply it through intA.
        If EffectiveJulianDay <= 2299160 Then
            intB = EffectiveJulianDay
        Else
            intA = Int((EffectiveJulianDay - 1867216.25) / 36524.25)
            intB = EffectiveJulianDay + 1 + intA - Int(intA / 4)
        End If
        intC = intB + 1524
        intD = Int((intC - 122.1) / 365.25)
        intE = Int(365.25 * intD)
        intF = Int((intC - intE) / 30.6001)
        Giorno = intC - intE + intDayFrac - Int(30.6001 * intF)
        If intF < 14 Then
            Mese = intF - 1
        Else
            Mese = intF - 13
        End If
        ' Months 1 and 2 belong to the following year in this algorithm, so they subtract 4715
        ' instead of 4716.
        If Mese < 3 Then
            Anno = intD - 4715
        Else
            Anno = intD - 4716
        End If

        '
        ' Compute hours, minutes, and seconds of actual GPS datum
        '
        Const SecPerDay As Double = 86400
        Const SecPerHour As Double = 3600
        Const SecPerMin As Double = 60

        Dim Va As Double
        Dim Vb As Double
        Dim Vc As Double

        Try

            ' The time of day comes only from GpsTime modulo one day. GpsTime 133325.7 leaves Vb =
            ' 46925.7, which gives Ora 13, Minuti 2 and Secondi 5 after flooring.
            Va = GpsTime / SecPerDay
            Vb = GpsTime - Int(Va) * SecPerDay
            Vc = Vb / SecPerHour
            Ora = Int(Vc)
            Minuti = Int((Vc - Ora) * SecPerMin)
            Secondi = Math.Floor(Vb - Ora * SecPerHour - Minuti * SecPerMin)
            ' Caps a floating-point 60 at 59 so the seconds never spill into the next minute.
            If Secondi >= 60 Then Secondi = 59
        Catch ex As Exception
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Returns in Th the bearing of (Dx, Dy) measured clockwise from the +Y axis, in the range 0 to
    ''' 2π. A zero vector gives 0.
    ''' </summary>
    Public Shared Sub ThDir(ByRef Th As Double, ByVal Dx As Double, ByVal Dy As Double)
        '************************************
        'calcolo ed assegnazione direzione
        'Se non si conoscono gli estremi *
        'calcola la rotta
        'in -Pi-Pi radianti
        ' Th  Theta
        ' Dx  Differenza X
        ' Dy Differenza Y
        '************************************

        Th = 0

        If Dx = 0 And Dy = 0 Then
            Exit Sub
        End If
        ' Axis cases are handled first so that Atan never divides by Dy = 0. +X gives π/2, -X
        ' gives 3π/2, +Y stays 0 and -Y gives π.
        If Dy = 0 And Dx > 0 Then
            Th = Math.PI / 2 : Exit Sub
        End If
        If Dy = 0 And Dx < 0 Then
            Th = Math.PI * 1.5 : Exit Sub
        End If
        If Dx = 0 And Dy > 0 Then Exit Sub
        If Dx = 0 And Dy < 0 Then
            Th = Math.PI : Exit Sub
        End If
        ' Atan only covers -π/2 to π/2, so the quadrant is fixed afterwards. Dx 1 and Dy -1 give
        ' -π/4 + π = 3π/4; Dx -1 and Dy 1 give -π/4 + 2π = 7π/4.
        Th = Math.Atan(Dx / Dy)
        If Dx > 0 And Dy < 0 Or Dx < 0 And Dy < 0 Then Th = Math.PI + Th
        If Dx < 0 And Dy > 0 Then Th = Math.PI * 2 + Th

    End Sub


    ''' <summary>
    ''' Linearised seven-parameter transform: each coordinate is scaled, gets the small-angle
    ''' rotation terms, and is shifted. FacsT is the full multiplier (1 means no scale change) and
    ''' rotations are in radians. With FacsT 1 and Rz 1E-06, a point with Yt 6400000 gains 6.4 m in
    ''' Xtr.
    ''' </summary>
    Public Shared Sub Calcola_con_7Parametri(ByVal Xt As Double, ByVal Yt As Double, ByVal Zt As Double _
                                            , ByRef Xtr As Double, ByRef Ytr As Double, ByRef Ztr As Double, ByVal FacsT As Double, ByVal Tx As Double, ByVal Ty As Double, ByVal Tz As Double, ByVal Rx As Double, ByVal Ry As Double, ByVal Rz As Double)
        '***********************
        'Trasformazione sfera 7 parametri da sistema di riferimento a quello Locale    
        '***********************

        Xtr = (Xt * FacsT) - (Zt * Ry) + (Yt * Rz) + Tx
        Ytr = (Yt * FacsT) + (Zt * Rx) - (Xt * Rz) + Ty
        Ztr = (Zt * FacsT) - (Yt * Rx) + (Xt * Ry) + Tz

    End Sub


    ''' <summary>
    ''' Same arithmetic as Calcola_con_7Parametri. The direction of the transform depends only on
    ''' the parameter values the caller passes; passing the forward values reproduces the forward
    ''' result.
    ''' </summary>
    Public Shared Sub Calcola_con_7Parametri_Inverso(ByVal Xt As Double, ByVal Yt As Double, ByVal Zt As Double _
                                                    , ByRef Xtr As Double, ByRef Ytr As Double, ByRef Ztr As Double, ByVal FacsTi As Double, ByVal Txi As Double, ByVal Tyi As Double, ByVal Tzi As Double, ByVal Rxi As Double, ByVal Ryi As Double, ByVal Rzi As Double)
        '***********************
        'Trasformazione al sistema di riferimento    
        '***********************

        Xtr = (Xt * FacsTi) - (Zt * Ryi) + (Yt * Rzi) + Txi
        Ytr = (Yt * FacsTi) + (Zt * Rxi) - (Xt * Rzi) + Tyi
        Ztr = (Zt * FacsTi) - (Yt * Rxi) + (Xt * Ryi) + Tzi

    End Sub

    ''' <summary>
    ''' Projects a latitude and longitude in radians to Est and Nord using DatumR, ProiezioneR and
    ''' ProiezioneRL. SceltaProiezione must have run first, because DatumR.Ecc and the state objects
    ''' come from it. NomePaese matters only in the Krovak branch. Any exception is swallowed,
    ''' leaving Est and Nord partly or not at all updated.
    ''' </summary>
    Public Shared Sub Da_Geografiche_a_Cartesiane(ByVal NomePaese As String, ByVal LatitudineRad As Double, ByVal LongitudineRad As Double, ByRef Est As Double, ByRef Nord As Double)
        Dim aNord As Double
        Dim aEst As Double
        Dim DifferenzaMeridianoCentrale As Double
        Dim aParall As Double
        Dim NumeroProiezione As Integer
        Dim OK As Boolean

        ' The longitude is taken relative to the prime meridian, converting MeridianoLong from
        ' degrees. A MeridianoLong of 0 leaves the longitude unchanged.
        DifferenzaMeridianoCentrale = LongitudineRad - (ProiezioneR.MeridianoLong * Math.PI / 180)
        aParall = LatitudineRad
        'trasformazione dal sistema geocentrico a cartesiano Piano
        Try

            ' Each branch passes semi-major axis, eccentricity, radian angles from ProiezioneRL,
            ' and offsets and scale from ProiezioneR, together with the state object that
            ' SceltaProiezione prepared for that code.
            NumeroProiezione = ProiezioneR.NumeroProiezione
            Select Case NumeroProiezione
                Case 0 'mai arrivata in Cartesiano_ sul Piano XY!!
                    Exit Sub
                Case 9802
                    'Lambert Conformal Coniche secante
                    OK = Geo.Lambert2sp_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0, ProiezioneR.Nord0 _
                                                           , ProiezioneR.Est0, aParall, DifferenzaMeridianoCentrale, Nord, Est, LambertP2)

                Case 9801
                    'Lambert Conformal Coniche tangente
                    Geo.Lambert1sp_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                                          , ProiezioneR.FattoreScala, ProiezioneR.Nord0, ProiezioneR.Est0, aParall, DifferenzaMeridianoCentrale _
                                                          , Nord, Est, LambertP1)
                Case 9826
                    'Lambert Conformal Coniche tangente da west ovest (lambert zone)
                    Geo.LambertWO_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                       , ProiezioneR.FattoreScala, ProiezioneR.Nord0, ProiezioneR.Est0, aParall, DifferenzaMeridianoCentrale _
                       , Nord, aEst, LambertP1)
                    Est = aEst

                Case 9817
                    'Lambert Conformal Coniche tangente con latitudine origine non nulla
                    Geo.LambertNC_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0, ProiezioneRL.Long0 _
                                                          , ProiezioneR.FattoreScala, ProiezioneR.Nord0, ProiezioneR.Est0, aParall, DifferenzaMeridianoCentrale _
                                                          , Nord, Est, LambertNC)
                Case 9819
                    'Krovak
                    Geo.Krovak_From_Geographic_To_Cartesian(DatumR.Ecc, ProiezioneRL.Long0 _
                                                          , ProiezioneRL.Az, ProiezioneRL.Psud, Math.Abs(ProiezioneR.FattoreScala), ProiezioneR.Est0 _
                                                          , ProiezioneR.Nord0, aParall, DifferenzaMeridianoCentrale _
                                                          , aNord, aEst, Krovak)
                    Est = aEst
                    Nord = aNord
                    ' Polynomial correction on the Krovak plane, expanded around the point
                    ' (654000, 1089000). Its results Delta and Sigma are subtracted here, and
                    ' Da_Cartografiche_a_Geografiche adds the same polynomial back before
                    ' unprojecting.
                    Dim A0 As Double = 0.02946529277
                    Dim B0 As Double = 0.02515965696
                    Dim A1 As Double = 1.193845912E-07
                    Dim A2 As Double = -4.668270147E-07
                    Dim A5 As Double = 9.233980362E-12
                    Dim B1 As Double = 1.523735715E-12
                    Dim A6 As Double = 1.696780024E-18
                    Dim B2 As Double = 4.408314235E-18
                    Dim A11 As Double = -8.331083518E-24
                    Dim B5 As Double = -3.689471323E-24
                    Dim DellaY As Double
                    Dim DeltaX As Double
                    Dim Sigma As Double
                    Dim Delta As Double
                    DeltaX = Est - 654000
                    DellaY = (Nord - 1089000)
                    Sigma = A0 + A1 * DellaY - A2 * DeltaX - 2 * B1 * DellaY * DeltaX + A5 * ((DellaY ^ 2) - (DeltaX ^ 2)) + _
                       A6 * DellaY * ((DellaY ^ 2) - 3 * (DeltaX ^ 2)) - _
                       B2 * DeltaX * (3 * (DellaY ^ 2) - (DeltaX ^ 2)) + _
                       4 * A11 * DellaY * DeltaX * ((DellaY ^ 2) - (DeltaX ^ 2)) + _
                       B5 * ((DellaY ^ 4) + (DeltaX ^ 4) - 6 * (DellaY ^ 2) * (DeltaX ^ 2))

                    Delta = B0 + A1 * DeltaX + A2 * DellaY + 2 * A5 * DellaY * DeltaX + B1 * ((DellaY ^ 2) - (DeltaX ^ 2)) + _
                      B2 * DellaY * ((DellaY ^ 2) - 3 * (DeltaX ^ 2)) + _
                      A6 * DeltaX * (3 * (DellaY ^ 2) - (DeltaX ^ 2)) - _
                      4 * B5 * DellaY * DeltaX * ((DellaY ^ 2) - (DeltaX ^ 2)) + _
                      A11 * ((DellaY ^ 4) + (DeltaX ^ 4) - 6 * (DellaY ^ 2) * (DeltaX ^ 2))
                    Est = Est - Delta
                    Nord = Nord - Sigma
                    ' For this country name, compared without regard to case, both axes are
                    ' negated after the correction. The inverse negates them again before
                    ' correcting.
                    If String.Compare(NomePaese, "Czech Republic", True) = 0 Then
                        Est = Est * (-1)
                        Nord = Nord * (-1)
                    End If

                Case 9804
                    Geo.Mercator1sp_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneR.FattoreScala _
                                                         , ProiezioneRL.Long0, ProiezioneR.Est0, ProiezioneR.Nord0, aParall, DifferenzaMeridianoCentrale _
                                                         , Nord, Est)
                Case 9805
                    Geo.Mercator2sp_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                                             , ProiezioneR.Est0, ProiezioneR.Nord0, aParall, DifferenzaMeridianoCentrale _
                                                             , Nord, Est, Mercator2sp)
                Case 9807
                    ' Nudges the longitude difference by 1E-08 radians when it equals Long0
                    ' exactly, so that exact value never reaches the Transverse Mercator routine.
                    If DifferenzaMeridianoCentrale - ProiezioneRL.Long0 = 0 Then
                        DifferenzaMeridianoCentrale = DifferenzaMeridianoCentrale + 0.00000001
                    End If
                    Geo.Transverser_Mercator_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                                         , ProiezioneR.FattoreScala, ProiezioneR.Est0, ProiezioneR.Nord0, aParall _
                                                         , DifferenzaMeridianoCentrale, Nord, Est, Transverser_Mercator)
                Case 9808
                    Geo.Transverser_MercatorSO_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                                                  , ProiezioneR.FattoreScala, ProiezioneR.Est0, ProiezioneR.Nord0, aParall _
                                                                  , DifferenzaMeridianoCentrale, aNord, aEst, Transverser_Mercator)
                    Est = aEst
                    Nord = aNord
                Case 9812
                    Geo.HOblique_MercatorVA_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                                                       , ProiezioneRL.Az, ProiezioneRL.RectG _
                                                                       , ProiezioneR.Est0, ProiezioneR.Nord0, aParall _
                                                                       , DifferenzaMeridianoCentrale, Nord, Est, HObliqueMercator)
                Case 9815
                    Geo.HOblique_MercatorVB_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                                                       , ProiezioneRL.Az, ProiezioneRL.RectG _
                                                                       , ProiezioneR.Est0, ProiezioneR.Nord0, aParall _
                                                                       , DifferenzaMeridianoCentrale, Nord, Est, HObliqueMercator)
                Case 9813
                    Geo.LOblique_MercatorVB_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                                                       , ProiezioneRL.Az, ProiezioneR.Est0, ProiezioneR.Nord0 _
                                                                       , aParall, DifferenzaMeridianoCentrale, Nord, Est, LObliqueMercator)
                Case 9806
                    Geo.Cassini_Soldner_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                                                     , ProiezioneR.Est0, ProiezioneR.Nord0 _
                                                                     , aParall, DifferenzaMeridianoCentrale, Nord, Est, Cassini)
                Case 9833 'HYBRID CASSINI
                    Geo.HCassini_Soldner_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                                                    , ProiezioneR.Est0, ProiezioneR.Nord0 _
                                                                    , aParall, DifferenzaMeridianoCentrale, Nord, Est, Cassini)
                Case 9809
                    Geo.OEStereographic_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                                                    , ProiezioneR.FattoreScala, ProiezioneR.Nord0, ProiezioneR.Est0 _
                                                                    , aParall, DifferenzaMeridianoCentrale, Nord, Est, OEStereographic)
                Case 9818
                    Geo.AmericanPolyconic_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0 _
                                                                      , ProiezioneRL.Long0, ProiezioneR.Est0 _
                                                                      , ProiezioneR.Nord0, aParall, DifferenzaMeridianoCentrale, Nord, Est, AmericanPolyconic)
                Case 9820
                    Geo.LambertAEA_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0 _
                                                               , ProiezioneRL.Long0, ProiezioneR.Est0 _
                                                               , ProiezioneR.Nord0, aParall, DifferenzaMeridianoCentrale, Nord, Est, LambertAEA)
                Case 9829
                    Geo.PolarStereographicVB_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0 _
                                                              , ProiezioneRL.Long0, ProiezioneR.Est0 _
                                                              , ProiezioneR.Nord0, aParall, DifferenzaMeridianoCentrale, Nord, Est, PolarStereographic)
                Case 9834
                    Geo.LambertCEAS_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0 _
                                                          , ProiezioneRL.Long0, ProiezioneR.Est0, ProiezioneR.Nord0 _
                                                          , aParall, DifferenzaMeridianoCentrale, Nord, Est, LambertCAES)
                Case 9828
                    Geo.BonneSO_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0 _
                                                          , ProiezioneRL.Long0, ProiezioneR.Est0, ProiezioneR.Nord0 _
                                                          , aParall, DifferenzaMeridianoCentrale, aNord, aEst, Bonne)
                    Est = aEst
                    Nord = aNord
                Case 9832
                    Geo.ModifiedAzimuthalEquidistant_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0 _
                                                                    , ProiezioneRL.Long0, ProiezioneR.Est0, ProiezioneR.Nord0 _
                                                                    , aParall, DifferenzaMeridianoCentrale, Nord, Est, ModifiedAzimuthalEquidistant)
                Case 9831
                    Geo.GuamProjection_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0 _
                                                                    , ProiezioneRL.Long0, ProiezioneR.Est0, ProiezioneR.Nord0 _
                                                                    , aParall, DifferenzaMeridianoCentrale, Nord, Est, GuamProjection)
                Case 9814
                    Geo.RosenmundObliqueMercator_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                                                       , ProiezioneRL.Az, ProiezioneRL.RectG _
                                                                       , ProiezioneR.Est0, ProiezioneR.Nord0, aParall _
                                                                       , DifferenzaMeridianoCentrale, Nord, Est, RosenmundObliqueMercator)
                Case 9822
                    Geo.AlbersEqualArea_From_Geographic_To_Cartesian(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0, ProiezioneRL.Long0, ProiezioneR.Est0, ProiezioneR.Nord0, aParall, DifferenzaMeridianoCentrale, Nord, Est, AlbersEqualArea)
                ' These codes have no formula here, so Est and Nord keep their incoming values.
                Case 9803, 9810, 9811, 9816, 9821, 9823, 9824, 9825, 9827, 9830

            End Select
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Parses strings such as 45°30'15.5"N into signed decimal degrees. The text before ° is
    ''' degrees, the text up to ' is minutes, the text up to the double quote is seconds, and
    ''' whatever follows is the hemisphere. That example gives 45 + (30 + 15.5/60)/60 = 45.5043056.
    ''' </summary>
    Public Shared Sub EstraeLatLonDec(ByVal Slat As String, ByRef Latitudine As Double _
                                    , ByVal Slon As String, ByRef Longitudine As Double)
        '****************************************************
        'Trasforma la stringa in latitudine e longitudine in gradi decimali
        '***************************************************
        Dim Ln As Integer 'posizione di inizio del valore nella stringa
        Dim Bb As Integer 'posizionamento caratteri della stringa
        Dim tGradi As Integer 'gradi sessagesimali
        Dim tprimi As Integer 'minuti sessagesimali
        Dim tSecondin As Double 'secondi
        Dim KarELe As Integer 'carattere da lavorare
        Dim Direzio As String 'direzione (NS EW)

        'Inizializzazione
        KarELe = 0
        Direzio = ""
        'latitudine
        With Slat
            ' KarELe counts the characters read since the last marker, so Mid(text, Ln, KarELe -
            ' 1) picks out the number between two markers.
            For Bb = 1 To .Length
                KarELe = KarELe + 1
                If Mid(Slat, Bb, 1) = "°" Then
                    tGradi = Val(Mid(Slat, 1, Bb - 1))
                    Ln = Bb + 1
                    KarELe = 0
                End If
                If Mid(Slat, Bb, 1) = "'" Then
                    tprimi = Val(Mid(Slat, Ln, KarELe - 1))
                    Ln = Bb + 1
                    KarELe = 0
                End If
                If Mid(Slat, Bb, 1) = Chr(34) Then
                    ' Commas become periods because Val reads only a period as the decimal
                    ' separator, and Val stops at the first character that is not part of a
                    ' number.
                    tSecondin = Val(Replace(Mid(Slat, Ln, KarELe - 1), ",", "."))
                    Direzio = Mid(Slat, Bb + 1)
                    Exit For
                End If
            Next
        End With
        Latitudine = tGradi + (tprimi + tSecondin / 60) / 60
        ' Only an exact "S" after the quote makes the value negative; a lowercase letter or a
        ' trailing space leaves it positive.
        If Direzio = "S" Then Latitudine = Latitudine * -1
        'Longitudine
        With Slon
            For Bb = 1 To .Length
                KarELe = KarELe + 1
                If Mid(Slon, Bb, 1) = "°" Then
                    tGradi = Val(Mid(Slon, 1, Bb - 1))
                    Ln = Bb + 1
                    KarELe = 0
                End If
                If Mid(Slon, Bb, 1) = "'" Then
                    tprimi = Val(Mid(Slon, Ln, KarELe - 1))
                    Ln = Bb + 1
                    KarELe = 0
                End If
                If Mid(Slon, Bb, 1) = Chr(34) Then
                    tSecondin = Val(Replace(Mid(Slon, Ln, KarELe - 1), ",", "."))
                    Direzio = Mid(Slon, Bb + 1)
                    Exit For
                End If
            Next
        End With
        Longitudine = tGradi + (tprimi + tSecondin / 60) / 60
        If Direzio = "W" Then Longitudine = Longitudine * -1

    End Sub

    ''' <summary>
    ''' Formats decimal degrees as D°MM'SS.sssss"H. For example, 45.5043056 gives 45°30'15.50016"N,
    ''' and longitude 350 is first wrapped to -10 and gives 10°00'00.00000"W.
    ''' </summary>
    Public Shared Sub EstraeStringheLatLong(ByVal Latitudine As Double, ByRef Slat As String _
                                            , ByVal Longitudine As Double, ByRef Slon As String)
        '****************************************************
        'Trasforma latitudine e longitudine in gradi decimali in stringa
        '***************************************************
        Dim tGradi As Double 'gradi sessagesimali
        Dim tprimi As Double 'minuti sessagesimali
        Dim tSecondin As Double 'secondi
        Dim Direzio As String 'direzione (NS EW)

        'formato stringa 
        Dim objNumberFormat As Object
        ' A clone of the UI culture's number format with a period separator and five decimals.
        ' With it, "F" prints seconds such as 15.50016 whatever the user's locale.
        objNumberFormat = System.Globalization.CultureInfo.CurrentUICulture.NumberFormat().Clone()
        With objNumberFormat
            .NumberDecimalSeparator = "."
            .NumberDecimalDigits = 5
        End With

        'latitudine
        'Direzione
        Direzio = "N"
        If Latitudine < 0 Then Latitudine = Math.Abs(Latitudine) : Direzio = "S"
        Dim TempA As Double = Latitudine
        'determina i vari valori (gradi, primi e secondi)
        tGradi = Int(TempA)
        Dim TempB As Double = (TempA - tGradi) * 60
        tprimi = Int(TempB)
        tSecondin = (TempB - tprimi) * 60
        ' Seconds within 1E-07 of 60 would print as 60.00000, so they roll over into the minutes;
        ' 60 minutes then roll over into the degrees.
        If tSecondin >= 59.9999999 Then
            tSecondin = 0
            tprimi = tprimi + 1
        End If
        If tprimi >= 60 Then
            tGradi = tGradi + 1
            tprimi = 0
        End If
        Dim ToStr As String = tSecondin.ToString("F", objNumberFormat)
        ' Pads one-digit seconds to two digits, so 5.25 becomes 05.25000.
        If tSecondin < 10 Then ToStr = "0" + ToStr
        Slat = tGradi.ToString + "°" + tprimi.ToString.PadLeft(2, "0"c) + "'" + ToStr + Chr(34) + Direzio
        'longitudine
        'direzione
        Direzio = "E"
        ' A single 360 subtraction maps 180 to 360 into -180 to 0, which is then written with W.
        If Longitudine > 180 Then Longitudine = Longitudine - 360
        If Longitudine < 0 Then Longitudine = Math.Abs(Longitudine) : Direzio = "W"
        TempA = Longitudine
        'determina i valori (gradi, primi e secondi)
        tGradi = Int(TempA)
        TempB = (TempA - tGradi) * 60
        tprimi = Int(TempB)
        tSecondin = (TempB - tprimi) * 60
        If tSecondin >= 59.9999999 Then
            tSecondin = 0
            tprimi = tprimi + 1
        End If
        If tprimi = 60 Then
            tGradi = tGradi + 1
            tprimi = 0
        End If
        Dim ToStr2 As String = tSecondin.ToString("F", objNumberFormat)
        If tSecondin < 10 Then ToStr2 = "0" + ToStr2
        Slon = tGradi.ToString + "°" + tprimi.ToString.PadLeft(2, "0"c) + "'" + ToStr2 + Chr(34) + Direzio

    End Sub

    ''' <summary>
    ''' N is the prime-vertical radius of curvature and eN is the squared eccentricity. Latitude 0,
    ''' longitude 0 and height 0 give (AsseM, 0, 0); at latitude π/2, Z becomes AsseM·√(1-eN), the
    ''' minor axis.
    ''' </summary>
    Public Shared Sub Da_Geografiche_a_Geocentriche(ByVal LatiRad As Double, ByVal LongRad As Double, ByVal Altitudine As Double _
                                                , ByRef Xt As Double, ByRef Yt As Double, ByRef Zt As Double, ByVal AsseM As Double _
                                                , ByVal eN As Double)
        Dim n As Double
        '*******************************************
        'da geografiche a geocentriche 
        '*******************************************
        n = AsseM / Math.Sqrt(1 - eN * Math.Sin(LatiRad) * Math.Sin(LatiRad))

        Xt = (n + Altitudine) * Math.Cos(LatiRad) * Math.Cos(LongRad)
        Yt = (n + Altitudine) * Math.Cos(LatiRad) * Math.Sin(LongRad)
        ' Z uses N(1-eN) rather than N because the ellipse is flattened toward the poles.
        Zt = (n * (1 - eN) + Altitudine) * Math.Sin(LatiRad)

    End Sub

    ''' <summary>
    ''' Closed-form inverse of Da_Geografiche_a_Cartesiane with no iteration. Note the parameter
    ''' order: eN, then minor axis, then major axis. Input (AsseMax, 0, 0) returns latitude 0,
    ''' longitude 0 and Quota 0.
    ''' </summary>
    Public Shared Sub Da_Geocentriche_a_Geografiche(ByVal Xt As Double, ByVal Yt As Double, ByVal Zt As Double, ByRef LatitudineRad As Double, ByRef LongitudineRad As Double, ByRef Quota As Double, ByVal eN As Double, ByVal AsseMin As Double, ByVal AsseMax As Double)
        '**********************************************
        'da geocentriche a geografiche 
        '*********************************************
        Dim phi0 As Double
        Dim NormaleN As Double
        ' Atan(Y/X) is followed by corrections for negative Xt with nonzero Yt. Xt = 0 makes the
        ' Double division ±Infinity so Atan gives ±π/2, and Xt = Yt = 0 gives NaN.
        LongitudineRad = System.Math.Atan(Yt / Xt)
        If Yt > 0 And Xt < 0 Then LongitudineRad = LongitudineRad + Math.PI
        If Yt < 0 And Xt < 0 Then LongitudineRad = LongitudineRad - Math.PI
        ' phi0 is the second eccentricity squared, e²/(1-e²).
        phi0 = eN / (1 - eN)
        Dim ds As Double = Math.Sqrt(Xt * Xt + Yt * Yt)
        ' ts is the parametric latitude and serves as the estimate that the formula below refines
        ' in one step.
        Dim ts As Double = Math.Atan(Zt * AsseMax / (ds * AsseMin))
        Dim phys As Double = Math.Sin(ts)
        Dim phis As Double
        phis = Math.Cos(ts)
        LatitudineRad = Math.Atan((Zt + phi0 * AsseMin * phys * phys * phys) / (ds - eN * AsseMax * phis * phis * phis))
        NormaleN = AsseMax / Math.Sqrt(1 - eN * Math.Sin(LatitudineRad) * Math.Sin(LatitudineRad))
        ' Height above the ellipsoid is the distance to the axis divided by Cos(latitude), minus
        ' the prime-vertical radius.
        Quota = (ds / Math.Cos(LatitudineRad)) - NormaleN

    End Sub
    ''' <summary>
    ''' Reverse of Da_Geografiche_a_Cartesiane. The Select fills aParall and aMeridiano in radians
    ''' relative to the prime meridian, and the prime meridian is added back afterwards. rsParams is
    ''' read only for the country name in the Krovak branch. With code 0, or on an exception,
    ''' LatiRad and LongRad keep their incoming values.
    ''' </summary>
    Public Shared Sub Da_Cartografiche_a_Geografiche(ByRef rsParams As ReferenceSystem, ByVal est As Double, ByVal nord As Double, ByRef LatiRad As Double, ByRef LongRad As Double)
        Dim Lat As Double 'latitudine (radianti)
        Dim [Long] As Double  'longitudine (radianti)
        Dim aParall As Double 'parallelo
        Dim aMeridiano As Double 'meridiano
        Dim NumeroProiezione As Integer
        Dim OK As Boolean
        Try

            NumeroProiezione = ProiezioneR.NumeroProiezione
            Select Case NumeroProiezione
                Case 0 'mai arrivata in Cartesiano_ sul Piano XY!!
                    Exit Sub
                Case 9802
                    'Lambert Conformal Coniche secante
                    Geo.Lambert2sp_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                  , ProiezioneR.Nord0, ProiezioneR.Est0, nord, est, aParall, aMeridiano, LambertP2)

                Case 9801
                    'Lambert Conformal Coniche tangente
                    Geo.Lambert1sp_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                , ProiezioneR.FattoreScala, ProiezioneR.Nord0, ProiezioneR.Est0, nord, est, aParall, aMeridiano, LambertP1)


                Case 9826
                    'Lambert Conformal Coniche tangente da west ovest (lambert zone)
                    OK = Geo.LambertWO_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                              , ProiezioneR.FattoreScala, ProiezioneR.Nord0, ProiezioneR.Est0, nord, est, aParall, aMeridiano, LambertP1)


                Case 9817
                    'Lambert Conformal Coniche tangente con latitudine origine non nulla
                    Geo.LambertNC_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0 _
                , ProiezioneRL.Long0, ProiezioneR.FattoreScala, ProiezioneR.Nord0, ProiezioneR.Est0, nord, est, aParall _
                , aMeridiano, LambertNC)

                Case 9819
                    ' Undoes the forward Krovak steps in reverse order: negate for this country,
                    ' add the correction evaluated at the given point, then unproject.
                    If String.Compare(rsParams.NomePaese, "Czech Republic", True) = 0 Then
                        est = est * (-1)
                        nord = nord * (-1)
                    End If
                    Dim A0 As Double = 0.02946529277
                    Dim B0 As Double = 0.02515965696
                    Dim A1 As Double = 1.193845912E-07
                    Dim A2 As Double = -4.668270147E-07
                    Dim A5 As Double = 9.233980362E-12
                    Dim B1 As Double = 1.523735715E-12
                    Dim A6 As Double = 1.696780024E-18
                    Dim B2 As Double = 4.408314235E-18
                    Dim A11 As Double = -8.331083518E-24
                    Dim B5 As Double = -3.689471323E-24
                    Dim DellaY As Double
                    Dim DeltaX As Double
                    Dim Sigma As Double
                    Dim Delta As Double
                    DeltaX = est - 654000
                    DellaY = (nord - 1089000)

                    Sigma = A0 + A1 * DellaY - A2 * DeltaX - 2 * B1 * DellaY * DeltaX + A5 * ((DellaY ^ 2) - (DeltaX ^ 2)) + _
                        A6 * DellaY * ((DellaY ^ 2) - 3 * (DeltaX ^ 2)) - _
                        B2 * DeltaX * (3 * (DellaY ^ 2) - (DeltaX ^ 2)) + _
                        4 * A11 * DellaY * DeltaX * ((DellaY ^ 2) - (DeltaX ^ 2)) + _
                        B5 * ((DellaY ^ 4) + (DeltaX ^ 4) - 6 * (DellaY ^ 2) * (DeltaX ^ 2))

                    Delta = B0 + A1 * DeltaX + A2 * DellaY + 2 * A5 * DellaY * DeltaX + B1 * ((DellaY ^ 2) - (DeltaX ^ 2)) + _
                            B2 * DellaY * ((DellaY ^ 2) - 3 * (DeltaX ^ 2)) + _
                            A6 * DeltaX * (3 * (DellaY ^ 2) - (DeltaX ^ 2)) - _
                            4 * B5 * DellaY * DeltaX * ((DellaY ^ 2) - (DeltaX ^ 2)) + _
                            A11 * ((DellaY ^ 4) + (DeltaX ^ 4) - 6 * (DellaY ^ 2) * (DeltaX ^ 2))
                    est = est + Delta
                    nord = nord + Sigma
                    'Krovak
                    Geo.Krovak_From_Cartesian_To_Geographic(DatumR.Ecc, ProiezioneRL.Long0 _
                                                     , ProiezioneRL.Az, ProiezioneRL.Psud, ProiezioneR.FattoreScala _
                                                     , ProiezioneR.Est0, ProiezioneR.Nord0, nord, est, aParall, aMeridiano, Krovak)

                Case 9804
                    Geo.Mercator1sp_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneR.FattoreScala _
                                , ProiezioneRL.Long0, ProiezioneR.Est0, ProiezioneR.Nord0, nord, est, aParall, aMeridiano)
                Case 9805
                    Geo.Mercator2sp_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                , ProiezioneR.Est0, ProiezioneR.Nord0, aParall, aMeridiano, nord, est, Mercator2sp)

                Case 9807
                    Geo.Transverser_Mercator_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                           , ProiezioneR.FattoreScala, ProiezioneR.Est0, ProiezioneR.Nord0, nord, est, aParall, aMeridiano, Transverser_Mercator)


                Case 9808
                    Geo.Transverser_MercatorSO_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                                         , ProiezioneR.FattoreScala, ProiezioneR.Est0, ProiezioneR.Nord0, nord, est, aParall, aMeridiano, Transverser_Mercator)

                Case 9812
                    Geo.HOblique_MercatorVA_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                                                         , ProiezioneRL.Az, ProiezioneRL.RectG _
                                                                         , ProiezioneR.Est0, ProiezioneR.Nord0, nord, est, aParall, aMeridiano, HObliqueMercator)

                Case 9815
                    Geo.HOblique_MercatorVB_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                                                         , ProiezioneRL.Az, ProiezioneRL.RectG _
                                                                         , ProiezioneR.Est0, ProiezioneR.Nord0, nord, est, aParall, aMeridiano, HObliqueMercator)
                Case 9813
                    Geo.LOblique_MercatorVB_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                                                      , ProiezioneRL.Az, ProiezioneR.Est0, ProiezioneR.Nord0 _
                                                                      , nord, est, aParall, aMeridiano, LObliqueMercator)
                Case 9806
                    Geo.Cassini_Soldner_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                                             , ProiezioneR.Est0, ProiezioneR.Nord0, nord, est, aParall, aMeridiano, Cassini)

                Case 9833
                    Geo.HCassini_Soldner_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0 _
                                                             , ProiezioneRL.Long0, ProiezioneR.Est0, ProiezioneR.Nord0, nord _
                                                             , est, aParall, aMeridiano, Cassini)

                Case 9809
                    Geo.OEStereographic_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                            , ProiezioneR.FattoreScala, ProiezioneR.Nord0, ProiezioneR.Est0 _
                                            , nord, est, aParall, aMeridiano, OEStereographic)


                Case 9818
                    Geo.AmericanPolyconic_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0 _
                                          , ProiezioneRL.Long0, ProiezioneR.Est0, ProiezioneR.Nord0, nord, est _
                                          , aParall, aMeridiano, AmericanPolyconic)

                Case 9820
                    Geo.LambertAEA_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0 _
                                              , ProiezioneRL.Long0, ProiezioneR.Est0, ProiezioneR.Nord0, nord, est _
                                              , aParall, aMeridiano, LambertAEA)

                Case 9829
                    Geo.PolarStereographicVB_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0 _
                                             , ProiezioneRL.Long0, ProiezioneR.Est0, ProiezioneR.Nord0, nord, est _
                                             , aParall, aMeridiano, PolarStereographic)
                Case 9822
                    Geo.AlbersEqualArea_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0 _
                                           , ProiezioneRL.Long0, ProiezioneR.Est0, ProiezioneR.Nord0, nord, est _
                                           , aParall, aMeridiano, AlbersEqualArea)
                Case 9834
                    Geo.LambertCEAS_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0 _
                                                  , ProiezioneRL.Long0, ProiezioneR.Est0, ProiezioneR.Nord0, nord, est _
                                                  , aParall, aMeridiano, LambertCAES)
                Case 9828
                    Geo.BonneSO_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0 _
                                                    , ProiezioneRL.Long0, ProiezioneR.Est0, ProiezioneR.Nord0, nord, est _
                                                    , aParall, aMeridiano, Bonne)

                Case 9832
                    Geo.ModifiedAzimuthalEquidistant_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0 _
                                                          , ProiezioneRL.Long0, ProiezioneR.Est0, ProiezioneR.Nord0, nord, est _
                                                          , aParall, aMeridiano, ModifiedAzimuthalEquidistant)
                Case 9831
                    Geo.GuamProjection_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Lat0 _
                                                         , ProiezioneRL.Long0, ProiezioneR.Est0, ProiezioneR.Nord0, nord, est _
                                                         , aParall, aMeridiano, GuamProjection)

                Case 9814
                    Geo.RosenmundObliqueMercator_From_Cartesian_To_Geographic(DatumR.AsseA, DatumR.Ecc, ProiezioneRL.Long0 _
                                                            , ProiezioneRL.Az, ProiezioneRL.RectG _
                                                            , ProiezioneR.Est0, ProiezioneR.Nord0, nord, est _
                                                            , aParall, aMeridiano, RosenmundObliqueMercator)
                ' For these codes aParall and aMeridiano stay 0, so the result is latitude 0 and
                ' longitude equal to the prime meridian.
                Case 9803, 9810, 9811, 9816, 9821, 9823, 9824, 9825, 9827, 9830

            End Select
            Lat = aParall
            ' Example: aMeridiano 0.1 with MeridianoLong 12 gives 0.1 + 12·π/180 ≈ 0.3094 rad.
            [Long] = aMeridiano + ProiezioneR.MeridianoLong * Math.PI / 180
            LatiRad = Lat
            LongRad = [Long]
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Derives the minor axis b and the first eccentricity from AsseA and the inverse flattening,
    ''' and prepares the state object for the current projection code. A code without a branch, or a
    ''' Geo initialiser that returns False or throws, leaves OK False. In that case a message is
    ''' fetched by number and NumeroProiezione is set to 0, which makes both conversion routines
    ''' exit at once.
    ''' </summary>
    Public Shared Sub SceltaProiezione()
        '*********************************************
        'Attribuzione struttura proiezione Parametri UTM 
        '*********************************************
        Dim b As Double, invF As Double
        Dim a As Double
        Dim scz As Double
        Dim OK As Boolean
        Dim aCentMeridianInDegrees As Double
        Dim aLat0InDegrees As Double
        Dim ecc As Double
        Dim aAzimut As Double
        Dim aPsud As Double, aPnord As Double

        ' Every input comes from DatumR and ProiezioneR in degrees, so a database reader must have
        ' filled them before this call.
        a = DatumR.AsseA
        invF = DatumR.Flat
        aLat0InDegrees = ProiezioneR.Lat0
        aCentMeridianInDegrees = ProiezioneR.Long0
        aAzimut = ProiezioneR.Az
        aPsud = ProiezioneR.Psud
        aPnord = ProiezioneR.Pnord
        ' The scale factor is passed as an absolute value to every initialiser that takes one.
        scz = Math.Abs(ProiezioneR.FattoreScala)
        Try
            Select Case ProiezioneR.NumeroProiezione

                Case 9802 ' Lambert Conformal Coniche 2sp
                    Try
                        OK = Geo.GetLambert2p(a, invF, aPsud, aPnord, aLat0InDegrees, b, ecc, LambertP2)
                    Catch ex As Exception
                    End Try

                Case 9801 ' Lambert Conformal Coniche 1sp
                    Try
                        OK = Geo.GetLambert1p(a, invF, scz, aLat0InDegrees, b, ecc, LambertP1)
                    Catch ex As Exception
                    End Try

                Case 9826 ' Lambert Conformal Coniche 1sp
                    Try
                        OK = Geo.GetLambert1p(a, invF, scz, aLat0InDegrees, b, ecc, LambertP1)
                    Catch ex As Exception
                    End Try

                Case 9817 ' Lambert Conformal Coniche con latitudine origine non nulla
                    Try
                        OK = Geo.GetLambertNC(a, invF, scz, aLat0InDegrees, b, ecc, LambertNC)
                    Catch ex As Exception
                    End Try
                Case 9834 '(Lambert Conformal Conic  (1sp) Cameroon)
                    Try
                        OK = Geo.GetLambertCEAS(a, invF, b, ecc, LambertCAES)
                    Catch ex As Exception
                    End Try
                Case 9819 'Krovak
                    Try
                        OK = Geo.GetKrovak(a, invF, aLat0InDegrees, aCentMeridianInDegrees, aAzimut, aPsud, scz, b, ecc, Krovak)
                    Catch ex As Exception
                    End Try

                Case 9804 ' Mercator 1 Sp
                    ' Mercator 1sp needs no state object, so b and ecc are computed inline and OK
                    ' is set directly.
                    OK = True
                    ' Example: a 6378137 and Flat 298.257223563 give b ≈ 6356752.314 and ecc ≈
                    ' 0.0818192, the first eccentricity.
                    If invF = 0 Then
                        b = a
                    Else
                        b = a * (invF - 1) / invF
                    End If
                    ecc = Math.Sqrt(1 - (b * b) / (a * a))
                Case 9805 ' Mercator 2 Sp
                    Try
                        OK = Geo.GetMercator2sp(a, invF, aLat0InDegrees, aPsud, b, ecc, Mercator2sp)
                    Catch ex As Exception
                    End Try

                Case 9806 'Cassini
                    Try
                        OK = Geo.GetCassini(a, invF, aLat0InDegrees, b, ecc, Cassini)
                    Catch ex As Exception
                    End Try

                Case 9833 'HYBRID CASSINI
                    Try
                        OK = Geo.GetCassini(a, invF, aLat0InDegrees, b, ecc, Cassini)
                    Catch ex As Exception
                    End Try

                Case 9807 'Trasverse Mercator
                    Try
                        OK = Geo.GetTransverser_Mercator(a, invF, aLat0InDegrees, scz, b, ecc, Transverser_Mercator)
                    Catch ex As Exception
                    End Try
                Case 9808 'Trasverse Mercator
                    Try
                        OK = Geo.GetTransverser_Mercator(a, invF, aLat0InDegrees, scz, b, ecc, Transverser_Mercator)
                    Catch ex As Exception
                    End Try


                Case 9812 'Hoblique Mercator (variant A)
                    Try
                        OK = Geo.GetHOblique_Mercator(a, invF, aLat0InDegrees, aCentMeridianInDegrees, b, ecc, aAzimut _
                                                     , scz, HObliqueMercator)
                    Catch ex As Exception
                    End Try
                Case 9815 'Hoblique Mercator (variant B)
                    Try
                        OK = Geo.GetHOblique_Mercator(a, invF, aLat0InDegrees, aCentMeridianInDegrees, b, ecc, aAzimut _
                                                     , scz, HObliqueMercator)
                    Catch ex As Exception
                    End Try

                Case 9814 ' Rosenmund Oblique Mercator
                    Try
                        OK = Geo.GetRosenmundObliqueMercator(a, invF, aLat0InDegrees, aCentMeridianInDegrees, b, ecc, aAzimut _
                                                             , scz, RosenmundObliqueMercator)
                    Catch ex As Exception
                    End Try


                Case 9813 'Laborde Oblique Mercator
                    Try
                        OK = Geo.GetLOblique_Mercator(a, invF, aLat0InDegrees, aCentMeridianInDegrees, b, ecc, aAzimut, scz, LObliqueMercator)
                    Catch ex As Exception
                    End Try

                Case 9809 'Oblique Stereographic
                    Try
                        OK = Geo.GetOEStereographic(a, invF, aLat0InDegrees, aCentMeridianInDegrees, b, ecc, OEStereographic)
                    Catch ex As Exception
                    End Try

                Case 9818 ' American Polyconic
                    Try
                        OK = Geo.GetAmericanPolyconic(a, invF, aLat0InDegrees, b, ecc, AmericanPolyconic)
                    Catch ex As Exception
                    End Try

                Case 9820 'Lambert equal area
                    Try
                        OK = Geo.GetlambertAEA(a, invF, aLat0InDegrees, b, ecc, LambertAEA)
                    Catch ex As Exception
                    End Try
                Case 9829 'Polar Stereographic
                    Try
                        OK = Geo.GetPolarStereographicVB(a, invF, aLat0InDegrees, b, ecc, PolarStereographic)
                    Catch ex As Exception
                    End Try
                Case 9822 'Albers Equal Area
                    Try
                        OK = Geo.GetAlbersEqualArea(a, invF, aLat0InDegrees, aPsud, aPnord, b, ecc, AlbersEqualArea)
                    Catch ex As Exception
                    End Try
                Case 9828 'Bonne
                    Try
                        OK = Geo.GetBonne(a, invF, aLat0InDegrees, b, ecc, Bonne)
                    Catch ex As Exception
                    End Try
                Case 9832 'Modified Azimuthal Equidistant
                    Try
                        OK = Geo.GetModifiedAzimuthalEquidistant(a, invF, aLat0InDegrees, b, ecc, ModifiedAzimuthalEquidistant)
                    Catch ex As Exception
                    End Try
                Case 9831 'GUAM PROJECTION
                    Try
                        OK = Geo.GetGuamProjection(a, invF, aLat0InDegrees, b, ecc, GuamProjection)
                    Catch ex As Exception
                    End Try

            End Select
        Catch ex As Exception
        End Try
        ' OK is still False here for code 0, for every code without a branch, and whenever an
        ' initialiser failed.
        If OK = False Then
            MsgLoader.GetMsg(15518)
            ProiezioneR.NumeroProiezione = 0 'proiezione non trovata...
            Exit Sub
        End If
        ' The derived ellipsoid values are stored only on success, so a failed choice keeps the
        ' previous AsseB, Ecc and eNinCorso.
        DatumR.AsseB = b
        DatumR.Ecc = ecc
        AsseMaggiore = a
        AsseMinore = b
        ' eNinCorso = e². For a 6378137 and b 6356752.314 it is about 0.00669438, the square of
        ' the 0.0818192 stored in Ecc.
        eNinCorso = (AsseMaggiore * AsseMaggiore - AsseMinore * AsseMinore) / (AsseMaggiore * AsseMaggiore)

    End Sub

    ''' <summary>
    ''' ConvM is how many of the given unit make one metre: code 9002 gives 3.2808 and 9036 gives
    ''' 0.001. Codes without a value and unknown codes leave 1, which means metres. The database
    ''' readers divide false easting and northing by it, so 2000000 with code 9003 becomes about
    ''' 609601.22.
    ''' </summary>
    Public Shared Sub SelezionaUnitàMisura(ByVal ppmm As Integer, ByRef ConvM As Double)
        '****************************************
        'scelta fattore conversione in metri in base al tipo di unità di misura
        '****************************************
        ConvM = 1
        ' Cases that list a code without assigning anything keep ConvM at 1.
        Select Case ppmm
            Case 9002 'ft
                ConvM = 3.280839895013123
            Case 9003 'US Survey ft
                ConvM = 3.2808333327061976
            Case 9004 'm
            Case 9005 'german legal metres
                ConvM = 3.2808693345722775
            Case 9014 'Indian feet
                ConvM = 0.5468066491688539
            Case 9098 'Indian-Bangladesh ft
                ConvM = 4.97096954312472
            Case 9030 'nautical mile
                ConvM = 0.0005399568034557236
            Case 9031 'link
                ConvM = 0.9999864041848486
            Case 9032
            Case 9033 'chain
                ConvM = 0.049709595959595954
            Case 9034 'Furlong
                ConvM = 4.970959595959596
            Case 9035 'Statute Mile
                ConvM = 0.0006213699494949494
            Case 9036 'Kilometer
                ConvM = 0.001
            Case 9037 'international feet
                ConvM = 1.093623110328081
            Case 9038 ' international chain
                ConvM = 0.04971014136866474
            Case 9039 ' international Furlong
                ConvM = 4.971014140820231
            Case 9040
                ConvM = 1.0936151944444445
            Case 9041
                ConvM = 3.2808455833333334
            Case 9042 'International Chain A&S
                ConvM = 0.04970978156565657
            Case 9043 'International Furlong A&S
                ConvM = 4.970978156565657
            Case 9044, 9045, 9046, 9047, 9048, 9049
            Case 9050 'Clarke's link A&S
                ConvM = 1.0936142551305819
            Case 9051 'Clarke's foot A&S
                ConvM = 3.280842765391746
            Case 9052 'Sears' chain A&S
                ConvM = 0.049709738869571904
            Case 9053 'Sears' foot A&S
                ConvM = 4.97097388695719
            Case 9054 'Benoit's chain A&S
            Case 9055 'Benoit's foot A&S
            Case 9056 'Gold Coast foot
            Case 9057 'Sears' link
            Case 9058 'Benoit's link
            Case 9059 'Gold Coast link
            Case 9060
                ConvM = 1.0936142500000001
            Case 9061
                ConvM = 3.28084275
            Case 9062
                ConvM = 0.04970973863636364
            Case 9063 'International Furlong B&S
                ConvM = 4.970973863636364
            Case 9064 'International Chain
            Case 9065 'International Furlong
            Case 9066 'Clarke's link B&S
            Case 9067 'Clarke's Foot
            Case 9068 'Clarke's Chain B&S
            Case 9069 'Clarke's Furlong
            Case 9070 'Benoit's link A&S
                ConvM = 3.2808309251123
            Case 9071 'Benoit's chain
            Case 9072 'Benoit's link
            Case 9073 'Indian Cloth Cubit
            Case 9074 'Indian Foot
            Case 9075 'roman mille passus
            Case 9076 'roman pace
            Case 9077 'Bonne's toise
            Case 9078 'toise
            Case 9079 'Clarke's Cape foot
            Case 9080
                ConvM = 3.280845166666667
            Case 9081 'Indian foot 1937
                ConvM = 3.2808570097199654
            Case 9082 'Indian foot 1922
                ConvM = 3.2808442005829406
            Case 9083 'Indian foot 1926
                ConvM = 3.2808452769771606
            Case 9084
                ConvM = 1.0936150555555555
            Case 9085 'Indian chain 1937
                ConvM = 1.0936190032399884
            Case 9086 'Indian chain 1922
                ConvM = 1.093614733527647
            Case 9087 'Indian chain 1926
                ConvM = 1.0936150923257202
            Case 9093
                ConvM = 0.0006213711922373339
            Case 9094
                ConvM = 3.280843014596366
            Case 9095
                ConvM = 3.280831832864033
            Case 9096, 9097
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Shifts a point in place from the ETRF2000 frame using the ETRF tables of grid
    ''' GrigliatoItaliano(indG). Latitude, longitude and height shifts are interpolated bilinearly
    ''' from the four nodes around the point. It returns False when the point lies outside the grid
    ''' or an error occurs. The return type is undeclared, so the Boolean comes back as Object.
    ''' </summary>
    Public Shared Function TrasformaETRF2000_ETRF89(ByRef Latitudine As Double, ByRef Longitudine As Double _
                                                  , ByRef Altitudine As Double, ByVal indG As Integer)
        '**********************************************************
        'Trasforma le coordinate ETRF2000 in ETRF89 tramite il grigliato
        '**********************************************************
        Dim dlon As Double
        Dim Pt1lat As Integer 'punto selezionato
        Dim Pt2lat As Integer 'punti successivi
        Dim Pt3lat As Integer
        Dim Pt4lat As Integer
        Dim LatMin2 As Double
        Dim LonMin2 As Double
        'Quadrilateri
        Dim ALat1 As Double
        Dim ALat2 As Double
        Dim Alat3 As Double
        Dim ALat4 As Double
        Dim ALon1 As Double
        Dim ALon2 As Double
        Dim Alon3 As Double
        Dim ALon4 As Double
        Dim DaAlt1 As Double
        Dim DaAlt2 As Double
        Dim DaAlt3 As Double
        Dim DaAlt4 As Double
        Dim DaLat2 As Double
        Dim DaLat3 As Double
        Dim DaLat4 As Double
        Dim DaLon2 As Double
        Dim DaLon3 As Double
        Dim DaLon4 As Double
        Dim DAlt2 As Double
        Dim DAlt3 As Double
        Dim DAlt4 As Double
        Dim DLat1 As Double
        Dim DLon1 As Double
        Dim Altt As Double
        Dim ay4 As Double
        Dim AX4 As Double

        With GrigliatoItaliano(indG)
            'Step Griglia
            Dim StepX As Double = .StepLon
            Dim StepY As Double = .StepLat
            Dim StepAX As Double = .StepLonAlt
            Dim StepAY As Double = .StepLatAlt
            Dim LatMinInGrid3 As Double = .LatMinEtrf
            Dim LonMinInGrid3 As Double = .LonMinEtrf
            Dim LatMaxInGrid3 As Double = .LatMaxEtrf
            Dim LonMaxInGrid3 As Double = .LonMaxEtrf
            Try
                ' K is the number of nodes per grid row; each 36-node table holds 6 rows of 6.
                Dim K As Integer = 6 'numero assi
                Dim differMiniLon As Double = Latitudine - LatMinInGrid3
                dlon = Longitudine - LonMinInGrid3
                ' Only the south-west limits are checked before indexing. The north-east limits
                ' are checked on the shifted result below, and an index beyond the table throws,
                ' which the Catch turns into False.
                If differMiniLon < 0 Or dlon < 0 Then
                    TrasformaETRF2000_ETRF89 = False
                    Exit Function
                End If

                ' Row and column of the cell that contains the point, counted from the south-west
                ' corner.
                Dim PosLat As Integer = Int((Latitudine - LatMinInGrid3) / StepY)
                Dim PosLon As Integer = Int((Longitudine - LonMinInGrid3) / StepX)

                'determina le quattro coordinate per la localizzazione dei quadrilateri
                Dim Pt1 As Integer = K * PosLat + PosLon + 1
                Pt1lat = Pt1
                Pt2lat = Pt1 + 1
                Pt3lat = Pt1 + K + 1
                Pt4lat = Pt1 + K
                LatMin2 = LatMinInGrid3 + PosLat * StepY
                LonMin2 = LonMinInGrid3 + PosLon * StepX

                ALat1 = GrigliatoItaliano(indG).Etrf89_2000_lat(Pt1lat)
                ALon1 = GrigliatoItaliano(indG).Etrf89_2000_lon(Pt1lat)
                DaAlt1 = GrigliatoItaliano(indG).Etrf89_2000_alt(Pt1lat)

                ALat2 = GrigliatoItaliano(indG).Etrf89_2000_lat(Pt2lat)
                ALon2 = GrigliatoItaliano(indG).Etrf89_2000_lon(Pt2lat)
                DaAlt2 = GrigliatoItaliano(indG).Etrf89_2000_alt(Pt2lat)

                Alat3 = GrigliatoItaliano(indG).Etrf89_2000_lat(Pt3lat)
                Alon3 = GrigliatoItaliano(indG).Etrf89_2000_lon(Pt3lat)
                DaAlt3 = GrigliatoItaliano(indG).Etrf89_2000_alt(Pt3lat)

                ALat4 = GrigliatoItaliano(indG).Etrf89_2000_lat(Pt4lat)
                ALon4 = GrigliatoItaliano(indG).Etrf89_2000_lon(Pt4lat)
                DaAlt4 = GrigliatoItaliano(indG).Etrf89_2000_alt(Pt4lat)

                ' Position inside the cell as fractions from 0 to 1. In the example, ay4 = 0.2 and
                ' AX4 = 0.4.
                ay4 = (Latitudine - LatMin2) / StepY
                AX4 = (Longitudine - LonMin2) / StepX

                'determina gli spostamenti in latitudine
                Dim TempX As Double = ALat1
                ' Bilinear interpolation written as f1 + (f2-f1)x + (f4-f1)y + (f1+f3-f2-f4)xy.
                ' Corner values 1, 2, 3 and 4 at x 0.4 and y 0.2 give 1.84.
                DaLat2 = ALat2 - ALat1
                DaLat4 = ALat4 - ALat1
                DaLat3 = ALat1 + Alat3 - ALat2 - ALat4
                DLat1 = TempX + DaLat2 * AX4 + DaLat4 * ay4 + DaLat3 * AX4 * ay4

                'determina gli spostamenti in longitudine
                Dim TempY As Double = ALon1
                DaLon2 = ALon2 - ALon1
                DaLon4 = ALon4 - ALon1
                DaLon3 = ALon1 + Alon3 - ALon2 - ALon4
                DLon1 = TempY + DaLon2 * AX4 + DaLon4 * ay4 + DaLon3 * AX4 * ay4

                'determina gli spostamenti in quota
                Dim TempZ As Double = DaAlt1
                DAlt2 = DaAlt2 - DaAlt1
                DAlt4 = DaAlt4 - DaAlt1
                DAlt3 = DaAlt1 + DaAlt3 - DaAlt2 - DaAlt4
                Altt = TempZ + DAlt2 * AX4 + DAlt4 * ay4 + DAlt3 * AX4 * ay4

                'modifica la longitudine, la latitudine e la quota
                Latitudine = Latitudine - DLat1 / 3600
                Longitudine = Longitudine - DLon1 / 3600
                Altitudine = Altitudine - Altt

                ' Rejects a shifted point outside the table extent, which is origin plus five
                ' steps.
                If Latitudine < LatMinInGrid3 Or Latitudine > LatMaxInGrid3 _
                    Or Longitudine < LonMinInGrid3 Or Longitudine > LonMaxInGrid3 Then
                    TrasformaETRF2000_ETRF89 = False
                    Exit Function
                End If

            Catch ex As Exception
                TrasformaETRF2000_ETRF89 = False
                Exit Function
            End Try
        End With

        ' Reached only when the point was inside the table and no error occurred.
        TrasformaETRF2000_ETRF89 = True
    End Function

    ''' <summary>
    ''' Gives U1 and U2 as the latitude and longitude after the grid shifts, and Quota as the height
    ''' above the geoid, all from grid GrigliatoItaliano(indG). A datum name containing IGM95 keeps
    ''' the position unchanged. Otherwise the Etrf89_Roma40 shift is interpolated and subtracted,
    ''' and with aUTM the Ed50_roma40 shift is added as well. The geoid step runs in every case.
    ''' </summary>
    Public Shared Function TrasformaWGS84_Roma40(ByVal Latitudine As Double _
                                               , ByVal Longitudine As Double, ByVal Altitudine As Double, ByVal indG As Integer _
                                               , ByVal NomeDatumInCorso As String, ByVal aUTM As Boolean _
                                               , ByRef U1 As Double, ByRef U2 As Double, ByRef Quota As Double) As Boolean
        '**********************************************************
        'Trasforma le coordinate nel datum Roma40 tramite il grigliato
        'e calcola la quota sul geoide
        '**********************************************************
        Dim dlon As Double
        Dim dlat As Double
        Dim Pt1lat As Integer 'punto selezionato
        Dim Pt2lat As Integer 'punti successivi
        Dim Pt3lat As Integer
        Dim Pt4lat As Integer
        Dim LatMin2 As Double
        Dim LonMin2 As Double
        Dim N1 As Double
        Dim N2 As Double
        Dim N3 As Double
        Dim N4 As Double
        Dim QGeo0 As Double
        Dim QGeoX As Double
        Dim QGeoY As Double
        Dim QGeoXY As Double
        Dim DLat1 As Double
        Dim DLat2 As Double
        Dim DLat3 As Double
        Dim DLat4 As Double
        Dim DLon1 As Double
        Dim DLon2 As Double
        Dim DLon3 As Double
        Dim DLon4 As Double
        Dim Ratay As Double
        Dim Ratax As Double
        'Quadrilateri
        Dim DaLat1 As Double
        Dim DaLat2 As Double
        Dim DaLat3 As Double
        Dim DaLat4 As Double
        Dim DaLon1 As Double
        Dim DaLon2 As Double
        Dim DaLon3 As Double
        Dim DaLon4 As Double

        With GrigliatoItaliano(indG)
            'Step Griglia
            Dim StepX As Double = .StepLon
            Dim StepY As Double = .StepLat
            Dim StepAX As Double = .StepLonAlt
            Dim StepAY As Double = .StepLatAlt
            Dim LatMinInGridded As Double = .LatMin
            Dim LonMinInGridded As Double = .LonMin
            Dim LatMaxInGridded As Double = .LatMax
            Dim LonMaxInGridded As Double = .LonMax
            Dim LatMInimaPerQuota As Double = .LatMinAlt
            Dim LonMinInAlt As Double = .LonMinAlt
            Dim LatMassima As Double = .LatMaxAlt
            Dim LonMassima As Double = .LonMaxAlt
            Try

                Dim K As Integer
                Dim PosLat As Integer
                Dim PosLonAlt As Integer

                ' InStr is case-sensitive and 1-based, so any result above 0 means the text occurs
                ' in the datum name.
                If InStr(NomeDatumInCorso, "IGM95") > 0 Then
                    U1 = Latitudine
                    U2 = Longitudine
                Else
                    '......... determina il punto di partenza per la verifica 6 assi
                    K = 6
                    ' Only the south-west limits are checked before the node lookup; an index
                    ' beyond the table throws and the Catch returns False.
                    Dim differMiniLon As Double = Latitudine - LatMinInGridded
                    dlon = Longitudine - LonMinInGridded
                    If differMiniLon < 0 Or dlon < 0 Then
                        TrasformaWGS84_Roma40 = False
                        Exit Function
                    End If
                    ' Cell and node numbering match TrasformaETRF2000_ETRF89: six nodes per row,
                    ' counted from the south-west corner.
                    PosLat = Int((Latitudine - LatMinInGridded) / StepY)
                    PosLonAlt = Int((Longitudine - LonMinInGridded) / StepX)
                    'determina le quattro coordinate per la localizzazione dei quadrilateri

                    Dim Pt1 As Integer = K * PosLat + PosLonAlt + 1
                    Pt1lat = Pt1
                    Pt2lat = Pt1 + 1
                    Pt3lat = Pt1 + K + 1
                    Pt4lat = Pt1 + K
                    LatMin2 = LatMinInGridded + PosLat * StepY
                    LonMin2 = LonMinInGridded + PosLonAlt * StepX

                    DaLat1 = GrigliatoItaliano(indG).Etrf89_Roma40_lat(Pt1lat)
                    DaLon1 = GrigliatoItaliano(indG).Etrf89_Roma40_lon(Pt1lat)

                    DaLat2 = GrigliatoItaliano(indG).Etrf89_Roma40_lat(Pt2lat)
                    DaLon2 = GrigliatoItaliano(indG).Etrf89_Roma40_lon(Pt2lat)

                    DaLat3 = GrigliatoItaliano(indG).Etrf89_Roma40_lat(Pt3lat)
                    DaLon3 = GrigliatoItaliano(indG).Etrf89_Roma40_lon(Pt3lat)

                    DaLat4 = GrigliatoItaliano(indG).Etrf89_Roma40_lat(Pt4lat)
                    DaLon4 = GrigliatoItaliano(indG).Etrf89_Roma40_lon(Pt4lat)

                    'determina gli spostamenti
                    Ratay = (Latitudine - LatMin2) / StepY
                    Ratax = (Longitudine - LonMin2) / StepX

                    Dim TempX As Double = DaLat1
                    DLat2 = DaLat2 - DaLat1
                    DLat4 = DaLat4 - DaLat1
                    DLat3 = DaLat1 + DaLat3 - DaLat2 - DaLat4
                    DLat1 = TempX + DLat2 * Ratax + DLat4 * Ratay + DLat3 * Ratax * Ratay

                    Dim TempY As Double = DaLon1
                    DLon2 = DaLon2 - DaLon1
                    DLon4 = DaLon4 - DaLon1
                    DLon3 = DaLon1 + DaLon3 - DaLon2 - DaLon4
                    DLon1 = TempY + DLon2 * Ratax + DLon4 * Ratay + DLon3 * Ratax * Ratay

                    'modifica la longitudine e Latitudine
                    U1 = Latitudine - DLat1 / 3600
                    ' Shifts are in arc-seconds and are subtracted from the input position.
                    U2 = Longitudine - DLon1 / 3600

                    ' A shifted point outside origin plus five steps returns False, with U1 and U2
                    ' already set.
                    If U1 < LatMinInGridded Or U1 > LatMaxInGridded _
                        Or U2 < LonMinInGridded Or U2 > LonMaxInGridded Then
                        TrasformaWGS84_Roma40 = False
                        Exit Function
                    End If

                    'Per file UTM che non possono essere trasformati in IGM95
                    If aUTM = True Then
                        ' The second shift uses the same cell and the fractions of the original
                        ' input point, not of U1 and U2, and is added rather than subtracted.
                        DaLat1 = GrigliatoItaliano(indG).Ed50_roma40_lat(Pt1lat)
                        DaLon1 = GrigliatoItaliano(indG).Ed50_roma40_lon(Pt1lat)
                        DaLat2 = GrigliatoItaliano(indG).Ed50_roma40_lat(Pt2lat)
                        DaLon2 = GrigliatoItaliano(indG).Ed50_roma40_lon(Pt2lat)
                        DaLat3 = GrigliatoItaliano(indG).Ed50_roma40_lat(Pt3lat)
                        DaLon3 = GrigliatoItaliano(indG).Ed50_roma40_lon(Pt3lat)
                        DaLat4 = GrigliatoItaliano(indG).Ed50_roma40_lat(Pt4lat)
                        DaLon4 = GrigliatoItaliano(indG).Ed50_roma40_lon(Pt4lat)
                        'determina gli spostamenti
                        dlat = Latitudine - LatMin2
                        dlon = Longitudine - LonMin2
                        Ratay = dlat / StepY
                        Ratax = dlon / StepX

                        TempX = DaLat1
                        DLat2 = DaLat2 - DaLat1
                        DLat4 = DaLat4 - DaLat1
                        DLat3 = DaLat1 + DaLat3 - DaLat2 - DaLat4
                        DLat1 = TempX + DLat2 * Ratax + DLat4 * Ratay + DLat3 * Ratax * Ratay

                        TempY = DaLon1
                        DLon2 = DaLon2 - DaLon1
                        DLon4 = DaLon4 - DaLon1
                        DLon3 = DaLon1 + DaLon3 - DaLon2 - DaLon4
                        DLon1 = TempY + DLon2 * Ratax + DLon4 * Ratay + DLon3 * Ratax * Ratay

                        'modifica la longitudine e Latitudine 
                        U1 = U1 + DLat1 / 3600
                        U2 = U2 + DLon1 / 3600

                    End If ' fine di aggiorna longitudine e latitudine
                End If

                'quota sul geoide
                If Latitudine < LatMInimaPerQuota Or Latitudine > LatMassima _
                    Or Longitudine < LonMinInAlt Or Longitudine > LonMassima Then
                    TrasformaWGS84_Roma40 = False
                    Exit Function
                End If
                ' The geoid table has 14 nodes per row and 10 rows, matching LonMaxAlt at origin
                ' plus 13 steps and LatMaxAlt at origin plus 9 steps. Rows are counted southwards
                ' from LatMaxAlt.
                Dim numeroColonne As Integer = 14
                PosLat = Int(Math.Abs(Latitudine - LatMassima) / StepAY)
                PosLonAlt = Int((Longitudine - LonMinInAlt) / StepAX)
                ' Pt is the north-west node of the cell, and Pt1 and Pt2 lie one row south, so N1
                ' is south-west, N2 south-east, N3 north-east and N4 north-west. With LatMaxAlt
                ' 41, LonMinAlt 12 and steps of 1/30, the point 40.95, 12.05 gives PosLat 1,
                ' PosLonAlt 1, Pt 16 and nodes 30, 31, 17 and 16.
                Dim Pt As Integer = numeroColonne * PosLat + PosLonAlt + 1 'determina la posizione del punto
                Pt1lat = Pt + numeroColonne
                Pt2lat = Pt + numeroColonne + 1
                Pt3lat = Pt + 1
                Pt4lat = Pt
                N1 = GrigliatoItaliano(indG).AltGeoid(Pt1lat)
                N2 = GrigliatoItaliano(indG).AltGeoid(Pt2lat)
                N3 = GrigliatoItaliano(indG).AltGeoid(Pt3lat)
                N4 = GrigliatoItaliano(indG).AltGeoid(Pt4lat)
                ' Southern edge of the cell, so Ratay runs from 0 at the south edge to 1 at the
                ' north edge. In the example LatMin2 = 40.9333 and Ratay = Ratax = 0.5.
                LatMin2 = LatMassima - StepAY * (PosLat + 1)
                LonMin2 = LonMinInAlt + StepAX * PosLonAlt
                dlat = Latitudine - LatMin2
                Ratax = (Longitudine - LonMin2) / StepAX
                Ratay = dlat / StepAY

                QGeo0 = N1
                QGeoX = N2 - N1
                QGeoY = N4 - N1
                QGeoXY = N1 + N3 - N2 - N4

                ' Height above the geoid is the ellipsoidal height minus the interpolated geoid
                ' height. Altitudine 100 with an interpolated 48.5 gives 51.5.
                Quota = Altitudine - (QGeo0 + QGeoX * Ratax + QGeoY * Ratay + QGeoXY * Ratax * Ratay)

            Catch ex As Exception
                TrasformaWGS84_Roma40 = False
                Exit Function
            End Try

            TrasformaWGS84_Roma40 = True

        End With
    End Function

    'CATASTO ITALIANO
    Public Shared Sub da_Gauss_a_Cassini(ByRef Est As Double, ByRef Nord As Double, ByVal Ind As Integer)
        '*********************************************
        'trasforma le coordinate del Catasto Gauss 1940
        'in Cassini 1918
        '*********************************************
        Dim sin1 As Double
        ' These variables serve a three-stage conversion from a Gauss grid point to the Cassini
        ' plane of origin CatastoItaliano(Ind), overwriting Est and Nord. First an inverse Gauss
        ' series on the second ellipsoid gives latitude and longitude. A polynomial correction
        ' then moves them. Finally a Cassini series about the origin on the first ellipsoid gives
        ' the local offsets.
        Dim cos1 As Double
        Dim tan1 As Double
        Dim asse1 As Double
        Dim asse2 As Double
        Dim asse3 As Double
        Dim ecc1 As Double
        Dim eccq1 As Double
        Dim aM1 As Double
        Dim BM1 As Double
        Dim aFac1 As Double
        Dim aFlat As Double
        Dim aFlat1 As Double
        Dim aEc1 As Double
        Dim phi1 As Double
        Dim v1 As Double
        Dim eta21 As Double
        Dim vII1 As Double
        Dim delt1 As Double
        Dim deltf1 As Double
        Dim wlon01 As Double
        Dim wLat01 As Double
        Dim correzioneLon As Double
        Dim Qo As Double
        Dim Q1 As Double
        Dim Q2 As Double
        Dim neu5 As Double
        Dim neu6 As Double
        Dim eccornr1 As Double
        Dim v11 As Double
        Dim phi11 As Double
        Dim phiT11 As Double
        Dim rho12 As Double
        Dim rho13 As Double
        Dim phiBi1 As Double
        Dim lambda11 As Double
        Dim lambdaR1 As Double
        Dim sin2phi As Double
        Dim sinq1 As Double
        Dim lambdaQ As Double
        Dim corrLat As Double
        Dim deltaPhi As Double
        Dim DelEst As Double
        Dim P0 As Double
        Dim aK0 As Double, aK1 As Double, aC0 As Double, aC1 As Double, aC2 As Double, aC3 As Double, aC4 As Double
        Dim aF0 As Double, aF1 As Double, aF2 As Double, aG0 As Double, aG1 As Double, aG2 As Double, aG3 As Double
        Dim aG4 As Double, aG5 As Double, aG6 As Double
        Dim aC0_1 As Double, aC1_1 As Double, aC2_2 As Double, aC3_3 As Double
        Dim ItalyX0Defa As Double, ItalyX1Defa As Double
        Dim ItalyY0Defa As Double
        '-----------------------------------------------
        'SETTAGGIO ORIGINE ED ELISSOIDE PER SISTEMA CASSINI
        '-----------------------------------------------
        If CatastoItaliano(Ind).TipoOrigine = 0 Then
            ' TipoOrigine 0 selects one triple of constants and any other value selects the other.
            ' All three enter only as offsets added to or subtracted from angles in radians.
            ItalyX0Defa = -0.0602545835
            ItalyX1Defa = 0.7317021345
            ItalyY0Defa = 0.0616253021
        Else
            ItalyX0Defa = 0.0444651716
            ItalyX1Defa = 0.7317022750803113
            ItalyY0Defa = -0.05355327067656506
        End If
        ' Origin offsets in metres; they are subtracted from the Cassini result at the end.
        Dim Dx As Double = CatastoItaliano(Ind).Dx 'coordinate Est0
        Dim Dy As Double = CatastoItaliano(Ind).Dy 'ordinata nord0
        Dim Latitudine As Double = CatastoItaliano(Ind).Latitudine * Math.PI / 180 'latitudine origine
        Dim LongitudineW As Double = CatastoItaliano(Ind).Longitudine * Math.PI / 180 'longitudine origine
        sin1 = Math.Sin(Latitudine)
        cos1 = Math.Cos(Latitudine)
        'semiassi ellissoide
        asse1 = 6377397.155
        asse2 = 6356078.963
        'Dai semiassi per calcolo altri parametri ell.
        aFlat = (asse1 * asse1 - asse2 * asse2) / (asse1 * asse1)
        ' aFlat holds (a²-b²)/a², the squared eccentricity of the first ellipsoid. ecc1 is √(1 -
        ' e²·sin²φ), so aM1 = a/ecc1 is the prime-vertical radius and BM1 the meridian radius.
        ecc1 = Math.Sqrt(1 - aFlat * sin1 * sin1)
        aM1 = asse1 / ecc1
        aFac1 = ecc1 * ecc1 * ecc1
        BM1 = asse1 * (1 - aFlat) / aFac1
        eccq1 = cos1 * cos1 - sin1 * sin1

        ' Coefficients of the polynomial correction applied to the latitude and longitude offsets
        ' below. The same set appears in Da_Cassini_a_Gauss.
        aK0 = 0.000005386
        aK1 = 0
        aC0 = -5.3661399999999995E-08
        aC1 = 1.4771700000000001E-05
        aC2 = -1.3216099999999999E-05
        aC3 = -1.30566E-11
        aC4 = -2.6486800000000002E-05
        aF0 = 0.00000481892
        aF1 = -2.3873000000000003E-05
        aF2 = 9.73E-09
        aG0 = 6.6799999999999996E-06
        aG1 = -0.00010690299999999999
        aG2 = -0.0000726875
        aG3 = 0.000041306
        aG4 = -0.000155367
        aG5 = -0.00000804748
        aG6 = -0.00014923

        'ellissoide Hayford
        asse3 = 6378388
        ' Second ellipsoid. aFlat1 below is its squared eccentricity, computed before the axis is
        ' scaled.
        asse2 = 6356911.946
        'Dai semiassi per calcolo altri parametri ell.
        aFlat1 = (asse3 * asse3 - asse2 * asse2) / (asse3 * asse3)
        ' Used as a squared-eccentricity term: neu6 below is aEc1·cos²φ.
        aEc1 = 0.006768170197
        ' Folds the 0.9996 scale into the axis, so radii computed from asse3 are already in grid
        ' metres.
        asse3 = asse3 * 0.9996

        ' raggio di curvatura meridiano
        P0 = 6365107.438
        ' Coefficients of the sine series that turns Nord/P0 into the footpoint latitude. They are
        ' in degrees and are converted by π/180 where used.
        aC0_1 = 0.1449300713
        aC1_1 = 0.0002138508
        aC2_2 = 4.322E-07
        aC3_3 = 0.001674185

        ' Easting relative to the false easting, in metres from the central meridian.
        DelEst = Est - ProiezioneR.Est0

        'calcola latitudine
        phi1 = Nord / P0
        sin1 = Math.Sin(phi1)
        cos1 = Math.Cos(phi1)
        ' Footpoint latitude is Nord/P0 plus the sine series, where 2·sin·cos stands for sin 2φ.
        phi1 = phi1 + ((2 * aC0_1 * sin1 * cos1 + aC1_1 * Math.Sin(4 * phi1) _
               + aC2_2 * Math.Sin(6 * phi1)) * Math.PI / 180)
        tan1 = Math.Tan(phi1)
        sin1 = Math.Sin(phi1)
        cos1 = Math.Cos(phi1)
        ' From here asse3 and aFlat1 give aM1 as the prime-vertical radius and BM1 as the meridian
        ' radius at the footpoint latitude.
        ecc1 = Math.Sqrt(1 - aFlat1 * sin1 * sin1)
        aM1 = asse3 / ecc1
        aFac1 = ecc1 * ecc1 * ecc1
        BM1 = asse3 * (1 - aFlat1) / aFac1

        ' Terms of the transverse-Mercator inverse series: neu5 = N², neu6 = η², eccornr1 = x² and
        ' eta21 = tan²φ. v1 is the second-order latitude reduction and vII1 the fourth-order
        ' factor.
        neu5 = aM1 * aM1
        neu6 = aEc1 * cos1 * cos1
        eccornr1 = (DelEst * DelEst)
        eta21 = tan1 * tan1
        v1 = tan1 * (1 + neu6) * eccornr1 / (2 * neu5)
        vII1 = 5 + 3 * eta21 + 6 * neu6 - 6 * neu6 * eta21 - 3 _
        * neu6 * neu6 - 9 * neu6 * neu6 * eta21
        ' Latitude by the inverse series: φ = φf - t(1+η²)x²/(2N²) + t·x⁴·vII1/(24N⁴).
        phi1 = phi1 - v1 + tan1 * eccornr1 * eccornr1 * vII1 / (24 * _
                     neu5 * neu5)
        ' delt1 = x/N. The longitude from the central meridian is x/(N cosφ) minus the cubic term
        ' deltf1 plus the fifth-order term Q1.
        delt1 = (DelEst / aM1)
        wlon01 = delt1 / cos1
        'calcola longitudine nel sistema sferico
        deltf1 = (delt1 * delt1 * delt1) * (1 + 2 * eta21 + neu6) / (6 * cos1)
        Q1 = (delt1 * delt1 * delt1 * delt1 * delt1) * (5 + 28 * eta21 + 24 _
             * eta21 * eta21 + 6 * neu6 + 8 * neu6 * eta21) / (120 * cos1)
        ' ItalyX0Defa is added to the longitude difference. ItalyY0Defa is added next and removed
        ' again in phi11, so phi11 equals Qo.
        delt1 = wlon01 - deltf1 + ItalyX0Defa + Q1

        Qo = delt1
        delt1 = delt1 + ItalyY0Defa
        'calcola longitudine e latitudine rispetto al centro proiezione
        v11 = phi1 - ItalyX1Defa
        phi11 = delt1 - ItalyY0Defa
        phiT11 = (phi1 + ItalyX1Defa) / 2
        ' Polynomial in the latitude offset v11 and the longitude offset phi11. It yields a
        ' latitude correction (rho12 + phiBi1) and a longitude correction (rho13 + lambda11), both
        ' subtracted below, while Da_Cassini_a_Gauss adds the same polynomial.
        rho12 = aK0 + aC0 * v11 + aC1 * phi11 + _
                      aC2 * v11 * phi11 + aC3 * phi11 * phi11
        rho13 = aK1 + aC4 * v11 + aF0 * phi11 + aF1 * v11 * v11 + _
                      aF2 * v11 * phi11 + aG0 * phi11 * phi11
        phiBi1 = aG1 * v11 + aG2 * v11 * _
          Math.Sin(phiT11) * Math.Sin(phiT11) + aG3 * phi11 * phi11
        lambda11 = aG4 * phi11 + aG5 * phi11 / Math.Cos(phiT11) + _
        aG6 * v11 * phi11
        ' Latitude after the correction, now on the first ellipsoid.
        phi1 = phi1 - rho12 - phiBi1 'modifica la latitudine
        delt1 = Qo + ItalyY0Defa - rho13 - lambda11
        Q2 = delt1
        'Ricalcola con l'ellissoide originario
        sin1 = Math.Sin(phi1)
        ' Radii are recomputed on the first ellipsoid (asse1, aFlat) for the Cassini stage.
        cos1 = Math.Cos(phi1)
        ecc1 = Math.Sqrt(1 - aFlat * sin1 * sin1)
        aM1 = asse1 / ecc1
        aFac1 = ecc1 * ecc1 * ecc1
        BM1 = asse1 * (1 - aFlat) / aFac1

        ' Longitude difference from the cadastral origin, in radians.
        lambdaR1 = Q2 - LongitudineW
        sin2phi = 2 * sin1 * cos1
        sinq1 = sin1 * sin1
        lambdaQ = lambdaR1 * lambdaR1
        corrLat = 1 - lambdaQ / 12 + 0.5 * lambdaQ * sinq1
        ' Raises the latitude by λ²·sin 2φ·N/(4M)·corrLat, with N and M at the current latitude,
        ' to get the latitude of the foot of the perpendicular on the origin meridian.
        phi1 = phi1 + lambdaQ * sin2phi * aM1 / (4 * BM1) * corrLat
        sin1 = Math.Sin(phi1)
        cos1 = Math.Cos(phi1)
        deltaPhi = phi1 - Latitudine
        ecc1 = Math.Sqrt(1 - aFlat * sin1 * sin1)
        aM1 = asse1 / ecc1
        aFac1 = ecc1 * ecc1 * ecc1
        BM1 = asse1 * (1 - aFlat) / aFac1
        ' Cassini easting: N·cosφ·Δλ·(1 + Δλ²·sin²φ/3), in metres from the origin meridian.
        wLat01 = lambdaR1 * aM1 * cos1 * (1 + lambdaQ * sin1 * sin1 / 3)
        'calcola latitudine media
        phi1 = (phi1 + Latitudine) / 2
        ' Radii at the mean of the foot latitude and the origin latitude; the meridian arc is
        ' taken as M times Δφ there.
        sin1 = Math.Sin(phi1)
        cos1 = Math.Cos(phi1)
        eccq1 = cos1 * cos1 - sin1 * sin1
        ecc1 = Math.Sqrt(1 - aFlat * sin1 * sin1)
        aM1 = asse1 / ecc1
        aFac1 = ecc1 * ecc1 * ecc1
        BM1 = asse1 * (1 - aFlat) / aFac1
        ' eccq1 is cos 2φ at the mean latitude. The result is a small λ²-dependent factor that
        ' multiplies the arc length.
        correzioneLon = (eccq1 + aC3_3 * (5 - 7 * eccq1 * eccq1)) * lambdaQ * aC3_3 / 2
        correzioneLon = BM1 * deltaPhi * (1 + correzioneLon)

        ' Cassini northing and easting, with the origin offsets Dx and Dy subtracted.
        Nord = correzioneLon - Dy
        Est = wLat01 - Dx

    End Sub

    ''' <summary>
    ''' Converts Cassini cadastral coordinates of origin CatastoItaliano(ind) into Gauss grid
    ''' values, overwriting Est and Nord. A Cassini inverse on the first ellipsoid gives latitude
    ''' and longitude, and the polynomial correction moves them. A transverse-Mercator series on the
    ''' scaled second ellipsoid then gives the grid values, to which Est0, Dx and Dy are added.
    ''' </summary>
    Public Shared Sub Da_Cassini_a_Gauss(ByRef Est As Double, ByRef Nord As Double, ByVal ind As Integer)
        '*********************************************
        'trasforma le coordinate del Catasto Cassini 1918
        'in Gauss 1940
        '*********************************************
        Dim sin1 As Double
        Dim cos1 As Double
        Dim tan1 As Double
        Dim asse1 As Double
        Dim asse2 As Double
        Dim asse3 As Double
        Dim ecc1 As Double
        Dim eccq1 As Double
        Dim eccq3 As Double
        Dim ecc2H As Double
        Dim ecc3 As Double
        Dim aM1 As Double
        Dim BM1 As Double
        Dim sincos1 As Double
        Dim eta21 As Double
        Dim k0 As Double
        Dim k1 As Double
        Dim c0 As Double
        Dim c1 As Double
        Dim c2 As Double
        Dim C3 As Double
        Dim c4 As Double
        Dim f0 As Double
        Dim f1 As Double
        Dim f2 As Double
        Dim g0 As Double
        Dim g1 As Double
        Dim g2 As Double
        Dim g3 As Double
        Dim g4 As Double
        Dim g5 As Double
        Dim g6 As Double
        Dim P0 As Double
        Dim qq As Double
        Dim rapportoN As Double
        Dim phi1 As Double
        Dim v1 As Double
        Dim rho1 As Double
        Dim vII1 As Double
        Dim lambda1 As Double
        Dim phi11 As Double
        Dim lambda11 As Double
        Dim phiT1 As Double
        Dim rho12 As Double
        Dim v12 As Double
        Dim phiBi1 As Double
        Dim lambda12 As Double
        Dim lambda02 As Double
        Dim eta2 As Double
        Dim DellaX As Double
        Dim DellaX2 As Double
        Dim nordArco As Double
        Dim termineN2 As Double
        Dim tan2 As Double
        Dim cos2 As Double
        Dim termineN4 As Double
        Dim NordGauss As Double
        Dim termineE1 As Double
        Dim termineE3 As Double
        Dim DellaX5 As Double
        Dim cos5 As Double
        Dim termineE5 As Double
        Dim EstGauss As Double
        Dim ecc2 As Double
        Dim es2 As Double
        Dim aC0_1 As Double, aC1_1 As Double, aC2_2 As Double
        Dim ItalyX0Defa As Double, ItalyX1Defa As Double
        Dim ItalyY0Defa As Double
        '-----------------------------------------------
        'SETTAGGIO ORIGINE ED ELISSOIDE PER SISTEMA CASSINI
        '-----------------------------------------------
        If CatastoItaliano(ind).TipoOrigine = 0 Then
            ' Same two constant triples as da_Gauss_a_Cassini, chosen the same way by TipoOrigine.
            ItalyX0Defa = -0.0602545835
            ItalyX1Defa = 0.7317021345
            ItalyY0Defa = 0.0616253021
        Else
            ItalyX0Defa = 0.0444651716
            ItalyX1Defa = 0.7317022750803113
            ItalyY0Defa = -0.05355327067656506
        End If
        Dim Dx As Double = CatastoItaliano(ind).Dx 'coordinate Est0
        Dim Dy As Double = CatastoItaliano(ind).Dy 'ordinata nord0 a nord
        Dim Latitudine As Double = CatastoItaliano(ind).Latitudine * Math.PI / 180 'latitudine origine
        Dim LongitudineW As Double = CatastoItaliano(ind).Longitudine * Math.PI / 180 'longitudine origine
        'Parte orizzontale
        sin1 = Math.Sin(Latitudine)
        cos1 = Math.Cos(Latitudine)
        asse1 = 6377397.155 'asse magg
        asse2 = 6356078.963 'asse minore
        ' Squared first eccentricity of the first ellipsoid. es2 keeps a copy that later lines
        ' read.
        eccq1 = (asse1 * asse1 - asse2 * asse2) / (asse1 * asse1) 'eccentricita' al quadrato
        es2 = eccq1
        ' Squared second eccentricity, e²/(1-e²), used in the latitude step below.
        ecc2 = eccq1 / (1 - eccq1) 'seconda eccentricita' al quadrato
        ecc1 = Math.Sqrt(1 - eccq1 * sin1 * sin1)
        aM1 = asse1 / ecc1
        ecc3 = ecc1 * ecc1 * ecc1 ' calcola eccentricita al cubo
        BM1 = asse1 * (1 - eccq1) / ecc3
        sincos1 = sin1 * cos1
        eta21 = cos1 * cos1 - sin1 * sin1

        k0 = 0.000005386
        k1 = 0
        c0 = -5.3661399999999995E-08
        c1 = 1.4771700000000001E-05
        c2 = -1.3216099999999999E-05
        C3 = -1.30566E-11
        c4 = -2.6486800000000002E-05
        f0 = 0.00000481892
        f1 = -2.3873000000000003E-05
        f2 = 9.73E-09
        g0 = 6.6799999999999996E-06
        g1 = -0.00010690299999999999
        g2 = -0.0000726875
        g3 = 0.000041306
        g4 = -0.000155367
        g5 = -0.00000804748
        g6 = -0.00014923

        'ellissoide Hayford
        asse3 = 6378388
        ' Second ellipsoid. eccq3 is its squared eccentricity and ecc2H acts as the squared second
        ' eccentricity in eta2 below.
        asse2 = 6356911.946
        eccq3 = (asse3 * asse3 - asse2 * asse2) / (asse3 * asse3)
        ecc2H = 0.006768170197
        ' The 0.9996 scale is folded into the axis, so the radii and series below come out in grid
        ' metres.
        asse3 = asse3 * 0.9996
        P0 = 6365107.438
        aC0_1 = 16100.5919 : aC1_1 = 16.9694 : aC2_2 = 0.0223 'termini in metri dell'arco di meridiano di P0
        qq = 4.322E-07

        'calcola latitudine e longitudine sull'ellissoide del catasto
        rapportoN = Nord / aM1
        ' Foot latitude from the Cassini northing: the origin latitude plus Nord/M, with a
        ' second-order correction in Nord/N.
        phi1 = Latitudine + Nord / BM1 * (1 - 0.5 * ecc2 * rapportoN * (3 * sincos1 + rapportoN * eta21))
        tan1 = Math.Tan(phi1)
        sin1 = Math.Sin(phi1)
        cos1 = Math.Cos(phi1)
        ecc1 = Math.Sqrt(1 - es2 * sin1 * sin1)
        v1 = asse1 / ecc1
        ecc3 = ecc1 * ecc1 * ecc1
        rho1 = asse1 * (1 - es2) / ecc3
        ' qq = x²/N, which feeds both the latitude reduction and the longitude term.
        qq = Est * Est / v1
        vII1 = (1 + 3 * tan1) / (12 * v1 * v1)
        phi1 = phi1 - qq * tan1 / (2 * rho1) * (1 - vII1 * Est * Est)
        ' Longitude is the origin longitude plus x/(N cosφ)·(1 - tan²φ·x²/(3N²)).
        lambda1 = LongitudineW + Est / (v1 * cos1) * (1 - tan1 * tan1 * qq / (3 * v1))

        'correzioni del passaggio di datum
        phi11 = phi1 - ItalyX1Defa
        ' Offsets from the constant centre that the correction polynomial is expanded about.
        lambda11 = lambda1 - ItalyY0Defa
        phiT1 = (phi1 + ItalyX1Defa) / 2
        rho12 = k0 + c0 * phi11 + c1 * lambda11 + c2 * phi11 * lambda11 + C3 * lambda11 * lambda11
        v12 = k1 + c4 * phi11 + f0 * lambda11 + f1 * phi11 * phi11 + f2 * phi11 * lambda11 + g0 * lambda11 * lambda11
        phiBi1 = g1 * phi11 + g2 * phi11 * Math.Sin(phiT1) * Math.Sin(phiT1) + g3 * lambda11 * lambda11
        lambda12 = g4 * lambda11 + g5 * lambda11 / Math.Cos(phiT1) + g6 * phi11 * lambda11
        ' The corrections are added here, the opposite sign from da_Gauss_a_Cassini, and the
        ' longitude is also reduced by ItalyY0Defa.
        phi1 = phi1 + rho12 + phiBi1
        lambda02 = lambda1 - ItalyY0Defa + v12 + lambda12

        'calcola le coordinate Gauss
        tan1 = Math.Tan(phi1)
        ' Radii on the scaled second ellipsoid at the corrected latitude, with eta2 = η².
        sin1 = Math.Sin(phi1)
        cos1 = Math.Cos(phi1)
        ecc1 = Math.Sqrt(1 - eccq3 * sin1 * sin1)
        v1 = asse3 / ecc1
        ecc3 = ecc1 * ecc1 * ecc1
        rho1 = asse3 * (1 - eccq3) / ecc3
        eta2 = ecc2H * cos1 * cos1
        ' Longitude from the Gauss central meridian, in radians, for the series below.
        DellaX = lambda02 - ItalyX0Defa
        DellaX2 = DellaX * DellaX
        ' Meridian arc from the equator: P0·φ minus a sine series whose coefficients here are
        ' already in metres.
        nordArco = P0 * phi1 - 2 * aC0_1 * sin1 * cos1 + aC1_1 * Math.Sin(4 * phi1) - aC2_2 * Math.Sin(6 * phi1)
        termineN2 = v1 * sin1 * cos1 * DellaX2 / 2
        tan2 = tan1 * tan1
        cos2 = cos1 * cos1
        termineN4 = v1 * sin1 * cos2 * cos1 * (5 - tan2 + 9 * eta2 + 4 * eta2 * eta2) * DellaX2 * DellaX2 / 24
        ' Northing and easting by the transverse-Mercator series to fourth and fifth order in
        ' DellaX.
        NordGauss = nordArco + termineN2 + termineN4
        termineE1 = v1 * cos1 * DellaX
        termineE3 = v1 * cos2 * cos1 * (1 - tan2 + eta2) * DellaX2 * DellaX / 6
        DellaX5 = DellaX * DellaX * DellaX * DellaX * DellaX
        cos5 = cos1 * cos1 * cos1 * cos1 * cos1
        termineE5 = v1 * DellaX5 * cos5 * (5 - 18 * tan2 + tan2 * tan2 + 14 * eta2 - 58 * tan2 * eta2) / 120
        ' Est0 is the false easting of the current ProiezioneR, so that structure must already
        ' hold the Gauss system.
        EstGauss = ProiezioneR.Est0 + termineE1 + termineE3 + termineE5

        ' The origin offsets are added to the Gauss result.
        Nord = NordGauss + Dy
        Est = EstGauss + Dx

    End Sub

    ''' <summary>
    ''' Converts the ThDir bearing (clockwise from +Y) into an angle measured clockwise from +X, in
    ''' the range 0 to 2π. +X gives 0, +Y gives 3π/2, -X gives π, and a zero vector gives 3π/2.
    ''' </summary>
    Public Shared Sub ThDire(ByRef th As Double, ByVal Dx As Double, ByVal Dy As Double)
        ThDir(th, Dx, Dy)
        th = th - Math.PI / 2
        If th < 0 Then th = th + 2 * Math.PI

    End Sub

    ''' <summary>
    ''' Finds the circle through three points and the arc from the first to the third that passes
    ''' through the second. Ths is the start angle and Thf the sweep, both in the ThDire convention.
    ''' Points (1,0), (0,1) and (-1,0) give centre (0,0) and Raggio 1. Ths is π and Thf is π because
    ''' the middle point at 3π/2 lies outside the first sweep from 0 to π.
    ''' </summary>
    Public Shared Sub CreaArco(ByRef Raggio As Double, ByVal Ux1 As Double, ByVal Uy1 As Double, ByVal Ux2 As Double, ByVal Uy2 As Double, ByVal Ux3 As Double, ByVal Uy3 As Double, ByVal ArcoVero As Boolean, ByRef Orario As Boolean, ByRef Ths As Double, ByRef Thf As Double, ByRef ArcXcentro As Double, ByRef ArcYCentro As Double)
        '*****************************************************
        'calcolo di un arco 
        'partendo da tre punti
        '*****************************************************
        Dim s As Double
        Dim a As Double
        Dim b As Double
        Dim Dt2 As Double
        Dim dx1 As Double 'differenza x 1 e 2
        Dim dy1 As Double 'differenza y 1 e 2
        Dim dx2 As Double 'differenza x 1 e 3
        Dim dy2 As Double 'differenza y 1 e 3
        Dim dx01 As Double, dx02 As Double, dx03 As Double
        Dim dy01 As Double, dy02 As Double, dy03 As Double
        Dim th01 As Double, th02 As Double, th03 As Double

        'calcolo scarto e raggio
        'calcola la circonferenza
        s = -Ux1 * Ux1 - Uy1 * Uy1
        ' a and b are |P2|²-|P1|² and |P3|²-|P1|², the right-hand sides of the two
        ' perpendicular-bisector equations.
        a = Ux2 * Ux2 + Uy2 * Uy2 + s
        b = Ux3 * Ux3 + Uy3 * Uy3 + s
        dx1 = Ux2 - Ux1 : dy1 = Uy2 - Uy1 : dx2 = Ux3 - Ux1 : dy2 = Uy3 - Uy1
        ' Dt2 is zero when the three points are collinear or two of them coincide. Raggio then
        ' stays 0, and the centre and angles keep the values passed in.
        Dt2 = 2 * dx1 * dy2 - 2 * dx2 * dy1 : Raggio = 0
        If Dt2 Then
            ' Cramer's rule on 2·dx1·cx + 2·dy1·cy = a and 2·dx2·cx + 2·dy2·cy = b.
            ArcYCentro = (dx1 * b - dx2 * a) / Dt2
            ArcXcentro = (dy2 * a - dy1 * b) / Dt2
            dx01 = Ux1 - ArcXcentro : dy01 = Uy1 - ArcYCentro : dx02 = Ux2 - ArcXcentro : dy02 = Uy2 - ArcYCentro
            dx03 = Ux3 - ArcXcentro : dy03 = Uy3 - ArcYCentro : Raggio = Math.Sqrt(dx01 * dx01 + dy01 * dy01)
            ' Angles of the three points as seen from the centre.
            ThDire(th01, dx01, dy01) : ThDire(th02, dx02, dy02) : ThDire(th03, dx03, dy03)
            ' Sweep from point 1 to point 3 with increasing angle, wrapped into 0 to 2π.
            Ths = th01 : Thf = th03 - th01
            If Thf < 0 Then Thf = (Math.PI * 2) + Thf
            th02 = th02 - th01
            If th02 < 0 Then th02 = (Math.PI * 2) + th02
            ' If the middle point lies beyond that sweep, the arc must run the other way. It then
            ' starts at point 3 and covers the complementary angle.
            If th02 > Thf Then Ths = th03 : Thf = (Math.PI * 2) - Thf

        End If

    End Sub

    ''' <summary>
    ''' Splits a longitude into hemisphere letter, whole degrees, whole minutes and seconds with
    ''' four decimals and a period. -7.25 gives W, 7, 15 and 0.0000, and 190 is wrapped to -170 and
    ''' gives W, 170, 0 and 0.0000. Minutes are not zero-padded.
    ''' </summary>
    Public Shared Sub EstraeStringheLongitudine(ByVal Longitudine As Double, ByRef LongitudineDirezione As String, ByRef LongitudineGradi As String, ByRef LongitudinePrimi As String, ByRef LongitudineSecondi As String)
        '**************************************************
        'Trasforma longitudine in gradi decimali in stringa
        '**************************************************
        Dim tGradi As Short 'gradi sessagesimali
        Dim tprimi As Short 'minuti sessagesimali
        Dim tSecondi As Double 'secondi
        Dim TempoA As Double
        Dim TempoB As Double

        'longitudine
        LongitudineDirezione = "E"
        ' One subtraction of 360 maps the range 180 to 360 into -180 to 0.
        If Longitudine > 180 Then Longitudine = Longitudine - 360
        If Longitudine < 0 Then Longitudine = Math.Abs(Longitudine) : LongitudineDirezione = "W"
        TempoA = Longitudine
        tGradi = Int(TempoA)
        TempoB = (TempoA - Int(TempoA)) * 60
        tprimi = Int(TempoB)
        tSecondi = (TempoB - tprimi) * 60
        ' Seconds within 1E-07 of 60 roll over into the minutes so that 60.0000 is never printed.
        If tSecondi >= 60 - 0.0000001 Then
            tSecondi = 0
            tprimi = tprimi + 1
        End If
        If tprimi = 60 Then
            tGradi = tGradi + 1
            tprimi = 0
        End If
        ' Degrees and minutes are Short, so these strings have no decimals.
        LongitudineGradi = Convert.ToString(tGradi)
        LongitudinePrimi = Convert.ToString(tprimi)
        LongitudineSecondi = MyOutFormat(tSecondi, "0.0000")


    End Sub

    ''' <summary>
    ''' Latitude counterpart of EstraeStringheLongitudine, with N or S and no wrapping. -45.5 gives
    ''' S, 45, 30 and 0.0000.
    ''' </summary>
    Public Shared Sub EstraeStringheLatitudine(ByVal Latitudine As Double, ByRef LatitudineDirezione As String, ByRef LatitudineGradi As String, ByRef LatitudinePrimi As String, ByRef LatitudineSecondi As String)
        '***********************************************
        'Trasforma latitudine in gradi decimali in stringa
        '**********************************************
        Dim tGradi As Short 'gradi sessagesimali
        Dim tprimi As Short 'minuti sessagesimali
        Dim tSecondi As Double 'secondi
        Dim TempoA As Double
        Dim TempoB As Double

        'latitudine
        LatitudineDirezione = "N"
        If Latitudine < 0 Then Latitudine = Math.Abs(Latitudine) : LatitudineDirezione = "S"
        TempoA = Math.Abs(Latitudine)
        tGradi = Int(TempoA)
        TempoB = (TempoA - Int(TempoA)) * 60
        tprimi = Int(TempoB)
        tSecondi = (TempoB - tprimi) * 60
        If tSecondi >= 60 - 0.0000001 Then
            tSecondi = 0
            tprimi = tprimi + 1
        End If
        If tprimi >= 60 Then
            tGradi = tGradi + 1
            tprimi = 0
        End If
        LatitudineGradi = Convert.ToString(tGradi)
        LatitudinePrimi = Convert.ToString(tprimi)
        LatitudineSecondi = MyOutFormat(tSecondi, "0.0000")
    End Sub

    ''' <summary>
    ''' Formats with a VB Format pattern and forces a period as decimal mark by replacing commas.
    ''' With Campo above 0 the text is right-padded with spaces to that width but never cut.
    ''' MyOutFormat(3.14159, "0.0000", 8) gives "3.1416" followed by two spaces.
    ''' </summary>
    Public Shared Function MyOutFormat(ByVal MyValue As Object, ByVal MyDecimal As String, Optional ByVal Campo As Integer = 0) As String
        ' Every comma is replaced, so a pattern with a thousands separator would also turn its
        ' group commas into periods.
        MyOutFormat = Format(MyValue, MyDecimal).Replace(",", ".")
        If Campo <> 0 Then
            If MyOutFormat.Length < Campo Then MyOutFormat += Space(Campo - MyOutFormat.Length)
        End If
    End Function

    ''' <summary>
    ''' Looks up the country's table name in Countries, then takes the first row of that table whose
    ''' DatumName and ProjectionName equal the arguments. It copies that row's names into rsParams
    ''' and its parameters into ProiezioneR and DatumR. Unlike LeggeDatumProiezioni it ignores the
    ''' Cancel column, leaves ProiezioneRL untouched and does not call SceltaProiezione. A missing
    ''' file does nothing.
    ''' </summary>
    Public Shared Sub LeggeDBSistemi(ByRef rsParams As ReferenceSystem, ByVal db3 As String, ByVal SelectedCountry As String _
                                , ByVal Datum As String, ByVal Proiezione As String)
        'LETTURA DB SISTEMI RIFERIMENTO
        'Carica datum e sistema di proiezione per il paese selezionato.
        Dim DBName As String
        Dim cn As SQLiteConnection
        Dim rs As SQLiteDataReader
        Dim cm As SQLiteCommand
        Dim StrSql As String
        Dim TableCountry As String
        Dim ProjectionName As String
        Dim DatumName As String

        'Apre il database
        DBName = db3
        TableCountry = ""
        If System.IO.File.Exists(DBName) Then
            ' SQLite connection string built from the given file path.
            Dim Connstring = "Data Source=" + DBName + ";Version=3"
            cn = New SQLiteConnection()
            cm = New SQLiteCommand()
            cn.ConnectionString = Connstring
            cn.Open()

            cm.Connection = cn
            '//----------------Carica elenco sistemi----------------
            StrSql = "Select * FROM Countries;"
            cm.CommandText = StrSql
            rs = cm.ExecuteReader()
            ' The return value of Read is not checked. The loop ends on a match, on an empty ID,
            ' or when reading past the last row makes the field access fail and the Catch exits.
            Do
                Try
                    rs.Read()
                    If CStr(rs(rs.GetOrdinal("ID"))) = "" Then Exit Do
                    If CStr(rs(rs.GetOrdinal("NAME"))) = SelectedCountry Then
                        TableCountry = rs(rs.GetOrdinal("IDNAME"))
                        Exit Do
                    End If
                Catch ex As Exception
                    Exit Do
                End Try
            Loop
            rs.Close()
            ' The IDNAME value is concatenated into the SQL text, so it must be a valid table
            ' name. If no country matched it stays empty, and this ExecuteReader is outside any
            ' Try.
            StrSql = "Select * FROM " + TableCountry + ";"
            cm.CommandText = StrSql
            rs = cm.ExecuteReader()
            Do
                Try
                    rs.Read()
                    If CStr(rs(rs.GetOrdinal("ID"))) = "" Then Exit Do
                    DatumName = rs(rs.GetOrdinal("DatumName"))
                    ProjectionName = rs(rs.GetOrdinal("ProjectionName"))
                    ' Both names must match exactly, including case; the first matching row wins.
                    If DatumName = Datum And Proiezione = ProjectionName Then
                        rsParams.Proiezione = rs(rs.GetOrdinal("TransformationName"))
                        rsParams.Proiezione = rs(rs.GetOrdinal("ProjectionName"))
                        rsParams.Datum = rs(rs.GetOrdinal("DatumName"))
                        rsParams.Ellissoide = rs(rs.GetOrdinal("EllipsoidName"))
                        ProiezioneR.Meridiano = rs(rs.GetOrdinal("MeridianName"))
                        ProiezioneR.NumeroProiezione = Val(rs(rs.GetOrdinal("ProjectionNumber")))
                        ProiezioneR.FattoreScala = Val(rs(rs.GetOrdinal("Scale")))
                        ProiezioneR.Est0 = Val(rs(rs.GetOrdinal("FalseEast")))
                        ProiezioneR.Nord0 = Val(rs(rs.GetOrdinal("FalseNorth")))
                        ProiezioneR.Long0 = Val(rs(rs.GetOrdinal("CentralMeridian")))
                        ProiezioneR.Lat0 = Val(rs(rs.GetOrdinal("LatitudeOrigin")))
                        ProiezioneR.Pnord = Val(rs(rs.GetOrdinal("ParallelNorth")))
                        ProiezioneR.Psud = Val(rs(rs.GetOrdinal("ParallelSouth")))
                        ProiezioneR.Az = Val(rs(rs.GetOrdinal("Azimut")))
                        ProiezioneR.RectG = Val(rs(rs.GetOrdinal("RectG")))
                        ProiezioneR.MeridianoLong = Val(rs(rs.GetOrdinal("MeridianOrigin")))
                        'Inizializza variabili e strutture trasformazioni
                        DatumR.Fs = Val(rs(rs.GetOrdinal("ScaleFactor")))
                        DatumR.Tx = Val(rs(rs.GetOrdinal("Tx")))
                        DatumR.Ty = Val(rs(rs.GetOrdinal("Ty")))
                        DatumR.Tz = Val(rs(rs.GetOrdinal("Tz")))
                        DatumR.Rx = Val(rs(rs.GetOrdinal("Rx")))
                        DatumR.Ry = Val(rs(rs.GetOrdinal("Ry")))
                        DatumR.Rz = Val(rs(rs.GetOrdinal("Rz")))
                        DatumR.Epoca = Val(rs(rs.GetOrdinal("Epoch_Year")))
                        DatumR.FsY = Val(rs(rs.GetOrdinal("ScaleFactor_Year")))
                        DatumR.TxY = Val(rs(rs.GetOrdinal("Tx_Year")))
                        DatumR.TyY = Val(rs(rs.GetOrdinal("Ty_Year")))
                        DatumR.TzY = Val(rs(rs.GetOrdinal("Tz_Year")))
                        DatumR.RxY = Val(rs(rs.GetOrdinal("Rx_Year")))
                        DatumR.RyY = Val(rs(rs.GetOrdinal("Ry_Year")))
                        DatumR.RzY = Val(rs(rs.GetOrdinal("Rz_Year")))
                        DatumR.AsseA = Val(rs(rs.GetOrdinal("MajorAxis")))
                        DatumR.Flat = rs(rs.GetOrdinal("Flat"))
                        ProiezioneR.TipoMisura = Val(rs(rs.GetOrdinal("MeasureType")))
                        ProiezioneR.StatePlane = Val(rs(rs.GetOrdinal("StatePlane")))
                        'Conversione unità di misura
                        Dim aMeasureUnit As Double = 1
                        ' Example: FalseEast 2000000 with MeasureType 9003 leaves Est0 at about
                        ' 609601.22 m.
                        SelezionaUnitàMisura(ProiezioneR.TipoMisura, aMeasureUnit)
                        ProiezioneR.Est0 /= aMeasureUnit
                        ProiezioneR.Nord0 /= aMeasureUnit
                        Exit Do
                    End If

                Catch ex As Exception
                    Exit Do
                End Try
            Loop

            rs.Close()
            cn.Close()

        End If

    End Sub
    'LETTURA CARICAMENTO GRIGLIATO ITALIANO
    Public Shared Sub CaricaGrigliatoItaliano(ByVal GrigliatoSelezionato As String, ByRef TGrid As Integer, ByRef Tipo As String)
        'VERIFICA SE IL FILE è GIA CARICATO
        Try
            ' Returns in TGrid the cache slot of the named grid file, loading the file on first
            ' use, and sets Tipo to "R" or "K" from the extension. GetUpperBound throws while the
            ' array is still Nothing, which counts as 0 slots. If the file does not exist, TGrid
            ' is left at the current upper bound and nothing is read.
            TGrid = GrigliatoItaliano.GetUpperBound(0)
        Catch ex As Exception
            TGrid = 0
        End Try

        ' Slot 0 is never filled, so the search starts at 1. A name already cached returns its
        ' slot without rereading the file.
        For Cont As Integer = 1 To TGrid
            With GrigliatoItaliano(Cont)
                If .Nome = GrigliatoSelezionato Then
                    TGrid = Cont
                    Exit Sub
                End If
            End With
        Next
        Dim istream As StreamReader
        Dim s As Integer

        ' A file with another extension still gets a slot with its name and steps but zero-filled
        ' tables.
        If File.Exists(GrigliatoSelezionato) Then
            istream = New StreamReader(GrigliatoSelezionato, System.Text.Encoding.Default)
            TGrid = TGrid + 1
            ' ReDim Preserve adds one slot and keeps the earlier grids. Each table gets indices 0
            ' to 36 (or 0 to 140), and the readers fill from 1 upward.
            ReDim Preserve GrigliatoItaliano(TGrid)
            ReDim Preserve GrigliatoItaliano(TGrid).Ed50_roma40_lat(36)
            ReDim Preserve GrigliatoItaliano(TGrid).Ed50_roma40_lon(36)

            ReDim Preserve GrigliatoItaliano(TGrid).Etrf89_Roma40_lat(36)
            ReDim Preserve GrigliatoItaliano(TGrid).Etrf89_Roma40_lon(36)

            ReDim Preserve GrigliatoItaliano(TGrid).Etrf89_2000_lat(36)
            ReDim Preserve GrigliatoItaliano(TGrid).Etrf89_2000_lon(36)
            ReDim Preserve GrigliatoItaliano(TGrid).Etrf89_2000_alt(36)

            ReDim Preserve GrigliatoItaliano(TGrid).AltGeoid(140)

            ' Node spacing in degrees is fixed here, not read from the file: 0.125 east-west and
            ' 1/12 north-south for the shift tables, and 1/30 in both directions for the geoid
            ' table.
            Dim stepx As Double = 0.125
            Dim stepy As Double = 0.08333333333333333
            Dim stepax As Double = 0.03333333333333333
            Dim stepay As Double = 0.03333333333333333

            Dim latgg As Double, lonGG As Double
            ' The name is stored before reading; it is what the cache lookup above compares on
            ' later calls.
            GrigliatoItaliano(TGrid).Nome = GrigliatoSelezionato
            GrigliatoItaliano(TGrid).StepLon = stepx
            GrigliatoItaliano(TGrid).StepLat = stepy
            GrigliatoItaliano(TGrid).StepLonAlt = stepay
            GrigliatoItaliano(TGrid).StepLatAlt = stepax

            'legge griglia rigida
            If GrigliatoSelezionato.ToLower.EndsWith(".gr1") _
                Or GrigliatoSelezionato.ToLower.EndsWith(".gr2") Then
                ' Layout of .gr1 and .gr2 files: two skipped lines, then 36 latitude and 36
                ' longitude shifts for Ed50_roma40, and one skipped line. Next come 36 + 36 shifts
                ' for Etrf89_Roma40, then the shift-grid origin latitude and longitude, and one
                ' skipped line. Last are 140 geoid heights, then the geoid origin latitude and
                ' longitude.
                Tipo = "R"
                Try
                    istream.ReadLine()
                    istream.ReadLine()
                    For s = 1 To 36
                        GrigliatoItaliano(TGrid).Ed50_roma40_lat(s) = Val(Replace(istream.ReadLine(), ",", "."))
                    Next
                    For s = 1 To 36
                        GrigliatoItaliano(TGrid).Ed50_roma40_lon(s) = Val(Replace(istream.ReadLine(), ",", "."))
                    Next
                    istream.ReadLine()
                    For s = 1 To 36
                        GrigliatoItaliano(TGrid).Etrf89_Roma40_lat(s) = Val(Replace(istream.ReadLine(), ",", "."))
                    Next
                    For s = 1 To 36
                        GrigliatoItaliano(TGrid).Etrf89_Roma40_lon(s) = Val(Replace(istream.ReadLine(), ",", "."))
                    Next
                    latgg = Val(Replace(istream.ReadLine(), ",", "."))
                    lonGG = Val(Replace(istream.ReadLine(), ",", "."))
                    GrigliatoItaliano(TGrid).LonMin = lonGG
                    GrigliatoItaliano(TGrid).LatMin = latgg
                    ' Six nodes per row span five steps, so the extent is the origin plus 5 steps
                    ' in each direction.
                    GrigliatoItaliano(TGrid).LonMax = lonGG + stepx * 5
                    GrigliatoItaliano(TGrid).LatMax = latgg + stepy * 5

                    istream.ReadLine()
                    For s = 1 To 140
                        GrigliatoItaliano(TGrid).AltGeoid(s) = Val(Replace(istream.ReadLine(), ",", "."))
                    Next
                    latgg = Val(istream.ReadLine())
                    lonGG = Val(istream.ReadLine())
                    GrigliatoItaliano(TGrid).LatMinAlt = latgg
                    GrigliatoItaliano(TGrid).LonMinAlt = lonGG
                    ' The 14 x 10 geoid nodes span 9 latitude steps and 13 longitude steps.
                    GrigliatoItaliano(TGrid).LatMaxAlt = latgg + stepax * 9
                    GrigliatoItaliano(TGrid).LonMaxAlt = lonGG + stepay * 13

                Catch ex As Exception
                End Try
                ' A read error skips the remaining lines and leaves their values at 0. The slot
                ' keeps its name, so later calls return it without rereading.
                istream.Close()

            End If 'rigido

            'legge griglia con ETRF2000
            If GrigliatoSelezionato.ToLower.EndsWith(".gk1") _
               Or GrigliatoSelezionato.ToLower.EndsWith(".gk2") Then
                ' Layout of .gk1 and .gk2 files: four skipped lines, then Ed50_roma40 shifts (36 +
                ' 36), and two skipped lines. Next come Etrf89_Roma40 shifts (36 + 36) with their
                ' origin, and two skipped lines. Then ETRF2000 latitude, longitude and height
                ' shifts (36 each) with their origin, and two skipped lines. Last are 140 geoid
                ' heights with their origin.
                Tipo = "K"
                Try
                    istream.ReadLine()
                    istream.ReadLine()
                    istream.ReadLine()
                    istream.ReadLine()

                    For s = 1 To 36
                        GrigliatoItaliano(TGrid).Ed50_roma40_lat(s) = Val(Replace(istream.ReadLine(), ",", "."))
                    Next
                    For s = 1 To 36
                        GrigliatoItaliano(TGrid).Ed50_roma40_lon(s) = Val(Replace(istream.ReadLine(), ",", "."))
                    Next
                    istream.ReadLine()
                    istream.ReadLine()
                    For s = 1 To 36
                        GrigliatoItaliano(TGrid).Etrf89_Roma40_lat(s) = Val(Replace(istream.ReadLine(), ",", "."))
                    Next
                    For s = 1 To 36
                        GrigliatoItaliano(TGrid).Etrf89_Roma40_lon(s) = Val(Replace(istream.ReadLine(), ",", "."))
                    Next
                    latgg = Val(Replace(istream.ReadLine(), ",", "."))
                    lonGG = Val(Replace(istream.ReadLine(), ",", "."))

                    GrigliatoItaliano(TGrid).LonMin = lonGG
                    GrigliatoItaliano(TGrid).LatMin = latgg
                    GrigliatoItaliano(TGrid).LonMax = lonGG + stepx * 5
                    GrigliatoItaliano(TGrid).LatMax = latgg + stepy * 5

                    istream.ReadLine()
                    istream.ReadLine()
                    For s = 1 To 36
                        GrigliatoItaliano(TGrid).Etrf89_2000_lat(s) = Val(Replace(istream.ReadLine(), ",", "."))
                    Next
                    For s = 1 To 36
                        GrigliatoItaliano(TGrid).Etrf89_2000_lon(s) = Val(Replace(istream.ReadLine(), ",", "."))
                    Next
                    For s = 1 To 36
                        GrigliatoItaliano(TGrid).Etrf89_2000_alt(s) = Val(Replace(istream.ReadLine(), ",", "."))
                    Next
                    latgg = Val(Replace(istream.ReadLine(), ",", "."))
                    lonGG = Val(Replace(istream.ReadLine(), ",", "."))
                    ' The ETRF2000 table gets its own origin but shares the 0.125 by 1/12 spacing
                    ' of the other shift tables.
                    GrigliatoItaliano(TGrid).LonMinEtrf = lonGG
                    GrigliatoItaliano(TGrid).LatMinEtrf = latgg
                    GrigliatoItaliano(TGrid).LonMaxEtrf = lonGG + stepx * 5
                    GrigliatoItaliano(TGrid).LatMaxEtrf = latgg + stepy * 5

                    istream.ReadLine()
                    istream.ReadLine()
                    For s = 1 To 140
                        GrigliatoItaliano(TGrid).AltGeoid(s) = Val(Replace(istream.ReadLine(), ",", "."))
                    Next
                    latgg = Val(Replace(istream.ReadLine(), ",", "."))
                    lonGG = Val(Replace(istream.ReadLine(), ",", "."))
                    GrigliatoItaliano(TGrid).LonMinAlt = lonGG
                    GrigliatoItaliano(TGrid).LatMinAlt = latgg
                    GrigliatoItaliano(TGrid).LonMaxAlt = lonGG + stepay * 13
                    GrigliatoItaliano(TGrid).LatMaxAlt = latgg + stepax * 9

                Catch ex As Exception
                End Try
                istream.Close()

            End If

        End If ' file esiste

    End Sub

    ''' <summary>
    ''' Full setup of the current system. It finds the country's table, skipping Countries rows
    ''' whose Cancel is not 0, and finds the row whose "projection / datum" label equals
    ''' "NomeProiezione / NomeDatum". It copies that row into rsParams, ProiezioneR and DatumR,
    ''' fills ProiezioneRL and calls SceltaProiezione. If the file is missing or no row matches, the
    ''' shared state keeps its previous values.
    ''' </summary>
    Public Shared Sub LeggeDatumProiezioni(ByVal Paese As String, ByVal NomeProiezione As String, ByVal NomeDatum As String _
                        , ByRef rsParams As ReferenceSystem)
        Dim DBName As String
        Dim cn As SQLiteConnection
        Dim rs As SQLiteDataReader
        Dim cm As SQLiteCommand
        Dim StrSql As String
        Dim TableCountry As String
        Dim ProjectionName As String
        Dim DatumName As String
        Dim NomeTrasformazione As String
        'Apre il database
        DBName = FolderSetter.GetDataFolder() + "ReferenceSystemsData.db3"
        ' The database file is ReferenceSystemsData.db3 in the data folder.
        If System.IO.File.Exists(DBName) Then
            TableCountry = ""
            Dim Connstring = "Data Source=" + DBName + ";Version=3"
            cn = New SQLiteConnection()
            cm = New SQLiteCommand()
            cn.ConnectionString = Connstring
            cn.Open()
            cm.Connection = cn

            '//----------------Carica elenco sistemi----------------
            StrSql = "Select * FROM Countries;"
            cm.CommandText = StrSql
            rs = cm.ExecuteReader()
            Do
                Try
                    rs.Read()
                    If CStr(rs(rs.GetOrdinal("ID"))) = "" Then Exit Do
                    ' Rows with a Cancel value other than 0 are skipped.
                    If rs(rs.GetOrdinal("Cancel")) = 0 Then
                        If CStr(rs(rs.GetOrdinal("NAME"))) = Paese Then
                            TableCountry = rs(rs.GetOrdinal("IDNAME"))
                            Exit Do
                        End If
                    End If
                Catch ex As Exception
                    Exit Do
                End Try
            Loop
            rs.Close()
            '-------------------cerca i dati-----------------
            StrSql = "Select * FROM " + TableCountry + ";"
            cm.CommandText = StrSql
            rs = cm.ExecuteReader()

            ' Target label. Projection "UTM zone 33N" with datum "WGS 84" gives "UTM zone 33N /
            ' WGS 84".
            NomeTrasformazione = NomeProiezione + " / " + NomeDatum
            ' The first row is read before the loop and each next row at the end of a pass. The
            ' loop ends on a match, an empty ID, or an exception, which includes reading past the
            ' last row.
            rs.Read()
            Do
                Try
                    ' VB compares Nothing equal to the empty string, so this stops on an empty ID.
                    If CStr(rs(rs.GetOrdinal("ID"))) = Nothing Then Exit Do
                    If rs(rs.GetOrdinal("Cancel")) = 0 Then
                        ProjectionName = rs(rs.GetOrdinal("ProjectionName"))
                        DatumName = rs(rs.GetOrdinal("DatumName"))
                        ' A row with blank projection and datum names is matched by its
                        ' TransformationName alone, so the caller's label must then equal that
                        ' name.
                        If Trim(ProjectionName) = "" And Trim(DatumName) = "" Then
                            ProjectionName = rs(rs.GetOrdinal("TransformationName"))
                        Else
                            ProjectionName = ProjectionName + " / " + DatumName
                        End If
                        If ProjectionName = NomeTrasformazione Then
                            rsParams.NomePaese = Paese
                            rsParams.Proiezione = NomeProiezione
                            rsParams.Datum = NomeDatum
                            rsParams.Ellissoide = rs(rs.GetOrdinal("EllipsoidName"))
                            ProiezioneR.NomeTrasformazione = rs(rs.GetOrdinal("TransformationName"))
                            ProiezioneR.Meridiano = rs(rs.GetOrdinal("MeridianName"))
                            ProiezioneR.NumeroProiezione = Val(rs(rs.GetOrdinal("ProjectionNumber")))
                            ProiezioneR.FattoreScala = Val(rs(rs.GetOrdinal("Scale")))
                            ProiezioneR.Est0 = Val(rs(rs.GetOrdinal("FalseEast")))
                            ProiezioneR.Nord0 = Val(rs(rs.GetOrdinal("FalseNorth")))
                            ProiezioneR.Long0 = Val(rs(rs.GetOrdinal("CentralMeridian")))
                            ProiezioneR.Lat0 = Val(rs(rs.GetOrdinal("LatitudeOrigin")))
                            ProiezioneR.Pnord = Val(rs(rs.GetOrdinal("ParallelNorth")))
                            ProiezioneR.Psud = Val(rs(rs.GetOrdinal("ParallelSouth")))
                            ProiezioneR.Az = Val(rs(rs.GetOrdinal("Azimut")))
                            ProiezioneR.RectG = Val(rs(rs.GetOrdinal("RectG")))
                            ProiezioneR.MeridianoLong = Val(rs(rs.GetOrdinal("MeridianOrigin")))
                            'Inizializza variabili e strutture trasformazioni
                            DatumR.Fs = Val(rs(rs.GetOrdinal("ScaleFactor")))
                            DatumR.Tx = Val(rs(rs.GetOrdinal("Tx")))
                            DatumR.Ty = Val(rs(rs.GetOrdinal("Ty")))
                            DatumR.Tz = Val(rs(rs.GetOrdinal("Tz")))
                            DatumR.Rx = Val(rs(rs.GetOrdinal("Rx")))
                            DatumR.Ry = Val(rs(rs.GetOrdinal("Ry")))
                            DatumR.Rz = Val(rs(rs.GetOrdinal("Rz")))
                            DatumR.Epoca = Val(rs(rs.GetOrdinal("Epoch_Year")))
                            DatumR.FsY = Val(rs(rs.GetOrdinal("ScaleFactor_Year")))
                            DatumR.TxY = Val(rs(rs.GetOrdinal("Tx_Year")))
                            DatumR.TyY = Val(rs(rs.GetOrdinal("Ty_Year")))
                            DatumR.TzY = Val(rs(rs.GetOrdinal("Tz_Year")))
                            DatumR.RxY = Val(rs(rs.GetOrdinal("Rx_Year")))
                            DatumR.RyY = Val(rs(rs.GetOrdinal("Ry_Year")))
                            DatumR.RzY = Val(rs(rs.GetOrdinal("Rz_Year")))
                            DatumR.AsseA = Val(rs(rs.GetOrdinal("MajorAxis")))
                            DatumR.Flat = rs(rs.GetOrdinal("Flat"))
                            ProiezioneR.TipoMisura = Val(rs(rs.GetOrdinal("MeasureType")))
                            ProiezioneR.StatePlane = Val(rs(rs.GetOrdinal("StatePlane")))
                            'Conversione unità di misura
                            Dim aMeasureUnit As Double = 1
                            ' Converts the false easting and northing into metres with the same
                            ' unit factor as LeggeDBSistemi.
                            SelezionaUnitàMisura(ProiezioneR.TipoMisura, aMeasureUnit)
                            ProiezioneR.Est0 /= aMeasureUnit
                            ProiezioneR.Nord0 /= aMeasureUnit
                            'radianti
                            ProiezioneRL.Lat0 = ProiezioneR.Lat0 * Math.PI / 180
                            ' Radian copies read by the conversion routines. SceltaProiezione
                            ' below reads the degree values in ProiezioneR instead.
                            ProiezioneRL.Long0 = ProiezioneR.Long0 * Math.PI / 180
                            ProiezioneRL.Psud = ProiezioneR.Psud * Math.PI / 180
                            ProiezioneRL.Pnord = ProiezioneR.Pnord * Math.PI / 180
                            ProiezioneRL.Az = ProiezioneR.Az * Math.PI / 180
                            ProiezioneRL.RectG = ProiezioneR.RectG * Math.PI / 180

                            ' SceltaProiezione runs only after AsseA, Flat and every projection
                            ' field are set, because it derives the minor axis, the eccentricity
                            ' and the state object from them.
                            SceltaProiezione()
                            Exit Do
                        End If
                    End If
                    rs.Read()

                Catch ex As Exception
                    Exit Do
                End Try
            Loop
            rs.Close()
            cn.Close()

        End If

    End Sub

    ''' <summary>
    ''' Values for one observed point (plane, geographic and height) together with ellipsoid, geoid
    ''' and four option flags. Every field is a String, Double or Boolean.
    ''' </summary>
    Public Class VariabiliSistemaLocaleGPS
        Public NomePunto As String
        Public EstPt As Double 'est punto di osservazione
        Public NordPt As Double 'nord punto di osservazione
        Public QuotaPt As Double 'quota segnali satellite punto di osservazione
        Public LatPt As Double 'latitudine punto osservato
        Public LonPt As Double 'longitudine punto osservato
        Public AltPt As Double 'altezza geoide punto osservato
        Public Geoide As String
        Public Elissoide As String
        Public AsseMaggiore As Double
        Public AsseMinore As Double
        Public QuotaMedia As Double
        Public GeodeticheRettQuotaZero As Boolean
        Public GeodeticheRettInQuota As Boolean
        Public PianoTangPolare As Boolean
        Public PianoTangOrto As Boolean
        ''' <summary>
        ''' MemberwiseClone copies each field. Because every field is a String, Double or Boolean,
        ''' the copy shares nothing that can be changed through the original.
        ''' </summary>
        Public Function Clone() As VariabiliSistemaLocaleGPS
            Return DirectCast(Me.MemberwiseClone(), VariabiliSistemaLocaleGPS)
        End Function
    End Class

End Class
