Imports System.IO
Imports AppShared
Imports globalVariables_ActivationCube

Public Class FrmAttivazioneLink

    ''' <summary>
    ''' Question text shown to the user in the prompt; it is read only after ComponeDomanda has run
    ''' in the Load handler.
    ''' </summary>
    Private Domanda As String
    ''' <summary>
    ''' Expected activation code. It is compared with the user's typed answer, sent unencoded as the
    ''' maccode parameter, and written as the single line of the activation file.
    ''' </summary>
    Private Risposta As String
    Private testoInd1 As String
    Private testoInd2 As String
    Private testoInd3 As String
    ''' <summary>
    ''' Set to True only after the activation file has been written. FormClosing reads it to decide
    ''' whether closing the form counts as a cancel.
    ''' </summary>
    Private Attiva As Boolean
    ''' <summary>
    ''' True when the user pressed Cancel, or when the form closed without a successful activation.
    ''' </summary>
    Public Annulla As Boolean

    Private Sub FrmAttivazioneLink_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The register button stays disabled until a TextChanged handler finds that CheckData
        ' passes.
        ButtonModulo.Enabled = False

        ' Messaggi multilingua
        ApplicaMessaggi()

        Annulla = False

        ' Domanda and Risposta are handed to this call so it can fill them. The prompt built next
        ' and both activation paths depend on their values.
        globalVariables.ComponeDomanda(Domanda, Risposta)

        ' The prompt is assembled from localized messages. Domanda is embedded in the middle,
        ' between two of them.
        TextBoxInvito.Text = MsgLoader.GetMsg(11513) + " " + MsgLoader.GetMsg(425) + vbCrLf + MsgLoader.GetMsg(11514) + vbCrLf + MsgLoader.GetMsg(11515) + vbCrLf +
            MsgLoader.GetMsg(11516) + vbCrLf + MsgLoader.GetMsg(11517) + vbCrLf + vbCrLf +
            MsgLoader.GetMsg(11518) + " " + Domanda + " " + MsgLoader.GetMsg(11519) + vbCrLf +
            MsgLoader.GetMsg(11520) + vbCrLf + MsgLoader.GetMsg(11521) + vbCrLf + MsgLoader.GetMsg(11544) + vbCrLf + MsgLoader.GetMsg(11522) +
            vbCrLf + MsgLoader.GetMsg(11523)

        ' The caret goes to the start with nothing selected, so the read-only prompt does not open
        ' highlighted.
        TextBoxInvito.SelectionStart = 0
        TextBoxInvito.SelectionLength = 0

        TextBoxInvito.ReadOnly = True

        ' Hint text shown in gray inside the two address boxes. The Enter handlers compare the box
        ' text against these to decide whether to clear it. The third box has an empty hint.
        testoInd1 = "(" + MsgLoader.GetMsg(11532) + ")"
        testoInd2 = "(" + MsgLoader.GetMsg(11533) + ")"
        testoInd3 = ""
        TextBoxIndirizzo1.ForeColor = Color.Gray
        TextBoxIndirizzo2.ForeColor = Color.Gray

        TextBoxIndirizzo1.Text = testoInd1
        TextBoxIndirizzo2.Text = testoInd2
        TextBoxIndirizzo3.Text = testoInd3

        ' Puts the caret after the hint text with no selection, so the hint is not shown
        ' highlighted.
        TextBoxIndirizzo1.Select(TextBoxIndirizzo1.TextLength, 0)
        TextBoxIndirizzo2.Select(TextBoxIndirizzo2.TextLength, 0)

        TextBoxMail.Text = ""
        TextBoxTelefono.Text = ""

    End Sub

    ''' <summary>
    ''' Sets every caption from the message loader. The form title reuses the instruction message.
    ''' </summary>
    Private Sub ApplicaMessaggi()

        lbl_istruz.Text = MsgLoader.GetMsg(11543)
        LabelRisposta.Text = MsgLoader.GetMsg(11524)
        btnAnnulla.Text = MsgLoader.GetMsg(11506)
        btnAvanti.Text = MsgLoader.GetMsg(11525)
        ButtonModulo.Text = MsgLoader.GetMsg(11526)
        LabelNomeCognome.Text = MsgLoader.GetMsg(11527)
        LabelSocietà.Text = MsgLoader.GetMsg(11528)
        LabelIndirizzo.Text = MsgLoader.GetMsg(11529)
        Labelmail.Text = MsgLoader.GetMsg(11530)
        LabelTelefono.Text = MsgLoader.GetMsg(11531)

        Me.Text = MsgLoader.GetMsg(11543)

        LabelCountry.Text = MsgLoader.GetMsg(11534)

    End Sub

    ''' <summary>
    ''' On each repaint, a white band 32 pixels high is drawn across the top of the client area. The
    ''' instruction label's background is set to the same color so it blends into the band.
    ''' </summary>
    Private Sub FrmAttivazioneLink_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        Dim ButtonBrush As New System.Drawing.SolidBrush(Color.White)

        Me.CreateGraphics.FillRectangle(ButtonBrush, 0, 0, Me.ClientRectangle.Width, 32)

        lbl_istruz.BackColor = ButtonBrush.Color

        ButtonBrush.Dispose()

    End Sub

    ''' <summary>
    ''' Annulla is set before closing, so it is already True when FormClosing runs.
    ''' </summary>
    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs) Handles btnAnnulla.Click
        Annulla = True
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Returns on the first failing check, in this order: name and surname, company, country,
    ''' e-mail. The matching warning is written to LabelWarning in every case, so the warning also
    ''' updates while the user types.
    ''' </summary>
    Private Function CheckData(ByVal silent As Boolean) As Boolean

        If (TextBoxNome.Text.Trim = "") Or (TextBoxCognome.Text = "") Then
            LabelWarning.Text = MsgLoader.GetMsg(11535)
            Return False
        End If

        If TextBoxSocietà.Text.Trim = "" Then
            LabelWarning.Text = MsgLoader.GetMsg(11536)
            Return False
        End If

        ' The country must be at least two characters long. For example, "I" fails and "IT"
        ' passes.
        If (TextBoxIndirizzo3.Text.Trim = "") Or (TextBoxIndirizzo3.Text.Length < 2) Then
            LabelWarning.Text = MsgLoader.GetMsg(11538)
            Return False
        End If

        If (TextBoxMail.Text.Trim) = "" Or Not (TextBoxMail.Text.Contains("@") And TextBoxMail.Text.Contains(".")) Then
            LabelWarning.Text = MsgLoader.GetMsg(11537)
            Return False
        End If

        LabelWarning.Text = ""
        Return True

    End Function

    ''' <summary>
    ''' Online registration. The form fields and Risposta are sent as query-string parameters. If
    ''' the reply starts with the success marker, the same activation file as in btnAvanti_Click is
    ''' written.
    ''' </summary>
    Private Sub ButtonModulo_Click(sender As Object, e As EventArgs) Handles ButtonModulo.Click

        If Not CheckData(False) Then
            Exit Sub
        End If

        Try
            ' Each field is URL-encoded so that spaces, "&" or "=" in user input cannot split or
            ' corrupt the query string.
            Dim sName As String = System.Web.HttpUtility.UrlEncode(TextBoxNome.Text)
            Dim sSurname As String = System.Web.HttpUtility.UrlEncode(TextBoxCognome.Text)
            Dim sCompany As String = System.Web.HttpUtility.UrlEncode(TextBoxSocietà.Text)
            Dim sAddr1 As String = System.Web.HttpUtility.UrlEncode(TextBoxIndirizzo1.Text)
            Dim sAddr2 As String = System.Web.HttpUtility.UrlEncode(TextBoxIndirizzo2.Text)
            Dim sCountry As String = System.Web.HttpUtility.UrlEncode(TextBoxIndirizzo3.Text)
            Dim sEmail As String = System.Web.HttpUtility.UrlEncode(TextBoxMail.Text)
            Dim sPhone As String = System.Web.HttpUtility.UrlEncode(TextBoxTelefono.Text)
            Dim sMacCode As String = Risposta

            Dim httpReq As System.Net.WebRequest

            ' A plain GET request is made, so all data travels in the URL.
            httpReq = System.Net.WebRequest.Create("http://activation.example/cubelink_v3_register.aspx?name=" + sName + "&surname=" + sSurname + "&company=" + sCompany + "&addr1=" + sAddr1 +
                                                  "&addr2=" + sAddr2 + "&country=" + sCountry + "&email=" + sEmail +
                                                  "&phone=" + sPhone + "&maccode=" + sMacCode)

            Dim httpResp As System.Net.WebResponse = httpReq.GetResponse()

            Dim sr As StreamReader = New StreamReader(httpResp.GetResponseStream)
            Dim sRisp As String = sr.ReadToEnd()

            ' Only a reply that starts with this exact marker counts as success. Any other body
            ' shows the failure message and leaves the form open for another try.
            If sRisp.StartsWith("*SUCCEEDED*") Then
                MessageBox.Show(MsgLoader.GetMsg(425) + " " + MsgLoader.GetMsg(11539), MsgLoader.GetMsg(11542), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Dim filepath2 As String
                filepath2 = FolderSetter.GetDataFolder()
                ' The file name depends on the process bitness, so 32-bit and 64-bit processes
                ' each get their own activation file.
                If Environment.Is64BitProcess Then
                    filepath2 += "WCubeNumeri.cub"
                Else
                    filepath2 += "WCubeNumeri32.cub"
                End If
                If File.Exists(filepath2) Then
                    File.Delete(filepath2)
                End If
                ' Append is False, so the file ends up holding only Risposta followed by a
                ' newline, in the system default encoding.
                Dim sw As New StreamWriter(filepath2, False, System.Text.Encoding.Default)
                sw.WriteLine(Risposta)
                sw.Close()
                sw.Dispose()
                ' Attiva is set before hiding, so a later close of the form does not turn Annulla
                ' on.
                Attiva = True
                Me.Hide()
            Else
                MessageBox.Show(MsgLoader.GetMsg(11540), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            ' Any exception in this block, such as a network, HTTP or file error, shows the same
            ' failure message as a rejected reply.
            MessageBox.Show(MsgLoader.GetMsg(11540), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Offline activation. The user types the code that matches Domanda, and on a match the same
    ''' file write as the online path follows.
    ''' </summary>
    Private Sub btnAvanti_Click(sender As Object, e As EventArgs) Handles btnAvanti.Click

        ' The comparison ignores case because both sides are upper-cased. For example, "ab12"
        ' matches "AB12".
        If TextBoxRisposta.Text.ToUpper <> Risposta.ToUpper Then
            MessageBox.Show(MsgLoader.GetMsg(11541), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        MessageBox.Show(MsgLoader.GetMsg(425) + " " + MsgLoader.GetMsg(11539), MsgLoader.GetMsg(11542), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Dim filepath2 As String

        filepath2 = FolderSetter.GetDataFolder()

        If Environment.Is64BitProcess Then
            filepath2 += "WCubeNumeri.cub"
        Else
            filepath2 += "WCubeNumeri32.cub"
        End If

        If File.Exists(filepath2) Then

            File.Delete(filepath2)

        End If

        Dim sw As New StreamWriter(filepath2, False, System.Text.Encoding.Default)
        sw.WriteLine(Risposta)
        sw.Close()
        sw.Dispose()

        Attiva = True

        Me.Hide()

    End Sub

    ''' <summary>
    ''' If the form is closed by any route other than a successful activation, it is reported as
    ''' cancelled.
    ''' </summary>
    Private Sub FrmAttivazioneLink_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If Attiva = False Then
            Annulla = True
        End If

    End Sub

    ''' <summary>
    ''' Clears the box only while it still shows the hint, so text the user typed survives
    ''' refocusing. The text turns black either way.
    ''' </summary>
    Private Sub TextBoxIndirizzo1_Enter(sender As System.Object, e As System.EventArgs) Handles TextBoxIndirizzo1.Enter

        If TextBoxIndirizzo1.Text = testoInd1 Then
            TextBoxIndirizzo1.Clear()
        End If
        TextBoxIndirizzo1.ForeColor = Color.Black

    End Sub

    Private Sub TextBoxIndirizzo2_Enter(sender As System.Object, e As System.EventArgs) Handles TextBoxIndirizzo2.Enter

        If TextBoxIndirizzo2.Text = testoInd2 Then
            TextBoxIndirizzo2.Clear()
        End If
        TextBoxIndirizzo2.ForeColor = Color.Black

    End Sub

    ''' <summary>
    ''' testoInd3 is empty, so this only clears an already empty box. Its effect is to switch the
    ''' text color to black.
    ''' </summary>
    Private Sub TextBoxIndirizzo3_Enter(sender As System.Object, e As System.EventArgs) Handles TextBoxIndirizzo3.Enter

        If TextBoxIndirizzo3.Text = testoInd3 Then
            TextBoxIndirizzo3.Clear()
        End If
        TextBoxIndirizzo3.ForeColor = Color.Black

    End Sub

    ''' <summary>
    ''' The register button is re-evaluated only from these five boxes. Phone and the first two
    ''' address lines never affect it.
    ''' </summary>
    Private Sub TextBoxNome_TextChanged(sender As Object, e As EventArgs) Handles TextBoxNome.TextChanged

        If CheckData(True) Then
            ButtonModulo.Enabled = True
        Else
            ButtonModulo.Enabled = False
        End If

    End Sub

    Private Sub TextBoxCognome_TextChanged(sender As Object, e As EventArgs) Handles TextBoxCognome.TextChanged

        If CheckData(True) Then
            ButtonModulo.Enabled = True
        Else
            ButtonModulo.Enabled = False
        End If

    End Sub
    Private Sub TextBoxSocietà_TextChanged(sender As Object, e As EventArgs) Handles TextBoxSocietà.TextChanged

        If CheckData(True) Then
            ButtonModulo.Enabled = True
        Else
            ButtonModulo.Enabled = False
        End If

    End Sub

    Private Sub TextBoxIndirizzo3_TextChanged(sender As Object, e As EventArgs) Handles TextBoxIndirizzo3.TextChanged

        If CheckData(True) Then
            ButtonModulo.Enabled = True
        Else
            ButtonModulo.Enabled = False
        End If

    End Sub

    Private Sub TextBoxMail_TextChanged(sender As Object, e As EventArgs) Handles TextBoxMail.TextChanged

        If CheckData(True) Then
            ButtonModulo.Enabled = True
        Else
            ButtonModulo.Enabled = False
        End If

    End Sub

End Class
