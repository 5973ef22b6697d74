<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_caratteristichePuntiGPS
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_caratteristichePuntiGPS))
        Me.PanelSimboli = New System.Windows.Forms.Panel()
        Me.btn_sel_font = New System.Windows.Forms.Button()
        Me.btn_sel_colore_txt = New System.Windows.Forms.Button()
        Me.lbl_font = New System.Windows.Forms.Label()
        Me.lbl_colore_txt = New System.Windows.Forms.Label()
        Me.lblColoreFonte = New System.Windows.Forms.Label()
        Me.lblDimTesti = New System.Windows.Forms.Label()
        Me.lblFonteTesti = New System.Windows.Forms.Label()
        Me.txtDimFont = New System.Windows.Forms.TextBox()
        Me.listSimbDgps = New System.Windows.Forms.ComboBox()
        Me.listSimbPPP = New System.Windows.Forms.ComboBox()
        Me.lblSimbPPP = New System.Windows.Forms.Label()
        Me.listSimbSingle = New System.Windows.Forms.ComboBox()
        Me.lbl_SimbSingle = New System.Windows.Forms.Label()
        Me.lbl_SimbDGPS = New System.Windows.Forms.Label()
        Me.listSimbFixed = New System.Windows.Forms.ComboBox()
        Me.txtDimSimbolo = New System.Windows.Forms.TextBox()
        Me.lblDimSimb = New System.Windows.Forms.Label()
        Me.listSimbSbas = New System.Windows.Forms.ComboBox()
        Me.lblSimbSbas = New System.Windows.Forms.Label()
        Me.listSimbFloat = New System.Windows.Forms.ComboBox()
        Me.lbl_SimbFloat = New System.Windows.Forms.Label()
        Me.lbl_SimbFixed = New System.Windows.Forms.Label()
        Me.lblSimboli = New System.Windows.Forms.Label()
        Me.lstLayerFixed = New System.Windows.Forms.ComboBox()
        Me.lstLayerFloat = New System.Windows.Forms.ComboBox()
        Me.lstLayerSbas = New System.Windows.Forms.ComboBox()
        Me.btn_sel_colore_sbas = New System.Windows.Forms.Button()
        Me.lbl_colore_Sbas = New System.Windows.Forms.Label()
        Me.btn_sel_colore_float = New System.Windows.Forms.Button()
        Me.lbl_colore_float = New System.Windows.Forms.Label()
        Me.btn_sel_colore_fixed = New System.Windows.Forms.Button()
        Me.lbl_colore_fixed = New System.Windows.Forms.Label()
        Me.lblColoriSbas = New System.Windows.Forms.Label()
        Me.lblColoriFloat = New System.Windows.Forms.Label()
        Me.lblColoreFixed = New System.Windows.Forms.Label()
        Me.lblColori = New System.Windows.Forms.Label()
        Me.lbl_LayerSbas = New System.Windows.Forms.Label()
        Me.lbl_LayerFloat = New System.Windows.Forms.Label()
        Me.lbl_LayerFixed = New System.Windows.Forms.Label()
        Me.lblLayer = New System.Windows.Forms.Label()
        Me.PanelLayer = New System.Windows.Forms.Panel()
        Me.lstLayerDgps = New System.Windows.Forms.ComboBox()
        Me.lstLayerSingle = New System.Windows.Forms.ComboBox()
        Me.lstLayerPPP = New System.Windows.Forms.ComboBox()
        Me.lbl_LayerDgps = New System.Windows.Forms.Label()
        Me.lbl_LayerSingle = New System.Windows.Forms.Label()
        Me.lbl_LayerPPP = New System.Windows.Forms.Label()
        Me.PanelColori = New System.Windows.Forms.Panel()
        Me.btn_sel_colore_PPP = New System.Windows.Forms.Button()
        Me.btn_set_colore_single = New System.Windows.Forms.Button()
        Me.btn_sel_colore_Dgps = New System.Windows.Forms.Button()
        Me.lblColoriDGPS = New System.Windows.Forms.Label()
        Me.lbl_colore_ppp = New System.Windows.Forms.Label()
        Me.lblColoriSingle = New System.Windows.Forms.Label()
        Me.lbl_colorippp = New System.Windows.Forms.Label()
        Me.lbl_colore_Single = New System.Windows.Forms.Label()
        Me.lbl_colore_dgps = New System.Windows.Forms.Label()
        Me.btnAvanti = New System.Windows.Forms.Button()
        Me.ListBoxLayer = New System.Windows.Forms.ListBox()
        Me.ckb_prevalenza = New System.Windows.Forms.CheckBox()
        Me.ButtonConfermaSenzaModif = New System.Windows.Forms.Button()
        Me.PanelSimboli.SuspendLayout()
        Me.PanelLayer.SuspendLayout()
        Me.PanelColori.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelSimboli
        '
        Me.PanelSimboli.Controls.Add(Me.btn_sel_font)
        Me.PanelSimboli.Controls.Add(Me.btn_sel_colore_txt)
        Me.PanelSimboli.Controls.Add(Me.lbl_font)
        Me.PanelSimboli.Controls.Add(Me.lbl_colore_txt)
        Me.PanelSimboli.Controls.Add(Me.lblColoreFonte)
        Me.PanelSimboli.Controls.Add(Me.lblDimTesti)
        Me.PanelSimboli.Controls.Add(Me.lblFonteTesti)
        Me.PanelSimboli.Controls.Add(Me.txtDimFont)
        Me.PanelSimboli.Controls.Add(Me.listSimbDgps)
        Me.PanelSimboli.Controls.Add(Me.listSimbPPP)
        Me.PanelSimboli.Controls.Add(Me.lblSimbPPP)
        Me.PanelSimboli.Controls.Add(Me.listSimbSingle)
        Me.PanelSimboli.Controls.Add(Me.lbl_SimbSingle)
        Me.PanelSimboli.Controls.Add(Me.lbl_SimbDGPS)
        Me.PanelSimboli.Controls.Add(Me.listSimbFixed)
        Me.PanelSimboli.Controls.Add(Me.txtDimSimbolo)
        Me.PanelSimboli.Controls.Add(Me.lblDimSimb)
        Me.PanelSimboli.Controls.Add(Me.listSimbSbas)
        Me.PanelSimboli.Controls.Add(Me.lblSimbSbas)
        Me.PanelSimboli.Controls.Add(Me.listSimbFloat)
        Me.PanelSimboli.Controls.Add(Me.lbl_SimbFloat)
        Me.PanelSimboli.Controls.Add(Me.lbl_SimbFixed)
        Me.PanelSimboli.Controls.Add(Me.lblSimboli)
        Me.PanelSimboli.Location = New System.Drawing.Point(364, 3)
        Me.PanelSimboli.Name = "PanelSimboli"
        Me.PanelSimboli.Size = New System.Drawing.Size(333, 352)
        Me.PanelSimboli.TabIndex = 231
        '
        'btn_sel_font
        '
        Me.btn_sel_font.Location = New System.Drawing.Point(306, 257)
        Me.btn_sel_font.Name = "btn_sel_font"
        Me.btn_sel_font.Size = New System.Drawing.Size(22, 22)
        Me.btn_sel_font.TabIndex = 269
        Me.btn_sel_font.Text = "..."
        Me.btn_sel_font.UseVisualStyleBackColor = True
        '
        'btn_sel_colore_txt
        '
        Me.btn_sel_colore_txt.Location = New System.Drawing.Point(305, 313)
        Me.btn_sel_colore_txt.Name = "btn_sel_colore_txt"
        Me.btn_sel_colore_txt.Size = New System.Drawing.Size(22, 22)
        Me.btn_sel_colore_txt.TabIndex = 270
        Me.btn_sel_colore_txt.Text = "..."
        Me.btn_sel_colore_txt.UseVisualStyleBackColor = True
        '
        'lbl_font
        '
        Me.lbl_font.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_font.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_font.Location = New System.Drawing.Point(193, 258)
        Me.lbl_font.Name = "lbl_font"
        Me.lbl_font.Size = New System.Drawing.Size(110, 18)
        Me.lbl_font.TabIndex = 267
        Me.lbl_font.Text = "- - -"
        Me.lbl_font.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_colore_txt
        '
        Me.lbl_colore_txt.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_colore_txt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_colore_txt.Location = New System.Drawing.Point(193, 315)
        Me.lbl_colore_txt.Name = "lbl_colore_txt"
        Me.lbl_colore_txt.Size = New System.Drawing.Size(110, 18)
        Me.lbl_colore_txt.TabIndex = 268
        Me.lbl_colore_txt.Text = "- - -"
        Me.lbl_colore_txt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColoreFonte
        '
        Me.lblColoreFonte.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblColoreFonte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColoreFonte.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblColoreFonte.Location = New System.Drawing.Point(5, 315)
        Me.lblColoreFonte.Name = "lblColoreFonte"
        Me.lblColoreFonte.Size = New System.Drawing.Size(182, 18)
        Me.lblColoreFonte.TabIndex = 273
        Me.lblColoreFonte.Text = "Colore fonte testo"
        Me.lblColoreFonte.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDimTesti
        '
        Me.lblDimTesti.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDimTesti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDimTesti.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDimTesti.Location = New System.Drawing.Point(5, 285)
        Me.lblDimTesti.Name = "lblDimTesti"
        Me.lblDimTesti.Size = New System.Drawing.Size(182, 18)
        Me.lblDimTesti.TabIndex = 272
        Me.lblDimTesti.Text = "Dimensione fonte"
        Me.lblDimTesti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFonteTesti
        '
        Me.lblFonteTesti.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblFonteTesti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFonteTesti.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblFonteTesti.Location = New System.Drawing.Point(5, 257)
        Me.lblFonteTesti.Name = "lblFonteTesti"
        Me.lblFonteTesti.Size = New System.Drawing.Size(182, 18)
        Me.lblFonteTesti.TabIndex = 271
        Me.lblFonteTesti.Text = "Fonte testi"
        Me.lblFonteTesti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDimFont
        '
        Me.txtDimFont.Location = New System.Drawing.Point(193, 287)
        Me.txtDimFont.Name = "txtDimFont"
        Me.txtDimFont.Size = New System.Drawing.Size(132, 20)
        Me.txtDimFont.TabIndex = 266
        '
        'listSimbDgps
        '
        Me.listSimbDgps.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.listSimbDgps.FormattingEnabled = True
        Me.listSimbDgps.Location = New System.Drawing.Point(192, 116)
        Me.listSimbDgps.Name = "listSimbDgps"
        Me.listSimbDgps.Size = New System.Drawing.Size(132, 21)
        Me.listSimbDgps.TabIndex = 265
        '
        'listSimbPPP
        '
        Me.listSimbPPP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.listSimbPPP.FormattingEnabled = True
        Me.listSimbPPP.Location = New System.Drawing.Point(193, 185)
        Me.listSimbPPP.Name = "listSimbPPP"
        Me.listSimbPPP.Size = New System.Drawing.Size(132, 21)
        Me.listSimbPPP.TabIndex = 264
        '
        'lblSimbPPP
        '
        Me.lblSimbPPP.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblSimbPPP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSimbPPP.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSimbPPP.Location = New System.Drawing.Point(5, 185)
        Me.lblSimbPPP.Name = "lblSimbPPP"
        Me.lblSimbPPP.Size = New System.Drawing.Size(182, 18)
        Me.lblSimbPPP.TabIndex = 263
        Me.lblSimbPPP.Text = "ppp"
        Me.lblSimbPPP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'listSimbSingle
        '
        Me.listSimbSingle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.listSimbSingle.FormattingEnabled = True
        Me.listSimbSingle.Location = New System.Drawing.Point(192, 152)
        Me.listSimbSingle.Name = "listSimbSingle"
        Me.listSimbSingle.Size = New System.Drawing.Size(132, 21)
        Me.listSimbSingle.TabIndex = 262
        '
        'lbl_SimbSingle
        '
        Me.lbl_SimbSingle.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_SimbSingle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_SimbSingle.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_SimbSingle.Location = New System.Drawing.Point(5, 150)
        Me.lbl_SimbSingle.Name = "lbl_SimbSingle"
        Me.lbl_SimbSingle.Size = New System.Drawing.Size(182, 18)
        Me.lbl_SimbSingle.TabIndex = 261
        Me.lbl_SimbSingle.Text = "Single"
        Me.lbl_SimbSingle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_SimbDGPS
        '
        Me.lbl_SimbDGPS.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_SimbDGPS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_SimbDGPS.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_SimbDGPS.Location = New System.Drawing.Point(5, 117)
        Me.lbl_SimbDGPS.Name = "lbl_SimbDGPS"
        Me.lbl_SimbDGPS.Size = New System.Drawing.Size(182, 18)
        Me.lbl_SimbDGPS.TabIndex = 260
        Me.lbl_SimbDGPS.Text = "Dgps"
        Me.lbl_SimbDGPS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'listSimbFixed
        '
        Me.listSimbFixed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.listSimbFixed.FormattingEnabled = True
        Me.listSimbFixed.Location = New System.Drawing.Point(192, 24)
        Me.listSimbFixed.Name = "listSimbFixed"
        Me.listSimbFixed.Size = New System.Drawing.Size(132, 21)
        Me.listSimbFixed.TabIndex = 259
        '
        'txtDimSimbolo
        '
        Me.txtDimSimbolo.Location = New System.Drawing.Point(192, 226)
        Me.txtDimSimbolo.Name = "txtDimSimbolo"
        Me.txtDimSimbolo.Size = New System.Drawing.Size(132, 20)
        Me.txtDimSimbolo.TabIndex = 252
        '
        'lblDimSimb
        '
        Me.lblDimSimb.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDimSimb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDimSimb.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDimSimb.Location = New System.Drawing.Point(5, 226)
        Me.lblDimSimb.Name = "lblDimSimb"
        Me.lblDimSimb.Size = New System.Drawing.Size(182, 18)
        Me.lblDimSimb.TabIndex = 251
        Me.lblDimSimb.Text = "Dimensione simbolo"
        Me.lblDimSimb.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'listSimbSbas
        '
        Me.listSimbSbas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.listSimbSbas.FormattingEnabled = True
        Me.listSimbSbas.Location = New System.Drawing.Point(193, 85)
        Me.listSimbSbas.Name = "listSimbSbas"
        Me.listSimbSbas.Size = New System.Drawing.Size(132, 21)
        Me.listSimbSbas.TabIndex = 236
        '
        'lblSimbSbas
        '
        Me.lblSimbSbas.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblSimbSbas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSimbSbas.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSimbSbas.Location = New System.Drawing.Point(5, 86)
        Me.lblSimbSbas.Name = "lblSimbSbas"
        Me.lblSimbSbas.Size = New System.Drawing.Size(182, 18)
        Me.lblSimbSbas.TabIndex = 235
        Me.lblSimbSbas.Text = "Sbas"
        Me.lblSimbSbas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'listSimbFloat
        '
        Me.listSimbFloat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.listSimbFloat.FormattingEnabled = True
        Me.listSimbFloat.Location = New System.Drawing.Point(192, 55)
        Me.listSimbFloat.Name = "listSimbFloat"
        Me.listSimbFloat.Size = New System.Drawing.Size(132, 21)
        Me.listSimbFloat.TabIndex = 234
        '
        'lbl_SimbFloat
        '
        Me.lbl_SimbFloat.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_SimbFloat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_SimbFloat.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_SimbFloat.Location = New System.Drawing.Point(5, 56)
        Me.lbl_SimbFloat.Name = "lbl_SimbFloat"
        Me.lbl_SimbFloat.Size = New System.Drawing.Size(182, 18)
        Me.lbl_SimbFloat.TabIndex = 233
        Me.lbl_SimbFloat.Text = "Float"
        Me.lbl_SimbFloat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_SimbFixed
        '
        Me.lbl_SimbFixed.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_SimbFixed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_SimbFixed.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_SimbFixed.Location = New System.Drawing.Point(5, 25)
        Me.lbl_SimbFixed.Name = "lbl_SimbFixed"
        Me.lbl_SimbFixed.Size = New System.Drawing.Size(182, 18)
        Me.lbl_SimbFixed.TabIndex = 226
        Me.lbl_SimbFixed.Text = "Fixed"
        Me.lbl_SimbFixed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSimboli
        '
        Me.lblSimboli.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblSimboli.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSimboli.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSimboli.Location = New System.Drawing.Point(5, 2)
        Me.lblSimboli.Name = "lblSimboli"
        Me.lblSimboli.Size = New System.Drawing.Size(320, 18)
        Me.lblSimboli.TabIndex = 225
        Me.lblSimboli.Text = "Simboli"
        Me.lblSimboli.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstLayerFixed
        '
        Me.lstLayerFixed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstLayerFixed.FormattingEnabled = True
        Me.lstLayerFixed.Location = New System.Drawing.Point(190, 24)
        Me.lstLayerFixed.Name = "lstLayerFixed"
        Me.lstLayerFixed.Size = New System.Drawing.Size(132, 21)
        Me.lstLayerFixed.TabIndex = 262
        '
        'lstLayerFloat
        '
        Me.lstLayerFloat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstLayerFloat.FormattingEnabled = True
        Me.lstLayerFloat.Location = New System.Drawing.Point(191, 56)
        Me.lstLayerFloat.Name = "lstLayerFloat"
        Me.lstLayerFloat.Size = New System.Drawing.Size(132, 21)
        Me.lstLayerFloat.TabIndex = 261
        '
        'lstLayerSbas
        '
        Me.lstLayerSbas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstLayerSbas.FormattingEnabled = True
        Me.lstLayerSbas.Location = New System.Drawing.Point(190, 89)
        Me.lstLayerSbas.Name = "lstLayerSbas"
        Me.lstLayerSbas.Size = New System.Drawing.Size(132, 21)
        Me.lstLayerSbas.TabIndex = 260
        '
        'btn_sel_colore_sbas
        '
        Me.btn_sel_colore_sbas.Location = New System.Drawing.Point(303, 87)
        Me.btn_sel_colore_sbas.Name = "btn_sel_colore_sbas"
        Me.btn_sel_colore_sbas.Size = New System.Drawing.Size(22, 22)
        Me.btn_sel_colore_sbas.TabIndex = 258
        Me.btn_sel_colore_sbas.Text = "..."
        Me.btn_sel_colore_sbas.UseVisualStyleBackColor = True
        '
        'lbl_colore_Sbas
        '
        Me.lbl_colore_Sbas.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_colore_Sbas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_colore_Sbas.Location = New System.Drawing.Point(192, 89)
        Me.lbl_colore_Sbas.Name = "lbl_colore_Sbas"
        Me.lbl_colore_Sbas.Size = New System.Drawing.Size(110, 18)
        Me.lbl_colore_Sbas.TabIndex = 257
        Me.lbl_colore_Sbas.Text = "- - -"
        Me.lbl_colore_Sbas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_sel_colore_float
        '
        Me.btn_sel_colore_float.Location = New System.Drawing.Point(303, 56)
        Me.btn_sel_colore_float.Name = "btn_sel_colore_float"
        Me.btn_sel_colore_float.Size = New System.Drawing.Size(22, 22)
        Me.btn_sel_colore_float.TabIndex = 256
        Me.btn_sel_colore_float.Text = "..."
        Me.btn_sel_colore_float.UseVisualStyleBackColor = True
        '
        'lbl_colore_float
        '
        Me.lbl_colore_float.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_colore_float.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_colore_float.Location = New System.Drawing.Point(192, 58)
        Me.lbl_colore_float.Name = "lbl_colore_float"
        Me.lbl_colore_float.Size = New System.Drawing.Size(110, 18)
        Me.lbl_colore_float.TabIndex = 255
        Me.lbl_colore_float.Text = "- - -"
        Me.lbl_colore_float.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_sel_colore_fixed
        '
        Me.btn_sel_colore_fixed.Location = New System.Drawing.Point(303, 23)
        Me.btn_sel_colore_fixed.Name = "btn_sel_colore_fixed"
        Me.btn_sel_colore_fixed.Size = New System.Drawing.Size(22, 22)
        Me.btn_sel_colore_fixed.TabIndex = 254
        Me.btn_sel_colore_fixed.Text = "..."
        Me.btn_sel_colore_fixed.UseVisualStyleBackColor = True
        '
        'lbl_colore_fixed
        '
        Me.lbl_colore_fixed.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_colore_fixed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_colore_fixed.Location = New System.Drawing.Point(192, 25)
        Me.lbl_colore_fixed.Name = "lbl_colore_fixed"
        Me.lbl_colore_fixed.Size = New System.Drawing.Size(110, 18)
        Me.lbl_colore_fixed.TabIndex = 253
        Me.lbl_colore_fixed.Text = "- - -"
        Me.lbl_colore_fixed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColoriSbas
        '
        Me.lblColoriSbas.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblColoriSbas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColoriSbas.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblColoriSbas.Location = New System.Drawing.Point(5, 89)
        Me.lblColoriSbas.Name = "lblColoriSbas"
        Me.lblColoriSbas.Size = New System.Drawing.Size(182, 18)
        Me.lblColoriSbas.TabIndex = 249
        Me.lblColoriSbas.Text = "Sbas"
        Me.lblColoriSbas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblColoriFloat
        '
        Me.lblColoriFloat.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblColoriFloat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColoriFloat.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblColoriFloat.Location = New System.Drawing.Point(5, 58)
        Me.lblColoriFloat.Name = "lblColoriFloat"
        Me.lblColoriFloat.Size = New System.Drawing.Size(182, 18)
        Me.lblColoriFloat.TabIndex = 247
        Me.lblColoriFloat.Text = "Float"
        Me.lblColoriFloat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblColoreFixed
        '
        Me.lblColoreFixed.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblColoreFixed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColoreFixed.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblColoreFixed.Location = New System.Drawing.Point(5, 25)
        Me.lblColoreFixed.Name = "lblColoreFixed"
        Me.lblColoreFixed.Size = New System.Drawing.Size(182, 18)
        Me.lblColoreFixed.TabIndex = 245
        Me.lblColoreFixed.Text = "Fixed"
        Me.lblColoreFixed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblColori
        '
        Me.lblColori.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblColori.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColori.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblColori.Location = New System.Drawing.Point(5, 2)
        Me.lblColori.Name = "lblColori"
        Me.lblColori.Size = New System.Drawing.Size(320, 18)
        Me.lblColori.TabIndex = 244
        Me.lblColori.Text = "Colori"
        Me.lblColori.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_LayerSbas
        '
        Me.lbl_LayerSbas.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_LayerSbas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_LayerSbas.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_LayerSbas.Location = New System.Drawing.Point(3, 90)
        Me.lbl_LayerSbas.Name = "lbl_LayerSbas"
        Me.lbl_LayerSbas.Size = New System.Drawing.Size(182, 18)
        Me.lbl_LayerSbas.TabIndex = 242
        Me.lbl_LayerSbas.Text = "Sbas"
        Me.lbl_LayerSbas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_LayerFloat
        '
        Me.lbl_LayerFloat.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_LayerFloat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_LayerFloat.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_LayerFloat.Location = New System.Drawing.Point(3, 58)
        Me.lbl_LayerFloat.Name = "lbl_LayerFloat"
        Me.lbl_LayerFloat.Size = New System.Drawing.Size(182, 18)
        Me.lbl_LayerFloat.TabIndex = 240
        Me.lbl_LayerFloat.Text = "Float"
        Me.lbl_LayerFloat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_LayerFixed
        '
        Me.lbl_LayerFixed.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_LayerFixed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_LayerFixed.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_LayerFixed.Location = New System.Drawing.Point(3, 25)
        Me.lbl_LayerFixed.Name = "lbl_LayerFixed"
        Me.lbl_LayerFixed.Size = New System.Drawing.Size(182, 18)
        Me.lbl_LayerFixed.TabIndex = 238
        Me.lbl_LayerFixed.Text = "Fixed"
        Me.lbl_LayerFixed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLayer
        '
        Me.lblLayer.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblLayer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLayer.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblLayer.Location = New System.Drawing.Point(3, 2)
        Me.lblLayer.Name = "lblLayer"
        Me.lblLayer.Size = New System.Drawing.Size(320, 18)
        Me.lblLayer.TabIndex = 237
        Me.lblLayer.Text = "Layer"
        Me.lblLayer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelLayer
        '
        Me.PanelLayer.Controls.Add(Me.lstLayerDgps)
        Me.PanelLayer.Controls.Add(Me.lstLayerSingle)
        Me.PanelLayer.Controls.Add(Me.lstLayerPPP)
        Me.PanelLayer.Controls.Add(Me.lbl_LayerDgps)
        Me.PanelLayer.Controls.Add(Me.lbl_LayerSingle)
        Me.PanelLayer.Controls.Add(Me.lbl_LayerPPP)
        Me.PanelLayer.Controls.Add(Me.lstLayerFixed)
        Me.PanelLayer.Controls.Add(Me.lstLayerFloat)
        Me.PanelLayer.Controls.Add(Me.lstLayerSbas)
        Me.PanelLayer.Controls.Add(Me.lblLayer)
        Me.PanelLayer.Controls.Add(Me.lbl_LayerFixed)
        Me.PanelLayer.Controls.Add(Me.lbl_LayerFloat)
        Me.PanelLayer.Controls.Add(Me.lbl_LayerSbas)
        Me.PanelLayer.Location = New System.Drawing.Point(4, 3)
        Me.PanelLayer.Name = "PanelLayer"
        Me.PanelLayer.Size = New System.Drawing.Size(333, 227)
        Me.PanelLayer.TabIndex = 232
        '
        'lstLayerDgps
        '
        Me.lstLayerDgps.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstLayerDgps.FormattingEnabled = True
        Me.lstLayerDgps.Location = New System.Drawing.Point(190, 125)
        Me.lstLayerDgps.Name = "lstLayerDgps"
        Me.lstLayerDgps.Size = New System.Drawing.Size(132, 21)
        Me.lstLayerDgps.TabIndex = 268
        '
        'lstLayerSingle
        '
        Me.lstLayerSingle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstLayerSingle.FormattingEnabled = True
        Me.lstLayerSingle.Location = New System.Drawing.Point(191, 160)
        Me.lstLayerSingle.Name = "lstLayerSingle"
        Me.lstLayerSingle.Size = New System.Drawing.Size(132, 21)
        Me.lstLayerSingle.TabIndex = 267
        '
        'lstLayerPPP
        '
        Me.lstLayerPPP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstLayerPPP.FormattingEnabled = True
        Me.lstLayerPPP.Location = New System.Drawing.Point(190, 194)
        Me.lstLayerPPP.Name = "lstLayerPPP"
        Me.lstLayerPPP.Size = New System.Drawing.Size(132, 21)
        Me.lstLayerPPP.TabIndex = 266
        '
        'lbl_LayerDgps
        '
        Me.lbl_LayerDgps.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_LayerDgps.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_LayerDgps.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_LayerDgps.Location = New System.Drawing.Point(3, 126)
        Me.lbl_LayerDgps.Name = "lbl_LayerDgps"
        Me.lbl_LayerDgps.Size = New System.Drawing.Size(182, 18)
        Me.lbl_LayerDgps.TabIndex = 263
        Me.lbl_LayerDgps.Text = "Dgps"
        Me.lbl_LayerDgps.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_LayerSingle
        '
        Me.lbl_LayerSingle.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_LayerSingle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_LayerSingle.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_LayerSingle.Location = New System.Drawing.Point(3, 162)
        Me.lbl_LayerSingle.Name = "lbl_LayerSingle"
        Me.lbl_LayerSingle.Size = New System.Drawing.Size(182, 18)
        Me.lbl_LayerSingle.TabIndex = 264
        Me.lbl_LayerSingle.Text = "Single"
        Me.lbl_LayerSingle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_LayerPPP
        '
        Me.lbl_LayerPPP.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_LayerPPP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_LayerPPP.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_LayerPPP.Location = New System.Drawing.Point(3, 195)
        Me.lbl_LayerPPP.Name = "lbl_LayerPPP"
        Me.lbl_LayerPPP.Size = New System.Drawing.Size(182, 18)
        Me.lbl_LayerPPP.TabIndex = 265
        Me.lbl_LayerPPP.Text = "ppp"
        Me.lbl_LayerPPP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PanelColori
        '
        Me.PanelColori.Controls.Add(Me.btn_sel_colore_PPP)
        Me.PanelColori.Controls.Add(Me.btn_set_colore_single)
        Me.PanelColori.Controls.Add(Me.btn_sel_colore_Dgps)
        Me.PanelColori.Controls.Add(Me.lblColoriDGPS)
        Me.PanelColori.Controls.Add(Me.lbl_colore_ppp)
        Me.PanelColori.Controls.Add(Me.lblColoriSingle)
        Me.PanelColori.Controls.Add(Me.lbl_colorippp)
        Me.PanelColori.Controls.Add(Me.lbl_colore_Single)
        Me.PanelColori.Controls.Add(Me.lbl_colore_dgps)
        Me.PanelColori.Controls.Add(Me.lblColori)
        Me.PanelColori.Controls.Add(Me.btn_sel_colore_sbas)
        Me.PanelColori.Controls.Add(Me.lblColoreFixed)
        Me.PanelColori.Controls.Add(Me.lbl_colore_Sbas)
        Me.PanelColori.Controls.Add(Me.lblColoriFloat)
        Me.PanelColori.Controls.Add(Me.btn_sel_colore_float)
        Me.PanelColori.Controls.Add(Me.lblColoriSbas)
        Me.PanelColori.Controls.Add(Me.lbl_colore_float)
        Me.PanelColori.Controls.Add(Me.lbl_colore_fixed)
        Me.PanelColori.Controls.Add(Me.btn_sel_colore_fixed)
        Me.PanelColori.Location = New System.Drawing.Point(4, 232)
        Me.PanelColori.Name = "PanelColori"
        Me.PanelColori.Size = New System.Drawing.Size(333, 227)
        Me.PanelColori.TabIndex = 233
        '
        'btn_sel_colore_PPP
        '
        Me.btn_sel_colore_PPP.Location = New System.Drawing.Point(303, 192)
        Me.btn_sel_colore_PPP.Name = "btn_sel_colore_PPP"
        Me.btn_sel_colore_PPP.Size = New System.Drawing.Size(22, 22)
        Me.btn_sel_colore_PPP.TabIndex = 267
        Me.btn_sel_colore_PPP.Text = "..."
        Me.btn_sel_colore_PPP.UseVisualStyleBackColor = True
        '
        'btn_set_colore_single
        '
        Me.btn_set_colore_single.Location = New System.Drawing.Point(303, 155)
        Me.btn_set_colore_single.Name = "btn_set_colore_single"
        Me.btn_set_colore_single.Size = New System.Drawing.Size(22, 22)
        Me.btn_set_colore_single.TabIndex = 266
        Me.btn_set_colore_single.Text = "..."
        Me.btn_set_colore_single.UseVisualStyleBackColor = True
        '
        'btn_sel_colore_Dgps
        '
        Me.btn_sel_colore_Dgps.Location = New System.Drawing.Point(303, 121)
        Me.btn_sel_colore_Dgps.Name = "btn_sel_colore_Dgps"
        Me.btn_sel_colore_Dgps.Size = New System.Drawing.Size(22, 22)
        Me.btn_sel_colore_Dgps.TabIndex = 265
        Me.btn_sel_colore_Dgps.Text = "..."
        Me.btn_sel_colore_Dgps.UseVisualStyleBackColor = True
        '
        'lblColoriDGPS
        '
        Me.lblColoriDGPS.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblColoriDGPS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColoriDGPS.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblColoriDGPS.Location = New System.Drawing.Point(5, 123)
        Me.lblColoriDGPS.Name = "lblColoriDGPS"
        Me.lblColoriDGPS.Size = New System.Drawing.Size(182, 18)
        Me.lblColoriDGPS.TabIndex = 259
        Me.lblColoriDGPS.Text = "Dgps"
        Me.lblColoriDGPS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_colore_ppp
        '
        Me.lbl_colore_ppp.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_colore_ppp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_colore_ppp.Location = New System.Drawing.Point(192, 194)
        Me.lbl_colore_ppp.Name = "lbl_colore_ppp"
        Me.lbl_colore_ppp.Size = New System.Drawing.Size(110, 18)
        Me.lbl_colore_ppp.TabIndex = 264
        Me.lbl_colore_ppp.Text = "- - -"
        Me.lbl_colore_ppp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColoriSingle
        '
        Me.lblColoriSingle.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblColoriSingle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColoriSingle.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblColoriSingle.Location = New System.Drawing.Point(5, 157)
        Me.lblColoriSingle.Name = "lblColoriSingle"
        Me.lblColoriSingle.Size = New System.Drawing.Size(182, 18)
        Me.lblColoriSingle.TabIndex = 260
        Me.lblColoriSingle.Text = "Single"
        Me.lblColoriSingle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_colorippp
        '
        Me.lbl_colorippp.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_colorippp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_colorippp.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_colorippp.Location = New System.Drawing.Point(5, 194)
        Me.lbl_colorippp.Name = "lbl_colorippp"
        Me.lbl_colorippp.Size = New System.Drawing.Size(182, 18)
        Me.lbl_colorippp.TabIndex = 261
        Me.lbl_colorippp.Text = "ppp"
        Me.lbl_colorippp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_colore_Single
        '
        Me.lbl_colore_Single.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_colore_Single.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_colore_Single.Location = New System.Drawing.Point(192, 157)
        Me.lbl_colore_Single.Name = "lbl_colore_Single"
        Me.lbl_colore_Single.Size = New System.Drawing.Size(110, 18)
        Me.lbl_colore_Single.TabIndex = 263
        Me.lbl_colore_Single.Text = "- - -"
        Me.lbl_colore_Single.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_colore_dgps
        '
        Me.lbl_colore_dgps.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_colore_dgps.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_colore_dgps.Location = New System.Drawing.Point(192, 123)
        Me.lbl_colore_dgps.Name = "lbl_colore_dgps"
        Me.lbl_colore_dgps.Size = New System.Drawing.Size(110, 18)
        Me.lbl_colore_dgps.TabIndex = 262
        Me.lbl_colore_dgps.Text = "- - -"
        Me.lbl_colore_dgps.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAvanti
        '
        Me.btnAvanti.Image = CType(resources.GetObject("btnAvanti.Image"), System.Drawing.Image)
        Me.btnAvanti.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAvanti.Location = New System.Drawing.Point(364, 424)
        Me.btnAvanti.Name = "btnAvanti"
        Me.btnAvanti.Size = New System.Drawing.Size(150, 40)
        Me.btnAvanti.TabIndex = 234
        Me.btnAvanti.Text = "&Conferma"
        Me.btnAvanti.UseVisualStyleBackColor = True
        '
        'ListBoxLayer
        '
        Me.ListBoxLayer.FormattingEnabled = True
        Me.ListBoxLayer.Location = New System.Drawing.Point(622, 362)
        Me.ListBoxLayer.Name = "ListBoxLayer"
        Me.ListBoxLayer.Size = New System.Drawing.Size(70, 17)
        Me.ListBoxLayer.TabIndex = 236
        '
        'ckb_prevalenza
        '
        Me.ckb_prevalenza.AutoSize = True
        Me.ckb_prevalenza.Location = New System.Drawing.Point(366, 391)
        Me.ckb_prevalenza.Name = "ckb_prevalenza"
        Me.ckb_prevalenza.Size = New System.Drawing.Size(242, 17)
        Me.ckb_prevalenza.TabIndex = 237
        Me.ckb_prevalenza.Text = "Prevalenza di caratteristiche definite in campo"
        Me.ckb_prevalenza.UseVisualStyleBackColor = True
        '
        'ButtonConfermaSenzaModif
        '
        Me.ButtonConfermaSenzaModif.Image = CType(resources.GetObject("ButtonConfermaSenzaModif.Image"), System.Drawing.Image)
        Me.ButtonConfermaSenzaModif.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonConfermaSenzaModif.Location = New System.Drawing.Point(538, 424)
        Me.ButtonConfermaSenzaModif.Name = "ButtonConfermaSenzaModif"
        Me.ButtonConfermaSenzaModif.Size = New System.Drawing.Size(150, 40)
        Me.ButtonConfermaSenzaModif.TabIndex = 238
        Me.ButtonConfermaSenzaModif.Text = "&Conferma senza modifiche"
        Me.ButtonConfermaSenzaModif.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ButtonConfermaSenzaModif.UseVisualStyleBackColor = True
        '
        'frm_caratteristichePuntiGPS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(708, 491)
        Me.ControlBox = False
        Me.Controls.Add(Me.ButtonConfermaSenzaModif)
        Me.Controls.Add(Me.ckb_prevalenza)
        Me.Controls.Add(Me.ListBoxLayer)
        Me.Controls.Add(Me.btnAvanti)
        Me.Controls.Add(Me.PanelColori)
        Me.Controls.Add(Me.PanelLayer)
        Me.Controls.Add(Me.PanelSimboli)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_caratteristichePuntiGPS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Caratteristiche puntiGPS (default)"
        Me.PanelSimboli.ResumeLayout(False)
        Me.PanelSimboli.PerformLayout()
        Me.PanelLayer.ResumeLayout(False)
        Me.PanelColori.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelSimboli As System.Windows.Forms.Panel
    Friend WithEvents listSimbFixed As System.Windows.Forms.ComboBox
    Friend WithEvents txtDimSimbolo As System.Windows.Forms.TextBox
    Friend WithEvents lblDimSimb As System.Windows.Forms.Label
    Friend WithEvents listSimbSbas As System.Windows.Forms.ComboBox
    Friend WithEvents lblSimbSbas As System.Windows.Forms.Label
    Friend WithEvents listSimbFloat As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_SimbFloat As System.Windows.Forms.Label
    Friend WithEvents lbl_SimbFixed As System.Windows.Forms.Label
    Friend WithEvents lblSimboli As System.Windows.Forms.Label
    Friend WithEvents lstLayerFixed As System.Windows.Forms.ComboBox
    Friend WithEvents lstLayerFloat As System.Windows.Forms.ComboBox
    Friend WithEvents lstLayerSbas As System.Windows.Forms.ComboBox
    Friend WithEvents btn_sel_colore_sbas As System.Windows.Forms.Button
    Friend WithEvents lbl_colore_Sbas As System.Windows.Forms.Label
    Friend WithEvents btn_sel_colore_float As System.Windows.Forms.Button
    Friend WithEvents lbl_colore_float As System.Windows.Forms.Label
    Friend WithEvents btn_sel_colore_fixed As System.Windows.Forms.Button
    Friend WithEvents lbl_colore_fixed As System.Windows.Forms.Label
    Friend WithEvents lblColoriSbas As System.Windows.Forms.Label
    Friend WithEvents lblColoriFloat As System.Windows.Forms.Label
    Friend WithEvents lblColoreFixed As System.Windows.Forms.Label
    Friend WithEvents lblColori As System.Windows.Forms.Label
    Friend WithEvents lbl_LayerSbas As System.Windows.Forms.Label
    Friend WithEvents lbl_LayerFixed As System.Windows.Forms.Label
    Friend WithEvents lblLayer As System.Windows.Forms.Label
    Friend WithEvents PanelLayer As System.Windows.Forms.Panel
    Friend WithEvents PanelColori As System.Windows.Forms.Panel
    Friend WithEvents listSimbDgps As System.Windows.Forms.ComboBox
    Friend WithEvents listSimbPPP As System.Windows.Forms.ComboBox
    Friend WithEvents lblSimbPPP As System.Windows.Forms.Label
    Friend WithEvents listSimbSingle As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_SimbSingle As System.Windows.Forms.Label
    Friend WithEvents lbl_SimbDGPS As System.Windows.Forms.Label
    Friend WithEvents btn_sel_font As System.Windows.Forms.Button
    Friend WithEvents btn_sel_colore_txt As System.Windows.Forms.Button
    Friend WithEvents lbl_font As System.Windows.Forms.Label
    Friend WithEvents lbl_colore_txt As System.Windows.Forms.Label
    Friend WithEvents lblColoreFonte As System.Windows.Forms.Label
    Friend WithEvents lblDimTesti As System.Windows.Forms.Label
    Friend WithEvents lblFonteTesti As System.Windows.Forms.Label
    Friend WithEvents txtDimFont As System.Windows.Forms.TextBox
    Friend WithEvents lstLayerDgps As System.Windows.Forms.ComboBox
    Friend WithEvents lstLayerSingle As System.Windows.Forms.ComboBox
    Friend WithEvents lstLayerPPP As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_LayerDgps As System.Windows.Forms.Label
    Private WithEvents lbl_LayerSingle As System.Windows.Forms.Label
    Friend WithEvents lbl_LayerPPP As System.Windows.Forms.Label
    Private WithEvents lbl_LayerFloat As System.Windows.Forms.Label
    Friend WithEvents btn_sel_colore_PPP As System.Windows.Forms.Button
    Friend WithEvents btn_set_colore_single As System.Windows.Forms.Button
    Friend WithEvents btn_sel_colore_Dgps As System.Windows.Forms.Button
    Friend WithEvents lblColoriDGPS As System.Windows.Forms.Label
    Friend WithEvents lbl_colore_ppp As System.Windows.Forms.Label
    Friend WithEvents lblColoriSingle As System.Windows.Forms.Label
    Friend WithEvents lbl_colorippp As System.Windows.Forms.Label
    Friend WithEvents lbl_colore_Single As System.Windows.Forms.Label
    Friend WithEvents lbl_colore_dgps As System.Windows.Forms.Label
    Friend WithEvents btnAvanti As System.Windows.Forms.Button
    Public WithEvents ListBoxLayer As System.Windows.Forms.ListBox
    Friend WithEvents ckb_prevalenza As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonConfermaSenzaModif As System.Windows.Forms.Button
End Class
