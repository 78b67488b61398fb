Partial Class frmProtocolEditor
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private components As System.ComponentModel.IContainer

	Friend WithEvents Panel5 As System.Windows.Forms.Panel
	Friend WithEvents btnComboReplacement As System.Windows.Forms.Button
	Public WithEvents cmbProtocol As System.Windows.Forms.ComboBox
	Friend WithEvents Panel6 As System.Windows.Forms.Panel
	Public WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents btnNew As System.Windows.Forms.Button
	Friend WithEvents Panel4 As System.Windows.Forms.Panel
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents lblBinMode As System.Windows.Forms.Label
	Public WithEvents lblScanTechnique As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents lblExposureTime As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents lblVoltage As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents lblCurrent As System.Windows.Forms.Label
	Public WithEvents txtKVP As System.Windows.Forms.TextBox
	Public WithEvents txtMA As System.Windows.Forms.TextBox
	Public WithEvents txtIntegrationTime As System.Windows.Forms.TextBox
	Friend WithEvents btnAdvanced As System.Windows.Forms.Button
	Friend WithEvents btnBasic As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents cbxMethod As System.Windows.Forms.ComboBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents txtAngleOfIncrement As System.Windows.Forms.TextBox
	Public WithEvents txtFramesToAverage As System.Windows.Forms.TextBox
	Public WithEvents txtViews As System.Windows.Forms.Label
	Public WithEvents btnQuit As System.Windows.Forms.Button
	Public WithEvents btnSaveAs As System.Windows.Forms.Button
	Public WithEvents btnSave As System.Windows.Forms.Button
	Friend WithEvents Panel7 As System.Windows.Forms.Panel
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents txtEstimatedTime As System.Windows.Forms.Label
	Public WithEvents lblPixelSize As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents txtEffectivePixelSize As System.Windows.Forms.Label
	Public WithEvents Label17 As System.Windows.Forms.Label
	Public WithEvents Label19 As System.Windows.Forms.Label
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Label25 As System.Windows.Forms.Label
	Public WithEvents Label31 As System.Windows.Forms.Label
	Public WithEvents Label33 As System.Windows.Forms.Label
	Public WithEvents Label34 As System.Windows.Forms.Label
	Friend WithEvents Panel9 As System.Windows.Forms.Panel
	Public WithEvents Label36 As System.Windows.Forms.Label
	Friend WithEvents panelBasic As System.Windows.Forms.Panel
	Friend WithEvents panelAdvanced As System.Windows.Forms.Panel
	Friend WithEvents btnStitching As System.Windows.Forms.Button
	Public WithEvents Label41 As System.Windows.Forms.Label
	Public WithEvents Label47 As System.Windows.Forms.Label
	Public WithEvents Label48 As System.Windows.Forms.Label
	Friend WithEvents Panel8 As System.Windows.Forms.Panel
	Public WithEvents Label52 As System.Windows.Forms.Label
	Friend WithEvents panelStitching As System.Windows.Forms.Panel
	Friend WithEvents cbxBinning As System.Windows.Forms.ComboBox
	Public WithEvents txtBedMovement As System.Windows.Forms.Label
	Public WithEvents Label54 As System.Windows.Forms.Label
	Public WithEvents Label37 As System.Windows.Forms.Label
	Public WithEvents txtFOVRequired As System.Windows.Forms.TextBox
	Friend WithEvents txtScansRequired As System.Windows.Forms.NumericUpDown
	Public WithEvents Label38 As System.Windows.Forms.Label
	Public WithEvents Label39 As System.Windows.Forms.Label
	Friend WithEvents cbxMultiBrights As System.Windows.Forms.ComboBox
	Friend WithEvents lblHelp As System.Windows.Forms.Label
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
	Public WithEvents Label24 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents btnCorrection As System.Windows.Forms.Button
	Friend WithEvents Panel11 As System.Windows.Forms.Panel
	Public WithEvents Label45 As System.Windows.Forms.Label
	Public WithEvents chkHighDynamicRange As System.Windows.Forms.CheckBox
	Public WithEvents chkStripNormalize As System.Windows.Forms.CheckBox
	Public WithEvents chkLowEndOutlier As System.Windows.Forms.CheckBox
	Public WithEvents chkHighEndOutlier As System.Windows.Forms.CheckBox
	Public WithEvents chkLongTermTrend As System.Windows.Forms.CheckBox
	Friend WithEvents PanelHelp As System.Windows.Forms.Panel
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents PanelInformation As System.Windows.Forms.Panel
	Friend WithEvents PanelCorrection As System.Windows.Forms.Panel
	Public WithEvents txtHighUA As System.Windows.Forms.TextBox
	Public WithEvents txtLowUA As System.Windows.Forms.TextBox
	Public WithEvents lblMultiBrights As System.Windows.Forms.Label
	Public WithEvents txtXrayTubePower As System.Windows.Forms.Label
	Public WithEvents lblXrayTubePower As System.Windows.Forms.Label
	Public WithEvents lblXrayTubePower2 As System.Windows.Forms.Label
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents lblEstimatedTime As System.Windows.Forms.Label
	Public WithEvents lblEstimatedTime2 As System.Windows.Forms.Label
	Public WithEvents Label20 As System.Windows.Forms.Label
	Public WithEvents Label27 As System.Windows.Forms.Label
	Public WithEvents txtDivider As System.Windows.Forms.TextBox
	Public WithEvents lblDivider As System.Windows.Forms.Label
	Public WithEvents lblTrigger As System.Windows.Forms.Label
	Friend WithEvents gbxTriggerDivider As System.Windows.Forms.GroupBox
	Friend WithEvents cbxScanBrightDarkFirst As System.Windows.Forms.ComboBox
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents txtDiskSpaceRequired As System.Windows.Forms.Label
	Friend WithEvents cbxScanType As System.Windows.Forms.ComboBox
	Public WithEvents lblFramesToAverage As System.Windows.Forms.Label
	Public WithEvents txtObjectPosition As System.Windows.Forms.TextBox
	Public WithEvents lblObjectPositionMM As System.Windows.Forms.Label
	Public WithEvents lblObjectPosition As System.Windows.Forms.Label
	Friend WithEvents lblGELogo As System.Windows.Forms.Label
	Public WithEvents lblVersion As System.Windows.Forms.Label

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.lblGELogo = New System.Windows.Forms.Label()
		Me.lblVersion = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Panel5 = New System.Windows.Forms.Panel()
		Me.Panel6 = New System.Windows.Forms.Panel()
		Me.Label14 = New System.Windows.Forms.Label()
		Me.cmbProtocol = New System.Windows.Forms.ComboBox()
		Me.btnComboReplacement = New System.Windows.Forms.Button()
		Me.btnNew = New System.Windows.Forms.Button()
		Me.btnBasic = New System.Windows.Forms.Button()
		Me.btnAdvanced = New System.Windows.Forms.Button()
		Me.btnStitching = New System.Windows.Forms.Button()
		Me.btnCorrection = New System.Windows.Forms.Button()
		Me.panelBasic = New System.Windows.Forms.Panel()
		Me.Panel4 = New System.Windows.Forms.Panel()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.lblVoltage = New System.Windows.Forms.Label()
		Me.txtKVP = New System.Windows.Forms.TextBox()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.lblCurrent = New System.Windows.Forms.Label()
		Me.txtMA = New System.Windows.Forms.TextBox()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.lblExposureTime = New System.Windows.Forms.Label()
		Me.txtIntegrationTime = New System.Windows.Forms.TextBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.lblScanTechnique = New System.Windows.Forms.Label()
		Me.cbxMethod = New System.Windows.Forms.ComboBox()
		Me.lblBinMode = New System.Windows.Forms.Label()
		Me.cbxBinning = New System.Windows.Forms.ComboBox()
		Me.panelAdvanced = New System.Windows.Forms.Panel()
		Me.Panel9 = New System.Windows.Forms.Panel()
		Me.Label36 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.txtAngleOfIncrement = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.lblFramesToAverage = New System.Windows.Forms.Label()
		Me.txtFramesToAverage = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label20 = New System.Windows.Forms.Label()
		Me.txtHighUA = New System.Windows.Forms.TextBox()
		Me.Label33 = New System.Windows.Forms.Label()
		Me.Label25 = New System.Windows.Forms.Label()
		Me.txtLowUA = New System.Windows.Forms.TextBox()
		Me.Label34 = New System.Windows.Forms.Label()
		Me.lblMultiBrights = New System.Windows.Forms.Label()
		Me.cbxMultiBrights = New System.Windows.Forms.ComboBox()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.cbxScanBrightDarkFirst = New System.Windows.Forms.ComboBox()
		Me.gbxTriggerDivider = New System.Windows.Forms.GroupBox()
		Me.lblTrigger = New System.Windows.Forms.Label()
		Me.cbxScanType = New System.Windows.Forms.ComboBox()
		Me.lblDivider = New System.Windows.Forms.Label()
		Me.txtDivider = New System.Windows.Forms.TextBox()
		Me.lblObjectPosition = New System.Windows.Forms.Label()
		Me.txtObjectPosition = New System.Windows.Forms.TextBox()
		Me.lblObjectPositionMM = New System.Windows.Forms.Label()
		Me.panelStitching = New System.Windows.Forms.Panel()
		Me.Panel8 = New System.Windows.Forms.Panel()
		Me.Label52 = New System.Windows.Forms.Label()
		Me.Label37 = New System.Windows.Forms.Label()
		Me.txtFOVRequired = New System.Windows.Forms.TextBox()
		Me.Label27 = New System.Windows.Forms.Label()
		Me.Label38 = New System.Windows.Forms.Label()
		Me.txtScansRequired = New System.Windows.Forms.NumericUpDown()
		Me.Label39 = New System.Windows.Forms.Label()
		Me.txtBedMovement = New System.Windows.Forms.Label()
		Me.Label54 = New System.Windows.Forms.Label()
		Me.Label41 = New System.Windows.Forms.Label()
		Me.PanelCorrection = New System.Windows.Forms.Panel()
		Me.Panel11 = New System.Windows.Forms.Panel()
		Me.Label45 = New System.Windows.Forms.Label()
		Me.Label47 = New System.Windows.Forms.Label()
		Me.chkHighEndOutlier = New System.Windows.Forms.CheckBox()
		Me.chkLowEndOutlier = New System.Windows.Forms.CheckBox()
		Me.Label31 = New System.Windows.Forms.Label()
		Me.chkLongTermTrend = New System.Windows.Forms.CheckBox()
		Me.Label48 = New System.Windows.Forms.Label()
		Me.chkStripNormalize = New System.Windows.Forms.CheckBox()
		Me.chkHighDynamicRange = New System.Windows.Forms.CheckBox()
		Me.PanelInformation = New System.Windows.Forms.Panel()
		Me.Panel7 = New System.Windows.Forms.Panel()
		Me.Label18 = New System.Windows.Forms.Label()
		Me.Label15 = New System.Windows.Forms.Label()
		Me.txtViews = New System.Windows.Forms.Label()
		Me.lblEstimatedTime = New System.Windows.Forms.Label()
		Me.txtEstimatedTime = New System.Windows.Forms.Label()
		Me.lblEstimatedTime2 = New System.Windows.Forms.Label()
		Me.lblPixelSize = New System.Windows.Forms.Label()
		Me.txtEffectivePixelSize = New System.Windows.Forms.Label()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.lblXrayTubePower = New System.Windows.Forms.Label()
		Me.txtXrayTubePower = New System.Windows.Forms.Label()
		Me.lblXrayTubePower2 = New System.Windows.Forms.Label()
		Me.Label17 = New System.Windows.Forms.Label()
		Me.txtDiskSpaceRequired = New System.Windows.Forms.Label()
		Me.Label19 = New System.Windows.Forms.Label()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.btnSave = New System.Windows.Forms.Button()
		Me.btnSaveAs = New System.Windows.Forms.Button()
		Me.btnQuit = New System.Windows.Forms.Button()
		Me.PanelHelp = New System.Windows.Forms.Panel()
		Me.Panel3 = New System.Windows.Forms.Panel()
		Me.Label24 = New System.Windows.Forms.Label()
		Me.lblHelp = New System.Windows.Forms.Label()
		Me.Panel5.SuspendLayout()
		Me.Panel6.SuspendLayout()
		Me.panelBasic.SuspendLayout()
		Me.Panel4.SuspendLayout()
		Me.panelAdvanced.SuspendLayout()
		Me.Panel9.SuspendLayout()
		Me.gbxTriggerDivider.SuspendLayout()
		Me.panelStitching.SuspendLayout()
		Me.Panel8.SuspendLayout()
		Me.PanelCorrection.SuspendLayout()
		Me.Panel11.SuspendLayout()
		Me.PanelInformation.SuspendLayout()
		Me.Panel7.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.PanelHelp.SuspendLayout()
		Me.Panel3.SuspendLayout()
		CType(Me.txtScansRequired, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'lblGELogo
		'
		Me.lblGELogo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
		Me.lblGELogo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
		Me.lblGELogo.Location = New System.Drawing.Point(8, 8)
		Me.lblGELogo.Name = "lblGELogo"
		Me.lblGELogo.Size = New System.Drawing.Size(200, 24)
		Me.lblGELogo.TabIndex = 0
		Me.lblGELogo.Text = "eXplore"
		'
		'lblVersion
		'
		Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.lblVersion.Location = New System.Drawing.Point(208, 8)
		Me.lblVersion.Name = "lblVersion"
		Me.lblVersion.Size = New System.Drawing.Size(200, 24)
		Me.lblVersion.TabIndex = 1
		Me.lblVersion.Text = "Version:"
		'
		'Label2
		'
		Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label2.Location = New System.Drawing.Point(8, 36)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(400, 2)
		Me.Label2.TabIndex = 2
		Me.Label2.Text = ""
		'
		'Panel5
		'
		Me.Panel5.Controls.Add(Me.Panel6)
		Me.Panel5.Controls.Add(Me.cmbProtocol)
		Me.Panel5.Controls.Add(Me.btnComboReplacement)
		Me.Panel5.Controls.Add(Me.btnNew)
		Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel5.Location = New System.Drawing.Point(8, 42)
		Me.Panel5.Name = "Panel5"
		Me.Panel5.Size = New System.Drawing.Size(400, 56)
		Me.Panel5.TabIndex = 3
		'
		'Panel6
		'
		Me.Panel6.Controls.Add(Me.Label14)
		Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
		Me.Panel6.Location = New System.Drawing.Point(0, 0)
		Me.Panel6.Name = "Panel6"
		Me.Panel6.Size = New System.Drawing.Size(398, 20)
		Me.Panel6.TabIndex = 0
		'
		'Label14
		'
		Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.Label14.ForeColor = System.Drawing.Color.White
		Me.Label14.Location = New System.Drawing.Point(4, 2)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(300, 16)
		Me.Label14.TabIndex = 0
		Me.Label14.Text = "Protocol"
		'
		'cmbProtocol
		'
		Me.cmbProtocol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbProtocol.Location = New System.Drawing.Point(8, 28)
		Me.cmbProtocol.Name = "cmbProtocol"
		Me.cmbProtocol.Size = New System.Drawing.Size(260, 21)
		Me.cmbProtocol.TabIndex = 1
		'
		'btnComboReplacement
		'
		Me.btnComboReplacement.Location = New System.Drawing.Point(268, 27)
		Me.btnComboReplacement.Name = "btnComboReplacement"
		Me.btnComboReplacement.Size = New System.Drawing.Size(22, 23)
		Me.btnComboReplacement.TabIndex = 2
		Me.btnComboReplacement.Text = "v"
		'
		'btnNew
		'
		Me.btnNew.Location = New System.Drawing.Point(300, 27)
		Me.btnNew.Name = "btnNew"
		Me.btnNew.Size = New System.Drawing.Size(90, 23)
		Me.btnNew.TabIndex = 3
		Me.btnNew.Text = "New"
		'
		'btnBasic
		'
		Me.btnBasic.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(204, Byte), Integer))
		Me.btnBasic.Location = New System.Drawing.Point(8, 102)
		Me.btnBasic.Name = "btnBasic"
		Me.btnBasic.Size = New System.Drawing.Size(97, 24)
		Me.btnBasic.TabIndex = 4
		Me.btnBasic.Text = "Basic"
		'
		'btnAdvanced
		'
		Me.btnAdvanced.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(204, Byte), Integer))
		Me.btnAdvanced.Location = New System.Drawing.Point(109, 102)
		Me.btnAdvanced.Name = "btnAdvanced"
		Me.btnAdvanced.Size = New System.Drawing.Size(97, 24)
		Me.btnAdvanced.TabIndex = 5
		Me.btnAdvanced.Text = "Advanced"
		'
		'btnStitching
		'
		Me.btnStitching.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(204, Byte), Integer))
		Me.btnStitching.Location = New System.Drawing.Point(210, 102)
		Me.btnStitching.Name = "btnStitching"
		Me.btnStitching.Size = New System.Drawing.Size(97, 24)
		Me.btnStitching.TabIndex = 6
		Me.btnStitching.Text = "Stitching"
		'
		'btnCorrection
		'
		Me.btnCorrection.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(204, Byte), Integer))
		Me.btnCorrection.Location = New System.Drawing.Point(311, 102)
		Me.btnCorrection.Name = "btnCorrection"
		Me.btnCorrection.Size = New System.Drawing.Size(97, 24)
		Me.btnCorrection.TabIndex = 7
		Me.btnCorrection.Text = "Correction"
		'
		'panelBasic
		'
		Me.panelBasic.Controls.Add(Me.Panel4)
		Me.panelBasic.Controls.Add(Me.Label7)
		Me.panelBasic.Controls.Add(Me.lblVoltage)
		Me.panelBasic.Controls.Add(Me.txtKVP)
		Me.panelBasic.Controls.Add(Me.Label13)
		Me.panelBasic.Controls.Add(Me.lblCurrent)
		Me.panelBasic.Controls.Add(Me.txtMA)
		Me.panelBasic.Controls.Add(Me.Label8)
		Me.panelBasic.Controls.Add(Me.lblExposureTime)
		Me.panelBasic.Controls.Add(Me.txtIntegrationTime)
		Me.panelBasic.Controls.Add(Me.Label6)
		Me.panelBasic.Controls.Add(Me.Label9)
		Me.panelBasic.Controls.Add(Me.lblScanTechnique)
		Me.panelBasic.Controls.Add(Me.cbxMethod)
		Me.panelBasic.Controls.Add(Me.lblBinMode)
		Me.panelBasic.Controls.Add(Me.cbxBinning)
		Me.panelBasic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.panelBasic.Location = New System.Drawing.Point(8, 130)
		Me.panelBasic.Name = "panelBasic"
		Me.panelBasic.Size = New System.Drawing.Size(400, 250)
		Me.panelBasic.TabIndex = 8
		'
		'Panel4
		'
		Me.Panel4.Controls.Add(Me.Label10)
		Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
		Me.Panel4.Location = New System.Drawing.Point(0, 0)
		Me.Panel4.Name = "Panel4"
		Me.Panel4.Size = New System.Drawing.Size(398, 20)
		Me.Panel4.TabIndex = 0
		'
		'Label10
		'
		Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.Label10.ForeColor = System.Drawing.Color.White
		Me.Label10.Location = New System.Drawing.Point(4, 2)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(300, 16)
		Me.Label10.TabIndex = 0
		Me.Label10.Text = "Basic settings"
		'
		'Label7
		'
		Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.Label7.Location = New System.Drawing.Point(8, 26)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(200, 16)
		Me.Label7.TabIndex = 1
		Me.Label7.Text = "X-ray"
		'
		'lblVoltage
		'
		Me.lblVoltage.Location = New System.Drawing.Point(16, 48)
		Me.lblVoltage.Name = "lblVoltage"
		Me.lblVoltage.Size = New System.Drawing.Size(150, 16)
		Me.lblVoltage.TabIndex = 2
		Me.lblVoltage.Text = "Voltage:"
		'
		'txtKVP
		'
		Me.txtKVP.Location = New System.Drawing.Point(170, 46)
		Me.txtKVP.Name = "txtKVP"
		Me.txtKVP.Size = New System.Drawing.Size(80, 20)
		Me.txtKVP.TabIndex = 3
		Me.txtKVP.Text = ""
		'
		'Label13
		'
		Me.Label13.Location = New System.Drawing.Point(256, 48)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(60, 16)
		Me.Label13.TabIndex = 4
		Me.Label13.Text = "kVp"
		'
		'lblCurrent
		'
		Me.lblCurrent.Location = New System.Drawing.Point(16, 74)
		Me.lblCurrent.Name = "lblCurrent"
		Me.lblCurrent.Size = New System.Drawing.Size(150, 16)
		Me.lblCurrent.TabIndex = 5
		Me.lblCurrent.Text = "Current:"
		'
		'txtMA
		'
		Me.txtMA.Location = New System.Drawing.Point(170, 72)
		Me.txtMA.Name = "txtMA"
		Me.txtMA.Size = New System.Drawing.Size(80, 20)
		Me.txtMA.TabIndex = 6
		Me.txtMA.Text = ""
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(256, 74)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(60, 16)
		Me.Label8.TabIndex = 7
		Me.Label8.Text = "uA"
		'
		'lblExposureTime
		'
		Me.lblExposureTime.Location = New System.Drawing.Point(16, 100)
		Me.lblExposureTime.Name = "lblExposureTime"
		Me.lblExposureTime.Size = New System.Drawing.Size(150, 16)
		Me.lblExposureTime.TabIndex = 8
		Me.lblExposureTime.Text = "Exposure time:"
		'
		'txtIntegrationTime
		'
		Me.txtIntegrationTime.Location = New System.Drawing.Point(170, 98)
		Me.txtIntegrationTime.Name = "txtIntegrationTime"
		Me.txtIntegrationTime.Size = New System.Drawing.Size(80, 20)
		Me.txtIntegrationTime.TabIndex = 9
		Me.txtIntegrationTime.Text = ""
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(256, 100)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(60, 16)
		Me.Label6.TabIndex = 10
		Me.Label6.Text = "ms"
		'
		'Label9
		'
		Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.Label9.Location = New System.Drawing.Point(8, 128)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(200, 16)
		Me.Label9.TabIndex = 11
		Me.Label9.Text = "Scan"
		'
		'lblScanTechnique
		'
		Me.lblScanTechnique.Location = New System.Drawing.Point(16, 150)
		Me.lblScanTechnique.Name = "lblScanTechnique"
		Me.lblScanTechnique.Size = New System.Drawing.Size(150, 16)
		Me.lblScanTechnique.TabIndex = 12
		Me.lblScanTechnique.Text = "Scan technique:"
		'
		'cbxMethod
		'
		Me.cbxMethod.Location = New System.Drawing.Point(170, 148)
		Me.cbxMethod.Name = "cbxMethod"
		Me.cbxMethod.Size = New System.Drawing.Size(120, 21)
		Me.cbxMethod.TabIndex = 13
		'
		'lblBinMode
		'
		Me.lblBinMode.Location = New System.Drawing.Point(16, 176)
		Me.lblBinMode.Name = "lblBinMode"
		Me.lblBinMode.Size = New System.Drawing.Size(150, 16)
		Me.lblBinMode.TabIndex = 14
		Me.lblBinMode.Text = "Bin mode:"
		'
		'cbxBinning
		'
		Me.cbxBinning.Location = New System.Drawing.Point(170, 174)
		Me.cbxBinning.Name = "cbxBinning"
		Me.cbxBinning.Size = New System.Drawing.Size(120, 21)
		Me.cbxBinning.TabIndex = 15
		'
		'panelAdvanced
		'
		Me.panelAdvanced.Controls.Add(Me.Panel9)
		Me.panelAdvanced.Controls.Add(Me.Label1)
		Me.panelAdvanced.Controls.Add(Me.txtAngleOfIncrement)
		Me.panelAdvanced.Controls.Add(Me.Label3)
		Me.panelAdvanced.Controls.Add(Me.lblFramesToAverage)
		Me.panelAdvanced.Controls.Add(Me.txtFramesToAverage)
		Me.panelAdvanced.Controls.Add(Me.Label4)
		Me.panelAdvanced.Controls.Add(Me.Label20)
		Me.panelAdvanced.Controls.Add(Me.txtHighUA)
		Me.panelAdvanced.Controls.Add(Me.Label33)
		Me.panelAdvanced.Controls.Add(Me.Label25)
		Me.panelAdvanced.Controls.Add(Me.txtLowUA)
		Me.panelAdvanced.Controls.Add(Me.Label34)
		Me.panelAdvanced.Controls.Add(Me.lblMultiBrights)
		Me.panelAdvanced.Controls.Add(Me.cbxMultiBrights)
		Me.panelAdvanced.Controls.Add(Me.Label11)
		Me.panelAdvanced.Controls.Add(Me.cbxScanBrightDarkFirst)
		Me.panelAdvanced.Controls.Add(Me.gbxTriggerDivider)
		Me.panelAdvanced.Controls.Add(Me.lblObjectPosition)
		Me.panelAdvanced.Controls.Add(Me.txtObjectPosition)
		Me.panelAdvanced.Controls.Add(Me.lblObjectPositionMM)
		Me.panelAdvanced.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.panelAdvanced.Location = New System.Drawing.Point(8, 130)
		Me.panelAdvanced.Name = "panelAdvanced"
		Me.panelAdvanced.Size = New System.Drawing.Size(400, 250)
		Me.panelAdvanced.TabIndex = 9
		'
		'Panel9
		'
		Me.Panel9.Controls.Add(Me.Label36)
		Me.Panel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
		Me.Panel9.Location = New System.Drawing.Point(0, 0)
		Me.Panel9.Name = "Panel9"
		Me.Panel9.Size = New System.Drawing.Size(398, 20)
		Me.Panel9.TabIndex = 0
		'
		'Label36
		'
		Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.Label36.ForeColor = System.Drawing.Color.White
		Me.Label36.Location = New System.Drawing.Point(4, 2)
		Me.Label36.Name = "Label36"
		Me.Label36.Size = New System.Drawing.Size(300, 16)
		Me.Label36.TabIndex = 0
		Me.Label36.Text = "Advanced settings"
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(16, 30)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(150, 16)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "Angle of increment:"
		'
		'txtAngleOfIncrement
		'
		Me.txtAngleOfIncrement.Location = New System.Drawing.Point(170, 28)
		Me.txtAngleOfIncrement.Name = "txtAngleOfIncrement"
		Me.txtAngleOfIncrement.Size = New System.Drawing.Size(80, 20)
		Me.txtAngleOfIncrement.TabIndex = 2
		Me.txtAngleOfIncrement.Text = ""
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(256, 30)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(60, 16)
		Me.Label3.TabIndex = 3
		Me.Label3.Text = "degrees"
		'
		'lblFramesToAverage
		'
		Me.lblFramesToAverage.Location = New System.Drawing.Point(16, 54)
		Me.lblFramesToAverage.Name = "lblFramesToAverage"
		Me.lblFramesToAverage.Size = New System.Drawing.Size(150, 16)
		Me.lblFramesToAverage.TabIndex = 4
		Me.lblFramesToAverage.Text = "Frames to average:"
		'
		'txtFramesToAverage
		'
		Me.txtFramesToAverage.Location = New System.Drawing.Point(170, 52)
		Me.txtFramesToAverage.Name = "txtFramesToAverage"
		Me.txtFramesToAverage.Size = New System.Drawing.Size(80, 20)
		Me.txtFramesToAverage.TabIndex = 5
		Me.txtFramesToAverage.Text = ""
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(256, 54)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(60, 16)
		Me.Label4.TabIndex = 6
		Me.Label4.Text = "frames"
		'
		'Label20
		'
		Me.Label20.Location = New System.Drawing.Point(16, 78)
		Me.Label20.Name = "Label20"
		Me.Label20.Size = New System.Drawing.Size(150, 16)
		Me.Label20.TabIndex = 7
		Me.Label20.Text = "High current:"
		'
		'txtHighUA
		'
		Me.txtHighUA.Location = New System.Drawing.Point(170, 76)
		Me.txtHighUA.Name = "txtHighUA"
		Me.txtHighUA.Size = New System.Drawing.Size(80, 20)
		Me.txtHighUA.TabIndex = 8
		Me.txtHighUA.Text = ""
		'
		'Label33
		'
		Me.Label33.Location = New System.Drawing.Point(256, 78)
		Me.Label33.Name = "Label33"
		Me.Label33.Size = New System.Drawing.Size(60, 16)
		Me.Label33.TabIndex = 9
		Me.Label33.Text = "uA"
		'
		'Label25
		'
		Me.Label25.Location = New System.Drawing.Point(16, 102)
		Me.Label25.Name = "Label25"
		Me.Label25.Size = New System.Drawing.Size(150, 16)
		Me.Label25.TabIndex = 10
		Me.Label25.Text = "Low current:"
		'
		'txtLowUA
		'
		Me.txtLowUA.Location = New System.Drawing.Point(170, 100)
		Me.txtLowUA.Name = "txtLowUA"
		Me.txtLowUA.Size = New System.Drawing.Size(80, 20)
		Me.txtLowUA.TabIndex = 11
		Me.txtLowUA.Text = ""
		'
		'Label34
		'
		Me.Label34.Location = New System.Drawing.Point(256, 102)
		Me.Label34.Name = "Label34"
		Me.Label34.Size = New System.Drawing.Size(60, 16)
		Me.Label34.TabIndex = 12
		Me.Label34.Text = "uA"
		'
		'lblMultiBrights
		'
		Me.lblMultiBrights.Location = New System.Drawing.Point(16, 125)
		Me.lblMultiBrights.Name = "lblMultiBrights"
		Me.lblMultiBrights.Size = New System.Drawing.Size(150, 16)
		Me.lblMultiBrights.TabIndex = 13
		Me.lblMultiBrights.Text = "Multi-brights:"
		'
		'cbxMultiBrights
		'
		Me.cbxMultiBrights.Location = New System.Drawing.Point(170, 123)
		Me.cbxMultiBrights.Name = "cbxMultiBrights"
		Me.cbxMultiBrights.Size = New System.Drawing.Size(80, 21)
		Me.cbxMultiBrights.TabIndex = 14
		'
		'Label11
		'
		Me.Label11.Location = New System.Drawing.Point(16, 150)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(150, 16)
		Me.Label11.TabIndex = 15
		Me.Label11.Text = "Scan bright/dark first:"
		'
		'cbxScanBrightDarkFirst
		'
		Me.cbxScanBrightDarkFirst.Location = New System.Drawing.Point(170, 148)
		Me.cbxScanBrightDarkFirst.Name = "cbxScanBrightDarkFirst"
		Me.cbxScanBrightDarkFirst.Size = New System.Drawing.Size(80, 21)
		Me.cbxScanBrightDarkFirst.TabIndex = 16
		'
		'gbxTriggerDivider
		'
		Me.gbxTriggerDivider.Controls.Add(Me.lblTrigger)
		Me.gbxTriggerDivider.Controls.Add(Me.cbxScanType)
		Me.gbxTriggerDivider.Controls.Add(Me.lblDivider)
		Me.gbxTriggerDivider.Controls.Add(Me.txtDivider)
		Me.gbxTriggerDivider.Location = New System.Drawing.Point(8, 172)
		Me.gbxTriggerDivider.Name = "gbxTriggerDivider"
		Me.gbxTriggerDivider.Size = New System.Drawing.Size(382, 46)
		Me.gbxTriggerDivider.TabIndex = 17
		Me.gbxTriggerDivider.Text = "Trigger"
		'
		'lblTrigger
		'
		Me.lblTrigger.Location = New System.Drawing.Point(8, 20)
		Me.lblTrigger.Name = "lblTrigger"
		Me.lblTrigger.Size = New System.Drawing.Size(70, 16)
		Me.lblTrigger.TabIndex = 0
		Me.lblTrigger.Text = "Scan type:"
		'
		'cbxScanType
		'
		Me.cbxScanType.Location = New System.Drawing.Point(80, 16)
		Me.cbxScanType.Name = "cbxScanType"
		Me.cbxScanType.Size = New System.Drawing.Size(100, 21)
		Me.cbxScanType.TabIndex = 1
		'
		'lblDivider
		'
		Me.lblDivider.Location = New System.Drawing.Point(196, 20)
		Me.lblDivider.Name = "lblDivider"
		Me.lblDivider.Size = New System.Drawing.Size(60, 16)
		Me.lblDivider.TabIndex = 2
		Me.lblDivider.Text = "Divider:"
		'
		'txtDivider
		'
		Me.txtDivider.Location = New System.Drawing.Point(260, 16)
		Me.txtDivider.Name = "txtDivider"
		Me.txtDivider.Size = New System.Drawing.Size(60, 20)
		Me.txtDivider.TabIndex = 3
		Me.txtDivider.Text = ""
		'
		'lblObjectPosition
		'
		Me.lblObjectPosition.Location = New System.Drawing.Point(16, 224)
		Me.lblObjectPosition.Name = "lblObjectPosition"
		Me.lblObjectPosition.Size = New System.Drawing.Size(150, 16)
		Me.lblObjectPosition.TabIndex = 18
		Me.lblObjectPosition.Text = "Object position:"
		'
		'txtObjectPosition
		'
		Me.txtObjectPosition.Location = New System.Drawing.Point(170, 222)
		Me.txtObjectPosition.Name = "txtObjectPosition"
		Me.txtObjectPosition.Size = New System.Drawing.Size(80, 20)
		Me.txtObjectPosition.TabIndex = 19
		Me.txtObjectPosition.Text = ""
		'
		'lblObjectPositionMM
		'
		Me.lblObjectPositionMM.Location = New System.Drawing.Point(256, 224)
		Me.lblObjectPositionMM.Name = "lblObjectPositionMM"
		Me.lblObjectPositionMM.Size = New System.Drawing.Size(60, 16)
		Me.lblObjectPositionMM.TabIndex = 20
		Me.lblObjectPositionMM.Text = "mm"
		'
		'panelStitching
		'
		Me.panelStitching.Controls.Add(Me.Panel8)
		Me.panelStitching.Controls.Add(Me.Label37)
		Me.panelStitching.Controls.Add(Me.txtFOVRequired)
		Me.panelStitching.Controls.Add(Me.Label27)
		Me.panelStitching.Controls.Add(Me.Label38)
		Me.panelStitching.Controls.Add(Me.txtScansRequired)
		Me.panelStitching.Controls.Add(Me.Label39)
		Me.panelStitching.Controls.Add(Me.txtBedMovement)
		Me.panelStitching.Controls.Add(Me.Label54)
		Me.panelStitching.Controls.Add(Me.Label41)
		Me.panelStitching.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.panelStitching.Location = New System.Drawing.Point(8, 130)
		Me.panelStitching.Name = "panelStitching"
		Me.panelStitching.Size = New System.Drawing.Size(400, 250)
		Me.panelStitching.TabIndex = 10
		'
		'Panel8
		'
		Me.Panel8.Controls.Add(Me.Label52)
		Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
		Me.Panel8.Location = New System.Drawing.Point(0, 0)
		Me.Panel8.Name = "Panel8"
		Me.Panel8.Size = New System.Drawing.Size(398, 20)
		Me.Panel8.TabIndex = 0
		'
		'Label52
		'
		Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.Label52.ForeColor = System.Drawing.Color.White
		Me.Label52.Location = New System.Drawing.Point(4, 2)
		Me.Label52.Name = "Label52"
		Me.Label52.Size = New System.Drawing.Size(300, 16)
		Me.Label52.TabIndex = 0
		Me.Label52.Text = "Stitching"
		'
		'Label37
		'
		Me.Label37.Location = New System.Drawing.Point(16, 30)
		Me.Label37.Name = "Label37"
		Me.Label37.Size = New System.Drawing.Size(150, 16)
		Me.Label37.TabIndex = 1
		Me.Label37.Text = "FOV required:"
		'
		'txtFOVRequired
		'
		Me.txtFOVRequired.Location = New System.Drawing.Point(170, 28)
		Me.txtFOVRequired.Name = "txtFOVRequired"
		Me.txtFOVRequired.Size = New System.Drawing.Size(80, 20)
		Me.txtFOVRequired.TabIndex = 2
		Me.txtFOVRequired.Text = ""
		'
		'Label27
		'
		Me.Label27.Location = New System.Drawing.Point(256, 30)
		Me.Label27.Name = "Label27"
		Me.Label27.Size = New System.Drawing.Size(60, 16)
		Me.Label27.TabIndex = 3
		Me.Label27.Text = "mm"
		'
		'Label38
		'
		Me.Label38.Location = New System.Drawing.Point(16, 56)
		Me.Label38.Name = "Label38"
		Me.Label38.Size = New System.Drawing.Size(150, 16)
		Me.Label38.TabIndex = 4
		Me.Label38.Text = "Scans required:"
		'
		'txtScansRequired
		'
		Me.txtScansRequired.Location = New System.Drawing.Point(170, 54)
		Me.txtScansRequired.Name = "txtScansRequired"
		Me.txtScansRequired.Size = New System.Drawing.Size(80, 20)
		Me.txtScansRequired.TabIndex = 5
		'
		'Label39
		'
		Me.Label39.Location = New System.Drawing.Point(16, 82)
		Me.Label39.Name = "Label39"
		Me.Label39.Size = New System.Drawing.Size(150, 16)
		Me.Label39.TabIndex = 6
		Me.Label39.Text = "Bed movement:"
		'
		'txtBedMovement
		'
		Me.txtBedMovement.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtBedMovement.Location = New System.Drawing.Point(170, 82)
		Me.txtBedMovement.Name = "txtBedMovement"
		Me.txtBedMovement.Size = New System.Drawing.Size(80, 16)
		Me.txtBedMovement.TabIndex = 7
		Me.txtBedMovement.Text = ""
		'
		'Label54
		'
		Me.Label54.Location = New System.Drawing.Point(256, 82)
		Me.Label54.Name = "Label54"
		Me.Label54.Size = New System.Drawing.Size(60, 16)
		Me.Label54.TabIndex = 8
		Me.Label54.Text = "mm"
		'
		'Label41
		'
		Me.Label41.Location = New System.Drawing.Point(16, 108)
		Me.Label41.Name = "Label41"
		Me.Label41.Size = New System.Drawing.Size(370, 32)
		Me.Label41.TabIndex = 9
		Me.Label41.Text = "Each further scan moves the bed by the bed movement; the scans together cover the FOV."
		'
		'PanelCorrection
		'
		Me.PanelCorrection.Controls.Add(Me.Panel11)
		Me.PanelCorrection.Controls.Add(Me.Label47)
		Me.PanelCorrection.Controls.Add(Me.chkHighEndOutlier)
		Me.PanelCorrection.Controls.Add(Me.chkLowEndOutlier)
		Me.PanelCorrection.Controls.Add(Me.Label31)
		Me.PanelCorrection.Controls.Add(Me.chkLongTermTrend)
		Me.PanelCorrection.Controls.Add(Me.Label48)
		Me.PanelCorrection.Controls.Add(Me.chkStripNormalize)
		Me.PanelCorrection.Controls.Add(Me.chkHighDynamicRange)
		Me.PanelCorrection.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PanelCorrection.Location = New System.Drawing.Point(8, 130)
		Me.PanelCorrection.Name = "PanelCorrection"
		Me.PanelCorrection.Size = New System.Drawing.Size(400, 250)
		Me.PanelCorrection.TabIndex = 11
		'
		'Panel11
		'
		Me.Panel11.Controls.Add(Me.Label45)
		Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
		Me.Panel11.Location = New System.Drawing.Point(0, 0)
		Me.Panel11.Name = "Panel11"
		Me.Panel11.Size = New System.Drawing.Size(398, 20)
		Me.Panel11.TabIndex = 0
		'
		'Label45
		'
		Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.Label45.ForeColor = System.Drawing.Color.White
		Me.Label45.Location = New System.Drawing.Point(4, 2)
		Me.Label45.Name = "Label45"
		Me.Label45.Size = New System.Drawing.Size(300, 16)
		Me.Label45.TabIndex = 0
		Me.Label45.Text = "Correction"
		'
		'Label47
		'
		Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.Label47.Location = New System.Drawing.Point(8, 26)
		Me.Label47.Name = "Label47"
		Me.Label47.Size = New System.Drawing.Size(200, 16)
		Me.Label47.TabIndex = 1
		Me.Label47.Text = "Outliers"
		'
		'chkHighEndOutlier
		'
		Me.chkHighEndOutlier.Location = New System.Drawing.Point(16, 44)
		Me.chkHighEndOutlier.Name = "chkHighEndOutlier"
		Me.chkHighEndOutlier.Size = New System.Drawing.Size(250, 20)
		Me.chkHighEndOutlier.TabIndex = 2
		Me.chkHighEndOutlier.Text = "High end outlier"
		'
		'chkLowEndOutlier
		'
		Me.chkLowEndOutlier.Location = New System.Drawing.Point(16, 66)
		Me.chkLowEndOutlier.Name = "chkLowEndOutlier"
		Me.chkLowEndOutlier.Size = New System.Drawing.Size(250, 20)
		Me.chkLowEndOutlier.TabIndex = 3
		Me.chkLowEndOutlier.Text = "Low end outlier"
		'
		'Label31
		'
		Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.Label31.Location = New System.Drawing.Point(8, 94)
		Me.Label31.Name = "Label31"
		Me.Label31.Size = New System.Drawing.Size(200, 16)
		Me.Label31.TabIndex = 4
		Me.Label31.Text = "Trend"
		'
		'chkLongTermTrend
		'
		Me.chkLongTermTrend.Location = New System.Drawing.Point(16, 112)
		Me.chkLongTermTrend.Name = "chkLongTermTrend"
		Me.chkLongTermTrend.Size = New System.Drawing.Size(250, 20)
		Me.chkLongTermTrend.TabIndex = 5
		Me.chkLongTermTrend.Text = "Long term trend"
		'
		'Label48
		'
		Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.Label48.Location = New System.Drawing.Point(8, 140)
		Me.Label48.Name = "Label48"
		Me.Label48.Size = New System.Drawing.Size(200, 16)
		Me.Label48.TabIndex = 6
		Me.Label48.Text = "Normalization"
		'
		'chkStripNormalize
		'
		Me.chkStripNormalize.Location = New System.Drawing.Point(16, 158)
		Me.chkStripNormalize.Name = "chkStripNormalize"
		Me.chkStripNormalize.Size = New System.Drawing.Size(250, 20)
		Me.chkStripNormalize.TabIndex = 7
		Me.chkStripNormalize.Text = "Strip normalize"
		'
		'chkHighDynamicRange
		'
		Me.chkHighDynamicRange.Location = New System.Drawing.Point(16, 180)
		Me.chkHighDynamicRange.Name = "chkHighDynamicRange"
		Me.chkHighDynamicRange.Size = New System.Drawing.Size(250, 20)
		Me.chkHighDynamicRange.TabIndex = 8
		Me.chkHighDynamicRange.Text = "High dynamic range"
		'
		'PanelInformation
		'
		Me.PanelInformation.Controls.Add(Me.Panel7)
		Me.PanelInformation.Controls.Add(Me.Label15)
		Me.PanelInformation.Controls.Add(Me.txtViews)
		Me.PanelInformation.Controls.Add(Me.lblEstimatedTime)
		Me.PanelInformation.Controls.Add(Me.txtEstimatedTime)
		Me.PanelInformation.Controls.Add(Me.lblEstimatedTime2)
		Me.PanelInformation.Controls.Add(Me.lblPixelSize)
		Me.PanelInformation.Controls.Add(Me.txtEffectivePixelSize)
		Me.PanelInformation.Controls.Add(Me.Label12)
		Me.PanelInformation.Controls.Add(Me.lblXrayTubePower)
		Me.PanelInformation.Controls.Add(Me.txtXrayTubePower)
		Me.PanelInformation.Controls.Add(Me.lblXrayTubePower2)
		Me.PanelInformation.Controls.Add(Me.Label17)
		Me.PanelInformation.Controls.Add(Me.txtDiskSpaceRequired)
		Me.PanelInformation.Controls.Add(Me.Label19)
		Me.PanelInformation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PanelInformation.Location = New System.Drawing.Point(8, 384)
		Me.PanelInformation.Name = "PanelInformation"
		Me.PanelInformation.Size = New System.Drawing.Size(400, 130)
		Me.PanelInformation.TabIndex = 12
		'
		'Panel7
		'
		Me.Panel7.Controls.Add(Me.Label18)
		Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
		Me.Panel7.Location = New System.Drawing.Point(0, 0)
		Me.Panel7.Name = "Panel7"
		Me.Panel7.Size = New System.Drawing.Size(398, 20)
		Me.Panel7.TabIndex = 0
		'
		'Label18
		'
		Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.Label18.ForeColor = System.Drawing.Color.White
		Me.Label18.Location = New System.Drawing.Point(4, 2)
		Me.Label18.Name = "Label18"
		Me.Label18.Size = New System.Drawing.Size(300, 16)
		Me.Label18.TabIndex = 0
		Me.Label18.Text = "Information"
		'
		'Label15
		'
		Me.Label15.Location = New System.Drawing.Point(16, 26)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(150, 16)
		Me.Label15.TabIndex = 1
		Me.Label15.Text = "Views:"
		'
		'txtViews
		'
		Me.txtViews.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtViews.Location = New System.Drawing.Point(170, 26)
		Me.txtViews.Name = "txtViews"
		Me.txtViews.Size = New System.Drawing.Size(80, 16)
		Me.txtViews.TabIndex = 2
		Me.txtViews.Text = ""
		'
		'lblEstimatedTime
		'
		Me.lblEstimatedTime.Location = New System.Drawing.Point(16, 46)
		Me.lblEstimatedTime.Name = "lblEstimatedTime"
		Me.lblEstimatedTime.Size = New System.Drawing.Size(150, 16)
		Me.lblEstimatedTime.TabIndex = 3
		Me.lblEstimatedTime.Text = "Estimated scan time:"
		'
		'txtEstimatedTime
		'
		Me.txtEstimatedTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtEstimatedTime.Location = New System.Drawing.Point(170, 46)
		Me.txtEstimatedTime.Name = "txtEstimatedTime"
		Me.txtEstimatedTime.Size = New System.Drawing.Size(80, 16)
		Me.txtEstimatedTime.TabIndex = 4
		Me.txtEstimatedTime.Text = ""
		'
		'lblEstimatedTime2
		'
		Me.lblEstimatedTime2.Location = New System.Drawing.Point(256, 46)
		Me.lblEstimatedTime2.Name = "lblEstimatedTime2"
		Me.lblEstimatedTime2.Size = New System.Drawing.Size(60, 16)
		Me.lblEstimatedTime2.TabIndex = 5
		Me.lblEstimatedTime2.Text = "min"
		'
		'lblPixelSize
		'
		Me.lblPixelSize.Location = New System.Drawing.Point(16, 66)
		Me.lblPixelSize.Name = "lblPixelSize"
		Me.lblPixelSize.Size = New System.Drawing.Size(150, 16)
		Me.lblPixelSize.TabIndex = 6
		Me.lblPixelSize.Text = "Pixel size:"
		'
		'txtEffectivePixelSize
		'
		Me.txtEffectivePixelSize.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtEffectivePixelSize.Location = New System.Drawing.Point(170, 66)
		Me.txtEffectivePixelSize.Name = "txtEffectivePixelSize"
		Me.txtEffectivePixelSize.Size = New System.Drawing.Size(80, 16)
		Me.txtEffectivePixelSize.TabIndex = 7
		Me.txtEffectivePixelSize.Text = ""
		'
		'Label12
		'
		Me.Label12.Location = New System.Drawing.Point(256, 66)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(60, 16)
		Me.Label12.TabIndex = 8
		Me.Label12.Text = "mm"
		'
		'lblXrayTubePower
		'
		Me.lblXrayTubePower.Location = New System.Drawing.Point(16, 86)
		Me.lblXrayTubePower.Name = "lblXrayTubePower"
		Me.lblXrayTubePower.Size = New System.Drawing.Size(150, 16)
		Me.lblXrayTubePower.TabIndex = 9
		Me.lblXrayTubePower.Text = "X-ray tube power:"
		'
		'txtXrayTubePower
		'
		Me.txtXrayTubePower.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtXrayTubePower.Location = New System.Drawing.Point(170, 86)
		Me.txtXrayTubePower.Name = "txtXrayTubePower"
		Me.txtXrayTubePower.Size = New System.Drawing.Size(80, 16)
		Me.txtXrayTubePower.TabIndex = 10
		Me.txtXrayTubePower.Text = ""
		'
		'lblXrayTubePower2
		'
		Me.lblXrayTubePower2.Location = New System.Drawing.Point(256, 86)
		Me.lblXrayTubePower2.Name = "lblXrayTubePower2"
		Me.lblXrayTubePower2.Size = New System.Drawing.Size(60, 16)
		Me.lblXrayTubePower2.TabIndex = 11
		Me.lblXrayTubePower2.Text = "W"
		'
		'Label17
		'
		Me.Label17.Location = New System.Drawing.Point(16, 106)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(150, 16)
		Me.Label17.TabIndex = 12
		Me.Label17.Text = "Disk space required:"
		'
		'txtDiskSpaceRequired
		'
		Me.txtDiskSpaceRequired.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtDiskSpaceRequired.Location = New System.Drawing.Point(170, 106)
		Me.txtDiskSpaceRequired.Name = "txtDiskSpaceRequired"
		Me.txtDiskSpaceRequired.Size = New System.Drawing.Size(80, 16)
		Me.txtDiskSpaceRequired.TabIndex = 13
		Me.txtDiskSpaceRequired.Text = ""
		'
		'Label19
		'
		Me.Label19.Location = New System.Drawing.Point(256, 106)
		Me.Label19.Name = "Label19"
		Me.Label19.Size = New System.Drawing.Size(60, 16)
		Me.Label19.TabIndex = 14
		Me.Label19.Text = "MB"
		'
		'Panel2
		'
		Me.Panel2.Controls.Add(Me.btnSave)
		Me.Panel2.Controls.Add(Me.btnSaveAs)
		Me.Panel2.Controls.Add(Me.btnQuit)
		Me.Panel2.Location = New System.Drawing.Point(8, 518)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(400, 32)
		Me.Panel2.TabIndex = 13
		'
		'btnSave
		'
		Me.btnSave.Location = New System.Drawing.Point(0, 4)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.Size = New System.Drawing.Size(90, 24)
		Me.btnSave.TabIndex = 0
		Me.btnSave.Text = "Save"
		'
		'btnSaveAs
		'
		Me.btnSaveAs.Location = New System.Drawing.Point(96, 4)
		Me.btnSaveAs.Name = "btnSaveAs"
		Me.btnSaveAs.Size = New System.Drawing.Size(90, 24)
		Me.btnSaveAs.TabIndex = 1
		Me.btnSaveAs.Text = "Save As"
		'
		'btnQuit
		'
		Me.btnQuit.Location = New System.Drawing.Point(310, 4)
		Me.btnQuit.Name = "btnQuit"
		Me.btnQuit.Size = New System.Drawing.Size(90, 24)
		Me.btnQuit.TabIndex = 2
		Me.btnQuit.Text = "Quit"
		'
		'PanelHelp
		'
		Me.PanelHelp.Controls.Add(Me.Panel3)
		Me.PanelHelp.Controls.Add(Me.lblHelp)
		Me.PanelHelp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PanelHelp.Location = New System.Drawing.Point(8, 554)
		Me.PanelHelp.Name = "PanelHelp"
		Me.PanelHelp.Size = New System.Drawing.Size(400, 80)
		Me.PanelHelp.TabIndex = 14
		'
		'Panel3
		'
		Me.Panel3.Controls.Add(Me.Label24)
		Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
		Me.Panel3.Location = New System.Drawing.Point(0, 0)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Size = New System.Drawing.Size(398, 20)
		Me.Panel3.TabIndex = 0
		'
		'Label24
		'
		Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.Label24.ForeColor = System.Drawing.Color.White
		Me.Label24.Location = New System.Drawing.Point(4, 2)
		Me.Label24.Name = "Label24"
		Me.Label24.Size = New System.Drawing.Size(300, 16)
		Me.Label24.TabIndex = 0
		Me.Label24.Text = "Help"
		'
		'lblHelp
		'
		Me.lblHelp.Location = New System.Drawing.Point(4, 22)
		Me.lblHelp.Name = "lblHelp"
		Me.lblHelp.Size = New System.Drawing.Size(390, 54)
		Me.lblHelp.TabIndex = 1
		Me.lblHelp.Text = ""
		'
		'frmProtocolEditor
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.ClientSize = New System.Drawing.Size(416, 642)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Protocol Editor"
		Me.Controls.Add(Me.lblGELogo)
		Me.Controls.Add(Me.lblVersion)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Panel5)
		Me.Controls.Add(Me.btnBasic)
		Me.Controls.Add(Me.btnAdvanced)
		Me.Controls.Add(Me.btnStitching)
		Me.Controls.Add(Me.btnCorrection)
		Me.Controls.Add(Me.panelBasic)
		Me.Controls.Add(Me.panelAdvanced)
		Me.Controls.Add(Me.panelStitching)
		Me.Controls.Add(Me.PanelCorrection)
		Me.Controls.Add(Me.PanelInformation)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.PanelHelp)
		Me.Name = "frmProtocolEditor"
		CType(Me.txtScansRequired, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Panel5.ResumeLayout(False)
		Me.Panel6.ResumeLayout(False)
		Me.panelBasic.ResumeLayout(False)
		Me.Panel4.ResumeLayout(False)
		Me.panelAdvanced.ResumeLayout(False)
		Me.Panel9.ResumeLayout(False)
		Me.gbxTriggerDivider.ResumeLayout(False)
		Me.panelStitching.ResumeLayout(False)
		Me.Panel8.ResumeLayout(False)
		Me.PanelCorrection.ResumeLayout(False)
		Me.Panel11.ResumeLayout(False)
		Me.PanelInformation.ResumeLayout(False)
		Me.Panel7.ResumeLayout(False)
		Me.Panel2.ResumeLayout(False)
		Me.PanelHelp.ResumeLayout(False)
		Me.Panel3.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub
End Class
