<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShpIn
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShpIn))
        Me.Map = New AxMapWinGIS.AxMap()
        Me.BtnStop = New System.Windows.Forms.Button()
        Me.LblPerc = New System.Windows.Forms.Label()
        Me.ProgBar = New System.Windows.Forms.ProgressBar()
        Me.BtnExit = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnZoomLimiti = New System.Windows.Forms.Button()
        Me.BtnPan = New System.Windows.Forms.Button()
        Me.BtnZoomMeno = New System.Windows.Forms.Button()
        Me.BtnImpShp = New System.Windows.Forms.Button()
        Me.BtnZoomP = New System.Windows.Forms.Button()
        Me.ListUnit = New System.Windows.Forms.ComboBox()
        Me.LblCoord = New System.Windows.Forms.Label()
        Me.LabelTit = New System.Windows.Forms.Label()
        Me.BtnOpen = New System.Windows.Forms.Button()
        Me.LblFile = New System.Windows.Forms.Label()
        Me.BtnMisura = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ListMapp = New System.Windows.Forms.ComboBox()
        Me.ListLayer = New System.Windows.Forms.ListView()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.Map, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Map
        '
        Me.Map.Enabled = True
        Me.Map.Location = New System.Drawing.Point(238, 70)
        Me.Map.Name = "Map"
        Me.Map.OcxState = CType(resources.GetObject("Map.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Map.Size = New System.Drawing.Size(756, 465)
        Me.Map.TabIndex = 0
        '
        'BtnStop
        '
        Me.BtnStop.Location = New System.Drawing.Point(691, 5)
        Me.BtnStop.Name = "BtnStop"
        Me.BtnStop.Size = New System.Drawing.Size(85, 22)
        Me.BtnStop.TabIndex = 70
        Me.BtnStop.Text = "Interrompi"
        Me.BtnStop.UseVisualStyleBackColor = True
        Me.BtnStop.Visible = False
        '
        'LblPerc
        '
        Me.LblPerc.AutoSize = True
        Me.LblPerc.Location = New System.Drawing.Point(624, 10)
        Me.LblPerc.Name = "LblPerc"
        Me.LblPerc.Size = New System.Drawing.Size(39, 13)
        Me.LblPerc.TabIndex = 69
        Me.LblPerc.Text = "0.00 %"
        Me.LblPerc.Visible = False
        '
        'ProgBar
        '
        Me.ProgBar.Location = New System.Drawing.Point(622, 28)
        Me.ProgBar.Name = "ProgBar"
        Me.ProgBar.Size = New System.Drawing.Size(154, 13)
        Me.ProgBar.TabIndex = 68
        Me.ProgBar.Visible = False
        '
        'BtnExit
        '
        Me.BtnExit.Image = CType(resources.GetObject("BtnExit.Image"), System.Drawing.Image)
        Me.BtnExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnExit.Location = New System.Drawing.Point(546, 8)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(70, 35)
        Me.BtnExit.TabIndex = 67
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
        Me.Label1.TabIndex = 66
        Me.Label1.Text = "Unità di misura :"
        '
        'BtnZoomLimiti
        '
        Me.BtnZoomLimiti.Image = CType(resources.GetObject("BtnZoomLimiti.Image"), System.Drawing.Image)
        Me.BtnZoomLimiti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnZoomLimiti.Location = New System.Drawing.Point(390, 8)
        Me.BtnZoomLimiti.Name = "BtnZoomLimiti"
        Me.BtnZoomLimiti.Size = New System.Drawing.Size(70, 35)
        Me.BtnZoomLimiti.TabIndex = 65
        Me.BtnZoomLimiti.Text = "Limiti"
        Me.BtnZoomLimiti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnZoomLimiti.UseVisualStyleBackColor = True
        '
        'BtnPan
        '
        Me.BtnPan.Image = CType(resources.GetObject("BtnPan.Image"), System.Drawing.Image)
        Me.BtnPan.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPan.Location = New System.Drawing.Point(314, 8)
        Me.BtnPan.Name = "BtnPan"
        Me.BtnPan.Size = New System.Drawing.Size(70, 35)
        Me.BtnPan.TabIndex = 64
        Me.BtnPan.Text = "Pan"
        Me.BtnPan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPan.UseVisualStyleBackColor = True
        '
        'BtnZoomMeno
        '
        Me.BtnZoomMeno.Image = CType(resources.GetObject("BtnZoomMeno.Image"), System.Drawing.Image)
        Me.BtnZoomMeno.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnZoomMeno.Location = New System.Drawing.Point(238, 8)
        Me.BtnZoomMeno.Name = "BtnZoomMeno"
        Me.BtnZoomMeno.Size = New System.Drawing.Size(70, 35)
        Me.BtnZoomMeno.TabIndex = 63
        Me.BtnZoomMeno.Text = "Zoom -"
        Me.BtnZoomMeno.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnZoomMeno.UseVisualStyleBackColor = True
        '
        'BtnImpShp
        '
        Me.BtnImpShp.Image = CType(resources.GetObject("BtnImpShp.Image"), System.Drawing.Image)
        Me.BtnImpShp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnImpShp.Location = New System.Drawing.Point(82, 8)
        Me.BtnImpShp.Name = "BtnImpShp"
        Me.BtnImpShp.Size = New System.Drawing.Size(70, 35)
        Me.BtnImpShp.TabIndex = 62
        Me.BtnImpShp.Text = "Importa"
        Me.BtnImpShp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnImpShp.UseVisualStyleBackColor = True
        '
        'BtnZoomP
        '
        Me.BtnZoomP.Image = CType(resources.GetObject("BtnZoomP.Image"), System.Drawing.Image)
        Me.BtnZoomP.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnZoomP.Location = New System.Drawing.Point(162, 8)
        Me.BtnZoomP.Name = "BtnZoomP"
        Me.BtnZoomP.Size = New System.Drawing.Size(70, 35)
        Me.BtnZoomP.TabIndex = 61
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
        Me.ListUnit.TabIndex = 60
        '
        'LblCoord
        '
        Me.LblCoord.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LblCoord.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCoord.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LblCoord.Location = New System.Drawing.Point(6, 538)
        Me.LblCoord.Name = "LblCoord"
        Me.LblCoord.Size = New System.Drawing.Size(280, 19)
        Me.LblCoord.TabIndex = 59
        Me.LblCoord.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelTit
        '
        Me.LabelTit.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabelTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTit.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LabelTit.Location = New System.Drawing.Point(238, 48)
        Me.LabelTit.Name = "LabelTit"
        Me.LabelTit.Size = New System.Drawing.Size(756, 19)
        Me.LabelTit.TabIndex = 58
        Me.LabelTit.Text = "Anteprima del file ( inquadra la zona da importare nella finestra sottostante )"
        Me.LabelTit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnOpen
        '
        Me.BtnOpen.Image = CType(resources.GetObject("BtnOpen.Image"), System.Drawing.Image)
        Me.BtnOpen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnOpen.Location = New System.Drawing.Point(6, 8)
        Me.BtnOpen.Name = "BtnOpen"
        Me.BtnOpen.Size = New System.Drawing.Size(70, 35)
        Me.BtnOpen.TabIndex = 57
        Me.BtnOpen.Text = "Apri"
        Me.BtnOpen.UseVisualStyleBackColor = True
        '
        'LblFile
        '
        Me.LblFile.AutoSize = True
        Me.LblFile.Location = New System.Drawing.Point(292, 540)
        Me.LblFile.Name = "LblFile"
        Me.LblFile.Size = New System.Drawing.Size(0, 13)
        Me.LblFile.TabIndex = 71
        '
        'BtnMisura
        '
        Me.BtnMisura.Image = CType(resources.GetObject("BtnMisura.Image"), System.Drawing.Image)
        Me.BtnMisura.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMisura.Location = New System.Drawing.Point(466, 8)
        Me.BtnMisura.Name = "BtnMisura"
        Me.BtnMisura.Size = New System.Drawing.Size(70, 35)
        Me.BtnMisura.TabIndex = 72
        Me.BtnMisura.Text = "Misura"
        Me.BtnMisura.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnMisura.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(884, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 13)
        Me.Label2.TabIndex = 74
        Me.Label2.Text = "Mappa sottostante :"
        '
        'ListMapp
        '
        Me.ListMapp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListMapp.FormattingEnabled = True
        Me.ListMapp.Location = New System.Drawing.Point(884, 20)
        Me.ListMapp.Name = "ListMapp"
        Me.ListMapp.Size = New System.Drawing.Size(110, 21)
        Me.ListMapp.TabIndex = 73
        '
        'ListLayer
        '
        Me.ListLayer.Location = New System.Drawing.Point(6, 70)
        Me.ListLayer.Name = "ListLayer"
        Me.ListLayer.Size = New System.Drawing.Size(226, 465)
        Me.ListLayer.TabIndex = 75
        Me.ListLayer.UseCompatibleStateImageBehavior = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label3.Location = New System.Drawing.Point(6, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(226, 19)
        Me.Label3.TabIndex = 76
        Me.Label3.Text = "Layer"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmShpIn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(999, 561)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ListLayer)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ListMapp)
        Me.Controls.Add(Me.BtnMisura)
        Me.Controls.Add(Me.LblFile)
        Me.Controls.Add(Me.BtnStop)
        Me.Controls.Add(Me.LblPerc)
        Me.Controls.Add(Me.ProgBar)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnZoomLimiti)
        Me.Controls.Add(Me.BtnPan)
        Me.Controls.Add(Me.BtnZoomMeno)
        Me.Controls.Add(Me.BtnImpShp)
        Me.Controls.Add(Me.BtnZoomP)
        Me.Controls.Add(Me.ListUnit)
        Me.Controls.Add(Me.LblCoord)
        Me.Controls.Add(Me.LabelTit)
        Me.Controls.Add(Me.BtnOpen)
        Me.Controls.Add(Me.Map)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1015, 600)
        Me.Name = "frmShpIn"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importa file Shape"
        CType(Me.Map, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Map As AxMapWinGIS.AxMap
    Friend WithEvents BtnStop As System.Windows.Forms.Button
    Friend WithEvents LblPerc As System.Windows.Forms.Label
    Friend WithEvents ProgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnZoomLimiti As System.Windows.Forms.Button
    Friend WithEvents BtnPan As System.Windows.Forms.Button
    Friend WithEvents BtnZoomMeno As System.Windows.Forms.Button
    Friend WithEvents BtnImpShp As System.Windows.Forms.Button
    Friend WithEvents BtnZoomP As System.Windows.Forms.Button
    Friend WithEvents ListUnit As System.Windows.Forms.ComboBox
    Friend WithEvents LblCoord As System.Windows.Forms.Label
    Friend WithEvents LabelTit As System.Windows.Forms.Label
    Friend WithEvents BtnOpen As System.Windows.Forms.Button
    Friend WithEvents LblFile As System.Windows.Forms.Label
    Friend WithEvents BtnMisura As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ListMapp As System.Windows.Forms.ComboBox
    Friend WithEvents ListLayer As System.Windows.Forms.ListView
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
