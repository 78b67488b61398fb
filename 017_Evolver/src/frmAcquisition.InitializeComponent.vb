Partial Class frmAcquisition
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAcquisition))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdStartScan = New System.Windows.Forms.Button
        Me.cmdPauseScan = New System.Windows.Forms.Button
        Me.cmdStopScan = New System.Windows.Forms.Button
        Me.cmdFluoro = New System.Windows.Forms.Button
        Me.cmdQuit = New System.Windows.Forms.Button
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.optResolution = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.cmdCreateProtocol = New System.Windows.Forms.Button
        Me.lblSubjectDescription = New System.Windows.Forms.Label
        Me.lblSubjectName = New System.Windows.Forms.Label
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ProgressBar = New ColorProgressBar.ColorProgressBar
        Me.lblPercentDone = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblExpectedTime = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblScansRequiredLabel = New System.Windows.Forms.Label
        Me.lblScansRequired = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblFOV = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.lblPixelSize = New System.Windows.Forms.Label
        Me.txtBinMode = New System.Windows.Forms.Label
        Me.lblBinMode = New System.Windows.Forms.Label
        Me.txtScanTechnique = New System.Windows.Forms.Label
        Me.lblScanTechnique = New System.Windows.Forms.Label
        Me.txtExposureTimePerView = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblNumViews = New System.Windows.Forms.Label
        Me.lblmA = New System.Windows.Forms.Label
        Me.lblkVp = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblExposureTime = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblVoltage = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblCurrent = New System.Windows.Forms.Label
        Me.lblPixelsPerMM = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnComboReplacement = New System.Windows.Forms.Button
        Me.cmbProtocol = New System.Windows.Forms.ComboBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.lblAppName = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.chkTwoClickScan = New System.Windows.Forms.CheckBox
        Me.chkHomeAllStages = New System.Windows.Forms.CheckBox
        Me.chkUseFluoroROI = New System.Windows.Forms.CheckBox
        Me.chkBrightDarkFirst = New System.Windows.Forms.CheckBox
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.EVS_FGT_Camera = New AxJalviLio.AxEVS_FGT_Camera
        CType(Me.optResolution, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        CType(Me.EVS_FGT_Camera, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdStartScan
        '
        Me.cmdStartScan.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdStartScan.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStartScan.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdStartScan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStartScan.Image = CType(resources.GetObject("cmdStartScan.Image"), System.Drawing.Image)
        Me.cmdStartScan.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdStartScan.Location = New System.Drawing.Point(13, 76)
        Me.cmdStartScan.Name = "cmdStartScan"
        Me.cmdStartScan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStartScan.Size = New System.Drawing.Size(137, 32)
        Me.cmdStartScan.TabIndex = 2
        Me.cmdStartScan.Text = "Start Scan"
        '
        'cmdPauseScan
        '
        Me.cmdPauseScan.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.cmdPauseScan.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPauseScan.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPauseScan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPauseScan.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPauseScan.Location = New System.Drawing.Point(8, 553)
        Me.cmdPauseScan.Name = "cmdPauseScan"
        Me.cmdPauseScan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPauseScan.Size = New System.Drawing.Size(136, 32)
        Me.cmdPauseScan.TabIndex = 9
        Me.cmdPauseScan.Text = "Pause Scan"
        Me.cmdPauseScan.Visible = False
        '
        'cmdStopScan
        '
        Me.cmdStopScan.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdStopScan.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStopScan.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdStopScan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStopScan.Image = CType(resources.GetObject("cmdStopScan.Image"), System.Drawing.Image)
        Me.cmdStopScan.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdStopScan.Location = New System.Drawing.Point(13, 117)
        Me.cmdStopScan.Name = "cmdStopScan"
        Me.cmdStopScan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStopScan.Size = New System.Drawing.Size(137, 32)
        Me.cmdStopScan.TabIndex = 3
        Me.cmdStopScan.Text = "Stop Scan"
        '
        'cmdFluoro
        '
        Me.cmdFluoro.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdFluoro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFluoro.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdFluoro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFluoro.Image = CType(resources.GetObject("cmdFluoro.Image"), System.Drawing.Image)
        Me.cmdFluoro.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFluoro.Location = New System.Drawing.Point(13, 35)
        Me.cmdFluoro.Name = "cmdFluoro"
        Me.cmdFluoro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFluoro.Size = New System.Drawing.Size(137, 33)
        Me.cmdFluoro.TabIndex = 1
        Me.cmdFluoro.Text = "Fluoro"
        '
        'cmdQuit
        '
        Me.cmdQuit.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdQuit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdQuit.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdQuit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdQuit.Location = New System.Drawing.Point(377, 478)
        Me.cmdQuit.Name = "cmdQuit"
        Me.cmdQuit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdQuit.Size = New System.Drawing.Size(108, 33)
        Me.cmdQuit.TabIndex = 8
        Me.cmdQuit.Text = "&Quit"
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(377, 438)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(108, 33)
        Me.cmdHelp.TabIndex = 7
        Me.cmdHelp.Text = "&Help"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 30000
        '
        'Timer2
        '
        Me.Timer2.Interval = 5000
        '
        'cmdCreateProtocol
        '
        Me.cmdCreateProtocol.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdCreateProtocol.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdCreateProtocol.Location = New System.Drawing.Point(243, 30)
        Me.cmdCreateProtocol.Name = "cmdCreateProtocol"
        Me.cmdCreateProtocol.Size = New System.Drawing.Size(83, 27)
        Me.cmdCreateProtocol.TabIndex = 43
        Me.cmdCreateProtocol.Text = "&Edit"
        '
        'lblSubjectDescription
        '
        Me.lblSubjectDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.lblSubjectDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSubjectDescription.Font = New System.Drawing.Font("Arial Narrow", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubjectDescription.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.lblSubjectDescription.Location = New System.Drawing.Point(1, 64)
        Me.lblSubjectDescription.Name = "lblSubjectDescription"
        Me.lblSubjectDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSubjectDescription.Size = New System.Drawing.Size(513, 22)
        Me.lblSubjectDescription.TabIndex = 55
        Me.lblSubjectDescription.Text = "Subject Description"
        Me.lblSubjectDescription.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSubjectName
        '
        Me.lblSubjectName.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.lblSubjectName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSubjectName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubjectName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.lblSubjectName.Location = New System.Drawing.Point(1, 41)
        Me.lblSubjectName.Name = "lblSubjectName"
        Me.lblSubjectName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSubjectName.Size = New System.Drawing.Size(513, 22)
        Me.lblSubjectName.TabIndex = 54
        Me.lblSubjectName.Text = "Subject ID"
        Me.lblSubjectName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ProgressBar)
        Me.Panel1.Controls.Add(Me.lblPercentDone)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.lblExpectedTime)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(4, 425)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(338, 94)
        Me.Panel1.TabIndex = 56
        '
        'ProgressBar
        '
        Me.ProgressBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(193, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.ProgressBar.BarColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.ProgressBar.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ProgressBar.FillStyle = ColorProgressBar.ColorProgressBar.FillStyles.NonGradient
        Me.ProgressBar.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProgressBar.Location = New System.Drawing.Point(11, 32)
        Me.ProgressBar.Maximum = 100
        Me.ProgressBar.Minimum = 0
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(243, 22)
        Me.ProgressBar.Step = 10
        Me.ProgressBar.TabIndex = 41
        Me.ProgressBar.Value = 0
        '
        'lblPercentDone
        '
        Me.lblPercentDone.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblPercentDone.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPercentDone.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblPercentDone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPercentDone.Location = New System.Drawing.Point(264, 30)
        Me.lblPercentDone.Name = "lblPercentDone"
        Me.lblPercentDone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPercentDone.Size = New System.Drawing.Size(54, 25)
        Me.lblPercentDone.TabIndex = 38
        Me.lblPercentDone.Text = "0 %"
        Me.lblPercentDone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(12, 65)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(135, 21)
        Me.Label11.TabIndex = 39
        Me.Label11.Text = "Time remaining:"
        Me.Label11.Visible = False
        '
        'lblExpectedTime
        '
        Me.lblExpectedTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblExpectedTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblExpectedTime.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblExpectedTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblExpectedTime.Location = New System.Drawing.Point(159, 65)
        Me.lblExpectedTime.Name = "lblExpectedTime"
        Me.lblExpectedTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblExpectedTime.Size = New System.Drawing.Size(161, 22)
        Me.lblExpectedTime.TabIndex = 40
        Me.lblExpectedTime.Text = "calculating..."
        Me.lblExpectedTime.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(-1, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(338, 22)
        Me.Panel2.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(2, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Progress"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.lblScansRequiredLabel)
        Me.Panel3.Controls.Add(Me.lblScansRequired)
        Me.Panel3.Controls.Add(Me.Label17)
        Me.Panel3.Controls.Add(Me.lblFOV)
        Me.Panel3.Controls.Add(Me.Label19)
        Me.Panel3.Controls.Add(Me.lblPixelSize)
        Me.Panel3.Controls.Add(Me.txtBinMode)
        Me.Panel3.Controls.Add(Me.lblBinMode)
        Me.Panel3.Controls.Add(Me.txtScanTechnique)
        Me.Panel3.Controls.Add(Me.lblScanTechnique)
        Me.Panel3.Controls.Add(Me.txtExposureTimePerView)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.lblNumViews)
        Me.Panel3.Controls.Add(Me.lblmA)
        Me.Panel3.Controls.Add(Me.lblkVp)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.lblExposureTime)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.lblVoltage)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.lblCurrent)
        Me.Panel3.Controls.Add(Me.lblPixelsPerMM)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Location = New System.Drawing.Point(4, 161)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(338, 260)
        Me.Panel3.TabIndex = 57
        '
        'lblScansRequiredLabel
        '
        Me.lblScansRequiredLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblScansRequiredLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblScansRequiredLabel.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblScansRequiredLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblScansRequiredLabel.Location = New System.Drawing.Point(9, 208)
        Me.lblScansRequiredLabel.Name = "lblScansRequiredLabel"
        Me.lblScansRequiredLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblScansRequiredLabel.Size = New System.Drawing.Size(164, 16)
        Me.lblScansRequiredLabel.TabIndex = 88
        Me.lblScansRequiredLabel.Text = "Scans Required:"
        Me.lblScansRequiredLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblScansRequired
        '
        Me.lblScansRequired.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblScansRequired.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblScansRequired.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblScansRequired.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblScansRequired.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblScansRequired.Location = New System.Drawing.Point(166, 208)
        Me.lblScansRequired.Name = "lblScansRequired"
        Me.lblScansRequired.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblScansRequired.Size = New System.Drawing.Size(122, 16)
        Me.lblScansRequired.TabIndex = 86
        Me.lblScansRequired.Text = "0"
        Me.lblScansRequired.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(9, 233)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(164, 16)
        Me.Label17.TabIndex = 85
        Me.Label17.Text = "Field of view:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label17.Visible = False
        '
        'lblFOV
        '
        Me.lblFOV.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFOV.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblFOV.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFOV.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblFOV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFOV.Location = New System.Drawing.Point(166, 233)
        Me.lblFOV.Name = "lblFOV"
        Me.lblFOV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFOV.Size = New System.Drawing.Size(122, 16)
        Me.lblFOV.TabIndex = 83
        Me.lblFOV.Text = "0"
        Me.lblFOV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFOV.Visible = False
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(292, 233)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(36, 16)
        Me.Label19.TabIndex = 84
        Me.Label19.Text = "mm"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label19.Visible = False
        '
        'lblPixelSize
        '
        Me.lblPixelSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblPixelSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPixelSize.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblPixelSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPixelSize.Location = New System.Drawing.Point(9, 183)
        Me.lblPixelSize.Name = "lblPixelSize"
        Me.lblPixelSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPixelSize.Size = New System.Drawing.Size(164, 16)
        Me.lblPixelSize.TabIndex = 82
        Me.lblPixelSize.Text = "Effective pixel size:"
        Me.lblPixelSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBinMode
        '
        Me.txtBinMode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBinMode.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.txtBinMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtBinMode.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.txtBinMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtBinMode.Location = New System.Drawing.Point(166, 158)
        Me.txtBinMode.Name = "txtBinMode"
        Me.txtBinMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBinMode.Size = New System.Drawing.Size(122, 16)
        Me.txtBinMode.TabIndex = 80
        Me.txtBinMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBinMode
        '
        Me.lblBinMode.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblBinMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBinMode.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblBinMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBinMode.Location = New System.Drawing.Point(9, 158)
        Me.lblBinMode.Name = "lblBinMode"
        Me.lblBinMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBinMode.Size = New System.Drawing.Size(157, 16)
        Me.lblBinMode.TabIndex = 78
        Me.lblBinMode.Text = "Detector bin mode:"
        Me.lblBinMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtScanTechnique
        '
        Me.txtScanTechnique.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtScanTechnique.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.txtScanTechnique.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtScanTechnique.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.txtScanTechnique.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtScanTechnique.Location = New System.Drawing.Point(166, 133)
        Me.txtScanTechnique.Name = "txtScanTechnique"
        Me.txtScanTechnique.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtScanTechnique.Size = New System.Drawing.Size(122, 16)
        Me.txtScanTechnique.TabIndex = 76
        Me.txtScanTechnique.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblScanTechnique
        '
        Me.lblScanTechnique.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblScanTechnique.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblScanTechnique.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblScanTechnique.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblScanTechnique.Location = New System.Drawing.Point(9, 133)
        Me.lblScanTechnique.Name = "lblScanTechnique"
        Me.lblScanTechnique.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblScanTechnique.Size = New System.Drawing.Size(157, 16)
        Me.lblScanTechnique.TabIndex = 74
        Me.lblScanTechnique.Text = "Scan technique:"
        Me.lblScanTechnique.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtExposureTimePerView
        '
        Me.txtExposureTimePerView.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtExposureTimePerView.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.txtExposureTimePerView.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtExposureTimePerView.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.txtExposureTimePerView.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtExposureTimePerView.Location = New System.Drawing.Point(166, 108)
        Me.txtExposureTimePerView.Name = "txtExposureTimePerView"
        Me.txtExposureTimePerView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtExposureTimePerView.Size = New System.Drawing.Size(122, 16)
        Me.txtExposureTimePerView.TabIndex = 72
        Me.txtExposureTimePerView.Text = "0"
        Me.txtExposureTimePerView.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(292, 108)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(31, 16)
        Me.Label13.TabIndex = 63
        Me.Label13.Text = "ms"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNumViews
        '
        Me.lblNumViews.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNumViews.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblNumViews.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNumViews.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblNumViews.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNumViews.Location = New System.Drawing.Point(166, 83)
        Me.lblNumViews.Name = "lblNumViews"
        Me.lblNumViews.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNumViews.Size = New System.Drawing.Size(122, 16)
        Me.lblNumViews.TabIndex = 62
        Me.lblNumViews.Text = "0"
        Me.lblNumViews.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblmA
        '
        Me.lblmA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblmA.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblmA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblmA.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblmA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblmA.Location = New System.Drawing.Point(166, 58)
        Me.lblmA.Name = "lblmA"
        Me.lblmA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblmA.Size = New System.Drawing.Size(122, 16)
        Me.lblmA.TabIndex = 61
        Me.lblmA.Text = "0"
        Me.lblmA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblkVp
        '
        Me.lblkVp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblkVp.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblkVp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblkVp.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblkVp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblkVp.Location = New System.Drawing.Point(166, 33)
        Me.lblkVp.Name = "lblkVp"
        Me.lblkVp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblkVp.Size = New System.Drawing.Size(122, 16)
        Me.lblkVp.TabIndex = 60
        Me.lblkVp.Text = "0"
        Me.lblkVp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(292, 33)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(27, 16)
        Me.Label8.TabIndex = 58
        Me.Label8.Text = "kV"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblExposureTime
        '
        Me.lblExposureTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblExposureTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblExposureTime.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblExposureTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblExposureTime.Location = New System.Drawing.Point(9, 108)
        Me.lblExposureTime.Name = "lblExposureTime"
        Me.lblExposureTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblExposureTime.Size = New System.Drawing.Size(157, 16)
        Me.lblExposureTime.TabIndex = 56
        Me.lblExposureTime.Text = "Exposure time:"
        Me.lblExposureTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(9, 83)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(157, 16)
        Me.Label6.TabIndex = 54
        Me.Label6.Text = "Number of views:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVoltage
        '
        Me.lblVoltage.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblVoltage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVoltage.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblVoltage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVoltage.Location = New System.Drawing.Point(9, 33)
        Me.lblVoltage.Name = "lblVoltage"
        Me.lblVoltage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVoltage.Size = New System.Drawing.Size(157, 16)
        Me.lblVoltage.TabIndex = 52
        Me.lblVoltage.Text = "X-ray tube voltage:"
        Me.lblVoltage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(305, 59)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(15, 16)
        Me.Label9.TabIndex = 59
        Me.Label9.Text = "A"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Symbol", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(292, 57)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(16, 20)
        Me.Label7.TabIndex = 68
        Me.Label7.Text = "m"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'lblCurrent
        '
        Me.lblCurrent.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblCurrent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCurrent.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblCurrent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCurrent.Location = New System.Drawing.Point(9, 58)
        Me.lblCurrent.Name = "lblCurrent"
        Me.lblCurrent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCurrent.Size = New System.Drawing.Size(157, 16)
        Me.lblCurrent.TabIndex = 70
        Me.lblCurrent.Text = "X-ray tube current:"
        Me.lblCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPixelsPerMM
        '
        Me.lblPixelsPerMM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPixelsPerMM.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblPixelsPerMM.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPixelsPerMM.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblPixelsPerMM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPixelsPerMM.Location = New System.Drawing.Point(166, 183)
        Me.lblPixelsPerMM.Name = "lblPixelsPerMM"
        Me.lblPixelsPerMM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPixelsPerMM.Size = New System.Drawing.Size(122, 16)
        Me.lblPixelsPerMM.TabIndex = 65
        Me.lblPixelsPerMM.Text = "0"
        Me.lblPixelsPerMM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(292, 183)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(36, 16)
        Me.Label12.TabIndex = 67
        Me.Label12.Text = "mm"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Location = New System.Drawing.Point(-1, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(338, 22)
        Me.Panel4.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Label10.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(2, 1)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(152, 19)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Scan Parameters"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.btnComboReplacement)
        Me.Panel5.Controls.Add(Me.cmbProtocol)
        Me.Panel5.Controls.Add(Me.Panel6)
        Me.Panel5.Controls.Add(Me.cmdCreateProtocol)
        Me.Panel5.Location = New System.Drawing.Point(4, 91)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(338, 65)
        Me.Panel5.TabIndex = 58
        '
        'btnComboReplacement
        '
        Me.btnComboReplacement.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnComboReplacement.Font = New System.Drawing.Font("Wingdings 3", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnComboReplacement.Location = New System.Drawing.Point(215, 34)
        Me.btnComboReplacement.Name = "btnComboReplacement"
        Me.btnComboReplacement.Size = New System.Drawing.Size(18, 21)
        Me.btnComboReplacement.TabIndex = 50
        Me.btnComboReplacement.Text = "i"
        '
        'cmbProtocol
        '
        Me.cmbProtocol.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.cmbProtocol.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbProtocol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProtocol.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbProtocol.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbProtocol.Location = New System.Drawing.Point(11, 32)
        Me.cmbProtocol.Name = "cmbProtocol"
        Me.cmbProtocol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbProtocol.Size = New System.Drawing.Size(223, 24)
        Me.cmbProtocol.Sorted = True
        Me.cmbProtocol.TabIndex = 0
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.Label14)
        Me.Panel6.Location = New System.Drawing.Point(-1, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(338, 22)
        Me.Panel6.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Label14.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(2, 2)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(83, 19)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Protocol"
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.lblAppName)
        Me.Panel7.Controls.Add(Me.Label15)
        Me.Panel7.Controls.Add(Me.Label4)
        Me.Panel7.Location = New System.Drawing.Point(1, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(513, 31)
        Me.Panel7.TabIndex = 59
        '
        'lblAppName
        '
        Me.lblAppName.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblAppName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAppName.Font = New System.Drawing.Font("Univers 57 Condensed", 18.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAppName.ForeColor = System.Drawing.Color.Black
        Me.lblAppName.Location = New System.Drawing.Point(287, -1)
        Me.lblAppName.Name = "lblAppName"
        Me.lblAppName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAppName.Size = New System.Drawing.Size(399, 40)
        Me.lblAppName.TabIndex = 64
        Me.lblAppName.Text = "Scan Control"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Image = CType(resources.GetObject("Label15.Image"), System.Drawing.Image)
        Me.Label15.Location = New System.Drawing.Point(0, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(61, 29)
        Me.Label15.TabIndex = 63
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(80, -1)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(176, 40)
        Me.Label4.TabIndex = 49
        Me.Label4.Text = "  Contoso Imaging"
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.Panel9)
        Me.Panel8.Controls.Add(Me.cmdStartScan)
        Me.Panel8.Controls.Add(Me.cmdFluoro)
        Me.Panel8.Controls.Add(Me.cmdStopScan)
        Me.Panel8.Location = New System.Drawing.Point(347, 91)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(165, 163)
        Me.Panel8.TabIndex = 60
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.Label3)
        Me.Panel9.Location = New System.Drawing.Point(-1, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(170, 22)
        Me.Panel9.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(2, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Control"
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.chkTwoClickScan)
        Me.Panel10.Controls.Add(Me.chkHomeAllStages)
        Me.Panel10.Controls.Add(Me.chkUseFluoroROI)
        Me.Panel10.Controls.Add(Me.chkBrightDarkFirst)
        Me.Panel10.Controls.Add(Me.Panel11)
        Me.Panel10.Location = New System.Drawing.Point(347, 259)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(165, 162)
        Me.Panel10.TabIndex = 61
        '
        'chkTwoClickScan
        '
        Me.chkTwoClickScan.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkTwoClickScan.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTwoClickScan.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTwoClickScan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTwoClickScan.Location = New System.Drawing.Point(12, 95)
        Me.chkTwoClickScan.Name = "chkTwoClickScan"
        Me.chkTwoClickScan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTwoClickScan.Size = New System.Drawing.Size(138, 23)
        Me.chkTwoClickScan.TabIndex = 12
        Me.chkTwoClickScan.Text = "Recon after scan"
        '
        'chkHomeAllStages
        '
        Me.chkHomeAllStages.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkHomeAllStages.Checked = True
        Me.chkHomeAllStages.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHomeAllStages.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHomeAllStages.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHomeAllStages.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHomeAllStages.Location = New System.Drawing.Point(12, 123)
        Me.chkHomeAllStages.Name = "chkHomeAllStages"
        Me.chkHomeAllStages.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHomeAllStages.Size = New System.Drawing.Size(138, 23)
        Me.chkHomeAllStages.TabIndex = 6
        Me.chkHomeAllStages.Text = "Home all stages"
        '
        'chkUseFluoroROI
        '
        Me.chkUseFluoroROI.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkUseFluoroROI.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUseFluoroROI.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseFluoroROI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseFluoroROI.Location = New System.Drawing.Point(12, 71)
        Me.chkUseFluoroROI.Name = "chkUseFluoroROI"
        Me.chkUseFluoroROI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUseFluoroROI.Size = New System.Drawing.Size(152, 18)
        Me.chkUseFluoroROI.TabIndex = 5
        Me.chkUseFluoroROI.Text = "Use last Fluoro ROI"
        '
        'chkBrightDarkFirst
        '
        Me.chkBrightDarkFirst.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkBrightDarkFirst.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBrightDarkFirst.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBrightDarkFirst.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBrightDarkFirst.Location = New System.Drawing.Point(12, 32)
        Me.chkBrightDarkFirst.Name = "chkBrightDarkFirst"
        Me.chkBrightDarkFirst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBrightDarkFirst.Size = New System.Drawing.Size(138, 32)
        Me.chkBrightDarkFirst.TabIndex = 4
        Me.chkBrightDarkFirst.Text = "Scan bright and dark first"
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Controls.Add(Me.Label5)
        Me.Panel11.Location = New System.Drawing.Point(-1, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(170, 22)
        Me.Panel11.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(2, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 19)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Options"
        '
        'EVS_FGT_Camera
        '
        Me.EVS_FGT_Camera.Enabled = True
        Me.EVS_FGT_Camera.Location = New System.Drawing.Point(1485, 56)
        Me.EVS_FGT_Camera.Name = "EVS_FGT_Camera"
        Me.EVS_FGT_Camera.OcxState = CType(resources.GetObject("EVS_FGT_Camera.OcxState"), System.Windows.Forms.AxHost.State)
        Me.EVS_FGT_Camera.Size = New System.Drawing.Size(20, 14)
        Me.EVS_FGT_Camera.TabIndex = 62
        '
        'frmAcquisition
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 19)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(516, 525)
        Me.Controls.Add(Me.EVS_FGT_Camera)
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblSubjectDescription)
        Me.Controls.Add(Me.lblSubjectName)
        Me.Controls.Add(Me.cmdPauseScan)
        Me.Controls.Add(Me.cmdQuit)
        Me.Controls.Add(Me.cmdHelp)
        Me.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1000, 1000)
        Me.MinimumSize = New System.Drawing.Size(300, 300)
        Me.Name = "frmAcquisition"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WELVIVEX Scan Control"
        CType(Me.optResolution, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        CType(Me.EVS_FGT_Camera, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
