Imports System.Reflection
Imports LibrettoMisure

' The field book's editing handlers, its GSI and IDX exports and its calculations, from the host's
' commands on a book imported from a GSI file.
Public Class Libretto2Tests
    Inherits ProvaLibretto

    ''' <summary>
    ''' Builds the step that answers a message box with OK: a form type name paired with an action,
    ''' the same shape as the literal ("MessageBoxForm", ...) entries passed to Libretto. Setting
    ''' DialogResult on a form shown modally closes it, so the action both answers the box and
    ''' dismisses it.
    ''' </summary>
    Private Shared Function Ok() As (String, Action(Of Form))
        Return ("MessageBoxForm", Sub(m) m.DialogResult = DialogResult.OK)
    End Function

    ''' <summary>
    ''' Runs the book form's undo the way its toolbar picture does, by invoking the private click
    ''' handler through reflection with the form itself as sender. GetMethod returns Nothing for an
    ''' unknown name, so renaming PictureBoxUndo_Click makes every test using this throw a
    ''' NullReferenceException instead of failing an assertion.
    ''' </summary>
    Private Shared Sub Indietro(ByVal f As Form)
        f.GetType.GetMethod("PictureBoxUndo_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Reads a private instance field by name and returns it as Object, so the caller converts it
    ''' (ContaUndo goes through CInt). As in Indietro, a wrong name makes GetField return Nothing
    ''' and GetValue throw.
    ''' </summary>
    Private Shared Function Campo(ByVal f As Form, ByVal nome As String) As Object
        Return f.GetType.GetField(nome, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    ' Insert before row 1, renumber both rows, a new station by hand with its observation, then
    ' undo each step back to the book as read; a cancelled page leaves no undo step.
    <Fact>
    Public Sub InserisceRinumeraENuovaStazioneConUndo()
        ' viste and undo grow together, one entry each time a guarda step runs. Index i of both
        ' lists therefore describes the same moment: the rows shown and the undo count before that
        ' step's action. The nine guarda steps below give the nine entries, 0 to 8, that the
        ' assertions check.
        Dim viste As New List(Of List(Of String)), undo As New List(Of Integer)
        ' A page step that types the observed point's name and confirms; it is used for the
        ' inserted observation 150.
        Dim pagina = Function(nome As String) Su("frm_PaginaLibretto", Sub(p)
                                                                           C(Of TextBox)(p, "txt_NomePunto").Text = nome
                                                                           Clicca(p, "btnAvanti")
                                                                       End Sub)
        ' Cancels the page opened by btn_nuovaOsservazione. Entries 4 and 5 both read undo 3,
        ' which is how the test shows that the cancel added no undo step.
        Dim annulla = Su("frm_PaginaLibretto", Sub(p) Clicca(p, "btnAnnulla"))
        ' Records the state first and runs the action only afterwards, so each snapshot is the
        ' book before that step acts, not after.
        Dim guarda = Function(azione As Action(Of Form)) Su("frm_leggeFileLibretto", Sub(f)
                                                                                        viste.Add(Righe(f))
                                                                                        undo.Add(CInt(Campo(f, "ContaUndo")))
                                                                                        azione(f)
                                                                                    End Sub)
        ' Order of steps and their snapshots: 0 as read, then insert 150 before the first row; 1
        ' after the insert, then rename from P7 by 2; 2 after the rename, then manual mode; 3
        ' unchanged with undo still 2, then new station 200 with 201; 4 after it, then the
        ' cancelled observation; 5, 6 and 7, each followed by an undo and its OK box; 8 before
        ' exiting and confirming with Yes.
        Libretto("rilievo16.gsi",
                 guarda(Sub(f) Voce(f, "ToolStripMenuInserireOsservazione")), pagina("150"),
                 guarda(Sub(f)
                            ' Sets the private bound Rmax to 1 so the rename covers only the first
                            ' two rows: 150 becomes P7 and 101 becomes P7 + 2 = P9, while 102
                            ' keeps its name, as viste(2) checks.
                            f.GetType.GetField("Rmax", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, 1)
                            Voce(f, "ToolStripMenuRinominaPuntiOsservati")
                        End Sub), Su("frm_numeraPunti", Sub(n)
                                                            ' Start name and increment: P7, then P9, with the
                                                            ' numeric part advancing by 2 for each row.
                                                            C(Of TextBox)(n, "txt_nomenuovo").Text = "P7"
                                                            C(Of TextBox)(n, "txt_incremento").Text = "2"
                                                            Clicca(n, "btnAvanti")
                                                        End Sub),
                 guarda(Sub(f) Voce(f, "ToolStripMenuManuale")), guarda(Sub(f) Clicca(f, "btn_NuovaStazione")),
                 Su("frm_PaginaLibretto", Sub(p)
                                              C(Of TextBox)(p, "txt_nomestazione").Text = "200"
                                              C(Of TextBox)(p, "txt_NomePunto").Text = "201"
                                              Clicca(p, "btnAvanti")
                                          End Sub),
                 guarda(Sub(f) Clicca(f, "btn_nuovaOsservazione")), annulla,
                 guarda(Sub(f) Indietro(f)), Ok(), guarda(Sub(f) Indietro(f)), Ok(),
                 guarda(Sub(f) Indietro(f)), Ok(), guarda(Sub(f) Voce(f, "EsceToolStripMenuItem")),
                 ("MessageBoxForm", Sub(m) m.DialogResult = DialogResult.Yes))
        ' Rows are "|"-joined cells: column 1 holds the station and column 3 the observed point.
        ' The book as read is therefore station 100 with points 101 and 102.
        Assert.Equal({"100|101", "100|102"}, viste(0).Select(Function(r) String.Join("|", r.Split("|"c)(1), r.Split("|"c)(3))))
        ' The inserted observation sits before 101, not after it.
        Assert.Equal({"150", "101", "102"}, viste(1).Select(Function(r) r.Split("|"c)(3)))
        Assert.Equal({"P7", "P9", "102"}, viste(2).Select(Function(r) r.Split("|"c)(3)))
        ' The last row after the hand-entered station holds station 200, the value 1.000 in column
        ' 2 and point 201, all taken from the page filled in above.
        Assert.Equal("200|1.000|201", String.Join("|", viste(4).Last.Split("|"c).Skip(1).Take(3)))
        ' Trace of the undo count: 0 as read, 1 after the insert, 2 after the rename, still 2
        ' after switching to manual mode, 3 after the new station, and still 3 after the cancelled
        ' page. It then drops to 2, 1 and 0 as each of the three undos removes one step.
        Assert.Equal({0, 1, 2, 2, 3, 3, 2, 1, 0}, undo)
        ' Each snapshot taken after an undo matches the one taken just before the step it
        ' reverses. viste(6) follows the first undo and equals viste(2), which was taken before
        ' the new station was added.
        Assert.Equal(viste(2), viste(6))
        Assert.Equal(viste(1), viste(7))
        ' The third undo brings back exactly the rows read from the file.
        Assert.Equal(viste(0), viste(8))
    End Sub

    ' Each export of a book read from GSI-16, read back, gives the same book.
    <Theory>
    <InlineData("ToolStripMenuGSI16bit")>
    <InlineData("ToolStripMenuGSI8bit")>
    Public Sub EsportaGSIERilegge(ByVal comando As String)
        ' prima holds the rows read from the 16-bit GSI file and dopo the rows read back from the
        ' exported file; the two lists are compared whole.
        Dim prima As List(Of String) = Nothing, dopo As List(Of String) = Nothing
        ' A new folder for each run, named by a GUID in the 32-digit N format, so the two theory
        ' cases never write the same export file.
        Dim file As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName, "esportato.gsi")
        ' Returns two steps as an array: element 0 runs the given action on the book form and then
        ' its exit command, and element 1 answers the exit question with Yes. Callers may take
        ' either element on its own.
        Dim esci = Function(azione As Action(Of Form)) {Su("frm_leggeFileLibretto", Sub(f)
                                                                                       azione(f)
                                                                                       Voce(f, "EsceToolStripMenuItem")
                                                                                   End Sub), ("MessageBoxForm", Sub(m) m.DialogResult = DialogResult.Yes)}
        ' The first book exports with the command under test and answers the export's message with
        ' OK; when the form appears again it is only closed. esci(Nothing) is used only for
        ' element 1, which never calls the action.
        Libretto("rilievo16.gsi", Su("frm_leggeFileLibretto", Sub(f)
                                                                  prima = Righe(f)
                                                                  Voce(f, comando)
                                                              End Sub), Scrive(file, False), Ok(), esci(Sub(f) Return)(0), esci(Nothing)(1))
        ' The exported file is reopened through the same import path, and its snapshot is taken
        ' just before exit.
        Libretto(file, esci(Sub(f) dopo = Righe(f)))
        ' Checking for two rows keeps an empty import from passing trivially. Assert.Equal on the
        ' lists then compares each row's full text, so any cell lost or rounded in the 8-bit or
        ' 16-bit form fails.
        Assert.Equal(2, prima.Count)
        Assert.Equal(prima, dopo)
    End Sub

    ' The IDX export: angles in gon, one METEO header, each point once, the slopes of each station.
    <Fact>
    Public Sub EsportaIDX()
        ' The same per-run folder scheme as in the GSI export test.
        Dim file As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName, "esportato.idx")
        ' Adds a point to VarGlobal.boxPoint before the book is read. The POINTS check below
        ' expects only 1, 2 and 3, so this entry must neither appear in the export nor shift its
        ' numbering.
        VarGlobal.boxPoint.Add("punto di un libretto letto prima")
        Libretto("rilievo16.gsi", Su("frm_leggeFileLibretto", Sub(f) Voce(f, "ToolStripMenuItemExpIDX")), Scrive(file, False), Ok(),
                 Su("frm_leggeFileLibretto", Sub(f) Voce(f, "EsceToolStripMenuItem")), ("MessageBoxForm", Sub(m) m.DialogResult = DialogResult.Yes))
        ' Tabs become spaces and each line is trimmed, so the assertions match the text whatever
        ' its indentation.
        Dim righe As List(Of String) = IO.File.ReadAllLines(file).Select(Function(r) r.Replace(vbTab, " ").Trim).ToList
        Assert.Contains("ANGULAR GRADS", righe)
        Assert.Contains("ELEMENTS (StnNo, StnID, Date, DryTemp, AtmPress, RefCoeff)", righe)
        Assert.Contains("""NN"", , 0, ZENITH;", righe)
        ' Takes the lines strictly between POINTS and END POINTS and the first comma-separated
        ' field of each. These are the book's three points, numbered 1 to 3, each listed once.
        Assert.Equal({"1", "2", "3"}, righe.SkipWhile(Function(r) Not r.StartsWith("POINTS")).Skip(1).TakeWhile(Function(r) r <> "END POINTS").Select(Function(r) r.Split(","c)(0)))
        ' Takes the lines between SLOPE and END SLOPE, with runs of spaces collapsed to one so
        ' column padding does not matter. Each slope line starts with the POINTS number of its
        ' target (101 is 2, 102 is 3) and its quoted name, followed by six-decimal values. The
        ' 98.000000 on 102's line is the zenith the detail calculation reduces with.
        Assert.Equal({"2, ""101"", 50.001000, 100.000000, 50.002000, 1.600000, """";", "3, ""102"", 120.000000, 98.000000, 30.020000, 1.600000, """";"},
                     righe.SkipWhile(Function(r) Not r.StartsWith("SLOPE")).Skip(1).TakeWhile(Function(r) r <> "END SLOPE").Select(Function(r) System.Text.RegularExpressions.Regex.Replace(r, " +", " ")))
    End Sub

    ' Detail points of the book from the starting orientation: the report through the viewer, the
    ' computed points into the job (102, at zenith 98 gon, from its horizontal distance).
    <Fact>
    Public Sub CalcoloDettaglio()
        ' vertici, report and visto are filled inside the steps and checked only after the whole
        ' step sequence has run.
        Dim vertici As List(Of String) = Nothing, report As String = Nothing, visto As String = Nothing
        ' Path through the forms: the detail command; on the calculation form, btn_trasferisce
        ' before btnAvanti; accepting the starting orientation; reading the results and opening
        ' the report; closing the viewer; confirming; and finally inserting the book into the job
        ' and confirming that dialog.
        Libretto("rilievo16.gsi", Su("frm_leggeFileLibretto", Sub(f) Voce(f, "DettaglioToolStripMenuItem")),
                 Su("frm_CalcoliTopografici", Sub(k)
                                                  Clicca(k, "btn_trasferisce")
                                                  Clicca(k, "btnAvanti")
                                              End Sub), Su("frm_OrientamentoPartenza", Sub(o) Clicca(o, "btnAvanti")),
                 Su("frm_CalcoliTopografici", Sub(k)
                                                  vertici = C(Of ListBox)(k, "lst_vertici").Items.Cast(Of String).ToList
                                                  ' The report file already exists in
                                                  ' Finestra.CartellaTemp once the results are shown,
                                                  ' before btn_report is pressed.
                                                  report = IO.File.ReadAllText(Path.Combine(Finestra.CartellaTemp, "reportDetail.prt"))
                                                  Clicca(k, "btn_report")
                                              End Sub), Su("frmEditor", Sub(v)
                                                                            ' GetField without binding flags finds only public
                                                                            ' members, so OpenFile is read here as a public
                                                                            ' instance field of the viewer.
                                                                            visto = CStr(v.GetType.GetField("OpenFile").GetValue(v))
                                                                            v.Close()
                                                                        End Sub), Su("frm_CalcoliTopografici", Sub(k) Clicca(k, "btn_conferma")),
                 Su("frm_leggeFileLibretto", Sub(f) Voce(f, "InserisciLibrettoNelLavoroToolStripMenuItem")),
                 Su("frm_leggeFileLibretto", Sub(f) Clicca(f, "btnAvanti")))
        ' Only the starting station 100 is listed as a vertex, shown with the ● prefix.
        Assert.Equal({"● 100"}, vertici)
        Assert.Contains("101", report)
        Assert.EndsWith("reportDetail.prt", visto)
        ' Each job line is "Punto <name> codice : " followed by ';'-separated values, east first.
        ' 1035.357 is 1000 plus 50.002 × sin 50.001 gon ≈ 35.357, using the angle and distance the
        ' IDX test lists for 101.
        Assert.Contains("Punto 101 codice : 1035.357", String.Join(vbLf, Finestra.Vista.Items.Cast(Of String)))
        ' For 102 the slope value 30.02 is first reduced by the 98 gon zenith: 30.02 × sin 98 gon
        ' ≈ 30.005, and 30.005 × sin 120 gon ≈ 28.536 east.
        Assert.Contains("Punto 102 codice : 1028.536", String.Join(vbLf, Finestra.Vista.Items.Cast(Of String)))
    End Sub

    ' The same detail calculation on the book with a last station (200) that has no readings: no
    ' error on the way, the same points into the job.
    <Fact>
    Public Sub CalcoloDettaglioConStazioneSenzaLetture()
        ' A WinForms timer ticks on the UI thread, so it keeps firing while the calculation's
        ' modal dialogs run their message loop. At 100 ms no stray box waits long.
        Dim testi As New List(Of String), t As New Timer With {.Interval = 100}
        ' any message box on the way is noted and closed
        AddHandler t.Tick, Sub()
                               ' Only visible, still unanswered boxes are taken, so the same box
                               ' is not noted twice across ticks. ToList copies the matches first,
                               ' because answering a box closes it and changes OpenForms while the
                               ' collection is being walked.
                               For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x.GetType.Name = "MessageBoxForm" AndAlso x.DialogResult = DialogResult.None).ToList
                                   ' The box's text is kept in testi so that a failure shows what
                                   ' the box said.
                                   testi.Add(CStr(m.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m)))
                                   m.DialogResult = DialogResult.OK
                               Next
                           End Sub
        Host()
        Dim gsi As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName, "vuota.gsi")
        ' The shipped book plus one station record for 200 with no observations after it; since
        ' this is the last line, station 200 has no readings at all.
        File.WriteAllText(gsi, File.ReadAllText(Prova("rilievo16.gsi")) & "*110006+0000000000000200 84..10+0000000001050000 85..10+0000000002000000 86..10+0000000000100000 88..10+0000000000001500" & vbCrLf)
        Libretto(gsi, Su("frm_leggeFileLibretto", Sub(f) Voce(f, "DettaglioToolStripMenuItem")),
                 Su("frm_CalcoliTopografici", Sub(k)
                                                  Clicca(k, "btn_trasferisce")
                                                  ' The timer runs only from btnAvanti until the
                                                  ' results appear, so only boxes raised by the
                                                  ' calculation itself are noted.
                                                  t.Start()
                                                  Clicca(k, "btnAvanti")
                                              End Sub), Su("frm_OrientamentoPartenza", Sub(o) Clicca(o, "btnAvanti")),
                 Su("frm_CalcoliTopografici", Sub(k)
                                                  t.Stop()
                                                  Clicca(k, "btn_conferma")
                                              End Sub),
                 Su("frm_leggeFileLibretto", Sub(f) Voce(f, "InserisciLibrettoNelLavoroToolStripMenuItem")),
                 Su("frm_leggeFileLibretto", Sub(f) Clicca(f, "btnAvanti")))
        ' No box was raised at all, and the job gets the same 101 and 102 as it does from the book
        ' without 200.
        Assert.Empty(testi)
        Assert.Contains("Punto 101 codice : 1035.357", String.Join(vbLf, Finestra.Vista.Items.Cast(Of String)))
        Assert.Contains("Punto 102 codice : 1028.536", String.Join(vbLf, Finestra.Vista.Items.Cast(Of String)))
    End Sub

    ' On that book a station 101 added by hand (after 200), reading 102: the detail calculation
    ' places it from 100; the reading of 101 from 100 deleted, calculated again: 101 is no longer
    ' placed and does not go into the job.
    <Fact>
    Public Sub CalcoloDettaglioRipetutoDopoStazioneSenzaLetture()
        ' The four steps of one detail calculation, from the menu to btn_conferma, reused twice
        ' through Concat.
        Dim calcolo = {Su("frm_leggeFileLibretto", Sub(f) Voce(f, "DettaglioToolStripMenuItem")),
                       Su("frm_CalcoliTopografici", Sub(k)
                                                        Clicca(k, "btn_trasferisce")
                                                        Clicca(k, "btnAvanti")
                                                    End Sub), Su("frm_OrientamentoPartenza", Sub(o) Clicca(o, "btnAvanti")),
                       Su("frm_CalcoliTopografici", Sub(k) Clicca(k, "btn_conferma"))}
        ' Holds the TipoStazione of FieldBook(2), the third station block (100, 200, then the
        ' hand-added 101), noted after each calculation.
        Dim tipi As New List(Of Short)
        Host()
        Dim gsi As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName, "vuota.gsi")
        File.WriteAllText(gsi, File.ReadAllText(Prova("rilievo16.gsi")) & "*110006+0000000000000200 84..10+0000000001050000 85..10+0000000002000000 86..10+0000000000100000 88..10+0000000000001500" & vbCrLf)
        ' Order: switch to manual entry, add station 101 reading 102 after 200, calculate, delete
        ' the first row, calculate again, then insert into the job. Everything is one array, so
        ' the steps run strictly in this order.
        Libretto(gsi, {Su("frm_leggeFileLibretto", Sub(f) Voce(f, "ToolStripMenuManuale")), Su("frm_leggeFileLibretto", Sub(f) Clicca(f, "btn_NuovaStazione")),
                 Su("frm_PaginaLibretto", Sub(p)
                                              C(Of TextBox)(p, "txt_nomestazione").Text = "101"
                                              C(Of TextBox)(p, "txt_NomePunto").Text = "102"
                                              Clicca(p, "btnAvanti")
                                          End Sub)}.Concat(calcolo).Concat(
                 {Su("frm_leggeFileLibretto", Sub(f)
                                                  tipi.Add(VarGlobal.FieldBook(2).TipoStazione)
                                                  ' Setting all four bounds to 0 selects only row 0,
                                                  ' column 0: the reading of 101 from 100, which the
                                                  ' delete removes after the Yes below.
                                                  For Each v In {("Rmin", 0), ("Rmax", 0), ("Cmin", 0), ("Cmax", 0)}
                                                      f.GetType.GetField(v.Item1, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, v.Item2)
                                                  Next
                                                  Voce(f, "ToolStripMenuCancellaRigheSelezionate")
                                              End Sub), ("MessageBoxForm", Sub(m) m.DialogResult = DialogResult.Yes)}).Concat(calcolo).Concat(
                 {Su("frm_leggeFileLibretto", Sub(f)
                                                  tipi.Add(VarGlobal.FieldBook(2).TipoStazione)
                                                  Voce(f, "InserisciLibrettoNelLavoroToolStripMenuItem")
                                              End Sub),
                  Su("frm_leggeFileLibretto", Sub(f) Clicca(f, "btnAvanti"))}).ToArray)
        ' The type is 1 after the first calculation, when 101 is placed from 100, and 0 after the
        ' second, once the reading that placed it is gone.
        Assert.Equal({1S, 0S}, tipi)
        ' Keeps only the job's point lines, so no other line in the view can match.
        Dim punti = Finestra.Vista.Items.Cast(Of String).Where(Function(r) r.StartsWith("Punto ")).ToList
        Assert.Contains(punti, Function(r) r.StartsWith("Punto 102 codice : 1028.536"))
        ' 101 stays out of the job, while 102 keeps the value it has in the other detail tests.
        Assert.DoesNotContain(punti, Function(r) r.StartsWith("Punto 101 "))
    End Sub

    ' Station 100 reads 200, and 200 is set up last with no readings: the calculation places 200
    ' from 100, lists it as not calculated and ends; 200 goes into the job.
    <Fact>
    Public Sub CalcoloDettaglioUltimaStazioneSenzaLetture()
        Dim nonCalcolate As List(Of String) = Nothing
        Host()
        Dim gsi As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName, "vuota.gsi")
        ' Appends two readings of 200 to station 100's observations, then a station record for 200
        ' whose 84, 85 and 86 words are all zero and after which nothing follows.
        File.WriteAllText(gsi, File.ReadAllText(Prova("rilievo16.gsi")) & "*110006+0000000000000200 21.322+0000000010000000 22.322+0000000010000000 31..00+0000000000050000 87..10+0000000000001600" & vbCrLf &
                          "*110007+0000000000000200 21.322+0000000030000000 22.322+0000000030000000 31..00+0000000000050000 87..10+0000000000001600" & vbCrLf &
                          "*110008+0000000000000200 84..10+0000000000000000 85..10+0000000000000000 86..10+0000000000000000 88..10+0000000000001500" & vbCrLf)
        Libretto(gsi, Su("frm_leggeFileLibretto", Sub(f) Voce(f, "DettaglioToolStripMenuItem")),
                 Su("frm_CalcoliTopografici", Sub(k)
                                                  Clicca(k, "btn_trasferisce")
                                                  Clicca(k, "btnAvanti")
                                              End Sub), Su("frm_OrientamentoPartenza", Sub(o) Clicca(o, "btnAvanti")),
                 Su("frm_CalcoliTopografici", Sub(k)
                                                  nonCalcolate = C(Of ListBox)(k, "lst_nonCalcolate").Items.Cast(Of String).ToList
                                                  Clicca(k, "btn_conferma")
                                              End Sub),
                 Su("frm_leggeFileLibretto", Sub(f) Voce(f, "InserisciLibrettoNelLavoroToolStripMenuItem")),
                 Su("frm_leggeFileLibretto", Sub(f) Clicca(f, "btnAvanti")))
        ' 200 is the only entry among the stations not calculated: it is placed as a point from
        ' 100 but has no readings of its own to calculate.
        Assert.Equal({"200"}, nonCalcolate)
        ' Takes the values after the colon of 200's job line, split on ';'.
        Dim valori = Finestra.Vista.Items.Cast(Of String).First(Function(r) r.StartsWith("Punto 200 codice : ")).Split(":"c)(1).Split(";"c)
        ' Val reads each value's leading number, Math.Round keeps three decimals and the default
        ' Double format drops trailing zeros, so 1050.000 is compared as "1050". The coordinates
        ' therefore come from 100's readings, not from the zeroed station record.
        Assert.Equal("1050;2000", String.Join(";", valori.Take(2).Select(Function(v) Math.Round(Val(v), 3))))
    End Sub

    ' The calculation's report saved over itself in the viewer: the form keeps that file as its
    ' report and shows it again.
    <Fact>
    Public Sub CalcoloDettaglioReportSalvatoERivisto()
        ' visti keeps, for each time the viewer opens, its file type, its file path and whether
        ' that file exists.
        Dim visti As New List(Of String), salvato As String = Nothing
        ' vedi's step casts the form to the viewer type, notes its state before the action and
        ' closes it afterwards, so both viewings are recorded the same way.
        Dim vedi = Function(azione As Action(Of ThEditor.frmEditor)) Su("frmEditor", Sub(v)
                                                                                         Dim ed = CType(v, ThEditor.frmEditor)
                                                                                         visti.Add(ed.TypeFile & " " & ed.OpenFile & " " & File.Exists(ed.OpenFile))
                                                                                         azione(ed)
                                                                                         v.Close()
                                                                                     End Sub)
        Libretto("rilievo16.gsi", Su("frm_leggeFileLibretto", Sub(f) Voce(f, "DettaglioToolStripMenuItem")),
                 Su("frm_CalcoliTopografici", Sub(k)
                                                  Clicca(k, "btn_trasferisce")
                                                  Clicca(k, "btnAvanti")
                                              End Sub), Su("frm_OrientamentoPartenza", Sub(o) Clicca(o, "btnAvanti")),
                 Su("frm_CalcoliTopografici", Sub(k) Clicca(k, "btn_report")),
                 vedi(Sub(e)
                          ' Saves the report under the name it was opened with; NomeReport
                          ' afterwards is the name the calculation form is expected to have taken
                          ' over.
                          e.SalvaReport(e.OpenFile)
                          salvato = e.NomeReport
                      End Sub),
                 Su("frm_CalcoliTopografici", Sub(k)
                                                  ' This check runs inside the step because the form's
                                                  ' NomeReport must already match when the form comes
                                                  ' back, before the report is opened a second time.
                                                  Assert.Equal(salvato, CType(k, frm_CalcoliTopografici).NomeReport)
                                                  Clicca(k, "btn_report")
                                              End Sub), vedi(Sub(e) Return),
                 Su("frm_CalcoliTopografici", Sub(k) Clicca(k, "btn_conferma")),
                 Su("frm_leggeFileLibretto", Sub(f) Voce(f, "InserisciLibrettoNelLavoroToolStripMenuItem")),
                 Su("frm_leggeFileLibretto", Sub(f) Clicca(f, "btnAvanti")))
        ' Two viewings with identical type, path and existence: the second opening shows the saved
        ' file, which still exists as reportDetail.prt.
        Assert.Equal(2, visti.Count)
        Assert.Equal(visti(0), visti(1))
        Assert.EndsWith("reportDetail.prt True", visti(1))
    End Sub

    ' The detail calculation cancelled at its starting orientation and undone, its undo snapshot
    ' with the first point's line cut short: the restore fails and says so.
    <Fact>
    Public Sub CalcoloDettaglioAnnullatoConUndoRovinato()
        Dim testo As String = Nothing
        Libretto("rilievo16.gsi", Su("frm_leggeFileLibretto", Sub(f) Voce(f, "DettaglioToolStripMenuItem")),
                 Su("frm_CalcoliTopografici", Sub(k)
                                                  Clicca(k, "btn_trasferisce")
                                                  Clicca(k, "btnAvanti")
                                              End Sub),
                 Su("frm_OrientamentoPartenza", Sub(o)
                                                    ' Finds the newest undo file. The name after the
                                                    ' 14-character FieldBookUndo_ prefix is read with
                                                    ' Val, so "12.tmp" gives 12 and the files sort by
                                                    ' number, with 12 after 9 rather than in text order.
                                                    Dim undo As String = Directory.GetFiles(Finestra.CartellaTemp, "FieldBookUndo_*.tmp").OrderBy(Function(x) CInt(Val(Path.GetFileName(x).Substring(14)))).Last
                                                    ' The file is read and written with
                                                    ' Encoding.Default, so every line except the
                                                    ' shortened one goes back byte for byte.
                                                    Dim righe As String() = File.ReadAllLines(undo, System.Text.Encoding.Default)
                                                    ' The eighth line keeps only its first three
                                                    ' Chr(1)-separated fields.
                                                    righe(7) = String.Join(Chr(1), righe(7).Split(Chr(1)).Take(3))
                                                    ' All lines after the eighth are dropped as well, so
                                                    ' the snapshot ends on the shortened line.
                                                    File.WriteAllLines(undo, righe.Take(8), System.Text.Encoding.Default)
                                                    ' Cancelling at the starting orientation is what
                                                    ' puts the damaged undo file back into use.
                                                    Clicca(o, "btnAnnulla")
                                                End Sub), Risponde(DialogResult.Yes),
                 Su("MessageBoxForm", Sub(m)
                                          ' The box's private text field is read before the box is
                                          ' answered, so the assertion sees the message itself.
                                          testo = CStr(m.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m))
                                          m.DialogResult = DialogResult.OK
                                      End Sub),
                 Su("frm_leggeFileLibretto", Sub(f) Voce(f, "EsceToolStripMenuItem")), Risponde(DialogResult.Yes))
        ' xUnit's StartsWith takes the expected start first: the text must begin with message
        ' 11141 and may continue after it.
        Assert.StartsWith(AppShared.MsgLoader.GetMsg(11141), testo)
    End Sub

    ' Station 100 and its points 201 and 202 known; their orientations, 399.999 and 0 gon, lie on
    ' both sides of 0/400, so point 103 (50 gon to the right of 201, 10 m) falls north-east.
    <Fact>
    Public Sub CalcoloDettaglioOrientamentiSuZero()
        Dim cartella As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim gsi As String = Path.Combine(cartella, "zero.gsi"), noti As String = Path.Combine(cartella, "noti.txt"), punto As String = Nothing
        ' Station 100 with three readings: 201 and 202 for the orientation, then 103 at 10 m.
        File.WriteAllLines(gsi, {"*110001+0000000000000100 84..10+0000000001000000 85..10+0000000002000000 86..10+0000000000100000 88..10+0000000000001500",
                                 "*110002+0000000000000201 21.322+0000000001000000 22.322+0000000010000000 31..00+0000000000100000 87..10+0000000000001500",
                                 "*110003+0000000000000202 21.322+0000000011000000 22.322+0000000010000000 31..00+0000000000100000 87..10+0000000000001500",
                                 "*110004+0000000000000103 21.322+0000000006000000 22.322+0000000010000000 31..00+0000000000010000 87..10+0000000000001500"})
        ' Known points as name;east;north;height. 201 lies 0.0016 m west of due north of 100, so
        ' its azimuth is just under 400 gon, while 202 lies due east.
        File.WriteAllLines(noti, {"100;1000;2000;100", "201;999.9984;2100;100", "202;1100;2000;100"})
        ' Unlike the detail tests on books without known points, no frm_OrientamentoPartenza step
        ' follows btnAvanti here.
        Libretto(gsi, PuntiNoti(noti).Concat({Ok(), Su("frm_leggeFileLibretto", Sub(f) Voce(f, "DettaglioToolStripMenuItem")),
                 Su("frm_CalcoliTopografici", Sub(k)
                                                  Clicca(k, "btn_trasferisce")
                                                  Clicca(k, "btnAvanti")
                                              End Sub),
                 Su("frm_CalcoliTopografici", Sub(k)
                                                  ' CoordinatePunto(2) of the first station is its
                                                  ' third reading, point 103.
                                                  Dim c = VarGlobal.FieldBook(0).CoordinatePunto(2)
                                                  punto = Math.Round(c.x, 2) & ";" & Math.Round(c.y, 2)
                                                  Clicca(k, "btn_conferma")
                                              End Sub),
                 Su("frm_leggeFileLibretto", Sub(f) Voce(f, "InserisciLibrettoNelLavoroToolStripMenuItem")),
                 Su("frm_leggeFileLibretto", Sub(f) Clicca(f, "btnAvanti"))}).ToArray)
        ' 1007.07;2007.07 is 10 m at 50 gon from 1000;2000: 10 × sin 45° ≈ 7.07 on both axes. An
        ' orientation near 200 gon, which a plain mean of values on both sides of 0/400 would
        ' give, would put 103 south-west instead.
        Assert.Equal("1007.07;2007.07", punto)
    End Sub

    ' A traverse on a made-up square loop of 100 m whose last side is 1 cm long: closed on its
    ' starting station (the misclosure in the report) or open on the first three stations. Station
    ' 2 is set up 15 cm low (0 forward, -0.15 back); point 201, seen from the last setup, is not
    ' computed: only the computed stations go into the job, each once, 1 with its own coordinates.
    <Theory>
    <InlineData(5, "Punto 4", "1100;2000", "0.010", "1 2 3 4")>
    <InlineData(3, "Punto 3", "1100;2100", Nothing, "1 2 3")>
    Public Sub CalcoloPoligonale(ByVal vertici As Integer, ByVal punto As String, ByVal coordinate As String, ByVal chiusura As String, ByVal nomi As String)
        Dim report As String() = Nothing
        Host()
        Dim gsi As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName, "poligonale.gsi")
        ' The greedy pattern rewrites the last 1500 on the line holding 110006, which is the 15 cm
        ' lowering of station 2. The appended line adds the reading of 201 from the last setup.
        File.WriteAllText(gsi, System.Text.RegularExpressions.Regex.Replace(File.ReadAllText(Prova("poligonale.gsi")), "(110006.*)1500", "${1}1350") &
                          "*110024+0000000000000201 21.322+0000000005000000 22.322+0000000010000000 31..00+0000000000010000 87..10+0000000000001500" & vbLf)
        Libretto(gsi, Su("frm_leggeFileLibretto", Sub(f) Voce(f, "PoligonaleToolStripMenuItem")),
                 Su("frm_CalcoliTopografici", Sub(k)
                                                  ' Stations are picked in list order. With 5 the loop
                                                  ' returns to its starting station and the traverse
                                                  ' is closed; with 3 it stays open.
                                                  For i As Integer = 0 To vertici - 1
                                                      C(Of ListBox)(k, "lst_stazioni").SelectedIndex = i
                                                  Next
                                                  Clicca(k, "btnAvanti")
                                                  ' Read before the viewer opens, from the report file
                                                  ' the calculation has just written.
                                                  report = IO.File.ReadAllLines(Path.Combine(Finestra.CartellaTemp, "reportDetail.prt"))
                                                  Clicca(k, "btn_report")
                                              End Sub), Su("frmEditor", Sub(v) v.Close()), Su("frm_CalcoliTopografici", Sub(k) Clicca(k, "btn_conferma")),
                 Su("frm_leggeFileLibretto", Sub(f) Voce(f, "InserisciLibrettoNelLavoroToolStripMenuItem")),
                 Su("frm_leggeFileLibretto", Sub(f) Clicca(f, "btnAvanti")))
        ' The misclosure value sits four lines below the heading that matches message 40340.
        ' IndexOf gives -1 when the heading is absent, as for the open traverse, and the expected
        ' value is then Nothing.
        Dim riga As Integer = Array.IndexOf(report, AppShared.MsgLoader.GetMsg(40340))
        ' In the closed case the value is 0.010, the 1 cm of the loop's short last side.
        Assert.Equal(chiusura, If(riga < 0, Nothing, report(riga + 4)))
        ' the first line of the point is its station, computed
        Dim valori = Finestra.Vista.Items.Cast(Of String).First(Function(r) r.StartsWith(punto & " codice : ")).Split(":"c)(1).Split(";"c)
        ' Closed, Punto 4 is at 1100;2000; open, the last computed station, Punto 3, is at
        ' 1100;2100.
        Assert.Equal(coordinate, String.Join(";", valori.Take(2).Select(Function(v) Math.Round(Val(v), 3))))
        Dim punti = Finestra.Vista.Items.Cast(Of String).Where(Function(r) r.StartsWith("Punto ")).ToList
        ' Names are the second space-separated word of each point line, so this checks the order
        ' and count of stations and requires 201 to be absent.
        Assert.Equal(nomi, String.Join(" ", punti.Select(Function(r) r.Split(" "c)(1))))
        ' Station 1 goes into the job with its own coordinates, unchanged by the traverse.
        Assert.Contains("Punto 1 codice : 1000; 2000; 100", punti)
        ' 100.075 is 100 plus half of the 0.15 m by which station 2's height word was lowered.
        Assert.Equal(100.075, Math.Round(Val(punti.First(Function(r) r.StartsWith("Punto 2 ")).Split(";"c)(2)), 3))
    End Sub

    ' The same loop closed on station 1 with the first setup's readings turned by 100 gon: with no
    ' known orientation the reading to 2 (100 gon) is the starting azimuth, so 2 falls east of 1.
    <Fact>
    Public Sub CalcoloPoligonaleChiusaAzimutDallaLettura()
        Dim stazioni As String = Nothing
        Host()
        Dim gsi As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName, "poligonale.gsi")
        ' In the second to fifth lines of the shipped traverse, the eight characters at offset 40
        ' are replaced, turning those readings; everything before and after the slice is kept.
        Dim righe As String() = File.ReadAllLines(Prova("poligonale.gsi"))
        For Each r In {(1, "10000000"), (2, "30000000"), (3, "20000000"), (4, "00000000")}
            righe(r.Item1) = righe(r.Item1).Substring(0, 40) & r.Item2 & righe(r.Item1).Substring(48)
        Next
        File.WriteAllLines(gsi, righe)
        Libretto(gsi, Su("frm_leggeFileLibretto", Sub(f) Voce(f, "PoligonaleToolStripMenuItem")),
                 Su("frm_CalcoliTopografici", Sub(k)
                                                  For i As Integer = 0 To 4
                                                      C(Of ListBox)(k, "lst_stazioni").SelectedIndex = i
                                                  Next
                                                  Clicca(k, "btnAvanti")
                                                  ' The station coordinates of every FieldBook entry,
                                                  ' two decimals each, in book order.
                                                  stazioni = String.Join(" ", VarGlobal.FieldBook.Select(Function(b) Math.Round(b.CoordinateStazione.x, 2) & ";" & Math.Round(b.CoordinateStazione.y, 2)))
                                                  Clicca(k, "btn_conferma")
                                              End Sub),
                 Su("frm_leggeFileLibretto", Sub(f) Voce(f, "InserisciLibrettoNelLavoroToolStripMenuItem")),
                 Su("frm_leggeFileLibretto", Sub(f) Clicca(f, "btnAvanti")))
        ' With the reading to 2 at 100 gon taken as the azimuth, 2 lies 100 m east of 1. The loop
        ' then turns south, then west, and returns to 1000;2000 for the fifth, closing entry.
        Assert.Equal("1000;2000 1100;2000 1100;1900 1000;1900 1000;2000", stazioni)
    End Sub

    ' The same known orientations for a traverse 1-2-3 that starts due north of station 1 (the
    ' reading of 201) and goes straight on, 50 m a side.
    <Fact>
    Public Sub CalcoloPoligonaleOrientamentiSuZero()
        Dim cartella As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim gsi As String = Path.Combine(cartella, "zero.gsi"), noti As String = Path.Combine(cartella, "noti.txt"), stazioni As String = Nothing
        ' Station 1 reads 201, 202 and 2; then 2 reads back to 1 and on to 3; then 3 reads back to
        ' 2. 2's reading from 1 equals 201's, so the traverse leaves due north.
        File.WriteAllLines(gsi, {"*110001+0000000000000001 84..10+0000000001000000 85..10+0000000002000000 86..10+0000000000100000 88..10+0000000000001500",
                                 "*110002+0000000000000201 21.322+0000000001000000 22.322+0000000010000000 31..00+0000000000100000 87..10+0000000000001500",
                                 "*110003+0000000000000202 21.322+0000000011000000 22.322+0000000010000000 31..00+0000000000100000 87..10+0000000000001500",
                                 "*110004+0000000000000002 21.322+0000000001000000 22.322+0000000010000000 31..00+0000000000050000 87..10+0000000000001500",
                                 "*110005+0000000000000002 84..10+0000000000000000 85..10+0000000000000000 86..10+0000000000000000 88..10+0000000000001500",
                                 "*110006+0000000000000001 21.322+0000000000000000 22.322+0000000010000000 31..00+0000000000050000 87..10+0000000000001500",
                                 "*110007+0000000000000003 21.322+0000000020000000 22.322+0000000010000000 31..00+0000000000050000 87..10+0000000000001500",
                                 "*110008+0000000000000003 84..10+0000000000000000 85..10+0000000000000000 86..10+0000000000000000 88..10+0000000000001500",
                                 "*110009+0000000000000002 21.322+0000000000000000 22.322+0000000010000000 31..00+0000000000050000 87..10+0000000000001500"})
        ' The same known points as in the detail test on both sides of 0/400, with 1 in place of
        ' 100.
        File.WriteAllLines(noti, {"1;1000;2000;100", "201;999.9984;2100;100", "202;1100;2000;100"})
        Libretto(gsi, PuntiNoti(noti).Concat({Ok(), Su("frm_leggeFileLibretto", Sub(f) Voce(f, "PoligonaleToolStripMenuItem")),
                 Su("frm_CalcoliTopografici", Sub(k)
                                                  For i As Integer = 0 To 2
                                                      C(Of ListBox)(k, "lst_stazioni").SelectedIndex = i
                                                  Next
                                                  Clicca(k, "btnAvanti")
                                                  stazioni = String.Join(" ", VarGlobal.FieldBook.Select(Function(b) Math.Round(b.CoordinateStazione.x, 2) & ";" & Math.Round(b.CoordinateStazione.y, 2)))
                                                  Clicca(k, "btn_conferma")
                                              End Sub),
                 Su("frm_leggeFileLibretto", Sub(f) Voce(f, "InserisciLibrettoNelLavoroToolStripMenuItem")),
                 Su("frm_leggeFileLibretto", Sub(f) Clicca(f, "btnAvanti"))}).ToArray)
        ' The easts stay at 1000 for 50 m and 100 m north only if the orientation drawn from 201
        ' and 202 is taken near 0 gon.
        Assert.Equal("1000;2000 1000;2050 1000;2100", stazioni)
    End Sub

    ' A traverse 1-2-3 due north, 50 m a side, tied at both ends: station 3 known and oriented on
    ' 301 (north, read 200 gon) and 302 (east, read 300 gon): both give azimuth 0, so the
    ' orientations are within tolerance; also with 302 read 300.001 gon (azimuth 399.999, on the
    ' other side of 0/400).
    <Theory>
    <InlineData("0000000030000000")>
    <InlineData("0000000030000100")>
    Public Sub CalcoloPoligonaleVincolataOrientamentiUltimaStazione(ByVal lettura302 As String)
        Dim cartella As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim gsi As String = Path.Combine(cartella, "vincolata.gsi"), noti As String = Path.Combine(cartella, "noti.txt")
        Dim tipo As String = Nothing, avviso As String = Nothing
        ' Station 1 is oriented on 201, with legs of 50 m to 2 and on to 3; station 3, known, then
        ' reads 2, 301 and 302, the last reading coming from the theory data.
        File.WriteAllLines(gsi, {"*110001+0000000000000001 84..10+0000000001000000 85..10+0000000002000000 86..10+0000000000100000 88..10+0000000000001500",
                                 "*110002+0000000000000201 21.322+0000000010000000 22.322+0000000010000000 31..00+0000000000100000 87..10+0000000000001500",
                                 "*110003+0000000000000002 21.322+0000000000000000 22.322+0000000010000000 31..00+0000000000050000 87..10+0000000000001500",
                                 "*110004+0000000000000002 84..10+0000000000000000 85..10+0000000000000000 86..10+0000000000000000 88..10+0000000000001500",
                                 "*110005+0000000000000001 21.322+0000000000000000 22.322+0000000010000000 31..00+0000000000050000 87..10+0000000000001500",
                                 "*110006+0000000000000003 21.322+0000000020000000 22.322+0000000010000000 31..00+0000000000050000 87..10+0000000000001500",
                                 "*110007+0000000000000003 84..10+0000000001000000 85..10+0000000002100000 86..10+0000000000100000 88..10+0000000000001500",
                                 "*110008+0000000000000002 21.322+0000000000000000 22.322+0000000010000000 31..00+0000000000050000 87..10+0000000000001500",
                                 "*110009+0000000000000301 21.322+0000000020000000 22.322+0000000010000000 31..00+0000000000100000 87..10+0000000000001500",
                                 "*110010+0000000000000302 21.322+" & lettura302 & " 22.322+0000000010000000 31..00+0000000000100000 87..10+0000000000001500"})
        ' From 3 at 1000;2100, 301 lies 100 m north and 302 100 m east, so with their readings
        ' each gives the same azimuth for 3's zero direction.
        File.WriteAllLines(noti, {"1;1000;2000;100", "201;1100;2000;100", "3;1000;2100;100", "301;1000;2200;100", "302;1100;2100;100"})
        Libretto(gsi, PuntiNoti(noti).Concat({Ok(), Su("frm_leggeFileLibretto", Sub(f) Voce(f, "PoligonaleToolStripMenuItem")),
                 Su("frm_CalcoliTopografici", Sub(k)
                                                  For i As Integer = 0 To 2
                                                      C(Of ListBox)(k, "lst_stazioni").SelectedIndex = i
                                                  Next
                                                  Clicca(k, "btnAvanti")
                                                  ' The type and orientation-warning labels are read
                                                  ' before confirming, while the results are still
                                                  ' shown.
                                                  tipo = C(Of Label)(k, "lbl_tipo").Text
                                                  avviso = C(Of Label)(k, "lbl_avvisoOrientamenti").Text
                                                  Clicca(k, "btn_conferma")
                                              End Sub),
                 Su("frm_leggeFileLibretto", Sub(f) Voce(f, "InserisciLibrettoNelLavoroToolStripMenuItem")),
                 Su("frm_leggeFileLibretto", Sub(f) Clicca(f, "btnAvanti"))}).ToArray)
        Assert.Equal("POLIGONALE VINCOLATA", tipo)
        ' Both cases give the same message 40240: a reading 0.001 gon past 300 moves 302's
        ' orientation across 0/400 without changing the outcome.
        Assert.Equal(AppShared.MsgLoader.GetMsg(40240), avviso)
    End Sub

    ' A height typed as letters is refused and the dialog stays open for another try; cancelled
    ' then, the book keeps its heights.
    <Fact>
    Public Sub ModificaValoreRifiutaTesto()
        ' One snapshot before the edit and one at exit, taken the same way as in the undo test.
        Dim viste As New List(Of List(Of String))
        Dim guarda = Function(azione As Action(Of Form)) Su("frm_leggeFileLibretto", Sub(f)
                                                                                        viste.Add(Righe(f))
                                                                                        azione(f)
                                                                                    End Sub)
        Libretto("rilievo16.gsi", guarda(Sub(f)
                                             ' These bounds select only row 0, column 4, the
                                             ' single cell the edit applies to.
                                             For Each v In {("Rmin", 0), ("Rmax", 0), ("Cmin", 4), ("Cmax", 4)}
                                                 f.GetType.GetField(v.Item1, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, v.Item2)
                                             Next
                                             Voce(f, "ToolStripMenuModificaValore")
                                         End Sub),
                 Su("frm_modificaValore", Sub(m)
                                              ' Letters are refused with a message answered OK,
                                              ' after which the same dialog must come up again for
                                              ' the cancel step that follows.
                                              C(Of TextBox)(m, "TextBoxModifica").Text = "abc"
                                              Clicca(m, "btnAvanti")
                                          End Sub), Ok(), Su("frm_modificaValore", Sub(m) Clicca(m, "btnAnnulla")),
                 guarda(Sub(f) Voce(f, "EsceToolStripMenuItem")), ("MessageBoxForm", Sub(m) m.DialogResult = DialogResult.Yes))
        ' viste(0) before the edit and viste(1) at exit match, so neither the refused text nor the
        ' cancel changed any row.
        Assert.Equal(viste(0), viste(1))
    End Sub

End Class
