' Runs a multi-step field book wizard from one "next" button, plus a USB locator for instrument
' files. The button's caption, the visible panels, TipoOperazione and OperazioneMenu together
' choose one action per click: finish a new book, apply parameters, print or save, update the
' local sphere radius, parse an instrument file by extension, or hand the book back and hide. The
' branches share FieldBook, NomeLibretto, FileLibretto and the temporary folder ThpTempDir. The
' USB button scans drives, or Linux mount folders, for a directory holding FILE, CODE, ROAD and
' SYS subfolders and opens a file picker in its FILE folder.
Imports System.IO
Imports System.String
Imports AppShared.MsgLoader
Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Branches are tested in a fixed order and each one exits, so one click does one action. The
    ''' caption check comes first, then a new book, then the parameters panel, then the print/save
    ''' panel, the advanced panel, and last file loading or handing the book back.
    ''' </summary>
    Private Sub btnAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvanti.Click

        ' The new-book branch sets this caption when it finishes, so this is the following click.
        ' It switches the form to station browsing, saves the book to the temporary file and sets
        ' a different caption, so the next click falls through.
        If btnAvanti.Text = GetMsg(40280) Then

            LibrettoMisureToolStripMenuItem.Visible = True
            lbl_listaStazioni.Visible = True
            cmb_stazioni.Visible = True
            LabelMessaggio.Visible = True
            LabelImporta.Visible = False
            txt_file.Visible = False
            btnSelFile.Visible = False
            LabelMessaggio.Text = GetMsg(40197)
            PanelTesta.Visible = False
            lbl_istruz.Visible = False

            ' The handover branch saves to this same temporary path when the book is transferred.
            FileLibretto = ThpTempDir & "\FieldBook.mis"
            MemorizzaLibretto(FileLibretto)

            btnAvanti.Text = GetMsg(40105)
            RiempieBoxPoint()
            ' Clearing the operation keeps later clicks out of the new-book branch.
            TipoOperazione = ""
            Exit Sub

        End If

        ' When the operation is a new book but the print panel is hidden, the click does nothing.
        If TipoOperazione = "newfieldbook" Then


            If PanelStampa.Visible Then
                GetValori()

                ' The book name is required; an empty name stops here before any station or point
                ' is created.
                If txt_NomeLibretto.Text.Trim = "" Then
                    MessageBox.Show(GetMsg(40275), GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                NomeLibretto = txt_NomeLibretto.Text.Trim

                DataStampa = txt_dataStampa.Text.Trim
                Località = txt_località.Text.Trim
                Operatore = txt_operatore.Text.Trim
                Strumento = txt_strumento.Text.Trim
                SerialNumber = txt_serialnumber.Text.Trim
                Descrizione = txt_descrizione.Text.Trim
                Nota1 = txt_Nota1.Text.Trim
                Nota2 = txt_nota2.Text.Trim
                Nota3 = txt_nota3.Text.Trim
                Nota4 = txt_nota4.Text.Trim
                Nota5 = txt_nota5.Text.Trim
                Nota6 = txt_nota6.Text.Trim
                Nota7 = txt_nota7.Text.Trim

                ' These fixed codes are set for every book created here, whatever the header
                ' fields contain.
                TipoLibretto = 3
                ' unità di misura 
                SistemaDiRiferimento = 1
                UnitàPressione = 2
                UnitàTemperatura = 0

                Dim Nome1 As String
                Dim Nome2 As String
                ' Nt holds the book's length before the new station and point are stored, so
                ' Cancel can trim the array back. With 4 existing entries, Nt is 4 and Cancel
                ' keeps indexes 0 to 3. With none, the array is reset to empty.
                Dim Nt As Integer = 0
                If Not IsNothing(FieldBook) Then Nt = FieldBook.Length

                ' Language 0 gets the numeric names "100" and "101"; other languages get localized
                ' names.
                If globalVariables_LibrettiMisure.globalVariables.lang = 0 Then
                    Nome1 = "100"
                    Nome2 = "101"
                Else
                    Nome1 = GetMsg(40295)
                    Nome2 = GetMsg(40296)
                End If

                ' crea nuova stazione
                SetMemoStazione(True, 1, Nome1, 1.0R, "", "", 0, 0.0R, 0.0R, 0.0R, 0.0R, 0.0R, 0.0R, 0, 0.0R, 0.0R, 0.0R)
                ContaStazioni += 1

                ' crea il primo punto
                SetMemoPunto(True, 1, 1, Nome2, 1.0R, "", "", 0.0R, -1.0R, 0.0R, 0.0R, 0.0R, 100.0R, -1.0R, -1.0R, -1.0R, -1.0R, 0.0R, 0.0R, 0.0R, 0.0R, 0.0R, 0.0R, 0.0R, 20, 760, 0, 0, 0, 0, 0.0R, 0.0R, 0.0R, 0.0R, 0.0R, 0.0R, 0, 0, 1, 0, "", 0.0R, 0.0R, 0.0R)

                ' The page dialog opens on station 1, point 1, as a new insertion with provisional
                ' station values. Afterwards, Istaz is read back, and Istaz - 1 indexes the
                ' zero-based FieldBook to get the station name.
                Dim f As New frm_PaginaLibretto
                f.nuovoInserimento = True
                f.Istaz = 1
                f.Ipnt = 1
                f.ComeRappresento = ComeRappresento
                f.EsistonoMedie = False
                f.Inserimentolinea = False
                f.AggiungeLinea = False
                f.RadioButtonProvvisorieStazione.Checked = True
                ' Mono leaves this form disabled after a dialog that ends with Hide.
                f.ShowDialog() : Enabled = True

                If f.Annulla Then
                    If Nt = 0 Then
                        ReDim FieldBook(-1)
                    Else
                        ReDim Preserve FieldBook(Nt - 1)
                    End If
                    f.Close()
                    f.Dispose()
                    Exit Sub
                End If

                ' After the grid is refreshed, the new station's name is added to the combo and
                ' selected.
                MetteLibrettoInGriglia()

                cmb_stazioni.Items.Add(FieldBook(f.Istaz - 1).NomeStazione)
                cmb_stazioni.Text = FieldBook(f.Istaz - 1).NomeStazione

                PanelStampa.Visible = False
                PanelTesta.Enabled = True
                ' This caption is the one the first check tests, so the next click finalizes the
                ' book.
                btnAvanti.Text = GetMsg(40280)

                f.Close()
                f.Dispose()

                TipoOperazione = ""

                Exit Sub

            End If

        ElseIf PanelParametri.Visible And OperazioneMenu = "parametri" Then

            ' Parameters apply only if GetValori accepts them. The grid is rebuilt only when the
            ' display mode changed, and an exception from the rebuild is caught so the panel still
            ' closes.
            If GetValori() Then
                PanelParametri.Visible = False
                OperazioneMenu = ""
                If ComeRappresentoPre <> ComeRappresento Then
                    Try
                        MetteLibrettoInGriglia()
                    Catch ex As Exception
                    End Try
                End If
            End If
            Exit Sub
        Else

            If PanelStampa.Visible Then

                ' "input" does nothing, "stampa" prints and "memo" asks for a .cubefbk file and
                ' saves. In every case the panel then closes and the menu operation is cleared.
                Select Case OperazioneMenu
                    Case Is = "input"

                    Case Is = "stampa"

                        StampaLibretto()

                    Case Is = "memo"

                        Dim SaveFileDialog1 As New SaveFileDialog()
                        SaveFileDialog1.FileName = txt_NomeLibretto.Text
                        SaveFileDialog1.Filter = GetMsg(40070) & " (*.cubefbk)|*.cubefbk"
                        SaveFileDialog1.FilterIndex = 0

                        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                            FileLibretto = SaveFileDialog1.FileName
                            ' MemorizzaLibretto's Boolean result picks the success or failure
                            ' message; the file name is shown either way.
                            If MemorizzaLibretto(FileLibretto) Then
                                MessageBox.Show(FileLibretto & " " & GetMsg(40090), "OK", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Else
                                MessageBox.Show(FileLibretto & " " & GetMsg(40091), GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        End If
                        SaveFileDialog1.Dispose()

                End Select

                PanelStampa.Visible = False
                OperazioneMenu = ""
                Exit Sub
            ElseIf PanelAdvanced.Visible Then
                ' Aggiorna il raggio della sfera locale - 3.2015.11.14
                LatitudineApprossimata = Val(Microsoft.VisualBasic.Replace(TextBoxLatitudine.Text, ",", "."))
                ' The latitude assigned above had commas turned into dots because Val reads only a
                ' dot as the decimal separator: "45,5" gives 45.5 instead of 45. The sphere radius
                ' is recomputed from it and shown with three decimals.
                CalcolaSferaLocale()
                TextBoxSferaLocale.Text = MyOutFormat(RaggioSferaLocale, "0.000", 0)

                PanelAdvanced.Visible = False
                Exit Sub
            Else
                ' A file path is required only while the file box is visible.
                If txt_file.Text.Trim = "" And txt_file.Visible Then
                    MessageBox.Show(GetMsg(40092), GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                Else
                    ' Handing the book back: if a stored book already has this name, the user
                    ' confirms overwriting it. No aborts. Yes stores the 1-based index in
                    ' LavoroDaCancellare, and if several names match, the last one wins.
                    If DataGridViewPunti.Visible Then

                        Dim ii As Integer
                        For ii = 1 To TotLibretti
                            If NomeLib(ii - 1) = NomeLibretto Then
                                If MessageBox.Show(GetMsg(1579) & " - " & GetMsg(40273) & " " & NomeLibretto & "?", GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                    Exit Sub
                                Else
                                    LavoroDaCancellare = ii
                                End If
                            End If
                        Next

                        DuplivaVariabili()
                        Me.Cursor = Cursors.WaitCursor
                        ' FileLibretto is cleared first, so it names the temporary file only when
                        ' the book is transferred into a field book.
                        FileLibretto = ""
                        If TrasferisceInLibretto Then
                            txt_NomeLibretto.Text = NomeLibretto
                            FileLibretto = ThpTempDir & "\FieldBook.mis"
                            MemorizzaLibretto(FileLibretto)
                        End If

                        ' Before hiding, the undo files and the service points file are deleted.
                        ' Hiding ends a modal ShowDialog but keeps the form's values readable.
                        InserisciInLavoro = True
                        CancellaFileUndo()
                        CancellaFilePuntitopoServizio()
                        Me.Cursor = Cursors.Default
                        Me.Hide()
                        Exit Sub

                    Else
                        ' Recalculating averages resets the station list, the grid and the message
                        ' label before RicalcolaMedie runs. If GetValori fails, nothing changes.
                        If OperazioneMenu = "calcolamedie" Then
                            If GetValori() Then
                                PanelParametri.Visible = False
                                cmb_stazioni.Items.Clear()
                                contaFt = 0
                                ListBoxStazioniDaMediare.Items.Clear()
                                DataGridViewMisure.Rows.Clear()
                                Noclick = True
                                LabelMessaggio.Visible = True
                                LabelMessaggio.Text = ""
                                RicalcolaMedie()
                                Exit Sub
                            End If
                        ElseIf OperazioneMenu = "loadfile" Then
                            If GetValori() Then

                                ' The transfer choice is saved in the settings so it is restored
                                ' on the next run.
                                TrasferisceInLibretto = rbt_Libretto.Checked
                                My.Settings.TrasferisceInLibretto = TrasferisceInLibretto
                                My.Settings.Save()
                                OperazioneMenu = ""
                                cmb_stazioni.Items.Clear()
                                contaFt = 0
                                ListBoxStazioniDaMediare.Items.Clear()
                                DataGridViewMisure.Rows.Clear()
                                Noclick = True
                                LabelMessaggio.Visible = True
                                LabelMessaggio.Text = ""

                                '3.2015.09.04
                                If txt_file.Text.ToLower.EndsWith(".gsi") Then
                                    ' The lowercased extension picks the reader: .gsi, .mes, .dat,
                                    ' .raw and .rw5 (both use the same reader), and .csv. Any
                                    ' other extension warns and stops after the lists have already
                                    ' been cleared.
                                    LeggeFileGSI()
                                ElseIf txt_file.Text.ToLower.EndsWith(".mes") Then
                                    LeggeLeicaStyle()
                                    '3.2011.10
                                ElseIf txt_file.Text.ToLower.EndsWith(".dat") Then
                                    leggeLibrettoFoif()
                                    ' end 3.2011.10
                                ElseIf txt_file.Text.ToLower.EndsWith(".raw") Then
                                    LeggeLibrettoFocus()
                                ElseIf txt_file.Text.ToLower.EndsWith(".rw5") Then
                                    LeggeLibrettoFocus()
                                ElseIf txt_file.Text.ToLower.EndsWith(".csv") Then
                                    LeggeLibrettoAntas()
                                    '3.2014.08.20
                                Else
                                    MessageBox.Show(GetMsg(40327), GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Exit Sub
                                    '3.2014.10.27
                                End If
                                ' If parsing yields no rows for the chosen mode (lines for a field
                                ' book, points for a point list), Annulla is set and the form
                                ' hides.
                                If DataGridViewMisure.Rows.Count = 0 And rbt_Libretto.Checked = True Then
                                    MessageBox.Show(GetMsg(40325), GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Annulla = True
                                    Me.Hide()
                                    ' Last line added 24.10.2013
                                    ' Chiude il libretto vuoto se non contiene linee
                                    Exit Sub
                                End If
                                If DataGridViewPunti.Rows.Count = 0 And rbt_Punti.Checked = True Then
                                    MessageBox.Show(GetMsg(40328), GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Annulla = True
                                    Me.Hide()
                                    Exit Sub
                                    ' end 3.2014.10.27
                                End If
                                ' Station navigation is shown only when the measurements grid is
                                ' the visible result.
                                If DataGridViewMisure.Visible Then
                                    LibrettoMisureToolStripMenuItem.Visible = True
                                    lbl_listaStazioni.Visible = True
                                    cmb_stazioni.Visible = True
                                Else
                                    LibrettoMisureToolStripMenuItem.Visible = False
                                    lbl_listaStazioni.Visible = False
                                    cmb_stazioni.Visible = False
                                End If
                            Else
                                Exit Sub
                            End If

                        Else
                            ' Reached when no known menu operation is pending.
                            MessageBox.Show(GetMsg(40093), GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Deletes the numbered undo files from ContaUndo down to 1. A count of 0 deletes nothing, and
    ''' the count itself is left unchanged.
    ''' </summary>
    Sub CancellaFileUndo()
        Dim kk As Integer

        For kk = ContaUndo To 1 Step -1
            CancellaUltimoUndo(kk)
        Next
        Exit Sub
    End Sub

    Sub CancellaUltimoUndo(ByVal ii As Integer)
        ' Builds the path FieldBookUndo_<n>.tmp in the temporary folder. A missing file is
        ' skipped, and a failed delete is ignored.
        FileUndo = ThpTempDir & "\FieldBookUndo_" & ii.ToString & ".tmp"
        Try
            If File.Exists(FileUndo) Then
                File.Delete(FileUndo)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Brings the advanced panel to the front and disables the main buttons and the menu while it
    ''' is shown.
    ''' </summary>
    Private Sub btnAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdvanced.Click
        PanelAdvanced.Visible = True
        PanelAdvanced.BringToFront()
        btnAvanti.Enabled = False
        btnAnnulla.Enabled = False
        LibrettoMisureToolStripMenuItem.Enabled = False
        btnSelFile.Enabled = False
    End Sub

    ''' <summary>
    ''' Noclick suppresses this handler while the combo is filled from code. The selected text is
    ''' searched linearly, and its index reads the parallel arrays asse and Schiacciamento. The
    ''' local sphere radius is then recomputed from the new axis and flattening.
    ''' </summary>
    Private Sub ComboBoxEllissoidi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEllissoidi.SelectedIndexChanged
        If Noclick Then Exit Sub
        NomeEllissoide = ComboBoxEllissoidi.Text
        Dim i As Integer
        For i = 1 To ComboBoxEllissoidi.Items.Count
            If NomeEllissoide = ComboBoxEllissoidi.Items(i - 1) Then
                AsseMaggiore = CDbl(asse(i - 1).ToString)
                Flat = CDbl(Schiacciamento(i - 1).ToString)
                CalcolaSferaLocale()
                TextBoxSferaLocale.Text = MyOutFormat(RaggioSferaLocale, "0.000", 0)
                Exit For
            End If
        Next i
        Exit Sub
    End Sub

    ''' <summary>
    ''' For the first three instrument types, VediR2Plus searches for the instrument's FILE folder.
    ''' When found, a picker filtered to .mes (r2lplus) or .dat opens there; otherwise an
    ''' information message appears. The last three types delegate to USBtest, which returns the
    ''' chosen path through its ByRef argument.
    ''' </summary>
    Private Sub btnUSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUSB.Click
        Dim Cartella$
        Cartella = ""
        Select Case TipoOperazione
            Case Is = "r2lplus"
                VediR2Plus(Cartella)
                If Cartella <> "" Then
                    Dim openFile As New OpenFileDialog
                    openFile.InitialDirectory = Cartella
                    openFile.FileName = ""
                    openFile.Filter = GetMsg(40094) & " (*.mes)|*.mes"
                    If openFile.ShowDialog() = DialogResult.OK Then
                        txt_file.Text = openFile.FileName
                    End If
                    openFile.Dispose()
                Else
                    MessageBox.Show(GetMsg(40225), GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Case Is = "r2/r2splus"
                VediR2Plus(Cartella)
                If Cartella <> "" Then
                    Dim openFile As New OpenFileDialog
                    openFile.InitialDirectory = Cartella
                    openFile.FileName = ""
                    openFile.Filter = GetMsg(40095) & " (*.dat)|*.dat"
                    If openFile.ShowDialog() = DialogResult.OK Then
                        txt_file.Text = openFile.FileName
                    End If
                    openFile.Dispose()
                Else
                    MessageBox.Show(GetMsg(40225), GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Case Is = "r1plus"
                VediR2Plus(Cartella)
                If Cartella <> "" Then
                    Dim openFile As New OpenFileDialog
                    openFile.InitialDirectory = Cartella
                    openFile.FileName = ""
                    openFile.Filter = GetMsg(40095) & " (*.dat)|*.dat"
                    If openFile.ShowDialog() = DialogResult.OK Then
                        txt_file.Text = openFile.FileName
                    End If
                    openFile.Dispose()
                Else
                    MessageBox.Show(GetMsg(40225), GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Case Is = "r2wfg", "r2wsc", "r2wam"
                Dim AppoggioFile As String
                AppoggioFile = ""
                USBtest(TipoOperazione, AppoggioFile)
                txt_file.Text = AppoggioFile
        End Select
    End Sub

    ''' <summary>
    ''' Returns through Cartella the FILE folder of the first root whose subfolder names contain all
    ''' of FILE, CODE, ROAD and SYS. Cartella stays unchanged if none match. Each root is tried
    ''' inside its own Try, so an unreadable drive is skipped and the scan continues. ChDir changes
    ''' the process's current directory as a side effect.
    ''' </summary>
    Sub VediR2Plus(ByRef Cartella As String)
        ListBoxRiserva.Items.Clear()
        Dim myDrives() As String
        myDrives = Directory.GetLogicalDrives
        ' Su Linux il supporto USB dello strumento è una cartella montata sotto /media, /run/media o /mnt.
        If Path.DirectorySeparatorChar = "/" Then myDrives = {"/media", "/media/" & Environment.UserName, "/run/media/" & Environment.UserName, "/mnt"}.Where(Function(d) Directory.Exists(d)).SelectMany(Function(d) Directory.GetDirectories(d)).ToArray
        ListBoxRiserva.Items.AddRange(myDrives)
        Dim car1 As String
        Dim Trovato() As Boolean
        ReDim Trovato(3)
        ' The first three characters of the startup path, "C:\" for an application in "C:\App",
        ' identify the program's own drive, which is skipped.
        car1 = Mid(Application.StartupPath, 1, 3)
        Dim ii As Integer
        For ii = 1 To ListBoxRiserva.Items.Count
            Trovato(0) = False
            Trovato(1) = False
            Trovato(2) = False
            Trovato(3) = False
            If ListBoxRiserva.Items(ii - 1) <> car1 Then
                Try
                    ' DriveInfo is built only on Windows. On Linux it is Nothing and the folder is
                    ' treated as ready.
                    Dim R2disk As DriveInfo = If(Path.DirectorySeparatorChar = "/", Nothing, New DriveInfo(ListBoxRiserva.Items(ii - 1)))
                    If R2disk Is Nothing OrElse R2disk.IsReady Then
                        ChDir(ListBoxRiserva.Items(ii - 1))
                        ListBoxCopia.Items.Clear()
                        ListBoxCopia.Items.AddRange(Directory.GetDirectories(ListBoxRiserva.Items(ii - 1)))
                        Dim yy As Integer
                        For yy = 1 To ListBoxCopia.Items.Count
                            Dim cartella1 As String
                            ' Separators are changed to backslashes so the same substring tests
                            ' work on both platforms. The tests match substrings, so a folder like
                            ' "\FILES" also sets the FILE flag.
                            cartella1 = CStr(ListBoxCopia.Items(yy - 1)).Replace(Path.DirectorySeparatorChar, "\")
                            If InStr(cartella1, "\FILE") <> 0 Then Trovato(0) = True
                            If InStr(cartella1, "\CODE") <> 0 Then Trovato(1) = True
                            If InStr(cartella1, "\ROAD") <> 0 Then Trovato(2) = True
                            If InStr(cartella1, "\SYS") <> 0 Then Trovato(3) = True
                        Next
                        If Trovato(0) And Trovato(1) And Trovato(2) And Trovato(3) Then
                            Cartella = Path.Combine(ListBoxRiserva.Items(ii - 1), "FILE")
                            Exit For
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If
        Next
    End Sub

End Class
