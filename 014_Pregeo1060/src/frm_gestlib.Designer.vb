<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_gestlib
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
        Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_gestlib))
		Me.TreeLib = New System.Windows.Forms.TreeView()
		Me.ImgTree = New System.Windows.Forms.ImageList(Me.components)
		Me.btn_close = New System.Windows.Forms.Button()
		Me.tabDati = New System.Windows.Forms.TabControl()
		Me.SubTabGen = New System.Windows.Forms.TabPage()
		Me.BtnElimLib = New System.Windows.Forms.Button()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.txt_diagnostici = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.lbl_anno = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.lbl_prot = New System.Windows.Forms.Label()
		Me.SubTabDat = New System.Windows.Forms.TabPage()
		Me.BtnStampaDAT = New System.Windows.Forms.Button()
		Me.BtnSaveDAT = New System.Windows.Forms.Button()
		Me.txtDAT = New System.Windows.Forms.TextBox()
		Me.tabCoord = New System.Windows.Forms.TabPage()
		Me.ListCoord = New System.Windows.Forms.ListView()
		Me.TabEdm = New System.Windows.Forms.TabPage()
		Me.BtnAnteEdm = New System.Windows.Forms.Button()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.lbl_emp = New System.Windows.Forms.Label()
		Me.txtEdm = New System.Windows.Forms.TextBox()
		Me.TabEMF = New System.Windows.Forms.TabPage()
		Me.LblEMF = New System.Windows.Forms.Label()
		Me.BtnStampa = New System.Windows.Forms.Button()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.ListSchemi = New System.Windows.Forms.ComboBox()
		Me.PicEMF = New System.Windows.Forms.PictureBox()
		Me.lbl_archivio = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.btn_importa = New System.Windows.Forms.Button()
		Me.CheckBoxBase = New System.Windows.Forms.CheckBox()
		Me.tabDati.SuspendLayout
		Me.SubTabGen.SuspendLayout
		Me.SubTabDat.SuspendLayout
		Me.tabCoord.SuspendLayout
		Me.TabEdm.SuspendLayout
		Me.TabEMF.SuspendLayout
		CType(Me.PicEMF,System.ComponentModel.ISupportInitialize).BeginInit
		Me.SuspendLayout
		'
		'TreeLib
		'
		Me.TreeLib.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TreeLib.HideSelection = false
		Me.TreeLib.ImageIndex = 0
		Me.TreeLib.ImageList = Me.ImgTree
		Me.TreeLib.Location = New System.Drawing.Point(9, 27)
		Me.TreeLib.Name = "TreeLib"
		Me.TreeLib.SelectedImageIndex = 0
		Me.TreeLib.Size = New System.Drawing.Size(196, 460)
		Me.TreeLib.TabIndex = 0
		'
		'ImgTree
		'
		Me.ImgTree.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
		Me.ImgTree.ImageSize = New System.Drawing.Size(16, 16)
		Me.ImgTree.TransparentColor = System.Drawing.Color.Transparent
		'
		'btn_close
		'
		Me.btn_close.Image = CType(resources.GetObject("btn_close.Image"),System.Drawing.Image)
		Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btn_close.Location = New System.Drawing.Point(636, 493)
		Me.btn_close.Name = "btn_close"
		Me.btn_close.Size = New System.Drawing.Size(115, 40)
		Me.btn_close.TabIndex = 1
		Me.btn_close.Text = "C&hiudi"
		Me.btn_close.UseVisualStyleBackColor = true
		'
		'tabDati
		'
		Me.tabDati.Controls.Add(Me.SubTabGen)
		Me.tabDati.Controls.Add(Me.SubTabDat)
		Me.tabDati.Controls.Add(Me.tabCoord)
		Me.tabDati.Controls.Add(Me.TabEdm)
		Me.tabDati.Controls.Add(Me.TabEMF)
		Me.tabDati.Location = New System.Drawing.Point(214, 27)
		Me.tabDati.Name = "tabDati"
		Me.tabDati.SelectedIndex = 0
		Me.tabDati.Size = New System.Drawing.Size(537, 460)
		Me.tabDati.TabIndex = 2
		'
		'SubTabGen
		'
		Me.SubTabGen.Controls.Add(Me.BtnElimLib)
		Me.SubTabGen.Controls.Add(Me.Label2)
		Me.SubTabGen.Controls.Add(Me.txt_diagnostici)
		Me.SubTabGen.Controls.Add(Me.Label4)
		Me.SubTabGen.Controls.Add(Me.lbl_anno)
		Me.SubTabGen.Controls.Add(Me.Label3)
		Me.SubTabGen.Controls.Add(Me.lbl_prot)
		Me.SubTabGen.Location = New System.Drawing.Point(4, 22)
		Me.SubTabGen.Name = "SubTabGen"
		Me.SubTabGen.Padding = New System.Windows.Forms.Padding(3)
		Me.SubTabGen.Size = New System.Drawing.Size(529, 434)
		Me.SubTabGen.TabIndex = 0
		Me.SubTabGen.Text = "Dati generali"
		Me.SubTabGen.UseVisualStyleBackColor = true
		'
		'BtnElimLib
		'
		Me.BtnElimLib.Image = CType(resources.GetObject("BtnElimLib.Image"),System.Drawing.Image)
		Me.BtnElimLib.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BtnElimLib.Location = New System.Drawing.Point(398, 388)
		Me.BtnElimLib.Name = "BtnElimLib"
		Me.BtnElimLib.Size = New System.Drawing.Size(125, 40)
		Me.BtnElimLib.TabIndex = 6
		Me.BtnElimLib.Text = "Cancella libretto"
		Me.BtnElimLib.UseVisualStyleBackColor = true
		Me.BtnElimLib.Visible = false
		'
		'Label2
		'
		Me.Label2.AutoSize = true
		Me.Label2.Location = New System.Drawing.Point(6, 43)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(128, 13)
		Me.Label2.TabIndex = 5
		Me.Label2.Text = "Diagnostici elaborazione :"
		'
		'txt_diagnostici
		'
		Me.txt_diagnostici.Location = New System.Drawing.Point(9, 59)
		Me.txt_diagnostici.Multiline = true
		Me.txt_diagnostici.Name = "txt_diagnostici"
		Me.txt_diagnostici.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.txt_diagnostici.Size = New System.Drawing.Size(514, 323)
		Me.txt_diagnostici.TabIndex = 4
		Me.txt_diagnostici.WordWrap = false
		'
		'Label4
		'
		Me.Label4.AutoSize = true
		Me.Label4.Location = New System.Drawing.Point(202, 16)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(38, 13)
		Me.Label4.TabIndex = 3
		Me.Label4.Text = "Anno :"
		'
		'lbl_anno
		'
		Me.lbl_anno.BackColor = System.Drawing.SystemColors.Info
		Me.lbl_anno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lbl_anno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.lbl_anno.Location = New System.Drawing.Point(246, 9)
		Me.lbl_anno.Name = "lbl_anno"
		Me.lbl_anno.Size = New System.Drawing.Size(110, 20)
		Me.lbl_anno.TabIndex = 2
		'
		'Label3
		'
		Me.Label3.AutoSize = true
		Me.Label3.Location = New System.Drawing.Point(6, 16)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(60, 13)
		Me.Label3.TabIndex = 1
		Me.Label3.Text = "Protocollo :"
		'
		'lbl_prot
		'
		Me.lbl_prot.BackColor = System.Drawing.SystemColors.Info
		Me.lbl_prot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lbl_prot.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.lbl_prot.Location = New System.Drawing.Point(72, 9)
		Me.lbl_prot.Name = "lbl_prot"
		Me.lbl_prot.Size = New System.Drawing.Size(110, 20)
		Me.lbl_prot.TabIndex = 0
		'
		'SubTabDat
		'
		Me.SubTabDat.Controls.Add(Me.BtnStampaDAT)
		Me.SubTabDat.Controls.Add(Me.BtnSaveDAT)
		Me.SubTabDat.Controls.Add(Me.txtDAT)
		Me.SubTabDat.Location = New System.Drawing.Point(4, 22)
		Me.SubTabDat.Name = "SubTabDat"
		Me.SubTabDat.Padding = New System.Windows.Forms.Padding(3)
		Me.SubTabDat.Size = New System.Drawing.Size(529, 434)
		Me.SubTabDat.TabIndex = 1
		Me.SubTabDat.Text = "Libretto DAT"
		Me.SubTabDat.UseVisualStyleBackColor = true
		'
		'BtnStampaDAT
		'
		Me.BtnStampaDAT.Location = New System.Drawing.Point(287, 398)
		Me.BtnStampaDAT.Name = "BtnStampaDAT"
		Me.BtnStampaDAT.Size = New System.Drawing.Size(115, 30)
		Me.BtnStampaDAT.TabIndex = 32
		Me.BtnStampaDAT.Text = "S&tampa file DAT"
		Me.BtnStampaDAT.UseVisualStyleBackColor = true
		'
		'BtnSaveDAT
		'
		Me.BtnSaveDAT.Location = New System.Drawing.Point(408, 398)
		Me.BtnSaveDAT.Name = "BtnSaveDAT"
		Me.BtnSaveDAT.Size = New System.Drawing.Size(115, 30)
		Me.BtnSaveDAT.TabIndex = 1
		Me.BtnSaveDAT.Text = "&Salva file DAT"
		Me.BtnSaveDAT.UseVisualStyleBackColor = true
		'
		'txtDAT
		'
		Me.txtDAT.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.txtDAT.Location = New System.Drawing.Point(6, 6)
		Me.txtDAT.Multiline = true
		Me.txtDAT.Name = "txtDAT"
		Me.txtDAT.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.txtDAT.Size = New System.Drawing.Size(517, 386)
		Me.txtDAT.TabIndex = 0
		Me.txtDAT.WordWrap = false
		'
		'tabCoord
		'
		Me.tabCoord.Controls.Add(Me.ListCoord)
		Me.tabCoord.Location = New System.Drawing.Point(4, 22)
		Me.tabCoord.Name = "tabCoord"
		Me.tabCoord.Padding = New System.Windows.Forms.Padding(3)
		Me.tabCoord.Size = New System.Drawing.Size(529, 434)
		Me.tabCoord.TabIndex = 2
		Me.tabCoord.Text = "Coordinate punti"
		Me.tabCoord.UseVisualStyleBackColor = true
		'
		'ListCoord
		'
		Me.ListCoord.Location = New System.Drawing.Point(6, 6)
		Me.ListCoord.Name = "ListCoord"
		Me.ListCoord.Size = New System.Drawing.Size(517, 422)
		Me.ListCoord.TabIndex = 0
		Me.ListCoord.UseCompatibleStateImageBehavior = false
		'
		'TabEdm
		'
		Me.TabEdm.Controls.Add(Me.BtnAnteEdm)
		Me.TabEdm.Controls.Add(Me.Label5)
		Me.TabEdm.Controls.Add(Me.lbl_emp)
		Me.TabEdm.Controls.Add(Me.txtEdm)
		Me.TabEdm.Location = New System.Drawing.Point(4, 22)
		Me.TabEdm.Name = "TabEdm"
		Me.TabEdm.Padding = New System.Windows.Forms.Padding(3)
		Me.TabEdm.Size = New System.Drawing.Size(529, 434)
		Me.TabEdm.TabIndex = 3
		Me.TabEdm.Text = "Estratto digitale"
		Me.TabEdm.UseVisualStyleBackColor = true
		'
		'BtnAnteEdm
		'
		Me.BtnAnteEdm.Image = CType(resources.GetObject("BtnAnteEdm.Image"),System.Drawing.Image)
		Me.BtnAnteEdm.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BtnAnteEdm.Location = New System.Drawing.Point(6, 400)
		Me.BtnAnteEdm.Name = "BtnAnteEdm"
		Me.BtnAnteEdm.Size = New System.Drawing.Size(120, 30)
		Me.BtnAnteEdm.TabIndex = 32
		Me.BtnAnteEdm.Text = "Anteprima"
		Me.BtnAnteEdm.UseVisualStyleBackColor = true
		'
		'Label5
		'
		Me.Label5.AutoSize = true
		Me.Label5.Location = New System.Drawing.Point(7, 10)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(103, 13)
		Me.Label5.TabIndex = 3
		Me.Label5.Text = "File EMP associato :"
		'
		'lbl_emp
		'
		Me.lbl_emp.BackColor = System.Drawing.SystemColors.Info
		Me.lbl_emp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lbl_emp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.lbl_emp.Location = New System.Drawing.Point(116, 7)
		Me.lbl_emp.Name = "lbl_emp"
		Me.lbl_emp.Size = New System.Drawing.Size(407, 20)
		Me.lbl_emp.TabIndex = 2
		'
		'txtEdm
		'
		Me.txtEdm.Location = New System.Drawing.Point(6, 38)
		Me.txtEdm.Multiline = true
		Me.txtEdm.Name = "txtEdm"
		Me.txtEdm.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.txtEdm.Size = New System.Drawing.Size(517, 357)
		Me.txtEdm.TabIndex = 0
		'
		'TabEMF
		'
		Me.TabEMF.Controls.Add(Me.LblEMF)
		Me.TabEMF.Controls.Add(Me.BtnStampa)
		Me.TabEMF.Controls.Add(Me.Label6)
		Me.TabEMF.Controls.Add(Me.ListSchemi)
		Me.TabEMF.Controls.Add(Me.PicEMF)
		Me.TabEMF.Location = New System.Drawing.Point(4, 22)
		Me.TabEMF.Name = "TabEMF"
		Me.TabEMF.Size = New System.Drawing.Size(529, 434)
		Me.TabEMF.TabIndex = 4
		Me.TabEMF.Text = "Schemi"
		Me.TabEMF.UseVisualStyleBackColor = true
		'
		'LblEMF
		'
		Me.LblEMF.AutoSize = true
		Me.LblEMF.Location = New System.Drawing.Point(293, 11)
		Me.LblEMF.Name = "LblEMF"
		Me.LblEMF.Size = New System.Drawing.Size(77, 13)
		Me.LblEMF.TabIndex = 6
		Me.LblEMF.Text = "file emf stampa"
		Me.LblEMF.Visible = false
		'
		'BtnStampa
		'
		Me.BtnStampa.Image = CType(resources.GetObject("BtnStampa.Image"),System.Drawing.Image)
		Me.BtnStampa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BtnStampa.Location = New System.Drawing.Point(349, 34)
		Me.BtnStampa.Name = "BtnStampa"
		Me.BtnStampa.Size = New System.Drawing.Size(115, 40)
		Me.BtnStampa.TabIndex = 5
		Me.BtnStampa.Text = "&Stampa"
		Me.BtnStampa.UseVisualStyleBackColor = true
		'
		'Label6
		'
		Me.Label6.AutoSize = true
		Me.Label6.Location = New System.Drawing.Point(6, 10)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(134, 13)
		Me.Label6.TabIndex = 4
		Me.Label6.Text = "Schemi inseriti nel libretto ="
		'
		'ListSchemi
		'
		Me.ListSchemi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ListSchemi.FormattingEnabled = true
		Me.ListSchemi.Location = New System.Drawing.Point(146, 7)
		Me.ListSchemi.Name = "ListSchemi"
		Me.ListSchemi.Size = New System.Drawing.Size(132, 21)
		Me.ListSchemi.TabIndex = 1
		'
		'PicEMF
		'
		Me.PicEMF.BackColor = System.Drawing.SystemColors.Control
		Me.PicEMF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PicEMF.Location = New System.Drawing.Point(6, 34)
		Me.PicEMF.Name = "PicEMF"
		Me.PicEMF.Size = New System.Drawing.Size(272, 397)
		Me.PicEMF.TabIndex = 0
		Me.PicEMF.TabStop = false
		'
		'lbl_archivio
		'
		Me.lbl_archivio.BackColor = System.Drawing.SystemColors.ControlDarkDark
		Me.lbl_archivio.ForeColor = System.Drawing.SystemColors.ControlLightLight
		Me.lbl_archivio.Location = New System.Drawing.Point(9, 9)
		Me.lbl_archivio.Name = "lbl_archivio"
		Me.lbl_archivio.Size = New System.Drawing.Size(196, 15)
		Me.lbl_archivio.TabIndex = 29
		Me.lbl_archivio.Text = " Archivio libretti Pregeo"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.ControlDarkDark
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlLightLight
		Me.Label1.Location = New System.Drawing.Point(215, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(536, 15)
		Me.Label1.TabIndex = 30
		Me.Label1.Text = " Dati libretto Pregeo selezionato"
		'
		'btn_importa
		'
		Me.btn_importa.Image = CType(resources.GetObject("btn_importa.Image"),System.Drawing.Image)
		Me.btn_importa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btn_importa.Location = New System.Drawing.Point(515, 493)
		Me.btn_importa.Name = "btn_importa"
		Me.btn_importa.Size = New System.Drawing.Size(115, 40)
		Me.btn_importa.TabIndex = 31
		Me.btn_importa.Text = "&Importa"
		Me.btn_importa.UseVisualStyleBackColor = true
		Me.btn_importa.Visible = false
		'
		'CheckBoxBase
		'
		Me.CheckBoxBase.AutoSize = true
		Me.CheckBoxBase.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.CheckBoxBase.Location = New System.Drawing.Point(335, 506)
		Me.CheckBoxBase.Name = "CheckBoxBase"
		Me.CheckBoxBase.Size = New System.Drawing.Size(163, 17)
		Me.CheckBoxBase.TabIndex = 32
		Me.CheckBoxBase.Text = "Visulizza layer delle basi GPS"
		Me.CheckBoxBase.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.CheckBoxBase.UseVisualStyleBackColor = true
		'
		'frm_gestlib
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(759, 541)
		Me.ControlBox = false
		Me.Controls.Add(Me.CheckBoxBase)
		Me.Controls.Add(Me.btn_importa)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.lbl_archivio)
		Me.Controls.Add(Me.tabDati)
		Me.Controls.Add(Me.btn_close)
		Me.Controls.Add(Me.TreeLib)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Name = "frm_gestlib"
		Me.ShowInTaskbar = false
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Gestione libretti Pregeo"
		Me.tabDati.ResumeLayout(false)
		Me.SubTabGen.ResumeLayout(false)
		Me.SubTabGen.PerformLayout
		Me.SubTabDat.ResumeLayout(false)
		Me.SubTabDat.PerformLayout
		Me.tabCoord.ResumeLayout(false)
		Me.TabEdm.ResumeLayout(false)
		Me.TabEdm.PerformLayout
		Me.TabEMF.ResumeLayout(false)
		Me.TabEMF.PerformLayout
		CType(Me.PicEMF,System.ComponentModel.ISupportInitialize).EndInit
		Me.ResumeLayout(false)
		Me.PerformLayout

