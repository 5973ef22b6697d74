<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ModificaCoordinate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ModificaCoordinate))
        Me.txt_coord_z = New System.Windows.Forms.TextBox()
        Me.lbl_coordx = New System.Windows.Forms.Label()
        Me.lbl_coordz = New System.Windows.Forms.Label()
        Me.txt_coord_y = New System.Windows.Forms.TextBox()
        Me.txt_coord_x = New System.Windows.Forms.TextBox()
        Me.lbl_nome_pto = New System.Windows.Forms.Label()
        Me.txt_nome_punto = New System.Windows.Forms.TextBox()
        Me.lbl_coordy = New System.Windows.Forms.Label()
        Me.txt_info = New System.Windows.Forms.TextBox()
        Me.lbl_info = New System.Windows.Forms.Label()
        Me.btn_annulla = New System.Windows.Forms.Button()
        Me.btn_sel = New System.Windows.Forms.Button()
        Me.PictureBoxCancellaPunto = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.PictureBoxCancellaPunto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txt_coord_z
        '
        Me.txt_coord_z.Location = New System.Drawing.Point(178, 86)
        Me.txt_coord_z.Name = "txt_coord_z"
        Me.txt_coord_z.Size = New System.Drawing.Size(284, 20)
        Me.txt_coord_z.TabIndex = 67
        '
        'lbl_coordx
        '
        Me.lbl_coordx.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_coordx.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_coordx.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_coordx.Location = New System.Drawing.Point(13, 38)
        Me.lbl_coordx.Name = "lbl_coordx"
        Me.lbl_coordx.Size = New System.Drawing.Size(160, 18)
        Me.lbl_coordx.TabIndex = 66
        Me.lbl_coordx.Text = "Est"
        Me.lbl_coordx.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_coordz
        '
        Me.lbl_coordz.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_coordz.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_coordz.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_coordz.Location = New System.Drawing.Point(13, 88)
        Me.lbl_coordz.Name = "lbl_coordz"
        Me.lbl_coordz.Size = New System.Drawing.Size(160, 18)
        Me.lbl_coordz.TabIndex = 65
        Me.lbl_coordz.Text = "Quota"
        Me.lbl_coordz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_coord_y
        '
        Me.txt_coord_y.Location = New System.Drawing.Point(178, 61)
        Me.txt_coord_y.Name = "txt_coord_y"
        Me.txt_coord_y.Size = New System.Drawing.Size(284, 20)
        Me.txt_coord_y.TabIndex = 64
        '
        'txt_coord_x
        '
        Me.txt_coord_x.Location = New System.Drawing.Point(178, 37)
        Me.txt_coord_x.Name = "txt_coord_x"
        Me.txt_coord_x.Size = New System.Drawing.Size(284, 20)
        Me.txt_coord_x.TabIndex = 63
        '
        'lbl_nome_pto
        '
        Me.lbl_nome_pto.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_nome_pto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_nome_pto.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_nome_pto.Location = New System.Drawing.Point(12, 13)
        Me.lbl_nome_pto.Name = "lbl_nome_pto"
        Me.lbl_nome_pto.Size = New System.Drawing.Size(160, 18)
        Me.lbl_nome_pto.TabIndex = 60
        Me.lbl_nome_pto.Text = "Nome del punto"
        Me.lbl_nome_pto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_nome_punto
        '
        Me.txt_nome_punto.Location = New System.Drawing.Point(178, 13)
        Me.txt_nome_punto.Name = "txt_nome_punto"
        Me.txt_nome_punto.Size = New System.Drawing.Size(284, 20)
        Me.txt_nome_punto.TabIndex = 61
        '
        'lbl_coordy
        '
        Me.lbl_coordy.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_coordy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_coordy.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_coordy.Location = New System.Drawing.Point(13, 63)
        Me.lbl_coordy.Name = "lbl_coordy"
        Me.lbl_coordy.Size = New System.Drawing.Size(160, 18)
        Me.lbl_coordy.TabIndex = 62
        Me.lbl_coordy.Text = "Nord"
        Me.lbl_coordy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_info
        '
        Me.txt_info.Location = New System.Drawing.Point(178, 112)
        Me.txt_info.Name = "txt_info"
        Me.txt_info.Size = New System.Drawing.Size(284, 20)
        Me.txt_info.TabIndex = 69
        '
        'lbl_info
        '
        Me.lbl_info.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl_info.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_info.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_info.Location = New System.Drawing.Point(13, 114)
        Me.lbl_info.Name = "lbl_info"
        Me.lbl_info.Size = New System.Drawing.Size(160, 18)
        Me.lbl_info.TabIndex = 68
        Me.lbl_info.Text = "Informazione"
        Me.lbl_info.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_annulla
        '
        Me.btn_annulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_annulla.Image = CType(resources.GetObject("btn_annulla.Image"), System.Drawing.Image)
        Me.btn_annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_annulla.Location = New System.Drawing.Point(342, 138)
        Me.btn_annulla.Name = "btn_annulla"
        Me.btn_annulla.Size = New System.Drawing.Size(120, 40)
        Me.btn_annulla.TabIndex = 71
        Me.btn_annulla.Text = "&Annulla"
        Me.btn_annulla.UseVisualStyleBackColor = True
        '
        'btn_sel
        '
        Me.btn_sel.Image = CType(resources.GetObject("btn_sel.Image"), System.Drawing.Image)
        Me.btn_sel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_sel.Location = New System.Drawing.Point(216, 138)
        Me.btn_sel.Name = "btn_sel"
        Me.btn_sel.Size = New System.Drawing.Size(120, 40)
        Me.btn_sel.TabIndex = 70
        Me.btn_sel.Text = "&Conferma"
        Me.btn_sel.UseVisualStyleBackColor = True
        '
        'PictureBoxCancellaPunto
        '
        Me.PictureBoxCancellaPunto.Image = CType(resources.GetObject("PictureBoxCancellaPunto.Image"), System.Drawing.Image)
        Me.PictureBoxCancellaPunto.Location = New System.Drawing.Point(13, 144)
        Me.PictureBoxCancellaPunto.Name = "PictureBoxCancellaPunto"
        Me.PictureBoxCancellaPunto.Size = New System.Drawing.Size(28, 28)
        Me.PictureBoxCancellaPunto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxCancellaPunto.TabIndex = 319
        Me.PictureBoxCancellaPunto.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBoxCancellaPunto, "Cancella punto")
        '
        'frm_ModificaCoordinate
        '
        Me.AcceptButton = Me.btn_sel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_annulla
        Me.ClientSize = New System.Drawing.Size(474, 184)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBoxCancellaPunto)
        Me.Controls.Add(Me.btn_annulla)
        Me.Controls.Add(Me.btn_sel)
        Me.Controls.Add(Me.txt_info)
        Me.Controls.Add(Me.lbl_info)
        Me.Controls.Add(Me.txt_coord_z)
        Me.Controls.Add(Me.lbl_coordx)
        Me.Controls.Add(Me.lbl_coordz)
        Me.Controls.Add(Me.txt_coord_y)
        Me.Controls.Add(Me.txt_coord_x)
        Me.Controls.Add(Me.lbl_nome_pto)
        Me.Controls.Add(Me.txt_nome_punto)
        Me.Controls.Add(Me.lbl_coordy)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_ModificaCoordinate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modifica coordinate"
        CType(Me.PictureBoxCancellaPunto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_annulla As System.Windows.Forms.Button
    Friend WithEvents btn_sel As System.Windows.Forms.Button
    Public WithEvents txt_coord_z As System.Windows.Forms.TextBox
    Public WithEvents txt_coord_y As System.Windows.Forms.TextBox
    Public WithEvents txt_coord_x As System.Windows.Forms.TextBox
    Public WithEvents txt_nome_punto As System.Windows.Forms.TextBox
    Public WithEvents txt_info As System.Windows.Forms.TextBox
    Public WithEvents lbl_coordx As System.Windows.Forms.Label
    Public WithEvents lbl_coordz As System.Windows.Forms.Label
    Public WithEvents lbl_nome_pto As System.Windows.Forms.Label
    Public WithEvents lbl_coordy As System.Windows.Forms.Label
    Public WithEvents lbl_info As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents PictureBoxCancellaPunto As System.Windows.Forms.PictureBox
End Class
