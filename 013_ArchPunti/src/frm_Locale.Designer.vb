<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Locale
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Locale))
        Me.btnAnnulla = New System.Windows.Forms.Button
        Me.btnAvanti = New System.Windows.Forms.Button
        Me.lbl_istruz = New System.Windows.Forms.Label
        Me.PanelLocale = New System.Windows.Forms.Panel
        Me.GroupBoxMetodoCalcolo = New System.Windows.Forms.GroupBox
        Me.RadioButtonPianoTangentePolare = New System.Windows.Forms.RadioButton
        Me.RadioButtonGeodeticheRettangolariQuotaZero = New System.Windows.Forms.RadioButton
        Me.RadioButtongeodeticheRettangolariInQuota = New System.Windows.Forms.RadioButton
        Me.RadioButtonPianoTangenteOrtogonale = New System.Windows.Forms.RadioButton
        Me.LabelQuotaMedia = New System.Windows.Forms.Label
        Me.LabelGeoide = New System.Windows.Forms.Label
        Me.TextBoxQ = New System.Windows.Forms.TextBox
        Me.GroupBoxOrigine = New System.Windows.Forms.GroupBox
        Me.TextBoxNome = New System.Windows.Forms.TextBox
        Me.LabelEst = New System.Windows.Forms.Label
        Me.LabelNord = New System.Windows.Forms.Label
        Me.LabelQuota = New System.Windows.Forms.Label
        Me.TextBoxEst = New System.Windows.Forms.TextBox
        Me.TextBoxNord = New System.Windows.Forms.TextBox
        Me.TextBoxQuota = New System.Windows.Forms.TextBox
        Me.LabelNomePunto = New System.Windows.Forms.Label
        Me.TextBoxSchiacciamento = New System.Windows.Forms.TextBox
        Me.ComboBoxGeoide = New System.Windows.Forms.ComboBox
        Me.LabelPunti = New System.Windows.Forms.Label
        Me.TextBoxAsseMaggiore = New System.Windows.Forms.TextBox
        Me.ListBoxPunti = New System.Windows.Forms.ListBox
        Me.ComboBoxEllissoide = New System.Windows.Forms.ComboBox
        Me.LabelEllissoide = New System.Windows.Forms.Label
        Me.LabelAsseMaggiore = New System.Windows.Forms.Label
        Me.LabelSchiacciamento = New System.Windows.Forms.Label
        Me.PanelLocale.SuspendLayout()
        Me.GroupBoxMetodoCalcolo.SuspendLayout()
        Me.GroupBoxOrigine.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAnnulla
        '
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(546, 500)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(150, 40)
        Me.btnAnnulla.TabIndex = 26
        Me.btnAnnulla.Text = "A&nnulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'btnAvanti
        '
        Me.btnAvanti.Image = CType(resources.GetObject("btnAvanti.Image"), System.Drawing.Image)
        Me.btnAvanti.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAvanti.Location = New System.Drawing.Point(390, 500)
        Me.btnAvanti.Name = "btnAvanti"
        Me.btnAvanti.Size = New System.Drawing.Size(150, 40)
        Me.btnAvanti.TabIndex = 25
        Me.btnAvanti.Text = "&Procede"
        Me.btnAvanti.UseVisualStyleBackColor = True
        '
        'lbl_istruz
        '
        Me.lbl_istruz.AutoSize = True
        Me.lbl_istruz.BackColor = System.Drawing.Color.Transparent
        Me.lbl_istruz.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_istruz.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lbl_istruz.Location = New System.Drawing.Point(75, 23)
        Me.lbl_istruz.Name = "lbl_istruz"
        Me.lbl_istruz.Size = New System.Drawing.Size(164, 15)
        Me.lbl_istruz.TabIndex = 27
        Me.lbl_istruz.Text = "Definisce sistema locale"
        '
        'PanelLocale
        '
        Me.PanelLocale.Controls.Add(Me.GroupBoxMetodoCalcolo)
        Me.PanelLocale.Controls.Add(Me.LabelQuotaMedia)
        Me.PanelLocale.Controls.Add(Me.LabelGeoide)
        Me.PanelLocale.Controls.Add(Me.TextBoxQ)
        Me.PanelLocale.Controls.Add(Me.GroupBoxOrigine)
        Me.PanelLocale.Controls.Add(Me.TextBoxSchiacciamento)
        Me.PanelLocale.Controls.Add(Me.ComboBoxGeoide)
        Me.PanelLocale.Controls.Add(Me.LabelPunti)
        Me.PanelLocale.Controls.Add(Me.TextBoxAsseMaggiore)
        Me.PanelLocale.Controls.Add(Me.ListBoxPunti)
        Me.PanelLocale.Controls.Add(Me.ComboBoxEllissoide)
        Me.PanelLocale.Controls.Add(Me.LabelEllissoide)
        Me.PanelLocale.Controls.Add(Me.LabelAsseMaggiore)
        Me.PanelLocale.Controls.Add(Me.LabelSchiacciamento)
        Me.PanelLocale.Location = New System.Drawing.Point(6, 66)
        Me.PanelLocale.Name = "PanelLocale"
        Me.PanelLocale.Size = New System.Drawing.Size(697, 408)
        Me.PanelLocale.TabIndex = 154
        '
        'GroupBoxMetodoCalcolo
        '
        Me.GroupBoxMetodoCalcolo.Controls.Add(Me.RadioButtonPianoTangentePolare)
        Me.GroupBoxMetodoCalcolo.Controls.Add(Me.RadioButtonGeodeticheRettangolariQuotaZero)
        Me.GroupBoxMetodoCalcolo.Controls.Add(Me.RadioButtongeodeticheRettangolariInQuota)
        Me.GroupBoxMetodoCalcolo.Controls.Add(Me.RadioButtonPianoTangenteOrtogonale)
        Me.GroupBoxMetodoCalcolo.Location = New System.Drawing.Point(343, 272)
        Me.GroupBoxMetodoCalcolo.Name = "GroupBoxMetodoCalcolo"
        Me.GroupBoxMetodoCalcolo.Size = New System.Drawing.Size(337, 131)
        Me.GroupBoxMetodoCalcolo.TabIndex = 149
        Me.GroupBoxMetodoCalcolo.TabStop = False
        Me.GroupBoxMetodoCalcolo.Text = "Metodo di calcolo"
        '
        'RadioButtonPianoTangentePolare
        '
        Me.RadioButtonPianoTangentePolare.Location = New System.Drawing.Point(93, 71)
        Me.RadioButtonPianoTangentePolare.Name = "RadioButtonPianoTangentePolare"
        Me.RadioButtonPianoTangentePolare.Size = New System.Drawing.Size(224, 21)
        Me.RadioButtonPianoTangentePolare.TabIndex = 146
        Me.RadioButtonPianoTangentePolare.Text = "Piano tangente - proiezione polare"
        '
        'RadioButtonGeodeticheRettangolariQuotaZero
        '
        Me.RadioButtonGeodeticheRettangolariQuotaZero.Location = New System.Drawing.Point(93, 24)
        Me.RadioButtonGeodeticheRettangolariQuotaZero.Name = "RadioButtonGeodeticheRettangolariQuotaZero"
        Me.RadioButtonGeodeticheRettangolariQuotaZero.Size = New System.Drawing.Size(224, 21)
        Me.RadioButtonGeodeticheRettangolariQuotaZero.TabIndex = 144
        Me.RadioButtonGeodeticheRettangolariQuotaZero.Text = "Geodetiche rettangolari a quota zero"
        '
        'RadioButtongeodeticheRettangolariInQuota
        '
        Me.RadioButtongeodeticheRettangolariInQuota.Location = New System.Drawing.Point(93, 48)
        Me.RadioButtongeodeticheRettangolariInQuota.Name = "RadioButtongeodeticheRettangolariInQuota"
        Me.RadioButtongeodeticheRettangolariInQuota.Size = New System.Drawing.Size(224, 20)
        Me.RadioButtongeodeticheRettangolariInQuota.TabIndex = 145
        Me.RadioButtongeodeticheRettangolariInQuota.Text = "Geodetiche rettangolari in quota"
        '
        'RadioButtonPianoTangenteOrtogonale
        '
        Me.RadioButtonPianoTangenteOrtogonale.Location = New System.Drawing.Point(93, 93)
        Me.RadioButtonPianoTangenteOrtogonale.Name = "RadioButtonPianoTangenteOrtogonale"
        Me.RadioButtonPianoTangenteOrtogonale.Size = New System.Drawing.Size(224, 26)
        Me.RadioButtonPianoTangenteOrtogonale.TabIndex = 147
        Me.RadioButtonPianoTangenteOrtogonale.Text = "Piano tangente - proiezione ortogonale"
        '
        'LabelQuotaMedia
        '
        Me.LabelQuotaMedia.AutoSize = True
        Me.LabelQuotaMedia.Location = New System.Drawing.Point(394, 237)
        Me.LabelQuotaMedia.Name = "LabelQuotaMedia"
        Me.LabelQuotaMedia.Size = New System.Drawing.Size(84, 13)
        Me.LabelQuotaMedia.TabIndex = 153
        Me.LabelQuotaMedia.Text = "Quota media (m)"
        Me.LabelQuotaMedia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelGeoide
        '
        Me.LabelGeoide.Location = New System.Drawing.Point(381, 62)
        Me.LabelGeoide.Name = "LabelGeoide"
        Me.LabelGeoide.Size = New System.Drawing.Size(144, 16)
        Me.LabelGeoide.TabIndex = 152
        Me.LabelGeoide.Text = "Geoide"
        '
        'TextBoxQ
        '
        Me.TextBoxQ.Location = New System.Drawing.Point(494, 235)
        Me.TextBoxQ.Name = "TextBoxQ"
        Me.TextBoxQ.Size = New System.Drawing.Size(168, 20)
        Me.TextBoxQ.TabIndex = 151
        '
        'GroupBoxOrigine
        '
        Me.GroupBoxOrigine.Controls.Add(Me.TextBoxNome)
        Me.GroupBoxOrigine.Controls.Add(Me.LabelEst)
        Me.GroupBoxOrigine.Controls.Add(Me.LabelNord)
        Me.GroupBoxOrigine.Controls.Add(Me.LabelQuota)
        Me.GroupBoxOrigine.Controls.Add(Me.TextBoxEst)
        Me.GroupBoxOrigine.Controls.Add(Me.TextBoxNord)
        Me.GroupBoxOrigine.Controls.Add(Me.TextBoxQuota)
        Me.GroupBoxOrigine.Controls.Add(Me.LabelNomePunto)
        Me.GroupBoxOrigine.Location = New System.Drawing.Point(12, 15)
        Me.GroupBoxOrigine.Name = "GroupBoxOrigine"
        Me.GroupBoxOrigine.Size = New System.Drawing.Size(337, 121)
        Me.GroupBoxOrigine.TabIndex = 148
        Me.GroupBoxOrigine.TabStop = False
        Me.GroupBoxOrigine.Text = "Punto origine"
        '
        'TextBoxNome
        '
        Me.TextBoxNome.Location = New System.Drawing.Point(128, 17)
        Me.TextBoxNome.Name = "TextBoxNome"
        Me.TextBoxNome.Size = New System.Drawing.Size(192, 20)
        Me.TextBoxNome.TabIndex = 110
        '
        'LabelEst
        '
        Me.LabelEst.Location = New System.Drawing.Point(39, 44)
        Me.LabelEst.Name = "LabelEst"
        Me.LabelEst.Size = New System.Drawing.Size(80, 16)
        Me.LabelEst.TabIndex = 114
        Me.LabelEst.Text = "Est (m)"
        Me.LabelEst.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelNord
        '
        Me.LabelNord.Location = New System.Drawing.Point(39, 68)
        Me.LabelNord.Name = "LabelNord"
        Me.LabelNord.Size = New System.Drawing.Size(80, 16)
        Me.LabelNord.TabIndex = 115
        Me.LabelNord.Text = "Nord (m)"
        Me.LabelNord.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelQuota
        '
        Me.LabelQuota.Location = New System.Drawing.Point(39, 92)
        Me.LabelQuota.Name = "LabelQuota"
        Me.LabelQuota.Size = New System.Drawing.Size(80, 16)
        Me.LabelQuota.TabIndex = 116
        Me.LabelQuota.Text = "Quota(m)"
        Me.LabelQuota.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxEst
        '
        Me.TextBoxEst.Location = New System.Drawing.Point(128, 41)
        Me.TextBoxEst.Name = "TextBoxEst"
        Me.TextBoxEst.Size = New System.Drawing.Size(192, 20)
        Me.TextBoxEst.TabIndex = 111
        '
        'TextBoxNord
        '
        Me.TextBoxNord.Location = New System.Drawing.Point(128, 65)
        Me.TextBoxNord.Name = "TextBoxNord"
        Me.TextBoxNord.Size = New System.Drawing.Size(193, 20)
        Me.TextBoxNord.TabIndex = 112
        '
        'TextBoxQuota
        '
        Me.TextBoxQuota.Location = New System.Drawing.Point(128, 89)
        Me.TextBoxQuota.Name = "TextBoxQuota"
        Me.TextBoxQuota.Size = New System.Drawing.Size(193, 20)
        Me.TextBoxQuota.TabIndex = 113
        '
        'LabelNomePunto
        '
        Me.LabelNomePunto.Location = New System.Drawing.Point(28, 20)
        Me.LabelNomePunto.Name = "LabelNomePunto"
        Me.LabelNomePunto.Size = New System.Drawing.Size(91, 16)
        Me.LabelNomePunto.TabIndex = 117
        Me.LabelNomePunto.Text = "Nome del punto"
        Me.LabelNomePunto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxSchiacciamento
        '
        Me.TextBoxSchiacciamento.Location = New System.Drawing.Point(494, 180)
        Me.TextBoxSchiacciamento.Name = "TextBoxSchiacciamento"
        Me.TextBoxSchiacciamento.ReadOnly = True
        Me.TextBoxSchiacciamento.Size = New System.Drawing.Size(168, 20)
        Me.TextBoxSchiacciamento.TabIndex = 150
        '
        'ComboBoxGeoide
        '
        Me.ComboBoxGeoide.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGeoide.FormattingEnabled = True
        Me.ComboBoxGeoide.Location = New System.Drawing.Point(383, 81)
        Me.ComboBoxGeoide.Name = "ComboBoxGeoide"
        Me.ComboBoxGeoide.Size = New System.Drawing.Size(279, 21)
        Me.ComboBoxGeoide.TabIndex = 133
        '
        'LabelPunti
        '
        Me.LabelPunti.AutoSize = True
        Me.LabelPunti.Location = New System.Drawing.Point(9, 149)
        Me.LabelPunti.Name = "LabelPunti"
        Me.LabelPunti.Size = New System.Drawing.Size(72, 13)
        Me.LabelPunti.TabIndex = 138
        Me.LabelPunti.Text = "Lista dei punti"
        '
        'TextBoxAsseMaggiore
        '
        Me.TextBoxAsseMaggiore.Location = New System.Drawing.Point(494, 154)
        Me.TextBoxAsseMaggiore.Name = "TextBoxAsseMaggiore"
        Me.TextBoxAsseMaggiore.ReadOnly = True
        Me.TextBoxAsseMaggiore.Size = New System.Drawing.Size(168, 20)
        Me.TextBoxAsseMaggiore.TabIndex = 149
        '
        'ListBoxPunti
        '
        Me.ListBoxPunti.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxPunti.HorizontalScrollbar = True
        Me.ListBoxPunti.ItemHeight = 14
        Me.ListBoxPunti.Location = New System.Drawing.Point(12, 176)
        Me.ListBoxPunti.Name = "ListBoxPunti"
        Me.ListBoxPunti.Size = New System.Drawing.Size(306, 228)
        Me.ListBoxPunti.TabIndex = 139
        '
        'ComboBoxEllissoide
        '
        Me.ComboBoxEllissoide.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEllissoide.Location = New System.Drawing.Point(381, 124)
        Me.ComboBoxEllissoide.Name = "ComboBoxEllissoide"
        Me.ComboBoxEllissoide.Size = New System.Drawing.Size(280, 21)
        Me.ComboBoxEllissoide.TabIndex = 140
        '
        'LabelEllissoide
        '
        Me.LabelEllissoide.Location = New System.Drawing.Point(378, 107)
        Me.LabelEllissoide.Name = "LabelEllissoide"
        Me.LabelEllissoide.Size = New System.Drawing.Size(144, 16)
        Me.LabelEllissoide.TabIndex = 141
        Me.LabelEllissoide.Text = "Ellissoide"
        '
        'LabelAsseMaggiore
        '
        Me.LabelAsseMaggiore.AutoSize = True
        Me.LabelAsseMaggiore.Location = New System.Drawing.Point(394, 157)
        Me.LabelAsseMaggiore.Name = "LabelAsseMaggiore"
        Me.LabelAsseMaggiore.Size = New System.Drawing.Size(93, 13)
        Me.LabelAsseMaggiore.TabIndex = 142
        Me.LabelAsseMaggiore.Text = "Asse maggiore (m)"
        Me.LabelAsseMaggiore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelSchiacciamento
        '
        Me.LabelSchiacciamento.AutoSize = True
        Me.LabelSchiacciamento.Location = New System.Drawing.Point(394, 183)
        Me.LabelSchiacciamento.Name = "LabelSchiacciamento"
        Me.LabelSchiacciamento.Size = New System.Drawing.Size(83, 13)
        Me.LabelSchiacciamento.TabIndex = 143
        Me.LabelSchiacciamento.Text = "Schiacciamento"
        Me.LabelSchiacciamento.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frm_Locale
        '
        Me.AcceptButton = Me.btnAvanti
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAnnulla
        Me.ClientSize = New System.Drawing.Size(708, 552)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelLocale)
        Me.Controls.Add(Me.lbl_istruz)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnAvanti)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Locale"
        Me.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema locale"
        Me.PanelLocale.ResumeLayout(False)
        Me.PanelLocale.PerformLayout()
        Me.GroupBoxMetodoCalcolo.ResumeLayout(False)
        Me.GroupBoxOrigine.ResumeLayout(False)
        Me.GroupBoxOrigine.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents btnAvanti As System.Windows.Forms.Button
    Friend WithEvents lbl_istruz As System.Windows.Forms.Label
    Friend WithEvents PanelLocale As System.Windows.Forms.Panel
    Friend WithEvents LabelQuotaMedia As System.Windows.Forms.Label
    Friend WithEvents LabelGeoide As System.Windows.Forms.Label
    Friend WithEvents TextBoxQ As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxOrigine As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxNome As System.Windows.Forms.TextBox
    Friend WithEvents LabelEst As System.Windows.Forms.Label
    Friend WithEvents LabelNord As System.Windows.Forms.Label
    Friend WithEvents LabelQuota As System.Windows.Forms.Label
    Friend WithEvents TextBoxEst As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNord As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxQuota As System.Windows.Forms.TextBox
    Friend WithEvents LabelNomePunto As System.Windows.Forms.Label
    Friend WithEvents TextBoxSchiacciamento As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxGeoide As System.Windows.Forms.ComboBox
    Friend WithEvents LabelPunti As System.Windows.Forms.Label
    Friend WithEvents TextBoxAsseMaggiore As System.Windows.Forms.TextBox
    Friend WithEvents ListBoxPunti As System.Windows.Forms.ListBox
    Friend WithEvents ComboBoxEllissoide As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButtonPianoTangenteOrtogonale As System.Windows.Forms.RadioButton
    Friend WithEvents LabelEllissoide As System.Windows.Forms.Label
    Friend WithEvents RadioButtonPianoTangentePolare As System.Windows.Forms.RadioButton
    Friend WithEvents LabelAsseMaggiore As System.Windows.Forms.Label
    Friend WithEvents RadioButtongeodeticheRettangolariInQuota As System.Windows.Forms.RadioButton
    Friend WithEvents LabelSchiacciamento As System.Windows.Forms.Label
    Friend WithEvents RadioButtonGeodeticheRettangolariQuotaZero As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxMetodoCalcolo As System.Windows.Forms.GroupBox
End Class
