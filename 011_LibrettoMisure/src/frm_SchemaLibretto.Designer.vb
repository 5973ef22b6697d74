<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SchemaLibretto
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_SchemaLibretto))
        Me.btnAvanti = New System.Windows.Forms.Button()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.PanelLibrettoGPS = New System.Windows.Forms.Panel()
        Me.CheckBoxGPSstampa = New System.Windows.Forms.CheckBox()
        Me.btn_sel_coloreGpspuntobattuto = New System.Windows.Forms.Button()
        Me.LabelGPScolore = New System.Windows.Forms.Label()
        Me.LabelGPSpuntoBattuto = New System.Windows.Forms.Label()
        Me.ckb_visualizzaGPS = New System.Windows.Forms.CheckBox()
        Me.lblGPS = New System.Windows.Forms.Label()
        Me.PanelLibrettoPolare = New System.Windows.Forms.Panel()
        Me.CheckBoxPolareStampa = New System.Windows.Forms.CheckBox()
        Me.btn_sel_colore_puntoorientamento = New System.Windows.Forms.Button()
        Me.lblPuntoOrientamento = New System.Windows.Forms.Label()
        Me.lbl_colore_puntoorientamento = New System.Windows.Forms.Label()
        Me.lblStazioneinAvanti = New System.Windows.Forms.Label()
        Me.lbl_colore_stazioneavanti = New System.Windows.Forms.Label()
        Me.btn_sel_colore_stazioneavanti = New System.Windows.Forms.Button()
        Me.ckbPolare = New System.Windows.Forms.CheckBox()
        Me.LabelLibrettoPolare = New System.Windows.Forms.Label()
        Me.PanelLibrettoGPS.SuspendLayout()
        Me.PanelLibrettoPolare.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAvanti
        '
        Me.btnAvanti.Image = CType(resources.GetObject("btnAvanti.Image"), System.Drawing.Image)
        Me.btnAvanti.Location = New System.Drawing.Point(274, 354)
        Me.btnAvanti.Name = "btnAvanti"
        Me.btnAvanti.Size = New System.Drawing.Size(150, 40)
        Me.btnAvanti.TabIndex = 214
        Me.btnAvanti.Text = "&Conferma"
        Me.btnAvanti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAvanti.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnAvanti.UseVisualStyleBackColor = True
        '
        'btnAnnulla
        '
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.Location = New System.Drawing.Point(440, 354)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(150, 40)
        Me.btnAnnulla.TabIndex = 217
        Me.btnAnnulla.Text = "A&nnulla"
        Me.btnAnnulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'PanelLibrettoGPS
        '
        Me.PanelLibrettoGPS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelLibrettoGPS.Controls.Add(Me.CheckBoxGPSstampa)
        Me.PanelLibrettoGPS.Controls.Add(Me.btn_sel_coloreGpspuntobattuto)
        Me.PanelLibrettoGPS.Controls.Add(Me.LabelGPScolore)
        Me.PanelLibrettoGPS.Controls.Add(Me.LabelGPSpuntoBattuto)
        Me.PanelLibrettoGPS.Controls.Add(Me.ckb_visualizzaGPS)
        Me.PanelLibrettoGPS.Controls.Add(Me.lblGPS)
        Me.PanelLibrettoGPS.Location = New System.Drawing.Point(67, 56)
        Me.PanelLibrettoGPS.Name = "PanelLibrettoGPS"
        Me.PanelLibrettoGPS.Size = New System.Drawing.Size(473, 112)
        Me.PanelLibrettoGPS.TabIndex = 218
        '
        'CheckBoxGPSstampa
        '
        Me.CheckBoxGPSstampa.AutoSize = True
        Me.CheckBoxGPSstampa.Location = New System.Drawing.Point(15, 61)
        Me.CheckBoxGPSstampa.Name = "CheckBoxGPSstampa"
        Me.CheckBoxGPSstampa.Size = New System.Drawing.Size(78, 17)
        Me.CheckBoxGPSstampa.TabIndex = 278
        Me.CheckBoxGPSstampa.Text = "Stampabile"
        Me.CheckBoxGPSstampa.UseVisualStyleBackColor = True
        '
        'btn_sel_coloreGpspuntobattuto
        '
        Me.btn_sel_coloreGpspuntobattuto.Location = New System.Drawing.Point(437, 36)
        Me.btn_sel_coloreGpspuntobattuto.Name = "btn_sel_coloreGpspuntobattuto"
        Me.btn_sel_coloreGpspuntobattuto.Size = New System.Drawing.Size(22, 22)
        Me.btn_sel_coloreGpspuntobattuto.TabIndex = 277
        Me.btn_sel_coloreGpspuntobattuto.Text = "..."
        Me.btn_sel_coloreGpspuntobattuto.UseVisualStyleBackColor = True
        '
        'LabelGPScolore
        '
        Me.LabelGPScolore.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.LabelGPScolore.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelGPScolore.Location = New System.Drawing.Point(326, 38)
        Me.LabelGPScolore.Name = "LabelGPScolore"
        Me.LabelGPScolore.Size = New System.Drawing.Size(110, 18)
        Me.LabelGPScolore.TabIndex = 276
        Me.LabelGPScolore.Text = "- - -"
        Me.LabelGPScolore.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelGPSpuntoBattuto
        '
        Me.LabelGPSpuntoBattuto.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabelGPSpuntoBattuto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelGPSpuntoBattuto.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LabelGPSpuntoBattuto.Location = New System.Drawing.Point(171, 38)
        Me.LabelGPSpuntoBattuto.Name = "LabelGPSpuntoBattuto"
        Me.LabelGPSpuntoBattuto.Size = New System.Drawing.Size(150, 18)
        Me.LabelGPSpuntoBattuto.TabIndex = 275
        Me.LabelGPSpuntoBattuto.Text = "Tra stazione e punto"
        Me.LabelGPSpuntoBattuto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ckb_visualizzaGPS
        '
        Me.ckb_visualizzaGPS.AutoSize = True
        Me.ckb_visualizzaGPS.Location = New System.Drawing.Point(15, 38)
        Me.ckb_visualizzaGPS.Name = "ckb_visualizzaGPS"
        Me.ckb_visualizzaGPS.Size = New System.Drawing.Size(134, 17)
        Me.ckb_visualizzaGPS.TabIndex = 246
        Me.ckb_visualizzaGPS.Text = "Visualizza collegamenti"
        Me.ckb_visualizzaGPS.UseVisualStyleBackColor = True
        '
        'lblGPS
        '
        Me.lblGPS.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblGPS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGPS.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblGPS.Location = New System.Drawing.Point(0, 0)
        Me.lblGPS.Name = "lblGPS"
        Me.lblGPS.Size = New System.Drawing.Size(472, 18)
        Me.lblGPS.TabIndex = 245
        Me.lblGPS.Text = "Libretto GPS"
        Me.lblGPS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelLibrettoPolare
        '
        Me.PanelLibrettoPolare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelLibrettoPolare.Controls.Add(Me.CheckBoxPolareStampa)
        Me.PanelLibrettoPolare.Controls.Add(Me.btn_sel_colore_puntoorientamento)
        Me.PanelLibrettoPolare.Controls.Add(Me.lblPuntoOrientamento)
        Me.PanelLibrettoPolare.Controls.Add(Me.lbl_colore_puntoorientamento)
        Me.PanelLibrettoPolare.Controls.Add(Me.lblStazioneinAvanti)
        Me.PanelLibrettoPolare.Controls.Add(Me.lbl_colore_stazioneavanti)
        Me.PanelLibrettoPolare.Controls.Add(Me.btn_sel_colore_stazioneavanti)
        Me.PanelLibrettoPolare.Controls.Add(Me.ckbPolare)
        Me.PanelLibrettoPolare.Controls.Add(Me.LabelLibrettoPolare)
        Me.PanelLibrettoPolare.Location = New System.Drawing.Point(67, 197)
        Me.PanelLibrettoPolare.Name = "PanelLibrettoPolare"
        Me.PanelLibrettoPolare.Size = New System.Drawing.Size(473, 112)
        Me.PanelLibrettoPolare.TabIndex = 219
        '
        'CheckBoxPolareStampa
        '
        Me.CheckBoxPolareStampa.AutoSize = True
        Me.CheckBoxPolareStampa.Location = New System.Drawing.Point(15, 62)
        Me.CheckBoxPolareStampa.Name = "CheckBoxPolareStampa"
        Me.CheckBoxPolareStampa.Size = New System.Drawing.Size(78, 17)
        Me.CheckBoxPolareStampa.TabIndex = 279
        Me.CheckBoxPolareStampa.Text = "Stampabile"
        Me.CheckBoxPolareStampa.UseVisualStyleBackColor = True
        '
        'btn_sel_colore_puntoorientamento
        '
        Me.btn_sel_colore_puntoorientamento.Location = New System.Drawing.Point(437, 74)
        Me.btn_sel_colore_puntoorientamento.Name = "btn_sel_colore_puntoorientamento"
        Me.btn_sel_colore_puntoorientamento.Size = New System.Drawing.Size(22, 22)
        Me.btn_sel_colore_puntoorientamento.TabIndex = 277
        Me.btn_sel_colore_puntoorientamento.Text = "..."
        Me.btn_sel_colore_puntoorientamento.UseVisualStyleBackColor = True
        '
        'lblPuntoOrientamento
        '
        Me.lblPuntoOrientamento.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblPuntoOrientamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPuntoOrientamento.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblPuntoOrientamento.Location = New System.Drawing.Point(171, 76)
        Me.lblPuntoOrientamento.Name = "lblPuntoOrientamento"
        Me.lblPuntoOrientamento.Size = New System.Drawing.Size(150, 18)
        Me.lblPuntoOrientamento.TabIndex = 275
        Me.lblPuntoOrientamento.Text = "Tra stazione e punto"
        Me.lblPuntoOrientamento.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_colore_puntoorientamento
        '
        Me.lbl_colore_puntoorientamento.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_colore_puntoorientamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_colore_puntoorientamento.Location = New System.Drawing.Point(326, 76)
        Me.lbl_colore_puntoorientamento.Name = "lbl_colore_puntoorientamento"
        Me.lbl_colore_puntoorientamento.Size = New System.Drawing.Size(110, 18)
        Me.lbl_colore_puntoorientamento.TabIndex = 276
        Me.lbl_colore_puntoorientamento.Text = "- - -"
        Me.lbl_colore_puntoorientamento.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStazioneinAvanti
        '
        Me.lblStazioneinAvanti.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblStazioneinAvanti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStazioneinAvanti.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblStazioneinAvanti.Location = New System.Drawing.Point(171, 39)
        Me.lblStazioneinAvanti.Name = "lblStazioneinAvanti"
        Me.lblStazioneinAvanti.Size = New System.Drawing.Size(150, 18)
        Me.lblStazioneinAvanti.TabIndex = 266
        Me.lblStazioneinAvanti.Text = "Tra stazione e stazione"
        Me.lblStazioneinAvanti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_colore_stazioneavanti
        '
        Me.lbl_colore_stazioneavanti.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_colore_stazioneavanti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_colore_stazioneavanti.Location = New System.Drawing.Point(326, 39)
        Me.lbl_colore_stazioneavanti.Name = "lbl_colore_stazioneavanti"
        Me.lbl_colore_stazioneavanti.Size = New System.Drawing.Size(110, 18)
        Me.lbl_colore_stazioneavanti.TabIndex = 269
        Me.lbl_colore_stazioneavanti.Text = "- - -"
        Me.lbl_colore_stazioneavanti.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_sel_colore_stazioneavanti
        '
        Me.btn_sel_colore_stazioneavanti.Location = New System.Drawing.Point(437, 37)
        Me.btn_sel_colore_stazioneavanti.Name = "btn_sel_colore_stazioneavanti"
        Me.btn_sel_colore_stazioneavanti.Size = New System.Drawing.Size(22, 22)
        Me.btn_sel_colore_stazioneavanti.TabIndex = 270
        Me.btn_sel_colore_stazioneavanti.Text = "..."
        Me.btn_sel_colore_stazioneavanti.UseVisualStyleBackColor = True
        '
        'ckbPolare
        '
        Me.ckbPolare.AutoSize = True
        Me.ckbPolare.Location = New System.Drawing.Point(15, 39)
        Me.ckbPolare.Name = "ckbPolare"
        Me.ckbPolare.Size = New System.Drawing.Size(134, 17)
        Me.ckbPolare.TabIndex = 247
        Me.ckbPolare.Text = "Visualizza collegamenti"
        Me.ckbPolare.UseVisualStyleBackColor = True
        '
        'LabelLibrettoPolare
        '
        Me.LabelLibrettoPolare.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabelLibrettoPolare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelLibrettoPolare.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LabelLibrettoPolare.Location = New System.Drawing.Point(0, 0)
        Me.LabelLibrettoPolare.Name = "LabelLibrettoPolare"
        Me.LabelLibrettoPolare.Size = New System.Drawing.Size(472, 18)
        Me.LabelLibrettoPolare.TabIndex = 246
        Me.LabelLibrettoPolare.Text = "Libretto Polare"
        Me.LabelLibrettoPolare.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frm_SchemaLibretto
        '
        Me.AcceptButton = Me.btnAvanti
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAnnulla
        Me.ClientSize = New System.Drawing.Size(602, 406)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelLibrettoPolare)
        Me.Controls.Add(Me.PanelLibrettoGPS)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnAvanti)
        Me.Name = "frm_SchemaLibretto"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Opzioni schema libretto"
        Me.PanelLibrettoGPS.ResumeLayout(False)
        Me.PanelLibrettoGPS.PerformLayout()
        Me.PanelLibrettoPolare.ResumeLayout(False)
        Me.PanelLibrettoPolare.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAvanti As System.Windows.Forms.Button
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents PanelLibrettoGPS As System.Windows.Forms.Panel
    Friend WithEvents PanelLibrettoPolare As System.Windows.Forms.Panel
    Friend WithEvents lblGPS As System.Windows.Forms.Label
    Friend WithEvents LabelLibrettoPolare As System.Windows.Forms.Label
    Friend WithEvents ckb_visualizzaGPS As System.Windows.Forms.CheckBox
    Friend WithEvents ckbPolare As System.Windows.Forms.CheckBox
    Friend WithEvents btn_sel_colore_puntoorientamento As System.Windows.Forms.Button
    Friend WithEvents lblPuntoOrientamento As System.Windows.Forms.Label
    Friend WithEvents lbl_colore_puntoorientamento As System.Windows.Forms.Label
    Friend WithEvents lblStazioneinAvanti As System.Windows.Forms.Label
    Friend WithEvents lbl_colore_stazioneavanti As System.Windows.Forms.Label
    Friend WithEvents btn_sel_colore_stazioneavanti As System.Windows.Forms.Button
    Friend WithEvents btn_sel_coloreGpspuntobattuto As System.Windows.Forms.Button
    Friend WithEvents LabelGPScolore As System.Windows.Forms.Label
    Friend WithEvents LabelGPSpuntoBattuto As System.Windows.Forms.Label
    Friend WithEvents CheckBoxGPSstampa As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxPolareStampa As System.Windows.Forms.CheckBox
End Class
