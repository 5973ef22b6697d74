<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_controllaNome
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_controllaNome))
        Me.lbl_nomevecchio = New System.Windows.Forms.Label()
        Me.lbl_nomenuovo = New System.Windows.Forms.Label()
        Me.txt_nomevecchio = New System.Windows.Forms.TextBox()
        Me.txt_nomenuovo = New System.Windows.Forms.TextBox()
        Me.lbl_avviso = New System.Windows.Forms.Label()
        Me.chk_assegnaselezionato = New System.Windows.Forms.CheckBox()
        Me.chk_assegnatuttiosservati = New System.Windows.Forms.CheckBox()
        Me.chk_assegnatuttestazioni = New System.Windows.Forms.CheckBox()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.btnAvanti = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_nomevecchio
        '
        Me.lbl_nomevecchio.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_nomevecchio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_nomevecchio.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_nomevecchio.Location = New System.Drawing.Point(12, 37)
        Me.lbl_nomevecchio.Name = "lbl_nomevecchio"
        Me.lbl_nomevecchio.Size = New System.Drawing.Size(182, 18)
        Me.lbl_nomevecchio.TabIndex = 234
        Me.lbl_nomevecchio.Text = "Nome vecchio punto"
        Me.lbl_nomevecchio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_nomenuovo
        '
        Me.lbl_nomenuovo.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_nomenuovo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_nomenuovo.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_nomenuovo.Location = New System.Drawing.Point(12, 9)
        Me.lbl_nomenuovo.Name = "lbl_nomenuovo"
        Me.lbl_nomenuovo.Size = New System.Drawing.Size(182, 18)
        Me.lbl_nomenuovo.TabIndex = 233
        Me.lbl_nomenuovo.Text = "Nome nuovo punto"
        Me.lbl_nomenuovo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_nomevecchio
        '
        Me.txt_nomevecchio.Location = New System.Drawing.Point(200, 37)
        Me.txt_nomevecchio.Name = "txt_nomevecchio"
        Me.txt_nomevecchio.ReadOnly = True
        Me.txt_nomevecchio.Size = New System.Drawing.Size(182, 20)
        Me.txt_nomevecchio.TabIndex = 232
        '
        'txt_nomenuovo
        '
        Me.txt_nomenuovo.Location = New System.Drawing.Point(200, 9)
        Me.txt_nomenuovo.Name = "txt_nomenuovo"
        Me.txt_nomenuovo.ReadOnly = True
        Me.txt_nomenuovo.Size = New System.Drawing.Size(182, 20)
        Me.txt_nomenuovo.TabIndex = 231
        '
        'lbl_avviso
        '
        Me.lbl_avviso.Location = New System.Drawing.Point(10, 71)
        Me.lbl_avviso.Name = "lbl_avviso"
        Me.lbl_avviso.Size = New System.Drawing.Size(371, 22)
        Me.lbl_avviso.TabIndex = 235
        Me.lbl_avviso.Text = "warning"
        Me.lbl_avviso.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chk_assegnaselezionato
        '
        Me.chk_assegnaselezionato.AutoSize = True
        Me.chk_assegnaselezionato.Checked = True
        Me.chk_assegnaselezionato.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_assegnaselezionato.Enabled = False
        Me.chk_assegnaselezionato.Location = New System.Drawing.Point(17, 109)
        Me.chk_assegnaselezionato.Name = "chk_assegnaselezionato"
        Me.chk_assegnaselezionato.Size = New System.Drawing.Size(255, 17)
        Me.chk_assegnaselezionato.TabIndex = 236
        Me.chk_assegnaselezionato.Text = "Assegna il nuovo nome solo al punto selezionato"
        Me.chk_assegnaselezionato.UseVisualStyleBackColor = True
        '
        'chk_assegnatuttiosservati
        '
        Me.chk_assegnatuttiosservati.AutoSize = True
        Me.chk_assegnatuttiosservati.Location = New System.Drawing.Point(16, 136)
        Me.chk_assegnatuttiosservati.Name = "chk_assegnatuttiosservati"
        Me.chk_assegnatuttiosservati.Size = New System.Drawing.Size(278, 17)
        Me.chk_assegnatuttiosservati.TabIndex = 237
        Me.chk_assegnatuttiosservati.Text = "Assegna il nuovo nome a tuti i punti osservati di nome"
        Me.chk_assegnatuttiosservati.UseVisualStyleBackColor = True
        '
        'chk_assegnatuttestazioni
        '
        Me.chk_assegnatuttestazioni.AutoSize = True
        Me.chk_assegnatuttestazioni.Location = New System.Drawing.Point(16, 165)
        Me.chk_assegnatuttestazioni.Name = "chk_assegnatuttestazioni"
        Me.chk_assegnatuttestazioni.Size = New System.Drawing.Size(255, 17)
        Me.chk_assegnatuttestazioni.TabIndex = 238
        Me.chk_assegnatuttestazioni.Text = "Assegna il nuovo nome a tute le stazioni di nome"
        Me.chk_assegnatuttestazioni.UseVisualStyleBackColor = True
        '
        'btnAnnulla
        '
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(232, 209)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(150, 40)
        Me.btnAnnulla.TabIndex = 216
        Me.btnAnnulla.Text = "A&nnulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'btnAvanti
        '
        Me.btnAvanti.Image = CType(resources.GetObject("btnAvanti.Image"), System.Drawing.Image)
        Me.btnAvanti.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAvanti.Location = New System.Drawing.Point(12, 209)
        Me.btnAvanti.Name = "btnAvanti"
        Me.btnAvanti.Size = New System.Drawing.Size(150, 40)
        Me.btnAvanti.TabIndex = 215
        Me.btnAvanti.Text = "&Procede"
        Me.btnAvanti.UseVisualStyleBackColor = True
        '
        'frm_controllaNome
        '
        Me.AcceptButton = Me.btnAvanti
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAnnulla
        Me.ClientSize = New System.Drawing.Size(394, 261)
        Me.ControlBox = False
        Me.Controls.Add(Me.chk_assegnatuttestazioni)
        Me.Controls.Add(Me.chk_assegnatuttiosservati)
        Me.Controls.Add(Me.chk_assegnaselezionato)
        Me.Controls.Add(Me.lbl_avviso)
        Me.Controls.Add(Me.lbl_nomevecchio)
        Me.Controls.Add(Me.lbl_nomenuovo)
        Me.Controls.Add(Me.txt_nomevecchio)
        Me.Controls.Add(Me.txt_nomenuovo)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnAvanti)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_controllaNome"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Controllo punto"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents btnAvanti As System.Windows.Forms.Button
    Friend WithEvents lbl_nomevecchio As System.Windows.Forms.Label
    Friend WithEvents lbl_nomenuovo As System.Windows.Forms.Label
    Friend WithEvents txt_nomevecchio As System.Windows.Forms.TextBox
    Friend WithEvents txt_nomenuovo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_avviso As System.Windows.Forms.Label
    Friend WithEvents chk_assegnaselezionato As System.Windows.Forms.CheckBox
    Friend WithEvents chk_assegnatuttiosservati As System.Windows.Forms.CheckBox
    Friend WithEvents chk_assegnatuttestazioni As System.Windows.Forms.CheckBox
End Class
