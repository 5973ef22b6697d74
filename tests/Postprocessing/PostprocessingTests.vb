Imports System.Reflection
Imports Postprocessing

''' <summary>
''' Tests the GPS postprocessing command of the host. Synthetic survey data are produced once per
''' class by a Python script into a fixed temporary folder, and vero.txt gives each point's true
''' position. Each test goes through Esegui, which gives the host a fresh document, opens the
''' command on the controller database, loads rover and base, restores the default parameters and
''' hands the form to the test's lambda while the form is shown. The lambda stores what it reads in
''' locals, which are asserted after the host call returns. File dialogs and delayed dialogs are
''' answered by timers, so each must be armed before the button that opens the modal window is
''' pressed.
''' </summary>
Public Class PostprocessingTests

    ' I dati sintetici di genera.py, fatti una volta: base.24o, base.24n, rover.obs, controller.db, vero.txt
    Private Shared ReadOnly Dati As String = Genera()

    ''' <summary>
    ''' Starts the host first so that CartellaDati is set. The output folder has a fixed name, so
    ''' every run writes its files into the same place, and the folder is returned once the script
    ''' has exited.
    ''' </summary>
    Private Shared Function Genera() As String
        CadHost.Host.Avvia()
        Dim d As String = Path.Combine(Path.GetTempPath, "PostprocessingTest")
        ' Both the script path and the folder are wrapped in double quotes so that spaces do not
        ' split them into several arguments. With UseShellExecute False, python3 is found on PATH
        ' and run directly.
        Dim p = Process.Start(New ProcessStartInfo("python3", """" & Path.Combine(CadHost.Host.CartellaDati, "..", "tests", "Postprocessing", "genera.py") & """ """ & d & """") With {.UseShellExecute = False})
        p.WaitForExit()
        Return d
    End Function

    ' nome -> latitudine, longitudine, quota ellissoidica, est, nord veri
    Private Shared Function Vero() As Dictionary(Of String, Double())
        ' Each line is split on single spaces. Field 0 becomes the key and the remaining fields
        ' are read with Val, which always expects a dot as the decimal separator. For example, "P1
        ' 45.1 11.2 100.0" maps P1 to {45.1, 11.2, 100.0}. A repeated name would make ToDictionary
        ' throw.
        Return File.ReadAllLines(Path.Combine(Dati, "vero.txt")).Select(Function(r) r.Split(" "c)).ToDictionary(Function(c) c(0), Function(c) c.Skip(1).Select(Function(v) Val(v)).ToArray)
    End Function

    ''' <summary>
    ''' Searches the whole control tree and takes the first match. A missing name fails on index 0,
    ''' and a control of another type fails the cast.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal nome As String) As T
        Return DirectCast(f.Controls.Find(nome, True)(0), T)
    End Function

    ' Scrive il file nel dialogo di apertura che si apre e preme Apri.
    Private Shared Sub ScegliFile(ByVal nome As String)
        ' The dialog only appears after the caller presses the button that follows. The timer
        ' therefore polls every 50 ms, and its ticks keep arriving through the modal dialog's own
        ' message loop.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub() Apri(timer, Path.Combine(Dati, nome))
        timer.Start()
    End Sub

    ''' <summary>
    ''' Does nothing until a visible form titled "Open" exists. The timer is stopped before acting,
    ''' so the name is typed and confirmed only once.
    ''' </summary>
    Private Shared Sub Apri(ByVal timer As Timer, ByVal file As String)
        Dim f = Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso x.Text = "Open")
        If f Is Nothing Then Exit Sub
        timer.Stop()
        ' The dialog form's private "owner" field leads to the FileDialog, and the helper reads
        ' that dialog's private text box and button by name. Because campo returns Object, the
        ' Text assignment and the PerformClick call below are late-bound.
        Dim dlg = f.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
        Dim campo = Function(n As String) GetType(FileDialog).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dlg)
        campo("fileNameComboBox").Text = """" & file & """"
        campo("openSaveButton").PerformClick()
    End Sub

    ' Porta in vista la scheda del pulsante e lo preme.
    Private Shared Sub Premi(ByVal f As Form, ByVal nome As String)
        ' Walks up from the button to its TabPage. This assumes the button sits on a tab:
        ' otherwise p becomes Nothing and the loop throws.
        Dim b As Control = Ctl(Of Control)(f, nome), p As Control = b
        While Not TypeOf p Is TabPage
            p = p.Parent
        End While
        ' Selects the page in its TabControl so the button is on the shown page when it is
        ' clicked.
        DirectCast(p.Parent, TabControl).SelectedTab = DirectCast(p, TabPage)
        Clicca(f, nome)
    End Sub

    ' Il dialogo del sistema di riferimento si chiude solo quando il suo ciclo modale è partito.
    Private Shared Sub Dopo(ByVal azione As Action)
        ' Works as a one-shot timer: it stops on its first tick and runs the action once, 500 ms
        ' after being armed.
        Dim t As New Timer With {.Interval = 500}
        AddHandler t.Tick, Sub(s, e)
                               t.Stop()
                               azione()
                           End Sub
        t.Start()
    End Sub

    Private Shared Sub Voce(ByVal f As Form, ByVal nome As String)
        ' The context menu is read through a non-public property, and the item is found by its
        ' name. An unknown name gives Nothing here.
        DirectCast(f.GetType.GetProperty("PopMenuProcessamento", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), ContextMenuStrip).Items(nome).PerformClick()
    End Sub

    ' Apre il comando dell'host sul database del controller, carica rover e base (la navigazione la trova da sé),
    ' riprende i parametri predefiniti e fa lavorare il form.
    Private Shared Function Esegui(ByVal lavoro As Action(Of frm_postprocessing), Optional ByVal rover As String = "rover.obs") As CadHost.MainForm
        ' un documento nuovo: quello di un'altra prova può nominare un geoide che non c'è più
        CadHost.Host.Documento = New CubeDoc.CubeDocument(New CubeDoc.CubeDocument.CreateCubeDocumentOptions With {.createLayer0 = True})
        ' The timer that ChiudiMessaggi returns stays running for the whole command and is stopped
        ' only after PostprocessingGPS returns.
        Dim host As New CadHost.MainForm, msg As Timer = ChiudiMessaggi()
        ' Order matters here. Each ScegliFile is armed just before the button that opens its
        ' dialog, the rover is loaded before the base, and the defaults are restored last so that
        ' the test's lavoro starts from the same parameters every time.
        Rispondi(Of frm_postprocessing)(Sub(f)
                                            ScegliFile(rover)
                                            Premi(f, "btnSelFileDatiGrezzi")
                                            ScegliFile("base.24o")
                                            Premi(f, "btnselfilerinexbase")
                                            Premi(f, "btn_ripristina")
                                            lavoro(f)
                                        End Sub)
        ' Returns only when the form has closed, so any locals set inside the lambda are filled by
        ' the time Esegui returns the host.
        host.PostprocessingGPS(Path.Combine(Dati, "controller.db"))
        msg.Stop()
        Return host
    End Function

    ' Calcolo nel modo dato; ogni punto corretto cade sul vero entro la deviazione che RTKLIB dichiara.
    Private Shared Sub Calcola(ByVal f As frm_postprocessing, ByVal modo As String, ByVal stato As String)
        ' The mode is chosen by setting the combo box text, so it must match one of its entries
        ' (Stop&Go, Kinematic, Static).
        Ctl(Of ComboBox)(f, "cmb_process").Text = modo
        Premi(f, "btn_calcolo")
        Dim v = Vero()
        For Each p In f.PostProcessPoint
            Assert.Equal(stato, p.NuovoStato)
            ' The degree differences are turned into metres with fixed factors. For example, a
            ' latitude off by 0.00001° gives 1.11 m, which passes only if StDevN is at least 1.11.
            ' Height is checked both on the corrected position and on the point's new coordinates.
            Assert.InRange((p.Corrected.Lat - v(p.Nome)(0)) * 111137.0, -p.StDevN, p.StDevN)
            Assert.InRange((p.Corrected.Lon - v(p.Nome)(1)) * 78239.0, -p.StDevE, p.StDevE)
            Assert.InRange(p.Corrected.Alt - v(p.Nome)(2), -p.StDevQ, p.StDevQ)
            Assert.InRange(p.NewCoordinates.z - v(p.Nome)(2), -p.StDevQ, p.StDevQ)
        Next
    End Sub

    <Fact>
    Public Sub CaricaRoverBaseNavigazioneEParametriConIPredefiniti()
        Dim log, base, nav As String, elev As String = ""
        Esegui(Sub(f)
                   ' Reads columns 2 to 4 of the first log row: the source type and then the start
                   ' and end times of the rover observations.
                   log = f.DataGridViewLog.Rows(0).Cells(2).Value & " " & f.DataGridViewLog.Rows(0).Cells(3).Value & " " & f.DataGridViewLog.Rows(0).Cells(4).Value
                   base = Ctl(Of DataGridView)(f, "DataGridViewBase").Rows(0).Cells(2).Value
                   nav = f.DataGridViewNavigazione.Rows(0).Cells(1).Value
                   ' Entering 30 and pressing restore again checks that restoring overwrites an
                   ' edited field with its default of 15.
                   Ctl(Of TextBox)(f, "txt_elevation").Text = "30"
                   Premi(f, "btn_ripristina")
                   elev = Ctl(Of TextBox)(f, "txt_elevation").Text
                   Clicca(f, "btnAnnulla")
               End Sub)
        Assert.Equal("Rinex 12-03-2024/10:00:00.0000000 12-03-2024/10:02:55.0000000", log)
        Assert.Equal("BASE", base)
        Assert.Equal(Path.Combine(Dati, "base.24n"), nav)
        Assert.Equal("15", elev)
    End Sub

    ' Una riga di navigazione spuntata col percorso svuotato riprende il file della base, senza doppione.
    <Fact>
    Public Sub LaRigaDiNavigazioneSpuntataEVuotaRiprendeIlFileSenzaDoppione()
        Dim righe As String() = Nothing
        Esegui(Sub(f)
                   ' Emptying the path of the checked first navigation row and then choosing the
                   ' base again must give back base.24n in that row, with no second checked row
                   ' added.
                   f.DataGridViewNavigazione.Rows(0).Cells(1).Value = ""
                   ScegliFile("base.24o")
                   Premi(f, "btnselfilerinexbase")
                   righe = f.DataGridViewNavigazione.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Cells(0).Value = True).Select(Function(r) CStr(r.Cells(1).Value)).ToArray
                   Clicca(f, "btnAnnulla")
               End Sub)
        Assert.Equal({Path.Combine(Dati, "base.24n")}, righe)
    End Sub

    ' Una riga di navigazione spuntata e mai riempita prende il file che si sceglie dopo (base o navigazione).
    <Fact>
    Public Sub LaRigaDiNavigazioneSpuntataMaiRiempitaPrendeIlFileScelto()
        ' The copies give a second base and a third navigation file beside the originals, so each
        ' ticked empty row can be told apart by the file it receives.
        File.Copy(Path.Combine(Dati, "base.24o"), Path.Combine(Dati, "altra.24o"), True)
        File.Copy(Path.Combine(Dati, "base.24n"), Path.Combine(Dati, "altra.24n"), True)
        File.Copy(Path.Combine(Dati, "base.24n"), Path.Combine(Dati, "terza.24n"), True)
        Dim righe As String() = Nothing
        Esegui(Sub(f)
                   ' Rows 1 and 2 are ticked while still empty. Choosing altra.24o as base fills
                   ' row 1 with altra.24n, and choosing terza.24n as navigation fills row 2, which
                   ' gives the order asserted below.
                   f.DataGridViewNavigazione.Rows(1).Cells(0).Value = True
                   ScegliFile("altra.24o")
                   Premi(f, "btnselfilerinexbase")
                   f.DataGridViewNavigazione.Rows(2).Cells(0).Value = True
                   ScegliFile("terza.24n")
                   Premi(f, "btnselfilerinexnavigazione")
                   righe = f.DataGridViewNavigazione.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Cells(0).Value = True).Select(Function(r) CStr(r.Cells(1).Value)).ToArray
                   Clicca(f, "btnAnnulla")
               End Sub)
        Assert.Equal({"base.24n", "altra.24n", "terza.24n"}.Select(Function(n) Path.Combine(Dati, n)), righe)
    End Sub

    ' Un database del controller senza punti GPS: l'host resta su e il form, vuoto, dà il suo avviso al calcolo.
    <Fact>
    Public Sub DatabaseSenzaPuntiGps()
        Dim vuoto As String = Path.Combine(Dati, "vuoto.db"), punti As Integer = -1
        ' Works on a copy with every row of Point deleted, so the shared controller.db stays
        ' intact for the other tests.
        File.Copy(Path.Combine(Dati, "controller.db"), vuoto, True)
        Using db As New System.Data.SQLite.SQLiteConnection("Data Source=" & vuoto), c = db.CreateCommand()
            db.Open() : c.CommandText = "DELETE FROM Point" : c.ExecuteNonQuery()
        End Using
        Dim host As New CadHost.MainForm
        Using avvisi As New Avvisi
            Rispondi(Of frm_postprocessing)(Sub(f)
                                                punti = f.PostProcessPoint.Length
                                                Premi(f, "btn_calcolo")
                                                Clicca(f, "btnAnnulla")
                                            End Sub)
            ' Must run inside the Avvisi block so that the message raised by pressing calculate on
            ' an empty form is captured.
            host.PostprocessingGPS(vuoto)
            Assert.Equal(AppShared.MsgLoader.GetMsg(63006), avvisi.Testi(0))
        End Using
        Assert.Equal(0, punti)
        ' Cancelling leaves "Postprocessing annullato" as the host's last line, which shows the
        ' host kept running.
        Assert.Equal("Postprocessing annullato", host.Vista.Items(host.Vista.Items.Count - 1))
    End Sub

    <Theory, InlineData("rover.ubx", "Ublox"), InlineData("rover.log", "NovAtel")>
    Public Sub IlLogGrezzoDelRoverPassaPerConvbin(ByVal log As String, ByVal scheda As String)
        Dim riga As String = ""
        Esegui(Sub(f)
                   ' Column 2 names the raw format (Ublox or NovAtel), and columns 3 and 4 hold
                   ' the same span as the Rinex rover. The Calcola call that follows checks that
                   ' the converted observations still resolve as fixed.
                   riga = String.Join(" ", Enumerable.Range(2, 3).Select(Function(c) f.DataGridViewLog.Rows(0).Cells(c).Value))
                   Calcola(f, "Stop&Go", "fixed")
                   Clicca(f, "btnAnnulla")
               End Sub, log)
        Assert.Equal(scheda & " 12-03-2024/10:00:00.0000000 12-03-2024/10:02:55.0000000", riga)
    End Sub

    ' Una base Rinex 2 senza ora di fine in testata: la fine viene dall'ultima epoca, saltando le righe
    ' di ogni satellite (5 tipi: una riga; 11 tipi, elencati su due righe di testata: tre righe) e quelle
    ' che continuano la lista dei satelliti oltre il dodicesimo.
    <Theory, InlineData("base2_5tipi.24o"), InlineData("base2_11tipi.24o"), InlineData("base2_13sat.24o")>
    Public Sub LaFineDellaBaseRinex2VieneDallUltimaEpoca(ByVal base As String)
        Dim riga As String = ""
        Esegui(Sub(f)
                   ScegliFile(base)
                   Premi(f, "btnselfilerinexbase")
                   ' All three base variants must give the same start and end as the base whose
                   ' header holds its end time.
                   riga = String.Join(" ", Enumerable.Range(2, 3).Select(Function(c) Ctl(Of DataGridView)(f, "DataGridViewBase").Rows(0).Cells(c).Value))
                   Clicca(f, "btnAnnulla")
               End Sub)
        Assert.Equal("BASE 12-03-2024/10:00:00.0000000 12-03-2024/10:02:55.0000000", riga)
    End Sub

    ' Le righe di testata di un evento di nuova stazione nel rover non passano nelle osservazioni del punto.
    <Fact>
    Public Sub LEventoDelRoverNonPortaRigheDiTestataNelPunto()
        Dim corpo As String() = Nothing
        Esegui(Sub(f)
                   Calcola(f, "Stop&Go", "fixed")
                   ' Keeps only the body of the point's Rinex output, the lines after END OF
                   ' HEADER. There, 12 lines start with the epoch marker ">" and none is the
                   ' antenna header line of the event.
                   corpo = File.ReadAllLines(Path.Combine(f.ThpTempDir, "RinexOut_1_Point_P1.obs")).SkipWhile(Function(r) Not r.EndsWith("END OF HEADER")).Skip(1).ToArray
                   Clicca(f, "btnAnnulla")
               End Sub, "rover_evento.obs")
        Assert.Equal(12, corpo.Count(Function(r) r.StartsWith(">")))
        Assert.DoesNotContain(corpo, Function(r) r.EndsWith("ANTENNA: DELTA H/E/N"))
    End Sub

    <Fact>
    Public Sub StopAndGoRisolveFixedAncheRilanciandoIPuntiNonCalcolati()
        Dim nd As String = "", host = Esegui(Sub(f)
                                                  ' With a mask of 85° the first calculation leaves
                                                  ' points unresolved: the first result row reads N.D.
                                                  ' and the summary cell reads 3. The menu item then
                                                  ' recomputes only those points with the mask back at
                                                  ' 15°.
                                                  Ctl(Of TextBox)(f, "txt_elevation").Text = "85"
                                                  Premi(f, "btn_calcolo")
                                                  nd = f.DataGridViewRisultati.Rows(0).Cells(1).Value & " " & f.DataGridViewRiassunto.Rows(0).Cells(1).Value
                                                  Ctl(Of TextBox)(f, "txt_elevation").Text = "15"
                                                  Voce(f, "ToolStripMenuItemRicalcolaND")
                                                  Calcola(f, "Stop&Go", "fixed")
                                                  Clicca(f, "btnAnnulla")
                                              End Sub)
        Assert.Equal("N.D. 3", nd)
    End Sub

    <Fact>
    Public Sub CinematicoStaticoEUnPuntoSoloDannoIPuntiVeri()
        Dim testo As String = ""
        Esegui(Sub(f)
                   Calcola(f, "Kinematic", "fixed")
                   Calcola(f, "Static", "fixed")
                   ' Raises the grid's cell click on row 1 through reflection, as a user's click
                   ' would, so that the processing menu switches the calculate button to that
                   ' single point (P2).
                   f.DataGridViewRisultati.GetType.GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.DataGridViewRisultati, {New DataGridViewCellEventArgs(0, 1)})
                   Voce(f, "ToolStripMenuItemProcessamento")
                   testo = Ctl(Of Button)(f, "btn_calcolo").Text
                   Calcola(f, "Stop&Go", "fixed")
                   Clicca(f, "btnAnnulla")
               End Sub)
        Assert.Equal("Calcola il punto P2", testo)
    End Sub

    <Fact>
    Public Sub IlSistemaDiRiferimentoProiettaIPuntiInUtm()
        ' Builds a transform from WGS84 geographic coordinates to UTM zone 32 north. Its input is
        ' ordered longitude then latitude, which is why v(...)(1) comes first below.
        Dim v = Vero(), utm = New ProjNet.CoordinateSystems.Transformations.CoordinateTransformationFactory().CreateFromCoordinateSystems(
            ProjNet.CoordinateSystems.GeographicCoordinateSystem.WGS84, ProjNet.CoordinateSystems.ProjectedCoordinateSystem.WGS84_UTM(32, True)).MathTransform
        Esegui(Sub(f)
                   Calcola(f, "Stop&Go", "fixed")
                   ' il dialogo offre "Null" (nessun geoide) se c'è la cartella dei geoidi
                   Directory.CreateDirectory(Path.Combine(CadHost.Host.CartellaDati, "Geoids"))
                   ' The reference-system dialog is answered only after the 500 ms delay of Dopo,
                   ' once its modal loop is running.
                   Rispondi(Of RefSystemDatum.Frm_refDatum)(Sub(d) Dopo(Sub() Clicca(d, "btnAvanti")))
                   Premi(f, "btn_sistemariferimento")
                   ' Recomputes the projected coordinates, so east and north must fall within
                   ' StDevE and StDevN of the transformed true positions.
                   Premi(f, "btn_calcola")
                   For Each p In f.PostProcessPoint
                       Dim en() As Double = utm.Transform({v(p.Nome)(1), v(p.Nome)(0)})
                       Assert.InRange(p.NewCoordinates.x - en(0), -p.StDevE, p.StDevE)
                       Assert.InRange(p.NewCoordinates.y - en(1), -p.StDevN, p.StDevN)
                   Next
                   Assert.Equal("UTM zone 32N", Ctl(Of TextBox)(f, "txt_proiezione").Text)
                   Clicca(f, "btnAnnulla")
               End Sub)
    End Sub

    <Fact>
    Public Sub IlReportSiVedeNelVisoreDi001()
        Dim testi As New List(Of String)
        Esegui(Sub(f)
                   Calcola(f, "Stop&Go", "fixed")
                   Rispondi(Of ThEditor.frmEditor)(Sub(e)
                                                       ' Flattens every page of the editor into one list of
                                                       ' texts, in page order.
                                                       testi.AddRange(e.Pagine.SelectMany(Function(pg) pg).Select(Function(x) x.Testo))
                                                       e.Close()
                                                   End Sub)
                   Premi(f, "btn_report")
                   Clicca(f, "btnAnnulla")
               End Sub)
        Assert.Contains("Soluzioni fixed: 3", testi)
        ' The five entries after "P1" form that point's report row. If P1 were missing, IndexOf
        ' would give -1, Skip would skip nothing, and the comparison would fail.
        Assert.Equal({"P1", "fixed", "8", "15.0", "3.0"}, testi.Skip(testi.IndexOf("P1")).Take(5))
        Assert.Equal(3, testi.Where(Function(t) t = "fixed").Count)
        Assert.Contains("Frequenze           : L1+2+3", testi)
    End Sub

    <Fact>
    Public Sub FineLavoroPortaIPuntiNelDocumentoDellHost()
        Dim nuovi As frm_postprocessing.pp() = Nothing
        ' Runs twice: first as a new job, whose points get the "_pp" suffix and the book name as
        ' description, then as a replacement of the existing GPS points.
        For Each nuovo In {True, False}
            Dim host = Esegui(Sub(f)
                                  Calcola(f, "Stop&Go", "fixed")
                                  Rispondi(Of frm_prosegue)(Sub(p)
                                                                Ctl(Of TextBox)(p, "txt_nomelibretto").Text = "Rilievo PP"
                                                                Ctl(Of TextBox)(p, "txt_estensione").Text = "_pp"
                                                                Clicca(p, If(nuovo, "btn_nuovolavoro", "btn_sostituisce"))
                                                            End Sub)
                                  Clicca(f, "btnAvanti")
                                  nuovi = f.PostProcessPoint
                              End Sub)
            Assert.Equal(If(nuovo, "Nuovo libretto GPS Rilievo PP: 3 punti", "Punti GPS sostituiti: 3 punti"), host.Vista.Items(host.Vista.Items.Count - 1))
            Dim doc = CadHost.Host.Documento, c As New CaratteristichePuntiGPS.frm_caratteristichePuntiGPS(doc)
            ' Showing and closing the form is done before its fixed colour, symbol and layer are
            ' read for the comparison below.
            c.Show() : c.Close()
            For Each p In nuovi
                ' Last picks the most recently added point of that name, because the first run's
                ' points are still in the document during the second run.
                Dim pt = Enumerable.Range(1, doc.GetPuntiTopo.GetCount).Select(Function(k) doc.GetPuntiTopo.PointByIndex(k)).Last(Function(q) q.Nome = p.Nome & If(nuovo, "_pp", ""))
                Assert.Equal({p.NewCoordinates.x, p.NewCoordinates.y, p.NewCoordinates.z, c.ColoreFixed, c.NumeroSimboloFixed}, {pt.Pos.x, pt.Pos.y, pt.Pos.z, pt.ColoreSimb, pt.Simbolo})
                Assert.Equal(c.LayerFixed, doc.GetLayers.LayerByIndex(pt.Layer).Nome)
                Assert.Equal(If(nuovo, "Rilievo PP", "controller"), pt.Descrizione)
            Next
        Next
    End Sub

End Class
