<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_sister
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_sister))
        Me.WebBrowser = New System.Windows.Forms.WebBrowser()
        Me.BtnInser = New System.Windows.Forms.Button()
        Me.ListUtenti = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.LblURL = New System.Windows.Forms.Label()
        Me.LblConn = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'WebBrowser
        '
        Me.WebBrowser.Location = New System.Drawing.Point(6, 50)
        Me.WebBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser.Name = "WebBrowser"
        Me.WebBrowser.Size = New System.Drawing.Size(871, 443)
        Me.WebBrowser.TabIndex = 0
        '
        'BtnInser
        '
        Me.BtnInser.Image = CType(resources.GetObject("BtnInser.Image"), System.Drawing.Image)
        Me.BtnInser.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnInser.Location = New System.Drawing.Point(323, 3)
        Me.BtnInser.Name = "BtnInser"
        Me.BtnInser.Size = New System.Drawing.Size(165, 44)
        Me.BtnInser.TabIndex = 1
        Me.BtnInser.Text = "Accedi a Sister"
        Me.BtnInser.UseVisualStyleBackColor = True
        '
        'ListUtenti
        '
        Me.ListUtenti.FormattingEnabled = True
        Me.ListUtenti.Location = New System.Drawing.Point(137, 16)
        Me.ListUtenti.Name = "ListUtenti"
        Me.ListUtenti.Size = New System.Drawing.Size(180, 21)
        Me.ListUtenti.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(6, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 41)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Tecnico abilitato ="
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnClose
        '
        Me.BtnClose.Image = CType(resources.GetObject("BtnClose.Image"), System.Drawing.Image)
        Me.BtnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClose.Location = New System.Drawing.Point(494, 3)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(165, 44)
        Me.BtnClose.TabIndex = 4
        Me.BtnClose.Text = "Fine sessione"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'LblURL
        '
        Me.LblURL.AutoSize = True
        Me.LblURL.BackColor = System.Drawing.SystemColors.Info
        Me.LblURL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblURL.Location = New System.Drawing.Point(766, 19)
        Me.LblURL.Name = "LblURL"
        Me.LblURL.Size = New System.Drawing.Size(41, 15)
        Me.LblURL.TabIndex = 5
        Me.LblURL.Text = "Label2"
        '
        'LblConn
        '
        Me.LblConn.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LblConn.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblConn.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LblConn.Image = CType(resources.GetObject("LblConn.Image"), System.Drawing.Image)
        Me.LblConn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LblConn.Location = New System.Drawing.Point(664, 5)
        Me.LblConn.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblConn.Name = "LblConn"
        Me.LblConn.Size = New System.Drawing.Size(96, 41)
        Me.LblConn.TabIndex = 6
        Me.LblConn.Text = "Connesso"
        Me.LblConn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblConn.Visible = False
        '
        'frm_sister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ClientSize = New System.Drawing.Size(889, 502)
        Me.Controls.Add(Me.LblConn)
        Me.Controls.Add(Me.LblURL)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListUtenti)
        Me.Controls.Add(Me.BtnInser)
        Me.Controls.Add(Me.WebBrowser)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_sister"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Presentazione documenti su Sister"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WebBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents BtnInser As System.Windows.Forms.Button
    Friend WithEvents ListUtenti As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents LblURL As System.Windows.Forms.Label
    Friend WithEvents LblConn As System.Windows.Forms.Label
End Class
