<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditImg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditImg))
        Me.LblPto = New System.Windows.Forms.Label()
        Me.PanelCont = New System.Windows.Forms.Panel()
        Me.PicImg = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ListSpess = New System.Windows.Forms.ToolStripComboBox()
        Me.TbBtnPenna = New System.Windows.Forms.ToolStripButton()
        Me.TbBtnGomma = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TbBtnNero = New System.Windows.Forms.ToolStripButton()
        Me.TbBtnBlu = New System.Windows.Forms.ToolStripButton()
        Me.TbBtnRosso = New System.Windows.Forms.ToolStripButton()
        Me.TbBtnVerde = New System.Windows.Forms.ToolStripButton()
        Me.TbBtnGiallo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TbBtnAnnulla = New System.Windows.Forms.ToolStripButton()
        Me.TbBtnConf = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.BtnSnapShot = New System.Windows.Forms.ToolStripButton()
        Me.PanelCont.SuspendLayout()
        CType(Me.PicImg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblPto
        '
        Me.LblPto.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LblPto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPto.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LblPto.Location = New System.Drawing.Point(6, 40)
        Me.LblPto.Name = "LblPto"
        Me.LblPto.Size = New System.Drawing.Size(704, 18)
        Me.LblPto.TabIndex = 7
        Me.LblPto.Text = "Punto ..."
        '
        'PanelCont
        '
        Me.PanelCont.AutoScroll = True
        Me.PanelCont.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.PanelCont.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCont.Controls.Add(Me.PicImg)
        Me.PanelCont.Location = New System.Drawing.Point(6, 60)
        Me.PanelCont.Name = "PanelCont"
        Me.PanelCont.Size = New System.Drawing.Size(702, 402)
        Me.PanelCont.TabIndex = 9
        '
        'PicImg
        '
        Me.PicImg.BackColor = System.Drawing.Color.White
        Me.PicImg.Location = New System.Drawing.Point(0, 0)
        Me.PicImg.Name = "PicImg"
        Me.PicImg.Size = New System.Drawing.Size(479, 333)
        Me.PicImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicImg.TabIndex = 0
        Me.PicImg.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ListSpess, Me.TbBtnPenna, Me.TbBtnGomma, Me.ToolStripSeparator1, Me.TbBtnNero, Me.TbBtnBlu, Me.TbBtnRosso, Me.TbBtnVerde, Me.TbBtnGiallo, Me.ToolStripSeparator2, Me.TbBtnAnnulla, Me.TbBtnConf, Me.ToolStripSeparator3, Me.BtnSnapShot})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(713, 39)
        Me.ToolStrip1.TabIndex = 10
        Me.ToolStrip1.Text = "TbImg"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(62, 36)
        Me.ToolStripLabel1.Text = "Spessore"
        '
        'ListSpess
        '
        Me.ListSpess.AutoSize = False
        Me.ListSpess.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListSpess.Name = "ListSpess"
        Me.ListSpess.Size = New System.Drawing.Size(50, 25)
        '
        'TbBtnPenna
        '
        Me.TbBtnPenna.Checked = True
        Me.TbBtnPenna.CheckOnClick = True
        Me.TbBtnPenna.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TbBtnPenna.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbBtnPenna.Image = CType(resources.GetObject("TbBtnPenna.Image"), System.Drawing.Image)
        Me.TbBtnPenna.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TbBtnPenna.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TbBtnPenna.Name = "TbBtnPenna"
        Me.TbBtnPenna.Size = New System.Drawing.Size(36, 36)
        Me.TbBtnPenna.Text = "ToolStripButton1"
        Me.TbBtnPenna.ToolTipText = "Strumento penna"
        '
        'TbBtnGomma
        '
        Me.TbBtnGomma.CheckOnClick = True
        Me.TbBtnGomma.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbBtnGomma.Image = CType(resources.GetObject("TbBtnGomma.Image"), System.Drawing.Image)
        Me.TbBtnGomma.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TbBtnGomma.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TbBtnGomma.Name = "TbBtnGomma"
        Me.TbBtnGomma.Size = New System.Drawing.Size(36, 36)
        Me.TbBtnGomma.Text = "TbBtnGomma"
        Me.TbBtnGomma.ToolTipText = "Strumento gomma"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'TbBtnNero
        '
        Me.TbBtnNero.Checked = True
        Me.TbBtnNero.CheckOnClick = True
        Me.TbBtnNero.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TbBtnNero.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbBtnNero.Image = CType(resources.GetObject("TbBtnNero.Image"), System.Drawing.Image)
        Me.TbBtnNero.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TbBtnNero.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TbBtnNero.Name = "TbBtnNero"
        Me.TbBtnNero.Size = New System.Drawing.Size(36, 36)
        Me.TbBtnNero.Text = "TbBtnNero"
        Me.TbBtnNero.ToolTipText = "Colore nero"
        '
        'TbBtnBlu
        '
        Me.TbBtnBlu.CheckOnClick = True
        Me.TbBtnBlu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbBtnBlu.Image = CType(resources.GetObject("TbBtnBlu.Image"), System.Drawing.Image)
        Me.TbBtnBlu.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TbBtnBlu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TbBtnBlu.Name = "TbBtnBlu"
        Me.TbBtnBlu.Size = New System.Drawing.Size(36, 36)
        Me.TbBtnBlu.Text = "TbBtnBlu"
        Me.TbBtnBlu.ToolTipText = "Colore blu"
        '
        'TbBtnRosso
        '
        Me.TbBtnRosso.CheckOnClick = True
        Me.TbBtnRosso.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbBtnRosso.Image = CType(resources.GetObject("TbBtnRosso.Image"), System.Drawing.Image)
        Me.TbBtnRosso.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TbBtnRosso.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TbBtnRosso.Name = "TbBtnRosso"
        Me.TbBtnRosso.Size = New System.Drawing.Size(36, 36)
        Me.TbBtnRosso.Text = "TbBtnRosso"
        Me.TbBtnRosso.ToolTipText = "Colore rosso"
        '
        'TbBtnVerde
        '
        Me.TbBtnVerde.CheckOnClick = True
        Me.TbBtnVerde.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbBtnVerde.Image = CType(resources.GetObject("TbBtnVerde.Image"), System.Drawing.Image)
        Me.TbBtnVerde.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TbBtnVerde.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TbBtnVerde.Name = "TbBtnVerde"
        Me.TbBtnVerde.Size = New System.Drawing.Size(36, 36)
        Me.TbBtnVerde.Text = "TbBtnVerde"
        Me.TbBtnVerde.ToolTipText = "Colore verde"
        '
        'TbBtnGiallo
        '
        Me.TbBtnGiallo.CheckOnClick = True
        Me.TbBtnGiallo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbBtnGiallo.Image = CType(resources.GetObject("TbBtnGiallo.Image"), System.Drawing.Image)
        Me.TbBtnGiallo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TbBtnGiallo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TbBtnGiallo.Name = "TbBtnGiallo"
        Me.TbBtnGiallo.Size = New System.Drawing.Size(36, 36)
        Me.TbBtnGiallo.Text = "ToolStripButton1"
        Me.TbBtnGiallo.ToolTipText = "Colore giallo"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'TbBtnAnnulla
        '
        Me.TbBtnAnnulla.Image = CType(resources.GetObject("TbBtnAnnulla.Image"), System.Drawing.Image)
        Me.TbBtnAnnulla.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TbBtnAnnulla.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TbBtnAnnulla.Name = "TbBtnAnnulla"
        Me.TbBtnAnnulla.Size = New System.Drawing.Size(84, 36)
        Me.TbBtnAnnulla.Text = "Annulla"
        Me.TbBtnAnnulla.ToolTipText = "Chiudi finestra (annulla)"
        '
        'TbBtnConf
        '
        Me.TbBtnConf.Image = CType(resources.GetObject("TbBtnConf.Image"), System.Drawing.Image)
        Me.TbBtnConf.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TbBtnConf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TbBtnConf.Name = "TbBtnConf"
        Me.TbBtnConf.Size = New System.Drawing.Size(96, 36)
        Me.TbBtnConf.Text = "Conferma"
        Me.TbBtnConf.ToolTipText = "Conferma immagine"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'BtnSnapShot
        '
        Me.BtnSnapShot.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnSnapShot.Image = CType(resources.GetObject("BtnSnapShot.Image"), System.Drawing.Image)
        Me.BtnSnapShot.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnSnapShot.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnSnapShot.Name = "BtnSnapShot"
        Me.BtnSnapShot.Size = New System.Drawing.Size(36, 36)
        Me.BtnSnapShot.Text = "ToolStripButton1"
        Me.BtnSnapShot.ToolTipText = "Esegui foto"
        '
        'frmEditImg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(713, 468)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PanelCont)
        Me.Controls.Add(Me.LblPto)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(700, 500)
        Me.Name = "frmEditImg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Editor di immagini"
        Me.PanelCont.ResumeLayout(False)
        Me.PanelCont.PerformLayout()
        CType(Me.PicImg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblPto As System.Windows.Forms.Label
    Friend WithEvents PanelCont As System.Windows.Forms.Panel
    Friend WithEvents PicImg As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ListSpess As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TbBtnPenna As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbBtnGomma As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TbBtnNero As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbBtnBlu As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbBtnRosso As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbBtnVerde As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbBtnGiallo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TbBtnAnnulla As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbBtnConf As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BtnSnapShot As System.Windows.Forms.ToolStripButton

End Class
