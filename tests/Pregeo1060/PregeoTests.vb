Imports System.Data.SQLite
Imports System.Reflection
Imports ICSharpCode.SharpZipLib.Zip
Imports Pregeo1060

''' <summary>
''' Tests the Pregeo commands of the host against a private copy of the shipped data. Host copies
''' every data file whose path mentions "pregeo" or "misurate" into a new temporary root and points
''' the host's archive, resources and temp folder there. It also puts a script named xdg-open at the
''' front of PATH, so every address the host opens is appended to Aperti. Modal forms are answered
''' through Rispondi callbacks and through timers (Quando, ScegliFile) that must be armed before the
''' button that opens them is pressed. Attendi pumps messages until a condition holds or 20 s pass.
''' </summary>
Public Class PregeoTests

    ''' <summary>
    ''' The temporary root of the current test, set by Host. Each test that calls Host gets a new
    ''' root, so changes to the archive never reach another test.
    ''' </summary>
    Private Radice As String
    ''' <summary>
    ''' The file the fake xdg-open appends to, with one line for each address it is given.
    ''' </summary>
    Private Aperti As String

    ''' <summary>
    ''' The host on copies of the shipped archive, extracts and misurate files in a temporary folder;
    ''' the browser (xdg-open) is a script that writes the address it is given to Aperti.
    ''' </summary>
    Private Function Host() As CadHost.MainForm
        CadHost.Host.Avvia()
        Radice = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        ' The filter looks at the whole path, so a match in any folder name copies every file
        ' beneath that folder.
        For Each f As String In Directory.GetFiles(CadHost.Host.CartellaDati, "*", SearchOption.AllDirectories).Where(Function(d) d.Contains("pregeo") OrElse d.Contains("misurate"))
            ' Keeps the path relative to CartellaDati. For example, pregeo/ArchivioPregeo.db3
            ' lands at Radice/pregeo/ArchivioPregeo.db3, which is the archive path given to the
            ' host below.
            Dim copia As String = Path.Combine(Radice, f.Substring(CadHost.Host.CartellaDati.Length))
            Directory.CreateDirectory(Path.GetDirectoryName(copia))
            File.Copy(f, copia)
        Next
        Aperti = Path.Combine(Radice, "aperti.txt")
        Directory.CreateDirectory(Path.Combine(Radice, "bin"))
        ' Lines are joined with LF so that sh reads the shebang. Using >> means each call adds a
        ' line instead of replacing the file.
        File.WriteAllText(Path.Combine(Radice, "bin", "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> " & Aperti & vbLf)
        ' Waits for chmod so the script is executable before the host can run it.
        Process.Start("chmod", "+x " & Path.Combine(Radice, "bin", "xdg-open")).WaitForExit()
        ' Prepending with the ":" separator makes this folder searched before any other xdg-open
        ' on the system. Every Host call adds one more folder in front.
        Environment.SetEnvironmentVariable("PATH", Path.Combine(Radice, "bin") & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return New CadHost.MainForm With {.ArchivioPregeo = Path.Combine(Radice, "pregeo", "ArchivioPregeo.db3"), .CartellaRisorse = Radice, .CartellaTemp = Path.Combine(Radice, "temp")}
    End Function

    ' runs azione once on the first visible form of that type name (Mono's message box and file dialog)
    Private Shared Sub Quando(ByVal tipo As String, ByVal azione As Action(Of Form))
        ' Polls every 50 ms and stops before running the action, so the action runs once, on the
        ' first matching form.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType.Name = tipo AndAlso x.Visible)
                               If f Is Nothing Then Exit Sub
                               t.Stop()
                               azione(f)
                           End Sub
        t.Start()
    End Sub

    ' the file dialog answered with a name, as typed by the user (its folder first: the dialog opens
    ' on the Desktop folder, missing here)
    Private Shared Sub ScegliFile(ByVal nome As String)
        ' Stops before typing, so the two clicks happen only once. The first confirm opens the
        ' folder and the second accepts the full path, which is why nome must include its folder.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim aperti = Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList
                               Dim d As Form = aperti.FirstOrDefault(Function(x) x.GetType.Name = "DialogForm")
                               If d Is Nothing Then Exit Sub
                               t.Stop()
                               Dim fd As Object = d.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d)
                               Dim campo = Function(n As String) GetType(FileDialog).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fd)
                               For Each voce As String In {Path.GetDirectoryName(nome), nome}
                                   CType(campo("fileNameComboBox"), ComboBox).Text = voce
                                   CType(campo("openSaveButton"), Button).PerformClick()
                               Next
                           End Sub
        t.Start()
    End Sub

    Private Shared Sub Seleziona(ByVal f As Form, ByVal chiave As String)
        ' Nodes are found by key anywhere in the tree.
        Dim albero As TreeView = CType(f.Controls.Find("TreeLib", True)(0), TreeView)
        ' Invokes the tree's protected OnNodeMouseClick with a left single click, so the form
        ' reacts as it would to a user's click on that node.
        GetType(TreeView).GetMethod("OnNodeMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(albero, {New TreeNodeMouseClickEventArgs(albero.Nodes.Find(chiave, True)(0), MouseButtons.Left, 1, 0, 0)})
    End Sub

    ' clicks a button of the form, showing first the tab page that holds it
    Private Shared Sub Premi(ByVal f As Form, ByVal nome As String)
        ' Only the button's direct parent is checked. A button nested deeper inside a page is
        ' clicked without its tab being selected.
        Dim pagina As TabPage = TryCast(f.Controls.Find(nome, True)(0).Parent, TabPage)
        If pagina IsNot Nothing Then CType(pagina.Parent, TabControl).SelectedTab = pagina
        Clicca(f, nome)
    End Sub

    Private Shared Function Testo(ByVal f As Form, ByVal nome As String) As String
        Return f.Controls.Find(nome, True)(0).Text
    End Function

    ''' <summary>
    ''' DoEvents lets timers, Rispondi callbacks and the host's work run while the test waits.
    ''' </summary>
    Private Function Attendi(ByVal condizione As Func(Of Boolean)) As Boolean
        Dim limite As Date = Now.AddSeconds(20)
        Do Until condizione() OrElse Now > limite
            Application.DoEvents()
        Loop
        ' The condition is checked once more after the deadline, so its final state decides the
        ' result.
        Return condizione()
    End Function

    <Fact>
    Public Sub PregeoMostraAnniLibrettiPuntiEstrattoESchema()
        Dim h As CadHost.MainForm = Host(), anni As String = "", punti As New List(Of String), schema As Image = Nothing, estratto As String = ""
        Rispondi(Of frm_gestlib)(Sub(f)
                                     ' Each year node is listed as its text, "/", and the text of
                                     ' its first child, joined with commas.
                                     anni = String.Join(",", CType(f.Controls.Find("TreeLib", True)(0), TreeView).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text & "/" & n.Nodes(0).Text))
                                     Seleziona(f, "A2023;1")
                                     punti = CType(f.Controls.Find("ListCoord", True)(0), ListView).Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(7).Text).ToList
                                     schema = CType(f.Controls.Find("PicEMF", True)(0), PictureBox).Image
                                     ' The preview callback is armed before BtnAnteEdm opens the
                                     ' preview, so it reads the text box and closes the window.
                                     Rispondi(Of frmAnteEDM)(Sub(a)
                                                                 estratto = Testo(a, "TxtEmp")
                                                                 a.Close()
                                                             End Sub)
                                     Premi(f, "BtnAnteEdm")
                                     f.Close()
                                 End Sub)
        h.Pregeo()
        Assert.Equal("2023/000123 (TM),2024/000456 (FR)", anni)
        Assert.Equal({"PF01/0010/H501 picchetto", "101 spigolo fabbricato", "102 Punto Pregeo"}, punti)
        Assert.NotNull(schema)
        Assert.StartsWith("6|INQUADRAMENTO|4641800.00|2311500.00|0.50|", estratto)
    End Sub

    <Fact>
    Public Sub ImportaLavoroPortaPuntiRasterEBaseNellaVista()
        Dim h As CadHost.MainForm = Host()
        Rispondi(Of frm_gestlib)(Sub(f)
                                     Seleziona(f, "A2023;1")
                                     Clicca(f, "btn_importa")
                                 End Sub)
        h.Esegui("Importa lavoro Pregeo")
        ' Except keeps the expected lines missing from the host's output, so an empty result means
        ' all six were written. The raster line uses the document's raster count at the time of
        ' the check.
        Assert.Empty({"Punto PF01/0010/H501 codice : 0; 0; 85.432",
                      "Punto 101 codice : 23.48; 150.21; 42.105",
                      "Punto 102 codice : 211.42; -61.73; 38.22",
                      "Raster " & CadHost.Host.Documento.GetEntRaster.GetCount & ": " & Path.Combine(Radice, "pregeo", "estratti", "H501_0010.png"),
                      "Base 2023_000123: sfondo 0",
                      "DAT: " & Path.Combine(Radice, "temp", "pregeo.dat") & " (8 righe)"}.Except(h.Vista.Items.Cast(Of String)))
        Dim r As CubeDoc.Types.RasterImage = CadHost.Host.Documento.GetEntRaster.EntRasterByIndex(CadHost.Host.Documento.GetEntRaster.GetCount)
        ' Checked as Single values. These are the scale and coordinates of the INQUADRAMENTO
        ' record, whose first coordinate becomes Origine.y and second becomes Origine.x.
        Assert.Equal({0.5F, 0.5F, 2311500.0F, 4641800.0F}, {r.FattScalaX, r.FattScalaY, CSng(r.Origine.x), CSng(r.Origine.y)})
        ' Fields in pregeo.pnt are separated by Chr(1). Field 1 holds 150.21 and field 2 holds
        ' 23.48, the reverse of the order in the host's line.
        Dim riga101() As String = File.ReadAllLines(Path.Combine(Radice, "temp", "pregeo.pnt")).First(Function(l) l.StartsWith("101" & Chr(1))).Split(Chr(1))
        Assert.Equal({"150.21", "23.48", "0.01", "0.015"}, {riga101(1), riga101(2), riga101(4), riga101(5)})
        Dim p101 As CubeDoc.Types.PuntoTopo = Enumerable.Range(1, CadHost.Host.Documento.GetPuntiTopo.GetCount).Select(Function(i) CadHost.Host.Documento.GetPuntiTopo.PointByIndex(i)).Last(Function(p) p.Nome = "101")
        ' The point takes field 5 (0.015) as sqmX and field 4 (0.01) as sqmY.
        Assert.Equal({0.015F, 0.01F}, {p101.sqmX, p101.sqmY})
    End Sub

    ' A submission with an extract image but no INQUADRAMENTO record, chosen after one that has it:
    ' its raster takes none of the previous submission's origin and scale.
    <Fact>
    Public Sub IlRasterSenzaInquadramentoNonRiprendeQuelloDelLibrettoPrima()
        Dim h As CadHost.MainForm = Host()
        ' Gives submission 2 the same extract image, so its raster is created even though it has
        ' no INQUADRAMENTO record.
        Using c As New SQLiteConnection("Data Source=" & h.ArchivioPregeo), cmd As New SQLiteCommand("UPDATE arch2 SET NomeFileEstrattoPNG = 'H501_0010.png' WHERE IDLibretto = 2", c)
            c.Open()
            cmd.ExecuteNonQuery()
        End Using
        Rispondi(Of frm_gestlib)(Sub(f)
                                     Seleziona(f, "A2023;1")
                                     ' Selecting submission 1 first loads its frame, so the zeros
                                     ' asserted below show that none of it carried over.
                                     Seleziona(f, "A2024;2")
                                     Clicca(f, "btn_importa")
                                 End Sub)
        h.Esegui("Importa lavoro Pregeo")
        Dim r As CubeDoc.Types.RasterImage = CadHost.Host.Documento.GetEntRaster.EntRasterByIndex(CadHost.Host.Documento.GetEntRaster.GetCount)
        Assert.Equal({Path.Combine(Radice, "pregeo", "estratti", "H501_0010.png"), "0", "0", "0", "0"}, {r.FileRaster, r.FattScalaX.ToString, r.FattScalaY.ToString, r.Origine.x.ToString, r.Origine.y.ToString})
    End Sub

    <Fact>
    Public Sub LibrettoSiSalvaSiEliminaESiLeggonoICampi()
        Dim h As CadHost.MainForm = Host(), salvato As String = Path.Combine(Radice, "salvato.dat"), anni As Integer
        Rispondi(Of frm_gestlib)(Sub(f)
                                     Seleziona(f, "A2023;1")
                                     ScegliFile(salvato)
                                     Premi(f, "BtnSaveDAT")
                                     ' The confirmation timer is armed before the delete button,
                                     ' because the delete's message box is modal.
                                     Quando("MessageBoxForm", Sub(m) m.DialogResult = DialogResult.Yes)
                                     Premi(f, "BtnElimLib")
                                     anni = CType(f.Controls.Find("TreeLib", True)(0), TreeView).Nodes.Count
                                     f.Close()
                                 End Sub)
        h.Pregeo()
        ' Run after the form has closed: submission 1 must be reported as not found and submission
        ' 2 read as it is stored.
        h.DatiLibrettoPregeo(1)
        h.DatiLibrettoPregeo(2)
        Assert.StartsWith("0|PRATICA 2023/000123|H501|0010|", File.ReadAllText(salvato))
        Assert.Equal(1, anni)
        Assert.Equal({"Libretto 1 non trovato", "Libretto 2: protocollo 000456, natura fr, stato i, 000456.dat"}, h.Vista.Items.Cast(Of String).Skip(h.Vista.Items.Count - 2))
        ' Adds the row counts of the seven tables. After the delete, one row is left, so
        ' ExecuteScalar returns the Long 1.
        Using c As New SQLiteConnection("Data Source=" & h.ArchivioPregeo), cmd As New SQLiteCommand("select (select count(*) from Punti) + (select count(*) from GraficiPDF) + (select count(*) from SoggettiPDF) + (select count(*) from StatoPDF) + (select count(*) from Vettori) + (select count(*) from Distanze) + (select count(*) from PV)", c)
            c.Open()
            Assert.Equal(1L, cmd.ExecuteScalar())
        End Using
    End Sub

    <Fact>
    Public Sub DatESchemaSiStampanoNelVisualizzatore()
        Dim h As CadHost.MainForm = Host(), voci As New List(Of String)
        Rispondi(Of frm_gestlib)(Sub(f)
                                     Seleziona(f, "A2023;1")
                                     ' The editor callback is armed again for each button, since
                                     ' each print opens its own viewer.
                                     For Each tasto As String In {"BtnStampaDAT", "BtnStampa"}
                                         Rispondi(Of ThEditor.frmEditor)(Sub(e)
                                                                             ' Keeps each entry's image when it has one and its
                                                                             ' text otherwise.
                                                                             voci.AddRange(e.Pagine(0).Select(Function(v) If(v.Immagine, v.Testo)))
                                                                             e.Close()
                                                                         End Sub)
                                         Premi(f, tasto)
                                     Next
                                     f.Close()
                                 End Sub)
        h.Pregeo()
        Assert.Equal({"Libretto Pregeo", " ", "0|PRATICA 2023/000123|H501|0010|"}, voci.Take(3))
        ' Skip(7) shows that the DAT print's first page has exactly seven entries, followed by the
        ' three entries of the diagram print.
        Assert.Equal({"GRAFICO PREGEO", " ", Path.Combine(Radice, "temp", "schema1.emf")}, voci.Skip(7))
    End Sub

    <Fact>
    Public Sub MisurateSiScaricanoSiVedonoSiEliminanoESiImportano()
        Dim h As CadHost.MainForm = Host(), zip As String = Path.Combine(Radice, "server", "misurate", "RM.zip"), dis As String = Path.Combine(Radice, "H501.dis")
        Directory.CreateDirectory(Path.GetDirectoryName(zip))
        Using z As New ZipOutputStream(File.Create(zip))
            z.PutNextEntry(New ZipEntry("H501.dis"))
            ' Writes 37 bytes, the length of the ASCII text: 15 + 15 for the two point fields and
            ' 7 for "125.43|".
            z.Write(Text.Encoding.ASCII.GetBytes("PF01/0010/H501|PF02/0010/H501|125.43|"), 0, 37)
        End Using
        ' An empty file with the name the import dialog will be given.
        File.WriteAllText(dis, "")
        Dim elenco As New List(Of String), testo As String = ""
        Using server As New ServerLocale(Path.Combine(Radice, "server"))
            Rispondi(Of frmMisurateWeb)(Sub(f)
                                            Dim lista As ListView = CType(f.Controls.Find("ListDis", True)(0), ListView)
                                            Quando("MessageBoxForm", Sub(m) m.Close())
                                            Clicca(f, "btnDownload")
                                            ' Waits, pumping messages, until the downloaded list
                                            ' holds its one entry. The message box shown after the
                                            ' download is closed by the Quando armed just above.
                                            Attendi(Function() lista.Items.Count = 1)
                                            lista.Items(0).Selected = True
                                            Rispondi(Of ThEditor.frmTxtEditor)(Sub(e)
                                                                                   testo = e.Testo.Text
                                                                                   e.Close()
                                                                               End Sub)
                                            Clicca(f, "btn_edita")
                                            Quando("MessageBoxForm", Sub(m) m.DialogResult = DialogResult.Yes)
                                            Clicca(f, "btn_elimina")
                                            ' The count is read after the confirmed delete, so it
                                            ' must be 0 before the import adds H501.dis back.
                                            elenco.Add(lista.Items.Count.ToString)
                                            ScegliFile(dis)
                                            Clicca(f, "btn_importa")
                                            elenco.Add(lista.Items(0).Text)
                                            Clicca(f, "btnClose")
                                        End Sub)
            h.Misurate()
            Assert.EndsWith("misurate.example/misurate/RM.zip", server.Richieste.Single())
        End Using
        Assert.Equal("PF01/0010/H501|PF02/0010/H501|125.43|", testo)
        Assert.Equal({"0", "H501.dis"}, elenco)
        Assert.Equal("Misurate: H501.dis", h.Vista.Items(h.Vista.Items.Count - 1))
        ' No downloaded archive is left in the temp folder once the command ends.
        Assert.False(File.Exists(Path.Combine(Radice, "temp", "filedis.zip")))
    End Sub

    <Fact>
    Public Sub MonografiaApreLIndirizzoDelComuneEDelFoglioAncheCorto()
        Dim h As CadHost.MainForm = Host()
        h.MonografiaPF("PF01/0010/H501")
        h.MonografiaPF("PF03/10/F205A")
        ' The fake xdg-open is waited for until both addresses are written.
        Assert.True(Attendi(Function() File.Exists(Aperti) AndAlso File.ReadAllLines(Aperti).Length = 2))
        ' Both lines are sorted, so the check does not depend on the order in which the two opens
        ' were written.
        Assert.Equal({h.IndirizzoMonografie & "provincia=MI&comune=MILANO&co=F205&foglio=10", h.IndirizzoMonografie & "provincia=RM&comune=ROMA&co=H501&foglio=1"}, File.ReadAllLines(Aperti).OrderBy(Function(l) l))
    End Sub

    <Fact>
    Public Sub SisterSiApreNelBrowserELaFirmaAvviaIlProgramma()
        Dim h As CadHost.MainForm = Host(), firmato As String = Path.Combine(Radice, "firmato"), programma As String = Path.Combine(Radice, "bin", "firma"), tecnico As String = ""
        File.WriteAllText(programma, "#!/bin/sh" & vbLf & "touch " & firmato & vbLf)
        Process.Start("chmod", "+x " & programma).WaitForExit()
        ' Field 10 of the "|"-separated record is the signing program's path. The Finally block
        ' removes the record so it does not persist past this test.
        SaveSetting("CadHost", "tecnici", "t1", "Rossi|Mario|Geometra|RM|1234|GPS|RSSMRA70A01H501X|pec|ute|pwd|" & programma & "|")
        Try
            ' A local address, so the fake xdg-open records it and nothing is opened.
            h.IndirizzoSister = "http://127.0.0.1/sister"
            Rispondi(Of frm_sister)(Sub(f) f.Close())
            h.Sister()
            Assert.True(Attendi(Function() File.Exists(Aperti)))
            Assert.Equal("http://127.0.0.1/sister", File.ReadAllText(Aperti).Trim)
            Rispondi(Of frm_firma)(Sub(f)
                                       tecnico = Testo(f, "OpTecnico1")
                                       Clicca(f, "BtnFirma")
                                       f.Close()
                                   End Sub)
            h.FirmaDigitale()
            Assert.Equal("Rossi Mario (RSSMRA70A01H501X)", tecnico)
            Assert.True(Attendi(Function() File.Exists(firmato)))
        Finally
            DeleteSetting("CadHost", "tecnici", "t1")
        End Try
    End Sub

End Class
