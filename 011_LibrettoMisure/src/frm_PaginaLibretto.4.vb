' Shows and edits one line of a field book: the readings taken from a station to a point in both
' telescope faces, with their means, residuals and corrected values. LineaSelezionata loads the
' station from FieldBook and the point through LeggePunto into shared working variables and keeps
' a copy of each value as loaded. It then calls ScrivePagina, which recomputes means, residuals
' and corrections and writes every field. Editing uses a KeyDown/TextChanged pair: InKeyCarattere
' sets ConfermaCarattere for accepted keys, and the matching TextChanged handler parses the text
' into its variable and calls ScrivePagina again, with a focus flag keeping the edited box's raw
' text. Picture-box buttons open the parameters dialog, reload the line, or mark the station or
' point as deleted and hide the form.
Imports AppShared
Imports ArchPunti

Partial Public Class frm_PaginaLibretto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets a unit suffix on the angular column labels, then loads and displays the selected line.
    ''' The labels are written after ApplicaMessaggi, so within this handler the suffixed texts are
    ''' the last ones they receive.
    ''' </summary>
    Private Sub frm_PaginaLibretto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim el As String

        ApplicaMessaggi()

        'rappresentazione angolare in centesimali o sessagesimali
        If ComeRappresento = 0 Then
            el = "(g)"
        Else
            el = "(°)"
        End If
        lbl_Diritta.Text = MsgLoader.GetMsg(40083) + " " + el
        lbl_Rovescia.Text = MsgLoader.GetMsg(40084) + " " + el
        lbl_Media.Text = MsgLoader.GetMsg(40085) + " " + el
        lbl_Residuo.Text = MsgLoader.GetMsg(40086) + " " + el
        lbl_Corretta.Text = MsgLoader.GetMsg(40171) + " " + el
        lbl_Calcolo.Text = MsgLoader.GetMsg(40170) + " " + el

        'visualizza la linea selezionata
        LineaSelezionata()

    End Sub
    ''' <summary>
    ''' Loads the line at station Istaz and point Ipnt into the working variables and displays it.
    ''' Both indices are 1-based, hence the -1 on FieldBook. The restore button calls this again, so
    ''' it also discards edits held in the working variables.
    ''' </summary>
    Sub LineaSelezionata()
        'Legge dati della stazione dal file delle Coordinate
        NomeStazione = FieldBook(Istaz - 1).NomeStazione
        HStazione = FieldBook(Istaz - 1).HsStazione
        infostazione = FieldBook(Istaz - 1).InfoStazione
        EstStaz = FieldBook(Istaz - 1).CoordinateStazione.x
        NordStaz = FieldBook(Istaz - 1).CoordinateStazione.y
        QuotaStazione = FieldBook(Istaz - 1).CoordinateStazione.z
        TipoStazione = FieldBook(Istaz - 1).TipoStazione

        ' The _attuale copies keep the station values as loaded, apart from the working variables
        ' that the edit handlers overwrite.
        EstStaz_attuale = EstStaz
        NordStaz_attuale = NordStaz
        QuotaStazione_attuale = QuotaStazione
        NomeStazione_attuale = NomeStazione
        HStazione_attuale = HStazione
        infostazione_attuale = infostazione
        TipoStazione_attuale = TipoStazione

        ' LeggePunto is given the station and point indices together with every point variable;
        ' the values these variables hold afterwards are what this method copies and displays.
        LeggePunto(Istaz, Ipnt, NomePunto, HpPunto, InfoPunto, CodicePunto, LOdiritta, LOrovescia, LOmedia, LOcorretta, LOcalcolo, LVdiritta, LVrovescia, _
                    LVmedia, LVcorretta, LVcalcolo, DTdiritta, DTrovescia, DTmedia, DTcorretta, DTcalcolo, DtOrizzontale, Dislivello, Temperatura, Pressione, _
                    EccTrasversale, EccOrizzontale, CostantePrisma, TipoPunto, Est, Nord, Quota, Latitudine, Longitudine, Altitudine, SchedaPunto, _
                    PhotoPunto, StratoPunto, AttivoPunto, _
                    LayerPunto, ColoreSimbPunto, ColoreTxtPunto, _
                    DimSimbPunto, RotSimbPunto, HFontPunto, NomeFontPunto, offDxp, offDyp, _
                    SimboloPunto, TempoMisura)

        ' Copies of the point as read. ScrivePagina and the edit handlers change only the working
        ' variables, never these copies.
        NomePunto_attuale = NomePunto
        HpPunto_attuale = HpPunto
        InfoPunto_attuale = InfoPunto
        CodicePunto_attuale = CodicePunto
        LOdiritta_attuale = LOdiritta
        LOrovescia_attuale = LOrovescia
        LOmedia_attuale = LOmedia
        LOcorretta_attuale = LOcorretta
        LOcalcolo_attuale = LOcalcolo
        LVdiritta_attuale = LVdiritta
        LVrovescia_attuale = LVrovescia
        LVmedia_attuale = LVmedia
        LVcorretta_attuale = LVcorretta
        LVcalcolo_attuale = LVcalcolo
        DTdiritta_attuale = DTdiritta
        DTrovescia_attuale = DTrovescia
        DTmedia_attuale = DTmedia
        DTcorretta_attuale = DTcorretta
        DTcalcolo_attualee = DTcalcolo
        DtOrizzontale_attuale = DtOrizzontale
        Dislivello_attuale = Dislivello
        Temperatura_attuale = Temperatura
        Pressione_attuale = Pressione
        EccTrasversale_attuale = EccTrasversale
        EccOrizzontale_attuale = EccOrizzontale
        CostantePrisma_attuale = CostantePrisma
        TipoPunto_attuale = TipoPunto
        Est_attuale = Est
        Nord_attuale = Nord
        Quota_attuale = Quota
        tempoMisura_attuale = TempoMisura


        'Scrive nei TextBox la linea attuale
        ScrivePagina()


    End Sub
    ''' <summary>
    ''' Paints a 40-pixel white band across the top of the client area and draws the icon at 10,5,
    ''' sized 30x30. The brush is disposed at the end because GDI+ brushes hold unmanaged resources.
    ''' </summary>
    Private Sub frm_PaginaLibretto_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        'colora PictureBox
        Dim newsolidbrush As New SolidBrush(Color.White)
        e.Graphics.FillRectangle(newsolidbrush, 0, 0, Me.ClientRectangle.Width, 40)
        ' lbl_istruz takes the brush colour so it blends into the band.
        lbl_istruz.BackColor = newsolidbrush.Color
        e.Graphics.DrawImage(My.Resources.LibrettoEsistente32, 10, 5, 30, 30)

        newsolidbrush.Dispose()

    End Sub

    ''' <summary>
    ''' Recomputes means, residuals and corrections from the working variables and writes every
    ''' field of the page. Missing readings use sentinels: -1 for angles and 0 or less for
    ''' distances, both shown as "---". When a Focus flag is set, the box being edited keeps its own
    ''' text instead of being reformatted, so the user's typing is not rewritten mid-entry. Fuori is
    ''' set when an angular residual exceeds its tolerance but is never cleared here.
    ''' </summary>
    Sub ScrivePagina()
        ' Starts empty because the sexagesimal branches hand el to ConverteInSessagesimale to
        ' fill.
        Dim el As String = ""

        txt_NomePunto.Text = NomePunto
        txt_Hpalina.Text = MyOutFormat(HpPunto, Dec_HP, 0)
        txt_InfoPunto.Text = InfoPunto
        ' A horizontal reading of -1 means no reading; 0 is a valid reading and is shown.
        If LOdiritta > -1 Then
            'come la rappresento?
            If ComeRappresento = 0 Then 'centesimale

                'se sta modificando il testo non ne cambio il formato
                If FocusLoD Then
                    el = txt_LOdiritta.Text
                Else
                    el = MyOutFormat(LOdiritta, Dec_LO, 0)


                End If

            Else
                'se sta modificando il testo non ne cambio il formato
                If FocusLoD Then
                    el = txt_LOdiritta.Text
                Else
                    ConverteInSessagesimale(LOdiritta, Dec_Sec, el)
                End If

            End If
        Else
            el = "---"
        End If
        txt_LOdiritta.Text = el
        If LOrovescia > -1 Then
            'come la rappresento?
            If ComeRappresento = 0 Then 'centesimale
                'se sta modificando il testo non ne cambio il formato
                If FocusLoR Then
                    el = txt_LOrovescia.Text
                Else
                    el = MyOutFormat(LOrovescia, Dec_LO, 0)
                End If

            Else
                'se sta modificando il testo non ne cambio il formato
                If FocusLoR Then
                    el = txt_LOrovescia.Text
                Else
                    ConverteInSessagesimale(LOrovescia, Dec_Sec, el)
                End If

            End If
        Else
            el = "---"
        End If
        txt_LOrovescia.Text = el
        ' Colours and residual are reset on every pass, so a red mark from an earlier
        ' out-of-tolerance result disappears once the readings agree.
        txt_LOmedia.BackColor = Color.White
        txt_LOresiduo.BackColor = Color.White
        txt_LOresiduo.Text = "---"
        ' With a single face, the mean is that face's reading and the residual stays "---".
        LOmedia = -1
        If LOdiritta <> -1 Then
            LOmedia = LOdiritta
        ElseIf LOrovescia <> -1 Then
            LOmedia = LOrovescia
        End If
        ' The face-right reading differs by about 200 gon from face-left, so it is shifted by 200
        ' towards face-left before averaging. Example: diritta 50.0000, rovescia 250.0020 gives
        ' lor 50.0020 and mean 50.0010. Example: diritta 350.0000, rovescia 150.0020 gives lor
        ' 350.0020 and mean 350.0010.
        If LOdiritta > -1 And LOrovescia > -1 Then
            Dim lor As Double = LOrovescia
            Dim residuo As Double
            If LOdiritta > LOrovescia Then
                lor = LOrovescia + 200
            Else
                lor = LOrovescia - 200
            End If
            LOmedia = (LOdiritta + lor) / 2
            'calcola il residuo
            residuo = Math.Abs(LOmedia - LOdiritta)
            'come la rappresento?
            If ComeRappresento = 0 Then 'centesimale
                el = MyOutFormat(residuo, Dec_LO, 0)
            Else
                ConverteInSessagesimale(residuo, Dec_Sec, el)
            End If
            txt_LOresiduo.Text = el
            'verifica tolleranza lo
            If residuo > TolleranzaLO Then
                txt_LOmedia.BackColor = Color.Red
                txt_LOresiduo.BackColor = Color.Red
                Fuori = True
            End If

            '(il centro a volte è 0 gon, a volte 200 gon --> l'operatore deve visualizzare il valore che assumerebbe nella
            'lettura dello strumento) 
            If LOmedia < 0 Then LOmedia += 400
            ' Together with the negative check before it, this brings the shifted mean back into
            ' 0-400. Example: diritta 0.0100, rovescia 199.9700 gives lor -0.0300, mean -0.0100,
            ' shown as 399.9900. Example: diritta 399.9500, rovescia 200.1000 gives mean 400.0250,
            ' shown as 0.0250. A mean of exactly 400 is left as it is.
            If LOmedia > 400 Then LOmedia -= 400
        End If
        'scrive LOmedia
        If LOmedia > -1 Then
            'come la rappresento?
            If ComeRappresento = 0 Then 'centesimale
                ' Means are computed, never typed, so they have no focus rule and are always
                ' reformatted.
                el = MyOutFormat(LOmedia, Dec_LO, 0)
            Else
                ConverteInSessagesimale(LOmedia, Dec_Sec, el)
            End If
        Else
            el = "---"
        End If
        txt_LOmedia.Text = el
        ' Zenith readings follow the same missing-value and focus rules as the horizontal ones.
        If LVdiritta > -1 Then
            If ComeRappresento = 0 Then 'centesimale
                If FocusLvD Then
                    el = txt_LVdiritta.Text
                Else
                    el = MyOutFormat(LVdiritta, Dec_LO, 0)
                End If
            Else
                If FocusLvD Then
                    el = txt_LVdiritta.Text
                Else
                    ConverteInSessagesimale(LVdiritta, Dec_Sec, el)
                End If

            End If
        Else
            el = "---"
        End If
        txt_LVdiritta.Text = el
        If LVrovescia > -1 Then
            'come la rappresento?
            If ComeRappresento = 0 Then 'centesimale
                If FocusLvR Then
                    el = txt_LVrovescia.Text
                Else
                    el = MyOutFormat(LVrovescia, Dec_LO, 0)
                End If
            Else
                If FocusLvR Then
                    el = txt_LVrovescia.Text
                Else
                    ConverteInSessagesimale(LVrovescia, Dec_Sec, el)
                End If

            End If
        Else
            el = "---"
        End If
        txt_LVrovescia.Text = el
        txt_LVmedia.BackColor = Color.White
        txt_LVresiduo.BackColor = Color.White
        txt_LVresiduo.Text = "---"
        LVmedia = -1

        ' A single zenith face stands as the mean, with no residual.
        If LVdiritta <> -1 Then
            LVmedia = LVdiritta
        ElseIf LVrovescia <> -1 Then
            LVmedia = LVrovescia
        End If

        ' Zenith angles in the two faces sum to about 400 gon, so face-right becomes its face-left
        ' equivalent as 400 - LVrovescia. Example: diritta 98.0000, rovescia 302.0040 gives vr
        ' 97.9960, mean 97.9980 and residual 0.0020. No wrap is applied here.
        If LVdiritta > -1 And LVrovescia > -1 Then
            'calcola rovescia
            Dim vr As Double = 400 - LVrovescia
            LVmedia = (LVdiritta + vr) / 2
            'calcola il residuo
            Dim residuo As Double = Math.Abs(LVmedia - LVdiritta)
            'come la rappresento?
            If ComeRappresento = 0 Then 'centesimale
                el = MyOutFormat(residuo, Dec_LO, 0)
            Else
                ConverteInSessagesimale(residuo, Dec_Sec, el)
            End If
            txt_LVresiduo.Text = el
            'verifica tolleranza lv
            If residuo > TolleranzaLV Then
                txt_LVmedia.BackColor = Color.Red
                txt_LVresiduo.BackColor = Color.Red
                Fuori = True
            End If
        End If
        'scrive LVmedia
        If LVmedia > -1 Then
            'come la rappresento?
            If ComeRappresento = 0 Then 'centesimale
                el = MyOutFormat(LVmedia, Dec_LV, 0)
            Else
                ConverteInSessagesimale(LVmedia, Dec_Sec, el)
            End If
        Else
            el = "---"
        End If
        txt_LVmedia.Text = el
        ' Distances use 0 as the missing value, so only positive readings are shown or averaged.
        If DTdiritta > 0 Then
            'se sta modificando il testo non ne cambio il formato
            If FocusDtD Then
                el = txt_DTdiritta.Text
            Else
                el = MyOutFormat(DTdiritta, Dec_DT, 0)
            End If
        Else
            el = "---"
        End If
        txt_DTdiritta.Text = el
        If DTrovescia > 0 Then
            'se sta modificando il testo non ne cambio il formato
            If FocusDtR Then
                el = txt_DTrovescia.Text
            Else

                el = MyOutFormat(DTrovescia, Dec_DT, 0)
            End If

        Else
            el = "---"
        End If
        txt_DTrovescia.Text = el
        txt_DTmedia.BackColor = Color.White
        txt_DTResiduo.BackColor = Color.White
        txt_DTResiduo.Text = "---"
        DTmedia = 0
        If DTdiritta > 0 Then
            DTmedia = DTdiritta
        ElseIf DTrovescia > 0 Then
            DTmedia = DTrovescia
        End If

        ' Distances need no face conversion: 100.000 and 100.040 give mean 100.020 and residual
        ' 0.020. Going over TolleranzaDT only colours the boxes; it does not raise Fuori.
        If DTdiritta > 0 And DTrovescia > 0 Then
            DTmedia = (DTdiritta + DTrovescia) / 2
            'calcola il residuo
            Dim residuo As Double = Math.Abs(DTdiritta - DTmedia)
            txt_DTResiduo.Text = MyOutFormat(residuo, Dec_Coord, 0)
            'verifica tolleranza DT
            If residuo > TolleranzaDT Then
                txt_DTmedia.BackColor = Color.Red
                txt_DTResiduo.BackColor = Color.Red
            End If
        End If
        'scrive DTmedia
        If DTmedia > 0 Then
            el = MyOutFormat(DTmedia, Dec_DT, 0)
        Else
            el = "---"
        End If
        txt_DTmedia.Text = el

        'calcola correzioni e centerings
        CorreggeTutteMisure(EccTrasversale, EccOrizzontale, Temperatura, Pressione, HStazione, HpPunto, QuotaStazione, Quota, _
                            LOmedia, LOcorretta, LOcalcolo, LVmedia, LVcorretta, LVcalcolo, DTmedia, DTcorretta, DTcalcolo, DtOrizzontale, Dislivello, _
                            CostantePrisma)

        'centerings a lo
        If LOcorretta > -1 Then
            ' CorreggeTutteMisure receives the means, eccentricities, temperature, pressure,
            ' heights, elevations and prism constant. The corrected and computed values it leaves
            ' in LOcorretta, LOcalcolo, LVcorretta, LVcalcolo, DTcorretta, DTcalcolo,
            ' DtOrizzontale and Dislivello are shown with the same sentinels: -1 for angles, 0 or
            ' less for distances.
            If ComeRappresento = 0 Then
                el = MyOutFormat(LOcorretta, Dec_LO, 0)
            Else
                ConverteInSessagesimale(LOcorretta, Dec_Sec, el)
            End If
        Else
            el = "---"
        End If
        txt_LOcorretta.Text = el
        If LOcalcolo > -1 Then
            If ComeRappresento = 0 Then
                el = MyOutFormat(LOcalcolo, Dec_LO, 0)
            Else
                ConverteInSessagesimale(LOcalcolo, Dec_Sec, el)
            End If
        Else
            el = "---"
        End If
        txt_LOcalcolo.Text = el
        'centerings a lv
        If LVcorretta > -1 Then
            If ComeRappresento = 0 Then
                el = MyOutFormat(LVcorretta, Dec_LO, 0)
            Else
                ConverteInSessagesimale(LVcorretta, Dec_Sec, el)
            End If
        Else
            el = "---"
        End If
        txt_LVcorretta.Text = el
        If LVcalcolo > -1 Then
            If ComeRappresento = 0 Then
                el = MyOutFormat(LVcalcolo, Dec_LO, 0)
            Else
                ConverteInSessagesimale(LVcalcolo, Dec_Sec, el)
            End If
        Else
            el = "---"
        End If
        txt_LVcalcolo.Text = el
        If DTcorretta > 0 Then
            el = MyOutFormat(DTcorretta, Dec_DT, 0)
        Else
            el = "---"
        End If
        txt_DTcorretta.Text = el
        If DTcalcolo > 0 Then
            el = MyOutFormat(DTcalcolo, Dec_DT, 0)
        Else
            el = "---"
        End If
        txt_DTcalcolo.Text = el
        txt_DTorizzontale.Text = MyOutFormat(DtOrizzontale, Dec_DT, 0)

        ' When both the computed distance and the computed zenith exist, instrument and target
        ' heights are applied to the shown height difference. Example: Dislivello 5.000, HStazione
        ' 1.600, HpPunto 1.500 shows 4.900. txt_Dislivello_1 always shows the raw 5.000.
        If DTcalcolo > 0 And LVcalcolo > -1 Then
            txt_Dislivello.Text = MyOutFormat(Dislivello - HStazione + HpPunto, Dec_DT, 0)
        Else
            txt_Dislivello.Text = MyOutFormat(Dislivello, Dec_DT, 0)
        End If
        txt_Dislivello_1.Text = MyOutFormat(Dislivello, Dec_DT, 0)

        ' Eccentricities, pressure, temperature and prism constant follow the same focus rule as
        ' the readings. They have no missing-value sentinel, so 0 is displayed as a number.
        If FocusECCT Then
            el = txt_eccentricitàT.Text
        Else
            el = MyOutFormat(EccTrasversale, Dec_ECC, 0)
        End If
        txt_eccentricitàT.Text = el

        If FocusEccO Then
            el = txt_eccentricitàO.Text
        Else
            el = MyOutFormat(EccOrizzontale, Dec_ECC, 0)
        End If
        txt_eccentricitàO.Text = el

        If FocusPr Then
            el = txt_pressione.Text
        Else
            el = MyOutFormat(Pressione, Dec_TP, 0)
        End If
        txt_pressione.Text = el
        If FocusTp Then
            el = txt_temperatura.Text
        Else
            el = MyOutFormat(Temperatura, Dec_TP, 0)
        End If
        txt_temperatura.Text = el

        If FocusCPrisma Then
            el = txt_costanteprisma.Text
        Else
            el = MyOutFormat(CostantePrisma, Dec_DT, 0)
        End If
        txt_costanteprisma.Text = el


        ' Point and station coordinates, names and heights are display-only in this code.
        txt_est.Text = MyOutFormat(Est, Dec_Coord, 0)
        txt_nord.Text = MyOutFormat(Nord, Dec_Coord, 0)
        txt_quota.Text = MyOutFormat(Quota, Dec_Coord, 0)
        txt_nomestazione.Text = NomeStazione
        txt_Hstrumentale.Text = MyOutFormat(HStazione, Dec_HP, 0)

        txt_infostazione.Text = infostazione
        txt_estStazione.Text = MyOutFormat(EstStaz, Dec_Coord, 0)
        txt_nordStazione.Text = MyOutFormat(NordStaz, Dec_Coord, 0)
        txt_quotaStazione.Text = MyOutFormat(QuotaStazione, Dec_Coord, 0)
        ' TempoMisura is shown as read, without formatting.
        txt_date.Text = TempoMisura
        ' TipoPunto and TipoStazione values 0, 1 and 2 select RadioButtonProvvisorie,
        ' RadioButtonCalcolate or RadioButtonNote and their station counterparts. Any other value
        ' leaves the buttons as they were.
        Select Case TipoPunto
            Case 0
                RadioButtonProvvisorie.Checked = True
            Case 1
                RadioButtonCalcolate.Checked = True
            Case 2
                RadioButtonNote.Checked = True
        End Select
        Select Case TipoStazione
            Case 0
                RadioButtonProvvisorieStazione.Checked = True
            Case 1
                RadioButtonCalcolateStazione.Checked = True
            Case 2
                RadioButtonNoteStazione.Checked = True
        End Select

        ' A StratoPunto of 0 is replaced by 1 in the working variable itself, not only in the box.
        If StratoPunto = 0 Then
            StratoPunto = 1
        End If
        txt_strato.Text = StratoPunto

    End Sub

    ''' <summary>
    ''' Called from each editable box's KeyDown, which fires before that box's TextChanged.
    ''' ConfermaCarattere is first cleared, then set only for Backspace, Delete, the period key and
    ''' the top-row digits 0-9. Any other key, including numeric-keypad digits, leaves it False, so
    ''' the following TextChanged does nothing.
    ''' </summary>
    Sub InKeyCarattere(ByVal e As System.Windows.Forms.KeyEventArgs)


        'se aveva il fuoco e le è stato premuto un carattere memorizza il contenuto del campo 
        Dim key As Integer = e.KeyCode

        'oltre al numeri ammetto le lettere sessagesimali e punto
        ConfermaCarattere = False
        Select Case key
            Case Keys.Back
                ConfermaCarattere = True
            Case Keys.Delete
                ConfermaCarattere = True
            Case Keys.OemPeriod
                ConfermaCarattere = True
            Case Keys.D0
                ConfermaCarattere = True
            Case Keys.D1
                ConfermaCarattere = True
            Case Keys.D2
                ConfermaCarattere = True
            Case Keys.D3
                ConfermaCarattere = True
            Case Keys.D4
                ConfermaCarattere = True
            Case Keys.D5
                ConfermaCarattere = True
            Case Keys.D6
                ConfermaCarattere = True
            Case Keys.D7
                ConfermaCarattere = True
            Case Keys.D8
                ConfermaCarattere = True
            Case Keys.D9
                ConfermaCarattere = True
        End Select
        ' PaginaModificata is only ever set to True in this code, never cleared.
        If ConfermaCarattere Then PaginaModificata = True

    End Sub

    ''' <summary>
    ''' Opens the parameters dialog modally and passes it the station elevation. Unless the dialog
    ''' reports Annulla, the page is redrawn with ScrivePagina.
    ''' </summary>
    Private Sub PictureBoxParametriLibretto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxParametriLibretto.Click


        Dim parametri As New frm_ParametriLibretto

        parametri.QuotaStazione = QuotaStazione

        ' Re-enables this form once the modal dialog returns.
        parametri.ShowDialog() : Enabled = True
        If parametri.Annulla Then
            parametri.Close()
            parametri.Hide()
        Else
            parametri.Close()
            parametri.Hide()
            ScrivePagina()
        End If
        ' Needed because a form shown with ShowDialog is not disposed when it closes.
        parametri.Dispose()
    End Sub


    ''' <summary>
    ''' Acts only on a change caused by an accepted key. Changes written by ScrivePagina itself find
    ''' ConfermaCarattere False and return at once. FocusLoD is raised around the redraw so this box
    ''' keeps its raw text, and it is lowered afterwards even when parsing throws.
    ''' </summary>
    Private Sub txt_LOdiritta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_LOdiritta.TextChanged

        If Not ConfermaCarattere Then Exit Sub

        'aveva il fuoco e le è stato premuto un carattere
        FocusLoD = True
        Try
            If txt_LOdiritta.Text <> "" Then
                ' In grads, the text is read with Val after a decimal comma is turned into the
                ' period Val expects. Val takes only the leading numeric part, so "123.4x" gives
                ' 123.4. Otherwise the sexagesimal text is converted by ConverteInCentesimale into
                ' the variable.
                If RappresentazioneAngolare = "Grads (g)" Then
                    LOdiritta = Val(txt_LOdiritta.Text.Replace(",", "."))
                Else
                    ConverteInCentesimale(txt_LOdiritta.Text, LOdiritta)
                End If
            Else
                ' Emptying the box marks the reading as missing with -1, so it drops out of the
                ' mean.
                LOdiritta = -1
            End If


            ' Cleared before ScrivePagina, so the TextChanged events raised by its writes to the
            ' other boxes return immediately instead of re-entering. Any exception from parsing or
            ' redrawing is discarded by the empty Catch.
            ConfermaCarattere = False
            ScrivePagina()
        Catch ex As Exception

        End Try
        FocusLoD = False
    End Sub
    ''' <summary>
    ''' Each KeyDown handler routes to InKeyCarattere so the next TextChanged knows whether an
    ''' accepted key caused it.
    ''' </summary>
    Private Sub txt_LOdiritta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_LOdiritta.KeyDown
        InKeyCarattere(e)
    End Sub

    ''' <summary>
    ''' Same scheme as the face-left horizontal handler, for the face-right horizontal reading under
    ''' FocusLoR.
    ''' </summary>
    Private Sub txt_LOrovescia_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_LOrovescia.TextChanged

        If Not ConfermaCarattere Then Exit Sub

        'aveva il fuoco e le è stato premuto un carattere
        FocusLoR = True
        Try
            If txt_LOrovescia.Text <> "" Then
                If RappresentazioneAngolare = "Grads (g)" Then
                    LOrovescia = Val(txt_LOrovescia.Text.Replace(",", "."))
                Else
                    ConverteInCentesimale(txt_LOrovescia.Text, LOrovescia)
                End If
            Else
                LOrovescia = -1
            End If
            ConfermaCarattere = False
            ScrivePagina()
        Catch ex As Exception

        End Try
        FocusLoR = False
    End Sub
    Private Sub txt_LOrovescia_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_LOrovescia.KeyDown
        InKeyCarattere(e)
    End Sub

    ''' <summary>
    ''' Same scheme for the face-left zenith reading, under FocusLvD; an empty box stores -1.
    ''' </summary>
    Private Sub txt_LVdiritta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_LVdiritta.TextChanged

        If Not ConfermaCarattere Then Exit Sub

        'aveva il fuoco e le è stato premuto un carattere
        FocusLvD = True
        Try
            If txt_LVdiritta.Text <> "" Then
                If RappresentazioneAngolare = "Grads (g)" Then
                    LVdiritta = Val(txt_LVdiritta.Text.Replace(",", "."))
                Else
                    ConverteInCentesimale(txt_LVdiritta.Text, LVdiritta)
                End If
            Else
                LVdiritta = -1
            End If
            ConfermaCarattere = False
            ScrivePagina()
        Catch ex As Exception

        End Try
        FocusLvD = False
    End Sub
    Private Sub txt_LVdiritta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_LVdiritta.KeyDown
        InKeyCarattere(e)
    End Sub

    ''' <summary>
    ''' Same scheme for the face-right zenith reading, under FocusLvR.
    ''' </summary>
    Private Sub txt_LVrovescia_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_LVrovescia.TextChanged

        If Not ConfermaCarattere Then Exit Sub

        'aveva il fuoco e le è stato premuto un carattere
        FocusLvR = True
        Try
            If txt_LVrovescia.Text <> "" Then
                If RappresentazioneAngolare = "Grads (g)" Then
                    LVrovescia = Val(txt_LVrovescia.Text.Replace(",", "."))

                Else
                    ConverteInCentesimale(txt_LVrovescia.Text, LVrovescia)
                End If
            Else
                LVrovescia = -1
            End If
            ConfermaCarattere = False
            ScrivePagina()
        Catch ex As Exception

        End Try
        FocusLvR = False
    End Sub
    Private Sub txt_LVrovescia_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_LVrovescia.KeyDown
        InKeyCarattere(e)
    End Sub

    ''' <summary>
    ''' Distances are always decimal: Val is used after replacing the comma, and an empty box stores
    ''' 0, the distance sentinel.
    ''' </summary>
    Private Sub txt_DTdiritta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DTdiritta.TextChanged

        If Not ConfermaCarattere Then Exit Sub

        'aveva il fuoco e le è stato premuto un carattere
        FocusDtD = True
        Try
            If txt_DTdiritta.Text <> "" Then
                DTdiritta = Val(txt_DTdiritta.Text.Replace(",", "."))
            Else
                DTdiritta = 0
            End If
            ConfermaCarattere = False
            ScrivePagina()
        Catch ex As Exception

        End Try
        FocusDtD = False
    End Sub
    Private Sub txt_DTdiritta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_DTdiritta.KeyDown
        InKeyCarattere(e)
    End Sub

    ''' <summary>
    ''' Same as the face-left distance, under FocusDtR.
    ''' </summary>
    Private Sub txt_DTrovescia_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DTrovescia.TextChanged

        If Not ConfermaCarattere Then Exit Sub

        'aveva il fuoco e le è stato premuto un carattere
        FocusDtR = True
        Try
            If txt_DTrovescia.Text <> "" Then
                DTrovescia = Val(txt_DTrovescia.Text.Replace(",", "."))
            Else
                DTrovescia = 0
            End If
            ConfermaCarattere = False
            ScrivePagina()
        Catch ex As Exception

        End Try
        FocusDtR = False
    End Sub
    Private Sub txt_DTrovescia_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_DTrovescia.KeyDown
        InKeyCarattere(e)
    End Sub
    ''' <summary>
    ''' An empty prism constant stores 0. Unlike a distance, that is displayed as a value rather
    ''' than as "---".
    ''' </summary>
    Private Sub txt_costanteprisma_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_costanteprisma.TextChanged

        If Not ConfermaCarattere Then Exit Sub

        'aveva il fuoco e le è stato premuto un carattere
        FocusCPrisma = True
        Try
            If txt_costanteprisma.Text <> "" Then
                CostantePrisma = Val(txt_costanteprisma.Text.Replace(",", "."))
            Else
                CostantePrisma = 0
            End If
            ConfermaCarattere = False
            ScrivePagina()
        Catch ex As Exception

        End Try
        FocusCPrisma = False


    End Sub
    Private Sub txt_costanteprisma_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_costanteprisma.KeyDown
        InKeyCarattere(e)
    End Sub


    ''' <summary>
    ''' After confirmation, reloads the line through LineaSelezionata, replacing every edit in the
    ''' working variables. No focus flag is raised at that point, so every box is reformatted.
    ''' </summary>
    Private Sub PictureBoxRipristina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxRipristina.Click
        If MessageBox.Show(MsgLoader.GetMsg(40192), MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Yes Then
            LineaSelezionata()
        End If
    End Sub

    ''' <summary>
    ''' On confirmation, empties the station name in FieldBook, sets its AttivoStazione to -10, sets
    ''' CancellaStazione and hides the form, leaving the flag readable on the instance. Answering No
    ''' only clears the flag.
    ''' </summary>
    Private Sub PictureBoxCancellaStazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxCancellaStazione.Click
        If MessageBox.Show(MsgLoader.GetMsg(40153) + NomeStazione, MsgLoader.GetMsg(458), _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            CancellaStazione = True
            FieldBook(Istaz - 1).NomeStazione = ""
            FieldBook(Istaz - 1).AttivoStazione = -10
            Me.Hide()
        Else
            CancellaStazione = False
        End If

    End Sub

    ''' <summary>
    ''' Same for the current point: its NomePunto and AttivoPunto at index Ipnt - 1 within station
    ''' Istaz - 1 are changed, and CancellaPunto is set.
    ''' </summary>
    Private Sub PictureBoxCancellaPunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxCancellaPunto.Click
        If MessageBox.Show(MsgLoader.GetMsg(40148) + NomePunto, MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            CancellaPunto = True
            FieldBook(Istaz - 1).NomePunto(Ipnt - 1) = ""
            FieldBook(Istaz - 1).AttivoPunto(Ipnt - 1) = -10
            Me.Hide()
        Else
            CancellaPunto = False
        End If

    End Sub

End Class
