Partial Class Frm_refDatum
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_refDatum))
        Me.lbl_istruz = New System.Windows.Forms.Label()
        Me.ComboBoxNomi = New System.Windows.Forms.ComboBox()
        Me.LabelGeoide = New System.Windows.Forms.Label()
        Me.ComboBoxGeoide = New System.Windows.Forms.ComboBox()
        Me.PanelModifica = New System.Windows.Forms.Panel()
        Me.PanelNuovo = New System.Windows.Forms.Panel()
        Me.txt_NuovoPaese = New System.Windows.Forms.TextBox()
        Me.lbl_nuovoDatum = New System.Windows.Forms.Label()
        Me.ButtonCrea = New System.Windows.Forms.Button()
        Me.txt_nuovoDatum = New System.Windows.Forms.TextBox()
        Me.LabelNuovoPaese = New System.Windows.Forms.Label()
        Me.lbl_NuovaProiezione = New System.Windows.Forms.Label()
        Me.txt_nuovaProiezione = New System.Windows.Forms.TextBox()
        Me.CheckBoxConsenteModifica = New System.Windows.Forms.CheckBox()
        Me.PanelCont = New System.Windows.Forms.Panel()
        Me.PanProp = New System.Windows.Forms.Panel()
        Me.TextBoxInfo = New System.Windows.Forms.TextBox()
        Me.txt_longMeridiano = New System.Windows.Forms.TextBox()
        Me.LabelLongMeridiano = New System.Windows.Forms.Label()
        Me.Txt_Schiacciamento = New System.Windows.Forms.TextBox()
        Me.lbl_Schiacciamento = New System.Windows.Forms.Label()
        Me.txt_AsseMaggiore = New System.Windows.Forms.TextBox()
        Me.lbl_ellissoide = New System.Windows.Forms.Label()
        Me.ComboBoxEllissoidi = New System.Windows.Forms.ComboBox()
        Me.txt_Ry = New System.Windows.Forms.TextBox()
        Me.lbl_datum = New System.Windows.Forms.Label()
        Me.txt_rectGrid = New System.Windows.Forms.TextBox()
        Me.txt_LatPnord = New System.Windows.Forms.TextBox()
        Me.txt_ModuloDeformazione = New System.Windows.Forms.TextBox()
        Me.txt_FalsoNord = New System.Windows.Forms.TextBox()
        Me.txt_lonOrigine = New System.Windows.Forms.TextBox()
        Me.ComboBoxTrasformazione = New System.Windows.Forms.ComboBox()
        Me.txt_Ty = New System.Windows.Forms.TextBox()
        Me.txt_Tx = New System.Windows.Forms.TextBox()
        Me.lbl_Ty = New System.Windows.Forms.Label()
        Me.lbl_Tx = New System.Windows.Forms.Label()
        Me.list_Meridiano = New System.Windows.Forms.ComboBox()
        Me.lbl_Meridiano = New System.Windows.Forms.Label()
        Me.lbl_RectGrid = New System.Windows.Forms.Label()
        Me.lbl_Tz = New System.Windows.Forms.Label()
        Me.lbl_FattoreScala = New System.Windows.Forms.Label()
        Me.txt_FattoreScala = New System.Windows.Forms.TextBox()
        Me.lbl_Azimuth = New System.Windows.Forms.Label()
        Me.lbl_AsseMaggiore = New System.Windows.Forms.Label()
        Me.lbl_LatPsud = New System.Windows.Forms.Label()
        Me.txt_Rz = New System.Windows.Forms.TextBox()
        Me.LabelTrasformazione = New System.Windows.Forms.Label()
        Me.lbl_Ry = New System.Windows.Forms.Label()
        Me.lbl_Rx = New System.Windows.Forms.Label()
        Me.lbl_FalsoNord = New System.Windows.Forms.Label()
        Me.lbl_Rz = New System.Windows.Forms.Label()
        Me.txt_Azimuth = New System.Windows.Forms.TextBox()
        Me.txt_LatPsud = New System.Windows.Forms.TextBox()
        Me.lbl_moduloDeformazione = New System.Windows.Forms.Label()
        Me.txt_Tz = New System.Windows.Forms.TextBox()
        Me.txt_FalsoEst = New System.Windows.Forms.TextBox()
        Me.lbl_LatOrigine = New System.Windows.Forms.Label()
        Me.lbl_FalsoEst = New System.Windows.Forms.Label()
        Me.txt_LatOrigine = New System.Windows.Forms.TextBox()
        Me.lbl_Ellipsoids = New System.Windows.Forms.Label()
        Me.lbl_LonOrigine = New System.Windows.Forms.Label()
        Me.lbl_LatPnord = New System.Windows.Forms.Label()
        Me.txt_Rx = New System.Windows.Forms.TextBox()
        Me.lbl_Proiezione = New System.Windows.Forms.Label()
        Me.ButtonVedi = New System.Windows.Forms.Button()
        Me.LabelProiezioniDatum = New System.Windows.Forms.Label()
        Me.LabelCountry = New System.Windows.Forms.Label()
        Me.ComboBoxCoumtry = New System.Windows.Forms.ComboBox()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.btnAvanti = New System.Windows.Forms.Button()
        Me.PanelGrigliati = New System.Windows.Forms.Panel()
        Me.PanelOrigine = New System.Windows.Forms.Panel()
        Me.RadioButtonETRF2000 = New System.Windows.Forms.RadioButton()
        Me.ETRF89 = New System.Windows.Forms.RadioButton()
        Me.PanelETRF = New System.Windows.Forms.Panel()
        Me.RadioButton2000_89 = New System.Windows.Forms.RadioButton()
        Me.RadioButton89_2000 = New System.Windows.Forms.RadioButton()
        Me.RadioButtonDaETRF = New System.Windows.Forms.RadioButton()
        Me.RadioButtonDaWGS84 = New System.Windows.Forms.RadioButton()
        Me.PanelWGS84 = New System.Windows.Forms.Panel()
        Me.RadioButtonGeografiche = New System.Windows.Forms.RadioButton()
        Me.ComboBoxProiezione = New System.Windows.Forms.ComboBox()
        Me.RadioButtonGeocentriche = New System.Windows.Forms.RadioButton()
        Me.RadioButtonCartesiane = New System.Windows.Forms.RadioButton()
        Me.LabelSelezione = New System.Windows.Forms.Label()
        Me.ListBoxMinMax = New System.Windows.Forms.ListBox()
        Me.listaGrigliati = New System.Windows.Forms.ListBox()
        Me.LabelGrigliati = New System.Windows.Forms.Label()
        Me.PanelCatasto = New System.Windows.Forms.Panel()
        Me.PictureBoxRipristina = New System.Windows.Forms.PictureBox()
        Me.PictureBoxCancella = New System.Windows.Forms.PictureBox()
        Me.GroupBoxContenitore = New System.Windows.Forms.GroupBox()
        Me.ButtonGrigliato = New System.Windows.Forms.Button()
        Me.ButtonConferma = New System.Windows.Forms.Button()
        Me.TextBoxNome = New System.Windows.Forms.TextBox()
        Me.LabelNome = New System.Windows.Forms.Label()
        Me.TextBoxNord = New System.Windows.Forms.TextBox()
        Me.TextBoxEst = New System.Windows.Forms.TextBox()
        Me.TextBoxLongitudineSecondi = New System.Windows.Forms.TextBox()
        Me.TextBoxLongitudinePrimi = New System.Windows.Forms.TextBox()
        Me.TextBoxLongitudineGradi = New System.Windows.Forms.TextBox()
        Me.TextBoxLatitudineSecondi = New System.Windows.Forms.TextBox()
        Me.TextBoxLatitudinePrimi = New System.Windows.Forms.TextBox()
        Me.TextBoxLatitudineGradi = New System.Windows.Forms.TextBox()
        Me.LabelNord = New System.Windows.Forms.Label()
        Me.LabelEst = New System.Windows.Forms.Label()
        Me.LabelLongitudine = New System.Windows.Forms.Label()
        Me.LabelLatitudine = New System.Windows.Forms.Label()
        Me.GroupBoxOrientamento = New System.Windows.Forms.GroupBox()
        Me.RadioButtonCastanea = New System.Windows.Forms.RadioButton()
        Me.RadioButtonGenova = New System.Windows.Forms.RadioButton()
        Me.ListBoxOrigini = New System.Windows.Forms.ListBox()
        Me.LabelOrigini = New System.Windows.Forms.Label()
        Me.PanelModifica.SuspendLayout()
        Me.PanelNuovo.SuspendLayout()
        Me.PanelCont.SuspendLayout()
        Me.PanProp.SuspendLayout()
        Me.PanelGrigliati.SuspendLayout()
        Me.PanelOrigine.SuspendLayout()
        Me.PanelETRF.SuspendLayout()
        Me.PanelWGS84.SuspendLayout()
        Me.PanelCatasto.SuspendLayout()
        CType(Me.PictureBoxRipristina, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxCancella, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxContenitore.SuspendLayout()
        Me.GroupBoxOrientamento.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_istruz
        '
        Me.lbl_istruz.AutoSize = True
        Me.lbl_istruz.BackColor = System.Drawing.Color.Transparent
        Me.lbl_istruz.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_istruz.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lbl_istruz.Location = New System.Drawing.Point(80, 17)
        Me.lbl_istruz.Name = "lbl_istruz"
        Me.lbl_istruz.Size = New System.Drawing.Size(244, 15)
        Me.lbl_istruz.TabIndex = 73
        Me.lbl_istruz.Text = "Seleziona Paese - Proizione - Datum"
        '
        'ComboBoxNomi
        '
        Me.ComboBoxNomi.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboBoxNomi.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxNomi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxNomi.FormattingEnabled = True
        Me.ComboBoxNomi.Location = New System.Drawing.Point(24, 207)
        Me.ComboBoxNomi.Name = "ComboBoxNomi"
        Me.ComboBoxNomi.Size = New System.Drawing.Size(482, 21)
        Me.ComboBoxNomi.TabIndex = 65
        '
        'LabelGeoide
        '
        Me.LabelGeoide.AutoSize = True
        Me.LabelGeoide.Location = New System.Drawing.Point(21, 243)
        Me.LabelGeoide.Name = "LabelGeoide"
        Me.LabelGeoide.Size = New System.Drawing.Size(99, 13)
        Me.LabelGeoide.TabIndex = 71
        Me.LabelGeoide.Text = "Selezionare Geoide"
        '
        'ComboBoxGeoide
        '
        Me.ComboBoxGeoide.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboBoxGeoide.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxGeoide.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGeoide.FormattingEnabled = True
        Me.ComboBoxGeoide.Location = New System.Drawing.Point(24, 259)
        Me.ComboBoxGeoide.Name = "ComboBoxGeoide"
        Me.ComboBoxGeoide.Size = New System.Drawing.Size(482, 21)
        Me.ComboBoxGeoide.TabIndex = 66
        '
        'PanelModifica
        '
        Me.PanelModifica.Controls.Add(Me.PanelNuovo)
        Me.PanelModifica.Controls.Add(Me.CheckBoxConsenteModifica)
        Me.PanelModifica.Location = New System.Drawing.Point(56, 217)
        Me.PanelModifica.Name = "PanelModifica"
        Me.PanelModifica.Size = New System.Drawing.Size(216, 353)
        Me.PanelModifica.TabIndex = 69
        '
        'PanelNuovo
        '
        Me.PanelNuovo.Controls.Add(Me.txt_NuovoPaese)
        Me.PanelNuovo.Controls.Add(Me.lbl_nuovoDatum)
        Me.PanelNuovo.Controls.Add(Me.ButtonCrea)
        Me.PanelNuovo.Controls.Add(Me.txt_nuovoDatum)
        Me.PanelNuovo.Controls.Add(Me.LabelNuovoPaese)
        Me.PanelNuovo.Controls.Add(Me.lbl_NuovaProiezione)
        Me.PanelNuovo.Controls.Add(Me.txt_nuovaProiezione)
        Me.PanelNuovo.Location = New System.Drawing.Point(4, 39)
        Me.PanelNuovo.Name = "PanelNuovo"
        Me.PanelNuovo.Size = New System.Drawing.Size(219, 208)
        Me.PanelNuovo.TabIndex = 64
        '
        'txt_NuovoPaese
        '
        Me.txt_NuovoPaese.Location = New System.Drawing.Point(3, 22)
        Me.txt_NuovoPaese.Name = "txt_NuovoPaese"
        Me.txt_NuovoPaese.Size = New System.Drawing.Size(209, 20)
        Me.txt_NuovoPaese.TabIndex = 58
        '
        'lbl_nuovoDatum
        '
        Me.lbl_nuovoDatum.AutoSize = True
        Me.lbl_nuovoDatum.Location = New System.Drawing.Point(3, 108)
        Me.lbl_nuovoDatum.Name = "lbl_nuovoDatum"
        Me.lbl_nuovoDatum.Size = New System.Drawing.Size(71, 13)
        Me.lbl_nuovoDatum.TabIndex = 63
        Me.lbl_nuovoDatum.Text = "Nuovo datum"
        '
        'ButtonCrea
        '
        Me.ButtonCrea.Image = CType(resources.GetObject("ButtonCrea.Image"), System.Drawing.Image)
        Me.ButtonCrea.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCrea.Location = New System.Drawing.Point(32, 158)
        Me.ButtonCrea.Name = "ButtonCrea"
        Me.ButtonCrea.Size = New System.Drawing.Size(150, 40)
        Me.ButtonCrea.TabIndex = 57
        Me.ButtonCrea.Text = "C&rea nuovo"
        Me.ButtonCrea.UseVisualStyleBackColor = True
        '
        'txt_nuovoDatum
        '
        Me.txt_nuovoDatum.Location = New System.Drawing.Point(6, 124)
        Me.txt_nuovoDatum.Name = "txt_nuovoDatum"
        Me.txt_nuovoDatum.Size = New System.Drawing.Size(206, 20)
        Me.txt_nuovoDatum.TabIndex = 62
        '
        'LabelNuovoPaese
        '
        Me.LabelNuovoPaese.AutoSize = True
        Me.LabelNuovoPaese.Location = New System.Drawing.Point(3, 6)
        Me.LabelNuovoPaese.Name = "LabelNuovoPaese"
        Me.LabelNuovoPaese.Size = New System.Drawing.Size(71, 13)
        Me.LabelNuovoPaese.TabIndex = 59
        Me.LabelNuovoPaese.Text = "Nuovo paese"
        '
        'lbl_NuovaProiezione
        '
        Me.lbl_NuovaProiezione.AutoSize = True
        Me.lbl_NuovaProiezione.Location = New System.Drawing.Point(3, 58)
        Me.lbl_NuovaProiezione.Name = "lbl_NuovaProiezione"
        Me.lbl_NuovaProiezione.Size = New System.Drawing.Size(90, 13)
        Me.lbl_NuovaProiezione.TabIndex = 61
        Me.lbl_NuovaProiezione.Text = "Nuova proiezione"
        '
        'txt_nuovaProiezione
        '
        Me.txt_nuovaProiezione.Location = New System.Drawing.Point(6, 74)
        Me.txt_nuovaProiezione.Name = "txt_nuovaProiezione"
        Me.txt_nuovaProiezione.Size = New System.Drawing.Size(206, 20)
        Me.txt_nuovaProiezione.TabIndex = 60
        '
        'CheckBoxConsenteModifica
        '
        Me.CheckBoxConsenteModifica.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxConsenteModifica.Location = New System.Drawing.Point(19, 3)
        Me.CheckBoxConsenteModifica.Name = "CheckBoxConsenteModifica"
        Me.CheckBoxConsenteModifica.Size = New System.Drawing.Size(193, 23)
        Me.CheckBoxConsenteModifica.TabIndex = 65
        Me.CheckBoxConsenteModifica.Text = "Consente Modifica"
        Me.CheckBoxConsenteModifica.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxConsenteModifica.UseVisualStyleBackColor = True
        '
        'PanelCont
        '
        Me.PanelCont.AutoScroll = True
        Me.PanelCont.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCont.Controls.Add(Me.PanProp)
        Me.PanelCont.Location = New System.Drawing.Point(607, 393)
        Me.PanelCont.Name = "PanelCont"
        Me.PanelCont.Size = New System.Drawing.Size(478, 353)
        Me.PanelCont.TabIndex = 67
        '
        'PanProp
        '
        Me.PanProp.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.PanProp.Controls.Add(Me.TextBoxInfo)
        Me.PanProp.Controls.Add(Me.txt_longMeridiano)
        Me.PanProp.Controls.Add(Me.LabelLongMeridiano)
        Me.PanProp.Controls.Add(Me.Txt_Schiacciamento)
        Me.PanProp.Controls.Add(Me.lbl_Schiacciamento)
        Me.PanProp.Controls.Add(Me.txt_AsseMaggiore)
        Me.PanProp.Controls.Add(Me.lbl_ellissoide)
        Me.PanProp.Controls.Add(Me.ComboBoxEllissoidi)
        Me.PanProp.Controls.Add(Me.txt_Ry)
        Me.PanProp.Controls.Add(Me.lbl_datum)
        Me.PanProp.Controls.Add(Me.txt_rectGrid)
        Me.PanProp.Controls.Add(Me.txt_LatPnord)
        Me.PanProp.Controls.Add(Me.txt_ModuloDeformazione)
        Me.PanProp.Controls.Add(Me.txt_FalsoNord)
        Me.PanProp.Controls.Add(Me.txt_lonOrigine)
        Me.PanProp.Controls.Add(Me.ComboBoxTrasformazione)
        Me.PanProp.Controls.Add(Me.txt_Ty)
        Me.PanProp.Controls.Add(Me.txt_Tx)
        Me.PanProp.Controls.Add(Me.lbl_Ty)
        Me.PanProp.Controls.Add(Me.lbl_Tx)
        Me.PanProp.Controls.Add(Me.list_Meridiano)
        Me.PanProp.Controls.Add(Me.lbl_Meridiano)
        Me.PanProp.Controls.Add(Me.lbl_RectGrid)
        Me.PanProp.Controls.Add(Me.lbl_Tz)
        Me.PanProp.Controls.Add(Me.lbl_FattoreScala)
        Me.PanProp.Controls.Add(Me.txt_FattoreScala)
        Me.PanProp.Controls.Add(Me.lbl_Azimuth)
        Me.PanProp.Controls.Add(Me.lbl_AsseMaggiore)
        Me.PanProp.Controls.Add(Me.lbl_LatPsud)
        Me.PanProp.Controls.Add(Me.txt_Rz)
        Me.PanProp.Controls.Add(Me.LabelTrasformazione)
        Me.PanProp.Controls.Add(Me.lbl_Ry)
        Me.PanProp.Controls.Add(Me.lbl_Rx)
        Me.PanProp.Controls.Add(Me.lbl_FalsoNord)
        Me.PanProp.Controls.Add(Me.lbl_Rz)
        Me.PanProp.Controls.Add(Me.txt_Azimuth)
        Me.PanProp.Controls.Add(Me.txt_LatPsud)
        Me.PanProp.Controls.Add(Me.lbl_moduloDeformazione)
        Me.PanProp.Controls.Add(Me.txt_Tz)
        Me.PanProp.Controls.Add(Me.txt_FalsoEst)
        Me.PanProp.Controls.Add(Me.lbl_LatOrigine)
        Me.PanProp.Controls.Add(Me.lbl_FalsoEst)
        Me.PanProp.Controls.Add(Me.txt_LatOrigine)
        Me.PanProp.Controls.Add(Me.lbl_Ellipsoids)
        Me.PanProp.Controls.Add(Me.lbl_LonOrigine)
        Me.PanProp.Controls.Add(Me.lbl_LatPnord)
        Me.PanProp.Controls.Add(Me.txt_Rx)
        Me.PanProp.Controls.Add(Me.lbl_Proiezione)
        Me.PanProp.Location = New System.Drawing.Point(3, 3)
        Me.PanProp.Name = "PanProp"
        Me.PanProp.Size = New System.Drawing.Size(456, 625)
        Me.PanProp.TabIndex = 49
        '
        'TextBoxInfo
        '
        Me.TextBoxInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxInfo.Location = New System.Drawing.Point(168, 5)
        Me.TextBoxInfo.Name = "TextBoxInfo"
        Me.TextBoxInfo.ReadOnly = True
        Me.TextBoxInfo.Size = New System.Drawing.Size(284, 20)
        Me.TextBoxInfo.TabIndex = 89
        '
        'txt_longMeridiano
        '
        Me.txt_longMeridiano.Location = New System.Drawing.Point(168, 305)
        Me.txt_longMeridiano.MaxLength = 5
        Me.txt_longMeridiano.Name = "txt_longMeridiano"
        Me.txt_longMeridiano.ReadOnly = True
        Me.txt_longMeridiano.Size = New System.Drawing.Size(284, 20)
        Me.txt_longMeridiano.TabIndex = 88
        '
        'LabelLongMeridiano
        '
        Me.LabelLongMeridiano.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabelLongMeridiano.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelLongMeridiano.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LabelLongMeridiano.Location = New System.Drawing.Point(3, 305)
        Me.LabelLongMeridiano.Name = "LabelLongMeridiano"
        Me.LabelLongMeridiano.Size = New System.Drawing.Size(160, 18)
        Me.LabelLongMeridiano.TabIndex = 87
        Me.LabelLongMeridiano.Text = "Longitudine Meridiano"
        Me.LabelLongMeridiano.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Txt_Schiacciamento
        '
        Me.Txt_Schiacciamento.Location = New System.Drawing.Point(168, 607)
        Me.Txt_Schiacciamento.Name = "Txt_Schiacciamento"
        Me.Txt_Schiacciamento.ReadOnly = True
        Me.Txt_Schiacciamento.Size = New System.Drawing.Size(284, 20)
        Me.Txt_Schiacciamento.TabIndex = 86
        '
        'lbl_Schiacciamento
        '
        Me.lbl_Schiacciamento.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Schiacciamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Schiacciamento.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Schiacciamento.Location = New System.Drawing.Point(3, 607)
        Me.lbl_Schiacciamento.Name = "lbl_Schiacciamento"
        Me.lbl_Schiacciamento.Size = New System.Drawing.Size(160, 18)
        Me.lbl_Schiacciamento.TabIndex = 85
        Me.lbl_Schiacciamento.Text = "Schiacciamento"
        Me.lbl_Schiacciamento.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_AsseMaggiore
        '
        Me.txt_AsseMaggiore.Location = New System.Drawing.Point(168, 582)
        Me.txt_AsseMaggiore.Name = "txt_AsseMaggiore"
        Me.txt_AsseMaggiore.ReadOnly = True
        Me.txt_AsseMaggiore.Size = New System.Drawing.Size(284, 20)
        Me.txt_AsseMaggiore.TabIndex = 84
        '
        'lbl_ellissoide
        '
        Me.lbl_ellissoide.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_ellissoide.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_ellissoide.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_ellissoide.Location = New System.Drawing.Point(3, 557)
        Me.lbl_ellissoide.Name = "lbl_ellissoide"
        Me.lbl_ellissoide.Size = New System.Drawing.Size(160, 18)
        Me.lbl_ellissoide.TabIndex = 82
        Me.lbl_ellissoide.Text = "Ellissoide"
        Me.lbl_ellissoide.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxEllissoidi
        '
        Me.ComboBoxEllissoidi.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.ComboBoxEllissoidi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxEllissoidi.FormattingEnabled = True
        Me.ComboBoxEllissoidi.Location = New System.Drawing.Point(168, 556)
        Me.ComboBoxEllissoidi.Name = "ComboBoxEllissoidi"
        Me.ComboBoxEllissoidi.Size = New System.Drawing.Size(284, 21)
        Me.ComboBoxEllissoidi.TabIndex = 80
        '
        'txt_Ry
        '
        Me.txt_Ry.Location = New System.Drawing.Point(168, 403)
        Me.txt_Ry.Name = "txt_Ry"
        Me.txt_Ry.Size = New System.Drawing.Size(284, 20)
        Me.txt_Ry.TabIndex = 79
        '
        'lbl_datum
        '
        Me.lbl_datum.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_datum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_datum.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_datum.Location = New System.Drawing.Point(3, 329)
        Me.lbl_datum.Name = "lbl_datum"
        Me.lbl_datum.Size = New System.Drawing.Size(160, 18)
        Me.lbl_datum.TabIndex = 78
        Me.lbl_datum.Text = "Elementi datum"
        Me.lbl_datum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_rectGrid
        '
        Me.txt_rectGrid.Location = New System.Drawing.Point(168, 253)
        Me.txt_rectGrid.MaxLength = 5
        Me.txt_rectGrid.Name = "txt_rectGrid"
        Me.txt_rectGrid.Size = New System.Drawing.Size(284, 20)
        Me.txt_rectGrid.TabIndex = 77
        '
        'txt_LatPnord
        '
        Me.txt_LatPnord.Location = New System.Drawing.Point(168, 203)
        Me.txt_LatPnord.MaxLength = 8
        Me.txt_LatPnord.Name = "txt_LatPnord"
        Me.txt_LatPnord.Size = New System.Drawing.Size(284, 20)
        Me.txt_LatPnord.TabIndex = 76
        '
        'txt_ModuloDeformazione
        '
        Me.txt_ModuloDeformazione.Location = New System.Drawing.Point(168, 153)
        Me.txt_ModuloDeformazione.MaxLength = 8
        Me.txt_ModuloDeformazione.Name = "txt_ModuloDeformazione"
        Me.txt_ModuloDeformazione.Size = New System.Drawing.Size(284, 20)
        Me.txt_ModuloDeformazione.TabIndex = 75
        '
        'txt_FalsoNord
        '
        Me.txt_FalsoNord.Location = New System.Drawing.Point(168, 128)
        Me.txt_FalsoNord.MaxLength = 8
        Me.txt_FalsoNord.Name = "txt_FalsoNord"
        Me.txt_FalsoNord.Size = New System.Drawing.Size(284, 20)
        Me.txt_FalsoNord.TabIndex = 74
        '
        'txt_lonOrigine
        '
        Me.txt_lonOrigine.Location = New System.Drawing.Point(169, 78)
        Me.txt_lonOrigine.Name = "txt_lonOrigine"
        Me.txt_lonOrigine.Size = New System.Drawing.Size(284, 20)
        Me.txt_lonOrigine.TabIndex = 73
        '
        'ComboBoxTrasformazione
        '
        Me.ComboBoxTrasformazione.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.ComboBoxTrasformazione.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxTrasformazione.FormattingEnabled = True
        Me.ComboBoxTrasformazione.Location = New System.Drawing.Point(168, 30)
        Me.ComboBoxTrasformazione.Name = "ComboBoxTrasformazione"
        Me.ComboBoxTrasformazione.Size = New System.Drawing.Size(284, 21)
        Me.ComboBoxTrasformazione.TabIndex = 72
        '
        'txt_Ty
        '
        Me.txt_Ty.Location = New System.Drawing.Point(168, 480)
        Me.txt_Ty.Name = "txt_Ty"
        Me.txt_Ty.Size = New System.Drawing.Size(284, 20)
        Me.txt_Ty.TabIndex = 67
        '
        'txt_Tx
        '
        Me.txt_Tx.Location = New System.Drawing.Point(168, 453)
        Me.txt_Tx.Name = "txt_Tx"
        Me.txt_Tx.Size = New System.Drawing.Size(284, 20)
        Me.txt_Tx.TabIndex = 66
        '
        'lbl_Ty
        '
        Me.lbl_Ty.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Ty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Ty.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Ty.Location = New System.Drawing.Point(3, 480)
        Me.lbl_Ty.Name = "lbl_Ty"
        Me.lbl_Ty.Size = New System.Drawing.Size(160, 18)
        Me.lbl_Ty.TabIndex = 65
        Me.lbl_Ty.Text = "Ty (m)"
        Me.lbl_Ty.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Tx
        '
        Me.lbl_Tx.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Tx.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Tx.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Tx.Location = New System.Drawing.Point(3, 455)
        Me.lbl_Tx.Name = "lbl_Tx"
        Me.lbl_Tx.Size = New System.Drawing.Size(160, 18)
        Me.lbl_Tx.TabIndex = 64
        Me.lbl_Tx.Text = "Tx (m)"
        Me.lbl_Tx.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'list_Meridiano
        '
        Me.list_Meridiano.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.list_Meridiano.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.list_Meridiano.FormattingEnabled = True
        Me.list_Meridiano.Location = New System.Drawing.Point(168, 279)
        Me.list_Meridiano.Name = "list_Meridiano"
        Me.list_Meridiano.Size = New System.Drawing.Size(284, 21)
        Me.list_Meridiano.TabIndex = 63
        '
        'lbl_Meridiano
        '
        Me.lbl_Meridiano.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Meridiano.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Meridiano.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Meridiano.Location = New System.Drawing.Point(3, 280)
        Me.lbl_Meridiano.Name = "lbl_Meridiano"
        Me.lbl_Meridiano.Size = New System.Drawing.Size(160, 18)
        Me.lbl_Meridiano.TabIndex = 62
        Me.lbl_Meridiano.Text = "Meridiano"
        Me.lbl_Meridiano.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_RectGrid
        '
        Me.lbl_RectGrid.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_RectGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_RectGrid.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_RectGrid.Location = New System.Drawing.Point(3, 255)
        Me.lbl_RectGrid.Name = "lbl_RectGrid"
        Me.lbl_RectGrid.Size = New System.Drawing.Size(160, 18)
        Me.lbl_RectGrid.TabIndex = 60
        Me.lbl_RectGrid.Text = "Angolo Rettifica Griglia"
        Me.lbl_RectGrid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Tz
        '
        Me.lbl_Tz.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Tz.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Tz.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Tz.Location = New System.Drawing.Point(3, 505)
        Me.lbl_Tz.Name = "lbl_Tz"
        Me.lbl_Tz.Size = New System.Drawing.Size(160, 18)
        Me.lbl_Tz.TabIndex = 55
        Me.lbl_Tz.Text = "Tz (m)"
        Me.lbl_Tz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_FattoreScala
        '
        Me.lbl_FattoreScala.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_FattoreScala.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_FattoreScala.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_FattoreScala.Location = New System.Drawing.Point(3, 354)
        Me.lbl_FattoreScala.Name = "lbl_FattoreScala"
        Me.lbl_FattoreScala.Size = New System.Drawing.Size(160, 18)
        Me.lbl_FattoreScala.TabIndex = 53
        Me.lbl_FattoreScala.Text = "Fattore scala (ppm)"
        Me.lbl_FattoreScala.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_FattoreScala
        '
        Me.txt_FattoreScala.Location = New System.Drawing.Point(168, 353)
        Me.txt_FattoreScala.Name = "txt_FattoreScala"
        Me.txt_FattoreScala.Size = New System.Drawing.Size(284, 20)
        Me.txt_FattoreScala.TabIndex = 52
        '
        'lbl_Azimuth
        '
        Me.lbl_Azimuth.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Azimuth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Azimuth.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Azimuth.Location = New System.Drawing.Point(3, 230)
        Me.lbl_Azimuth.Name = "lbl_Azimuth"
        Me.lbl_Azimuth.Size = New System.Drawing.Size(160, 18)
        Me.lbl_Azimuth.TabIndex = 51
        Me.lbl_Azimuth.Text = "Azimut"
        Me.lbl_Azimuth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_AsseMaggiore
        '
        Me.lbl_AsseMaggiore.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_AsseMaggiore.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_AsseMaggiore.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_AsseMaggiore.Location = New System.Drawing.Point(0, 582)
        Me.lbl_AsseMaggiore.Name = "lbl_AsseMaggiore"
        Me.lbl_AsseMaggiore.Size = New System.Drawing.Size(160, 18)
        Me.lbl_AsseMaggiore.TabIndex = 50
        Me.lbl_AsseMaggiore.Text = "Asse Maggiore (m))"
        Me.lbl_AsseMaggiore.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_LatPsud
        '
        Me.lbl_LatPsud.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_LatPsud.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_LatPsud.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_LatPsud.Location = New System.Drawing.Point(3, 180)
        Me.lbl_LatPsud.Name = "lbl_LatPsud"
        Me.lbl_LatPsud.Size = New System.Drawing.Size(160, 18)
        Me.lbl_LatPsud.TabIndex = 49
        Me.lbl_LatPsud.Text = "Latitudine Parallelo Sud"
        Me.lbl_LatPsud.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_Rz
        '
        Me.txt_Rz.Location = New System.Drawing.Point(168, 427)
        Me.txt_Rz.Name = "txt_Rz"
        Me.txt_Rz.Size = New System.Drawing.Size(284, 20)
        Me.txt_Rz.TabIndex = 48
        '
        'LabelTrasformazione
        '
        Me.LabelTrasformazione.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabelTrasformazione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelTrasformazione.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LabelTrasformazione.Location = New System.Drawing.Point(3, 30)
        Me.LabelTrasformazione.Name = "LabelTrasformazione"
        Me.LabelTrasformazione.Size = New System.Drawing.Size(160, 18)
        Me.LabelTrasformazione.TabIndex = 9
        Me.LabelTrasformazione.Text = "Trasformazione"
        Me.LabelTrasformazione.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Ry
        '
        Me.lbl_Ry.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Ry.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Ry.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Ry.Location = New System.Drawing.Point(3, 404)
        Me.lbl_Ry.Name = "lbl_Ry"
        Me.lbl_Ry.Size = New System.Drawing.Size(160, 18)
        Me.lbl_Ry.TabIndex = 46
        Me.lbl_Ry.Text = "Ry ("")"
        Me.lbl_Ry.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Rx
        '
        Me.lbl_Rx.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Rx.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Rx.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Rx.Location = New System.Drawing.Point(3, 379)
        Me.lbl_Rx.Name = "lbl_Rx"
        Me.lbl_Rx.Size = New System.Drawing.Size(160, 18)
        Me.lbl_Rx.TabIndex = 45
        Me.lbl_Rx.Text = "Rx ("")"
        Me.lbl_Rx.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_FalsoNord
        '
        Me.lbl_FalsoNord.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_FalsoNord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_FalsoNord.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_FalsoNord.Location = New System.Drawing.Point(3, 130)
        Me.lbl_FalsoNord.Name = "lbl_FalsoNord"
        Me.lbl_FalsoNord.Size = New System.Drawing.Size(160, 18)
        Me.lbl_FalsoNord.TabIndex = 12
        Me.lbl_FalsoNord.Text = "Falso Nord"
        Me.lbl_FalsoNord.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Rz
        '
        Me.lbl_Rz.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Rz.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Rz.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Rz.Location = New System.Drawing.Point(3, 429)
        Me.lbl_Rz.Name = "lbl_Rz"
        Me.lbl_Rz.Size = New System.Drawing.Size(160, 18)
        Me.lbl_Rz.TabIndex = 44
        Me.lbl_Rz.Text = "Rz ("")"
        Me.lbl_Rz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_Azimuth
        '
        Me.txt_Azimuth.Location = New System.Drawing.Point(168, 228)
        Me.txt_Azimuth.MaxLength = 5
        Me.txt_Azimuth.Name = "txt_Azimuth"
        Me.txt_Azimuth.Size = New System.Drawing.Size(284, 20)
        Me.txt_Azimuth.TabIndex = 43
        '
        'txt_LatPsud
        '
        Me.txt_LatPsud.Location = New System.Drawing.Point(168, 178)
        Me.txt_LatPsud.MaxLength = 8
        Me.txt_LatPsud.Name = "txt_LatPsud"
        Me.txt_LatPsud.Size = New System.Drawing.Size(284, 20)
        Me.txt_LatPsud.TabIndex = 42
        '
        'lbl_moduloDeformazione
        '
        Me.lbl_moduloDeformazione.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_moduloDeformazione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_moduloDeformazione.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_moduloDeformazione.Location = New System.Drawing.Point(3, 155)
        Me.lbl_moduloDeformazione.Name = "lbl_moduloDeformazione"
        Me.lbl_moduloDeformazione.Size = New System.Drawing.Size(160, 18)
        Me.lbl_moduloDeformazione.TabIndex = 15
        Me.lbl_moduloDeformazione.Text = "Modulo deformazione"
        Me.lbl_moduloDeformazione.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_Tz
        '
        Me.txt_Tz.Location = New System.Drawing.Point(168, 505)
        Me.txt_Tz.Name = "txt_Tz"
        Me.txt_Tz.Size = New System.Drawing.Size(284, 20)
        Me.txt_Tz.TabIndex = 40
        '
        'txt_FalsoEst
        '
        Me.txt_FalsoEst.Location = New System.Drawing.Point(168, 103)
        Me.txt_FalsoEst.MaxLength = 8
        Me.txt_FalsoEst.Name = "txt_FalsoEst"
        Me.txt_FalsoEst.Size = New System.Drawing.Size(284, 20)
        Me.txt_FalsoEst.TabIndex = 36
        '
        'lbl_LatOrigine
        '
        Me.lbl_LatOrigine.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_LatOrigine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_LatOrigine.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_LatOrigine.Location = New System.Drawing.Point(3, 55)
        Me.lbl_LatOrigine.Name = "lbl_LatOrigine"
        Me.lbl_LatOrigine.Size = New System.Drawing.Size(160, 18)
        Me.lbl_LatOrigine.TabIndex = 23
        Me.lbl_LatOrigine.Text = "Latitudine origine"
        Me.lbl_LatOrigine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_FalsoEst
        '
        Me.lbl_FalsoEst.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_FalsoEst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_FalsoEst.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_FalsoEst.Location = New System.Drawing.Point(3, 105)
        Me.lbl_FalsoEst.Name = "lbl_FalsoEst"
        Me.lbl_FalsoEst.Size = New System.Drawing.Size(160, 18)
        Me.lbl_FalsoEst.TabIndex = 35
        Me.lbl_FalsoEst.Text = "Falso Est"
        Me.lbl_FalsoEst.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_LatOrigine
        '
        Me.txt_LatOrigine.Location = New System.Drawing.Point(169, 54)
        Me.txt_LatOrigine.Name = "txt_LatOrigine"
        Me.txt_LatOrigine.Size = New System.Drawing.Size(284, 20)
        Me.txt_LatOrigine.TabIndex = 24
        '
        'lbl_Ellipsoids
        '
        Me.lbl_Ellipsoids.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Ellipsoids.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Ellipsoids.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Ellipsoids.Location = New System.Drawing.Point(3, 530)
        Me.lbl_Ellipsoids.Name = "lbl_Ellipsoids"
        Me.lbl_Ellipsoids.Size = New System.Drawing.Size(160, 18)
        Me.lbl_Ellipsoids.TabIndex = 25
        Me.lbl_Ellipsoids.Text = "Ellissoidi"
        Me.lbl_Ellipsoids.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_LonOrigine
        '
        Me.lbl_LonOrigine.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_LonOrigine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_LonOrigine.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_LonOrigine.Location = New System.Drawing.Point(3, 80)
        Me.lbl_LonOrigine.Name = "lbl_LonOrigine"
        Me.lbl_LonOrigine.Size = New System.Drawing.Size(160, 18)
        Me.lbl_LonOrigine.TabIndex = 32
        Me.lbl_LonOrigine.Text = "Longitudine origine"
        Me.lbl_LonOrigine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_LatPnord
        '
        Me.lbl_LatPnord.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_LatPnord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_LatPnord.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_LatPnord.Location = New System.Drawing.Point(3, 205)
        Me.lbl_LatPnord.Name = "lbl_LatPnord"
        Me.lbl_LatPnord.Size = New System.Drawing.Size(160, 18)
        Me.lbl_LatPnord.TabIndex = 27
        Me.lbl_LatPnord.Text = "Latitudine Parallelo Nord"
        Me.lbl_LatPnord.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_Rx
        '
        Me.txt_Rx.Location = New System.Drawing.Point(168, 378)
        Me.txt_Rx.Name = "txt_Rx"
        Me.txt_Rx.Size = New System.Drawing.Size(284, 20)
        Me.txt_Rx.TabIndex = 31
        '
        'lbl_Proiezione
        '
        Me.lbl_Proiezione.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Proiezione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Proiezione.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Proiezione.Location = New System.Drawing.Point(3, 5)
        Me.lbl_Proiezione.Name = "lbl_Proiezione"
        Me.lbl_Proiezione.Size = New System.Drawing.Size(160, 18)
        Me.lbl_Proiezione.TabIndex = 30
        Me.lbl_Proiezione.Text = "Elementi proiezione"
        Me.lbl_Proiezione.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonVedi
        '
        Me.ButtonVedi.Image = CType(resources.GetObject("ButtonVedi.Image"), System.Drawing.Image)
        Me.ButtonVedi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonVedi.Location = New System.Drawing.Point(544, 335)
        Me.ButtonVedi.Name = "ButtonVedi"
        Me.ButtonVedi.Size = New System.Drawing.Size(150, 40)
        Me.ButtonVedi.TabIndex = 68
        Me.ButtonVedi.Text = "M&ostra parametri"
        Me.ButtonVedi.UseVisualStyleBackColor = True
        '
        'LabelProiezioniDatum
        '
        Me.LabelProiezioniDatum.AutoSize = True
        Me.LabelProiezioniDatum.Location = New System.Drawing.Point(25, 191)
        Me.LabelProiezioniDatum.Name = "LabelProiezioniDatum"
        Me.LabelProiezioniDatum.Size = New System.Drawing.Size(145, 13)
        Me.LabelProiezioniDatum.TabIndex = 66
        Me.LabelProiezioniDatum.Text = "Seleziona Proiezione - Datum"
        '
        'LabelCountry
        '
        Me.LabelCountry.AutoSize = True
        Me.LabelCountry.Location = New System.Drawing.Point(25, 139)
        Me.LabelCountry.Name = "LabelCountry"
        Me.LabelCountry.Size = New System.Drawing.Size(95, 13)
        Me.LabelCountry.TabIndex = 65
        Me.LabelCountry.Text = "Selezionare Paese"
        '
        'ComboBoxCoumtry
        '
        Me.ComboBoxCoumtry.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboBoxCoumtry.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBoxCoumtry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCoumtry.FormattingEnabled = True
        Me.ComboBoxCoumtry.Location = New System.Drawing.Point(24, 155)
        Me.ComboBoxCoumtry.MaxDropDownItems = 16
        Me.ComboBoxCoumtry.Name = "ComboBoxCoumtry"
        Me.ComboBoxCoumtry.Size = New System.Drawing.Size(482, 21)
        Me.ComboBoxCoumtry.TabIndex = 64
        '
        'btnAnnulla
        '
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(544, 433)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(150, 40)
        Me.btnAnnulla.TabIndex = 63
        Me.btnAnnulla.Text = "A&nnulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'btnAvanti
        '
        Me.btnAvanti.Image = CType(resources.GetObject("btnAvanti.Image"), System.Drawing.Image)
        Me.btnAvanti.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAvanti.Location = New System.Drawing.Point(356, 432)
        Me.btnAvanti.Name = "btnAvanti"
        Me.btnAvanti.Size = New System.Drawing.Size(150, 40)
        Me.btnAvanti.TabIndex = 62
        Me.btnAvanti.Text = "&Procede"
        Me.btnAvanti.UseVisualStyleBackColor = True
        '
        'PanelGrigliati
        '
        Me.PanelGrigliati.Controls.Add(Me.PanelOrigine)
        Me.PanelGrigliati.Controls.Add(Me.PanelETRF)
        Me.PanelGrigliati.Controls.Add(Me.RadioButtonDaETRF)
        Me.PanelGrigliati.Controls.Add(Me.RadioButtonDaWGS84)
        Me.PanelGrigliati.Controls.Add(Me.PanelWGS84)
        Me.PanelGrigliati.Controls.Add(Me.LabelSelezione)
        Me.PanelGrigliati.Controls.Add(Me.PanelModifica)
        Me.PanelGrigliati.Controls.Add(Me.ListBoxMinMax)
        Me.PanelGrigliati.Controls.Add(Me.listaGrigliati)
        Me.PanelGrigliati.Controls.Add(Me.LabelGrigliati)
        Me.PanelGrigliati.Location = New System.Drawing.Point(492, 18)
        Me.PanelGrigliati.Name = "PanelGrigliati"
        Me.PanelGrigliati.Size = New System.Drawing.Size(670, 311)
        Me.PanelGrigliati.TabIndex = 74
        '
        'PanelOrigine
        '
        Me.PanelOrigine.Controls.Add(Me.RadioButtonETRF2000)
        Me.PanelOrigine.Controls.Add(Me.ETRF89)
        Me.PanelOrigine.Location = New System.Drawing.Point(490, 152)
        Me.PanelOrigine.Name = "PanelOrigine"
        Me.PanelOrigine.Size = New System.Drawing.Size(164, 31)
        Me.PanelOrigine.TabIndex = 114
        '
        'RadioButtonETRF2000
        '
        Me.RadioButtonETRF2000.AutoSize = True
        Me.RadioButtonETRF2000.Location = New System.Drawing.Point(82, 7)
        Me.RadioButtonETRF2000.Name = "RadioButtonETRF2000"
        Me.RadioButtonETRF2000.Size = New System.Drawing.Size(77, 17)
        Me.RadioButtonETRF2000.TabIndex = 2
        Me.RadioButtonETRF2000.TabStop = True
        Me.RadioButtonETRF2000.Text = "ETRF2000"
        Me.RadioButtonETRF2000.UseVisualStyleBackColor = True
        '
        'ETRF89
        '
        Me.ETRF89.AutoSize = True
        Me.ETRF89.Location = New System.Drawing.Point(11, 7)
        Me.ETRF89.Name = "ETRF89"
        Me.ETRF89.Size = New System.Drawing.Size(65, 17)
        Me.ETRF89.TabIndex = 1
        Me.ETRF89.TabStop = True
        Me.ETRF89.Text = "ETRF89"
        Me.ETRF89.UseVisualStyleBackColor = True
        '
        'PanelETRF
        '
        Me.PanelETRF.Controls.Add(Me.RadioButton2000_89)
        Me.PanelETRF.Controls.Add(Me.RadioButton89_2000)
        Me.PanelETRF.Location = New System.Drawing.Point(315, 272)
        Me.PanelETRF.Name = "PanelETRF"
        Me.PanelETRF.Size = New System.Drawing.Size(338, 31)
        Me.PanelETRF.TabIndex = 113
        '
        'RadioButton2000_89
        '
        Me.RadioButton2000_89.AutoSize = True
        Me.RadioButton2000_89.Location = New System.Drawing.Point(175, 7)
        Me.RadioButton2000_89.Name = "RadioButton2000_89"
        Me.RadioButton2000_89.Size = New System.Drawing.Size(129, 17)
        Me.RadioButton2000_89.TabIndex = 2
        Me.RadioButton2000_89.TabStop = True
        Me.RadioButton2000_89.Text = "ETRF2000=>ERTF89"
        Me.RadioButton2000_89.UseVisualStyleBackColor = True
        '
        'RadioButton89_2000
        '
        Me.RadioButton89_2000.AutoSize = True
        Me.RadioButton89_2000.Location = New System.Drawing.Point(11, 7)
        Me.RadioButton89_2000.Name = "RadioButton89_2000"
        Me.RadioButton89_2000.Size = New System.Drawing.Size(129, 17)
        Me.RadioButton89_2000.TabIndex = 1
        Me.RadioButton89_2000.TabStop = True
        Me.RadioButton89_2000.Text = "ETRF89=>ERTF2000"
        Me.RadioButton89_2000.UseVisualStyleBackColor = True
        '
        'RadioButtonDaETRF
        '
        Me.RadioButtonDaETRF.AutoSize = True
        Me.RadioButtonDaETRF.Location = New System.Drawing.Point(326, 249)
        Me.RadioButtonDaETRF.Name = "RadioButtonDaETRF"
        Me.RadioButtonDaETRF.Size = New System.Drawing.Size(143, 17)
        Me.RadioButtonDaETRF.TabIndex = 112
        Me.RadioButtonDaETRF.TabStop = True
        Me.RadioButtonDaETRF.Text = "Trasformazione da ETRF"
        Me.RadioButtonDaETRF.UseVisualStyleBackColor = True
        '
        'RadioButtonDaWGS84
        '
        Me.RadioButtonDaWGS84.AutoSize = True
        Me.RadioButtonDaWGS84.Location = New System.Drawing.Point(326, 159)
        Me.RadioButtonDaWGS84.Name = "RadioButtonDaWGS84"
        Me.RadioButtonDaWGS84.Size = New System.Drawing.Size(153, 17)
        Me.RadioButtonDaWGS84.TabIndex = 111
        Me.RadioButtonDaWGS84.TabStop = True
        Me.RadioButtonDaWGS84.Text = "Trasformazione da WGS84"
        Me.RadioButtonDaWGS84.UseVisualStyleBackColor = True
        '
        'PanelWGS84
        '
        Me.PanelWGS84.Controls.Add(Me.RadioButtonGeografiche)
        Me.PanelWGS84.Controls.Add(Me.ComboBoxProiezione)
        Me.PanelWGS84.Controls.Add(Me.RadioButtonGeocentriche)
        Me.PanelWGS84.Controls.Add(Me.RadioButtonCartesiane)
        Me.PanelWGS84.Location = New System.Drawing.Point(315, 187)
        Me.PanelWGS84.Name = "PanelWGS84"
        Me.PanelWGS84.Size = New System.Drawing.Size(338, 52)
        Me.PanelWGS84.TabIndex = 110
        '
        'RadioButtonGeografiche
        '
        Me.RadioButtonGeografiche.AutoSize = True
        Me.RadioButtonGeografiche.Location = New System.Drawing.Point(232, 30)
        Me.RadioButtonGeografiche.Name = "RadioButtonGeografiche"
        Me.RadioButtonGeografiche.Size = New System.Drawing.Size(83, 17)
        Me.RadioButtonGeografiche.TabIndex = 3
        Me.RadioButtonGeografiche.TabStop = True
        Me.RadioButtonGeografiche.Text = "Geografiche"
        Me.RadioButtonGeografiche.UseVisualStyleBackColor = True
        '
        'ComboBoxProiezione
        '
        Me.ComboBoxProiezione.FormattingEnabled = True
        Me.ComboBoxProiezione.Location = New System.Drawing.Point(8, 3)
        Me.ComboBoxProiezione.Name = "ComboBoxProiezione"
        Me.ComboBoxProiezione.Size = New System.Drawing.Size(321, 21)
        Me.ComboBoxProiezione.TabIndex = 3
        '
        'RadioButtonGeocentriche
        '
        Me.RadioButtonGeocentriche.AutoSize = True
        Me.RadioButtonGeocentriche.Location = New System.Drawing.Point(117, 30)
        Me.RadioButtonGeocentriche.Name = "RadioButtonGeocentriche"
        Me.RadioButtonGeocentriche.Size = New System.Drawing.Size(89, 17)
        Me.RadioButtonGeocentriche.TabIndex = 2
        Me.RadioButtonGeocentriche.TabStop = True
        Me.RadioButtonGeocentriche.Text = "Geocentriche"
        Me.RadioButtonGeocentriche.UseVisualStyleBackColor = True
        '
        'RadioButtonCartesiane
        '
        Me.RadioButtonCartesiane.AutoSize = True
        Me.RadioButtonCartesiane.Location = New System.Drawing.Point(11, 30)
        Me.RadioButtonCartesiane.Name = "RadioButtonCartesiane"
        Me.RadioButtonCartesiane.Size = New System.Drawing.Size(75, 17)
        Me.RadioButtonCartesiane.TabIndex = 1
        Me.RadioButtonCartesiane.TabStop = True
        Me.RadioButtonCartesiane.Text = "Cartesiane"
        Me.RadioButtonCartesiane.UseVisualStyleBackColor = True
        '
        'LabelSelezione
        '
        Me.LabelSelezione.Location = New System.Drawing.Point(312, 9)
        Me.LabelSelezione.Name = "LabelSelezione"
        Me.LabelSelezione.Size = New System.Drawing.Size(202, 17)
        Me.LabelSelezione.TabIndex = 108
        Me.LabelSelezione.Text = "Grigliato selezionato"
        '
        'ListBoxMinMax
        '
        Me.ListBoxMinMax.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxMinMax.FormattingEnabled = True
        Me.ListBoxMinMax.HorizontalScrollbar = True
        Me.ListBoxMinMax.ItemHeight = 14
        Me.ListBoxMinMax.Location = New System.Drawing.Point(315, 30)
        Me.ListBoxMinMax.Name = "ListBoxMinMax"
        Me.ListBoxMinMax.Size = New System.Drawing.Size(338, 116)
        Me.ListBoxMinMax.TabIndex = 107
        '
        'listaGrigliati
        '
        Me.listaGrigliati.FormattingEnabled = True
        Me.listaGrigliati.Location = New System.Drawing.Point(8, 30)
        Me.listaGrigliati.Name = "listaGrigliati"
        Me.listaGrigliati.Size = New System.Drawing.Size(301, 277)
        Me.listaGrigliati.TabIndex = 8
        '
        'LabelGrigliati
        '
        Me.LabelGrigliati.AutoSize = True
        Me.LabelGrigliati.Location = New System.Drawing.Point(6, 11)
        Me.LabelGrigliati.Name = "LabelGrigliati"
        Me.LabelGrigliati.Size = New System.Drawing.Size(64, 13)
        Me.LabelGrigliati.TabIndex = 7
        Me.LabelGrigliati.Text = "Lista grigliati"
        '
        'PanelCatasto
        '
        Me.PanelCatasto.Controls.Add(Me.PictureBoxRipristina)
        Me.PanelCatasto.Controls.Add(Me.PictureBoxCancella)
        Me.PanelCatasto.Controls.Add(Me.GroupBoxContenitore)
        Me.PanelCatasto.Controls.Add(Me.ListBoxOrigini)
        Me.PanelCatasto.Controls.Add(Me.LabelOrigini)
        Me.PanelCatasto.Location = New System.Drawing.Point(666, 377)
        Me.PanelCatasto.Name = "PanelCatasto"
        Me.PanelCatasto.Size = New System.Drawing.Size(670, 311)
        Me.PanelCatasto.TabIndex = 75
        '
        'PictureBoxRipristina
        '
        Me.PictureBoxRipristina.Image = CType(resources.GetObject("PictureBoxRipristina.Image"), System.Drawing.Image)
        Me.PictureBoxRipristina.Location = New System.Drawing.Point(394, 276)
        Me.PictureBoxRipristina.Name = "PictureBoxRipristina"
        Me.PictureBoxRipristina.Size = New System.Drawing.Size(24, 24)
        Me.PictureBoxRipristina.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxRipristina.TabIndex = 77
        Me.PictureBoxRipristina.TabStop = False
        '
        'PictureBoxCancella
        '
        Me.PictureBoxCancella.Image = CType(resources.GetObject("PictureBoxCancella.Image"), System.Drawing.Image)
        Me.PictureBoxCancella.Location = New System.Drawing.Point(424, 276)
        Me.PictureBoxCancella.Name = "PictureBoxCancella"
        Me.PictureBoxCancella.Size = New System.Drawing.Size(24, 24)
        Me.PictureBoxCancella.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxCancella.TabIndex = 76
        Me.PictureBoxCancella.TabStop = False
        '
        'GroupBoxContenitore
        '
        Me.GroupBoxContenitore.Controls.Add(Me.ButtonGrigliato)
        Me.GroupBoxContenitore.Controls.Add(Me.ButtonConferma)
        Me.GroupBoxContenitore.Controls.Add(Me.TextBoxNome)
        Me.GroupBoxContenitore.Controls.Add(Me.LabelNome)
        Me.GroupBoxContenitore.Controls.Add(Me.TextBoxNord)
        Me.GroupBoxContenitore.Controls.Add(Me.TextBoxEst)
        Me.GroupBoxContenitore.Controls.Add(Me.TextBoxLongitudineSecondi)
        Me.GroupBoxContenitore.Controls.Add(Me.TextBoxLongitudinePrimi)
        Me.GroupBoxContenitore.Controls.Add(Me.TextBoxLongitudineGradi)
        Me.GroupBoxContenitore.Controls.Add(Me.TextBoxLatitudineSecondi)
        Me.GroupBoxContenitore.Controls.Add(Me.TextBoxLatitudinePrimi)
        Me.GroupBoxContenitore.Controls.Add(Me.TextBoxLatitudineGradi)
        Me.GroupBoxContenitore.Controls.Add(Me.LabelNord)
        Me.GroupBoxContenitore.Controls.Add(Me.LabelEst)
        Me.GroupBoxContenitore.Controls.Add(Me.LabelLongitudine)
        Me.GroupBoxContenitore.Controls.Add(Me.LabelLatitudine)
        Me.GroupBoxContenitore.Controls.Add(Me.GroupBoxOrientamento)
        Me.GroupBoxContenitore.Location = New System.Drawing.Point(9, 9)
        Me.GroupBoxContenitore.Name = "GroupBoxContenitore"
        Me.GroupBoxContenitore.Size = New System.Drawing.Size(367, 288)
        Me.GroupBoxContenitore.TabIndex = 24
        Me.GroupBoxContenitore.TabStop = False
        '
        'ButtonGrigliato
        '
        Me.ButtonGrigliato.Location = New System.Drawing.Point(27, 236)
        Me.ButtonGrigliato.Name = "ButtonGrigliato"
        Me.ButtonGrigliato.Size = New System.Drawing.Size(150, 40)
        Me.ButtonGrigliato.TabIndex = 22
        Me.ButtonGrigliato.Text = "&Grigliato"
        '
        'ButtonConferma
        '
        Me.ButtonConferma.Location = New System.Drawing.Point(211, 236)
        Me.ButtonConferma.Name = "ButtonConferma"
        Me.ButtonConferma.Size = New System.Drawing.Size(150, 40)
        Me.ButtonConferma.TabIndex = 21
        Me.ButtonConferma.Text = "&Conferma nuovi valori"
        '
        'TextBoxNome
        '
        Me.TextBoxNome.Location = New System.Drawing.Point(144, 97)
        Me.TextBoxNome.Name = "TextBoxNome"
        Me.TextBoxNome.Size = New System.Drawing.Size(217, 20)
        Me.TextBoxNome.TabIndex = 1
        '
        'LabelNome
        '
        Me.LabelNome.Location = New System.Drawing.Point(24, 97)
        Me.LabelNome.Name = "LabelNome"
        Me.LabelNome.Size = New System.Drawing.Size(112, 16)
        Me.LabelNome.TabIndex = 16
        Me.LabelNome.Text = "Nome"
        Me.LabelNome.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxNord
        '
        Me.TextBoxNord.Location = New System.Drawing.Point(144, 193)
        Me.TextBoxNord.Name = "TextBoxNord"
        Me.TextBoxNord.Size = New System.Drawing.Size(217, 20)
        Me.TextBoxNord.TabIndex = 9
        '
        'TextBoxEst
        '
        Me.TextBoxEst.Location = New System.Drawing.Point(144, 169)
        Me.TextBoxEst.Name = "TextBoxEst"
        Me.TextBoxEst.Size = New System.Drawing.Size(217, 20)
        Me.TextBoxEst.TabIndex = 8
        '
        'TextBoxLongitudineSecondi
        '
        Me.TextBoxLongitudineSecondi.Location = New System.Drawing.Point(224, 145)
        Me.TextBoxLongitudineSecondi.Name = "TextBoxLongitudineSecondi"
        Me.TextBoxLongitudineSecondi.Size = New System.Drawing.Size(137, 20)
        Me.TextBoxLongitudineSecondi.TabIndex = 7
        '
        'TextBoxLongitudinePrimi
        '
        Me.TextBoxLongitudinePrimi.Location = New System.Drawing.Point(184, 145)
        Me.TextBoxLongitudinePrimi.Name = "TextBoxLongitudinePrimi"
        Me.TextBoxLongitudinePrimi.Size = New System.Drawing.Size(32, 20)
        Me.TextBoxLongitudinePrimi.TabIndex = 6
        '
        'TextBoxLongitudineGradi
        '
        Me.TextBoxLongitudineGradi.Location = New System.Drawing.Point(144, 145)
        Me.TextBoxLongitudineGradi.Name = "TextBoxLongitudineGradi"
        Me.TextBoxLongitudineGradi.Size = New System.Drawing.Size(32, 20)
        Me.TextBoxLongitudineGradi.TabIndex = 5
        '
        'TextBoxLatitudineSecondi
        '
        Me.TextBoxLatitudineSecondi.Location = New System.Drawing.Point(224, 121)
        Me.TextBoxLatitudineSecondi.Name = "TextBoxLatitudineSecondi"
        Me.TextBoxLatitudineSecondi.Size = New System.Drawing.Size(137, 20)
        Me.TextBoxLatitudineSecondi.TabIndex = 4
        '
        'TextBoxLatitudinePrimi
        '
        Me.TextBoxLatitudinePrimi.Location = New System.Drawing.Point(184, 121)
        Me.TextBoxLatitudinePrimi.Name = "TextBoxLatitudinePrimi"
        Me.TextBoxLatitudinePrimi.Size = New System.Drawing.Size(32, 20)
        Me.TextBoxLatitudinePrimi.TabIndex = 3
        '
        'TextBoxLatitudineGradi
        '
        Me.TextBoxLatitudineGradi.Location = New System.Drawing.Point(144, 121)
        Me.TextBoxLatitudineGradi.Name = "TextBoxLatitudineGradi"
        Me.TextBoxLatitudineGradi.Size = New System.Drawing.Size(32, 20)
        Me.TextBoxLatitudineGradi.TabIndex = 2
        '
        'LabelNord
        '
        Me.LabelNord.Location = New System.Drawing.Point(8, 193)
        Me.LabelNord.Name = "LabelNord"
        Me.LabelNord.Size = New System.Drawing.Size(128, 16)
        Me.LabelNord.TabIndex = 20
        Me.LabelNord.Text = "Falsa origine NORD (m)"
        Me.LabelNord.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelEst
        '
        Me.LabelEst.Location = New System.Drawing.Point(16, 169)
        Me.LabelEst.Name = "LabelEst"
        Me.LabelEst.Size = New System.Drawing.Size(120, 16)
        Me.LabelEst.TabIndex = 19
        Me.LabelEst.Text = "Falsa origine EST (m)"
        Me.LabelEst.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelLongitudine
        '
        Me.LabelLongitudine.Location = New System.Drawing.Point(16, 145)
        Me.LabelLongitudine.Name = "LabelLongitudine"
        Me.LabelLongitudine.Size = New System.Drawing.Size(120, 16)
        Me.LabelLongitudine.TabIndex = 18
        Me.LabelLongitudine.Text = "Longitudine origine (°)"
        Me.LabelLongitudine.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelLatitudine
        '
        Me.LabelLatitudine.Location = New System.Drawing.Point(16, 121)
        Me.LabelLatitudine.Name = "LabelLatitudine"
        Me.LabelLatitudine.Size = New System.Drawing.Size(120, 16)
        Me.LabelLatitudine.TabIndex = 17
        Me.LabelLatitudine.Text = "Latitudine origine (°)"
        Me.LabelLatitudine.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBoxOrientamento
        '
        Me.GroupBoxOrientamento.Controls.Add(Me.RadioButtonCastanea)
        Me.GroupBoxOrientamento.Controls.Add(Me.RadioButtonGenova)
        Me.GroupBoxOrientamento.Location = New System.Drawing.Point(8, 23)
        Me.GroupBoxOrientamento.Name = "GroupBoxOrientamento"
        Me.GroupBoxOrientamento.Size = New System.Drawing.Size(337, 65)
        Me.GroupBoxOrientamento.TabIndex = 10
        Me.GroupBoxOrientamento.TabStop = False
        Me.GroupBoxOrientamento.Text = "Orientamento ellissoide di Bessel"
        '
        'RadioButtonCastanea
        '
        Me.RadioButtonCastanea.Location = New System.Drawing.Point(163, 24)
        Me.RadioButtonCastanea.Name = "RadioButtonCastanea"
        Me.RadioButtonCastanea.Size = New System.Drawing.Size(168, 16)
        Me.RadioButtonCastanea.TabIndex = 12
        Me.RadioButtonCastanea.Text = "Castanea delle Furie"
        '
        'RadioButtonGenova
        '
        Me.RadioButtonGenova.Location = New System.Drawing.Point(8, 24)
        Me.RadioButtonGenova.Name = "RadioButtonGenova"
        Me.RadioButtonGenova.Size = New System.Drawing.Size(168, 16)
        Me.RadioButtonGenova.TabIndex = 11
        Me.RadioButtonGenova.Text = "Genova"
        '
        'ListBoxOrigini
        '
        Me.ListBoxOrigini.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxOrigini.ItemHeight = 14
        Me.ListBoxOrigini.Location = New System.Drawing.Point(394, 25)
        Me.ListBoxOrigini.Name = "ListBoxOrigini"
        Me.ListBoxOrigini.Size = New System.Drawing.Size(260, 242)
        Me.ListBoxOrigini.Sorted = True
        Me.ListBoxOrigini.TabIndex = 26
        '
        'LabelOrigini
        '
        Me.LabelOrigini.Location = New System.Drawing.Point(417, 9)
        Me.LabelOrigini.Name = "LabelOrigini"
        Me.LabelOrigini.Size = New System.Drawing.Size(176, 16)
        Me.LabelOrigini.TabIndex = 25
        Me.LabelOrigini.Text = "Lista origini"
        '
        'Frm_refDatum
        '
        Me.AcceptButton = Me.btnAvanti
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAnnulla
        Me.ClientSize = New System.Drawing.Size(708, 491)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelCatasto)
        Me.Controls.Add(Me.PanelGrigliati)
        Me.Controls.Add(Me.lbl_istruz)
        Me.Controls.Add(Me.ComboBoxNomi)
        Me.Controls.Add(Me.LabelGeoide)
        Me.Controls.Add(Me.ComboBoxGeoide)
        Me.Controls.Add(Me.PanelCont)
        Me.Controls.Add(Me.ButtonVedi)
        Me.Controls.Add(Me.LabelProiezioniDatum)
        Me.Controls.Add(Me.LabelCountry)
        Me.Controls.Add(Me.ComboBoxCoumtry)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnAvanti)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_refDatum"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema riferimento Datum"
        Me.PanelModifica.ResumeLayout(False)
        Me.PanelNuovo.ResumeLayout(False)
        Me.PanelNuovo.PerformLayout()
        Me.PanelCont.ResumeLayout(False)
        Me.PanProp.ResumeLayout(False)
        Me.PanProp.PerformLayout()
        Me.PanelGrigliati.ResumeLayout(False)
        Me.PanelGrigliati.PerformLayout()
        Me.PanelOrigine.ResumeLayout(False)
        Me.PanelOrigine.PerformLayout()
        Me.PanelETRF.ResumeLayout(False)
        Me.PanelETRF.PerformLayout()
        Me.PanelWGS84.ResumeLayout(False)
        Me.PanelWGS84.PerformLayout()
        Me.PanelCatasto.ResumeLayout(False)
        CType(Me.PictureBoxRipristina, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxCancella, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxContenitore.ResumeLayout(False)
        Me.GroupBoxContenitore.PerformLayout()
        Me.GroupBoxOrientamento.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
