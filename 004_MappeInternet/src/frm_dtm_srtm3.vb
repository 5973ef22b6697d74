' Lets the user download one elevation tile for a latitude and longitude, unpack it and enter grid
' steps, then hides itself with the results left in its properties. On load the tile name is built
' from LatStri and LonStri, which also sets FileHGT, so both must be set before the form is shown.
' The download button starts an asynchronous WebClient transfer whose progress and completion
' events drive the labels. On success the zip is extracted into DrasanexTempDir and deleted.
' Completion then checks for the .hgt file and the two steps before hiding with Annulla set to
' False.
Imports AppShared
Imports System.IO
Imports System.Net
Imports ICSharpCode.SharpZipLib.Zip

Public Class frm_dtm_srtm3
    ''' <summary>
    ''' Folder for both the downloaded zip and the extracted .hgt; paths are joined with "\", so it
    ''' is given without a trailing separator.
    ''' </summary>
    Public Property DrasanexTempDir() As String
    Public Property FileHGT() As String
    Public Property LatStri() As String
    Public Property LonStri() As String
    Public Property PassoX() As Single
    Public Property PassoY() As Single
    ''' <summary>
    ''' Set True by btnClose and False only after a tile exists and both steps are positive.
    ''' </summary>
    Public Property Annulla() As Boolean
    ''' <summary>
    ''' WithEvents ties this single client to PrgChngd and PrgComplete.
    ''' </summary>
    Private WithEvents TCP As New WebClient

    Private Sub frm_dtm_srtm3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ApplicaMessaggi()
        ' Border and title-bar size, so the form can be fitted to btnClose plus a 12-pixel margin.
        Dim WFixed As Int16 = Me.Width - Me.ClientRectangle.Width
        Dim HFixed As Int16 = Me.Height - Me.ClientRectangle.Height
        Me.Width = btnClose.Left + btnClose.Width + WFixed + 12
        Me.Height = btnClose.Top + btnClose.Height + HFixed + 12

        ListContin.Items.Add(MsgLoader.GetMsg(45052))
        ListContin.Items.Add(MsgLoader.GetMsg(45053))
        ListContin.Items.Add(MsgLoader.GetMsg(45054))
        ListContin.Items.Add(MsgLoader.GetMsg(45055))
        ListContin.Items.Add(MsgLoader.GetMsg(45056))
        ListContin.Items.Add(MsgLoader.GetMsg(45057))
        ' Preselects the third entry, whose text becomes a folder segment of the download URL.
        ListContin.SelectedIndex = 2
        ' Besides the label text, this call fills FileHGT, which PrgComplete tests later.
        LblFileHGT.Text = FileDownload()
    End Sub

    Private Sub PrgChngd(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs) Handles TCP.DownloadProgressChanged
        ProgBar.Value = e.ProgressPercentage
        Dim DimensioneTxT As String
        ' 1073741824 is 1024^3, so sizes above 1 GB show in GB, e.g. 3145728 bytes gives "3 MB".
        If e.TotalBytesToReceive > 1073741824 Then
            DimensioneTxT = Math.Round(e.TotalBytesToReceive / 1024 / 1024 / 1024, 2) & " GB"
        Else
            DimensioneTxT = Math.Round(e.TotalBytesToReceive / 1024 / 1024, 2) & " MB"
        End If
        Label3.Text = DimensioneTxT

        If e.BytesReceived > 1073741824 Then
            DimensioneTxT = Math.Round(e.BytesReceived / 1024 / 1024 / 1024, 2) & " GB"
        Else
            DimensioneTxT = Math.Round(e.BytesReceived / 1024 / 1024, 2) & " MB"
        End If
        Label4.Text = DimensioneTxT
        Label5.Text = e.ProgressPercentage & "%"
    End Sub

    ''' <summary>
    ''' Runs for success, error and cancel alike; the reset and the .hgt check below follow every
    ''' outcome.
    ''' </summary>
    Private Sub PrgComplete(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles TCP.DownloadFileCompleted
        If e.Cancelled Then
            MessageBox.Show(MsgLoader.GetMsg(45032), MsgLoader.GetMsg(45024) & "!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show(MsgLoader.GetMsg(45024) & "! " & e.Error.Message, MsgLoader.GetMsg(45024), MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Else
            MessageBox.Show(MsgLoader.GetMsg(45058), MsgLoader.GetMsg(45059), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            If File.Exists(DrasanexTempDir & "\" & FileDownload) Then
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ExtractZip(DrasanexTempDir & "\" & FileDownload, DrasanexTempDir, True)
                Windows.Forms.Cursor.Current = Cursors.Default
            End If

        End If
        btnDownload.Enabled = True
        btnDownload.Text = MsgLoader.GetMsg(45048)
        ProgBar.Value = 0
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        ' An .hgt left by an earlier run also passes here, even after a cancelled or failed
        ' download.
        If File.Exists(DrasanexTempDir & "\" & FileHGT) Then
            ' Val yields 0 for non-numeric text, so a blank or invalid step reaches the warning.
            Me.PassoX = Val(TxtPassoX.Text)
            Me.PassoY = Val(TxtPassoY.Text)
            If Me.PassoX <= 0 Or Me.PassoY <= 0 Then
                MessageBox.Show(MsgLoader.GetMsg(45060), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Me.Annulla = False
                ' Hidden rather than closed, so the caller can still read PassoX, PassoY and
                ' Annulla on this instance.
                Me.Hide()
            End If
        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Annulla = True
        Me.Hide()
    End Sub

    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        Call ScaricaDEM()
    End Sub

    Private Sub frm_dtm_srtm3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' disegna immagine
        e.Graphics.DrawImage(My.Resources.shuttle_80, 10, 200, 80, 72)
        ' disegna linea
        Using pSep As New Pen(Color.DarkGray, 1.0F)
            e.Graphics.DrawLine(pSep, 0, 0, Me.ClientRectangle.Width, 0)
        End Using
    End Sub
#Region "FUNZIONI E SUB"

    ''' <summary>NOME DEL FILE DA SCARICARE DA SRTM3</summary>
    ''' <history>
    ''' 01/06/2011 -  CREATO
    ''' </history>
    Private Function FileDownload() As String
        ' Example: LatStri "5", LonStri "-12" gives "N05" then "W012", so N05W012.hgt.zip and
        ' FileHGT N05W012.hgt. Padding depends on string length, with the minus sign counted.
        Dim FileZipSRTM As String = ""
        '=SALVO NOME FILE
        If Val(LatStri) >= 0 Then
            If LatStri.Length = 1 Then FileZipSRTM = "N0" & LatStri
            If LatStri.Length = 2 Then FileZipSRTM = "N" & LatStri
        Else
            If LatStri.Length = 2 Then FileZipSRTM = "S0" & LatStri.Replace("-", "")
            If LatStri.Length = 3 Then FileZipSRTM = "S" & LatStri.Replace("-", "")
        End If
        If Val(LonStri) >= 0 Then
            If LonStri.Length = 1 Then FileZipSRTM += "E00" & LonStri
            If LonStri.Length = 2 Then FileZipSRTM += "E0" & LonStri
            If LonStri.Length = 3 Then FileZipSRTM += "E" & LonStri
        Else
            If LonStri.Length = 2 Then FileZipSRTM += "W00" & LonStri.Replace("-", "")
            If LonStri.Length = 3 Then FileZipSRTM += "W0" & LonStri.Replace("-", "")
            If LonStri.Length = 4 Then FileZipSRTM += "W" & LonStri.Replace("-", "")

        End If
        FileHGT = FileZipSRTM & ".hgt"
        FileZipSRTM = FileZipSRTM & ".hgt.zip"
        FileDownload = FileZipSRTM
    End Function

    Private Sub ScaricaDEM()
        ' The button toggles between start and cancel, keyed on whether its caption is still the
        ' idle message.
        If btnDownload.Text = MsgLoader.GetMsg(45048) Then
            '== http://dds.cr.usgs.gov/srtm/version2_1/SRTM3/Africa/S12W127.hgt.zip
            Dim DwnldURL As String = "http://dds.cr.usgs.gov/srtm/version2_1/SRTM3/" & ListContin.Text & "/" & FileDownload()
            Try
                ' Returns at once; only errors raised at start reach the Catch, while transfer
                ' failures arrive in PrgComplete as e.Error.
                TCP.DownloadFileAsync(New Uri(DwnldURL), DrasanexTempDir & "\" & FileDownload())
                btnDownload.Text = MsgLoader.GetMsg(45061)
            Catch ex As Exception
                MessageBox.Show(MsgLoader.GetMsg(45024) & "! " & ex.Message, MsgLoader.GetMsg(45024), MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End Try
        Else
            ' Cancelling raises DownloadFileCompleted with Cancelled set, which restores the
            ' caption again.
            TCP.CancelAsync()
            btnDownload.Text = MsgLoader.GetMsg(45048)
        End If

    End Sub

    ''' <summary>
    ''' Streams each entry out of the archive; any exception shows a message and exits before the
    ''' delete, so a failed extraction keeps the zip.
    ''' </summary>
    Private Sub ExtractZip(ByVal SourceFileName As String, ByVal DestinationFolderName As String, Optional ByVal DeleteZip As Boolean = False)
        Dim ZipEntry As ZipEntry
        Try
            '=== APRO STREAM
            Using zipInStream As ZipInputStream = New ZipInputStream(File.OpenRead(SourceFileName))
                '=SALVO ENTRY
                ZipEntry = zipInStream.GetNextEntry
                While Not IsNothing(ZipEntry)
                    ' Entry names may carry folders, which are created under the destination
                    ' through PercorsoInterno.
                    Dim sDirectoryName As String = Path.GetDirectoryName(ZipEntry.Name)
                    Dim sFileName As String = Path.GetFileName(ZipEntry.Name)
                    If sDirectoryName.Length > 0 Then Directory.CreateDirectory(PercorsoInterno(DestinationFolderName, sDirectoryName))
                    ' Pure directory entries have an empty file name and produce no file.
                    If sFileName <> String.Empty Then
                        '==  APRO FILE STREAM DI USCITA,  LEGGO INGRESSO
                        Using fsOut As FileStream = File.Create(PercorsoInterno(DestinationFolderName, ZipEntry.Name))
                            Dim lngBLen As Integer = 2048
                            Dim abyBuffer(2048) As Byte
                            Do
                                ' Copies in buffer-sized chunks until Read returns zero at the end
                                ' of the entry.
                                lngBLen = zipInStream.Read(abyBuffer, 0, abyBuffer.Length)
                                If lngBLen <= 0 Then Exit Do
                                fsOut.Write(abyBuffer, 0, lngBLen)
                            Loop
                        End Using
                    End If
                    ZipEntry = zipInStream.GetNextEntry
                End While
            End Using
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(45062) & vbNewLine & ex.Message, MsgLoader.GetMsg(45024), MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        End Try
        '== CANCELLO ZIP
        If DeleteZip Then
            File.Delete(SourceFileName)
        End If
    End Sub

    Private Function PercorsoInterno(ByVal DestinationFolderName As String, ByVal EntryName As String) As String
        Dim sBase As String = Path.GetFullPath(DestinationFolderName & "\")
        If Not sBase.EndsWith(Path.DirectorySeparatorChar) Then sBase &= Path.DirectorySeparatorChar
        Dim sTarget As String = Path.GetFullPath(DestinationFolderName & "\" & EntryName)
        ' Resolved entry path must stay under the destination folder, or an IOException ends the
        ' whole extraction. The appended separator lets an entry equal to the folder itself pass,
        ' and keeps "C:\Temp\" from matching "C:\TempX\".
        If Not (sTarget & Path.DirectorySeparatorChar).StartsWith(sBase, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("Percorso non valido: " & EntryName)
        End If
        Return sTarget
    End Function

    ''' <summary>
    ''' Fills captions from the message loader; the download caption set here is also the idle
    ''' marker checked by ScaricaDEM.
    ''' </summary>
    Private Sub ApplicaMessaggi()
        Label9.Text = MsgLoader.GetMsg(45042)
        btnClose.Text = MsgLoader.GetMsg(45043)
        Label7.Text = MsgLoader.GetMsg(45044)
        Label6.Text = MsgLoader.GetMsg(45045) & " "
        Label2.Text = MsgLoader.GetMsg(45046) & " "
        Label1.Text = MsgLoader.GetMsg(45047)
        btnDownload.Text = MsgLoader.GetMsg(45048)
        Label8.Text = MsgLoader.GetMsg(45049)
        Label10.Text = MsgLoader.GetMsg(45050)
        Me.Text = MsgLoader.GetMsg(45051)
    End Sub
#End Region

End Class
