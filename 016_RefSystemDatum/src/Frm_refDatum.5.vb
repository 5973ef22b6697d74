' Manages the Italian cadastral origins and related projection settings on this form. Each
' cadastral origin is stored in the shared Geodesia.CatastoItaliano array, and ListBoxOrigini
' mirrors it by name. Saving either overwrites or appends an array entry, deleting only sets the
' entry's Delete flag, and a change of list selection refills the text boxes from the array.
' VediCombo checks the typed projection against the combo list and looks up the country ID in the
' Countries table. The noCheck flag stops the projection combo's change handler while lists are
' being rebuilt, and Cambiato records that origins were edited.
#Region "Imports"

Option Strict Off
Option Explicit On

Imports system.data.SQLite
imports AppShared
#End Region

Partial Public Class Frm_refDatum
    Inherits System.Windows.Forms.Form

#Region "Classi"

	''' <summary>
	''' Groups a projection, datum, ellipsoid, transformation and meridian by name with their
	''' numeric parameters; ScaleFactor and Tx through Rz each have a _Year companion, stored next
	''' to an integer Epoch.
	''' </summary>
	Public Structure SyDa
		Dim ProjectionName As String
		Dim DatumName As String
		Dim EllipsoidName As String
		Dim TransformationName As String
		Dim MeridianName As String
		Dim ProjectionNumber As Integer
		Dim Scale As Double
		Dim FalseEast As Double
		Dim FalseNorth As Double
		Dim CentralMeridian As Double
		Dim LatitudeOrigin As Double
		Dim ParallelNorth As Double
		Dim ParallelSouth As Double
		Dim Azimuth As Double
		Dim RectG As Double
		Dim MeridianOrigin As Double
		Dim ScaleFactor As Double
		Dim Tx As Double
		Dim Ty As Double
		Dim Tz As Double
		Dim Rx As Double
		Dim Ry As Double
		Dim Rz As Double
		Dim Epoch As Integer
		Dim ScaleFactor_Year As Double
		Dim Tx_Year As Double
		Dim Ty_Year As Double
		Dim Tz_Year As Double
		Dim Rx_Year As Double
		Dim Ry_Year As Double
		Dim Rz_Year As Double
		Dim MajorAxis As Double
		Dim Flat As Double
		Dim MeasureType As Integer
		Dim StatePlane As Integer
	End Structure

	''' <summary>
	''' Carries a Geodesia.ReferenceSystem; because this is a class, passing an instance shares the
	''' same object rather than a copy.
	''' </summary>
	Public Class RefDatumDlgParams
		Public SistemaRiferimento As Geodesia.ReferenceSystem
	End Class
#End Region

#Region "Dichiarazioni"

#End Region

#Region "Gestione Catasto"

    ''' <summary>
    ''' Clears ListBoxMinMax and writes a header line followed by one latitude line and one
    ''' longitude line, first for the minimum and then for the maximum of grid entry IndGrid. This
    ''' is done for up to three sets of bounds, and each line reads tab, Gradi°Primi'Secondi", then
    ''' Segno.
    ''' </summary>
    Public Sub VediMinMax(ByVal IndGrid As Integer, ByVal Tipo As String)

        Dim riga As String
        Dim Segno As String
        Dim Gradi As String
        Dim Primi As String
        Dim Secondi As String

        ListBoxMinMax.Items.Clear()

        ' The same four strings are reused for every line, and the code relies on each Estrae call
        ' writing fresh values into them before riga is built.
        Segno = ""
        Gradi = ""
        Primi = ""
        Secondi = ""

        ' ******************
        ' Prima Serie di dati
        ' ******************

        ' Min
        ListBoxMinMax.Items.Add(MsgLoader.GetMsg(10417) & "  Roma40/ED50")

        ' IndGrid indexes GrigliatoItaliano directly, so it must be within the array bounds or
        ' this line throws.
        Geodesia.EstraeStringheLatitudine(Geodesia.GrigliatoItaliano(IndGrid).LatMin, Segno, Gradi, Primi, Secondi)
        riga = vbTab & Gradi & "°" & Primi & "'" & Secondi & """" & Segno
        ListBoxMinMax.Items.Add(riga)

        Geodesia.EstraeStringheLongitudine(Geodesia.GrigliatoItaliano(IndGrid).LonMin, Segno, Gradi, Primi, Secondi)
        riga = vbTab & Gradi & "°" & Primi & "'" & Secondi & """" & Segno
        ListBoxMinMax.Items.Add(riga)

        ' Max
        ListBoxMinMax.Items.Add(MsgLoader.getMsg(10418) & "  Roma40/ED50")
        Geodesia.EstraeStringheLatitudine(Geodesia.GrigliatoItaliano(IndGrid).LatMax, Segno, Gradi, Primi, Secondi)
        riga = vbTab & Gradi & "°" & Primi & "'" & Secondi & """" & Segno
        ListBoxMinMax.Items.Add(riga)

        Geodesia.EstraeStringheLongitudine(Geodesia.GrigliatoItaliano(IndGrid).LonMax, Segno, Gradi, Primi, Secondi)
        riga = vbTab & Gradi & "°" & Primi & "'" & Secondi & """" & Segno
        ListBoxMinMax.Items.Add(riga)

        ' ******************
        ' Seconda Serie di dati
        ' ******************
        If Tipo = "K" Then 'solo per ETRF 89 non per Castanea
            ' Min
            ListBoxMinMax.Items.Add("")
            ' Only Tipo exactly equal to "K" adds this block; any other value leaves the list with
            ' two blocks of bounds, separated by one blank line.
            ListBoxMinMax.Items.Add(MsgLoader.getMsg(10417) & "  ETRF89/Roma40")
            Geodesia.EstraeStringheLatitudine(Geodesia.GrigliatoItaliano(IndGrid).LatMinEtrf, Segno, Gradi, Primi, Secondi)
            riga = vbTab & Gradi & "°" & Primi & "'" & Secondi & """" & Segno
            ListBoxMinMax.Items.Add(riga)

            Geodesia.EstraeStringheLongitudine(Geodesia.GrigliatoItaliano(IndGrid).LonMinEtrf, Segno, Gradi, Primi, Secondi)
            riga = vbTab & Gradi & "°" & Primi & "'" & Secondi & """" & Segno
            ListBoxMinMax.Items.Add(riga)

            ' Max
            ListBoxMinMax.Items.Add(MsgLoader.getMsg(10418) & "  ETRF89/Roma40")
            Geodesia.EstraeStringheLatitudine(Geodesia.GrigliatoItaliano(IndGrid).LatMaxEtrf, Segno, Gradi, Primi, Secondi)
            riga = vbTab & Gradi & "°" & Primi & "'" & Secondi & """" & Segno
            ListBoxMinMax.Items.Add(riga)

            Geodesia.EstraeStringheLongitudine(Geodesia.GrigliatoItaliano(IndGrid).LonMaxEtrf, Segno, Gradi, Primi, Secondi)
            riga = vbTab & Gradi & "°" & Primi & "'" & Secondi & """" & Segno
            ListBoxMinMax.Items.Add(riga)
        End If
        ' ******************
        ' Terza Serie di dati
        ' ******************

        ' Min
        ListBoxMinMax.Items.Add("")
        ' The third block reads the Alt fields and its headers carry no datum suffix.
        ListBoxMinMax.Items.Add(MsgLoader.GetMsg(10419))
        Geodesia.EstraeStringheLatitudine(Geodesia.GrigliatoItaliano(IndGrid).LatMinAlt, Segno, Gradi, Primi, Secondi)
        riga = vbTab & Gradi & "°" & Primi & "'" & Secondi & """" & Segno
        ListBoxMinMax.Items.Add(riga)

        Geodesia.EstraeStringheLongitudine(Geodesia.GrigliatoItaliano(IndGrid).LonMinAlt, Segno, Gradi, Primi, Secondi)
        riga = vbTab & Gradi & "°" & Primi & "'" & Secondi & """" & Segno
        ListBoxMinMax.Items.Add(riga)

        ' Max
        ListBoxMinMax.Items.Add(MsgLoader.getMsg(10420))
        Geodesia.EstraeStringheLatitudine(Geodesia.GrigliatoItaliano(IndGrid).LatMaxAlt, Segno, Gradi, Primi, Secondi)
        riga = vbTab & Gradi & "°" & Primi & "'" & Secondi & """" & Segno
        ListBoxMinMax.Items.Add(riga)

        Geodesia.EstraeStringheLongitudine(Geodesia.GrigliatoItaliano(IndGrid).LonMaxAlt, Segno, Gradi, Primi, Secondi)
        riga = vbTab & Gradi & "°" & Primi & "'" & Secondi & """" & Segno
        ListBoxMinMax.Items.Add(riga)


    End Sub

#End Region

    ''' <summary>
    ''' Looks for an item equal to the typed projection text; on the first match it writes the
    ''' parameters for that item and sets IDCountry from the Countries table. noCheck is True for
    ''' the whole run, so the combo's change handler ignores anything raised meanwhile, and it is
    ''' cleared on both the found and not-found paths.
    ''' </summary>
    Public Sub VediCombo()
        Dim sNome As String
        Dim SQLstring As String

        Dim l As Integer
        Dim isEDM50 As Boolean
        Dim NonTrovato As Boolean

        noCheck = True

        Cursor = Cursors.WaitCursor

        isEDM50 = False
        ' NonTrovato stays True only when the typed projection matches no list item, and that is
        ' the case that shows the warning.
        NonTrovato = True
        For l = 1 To ComboBoxProiezione.Items.Count
            If ComboBoxProiezione.Text = ComboBoxProiezione.Items(l - 1) Then
                ' With Option Strict Off, the Boolean comparison becomes -1 or 0 and is ANDed
                ' bitwise with the InStr position. For example, country "Italy" and "EDM50" found
                ' at position 13 give -1 And 13 = 13, which is nonzero and so True; any other
                ' country gives 0.
                isEDM50 = ((ComboBoxCoumtry.Text = "Italy") And (InStr(ComboBoxProiezione.Text, "EDM50"))) <> 0
                ' l is the 1-based position of the match, that is the list index plus one.
                ScrivetestiParametri(l)
                Try
                    ' Closes any reader still open from an earlier query; the empty Catch absorbs
                    ' the error raised when no reader is open.
                    SQLdr.Close()
                Catch exc As Exception

                End Try
                SQLstring = "Select * FROM Countries ;"
                SQLcmd.CommandText = SQLstring
                SQLdr = SQLcmd.ExecuteReader
                sNome = Trim(ComboBoxCoumtry.Text)
                ' The loop ends on an empty ID, on a NAME equal to the trimmed country text, or on
                ' any exception. The result of Read is not tested, so reading beyond the last row
                ' ends the loop through the Catch, and IDCountry then keeps its previous value.
                Do
                    Try
                        SQLdr.Read()
                        If CStr(SQLdr(SQLdr.GetOrdinal("ID"))) = "" Then
                            Exit Do
                        End If
                        If CStr(SQLdr(SQLdr.GetOrdinal("NAME"))) = sNome Then
                            ' IDCountry takes the IDNAME column, not ID.
                            IDCountry = SQLdr(SQLdr.GetOrdinal("IDNAME"))
                            Exit Do
                        End If
                    Catch exc As Exception
                        Exit Do
                    End Try
                Loop

                SQLdr.Close()

                NonTrovato = False
                Exit For
            End If
        Next

        ' The cursor is reset before the warning so the dialog is not shown with the wait cursor.
        If NonTrovato Then
            Cursor = Cursors.Default
            MessageBox.Show(MsgLoader.GetMsg(10389), MsgLoader.GetMsg(10390), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        noCheck = False
        Cursor = Cursors.Default
    End Sub

    Private Sub ComboBoxProiezione_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxProiezione.SelectedIndexChanged
        ' Skips the lookup while VediCombo or the grid setup is rebuilding the combo.
        If noCheck Then Exit Sub
        Call VediCombo()
    End Sub


    Private Sub PictureBoxRipristina_Click(sender As Object, e As EventArgs) Handles PictureBoxRipristina.Click
        ' Shows message 10421 when nothing has been edited; otherwise it asks question 10422.
        If Not Cambiato Then
            MessageBox.Show(MsgLoader.GetMsg(10421), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        Else
            MessageBox.Show(MsgLoader.GetMsg(10422), MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    Private Sub PictureBoxCancella_Click(sender As Object, e As EventArgs) Handles PictureBoxCancella.Click

        Dim nomeOrigine As String

        Dim IndS As Short
        Dim Ind As Short


        ' The delete requires the name and all six degree/minute/second boxes to be filled, the
        ' same check that Conferma uses.
        If Trim(TextBoxNome.Text) = "" Or Trim(TextBoxLatitudineGradi.Text) = "" Or Trim(TextBoxLatitudinePrimi.Text) = "" Or Trim(TextBoxLatitudineSecondi.Text) = "" Or Trim(TextBoxLongitudineGradi.Text) = "" Or Trim(TextBoxLongitudinePrimi.Text) = "" Or Trim(TextBoxLongitudineSecondi.Text) = "" Then
            MessageBox.Show(MsgLoader.GetMsg(10424), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        nomeOrigine = Trim(TextBoxNome.Text)

        For Ind = 1 To ListBoxOrigini.Items.Count
            If nomeOrigine = ListBoxOrigini.Items(Ind - 1) Then
                Exit For
            End If
        Next

        If MessageBox.Show(MsgLoader.GetMsg(10423) & " " & nomeOrigine, MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = vbNo Then Exit Sub

        ' CatastoItaliano is walked from index 1, so element 0 is never touched here. Deleting
        ' only sets the Delete flag on the first entry with this name not already deleted. The
        ' array keeps its size.
        For IndS = 1 To Geodesia.CatastoItaliano.GetUpperBound(0)
            If nomeOrigine = Geodesia.CatastoItaliano(IndS).Nomeorigine And Geodesia.CatastoItaliano(IndS).Delete = 0 Then
                Geodesia.CatastoItaliano(IndS).Delete = 1
                Exit For
            End If
        Next

        ' Removes only the first list item equal to the name; if the name is not in the list,
        ' nothing is removed, although the array entry was already flagged.
        For Ind = 1 To ListBoxOrigini.Items.Count
            If nomeOrigine = ListBoxOrigini.Items(Ind - 1) Then
                Me.ListBoxOrigini.Items.RemoveAt(Ind - 1)
                Exit For
            End If
        Next

        ' Selecting the first remaining origin refills the text boxes. When the list is empty, the
        ' boxes keep showing the deleted origin.
        Me.LineaSelezionata = 0
        If Me.ListBoxOrigini.Items.Count > 0 Then
            Call CercaOrigine(Me.ListBoxOrigini.Items(0))
        End If
        Me.Cambiato = True

    End Sub
    Public Sub CercaOrigine(nome As String)
        ' Selecting the origin raises ListBoxOrigini_SelectedIndexChanged, which fills the text boxes.
        ListBoxOrigini.SelectedItem = nome
    End Sub

    ''' <summary>
    ''' Validates the input, builds degree-minute-second strings, converts them to decimal, and then
    ''' after a confirmation either overwrites the existing origin or appends a new one. Tipo is 1
    ''' for Castanea and 0 otherwise, and blank Est/Nord boxes give 0 offsets.
    ''' </summary>
    Private Sub ButtonConferma_Click(sender As Object, e As EventArgs) Handles ButtonConferma.Click

        Dim IndS As Short

        Dim nomeOrigine As String
        Dim varL As String
        Dim varSec As Double

        Dim Dx As Double
        Dim Dy As Double

        Dim varLat As String
        Dim varLon As String

        Dim LatT As Double
        Dim LonT As Double

        Dim Tipo As Short

        Dim NmaxS As Integer

        If Trim(TextBoxNome.Text) = "" Or Trim(TextBoxLatitudineGradi.Text) = "" Or Trim(TextBoxLatitudinePrimi.Text) = "" Or Trim(TextBoxLatitudineSecondi.Text) = "" Or Trim(TextBoxLongitudineGradi.Text) = "" Or Trim(TextBoxLongitudinePrimi.Text) = "" Or Trim(TextBoxLongitudineSecondi.Text) = "" Then
            MessageBox.Show(MsgLoader.GetMsg(10424), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Conferma

        nomeOrigine = Trim(TextBoxNome.Text)

        varL = Trim(TextBoxLatitudineGradi.Text) & "°" & Trim(TextBoxLatitudinePrimi.Text)
        varSec = Convert.ToDouble(TextBoxLatitudineSecondi.Text)
        varL = varL & "'" & Geodesia.MyOutFormat(varSec, "0.0000", 0) & """"
        varLat = varL

        varL = Trim(TextBoxLongitudineGradi.Text) & "°" & Trim(TextBoxLongitudinePrimi.Text)
        varSec = Convert.ToDouble(TextBoxLongitudineSecondi.Text)
        varL = varL & "'" & Geodesia.MyOutFormat(varSec, "0.0000", 0) & """"
        varLon = varL
        Tipo = 0
        If RadioButtonCastanea.Checked = True Then Tipo = 1

        Dx = 0 : Dy = 0
        If Trim(TextBoxEst.Text) <> "" Then
            Dx = Convert.ToDouble(TextBoxEst.Text)
        End If
        If Trim(TextBoxNord.Text) <> "" Then
            Dy = Convert.ToDouble(TextBoxNord.Text)
        End If

        ' Cerca nome
        Dim Trovato As Boolean
        ' Trovato starts False by default, and the lookup is against the list box, not the array.
        For IndS = 1 To ListBoxOrigini.Items.Count
            If nomeOrigine = ListBoxOrigini.Items(IndS - 1) Then
                Trovato = True
                Exit For
            End If
        Next


        If Trovato Then
            ' An existing name is confirmed with message 10423, which is the same prompt
            ' PictureBoxCancella uses before deleting.
            If MessageBox.Show(MsgLoader.GetMsg(10423) & " " & nomeOrigine, MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = vbNo Then Exit Sub
        Else
            If MessageBox.Show(MsgLoader.GetMsg(10425) & " " & nomeOrigine, MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = vbNo Then Exit Sub
        End If
        ' Index 0 of CatastoItaliano is never used by these loops, so a new origin always goes to
        ' upper bound + 1; for example, with a bound of 4 the new entry is stored at 5.
        NmaxS = Geodesia.CatastoItaliano.GetUpperBound(0)

        ' The letters "N" and "E" are appended to the strings, so every origin is converted as
        ' north latitude and east longitude.
        Geodesia.EstraeLatLonDec(varLat & "N", LatT, varLon & "E", LonT)

        If Trovato Then
            ' Every array entry with this name that is not deleted is overwritten. There is no
            ' Exit For.
            For IndS = 1 To NmaxS
                If nomeOrigine = Geodesia.CatastoItaliano(IndS).Nomeorigine And Geodesia.CatastoItaliano(IndS).Delete = 0 Then

                    Geodesia.CatastoItaliano(IndS).latS = varLat
                    Geodesia.CatastoItaliano(IndS).LonS = varLon
                    Geodesia.CatastoItaliano(IndS).Latitudine = LatT
                    Geodesia.CatastoItaliano(IndS).Longitudine = LonT
                    Geodesia.CatastoItaliano(IndS).TipoOrigine = Tipo
                    Geodesia.CatastoItaliano(IndS).Dx = Dx
                    Geodesia.CatastoItaliano(IndS).Dy = Dy
                    Geodesia.CatastoItaliano(IndS).Delete = 0
                End If
            Next
        Else

            NmaxS = NmaxS + 1
            ' ReDim Preserve grows the array by one and keeps the existing entries. A name that
            ' was deleted and is then re-added gets a new entry, because it was removed from the
            ' list, while the old entry stays flagged as deleted.
            ReDim Preserve Geodesia.CatastoItaliano(NmaxS)
            Geodesia.CatastoItaliano(NmaxS).Nomeorigine = nomeOrigine

            Geodesia.CatastoItaliano(NmaxS).latS = varLat
            Geodesia.CatastoItaliano(NmaxS).LonS = varLon
            Geodesia.CatastoItaliano(NmaxS).Latitudine = LatT
            Geodesia.CatastoItaliano(NmaxS).Longitudine = LonT
            Geodesia.CatastoItaliano(NmaxS).TipoOrigine = Tipo
            Geodesia.CatastoItaliano(NmaxS).Dx = Dx
            Geodesia.CatastoItaliano(NmaxS).Dy = Dy
            Geodesia.CatastoItaliano(NmaxS).Delete = 0
            ' Aggiunta in lista
            ListBoxOrigini.Items.Add(nomeOrigine)
            ' Selecting the new origin (the list is sorted) raises ListBoxOrigini_SelectedIndexChanged,
            ' which refills the text boxes from the array. The array entry must therefore be filled
            ' before this line.
            ListBoxOrigini.SelectedItem = nomeOrigine
        End If

        ' Set on both branches after the confirmation; an answer of No exits earlier and leaves it
        ' unchanged.
        Cambiato = True
    End Sub

    ''' <summary>
    ''' Fills the text boxes from the first non-deleted array entry matching the selected name.
    ''' Index -1, meaning no selection, does nothing.
    ''' </summary>
    Private Sub ListBoxOrigini_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBoxOrigini.SelectedIndexChanged

        Dim Ind As Integer
        Dim IndS As Integer

        Dim nomeOrigine As String
        Dim varL As String
        Dim IndG As Short
        Dim IndP As Short

        Ind = ListBoxOrigini.SelectedIndex

        If Ind <> -1 Then
            nomeOrigine = ListBoxOrigini.Items(Ind)

            For IndS = 1 To Geodesia.CatastoItaliano.GetUpperBound(0)
                If Geodesia.CatastoItaliano(IndS).Nomeorigine = nomeOrigine And Geodesia.CatastoItaliano(IndS).Delete = 0 Then
                    TextBoxNome.Text = nomeOrigine

                    ' The stored string is split at the degree sign and the apostrophe once the
                    ' seconds quote is removed. For example, 41°53'24.5000 gives IndG 3 and IndP
                    ' 6, so Gradi is "41", Primi is Mid(4,2) = "53" and Secondi is "24.5000". A
                    ' string without ° or ' yields a negative Mid length, which throws.
                    varL = Geodesia.CatastoItaliano(IndS).latS
                    varL = Replace(varL, """", "")
                    IndG = InStr(varL, "°")
                    IndP = InStr(varL, "'")
                    TextBoxLatitudineGradi.Text = Mid$(varL, 1, IndG - 1)
                    TextBoxLatitudinePrimi.Text = Mid$(varL, IndG + 1, IndP - IndG - 1)
                    TextBoxLatitudineSecondi.Text = Mid$(varL, IndP + 1)

                    varL = Geodesia.CatastoItaliano(IndS).LonS
                    varL = Replace(varL, """", "")
                    IndG = InStr(varL, "°")
                    IndP = InStr(varL, "'")
                    TextBoxLongitudineGradi.Text = Mid$(varL, 1, IndG - 1)
                    TextBoxLongitudinePrimi.Text = Mid$(varL, IndG + 1, IndP - IndG - 1)
                    TextBoxLongitudineSecondi.Text = Mid$(varL, IndP + 1)

                    TextBoxEst.Text = Geodesia.MyOutFormat(Geodesia.CatastoItaliano(IndS).Dx, "0.000", 0)
                    TextBoxNord.Text = Geodesia.MyOutFormat(Geodesia.CatastoItaliano(IndS).Dy, "0.000", 0)


                    ' TipoOrigine 0 selects Genova; any other value selects Castanea.
                    If Geodesia.CatastoItaliano(IndS).TipoOrigine = 0 Then
                        RadioButtonCastanea.Checked = False
                        RadioButtonGenova.Checked = True
                    Else
                        RadioButtonCastanea.Checked = True
                        RadioButtonGenova.Checked = False
                    End If
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Switches to the grid page: it calls CercaFile on the Grids\Italy folder under the data
    ''' folder, then rebuilds the projection list from the ComboBoxNomi entries that contain "Fuso"
    ''' or "UTM", plus two fixed ED50 UTM zones.
    ''' </summary>
    Private Sub ButtonGrigliato_Click(sender As Object, e As EventArgs) Handles ButtonGrigliato.Click
        Dim PercorsoGrigliati As String
        Dim Nome As String

        Dim Ind As Integer

        VieneDaPaginaCatasto = True
        PercorsoGrigliati = FolderSetter.GetDataFolder() & "Grids\Italy"
        Call CercaFile(PercorsoGrigliati, "Grigliati")


        ComboBoxProiezione.Items.Clear()

        For Ind = 1 To ComboBoxNomi.Items.Count
            ' The two InStr results are ORed bitwise and the result converts to True whenever
            ' either position is nonzero; for example, 0 Or 5 = 5, which is True.
            If InStr(ComboBoxNomi.Items(Ind - 1), "Fuso") Or InStr(ComboBoxNomi.Items(Ind - 1), "UTM") Then
                ComboBoxProiezione.Items.Add(ComboBoxNomi.Items(Ind - 1))
            End If
        Next
        ComboBoxProiezione.Items.Add("UTM Zone 32N/ED50")
        ComboBoxProiezione.Items.Add("UTM Zone 33N/ED50")


        ' The projection text is set to the first ComboBoxNomi item, so ComboBoxNomi must hold at
        ' least one item or Items(0) throws.
        Nome = ComboBoxNomi.Items(0)
        ComboBoxProiezione.Text = Nome

        PanelGrigliati.Visible = True
        PanelGrigliati.BringToFront()
        Cursor = Cursors.Default

        ' Clearing noCheck here lets later user selections in the projection combo run VediCombo.
        noCheck = False

        PanelGrigliati.Visible = True
        PanelGrigliati.BringToFront()
    End Sub
End Class
