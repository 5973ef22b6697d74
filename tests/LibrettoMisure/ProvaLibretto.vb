Imports System.Reflection
Imports LibrettoMisure

' The host and the steps the field book's test classes share: a book imported from a file through
' the host's command, then steps on the windows that open, each answered as a user would.
Public MustInherit Class ProvaLibretto
    Implements IDisposable

    Protected Finestra As CadHost.MainForm
    Protected Errore As Exception

    Protected Function Host() As CadHost.MainForm
        Finestra?.Dispose()
        CadHost.Host.Avvia()
        CadHost.Host.Documento = New CubeDoc.CubeDocument(New CubeDoc.CubeDocument.CreateCubeDocumentOptions With {.createLayer0 = True})
        Dim radice As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        CType(GetType(frm_leggeFileLibretto).Assembly.GetType("LibrettoMisure.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase).Reset()
        Finestra = New CadHost.MainForm With {.CartellaTemp = Path.Combine(radice, "temp"), .CartellaLavoro = Path.Combine(radice, "lavoro") & Path.DirectorySeparatorChar}
        Directory.CreateDirectory(Finestra.CartellaLavoro)
        Return Finestra
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            f.Dispose()
        Next
        Finestra?.Dispose()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        If Errore IsNot Nothing Then Throw Errore
    End Sub

    ' Runs the steps one after another, each on the visible window of its type name when it is
    ' enabled, not under another window and not at work (its DoEvents let the timer in).
    Protected Sub Passi(ByVal ParamArray passi() As (Tipo As String, Azione As Action(Of Form)))
        Dim n As Integer = 0, attesa As Integer = 0
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               If n >= passi.Length Then t.Stop() : Exit Sub
                               Dim aperti = Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList
                               ' the import's message of readings out of tolerance is closed
                               aperti.FirstOrDefault(Function(x) x.GetType.Name = "frm_messaggio")?.Close()
                               Dim f As Form = aperti.FirstOrDefault(Function(x) x.GetType.Name = passi(n).Tipo)
                               If f Is Nothing OrElse Not f.IsHandleCreated OrElse Not f.Enabled OrElse (aperti.Count > 1 AndAlso f Is aperti(0)) OrElse f.Cursor Is Cursors.WaitCursor Then
                                   attesa += 1
                                   ' a step waited for 30 s fails the test: the dialogs are hidden
                                   If attesa < 300 Then Exit Sub
                                   t.Stop()
                                   Errore = New TimeoutException("passo " & n & ": " & passi(n).Tipo)
                                   aperti.ForEach(Sub(x) x.Hide())
                                   Exit Sub
                               End If
                               Dim azione As Action(Of Form) = passi(n).Azione
                               n += 1
                               attesa = 0
                               f.BeginInvoke(Sub()
                                                 Try
                                                     azione(f)
                                                 Catch ex As Exception
                                                     Errore = ex
                                                     Application.OpenForms.Cast(Of Form).ToList.ForEach(Sub(x) x.Hide())
                                                 End Try
                                             End Sub)
                           End Sub
        t.Start()
    End Sub

    ' Mono's file dialog answered with a path (its folder first, unless cartella is False).
    Protected Shared Function Scrive(ByVal nome As String, Optional ByVal cartella As Boolean = True) As (String, Action(Of Form))
        Return ("DialogForm", Sub(d)
                                  Dim fd As Object = d.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d)
                                  Dim campo = Function(n As String) GetType(FileDialog).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fd)
                                  For Each voce As String In If(cartella, {Path.GetDirectoryName(nome), nome}, {nome})
                                      CType(campo("fileNameComboBox"), ComboBox).Text = voce
                                      CType(campo("openSaveButton"), Button).PerformClick()
                                  Next
                              End Sub)
    End Function

    Protected Shared Function Su(ByVal tipo As String, ByVal azione As Action(Of Form)) As (String, Action(Of Form))
        Return (tipo, azione)
    End Function

    Protected Shared Function Risponde(ByVal risposta As DialogResult) As (String, Action(Of Form))
        Return ("MessageBoxForm", Sub(m) m.DialogResult = risposta)
    End Function

    Protected Shared Function C(Of T As Control)(ByVal f As Form, ByVal nome As String) As T
        Return CType(f.Controls.Find(nome, True)(0), T)
    End Function

    Protected Shared Sub Voce(ByVal f As Form, ByVal nome As String)
        CType(f.GetType.GetField("_" & nome, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), ToolStripMenuItem).PerformClick()
    End Sub

    ' The book's known points from a text file with ";" between the fields (the message that
    ' follows is the caller's step).
    Protected Shared Function PuntiNoti(ByVal file As String) As (String, Action(Of Form))()
        Return {Su("frm_leggeFileLibretto", Sub(f) Voce(f, "LeggeDaFileToolStripMenuItem")),
                Su("frmImpFileTesto", Sub(t) Clicca(t, "btnSelFile")), Scrive(file),
                Su("frmImpFileTesto", Sub(t)
                                          C(Of RadioButton)(t, "op_sep2").Checked = True
                                          Clicca(t, "btnAvanti")
                                      End Sub)}
    End Function

    Protected Shared Function Righe(ByVal f As Form) As List(Of String)
        Return C(Of DataGridView)(f, "DataGridViewMisure").Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Take(8).Select(Function(x) CStr(If(x.Value, "")).Trim))).ToList
    End Function

    Protected Shared Function Prova(ByVal nome As String) As String
        Return Path.GetFullPath(Path.Combine(CadHost.Host.CartellaDati, "..", "tests", "LibrettoMisure", nome))
    End Function

    ' The book of a GSI file in book mode, then the steps on the book's form.
    Protected Sub Libretto(ByVal file As String, ByVal ParamArray poi() As (String, Action(Of Form)))
        Dim h = If(Finestra, Host())
        Passi({Su("frm_leggeFileLibretto", Sub(f)
                                               C(Of RadioButton)(f, "rbt_Libretto").Checked = True
                                               Clicca(f, "btnSelFile")
                                           End Sub), Scrive(If(Path.IsPathRooted(file), file, Prova(file))), Su("frm_leggeFileLibretto", Sub(f) Clicca(f, "btnAvanti"))}.Concat(poi).ToArray)
        h.Esegui("Importa libretto")
    End Sub

End Class
