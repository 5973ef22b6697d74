<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBloccoRel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormBloccoRel))
        Me.LblTit1 = New System.Windows.Forms.Label()
        Me.TxtTitolo = New System.Windows.Forms.TextBox()
        Me.TxtContBloccoRel = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnConf = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LblTit1
        '
        Me.LblTit1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LblTit1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LblTit1.Location = New System.Drawing.Point(12, 9)
        Me.LblTit1.Name = "LblTit1"
        Me.LblTit1.Size = New System.Drawing.Size(350, 15)
        Me.LblTit1.TabIndex = 33
        Me.LblTit1.Text = "Titolo del blocco relazione :"
        '
        'TxtTitolo
        '
        Me.TxtTitolo.Location = New System.Drawing.Point(12, 27)
        Me.TxtTitolo.Name = "TxtTitolo"
        Me.TxtTitolo.Size = New System.Drawing.Size(350, 20)
        Me.TxtTitolo.TabIndex = 34
        '
        'TxtContBloccoRel
        '
        Me.TxtContBloccoRel.Location = New System.Drawing.Point(12, 85)
        Me.TxtContBloccoRel.Multiline = True
        Me.TxtContBloccoRel.Name = "TxtContBloccoRel"
        Me.TxtContBloccoRel.Size = New System.Drawing.Size(350, 150)
        Me.TxtContBloccoRel.TabIndex = 36
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label1.Location = New System.Drawing.Point(12, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(350, 15)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Contenuto del blocco relazione :"
        '
        'BtnClose
        '
        Me.BtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClose.Image = CType(resources.GetObject("BtnClose.Image"), System.Drawing.Image)
        Me.BtnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClose.Location = New System.Drawing.Point(121, 245)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(115, 40)
        Me.BtnClose.TabIndex = 37
        Me.BtnClose.Text = "&Annulla"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'BtnConf
        '
        Me.BtnConf.Image = CType(resources.GetObject("BtnConf.Image"), System.Drawing.Image)
        Me.BtnConf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnConf.Location = New System.Drawing.Point(242, 245)
        Me.BtnConf.Name = "BtnConf"
        Me.BtnConf.Size = New System.Drawing.Size(120, 40)
        Me.BtnConf.TabIndex = 60
        Me.BtnConf.Text = "&Conferma"
        Me.BtnConf.UseVisualStyleBackColor = True
        '
        'FormBloccoRel
        '
        Me.AcceptButton = Me.BtnConf
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnClose
        Me.ClientSize = New System.Drawing.Size(377, 298)
        Me.ControlBox = False
        Me.Controls.Add(Me.BtnConf)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.TxtContBloccoRel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtTitolo)
        Me.Controls.Add(Me.LblTit1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormBloccoRel"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Blocco relazione"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblTit1 As System.Windows.Forms.Label
    Friend WithEvents TxtTitolo As System.Windows.Forms.TextBox
    Friend WithEvents TxtContBloccoRel As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents BtnConf As System.Windows.Forms.Button
End Class
