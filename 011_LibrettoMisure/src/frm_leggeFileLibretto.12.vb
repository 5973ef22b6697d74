Imports System.IO
Imports System.Runtime.InteropServices
Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form
#Region "Dichiarazioni variabili Report"

#End Region
#Region "Report"

    '*****************************************************************************************************
    'Gestisce la scelta di un report (ContaReport=0 la prima volta, poi 1 perorgni echiamata
    'Nel caso sia la prima volta, esegue l() coi comandi interni attraverse thEditor
    'What = Dasaper se il formato va letto dle DB o è gia stato letto daEnv (valore="raw")
    'In Listareport  va a finire la lista dei report relativa alla commessa
    '*****************************************************************************************************
    Sub MostraReport(ByVal What As String)
        '*** file interno in Thpconfig

        Dim rptViewer As New ThEditor.ShowEditor
        Dim nomeFile As String = ""
        If ContaReport = 0 Or What = "raw" Then
            NomeReport = ThpTempDir & "\reportlib.prt"
            If File.Exists(NomeReport) Then
                rptViewer.VisualizzaEditor(NomeReport, ThEditor.Includes.OpenMode.Write, New Point(), 0, 0)
            Else
                MessageBox.Show(AppShared.MsgLoader.GetMsg(40253), AppShared.MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Else
            ' CartellaLavoroAttuale must end with a path separator, because file names are
            ' appended to it directly.
            nomeFile = CartellaLavoroAttuale & ListaReport(0)
            Dim selrpt As New frm_selezionaReport
            selrpt.ListBoxReport.Items.Clear()
            ' ListaReport must hold at least ContaReport names.
            ReDim selrpt.reportList(ContaReport - 1)
            For j As Integer = 1 To ContaReport
                selrpt.ListBoxReport.Items.Add(ListaReport(j - 1))
                selrpt.reportList(j - 1) = ListaReport(j - 1)
            Next
            selrpt.ShowDialog() : Enabled = True
            If selrpt.Annulla Then
                selrpt.Close()
                selrpt.Dispose()
                Exit Sub
            End If
            nomeFile = CartellaLavoroAttuale & selrpt.TextBoxSeleziona.Text
            selrpt.Close()
            selrpt.Dispose()

            rptViewer.VisualizzaEditor(nomeFile, ThEditor.Includes.OpenMode.Execute, New Point(), 0, 0)
        End If

        Try
            ' The saved name is read before the editor reference is released.
            nomeFile = rptViewer.Nomereport
            rptViewer = Nothing
            If nomeFile = "" Then Exit Sub
            If Not File.Exists(nomeFile) Then Exit Sub
            ' A template saved under the system temporary folder, such as the built-in one, is not
            ' added to the job's list. Both paths are lowercased, so case does not matter.
            If InStr(nomeFile.ToLower, Path.GetTempPath.ToLower) <> 0 Then
                nomeFile = ""
            End If
            If nomeFile <> "" Then
                ' Entries are stored relative to the job folder, found in any case. For example,
                ' c:\job\rep1.prt becomes rep1.prt when the folder is c:\job\.
                Dim nomeRel As String = Replace(nomeFile, CartellaLavoroAttuale, "", , , CompareMethod.Text)
                For k As Integer = 0 To ContaReport - 1
                    If String.Equals(ListaReport(k), nomeRel, StringComparison.OrdinalIgnoreCase) Then Exit Sub
                Next
                ContaReport += 1
                ReDim Preserve ListaReport(ContaReport - 1)
                ListaReport(ContaReport - 1) = nomeRel
                ' AllReport keeps every entry followed by "|", for example "rep1.prt|rep2.prt|".
                AllReport &= ListaReport(ContaReport - 1) & "|"
            End If
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
#End Region
End Class
