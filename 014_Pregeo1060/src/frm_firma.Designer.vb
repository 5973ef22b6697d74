<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_firma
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
    	Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_firma))
    	Me.OpTecnico1 = New System.Windows.Forms.RadioButton()
    	Me.lbl_istruz = New System.Windows.Forms.Label()
    	Me.OpTecnico2 = New System.Windows.Forms.RadioButton()
    	Me.OpTecnico3 = New System.Windows.Forms.RadioButton()
    	Me.OpTecnico4 = New System.Windows.Forms.RadioButton()
    	Me.OpTecnico5 = New System.Windows.Forms.RadioButton()
    	Me.BtnFirma = New System.Windows.Forms.Button()
    	Me.btnClose = New System.Windows.Forms.Button()
    	Me.LblTit = New System.Windows.Forms.Label()
    	Me.SuspendLayout
    	'
    	'OpTecnico1
    	'
    	Me.OpTecnico1.AutoSize = true
    	Me.OpTecnico1.Checked = true
    	Me.OpTecnico1.Location = New System.Drawing.Point(9, 87)
    	Me.OpTecnico1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    	Me.OpTecnico1.Name = "OpTecnico1"
    	Me.OpTecnico1.Size = New System.Drawing.Size(73, 17)
    	Me.OpTecnico1.TabIndex = 0
    	Me.OpTecnico1.TabStop = true
    	Me.OpTecnico1.Text = "Tecnico 1"
    	Me.OpTecnico1.UseVisualStyleBackColor = true
    	'
    	'lbl_istruz
    	'
    	Me.lbl_istruz.AutoSize = true
    	Me.lbl_istruz.BackColor = System.Drawing.Color.Transparent
    	Me.lbl_istruz.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    	Me.lbl_istruz.ForeColor = System.Drawing.SystemColors.GrayText
    	Me.lbl_istruz.Location = New System.Drawing.Point(60, 12)
    	Me.lbl_istruz.Name = "lbl_istruz"
    	Me.lbl_istruz.Size = New System.Drawing.Size(281, 15)
    	Me.lbl_istruz.TabIndex = 63
    	Me.lbl_istruz.Text = "Seleziona un Tecnico e firma il documento"
    	'
    	'OpTecnico2
    	'
    	Me.OpTecnico2.AutoSize = true
    	Me.OpTecnico2.Location = New System.Drawing.Point(9, 109)
    	Me.OpTecnico2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    	Me.OpTecnico2.Name = "OpTecnico2"
    	Me.OpTecnico2.Size = New System.Drawing.Size(73, 17)
    	Me.OpTecnico2.TabIndex = 64
    	Me.OpTecnico2.Text = "Tecnico 2"
    	Me.OpTecnico2.UseVisualStyleBackColor = true
    	'
    	'OpTecnico3
    	'
    	Me.OpTecnico3.AutoSize = true
    	Me.OpTecnico3.Location = New System.Drawing.Point(9, 131)
    	Me.OpTecnico3.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    	Me.OpTecnico3.Name = "OpTecnico3"
    	Me.OpTecnico3.Size = New System.Drawing.Size(73, 17)
    	Me.OpTecnico3.TabIndex = 65
    	Me.OpTecnico3.Text = "Tecnico 3"
    	Me.OpTecnico3.UseVisualStyleBackColor = true
    	'
    	'OpTecnico4
    	'
    	Me.OpTecnico4.AutoSize = true
    	Me.OpTecnico4.Location = New System.Drawing.Point(9, 153)
    	Me.OpTecnico4.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    	Me.OpTecnico4.Name = "OpTecnico4"
    	Me.OpTecnico4.Size = New System.Drawing.Size(73, 17)
    	Me.OpTecnico4.TabIndex = 66
    	Me.OpTecnico4.Text = "Tecnico 4"
    	Me.OpTecnico4.UseVisualStyleBackColor = true
    	'
    	'OpTecnico5
    	'
    	Me.OpTecnico5.AutoSize = true
    	Me.OpTecnico5.Location = New System.Drawing.Point(9, 175)
    	Me.OpTecnico5.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    	Me.OpTecnico5.Name = "OpTecnico5"
    	Me.OpTecnico5.Size = New System.Drawing.Size(73, 17)
    	Me.OpTecnico5.TabIndex = 67
    	Me.OpTecnico5.Text = "Tecnico 5"
    	Me.OpTecnico5.UseVisualStyleBackColor = true
    	'
    	'BtnFirma
    	'
    	Me.BtnFirma.Image = CType(resources.GetObject("BtnFirma.Image"),System.Drawing.Image)
    	Me.BtnFirma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    	Me.BtnFirma.Location = New System.Drawing.Point(104, 207)
    	Me.BtnFirma.Name = "BtnFirma"
    	Me.BtnFirma.Size = New System.Drawing.Size(120, 41)
    	Me.BtnFirma.TabIndex = 68
    	Me.BtnFirma.Text = "&Firma"
    	Me.BtnFirma.UseVisualStyleBackColor = true
    	'
    	'btnClose
    	'
    	Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"),System.Drawing.Image)
    	Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    	Me.btnClose.Location = New System.Drawing.Point(230, 207)
    	Me.btnClose.Name = "btnClose"
    	Me.btnClose.Size = New System.Drawing.Size(120, 41)
    	Me.btnClose.TabIndex = 62
    	Me.btnClose.Text = "C&hiudi"
    	Me.btnClose.UseVisualStyleBackColor = true
    	'
    	'LblTit
    	'
    	Me.LblTit.BackColor = System.Drawing.SystemColors.ControlDarkDark
    	Me.LblTit.ForeColor = System.Drawing.SystemColors.ControlLightLight
    	Me.LblTit.Location = New System.Drawing.Point(3, 63)
    	Me.LblTit.Name = "LblTit"
    	Me.LblTit.Size = New System.Drawing.Size(265, 15)
    	Me.LblTit.TabIndex = 69
    	Me.LblTit.Text = " Lista dei Tecnici abilitati"
    	'
    	'frm_firma
    	'
    	Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
    	Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    	Me.ClientSize = New System.Drawing.Size(362, 261)
    	Me.Controls.Add(Me.LblTit)
    	Me.Controls.Add(Me.BtnFirma)
    	Me.Controls.Add(Me.OpTecnico5)
    	Me.Controls.Add(Me.OpTecnico4)
    	Me.Controls.Add(Me.OpTecnico3)
    	Me.Controls.Add(Me.OpTecnico2)
    	Me.Controls.Add(Me.lbl_istruz)
    	Me.Controls.Add(Me.btnClose)
    	Me.Controls.Add(Me.OpTecnico1)
    	Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    	Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    	Me.MaximizeBox = false
    	Me.MinimizeBox = false
    	Me.Name = "frm_firma"
    	Me.ShowIcon = false
    	Me.ShowInTaskbar = false
    	Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    	Me.Text = "Firma digitale"
    	Me.ResumeLayout(false)
    	Me.PerformLayout
    End Sub
    Friend WithEvents OpTecnico1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lbl_istruz As System.Windows.Forms.Label
    Friend WithEvents OpTecnico2 As System.Windows.Forms.RadioButton
    Friend WithEvents OpTecnico3 As System.Windows.Forms.RadioButton
    Friend WithEvents OpTecnico4 As System.Windows.Forms.RadioButton
    Friend WithEvents OpTecnico5 As System.Windows.Forms.RadioButton
    Friend WithEvents BtnFirma As System.Windows.Forms.Button
    Friend WithEvents LblTit As System.Windows.Forms.Label
End Class
