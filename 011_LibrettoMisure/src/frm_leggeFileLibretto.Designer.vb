Partial Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_leggeFileLibretto))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DataGridViewMisure = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.ColonnaStazione = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaHstazione = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaNome = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaHpunto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaLetturaOrizzontale = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaLetturaVerticale = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaDistanza = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaInformazione = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbl_istruz = New System.Windows.Forms.Label()
        Me.LabelImporta = New System.Windows.Forms.Label()
        Me.btnSelFile = New System.Windows.Forms.Button()
        Me.txt_file = New System.Windows.Forms.TextBox()
        Me.ListBoxStazioniDaMediare = New System.Windows.Forms.ListBox()
        Me.ListBoxElencoFuoritolleranza = New System.Windows.Forms.ListBox()
        Me.LabelMessaggio = New System.Windows.Forms.Label()
        Me.PanelParametri = New System.Windows.Forms.Panel()
        Me.PanelFormato = New System.Windows.Forms.Panel()
        Me.rbt_Punti = New System.Windows.Forms.RadioButton()
        Me.rbt_Libretto = New System.Windows.Forms.RadioButton()
        Me.lblTollQuota = New System.Windows.Forms.Label()
        Me.lblTollCoordinate = New System.Windows.Forms.Label()
        Me.TextBoxTollQuota = New System.Windows.Forms.TextBox()
        Me.TextBoxTollCoordinate = New System.Windows.Forms.TextBox()
        Me.btn_sel_font = New System.Windows.Forms.Button()
        Me.btn_sel_colore_txt = New System.Windows.Forms.Button()
        Me.lbl_font = New System.Windows.Forms.Label()
        Me.lbl_colore_txt = New System.Windows.Forms.Label()
        Me.lblTollDT = New System.Windows.Forms.Label()
        Me.btnAdvanced = New System.Windows.Forms.Button()
        Me.lblColoreFonte = New System.Windows.Forms.Label()
        Me.lblTollLV = New System.Windows.Forms.Label()
        Me.lblDimTesti = New System.Windows.Forms.Label()
        Me.lblTollLO = New System.Windows.Forms.Label()
        Me.lblFonteTesti = New System.Windows.Forms.Label()
        Me.txtDimFont = New System.Windows.Forms.TextBox()
        Me.TextBoxTolleranzaDT = New System.Windows.Forms.TextBox()
        Me.PanelSimboli = New System.Windows.Forms.Panel()
        Me.lstLayerNoti = New System.Windows.Forms.ComboBox()
        Me.lstLayerStaz = New System.Windows.Forms.ComboBox()
        Me.lstLayerDett = New System.Windows.Forms.ComboBox()
        Me.listSimbNoti = New System.Windows.Forms.ComboBox()
        Me.btn_sel_colore_puntidettaglio = New System.Windows.Forms.Button()
        Me.lbl_colore_puntidettaglio = New System.Windows.Forms.Label()
        Me.btn_sel_colore_puntistazione = New System.Windows.Forms.Button()
        Me.lbl_colore_puntistazione = New System.Windows.Forms.Label()
        Me.btn_sel_colore_puntinoti = New System.Windows.Forms.Button()
        Me.lbl_colore_puntinoti = New System.Windows.Forms.Label()
        Me.txtDimSimbolo = New System.Windows.Forms.TextBox()
        Me.lblDimSimb = New System.Windows.Forms.Label()
        Me.lblColoriPunti = New System.Windows.Forms.Label()
        Me.lblColoriStazioni = New System.Windows.Forms.Label()
        Me.lblColoreNoti = New System.Windows.Forms.Label()
        Me.lblColori = New System.Windows.Forms.Label()
        Me.lblLayerPunti = New System.Windows.Forms.Label()
        Me.lblLayerStazionni = New System.Windows.Forms.Label()
        Me.lblLayerPuntiNoti = New System.Windows.Forms.Label()
        Me.lblLayer = New System.Windows.Forms.Label()
        Me.listSimbDett = New System.Windows.Forms.ComboBox()
        Me.lblSimbPunti = New System.Windows.Forms.Label()
        Me.listSimbStazionni = New System.Windows.Forms.ComboBox()
        Me.lblStazioni = New System.Windows.Forms.Label()
        Me.lblSimbNoti = New System.Windows.Forms.Label()
        Me.lblSimboli = New System.Windows.Forms.Label()
        Me.TextBoxTolleranzaLV = New System.Windows.Forms.TextBox()
        Me.TextBoxTolleranzaLO = New System.Windows.Forms.TextBox()
        Me.PanelRifrazione = New System.Windows.Forms.Panel()
        Me.lblCoefRifAtm = New System.Windows.Forms.Label()
        Me.CheckBoxTemperaturaPressione = New System.Windows.Forms.CheckBox()
        Me.TextBoxRifrazione = New System.Windows.Forms.TextBox()
        Me.CheckBoxRifrazione = New System.Windows.Forms.CheckBox()
        Me.PanelSfericità = New System.Windows.Forms.Panel()
        Me.lblSferaLocale = New System.Windows.Forms.Label()
        Me.lblLatitudine = New System.Windows.Forms.Label()
        Me.lblEllissoide = New System.Windows.Forms.Label()
        Me.RadioButtonLivelloMare = New System.Windows.Forms.RadioButton()
        Me.TextBoxQuotaMedia = New System.Windows.Forms.TextBox()
        Me.RadioButtonQuotaMedia = New System.Windows.Forms.RadioButton()
        Me.TextBoxSferaLocale = New System.Windows.Forms.TextBox()
        Me.ComboBoxEllissoidi = New System.Windows.Forms.ComboBox()
        Me.CheckBoxSfericitàDislivelli = New System.Windows.Forms.CheckBox()
        Me.TextBoxLatitudine = New System.Windows.Forms.TextBox()
        Me.CheckBoxSfericitàDistanze = New System.Windows.Forms.CheckBox()
        Me.PanelAdvanced = New System.Windows.Forms.Panel()
        Me.btnIndietro = New System.Windows.Forms.Button()
        Me.ListDecSecondi = New System.Windows.Forms.ComboBox()
        Me.lblDecSecondi = New System.Windows.Forms.Label()
        Me.listRappresentazioneAngolare = New System.Windows.Forms.ComboBox()
        Me.lblRappresentazioneAngolare = New System.Windows.Forms.Label()
        Me.ListDecQuota = New System.Windows.Forms.ComboBox()
        Me.lblDecQuota = New System.Windows.Forms.Label()
        Me.ListDecCoord = New System.Windows.Forms.ComboBox()
        Me.lblDecCoord = New System.Windows.Forms.Label()
        Me.ListDecTP = New System.Windows.Forms.ComboBox()
        Me.lblDecTP = New System.Windows.Forms.Label()
        Me.ListDecECC = New System.Windows.Forms.ComboBox()
        Me.lblDecECC = New System.Windows.Forms.Label()
        Me.ListDecHP = New System.Windows.Forms.ComboBox()
        Me.lblDecHP = New System.Windows.Forms.Label()
        Me.ListDecDT = New System.Windows.Forms.ComboBox()
        Me.lblDecDT = New System.Windows.Forms.Label()
        Me.ListDecLV = New System.Windows.Forms.ComboBox()
        Me.lblDecLV = New System.Windows.Forms.Label()
        Me.ListDecLO = New System.Windows.Forms.ComboBox()
        Me.lblDecLO = New System.Windows.Forms.Label()
        Me.ListBoxRiserva = New System.Windows.Forms.ListBox()
        Me.ListBoxCopia = New System.Windows.Forms.ListBox()
        Me.PanelStampa = New System.Windows.Forms.Panel()
        Me.txt_serialnumber = New System.Windows.Forms.TextBox()
        Me.lbl_serialNumber = New System.Windows.Forms.Label()
        Me.txt_nota7 = New System.Windows.Forms.TextBox()
        Me.lbl_nota7 = New System.Windows.Forms.Label()
        Me.txt_nota6 = New System.Windows.Forms.TextBox()
        Me.lbl_nota6 = New System.Windows.Forms.Label()
        Me.txt_nota5 = New System.Windows.Forms.TextBox()
        Me.lbl_nota5 = New System.Windows.Forms.Label()
        Me.txt_nota4 = New System.Windows.Forms.TextBox()
        Me.lbl_nota4 = New System.Windows.Forms.Label()
        Me.txt_nota3 = New System.Windows.Forms.TextBox()
        Me.lbl_nota3 = New System.Windows.Forms.Label()
        Me.txt_nota2 = New System.Windows.Forms.TextBox()
        Me.lbl_nota2 = New System.Windows.Forms.Label()
        Me.txt_Nota1 = New System.Windows.Forms.TextBox()
        Me.lbl_nota1 = New System.Windows.Forms.Label()
        Me.txt_descrizione = New System.Windows.Forms.TextBox()
        Me.lbl_descrizione = New System.Windows.Forms.Label()
        Me.txt_strumento = New System.Windows.Forms.TextBox()
        Me.lbl_strumento = New System.Windows.Forms.Label()
        Me.txt_operatore = New System.Windows.Forms.TextBox()
        Me.lbl_operatore = New System.Windows.Forms.Label()
        Me.txt_località = New System.Windows.Forms.TextBox()
        Me.lbl_Località = New System.Windows.Forms.Label()
        Me.txt_dataStampa = New System.Windows.Forms.TextBox()
        Me.lbl_dataStampa = New System.Windows.Forms.Label()
        Me.txt_NomeLibretto = New System.Windows.Forms.TextBox()
        Me.lbl_NomeLibretto = New System.Windows.Forms.Label()
        Me.ListBoxLayer = New System.Windows.Forms.ListBox()
        Me.DataGridViewPunti = New System.Windows.Forms.DataGridView()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PopMenuColonna = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuInserireOsservazione = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuAggiungeOsservazione = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuModificaValore = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuRinominaPuntiOsservati = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuCancellaRigheSelezionate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuEasce = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopMenuColonneRighe = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.LibrettoMisureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StampaLibrettoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.VisualizzaTutteLeMisureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VisualizzaMisureMediateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalcolaMedieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.VisualizzaReprortToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.InserisciLibrettoNelLavoroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MemorizzaLibrettoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.CaricaaPuntiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LeggeDaFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LeggeDaLavoroPresenteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnnullaPuntiNotiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalcoliToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PoligonaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DettaglioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalcoliVariToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalcolaReteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ParametriDiLavoroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuManuale = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuIExpGSI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuGSI16bit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuGSI8bit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemExpIDX = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.EsceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.btnUSB = New System.Windows.Forms.Button()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.btnAvanti = New System.Windows.Forms.Button()
        Me.PictureBoxUndo = New System.Windows.Forms.PictureBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelMisureFuoriTolleranza = New System.Windows.Forms.Panel()
        Me.lbl_FuriTolleranza = New System.Windows.Forms.Label()
        Me.btnEsceFT = New System.Windows.Forms.Button()
        Me.btnConfermaRicerca = New System.Windows.Forms.Button()
        Me.btn_fuoriTolleranza = New System.Windows.Forms.Button()
        Me.lbl_listaStazioni = New System.Windows.Forms.Label()
        Me.cmb_stazioni = New System.Windows.Forms.ComboBox()
        Me.PanelTesta = New System.Windows.Forms.Panel()
        Me.btn_NuovaStazione = New System.Windows.Forms.Button()
        Me.btn_nuovaOsservazione = New System.Windows.Forms.Button()
        CType(Me.DataGridViewMisure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelParametri.SuspendLayout()
        Me.PanelFormato.SuspendLayout()
        Me.PanelSimboli.SuspendLayout()
        Me.PanelRifrazione.SuspendLayout()
        Me.PanelSfericità.SuspendLayout()
        Me.PanelAdvanced.SuspendLayout()
        Me.PanelStampa.SuspendLayout()
        CType(Me.DataGridViewPunti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopMenuColonna.SuspendLayout()
        Me.PopMenuColonneRighe.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        CType(Me.PictureBoxUndo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMisureFuoriTolleranza.SuspendLayout()
        Me.PanelTesta.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridViewMisure
        '
        Me.DataGridViewMisure.AllowUserToAddRows = False
        Me.DataGridViewMisure.AllowUserToDeleteRows = False
        Me.DataGridViewMisure.AllowUserToResizeRows = False
        Me.DataGridViewMisure.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewMisure.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewMisure.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.ColonnaStazione, Me.ColonnaHstazione, Me.ColonnaNome, Me.ColonnaHpunto, Me.ColonnaLetturaOrizzontale, Me.ColonnaLetturaVerticale, Me.ColonnaDistanza, Me.ColonnaInformazione})
        Me.DataGridViewMisure.Location = New System.Drawing.Point(2, 104)
        Me.DataGridViewMisure.Name = "DataGridViewMisure"
        Me.DataGridViewMisure.RowHeadersVisible = False
        Me.DataGridViewMisure.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridViewMisure.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridViewMisure.Size = New System.Drawing.Size(891, 396)
        Me.DataGridViewMisure.TabIndex = 208
        '
        'Column1
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle1.NullValue = Nothing
        DataGridViewCellStyle1.Padding = New System.Windows.Forms.Padding(2)
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column1.HeaderText = ""
        Me.Column1.Image = CType(resources.GetObject("Column1.Image"), System.Drawing.Image)
        Me.Column1.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Stretch
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 18
        '
        'ColonnaStazione
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.ColonnaStazione.DefaultCellStyle = DataGridViewCellStyle2
        Me.ColonnaStazione.HeaderText = "Stazione"
        Me.ColonnaStazione.Name = "ColonnaStazione"
        '
        'ColonnaHstazione
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.ColonnaHstazione.DefaultCellStyle = DataGridViewCellStyle3
        Me.ColonnaHstazione.HeaderText = "Hstazione"
        Me.ColonnaHstazione.Name = "ColonnaHstazione"
        '
        'ColonnaNome
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.ColonnaNome.DefaultCellStyle = DataGridViewCellStyle4
        Me.ColonnaNome.HeaderText = "Nome"
        Me.ColonnaNome.Name = "ColonnaNome"
        '
        'ColonnaHpunto
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ColonnaHpunto.DefaultCellStyle = DataGridViewCellStyle5
        Me.ColonnaHpunto.HeaderText = "Hpunto"
        Me.ColonnaHpunto.Name = "ColonnaHpunto"
        '
        'ColonnaLetturaOrizzontale
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ColonnaLetturaOrizzontale.DefaultCellStyle = DataGridViewCellStyle6
        Me.ColonnaLetturaOrizzontale.HeaderText = "L.Orizzontale"
        Me.ColonnaLetturaOrizzontale.Name = "ColonnaLetturaOrizzontale"
        '
        'ColonnaLetturaVerticale
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ColonnaLetturaVerticale.DefaultCellStyle = DataGridViewCellStyle7
        Me.ColonnaLetturaVerticale.HeaderText = "L.Verticale"
        Me.ColonnaLetturaVerticale.Name = "ColonnaLetturaVerticale"
        '
        'ColonnaDistanza
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ColonnaDistanza.DefaultCellStyle = DataGridViewCellStyle8
        Me.ColonnaDistanza.HeaderText = "Distanza"
        Me.ColonnaDistanza.Name = "ColonnaDistanza"
        '
        'ColonnaInformazione
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.ColonnaInformazione.DefaultCellStyle = DataGridViewCellStyle9
        Me.ColonnaInformazione.HeaderText = "Informazione"
        Me.ColonnaInformazione.Name = "ColonnaInformazione"
        Me.ColonnaInformazione.Width = 200
        '
        'lbl_istruz
        '
        Me.lbl_istruz.AutoSize = True
        Me.lbl_istruz.BackColor = System.Drawing.Color.Transparent
        Me.lbl_istruz.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_istruz.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lbl_istruz.Location = New System.Drawing.Point(80, 31)
        Me.lbl_istruz.Name = "lbl_istruz"
        Me.lbl_istruz.Size = New System.Drawing.Size(144, 15)
        Me.lbl_istruz.TabIndex = 209
        Me.lbl_istruz.Text = "Seleziona file libretto"
        '
        'LabelImporta
        '
        Me.LabelImporta.AutoSize = True
        Me.LabelImporta.Location = New System.Drawing.Point(2, 63)
        Me.LabelImporta.Name = "LabelImporta"
        Me.LabelImporta.Size = New System.Drawing.Size(222, 13)
        Me.LabelImporta.TabIndex = 212
        Me.LabelImporta.Text = "Nome e percorso del file libretto da importare :"
        '
        'btnSelFile
        '
        Me.btnSelFile.Location = New System.Drawing.Point(834, 75)
        Me.btnSelFile.Name = "btnSelFile"
        Me.btnSelFile.Size = New System.Drawing.Size(45, 25)
        Me.btnSelFile.TabIndex = 211
        Me.btnSelFile.Text = ". . ."
        Me.btnSelFile.UseVisualStyleBackColor = True
        '
        'txt_file
        '
        Me.txt_file.Location = New System.Drawing.Point(2, 79)
        Me.txt_file.Name = "txt_file"
        Me.txt_file.Size = New System.Drawing.Size(826, 20)
        Me.txt_file.TabIndex = 210
        '
        'ListBoxStazioniDaMediare
        '
        Me.ListBoxStazioniDaMediare.FormattingEnabled = True
        Me.ListBoxStazioniDaMediare.Location = New System.Drawing.Point(-12, 538)
        Me.ListBoxStazioniDaMediare.Name = "ListBoxStazioniDaMediare"
        Me.ListBoxStazioniDaMediare.Size = New System.Drawing.Size(121, 17)
        Me.ListBoxStazioniDaMediare.TabIndex = 217
        '
        'ListBoxElencoFuoritolleranza
        '
        Me.ListBoxElencoFuoritolleranza.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxElencoFuoritolleranza.FormattingEnabled = True
        Me.ListBoxElencoFuoritolleranza.ItemHeight = 14
        Me.ListBoxElencoFuoritolleranza.Location = New System.Drawing.Point(17, 26)
        Me.ListBoxElencoFuoritolleranza.Name = "ListBoxElencoFuoritolleranza"
        Me.ListBoxElencoFuoritolleranza.Size = New System.Drawing.Size(459, 326)
        Me.ListBoxElencoFuoritolleranza.TabIndex = 218
        '
        'LabelMessaggio
        '
        Me.LabelMessaggio.BackColor = System.Drawing.SystemColors.Control
        Me.LabelMessaggio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMessaggio.ForeColor = System.Drawing.Color.Black
        Me.LabelMessaggio.Location = New System.Drawing.Point(606, 30)
        Me.LabelMessaggio.Name = "LabelMessaggio"
        Me.LabelMessaggio.Size = New System.Drawing.Size(218, 16)
        Me.LabelMessaggio.TabIndex = 221
        Me.LabelMessaggio.Text = "Messaggio"
        Me.LabelMessaggio.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PanelParametri
        '
        Me.PanelParametri.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelParametri.Controls.Add(Me.PanelFormato)
        Me.PanelParametri.Controls.Add(Me.lblTollQuota)
        Me.PanelParametri.Controls.Add(Me.lblTollCoordinate)
        Me.PanelParametri.Controls.Add(Me.TextBoxTollQuota)
        Me.PanelParametri.Controls.Add(Me.TextBoxTollCoordinate)
        Me.PanelParametri.Controls.Add(Me.btn_sel_font)
        Me.PanelParametri.Controls.Add(Me.btn_sel_colore_txt)
        Me.PanelParametri.Controls.Add(Me.lbl_font)
        Me.PanelParametri.Controls.Add(Me.lbl_colore_txt)
        Me.PanelParametri.Controls.Add(Me.lblTollDT)
        Me.PanelParametri.Controls.Add(Me.btnAdvanced)
        Me.PanelParametri.Controls.Add(Me.lblColoreFonte)
        Me.PanelParametri.Controls.Add(Me.lblTollLV)
        Me.PanelParametri.Controls.Add(Me.lblDimTesti)
        Me.PanelParametri.Controls.Add(Me.lblTollLO)
        Me.PanelParametri.Controls.Add(Me.lblFonteTesti)
        Me.PanelParametri.Controls.Add(Me.txtDimFont)
        Me.PanelParametri.Controls.Add(Me.TextBoxTolleranzaDT)
        Me.PanelParametri.Controls.Add(Me.PanelSimboli)
        Me.PanelParametri.Controls.Add(Me.TextBoxTolleranzaLV)
        Me.PanelParametri.Controls.Add(Me.TextBoxTolleranzaLO)
        Me.PanelParametri.Location = New System.Drawing.Point(31, 179)
        Me.PanelParametri.Name = "PanelParametri"
        Me.PanelParametri.Size = New System.Drawing.Size(891, 396)
        Me.PanelParametri.TabIndex = 226
        '
        'PanelFormato
        '
        Me.PanelFormato.Controls.Add(Me.rbt_Punti)
        Me.PanelFormato.Controls.Add(Me.rbt_Libretto)
        Me.PanelFormato.Location = New System.Drawing.Point(94, 54)
        Me.PanelFormato.Name = "PanelFormato"
        Me.PanelFormato.Size = New System.Drawing.Size(322, 63)
        Me.PanelFormato.TabIndex = 239
        '
        'rbt_Punti
        '
        Me.rbt_Punti.AutoSize = True
        Me.rbt_Punti.Location = New System.Drawing.Point(10, 36)
        Me.rbt_Punti.Name = "rbt_Punti"
        Me.rbt_Punti.Size = New System.Drawing.Size(170, 17)
        Me.rbt_Punti.TabIndex = 1
        Me.rbt_Punti.TabStop = True
        Me.rbt_Punti.Text = "Registraz solo coordinate punti"
        Me.rbt_Punti.UseVisualStyleBackColor = True
        '
        'rbt_Libretto
        '
        Me.rbt_Libretto.AutoSize = True
        Me.rbt_Libretto.Location = New System.Drawing.Point(10, 10)
        Me.rbt_Libretto.Name = "rbt_Libretto"
        Me.rbt_Libretto.Size = New System.Drawing.Size(157, 17)
        Me.rbt_Libretto.TabIndex = 0
        Me.rbt_Libretto.TabStop = True
        Me.rbt_Libretto.Text = "Formazione libretto di misure"
        Me.rbt_Libretto.UseVisualStyleBackColor = True
        '
        'lblTollQuota
        '
        Me.lblTollQuota.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblTollQuota.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTollQuota.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblTollQuota.Location = New System.Drawing.Point(104, 235)
        Me.lblTollQuota.Name = "lblTollQuota"
        Me.lblTollQuota.Size = New System.Drawing.Size(182, 18)
        Me.lblTollQuota.TabIndex = 238
        Me.lblTollQuota.Text = "Tolleranza Quota"
        Me.lblTollQuota.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTollCoordinate
        '
        Me.lblTollCoordinate.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblTollCoordinate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTollCoordinate.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblTollCoordinate.Location = New System.Drawing.Point(104, 212)
        Me.lblTollCoordinate.Name = "lblTollCoordinate"
        Me.lblTollCoordinate.Size = New System.Drawing.Size(182, 18)
        Me.lblTollCoordinate.TabIndex = 236
        Me.lblTollCoordinate.Text = "Tolleranza Coordinate"
        Me.lblTollCoordinate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxTollQuota
        '
        Me.TextBoxTollQuota.Location = New System.Drawing.Point(289, 237)
        Me.TextBoxTollQuota.Name = "TextBoxTollQuota"
        Me.TextBoxTollQuota.Size = New System.Drawing.Size(132, 20)
        Me.TextBoxTollQuota.TabIndex = 235
        '
        'TextBoxTollCoordinate
        '
        Me.TextBoxTollCoordinate.Location = New System.Drawing.Point(289, 212)
        Me.TextBoxTollCoordinate.Name = "TextBoxTollCoordinate"
        Me.TextBoxTollCoordinate.Size = New System.Drawing.Size(132, 20)
        Me.TextBoxTollCoordinate.TabIndex = 233
        '
        'btn_sel_font
        '
        Me.btn_sel_font.Location = New System.Drawing.Point(402, 260)
        Me.btn_sel_font.Name = "btn_sel_font"
        Me.btn_sel_font.Size = New System.Drawing.Size(22, 22)
        Me.btn_sel_font.TabIndex = 229
        Me.btn_sel_font.Text = "..."
        Me.btn_sel_font.UseVisualStyleBackColor = True
        '
        'btn_sel_colore_txt
        '
        Me.btn_sel_colore_txt.Location = New System.Drawing.Point(401, 308)
        Me.btn_sel_colore_txt.Name = "btn_sel_colore_txt"
        Me.btn_sel_colore_txt.Size = New System.Drawing.Size(22, 22)
        Me.btn_sel_colore_txt.TabIndex = 229
        Me.btn_sel_colore_txt.Text = "..."
        Me.btn_sel_colore_txt.UseVisualStyleBackColor = True
        '
        'lbl_font
        '
        Me.lbl_font.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_font.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_font.Location = New System.Drawing.Point(289, 261)
        Me.lbl_font.Name = "lbl_font"
        Me.lbl_font.Size = New System.Drawing.Size(110, 18)
        Me.lbl_font.TabIndex = 228
        Me.lbl_font.Text = "- - -"
        Me.lbl_font.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_colore_txt
        '
        Me.lbl_colore_txt.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_colore_txt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_colore_txt.Location = New System.Drawing.Point(289, 308)
        Me.lbl_colore_txt.Name = "lbl_colore_txt"
        Me.lbl_colore_txt.Size = New System.Drawing.Size(110, 18)
        Me.lbl_colore_txt.TabIndex = 228
        Me.lbl_colore_txt.Text = "- - -"
        Me.lbl_colore_txt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTollDT
        '
        Me.lblTollDT.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblTollDT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTollDT.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblTollDT.Location = New System.Drawing.Point(104, 189)
        Me.lblTollDT.Name = "lblTollDT"
        Me.lblTollDT.Size = New System.Drawing.Size(182, 18)
        Me.lblTollDT.TabIndex = 232
        Me.lblTollDT.Text = "Tolleranza distanze"
        Me.lblTollDT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnAdvanced
        '
        Me.btnAdvanced.Image = CType(resources.GetObject("btnAdvanced.Image"), System.Drawing.Image)
        Me.btnAdvanced.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAdvanced.Location = New System.Drawing.Point(635, 348)
        Me.btnAdvanced.Name = "btnAdvanced"
        Me.btnAdvanced.Size = New System.Drawing.Size(150, 40)
        Me.btnAdvanced.TabIndex = 232
        Me.btnAdvanced.Text = "Parametri &avanzati"
        Me.btnAdvanced.UseVisualStyleBackColor = True
        '
        'lblColoreFonte
        '
        Me.lblColoreFonte.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblColoreFonte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColoreFonte.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblColoreFonte.Location = New System.Drawing.Point(104, 304)
        Me.lblColoreFonte.Name = "lblColoreFonte"
        Me.lblColoreFonte.Size = New System.Drawing.Size(182, 18)
        Me.lblColoreFonte.TabIndex = 232
        Me.lblColoreFonte.Text = "Colore fonte testo"
        Me.lblColoreFonte.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTollLV
        '
        Me.lblTollLV.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblTollLV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTollLV.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblTollLV.Location = New System.Drawing.Point(104, 166)
        Me.lblTollLV.Name = "lblTollLV"
        Me.lblTollLV.Size = New System.Drawing.Size(182, 18)
        Me.lblTollLV.TabIndex = 231
        Me.lblTollLV.Text = "Tolleranza letture verticali"
        Me.lblTollLV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDimTesti
        '
        Me.lblDimTesti.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDimTesti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDimTesti.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDimTesti.Location = New System.Drawing.Point(104, 281)
        Me.lblDimTesti.Name = "lblDimTesti"
        Me.lblDimTesti.Size = New System.Drawing.Size(182, 18)
        Me.lblDimTesti.TabIndex = 231
        Me.lblDimTesti.Text = "Dimensione fonte"
        Me.lblDimTesti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTollLO
        '
        Me.lblTollLO.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblTollLO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTollLO.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblTollLO.Location = New System.Drawing.Point(104, 143)
        Me.lblTollLO.Name = "lblTollLO"
        Me.lblTollLO.Size = New System.Drawing.Size(182, 18)
        Me.lblTollLO.TabIndex = 230
        Me.lblTollLO.Text = "Tolleranza letture orizzontali"
        Me.lblTollLO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFonteTesti
        '
        Me.lblFonteTesti.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblFonteTesti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFonteTesti.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblFonteTesti.Location = New System.Drawing.Point(104, 258)
        Me.lblFonteTesti.Name = "lblFonteTesti"
        Me.lblFonteTesti.Size = New System.Drawing.Size(182, 18)
        Me.lblFonteTesti.TabIndex = 230
        Me.lblFonteTesti.Text = "Fonte testi"
        Me.lblFonteTesti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDimFont
        '
        Me.txtDimFont.Location = New System.Drawing.Point(289, 284)
        Me.txtDimFont.Name = "txtDimFont"
        Me.txtDimFont.Size = New System.Drawing.Size(132, 20)
        Me.txtDimFont.TabIndex = 18
        '
        'TextBoxTolleranzaDT
        '
        Me.TextBoxTolleranzaDT.Location = New System.Drawing.Point(289, 189)
        Me.TextBoxTolleranzaDT.Name = "TextBoxTolleranzaDT"
        Me.TextBoxTolleranzaDT.Size = New System.Drawing.Size(132, 20)
        Me.TextBoxTolleranzaDT.TabIndex = 20
        '
        'PanelSimboli
        '
        Me.PanelSimboli.Controls.Add(Me.lstLayerNoti)
        Me.PanelSimboli.Controls.Add(Me.lstLayerStaz)
        Me.PanelSimboli.Controls.Add(Me.lstLayerDett)
        Me.PanelSimboli.Controls.Add(Me.listSimbNoti)
        Me.PanelSimboli.Controls.Add(Me.btn_sel_colore_puntidettaglio)
        Me.PanelSimboli.Controls.Add(Me.lbl_colore_puntidettaglio)
        Me.PanelSimboli.Controls.Add(Me.btn_sel_colore_puntistazione)
        Me.PanelSimboli.Controls.Add(Me.lbl_colore_puntistazione)
        Me.PanelSimboli.Controls.Add(Me.btn_sel_colore_puntinoti)
        Me.PanelSimboli.Controls.Add(Me.lbl_colore_puntinoti)
        Me.PanelSimboli.Controls.Add(Me.txtDimSimbolo)
        Me.PanelSimboli.Controls.Add(Me.lblDimSimb)
        Me.PanelSimboli.Controls.Add(Me.lblColoriPunti)
        Me.PanelSimboli.Controls.Add(Me.lblColoriStazioni)
        Me.PanelSimboli.Controls.Add(Me.lblColoreNoti)
        Me.PanelSimboli.Controls.Add(Me.lblColori)
        Me.PanelSimboli.Controls.Add(Me.lblLayerPunti)
        Me.PanelSimboli.Controls.Add(Me.lblLayerStazionni)
        Me.PanelSimboli.Controls.Add(Me.lblLayerPuntiNoti)
        Me.PanelSimboli.Controls.Add(Me.lblLayer)
        Me.PanelSimboli.Controls.Add(Me.listSimbDett)
        Me.PanelSimboli.Controls.Add(Me.lblSimbPunti)
        Me.PanelSimboli.Controls.Add(Me.listSimbStazionni)
        Me.PanelSimboli.Controls.Add(Me.lblStazioni)
        Me.PanelSimboli.Controls.Add(Me.lblSimbNoti)
        Me.PanelSimboli.Controls.Add(Me.lblSimboli)
        Me.PanelSimboli.Location = New System.Drawing.Point(461, 24)
        Me.PanelSimboli.Name = "PanelSimboli"
        Me.PanelSimboli.Size = New System.Drawing.Size(333, 314)
        Me.PanelSimboli.TabIndex = 230
        '
        'lstLayerNoti
        '
        Me.lstLayerNoti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstLayerNoti.FormattingEnabled = True
        Me.lstLayerNoti.Location = New System.Drawing.Point(192, 143)
        Me.lstLayerNoti.Name = "lstLayerNoti"
        Me.lstLayerNoti.Size = New System.Drawing.Size(132, 21)
        Me.lstLayerNoti.TabIndex = 262
        '
        'lstLayerStaz
        '
        Me.lstLayerStaz.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstLayerStaz.FormattingEnabled = True
        Me.lstLayerStaz.Location = New System.Drawing.Point(193, 167)
        Me.lstLayerStaz.Name = "lstLayerStaz"
        Me.lstLayerStaz.Size = New System.Drawing.Size(132, 21)
        Me.lstLayerStaz.TabIndex = 261
        '
        'lstLayerDett
        '
        Me.lstLayerDett.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstLayerDett.FormattingEnabled = True
        Me.lstLayerDett.Location = New System.Drawing.Point(192, 192)
        Me.lstLayerDett.Name = "lstLayerDett"
        Me.lstLayerDett.Size = New System.Drawing.Size(132, 21)
        Me.lstLayerDett.TabIndex = 260
        '
        'listSimbNoti
        '
        Me.listSimbNoti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.listSimbNoti.FormattingEnabled = True
        Me.listSimbNoti.Location = New System.Drawing.Point(192, 24)
        Me.listSimbNoti.Name = "listSimbNoti"
        Me.listSimbNoti.Size = New System.Drawing.Size(132, 21)
        Me.listSimbNoti.TabIndex = 259
        '
        'btn_sel_colore_puntidettaglio
        '
        Me.btn_sel_colore_puntidettaglio.Location = New System.Drawing.Point(303, 286)
        Me.btn_sel_colore_puntidettaglio.Name = "btn_sel_colore_puntidettaglio"
        Me.btn_sel_colore_puntidettaglio.Size = New System.Drawing.Size(22, 22)
        Me.btn_sel_colore_puntidettaglio.TabIndex = 258
        Me.btn_sel_colore_puntidettaglio.Text = "..."
        Me.btn_sel_colore_puntidettaglio.UseVisualStyleBackColor = True
        '
        'lbl_colore_puntidettaglio
        '
        Me.lbl_colore_puntidettaglio.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_colore_puntidettaglio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_colore_puntidettaglio.Location = New System.Drawing.Point(192, 288)
        Me.lbl_colore_puntidettaglio.Name = "lbl_colore_puntidettaglio"
        Me.lbl_colore_puntidettaglio.Size = New System.Drawing.Size(110, 18)
        Me.lbl_colore_puntidettaglio.TabIndex = 257
        Me.lbl_colore_puntidettaglio.Text = "- - -"
        Me.lbl_colore_puntidettaglio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_sel_colore_puntistazione
        '
        Me.btn_sel_colore_puntistazione.Location = New System.Drawing.Point(303, 262)
        Me.btn_sel_colore_puntistazione.Name = "btn_sel_colore_puntistazione"
        Me.btn_sel_colore_puntistazione.Size = New System.Drawing.Size(22, 22)
        Me.btn_sel_colore_puntistazione.TabIndex = 256
        Me.btn_sel_colore_puntistazione.Text = "..."
        Me.btn_sel_colore_puntistazione.UseVisualStyleBackColor = True
        '
        'lbl_colore_puntistazione
        '
        Me.lbl_colore_puntistazione.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_colore_puntistazione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_colore_puntistazione.Location = New System.Drawing.Point(192, 264)
        Me.lbl_colore_puntistazione.Name = "lbl_colore_puntistazione"
        Me.lbl_colore_puntistazione.Size = New System.Drawing.Size(110, 18)
        Me.lbl_colore_puntistazione.TabIndex = 255
        Me.lbl_colore_puntistazione.Text = "- - -"
        Me.lbl_colore_puntistazione.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_sel_colore_puntinoti
        '
        Me.btn_sel_colore_puntinoti.Location = New System.Drawing.Point(303, 238)
        Me.btn_sel_colore_puntinoti.Name = "btn_sel_colore_puntinoti"
        Me.btn_sel_colore_puntinoti.Size = New System.Drawing.Size(22, 22)
        Me.btn_sel_colore_puntinoti.TabIndex = 254
        Me.btn_sel_colore_puntinoti.Text = "..."
        Me.btn_sel_colore_puntinoti.UseVisualStyleBackColor = True
        '
        'lbl_colore_puntinoti
        '
        Me.lbl_colore_puntinoti.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_colore_puntinoti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_colore_puntinoti.Location = New System.Drawing.Point(192, 240)
        Me.lbl_colore_puntinoti.Name = "lbl_colore_puntinoti"
        Me.lbl_colore_puntinoti.Size = New System.Drawing.Size(110, 18)
        Me.lbl_colore_puntinoti.TabIndex = 253
        Me.lbl_colore_puntinoti.Text = "- - -"
        Me.lbl_colore_puntinoti.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDimSimbolo
        '
        Me.txtDimSimbolo.Location = New System.Drawing.Point(192, 97)
        Me.txtDimSimbolo.Name = "txtDimSimbolo"
        Me.txtDimSimbolo.Size = New System.Drawing.Size(132, 20)
        Me.txtDimSimbolo.TabIndex = 252
        '
        'lblDimSimb
        '
        Me.lblDimSimb.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDimSimb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDimSimb.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDimSimb.Location = New System.Drawing.Point(5, 97)
        Me.lblDimSimb.Name = "lblDimSimb"
        Me.lblDimSimb.Size = New System.Drawing.Size(182, 18)
        Me.lblDimSimb.TabIndex = 251
        Me.lblDimSimb.Text = "Dimensione simbolo"
        Me.lblDimSimb.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblColoriPunti
        '
        Me.lblColoriPunti.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblColoriPunti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColoriPunti.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblColoriPunti.Location = New System.Drawing.Point(5, 288)
        Me.lblColoriPunti.Name = "lblColoriPunti"
        Me.lblColoriPunti.Size = New System.Drawing.Size(182, 18)
        Me.lblColoriPunti.TabIndex = 249
        Me.lblColoriPunti.Text = "Punti dettaglio"
        Me.lblColoriPunti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblColoriStazioni
        '
        Me.lblColoriStazioni.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblColoriStazioni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColoriStazioni.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblColoriStazioni.Location = New System.Drawing.Point(5, 264)
        Me.lblColoriStazioni.Name = "lblColoriStazioni"
        Me.lblColoriStazioni.Size = New System.Drawing.Size(182, 18)
        Me.lblColoriStazioni.TabIndex = 247
        Me.lblColoriStazioni.Text = "Stazionni"
        Me.lblColoriStazioni.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblColoreNoti
        '
        Me.lblColoreNoti.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblColoreNoti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColoreNoti.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblColoreNoti.Location = New System.Drawing.Point(5, 240)
        Me.lblColoreNoti.Name = "lblColoreNoti"
        Me.lblColoreNoti.Size = New System.Drawing.Size(182, 18)
        Me.lblColoreNoti.TabIndex = 245
        Me.lblColoreNoti.Text = "Punti noti"
        Me.lblColoreNoti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblColori
        '
        Me.lblColori.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblColori.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColori.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblColori.Location = New System.Drawing.Point(5, 217)
        Me.lblColori.Name = "lblColori"
        Me.lblColori.Size = New System.Drawing.Size(320, 18)
        Me.lblColori.TabIndex = 244
        Me.lblColori.Text = "Colori"
        Me.lblColori.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLayerPunti
        '
        Me.lblLayerPunti.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblLayerPunti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLayerPunti.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblLayerPunti.Location = New System.Drawing.Point(5, 193)
        Me.lblLayerPunti.Name = "lblLayerPunti"
        Me.lblLayerPunti.Size = New System.Drawing.Size(182, 18)
        Me.lblLayerPunti.TabIndex = 242
        Me.lblLayerPunti.Text = "Punti dettaglio"
        Me.lblLayerPunti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLayerStazionni
        '
        Me.lblLayerStazionni.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblLayerStazionni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLayerStazionni.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblLayerStazionni.Location = New System.Drawing.Point(5, 169)
        Me.lblLayerStazionni.Name = "lblLayerStazionni"
        Me.lblLayerStazionni.Size = New System.Drawing.Size(182, 18)
        Me.lblLayerStazionni.TabIndex = 240
        Me.lblLayerStazionni.Text = "Stazionni"
        Me.lblLayerStazionni.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLayerPuntiNoti
        '
        Me.lblLayerPuntiNoti.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblLayerPuntiNoti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLayerPuntiNoti.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblLayerPuntiNoti.Location = New System.Drawing.Point(5, 144)
        Me.lblLayerPuntiNoti.Name = "lblLayerPuntiNoti"
        Me.lblLayerPuntiNoti.Size = New System.Drawing.Size(182, 18)
        Me.lblLayerPuntiNoti.TabIndex = 238
        Me.lblLayerPuntiNoti.Text = "Punti noti"
        Me.lblLayerPuntiNoti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLayer
        '
        Me.lblLayer.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblLayer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLayer.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblLayer.Location = New System.Drawing.Point(5, 121)
        Me.lblLayer.Name = "lblLayer"
        Me.lblLayer.Size = New System.Drawing.Size(320, 18)
        Me.lblLayer.TabIndex = 237
        Me.lblLayer.Text = "Layer"
        Me.lblLayer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'listSimbDett
        '
        Me.listSimbDett.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.listSimbDett.FormattingEnabled = True
        Me.listSimbDett.Location = New System.Drawing.Point(193, 73)
        Me.listSimbDett.Name = "listSimbDett"
        Me.listSimbDett.Size = New System.Drawing.Size(132, 21)
        Me.listSimbDett.TabIndex = 236
        '
        'lblSimbPunti
        '
        Me.lblSimbPunti.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblSimbPunti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSimbPunti.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSimbPunti.Location = New System.Drawing.Point(5, 73)
        Me.lblSimbPunti.Name = "lblSimbPunti"
        Me.lblSimbPunti.Size = New System.Drawing.Size(182, 18)
        Me.lblSimbPunti.TabIndex = 235
        Me.lblSimbPunti.Text = "Punti dettaglio"
        Me.lblSimbPunti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'listSimbStazionni
        '
        Me.listSimbStazionni.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.listSimbStazionni.FormattingEnabled = True
        Me.listSimbStazionni.Location = New System.Drawing.Point(192, 49)
        Me.listSimbStazionni.Name = "listSimbStazionni"
        Me.listSimbStazionni.Size = New System.Drawing.Size(132, 21)
        Me.listSimbStazionni.TabIndex = 234
        '
        'lblStazioni
        '
        Me.lblStazioni.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblStazioni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStazioni.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblStazioni.Location = New System.Drawing.Point(5, 49)
        Me.lblStazioni.Name = "lblStazioni"
        Me.lblStazioni.Size = New System.Drawing.Size(182, 18)
        Me.lblStazioni.TabIndex = 233
        Me.lblStazioni.Text = "Stazionni"
        Me.lblStazioni.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSimbNoti
        '
        Me.lblSimbNoti.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblSimbNoti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSimbNoti.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSimbNoti.Location = New System.Drawing.Point(5, 25)
        Me.lblSimbNoti.Name = "lblSimbNoti"
        Me.lblSimbNoti.Size = New System.Drawing.Size(182, 18)
        Me.lblSimbNoti.TabIndex = 226
        Me.lblSimbNoti.Text = "Punti noti"
        Me.lblSimbNoti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSimboli
        '
        Me.lblSimboli.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblSimboli.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSimboli.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSimboli.Location = New System.Drawing.Point(5, 2)
        Me.lblSimboli.Name = "lblSimboli"
        Me.lblSimboli.Size = New System.Drawing.Size(320, 18)
        Me.lblSimboli.TabIndex = 225
        Me.lblSimboli.Text = "Simboli"
        Me.lblSimboli.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxTolleranzaLV
        '
        Me.TextBoxTolleranzaLV.Location = New System.Drawing.Point(289, 166)
        Me.TextBoxTolleranzaLV.Name = "TextBoxTolleranzaLV"
        Me.TextBoxTolleranzaLV.Size = New System.Drawing.Size(132, 20)
        Me.TextBoxTolleranzaLV.TabIndex = 18
        '
        'TextBoxTolleranzaLO
        '
        Me.TextBoxTolleranzaLO.Location = New System.Drawing.Point(289, 143)
        Me.TextBoxTolleranzaLO.Name = "TextBoxTolleranzaLO"
        Me.TextBoxTolleranzaLO.Size = New System.Drawing.Size(132, 20)
        Me.TextBoxTolleranzaLO.TabIndex = 16
        '
        'PanelRifrazione
        '
        Me.PanelRifrazione.Controls.Add(Me.lblCoefRifAtm)
        Me.PanelRifrazione.Controls.Add(Me.CheckBoxTemperaturaPressione)
        Me.PanelRifrazione.Controls.Add(Me.TextBoxRifrazione)
        Me.PanelRifrazione.Controls.Add(Me.CheckBoxRifrazione)
        Me.PanelRifrazione.Location = New System.Drawing.Point(4, 3)
        Me.PanelRifrazione.Name = "PanelRifrazione"
        Me.PanelRifrazione.Size = New System.Drawing.Size(323, 75)
        Me.PanelRifrazione.TabIndex = 227
        '
        'lblCoefRifAtm
        '
        Me.lblCoefRifAtm.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblCoefRifAtm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCoefRifAtm.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblCoefRifAtm.Location = New System.Drawing.Point(14, 30)
        Me.lblCoefRifAtm.Name = "lblCoefRifAtm"
        Me.lblCoefRifAtm.Size = New System.Drawing.Size(182, 18)
        Me.lblCoefRifAtm.TabIndex = 228
        Me.lblCoefRifAtm.Text = "Coefficiente rifrazione atmosferica"
        Me.lblCoefRifAtm.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckBoxTemperaturaPressione
        '
        Me.CheckBoxTemperaturaPressione.AutoSize = True
        Me.CheckBoxTemperaturaPressione.Location = New System.Drawing.Point(14, 56)
        Me.CheckBoxTemperaturaPressione.Name = "CheckBoxTemperaturaPressione"
        Me.CheckBoxTemperaturaPressione.Size = New System.Drawing.Size(189, 17)
        Me.CheckBoxTemperaturaPressione.TabIndex = 3
        Me.CheckBoxTemperaturaPressione.Text = "Considera temperatura e pressione"
        Me.CheckBoxTemperaturaPressione.UseVisualStyleBackColor = True
        '
        'TextBoxRifrazione
        '
        Me.TextBoxRifrazione.Location = New System.Drawing.Point(198, 30)
        Me.TextBoxRifrazione.Name = "TextBoxRifrazione"
        Me.TextBoxRifrazione.Size = New System.Drawing.Size(71, 20)
        Me.TextBoxRifrazione.TabIndex = 2
        '
        'CheckBoxRifrazione
        '
        Me.CheckBoxRifrazione.AutoSize = True
        Me.CheckBoxRifrazione.Location = New System.Drawing.Point(14, 8)
        Me.CheckBoxRifrazione.Name = "CheckBoxRifrazione"
        Me.CheckBoxRifrazione.Size = New System.Drawing.Size(175, 17)
        Me.CheckBoxRifrazione.TabIndex = 0
        Me.CheckBoxRifrazione.Text = "Considera rifrazione atmosferica"
        Me.CheckBoxRifrazione.UseVisualStyleBackColor = True
        '
        'PanelSfericità
        '
        Me.PanelSfericità.Controls.Add(Me.lblSferaLocale)
        Me.PanelSfericità.Controls.Add(Me.lblLatitudine)
        Me.PanelSfericità.Controls.Add(Me.lblEllissoide)
        Me.PanelSfericità.Controls.Add(Me.RadioButtonLivelloMare)
        Me.PanelSfericità.Controls.Add(Me.TextBoxQuotaMedia)
        Me.PanelSfericità.Controls.Add(Me.RadioButtonQuotaMedia)
        Me.PanelSfericità.Controls.Add(Me.TextBoxSferaLocale)
        Me.PanelSfericità.Controls.Add(Me.ComboBoxEllissoidi)
        Me.PanelSfericità.Controls.Add(Me.CheckBoxSfericitàDislivelli)
        Me.PanelSfericità.Controls.Add(Me.TextBoxLatitudine)
        Me.PanelSfericità.Controls.Add(Me.CheckBoxSfericitàDistanze)
        Me.PanelSfericità.Location = New System.Drawing.Point(3, 81)
        Me.PanelSfericità.Name = "PanelSfericità"
        Me.PanelSfericità.Size = New System.Drawing.Size(323, 167)
        Me.PanelSfericità.TabIndex = 228
        '
        'lblSferaLocale
        '
        Me.lblSferaLocale.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblSferaLocale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSferaLocale.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSferaLocale.Location = New System.Drawing.Point(13, 141)
        Me.lblSferaLocale.Name = "lblSferaLocale"
        Me.lblSferaLocale.Size = New System.Drawing.Size(182, 18)
        Me.lblSferaLocale.TabIndex = 230
        Me.lblSferaLocale.Text = "Sfera locale"
        Me.lblSferaLocale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLatitudine
        '
        Me.lblLatitudine.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblLatitudine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLatitudine.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblLatitudine.Location = New System.Drawing.Point(13, 119)
        Me.lblLatitudine.Name = "lblLatitudine"
        Me.lblLatitudine.Size = New System.Drawing.Size(182, 18)
        Me.lblLatitudine.TabIndex = 229
        Me.lblLatitudine.Text = "Latitudine approssimata"
        Me.lblLatitudine.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEllissoide
        '
        Me.lblEllissoide.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblEllissoide.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEllissoide.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblEllissoide.Location = New System.Drawing.Point(13, 98)
        Me.lblEllissoide.Name = "lblEllissoide"
        Me.lblEllissoide.Size = New System.Drawing.Size(133, 18)
        Me.lblEllissoide.TabIndex = 229
        Me.lblEllissoide.Text = "Ellissoide"
        Me.lblEllissoide.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RadioButtonLivelloMare
        '
        Me.RadioButtonLivelloMare.AutoSize = True
        Me.RadioButtonLivelloMare.Location = New System.Drawing.Point(13, 52)
        Me.RadioButtonLivelloMare.Name = "RadioButtonLivelloMare"
        Me.RadioButtonLivelloMare.Size = New System.Drawing.Size(183, 17)
        Me.RadioButtonLivelloMare.TabIndex = 10
        Me.RadioButtonLivelloMare.TabStop = True
        Me.RadioButtonLivelloMare.Text = "Calcolo distanze a livello del mare"
        Me.RadioButtonLivelloMare.UseVisualStyleBackColor = True
        '
        'TextBoxQuotaMedia
        '
        Me.TextBoxQuotaMedia.Location = New System.Drawing.Point(206, 30)
        Me.TextBoxQuotaMedia.Name = "TextBoxQuotaMedia"
        Me.TextBoxQuotaMedia.Size = New System.Drawing.Size(108, 20)
        Me.TextBoxQuotaMedia.TabIndex = 9
        '
        'RadioButtonQuotaMedia
        '
        Me.RadioButtonQuotaMedia.AutoSize = True
        Me.RadioButtonQuotaMedia.Location = New System.Drawing.Point(13, 30)
        Me.RadioButtonQuotaMedia.Name = "RadioButtonQuotaMedia"
        Me.RadioButtonQuotaMedia.Size = New System.Drawing.Size(189, 17)
        Me.RadioButtonQuotaMedia.TabIndex = 8
        Me.RadioButtonQuotaMedia.TabStop = True
        Me.RadioButtonQuotaMedia.Text = "Calcolo distanze a quota media (m)"
        Me.RadioButtonQuotaMedia.UseVisualStyleBackColor = True
        '
        'TextBoxSferaLocale
        '
        Me.TextBoxSferaLocale.Location = New System.Drawing.Point(198, 141)
        Me.TextBoxSferaLocale.Name = "TextBoxSferaLocale"
        Me.TextBoxSferaLocale.ReadOnly = True
        Me.TextBoxSferaLocale.Size = New System.Drawing.Size(116, 20)
        Me.TextBoxSferaLocale.TabIndex = 7
        '
        'ComboBoxEllissoidi
        '
        Me.ComboBoxEllissoidi.FormattingEnabled = True
        Me.ComboBoxEllissoidi.Location = New System.Drawing.Point(150, 96)
        Me.ComboBoxEllissoidi.Name = "ComboBoxEllissoidi"
        Me.ComboBoxEllissoidi.Size = New System.Drawing.Size(164, 21)
        Me.ComboBoxEllissoidi.TabIndex = 4
        '
        'CheckBoxSfericitàDislivelli
        '
        Me.CheckBoxSfericitàDislivelli.AutoSize = True
        Me.CheckBoxSfericitàDislivelli.Location = New System.Drawing.Point(13, 75)
        Me.CheckBoxSfericitàDislivelli.Name = "CheckBoxSfericitàDislivelli"
        Me.CheckBoxSfericitàDislivelli.Size = New System.Drawing.Size(102, 17)
        Me.CheckBoxSfericitàDislivelli.TabIndex = 3
        Me.CheckBoxSfericitàDislivelli.Text = "Sfericità dislivelli"
        Me.CheckBoxSfericitàDislivelli.UseVisualStyleBackColor = True
        '
        'TextBoxLatitudine
        '
        Me.TextBoxLatitudine.Location = New System.Drawing.Point(198, 119)
        Me.TextBoxLatitudine.Name = "TextBoxLatitudine"
        Me.TextBoxLatitudine.Size = New System.Drawing.Size(116, 20)
        Me.TextBoxLatitudine.TabIndex = 2
        '
        'CheckBoxSfericitàDistanze
        '
        Me.CheckBoxSfericitàDistanze.AutoSize = True
        Me.CheckBoxSfericitàDistanze.Location = New System.Drawing.Point(14, 8)
        Me.CheckBoxSfericitàDistanze.Name = "CheckBoxSfericitàDistanze"
        Me.CheckBoxSfericitàDistanze.Size = New System.Drawing.Size(106, 17)
        Me.CheckBoxSfericitàDistanze.TabIndex = 0
        Me.CheckBoxSfericitàDistanze.Text = "Sfericità distanze"
        Me.CheckBoxSfericitàDistanze.UseVisualStyleBackColor = True
        '
        'PanelAdvanced
        '
        Me.PanelAdvanced.Controls.Add(Me.btnIndietro)
        Me.PanelAdvanced.Controls.Add(Me.ListDecSecondi)
        Me.PanelAdvanced.Controls.Add(Me.lblDecSecondi)
        Me.PanelAdvanced.Controls.Add(Me.listRappresentazioneAngolare)
        Me.PanelAdvanced.Controls.Add(Me.lblRappresentazioneAngolare)
        Me.PanelAdvanced.Controls.Add(Me.ListDecQuota)
        Me.PanelAdvanced.Controls.Add(Me.lblDecQuota)
        Me.PanelAdvanced.Controls.Add(Me.ListDecCoord)
        Me.PanelAdvanced.Controls.Add(Me.lblDecCoord)
        Me.PanelAdvanced.Controls.Add(Me.ListDecTP)
        Me.PanelAdvanced.Controls.Add(Me.lblDecTP)
        Me.PanelAdvanced.Controls.Add(Me.ListDecECC)
        Me.PanelAdvanced.Controls.Add(Me.lblDecECC)
        Me.PanelAdvanced.Controls.Add(Me.ListDecHP)
        Me.PanelAdvanced.Controls.Add(Me.lblDecHP)
        Me.PanelAdvanced.Controls.Add(Me.ListDecDT)
        Me.PanelAdvanced.Controls.Add(Me.lblDecDT)
        Me.PanelAdvanced.Controls.Add(Me.ListDecLV)
        Me.PanelAdvanced.Controls.Add(Me.lblDecLV)
        Me.PanelAdvanced.Controls.Add(Me.ListDecLO)
        Me.PanelAdvanced.Controls.Add(Me.lblDecLO)
        Me.PanelAdvanced.Controls.Add(Me.PanelRifrazione)
        Me.PanelAdvanced.Controls.Add(Me.PanelSfericità)
        Me.PanelAdvanced.Location = New System.Drawing.Point(727, 136)
        Me.PanelAdvanced.Name = "PanelAdvanced"
        Me.PanelAdvanced.Size = New System.Drawing.Size(891, 396)
        Me.PanelAdvanced.TabIndex = 227
        '
        'btnIndietro
        '
        Me.btnIndietro.Image = CType(resources.GetObject("btnIndietro.Image"), System.Drawing.Image)
        Me.btnIndietro.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnIndietro.Location = New System.Drawing.Point(511, 348)
        Me.btnIndietro.Name = "btnIndietro"
        Me.btnIndietro.Size = New System.Drawing.Size(150, 40)
        Me.btnIndietro.TabIndex = 276
        Me.btnIndietro.Text = "&Indietro"
        Me.btnIndietro.UseVisualStyleBackColor = True
        '
        'ListDecSecondi
        '
        Me.ListDecSecondi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListDecSecondi.FormattingEnabled = True
        Me.ListDecSecondi.Location = New System.Drawing.Point(518, 231)
        Me.ListDecSecondi.Name = "ListDecSecondi"
        Me.ListDecSecondi.Size = New System.Drawing.Size(132, 21)
        Me.ListDecSecondi.TabIndex = 274
        '
        'lblDecSecondi
        '
        Me.lblDecSecondi.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDecSecondi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDecSecondi.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDecSecondi.Location = New System.Drawing.Point(333, 231)
        Me.lblDecSecondi.Name = "lblDecSecondi"
        Me.lblDecSecondi.Size = New System.Drawing.Size(182, 18)
        Me.lblDecSecondi.TabIndex = 275
        Me.lblDecSecondi.Text = "Decimali secondi sessagesimali"
        Me.lblDecSecondi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'listRappresentazioneAngolare
        '
        Me.listRappresentazioneAngolare.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.listRappresentazioneAngolare.FormattingEnabled = True
        Me.listRappresentazioneAngolare.Location = New System.Drawing.Point(518, 5)
        Me.listRappresentazioneAngolare.Name = "listRappresentazioneAngolare"
        Me.listRappresentazioneAngolare.Size = New System.Drawing.Size(132, 21)
        Me.listRappresentazioneAngolare.TabIndex = 273
        '
        'lblRappresentazioneAngolare
        '
        Me.lblRappresentazioneAngolare.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblRappresentazioneAngolare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRappresentazioneAngolare.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblRappresentazioneAngolare.Location = New System.Drawing.Point(333, 5)
        Me.lblRappresentazioneAngolare.Name = "lblRappresentazioneAngolare"
        Me.lblRappresentazioneAngolare.Size = New System.Drawing.Size(182, 18)
        Me.lblRappresentazioneAngolare.TabIndex = 272
        Me.lblRappresentazioneAngolare.Text = "Rappresentazione angolare"
        Me.lblRappresentazioneAngolare.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListDecQuota
        '
        Me.ListDecQuota.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListDecQuota.FormattingEnabled = True
        Me.ListDecQuota.Location = New System.Drawing.Point(518, 206)
        Me.ListDecQuota.Name = "ListDecQuota"
        Me.ListDecQuota.Size = New System.Drawing.Size(132, 21)
        Me.ListDecQuota.TabIndex = 270
        '
        'lblDecQuota
        '
        Me.lblDecQuota.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDecQuota.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDecQuota.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDecQuota.Location = New System.Drawing.Point(333, 206)
        Me.lblDecQuota.Name = "lblDecQuota"
        Me.lblDecQuota.Size = New System.Drawing.Size(182, 18)
        Me.lblDecQuota.TabIndex = 271
        Me.lblDecQuota.Text = "Decimali Quota"
        Me.lblDecQuota.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListDecCoord
        '
        Me.ListDecCoord.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListDecCoord.FormattingEnabled = True
        Me.ListDecCoord.Location = New System.Drawing.Point(518, 181)
        Me.ListDecCoord.Name = "ListDecCoord"
        Me.ListDecCoord.Size = New System.Drawing.Size(132, 21)
        Me.ListDecCoord.TabIndex = 268
        '
        'lblDecCoord
        '
        Me.lblDecCoord.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDecCoord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDecCoord.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDecCoord.Location = New System.Drawing.Point(333, 181)
        Me.lblDecCoord.Name = "lblDecCoord"
        Me.lblDecCoord.Size = New System.Drawing.Size(182, 18)
        Me.lblDecCoord.TabIndex = 269
        Me.lblDecCoord.Text = "Decimali Coordinate"
        Me.lblDecCoord.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListDecTP
        '
        Me.ListDecTP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListDecTP.FormattingEnabled = True
        Me.ListDecTP.Location = New System.Drawing.Point(518, 156)
        Me.ListDecTP.Name = "ListDecTP"
        Me.ListDecTP.Size = New System.Drawing.Size(132, 21)
        Me.ListDecTP.TabIndex = 266
        '
        'lblDecTP
        '
        Me.lblDecTP.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDecTP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDecTP.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDecTP.Location = New System.Drawing.Point(333, 156)
        Me.lblDecTP.Name = "lblDecTP"
        Me.lblDecTP.Size = New System.Drawing.Size(182, 18)
        Me.lblDecTP.TabIndex = 267
        Me.lblDecTP.Text = "Decimali Temperatura/Pressione"
        Me.lblDecTP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListDecECC
        '
        Me.ListDecECC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListDecECC.FormattingEnabled = True
        Me.ListDecECC.Location = New System.Drawing.Point(518, 131)
        Me.ListDecECC.Name = "ListDecECC"
        Me.ListDecECC.Size = New System.Drawing.Size(132, 21)
        Me.ListDecECC.TabIndex = 264
        '
        'lblDecECC
        '
        Me.lblDecECC.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDecECC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDecECC.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDecECC.Location = New System.Drawing.Point(333, 131)
        Me.lblDecECC.Name = "lblDecECC"
        Me.lblDecECC.Size = New System.Drawing.Size(182, 18)
        Me.lblDecECC.TabIndex = 265
        Me.lblDecECC.Text = "Decimali Eccentricità"
        Me.lblDecECC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListDecHP
        '
        Me.ListDecHP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListDecHP.FormattingEnabled = True
        Me.ListDecHP.Location = New System.Drawing.Point(518, 106)
        Me.ListDecHP.Name = "ListDecHP"
        Me.ListDecHP.Size = New System.Drawing.Size(132, 21)
        Me.ListDecHP.TabIndex = 262
        '
        'lblDecHP
        '
        Me.lblDecHP.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDecHP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDecHP.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDecHP.Location = New System.Drawing.Point(333, 106)
        Me.lblDecHP.Name = "lblDecHP"
        Me.lblDecHP.Size = New System.Drawing.Size(182, 18)
        Me.lblDecHP.TabIndex = 263
        Me.lblDecHP.Text = "Decimali H.strum/H.Prisma"
        Me.lblDecHP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListDecDT
        '
        Me.ListDecDT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListDecDT.FormattingEnabled = True
        Me.ListDecDT.Location = New System.Drawing.Point(518, 80)
        Me.ListDecDT.Name = "ListDecDT"
        Me.ListDecDT.Size = New System.Drawing.Size(132, 21)
        Me.ListDecDT.TabIndex = 260
        '
        'lblDecDT
        '
        Me.lblDecDT.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDecDT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDecDT.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDecDT.Location = New System.Drawing.Point(333, 80)
        Me.lblDecDT.Name = "lblDecDT"
        Me.lblDecDT.Size = New System.Drawing.Size(182, 18)
        Me.lblDecDT.TabIndex = 261
        Me.lblDecDT.Text = "Decimali Distanze/Dislivelli"
        Me.lblDecDT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListDecLV
        '
        Me.ListDecLV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListDecLV.FormattingEnabled = True
        Me.ListDecLV.Location = New System.Drawing.Point(518, 55)
        Me.ListDecLV.Name = "ListDecLV"
        Me.ListDecLV.Size = New System.Drawing.Size(132, 21)
        Me.ListDecLV.TabIndex = 258
        '
        'lblDecLV
        '
        Me.lblDecLV.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDecLV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDecLV.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDecLV.Location = New System.Drawing.Point(333, 55)
        Me.lblDecLV.Name = "lblDecLV"
        Me.lblDecLV.Size = New System.Drawing.Size(182, 18)
        Me.lblDecLV.TabIndex = 259
        Me.lblDecLV.Text = "Decimali letture verticali"
        Me.lblDecLV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListDecLO
        '
        Me.ListDecLO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListDecLO.FormattingEnabled = True
        Me.ListDecLO.Location = New System.Drawing.Point(518, 30)
        Me.ListDecLO.Name = "ListDecLO"
        Me.ListDecLO.Size = New System.Drawing.Size(132, 21)
        Me.ListDecLO.TabIndex = 256
        '
        'lblDecLO
        '
        Me.lblDecLO.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDecLO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDecLO.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDecLO.Location = New System.Drawing.Point(333, 31)
        Me.lblDecLO.Name = "lblDecLO"
        Me.lblDecLO.Size = New System.Drawing.Size(182, 18)
        Me.lblDecLO.TabIndex = 257
        Me.lblDecLO.Text = "Decimali letture orizzontali"
        Me.lblDecLO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListBoxRiserva
        '
        Me.ListBoxRiserva.FormattingEnabled = True
        Me.ListBoxRiserva.Location = New System.Drawing.Point(127, 538)
        Me.ListBoxRiserva.Name = "ListBoxRiserva"
        Me.ListBoxRiserva.Size = New System.Drawing.Size(80, 17)
        Me.ListBoxRiserva.TabIndex = 228
        '
        'ListBoxCopia
        '
        Me.ListBoxCopia.FormattingEnabled = True
        Me.ListBoxCopia.Location = New System.Drawing.Point(379, 524)
        Me.ListBoxCopia.Name = "ListBoxCopia"
        Me.ListBoxCopia.Size = New System.Drawing.Size(76, 17)
        Me.ListBoxCopia.TabIndex = 229
        '
        'PanelStampa
        '
        Me.PanelStampa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelStampa.Controls.Add(Me.txt_serialnumber)
        Me.PanelStampa.Controls.Add(Me.lbl_serialNumber)
        Me.PanelStampa.Controls.Add(Me.txt_nota7)
        Me.PanelStampa.Controls.Add(Me.lbl_nota7)
        Me.PanelStampa.Controls.Add(Me.txt_nota6)
        Me.PanelStampa.Controls.Add(Me.lbl_nota6)
        Me.PanelStampa.Controls.Add(Me.txt_nota5)
        Me.PanelStampa.Controls.Add(Me.lbl_nota5)
        Me.PanelStampa.Controls.Add(Me.txt_nota4)
        Me.PanelStampa.Controls.Add(Me.lbl_nota4)
        Me.PanelStampa.Controls.Add(Me.txt_nota3)
        Me.PanelStampa.Controls.Add(Me.lbl_nota3)
        Me.PanelStampa.Controls.Add(Me.txt_nota2)
        Me.PanelStampa.Controls.Add(Me.lbl_nota2)
        Me.PanelStampa.Controls.Add(Me.txt_Nota1)
        Me.PanelStampa.Controls.Add(Me.lbl_nota1)
        Me.PanelStampa.Controls.Add(Me.txt_descrizione)
        Me.PanelStampa.Controls.Add(Me.lbl_descrizione)
        Me.PanelStampa.Controls.Add(Me.txt_strumento)
        Me.PanelStampa.Controls.Add(Me.lbl_strumento)
        Me.PanelStampa.Controls.Add(Me.txt_operatore)
        Me.PanelStampa.Controls.Add(Me.lbl_operatore)
        Me.PanelStampa.Controls.Add(Me.txt_località)
        Me.PanelStampa.Controls.Add(Me.lbl_Località)
        Me.PanelStampa.Controls.Add(Me.txt_dataStampa)
        Me.PanelStampa.Controls.Add(Me.lbl_dataStampa)
        Me.PanelStampa.Controls.Add(Me.txt_NomeLibretto)
        Me.PanelStampa.Controls.Add(Me.lbl_NomeLibretto)
        Me.PanelStampa.Location = New System.Drawing.Point(734, 12)
        Me.PanelStampa.Name = "PanelStampa"
        Me.PanelStampa.Size = New System.Drawing.Size(891, 396)
        Me.PanelStampa.TabIndex = 230
        '
        'txt_serialnumber
        '
        Me.txt_serialnumber.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_serialnumber.Location = New System.Drawing.Point(202, 145)
        Me.txt_serialnumber.Name = "txt_serialnumber"
        Me.txt_serialnumber.Size = New System.Drawing.Size(667, 20)
        Me.txt_serialnumber.TabIndex = 279
        '
        'lbl_serialNumber
        '
        Me.lbl_serialNumber.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_serialNumber.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_serialNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_serialNumber.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_serialNumber.Location = New System.Drawing.Point(14, 145)
        Me.lbl_serialNumber.Name = "lbl_serialNumber"
        Me.lbl_serialNumber.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lbl_serialNumber.Size = New System.Drawing.Size(396, 18)
        Me.lbl_serialNumber.TabIndex = 278
        Me.lbl_serialNumber.Text = "Numero seriale"
        Me.lbl_serialNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_nota7
        '
        Me.txt_nota7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_nota7.Location = New System.Drawing.Point(202, 354)
        Me.txt_nota7.Name = "txt_nota7"
        Me.txt_nota7.Size = New System.Drawing.Size(667, 20)
        Me.txt_nota7.TabIndex = 277
        '
        'lbl_nota7
        '
        Me.lbl_nota7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_nota7.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_nota7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_nota7.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_nota7.Location = New System.Drawing.Point(14, 354)
        Me.lbl_nota7.Name = "lbl_nota7"
        Me.lbl_nota7.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lbl_nota7.Size = New System.Drawing.Size(396, 18)
        Me.lbl_nota7.TabIndex = 276
        Me.lbl_nota7.Text = "Nota"
        Me.lbl_nota7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_nota6
        '
        Me.txt_nota6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_nota6.Location = New System.Drawing.Point(202, 328)
        Me.txt_nota6.Name = "txt_nota6"
        Me.txt_nota6.Size = New System.Drawing.Size(667, 20)
        Me.txt_nota6.TabIndex = 275
        '
        'lbl_nota6
        '
        Me.lbl_nota6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_nota6.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_nota6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_nota6.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_nota6.Location = New System.Drawing.Point(14, 328)
        Me.lbl_nota6.Name = "lbl_nota6"
        Me.lbl_nota6.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lbl_nota6.Size = New System.Drawing.Size(396, 18)
        Me.lbl_nota6.TabIndex = 274
        Me.lbl_nota6.Text = "Nota"
        Me.lbl_nota6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_nota5
        '
        Me.txt_nota5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_nota5.Location = New System.Drawing.Point(202, 302)
        Me.txt_nota5.Name = "txt_nota5"
        Me.txt_nota5.Size = New System.Drawing.Size(667, 20)
        Me.txt_nota5.TabIndex = 273
        '
        'lbl_nota5
        '
        Me.lbl_nota5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_nota5.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_nota5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_nota5.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_nota5.Location = New System.Drawing.Point(14, 302)
        Me.lbl_nota5.Name = "lbl_nota5"
        Me.lbl_nota5.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lbl_nota5.Size = New System.Drawing.Size(396, 18)
        Me.lbl_nota5.TabIndex = 272
        Me.lbl_nota5.Text = "Nota"
        Me.lbl_nota5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_nota4
        '
        Me.txt_nota4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_nota4.Location = New System.Drawing.Point(202, 276)
        Me.txt_nota4.Name = "txt_nota4"
        Me.txt_nota4.Size = New System.Drawing.Size(667, 20)
        Me.txt_nota4.TabIndex = 271
        '
        'lbl_nota4
        '
        Me.lbl_nota4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_nota4.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_nota4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_nota4.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_nota4.Location = New System.Drawing.Point(14, 276)
        Me.lbl_nota4.Name = "lbl_nota4"
        Me.lbl_nota4.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lbl_nota4.Size = New System.Drawing.Size(396, 18)
        Me.lbl_nota4.TabIndex = 270
        Me.lbl_nota4.Text = "Nota"
        Me.lbl_nota4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_nota3
        '
        Me.txt_nota3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_nota3.Location = New System.Drawing.Point(202, 250)
        Me.txt_nota3.Name = "txt_nota3"
        Me.txt_nota3.Size = New System.Drawing.Size(667, 20)
        Me.txt_nota3.TabIndex = 269
        '
        'lbl_nota3
        '
        Me.lbl_nota3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_nota3.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_nota3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_nota3.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_nota3.Location = New System.Drawing.Point(14, 250)
        Me.lbl_nota3.Name = "lbl_nota3"
        Me.lbl_nota3.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lbl_nota3.Size = New System.Drawing.Size(396, 18)
        Me.lbl_nota3.TabIndex = 268
        Me.lbl_nota3.Text = "Nota"
        Me.lbl_nota3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_nota2
        '
        Me.txt_nota2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_nota2.Location = New System.Drawing.Point(203, 223)
        Me.txt_nota2.Name = "txt_nota2"
        Me.txt_nota2.Size = New System.Drawing.Size(667, 20)
        Me.txt_nota2.TabIndex = 267
        '
        'lbl_nota2
        '
        Me.lbl_nota2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_nota2.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_nota2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_nota2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_nota2.Location = New System.Drawing.Point(15, 223)
        Me.lbl_nota2.Name = "lbl_nota2"
        Me.lbl_nota2.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lbl_nota2.Size = New System.Drawing.Size(396, 18)
        Me.lbl_nota2.TabIndex = 266
        Me.lbl_nota2.Text = "Nota"
        Me.lbl_nota2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_Nota1
        '
        Me.txt_Nota1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Nota1.Location = New System.Drawing.Point(203, 197)
        Me.txt_Nota1.Name = "txt_Nota1"
        Me.txt_Nota1.Size = New System.Drawing.Size(667, 20)
        Me.txt_Nota1.TabIndex = 265
        '
        'lbl_nota1
        '
        Me.lbl_nota1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_nota1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_nota1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_nota1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_nota1.Location = New System.Drawing.Point(15, 197)
        Me.lbl_nota1.Name = "lbl_nota1"
        Me.lbl_nota1.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lbl_nota1.Size = New System.Drawing.Size(396, 18)
        Me.lbl_nota1.TabIndex = 264
        Me.lbl_nota1.Text = "Nota"
        Me.lbl_nota1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_descrizione
        '
        Me.txt_descrizione.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_descrizione.Location = New System.Drawing.Point(202, 171)
        Me.txt_descrizione.Name = "txt_descrizione"
        Me.txt_descrizione.Size = New System.Drawing.Size(667, 20)
        Me.txt_descrizione.TabIndex = 263
        '
        'lbl_descrizione
        '
        Me.lbl_descrizione.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_descrizione.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_descrizione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_descrizione.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_descrizione.Location = New System.Drawing.Point(14, 171)
        Me.lbl_descrizione.Name = "lbl_descrizione"
        Me.lbl_descrizione.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lbl_descrizione.Size = New System.Drawing.Size(396, 18)
        Me.lbl_descrizione.TabIndex = 262
        Me.lbl_descrizione.Text = "Descrizione"
        Me.lbl_descrizione.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_strumento
        '
        Me.txt_strumento.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_strumento.Location = New System.Drawing.Point(202, 118)
        Me.txt_strumento.Name = "txt_strumento"
        Me.txt_strumento.Size = New System.Drawing.Size(667, 20)
        Me.txt_strumento.TabIndex = 261
        '
        'lbl_strumento
        '
        Me.lbl_strumento.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_strumento.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_strumento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_strumento.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_strumento.Location = New System.Drawing.Point(14, 118)
        Me.lbl_strumento.Name = "lbl_strumento"
        Me.lbl_strumento.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lbl_strumento.Size = New System.Drawing.Size(396, 18)
        Me.lbl_strumento.TabIndex = 260
        Me.lbl_strumento.Text = "Strumento"
        Me.lbl_strumento.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_operatore
        '
        Me.txt_operatore.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_operatore.Location = New System.Drawing.Point(202, 92)
        Me.txt_operatore.Name = "txt_operatore"
        Me.txt_operatore.Size = New System.Drawing.Size(667, 20)
        Me.txt_operatore.TabIndex = 259
        '
        'lbl_operatore
        '
        Me.lbl_operatore.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_operatore.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_operatore.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_operatore.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_operatore.Location = New System.Drawing.Point(14, 92)
        Me.lbl_operatore.Name = "lbl_operatore"
        Me.lbl_operatore.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lbl_operatore.Size = New System.Drawing.Size(396, 18)
        Me.lbl_operatore.TabIndex = 258
        Me.lbl_operatore.Text = "Operatore"
        Me.lbl_operatore.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_località
        '
        Me.txt_località.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_località.Location = New System.Drawing.Point(202, 66)
        Me.txt_località.Name = "txt_località"
        Me.txt_località.Size = New System.Drawing.Size(667, 20)
        Me.txt_località.TabIndex = 257
        '
        'lbl_Località
        '
        Me.lbl_Località.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_Località.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Località.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Località.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Località.Location = New System.Drawing.Point(14, 66)
        Me.lbl_Località.Name = "lbl_Località"
        Me.lbl_Località.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lbl_Località.Size = New System.Drawing.Size(396, 18)
        Me.lbl_Località.TabIndex = 256
        Me.lbl_Località.Text = "Località"
        Me.lbl_Località.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_dataStampa
        '
        Me.txt_dataStampa.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_dataStampa.Location = New System.Drawing.Point(202, 40)
        Me.txt_dataStampa.Name = "txt_dataStampa"
        Me.txt_dataStampa.Size = New System.Drawing.Size(667, 20)
        Me.txt_dataStampa.TabIndex = 255
        '
        'lbl_dataStampa
        '
        Me.lbl_dataStampa.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_dataStampa.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_dataStampa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_dataStampa.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_dataStampa.Location = New System.Drawing.Point(14, 40)
        Me.lbl_dataStampa.Name = "lbl_dataStampa"
        Me.lbl_dataStampa.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lbl_dataStampa.Size = New System.Drawing.Size(396, 18)
        Me.lbl_dataStampa.TabIndex = 254
        Me.lbl_dataStampa.Text = "Data di stampa"
        Me.lbl_dataStampa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_NomeLibretto
        '
        Me.txt_NomeLibretto.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_NomeLibretto.Location = New System.Drawing.Point(202, 14)
        Me.txt_NomeLibretto.Name = "txt_NomeLibretto"
        Me.txt_NomeLibretto.Size = New System.Drawing.Size(667, 20)
        Me.txt_NomeLibretto.TabIndex = 253
        '
        'lbl_NomeLibretto
        '
        Me.lbl_NomeLibretto.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_NomeLibretto.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_NomeLibretto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_NomeLibretto.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_NomeLibretto.Location = New System.Drawing.Point(14, 14)
        Me.lbl_NomeLibretto.Name = "lbl_NomeLibretto"
        Me.lbl_NomeLibretto.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lbl_NomeLibretto.Size = New System.Drawing.Size(396, 18)
        Me.lbl_NomeLibretto.TabIndex = 240
        Me.lbl_NomeLibretto.Text = "Nome libretto"
        Me.lbl_NomeLibretto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ListBoxLayer
        '
        Me.ListBoxLayer.FormattingEnabled = True
        Me.ListBoxLayer.Location = New System.Drawing.Point(385, 508)
        Me.ListBoxLayer.Name = "ListBoxLayer"
        Me.ListBoxLayer.Size = New System.Drawing.Size(70, 17)
        Me.ListBoxLayer.TabIndex = 231
        '
        'DataGridViewPunti
        '
        Me.DataGridViewPunti.AllowUserToAddRows = False
        Me.DataGridViewPunti.AllowUserToResizeRows = False
        Me.DataGridViewPunti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewPunti.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column2, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8})
        Me.DataGridViewPunti.Location = New System.Drawing.Point(464, 515)
        Me.DataGridViewPunti.Name = "DataGridViewPunti"
        Me.DataGridViewPunti.RowHeadersVisible = False
        Me.DataGridViewPunti.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridViewPunti.Size = New System.Drawing.Size(891, 396)
        Me.DataGridViewPunti.TabIndex = 232
        '
        'Column2
        '
        Me.Column2.HeaderText = "N."
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 40
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewTextBoxColumn1.HeaderText = "Punto"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridViewTextBoxColumn2.HeaderText = "Est"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridViewTextBoxColumn3.HeaderText = "Nord"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridViewTextBoxColumn4.HeaderText = "Quota"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridViewTextBoxColumn5.HeaderText = "dx"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridViewTextBoxColumn6.HeaderText = "dy"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'DataGridViewTextBoxColumn7
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridViewTextBoxColumn7.HeaderText = "dz"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        '
        'DataGridViewTextBoxColumn8
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle17
        Me.DataGridViewTextBoxColumn8.HeaderText = "Informazione"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Width = 160
        '
        'PopMenuColonna
        '
        Me.PopMenuColonna.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuInserireOsservazione, Me.ToolStripMenuAggiungeOsservazione, Me.ToolStripSeparator10, Me.ToolStripMenuModificaValore, Me.ToolStripMenuRinominaPuntiOsservati, Me.ToolStripSeparator3, Me.ToolStripMenuCancellaRigheSelezionate, Me.ToolStripSeparator9, Me.ToolStripMenuEasce})
        Me.PopMenuColonna.Name = "PopMenuSelez"
        Me.PopMenuColonna.Size = New System.Drawing.Size(240, 154)
        '
        'ToolStripMenuInserireOsservazione
        '
        Me.ToolStripMenuInserireOsservazione.Name = "ToolStripMenuInserireOsservazione"
        Me.ToolStripMenuInserireOsservazione.Size = New System.Drawing.Size(239, 22)
        Me.ToolStripMenuInserireOsservazione.Text = "Inserisce osservazione"
        '
        'ToolStripMenuAggiungeOsservazione
        '
        Me.ToolStripMenuAggiungeOsservazione.Name = "ToolStripMenuAggiungeOsservazione"
        Me.ToolStripMenuAggiungeOsservazione.Size = New System.Drawing.Size(239, 22)
        Me.ToolStripMenuAggiungeOsservazione.Text = "Aggiunge osservazione"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(236, 6)
        '
        'ToolStripMenuModificaValore
        '
        Me.ToolStripMenuModificaValore.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolStripMenuModificaValore.Name = "ToolStripMenuModificaValore"
        Me.ToolStripMenuModificaValore.Size = New System.Drawing.Size(239, 22)
        Me.ToolStripMenuModificaValore.Text = "Modifica il valore della colonna"
        '
        'ToolStripMenuRinominaPuntiOsservati
        '
        Me.ToolStripMenuRinominaPuntiOsservati.Name = "ToolStripMenuRinominaPuntiOsservati"
        Me.ToolStripMenuRinominaPuntiOsservati.Size = New System.Drawing.Size(239, 22)
        Me.ToolStripMenuRinominaPuntiOsservati.Text = "Rimonimare punti osservati"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(236, 6)
        '
        'ToolStripMenuCancellaRigheSelezionate
        '
        Me.ToolStripMenuCancellaRigheSelezionate.Name = "ToolStripMenuCancellaRigheSelezionate"
        Me.ToolStripMenuCancellaRigheSelezionate.Size = New System.Drawing.Size(239, 22)
        Me.ToolStripMenuCancellaRigheSelezionate.Text = "Cancella le righe selezionate"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(236, 6)
        '
        'ToolStripMenuEasce
        '
        Me.ToolStripMenuEasce.Name = "ToolStripMenuEasce"
        Me.ToolStripMenuEasce.Size = New System.Drawing.Size(239, 22)
        Me.ToolStripMenuEasce.Text = "Esce"
        '
        'PopMenuColonneRighe
        '
        Me.PopMenuColonneRighe.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem11, Me.ToolStripSeparator6, Me.ToolStripMenuItem12})
        Me.PopMenuColonneRighe.Name = "PopMenuSelez"
        Me.PopMenuColonneRighe.Size = New System.Drawing.Size(223, 54)
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(222, 22)
        Me.ToolStripMenuItem11.Text = "Cancella le righe selezionate"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(219, 6)
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(222, 22)
        Me.ToolStripMenuItem12.Text = "Esce"
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LibrettoMisureToolStripMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(897, 24)
        Me.MenuStrip.TabIndex = 233
        Me.MenuStrip.Text = "MenuStrip1"
        '
        'LibrettoMisureToolStripMenuItem
        '
        Me.LibrettoMisureToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StampaLibrettoToolStripMenuItem, Me.ToolStripSeparator2, Me.VisualizzaTutteLeMisureToolStripMenuItem, Me.VisualizzaMisureMediateToolStripMenuItem, Me.CalcolaMedieToolStripMenuItem, Me.ToolStripSeparator1, Me.VisualizzaReprortToolStripMenuItem, Me.ToolStripSeparator4, Me.InserisciLibrettoNelLavoroToolStripMenuItem, Me.MemorizzaLibrettoToolStripMenuItem, Me.ToolStripSeparator5, Me.CaricaaPuntiToolStripMenuItem, Me.CalcoliToolStripMenuItem, Me.ToolStripSeparator7, Me.ParametriDiLavoroToolStripMenuItem, Me.ToolStripSeparator8, Me.ToolStripMenuManuale, Me.ToolStripSeparator12, Me.ToolStripMenuIExpGSI, Me.ToolStripMenuItemExpIDX, Me.ToolStripSeparator11, Me.EsceToolStripMenuItem})
        Me.LibrettoMisureToolStripMenuItem.Name = "LibrettoMisureToolStripMenuItem"
        Me.LibrettoMisureToolStripMenuItem.Size = New System.Drawing.Size(139, 20)
        Me.LibrettoMisureToolStripMenuItem.Text = "Menu gestione libretto"
        '
        'StampaLibrettoToolStripMenuItem
        '
        Me.StampaLibrettoToolStripMenuItem.Name = "StampaLibrettoToolStripMenuItem"
        Me.StampaLibrettoToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.StampaLibrettoToolStripMenuItem.Text = "Stampa libretto"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(220, 6)
        '
        'VisualizzaTutteLeMisureToolStripMenuItem
        '
        Me.VisualizzaTutteLeMisureToolStripMenuItem.Name = "VisualizzaTutteLeMisureToolStripMenuItem"
        Me.VisualizzaTutteLeMisureToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.VisualizzaTutteLeMisureToolStripMenuItem.Text = "Visualizza tutte le misure"
        '
        'VisualizzaMisureMediateToolStripMenuItem
        '
        Me.VisualizzaMisureMediateToolStripMenuItem.Name = "VisualizzaMisureMediateToolStripMenuItem"
        Me.VisualizzaMisureMediateToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.VisualizzaMisureMediateToolStripMenuItem.Text = "Visualizza misure mediate"
        '
        'CalcolaMedieToolStripMenuItem
        '
        Me.CalcolaMedieToolStripMenuItem.Name = "CalcolaMedieToolStripMenuItem"
        Me.CalcolaMedieToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.CalcolaMedieToolStripMenuItem.Text = "Calcola medie"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(220, 6)
        '
        'VisualizzaReprortToolStripMenuItem
        '
        Me.VisualizzaReprortToolStripMenuItem.Name = "VisualizzaReprortToolStripMenuItem"
        Me.VisualizzaReprortToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.VisualizzaReprortToolStripMenuItem.Text = "Visualizza report"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(220, 6)
        '
        'InserisciLibrettoNelLavoroToolStripMenuItem
        '
        Me.InserisciLibrettoNelLavoroToolStripMenuItem.Name = "InserisciLibrettoNelLavoroToolStripMenuItem"
        Me.InserisciLibrettoNelLavoroToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.InserisciLibrettoNelLavoroToolStripMenuItem.Text = "Inserisci libretto nel lavoro"
        '
        'MemorizzaLibrettoToolStripMenuItem
        '
        Me.MemorizzaLibrettoToolStripMenuItem.Name = "MemorizzaLibrettoToolStripMenuItem"
        Me.MemorizzaLibrettoToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.MemorizzaLibrettoToolStripMenuItem.Text = "Memorizza libretto"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(220, 6)
        '
        'CaricaaPuntiToolStripMenuItem
        '
        Me.CaricaaPuntiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LeggeDaFileToolStripMenuItem, Me.LeggeDaLavoroPresenteToolStripMenuItem, Me.AnnullaPuntiNotiToolStripMenuItem})
        Me.CaricaaPuntiToolStripMenuItem.Name = "CaricaaPuntiToolStripMenuItem"
        Me.CaricaaPuntiToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.CaricaaPuntiToolStripMenuItem.Text = "Carica punti noti"
        '
        'LeggeDaFileToolStripMenuItem
        '
        Me.LeggeDaFileToolStripMenuItem.Name = "LeggeDaFileToolStripMenuItem"
        Me.LeggeDaFileToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.LeggeDaFileToolStripMenuItem.Text = "Legge da file"
        '
        'LeggeDaLavoroPresenteToolStripMenuItem
        '
        Me.LeggeDaLavoroPresenteToolStripMenuItem.Name = "LeggeDaLavoroPresenteToolStripMenuItem"
        Me.LeggeDaLavoroPresenteToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.LeggeDaLavoroPresenteToolStripMenuItem.Text = "Legge dal presente lavoro"
        '
        'AnnullaPuntiNotiToolStripMenuItem
        '
        Me.AnnullaPuntiNotiToolStripMenuItem.Name = "AnnullaPuntiNotiToolStripMenuItem"
        Me.AnnullaPuntiNotiToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.AnnullaPuntiNotiToolStripMenuItem.Text = "Annulla punti noti"
        '
        'CalcoliToolStripMenuItem
        '
        Me.CalcoliToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PoligonaleToolStripMenuItem, Me.DettaglioToolStripMenuItem, Me.CalcoliVariToolStripMenuItem, Me.CalcolaReteToolStripMenuItem})
        Me.CalcoliToolStripMenuItem.Name = "CalcoliToolStripMenuItem"
        Me.CalcoliToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.CalcoliToolStripMenuItem.Text = "Calcoli"
        '
        'PoligonaleToolStripMenuItem
        '
        Me.PoligonaleToolStripMenuItem.Name = "PoligonaleToolStripMenuItem"
        Me.PoligonaleToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.PoligonaleToolStripMenuItem.Text = "Poligonale"
        '
        'DettaglioToolStripMenuItem
        '
        Me.DettaglioToolStripMenuItem.Name = "DettaglioToolStripMenuItem"
        Me.DettaglioToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.DettaglioToolStripMenuItem.Text = "Dettaglio"
        '
        'CalcoliVariToolStripMenuItem
        '
        Me.CalcoliVariToolStripMenuItem.Name = "CalcoliVariToolStripMenuItem"
        Me.CalcoliVariToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.CalcoliVariToolStripMenuItem.Text = "Calcoli vari"
        '
        'CalcolaReteToolStripMenuItem
        '
        Me.CalcolaReteToolStripMenuItem.Name = "CalcolaReteToolStripMenuItem"
        Me.CalcolaReteToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.CalcolaReteToolStripMenuItem.Text = "Calcola rete"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(220, 6)
        '
        'ParametriDiLavoroToolStripMenuItem
        '
        Me.ParametriDiLavoroToolStripMenuItem.Name = "ParametriDiLavoroToolStripMenuItem"
        Me.ParametriDiLavoroToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.ParametriDiLavoroToolStripMenuItem.Text = "Parametri di lavoro"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(220, 6)
        '
        'ToolStripMenuManuale
        '
        Me.ToolStripMenuManuale.Name = "ToolStripMenuManuale"
        Me.ToolStripMenuManuale.Size = New System.Drawing.Size(223, 22)
        Me.ToolStripMenuManuale.Text = "Abilita inserimento manuale"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(220, 6)
        '
        'ToolStripMenuIExpGSI
        '
        Me.ToolStripMenuIExpGSI.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuGSI16bit, Me.ToolStripMenuGSI8bit})
        Me.ToolStripMenuIExpGSI.Name = "ToolStripMenuIExpGSI"
        Me.ToolStripMenuIExpGSI.Size = New System.Drawing.Size(223, 22)
        Me.ToolStripMenuIExpGSI.Text = "Esporta in formato GSI"
        '
        'ToolStripMenuGSI16bit
        '
        Me.ToolStripMenuGSI16bit.Name = "ToolStripMenuGSI16bit"
        Me.ToolStripMenuGSI16bit.Size = New System.Drawing.Size(103, 22)
        Me.ToolStripMenuGSI16bit.Text = "16 bit"
        '
        'ToolStripMenuGSI8bit
        '
        Me.ToolStripMenuGSI8bit.Name = "ToolStripMenuGSI8bit"
        Me.ToolStripMenuGSI8bit.Size = New System.Drawing.Size(103, 22)
        Me.ToolStripMenuGSI8bit.Text = "8 bit"
        '
        'ToolStripMenuItemExpIDX
        '
        Me.ToolStripMenuItemExpIDX.Name = "ToolStripMenuItemExpIDX"
        Me.ToolStripMenuItemExpIDX.Size = New System.Drawing.Size(223, 22)
        Me.ToolStripMenuItemExpIDX.Text = "Esporta in formato IDX"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(220, 6)
        '
        'EsceToolStripMenuItem
        '
        Me.EsceToolStripMenuItem.Name = "EsceToolStripMenuItem"
        Me.EsceToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.EsceToolStripMenuItem.Text = "Esce"
        '
        'DataGridViewImageColumn1
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle18.NullValue = Nothing
        DataGridViewCellStyle18.Padding = New System.Windows.Forms.Padding(2)
        Me.DataGridViewImageColumn1.DefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridViewImageColumn1.HeaderText = ""
        Me.DataGridViewImageColumn1.Image = CType(resources.GetObject("DataGridViewImageColumn1.Image"), System.Drawing.Image)
        Me.DataGridViewImageColumn1.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Stretch
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.Width = 18
        '
        'btnUSB
        '
        Me.btnUSB.Image = CType(resources.GetObject("btnUSB.Image"), System.Drawing.Image)
        Me.btnUSB.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnUSB.Location = New System.Drawing.Point(12, 117)
        Me.btnUSB.Name = "btnUSB"
        Me.btnUSB.Padding = New System.Windows.Forms.Padding(10)
        Me.btnUSB.Size = New System.Drawing.Size(150, 40)
        Me.btnUSB.TabIndex = 223
        Me.btnUSB.Text = "&Connetti USB"
        Me.btnUSB.UseVisualStyleBackColor = True
        '
        'btnAnnulla
        '
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(727, 505)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(150, 40)
        Me.btnAnnulla.TabIndex = 214
        Me.btnAnnulla.Text = "A&nnulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'btnAvanti
        '
        Me.btnAvanti.Image = CType(resources.GetObject("btnAvanti.Image"), System.Drawing.Image)
        Me.btnAvanti.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAvanti.Location = New System.Drawing.Point(539, 505)
        Me.btnAvanti.Name = "btnAvanti"
        Me.btnAvanti.Size = New System.Drawing.Size(150, 40)
        Me.btnAvanti.TabIndex = 213
        Me.btnAvanti.Text = "&Procede"
        Me.btnAvanti.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnAvanti.UseVisualStyleBackColor = True
        '
        'PictureBoxUndo
        '
        Me.PictureBoxUndo.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxUndo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxUndo.Image = CType(resources.GetObject("PictureBoxUndo.Image"), System.Drawing.Image)
        Me.PictureBoxUndo.Location = New System.Drawing.Point(849, 30)
        Me.PictureBoxUndo.Name = "PictureBoxUndo"
        Me.PictureBoxUndo.Size = New System.Drawing.Size(28, 28)
        Me.PictureBoxUndo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxUndo.TabIndex = 236
        Me.PictureBoxUndo.TabStop = False
        Me.ToolTip.SetToolTip(Me.PictureBoxUndo, "Undo")
        Me.ToolTip.ToolTipTitle = "Undo"
        '
        'PanelMisureFuoriTolleranza
        '
        Me.PanelMisureFuoriTolleranza.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelMisureFuoriTolleranza.Controls.Add(Me.lbl_FuriTolleranza)
        Me.PanelMisureFuoriTolleranza.Controls.Add(Me.btnEsceFT)
        Me.PanelMisureFuoriTolleranza.Controls.Add(Me.btnConfermaRicerca)
        Me.PanelMisureFuoriTolleranza.Controls.Add(Me.ListBoxElencoFuoritolleranza)
        Me.PanelMisureFuoriTolleranza.Location = New System.Drawing.Point(784, 189)
        Me.PanelMisureFuoriTolleranza.Name = "PanelMisureFuoriTolleranza"
        Me.PanelMisureFuoriTolleranza.Size = New System.Drawing.Size(490, 424)
        Me.PanelMisureFuoriTolleranza.TabIndex = 237
        '
        'lbl_FuriTolleranza
        '
        Me.lbl_FuriTolleranza.AutoSize = True
        Me.lbl_FuriTolleranza.Location = New System.Drawing.Point(19, 10)
        Me.lbl_FuriTolleranza.Name = "lbl_FuriTolleranza"
        Me.lbl_FuriTolleranza.Size = New System.Drawing.Size(158, 13)
        Me.lbl_FuriTolleranza.TabIndex = 221
        Me.lbl_FuriTolleranza.Text = "Seleziana misura da evidenziare"
        '
        'btnEsceFT
        '
        Me.btnEsceFT.Image = CType(resources.GetObject("btnEsceFT.Image"), System.Drawing.Image)
        Me.btnEsceFT.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEsceFT.Location = New System.Drawing.Point(199, 368)
        Me.btnEsceFT.Name = "btnEsceFT"
        Me.btnEsceFT.Size = New System.Drawing.Size(150, 40)
        Me.btnEsceFT.TabIndex = 220
        Me.btnEsceFT.Text = "A&nnulla"
        Me.btnEsceFT.UseVisualStyleBackColor = True
        '
        'btnConfermaRicerca
        '
        Me.btnConfermaRicerca.Image = CType(resources.GetObject("btnConfermaRicerca.Image"), System.Drawing.Image)
        Me.btnConfermaRicerca.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnConfermaRicerca.Location = New System.Drawing.Point(12, 368)
        Me.btnConfermaRicerca.Name = "btnConfermaRicerca"
        Me.btnConfermaRicerca.Size = New System.Drawing.Size(150, 40)
        Me.btnConfermaRicerca.TabIndex = 219
        Me.btnConfermaRicerca.Text = "&Cerca"
        Me.btnConfermaRicerca.UseVisualStyleBackColor = True
        '
        'btn_fuoriTolleranza
        '
        Me.btn_fuoriTolleranza.Image = CType(resources.GetObject("btn_fuoriTolleranza.Image"), System.Drawing.Image)
        Me.btn_fuoriTolleranza.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_fuoriTolleranza.Location = New System.Drawing.Point(250, 505)
        Me.btn_fuoriTolleranza.Name = "btn_fuoriTolleranza"
        Me.btn_fuoriTolleranza.Size = New System.Drawing.Size(150, 40)
        Me.btn_fuoriTolleranza.TabIndex = 238
        Me.btn_fuoriTolleranza.Text = "&Fuori tolleranza"
        Me.btn_fuoriTolleranza.UseVisualStyleBackColor = True
        '
        'lbl_listaStazioni
        '
        Me.lbl_listaStazioni.AutoSize = True
        Me.lbl_listaStazioni.Location = New System.Drawing.Point(2, 508)
        Me.lbl_listaStazioni.Name = "lbl_listaStazioni"
        Me.lbl_listaStazioni.Size = New System.Drawing.Size(95, 13)
        Me.lbl_listaStazioni.TabIndex = 239
        Me.lbl_listaStazioni.Text = "Seleziona stazione"
        '
        'cmb_stazioni
        '
        Me.cmb_stazioni.FormattingEnabled = True
        Me.cmb_stazioni.Location = New System.Drawing.Point(2, 524)
        Me.cmb_stazioni.Name = "cmb_stazioni"
        Me.cmb_stazioni.Size = New System.Drawing.Size(217, 21)
        Me.cmb_stazioni.TabIndex = 240
        '
        'PanelTesta
        '
        Me.PanelTesta.Controls.Add(Me.btn_NuovaStazione)
        Me.PanelTesta.Controls.Add(Me.btn_nuovaOsservazione)
        Me.PanelTesta.Location = New System.Drawing.Point(458, 36)
        Me.PanelTesta.Name = "PanelTesta"
        Me.PanelTesta.Size = New System.Drawing.Size(897, 40)
        Me.PanelTesta.TabIndex = 241
        '
        'btn_NuovaStazione
        '
        Me.btn_NuovaStazione.Image = CType(resources.GetObject("btn_NuovaStazione.Image"), System.Drawing.Image)
        Me.btn_NuovaStazione.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_NuovaStazione.Location = New System.Drawing.Point(20, 0)
        Me.btn_NuovaStazione.Name = "btn_NuovaStazione"
        Me.btn_NuovaStazione.Size = New System.Drawing.Size(150, 40)
        Me.btn_NuovaStazione.TabIndex = 279
        Me.btn_NuovaStazione.Text = "&NuovaStazione"
        Me.btn_NuovaStazione.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btn_NuovaStazione.UseVisualStyleBackColor = True
        '
        'btn_nuovaOsservazione
        '
        Me.btn_nuovaOsservazione.Image = CType(resources.GetObject("btn_nuovaOsservazione.Image"), System.Drawing.Image)
        Me.btn_nuovaOsservazione.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_nuovaOsservazione.Location = New System.Drawing.Point(185, 0)
        Me.btn_nuovaOsservazione.Name = "btn_nuovaOsservazione"
        Me.btn_nuovaOsservazione.Size = New System.Drawing.Size(150, 40)
        Me.btn_nuovaOsservazione.TabIndex = 277
        Me.btn_nuovaOsservazione.Text = "&Nuova osservazione"
        Me.btn_nuovaOsservazione.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btn_nuovaOsservazione.UseVisualStyleBackColor = True
        '
        'frm_leggeFileLibretto
        '
        Me.AcceptButton = Me.btnAvanti
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAnnulla
        Me.ClientSize = New System.Drawing.Size(897, 553)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelAdvanced)
        Me.Controls.Add(Me.lbl_istruz)
        Me.Controls.Add(Me.PanelTesta)
        Me.Controls.Add(Me.cmb_stazioni)
        Me.Controls.Add(Me.lbl_listaStazioni)
        Me.Controls.Add(Me.btn_fuoriTolleranza)
        Me.Controls.Add(Me.PanelMisureFuoriTolleranza)
        Me.Controls.Add(Me.PictureBoxUndo)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.DataGridViewPunti)
        Me.Controls.Add(Me.ListBoxLayer)
        Me.Controls.Add(Me.LabelMessaggio)
        Me.Controls.Add(Me.ListBoxCopia)
        Me.Controls.Add(Me.ListBoxRiserva)
        Me.Controls.Add(Me.btnUSB)
        Me.Controls.Add(Me.ListBoxStazioniDaMediare)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnAvanti)
        Me.Controls.Add(Me.LabelImporta)
        Me.Controls.Add(Me.btnSelFile)
        Me.Controls.Add(Me.txt_file)
        Me.Controls.Add(Me.DataGridViewMisure)
        Me.Controls.Add(Me.PanelStampa)
        Me.Controls.Add(Me.PanelParametri)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_leggeFileLibretto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Legge file libretto"
        CType(Me.DataGridViewMisure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelParametri.ResumeLayout(False)
        Me.PanelParametri.PerformLayout()
        Me.PanelFormato.ResumeLayout(False)
        Me.PanelFormato.PerformLayout()
        Me.PanelSimboli.ResumeLayout(False)
        Me.PanelSimboli.PerformLayout()
        Me.PanelRifrazione.ResumeLayout(False)
        Me.PanelRifrazione.PerformLayout()
        Me.PanelSfericità.ResumeLayout(False)
        Me.PanelSfericità.PerformLayout()
        Me.PanelAdvanced.ResumeLayout(False)
        Me.PanelStampa.ResumeLayout(False)
        Me.PanelStampa.PerformLayout()
        CType(Me.DataGridViewPunti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopMenuColonna.ResumeLayout(False)
        Me.PopMenuColonneRighe.ResumeLayout(False)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        CType(Me.PictureBoxUndo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMisureFuoriTolleranza.ResumeLayout(False)
        Me.PanelMisureFuoriTolleranza.PerformLayout()
        Me.PanelTesta.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
