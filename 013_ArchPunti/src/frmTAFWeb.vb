Imports Microsoft.Win32
Imports System.IO
Imports System.Math
Imports ThEditor
Imports ICSharpCode.SharpZipLib
Imports System.Net


Public Class frmTAFWeb

#Region "Variabili Globali"

    'Variabili di comunicazione con il form Toponomastica
    Public Property ThoposResDir As String                          'La cartella della toponomastica
    Public Property ThoposTempDir As String                         'La directory temporanea
    Public Property FileTAF As String                               'Il file taf selezionato dall'utente
    Public Property CodeCom As String                               'Il codice del Comune da importare
    Public Property PregeoRTAA As Boolean                           'Se è TRUE la formattazione dei TAF
                                                                    'e dei PF è impostata all'utilizzo
                                                                    'Pregeo Regione Trentino Alto Adige
    Private WithEvents TCP As New WebClient                         'Il comando per l'esecuzione del download
    Private Sub frmTAFWeb_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The form is disposed as soon as it closes. FileTAF, CodeCom and PregeoRTAA are plain
        ' properties, so their values stay readable afterwards. A download still running is
        ' cancelled; clearing TCP unhooks the handlers, so its completion no longer reaches the
        ' closed form.
        TCP.CancelAsync()
        TCP.Dispose()
        TCP = Nothing
        MyBase.Dispose()
    End Sub


#End Region

