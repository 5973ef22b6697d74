''' <summary>
''' Lets the user pick one of five technicians stored in the registry, fill that technician's user
''' code and password into the login page loaded in WebBrowser, and submit it. Load fills ListUtenti
''' through CaricaTecnici, and Shown shows and opens SisterURL. BtnInser runs InserisciCredenziali,
''' and each DocumentCompleted event uses AccessoEseguito to show LblConn while a link containing
''' "CloseSessions" and "accedi_ar" is on the page. BtnClose clicks that same link and sets
''' _ChiusuraInCorso, so the next DocumentCompleted closes the form. Registry records are split by
''' estrai, and the parts are read back from StrEstr straight after each call.
''' </summary>
Public Class frm_sister
    ''' <summary>
    ''' Shown copies this value into LblURL and passes it to ApriURL; it is set only through
    ''' SisterURL.
    ''' </summary>
    Private _SisterURL As String
    ''' <summary>
    ''' Set to True only after ChiudiSessione clicks the close-sessions link, and never reset. From
    ''' then on, any completed document closes the form instead of updating LblConn.
    ''' </summary>
    Private _ChiusuraInCorso As Boolean

    Property SisterURL() As String
        Get
            Return Me._SisterURL
        End Get
        Set(ByVal value As String)
            Me._SisterURL = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the registry record for the selected list index, checks it has enough fields, writes
    ''' fields 8 and 9 into the page's login inputs, then clicks the submit input. Works only on a
    ''' page that has those element ids.
    ''' </summary>
    Private Sub InserisciCredenziali()
        Try
            ' While the browser is still loading, the call does nothing and shows no message, so
            ' the user has to press the button again.
            If Not Me.WebBrowser.IsBusy Then
                Dim StrRet As String
                Dim NumCampi As Int16
                ' Indices 0–4 map to registry keys t1–t5, in the same order CaricaTecnici adds
                ' them. Any other index matches no case, so NumCampi stays 0 and the "not
                ' configured" message below is shown.
                Select Case Me.ListUtenti.SelectedIndex
                    Case 0
                        Dim SName As String = "tecnici"
                        Dim SKey As String = "t1"
                        ' When key t1 is missing, GetSetting returns the default string given
                        ' here, so a placeholder record is parsed instead of an empty one.
                        StrRet = GetSetting(globalVariables_Pregeo1060.globalVariables.ChiaveRegistroN, SName, SKey, "Cognome1|Nome1|Qualifica1|Prov1|Num1|Strum1|CF1|PEC1|SISUTE1|SISPWD1|")
                        ' NumCampi is used as the count of fields read: at least 10 are needed
                        ' because StrEstr(8) and StrEstr(9) are read as user code and password.
                        NumCampi = estrai("|", StrRet)
                    Case 1
                        Dim SName As String = "tecnici"
                        Dim SKey As String = "t2"
                        StrRet = GetSetting(globalVariables_Pregeo1060.globalVariables.ChiaveRegistroN, SName, SKey, "Cognome2|Nome2|Qualifica2|Prov2|Num2|Strum2|CF2|PEC2|SISUTE2|SISPWD2|")
                        NumCampi = estrai("|", StrRet)
                    Case 2
                        Dim SName As String = "tecnici"
                        Dim SKey As String = "t3"
                        StrRet = GetSetting(globalVariables_Pregeo1060.globalVariables.ChiaveRegistroN, SName, SKey, "Cognome3|Nome3|Qualifica3|Prov3|Num3|Strum3|CF3|PEC3|SISUTE3|SISPWD3|")
                        NumCampi = estrai("|", StrRet)
                    Case 3
                        Dim SName As String = "tecnici"
                        Dim SKey As String = "t4"
                        StrRet = GetSetting(globalVariables_Pregeo1060.globalVariables.ChiaveRegistroN, SName, SKey, "Cognome4|Nome4|Qualifica4|Prov4|Num4|Strum4|CF4|PEC4|SISUTE4|SISPWD4|")
                        NumCampi = estrai("|", StrRet)
                    Case 4
                        Dim SName As String = "tecnici"
                        Dim SKey As String = "t5"
                        StrRet = GetSetting(globalVariables_Pregeo1060.globalVariables.ChiaveRegistroN, SName, SKey, "Cognome5|Nome5|Qualifica5|Prov5|Num5|Strum5|CF5|PEC5|SISUTE5|SISPWD5|")
                        NumCampi = estrai("|", StrRet)
                End Select

                'Verifichiamo aver estratto tutti gli elementi
                If NumCampi < 10 Then
                    MessageBox.Show("Credenziali di accesso a Sister non configurate", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                'Inseriamo nei campi Username e Password della Login di Sister il codice utente dell'Agenzia delle Entrate ed una password selezionata dai campi disponibili.
                Me.WebBrowser.Document.GetElementById("nome_utente_ar").InnerText = StrEstr(8)
                Me.WebBrowser.Document.GetElementById("password_ar").InnerText = StrEstr(9)


                ' The submit control is the first INPUT whose markup contains both "Accedi" and
                ' "bottone_area_ris2". If none matches, the fields are filled but nothing is
                ' submitted.
                For Each Elemento As HtmlElement In Me.WebBrowser.Document.GetElementsByTagName("INPUT")
                    If Elemento.OuterHtml.Contains("Accedi") And Elemento.OuterHtml.Contains("bottone_area_ris2") Then Elemento.InvokeMember("click") : Exit For
                Next


            End If
        Catch ex As NullReferenceException
            MessageBox.Show("Accesso già eseguito o pagina di accesso non valida", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            MessageBox.Show("Errore inaspettato nell'inserimento delle credenziali di accesso." & ControlChars.NewLine & ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Clicks the first link matching the AccessoEseguito test, and relies on
    ''' WebBrowser_DocumentCompleted to close the form after the resulting page loads. If the
    ''' browser is busy, nothing happens and the form stays open.
    ''' </summary>
    Private Sub ChiudiSessione()
        Try
            If Not Me.WebBrowser.IsBusy Then
                ' Click su collegamento di chiusura sessioni aperte a quell'User.
                For Each Elemento As HtmlElement In Me.WebBrowser.Document.GetElementsByTagName("A")
                    If Elemento.OuterHtml.Contains("CloseSessions") And Elemento.OuterHtml.Contains("accedi_ar") Then Elemento.InvokeMember("click") : Me._ChiusuraInCorso = True : Exit For
                Next
                ' The form closes once the page opened by the click has loaded, or at once if
                ' there is no session link to click.
                If Not Me._ChiusuraInCorso Then Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show("Errore inaspettato nella chiusura della sessione." & ControlChars.NewLine & ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Any error still closes the form, so the user is not left on a half-closed session
            ' window.
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Always adds exactly five items, from t1 to t5 in order, whatever each record contains. List
    ''' position is therefore the index InserisciCredenziali maps back to a key. Each item is
    ''' "surname name" taken from StrEstr(0) and StrEstr(1).
    ''' </summary>
    Private Sub CaricaTecnici()
        Dim StrRet As String
        Dim NumCampi As Int16

        ListUtenti.Items.Clear()

        Dim SName As String = "tecnici"
        Dim SKey As String = "t1"
        StrRet = GetSetting(globalVariables_Pregeo1060.globalVariables.ChiaveRegistroN, SName, SKey, "Cognome1|Nome1|Qualifica1|Prov1|Num1|Strum1|CF1|PEC1|SISUTE1|SISPWD1|FIRMA1|")
        ' The count is not checked here. StrEstr is read right after its own estrai call, so each
        ' parse-then-add pair must stay together.
        NumCampi = estrai("|", StrRet)
        ListUtenti.Items.Add(StrEstr(0) & " " & StrEstr(1))

        SName = "tecnici"
        SKey = "t2"
        StrRet = GetSetting(globalVariables_Pregeo1060.globalVariables.ChiaveRegistroN, SName, SKey, "Cognome2|Nome2|Qualifica2|Prov2|Num2|Strum2|CF2|PEC2|SISUTE2|SISPWD2|FIRMA2|")
        NumCampi = estrai("|", StrRet)
        ListUtenti.Items.Add(StrEstr(0) & " " & StrEstr(1))

        SName = "tecnici"
        SKey = "t3"
        StrRet = GetSetting(globalVariables_Pregeo1060.globalVariables.ChiaveRegistroN, SName, SKey, "Cognome3|Nome3|Qualifica3|Prov3|Num3|Strum3|CF3|PEC3|SISUTE3|SISPWD3|FIRMA3|")
        NumCampi = estrai("|", StrRet)
        ListUtenti.Items.Add(StrEstr(0) & " " & StrEstr(1))

        SName = "tecnici"
        SKey = "t4"
        StrRet = GetSetting(globalVariables_Pregeo1060.globalVariables.ChiaveRegistroN, SName, SKey, "Cognome4|Nome4|Qualifica4|Prov4|Num4|Strum4|CF4|PEC4|SISUTE4|SISPWD4|FIRMA4|")
        NumCampi = estrai("|", StrRet)
        ListUtenti.Items.Add(StrEstr(0) & " " & StrEstr(1))

        SName = "tecnici"
        SKey = "t5"
        StrRet = GetSetting(globalVariables_Pregeo1060.globalVariables.ChiaveRegistroN, SName, SKey, "Cognome5|Nome5|Qualifica5|Prov5|Num5|Strum5|CF5|PEC5|SISUTE5|SISPWD5|FIRMA5|")
        NumCampi = estrai("|", StrRet)
        ListUtenti.Items.Add(StrEstr(0) & " " & StrEstr(1))


        ' Starting at index 0 keeps the selection inside the 0–4 range handled by
        ' InserisciCredenziali; this assumes all five items were added.
        Me.ListUtenti.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Treats the presence of the close-sessions link as proof of a login. Returns False while the
    ''' browser is busy, when no such link exists, or on any exception, such as a missing Document.
    ''' </summary>
    Private Function AccessoEseguito() As Boolean
        Try
            If Not Me.WebBrowser.IsBusy Then
                ' Click su collegamento di chiusura sessioni aperte a quell'User.
                For Each Elemento As HtmlElement In Me.WebBrowser.Document.GetElementsByTagName("A")
                    If Elemento.OuterHtml.Contains("CloseSessions") And Elemento.OuterHtml.Contains("accedi_ar") Then
                        Return True
                    End If
                Next
            End If
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Keeps the browser 50 px below the top with 6 px margins at the sides and bottom. Example: an
    ''' 800×600 client area gives a width of 800−12 = 788 and a height of 600−50−6 = 544.
    ''' </summary>
    Private Sub frm_sister_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.WebBrowser.Top = 50
        Me.WebBrowser.Left = 6
        Me.WebBrowser.Width = (Me.ClientRectangle.Width) - 12
        Me.WebBrowser.Height = Me.ClientRectangle.Height - Me.WebBrowser.Top - 6
    End Sub

    Private Sub frm_sister_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Set before any page is opened, so script errors on loaded pages do not raise dialogs.
        Me.WebBrowser.ScriptErrorsSuppressed = True
        Me.LblURL.Text = Me.SisterURL
        ' The page opens in the system's browser once the form is visible, so SisterURL must be set before showing it.
        ApriURL(Me.SisterURL)
    End Sub

    Private Sub BtnInser_Click(sender As Object, e As EventArgs) Handles BtnInser.Click
        InserisciCredenziali()
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        ' Only a Yes answer starts closing; No leaves the session and form as they are.
        If MessageBox.Show("Fine della sessione di lavoro su Sister?", "Fine sessione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ChiudiSessione()
        End If
    End Sub

    Private Sub frm_sister_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CaricaTecnici()
    End Sub

    ''' <summary>
    ''' Runs for each completed document: while a close is pending it closes the form, otherwise it
    ''' refreshes LblConn from the current page.
    ''' </summary>
    Private Sub WebBrowser_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser.DocumentCompleted
        If Me._ChiusuraInCorso Then
            Me.Close()
            Exit Sub
        End If
        If AccessoEseguito() Then
            LblConn.Visible = True
        Else
            LblConn.Visible = False
        End If
    End Sub

End Class
