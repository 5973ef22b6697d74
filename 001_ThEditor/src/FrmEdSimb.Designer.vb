<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEdSimb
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
    'Può essere modificata utilizzando Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEdSimb))
        Me.LblCoord = New System.Windows.Forms.Label()
        Me.LblIstruz = New System.Windows.Forms.Label()
        Me.RigaComando = New System.Windows.Forms.TextBox()
        Me.TbPulsanti = New System.Windows.Forms.ToolStrip()
        Me.BtnLinea = New System.Windows.Forms.ToolStripButton()
        Me.BtnCancella = New System.Windows.Forms.ToolStripButton()
        Me.BtnCancTutto = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BtnUndo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.BtnGrid = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.BtnSnap1 = New System.Windows.Forms.ToolStripButton()
        Me.BtnSnap2 = New System.Windows.Forms.ToolStripButton()
        Me.BtnSnap3 = New System.Windows.Forms.ToolStripButton()
        Me.BtnSnap4 = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ListSimboli = New System.Windows.Forms.ComboBox()
        Me.BtnAgg = New System.Windows.Forms.Button()
        Me.BtnModif = New System.Windows.Forms.Button()
        Me.BtnCanc = New System.Windows.Forms.Button()
        Me.TxtNomeSimb = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.PicCAD = New System.Windows.Forms.PictureBox()
        Me.BtnImpTHP = New System.Windows.Forms.Button()
        Me.TbPulsanti.SuspendLayout()
        CType(Me.PicCAD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblCoord
        '
        Me.LblCoord.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LblCoord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblCoord.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LblCoord.Location = New System.Drawing.Point(441, 529)
        Me.LblCoord.Name = "LblCoord"
        Me.LblCoord.Size = New System.Drawing.Size(120, 20)
        Me.LblCoord.TabIndex = 3
        Me.LblCoord.Text = "0,0"
        Me.LblCoord.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblIstruz
        '
        Me.LblIstruz.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LblIstruz.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblIstruz.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LblIstruz.Location = New System.Drawing.Point(60, 529)
        Me.LblIstruz.Name = "LblIstruz"
        Me.LblIstruz.Size = New System.Drawing.Size(375, 20)
        Me.LblIstruz.TabIndex = 4
        Me.LblIstruz.Text = "Comando"
        Me.LblIstruz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RigaComando
        '
        Me.RigaComando.Location = New System.Drawing.Point(60, 552)
        Me.RigaComando.Name = "RigaComando"
        Me.RigaComando.Size = New System.Drawing.Size(501, 20)
        Me.RigaComando.TabIndex = 5
        '
        'TbPulsanti
        '
        Me.TbPulsanti.Dock = System.Windows.Forms.DockStyle.None
        Me.TbPulsanti.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TbPulsanti.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnLinea, Me.BtnCancella, Me.BtnCancTutto, Me.ToolStripSeparator1, Me.BtnUndo, Me.ToolStripSeparator2, Me.BtnGrid, Me.ToolStripSeparator3, Me.BtnSnap1, Me.BtnSnap2, Me.BtnSnap3, Me.BtnSnap4})
        Me.TbPulsanti.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.TbPulsanti.Location = New System.Drawing.Point(1, 20)
        Me.TbPulsanti.Name = "TbPulsanti"
        Me.TbPulsanti.Size = New System.Drawing.Size(37, 371)
        Me.TbPulsanti.TabIndex = 6
        Me.TbPulsanti.Text = "ToolStrip1"
        '
        'BtnLinea
        '
        Me.BtnLinea.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnLinea.Image = CType(resources.GetObject("BtnLinea.Image"), System.Drawing.Image)
        Me.BtnLinea.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnLinea.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnLinea.Name = "BtnLinea"
        Me.BtnLinea.Size = New System.Drawing.Size(35, 36)
        Me.BtnLinea.Text = "ToolStripButton1"
        Me.BtnLinea.ToolTipText = "Disegna linea"
        '
        'BtnCancella
        '
        Me.BtnCancella.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnCancella.Image = CType(resources.GetObject("BtnCancella.Image"), System.Drawing.Image)
        Me.BtnCancella.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnCancella.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnCancella.Name = "BtnCancella"
        Me.BtnCancella.Size = New System.Drawing.Size(35, 36)
        Me.BtnCancella.Text = "ToolStripButton2"
        Me.BtnCancella.ToolTipText = "Cancella linea"
        '
        'BtnCancTutto
        '
        Me.BtnCancTutto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnCancTutto.Image = CType(resources.GetObject("BtnCancTutto.Image"), System.Drawing.Image)
        Me.BtnCancTutto.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnCancTutto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnCancTutto.Name = "BtnCancTutto"
        Me.BtnCancTutto.Size = New System.Drawing.Size(35, 36)
        Me.BtnCancTutto.Text = "ToolStripButton1"
        Me.BtnCancTutto.ToolTipText = "Cancella tutto il disegno"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(35, 6)
        '
        'BtnUndo
        '
        Me.BtnUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnUndo.Image = CType(resources.GetObject("BtnUndo.Image"), System.Drawing.Image)
        Me.BtnUndo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnUndo.Name = "BtnUndo"
        Me.BtnUndo.Size = New System.Drawing.Size(35, 36)
        Me.BtnUndo.Text = "ToolStripButton3"
        Me.BtnUndo.ToolTipText = "Annulla azione"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(35, 6)
        '
        'BtnGrid
        '
        Me.BtnGrid.CheckOnClick = True
        Me.BtnGrid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnGrid.Image = CType(resources.GetObject("BtnGrid.Image"), System.Drawing.Image)
        Me.BtnGrid.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnGrid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnGrid.Name = "BtnGrid"
        Me.BtnGrid.Size = New System.Drawing.Size(35, 36)
        Me.BtnGrid.Text = "ToolStripButton1"
        Me.BtnGrid.ToolTipText = "Attiva/disattiva griglia"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(35, 6)
        '
        'BtnSnap1
        '
        Me.BtnSnap1.CheckOnClick = True
        Me.BtnSnap1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnSnap1.Image = CType(resources.GetObject("BtnSnap1.Image"), System.Drawing.Image)
        Me.BtnSnap1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnSnap1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnSnap1.Name = "BtnSnap1"
        Me.BtnSnap1.Size = New System.Drawing.Size(35, 36)
        Me.BtnSnap1.Text = "ToolStripButton1"
        Me.BtnSnap1.ToolTipText = "Osnap estremi"
        '
        'BtnSnap2
        '
        Me.BtnSnap2.CheckOnClick = True
        Me.BtnSnap2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnSnap2.Image = CType(resources.GetObject("BtnSnap2.Image"), System.Drawing.Image)
        Me.BtnSnap2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnSnap2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnSnap2.Name = "BtnSnap2"
        Me.BtnSnap2.Size = New System.Drawing.Size(35, 36)
        Me.BtnSnap2.Text = "ToolStripButton2"
        Me.BtnSnap2.ToolTipText = "Osnap su punto medio"
        '
        'BtnSnap3
        '
        Me.BtnSnap3.CheckOnClick = True
        Me.BtnSnap3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnSnap3.Image = CType(resources.GetObject("BtnSnap3.Image"), System.Drawing.Image)
        Me.BtnSnap3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnSnap3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnSnap3.Name = "BtnSnap3"
        Me.BtnSnap3.Size = New System.Drawing.Size(35, 36)
        Me.BtnSnap3.Text = "ToolStripButton3"
        Me.BtnSnap3.ToolTipText = "Osnap su intersezione"
        '
        'BtnSnap4
        '
        Me.BtnSnap4.CheckOnClick = True
        Me.BtnSnap4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnSnap4.Image = CType(resources.GetObject("BtnSnap4.Image"), System.Drawing.Image)
        Me.BtnSnap4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnSnap4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnSnap4.Name = "BtnSnap4"
        Me.BtnSnap4.Size = New System.Drawing.Size(35, 36)
        Me.BtnSnap4.Text = "ToolStripButton1"
        Me.BtnSnap4.ToolTipText = "Osnap perpendicolare"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label1.Location = New System.Drawing.Point(570, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(260, 20)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Lista dei simboli"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ListSimboli
        '
        Me.ListSimboli.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListSimboli.FormattingEnabled = True
        Me.ListSimboli.Location = New System.Drawing.Point(570, 48)
        Me.ListSimboli.Name = "ListSimboli"
        Me.ListSimboli.Size = New System.Drawing.Size(260, 21)
        Me.ListSimboli.TabIndex = 9
        '
        'BtnAgg
        '
        Me.BtnAgg.Image = CType(resources.GetObject("BtnAgg.Image"), System.Drawing.Image)
        Me.BtnAgg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAgg.Location = New System.Drawing.Point(610, 154)
        Me.BtnAgg.Name = "BtnAgg"
        Me.BtnAgg.Size = New System.Drawing.Size(180, 40)
        Me.BtnAgg.TabIndex = 10
        Me.BtnAgg.Text = "&Aggiungi simbolo"
        Me.BtnAgg.UseVisualStyleBackColor = True
        '
        'BtnModif
        '
        Me.BtnModif.Image = CType(resources.GetObject("BtnModif.Image"), System.Drawing.Image)
        Me.BtnModif.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnModif.Location = New System.Drawing.Point(610, 202)
        Me.BtnModif.Name = "BtnModif"
        Me.BtnModif.Size = New System.Drawing.Size(180, 40)
        Me.BtnModif.TabIndex = 11
        Me.BtnModif.Text = "&Modifica simbolo"
        Me.BtnModif.UseVisualStyleBackColor = True
        '
        'BtnCanc
        '
        Me.BtnCanc.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCanc.Image = CType(resources.GetObject("BtnCanc.Image"), System.Drawing.Image)
        Me.BtnCanc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCanc.Location = New System.Drawing.Point(610, 250)
        Me.BtnCanc.Name = "BtnCanc"
        Me.BtnCanc.Size = New System.Drawing.Size(180, 40)
        Me.BtnCanc.TabIndex = 12
        Me.BtnCanc.Text = "&Cancella simbolo"
        Me.BtnCanc.UseVisualStyleBackColor = True
        '
        'TxtNomeSimb
        '
        Me.TxtNomeSimb.Location = New System.Drawing.Point(570, 98)
        Me.TxtNomeSimb.Name = "TxtNomeSimb"
        Me.TxtNomeSimb.Size = New System.Drawing.Size(259, 20)
        Me.TxtNomeSimb.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(573, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Nome del simbolo :"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label3.Location = New System.Drawing.Point(570, 126)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(260, 20)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Gestione simboli"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnAnnulla
        '
        Me.BtnAnnulla.Image = CType(resources.GetObject("BtnAnnulla.Image"), System.Drawing.Image)
        Me.BtnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAnnulla.Location = New System.Drawing.Point(570, 525)
        Me.BtnAnnulla.Name = "BtnAnnulla"
        Me.BtnAnnulla.Size = New System.Drawing.Size(125, 50)
        Me.BtnAnnulla.TabIndex = 15
        Me.BtnAnnulla.Text = "A&nnulla"
        Me.BtnAnnulla.UseVisualStyleBackColor = True
        '
        'BtnClose
        '
        Me.BtnClose.Image = CType(resources.GetObject("BtnClose.Image"), System.Drawing.Image)
        Me.BtnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClose.Location = New System.Drawing.Point(704, 525)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(125, 50)
        Me.BtnClose.TabIndex = 7
        Me.BtnClose.Text = "C&onferma"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'PicCAD
        '
        Me.PicCAD.BackColor = System.Drawing.Color.Black
        Me.PicCAD.Location = New System.Drawing.Point(60, 20)
        Me.PicCAD.Name = "PicCAD"
        Me.PicCAD.Size = New System.Drawing.Size(501, 501)
        Me.PicCAD.TabIndex = 2
        Me.PicCAD.TabStop = False
        '
        'BtnImpTHP
        '
        Me.BtnImpTHP.Image = CType(resources.GetObject("BtnImpTHP.Image"), System.Drawing.Image)
        Me.BtnImpTHP.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnImpTHP.Location = New System.Drawing.Point(610, 298)
        Me.BtnImpTHP.Name = "BtnImpTHP"
        Me.BtnImpTHP.Size = New System.Drawing.Size(180, 40)
        Me.BtnImpTHP.TabIndex = 17
        Me.BtnImpTHP.Text = "&Importa file Thopos"
        Me.BtnImpTHP.UseVisualStyleBackColor = True
        '
        'FrmEdSimb
        '
        Me.AcceptButton = Me.BtnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BtnAnnulla
        Me.ClientSize = New System.Drawing.Size(838, 581)
        Me.ControlBox = False
        Me.Controls.Add(Me.BtnImpTHP)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtNomeSimb)
        Me.Controls.Add(Me.BtnCanc)
        Me.Controls.Add(Me.BtnModif)
        Me.Controls.Add(Me.BtnAgg)
        Me.Controls.Add(Me.ListSimboli)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.TbPulsanti)
        Me.Controls.Add(Me.RigaComando)
        Me.Controls.Add(Me.LblIstruz)
        Me.Controls.Add(Me.LblCoord)
        Me.Controls.Add(Me.PicCAD)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmEdSimb"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Editor dei simboli punto"
        Me.TbPulsanti.ResumeLayout(False)
        Me.TbPulsanti.PerformLayout()
        CType(Me.PicCAD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PicCAD As System.Windows.Forms.PictureBox
    Friend WithEvents LblCoord As System.Windows.Forms.Label
    Friend WithEvents LblIstruz As System.Windows.Forms.Label
    Friend WithEvents RigaComando As System.Windows.Forms.TextBox
    Friend WithEvents TbPulsanti As System.Windows.Forms.ToolStrip
    Friend WithEvents BtnLinea As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnCancella As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BtnUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BtnGrid As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BtnSnap1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnSnap2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnSnap3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListSimboli As System.Windows.Forms.ComboBox
    Friend WithEvents BtnAgg As System.Windows.Forms.Button
    Friend WithEvents BtnModif As System.Windows.Forms.Button
    Friend WithEvents BtnCanc As System.Windows.Forms.Button
    Friend WithEvents TxtNomeSimb As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtnCancTutto As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnAnnulla As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtnImpTHP As System.Windows.Forms.Button
    Friend WithEvents BtnSnap4 As System.Windows.Forms.ToolStripButton
End Class
