' Moves files in both directions between a PC folder and a connected Windows CE device, using RAPI
' calls such as CeFindAllFiles, RapiOpenFile, CeDeleteFile and CeRapiFreeBuffer alongside copy
' helpers. The caller sets TipoImportazione, CartellaLavoroAttuale and CartellaFoto before showing
' the form. Load then fills the PC list through LeggeFileComputer, restores or defaults the device
' folders, and fills the device list through GetFilesFromDevice. Afterwards a change in
' ComboBoxTipoFile, a confirmed folder choice or a copy to the device rereads both lists through
' FaiRicerca. The folder panel builds a tree from two parallel list boxes and the TreeNode array,
' which must stay index-aligned, and FormClosing writes the four device folders back to the
' settings.
Imports System.Runtime.InteropServices
Imports AppShared

Public Class frmConnetteUSB
    ''' <summary>
    ''' PC working folder. It must end with a directory separator, because LeggeFileComputer strips
    ''' it from every listed path and drops its last character for the folder box;
    ''' btnSelFileComp_Click appends the separator when the user picks a new folder.
    ''' </summary>
    Public CartellaLavoroAttuale As String
    ''' <summary>
    ''' PC destination for the photos named in a job's .pho file when a job is copied from the
    ''' device.
    ''' </summary>
    Public CartellaFoto As String
    Public CartellaDB As String
    ''' <summary>
    ''' Device folder for job files. It is loaded from My.Settings in Load, may be replaced in
    ''' btnConferma_Click, and is saved in FormClosing; FaiRicerca and Load search it for job-type
    ''' files.
    ''' </summary>
    Dim CartellaPerifericaLavori As String
    ''' <summary>
    ''' Device folder for raster, shape, drawing and text files. It follows the same load, confirm
    ''' and save cycle as CartellaPerifericaLavori.
    ''' </summary>
    Dim CartellaPerifericaMappe As String
    Dim CartellaPerifericaAltro As String
    Dim CartellaPerifericaPrincipale As String
    ''' <summary>
    ''' Import mode chosen by the caller. Load, FaiRicerca, both copy buttons and btnConferma_Click
    ''' branch on "geogis", "rw5", "raw", "r2wfg", "r2wsc" and "r2wam"; any other value leaves the
    ''' lists empty and the buttons without effect.
    ''' </summary>
    Public TipoImportazione As String
    ''' <summary>
    ''' Output for the caller: the local path of the last file copied to the PC while the combo
    ''' shows its first item.
    ''' </summary>
    Public FileLavoro As String
    ''' <summary>
    ''' While True, ComboBoxTipoFile_SelectedIndexChanged returns at once, so filling the combo
    ''' during Load does not run FaiRicerca before the device folders are set.
    ''' </summary>
    Dim NoClick As Boolean
    ''' <summary>
    ''' Node array kept parallel to ListBoxCartellePalmare: node i shows folder i of that list.
    ''' TreeViewAlbero_AfterSelect recovers a folder path by finding the selected node's index here
    ''' by reference.
    ''' </summary>
    Dim TreeNode() As System.Windows.Forms.TreeNode
    ''' <summary>
    ''' Runs in two phases. The first Select picks the PC filter and instruction text, and the
    ''' second sets the combo items, fixes the device folders and lists device files. NoClick spans
    ''' both phases.
    ''' </summary>
    Private Sub frmConnetteUSB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ApplicaMessaggi()
        PanelPeriferica.Visible = False
        PanelPeriferica.Location = New System.Drawing.Point(291, 17)
        ListBoxCartellePalmare.Visible = False
        ListBoxSottocartelle.Visible = False
        ListBoxCartellePalmare.Items.Clear()
        ListBoxSottocartelle.Items.Clear()
        TreeViewAlbero.Visible = False
        ' Set before the combo is cleared and refilled, because changing Items or Text can raise
        ' SelectedIndexChanged while the device folders are still unset.
        NoClick = True
        Dim Estensione As String = ""
        Dim c As Integer
        ' Case Else leaves Estensione empty, and LeggeFileComputer has no case for an empty
        ' filter, so the PC list stays empty for an unknown TipoImportazione.
        Select Case TipoImportazione
            Case "geogis"
                Estensione = "*.gps"
                lbl_istruz.Text = MsgLoader.GetMsg(15400)
            Case "rw5", "raw"
                Estensione = "*.*"
                lbl_istruz.Text = MsgLoader.GetMsg(15424)
            Case "r2wfg", "r2wsc", "r2wam"
                Estensione = "*.*"
                lbl_istruz.Text = MsgLoader.GetMsg(15425)
            Case Else
        End Select
        ' The PC list is read with the filter from the first Select, without a leading backslash,
        ' before the device folders are known.
        LeggeFileComputer(CartellaLavoroAttuale, Estensione)
        CartellaPerifericaPrincipale = My.Settings.CartellaPerifericaPrincipalale
        CartellaPerifericaLavori = My.Settings.CartellaPerifericaLavori
        CartellaPerifericaMappe = My.Settings.CartellaPerifericaMappe
        CartellaPerifericaAltro = My.Settings.CartellaPerifericaAltro
        ' Each case resets the combo, applies the reset rule to the four saved folders, and lists
        ' the jobs folder with a pattern whose extension matches Estensione. The PC side keeps the
        ' wider filter chosen earlier; for example r2wfg shows every PC file but only .raw device
        ' files.
        Select Case TipoImportazione
            Case "geogis"
                ComboBoxTipoFile.Items.Clear()
                ComboBoxTipoFile.Items.Add(MsgLoader.GetMsg(15413))
                ComboBoxTipoFile.Items.Add(MsgLoader.GetMsg(15426))
                ComboBoxTipoFile.Items.Add(MsgLoader.GetMsg(15427))
                ComboBoxTipoFile.Items.Add(MsgLoader.GetMsg(15428))
                ComboBoxTipoFile.Items.Add(MsgLoader.GetMsg(15414))
                ' Selecting the first item by text makes it the current type, which FaiRicerca and
                ' the copy buttons compare against the same message string.
                ComboBoxTipoFile.Text = MsgLoader.GetMsg(15413)
                ' The defaults are restored when any saved folder is empty, or when the main
                ' folder lacks this product's name. Switching TipoImportazione therefore discards
                ' folders saved for another type. The r2wam branch below has no name check.
                If CartellaPerifericaPrincipale = "" Or CartellaPerifericaLavori = "" Or CartellaPerifericaMappe = "" Or CartellaPerifericaAltro = "" Or InStr(CartellaPerifericaPrincipale, "GeoGis") = 0 Then
                    CartellaPerifericaPrincipale = "Program Files\GeoGis"
                    CartellaPerifericaLavori = "Program Files\GeoGis\Jobs"
                    CartellaPerifericaMappe = "Program Files\GeoGis\Maps"
                    CartellaPerifericaAltro = "Program Files\GeoGis\Maps"
                End If
                ' GetFilesFromDevice selects its filter by this backslash-prefixed form, while the
                ' search pattern itself is passed as the first argument.
                Estensione = "\*.gps"
                ' The returned array is not kept; c receives the raw entry count and True clears
                ' the device list before it is filled.
                GetFilesFromDevice(CartellaPerifericaLavori & "\*.gps", Estensione, c, True)
                txt_cartellaperiferica.Text = CartellaPerifericaLavori
            Case "rw5", "raw"
                ComboBoxTipoFile.Items.Clear()
                ComboBoxTipoFile.Items.Add(MsgLoader.GetMsg(15413))
                ComboBoxTipoFile.Text = MsgLoader.GetMsg(15413)
                If CartellaPerifericaPrincipale = "" Or CartellaPerifericaLavori = "" Or CartellaPerifericaMappe = "" Or CartellaPerifericaAltro = "" Or InStr(CartellaPerifericaPrincipale, "SurvCE") = 0 Then
                    CartellaPerifericaPrincipale = "Program Files\SurvCE"
                    CartellaPerifericaLavori = "Program Files\SurvCE\Data"
                    ' Only the main and jobs folders differ between the modes; the maps and other
                    ' folders get the same defaults in every case.
                    CartellaPerifericaMappe = "Program Files\GeoGis\Maps"
                    CartellaPerifericaAltro = "Program Files\GeoGis\Maps"
                End If
                Estensione = "\*.*"
                ' With "\*.*" every entry that is not a folder is listed, whatever its extension.
                GetFilesFromDevice(CartellaPerifericaLavori & "\*.*", Estensione, c, True)
                txt_cartellaperiferica.Text = CartellaPerifericaLavori
            Case "r2wfg"
                ComboBoxTipoFile.Items.Clear()
                ComboBoxTipoFile.Items.Add(MsgLoader.GetMsg(15413))
                ComboBoxTipoFile.Text = MsgLoader.GetMsg(15413)
                If CartellaPerifericaPrincipale = "" Or CartellaPerifericaLavori = "" Or CartellaPerifericaMappe = "" Or CartellaPerifericaAltro = "" Or InStr(CartellaPerifericaPrincipale, "FieldGenius") = 0 Then
                    CartellaPerifericaPrincipale = "Storage Card\FieldGenius"
                    CartellaPerifericaLavori = "Storage Card\FieldGenius\FG Projects"
                    CartellaPerifericaMappe = "Program Files\GeoGis\Maps"
                    CartellaPerifericaAltro = "Program Files\GeoGis\Maps"
                End If
                ' Example: with the jobs folder defaulted, the search pattern becomes "Storage
                ' Card\FieldGenius\FG Projects\*.raw".
                Estensione = "\*.raw"
                GetFilesFromDevice(CartellaPerifericaLavori & "\*.raw", Estensione, c, True)
                txt_cartellaperiferica.Text = CartellaPerifericaLavori
            Case "r2wsc"
                ComboBoxTipoFile.Items.Clear()
                ComboBoxTipoFile.Items.Add(MsgLoader.GetMsg(15413))
                ComboBoxTipoFile.Text = MsgLoader.GetMsg(15413)
                If CartellaPerifericaPrincipale = "" Or CartellaPerifericaLavori = "" Or CartellaPerifericaMappe = "" Or CartellaPerifericaAltro = "" Or InStr(CartellaPerifericaPrincipale, "SurvCE") = 0 Then
                    CartellaPerifericaPrincipale = "Storage Card\SurvCE"
                    CartellaPerifericaLavori = "Storage Card\SurvCE\Data"
                    CartellaPerifericaMappe = "Program Files\GeoGis\Maps"
                    CartellaPerifericaAltro = "Program Files\GeoGis\Maps"
                End If
                Estensione = "\*.rw5"
                GetFilesFromDevice(CartellaPerifericaLavori & "\*.rw5", Estensione, c, True)
                txt_cartellaperiferica.Text = CartellaPerifericaLavori
            Case "r2wam"
                ComboBoxTipoFile.Items.Clear()
                ComboBoxTipoFile.Items.Add(MsgLoader.GetMsg(15413))
                ComboBoxTipoFile.Text = MsgLoader.GetMsg(15413)
                ' Here only an empty saved folder triggers the defaults, so any non-empty folders
                ' saved earlier are reused as they are.
                If CartellaPerifericaPrincipale = "" Or CartellaPerifericaLavori = "" Or CartellaPerifericaMappe = "" Or CartellaPerifericaAltro = "" Then
                    CartellaPerifericaPrincipale = "Storage Card"
                    CartellaPerifericaLavori = "Storage Card"
                    CartellaPerifericaMappe = "Program Files\GeoGis\Maps"
                    CartellaPerifericaAltro = "Program Files\GeoGis\Maps"
                End If
                Estensione = "\*.csv"
                GetFilesFromDevice(CartellaPerifericaLavori & "\*.csv", Estensione, c, True)
                txt_cartellaperiferica.Text = CartellaPerifericaLavori
        End Select
        ' From here on, combo changes made by the user rerun FaiRicerca.
        NoClick = False
    End Sub
    ''' <summary>
    ''' Fills ListBoxFileComputer with the files of Cartella that match Estensione, each shown
    ''' relative to CartellaLavoroAttuale, and puts Cartella without its last character in the
    ''' folder box. Any exception, such as a missing folder, is swallowed, leaving the list cleared
    ''' and the folder box unchanged.
    ''' </summary>
    Public Sub LeggeFileComputer(ByVal Cartella As String, ByVal Estensione As String)
        Dim ElencoFile As String()
        Dim c As Integer
        Dim FilePC As String
        Dim SubCartella As String
        ' Accepts both "\*.gps" from FaiRicerca and "*.gps" from Load; for example "\*.bmp"
        ' becomes "*.bmp" before the Select.
        Estensione = Replace(Estensione, "\", "")
        ElencoFile = Nothing
        ListBoxFileComputer.Items.Clear()
        ' A filter with no case, including the empty string, leaves the list empty after the Clear
        ' above.
        Select Case Estensione
            Case "*.gps"
                Try
                    ElencoFile = System.IO.Directory.GetFiles(Cartella, Estensione)
                    For c = 1 To ElencoFile.Length
                        ' Replace removes the folder prefix without regard to case. Example: with
                        ' CartellaLavoroAttuale "C:\Work\", "C:\Work\a.gps" is listed as "a.gps";
                        ' if Cartella is not inside CartellaLavoroAttuale, the full path is
                        ' listed.
                        SubCartella = Replace(ElencoFile(c - 1), CartellaLavoroAttuale, "", Compare:=CompareMethod.Text)
                        ListBoxFileComputer.Items.Add(SubCartella)
                    Next
                    ' Mid keeps all but the last character, so "C:\Work\" shows as "C:\Work"; the
                    ' copy buttons rebuild file paths from this box with Path.Combine.
                    txt_cartellacomputer.Text = Mid(Cartella, 1, Len(Cartella) - 1)
                Catch ex As Exception
                End Try
            Case "*.dxf"
                Try
                    ElencoFile = System.IO.Directory.GetFiles(Cartella, Estensione)
                    For c = 1 To ElencoFile.Length
                        SubCartella = Replace(ElencoFile(c - 1), CartellaLavoroAttuale, "", Compare:=CompareMethod.Text)
                        ListBoxFileComputer.Items.Add(SubCartella)
                    Next
                    txt_cartellacomputer.Text = Mid(Cartella, 1, Len(Cartella) - 1)
                Catch ex As Exception
                End Try
            Case "*.shp"
                Try
                    ElencoFile = System.IO.Directory.GetFiles(Cartella, Estensione)
                    For c = 1 To ElencoFile.Length
                        SubCartella = Replace(ElencoFile(c - 1), CartellaLavoroAttuale, "", Compare:=CompareMethod.Text)
                        ListBoxFileComputer.Items.Add(SubCartella)
                    Next
                    txt_cartellacomputer.Text = Mid(Cartella, 1, Len(Cartella) - 1)
                Catch ex As Exception
                End Try
            Case "*.rw5", "*.raw", "*.csv"
                Try
                    ElencoFile = System.IO.Directory.GetFiles(Cartella, Estensione)
                    For c = 1 To ElencoFile.Length
                        SubCartella = Replace(ElencoFile(c - 1), CartellaLavoroAttuale, "", Compare:=CompareMethod.Text)
                        ListBoxFileComputer.Items.Add(SubCartella)
                    Next
                    txt_cartellacomputer.Text = Mid(Cartella, 1, Len(Cartella) - 1)
                Catch ex As Exception
                End Try
            Case "*.*"
                Try
                    ElencoFile = System.IO.Directory.GetFiles(Cartella, Estensione)
                    For c = 1 To ElencoFile.Length
                        SubCartella = Replace(ElencoFile(c - 1), CartellaLavoroAttuale, "", Compare:=CompareMethod.Text)
                        ListBoxFileComputer.Items.Add(SubCartella)
                    Next
                    txt_cartellacomputer.Text = Mid(Cartella, 1, Len(Cartella) - 1)
                Catch ex As Exception
                End Try
            ' The "*.bmp" filter stands for the whole raster group: every file is read and then
            ' filtered by name.
            Case "*.bmp"
                Try
                    ElencoFile = System.IO.Directory.GetFiles(Cartella, "*.*")
                    For c = 1 To ElencoFile.Length
                        FilePC = Replace(ElencoFile(c - 1), CartellaLavoroAttuale, "", Compare:=CompareMethod.Text)
                        Dim Estensioni As String
                        Estensioni = FilePC.ToLower
                        ' Each Replace tests whether the lower-case name contains one of the image
                        ' extensions; the first one that changes the name stops the chain, and any
                        ' change means the file is listed.
                        Estensioni = Replace(FilePC.ToLower, ".bmp", "")
                        If Estensioni = FilePC.ToLower Then Estensioni = Replace(FilePC.ToLower, ".gif", "")
                        If Estensioni = FilePC.ToLower Then Estensioni = Replace(FilePC.ToLower, ".jpg", "")
                        If Estensioni = FilePC.ToLower Then Estensioni = Replace(FilePC.ToLower, ".png", "")
                        If Estensioni = FilePC.ToLower Then Estensioni = Replace(FilePC.ToLower, ".exif", "")
                        If Estensioni = FilePC.ToLower Then Estensioni = Replace(FilePC.ToLower, ".tif", "")
                        If Estensioni <> FilePC.ToLower Then
                            ListBoxFileComputer.Items.Add(FilePC)
                        End If
                    Next
                    txt_cartellacomputer.Text = Mid(Cartella, 1, Len(Cartella) - 1)
                Catch ex As Exception
                End Try
            ' The "*.txt" filter stands for the text group: a file is listed when its lower-case
            ' name contains ".txt" or ".csv".
            Case "*.txt"
                Try
                    ElencoFile = System.IO.Directory.GetFiles(Cartella, "*.*")
                    For c = 1 To ElencoFile.Length
                        FilePC = Replace(ElencoFile(c - 1), CartellaLavoroAttuale, "", Compare:=CompareMethod.Text)
                        Dim Estensioni As String
                        Estensioni = FilePC.ToLower
                        Estensioni = Replace(FilePC.ToLower, ".txt", "")
                        If Estensioni = FilePC.ToLower Then Estensioni = Replace(FilePC.ToLower, ".csv", "")
                        If Estensioni <> FilePC.ToLower Then
                            ListBoxFileComputer.Items.Add(FilePC)
                        End If
                    Next
                    txt_cartellacomputer.Text = Mid(Cartella, 1, Len(Cartella) - 1)
                Catch ex As Exception
                End Try
        End Select
    End Sub
    ''' <summary>
    ''' Lists the device entries matching the pattern cDirectory, skipping folders, into
    ''' ListBoxFilePeriferica and returns their names. Estensione picks one of three name filters;
    ''' totalfiles returns the raw entry count, folders included; cance True clears the list first.
    ''' An Estensione with no case returns an empty array without a device call.
    ''' </summary>
    Private Function GetFilesFromDevice(ByVal cDirectory As String, ByVal Estensione As String, ByRef totalfiles As Integer, ByVal cance As Boolean) As String()
        Dim AL As New ArrayList
        ' CeFindAllFiles sets p to a device-allocated array of CE_FIND_DATA records that must be
        ' released with CeRapiFreeBuffer, which every branch below does, the zero-count exits
        ' included.
        Dim p As IntPtr = IntPtr.Zero ' /* Pointer to the beginning of the data (array of structures) */
        If cance = True Then
            ListBoxFilePeriferica.Items.Clear()
        End If
        totalfiles = 0
        Select Case Estensione
            Case "\*.gps", "\*.dxf", "\*.shp", "\*.rw5", "\*.raw", "\*.csv", "\*.*"
                ' FAF_ATTRIBUTES Or FAF_NAME asks only for the attributes and the name of each
                ' entry, the two fields read below.
                CeFindAllFiles(cDirectory, FAF_ATTRIBUTES Or FAF_NAME, totalfiles, p)
                If totalfiles = 0 Then
                    CeRapiFreeBuffer(p)
                    GetFilesFromDevice = New String() {}
                    Exit Function
                End If
                Dim NumFile As Integer = totalfiles
                Dim Puntatore As IntPtr = p
                ' 16 is the directory attribute bit; entries with it set are folders and are
                ' skipped here.
                Dim AttrCartella As Integer = 16
                Me.Cursor = Cursors.WaitCursor
                ' Walks the array one record at a time: PtrToStructure copies record k into a
                ' managed structure, and the pointer then advances by the structure size.
                While NumFile > 0
                    Dim ff As CE_FIND_DATA
                    ff = CType(Marshal.PtrToStructure(Puntatore, GetType(CE_FIND_DATA)), CE_FIND_DATA)
                    Dim nomefile As String = ff.cFileName
                    If (ff.dwFileAttributes And AttrCartella) <> AttrCartella Then
                        AL.Add(nomefile)
                        ListBoxFilePeriferica.Items.Add(nomefile)
                    End If
                    ' ToInt64 keeps the address arithmetic in 64 bits. Example: with a record size
                    ' of S, the third record is read at p + 2*S.
                    Puntatore = New IntPtr(Puntatore.ToInt64 + Marshal.SizeOf(ff))
                    NumFile = NumFile - 1
                End While
                ' The buffer is released only after the loop, once every name has been copied into
                ' managed strings.
                CeRapiFreeBuffer(p)
                Me.Cursor = Cursors.Default
            ' Raster filter on the device side, with the same containment test and six extensions
            ' that LeggeFileComputer uses for the PC side.
            Case "\*.bmp"
                CeFindAllFiles(cDirectory, FAF_ATTRIBUTES Or FAF_NAME, totalfiles, p)
                If totalfiles = 0 Then
                    CeRapiFreeBuffer(p)
                    GetFilesFromDevice = New String() {}
                    Exit Function
                End If
                Dim NumFile As Integer = totalfiles
                Dim Puntatore As IntPtr = p
                Dim AttrCartella As Integer = 16
                Me.Cursor = Cursors.WaitCursor
                While NumFile > 0
                    Dim ff As CE_FIND_DATA
                    ff = CType(Marshal.PtrToStructure(Puntatore, GetType(CE_FIND_DATA)), CE_FIND_DATA)
                    Dim nomefile As String = ff.cFileName
                    If (ff.dwFileAttributes And AttrCartella) <> AttrCartella Then
                        Dim Estensioni As String
                        Estensioni = nomefile.ToLower
                        Estensioni = Replace(nomefile.ToLower, ".bmp", "")
                        If Estensioni = nomefile.ToLower Then Estensioni = Replace(nomefile.ToLower, ".gif", "")
                        If Estensioni = nomefile.ToLower Then Estensioni = Replace(nomefile.ToLower, ".jpg", "")
                        If Estensioni = nomefile.ToLower Then Estensioni = Replace(nomefile.ToLower, ".png", "")
                        If Estensioni = nomefile.ToLower Then Estensioni = Replace(nomefile.ToLower, ".exif", "")
                        If Estensioni = nomefile.ToLower Then Estensioni = Replace(nomefile.ToLower, ".tif", "")
                        If Estensioni <> nomefile.ToLower Then
                            AL.Add(nomefile)
                            ListBoxFilePeriferica.Items.Add(nomefile)
                        End If
                    End If
                    Puntatore = New IntPtr(Puntatore.ToInt64 + Marshal.SizeOf(ff))
                    NumFile = NumFile - 1
                End While
                CeRapiFreeBuffer(p)
                Me.Cursor = Cursors.Default
            ' Text filter: names containing ".txt" or ".csv" are kept.
            Case "\*.txt"
                CeFindAllFiles(cDirectory, FAF_ATTRIBUTES Or FAF_NAME, totalfiles, p)
                If totalfiles = 0 Then
                    CeRapiFreeBuffer(p)
                    GetFilesFromDevice = New String() {}
                    Exit Function
                End If
                Dim NumFile As Integer = totalfiles
                Dim Puntatore As IntPtr = p
                Dim AttrCartella As Integer = 16
                Me.Cursor = Cursors.WaitCursor
                While NumFile > 0
                    Dim ff As CE_FIND_DATA
                    ff = CType(Marshal.PtrToStructure(Puntatore, GetType(CE_FIND_DATA)), CE_FIND_DATA)
                    Dim nomefile As String = ff.cFileName
                    If (ff.dwFileAttributes And AttrCartella) <> AttrCartella Then
                        Dim Estensioni As String
                        Estensioni = nomefile.ToLower
                        Estensioni = Replace(nomefile.ToLower, ".txt", "")
                        If Estensioni = nomefile.ToLower Then Estensioni = Replace(nomefile.ToLower, ".csv", "")
                        If Estensioni <> nomefile.ToLower Then
                            AL.Add(nomefile)
                            ListBoxFilePeriferica.Items.Add(nomefile)
                        End If
                    End If
                    Puntatore = New IntPtr(Puntatore.ToInt64 + Marshal.SizeOf(ff))
                    NumFile = NumFile - 1
                End While
                CeRapiFreeBuffer(p)
                Me.Cursor = Cursors.Default
        End Select
        ' Converts the collected names into a String array; the callers in this form use only the
        ' list box and the count.
        GetFilesFromDevice = DirectCast(AL.ToArray(GetType(String)), [String]())
    End Function
    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        ' Hide does not raise FormClosing, so the device folders are saved only when the form is
        ' actually closed.
        Me.Hide()
    End Sub
    Private Sub frmConnetteUSB_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        'VISUALIZZA ICONA ,COLORA LABEL
        Dim br As New System.Drawing.SolidBrush(Color.White)
        ' Paints a white band 60 pixels high across the top and gives the instruction label the
        ' same colour, so it blends into the band; the USB icon is drawn at 10,4 in 32 by 32.
        e.Graphics.FillRectangle(br, 0, 0, Me.ClientRectangle.Width, 60)
        lbl_istruz.BackColor = br.Color
        e.Graphics.DrawImage(My.Resources.USB32, 10, 4, 32, 32)
        br.Dispose()
    End Sub
    ''' <summary>
    ''' Copies the selected device file to the PC folder shown in the form, together with companions
    ''' that depend on the mode and the file type. It then refreshes the PC list and may record the
    ''' local path in FileLavoro.
    ''' </summary>
    Private Sub btn_copia_a_computer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_copia_a_computer.Click
        Dim err As Boolean = False
        ' An empty list and a missing selection give the same warning.
        If ListBoxFilePeriferica.Items.Count = 0 Then
            err = True
        End If
        Dim c As Integer = ListBoxFilePeriferica.SelectedIndex
        If c = -1 Then
            err = True
        End If
        If err = True Then
            MessageBox.Show(MsgLoader.GetMsg(15415), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim nomefile As String = CType(ListBoxFilePeriferica.Items(c), String)
        ' txt_cartellacomputer holds the folder without its trailing separator.
        Dim FileLocale As String = IO.Path.Combine(txt_cartellacomputer.Text, nomefile)
        If System.IO.File.Exists(FileLocale) Then
            ' Answering No cancels the whole copy; a failed delete is ignored and the copy is
            ' attempted anyway.
            If MessageBox.Show(FileLocale & MsgLoader.GetMsg(15416), MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
            Try
                System.IO.File.Delete(FileLocale)
            Catch ex As Exception
            End Try
        End If
        ' The device path is the folder box joined to the listed name by a backslash.
        Dim FilePalm As String = txt_cartellaperiferica.Text & "\" & nomefile
        Dim EsteVis As String = ""
        Me.Cursor = Cursors.WaitCursor
        Dim fp As Long
        Dim NomeFile2 As String = ""
        ' A TipoImportazione with no Case here (such as "raw") copies nothing, and EsteVis stays
        ' empty, so the LeggeFileComputer refresh at the end leaves the PC list empty.
        Select Case TipoImportazione
            ' For a job file, the .gps is copied first, then its .pho file, which lists one photo
            ' name per line. Each named photo is looked up in "\My Documents\My Pictures\" on the
            ' device and copied into CartellaFoto.
            Case "geogis"
                Select Case ComboBoxTipoFile.Text
                    Case MsgLoader.GetMsg(15413)
                        RAPICopyCEFileToPC(FilePalm, FileLocale)
                        Dim FileLocaleP As String
                        ' Example: "C:\Work\job1.gps" becomes "C:\Work\job1.pho". The same swap on
                        ' the device path finds the device .pho file.
                        FileLocaleP = Replace(FileLocale, ".gps", ".pho")
                        Try
                            Dim FilePalmP As String
                            FilePalmP = Replace(FilePalm, ".gps", ".pho")
                            If System.IO.File.Exists(FileLocaleP) Then
                                System.IO.File.Delete(FileLocaleP)
                            End If
                            RAPICopyCEFileToPC(FilePalmP, FileLocaleP)
                            EsteVis = "\*.gps"
                        Catch ex As Exception
                        End Try
                        ' Without a local .pho file there are no photos to fetch, so the case ends
                        ' after the job copy.
                        If System.IO.File.Exists(FileLocaleP) = False Then Exit Select
                        ' The .pho file is read with the system default code page.
                        Dim sr1 As New System.IO.StreamReader(FileLocaleP, System.Text.Encoding.Default)
                        Do While sr1.EndOfStream = False
                            Dim sfoto As String
                            Dim RiFil As String
                            sfoto = sr1.ReadLine
                            NomeFile2 = sfoto
                            sfoto = "\My Documents\My Pictures\" & sfoto
                            ' RapiOpenFile serves only to test existence: a valid handle is closed
                            ' at once and the photo is then copied.
                            fp = RapiOpenFile(sfoto, 1, False, FILE_ATTRIBUTE_NORMAL)
                            If fp <> INVALID_HANDLE_VALUE Then
                                Dim X As Long = CeCloseHandle(fp)
                                RiFil = IO.Path.Combine(CartellaFoto, NomeFile2)
                                Dim Vai As Boolean = True
                                ' Each existing photo gets its own prompt; answering No skips only
                                ' that photo, and the loop goes on with the next line.
                                If System.IO.File.Exists(RiFil) Then
                                    If MessageBox.Show(RiFil & MsgLoader.GetMsg(15416), MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                        Try
                                            System.IO.File.Delete(RiFil)
                                        Catch ex As Exception
                                        End Try
                                    Else
                                        Vai = False
                                    End If
                                End If
                                If Vai = True Then
                                    RAPICopyCEFileToPC(sfoto, RiFil)
                                End If
                            End If
                        Loop
                        sr1.Close()
                    ' Copies the image, then looks for its world file on the device and stores it
                    ' locally with the .tfw extension.
                    Case "Raster"
                        RAPICopyCEFileToPC(FilePalm, FileLocale)
                        Dim FilePalmP As String = FilePalm
                        Dim FileComputerTfw As String = FileLocale
                        ' The checks go by the lower-case extension. Example: "map.jpg" looks for
                        ' "map.jgw" on the device and saves it as "map.tfw"; "map.bmp" looks for
                        ' "map.tfw".
                        If FilePalm.ToLower.EndsWith(".bmp") = True Then
                            FilePalmP = Replace(FilePalm, ".bmp", ".tfw")
                            If FilePalmP = FilePalm Then
                                FilePalmP = Replace(FilePalm, ".bmp", ".bpw")
                                FileComputerTfw = Replace(FileLocale, ".bmp", ".tfw")
                            Else
                                FileComputerTfw = Replace(FileLocale, ".bmp", ".tfw")
                            End If
                        End If
                        If FilePalm.ToLower.EndsWith(".tif") = True Then
                            FilePalmP = Replace(FilePalm, ".tif", ".tfw")
                            FileComputerTfw = Replace(FileLocale, ".tif", ".tfw")
                        End If
                        If FilePalm.ToLower.EndsWith(".jpg") = True Then
                            FilePalmP = Replace(FilePalm, ".jpg", ".jgw")
                            If FilePalmP = FilePalm Then
                                FilePalmP = Replace(FilePalm, ".jpg", ".tfw")
                                FileComputerTfw = Replace(FileLocale, ".jpg", ".tfw")
                            Else
                                FileComputerTfw = Replace(FileLocale, ".jpg", ".tfw")
                            End If
                        End If
                        If FilePalm.ToLower.EndsWith(".gif") = True Then
                            FilePalmP = Replace(FilePalm, ".gif", ".gfw")
                            If FilePalmP = FilePalm Then
                                FilePalmP = Replace(FilePalm, ".gif", ".tfw")
                                FileComputerTfw = Replace(FileLocale, ".gif", ".tfw")
                            Else
                                FileComputerTfw = Replace(FileLocale, ".gif", ".tfw")
                            End If
                        End If
                        ' The world-file step runs only when one of the mappings above changed the
                        ' device name, and only when that file opens on the device.
                        If FilePalmP <> FilePalm Then
                            fp = RapiOpenFile(FilePalmP, 1, False, FILE_ATTRIBUTE_NORMAL)
                            If fp <> INVALID_HANDLE_VALUE Then
                                Dim X As Long = CeCloseHandle(fp)
                                If System.IO.File.Exists(FileComputerTfw) = True Then
                                    Try
                                        System.IO.File.Delete(FileComputerTfw)
                                    Catch ex As Exception
                                    End Try
                                End If
                                RAPICopyCEFileToPC(FilePalmP, FileComputerTfw)
                            End If
                        End If
                        EsteVis = "\*.bmp"
                    ' The .shx and .dbf companions take the paths with only the extension swapped.
                    ' A missing companion on the device is skipped.
                    Case "shp"
                        RAPICopyCEFileToPC(FilePalm, FileLocale)
                        'copia file
                        Try
                            Dim FilePalmP As String
                            Dim FileLocaleP As String
                            FilePalmP = IO.Path.ChangeExtension(FilePalm, ".shx")
                            FileLocaleP = IO.Path.ChangeExtension(FileLocale, ".shx")
                            fp = RapiOpenFile(FilePalmP, 1, False, FILE_ATTRIBUTE_NORMAL)
                            If fp <> INVALID_HANDLE_VALUE Then
                                Dim X As Long = CeCloseHandle(fp)
                                If System.IO.File.Exists(FileLocaleP) = True Then
                                    Try
                                        System.IO.File.Delete(FileLocaleP)
                                    Catch ex As Exception
                                    End Try
                                End If
                                RAPICopyCEFileToPC(FilePalmP, FileLocaleP)
                            End If
                        Catch ex As Exception
                        End Try
                        Try
                            Dim FilePalmP As String
                            Dim FileLocaleP As String
                            FilePalmP = IO.Path.ChangeExtension(FilePalm, ".dbf")
                            FileLocaleP = IO.Path.ChangeExtension(FileLocale, ".dbf")
                            fp = RapiOpenFile(FilePalmP, 1, False, FILE_ATTRIBUTE_NORMAL)
                            If fp <> INVALID_HANDLE_VALUE Then
                                Dim X As Long = CeCloseHandle(fp)
                                If System.IO.File.Exists(FileLocaleP) = True Then
                                    Try
                                        System.IO.File.Delete(FileLocaleP)
                                    Catch ex As Exception
                                    End Try
                                End If
                                RAPICopyCEFileToPC(FilePalmP, FileLocaleP)
                            End If
                        Catch ex As Exception
                        End Try
                        EsteVis = "\*.shp"
                    ' Drawings have no companion files; only the selected file is copied.
                    Case "dxf"
                        RAPICopyCEFileToPC(FilePalm, FileLocale)
                        EsteVis = "\*.dxf"
                    ' The text type is matched by its message string, the same one FaiRicerca uses
                    ' for the text filter.
                    Case MsgLoader.GetMsg(15414)
                        RAPICopyCEFileToPC(FilePalm, FileLocale)
                        EsteVis = "\*.txt"
                End Select
            ' The .crd companion is optional. The Exit Select in this case skips it after the .rw5
            ' has already been copied.
            Case "rw5"
                RAPICopyCEFileToPC(FilePalm, FileLocale)
                EsteVis = "\*.rw5"
                Dim FilePalmP As String
                Dim FileLocaleP As String
                FilePalmP = IO.Path.ChangeExtension(FilePalm, ".crd")
                FileLocaleP = IO.Path.ChangeExtension(FileLocale, ".crd")
                fp = RapiOpenFile(FilePalmP, 1, False, FILE_ATTRIBUTE_NORMAL)
                If fp = INVALID_HANDLE_VALUE Then Exit Select
                Dim X As Long = CeCloseHandle(fp)
                If System.IO.File.Exists(FileLocaleP) = True Then
                    Try
                        System.IO.File.Delete(FileLocaleP)
                    Catch ex As Exception
                    End Try
                End If
                RAPICopyCEFileToPC(FilePalmP, FileLocaleP)
            Case "r2wfg"
                EsteVis = "\*.raw"
                RAPICopyCEFileToPC(FilePalm, FileLocale)
            Case "r2wsc"
                EsteVis = "\*.rw5"
                RAPICopyCEFileToPC(FilePalm, FileLocale)
            Case "r2wam"
                EsteVis = "\*.csv"
                RAPICopyCEFileToPC(FilePalm, FileLocale)
        End Select
        ' The PC list is reread from CartellaLavoroAttuale, which always carries the trailing separator
        ' that LeggeFileComputer needs.
        LeggeFileComputer(CartellaLavoroAttuale, EsteVis)
        ' FileLavoro is set only for the job type, since the other combo items are map or text
        ' files. A mode with no case below, such as "raw", leaves it unchanged.
        If ComboBoxTipoFile.Text = MsgLoader.GetMsg(15413) Then
            Select Case TipoImportazione
                Case "geogis"
                    FileLavoro = FileLocale
                Case "rw5"
                    FileLavoro = FileLocale
                Case "r2wfg", "r2wsc", "r2wam"
                    FileLavoro = FileLocale
            End Select
        End If
        Me.Cursor = Cursors.Default
        ' The completion message follows every path that reaches this point; the results of the
        ' copy helpers are not checked.
        MessageBox.Show(MsgLoader.GetMsg(15417), MsgLoader.GetMsg(15418), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
    End Sub
    Private Sub frmConnetteUSB_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The folders as last confirmed or defaulted are stored, so the next Load reuses them
        ' unless the reset rule for the mode discards them.
        My.Settings.CartellaPerifericaPrincipalale = CartellaPerifericaPrincipale
        My.Settings.CartellaPerifericaLavori = CartellaPerifericaLavori
        My.Settings.CartellaPerifericaMappe = CartellaPerifericaMappe
        My.Settings.CartellaPerifericaAltro = CartellaPerifericaAltro
        My.Settings.Save()

    End Sub
    ''' <summary>
    ''' Rereads both lists for the current file type. Raster and text search the device with "*.*"
    ''' and are filtered by Estensione. Other types return without rereading either list.
    ''' </summary>
    Sub FaiRicerca()
        Dim Estensione As String = ""
        Dim FileCercato As String = ""
        Dim c As Integer
        Select Case TipoImportazione
            Case "geogis"
                ' The combo text chooses the device folder (jobs or maps), the device pattern, and
                ' the filter shared by both lists.
                Select Case ComboBoxTipoFile.Text
                    Case MsgLoader.GetMsg(15413)
                        Estensione = "\*.gps"
                        FileCercato = CartellaPerifericaLavori & Estensione
                        txt_cartellaperiferica.Text = CartellaPerifericaLavori
                        LeggeFileComputer(CartellaLavoroAttuale, Estensione)
                    Case "Raster"
                        Estensione = "\*.bmp"
                        ' Raster files are searched with "*.*" and filtered afterwards in
                        ' GetFilesFromDevice, because the raster group spans several extensions.
                        FileCercato = CartellaPerifericaMappe & "\*.*"
                        txt_cartellaperiferica.Text = CartellaPerifericaMappe
                        LeggeFileComputer(CartellaLavoroAttuale, Estensione)
                    Case "shp"
                        Estensione = "\*.shp"
                        FileCercato = CartellaPerifericaMappe & Estensione
                        txt_cartellaperiferica.Text = CartellaPerifericaMappe
                        LeggeFileComputer(CartellaLavoroAttuale, Estensione)
                    Case "dxf"
                        Estensione = "\*.dxf"
                        FileCercato = CartellaPerifericaMappe & Estensione
                        txt_cartellaperiferica.Text = CartellaPerifericaMappe
                        LeggeFileComputer(CartellaLavoroAttuale, Estensione)
                    Case MsgLoader.GetMsg(15414)
                        Estensione = "\*.txt"
                        FileCercato = CartellaPerifericaMappe & "\*.*"
                        txt_cartellaperiferica.Text = CartellaPerifericaMappe
                        LeggeFileComputer(CartellaLavoroAttuale, Estensione)
                End Select
                ' When no combo case matched, FileCercato and Estensione are both empty, so
                ' GetFilesFromDevice only clears the device list.
                GetFilesFromDevice(FileCercato, Estensione, c, True)
            Case "rw5", "r2wfg", "r2wsc", "r2wam"
                Estensione = "\*.rw5"
                ' Example: for "r2wfg" the device pattern becomes the jobs folder followed by
                ' "\*.raw", and the PC list uses the same filter.
                If TipoImportazione = "r2wfg" Then Estensione = "\*.raw"
                If TipoImportazione = "r2wam" Then Estensione = "\*.csv"
                FileCercato = CartellaPerifericaLavori & Estensione
                txt_cartellaperiferica.Text = CartellaPerifericaLavori
                LeggeFileComputer(CartellaLavoroAttuale, Estensione)
                GetFilesFromDevice(FileCercato, Estensione, c, True)
            Case Else
                Exit Sub
        End Select
    End Sub
    Private Sub ComboBoxTipoFile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxTipoFile.SelectedIndexChanged
        ' Keeps Load from triggering a search while it fills the combo.
        If NoClick = True Then Exit Sub
        FaiRicerca()
    End Sub
    Private Sub btnSelFileComp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelFileComp.Click
        Dim fb As New FolderBrowserDialog()
        fb.SelectedPath = CartellaLavoroAttuale
        If fb.ShowDialog = Windows.Forms.DialogResult.OK Then
            CartellaLavoroAttuale = fb.SelectedPath()
            ' The box shows the chosen folder without a trailing separator, the form that
            ' LeggeFileComputer itself writes.
            txt_cartellacomputer.Text = CartellaLavoroAttuale
            ' The trailing separator is needed by LeggeFileComputer, both for trimming the folder box
            ' and for removing the folder prefix from names.
            CartellaLavoroAttuale = CartellaLavoroAttuale & IO.Path.DirectorySeparatorChar
            Dim Estensione As String = ""
            ' Sets the device folder box and the filter for the current type; only the PC list is
            ' reread here.
            Select Case ComboBoxTipoFile.Text
                Case MsgLoader.GetMsg(15413)
                    Estensione = "\*.gps"
                    Dim FileCercato As String = CartellaPerifericaLavori & Estensione
                    txt_cartellaperiferica.Text = CartellaPerifericaLavori
                Case "Raster"
                    Estensione = "\*.bmp"
                    Dim FileCercato As String = CartellaPerifericaMappe & "\*.*"
                    txt_cartellaperiferica.Text = CartellaPerifericaMappe
                Case "shp"
                    Estensione = "\*.shp"
                    Dim FileCercato As String = CartellaPerifericaMappe & Estensione
                    txt_cartellaperiferica.Text = CartellaPerifericaMappe
                Case "dxf"
                    Estensione = "\*.dxf"
                    Dim FileCercato As String = CartellaPerifericaMappe & Estensione
                    txt_cartellaperiferica.Text = CartellaPerifericaMappe
                Case MsgLoader.GetMsg(15414)
                    Estensione = "\*.txt"
                    Dim FileCercato As String = CartellaPerifericaMappe & "\*.*"
                    txt_cartellaperiferica.Text = CartellaPerifericaMappe
            End Select
            LeggeFileComputer(CartellaLavoroAttuale, Estensione)
        End If
        fb.Dispose()
    End Sub
    ''' <summary>
    ''' Builds the device folder tree breadth-first from ListBoxCartellePalmare (full paths) and
    ''' ListBoxSottocartelle (names), with TreeNode kept parallel to them. Because it runs only
    ''' while the path list is empty, the tree is built once per load of the form.
    ''' </summary>
    Sub CreaAlbero()
        If ListBoxCartellePalmare.Items.Count <= 0 Then
            Try
                Dim cnt As Integer
                Dim cc As Integer = 0
                ListBoxCartellePalmare.Items.Clear()
                ListBoxSottocartelle.Items.Clear()
                TreeViewAlbero.Nodes.Clear()
                Dim EstensioneC As String = "\"
                Dim ContaC As Integer = 0
                Me.Cursor = Cursors.WaitCursor
                ' "*.*" lists the root folders. VedituttoCartelle appends each one's path and name
                ' to the two list boxes.
                VedituttoCartelle("*.*")
                Dim TOT As Integer = ListBoxCartellePalmare.Items.Count
                ' With no root folders there is nothing to show; the warning is shown and the tree
                ' stays empty.
                If TOT = 0 Then
                    Me.Cursor = Cursors.Default
                    MessageBox.Show(MsgLoader.GetMsg(15419), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                cc = cc + TOT
                ' The node array grows together with the path list, so index i in both always
                ' refers to the same folder.
                ReDim Preserve TreeNode(cc - 1)
                For cnt = 1 To cc
                    ' The node is created with the full path as text and then relabelled with the
                    ' name alone; the path is found again through the parallel list.
                    TreeNode(cnt - 1) = New System.Windows.Forms.TreeNode(ListBoxCartellePalmare.Items(cnt - 1).ToString)
                    TreeNode(cnt - 1).Text = ListBoxSottocartelle.Items(cnt - 1).ToString
                    TreeViewAlbero.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode(cnt - 1)})
                Next
                ' ContaC walks the path list while it grows. The children of folder ContaC are
                ' appended at the end and attached under its node, and the loop ends when ContaC
                ' passes the last entry. Example: roots [A, B]; A yields "A\C" as item 3 under
                ' node 1, B yields nothing, and then "A\C" is searched.
                Do
                    ContaC = ContaC + 1
                    If ContaC > ListBoxCartellePalmare.Items.Count Then Exit Do
                    ' Example: item "A\C" gives the pattern "A\C\*.*".
                    EstensioneC = ListBoxCartellePalmare.Items(ContaC - 1) & "\*.*"
                    Dim jj As Integer
                    jj = ListBoxCartellePalmare.Items.Count
                    VedituttoCartelle(EstensioneC)
                    TOT = ListBoxCartellePalmare.Items.Count - jj
                    If TOT > 0 Then
                        cc = cc + TOT
                        ReDim Preserve TreeNode(cc - 1)
                        For cnt = jj + 1 To cc
                            TreeNode(cnt - 1) = New System.Windows.Forms.TreeNode(ListBoxCartellePalmare.Items(cnt - 1).ToString)
                            TreeNode(cnt - 1).Text = ListBoxSottocartelle.Items(cnt - 1).ToString
                            TreeNode(ContaC - 1).Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode(cnt - 1)})
                        Next
                    End If
                Loop
                Me.Cursor = Cursors.Default
            Catch ex As Exception
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Opens the device folder panel. The copy and cancel buttons are disabled first, the tree is
    ''' placed in its group and built, and the files of the current device folder are listed.
    ''' </summary>
    Private Sub btnSelFilePerif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelFilePerif.Click
        AbilitaDisabilita(False)
        GroupBoxListaCartelle.Controls.Add(TreeViewAlbero)
        TreeViewAlbero.Size = New System.Drawing.Size(380, 93)
        TreeViewAlbero.Location = New System.Drawing.Point(13, 19)
        TreeViewAlbero.Visible = True
        CreaAlbero()
        ' No device folders were found, so the panel stays hidden.
        If ListBoxCartellePalmare.Items.Count = 0 Then
            Exit Sub
        End If
        PanelPeriferica.Visible = True
        PanelPeriferica.BringToFront()
        ' The panel starts at the folder shown in the device folder box, whose files are listed in
        ' ListBoxListaFile.
        Dim fa As String = txt_cartellaperiferica.Text
        Dim fa4 As String = fa & "\*.*"
        ScriveTestoCartella(fa)
        VediTutto(fa4)
    End Sub
    Sub AbilitaDisabilita(ByVal vv As Boolean)
        btnAnnulla.Enabled = vv
        btn_copia_a_computer.Enabled = vv
        btn_copia_a_palmare.Enabled = vv
    End Sub
    Sub ScriveTestoCartella(ByVal cartellaselezionata)
        Dim ff As String = CType(cartellaselezionata, String)
        ' An empty folder, the device root, is shown as a message string rather than a blank box.
        If ff = "" Then
            ff = MsgLoader.GetMsg(15402)
        End If
        TextBoxCartellaSelezionata.Text = ff
    End Sub
    ''' <summary>
    ''' Fills ListBoxListaFile with the non-folder entries matching cDirectory and returns every
    ''' entry name, folders included. An empty pattern searches the device root with "*.*".
    ''' </summary>
    Function VediTutto(ByVal cDirectory As String) As String()
        Dim p As IntPtr = IntPtr.Zero ' /* Pointer to the beginning of the data (array of structures) */
        Dim totalfiles As Integer = 0
        If cDirectory = "" Then
            cDirectory = "*.*"
        End If
        CeFindAllFiles(cDirectory, FAF_ATTRIBUTES Or FAF_NAME, totalfiles, p)
        ' The list is cleared after the search and before the zero check, so an empty folder
        ' leaves it empty.
        ListBoxListaFile.Items.Clear()
        If totalfiles = 0 Then
            ' /* Release memory! */
            CeRapiFreeBuffer(p)
            VediTutto = New String() {}
            Exit Function
        End If
        Dim AL As New ArrayList
        Dim NumFile As Integer = totalfiles
        Dim Puntatore As IntPtr = p
        Dim AttrCartella As Integer = 16
        Me.Cursor = Cursors.WaitCursor
        While NumFile > 0
            Dim ff As CE_FIND_DATA
            ff = CType(Marshal.PtrToStructure(Puntatore, GetType(CE_FIND_DATA)), CE_FIND_DATA)
            Dim nomefile As String = ff.cFileName
            If (ff.dwFileAttributes And AttrCartella) = AttrCartella Then
                'è una cartella
                AL.Add(nomefile)
            Else
                AL.Add(nomefile)
                ListBoxListaFile.Items.Add(nomefile)
            End If
            Puntatore = New IntPtr(Puntatore.ToInt64 + Marshal.SizeOf(ff))
            NumFile = NumFile - 1
        End While
        CeRapiFreeBuffer(p)
        Me.Cursor = Cursors.Default
        VediTutto = DirectCast(AL.ToArray(GetType(String)), [String]())
    End Function
    ''' <summary>
    ''' Appends each subfolder matching cDirectory to ListBoxCartellePalmare as a full path and to
    ''' ListBoxSottocartelle as a name; files are ignored. It only appends, so CreaAlbero relies on
    ''' the count before and after each call.
    ''' </summary>
    Private Function VedituttoCartelle(ByVal cDirectory As String)
        Dim p As IntPtr = IntPtr.Zero ' /* Pointer to the beginning of the data (array of structures) */
        Dim totalfiles As Integer = 0
        Dim cc As String
        Dim c As String
        ' cd is the folder prefix for the paths. Example: "A\*.*" gives "A\", and the root pattern
        ' "*.*" gives "", so root folders are stored as bare names.
        Dim cd As String = Replace(cDirectory, "*.*", "")
        If cDirectory = "" Then
            cDirectory = "*.*"
        End If

        CeFindAllFiles(cDirectory, FAF_ATTRIBUTES Or FAF_NAME, totalfiles, p)

        If totalfiles = 0 Then
            ' /* Release memory! */
            CeRapiFreeBuffer(p)
            Return New String() {}
        End If
        Dim AL As New ArrayList
        Dim NumFile As Integer = totalfiles
        Dim Puntatore As IntPtr = p
        Dim AttrCartella As Integer = 16
        While NumFile > 0
            Dim ff As CE_FIND_DATA
            ff = CType(Marshal.PtrToStructure(Puntatore, GetType(CE_FIND_DATA)), CE_FIND_DATA)
            Dim nomefile As String = ff.cFileName
            If (ff.dwFileAttributes And AttrCartella) = AttrCartella Then
                'è una cartella
                AL.Add(nomefile)
                ' Example: folder "C" found under the pattern "A\*.*" is stored as "A\C".
                cc = cd & nomefile
                ListBoxCartellePalmare.Items.Add(cc)
                ' The name shown on the tree node is the entry name with any occurrence of the
                ' search pattern text removed.
                c = Replace(nomefile, cDirectory, "")
                ListBoxSottocartelle.Items.Add(c)
            End If
            Puntatore = New IntPtr(Puntatore.ToInt64 + Marshal.SizeOf(ff))
            NumFile = NumFile - 1
        End While
        CeRapiFreeBuffer(p)
        Return AL.ToArray(GetType(String))
    End Function
    Private Sub btnEsce_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEsce.Click
        ' Leaves the panel without changing any device folder.
        PanelPeriferica.Visible = False
        AbilitaDisabilita(True)
    End Sub
    ''' <summary>
    ''' Finds the selected node's folder path by its index in TreeNode. When the panel is open, it
    ''' also updates the selected-folder box and lists that folder's files. If no node matches, ris
    ''' stays empty and the root pattern "\*.*" is listed.
    ''' </summary>
    Private Sub TreeViewAlbero_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewAlbero.AfterSelect
        Dim c As Integer
        Dim ris As String = ""
        For c = 1 To ListBoxCartellePalmare.Items.Count
            ' Nodes are compared by reference, which works because TreeNode holds the same objects
            ' that were added to the tree.
            If (e.Node Is TreeNode(c - 1)) Then
                ris = ListBoxCartellePalmare.Items(c - 1).ToString
                TextBoxCartellaSelezionata.Text = ris
                Exit For
            End If
        Next
        If PanelPeriferica.Visible = True Then
            For c = 1 To ListBoxCartellePalmare.Items.Count
                If (e.Node Is TreeNode(c - 1)) Then
                    ris = ListBoxCartellePalmare.Items(c - 1).ToString
                    TextBoxCartellaSelezionata.Text = ris
                    Exit For
                End If
            Next
            Dim r As String = ris
            ScriveTestoCartella(r)
            ris = r & "\*.*"
            VediTutto(ris)
        End If
    End Sub
    ''' <summary>
    ''' Offers to adopt the selected device folder as the jobs folder or the maps folder, depending
    ''' on the mode and the combo type. Only a confirmed change refreshes the lists and closes the
    ''' panel; an unchanged folder or a No answer leaves the panel open.
    ''' </summary>
    Private Sub btnConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConferma.Click
        Dim cc As Boolean = False
        Select Case TipoImportazione
            Case "geogis"
                Select Case ComboBoxTipoFile.Text
                    Case MsgLoader.GetMsg(15413)
                        If CartellaPerifericaLavori <> TextBoxCartellaSelezionata.Text Then
                            If MessageBox.Show(MsgLoader.GetMsg(15420) & " " & CartellaPerifericaLavori & " " & MsgLoader.GetMsg(15421) & " " & TextBoxCartellaSelezionata.Text, MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                CartellaPerifericaLavori = TextBoxCartellaSelezionata.Text
                                cc = True
                            End If
                        End If
                    ' Every map and text type shares CartellaPerifericaMappe, so confirming a
                    ' folder for one of them changes it for all of them.
                    Case "Raster", "shp", "dxf", MsgLoader.GetMsg(15414)
                        If CartellaPerifericaMappe <> TextBoxCartellaSelezionata.Text Then
                            If MessageBox.Show(MsgLoader.GetMsg(15420) & " " & CartellaPerifericaMappe & " " & MsgLoader.GetMsg(15421) & " " & TextBoxCartellaSelezionata.Text, MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                CartellaPerifericaMappe = TextBoxCartellaSelezionata.Text
                                cc = True
                            End If
                        End If
                End Select
            Case "rw5"
                If CartellaPerifericaLavori <> TextBoxCartellaSelezionata.Text Then
                    If MessageBox.Show(MsgLoader.GetMsg(15420) & " " & CartellaPerifericaLavori & " " & MsgLoader.GetMsg(15421) & " " & TextBoxCartellaSelezionata.Text, MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        CartellaPerifericaLavori = TextBoxCartellaSelezionata.Text
                        cc = True
                    End If
                End If
            Case "r2wfg", "r2wsc", "r2wam"
                If CartellaPerifericaLavori <> TextBoxCartellaSelezionata.Text Then
                    If MessageBox.Show(MsgLoader.GetMsg(15420) & " " & CartellaPerifericaLavori & " " & MsgLoader.GetMsg(15421) & " " & TextBoxCartellaSelezionata.Text, MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        CartellaPerifericaLavori = TextBoxCartellaSelezionata.Text
                        cc = True
                    End If
                End If
            ' Modes such as "raw" have no folder to confirm here, so the panel stays open.
            Case Else
                Exit Sub
        End Select
        If cc = True Then
            FaiRicerca()
            PanelPeriferica.Visible = False
            AbilitaDisabilita(True)
        End If
    End Sub
    ''' <summary>
    ''' nomefile comes from the PC list, relative to CartellaLavoroAttuale. The device copy gets
    ''' that name.
    ''' </summary>
    Private Sub btn_copia_a_palmare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_copia_a_palmare.Click
        Dim err As Boolean = False
        If ListBoxFileComputer.Items.Count = 0 Then
            err = True
        End If
        Dim c As Integer = ListBoxFileComputer.SelectedIndex
        If c = -1 Then
            err = True
        End If
        If err = True Then
            MessageBox.Show(MsgLoader.GetMsg(15415), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim nomefile As String = CType(ListBoxFileComputer.Items(c), String)
        ' The device target is the current device folder joined to the PC-relative name, so a name
        ' that contains a subfolder keeps that subfolder on the device.
        Dim FilePalm As String = txt_cartellaperiferica.Text & "\" & nomefile
        ' An existing device file is detected by opening it; after the user confirms, it is
        ' deleted before the copy. Answering No cancels the whole copy.
        Dim fp As Long = RapiOpenFile(FilePalm, 1, False, FILE_ATTRIBUTE_NORMAL)
        If fp <> INVALID_HANDLE_VALUE Then
            Dim X As Long = CeCloseHandle(fp)
            If MessageBox.Show(FilePalm & MsgLoader.GetMsg(15416), MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
            Call CeDeleteFile(FilePalm)
        End If
        Dim FileLocale As String = IO.Path.Combine(txt_cartellacomputer.Text, nomefile)
        Me.Cursor = Cursors.WaitCursor
        Select Case TipoImportazione
            Case "geogis"
                Select Case ComboBoxTipoFile.Text
                    Case MsgLoader.GetMsg(15413)
                        RAPICopyPCFileToCE(FileLocale, FilePalm)
                    ' Copies the image, then its local world file to the device under the .tfw
                    ' extension. Example: "map.jpg" sends local "map.jgw" as device "map.tfw";
                    ' "map.tif" sends "map.tfw".
                    Case "Raster"
                        RAPICopyPCFileToCE(FileLocale, FilePalm)
                        Dim FileLocaleP As String = FileLocale
                        Dim FilePalmTfw As String = FilePalm
                        If FileLocale.ToLower.EndsWith(".bmp") = True Then
                            FileLocaleP = Replace(FileLocale, ".bmp", ".tfw")
                            If FileLocaleP = FileLocale Then
                                FileLocaleP = Replace(FileLocale, ".bmp", ".bpw")
                                FilePalmTfw = Replace(FilePalm, ".bmp", ".tfw")
                            Else
                                FilePalmTfw = Replace(FilePalm, ".bmp", ".tfw")
                            End If
                        End If
                        If FileLocale.ToLower.EndsWith(".tif") = True Then
                            FileLocaleP = Replace(FileLocale, ".tif", ".tfw")
                            FilePalmTfw = Replace(FilePalm, ".tif", ".tfw")
                        End If
                        If FileLocale.ToLower.EndsWith(".jpg") = True Then
                            FileLocaleP = Replace(FileLocale, ".jpg", ".jgw")
                            If FileLocaleP = FileLocale Then
                                FileLocaleP = Replace(FileLocale, ".jpg", ".tfw")
                                FilePalmTfw = Replace(FilePalm, ".jpg", ".tfw")
                            Else
                                FilePalmTfw = Replace(FilePalm, ".jpg", ".tfw")
                            End If
                        End If
                        If FileLocale.ToLower.EndsWith(".gif") = True Then
                            FileLocaleP = Replace(FileLocale, ".gif", ".gfw")
                            If FileLocaleP = FileLocale Then
                                FileLocaleP = Replace(FileLocale, ".gif", ".tfw")
                                FilePalmTfw = Replace(FilePalm, ".gif", ".tfw")
                            Else
                                FilePalmTfw = Replace(FilePalm, ".gif", ".tfw")
                            End If
                        End If
                        ' The world-file step stops when no mapping changed the name, or when the
                        ' local world file does not exist.
                        If FileLocaleP = FileLocale Then Exit Select
                        If System.IO.File.Exists(FileLocaleP) = False Then Exit Select
                        fp = RapiOpenFile(FilePalmTfw, 1, False, FILE_ATTRIBUTE_NORMAL)
                        If fp <> INVALID_HANDLE_VALUE Then
                            Dim X As Long = CeCloseHandle(fp)
                            Call CeDeleteFile(FilePalmTfw)
                        End If
                        RAPICopyPCFileToCE(FileLocaleP, FilePalmTfw)
                    ' A .shx or .dbf companion is sent only when it exists locally; an existing
                    ' device copy of it is deleted first.
                    Case "shp"
                        RAPICopyPCFileToCE(FileLocale, FilePalm)
                        Try
                            Dim FileLocaleP As String
                            Dim FilePalmP As String
                            FileLocaleP = IO.Path.ChangeExtension(FileLocale, ".shx")
                            FilePalmP = IO.Path.ChangeExtension(FilePalm, ".shx")
                            If System.IO.File.Exists(FileLocaleP) = True Then
                                fp = RapiOpenFile(FilePalmP, 1, False, FILE_ATTRIBUTE_NORMAL)
                                If fp <> INVALID_HANDLE_VALUE Then
                                    Dim X As Long = CeCloseHandle(fp)
                                    Call CeDeleteFile(FilePalmP)
                                End If
                                RAPICopyPCFileToCE(FileLocaleP, FilePalmP)
                            End If
                        Catch ex As Exception
                        End Try
                        Try
                            Dim FileLocaleP As String
                            Dim FilePalmP As String
                            FileLocaleP = IO.Path.ChangeExtension(FileLocale, ".dbf")
                            FilePalmP = IO.Path.ChangeExtension(FilePalm, ".dbf")
                            If System.IO.File.Exists(FileLocaleP) = True Then
                                fp = RapiOpenFile(FilePalmP, 1, False, FILE_ATTRIBUTE_NORMAL)
                                If fp <> INVALID_HANDLE_VALUE Then
                                    Dim X As Long = CeCloseHandle(fp)
                                    Call CeDeleteFile(FilePalmP)
                                End If
                                RAPICopyPCFileToCE(FileLocaleP, FilePalmP)
                            End If
                        Catch ex As Exception
                        End Try
                    Case "dxf"
                        RAPICopyPCFileToCE(FileLocale, FilePalm)
                    Case MsgLoader.GetMsg(15414)
                        RAPICopyPCFileToCE(FileLocale, FilePalm)
                End Select
            ' Modes other than geogis copy only the selected file.
            Case "rw5", "r2wfg", "r2wsc", "r2wam"
                RAPICopyPCFileToCE(FileLocale, FilePalm)
        End Select
        ' FaiRicerca rereads both lists, so the new device file shows up at once.
        FaiRicerca()
        Me.Cursor = Cursors.Default
        MessageBox.Show(MsgLoader.GetMsg(15417), MsgLoader.GetMsg(15418), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
    End Sub
    ''' <summary>
    ''' Fills every caption on the form from MsgLoader; Load runs this before anything else.
    ''' </summary>
    Private Sub ApplicaMessaggi()
        btnAnnulla.Text = MsgLoader.GetMsg(15401)
        GroupBoxFilePeriferica.Text = MsgLoader.GetMsg(15402)
        btn_copia_a_computer.Text = MsgLoader.GetMsg(15403)
        LabelCartellaPeriferica.Text = MsgLoader.GetMsg(15404)
        GroupBoxFileComputer.Text = MsgLoader.GetMsg(15405)
        btn_copia_a_palmare.Text = MsgLoader.GetMsg(15406)
        LabelCartellaComputer.Text = MsgLoader.GetMsg(15407)
        btnConferma.Text = MsgLoader.GetMsg(15408)
        btnEsce.Text = MsgLoader.GetMsg(15409)
        GroupBoxListaCartelle.Text = MsgLoader.GetMsg(15410)
        GroupBoxFile.Text = MsgLoader.GetMsg(15411)
        Me.Text = MsgLoader.GetMsg(15412)
    End Sub
End Class
