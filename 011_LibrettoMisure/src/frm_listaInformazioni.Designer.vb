<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_listaInformazioni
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_listaInformazioni))
        Me.lst_informazioni = New System.Windows.Forms.ListBox()
        Me.lbl_informazioneSelezionata = New System.Windows.Forms.Label()
        Me.txt_informazione = New System.Windows.Forms.TextBox()
        Me.btn_annulla = New System.Windows.Forms.Button()
        Me.btn_sel = New System.Windows.Forms.Button()
        Me.btn_Aggiunge = New System.Windows.Forms.Button()
        Me.pct_Cancella = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBoxRipristina = New System.Windows.Forms.PictureBox()
        Me.btnSelFile = New System.Windows.Forms.Button()
        Me.txt_file = New System.Windows.Forms.TextBox()
        Me.cmb_fileInformazioni = New System.Windows.Forms.ComboBox()
        CType(Me.pct_Cancella, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxRipristina, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lst_informazioni
        '
        Me.lst_informazioni.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lst_informazioni.FormattingEnabled = True
        Me.lst_informazioni.Location = New System.Drawing.Point(10, 12)
        Me.lst_informazioni.Name = "lst_informazioni"
        Me.lst_informazioni.Size = New System.Drawing.Size(511, 381)
        Me.lst_informazioni.TabIndex = 0
        '
        'lbl_informazioneSelezionata
        '
        Me.lbl_informazioneSelezionata.AutoSize = True
        Me.lbl_informazioneSelezionata.Location = New System.Drawing.Point(7, 401)
        Me.lbl_informazioneSelezionata.Name = "lbl_informazioneSelezionata"
        Me.lbl_informazioneSelezionata.Size = New System.Drawing.Size(123, 13)
        Me.lbl_informazioneSelezionata.TabIndex = 1
        Me.lbl_informazioneSelezionata.Text = "Informazione selezionata"
        '
        'txt_informazione
        '
        Me.txt_informazione.Location = New System.Drawing.Point(10, 420)
        Me.txt_informazione.Name = "txt_informazione"
        Me.txt_informazione.Size = New System.Drawing.Size(511, 20)
        Me.txt_informazione.TabIndex = 2
        '
        'btn_annulla
        '
        Me.btn_annulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_annulla.Image = CType(resources.GetObject("btn_annulla.Image"), System.Drawing.Image)
        Me.btn_annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_annulla.Location = New System.Drawing.Point(400, 446)
        Me.btn_annulla.Name = "btn_annulla"
        Me.btn_annulla.Size = New System.Drawing.Size(120, 40)
        Me.btn_annulla.TabIndex = 73
        Me.btn_annulla.Text = "&Annulla"
        Me.btn_annulla.UseVisualStyleBackColor = True
        '
        'btn_sel
        '
        Me.btn_sel.Image = CType(resources.GetObject("btn_sel.Image"), System.Drawing.Image)
        Me.btn_sel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_sel.Location = New System.Drawing.Point(10, 446)
        Me.btn_sel.Name = "btn_sel"
        Me.btn_sel.Size = New System.Drawing.Size(171, 40)
        Me.btn_sel.TabIndex = 72
        Me.btn_sel.Text = "&Conferma informazione"
        Me.btn_sel.UseVisualStyleBackColor = True
        '
        'btn_Aggiunge
        '
        Me.btn_Aggiunge.Image = CType(resources.GetObject("btn_Aggiunge.Image"), System.Drawing.Image)
        Me.btn_Aggiunge.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Aggiunge.Location = New System.Drawing.Point(187, 446)
        Me.btn_Aggiunge.Name = "btn_Aggiunge"
        Me.btn_Aggiunge.Size = New System.Drawing.Size(171, 40)
        Me.btn_Aggiunge.TabIndex = 74
        Me.btn_Aggiunge.Text = "&Aggiunge informazione"
        Me.btn_Aggiunge.UseVisualStyleBackColor = True
        '
        'pct_Cancella
        '
        Me.pct_Cancella.Image = CType(resources.GetObject("pct_Cancella.Image"), System.Drawing.Image)
        Me.pct_Cancella.Location = New System.Drawing.Point(502, 396)
        Me.pct_Cancella.Name = "pct_Cancella"
        Me.pct_Cancella.Size = New System.Drawing.Size(20, 20)
        Me.pct_Cancella.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pct_Cancella.TabIndex = 319
        Me.pct_Cancella.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pct_Cancella, "Cancella informazione selezionata")
        '
        'PictureBoxRipristina
        '
        Me.PictureBoxRipristina.Image = CType(resources.GetObject("PictureBoxRipristina.Image"), System.Drawing.Image)
        Me.PictureBoxRipristina.Location = New System.Drawing.Point(500, 497)
        Me.PictureBoxRipristina.Name = "PictureBoxRipristina"
        Me.PictureBoxRipristina.Size = New System.Drawing.Size(20, 20)
        Me.PictureBoxRipristina.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxRipristina.TabIndex = 323
        Me.PictureBoxRipristina.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBoxRipristina, "Ripristina lista default")
        '
        'btnSelFile
        '
        Me.btnSelFile.Location = New System.Drawing.Point(475, 522)
        Me.btnSelFile.Name = "btnSelFile"
        Me.btnSelFile.Size = New System.Drawing.Size(45, 25)
        Me.btnSelFile.TabIndex = 321
        Me.btnSelFile.Text = ". . ."
        Me.btnSelFile.UseVisualStyleBackColor = True
        '
        'txt_file
        '
        Me.txt_file.Location = New System.Drawing.Point(10, 525)
        Me.txt_file.Name = "txt_file"
        Me.txt_file.ReadOnly = True
        Me.txt_file.Size = New System.Drawing.Size(459, 20)
        Me.txt_file.TabIndex = 322
        '
        'cmb_fileInformazioni
        '
        Me.cmb_fileInformazioni.FormattingEnabled = True
        Me.cmb_fileInformazioni.Items.AddRange(New Object() {"Salva lista informazioni in file personalizzato", "Chima lista informazioni da file personalizzato"})
        Me.cmb_fileInformazioni.Location = New System.Drawing.Point(10, 498)
        Me.cmb_fileInformazioni.Name = "cmb_fileInformazioni"
        Me.cmb_fileInformazioni.Size = New System.Drawing.Size(348, 21)
        Me.cmb_fileInformazioni.TabIndex = 324
        '
        'frm_listaInformazioni
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_annulla
        Me.ClientSize = New System.Drawing.Size(526, 555)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmb_fileInformazioni)
        Me.Controls.Add(Me.PictureBoxRipristina)
        Me.Controls.Add(Me.txt_file)
        Me.Controls.Add(Me.btnSelFile)
        Me.Controls.Add(Me.pct_Cancella)
        Me.Controls.Add(Me.btn_Aggiunge)
        Me.Controls.Add(Me.btn_annulla)
        Me.Controls.Add(Me.btn_sel)
        Me.Controls.Add(Me.txt_informazione)
        Me.Controls.Add(Me.lbl_informazioneSelezionata)
        Me.Controls.Add(Me.lst_informazioni)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_listaInformazioni"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lista informazioni"
        CType(Me.pct_Cancella, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxRipristina, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lst_informazioni As System.Windows.Forms.ListBox
    Friend WithEvents lbl_informazioneSelezionata As System.Windows.Forms.Label
    Friend WithEvents btn_annulla As System.Windows.Forms.Button
    Friend WithEvents btn_sel As System.Windows.Forms.Button
    Friend WithEvents btn_Aggiunge As System.Windows.Forms.Button
    Friend WithEvents pct_Cancella As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnSelFile As System.Windows.Forms.Button
    Friend WithEvents txt_file As System.Windows.Forms.TextBox
    Friend WithEvents PictureBoxRipristina As System.Windows.Forms.PictureBox
    Friend WithEvents cmb_fileInformazioni As System.Windows.Forms.ComboBox
    Public WithEvents txt_informazione As System.Windows.Forms.TextBox
End Class
