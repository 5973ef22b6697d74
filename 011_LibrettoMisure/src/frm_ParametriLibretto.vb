' Parameter form that, on load, reads saved choices from My.Settings into shared globals and shows
' them in its controls; GetValori later copies the controls back into the same globals and saves
' them. Empty strings and zero numbers coming from settings are treated as unset and replaced by
' fixed defaults. Ellipsoid names come from a SQLite database through Leggeellissoidi, and their
' axis and flattening values are held in two arrays indexed like the combo box items. Angular
' tolerances are always held in grads and are converted to seconds only for display. NoClick keeps
' the representation-change handler quiet while the code itself fills the controls.
Imports AppShared

Public Class frm_ParametriLibretto

    ''' <summary>
    ''' 0 while angles are shown in grads (list index 0), 1 while they are shown as degrees, minutes
    ''' and seconds (list index 1); it is updated on load and on each representation change.
    ''' </summary>
    Private ComeRappresento As Short
    ''' <summary>
    ''' While True, listRappresentazioneAngolare_SelectedIndexChanged does nothing, so values set by
    ''' code do not trigger a tolerance conversion.
    ''' </summary>
    Private NoClick As Boolean

    Private Sub frm_ParametriLibretto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ApplicaMessaggi()

        ' Raised before any control is filled, because setting listRappresentazioneAngolare.Text
        ' below would otherwise run the change handler and convert tolerance boxes that are still
        ' empty.
        NoClick = True

        ' Each decimal list gets the same nine patterns, from zero to eight decimals; the chosen
        ' pattern text is passed as-is to MyOutFormat and saved as-is in settings.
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

        ' An empty setting means the value was never saved, so each quantity falls back to its own
        ' default pattern, e.g. five decimals for the two angle kinds and three for coordinates.
        Dec_LO = My.Settings.Dec_LO
        If Dec_LO = "" Then
            Dec_LO = "0.00000"
        End If
        Dec_LV = My.Settings.Dec_LV
        If Dec_LV = "" Then
            Dec_LV = "0.00000"
        End If
        Dec_DT = My.Settings.Dec_DT
        If Dec_DT = "" Then
            Dec_DT = "0.000"
        End If
        Dec_ECC = My.Settings.Dec_Ecc
        If Dec_ECC = "" Then
            Dec_ECC = "0.000"
        End If
        Dec_TP = My.Settings.Dec_TP
        If Dec_TP = "" Then
            Dec_TP = "0.0"
        End If
        Dec_Coord = My.Settings.Dec_Coord
        If Dec_Coord = "" Then
            Dec_Coord = "0.000"
        End If
        Dec_Quota = My.Settings.Dec_Quota
        If Dec_Quota = "" Then
            Dec_Quota = "0.000"
        End If
        Dec_HP = My.Settings.Dec_HP
        If Dec_HP = "" Then
            Dec_HP = "0.000"
        End If
        Dec_Sec = My.Settings.Dec_Sec
        If Dec_Sec = "" Then
            Dec_Sec = "0.00"
        End If

        ' Order matters: the rest of the form compares against Items.Item(0) for grads and
        ' Items.Item(1) for the sexagesimal form, not against the text.
        listRappresentazioneAngolare.Items.Clear()
        listRappresentazioneAngolare.Items.Add("Grads (g)")
        listRappresentazioneAngolare.Items.Add("GG° MM' SS.SSSS""")

        RappresentazioneAngolare = My.Settings.RappresentazioneAngolare
        ' With no saved choice the first item (grads) is used.
        If RappresentazioneAngolare = "" Then
            RappresentazioneAngolare = listRappresentazioneAngolare.Items.Item(0)
        End If
        listRappresentazioneAngolare.Text = RappresentazioneAngolare

        ' The symbol is appended to the two angular tolerance labels so the user sees which unit
        ' the boxes hold.
        Dim Simbolo As String = ""
        If (RappresentazioneAngolare = listRappresentazioneAngolare.Items.Item(0)) Then
            Simbolo = "(g)"
            ComeRappresento = 0
        Else
            Simbolo = "("")"
            ComeRappresento = 1
        End If

        ' These replace the texts ApplicaMessaggi gave the same labels.
        lblTollLO.Text = MsgLoader.GetMsg(40068) & " " & Simbolo
        lblTollLV.Text = MsgLoader.GetMsg(40069) & " " & Simbolo

        NomeEllissoide = My.Settings.NomeEllissoide
        ' With no saved name, WGS 84 is selected; Leggeellissoidi applies the same default when it
        ' matches the name to its list.
        If NomeEllissoide = "" Then
            NomeEllissoide = "WGS 84"
        End If
        ' Leggeellissoidi sets NoClick back to False at its end, so every line after this call
        ' runs with the change handler active; the representation list must keep being set before
        ' this call.
        Leggeellissoidi()

        LatitudineApprossimata = My.Settings.LatitudineApprossimata
        ' An exact 0 is read as unset and becomes 45, so a saved latitude of 0 reloads as 45.
        If LatitudineApprossimata = 0 Then
            LatitudineApprossimata = 45.0#
        End If
        ' Runs after the ellipsoid and latitude have been set; its result RaggioSferaLocale is
        ' shown with three decimals.
        CalcolaSferaLocale()

        ComboBoxEllissoidi.Text = NomeEllissoide
        TextBoxSferaLocale.Text = MyOutFormat(RaggioSferaLocale, "0.000", 0)

        TextBoxLatitudine.Text = MyOutFormat(LatitudineApprossimata, "0.00000000", 0)

        ListDecLO.Text = Dec_LO
        ListDecLV.Text = Dec_LV
        ListDecDT.Text = Dec_DT
        ListDecHP.Text = Dec_HP
        ListDecECC.Text = Dec_ECC
        ListDecTP.Text = Dec_TP
        ListDecCoord.Text = Dec_Coord
        ListDecQuota.Text = Dec_Quota
        ListDecSecondi.Text = Dec_Sec

        ConsideraTempPress = My.Settings.ConsideraTempPress
        DistanzaSferica = My.Settings.DistanzaSferica
        DislivelloSferico = My.Settings.DislivelloSferico
        ConsideraRifrazione = My.Settings.ConsideraRifrazione
        RifrazioneAtmosferica = My.Settings.RifrazioneAtmosferica

        CheckBoxTemperaturaPressione.Checked = ConsideraTempPress
        ' Changing Checked here raises CheckedChanged, which already sets the enabled state of the
        ' radio pair; the block below sets the same states again explicitly.
        CheckBoxSfericitàDistanze.Checked = DistanzaSferica
        CheckBoxSfericitàDislivelli.Checked = DislivelloSferico
        CheckBoxRifrazione.Checked = ConsideraRifrazione

        RifrazioneAtmosferica = My.Settings.RifrazioneAtmosferica
        ' A stored coefficient of 0 is read as unset and becomes 0.14, so 0 cannot be kept as a
        ' real choice.
        If RifrazioneAtmosferica = 0 Then
            RifrazioneAtmosferica = 0.14#
        End If
        TextBoxRifrazione.Text = MyOutFormat(RifrazioneAtmosferica, "0.00", 0)

        DistanzaLivelloMare = My.Settings.DistanzaLivelloMare

        ' The sea-level / mean-elevation choice only applies when spherical distances are on;
        ' otherwise both radios and the elevation box are disabled.
        TextBoxQuotaMedia.Enabled = True
        If (DistanzaSferica) Then
            If (DistanzaLivelloMare) Then
                RadioButtonLivelloMare.Checked = True
                RadioButtonQuotaMedia.Checked = False
            Else
                RadioButtonLivelloMare.Checked = False
                RadioButtonQuotaMedia.Checked = True
            End If
        Else
            RadioButtonLivelloMare.Enabled = False
            RadioButtonQuotaMedia.Enabled = False
            TextBoxQuotaMedia.Enabled = False
        End If

        ' QuotaStazione is the public field as it stands when the form loads, shown with the
        ' elevation decimal pattern.
        TextBoxQuotaMedia.Text = MyOutFormat(QuotaStazione, Dec_Quota, 0)

        TolleranzaLO = My.Settings.TolleranzaLO
        TolleranzaLV = My.Settings.TolleranzaLV
        TolleranzaDT = My.Settings.TolleranzaDT
        TolleranzaEN = My.Settings.TolleranzaEN
        TolleranzaQt = My.Settings.TolleranzaQt

        ' Tolerances are stored in grads. In sexagesimal mode they are shown in seconds: grads ×
        ' 90 / 100 gives degrees, × 3600 gives seconds, e.g. 0.001 g becomes 3.24 and is formatted
        ' with Dec_Sec (default 0.00) as 3.24.
        Dim TollObiettoLO As Double = TolleranzaLO
        Dim TollObiettoLV As Double = TolleranzaLV
        Dim DecimaliLO As String = Dec_LO
        Dim DecimaliLV As String = Dec_LV

        If (RappresentazioneAngolare = listRappresentazioneAngolare.Items.Item(1)) Then
            TollObiettoLO = TolleranzaLO * 90.0# / 100.0# * 3600.0#
            TollObiettoLV = TolleranzaLV * 90.0# / 100.0# * 3600.0#
            DecimaliLO = Dec_Sec
            DecimaliLV = Dec_Sec
        End If

        TextBoxTolleranzaLO.Text = MyOutFormat(TollObiettoLO, DecimaliLO, 0)
        TextBoxTolleranzaLV.Text = MyOutFormat(TollObiettoLV, DecimaliLV, 0)
        TextBoxTolleranzaDT.Text = MyOutFormat(TolleranzaDT, Dec_DT, 0)
        TextBoxTollCoordinate.Text = MyOutFormat(TolleranzaEN, Dec_Coord, 0)
        TextBoxTollQuota.Text = MyOutFormat(TolleranzaQt, Dec_Quota, 0)

        ' Font and symbol size are not edited here, but get defaults so that GetValori writes
        ' usable values back to settings.
        NomeFonteTXT = My.Settings.NomeFonteTXT
        If NomeFonteTXT = "" Then
            NomeFonteTXT = "Arial"
        End If
        DimSimboliTopo = My.Settings.DimSimboliTopo
        If DimSimboliTopo <= 0 Then
            DimSimboliTopo = 2.0#
        End If
        DimTestiFonte = My.Settings.DimTestiFonte
        If DimTestiFonte <= 0 Then
            DimTestiFonte = 4.0#
        End If

        NoClick = False

    End Sub

