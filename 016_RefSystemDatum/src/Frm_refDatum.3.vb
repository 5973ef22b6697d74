' Loads the reference-system archive, an SQLite file in the data folder, into the form's lists. On
' load it restores the saved reference system from mParams, and btnAvanti writes the user's choice
' back. LeggeDatumProiezioni fills the country, ellipsoid, meridian and projection lists and
' leaves SQLConn and SQLcmd open. ComboBoxCoumtry_SelectedIndexChanged then reuses them to read
' the chosen country's own table, and btnAvanti_Click closes them before hiding the form. The
' shared noCheck flag keeps list changes made by code from running the country handler, and the
' visible panel (grid or cadastral) decides what btnAvanti_Click stores.
Imports System.Data.SQLite
Imports System.IO
Imports AppShared

Partial Public Class Frm_refDatum
    Inherits System.Windows.Forms.Form

    ' legge l'archivio datum/proiezioni 
    Public Sub LeggeDatumProiezioni()
        Dim ArchivioSR As String
        Dim ArchivioDB3 As String
        Dim stringaC As String
        Dim nome As String
        Dim i As Integer
        Dim asse() As Double
        Dim flat() As Double
        Dim meridiano() As Double

        ' The archive is looked up in the folder given by FolderSetter.GetDataFolder; when the
        ' file is missing the method returns before touching any list, so every list keeps its
        ' previous items.
        ArchivioSR = FolderSetter.GetDataFolder & "ReferenceSystemsData.db3"

        If File.Exists(ArchivioSR) = False Then Exit Sub

        ' ComboBoxNomi is only emptied here; it is filled later, one country at a time, by
        ' ComboBoxCoumtry_SelectedIndexChanged.
        ComboBoxNomi.Items.Clear()

        ' apre il database
        ArchivioDB3 = "Data Source=" & ArchivioSR & ";Version=3"
        ' The connection and command go into shared fields rather than locals because they stay
        ' open after this method: the country handler reuses SQLcmd, and btnAvanti_Click closes
        ' them.
        SQLConn = New SQLiteConnection
        SQLcmd = New SQLiteCommand
        SQLConn.ConnectionString = ArchivioDB3
        SQLConn.Open()

        SQLcmd.Connection = SQLConn

        ' legge le nazioni
        stringaC = "Select * FROM Countries;"    ' legge anche nazioni annullate
        SQLcmd.CommandText = stringaC
        SQLdr = SQLcmd.ExecuteReader()
        ' i counts only the rows kept (Cancel = 0), so IdNameC(k) holds the IDNAME of the k-th
        ' name added to ComboBoxCoumtry; e.g. two kept rows and one cancelled row give IdNameC two
        ' entries.
        i = 0
        Do
            Try
                ' Read's return value is not checked: the loop stops when ID is empty or when any
                ' field access throws, which includes reading past the last row, so one failing
                ' row also ends the list.
                SQLdr.Read()
                If CStr(SQLdr(SQLdr.GetOrdinal("ID"))) = "" Then Exit Do
                ' Only rows with Cancel = 0 are shown, although the query also returns cancelled
                ' ones.
                If SQLdr(SQLdr.GetOrdinal("Cancel")) = 0 Then
                    nome = SQLdr(SQLdr.GetOrdinal("NAME"))
                    ComboBoxCoumtry.Items.Add(nome)
                    i = i + 1
                    ReDim Preserve IdNameC(i - 1)
                    IdNameC(i - 1) = SQLdr(SQLdr.GetOrdinal("IDNAME"))
                End If
            Catch ex As Exception
                Exit Do
            End Try
        Loop
        SQLdr.Close()

        ' legge ellissoidi
        stringaC = "Select * FROM Ellipsoides;"
        SQLcmd.CommandText = stringaC
        SQLdr = SQLcmd.ExecuteReader()
        i = 0
        ComboBoxEllissoidi.Items.Clear()
        Do
            Try
                SQLdr.Read()
                If CStr(SQLdr(SQLdr.GetOrdinal("ID"))) = "" Then Exit Do
                If SQLdr(SQLdr.GetOrdinal("Cancel")) = 0 Then
                    nome = SQLdr(SQLdr.GetOrdinal("NAME"))
                    ComboBoxEllissoidi.Items.Add(nome)
                    i = i + 1
                    ' asse and flat grow in step with the ellipsoid names, so index k in each
                    ' array matches item k of ComboBoxEllissoidi; Val turns the stored values into
                    ' numbers, giving 0 for text it cannot parse.
                    ReDim Preserve asse(i - 1)
                    asse(i - 1) = Val(SQLdr(SQLdr.GetOrdinal("AXIS")))
                    ReDim Preserve flat(i - 1)
                    flat(i - 1) = Val(SQLdr(SQLdr.GetOrdinal("FLAT")))
                End If
            Catch ex As Exception
                Exit Do
            End Try
        Loop
        SQLdr.Close()

        ' legge meriduani
        stringaC = "Select * FROM Meridians;"
        SQLcmd.CommandText = stringaC
        SQLdr = SQLcmd.ExecuteReader()
        i = 0
        list_Meridiano.Items.Clear()
        Do
            Try
                SQLdr.Read()
                If CStr(SQLdr(SQLdr.GetOrdinal("ID"))) = "" Then Exit Do
                If SQLdr(SQLdr.GetOrdinal("Cancel")) = 0 Then
                    nome = SQLdr(SQLdr.GetOrdinal("NAME"))
                    list_Meridiano.Items.Add(nome)
                    i = i + 1
                    ReDim Preserve meridiano(i - 1)
                    ' The meridian value is taken from the Latitude column and kept at the same
                    ' index as its name in list_Meridiano.
                    meridiano(i - 1) = Val(SQLdr(SQLdr.GetOrdinal("Latitude")))
                End If
            Catch ex As Exception
                Exit Do
            End Try
        Loop
        SQLdr.Close()

        ' legge trasformazioni
        stringaC = "Select * FROM Projections;"
        SQLcmd.CommandText = stringaC
        ' This last reader is not closed here; it stays on SQLdr until the country handler or
        ' btnAvanti_Click closes it.
        SQLdr = SQLcmd.ExecuteReader()
        ComboBoxTrasformazione.Items.Clear()
        Do
            Try
                SQLdr.Read()
                If CStr(SQLdr(SQLdr.GetOrdinal("ID"))) = "" Then Exit Do
                If SQLdr(SQLdr.GetOrdinal("Cancel")) = 0 Then
                    nome = SQLdr(SQLdr.GetOrdinal("NAME"))
                    ComboBoxTrasformazione.Items.Add(nome)
                End If
            Catch ex As Exception
                Exit Do
            End Try
        Loop

    End Sub

    Private Sub Frm_RifDatum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim percorsoFileOrigini As String
        Dim fusoUTM As String
        ApplicaMessaggi()

        ' All sub-panels start hidden at fixed positions; PanelGrigliati and PanelCatasto share
        ' one location, so only the one brought to front at the end of load is seen.
        PanelGrigliati.Visible = False
        PanelGrigliati.Location = New Point(24, 63)
        PanelCatasto.Visible = False
        PanelCatasto.Location = New Point(24, 63)
        PanelCont.Visible = False
        PanelCont.Location = New Point(216, 60)
        PanelModifica.Visible = False
        PanelModifica.Location = New Point(0, 60)
        RadioButtonETRF2000.Checked = True

        ' Every caller gets the WGS 84 source and cartesian options; for Rw5, GeoGis and CubeA the
        ' geocentric and geographic options are disabled too, while other callers keep them.
        Select Case DaDoveViene
            Case "Rw5", "GeoGis", "CubeA"
                RadioButtonDaWGS84.Checked = True
                RadioButtonCartesiane.Checked = True
                RadioButtonGeocentriche.Enabled = False
                RadioButtonGeografiche.Enabled = False
                RadioButtonDaETRF.Enabled = False
                RadioButton2000_89.Enabled = False
                RadioButton89_2000.Enabled = False
            Case Else
                RadioButtonDaWGS84.Checked = True
                RadioButtonCartesiane.Checked = True
                RadioButtonDaETRF.Enabled = False
                RadioButton2000_89.Enabled = False
                RadioButton89_2000.Enabled = False
        End Select

        ' The stored reference system is copied into form fields and SysDatum before the lists
        ' exist; these names pick the matching entries once the lists are filled.
        NomeSys = mParams.SistemaRiferimento.NomePaese
        SysDatum.ProjectionName = mParams.SistemaRiferimento.Proiezione
        SysDatum.DatumName = mParams.SistemaRiferimento.Datum
        SysDatum.EllipsoidName = mParams.SistemaRiferimento.Ellissoide
        NomeGeoide = mParams.SistemaRiferimento.NomeGeoide
        ' An empty geoid becomes the literal Null, the same first entry CercaFile puts in
        ' ComboBoxGeoide.
        If NomeGeoide = "" Then NomeGeoide = "Null"

        If NomeGeoide <> "Null" Then
            ' The stored geoid is a full path; removing the Geoids folder leaves the bare file
            ' name that CercaFile lists and compares against.
            NomeGeoide = Replace(NomeGeoide, FolderSetter.GetDataFolder & "Geoids\", "")
        End If
        NomeGrigliato = mParams.SistemaRiferimento.GrigliatoPaese

        NomeZonaCatasto = mParams.SistemaRiferimento.ProiezioneCatastoItaliano

        ' With no country or Locale, a UTM zone is derived as Int(LonUTM / 6) + 31: LonUTM = 12
        ' gives 33, and with LatUTM >= 0 the name is UTM zone 33N; Int rounds down, so LonUTM = -3
        ' gives -1 + 31 = 30.
        If NomeSys = "" Or NomeSys = "Locale" Then
            NomeSys = "World"
            If NomeDatum = "" Then NomeDatum = "WGS 84"
            fusoUTM = Trim((Int(LonUTM / 6) + 31).ToString)
            NomeProiezione = "UTM zone " & fusoUTM
            If LatUTM >= 0 Then
                NomeProiezione = NomeProiezione & "N"
            Else
                NomeProiezione = NomeProiezione & "S"
            End If
        Else
            NomeProiezione = SysDatum.ProjectionName
            NomeDatum = SysDatum.DatumName
        End If

        ' noCheck stays True while the lists load, so adding items to ComboBoxCoumtry does not run
        ' its SelectedIndexChanged handler.
        Cursor = Cursors.WaitCursor
        noCheck = True

        LeggeDatumProiezioni()

        noCheck = False
        Cursor = Cursors.Default

        ' Set after noCheck is back to False, so selecting the matching country can run
        ' ComboBoxCoumtry_SelectedIndexChanged, which fills ComboBoxNomi; the Italy branch below
        ' reads ComboBoxNomi and depends on this order.
        ComboBoxCoumtry.Text = NomeSys

        percorsoFileOrigini = FolderSetter.GetDataFolder & "Geoids"
        CercaFile(percorsoFileOrigini, "Geoidi")

        ' The grid panel opens only for Italy with a stored grid; load then exits early, and the
        ' cadastral panel is not set up even if a zone is stored.
        If NomeGrigliato <> "" Then
            noCheck = True
            If NomeSys = "Italy" Then
                percorsoFileOrigini = FolderSetter.GetDataFolder & "Grids\Italy"
                CercaFile(percorsoFileOrigini, "Grigliati")
                ComboBoxProiezione.Items.Clear()
                ' Only entries containing Fuso or UTM are offered, plus two fixed ED50 zones;
                ' InStr returns 0 when the text is absent, so the Or is nonzero only when one is
                ' found.
                For i As Integer = 1 To ComboBoxNomi.Items.Count
                    If InStr(ComboBoxNomi.Items(i - 1), "Fuso") Or InStr(ComboBoxNomi.Items(i - 1), "UTM") Then
                        ComboBoxProiezione.Items.Add(ComboBoxNomi.Items(i - 1))
                    End If
                Next
                ComboBoxProiezione.Items.Add("UTM Zone 32N/ED50")
                ComboBoxProiezione.Items.Add("UTM Zone 33N/ED50")

                ComboBoxProiezione.Text = NomeProiezione & " / " & NomeDatum

                VediCombo()
                For i As Integer = 1 To listaGrigliati.Items.Count
                    ' NomeGrigliato is a full path while the list holds file names, so the grid
                    ' folder is removed before comparing; when nothing matches, no grid is loaded
                    ' or selected.
                    If listaGrigliati.Items(i - 1) = Replace(NomeGrigliato, percorsoFileOrigini & "\", "") Then
                        Dim TipoGrid As String = ""
                        Dim IndGrid As Integer
                        ' IndGrid and TipoGrid are filled by CaricaGrigliatoItaliano and handed on
                        ' to VediMinMax.
                        CaricaGrigliatoItaliano(NomeGrigliato, IndGrid, TipoGrid)
                        VediMinMax(IndGrid, TipoGrid)    ' legge massimi minimi grigliato
                        listaGrigliati.SelectedIndex = i - 1
                        Exit For
                    End If
                Next
                PanelGrigliati.Visible = True
                PanelGrigliati.BringToFront()
                Cursor = Cursors.Default
                noCheck = False
                Exit Sub
            End If
        End If

        ' Reached only when no Italian grid panel was opened; the Bessel origins are shown from
        ' their fixed file in the data folder.
        If NomeZonaCatasto <> "" Then
            noCheck = True
            ' carica origini
            ' lista origini bessel.fg1
            Dim FileOrigini As String = FolderSetter.GetDataFolder & "ListaOriginiBessel.fg1"
            MostraOrigini(FileOrigini)
            Cursor = Cursors.Default
            PanelCatasto.Visible = True
            PanelCatasto.BringToFront()

            noCheck = False

        End If

    End Sub

    ''' <summary>
    ''' Lists the files of Cartella, sorted, into the grid list or the geoid combo depending on
    ''' Cosa; any other Cosa only reads the folder, and an unreadable folder shows the error and
    ''' leaves both lists untouched.
    ''' </summary>
    Public Sub CercaFile(ByVal Cartella As String, ByVal Cosa As String)
        Dim fileVert() As String = Nothing
        Dim arr As New ArrayList

        Try
            fileVert = Directory.GetFiles(Cartella)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        Dim i As Integer
        Try
            arr.Clear()
            For i = 1 To fileVert.Length
                arr.Add(fileVert(i - 1))
            Next
            ' ArrayList.Sort uses the default comparer, so the full paths are ordered as strings
            ' and copied back into fileVert in that order.
            arr.Sort()
            For i = 1 To fileVert.Length
                fileVert(i - 1) = arr(i - 1)
            Next
        Catch ex As Exception

            MessageBox.Show(ex.Message)
        End Try

        Select Case Cosa
            Case "Grigliati"
                listaGrigliati.Items.Clear()
                Try
                    For i = 1 To fileVert.Length
                        ' The file name alone: btnAvanti_Click puts the folder back in front when the
                        ' selected grid path is rebuilt.
                        listaGrigliati.Items.Add(Path.GetFileName(fileVert(i - 1)))
                    Next
                Catch ex As Exception
                End Try
            Case "Geoidi"
                Try
                    ComboBoxGeoide.Items.Clear()
                    ' Null is always item 0 and the default; each file name is added after it, so
                    ' Items(i) is the file just added, and a case-insensitive match with
                    ' NomeGeoide selects it.
                    ComboBoxGeoide.Items.Add("Null")
                    ComboBoxGeoide.Text = ComboBoxGeoide.Items(0)

                    For i = 1 To fileVert.Length
                        ComboBoxGeoide.Items.Add(Path.GetFileName(fileVert(i - 1)))
                        If ComboBoxGeoide.Items(i).ToString.ToLower = NomeGeoide.ToLower Then ComboBoxGeoide.Text = NomeGeoide
                    Next
                Catch ex As Exception
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Rewrites ListaOriginiBessel.fg1 from CatastoItaliano only when Cambiato is set, replacing
    ''' the whole file in the system default encoding; clearing Cambiato afterwards makes a second
    ''' call write nothing until another change.
    ''' </summary>
    Public Sub MemoBessel()
        If Not Cambiato Then Exit Sub
        Dim ArchivioFG1 As String = FolderSetter.GetDataFolder & "ListaOriginiBessel.fg1"
        Dim sw As StreamWriter = New StreamWriter(ArchivioFG1, False, System.Text.Encoding.Default)
        Dim e As String
        ' Index 0 and deleted origins are not written. Each origin takes five lines: name, latitude, longitude, type,
        ' and "dx,dy" with three decimals.
        For i As Short = 1 To CatastoItaliano.GetUpperBound(0)
            If CatastoItaliano(i).Delete <> 0 Then Continue For
            sw.WriteLine(CatastoItaliano(i).Nomeorigine)
            sw.WriteLine(CatastoItaliano(i).latS)
            sw.WriteLine(CatastoItaliano(i).LonS)
            sw.WriteLine(CatastoItaliano(i).TipoOrigine.ToString)
            e = MyOutFormat(CatastoItaliano(i).Dx, "0.000", 0) & "," & MyOutFormat(CatastoItaliano(i).Dy, "0.000", 0)
            sw.WriteLine(e)
        Next
        sw.Close()
        sw.Dispose()
        Cambiato = False
    End Sub

    ''' <summary>
    ''' Confirms the form: the visible panel decides what is stored, then the SysDatum values go
    ''' into mParams, ProiezioneR and DatumR, and the form is hidden, not closed, so the caller can
    ''' still read its fields.
    ''' </summary>
    Private Sub btnAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvanti.Click

        Dim aMeasureUnit As Double

        ' While PanelCont is open, the click only closes it and PanelModifica, and nothing is
        ' saved.
        If PanelCont.Visible = True Then
            PanelCont.Visible = False
            PanelModifica.Visible = False
            Exit Sub
        End If
        If PanelCatasto.Visible = True Then
            NomeZonaCatasto = TextBoxNome.Text
            ' An empty origin name shows a warning and stops before anything is saved.
            If NomeZonaCatasto = "" Then
                MessageBox.Show(MsgLoader.GetMsg(10414), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            mParams.SistemaRiferimento.ProiezioneCatastoItaliano = NomeZonaCatasto
            ' ScrivetestiParametri gets 1 for the Genova option and 2 otherwise.
            If RadioButtonGenova.Checked Then
                Call ScrivetestiParametri(1)    ' genova
            Else
                Call ScrivetestiParametri(2)    ' roma
            End If

            ' Choosing a cadastral zone clears the stored country grid before the Bessel origins
            ' are saved.
            mParams.SistemaRiferimento.GrigliatoPaese = ""
            ' memorizza file bessel
            MemoBessel()
        Else
            mParams.SistemaRiferimento.ProiezioneCatastoItaliano = ""
            ' spostati dentro perchè devono essere determinati solo nelle pagine proiezione rw5 ??

        End If
        If PanelGrigliati.Visible = True Then
            Dim n As Integer = listaGrigliati.SelectedIndex
            If n < 0 Then
                MessageBox.Show(MsgLoader.GetMsg(10415), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' The selected item is a bare file name, so the Italy grid folder is put back in front
            ' to store a full path.
            GrigliatoSelezionato = FolderSetter.GetDataFolder & "Grids\Italy\" & listaGrigliati.Items(n)
            mParams.SistemaRiferimento.GrigliatoPaese = GrigliatoSelezionato

            ' When the grid page was opened from the cadastral page, the click returns there and
            ' stops; the remaining reference-system values are copied only on a later
            ' confirmation.
            If VieneDaPaginaCatasto = True Then
                ' per forza page proiezioni= Locale!!!!
                PanelCatasto.Visible = True
                VieneDaPaginaCatasto = False
                PanelCatasto.BringToFront()
                Exit Sub
            Else
                VediCombo()

                ' usa anche grigliato ellissoidico
                NomeGeoide = "Null"
                ComboBoxGeoide.Text = NomeGeoide
            End If
        Else
            mParams.SistemaRiferimento.GrigliatoPaese = ""

        End If
        If PanelCatasto.Visible = False And PanelGrigliati.Visible = False Then
            ' spostati dentro perchè devono essere determinati solo nelle pagine proiezione rw5 ??
            mParams.SistemaRiferimento.ProiezioneCatastoItaliano = ""
            mParams.SistemaRiferimento.GrigliatoPaese = ""

        End If

        ' The geoid combo holds file names; anything but Null is turned back into a full path
        ' under Geoids, the reverse of what load removes.
        NomeGeoide = Trim(ComboBoxGeoide.Text)      ' --- estrae nomi griglia e geoide ---
        If NomeGeoide <> "Null" Then
            NomeGeoide = FolderSetter.GetDataFolder & "Geoids\" & NomeGeoide
        End If
        mParams.SistemaRiferimento.NomePaese = NomeSys

        mParams.SistemaRiferimento.Proiezione = SysDatum.ProjectionName
        mParams.SistemaRiferimento.Datum = SysDatum.DatumName
        mParams.SistemaRiferimento.Ellissoide = SysDatum.EllipsoidName

        mParams.SistemaRiferimento.NomeGeoide = NomeGeoide

        ' ----------------  definizione variabili sistema di riferimento

        ProiezioneR.NomeTrasformazione = SysDatum.TransformationName
        ProiezioneR.Meridiano = SysDatum.MeridianName
        ProiezioneR.NumeroProiezione = SysDatum.ProjectionNumber
        ProiezioneR.FattoreScala = SysDatum.Scale
        ProiezioneR.Est0 = SysDatum.FalseEast
        ProiezioneR.Nord0 = SysDatum.FalseNorth
        ProiezioneR.Long0 = SysDatum.CentralMeridian
        ProiezioneR.Lat0 = SysDatum.LatitudeOrigin
        ProiezioneR.Pnord = SysDatum.ParallelNorth
        ProiezioneR.Psud = SysDatum.ParallelSouth
        ProiezioneR.Az = SysDatum.Azimuth
        ProiezioneR.RectG = SysDatum.RectG
        ProiezioneR.MeridianoLong = SysDatum.MeridianOrigin

        DatumR.Fs = SysDatum.ScaleFactor
        DatumR.Tx = SysDatum.Tx
        DatumR.Ty = SysDatum.Ty
        DatumR.Tz = SysDatum.Tz
        DatumR.Rx = SysDatum.Rx
        DatumR.Ry = SysDatum.Ry
        DatumR.Rz = SysDatum.Rz
        DatumR.Epoca = SysDatum.Epoch
        DatumR.FsY = SysDatum.ScaleFactor_Year
        DatumR.TxY = SysDatum.Tx_Year
        DatumR.TyY = SysDatum.Ty_Year
        DatumR.TzY = SysDatum.Tz_Year
        DatumR.RxY = SysDatum.Rx_Year
        DatumR.RyY = SysDatum.Ry_Year
        DatumR.RzY = SysDatum.Rz_Year
        DatumR.AsseA = SysDatum.MajorAxis
        DatumR.Flat = SysDatum.Flat
        ProiezioneR.TipoMisura = SysDatum.MeasureType
        ProiezioneR.StatePlane = SysDatum.StatePlane

        ' aMeasureUnit starts at 1, so Est0 and Nord0 stay unchanged unless SelezionaUnitàMisura sets
        ' another unit factor.
        aMeasureUnit = 1
        SelezionaUnitàMisura(ProiezioneR.TipoMisura, aMeasureUnit)
        ' The false easting and northing are divided by the unit factor, so with a factor of 2 an
        ' Est0 of 1000 becomes 500.
        ProiezioneR.Est0 /= aMeasureUnit
        ProiezioneR.Nord0 /= aMeasureUnit

        ' The reader and connection may already be closed, so each close swallows its own error
        ' before the form is hidden.
        Try
            SQLdr.Close()
        Catch ex As Exception
        End Try
        Try
            SQLConn.Close()
        Catch ex As Exception
        End Try
        Me.Hide()
    End Sub


    ''' <summary>
    ''' Lists the projection/datum pairs of the chosen country: it finds the country's IDNAME in
    ''' Countries, reads the table of that name and selects the entry matching the current
    ''' projection and datum.
    ''' </summary>
    Private Sub ComboBoxCoumtry_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCoumtry.SelectedIndexChanged
        ' noCheck blocks this handler while code fills the lists, and it also keeps the handler
        ' from re-entering itself while it sets ComboBoxNomi below.
        If noCheck Then Exit Sub
        noCheck = True
        Cursor = Cursors.WaitCursor
        Dim NomeSistema As String
        NomeSistema = Trim(ComboBoxCoumtry.Text)
        If NomeSistema = "" Then
            noCheck = False
            Cursor = Cursors.Default
            Exit Sub
        End If
        NomeSys = NomeSistema
        ' The reader left open by LeggeDatumProiezioni or by an earlier run is closed before the
        ' command runs again.
        Try
            SQLdr.Close()
        Catch ex As Exception
        End Try
        Dim stringa As String
        stringa = "Select * FROM Countries ;"
        SQLcmd.CommandText = stringa
        SQLdr = SQLcmd.ExecuteReader()
        Dim ID As String
        Do
            Try
                SQLdr.Read()
                ID = SQLdr(SQLdr.GetOrdinal("ID"))
                If ID = "" Then Exit Do
                ' If no name matches, IDCountry keeps its previous value, and the previous
                ' country's table is read below.
                If CStr(SQLdr(SQLdr.GetOrdinal("NAME"))) = NomeSistema Then
                    IDCountry = SQLdr(SQLdr.GetOrdinal("IDNAME"))
                    Exit Do
                End If
            Catch ex As Exception
                Exit Do
            End Try
        Loop
        SQLdr.Close()

        ' The IDNAME value is used as a table name, bracket-quoted with any ] doubled so the name
        ' stays one identifier.
        stringa = "Select * FROM [" & Replace(IDCountry, "]", "]]") & "];"
        SQLcmd.CommandText = stringa
        SQLdr = SQLcmd.ExecuteReader()
        ComboBoxNomi.Items.Clear()
        ComboBoxNomi.Text = ""

        Dim ProjName As String
        Dim datumname As String
        Dim NomeCombo As String = NomeProiezione & " / " & NomeDatum
        Dim posEnd As Integer = 1
        ' This loop reads once before entering and again at the end of each row; it stops on an
        ' empty ID or on any exception.
        SQLdr.Read()
        Do
            Try
                ID = SQLdr(SQLdr.GetOrdinal("ID"))
                If ID = "" Then Exit Do
                If SQLdr(SQLdr.GetOrdinal("Cancel")) = 0 Then
                    ProjName = SQLdr(SQLdr.GetOrdinal("ProjectionName"))
                    datumname = SQLdr(SQLdr.GetOrdinal("DatumName"))
                    ' Rows with neither projection nor datum are listed by transformation name,
                    ' the others as Projection / Datum, the same form as NomeCombo.
                    If Trim(ProjName) = "" And Trim(datumname) = "" Then
                        ProjName = SQLdr(SQLdr.GetOrdinal("TransformationName"))
                    Else
                        ProjName = ProjName & " / " & datumname
                    End If
                    ComboBoxNomi.Items.Add(ProjName)
                    ' posEnd takes the 1-based index of the item just added, so Items(posEnd - 1)
                    ' is the matching entry. If nothing matches, posEnd stays 1 and the first
                    ' entry is shown.
                    If ProjName = NomeCombo Then posEnd = ComboBoxNomi.Items.Count
                End If
                SQLdr.Read()
            Catch ex As Exception
                Exit Do
            End Try
        Loop
        ComboBoxNomi.Text = ComboBoxNomi.Items(posEnd - 1)
        SQLdr.Close()

        ' The 1-based position of the entry shown is passed to ScrivetestiParametri, so the
        ' parameter fields match the entry in ComboBoxNomi.
        ScrivetestiParametri(posEnd)
        noCheck = False
        Cursor = Cursors.Default
    End Sub

End Class
