<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_numeraPunti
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_numeraPunti))
        Me.lbl_incremento = New System.Windows.Forms.Label
        Me.lbl_nomenuovo = New System.Windows.Forms.Label
        Me.txt_incremento = New System.Windows.Forms.TextBox
        Me.txt_nomenuovo = New System.Windows.Forms.TextBox
        Me.btnAnnulla = New System.Windows.Forms.Button
        Me.btnAvanti = New System.Windows.Forms.Button
        Me.lbl_avviso = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lbl_incremento
        '
        Me.lbl_incremento.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_incremento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_incremento.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_incremento.Location = New System.Drawing.Point(12, 43)
        Me.lbl_incremento.Name = "lbl_incremento"
        Me.lbl_incremento.Size = New System.Drawing.Size(182, 18)
        Me.lbl_incremento.TabIndex = 238
        Me.lbl_incremento.Text = "Incremento"
        Me.lbl_incremento.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_nomenuovo
        '
        Me.lbl_nomenuovo.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_nomenuovo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_nomenuovo.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_nomenuovo.Location = New System.Drawing.Point(12, 15)
        Me.lbl_nomenuovo.Name = "lbl_nomenuovo"
        Me.lbl_nomenuovo.Size = New System.Drawing.Size(182, 18)
        Me.lbl_nomenuovo.TabIndex = 237
        Me.lbl_nomenuovo.Text = "Nome nuovo punto"
        Me.lbl_nomenuovo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_incremento
        '
        Me.txt_incremento.Location = New System.Drawing.Point(200, 43)
        Me.txt_incremento.Name = "txt_incremento"
        Me.txt_incremento.Size = New System.Drawing.Size(182, 20)
        Me.txt_incremento.TabIndex = 236
        '
        'txt_nomenuovo
        '
        Me.txt_nomenuovo.Location = New System.Drawing.Point(200, 15)
        Me.txt_nomenuovo.Name = "txt_nomenuovo"
        Me.txt_nomenuovo.Size = New System.Drawing.Size(182, 20)
        Me.txt_nomenuovo.TabIndex = 235
        '
        'btnAnnulla
        '
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(232, 108)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(150, 40)
        Me.btnAnnulla.TabIndex = 240
        Me.btnAnnulla.Text = "A&nnulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'btnAvanti
        '
        Me.btnAvanti.Image = CType(resources.GetObject("btnAvanti.Image"), System.Drawing.Image)
        Me.btnAvanti.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAvanti.Location = New System.Drawing.Point(12, 108)
        Me.btnAvanti.Name = "btnAvanti"
        Me.btnAvanti.Size = New System.Drawing.Size(150, 40)
        Me.btnAvanti.TabIndex = 239
        Me.btnAvanti.Text = "&Procede"
        Me.btnAvanti.UseVisualStyleBackColor = True
        '
        'lbl_avviso
        '
        Me.lbl_avviso.ForeColor = System.Drawing.Color.Red
        Me.lbl_avviso.Location = New System.Drawing.Point(12, 74)
        Me.lbl_avviso.Name = "lbl_avviso"
        Me.lbl_avviso.Size = New System.Drawing.Size(371, 22)
        Me.lbl_avviso.TabIndex = 241
        Me.lbl_avviso.Text = "ATTENZIONE: non verrà controllata la presenza di nomi esistenti"
        Me.lbl_avviso.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frm_numeraPunti
        '
        Me.AcceptButton = Me.btnAvanti
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAnnulla
        Me.ClientSize = New System.Drawing.Size(394, 161)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_avviso)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnAvanti)
        Me.Controls.Add(Me.lbl_incremento)
        Me.Controls.Add(Me.lbl_nomenuovo)
        Me.Controls.Add(Me.txt_incremento)
        Me.Controls.Add(Me.txt_nomenuovo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_numeraPunti"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rinomina punti selezionati"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_incremento As System.Windows.Forms.Label
    Friend WithEvents lbl_nomenuovo As System.Windows.Forms.Label
    Friend WithEvents txt_incremento As System.Windows.Forms.TextBox
    Friend WithEvents txt_nomenuovo As System.Windows.Forms.TextBox
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents btnAvanti As System.Windows.Forms.Button
    Friend WithEvents lbl_avviso As System.Windows.Forms.Label
End Class
