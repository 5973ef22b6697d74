Imports System.ComponentModel
Imports System.Linq
Imports System.Runtime.InteropServices
Imports System.Drawing

Namespace Types

    ''' <summary>
    ''' A drawing entity. A Tipo of zero or below marks it as deleted, so a new instance reads as
    ''' deleted until Tipo is given a positive value.
    ''' </summary>
    Public Class Disegno
        Public Tipo As Short = 0 '0= Segmento, 
        Public Num As Integer
        ''' <summary>
        ''' Vertex starts as a one-element array, so it is never Nothing on a new instance.
        ''' </summary>
        Public Vertex(0) As Types.co3d
        Public Colore As Short
        Public Layer As Short
        Public Stri As String = ""
        Public StriNomi As String = ""
        Public Sel As Boolean
        Public TipoLin As Short
        Public Flag As Short
        Public Spessore As Short
        Public NumBlocco As Short
        ''' <summary>
        ''' Negative Tipo values also count as deleted, not only 0.
        ''' </summary>
        Public Function IsDeleted() As Boolean
            If Tipo < 1 Then Return True ' il tipo 0 per gli oggetti cancellati
            Return False
        End Function
    End Class

    ''' <summary>
    ''' Layers are marked deleted by emptying Nome rather than being removed.
    ''' </summary>
    Public Class Layer
        Public Nome As String = ""
        Public colore As Short = 7
        Public tipo_linea As Short = 0
        Public visibile As Boolean = True
        Public bloccato As Boolean = False
        Public no_print As Boolean = False
        Public spessore As Integer = 1
        Public LineTypeScale As Single = 1
        Public SimbOFF As Boolean
        Public NomiOFF As Boolean
        ''' <summary>
        ''' Every field is a value type or an immutable String, so the copy shares nothing with the
        ''' source.
        ''' </summary>
        Public Function Clone() As Layer
            Return New Layer With {
                .Nome = Me.Nome,
                .colore = Me.colore,
                .tipo_linea = Me.tipo_linea,
                .visibile = Me.visibile,
                .bloccato = Me.bloccato,
                .no_print = Me.no_print,
                .spessore = Me.spessore,
                .LineTypeScale = Me.LineTypeScale,
                .SimbOFF = Me.SimbOFF,
                .NomiOFF = Me.NomiOFF
        }
        End Function
        ''' <summary>
        ''' VB string equality treats Nothing as "", so a Nome of Nothing also counts as deleted. A
        ''' new Layer stays deleted until it is given a name.
        ''' </summary>
        Public Function IsDeleted() As Boolean
            If Nome = "" Then Return True ' i layer cancellati hanno nome vuoto
            Return False
        End Function
    End Class

    Public Class TipoLinea
        Public Tipo As Short = -1
        Public MultiCaps As Boolean = False
        Public TipoRacc As Short = -1
        Public Nome As String = ""
        Public Pattern(0) As Single
    End Class

    Public Class RasterImage
        Public Bmp As Bitmap = Nothing
        Public FileRaster As String = ""
        Public FattScalaX As Single = 1
        Public FattScalaY As Single = 1
        Public Origine As New co2d With {.x = 0, .y = 0}
        Public Layer As Short = -1
        Public PaletteByLayer As Boolean = True
        Public TraspON As Boolean = False
        Public TraspColor As Color = Color.Empty

        ''' <summary>
        ''' Bmp is copied by reference, so both images draw the same Bitmap. Disposing or editing it
        ''' through one affects the other.
        ''' </summary>
        Public Function Clone() As RasterImage

            Dim a As New RasterImage
            a.Bmp = Me.Bmp
            a.FileRaster = Me.FileRaster
            a.FattScalaX = Me.FattScalaX
            a.FattScalaY = Me.FattScalaY
            ' x and y are written into the clone's own Origine, so later moving one image's origin
            ' does not move the other.
            a.Origine.x = Me.Origine.x
            a.Origine.y = Me.Origine.y
            a.Layer = Me.Layer
            a.PaletteByLayer = Me.PaletteByLayer
            a.TraspON = TraspON
            a.TraspColor = TraspColor
            Return a

        End Function

    End Class

    Public Class PuntoTopo
        Public Nome As String = ""
        Public Tipo As Short
        Public Pos As co3d
        Public Descrizione As String = ""
        Public Code As String = ""
        Public Risorsa As String = ""
        Public NomeFont As String = ""
        Public HFont As Single
        Public OffsetX As Single
        Public OffsetY As Single
        Public ColoreTxt As Short
        Public ColoreSimb As Short
        Public DimSimb As Single
        Public RotSimb As Single
        Public Simbolo As Short
        Public Layer As Short
        Public sqmX As Single
        Public sqmY As Single
        Public sqmZ As Single
        Public Sel As Boolean
        Public Etichetta As String = ""
        Public idLibretto As Short 'numero del libreto (piano calcolo) collegato 
        Public VertSimb(0) As PointF
        Public idStaz As Short 'numero della stazione collegata
        Public idPoint As Short 'numero del punto collegato

        ''' <summary>
        ''' The three ids are Short, and comparing with Nothing means comparing with 0. The result
        ''' is True only when all three are nonzero, so 0 stands for "not linked". For example,
        ''' idLibretto 2, idStaz 0 and idPoint 5 give False.
        ''' </summary>
        Function checkFieldbookLinks() As Boolean
            If idLibretto <> Nothing And idStaz <> Nothing And idPoint <> Nothing Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Only the name is cleared, because that is what isDeleted tests; the other fields keep
        ''' their values. Sel is cleared so a deleted point does not stay in the selection.
        ''' </summary>
        Public Sub MarkAsDeleted()
            Nome = ""
            Sel = False
        End Sub
        ''' <summary>
        ''' A Nome of Nothing also counts as deleted, since VB string equality treats it as "".
        ''' </summary>
        Public Function isDeleted() As Boolean
            If Nome = "" Then
                Return True
            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' The match ignores case and uses the current culture, so "pt12" matches "PT12".
        ''' </summary>
        Public Function IsPtNamed(ByVal name As String) As Boolean
            Return (String.Compare(Me.Nome, name, True) = 0)
        End Function
    End Class

    Public Class Contorno
        Public Nome As String = "" 'alphanumeric name
        Public Tipo As Short 'basically a number (integer)
        Public layer As Short 'layer number
        Public NumV As Short 'number of vertices
        Public Qualita As String = "" 'surveying quality
        Public Classe As Short 'polygon class
        Public RD As Single 'distance residual
        Public RA As Single 'angular residual
        Public SupCens As Single 'surface
        Public Madre As String ' parent polygon name
        Public Ditta As Short 'land owner
        Public StriPunti As String = "" 'string listing vertices names
        Public ColTl(0) As Short 'free unless needed for a given legend
        Public vertex(0) As Types.co3d 'vertices coordinates 
        Public Sel As Boolean
        Public idLibretto As Short 'numero del libreto (piano calcolo) collegato 
        Public Proprietario As String = ""
        Public Località As String = ""
        Public SupCensEsposta As Double 'superficie in mq
        Public Perimetro As Double 'perimetro
        Public PerimetroInclinato As Double 'perimetro inclinato
        Public Nota1 As String = ""
        Public Nota2 As String = ""
        Public AreeInterne As String = ""
        ''' <summary>
        ''' ColTl and vertex get new arrays, so resizing either one on the clone leaves the source
        ''' intact. Madre has no initializer, so it can be Nothing and is copied as Nothing.
        ''' </summary>
        Public Function Clone() As Contorno
            Dim a As New Contorno
            a.Nome = Nome
            a.Tipo = Tipo
            a.layer = layer
            a.NumV = NumV
            a.Qualita = Qualita
            a.Classe = Classe
            a.RD = RD
            a.RA = RA
            a.SupCens = SupCens
            a.Madre = Madre
            a.Ditta = Ditta
            a.StriPunti = StriPunti
            ' Setting Nothing first replaces the one-element array from the field initializer. A
            ' source whose ColTl is Nothing therefore yields a clone whose ColTl is also Nothing.
            a.ColTl = Nothing
            If Not IsNothing(ColTl) Then
                ' The size comes from the array's upper bound, not from NumV, so every allocated
                ' slot is covered.
                Dim n = ColTl.GetUpperBound(0)
                ReDim a.ColTl(n)
                ' Copying starts at index 1, so index 0 of the new array keeps its default value
                ' instead of the source's.
                For i = 1 To n
                    a.ColTl(i) = ColTl(i)
                Next i
            End If
            a.vertex = Nothing
            If Not IsNothing(vertex) Then
                ' The size comes from the array's upper bound, not from NumV, so every allocated
                ' vertex slot is covered even when NumV is smaller.
                Dim n = vertex.GetUpperBound(0)
                ReDim a.vertex(n)
                ' As with ColTl, index 0 is not copied.
                For i = 1 To n
                    a.vertex(i) = vertex(i)
                Next i
            End If
            a.Sel = Sel
            a.idLibretto = idLibretto
            a.Proprietario = Proprietario
            a.Località = Località
            a.SupCensEsposta = SupCensEsposta
            a.Perimetro = Perimetro
            a.PerimetroInclinato = PerimetroInclinato
            a.Nota1 = Nota1
            a.Nota2 = Nota2
            a.AreeInterne = AreeInterne
            Return a
        End Function
    End Class

    ''' <summary>
    ''' A list entry that shows text but also keeps a numeric id. The id lets a selection be mapped
    ''' back to its table entry even when two entries show the same text.
    ''' </summary>
    Public Class ListBoxItemWithID
        Public text As String 'displayed text
        Public id As Integer  'connected ID (i.e. Table entry number)
        Public Sub New(ByVal text As String, ByVal id As Integer)
            Me.text = text
            Me.id = id
        End Sub
        ''' <summary>
        ''' List controls display the result of ToString, so this returns text and the id stays
        ''' hidden.
        ''' </summary>
        Public Overrides Function ToString() As String 'must now define what ".Text" shows
            Return text
        End Function
    End Class

    ''' <summary>
    ''' DEM is a Structure. Assigning one copies quotaM only as a reference, so both copies then
    ''' edit the same elevation grid.
    ''' </summary>
    Public Structure DEM
        Public Nome As String 'alphanumeric name
        Public Origine As co2d
        Public magliaX As Single
        Public magliaY As Single
        Public NRighe As Integer
        Public NColonne As Integer
        ''' <summary>
        ''' The grid is two-dimensional. NRighe and NColonne are stored separately, and nothing here
        ''' keeps them equal to the array's bounds.
        ''' </summary>
        Public quotaM(,) As Single
        Public quotaMAX As Single
        Public quotaMIN As Single
        Public Layer As Short
        Public Trasp As Short
        Public Caricato As Boolean
        Public FileTDE As String 'file .tde name (alternative to Nome for the backward compatibility)
    End Structure

    ''' <summary>
    ''' The per-point arrays are reference fields. Copying this structure shares them with the
    ''' original rather than duplicating them.
    ''' </summary>
    Public Structure LibrettoAllin
        Public PtoStart As String 'Alphanumeric starting point name
        Public PtoEnd As String 'Alphanumeric end point name
        Public AngCorr As Single
        Public DescrAllin As String 'Description of the Stakeout (alphanumeric) 
        Public Strumentale As Boolean 'Instrumental versus real survey
        Public NomePtoRil() As String 'alphanumeric name, matching Nome!
        Public Distanza() As Single 'Distance - independent of coordinate systemin meters
        Public Squadro() As Single 'Perpendicular offset
        Public DescrPtoRil() As String 'Description, the same as what stored in the geo-database or Memo field 
        Public CodePtoRil() As String 'code as stored in the geo-database
        Public Escluso() As Boolean 'the point cannot be used for any elaboration (because technically inconsistent to the stakeout line)
    End Structure

    ''' <summary>
    ''' Like the other fieldbook structures, a copy of this one shares its per-point arrays with the
    ''' original.
    ''' </summary>
    Public Structure LibrettoGPS
        Public NomeStaz As String 'Alphanumeric name
        Public HBase As Single 'height of th base (to compute HRif - see Below -)
        Public DescrStaz As String 'Alphanumeric field
        Public Geocentriche As co3d 'WGS84 Geocentric coordinates
        Public DataInizio As String
        Public OraInizio As String
        Public DataFine As String
        Public OraFine As String
        Public Base_RTK As Boolean 'Question about continuity between RTK and Base mode
        Public Mono_Doppia As Boolean 'Question about weither is ended in Base Mode or not
        Public Gdop_Pdop As Boolean
        Public NomePtoRil() As String 'rover point identifier (must be equal to a proper Record of Tavola PtoArch!)
        Public BaselinePtoRil() As co3d 'vector between rover point and midpoint
        Public HAntenna() As Single 'rover antenna highte from ground
        Public DescrPtoRil() As String 'description, if available
        Public CodePtoRil() As String 'code, if available
        Public Matrice() As String
        Public PGdop() As Single 'GDOP or PDOP field
        Public Escluso() As Boolean 'the point cannot be used for any elaboration (because technically inconsistent to the stakeout line)
    End Structure

    Public Structure LibrettoInquadramenti
        Public NomePto As String 'nome del punto GPS o leggero GPS
        Public PosPto As co3d 'posizione assoluta 3D  nell'UTM ETRS89 (IGM95)
        Public DescrPto As String 'descrizione del punto del Database
    End Structure

    Public Structure LibrettoLatLong
        Public NomePtoRil As String 'identificativo punto rilevato ! (Unique Key)
        Public LatPtoRil As Double 'Latitude of the rover point (decimal)
        Public LongPtoRil As Double 'Longitude of the rover point (decimal)
        Public HEllPtoRil As Single 'Height ellipsoidal of the rover point
        Public HAnt As Single 'height of the antenna from  ground
        Public DescrPtoRil As String 'Description field taken from tavola punti
        Public CodePtoRil As String 'Code field taken from Tavola PtoArch - is a key to link Many to One with t_Code
        Public Escluso As Boolean 'the point cannot be used for any elaboration (because technically inconsistent to the stakeout line)
    End Structure

    Public Structure LibrettoLivell
        Public NomePtoStaz As String 'alphanumeric station name ID - not required if linked to PtiArch
        Public NomePtoOss As String 'alphanumeric observed point name ID - not required if linked to PtiArch
        Public HLivello As Single 'instrument height_level gun
        Public Lettura As Single 'logged reading data 
    End Structure

    ''' <summary>
    ''' Assigning this structure copies only references to its fieldbook arrays, so the copy and the
    ''' original see the same stations, points and GPS data.
    ''' </summary>
    Public Structure LibrettoMisureTot
        Public Titolo As String
        Public idLibretto As Short
        Public Elaborato As Boolean 'boolean : 0=elaborable , 1=pending
        Public daRielaborare As Boolean
        Public TipoTrasfGPS As Short
        Public Param1 As Double
        Public Param2 As Double
        Public Param3 As Double
        Public Param4 As Double
        Public Param5 As Double
        Public Param6 As Double
        Public Param7 As Double
        Public FusoUTM As Short
        Public RifGPS As Short
        Public TipoAltiGPS As Short
        Public OndulMedia As Single
        Public FileGrid As String
        Public FattScala As Single
        Public Traslazione As co3d
        Public Rotazione As Double
        Public idLibPregeo As Integer
        Public DirImmagini As String
        Public Annotazioni As String
        Public LibGPS() As LibrettoGPS
        Public LibStaz() As LibrettoTPS
        Public LibAllin() As LibrettoAllin
        Public LibLatLong() As LibrettoLatLong
        Public LibXYZ() As LibrettoXYZ
        Public LibLivell() As LibrettoLivell
        Public Inquadramenti() As LibrettoInquadramenti
        Public Poligonali() As String
        Public PuntiGPS() As PuntoGPS
        Public FieldBook() As PuntoLib
    End Structure

    ''' <summary>
    ''' Each station keeps its sightings in arrays. A copy of a LibrettoTPS shares those arrays, so
    ''' editing one station value through the copy changes it in the original too.
    ''' </summary>
    Public Structure LibrettoTPS
        Public NomeStaz As String 'Alphanumeric Instrument station name ID
        Public HStaz As Single 'Station instrument height
        Public DescrStaz As String 'Alphanumeric field (not required) if 0 = not been used
        Public NomePtoRil() As String 'Intermediate sight point name (for polygons, roads, etc.) if 0 = not been used
        Public AzimPtoRil() As Single 'Intermediate sight azimuthal angle reading (also radial) 
        Public ZenPtoRil() As Single 'Intermediate sight zenithal angle reading (radial)
        Public DistPtoRil() As Single 'Intermediate sight distance reading (also slope)
        Public HPrPtoRil() As Single 'Intermediate sight prism height reading
        Public DescrPtoRil() As String 'Intermediate sight point description, if 0 = not been used
        Public CodePtoRil() As String 'Intermediate sight point Code (i.e. comes from Tavola PtoArch and DataCode name CodiceLib)
        Public EsclusoXY() As Boolean 'the point cannot be used for any elaboration (because technically inconsistent to the stakeout line)
        Public EsclusoZ() As Boolean 'the point cannot be used for any elaboration (because technically inconsistent to the stakeout line)
    End Structure

    Public Structure LibrettoXYZ
        Public NomePtoRil As String 'Alphanumeric Name code (oprional, can be unique)
        Public PosPtoRil As co3d '3D coordinates (preferred order Easting, Northing and Orthometric height)
        Public DescrPtoRil As String 'Alphanumeric Description (related to the table Tavola PtoArch or not directionally linked)
        Public CodePtoRil As String 'idem (related to the Code)
        Public EsclusoXY As Boolean 'the point cannot be used for any elaboration (because technically inconsistent to the stakeout line)
        Public EsclusoZ As Boolean 'the point cannot be used for any elaboration (because technically inconsistent to the stakeout line)
    End Structure

    Public Structure LineeLib
        Public Punto1 As String
        Public Punto2 As String
        Public StartL As co3d
        Public EndL As co3d
        Public Colore As Short
        Public Tipo As Short
        Public Layer As Short
    End Structure

    ''' <summary>
    ''' Unlike the Short colour indexes used by the other types here, Colore holds a full
    ''' System.Drawing.Color.
    ''' </summary>
    Public Structure MappaTerreno
        Public NumV As Short 'number of vertices
        Public Vertex() As co3d 'vertices coordinates 
        Public Colore As Color  'RGB Color
        Public Sotto As Boolean
    End Structure

    ''' <summary>
    ''' Pos and Colore are arrays. A copy of this structure shares them, so a point edited through
    ''' one copy also changes in the other.
    ''' </summary>
    Public Structure NuvolaPunti
        Public Nome As String
        Public Layer As Short
        Public NumP As Integer
        Public Pos() As co3d 'vertices coordinates
        Public Colore() As Color
        Public MonoColor As Boolean
        Public Caricata As Boolean
        Public FileNUV As String
        Public PassoPti As Short
    End Structure

    Public Structure PianoCalcolo
        Public Nome As String 'Unique
        Public c1 As Double '[0]
        Public c2 As Double '[1 if any]
        Public c3 As Double '[2 if any]
    End Structure

    Public Structure PoliProgSez
        Public TipoProg As Short 'progressiva (0 di allineamento, 1 di sezione)
        Public idPrg As Short 'numero della progressiva (riferimento)
        Public idSez As Short 'numero della sezione (riferimento)
        Public Num As Short 'numero dei vertici, compreso il punto base
        Public Vertex2D() As co2d 'coordinate Vertici (punto e offset base)
        Public OffSetAsse As Single
        Public Colore As Short 'colore
        Public Layer As Short
        Public TipoLin As Short
        Public Spessore As Short
        Public Stri As String 'stringa che elenca i punti separati da "-"
        Public StriNomi As String 'stringa che elenca i nomi dei vertici separati da "-"
        Public Sel As Boolean 'flag selezione
        Public PtoProf1 As Short
        Public PtoProf2 As Short
        Public PtoProf3 As Short
        Public NumBlocco As Short
    End Structure

    Public Structure ProgSez
        Public Nome As String
        Public id As Short
        Public Tipo As Short 'tipo della progressiva : 1) di allineamento, 2) di sezione trasversali
        Public QProgetto As Boolean 'Info che è richiesta nei tabulati delle quote se di progetto
        Public QRosse As Boolean 'Info che è richiesta nei tabulati delle quote se Alle Rosse
        Public DistProg As Boolean 'Info che è richiesta nei tabulati delle distanze progressive
        Public DistParz As Boolean 'Info che è richiesta nei tabulati delle distanze Parziali
        Public Aree As Boolean 'Info che è richiesta nei tabulati delle Aree
        Public Pend As Boolean 'Info che è richiesta nei tabulati delle Pendenze
        Public Disliv As Boolean 'Info che è richiesta nei tabulati degli Dislivelli
    End Structure

    ''' <summary>
    ''' Apart from the base data, every field here is an array. A copy of the structure shares all
    ''' of them with the original.
    ''' </summary>
    Public Structure PuntoGPS
        Public gpsAntennaModel As String 'modello dell'antenna
        Public gpsCenterPhaseZ As Double 'centro di fase
        Public gpsAntennaD As Double 'distanza rifasamento
        Public gpsBase As String 'controllo
        Public gpsBCoord As co3d ' coordinate della base geocentriche
        Public gpsBCoord_s As co3d ' coordinate della base geocentriche  senza elaborazione
        Public gpsCorrType As String
        Public gpsStrumento As String
        Public gpsSNStrumento As String
        Public gpsModem As String
        Public gpsRTCM As String
        Public gpsMountPoint As String
        Public gpsDataInizio As String
        Public gpsOraInizio As String
        Public gpsDataFine As String
        Public gpsOraFine As String
        Public gpsNomiP() As String
        Public gpsPointType() As Short
        Public gpsHantenna() As Double
        Public gpsHantennaMode() As Double
        Public gpsCoord() As co3d
        Public gpsCoordg() As co3g
        Public GpsErr() As co3d
        Public gpsCodeP() As String
        Public gpsStartWeek() As Short
        Public gpsStartSeconds() As Double
        Public gpsEndWeek() As Short
        Public gpsEndSeconds() As Double
        Public gpsCoord_s() As co3d
        Public gpsLocalTime() As String
        Public gpsPdop() As Double
        Public gpsVdop() As Double
        Public gpsHdop() As Double
        Public gpsGdop() As Double
        Public gpsTdop() As Double
        Public gpsStatus() As String
        Public gpsSat() As Short
        Public gpsEpoche() As Short
        Public gpsMat() As String
        Public GpsValido() As Short '0 non valido 1 valido
        Public gpsColoreSimb() As Short
        Public gpsColoreTxt() As Short
        Public gpsDimSimb() As Single
        Public gpsRotSimb() As Single
        Public gpsHFont() As Single
        Public gpsNomeFont() As String
        Public gpsOffset() As co2d
        Public gpsSimbolo() As Short
        Public gpsLayer() As Short
        Public gpsIdLib() As Short
        Public gpsAttivo() As Short
        Public gpsScheda() As Short
        Public gpsPhoto() As Short
    End Structure

    ''' <summary>
    ''' The station fields are single values and the point fields are arrays. A structure copy
    ''' shares the point arrays with the original.
    ''' </summary>
    Public Structure PuntoLib
        Public NomeStazione As String 'nome della stazione
        Public HsStazione As Double 'altezza strumento
        Public InfoStazione As String
        Public CodiceStazione As String
        Public TipoStazione As Short
        Public CoordinateStazione As co3d 'coordinate della stazione
        Public GeograficheStazione As co3g 'coordinate della stazione
        Public AttivoStazione As Short
        Public LayerStazione As Short ' layer della stazione
        Public ColoreSimbStazione As Short  'colore simbolo
        Public ColoreTxtStazione As Short  'colore testo
        Public DimSimbStazione As Single  'dimensione simbolo
        Public RotSimbStazione As Single  'rotazione simbolo
        Public HFontStazione As Single  'dimensione testo
        Public NomeFontStazione As String  'tipo font
        Public OffsetStazione As co2d 'offset simbolo
        Public SimboloStazione As Short  'Num. simbolo
        Public NomePunto() As String 'nome punto
        Public HpPunto() As Double  'altezza prisma
        Public InfoPunto() As String 'note
        Public CodicePunto() As String 'codice punto
        Public LOdiritta() As Double 'lettura orizzontale diritta
        Public LOrovescia() As Double 'lettura orizzontale rovescia
        Public LOmedia() As Double 'lettura orizzontale media
        Public LOcorretta() As Double 'lettura orizzontale corretta
        Public LOcalcolo() As Double 'lettura orizzontale nel calcolo , media ottenuta con eliminazione punti con scarti significativi
        Public LVdiritta() As Double 'lettura verticale diritta
        Public LVrovescia() As Double 'lettura verticale rovescia
        Public LVmedia() As Double 'lettura verticale media
        Public LVcorretta() As Double 'lettura verticale corretta
        Public LVcalcolo() As Double 'lettura verticale nel calcolo , media ottenuta con eliminazione punti con scarti significativi
        Public DTdiritta() As Double 'distanza teodolite prisma diritta
        Public DTrovescia() As Double 'distanza teodolite prisma rovescia
        Public DTmedia() As Double 'distanza teodolite prisma media
        Public DTcorretta() As Double 'distanza teodolite prisma corretta
        Public DTcalcolo() As Double 'distanza teodolite prisma nel calcolo , media ottenuta con eliminazione punti con scarti significativi
        Public DTorizzontale() As Double 'distanza orizzontale teodolite prisma 
        Public Dislivello() As Double 'differenza di quota tra stazione e punto 
        Public Temperatura() As Single 'temperatura nel punto
        Public Pressione() As Single 'pressione nel punto
        Public ECCtrasversale() As Single 'eccenticita trasversale del prisma
        Public ECCorizzontale() As Single 'eccentricità longitudinale prisma
        Public CostantePrisma() As Single  'costante del prisma
        Public TipoPunto() As Short 'tipo punto
        Public CoordinatePunto() As co3d 'coordinate punto
        Public GeografichePunto() As co3g 'coordinate geografiche punto
        Public SchedaPunto() As Short 'numero della scheda mi indica che ci sono dati allegati al punto
        Public PhotoPunto() As Short 'numero della rubrica con riferimento a foto
        Public StratoPunto() As Short 'numero della stratificazione 
        Public AttivoPunto() As Short 'attivo per le stampe
        Public LayerPunto() As Short ' layer
        Public ColoreSimbPunto() As Short  'colore simbolo
        Public ColoreTxtPunto() As Short  'colore testo
        Public DimSimbPunto() As Single  'dimensione simbolo
        Public RotSimbPunto() As Single  'rotazione simbolo
        Public HFontPunto() As Single  'dimensione testo
        Public NomeFontPunto() As String  'tipo font
        Public OffsetPunto() As co2d 'offset simbolo
        Public SimboloPunto() As Short  'Num. simbolo
        Public TempoMisura() As String  'Ora misura in formato stringa
    End Structure

    Public Structure Tri3D
        Public v1 As co3d
        Public v2 As co3d
        Public v3 As co3d
        Public DistBaric As Double
        Public idBorderColor As Short
        Public FillColor As Double
        Public Sel As Boolean
    End Structure

End Namespace
