<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTAFWGS84
    Inherits System.Windows.Forms.Form

    'Form sovrascrive il metodo Dispose per pulire l'elenco dei componenti.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTAFWGS84))
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btn_edita = New System.Windows.Forms.Button()
        Me.btn_importa = New System.Windows.Forms.Button()
        Me.btn_elimina = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ListDis = New System.Windows.Forms.ListView()
        Me.lbl_archivio = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProgBar = New System.Windows.Forms.ProgressBar()
        Me.btnDownload = New System.Windows.Forms.Button()
        Me.ListProv = New System.Windows.Forms.ListBox()
        Me.ListURL = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(334, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 13)
        Me.Label8.TabIndex = 71
        Me.Label8.Text = "Lista Province :"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(414, 380)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(120, 40)
        Me.btnClose.TabIndex = 70
        Me.btnClose.Text = "C&hiudi"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btn_edita
        '
        Me.btn_edita.Image = CType(resources.GetObject("btn_edita.Image"), System.Drawing.Image)
        Me.btn_edita.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_edita.Location = New System.Drawing.Point(221, 328)
        Me.btn_edita.Name = "btn_edita"
        Me.btn_edita.Size = New System.Drawing.Size(100, 40)
        Me.btn_edita.TabIndex = 69
        Me.btn_edita.Text = "E&dita"
        Me.btn_edita.UseVisualStyleBackColor = True
        '
        'btn_importa
        '
        Me.btn_importa.Image = CType(resources.GetObject("btn_importa.Image"), System.Drawing.Image)
        Me.btn_importa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_importa.Location = New System.Drawing.Point(9, 328)
        Me.btn_importa.Name = "btn_importa"
        Me.btn_importa.Size = New System.Drawing.Size(100, 40)
        Me.btn_importa.TabIndex = 68
        Me.btn_importa.Text = "&Importa" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Lat. Long."
        Me.btn_importa.UseVisualStyleBackColor = True
        '
        'btn_elimina
        '
        Me.btn_elimina.Image = CType(resources.GetObject("btn_elimina.Image"), System.Drawing.Image)
        Me.btn_elimina.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_elimina.Location = New System.Drawing.Point(115, 328)
        Me.btn_elimina.Name = "btn_elimina"
        Me.btn_elimina.Size = New System.Drawing.Size(100, 40)
        Me.btn_elimina.TabIndex = 67
        Me.btn_elimina.Text = "&Elimina"
        Me.btn_elimina.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label7.Location = New System.Drawing.Point(6, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(320, 15)
        Me.Label7.TabIndex = 66
        Me.Label7.Text = " Archivi dei file TAF in memoria"
        '
        'ListDis
        '
        Me.ListDis.Location = New System.Drawing.Point(6, 24)
        Me.ListDis.Name = "ListDis"
        Me.ListDis.Size = New System.Drawing.Size(320, 298)
        Me.ListDis.TabIndex = 65
        Me.ListDis.UseCompatibleStateImageBehavior = False
        '
        'lbl_archivio
        '
        Me.lbl_archivio.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_archivio.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_archivio.Location = New System.Drawing.Point(334, 6)
        Me.lbl_archivio.Name = "lbl_archivio"
        Me.lbl_archivio.Size = New System.Drawing.Size(200, 15)
        Me.lbl_archivio.TabIndex = 64
        Me.lbl_archivio.Text = "Download da Internet"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(452, 355)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 63
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(329, 355)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(123, 13)
        Me.Label6.TabIndex = 62
        Me.Label6.Text = "Percentuale Completata:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(446, 342)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 13)
        Me.Label4.TabIndex = 61
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(446, 329)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 13)
        Me.Label3.TabIndex = 60
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(329, 342)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 13)
        Me.Label2.TabIndex = 59
        Me.Label2.Text = "Dimensioni Scaricate: "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(329, 329)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "Dimensioni totali: "
        '
        'ProgBar
        '
        Me.ProgBar.Location = New System.Drawing.Point(332, 304)
        Me.ProgBar.Name = "ProgBar"
        Me.ProgBar.Size = New System.Drawing.Size(200, 20)
        Me.ProgBar.TabIndex = 57
        '
        'btnDownload
        '
        Me.btnDownload.Image = CType(resources.GetObject("btnDownload.Image"), System.Drawing.Image)
        Me.btnDownload.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDownload.Location = New System.Drawing.Point(334, 258)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(200, 40)
        Me.btnDownload.TabIndex = 56
        Me.btnDownload.Text = "&Scarica file TAF in WGS84"
        Me.btnDownload.UseVisualStyleBackColor = True
        '
        'ListProv
        '
        Me.ListProv.FormattingEnabled = True
        Me.ListProv.Location = New System.Drawing.Point(334, 40)
        Me.ListProv.Name = "ListProv"
        Me.ListProv.Size = New System.Drawing.Size(200, 212)
        Me.ListProv.TabIndex = 55
        '
        'ListURL
        '
        Me.ListURL.FormattingEnabled = True
        Me.ListURL.Location = New System.Drawing.Point(610, 12)
        Me.ListURL.Name = "ListURL"
        Me.ListURL.Size = New System.Drawing.Size(116, 238)
        Me.ListURL.TabIndex = 72
        Me.ListURL.Visible = False
        '
        'frmTAFWGS84
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(554, 437)
        Me.Controls.Add(Me.ListURL)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btn_edita)
        Me.Controls.Add(Me.btn_importa)
        Me.Controls.Add(Me.btn_elimina)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ListDis)
        Me.Controls.Add(Me.lbl_archivio)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ProgBar)
        Me.Controls.Add(Me.btnDownload)
        Me.Controls.Add(Me.ListProv)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTAFWGS84"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importa TAF in coordinate WGS84"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btn_edita As System.Windows.Forms.Button
    Friend WithEvents btn_importa As System.Windows.Forms.Button
    Friend WithEvents btn_elimina As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ListDis As System.Windows.Forms.ListView
    Friend WithEvents lbl_archivio As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ProgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents ListProv As System.Windows.Forms.ListBox
    Friend WithEvents ListURL As System.Windows.Forms.ListBox

End Class
