<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_arch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_arch))
        Me.GridPunti = New System.Windows.Forms.DataGridView()
        Me.LabelTit2 = New System.Windows.Forms.Label()
        Me.LabelTit1 = New System.Windows.Forms.Label()
        Me.ListTabelle = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BtnAggTable = New System.Windows.Forms.Button()
        Me.BtnCancArch = New System.Windows.Forms.Button()
        Me.TxtNomeArch = New System.Windows.Forms.TextBox()
        Me.BtnAggRecord = New System.Windows.Forms.Button()
        Me.BtnCanc = New System.Windows.Forms.Button()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnTAF = New System.Windows.Forms.Button()
        Me.BtnImg = New System.Windows.Forms.Button()
        Me.BtnMonogr = New System.Windows.Forms.Button()
        Me.BtnCoordByGoogle = New System.Windows.Forms.Button()
        Me.BtnEspSel = New System.Windows.Forms.Button()
        Me.BtnEspCoord = New System.Windows.Forms.Button()
        Me.TxtFindPto = New System.Windows.Forms.TextBox()
        Me.BtnFindPto = New System.Windows.Forms.Button()
        Me.BtnLatLonWEB = New System.Windows.Forms.Button()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnArchGoogle = New System.Windows.Forms.Button()
        Me.lblInfo = New System.Windows.Forms.Label()
        CType(Me.GridPunti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridPunti
        '
        Me.GridPunti.AllowUserToOrderColumns = True
        Me.GridPunti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridPunti.Location = New System.Drawing.Point(6, 126)
        Me.GridPunti.Name = "GridPunti"
        Me.GridPunti.Size = New System.Drawing.Size(994, 450)
        Me.GridPunti.TabIndex = 0
        '
        'LabelTit2
        '
        Me.LabelTit2.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabelTit2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTit2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LabelTit2.Location = New System.Drawing.Point(3, 60)
        Me.LabelTit2.Name = "LabelTit2"
        Me.LabelTit2.Size = New System.Drawing.Size(1001, 19)
        Me.LabelTit2.TabIndex = 23
        Me.LabelTit2.Text = "Tabella dei punti in archivio"
        '
        'LabelTit1
        '
        Me.LabelTit1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabelTit1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTit1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LabelTit1.Location = New System.Drawing.Point(3, 3)
        Me.LabelTit1.Name = "LabelTit1"
        Me.LabelTit1.Size = New System.Drawing.Size(1001, 19)
        Me.LabelTit1.TabIndex = 26
        Me.LabelTit1.Text = "Lista degli archivi dei punti topografici"
        '
        'ListTabelle
        '
        Me.ListTabelle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListTabelle.FormattingEnabled = True
        Me.ListTabelle.Location = New System.Drawing.Point(111, 31)
        Me.ListTabelle.Name = "ListTabelle"
        Me.ListTabelle.Size = New System.Drawing.Size(223, 21)
        Me.ListTabelle.TabIndex = 27
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Seleziona archivio"
        '
        'BtnAggTable
        '
        Me.BtnAggTable.Image = CType(resources.GetObject("BtnAggTable.Image"), System.Drawing.Image)
        Me.BtnAggTable.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnAggTable.Location = New System.Drawing.Point(340, 25)
        Me.BtnAggTable.Name = "BtnAggTable"
        Me.BtnAggTable.Size = New System.Drawing.Size(150, 30)
        Me.BtnAggTable.TabIndex = 29
        Me.BtnAggTable.Text = "Nuovo archivio"
        Me.BtnAggTable.UseVisualStyleBackColor = True
        '
        'BtnCancArch
        '
        Me.BtnCancArch.Image = CType(resources.GetObject("BtnCancArch.Image"), System.Drawing.Image)
        Me.BtnCancArch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCancArch.Location = New System.Drawing.Point(674, 25)
        Me.BtnCancArch.Name = "BtnCancArch"
        Me.BtnCancArch.Size = New System.Drawing.Size(150, 30)
        Me.BtnCancArch.TabIndex = 30
        Me.BtnCancArch.Text = "Cancella archivio"
        Me.BtnCancArch.UseVisualStyleBackColor = True
        '
        'TxtNomeArch
        '
        Me.TxtNomeArch.Location = New System.Drawing.Point(496, 31)
        Me.TxtNomeArch.MaxLength = 20
        Me.TxtNomeArch.Name = "TxtNomeArch"
        Me.TxtNomeArch.Size = New System.Drawing.Size(172, 20)
        Me.TxtNomeArch.TabIndex = 31
        '
        'BtnAggRecord
        '
        Me.BtnAggRecord.Image = CType(resources.GetObject("BtnAggRecord.Image"), System.Drawing.Image)
        Me.BtnAggRecord.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAggRecord.Location = New System.Drawing.Point(6, 84)
        Me.BtnAggRecord.Name = "BtnAggRecord"
        Me.BtnAggRecord.Size = New System.Drawing.Size(115, 35)
        Me.BtnAggRecord.TabIndex = 32
        Me.BtnAggRecord.Text = "Nuovo punto"
        Me.BtnAggRecord.UseVisualStyleBackColor = True
        '
        'BtnCanc
        '
        Me.BtnCanc.Image = CType(resources.GetObject("BtnCanc.Image"), System.Drawing.Image)
        Me.BtnCanc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCanc.Location = New System.Drawing.Point(127, 84)
        Me.BtnCanc.Name = "BtnCanc"
        Me.BtnCanc.Size = New System.Drawing.Size(115, 35)
        Me.BtnCanc.TabIndex = 33
        Me.BtnCanc.Text = "Cancella punti"
        Me.BtnCanc.UseVisualStyleBackColor = True
        '
        'BtnClose
        '
        Me.BtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClose.Image = CType(resources.GetObject("BtnClose.Image"), System.Drawing.Image)
        Me.BtnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClose.Location = New System.Drawing.Point(879, 582)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(115, 40)
        Me.BtnClose.TabIndex = 34
        Me.BtnClose.Text = "C&hiudi"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'BtnTAF
        '
        Me.BtnTAF.Image = CType(resources.GetObject("BtnTAF.Image"), System.Drawing.Image)
        Me.BtnTAF.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnTAF.Location = New System.Drawing.Point(248, 84)
        Me.BtnTAF.Name = "BtnTAF"
        Me.BtnTAF.Size = New System.Drawing.Size(115, 35)
        Me.BtnTAF.TabIndex = 35
        Me.BtnTAF.Text = "Importa TAF"
        Me.BtnTAF.UseVisualStyleBackColor = True
        '
        'BtnImg
        '
        Me.BtnImg.Image = CType(resources.GetObject("BtnImg.Image"), System.Drawing.Image)
        Me.BtnImg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnImg.Location = New System.Drawing.Point(732, 84)
        Me.BtnImg.Name = "BtnImg"
        Me.BtnImg.Size = New System.Drawing.Size(115, 35)
        Me.BtnImg.TabIndex = 36
        Me.BtnImg.Text = "Associa" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Immagine"
        Me.BtnImg.UseVisualStyleBackColor = True
        '
        'BtnMonogr
        '
        Me.BtnMonogr.Image = CType(resources.GetObject("BtnMonogr.Image"), System.Drawing.Image)
        Me.BtnMonogr.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMonogr.Location = New System.Drawing.Point(853, 84)
        Me.BtnMonogr.Name = "BtnMonogr"
        Me.BtnMonogr.Size = New System.Drawing.Size(115, 35)
        Me.BtnMonogr.TabIndex = 37
        Me.BtnMonogr.Text = "Associa" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Monografia"
        Me.BtnMonogr.UseVisualStyleBackColor = True
        '
        'BtnCoordByGoogle
        '
        Me.BtnCoordByGoogle.Image = CType(resources.GetObject("BtnCoordByGoogle.Image"), System.Drawing.Image)
        Me.BtnCoordByGoogle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCoordByGoogle.Location = New System.Drawing.Point(490, 84)
        Me.BtnCoordByGoogle.Name = "BtnCoordByGoogle"
        Me.BtnCoordByGoogle.Size = New System.Drawing.Size(115, 35)
        Me.BtnCoordByGoogle.TabIndex = 38
        Me.BtnCoordByGoogle.Text = "Lat. Long. da" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Google Earth"
        Me.BtnCoordByGoogle.UseVisualStyleBackColor = True
        '
        'BtnEspSel
        '
        Me.BtnEspSel.Image = CType(resources.GetObject("BtnEspSel.Image"), System.Drawing.Image)
        Me.BtnEspSel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEspSel.Location = New System.Drawing.Point(723, 582)
        Me.BtnEspSel.Name = "BtnEspSel"
        Me.BtnEspSel.Size = New System.Drawing.Size(150, 40)
        Me.BtnEspSel.TabIndex = 39
        Me.BtnEspSel.Text = "&Esporta selezionati"
        Me.BtnEspSel.UseVisualStyleBackColor = True
        Me.BtnEspSel.Visible = False
        '
        'BtnEspCoord
        '
        Me.BtnEspCoord.Image = CType(resources.GetObject("BtnEspCoord.Image"), System.Drawing.Image)
        Me.BtnEspCoord.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEspCoord.Location = New System.Drawing.Point(723, 582)
        Me.BtnEspCoord.Name = "BtnEspCoord"
        Me.BtnEspCoord.Size = New System.Drawing.Size(150, 40)
        Me.BtnEspCoord.TabIndex = 40
        Me.BtnEspCoord.Text = "&Immetti coordinate"
        Me.BtnEspCoord.UseVisualStyleBackColor = True
        Me.BtnEspCoord.Visible = False
        '
        'TxtFindPto
        '
        Me.TxtFindPto.Location = New System.Drawing.Point(35, 592)
        Me.TxtFindPto.MaxLength = 20
        Me.TxtFindPto.Name = "TxtFindPto"
        Me.TxtFindPto.Size = New System.Drawing.Size(130, 20)
        Me.TxtFindPto.TabIndex = 41
        '
        'BtnFindPto
        '
        Me.BtnFindPto.Image = CType(resources.GetObject("BtnFindPto.Image"), System.Drawing.Image)
        Me.BtnFindPto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnFindPto.Location = New System.Drawing.Point(171, 588)
        Me.BtnFindPto.Name = "BtnFindPto"
        Me.BtnFindPto.Size = New System.Drawing.Size(120, 28)
        Me.BtnFindPto.TabIndex = 42
        Me.BtnFindPto.Text = "Trova punto"
        Me.BtnFindPto.UseVisualStyleBackColor = True
        '
        'BtnLatLonWEB
        '
        Me.BtnLatLonWEB.Image = CType(resources.GetObject("BtnLatLonWEB.Image"), System.Drawing.Image)
        Me.BtnLatLonWEB.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLatLonWEB.Location = New System.Drawing.Point(369, 84)
        Me.BtnLatLonWEB.Name = "BtnLatLonWEB"
        Me.BtnLatLonWEB.Size = New System.Drawing.Size(115, 35)
        Me.BtnLatLonWEB.TabIndex = 43
        Me.BtnLatLonWEB.Text = "Importa TAF" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in Lat. Long."
        Me.BtnLatLonWEB.UseVisualStyleBackColor = True
        '
        'BtnArchGoogle
        '
        Me.BtnArchGoogle.Image = CType(resources.GetObject("BtnArchGoogle.Image"), System.Drawing.Image)
        Me.BtnArchGoogle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnArchGoogle.Location = New System.Drawing.Point(611, 84)
        Me.BtnArchGoogle.Name = "BtnArchGoogle"
        Me.BtnArchGoogle.Size = New System.Drawing.Size(115, 35)
        Me.BtnArchGoogle.TabIndex = 44
        Me.BtnArchGoogle.Text = "Visualizza su" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Google Earth"
        Me.BtnArchGoogle.UseVisualStyleBackColor = True
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.Color.Red
        Me.lblInfo.Location = New System.Drawing.Point(321, 592)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(252, 20)
        Me.lblInfo.TabIndex = 45
        Me.lblInfo.Text = "Attendere il caricamento dei dati ..."
        Me.lblInfo.Visible = False
        '
        'frm_arch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnClose
        Me.ClientSize = New System.Drawing.Size(1006, 630)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.BtnArchGoogle)
        Me.Controls.Add(Me.BtnLatLonWEB)
        Me.Controls.Add(Me.BtnFindPto)
        Me.Controls.Add(Me.TxtFindPto)
        Me.Controls.Add(Me.BtnEspCoord)
        Me.Controls.Add(Me.BtnEspSel)
        Me.Controls.Add(Me.BtnCoordByGoogle)
        Me.Controls.Add(Me.BtnMonogr)
        Me.Controls.Add(Me.BtnImg)
        Me.Controls.Add(Me.BtnTAF)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.BtnCanc)
        Me.Controls.Add(Me.BtnAggRecord)
        Me.Controls.Add(Me.TxtNomeArch)
        Me.Controls.Add(Me.BtnCancArch)
        Me.Controls.Add(Me.BtnAggTable)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ListTabelle)
        Me.Controls.Add(Me.LabelTit1)
        Me.Controls.Add(Me.LabelTit2)
        Me.Controls.Add(Me.GridPunti)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frm_arch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Archivio punti topografici"
        CType(Me.GridPunti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridPunti As System.Windows.Forms.DataGridView
    Friend WithEvents LabelTit2 As System.Windows.Forms.Label
    Friend WithEvents LabelTit1 As System.Windows.Forms.Label
    Friend WithEvents ListTabelle As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtnAggTable As System.Windows.Forms.Button
    Friend WithEvents BtnCancArch As System.Windows.Forms.Button
    Friend WithEvents TxtNomeArch As System.Windows.Forms.TextBox
    Friend WithEvents BtnAggRecord As System.Windows.Forms.Button
    Friend WithEvents BtnCanc As System.Windows.Forms.Button
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents BtnTAF As System.Windows.Forms.Button
    Friend WithEvents BtnImg As System.Windows.Forms.Button
    Friend WithEvents BtnMonogr As System.Windows.Forms.Button
    Friend WithEvents BtnCoordByGoogle As System.Windows.Forms.Button
    Friend WithEvents BtnEspSel As System.Windows.Forms.Button
    Friend WithEvents BtnEspCoord As System.Windows.Forms.Button
    Friend WithEvents TxtFindPto As System.Windows.Forms.TextBox
    Friend WithEvents BtnFindPto As System.Windows.Forms.Button
    Friend WithEvents BtnLatLonWEB As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents BtnArchGoogle As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
End Class
