' Shows a dialog for the GPS and polar link options of the measurement booklet, plus three colour
' indices. The settings structure passed to the constructor fills the check boxes and colour
' labels on Load. Each colour button opens a palette picker that writes the chosen index into its
' label. Confirming copies the label texts and check box states back into that same field.
Imports AppShared
Imports AppShared.GlobalColorTable.GlobalColorTable

Public Class frm_SchemaLibretto

  ''' <summary>
  ''' Load reads this field and setValori writes it back, so it carries the settings into the dialog
  ''' and out again.
  ''' </summary>
  Private valori As VarGlobal.structVariabiliSchemaLibrettoAbstract

  Public Sub New(ByVal param As VarGlobal.structVariabiliSchemaLibrettoAbstract)
    valori = param
    ' Chiamata richiesta da Progettazione Windows Form.
    InitializeComponent()
  End Sub

  Private Sub frm_SchemaLibretto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    ApplicaMessaggi()
    ckbPolare.Checked = valori.visualizzaCollegamentiPolare
    ckb_visualizzaGPS.Checked = valori.visualizzaCollegamentiGPS
    CheckBoxGPSstampa.Checked = valori.StampaGPS
    CheckBoxPolareStampa.Checked = valori.StampaPolare

    ' A zero or negative index is replaced by 7 before it is used to look up ColorTable, so each
    ' label always shows a colour from the table.
    If valori.ColoreGPS <= 0 Then
      valori.ColoreGPS = 7
    End If
    If valori.Colorestazioneavanti <= 0 Then
      valori.Colorestazioneavanti = 7
    End If
    If valori.Colorepuntoorientamento <= 0 Then
      valori.Colorepuntoorientamento = 7
    End If

    LabelGPScolore.Text = valori.ColoreGPS.ToString
    LabelGPScolore.BackColor = ColorTable(valori.ColoreGPS)

    lbl_colore_stazioneavanti.Text = valori.Colorestazioneavanti.ToString
    lbl_colore_stazioneavanti.BackColor = ColorTable(valori.Colorestazioneavanti)

    lbl_colore_puntoorientamento.Text = valori.Colorepuntoorientamento.ToString
    lbl_colore_puntoorientamento.BackColor = ColorTable(valori.Colorepuntoorientamento)

  End Sub

  ''' <summary>
  ''' Captions come from the message catalog by numeric id, and the GPS and polar groups share ids
  ''' 40333, 40334 and 40335 for their matching controls.
  ''' </summary>
  Private Sub ApplicaMessaggi()

    btnAvanti.Text = MsgLoader.GetMsg(40332)
    btnAnnulla.Text = MsgLoader.GetMsg(40104)
    CheckBoxGPSstampa.Text = MsgLoader.GetMsg(40333)
    LabelGPSpuntoBattuto.Text = MsgLoader.GetMsg(40334)
    ckb_visualizzaGPS.Text = MsgLoader.GetMsg(40335)
    lblGPS.Text = MsgLoader.GetMsg(40336)

    CheckBoxPolareStampa.Text = MsgLoader.GetMsg(40333)
    lblPuntoOrientamento.Text = MsgLoader.GetMsg(40334)
    lblStazioneinAvanti.Text = MsgLoader.GetMsg(40337)
    ckbPolare.Text = MsgLoader.GetMsg(40335)
    LabelLibrettoPolare.Text = MsgLoader.GetMsg(40338)

    Me.Text = MsgLoader.GetMsg(40339)

  End Sub

  Private Sub btnAvanti_Click(sender As Object, e As EventArgs) Handles btnAvanti.Click
    ' setValori runs before DialogResult is set, because setting DialogResult on a modal form
    ' closes it.
    setValori()
    Me.DialogResult = Windows.Forms.DialogResult.OK
  End Sub

  Private Sub btnAnnulla_Click(sender As Object, e As EventArgs) Handles btnAnnulla.Click
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
  End Sub

  Private Sub caricaColori(sender As Object, e As EventArgs, lbl_colore As Label)
    Dim cc As Short
    Dim frmColor As New AppShared.frm_colori
    ' A result of -10 leaves the label unchanged. A result of -1 gives a white background and a
    ' message text. Any other index becomes the label text, and the entry equal to white leaves
    ' its back colour to checkBackgroundColor.
    cc = frmColor.IndexColorSel(-1)

    If cc <> -10 Then

      If cc = -1 Then
        lbl_colore.BackColor = System.Drawing.Color.White
        lbl_colore.Text = MsgLoader.GetMsg(10327)
      ElseIf ColorTable(cc).Equals(System.Drawing.Color.White) Then
        frmColor.checkBackgroundColor(cc, lbl_colore)

        lbl_colore.Text = cc.ToString.Trim
      Else
        lbl_colore.BackColor = ColorTable(cc)
        frmColor.checkBackgroundColor(cc, lbl_colore)
        lbl_colore.Text = cc.ToString.Trim
      End If

    End If

    frmColor = Nothing
  End Sub

  Public Sub setValori()
    ' The label text is the only place the chosen index is kept, and Val reads its leading number,
    ' so "12" gives 12. A text with no leading number gives 0, which the next Load turns into 7.
    valori.ColoreGPS = Val(LabelGPScolore.Text)
    valori.Colorestazioneavanti = Val(lbl_colore_stazioneavanti.Text)
    valori.Colorepuntoorientamento = Val(lbl_colore_puntoorientamento.Text)
    ' Every flag is cleared first, so afterwards each one exactly mirrors its check box.
    valori.visualizzaCollegamentiPolare = False : valori.visualizzaCollegamentiGPS = False : valori.StampaGPS = False : valori.StampaPolare = False

    If ckbPolare.Checked = True Then
      valori.visualizzaCollegamentiPolare = True
    End If

    If ckb_visualizzaGPS.Checked = True Then
      valori.visualizzaCollegamentiGPS = True
    End If

    If CheckBoxGPSstampa.Checked = True Then
      valori.StampaGPS = True
    End If

    If CheckBoxPolareStampa.Checked = True Then
      valori.StampaPolare = True
    End If

  End Sub

  ''' <summary>
  ''' All three colour buttons share caricaColori and differ only in the label they pass.
  ''' </summary>
  Private Sub btn_sel_coloreGpspuntobattuto_Click(sender As Object, e As EventArgs) Handles btn_sel_coloreGpspuntobattuto.Click
    caricaColori(sender, e, LabelGPScolore)
  End Sub

  Private Sub btn_sel_colore_stazioneavanti_Click(sender As Object, e As EventArgs) Handles btn_sel_colore_stazioneavanti.Click
    caricaColori(sender, e, lbl_colore_stazioneavanti)
  End Sub

  Private Sub btn_sel_colore_puntoorientamento_Click(sender As Object, e As EventArgs) Handles btn_sel_colore_puntoorientamento.Click
    caricaColori(sender, e, lbl_colore_puntoorientamento)
  End Sub
End Class
