<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_prosegue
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_prosegue))
        Me.btn_nuovolavoro = New System.Windows.Forms.Button
        Me.lbl_nuovolavoro = New System.Windows.Forms.Label
        Me.txt_nomelibretto = New System.Windows.Forms.TextBox
        Me.btn_sostituisce = New System.Windows.Forms.Button
        Me.btnAnnulla = New System.Windows.Forms.Button
        Me.PanelNuovo = New System.Windows.Forms.Panel
        Me.txt_estensione = New System.Windows.Forms.TextBox
        Me.lbl_estensione = New System.Windows.Forms.Label
        Me.PanelNuovo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_nuovolavoro
        '
        Me.btn_nuovolavoro.Image = CType(resources.GetObject("btn_nuovolavoro.Image"), System.Drawing.Image)
        Me.btn_nuovolavoro.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_nuovolavoro.Location = New System.Drawing.Point(11, 13)
        Me.btn_nuovolavoro.Name = "btn_nuovolavoro"
        Me.btn_nuovolavoro.Size = New System.Drawing.Size(261, 40)
        Me.btn_nuovolavoro.TabIndex = 215
        Me.btn_nuovolavoro.Text = "&Nuovo libretto GPS"
        Me.btn_nuovolavoro.UseVisualStyleBackColor = True
        '
        'lbl_nuovolavoro
        '
        Me.lbl_nuovolavoro.AutoSize = True
        Me.lbl_nuovolavoro.Location = New System.Drawing.Point(13, 66)
        Me.lbl_nuovolavoro.Name = "lbl_nuovolavoro"
        Me.lbl_nuovolavoro.Size = New System.Drawing.Size(119, 13)
        Me.lbl_nuovolavoro.TabIndex = 216
        Me.lbl_nuovolavoro.Text = "Nome del nuovo libretto"
        '
        'txt_nomelibretto
        '
        Me.txt_nomelibretto.Location = New System.Drawing.Point(11, 82)
        Me.txt_nomelibretto.Name = "txt_nomelibretto"
        Me.txt_nomelibretto.Size = New System.Drawing.Size(261, 20)
        Me.txt_nomelibretto.TabIndex = 217
        '
        'btn_sostituisce
        '
        Me.btn_sostituisce.Image = CType(resources.GetObject("btn_sostituisce.Image"), System.Drawing.Image)
        Me.btn_sostituisce.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_sostituisce.Location = New System.Drawing.Point(23, 185)
        Me.btn_sostituisce.Name = "btn_sostituisce"
        Me.btn_sostituisce.Size = New System.Drawing.Size(261, 40)
        Me.btn_sostituisce.TabIndex = 218
        Me.btn_sostituisce.Text = "&Sostituisce punti"
        Me.btn_sostituisce.UseVisualStyleBackColor = True
        '
        'btnAnnulla
        '
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(24, 256)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(261, 40)
        Me.btnAnnulla.TabIndex = 219
        Me.btnAnnulla.Text = "A&nnulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'PanelNuovo
        '
        Me.PanelNuovo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelNuovo.Controls.Add(Me.txt_estensione)
        Me.PanelNuovo.Controls.Add(Me.lbl_estensione)
        Me.PanelNuovo.Controls.Add(Me.txt_nomelibretto)
        Me.PanelNuovo.Controls.Add(Me.lbl_nuovolavoro)
        Me.PanelNuovo.Controls.Add(Me.btn_nuovolavoro)
        Me.PanelNuovo.Location = New System.Drawing.Point(12, 9)
        Me.PanelNuovo.Name = "PanelNuovo"
        Me.PanelNuovo.Size = New System.Drawing.Size(285, 159)
        Me.PanelNuovo.TabIndex = 220
        '
        'txt_estensione
        '
        Me.txt_estensione.Location = New System.Drawing.Point(11, 125)
        Me.txt_estensione.Name = "txt_estensione"
        Me.txt_estensione.Size = New System.Drawing.Size(261, 20)
        Me.txt_estensione.TabIndex = 219
        '
        'lbl_estensione
        '
        Me.lbl_estensione.AutoSize = True
        Me.lbl_estensione.Location = New System.Drawing.Point(13, 109)
        Me.lbl_estensione.Name = "lbl_estensione"
        Me.lbl_estensione.Size = New System.Drawing.Size(110, 13)
        Me.lbl_estensione.TabIndex = 218
        Me.lbl_estensione.Text = "Estensione nomi punti"
        '
        'frm_prosegue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(309, 314)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelNuovo)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btn_sostituisce)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_prosegue"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Postprocessing"
        Me.PanelNuovo.ResumeLayout(False)
        Me.PanelNuovo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_nuovolavoro As System.Windows.Forms.Button
    Friend WithEvents lbl_nuovolavoro As System.Windows.Forms.Label
    Friend WithEvents txt_nomelibretto As System.Windows.Forms.TextBox
    Friend WithEvents btn_sostituisce As System.Windows.Forms.Button
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents PanelNuovo As System.Windows.Forms.Panel
    Friend WithEvents txt_estensione As System.Windows.Forms.TextBox
    Friend WithEvents lbl_estensione As System.Windows.Forms.Label
End Class