End Sub
	Friend WithEvents TreeLib As System.Windows.Forms.TreeView
    Friend WithEvents ImgTree As System.Windows.Forms.ImageList
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents tabDati As System.Windows.Forms.TabControl
    Friend WithEvents SubTabGen As System.Windows.Forms.TabPage
    Friend WithEvents SubTabDat As System.Windows.Forms.TabPage
    Friend WithEvents txtDAT As System.Windows.Forms.TextBox
    Friend WithEvents tabCoord As System.Windows.Forms.TabPage
    Friend WithEvents ListCoord As System.Windows.Forms.ListView
	Friend WithEvents lbl_archivio As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_importa As System.Windows.Forms.Button
    Friend WithEvents lbl_prot As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_anno As System.Windows.Forms.Label
    Friend WithEvents txt_diagnostici As System.Windows.Forms.TextBox
    Friend WithEvents TabEdm As System.Windows.Forms.TabPage
    Friend WithEvents txtEdm As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_emp As System.Windows.Forms.Label
    Friend WithEvents BtnSaveDAT As System.Windows.Forms.Button
    Friend WithEvents BtnElimLib As System.Windows.Forms.Button
    Friend WithEvents BtnAnteEdm As System.Windows.Forms.Button
    Friend WithEvents BtnStampaDAT As System.Windows.Forms.Button
    Friend WithEvents TabEMF As System.Windows.Forms.TabPage
    Friend WithEvents ListSchemi As System.Windows.Forms.ComboBox
    Friend WithEvents PicEMF As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LblEMF As System.Windows.Forms.Label
    Friend WithEvents BtnStampa As System.Windows.Forms.Button

    Friend WithEvents CheckBoxBase As System.Windows.Forms.CheckBox
End Class
