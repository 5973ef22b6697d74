' Loads ellipsoid parameters from a SQLite database into a combo box and two parallel arrays, and
' picks the active semi-axis and flattening by name. It also reads the options controls into
' shared fields, saves them to My.Settings, and derives drawing defaults for detail points and
' stations. It can copy the detail-point drawing settings into their "_1" duplicates. Finally, it
' asks for a .cubefbk file, reads it, and splits its path into a working folder and a bare name.
Option Strict Off
Option Explicit On
Imports System.Data.SQLite
Imports CubeDoc.Types
Imports AppShared

Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form

    Public Sub Leggeellissoidi()
        Dim ReferenceSystemsDB As String
        Dim ReferenceConnection As SQLiteConnection
        Dim ReferenceCommand As SQLiteCommand
        Dim ReferenceData As SQLiteDataReader

        ' APRO IL DATA BASE DEGLI ELLISSOIDI
        ReferenceSystemsDB = DefaultResDir & "ReferenceSystemsData.db3"
        ' If the database file is missing, the method does nothing: the combo, the arrays,
        ' AsseMaggiore and Flat keep their previous contents.
        If System.IO.File.Exists(ReferenceSystemsDB) Then
            Dim conString As String = "Data Source= " & ReferenceSystemsDB & ";Version=3"

            ReferenceConnection = New SQLiteConnection
            ReferenceCommand = New SQLiteCommand

            ReferenceConnection.ConnectionString = conString
            ReferenceConnection.Open()
            ReferenceCommand.Connection = ReferenceConnection
            ReferenceCommand.CommandText = "Select * FROM Ellipsoides;"
            ReferenceData = ReferenceCommand.ExecuteReader()

            Dim nome As String
            Dim i As Integer = 0
            ' Noclick stays True while the combo is being rebuilt and is reset to False at the end
            ' of the method.
            Noclick = True
            ComboBoxEllissoidi.Items.Clear()
            ' Index 0 is a fixed "Null" entry with its own axis and flattening values, so combo
            ' item k always pairs with asse(k) and Schiacciamento(k).
            ComboBoxEllissoidi.Items.Add("Null")
            ReDim Preserve asse(0)
            asse(0) = 6378137
            ReDim Preserve Schiacciamento(0)
            Schiacciamento(0) = 298.257223563
            ' The return value of Read is ignored. Once the rows run out, reading a column throws,
            ' and the Catch ends the loop. A row with an empty ID also ends it. For example, two
            ' rows give three combo items and arrays indexed 0 to 2.
            Do
                Try
                    ReferenceData.Read()
                    If CStr(ReferenceData.Item(ReferenceData.GetOrdinal("ID"))) = "" Then
                        Exit Do
                    End If
                    nome = ReferenceData.Item(ReferenceData.GetOrdinal("NAME"))

                    ComboBoxEllissoidi.Items.Add(nome)
                    i = i + 1
                    ReDim Preserve asse(i)
                    ' Val turns a non-numeric AXIS or FLAT value into 0 rather than failing.
                    asse(i) = Val(ReferenceData.Item(ReferenceData.GetOrdinal("AXIS")))
                    ReDim Preserve Schiacciamento(i)
                    Schiacciamento(i) = Val(ReferenceData.Item(ReferenceData.GetOrdinal("FLAT")))
                Catch ex As Exception
                    Exit Do
                End Try
            Loop
            ReferenceData.Close()
            ReferenceConnection.Close()

            ' With no ellipsoid chosen yet, "WGS 84" is used and looked up by exact text below.
            If NomeEllissoide = "" Then
                NomeEllissoide = "WGS 84"
            End If
            ComboBoxEllissoidi.Text = NomeEllissoide
            ' The first item whose text equals the name sets AsseMaggiore and Flat. If no item
            ' matches, both keep their earlier values.
            For i = 1 To ComboBoxEllissoidi.Items.Count
                If NomeEllissoide = ComboBoxEllissoidi.Items.Item(i - 1) Then
                    AsseMaggiore = asse(i - 1)
                    Flat = Schiacciamento(i - 1)
                    Exit For
                End If
            Next i
            Noclick = False
        End If
    End Sub
    ''' <summary>
    ''' Copies the current detail-point layer, font, colours, symbol and label offsets into the "_1"
    ''' fields as one snapshot.
    ''' </summary>
    Public Sub DuplivaVariabili()
        LayerPunto_1 = LayerPunto
        NomeFontPunto_1 = NomeFontPunto
        HFontPunto_1 = HFontPunto
        offDxp_1 = offDxp
        offDyp_1 = offDyp
        ColoreTxtPunto_1 = ColoreTxtPunto
        ColoreSimbPunto_1 = ColoreSimbPunto
        DimSimbPunto_1 = DimSimbPunto
        RotSimbPunto_1 = RotSimbPunto
        SimboloPunto_1 = SimboloPunto
    End Sub
    ''' <summary>
    ''' Returns True after reading every option, saving the settings and deriving drawing defaults.
    ''' Any exception shows a message and returns False, and fields assigned before the failure keep
    ''' their new values.
    ''' </summary>
    Public Function GetValori() As Boolean
        Try
            Dim di As Double
            Dim dv As Double
            RappresentazioneAngolare = listRappresentazioneAngolare.Text
            ' Only the first entry of the angle list gives ComeRappresento 0; any other text,
            ' including one not in the list, gives 1.
            If RappresentazioneAngolare = listRappresentazioneAngolare.Items(0) Then
                ComeRappresento = 0
            Else
                ComeRappresento = 1
            End If
            NomeEllissoide = ComboBoxEllissoidi.Text
            ' Commas are replaced because Val reads only a period as the decimal separator: "12,5"
            ' becomes 12.5, while unreplaced it would give 12.
            LatitudineApprossimata = Val(Replace(TextBoxLatitudine.Text, ",", "."))
            ' Runs after NomeEllissoide and LatitudineApprossimata are set; the RaggioSferaLocale
            ' it yields is shown with three decimals.
            CalcolaSferaLocale()
            TextBoxSferaLocale.Text = MyOutFormat(RaggioSferaLocale, "0.000", 0)
            NumeroSimboloNoto = listSimbNoti.SelectedIndex
            NumeroSimboloStaz = listSimbStazionni.SelectedIndex
            NumeroSimboloDet = listSimbDett.SelectedIndex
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
            di = Val(Replace(TextBoxTolleranzaLO.Text, ",", "."))
            dv = Val(Replace(TextBoxTolleranzaLV.Text, ",", "."))
            ' With the second angle representation, both angle tolerances are divided by 324000
            ' and multiplied by 100 before they are stored. For example, 10 becomes about
            ' 0.003086.
            If RappresentazioneAngolare = listRappresentazioneAngolare.Items(1) Then
                di = di / 324000 * 100
                dv = dv / 324000 * 100
            End If

            TolleranzaLO = di
            TolleranzaLV = dv
            TolleranzaDT = Val(Replace(TextBoxTolleranzaDT.Text, ",", "."))
            TolleranzaEN = Val(Replace(TextBoxTollCoordinate.Text, ",", "."))
            TolleranzaQt = Val(Replace(TextBoxTollQuota.Text, ",", "."))
            NomeFonteTXT = lbl_font.Text
            DimSimboliTopo = Val(Replace(txtDimSimbolo.Text, ",", "."))
            DimTestiFonte = Val(Replace(txtDimFont.Text, ",", "."))
            LayerPuntiNoti = lstLayerNoti.Text
            LayerPuntiStazione = lstLayerStaz.Text
            LayerPuntiDet = lstLayerDett.Text
            Dim i As Integer
            ' Maps each chosen layer name to its id. When names repeat, the last match wins. A
            ' name with no match leaves the id unchanged.
            For i = 1 To ListBoxLayer.Items.Count
                Dim lwi As ListBoxItemWithID = CType(ListBoxLayer.Items(i - 1), ListBoxItemWithID)
                If LayerPuntiNoti = lwi.text Then
                    LayerNoto = lwi.id
                End If
                If LayerPuntiStazione = lwi.text Then
                    LayerStazione = lwi.id
                End If
                If LayerPuntiDet = lwi.text Then
                    LayerPunto = lwi.id
                End If
            Next i
            ' A still-negative id makes the document add a new layer named after the chosen text
            ' and use its index.
            If LayerPunto < 0 Then
                LayerPunto = mDoc.GetLayers().AddNewLayerAndGetIndex(LayerPuntiDet)
            End If
            If LayerNoto < 0 Then
                LayerNoto = mDoc.GetLayers().AddNewLayerAndGetIndex(LayerPuntiNoti)
            End If
            If LayerStazione < 0 Then
                LayerStazione = mDoc.GetLayers().AddNewLayerAndGetIndex(LayerPuntiStazione)
            End If
            ' The colours are held as numbers in the label texts; non-numeric text yields 0.
            colorePuntiNoti = Val(lbl_colore_puntinoti.Text)
            colorePuntiStazione = Val(lbl_colore_puntistazione.Text)
            colorePuntiDet = Val(lbl_colore_puntidettaglio.Text)
            coloreTestiFonte = Val(lbl_colore_txt.Text)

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
            My.Settings.LayerPuntiNoti = LayerPuntiNoti
            My.Settings.LayerPuntiStazione = LayerPuntiStazione
            My.Settings.LayerPuntiDet = LayerPuntiDet

            My.Settings.colorePuntiNoti = colorePuntiNoti
            My.Settings.colorePuntiStazione = colorePuntiStazione
            My.Settings.colorePuntiDet = colorePuntiDet
            My.Settings.coloreTestiFonte = coloreTestiFonte

            ' Persists every value assigned above so the options return on the next run.
            My.Settings.Save()
            ColoreSimbPunto = colorePuntiDet
            NomeFontPunto = NomeFonteTXT
            ColoreTxtPunto = coloreTestiFonte
            DimSimbPunto = DimSimboliTopo
            RotSimbPunto = 0
            HFontPunto = DimTestiFonte
            SimboloPunto = NumeroSimboloDet
            ' The label offsets scale with the symbol size: a size of 3 gives an x offset of 1.65
            ' and a y offset of 1.
            offDxp = DimSimbPunto / 2 * 1.1
            offDyp = DimSimbPunto / 3

            ' Stations get the same font, text colour and sizes as detail points, but their own
            ' symbol colour and symbol number.
            ColoreSimbStazioene = colorePuntiStazione
            NomeFontStazione = NomeFonteTXT
            ColoreTxtStazione = coloreTestiFonte
            DimSimbStazione = DimSimboliTopo
            RotSimbStazione = 0
            HFontStazione = DimTestiFonte
            SimboloStazione = NumeroSimboloStaz
            offDxs = DimSimbStazione / 2 * 1.1
            offDys = DimSimbStazione / 3
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(15518), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' On cancel, the dialog is disposed and the form closes and disposes itself, so the caller
    ''' must not use the form afterwards.
    ''' </summary>
    Public Sub ChiamaLibretto()
        Dim ofd As New System.Windows.Forms.OpenFileDialog()
        ofd.FileName = ""
        ofd.Filter = MsgLoader.GetMsg(40070) + " (*.cubefbk)|*.cubefbk"
        ofd.FilterIndex = 0
        If ofd.ShowDialog = DialogResult.OK Then
            FileLibretto = ofd.FileName
            ofd.Dispose()
            ' The file is read using its full path, before the name is derived from it.
            LeggeLibretto(FileLibretto)
            ' The whole path is lowercased and every ".cubefbk" is removed, so the folder and the
            ' name both come out lowercase.
            NomeLibretto = Replace(LCase(FileLibretto), ".cubefbk", "")
            Dim i As Integer
            ' Scans backwards for the last directory separator or colon. "C:\Dati\Rilievo.cubefbk"
            ' gives the folder "c:\dati\" and the name "rilievo". With neither character present,
            ' CartellaLavoroAttuale is left unchanged and NomeLibretto keeps the whole string.
            For i = Len(NomeLibretto) To 1 Step -1
                If Mid(NomeLibretto, i, 1) = IO.Path.DirectorySeparatorChar Or Mid(NomeLibretto, i, 1) = ":" Then
                    CartellaLavoroAttuale = Mid(NomeLibretto, 1, i)
                    NomeLibretto = Mid(NomeLibretto, i + 1)
                    Exit Sub
                End If
            Next i
        Else
            ofd.Dispose()
            Me.Close()
            Me.Dispose()

            Exit Sub
        End If
    End Sub
End Class
