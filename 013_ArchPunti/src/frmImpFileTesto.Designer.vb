<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImpFileTesto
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImpFileTesto))
        Me.lbl_istruz = New System.Windows.Forms.Label()
        Me.Box0 = New System.Windows.Forms.GroupBox()
        Me.PanelSeparatore = New System.Windows.Forms.Panel()
        Me.op_sep9 = New System.Windows.Forms.RadioButton()
        Me.txt_sep = New System.Windows.Forms.TextBox()
        Me.op_sep7 = New System.Windows.Forms.RadioButton()
        Me.op_sep6 = New System.Windows.Forms.RadioButton()
        Me.op_sep5 = New System.Windows.Forms.RadioButton()
        Me.op_sep4 = New System.Windows.Forms.RadioButton()
        Me.op_sep3 = New System.Windows.Forms.RadioButton()
        Me.op_sep2 = New System.Windows.Forms.RadioButton()
        Me.op_sep1 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ListBoxShow = New System.Windows.Forms.ListBox()
        Me.lbl_file = New System.Windows.Forms.Label()
        Me.btnSelFile = New System.Windows.Forms.Button()
        Me.txt_file = New System.Windows.Forms.TextBox()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.btnAvanti = New System.Windows.Forms.Button()
        Me.Box0.SuspendLayout()
        Me.PanelSeparatore.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_istruz
        '
        Me.lbl_istruz.AutoSize = True
        Me.lbl_istruz.BackColor = System.Drawing.Color.Transparent
        Me.lbl_istruz.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_istruz.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lbl_istruz.Location = New System.Drawing.Point(65, 17)
        Me.lbl_istruz.Name = "lbl_istruz"
        Me.lbl_istruz.Size = New System.Drawing.Size(223, 15)
        Me.lbl_istruz.TabIndex = 31
        Me.lbl_istruz.Text = "Seleziona il file DAT da importare"
        '
        'Box0
        '
        Me.Box0.Controls.Add(Me.PanelSeparatore)
        Me.Box0.Controls.Add(Me.ListBoxShow)
        Me.Box0.Controls.Add(Me.lbl_file)
        Me.Box0.Controls.Add(Me.btnSelFile)
        Me.Box0.Controls.Add(Me.txt_file)
        Me.Box0.Location = New System.Drawing.Point(14, 67)
        Me.Box0.Name = "Box0"
        Me.Box0.Size = New System.Drawing.Size(680, 360)
        Me.Box0.TabIndex = 30
        Me.Box0.TabStop = False
        '
        'PanelSeparatore
        '
        Me.PanelSeparatore.Controls.Add(Me.op_sep9)
        Me.PanelSeparatore.Controls.Add(Me.txt_sep)
        Me.PanelSeparatore.Controls.Add(Me.op_sep7)
        Me.PanelSeparatore.Controls.Add(Me.op_sep6)
        Me.PanelSeparatore.Controls.Add(Me.op_sep5)
        Me.PanelSeparatore.Controls.Add(Me.op_sep4)
        Me.PanelSeparatore.Controls.Add(Me.op_sep3)
        Me.PanelSeparatore.Controls.Add(Me.op_sep2)
        Me.PanelSeparatore.Controls.Add(Me.op_sep1)
        Me.PanelSeparatore.Controls.Add(Me.Label1)
        Me.PanelSeparatore.Location = New System.Drawing.Point(454, 76)
        Me.PanelSeparatore.Name = "PanelSeparatore"
        Me.PanelSeparatore.Size = New System.Drawing.Size(220, 264)
        Me.PanelSeparatore.TabIndex = 33
        '
        'op_sep9
        '
        Me.op_sep9.AutoSize = True
        Me.op_sep9.Location = New System.Drawing.Point(24, 209)
        Me.op_sep9.Name = "op_sep9"
        Me.op_sep9.Size = New System.Drawing.Size(46, 17)
        Me.op_sep9.TabIndex = 23
        Me.op_sep9.Text = "Altro"
        Me.op_sep9.UseVisualStyleBackColor = True
        '
        'txt_sep
        '
        Me.txt_sep.Location = New System.Drawing.Point(83, 208)
        Me.txt_sep.MaxLength = 1
        Me.txt_sep.Name = "txt_sep"
        Me.txt_sep.Size = New System.Drawing.Size(42, 20)
        Me.txt_sep.TabIndex = 22
        '
        'op_sep7
        '
        Me.op_sep7.AutoSize = True
        Me.op_sep7.Location = New System.Drawing.Point(24, 186)
        Me.op_sep7.Name = "op_sep7"
        Me.op_sep7.Size = New System.Drawing.Size(69, 17)
        Me.op_sep7.TabIndex = 20
        Me.op_sep7.Text = "Spazio ( )"
        Me.op_sep7.UseVisualStyleBackColor = True
        '
        'op_sep6
        '
        Me.op_sep6.AutoSize = True
        Me.op_sep6.Location = New System.Drawing.Point(24, 163)
        Me.op_sep6.Name = "op_sep6"
        Me.op_sep6.Size = New System.Drawing.Size(113, 17)
        Me.op_sep6.TabIndex = 19
        Me.op_sep6.Text = "Tabulazione (TAB)"
        Me.op_sep6.UseVisualStyleBackColor = True
        '
        'op_sep5
        '
        Me.op_sep5.AutoSize = True
        Me.op_sep5.Location = New System.Drawing.Point(24, 140)
        Me.op_sep5.Name = "op_sep5"
        Me.op_sep5.Size = New System.Drawing.Size(83, 17)
        Me.op_sep5.TabIndex = 18
        Me.op_sep5.Text = "Due punti (:)"
        Me.op_sep5.UseVisualStyleBackColor = True
        '
        'op_sep4
        '
        Me.op_sep4.AutoSize = True
        Me.op_sep4.Location = New System.Drawing.Point(24, 117)
        Me.op_sep4.Name = "op_sep4"
        Me.op_sep4.Size = New System.Drawing.Size(101, 17)
        Me.op_sep4.TabIndex = 17
        Me.op_sep4.Text = "Barra inversa (\)"
        Me.op_sep4.UseVisualStyleBackColor = True
        '
        'op_sep3
        '
        Me.op_sep3.AutoSize = True
        Me.op_sep3.Location = New System.Drawing.Point(24, 94)
        Me.op_sep3.Name = "op_sep3"
        Me.op_sep3.Size = New System.Drawing.Size(94, 17)
        Me.op_sep3.TabIndex = 16
        Me.op_sep3.Text = "Barra diviso (/)"
        Me.op_sep3.UseVisualStyleBackColor = True
        '
        'op_sep2
        '
        Me.op_sep2.AutoSize = True
        Me.op_sep2.Location = New System.Drawing.Point(24, 71)
        Me.op_sep2.Name = "op_sep2"
        Me.op_sep2.Size = New System.Drawing.Size(109, 17)
        Me.op_sep2.TabIndex = 15
        Me.op_sep2.Text = "Punto e Virgola (;)"
        Me.op_sep2.UseVisualStyleBackColor = True
        '
        'op_sep1
        '
        Me.op_sep1.AutoSize = True
        Me.op_sep1.Checked = True
        Me.op_sep1.Location = New System.Drawing.Point(24, 48)
        Me.op_sep1.Name = "op_sep1"
        Me.op_sep1.Size = New System.Drawing.Size(69, 17)
        Me.op_sep1.TabIndex = 14
        Me.op_sep1.TabStop = True
        Me.op_sep1.Text = "Virgola (,)"
        Me.op_sep1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Imposta il carattere separatore "
        '
        'ListBoxShow
        '
        Me.ListBoxShow.FormattingEnabled = True
        Me.ListBoxShow.Location = New System.Drawing.Point(6, 76)
        Me.ListBoxShow.Name = "ListBoxShow"
        Me.ListBoxShow.Size = New System.Drawing.Size(442, 264)
        Me.ListBoxShow.TabIndex = 5
        '
        'lbl_file
        '
        Me.lbl_file.AutoSize = True
        Me.lbl_file.Location = New System.Drawing.Point(6, 32)
        Me.lbl_file.Name = "lbl_file"
        Me.lbl_file.Size = New System.Drawing.Size(213, 13)
        Me.lbl_file.TabIndex = 4
        Me.lbl_file.Text = "Nome e percorso del file DAT da importare :"
        '
        'btnSelFile
        '
        Me.btnSelFile.Location = New System.Drawing.Point(629, 45)
        Me.btnSelFile.Name = "btnSelFile"
        Me.btnSelFile.Size = New System.Drawing.Size(45, 25)
        Me.btnSelFile.TabIndex = 1
        Me.btnSelFile.Text = ". . ."
        Me.btnSelFile.UseVisualStyleBackColor = True
        '
        'txt_file
        '
        Me.txt_file.Location = New System.Drawing.Point(6, 48)
        Me.txt_file.Name = "txt_file"
        Me.txt_file.Size = New System.Drawing.Size(617, 20)
        Me.txt_file.TabIndex = 0
        '
        'btnAnnulla
        '
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(544, 433)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(150, 40)
        Me.btnAnnulla.TabIndex = 32
        Me.btnAnnulla.Text = "A&nnulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'btnAvanti
        '
        Me.btnAvanti.Image = CType(resources.GetObject("btnAvanti.Image"), System.Drawing.Image)
        Me.btnAvanti.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAvanti.Location = New System.Drawing.Point(388, 433)
        Me.btnAvanti.Name = "btnAvanti"
        Me.btnAvanti.Size = New System.Drawing.Size(150, 40)
        Me.btnAvanti.TabIndex = 29
        Me.btnAvanti.Text = "&Procede"
        Me.btnAvanti.UseVisualStyleBackColor = True
        '
        'frmImpFileTesto
        '
        Me.AcceptButton = Me.btnAvanti
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAnnulla
        Me.ClientSize = New System.Drawing.Size(708, 491)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.lbl_istruz)
        Me.Controls.Add(Me.btnAvanti)
        Me.Controls.Add(Me.Box0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImpFileTesto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmImpFileTesto"
        Me.Box0.ResumeLayout(False)
        Me.Box0.PerformLayout()
        Me.PanelSeparatore.ResumeLayout(False)
        Me.PanelSeparatore.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents lbl_istruz As System.Windows.Forms.Label
    Friend WithEvents btnAvanti As System.Windows.Forms.Button
    Friend WithEvents Box0 As System.Windows.Forms.GroupBox
    Friend WithEvents ListBoxShow As System.Windows.Forms.ListBox
    Friend WithEvents lbl_file As System.Windows.Forms.Label
    Friend WithEvents btnSelFile As System.Windows.Forms.Button
    Friend WithEvents txt_file As System.Windows.Forms.TextBox
    Friend WithEvents PanelSeparatore As System.Windows.Forms.Panel
    Friend WithEvents txt_sep As System.Windows.Forms.TextBox
    Friend WithEvents op_sep7 As System.Windows.Forms.RadioButton
    Friend WithEvents op_sep6 As System.Windows.Forms.RadioButton
    Friend WithEvents op_sep5 As System.Windows.Forms.RadioButton
    Friend WithEvents op_sep4 As System.Windows.Forms.RadioButton
    Friend WithEvents op_sep3 As System.Windows.Forms.RadioButton
    Friend WithEvents op_sep2 As System.Windows.Forms.RadioButton
    Friend WithEvents op_sep1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents op_sep9 As System.Windows.Forms.RadioButton
End Class
