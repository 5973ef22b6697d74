Imports System.Net
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip

Public Class frmMisurateWeb

    ''' <summary>
    ''' A WebClient runs one asynchronous operation at a time. The button toggle keeps a second
    ''' download from starting while one is running.
    ''' </summary>
    Private WithEvents TCP As New WebClient

    Private Sub frmMisurateWeb_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        RemoveHandler TCP.DownloadFileCompleted, AddressOf PrgComplete
        RemoveHandler TCP.DownloadProgressChanged, AddressOf PrgChngd
        TCP.CancelAsync()
        TCP.Dispose()
        MyBase.Dispose()
    End Sub

    Private Sub frmMisurateWeb_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim FileDis As StreamReader
        Dim ileggi As String


        ' The outer size minus the client size gives the border and title bar. The window is then
        ' sized to end 6 pixels past btnClose, whose right edge is at 418+120=538 and bottom edge
        ' at 390+40=430.
        Dim BordoLarg As Short = Me.Width - Me.ClientRectangle.Width
        Dim BordoAltezza As Short = Me.Height - Me.ClientRectangle.Height

        Me.Width = btnClose.Left + btnClose.Width + BordoLarg + 6
        Me.Height = btnClose.Top + btnClose.Height + BordoAltezza + 6

        ' Close does not stop the rest of Load, so Return is needed here.
        If File.Exists(DrasanexResDir + "\misurate\urldist.dat") = False Then
            MessageBox.Show("Non trovo il file degli indirizzi Internet, impossibile scaricare le misurate", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Return
        End If

        ListDis.View = View.Details
        ListDis.FullRowSelect = True
        ListDis.GridLines = True
        ListDis.MultiSelect = False

        ListDis.Columns.Add("Archivio", 140, HorizontalAlignment.Left)
        ListDis.Columns.Add("Data e Ora", 150, HorizontalAlignment.Left)


        'Carico il file degli indirizzi Internet
        FileDis = New StreamReader(DrasanexResDir + "\misurate\urldist.dat", System.Text.Encoding.Default)

        'leggo il file

        ListProv.Items.Clear()
        ListURL.Items.Clear()

        ' A leftover archive from an earlier session is removed here. Otherwise PrgComplete could
        ' find it and extract it after a cancelled download.
        If File.Exists(DrasanexTempDir + "\filedis.zip") Then
            File.Delete(DrasanexTempDir + "\filedis.zip")
        End If

        ' ListProv and ListURL are filled in the same order, so the same index refers to the same
        ' province. ListProv_SelectedIndexChanged relies on this.
        Do While FileDis.EndOfStream = False
            ileggi = FileDis.ReadLine
            estrai(";", ileggi)
            ListProv.Items.Add(StrEstr(0))
            ListURL.Items.Add(StrEstr(1))
        Loop

        FileDis.Close()
        FileDis.Dispose()

        VisualizzaArchiviMisurate()

        ' Selecting in ListProv raises SelectedIndexChanged, which already sets ListURL to the
        ' same index.
        Me.ListProv.SelectedIndex = 0
        Me.ListURL.SelectedIndex = 0

    End Sub

    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click

        ' The button text also records the download state. The literal, including "&", must match
        ' the text set when the download ends or is cancelled.
        If btnDownload.Text = "&Scarica misurate" Then

            Try
                'Avvio il download di un archivio delle misurate del Catasto italiano
                TCP.DownloadFileAsync(New Uri(ListURL.SelectedItem.ToString), DrasanexTempDir + "\filedis.zip")
                btnDownload.Text = "Interrompi download"
            Catch ex As Exception
                'Visualizzo eventuali errori.
                MessageBox.Show("Errore!" & vbCrLf & ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        Else

            ' Cancelling raises DownloadFileCompleted with Cancelled set, and PrgComplete then
            ' resets the progress display.
            TCP.CancelAsync()
            btnDownload.Text = "&Scarica misurate"

        End If

    End Sub

    ''' <summary>
    ''' 1073741824 is 1024^3 bytes. For example, 5242880 bytes is shown as "5 MB", and anything
    ''' above 1 GiB is shown in GB.
    ''' </summary>
    Private Sub PrgChngd(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs) Handles TCP.DownloadProgressChanged
        'La percentuale scaricata
        ProgBar.Value = e.ProgressPercentage

        Dim DimTotBytes As String

        'Controllo le dimensioni in Byte e faccio la conversione in GigaByte o MegaByte
        If e.TotalBytesToReceive > 1073741824 Then
            'La dimensione del file pari ai Gigabyte
            DimTotBytes = Math.Round((e.TotalBytesToReceive / 1024 / 1024 / 1024), 2) & " GB"
        Else
            DimTotBytes = Math.Round((e.TotalBytesToReceive / 1024 / 1024), 2) & " MB"
        End If
        'Mostra la dimensione totale del file
        Label3.Text = DimTotBytes

        Dim DimBytesRicevuti As String

        If e.BytesReceived > 1073741824 Then
            'La dimensione del file download pari ai Gigabyte
            DimBytesRicevuti = Math.Round((e.BytesReceived / 1024 / 1024 / 1024), 2) & " GB"
        Else
            DimBytesRicevuti = Math.Round((e.BytesReceived / 1024 / 1024), 2) & " MB"
        End If
        'Mostra la dimensione parziale del file scaricato
        Label4.Text = DimBytesRicevuti

        'Mostra la percentuale globale del download completato
        Label5.Text = e.ProgressPercentage & "%"

    End Sub

    Private Sub PrgComplete(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles TCP.DownloadFileCompleted

        If e.Cancelled = True Then
            'Download interrotto prima della fine
            MessageBox.Show("Errore! Il download non è stato completato!", "Errore!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf e.Error IsNot Nothing Then
            'Download terminato con errore
            MessageBox.Show("Errore!" & vbCrLf & e.Error.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'Download completato
            MessageBox.Show("Il Download è stato completato con successo!", "Download Completo", MessageBoxButtons.OK, MessageBoxIcon.Information)

            'Se il file scaricato esiste lo espando nella cartella Misurate
            If File.Exists(DrasanexTempDir + "\filedis.zip") Then
                Cursor.Current = Cursors.WaitCursor

                'Estraggo archivio in "DrasanexResDir\misurate" sovrascrivendo i file in presenza
                ExtractZip(DrasanexTempDir + "\filedis.zip", DrasanexResDir + "\misurate", True)

                'Visualizzo i database delle misurate installati
                VisualizzaArchiviMisurate()


                Cursor.Current = Cursors.Default
            End If

        End If

        'Rabilito il tasto di download
        btnDownload.Enabled = True
        btnDownload.Text = "&Scarica misurate"

        'Resetto la barra di progressione
        ProgBar.Value = 0
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""

    End Sub

    Private Sub ListProv_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListProv.SelectedIndexChanged
        ListURL.SelectedIndex = ListProv.SelectedIndex
    End Sub

    ''' <summary>
    ''' Both folders must be set before the form is shown, because Load reads them.
    ''' </summary>
    Public Property DrasanexResDir As String
    Public Property DrasanexTempDir As String

    ''' <summary>
    ''' File.Create overwrites files that already exist. DeleteZip only takes effect after every
    ''' entry has been extracted without error.
    ''' </summary>
    Private Sub ExtractZip(ByVal SourceFileName As String, ByVal DestinationFolderName As String, Optional ByVal DeleteZip As Boolean = False)
        Try
            'Creo l'istanza per la decompressione dell'archivio
            Using FileZip As ZipInputStream = New ZipInputStream(File.OpenRead(SourceFileName))

                'Ottengo il primo archivio contenuto
                Dim theEntry As ZipEntry = FileZip.GetNextEntry

                Do While (Not IsNothing(theEntry))

                    'Ottengo le informazioni del file dall'archivio
                    Dim directoryName As String = Path.GetDirectoryName(theEntry.Name)
                    Dim fileName As String = Path.GetFileName(theEntry.Name)

                    'Percorso completo di destinazione, solo se interno alla cartella di destinazione
                    Dim targetPath As String = PercorsoInterno(DestinationFolderName, theEntry.Name)
                    ' An entry that would land outside the destination gets both names blanked, so
                    ' no folder or file is created for it. The loop still moves on to the next
                    ' entry.
                    If targetPath Is Nothing Then
                        fileName = String.Empty
                        directoryName = String.Empty
                    End If

                    'Creo la cartella di destimazione estratta
                    If directoryName.Length > 0 Then
                        'Creo in un unico blocco tutte le cartelle contenute nell'archivio.
                        Directory.CreateDirectory(Path.GetDirectoryName(targetPath))
                    End If

                    ' Folder entries have no file name, so for them only the folder is created.
                    If fileName <> String.Empty Then
                        'Creo il file
                        Using streamWriter As FileStream = File.Create(targetPath)

                            'Estraggo 2048 byte per volta dall'archivio e decomprimo.
                            Dim size As Integer = 2048
                            ' In Visual Basic the bound is the last index, so this buffer holds
                            ' 2049 bytes. Read is given data.Length, so every byte of it is used.
                            Dim data(2048) As Byte
                            Do
                                'ottengo dimensione del blocco
                                size = FileZip.Read(data, 0, data.Length)
                                ' Read returns 0 at the end of the current entry, not at the end
                                ' of the whole archive.
                                If size > 0 Then
                                    'scrivo il contenuto sul file.
                                    streamWriter.Write(data, 0, size)
                                Else
                                    'esco se ho terminato
                                    Exit Do
                                End If
                            Loop

                        End Using
                    End If

                    'Esaminiamo il prossimo file nell'archivio
                    theEntry = FileZip.GetNextEntry()
                Loop

            End Using

        Catch ex As Exception
            'Se si verificano errori li visualizzo con un messaggio
            MessageBox.Show("Errore!" & vbCrLf & ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On error the zip stays in the temp folder, and any files already written stay in the
            ' destination.
            Exit Sub
        End Try

        'Se serve elimino il file archivio
        If DeleteZip = True Then File.Delete(SourceFileName)

    End Sub

    Private Shared Function PercorsoInterno(ByVal baseFolder As String, ByVal entryName As String) As String
        ' The base folder gets exactly one trailing separator, so a sibling such as "misurate2"
        ' cannot pass the prefix test for "misurate". Entries like "..\x" resolve outside the base
        ' and return Nothing.
        Dim baseFull As String = Path.GetFullPath(baseFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) + Path.DirectorySeparatorChar
        Dim target As String = Path.GetFullPath(Path.Combine(baseFull, entryName))
        If target.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase) Then Return target
        Return Nothing
    End Function

    Private Sub VisualizzaArchiviMisurate()

        Dim dirInfo As DirectoryInfo = New DirectoryInfo(DrasanexResDir + "\misurate")
        Dim fileInfo As FileInfo() = dirInfo.GetFiles("*.dis")
        Dim ActFile As FileInfo

        Dim ConteggioFile As Short = 0

        ListDis.Items.Clear()

        For Each ActFile In fileInfo

            ' The counter gives the index of the item just added, so its date can go into the
            ' second column.
            ConteggioFile += 1

            ListDis.Items.Add(ActFile.Name)
            ListDis.Items(ConteggioFile - 1).SubItems.Add(CStr(ActFile.CreationTime))

        Next

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
        MyBase.Dispose()
    End Sub

    Private Sub btn_importa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_importa.Click
        Dim OFD1 As New OpenFileDialog

        Dim theFile As String

        OFD1.FileName = "*.dis"
        OFD1.Filter = "File delle misurate (*.dis)|*.dis"
        If OFD1.ShowDialog = Windows.Forms.DialogResult.OK Then
            theFile = OFD1.FileName
            If File.Exists(theFile) = True Then
                ' An archive with the same name in the folder is replaced.
                File.Copy(theFile, DrasanexResDir & "\misurate\" & Path.GetFileName(OFD1.FileName), True)
                VisualizzaArchiviMisurate()
            End If
        End If
    End Sub

    Private Sub btn_elimina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_elimina.Click
        Dim theFile As String
        Dim ik As Short

        ' MultiSelect is False, so at most one item is selected. After a deletion the list is
        ' rebuilt, which is why the loop exits.
        For ik = 0 To ListDis.SelectedItems.Count - 1
            theFile = ListDis.SelectedItems.Item(ik).Text
            If File.Exists(DrasanexResDir & "\misurate\" & theFile) = True Then
                If MessageBox.Show("Eliminare l'archivio selezionato?", "Elimina archivio", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    File.Delete(DrasanexResDir & "\misurate\" & theFile)
                    VisualizzaArchiviMisurate()
                    Exit For
                End If
            End If
        Next
    End Sub

    Private Sub btn_edita_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_edita.Click
        Dim theFile As String
        Dim ik As Short

        For ik = 0 To ListDis.SelectedItems.Count - 1
            theFile = ListDis.SelectedItems.Item(ik).Text
            If File.Exists(DrasanexResDir & "\misurate\" & theFile) = True Then
                Dim NewEditor = New ThEditor.ShowEditor
                NewEditor.VisualizzaEditor(DrasanexResDir & "\misurate\" & theFile, 4, New Point(), 0, 0)
                Exit For
            End If
        Next
    End Sub

End Class
