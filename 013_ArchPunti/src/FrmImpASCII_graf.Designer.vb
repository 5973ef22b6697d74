<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmImpASCII_graf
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmImpASCII_graf))
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.lbl_istruz = New System.Windows.Forms.Label()
        Me.btnIndietro = New System.Windows.Forms.Button()
        Me.btnAvanti = New System.Windows.Forms.Button()
        Me.Box0 = New System.Windows.Forms.GroupBox()
        Me.OpPuntiCAD = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.OpPuntiTopo = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnEditFile = New System.Windows.Forms.Button()
        Me.btnSelFile = New System.Windows.Forms.Button()
        Me.txt_file = New System.Windows.Forms.TextBox()
        Me.Box1 = New System.Windows.Forms.GroupBox()
        Me.PanelOrdine = New System.Windows.Forms.Panel()
        Me.RadioButtonOrdine2 = New System.Windows.Forms.RadioButton()
        Me.RadioButtonOrdine1 = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_riga = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_sep = New System.Windows.Forms.TextBox()
        Me.op_sep9 = New System.Windows.Forms.RadioButton()
        Me.op_sep8 = New System.Windows.Forms.RadioButton()
        Me.op_sep7 = New System.Windows.Forms.RadioButton()
        Me.op_sep6 = New System.Windows.Forms.RadioButton()
        Me.op_sep5 = New System.Windows.Forms.RadioButton()
        Me.op_sep4 = New System.Windows.Forms.RadioButton()
        Me.op_sep3 = New System.Windows.Forms.RadioButton()
        Me.op_sep2 = New System.Windows.Forms.RadioButton()
        Me.op_sep1 = New System.Windows.Forms.RadioButton()
        Me.ListElim = New System.Windows.Forms.CheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Box2 = New System.Windows.Forms.GroupBox()
        Me.ListDati = New System.Windows.Forms.ListView()
        Me.Box3 = New System.Windows.Forms.GroupBox()
        Me.ListDefi = New System.Windows.Forms.ListView()
        Me.ContextMenuPunti = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NomePuntoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CoordinataXToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CoordinataYToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CoordinataZToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DescrizioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CodiceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CancellaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Box0.SuspendLayout()
        Me.Box1.SuspendLayout()
        Me.PanelOrdine.SuspendLayout()
        Me.Box2.SuspendLayout()
        Me.Box3.SuspendLayout()
        Me.ContextMenuPunti.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAnnulla
        '
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(544, 433)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(150, 40)
        Me.btnAnnulla.TabIndex = 11
        Me.btnAnnulla.Text = "A&nnulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'lbl_istruz
        '
        Me.lbl_istruz.BackColor = System.Drawing.Color.Transparent
        Me.lbl_istruz.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_istruz.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lbl_istruz.Location = New System.Drawing.Point(65, 17)
        Me.lbl_istruz.Name = "lbl_istruz"
        Me.lbl_istruz.Size = New System.Drawing.Size(629, 15)
        Me.lbl_istruz.TabIndex = 10
        Me.lbl_istruz.Text = "Seleziona il file da importare e il tipo di dati in esso contenuti ..."
        '
        'btnIndietro
        '
        Me.btnIndietro.Enabled = False
        Me.btnIndietro.Image = CType(resources.GetObject("btnIndietro.Image"), System.Drawing.Image)
        Me.btnIndietro.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnIndietro.Location = New System.Drawing.Point(232, 433)
        Me.btnIndietro.Name = "btnIndietro"
        Me.btnIndietro.Size = New System.Drawing.Size(150, 40)
        Me.btnIndietro.TabIndex = 8
        Me.btnIndietro.Text = "&Indietro"
        Me.btnIndietro.UseVisualStyleBackColor = True
        '
        'btnAvanti
        '
        Me.btnAvanti.Image = CType(resources.GetObject("btnAvanti.Image"), System.Drawing.Image)
        Me.btnAvanti.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAvanti.Location = New System.Drawing.Point(388, 433)
        Me.btnAvanti.Name = "btnAvanti"
        Me.btnAvanti.Size = New System.Drawing.Size(150, 40)
        Me.btnAvanti.TabIndex = 7
        Me.btnAvanti.Text = "&Avanti"
        Me.btnAvanti.UseVisualStyleBackColor = True
        '
        'Box0
        '
        Me.Box0.Controls.Add(Me.OpPuntiCAD)
        Me.Box0.Controls.Add(Me.Label5)
        Me.Box0.Controls.Add(Me.OpPuntiTopo)
        Me.Box0.Controls.Add(Me.Label4)
        Me.Box0.Controls.Add(Me.btnEditFile)
        Me.Box0.Controls.Add(Me.btnSelFile)
        Me.Box0.Controls.Add(Me.txt_file)
        Me.Box0.Location = New System.Drawing.Point(14, 67)
        Me.Box0.Name = "Box0"
        Me.Box0.Size = New System.Drawing.Size(680, 360)
        Me.Box0.TabIndex = 9
        Me.Box0.TabStop = False
        Me.Box0.Text = "Passo 1 di 4 :"
        '
        'OpPuntiCAD
        '
        Me.OpPuntiCAD.AutoSize = True
        Me.OpPuntiCAD.Location = New System.Drawing.Point(29, 269)
        Me.OpPuntiCAD.Name = "OpPuntiCAD"
        Me.OpPuntiCAD.Size = New System.Drawing.Size(168, 17)
        Me.OpPuntiCAD.TabIndex = 7
        Me.OpPuntiCAD.Text = "Crea punti CAD (posizione 3D)"
        Me.OpPuntiCAD.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(18, 225)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Entità da importare :"
        '
        'OpPuntiTopo
        '
        Me.OpPuntiTopo.AutoSize = True
        Me.OpPuntiTopo.Checked = True
        Me.OpPuntiTopo.Location = New System.Drawing.Point(29, 246)
        Me.OpPuntiTopo.Name = "OpPuntiTopo"
        Me.OpPuntiTopo.Size = New System.Drawing.Size(287, 17)
        Me.OpPuntiTopo.TabIndex = 5
        Me.OpPuntiTopo.TabStop = True
        Me.OpPuntiTopo.Text = "Crea punti topografici (nome, descrizione, codice, ecc..)"
        Me.OpPuntiTopo.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(218, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Nome e percorso del file ASCII da importare :"
        '
        'btnEditFile
        '
        Me.btnEditFile.Image = CType(resources.GetObject("btnEditFile.Image"), System.Drawing.Image)
        Me.btnEditFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditFile.Location = New System.Drawing.Point(6, 74)
        Me.btnEditFile.Name = "btnEditFile"
        Me.btnEditFile.Size = New System.Drawing.Size(100, 40)
        Me.btnEditFile.TabIndex = 2
        Me.btnEditFile.Text = "Edita file"
        Me.btnEditFile.UseVisualStyleBackColor = True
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
        'Box1
        '
        Me.Box1.Controls.Add(Me.PanelOrdine)
        Me.Box1.Controls.Add(Me.Label3)
        Me.Box1.Controls.Add(Me.txt_riga)
        Me.Box1.Controls.Add(Me.Label2)
        Me.Box1.Controls.Add(Me.txt_sep)
        Me.Box1.Controls.Add(Me.op_sep9)
        Me.Box1.Controls.Add(Me.op_sep8)
        Me.Box1.Controls.Add(Me.op_sep7)
        Me.Box1.Controls.Add(Me.op_sep6)
        Me.Box1.Controls.Add(Me.op_sep5)
        Me.Box1.Controls.Add(Me.op_sep4)
        Me.Box1.Controls.Add(Me.op_sep3)
        Me.Box1.Controls.Add(Me.op_sep2)
        Me.Box1.Controls.Add(Me.op_sep1)
        Me.Box1.Controls.Add(Me.ListElim)
        Me.Box1.Controls.Add(Me.Label1)
        Me.Box1.Location = New System.Drawing.Point(14, 67)
        Me.Box1.Name = "Box1"
        Me.Box1.Size = New System.Drawing.Size(680, 360)
        Me.Box1.TabIndex = 12
        Me.Box1.TabStop = False
        Me.Box1.Text = "Passo 2 di 4 :"
        '
        'PanelOrdine
        '
        Me.PanelOrdine.Controls.Add(Me.RadioButtonOrdine2)
        Me.PanelOrdine.Controls.Add(Me.RadioButtonOrdine1)
        Me.PanelOrdine.Location = New System.Drawing.Point(13, 255)
        Me.PanelOrdine.Name = "PanelOrdine"
        Me.PanelOrdine.Size = New System.Drawing.Size(231, 48)
        Me.PanelOrdine.TabIndex = 16
        '
        'RadioButtonOrdine2
        '
        Me.RadioButtonOrdine2.AutoSize = True
        Me.RadioButtonOrdine2.Location = New System.Drawing.Point(3, 26)
        Me.RadioButtonOrdine2.Name = "RadioButtonOrdine2"
        Me.RadioButtonOrdine2.Size = New System.Drawing.Size(76, 17)
        Me.RadioButtonOrdine2.TabIndex = 12
        Me.RadioButtonOrdine2.Tag = ""
        Me.RadioButtonOrdine2.Text = "X,Y,Z,......."
        Me.RadioButtonOrdine2.UseVisualStyleBackColor = True
        '
        'RadioButtonOrdine1
        '
        Me.RadioButtonOrdine1.AutoSize = True
        Me.RadioButtonOrdine1.Location = New System.Drawing.Point(3, 3)
        Me.RadioButtonOrdine1.Name = "RadioButtonOrdine1"
        Me.RadioButtonOrdine1.Size = New System.Drawing.Size(107, 17)
        Me.RadioButtonOrdine1.TabIndex = 11
        Me.RadioButtonOrdine1.Tag = ""
        Me.RadioButtonOrdine1.Text = "Nome,X,Y,Z,......."
        Me.RadioButtonOrdine1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(509, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(121, 26)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Escludi dall'importazione" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "le colonne selezionate :"
        '
        'txt_riga
        '
        Me.txt_riga.Location = New System.Drawing.Point(188, 334)
        Me.txt_riga.MaxLength = 4
        Me.txt_riga.Name = "txt_riga"
        Me.txt_riga.Size = New System.Drawing.Size(42, 20)
        Me.txt_riga.TabIndex = 14
        Me.txt_riga.Text = "1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 337)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Inizia ad importare i dati dalla riga :"
        '
        'txt_sep
        '
        Me.txt_sep.Location = New System.Drawing.Point(69, 220)
        Me.txt_sep.MaxLength = 1
        Me.txt_sep.Name = "txt_sep"
        Me.txt_sep.Size = New System.Drawing.Size(42, 20)
        Me.txt_sep.TabIndex = 12
        '
        'op_sep9
        '
        Me.op_sep9.AutoSize = True
        Me.op_sep9.Location = New System.Drawing.Point(17, 223)
        Me.op_sep9.Name = "op_sep9"
        Me.op_sep9.Size = New System.Drawing.Size(46, 17)
        Me.op_sep9.TabIndex = 11
        Me.op_sep9.Text = "Altro"
        Me.op_sep9.UseVisualStyleBackColor = True
        '
        'op_sep8
        '
        Me.op_sep8.AutoSize = True
        Me.op_sep8.Location = New System.Drawing.Point(17, 200)
        Me.op_sep8.Name = "op_sep8"
        Me.op_sep8.Size = New System.Drawing.Size(189, 17)
        Me.op_sep8.TabIndex = 10
        Me.op_sep8.Text = "Insieme di spazi (testo incolonnato)"
        Me.op_sep8.UseVisualStyleBackColor = True
        '
        'op_sep7
        '
        Me.op_sep7.AutoSize = True
        Me.op_sep7.Location = New System.Drawing.Point(17, 177)
        Me.op_sep7.Name = "op_sep7"
        Me.op_sep7.Size = New System.Drawing.Size(69, 17)
        Me.op_sep7.TabIndex = 9
        Me.op_sep7.Text = "Spazio ( )"
        Me.op_sep7.UseVisualStyleBackColor = True
        '
        'op_sep6
        '
        Me.op_sep6.AutoSize = True
        Me.op_sep6.Location = New System.Drawing.Point(17, 154)
        Me.op_sep6.Name = "op_sep6"
        Me.op_sep6.Size = New System.Drawing.Size(113, 17)
        Me.op_sep6.TabIndex = 8
        Me.op_sep6.Text = "Tabulazione (TAB)"
        Me.op_sep6.UseVisualStyleBackColor = True
        '
        'op_sep5
        '
        Me.op_sep5.AutoSize = True
        Me.op_sep5.Location = New System.Drawing.Point(17, 131)
        Me.op_sep5.Name = "op_sep5"
        Me.op_sep5.Size = New System.Drawing.Size(83, 17)
        Me.op_sep5.TabIndex = 7
        Me.op_sep5.Text = "Due punti (:)"
        Me.op_sep5.UseVisualStyleBackColor = True
        '
        'op_sep4
        '
        Me.op_sep4.AutoSize = True
        Me.op_sep4.Location = New System.Drawing.Point(17, 108)
        Me.op_sep4.Name = "op_sep4"
        Me.op_sep4.Size = New System.Drawing.Size(101, 17)
        Me.op_sep4.TabIndex = 6
        Me.op_sep4.Text = "Barra inversa (\)"
        Me.op_sep4.UseVisualStyleBackColor = True
        '
        'op_sep3
        '
        Me.op_sep3.AutoSize = True
        Me.op_sep3.Location = New System.Drawing.Point(17, 85)
        Me.op_sep3.Name = "op_sep3"
        Me.op_sep3.Size = New System.Drawing.Size(94, 17)
        Me.op_sep3.TabIndex = 5
        Me.op_sep3.Text = "Barra diviso (/)"
        Me.op_sep3.UseVisualStyleBackColor = True
        '
        'op_sep2
        '
        Me.op_sep2.AutoSize = True
        Me.op_sep2.Location = New System.Drawing.Point(17, 62)
        Me.op_sep2.Name = "op_sep2"
        Me.op_sep2.Size = New System.Drawing.Size(109, 17)
        Me.op_sep2.TabIndex = 4
        Me.op_sep2.Text = "Punto e Virgola (;)"
        Me.op_sep2.UseVisualStyleBackColor = True
        '
        'op_sep1
        '
        Me.op_sep1.AutoSize = True
        Me.op_sep1.Checked = True
        Me.op_sep1.Location = New System.Drawing.Point(17, 39)
        Me.op_sep1.Name = "op_sep1"
        Me.op_sep1.Size = New System.Drawing.Size(69, 17)
        Me.op_sep1.TabIndex = 3
        Me.op_sep1.TabStop = True
        Me.op_sep1.Text = "Virgola (,)"
        Me.op_sep1.UseVisualStyleBackColor = True
        '
        'ListElim
        '
        Me.ListElim.FormattingEnabled = True
        Me.ListElim.Location = New System.Drawing.Point(512, 48)
        Me.ListElim.Name = "ListElim"
        Me.ListElim.Size = New System.Drawing.Size(158, 304)
        Me.ListElim.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(371, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Imposta il carattere separatore : (carattere che divide i dati su una stessa riga)"
        '
        'Box2
        '
        Me.Box2.Controls.Add(Me.ListDati)
        Me.Box2.Location = New System.Drawing.Point(14, 67)
        Me.Box2.Name = "Box2"
        Me.Box2.Size = New System.Drawing.Size(680, 360)
        Me.Box2.TabIndex = 13
        Me.Box2.TabStop = False
        Me.Box2.Text = "Passo 3 di 4 :"
        '
        'ListDati
        '
        Me.ListDati.Location = New System.Drawing.Point(5, 15)
        Me.ListDati.Name = "ListDati"
        Me.ListDati.Size = New System.Drawing.Size(670, 340)
        Me.ListDati.TabIndex = 0
        Me.ListDati.UseCompatibleStateImageBehavior = False
        '
        'Box3
        '
        Me.Box3.Controls.Add(Me.ListDefi)
        Me.Box3.Location = New System.Drawing.Point(14, 67)
        Me.Box3.Name = "Box3"
        Me.Box3.Size = New System.Drawing.Size(680, 360)
        Me.Box3.TabIndex = 14
        Me.Box3.TabStop = False
        Me.Box3.Text = "Passo 4 di 4 :"
        '
        'ListDefi
        '
        Me.ListDefi.Location = New System.Drawing.Point(5, 15)
        Me.ListDefi.Name = "ListDefi"
        Me.ListDefi.Size = New System.Drawing.Size(670, 340)
        Me.ListDefi.TabIndex = 0
        Me.ListDefi.UseCompatibleStateImageBehavior = False
        '
        'ContextMenuPunti
        '
        Me.ContextMenuPunti.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NomePuntoToolStripMenuItem, Me.CoordinataXToolStripMenuItem, Me.CoordinataYToolStripMenuItem, Me.CoordinataZToolStripMenuItem, Me.DescrizioneToolStripMenuItem, Me.CodiceToolStripMenuItem, Me.ToolStripMenuItem1, Me.CancellaToolStripMenuItem})
        Me.ContextMenuPunti.Name = "ContextMenuPunti"
        Me.ContextMenuPunti.Size = New System.Drawing.Size(144, 164)
        '
        'NomePuntoToolStripMenuItem
        '
        Me.NomePuntoToolStripMenuItem.Name = "NomePuntoToolStripMenuItem"
        Me.NomePuntoToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.NomePuntoToolStripMenuItem.Text = "Nome punto"
        '
        'CoordinataXToolStripMenuItem
        '
        Me.CoordinataXToolStripMenuItem.Name = "CoordinataXToolStripMenuItem"
        Me.CoordinataXToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.CoordinataXToolStripMenuItem.Text = "Coordinata X"
        '
        'CoordinataYToolStripMenuItem
        '
        Me.CoordinataYToolStripMenuItem.Name = "CoordinataYToolStripMenuItem"
        Me.CoordinataYToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.CoordinataYToolStripMenuItem.Text = "Coordinata Y"
        '
        'CoordinataZToolStripMenuItem
        '
        Me.CoordinataZToolStripMenuItem.Name = "CoordinataZToolStripMenuItem"
        Me.CoordinataZToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.CoordinataZToolStripMenuItem.Text = "Coordinata Z"
        '
        'DescrizioneToolStripMenuItem
        '
        Me.DescrizioneToolStripMenuItem.Name = "DescrizioneToolStripMenuItem"
        Me.DescrizioneToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.DescrizioneToolStripMenuItem.Text = "Descrizione"
        '
        'CodiceToolStripMenuItem
        '
        Me.CodiceToolStripMenuItem.Name = "CodiceToolStripMenuItem"
        Me.CodiceToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.CodiceToolStripMenuItem.Text = "Codice"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(140, 6)
        '
        'CancellaToolStripMenuItem
        '
        Me.CancellaToolStripMenuItem.Name = "CancellaToolStripMenuItem"
        Me.CancellaToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.CancellaToolStripMenuItem.Text = "Cancella"
        '
        'FrmImpASCII_graf
        '
        Me.AcceptButton = Me.btnAvanti
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAnnulla
        Me.ClientSize = New System.Drawing.Size(708, 491)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.lbl_istruz)
        Me.Controls.Add(Me.btnIndietro)
        Me.Controls.Add(Me.btnAvanti)
        Me.Controls.Add(Me.Box0)
        Me.Controls.Add(Me.Box2)
        Me.Controls.Add(Me.Box3)
        Me.Controls.Add(Me.Box1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmImpASCII_graf"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importa file ASCII generico sulla grafica"
        Me.Box0.ResumeLayout(False)
        Me.Box0.PerformLayout()
        Me.Box1.ResumeLayout(False)
        Me.Box1.PerformLayout()
        Me.PanelOrdine.ResumeLayout(False)
        Me.PanelOrdine.PerformLayout()
        Me.Box2.ResumeLayout(False)
        Me.Box3.ResumeLayout(False)
        Me.ContextMenuPunti.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents lbl_istruz As System.Windows.Forms.Label
    Friend WithEvents btnIndietro As System.Windows.Forms.Button
    Friend WithEvents btnAvanti As System.Windows.Forms.Button
    Friend WithEvents Box0 As System.Windows.Forms.GroupBox
    Friend WithEvents OpPuntiCAD As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents OpPuntiTopo As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnEditFile As System.Windows.Forms.Button
    Friend WithEvents btnSelFile As System.Windows.Forms.Button
    Friend WithEvents txt_file As System.Windows.Forms.TextBox
    Friend WithEvents Box1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_riga As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_sep As System.Windows.Forms.TextBox
    Friend WithEvents op_sep9 As System.Windows.Forms.RadioButton
    Friend WithEvents op_sep8 As System.Windows.Forms.RadioButton
    Friend WithEvents op_sep7 As System.Windows.Forms.RadioButton
    Friend WithEvents op_sep6 As System.Windows.Forms.RadioButton
    Friend WithEvents op_sep5 As System.Windows.Forms.RadioButton
    Friend WithEvents op_sep4 As System.Windows.Forms.RadioButton
    Friend WithEvents op_sep3 As System.Windows.Forms.RadioButton
    Friend WithEvents op_sep2 As System.Windows.Forms.RadioButton
    Friend WithEvents op_sep1 As System.Windows.Forms.RadioButton
    Friend WithEvents ListElim As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Box2 As System.Windows.Forms.GroupBox
    Friend WithEvents ListDati As System.Windows.Forms.ListView
    Friend WithEvents Box3 As System.Windows.Forms.GroupBox
    Friend WithEvents ListDefi As System.Windows.Forms.ListView
    Friend WithEvents ContextMenuPunti As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NomePuntoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CoordinataXToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CoordinataYToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CoordinataZToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DescrizioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CodiceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancellaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelOrdine As System.Windows.Forms.Panel
    Friend WithEvents RadioButtonOrdine2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonOrdine1 As System.Windows.Forms.RadioButton
End Class
