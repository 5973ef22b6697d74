<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAttivazioneLink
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAttivazioneLink))
        Me.lbl_istruz = New System.Windows.Forms.Label()
        Me.TextBoxInvito = New System.Windows.Forms.TextBox()
        Me.LabelRisposta = New System.Windows.Forms.Label()
        Me.TextBoxRisposta = New System.Windows.Forms.TextBox()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.btnAvanti = New System.Windows.Forms.Button()
        Me.ButtonModulo = New System.Windows.Forms.Button()
        Me.LabelNomeCognome = New System.Windows.Forms.Label()
        Me.TextBoxNome = New System.Windows.Forms.TextBox()
        Me.TextBoxSocietà = New System.Windows.Forms.TextBox()
        Me.LabelSocietà = New System.Windows.Forms.Label()
        Me.TextBoxIndirizzo1 = New System.Windows.Forms.TextBox()
        Me.LabelIndirizzo = New System.Windows.Forms.Label()
        Me.TextBoxIndirizzo2 = New System.Windows.Forms.TextBox()
        Me.TextBoxIndirizzo3 = New System.Windows.Forms.TextBox()
        Me.TextBoxMail = New System.Windows.Forms.TextBox()
        Me.Labelmail = New System.Windows.Forms.Label()
        Me.TextBoxTelefono = New System.Windows.Forms.TextBox()
        Me.LabelTelefono = New System.Windows.Forms.Label()
        Me.TextBoxCognome = New System.Windows.Forms.TextBox()
        Me.LabelCountry = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelWarning = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbl_istruz
        '
        Me.lbl_istruz.BackColor = System.Drawing.Color.Transparent
        Me.lbl_istruz.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbl_istruz.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_istruz.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lbl_istruz.Location = New System.Drawing.Point(335, 0)
        Me.lbl_istruz.Name = "lbl_istruz"
        Me.lbl_istruz.Padding = New System.Windows.Forms.Padding(6, 1, 0, 0)
        Me.lbl_istruz.Size = New System.Drawing.Size(361, 26)
        Me.lbl_istruz.TabIndex = 15
        Me.lbl_istruz.Text = "Attivazione Cube"
        Me.lbl_istruz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl_istruz.UseMnemonic = False
        '
        'TextBoxInvito
        '
        Me.TextBoxInvito.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxInvito.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxInvito.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxInvito.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxInvito.Location = New System.Drawing.Point(13, 29)
        Me.TextBoxInvito.Multiline = True
        Me.TextBoxInvito.Name = "TextBoxInvito"
        Me.TextBoxInvito.ReadOnly = True
        Me.TextBoxInvito.ShortcutsEnabled = False
        Me.TextBoxInvito.Size = New System.Drawing.Size(683, 227)
        Me.TextBoxInvito.TabIndex = 26
        Me.TextBoxInvito.TabStop = False
        Me.TextBoxInvito.Text = resources.GetString("TextBoxInvito.Text")
        Me.TextBoxInvito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelRisposta
        '
        Me.LabelRisposta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelRisposta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRisposta.Location = New System.Drawing.Point(13, 259)
        Me.LabelRisposta.Name = "LabelRisposta"
        Me.LabelRisposta.Size = New System.Drawing.Size(150, 16)
        Me.LabelRisposta.TabIndex = 30
        Me.LabelRisposta.Text = "Abilitazione"
        Me.LabelRisposta.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TextBoxRisposta
        '
        Me.TextBoxRisposta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxRisposta.Location = New System.Drawing.Point(12, 278)
        Me.TextBoxRisposta.Name = "TextBoxRisposta"
        Me.TextBoxRisposta.Size = New System.Drawing.Size(151, 22)
        Me.TextBoxRisposta.TabIndex = 29
        Me.TextBoxRisposta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnAnnulla
        '
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(390, 568)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(150, 40)
        Me.btnAnnulla.TabIndex = 42
        Me.btnAnnulla.Text = "A&nnulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'btnAvanti
        '
        Me.btnAvanti.Image = CType(resources.GetObject("btnAvanti.Image"), System.Drawing.Image)
        Me.btnAvanti.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAvanti.Location = New System.Drawing.Point(13, 306)
        Me.btnAvanti.Name = "btnAvanti"
        Me.btnAvanti.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.btnAvanti.Size = New System.Drawing.Size(150, 40)
        Me.btnAvanti.TabIndex = 41
        Me.btnAvanti.Text = "&Attiva"
        Me.btnAvanti.UseVisualStyleBackColor = True
        '
        'ButtonModulo
        '
        Me.ButtonModulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonModulo.Image = CType(resources.GetObject("ButtonModulo.Image"), System.Drawing.Image)
        Me.ButtonModulo.Location = New System.Drawing.Point(546, 568)
        Me.ButtonModulo.Name = "ButtonModulo"
        Me.ButtonModulo.Size = New System.Drawing.Size(150, 40)
        Me.ButtonModulo.TabIndex = 40
        Me.ButtonModulo.Text = "INVIO dati a Obsato"
        Me.ButtonModulo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonModulo.UseVisualStyleBackColor = True
        '
        'LabelNomeCognome
        '
        Me.LabelNomeCognome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNomeCognome.Location = New System.Drawing.Point(231, 263)
        Me.LabelNomeCognome.Name = "LabelNomeCognome"
        Me.LabelNomeCognome.Size = New System.Drawing.Size(465, 16)
        Me.LabelNomeCognome.TabIndex = 43
        Me.LabelNomeCognome.Text = "Nome Cognome (*)"
        Me.LabelNomeCognome.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBoxNome
        '
        Me.TextBoxNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxNome.Location = New System.Drawing.Point(231, 282)
        Me.TextBoxNome.Name = "TextBoxNome"
        Me.TextBoxNome.Size = New System.Drawing.Size(228, 22)
        Me.TextBoxNome.TabIndex = 44
        '
        'TextBoxSocietà
        '
        Me.TextBoxSocietà.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxSocietà.Location = New System.Drawing.Point(231, 325)
        Me.TextBoxSocietà.Name = "TextBoxSocietà"
        Me.TextBoxSocietà.Size = New System.Drawing.Size(465, 22)
        Me.TextBoxSocietà.TabIndex = 46
        '
        'LabelSocietà
        '
        Me.LabelSocietà.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSocietà.Location = New System.Drawing.Point(231, 306)
        Me.LabelSocietà.Name = "LabelSocietà"
        Me.LabelSocietà.Size = New System.Drawing.Size(465, 16)
        Me.LabelSocietà.TabIndex = 45
        Me.LabelSocietà.Text = "Società (*)"
        Me.LabelSocietà.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBoxIndirizzo1
        '
        Me.TextBoxIndirizzo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxIndirizzo1.Location = New System.Drawing.Point(232, 368)
        Me.TextBoxIndirizzo1.Name = "TextBoxIndirizzo1"
        Me.TextBoxIndirizzo1.Size = New System.Drawing.Size(465, 22)
        Me.TextBoxIndirizzo1.TabIndex = 47
        '
        'LabelIndirizzo
        '
        Me.LabelIndirizzo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelIndirizzo.Location = New System.Drawing.Point(232, 349)
        Me.LabelIndirizzo.Name = "LabelIndirizzo"
        Me.LabelIndirizzo.Size = New System.Drawing.Size(465, 16)
        Me.LabelIndirizzo.TabIndex = 47
        Me.LabelIndirizzo.Text = "Indirizzo"
        Me.LabelIndirizzo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBoxIndirizzo2
        '
        Me.TextBoxIndirizzo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxIndirizzo2.Location = New System.Drawing.Point(232, 390)
        Me.TextBoxIndirizzo2.Name = "TextBoxIndirizzo2"
        Me.TextBoxIndirizzo2.Size = New System.Drawing.Size(465, 22)
        Me.TextBoxIndirizzo2.TabIndex = 48
        '
        'TextBoxIndirizzo3
        '
        Me.TextBoxIndirizzo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxIndirizzo3.Location = New System.Drawing.Point(231, 436)
        Me.TextBoxIndirizzo3.Name = "TextBoxIndirizzo3"
        Me.TextBoxIndirizzo3.Size = New System.Drawing.Size(465, 22)
        Me.TextBoxIndirizzo3.TabIndex = 49
        '
        'TextBoxMail
        '
        Me.TextBoxMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxMail.Location = New System.Drawing.Point(231, 480)
        Me.TextBoxMail.Name = "TextBoxMail"
        Me.TextBoxMail.Size = New System.Drawing.Size(465, 22)
        Me.TextBoxMail.TabIndex = 50
        '
        'Labelmail
        '
        Me.Labelmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelmail.Location = New System.Drawing.Point(231, 461)
        Me.Labelmail.Name = "Labelmail"
        Me.Labelmail.Size = New System.Drawing.Size(465, 16)
        Me.Labelmail.TabIndex = 51
        Me.Labelmail.Text = "e-Mail (*)"
        Me.Labelmail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBoxTelefono
        '
        Me.TextBoxTelefono.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxTelefono.Location = New System.Drawing.Point(231, 524)
        Me.TextBoxTelefono.Name = "TextBoxTelefono"
        Me.TextBoxTelefono.Size = New System.Drawing.Size(465, 22)
        Me.TextBoxTelefono.TabIndex = 51
        '
        'LabelTelefono
        '
        Me.LabelTelefono.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTelefono.Location = New System.Drawing.Point(231, 505)
        Me.LabelTelefono.Name = "LabelTelefono"
        Me.LabelTelefono.Size = New System.Drawing.Size(465, 16)
        Me.LabelTelefono.TabIndex = 53
        Me.LabelTelefono.Text = "Telefono e/o Faxl (*)"
        Me.LabelTelefono.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBoxCognome
        '
        Me.TextBoxCognome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxCognome.Location = New System.Drawing.Point(463, 282)
        Me.TextBoxCognome.Name = "TextBoxCognome"
        Me.TextBoxCognome.Size = New System.Drawing.Size(234, 22)
        Me.TextBoxCognome.TabIndex = 45
        '
        'LabelCountry
        '
        Me.LabelCountry.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCountry.Location = New System.Drawing.Point(232, 418)
        Me.LabelCountry.Name = "LabelCountry"
        Me.LabelCountry.Size = New System.Drawing.Size(465, 16)
        Me.LabelCountry.TabIndex = 56
        Me.LabelCountry.Text = "Nazione (*)"
        Me.LabelCountry.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label1.Image = My.Resources.Resources.chiave48
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Location = New System.Drawing.Point(16, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(6, 1, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(313, 26)
        Me.Label1.TabIndex = 15
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.UseMnemonic = False
        '
        'LabelWarning
        '
        Me.LabelWarning.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabelWarning.Location = New System.Drawing.Point(19, 568)
        Me.LabelWarning.Name = "LabelWarning"
        Me.LabelWarning.Size = New System.Drawing.Size(353, 40)
        Me.LabelWarning.TabIndex = 57
        '
        'FrmAttivazioneLink
        '
        Me.AcceptButton = Me.ButtonModulo
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.btnAnnulla
        Me.ClientSize = New System.Drawing.Size(708, 618)
        Me.ControlBox = False
        Me.Controls.Add(Me.LabelWarning)
        Me.Controls.Add(Me.LabelCountry)
        Me.Controls.Add(Me.TextBoxCognome)
        Me.Controls.Add(Me.TextBoxTelefono)
        Me.Controls.Add(Me.LabelTelefono)
        Me.Controls.Add(Me.TextBoxMail)
        Me.Controls.Add(Me.Labelmail)
        Me.Controls.Add(Me.TextBoxIndirizzo3)
        Me.Controls.Add(Me.TextBoxIndirizzo2)
        Me.Controls.Add(Me.TextBoxIndirizzo1)
        Me.Controls.Add(Me.LabelIndirizzo)
        Me.Controls.Add(Me.TextBoxSocietà)
        Me.Controls.Add(Me.LabelSocietà)
        Me.Controls.Add(Me.TextBoxNome)
        Me.Controls.Add(Me.LabelNomeCognome)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnAvanti)
        Me.Controls.Add(Me.ButtonModulo)
        Me.Controls.Add(Me.LabelRisposta)
        Me.Controls.Add(Me.TextBoxRisposta)
        Me.Controls.Add(Me.TextBoxInvito)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbl_istruz)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAttivazioneLink"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Attivazione"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_istruz As System.Windows.Forms.Label
    Friend WithEvents TextBoxInvito As System.Windows.Forms.TextBox
    Friend WithEvents LabelRisposta As System.Windows.Forms.Label
    Friend WithEvents TextBoxRisposta As System.Windows.Forms.TextBox
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents btnAvanti As System.Windows.Forms.Button
    Friend WithEvents ButtonModulo As System.Windows.Forms.Button
    Friend WithEvents LabelNomeCognome As Label
    Friend WithEvents TextBoxNome As TextBox
    Friend WithEvents TextBoxSocietà As TextBox
    Friend WithEvents LabelSocietà As Label
    Friend WithEvents TextBoxIndirizzo1 As TextBox
    Friend WithEvents LabelIndirizzo As Label
    Friend WithEvents TextBoxIndirizzo2 As TextBox
    Friend WithEvents TextBoxIndirizzo3 As TextBox
    Friend WithEvents TextBoxMail As TextBox
    Friend WithEvents Labelmail As Label
    Friend WithEvents TextBoxTelefono As TextBox
    Friend WithEvents LabelTelefono As Label
    Friend WithEvents TextBoxCognome As TextBox
    Friend WithEvents LabelCountry As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents LabelWarning As Label
End Class
