Imports System.Net
Imports System.IO
Imports System.ComponentModel
Imports ThEditor
Public Class frmTAFWGS84
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WebClient raises its async events on the thread that started the download, so the handlers
    ''' below can update controls directly.
    ''' </summary>
    Dim WithEvents TCP As New WebClient

    Public Property ThoposResDir As String
    Public Property ThoposTempDir As String
    Public Property FileTAFWGS84 As String

#Region "Form"
    Private Sub frmTAFWGS84_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' A download still running is cancelled; clearing TCP unhooks the handlers, so its
        ' completion no longer reaches the closed form.
        TCP.CancelAsync()
        TCP.Dispose()
        TCP = Nothing
        Me.Dispose()
    End Sub

    Private Sub btnDownload_Click(sender As Object, e As EventArgs) Handles btnDownload.Click
        ' The button caption doubles as the download state, so this text must stay identical to
        ' the designer caption and to the resets on cancel and after the download.
        If btnDownload.Text = "&Scarica file TAF in WGS84" Then
            'Inizia il download dell'archivio TAF in urltaf(i).Text 
            Dim url As Uri

            Try
                ' With no URL selected, SelectedItem is Nothing and the resulting exception is
                ' shown as an error message.
                url = New Uri(ListURL.SelectedItem.ToString)

                ' Every download goes to the same temp name. The province chosen at the start
                ' travels with the download (UserState); the completed file is saved under it.
                TCP.DownloadFileAsync(url, ThoposTempDir + "\filetaf.gps", ListProv.Text)
                btnDownload.Text = "Interrompi download"
            Catch ex As Exception
                MessageBox.Show("Errore!" + vbNewLine + ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End Try
        Else
            ' After the cancel, DownloadFileCompleted still fires with Cancelled set, so
            ' PrgComplete shows the error and resets the controls.
            TCP.CancelAsync()
            btnDownload.Text = "&Scarica file TAF in WGS84"
        End If
    End Sub

    Private Sub PrgChngd(sender As Object, e As DownloadProgressChangedEventArgs) Handles TCP.DownloadProgressChanged
        Dim mbyFileSize As String
        Dim mbyFileScaric As String

        ProgBar.Value = e.ProgressPercentage

        'dimensioni totali file
        If e.TotalBytesToReceive > 1073741824 Then
            mbyFileSize = Math.Round(e.TotalBytesToReceive / 1024 / 1024 / 1024, 2) & " GB"
        Else
            mbyFileSize = Math.Round(e.TotalBytesToReceive / 1024 / 1024, 2) & " MB"
        End If

        Label3.Text = mbyFileSize

        'dimensioni file scaricati
        If e.BytesReceived > 1073741824 Then
            mbyFileScaric = Math.Round(e.BytesReceived / 1024 / 1024 / 1024, 2) & " GB"
        Else
            mbyFileScaric = Math.Round(e.BytesReceived / 1024 / 1024, 2) & " MB"
        End If

        Label4.Text = mbyFileScaric

        Label5.Text = e.ProgressPercentage & "%"

    End Sub

    Private Sub PrgComplete(sender As Object, e As AsyncCompletedEventArgs) Handles TCP.DownloadFileCompleted
        ' A user cancel and a network error get the same message.
        If e.Cancelled = True OrElse e.Error IsNot Nothing Then
            MessageBox.Show("Errore! Il download non è stato completato!", "Errore!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Else
            'il file è stato completamente scaricato
            MessageBox.Show("Il Download è stato completato con successo!", "Download Completo", MessageBoxButtons.OK, MessageBoxIcon.Information)

            If File.Exists(ThoposTempDir + "\filetaf.gps") Then
                'ho completato il download in tempo
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                'copio il file TAF in WGS84 in C:\thopos\risorse col nome della provincia  
                File.Copy(ThoposTempDir + "\filetaf.gps", ThoposResDir + "\Taf\" + CStr(e.UserState) + ".gps", True)

                'rivisualizza gli archivi taf in memoria
                VisualizzaArchiviTAF()

                'cancella il file la cui reperibilità è scaduta
                File.Delete(ThoposTempDir + "\filetaf.gps")

                Cursor.Current = System.Windows.Forms.Cursors.Default
            End If
        End If

        'riabilito il bottone download
        btnDownload.Enabled = True
        btnDownload.Text = "&Scarica file TAF in WGS84"
        'e ripristina la progress bar
        ProgBar.Value = 0
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' ListProv and ListURL are filled in the same loop, so equal indexes pair a province with its
    ''' address.
    ''' </summary>
    Private Sub ListProv_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListProv.SelectedIndexChanged
        'assegna il corrente url a ProvURL.selectedindex
        ListURL.SelectedIndex = ListProv.SelectedIndex

    End Sub

    Private Sub VisualizzaArchiviTAF()
        'visualizza gli archivi taf in coordinate wgs 84 presenti nella cartella Risorse

        Dim dir As New DirectoryInfo(ThoposResDir + "\Taf")
        Dim files() As FileInfo = dir.GetFiles("*.gps")

        ListDis.Items.Clear()

        Dim fl As FileInfo
        Dim its As Short = 0

        For Each fl In files
            its = its + 1
            'lista degli archivi
            ListDis.Items.Add(fl.Name)
            ' "its - 1" is the index of the item just added. The timestamp fills the "Data e Ora"
            ' column.
            ListDis.Items(its - 1).SubItems.Add(fl.CreationTime)
        Next
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btn_importa_Click(sender As Object, e As EventArgs) Handles btn_importa.Click
        'Caricamento con i TAF in coordinate WGS84 
        Dim mTAF As String
        Dim it As Short

        ' MultiSelect is off, so at most one item is selected and the loop runs at most once.
        For it = 0 To ListDis.SelectedItems.Count - 1
            mTAF = ListDis.SelectedItems(it).Text

            If File.Exists(ThoposResDir + "\Taf\" + mTAF) Then
                FileTAFWGS84 = ThoposResDir + "\Taf\" + mTAF
                Me.Close()
                Me.Dispose()
                Exit Sub
            Else
                ' Empty is also returned when the listed file is no longer on disk.
                FileTAFWGS84 = ""
                Me.Close()
                Me.Dispose()
                Exit Sub
            End If
        Next it

    End Sub

    Private Sub btn_elimina_Click(sender As Object, e As EventArgs) Handles btn_elimina.Click
        'cancella gli archivi selezionati taf in coordinate wgs 84 presenti nella cartella Risorse

        Dim mTAF As String
        Dim it As Short

        For it = 0 To ListDis.SelectedItems.Count - 1
            mTAF = ListDis.SelectedItems(it).Text

            If File.Exists(ThoposResDir + "\Taf\" + mTAF) Then
                ' Only the first confirmed deletion is carried out, then the list is rebuilt.
                If MessageBox.Show("Eliminare l'archivio selezionato?", "Elimina archivio", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    'cancella il file
                    File.Delete(ThoposResDir + "\Taf\" + mTAF)
                    'rivisualizza gli archivi taf in memoria
                    VisualizzaArchiviTAF()
                    Exit Sub
                End If
            End If
        Next it

    End Sub

    Private Sub btn_edita_Click(sender As Object, e As EventArgs) Handles btn_edita.Click
        'Visualizza in sola lettura un archivio presente nella cartella Risorse

        Dim mTAF As String
        Dim it As Short

        For it = 0 To ListDis.SelectedItems.Count - 1
            mTAF = ListDis.SelectedItems(it).Text

            If File.Exists(ThoposResDir + "\Taf\" + mTAF) Then
                Dim shEdit As New ShowEditor
                shEdit.VisualizzaEditor(ThoposResDir + "\Taf\" + mTAF, 4, Nothing, Nothing, Nothing)
                Exit Sub
            End If
        Next it

    End Sub

    Private Sub frmTAFWGS84_Load(sender As Object, e As EventArgs) Handles Me.Load
        'ridimensiona la form in base alla dimensione dei bottoni
        Dim wb As Short = Me.Width - Me.ClientRectangle.Width
        Dim hb As Short = Me.Height - Me.ClientRectangle.Height

        ' This leaves 6 pixels of client area beyond btnClose. Its right edge is 414 + 120 = 534,
        ' so the client width becomes 540.
        Me.Width = btnClose.Left + btnClose.Width + wb + 6
        Me.Height = btnClose.Top + btnClose.Height + hb + 6

        ' Empty means nothing to import when the dialog closes without a choice.
        FileTAFWGS84 = ""
        If Not File.Exists(ThoposResDir + "\Taf\urltafwgs.dat") Then

            MessageBox.Show("Non trovo il file degli indirizzi Internet, impossibile scaricare gli archivi TAF in WGS84", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Closing inside Load dismisses the dialog as soon as it is shown.
            Me.Close()
        Else

            'impostazioni per la lista
            ListDis.View = View.Details
            ListDis.FullRowSelect = True
            ListDis.GridLines = True
            ListDis.MultiSelect = False

            'definizione delle colonne della lista degli archivi 
            ListDis.Columns.Add("Archivio", 140, HorizontalAlignment.Left)
            ListDis.Columns.Add("Data e Ora", 150, HorizontalAlignment.Left)

            'download dall'archivio di testo indicato
            Dim mProvURL As StreamReader = New StreamReader(ThoposResDir + "\Taf\urltafwgs.dat", System.Text.Encoding.Default)

            Dim linea As String
            ListProv.Items.Clear()
            ListURL.Items.Clear()

            'cancella il file la cui reperibilità è scaduta se esiste
            If File.Exists(ThoposTempDir + "\filetaf.gps") Then File.Delete(ThoposTempDir + "\filetaf.gps")

            Do While Not mProvURL.EndOfStream

                ' Each line holds the province and its URL separated by ";".
                linea = mProvURL.ReadLine

                'scompone la linea in linea.estratta da aggiungere a VarGlobal.
                estrai(";", linea)

                'aggiunge gli elementi ricavati nella listbox URL
                ListProv.Items.Add(StrEstr(0))
                ListURL.Items.Add(StrEstr(1))

            Loop

            'chiudi e svuota le connessioni
            mProvURL.Close()
            mProvURL.Dispose()

            'visualizza gli archivi taf in memoria
            VisualizzaArchiviTAF()

            ' The address file needs at least one line, or setting index 0 throws.
            ListProv.SelectedIndex = 0
            ListURL.SelectedIndex = 0
        End If


    End Sub

#End Region

End Class
