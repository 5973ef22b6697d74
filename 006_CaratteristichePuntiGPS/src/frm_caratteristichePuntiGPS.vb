' Edits and saves the display settings for six point categories (Fixed, Float, Sbas, Dgps, Single,
' PPP): a layer, a colour index and a symbol index for each, plus the text font, the symbol and
' text sizes, the text colour and a field-book flag. On Load the form reads each value from
' My.Settings, replaces empty or non-positive values with defaults and fills its controls. The
' layer combos list the document's layers plus any configured layer the document lacks. GetValori
' reads the controls back into the public fields and saves them to My.Settings, and the confirm
' button closes the form only when that succeeds.
Imports CubeDoc
Imports AppShared

Public Class frm_caratteristichePuntiGPS

    ''' <summary>
    ''' The public fields below hold the settings. Load fills them from My.Settings and GetValori
    ''' overwrites them from the controls before saving.
    ''' </summary>
    Public NomeFonteTXT As String
    Public DimSimboliTopo As Double
    Public DimTestiFonte As Double

    Public LayerFixed As String
    Public LayerFloat As String
    Public LayerSbas As String
    Public LayerDgps As String
    Public LayerSingle As String
    Public LayerPPP As String

    ''' <summary>
    ''' Colour values are indices into GlobalColorTable.ColorTable. They are stored as Short and
    ''' shown as text in the colour labels.
    ''' </summary>
    Public ColoreFixed As Short
    Public ColoreFloat As Short
    Public ColoreSbas As Short
    Public ColoreDgps As Short
    Public ColoreSingle As Short
    Public ColorePPP As Short
    Public ColoreTestiFonte As Short

    ''' <summary>
    ''' Symbol numbers are used directly as SelectedIndex of the matching symbol list boxes, and
    ''' SelectedIndex is stored back into them.
    ''' </summary>
    Public NumeroSimboloFixed As Short
    Public NumeroSimboloFloat As Short
    Public NumeroSimboloSbas As Short
    Public NumeroSimboloDGps As Short
    Public NumeroSimboloSingle As Short
    Public NumeroSimboloPPP As Short

    Public PrevalenzaFieldBook As Boolean

    ''' <summary>
    ''' This is the document whose layers fill the layer combos. Load may add a layer to it.
    ''' </summary>
    Public mDoc As _
        CubeDocument

    Public Sub New(ByRef doc As  _
                   CubeDocument)
        ' mDoc is assigned before InitializeComponent. Nothing in the constructor reads it, but
        ' Load depends on it being set.
        mDoc = doc
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Order matters in this handler: captions come first, then symbol lists are filled before
    ''' their SelectedIndex is set, then layers, colours and the flag are loaded.
    ''' </summary>
    Private Sub frn_caratteristichePuntiGPS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ApplicaMessaggi()

        ' Each symbol list must be filled here, before SelectedIndex is assigned further down.
        ' Setting an index beyond the item count throws ArgumentOutOfRangeException.
        AppShared.LocalizeSimb.getSimbManager.CaricaListaSimboli(Me.listSimbFixed)
        AppShared.LocalizeSimb.getSimbManager.CaricaListaSimboli(Me.listSimbFloat)

        AppShared.LocalizeSimb.getSimbManager.CaricaListaSimboli(Me.listSimbSbas)

        AppShared.LocalizeSimb.getSimbManager.CaricaListaSimboli(Me.listSimbDgps)


        AppShared.LocalizeSimb.getSimbManager.CaricaListaSimboli(Me.listSimbSingle)
        AppShared.LocalizeSimb.getSimbManager.CaricaListaSimboli(Me.listSimbPPP)

        NumeroSimboloFixed = My.Settings.NumeroSimboloFixed
        NumeroSimboloFloat = My.Settings.NumeroSimboloFloat
        NumeroSimboloSbas = My.Settings.NumeroSimboloSbas
        NumeroSimboloDGps = My.Settings.NumeroSimboloDgps
        NumeroSimboloSingle = My.Settings.NumeroSimboloSingle
        NumeroSimboloPPP = My.Settings.NumeroSimboloPPP

        ' A stored value of zero or less becomes 1, so index 0 is never preselected. For example,
        ' a saved 0 or a saved -1 (no selection) both select item 1.
        If NumeroSimboloFixed <= 0 Then
            NumeroSimboloFixed = 1
        End If


        If NumeroSimboloFloat <= 0 Then
            NumeroSimboloFloat = 1
        End If

        If NumeroSimboloSbas <= 0 Then
            NumeroSimboloSbas = 1
        End If

        If NumeroSimboloDGps <= 0 Then
            NumeroSimboloDGps = 1
        End If

        If NumeroSimboloSingle <= 0 Then
            NumeroSimboloSingle = 1
        End If

        If NumeroSimboloPPP <= 0 Then
            NumeroSimboloPPP = 1
        End If

        Me.listSimbFixed.SelectedIndex = NumeroSimboloFixed
        Me.listSimbFloat.SelectedIndex = NumeroSimboloFloat
        Me.listSimbSbas.SelectedIndex = NumeroSimboloSbas
        Me.listSimbDgps.SelectedIndex = NumeroSimboloDGps
        Me.listSimbSingle.SelectedIndex = NumeroSimboloSingle
        Me.listSimbPPP.SelectedIndex = NumeroSimboloPPP

        ' ListBoxLayer stays hidden. It only collects name/ID pairs for the layers that feed the
        ' visible combos.
        Me.ListBoxLayer.Visible = False

        NomeFonteTXT = My.Settings.NomeFonteTXT
        ' An empty stored font name falls back to "Arial".
        If NomeFonteTXT = "" Then
            NomeFonteTXT = "Arial"
        End If

        DimSimboliTopo = My.Settings.DimSimboliTopo
        ' Non-positive sizes fall back to 2 for symbols and 4 for texts. A size saved as 0, for
        ' example from unparsable text, comes back as 2.
        If DimSimboliTopo <= 0 Then DimSimboliTopo = 2

        DimTestiFonte = My.Settings.DimTestiFonte
        If DimTestiFonte <= 0 Then DimTestiFonte = 4

        Me.lbl_font.Text = NomeFonteTXT
        ' MyOutFormat gives two decimals with a dot, e.g. 2 shows as "2.00", which matches how
        ' GetValori parses the text back.
        Me.txtDimSimbolo.Text = MyOutFormat(DimSimboliTopo, "0.00")
        Me.txtDimFont.Text = MyOutFormat(DimTestiFonte, "0.00")
        ' The six combos are emptied, then each receives the same items in the same order.
        Me.lstLayerFixed.Items.Clear()
        Me.lstLayerFloat.Items.Clear()
        Me.lstLayerSbas.Items.Clear()
        Me.lstLayerDgps.Items.Clear()
        Me.lstLayerSingle.Items.Clear()
        Me.lstLayerPPP.Items.Clear()

        LayerFixed = My.Settings.LayerFixed
        LayerFloat = My.Settings.LayerFloat
        LayerSbas = My.Settings.LayerSbas
        LayerDgps = My.Settings.LayerDgps
        LayerPPP = My.Settings.LayerPPP

        LayerSingle = My.Settings.LayerSingle

        ' An empty layer name is replaced by a localized default name from MsgLoader.
        If LayerFixed = "" Then LayerFixed = MsgLoader.GetMsg(61500)
        If LayerFloat = "" Then LayerFloat = MsgLoader.GetMsg(61501)
        If LayerSbas = "" Then LayerSbas = MsgLoader.GetMsg(61502)
        If LayerSingle = "" Then LayerSingle = MsgLoader.GetMsg(61503)
        If LayerDgps = "" Then LayerDgps = MsgLoader.GetMsg(61504)
        If LayerPPP = "" Then LayerPPP = MsgLoader.GetMsg(61505)

        ' Each flag records whether the configured layer name is already among the document's
        ' layers.
        Dim LayerFixedOK As Boolean = False
        Dim LayerFloatOK As Boolean = False
        Dim LayerSbasOK As Boolean = False
        Dim LayerDgpsOK As Boolean = False
        Dim LayerSingleOK As Boolean = False
        Dim LayerPPPOK As Boolean = False

        Me.ListBoxLayer.Items.Clear()
        Dim lay = mDoc.GetLayers()

        ' GetCount is read after this call, so the layer it adds (only when missing) is included in n.
        If Not lay.LayerExists(MsgLoader.GetMsg(61506)) Then lay.AddNewLayer(MsgLoader.GetMsg(61506))


        ' n is read after the possible AddNewLayer above, so a layer added there is counted and
        ' listed.
        Dim n As Integer = lay.GetCount

        ' Document layers are indexed from 1 to n. Each layer with a non-empty name is added with
        ' its index as ID, and unnamed layers are skipped.
        For i = 1 To n
            Dim TempLayer = lay.LayerByIndex(i)

            ' solo se la lunghezza del nome del layer è maggiore di zero 

            If (TempLayer.Nome <> "") Then
                ' non mettiamo gli elementi vuoti 
                Me.ListBoxLayer.Items.Add(New CubeDoc.types.ListBoxItemWithID(TempLayer.Nome, i))
            End If
        Next

        ' The ListBox item collection is zero-based while the loop counts from 1, hence the index
        ' i - 1. Every document layer name goes into all six combos.
        For i As Integer = 1 To Me.ListBoxLayer.Items.Count
            Dim s As CubeDoc.types.ListBoxItemWithID
            s = Me.ListBoxLayer.Items(i - 1)

            Me.lstLayerFixed.Items.Add(s.text)

            Me.lstLayerFloat.Items.Add(s.text)

            Me.lstLayerSbas.Items.Add(s.text)

            Me.lstLayerDgps.Items.Add(s.text)

            Me.lstLayerSingle.Items.Add(s.text)

            Me.lstLayerPPP.Items.Add(s.text)

            ' This overload with True compares ignoring case, so "FIXED" matches "Fixed".
            If String.Compare(s.text, LayerFixed, True) = 0 Then
                LayerFixedOK = True
            End If

            ' The Float and Single checks use the two-argument overload, which compares
            ' case-sensitively.
            If String.Compare(s.text, LayerFloat) = 0 Then
                LayerFloatOK = True
            End If

            If String.Compare(s.text, LayerSbas, True) = 0 Then
                LayerSbasOK = True
            End If

            If String.Compare(s.text, LayerDgps, True) = 0 Then
                LayerDgpsOK = True
            End If

            If String.Compare(s.text, LayerSingle) = 0 Then
                LayerSingleOK = True
            End If

            If String.Compare(s.text, LayerPPP, True) = 0 Then
                LayerPPPOK = True
            End If

        Next

        ' A configured layer not found in the document is appended with ID -1 and added to every
        ' combo. It can then be selected even though the document does not have it.
        If Not LayerFixedOK Then
            Me.ListBoxLayer.Items.Add(New CubeDoc.types.ListBoxItemWithID(LayerFixed, -1))
            Me.lstLayerFixed.Items.Add(LayerFixed)
            Me.lstLayerFloat.Items.Add(LayerFixed)
            Me.lstLayerSbas.Items.Add(LayerFixed)
            Me.lstLayerDgps.Items.Add(LayerFixed)
            Me.lstLayerSingle.Items.Add(LayerFixed)
            Me.lstLayerPPP.Items.Add(LayerFixed)
        End If

        If Not LayerFloatOK Then
            Me.ListBoxLayer.Items.Add(New CubeDoc.types.ListBoxItemWithID(LayerFloat, -1))
            Me.lstLayerFixed.Items.Add(LayerFloat)
            Me.lstLayerFloat.Items.Add(LayerFloat)
            Me.lstLayerSbas.Items.Add(LayerFloat)
            Me.lstLayerDgps.Items.Add(LayerFloat)
            Me.lstLayerSingle.Items.Add(LayerFloat)
            Me.lstLayerPPP.Items.Add(LayerFloat)
        End If

        If Not LayerSbasOK Then
            Me.ListBoxLayer.Items.Add(New CubeDoc.types.ListBoxItemWithID(LayerSbas, -1))
            Me.lstLayerFixed.Items.Add(LayerSbas)
            Me.lstLayerFloat.Items.Add(LayerSbas)
            Me.lstLayerSbas.Items.Add(LayerSbas)
            Me.lstLayerDgps.Items.Add(LayerSbas)
            Me.lstLayerSingle.Items.Add(LayerSbas)
            Me.lstLayerPPP.Items.Add(LayerSbas)
        End If

        If Not LayerDgpsOK Then
            Me.ListBoxLayer.Items.Add(New CubeDoc.types.ListBoxItemWithID(LayerDgps, -1))
            Me.lstLayerFixed.Items.Add(LayerDgps)
            Me.lstLayerFloat.Items.Add(LayerDgps)
            Me.lstLayerSbas.Items.Add(LayerDgps)
            Me.lstLayerDgps.Items.Add(LayerDgps)
            Me.lstLayerSingle.Items.Add(LayerDgps)
            Me.lstLayerPPP.Items.Add(LayerDgps)
        End If

        If Not LayerSingleOK Then
            Me.ListBoxLayer.Items.Add(New CubeDoc.types.ListBoxItemWithID(LayerSingle, -1))
            Me.lstLayerFixed.Items.Add(LayerSingle)
            Me.lstLayerFloat.Items.Add(LayerSingle)
            Me.lstLayerSbas.Items.Add(LayerSingle)
            Me.lstLayerDgps.Items.Add(LayerSingle)
            Me.lstLayerSingle.Items.Add(LayerSingle)
            Me.lstLayerPPP.Items.Add(LayerSingle)
        End If

        If Not LayerPPPOK Then
            Me.ListBoxLayer.Items.Add(New CubeDoc.types.ListBoxItemWithID(LayerPPP, -1))
            Me.lstLayerFixed.Items.Add(LayerPPP)
            Me.lstLayerFloat.Items.Add(LayerPPP)
            Me.lstLayerSbas.Items.Add(LayerPPP)
            Me.lstLayerDgps.Items.Add(LayerPPP)
            Me.lstLayerSingle.Items.Add(LayerPPP)
            Me.lstLayerPPP.Items.Add(LayerPPP)
        End If

        ' Setting Text shows the configured name in each combo. After the blocks above, every
        ' configured name is present among the combo items.
        lstLayerFixed.Text = LayerFixed
        lstLayerFloat.Text = LayerFloat
        lstLayerSbas.Text = LayerSbas
        lstLayerDgps.Text = LayerDgps
        lstLayerSingle.Text = LayerSingle
        lstLayerPPP.Text = LayerPPP

        ColoreFixed = My.Settings.ColoreFixed
        ' A non-positive colour falls back to index 7.
        If ColoreFixed <= 0 Then ColoreFixed = 7

        ColoreFloat = My.Settings.ColoreFloat
        If ColoreFloat <= 0 Then ColoreFloat = 7

        ColoreSbas = My.Settings.ColoreSbas
        If ColoreSbas <= 0 Then ColoreSbas = 7

        ColoreDgps = My.Settings.ColoreDgps

        ColoreSingle = My.Settings.ColoreSingle
        If ColoreSingle <= 0 Then ColoreSingle = 7

        ColorePPP = My.Settings.ColorePPP
        If ColorePPP <= 0 Then ColorePPP = 7

        ColoreTestiFonte = My.Settings.ColoreTestiFonte
        If ColoreTestiFonte <= 0 Then ColoreTestiFonte = 7

        ' The label text holds the numeric index because GetValori parses it back with Val. The
        ' back colour previews that index from the colour table.
        Me.lbl_colore_fixed.Text = ColoreFixed.ToString() ' ColoreFixed o tutto in numero 
        Me.lbl_colore_fixed.BackColor = AppShared.GlobalColorTable.GlobalColorTable.ColorTable(ColoreFixed)

        Me.lbl_colore_float.Text = ColoreFloat.ToString() ' ColoreFloat o tutto in numero 
        Me.lbl_colore_float.BackColor = AppShared.GlobalColorTable.GlobalColorTable.ColorTable(ColoreFloat)

        Me.lbl_colore_Sbas.Text = ColoreSbas.ToString() ' ColoreSbas o tutto in numero 
        Me.lbl_colore_Sbas.BackColor = AppShared.GlobalColorTable.GlobalColorTable.ColorTable(ColoreSbas)

        Me.lbl_colore_dgps.Text = ColoreDgps.ToString()
        Me.lbl_colore_dgps.BackColor = AppShared.GlobalColorTable.GlobalColorTable.ColorTable(ColoreDgps)

        Me.lbl_colore_Single.Text = ColoreSingle.ToString()
        Me.lbl_colore_Single.BackColor = AppShared.GlobalColorTable.GlobalColorTable.ColorTable(ColoreSingle)

        Me.lbl_colore_PPP.Text = ColorePPP.ToString()
        Me.lbl_colore_PPP.BackColor = AppShared.GlobalColorTable.GlobalColorTable.ColorTable(ColorePPP)

        Me.lbl_colore_txt.Text = ColoreTestiFonte.ToString()
        Me.lbl_colore_txt.BackColor = AppShared.GlobalColorTable.GlobalColorTable.ColorTable(ColoreTestiFonte)

        PrevalenzaFieldBook = My.Settings.PrevalenzaFieldBook

        Me.ckb_prevalenza.Checked = PrevalenzaFieldBook


    End Sub


    ''' <summary>
    ''' Returns False after showing a message if reading or converting any control throws. In that
    ''' case My.Settings.Save is skipped, although settings assigned before the exception keep their
    ''' new in-memory values.
    ''' </summary>
    Public Function GetValori() As Boolean
        Try

            NomeFonteTXT = lbl_font.Text
            ' Commas are turned into dots because Val only accepts a dot as decimal separator,
            ' e.g. "2,5" gives 2.5. Val stops at the first invalid character and returns 0 for
            ' text like "abc" without throwing.
            DimSimboliTopo = Val(Replace(Me.txtDimSimbolo.Text, ",", "."))
            DimTestiFonte = Val(Replace(Me.txtDimFont.Text, ",", "."))

            ' If the picker left the label with its message text instead of a number, Val returns
            ' 0 and colour 0 is stored. CShort throws OverflowException for values outside the
            ' Short range, which lands in the Catch.
            ColoreTestiFonte = CShort((Val(lbl_colore_txt.Text)))

            LayerFixed = lstLayerFixed.Text
            LayerFloat = lstLayerFloat.Text
            LayerSbas = lstLayerSbas.Text

            LayerDgps = lstLayerDgps.Text
            LayerSingle = lstLayerSingle.Text
            LayerPPP = lstLayerPPP.Text

            ColoreFixed = CShort((Val(lbl_colore_fixed.Text)))
            ColoreFloat = CShort((Val(lbl_colore_float.Text)))
            ColoreSbas = CShort((Val(lbl_colore_Sbas.Text)))

            ColoreDgps = CShort((Val(lbl_colore_dgps.Text)))
            ColoreSingle = CShort((Val(lbl_colore_Single.Text)))
            ColorePPP = CShort((Val(lbl_colore_PPP.Text)))

            ColoreTestiFonte = CShort((Val(lbl_colore_txt.Text)))

            ' SelectedIndex is -1 when nothing is selected. That value is saved, and Load later
            ' turns it into 1.
            NumeroSimboloFixed = Me.listSimbFixed.SelectedIndex
            NumeroSimboloFloat = Me.listSimbFloat.SelectedIndex
            NumeroSimboloSbas = Me.listSimbSbas.SelectedIndex

            NumeroSimboloDGps = Me.listSimbDgps.SelectedIndex
            NumeroSimboloSingle = Me.listSimbSingle.SelectedIndex
            NumeroSimboloPPP = Me.listSimbPPP.SelectedIndex

            PrevalenzaFieldBook = Me.ckb_prevalenza.Checked

            ' These assignments only change the in-memory settings. They are written to storage by
            ' Save after the Try.
            My.Settings.NomeFonteTXT = NomeFonteTXT
            My.Settings.DimSimboliTopo = DimSimboliTopo

            My.Settings.DimTestiFonte = DimTestiFonte
            My.Settings.ColoreTestiFonte = ColoreTestiFonte

            My.Settings.LayerFixed = LayerFixed
            My.Settings.LayerFloat = LayerFloat
            My.Settings.LayerSbas = LayerSbas

            My.Settings.LayerDgps = LayerDgps
            My.Settings.LayerSingle = LayerSingle
            My.Settings.LayerPPP = LayerPPP

            My.Settings.ColoreFixed = ColoreFixed
            My.Settings.ColoreFloat = ColoreFloat
            My.Settings.ColoreSbas = ColoreSbas


            My.Settings.ColoreDgps = ColoreDgps
            My.Settings.ColoreSingle = ColoreSingle
            My.Settings.ColorePPP = ColorePPP

            My.Settings.NumeroSimboloFixed = NumeroSimboloFixed
            My.Settings.NumeroSimboloFloat = NumeroSimboloFloat
            My.Settings.NumeroSimboloSbas = NumeroSimboloSbas

            My.Settings.NumeroSimboloDgps = NumeroSimboloDGps
            My.Settings.NumeroSimboloSingle = NumeroSimboloSingle
            My.Settings.NumeroSimboloPPP = NumeroSimboloPPP

            My.Settings.PrevalenzaFieldBook = PrevalenzaFieldBook

        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(61507), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return False
        End Try

        ' Save sits outside the Try, so an exception here is not handled by this function's Catch.
        My.Settings.Save()

        Return True

    End Function

    ''' <summary>
    ''' Formats MyValue with the Format pattern, turns every comma into a dot and, when Campo is
    ''' non-zero, pads on the right with spaces up to Campo characters. For example (2.5, "0.00", 6)
    ''' gives "2.50" plus two spaces. Longer text is not truncated.
    ''' </summary>
    Public Function MyOutFormat(ByVal MyValue As Object, _
         ByVal MyDecimal As String, Optional ByVal Campo As Integer = 0) As String
        MyOutFormat = Format(MyValue, MyDecimal).Replace(",", ".")
        If Campo <> 0 Then
            If MyOutFormat.Length < Campo Then
                MyOutFormat = MyOutFormat & Space(Campo - MyOutFormat.Length)
            End If
        End If
    End Function


    ''' <summary>
    ''' Opens the shared colour picker via IndexColorSel(-1) and updates the given label. A return
    ''' of -10 leaves the label unchanged. A return of -1 sets a white background and a localized
    ''' text. Any other value is shown as the index with its table colour, and the picker's
    ''' checkBackgroundColor is applied to the label.
    ''' </summary>
    Private Sub caricaColori(ByVal sender As System.Object, _
                         ByVal e As System.EventArgs, ByVal lbl_colore As Label)


        Dim f As New AppShared.frm_colori
        Dim indiceColore As Short = f.IndexColorSel(-1)

        If indiceColore <> -10 Then
            If indiceColore = -1 Then
                lbl_colore.BackColor = System.Drawing.Color.White
                lbl_colore.Text = MsgLoader.GetMsg(10327)

            Else

                lbl_colore.BackColor = AppShared.GlobalColorTable.GlobalColorTable.ColorTable(indiceColore)

                f.checkBackgroundColor(indiceColore, lbl_colore)

                lbl_colore.Text = indiceColore.ToString.Trim
            End If
        End If

        f = Nothing


    End Sub

    Private Sub lbl_colore_fixed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_colore_fixed.Click

    End Sub

    Private Sub listSimbFixed_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listSimbFixed.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Each symbol list is owner-drawn. Every DrawItem handler passes its own list to the shared
    ''' symbol manager to paint the item.
    ''' </summary>
    Private Sub listSimbFixed_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles listSimbFixed.DrawItem
        AppShared.LocalizeSimb.getSimbManager.ListSimboli_DrawItem(Me.listSimbFixed, sender, e)
    End Sub

    Private Sub listSimbFloat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listSimbFloat.SelectedIndexChanged

    End Sub

    Private Sub listSimbFloat_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles listSimbFloat.DrawItem
        AppShared.LocalizeSimb.getSimbManager.ListSimboli_DrawItem(Me.listSimbFloat, sender, e)
    End Sub


    Private Sub listSimbSbas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listSimbSbas.SelectedIndexChanged

    End Sub

    Private Sub listSimbSbas_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles listSimbSbas.DrawItem
        AppShared.LocalizeSimb.getSimbManager.ListSimboli_DrawItem(Me.listSimbSbas, sender, e)
    End Sub

    Private Sub listSimbDgps_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listSimbDgps.SelectedIndexChanged

    End Sub

    Private Sub listSimbDgps_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles listSimbDgps.DrawItem
        AppShared.LocalizeSimb.getSimbManager.ListSimboli_DrawItem(Me.listSimbDgps, sender, e)
    End Sub

    Private Sub listSimbSingle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listSimbSingle.SelectedIndexChanged

    End Sub

    Private Sub listSimbSingle_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles listSimbSingle.DrawItem
        AppShared.LocalizeSimb.getSimbManager.ListSimboli_DrawItem(Me.listSimbSingle, sender, e)
    End Sub

    Private Sub listSimbPPP_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listSimbPPP.SelectedIndexChanged

    End Sub

    Private Sub listSimbPPP_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles listSimbPPP.DrawItem
        AppShared.LocalizeSimb.getSimbManager.ListSimboli_DrawItem(Me.listSimbPPP, sender, e)
    End Sub


    ''' <summary>
    ''' All colour buttons share caricaColori and differ only in the label they update. That label's
    ''' text is what GetValori later reads.
    ''' </summary>
    Private Sub btn_sel_colore_fixed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sel_colore_fixed.Click
        caricaColori(sender, e, lbl_colore_fixed)
    End Sub

    Private Sub btn_sel_colore_float_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sel_colore_float.Click
        caricaColori(sender, e, lbl_colore_float)
    End Sub

    Private Sub btn_sel_colore_sbas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sel_colore_sbas.Click
        caricaColori(sender, e, lbl_colore_Sbas)
    End Sub

    Private Sub btn_sel_colore_Dgps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sel_colore_Dgps.Click
        caricaColori(sender, e, lbl_colore_dgps)
    End Sub

    Private Sub btn_set_colore_single_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_set_colore_single.Click
        caricaColori(sender, e, lbl_colore_Single)
    End Sub

    Private Sub btn_sel_colore_PPP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sel_colore_PPP.Click
        caricaColori(sender, e, lbl_colore_PPP)
    End Sub

    Private Sub btn_sel_colore_txt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sel_colore_txt.Click
        caricaColori(sender, e, lbl_colore_txt)

    End Sub


    ''' <summary>
    ''' The form closes only when GetValori succeeds. On failure it stays open with the user's
    ''' entries so they can be corrected.
    ''' </summary>
    Private Sub btnAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvanti.Click
        If GetValori() Then

            Me.Close()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Only the chosen font's name is kept. The label shows a preview at 10 points. If building the
    ''' preview font throws, the label text has already been updated to the new name, and a message
    ''' is shown.
    ''' </summary>
    Private Sub btn_sel_font_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sel_font.Click
        Dim fd As New FontDialog
        If fd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                lbl_font.Text = fd.Font.Name
                lbl_font.Font = New Font(fd.Font.Name, CSng("10"))
            Catch ex As Exception
                MessageBox.Show(MsgLoader.GetMsg(10306), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try

        End If
        ' The dialog is disposed whether or not the user confirmed.
        fd.Dispose()


    End Sub

    ''' <summary>
    ''' Sets every caption from MsgLoader. The same message ID serves the matching labels in the
    ''' symbol, colour and layer groups, e.g. 61515 for all three Sbas labels.
    ''' </summary>
    Private Sub ApplicaMessaggi()

        lblColoreFonte.Text = AppShared.MsgLoader.GetMsg(61508)
        lblDimTesti.Text = AppShared.MsgLoader.GetMsg(61509)
        lblFonteTesti.Text = AppShared.MsgLoader.GetMsg(61510)

        lblSimbPPP.Text = AppShared.MsgLoader.GetMsg(61511)
        lbl_SimbSingle.Text = AppShared.MsgLoader.GetMsg(61512)
        lbl_SimbDGPS.Text = AppShared.MsgLoader.GetMsg(61513)


        lblDimSimb.Text = AppShared.MsgLoader.GetMsg(61514)
        lblSimbSbas.Text = AppShared.MsgLoader.GetMsg(61515)
        lbl_SimbFloat.Text = AppShared.MsgLoader.GetMsg(61516)
        lbl_SimbFixed.Text = AppShared.MsgLoader.GetMsg(61517)

        lblSimboli.Text = AppShared.MsgLoader.GetMsg(61518)
        lblColoriSbas.Text = AppShared.MsgLoader.GetMsg(61515)
        lblColoreFixed.Text = AppShared.MsgLoader.GetMsg(61517)

        lblColori.Text = AppShared.MsgLoader.GetMsg(61519)

        lbl_LayerSbas.Text = AppShared.MsgLoader.GetMsg(61515)
        lbl_LayerFloat.Text = AppShared.MsgLoader.GetMsg(61516)
        lbl_LayerFixed.Text = AppShared.MsgLoader.GetMsg(61517)

        lblLayer.Text = AppShared.MsgLoader.GetMsg(61520)


        lbl_LayerDgps.Text = AppShared.MsgLoader.GetMsg(61513)

        lbl_LayerSingle.Text = AppShared.MsgLoader.GetMsg(61512)

        lbl_LayerPPP.Text = AppShared.MsgLoader.GetMsg(61511)


        lblColoriDGPS.Text = AppShared.MsgLoader.GetMsg(61513)
        lblColoriSingle.Text = AppShared.MsgLoader.GetMsg(61512)
        lbl_colorippp.Text = AppShared.MsgLoader.GetMsg(61511)

        ButtonConfermaSenzaModif.Text = AppShared.MsgLoader.GetMsg(61525)
        btnAvanti.Text = AppShared.MsgLoader.GetMsg(61522)

        ckb_prevalenza.Text = AppShared.MsgLoader.GetMsg(61523)


        Me.Text = AppShared.MsgLoader.GetMsg(61524)
    End Sub

    ''' <summary>
    ''' Closes without calling GetValori, so nothing is written to My.Settings. The public fields
    ''' keep the values loaded on Load.
    ''' </summary>
    Private Sub ButtonConfermaSenzaModif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonConfermaSenzaModif.Click
        Me.Close()
        Me.Dispose()
    End Sub
End Class
