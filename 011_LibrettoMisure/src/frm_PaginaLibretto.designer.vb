Partial Class frm_PaginaLibretto
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PaginaLibretto))
        Me.lbl_istruz = New System.Windows.Forms.Label()
        Me.PanelMisure = New System.Windows.Forms.Panel()
        Me.PanelStazione = New System.Windows.Forms.Panel()
        Me.pct_infoStazione = New System.Windows.Forms.PictureBox()
        Me.PictureBoxCancellaStazione = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RadioButtonNoteStazione = New System.Windows.Forms.RadioButton()
        Me.RadioButtonCalcolateStazione = New System.Windows.Forms.RadioButton()
        Me.RadioButtonProvvisorieStazione = New System.Windows.Forms.RadioButton()
        Me.txt_quotaStazione = New System.Windows.Forms.TextBox()
        Me.lbl_quotaStazione = New System.Windows.Forms.Label()
        Me.txt_nordStazione = New System.Windows.Forms.TextBox()
        Me.lbl_nordStazione = New System.Windows.Forms.Label()
        Me.txt_estStazione = New System.Windows.Forms.TextBox()
        Me.lbl_estStazione = New System.Windows.Forms.Label()
        Me.txt_infostazione = New System.Windows.Forms.TextBox()
        Me.lbl_infoStazione = New System.Windows.Forms.Label()
        Me.txt_Hstrumentale = New System.Windows.Forms.TextBox()
        Me.lbl_Hstrumentale = New System.Windows.Forms.Label()
        Me.txt_nomestazione = New System.Windows.Forms.TextBox()
        Me.lbl_nomestazione = New System.Windows.Forms.Label()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.btnAvanti = New System.Windows.Forms.Button()
        Me.PanelPunto = New System.Windows.Forms.Panel()
        Me.pct_infoPunto = New System.Windows.Forms.PictureBox()
        Me.PictureBoxCancellaPunto = New System.Windows.Forms.PictureBox()
        Me.txt_date = New System.Windows.Forms.TextBox()
        Me.lbl_date = New System.Windows.Forms.Label()
        Me.txt_quota = New System.Windows.Forms.TextBox()
        Me.PictureBoxParametriLibretto = New System.Windows.Forms.PictureBox()
        Me.PictureBoxRipristina = New System.Windows.Forms.PictureBox()
        Me.txt_Dislivello_1 = New System.Windows.Forms.TextBox()
        Me.txt_strato = New System.Windows.Forms.TextBox()
        Me.lbl_strato = New System.Windows.Forms.Label()
        Me.PanelPuntoCoordinate = New System.Windows.Forms.Panel()
        Me.RadioButtonNote = New System.Windows.Forms.RadioButton()
        Me.RadioButtonCalcolate = New System.Windows.Forms.RadioButton()
        Me.RadioButtonProvvisorie = New System.Windows.Forms.RadioButton()
        Me.lbl_quota = New System.Windows.Forms.Label()
        Me.txt_nord = New System.Windows.Forms.TextBox()
        Me.lbl_nord = New System.Windows.Forms.Label()
        Me.txt_est = New System.Windows.Forms.TextBox()
        Me.lbl_est = New System.Windows.Forms.Label()
        Me.txt_eccentricitàT = New System.Windows.Forms.TextBox()
        Me.lbl_eccentricitàT = New System.Windows.Forms.Label()
        Me.txt_pressione = New System.Windows.Forms.TextBox()
        Me.lbl_pressione = New System.Windows.Forms.Label()
        Me.txt_eccentricitàO = New System.Windows.Forms.TextBox()
        Me.lbl_eccentricitòO = New System.Windows.Forms.Label()
        Me.txt_temperatura = New System.Windows.Forms.TextBox()
        Me.lbl_temperatura = New System.Windows.Forms.Label()
        Me.txt_costanteprisma = New System.Windows.Forms.TextBox()
        Me.lbl_costanteprisma = New System.Windows.Forms.Label()
        Me.txt_DTcalcolo = New System.Windows.Forms.TextBox()
        Me.txt_DTcorretta = New System.Windows.Forms.TextBox()
        Me.txt_DTResiduo = New System.Windows.Forms.TextBox()
        Me.txt_DTmedia = New System.Windows.Forms.TextBox()
        Me.txt_DTrovescia = New System.Windows.Forms.TextBox()
        Me.txt_DTdiritta = New System.Windows.Forms.TextBox()
        Me.txt_LVcalcolo = New System.Windows.Forms.TextBox()
        Me.txt_LVcorretta = New System.Windows.Forms.TextBox()
        Me.txt_LVresiduo = New System.Windows.Forms.TextBox()
        Me.txt_LVmedia = New System.Windows.Forms.TextBox()
        Me.txt_LVrovescia = New System.Windows.Forms.TextBox()
        Me.txt_LVdiritta = New System.Windows.Forms.TextBox()
        Me.lbl_Distanze = New System.Windows.Forms.Label()
        Me.lbl_LetturVerticale = New System.Windows.Forms.Label()
        Me.lbl_Dislivello1 = New System.Windows.Forms.Label()
        Me.txt_Dislivello = New System.Windows.Forms.TextBox()
        Me.lbl_Dislivello = New System.Windows.Forms.Label()
        Me.txt_DTorizzontale = New System.Windows.Forms.TextBox()
        Me.lbl_DTorizzpntale = New System.Windows.Forms.Label()
        Me.txt_LOcalcolo = New System.Windows.Forms.TextBox()
        Me.lbl_Calcolo = New System.Windows.Forms.Label()
        Me.txt_LOcorretta = New System.Windows.Forms.TextBox()
        Me.lbl_Corretta = New System.Windows.Forms.Label()
        Me.txt_LOresiduo = New System.Windows.Forms.TextBox()
        Me.lbl_Residuo = New System.Windows.Forms.Label()
        Me.txt_LOmedia = New System.Windows.Forms.TextBox()
        Me.lbl_Media = New System.Windows.Forms.Label()
        Me.txt_LOrovescia = New System.Windows.Forms.TextBox()
        Me.lbl_Rovescia = New System.Windows.Forms.Label()
        Me.txt_LOdiritta = New System.Windows.Forms.TextBox()
        Me.lbl_Diritta = New System.Windows.Forms.Label()
        Me.lbl_LetturaOrizzontale = New System.Windows.Forms.Label()
        Me.txt_InfoPunto = New System.Windows.Forms.TextBox()
        Me.lbl_Info = New System.Windows.Forms.Label()
        Me.txt_Hpalina = New System.Windows.Forms.TextBox()
        Me.lbl_Hprisma = New System.Windows.Forms.Label()
        Me.txt_NomePunto = New System.Windows.Forms.TextBox()
        Me.lbl_NomePunto = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelMisure.SuspendLayout()
        Me.PanelStazione.SuspendLayout()
        CType(Me.pct_infoStazione, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxCancellaStazione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.PanelPunto.SuspendLayout()
        CType(Me.pct_infoPunto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxCancellaPunto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxParametriLibretto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxRipristina, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPuntoCoordinate.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_istruz
        '
        Me.lbl_istruz.AutoSize = True
        Me.lbl_istruz.BackColor = System.Drawing.Color.Transparent
        Me.lbl_istruz.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_istruz.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lbl_istruz.Location = New System.Drawing.Point(81, 9)
        Me.lbl_istruz.Name = "lbl_istruz"
        Me.lbl_istruz.Size = New System.Drawing.Size(92, 15)
        Me.lbl_istruz.TabIndex = 217
        Me.lbl_istruz.Text = "Pagina punto"
        '
        'PanelMisure
        '
        Me.PanelMisure.Controls.Add(Me.PanelStazione)
        Me.PanelMisure.Controls.Add(Me.btnAnnulla)
        Me.PanelMisure.Controls.Add(Me.btnAvanti)
        Me.PanelMisure.Location = New System.Drawing.Point(12, 37)
        Me.PanelMisure.Name = "PanelMisure"
        Me.PanelMisure.Size = New System.Drawing.Size(901, 515)
        Me.PanelMisure.TabIndex = 231
        '
        'PanelStazione
        '
        Me.PanelStazione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelStazione.Controls.Add(Me.pct_infoStazione)
        Me.PanelStazione.Controls.Add(Me.PictureBoxCancellaStazione)
        Me.PanelStazione.Controls.Add(Me.Panel1)
        Me.PanelStazione.Controls.Add(Me.txt_quotaStazione)
        Me.PanelStazione.Controls.Add(Me.lbl_quotaStazione)
        Me.PanelStazione.Controls.Add(Me.txt_nordStazione)
        Me.PanelStazione.Controls.Add(Me.lbl_nordStazione)
        Me.PanelStazione.Controls.Add(Me.txt_estStazione)
        Me.PanelStazione.Controls.Add(Me.lbl_estStazione)
        Me.PanelStazione.Controls.Add(Me.txt_infostazione)
        Me.PanelStazione.Controls.Add(Me.lbl_infoStazione)
        Me.PanelStazione.Controls.Add(Me.txt_Hstrumentale)
        Me.PanelStazione.Controls.Add(Me.lbl_Hstrumentale)
        Me.PanelStazione.Controls.Add(Me.txt_nomestazione)
        Me.PanelStazione.Controls.Add(Me.lbl_nomestazione)
        Me.PanelStazione.Location = New System.Drawing.Point(0, 0)
        Me.PanelStazione.Name = "PanelStazione"
        Me.PanelStazione.Size = New System.Drawing.Size(892, 97)
        Me.PanelStazione.TabIndex = 311
        '
        'pct_infoStazione
        '
        Me.pct_infoStazione.Image = CType(resources.GetObject("pct_infoStazione.Image"), System.Drawing.Image)
        Me.pct_infoStazione.Location = New System.Drawing.Point(279, 61)
        Me.pct_infoStazione.Name = "pct_infoStazione"
        Me.pct_infoStazione.Size = New System.Drawing.Size(30, 30)
        Me.pct_infoStazione.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pct_infoStazione.TabIndex = 320
        Me.pct_infoStazione.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pct_infoStazione, "Parametri lavoro")
        '
        'PictureBoxCancellaStazione
        '
        Me.PictureBoxCancellaStazione.Image = CType(resources.GetObject("PictureBoxCancellaStazione.Image"), System.Drawing.Image)
        Me.PictureBoxCancellaStazione.Location = New System.Drawing.Point(854, 61)
        Me.PictureBoxCancellaStazione.Name = "PictureBoxCancellaStazione"
        Me.PictureBoxCancellaStazione.Size = New System.Drawing.Size(28, 28)
        Me.PictureBoxCancellaStazione.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxCancellaStazione.TabIndex = 319
        Me.PictureBoxCancellaStazione.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBoxCancellaStazione, "Cancella stazione")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RadioButtonNoteStazione)
        Me.Panel1.Controls.Add(Me.RadioButtonCalcolateStazione)
        Me.Panel1.Controls.Add(Me.RadioButtonProvvisorieStazione)
        Me.Panel1.Location = New System.Drawing.Point(612, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(270, 30)
        Me.Panel1.TabIndex = 317
        '
        'RadioButtonNoteStazione
        '
        Me.RadioButtonNoteStazione.AutoSize = True
        Me.RadioButtonNoteStazione.Location = New System.Drawing.Point(206, 7)
        Me.RadioButtonNoteStazione.Name = "RadioButtonNoteStazione"
        Me.RadioButtonNoteStazione.Size = New System.Drawing.Size(48, 17)
        Me.RadioButtonNoteStazione.TabIndex = 5
        Me.RadioButtonNoteStazione.TabStop = True
        Me.RadioButtonNoteStazione.Text = "Note"
        Me.RadioButtonNoteStazione.UseVisualStyleBackColor = True
        '
        'RadioButtonCalcolateStazione
        '
        Me.RadioButtonCalcolateStazione.AutoSize = True
        Me.RadioButtonCalcolateStazione.Location = New System.Drawing.Point(115, 7)
        Me.RadioButtonCalcolateStazione.Name = "RadioButtonCalcolateStazione"
        Me.RadioButtonCalcolateStazione.Size = New System.Drawing.Size(69, 17)
        Me.RadioButtonCalcolateStazione.TabIndex = 4
        Me.RadioButtonCalcolateStazione.TabStop = True
        Me.RadioButtonCalcolateStazione.Text = "Calcolate"
        Me.RadioButtonCalcolateStazione.UseVisualStyleBackColor = True
        '
        'RadioButtonProvvisorieStazione
        '
        Me.RadioButtonProvvisorieStazione.AutoSize = True
        Me.RadioButtonProvvisorieStazione.Location = New System.Drawing.Point(16, 6)
        Me.RadioButtonProvvisorieStazione.Name = "RadioButtonProvvisorieStazione"
        Me.RadioButtonProvvisorieStazione.Size = New System.Drawing.Size(77, 17)
        Me.RadioButtonProvvisorieStazione.TabIndex = 3
        Me.RadioButtonProvvisorieStazione.TabStop = True
        Me.RadioButtonProvvisorieStazione.Text = "Provvisorie"
        Me.RadioButtonProvvisorieStazione.UseVisualStyleBackColor = True
        '
        'txt_quotaStazione
        '
        Me.txt_quotaStazione.Location = New System.Drawing.Point(424, 62)
        Me.txt_quotaStazione.Name = "txt_quotaStazione"
        Me.txt_quotaStazione.Size = New System.Drawing.Size(160, 20)
        Me.txt_quotaStazione.TabIndex = 38
        '
        'lbl_quotaStazione
        '
        Me.lbl_quotaStazione.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_quotaStazione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_quotaStazione.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_quotaStazione.Location = New System.Drawing.Point(312, 62)
        Me.lbl_quotaStazione.Name = "lbl_quotaStazione"
        Me.lbl_quotaStazione.Size = New System.Drawing.Size(110, 18)
        Me.lbl_quotaStazione.TabIndex = 315
        Me.lbl_quotaStazione.Text = "Quota"
        Me.lbl_quotaStazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_nordStazione
        '
        Me.txt_nordStazione.Location = New System.Drawing.Point(424, 36)
        Me.txt_nordStazione.Name = "txt_nordStazione"
        Me.txt_nordStazione.Size = New System.Drawing.Size(160, 20)
        Me.txt_nordStazione.TabIndex = 37
        '
        'lbl_nordStazione
        '
        Me.lbl_nordStazione.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_nordStazione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_nordStazione.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_nordStazione.Location = New System.Drawing.Point(312, 38)
        Me.lbl_nordStazione.Name = "lbl_nordStazione"
        Me.lbl_nordStazione.Size = New System.Drawing.Size(110, 18)
        Me.lbl_nordStazione.TabIndex = 313
        Me.lbl_nordStazione.Text = "Nord"
        Me.lbl_nordStazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_estStazione
        '
        Me.txt_estStazione.Location = New System.Drawing.Point(424, 10)
        Me.txt_estStazione.Name = "txt_estStazione"
        Me.txt_estStazione.Size = New System.Drawing.Size(160, 20)
        Me.txt_estStazione.TabIndex = 36
        '
        'lbl_estStazione
        '
        Me.lbl_estStazione.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_estStazione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_estStazione.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_estStazione.Location = New System.Drawing.Point(312, 12)
        Me.lbl_estStazione.Name = "lbl_estStazione"
        Me.lbl_estStazione.Size = New System.Drawing.Size(110, 18)
        Me.lbl_estStazione.TabIndex = 311
        Me.lbl_estStazione.Text = "Est"
        Me.lbl_estStazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_infostazione
        '
        Me.txt_infostazione.Location = New System.Drawing.Point(118, 64)
        Me.txt_infostazione.Name = "txt_infostazione"
        Me.txt_infostazione.Size = New System.Drawing.Size(160, 20)
        Me.txt_infostazione.TabIndex = 35
        '
        'lbl_infoStazione
        '
        Me.lbl_infoStazione.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_infoStazione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_infoStazione.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_infoStazione.Location = New System.Drawing.Point(5, 64)
        Me.lbl_infoStazione.Name = "lbl_infoStazione"
        Me.lbl_infoStazione.Size = New System.Drawing.Size(110, 18)
        Me.lbl_infoStazione.TabIndex = 262
        Me.lbl_infoStazione.Text = "Informazione"
        Me.lbl_infoStazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Hstrumentale
        '
        Me.txt_Hstrumentale.Location = New System.Drawing.Point(118, 38)
        Me.txt_Hstrumentale.Name = "txt_Hstrumentale"
        Me.txt_Hstrumentale.Size = New System.Drawing.Size(160, 20)
        Me.txt_Hstrumentale.TabIndex = 34
        '
        'lbl_Hstrumentale
        '
        Me.lbl_Hstrumentale.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Hstrumentale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Hstrumentale.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Hstrumentale.Location = New System.Drawing.Point(5, 38)
        Me.lbl_Hstrumentale.Name = "lbl_Hstrumentale"
        Me.lbl_Hstrumentale.Size = New System.Drawing.Size(110, 18)
        Me.lbl_Hstrumentale.TabIndex = 260
        Me.lbl_Hstrumentale.Text = "H strumentale"
        Me.lbl_Hstrumentale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_nomestazione
        '
        Me.txt_nomestazione.Location = New System.Drawing.Point(118, 12)
        Me.txt_nomestazione.Name = "txt_nomestazione"
        Me.txt_nomestazione.Size = New System.Drawing.Size(160, 20)
        Me.txt_nomestazione.TabIndex = 33
        '
        'lbl_nomestazione
        '
        Me.lbl_nomestazione.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_nomestazione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_nomestazione.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_nomestazione.Location = New System.Drawing.Point(5, 12)
        Me.lbl_nomestazione.Name = "lbl_nomestazione"
        Me.lbl_nomestazione.Size = New System.Drawing.Size(110, 18)
        Me.lbl_nomestazione.TabIndex = 258
        Me.lbl_nomestazione.Text = "Nome stazione"
        Me.lbl_nomestazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnAnnulla
        '
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(744, 461)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(150, 40)
        Me.btnAnnulla.TabIndex = 216
        Me.btnAnnulla.Text = "A&nnulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'btnAvanti
        '
        Me.btnAvanti.Image = CType(resources.GetObject("btnAvanti.Image"), System.Drawing.Image)
        Me.btnAvanti.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAvanti.Location = New System.Drawing.Point(567, 461)
        Me.btnAvanti.Name = "btnAvanti"
        Me.btnAvanti.Size = New System.Drawing.Size(150, 40)
        Me.btnAvanti.TabIndex = 215
        Me.btnAvanti.Text = "&Modifica"
        Me.btnAvanti.UseVisualStyleBackColor = True
        '
        'PanelPunto
        '
        Me.PanelPunto.Controls.Add(Me.pct_infoPunto)
        Me.PanelPunto.Controls.Add(Me.PictureBoxCancellaPunto)
        Me.PanelPunto.Controls.Add(Me.txt_date)
        Me.PanelPunto.Controls.Add(Me.lbl_date)
        Me.PanelPunto.Controls.Add(Me.txt_quota)
        Me.PanelPunto.Controls.Add(Me.PictureBoxParametriLibretto)
        Me.PanelPunto.Controls.Add(Me.PictureBoxRipristina)
        Me.PanelPunto.Controls.Add(Me.txt_Dislivello_1)
        Me.PanelPunto.Controls.Add(Me.txt_strato)
        Me.PanelPunto.Controls.Add(Me.lbl_strato)
        Me.PanelPunto.Controls.Add(Me.PanelPuntoCoordinate)
        Me.PanelPunto.Controls.Add(Me.lbl_quota)
        Me.PanelPunto.Controls.Add(Me.txt_nord)
        Me.PanelPunto.Controls.Add(Me.lbl_nord)
        Me.PanelPunto.Controls.Add(Me.txt_est)
        Me.PanelPunto.Controls.Add(Me.lbl_est)
        Me.PanelPunto.Controls.Add(Me.txt_eccentricitàT)
        Me.PanelPunto.Controls.Add(Me.lbl_eccentricitàT)
        Me.PanelPunto.Controls.Add(Me.txt_pressione)
        Me.PanelPunto.Controls.Add(Me.lbl_pressione)
        Me.PanelPunto.Controls.Add(Me.txt_eccentricitàO)
        Me.PanelPunto.Controls.Add(Me.lbl_eccentricitòO)
        Me.PanelPunto.Controls.Add(Me.txt_temperatura)
        Me.PanelPunto.Controls.Add(Me.lbl_temperatura)
        Me.PanelPunto.Controls.Add(Me.txt_costanteprisma)
        Me.PanelPunto.Controls.Add(Me.lbl_costanteprisma)
        Me.PanelPunto.Controls.Add(Me.txt_DTcalcolo)
        Me.PanelPunto.Controls.Add(Me.txt_DTcorretta)
        Me.PanelPunto.Controls.Add(Me.txt_DTResiduo)
        Me.PanelPunto.Controls.Add(Me.txt_DTmedia)
        Me.PanelPunto.Controls.Add(Me.txt_DTrovescia)
        Me.PanelPunto.Controls.Add(Me.txt_DTdiritta)
        Me.PanelPunto.Controls.Add(Me.txt_LVcalcolo)
        Me.PanelPunto.Controls.Add(Me.txt_LVcorretta)
        Me.PanelPunto.Controls.Add(Me.txt_LVresiduo)
        Me.PanelPunto.Controls.Add(Me.txt_LVmedia)
        Me.PanelPunto.Controls.Add(Me.txt_LVrovescia)
        Me.PanelPunto.Controls.Add(Me.txt_LVdiritta)
        Me.PanelPunto.Controls.Add(Me.lbl_Distanze)
        Me.PanelPunto.Controls.Add(Me.lbl_LetturVerticale)
        Me.PanelPunto.Controls.Add(Me.lbl_Dislivello1)
        Me.PanelPunto.Controls.Add(Me.txt_Dislivello)
        Me.PanelPunto.Controls.Add(Me.lbl_Dislivello)
        Me.PanelPunto.Controls.Add(Me.txt_DTorizzontale)
        Me.PanelPunto.Controls.Add(Me.lbl_DTorizzpntale)
        Me.PanelPunto.Controls.Add(Me.txt_LOcalcolo)
        Me.PanelPunto.Controls.Add(Me.lbl_Calcolo)
        Me.PanelPunto.Controls.Add(Me.txt_LOcorretta)
        Me.PanelPunto.Controls.Add(Me.lbl_Corretta)
        Me.PanelPunto.Controls.Add(Me.txt_LOresiduo)
        Me.PanelPunto.Controls.Add(Me.lbl_Residuo)
        Me.PanelPunto.Controls.Add(Me.txt_LOmedia)
        Me.PanelPunto.Controls.Add(Me.lbl_Media)
        Me.PanelPunto.Controls.Add(Me.txt_LOrovescia)
        Me.PanelPunto.Controls.Add(Me.lbl_Rovescia)
        Me.PanelPunto.Controls.Add(Me.txt_LOdiritta)
        Me.PanelPunto.Controls.Add(Me.lbl_Diritta)
        Me.PanelPunto.Controls.Add(Me.lbl_LetturaOrizzontale)
        Me.PanelPunto.Controls.Add(Me.txt_InfoPunto)
        Me.PanelPunto.Controls.Add(Me.lbl_Info)
        Me.PanelPunto.Controls.Add(Me.txt_Hpalina)
        Me.PanelPunto.Controls.Add(Me.lbl_Hprisma)
        Me.PanelPunto.Controls.Add(Me.txt_NomePunto)
        Me.PanelPunto.Controls.Add(Me.lbl_NomePunto)
        Me.PanelPunto.Location = New System.Drawing.Point(12, 136)
        Me.PanelPunto.Name = "PanelPunto"
        Me.PanelPunto.Size = New System.Drawing.Size(889, 349)
        Me.PanelPunto.TabIndex = 319
        '
        'pct_infoPunto
        '
        Me.pct_infoPunto.Image = CType(resources.GetObject("pct_infoPunto.Image"), System.Drawing.Image)
        Me.pct_infoPunto.Location = New System.Drawing.Point(281, 51)
        Me.pct_infoPunto.Name = "pct_infoPunto"
        Me.pct_infoPunto.Size = New System.Drawing.Size(30, 30)
        Me.pct_infoPunto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pct_infoPunto.TabIndex = 319
        Me.pct_infoPunto.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pct_infoPunto, "Parametri lavoro")
        '
        'PictureBoxCancellaPunto
        '
        Me.PictureBoxCancellaPunto.Image = CType(resources.GetObject("PictureBoxCancellaPunto.Image"), System.Drawing.Image)
        Me.PictureBoxCancellaPunto.Location = New System.Drawing.Point(857, 72)
        Me.PictureBoxCancellaPunto.Name = "PictureBoxCancellaPunto"
        Me.PictureBoxCancellaPunto.Size = New System.Drawing.Size(28, 28)
        Me.PictureBoxCancellaPunto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxCancellaPunto.TabIndex = 318
        Me.PictureBoxCancellaPunto.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBoxCancellaPunto, "Cancella punto")
        '
        'txt_date
        '
        Me.txt_date.Location = New System.Drawing.Point(398, 8)
        Me.txt_date.Name = "txt_date"
        Me.txt_date.Size = New System.Drawing.Size(209, 20)
        Me.txt_date.TabIndex = 39
        '
        'lbl_date
        '
        Me.lbl_date.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_date.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_date.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_date.Location = New System.Drawing.Point(285, 8)
        Me.lbl_date.Name = "lbl_date"
        Me.lbl_date.Size = New System.Drawing.Size(110, 18)
        Me.lbl_date.TabIndex = 317
        Me.lbl_date.Text = "Tempo misura"
        Me.lbl_date.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_quota
        '
        Me.txt_quota.Location = New System.Drawing.Point(727, 318)
        Me.txt_quota.Name = "txt_quota"
        Me.txt_quota.Size = New System.Drawing.Size(160, 20)
        Me.txt_quota.TabIndex = 32
        '
        'PictureBoxParametriLibretto
        '
        Me.PictureBoxParametriLibretto.Image = CType(resources.GetObject("PictureBoxParametriLibretto.Image"), System.Drawing.Image)
        Me.PictureBoxParametriLibretto.Location = New System.Drawing.Point(632, 70)
        Me.PictureBoxParametriLibretto.Name = "PictureBoxParametriLibretto"
        Me.PictureBoxParametriLibretto.Size = New System.Drawing.Size(30, 30)
        Me.PictureBoxParametriLibretto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxParametriLibretto.TabIndex = 315
        Me.PictureBoxParametriLibretto.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBoxParametriLibretto, "Parametri lavoro")
        '
        'PictureBoxRipristina
        '
        Me.PictureBoxRipristina.Image = CType(resources.GetObject("PictureBoxRipristina.Image"), System.Drawing.Image)
        Me.PictureBoxRipristina.Location = New System.Drawing.Point(679, 70)
        Me.PictureBoxRipristina.Name = "PictureBoxRipristina"
        Me.PictureBoxRipristina.Size = New System.Drawing.Size(30, 30)
        Me.PictureBoxRipristina.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxRipristina.TabIndex = 314
        Me.PictureBoxRipristina.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBoxRipristina, "Ripristina elementi")
        '
        'txt_Dislivello_1
        '
        Me.txt_Dislivello_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txt_Dislivello_1.Location = New System.Drawing.Point(451, 318)
        Me.txt_Dislivello_1.Name = "txt_Dislivello_1"
        Me.txt_Dislivello_1.ReadOnly = True
        Me.txt_Dislivello_1.Size = New System.Drawing.Size(160, 20)
        Me.txt_Dislivello_1.TabIndex = 24
        '
        'txt_strato
        '
        Me.txt_strato.Location = New System.Drawing.Point(726, 6)
        Me.txt_strato.Name = "txt_strato"
        Me.txt_strato.ReadOnly = True
        Me.txt_strato.Size = New System.Drawing.Size(160, 20)
        Me.txt_strato.TabIndex = 40
        '
        'lbl_strato
        '
        Me.lbl_strato.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_strato.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_strato.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_strato.Location = New System.Drawing.Point(613, 8)
        Me.lbl_strato.Name = "lbl_strato"
        Me.lbl_strato.Size = New System.Drawing.Size(110, 18)
        Me.lbl_strato.TabIndex = 312
        Me.lbl_strato.Text = "Strato"
        Me.lbl_strato.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PanelPuntoCoordinate
        '
        Me.PanelPuntoCoordinate.Controls.Add(Me.RadioButtonNote)
        Me.PanelPuntoCoordinate.Controls.Add(Me.RadioButtonCalcolate)
        Me.PanelPuntoCoordinate.Controls.Add(Me.RadioButtonProvvisorie)
        Me.PanelPuntoCoordinate.Location = New System.Drawing.Point(616, 236)
        Me.PanelPuntoCoordinate.Name = "PanelPuntoCoordinate"
        Me.PanelPuntoCoordinate.Size = New System.Drawing.Size(270, 30)
        Me.PanelPuntoCoordinate.TabIndex = 310
        '
        'RadioButtonNote
        '
        Me.RadioButtonNote.AutoSize = True
        Me.RadioButtonNote.Location = New System.Drawing.Point(206, 7)
        Me.RadioButtonNote.Name = "RadioButtonNote"
        Me.RadioButtonNote.Size = New System.Drawing.Size(48, 17)
        Me.RadioButtonNote.TabIndex = 5
        Me.RadioButtonNote.TabStop = True
        Me.RadioButtonNote.Text = "Note"
        Me.RadioButtonNote.UseVisualStyleBackColor = True
        '
        'RadioButtonCalcolate
        '
        Me.RadioButtonCalcolate.AutoSize = True
        Me.RadioButtonCalcolate.Location = New System.Drawing.Point(115, 7)
        Me.RadioButtonCalcolate.Name = "RadioButtonCalcolate"
        Me.RadioButtonCalcolate.Size = New System.Drawing.Size(69, 17)
        Me.RadioButtonCalcolate.TabIndex = 4
        Me.RadioButtonCalcolate.TabStop = True
        Me.RadioButtonCalcolate.Text = "Calcolate"
        Me.RadioButtonCalcolate.UseVisualStyleBackColor = True
        '
        'RadioButtonProvvisorie
        '
        Me.RadioButtonProvvisorie.AutoSize = True
        Me.RadioButtonProvvisorie.Location = New System.Drawing.Point(16, 6)
        Me.RadioButtonProvvisorie.Name = "RadioButtonProvvisorie"
        Me.RadioButtonProvvisorie.Size = New System.Drawing.Size(77, 17)
        Me.RadioButtonProvvisorie.TabIndex = 3
        Me.RadioButtonProvvisorie.TabStop = True
        Me.RadioButtonProvvisorie.Text = "Provvisorie"
        Me.RadioButtonProvvisorie.UseVisualStyleBackColor = True
        '
        'lbl_quota
        '
        Me.lbl_quota.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_quota.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_quota.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_quota.Location = New System.Drawing.Point(614, 320)
        Me.lbl_quota.Name = "lbl_quota"
        Me.lbl_quota.Size = New System.Drawing.Size(110, 18)
        Me.lbl_quota.TabIndex = 308
        Me.lbl_quota.Text = "Quota"
        Me.lbl_quota.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_nord
        '
        Me.txt_nord.Location = New System.Drawing.Point(726, 294)
        Me.txt_nord.Name = "txt_nord"
        Me.txt_nord.Size = New System.Drawing.Size(160, 20)
        Me.txt_nord.TabIndex = 31
        '
        'lbl_nord
        '
        Me.lbl_nord.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_nord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_nord.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_nord.Location = New System.Drawing.Point(614, 296)
        Me.lbl_nord.Name = "lbl_nord"
        Me.lbl_nord.Size = New System.Drawing.Size(110, 18)
        Me.lbl_nord.TabIndex = 306
        Me.lbl_nord.Text = "Nord"
        Me.lbl_nord.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_est
        '
        Me.txt_est.Location = New System.Drawing.Point(726, 268)
        Me.txt_est.Name = "txt_est"
        Me.txt_est.Size = New System.Drawing.Size(160, 20)
        Me.txt_est.TabIndex = 30
        '
        'lbl_est
        '
        Me.lbl_est.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_est.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_est.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_est.Location = New System.Drawing.Point(614, 270)
        Me.lbl_est.Name = "lbl_est"
        Me.lbl_est.Size = New System.Drawing.Size(110, 18)
        Me.lbl_est.TabIndex = 304
        Me.lbl_est.Text = "Est"
        Me.lbl_est.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_eccentricitàT
        '
        Me.txt_eccentricitàT.Location = New System.Drawing.Point(727, 188)
        Me.txt_eccentricitàT.Name = "txt_eccentricitàT"
        Me.txt_eccentricitàT.Size = New System.Drawing.Size(160, 20)
        Me.txt_eccentricitàT.TabIndex = 28
        '
        'lbl_eccentricitàT
        '
        Me.lbl_eccentricitàT.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_eccentricitàT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_eccentricitàT.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_eccentricitàT.Location = New System.Drawing.Point(614, 189)
        Me.lbl_eccentricitàT.Name = "lbl_eccentricitàT"
        Me.lbl_eccentricitàT.Size = New System.Drawing.Size(110, 18)
        Me.lbl_eccentricitàT.TabIndex = 302
        Me.lbl_eccentricitàT.Text = "Ecc. trasversale"
        Me.lbl_eccentricitàT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_pressione
        '
        Me.txt_pressione.Location = New System.Drawing.Point(727, 161)
        Me.txt_pressione.Name = "txt_pressione"
        Me.txt_pressione.Size = New System.Drawing.Size(160, 20)
        Me.txt_pressione.TabIndex = 27
        '
        'lbl_pressione
        '
        Me.lbl_pressione.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_pressione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_pressione.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_pressione.Location = New System.Drawing.Point(615, 162)
        Me.lbl_pressione.Name = "lbl_pressione"
        Me.lbl_pressione.Size = New System.Drawing.Size(109, 18)
        Me.lbl_pressione.TabIndex = 300
        Me.lbl_pressione.Text = "Pressione (mmHg)"
        Me.lbl_pressione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_eccentricitàO
        '
        Me.txt_eccentricitàO.Location = New System.Drawing.Point(727, 214)
        Me.txt_eccentricitàO.Name = "txt_eccentricitàO"
        Me.txt_eccentricitàO.Size = New System.Drawing.Size(160, 20)
        Me.txt_eccentricitàO.TabIndex = 29
        '
        'lbl_eccentricitòO
        '
        Me.lbl_eccentricitòO.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_eccentricitòO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_eccentricitòO.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_eccentricitòO.Location = New System.Drawing.Point(615, 215)
        Me.lbl_eccentricitòO.Name = "lbl_eccentricitòO"
        Me.lbl_eccentricitòO.Size = New System.Drawing.Size(109, 18)
        Me.lbl_eccentricitòO.TabIndex = 298
        Me.lbl_eccentricitòO.Text = "Ecc. orizzontale"
        Me.lbl_eccentricitòO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_temperatura
        '
        Me.txt_temperatura.Location = New System.Drawing.Point(727, 135)
        Me.txt_temperatura.Name = "txt_temperatura"
        Me.txt_temperatura.Size = New System.Drawing.Size(160, 20)
        Me.txt_temperatura.TabIndex = 26
        '
        'lbl_temperatura
        '
        Me.lbl_temperatura.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_temperatura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_temperatura.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_temperatura.Location = New System.Drawing.Point(614, 136)
        Me.lbl_temperatura.Name = "lbl_temperatura"
        Me.lbl_temperatura.Size = New System.Drawing.Size(110, 18)
        Me.lbl_temperatura.TabIndex = 296
        Me.lbl_temperatura.Text = "Temperatura (C°)"
        Me.lbl_temperatura.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_costanteprisma
        '
        Me.txt_costanteprisma.Location = New System.Drawing.Point(727, 108)
        Me.txt_costanteprisma.Name = "txt_costanteprisma"
        Me.txt_costanteprisma.Size = New System.Drawing.Size(160, 20)
        Me.txt_costanteprisma.TabIndex = 25
        '
        'lbl_costanteprisma
        '
        Me.lbl_costanteprisma.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_costanteprisma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_costanteprisma.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_costanteprisma.Location = New System.Drawing.Point(614, 110)
        Me.lbl_costanteprisma.Name = "lbl_costanteprisma"
        Me.lbl_costanteprisma.Size = New System.Drawing.Size(110, 18)
        Me.lbl_costanteprisma.TabIndex = 294
        Me.lbl_costanteprisma.Text = "Costante prisma"
        Me.lbl_costanteprisma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_DTcalcolo
        '
        Me.txt_DTcalcolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txt_DTcalcolo.Location = New System.Drawing.Point(451, 242)
        Me.txt_DTcalcolo.Name = "txt_DTcalcolo"
        Me.txt_DTcalcolo.ReadOnly = True
        Me.txt_DTcalcolo.Size = New System.Drawing.Size(160, 20)
        Me.txt_DTcalcolo.TabIndex = 21
        '
        'txt_DTcorretta
        '
        Me.txt_DTcorretta.Location = New System.Drawing.Point(451, 215)
        Me.txt_DTcorretta.Name = "txt_DTcorretta"
        Me.txt_DTcorretta.ReadOnly = True
        Me.txt_DTcorretta.Size = New System.Drawing.Size(160, 20)
        Me.txt_DTcorretta.TabIndex = 20
        '
        'txt_DTResiduo
        '
        Me.txt_DTResiduo.Location = New System.Drawing.Point(451, 188)
        Me.txt_DTResiduo.Name = "txt_DTResiduo"
        Me.txt_DTResiduo.ReadOnly = True
        Me.txt_DTResiduo.Size = New System.Drawing.Size(160, 20)
        Me.txt_DTResiduo.TabIndex = 19
        '
        'txt_DTmedia
        '
        Me.txt_DTmedia.Location = New System.Drawing.Point(451, 162)
        Me.txt_DTmedia.Name = "txt_DTmedia"
        Me.txt_DTmedia.ReadOnly = True
        Me.txt_DTmedia.Size = New System.Drawing.Size(160, 20)
        Me.txt_DTmedia.TabIndex = 18
        '
        'txt_DTrovescia
        '
        Me.txt_DTrovescia.Location = New System.Drawing.Point(451, 135)
        Me.txt_DTrovescia.Name = "txt_DTrovescia"
        Me.txt_DTrovescia.Size = New System.Drawing.Size(160, 20)
        Me.txt_DTrovescia.TabIndex = 17
        '
        'txt_DTdiritta
        '
        Me.txt_DTdiritta.Location = New System.Drawing.Point(451, 108)
        Me.txt_DTdiritta.Name = "txt_DTdiritta"
        Me.txt_DTdiritta.Size = New System.Drawing.Size(160, 20)
        Me.txt_DTdiritta.TabIndex = 16
        '
        'txt_LVcalcolo
        '
        Me.txt_LVcalcolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txt_LVcalcolo.Location = New System.Drawing.Point(285, 242)
        Me.txt_LVcalcolo.Name = "txt_LVcalcolo"
        Me.txt_LVcalcolo.ReadOnly = True
        Me.txt_LVcalcolo.Size = New System.Drawing.Size(160, 20)
        Me.txt_LVcalcolo.TabIndex = 15
        '
        'txt_LVcorretta
        '
        Me.txt_LVcorretta.Location = New System.Drawing.Point(285, 215)
        Me.txt_LVcorretta.Name = "txt_LVcorretta"
        Me.txt_LVcorretta.ReadOnly = True
        Me.txt_LVcorretta.Size = New System.Drawing.Size(160, 20)
        Me.txt_LVcorretta.TabIndex = 14
        '
        'txt_LVresiduo
        '
        Me.txt_LVresiduo.Location = New System.Drawing.Point(285, 188)
        Me.txt_LVresiduo.Name = "txt_LVresiduo"
        Me.txt_LVresiduo.ReadOnly = True
        Me.txt_LVresiduo.Size = New System.Drawing.Size(160, 20)
        Me.txt_LVresiduo.TabIndex = 13
        '
        'txt_LVmedia
        '
        Me.txt_LVmedia.Location = New System.Drawing.Point(285, 162)
        Me.txt_LVmedia.Name = "txt_LVmedia"
        Me.txt_LVmedia.ReadOnly = True
        Me.txt_LVmedia.Size = New System.Drawing.Size(160, 20)
        Me.txt_LVmedia.TabIndex = 12
        '
        'txt_LVrovescia
        '
        Me.txt_LVrovescia.Location = New System.Drawing.Point(285, 135)
        Me.txt_LVrovescia.Name = "txt_LVrovescia"
        Me.txt_LVrovescia.Size = New System.Drawing.Size(160, 20)
        Me.txt_LVrovescia.TabIndex = 11
        '
        'txt_LVdiritta
        '
        Me.txt_LVdiritta.Location = New System.Drawing.Point(285, 108)
        Me.txt_LVdiritta.Name = "txt_LVdiritta"
        Me.txt_LVdiritta.Size = New System.Drawing.Size(160, 20)
        Me.txt_LVdiritta.TabIndex = 10
        '
        'lbl_Distanze
        '
        Me.lbl_Distanze.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Distanze.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Distanze.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Distanze.Location = New System.Drawing.Point(451, 84)
        Me.lbl_Distanze.Name = "lbl_Distanze"
        Me.lbl_Distanze.Size = New System.Drawing.Size(160, 18)
        Me.lbl_Distanze.TabIndex = 281
        Me.lbl_Distanze.Text = "Distanze"
        Me.lbl_Distanze.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_LetturVerticale
        '
        Me.lbl_LetturVerticale.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_LetturVerticale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_LetturVerticale.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_LetturVerticale.Location = New System.Drawing.Point(285, 84)
        Me.lbl_LetturVerticale.Name = "lbl_LetturVerticale"
        Me.lbl_LetturVerticale.Size = New System.Drawing.Size(160, 18)
        Me.lbl_LetturVerticale.TabIndex = 280
        Me.lbl_LetturVerticale.Text = "Letture verticali"
        Me.lbl_LetturVerticale.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_Dislivello1
        '
        Me.lbl_Dislivello1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Dislivello1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Dislivello1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Dislivello1.Location = New System.Drawing.Point(335, 320)
        Me.lbl_Dislivello1.Name = "lbl_Dislivello1"
        Me.lbl_Dislivello1.Size = New System.Drawing.Size(110, 18)
        Me.lbl_Dislivello1.TabIndex = 276
        Me.lbl_Dislivello1.Text = "Dislivello (+hs-hp)"
        Me.lbl_Dislivello1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Dislivello
        '
        Me.txt_Dislivello.Location = New System.Drawing.Point(451, 294)
        Me.txt_Dislivello.Name = "txt_Dislivello"
        Me.txt_Dislivello.ReadOnly = True
        Me.txt_Dislivello.Size = New System.Drawing.Size(160, 20)
        Me.txt_Dislivello.TabIndex = 23
        '
        'lbl_Dislivello
        '
        Me.lbl_Dislivello.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Dislivello.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Dislivello.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Dislivello.Location = New System.Drawing.Point(335, 296)
        Me.lbl_Dislivello.Name = "lbl_Dislivello"
        Me.lbl_Dislivello.Size = New System.Drawing.Size(110, 18)
        Me.lbl_Dislivello.TabIndex = 274
        Me.lbl_Dislivello.Text = "Dislivello"
        Me.lbl_Dislivello.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_DTorizzontale
        '
        Me.txt_DTorizzontale.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txt_DTorizzontale.Location = New System.Drawing.Point(451, 268)
        Me.txt_DTorizzontale.Name = "txt_DTorizzontale"
        Me.txt_DTorizzontale.ReadOnly = True
        Me.txt_DTorizzontale.Size = New System.Drawing.Size(160, 20)
        Me.txt_DTorizzontale.TabIndex = 22
        '
        'lbl_DTorizzpntale
        '
        Me.lbl_DTorizzpntale.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_DTorizzpntale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_DTorizzpntale.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_DTorizzpntale.Location = New System.Drawing.Point(335, 270)
        Me.lbl_DTorizzpntale.Name = "lbl_DTorizzpntale"
        Me.lbl_DTorizzpntale.Size = New System.Drawing.Size(110, 18)
        Me.lbl_DTorizzpntale.TabIndex = 272
        Me.lbl_DTorizzpntale.Text = "Orizzontale"
        Me.lbl_DTorizzpntale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_LOcalcolo
        '
        Me.txt_LOcalcolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txt_LOcalcolo.Location = New System.Drawing.Point(119, 242)
        Me.txt_LOcalcolo.Name = "txt_LOcalcolo"
        Me.txt_LOcalcolo.ReadOnly = True
        Me.txt_LOcalcolo.Size = New System.Drawing.Size(160, 20)
        Me.txt_LOcalcolo.TabIndex = 9
        '
        'lbl_Calcolo
        '
        Me.lbl_Calcolo.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Calcolo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Calcolo.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Calcolo.Location = New System.Drawing.Point(6, 242)
        Me.lbl_Calcolo.Name = "lbl_Calcolo"
        Me.lbl_Calcolo.Size = New System.Drawing.Size(110, 18)
        Me.lbl_Calcolo.TabIndex = 270
        Me.lbl_Calcolo.Text = "Calcolo"
        Me.lbl_Calcolo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_LOcorretta
        '
        Me.txt_LOcorretta.Location = New System.Drawing.Point(119, 215)
        Me.txt_LOcorretta.Name = "txt_LOcorretta"
        Me.txt_LOcorretta.ReadOnly = True
        Me.txt_LOcorretta.Size = New System.Drawing.Size(160, 20)
        Me.txt_LOcorretta.TabIndex = 8
        '
        'lbl_Corretta
        '
        Me.lbl_Corretta.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Corretta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Corretta.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Corretta.Location = New System.Drawing.Point(6, 216)
        Me.lbl_Corretta.Name = "lbl_Corretta"
        Me.lbl_Corretta.Size = New System.Drawing.Size(110, 18)
        Me.lbl_Corretta.TabIndex = 268
        Me.lbl_Corretta.Text = "Corretta"
        Me.lbl_Corretta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_LOresiduo
        '
        Me.txt_LOresiduo.Location = New System.Drawing.Point(119, 188)
        Me.txt_LOresiduo.Name = "txt_LOresiduo"
        Me.txt_LOresiduo.ReadOnly = True
        Me.txt_LOresiduo.Size = New System.Drawing.Size(160, 20)
        Me.txt_LOresiduo.TabIndex = 7
        '
        'lbl_Residuo
        '
        Me.lbl_Residuo.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Residuo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Residuo.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Residuo.Location = New System.Drawing.Point(7, 189)
        Me.lbl_Residuo.Name = "lbl_Residuo"
        Me.lbl_Residuo.Size = New System.Drawing.Size(109, 18)
        Me.lbl_Residuo.TabIndex = 266
        Me.lbl_Residuo.Text = "Residuo"
        Me.lbl_Residuo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_LOmedia
        '
        Me.txt_LOmedia.Location = New System.Drawing.Point(119, 162)
        Me.txt_LOmedia.Name = "txt_LOmedia"
        Me.txt_LOmedia.ReadOnly = True
        Me.txt_LOmedia.Size = New System.Drawing.Size(160, 20)
        Me.txt_LOmedia.TabIndex = 6
        '
        'lbl_Media
        '
        Me.lbl_Media.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Media.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Media.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Media.Location = New System.Drawing.Point(7, 163)
        Me.lbl_Media.Name = "lbl_Media"
        Me.lbl_Media.Size = New System.Drawing.Size(109, 18)
        Me.lbl_Media.TabIndex = 264
        Me.lbl_Media.Text = "Media"
        Me.lbl_Media.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_LOrovescia
        '
        Me.txt_LOrovescia.Location = New System.Drawing.Point(119, 135)
        Me.txt_LOrovescia.Name = "txt_LOrovescia"
        Me.txt_LOrovescia.Size = New System.Drawing.Size(160, 20)
        Me.txt_LOrovescia.TabIndex = 5
        '
        'lbl_Rovescia
        '
        Me.lbl_Rovescia.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Rovescia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Rovescia.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Rovescia.Location = New System.Drawing.Point(6, 136)
        Me.lbl_Rovescia.Name = "lbl_Rovescia"
        Me.lbl_Rovescia.Size = New System.Drawing.Size(110, 18)
        Me.lbl_Rovescia.TabIndex = 262
        Me.lbl_Rovescia.Text = "Rovescia"
        Me.lbl_Rovescia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_LOdiritta
        '
        Me.txt_LOdiritta.Location = New System.Drawing.Point(119, 108)
        Me.txt_LOdiritta.Name = "txt_LOdiritta"
        Me.txt_LOdiritta.Size = New System.Drawing.Size(160, 20)
        Me.txt_LOdiritta.TabIndex = 4
        '
        'lbl_Diritta
        '
        Me.lbl_Diritta.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Diritta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Diritta.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Diritta.Location = New System.Drawing.Point(6, 110)
        Me.lbl_Diritta.Name = "lbl_Diritta"
        Me.lbl_Diritta.Size = New System.Drawing.Size(110, 18)
        Me.lbl_Diritta.TabIndex = 260
        Me.lbl_Diritta.Text = "Diritta"
        Me.lbl_Diritta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_LetturaOrizzontale
        '
        Me.lbl_LetturaOrizzontale.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_LetturaOrizzontale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_LetturaOrizzontale.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_LetturaOrizzontale.Location = New System.Drawing.Point(119, 84)
        Me.lbl_LetturaOrizzontale.Name = "lbl_LetturaOrizzontale"
        Me.lbl_LetturaOrizzontale.Size = New System.Drawing.Size(160, 18)
        Me.lbl_LetturaOrizzontale.TabIndex = 258
        Me.lbl_LetturaOrizzontale.Text = "Letture orizzontali"
        Me.lbl_LetturaOrizzontale.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_InfoPunto
        '
        Me.txt_InfoPunto.Location = New System.Drawing.Point(119, 58)
        Me.txt_InfoPunto.Name = "txt_InfoPunto"
        Me.txt_InfoPunto.Size = New System.Drawing.Size(160, 20)
        Me.txt_InfoPunto.TabIndex = 3
        '
        'lbl_Info
        '
        Me.lbl_Info.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Info.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Info.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Info.Location = New System.Drawing.Point(6, 58)
        Me.lbl_Info.Name = "lbl_Info"
        Me.lbl_Info.Size = New System.Drawing.Size(110, 18)
        Me.lbl_Info.TabIndex = 256
        Me.lbl_Info.Text = "Informazione"
        Me.lbl_Info.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Hpalina
        '
        Me.txt_Hpalina.Location = New System.Drawing.Point(119, 32)
        Me.txt_Hpalina.Name = "txt_Hpalina"
        Me.txt_Hpalina.Size = New System.Drawing.Size(160, 20)
        Me.txt_Hpalina.TabIndex = 2
        '
        'lbl_Hprisma
        '
        Me.lbl_Hprisma.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_Hprisma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Hprisma.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Hprisma.Location = New System.Drawing.Point(6, 32)
        Me.lbl_Hprisma.Name = "lbl_Hprisma"
        Me.lbl_Hprisma.Size = New System.Drawing.Size(110, 18)
        Me.lbl_Hprisma.TabIndex = 254
        Me.lbl_Hprisma.Text = "Altezza palina"
        Me.lbl_Hprisma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_NomePunto
        '
        Me.txt_NomePunto.Location = New System.Drawing.Point(119, 6)
        Me.txt_NomePunto.Name = "txt_NomePunto"
        Me.txt_NomePunto.Size = New System.Drawing.Size(160, 20)
        Me.txt_NomePunto.TabIndex = 1
        '
        'lbl_NomePunto
        '
        Me.lbl_NomePunto.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_NomePunto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_NomePunto.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_NomePunto.Location = New System.Drawing.Point(6, 6)
        Me.lbl_NomePunto.Name = "lbl_NomePunto"
        Me.lbl_NomePunto.Size = New System.Drawing.Size(110, 18)
        Me.lbl_NomePunto.TabIndex = 240
        Me.lbl_NomePunto.Text = "Nome punto"
        Me.lbl_NomePunto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frm_PaginaLibretto
        '
        Me.AcceptButton = Me.btnAvanti
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAnnulla
        Me.ClientSize = New System.Drawing.Size(920, 553)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelPunto)
        Me.Controls.Add(Me.PanelMisure)
        Me.Controls.Add(Me.lbl_istruz)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_PaginaLibretto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pagina libretto"
        Me.PanelMisure.ResumeLayout(False)
        Me.PanelStazione.ResumeLayout(False)
        Me.PanelStazione.PerformLayout()
        CType(Me.pct_infoStazione, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxCancellaStazione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelPunto.ResumeLayout(False)
        Me.PanelPunto.PerformLayout()
        CType(Me.pct_infoPunto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxCancellaPunto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxParametriLibretto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxRipristina, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPuntoCoordinate.ResumeLayout(False)
        Me.PanelPuntoCoordinate.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
