Imports System.Reflection
Imports LibrettoMisure
Imports AppShared

Public Class LibrettoMisureTests
    Implements IDisposable

    Private Radice As String
    Private Finestra As CadHost.MainForm
    Private Errore As Exception
    Private ReadOnly Orologi As New List(Of Func(Of Integer))
    Private ReadOnly Visti As New List(Of String)

    ' The host on a temporary job folder and temporary folder, with the book's settings as shipped.
    Private Function Host() As CadHost.MainForm
        CadHost.Host.Avvia()
        CadHost.Host.Documento = New CubeDoc.CubeDocument(New CubeDoc.CubeDocument.CreateCubeDocumentOptions With {.createLayer0 = True})
        Radice = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Radice)
        CType(GetType(frm_leggeFileLibretto).Assembly.GetType("LibrettoMisure.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase).Reset()
        Finestra = New CadHost.MainForm With {.CartellaTemp = Path.Combine(Radice, "temp"), .CartellaLavoro = Path.Combine(Radice, "lavoro") & Path.DirectorySeparatorChar}
        Return Finestra
    End Function

    ' The forms the part leaves undisposed are finalized while the test's display is still there.
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            f.Dispose()
        Next
        Finestra?.Dispose()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        If Errore IsNot Nothing Then Throw Errore
        ' every step taken, none left to act on the next test's windows
        Assert.All(Orologi, Sub(o) Assert.Equal(0, o()))
    End Sub

    Private Shared Function Prova(ByVal nome As String) As String
        Return Path.GetFullPath(Path.Combine(CadHost.Host.CartellaDati, "..", "tests", "LibrettoMisure", nome))
    End Function

    ''' <summary>
    ''' Runs the steps one after another, each on the window of its type name when no dialog stands over
    ''' it and it is enabled; a message box's text is kept in Visti.
    ''' </summary>
    Private Sub Passi(ByVal ParamArray passi() As (Tipo As String, Azione As Action(Of Form)))
        Dim n As Integer = 0
        Dim t As New Timer With {.Interval = 100}
        Orologi.Add(Function()
                        t.Stop()
                        Return passi.Length - n
                    End Function)
        AddHandler t.Tick, Sub()
                               If n >= passi.Length Then t.Stop() : Exit Sub
                               Dim aperti = Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList
                               Dim f As Form = aperti.FirstOrDefault(Function(x) x.GetType.Name = passi(n).Tipo)
                               If f Is Nothing OrElse Not f.Enabled OrElse (aperti.Count > 1 AndAlso f Is aperti(0)) Then Exit Sub
                               If f.GetType.Name = "MessageBoxForm" Then Visti.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                               Dim azione As Action(Of Form) = passi(n).Azione
                               n += 1
                               f.BeginInvoke(Sub()
                                                 Try
                                                     azione(f)
                                                 Catch ex As Exception
                                                     ' a failed step leaves: the dialogs are hidden and the test fails
                                                     Errore = ex
                                                     Application.OpenForms.Cast(Of Form).ToList.ForEach(Sub(x) x.Hide())
                                                 End Try
                                             End Sub)
                           End Sub
        t.Start()
    End Sub

    ' Mono's file dialog answered with a path, as typed by the user (its folder first).
    Private Shared Function Scrive(ByVal nome As String) As (String, Action(Of Form))
        Return ("DialogForm", Sub(d)
                                  Dim fd As Object = d.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d)
                                  Dim campo = Function(n As String) GetType(FileDialog).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fd)
                                  For Each voce As String In {Path.GetDirectoryName(nome), nome}
                                      CType(campo("fileNameComboBox"), ComboBox).Text = voce
                                      CType(campo("openSaveButton"), Button).PerformClick()
                                  Next
                              End Sub)
    End Function

    Private Shared Function Risponde(ByVal risposta As DialogResult) As (String, Action(Of Form))
        Return ("MessageBoxForm", Sub(m) m.DialogResult = risposta)
    End Function

    Private Shared Function Su(ByVal azione As Action(Of frm_leggeFileLibretto)) As (String, Action(Of Form))
        Return ("frm_leggeFileLibretto", Sub(f) azione(CType(f, frm_leggeFileLibretto)))
    End Function

    Private Shared Function Menu(ByVal f As Form, ByVal nome As String) As ToolStripMenuItem
        Return CType(f.GetType.GetField("_" & nome, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), ToolStripMenuItem)
    End Function

    Private Shared Function C(Of T As Control)(ByVal f As Form, ByVal nome As String) As T
        Return CType(f.Controls.Find(nome, True)(0), T)
    End Function

    Private Shared Function Righe(ByVal f As Form, ByVal nome As String) As List(Of String)
        Return C(Of DataGridView)(f, nome).Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(If(c.Value, "")).Trim))).ToList
    End Function

    ' The import of an instrument file as the user does it, through the host's command: the file
    ' chosen in the dialog, book or points mode, Procedi; then the passi that follow.
    Private Sub Importa(ByVal h As CadHost.MainForm, ByVal comando As String, ByVal file As String, ByVal libretto As Boolean, ByVal ParamArray poi() As (String, Action(Of Form)))
        Passi({Su(Sub(f)
                      C(Of RadioButton)(f, If(libretto, "rbt_Libretto", "rbt_Punti")).Checked = True
                      Clicca(f, "btnSelFile")
                  End Sub), Scrive(Prova(file)), Su(Sub(f) Clicca(f, "btnAvanti"))}.Concat(poi).ToArray)
        h.Esegui(comando)
    End Sub

    ' The job's points with their layers.
    Private Shared Function Punti() As List(Of String)
        Dim doc = CadHost.Host.Documento
        Return Enumerable.Range(1, doc.GetPuntiTopo.GetCount).Select(Function(i) doc.GetPuntiTopo.PointByIndex(i)).Where(Function(p) Not p.isDeleted).
            Select(Function(p) p.Nome & " " & doc.GetLayers.LayerByIndex(p.Layer).Nome).ToList
    End Function

    Private Shared Function Vista(ByVal h As CadHost.MainForm) As List(Of String)
        Return h.Vista.Items.Cast(Of String).ToList
    End Function

    ' Each reader: face I and II paired and averaged, the pair out of distance tolerance listed,
    ' the book's station and points taken into the job.
    <Theory>
    <InlineData("rilievo8.gsi", "98.00000")>
    <InlineData("rilievo16.gsi", "98.00000")>
    <InlineData("rilievo.mes", "98.00000")>
    <InlineData("rilievo.dat", "98.00000")>
    <InlineData("rilievo.raw", "90.00000")>
    <InlineData("rilievo.rw5", "98.00000")>
    <InlineData("rilievo.csv", "98.00000")>
    Public Sub ImportaLibrettoMediaFacceEFuoriTolleranza(ByVal file As String, ByVal zenitale102 As String)
        Dim h = Host()
        Dim messaggio As String = "", griglia As List(Of String) = Nothing, fuori As List(Of String) = Nothing
        Importa(h, "Importa libretto", file, True, ("frm_messaggio", Sub(m)
                                                                       messaggio = m.Controls.Find("LabelMessaggio", True)(0).Text
                                                                       m.Close()
                                                                   End Sub),
              Su(Sub(f)
                     griglia = Righe(f, "DataGridViewMisure")
                     Clicca(f, "btn_fuoriTolleranza")
                     fuori = C(Of ListBox)(f, "ListBoxElencoFuoritolleranza").Items.Cast(Of String).ToList
                     Clicca(f, "btnEsceFT")
                     Menu(f, "InserisciLibrettoNelLavoroToolStripMenuItem").PerformClick()
                 End Sub), Risponde(DialogResult.Yes), Su(Sub(f) Clicca(f, "btnAvanti")))
        Assert.Contains(MsgLoader.GetMsg(40074) & " 1", messaggio)
        Assert.Equal({"|100|1.500|101|1.600|50.00100|100.00000|50.002", "|100|1.500|102|1.600|120.00000|" & zenitale102 & "|30.020"}, griglia.Select(Function(r) String.Join("|", r.Split("|"c).Take(8))))
        Assert.Equal("102", Assert.Single(fuori).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(3))
        Assert.Contains("Punto 100 codice : 1000; 2000; 100", Vista(h))
        Assert.Equal(3, Vista(h).Where(Function(r) r.StartsWith("Punto ")).Count)
        Assert.EndsWith(": 3 punti nel lavoro", Vista(h).Last)
    End Sub

    ' Points mode: the coordinates the instrument computed, averaged per point within the
    ' coordinate tolerance, into the job on their layers.
    <Fact>
    Public Sub ImportaPuntiMediaCoordinate()
        Dim h = Host()
        Dim griglia As List(Of String) = Nothing
        Importa(h, "Importa libretto", "rilievo.csv", False, Su(Sub(f)
                                                                    griglia = Righe(f, "DataGridViewPunti")
                                                                    Clicca(f, "btnAvanti")
                                                                End Sub))
        Assert.Equal({"1|100|1000.000|2000.000|100.000|0.000|0.000|0.000|stazione", "2|101|1035.356|2035.357|99.900|-0.001|-0.001|0.000|casa",
                      "3|102|1028.517|1990.734|100.843|-0.020|0.000|0.000|muro", "4|102|1028.557|1990.734|100.843|0.020|0.000|0.000|muro"}, griglia)
        Assert.Contains("Punto 101 codice : 1035.356; 2035.3565; 99.9", Vista(h))
        Assert.Equal({"100 Point", "101 Point", "102 Point", "102 Point"}, Punti())
    End Sub

    ' A FOIF book whose header gives the temperature in Fahrenheit (unit 2), its station read at
    ' 68 °F: every reading is stored at 20 °C.
    <Fact>
    Public Sub LibrettoFoifInFahrenheit()
        Dim h = Host()
        Dim file As String = Path.Combine(Radice, "fahrenheit.dat"), temperature As List(Of Double) = Nothing
        Dim righe As String() = IO.File.ReadAllLines(Prova("rilievo.dat"))
        righe(0) = righe(0).Replace(",0,0,20,760", ",2,0,68,760")
        righe(1) = righe(1).Replace(",200,7600", ",680,7600")
        IO.File.WriteAllLines(file, righe)
        Importa(h, "Importa libretto", file, True, ("frm_messaggio", Sub(m) m.Close()),
                Su(Sub(f)
                       temperature = VarGlobal.FieldBook(0).Temperatura.Select(Function(t) Math.Round(CDbl(t), 3)).Distinct.ToList
                       Clicca(f, "btnAnnulla")
                   End Sub), Risponde(DialogResult.Yes))
        Assert.Equal({20.0}, temperature)
    End Sub

    ' The book saved from the menu (Memorizza libretto) under the name given in the dialog; letto
    ' acts on the book with its header shown.
    Private Shared Function Memorizza(ByVal file As String, ByVal letto As Action(Of frm_leggeFileLibretto)) As (String, Action(Of Form))()
        Return {Su(Sub(f)
                       Menu(f, "MemorizzaLibrettoToolStripMenuItem").PerformClick()
                       letto(f)
                   End Sub), Su(Sub(f) Clicca(f, "btnAvanti")), Scrive(file), Risponde(DialogResult.OK),
                Su(Sub(f) Clicca(f, "btnAnnulla")), Risponde(DialogResult.Yes)}
    End Function

    ' A book read from an instrument and saved with a place and a note, opened again and saved
    ' again: the same grid, the same book (but the date of its header).
    <Fact>
    Public Sub MemorizzaEApreLibretto()
        Dim h = Host()
        Dim primo As String = Path.Combine(Radice, "primo.cubefbk"), secondo As String = Path.Combine(Radice, "secondo.cubefbk")
        Dim letta As List(Of String) = Nothing, aperta As List(Of String) = Nothing
        Dim intestazione = Sub(f As frm_leggeFileLibretto)
                               letta = Righe(f, "DataGridViewMisure")
                               C(Of TextBox)(f, "txt_località").Text = "VeronaRossi"
                               C(Of TextBox)(f, "txt_nota7").Text = "nota"
                           End Sub
        Importa(h, "Importa libretto", "rilievo8.gsi", True, New(String, Action(Of Form))() {("frm_messaggio", Sub(m) m.Close())}.Concat(Memorizza(primo, intestazione)).ToArray)
        Passi({Scrive(primo), ("frm_messaggio", Sub(m) m.Close())}.Concat(Memorizza(secondo, Sub(f) aperta = Righe(f, "DataGridViewMisure"))).ToArray)
        h.Esegui("Apri libretto")
        Assert.Equal(letta, aperta)
        Assert.Equal(File.ReadAllLines(primo).Skip(2), File.ReadAllLines(secondo).Skip(2))
        Assert.Equal(File.ReadAllLines(primo)(1).Split(Chr(1)).Skip(2), File.ReadAllLines(secondo)(1).Split(Chr(1)).Skip(2))
        Assert.Equal({"VeronaRossi", "nota"}, File.ReadAllLines(secondo)(1).Split(Chr(1)).Where(Function(v, i) i = 2 Or i = 13))
        Assert.Contains(MsgLoader.GetMsg(40090), Visti(0))
    End Sub

    ' A saved book whose horizontal distances and height differences, and its station's text
    ' height (2,5), are written with a decimal comma: opened, it has the same values.
    <Fact>
    Public Sub ApreLibrettoConVirgolaDecimale()
        Dim h = Host()
        Dim file As String = Path.Combine(Radice, "virgola.cubefbk")
        Dim valori = Function() String.Join(" ", VarGlobal.FieldBook.SelectMany(Function(b) b.DTorizzontale.Select(Function(d, i) d & ";" & b.Dislivello(i))))
        Dim letti As String = Nothing, aperti As String = Nothing, font As Single
        Importa(h, "Importa libretto", "rilievo8.gsi", True, New(String, Action(Of Form))() {("frm_messaggio", Sub(m) m.Close())}.Concat(Memorizza(file, Sub(f) letti = valori())).ToArray)
        IO.File.WriteAllLines(file, IO.File.ReadAllLines(file, System.Text.Encoding.Default).Select(Function(r)
                                                                                                        Dim campi As String() = r.Split(Chr(1))
                                                                                                        If campi(0) = "mi" Then campi(20) = campi(20).Replace(".", ",") : campi(21) = campi(21).Replace(".", ",")
                                                                                                        If campi(0) = "ds" Then campi(18) = "2,5"
                                                                                                        Return String.Join(Chr(1), campi)
                                                                                                    End Function), System.Text.Encoding.Default)
        Passi(Scrive(file), ("frm_messaggio", Sub(m) m.Close()), Su(Sub(f)
                                                                        aperti = valori()
                                                                        font = VarGlobal.FieldBook(0).HFontStazione
                                                                        Clicca(f, "btnAnnulla")
                                                                    End Sub))
        h.Esegui("Apri libretto")
        Assert.Contains(",", IO.File.ReadAllText(file))
        Assert.Equal(letti, aperti)
        Assert.Equal(2.5F, font)
    End Sub

    ' The book taken into the job comes back from the job (fromfieldbook) as it was.
    <Fact>
    Public Sub LibrettoDelLavoro()
        Dim h = Host()
        Dim letta As List(Of String) = Nothing, riletta As List(Of String) = Nothing
        Importa(h, "Importa libretto", "rilievo.rw5", True, ("frm_messaggio", Sub(m) m.Close()),
                Su(Sub(f)
                       letta = Righe(f, "DataGridViewMisure")
                       Menu(f, "InserisciLibrettoNelLavoroToolStripMenuItem").PerformClick()
                   End Sub), Risponde(DialogResult.Yes), Su(Sub(f) Clicca(f, "btnAvanti")))
        Passi(("frm_messaggio", Sub(m) m.Close()), Su(Sub(f)
                     riletta = Righe(f, "DataGridViewMisure")
                     Clicca(f, "btnAnnulla")
                 End Sub))
        h.Esegui("Libretto del lavoro")
        Assert.Equal({"rilievorw5"}, h.NomiLibretti)
        Assert.Equal(letta, riletta)
    End Sub

    ' A new book by hand: its first station 100 and point 101 on the page, then saved.
    <Fact>
    Public Sub NuovoLibrettoAMano()
        Dim h = Host()
        Dim file As String = Path.Combine(Radice, "nuovo.cubefbk")
        Dim griglia As List(Of String) = Nothing
        Passi({Su(Sub(f)
                      C(Of TextBox)(f, "txt_NomeLibretto").Text = "nuovo"
                      Clicca(f, "btnAvanti")
                  End Sub),
               ("frm_PaginaLibretto", Sub(p)
                                          C(Of TextBox)(p, "txt_Hstrumentale").Text = "1.55"
                                          C(Of TextBox)(p, "txt_LOmedia").Text = "50"
                                          C(Of TextBox)(p, "txt_DTmedia").Text = "25"
                                          Clicca(p, "btnAvanti")
                                      End Sub), Su(Sub(f) Clicca(f, "btnAvanti"))}.Concat(Memorizza(file, Sub(f) griglia = Righe(f, "DataGridViewMisure"))).ToArray)
        h.Esegui("Nuovo libretto")
        Assert.Equal("|100|1.550|101|1.000|50.00000|100.00000|25.000", String.Join("|", Assert.Single(griglia).Split("|"c).Take(8)))
        Assert.StartsWith("nuovo" & Chr(1), IO.File.ReadAllLines(file)(1))
    End Sub

    ' A distance-only book (1), or a height difference missing (2), with the distances or the
    ' height differences on the local sphere: the point keeps its height, the height difference
    ' stays missing.
    <Theory>
    <InlineData(1, True, False)>
    <InlineData(2, False, True)>
    Public Sub DistanzaSfericaSenzaDislivello(ByVal tipo As Short, ByVal distanze As Boolean, ByVal dislivelli As Boolean)
        Dim prima = (VarGlobal.TipoLibretto, VarGlobal.DistanzaSferica, VarGlobal.DislivelloSferico, VarGlobal.RaggioSferaLocale)
        Dim quota As Double = 123.456, distanza As Double, dislivello As Double
        Try
            VarGlobal.TipoLibretto = tipo
            VarGlobal.DistanzaSferica = distanze
            VarGlobal.DislivelloSferico = dislivelli
            VarGlobal.RaggioSferaLocale = 6370000
            VarGlobal.CalcolaDistanzaOrizzontale(100, VarGlobal.ValoreDaScartare, 1.5, 1.6, 100, quota, distanza, dislivello)
        Finally
            VarGlobal.TipoLibretto = prima.Item1
            VarGlobal.DistanzaSferica = prima.Item2
            VarGlobal.DislivelloSferico = prima.Item3
            VarGlobal.RaggioSferaLocale = prima.Item4
        End Try
        Assert.Equal(123.456, quota)
        Assert.Equal(VarGlobal.ValoreDaScartare, dislivello)
    End Sub

    ' The instrument's USB storage: its root (FILE, CODE, ROAD, SYS) found among the mounted media,
    ' the book chosen in its FILE folder and read.
    <Fact>
    Public Sub LibrettoDallaMemoriaUsbDelloStrumento()
        Dim h = Host()
        Dim supporto As String = Path.Combine("/mnt", Path.GetFileName(Radice))
        For Each c As String In {"FILE", "CODE", "ROAD", "SYS"}
            Directory.CreateDirectory(Path.Combine(supporto, c))
        Next
        File.Copy(Prova("rilievo.dat"), Path.Combine(supporto, "FILE", "rilievo.dat"))
        Dim scelto As String = "", griglia As List(Of String) = Nothing
        Try
            Passi(Su(Sub(f)
                         C(Of RadioButton)(f, "rbt_Libretto").Checked = True
                         Clicca(f, "btnUSB")
                     End Sub), Scrive(Path.Combine(supporto, "FILE", "rilievo.dat")),
                  Su(Sub(f)
                         scelto = C(Of TextBox)(f, "txt_file").Text
                         Clicca(f, "btnAvanti")
                     End Sub), ("frm_messaggio", Sub(m) m.Close()),
                  Su(Sub(f)
                         griglia = Righe(f, "DataGridViewMisure")
                         Clicca(f, "btnAnnulla")
                     End Sub), Risponde(DialogResult.Yes))
            h.Esegui("Libretto R2/R2SPlus")
        Finally
            ' the search leaves the process in the support's folder (ChDir)
            Directory.SetCurrentDirectory(Radice)
            Directory.Delete(supporto, True)
        End Try
        Assert.Equal(Path.Combine(supporto, "FILE", "rilievo.dat"), scelto)
        Assert.Equal(2, griglia.Count)
    End Sub

End Class
