<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMisurateWeb
    Inherits System.Windows.Forms.Form

    'Form override dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMisurateWeb))
        Me.ListProv = New System.Windows.Forms.ListBox()
        Me.ListURL = New System.Windows.Forms.ListBox()
        Me.btnDownload = New System.Windows.Forms.Button()
        Me.ProgBar = New System.Windows.Forms.ProgressBar()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_archivio = New System.Windows.Forms.Label()
        Me.ListDis = New System.Windows.Forms.ListView()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btn_importa = New System.Windows.Forms.Button()
        Me.btn_elimina = New System.Windows.Forms.Button()
        Me.btn_edita = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ListProv
        '
        Me.ListProv.FormattingEnabled = True
        Me.ListProv.Location = New System.Drawing.Point(338, 41)
        Me.ListProv.Name = "ListProv"
        Me.ListProv.Size = New System.Drawing.Size(200, 212)
        Me.ListProv.TabIndex = 0
        '
        'ListURL
        '
        Me.ListURL.FormattingEnabled = True
        Me.ListURL.Location = New System.Drawing.Point(589, 27)
        Me.ListURL.Name = "ListURL"
        Me.ListURL.Size = New System.Drawing.Size(116, 238)
        Me.ListURL.TabIndex = 1
        Me.ListURL.Visible = False
        '
        'btnDownload
        '
        Me.btnDownload.Image = CType(resources.GetObject("btnDownload.Image"), System.Drawing.Image)
        Me.btnDownload.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDownload.Location = New System.Drawing.Point(338, 259)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(200, 40)
        Me.btnDownload.TabIndex = 2
        Me.btnDownload.Text = "&Scarica misurate"
        Me.btnDownload.UseVisualStyleBackColor = True
        '
        'ProgBar
        '
        Me.ProgBar.Location = New System.Drawing.Point(338, 305)
        Me.ProgBar.Name = "ProgBar"
        Me.ProgBar.Size = New System.Drawing.Size(200, 20)
        Me.ProgBar.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(456, 357)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(335, 358)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(123, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Percentuale Completata:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(450, 344)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(450, 331)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(335, 345)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Dimensioni Scaricate: "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(335, 332)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Dimensioni totali: "
        '
        'lbl_archivio
        '
        Me.lbl_archivio.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_archivio.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_archivio.Location = New System.Drawing.Point(338, 9)
        Me.lbl_archivio.Name = "lbl_archivio"
        Me.lbl_archivio.Size = New System.Drawing.Size(200, 15)
        Me.lbl_archivio.TabIndex = 30
        Me.lbl_archivio.Text = "Download da Internet"
        '
        'ListDis
        '
        Me.ListDis.Location = New System.Drawing.Point(9, 27)
        Me.ListDis.Name = "ListDis"
        Me.ListDis.Size = New System.Drawing.Size(320, 298)
        Me.ListDis.TabIndex = 31
        Me.ListDis.UseCompatibleStateImageBehavior = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label7.Location = New System.Drawing.Point(9, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(320, 15)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = " Archivi delle misurate in memoria"
        '
        'btn_importa
        '
        Me.btn_importa.Image = CType(resources.GetObject("btn_importa.Image"), System.Drawing.Image)
        Me.btn_importa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_importa.Location = New System.Drawing.Point(9, 331)
        Me.btn_importa.Name = "btn_importa"
        Me.btn_importa.Size = New System.Drawing.Size(100, 40)
        Me.btn_importa.TabIndex = 34
        Me.btn_importa.Text = "&Importa"
        Me.btn_importa.UseVisualStyleBackColor = True
        '
        'btn_elimina
        '
        Me.btn_elimina.Image = CType(resources.GetObject("btn_elimina.Image"), System.Drawing.Image)
        Me.btn_elimina.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_elimina.Location = New System.Drawing.Point(115, 331)
        Me.btn_elimina.Name = "btn_elimina"
        Me.btn_elimina.Size = New System.Drawing.Size(100, 40)
        Me.btn_elimina.TabIndex = 33
        Me.btn_elimina.Text = "&Elimina"
        Me.btn_elimina.UseVisualStyleBackColor = True
        '
        'btn_edita
        '
        Me.btn_edita.Image = CType(resources.GetObject("btn_edita.Image"), System.Drawing.Image)
        Me.btn_edita.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_edita.Location = New System.Drawing.Point(221, 331)
        Me.btn_edita.Name = "btn_edita"
        Me.btn_edita.Size = New System.Drawing.Size(100, 40)
        Me.btn_edita.TabIndex = 35
        Me.btn_edita.Text = "E&dita"
        Me.btn_edita.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(418, 390)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(120, 40)
        Me.btnClose.TabIndex = 36
        Me.btnClose.Text = "C&hiudi"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(338, 27)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 13)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "Lista Province :"
        '
        'frmMisurateWeb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(546, 436)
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
        Me.Controls.Add(Me.ListURL)
        Me.Controls.Add(Me.ListProv)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMisurateWeb"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gestione archivi misurate"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListProv As System.Windows.Forms.ListBox
    Friend WithEvents ListURL As System.Windows.Forms.ListBox
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents ProgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_archivio As System.Windows.Forms.Label
    Friend WithEvents ListDis As System.Windows.Forms.ListView
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btn_importa As System.Windows.Forms.Button
    Friend WithEvents btn_elimina As System.Windows.Forms.Button
    Friend WithEvents btn_edita As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
