' Averages repeated observations of the same target within one station of the field book held in
' VarGlobal.FieldBook, and replaces them with a single averaged record when every reading stays
' within tolerance. For each still-pending point it gathers the direct and reverse horizontal,
' vertical and slope-distance readings of all later rows with the same name. It then computes
' their means and the deviation of each reading from its mean. When reporting is on, it writes a
' table of readings, deviations, means and standard deviations to the report stream as CELLTEXT
' records. Accepted groups get a new record inserted at the first occurrence, with the later rows
' of that name flagged so the scan skips them; rejected groups have all their rows flagged -1 and
' passed to IncreContaf. The method depends on form-level state (report stream, row counter,
' display mode, station and correction values) and on ContaPunti being passed by reference,
' because inserting a record makes it grow.
Imports AppShared

Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Conta is the 1-based station index into VarGlobal.FieldBook, and ContaPunti is the number of
    ''' rows in that station. ContaPunti is ByRef because each accepted average inserts a row and
    ''' the caller must see the new count. Only rows whose AttivoPunto is 0 are processed. This
    ''' method sets 1 on an averaged record, -10 on the rows folded into it and -1 on every row of a
    ''' group that fails tolerance, so none of them is visited again.
    ''' </summary>
    Public Sub ComponeMediaMisure(ByVal Conta As Integer, ByRef ContaPunti As Integer)

        Dim j, i As Integer
        Dim LetturaOrizzontaleInv, LetturaVerticaleInv, DistanzaInclinataInv As Double
        ' In the CorreggeTutteMisure call for an accepted average, CoordX and CoordY sit in the
        ' argument positions that the earlier call fills with the corrected and computed
        ' horizontal values, and they are then stored into LOcorretta and LOcalcolo.
        Dim CoordX, CoordY, CoordZ As Double
        Dim LvCorretta, LvCalcolo, DtCorretta, DtCalcolo As Double
        Dim SommaLo, SommaLv, SommaDt As Double
        Dim SommaLoInv, SommaLvInv, SommaDtInv As Double
        Dim MediaLo, MediaLv, MediaDt, MediaLoInv, MediaLvInv, MediaDtInv As Double
        ' Counts of valid readings per kind, including the first occurrence. A count of 1 means no
        ' repetition contributed, and no standard deviation can be formed.
        Dim NumLeture, NumLetureLv, NumLetureDt As Integer
        Dim NumLetureInv, NumLetureInvLv, NumLetureInvDt As Integer
        Dim testo As String
        Dim S1, S2 As Double
        Dim Delta As Double
        ' Absolute deviations of the reverse readings from their means. In the summary block the
        ' same variables are reused to hold the standard deviations.
        Dim DiffInvMod, DiffInvModLv As Double
        Dim DeltaMod As Double
        ' Sums of squared deviations, one per reading kind, used for the sample standard
        ' deviations in the summary.
        Dim SqLo, SqLv, SqDt, SqLoInv, SqLvInv, SqDtInv As Double
        ' Stays True only while every deviation of every reading in the group is within its
        ' VarGlobal tolerance; a single failure rejects the whole group.
        Dim SqTolleranza As Boolean
        ' Number of later pending rows with the same name. Zero means the point was measured once
        ' and nothing is averaged.
        Dim Denumerator As Short
        Dim Correzione As Double
        Dim tolleranza As Double
        ' Makes sure the reverse readings of one repetition open at most one extra report row,
        ' whichever of them is written first.
        Dim CambiaCampo As Boolean
        j = 0
        ' A While loop is used because ContaPunti grows when a record is inserted. Its bound is
        ' re-read on each pass, so the shifted rows stay within range.
        While j < ContaPunti

            j = j + 1

            ' Copy the first occurrence of the point into form-level fields; the later rows are
            ' compared against these values.
            If VarGlobal.FieldBook(Conta - 1).AttivoPunto(j - 1) = 0 Then
                HStazione = VarGlobal.FieldBook(Conta - 1).HsStazione
                PuntoLibretto = VarGlobal.FieldBook(Conta - 1).NomePunto(j - 1)
                Hprisma = VarGlobal.FieldBook(Conta - 1).HpPunto(j - 1)
                LetturaOrizzontale = VarGlobal.FieldBook(Conta - 1).LOdiritta(j - 1)
                LetturaVerticale = VarGlobal.FieldBook(Conta - 1).LVdiritta(j - 1)
                DistanzaInclinata = VarGlobal.FieldBook(Conta - 1).DTdiritta(j - 1)
                LetturaOrizzontaleInv = VarGlobal.FieldBook(Conta - 1).LOrovescia(j - 1)
                LetturaVerticaleInv = VarGlobal.FieldBook(Conta - 1).LVrovescia(j - 1)
                DistanzaInclinataInv = VarGlobal.FieldBook(Conta - 1).DTrovescia(j - 1)
                ' A direct vertical reading above 200 gon is treated as a turned series. 200 is
                ' taken off the direct, mean, corrected and computed vertical values and added to
                ' the reverse one. For example, a direct 301.2345 becomes 101.2345 and a reverse
                ' 98.7655 becomes 298.7655. This happens even when the point has no repetitions.
                If LetturaVerticale > 200 Then
                    ' correggi serie girata se presente
                    VarGlobal.FieldBook(Conta - 1).LVdiritta(j - 1) -= 200.0#
                    VarGlobal.FieldBook(Conta - 1).LVmedia(j - 1) -= 200.0#
                    ' -1 marks a missing reverse reading, so it is left untouched rather than
                    ' shifted to 199.
                    If Not (VarGlobal.FieldBook(Conta - 1).LVrovescia(j - 1) = -1) Then _
                        VarGlobal.FieldBook(Conta - 1).LVrovescia(j - 1) += 200.0#
                    VarGlobal.FieldBook(Conta - 1).LVcorretta(j - 1) -= 200.0#
                    VarGlobal.FieldBook(Conta - 1).LVcalcolo(j - 1) -= 200.0#
                    ' Recompute the derived values of this row from the adjusted vertical
                    ' readings, passing the row's own eccentricities, temperature, pressure,
                    ' heights and elevations.
                    VarGlobal.CorreggeTutteMisure(VarGlobal.FieldBook(Conta - 1).ECCtrasversale(j - 1), VarGlobal.FieldBook(Conta - 1).ECCorizzontale(j - 1), VarGlobal.FieldBook(Conta - 1).Temperatura(j - 1), VarGlobal.FieldBook(Conta - 1).Pressione(j - 1), VarGlobal.FieldBook(Conta - 1).HsStazione, VarGlobal.FieldBook(Conta - 1).HpPunto(j - 1), VarGlobal.FieldBook(Conta - 1).CoordinateStazione.z, VarGlobal.FieldBook(Conta - 1).CoordinatePunto(j - 1).z, VarGlobal.FieldBook(Conta - 1).LOmedia(j - 1), VarGlobal.FieldBook(Conta - 1).LOcorretta(j - 1), VarGlobal.FieldBook(Conta - 1).LOcalcolo(j - 1), VarGlobal.FieldBook(Conta - 1).LVmedia(j - 1), VarGlobal.FieldBook(Conta - 1).LVcorretta(j - 1), VarGlobal.FieldBook(Conta - 1).LVcalcolo(j - 1), VarGlobal.FieldBook(Conta - 1).DTmedia(j - 1), VarGlobal.FieldBook(Conta - 1).DTcorretta(j - 1), VarGlobal.FieldBook(Conta - 1).DTcalcolo(j - 1), DtOrizzontale, Dislivello, CostantePrisma)
                    ' Refresh the local copies from the row after the correction.
                    LetturaOrizzontaleInv = VarGlobal.FieldBook(Conta - 1).LOrovescia(j - 1)
                    LetturaVerticale = VarGlobal.FieldBook(Conta - 1).LVdiritta(j - 1)
                    LetturaVerticaleInv = VarGlobal.FieldBook(Conta - 1).LVrovescia(j - 1)
                End If
                ' Reset all counters and sums for the new group, so values from the previous point
                ' are not mixed in.
                NumLeture = 0
                NumLetureLv = 0
                NumLetureDt = 0
                NumLetureInv = 0
                NumLetureInvLv = 0
                NumLetureInvDt = 0
                SommaLoInv = 0
                SommaLvInv = 0
                SommaDtInv = 0
                MediaLo = 0
                MediaLv = 0
                MediaDt = 0
                SommaLo = 0
                SommaLv = 0
                SommaDt = 0
                ' Seed each sum with the first occurrence when it holds a reading. Angles count
                ' when above -1, so 0 is a valid reading and -1 means absent; distances count only
                ' when positive.
                If LetturaOrizzontale > -1 Then
                    SommaLo = LetturaOrizzontale
                    MediaLo = LetturaOrizzontale
                    NumLeture = 1
                End If
                If LetturaVerticale > -1 Then
                    SommaLv = LetturaVerticale
                    MediaLv = LetturaVerticale
                    NumLetureLv = 1
                End If
                If DistanzaInclinata > 0 Then
                    SommaDt = DistanzaInclinata
                    MediaDt = DistanzaInclinata
                    NumLetureDt = 1
                End If
                ' Reverse readings are seeded with the same validity rules as the direct ones.
                If LetturaOrizzontaleInv > -1 Then
                    NumLetureInv = 1
                    SommaLoInv = LetturaOrizzontaleInv
                    MediaLoInv = LetturaOrizzontaleInv
                End If
                If LetturaVerticaleInv > -1 Then
                    NumLetureInvLv = 1
                    SommaLvInv = LetturaVerticaleInv
                    MediaLvInv = LetturaVerticaleInv
                End If
                If DistanzaInclinataInv > 0 Then
                    NumLetureInvDt = 1
                    SommaDtInv = DistanzaInclinataInv
                    MediaDtInv = DistanzaInclinataInv
                End If
                ' Correzione is recomputed for every horizontal reading, so one wrap adjustment
                ' never carries over to the next row.
                Denumerator = 0
                Correzione = 0
                ' Scan only the rows after the first occurrence, since the first was already
                ' seeded above.
                For i = j + 1 To ContaPunti  'j=contatore punti
                    'se punto è stato misurato  e è lo stesso
                    If VarGlobal.FieldBook(Conta - 1).AttivoPunto(i - 1) = 0 AndAlso VarGlobal.FieldBook(Conta - 1).NomePunto(i - 1) = PuntoLibretto Then
                        Denumerator += 1S
                        If VarGlobal.FieldBook(Conta - 1).LOdiritta(i - 1) > -1 Then
                            Correzione = 0
                            ' Horizontal readings are unwrapped against the first one. A gap
                            ' larger than a half circle means the two readings straddle 0/400, so
                            ' the later one is shifted by a full circle. Example: a first reading
                            ' of 399.9990 and a later one of 0.0010 differ by -399.998, so 400 is
                            ' added and 400.0010 is summed. The mean of 400.0000 is then brought
                            ' back to 0 below.
                            tolleranza = VarGlobal.FieldBook(Conta - 1).LOdiritta(i - 1) - LetturaOrizzontale
                            If Math.Abs(tolleranza) > 200 Then  '  916
                                If tolleranza > 0 Then  '  916
                                    Correzione = -400
                                Else    '  916
                                    Correzione = 400
                                End If  '  916
                            End If  '  916
                            ' Only the direct horizontal sum uses the adjusted value; the count
                            ' still rises by one.
                            SommaLo += VarGlobal.FieldBook(Conta - 1).LOdiritta(i - 1) + Correzione  '  916
                            NumLeture = NumLeture + 1
                        End If
                        ' Vertical angles and distances are summed as they stand, with no
                        ' wrap-around handling, and so are all the reverse readings.
                        If VarGlobal.FieldBook(Conta - 1).LVdiritta(i - 1) > -1 Then
                            SommaLv += VarGlobal.FieldBook(Conta - 1).LVdiritta(i - 1)
                            NumLetureLv = NumLetureLv + 1
                        End If
                        If VarGlobal.FieldBook(Conta - 1).DTdiritta(i - 1) > 0 Then
                            SommaDt += VarGlobal.FieldBook(Conta - 1).DTdiritta(i - 1)
                            NumLetureDt = NumLetureDt + 1
                        End If
                        If VarGlobal.FieldBook(Conta - 1).LOrovescia(i - 1) > -1 Then
                            SommaLoInv += VarGlobal.FieldBook(Conta - 1).LOrovescia(i - 1)
                            NumLetureInv = NumLetureInv + 1
                        End If
                        If VarGlobal.FieldBook(Conta - 1).LVrovescia(i - 1) > -1 Then
                            SommaLvInv += VarGlobal.FieldBook(Conta - 1).LVrovescia(i - 1)
                            NumLetureInvLv = NumLetureInvLv + 1
                        End If
                        If VarGlobal.FieldBook(Conta - 1).DTrovescia(i - 1) > 0 Then
                            SommaDtInv += VarGlobal.FieldBook(Conta - 1).DTrovescia(i - 1)
                            NumLetureInvDt = NumLetureInvDt + 1
                        End If
                    End If
                Next
                ' Averages are formed only when the point was repeated; a single measurement
                ' leaves the row as it is. EsistonoMedie records that at least one repeated point
                ' was found, whether or not it later passes tolerance.
                If Denumerator > 0 Then
                    EsistonoMedie = True
                    If NumLeture > 0 Then
                        MediaLo = SommaLo / NumLeture
                        ' 2.11.34 su Book fv16 medie fuori dominio 0_400 gonì
                        If MediaLo > 0 Then
                            If MediaLo >= 400 Then
                                MediaLo -= 400
                            End If
                        Else
                            If MediaLo < 0 Then MediaLo += 400
                        End If
                        '  2.11.34 fine
                    Else
                        ' Missing means use the same markers as the readings, -1 for angles and 0
                        ' for distances, so later code treats them as absent.
                        MediaLo = -1
                    End If
                    If NumLetureLv > 0 Then
                        MediaLv = SommaLv / NumLetureLv
                    Else
                        MediaLv = -1
                    End If
                    If NumLetureDt > 0 Then
                        MediaDt = SommaDt / NumLetureDt
                    Else
                        MediaDt = 0
                    End If
                    If NumLetureInv > 0 Then
                        MediaLoInv = SommaLoInv / NumLetureInv
                    Else
                        MediaLoInv = -1
                    End If
                    If NumLetureInvLv > 0 Then
                        MediaLvInv = SommaLvInv / NumLetureInvLv
                    Else
                        MediaLvInv = -1
                    End If
                    If NumLetureInvDt > 0 Then
                        MediaDtInv = SommaDtInv / NumLetureInvDt
                    Else
                        MediaDtInv = 0
                    End If
                    ' Reset the tolerance flag and the squared sums before the deviation pass.
                    SqTolleranza = True
                    SqLo = 0
                    SqLv = 0
                    SqDt = 0
                    SqLoInv = 0
                    SqLvInv = 0
                    SqDtInv = 0
                    ' The report is a stream of CELLTEXT records, each followed by the row number,
                    ' the column number and the text. Columns 1–6 hold the horizontal reading, its
                    ' deviation, the vertical reading, its deviation, the distance and its
                    ' deviation. This header writes the point name with a message in one row, then
                    ' captions in columns 1, 3 and 5 of the next.
                    If ScriveReport Then
                        RigheTab += 1
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("1")
                        myStream.WriteLine(PuntoLibretto)
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("2")
                        myStream.WriteLine(MsgLoader.GetMsg(40087))
                        RigheTab += 1
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("1")
                        myStream.WriteLine(MsgLoader.GetMsg(40080)) 'SOST
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("2")
                        myStream.WriteLine("")
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("3")
                        myStream.WriteLine(MsgLoader.GetMsg(40081)) 'LV
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("4")
                        myStream.WriteLine("")
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("5")
                        myStream.WriteLine(MsgLoader.GetMsg(40006))
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("6")
                        myStream.WriteLine("")
                    End If
                    testo = ""
                    ' The second pass starts at j so that the first occurrence gets its deviation
                    ' too. The means used here are final, including the folded horizontal mean.
                    For i = j To ContaPunti
                        'se punto è stato misurato e è lo stesso
                        If VarGlobal.FieldBook(Conta - 1).AttivoPunto(i - 1) = 0 AndAlso VarGlobal.FieldBook(Conta - 1).NomePunto(i - 1) = PuntoLibretto Then
                            ' Each repetition takes one report row for its direct readings; its
                            ' reverse readings go to the next row only if any of them exists.
                            If ScriveReport Then RigheTab += 1
                            If VarGlobal.FieldBook(Conta - 1).LOdiritta(i - 1) > -1 Then
                                ' The horizontal deviation is taken modulo the full circle: an
                                ' absolute difference above 200 has 400 taken off. For example, a
                                ' reading of 399.9990 against a mean of 0.0005 gives 399.9985,
                                ' which becomes -0.0015, and its magnitude is what is checked
                                ' against tolerance.
                                S1 = Math.Abs(VarGlobal.FieldBook(Conta - 1).LOdiritta(i - 1) - MediaLo)
                                If S1 >= 0 Then
                                    If S1 > 200 Then S1 -= 400
                                Else
                                    If S1 < 200 Then S1 += 400
                                End If
                                If ScriveReport Then
                                    myStream.WriteLine("CELLTEXT")
                                    myStream.WriteLine(RigheTab.ToString)
                                    myStream.WriteLine("1")
                                    If ComeRappresento = 0 Then
                                        testo = VarGlobal.MyOutFormat(VarGlobal.FieldBook(Conta - 1).LOdiritta(i - 1), VarGlobal.Dec_LO, 0)
                                    Else
                                        VarGlobal.ConverteInSessagesimale(VarGlobal.FieldBook(Conta - 1).LOdiritta(i - 1), VarGlobal.Dec_Sec, testo)
                                    End If
                                    myStream.WriteLine(testo)
                                    myStream.WriteLine("CELLTEXT")
                                    myStream.WriteLine(RigheTab.ToString)
                                    myStream.WriteLine("2")
                                    If ComeRappresento = 0 Then
                                        testo = VarGlobal.MyOutFormat(S1, VarGlobal.Dec_LO, 0)
                                    Else
                                        VarGlobal.ConverteInSessagesimale(S1, VarGlobal.Dec_Sec, testo)
                                    End If
                                    myStream.WriteLine(testo)
                                End If

                                ' The squared deviation feeds the standard deviation, and squaring
                                ' makes any sign from the wrap adjustment irrelevant.
                                SqLo += S1 * S1
                                ' Any single horizontal deviation beyond VarGlobal.TolleranzaLO
                                ' rejects the whole group.
                                If Math.Abs(S1) > VarGlobal.TolleranzaLO Then
                                    SqTolleranza = False
                                End If
                            End If
                            If VarGlobal.FieldBook(Conta - 1).LVdiritta(i - 1) > -1 Then
                                ' The vertical deviation has no wrap-around handling, unlike the
                                ' horizontal one.
                                S2 = Math.Abs(VarGlobal.FieldBook(Conta - 1).LVdiritta(i - 1) - MediaLv)

                                If ScriveReport Then
                                    myStream.WriteLine("CELLTEXT")
                                    myStream.WriteLine(RigheTab.ToString)
                                    myStream.WriteLine("3")
                                    If ComeRappresento = 0 Then
                                        testo = VarGlobal.MyOutFormat(VarGlobal.FieldBook(Conta - 1).LVdiritta(i - 1), VarGlobal.Dec_LV, 0)
                                    Else
                                        VarGlobal.ConverteInSessagesimale(VarGlobal.FieldBook(Conta - 1).LVdiritta(i - 1), VarGlobal.Dec_Sec, testo)
                                    End If
                                    myStream.WriteLine(testo)
                                    myStream.WriteLine("CELLTEXT")
                                    myStream.WriteLine(RigheTab.ToString)
                                    myStream.WriteLine("4")
                                    If ComeRappresento = 0 Then
                                        testo = VarGlobal.MyOutFormat(S2, VarGlobal.Dec_LV, 0)
                                    Else
                                        VarGlobal.ConverteInSessagesimale(S2, VarGlobal.Dec_Sec, testo)
                                    End If
                                    myStream.WriteLine(testo)
                                End If

                                SqLv += S2 * S2
                                If Math.Abs(S2) > VarGlobal.TolleranzaLV Then
                                    SqTolleranza = False
                                End If
                            End If
                            ' Distances are checked against VarGlobal.TolleranzaDT in the same
                            ' way, and only positive distances take part.
                            If VarGlobal.FieldBook(Conta - 1).DTdiritta(i - 1) > 0 Then
                                Delta = Math.Abs(VarGlobal.FieldBook(Conta - 1).DTdiritta(i - 1) - MediaDt)
                                If ScriveReport Then
                                    myStream.WriteLine("CELLTEXT")
                                    myStream.WriteLine(RigheTab.ToString)
                                    myStream.WriteLine("5")
                                    myStream.WriteLine(VarGlobal.MyOutFormat(VarGlobal.FieldBook(Conta - 1).DTdiritta(i - 1), VarGlobal.Dec_DT, 0))
                                    myStream.WriteLine("CELLTEXT")
                                    myStream.WriteLine(RigheTab.ToString)
                                    myStream.WriteLine("6")
                                    myStream.WriteLine(VarGlobal.MyOutFormat(Delta, VarGlobal.Dec_DT, 0))
                                End If
                                SqDt += Delta * Delta
                                If Math.Abs(Delta) > VarGlobal.TolleranzaDT Then ' 2.11.29
                                    SqTolleranza = False
                                End If
                            End If
                            ' Reset for each repetition so that the reverse readings of this row
                            ' open at most one new report row.
                            CambiaCampo = False
                            If VarGlobal.FieldBook(Conta - 1).LOrovescia(i - 1) > -1 Then
                                ' Reverse horizontal deviations are plain absolute differences,
                                ' without the full-circle adjustment used for the direct ones.
                                ' They are checked against the same tolerance as the direct
                                ' readings.
                                DiffInvMod = Math.Abs(VarGlobal.FieldBook(Conta - 1).LOrovescia(i - 1) - MediaLoInv)
                                If ScriveReport Then
                                    If CambiaCampo = False Then
                                        RigheTab += 1
                                        CambiaCampo = True
                                    End If
                                    myStream.WriteLine("CELLTEXT")
                                    myStream.WriteLine(RigheTab.ToString)
                                    myStream.WriteLine("1")
                                    If ComeRappresento = 0 Then
                                        testo = VarGlobal.MyOutFormat(VarGlobal.FieldBook(Conta - 1).LOrovescia(i - 1), VarGlobal.Dec_LO, 0)
                                    Else
                                        VarGlobal.ConverteInSessagesimale(VarGlobal.FieldBook(Conta - 1).LOrovescia(i - 1), VarGlobal.Dec_Sec, testo) ' 2.11.30
                                    End If
                                    myStream.WriteLine(testo)
                                    myStream.WriteLine("CELLTEXT")
                                    myStream.WriteLine(RigheTab.ToString)
                                    myStream.WriteLine("2")
                                    If ComeRappresento = 0 Then
                                        testo = VarGlobal.MyOutFormat(DiffInvMod, VarGlobal.Dec_LO, 0)
                                    Else
                                        VarGlobal.ConverteInSessagesimale(DiffInvMod, VarGlobal.Dec_Sec, testo)
                                    End If
                                    myStream.WriteLine(testo)
                                End If
                                SqLoInv += DiffInvMod * DiffInvMod
                                If Math.Abs(DiffInvMod) > VarGlobal.TolleranzaLO Then SqTolleranza = False
                            End If
                            If VarGlobal.FieldBook(Conta - 1).LVrovescia(i - 1) > -1 Then
                                DiffInvModLv = Math.Abs(VarGlobal.FieldBook(Conta - 1).LVrovescia(i - 1) - MediaLvInv)
                                If ScriveReport Then
                                    If CambiaCampo = False Then
                                        RigheTab += 1
                                        CambiaCampo = True
                                    End If
                                    myStream.WriteLine("CELLTEXT")
                                    myStream.WriteLine(RigheTab.ToString)
                                    myStream.WriteLine("3")
                                    If ComeRappresento = 0 Then
                                        testo = VarGlobal.MyOutFormat(VarGlobal.FieldBook(Conta - 1).LVrovescia(i - 1), VarGlobal.Dec_LV, 0)
                                    Else
                                        VarGlobal.ConverteInSessagesimale(VarGlobal.FieldBook(Conta - 1).LVrovescia(i - 1), VarGlobal.Dec_Sec, testo) ' 2.11.30
                                    End If
                                    myStream.WriteLine(testo)
                                    myStream.WriteLine("CELLTEXT")
                                    myStream.WriteLine(RigheTab.ToString)
                                    myStream.WriteLine("4")
                                    If ComeRappresento = 0 Then
                                        testo = VarGlobal.MyOutFormat(DiffInvModLv, VarGlobal.Dec_LV, 0)
                                    Else
                                        VarGlobal.ConverteInSessagesimale(DiffInvModLv, VarGlobal.Dec_Sec, testo)
                                    End If
                                    myStream.WriteLine(testo)
                                End If
                                SqLvInv += DiffInvModLv * DiffInvModLv
                                If Math.Abs(DiffInvModLv) > VarGlobal.TolleranzaLV Then SqTolleranza = False
                            End If
                            If VarGlobal.FieldBook(Conta - 1).DTrovescia(i - 1) > 0 Then
                                DeltaMod = Math.Abs(VarGlobal.FieldBook(Conta - 1).DTrovescia(i - 1) - MediaDtInv)
                                If ScriveReport Then
                                    If CambiaCampo = False Then
                                        RigheTab += 1
                                        CambiaCampo = True
                                    End If
                                    myStream.WriteLine("CELLTEXT")
                                    myStream.WriteLine(RigheTab.ToString)
                                    myStream.WriteLine("5")
                                    myStream.WriteLine(VarGlobal.MyOutFormat(VarGlobal.FieldBook(Conta - 1).DTrovescia(i - 1), VarGlobal.Dec_DT, 0))
                                    myStream.WriteLine("CELLTEXT")
                                    myStream.WriteLine(RigheTab.ToString)
                                    myStream.WriteLine("6")
                                    myStream.WriteLine(VarGlobal.MyOutFormat(DeltaMod, VarGlobal.Dec_DT, 0))
                                End If
                                SqDtInv += DeltaMod * DeltaMod
                                If Math.Abs(DeltaMod) > VarGlobal.TolleranzaDT Then SqTolleranza = False
                            End If
                        End If
                    Next i
                    ' Summary block. It writes a caption row with message 40130 over the deviation
                    ' columns, then a row of direct means with their sample standard deviations,
                    ' then a row of reverse means with theirs, and finally a closing blank row.
                    If ScriveReport Then
                        RigheTab += 1
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("1")
                        myStream.WriteLine("")
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("2")
                        myStream.WriteLine(MsgLoader.GetMsg(40130))
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("4")
                        myStream.WriteLine(MsgLoader.GetMsg(40130))
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("6")
                        myStream.WriteLine(MsgLoader.GetMsg(40130))
                        RigheTab += 1
                        ' The sample standard deviation is sqrt(sum of squares / (n - 1)) and is
                        ' written only when there are at least two readings. For example, readings
                        ' of 100.0000 and 100.0020 give a mean of 100.0010, deviations of 0.0010
                        ' each, and sqrt(0.000002 / 1) ≈ 0.0014.
                        If NumLeture > 1 Then
                            S1 = Math.Sqrt(SqLo / (NumLeture - 1))
                            myStream.WriteLine("CELLTEXT")
                            myStream.WriteLine(RigheTab.ToString)
                            myStream.WriteLine("1")
                            If ComeRappresento = 0 Then
                                testo = VarGlobal.MyOutFormat(MediaLo, VarGlobal.Dec_LO, 0)
                            Else
                                VarGlobal.ConverteInSessagesimale(MediaLo, VarGlobal.Dec_Sec, testo)
                            End If
                            myStream.WriteLine(testo)
                            myStream.WriteLine("CELLTEXT")
                            myStream.WriteLine(RigheTab.ToString)
                            myStream.WriteLine("2")
                            If ComeRappresento = 0 Then
                                testo = VarGlobal.MyOutFormat(S1, VarGlobal.Dec_LO, 0)
                            Else
                                VarGlobal.ConverteInSessagesimale(S1, VarGlobal.Dec_Sec, testo)
                            End If
                            myStream.WriteLine(testo)
                        End If
                        If NumLetureLv > 1 Then
                            S2 = Math.Sqrt(SqLv / (NumLetureLv - 1))
                            myStream.WriteLine("CELLTEXT")
                            myStream.WriteLine(RigheTab.ToString)
                            myStream.WriteLine("3")
                            If ComeRappresento = 0 Then
                                testo = VarGlobal.MyOutFormat(MediaLv, VarGlobal.Dec_LV, 0)
                            Else
                                VarGlobal.ConverteInSessagesimale(MediaLv, VarGlobal.Dec_Sec, testo)
                            End If
                            myStream.WriteLine(testo)
                            myStream.WriteLine("CELLTEXT")
                            myStream.WriteLine(RigheTab.ToString)
                            myStream.WriteLine("4")
                            If ComeRappresento = 0 Then
                                testo = VarGlobal.MyOutFormat(S2, VarGlobal.Dec_LV, 0)
                            Else
                                VarGlobal.ConverteInSessagesimale(S2, VarGlobal.Dec_Sec, testo)
                            End If
                            myStream.WriteLine(testo)
                        End If
                        ' The distance cells are always written. With fewer than two distances the
                        ' deviation shown is 0, and the mean is either the single distance or 0.
                        If NumLetureDt > 1 Then
                            Delta = Math.Sqrt(SqDt / (NumLetureDt - 1))
                        Else
                            Delta = 0.0
                        End If
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("5")
                        myStream.WriteLine(VarGlobal.MyOutFormat(MediaDt, VarGlobal.Dec_DT, 0))
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("6")
                        myStream.WriteLine(VarGlobal.MyOutFormat(Delta, VarGlobal.Dec_DT, 0))
                        ' The reverse summary row is opened by whichever reverse cell comes first.
                        ' The distance cells below open it if neither angle did, so this row is
                        ' always written.
                        CambiaCampo = False
                        If NumLetureInv > 1 Then
                            DiffInvMod = Math.Sqrt(SqLoInv / (NumLetureInv - 1))
                            If CambiaCampo = False Then
                                RigheTab += 1
                                CambiaCampo = True
                            End If
                            myStream.WriteLine("CELLTEXT")
                            myStream.WriteLine(RigheTab.ToString)
                            myStream.WriteLine("1")
                            If ComeRappresento = 0 Then
                                testo = VarGlobal.MyOutFormat(MediaLoInv, VarGlobal.Dec_LO, 0)
                            Else
                                VarGlobal.ConverteInSessagesimale(MediaLoInv, VarGlobal.Dec_Sec, testo)
                            End If
                            myStream.WriteLine(testo)
                            myStream.WriteLine("CELLTEXT")
                            myStream.WriteLine(RigheTab.ToString)
                            myStream.WriteLine("2")
                            If ComeRappresento = 0 Then
                                testo = VarGlobal.MyOutFormat(DiffInvMod, VarGlobal.Dec_LO, 0)
                            Else
                                VarGlobal.ConverteInSessagesimale(DiffInvMod, VarGlobal.Dec_Sec, testo)
                            End If
                            myStream.WriteLine(testo)
                        End If
                        If NumLetureInvLv > 1 Then
                            DiffInvModLv = Math.Sqrt(SqLvInv / (NumLetureInvLv - 1))
                            If CambiaCampo = False Then
                                RigheTab += 1
                                CambiaCampo = True
                            End If
                            myStream.WriteLine("CELLTEXT")
                            myStream.WriteLine(RigheTab.ToString)
                            myStream.WriteLine("3")
                            If ComeRappresento = 0 Then
                                testo = VarGlobal.MyOutFormat(MediaLvInv, VarGlobal.Dec_LV, 0)
                            Else
                                VarGlobal.ConverteInSessagesimale(MediaLvInv, VarGlobal.Dec_Sec, testo)
                            End If
                            myStream.WriteLine(testo)
                            myStream.WriteLine("CELLTEXT")
                            myStream.WriteLine(RigheTab.ToString)
                            myStream.WriteLine("4")
                            If ComeRappresento = 0 Then
                                testo = VarGlobal.MyOutFormat(DiffInvModLv, VarGlobal.Dec_LV, 0)
                            Else
                                VarGlobal.ConverteInSessagesimale(DiffInvModLv, VarGlobal.Dec_Sec, testo)
                            End If
                            myStream.WriteLine(testo)
                        End If
                        If NumLetureInvDt > 1 Then
                            DeltaMod = Math.Sqrt(SqDtInv / (NumLetureInvDt - 1))
                        Else
                            DeltaMod = 0.0#
                        End If
                        If CambiaCampo = False Then
                            RigheTab += 1
                            CambiaCampo = True
                        End If
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("5")
                        myStream.WriteLine(VarGlobal.MyOutFormat(MediaDtInv, VarGlobal.Dec_DT, 0))
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("6")
                        myStream.WriteLine(VarGlobal.MyOutFormat(DeltaMod, VarGlobal.Dec_DT, 0))
                        ' A closing blank row separates this point from the next in the report.
                        RigheTab += 1
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("1")
                        myStream.WriteLine("")
                    End If
                    ' Accept the group: its readings are replaced by the means, the derived values
                    ' are recomputed, and a new record holding them is written at index j.
                    If SqTolleranza = True Then
                        LetturaOrizzontale = MediaLo
                        LetturaVerticale = MediaLv
                        DistanzaInclinata = MediaDt
                        LetturaOrizzontaleInv = MediaLoInv
                        LetturaVerticaleInv = MediaLvInv
                        DistanzaInclinataInv = MediaDtInv
                        ' Recompute the corrected and computed values from the means. This call
                        ' uses the form-level eccentricities, atmosphere, heights and station
                        ' elevation instead of the row's own values. The locals passed here are
                        ' the ones stored into the new record below, so the argument positions
                        ' must stay in this order.
                        Call VarGlobal.CorreggeTutteMisure(EccTrasversale, EccOrizzontale, Temperatura, Pressione, HStazione, Hprisma, QuotaStazione, CoordZ, MediaLo, CoordX, CoordY, MediaLv, LvCorretta, LvCalcolo, MediaDt, DtCorretta, DtCalcolo, DtOrizzontale, Dislivello, CostantePrisma) ' 2.11.43
                        ' Grow the station by one row before shifting, so there is room for the
                        ' inserted record.
                        VarGlobal.Ridimensiona(Conta, ContaPunti + 1)
                        ' SlittaUno is called from the end back down to j + 1, since its argument
                        ' is i + 1. Going downwards keeps the order needed when rows move up by
                        ' one, and leaves index j to be overwritten below.
                        For i = ContaPunti To j Step -1
                            VarGlobal.SlittaUno(Conta, i + 1)
                        Next i
                        EsistonoMedie = True
                        ' Update the caller's count. This also widens the While bound, so the
                        ' shifted rows still fall inside the loop.
                        ContaPunti += 1
                        ' Fill the new record at j. Fields not written here keep whatever the row
                        ' at j already held.
                        VarGlobal.FieldBook(Conta - 1).HpPunto(j - 1) = Hprisma
                        VarGlobal.FieldBook(Conta - 1).LOdiritta(j - 1) = LetturaOrizzontale
                        VarGlobal.FieldBook(Conta - 1).LOrovescia(j - 1) = LetturaOrizzontaleInv
                        VarGlobal.FieldBook(Conta - 1).LOmedia(j - 1) = MediaLo
                        ' CoordX and CoordY carry the horizontal results of CorreggeTutteMisure,
                        ' matched by their argument positions.
                        VarGlobal.FieldBook(Conta - 1).LOcorretta(j - 1) = CoordX
                        VarGlobal.FieldBook(Conta - 1).LOcalcolo(j - 1) = CoordY
                        VarGlobal.FieldBook(Conta - 1).LVdiritta(j - 1) = LetturaVerticale
                        VarGlobal.FieldBook(Conta - 1).LVrovescia(j - 1) = LetturaVerticaleInv
                        VarGlobal.FieldBook(Conta - 1).LVmedia(j - 1) = MediaLv
                        VarGlobal.FieldBook(Conta - 1).LVcorretta(j - 1) = LvCorretta
                        VarGlobal.FieldBook(Conta - 1).LVcalcolo(j - 1) = LvCalcolo
                        VarGlobal.FieldBook(Conta - 1).DTdiritta(j - 1) = DistanzaInclinata
                        VarGlobal.FieldBook(Conta - 1).DTrovescia(j - 1) = DistanzaInclinataInv
                        VarGlobal.FieldBook(Conta - 1).DTcorretta(j - 1) = DtCorretta
                        VarGlobal.FieldBook(Conta - 1).DTmedia(j - 1) = MediaDt
                        VarGlobal.FieldBook(Conta - 1).DTcalcolo(j - 1) = DtCalcolo
                        VarGlobal.FieldBook(Conta - 1).DTorizzontale(j - 1) = DtOrizzontale '  2.5.1
                        VarGlobal.FieldBook(Conta - 1).Dislivello(j - 1) = Dislivello '  2.5.1
                        ' 1 marks the averaged record. Since the While loop only handles rows with
                        ' 0, neither this record nor the rows flagged -10 below are processed
                        ' again.
                        VarGlobal.FieldBook(Conta - 1).AttivoPunto(j - 1) = 1
                        ' Flag every later row with the same name as merged (-10), whatever its
                        ' earlier state was.
                        For i = j + 1 To ContaPunti
                            If VarGlobal.FieldBook(Conta - 1).NomePunto(i - 1) = PuntoLibretto Then VarGlobal.FieldBook(Conta - 1).AttivoPunto(i - 1) = -10
                        Next i
                        ' The station name is added once per averaged or rejected point, so it can
                        ' appear in the list more than once.
                        ListBoxStazioniDaMediare.Items.Add(NomeStazione)
                    Else
                        ' Reject the group: every row with this name from j onward is set to -1
                        ' and passed to IncreContaf with its own index.
                        VarGlobal.FieldBook(Conta - 1).AttivoPunto(j - 1) = -1
                        ListBoxStazioniDaMediare.Items.Add(NomeStazione)
                        Call IncreContaf(NomeStazione, PuntoLibretto, Conta, j, 1)
                        For i = j + 1 To ContaPunti
                            If VarGlobal.FieldBook(Conta - 1).NomePunto(i - 1) = PuntoLibretto Then
                                VarGlobal.FieldBook(Conta - 1).AttivoPunto(i - 1) = -1
                                Call IncreContaf(NomeStazione, PuntoLibretto, Conta, i, 1)
                            End If
                        Next i
                    End If
                End If
            End If
        End While
    End Sub

End Class
