' Lets the user pick one report name from a list, with every caption, tooltip and warning fetched
' by id from AppShared.MsgLoader. The list box must already hold the entries before Load runs, and
' reportList must hold the full set for the restore icon. The form only hides itself, so the
' caller reads Annulla and TextBoxSeleziona afterwards. Deleting one or all entries edits only the
' list box, and the undo icon rebuilds it from reportList.
Imports CubeDoc

Public Class frm_selezionaReport


    Public Annulla As Boolean
    Public cancella As Boolean = False

    ' Lista di tutti i libretti del lavoro
    Public reportList() As String

    ''' <summary>
    ''' A negative index means nothing is selected, so the text box keeps its current value.
    ''' </summary>
    Private Sub ListBoxLibretti_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxReport.SelectedIndexChanged
        Dim Selezionato As Integer = ListBoxReport.SelectedIndex
        If Selezionato >= 0 Then
            TextBoxSeleziona.Text = ListBoxReport.Items(Selezionato)
        End If
    End Sub
    Private Sub btnAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        ' Hiding rather than closing keeps Annulla and the text box readable by the caller.
        Annulla = True
        Me.Hide()

    End Sub

    Private Sub btnAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvanti.Click
        ' The check is on the text box, not the list selection; blank or whitespace-only text
        ' shows a warning and keeps the form open.
        If TextBoxSeleziona.Text.Trim() = "" Then
            Dim msg As String = AppShared.MsgLoader.GetMsg(40243)
            Dim msgCaption As String = AppShared.MsgLoader.GetMsg(458)
            MessageBox.Show(msg, msgCaption, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return
        End If
        Me.Hide()
    End Sub

    Private Sub frm_selezionaReport_Load(sender As Object, e As EventArgs) Handles Me.Load
        '10/06/2014
        btnAvanti.Text = AppShared.MsgLoader.GetMsg(40105)
        btnAnnulla.Text = AppShared.MsgLoader.GetMsg(40104)
        LabelSeleziona.Text = AppShared.MsgLoader.GetMsg(40241)
        Me.Text = AppShared.MsgLoader.GetMsg(40242)
        TextBoxSeleziona.Text = ""

        'tooltips
        Me.ToolTip1.SetToolTip(Me.PictureBoxCancellaReport, AppShared.MsgLoader.GetMsg(40246))
        Me.ToolTip1.SetToolTip(Me.PictureBoxUndo, AppShared.MsgLoader.GetMsg(40251))
        Me.ToolTip1.SetToolTip(Me.PictureBoxCancellaTutto, AppShared.MsgLoader.GetMsg(40248))

        ' With exactly one report it is preselected, so Avanti works without a click.
        If Me.ListBoxReport.Items.Count = 1 Then
            Me.TextBoxSeleziona.Text = ListBoxReport.Items(0)
        End If

        ' Annullo il comando
        Annulla = False
    End Sub

    Private Sub PictureBoxCancellaReport_Click(sender As Object, e As EventArgs) Handles PictureBoxCancellaReport.Click
        Dim Selezionato As Integer
        Selezionato = Me.ListBoxReport.SelectedIndex
        Dim msg, msgCaption As String
        ' Deleting needs an actual list selection; the typed or copied text alone is not enough.
        If Selezionato < 0 Then
            msg = AppShared.MsgLoader.GetMsg(40243) 'Selezionare un libretto
            msgCaption = AppShared.MsgLoader.GetMsg(458)
            MessageBox.Show(msg, msgCaption, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

            Exit Sub ' nessun libretto selezionato
        End If
        msg = AppShared.MsgLoader.GetMsg(40244) '"Confermi cancellare il libretto selezionato"
        msgCaption = AppShared.MsgLoader.GetMsg(40245) '"Cancellazione libretto"
        If MessageBox.Show(msg, msgCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
            Exit Sub
        End If

        ' Clearing the text first stops the removed name from still being confirmed through
        ' Avanti.
        Me.TextBoxSeleziona.Clear()
        ListBoxReport.Items.RemoveAt(Selezionato)

        ' Avanti is disabled only when no entries remain; the undo icon is what re-enables it.
        If ListBoxReport.Items.Count = 0 Then
            btnAvanti.Enabled = False
        End If

    End Sub

    Private Sub PictureBoxCancellaTutto_Click(sender As Object, e As EventArgs) Handles PictureBoxCancellaTutto.Click
        Dim msg, msgCaption As String
        msg = AppShared.MsgLoader.GetMsg(40247) '"Cancellare tutti i libretto?"
        msgCaption = AppShared.MsgLoader.GetMsg(40248) ' "Cancellazione tutti i libretti"
        If MessageBox.Show(msg, msgCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
            Exit Sub
        End If
        ' Same as a single delete: the confirmed text is cleared together with the list.
        Me.TextBoxSeleziona.Clear()
        ListBoxReport.Items.Clear()
        btnAvanti.Enabled = False
    End Sub

    Private Sub PictureBoxUndo_Click(sender As Object, e As EventArgs) Handles PictureBoxUndo.Click
        Dim selezionato As Integer
        Dim msg, msgCaption As String
        msg = AppShared.MsgLoader.GetMsg(40249) '"Ripristinare tutti i libretti"
        msgCaption = AppShared.MsgLoader.GetMsg(40250) ' "Ripristino libretti"
        If MessageBox.Show(msg, msgCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
            Exit Sub
        End If
        ' The list is rebuilt from reportList, so every earlier removal is discarded.
        ListBoxReport.Items.Clear()
        selezionato = ListBoxReport.SelectedIndex
        For selezionato = 0 To reportList.Length - 1
            ListBoxReport.Items.Add(reportList(selezionato))
        Next
        ' Re-enabled because the list was just refilled from reportList.
        btnAvanti.Enabled = True
    End Sub
End Class
