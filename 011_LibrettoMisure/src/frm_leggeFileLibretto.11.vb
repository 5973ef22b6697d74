' Turns each parsed field-book record into stored stations and points, and writes a table report
' as a stream of command lines. ComponeElementoLibretto is the main path. When
' TrasferisceInLibretto is set, it opens stations and pairs each shot with an earlier
' opposite-face shot of the same point. It then averages the pair, flags out-of-tolerance pairs
' through IncreContaf and stores the result with SetMemoPunto; otherwise it only collects named
' coordinates into CoordP. ComponeElementoLibrettoLettura stores stations and points the same way
' but does no pairing or reporting. The report writers share myStream and RigheTab, and
' FormaFileTabella joins the two part files into reportlib.prt.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.IO
Imports AppShared

Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form
    ' Dichiarazioni aggiunte: 


    Public Sub ComponeElementoLibrettoLettura(ByVal FaiPunto As Boolean, ByVal FaiStazione As Boolean, ByVal Est As Double, ByVal Nord As Double, ByVal quota As Double, ByRef Righe As Integer, ByRef Stazio As String)
        ' Stores one record without face pairing, averaging or report output. The record's name,
        ' heights and readings come from form fields (PuntoLibretto, Hstaz, Hprisma,
        ' LetturaOrizzontale and the rest), which the caller must fill in before each call.
        If FaiPunto = True Then
            If FaiStazione = True Then
                NumeroOrdine = 0
                ' InStr and Mid are 1-based, so a name such as "ST1(2)" gives p = 4 and
                ' Mid(...,1,3) keeps "ST1". A name without "(" stays unchanged.
                Dim p As Integer = InStr(PuntoLibretto, "(")
                If p > 0 Then
                    PuntoLibretto = Mid(PuntoLibretto, 1, p - 1)
                End If
                ' NumeroOrdine becomes the count of stations already in the combo with the same
                ' name. For example, with "S1","S2","S1" present, a new "S1" gets 2. IncreContaf
                ' later copies this value into each out-of-tolerance record.
                For r = 1 To cmb_stazioni.Items.Count
                    If PuntoLibretto = cmb_stazioni.Items(r - 1) Then
                        NumeroOrdine = NumeroOrdine + 1
                    End If
                Next
                cmb_stazioni.Items.Add((PuntoLibretto))
                ' ContaStazioni is 1-based here and is passed as the station index to
                ' SetMemoStazione.
                ContaStazioni = ContaStazioni + 1 'Incrementa i punti stazione
                NomeStazione = PuntoLibretto 'Assegna il nome alla variabile stazione
                SetMemoStazione(True, ContaStazioni, PuntoLibretto, Hstaz, Info, CodiceStazione, TipoStazione, EstStaz, NordStaz, QuotaStaz, Latitudine, Longitudine, Altitudine, AttivoStazione, 0, 0, 0)
                Info = ""       'Azzera la memoria delle info
                ' Point numbering restarts for every station, so ContaPunti is the index of the
                ' last point in the current station.
                ContaPunti = 0   'Azzera la memoria del numero dei punti battuti
                ' LunghezzaCampo only grows; it keeps the length of the longest station or point
                ' name seen so far.
                If Len(PuntoLibretto) > LunghezzaCampo Then LunghezzaCampo = Len(PuntoLibretto)
                QuotaStazione = QuotaStaz
                LabelMessaggio.Text = MsgLoader.GetMsg(40077) & " " & NomeStazione
                ' Lets the form repaint the progress label while a long file is being read in a
                ' loop.
                Application.DoEvents()
            Else
                ' Points read before any station has been opened are dropped.
                If NomeStazione <> "" Then 'Fa i punti 
                    If Len(PuntoLibretto) > LunghezzaCampo Then LunghezzaCampo = Len(PuntoLibretto)
                    ContaPunti += 1
                    ' The -1 arguments mark the second-face readings and the derived values as
                    ' absent.
                    SetMemoPunto(True, ContaStazioni, ContaPunti, PuntoLibretto, Hprisma, Info, CodicePunto, LetturaOrizzontale, -1, LetturaOmedia, -1, -1, LetturaVerticale, -1, LetturaVmedia, -1, -1, DistanzaInclinata, -1, DistanzaMedia, -1, -1, DtOrizzontale, Dislivello, Temperatura, Pressione, EccTrasversale, EccOrizzontale, CostantePrisma, TipoPunto, Est, Nord, quota, Latitudine, Longitudine, Altitudine, SchedaPunto, PhotoPunto, StratoPunto, AttivoPunto, TempoMisura, 0, 0, 0)
                    Info = ""       'Azzera la memoria delle info
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends one entry to LettureFuoriTolleranza, which grows by exactly one each call. contaFt
    ''' is the entry count, so the new entry is at index contaFt - 1. NumeroOrdine is taken from the
    ''' form field and not from a parameter, so it reflects the last station opened.
    ''' </summary>
    Public Sub IncreContaf(ByVal NomeS As String, ByVal NomeP As String, ByVal ContaS As Integer, ByVal ContaP As Integer, ByVal Ty As Byte)
        contaFt = contaFt + 1
        ReDim Preserve LettureFuoriTolleranza(contaFt - 1)
        LettureFuoriTolleranza(contaFt - 1).Stazione = NomeS
        LettureFuoriTolleranza(contaFt - 1).NumeroOrdine = NumeroOrdine
        LettureFuoriTolleranza(contaFt - 1).Punto = NomeP
        LettureFuoriTolleranza(contaFt - 1).IndStazione = ContaS
        LettureFuoriTolleranza(contaFt - 1).IndPunto = ContaP
        LettureFuoriTolleranza(contaFt - 1).TipoMisura = Ty
    End Sub
    ''' <summary>
    ''' Handles one record. With TrasferisceInLibretto set, a station record first flushes the
    ''' previous station and then opens a new one. A point record is matched against an earlier
    ''' opposite-face shot of the same name in the current station. If a match is found, the two are
    ''' averaged and checked against TolleranzaLO, TolleranzaLV and TolleranzaDT. With
    ''' TrasferisceInLibretto cleared, the record only adds a name and coordinates to CoordP.
    ''' </summary>
    Public Sub ComponeElementoLibretto(ByVal FaiPunto As Boolean, ByVal FaiStazione As Boolean, ByVal Est As Double, ByVal Nord As Double, ByVal Quota As Double, ByRef Righe As Integer, ByRef Stazio As String)

        If TrasferisceInLibretto = True Then
            If FaiPunto = True Then
                If PuntoLibretto <> "" Then
                    If FaiStazione = True Then
                        NumeroOrdine = 0
                        Dim p As Integer = InStr(PuntoLibretto, "(")
                        If p > 0 Then
                            PuntoLibretto = Mid(PuntoLibretto, 1, p - 1)
                        End If
                        For r = 1 To cmb_stazioni.Items.Count
                            If PuntoLibretto = cmb_stazioni.Items(r - 1) Then
                                NumeroOrdine = NumeroOrdine + 1
                            End If
                        Next
                        cmb_stazioni.Items.Add((PuntoLibretto))
                        NomeStazione = PuntoLibretto 'Assegna il nome alla variabile stazione
                        ' The previous station is closed only when a new one begins. The first
                        ' station (ContaStazioni = 0) has nothing to flush.
                        If ContaStazioni > 0 Then
                            If ContaPunti > 0 Then
                                ComponeMediaMisure(ContaStazioni, ContaPunti)
                                ScriveTabellaStazione(True, Bianco, ContaStazioni, ContaPunti, Righe)
                                ' Scrolls the measurement grid so the rows just written by
                                ' ScriveTabellaStazione are visible.
                                DataGridViewMisure.FirstDisplayedScrollingRowIndex = DataGridViewMisure.RowCount - 1
                                ' The points table written here belongs to the station that is
                                ' being closed, not to the one being opened.
                                If ScriveReport = True Then AggiungeTabellaPunti(ContaStazioni, ContaPunti)
                            Else
                                ' A station with no points gives up its slot. The increment below
                                ' restores the same number, so the new station overwrites it; for
                                ' example, 3 becomes 2 and then 3 again.
                                ContaStazioni -= 1
                            End If
                        End If
                        ContaStazioni = ContaStazioni + 1 'Incrementa i punti stazione
                        ' A new station always starts with AttivoStazione = 0, whatever value the
                        ' previous one left.
                        AttivoStazione = 0
                        SetMemoStazione(True, ContaStazioni, NomeStazione, Hstaz, Info, CodiceStazione, TipoStazione, EstStaz, NordStaz, QuotaStaz, Latitudine, Longitudine, Altitudine, AttivoStazione, 0, 0, 0)
                        Info = ""       'Azzera la memoria delle info
                        ContaPunti = 0   'Azzera la memoria del numero dei punti battuti
                        If Len(PuntoLibretto) > LunghezzaCampo Then LunghezzaCampo = Len(PuntoLibretto)
                        QuotaStazione = QuotaStaz
                        ' Writes the station row after SetMemoStazione, because
                        ' AggiungeTabellaStazione reads the name, height and info back from
                        ' FieldBook(ContaStazioni - 1).
                        If ScriveReport = True Then AggiungeTabellaStazione(ContaStazioni)
                        LabelMessaggio.Text = MsgLoader.GetMsg(40077) & " " & NomeStazione
                        Application.DoEvents()
                    Else 'Non FaiStazione 
                        If NomeStazione <> "" Then 'Fa i punti 
                            If Len(PuntoLibretto) > LunghezzaCampo Then LunghezzaCampo = Len(PuntoLibretto)
                            ' -1 means "no second-face reading". These locals receive the current
                            ' shot when it turns out to pair with an earlier one.
                            Dim LetturaDiritta As Double = -1
                            Dim VertDiritta As Double = -1
                            Dim DistDiritta As Double = -1
                            ' The prism constant is subtracted only from a positive slope
                            ' distance, so a missing distance (0 or -1) is left as it is.
                            If DistanzaInclinata > 0 Then
                                DistanzaInclinata -= CostantePrisma
                            End If
                            ' An unpaired shot keeps its single corrected distance as its mean.
                            ' The averaging below replaces it only when both distances are
                            ' present.
                            DistanzaMedia = DistanzaInclinata
                            Dim Trovato As Boolean = False
                            Dim Indice As Integer

                            Dim ConfrmLoD, ConfrmLoR, ConfrmLv, ConfrmDt As Double
                            Dim Tlo, Tlv, Tdt As Double
                            Dim LetturaVdestra, LetturaVsinistra, DistzenDestra, DistzenSinistra, DistanzaZenDestra, DistanzaZenSinistra As Double
                            Dim Trov As Boolean
                            ' -1 in LetturaOrizzontale means no horizontal reading was taken, and
                            ' such a shot is never paired. The first point of a station
                            ' (ContaPunti = 0) has nothing to compare against.
                            If ContaPunti > 0 And LetturaOrizzontale > -1 Then 'Se il punto e la lettura crrente esistono, va alla ricerca della rovescia
                                Try
                                    ' Searches backwards so the most recent shot of the same name
                                    ' is tried first.
                                    For J = ContaPunti To 1 Step -1
                                        Dim NomePunto As String = FieldBook(ContaStazioni - 1).NomePunto(J - 1)
                                        ConfrmLoD = FieldBook(ContaStazioni - 1).LOdiritta(J - 1)
                                        ConfrmLoR = FieldBook(ContaStazioni - 1).LOrovescia(J - 1)
                                        ConfrmLv = FieldBook(ContaStazioni - 1).LVdiritta(J - 1)
                                        ConfrmDt = FieldBook(ContaStazioni - 1).DTdiritta(J - 1)
                                        If NomePunto = PuntoLibretto Then
                                            ' Only a stored shot that has a first-face reading and
                                            ' no second face yet (LOrovescia = -1) can be paired.
                                            ' A point already paired cannot take a third face.
                                            If ConfrmLoD > -1 And ConfrmLoR = -1 Then
                                                Dim diff As Double = Math.Abs(ConfrmLoD - LetturaOrizzontale)
                                                ' The faces must differ by half a circle within
                                                ' TolleranzaLO. For example, 50.0000 against
                                                ' 250.0030 with tolerance 0.005 gives diff 200.003,
                                                ' which lies between 199.995 and 200.005, so they
                                                ' pair. A repeated shot on the same face (diff near
                                                ' 0) is not paired and becomes a new point.
                                                If diff > 200 - TolleranzaLO And diff < 200 + TolleranzaLO Then
                                                    ' The current shot moves into the *Diritta locals.
                                                    ' The stored first-face values are loaded back into
                                                    ' LetturaOrizzontale, LetturaVerticale and
                                                    ' DistanzaInclinata, and Indice points at the
                                                    ' existing slot J.
                                                    LetturaDiritta = LetturaOrizzontale
                                                    VertDiritta = LetturaVerticale
                                                    DistDiritta = DistanzaInclinata
                                                    LetturaOrizzontale = ConfrmLoD
                                                    LetturaVerticale = ConfrmLv
                                                    DistanzaInclinata = ConfrmDt
                                                    Indice = J
                                                    Trovato = True
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    Next
                                Catch ex As Exception

                                End Try
                            End If
                            Dim FuoriT As Boolean = False
                            ' Trov stays False on a match and is True only when a new slot is
                            ' allocated below; SetMemoPunto receives it together with Indice.
                            If Trovato = True Then  'Media
                                If LetturaOrizzontale > -1 And LetturaDiritta > -1 Then 'Cacolo la media se c'è anche la lettura precedente
                                    Dim prec As Double = LetturaDiritta
                                    ' Moves the current reading by 200 onto the stored reading's
                                    ' side of the circle before averaging. For example, stored
                                    ' 50.0010 and current 250.0000 give prec = 50.0000, a mean of
                                    ' 50.0005 and Tlo = 0.0005.
                                    If LetturaOrizzontale > LetturaDiritta Then
                                        prec = LetturaDiritta + 200
                                    Else
                                        prec = LetturaDiritta - 200
                                    End If

                                    LetturaOmedia = (LetturaOrizzontale + prec) / 2
                                    ' Tlo is half the discrepancy between the two faces, and it is
                                    ' this half that is compared with TolleranzaLO.
                                    Tlo = Math.Abs(LetturaOmedia - LetturaOrizzontale)
                                    If Tlo > TolleranzaLO Then FuoriT = True
                                    ' The mean can fall outside 0..400 near the zero direction.
                                    ' For example, stored 0.0002 and current 199.9990 give prec =
                                    ' -0.0010 and a mean of -0.0004, which becomes 399.9996.
                                    If LetturaOmedia < 0 Then LetturaOmedia += 400
                                    If LetturaOmedia > 400 Then LetturaOmedia -= 400
                                End If
                                If LetturaVerticale > -1 And VertDiritta > -1 Then 'Cacolo la media se c'è anche la lettura precedente
                                    ' The second-face zenith reading is mirrored as 400 - V before
                                    ' averaging. For example, stored 98.0000 and current 302.0010
                                    ' give prec = 97.9990, LetturaVmedia = 97.9995 and Tlv =
                                    ' 0.0005.
                                    Dim prec As Double = 400 - VertDiritta
                                    LetturaVmedia = (LetturaVerticale + prec) / 2
                                    Tlv = Math.Abs(LetturaVmedia - LetturaVerticale)
                                    If Tlv > TolleranzaLV Then FuoriT = True
                                End If
                                ' Distances count as present only when positive. For example,
                                ' 100.004 and 100.000 give DistanzaMedia = 100.002 and Tdt =
                                ' 0.002.
                                If DistanzaInclinata > 0 And DistDiritta > 0 Then 'Cacolo la media se c'è anche la lettura precedente
                                    DistanzaMedia = (DistanzaInclinata + DistDiritta) / 2
                                    Tdt = Math.Abs(DistanzaMedia - DistanzaInclinata)
                                    If Tdt > TolleranzaDT Then FuoriT = True
                                End If
                                If ScriveReport = True Then
                                    ' Each pair is passed as the stored first-face value followed
                                    ' by the current shot, then the mean and the half-discrepancy.
                                    AggiungeTabellaMisureDiritteRovesce(LetturaOrizzontale, LetturaDiritta, LetturaOmedia, Tlo, LetturaVerticale, VertDiritta, LetturaVmedia, Tlv, DistanzaInclinata, DistDiritta, DistanzaMedia, Tdt)
                                End If
                            Else
                                ' With no match, the shot opens a new slot at the end of the
                                ' current station.
                                ContaPunti += 1
                                Indice = ContaPunti
                                Trov = True
                            End If

                            CorreggeTutteMisure(EccTrasversale, EccOrizzontale, Temperatura, Pressione, Hstaz, Hprisma, QuotaStazione, Quota, LetturaOmedia, LetturaVdestra, LetturaVsinistra, LetturaVmedia, DistzenDestra, DistzenSinistra, DistanzaMedia, DistanzaZenDestra, DistanzaZenSinistra, DtOrizzontale, Dislivello, CostantePrisma)
                            AttivoPunto = 0
                            ' Any one of the three checks failing marks the whole point as out of
                            ' tolerance. It is logged with its slot index, and AttivoPunto = -2 is
                            ' stored. The report still lists the point, because
                            ' AggiungeTabellaPunti skips only values of -10 or less.
                            If FuoriT = True Then
                                IncreContaf(NomeStazione, PuntoLibretto, ContaStazioni, Indice, 0)
                                LettureFuoriTolleranza(contaFt - 1).TipoMisura = 0
                                AttivoPunto = -2
                            End If
                            CodicePunto = ""
                            ' On a match, this call writes into the existing slot Indice and
                            ' passes both the stored and the current readings with their means.
                            SetMemoPunto(Trov, ContaStazioni, Indice, PuntoLibretto, Hprisma, Info, CodicePunto, LetturaOrizzontale, LetturaDiritta, LetturaOmedia, LetturaVdestra, LetturaVsinistra, LetturaVerticale, VertDiritta, LetturaVmedia, DistzenDestra, DistzenSinistra, DistanzaInclinata, DistDiritta, DistanzaMedia, DistanzaZenDestra, DistanzaZenSinistra, DtOrizzontale, Dislivello, Temperatura, Pressione, EccTrasversale, EccOrizzontale, CostantePrisma, TipoPunto, Est, Nord, Quota, Latitudine, Longitudine, Altitudine, SchedaPunto, PhotoPunto, StratoPunto, AttivoPunto, TempoMisura, 0, 0, 0)
                            Info = ""       'Azzera la memoria delle info
                        End If
                    End If
                End If
            End If
        Else    ' TrasferisceInLibretto = False  
            ' Without transfer to the field book, nothing is averaged or reported. Each named,
            ' valid record becomes one CoordP entry.
            If PuntoLibretto <> "" Then
                If PuntoValido = True Then
                    ' A station record uses the stored station coordinates instead of the Est,
                    ' Nord and Quota arguments.
                    If FaiStazione Then
                        Est = EstStaz
                        Nord = NordStaz
                        Quota = QuotaStaz
                    End If
                    ContaPuntiCoord += 1
                    ' CoordP grows by one element each time, and ContaPuntiCoord is its element
                    ' count.
                    ReDim Preserve CoordP(ContaPuntiCoord - 1)
                    CoordP(ContaPuntiCoord - 1).Nome = PuntoLibretto
                    CoordP(ContaPuntiCoord - 1).Cx = Est
                    CoordP(ContaPuntiCoord - 1).Cy = Nord
                    CoordP(ContaPuntiCoord - 1).Cz = Quota
                    CoordP(ContaPuntiCoord - 1).Info = Info
                    ' The offsets, station and point indices and type start at zero for every
                    ' collected coordinate.
                    CoordP(ContaPuntiCoord - 1).dx = 0 : CoordP(ContaPuntiCoord - 1).dy = 0 : CoordP(ContaPuntiCoord - 1).dz = 0
                    CoordP(ContaPuntiCoord - 1).IndS = 0 : CoordP(ContaPuntiCoord - 1).IndP = 0 : CoordP(ContaPuntiCoord - 1).Tipo = 0
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the report header as a keyword line followed by its arguments, one per line. The
    ''' header sets the page size and margins, then creates a table with RigheTab rows and 6
    ''' columns. It merges row 1, writes the title in row 1 and the current day, month and year in
    ''' row 2, column 6. RigheTab is written as it stands at call time, so the row count is right
    ''' only if this runs after all row-adding methods.
    ''' </summary>
    Private Sub TestaTabella()
        '      multirow tabella stazioni

        myStream.WriteLine("PAGESIZE")
        myStream.WriteLine("210")
        myStream.WriteLine("297")
        myStream.WriteLine("PAGEMARGIN")
        myStream.WriteLine("15")
        myStream.WriteLine("15")
        myStream.WriteLine("10")
        myStream.WriteLine("15")
        myStream.WriteLine("ADDTABLE")
        myStream.WriteLine(RigheTab.ToString.Trim)
        myStream.WriteLine("6")
        ' The third ADDTABLE argument is derived from NumTab as NumTab + 10.
        myStream.WriteLine((NumTab + 10).ToString.Trim)
        myStream.WriteLine("ROWMERGE")
        myStream.WriteLine(1)
        myStream.WriteLine("ROWFORMAT")
        myStream.WriteLine("1")
        myStream.WriteLine("Verdana")
        myStream.WriteLine("320")
        myStream.WriteLine("&HFF0000FF")
        myStream.WriteLine("1")
        myStream.WriteLine("0")
        myStream.WriteLine("0")
        ' Row 1 is centred ("ce"), while the other rows written by these methods use "sx".
        myStream.WriteLine("ce")
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine("1")
        myStream.WriteLine("1")
        myStream.WriteLine(NomeLibretto & ": " & MsgLoader.GetMsg(40078))
        myStream.WriteLine("ROWFORMAT")
        myStream.WriteLine("2")
        myStream.WriteLine("Verdana")
        myStream.WriteLine("220")
        myStream.WriteLine("&HFF000000")
        myStream.WriteLine("1")
        myStream.WriteLine("0")
        myStream.WriteLine("0")
        myStream.WriteLine("sx")
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine("2")
        myStream.WriteLine("6")
        ' The date fields are unpadded and separated by spaces, for example "5 3 2024".
        myStream.WriteLine(System.DateTime.Now.Day.ToString() + " " + System.DateTime.Now.Month.ToString() + " " + System.DateTime.Now.Year.ToString)
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine("3")
        myStream.WriteLine("1")
        myStream.WriteLine("")
    End Sub

    ''' <summary>
    ''' Rebuilds reportlib.prt by copying reportlib_1.prt and then reportlib_2.prt line by line, so
    ''' the first file's lines always come first. NomeReport is set to the same path for later use.
    ''' </summary>
    Private Sub FormaFileTabella()
        NomeReport = ThpTempDir & "\reportlib.prt"

        ' Opening the writer overwrites any earlier reportlib.prt. Both part files must already be
        ' closed, or lines still buffered in their writers will be missing here.
        myStream = New StreamWriter(ThpTempDir & "\reportlib.prt")
        Dim myStream2 As New StreamReader(ThpTempDir & "\reportlib_1.prt")
        While myStream2.EndOfStream = False

            myStream.WriteLine(myStream2.ReadLine)
        End While
        myStream2.Close()
        myStream2.Dispose()
        myStream2 = New StreamReader(ThpTempDir & "\reportlib_2.prt")
        While myStream2.EndOfStream = False
            myStream.WriteLine(myStream2.ReadLine)
        End While
        myStream2.Close()
        myStream2.Dispose()

        myStream.Close()
        myStream.Dispose()
    End Sub
    ''' <summary>
    ''' Writes one station row holding the name, the instrument height formatted with Dec_HP and the
    ''' first 10 characters of the station info. It then formats the following row at the smaller
    ''' size and leaves it empty as a spacer. Conta is the 1-based station number, so the data is
    ''' read from FieldBook(Conta - 1).
    ''' </summary>
    Private Sub AggiungeTabellaStazione(ByVal Conta As Integer)

        RigheTab += 1
        myStream.WriteLine("ROWFORMAT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("Verdana")
        myStream.WriteLine("250")
        myStream.WriteLine("&HFF000000")
        myStream.WriteLine("1")
        myStream.WriteLine("0")
        myStream.WriteLine("0")
        myStream.WriteLine("sx")

        myStream.WriteLine("CELLTEXT")              'Scrive il nome della stazione
        myStream.WriteLine(RigheTab.ToString)       'può inserire quale riga. Per ora solo una riga
        myStream.WriteLine("1")                     'colonna
        myStream.WriteLine(FieldBook(Conta - 1).NomeStazione)               'valore            '

        myStream.WriteLine("CELLTEXT")              'Scrive l'altezza strumento
        myStream.WriteLine(RigheTab.ToString)       'può inserire quale riga. Per ora solo una riga
        myStream.WriteLine("2")                     'colonna
        myStream.WriteLine(MyOutFormat(FieldBook(Conta - 1).HsStazione, Dec_HP, 0))               'valore            '
        myStream.WriteLine("CELLTEXT")              'Scrive una info stazione()
        myStream.WriteLine(RigheTab.ToString)       'può inserire quale riga. Per ora solo una riga
        myStream.WriteLine("3")                     'colonna
        ' Mid cuts the info to at most 10 characters so it fits its cell; shorter text is written
        ' whole.
        myStream.WriteLine(Mid(FieldBook(Conta - 1).InfoStazione, 1, 10))               'valore            '
        ' The extra row is only formatted here. Later writers pre-increment RigheTab, so their
        ' content starts on the row after this spacer.
        RigheTab += 1
        myStream.WriteLine("ROWFORMAT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("Verdana")
        myStream.WriteLine("220")
        myStream.WriteLine("&HFF000000")
        myStream.WriteLine("1")
        myStream.WriteLine("0")
        myStream.WriteLine("0")
        myStream.WriteLine("sx")
    End Sub

    ''' <summary>
    ''' Writes a caption row and then one row per stored point of station Contas, holding the name,
    ''' prism height, mean horizontal and zenith angles, mean distance and short info. A closing
    ''' blank row follows.
    ''' </summary>
    Private Sub AggiungeTabellaPunti(ByVal Contas As Integer, ByVal Contap As Integer)
        Dim Cp As Integer
        Dim Appoggio As String
        ' A station with fewer than 2 points gets no points table at all.
        If Contap < 2 Then Exit Sub
        '      multirow tabella PUNTI
        RigheTab += 1

        myStream.WriteLine("CELLTEXT")              'intestazione tabella
        myStream.WriteLine(RigheTab.ToString)       'scrive la riga e la colonna
        myStream.WriteLine("1")
        myStream.WriteLine(MsgLoader.GetMsg(40002))                 'Nome punto

        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)       'scrive la riga e la colonna
        myStream.WriteLine("2")                     'colonna
        myStream.WriteLine(MsgLoader.GetMsg(40079))

        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)       'scrive la riga e la colonna
        myStream.WriteLine("3")
        myStream.WriteLine(MsgLoader.GetMsg(40080))             'Angolo orizzontale

        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)       'scrive la riga e la colonna
        myStream.WriteLine("4")
        myStream.WriteLine(MsgLoader.GetMsg(40081))             'Angolo Zenitale

        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)       'scrive la riga e la colonna
        myStream.WriteLine("5")                     'colonna
        myStream.WriteLine(MsgLoader.GetMsg(40006))                  'Distanza inclinata

        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)       'scrive la riga e la colonna
        myStream.WriteLine("6")                     'colonna
        myStream.WriteLine(MsgLoader.GetMsg(40007))                 'infopunto
        Appoggio = ""
        For Cp = 1 To Contap
            ' Only points whose AttivoPunto is -10 or lower are left out; out-of-tolerance points
            ' (-2) are still listed.
            If FieldBook(Contas - 1).AttivoPunto(Cp - 1) > -10 Then
                RigheTab += 1

                myStream.WriteLine("CELLTEXT")              'Scrive il nome del punto
                myStream.WriteLine(RigheTab.ToString)       'può inserire quale riga. Per ora solo una riga
                myStream.WriteLine("1")                     'colonna
                myStream.WriteLine(FieldBook(Contas - 1).NomePunto(Cp - 1))    'valore     '

                myStream.WriteLine("CELLTEXT")              'Scrive l'altezza prisma
                myStream.WriteLine(RigheTab.ToString)       'può inserire quale riga. Per ora solo una riga
                myStream.WriteLine("2")                     'colonna
                myStream.WriteLine(MyOutFormat(FieldBook(Contas - 1).HpPunto(Cp - 1), Dec_HP, 0))               'valore            '

                myStream.WriteLine("CELLTEXT")              'Scrive la angolo orizzontale
                myStream.WriteLine(RigheTab.ToString)       'può inserire quale riga. Per ora solo una riga
                myStream.WriteLine("3")                     'colonna
                ' ComeRappresento = 0 writes angles as decimals with Dec_LO or Dec_LV places. Any
                ' other value makes ConverteInSessagesimale fill Appoggio with Dec_Sec places.
                If ComeRappresento = 0 Then
                    Appoggio = MyOutFormat(FieldBook(Contas - 1).LOmedia(Cp - 1), Dec_LO, 0)
                Else
                    ConverteInSessagesimale(FieldBook(Contas - 1).LOmedia(Cp - 1), Dec_Sec, Appoggio)
                End If
                myStream.WriteLine(Appoggio)               'valore            '

                myStream.WriteLine("CELLTEXT")              'Scrive la angolo verticale
                myStream.WriteLine(RigheTab.ToString)       'può inserire quale riga. Per ora solo una riga
                myStream.WriteLine("4")                     'colonna
                If ComeRappresento = 0 Then
                    Appoggio = MyOutFormat(FieldBook(Contas - 1).LVmedia(Cp - 1), Dec_LV, 0)
                Else
                    ConverteInSessagesimale(FieldBook(Contas - 1).LVmedia(Cp - 1), Dec_Sec, Appoggio)
                End If
                myStream.WriteLine(Appoggio)               'valore            '

                myStream.WriteLine("CELLTEXT")              'Scrive la distanza inclinata
                myStream.WriteLine(RigheTab.ToString)
                myStream.WriteLine("5")
                myStream.WriteLine(MyOutFormat(FieldBook(Contas - 1).DTmedia(Cp - 1), Dec_DT, 0))                         'valore             '

                myStream.WriteLine("CELLTEXT")              'Scrive la info punto
                myStream.WriteLine(RigheTab.ToString)       'può inserire quale riga. Per ora solo una riga
                myStream.WriteLine("6")                     'colonna
                myStream.WriteLine(Mid(FieldBook(Contas - 1).InfoPunto(Cp - 1), 1, 10))          'valore            '

            End If

        Next
        ' Ends the table with a blank row so the next block starts on a fresh line.
        RigheTab += 1

        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)       'può inserire quale riga. Per ora solo una riga
        myStream.WriteLine("1")
        myStream.WriteLine("")
    End Sub

    ''' <summary>
    ''' Writes a block for the current point's two faces. It starts with a row holding the name and
    ''' a caption, then a row of column captions. Up to three data rows follow, for the horizontal
    ''' angle, zenith angle and distance, each showing both readings, their mean and the
    ''' half-discrepancy. A row is written only when both of its readings are present.
    ''' </summary>
    Private Sub AggiungeTabellaMisureDiritteRovesce(ByVal LoDiritta As Double, ByVal LoRovescia As Double, ByVal LOmedia As Double, ByVal Tlo As Double, ByVal LvDiritta As Double, ByVal LvRovescia As Double, ByVal LVmedia As Double, ByVal Tlv As Double, ByVal DtDiritta As Double, ByVal DtRovescia As Double, ByVal DtMedia As Double, ByVal Tdt As Double)
        Dim Appoggio As String = ""
        RigheTab += 1

        myStream.WriteLine("CELLTEXT")              'Scrive il nome del punto
        myStream.WriteLine(RigheTab.ToString)       'può inserire quale riga. Per ora solo una riga
        myStream.WriteLine("1")                     'colonna
        ' The name comes from the form field PuntoLibretto, not from a parameter, so the caller
        ' must call this while that field still holds the paired point.
        myStream.WriteLine(PuntoLibretto)    'valore            '

        myStream.WriteLine("CELLTEXT")              'intestazione tabella
        myStream.WriteLine(RigheTab.ToString)       'scrive la riga e la colonna
        myStream.WriteLine("2")
        myStream.WriteLine(MsgLoader.GetMsg(40082))

        RigheTab += 1
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("2")
        myStream.WriteLine(MsgLoader.GetMsg(40083))

        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)       'scrive la riga e la colonna
        myStream.WriteLine("3")
        myStream.WriteLine(MsgLoader.GetMsg(40084))

        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)       'scrive la riga e la colonna
        myStream.WriteLine("4")
        myStream.WriteLine(MsgLoader.GetMsg(40085))

        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("5")
        myStream.WriteLine(MsgLoader.GetMsg(40086))
        ' Angle readings use -1 as "absent", so the test is > -1. Distances below use > 0.
        If LoDiritta > -1 And LoRovescia > -1 Then
            RigheTab += 1
            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(RigheTab.ToString)
            myStream.WriteLine("1")
            myStream.WriteLine(MsgLoader.GetMsg(40080))

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(RigheTab.ToString)       'scrive la riga e la colonna
            myStream.WriteLine("2")
            If ComeRappresento = 0 Then
                Appoggio = MyOutFormat(LoDiritta, Dec_LO, 0)
            Else
                ConverteInSessagesimale(LoDiritta, Dec_Sec, Appoggio)
            End If
            myStream.WriteLine(Appoggio)               'valore            '

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(RigheTab.ToString)       'scrive la riga e la colonna
            myStream.WriteLine("3")
            If ComeRappresento = 0 Then
                Appoggio = MyOutFormat(LoRovescia, Dec_LO, 0)
            Else
                ConverteInSessagesimale(LoRovescia, Dec_Sec, Appoggio)
            End If
            myStream.WriteLine(Appoggio)               'valore            '

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(RigheTab.ToString)
            myStream.WriteLine("4")
            If ComeRappresento = 0 Then
                Appoggio = MyOutFormat(LOmedia, Dec_LO, 0)
            Else
                ConverteInSessagesimale(LOmedia, Dec_Sec, Appoggio)
            End If
            myStream.WriteLine(Appoggio)               'valore            '

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(RigheTab.ToString)
            myStream.WriteLine("5")
            If ComeRappresento = 0 Then
                ' The half-discrepancy uses the same decimal or sexagesimal format as the angles
                ' it belongs to.
                Appoggio = MyOutFormat(Tlo, Dec_LO, 0)
            Else
                ConverteInSessagesimale(Tlo, Dec_Sec, Appoggio)
            End If
            myStream.WriteLine(Appoggio)               'valore            '
        End If
        If LvDiritta > -1 And LvRovescia > -1 Then
            RigheTab += 1
            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(RigheTab.ToString)
            myStream.WriteLine("1")
            myStream.WriteLine(MsgLoader.GetMsg(40081))

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(RigheTab.ToString)       'scrive la riga e la colonna
            myStream.WriteLine("2")
            If ComeRappresento = 0 Then
                Appoggio = MyOutFormat(LvDiritta, Dec_LV, 0)
            Else
                ConverteInSessagesimale(LvDiritta, Dec_Sec, Appoggio)
            End If
            myStream.WriteLine(Appoggio)               'valore            '

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(RigheTab.ToString)       'scrive la riga e la colonna
            myStream.WriteLine("3")
            If ComeRappresento = 0 Then
                Appoggio = MyOutFormat(LvRovescia, Dec_LV, 0)
            Else
                ConverteInSessagesimale(LvRovescia, Dec_Sec, Appoggio)
            End If
            myStream.WriteLine(Appoggio)               'valore            '

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(RigheTab.ToString)
            myStream.WriteLine("4")
            If ComeRappresento = 0 Then
                Appoggio = MyOutFormat(LVmedia, Dec_LV, 0)
            Else
                ConverteInSessagesimale(LVmedia, Dec_Sec, Appoggio)
            End If
            myStream.WriteLine(Appoggio)               'valore            '

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(RigheTab.ToString)
            myStream.WriteLine("5")
            If ComeRappresento = 0 Then
                Appoggio = MyOutFormat(Tlv, Dec_LV, 0)
            Else
                ConverteInSessagesimale(Tlv, Dec_Sec, Appoggio)
            End If
            myStream.WriteLine(Appoggio)               'valore            '
        End If
        ' Distances are always written in decimal form with Dec_DT places, whatever
        ' ComeRappresento holds.
        If DtDiritta > 0 And DtRovescia > 0 Then
            RigheTab += 1
            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(RigheTab.ToString)
            myStream.WriteLine("1")
            myStream.WriteLine(MsgLoader.GetMsg(40006))

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(RigheTab.ToString)       'scrive la riga e la colonna
            myStream.WriteLine("2")
            myStream.WriteLine(MyOutFormat(DtDiritta, Dec_DT, 0))                         'valore             '

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(RigheTab.ToString)       'scrive la riga e la colonna
            myStream.WriteLine("3")
            myStream.WriteLine(MyOutFormat(DtRovescia, Dec_DT, 0))                         'valore             '

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(RigheTab.ToString)
            myStream.WriteLine("4")
            myStream.WriteLine(MyOutFormat(DtMedia, Dec_DT, 0))                         'valore             '

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(RigheTab.ToString)
            myStream.WriteLine("5")
            myStream.WriteLine(MyOutFormat(Tdt, Dec_DT, 0))                         'valore             '
        End If
        ' A trailing blank row separates this block from whatever is written next.
        RigheTab += 1

        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)       'può inserire quale riga. Per ora solo una riga
        myStream.WriteLine("1")
        myStream.WriteLine("")
    End Sub
End Class
