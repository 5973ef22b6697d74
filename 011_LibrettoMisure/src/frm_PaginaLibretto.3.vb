' Handles the forward button of the point-page form. It reads every text box into the form's
' shared fields and stops at the first value it rejects, then writes the result into the FieldBook
' station array. Before writing it can open a slot for the point, either by inserting it at Ipnt
' or by appending it after the last point. Each new value is compared with its matching _attuale
' field after formatting, and that decides whether the station data, the point data, or neither is
' stored. Coordinates and type of a changed station or point are then copied to every same-named
' station and point in the book, and the form hides itself once done.
Imports AppShared
Imports CompDoc
Partial Public Class frm_PaginaLibretto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every Exit Sub after a failed check leaves the form open. The fields read up to that point
    ''' already hold their new values, while FieldBook has not been touched yet.
    ''' </summary>
    Private Sub btnAvanti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAvanti.Click
        Dim t As String = ""
        ' An empty point name is rejected outright. Every numeric box below goes through Val,
        ' which reads the leading numeric part and yields 0 when there is none, so empty text
        ' stores 0 instead of raising.
        NomePunto = txt_NomePunto.Text.Trim
        If NomePunto = "" Then
            MessageBox.Show(MsgLoader.GetMsg(40176), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Try
            ' Val only accepts a period as decimal separator, so a comma is swapped first: "1,55"
            ' becomes "1.55" and gives 1.55.
            HpPunto = Val(txt_Hpalina.Text.Replace(",", "."))
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(40177), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        InfoPunto = txt_InfoPunto.Text.Trim
        t = txt_LOdiritta.Text.Trim
        ' "---" marks a missing face reading and is stored as -1. Any other text is read as a
        ' plain decimal when ComeRappresento is 0; otherwise it is handed with the target field to
        ' ConverteInCentesimale.
        If t = "---" Then
            LOdiritta = -1
        Else
            Try
                ' ComeRappresento is checked for every angle box, but never for distances,
                ' coordinates or station values.
                If ComeRappresento = 0 Then
                    LOdiritta = Val(t.Replace(",", "."))
                Else
                    ConverteInCentesimale(t, LOdiritta)
                End If
            Catch ex As Exception
                MessageBox.Show(MsgLoader.GetMsg(40178), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        End If
        ' The reverse-face horizontal reading follows the same "---" gives -1 rule as the direct
        ' one and shares its message.
        t = txt_LOrovescia.Text.Trim
        If t = "---" Then
            LOrovescia = -1
        Else
            Try
                If ComeRappresento = 0 Then
                    LOrovescia = Val(t.Replace(",", "."))
                Else
                    ConverteInCentesimale(t, LOrovescia)
                End If
            Catch ex As Exception
                MessageBox.Show(MsgLoader.GetMsg(40178), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        End If
        ' At least one face of the horizontal reading must be present; -1 in both means both boxes
        ' held "---".
        If LOdiritta = -1 And LOrovescia = -1 Then
            MessageBox.Show(MsgLoader.GetMsg(40178), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The mean, corrected and computed horizontal values have no "---" branch, so that text
        ' goes straight to Val or to the conversion routine.
        t = txt_LOmedia.Text.Trim
        Try
            If ComeRappresento = 0 Then
                LOmedia = Val(t.Replace(",", "."))
            Else
                ConverteInCentesimale(t, LOmedia)
            End If
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(40178), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        t = txt_LOcorretta.Text.Trim
        Try
            If ComeRappresento = 0 Then
                LOcorretta = Val(t.Replace(",", "."))
            Else
                ConverteInCentesimale(t, LOcorretta)
            End If
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(40178), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        t = txt_LOcalcolo.Text
        Try
            If ComeRappresento = 0 Then
                LOcalcolo = Val(t.Replace(",", "."))
            Else
                ConverteInCentesimale(t, LOcalcolo)
            End If
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(40178), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        ' All five vertical boxes accept "---", each stored as -1, and they report failures with
        ' their own message, 40179.
        t = txt_LVdiritta.Text.Trim
        If t = "---" Then
            LVdiritta = -1
        Else
            Try
                If ComeRappresento = 0 Then
                    LVdiritta = Val(t.Replace(",", "."))
                Else
                    ConverteInCentesimale(t, LVdiritta)
                End If
            Catch ex As Exception
                MessageBox.Show(MsgLoader.GetMsg(40179), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        End If
        t = txt_LVrovescia.Text.Trim
        If t = "---" Then
            LVrovescia = -1
        Else
            Try
                If ComeRappresento = 0 Then
                    LVrovescia = Val(t.Replace(",", "."))
                Else
                    ConverteInCentesimale(t, LVrovescia)
                End If
            Catch ex As Exception
                MessageBox.Show(MsgLoader.GetMsg(40179), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        End If
        t = txt_LVmedia.Text.Trim
        If t = "---" Then
            LVmedia = -1
        Else
            Try
                If ComeRappresento = 0 Then
                    LVmedia = Val(t.Replace(",", "."))
                Else
                    ConverteInCentesimale(t, LVmedia)
                End If
            Catch ex As Exception
                MessageBox.Show(MsgLoader.GetMsg(40179), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        End If
        t = txt_LVcorretta.Text.Trim
        If t = "---" Then
            LVcorretta = -1
        Else
            Try
                If ComeRappresento = 0 Then
                    LVcorretta = Val(t.Replace(",", "."))
                Else
                    ConverteInCentesimale(t, LVcorretta)
                End If
            Catch ex As Exception
                MessageBox.Show(MsgLoader.GetMsg(40179), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        End If
        t = txt_LVcalcolo.Text
        If t = "---" Then
            LVcalcolo = -1
        Else
            Try
                If ComeRappresento = 0 Then
                    LVcalcolo = Val(t.Replace(",", "."))
                Else
                    ConverteInCentesimale(t, LVcalcolo)
                End If
            Catch ex As Exception
                MessageBox.Show(MsgLoader.GetMsg(40179), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        End If
        ' For distances "---" is stored as 0 rather than -1, and no angle conversion applies: the
        ' text is always read as a decimal.
        t = txt_DTdiritta.Text.Trim
        If t = "---" Then
            DTdiritta = 0
        Else
            Try
                DTdiritta = Val(t.Replace(",", "."))
            Catch ex As Exception
                MessageBox.Show(MsgLoader.GetMsg(40180), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        End If
        t = txt_DTrovescia.Text.Trim
        If t = "---" Then
            DTrovescia = 0
        Else
            Try
                DTrovescia = Val(t.Replace(",", "."))
            Catch ex As Exception
                MessageBox.Show(MsgLoader.GetMsg(40180), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        End If
        t = txt_DTmedia.Text.Trim
        If t = "---" Then
            DTmedia = 0
        Else
            Try
                DTmedia = Val(t.Replace(",", "."))
            Catch ex As Exception
                MessageBox.Show(MsgLoader.GetMsg(40180), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        End If
        t = txt_DTcorretta.Text.Trim
        If t = "---" Then
            DTcorretta = 0
        Else
            Try
                DTcorretta = Val(t.Replace(",", "."))
            Catch ex As Exception
                MessageBox.Show(MsgLoader.GetMsg(40180), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        End If
        t = txt_DTcalcolo.Text.Trim
        If t = "---" Then
            DTcalcolo = 0
        Else
            Try
                DTcalcolo = Val(t.Replace(",", "."))
            Catch ex As Exception
                MessageBox.Show(MsgLoader.GetMsg(40180), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        End If
        ' Horizontal distance, height difference, eccentricities, temperature, pressure and prism
        ' constant have no "---" option; empty text gives 0 through Val.
        Try
            DtOrizzontale = Val(txt_DTorizzontale.Text.Trim.Replace(",", "."))
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(40180), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        Try
            Dislivello = Val(txt_Dislivello_1.Text.Trim.Replace(",", "."))
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(40181), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        Try
            EccTrasversale = Val(txt_eccentricitàT.Text.Trim.Replace(",", "."))
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(40182), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        Try
            EccOrizzontale = Val(txt_eccentricitàO.Text.Trim.Replace(",", "."))
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(40182), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        Try
            Temperatura = Val(txt_temperatura.Text.Trim.Replace(",", "."))
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(40183), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        Try
            Pressione = Val(txt_pressione.Text.Trim.Replace(",", "."))
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(40184), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        Try
            CostantePrisma = Val(txt_costanteprisma.Text.Trim.Replace(",", "."))
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(40184), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        Try
            ' Both coordinates share one Try and one message, so a failure in either reports the
            ' same text.
            Est = Val(txt_est.Text.Trim.Replace(",", "."))
            Nord = Val(txt_nord.Text.Trim.Replace(",", "."))
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(40185), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        Try
            Quota = Val(txt_quota.Text.Trim.Replace(",", "."))
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(40186), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        NomeStazione = txt_nomestazione.Text.Trim
        ' The station name is the second required text. An empty one stops here after all point
        ' values have already been read into the fields.
        If NomeStazione = "" Then
            MessageBox.Show(MsgLoader.GetMsg(40187), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Try
            HStazione = Val(txt_Hstrumentale.Text.Trim.Replace(",", "."))
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(40188), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        infostazione = txt_infostazione.Text
        Try
            EstStaz = Val(txt_estStazione.Text.Trim.Replace(",", "."))
            NordStaz = Val(txt_nordStazione.Text.Trim.Replace(",", "."))
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(40189), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        Try
            QuotaStazione = Val(txt_quotaStazione.Text.Trim.Replace(",", "."))
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(40190), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        ' The date is kept as raw text and later compared as text, with no formatting.
        TempoMisura = txt_date.Text
        ' If none of a group's radio buttons is checked, TipoPunto or TipoStazione keeps whatever
        ' value it held before.
        If RadioButtonProvvisorie.Checked Then TipoPunto = opPuntoMis.TP_Misurato
        If RadioButtonCalcolate.Checked Then TipoPunto = opPuntoMis.TP_Calcolato
        If RadioButtonNote.Checked Then TipoPunto = opPuntoMis.TP_Noto
        If RadioButtonProvvisorieStazione.Checked Then TipoStazione = opPuntoMis.TP_Misurato
        If RadioButtonCalcolateStazione.Checked Then TipoStazione = opPuntoMis.TP_Calcolato
        If RadioButtonNoteStazione.Checked Then TipoStazione = opPuntoMis.TP_Noto
        Try
            ' An empty or non-numeric layer box gives 0 through Val; the fallback to 1 applies
            ' only if Val throws.
            StratoPunto = Val(txt_strato.Text.Trim)
        Catch ex As Exception
            StratoPunto = 1
        End Try
        ' Insertion grows the station's point arrays by one, with Npt taken before Ridimensiona so
        ' it is the old count. It then walks from the end down to Ipnt. With 5 points and Ipnt =
        ' 3, SlittaUno is called with 6, 5 and 4 in that order, so a higher slot is always handled
        ' before a lower one.
        If Inserimentolinea Then
            Dim Npt As Integer = FieldBook(Istaz - 1).NomePunto.Length
            Ridimensiona(Istaz, Npt + 1)
            For iq As Integer = Npt To Ipnt Step -1
                SlittaUno(Istaz, iq + 1)
            Next
        End If
        ' Appending grows the arrays to count + 1 and points Ipnt at that new last position; 5
        ' points give Ipnt = 6. Istaz counts from 1, hence Istaz - 1 for the array index.
        If AggiungeLinea Then
            Dim Npt As Integer = FieldBook(Istaz - 1).NomePunto.Length + 1
            Ridimensiona(Istaz, Npt)
            Ipnt = Npt
        End If
        ' A new insertion always counts as a station change. Otherwise each station value is
        ' compared with its _attuale field after MyOutFormat with the matching decimal setting, so
        ' two numbers whose formatted text matches count as equal. For example, 10.0004 and
        ' 10.0001 are equal if both format as 10.000.
        ModificaStazione = False
        If nuovoInserimento Then
            ModificaStazione = True
        Else
            If NomeStazione <> NomeStazione_attuale Or MyOutFormat(HStazione, Dec_HP, 0) <> MyOutFormat(HStazione_attuale, Dec_HP, 0) _
            Or MyOutFormat(EstStaz, Dec_Coord, 0) <> MyOutFormat(EstStaz_attuale, Dec_Coord, 0) _
                    Or MyOutFormat(NordStaz, Dec_Coord, 0) <> MyOutFormat(NordStaz_attuale, Dec_Coord, 0) _
                    Or MyOutFormat(QuotaStazione, Dec_Quota, 0) <> MyOutFormat(QuotaStazione_attuale, Dec_Quota, 0) _
                    Or infostazione <> infostazione_attuale _
                    Or TipoStazione <> TipoStazione_attuale Then
                ' A station change must be confirmed. Answering No jumps to fine, which skips
                ' every write below and leaves the form visible; any slot opened above for the
                ' point stays in place.
                If MessageBox.Show(MsgLoader.GetMsg(40191), MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then GoTo fine
                ModificaStazione = True
            End If
        End If
        ' The wait cursor is set only after the prompt, so leaving through fine never leaves it
        ' showing.
        Me.Cursor = Cursors.WaitCursor
        ModificaPuntoSemplice = False
        ModificaPuntoControllo = False
        ' ModificaPuntoControllo covers only the name and the three mean values;
        ' ModificaPuntoSemplice below covers every other point field. Inside this method either
        ' flag leads to the same store.
        If NomePunto_attuale <> NomePunto Or MyOutFormat(LOmedia_attuale, Dec_LO, 0) <> MyOutFormat(LOmedia, Dec_LO, 0) _
            Or MyOutFormat(LVmedia_attuale, Dec_LV, 0) <> MyOutFormat(LVmedia, Dec_LV, 0) _
            Or MyOutFormat(DTmedia_attuale, Dec_DT, 0) <> MyOutFormat(DTmedia, Dec_DT, 0) Then _
            ModificaPuntoControllo = True


        ' CodicePunto is not read from the form in this method, so its comparison reflects
        ' whatever value the field already held.
        If MyOutFormat(HpPunto_attuale, Dec_HP, 0) <> MyOutFormat(HpPunto, Dec_HP, 0) Or InfoPunto_attuale <> InfoPunto _
            Or CodicePunto_attuale <> CodicePunto _
            Or MyOutFormat(LOdiritta_attuale, Dec_LO, 0) <> MyOutFormat(LOdiritta, Dec_LO, 0) _
            Or MyOutFormat(LOrovescia_attuale, Dec_LO, 0) <> MyOutFormat(LOrovescia, Dec_LO, 0) _
            Or MyOutFormat(LOcorretta_attuale, Dec_LO, 0) <> MyOutFormat(LOcorretta, Dec_LO, 0) _
            Or MyOutFormat(LOcalcolo_attuale, Dec_LO, 0) <> MyOutFormat(LOcalcolo, Dec_LO, 0) _
            Or MyOutFormat(LVdiritta_attuale, Dec_LV, 0) <> MyOutFormat(LVdiritta, Dec_LV, 0) _
            Or MyOutFormat(LVrovescia_attuale, Dec_LV, 0) <> MyOutFormat(LVrovescia, Dec_LV, 0) _
            Or MyOutFormat(LVcorretta_attuale, Dec_LV, 0) <> MyOutFormat(LVcorretta, Dec_LV, 0) _
            Or MyOutFormat(LVcalcolo_attuale, Dec_LV, 0) <> MyOutFormat(LVcalcolo, Dec_LV, 0) _
            Or MyOutFormat(DTdiritta_attuale, Dec_DT, 0) <> MyOutFormat(DTdiritta, Dec_DT, 0) _
            Or MyOutFormat(DTrovescia_attuale, Dec_DT, 0) <> MyOutFormat(DTrovescia, Dec_DT, CInt(DTrovescia)) _
            Or MyOutFormat(DTcorretta_attuale, Dec_DT, 0) <> MyOutFormat(DTcorretta, Dec_DT, 0) _
            Or MyOutFormat(DTcalcolo_attualee, Dec_DT, 0) <> MyOutFormat(DTcalcolo, Dec_DT, 0) _
            Or MyOutFormat(DtOrizzontale_attuale, Dec_DT, 0) <> MyOutFormat(DtOrizzontale, Dec_DT, 0) _
            Or MyOutFormat(Dislivello_attuale, Dec_Quota, 0) <> MyOutFormat(Dislivello, Dec_Quota, 0) _
            Or MyOutFormat(Temperatura_attuale, Dec_TP, 0) <> MyOutFormat(Temperatura, Dec_TP, 0) _
            Or MyOutFormat(Pressione_attuale, Dec_TP, 0) <> MyOutFormat(Pressione, Dec_TP, 0) _
            Or MyOutFormat(EccTrasversale_attuale, Dec_ECC, 0) <> MyOutFormat(EccTrasversale, Dec_ECC, 0) _
            Or MyOutFormat(EccOrizzontale_attuale, Dec_ECC, 0) <> MyOutFormat(EccOrizzontale, Dec_ECC, 0) _
            Or MyOutFormat(CostantePrisma_attuale, Dec_DT, 0) <> MyOutFormat(CostantePrisma, Dec_DT, 0) _
            Or TipoPunto_attuale <> TipoPunto _
            Or MyOutFormat(Est_attuale, Dec_Coord, 0) <> MyOutFormat(Est, Dec_Coord, 0) _
            Or MyOutFormat(Nord_attuale, Dec_Coord, 0) <> MyOutFormat(Nord, Dec_Coord, 0) _
            Or MyOutFormat(Quota_attuale, Dec_Quota, 0) <> MyOutFormat(Quota, Dec_Quota, 0) _
            Or tempoMisura_attuale <> TempoMisura Then _
            ModificaPuntoSemplice = True
        ' The edited station record receives every station value. Other records only receive
        ' coordinates and type when they share the name, never height or info.
        If ModificaStazione Then
            FieldBook(Istaz - 1).NomeStazione = NomeStazione
            FieldBook(Istaz - 1).HsStazione = HStazione
            FieldBook(Istaz - 1).InfoStazione = infostazione
            FieldBook(Istaz - 1).CoordinateStazione.x = EstStaz
            FieldBook(Istaz - 1).CoordinateStazione.y = NordStaz
            FieldBook(Istaz - 1).CoordinateStazione.z = QuotaStazione
            FieldBook(Istaz - 1).TipoStazione = TipoStazione
            Try
                ' Another station with the same name takes the new coordinates and type, and so
                ' does any point named like this station inside another station. The edited
                ' station's own points are skipped because of iz <> Istaz. CoordinatePunto and
                ' TipoPunto are indexed by the same position as NomePunto. An exception stops the
                ' copying where it happened and is ignored.
                For iz As Integer = 1 To FieldBook.Length
                    If iz <> Istaz Then
                        If FieldBook(iz - 1).NomeStazione = NomeStazione Then
                            FieldBook(iz - 1).CoordinateStazione.x = EstStaz
                            FieldBook(iz - 1).CoordinateStazione.y = NordStaz
                            FieldBook(iz - 1).CoordinateStazione.z = QuotaStazione
                            FieldBook(iz - 1).TipoStazione = TipoStazione
                        End If
                        ' A station with no points has NomePunto set to Nothing; the If yields 0
                        ' and the inner loop does not run.
                        For ipi As Integer = 1 To If(FieldBook(iz - 1).NomePunto Is Nothing, 0, FieldBook(iz - 1).NomePunto.Length)
                            If FieldBook(iz - 1).NomePunto(ipi - 1) = NomeStazione Then
                                FieldBook(iz - 1).CoordinatePunto(ipi - 1).x = EstStaz
                                FieldBook(iz - 1).CoordinatePunto(ipi - 1).y = NordStaz
                                FieldBook(iz - 1).CoordinatePunto(ipi - 1).z = QuotaStazione
                                FieldBook(iz - 1).TipoPunto(ipi - 1) = TipoStazione
                            End If
                        Next
                    End If
                Next
            Catch ex As Exception

            End Try
        End If
        If ModificaPuntoSemplice Or ModificaPuntoControllo Then
            ' Correction runs before SetMemoPunto, which then receives the same variables together
            ' with Istaz and Ipnt. Values such as Latitudine, SchedaPunto, PhotoPunto and
            ' AttivoPunto are passed as they stand, since this form does not read them.
            CorreggeTutteMisure(EccTrasversale, EccOrizzontale, Temperatura, Pressione, HStazione, HpPunto, QuotaStazione, Quota, LOmedia, LOcorretta, LOcalcolo, LVmedia, LVcorretta, LVcalcolo, DTmedia, DTcorretta, DTcalcolo, DtOrizzontale, Dislivello, CostantePrisma)
            SetMemoPunto(False, Istaz, Ipnt, NomePunto, HpPunto, InfoPunto, CodicePunto, LOdiritta, LOrovescia, LOmedia, LOcorretta, LOcalcolo, LVdiritta, LVrovescia, LVmedia, LVcorretta, LVcalcolo, DTdiritta, DTrovescia, DTmedia, DTcorretta, DTcalcolo, DtOrizzontale, Dislivello, Temperatura, Pressione, EccTrasversale, EccOrizzontale, CostantePrisma, TipoPunto, Est, Nord, Quota, Latitudine, Longitudine, Altitudine, CShort(SchedaPunto), PhotoPunto, StratoPunto, AttivoPunto, TempoMisura, 0, 0, 0)
            ' EsistonoMedie is set only when the name occurs at least three times in this station.
            ' Kbul starts at -1, so matches take it to 0, 1 and then 2, and only 2 passes Kbul >
            ' 1. Once true, the flag is not cleared here.
            If Not EsistonoMedie Then
                Dim Kbul As Int16 = -1
                For inp As Integer = 1 To FieldBook(Istaz - 1).NomePunto.Length
                    If FieldBook(Istaz - 1).NomePunto(inp - 1) = NomePunto Then
                        Kbul += 1
                        If Kbul > 1 Then
                            EsistonoMedie = True
                            Exit For
                        End If
                    End If
                Next
            End If
            Try
                ' The point's coordinates and type, but none of its measurements, are copied to
                ' another station named like the point and to every same-named point in other
                ' stations. The same three-matches rule, counted per station, can set
                ' EsistonoMedie without leaving the loop. An exception ends the copying silently.
                For iz As Integer = 1 To FieldBook.Length
                    If iz <> Istaz Then
                        If FieldBook(iz - 1).NomeStazione = NomePunto Then
                            FieldBook(iz - 1).CoordinateStazione.x = Est
                            FieldBook(iz - 1).CoordinateStazione.y = Nord
                            FieldBook(iz - 1).CoordinateStazione.z = Quota
                            FieldBook(iz - 1).TipoStazione = TipoPunto
                        End If
                        Dim Kcont As Int16 = -1
                        For ipi As Integer = 1 To If(FieldBook(iz - 1).NomePunto Is Nothing, 0, FieldBook(iz - 1).NomePunto.Length)
                            If FieldBook(iz - 1).NomePunto(ipi - 1) = NomePunto Then
                                Kcont += 1
                                If Kcont > 1 Then EsistonoMedie = True
                                FieldBook(iz - 1).CoordinatePunto(ipi - 1).x = Est
                                FieldBook(iz - 1).CoordinatePunto(ipi - 1).y = Nord
                                FieldBook(iz - 1).CoordinatePunto(ipi - 1).z = Quota
                                FieldBook(iz - 1).TipoPunto(ipi - 1) = TipoPunto
                            End If
                        Next
                    End If
                Next
            Catch ex As Exception

            End Try
        End If
        ' Reached only when the store path runs to its end. The No answer above bypasses both the
        ' cursor reset and Hide, so the form stays open for editing.
        Me.Cursor = Cursors.Default
        Me.Hide()
fine:
    End Sub
End Class
