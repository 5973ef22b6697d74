' Backs a form for choosing and editing reference-system parameters, filled from a SQLite table
' whose name is held in IDCountry. Choosing an entry in ComboBoxNomi loads a row into SysDatum
' through ScrivetestiParametri, and LeggeParametri later copies the edited text boxes back into
' SysDatum. Two Italy entries take other routes: one lists grid files in a panel, the other reads
' cadastre origins from a text file into Geodesia.CatastoItaliano. AbilitaDisabilitaModifica,
' driven by the view button and the edit check box, switches the same controls between view and
' edit. The noCheck flag keeps the selection handler from running again while it is already
' running.
Imports System.IO
Imports System.Text
Imports System.Data.SQLite
Imports AppShared

Partial Public Class Frm_refDatum
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the row whose ID equals numero, which is the 1-based position of the chosen
    ''' ComboBoxNomi item, into SysDatum, then copies the fields into the controls. For example,
    ''' choosing the third item looks for ID "3", so table IDs must follow the order of that list.
    ''' Because the table name is concatenated into the SQL, only the ID value is passed as a
    ''' parameter.
    ''' </summary>
    Public Sub ScrivetestiParametri(ByVal numero As Integer)
        Dim strselect As String = "Select * FROM " & IDCountry & " WHERE ID = @id LIMIT 1" & ";"
        SQLcmd.CommandText = strselect
        SQLcmd.Parameters.Clear()
        SQLcmd.Parameters.AddWithValue("@id", numero.ToString)
        ' SQLcmd and SQLdr are shared across the form, so the reader must be closed before this
        ' command can run again.
        SQLdr = SQLcmd.ExecuteReader()
        ' Runs only until one of its exits is taken. A matching row is handled once. If the stored
        ' ID text differs from numero, the next Read finds no row because of LIMIT 1, and the
        ' column access after it throws.
        Do While 1 = 1
            Try
                ' When Read finds no row, accessing a column throws, and the Catch ends the loop.
                ' SysDatum then keeps whatever values it had before this call.
                SQLdr.Read()
                Select Case CStr(SQLdr(SQLdr.GetOrdinal("ID")))
                    Case ""
                        Exit Do
                    Case numero.ToString
                        ' If any column below is missing or fails to convert, the Catch leaves the
                        ' loop. The fields assigned before that point are updated, and the others
                        ' keep their old values.
                        SysDatum.TransformationName = SQLdr(SQLdr.GetOrdinal("TransformationName"))
                        SysDatum.ProjectionName = SQLdr(SQLdr.GetOrdinal("ProjectionName"))
                        SysDatum.DatumName = SQLdr(SQLdr.GetOrdinal("DatumName"))
                        SysDatum.EllipsoidName = SQLdr(SQLdr.GetOrdinal("EllipsoidName"))
                        SysDatum.MeridianName = SQLdr(SQLdr.GetOrdinal("MeridianName"))
                        ' Val parses only a leading number that uses a period as its decimal
                        ' separator, so numeric text stored in a column comes out as a Double
                        ' whatever the culture.
                        SysDatum.ProjectionNumber = Val(SQLdr(SQLdr.GetOrdinal("ProjectionNumber")))
                        SysDatum.Scale = Val(SQLdr(SQLdr.GetOrdinal("Scale")))
                        SysDatum.FalseEast = Val(SQLdr(SQLdr.GetOrdinal("FalseEast")))
                        SysDatum.FalseNorth = Val(SQLdr(SQLdr.GetOrdinal("FalseNorth")))
                        SysDatum.CentralMeridian = Val(SQLdr(SQLdr.GetOrdinal("CentralMeridian")))
                        SysDatum.LatitudeOrigin = Val(SQLdr(SQLdr.GetOrdinal("LatitudeOrigin")))
                        SysDatum.ParallelNorth = Val(SQLdr(SQLdr.GetOrdinal("ParallelNorth")))
                        SysDatum.ParallelSouth = Val(SQLdr(SQLdr.GetOrdinal("ParallelSouth")))
                        SysDatum.Azimuth = Val(SQLdr(SQLdr.GetOrdinal("Azimut")))
                        SysDatum.RectG = Val(SQLdr(SQLdr.GetOrdinal("RectG")))
                        SysDatum.MeridianOrigin = Val(SQLdr(SQLdr.GetOrdinal("MeridianOrigin")))
                        SysDatum.ScaleFactor = Val(SQLdr(SQLdr.GetOrdinal("ScaleFactor")))
                        SysDatum.Tx = Val(SQLdr(SQLdr.GetOrdinal("Tx")))
                        SysDatum.Ty = Val(SQLdr(SQLdr.GetOrdinal("Ty")))
                        SysDatum.Tz = Val(SQLdr(SQLdr.GetOrdinal("Tz")))
                        SysDatum.Rx = Val(SQLdr(SQLdr.GetOrdinal("Rx")))
                        SysDatum.Ry = Val(SQLdr(SQLdr.GetOrdinal("Ry")))
                        SysDatum.Rz = Val(SQLdr(SQLdr.GetOrdinal("Rz")))
                        SysDatum.Epoch = Val(SQLdr(SQLdr.GetOrdinal("Epoch_Year")))
                        SysDatum.ScaleFactor_Year = Val(SQLdr(SQLdr.GetOrdinal("ScaleFactor_Year")))
                        SysDatum.Tx_Year = Val(SQLdr(SQLdr.GetOrdinal("Tx_Year")))
                        SysDatum.Ty_Year = Val(SQLdr(SQLdr.GetOrdinal("Ty_Year")))
                        SysDatum.Tz_Year = Val(SQLdr(SQLdr.GetOrdinal("Tz_Year")))
                        SysDatum.Rx_Year = Val(SQLdr(SQLdr.GetOrdinal("Rx_Year")))
                        SysDatum.Ry_Year = Val(SQLdr(SQLdr.GetOrdinal("Ry_Year")))
                        SysDatum.Rz_Year = Val(SQLdr(SQLdr.GetOrdinal("Rz_Year")))
                        SysDatum.MajorAxis = Val(SQLdr(SQLdr.GetOrdinal("MajorAxis")))
                        ' Flat is the one numeric field read with CDbl instead of Val, so it
                        ' follows the current culture's number format and fails on text that is
                        ' not numeric.
                        SysDatum.Flat = CDbl(SQLdr(SQLdr.GetOrdinal("Flat")))
                        SysDatum.MeasureType = Val(SQLdr(SQLdr.GetOrdinal("MeasureType")))
                        SysDatum.StatePlane = Val(SQLdr(SQLdr.GetOrdinal("StatePlane")))
                        Exit Do
                End Select
            Catch ex As System.Exception
                Exit Do
            End Try

        Loop
        ' Closing the reader and clearing the parameters leave the shared command ready for the
        ' next query.
        SQLdr.Close()
        SQLcmd.Parameters.Clear()

        ' These controls are filled even when no row was read, so they show the existing SysDatum
        ' values. ProjectionName, DatumName, ProjectionNumber, the epoch and yearly-rate fields,
        ' MeasureType and StatePlane are read above but not shown here.
        ComboBoxTrasformazione.Text = SysDatum.TransformationName
        ComboBoxEllissoidi.Text = SysDatum.EllipsoidName
        list_Meridiano.Text = SysDatum.MeridianName
        ' ToString uses the current culture, so a comma-decimal culture shows 0.5 as "0,5".
        txt_ModuloDeformazione.Text = SysDatum.Scale.ToString
        txt_FalsoEst.Text = SysDatum.FalseEast.ToString
        txt_FalsoNord.Text = SysDatum.FalseNorth.ToString
        txt_lonOrigine.Text = SysDatum.CentralMeridian.ToString
        txt_LatOrigine.Text = SysDatum.LatitudeOrigin.ToString
        txt_LatPnord.Text = SysDatum.ParallelNorth.ToString
        txt_LatPsud.Text = SysDatum.ParallelSouth.ToString
        txt_Azimuth.Text = SysDatum.Azimuth.ToString
        txt_rectGrid.Text = SysDatum.RectG.ToString
        txt_longMeridiano.Text = SysDatum.MeridianOrigin.ToString
        txt_FattoreScala.Text = SysDatum.ScaleFactor.ToString
        txt_Tx.Text = SysDatum.Tx.ToString
        txt_Ty.Text = SysDatum.Ty.ToString
        txt_Tz.Text = SysDatum.Tz.ToString
        txt_Rx.Text = SysDatum.Rx.ToString
        txt_Ry.Text = SysDatum.Ry.ToString
        txt_Rz.Text = SysDatum.Rz.ToString
        txt_AsseMaggiore.Text = SysDatum.MajorAxis.ToString
        Txt_Schiacciamento.Text = SysDatum.Flat.ToString
        TextBoxInfo.Text = ComboBoxCoumtry.Text + " - " + ComboBoxNomi.Text
        txt_NuovoPaese.Text = ComboBoxCoumtry.Text
        ' These two boxes take NomeProiezione and NomeDatum, not the ProjectionName and DatumName
        ' just read from the row.
        txt_nuovaProiezione.Text = NomeProiezione
        txt_nuovoDatum.Text = NomeDatum
    End Sub
    ''' <summary>
    ''' solaLettura True means view only: the text boxes are read-only and the three combos
    ''' disabled. solaLettura False unlocks both, because abilitato always holds the opposite of
    ''' solaLettura.
    ''' </summary>
    Public Sub AbilitaDisabilitaModifica(ByVal solaLettura As Boolean)
        Dim abilitato As Boolean = False
        If solaLettura = False Then
            abilitato = True
        End If
        ComboBoxTrasformazione.Enabled = abilitato
        ComboBoxEllissoidi.Enabled = abilitato
        list_Meridiano.Enabled = abilitato
        ' Read-only text boxes are still enabled, so their text can still be selected and copied
        ' in view mode, while the combos are fully disabled.
        txt_ModuloDeformazione.ReadOnly = solaLettura
        txt_FalsoEst.ReadOnly = solaLettura
        txt_FalsoNord.ReadOnly = solaLettura
        txt_lonOrigine.ReadOnly = solaLettura
        txt_LatOrigine.ReadOnly = solaLettura
        txt_LatPnord.ReadOnly = solaLettura
        txt_LatPsud.ReadOnly = solaLettura
        txt_Azimuth.ReadOnly = solaLettura
        txt_rectGrid.ReadOnly = solaLettura
        txt_longMeridiano.ReadOnly = solaLettura
        txt_FattoreScala.ReadOnly = solaLettura
        txt_Tx.ReadOnly = solaLettura
        txt_Ty.ReadOnly = solaLettura
        txt_Tz.ReadOnly = solaLettura
        txt_Rx.ReadOnly = solaLettura
        txt_Ry.ReadOnly = solaLettura
        txt_Rz.ReadOnly = solaLettura
        txt_AsseMaggiore.ReadOnly = solaLettura
        Txt_Schiacciamento.ReadOnly = solaLettura
    End Sub
    ''' <summary>
    ''' Inverse of the display part of ScrivetestiParametri, covering the same controls. Val turns
    ''' empty text into 0 and stops at the first character it cannot parse, so "12,5" becomes 12 and
    ''' "3.5m" becomes 3.5. Fields that have no control, such as the yearly rates, are left as they
    ''' are.
    ''' </summary>
    Public Sub LeggeParametri()
        SysDatum.TransformationName = ComboBoxTrasformazione.Text
        SysDatum.EllipsoidName = ComboBoxEllissoidi.Text
        SysDatum.MeridianName = list_Meridiano.Text
        SysDatum.Scale = Val(txt_ModuloDeformazione.Text)
        SysDatum.FalseEast = Val(txt_FalsoEst.Text)
        SysDatum.FalseNorth = Val(txt_FalsoNord.Text)
        SysDatum.CentralMeridian = Val(txt_lonOrigine.Text)
        SysDatum.LatitudeOrigin = Val(txt_LatOrigine.Text)
        SysDatum.ParallelNorth = Val(txt_LatPnord.Text)
        SysDatum.ParallelSouth = Val(txt_LatPsud.Text)
        SysDatum.Azimuth = Val(txt_Azimuth.Text)
        SysDatum.RectG = Val(txt_rectGrid.Text)
        SysDatum.MeridianOrigin = Val(txt_longMeridiano.Text)
        SysDatum.ScaleFactor = Val(txt_FattoreScala.Text)
        SysDatum.Tx = Val(txt_Tx.Text)
        SysDatum.Ty = Val(txt_Ty.Text)
        SysDatum.Tz = Val(txt_Tz.Text)
        SysDatum.Rx = Val(txt_Rx.Text)
        SysDatum.Ry = Val(txt_Ry.Text)
        SysDatum.Rz = Val(txt_Rz.Text)
        SysDatum.MajorAxis = Val(txt_AsseMaggiore.Text)
        ' Unlike the read path, Flat is parsed with Val here, so any text gives a number instead
        ' of an exception.
        SysDatum.Flat = Val(Txt_Schiacciamento.Text)

    End Sub

    ''' <summary>
    ''' Setting Checked to False raises CheckedChanged only if the box was checked. The explicit
    ''' call to AbilitaDisabilitaModifica(True) makes sure view mode is set even when the box was
    ''' already clear.
    ''' </summary>
    Private Sub ButtonVedi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonVedi.Click
        CheckBoxConsenteModifica.Checked = False
        PanelModifica.Visible = True
        PanelNuovo.Visible = False
        PanelModifica.BringToFront()
        AbilitaDisabilitaModifica(True)
        PanelCont.Visible = True
        PanelCont.BringToFront()
    End Sub

    ''' <summary>
    ''' Checking the box shows PanelNuovo and unlocks the fields. Clearing it hides the panel and
    ''' locks them again, so the two states always change together.
    ''' </summary>
    Private Sub CheckBoxConsenteModifica_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxConsenteModifica.CheckedChanged
        If CheckBoxConsenteModifica.Checked = True Then
            PanelNuovo.Visible = True
            AbilitaDisabilitaModifica(False)
        Else
            PanelNuovo.Visible = False
            AbilitaDisabilitaModifica(True)
        End If
    End Sub

    ''' <summary>
    ''' Reads a file of five-line records: name, latitude text, longitude text, origin type, and
    ''' "Dx,Dy". Records fill CatastoItaliano from index 1, and index 0 is never written. A last
    ''' line with no comma makes riga(1) fail. The Catch then releases the file and stops before
    ''' anything is added to the list box.
    ''' </summary>
    Public Sub MostraOrigini(ByVal Fileorigini As String)
        ' Nothing as the starting value lets the Catch tell whether the file was ever opened
        ' before it disposes of it.
        Dim LeggiOrigini As StreamReader = Nothing
        Dim latitudine As Double
        Dim longitudine As Double
        Dim riga As String()
        Dim riga1 As String
        Try

            ListBoxOrigini.Items.Clear()
            Dim appoggio1 As New ArrayList
            appoggio1.Clear()
            Dim i As Integer = 0
            ' Encoding.Default reads the file with the system's ANSI code page, not UTF-8.
            LeggiOrigini = New StreamReader(Fileorigini, Encoding.Default)
            ' EndOfStream is checked only before each five-line record, so a file that ends
            ' partway through a record makes the remaining ReadLine calls return Nothing.
            Do While LeggiOrigini.EndOfStream = False
                i += 1
                ' ReDim Preserve grows the array by one element for each record and keeps the
                ' entries read so far.
                ReDim Preserve Geodesia.CatastoItaliano(i)
                Geodesia.CatastoItaliano(i).Nomeorigine = LeggiOrigini.ReadLine
                ' The names are collected separately so they can be sorted for display while
                ' CatastoItaliano keeps file order. A list-box index therefore does not match an
                ' array index.
                appoggio1.Add(Geodesia.CatastoItaliano(i).Nomeorigine)
                Geodesia.CatastoItaliano(i).latS = LeggiOrigini.ReadLine
                Geodesia.CatastoItaliano(i).LonS = LeggiOrigini.ReadLine
                ' The hemisphere letters N and E are appended to the stored text before it is
                ' converted to decimal degrees, so the file holds only unsigned values.
                Geodesia.EstraeLatLonDec(Geodesia.CatastoItaliano(i).latS & "N", latitudine, Geodesia.CatastoItaliano(i).LonS & "E", longitudine)
                Geodesia.CatastoItaliano(i).Latitudine = latitudine
                Geodesia.CatastoItaliano(i).Longitudine = longitudine
                Geodesia.CatastoItaliano(i).TipoOrigine = Val(LeggiOrigini.ReadLine)
                riga1 = LeggiOrigini.ReadLine
                ' A line "12.5,-3" gives Dx 12.5 and Dy -3. A line with no comma yields a single
                ' element.
                riga = Split(riga1, ",")
                Geodesia.CatastoItaliano(i).Dx = Val(riga(0))
                Geodesia.CatastoItaliano(i).Dy = Val(riga(1))
                Geodesia.CatastoItaliano(i).Delete = 0
            Loop
            LeggiOrigini.Close()
            LeggiOrigini.Dispose()

            ' ArrayList.Sort orders the names by the current culture's string comparison.
            appoggio1.Sort()
            ' i equals the number of records read, so this adds every sorted name once.
            For j As Integer = 1 To i
                ListBoxOrigini.Items.Add(appoggio1(j - 1))
            Next

            ' A cadastre projection name already stored in mParams is shown in TextBoxNome when
            ' the list opens.
            If mParams.SistemaRiferimento.ProiezioneCatastoItaliano <> "" Then
                TextBoxNome.Text = mParams.SistemaRiferimento.ProiezioneCatastoItaliano

                For j As Integer = 1 To i
                    If String.Compare(Geodesia.CatastoItaliano(i).Nomeorigine, mParams.SistemaRiferimento.ProiezioneCatastoItaliano, True) = 0 Then
                        Exit For
                    End If
                Next

            End If
        Catch ex As Exception
            If LeggiOrigini IsNot Nothing Then LeggiOrigini.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' noCheck stops this handler from running again while it is already running. It is set
    ''' here and cleared before the grid branch, the cadastre branch and the lookup path return.
    ''' </summary>
    Private Sub ComboBoxNomi_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxNomi.SelectedIndexChanged
        If noCheck = True Then
            Exit Sub
        Else
            noCheck = True
        End If
        ' Each exit path below resets the cursor to Default before it returns.
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        Dim i As Integer
        Dim giraLoop As Boolean = True
        Dim SubDir As String
        Dim nome As String
        If ComboBoxCoumtry.Text = "Italy" And ComboBoxNomi.Text = "Grigliati IGM" Then

            ' Nothing is inserted between GetDataFolder() and the relative part, so that path
            ' must end with a backslash; the same holds for the other data paths of this form.
            SubDir = FolderSetter.GetDataFolder() & "Grids\Italy"

            CercaFile(SubDir, "Grigliati")
            ComboBoxProiezione.Items.Clear()
            For i = 1 To ComboBoxNomi.Items.Count
                ' InStr returns a position, and a nonzero result counts as True, so items that
                ' contain either "Fuso" or "UTM" are copied as projection choices.
                If InStr(ComboBoxNomi.Items(i - 1), "Fuso") Or InStr(ComboBoxNomi.Items(i - 1), "UTM") Then
                    ComboBoxProiezione.Items.Add(ComboBoxNomi.Items(i - 1))
                End If
            Next
            ' Two fixed ED50 zones are always added after the copied items, even when nothing
            ' matched above.
            ComboBoxProiezione.Items.Add("UTM Zone 32N/ED50")
            ComboBoxProiezione.Items.Add("UTM Zone 33N/ED50")
            ' The first item of ComboBoxNomi becomes the default projection text, whether or not
            ' it was copied into ComboBoxProiezione.
            nome = ComboBoxNomi.Items(0)
            ComboBoxProiezione.Text = nome

            PanelGrigliati.Visible = True
            PanelGrigliati.BringToFront()
            Me.Cursor = Windows.Forms.Cursors.Default
            noCheck = False
            Exit Sub
        End If
        If ComboBoxCoumtry.Text = "Italy" And ComboBoxNomi.Text = "Catasto" Then
            Dim nFile As String = FolderSetter.GetDataFolder() & "ListaOriginiBessel.fg1"

            ' The panel appears only when the origins file exists. Otherwise the warning shows the
            ' full path followed by the loaded message text.
            If File.Exists(nFile) Then
                MostraOrigini(nFile)
                Me.Cursor = Windows.Forms.Cursors.Default
                PanelCatasto.Visible = True
                PanelCatasto.BringToFront()
            Else
                Me.Cursor = Windows.Forms.Cursors.Default
                MessageBox.Show(nFile & " " & MsgLoader.GetMsg(10416), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            End If
            noCheck = False
            Exit Sub
        End If

        ' Finds the position of the chosen text in the list. That position becomes the ID passed
        ' to ScrivetestiParametri.
        For i = 1 To ComboBoxNomi.Items.Count
            If ComboBoxNomi.Text = ComboBoxNomi.Items(i - 1) Then
                ScrivetestiParametri(i)
                giraLoop = False
                Exit For
            End If
        Next
        ' giraLoop stays True only when no item text equals the combo text, for example when the
        ' text was typed rather than picked.
        If giraLoop Then
            Me.Cursor = Windows.Forms.Cursors.Default
            MessageBox.Show(MsgLoader.GetMsg(10389), MsgLoader.GetMsg(10390), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        noCheck = False
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub

    Private Sub Frm_RifDatum_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Fills a white band 60 pixels high across the top of the form, gives the label the same
        ' background, and draws the icon inside the band.
        Dim brush As New SolidBrush(System.Drawing.Color.White) 'set the fill color of the rectangle
        'set up a Drawing Surface on the form (a "canvas")
        'Draw the rectangle using the specified fill color and screen position

        e.Graphics.FillRectangle(brush, 0, 0, Me.ClientRectangle.Width, 60)
        lbl_istruz.BackColor = brush.Color
        e.Graphics.DrawImage(My.Resources.Globo48, 10, 4, 53, 53)
        brush.Dispose() 'release the brush
    End Sub

    ''' <summary>
    ''' The create button only shows a message.
    ''' </summary>
    Private Sub ButtonCrea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCrea.Click
        MessageBox.Show(MsgLoader.GetMsg(10391), MsgLoader.GetMsg(10392), MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub


    Private Sub LabelCountry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelCountry.Click

    End Sub

    ''' <summary>
    ''' Sets the text of every label, button and option on the form from MsgLoader by message
    ''' number.
    ''' </summary>
    Private Sub ApplicaMessaggi()
        btnAnnulla.Text = MsgLoader.GetMsg(10351)
        btnAvanti.Text = MsgLoader.GetMsg(10352)
        LabelCountry.Text = MsgLoader.GetMsg(10353)
        LabelProiezioniDatum.Text = MsgLoader.GetMsg(10354)
        LabelLongMeridiano.Text = MsgLoader.GetMsg(10355)
        lbl_Schiacciamento.Text = MsgLoader.GetMsg(10356)
        lbl_ellissoide.Text = MsgLoader.GetMsg(10357)
        lbl_datum.Text = MsgLoader.GetMsg(10358)
        lbl_Meridiano.Text = MsgLoader.GetMsg(10361)
        lbl_RectGrid.Text = MsgLoader.GetMsg(10362)
        lbl_FattoreScala.Text = MsgLoader.GetMsg(10365)
        lbl_AsseMaggiore.Text = MsgLoader.GetMsg(10367)
        lbl_LatPsud.Text = MsgLoader.GetMsg(10368)
        LabelTrasformazione.Text = MsgLoader.GetMsg(10369)
        lbl_FalsoNord.Text = MsgLoader.GetMsg(10372)
        lbl_moduloDeformazione.Text = MsgLoader.GetMsg(10374)
        lbl_LatOrigine.Text = MsgLoader.GetMsg(10375)
        lbl_FalsoEst.Text = MsgLoader.GetMsg(10376)
        lbl_Ellipsoids.Text = MsgLoader.GetMsg(10377)
        lbl_LonOrigine.Text = MsgLoader.GetMsg(10378)
        lbl_LatPnord.Text = MsgLoader.GetMsg(10379)
        lbl_Proiezione.Text = MsgLoader.GetMsg(10380)
        ButtonVedi.Text = MsgLoader.GetMsg(10381)
        ButtonCrea.Text = MsgLoader.GetMsg(10382)
        LabelNuovoPaese.Text = MsgLoader.GetMsg(10383)
        lbl_NuovaProiezione.Text = MsgLoader.GetMsg(10384)
        lbl_nuovoDatum.Text = MsgLoader.GetMsg(10385)
        CheckBoxConsenteModifica.Text = MsgLoader.GetMsg(10386)
        LabelGeoide.Text = MsgLoader.GetMsg(10387)
        lbl_istruz.Text = MsgLoader.GetMsg(10363)
        ' The form title is assigned again later in this method, and that later value is the one
        ' that stays.
        Me.Text = MsgLoader.GetMsg(10388)
        lbl_Tz.Text = MsgLoader.GetMsg(10364)
        lbl_Ry.Text = MsgLoader.GetMsg(10370)
        lbl_Rx.Text = MsgLoader.GetMsg(10371)
        lbl_Rz.Text = MsgLoader.GetMsg(10373)
        RadioButtonDaETRF.Text = MsgLoader.GetMsg(10393)
        RadioButtonDaWGS84.Text = MsgLoader.GetMsg(10394)
        RadioButtonGeografiche.Text = MsgLoader.GetMsg(10395)
        RadioButtonGeocentriche.Text = MsgLoader.GetMsg(10396)
        RadioButtonCartesiane.Text = MsgLoader.GetMsg(10397)
        LabelSelezione.Text = MsgLoader.GetMsg(10398)
        LabelGrigliati.Text = MsgLoader.GetMsg(10399)
        ButtonConferma.Text = MsgLoader.GetMsg(10400)
        LabelNome.Text = MsgLoader.GetMsg(10401)
        LabelNord.Text = MsgLoader.GetMsg(10402)
        LabelEst.Text = MsgLoader.GetMsg(10403)
        LabelLongitudine.Text = MsgLoader.GetMsg(10404)
        LabelLatitudine.Text = MsgLoader.GetMsg(10405)
        GroupBoxOrientamento.Text = MsgLoader.GetMsg(10406)
        RadioButtonCastanea.Text = MsgLoader.GetMsg(10407)
        RadioButtonGenova.Text = MsgLoader.GetMsg(10408)
        LabelOrigini.Text = MsgLoader.GetMsg(10409)
        ButtonGrigliato.Text = MsgLoader.GetMsg(10410)
        Me.Text = MsgLoader.GetMsg(10411)
        lbl_Azimuth.Text = MsgLoader.GetMsg(10366)
    End Sub
    ''' <summary>
    ''' For the three DaDoveViene values Rw5, GeoGis and CubeA, this handler leaves the option
    ''' states unchanged. Any other value recomputes them.
    ''' </summary>
    Private Sub RadioButtonDaWGS84_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonDaWGS84.CheckedChanged

        If DaDoveViene = "Rw5" Then
            Exit Sub
        End If
        If DaDoveViene = "GeoGis" Then
            Exit Sub
        End If
        If DaDoveViene = "CubeA" Then
            Exit Sub
        End If
        CosaRadioSuccede()
    End Sub
    ''' <summary>
    ''' Switching between the two source options raises CheckedChanged on both buttons, so this may
    ''' run twice. Both runs give the same result because it only sets states from the current
    ''' checks.
    ''' </summary>
    Public Sub CosaRadioSuccede()
        If RadioButtonDaWGS84.Checked Then
            RadioButtonCartesiane.Enabled = True
            RadioButtonGeocentriche.Enabled = True
            RadioButtonGeografiche.Enabled = True
            ' When WGS84 is the source and no output type is checked, Cartesian is chosen so that
            ' one output is always selected.
            If Not RadioButtonCartesiane.Checked And Not RadioButtonGeocentriche.Checked And Not RadioButtonGeografiche.Checked Then

                RadioButtonCartesiane.Checked = True
            End If
            RadioButtonDaETRF.Enabled = False
            RadioButton2000_89.Enabled = False
            RadioButton89_2000.Enabled = False
        Else
            RadioButtonCartesiane.Enabled = False
            RadioButtonGeocentriche.Enabled = False
            RadioButtonGeografiche.Enabled = False
            ' Only the Cartesian option is cleared. The other two output options become disabled
            ' but keep their checked state.
            RadioButtonCartesiane.Checked = False
            RadioButtonDaETRF.Enabled = True
            RadioButton2000_89.Enabled = True
            RadioButton89_2000.Enabled = True
            ' With ETRF as the source, 89_2000 is the default direction when neither direction is
            ' checked.
            If Not RadioButton2000_89.Checked And Not RadioButton89_2000.Checked Then
                RadioButton89_2000.Checked = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same DaDoveViene exits as the WGS84 handler, so both source options behave alike.
    ''' </summary>
    Private Sub RadioButtonDaETRF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonDaETRF.CheckedChanged
        If DaDoveViene = "Rw5" Then
            Exit Sub
        End If
        If DaDoveViene = "GeoGis" Then
            Exit Sub
        End If
        If DaDoveViene = "CubeA" Then
            Exit Sub
        End If
        CosaRadioSuccede()
    End Sub

    Private Sub listaGrigliati_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listaGrigliati.SelectedIndexChanged
        Dim Indx As Integer = listaGrigliati.SelectedIndex
        Dim IndGrid As Integer
        ' SelectedIndex is -1 when the list has no selection, for example after it is cleared, so
        ' nothing is loaded then.
        If Indx >= 0 Then
            ' The file name is the list item text, relative to the same Grids\Italy folder
            ' that lists them.
            GrigliatoSelezionato = FolderSetter.GetDataFolder() & "Grids\Italy\" & listaGrigliati.Items(Indx)
            Dim TipoGrid As String = ""
            ' IndGrid and TipoGrid are handed to CaricaGrigliatoItaliano and then to VediMinMax. TipoGrid
            ' starts empty for each selection.
            Geodesia.CaricaGrigliatoItaliano(GrigliatoSelezionato, IndGrid, TipoGrid)
            VediMinMax(IndGrid, TipoGrid)
        End If
    End Sub

End Class
