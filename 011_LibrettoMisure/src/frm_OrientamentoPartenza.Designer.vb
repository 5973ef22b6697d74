<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_OrientamentoPartenza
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_OrientamentoPartenza))
        Me.lbl_istruz = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btn_confermaCoordinate = New System.Windows.Forms.Button()
        Me.chk_puntoNoto = New System.Windows.Forms.CheckBox()
        Me.txt_azimutPartenza = New System.Windows.Forms.TextBox()
        Me.lbl_azimutPartenza = New System.Windows.Forms.Label()
        Me.txt_letturaOrizzontale = New System.Windows.Forms.TextBox()
        Me.lbl_letturaOrizzontale = New System.Windows.Forms.Label()
        Me.txt_coord_or_z = New System.Windows.Forms.TextBox()
        Me.lbl_coord_or_x = New System.Windows.Forms.Label()
        Me.lbl_coord_or_z = New System.Windows.Forms.Label()
        Me.txt_coord_or_y = New System.Windows.Forms.TextBox()
        Me.txt_coord_or_x = New System.Windows.Forms.TextBox()
        Me.lbl_nome_orientamento = New System.Windows.Forms.Label()
        Me.txt_nome_punto = New System.Windows.Forms.TextBox()
        Me.lbl_coord_or_y = New System.Windows.Forms.Label()
        Me.lbl_selezionaOrienzatmento = New System.Windows.Forms.Label()
        Me.lst_punti = New System.Windows.Forms.ListBox()
        Me.txt_coord_z = New System.Windows.Forms.TextBox()
        Me.lbl_coordx = New System.Windows.Forms.Label()
        Me.lbl_coordz = New System.Windows.Forms.Label()
        Me.txt_coord_y = New System.Windows.Forms.TextBox()
        Me.txt_coord_x = New System.Windows.Forms.TextBox()
        Me.lbl_nome_stazione = New System.Windows.Forms.Label()
        Me.txt_nome_stazione = New System.Windows.Forms.TextBox()
        Me.lbl_coordy = New System.Windows.Forms.Label()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.btnAvanti = New System.Windows.Forms.Button()
        Me.pct_ripristina = New System.Windows.Forms.PictureBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.pct_ripristina, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_istruz
        '
        Me.lbl_istruz.AutoSize = True
        Me.lbl_istruz.Location = New System.Drawing.Point(80, 30)
        Me.lbl_istruz.Name = "lbl_istruz"
        Me.lbl_istruz.Size = New System.Drawing.Size(104, 13)
        Me.lbl_istruz.TabIndex = 219
        Me.lbl_istruz.Text = "Assenza di punti noti"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pct_ripristina)
        Me.Panel1.Controls.Add(Me.btn_confermaCoordinate)
        Me.Panel1.Controls.Add(Me.chk_puntoNoto)
        Me.Panel1.Controls.Add(Me.txt_azimutPartenza)
        Me.Panel1.Controls.Add(Me.lbl_azimutPartenza)
        Me.Panel1.Controls.Add(Me.txt_letturaOrizzontale)
        Me.Panel1.Controls.Add(Me.lbl_letturaOrizzontale)
        Me.Panel1.Controls.Add(Me.txt_coord_or_z)
        Me.Panel1.Controls.Add(Me.lbl_coord_or_x)
        Me.Panel1.Controls.Add(Me.lbl_coord_or_z)
        Me.Panel1.Controls.Add(Me.txt_coord_or_y)
        Me.Panel1.Controls.Add(Me.txt_coord_or_x)
        Me.Panel1.Controls.Add(Me.lbl_nome_orientamento)
        Me.Panel1.Controls.Add(Me.txt_nome_punto)
        Me.Panel1.Controls.Add(Me.lbl_coord_or_y)
        Me.Panel1.Controls.Add(Me.lbl_selezionaOrienzatmento)
        Me.Panel1.Controls.Add(Me.lst_punti)
        Me.Panel1.Controls.Add(Me.txt_coord_z)
        Me.Panel1.Controls.Add(Me.lbl_coordx)
        Me.Panel1.Controls.Add(Me.lbl_coordz)
        Me.Panel1.Controls.Add(Me.txt_coord_y)
        Me.Panel1.Controls.Add(Me.txt_coord_x)
        Me.Panel1.Controls.Add(Me.lbl_nome_stazione)
        Me.Panel1.Controls.Add(Me.txt_nome_stazione)
        Me.Panel1.Controls.Add(Me.lbl_coordy)
        Me.Panel1.Location = New System.Drawing.Point(24, 60)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(819, 341)
        Me.Panel1.TabIndex = 220
        '
        'btn_confermaCoordinate
        '
        Me.btn_confermaCoordinate.Image = CType(resources.GetObject("btn_confermaCoordinate.Image"), System.Drawing.Image)
        Me.btn_confermaCoordinate.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_confermaCoordinate.Location = New System.Drawing.Point(273, 229)
        Me.btn_confermaCoordinate.Name = "btn_confermaCoordinate"
        Me.btn_confermaCoordinate.Size = New System.Drawing.Size(150, 40)
        Me.btn_confermaCoordinate.TabIndex = 218
        Me.btn_confermaCoordinate.Text = "&Conferma coordinate"
        Me.btn_confermaCoordinate.UseVisualStyleBackColor = True
        '
        'chk_puntoNoto
        '
        Me.chk_puntoNoto.AutoSize = True
        Me.chk_puntoNoto.Location = New System.Drawing.Point(463, 23)
        Me.chk_puntoNoto.Name = "chk_puntoNoto"
        Me.chk_puntoNoto.Size = New System.Drawing.Size(253, 17)
        Me.chk_puntoNoto.TabIndex = 90
        Me.chk_puntoNoto.Text = "Assegnare coordinate a stazione e orientamento"
        Me.chk_puntoNoto.UseVisualStyleBackColor = True
        '
        'txt_azimutPartenza
        '
        Me.txt_azimutPartenza.Location = New System.Drawing.Point(199, 301)
        Me.txt_azimutPartenza.Name = "txt_azimutPartenza"
        Me.txt_azimutPartenza.Size = New System.Drawing.Size(224, 20)
        Me.txt_azimutPartenza.TabIndex = 89
        '
        'lbl_azimutPartenza
        '
        Me.lbl_azimutPartenza.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_azimutPartenza.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_azimutPartenza.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_azimutPartenza.Location = New System.Drawing.Point(34, 303)
        Me.lbl_azimutPartenza.Name = "lbl_azimutPartenza"
        Me.lbl_azimutPartenza.Size = New System.Drawing.Size(160, 18)
        Me.lbl_azimutPartenza.TabIndex = 88
        Me.lbl_azimutPartenza.Text = "Azimut partenza"
        Me.lbl_azimutPartenza.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_letturaOrizzontale
        '
        Me.txt_letturaOrizzontale.Location = New System.Drawing.Point(199, 276)
        Me.txt_letturaOrizzontale.Name = "txt_letturaOrizzontale"
        Me.txt_letturaOrizzontale.ReadOnly = True
        Me.txt_letturaOrizzontale.Size = New System.Drawing.Size(224, 20)
        Me.txt_letturaOrizzontale.TabIndex = 87
        '
        'lbl_letturaOrizzontale
        '
        Me.lbl_letturaOrizzontale.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_letturaOrizzontale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_letturaOrizzontale.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_letturaOrizzontale.Location = New System.Drawing.Point(34, 278)
        Me.lbl_letturaOrizzontale.Name = "lbl_letturaOrizzontale"
        Me.lbl_letturaOrizzontale.Size = New System.Drawing.Size(160, 18)
        Me.lbl_letturaOrizzontale.TabIndex = 86
        Me.lbl_letturaOrizzontale.Text = "Lettura orizzontale"
        Me.lbl_letturaOrizzontale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_coord_or_z
        '
        Me.txt_coord_or_z.Location = New System.Drawing.Point(199, 203)
        Me.txt_coord_or_z.Name = "txt_coord_or_z"
        Me.txt_coord_or_z.Size = New System.Drawing.Size(224, 20)
        Me.txt_coord_or_z.TabIndex = 85
        '
        'lbl_coord_or_x
        '
        Me.lbl_coord_or_x.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_coord_or_x.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_coord_or_x.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_coord_or_x.Location = New System.Drawing.Point(34, 155)
        Me.lbl_coord_or_x.Name = "lbl_coord_or_x"
        Me.lbl_coord_or_x.Size = New System.Drawing.Size(160, 18)
        Me.lbl_coord_or_x.TabIndex = 84
        Me.lbl_coord_or_x.Text = "Est"
        Me.lbl_coord_or_x.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_coord_or_z
        '
        Me.lbl_coord_or_z.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_coord_or_z.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_coord_or_z.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_coord_or_z.Location = New System.Drawing.Point(34, 205)
        Me.lbl_coord_or_z.Name = "lbl_coord_or_z"
        Me.lbl_coord_or_z.Size = New System.Drawing.Size(160, 18)
        Me.lbl_coord_or_z.TabIndex = 83
        Me.lbl_coord_or_z.Text = "Quota"
        Me.lbl_coord_or_z.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_coord_or_y
        '
        Me.txt_coord_or_y.Location = New System.Drawing.Point(199, 178)
        Me.txt_coord_or_y.Name = "txt_coord_or_y"
        Me.txt_coord_or_y.Size = New System.Drawing.Size(224, 20)
        Me.txt_coord_or_y.TabIndex = 82
        '
        'txt_coord_or_x
        '
        Me.txt_coord_or_x.Location = New System.Drawing.Point(199, 154)
        Me.txt_coord_or_x.Name = "txt_coord_or_x"
        Me.txt_coord_or_x.Size = New System.Drawing.Size(224, 20)
        Me.txt_coord_or_x.TabIndex = 81
        '
        'lbl_nome_orientamento
        '
        Me.lbl_nome_orientamento.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_nome_orientamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_nome_orientamento.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_nome_orientamento.Location = New System.Drawing.Point(33, 130)
        Me.lbl_nome_orientamento.Name = "lbl_nome_orientamento"
        Me.lbl_nome_orientamento.Size = New System.Drawing.Size(160, 18)
        Me.lbl_nome_orientamento.TabIndex = 78
        Me.lbl_nome_orientamento.Text = "Nome orientamento"
        Me.lbl_nome_orientamento.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_nome_punto
        '
        Me.txt_nome_punto.Location = New System.Drawing.Point(199, 130)
        Me.txt_nome_punto.Name = "txt_nome_punto"
        Me.txt_nome_punto.ReadOnly = True
        Me.txt_nome_punto.Size = New System.Drawing.Size(224, 20)
        Me.txt_nome_punto.TabIndex = 79
        '
        'lbl_coord_or_y
        '
        Me.lbl_coord_or_y.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_coord_or_y.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_coord_or_y.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_coord_or_y.Location = New System.Drawing.Point(34, 180)
        Me.lbl_coord_or_y.Name = "lbl_coord_or_y"
        Me.lbl_coord_or_y.Size = New System.Drawing.Size(160, 18)
        Me.lbl_coord_or_y.TabIndex = 80
        Me.lbl_coord_or_y.Text = "Nord"
        Me.lbl_coord_or_y.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_selezionaOrienzatmento
        '
        Me.lbl_selezionaOrienzatmento.AutoSize = True
        Me.lbl_selezionaOrienzatmento.Location = New System.Drawing.Point(460, 55)
        Me.lbl_selezionaOrienzatmento.Name = "lbl_selezionaOrienzatmento"
        Me.lbl_selezionaOrienzatmento.Size = New System.Drawing.Size(181, 13)
        Me.lbl_selezionaOrienzatmento.TabIndex = 77
        Me.lbl_selezionaOrienzatmento.Text = "Selezionare orientamento di partenza"
        '
        'lst_punti
        '
        Me.lst_punti.FormattingEnabled = True
        Me.lst_punti.Location = New System.Drawing.Point(463, 71)
        Me.lst_punti.Name = "lst_punti"
        Me.lst_punti.Size = New System.Drawing.Size(321, 251)
        Me.lst_punti.TabIndex = 76
        '
        'txt_coord_z
        '
        Me.txt_coord_z.Location = New System.Drawing.Point(199, 96)
        Me.txt_coord_z.Name = "txt_coord_z"
        Me.txt_coord_z.Size = New System.Drawing.Size(224, 20)
        Me.txt_coord_z.TabIndex = 75
        '
        'lbl_coordx
        '
        Me.lbl_coordx.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_coordx.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_coordx.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_coordx.Location = New System.Drawing.Point(34, 48)
        Me.lbl_coordx.Name = "lbl_coordx"
        Me.lbl_coordx.Size = New System.Drawing.Size(160, 18)
        Me.lbl_coordx.TabIndex = 74
        Me.lbl_coordx.Text = "Est"
        Me.lbl_coordx.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_coordz
        '
        Me.lbl_coordz.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_coordz.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_coordz.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_coordz.Location = New System.Drawing.Point(34, 98)
        Me.lbl_coordz.Name = "lbl_coordz"
        Me.lbl_coordz.Size = New System.Drawing.Size(160, 18)
        Me.lbl_coordz.TabIndex = 73
        Me.lbl_coordz.Text = "Quota"
        Me.lbl_coordz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_coord_y
        '
        Me.txt_coord_y.Location = New System.Drawing.Point(199, 71)
        Me.txt_coord_y.Name = "txt_coord_y"
        Me.txt_coord_y.Size = New System.Drawing.Size(224, 20)
        Me.txt_coord_y.TabIndex = 72
        '
        'txt_coord_x
        '
        Me.txt_coord_x.Location = New System.Drawing.Point(199, 47)
        Me.txt_coord_x.Name = "txt_coord_x"
        Me.txt_coord_x.Size = New System.Drawing.Size(224, 20)
        Me.txt_coord_x.TabIndex = 71
        '
        'lbl_nome_stazione
        '
        Me.lbl_nome_stazione.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_nome_stazione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_nome_stazione.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_nome_stazione.Location = New System.Drawing.Point(33, 23)
        Me.lbl_nome_stazione.Name = "lbl_nome_stazione"
        Me.lbl_nome_stazione.Size = New System.Drawing.Size(160, 18)
        Me.lbl_nome_stazione.TabIndex = 68
        Me.lbl_nome_stazione.Text = "Nome stazione"
        Me.lbl_nome_stazione.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_nome_stazione
        '
        Me.txt_nome_stazione.Location = New System.Drawing.Point(199, 23)
        Me.txt_nome_stazione.Name = "txt_nome_stazione"
        Me.txt_nome_stazione.ReadOnly = True
        Me.txt_nome_stazione.Size = New System.Drawing.Size(224, 20)
        Me.txt_nome_stazione.TabIndex = 69
        '
        'lbl_coordy
        '
        Me.lbl_coordy.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_coordy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_coordy.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_coordy.Location = New System.Drawing.Point(34, 73)
        Me.lbl_coordy.Name = "lbl_coordy"
        Me.lbl_coordy.Size = New System.Drawing.Size(160, 18)
        Me.lbl_coordy.TabIndex = 70
        Me.lbl_coordy.Text = "Nord"
        Me.lbl_coordy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAnnulla
        '
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(693, 501)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(150, 40)
        Me.btnAnnulla.TabIndex = 218
        Me.btnAnnulla.Text = "A&nnulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'btnAvanti
        '
        Me.btnAvanti.Image = CType(resources.GetObject("btnAvanti.Image"), System.Drawing.Image)
        Me.btnAvanti.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAvanti.Location = New System.Drawing.Point(527, 501)
        Me.btnAvanti.Name = "btnAvanti"
        Me.btnAvanti.Size = New System.Drawing.Size(150, 40)
        Me.btnAvanti.TabIndex = 217
        Me.btnAvanti.Text = "&Procede"
        Me.btnAvanti.UseVisualStyleBackColor = True
        '
        'pct_ripristina
        '
        Me.pct_ripristina.Image = CType(resources.GetObject("pct_ripristina.Image"), System.Drawing.Image)
        Me.pct_ripristina.Location = New System.Drawing.Point(230, 234)
        Me.pct_ripristina.Name = "pct_ripristina"
        Me.pct_ripristina.Size = New System.Drawing.Size(28, 28)
        Me.pct_ripristina.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pct_ripristina.TabIndex = 237
        Me.pct_ripristina.TabStop = False
        Me.ToolTip.SetToolTip(Me.pct_ripristina, "Ripristina azimiìut di partenza")
        Me.ToolTip.ToolTipTitle = "Undo"
        '
        'frm_OrientamentoPartenza
        '
        Me.AcceptButton = Me.btnAvanti
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAnnulla
        Me.ClientSize = New System.Drawing.Size(876, 553)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnAvanti)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbl_istruz)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_OrientamentoPartenza"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Orientamento di partenza"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pct_ripristina, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_istruz As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chk_puntoNoto As System.Windows.Forms.CheckBox
    Public WithEvents txt_azimutPartenza As System.Windows.Forms.TextBox
    Public WithEvents lbl_azimutPartenza As System.Windows.Forms.Label
    Public WithEvents txt_letturaOrizzontale As System.Windows.Forms.TextBox
    Public WithEvents lbl_letturaOrizzontale As System.Windows.Forms.Label
    Public WithEvents txt_coord_or_z As System.Windows.Forms.TextBox
    Public WithEvents lbl_coord_or_x As System.Windows.Forms.Label
    Public WithEvents lbl_coord_or_z As System.Windows.Forms.Label
    Public WithEvents txt_coord_or_y As System.Windows.Forms.TextBox
    Public WithEvents txt_coord_or_x As System.Windows.Forms.TextBox
    Public WithEvents lbl_nome_orientamento As System.Windows.Forms.Label
    Public WithEvents txt_nome_punto As System.Windows.Forms.TextBox
    Public WithEvents lbl_coord_or_y As System.Windows.Forms.Label
    Friend WithEvents lbl_selezionaOrienzatmento As System.Windows.Forms.Label
    Friend WithEvents lst_punti As System.Windows.Forms.ListBox
    Public WithEvents txt_coord_z As System.Windows.Forms.TextBox
    Public WithEvents lbl_coordx As System.Windows.Forms.Label
    Public WithEvents lbl_coordz As System.Windows.Forms.Label
    Public WithEvents txt_coord_y As System.Windows.Forms.TextBox
    Public WithEvents txt_coord_x As System.Windows.Forms.TextBox
    Public WithEvents lbl_nome_stazione As System.Windows.Forms.Label
    Public WithEvents txt_nome_stazione As System.Windows.Forms.TextBox
    Public WithEvents lbl_coordy As System.Windows.Forms.Label
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents btnAvanti As System.Windows.Forms.Button
    Friend WithEvents btn_confermaCoordinate As System.Windows.Forms.Button
    Friend WithEvents pct_ripristina As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
