<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConnetteUSB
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConnetteUSB))
        Me.lbl_istruz = New System.Windows.Forms.Label()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.GroupBoxFilePeriferica = New System.Windows.Forms.GroupBox()
        Me.btn_copia_a_computer = New System.Windows.Forms.Button()
        Me.LabelCartellaPeriferica = New System.Windows.Forms.Label()
        Me.btnSelFilePerif = New System.Windows.Forms.Button()
        Me.txt_cartellaperiferica = New System.Windows.Forms.TextBox()
        Me.ListBoxFilePeriferica = New System.Windows.Forms.ListBox()
        Me.GroupBoxFileComputer = New System.Windows.Forms.GroupBox()
        Me.btn_copia_a_palmare = New System.Windows.Forms.Button()
        Me.btnSelFileComp = New System.Windows.Forms.Button()
        Me.LabelCartellaComputer = New System.Windows.Forms.Label()
        Me.txt_cartellacomputer = New System.Windows.Forms.TextBox()
        Me.ListBoxFileComputer = New System.Windows.Forms.ListBox()
        Me.ComboBoxTipoFile = New System.Windows.Forms.ComboBox()
        Me.PanelPeriferica = New System.Windows.Forms.Panel()
        Me.btnConferma = New System.Windows.Forms.Button()
        Me.btnEsce = New System.Windows.Forms.Button()
        Me.TextBoxCartellaSelezionata = New System.Windows.Forms.TextBox()
        Me.GroupBoxListaCartelle = New System.Windows.Forms.GroupBox()
        Me.GroupBoxFile = New System.Windows.Forms.GroupBox()
        Me.ListBoxListaFile = New System.Windows.Forms.ListBox()
        Me.ListBoxSottocartelle = New System.Windows.Forms.ListBox()
        Me.ListBoxCartellePalmare = New System.Windows.Forms.ListBox()
        Me.TreeViewAlbero = New System.Windows.Forms.TreeView()
        Me.GroupBoxFilePeriferica.SuspendLayout()
        Me.GroupBoxFileComputer.SuspendLayout()
        Me.PanelPeriferica.SuspendLayout()
        Me.GroupBoxFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_istruz
        '
        Me.lbl_istruz.BackColor = System.Drawing.Color.Transparent
        Me.lbl_istruz.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_istruz.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lbl_istruz.Location = New System.Drawing.Point(65, 17)
        Me.lbl_istruz.Name = "lbl_istruz"
        Me.lbl_istruz.Size = New System.Drawing.Size(271, 15)
        Me.lbl_istruz.TabIndex = 30
        Me.lbl_istruz.Text = "Seleziona il file GeoGis da importare"
        '
        'btnAnnulla
        '
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(544, 433)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(150, 40)
        Me.btnAnnulla.TabIndex = 31
        Me.btnAnnulla.Text = "E&sce"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'GroupBoxFilePeriferica
        '
        Me.GroupBoxFilePeriferica.Controls.Add(Me.btn_copia_a_computer)
        Me.GroupBoxFilePeriferica.Controls.Add(Me.LabelCartellaPeriferica)
        Me.GroupBoxFilePeriferica.Controls.Add(Me.btnSelFilePerif)
        Me.GroupBoxFilePeriferica.Controls.Add(Me.txt_cartellaperiferica)
        Me.GroupBoxFilePeriferica.Controls.Add(Me.ListBoxFilePeriferica)
        Me.GroupBoxFilePeriferica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxFilePeriferica.Location = New System.Drawing.Point(12, 80)
        Me.GroupBoxFilePeriferica.Name = "GroupBoxFilePeriferica"
        Me.GroupBoxFilePeriferica.Size = New System.Drawing.Size(330, 335)
        Me.GroupBoxFilePeriferica.TabIndex = 32
        Me.GroupBoxFilePeriferica.TabStop = False
        Me.GroupBoxFilePeriferica.Text = "Periferica"
        '
        'btn_copia_a_computer
        '
        Me.btn_copia_a_computer.Image = CType(resources.GetObject("btn_copia_a_computer.Image"), System.Drawing.Image)
        Me.btn_copia_a_computer.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_copia_a_computer.Location = New System.Drawing.Point(9, 288)
        Me.btn_copia_a_computer.Name = "btn_copia_a_computer"
        Me.btn_copia_a_computer.Size = New System.Drawing.Size(315, 40)
        Me.btn_copia_a_computer.TabIndex = 30
        Me.btn_copia_a_computer.Text = "&Copia file in computer"
        Me.btn_copia_a_computer.UseVisualStyleBackColor = True
        '
        'LabelCartellaPeriferica
        '
        Me.LabelCartellaPeriferica.AutoSize = True
        Me.LabelCartellaPeriferica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCartellaPeriferica.Location = New System.Drawing.Point(6, 16)
        Me.LabelCartellaPeriferica.Name = "LabelCartellaPeriferica"
        Me.LabelCartellaPeriferica.Size = New System.Drawing.Size(88, 13)
        Me.LabelCartellaPeriferica.TabIndex = 7
        Me.LabelCartellaPeriferica.Text = "Cartella periferica"
        '
        'btnSelFilePerif
        '
        Me.btnSelFilePerif.Location = New System.Drawing.Point(279, 28)
        Me.btnSelFilePerif.Name = "btnSelFilePerif"
        Me.btnSelFilePerif.Size = New System.Drawing.Size(45, 25)
        Me.btnSelFilePerif.TabIndex = 6
        Me.btnSelFilePerif.Text = ". . ."
        Me.btnSelFilePerif.UseVisualStyleBackColor = True
        '
        'txt_cartellaperiferica
        '
        Me.txt_cartellaperiferica.Location = New System.Drawing.Point(6, 32)
        Me.txt_cartellaperiferica.Name = "txt_cartellaperiferica"
        Me.txt_cartellaperiferica.Size = New System.Drawing.Size(267, 20)
        Me.txt_cartellaperiferica.TabIndex = 5
        '
        'ListBoxFilePeriferica
        '
        Me.ListBoxFilePeriferica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxFilePeriferica.FormattingEnabled = True
        Me.ListBoxFilePeriferica.HorizontalScrollbar = True
        Me.ListBoxFilePeriferica.Location = New System.Drawing.Point(8, 57)
        Me.ListBoxFilePeriferica.Name = "ListBoxFilePeriferica"
        Me.ListBoxFilePeriferica.Size = New System.Drawing.Size(316, 225)
        Me.ListBoxFilePeriferica.Sorted = True
        Me.ListBoxFilePeriferica.TabIndex = 0
        '
        'GroupBoxFileComputer
        '
        Me.GroupBoxFileComputer.Controls.Add(Me.btn_copia_a_palmare)
        Me.GroupBoxFileComputer.Controls.Add(Me.btnSelFileComp)
        Me.GroupBoxFileComputer.Controls.Add(Me.LabelCartellaComputer)
        Me.GroupBoxFileComputer.Controls.Add(Me.txt_cartellacomputer)
        Me.GroupBoxFileComputer.Controls.Add(Me.ListBoxFileComputer)
        Me.GroupBoxFileComputer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxFileComputer.Location = New System.Drawing.Point(358, 80)
        Me.GroupBoxFileComputer.Name = "GroupBoxFileComputer"
        Me.GroupBoxFileComputer.Size = New System.Drawing.Size(330, 335)
        Me.GroupBoxFileComputer.TabIndex = 33
        Me.GroupBoxFileComputer.TabStop = False
        Me.GroupBoxFileComputer.Text = "Computer"
        '
        'btn_copia_a_palmare
        '
        Me.btn_copia_a_palmare.Image = CType(resources.GetObject("btn_copia_a_palmare.Image"), System.Drawing.Image)
        Me.btn_copia_a_palmare.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_copia_a_palmare.Location = New System.Drawing.Point(9, 288)
        Me.btn_copia_a_palmare.Name = "btn_copia_a_palmare"
        Me.btn_copia_a_palmare.Size = New System.Drawing.Size(315, 40)
        Me.btn_copia_a_palmare.TabIndex = 31
        Me.btn_copia_a_palmare.Text = "Copia file in &palmare"
        Me.btn_copia_a_palmare.UseVisualStyleBackColor = True
        '
        'btnSelFileComp
        '
        Me.btnSelFileComp.Location = New System.Drawing.Point(279, 28)
        Me.btnSelFileComp.Name = "btnSelFileComp"
        Me.btnSelFileComp.Size = New System.Drawing.Size(45, 25)
        Me.btnSelFileComp.TabIndex = 9
        Me.btnSelFileComp.Text = ". . ."
        Me.btnSelFileComp.UseVisualStyleBackColor = True
        '
        'LabelCartellaComputer
        '
        Me.LabelCartellaComputer.AutoSize = True
        Me.LabelCartellaComputer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCartellaComputer.Location = New System.Drawing.Point(6, 16)
        Me.LabelCartellaComputer.Name = "LabelCartellaComputer"
        Me.LabelCartellaComputer.Size = New System.Drawing.Size(89, 13)
        Me.LabelCartellaComputer.TabIndex = 8
        Me.LabelCartellaComputer.Text = "Cartella computer"
        '
        'txt_cartellacomputer
        '
        Me.txt_cartellacomputer.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txt_cartellacomputer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_cartellacomputer.Location = New System.Drawing.Point(6, 31)
        Me.txt_cartellacomputer.Name = "txt_cartellacomputer"
        Me.txt_cartellacomputer.Size = New System.Drawing.Size(267, 20)
        Me.txt_cartellacomputer.TabIndex = 1
        '
        'ListBoxFileComputer
        '
        Me.ListBoxFileComputer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxFileComputer.FormattingEnabled = True
        Me.ListBoxFileComputer.HorizontalScrollbar = True
        Me.ListBoxFileComputer.Location = New System.Drawing.Point(8, 57)
        Me.ListBoxFileComputer.Name = "ListBoxFileComputer"
        Me.ListBoxFileComputer.Size = New System.Drawing.Size(316, 225)
        Me.ListBoxFileComputer.Sorted = True
        Me.ListBoxFileComputer.TabIndex = 0
        '
        'ComboBoxTipoFile
        '
        Me.ComboBoxTipoFile.FormattingEnabled = True
        Me.ComboBoxTipoFile.Location = New System.Drawing.Point(342, 17)
        Me.ComboBoxTipoFile.Name = "ComboBoxTipoFile"
        Me.ComboBoxTipoFile.Size = New System.Drawing.Size(123, 21)
        Me.ComboBoxTipoFile.TabIndex = 34
        '
        'PanelPeriferica
        '
        Me.PanelPeriferica.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelPeriferica.Controls.Add(Me.btnConferma)
        Me.PanelPeriferica.Controls.Add(Me.btnEsce)
        Me.PanelPeriferica.Controls.Add(Me.TextBoxCartellaSelezionata)
        Me.PanelPeriferica.Controls.Add(Me.GroupBoxListaCartelle)
        Me.PanelPeriferica.Controls.Add(Me.GroupBoxFile)
        Me.PanelPeriferica.Location = New System.Drawing.Point(189, 0)
        Me.PanelPeriferica.Name = "PanelPeriferica"
        Me.PanelPeriferica.Size = New System.Drawing.Size(405, 398)
        Me.PanelPeriferica.TabIndex = 35
        '
        'btnConferma
        '
        Me.btnConferma.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnConferma.Location = New System.Drawing.Point(96, 348)
        Me.btnConferma.Name = "btnConferma"
        Me.btnConferma.Size = New System.Drawing.Size(150, 40)
        Me.btnConferma.TabIndex = 31
        Me.btnConferma.Text = "&Conferma"
        Me.btnConferma.UseVisualStyleBackColor = True
        '
        'btnEsce
        '
        Me.btnEsce.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEsce.Location = New System.Drawing.Point(250, 348)
        Me.btnEsce.Name = "btnEsce"
        Me.btnEsce.Size = New System.Drawing.Size(150, 40)
        Me.btnEsce.TabIndex = 30
        Me.btnEsce.Text = "&Esce"
        Me.btnEsce.UseVisualStyleBackColor = True
        '
        'TextBoxCartellaSelezionata
        '
        Me.TextBoxCartellaSelezionata.Location = New System.Drawing.Point(8, 8)
        Me.TextBoxCartellaSelezionata.Name = "TextBoxCartellaSelezionata"
        Me.TextBoxCartellaSelezionata.Size = New System.Drawing.Size(388, 20)
        Me.TextBoxCartellaSelezionata.TabIndex = 11
        '
        'GroupBoxListaCartelle
        '
        Me.GroupBoxListaCartelle.Location = New System.Drawing.Point(4, 36)
        Me.GroupBoxListaCartelle.Name = "GroupBoxListaCartelle"
        Me.GroupBoxListaCartelle.Size = New System.Drawing.Size(392, 125)
        Me.GroupBoxListaCartelle.TabIndex = 2
        Me.GroupBoxListaCartelle.TabStop = False
        Me.GroupBoxListaCartelle.Text = "Lista cartelle"
        '
        'GroupBoxFile
        '
        Me.GroupBoxFile.Controls.Add(Me.ListBoxListaFile)
        Me.GroupBoxFile.Location = New System.Drawing.Point(3, 162)
        Me.GroupBoxFile.Name = "GroupBoxFile"
        Me.GroupBoxFile.Size = New System.Drawing.Size(397, 172)
        Me.GroupBoxFile.TabIndex = 0
        Me.GroupBoxFile.TabStop = False
        Me.GroupBoxFile.Text = "Lista file"
        '
        'ListBoxListaFile
        '
        Me.ListBoxListaFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxListaFile.FormattingEnabled = True
        Me.ListBoxListaFile.HorizontalScrollbar = True
        Me.ListBoxListaFile.Location = New System.Drawing.Point(13, 19)
        Me.ListBoxListaFile.Name = "ListBoxListaFile"
        Me.ListBoxListaFile.Size = New System.Drawing.Size(380, 147)
        Me.ListBoxListaFile.TabIndex = 0
        '
        'ListBoxSottocartelle
        '
        Me.ListBoxSottocartelle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxSottocartelle.FormattingEnabled = True
        Me.ListBoxSottocartelle.HorizontalScrollbar = True
        Me.ListBoxSottocartelle.Location = New System.Drawing.Point(21, 443)
        Me.ListBoxSottocartelle.Name = "ListBoxSottocartelle"
        Me.ListBoxSottocartelle.Size = New System.Drawing.Size(112, 30)
        Me.ListBoxSottocartelle.TabIndex = 37
        '
        'ListBoxCartellePalmare
        '
        Me.ListBoxCartellePalmare.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxCartellePalmare.FormattingEnabled = True
        Me.ListBoxCartellePalmare.HorizontalScrollbar = True
        Me.ListBoxCartellePalmare.Location = New System.Drawing.Point(149, 443)
        Me.ListBoxCartellePalmare.Name = "ListBoxCartellePalmare"
        Me.ListBoxCartellePalmare.Size = New System.Drawing.Size(136, 30)
        Me.ListBoxCartellePalmare.TabIndex = 36
        '
        'TreeViewAlbero
        '
        Me.TreeViewAlbero.Location = New System.Drawing.Point(328, 455)
        Me.TreeViewAlbero.Name = "TreeViewAlbero"
        Me.TreeViewAlbero.Size = New System.Drawing.Size(30, 17)
        Me.TreeViewAlbero.TabIndex = 38
        '
        'frmConnetteUSB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAnnulla
        Me.ClientSize = New System.Drawing.Size(708, 491)
        Me.ControlBox = False
        Me.Controls.Add(Me.TreeViewAlbero)
        Me.Controls.Add(Me.ListBoxSottocartelle)
        Me.Controls.Add(Me.ListBoxCartellePalmare)
        Me.Controls.Add(Me.PanelPeriferica)
        Me.Controls.Add(Me.ComboBoxTipoFile)
        Me.Controls.Add(Me.GroupBoxFileComputer)
        Me.Controls.Add(Me.GroupBoxFilePeriferica)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.lbl_istruz)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConnetteUSB"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Connessione USB"
        Me.GroupBoxFilePeriferica.ResumeLayout(False)
        Me.GroupBoxFilePeriferica.PerformLayout()
        Me.GroupBoxFileComputer.ResumeLayout(False)
        Me.GroupBoxFileComputer.PerformLayout()
        Me.PanelPeriferica.ResumeLayout(False)
        Me.PanelPeriferica.PerformLayout()
        Me.GroupBoxFile.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents lbl_istruz As System.Windows.Forms.Label
    Friend WithEvents GroupBoxFilePeriferica As System.Windows.Forms.GroupBox
    Friend WithEvents ListBoxFilePeriferica As System.Windows.Forms.ListBox
    Friend WithEvents LabelCartellaPeriferica As System.Windows.Forms.Label
    Friend WithEvents btnSelFilePerif As System.Windows.Forms.Button
    Friend WithEvents txt_cartellaperiferica As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxFileComputer As System.Windows.Forms.GroupBox
    Friend WithEvents btnSelFileComp As System.Windows.Forms.Button
    Friend WithEvents LabelCartellaComputer As System.Windows.Forms.Label
    Friend WithEvents txt_cartellacomputer As System.Windows.Forms.TextBox
    Friend WithEvents ListBoxFileComputer As System.Windows.Forms.ListBox
    Friend WithEvents btn_copia_a_computer As System.Windows.Forms.Button
    Friend WithEvents btn_copia_a_palmare As System.Windows.Forms.Button
    Friend WithEvents ComboBoxTipoFile As System.Windows.Forms.ComboBox
    Friend WithEvents PanelPeriferica As System.Windows.Forms.Panel
    Friend WithEvents TextBoxCartellaSelezionata As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxListaCartelle As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxFile As System.Windows.Forms.GroupBox
    Friend WithEvents ListBoxListaFile As System.Windows.Forms.ListBox
    Friend WithEvents btnEsce As System.Windows.Forms.Button
    Friend WithEvents ListBoxSottocartelle As System.Windows.Forms.ListBox
    Friend WithEvents ListBoxCartellePalmare As System.Windows.Forms.ListBox
    Friend WithEvents TreeViewAlbero As System.Windows.Forms.TreeView
    Friend WithEvents btnConferma As System.Windows.Forms.Button
End Class
