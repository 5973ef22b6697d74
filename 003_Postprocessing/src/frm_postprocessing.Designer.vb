Imports System.IO
Imports CubeDoc
Imports ThEditor
Imports RefSystemDatum
Imports appShared


Partial Class frm_postprocessing
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_postprocessing))
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DataGridViewPunti = New System.Windows.Forms.DataGridView()
        Me.ColumnCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColonnaStazione = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaHstazione = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.btnAvanti = New System.Windows.Forms.Button()
        Me.TabProcessing = New System.Windows.Forms.TabControl()
        Me.TabPageProcessing = New System.Windows.Forms.TabPage()
        Me.TabPageDatiGrezzi = New System.Windows.Forms.TabPage()
        Me.chk_unfileperpunto = New System.Windows.Forms.CheckBox()
        Me.btnselfilerinexnavigazione = New System.Windows.Forms.Button()
        Me.txt_filerinexnavigazione = New System.Windows.Forms.TextBox()
        Me.lbl_nav = New System.Windows.Forms.Label()
        Me.DataGridViewNavigazione = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewRiepilogo = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnselfilerinexbase = New System.Windows.Forms.Button()
        Me.txt_filerinexbase = New System.Windows.Forms.TextBox()
        Me.DataGridViewBase = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbl_base = New System.Windows.Forms.Label()
        Me.DataGridViewLog = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbl_filegrezzi = New System.Windows.Forms.Label()
        Me.txt_filedatigrezzi = New System.Windows.Forms.TextBox()
        Me.btnSelFileDatiGrezzi = New System.Windows.Forms.Button()
        Me.lbl_datigrezzi = New System.Windows.Forms.Label()
        Me.TabPageParametri = New System.Windows.Forms.TabPage()
        Me.ckb_base = New System.Windows.Forms.CheckBox()
        Me.ckb_rover = New System.Windows.Forms.CheckBox()
        Me.cmb_beidou_ambiguity = New System.Windows.Forms.ComboBox()
        Me.lbl_Beidou_ambiguity = New System.Windows.Forms.Label()
        Me.cmb_glonas_ambiguity = New System.Windows.Forms.ComboBox()
        Me.lbl_Glonas_ambiguity = New System.Windows.Forms.Label()
        Me.btn_calcolo = New System.Windows.Forms.Button()
        Me.btn_ripristina = New System.Windows.Forms.Button()
        Me.txt_rumore = New System.Windows.Forms.TextBox()
        Me.lbl_rumore = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ckb_effemeridiPrecise = New System.Windows.Forms.CheckBox()
        Me.ckb_effemeridiBase = New System.Windows.Forms.CheckBox()
        Me.txt_ambiguità = New System.Windows.Forms.TextBox()
        Me.lbl_minratio = New System.Windows.Forms.Label()
        Me.txt_elevation = New System.Windows.Forms.TextBox()
        Me.lbl_elevazione = New System.Windows.Forms.Label()
        Me.pnl_freq = New System.Windows.Forms.Panel()
        Me.ckb_codice = New System.Windows.Forms.CheckBox()
        Me.lbl_frequenze = New System.Windows.Forms.Label()
        Me.ckb_l5 = New System.Windows.Forms.CheckBox()
        Me.ckb_l2 = New System.Windows.Forms.CheckBox()
        Me.ckb_l1 = New System.Windows.Forms.CheckBox()
        Me.pnl_satellites = New System.Windows.Forms.Panel()
        Me.lbl_satelliti = New System.Windows.Forms.Label()
        Me.ckb_sbas = New System.Windows.Forms.CheckBox()
        Me.ckb_qzs = New System.Windows.Forms.CheckBox()
        Me.ckb_beidou = New System.Windows.Forms.CheckBox()
        Me.ckb_galileo = New System.Windows.Forms.CheckBox()
        Me.ckb_glonas = New System.Windows.Forms.CheckBox()
        Me.ckb_gps = New System.Windows.Forms.CheckBox()
        Me.cmb_tipo = New System.Windows.Forms.ComboBox()
        Me.cmb_process = New System.Windows.Forms.ComboBox()
        Me.TabPageSistemaRiferimento = New System.Windows.Forms.TabPage()
        Me.btn_calcola = New System.Windows.Forms.Button()
        Me.btn_sistemariferimento = New System.Windows.Forms.Button()
        Me.lbl_geoide = New System.Windows.Forms.Label()
        Me.txt_geoide = New System.Windows.Forms.TextBox()
        Me.lbl_proiezione = New System.Windows.Forms.Label()
        Me.lbl_datum = New System.Windows.Forms.Label()
        Me.lbl_zona = New System.Windows.Forms.Label()
        Me.txt_proiezione = New System.Windows.Forms.TextBox()
        Me.txt_datum = New System.Windows.Forms.TextBox()
        Me.txt_zona = New System.Windows.Forms.TextBox()
        Me.DataGridViewCoordinates = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPageRisultati = New System.Windows.Forms.TabPage()
        Me.DataGridViewRiassunto = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btn_report = New System.Windows.Forms.Button()
        Me.DataGridViewRisultati = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPageAnalisi = New System.Windows.Forms.TabPage()
        Me.pct_eliminatutteconfigurazioni = New System.Windows.Forms.PictureBox()
        Me.pct_eliminaconfigurazione = New System.Windows.Forms.PictureBox()
        Me.lbl_satelliteselezionato = New System.Windows.Forms.Label()
        Me.btn_disabilita = New System.Windows.Forms.Button()
        Me.btn_abilita = New System.Windows.Forms.Button()
        Me.txt_satelliteselezionato = New System.Windows.Forms.TextBox()
        Me.lst_satelliti = New System.Windows.Forms.Label()
        Me.cmb_satelliti = New System.Windows.Forms.ComboBox()
        Me.btn_salvaconfigurazione = New System.Windows.Forms.Button()
        Me.lst_nuoveconfigurazzioni = New System.Windows.Forms.ListBox()
        Me.lbl_nuoveconfigurazioni = New System.Windows.Forms.Label()
        Me.cmb_punti = New System.Windows.Forms.ComboBox()
        Me.lbl_listapunti = New System.Windows.Forms.Label()
        Me.lbl_nomepunto = New System.Windows.Forms.Label()
        Me.DataGridViewAnalisi = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn4 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnInterrompe = New System.Windows.Forms.Button()
        Me.ListBoxLayer = New System.Windows.Forms.ListBox()
        Me.PopMenuProcessamento = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemProcessamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemRicalcolaND = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.DataGridViewPunti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabProcessing.SuspendLayout()
        Me.TabPageProcessing.SuspendLayout()
        Me.TabPageDatiGrezzi.SuspendLayout()
        CType(Me.DataGridViewNavigazione, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewRiepilogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageParametri.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnl_freq.SuspendLayout()
        Me.pnl_satellites.SuspendLayout()
        Me.TabPageSistemaRiferimento.SuspendLayout()
        CType(Me.DataGridViewCoordinates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageRisultati.SuspendLayout()
        CType(Me.DataGridViewRiassunto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewRisultati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageAnalisi.SuspendLayout()
        CType(Me.pct_eliminatutteconfigurazioni, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pct_eliminaconfigurazione, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewAnalisi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopMenuProcessamento.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridViewPunti
        '
        Me.DataGridViewPunti.AllowUserToResizeRows = False
        Me.DataGridViewPunti.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewPunti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewPunti.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnCheck, Me.ColonnaStazione, Me.ColonnaHstazione, Me.Column6, Me.Column1, Me.Column2, Me.Column3})
        Me.DataGridViewPunti.Location = New System.Drawing.Point(6, 6)
        Me.DataGridViewPunti.Name = "DataGridViewPunti"
        Me.DataGridViewPunti.RowHeadersVisible = False
        Me.DataGridViewPunti.Size = New System.Drawing.Size(916, 451)
        Me.DataGridViewPunti.TabIndex = 216
        '
        'ColumnCheck
        '
        Me.ColumnCheck.HeaderText = ""
        Me.ColumnCheck.Name = "ColumnCheck"
        Me.ColumnCheck.Width = 20
        '
        'ColonnaStazione
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.ColonnaStazione.DefaultCellStyle = DataGridViewCellStyle9
        Me.ColonnaStazione.FillWeight = 80.0!
        Me.ColonnaStazione.HeaderText = "Nome libretto GPS"
        Me.ColonnaStazione.Name = "ColonnaStazione"
        Me.ColonnaStazione.Width = 250
        '
        'ColonnaHstazione
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.ColonnaHstazione.DefaultCellStyle = DataGridViewCellStyle10
        Me.ColonnaHstazione.HeaderText = "Nome punto"
        Me.ColonnaHstazione.Name = "ColonnaHstazione"
        Me.ColonnaHstazione.Width = 120
        '
        'Column6
        '
        Me.Column6.HeaderText = "H palina"
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 80
        '
        'Column1
        '
        Me.Column1.HeaderText = "Tempo partenza memorizzazione"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 205
        '
        'Column2
        '
        Me.Column2.HeaderText = "Stazionamento (s)"
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        Me.Column3.HeaderText = "Stato"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 135
        '
        'btnAnnulla
        '
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(772, 504)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(150, 40)
        Me.btnAnnulla.TabIndex = 215
        Me.btnAnnulla.Text = "Annulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'btnAvanti
        '
        Me.btnAvanti.Image = CType(resources.GetObject("btnAvanti.Image"), System.Drawing.Image)
        Me.btnAvanti.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAvanti.Location = New System.Drawing.Point(590, 504)
        Me.btnAvanti.Name = "btnAvanti"
        Me.btnAvanti.Size = New System.Drawing.Size(150, 40)
        Me.btnAvanti.TabIndex = 214
        Me.btnAvanti.Text = "Fine lavoro"
        Me.btnAvanti.UseVisualStyleBackColor = True
        '
        'TabProcessing
        '
        Me.TabProcessing.Controls.Add(Me.TabPageProcessing)
        Me.TabProcessing.Controls.Add(Me.TabPageDatiGrezzi)
        Me.TabProcessing.Controls.Add(Me.TabPageParametri)
        Me.TabProcessing.Controls.Add(Me.TabPageSistemaRiferimento)
        Me.TabProcessing.Controls.Add(Me.TabPageRisultati)
        Me.TabProcessing.Controls.Add(Me.TabPageAnalisi)
        Me.TabProcessing.Location = New System.Drawing.Point(-2, 2)
        Me.TabProcessing.Name = "TabProcessing"
        Me.TabProcessing.SelectedIndex = 0
        Me.TabProcessing.Size = New System.Drawing.Size(933, 503)
        Me.TabProcessing.TabIndex = 224
        '
        'TabPageProcessing
        '
        Me.TabPageProcessing.BackColor = System.Drawing.SystemColors.Control
        Me.TabPageProcessing.Controls.Add(Me.DataGridViewPunti)
        Me.TabPageProcessing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPageProcessing.Location = New System.Drawing.Point(4, 22)
        Me.TabPageProcessing.Name = "TabPageProcessing"
        Me.TabPageProcessing.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageProcessing.Size = New System.Drawing.Size(925, 477)
        Me.TabPageProcessing.TabIndex = 0
        Me.TabPageProcessing.Text = "Punti da processare"
        '
        'TabPageDatiGrezzi
        '
        Me.TabPageDatiGrezzi.BackColor = System.Drawing.SystemColors.Control
        Me.TabPageDatiGrezzi.Controls.Add(Me.chk_unfileperpunto)
        Me.TabPageDatiGrezzi.Controls.Add(Me.btnselfilerinexnavigazione)
        Me.TabPageDatiGrezzi.Controls.Add(Me.txt_filerinexnavigazione)
        Me.TabPageDatiGrezzi.Controls.Add(Me.lbl_nav)
        Me.TabPageDatiGrezzi.Controls.Add(Me.DataGridViewNavigazione)
        Me.TabPageDatiGrezzi.Controls.Add(Me.DataGridViewRiepilogo)
        Me.TabPageDatiGrezzi.Controls.Add(Me.btnselfilerinexbase)
        Me.TabPageDatiGrezzi.Controls.Add(Me.txt_filerinexbase)
        Me.TabPageDatiGrezzi.Controls.Add(Me.DataGridViewBase)
        Me.TabPageDatiGrezzi.Controls.Add(Me.lbl_base)
        Me.TabPageDatiGrezzi.Controls.Add(Me.DataGridViewLog)
        Me.TabPageDatiGrezzi.Controls.Add(Me.lbl_filegrezzi)
        Me.TabPageDatiGrezzi.Controls.Add(Me.txt_filedatigrezzi)
        Me.TabPageDatiGrezzi.Controls.Add(Me.btnSelFileDatiGrezzi)
        Me.TabPageDatiGrezzi.Controls.Add(Me.lbl_datigrezzi)
        Me.TabPageDatiGrezzi.Location = New System.Drawing.Point(4, 22)
        Me.TabPageDatiGrezzi.Name = "TabPageDatiGrezzi"
        Me.TabPageDatiGrezzi.Size = New System.Drawing.Size(925, 477)
        Me.TabPageDatiGrezzi.TabIndex = 2
        Me.TabPageDatiGrezzi.Text = "File dati misure Stop&Go e Rinex Base"
        '
        'chk_unfileperpunto
        '
        Me.chk_unfileperpunto.AutoSize = True
        Me.chk_unfileperpunto.Location = New System.Drawing.Point(746, 40)
        Me.chk_unfileperpunto.Name = "chk_unfileperpunto"
        Me.chk_unfileperpunto.Size = New System.Drawing.Size(127, 17)
        Me.chk_unfileperpunto.TabIndex = 217
        Me.chk_unfileperpunto.Text = "Un file per ogni punto"
        Me.chk_unfileperpunto.UseVisualStyleBackColor = True
        '
        'btnselfilerinexnavigazione
        '
        Me.btnselfilerinexnavigazione.Location = New System.Drawing.Point(875, 325)
        Me.btnselfilerinexnavigazione.Name = "btnselfilerinexnavigazione"
        Me.btnselfilerinexnavigazione.Size = New System.Drawing.Size(45, 25)
        Me.btnselfilerinexnavigazione.TabIndex = 337
        Me.btnselfilerinexnavigazione.Text = ". . ."
        Me.btnselfilerinexnavigazione.UseVisualStyleBackColor = True
        '
        'txt_filerinexnavigazione
        '
        Me.txt_filerinexnavigazione.Location = New System.Drawing.Point(223, 328)
        Me.txt_filerinexnavigazione.Name = "txt_filerinexnavigazione"
        Me.txt_filerinexnavigazione.ReadOnly = True
        Me.txt_filerinexnavigazione.Size = New System.Drawing.Size(646, 20)
        Me.txt_filerinexnavigazione.TabIndex = 336
        '
        'lbl_nav
        '
        Me.lbl_nav.Location = New System.Drawing.Point(6, 331)
        Me.lbl_nav.Name = "lbl_nav"
        Me.lbl_nav.Size = New System.Drawing.Size(213, 13)
        Me.lbl_nav.TabIndex = 335
        Me.lbl_nav.Text = "Seleziona file di navigazione"
        Me.lbl_nav.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DataGridViewNavigazione
        '
        Me.DataGridViewNavigazione.AllowUserToResizeRows = False
        Me.DataGridViewNavigazione.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewNavigazione.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewNavigazione.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn3, Me.DataGridViewTextBoxColumn9})
        Me.DataGridViewNavigazione.Location = New System.Drawing.Point(4, 356)
        Me.DataGridViewNavigazione.Name = "DataGridViewNavigazione"
        Me.DataGridViewNavigazione.RowHeadersVisible = False
        Me.DataGridViewNavigazione.Size = New System.Drawing.Size(353, 104)
        Me.DataGridViewNavigazione.TabIndex = 334
        '
        'DataGridViewCheckBoxColumn3
        '
        Me.DataGridViewCheckBoxColumn3.HeaderText = ""
        Me.DataGridViewCheckBoxColumn3.Name = "DataGridViewCheckBoxColumn3"
        Me.DataGridViewCheckBoxColumn3.Width = 20
        '
        'DataGridViewTextBoxColumn9
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridViewTextBoxColumn9.FillWeight = 80.0!
        Me.DataGridViewTextBoxColumn9.HeaderText = "Nome file Rinex navigazione"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.Width = 310
        '
        'DataGridViewRiepilogo
        '
        Me.DataGridViewRiepilogo.AllowUserToResizeRows = False
        Me.DataGridViewRiepilogo.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewRiepilogo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewRiepilogo.ColumnHeadersVisible = False
        Me.DataGridViewRiepilogo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn11})
        Me.DataGridViewRiepilogo.Location = New System.Drawing.Point(6, 190)
        Me.DataGridViewRiepilogo.Name = "DataGridViewRiepilogo"
        Me.DataGridViewRiepilogo.RowHeadersVisible = False
        Me.DataGridViewRiepilogo.Size = New System.Drawing.Size(916, 33)
        Me.DataGridViewRiepilogo.TabIndex = 333
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = ""
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn7.Width = 20
        '
        'DataGridViewTextBoxColumn8
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridViewTextBoxColumn8.FillWeight = 80.0!
        Me.DataGridViewTextBoxColumn8.HeaderText = ""
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Width = 430
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = ""
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.Width = 220
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = ""
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.Width = 220
        '
        'btnselfilerinexbase
        '
        Me.btnselfilerinexbase.Location = New System.Drawing.Point(875, 228)
        Me.btnselfilerinexbase.Name = "btnselfilerinexbase"
        Me.btnselfilerinexbase.Size = New System.Drawing.Size(45, 25)
        Me.btnselfilerinexbase.TabIndex = 332
        Me.btnselfilerinexbase.Text = ". . ."
        Me.btnselfilerinexbase.UseVisualStyleBackColor = True
        '
        'txt_filerinexbase
        '
        Me.txt_filerinexbase.Location = New System.Drawing.Point(223, 230)
        Me.txt_filerinexbase.Name = "txt_filerinexbase"
        Me.txt_filerinexbase.ReadOnly = True
        Me.txt_filerinexbase.Size = New System.Drawing.Size(646, 20)
        Me.txt_filerinexbase.TabIndex = 331
        '
        'DataGridViewBase
        '
        Me.DataGridViewBase.AllowUserToResizeRows = False
        Me.DataGridViewBase.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewBase.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewBase.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn2, Me.DataGridViewTextBoxColumn2, Me.Column4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6})
        Me.DataGridViewBase.Location = New System.Drawing.Point(6, 259)
        Me.DataGridViewBase.Name = "DataGridViewBase"
        Me.DataGridViewBase.RowHeadersVisible = False
        Me.DataGridViewBase.Size = New System.Drawing.Size(916, 61)
        Me.DataGridViewBase.TabIndex = 330
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.HeaderText = ""
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewCheckBoxColumn2.Width = 20
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridViewTextBoxColumn2.FillWeight = 80.0!
        Me.DataGridViewTextBoxColumn2.HeaderText = "Nome file Rinex osservazioni"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 310
        '
        'Column4
        '
        Me.Column4.HeaderText = "Nome Base"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 120
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Tempo di partenza"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Width = 220
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Tempo fine"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Width = 220
        '
        'lbl_base
        '
        Me.lbl_base.Location = New System.Drawing.Point(6, 234)
        Me.lbl_base.Name = "lbl_base"
        Me.lbl_base.Size = New System.Drawing.Size(213, 13)
        Me.lbl_base.TabIndex = 329
        Me.lbl_base.Text = "Seleziona file diella base"
        Me.lbl_base.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DataGridViewLog
        '
        Me.DataGridViewLog.AllowUserToResizeRows = False
        Me.DataGridViewLog.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewLog.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewLog.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.DataGridViewTextBoxColumn1, Me.Column5, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        Me.DataGridViewLog.Location = New System.Drawing.Point(6, 61)
        Me.DataGridViewLog.Name = "DataGridViewLog"
        Me.DataGridViewLog.RowHeadersVisible = False
        Me.DataGridViewLog.Size = New System.Drawing.Size(916, 122)
        Me.DataGridViewLog.TabIndex = 321
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = ""
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 20
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridViewTextBoxColumn1.FillWeight = 80.0!
        Me.DataGridViewTextBoxColumn1.HeaderText = "Nome file Raw Data"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 310
        '
        'Column5
        '
        Me.Column5.HeaderText = "Scheda GPS"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 120
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Tempo di partenza"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 220
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Tempo fine"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 220
        '
        'lbl_filegrezzi
        '
        Me.lbl_filegrezzi.AutoSize = True
        Me.lbl_filegrezzi.Location = New System.Drawing.Point(6, 45)
        Me.lbl_filegrezzi.Name = "lbl_filegrezzi"
        Me.lbl_filegrezzi.Size = New System.Drawing.Size(98, 13)
        Me.lbl_filegrezzi.TabIndex = 225
        Me.lbl_filegrezzi.Text = "Lista file dati grezzi "
        '
        'txt_filedatigrezzi
        '
        Me.txt_filedatigrezzi.Location = New System.Drawing.Point(223, 14)
        Me.txt_filedatigrezzi.Name = "txt_filedatigrezzi"
        Me.txt_filedatigrezzi.ReadOnly = True
        Me.txt_filedatigrezzi.Size = New System.Drawing.Size(646, 20)
        Me.txt_filedatigrezzi.TabIndex = 221
        '
        'btnSelFileDatiGrezzi
        '
        Me.btnSelFileDatiGrezzi.Location = New System.Drawing.Point(875, 12)
        Me.btnSelFileDatiGrezzi.Name = "btnSelFileDatiGrezzi"
        Me.btnSelFileDatiGrezzi.Size = New System.Drawing.Size(45, 25)
        Me.btnSelFileDatiGrezzi.TabIndex = 222
        Me.btnSelFileDatiGrezzi.Text = ". . ."
        Me.btnSelFileDatiGrezzi.UseVisualStyleBackColor = True
        '
        'lbl_datigrezzi
        '
        Me.lbl_datigrezzi.Location = New System.Drawing.Point(4, 15)
        Me.lbl_datigrezzi.Name = "lbl_datigrezzi"
        Me.lbl_datigrezzi.Size = New System.Drawing.Size(213, 13)
        Me.lbl_datigrezzi.TabIndex = 223
        Me.lbl_datigrezzi.Text = "Seleziona file contenente dati grezzi"
        Me.lbl_datigrezzi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabPageParametri
        '
        Me.TabPageParametri.BackColor = System.Drawing.SystemColors.Control
        Me.TabPageParametri.Controls.Add(Me.ckb_base)
        Me.TabPageParametri.Controls.Add(Me.ckb_rover)
        Me.TabPageParametri.Controls.Add(Me.cmb_beidou_ambiguity)
        Me.TabPageParametri.Controls.Add(Me.lbl_Beidou_ambiguity)
        Me.TabPageParametri.Controls.Add(Me.cmb_glonas_ambiguity)
        Me.TabPageParametri.Controls.Add(Me.lbl_Glonas_ambiguity)
        Me.TabPageParametri.Controls.Add(Me.btn_calcolo)
        Me.TabPageParametri.Controls.Add(Me.btn_ripristina)
        Me.TabPageParametri.Controls.Add(Me.txt_rumore)
        Me.TabPageParametri.Controls.Add(Me.lbl_rumore)
        Me.TabPageParametri.Controls.Add(Me.Panel1)
        Me.TabPageParametri.Controls.Add(Me.txt_ambiguità)
        Me.TabPageParametri.Controls.Add(Me.lbl_minratio)
        Me.TabPageParametri.Controls.Add(Me.txt_elevation)
        Me.TabPageParametri.Controls.Add(Me.lbl_elevazione)
        Me.TabPageParametri.Controls.Add(Me.pnl_freq)
        Me.TabPageParametri.Controls.Add(Me.pnl_satellites)
        Me.TabPageParametri.Controls.Add(Me.cmb_tipo)
        Me.TabPageParametri.Controls.Add(Me.cmb_process)
        Me.TabPageParametri.Location = New System.Drawing.Point(4, 22)
        Me.TabPageParametri.Name = "TabPageParametri"
        Me.TabPageParametri.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageParametri.Size = New System.Drawing.Size(925, 477)
        Me.TabPageParametri.TabIndex = 1
        Me.TabPageParametri.Text = "Parametri di calcolo - Postprocessamento"
        '
        'ckb_base
        '
        Me.ckb_base.AutoSize = True
        Me.ckb_base.Location = New System.Drawing.Point(657, 299)
        Me.ckb_base.Name = "ckb_base"
        Me.ckb_base.Size = New System.Drawing.Size(50, 17)
        Me.ckb_base.TabIndex = 245
        Me.ckb_base.Text = "Base"
        Me.ckb_base.UseVisualStyleBackColor = True
        '
        'ckb_rover
        '
        Me.ckb_rover.AutoSize = True
        Me.ckb_rover.Location = New System.Drawing.Point(596, 299)
        Me.ckb_rover.Name = "ckb_rover"
        Me.ckb_rover.Size = New System.Drawing.Size(55, 17)
        Me.ckb_rover.TabIndex = 244
        Me.ckb_rover.Text = "Rover"
        Me.ckb_rover.UseVisualStyleBackColor = True
        '
        'cmb_beidou_ambiguity
        '
        Me.cmb_beidou_ambiguity.Items.AddRange(New Object() {"on", "off"})
        Me.cmb_beidou_ambiguity.Location = New System.Drawing.Point(413, 127)
        Me.cmb_beidou_ambiguity.Name = "cmb_beidou_ambiguity"
        Me.cmb_beidou_ambiguity.Size = New System.Drawing.Size(140, 21)
        Me.cmb_beidou_ambiguity.TabIndex = 243
        Me.cmb_beidou_ambiguity.Text = "on"
        '
        'lbl_Beidou_ambiguity
        '
        Me.lbl_Beidou_ambiguity.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Beidou_ambiguity.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Beidou_ambiguity.Location = New System.Drawing.Point(171, 127)
        Me.lbl_Beidou_ambiguity.Name = "lbl_Beidou_ambiguity"
        Me.lbl_Beidou_ambiguity.Size = New System.Drawing.Size(236, 18)
        Me.lbl_Beidou_ambiguity.TabIndex = 242
        Me.lbl_Beidou_ambiguity.Text = "Beidou: ambiguity resolution"
        Me.lbl_Beidou_ambiguity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_glonas_ambiguity
        '
        Me.cmb_glonas_ambiguity.Items.AddRange(New Object() {"on", "off"})
        Me.cmb_glonas_ambiguity.Location = New System.Drawing.Point(414, 100)
        Me.cmb_glonas_ambiguity.Name = "cmb_glonas_ambiguity"
        Me.cmb_glonas_ambiguity.Size = New System.Drawing.Size(140, 21)
        Me.cmb_glonas_ambiguity.TabIndex = 241
        Me.cmb_glonas_ambiguity.Text = "on"
        '
        'lbl_Glonas_ambiguity
        '
        Me.lbl_Glonas_ambiguity.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Glonas_ambiguity.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Glonas_ambiguity.Location = New System.Drawing.Point(172, 100)
        Me.lbl_Glonas_ambiguity.Name = "lbl_Glonas_ambiguity"
        Me.lbl_Glonas_ambiguity.Size = New System.Drawing.Size(236, 18)
        Me.lbl_Glonas_ambiguity.TabIndex = 240
        Me.lbl_Glonas_ambiguity.Text = "Glonass: ambiguity resolution"
        Me.lbl_Glonas_ambiguity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_calcolo
        '
        Me.btn_calcolo.Image = CType(resources.GetObject("btn_calcolo.Image"), System.Drawing.Image)
        Me.btn_calcolo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_calcolo.Location = New System.Drawing.Point(588, 398)
        Me.btn_calcolo.Name = "btn_calcolo"
        Me.btn_calcolo.Size = New System.Drawing.Size(331, 40)
        Me.btn_calcolo.TabIndex = 239
        Me.btn_calcolo.Text = "Esegue calcolo di postprocessamento"
        Me.btn_calcolo.UseVisualStyleBackColor = True
        '
        'btn_ripristina
        '
        Me.btn_ripristina.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_ripristina.Location = New System.Drawing.Point(388, 398)
        Me.btn_ripristina.Name = "btn_ripristina"
        Me.btn_ripristina.Size = New System.Drawing.Size(150, 40)
        Me.btn_ripristina.TabIndex = 238
        Me.btn_ripristina.Text = "Ripristina valori default"
        Me.btn_ripristina.UseVisualStyleBackColor = True
        '
        'txt_rumore
        '
        Me.txt_rumore.Location = New System.Drawing.Point(413, 298)
        Me.txt_rumore.Name = "txt_rumore"
        Me.txt_rumore.Size = New System.Drawing.Size(175, 20)
        Me.txt_rumore.TabIndex = 237
        Me.txt_rumore.Text = "0.0"
        '
        'lbl_rumore
        '
        Me.lbl_rumore.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_rumore.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_rumore.Location = New System.Drawing.Point(171, 298)
        Me.lbl_rumore.Name = "lbl_rumore"
        Me.lbl_rumore.Size = New System.Drawing.Size(236, 18)
        Me.lbl_rumore.TabIndex = 236
        Me.lbl_rumore.Text = "Minimun noise ratio"
        Me.lbl_rumore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ckb_effemeridiPrecise)
        Me.Panel1.Controls.Add(Me.ckb_effemeridiBase)
        Me.Panel1.Location = New System.Drawing.Point(174, 331)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(513, 47)
        Me.Panel1.TabIndex = 235
        '
        'ckb_effemeridiPrecise
        '
        Me.ckb_effemeridiPrecise.AutoSize = True
        Me.ckb_effemeridiPrecise.Location = New System.Drawing.Point(176, 12)
        Me.ckb_effemeridiPrecise.Name = "ckb_effemeridiPrecise"
        Me.ckb_effemeridiPrecise.Size = New System.Drawing.Size(113, 17)
        Me.ckb_effemeridiPrecise.TabIndex = 2
        Me.ckb_effemeridiPrecise.Text = "Precice ephemeris"
        Me.ckb_effemeridiPrecise.UseVisualStyleBackColor = True
        '
        'ckb_effemeridiBase
        '
        Me.ckb_effemeridiBase.AutoSize = True
        Me.ckb_effemeridiBase.Checked = True
        Me.ckb_effemeridiBase.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckb_effemeridiBase.Enabled = False
        Me.ckb_effemeridiBase.Location = New System.Drawing.Point(12, 12)
        Me.ckb_effemeridiBase.Name = "ckb_effemeridiBase"
        Me.ckb_effemeridiBase.Size = New System.Drawing.Size(101, 17)
        Me.ckb_effemeridiBase.TabIndex = 0
        Me.ckb_effemeridiBase.Text = "Base ephemeris"
        Me.ckb_effemeridiBase.UseVisualStyleBackColor = True
        '
        'txt_ambiguità
        '
        Me.txt_ambiguità.Location = New System.Drawing.Point(413, 265)
        Me.txt_ambiguità.Name = "txt_ambiguità"
        Me.txt_ambiguità.Size = New System.Drawing.Size(175, 20)
        Me.txt_ambiguità.TabIndex = 234
        Me.txt_ambiguità.Text = "3.0"
        '
        'lbl_minratio
        '
        Me.lbl_minratio.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_minratio.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_minratio.Location = New System.Drawing.Point(171, 265)
        Me.lbl_minratio.Name = "lbl_minratio"
        Me.lbl_minratio.Size = New System.Drawing.Size(236, 18)
        Me.lbl_minratio.TabIndex = 233
        Me.lbl_minratio.Text = "Minimun ratio to fix abiguity"
        Me.lbl_minratio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_elevation
        '
        Me.txt_elevation.Location = New System.Drawing.Point(413, 229)
        Me.txt_elevation.Name = "txt_elevation"
        Me.txt_elevation.Size = New System.Drawing.Size(175, 20)
        Me.txt_elevation.TabIndex = 232
        Me.txt_elevation.Text = "15.0"
        '
        'lbl_elevazione
        '
        Me.lbl_elevazione.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_elevazione.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_elevazione.Location = New System.Drawing.Point(171, 229)
        Me.lbl_elevazione.Name = "lbl_elevazione"
        Me.lbl_elevazione.Size = New System.Drawing.Size(236, 18)
        Me.lbl_elevazione.TabIndex = 231
        Me.lbl_elevazione.Text = "Minimun elevation (deg)"
        Me.lbl_elevazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnl_freq
        '
        Me.pnl_freq.Controls.Add(Me.ckb_codice)
        Me.pnl_freq.Controls.Add(Me.lbl_frequenze)
        Me.pnl_freq.Controls.Add(Me.ckb_l5)
        Me.pnl_freq.Controls.Add(Me.ckb_l2)
        Me.pnl_freq.Controls.Add(Me.ckb_l1)
        Me.pnl_freq.Location = New System.Drawing.Point(174, 153)
        Me.pnl_freq.Name = "pnl_freq"
        Me.pnl_freq.Size = New System.Drawing.Size(513, 60)
        Me.pnl_freq.TabIndex = 230
        '
        'ckb_codice
        '
        Me.ckb_codice.AutoSize = True
        Me.ckb_codice.Checked = True
        Me.ckb_codice.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckb_codice.Enabled = False
        Me.ckb_codice.Location = New System.Drawing.Point(12, 26)
        Me.ckb_codice.Name = "ckb_codice"
        Me.ckb_codice.Size = New System.Drawing.Size(51, 17)
        Me.ckb_codice.TabIndex = 238
        Me.ckb_codice.Text = "Code"
        Me.ckb_codice.UseVisualStyleBackColor = True
        '
        'lbl_frequenze
        '
        Me.lbl_frequenze.AutoSize = True
        Me.lbl_frequenze.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_frequenze.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_frequenze.Location = New System.Drawing.Point(9, 7)
        Me.lbl_frequenze.Name = "lbl_frequenze"
        Me.lbl_frequenze.Size = New System.Drawing.Size(95, 13)
        Me.lbl_frequenze.TabIndex = 237
        Me.lbl_frequenze.Text = "Computation mode"
        Me.lbl_frequenze.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ckb_l5
        '
        Me.ckb_l5.AutoSize = True
        Me.ckb_l5.Location = New System.Drawing.Point(354, 26)
        Me.ckb_l5.Name = "ckb_l5"
        Me.ckb_l5.Size = New System.Drawing.Size(38, 17)
        Me.ckb_l5.TabIndex = 2
        Me.ckb_l5.Text = "L5"
        Me.ckb_l5.UseVisualStyleBackColor = True
        '
        'ckb_l2
        '
        Me.ckb_l2.AutoSize = True
        Me.ckb_l2.Location = New System.Drawing.Point(240, 26)
        Me.ckb_l2.Name = "ckb_l2"
        Me.ckb_l2.Size = New System.Drawing.Size(38, 17)
        Me.ckb_l2.TabIndex = 1
        Me.ckb_l2.Text = "L2"
        Me.ckb_l2.UseVisualStyleBackColor = True
        '
        'ckb_l1
        '
        Me.ckb_l1.AutoSize = True
        Me.ckb_l1.Checked = True
        Me.ckb_l1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckb_l1.Location = New System.Drawing.Point(126, 26)
        Me.ckb_l1.Name = "ckb_l1"
        Me.ckb_l1.Size = New System.Drawing.Size(38, 17)
        Me.ckb_l1.TabIndex = 0
        Me.ckb_l1.Text = "L1"
        Me.ckb_l1.UseVisualStyleBackColor = True
        '
        'pnl_satellites
        '
        Me.pnl_satellites.Controls.Add(Me.lbl_satelliti)
        Me.pnl_satellites.Controls.Add(Me.ckb_sbas)
        Me.pnl_satellites.Controls.Add(Me.ckb_qzs)
        Me.pnl_satellites.Controls.Add(Me.ckb_beidou)
        Me.pnl_satellites.Controls.Add(Me.ckb_galileo)
        Me.pnl_satellites.Controls.Add(Me.ckb_glonas)
        Me.pnl_satellites.Controls.Add(Me.ckb_gps)
        Me.pnl_satellites.Location = New System.Drawing.Point(174, 37)
        Me.pnl_satellites.Name = "pnl_satellites"
        Me.pnl_satellites.Size = New System.Drawing.Size(513, 60)
        Me.pnl_satellites.TabIndex = 229
        '
        'lbl_satelliti
        '
        Me.lbl_satelliti.AutoSize = True
        Me.lbl_satelliti.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_satelliti.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_satelliti.Location = New System.Drawing.Point(9, 5)
        Me.lbl_satelliti.Name = "lbl_satelliti"
        Me.lbl_satelliti.Size = New System.Drawing.Size(67, 13)
        Me.lbl_satelliti.TabIndex = 236
        Me.lbl_satelliti.Text = "Constellation"
        Me.lbl_satelliti.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ckb_sbas
        '
        Me.ckb_sbas.AutoSize = True
        Me.ckb_sbas.Location = New System.Drawing.Point(422, 26)
        Me.ckb_sbas.Name = "ckb_sbas"
        Me.ckb_sbas.Size = New System.Drawing.Size(54, 17)
        Me.ckb_sbas.TabIndex = 5
        Me.ckb_sbas.Text = "SBAS"
        Me.ckb_sbas.UseVisualStyleBackColor = True
        '
        'ckb_qzs
        '
        Me.ckb_qzs.AutoSize = True
        Me.ckb_qzs.Location = New System.Drawing.Point(340, 26)
        Me.ckb_qzs.Name = "ckb_qzs"
        Me.ckb_qzs.Size = New System.Drawing.Size(55, 17)
        Me.ckb_qzs.TabIndex = 4
        Me.ckb_qzs.Text = "QZSS"
        Me.ckb_qzs.UseVisualStyleBackColor = True
        '
        'ckb_beidou
        '
        Me.ckb_beidou.AutoSize = True
        Me.ckb_beidou.Location = New System.Drawing.Point(258, 26)
        Me.ckb_beidou.Name = "ckb_beidou"
        Me.ckb_beidou.Size = New System.Drawing.Size(67, 17)
        Me.ckb_beidou.TabIndex = 3
        Me.ckb_beidou.Text = "BEIDOU"
        Me.ckb_beidou.UseVisualStyleBackColor = True
        '
        'ckb_galileo
        '
        Me.ckb_galileo.AutoSize = True
        Me.ckb_galileo.Location = New System.Drawing.Point(176, 26)
        Me.ckb_galileo.Name = "ckb_galileo"
        Me.ckb_galileo.Size = New System.Drawing.Size(71, 17)
        Me.ckb_galileo.TabIndex = 2
        Me.ckb_galileo.Text = "GALILEO"
        Me.ckb_galileo.UseVisualStyleBackColor = True
        '
        'ckb_glonas
        '
        Me.ckb_glonas.AutoSize = True
        Me.ckb_glonas.Location = New System.Drawing.Point(94, 26)
        Me.ckb_glonas.Name = "ckb_glonas"
        Me.ckb_glonas.Size = New System.Drawing.Size(77, 17)
        Me.ckb_glonas.TabIndex = 1
        Me.ckb_glonas.Text = "GLONASS"
        Me.ckb_glonas.UseVisualStyleBackColor = True
        '
        'ckb_gps
        '
        Me.ckb_gps.AutoSize = True
        Me.ckb_gps.Checked = True
        Me.ckb_gps.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckb_gps.Enabled = False
        Me.ckb_gps.Location = New System.Drawing.Point(12, 26)
        Me.ckb_gps.Name = "ckb_gps"
        Me.ckb_gps.Size = New System.Drawing.Size(48, 17)
        Me.ckb_gps.TabIndex = 0
        Me.ckb_gps.Text = "GPS"
        Me.ckb_gps.UseVisualStyleBackColor = True
        '
        'cmb_tipo
        '
        Me.cmb_tipo.FormattingEnabled = True
        Me.cmb_tipo.Items.AddRange(New Object() {"Topografic solutution", "Search always fixed solution", "Search best solution"})
        Me.cmb_tipo.Location = New System.Drawing.Point(347, 10)
        Me.cmb_tipo.Name = "cmb_tipo"
        Me.cmb_tipo.Size = New System.Drawing.Size(178, 21)
        Me.cmb_tipo.TabIndex = 228
        Me.cmb_tipo.Text = "Topografic solution"
        '
        'cmb_process
        '
        Me.cmb_process.FormattingEnabled = True
        Me.cmb_process.Items.AddRange(New Object() {"Stop&Go", "Kinematic", "Static"})
        Me.cmb_process.Location = New System.Drawing.Point(174, 10)
        Me.cmb_process.Name = "cmb_process"
        Me.cmb_process.Size = New System.Drawing.Size(144, 21)
        Me.cmb_process.TabIndex = 226
        Me.cmb_process.Text = "Stop&Go"
        '
        'TabPageSistemaRiferimento
        '
        Me.TabPageSistemaRiferimento.Controls.Add(Me.btn_calcola)
        Me.TabPageSistemaRiferimento.Controls.Add(Me.btn_sistemariferimento)
        Me.TabPageSistemaRiferimento.Controls.Add(Me.lbl_geoide)
        Me.TabPageSistemaRiferimento.Controls.Add(Me.txt_geoide)
        Me.TabPageSistemaRiferimento.Controls.Add(Me.lbl_proiezione)
        Me.TabPageSistemaRiferimento.Controls.Add(Me.lbl_datum)
        Me.TabPageSistemaRiferimento.Controls.Add(Me.lbl_zona)
        Me.TabPageSistemaRiferimento.Controls.Add(Me.txt_proiezione)
        Me.TabPageSistemaRiferimento.Controls.Add(Me.txt_datum)
        Me.TabPageSistemaRiferimento.Controls.Add(Me.txt_zona)
        Me.TabPageSistemaRiferimento.Controls.Add(Me.DataGridViewCoordinates)
        Me.TabPageSistemaRiferimento.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSistemaRiferimento.Name = "TabPageSistemaRiferimento"
        Me.TabPageSistemaRiferimento.Size = New System.Drawing.Size(925, 477)
        Me.TabPageSistemaRiferimento.TabIndex = 4
        Me.TabPageSistemaRiferimento.Text = "Sistema di riferimento"
        Me.TabPageSistemaRiferimento.UseVisualStyleBackColor = True
        '
        'btn_calcola
        '
        Me.btn_calcola.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_calcola.Location = New System.Drawing.Point(42, 186)
        Me.btn_calcola.Name = "btn_calcola"
        Me.btn_calcola.Size = New System.Drawing.Size(337, 40)
        Me.btn_calcola.TabIndex = 246
        Me.btn_calcola.Text = "&Calcola coordinate"
        Me.btn_calcola.UseVisualStyleBackColor = True
        '
        'btn_sistemariferimento
        '
        Me.btn_sistemariferimento.Image = CType(resources.GetObject("btn_sistemariferimento.Image"), System.Drawing.Image)
        Me.btn_sistemariferimento.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_sistemariferimento.Location = New System.Drawing.Point(42, 128)
        Me.btn_sistemariferimento.Name = "btn_sistemariferimento"
        Me.btn_sistemariferimento.Size = New System.Drawing.Size(337, 40)
        Me.btn_sistemariferimento.TabIndex = 245
        Me.btn_sistemariferimento.Text = "&Seleziona sistema riferimanto"
        Me.btn_sistemariferimento.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btn_sistemariferimento.UseVisualStyleBackColor = True
        '
        'lbl_geoide
        '
        Me.lbl_geoide.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_geoide.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_geoide.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_geoide.Location = New System.Drawing.Point(42, 91)
        Me.lbl_geoide.Name = "lbl_geoide"
        Me.lbl_geoide.Size = New System.Drawing.Size(123, 18)
        Me.lbl_geoide.TabIndex = 244
        Me.lbl_geoide.Text = "Nome Geoidee"
        Me.lbl_geoide.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_geoide
        '
        Me.txt_geoide.Location = New System.Drawing.Point(171, 91)
        Me.txt_geoide.Name = "txt_geoide"
        Me.txt_geoide.ReadOnly = True
        Me.txt_geoide.Size = New System.Drawing.Size(208, 20)
        Me.txt_geoide.TabIndex = 243
        '
        'lbl_proiezione
        '
        Me.lbl_proiezione.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_proiezione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_proiezione.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_proiezione.Location = New System.Drawing.Point(42, 68)
        Me.lbl_proiezione.Name = "lbl_proiezione"
        Me.lbl_proiezione.Size = New System.Drawing.Size(123, 18)
        Me.lbl_proiezione.TabIndex = 242
        Me.lbl_proiezione.Text = "Nome Proiezione"
        Me.lbl_proiezione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_datum
        '
        Me.lbl_datum.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_datum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_datum.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_datum.Location = New System.Drawing.Point(42, 45)
        Me.lbl_datum.Name = "lbl_datum"
        Me.lbl_datum.Size = New System.Drawing.Size(123, 18)
        Me.lbl_datum.TabIndex = 241
        Me.lbl_datum.Text = "Nome Datum"
        Me.lbl_datum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_zona
        '
        Me.lbl_zona.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_zona.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_zona.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_zona.Location = New System.Drawing.Point(42, 22)
        Me.lbl_zona.Name = "lbl_zona"
        Me.lbl_zona.Size = New System.Drawing.Size(123, 18)
        Me.lbl_zona.TabIndex = 240
        Me.lbl_zona.Text = "Nome Zona"
        Me.lbl_zona.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_proiezione
        '
        Me.txt_proiezione.Location = New System.Drawing.Point(171, 68)
        Me.txt_proiezione.Name = "txt_proiezione"
        Me.txt_proiezione.ReadOnly = True
        Me.txt_proiezione.Size = New System.Drawing.Size(208, 20)
        Me.txt_proiezione.TabIndex = 239
        '
        'txt_datum
        '
        Me.txt_datum.Location = New System.Drawing.Point(171, 45)
        Me.txt_datum.Name = "txt_datum"
        Me.txt_datum.ReadOnly = True
        Me.txt_datum.Size = New System.Drawing.Size(208, 20)
        Me.txt_datum.TabIndex = 238
        '
        'txt_zona
        '
        Me.txt_zona.Location = New System.Drawing.Point(171, 22)
        Me.txt_zona.Name = "txt_zona"
        Me.txt_zona.ReadOnly = True
        Me.txt_zona.Size = New System.Drawing.Size(208, 20)
        Me.txt_zona.TabIndex = 237
        '
        'DataGridViewCoordinates
        '
        Me.DataGridViewCoordinates.AllowUserToResizeRows = False
        Me.DataGridViewCoordinates.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewCoordinates.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewCoordinates.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn18, Me.DataGridViewTextBoxColumn19, Me.DataGridViewTextBoxColumn20})
        Me.DataGridViewCoordinates.Location = New System.Drawing.Point(437, 3)
        Me.DataGridViewCoordinates.Name = "DataGridViewCoordinates"
        Me.DataGridViewCoordinates.RowHeadersVisible = False
        Me.DataGridViewCoordinates.Size = New System.Drawing.Size(429, 457)
        Me.DataGridViewCoordinates.TabIndex = 218
        '
        'DataGridViewTextBoxColumn12
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn12.DefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridViewTextBoxColumn12.HeaderText = "Nome punto"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.Width = 120
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.HeaderText = "Est"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.HeaderText = "Nord"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.HeaderText = "Quota"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        '
        'TabPageRisultati
        '
        Me.TabPageRisultati.Controls.Add(Me.DataGridViewRiassunto)
        Me.TabPageRisultati.Controls.Add(Me.btn_report)
        Me.TabPageRisultati.Controls.Add(Me.DataGridViewRisultati)
        Me.TabPageRisultati.Location = New System.Drawing.Point(4, 22)
        Me.TabPageRisultati.Name = "TabPageRisultati"
        Me.TabPageRisultati.Size = New System.Drawing.Size(925, 477)
        Me.TabPageRisultati.TabIndex = 3
        Me.TabPageRisultati.Text = "Risultati del calcolo"
        Me.TabPageRisultati.UseVisualStyleBackColor = True
        '
        'DataGridViewRiassunto
        '
        Me.DataGridViewRiassunto.AllowUserToResizeRows = False
        Me.DataGridViewRiassunto.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewRiassunto.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.DataGridViewRiassunto.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewRiassunto.ColumnHeadersVisible = False
        Me.DataGridViewRiassunto.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn21, Me.DataGridViewTextBoxColumn22})
        Me.DataGridViewRiassunto.Location = New System.Drawing.Point(3, 413)
        Me.DataGridViewRiassunto.Name = "DataGridViewRiassunto"
        Me.DataGridViewRiassunto.RowHeadersVisible = False
        Me.DataGridViewRiassunto.Size = New System.Drawing.Size(283, 61)
        Me.DataGridViewRiassunto.TabIndex = 219
        '
        'DataGridViewTextBoxColumn21
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn21.DefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridViewTextBoxColumn21.FillWeight = 80.0!
        Me.DataGridViewTextBoxColumn21.HeaderText = "Tipo"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.Width = 150
        '
        'DataGridViewTextBoxColumn22
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn22.DefaultCellStyle = DataGridViewCellStyle17
        Me.DataGridViewTextBoxColumn22.HeaderText = "Stato"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.Width = 120
        '
        'btn_report
        '
        Me.btn_report.Image = CType(resources.GetObject("btn_report.Image"), System.Drawing.Image)
        Me.btn_report.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_report.Location = New System.Drawing.Point(770, 420)
        Me.btn_report.Name = "btn_report"
        Me.btn_report.Size = New System.Drawing.Size(150, 40)
        Me.btn_report.TabIndex = 218
        Me.btn_report.Text = "Report"
        Me.btn_report.UseVisualStyleBackColor = True
        '
        'DataGridViewRisultati
        '
        Me.DataGridViewRisultati.AllowUserToResizeRows = False
        Me.DataGridViewRisultati.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewRisultati.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewRisultati.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.Column12, Me.Column16, Me.DataGridViewTextBoxColumn17, Me.Column7, Me.Column8, Me.Column13, Me.Column14, Me.Column15, Me.Column9, Me.Column10, Me.Column11})
        Me.DataGridViewRisultati.Location = New System.Drawing.Point(0, 3)
        Me.DataGridViewRisultati.Name = "DataGridViewRisultati"
        Me.DataGridViewRisultati.RowHeadersVisible = False
        Me.DataGridViewRisultati.Size = New System.Drawing.Size(925, 407)
        Me.DataGridViewRisultati.TabIndex = 217
        '
        'DataGridViewTextBoxColumn13
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn13.DefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridViewTextBoxColumn13.HeaderText = "Nome punto"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.Width = 120
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.HeaderText = "Latitudine corretta"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.HeaderText = "Longitudine corretta"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.HeaderText = "Altitudine corretta"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        '
        'Column12
        '
        Me.Column12.HeaderText = "Stato"
        Me.Column12.Name = "Column12"
        Me.Column12.Width = 80
        '
        'Column16
        '
        Me.Column16.HeaderText = "Satelliti"
        Me.Column16.Name = "Column16"
        Me.Column16.Width = 50
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.HeaderText = "Stdev Est"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.Width = 80
        '
        'Column7
        '
        Me.Column7.HeaderText = "StDev Nord"
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 80
        '
        'Column8
        '
        Me.Column8.HeaderText = "StDev Quota"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 80
        '
        'Column13
        '
        Me.Column13.HeaderText = "Latitudine misurata"
        Me.Column13.Name = "Column13"
        '
        'Column14
        '
        Me.Column14.HeaderText = "Longitudine Misurata"
        Me.Column14.Name = "Column14"
        '
        'Column15
        '
        Me.Column15.HeaderText = "Altitudine misurata"
        Me.Column15.Name = "Column15"
        '
        'Column9
        '
        Me.Column9.HeaderText = "dEst grezzo"
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 80
        '
        'Column10
        '
        Me.Column10.HeaderText = "dNord grezzo"
        Me.Column10.Name = "Column10"
        Me.Column10.Width = 80
        '
        'Column11
        '
        Me.Column11.HeaderText = "dQuota grezza"
        Me.Column11.Name = "Column11"
        Me.Column11.Width = 80
        '
        'TabPageAnalisi
        '
        Me.TabPageAnalisi.Controls.Add(Me.pct_eliminatutteconfigurazioni)
        Me.TabPageAnalisi.Controls.Add(Me.pct_eliminaconfigurazione)
        Me.TabPageAnalisi.Controls.Add(Me.lbl_satelliteselezionato)
        Me.TabPageAnalisi.Controls.Add(Me.btn_disabilita)
        Me.TabPageAnalisi.Controls.Add(Me.btn_abilita)
        Me.TabPageAnalisi.Controls.Add(Me.txt_satelliteselezionato)
        Me.TabPageAnalisi.Controls.Add(Me.lst_satelliti)
        Me.TabPageAnalisi.Controls.Add(Me.cmb_satelliti)
        Me.TabPageAnalisi.Controls.Add(Me.btn_salvaconfigurazione)
        Me.TabPageAnalisi.Controls.Add(Me.lst_nuoveconfigurazzioni)
        Me.TabPageAnalisi.Controls.Add(Me.lbl_nuoveconfigurazioni)
        Me.TabPageAnalisi.Controls.Add(Me.cmb_punti)
        Me.TabPageAnalisi.Controls.Add(Me.lbl_listapunti)
        Me.TabPageAnalisi.Controls.Add(Me.lbl_nomepunto)
        Me.TabPageAnalisi.Controls.Add(Me.DataGridViewAnalisi)
        Me.TabPageAnalisi.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAnalisi.Name = "TabPageAnalisi"
        Me.TabPageAnalisi.Size = New System.Drawing.Size(925, 477)
        Me.TabPageAnalisi.TabIndex = 5
        Me.TabPageAnalisi.Text = "Analisi punti"
        Me.TabPageAnalisi.UseVisualStyleBackColor = True
        '
        'pct_eliminatutteconfigurazioni
        '
        Me.pct_eliminatutteconfigurazioni.Image = CType(resources.GetObject("pct_eliminatutteconfigurazioni.Image"), System.Drawing.Image)
        Me.pct_eliminatutteconfigurazioni.Location = New System.Drawing.Point(43, 425)
        Me.pct_eliminatutteconfigurazioni.Name = "pct_eliminatutteconfigurazioni"
        Me.pct_eliminatutteconfigurazioni.Size = New System.Drawing.Size(25, 25)
        Me.pct_eliminatutteconfigurazioni.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pct_eliminatutteconfigurazioni.TabIndex = 231
        Me.pct_eliminatutteconfigurazioni.TabStop = False
        Me.ToolTip.SetToolTip(Me.pct_eliminatutteconfigurazioni, "Elimina tutte le configurazioni")
        '
        'pct_eliminaconfigurazione
        '
        Me.pct_eliminaconfigurazione.Image = CType(resources.GetObject("pct_eliminaconfigurazione.Image"), System.Drawing.Image)
        Me.pct_eliminaconfigurazione.Location = New System.Drawing.Point(12, 425)
        Me.pct_eliminaconfigurazione.Name = "pct_eliminaconfigurazione"
        Me.pct_eliminaconfigurazione.Size = New System.Drawing.Size(25, 25)
        Me.pct_eliminaconfigurazione.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pct_eliminaconfigurazione.TabIndex = 230
        Me.pct_eliminaconfigurazione.TabStop = False
        Me.ToolTip.SetToolTip(Me.pct_eliminaconfigurazione, "Elimina configurazione selezionata")
        '
        'lbl_satelliteselezionato
        '
        Me.lbl_satelliteselezionato.AutoSize = True
        Me.lbl_satelliteselezionato.Location = New System.Drawing.Point(283, 430)
        Me.lbl_satelliteselezionato.Name = "lbl_satelliteselezionato"
        Me.lbl_satelliteselezionato.Size = New System.Drawing.Size(100, 13)
        Me.lbl_satelliteselezionato.TabIndex = 229
        Me.lbl_satelliteselezionato.Text = "Satellite selezionato"
        '
        'btn_disabilita
        '
        Me.btn_disabilita.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_disabilita.Location = New System.Drawing.Point(432, 447)
        Me.btn_disabilita.Name = "btn_disabilita"
        Me.btn_disabilita.Size = New System.Drawing.Size(150, 23)
        Me.btn_disabilita.TabIndex = 228
        Me.btn_disabilita.Text = "Disabilita"
        Me.btn_disabilita.UseVisualStyleBackColor = True
        '
        'btn_abilita
        '
        Me.btn_abilita.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_abilita.Location = New System.Drawing.Point(432, 422)
        Me.btn_abilita.Name = "btn_abilita"
        Me.btn_abilita.Size = New System.Drawing.Size(150, 23)
        Me.btn_abilita.TabIndex = 227
        Me.btn_abilita.Text = "Abilita"
        Me.btn_abilita.UseVisualStyleBackColor = True
        '
        'txt_satelliteselezionato
        '
        Me.txt_satelliteselezionato.Location = New System.Drawing.Point(286, 448)
        Me.txt_satelliteselezionato.Name = "txt_satelliteselezionato"
        Me.txt_satelliteselezionato.ReadOnly = True
        Me.txt_satelliteselezionato.Size = New System.Drawing.Size(140, 20)
        Me.txt_satelliteselezionato.TabIndex = 226
        '
        'lst_satelliti
        '
        Me.lst_satelliti.AutoSize = True
        Me.lst_satelliti.Location = New System.Drawing.Point(156, 430)
        Me.lst_satelliti.Name = "lst_satelliti"
        Me.lst_satelliti.Size = New System.Drawing.Size(63, 13)
        Me.lst_satelliti.TabIndex = 225
        Me.lst_satelliti.Text = "Lista satelliti"
        '
        'cmb_satelliti
        '
        Me.cmb_satelliti.FormattingEnabled = True
        Me.cmb_satelliti.Location = New System.Drawing.Point(159, 447)
        Me.cmb_satelliti.Name = "cmb_satelliti"
        Me.cmb_satelliti.Size = New System.Drawing.Size(119, 21)
        Me.cmb_satelliti.TabIndex = 224
        '
        'btn_salvaconfigurazione
        '
        Me.btn_salvaconfigurazione.Image = CType(resources.GetObject("btn_salvaconfigurazione.Image"), System.Drawing.Image)
        Me.btn_salvaconfigurazione.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_salvaconfigurazione.Location = New System.Drawing.Point(588, 422)
        Me.btn_salvaconfigurazione.Name = "btn_salvaconfigurazione"
        Me.btn_salvaconfigurazione.Size = New System.Drawing.Size(332, 40)
        Me.btn_salvaconfigurazione.TabIndex = 223
        Me.btn_salvaconfigurazione.Text = "Salva configurazione satellite"
        Me.btn_salvaconfigurazione.UseVisualStyleBackColor = True
        '
        'lst_nuoveconfigurazzioni
        '
        Me.lst_nuoveconfigurazzioni.FormattingEnabled = True
        Me.lst_nuoveconfigurazzioni.Location = New System.Drawing.Point(7, 85)
        Me.lst_nuoveconfigurazzioni.Name = "lst_nuoveconfigurazzioni"
        Me.lst_nuoveconfigurazzioni.Size = New System.Drawing.Size(243, 329)
        Me.lst_nuoveconfigurazzioni.TabIndex = 222
        '
        'lbl_nuoveconfigurazioni
        '
        Me.lbl_nuoveconfigurazioni.AutoSize = True
        Me.lbl_nuoveconfigurazioni.Location = New System.Drawing.Point(10, 65)
        Me.lbl_nuoveconfigurazioni.Name = "lbl_nuoveconfigurazioni"
        Me.lbl_nuoveconfigurazioni.Size = New System.Drawing.Size(107, 13)
        Me.lbl_nuoveconfigurazioni.TabIndex = 221
        Me.lbl_nuoveconfigurazioni.Text = "Nuove configurazioni"
        '
        'cmb_punti
        '
        Me.cmb_punti.FormattingEnabled = True
        Me.cmb_punti.Location = New System.Drawing.Point(7, 31)
        Me.cmb_punti.Name = "cmb_punti"
        Me.cmb_punti.Size = New System.Drawing.Size(247, 21)
        Me.cmb_punti.TabIndex = 220
        '
        'lbl_listapunti
        '
        Me.lbl_listapunti.AutoSize = True
        Me.lbl_listapunti.Location = New System.Drawing.Point(3, 9)
        Me.lbl_listapunti.Name = "lbl_listapunti"
        Me.lbl_listapunti.Size = New System.Drawing.Size(55, 13)
        Me.lbl_listapunti.TabIndex = 219
        Me.lbl_listapunti.Text = "Lista punti"
        '
        'lbl_nomepunto
        '
        Me.lbl_nomepunto.AutoSize = True
        Me.lbl_nomepunto.Location = New System.Drawing.Point(265, 9)
        Me.lbl_nomepunto.Name = "lbl_nomepunto"
        Me.lbl_nomepunto.Size = New System.Drawing.Size(91, 13)
        Me.lbl_nomepunto.TabIndex = 218
        Me.lbl_nomepunto.Text = "Punto selezionato"
        '
        'DataGridViewAnalisi
        '
        Me.DataGridViewAnalisi.AllowUserToResizeRows = False
        Me.DataGridViewAnalisi.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewAnalisi.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewAnalisi.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn4, Me.DataGridViewTextBoxColumn23, Me.DataGridViewTextBoxColumn24, Me.DataGridViewTextBoxColumn25, Me.DataGridViewTextBoxColumn26, Me.DataGridViewTextBoxColumn27, Me.DataGridViewTextBoxColumn28})
        Me.DataGridViewAnalisi.Location = New System.Drawing.Point(265, 30)
        Me.DataGridViewAnalisi.Name = "DataGridViewAnalisi"
        Me.DataGridViewAnalisi.RowHeadersVisible = False
        Me.DataGridViewAnalisi.Size = New System.Drawing.Size(657, 386)
        Me.DataGridViewAnalisi.TabIndex = 217
        '
        'DataGridViewCheckBoxColumn4
        '
        Me.DataGridViewCheckBoxColumn4.HeaderText = ""
        Me.DataGridViewCheckBoxColumn4.Name = "DataGridViewCheckBoxColumn4"
        Me.DataGridViewCheckBoxColumn4.Width = 20
        '
        'DataGridViewTextBoxColumn23
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn23.DefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridViewTextBoxColumn23.FillWeight = 80.0!
        Me.DataGridViewTextBoxColumn23.HeaderText = "Epoca"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.Width = 200
        '
        'DataGridViewTextBoxColumn24
        '
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn24.DefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridViewTextBoxColumn24.HeaderText = "Satellite"
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        '
        'DataGridViewTextBoxColumn25
        '
        Me.DataGridViewTextBoxColumn25.HeaderText = "SN L1"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.Width = 80
        '
        'DataGridViewTextBoxColumn26
        '
        Me.DataGridViewTextBoxColumn26.HeaderText = "SN L2"
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        Me.DataGridViewTextBoxColumn26.Width = 80
        '
        'DataGridViewTextBoxColumn27
        '
        Me.DataGridViewTextBoxColumn27.HeaderText = "Elevazione"
        Me.DataGridViewTextBoxColumn27.Name = "DataGridViewTextBoxColumn27"
        Me.DataGridViewTextBoxColumn27.Width = 80
        '
        'DataGridViewTextBoxColumn28
        '
        Me.DataGridViewTextBoxColumn28.HeaderText = "Azimut"
        Me.DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        Me.DataGridViewTextBoxColumn28.Width = 80
        '
        'btnInterrompe
        '
        Me.btnInterrompe.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnInterrompe.Location = New System.Drawing.Point(390, 504)
        Me.btnInterrompe.Name = "btnInterrompe"
        Me.btnInterrompe.Size = New System.Drawing.Size(150, 40)
        Me.btnInterrompe.TabIndex = 225
        Me.btnInterrompe.Text = "Interrompe calcolo"
        Me.btnInterrompe.UseVisualStyleBackColor = True
        '
        'ListBoxLayer
        '
        Me.ListBoxLayer.FormattingEnabled = True
        Me.ListBoxLayer.Location = New System.Drawing.Point(202, 511)
        Me.ListBoxLayer.Name = "ListBoxLayer"
        Me.ListBoxLayer.Size = New System.Drawing.Size(78, 17)
        Me.ListBoxLayer.TabIndex = 227
        '
        'PopMenuProcessamento
        '
        Me.PopMenuProcessamento.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemProcessamento, Me.ToolStripMenuItemRicalcolaND, Me.ToolStripSeparator6, Me.ToolStripMenuItem12})
        Me.PopMenuProcessamento.Name = "PopMenuSelez"
        Me.PopMenuProcessamento.Size = New System.Drawing.Size(233, 76)
        '
        'ToolStripMenuItemProcessamento
        '
        Me.ToolStripMenuItemProcessamento.Name = "ToolStripMenuItemProcessamento"
        Me.ToolStripMenuItemProcessamento.Size = New System.Drawing.Size(232, 22)
        Me.ToolStripMenuItemProcessamento.Text = "Processa il punto"
        '
        'ToolStripMenuItemRicalcolaND
        '
        Me.ToolStripMenuItemRicalcolaND.Name = "ToolStripMenuItemRicalcolaND"
        Me.ToolStripMenuItemRicalcolaND.Size = New System.Drawing.Size(232, 22)
        Me.ToolStripMenuItemRicalcolaND.Text = "Riprocessa punti non calcolati"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(229, 6)
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(232, 22)
        Me.ToolStripMenuItem12.Text = "Esce"
        '
        'frm_postprocessing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(934, 549)
        Me.ControlBox = False
        Me.Controls.Add(Me.ListBoxLayer)
        Me.Controls.Add(Me.btnInterrompe)
        Me.Controls.Add(Me.TabProcessing)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnAvanti)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_postprocessing"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Postprocessing"
        CType(Me.DataGridViewPunti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabProcessing.ResumeLayout(False)
        Me.TabPageProcessing.ResumeLayout(False)
        Me.TabPageDatiGrezzi.ResumeLayout(False)
        Me.TabPageDatiGrezzi.PerformLayout()
        CType(Me.DataGridViewNavigazione, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewRiepilogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageParametri.ResumeLayout(False)
        Me.TabPageParametri.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnl_freq.ResumeLayout(False)
        Me.pnl_freq.PerformLayout()
        Me.pnl_satellites.ResumeLayout(False)
        Me.pnl_satellites.PerformLayout()
        Me.TabPageSistemaRiferimento.ResumeLayout(False)
        Me.TabPageSistemaRiferimento.PerformLayout()
        CType(Me.DataGridViewCoordinates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageRisultati.ResumeLayout(False)
        CType(Me.DataGridViewRiassunto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewRisultati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageAnalisi.ResumeLayout(False)
        Me.TabPageAnalisi.PerformLayout()
        CType(Me.pct_eliminatutteconfigurazioni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pct_eliminaconfigurazione, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewAnalisi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopMenuProcessamento.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
