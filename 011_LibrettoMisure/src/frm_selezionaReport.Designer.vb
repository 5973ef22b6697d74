<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_selezionaReport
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_selezionaReport))
        Me.ListBoxReport = New System.Windows.Forms.ListBox
        Me.TextBoxSeleziona = New System.Windows.Forms.TextBox
        Me.LabelSeleziona = New System.Windows.Forms.Label
        Me.btnAnnulla = New System.Windows.Forms.Button
        Me.btnAvanti = New System.Windows.Forms.Button
        Me.PictureBoxCancellaReport = New System.Windows.Forms.PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBoxCancellaTutto = New System.Windows.Forms.PictureBox
        Me.PictureBoxUndo = New System.Windows.Forms.PictureBox
        CType(Me.PictureBoxCancellaReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxCancellaTutto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxUndo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ListBoxReport
        '
        Me.ListBoxReport.FormattingEnabled = True
        Me.ListBoxReport.Location = New System.Drawing.Point(15, 36)
        Me.ListBoxReport.Name = "ListBoxReport"
        Me.ListBoxReport.Size = New System.Drawing.Size(315, 186)
        Me.ListBoxReport.TabIndex = 0
        '
        'TextBoxSeleziona
        '
        Me.TextBoxSeleziona.Location = New System.Drawing.Point(15, 237)
        Me.TextBoxSeleziona.Name = "TextBoxSeleziona"
        Me.TextBoxSeleziona.Size = New System.Drawing.Size(315, 20)
        Me.TextBoxSeleziona.TabIndex = 1
        '
        'LabelSeleziona
        '
        Me.LabelSeleziona.AutoSize = True
        Me.LabelSeleziona.Location = New System.Drawing.Point(24, 11)
        Me.LabelSeleziona.Name = "LabelSeleziona"
        Me.LabelSeleziona.Size = New System.Drawing.Size(200, 13)
        Me.LabelSeleziona.TabIndex = 2
        Me.LabelSeleziona.Text = "Lista libretti topografici presenti nel lavoro"
        '
        'btnAnnulla
        '
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(180, 280)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(150, 40)
        Me.btnAnnulla.TabIndex = 62
        Me.btnAnnulla.Text = "A&nnulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'btnAvanti
        '
        Me.btnAvanti.Image = CType(resources.GetObject("btnAvanti.Image"), System.Drawing.Image)
        Me.btnAvanti.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAvanti.Location = New System.Drawing.Point(15, 280)
        Me.btnAvanti.Name = "btnAvanti"
        Me.btnAvanti.Size = New System.Drawing.Size(150, 40)
        Me.btnAvanti.TabIndex = 61
        Me.btnAvanti.Text = "&Procede"
        Me.btnAvanti.UseVisualStyleBackColor = True
        '
        'PictureBoxCancellaReport
        '
        Me.PictureBoxCancellaReport.Image = CType(resources.GetObject("PictureBoxCancellaReport.Image"), System.Drawing.Image)
        Me.PictureBoxCancellaReport.Location = New System.Drawing.Point(343, 69)
        Me.PictureBoxCancellaReport.Name = "PictureBoxCancellaReport"
        Me.PictureBoxCancellaReport.Size = New System.Drawing.Size(20, 20)
        Me.PictureBoxCancellaReport.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxCancellaReport.TabIndex = 320
        Me.PictureBoxCancellaReport.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBoxCancellaReport, "Elimina report selezionato")
        '
        'PictureBoxCancellaTutto
        '
        Me.PictureBoxCancellaTutto.Image = CType(resources.GetObject("PictureBoxCancellaTutto.Image"), System.Drawing.Image)
        Me.PictureBoxCancellaTutto.Location = New System.Drawing.Point(340, 116)
        Me.PictureBoxCancellaTutto.Name = "PictureBoxCancellaTutto"
        Me.PictureBoxCancellaTutto.Size = New System.Drawing.Size(26, 26)
        Me.PictureBoxCancellaTutto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxCancellaTutto.TabIndex = 321
        Me.PictureBoxCancellaTutto.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBoxCancellaTutto, "Elimina tutti i report")
        '
        'PictureBoxUndo
        '
        Me.PictureBoxUndo.Image = CType(resources.GetObject("PictureBoxUndo.Image"), System.Drawing.Image)
        Me.PictureBoxUndo.Location = New System.Drawing.Point(342, 173)
        Me.PictureBoxUndo.Name = "PictureBoxUndo"
        Me.PictureBoxUndo.Size = New System.Drawing.Size(23, 23)
        Me.PictureBoxUndo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxUndo.TabIndex = 322
        Me.PictureBoxUndo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBoxUndo, "Ripristina tutti i report")
        '
        'frm_selezionaReport
        '
        Me.AcceptButton = Me.btnAvanti
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAnnulla
        Me.ClientSize = New System.Drawing.Size(379, 346)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBoxUndo)
        Me.Controls.Add(Me.PictureBoxCancellaTutto)
        Me.Controls.Add(Me.PictureBoxCancellaReport)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnAvanti)
        Me.Controls.Add(Me.LabelSeleziona)
        Me.Controls.Add(Me.TextBoxSeleziona)
        Me.Controls.Add(Me.ListBoxReport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_selezionaReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Seleziona libretto"
        CType(Me.PictureBoxCancellaReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxCancellaTutto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxUndo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents ListBoxReport As System.Windows.Forms.ListBox
    Friend WithEvents TextBoxSeleziona As System.Windows.Forms.TextBox
    Friend WithEvents LabelSeleziona As System.Windows.Forms.Label
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents btnAvanti As System.Windows.Forms.Button
    Friend WithEvents PictureBoxCancellaReport As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PictureBoxCancellaTutto As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxUndo As System.Windows.Forms.PictureBox
End Class
