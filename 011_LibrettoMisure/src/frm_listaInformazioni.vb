' Dialog that keeps a list of text entries in a plain-text file, one trimmed entry per line, and
' lets the user pick, add or delete entries. The file is either a default file in the data folder
' or a user-chosen file whose path is kept in application settings. Load decides which file is
' active (FileInfo), and LeggeListaInformazioni fills the sorted list box. Each add or delete
' rewrites the whole active file through ScriveListaInformazioni. The form hides instead of
' closing, so callers read InformazioneSelezionata and Annulla afterwards from the same instance.
Option Explicit On

Imports AppShared.MsgLoader
Imports System.IO
Imports System.Text

Public Class frm_listaInformazioni
    ''' <summary>
    ''' Set to True only by the cancel button; nothing in this class resets it to False.
    ''' </summary>
    Public Annulla As Boolean
    ''' <summary>
    ''' Path that both reading and writing use; it holds either FileInfoDefault or
    ''' FileInfoPersonale.
    ''' </summary>
    Private FileInfo As String
    Private FileInfoDefault As String
    ''' <summary>
    ''' User-chosen list file, persisted in My.Settings; an empty value means the default file is
    ''' used.
    ''' </summary>
    Public FileInfoPersonale As String
    ''' <summary>
    ''' While True, the selection handler does not copy list items into txt_informazione.
    ''' </summary>
    Private NoClick As Boolean
    ''' <summary>
    ''' Result for the caller, set by the select and add buttons.
    ''' </summary>
    Public InformazioneSelezionata As String

    Private Sub btn_annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_annulla.Click
        Annulla = True
        Me.Hide()
    End Sub

    Private Sub frm_listaInformazioni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ApplicaMessaggi()

        ' Built by plain concatenation, so the folder string has to carry its own trailing
        ' separator.
        FileInfoDefault = AppShared.FolderSetter.GetDataFolder & "geo_info.txt"
        FileInfoPersonale = My.Settings.FileInfoPersonale
        ' With no personal file, txt_file stays blank, and that blank box is how the form shows
        ' that the default file is active.
        If FileInfoPersonale = "" Or FileInfoPersonale = Nothing Then
            FileInfo = FileInfoDefault
        Else
            FileInfo = FileInfoPersonale
            txt_file.Text = FileInfoPersonale
        End If
        ' With the first combo item shown, btnSelFile_Click takes its save-as branch; any other
        ' item takes the open branch.
        cmb_fileInformazioni.Text = CType(cmb_fileInformazioni.Items(0), String)
        LeggeListaInformazioni()
    End Sub

    ''' <summary>
    ''' Reads the active file with the system default code page, trimming each line, so blank lines
    ''' become empty entries. If the file is missing, a warning is shown and the list keeps its
    ''' current contents.
    ''' </summary>
    Public Sub LeggeListaInformazioni()
        Dim r As StreamReader
        Dim rEnc As Encoding

        If File.Exists(FileInfo) = False Then
            MessageBox.Show(GetMsg(40306), GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        rEnc = Encoding.Default
        r = New StreamReader(FileInfo, rEnc)
        ' Guards the selection events raised by clearing the list and selecting index 0, so they
        ' do not overwrite the text box.
        NoClick = True
        lst_informazioni.Items.Clear()
        Do Until r.EndOfStream
            Dim line As String
            line = r.ReadLine.Trim()
            lst_informazioni.Items.Add(line)
        Loop
        r.Close()
        r.Dispose()
        ' Sorting is applied after loading, so the file's own line order is not kept in the list.
        lst_informazioni.Sorted = True
        If lst_informazioni.Items.Count > 0 Then
            lst_informazioni.SelectedIndex = 0
        End If
        lst_informazioni.SelectedItem = False
        NoClick = False
    End Sub

    ''' <summary>
    ''' Overwrites the active file with every list item in its sorted order, using the same encoding
    ''' as the reader. An empty list is refused with a warning, so this method never writes an empty
    ''' file.
    ''' </summary>
    Public Sub ScriveListaInformazioni()
        Dim w As StreamWriter
        Dim rEnc As Encoding
        Dim i, nn As Integer

        If lst_informazioni.Items.Count = 0 Then
            MessageBox.Show(GetMsg(40307), GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If


        rEnc = Encoding.Default
        w = New StreamWriter(FileInfo, False, rEnc)
        nn = lst_informazioni.Items.Count
        ' The loop runs from 1 to nn and uses i - 1 to address the zero-based Items collection.
        For i = 1 To nn
            w.WriteLine(lst_informazioni.Items(i - 1))
        Next
        w.Close()
        w.Dispose()
    End Sub

    ''' <summary>
    ''' The typed text only has to be non-blank; it does not need to be an entry in the list.
    ''' </summary>
    Private Sub btn_sel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sel.Click
        If txt_informazione.Text.Trim = "" Then
            MessageBox.Show(GetMsg(40308), GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        InformazioneSelezionata = txt_informazione.Text.Trim
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Rejects text that exactly matches an existing entry after trimming, then adds it, selects it
    ''' and saves the file.
    ''' </summary>
    Private Sub btn_Aggiunge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Aggiunge.Click
        If txt_informazione.Text.Trim = "" Then
            MessageBox.Show(GetMsg(40309), GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Dim i, nn As Integer
        nn = lst_informazioni.Items.Count

        For i = 1 To nn
            If lst_informazioni.Items(i - 1) = txt_informazione.Text.Trim Then
                Me.Cursor = Cursors.Default
                MessageBox.Show(GetMsg(40310), GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Next
        InformazioneSelezionata = txt_informazione.Text.Trim
        lst_informazioni.Items.Add(InformazioneSelezionata)
        lst_informazioni.Sorted = True
        ' Sorting moves the new item, so its index has to be found again; for example, with [A, C]
        ' in the list, adding B puts it at index 1.
        For i = 1 To lst_informazioni.Items.Count
            If lst_informazioni.Items(i - 1) = InformazioneSelezionata Then
                lst_informazioni.SelectedIndex = i - 1
                Exit For
            End If
        Next

        ScriveListaInformazioni()

        NoClick = True
        Me.Cursor = Cursors.Default
        NoClick = False
    End Sub

    ''' <summary>
    ''' Removes the selected entry after confirmation and saves. If only one entry remains, removing
    ''' it empties the list, so the save is refused and the file keeps that last line.
    ''' </summary>
    Private Sub pct_Cancella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pct_Cancella.Click
        Dim i As Integer
        Dim Ris As DialogResult

        i = lst_informazioni.SelectedIndex
        If i < 0 Then Exit Sub
        Ris = MessageBox.Show(GetMsg(40311), GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If Ris = Windows.Forms.DialogResult.No Then Exit Sub
        lst_informazioni.Items.RemoveAt(i)
        Me.Cursor = Cursors.WaitCursor
        ScriveListaInformazioni()
        Me.Cursor = Cursors.Default
        Exit Sub
    End Sub

    ''' <summary>
    ''' Acts only while the personal file is active. It switches back to the default file but leaves
    ''' My.Settings unchanged, so the next Load reopens the personal file.
    ''' </summary>
    Private Sub PictureBoxRipristina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxRipristina.Click
        Dim Ris As DialogResult

        If FileInfo <> FileInfoPersonale Then
            Exit Sub
        End If

        Ris = MessageBox.Show(GetMsg(40312), GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If Ris = Windows.Forms.DialogResult.No Then Exit Sub
        FileInfo = FileInfoDefault
        LeggeListaInformazioni()
        txt_informazione.Text = ""
        txt_file.Text = ""
    End Sub

    ''' <summary>
    ''' In the save-as branch, the current list is written to the newly chosen file, which becomes
    ''' the active personal file. In the open branch, the chosen file is loaded and replaces the
    ''' list. Both branches persist the path in settings.
    ''' </summary>
    Private Sub btnSelFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelFile.Click
        If cmb_fileInformazioni.Items(0) = cmb_fileInformazioni.Text Then
            Dim Ris As DialogResult
            Dim q As New SaveFileDialog
            q.Filter = GetMsg(40313) & " (*.txt)|*.txt|" & GetMsg(40314) & " (*.*)|*.*"
            q.FilterIndex = 0
            Ris = q.ShowDialog()
            If Ris = Windows.Forms.DialogResult.OK Then
                txt_file.Text = q.FileName
                FileInfoPersonale = txt_file.Text.Trim
                My.Settings.FileInfoPersonale = FileInfoPersonale
                My.Settings.Save()
                FileInfo = FileInfoPersonale
                Me.Cursor = Cursors.WaitCursor
                ScriveListaInformazioni()
                Me.Cursor = Cursors.Default
                MessageBox.Show(GetMsg(1397) & " " & FileInfoPersonale, GetMsg(40257), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            q.Dispose()

        Else
            Dim Ris As DialogResult
            Dim q As New OpenFileDialog()
            q.FileName = ""
            q.Filter = GetMsg(40313) & " (*.txt)|*.txt|" & GetMsg(40314) & " (*.*)|*.*"
            Ris = q.ShowDialog()
            If Ris = Windows.Forms.DialogResult.OK Then
                txt_file.Text = q.FileName
                FileInfoPersonale = txt_file.Text.Trim
                My.Settings.FileInfoPersonale = FileInfoPersonale
                My.Settings.Save()
                FileInfo = FileInfoPersonale
                LeggeListaInformazioni()
                txt_informazione.Text = ""
            End If
            q.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Copies the clicked entry into the text box so it can be selected or edited; skipped during
    ''' programmatic refills.
    ''' </summary>
    Private Sub lst_informazioni_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_informazioni.SelectedIndexChanged
        If NoClick = True Then Exit Sub

        Dim i As Integer

        i = lst_informazioni.SelectedIndex
        If i < 0 Then Exit Sub
        txt_informazione.Text = CType(lst_informazioni.Items(i), String)
    End Sub

    ''' <summary>
    ''' Sets localized captions. Items 0 and 1 are overwritten, so the combo must already hold at
    ''' least two items when the form loads.
    ''' </summary>
    Private Sub ApplicaMessaggi()
        lbl_informazioneSelezionata.Text = GetMsg(40315)
        btn_annulla.Text = GetMsg(40104)
        btn_sel.Text = GetMsg(40316)
        btn_Aggiunge.Text = GetMsg(40317)
        ToolTip1.SetToolTip(pct_Cancella, GetMsg(40319))
        ToolTip1.SetToolTip(PictureBoxRipristina, GetMsg(40318))
        cmb_fileInformazioni.Items(0) = GetMsg(40320)
        cmb_fileInformazioni.Items(1) = GetMsg(40321)
        Me.Text = GetMsg(40322)
    End Sub

End Class
