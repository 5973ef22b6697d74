' Lets the user pick a text file, previews its lines and returns the chosen path and field
' separator to the caller through public fields. The caller sets InputCosa and
' CartellaLavoroAttuale before showing the form. The value "pregeo" hides the separator panel and
' filters for .dat files, while any other value offers .txt or all files plus separator choices.
' Both buttons only hide the form, so the caller reads FileTesto, Separatore and Annulla after it
' closes.
Imports AppShared.MsgLoader
Imports System.IO
Imports System.Data.SqlClient
Imports System.Text

Public Class frmImpFileTesto
    Public InputCosa As String
    Public CartellaLavoroAttuale As String
    Public Annulla As Boolean
    Public FileTesto As String
    Public Separatore As String

    Private Sub frmImpFileTesto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' ApplicaMessaggi sets the pregeo texts first, and the Select below overwrites them for
        ' other inputs, so this call must come before it.
        ApplicaMessaggi()

        Select Case Me.InputCosa
            Case "pregeo"
                Me.lbl_file.Text = GetMsg(10566)
                Me.lbl_istruz.Text = GetMsg(10565)
                ' The list box is wider here because the separator panel is hidden.
                Me.ListBoxShow.Size = New Size(668, 264)
                PanelSeparatore.Visible = False

            Case Else
                Me.lbl_file.Text = GetMsg(10571) & ":"
                Me.lbl_istruz.Text = GetMsg(10572)
                Me.ListBoxShow.Size = New Size(442, 264)
                PanelSeparatore.Visible = True
                ' Starts with the comma option and its matching value, so Separatore is already
                ' set if the user never changes the choice.
                op_sep1.Checked = True
                Separatore = ","

        End Select

    End Sub

    Private Sub btnSelFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelFile.Click
        Dim OpenDialog As New OpenFileDialog()

        OpenDialog.FileName = ""
        Select Case InputCosa
            Case "pregeo"
                OpenDialog.Filter = GetMsg(794) & " Pregeo (*.DAT)|*.dat"
            Case Else
                OpenDialog.Filter = GetMsg(10573) & "*.TXT)|*.txt|" & GetMsg(10573) & "*.*)|*.*"
        End Select
        OpenDialog.InitialDirectory = CartellaLavoroAttuale
        If OpenDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_file.Text = OpenDialog.FileName
        End If
        OpenDialog.Dispose()
        ' The preview runs whenever the box holds an existing path, so a cancelled dialog reloads
        ' the file chosen before.
        If Me.txt_file.Text.Trim <> "" AndAlso File.Exists(Me.txt_file.Text.Trim) Then
            Dim FileLetto As StreamReader
            Dim Stringa As String

            ListBoxShow.Items.Clear()
            ' Encoding.Default reads the file with the system's ANSI code page.
            FileLetto = New StreamReader(txt_file.Text.Trim, System.Text.Encoding.Default)
            Try
                Do Until FileLetto.EndOfStream
                    Stringa = FileLetto.ReadLine()
                    ListBoxShow.Items.Add(Stringa)
                Loop
            Finally
                FileLetto.Close()
                FileLetto.Dispose()
            End Try
        End If
    End Sub

    Private Sub btnAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvanti.Click


        If Me.txt_file.Text.Trim = "" Then
            MessageBox.Show(GetMsg(10574), GetMsg(10539), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' Only a blank path is rejected here, and the file's existence is not checked again.
            FileTesto = txt_file.Text.Trim
            ' Il separatore scelto, come in FrmImpASCII_graf.CaricaFile
            If op_sep1.Checked Then Separatore = ","
            ' When none of these options is checked, Separatore keeps its value from Load.
            If op_sep2.Checked Then Separatore = ";"
            If op_sep3.Checked Then Separatore = "/"
            If op_sep4.Checked Then Separatore = "\"
            If op_sep5.Checked Then Separatore = ":"
            If op_sep6.Checked Then Separatore = vbTab
            If op_sep7.Checked Then Separatore = " "
            ' The custom separator is taken as typed, so it may be several characters or empty.
            If op_sep9.Checked Then Separatore = txt_sep.Text
            Me.Hide()
        End If

    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click


        Annulla = True
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Fills the labels, buttons, separator options and title from the message table.
    ''' </summary>
    Private Sub ApplicaMessaggi()

        lbl_istruz.Text = GetMsg(10565)
        lbl_file.Text = GetMsg(10566)
        btnAnnulla.Text = GetMsg(10504)
        btnAvanti.Text = GetMsg(10567)

        op_sep7.Text = GetMsg(10520)
        op_sep6.Text = GetMsg(10521)
        op_sep5.Text = GetMsg(10522)
        op_sep4.Text = GetMsg(10523)
        op_sep2.Text = GetMsg(10525)
        op_sep1.Text = GetMsg(10526)
        Label1.Text = GetMsg(10568)
        op_sep3.Text = GetMsg(10524)
        op_sep9.Text = GetMsg(10569)

        Text = GetMsg(10570)

    End Sub

End Class
