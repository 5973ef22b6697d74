' Sets up the field-book form when it opens. The constructor keeps the passed document, and the
' Load handler does the rest: it resets the shared field-book array, places the stacked panels and
' grids, and fills the option lists. It then copies the saved user settings into VarGlobal and
' form fields, giving a default to each empty or zero value, and shows them in the controls. Last,
' it uses TipoOperazione to pick which panels and buttons are visible, and it opens, creates or
' reads a field book for the field-book operations.
Imports CubeDoc
Imports AppShared
Imports System.Drawing.Drawing2D

Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores the passed document in mDoc before InitializeComponent runs, so the reference is
    ''' already set while the designer code builds the controls.
    ''' </summary>
    Public Sub New(ByRef doc As CubeDoc.CubeDocument)
        ' Chiamata richiesta dalla finestra di progettazione.
        mDoc = doc
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

    End Sub

    ''' <summary>
    ''' Public flag that starts at zero; the load handler below neither reads nor changes it.
    ''' </summary>
    Public LavoroDaCancellare As Byte = 0
    Dim NumTab As Byte = 1

    Public Info As String = ""
    ''' <summary>
    ''' Public starting values that are zero until another caller assigns them; nothing in the load
    ''' handler reads or writes them.
    ''' </summary>
    Public StartDetailStation As Integer = 0
    Public StartDetailAzimut As Double = 0
    Public StartDetailType As Integer = 0

    Private Sub frm_leggeFileLibretto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Resizes the shared FieldBook array to a single element at index 0 and drops whatever an
        ' earlier use of the form left in it.
        ReDim VarGlobal.FieldBook(0)
        ' When ModuleAppID.isCubeLink() returns True, three calculation menu entries are disabled
        ' before anything else is set up; they are never enabled again here.
        If ModuleAppID.isCubeLink() Then
            Me.PoligonaleToolStripMenuItem.Enabled = False
            Me.CalcoliVariToolStripMenuItem.Enabled = False
            Me.CalcolaReteToolStripMenuItem.Enabled = False
        End If
        ' Setting Text, Checked and SelectedIndex below raises the controls' change events.
        ' Noclick stays True for the whole fill from settings and is cleared at its end, so
        ' anything added after that runs with it False.
        Noclick = True
        ApplicaMessaggi()
        Me.Text = " "
        ' Vertical offset for the header panel. The out-of-tolerance panel is placed 16 pixels
        ' lower, at (211, 79).
        Dim itb As Integer = 63
        Me.PanelTesta.Location = New Point(0, itb)
        Me.PanelTesta.Visible = False
        Me.LibrettoMisureToolStripMenuItem.Visible = True
        Me.btn_fuoriTolleranza.Visible = False
        Me.cmb_stazioni.Items.Clear()
        Me.PanelMisureFuoriTolleranza.Visible = False
        Me.PanelMisureFuoriTolleranza.Location = New Point(211, itb + 16)
        Me.ListBoxStazioniDaMediare.Items.Clear()
        Me.ListBoxLayer.Visible = False
        Me.ListBoxStazioniDaMediare.Visible = False
        Me.ListBoxRiserva.Visible = False
        Me.ListBoxCopia.Visible = False
        Me.LabelMessaggio.Visible = False
        Me.PanelStampa.Visible = False
        Me.DataGridViewMisure.Visible = False
        ' Both grids and the parameter, advanced and print panels are placed at the same point (2,
        ' 107). They overlap, and only their Visible flags decide which one the user sees.
        Me.DataGridViewMisure.Location = New Point(2, 107)
        Me.DataGridViewPunti.Visible = False
        Me.DataGridViewPunti.Location = New Point(2, 107)
        Me.cmb_stazioni.Visible = False
        Me.lbl_listaStazioni.Visible = False
        ' The form width is needed for PosPanel. largpanel is reassigned three times and ends as
        ' PanelStampa's width, and only that last value is used.
        Dim locx As Integer = Me.Width
        Dim locy As Integer = Me.Height
        Dim largpanel As Integer = Me.PanelParametri.Width
        Me.PanelParametri.Location = New Point(2, 107)
        largpanel = Me.PanelAdvanced.Width
        Me.PanelAdvanced.Location = New Point(2, 107)
        largpanel = Me.PanelStampa.Width
        Me.PanelStampa.Location = New Point(2, 107)
        Me.PanelAdvanced.Visible = False
        ' Centres the print panel horizontally. For example, a form 1000 wide with a panel 600
        ' wide gives (1000 - 600) / 2 = 200.
        PosPanel = (locx - largpanel) / 2
        ' The symbol lists must be filled before their SelectedIndex is set below. An index beyond
        ' the list's items throws ArgumentOutOfRangeException.
        AppShared.LocalizeSimb.getSimbManager.CaricaListaSimboli(listSimbNoti)
        AppShared.LocalizeSimb.getSimbManager.CaricaListaSimboli(listSimbStazionni)
        AppShared.LocalizeSimb.getSimbManager.CaricaListaSimboli(listSimbDett)
        ' aggiorno le risoluzioni numeriche
        ListDecLO.Items.Clear()
        ListDecLO.Items.Add("0")
        ListDecLO.Items.Add("0.0")
        ListDecLO.Items.Add("0.00")
        ListDecLO.Items.Add("0.000")
        ListDecLO.Items.Add("0.0000")
        ListDecLO.Items.Add("0.00000")
        ListDecLO.Items.Add("0.000000")
        ListDecLO.Items.Add("0.0000000")
        ListDecLO.Items.Add("0.00000000")
        ListDecLV.Items.Clear()
        ListDecLV.Items.Add("0")
        ListDecLV.Items.Add("0.0")
        ListDecLV.Items.Add("0.00")
        ListDecLV.Items.Add("0.000")
        ListDecLV.Items.Add("0.0000")
        ListDecLV.Items.Add("0.00000")
        ListDecLV.Items.Add("0.000000")
        ListDecLV.Items.Add("0.0000000")
        ListDecLV.Items.Add("0.00000000")
        ListDecDT.Items.Clear()
        ListDecDT.Items.Add("0")
        ListDecDT.Items.Add("0.0")
        ListDecDT.Items.Add("0.00")
        ListDecDT.Items.Add("0.000")
        ListDecDT.Items.Add("0.0000")
        ListDecDT.Items.Add("0.00000")
        ListDecDT.Items.Add("0.000000")
        ListDecDT.Items.Add("0.0000000")
        ListDecDT.Items.Add("0.00000000")
        ListDecECC.Items.Clear()
        ListDecECC.Items.Add("0")
        ListDecECC.Items.Add("0.0")
        ListDecECC.Items.Add("0.00")
        ListDecECC.Items.Add("0.000")
        ListDecECC.Items.Add("0.0000")
        ListDecECC.Items.Add("0.00000")
        ListDecECC.Items.Add("0.000000")
        ListDecECC.Items.Add("0.0000000")
        ListDecECC.Items.Add("0.00000000")
        ListDecTP.Items.Clear()
        ListDecTP.Items.Add("0")
        ListDecTP.Items.Add("0.0")
        ListDecTP.Items.Add("0.00")
        ListDecTP.Items.Add("0.000")
        ListDecTP.Items.Add("0.0000")
        ListDecTP.Items.Add("0.00000")
        ListDecTP.Items.Add("0.000000")
        ListDecTP.Items.Add("0.0000000")
        ListDecTP.Items.Add("0.00000000")
        ListDecHP.Items.Clear()
        ListDecHP.Items.Add("0")
        ListDecHP.Items.Add("0.0")
        ListDecHP.Items.Add("0.00")
        ListDecHP.Items.Add("0.000")
        ListDecHP.Items.Add("0.0000")
        ListDecHP.Items.Add("0.00000")
        ListDecHP.Items.Add("0.000000")
        ListDecHP.Items.Add("0.0000000")
        ListDecHP.Items.Add("0.00000000")
        ListDecCoord.Items.Clear()
        ListDecCoord.Items.Add("0")
        ListDecCoord.Items.Add("0.0")
        ListDecCoord.Items.Add("0.00")
        ListDecCoord.Items.Add("0.000")
        ListDecCoord.Items.Add("0.0000")
        ListDecCoord.Items.Add("0.00000")
        ListDecCoord.Items.Add("0.000000")
        ListDecCoord.Items.Add("0.0000000")
        ListDecCoord.Items.Add("0.00000000")
        ListDecQuota.Items.Clear()
        ListDecQuota.Items.Add("0")
        ListDecQuota.Items.Add("0.0")
        ListDecQuota.Items.Add("0.00")
        ListDecQuota.Items.Add("0.000")
        ListDecQuota.Items.Add("0.0000")
        ListDecQuota.Items.Add("0.00000")
        ListDecQuota.Items.Add("0.000000")
        ListDecQuota.Items.Add("0.0000000")
        ListDecQuota.Items.Add("0.00000000")
        ListDecSecondi.Items.Clear()
        ListDecSecondi.Items.Add("0")
        ListDecSecondi.Items.Add("0.0")
        ListDecSecondi.Items.Add("0.00")
        ListDecSecondi.Items.Add("0.000")
        ListDecSecondi.Items.Add("0.0000")
        ListDecSecondi.Items.Add("0.00000")
        ListDecSecondi.Items.Add("0.000000")
        ListDecSecondi.Items.Add("0.0000000")
        ListDecSecondi.Items.Add("0.00000000")
        'leggo la risoluzione numerica di LO e LV e verifico che ci sia qualcosa
        VarGlobal.Dec_LO = My.Settings.Dec_LO
        ' An empty saved precision falls back to a per-quantity default. Each default is one of
        ' the list entries, so the combo text set below matches an item.
        If VarGlobal.Dec_LO = "" Then VarGlobal.Dec_LO = "0.00000"
        VarGlobal.Dec_LV = My.Settings.Dec_LV
        If VarGlobal.Dec_LV = "" Then VarGlobal.Dec_LV = "0.00000"
        VarGlobal.Dec_DT = My.Settings.Dec_DT
        If VarGlobal.Dec_DT = "" Then VarGlobal.Dec_DT = "0.000"
        VarGlobal.Dec_ECC = My.Settings.Dec_Ecc
        If VarGlobal.Dec_ECC = "" Then VarGlobal.Dec_ECC = "0.000"
        VarGlobal.Dec_TP = My.Settings.Dec_TP
        If VarGlobal.Dec_TP = "" Then VarGlobal.Dec_TP = "0.0"
        VarGlobal.Dec_Coord = My.Settings.Dec_Coord
        If VarGlobal.Dec_Coord = "" Then VarGlobal.Dec_Coord = "0.000"
        VarGlobal.Dec_Quota = My.Settings.Dec_Quota
        If VarGlobal.Dec_Quota = "" Then VarGlobal.Dec_Quota = "0.000"
        VarGlobal.Dec_HP = My.Settings.Dec_HP
        If VarGlobal.Dec_HP = "" Then VarGlobal.Dec_HP = "0.000"
        VarGlobal.Dec_Sec = My.Settings.Dec_Sec
        If VarGlobal.Dec_Sec = "" Then VarGlobal.Dec_Sec = "0.00"
        'modifica 22/06/2011
        Me.listRappresentazioneAngolare.Items.Clear()
        ' Index 0 means grads and index 1 means sexagesimal degrees. Code below compares the saved
        ' setting against these exact item texts, so the texts must match what was saved.
        Me.listRappresentazioneAngolare.Items.Add("Grads (g)")
        Me.listRappresentazioneAngolare.Items.Add("GG° MM' SS.SSSS""")
        VarGlobal.RappresentazioneAngolare = My.Settings.RappresentazioneAngolare()
        If VarGlobal.RappresentazioneAngolare = "" Then
            ' An empty setting becomes the grads entry, so a first run shows angles in grads.
            VarGlobal.RappresentazioneAngolare = Me.listRappresentazioneAngolare.Items(0)
        End If
        Me.listRappresentazioneAngolare.Text = VarGlobal.RappresentazioneAngolare
        ' Keeps the representation as it was when the form was loaded.
        RappresentazioneAngolarePrecedente = VarGlobal.RappresentazioneAngolare
        Dim mstr As String = ""
        ' Any saved text other than the grads item falls into the Else branch and sets
        ' ComeRappresento to 1.
        If VarGlobal.RappresentazioneAngolare = Me.listRappresentazioneAngolare.Items(0) Then
            mstr = "(g)"
            ComeRappresento = 0
        Else
            mstr = "(" & Chr(34) & ")"
            ComeRappresento = 1
        End If
        ' The two tolerance labels get their unit suffix, for example the grads suffix "(g)" after
        ' the localized label text.
        Me.lblTollLO.Text = MsgLoader.GetMsg(40068) + " " + mstr
        Me.lblTollLV.Text = MsgLoader.GetMsg(40069) + " " + mstr
        'fine modifica
        '' calcolo sfera locale
        '' Ellissoide di riferimento del sistema di coord
        VarGlobal.NomeEllissoide = My.Settings.NomeEllissoide
        ' An empty ellipsoid name becomes "WGS 84", and that name is later written into
        ' ComboBoxEllissoidi.
        If VarGlobal.NomeEllissoide = "" Then
            VarGlobal.NomeEllissoide = "WGS 84"
        End If
        '' Latitudine approssimata
        VarGlobal.LatitudineApprossimata = My.Settings.LatitudineApprossimata
        ' A saved latitude of exactly 0 is treated as unset and replaced by 45.
        If VarGlobal.LatitudineApprossimata = 0 Then
            VarGlobal.LatitudineApprossimata = 45
        End If
        ' The local sphere is computed from the latitude read above and the ellipsoid whose list is
        ' loaded here, before RaggioSferaLocale is displayed.
        Leggeellissoidi()
        VarGlobal.CalcolaSferaLocale()
        Me.ComboBoxEllissoidi.Text = VarGlobal.NomeEllissoide
        ' The local sphere radius is shown with three decimals and the latitude with eight, using
        ' fixed formats that do not depend on the precision settings.
        Me.TextBoxSferaLocale.Text = VarGlobal.MyOutFormat(VarGlobal.RaggioSferaLocale, "0.000", 0)
        Me.TextBoxLatitudine.Text = VarGlobal.MyOutFormat(VarGlobal.LatitudineApprossimata, "0.00000000", 0)
        'leggo i parametri dei simboli grafici
        VarGlobal.NumeroSimboloNoto = My.Settings.NomeSimboloNoto
        VarGlobal.NumeroSimboloStaz = My.Settings.NomeSimboloStaz
        VarGlobal.NumeroSimboloDet = My.Settings.NomeSimboloDet
        ' For these numeric fields, comparing with Nothing means comparing with 0, so a saved
        ' index of 0 is always replaced by the default (3, 2 or 1). That means the first symbol
        ' can never be restored from the settings.
        If VarGlobal.NumeroSimboloNoto = Nothing Then VarGlobal.NumeroSimboloNoto = 3
        If VarGlobal.NumeroSimboloStaz = Nothing Then VarGlobal.NumeroSimboloStaz = 2
        If VarGlobal.NumeroSimboloDet = Nothing Then VarGlobal.NumeroSimboloDet = 1

        Me.listSimbNoti.SelectedIndex = VarGlobal.NumeroSimboloNoto
        Me.listSimbStazionni.SelectedIndex = VarGlobal.NumeroSimboloStaz
        Me.listSimbDett.SelectedIndex = VarGlobal.NumeroSimboloDet

        '' leggo parametri di scrittura
        Me.ListDecLO.Text = VarGlobal.Dec_LO
        Me.ListDecLV.Text = VarGlobal.Dec_LV
        Me.ListDecDT.Text = VarGlobal.Dec_DT
        Me.ListDecHP.Text = VarGlobal.Dec_HP
        Me.ListDecECC.Text = VarGlobal.Dec_ECC
        Me.ListDecTP.Text = VarGlobal.Dec_TP
        Me.ListDecCoord.Text = VarGlobal.Dec_Coord
        Me.ListDecQuota.Text = VarGlobal.Dec_Quota
        Me.ListDecSecondi.Text = VarGlobal.Dec_Sec

        '' Opzioni di Calcolo
        VarGlobal.ConsideraTempPress = My.Settings.ConsideraTempPress
        VarGlobal.DistanzaSferica = My.Settings.DistanzaSferica
        VarGlobal.DislivelloSferico = My.Settings.DislivelloSferico
        VarGlobal.ConsideraRifrazione = My.Settings.ConsideraRifrazione
        VarGlobal.RifrazioneAtmosferica = My.Settings.RifrazioneAtmosferica

        Me.CheckBoxTemperaturaPressione.Checked = VarGlobal.ConsideraTempPress
        Me.CheckBoxSfericitàDistanze.Checked = VarGlobal.DistanzaSferica
        Me.CheckBoxSfericitàDislivelli.Checked = VarGlobal.DislivelloSferico
        Me.CheckBoxRifrazione.Checked = VarGlobal.ConsideraRifrazione

        VarGlobal.RifrazioneAtmosferica = My.Settings.RifrazioneAtmosferica
        ' As with the symbols, a stored refraction of 0 counts as unset and becomes 0.14, shown
        ' with two decimals.
        If VarGlobal.RifrazioneAtmosferica = Nothing Then
            VarGlobal.RifrazioneAtmosferica = 0.14
        End If
        Me.TextBoxRifrazione.Text = VarGlobal.MyOutFormat(VarGlobal.RifrazioneAtmosferica, "0.00", 0)

        ' DistanzaLivelloMare only matters in the spherical branch below. When spherical distances
        ' are off, the radio buttons keep their designer state.
        VarGlobal.DistanzaLivelloMare = My.Settings.DistanzaLivelloMare
        Me.TextBoxQuotaMedia.Enabled = True

        ' The choice between sea level and mean height only applies to spherical distances.
        ' Otherwise both options and the mean-height box are disabled, undoing the Enable above.
        If VarGlobal.DistanzaSferica Then
            ' Exactly one of the two radio buttons is checked, depending on whether distances are
            ' reduced to sea level.
            If VarGlobal.DistanzaLivelloMare Then
                Me.RadioButtonLivelloMare.Checked = True
                Me.RadioButtonQuotaMedia.Checked = False
            Else
                Me.RadioButtonLivelloMare.Checked = False
                Me.RadioButtonQuotaMedia.Checked = True
            End If
        Else
            ' non sono abilitati a scelta se lavorare a livello del mare o a quota media
            'e in quel caso è disabilitato anche quota media
            Me.RadioButtonLivelloMare.Enabled = False
            Me.RadioButtonQuotaMedia.Enabled = False
            Me.TextBoxQuotaMedia.Enabled = False
        End If

        ' QuotaMediaLavoro is not read from the settings here. It is shown with whatever value
        ' VarGlobal already holds, formatted with the height precision.
        Me.TextBoxQuotaMedia.Text = VarGlobal.MyOutFormat(VarGlobal.QuotaMediaLavoro, VarGlobal.Dec_Quota, 0)

        ' The angular tolerances are stored in grads and are shown as they are unless the
        ' sexagesimal view is active.
        VarGlobal.TolleranzaLO = My.Settings.TolleranzaLO
        VarGlobal.TolleranzaLV = My.Settings.TolleranzaLV
        VarGlobal.TolleranzaDT = My.Settings.TolleranzaDT
        VarGlobal.TolleranzaEN = My.Settings.TolleranzaEN
        VarGlobal.TolleranzaQt = My.Settings.TolleranzaQt
        ' in sessagesimali verifico se devo visualizzare in secondi non in sessanta/esimi
        ' modifica 22/06/2011 trasformazione da sessanta esimo in secondi
        Dim tempLo As Double
        tempLo = VarGlobal.TolleranzaLO
        Dim tempLv As Double
        tempLv = VarGlobal.TolleranzaLV
        Dim dec_lo0 As String
        dec_lo0 = VarGlobal.Dec_LO
        Dim dec_lv0 As String
        dec_lv0 = VarGlobal.Dec_LV
        ' Only an exact match with the sexagesimal item converts the values. A grad is 0.9 degrees
        ' and a degree is 3600 seconds, so a tolerance of 0.001 g becomes 0.001 * 90 / 100 * 3600
        ' = 3.24 seconds, shown with the seconds precision.
        If VarGlobal.RappresentazioneAngolare = Me.listRappresentazioneAngolare.Items(1) Then
            tempLo = VarGlobal.TolleranzaLO * 90 / 100 * 3600 ' per il momento serve fare un test se trasformare in sessantesimi o no
            tempLv = VarGlobal.TolleranzaLV * 90 / 100 * 3600
            dec_lo0 = VarGlobal.Dec_Sec
            dec_lv0 = VarGlobal.Dec_Sec
        End If
        'fine modifica
        Me.TextBoxTolleranzaLO.Text = VarGlobal.MyOutFormat(tempLo, dec_lo0, 0)
        Me.TextBoxTolleranzaLV.Text = VarGlobal.MyOutFormat(tempLv, dec_lv0, 0)
        ' The distance, plan-coordinate and height tolerances use the precision chosen for their
        ' own quantity.
        Me.TextBoxTolleranzaDT.Text = VarGlobal.MyOutFormat(VarGlobal.TolleranzaDT, VarGlobal.Dec_DT, 0)
        Me.TextBoxTollCoordinate.Text = VarGlobal.MyOutFormat(VarGlobal.TolleranzaEN, VarGlobal.Dec_Coord, 0)
        Me.TextBoxTollQuota.Text = VarGlobal.MyOutFormat(VarGlobal.TolleranzaQt, VarGlobal.Dec_Quota, 0)
        VarGlobal.NomeFonteTXT = My.Settings.NomeFonteTXT
        ' The font name defaults to "Arial". A symbol size or text size of zero or less becomes 2
        ' or 4, and both are shown with two decimals.
        If VarGlobal.NomeFonteTXT = "" Then VarGlobal.NomeFonteTXT = "Arial"
        VarGlobal.DimSimboliTopo = My.Settings.DimSimboliTopo
        If VarGlobal.DimSimboliTopo <= 0 Then VarGlobal.DimSimboliTopo = 2
        VarGlobal.DimTestiFonte = My.Settings.DimTestiFonte
        If VarGlobal.DimTestiFonte <= 0 Then VarGlobal.DimTestiFonte = 4
        Me.lbl_font.Text = VarGlobal.NomeFonteTXT
        Me.txtDimSimbolo.Text = VarGlobal.MyOutFormat(VarGlobal.DimSimboliTopo, "0.00", 0)
        Me.txtDimFont.Text = VarGlobal.MyOutFormat(VarGlobal.DimTestiFonte, "0.00", 0)

        ' The three layer combos are rebuilt from ListBoxLayer, so clearing them first avoids
        ' keeping entries from an earlier load.
        Me.lstLayerDett.Items.Clear()
        Me.lstLayerStaz.Items.Clear()
        Me.lstLayerNoti.Items.Clear()

        Me.LayerPuntiNoti = My.Settings.LayerPuntiNoti
        Me.LayerPuntiStazione = My.Settings.LayerPuntiStazione
        Me.LayerPuntiDet = My.Settings.LayerPuntiDet
        ' Empty layer names from the settings fall back to "Point", "RefPoint" and "Station".
        If LayerPuntiDet = "" Then LayerPuntiDet = "Point"
        If LayerPuntiNoti = "" Then LayerPuntiNoti = "RefPoint"
        If LayerPuntiStazione = "" Then LayerPuntiStazione = "Station"

        Dim ness As Boolean = False
        Dim ness1 As Boolean = False
        Dim ness2 As Boolean = False

        ' ListBoxLayer holds ListBoxItemWithID entries. Every layer name is copied into all three
        ' combos, and the case-insensitive compare records whether each configured layer is
        ' already among them.
        For I As Integer = 1 To Me.ListBoxLayer.Items.Count
            Dim lay As Types.ListBoxItemWithID = CType(Me.ListBoxLayer.Items(I - 1), Types.ListBoxItemWithID)
            Me.lstLayerDett.Items.Add(lay.text)
            Me.lstLayerNoti.Items.Add(lay.text)
            Me.lstLayerStaz.Items.Add(lay.text)
            If String.Compare(lay.text, LayerPuntiDet, True) = 0 Then ness = True
            If String.Compare(lay.text, LayerPuntiStazione, True) = 0 Then ness1 = True
            If String.Compare(lay.text, LayerPuntiNoti, True) = 0 Then ness2 = True
        Next
        ' Aggiungo i layer che altrimento non vedrei se non esistono nel documento
        If Not ness Then
            Me.ListBoxLayer.Items.Add(New Types.ListBoxItemWithID(LayerPuntiDet, -1))
            Me.lstLayerDett.Items.Add(LayerPuntiDet)
            Me.lstLayerStaz.Items.Add(LayerPuntiDet)
            Me.lstLayerNoti.Items.Add(LayerPuntiDet)
        End If
        If Not ness1 Then
            Me.ListBoxLayer.Items.Add(New Types.ListBoxItemWithID(LayerPuntiStazione, -1))
            Me.lstLayerDett.Items.Add(LayerPuntiStazione)
            Me.lstLayerStaz.Items.Add(LayerPuntiStazione)
            Me.lstLayerNoti.Items.Add(LayerPuntiStazione)
        End If
        If Not ness2 Then
            Me.ListBoxLayer.Items.Add(New Types.ListBoxItemWithID(LayerPuntiNoti, -1))
            Me.lstLayerDett.Items.Add(LayerPuntiNoti)
            Me.lstLayerStaz.Items.Add(LayerPuntiNoti)
            Me.lstLayerNoti.Items.Add(LayerPuntiNoti)
        End If
        Me.lstLayerDett.Text = LayerPuntiDet
        Me.lstLayerNoti.Text = LayerPuntiNoti
        Me.lstLayerStaz.Text = LayerPuntiStazione

        ' A point colour of zero or less becomes 7 before it is used as an index into the colour
        ' table for the label backgrounds.
        VarGlobal.colorePuntiNoti = My.Settings.colorePuntiNoti
        If VarGlobal.colorePuntiNoti <= 0 Then VarGlobal.colorePuntiNoti = 7
        VarGlobal.colorePuntiStazione = My.Settings.colorePuntiStazione
        If VarGlobal.colorePuntiStazione <= 0 Then VarGlobal.colorePuntiStazione = 7
        VarGlobal.colorePuntiDet = My.Settings.colorePuntiDet
        If VarGlobal.colorePuntiDet <= 0 Then VarGlobal.colorePuntiDet = 7
        VarGlobal.coloreTestiFonte = My.Settings.coloreTestiFonte
        ' The text colour is not defaulted like the point colours. For the listed codes the
        ' label's foreground uses table entry 255, for all others entry 7, and the colour code
        ' itself is shown unchanged.
        If VarGlobal.coloreTestiFonte = 7 Or VarGlobal.coloreTestiFonte = 256 Or VarGlobal.coloreTestiFonte = 257 Or VarGlobal.coloreTestiFonte = 0 Or VarGlobal.coloreTestiFonte = 258 Then
            Me.lbl_colore_txt.ForeColor = GlobalColorTable.GlobalColorTable.ColorTable(255)
        Else
            Me.lbl_colore_txt.ForeColor = GlobalColorTable.GlobalColorTable.ColorTable(7)
        End If
        Me.lbl_colore_puntinoti.Text = VarGlobal.colorePuntiNoti.ToString
        Me.lbl_colore_puntinoti.BackColor = GlobalColorTable.GlobalColorTable.ColorTable(VarGlobal.colorePuntiNoti)
        Me.lbl_colore_puntistazione.Text = VarGlobal.colorePuntiStazione.ToString
        Me.lbl_colore_puntistazione.BackColor = GlobalColorTable.GlobalColorTable.ColorTable(VarGlobal.colorePuntiStazione)
        Me.lbl_colore_puntidettaglio.Text = VarGlobal.colorePuntiDet.ToString
        Me.lbl_colore_puntidettaglio.BackColor = GlobalColorTable.GlobalColorTable.ColorTable(VarGlobal.colorePuntiDet)
        Me.lbl_colore_txt.Text = VarGlobal.coloreTestiFonte.ToString
        Me.lbl_colore_txt.BackColor = GlobalColorTable.GlobalColorTable.ColorTable(VarGlobal.coloreTestiFonte)
        Noclick = False

        ' The saved choice is overridden: the three field-book operations always send results to
        ' the field book.
        TrasferisceInLibretto = My.Settings.TrasferisceInLibretto
        If TipoOperazione = "openfieldbook" Or TipoOperazione = "newfieldbook" Or TipoOperazione = "fromfieldbook" Then
            TrasferisceInLibretto = True
        End If
        If TrasferisceInLibretto Then
            Me.rbt_Libretto.Checked = True
        Else
            Me.rbt_Punti.Checked = True
        End If
        ' rendo visibile il tasto USB
        Me.btnUSB.Visible = True
        Me.LibrettoMisureToolStripMenuItem.Visible = False
        Select Case TipoOperazione
            ' Each instrument case sets OperazioneMenu to "loadfile" and names its Strumento. The
            ' last three instrument codes set only OperazioneMenu, so Strumento keeps its earlier
            ' value.
            Case "r1plus"
                OperazioneMenu = "loadfile"
                Strumento = "R1plus"
            Case "r2/r2splus"
                OperazioneMenu = "loadfile"
                Strumento = "R2Plus"
            Case "r2lplus"
                OperazioneMenu = "loadfile"
                Strumento = "R2Lplus"
            Case "r2wfg", "r2wsc", "r2wam"
                OperazioneMenu = "loadfile"
            Case "loadfieldbook"
                Me.btnUSB.Visible = False
            Case "openfieldbook"
                Me.btnUSB.Visible = False
                ' The measures menu item is shown only after ChiamaLibretto returns.
                ChiamaLibretto()
                Me.LibrettoMisureToolStripMenuItem.Visible = True
            Case "newfieldbook"
                ' A new field book starts with an empty measures grid. The header panel is visible
                ' but disabled, the print panel is moved to the grid's position and brought to the
                ' front, and InserimentoManuale marks that the data is entered by hand.
                Me.PanelTesta.Visible = True
                Me.PanelTesta.Enabled = False
                Me.btnUSB.Visible = False
                Me.cmb_stazioni.Visible = False
                Me.lbl_listaStazioni.Visible = False
                Me.PanelParametri.Visible = False
                Me.PanelAdvanced.Visible = False
                Me.DataGridViewMisure.Visible = True
                Me.lbl_istruz.Text = MsgLoader.GetMsg(40281)
                ' The print date is built from day, month, year, hour and minute separated by
                ' spaces, without zero padding, so a minute of 7 shows as "7" rather than "07".
                Me.txt_dataStampa.Text = CStr(Now.Day) & " " & CStr(Now.Month) & " " & CStr(Now.Year) & " " & CStr(Now.Hour) & " " & CStr(Now.Minute)
                Me.PanelStampa.Visible = True
                Me.PanelStampa.BringToFront()
                Me.PanelStampa.Location = New Point(Me.DataGridViewMisure.Location.X, Me.DataGridViewMisure.Location.Y)
                InserimentoManuale = True

            Case "fromfieldbook"
                Me.btnUSB.Visible = False
                ' Reads the field book from a fixed file name in ThpTempDir. FileLibretto keeps
                ' that path after the read.
                FileLibretto = ThpTempDir & "\FieldBook.mis"
                LeggeLibretto(FileLibretto)
                Me.LibrettoMisureToolStripMenuItem.Visible = True

        End Select
    End Sub
End Class
