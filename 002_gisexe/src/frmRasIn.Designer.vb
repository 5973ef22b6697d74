<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRasIn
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRasIn))
        Me.Map = New AxMapWinGIS.AxMap
        Me.BtnExit = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.BtnSave = New System.Windows.Forms.Button
        Me.BtnZoomLimiti = New System.Windows.Forms.Button
        Me.BtnPan = New System.Windows.Forms.Button
        Me.BtnZoomMeno = New System.Windows.Forms.Button
        Me.BtnImpRas = New System.Windows.Forms.Button
        Me.BtnZoomP = New System.Windows.Forms.Button
        Me.ListUnit = New System.Windows.Forms.ComboBox
        Me.LblCoord = New System.Windows.Forms.Label
        Me.LabelTit = New System.Windows.Forms.Label
        Me.BtnOpen = New System.Windows.Forms.Button
        Me.LblFile = New System.Windows.Forms.Label
        Me.BtnMisura = New System.Windows.Forms.Button
        CType(Me.Map, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Map
        '
        Me.Map.Enabled = True
        Me.Map.Location = New System.Drawing.Point(6, 70)
        Me.Map.Name = "Map"
        Me.Map.OcxState = CType(resources.GetObject("Map.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Map.Size = New System.Drawing.Size(872, 465)
        Me.Map.TabIndex = 0
        '
        'BtnExit
        '
        Me.BtnExit.Image = CType(resources.GetObject("BtnExit.Image"), System.Drawing.Image)
        Me.BtnExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnExit.Location = New System.Drawing.Point(656, 8)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(70, 35)
        Me.BtnExit.TabIndex = 51
        Me.BtnExit.Text = "Chiudi"
        Me.BtnExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnExit.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(782, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 50
        Me.Label1.Text = "Unità di misura :"
        '
        'BtnSave
        '
        Me.BtnSave.Image = CType(resources.GetObject("BtnSave.Image"), System.Drawing.Image)
        Me.BtnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSave.Location = New System.Drawing.Point(92, 8)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(80, 35)
        Me.BtnSave.TabIndex = 49
        Me.BtnSave.Text = "Salva"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'BtnZoomLimiti
        '
        Me.BtnZoomLimiti.Image = CType(resources.GetObject("BtnZoomLimiti.Image"), System.Drawing.Image)
        Me.BtnZoomLimiti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnZoomLimiti.Location = New System.Drawing.Point(498, 8)
        Me.BtnZoomLimiti.Name = "BtnZoomLimiti"
        Me.BtnZoomLimiti.Size = New System.Drawing.Size(70, 35)
        Me.BtnZoomLimiti.TabIndex = 48
        Me.BtnZoomLimiti.Text = "Limiti"
        Me.BtnZoomLimiti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnZoomLimiti.UseVisualStyleBackColor = True
        '
        'BtnPan
        '
        Me.BtnPan.Image = CType(resources.GetObject("BtnPan.Image"), System.Drawing.Image)
        Me.BtnPan.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPan.Location = New System.Drawing.Point(422, 8)
        Me.BtnPan.Name = "BtnPan"
        Me.BtnPan.Size = New System.Drawing.Size(70, 35)
        Me.BtnPan.TabIndex = 47
        Me.BtnPan.Text = "Pan"
        Me.BtnPan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPan.UseVisualStyleBackColor = True
        '
        'BtnZoomMeno
        '
        Me.BtnZoomMeno.Image = CType(resources.GetObject("BtnZoomMeno.Image"), System.Drawing.Image)
        Me.BtnZoomMeno.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnZoomMeno.Location = New System.Drawing.Point(346, 8)
        Me.BtnZoomMeno.Name = "BtnZoomMeno"
        Me.BtnZoomMeno.Size = New System.Drawing.Size(70, 35)
        Me.BtnZoomMeno.TabIndex = 46
        Me.BtnZoomMeno.Text = "Zoom -"
        Me.BtnZoomMeno.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnZoomMeno.UseVisualStyleBackColor = True
        '
        'BtnImpRas
        '
        Me.BtnImpRas.Image = CType(resources.GetObject("BtnImpRas.Image"), System.Drawing.Image)
        Me.BtnImpRas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnImpRas.Location = New System.Drawing.Point(178, 8)
        Me.BtnImpRas.Name = "BtnImpRas"
        Me.BtnImpRas.Size = New System.Drawing.Size(80, 35)
        Me.BtnImpRas.TabIndex = 45
        Me.BtnImpRas.Text = "Importa"
        Me.BtnImpRas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnImpRas.UseVisualStyleBackColor = True
        '
        'BtnZoomP
        '
        Me.BtnZoomP.Image = CType(resources.GetObject("BtnZoomP.Image"), System.Drawing.Image)
        Me.BtnZoomP.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnZoomP.Location = New System.Drawing.Point(270, 8)
        Me.BtnZoomP.Name = "BtnZoomP"
        Me.BtnZoomP.Size = New System.Drawing.Size(70, 35)
        Me.BtnZoomP.TabIndex = 44
        Me.BtnZoomP.Text = "Zoom +"
        Me.BtnZoomP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnZoomP.UseVisualStyleBackColor = True
        '
        'ListUnit
        '
        Me.ListUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListUnit.FormattingEnabled = True
        Me.ListUnit.Location = New System.Drawing.Point(782, 20)
        Me.ListUnit.Name = "ListUnit"
        Me.ListUnit.Size = New System.Drawing.Size(96, 21)
        Me.ListUnit.TabIndex = 43
        '
        'LblCoord
        '
        Me.LblCoord.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LblCoord.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCoord.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LblCoord.Location = New System.Drawing.Point(6, 538)
        Me.LblCoord.Name = "LblCoord"
        Me.LblCoord.Size = New System.Drawing.Size(280, 19)
        Me.LblCoord.TabIndex = 42
        Me.LblCoord.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelTit
        '
        Me.LabelTit.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabelTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTit.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LabelTit.Location = New System.Drawing.Point(6, 48)
        Me.LabelTit.Name = "LabelTit"
        Me.LabelTit.Size = New System.Drawing.Size(872, 19)
        Me.LabelTit.TabIndex = 41
        Me.LabelTit.Text = "Anteprima dell'immagine da importare"
        Me.LabelTit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnOpen
        '
        Me.BtnOpen.Image = CType(resources.GetObject("BtnOpen.Image"), System.Drawing.Image)
        Me.BtnOpen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnOpen.Location = New System.Drawing.Point(6, 8)
        Me.BtnOpen.Name = "BtnOpen"
        Me.BtnOpen.Size = New System.Drawing.Size(80, 35)
        Me.BtnOpen.TabIndex = 40
        Me.BtnOpen.Text = "Apri"
        Me.BtnOpen.UseVisualStyleBackColor = True
        '
        'LblFile
        '
        Me.LblFile.AutoSize = True
        Me.LblFile.Location = New System.Drawing.Point(292, 539)
        Me.LblFile.Name = "LblFile"
        Me.LblFile.Size = New System.Drawing.Size(0, 13)
        Me.LblFile.TabIndex = 52
        '
        'BtnMisura
        '
        Me.BtnMisura.Image = CType(resources.GetObject("BtnMisura.Image"), System.Drawing.Image)
        Me.BtnMisura.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMisura.Location = New System.Drawing.Point(574, 8)
        Me.BtnMisura.Name = "BtnMisura"
        Me.BtnMisura.Size = New System.Drawing.Size(70, 35)
        Me.BtnMisura.TabIndex = 53
        Me.BtnMisura.Text = "Misura"
        Me.BtnMisura.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnMisura.UseVisualStyleBackColor = True
        '
        'frmRasIn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 562)
        Me.Controls.Add(Me.BtnMisura)
        Me.Controls.Add(Me.LblFile)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.BtnZoomLimiti)
        Me.Controls.Add(Me.BtnPan)
        Me.Controls.Add(Me.BtnZoomMeno)
        Me.Controls.Add(Me.BtnImpRas)
        Me.Controls.Add(Me.BtnZoomP)
        Me.Controls.Add(Me.ListUnit)
        Me.Controls.Add(Me.LblCoord)
        Me.Controls.Add(Me.LabelTit)
        Me.Controls.Add(Me.BtnOpen)
        Me.Controls.Add(Me.Map)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(900, 600)
        Me.Name = "frmRasIn"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importa raster GIS georeferenziato"
        CType(Me.Map, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Map As AxMapWinGIS.AxMap
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents BtnZoomLimiti As System.Windows.Forms.Button
    Friend WithEvents BtnPan As System.Windows.Forms.Button
    Friend WithEvents BtnZoomMeno As System.Windows.Forms.Button
    Friend WithEvents BtnImpRas As System.Windows.Forms.Button
    Friend WithEvents BtnZoomP As System.Windows.Forms.Button
    Friend WithEvents ListUnit As System.Windows.Forms.ComboBox
    Friend WithEvents LblCoord As System.Windows.Forms.Label
    Friend WithEvents LabelTit As System.Windows.Forms.Label
    Friend WithEvents BtnOpen As System.Windows.Forms.Button
    Friend WithEvents LblFile As System.Windows.Forms.Label
    Friend WithEvents BtnMisura As System.Windows.Forms.Button
End Class
