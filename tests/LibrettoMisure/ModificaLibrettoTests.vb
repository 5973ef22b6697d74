Imports System.Reflection
Imports LibrettoMisure

' The field book from a data collector, its editing, views, parameters, known points, reports,
' descriptions and the transfer of its points into the job, from the host's commands.
Public Class ModificaLibrettoTests
    Inherits ProvaLibretto

    ' The cells selected by a right click: rows r0 to r1, columns c0 to c1.
    Private Shared Sub Seleziona(ByVal f As Form, ByVal r0 As Integer, ByVal r1 As Integer, ByVal c0 As Integer, ByVal c1 As Integer)
        ' Writes each bound straight into the form's private field of that name, so a context-menu
        ' command acts on this range. If a field is renamed, GetField returns Nothing and SetValue
        ' throws a NullReferenceException.
        For Each v In {("Rmin", r0), ("Rmax", r1), ("Cmin", c0), ("Cmax", c1)}
            f.GetType.GetField(v.Item1, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, v.Item2)
        Next
    End Sub

    ''' <summary>
    ''' Calls a private event handler by name, passing the form itself as sender and e as the
    ''' arguments. With these binding flags, Public or Shared handlers are not found.
    ''' </summary>
    Private Shared Sub Invoca(ByVal f As Form, ByVal metodo As String, ByVal e As EventArgs)
        f.GetType.GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f, e})
    End Sub

    ''' <summary>
    ''' The two closing steps most tests here end with: the exit item of the book window, then Yes
    ''' on the message box that follows it.
    ''' </summary>
    Private Shared Function Esce() As (String, Action(Of Form))()
        Return {Su("frm_leggeFileLibretto", Sub(f) Voce(f, "EsceToolStripMenuItem")), Risponde(DialogResult.Yes)}
    End Function

    ' The book of rilievo16.gsi with point 101 observed again, 4 mm farther (so it has averages).
    Private Shared Function Ripetuto() As String
        ' The host is started here because callers evaluate Ripetuto as an argument to Libretto,
        ' before any other setup in the test has run.
        CadHost.Host.Avvia()
        ' Each call gets its own GUID-named temporary folder, so two calls in one run write two
        ' different ripetuto.gsi files.
        Dim gsi As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName, "ripetuto.gsi")
        ' The two records go after the whole text of rilievo16.gsi. Each one ends with vbCrLf, so
        ' a later record also starts on a line of its own.
        File.WriteAllText(gsi, File.ReadAllText(Prova("rilievo16.gsi")) & "*110006+0000000000000101 21.322+0000000005000100 22.322+0000000010000000 31..00+0000000000050006 87..10+0000000000001600" & vbCrLf &
                          "*110007+0000000000000101 21.322+0000000025000300 22.322+0000000030000000 31..00+0000000000050006 87..10+0000000000001600" & vbCrLf)
        Return gsi
    End Function

    ' The FieldGenius book copied from the data collector (a folder here) into the job folder and
    ' read, its zenith angles of 86°24' (86.2400) and 273°36' in gon.
    <Fact>
    Public Sub LibrettoDalControllore()
        ' Only the job folder is taken from the host here; the device folder is derived from it
        ' below.
        Dim h = Host()
        ' CartellaLavoro ends with a separator, as the assertion on the chosen path shows. The
        ' first GetDirectoryName only drops that separator, and the second gives the folder that
        ' holds the job folder, which is where "ce" is placed.
        Dim cartella As String = Path.Combine(Path.GetDirectoryName(Path.GetDirectoryName(h.CartellaLavoro)), "ce")
        ' The FieldGenius project folder under the device folder, where the book is written.
        Directory.CreateDirectory(Path.Combine(cartella, "Storage Card", "FieldGenius", "FG Projects"))
        File.WriteAllText(Path.Combine(cartella, "Storage Card", "FieldGenius", "FG Projects", "rilievo.raw"), File.ReadAllText(Prova("rilievo.raw")).Replace("ZE81.", "ZE86.24").Replace("ZE279.", "ZE273.36"))
        ' An environment variable is process-wide, so it is cleared once the command has returned
        ' to keep it from reaching later tests.
        Environment.SetEnvironmentVariable("CARTELLA_PERIFERICA", cartella)
        ' Resets the USB connection assembly's settings to their defaults. They are reached by
        ' reflection because My.MySettings is Friend to that assembly. Without the reset, values
        ' saved in an earlier run could decide which folder or file the connection form starts on.
        CType(GetType(USBConnection.UsbClass).Assembly.GetType("USBConnection.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase).Reset()
        Dim scelto As String = "", griglia As List(Of String) = Nothing
        ' Order of the steps: book mode and the USB button on the import form; the file picked and
        ' copied on the connection form; OK on its message box; the connection form cancelled; the
        ' import form twice, first to read the chosen path and go on, then to read the grid; then
        ' the exit steps.
        Passi({Su("frm_leggeFileLibretto", Sub(f)
                                               C(Of RadioButton)(f, "rbt_Libretto").Checked = True
                                               Clicca(f, "btnUSB")
                                           End Sub),
               Su("frmConnetteUSB", Sub(u)
                                        ' The list is expected to show the device file by its bare
                                        ' name, rilievo.raw.
                                        C(Of ListBox)(u, "ListBoxFilePeriferica").SelectedItem = "rilievo.raw"
                                        Clicca(u, "btn_copia_a_computer")
                                    End Sub), Risponde(DialogResult.OK), Su("frmConnetteUSB", Sub(u) Clicca(u, "btnAnnulla")),
               Su("frm_leggeFileLibretto", Sub(f)
                                               ' The path is read before Avanti, so it is the one
                                               ' the copy left in the import form's text box.
                                               scelto = C(Of TextBox)(f, "txt_file").Text
                                               Clicca(f, "btnAvanti")
                                           End Sub), Su("frm_leggeFileLibretto", Sub(f) griglia = Righe(f))}.Concat(Esce()).ToArray)
        ' The steps above were only registered. This command opens the windows they act on.
        h.Esegui("Libretto FieldGenius")
        Environment.SetEnvironmentVariable("CARTELLA_PERIFERICA", Nothing)
        ' The chosen file is the copy in the job folder, not the file on the device.
        Assert.Equal(h.CartellaLavoro & "rilievo.raw", scelto)
        ' The first row is the same as in the other readers' tests. Only the second row's zenith
        ' changes, for the reason worked out above.
        Assert.Equal({"|100|1.500|101|1.600|50.00100|100.00000|50.002", "|100|1.500|102|1.600|120.00000|96.00000|30.020"}, griglia)
    End Sub

    ' On a traverse: the page of row 1 gives its target a new height; its point 2 renamed to 3 in
    ' every observation; row 2 deleted; each step undone back to the book as read.
    <Fact>
    Public Sub ModificaRinominaCancellaEAnnulla()
        ' viste holds one grid snapshot per guarda step, in the order the steps run.
        Dim viste As New List(Of List(Of String)), nomi As String = ""
        ' Each snapshot is taken before the action runs, so each entry shows the grid as it stood
        ' when that step began.
        Dim guarda = Function(azione As Action(Of Form)) Su("frm_leggeFileLibretto", Sub(f)
                                                                                        viste.Add(Righe(f))
                                                                                        azione(f)
                                                                                    End Sub)
        ' An undo click plus OK on its message box. It is added four times: one undo for the page
        ' edit, one for the rename, and two for the deletion.
        Dim indietro = {guarda(Sub(f) Invoca(f, "PictureBoxUndo_Click", EventArgs.Empty)), Risponde(DialogResult.OK)}
        ' DataGridViewCellEventArgs takes the column first and the row second, so (0, 0) is the
        ' first cell of row 1, which opens that row's page.
        Libretto("poligonale.gsi", {guarda(Sub(f) Invoca(f, "DataGridViewMisure_CellClick", New DataGridViewCellEventArgs(0, 0))),
                 Su("frm_PaginaLibretto", Sub(p)
                                              ' The target height of row 1 goes from 1.500 to
                                              ' 1.700, as the second snapshot shows.
                                              C(Of TextBox)(p, "txt_Hpalina").Text = "1.7"
                                              Clicca(p, "btnAvanti")
                                          End Sub),
                 guarda(Sub(f)
                            ' Row 0, column 3 is the target point's name cell, the fourth field of
                            ' Righe's strings after the empty first one.
                            Seleziona(f, 0, 0, 3, 3)
                            Voce(f, "ToolStripMenuModificaValore")
                        End Sub), Su("frm_modificaValore", Sub(m)
                                                               C(Of TextBox)(m, "TextBoxModifica").Text = "3"
                                                               Clicca(m, "btnAvanti")
                                                           End Sub),
                 Su("frm_controllaNome", Sub(n)
                                             ' With this box checked, the new name 3 is applied to
                                             ' every observation of the old point, not only to the
                                             ' selected cell.
                                             C(Of CheckBox)(n, "chk_assegnatuttiosservati").Checked = True
                                             Clicca(n, "btnAvanti")
                                         End Sub),
                 guarda(Sub(f)
                            ' Each station's point names are joined with commas and the stations
                            ' with spaces. "3,4 1,3 3,4 3,1 4" therefore means five stations, and
                            ' 2 is no longer among the names.
                            nomi = String.Join(" ", VarGlobal.FieldBook.Select(Function(z) String.Join(",", z.NomePunto)))
                            ' Row index 1 (the second grid row), column 0, is the row the delete
                            ' command removes.
                            Seleziona(f, 1, 1, 0, 0)
                            Voce(f, "ToolStripMenuCancellaRigheSelezionate")
                        End Sub), Risponde(DialogResult.Yes)}.Concat(indietro).Concat(indietro).Concat(indietro).Concat(indietro).
                 Concat({guarda(Sub(f) Voce(f, "EsceToolStripMenuItem")), Risponde(DialogResult.Yes)}).ToArray)
        ' Fields 3 and 4 of a row string are the point name and the target height. For example,
        ' "|100|1.500|101|1.600" gives "101|1.600".
        Dim colonne = Function(v As List(Of String)) v.Select(Function(r) String.Join("|", r.Split("|"c).Skip(3).Take(2)))
        ' The first row as read, after the page edit, and after the rename: 2|1.500, then 2|1.700,
        ' then 3|1.700.
        Assert.Equal({"2|1.500", "2|1.700", "3|1.700"}, viste.Take(3).Select(Function(v) colonne(v)(0)))
        Assert.Equal("3,4 1,3 3,4 3,1 4", nomi)
        ' viste(3) is the snapshot taken after the deletion, before the first undo.
        Assert.Equal({"3|1.700", "1|1.500", "3|1.500", "3|1.500"}, colonne(viste(3)).Take(4))
        ' undone (the deletion leaves two undo steps): rows 1, 2 and 5
        Assert.Equal({"3|1.700 4|1.500 3|1.500", "3|1.700 4|1.500 3|1.500", "2|1.700 4|1.500 2|1.500", "2|1.500 4|1.500 2|1.500"},
                     viste.Skip(4).Select(Function(v) String.Join(" ", colonne(v).Where(Function(r, i) {0, 1, 4}.Contains(i)))))
    End Sub

    ' All readings and averages, the jump to a station; the page's parameters with the ellipsoids
    ' of the reference systems; the book in degrees; averaged again within a wider distance tolerance.
    <Fact>
    Public Sub VisteParametriEMedie()
        ' riga and fuori start at -1, so a step that never ran makes their assertions fail instead
        ' of passing on a default of 0.
        Dim viste As New List(Of List(Of String)), ellissoidi As String = "", sfera As String = "", riga As Integer = -1, fuori As Integer = -1
        Dim guarda = Function(azione As Action(Of Form)) Su("frm_leggeFileLibretto", Sub(f)
                                                                                        viste.Add(Righe(f))
                                                                                        azione(f)
                                                                                    End Sub)
        ' The book is Ripetuto's copy of rilievo16.gsi with the two extra records of point 101.
        Libretto(Ripetuto(), Risponde(DialogResult.No), guarda(Sub(f) Voce(f, "VisualizzaTutteLeMisureToolStripMenuItem")),
                 guarda(Sub(f)
                            ' Selecting the first station scrolls the grid to it. The first
                            ' displayed row, read next, is asserted to be 0.
                            C(Of ComboBox)(f, "cmb_stazioni").SelectedIndex = 0
                            riga = C(Of DataGridView)(f, "DataGridViewMisure").FirstDisplayedScrollingRowIndex
                            ' Back to the averaged view. The next snapshot is asserted equal to
                            ' the first one.
                            Voce(f, "VisualizzaMisureMediateToolStripMenuItem")
                        End Sub), guarda(Sub(f) Invoca(f, "DataGridViewMisure_CellClick", New DataGridViewCellEventArgs(0, 1))),
                 Su("frm_PaginaLibretto", Sub(p) Invoca(p, "PictureBoxParametriLibretto_Click", EventArgs.Empty)),
                 Su("frm_ParametriLibretto", Sub(r)
                                                 ' The ellipsoid names are read before one is chosen,
                                                 ' so the list is exactly what the dialog offers.
                                                 ellissoidi = String.Join(",", C(Of ComboBox)(r, "ComboBoxEllissoidi").Items.Cast(Of String))
                                                 C(Of ComboBox)(r, "ComboBoxEllissoidi").SelectedItem = "Bessel 1841"
                                                 C(Of TextBox)(r, "TextBoxLatitudine").Text = "45"
                                                 Clicca(r, "btnAvanti")
                                                 ' The radius is read after Avanti, so it is the
                                                 ' value the button left in the box for Bessel 1841
                                                 ' at latitude 45.
                                                 sfera = C(Of TextBox)(r, "TextBoxSferaLocale").Text
                                             End Sub), Su("frm_PaginaLibretto", Sub(p) Clicca(p, "btnAnnulla")),
                 Su("frm_leggeFileLibretto", Sub(f) Voce(f, "ParametriDiLavoroToolStripMenuItem")),
                 Su("frm_leggeFileLibretto", Sub(f)
                                                 ' Index 1 turns the book to degrees. 120 gon × 0.9 =
                                                 ' 108°, and 98 gon × 0.9 = 88.2° = 88°12'. These are
                                                 ' the values in the next snapshot.
                                                 C(Of ComboBox)(f, "listRappresentazioneAngolare").SelectedIndex = 1
                                                 Clicca(f, "btnAvanti")
                                             End Sub), guarda(Sub(f) Voce(f, "CalcolaMedieToolStripMenuItem")),
                 Su("frm_leggeFileLibretto", Sub(f)
                                                 ' The horizontal-distance tolerance is set before
                                                 ' the averages are computed again.
                                                 C(Of TextBox)(f, "TextBoxTolleranzaDT").Text = "0.001"
                                                 Clicca(f, "btnAvanti")
                                             End Sub), Risponde(DialogResult.No), guarda(Sub(f)
                                                                  ' contaFt is private to the form and read by
                                                                  ' reflection. It is the count the averaging left
                                                                  ' after the new tolerance.
                                                                  fuori = CInt(f.GetType.GetField("contaFt", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                                                                  Voce(f, "EsceToolStripMenuItem")
                                                              End Sub), Risponde(DialogResult.Yes))
        ' Row counts: averaged; all readings; averaged again; in degrees; averaged again after the
        ' recomputation, with 101's readings apart.
        Assert.Equal({2, 3, 2, 2, 3}, viste.Select(Function(v) v.Count))
        ' The third row of the all-readings view.
        Assert.Equal("|100|1.500|101|1.600|50.00200|100.00000|50.006", viste(1)(2))
        Assert.Equal(viste(0), viste(2))
        Assert.Equal(0, riga)
        Assert.Equal("Null,WGS 84,GRS 1980,International 1924,Bessel 1841", ellissoidi)
        Assert.Equal("6356007.462", sfera)
        Assert.Equal("|100|1.500|102|1.600|108°0'0.00""|88°12'0.00""|30.020", viste(3)(1))
        ' out of the new tolerance, the readings of 101 are shown apart
        Assert.Equal(2, fuori)
    End Sub

    ' Known points from a text file with semicolons (station 100 and point 101), then point 102
    ' from the job's points.
    <Fact>
    Public Sub PuntiNotiDaFileEDalLavoro()
        ' A fresh GUID-named folder holds the known-points file, so runs do not share it.
        Dim file As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName, "noti.txt")
        IO.File.WriteAllLines(file, {"100;1000;2000;100", "101;1035.36;2035.36;99.9;casa"})
        Dim noti As New List(Of String)
        Dim guarda = Function(azione As Action(Of Form)) Su("frm_leggeFileLibretto", Sub(f)
                                                                                        Dim b = VarGlobal.FieldBook(0)
                                                                                        ' Records the station type, the station's east, and
                                                                                        ' for the first two points their type, north and
                                                                                        ' description.
                                                                                        noti.Add(String.Join(" ", b.TipoStazione, b.CoordinateStazione.x, String.Join(",", Enumerable.Range(0, 2).Select(Function(k) b.TipoPunto(k) & "/" & b.CoordinatePunto(k).y & "/" & b.InfoPunto(k)))))
                                                                                        azione(f)
                                                                                    End Sub)
        ' Host comes before the point is added, since it is the host's document that receives
        ' point 102.
        Host()
        Dim p As CubeDoc.Types.PuntoTopo = CadHost.Host.Documento.GetPuntiTopo.AddNewPoint()
        ' Point 102 goes into the job before the book is opened, so the "read from the job"
        ' command has it to load. Its north of 1990.7 is what the second snapshot shows.
        p.Nome = "102" : p.Pos.x = 1028.5 : p.Pos.y = 1990.7 : p.Pos.z = 100.8
        ' OK answers the message after the known points are loaded from the file. The job's points
        ' are then read, with their own OK.
        Libretto("rilievo16.gsi", PuntiNoti(file).Concat({Risponde(DialogResult.OK), guarda(Sub(f) Voce(f, "LeggeDaLavoroPresenteToolStripMenuItem")), Risponde(DialogResult.OK),
                 guarda(Sub(f) Voce(f, "EsceToolStripMenuItem")), Risponde(DialogResult.Yes)}).ToArray)
        ' known (type 2): the station's east, each point's north and description
        Assert.Equal({"2 1000 2/2035.36/casa,0/0/", "2 1000 2/2035.36/casa,2/1990.7/"}, noti)
    End Sub

    ' The book's points into the job: in the points grid point 101 renamed 101A and moved east,
    ' point 102 (its second row) deleted; then the host adds them to its document.
    <Fact>
    Public Sub PuntiDelLibrettoNelLavoro()
        ' Each entry holds grid cells 1 and 2 of every row of the points grid: the point's name
        ' and its east.
        Dim griglie As New List(Of List(Of String))
        Dim punti = Function(azione As Action(Of Form)) Su("frm_leggeFileLibretto", Sub(f)
                                                                                       griglie.Add(C(Of DataGridView)(f, "DataGridViewPunti").Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Skip(1).Take(2).Select(Function(x) CStr(x.Value).Trim))).ToList)
                                                                                       azione(f)
                                                                                   End Sub)
        ' The insert command and Yes on its message box come before any edit of the points grid.
        Libretto("rilievo16.gsi", Su("frm_leggeFileLibretto", Sub(f) Voce(f, "InserisciLibrettoNelLavoroToolStripMenuItem")), Risponde(DialogResult.Yes),
                 punti(Sub(f) Invoca(f, "DataGridViewPunti_CellClick", New DataGridViewCellEventArgs(1, 1))),
                 Su("frm_ModificaCoordinate", Sub(m)
                                                  C(Of TextBox)(m, "txt_nome_punto").Text = "101A"
                                                  C(Of TextBox)(m, "txt_coord_x").Text = "1036"
                                                  ' The edit dialog renames 101 to 101A and sets its
                                                  ' east to 1036, then confirms.
                                                  Clicca(m, "btn_sel")
                                              End Sub), punti(Sub(f) Invoca(f, "DataGridViewPunti_CellClick", New DataGridViewCellEventArgs(1, 2))),
                 Su("frm_ModificaCoordinate", Sub(m) Invoca(m, "PictureBoxCancellaPunto_Click", EventArgs.Empty)), Risponde(DialogResult.Yes),
                 punti(Sub(f) Clicca(f, "btnAvanti")))
        ' Before the edits, 101 and 102 show an east of 0.000.
        Assert.Equal({"100|1000.000", "101|0.000", "102|0.000"}, griglie(0))
        ' griglie(2) is taken after the deletion; griglie(1), after the rename, is not checked.
        Assert.Equal({"100|1000.000", "101A|1036.000"}, griglie(2))
        ' Only the last three lines of the host's view are compared, so earlier output from the
        ' host does not matter.
        Assert.Equal({"Punto 100 codice : 1000; 2000; 100", "Punto 101A codice : 1036; 0; 99.9", "Libretto rilievo16.gsi: 2 punti nel lavoro"},
                     Finestra.Vista.Items.Cast(Of String).Skip(Finestra.Vista.Items.Count - 3))
    End Sub

    ' The book's sketch options saved all on, then the polar links turned off.
    <Fact>
    Public Sub SchemaLibrettoTogliePolare()
        Dim h = Host()
        ' The temporary folder may not exist yet, and WriteAllText does not create folders.
        Directory.CreateDirectory(h.CartellaTemp)
        ' Every flag on, so the only change after the dialog can come from the polar box.
        File.WriteAllText(Path.Combine(h.CartellaTemp, "SchemaLibretto.txt"), "True;True;1;2;3;True;True")
        Passi(Su("frm_SchemaLibretto", Sub(s)
                                           C(Of CheckBox)(s, "ckbPolare").Checked = False
                                           Clicca(s, "btnAvanti")
                                       End Sub))
        h.Esegui("Schema libretto")
        ' Only the second field changes, so ckbPolare maps to that field of the saved line.
        Assert.Equal("True;False;1;2;3;True;True", File.ReadAllText(Path.Combine(h.CartellaTemp, "SchemaLibretto.txt")))
    End Sub

    ' The import's report in 001's viewer, saved in the folder of the book's file (one outside the
    ' temporary folder, whose reports the book does not list); the book's list of reports opens it.
    <Fact>
    Public Sub ReportDelLibrettoSalvatoERiaperto()
        ' tipi collects each editor's TypeFile, and testi collects the text of every line on all
        ' its pages.
        Dim h = Host(), testi As New List(Of String), elenco As New List(Of String), tipi As New List(Of Short)
        ' The job folder keeps its trailing separator, because every path below is built by
        ' concatenating onto it.
        h.CartellaLavoro = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Lavori", Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(h.CartellaLavoro)
        ' The book is copied into the job folder, so the report is saved next to the book's file.
        File.Copy(Ripetuto(), h.CartellaLavoro & "ripetuto.gsi")
        ' vedi reads the editor first, runs the action, and then closes the editor so the next
        ' step can find its window.
        Dim vedi = Function(azione As Action(Of ThEditor.frmEditor)) Su("frmEditor", Sub(e)
                                                                                         Dim ed = CType(e, ThEditor.frmEditor)
                                                                                         tipi.Add(ed.TypeFile)
                                                                                         testi.AddRange(ed.Pagine.SelectMany(Function(pg) pg).Select(Function(x) x.Testo))
                                                                                         azione(ed)
                                                                                         e.Close()
                                                                                     End Sub)
        ' The first editor is the import's report. It is saved as relazione.prt in the job folder
        ' before the report list is opened.
        Libretto(h.CartellaLavoro & "ripetuto.gsi", {Risponde(DialogResult.Yes), vedi(Sub(e) e.SalvaReport(h.CartellaLavoro & "relazione.prt")),
                 Su("frm_leggeFileLibretto", Sub(f) Voce(f, "VisualizzaReprortToolStripMenuItem")),
                 Su("frm_selezionaReport", Sub(s)
                                               elenco.AddRange(C(Of ListBox)(s, "ListBoxReport").Items.Cast(Of String))
                                               Clicca(s, "btnAvanti")
                                           End Sub), vedi(Sub(e) Return)}.Concat(Esce()).ToArray)
        ' The list shows only the saved report.
        Assert.Equal({"relazione.prt"}, elenco)
        ' The import's editor reports TypeFile 2 and the reopened file reports 6.
        Assert.Equal({2S, 6S}, tipi)
        ' Searching from index 1 for the first line finds it again at half the count, so the
        ' reopened report has exactly the lines of the first one. For example, with 40 lines each,
        ' the first line reappears at index 40 = 80 \ 2.
        Assert.Equal(testi.Count \ 2, testi.IndexOf(testi(0), 1))
        Assert.Contains("101", testi)
        ' The job folder under the user profile is removed at the end.
        Directory.Delete(h.CartellaLavoro, True)
    End Sub

    ' The import's report saved in the book's folder under a name with capitals: the book's list
    ' of reports gives that name and opens the file.
    <Fact>
    Public Sub ReportDelLibrettoConMaiuscole()
        Dim h = Host(), visti As New List(Of String)
        h.CartellaLavoro = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Lavori", Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(h.CartellaLavoro)
        File.Copy(Ripetuto(), h.CartellaLavoro & "ripetuto.gsi")
        Dim vedi = Function(azione As Action(Of ThEditor.frmEditor)) Su("frmEditor", Sub(e)
                                                                                         Dim ed = CType(e, ThEditor.frmEditor)
                                                                                         visti.Add(ed.OpenFile & " " & File.Exists(ed.OpenFile))
                                                                                         azione(ed)
                                                                                         e.Close()
                                                                                     End Sub)
        ' The report name has a capital, so the list and the reopened path must keep its case.
        Libretto(h.CartellaLavoro & "ripetuto.gsi", {Risponde(DialogResult.Yes), vedi(Sub(e) e.SalvaReport(h.CartellaLavoro & "Relazione.prt")),
                 Su("frm_leggeFileLibretto", Sub(f) Voce(f, "VisualizzaReprortToolStripMenuItem")),
                 Su("frm_selezionaReport", Sub(s)
                                               ' The list gives the name with its capital, exactly
                                               ' as saved.
                                               Assert.Equal({"Relazione.prt"}, C(Of ListBox)(s, "ListBoxReport").Items.Cast(Of String))
                                               Clicca(s, "btnAvanti")
                                           End Sub), vedi(Sub(e) Return)}.Concat(Esce()).ToArray)
        ' The second editor opened the file under its exact-case name, and the file exists there.
        ' On a case-sensitive file system, a lower-cased name would not exist.
        Assert.Equal(h.CartellaLavoro & "Relazione.prt True", visti(1))
        Directory.Delete(h.CartellaLavoro, True)
    End Sub

    ' The description of point 101 picked from the list of descriptions (data/geo_info.txt).
    <Fact>
    Public Sub DescrizioneDallaLista()
        Dim lista As New List(Of String), griglia As List(Of String) = Nothing
        ' Cell (0, 0) opens the page of row 1, which is point 101's row.
        Libretto("rilievo16.gsi", Su("frm_leggeFileLibretto", Sub(f) Invoca(f, "DataGridViewMisure_CellClick", New DataGridViewCellEventArgs(0, 0))),
                 Su("frm_PaginaLibretto", Sub(p) Invoca(p, "pct_infoPunto_Click", EventArgs.Empty)),
                 Su("frm_listaInformazioni", Sub(l)
                                                 lista.AddRange(C(Of ListBox)(l, "lst_informazioni").Items.Cast(Of String))
                                                 ' Index 2 is the third entry, "Ciglio strada", as
                                                 ' the assertion on the list shows.
                                                 C(Of ListBox)(l, "lst_informazioni").SelectedIndex = 2
                                                 Clicca(l, "btn_sel")
                                             End Sub), Su("frm_PaginaLibretto", Sub(p) Clicca(p, "btnAvanti")),
                 Su("frm_leggeFileLibretto", Sub(f)
                                                 ' Cell 8 of each row holds the point's description.
                                                 griglia = C(Of DataGridView)(f, "DataGridViewMisure").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(8).Value)).ToList
                                                 Voce(f, "EsceToolStripMenuItem")
                                             End Sub), Risponde(DialogResult.Yes))
        Assert.Equal({"Albero", "Chiodo", "Ciglio strada"}, lista.Take(3))
        ' If turns a Nothing cell into "", so the untouched second row compares as empty.
        Assert.Equal({"Ciglio strada", ""}, griglia.Select(Function(v) If(v, "").Trim))
    End Sub

    ' Only the station's description changed on the page of row 1 (point 101, 5 m away on both
    ' faces) and confirmed: one undo step, which gives the book back as read.
    <Fact>
    Public Sub ModificaStazioneEAnnulla()
        Dim info As New List(Of String), undo As New List(Of Integer)
        ' Each snapshot records the station's description and the form's private undo counter
        ' before the step acts.
        Dim guarda = Function(azione As Action(Of Form)) Su("frm_leggeFileLibretto", Sub(f)
                                                                                        info.Add(VarGlobal.FieldBook(0).InfoStazione)
                                                                                        undo.Add(CInt(f.GetType.GetField("ContaUndo", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                                                                        azione(f)
                                                                                    End Sub)
        Host()
        Dim gsi As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName, "vicino.gsi")
        ' Both distance words are replaced by the same text, so the two faces of 101 give the same
        ' distance.
        File.WriteAllText(gsi, File.ReadAllText(Prova("rilievo16.gsi")).Replace("31..00+0000000000050000", "31..00+0000000000005000").Replace("31..00+0000000000050004", "31..00+0000000000005000"))
        Libretto(gsi, guarda(Sub(f) Invoca(f, "DataGridViewMisure_CellClick", New DataGridViewCellEventArgs(0, 0))),
                 Su("frm_PaginaLibretto", Sub(p)
                                              C(Of TextBox)(p, "txt_infostazione").Text = "pilastro"
                                              Clicca(p, "btnAvanti")
                                          End Sub), Risponde(DialogResult.Yes),
                 guarda(Sub(f) Invoca(f, "PictureBoxUndo_Click", EventArgs.Empty)), Risponde(DialogResult.OK),
                 guarda(Sub(f) Voce(f, "EsceToolStripMenuItem")), Risponde(DialogResult.Yes))
        ' The description as read, after the page edit, and after one undo.
        Assert.Equal({"", "pilastro", ""}, info)
        ' The counter is 1 after the page is confirmed, so the whole edit makes a single undo
        ' step.
        Assert.Equal({0, 1, 0}, undo)
    End Sub

    ' A new target height on the page of row 1, undone with its undo snapshot cut short in the
    ' first point's line: the restore says it failed.
    <Fact>
    Public Sub AnnullaConUndoRovinato()
        Dim testi As New List(Of String)
        ' This step is used twice, for the two message boxes the undo raises. It keeps each text
        ' and answers OK.
        Dim messaggio = Su("MessageBoxForm", Sub(m)
                                                 testi.Add(CStr(m.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m)))
                                                 m.DialogResult = DialogResult.OK
                                             End Sub)
        Libretto("rilievo16.gsi", Su("frm_leggeFileLibretto", Sub(f) Invoca(f, "DataGridViewMisure_CellClick", New DataGridViewCellEventArgs(0, 0))),
                 Su("frm_PaginaLibretto", Sub(p)
                                              C(Of TextBox)(p, "txt_Hpalina").Text = "1.7"
                                              Clicca(p, "btnAvanti")
                                          End Sub),
                 Su("frm_leggeFileLibretto", Sub(f)
                                                 ' Substring(14) drops "FieldBookUndo_", and Val
                                                 ' reads the leading digits, so
                                                 ' "FieldBookUndo_12.tmp" gives 12. Sorting
                                                 ' numerically puts 10 after 9, where a string sort
                                                 ' would put "10" first.
                                                 Dim undo As String = Directory.GetFiles(Finestra.CartellaTemp, "FieldBookUndo_*.tmp").OrderBy(Function(x) CInt(Val(Path.GetFileName(x).Substring(14)))).Last
                                                 ' The same Encoding.Default is used to read and to
                                                 ' write, so the remaining bytes are written back as
                                                 ' they were read.
                                                 Dim righe As String() = File.ReadAllLines(undo, System.Text.Encoding.Default)
                                                 righe(7) = String.Join(Chr(1), righe(7).Split(Chr(1)).Take(3))
                                                 File.WriteAllLines(undo, righe.Take(8), System.Text.Encoding.Default)
                                                 Invoca(f, "PictureBoxUndo_Click", EventArgs.Empty)
                                             End Sub), messaggio, messaggio,
                 Su("frm_leggeFileLibretto", Sub(f) Voce(f, "EsceToolStripMenuItem")), Risponde(DialogResult.Yes))
        ' The first message box starts with message 11141.
        Assert.StartsWith(AppShared.MsgLoader.GetMsg(11141), testi(0))
    End Sub

    ' A book whose last station (200) has no readings, a station 300 added by hand after it, then
    ' a new target height on the page of row 1, undone: the book comes back whole, no error.
    <Fact>
    Public Sub AnnullaConStazioneSenzaLetture()
        Dim viste As New List(Of List(Of String)), testi As New List(Of String), nomi As String = ""
        Dim guarda = Function(azione As Action(Of Form)) Su("frm_leggeFileLibretto", Sub(f)
                                                                                        viste.Add(Righe(f))
                                                                                        azione(f)
                                                                                    End Sub)
        Host()
        Dim gsi As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName, "vuota.gsi")
        ' Station 200 is appended with no reading after it.
        File.WriteAllText(gsi, File.ReadAllText(Prova("rilievo16.gsi")) & "*110006+0000000000000200 84..10+0000000001050000 85..10+0000000002000000 86..10+0000000000100000 88..10+0000000000001500" & vbCrLf)
        ' viste gets five snapshots: before the manual mode, before the new station, after station
        ' 300, after the height edit, and after the undo.
        Libretto(gsi, guarda(Sub(f) Voce(f, "ToolStripMenuManuale")), guarda(Sub(f) Clicca(f, "btn_NuovaStazione")),
                 Su("frm_PaginaLibretto", Sub(p)
                                              ' The new station 300 gets a single reading to point
                                              ' 301.
                                              C(Of TextBox)(p, "txt_nomestazione").Text = "300"
                                              C(Of TextBox)(p, "txt_NomePunto").Text = "301"
                                              Clicca(p, "btnAvanti")
                                          End Sub),
                 guarda(Sub(f) Invoca(f, "DataGridViewMisure_CellClick", New DataGridViewCellEventArgs(0, 0))),
                 Su("frm_PaginaLibretto", Sub(p)
                                              C(Of TextBox)(p, "txt_Hpalina").Text = "1.7"
                                              Clicca(p, "btnAvanti")
                                          End Sub),
                 guarda(Sub(f) Invoca(f, "PictureBoxUndo_Click", EventArgs.Empty)),
                 Su("MessageBoxForm", Sub(m)
                                          testi.Add(CStr(m.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m)))
                                          m.DialogResult = DialogResult.OK
                                      End Sub),
                 guarda(Sub(f)
                            nomi = String.Join(" ", VarGlobal.FieldBook.Select(Function(b) b.NomeStazione))
                            Voce(f, "EsceToolStripMenuItem")
                        End Sub), Risponde(DialogResult.Yes))
        ' Station 200, which has no readings, is still in the book after the undo.
        Assert.Equal("100 200 300", nomi)
        ' viste(2) is the grid right after station 300 was added, and its last row reads point
        ' 301.
        Assert.Equal("301", viste(2).Last.Split("|"c)(3))
        ' viste(3) shows the edited target height, 1.700, in row 1.
        Assert.Equal("1.700", viste(3)(0).Split("|"c)(4))
        ' The undo raises exactly one message box, message 40215.
        Assert.Equal({AppShared.MsgLoader.GetMsg(40215)}, testi)
        ' After the undo, the grid equals the one taken before the height edit, station 300
        ' included.
        Assert.Equal(viste(2), viste(4))
    End Sub

    ' Known points 100 and 101 from a file on a book whose last station (200) has no readings,
    ' then the known points undone: both are loaded, then all back to measured.
    <Fact>
    Public Sub PuntiNotiConStazioneSenzaLettureEAnnulla()
        Dim file As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName, "noti.txt")
        IO.File.WriteAllLines(file, {"100;1000;2000;100", "101;1035.36;2035.36;99.9"})
        Dim gsi As String = Path.Combine(Path.GetDirectoryName(file), "vuota.gsi"), tipi As New List(Of String), testo As String = Nothing
        Dim guarda = Function(azione As Action(Of Form)) Su("frm_leggeFileLibretto", Sub(f)
                                                                                        ' Records the station's type, the first point's
                                                                                        ' type, and its east.
                                                                                        tipi.Add(VarGlobal.FieldBook(0).TipoStazione & " " & VarGlobal.FieldBook(0).TipoPunto(0) & " " & VarGlobal.FieldBook(0).CoordinatePunto(0).x)
                                                                                        azione(f)
                                                                                    End Sub)
        Host()
        IO.File.WriteAllText(gsi, IO.File.ReadAllText(Prova("rilievo16.gsi")) & "*110006+0000000000000200 84..10+0000000001050000 85..10+0000000002000000 86..10+0000000000100000 88..10+0000000000001500" & vbCrLf)
        Libretto(gsi, PuntiNoti(file).Concat({Risponde(DialogResult.OK), guarda(Sub(f) Voce(f, "AnnullaPuntiNotiToolStripMenuItem")),
                 Su("MessageBoxForm", Sub(m)
                                          testo = CStr(m.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m))
                                          m.DialogResult = DialogResult.OK
                                      End Sub),
                 guarda(Sub(f) Voce(f, "EsceToolStripMenuItem")), Risponde(DialogResult.Yes)}).ToArray)
        ' After the undo, both types go back to 0, while the first point's east stays 1035.36.
        Assert.Equal({"2 2 1035.36", "0 0 1035.36"}, tipi)
        ' The undo command's message box shows message 40200.
        Assert.Equal(AppShared.MsgLoader.GetMsg(40200), testo)
    End Sub

    ' On that book a station 101 added by hand after 200, reading 100; station 100 moved on the
    ' page of row 1: point 100 of station 101 moves with it.
    <Fact>
    Public Sub StazioneSpostataDopoStazioneSenzaLetture()
        Dim est As Double = 0
        Host()
        Dim gsi As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName, "vuota.gsi")
        File.WriteAllText(gsi, File.ReadAllText(Prova("rilievo16.gsi")) & "*110006+0000000000000200 84..10+0000000001050000 85..10+0000000002000000 86..10+0000000000100000 88..10+0000000000001500" & vbCrLf)
        ' Manual mode, then a new station 101 whose single reading is to point 100.
        Libretto(gsi, Su("frm_leggeFileLibretto", Sub(f) Voce(f, "ToolStripMenuManuale")), Su("frm_leggeFileLibretto", Sub(f) Clicca(f, "btn_NuovaStazione")),
                 Su("frm_PaginaLibretto", Sub(p)
                                              C(Of TextBox)(p, "txt_nomestazione").Text = "101"
                                              C(Of TextBox)(p, "txt_NomePunto").Text = "100"
                                              Clicca(p, "btnAvanti")
                                          End Sub),
                 Su("frm_leggeFileLibretto", Sub(f) Invoca(f, "DataGridViewMisure_CellClick", New DataGridViewCellEventArgs(0, 0))),
                 Su("frm_PaginaLibretto", Sub(p)
                                              ' Only the station's east changes, to 1010.
                                              C(Of TextBox)(p, "txt_estStazione").Text = "1010"
                                              Clicca(p, "btnAvanti")
                                          End Sub), Risponde(DialogResult.Yes),
                 Su("frm_leggeFileLibretto", Sub(f)
                                                 ' FieldBook(2) is the third station: 100, 200, then
                                                 ' 101. Its first point is 100, so its east follows
                                                 ' the station that was moved.
                                                 est = VarGlobal.FieldBook(2).CoordinatePunto(0).x
                                                 Voce(f, "EsceToolStripMenuItem")
                                             End Sub), Risponde(DialogResult.Yes))
        Assert.Equal(1010.0, est)
    End Sub

    ' Point 101 read twice on face I, the first time with the faces swapped (zenith 300): the
    ' two readings are averaged into one row with zenith 100, none out of tolerance.
    <Fact>
    Public Sub MediaConPrimaLetturaAFacceScambiate()
        ' The host is started before Prova is used to build the file.
        CadHost.Host.Avvia()
        Dim gsi As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName, "scambiata.gsi")
        ' The new book keeps the first line of rilievo16.gsi and adds the two readings of 101.
        File.WriteAllLines(gsi, {File.ReadAllLines(Prova("rilievo16.gsi"))(0),
                                 "*110002+0000000000000101 21.322+0000000005000000 22.322+0000000030000000 31..00+0000000000050000 87..10+0000000000001600",
                                 "*110003+0000000000000101 21.322+0000000005000000 22.322+0000000010000000 31..00+0000000000050000 87..10+0000000000001600"})
        Dim griglia As List(Of String) = Nothing, fuori As Integer = -1
        ' No answers the first message box, then the grid and the private count are read.
        Libretto(gsi, Risponde(DialogResult.No), Su("frm_leggeFileLibretto", Sub(f)
                                                                               griglia = Righe(f)
                                                                               fuori = CInt(f.GetType.GetField("contaFt", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                                                                               Voce(f, "EsceToolStripMenuItem")
                                                                           End Sub), Risponde(DialogResult.Yes))
        ' A count of 0 means the two readings were paired within tolerance.
        Assert.Equal(0, fuori)
        Assert.Equal("|100|1.500|101|1.600|50.00000|100.00000|50.000", Assert.Single(griglia))
    End Sub

    ' Known points from a file whose line for 102 has no description after the line of 101
    ' with one: 102 keeps its own (empty) description.
    <Fact>
    Public Sub PuntiNotiDaFileDescrizioneNonRiportata()
        Dim file As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName, "noti.txt")
        IO.File.WriteAllLines(file, {"101;1035.36;2035.36;99.9;casa", "102;1028.5;1990.7;100.8"})
        Dim info As String() = Nothing
        Libretto("rilievo16.gsi", PuntiNoti(file).Concat({Risponde(DialogResult.OK),
                 Su("frm_leggeFileLibretto", Sub(f)
                                                 ' Only the first two points are read, and If turns
                                                 ' Nothing into "", so a missing description and an
                                                 ' empty one compare the same.
                                                 info = VarGlobal.FieldBook(0).InfoPunto.Take(2).Select(Function(x) If(x, "")).ToArray
                                                 Voce(f, "EsceToolStripMenuItem")
                                             End Sub), Risponde(DialogResult.Yes)}).ToArray)
        Assert.Equal({"casa", ""}, info)
    End Sub

End Class
