' Sets up and drives a topographic-calculation dialog whose layout depends on the shared
' TipoCalcolo value. On load it localizes all captions, stacks four panels at the same spot, moves
' one shared set of lists and buttons into the panel chosen for the mode, and fills the station
' list from FieldBook. Station and vertex lists each have a hidden twin list that holds, at the
' same index, the 1-based FieldBook position of each entry, so every add or remove must touch both
' lists of a pair. btnAvanti dispatches to the calculation for the mode after lstVerticiCount
' confirms there are vertices.
Imports ThEditor
Imports System.Math
Imports AppShared
Imports ArchPunti
Imports USBConnection
Imports RefSystemDatum
Partial Public Class frm_CalcoliTopografici
    Inherits System.Windows.Forms.Form

    Private Sub frm_CalcoliTopografici_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Captions are applied before the mode switch below because that switch overwrites some of
        ' them (lbl_vertici, and lbl_stazioni for calcolivari); doing it afterwards would lose the
        ' mode-specific text.
        Call ApplicaMessaggi()

        'settaggio coordinate precise dei pannelli
        Me.PanelPoligonale.Location = New System.Drawing.Point(16, 60)
        ' All four panels share one origin and start hidden, so exactly one is visible once the
        ' Select below picks it; an unrecognized TipoCalcolo leaves the area empty.
        Me.PanelCalcoliVari.Location = New System.Drawing.Point(16, 60)
        Me.PanelDettaglio.Location = New System.Drawing.Point(16, 60)
        Me.PanelRete.Location = New System.Drawing.Point(16, 60)

        Me.PanelPoligonale.Visible = False
        Me.PanelCalcoliVari.Visible = False
        Me.PanelDettaglio.Visible = False
        Me.PanelRete.Visible = False

        ' When these buttons are later added to a panel, WinForms reads Location relative to the
        ' new parent, so these coordinates end up inside the chosen panel.
        Me.btn_report.Location = New System.Drawing.Point(528, 230)
        Me.btn_conferma.Location = New System.Drawing.Point(528, 283)
        Me.btn_ripete.Location = New System.Drawing.Point(528, 335)

        Me.lbl_avvisoOrientamenti.Location = New System.Drawing.Point(529, (20 + 169))
        lbl_avvisoOrientamenti.Text = ""
        Lbl_avvisoStazioniNonCalcolate.Text = ""

        Me.lbl_est_minmax.Visible = False
        Me.lbl_nord_minmax.Visible = False
        Me.lbl_quota_minmax.Visible = False
        Me.txt_est_minmax.Visible = False
        Me.txt_nord_minmax.Visible = False
        Me.txt_quota_minmax.Visible = False

        ' The report, confirm and repeat buttons start hidden whatever the mode.
        btn_report.Visible = False
        btn_conferma.Visible = False
        btn_ripete.Visible = False

        ' Reset here even though ApplicaMessaggi set the same text, so that poligonale and
        ' dettaglio start from this caption; calcolivari replaces it further down.
        lbl_stazioni.Text = MsgLoader.GetMsg(40109)

        cbx_calcolaQuote.Checked = True
        cbx_compensaQuote.Checked = True

        ' A control can have only one parent, so each Controls.Add moves the shared control into
        ' the selected panel, letting the same lists and buttons serve poligonale, dettaglio and
        ' calcolivari. The rete case moves nothing into its panel.
        Select Case TipoCalcolo
            Case "poligonale"
                PanelPoligonale.Controls.Add(lbl_stazioni)
                PanelPoligonale.Controls.Add(lbl_vertici)
                lbl_vertici.Text = MsgLoader.GetMsg(40230)
                PanelPoligonale.Controls.Add(pct_trasferisceTutte)
                PanelPoligonale.Controls.Add(lst_stazioni)
                PanelPoligonale.Controls.Add(lst_vertici)
                PanelPoligonale.Controls.Add(pct_cancellaselezionato)
                PanelPoligonale.Controls.Add(pct_cancellaTutto)
                PanelPoligonale.Controls.Add(cbx_calcolaQuote)
                PanelPoligonale.Controls.Add(btn_trasferisce)
                PanelPoligonale.Controls.Add(btn_report)
                PanelPoligonale.Controls.Add(btn_conferma)
                PanelPoligonale.Controls.Add(btn_ripete)
                PanelPoligonale.Controls.Add(lbl_avvisoOrientamenti)

                PanelPoligonale.Visible = True
                PanelPoligonale.BringToFront()
                ' Only poligonale and dettaglio fill the station list on load; calcolivari and
                ' rete leave it empty.
                RiempieListaStazioni_Stazioni()
            Case "dettaglio"
                PanelDettaglio.Controls.Add(lbl_stazioni)
                PanelDettaglio.Controls.Add(lbl_vertici)
                lbl_vertici.Text = MsgLoader.GetMsg(40231)
                PanelDettaglio.Controls.Add(pct_trasferisceTutte)
                PanelDettaglio.Controls.Add(lst_stazioni)
                PanelDettaglio.Controls.Add(lst_vertici)
                PanelDettaglio.Controls.Add(pct_cancellaselezionato)
                PanelDettaglio.Controls.Add(pct_cancellaTutto)
                PanelDettaglio.Controls.Add(cbx_calcolaQuote)
                PanelDettaglio.Controls.Add(btn_trasferisce)
                PanelDettaglio.Controls.Add(btn_report)
                PanelDettaglio.Controls.Add(btn_conferma)
                PanelDettaglio.Controls.Add(btn_ripete)
                PanelDettaglio.Controls.Add(lbl_avvisoOrientamenti)

                PanelDettaglio.Visible = True
                PanelDettaglio.BringToFront()
                RiempieListaStazioni_Stazioni()
            Case "calcolivari"
                PanelCalcoliVari.Controls.Add(lbl_stazioni)
                lbl_stazioni.Text = MsgLoader.GetMsg(40232)
                PanelCalcoliVari.Controls.Add(lbl_vertici)
                lbl_vertici.Text = MsgLoader.GetMsg(40128)
                PanelCalcoliVari.Controls.Add(pct_trasferisceTutte)
                PanelCalcoliVari.Controls.Add(lst_stazioni)
                PanelCalcoliVari.Controls.Add(lst_vertici)
                PanelCalcoliVari.Controls.Add(pct_cancellaselezionato)
                PanelCalcoliVari.Controls.Add(pct_cancellaTutto)
                PanelCalcoliVari.Controls.Add(btn_trasferisce)
                ' Hidden in this mode because btn_trasferisce_Click has no branch for calcolivari.
                btn_trasferisce.Visible = False

                PanelCalcoliVari.Visible = True
                PanelCalcoliVari.BringToFront()
            Case "rete"
                PanelRete.Visible = True
                PanelRete.BringToFront()
        End Select
    End Sub
    ''' <summary>
    ''' Rebuilds lst_stazioni from FieldBook while keeping lst_stazioniIndirizzi aligned with it.
    ''' Unnamed stations are skipped, so a list index does not match the FieldBook index; the twin
    ''' list stores the 1-based position instead. Example: names "A", "", "B" give lst_stazioni = A,
    ''' B and addresses "1", "3".
    ''' </summary>
    Public Sub RiempieListaStazioni_Stazioni()
        lst_stazioni.Items.Clear()

        lst_stazioniIndirizzi.Items.Clear()

        Try
            ' If FieldBook is Nothing, reading Length throws; the catch turns that into a count of
            ' 0, so the loop below does not run and both lists stay empty.
            ContaStazioni = FieldBook.Length
        Catch ex As Exception
            ContaStazioni = 0
        End Try

        For t As Integer = 1 To ContaStazioni
            ' VB string comparison treats Nothing as "", so stations whose name is Nothing are
            ' skipped too.
            If FieldBook(t - 1).NomeStazione <> "" Then
                lst_stazioni.Items.Add(FieldBook(t - 1).NomeStazione)
                lst_stazioniIndirizzi.Items.Add(t.ToString)
            End If
        Next

    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        ' When CalcoloDettaglioFine is set, cancelling asks for confirmation first. No leaves the
        ' form open and unchanged; Yes runs leggeUndo before closing.
        If CalcoloDettaglioFine = True Then
            Dim myResult As DialogResult
            myResult = MessageBox.Show(MsgLoader.GetMsg(40254) _
                                       , MsgLoader.GetMsg(458) _
                                       , MessageBoxButtons.YesNo _
                                       , MessageBoxIcon.Question)
            If myResult = DialogResult.No Then Exit Sub

            Call Me.leggeUndo()
        End If
        ' Hide rather than Close keeps the form instance alive, so the caller can still read
        ' Annulla after the dialog disappears.
        Annulla = True
        Me.Hide()
    End Sub

    Private Sub frm_CalcoliTopografici_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim b As New SolidBrush(Color.White)
        ' Paints a white header band 40 pixels high starting at y = 20. lbl_istruz takes the same
        ' colour so it blends into the band, and the 30x30 icon drawn at (10, 25) sits inside it.
        e.Graphics.FillRectangle(b, 0, 20, ClientRectangle.Width, 40)
        lbl_istruz.BackColor = b.Color
        e.Graphics.DrawImage(My.Resources.LibrettoEsistente32, 10, 25, 30, 30)
        b.Dispose()
    End Sub


    ''' <summary>
    ''' Loads every caption and tooltip from MsgLoader by numeric message id. Paired labels reuse
    ''' one id (40006, 40080, 40116 to 40118), so both members of a pair always show the same text.
    ''' </summary>
    Private Sub ApplicaMessaggi()
        btn_ripete.Text = MsgLoader.GetMsg(40324)
        btnAnnulla.Text = MsgLoader.GetMsg(40104)

        btnAvanti.Text = MsgLoader.GetMsg(40105)
        lbl_tipo.Text = MsgLoader.GetMsg(40106)

        ToolTip.SetToolTip(pct_trasferisceTutte, MsgLoader.GetMsg(40107))
        lbl_vertici.Text = MsgLoader.GetMsg(40108)
        lbl_stazioni.Text = MsgLoader.GetMsg(40109)
        lbl_istruz.Text = MsgLoader.GetMsg(40110)

        ToolTip.SetToolTip(pct_cancellaselezionato, MsgLoader.GetMsg(40111))
        cbx_calcolaQuote.Text = MsgLoader.GetMsg(40112)
        ToolTip.SetToolTip(pct_cancellaTutto, MsgLoader.GetMsg(40113))
        cbx_compensaQuote.Text = MsgLoader.GetMsg(40114)

        gpb_exCentro.Text = MsgLoader.GetMsg(40115)
        lbl_distanza1.Text = MsgLoader.GetMsg(40006)
        lbl_lo1.Text = MsgLoader.GetMsg(40080)
        lbl_quota1.Text = MsgLoader.GetMsg(40116)
        lbl_nord1.Text = MsgLoader.GetMsg(40117)
        lbl_est1.Text = MsgLoader.GetMsg(40118)
        lbl_distanz2.Text = MsgLoader.GetMsg(40006)
        lbl_lo2.Text = MsgLoader.GetMsg(40080)
        lbl_quota2.Text = MsgLoader.GetMsg(40116)
        lbl_nord2.Text = MsgLoader.GetMsg(40117)
        lbl_est2.Text = MsgLoader.GetMsg(40118)
        btnCalcolaexCentro.Text = MsgLoader.GetMsg(40119)
        gpb_intersezioneDiretta.Text = MsgLoader.GetMsg(40120)
        btnDiretta.Text = MsgLoader.GetMsg(40121)
        gpb_intersezioneInversa.Text = MsgLoader.GetMsg(40122)
        btnInversa.Text = MsgLoader.GetMsg(40123)

        CheckBoxQ1.Text = MsgLoader.GetMsg(40124)
        CheckBoxQ2.Text = MsgLoader.GetMsg(40124)
        CheckBoxQ3.Text = MsgLoader.GetMsg(40124)

        lbl_nonCalcolate.Text = MsgLoader.GetMsg(40125)

        gpb_precisioni.Text = MsgLoader.GetMsg(40126)
        lbl_puntinoti.Text = MsgLoader.GetMsg(40127)
        lbl_dacalcolare.Text = MsgLoader.GetMsg(40128)
        ckb_sqm.Text = MsgLoader.GetMsg(40129)

        gpb_assegnate.Text = MsgLoader.GetMsg(40131)
        lbl_Angolo.Text = MsgLoader.GetMsg(40132)
        lbl_distanzePPM.Text = MsgLoader.GetMsg(40133)
        lbl_DistanzeK.Text = MsgLoader.GetMsg(40134)
        btn_assegna.Text = MsgLoader.GetMsg(40135)
        btn_visualizza.Text = MsgLoader.GetMsg(40136)
        btn_annullaValore.Text = MsgLoader.GetMsg(40104)

        gpb_simulazione.Text = MsgLoader.GetMsg(40137)
        ckb_simulazione.Text = MsgLoader.GetMsg(40138)
        lbl_peso.Text = MsgLoader.GetMsg(40139)

        Me.Text = MsgLoader.GetMsg(40140)

        btn_trasferisce.Text = MsgLoader.GetMsg(40227)

        ToolTip.SetToolTip(Me.PictureBoxParametriLibretto, MsgLoader.GetMsg(40211))

        btn_conferma.Text = MsgLoader.GetMsg(40228)
        btn_report.Text = MsgLoader.GetMsg(40229)

        lbl_est_minmax.Text = MsgLoader.GetMsg(40270)
        lbl_nord_minmax.Text = MsgLoader.GetMsg(40271)
        lbl_quota_minmax.Text = MsgLoader.GetMsg(40272)
    End Sub

    ''' <summary>
    ''' Rebuilds the vertex list from scratch. In poligonale the branch is empty, so a click only
    ''' clears the vertices. In dettaglio every station is copied with a two-space indent, and its
    ''' address is copied too, so the two vertex lists stay index-aligned.
    ''' </summary>
    Private Sub btn_trasferisce_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_trasferisce.Click
        lst_vertici.Items.Clear()
        lst_verticiIndirizzi.Items.Clear()

        Select Case TipoCalcolo

            Case "poligonale"
            Case "dettaglio"
                For t As Integer = 1 To lst_stazioni.Items.Count
                    lst_vertici.Items.Add("  " & lst_stazioni.Items.Item(t - 1))
                    lst_verticiIndirizzi.Items.Add(lst_stazioniIndirizzi.Items.Item(t - 1))
                Next

        End Select

    End Sub

    Private Sub pct_cancellaselezionato_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pct_cancellaselezionato.Click
        'cancellazione del punto selezionato nella lista dei vertici
        Dim mySelezionato As Integer
        ' SelectedIndex is -1 when nothing is selected, and the check below then skips the prompt
        ' altogether.
        mySelezionato = Me.lst_vertici.SelectedIndex

        If mySelezionato >= 0 Then
            Dim myResult As DialogResult
            myResult = MessageBox.Show(Me.lst_vertici.Items(mySelezionato) _
                                       & ": " & MsgLoader.GetMsg(40233) _
                                       , MsgLoader.GetMsg(458) _
                                       , MessageBoxButtons.YesNo _
                                       , MessageBoxIcon.Question)
            ' The box offers only Yes and No, so anything other than No means Yes. Removing the
            ' same index from both lists keeps each vertex paired with its FieldBook address.
            If myResult <> DialogResult.No Then
                Me.lst_vertici.Items.RemoveAt(mySelezionato)
                Me.lst_verticiIndirizzi.Items.RemoveAt(mySelezionato)
            End If
        End If
    End Sub

    Private Sub pct_cancellaTutto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pct_cancellaTutto.Click
        'Richiesta di cancellazione di tutti gli elementi della lista dei vertici
        Dim myResult As DialogResult
        ' The prompt ends with the current lbl_vertici caption, which the load code sets per mode,
        ' so the wording names the list being emptied.
        myResult = MessageBox.Show(MsgLoader.GetMsg(40234) _
                                   & " " _
                                   & Me.lbl_vertici.Text.Trim _
                                   , MsgLoader.GetMsg(458) _
                                   , MessageBoxButtons.YesNo _
                                   , MessageBoxIcon.Question)
        If myResult <> DialogResult.No Then
            ' Clearing everything is handed to RipetizioneCalcolo rather than clearing the lists
            ' here.
            Call RipetizioneCalcolo()
        End If

    End Sub

    Private Sub btnAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvanti.Click

        ' In poligonale and dettaglio, a calculation runs only when the vertex list is non-empty.
        ' In calcolivari only the emptiness check runs, and rete does nothing.
        Select Case TipoCalcolo
            Case "poligonale"
                If Me.lstVerticiCount Then Call Calcolo_Poligonale()
            Case "dettaglio"
                If Me.lstVerticiCount Then Call Calcolo_Dettaglio()

            Case "calcolivari"
                Call Me.lstVerticiCount()
            Case "rete"

        End Select
    End Sub

    ''' <summary>
    ''' Returns True when lst_vertici has at least one item. When it is empty it shows message 40235
    ''' and returns False, whichever button the user clicks.
    ''' </summary>
    Public Function lstVerticiCount() As Boolean
        If lst_vertici.Items.Count = 0 Then
            Dim myResult As DialogResult
            myResult = MessageBox.Show(MsgLoader.GetMsg(40235) _
                                       , MsgLoader.GetMsg(458) _
                                       , MessageBoxButtons.YesNo _
                                       , MessageBoxIcon.Question)
            Return False
        Else
            Return True
        End If
    End Function

End Class