#Region "Download da Internet"
    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        'Scarica l'archivio selezionato da internet
        If btnDownload.Text = "&Scarica file TAF" Then
            'Lancio il download con la funzione asincrona
            Try
                ' The download always goes to filetaf.zip in the temp folder. With no URL
                ' selected, SelectedItem is Nothing and the error is shown by the Catch.
                TCP.DownloadFileAsync(New Uri(ListURL.SelectedItem.ToString), ThoposTempDir & "\filetaf.zip")
                btnDownload.Text = "Interrompi download"
            Catch ex As Exception
                MessageBox.Show("Errore!" & vbNewLine & ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            'Annullo il download
            TCP.CancelAsync()
            btnDownload.Text = "&Scarica file TAF"
        End If
    End Sub

    Private Sub PrgChngd(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs) Handles TCP.DownloadProgressChanged
        Dim DimTotale As String
        Dim DimScaricata As String

        ' ProgressPercentage runs 0 to 100, which matches the default ProgressBar Maximum.
        ProgBar.Value = e.ProgressPercentage
        ' 1024 ^ 3 is 1073741824 bytes. Below that, sizes show in MB, so 1572864 bytes shows as
        ' "1.5 MB".
        If e.TotalBytesToReceive > (1024 ^ 3) Then
            DimTotale = Round(e.TotalBytesToReceive / 1024 / 1024 / 1024, 2) & " GB"
        Else
            DimTotale = Round(e.TotalBytesToReceive / 1024 / 1024, 2) & " MB"
        End If
        Label3.Text = DimTotale

        If e.BytesReceived > (1024 ^ 3) Then
            DimScaricata = Round(e.BytesReceived / 1024 / 1024 / 1024, 2) & " GB"
        Else
            DimScaricata = Round(e.BytesReceived / 1024 / 1024, 2) & " MB"
        End If
        Label4.Text = DimScaricata
        Label5.Text = e.ProgressPercentage & "%"
    End Sub


    Private Sub PrgComplete(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles TCP.DownloadFileCompleted
        'Al termine del download
        If e.Cancelled OrElse e.Error IsNot Nothing Then
            MessageBox.Show("Errore! Il download non è stato completato!", "Errore!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Il Download è stato completato con successo!", "Download Completo", MessageBoxButtons.OK, MessageBoxIcon.Information)
            'Estrai lo zip nella cartella Taf della toponomastica
            If File.Exists(ThoposTempDir & "\filetaf.zip") Then
                Cursor.Current = Cursors.WaitCursor
                ExtractZip(ThoposTempDir & "\filetaf.zip", Path.Combine(ThoposResDir, "Taf"), True)
                VisualizzaArchiviTAF()
                Cursor.Current = Cursors.Default
            End If
        End If
        ' The controls are reset whether the download finished or was cancelled.
        btnDownload.Enabled = True
        btnDownload.Text = "&Scarica file TAF"
        ProgBar.Value = 0
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
    End Sub


    Private Sub ListProv_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListProv.SelectedIndexChanged
        'Seleziona nella listbox delle URL la stessa provincia
        ListURL.SelectedIndex = ListProv.SelectedIndex
    End Sub

    Private Sub ExtractZip(ByVal SourceFileName As String, ByVal DestinationFolderName As String, Optional ByVal DeleteZip As Boolean = False)
        'Estrae lo zip dei file taf dell'archivio nella cartella toponomastica della città
        Try
            'Cartella di destinazione completa, usata per verificare che ogni file resti al suo interno
            Dim destinationRoot As String = Path.GetFullPath(DestinationFolderName)
            ' The trailing separator keeps the prefix test exact, so a sibling folder such as
            ' "C:\Res\TafOld\a.taf" does not pass as being inside "C:\Res\Taf\".
            If Not destinationRoot.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                destinationRoot &= Path.DirectorySeparatorChar
            End If
            'Apri lo zip
            Using s As New ICSharpCode.SharpZipLib.Zip.ZipInputStream(File.OpenRead(SourceFileName))
                'Leggi tutti i file
                Dim theEntry As ICSharpCode.SharpZipLib.Zip.ZipEntry = s.GetNextEntry()
                Do Until IsNothing(theEntry)
                    Dim directoryName As String = Path.GetDirectoryName(theEntry.Name)
                    Dim fileName As String = Path.GetFileName(theEntry.Name)
                    Dim entryFullPath As String = Path.GetFullPath(Path.Combine(DestinationFolderName, theEntry.Name))

                    ' An entry whose resolved path leaves the destination folder, for example
                    ' "..\x.taf", is not written.
                    If Not entryFullPath.StartsWith(destinationRoot, StringComparison.OrdinalIgnoreCase) Then
                        'La voce punta fuori dalla cartella di destinazione: viene saltata
                        theEntry = s.GetNextEntry()
                        ' The next entry is read before Continue, otherwise the same entry would
                        ' be tested again without end.
                        Continue Do
                    End If

                    ' create directory
                    If directoryName.Length > 0 Then
                        Directory.CreateDirectory(DestinationFolderName & "\" & directoryName)
                    End If
                    If fileName <> String.Empty Then
                        Using streamWriter As FileStream = File.Create(DestinationFolderName & "\" & theEntry.Name)
                            Dim size As Integer = 2048
                            ' VB array bounds are upper indices, so this buffer holds 2049 bytes;
                            ' Read uses data.Length, not size.
                            Dim data(size) As Byte
                            Do
                                ' Leggi e scrivi il file
                                size = s.Read(data, 0, data.Length)
                                ' Read returns 0 at the end of the current entry, not of the whole
                                ' zip.
                                If size > 0 Then
                                    streamWriter.Write(data, 0, size)
                                Else
                                    Exit Do
                                End If
                            Loop
                        End Using
                    End If
                    theEntry = s.GetNextEntry()
                Loop
            End Using
        Catch ex As Exception
            MessageBox.Show("Errore inaspettato!" & vbNewLine & ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On any error the zip is left on disk, because the delete below is skipped.
            Exit Sub
        End Try

        'Elimina lo zip
        If DeleteZip Then
            File.Delete(SourceFileName)
        End If
    End Sub

    Private Sub VisualizzaArchiviTAF()
        'Visualizza tutti gli archivi TAF nella cartella Archivi della toponomastica
        Dim n As Short
        Dim di As New DirectoryInfo(ThoposResDir & "\Taf")
        Dim aryFi As FileInfo() = di.GetFiles("*.taf")
        Dim fi As FileInfo

        ListDis.Items.Clear()
        'Carica gli archivi TAF visualizzando il nome e la data di creazione
        n = 0
        For Each fi In aryFi
            n = n + 1
            ListDis.Items.Add(fi.Name)
            ' n - 1 is the index of the item just added; a Short counter allows at most 32767
            ' archives.
            ListDis.Items(n - 1).SubItems.Add(fi.CreationTime)
        Next fi
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub


    Private Sub btn_importa_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_importa.Click
        Dim dlg = New OpenFileDialog
        Dim NomeFile As String

        dlg.FileName = "*.taf"
        dlg.Filter = "File degli archivi TAF (*.taf)|*.taf"
        If dlg.ShowDialog <> DialogResult.OK Then Exit Sub

        NomeFile = dlg.FileName
        If File.Exists(NomeFile) Then
            ' An archive with the same name already in the Taf folder is overwritten.
            File.Copy(NomeFile, ThoposResDir & "\Taf\" & Path.GetFileName(dlg.FileName), True)
            VisualizzaArchiviTAF()
        End If
    End Sub

    Private Sub btn_elimina_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_elimina.Click
        Dim i As Short
        Dim NomeFile As String

        ' MultiSelect is off, so at most one item is selected.
        For i = 0 To ListDis.SelectedItems.Count - 1
            NomeFile = ListDis.SelectedItems.Item(i).Text

            If File.Exists(ThoposResDir & "\Taf\" & NomeFile) Then
                If MessageBox.Show("Eliminare l'archivio selezionato?", "Elimina archivio", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                    File.Delete(ThoposResDir & "\Taf\" & NomeFile)
                    VisualizzaArchiviTAF()
                    ' The list is rebuilt after deleting, so the loop stops rather than keep
                    ' reading the old selection.
                    Exit For
                End If
            End If
        Next i
    End Sub

    Private Sub btn_edita_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_edita.Click
        Dim i As Short
        Dim NomeFile As String

        For i = 0 To ListDis.SelectedItems.Count - 1
            NomeFile = ListDis.SelectedItems.Item(i).Text

            If File.Exists(ThoposResDir & "\Taf\" & NomeFile) Then
                Dim Editor As New ShowEditor
                'Visualizza il file taf
                Editor.VisualizzaEditor(ThoposResDir & "\Taf\" & NomeFile, 4, Nothing, 0, 0)
                Exit For
            End If
        Next i
    End Sub

    Private Sub frmTAFWeb_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Carica il form
        Dim DiffLargh As Short
        Dim DiffAlt As Short

        'Adatta le dimensioni del form
        DiffLargh = Width - Me.ClientRectangle.Width
        DiffAlt = Height - Me.ClientRectangle.Height
        ' The form is trimmed to 6 pixels past btnClose: 415 + 120 + 6 gives a client width of
        ' 541. This keeps the hidden ListURL at x 599 off the form.
        Width = btnClose.Left + btnClose.Width + DiffLargh + 6
        Height = btnClose.Top + btnClose.Height + DiffAlt + 6

        ' These stay empty unless BtnImpComune sets them, so closing the form any other way
        ' returns empty values.
        CodeCom = ""
        FileTAF = ""

        'Apre il file che contiene l'elenco dei links da cui scaricare gli archivi TAF della toponomastica
        If Not File.Exists(ThoposResDir & "\Taf\urltaf.dat") Then
            MessageBox.Show("Non trovo il file degli indirizzi Internet, impossibile scaricare gli archivi TAF", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()
            Exit Sub
        End If

        With ListDis
            'Crea le colonne della listview e aggiunge gli archivi TAF
            .View = View.Details
            .FullRowSelect = True
            .GridLines = True
            .MultiSelect = False
            .Columns.Add("Archivio", 140, HorizontalAlignment.Left)
            .Columns.Add("Data e Ora", 150, HorizontalAlignment.Left)

            Dim sr As StreamReader = New StreamReader(ThoposResDir & "\Taf\urltaf.dat", System.Text.Encoding.Default)
            Dim str As String
            ListProv.Items.Clear()  'Lista Province
            ListURL.Items.Clear()   'Lista Url

            'Elimina il file zip dei files taf temporaneo
            If File.Exists(ThoposTempDir & "\filetaf.zip") Then File.Delete(ThoposTempDir & "\filetaf.zip")

            While Not sr.EndOfStream
                str = sr.ReadLine
                ' Field 0 of each line goes to the province list and field 1 to the URL list,
                ' keeping both lists in step.
                estrai(";", str)
                'Immette il nome della provincia nella listbox
                ListProv.Items.Add(StrEstr(0))
                'Immette l'url nella listbox
                ListURL.Items.Add(StrEstr(1))
            End While
            sr.Close()
            sr.Dispose()
        End With

        VisualizzaArchiviTAF()
        'Setta i valori dela listbox a zero
        ListProv.SelectedIndex = 0
        ListURL.SelectedIndex = 0
    End Sub

    Private Sub BtnImpComune_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnImpComune.Click
        'Controlla il codice comune
        If TxtCodeCom.Text.Trim = "" Then
            MessageBox.Show("Inserire il codice Comune dei PF da importare", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Without the regional option, a selected archive that still exists on disk is required
        ' before the form closes.
        If OpTafRTAA.Checked = False Then
            'Controlla l'archivio TAF da usare per l'importazione dei PF
            'Pregeo con archivio regionale RTAA non selezionato
            PregeoRTAA = False

            Dim NomeFile As String
            Dim i As Short

            For i = 0 To ListDis.SelectedItems.Count - 1
                NomeFile = ListDis.SelectedItems.Item(i).Text

                If File.Exists(ThoposResDir & "\Taf\" & NomeFile) Then
                    FileTAF = ThoposResDir & "\Taf\" & NomeFile
                    'Prende il codice comune da inserire
                    CodeCom = TxtCodeCom.Text.Trim.ToUpper

                    'Chiude il form
                    Close()
                    Exit Sub
                End If
            Next i

            'Se il file non è presente o non è visibile, esce
            MessageBox.Show("Selezionare un archivio TAF", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            'Usa l'archivio TAF regionale
            PregeoRTAA = True
            'Prende il codice comune da inserire
            CodeCom = TxtCodeCom.Text.Trim.ToUpper
            'Chiude il form
            Close()
        End If
    End Sub

    Private Sub OpTafRTAA_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OpTafRTAA.CheckedChanged
        ' The regional option does not use the stored archive list, so the list and its buttons
        ' are disabled while it is checked.
        If OpTafRTAA.Checked Then
            'Se utilizza l'archivio regionale RTAA, lo disattiva
            'e attiva l'importazione del PF Regionale
            ListDis.Enabled = False
            btn_importa.Enabled = False
            btn_elimina.Enabled = False
            btn_edita.Enabled = False
        Else
            ListDis.Enabled = True
            btn_importa.Enabled = True
            btn_elimina.Enabled = True
            btn_edita.Enabled = True
        End If
    End Sub

    Private Sub BtnCodeCom_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCodeCom.Click
        'Visualizza l'archivio comuni per consultare il codice comune
        If OpTafRTAA.Checked = False Then
            If File.Exists(ThoposResDir & "\Misurate\comuni.dat") Then
                Dim Editor As New ShowEditor
                'Visualizza l'archivio comuni.dat
                Editor.VisualizzaEditor(ThoposResDir & "\Misurate\comuni.dat", 1, Nothing, 0, 0)
            End If
        Else
            If File.Exists(ThoposResDir & "\Misurate\PregeoRTAAComuni.dat") Then
                Dim Editor As New ShowEditor
                'Visualizza l'archivio PregeoRTAAComuni.dat
                Editor.VisualizzaEditor(ThoposResDir & "\Misurate\PregeoRTAAComuni.dat", 1, Nothing, 0, 0)
            End If
        End If
    End Sub
#End Region
End Class
