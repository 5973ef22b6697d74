Imports System.IO

Public Class frmImportUtility

    ''' <summary>
    ''' Must be set to "image", "db" or "gridigm" before the form is shown; it picks both the
    ''' instruction text and the destination subfolder.
    ''' </summary>
    Public CosaCopia As String

    '-------------------------------------------------------------------------------
    'carica gli elementi da lista
    '-------------------------------------------------------------------------------
    Private Sub frmImportUtility_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must run before the Select, which replaces the generic instruction text only for the
        ' three known kinds.
        ApplicaMessaggi()
        Select Case CosaCopia
            Case "image"
                lbl_istruz.Text = AppShared.MsgLoader.GetMsg(10557)
            Case "db"
                lbl_istruz.Text = AppShared.MsgLoader.GetMsg(10558)
            Case "gridigm"
                lbl_istruz.Text = "Seleziona il file grigliato IGM da copiare"
            Case Else
                Exit Sub
        End Select
    End Sub

    '--------------------------------------------------------------------------------------------------
    '   mette lo sfondo bianco per il logo e disegna il rettangolo con l'immagine in alto a sinistra
    '--------------------------------------------------------------------------------------------------
    Private Sub frmImportUtility_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim BianchetMe As New SolidBrush(Color.White)
        ' Paints a white band 60 pixels high behind the logo; the instruction label takes the same
        ' colour so it blends into the band.
        e.Graphics.FillRectangle(BianchetMe, 0, 0, _
            ClientRectangle.Width, 60)
        lbl_istruz.BackColor = BianchetMe.Color
        e.Graphics.DrawImage(My.Resources.wizard, 10, 4, 47, 53)
        BianchetMe.Dispose()
    End Sub

    '-------------------------------------------------------------------------------------------
    'apre la finestra di dialogo per la selezione del file da copiare
    '-------------------------------------------------------------------------------------------
    Private Sub btnSelFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelFile.Click
        Dim ApriFinestra As New OpenFileDialog
        ApriFinestra.FileName = ""
        ApriFinestra.Filter = AppShared.MsgLoader.GetMsg(10537) & " (*.*)|*.*"
        If ApriFinestra.ShowDialog = Windows.Forms.DialogResult.OK Then
            txt_file.Text = ApriFinestra.FileName
        End If
        ApriFinestra.Dispose()
    End Sub

    '-------------------------------------------------------------------------------
    'procede alla copia del file
    '-------------------------------------------------------------------------------
    Private Sub btnAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvanti.Click
        ' A blank or whitespace-only path stops here with a warning, before any file is touched.
        If txt_file.Text.Trim = "" Then
            MessageBox.Show(AppShared.MsgLoader.GetMsg(10563), AppShared.MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim Percorso As String = ""
        Dim NomeFile As String
        Select Case CosaCopia
            Case "image"
                Percorso = AppShared.FolderSetter.GetDataFolder() & "Photos"
            Case "db"
                Percorso = AppShared.FolderSetter.GetDataFolder() & "Data"
            Case "gridigm"
                Percorso = AppShared.FolderSetter.GetDataFolder() & "Grids\Italy"
        End Select
        NomeFile = txt_file.Text.Trim
        ' Scans backwards for the last "\" or ":" and keeps only the file name after it, e.g.
        ' "C:\Foto\p1.jpg" gives "p1.jpg" and "D:p1.jpg" gives "p1.jpg"; text with neither
        ' character is kept whole.
        For i As Integer = Len(NomeFile) To 1 Step -1
            If Mid(NomeFile, i, 1) = "\" Or Mid(NomeFile, i, 1) = ":" Then
                NomeFile = Mid(NomeFile, i + 1)
                Exit For
            End If
        Next
        NomeFile = Path.Combine(Percorso, Path.GetFileName(NomeFile))
        ' File.Copy without the overwrite flag throws if the target exists, so any file of the
        ' same name is deleted first, unless it is the source file itself.
        Try
            If String.Compare(Path.GetFullPath(txt_file.Text.Trim), Path.GetFullPath(NomeFile), True) <> 0 Then
                If File.Exists(NomeFile) Then
                    File.Delete(NomeFile)
                End If
                ' Copies from the same trimmed text the file name was taken from.
                File.Copy(txt_file.Text.Trim, NomeFile)
            End If
        Catch ex As IOException
            MessageBox.Show(ex.Message, AppShared.MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Catch ex As UnauthorizedAccessException
            MessageBox.Show(ex.Message, AppShared.MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        MessageBox.Show(txt_file.Text & " " & AppShared.MsgLoader.GetMsg(10564), AppShared.MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Close()
        Dispose()
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Close()
        Dispose()
    End Sub

    '-------------------------------------------------------------------------------
    'cambia i messaggi in funzione della lingua
    ' 17/2/2017: eliminata inizializzazione costante stringhe inserimento (vengono fuori dal DB)
    '-------------------------------------------------------------------------------
    Private Sub ApplicaMessaggi()
        btnAnnulla.Text = AppShared.MsgLoader.GetMsg(10504) '"A&nnulla"
        btnAvanti.Text = AppShared.MsgLoader.GetMsg(10559) '"&Copia"
        lbl_titolo.Text = AppShared.MsgLoader.GetMsg(10560)  '"Nome e percorso del file da copiare"
        lbl_istruz.Text = AppShared.MsgLoader.GetMsg(10561) '"Seleziona il file da copiare" (quello dei catturati è con parametri)
        Text = AppShared.MsgLoader.GetMsg(10562)  '"Importa file utilità"
    End Sub

End Class
