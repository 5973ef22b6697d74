<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ParametriLibretto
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ParametriLibretto))
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.btnAvanti = New System.Windows.Forms.Button()
        Me.lblTollQuota = New System.Windows.Forms.Label()
        Me.lblTollCoordinate = New System.Windows.Forms.Label()
        Me.TextBoxTollQuota = New System.Windows.Forms.TextBox()
        Me.TextBoxTollCoordinate = New System.Windows.Forms.TextBox()
        Me.lblTollDT = New System.Windows.Forms.Label()
        Me.lblTollLV = New System.Windows.Forms.Label()
        Me.lblTollLO = New System.Windows.Forms.Label()
        Me.TextBoxTolleranzaDT = New System.Windows.Forms.TextBox()
        Me.TextBoxTolleranzaLV = New System.Windows.Forms.TextBox()
        Me.TextBoxTolleranzaLO = New System.Windows.Forms.TextBox()
        Me.PanelAdvanced = New System.Windows.Forms.Panel()
        Me.ListDecSecondi = New System.Windows.Forms.ComboBox()
        Me.lblDecSecondi = New System.Windows.Forms.Label()
        Me.listRappresentazioneAngolare = New System.Windows.Forms.ComboBox()
        Me.lblRappresentazioneAngolare = New System.Windows.Forms.Label()
        Me.ListDecQuota = New System.Windows.Forms.ComboBox()
        Me.lblDecQuota = New System.Windows.Forms.Label()
        Me.ListDecCoord = New System.Windows.Forms.ComboBox()
        Me.lblDecCoord = New System.Windows.Forms.Label()
        Me.ListDecTP = New System.Windows.Forms.ComboBox()
        Me.lblDecTP = New System.Windows.Forms.Label()
        Me.ListDecECC = New System.Windows.Forms.ComboBox()
        Me.lblDecECC = New System.Windows.Forms.Label()
        Me.ListDecHP = New System.Windows.Forms.ComboBox()
        Me.lblDecHP = New System.Windows.Forms.Label()
        Me.ListDecDT = New System.Windows.Forms.ComboBox()
        Me.lblDecDT = New System.Windows.Forms.Label()
        Me.ListDecLV = New System.Windows.Forms.ComboBox()
        Me.lblDecLV = New System.Windows.Forms.Label()
        Me.ListDecLO = New System.Windows.Forms.ComboBox()
        Me.lblDecLO = New System.Windows.Forms.Label()
        Me.PanelRifrazione = New System.Windows.Forms.Panel()
        Me.lblCoefRifAtm = New System.Windows.Forms.Label()
        Me.CheckBoxTemperaturaPressione = New System.Windows.Forms.CheckBox()
        Me.TextBoxRifrazione = New System.Windows.Forms.TextBox()
        Me.CheckBoxRifrazione = New System.Windows.Forms.CheckBox()
        Me.PanelSfericità = New System.Windows.Forms.Panel()
        Me.lblSferaLocale = New System.Windows.Forms.Label()
        Me.lblLatitudine = New System.Windows.Forms.Label()
        Me.lblEllissoide = New System.Windows.Forms.Label()
        Me.RadioButtonLivelloMare = New System.Windows.Forms.RadioButton()
        Me.TextBoxQuotaMedia = New System.Windows.Forms.TextBox()
        Me.RadioButtonQuotaMedia = New System.Windows.Forms.RadioButton()
        Me.TextBoxSferaLocale = New System.Windows.Forms.TextBox()
        Me.ComboBoxEllissoidi = New System.Windows.Forms.ComboBox()
        Me.CheckBoxSfericitàDislivelli = New System.Windows.Forms.CheckBox()
        Me.TextBoxLatitudine = New System.Windows.Forms.TextBox()
        Me.CheckBoxSfericitàDistanze = New System.Windows.Forms.CheckBox()
        Me.PanelGenerale = New System.Windows.Forms.Panel()
        Me.lbl_istruz = New System.Windows.Forms.Label()
        Me.PanelAdvanced.SuspendLayout()
        Me.PanelRifrazione.SuspendLayout()
        Me.PanelSfericità.SuspendLayout()
        Me.PanelGenerale.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAnnulla
        '
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(513, 373)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(150, 40)
        Me.btnAnnulla.TabIndex = 218
        Me.btnAnnulla.Text = "A&nnulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'btnAvanti
        '
        Me.btnAvanti.Image = CType(resources.GetObject("btnAvanti.Image"), System.Drawing.Image)
        Me.btnAvanti.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAvanti.Location = New System.Drawing.Point(341, 373)
        Me.btnAvanti.Name = "btnAvanti"
        Me.btnAvanti.Size = New System.Drawing.Size(150, 40)
        Me.btnAvanti.TabIndex = 217
        Me.btnAvanti.Text = "&Modifica"
        Me.btnAvanti.UseVisualStyleBackColor = True
        '
        'lblTollQuota
        '
        Me.lblTollQuota.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblTollQuota.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTollQuota.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblTollQuota.Location = New System.Drawing.Point(3, 96)
        Me.lblTollQuota.Name = "lblTollQuota"
        Me.lblTollQuota.Size = New System.Drawing.Size(182, 18)
        Me.lblTollQuota.TabIndex = 238
        Me.lblTollQuota.Text = "Tolleranza Quota"
        Me.lblTollQuota.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTollCoordinate
        '
        Me.lblTollCoordinate.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblTollCoordinate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTollCoordinate.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblTollCoordinate.Location = New System.Drawing.Point(3, 74)
        Me.lblTollCoordinate.Name = "lblTollCoordinate"
        Me.lblTollCoordinate.Size = New System.Drawing.Size(182, 18)
        Me.lblTollCoordinate.TabIndex = 236
        Me.lblTollCoordinate.Text = "Tolleranza Coordinate"
        Me.lblTollCoordinate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxTollQuota
        '
        Me.TextBoxTollQuota.Location = New System.Drawing.Point(188, 96)
        Me.TextBoxTollQuota.Name = "TextBoxTollQuota"
        Me.TextBoxTollQuota.Size = New System.Drawing.Size(132, 20)
        Me.TextBoxTollQuota.TabIndex = 235
        '
        'TextBoxTollCoordinate
        '
        Me.TextBoxTollCoordinate.Location = New System.Drawing.Point(188, 74)
        Me.TextBoxTollCoordinate.Name = "TextBoxTollCoordinate"
        Me.TextBoxTollCoordinate.Size = New System.Drawing.Size(132, 20)
        Me.TextBoxTollCoordinate.TabIndex = 233
        '
        'lblTollDT
        '
        Me.lblTollDT.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblTollDT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTollDT.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblTollDT.Location = New System.Drawing.Point(3, 47)
        Me.lblTollDT.Name = "lblTollDT"
        Me.lblTollDT.Size = New System.Drawing.Size(182, 18)
        Me.lblTollDT.TabIndex = 232
        Me.lblTollDT.Text = "Tolleranza distanze"
        Me.lblTollDT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTollLV
        '
        Me.lblTollLV.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblTollLV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTollLV.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblTollLV.Location = New System.Drawing.Point(3, 26)
        Me.lblTollLV.Name = "lblTollLV"
        Me.lblTollLV.Size = New System.Drawing.Size(182, 18)
        Me.lblTollLV.TabIndex = 231
        Me.lblTollLV.Text = "Tolleranza letture verticali"
        Me.lblTollLV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTollLO
        '
        Me.lblTollLO.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblTollLO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTollLO.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblTollLO.Location = New System.Drawing.Point(3, 4)
        Me.lblTollLO.Name = "lblTollLO"
        Me.lblTollLO.Size = New System.Drawing.Size(182, 18)
        Me.lblTollLO.TabIndex = 230
        Me.lblTollLO.Text = "Tolleranza letture orizzontali"
        Me.lblTollLO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxTolleranzaDT
        '
        Me.TextBoxTolleranzaDT.Location = New System.Drawing.Point(188, 47)
        Me.TextBoxTolleranzaDT.Name = "TextBoxTolleranzaDT"
        Me.TextBoxTolleranzaDT.Size = New System.Drawing.Size(132, 20)
        Me.TextBoxTolleranzaDT.TabIndex = 20
        '
        'TextBoxTolleranzaLV
        '
        Me.TextBoxTolleranzaLV.Location = New System.Drawing.Point(188, 26)
        Me.TextBoxTolleranzaLV.Name = "TextBoxTolleranzaLV"
        Me.TextBoxTolleranzaLV.Size = New System.Drawing.Size(132, 20)
        Me.TextBoxTolleranzaLV.TabIndex = 18
        '
        'TextBoxTolleranzaLO
        '
        Me.TextBoxTolleranzaLO.Location = New System.Drawing.Point(188, 4)
        Me.TextBoxTolleranzaLO.Name = "TextBoxTolleranzaLO"
        Me.TextBoxTolleranzaLO.Size = New System.Drawing.Size(132, 20)
        Me.TextBoxTolleranzaLO.TabIndex = 16
        '
        'PanelAdvanced
        '
        Me.PanelAdvanced.Controls.Add(Me.ListDecSecondi)
        Me.PanelAdvanced.Controls.Add(Me.lblDecSecondi)
        Me.PanelAdvanced.Controls.Add(Me.listRappresentazioneAngolare)
        Me.PanelAdvanced.Controls.Add(Me.lblRappresentazioneAngolare)
        Me.PanelAdvanced.Controls.Add(Me.ListDecQuota)
        Me.PanelAdvanced.Controls.Add(Me.lblDecQuota)
        Me.PanelAdvanced.Controls.Add(Me.ListDecCoord)
        Me.PanelAdvanced.Controls.Add(Me.lblDecCoord)
        Me.PanelAdvanced.Controls.Add(Me.ListDecTP)
        Me.PanelAdvanced.Controls.Add(Me.lblDecTP)
        Me.PanelAdvanced.Controls.Add(Me.ListDecECC)
        Me.PanelAdvanced.Controls.Add(Me.lblDecECC)
        Me.PanelAdvanced.Controls.Add(Me.ListDecHP)
        Me.PanelAdvanced.Controls.Add(Me.lblDecHP)
        Me.PanelAdvanced.Controls.Add(Me.ListDecDT)
        Me.PanelAdvanced.Controls.Add(Me.lblDecDT)
        Me.PanelAdvanced.Controls.Add(Me.ListDecLV)
        Me.PanelAdvanced.Controls.Add(Me.lblDecLV)
        Me.PanelAdvanced.Controls.Add(Me.ListDecLO)
        Me.PanelAdvanced.Controls.Add(Me.lblDecLO)
        Me.PanelAdvanced.Location = New System.Drawing.Point(5, 37)
        Me.PanelAdvanced.Name = "PanelAdvanced"
        Me.PanelAdvanced.Size = New System.Drawing.Size(325, 258)
        Me.PanelAdvanced.TabIndex = 228
        '
        'ListDecSecondi
        '
        Me.ListDecSecondi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListDecSecondi.FormattingEnabled = True
        Me.ListDecSecondi.Location = New System.Drawing.Point(188, 231)
        Me.ListDecSecondi.Name = "ListDecSecondi"
        Me.ListDecSecondi.Size = New System.Drawing.Size(132, 21)
        Me.ListDecSecondi.TabIndex = 274
        '
        'lblDecSecondi
        '
        Me.lblDecSecondi.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDecSecondi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDecSecondi.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDecSecondi.Location = New System.Drawing.Point(3, 231)
        Me.lblDecSecondi.Name = "lblDecSecondi"
        Me.lblDecSecondi.Size = New System.Drawing.Size(182, 18)
        Me.lblDecSecondi.TabIndex = 275
        Me.lblDecSecondi.Text = "Decimali secondi sessagesimali"
        Me.lblDecSecondi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'listRappresentazioneAngolare
        '
        Me.listRappresentazioneAngolare.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.listRappresentazioneAngolare.FormattingEnabled = True
        Me.listRappresentazioneAngolare.Location = New System.Drawing.Point(188, 5)
        Me.listRappresentazioneAngolare.Name = "listRappresentazioneAngolare"
        Me.listRappresentazioneAngolare.Size = New System.Drawing.Size(132, 21)
        Me.listRappresentazioneAngolare.TabIndex = 273
        '
        'lblRappresentazioneAngolare
        '
        Me.lblRappresentazioneAngolare.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblRappresentazioneAngolare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRappresentazioneAngolare.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblRappresentazioneAngolare.Location = New System.Drawing.Point(3, 5)
        Me.lblRappresentazioneAngolare.Name = "lblRappresentazioneAngolare"
        Me.lblRappresentazioneAngolare.Size = New System.Drawing.Size(182, 18)
        Me.lblRappresentazioneAngolare.TabIndex = 272
        Me.lblRappresentazioneAngolare.Text = "Rappresentazione angolare"
        Me.lblRappresentazioneAngolare.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListDecQuota
        '
        Me.ListDecQuota.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListDecQuota.FormattingEnabled = True
        Me.ListDecQuota.Location = New System.Drawing.Point(188, 206)
        Me.ListDecQuota.Name = "ListDecQuota"
        Me.ListDecQuota.Size = New System.Drawing.Size(132, 21)
        Me.ListDecQuota.TabIndex = 270
        '
        'lblDecQuota
        '
        Me.lblDecQuota.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDecQuota.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDecQuota.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDecQuota.Location = New System.Drawing.Point(3, 206)
        Me.lblDecQuota.Name = "lblDecQuota"
        Me.lblDecQuota.Size = New System.Drawing.Size(182, 18)
        Me.lblDecQuota.TabIndex = 271
        Me.lblDecQuota.Text = "Decimali Quota"
        Me.lblDecQuota.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListDecCoord
        '
        Me.ListDecCoord.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListDecCoord.FormattingEnabled = True
        Me.ListDecCoord.Location = New System.Drawing.Point(188, 181)
        Me.ListDecCoord.Name = "ListDecCoord"
        Me.ListDecCoord.Size = New System.Drawing.Size(132, 21)
        Me.ListDecCoord.TabIndex = 268
        '
        'lblDecCoord
        '
        Me.lblDecCoord.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDecCoord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDecCoord.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDecCoord.Location = New System.Drawing.Point(3, 181)
        Me.lblDecCoord.Name = "lblDecCoord"
        Me.lblDecCoord.Size = New System.Drawing.Size(182, 18)
        Me.lblDecCoord.TabIndex = 269
        Me.lblDecCoord.Text = "Decimali Coordinate"
        Me.lblDecCoord.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListDecTP
        '
        Me.ListDecTP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListDecTP.FormattingEnabled = True
        Me.ListDecTP.Location = New System.Drawing.Point(188, 156)
        Me.ListDecTP.Name = "ListDecTP"
        Me.ListDecTP.Size = New System.Drawing.Size(132, 21)
        Me.ListDecTP.TabIndex = 266
        '
        'lblDecTP
        '
        Me.lblDecTP.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDecTP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDecTP.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDecTP.Location = New System.Drawing.Point(3, 156)
        Me.lblDecTP.Name = "lblDecTP"
        Me.lblDecTP.Size = New System.Drawing.Size(182, 18)
        Me.lblDecTP.TabIndex = 267
        Me.lblDecTP.Text = "Decimali Temperatura/Pressione"
        Me.lblDecTP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListDecECC
        '
        Me.ListDecECC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListDecECC.FormattingEnabled = True
        Me.ListDecECC.Location = New System.Drawing.Point(188, 131)
        Me.ListDecECC.Name = "ListDecECC"
        Me.ListDecECC.Size = New System.Drawing.Size(132, 21)
        Me.ListDecECC.TabIndex = 264
        '
        'lblDecECC
        '
        Me.lblDecECC.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDecECC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDecECC.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDecECC.Location = New System.Drawing.Point(3, 131)
        Me.lblDecECC.Name = "lblDecECC"
        Me.lblDecECC.Size = New System.Drawing.Size(182, 18)
        Me.lblDecECC.TabIndex = 265
        Me.lblDecECC.Text = "Decimali Eccentricità"
        Me.lblDecECC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListDecHP
        '
        Me.ListDecHP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListDecHP.FormattingEnabled = True
        Me.ListDecHP.Location = New System.Drawing.Point(188, 106)
        Me.ListDecHP.Name = "ListDecHP"
        Me.ListDecHP.Size = New System.Drawing.Size(132, 21)
        Me.ListDecHP.TabIndex = 262
        '
        'lblDecHP
        '
        Me.lblDecHP.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDecHP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDecHP.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDecHP.Location = New System.Drawing.Point(3, 106)
        Me.lblDecHP.Name = "lblDecHP"
        Me.lblDecHP.Size = New System.Drawing.Size(182, 18)
        Me.lblDecHP.TabIndex = 263
        Me.lblDecHP.Text = "Decimali H.strum/H.Prisma"
        Me.lblDecHP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListDecDT
        '
        Me.ListDecDT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListDecDT.FormattingEnabled = True
        Me.ListDecDT.Location = New System.Drawing.Point(188, 80)
        Me.ListDecDT.Name = "ListDecDT"
        Me.ListDecDT.Size = New System.Drawing.Size(132, 21)
        Me.ListDecDT.TabIndex = 260
        '
        'lblDecDT
        '
        Me.lblDecDT.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDecDT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDecDT.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDecDT.Location = New System.Drawing.Point(3, 80)
        Me.lblDecDT.Name = "lblDecDT"
        Me.lblDecDT.Size = New System.Drawing.Size(182, 18)
        Me.lblDecDT.TabIndex = 261
        Me.lblDecDT.Text = "Decimali Distanze/Dislivelli"
        Me.lblDecDT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListDecLV
        '
        Me.ListDecLV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListDecLV.FormattingEnabled = True
        Me.ListDecLV.Location = New System.Drawing.Point(188, 55)
        Me.ListDecLV.Name = "ListDecLV"
        Me.ListDecLV.Size = New System.Drawing.Size(132, 21)
        Me.ListDecLV.TabIndex = 258
        '
        'lblDecLV
        '
        Me.lblDecLV.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDecLV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDecLV.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDecLV.Location = New System.Drawing.Point(3, 55)
        Me.lblDecLV.Name = "lblDecLV"
        Me.lblDecLV.Size = New System.Drawing.Size(182, 18)
        Me.lblDecLV.TabIndex = 259
        Me.lblDecLV.Text = "Decimali letture verticali"
        Me.lblDecLV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListDecLO
        '
        Me.ListDecLO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListDecLO.FormattingEnabled = True
        Me.ListDecLO.Location = New System.Drawing.Point(188, 30)
        Me.ListDecLO.Name = "ListDecLO"
        Me.ListDecLO.Size = New System.Drawing.Size(132, 21)
        Me.ListDecLO.TabIndex = 256
        '
        'lblDecLO
        '
        Me.lblDecLO.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDecLO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDecLO.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDecLO.Location = New System.Drawing.Point(3, 31)
        Me.lblDecLO.Name = "lblDecLO"
        Me.lblDecLO.Size = New System.Drawing.Size(182, 18)
        Me.lblDecLO.TabIndex = 257
        Me.lblDecLO.Text = "Decimali letture orizzontali"
        Me.lblDecLO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PanelRifrazione
        '
        Me.PanelRifrazione.Controls.Add(Me.lblCoefRifAtm)
        Me.PanelRifrazione.Controls.Add(Me.CheckBoxTemperaturaPressione)
        Me.PanelRifrazione.Controls.Add(Me.TextBoxRifrazione)
        Me.PanelRifrazione.Controls.Add(Me.CheckBoxRifrazione)
        Me.PanelRifrazione.Location = New System.Drawing.Point(340, 37)
        Me.PanelRifrazione.Name = "PanelRifrazione"
        Me.PanelRifrazione.Size = New System.Drawing.Size(323, 75)
        Me.PanelRifrazione.TabIndex = 227
        '
        'lblCoefRifAtm
        '
        Me.lblCoefRifAtm.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblCoefRifAtm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCoefRifAtm.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblCoefRifAtm.Location = New System.Drawing.Point(14, 30)
        Me.lblCoefRifAtm.Name = "lblCoefRifAtm"
        Me.lblCoefRifAtm.Size = New System.Drawing.Size(182, 18)
        Me.lblCoefRifAtm.TabIndex = 228
        Me.lblCoefRifAtm.Text = "Coefficiente rifrazione atmosferica"
        Me.lblCoefRifAtm.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckBoxTemperaturaPressione
        '
        Me.CheckBoxTemperaturaPressione.AutoSize = True
        Me.CheckBoxTemperaturaPressione.Location = New System.Drawing.Point(14, 56)
        Me.CheckBoxTemperaturaPressione.Name = "CheckBoxTemperaturaPressione"
        Me.CheckBoxTemperaturaPressione.Size = New System.Drawing.Size(189, 17)
        Me.CheckBoxTemperaturaPressione.TabIndex = 3
        Me.CheckBoxTemperaturaPressione.Text = "Considera temperatura e pressione"
        Me.CheckBoxTemperaturaPressione.UseVisualStyleBackColor = True
        '
        'TextBoxRifrazione
        '
        Me.TextBoxRifrazione.Location = New System.Drawing.Point(198, 30)
        Me.TextBoxRifrazione.Name = "TextBoxRifrazione"
        Me.TextBoxRifrazione.Size = New System.Drawing.Size(71, 20)
        Me.TextBoxRifrazione.TabIndex = 2
        '
        'CheckBoxRifrazione
        '
        Me.CheckBoxRifrazione.AutoSize = True
        Me.CheckBoxRifrazione.Location = New System.Drawing.Point(14, 8)
        Me.CheckBoxRifrazione.Name = "CheckBoxRifrazione"
        Me.CheckBoxRifrazione.Size = New System.Drawing.Size(175, 17)
        Me.CheckBoxRifrazione.TabIndex = 0
        Me.CheckBoxRifrazione.Text = "Considera rifrazione atmosferica"
        Me.CheckBoxRifrazione.UseVisualStyleBackColor = True
        '
        'PanelSfericità
        '
        Me.PanelSfericità.Controls.Add(Me.lblSferaLocale)
        Me.PanelSfericità.Controls.Add(Me.lblLatitudine)
        Me.PanelSfericità.Controls.Add(Me.lblEllissoide)
        Me.PanelSfericità.Controls.Add(Me.RadioButtonLivelloMare)
        Me.PanelSfericità.Controls.Add(Me.TextBoxQuotaMedia)
        Me.PanelSfericità.Controls.Add(Me.RadioButtonQuotaMedia)
        Me.PanelSfericità.Controls.Add(Me.TextBoxSferaLocale)
        Me.PanelSfericità.Controls.Add(Me.ComboBoxEllissoidi)
        Me.PanelSfericità.Controls.Add(Me.CheckBoxSfericitàDislivelli)
        Me.PanelSfericità.Controls.Add(Me.TextBoxLatitudine)
        Me.PanelSfericità.Controls.Add(Me.CheckBoxSfericitàDistanze)
        Me.PanelSfericità.Location = New System.Drawing.Point(340, 117)
        Me.PanelSfericità.Name = "PanelSfericità"
        Me.PanelSfericità.Size = New System.Drawing.Size(323, 167)
        Me.PanelSfericità.TabIndex = 228
        '
        'lblSferaLocale
        '
        Me.lblSferaLocale.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblSferaLocale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSferaLocale.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSferaLocale.Location = New System.Drawing.Point(13, 141)
        Me.lblSferaLocale.Name = "lblSferaLocale"
        Me.lblSferaLocale.Size = New System.Drawing.Size(182, 18)
        Me.lblSferaLocale.TabIndex = 230
        Me.lblSferaLocale.Text = "Sfera locale"
        Me.lblSferaLocale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLatitudine
        '
        Me.lblLatitudine.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblLatitudine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLatitudine.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblLatitudine.Location = New System.Drawing.Point(13, 119)
        Me.lblLatitudine.Name = "lblLatitudine"
        Me.lblLatitudine.Size = New System.Drawing.Size(182, 18)
        Me.lblLatitudine.TabIndex = 229
        Me.lblLatitudine.Text = "Latitudine approssimata"
        Me.lblLatitudine.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEllissoide
        '
        Me.lblEllissoide.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblEllissoide.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEllissoide.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblEllissoide.Location = New System.Drawing.Point(13, 98)
        Me.lblEllissoide.Name = "lblEllissoide"
        Me.lblEllissoide.Size = New System.Drawing.Size(133, 18)
        Me.lblEllissoide.TabIndex = 229
        Me.lblEllissoide.Text = "Ellissoide"
        Me.lblEllissoide.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RadioButtonLivelloMare
        '
        Me.RadioButtonLivelloMare.AutoSize = True
        Me.RadioButtonLivelloMare.Location = New System.Drawing.Point(13, 52)
        Me.RadioButtonLivelloMare.Name = "RadioButtonLivelloMare"
        Me.RadioButtonLivelloMare.Size = New System.Drawing.Size(183, 17)
        Me.RadioButtonLivelloMare.TabIndex = 10
        Me.RadioButtonLivelloMare.TabStop = True
        Me.RadioButtonLivelloMare.Text = "Calcolo distanze a livello del mare"
        Me.RadioButtonLivelloMare.UseVisualStyleBackColor = True
        '
        'TextBoxQuotaMedia
        '
        Me.TextBoxQuotaMedia.Location = New System.Drawing.Point(206, 30)
        Me.TextBoxQuotaMedia.Name = "TextBoxQuotaMedia"
        Me.TextBoxQuotaMedia.Size = New System.Drawing.Size(108, 20)
        Me.TextBoxQuotaMedia.TabIndex = 9
        '
        'RadioButtonQuotaMedia
        '
        Me.RadioButtonQuotaMedia.AutoSize = True
        Me.RadioButtonQuotaMedia.Location = New System.Drawing.Point(13, 30)
        Me.RadioButtonQuotaMedia.Name = "RadioButtonQuotaMedia"
        Me.RadioButtonQuotaMedia.Size = New System.Drawing.Size(189, 17)
        Me.RadioButtonQuotaMedia.TabIndex = 8
        Me.RadioButtonQuotaMedia.TabStop = True
        Me.RadioButtonQuotaMedia.Text = "Calcolo distanze a quota media (m)"
        Me.RadioButtonQuotaMedia.UseVisualStyleBackColor = True
        '
        'TextBoxSferaLocale
        '
        Me.TextBoxSferaLocale.Location = New System.Drawing.Point(198, 141)
        Me.TextBoxSferaLocale.Name = "TextBoxSferaLocale"
        Me.TextBoxSferaLocale.ReadOnly = True
        Me.TextBoxSferaLocale.Size = New System.Drawing.Size(116, 20)
        Me.TextBoxSferaLocale.TabIndex = 7
        '
        'ComboBoxEllissoidi
        '
        Me.ComboBoxEllissoidi.FormattingEnabled = True
        Me.ComboBoxEllissoidi.Location = New System.Drawing.Point(150, 96)
        Me.ComboBoxEllissoidi.Name = "ComboBoxEllissoidi"
        Me.ComboBoxEllissoidi.Size = New System.Drawing.Size(164, 21)
        Me.ComboBoxEllissoidi.TabIndex = 4
        '
        'CheckBoxSfericitàDislivelli
        '
        Me.CheckBoxSfericitàDislivelli.AutoSize = True
        Me.CheckBoxSfericitàDislivelli.Location = New System.Drawing.Point(13, 75)
        Me.CheckBoxSfericitàDislivelli.Name = "CheckBoxSfericitàDislivelli"
        Me.CheckBoxSfericitàDislivelli.Size = New System.Drawing.Size(102, 17)
        Me.CheckBoxSfericitàDislivelli.TabIndex = 3
        Me.CheckBoxSfericitàDislivelli.Text = "Sfericità dislivelli"
        Me.CheckBoxSfericitàDislivelli.UseVisualStyleBackColor = True
        '
        'TextBoxLatitudine
        '
        Me.TextBoxLatitudine.Location = New System.Drawing.Point(198, 119)
        Me.TextBoxLatitudine.Name = "TextBoxLatitudine"
        Me.TextBoxLatitudine.Size = New System.Drawing.Size(116, 20)
        Me.TextBoxLatitudine.TabIndex = 2
        '
        'CheckBoxSfericitàDistanze
        '
        Me.CheckBoxSfericitàDistanze.AutoSize = True
        Me.CheckBoxSfericitàDistanze.Location = New System.Drawing.Point(14, 8)
        Me.CheckBoxSfericitàDistanze.Name = "CheckBoxSfericitàDistanze"
        Me.CheckBoxSfericitàDistanze.Size = New System.Drawing.Size(106, 17)
        Me.CheckBoxSfericitàDistanze.TabIndex = 0
        Me.CheckBoxSfericitàDistanze.Text = "Sfericità distanze"
        Me.CheckBoxSfericitàDistanze.UseVisualStyleBackColor = True
        '
        'PanelGenerale
        '
        Me.PanelGenerale.Controls.Add(Me.lblTollLO)
        Me.PanelGenerale.Controls.Add(Me.lblTollQuota)
        Me.PanelGenerale.Controls.Add(Me.TextBoxTolleranzaLO)
        Me.PanelGenerale.Controls.Add(Me.lblTollCoordinate)
        Me.PanelGenerale.Controls.Add(Me.TextBoxTolleranzaLV)
        Me.PanelGenerale.Controls.Add(Me.TextBoxTollQuota)
        Me.PanelGenerale.Controls.Add(Me.TextBoxTolleranzaDT)
        Me.PanelGenerale.Controls.Add(Me.TextBoxTollCoordinate)
        Me.PanelGenerale.Controls.Add(Me.lblTollLV)
        Me.PanelGenerale.Controls.Add(Me.lblTollDT)
        Me.PanelGenerale.Location = New System.Drawing.Point(5, 295)
        Me.PanelGenerale.Name = "PanelGenerale"
        Me.PanelGenerale.Size = New System.Drawing.Size(325, 120)
        Me.PanelGenerale.TabIndex = 228
        '
        'lbl_istruz
        '
        Me.lbl_istruz.AutoSize = True
        Me.lbl_istruz.BackColor = System.Drawing.Color.Transparent
        Me.lbl_istruz.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_istruz.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lbl_istruz.Location = New System.Drawing.Point(81, 9)
        Me.lbl_istruz.Name = "lbl_istruz"
        Me.lbl_istruz.Size = New System.Drawing.Size(119, 15)
        Me.lbl_istruz.TabIndex = 229
        Me.lbl_istruz.Text = "Parametri libretto"
        '
        'frm_ParametriLibretto
        '
        Me.AcceptButton = Me.btnAvanti
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAnnulla
        Me.ClientSize = New System.Drawing.Size(680, 421)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_istruz)
        Me.Controls.Add(Me.PanelAdvanced)
        Me.Controls.Add(Me.PanelGenerale)
        Me.Controls.Add(Me.PanelSfericità)
        Me.Controls.Add(Me.PanelRifrazione)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnAvanti)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_ParametriLibretto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frm_ParametriLibretto"
        Me.PanelAdvanced.ResumeLayout(False)
        Me.PanelRifrazione.ResumeLayout(False)
        Me.PanelRifrazione.PerformLayout()
        Me.PanelSfericità.ResumeLayout(False)
        Me.PanelSfericità.PerformLayout()
        Me.PanelGenerale.ResumeLayout(False)
        Me.PanelGenerale.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents btnAvanti As System.Windows.Forms.Button
    Friend WithEvents lblTollQuota As System.Windows.Forms.Label
    Friend WithEvents lblTollCoordinate As System.Windows.Forms.Label
    Friend WithEvents TextBoxTollQuota As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTollCoordinate As System.Windows.Forms.TextBox
    Friend WithEvents lblTollDT As System.Windows.Forms.Label
    Friend WithEvents lblTollLV As System.Windows.Forms.Label
    Friend WithEvents lblTollLO As System.Windows.Forms.Label
    Friend WithEvents TextBoxTolleranzaDT As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTolleranzaLV As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTolleranzaLO As System.Windows.Forms.TextBox
    Friend WithEvents PanelAdvanced As System.Windows.Forms.Panel
    Friend WithEvents ListDecSecondi As System.Windows.Forms.ComboBox
    Friend WithEvents lblDecSecondi As System.Windows.Forms.Label
    Friend WithEvents listRappresentazioneAngolare As System.Windows.Forms.ComboBox
    Friend WithEvents lblRappresentazioneAngolare As System.Windows.Forms.Label
    Friend WithEvents ListDecQuota As System.Windows.Forms.ComboBox
    Friend WithEvents lblDecQuota As System.Windows.Forms.Label
    Friend WithEvents ListDecCoord As System.Windows.Forms.ComboBox
    Friend WithEvents lblDecCoord As System.Windows.Forms.Label
    Friend WithEvents ListDecTP As System.Windows.Forms.ComboBox
    Friend WithEvents lblDecTP As System.Windows.Forms.Label
    Friend WithEvents ListDecECC As System.Windows.Forms.ComboBox
    Friend WithEvents lblDecECC As System.Windows.Forms.Label
    Friend WithEvents ListDecHP As System.Windows.Forms.ComboBox
    Friend WithEvents lblDecHP As System.Windows.Forms.Label
    Friend WithEvents ListDecDT As System.Windows.Forms.ComboBox
    Friend WithEvents lblDecDT As System.Windows.Forms.Label
    Friend WithEvents ListDecLV As System.Windows.Forms.ComboBox
    Friend WithEvents lblDecLV As System.Windows.Forms.Label
    Friend WithEvents ListDecLO As System.Windows.Forms.ComboBox
    Friend WithEvents lblDecLO As System.Windows.Forms.Label
    Friend WithEvents PanelRifrazione As System.Windows.Forms.Panel
    Friend WithEvents lblCoefRifAtm As System.Windows.Forms.Label
    Friend WithEvents CheckBoxTemperaturaPressione As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxRifrazione As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxRifrazione As System.Windows.Forms.CheckBox
    Friend WithEvents PanelSfericità As System.Windows.Forms.Panel
    Friend WithEvents lblSferaLocale As System.Windows.Forms.Label
    Friend WithEvents lblLatitudine As System.Windows.Forms.Label
    Friend WithEvents lblEllissoide As System.Windows.Forms.Label
    Friend WithEvents RadioButtonLivelloMare As System.Windows.Forms.RadioButton
    Friend WithEvents TextBoxQuotaMedia As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonQuotaMedia As System.Windows.Forms.RadioButton
    Friend WithEvents TextBoxSferaLocale As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxEllissoidi As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxSfericitàDislivelli As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxLatitudine As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxSfericitàDistanze As System.Windows.Forms.CheckBox
    Friend WithEvents PanelGenerale As System.Windows.Forms.Panel
    Friend WithEvents lbl_istruz As System.Windows.Forms.Label
End Class
