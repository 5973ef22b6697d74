Imports System.IO

''' <summary>
''' All grid state lives in shared fields, so only one planimetric grid and one height grid are
''' loaded at a time, and reading a header replaces the previous grid for every caller.
''' </summary>
Public Class Grids

    'Campi Grigliato plano-altimetrico EST-NORD
    Public Shared PosizioneInGeoEstNord As Integer = -1
    Public Shared NordMinGrigliato, EstMinGrigliato As Double
    Public Shared NordMaxGrigliato, EstMaxGrigliato As Double
    Public Shared GrigliatoDEst, GrigliatoDNord As Double
    ''' <summary>
    ''' Lower-left corner of the cell whose 16 nodes are in AxGrigliato and AyGrigliato. It is
    ''' meaningful only while PosizioneInGeoEstNord is 0; -1 means no cell is cached.
    ''' </summary>
    Public Shared EstMinimoCasella, NordMinimoCasella As Double
    Public Shared FileGrigliatoEstNord As String
    ''' <summary>
    ''' Set to 30 or 70 from the grid file name. It selects the Helmert parameters, and any other
    ''' value leaves them zero, which makes both transformations the identity.
    ''' </summary>
    Public Shared Stereo As Integer
    'campi Grigliato unicamente altimetrico
    Public Shared PosizioneInGeoQuota As Integer = -1
    Public Shared FileGrigliatoQuota As String
    Public Shared LonMinGrigliato As Double = 0, LatMinGrigliato As Double = 0
    Public Shared LonMaxGrigliato As Double = 0, LatMaxGrigliato As Double = 0
    Public Shared GrigliatoDLat, GrigliatoDLon As Double
    ''' <summary>
    ''' Lower-left corner of the cell cached in AqGrigliato, valid only while PosizioneInGeoQuota is
    ''' 0.
    ''' </summary>
    Public Shared LonMinimoCasella, LatMinimoCasella As Double

    'Vettori contenenti i valori della correzione di ellissoide e quota associati alle sedici celle che individuano la casella in cui si vuole interpolare la quota ellissoidica
    Public Shared AxGrigliato(15) As Double
    Public Shared AyGrigliato(15) As Double
    Public Shared AqGrigliato(15) As Double


    'Classe per la gestione dei file grigliati del software


    ' INIZIO GESTIONE FILE GRIGLIATI

    Public Shared Function InterpolazioneCubicaQuota(ByVal Latitudine As Double, ByVal Longitudine As Double, ByVal Altitudine As Double, ByRef Quota As Double)
        'Funzione che interpola il ValoreQuota associato al punto di coordinate geografiche (Latitudine, Longitudine)
        'Campi Consentiti
        Dim i As Integer
        Dim NumRigaPtCorrC As Integer
        Dim NumColPtCorrC As Integer
        Dim Fx As FileStream

        Dim dLon As Double
        Dim dLat As Double
        Dim FD() As Double
        Dim Val As Double

        ' Rejects points within one spacing of any edge. The stencil needs one node below and left
        ' of the cell and two above and right, and this margin keeps every read inside the grid.
        ' On rejection Quota is left unchanged.
        If Longitudine <= LonMinGrigliato + GrigliatoDLon Or Longitudine >= LonMaxGrigliato - GrigliatoDLon Or Latitudine <= LatMinGrigliato + GrigliatoDLat Or Latitudine >= LatMaxGrigliato - GrigliatoDLat Then
            Return (False)
        End If

        ' VERIFICA SE IL PUNTO DI CUI SI VUOLE INTERPOLARE SUDDETTO E' CONTENUTO NELLA STESSA CASELLA DI QUELLO PRECEDENTE
        If PosizioneInGeoQuota > -1 Then
            Dim bCasella As Boolean = False
            ' Bounds are inclusive, so a point on the cell's upper or right edge reuses the cached
            ' cell with dLat or dLon equal to 1.
            If (Latitudine >= LatMinimoCasella And Latitudine <= LatMinimoCasella + GrigliatoDLat And Longitudine >= LonMinimoCasella And Longitudine <= LonMinimoCasella + GrigliatoDLon) Then bCasella = True
            If bCasella = False Then
                ' SE IL PUNTO NON E' CONTENUTO SETTA LA POSIZIONE A -1 IN MODO DA RILEGGERE LA CASELLA
                PosizioneInGeoQuota = -1
            End If
        End If
        If PosizioneInGeoQuota = -1 Then
            ' MEMORIZZA IL VETTORE DELLE QUOTE SALVANDO GLI ELEMENTI RELATIVI AI NODI DELLA CASELLA CONSIDERATA
            NumColPtCorrC = Int(Math.Abs(Int((Longitudine - LonMinGrigliato) / GrigliatoDLon)))
            NumRigaPtCorrC = Int(Math.Abs(Int((Latitudine - LatMinGrigliato) / GrigliatoDLat)))
            LonMinimoCasella = LonMinGrigliato + (NumColPtCorrC * GrigliatoDLon)
            LatMinimoCasella = LatMinGrigliato + (NumRigaPtCorrC * GrigliatoDLat)
            ' Assigning a Double to an Integer rounds to nearest, so a small float error in the
            ' extents still gives the full count. For example, min 6, max 19 and spacing 0.5 give
            ' 27 columns.
            Dim NumColTotali As Integer = (LonMaxGrigliato - LonMinGrigliato) / GrigliatoDLon + 1

            Dim vPQuota(15) As Integer
            ' 1-based record number of the lower-left corner node. For example, row 3, column 4
            ' and 10 columns give 3*10+4+1 = 35.
            vPQuota(5) = NumRigaPtCorrC * NumColTotali + NumColPtCorrC + 1
            vPQuota(0) = vPQuota(5) - NumColTotali - 1
            vPQuota(1) = vPQuota(0) + 1
            vPQuota(2) = vPQuota(0) + 2
            vPQuota(3) = vPQuota(0) + 3
            vPQuota(4) = vPQuota(5) - 1
            vPQuota(6) = vPQuota(5) + 1
            vPQuota(7) = vPQuota(5) + 2
            vPQuota(8) = vPQuota(5) + NumColTotali - 1
            vPQuota(9) = vPQuota(8) + 1
            vPQuota(10) = vPQuota(8) + 2
            vPQuota(11) = vPQuota(8) + 3
            vPQuota(12) = vPQuota(5) + NumColTotali * 2 - 1
            vPQuota(13) = vPQuota(12) + 1
            vPQuota(14) = vPQuota(12) + 2
            vPQuota(15) = vPQuota(12) + 3
            ' *****************LETTURA NODI CASELLA*********************************

            Fx = New FileStream(FileGrigliatoQuota, FileMode.Open)
            Dim reader1 As New BinaryReader(Fx)

            Dim bErrore_binario = False

            Try

                For i = 0 To 15
                    ' Skips the 48-byte header (six doubles); each node takes 8 bytes. Record 35
                    ' starts at 35*8-8+48 = 320.
                    Fx.Position = vPQuota(i) * 8 - 8 + 8 * 6
                    AqGrigliato(i) = reader1.ReadDouble
                    ' 999 marks a node without data. A single such node fails the whole point.
                    If AqGrigliato(i) = 999 Then bErrore_binario = True
                Next
            Catch ex As Exception
                bErrore_binario = True
            End Try
            Fx.Close()
            reader1.Close()
            If bErrore_binario = True Then
                Return (False)
            Else
                ' The cache is marked valid only after all 16 nodes are read. On failure it stays
                ' -1, so the next call reads the cell again.
                PosizioneInGeoQuota = 0
            End If

        End If

        'Calcolo di dLon e dLat
        dLon = (Longitudine - LonMinimoCasella) / GrigliatoDLon
        dLat = (Latitudine - LatMinimoCasella) / GrigliatoDLat

        ReDim FD(15)
        FD(0) = 1
        FD(1) = dLon
        FD(2) = dLon * dLon
        FD(3) = dLon * dLon * dLon
        FD(4) = dLat
        FD(5) = dLon * dLat
        FD(6) = dLon * dLon * dLat
        FD(7) = dLon * dLon * dLon * dLat
        FD(8) = dLat * dLat
        FD(9) = dLon * dLat * dLat
        FD(10) = dLon * dLon * dLat * dLat
        FD(11) = dLon * dLon * dLon * dLat * dLat
        FD(12) = dLat * dLat * dLat
        FD(13) = dLon * dLat * dLat * dLat
        FD(14) = dLon * dLon * dLat * dLat * dLat
        FD(15) = dLon * dLon * dLon * dLat * dLat * dLat

        Quota = Altitudine
        Val = 0
        DInterpolazione(Val, AqGrigliato, FD)
        ' The interpolated grid value is subtracted from the input height.
        Quota = Altitudine - Val

        Return (True)

    End Function


    Public Shared Function Helmert(ByRef Est As Double, ByRef Nord As Double)

        'Funzione che calcola l'Helmert diretto nel sistema Gauss-Boaga
        Dim SPT As Double
        Dim SPN As Double
        Dim ST As Double
        Dim SR As Double
        Dim SF As Double
        Dim Est1 As Double
        Dim Nord1 As Double
        'Campi consentiti 
        If Stereo = 70 Then
            SPT = 119.7358
            SPN = 31.8051
            SR = 0.11559991
            SF = -0.22739706
        End If
        If Stereo = 30 Then
            SPT = -32701.361
            SPN = 13962.1632
            SR = 13.97707176
            SF = -1006.26886396
        End If


        ' SR is in parts per million; 0.11559991 gives a scale of 1.00000011559991.
        ST = 1 + SR * 0.000001
        ' Arcseconds to radians (648000 arcseconds = pi radians). For example, -0.22739706" is
        ' about -1.1025e-6 rad.
        SF = SF * Math.PI / 648000

        ' Both results are computed from the original Est and Nord before either is overwritten;
        ' assigning Est first would corrupt Nord1.
        Est1 = Est * ST * Math.Cos(SF) - Nord * ST * Math.Sin(SF) + SPT
        Nord1 = Nord * ST * Math.Cos(SF) + Est * ST * Math.Sin(SF) + SPN

        Est = Est1
        Nord = Nord1
        Return (True)

    End Function

    Public Shared Function HelmertInv(ByRef Est As Double, ByRef Nord As Double)

        'Funzione che effettua l'Helmert inverso nel sistema Gauss-Boaga
        ' *** Attenzione: in Stereo per ROMA300 si ha che PIU' il diretto porta a ROMA40, 
        ' a MENO della minima si ritorni a ROMA300, pertanto i segni dei valori ST, SPT, SPN, SF vanno invertiti

        Dim SPT As Double
        Dim SPN As Double
        Dim ST As Double
        Dim SR As Double
        Dim SF As Double
        Dim Est1 As Double
        Dim Nord1 As Double

        'Campi consentiti 
        If Stereo = 70 Then
            SPT = -119.7358
            SPN = -31.8051
            SR = -0.11559991
            SF = 0.22739706
        End If
        If Stereo = 30 Then
            SPT = 32701.361
            SPN = -13962.1632
            SR = -13.97707176
            SF = 1006.26886396
        End If


        ' Helmert with every parameter's sign flipped, the shift taken off before the rotation,
        ' so any parameter change must be mirrored in both functions.
        ST = 1 + SR * 0.000001
        SF = SF * Math.PI / 648000

        Est1 = (Est + SPT) * ST * Math.Cos(SF) - (Nord + SPN) * ST * Math.Sin(SF)
        Nord1 = (Nord + SPN) * ST * Math.Cos(SF) + (Est + SPT) * ST * Math.Sin(SF)

        Est = Est1
        Nord = Nord1
        Return (True)

    End Function

    ''' <summary>
    ''' Returns False, leaving DEst and DNord unchanged, for points outside the usable area or when
    ''' a stencil node is missing or unreadable.
    ''' </summary>
    Public Shared Function InterpolazioneCubicaEstNord(ByVal Est As Double, ByVal Nord As Double, ByRef DEst As Double, ByRef DNord As Double) As Boolean
        'Funzione che interpola la correzione di ellissoide definita in DEst e DNord associati al punto di coordinate piane Est, Nord

        Dim i As Integer
        Dim NumRigaPtCorrC As Integer
        Dim NumColPtCorrC As Integer
        Dim Fx As FileStream

        Dim uEst As Double
        Dim vNord As Double

        Dim FD() As Double

        ' Controllo appurato per singoli estremi in quanto, posto che il grigliato sia leggermente ruotato (eventuale rotazione fatta su N, non ancora effettuata dall'IGM),
        'le coordinate non sono sempre NnEmin, NnEmax, EnEmin, EnEmax

        If Est <= EstMinGrigliato + GrigliatoDEst Or Est >= EstMaxGrigliato - GrigliatoDEst Or Nord <= NordMinGrigliato + GrigliatoDNord Or Nord >= NordMaxGrigliato - GrigliatoDNord Then
            Return (False)
        End If

        ' VERIFICA SE IL PUNTO DI CUI SI VUOLE INTERPOLARE SUDDETTO E' CONTENUTO NELLA STESSA CASELLA DI QUELLO PRECEDENTE

        If PosizioneInGeoEstNord > -1 Then
            Dim bCasella As Boolean = False
            If (Nord >= NordMinimoCasella And Nord <= NordMinimoCasella + GrigliatoDNord And Est >= EstMinimoCasella And Est <= EstMinimoCasella + GrigliatoDEst) Then bCasella = True
            If bCasella = False Then
                ' SE IL PUNTO NON E' CONTENUTO SETTA LA POSIZIONE A -1 IN MODO DA RILEGGERE LA CASELLA
                PosizioneInGeoEstNord = -1
            End If
        End If
        If PosizioneInGeoEstNord = -1 Then
            ' MEMORIZZA I VETTORI CONTENENTI I VALORI DI DELTA DEST E DNORD SALVANDO GLI ELEMENTI RELATIVI AI NODI DELLA CASELLA CONSIDERATA
            NumColPtCorrC = Int(Math.Abs(Int((Est - EstMinGrigliato) / GrigliatoDEst)))
            NumRigaPtCorrC = Int(Math.Abs(Int((Nord - NordMinGrigliato) / GrigliatoDNord)))
            EstMinimoCasella = EstMinGrigliato + (NumColPtCorrC * GrigliatoDEst)
            NordMinimoCasella = NordMinGrigliato + (NumRigaPtCorrC * GrigliatoDNord)
            Dim NumColTotali As Integer = (EstMaxGrigliato - EstMinGrigliato) / GrigliatoDEst + 1

            Dim vPGeo(15) As Integer
            vPGeo(5) = NumRigaPtCorrC * NumColTotali + NumColPtCorrC + 1
            vPGeo(0) = vPGeo(5) - NumColTotali - 1
            vPGeo(1) = vPGeo(0) + 1
            vPGeo(2) = vPGeo(0) + 2
            vPGeo(3) = vPGeo(0) + 3
            vPGeo(4) = vPGeo(5) - 1
            vPGeo(6) = vPGeo(5) + 1
            vPGeo(7) = vPGeo(5) + 2
            vPGeo(8) = vPGeo(5) + NumColTotali - 1
            vPGeo(9) = vPGeo(8) + 1
            vPGeo(10) = vPGeo(8) + 2
            vPGeo(11) = vPGeo(8) + 3
            vPGeo(12) = vPGeo(5) + NumColTotali * 2 - 1
            vPGeo(13) = vPGeo(12) + 1
            vPGeo(14) = vPGeo(12) + 2
            vPGeo(15) = vPGeo(12) + 3
            ' *****************LETTURA NODI CASELLA*********************************

            Fx = New FileStream(FileGrigliatoEstNord, FileMode.Open)
            Dim reader1 As New BinaryReader(Fx)
            Dim bErrore_binario As Boolean = False
            Try
                For i = 0 To 15
                    ' Each node takes 16 bytes, the Est correction followed by the Nord
                    ' correction, after the 48-byte header. Record 35 starts at 35*16-16+48 = 592.
                    Fx.Position = vPGeo(i) * 16 - 16 + 8 * 6
                    AxGrigliato(i) = reader1.ReadDouble
                    If AxGrigliato(i) = 999 Then bErrore_binario = True
                    AyGrigliato(i) = reader1.ReadDouble
                    If AyGrigliato(i) = 999 Then bErrore_binario = True
                Next
            Catch ex As Exception
                bErrore_binario = True
            End Try
            Fx.Close()
            reader1.Close()
            If bErrore_binario = True Then
                Return (False)
            Else
                ' Marked valid only when all 32 values were read without a 999 marker.
                PosizioneInGeoEstNord = 0
            End If
        End If

        'Calcolo di uEst e vNord
        uEst = (Est - EstMinimoCasella) / GrigliatoDEst
        vNord = (Nord - NordMinimoCasella) / GrigliatoDNord

        ReDim FD(15)
        FD(0) = 1
        FD(1) = uEst
        FD(2) = uEst * uEst
        FD(3) = uEst * uEst * uEst
        FD(4) = vNord
        FD(5) = uEst * vNord
        FD(6) = uEst * uEst * vNord
        FD(7) = uEst * uEst * uEst * vNord
        FD(8) = vNord * vNord
        FD(9) = uEst * vNord * vNord
        FD(10) = uEst * uEst * vNord * vNord
        FD(11) = uEst * uEst * uEst * vNord * vNord
        FD(12) = vNord * vNord * vNord
        FD(13) = uEst * vNord * vNord * vNord
        FD(14) = uEst * uEst * vNord * vNord * vNord
        FD(15) = uEst * uEst * uEst * vNord * vNord * vNord
        DEst = 0
        DNord = 0
        DInterpolazione(DEst, AxGrigliato, FD)
        DInterpolazione(DNord, AyGrigliato, FD)

        Return (True)
    End Function

    ''' <summary>
    ''' Bicubic Hermite interpolation on one cell from the 4x4 stencil az. ff must hold the 16
    ''' monomials in FD order. At u = v = 0 only ff(0) is nonzero, so Value equals az(5), the
    ''' lower-left node.
    ''' </summary>
    Public Shared Sub DInterpolazione(ByRef Value As Double, ByVal az() As Double, ByVal ff() As Double)
        'Procedura che risolve un sistema del sedicesimo ordine F(u,v), con 0 < u < 1, 0 < v < 1        
        'Campi consentiti
        Dim i As Integer
        Dim F(15) As Double
        ' F(0..3): values at the four cell corners, nodes 5, 6, 9 and 10.
        F(0) = az(5)
        F(1) = az(6)
        F(2) = az(9)
        F(3) = az(10)
        ' F(4..7): slopes along the columns at the corners, from three-node one-sided differences,
        ' in units of one grid spacing.
        F(4) = (-az(7) + 4 * az(6) - 3 * az(5)) / 2.0#
        F(5) = (3 * az(6) - 4 * az(5) + az(4)) / 2.0#
        F(6) = (-az(11) + 4 * az(10) - 3 * az(9)) / 2.0#
        F(7) = (3 * az(10) - 4 * az(9) + az(8)) / 2.0#
        ' F(8..11): slopes along the rows at the corners, built the same way from nodes one and
        ' two rows away.
        F(8) = (-az(13) + 4 * az(9) - 3 * az(5)) / 2.0#
        F(9) = (-az(14) + 4 * az(10) - 3 * az(6)) / 2.0#
        F(10) = (3 * az(9) - 4 * az(5) + az(1)) / 2.0#
        F(11) = (3 * az(10) - 4 * az(6) + az(2)) / 2.0#
        ' F(12..15): cross derivatives at the corners, from central differences over the diagonal
        ' neighbours.
        F(12) = (az(0) + az(10) - (az(2) + az(8))) / 4.0#
        F(13) = (az(1) + az(11) - (az(3) + az(9))) / 4.0#
        F(14) = (az(4) + az(14) - (az(6) + az(12))) / 4.0#
        F(15) = (az(5) + az(15) - (az(7) + az(13))) / 4.0#

        ' A(i+4j) is the coefficient of u^i*v^j. These are the Hermite combinations of the corner
        ' values and slopes, so the surface matches neighbouring cells at shared nodes.
        Dim A(0 To 15) As Double
        A(0) = F(0)
        A(1) = F(4)
        A(2) = -3 * F(0) + 3 * F(1) - 2 * F(4) - F(5)
        A(3) = 2 * F(0) - 2 * F(1) + F(4) + F(5)
        A(4) = F(8)
        A(5) = F(12)
        A(6) = -3 * F(8) + 3 * F(9) - 2 * F(12) - F(13)
        A(7) = 2 * F(8) - 2 * F(9) + F(12) + F(13)
        A(8) = -3 * F(0) + 3 * F(2) - 2 * F(8) - F(10)
        A(9) = -3 * F(4) + 3 * F(6) - 2 * F(12) - F(14)
        A(10) = 9 * F(0) - 9 * F(1) - 9 * F(2) + 9 * F(3) + 6 * F(4) + 3 * F(5) - 6 * F(6) - 3 * F(7) + 6 * F(8) - 6 * F(9) + 3 * F(10) - 3 * F(11) + 4 * F(12) + 2 * F(13) + 2 * F(14) + F(15)
        A(11) = -6 * F(0) + 6 * F(1) + 6 * F(2) - 6 * F(3) - 3 * F(4) - 3 * F(5) + 3 * F(6) + 3 * F(7) - 4 * F(8) + 4 * F(9) - 2 * F(10) + 2 * F(11) - 2 * F(12) - 2 * F(13) - F(14) - F(15)
        A(12) = 2 * F(0) - 2 * F(2) + F(8) + F(10)
        A(13) = 2 * F(4) - 2 * F(6) + F(12) + F(14)
        A(14) = -6 * F(0) + 6 * F(1) + 6 * F(2) - 6 * F(3) - 4 * F(4) - 2 * F(5) + 4 * F(6) + 2 * F(7) - 3 * F(8) + 3 * F(9) - 3 * F(10) + 3 * F(11) - 2 * F(12) - F(13) - 2 * F(14) - F(15)
        A(15) = 4 * F(0) - 4 * F(1) - 4 * F(2) + 4 * F(3) + 2 * F(4) + 2 * F(5) - 2 * F(6) - 2 * F(7) + 2 * F(8) - 2 * F(9) + 2 * F(10) - 2 * F(11) + F(12) + F(13) + F(14) + F(15)

        'Calcolo del valore di F nel punto
        Value = 0
        For i = 0 To 15
            Value = Value + A(i) * ff(i)
        Next
    End Sub

    ''' <summary>
    ''' Stereo is set from the file name before the open is attempted, so it changes even when this
    ''' returns False.
    ''' </summary>
    Public Shared Function LeggeTestaBinarioEstNord(ByVal FileP As String, ByRef EstMinG As Double, ByRef EstMaxG As Double, ByRef NordMinG As Double, ByRef NordMaxG As Double)

        '-----------------------------------------------------------------------
        ' Funzione che legge da un file binario di transito la prima parte
        ' della testa ed in particolare Est-Nord min del reticolo
        ' con intervento per gestire IOERRORS
        ' Output
        ' Valore di Ritorno: True se tutto Ok, False se il file non si apre
        '-----------------------------------------------------------------------
        Dim File_F As FileStream = Nothing
        Dim Reader_F As BinaryReader = Nothing

        Stereo = 70
        If (InStr(LCase(FileP), "stereo30") > 0) Then Stereo = 30

        'APERTURA DEL FILE
        Dim b As Boolean
        Try
            ' LEGGE IL FILE BINARIO
            Dim encoding As System.Text.Encoding = System.Text.Encoding.[Default]
            File_F = New FileStream(FileP, FileMode.Open)
            Reader_F = New BinaryReader(File_F, encoding)
            b = True
        Catch ex As Exception
            b = False
        End Try
        If b = True Then ' FILE ESISTE

            ' The header holds six doubles, 48 bytes in all: Est min, Est max, Nord min, Nord max,
            ' Est spacing, Nord spacing. The node readers skip exactly this size.
            EstMinGrigliato = Reader_F.ReadDouble
            EstMaxGrigliato = Reader_F.ReadDouble
            NordMinGrigliato = Reader_F.ReadDouble
            NordMaxGrigliato = Reader_F.ReadDouble
            EstMinG = EstMinGrigliato
            EstMaxG = EstMaxGrigliato
            NordMinG = NordMinGrigliato
            NordMaxG = NordMaxGrigliato
            GrigliatoDEst = Reader_F.ReadDouble
            GrigliatoDNord = Reader_F.ReadDouble
            FileGrigliatoEstNord = FileP
            ' Drops the cached cell so the next interpolation reads nodes from the new file.
            PosizioneInGeoEstNord = -1

        Else  ' FILE NON ESISTE

            ' If the file cannot be opened, the previous grid extents and file name stay in
            ' effect.
            Return (False)

        End If

        Try
            File_F.Close()
            Reader_F.Close()
        Catch ex As Exception
        End Try

        Return (True)

    End Function

    Public Shared Function LeggeTestaBinarioQuota(ByVal FilePq As String) As Boolean

        '-----------------------------------------------------------------------
        ' Funzione che legge da un file binario di transito la prima parte
        ' della testa ed in particolare Lon-Lat min del reticolo
        ' con intervento per gestire IOERRORS
        ' Output
        ' Valore di Ritorno: True se tutto Ok, False se il file non si apre
        '-----------------------------------------------------------------------
        Dim File_F As FileStream = Nothing
        Dim Reader_F As BinaryReader = Nothing
        'APERTURA DEL FILE
        Dim bTrovato As Boolean

        Try
            ' LEGGE IL FILE BINARIO
            Dim encoding As System.Text.Encoding = System.Text.Encoding.[Default]
            File_F = New FileStream(FilePq, FileMode.Open)
            Reader_F = New BinaryReader(File_F, encoding)
            bTrovato = True
        Catch ex As Exception
            bTrovato = False
        End Try
        If bTrovato = True Then ' FILE ESISTE

            ' Same 48-byte layout as the Est-Nord header, with longitude before latitude.
            LonMinGrigliato = Reader_F.ReadDouble
            LonMaxGrigliato = Reader_F.ReadDouble
            LatMinGrigliato = Reader_F.ReadDouble
            LatMaxGrigliato = Reader_F.ReadDouble
            GrigliatoDLon = Reader_F.ReadDouble
            GrigliatoDLat = Reader_F.ReadDouble
            FileGrigliatoQuota = FilePq
            ' Drops the cached cell so the next interpolation reads nodes from the new file.
            PosizioneInGeoQuota = -1
        Else  ' FILE NON ESISTE

            Return (False)

        End If

        Try
            File_F.Close()
            Reader_F.Close()
        Catch ex As Exception
        End Try

        Return (True)

    End Function

End Class