#Region "Funzioni Pubbliche"

    ''' <summary>
    ''' Copies every control into its global, recomputes the local sphere radius, saves all settings
    ''' and returns True; on any exception it shows a warning and returns False, which keeps the
    ''' form open in btnAvanti_Click.
    ''' </summary>
    Public Function GetValori() As Boolean

        Try
            RappresentazioneAngolare = listRappresentazioneAngolare.Text
            NomeEllissoide = ComboBoxEllissoidi.Text
            ' Axis and flattening are taken from the arrays only when a list item is selected; a
            ' typed name that matches no item leaves the previous AsseMaggiore and Flat while
            ' NomeEllissoide takes the typed text.
            If ComboBoxEllissoidi.SelectedIndex >= 0 Then AsseMaggiore = asse(ComboBoxEllissoidi.SelectedIndex) : Flat = Schiacciamento(ComboBoxEllissoidi.SelectedIndex)
            ' Val only accepts a period as decimal separator, so commas are replaced first; both
            ' 45,5 and 45.5 give 45.5, and text that is not a number gives 0.
            LatitudineApprossimata = Val(Replace(TextBoxLatitudine.Text, ",", "."))
            CalcolaSferaLocale()
            TextBoxSferaLocale.Text = MyOutFormat(RaggioSferaLocale, "0.000", 0)

            Dec_LO = ListDecLO.Text
            Dec_LV = ListDecLV.Text
            Dec_DT = ListDecDT.Text
            Dec_HP = ListDecHP.Text
            Dec_ECC = ListDecECC.Text
            Dec_TP = ListDecTP.Text
            Dec_Coord = ListDecCoord.Text
            Dec_Quota = ListDecQuota.Text
            Dec_Sec = ListDecSecondi.Text

            ConsideraTempPress = CheckBoxTemperaturaPressione.Checked
            DistanzaSferica = CheckBoxSfericitàDistanze.Checked
            DislivelloSferico = CheckBoxSfericitàDislivelli.Checked
            ConsideraRifrazione = CheckBoxRifrazione.Checked

            DistanzaLivelloMare = RadioButtonLivelloMare.Checked

            RifrazioneAtmosferica = Val(Replace(TextBoxRifrazione.Text, ",", "."))

            QuotaMediaLavoro = Val(Replace(TextBoxQuotaMedia.Text, ",", "."))

            Dim TollObiettoLO As Double = Val(Replace(TextBoxTolleranzaLO.Text, ",", "."))
            Dim TollObiettoLV As Double = Val(Replace(TextBoxTolleranzaLV.Text, ",", "."))

            ' Inverse of the display conversion in the load routine: seconds × 100 / 90 / 3600
            ' gives grads, e.g. 3.24 becomes 0.001.
            If (RappresentazioneAngolare = listRappresentazioneAngolare.Items.Item(1)) Then
                TollObiettoLO = TollObiettoLO * 100.0# / 90.0# / 3600.0#
                TollObiettoLV = TollObiettoLV * 100.0# / 90.0# / 3600.0#
            End If

            TolleranzaLO = TollObiettoLO
            TolleranzaLV = TollObiettoLV

            TolleranzaDT = Val(Replace(TextBoxTolleranzaDT.Text, ",", "."))
            TolleranzaEN = Val(Replace(TextBoxTollCoordinate.Text, ",", "."))
            TolleranzaQt = Val(Replace(TextBoxTollQuota.Text, ",", "."))

            ' Symbol, font and colour globals are written back too, even though this form does not
            ' edit them, so they keep their current values.
            My.Settings.RappresentazioneAngolare = RappresentazioneAngolare
            My.Settings.NomeEllissoide = NomeEllissoide
            My.Settings.LatitudineApprossimata = LatitudineApprossimata
            My.Settings.NomeSimboloNoto = NumeroSimboloNoto
            My.Settings.NomeSimboloStaz = NumeroSimboloStaz
            My.Settings.NomeSimboloDet = NumeroSimboloDet

            My.Settings.Dec_LO = Dec_LO
            My.Settings.Dec_LV = Dec_LV
            My.Settings.Dec_DT = Dec_DT
            My.Settings.Dec_HP = Dec_HP
            My.Settings.Dec_Ecc = Dec_ECC
            My.Settings.Dec_TP = Dec_TP
            My.Settings.Dec_Coord = Dec_Coord
            My.Settings.Dec_Quota = Dec_Quota
            My.Settings.Dec_Sec = Dec_Sec

            My.Settings.ConsideraTempPress = ConsideraTempPress
            My.Settings.DistanzaSferica = DistanzaSferica
            My.Settings.DislivelloSferico = DislivelloSferico
            My.Settings.ConsideraRifrazione = ConsideraRifrazione
            My.Settings.DistanzaLivelloMare = DistanzaLivelloMare
            My.Settings.RifrazioneAtmosferica = RifrazioneAtmosferica
            My.Settings.QuotaMediaLavoro = QuotaMediaLavoro

            My.Settings.TolleranzaLO = TolleranzaLO
            My.Settings.TolleranzaLV = TolleranzaLV
            My.Settings.TolleranzaDT = TolleranzaDT
            My.Settings.TolleranzaEN = TolleranzaEN
            My.Settings.TolleranzaQt = TolleranzaQt

            My.Settings.NomeFonteTXT = NomeFonteTXT
            My.Settings.DimSimboliTopo = DimSimboliTopo
            My.Settings.DimTestiFonte = DimTestiFonte
            My.Settings.colorePuntiNoti = colorePuntiNoti
            My.Settings.colorePuntiStazione = colorePuntiStazione
            My.Settings.colorePuntiDet = colorePuntiDet
            My.Settings.coloreTestiFonte = coloreTestiFonte

            My.Settings.Save()

        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(15518), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Parallel to ComboBoxEllissoidi.Items: entry i holds the semi-major axis and the flattening
    ''' value for the item at index i.
    ''' </summary>
    Dim asse() As Double
    Dim Schiacciamento() As Double

    ''' <summary>
    ''' Fills the ellipsoid list from the Ellipsoides table, rebuilds the two arrays to match and
    ''' sets AsseMaggiore and Flat for the entry whose name equals NomeEllissoide.
    ''' </summary>
    Public Sub Leggeellissoidi()

        Dim DBReferenceSystems As String

        DBReferenceSystems = FolderSetter.GetDataFolder() + "ReferenceSystemsData.db3"

        ' When the database file is missing nothing changes: the list, the arrays, AsseMaggiore,
        ' Flat and NoClick keep their previous state.
        If System.IO.File.Exists(DBReferenceSystems) Then

            Dim ConnectionString As String = "Data Source= " + DBReferenceSystems + ";Version=3"
            Dim Connessione As System.Data.SQLite.SQLiteConnection
            Connessione = New System.Data.SQLite.SQLiteConnection()
            Dim SQLCommand As New System.Data.SQLite.SQLiteCommand
            Connessione.ConnectionString = ConnectionString
            Connessione.Open()
            SQLCommand.Connection = Connessione

            Dim SQL As String
            SQL = "Select * FROM Ellipsoides;"
            SQLCommand.CommandText = SQL
            Dim dr As System.Data.SQLite.SQLiteDataReader = SQLCommand.ExecuteReader()
            Dim NomeLetto As String
            Dim NE As Integer = 0
            ' Silences the representation handler while the list is rebuilt; it is set back to
            ' False at the end of this routine, not restored to its earlier value.
            NoClick = True
            ComboBoxEllissoidi.Items.Clear()
            ' Index 0 is a placeholder item paired with the WGS 84 semi-major axis and inverse
            ' flattening, so array and item indices stay aligned from the start.
            ComboBoxEllissoidi.Items.Add("Null")
            ReDim Preserve asse(0)
            asse(0) = 6378137.0 'WGS 84
            ReDim Preserve Schiacciamento(0)
            Schiacciamento(0) = 298.257223563 'WGS 84

            ' Rows are read until the ID column is empty or any exception occurs while reading a
            ' row; NE counts the rows added after the placeholder.
            While True
                Try
                    dr.Read()
                    If CStr(dr(dr.GetOrdinal("ID"))) = "" Then : Exit While : End If
                    NomeLetto = CStr(dr(dr.GetOrdinal("NAME")))
                    ComboBoxEllissoidi.Items.Add(NomeLetto)
                    NE = NE + 1
                    ReDim Preserve asse(NE)
                    ' Val turns a non-numeric field into 0.
                    asse(NE) = Val(dr(dr.GetOrdinal("AXIS")))
                    ReDim Preserve Schiacciamento(NE)
                    Schiacciamento(NE) = Val(dr(dr.GetOrdinal("FLAT")))
                Catch ex As Exception
                    Exit While
                End Try
            End While

            dr.Close()
            Connessione.Close()

            If (NomeEllissoide = "") Then
                NomeEllissoide = "WGS 84"
            End If

            ' Shows the name even if it matches no item; in that case the loop below finds nothing
            ' and AsseMaggiore and Flat keep their previous values.
            ComboBoxEllissoidi.Text = NomeEllissoide

            Dim I As Integer
            ' The loop counts from 1 and indexes with I - 1; only the first matching item is used.
            For I = 1 To ComboBoxEllissoidi.Items.Count
                If (NomeEllissoide = ComboBoxEllissoidi.Items.Item(I - 1)) Then
                    AsseMaggiore = asse(I - 1)
                    Flat = Schiacciamento(I - 1)
                    Exit For
                End If
            Next I

            NoClick = False

        End If

    End Sub

    ''' <summary>
    ''' Set from outside the form; its value is shown in the mean-elevation box on load.
    ''' </summary>
    Public QuotaStazione As Double
    Public Annulla As Boolean

