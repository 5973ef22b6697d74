''' <summary>
''' Holds the shared state of a surveying field book and the routines that fill it, read it, reshape
''' it and reduce its readings. FieldBook is an array of stations, and each station carries parallel
''' per-point arrays. SetMemoStazione and SetMemoPunto grow and write entries, LeggeStazione and
''' LeggePunto read them back, and Ridimensiona, SlittaUno and SlittaMenoUno resize and shift the
''' point arrays together. All of these take 1-based station and point numbers and subtract one to
''' index. CorreggeTutteMisure chains the eccentricity, refraction and atmospheric corrections, then
''' reduces the readings to a horizontal distance and a height difference according to TipoLibretto
''' and the sphere flags. Angles are centesimal, 400 per turn, and CalcolaSferaLocale must set
''' RaggioSferaLocale before any refraction or spherical step runs.
''' </summary>
Public Module VarGlobal

    '######################################################################################
    '#####################     DechiarazioneVariabiliGlobali      #########################
    '######################################################################################

    Public ValoreDaScartare As Double = -9999999

    Public RappresentazioneAngolare As String
    ''' <summary>
    ''' When False, CorreggeDistanzaCPTempPress adds only the prism constant and skips the
    ''' atmospheric scale factor.
    ''' </summary>
    Public ConsideraTempPress As Boolean = True
    ''' <summary>
    ''' Read only by CorrezioneZenitaleRifrazione, and only for TipoLibretto 3; when False, zenith
    ''' readings pass through unchanged.
    ''' </summary>
    Public ConsideraRifrazione As Boolean = True

    Public TolleranzaLO As Double = 0.01
    Public TolleranzaLV As Double = 0.01
    Public TolleranzaDT As Double = 0.01
    Public TolleranzaEN As Double = 0.01
    Public TolleranzaQt As Double = 0.01

    ''' <summary>
    ''' Refraction coefficient k used by CorrezioneZenitaleRifrazione, which adds k·D/(2R) radians
    ''' to the zenith reading; 0 makes that correction vanish.
    ''' </summary>
    Public RifrazioneAtmosferica As Double = 0.13
    ''' <summary>
    ''' Latitude in degrees at which CalcolaSferaLocale evaluates the local radius; a change takes
    ''' effect only when that routine runs again.
    ''' </summary>
    Public LatitudineApprossimata As Double = 45
    ''' <summary>
    ''' Height added to the local radius when DistanzaSferica is set and DistanzaLivelloMare is not,
    ''' so arcs are measured at this working height instead of on the sphere surface.
    ''' </summary>
    Public QuotaMediaLavoro As Double = 100

    ''' <summary>
    ''' Inverse flattening: CalcolaSferaLocale takes 1/Flat as the flattening, and 0 makes it use a
    ''' sphere of radius AsseMaggiore.
    ''' </summary>
    Public Flat As Double = 297
    Public AsseMaggiore As Double = 6378388
    ''' <summary>
    ''' Local sphere radius with no initial value, so it is zero until CalcolaSferaLocale runs;
    ''' refraction divides by it and the spherical reduction builds on it, so that call must come
    ''' first.
    ''' </summary>
    Public RaggioSferaLocale As Double

    ''' <summary>
    ''' Output of estrai: each call replaces this array with the pieces of its latest split, and
    ''' ConverteInCentesimale reads it straight after calling estrai, so no other split may run in
    ''' between.
    ''' </summary>
    Public StrEstr() As String
    Public SistemaDiRiferimento As Short
    ''' <summary>
    ''' Together with DislivelloSferico, switches CalcolaDistanzaOrizzontale to the sphere model;
    ''' DistanzaSferica turns the horizontal distance into an arc, and DislivelloSferico takes the
    ''' height difference from the curved geometry.
    ''' </summary>
    Public DistanzaSferica As Boolean
    Public DislivelloSferico As Boolean
    ''' <summary>
    ''' Chooses the radius for the spherical arc: True uses RaggioSferaLocale alone, and False adds
    ''' QuotaMediaLavoro to it.
    ''' </summary>
    Public DistanzaLivelloMare As Boolean

    Public NomeEllissoide As String

    Public NumeroSimboloNoto As Short
    Public NumeroSimboloStaz As Short
    Public NumeroSimboloDet As Short

    Public Dec_LO As String
    Public Dec_LV As String
    Public Dec_DT As String
    Public Dec_HP As String
    Public Dec_ECC As String
    Public Dec_TP As String
    Public Dec_Sec As String
    Public Dec_Coord As String
    Public Dec_Quota As String

    Public NomeFonteTXT As String
    Public DimSimboliTopo As Single
    Public DimTestiFonte As Single
    Public NumeroLayerPuntiNoti As String
    Public NumeroLayerPuntiStazione As String
    Public NumeroLayerPuntiDet As String

    Public colorePuntiNoti As Short
    Public colorePuntiStazione As Short
    Public colorePuntiDet As Short
    Public coloreTestiFonte As Short

    ''' <summary>
    ''' Label offsets copied into each new record: SetMemoPunto copies the p pair into OffsetPunto,
    ''' and SetMemoStazione copies the s pair into OffsetStazione.
    ''' </summary>
    Public offDxp As Single
    Public offDyp As Single
    Public offDxs As Single
    Public offDys As Single

    ''' <summary>
    ''' Station display defaults. SetMemoStazione copies most of them into each new station but
    ''' takes size and text height from DimSimboliTopo and DimTestiFonte; SetMemoPunto applies all
    ''' of them to a point whose name matches a stored station.
    ''' </summary>
    Public LayerStazione As Short
    Public ColoreSimbStazioene As Short
    Public ColoreTxtStazione As Short
    Public DimSimbStazione As Single
    Public RotSimbStazione As Single
    Public HFontStazione As Single
    Public NomeFontStazione As String
    Public SimboloStazione As Short

    ''' <summary>
    ''' Point display defaults, copied by SetMemoPunto into any point whose name matches no station
    ''' already in FieldBook.
    ''' </summary>
    Public LayerPunto As Short
    Public ColoreSimbPunto As Short
    Public ColoreTxtPunto As Short
    Public DimSimbPunto As Single
    Public RotSimbPunto As Single
    Public HFontPunto As Short
    Public NomeFontPunto As String
    Public SimboloPunto As Short

    Public LayerNoto As Short

    Public UnitàPressione As Short
    ''' <summary>
    ''' Read by CorreggeDistanzaCPTempPress: 1 converts the temperature from Fahrenheit to Celsius
    ''' before the scale factor is computed, and any other value uses the temperature as given.
    ''' </summary>
    Public UnitàTemperatura As Short

    ''' <summary>
    ''' One field-book station: the scalar fields describe the set-up, and every array field holds
    ''' one value per point observed from it, all sharing the same 0-based point position.
    ''' </summary>
    Public Structure PuntoLib_L
        Dim NomeStazione As String
        Dim HsStazione As Double
        Dim InfoStazione As String
        Dim CodiceStazione As String
        Dim TipoStazione As Short
        Dim CoordinateStazione As co3d
        Dim GeograficheStazione As co3g
        Dim AttivoStazione As Short
        Dim LayerStazione As Short
        Dim ColoreSimbStazione As Short
        Dim ColoreTxtStazione As Short
        Dim DimSimbStazione As Single
        Dim RotSimbStazione As Single
        Dim HFontStazione As Single
        Dim NomeFontStazione As String
        Dim OffsetStazione As co2d
        Dim SimboloStazione As Short

        ''' <summary>
        ''' Per-point parallel arrays. Ridimensiona, SlittaUno, SlittaMenoUno, SetMemoPunto and
        ''' LeggePunto each name every one of them, so an array added here must be added to all
        ''' five, or lengths and contents drift apart. They stay Nothing until Ridimensiona first
        ''' sizes them.
        ''' </summary>
        Dim NomePunto() As String
        Dim HpPunto() As Double
        Dim InfoPunto() As String
        Dim CodicePunto() As String
        ''' <summary>
        ''' For each reading kind (LO, LV, DT), the correction routines take the media value as
        ''' input and write the corretta and calcolo values; CalcolaDistanzaOrizzontale then reduces
        ''' the calcolo values.
        ''' </summary>
        Dim LOdiritta() As Double
        Dim LOrovescia() As Double
        Dim LOmedia() As Double
        Dim LOcorretta() As Double
        Dim LOcalcolo() As Double
        Dim LVdiritta() As Double
        Dim LVrovescia() As Double
        Dim LVmedia() As Double
        Dim LVcorretta() As Double
        Dim LVcalcolo() As Double
        Dim DTdiritta() As Double
        Dim DTrovescia() As Double
        Dim DTmedia() As Double
        Dim DTcorretta() As Double
        Dim DTcalcolo() As Double
        Dim DTorizzontale() As Double
        Dim Dislivello() As Double
        Dim Temperatura() As Single
        Dim Pressione() As Single
        Dim ECCtrasversale() As Single
        Dim ECCorizzontale() As Single
        Dim CostantePrisma() As Single
        Dim TipoPunto() As Short
        Dim CoordinatePunto() As co3d
        Dim GeografichePunto() As co3g
        Dim SchedaPunto() As Short
        Dim PhotoPunto() As Short
        Dim StratoPunto() As Short
        Dim AttivoPunto() As Short

        Dim LayerPunto() As Short
        Dim ColoreSimbPunto() As Short
        Dim ColoreTxtPunto() As Short
        Dim DimSimbPunto() As Single
        Dim RotSimbPunto() As Single
        Dim HFontPunto() As Single
        Dim NomeFontPunto() As String
        Dim OffsetPunto() As co2d
        Dim SimboloPunto() As Short
        Dim TempoMisura() As String
    End Structure
    ''' <summary>
    ''' Layout selector read by CalcolaDistanzaOrizzontale and CorrezioneZenitaleRifrazione. With 3,
    ''' a slope distance is reduced with a zenith angle; with 2, the distance is taken as horizontal
    ''' and the vertical slot as a height difference; with 1, only the distance is used.
    ''' </summary>
    Public TipoLibretto As Short
    Public InfoRipetitiva As String
    ''' <summary>
    ''' Stations in order, 0-based in the array. Every helper here takes a 1-based station number
    ''' and subtracts one, so station 1 is FieldBook(0).
    ''' </summary>
    Public FieldBook() As PuntoLib_L

    Public Structure co3d
        Dim x As Double
        Dim y As Double
        Dim z As Double
    End Structure

    Public Structure co2d
        Dim x As Double
        Dim y As Double
    End Structure

    Public Structure co3g
        Dim Lat As Double
        Dim Lon As Double
        Dim Alt As Double
    End Structure

    ''' <summary>
    ''' Abstract holder of the visibility, colour and print flags below; each derived class decides
    ''' where storeInSettings writes them and where LoadFromSettings reads them from.
    ''' </summary>
    Public MustInherit Class structVariabiliSchemaLibrettoAbstract
        Public visualizzaCollegamentiGPS As Boolean
        Public visualizzaCollegamentiPolare As Boolean
        Public ColoreGPS As Short
        Public Colorestazioneavanti As Short
        Public Colorepuntoorientamento As Short
        Public StampaGPS As Boolean
        Public StampaPolare As Boolean
        Public MustOverride Sub storeInSettings()
        Public MustOverride Sub LoadFromSettings()
    End Class
    Public boxPoint As New ArrayList

    Public coloreErrori As Color = Color.FromArgb(255, 248, 165, 165)

    '#####################################################################################
    '#############################     FunzioniVarGlobali   ##############################
    '#####################################################################################

    Public Sub ConverteInSessagesimale(ByVal Angolo As Double, ByVal Dec As String, ByRef s As String)
        ' Turns a centesimal angle into degree-minute-second text in s. Gon times 0.9 gives
        ' degrees; the integer part gives the degrees, the remainder times 60 gives the minutes,
        ' and the minute remainder times 60 gives the seconds, formatted by MyOutFormat with the
        ' Dec pattern. Example: 12.345 gon is 11.1105°, giving 11°, 6.63 → 6 minutes and 37.8
        ' seconds.
        Dim Gradi As Short, primi, secondi As Double
        Dim Appoggio As Double
        Appoggio = Angolo * 90 / 100
        Gradi = Int(Appoggio)
        primi = (Appoggio - Gradi) * 60
        secondi = (primi - Int(primi)) * 60
        primi = Int(primi)
        s = Gradi.ToString + "°" + primi.ToString + "'" + MyOutFormat(secondi, Dec) + """"
    End Sub
    ''' <summary>
    ''' Same split as the overload above, but it returns degrees, minutes and seconds as three
    ''' separate strings; only the seconds go through the Dec pattern.
    ''' </summary>
    Public Sub ConverteInSessagesimale(ByVal Angolo As Double, ByVal Dec As String, ByRef sg As String, ByRef sp As String, ByRef ss As String)
        Dim Gradi As Short, Primi, secondi As Double
        Gradi = Int(Angolo * 90 / 100)
        Primi = ((Angolo * 90 / 100) - Gradi) * 60
        secondi = ((Primi - Int(Primi)) * 60)
        Primi = Int(Primi)
        sg = Gradi.ToString
        sp = Primi.ToString
        ss = MyOutFormat(secondi, Dec)
    End Sub
    ''' <summary>
    ''' Parses degree-minute-second text into a centesimal angle. It turns °, ' and the character
    ''' with code 24 into spaces, splits with estrai on single spaces, and reads the first three
    ''' pieces as degrees, minutes and seconds. Missing pieces count as zero, and any exception sets
    ''' Angolo to 0.
    ''' </summary>
    Public Sub ConverteInCentesimale(ByVal S As String, ByRef Angolo As Double)
        Dim app1 As Short
        Dim sg, sp, ss As Double

        Try
            ' Each marker becomes exactly one space, so spaces around the markers shift the
            ' fields. For example, "45° 30'" yields an empty second piece, which Val reads as 0
            ' minutes, and 30 lands in the seconds slot.
            S = Replace(S, "°", " ")
            S = Replace(S, "'", " ")
            S = Replace(S, ChrW(24), " ")
            app1 = estrai(" ", S)
            sg = 0
            sp = 0
            ss = 0

            If app1 >= 1 Then
                ' Val reads the leading number and ignores what follows, so a closing " after the
                ' seconds is harmless. Only the seconds have a decimal comma turned into a period,
                ' since Val recognises only the period.
                sg = Val(StrEstr(0).Trim)
                If app1 >= 2 Then
                    sp = Val(StrEstr(1).Trim)
                End If
                If app1 >= 3 Then
                    ss = Val(StrEstr(2).Trim.Replace(",", "."))
                End If
            End If
            ' Worked example: "45°30'15.5"" gives 45 + (30 + 15.5/60)/60 = 45.50431 degrees, and
            ' times 100/90 that is 50.56034 gon.
            Angolo = (sg + (sp + ss / 60) / 60) * 100 / 90
            ' Folds the result into the 0–400 range: -10 becomes 390, and 450 becomes 50.
            If Angolo < 0 Then
                Angolo = 400 - (Math.Abs(Angolo) Mod 400)
            ElseIf Angolo >= 400 Then
                Angolo = Angolo Mod 400
            End If
        Catch exc As Exception
            Angolo = 0
        End Try

    End Sub
    ''' <summary>
    ''' Splits StriTot on the whole string cr (not on its separate characters), stores the pieces in
    ''' the shared StrEstr and returns their number. An empty input still yields one empty piece, so
    ''' the count is 1. If the count does not fit in a Short, the conversion fails and 0 is
    ''' returned, while StrEstr keeps the pieces.
    ''' </summary>
    Public Function estrai(ByVal cr As String, ByVal StriTot As String) As Short
        Dim MyStrEstr() As String = {cr}
        StrEstr = StriTot.Split(MyStrEstr, StringSplitOptions.None)
        Try
            estrai = System.Convert.ToInt16(StrEstr.GetUpperBound(0)) + 1
        Catch exc As Exception
            estrai = 0
        End Try
    End Function
    ''' <summary>
    ''' Writes station number Conta (1-based) into FieldBook. With memoIncre the array is first
    ''' resized to exactly Conta entries, keeping the earlier ones, so passing one more than the
    ''' current count appends. Without memoIncre the slot must already exist. Display attributes
    ''' come from the module defaults rather than from the arguments, so set those before calling.
    ''' </summary>
    Public Sub SetMemoStazione(ByVal memoIncre As Boolean, ByVal Conta As Integer, ByVal NomeStazione As String, ByVal HStazione As Double,
                            ByVal InfoStazione As String, ByVal CodiceStazione As String, ByVal TipoStazione As Short,
                            ByVal Est As Double, ByVal Nord As Double, ByVal Quota As Double,
                            ByVal Latitudine As Double, ByVal Longitudine As Double, ByVal Altitudine As Double,
                            ByVal AttivoStazione As Short, ByVal ex As Double, ByVal ey As Double, ByVal ez As Double)
        If memoIncre Then
            ReDim Preserve VarGlobal.FieldBook(Conta - 1)
        End If
        ' The station's point arrays are not touched here; for a new station they stay Nothing
        ' until SetMemoPunto with MemoIncre sizes them.
        VarGlobal.FieldBook(Conta - 1).NomeStazione = NomeStazione
        VarGlobal.FieldBook(Conta - 1).HsStazione = HStazione
        VarGlobal.FieldBook(Conta - 1).InfoStazione = InfoStazione
        VarGlobal.FieldBook(Conta - 1).CodiceStazione = CodiceStazione
        VarGlobal.FieldBook(Conta - 1).TipoStazione = TipoStazione
        VarGlobal.FieldBook(Conta - 1).CoordinateStazione.x = Est
        VarGlobal.FieldBook(Conta - 1).CoordinateStazione.y = Nord
        VarGlobal.FieldBook(Conta - 1).CoordinateStazione.z = Quota
        VarGlobal.FieldBook(Conta - 1).GeograficheStazione.Lat = Latitudine
        VarGlobal.FieldBook(Conta - 1).GeograficheStazione.Lon = Longitudine
        VarGlobal.FieldBook(Conta - 1).GeograficheStazione.Alt = Altitudine
        VarGlobal.FieldBook(Conta - 1).AttivoStazione = AttivoStazione
        VarGlobal.FieldBook(Conta - 1).LayerStazione = LayerStazione
        VarGlobal.FieldBook(Conta - 1).ColoreSimbStazione = ColoreSimbStazioene
        VarGlobal.FieldBook(Conta - 1).ColoreTxtStazione = ColoreTxtStazione
        ' Size and text height come from DimSimboliTopo and DimTestiFonte. DimSimbStazione and
        ' HFontStazione are the values SetMemoPunto gives to a point named after a station.
        VarGlobal.FieldBook(Conta - 1).DimSimbStazione = DimSimboliTopo
        VarGlobal.FieldBook(Conta - 1).RotSimbStazione = RotSimbStazione
        VarGlobal.FieldBook(Conta - 1).HFontStazione = DimTestiFonte
        VarGlobal.FieldBook(Conta - 1).NomeFontStazione = NomeFontStazione
        VarGlobal.FieldBook(Conta - 1).OffsetStazione.x = offDxs
        VarGlobal.FieldBook(Conta - 1).OffsetStazione.y = offDys
        VarGlobal.FieldBook(Conta - 1).SimboloStazione = SimboloStazione
    End Sub
    ''' <summary>
    ''' Reads station number Conta (1-based) into the ByRef arguments, the reverse of
    ''' SetMemoStazione, including the display attributes stored at write time; a Conta outside
    ''' FieldBook throws.
    ''' </summary>
    Public Sub LeggeStazione(ByVal Conta As Integer, ByRef NomeStazione As String, ByRef HStazione As Double,
                            ByRef InfoStazione As String, ByRef CodiceStazione As String, ByRef TipoStazione As Short,
                            ByRef Est As Double, ByRef Nord As Double, ByRef Quota As Double,
                            ByRef Latitudine As Double, ByRef Longitudine As Double, ByRef Altitudine As Double,
                            ByRef AttivoStazione As Short, ByRef Layer As Short, ByRef ColoreSimStazioene As Short,
                            ByRef ColoreTxtStazione As Short, ByRef DimSimbStazione As Single, ByRef RotSimbStazione As Single,
                            ByRef HFontStazione As Single, ByRef NomeFontStazione As String, ByRef offDx As Single,
                            ByRef offDy As Single, ByRef SimboloStazione As Short, ByRef ex As Double, ByRef ey As Double, ByRef ez As Double)
        NomeStazione = VarGlobal.FieldBook(Conta - 1).NomeStazione
        HStazione = VarGlobal.FieldBook(Conta - 1).HsStazione
        InfoStazione = VarGlobal.FieldBook(Conta - 1).InfoStazione
        CodiceStazione = VarGlobal.FieldBook(Conta - 1).CodiceStazione
        TipoStazione = VarGlobal.FieldBook(Conta - 1).TipoStazione
        Est = VarGlobal.FieldBook(Conta - 1).CoordinateStazione.x
        Nord = VarGlobal.FieldBook(Conta - 1).CoordinateStazione.y
        Quota = VarGlobal.FieldBook(Conta - 1).CoordinateStazione.z
        Latitudine = VarGlobal.FieldBook(Conta - 1).GeograficheStazione.Lat
        Longitudine = VarGlobal.FieldBook(Conta - 1).GeograficheStazione.Lon
        Altitudine = VarGlobal.FieldBook(Conta - 1).GeograficheStazione.Alt
        AttivoStazione = VarGlobal.FieldBook(Conta - 1).AttivoStazione
        Layer = VarGlobal.FieldBook(Conta - 1).LayerStazione
        ColoreSimStazioene = VarGlobal.FieldBook(Conta - 1).ColoreSimbStazione
        ColoreTxtStazione = VarGlobal.FieldBook(Conta - 1).ColoreTxtStazione
        DimSimbStazione = VarGlobal.FieldBook(Conta - 1).DimSimbStazione
        RotSimbStazione = VarGlobal.FieldBook(Conta - 1).RotSimbStazione
        HFontStazione = VarGlobal.FieldBook(Conta - 1).HFontStazione
        NomeFontStazione = VarGlobal.FieldBook(Conta - 1).NomeFontStazione
        offDx = VarGlobal.FieldBook(Conta - 1).OffsetStazione.x
        offDy = VarGlobal.FieldBook(Conta - 1).OffsetStazione.y
        SimboloStazione = VarGlobal.FieldBook(Conta - 1).SimboloStazione
    End Sub
    ''' <summary>
    ''' Writes point number Conta (1-based) of station ContaS. With MemoIncre, Ridimensiona first
    ''' sets every per-point array of that station to exactly Conta entries: Conta equal to the
    ''' current count plus one appends, and a smaller Conta cuts off later points. Readings and
    ''' coordinates come from the arguments; display attributes come from the module defaults.
    ''' </summary>
    Public Sub SetMemoPunto(ByVal MemoIncre As Boolean, ByVal ContaS As Integer,
        ByVal Conta As Integer, ByVal NomePunto As String, ByVal HpPunto As Double,
        ByVal InfoPunto As String, ByVal CodicePunto As String, ByVal LOdiritta As Double,
        ByVal LOrovescia As Double, ByVal LOmedia As Double,
        ByVal LOcorretta As Double, ByVal LOcalcolo As Double,
        ByVal LVdiritta As Double, ByVal LVrovescia As Double, ByVal LVmedia As Double, ByVal LVcorretta As Double, ByVal LVcalcolo As Double,
        ByVal DTdiritta As Double, ByVal DTrovescia As Double, ByVal DTmedia As Double, ByVal DTcorretta As Double, ByVal DTcalcolo As Double,
        ByVal DTorizzontale As Double, ByVal Dislivello As Double,
        ByVal Temperatura As Single, ByVal Pressione As Single,
        ByVal ECCtrasversale As Single, ByVal ECCorizzontale As Single,
        ByVal CostantePrisma As Single, ByVal TipoPunto As Short,
        ByVal Est As Double, ByVal Nord As Double, ByVal Quota As Double,
        ByVal Latitudine As Double, ByVal Longitudine As Double, ByVal Altitudine As Double,
        ByVal SchedaPunto As Short, ByVal PhotoPunto As Short, ByVal StratoPunto As Short, ByVal AttivoPunto As Short,
        ByVal TempoMisura As String, ByVal erx As Double, ByVal ery As Double, ByVal erz As Double)

        If MemoIncre Then
            Ridimensiona(ContaS, Conta)
        End If

        VarGlobal.FieldBook(ContaS - 1).NomePunto(Conta - 1) = NomePunto
        VarGlobal.FieldBook(ContaS - 1).HpPunto(Conta - 1) = HpPunto
        VarGlobal.FieldBook(ContaS - 1).InfoPunto(Conta - 1) = InfoPunto
        VarGlobal.FieldBook(ContaS - 1).CodicePunto(Conta - 1) = CodicePunto
        VarGlobal.FieldBook(ContaS - 1).LOdiritta(Conta - 1) = LOdiritta
        VarGlobal.FieldBook(ContaS - 1).LOrovescia(Conta - 1) = LOrovescia
        VarGlobal.FieldBook(ContaS - 1).LOmedia(Conta - 1) = LOmedia
        VarGlobal.FieldBook(ContaS - 1).LOcorretta(Conta - 1) = LOcorretta
        VarGlobal.FieldBook(ContaS - 1).LOcalcolo(Conta - 1) = LOcalcolo
        VarGlobal.FieldBook(ContaS - 1).LVdiritta(Conta - 1) = LVdiritta
        VarGlobal.FieldBook(ContaS - 1).LVrovescia(Conta - 1) = LVrovescia
        VarGlobal.FieldBook(ContaS - 1).LVmedia(Conta - 1) = LVmedia
        VarGlobal.FieldBook(ContaS - 1).LVcorretta(Conta - 1) = LVcorretta
        VarGlobal.FieldBook(ContaS - 1).LVcalcolo(Conta - 1) = LVcalcolo
        VarGlobal.FieldBook(ContaS - 1).DTdiritta(Conta - 1) = DTdiritta
        VarGlobal.FieldBook(ContaS - 1).DTrovescia(Conta - 1) = DTrovescia
        VarGlobal.FieldBook(ContaS - 1).DTmedia(Conta - 1) = DTmedia
        VarGlobal.FieldBook(ContaS - 1).DTcorretta(Conta - 1) = DTcorretta
        VarGlobal.FieldBook(ContaS - 1).DTcalcolo(Conta - 1) = DTcalcolo
        VarGlobal.FieldBook(ContaS - 1).DTorizzontale(Conta - 1) = DTorizzontale
        VarGlobal.FieldBook(ContaS - 1).Dislivello(Conta - 1) = Dislivello
        VarGlobal.FieldBook(ContaS - 1).Temperatura(Conta - 1) = Temperatura
        VarGlobal.FieldBook(ContaS - 1).Pressione(Conta - 1) = Pressione
        VarGlobal.FieldBook(ContaS - 1).ECCtrasversale(Conta - 1) = ECCtrasversale
        VarGlobal.FieldBook(ContaS - 1).ECCorizzontale(Conta - 1) = ECCorizzontale
        VarGlobal.FieldBook(ContaS - 1).CostantePrisma(Conta - 1) = CostantePrisma
        VarGlobal.FieldBook(ContaS - 1).TipoPunto(Conta - 1) = TipoPunto
        VarGlobal.FieldBook(ContaS - 1).CoordinatePunto(Conta - 1).x = Est
        VarGlobal.FieldBook(ContaS - 1).CoordinatePunto(Conta - 1).y = Nord
        VarGlobal.FieldBook(ContaS - 1).CoordinatePunto(Conta - 1).z = Quota
        VarGlobal.FieldBook(ContaS - 1).GeografichePunto(Conta - 1).Lat = Latitudine
        VarGlobal.FieldBook(ContaS - 1).GeografichePunto(Conta - 1).Lon = Longitudine
        VarGlobal.FieldBook(ContaS - 1).GeografichePunto(Conta - 1).Alt = Altitudine
        VarGlobal.FieldBook(ContaS - 1).SchedaPunto(Conta - 1) = SchedaPunto
        VarGlobal.FieldBook(ContaS - 1).PhotoPunto(Conta - 1) = PhotoPunto
        VarGlobal.FieldBook(ContaS - 1).StratoPunto(Conta - 1) = StratoPunto
        VarGlobal.FieldBook(ContaS - 1).AttivoPunto(Conta - 1) = AttivoPunto
        ' Looks for a stored station whose name equals this point's name; a match gives the point
        ' the station style instead of the point style. Only stations already in FieldBook are
        ' seen. Example: if S2 is stored, a point named S2 observed from S1 gets LayerStazione and
        ' the other station defaults.
        Dim FLAG As Boolean = False
        Try
            For I = 1 To VarGlobal.FieldBook.Length
                If VarGlobal.FieldBook(I - 1).NomeStazione = NomePunto Then
                    FLAG = True
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try
        If FLAG Then
            VarGlobal.FieldBook(ContaS - 1).LayerPunto(Conta - 1) = LayerStazione
            VarGlobal.FieldBook(ContaS - 1).ColoreSimbPunto(Conta - 1) = ColoreSimbStazioene
            VarGlobal.FieldBook(ContaS - 1).ColoreTxtPunto(Conta - 1) = ColoreTxtStazione
            VarGlobal.FieldBook(ContaS - 1).DimSimbPunto(Conta - 1) = DimSimbStazione
            VarGlobal.FieldBook(ContaS - 1).RotSimbPunto(Conta - 1) = RotSimbStazione
            VarGlobal.FieldBook(ContaS - 1).HFontPunto(Conta - 1) = HFontStazione
            VarGlobal.FieldBook(ContaS - 1).NomeFontPunto(Conta - 1) = NomeFontStazione
            VarGlobal.FieldBook(ContaS - 1).SimboloPunto(Conta - 1) = SimboloStazione
        Else
            VarGlobal.FieldBook(ContaS - 1).LayerPunto(Conta - 1) = LayerPunto
            VarGlobal.FieldBook(ContaS - 1).ColoreSimbPunto(Conta - 1) = ColoreSimbPunto
            VarGlobal.FieldBook(ContaS - 1).ColoreTxtPunto(Conta - 1) = ColoreTxtPunto
            VarGlobal.FieldBook(ContaS - 1).DimSimbPunto(Conta - 1) = DimSimbPunto
            VarGlobal.FieldBook(ContaS - 1).RotSimbPunto(Conta - 1) = RotSimbPunto
            VarGlobal.FieldBook(ContaS - 1).HFontPunto(Conta - 1) = HFontPunto
            VarGlobal.FieldBook(ContaS - 1).NomeFontPunto(Conta - 1) = NomeFontPunto
            VarGlobal.FieldBook(ContaS - 1).SimboloPunto(Conta - 1) = SimboloPunto
        End If
        ' Offsets and the time string are written the same way whichever style was chosen above.
        VarGlobal.FieldBook(ContaS - 1).OffsetPunto(Conta - 1).x = offDxp
        VarGlobal.FieldBook(ContaS - 1).OffsetPunto(Conta - 1).y = offDyp
        VarGlobal.FieldBook(ContaS - 1).TempoMisura(Conta - 1) = TempoMisura
    End Sub
    ''' <summary>
    ''' Sets each of the 43 per-point arrays of station contas (1-based) to exactly conta entries,
    ''' keeping the existing values up to that length. A Nothing array is created, growth adds
    ''' default entries, a smaller conta drops the tail, and conta 0 leaves empty arrays. Resizing
    ''' all of them in one call keeps the parallel arrays the same length.
    ''' </summary>
    Public Sub Ridimensiona(ByVal contas As Integer, ByVal conta As Integer)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).NomePunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).HpPunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).InfoPunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).CodicePunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).LOdiritta(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).LOrovescia(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).LOmedia(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).LOcorretta(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).LOcalcolo(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).LVdiritta(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).LVrovescia(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).LVmedia(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).LVcorretta(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).LVcalcolo(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).DTdiritta(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).DTrovescia(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).DTmedia(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).DTcorretta(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).DTcalcolo(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).DTorizzontale(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).Dislivello(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).Temperatura(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).Pressione(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).ECCtrasversale(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).ECCorizzontale(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).CostantePrisma(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).TipoPunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).CoordinatePunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).GeografichePunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).SchedaPunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).PhotoPunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).StratoPunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).AttivoPunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).LayerPunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).ColoreSimbPunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).ColoreTxtPunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).DimSimbPunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).RotSimbPunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).HFontPunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).NomeFontPunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).OffsetPunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).SimboloPunto(conta - 1)
        ReDim Preserve VarGlobal.FieldBook(contas - 1).TempoMisura(conta - 1)
    End Sub
    ''' <summary>
    ''' Copies point conta-1 into point conta (1-based) across all per-point arrays, leaving the
    ''' source as it was. To insert at 3 among 5 points, call Ridimensiona to 6, then this for 6, 5
    ''' and 4 in that order, then write slot 3. Going upward instead would copy one entry into every
    ''' slot. conta must be at least 2.
    ''' </summary>
    Public Sub SlittaUno(ByVal Contas As Integer, ByVal conta As Integer)
        FieldBook(Contas - 1).NomePunto(conta - 1) = FieldBook(Contas - 1).NomePunto(conta - 2)
        FieldBook(Contas - 1).HpPunto(conta - 1) = FieldBook(Contas - 1).HpPunto(conta - 2)
        FieldBook(Contas - 1).InfoPunto(conta - 1) = FieldBook(Contas - 1).InfoPunto(conta - 2)
        FieldBook(Contas - 1).CodicePunto(conta - 1) = FieldBook(Contas - 1).CodicePunto(conta - 2)
        FieldBook(Contas - 1).LOdiritta(conta - 1) = FieldBook(Contas - 1).LOdiritta(conta - 2)
        FieldBook(Contas - 1).LOrovescia(conta - 1) = FieldBook(Contas - 1).LOrovescia(conta - 2)
        FieldBook(Contas - 1).LOmedia(conta - 1) = FieldBook(Contas - 1).LOmedia(conta - 2)
        FieldBook(Contas - 1).LOcorretta(conta - 1) = FieldBook(Contas - 1).LOcorretta(conta - 2)
        FieldBook(Contas - 1).LOcalcolo(conta - 1) = FieldBook(Contas - 1).LOcalcolo(conta - 2)
        FieldBook(Contas - 1).LVdiritta(conta - 1) = FieldBook(Contas - 1).LVdiritta(conta - 2)
        FieldBook(Contas - 1).LVrovescia(conta - 1) = FieldBook(Contas - 1).LVrovescia(conta - 2)
        FieldBook(Contas - 1).LVmedia(conta - 1) = FieldBook(Contas - 1).LVmedia(conta - 2)
        FieldBook(Contas - 1).LVcorretta(conta - 1) = FieldBook(Contas - 1).LVcorretta(conta - 2)
        FieldBook(Contas - 1).LVcalcolo(conta - 1) = FieldBook(Contas - 1).LVcalcolo(conta - 2)
        FieldBook(Contas - 1).DTdiritta(conta - 1) = FieldBook(Contas - 1).DTdiritta(conta - 2)
        FieldBook(Contas - 1).DTrovescia(conta - 1) = FieldBook(Contas - 1).DTrovescia(conta - 2)
        FieldBook(Contas - 1).DTmedia(conta - 1) = FieldBook(Contas - 1).DTmedia(conta - 2)
        FieldBook(Contas - 1).DTcorretta(conta - 1) = FieldBook(Contas - 1).DTcorretta(conta - 2)
        FieldBook(Contas - 1).DTcalcolo(conta - 1) = FieldBook(Contas - 1).DTcalcolo(conta - 2)
        FieldBook(Contas - 1).DTorizzontale(conta - 1) = FieldBook(Contas - 1).DTorizzontale(conta - 2)
        FieldBook(Contas - 1).Dislivello(conta - 1) = FieldBook(Contas - 1).Dislivello(conta - 2)
        FieldBook(Contas - 1).Temperatura(conta - 1) = FieldBook(Contas - 1).Temperatura(conta - 2)
        FieldBook(Contas - 1).Pressione(conta - 1) = FieldBook(Contas - 1).Pressione(conta - 2)
        FieldBook(Contas - 1).ECCtrasversale(conta - 1) = FieldBook(Contas - 1).ECCtrasversale(conta - 2)
        FieldBook(Contas - 1).ECCorizzontale(conta - 1) = FieldBook(Contas - 1).ECCorizzontale(conta - 2)
        FieldBook(Contas - 1).CostantePrisma(conta - 1) = FieldBook(Contas - 1).CostantePrisma(conta - 2)
        FieldBook(Contas - 1).TipoPunto(conta - 1) = FieldBook(Contas - 1).TipoPunto(conta - 2)
        FieldBook(Contas - 1).CoordinatePunto(conta - 1).x = FieldBook(Contas - 1).CoordinatePunto(conta - 2).x
        FieldBook(Contas - 1).CoordinatePunto(conta - 1).y = FieldBook(Contas - 1).CoordinatePunto(conta - 2).y
        FieldBook(Contas - 1).CoordinatePunto(conta - 1).z = FieldBook(Contas - 1).CoordinatePunto(conta - 2).z
        FieldBook(Contas - 1).GeografichePunto(conta - 1).Lat = FieldBook(Contas - 1).GeografichePunto(conta - 2).Lat
        FieldBook(Contas - 1).GeografichePunto(conta - 1).Lon = FieldBook(Contas - 1).GeografichePunto(conta - 2).Lon
        FieldBook(Contas - 1).GeografichePunto(conta - 1).Alt = FieldBook(Contas - 1).GeografichePunto(conta - 2).Alt
        FieldBook(Contas - 1).SchedaPunto(conta - 1) = FieldBook(Contas - 1).SchedaPunto(conta - 2)
        FieldBook(Contas - 1).PhotoPunto(conta - 1) = FieldBook(Contas - 1).PhotoPunto(conta - 2)
        FieldBook(Contas - 1).StratoPunto(conta - 1) = FieldBook(Contas - 1).StratoPunto(conta - 2)
        FieldBook(Contas - 1).AttivoPunto(conta - 1) = FieldBook(Contas - 1).AttivoPunto(conta - 2)
        FieldBook(Contas - 1).LayerPunto(conta - 1) = FieldBook(Contas - 1).LayerPunto(conta - 2)
        FieldBook(Contas - 1).ColoreSimbPunto(conta - 1) = FieldBook(Contas - 1).ColoreSimbPunto(conta - 2)
        FieldBook(Contas - 1).ColoreTxtPunto(conta - 1) = FieldBook(Contas - 1).ColoreTxtPunto(conta - 2)
        FieldBook(Contas - 1).DimSimbPunto(conta - 1) = FieldBook(Contas - 1).DimSimbPunto(conta - 2)
        FieldBook(Contas - 1).RotSimbPunto(conta - 1) = FieldBook(Contas - 1).RotSimbPunto(conta - 2)
        FieldBook(Contas - 1).HFontPunto(conta - 1) = FieldBook(Contas - 1).HFontPunto(conta - 2)
        FieldBook(Contas - 1).NomeFontPunto(conta - 1) = FieldBook(Contas - 1).NomeFontPunto(conta - 2)
        FieldBook(Contas - 1).SimboloPunto(conta - 1) = FieldBook(Contas - 1).SimboloPunto(conta - 2)
        FieldBook(Contas - 1).OffsetPunto(conta - 1).x = FieldBook(Contas - 1).OffsetPunto(conta - 2).x
        FieldBook(Contas - 1).OffsetPunto(conta - 1).y = FieldBook(Contas - 1).OffsetPunto(conta - 2).y
        FieldBook(Contas - 1).TempoMisura(conta - 1) = FieldBook(Contas - 1).TempoMisura(conta - 2)
    End Sub
    ''' <summary>
    ''' Copies point conta+1 into point conta (1-based), the reverse shift. To remove point 2 of 5,
    ''' call this for 2, 3 and 4 in increasing order, then Ridimensiona to 4 to drop the duplicated
    ''' last entry. conta must be below the array length.
    ''' </summary>
    Public Sub SlittaMenoUno(ByVal Contas As Integer, ByVal conta As Integer)
        FieldBook(Contas - 1).NomePunto(conta - 1) = FieldBook(Contas - 1).NomePunto(conta)
        FieldBook(Contas - 1).HpPunto(conta - 1) = FieldBook(Contas - 1).HpPunto(conta)
        FieldBook(Contas - 1).InfoPunto(conta - 1) = FieldBook(Contas - 1).InfoPunto(conta)
        FieldBook(Contas - 1).CodicePunto(conta - 1) = FieldBook(Contas - 1).CodicePunto(conta)
        FieldBook(Contas - 1).LOdiritta(conta - 1) = FieldBook(Contas - 1).LOdiritta(conta)
        FieldBook(Contas - 1).LOrovescia(conta - 1) = FieldBook(Contas - 1).LOrovescia(conta)
        FieldBook(Contas - 1).LOmedia(conta - 1) = FieldBook(Contas - 1).LOmedia(conta)
        FieldBook(Contas - 1).LOcorretta(conta - 1) = FieldBook(Contas - 1).LOcorretta(conta)
        FieldBook(Contas - 1).LOcalcolo(conta - 1) = FieldBook(Contas - 1).LOcalcolo(conta)
        FieldBook(Contas - 1).LVdiritta(conta - 1) = FieldBook(Contas - 1).LVdiritta(conta)
        FieldBook(Contas - 1).LVrovescia(conta - 1) = FieldBook(Contas - 1).LVrovescia(conta)
        FieldBook(Contas - 1).LVmedia(conta - 1) = FieldBook(Contas - 1).LVmedia(conta)
        FieldBook(Contas - 1).LVcorretta(conta - 1) = FieldBook(Contas - 1).LVcorretta(conta)
        FieldBook(Contas - 1).LVcalcolo(conta - 1) = FieldBook(Contas - 1).LVcalcolo(conta)
        FieldBook(Contas - 1).DTdiritta(conta - 1) = FieldBook(Contas - 1).DTdiritta(conta)
        FieldBook(Contas - 1).DTrovescia(conta - 1) = FieldBook(Contas - 1).DTrovescia(conta)
        FieldBook(Contas - 1).DTmedia(conta - 1) = FieldBook(Contas - 1).DTmedia(conta)
        FieldBook(Contas - 1).DTcorretta(conta - 1) = FieldBook(Contas - 1).DTcorretta(conta)
        FieldBook(Contas - 1).DTcalcolo(conta - 1) = FieldBook(Contas - 1).DTcalcolo(conta)
        FieldBook(Contas - 1).DTorizzontale(conta - 1) = FieldBook(Contas - 1).DTorizzontale(conta)
        FieldBook(Contas - 1).Dislivello(conta - 1) = FieldBook(Contas - 1).Dislivello(conta)
        FieldBook(Contas - 1).Temperatura(conta - 1) = FieldBook(Contas - 1).Temperatura(conta)
        FieldBook(Contas - 1).Pressione(conta - 1) = FieldBook(Contas - 1).Pressione(conta)
        FieldBook(Contas - 1).ECCtrasversale(conta - 1) = FieldBook(Contas - 1).ECCtrasversale(conta)
        FieldBook(Contas - 1).ECCorizzontale(conta - 1) = FieldBook(Contas - 1).ECCorizzontale(conta)
        FieldBook(Contas - 1).CostantePrisma(conta - 1) = FieldBook(Contas - 1).CostantePrisma(conta)
        FieldBook(Contas - 1).TipoPunto(conta - 1) = FieldBook(Contas - 1).TipoPunto(conta)
        FieldBook(Contas - 1).CoordinatePunto(conta - 1).x = FieldBook(Contas - 1).CoordinatePunto(conta).x
        FieldBook(Contas - 1).CoordinatePunto(conta - 1).y = FieldBook(Contas - 1).CoordinatePunto(conta).y
        FieldBook(Contas - 1).CoordinatePunto(conta - 1).z = FieldBook(Contas - 1).CoordinatePunto(conta).z
        FieldBook(Contas - 1).GeografichePunto(conta - 1).Lat = FieldBook(Contas - 1).GeografichePunto(conta).Lat
        FieldBook(Contas - 1).GeografichePunto(conta - 1).Lon = FieldBook(Contas - 1).GeografichePunto(conta).Lon
        FieldBook(Contas - 1).GeografichePunto(conta - 1).Alt = FieldBook(Contas - 1).GeografichePunto(conta).Alt
        FieldBook(Contas - 1).SchedaPunto(conta - 1) = FieldBook(Contas - 1).SchedaPunto(conta)
        FieldBook(Contas - 1).PhotoPunto(conta - 1) = FieldBook(Contas - 1).PhotoPunto(conta)
        FieldBook(Contas - 1).StratoPunto(conta - 1) = FieldBook(Contas - 1).StratoPunto(conta)
        FieldBook(Contas - 1).AttivoPunto(conta - 1) = FieldBook(Contas - 1).AttivoPunto(conta)
        FieldBook(Contas - 1).LayerPunto(conta - 1) = FieldBook(Contas - 1).LayerPunto(conta)
        FieldBook(Contas - 1).ColoreSimbPunto(conta - 1) = FieldBook(Contas - 1).ColoreSimbPunto(conta)
        FieldBook(Contas - 1).ColoreTxtPunto(conta - 1) = FieldBook(Contas - 1).ColoreTxtPunto(conta)
        FieldBook(Contas - 1).DimSimbPunto(conta - 1) = FieldBook(Contas - 1).DimSimbPunto(conta)
        FieldBook(Contas - 1).RotSimbPunto(conta - 1) = FieldBook(Contas - 1).RotSimbPunto(conta)
        FieldBook(Contas - 1).HFontPunto(conta - 1) = FieldBook(Contas - 1).HFontPunto(conta)
        FieldBook(Contas - 1).NomeFontPunto(conta - 1) = FieldBook(Contas - 1).NomeFontPunto(conta)
        FieldBook(Contas - 1).SimboloPunto(conta - 1) = FieldBook(Contas - 1).SimboloPunto(conta)
        FieldBook(Contas - 1).OffsetPunto(conta - 1).x = FieldBook(Contas - 1).OffsetPunto(conta).x
        FieldBook(Contas - 1).OffsetPunto(conta - 1).y = FieldBook(Contas - 1).OffsetPunto(conta).y
        FieldBook(Contas - 1).TempoMisura(conta - 1) = FieldBook(Contas - 1).TempoMisura(conta)
    End Sub
    ''' <summary>
    ''' Reads point Conta of station ContaS (both 1-based) into the ByRef arguments, the reverse of
    ''' SetMemoPunto, including the stored display attributes; either index out of range throws.
    ''' </summary>
    Public Sub LeggePunto(ByVal ContaS As Integer, ByVal Conta As Integer, ByRef NomePunto As String, ByRef HpPunto As Double,
                            ByRef InfoPunto As String, ByRef CodicePunto As String, ByRef LOdiritta As Double,
                            ByRef LOrovescia As Double, ByRef LOmedia As Double, ByRef LOcorretta As Double,
                            ByRef LOcalcolo As Double,
                            ByRef LVdiritta As Double, ByRef LVrovescia As Double, ByRef LVmedia As Double,
                            ByRef LVcorretta As Double, ByRef LVcalcolo As Double,
                            ByRef DTdiritta As Double, ByRef DTrovescia As Double, ByRef DTmedia As Double,
                            ByRef DTcorretta As Double, ByRef DTcalcolo As Double,
                            ByRef DTorizzontale As Double, ByRef Dislivello As Double,
                            ByRef Temperatura As Single, ByRef Pressione As Single,
                            ByRef ECCtrasversale As Single, ByRef ECCorizzontale As Single,
                            ByRef CostantePrisma As Single, ByRef TipoPunto As Short, ByRef Est As Double,
                            ByRef Nord As Double, ByRef Quota As Double, ByRef Latitudine As Double,
                            ByRef Longitudine As Double, ByRef Altitudine As Double, ByRef SchedaPunto As Short,
                            ByRef PhotoPunto As Short, ByRef StratoPunto As Short, ByRef AttivoPunto As Short,
                            ByRef LayerPunto As Short, ByRef ColoreSimbPunto As Short,
                            ByRef ColoreTxtPunto As Short, ByRef DimSimbPunto As Single, ByRef RotSimbPunto As Single,
                            ByRef HFontPunto As Single, ByRef NomeFontPunto As String, ByRef OffDx As Single,
                            ByRef OffDy As Single, ByRef SimboloPunto As Short, ByRef TempoMisura As String)


        NomePunto = VarGlobal.FieldBook(ContaS - 1).NomePunto(Conta - 1)
        HpPunto = VarGlobal.FieldBook(ContaS - 1).HpPunto(Conta - 1)
        InfoPunto = VarGlobal.FieldBook(ContaS - 1).InfoPunto(Conta - 1)
        CodicePunto = VarGlobal.FieldBook(ContaS - 1).CodicePunto(Conta - 1)
        LOdiritta = VarGlobal.FieldBook(ContaS - 1).LOdiritta(Conta - 1)
        LOrovescia = VarGlobal.FieldBook(ContaS - 1).LOrovescia(Conta - 1)
        LOmedia = VarGlobal.FieldBook(ContaS - 1).LOmedia(Conta - 1)
        LOcorretta = VarGlobal.FieldBook(ContaS - 1).LOcorretta(Conta - 1)
        LOcalcolo = VarGlobal.FieldBook(ContaS - 1).LOcalcolo(Conta - 1)
        LVdiritta = VarGlobal.FieldBook(ContaS - 1).LVdiritta(Conta - 1)
        LVrovescia = VarGlobal.FieldBook(ContaS - 1).LVrovescia(Conta - 1)
        LVmedia = VarGlobal.FieldBook(ContaS - 1).LVmedia(Conta - 1)
        LVcorretta = VarGlobal.FieldBook(ContaS - 1).LVcorretta(Conta - 1)
        LVcalcolo = VarGlobal.FieldBook(ContaS - 1).LVcalcolo(Conta - 1)
        DTdiritta = VarGlobal.FieldBook(ContaS - 1).DTdiritta(Conta - 1)
        DTrovescia = VarGlobal.FieldBook(ContaS - 1).DTrovescia(Conta - 1)
        DTmedia = VarGlobal.FieldBook(ContaS - 1).DTmedia(Conta - 1)
        DTcorretta = VarGlobal.FieldBook(ContaS - 1).DTcorretta(Conta - 1)
        DTcalcolo = VarGlobal.FieldBook(ContaS - 1).DTcalcolo(Conta - 1)
        DTorizzontale = VarGlobal.FieldBook(ContaS - 1).DTorizzontale(Conta - 1)
        Dislivello = VarGlobal.FieldBook(ContaS - 1).Dislivello(Conta - 1)
        Temperatura = VarGlobal.FieldBook(ContaS - 1).Temperatura(Conta - 1)
        Pressione = VarGlobal.FieldBook(ContaS - 1).Pressione(Conta - 1)
        ECCtrasversale = VarGlobal.FieldBook(ContaS - 1).ECCtrasversale(Conta - 1)
        ECCorizzontale = VarGlobal.FieldBook(ContaS - 1).ECCorizzontale(Conta - 1)
        CostantePrisma = VarGlobal.FieldBook(ContaS - 1).CostantePrisma(Conta - 1)
        TipoPunto = VarGlobal.FieldBook(ContaS - 1).TipoPunto(Conta - 1)
        Est = VarGlobal.FieldBook(ContaS - 1).CoordinatePunto(Conta - 1).x
        Nord = VarGlobal.FieldBook(ContaS - 1).CoordinatePunto(Conta - 1).y
        Quota = VarGlobal.FieldBook(ContaS - 1).CoordinatePunto(Conta - 1).z
        Latitudine = VarGlobal.FieldBook(ContaS - 1).GeografichePunto(Conta - 1).Lat
        Longitudine = VarGlobal.FieldBook(ContaS - 1).GeografichePunto(Conta - 1).Lon
        Altitudine = VarGlobal.FieldBook(ContaS - 1).GeografichePunto(Conta - 1).Alt
        SchedaPunto = VarGlobal.FieldBook(ContaS - 1).SchedaPunto(Conta - 1)
        PhotoPunto = VarGlobal.FieldBook(ContaS - 1).PhotoPunto(Conta - 1)
        StratoPunto = VarGlobal.FieldBook(ContaS - 1).StratoPunto(Conta - 1)
        AttivoPunto = VarGlobal.FieldBook(ContaS - 1).AttivoPunto(Conta - 1)
        LayerPunto = VarGlobal.FieldBook(ContaS - 1).LayerPunto(Conta - 1)
        ColoreSimbPunto = VarGlobal.FieldBook(ContaS - 1).ColoreSimbPunto(Conta - 1)
        ColoreTxtPunto = VarGlobal.FieldBook(ContaS - 1).ColoreTxtPunto(Conta - 1)
        DimSimbPunto = VarGlobal.FieldBook(ContaS - 1).DimSimbPunto(Conta - 1)
        RotSimbPunto = VarGlobal.FieldBook(ContaS - 1).RotSimbPunto(Conta - 1)
        HFontPunto = VarGlobal.FieldBook(ContaS - 1).HFontPunto(Conta - 1)
        NomeFontPunto = VarGlobal.FieldBook(ContaS - 1).NomeFontPunto(Conta - 1)
        OffDx = VarGlobal.FieldBook(ContaS - 1).OffsetPunto(Conta - 1).x
        OffDy = VarGlobal.FieldBook(ContaS - 1).OffsetPunto(Conta - 1).y
        SimboloPunto = VarGlobal.FieldBook(ContaS - 1).SimboloPunto(Conta - 1)
        TempoMisura = VarGlobal.FieldBook(ContaS - 1).TempoMisura(Conta - 1)
    End Sub

    ''' <summary>
    ''' Reduces one observation to a horizontal distance Distanza and a height difference Dislivello
    ''' according to TipoLibretto, and derives the target height QuotaP. For any TipoLibretto
    ''' outside 1 to 3, Distanza and Dislivello keep the caller's values going into the sphere and
    ''' flat steps.
    ''' </summary>
    Public Sub CalcolaDistanzaOrizzontale(
                            ByVal DTCalcolo As Double,
                            ByVal LVCalcolo As Double, ByVal HStazione As Double, ByVal HPrisma As Double, ByVal QuotaS As Double,
                            ByRef QuotaP As Double, ByRef Distanza As Double, ByRef Dislivello As Double)
        Dim Dc As Double
        ' Type 3: slope distance and zenith angle in gon. A zenith of -1 or a distance of 0 gives
        ' zeros. Otherwise π/200 converts gon to radians: 100 m at 95 gon gives 100·sin = 99.692
        ' horizontal and 100·cos = 7.846 height difference.
        If TipoLibretto = 3 Then
            If LVCalcolo = -1 Then
                Distanza = 0 : Dislivello = 0 : Exit Sub
            ElseIf DTCalcolo = 0 Then
                Distanza = 0 : Dislivello = 0 : Exit Sub
            Else
                Dc = LVCalcolo
                If Dc > -1 Then
                    Distanza = DTCalcolo * Math.Sin(Dc * Math.PI / 200)
                    Dislivello = DTCalcolo * Math.Cos(Dc * Math.PI / 200)
                Else
                    Distanza = 0 : Dislivello = 0
                End If
            End If
        End If

        ' Type 2: the distance is taken as horizontal, and the vertical slot is used directly as
        ' the height difference; the missing-value marker passes through unchanged.
        If TipoLibretto = 2 Then
            Distanza = DTCalcolo
            If LVCalcolo = VarGlobal.ValoreDaScartare Then
                Dislivello = VarGlobal.ValoreDaScartare
            Else
                Dislivello = LVCalcolo
            End If
        End If

        ' Type 1: distance only. The height difference is marked missing, so the height steps
        ' below leave QuotaP as passed in.
        If TipoLibretto = 1 Then
            Distanza = DTCalcolo
            Dislivello = VarGlobal.ValoreDaScartare
            LVCalcolo = VarGlobal.ValoreDaScartare
        End If

        'calcolo orizzontale della distanza
        Dim alfa As Double
        ' alfa is the angle at the sphere centre under the horizontal distance, seen from station
        ' height plus instrument height. It is set whenever either flag is on, which covers the
        ' only branch that reads it.
        If VarGlobal.DistanzaSferica Or VarGlobal.DislivelloSferico Then
            ' OC runs from the sphere centre to the instrument, raised by the height difference.
            ' The horizontal distance is laid perpendicular to it, so OP adds a curvature rise of
            ' about D²/(2R). Example: D = 1000 on a radius of 6,370,000 gives a rise near 0.078.
            ' With no height difference (the missing-value marker) QuotaP is left as passed in.
            Dim OC As Double = RaggioSferaLocale + QuotaS + HStazione + Dislivello
            Dim OP As Double = Math.Sqrt(OC * OC + Distanza * Distanza)
            If Dislivello <> VarGlobal.ValoreDaScartare Then QuotaP = OP - RaggioSferaLocale - HPrisma
            alfa = Math.Atan(Distanza / (RaggioSferaLocale + QuotaS + HStazione))
            If Dislivello <> VarGlobal.ValoreDaScartare Then QuotaP = OP - RaggioSferaLocale - HPrisma
        End If
        ' With spherical heights, the height difference becomes target height minus station
        ' height, so it already includes instrument height, prism height and curvature, and the
        ' flat step at the end is skipped.
        If VarGlobal.DislivelloSferico And Dislivello <> VarGlobal.ValoreDaScartare Then
            Dislivello = QuotaP - QuotaS
        End If
        ' Replaces the horizontal distance with an arc. Example: 1000 m seen from a station plus
        ' instrument height of 100 on a radius of 6,370,000 gives alfa ≈ 1.5698e-4 rad; the arc is
        ' about 999.984 m at sea level and about 1000.000 m with QuotaMediaLavoro at 100.
        If DistanzaSferica And Distanza <> VarGlobal.ValoreDaScartare Then
            If VarGlobal.DistanzaLivelloMare Then
                Distanza = RaggioSferaLocale * alfa
            Else
                Distanza = (RaggioSferaLocale + QuotaMediaLavoro) * alfa
            End If
        End If
        ' Flat height: adds the instrument height and subtracts the prism height, so 7.846 with
        ' 1.5 and 1.8 gives 7.546, added to QuotaS for QuotaP. It also runs when only
        ' DistanzaSferica is set, replacing the QuotaP from the sphere block, and it is skipped if
        ' any input is the missing-value marker.
        If Not VarGlobal.DislivelloSferico And Not Dislivello = VarGlobal.ValoreDaScartare And Not HStazione = VarGlobal.ValoreDaScartare And Not HPrisma = VarGlobal.ValoreDaScartare Then
            Dislivello = Dislivello + HStazione - HPrisma
            QuotaP = QuotaS + Dislivello
        End If
    End Sub
    ''' <summary>
    ''' Runs the full correction chain for one observation: eccentricity on distance and horizontal
    ''' angle, refraction on the zenith, prism constant and atmosphere on the distance, then the
    ''' reduction to horizontal. Each step also reads TipoLibretto, the Considera flags and
    ''' RaggioSferaLocale from module state.
    ''' </summary>
    Public Sub CorreggeTutteMisure(ByVal EccTrasversale As Double, ByVal EccOrizzontale As Double,
                                ByVal Temperatura As Double, ByVal Pressione As Double,
                                ByVal HStazione As Double, ByVal HPrisma As Double,
                                ByVal QuotaStazione As Double, ByRef Quota As Double,
                                ByVal LetturaOMedia As Double, ByRef LoCorretta As Double, ByRef LoCalcolo As Double,
                                ByVal LetturaVMedia As Double, ByRef LvCorretta As Double, ByRef LvCalcolo As Double,
                                ByVal DistanzaMedia As Double, ByRef DtCorretta As Double, ByRef DtCalcolo As Double,
                                ByRef DtOrizzontale As Double, ByRef Dislivello As Double, ByVal CostantePrisma As Single)

        ' The reduction reads DtCalcolo and LvCalcolo as the calls before it left them, so it must
        ' come last. DtCorretta and DtCalcolo are written by both the first and the third call,
        ' and the third call's values are the ones the reduction sees.
        CorreggeEccentricitàAngoloDistanza(EccTrasversale, EccOrizzontale, DistanzaMedia, DtCorretta, DtCalcolo, LetturaOMedia, LoCorretta, LoCalcolo)
        CorrezioneZenitaleRifrazione(LvCorretta, LvCalcolo, LetturaVMedia, DistanzaMedia)
        CorreggeDistanzaCPTempPress(Temperatura, Pressione, DistanzaMedia, DtCorretta, DtCalcolo, CostantePrisma)
        CalcolaDistanzaOrizzontale(DtCalcolo, LvCalcolo, HStazione, HPrisma, QuotaStazione, Quota, DtOrizzontale, Dislivello)

    End Sub
    '###############################################################################################
    Public Sub CorrezioneZenitaleRifrazione(ByRef LvCorretta As Double, ByRef LvCalcolo As Double, ByVal Lvmedia As Double, ByVal Dtmedia As Double)
        ' Applies refraction only for TipoLibretto 3 with ConsideraRifrazione on, a positive
        ' distance and a zenith above -1; otherwise the mean reading passes through. The term
        ' k·D/(2R) is converted to gon: k 0.13, 1000 m and R 6,370,000 give 1.02e-5 rad, about
        ' 0.00065 gon. Both outputs end up equal.
        LvCorretta = Lvmedia
        If TipoLibretto = 3 And ConsideraRifrazione Then
            If Dtmedia > 0 Then
                If Lvmedia > -1 Then LvCorretta = Lvmedia + RifrazioneAtmosferica * Dtmedia / (2 * RaggioSferaLocale) * 200 / Math.PI
            End If
        End If
        LvCalcolo = LvCorretta
    End Sub
    '###############################################################################################
    Public Sub CorreggeEccentricitàAngoloDistanza(ByVal EccTrasversale As Double, ByVal EccOrizzontale As Double, ByVal DtMedia As Double, ByRef DtCorretta As Double, ByRef DTCalcolo As Double, ByVal LoMedia As Double, ByRef LoCorretta As Double, ByRef LoCalcolo As Double)
        ' Adds the horizontal eccentricity to the distance, then shifts the horizontal angle by
        ' the angle the transverse eccentricity subtends at that distance, in gon. Example: 0.05 m
        ' at 100 m gives atan(0.0005), about 0.0318 gon. For a reading at or below -1, LoCorretta
        ' and LoCalcolo keep the caller's values.
        DtCorretta = DtMedia + EccOrizzontale
        DTCalcolo = DtCorretta
        If LoMedia > -1 Then
            LoCorretta = LoMedia
            ' The zero-distance guard avoids a division by zero, which would make atan return π/2
            ' and add 100 gon.
            If DTCalcolo <> 0 Then
                LoCorretta = LoCorretta + Math.Atan(EccTrasversale / DTCalcolo) * 200 / Math.PI
                ' Wraps the angle back into range; a result of exactly 400 is left as it is.
                If LoCorretta < 0 Then
                    LoCorretta = LoCorretta + 400
                ElseIf LoCorretta > 400 Then
                    LoCorretta = LoCorretta - 400
                End If
            End If
            LoCalcolo = LoCorretta
        End If
    End Sub
    '###############################################################################################
    Public Sub CorreggeDistanzaCPTempPress(ByVal Temperatura As Double, ByVal Pressione As Double, ByVal DtMedia As Double, ByRef DtCorretta As Double, ByRef DtCalcolo As Double, ByVal CostantePrisma As Single)
        ' Adds the prism constant, then, unless ConsideraTempPress is off or the readings are
        ' exactly 20 and 760, scales by 1 + Sf, where Sf = (275 − 106·P/(273 + T))·10⁻⁶. Example:
        ' 30 and 740 give 16.12 ppm, so 1000 m grows by about 0.0161 m; 20 and 760 would give only
        ' about 0.05 ppm.
        DtCorretta = DtMedia + CostantePrisma
        'Richiede che la temperatura sia in decimali in unità "GRADI"
        If Not (Temperatura = 20 And Pressione = 760) AndAlso ConsideraTempPress Then
            Dim appTemp As Double = Temperatura, appPres As Double = Pressione
            Dim Sf As Double
            Select Case UnitàTemperatura
                Case 1 : appTemp = (appTemp - 32) / 1.8
            End Select
            Sf = (275 - 106 * appPres / (273 + appTemp)) / 1000000
            If DtCorretta <> 0 Then
                DtCorretta = DtCorretta * (1 + Sf)
            End If
        End If
        DtCalcolo = DtCorretta
    End Sub
    '###############################################################################################
    Public Sub CalcolaSferaLocale()
        ' Sets RaggioSferaLocale from the ellipsoid at LatitudineApprossimata. With f = 1/Flat, e²
        ' = f(2 − f), and the radius is AsseMaggiore·√(1 − e²/(1 − e²·sin²φ)). With the defaults
        ' (297, 6,378,388 and 45°), e² ≈ 0.0067227 and the radius is about 6,356,840. Flat 0
        ' returns AsseMaggiore before the division by Flat.
        If Flat = 0 Then RaggioSferaLocale = AsseMaggiore : Exit Sub
        Dim Ellissoide As Double, APPO As Double, r As Double, E2 As Double
        Ellissoide = 1 / Flat
        APPO = Ellissoide * (2 - Ellissoide)
        r = Math.Sin(LatitudineApprossimata * Math.PI / 180)
        E2 = r * r
        RaggioSferaLocale = AsseMaggiore * Math.Sqrt(1 - (APPO / (1 - APPO * E2)))
    End Sub
    ''' <summary>
    ''' Formats MyValue with the Format pattern MyDecimal and turns every comma into a period, so
    ''' the decimal separator is a period under any culture, grouping commas included. A nonzero
    ''' Campo pads on the right with spaces to at least that width and never truncates: 3.14159 with
    ''' "0.000" and 8 gives "3.142" plus three spaces.
    ''' </summary>
    Public Function MyOutFormat(ByVal MyValue As Object, ByVal MyDecimal As String, Optional ByVal Campo As Integer = 0) As String
        MyOutFormat = Format(MyValue, MyDecimal).Replace(",", ".")
        If Campo <> 0 Then
            If MyOutFormat.Length < Campo Then MyOutFormat = MyOutFormat & Space(Campo - MyOutFormat.Length)
        End If

    End Function

    ''' <summary>
    ''' Splits a name into the text before its first run of digits, that run as a number, and
    ''' everything after it. "S10B2" gives "S", 10 and "B2": once digits have begun, the first
    ''' non-digit ends the scan and the rest goes right, later digits included. An empty name
    ''' returns at once and leaves the outputs untouched; a name without digits goes wholly left
    ''' with 0.
    ''' </summary>
    Public Sub AnalisiNome(ByVal Nome As String, ByRef ParteSinistra As String, ByRef ParteDestra As String, ByRef ParteNumerica As Long)
        If Nome = "" Then Exit Sub
        ParteDestra = ""
        ParteSinistra = ""
        Dim kck As Byte
        Dim ck As String
        Dim ParteNumeric As String = ""
        Dim FlagFineNumerica As Boolean = False
        For I = 1 To Len(Nome)
            ck = Mid$(Nome, I, 1)
            ' 48 to 57 are the character codes of '0' to '9'.
            kck = Asc(ck)
            If kck < 48 Or kck > 57 Then
                If FlagFineNumerica Then
                    ParteDestra = Mid$(Nome, I)
                    Exit For
                Else
                    ParteSinistra = ParteSinistra + ck
                End If
            Else
                FlagFineNumerica = True
                ParteNumeric = ParteNumeric + ck
            End If
        Next I
        ' A digit run too long for a Long overflows when Val's Double is converted; the exception
        ' is caught and 0 is returned.
        Try
            ParteNumerica = Val(ParteNumeric)
        Catch ex As Exception
            ParteNumerica = 0
        End Try
    End Sub
End Module