#End Region 'Funzioni Pubbliche

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        ' Hides the form without calling GetValori, so neither the globals nor the settings are
        ' changed by the edits.
        Annulla = False
        Me.Hide()
    End Sub

    Private Sub frm_ParametriLibretto_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Paints a white band 40 pixels high across the top of the client area, gives the
        ' instruction label the same colour so it blends in, and draws the icon at 10,5 scaled to
        ' 30×30.
        Dim brush As New SolidBrush(Color.White)
        e.Graphics.FillRectangle(brush, 0, 0, Me.ClientRectangle.Width, 40)
        lbl_istruz.BackColor = brush.Color
        e.Graphics.DrawImage(My.Resources.LibrettoEsistente32, 10, 5, 30, 30)
        brush.Dispose()
    End Sub

    Private Sub btnAvanti_Click(sender As System.Object, e As System.EventArgs) Handles btnAvanti.Click
        ' Hides only when saving succeeded; on failure the form stays open after the warning.
        If GetValori() Then
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Loads every caption from the message table by number; the two angular tolerance labels are
    ''' overwritten right after by the load routine, which adds the unit symbol.
    ''' </summary>
    Private Sub ApplicaMessaggi()

        btnAnnulla.Text = MsgLoader.GetMsg(40104)
        btnAvanti.Text = MsgLoader.GetMsg(40159)

        lblTollQuota.Text = MsgLoader.GetMsg(40013)
        lblTollCoordinate.Text = MsgLoader.GetMsg(40014)
        lblTollDT.Text = MsgLoader.GetMsg(40015)
        lblTollLV.Text = MsgLoader.GetMsg(40018)
        lblTollLO.Text = MsgLoader.GetMsg(40020)

        lblDecSecondi.Text = MsgLoader.GetMsg(40045)
        lblRappresentazioneAngolare.Text = MsgLoader.GetMsg(40046)
        lblDecQuota.Text = MsgLoader.GetMsg(40047)
        lblDecCoord.Text = MsgLoader.GetMsg(40048)
        lblDecTP.Text = MsgLoader.GetMsg(40049)
        lblDecECC.Text = MsgLoader.GetMsg(40050)
        lblDecHP.Text = MsgLoader.GetMsg(40051)
        lblDecDT.Text = MsgLoader.GetMsg(40052)
        lblDecLV.Text = MsgLoader.GetMsg(40053)
        lblDecLO.Text = MsgLoader.GetMsg(40054)

        lblCoefRifAtm.Text = MsgLoader.GetMsg(40035)
        CheckBoxTemperaturaPressione.Text = MsgLoader.GetMsg(40036)
        CheckBoxRifrazione.Text = MsgLoader.GetMsg(40037)
        lblSferaLocale.Text = MsgLoader.GetMsg(40038)
        lblLatitudine.Text = MsgLoader.GetMsg(40039)
        lblEllissoide.Text = MsgLoader.GetMsg(40040)
        RadioButtonLivelloMare.Text = MsgLoader.GetMsg(40041)
        RadioButtonQuotaMedia.Text = MsgLoader.GetMsg(40042)
        CheckBoxSfericitàDislivelli.Text = MsgLoader.GetMsg(40043)
        CheckBoxSfericitàDistanze.Text = MsgLoader.GetMsg(40044)

        lbl_istruz.Text = MsgLoader.GetMsg(40193) ' Parametri libretto
        Me.Text = MsgLoader.GetMsg(40193) ' Parametri libretto
    End Sub

    Private Sub CheckBoxSfericitàDistanze_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxSfericitàDistanze.CheckedChanged
        ' The radio pair and the elevation box follow the spherical-distance box, because they
        ' only matter when spherical distances are used.
        RadioButtonLivelloMare.Enabled = CheckBoxSfericitàDistanze.Checked
        RadioButtonQuotaMedia.Enabled = CheckBoxSfericitàDistanze.Checked
        TextBoxQuotaMedia.Enabled = CheckBoxSfericitàDistanze.Checked
    End Sub

    Private Sub listRappresentazioneAngolare_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listRappresentazioneAngolare.SelectedIndexChanged

        ' Skipped while NoClick is True, i.e. while the form fills its own controls.
        If Not (NoClick) Then

            RappresentazioneAngolare = listRappresentazioneAngolare.Text

            Dim Simbolo As String = ""

            ' If reading the boxes fails, both values stay 0.
            Dim TollObiettoLO As Double = 0
            Dim TollObiettoLV As Double = 0
            Try
                TollObiettoLO = Val(Replace(TextBoxTolleranzaLO.Text, ",", "."))
                TollObiettoLV = Val(Replace(TextBoxTolleranzaLV.Text, ",", "."))
            Catch ex As Exception
            End Try

            Dim DecimaliLO As String = Dec_LO
            Dim DecimaliLV As String = Dec_LV

            ' Switching to grads: the boxes held seconds, so seconds / 324000 × 100 gives grads,
            ' where 324000 equals 90 × 3600; e.g. 3.24 becomes 0.001, shown with the angle decimal
            ' patterns.
            If (RappresentazioneAngolare = listRappresentazioneAngolare.Items.Item(0)) Then
                Simbolo = "(g)"
                TollObiettoLO = TollObiettoLO / 324000.0# * 100.0#
                TollObiettoLV = TollObiettoLV / 324000.0# * 100.0#
                ComeRappresento = 0

                DecimaliLO = Dec_LO
                DecimaliLV = Dec_LV

            Else
                ' Switching to the sexagesimal form: the boxes held grads, so grads × 3600 × 90 /
                ' 100 gives seconds; e.g. 0.001 becomes 3.24, shown with Dec_Sec.
                Simbolo = "("")"
                TollObiettoLO = TollObiettoLO * 3600.0# * 90.0# / 100.0#
                TollObiettoLV = TollObiettoLV * 3600.0# * 90.0# / 100.0#
                ComeRappresento = 1

                DecimaliLO = Dec_Sec
                DecimaliLV = Dec_Sec
            End If

            ' Labels are updated with the new unit symbol so they match the converted values in
            ' the boxes.
            lblTollLO.Text = MsgLoader.GetMsg(40068) + " " & Simbolo
            lblTollLV.Text = MsgLoader.GetMsg(40069) + " " & Simbolo

            TextBoxTolleranzaLO.Text = MyOutFormat(TollObiettoLO, DecimaliLO, 0)
            TextBoxTolleranzaLV.Text = MyOutFormat(TollObiettoLV, DecimaliLV, 0)

        End If

    End Sub

End Class
