Friend Partial Class XRayController
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(XRayController))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdShutdownShutter = New System.Windows.Forms.Button
        Me.cmdStopStress = New System.Windows.Forms.Button
        Me.cmdStressTest = New System.Windows.Forms.Button
        Me.cmdShutdownMotor = New System.Windows.Forms.Button
        Me.cmdFluoro = New System.Windows.Forms.Button
        Me.cmdStopShutter = New System.Windows.Forms.Button
        Me.cmdStartShutter = New System.Windows.Forms.Button
        Me.txtExposureTime = New System.Windows.Forms.TextBox
        Me.cmbBinMode = New System.Windows.Forms.ComboBox
        Me.cmbCamera = New System.Windows.Forms.ComboBox
        Me.cmdBackAndForth = New System.Windows.Forms.Button
        Me.PowerCheckTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Frame9 = New System.Windows.Forms.GroupBox
        Me.lblMotorStatus = New System.Windows.Forms.Label
        Me.Frame8 = New System.Windows.Forms.GroupBox
        Me.cmdLeftHome = New System.Windows.Forms.Button
        Me.cmdRightHome = New System.Windows.Forms.Button
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me.txtDistance = New System.Windows.Forms.TextBox
        Me.cmdLinearStageMotion = New System.Windows.Forms.Button
        Me._OptLinearDirection_0 = New System.Windows.Forms.RadioButton
        Me._OptLinearDirection_1 = New System.Windows.Forms.RadioButton
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmdStopMotor = New System.Windows.Forms.Button
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me._optStep_1 = New System.Windows.Forms.RadioButton
        Me._optStep_0 = New System.Windows.Forms.RadioButton
        Me.chkLimitRight = New System.Windows.Forms.CheckBox
        Me.chkLimitLeft = New System.Windows.Forms.CheckBox
        Me.cmdShowMotorControls = New System.Windows.Forms.Button
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.lblLimitSwitchRight = New System.Windows.Forms.Label
        Me.lblLimitSwitchLeft = New System.Windows.Forms.Label
        Me.cmdStartMotor = New System.Windows.Forms.Button
        Me.txtAcceleration = New System.Windows.Forms.TextBox
        Me.txtInitialSpeed = New System.Windows.Forms.TextBox
        Me.txtTopSpeed = New System.Windows.Forms.TextBox
        Me.txtStepTravel = New System.Windows.Forms.TextBox
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me._OptDirection_1 = New System.Windows.Forms.RadioButton
        Me._OptDirection_0 = New System.Windows.Forms.RadioButton
        Me.cmbMotor = New System.Windows.Forms.ComboBox
        Me.Timer_Renamed = New System.Windows.Forms.Timer(Me.components)
        Me.cmdQuit = New System.Windows.Forms.Button
        Me.cmdXRayOnOff = New System.Windows.Forms.Button
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me._lblXRayStatus_0 = New System.Windows.Forms.Label
        Me._lblXRayStatus_1 = New System.Windows.Forms.Label
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.cmbUA = New System.Windows.Forms.ComboBox
        Me.cmbKVp = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.lblUAStatus = New System.Windows.Forms.Label
        Me.lblKVpStatus = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.fraMode = New System.Windows.Forms.GroupBox
        Me._lblMode_0 = New System.Windows.Forms.Label
        Me._lblMode_1 = New System.Windows.Forms.Label
        Me.fraSafetyDoor = New System.Windows.Forms.GroupBox
        Me._lblSafetyDoor_1 = New System.Windows.Forms.Label
        Me._lblSafetyDoor_0 = New System.Windows.Forms.Label
        Me.XRayMotor = New AxXRAYACTIVEXCONTROLLib.AxXRayActiveXControl
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Line2 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.OptDirection = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.OptLinearDirection = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.lblMode = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblSafetyDoor = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblXRayStatus = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.optStep = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.TimerKeepAlive = New System.Windows.Forms.Timer(Me.components)
        Me.Frame9.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.fraMode.SuspendLayout()
        Me.fraSafetyDoor.SuspendLayout()
        CType(Me.XRayMotor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OptDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OptLinearDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSafetyDoor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblXRayStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optStep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdShutdownShutter
        '
        Me.cmdShutdownShutter.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdShutdownShutter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShutdownShutter.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShutdownShutter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShutdownShutter.Location = New System.Drawing.Point(402, 664)
        Me.cmdShutdownShutter.Name = "cmdShutdownShutter"
        Me.cmdShutdownShutter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShutdownShutter.Size = New System.Drawing.Size(185, 33)
        Me.cmdShutdownShutter.TabIndex = 73
        Me.cmdShutdownShutter.Text = "Shutdown Shutter"
        '
        'cmdStopStress
        '
        Me.cmdStopStress.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdStopStress.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStopStress.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStopStress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStopStress.Location = New System.Drawing.Point(24, 544)
        Me.cmdStopStress.Name = "cmdStopStress"
        Me.cmdStopStress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStopStress.Size = New System.Drawing.Size(106, 33)
        Me.cmdStopStress.TabIndex = 72
        Me.cmdStopStress.Text = "Stop Stress"
        '
        'cmdStressTest
        '
        Me.cmdStressTest.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdStressTest.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStressTest.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStressTest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStressTest.Location = New System.Drawing.Point(24, 504)
        Me.cmdStressTest.Name = "cmdStressTest"
        Me.cmdStressTest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStressTest.Size = New System.Drawing.Size(106, 33)
        Me.cmdStressTest.TabIndex = 71
        Me.cmdStressTest.Text = "Stress Test"
        '
        'cmdShutdownMotor
        '
        Me.cmdShutdownMotor.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdShutdownMotor.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShutdownMotor.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShutdownMotor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShutdownMotor.Location = New System.Drawing.Point(507, 537)
        Me.cmdShutdownMotor.Name = "cmdShutdownMotor"
        Me.cmdShutdownMotor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShutdownMotor.Size = New System.Drawing.Size(162, 33)
        Me.cmdShutdownMotor.TabIndex = 70
        Me.cmdShutdownMotor.Text = "S&hutdown Motor"
        '
        'cmdFluoro
        '
        Me.cmdFluoro.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdFluoro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFluoro.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFluoro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFluoro.Location = New System.Drawing.Point(617, 664)
        Me.cmdFluoro.Name = "cmdFluoro"
        Me.cmdFluoro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFluoro.Size = New System.Drawing.Size(121, 33)
        Me.cmdFluoro.TabIndex = 69
        Me.cmdFluoro.Text = "&Fluoro"
        '
        'cmdStopShutter
        '
        Me.cmdStopShutter.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdStopShutter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStopShutter.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStopShutter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStopShutter.Location = New System.Drawing.Point(201, 664)
        Me.cmdStopShutter.Name = "cmdStopShutter"
        Me.cmdStopShutter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStopShutter.Size = New System.Drawing.Size(188, 33)
        Me.cmdStopShutter.TabIndex = 67
        Me.cmdStopShutter.Text = "Stop / Home Sh&utter"
        '
        'cmdStartShutter
        '
        Me.cmdStartShutter.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdStartShutter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStartShutter.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStartShutter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStartShutter.Location = New System.Drawing.Point(55, 664)
        Me.cmdStartShutter.Name = "cmdStartShutter"
        Me.cmdStartShutter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStartShutter.Size = New System.Drawing.Size(133, 33)
        Me.cmdStartShutter.TabIndex = 66
        Me.cmdStartShutter.Text = "Sta&rt Shutter"
        '
        'txtExposureTime
        '
        Me.txtExposureTime.AcceptsReturn = True
        Me.txtExposureTime.AutoSize = False
        Me.txtExposureTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.txtExposureTime.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtExposureTime.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExposureTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtExposureTime.Location = New System.Drawing.Point(649, 616)
        Me.txtExposureTime.MaxLength = 5
        Me.txtExposureTime.Name = "txtExposureTime"
        Me.txtExposureTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtExposureTime.Size = New System.Drawing.Size(80, 25)
        Me.txtExposureTime.TabIndex = 64
        Me.txtExposureTime.Text = "500"
        Me.txtExposureTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbBinMode
        '
        Me.cmbBinMode.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.cmbBinMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbBinMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBinMode.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBinMode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbBinMode.Location = New System.Drawing.Point(363, 616)
        Me.cmbBinMode.Name = "cmbBinMode"
        Me.cmbBinMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbBinMode.Size = New System.Drawing.Size(129, 27)
        Me.cmbBinMode.TabIndex = 62
        '
        'cmbCamera
        '
        Me.cmbCamera.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.cmbCamera.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbCamera.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCamera.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCamera.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbCamera.Location = New System.Drawing.Point(97, 616)
        Me.cmbCamera.Name = "cmbCamera"
        Me.cmbCamera.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbCamera.Size = New System.Drawing.Size(143, 27)
        Me.cmbCamera.TabIndex = 60
        '
        'cmdBackAndForth
        '
        Me.cmdBackAndForth.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdBackAndForth.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBackAndForth.Enabled = False
        Me.cmdBackAndForth.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBackAndForth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBackAndForth.Location = New System.Drawing.Point(616, 720)
        Me.cmdBackAndForth.Name = "cmdBackAndForth"
        Me.cmdBackAndForth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBackAndForth.Size = New System.Drawing.Size(145, 33)
        Me.cmdBackAndForth.TabIndex = 59
        Me.cmdBackAndForth.Text = "&Back And Forth"
        '
        'PowerCheckTimer
        '
        Me.PowerCheckTimer.Interval = 1
        '
        'Frame9
        '
        Me.Frame9.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Frame9.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMotorStatus})
        Me.Frame9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame9.Location = New System.Drawing.Point(16, 432)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame9.Size = New System.Drawing.Size(121, 57)
        Me.Frame9.TabIndex = 57
        Me.Frame9.TabStop = False
        Me.Frame9.Text = "Motor Status"
        '
        'lblMotorStatus
        '
        Me.lblMotorStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblMotorStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMotorStatus.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMotorStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMotorStatus.Location = New System.Drawing.Point(7, 24)
        Me.lblMotorStatus.Name = "lblMotorStatus"
        Me.lblMotorStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMotorStatus.Size = New System.Drawing.Size(106, 25)
        Me.lblMotorStatus.TabIndex = 58
        Me.lblMotorStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Frame8.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdLeftHome, Me.cmdRightHome})
        Me.Frame8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(155, 416)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(264, 105)
        Me.Frame8.TabIndex = 52
        Me.Frame8.TabStop = False
        Me.Frame8.Text = "Homing"
        '
        'cmdLeftHome
        '
        Me.cmdLeftHome.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdLeftHome.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLeftHome.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLeftHome.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLeftHome.Location = New System.Drawing.Point(21, 63)
        Me.cmdLeftHome.Name = "cmdLeftHome"
        Me.cmdLeftHome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLeftHome.Size = New System.Drawing.Size(223, 33)
        Me.cmdLeftHome.TabIndex = 56
        Me.cmdLeftHome.Text = "Left (CW) Linear Home"
        '
        'cmdRightHome
        '
        Me.cmdRightHome.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdRightHome.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRightHome.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRightHome.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRightHome.Location = New System.Drawing.Point(21, 23)
        Me.cmdRightHome.Name = "cmdRightHome"
        Me.cmdRightHome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRightHome.Size = New System.Drawing.Size(223, 33)
        Me.cmdRightHome.TabIndex = 55
        Me.cmdRightHome.Text = "Right (CCW) Linear Home"
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Frame7.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtDistance, Me.cmdLinearStageMotion, Me._OptLinearDirection_0, Me._OptLinearDirection_1, Me.Label11})
        Me.Frame7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(440, 416)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(336, 104)
        Me.Frame7.TabIndex = 45
        Me.Frame7.TabStop = False
        '
        'txtDistance
        '
        Me.txtDistance.AcceptsReturn = True
        Me.txtDistance.AutoSize = False
        Me.txtDistance.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.txtDistance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDistance.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDistance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDistance.Location = New System.Drawing.Point(13, 19)
        Me.txtDistance.MaxLength = 0
        Me.txtDistance.Name = "txtDistance"
        Me.txtDistance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDistance.Size = New System.Drawing.Size(41, 27)
        Me.txtDistance.TabIndex = 50
        Me.txtDistance.Text = "20"
        Me.txtDistance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdLinearStageMotion
        '
        Me.cmdLinearStageMotion.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdLinearStageMotion.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLinearStageMotion.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLinearStageMotion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLinearStageMotion.Location = New System.Drawing.Point(77, 59)
        Me.cmdLinearStageMotion.Name = "cmdLinearStageMotion"
        Me.cmdLinearStageMotion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLinearStageMotion.Size = New System.Drawing.Size(182, 33)
        Me.cmdLinearStageMotion.TabIndex = 49
        Me.cmdLinearStageMotion.Text = "Linear Stage Motion"
        '
        '_OptLinearDirection_0
        '
        Me._OptLinearDirection_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me._OptLinearDirection_0.Checked = True
        Me._OptLinearDirection_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptLinearDirection_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptLinearDirection_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptLinearDirection.SetIndex(Me._OptLinearDirection_0, CType(0, Short))
        Me._OptLinearDirection_0.Location = New System.Drawing.Point(113, 24)
        Me._OptLinearDirection_0.Name = "_OptLinearDirection_0"
        Me._OptLinearDirection_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptLinearDirection_0.Size = New System.Drawing.Size(99, 21)
        Me._OptLinearDirection_0.TabIndex = 48
        Me._OptLinearDirection_0.TabStop = True
        Me._OptLinearDirection_0.Text = "Left or CW"
        '
        '_OptLinearDirection_1
        '
        Me._OptLinearDirection_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me._OptLinearDirection_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptLinearDirection_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptLinearDirection_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptLinearDirection.SetIndex(Me._OptLinearDirection_1, CType(1, Short))
        Me._OptLinearDirection_1.Location = New System.Drawing.Point(217, 24)
        Me._OptLinearDirection_1.Name = "_OptLinearDirection_1"
        Me._OptLinearDirection_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptLinearDirection_1.Size = New System.Drawing.Size(111, 21)
        Me._OptLinearDirection_1.TabIndex = 47
        Me._OptLinearDirection_1.TabStop = True
        Me._OptLinearDirection_1.Text = "Right or CCW"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(59, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(39, 17)
        Me.Label11.TabIndex = 51
        Me.Label11.Text = "mm"
        '
        'cmdStopMotor
        '
        Me.cmdStopMotor.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdStopMotor.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStopMotor.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStopMotor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStopMotor.Location = New System.Drawing.Point(369, 537)
        Me.cmdStopMotor.Name = "cmdStopMotor"
        Me.cmdStopMotor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStopMotor.Size = New System.Drawing.Size(130, 33)
        Me.cmdStopMotor.TabIndex = 17
        Me.cmdStopMotor.Text = "Sto&p Motor"
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Frame6.Controls.AddRange(New System.Windows.Forms.Control() {Me._optStep_1, Me._optStep_0})
        Me.Frame6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(144, 304)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(105, 97)
        Me.Frame6.TabIndex = 44
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "Step"
        '
        '_optStep_1
        '
        Me._optStep_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me._optStep_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optStep_1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optStep_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStep.SetIndex(Me._optStep_1, CType(1, Short))
        Me._optStep_1.Location = New System.Drawing.Point(24, 63)
        Me._optStep_1.Name = "_optStep_1"
        Me._optStep_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optStep_1.Size = New System.Drawing.Size(64, 18)
        Me._optStep_1.TabIndex = 9
        Me._optStep_1.TabStop = True
        Me._optStep_1.Text = "Half"
        '
        '_optStep_0
        '
        Me._optStep_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me._optStep_0.Checked = True
        Me._optStep_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optStep_0.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optStep_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStep.SetIndex(Me._optStep_0, CType(0, Short))
        Me._optStep_0.Location = New System.Drawing.Point(24, 31)
        Me._optStep_0.Name = "_optStep_0"
        Me._optStep_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optStep_0.Size = New System.Drawing.Size(64, 20)
        Me._optStep_0.TabIndex = 8
        Me._optStep_0.TabStop = True
        Me._optStep_0.Text = "Full"
        '
        'chkLimitRight
        '
        Me.chkLimitRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkLimitRight.Checked = True
        Me.chkLimitRight.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLimitRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLimitRight.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLimitRight.ForeColor = System.Drawing.Color.Black
        Me.chkLimitRight.Location = New System.Drawing.Point(544, 263)
        Me.chkLimitRight.Name = "chkLimitRight"
        Me.chkLimitRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLimitRight.Size = New System.Drawing.Size(151, 20)
        Me.chkLimitRight.TabIndex = 15
        Me.chkLimitRight.Text = "Enable Right Limit"
        '
        'chkLimitLeft
        '
        Me.chkLimitLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkLimitLeft.Checked = True
        Me.chkLimitLeft.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLimitLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLimitLeft.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLimitLeft.ForeColor = System.Drawing.Color.Black
        Me.chkLimitLeft.Location = New System.Drawing.Point(544, 235)
        Me.chkLimitLeft.Name = "chkLimitLeft"
        Me.chkLimitLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLimitLeft.Size = New System.Drawing.Size(150, 20)
        Me.chkLimitLeft.TabIndex = 14
        Me.chkLimitLeft.Text = "Enable Left Limit"
        '
        'cmdShowMotorControls
        '
        Me.cmdShowMotorControls.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdShowMotorControls.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShowMotorControls.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShowMotorControls.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShowMotorControls.Location = New System.Drawing.Point(632, 148)
        Me.cmdShowMotorControls.Name = "cmdShowMotorControls"
        Me.cmdShowMotorControls.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShowMotorControls.Size = New System.Drawing.Size(145, 46)
        Me.cmdShowMotorControls.TabIndex = 4
        Me.cmdShowMotorControls.Text = "Hide Motor Controls"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Frame5.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblLimitSwitchRight, Me.lblLimitSwitchLeft})
        Me.Frame5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(488, 296)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(289, 109)
        Me.Frame5.TabIndex = 41
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Limit Switch Status"
        '
        'lblLimitSwitchRight
        '
        Me.lblLimitSwitchRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblLimitSwitchRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLimitSwitchRight.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitSwitchRight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLimitSwitchRight.Location = New System.Drawing.Point(72, 72)
        Me.lblLimitSwitchRight.Name = "lblLimitSwitchRight"
        Me.lblLimitSwitchRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLimitSwitchRight.Size = New System.Drawing.Size(168, 25)
        Me.lblLimitSwitchRight.TabIndex = 43
        Me.lblLimitSwitchRight.Text = "Right (CCW) is Off"
        Me.lblLimitSwitchRight.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblLimitSwitchLeft
        '
        Me.lblLimitSwitchLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblLimitSwitchLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLimitSwitchLeft.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitSwitchLeft.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLimitSwitchLeft.Location = New System.Drawing.Point(64, 32)
        Me.lblLimitSwitchLeft.Name = "lblLimitSwitchLeft"
        Me.lblLimitSwitchLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLimitSwitchLeft.Size = New System.Drawing.Size(168, 25)
        Me.lblLimitSwitchLeft.TabIndex = 42
        Me.lblLimitSwitchLeft.Text = "Left (CW) is Off"
        Me.lblLimitSwitchLeft.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdStartMotor
        '
        Me.cmdStartMotor.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdStartMotor.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStartMotor.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStartMotor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStartMotor.Location = New System.Drawing.Point(231, 537)
        Me.cmdStartMotor.Name = "cmdStartMotor"
        Me.cmdStartMotor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStartMotor.Size = New System.Drawing.Size(130, 33)
        Me.cmdStartMotor.TabIndex = 16
        Me.cmdStartMotor.Text = "&Start Motor"
        '
        'txtAcceleration
        '
        Me.txtAcceleration.AcceptsReturn = True
        Me.txtAcceleration.AutoSize = False
        Me.txtAcceleration.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.txtAcceleration.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAcceleration.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAcceleration.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAcceleration.Location = New System.Drawing.Point(396, 360)
        Me.txtAcceleration.MaxLength = 5
        Me.txtAcceleration.Name = "txtAcceleration"
        Me.txtAcceleration.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAcceleration.Size = New System.Drawing.Size(65, 25)
        Me.txtAcceleration.TabIndex = 13
        Me.txtAcceleration.Text = "0"
        Me.txtAcceleration.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInitialSpeed
        '
        Me.txtInitialSpeed.AcceptsReturn = True
        Me.txtInitialSpeed.AutoSize = False
        Me.txtInitialSpeed.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.txtInitialSpeed.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtInitialSpeed.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInitialSpeed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtInitialSpeed.Location = New System.Drawing.Point(396, 320)
        Me.txtInitialSpeed.MaxLength = 5
        Me.txtInitialSpeed.Name = "txtInitialSpeed"
        Me.txtInitialSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtInitialSpeed.Size = New System.Drawing.Size(65, 25)
        Me.txtInitialSpeed.TabIndex = 12
        Me.txtInitialSpeed.Text = "0"
        Me.txtInitialSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTopSpeed
        '
        Me.txtTopSpeed.AcceptsReturn = True
        Me.txtTopSpeed.AutoSize = False
        Me.txtTopSpeed.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.txtTopSpeed.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTopSpeed.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTopSpeed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTopSpeed.Location = New System.Drawing.Point(396, 280)
        Me.txtTopSpeed.MaxLength = 5
        Me.txtTopSpeed.Name = "txtTopSpeed"
        Me.txtTopSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTopSpeed.Size = New System.Drawing.Size(65, 25)
        Me.txtTopSpeed.TabIndex = 11
        Me.txtTopSpeed.Text = "0"
        Me.txtTopSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtStepTravel
        '
        Me.txtStepTravel.AcceptsReturn = True
        Me.txtStepTravel.AutoSize = False
        Me.txtStepTravel.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.txtStepTravel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStepTravel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStepTravel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStepTravel.Location = New System.Drawing.Point(396, 240)
        Me.txtStepTravel.MaxLength = 5
        Me.txtStepTravel.Name = "txtStepTravel"
        Me.txtStepTravel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStepTravel.Size = New System.Drawing.Size(65, 25)
        Me.txtStepTravel.TabIndex = 10
        Me.txtStepTravel.Text = "0"
        Me.txtStepTravel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Frame4.Controls.AddRange(New System.Windows.Forms.Control() {Me._OptDirection_1, Me._OptDirection_0})
        Me.Frame4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(16, 304)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(113, 97)
        Me.Frame4.TabIndex = 36
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Direction"
        '
        '_OptDirection_1
        '
        Me._OptDirection_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me._OptDirection_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptDirection_1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptDirection_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptDirection.SetIndex(Me._OptDirection_1, CType(1, Short))
        Me._OptDirection_1.Location = New System.Drawing.Point(24, 63)
        Me._OptDirection_1.Name = "_OptDirection_1"
        Me._OptDirection_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptDirection_1.Size = New System.Drawing.Size(74, 18)
        Me._OptDirection_1.TabIndex = 7
        Me._OptDirection_1.TabStop = True
        Me._OptDirection_1.Text = "CC&W"
        '
        '_OptDirection_0
        '
        Me._OptDirection_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me._OptDirection_0.Checked = True
        Me._OptDirection_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptDirection_0.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptDirection_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptDirection.SetIndex(Me._OptDirection_0, CType(0, Short))
        Me._OptDirection_0.Location = New System.Drawing.Point(24, 31)
        Me._OptDirection_0.Name = "_OptDirection_0"
        Me._OptDirection_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptDirection_0.Size = New System.Drawing.Size(65, 20)
        Me._OptDirection_0.TabIndex = 6
        Me._OptDirection_0.TabStop = True
        Me._OptDirection_0.Text = "&CW"
        '
        'cmbMotor
        '
        Me.cmbMotor.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.cmbMotor.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbMotor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMotor.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMotor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbMotor.Location = New System.Drawing.Point(88, 248)
        Me.cmbMotor.Name = "cmbMotor"
        Me.cmbMotor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbMotor.Size = New System.Drawing.Size(161, 27)
        Me.cmbMotor.TabIndex = 5
        '
        'Timer_Renamed
        '
        Me.Timer_Renamed.Interval = 1
        '
        'cmdQuit
        '
        Me.cmdQuit.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdQuit.CausesValidation = False
        Me.cmdQuit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdQuit.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdQuit.Location = New System.Drawing.Point(648, 86)
        Me.cmdQuit.Name = "cmdQuit"
        Me.cmdQuit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdQuit.Size = New System.Drawing.Size(113, 41)
        Me.cmdQuit.TabIndex = 3
        Me.cmdQuit.Text = "&Quit"
        '
        'cmdXRayOnOff
        '
        Me.cmdXRayOnOff.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdXRayOnOff.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXRayOnOff.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdXRayOnOff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXRayOnOff.Location = New System.Drawing.Point(632, 24)
        Me.cmdXRayOnOff.Name = "cmdXRayOnOff"
        Me.cmdXRayOnOff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXRayOnOff.Size = New System.Drawing.Size(145, 41)
        Me.cmdXRayOnOff.TabIndex = 2
        Me.cmdXRayOnOff.Text = "Turn &X-Ray On"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Frame3.Controls.AddRange(New System.Windows.Forms.Control() {Me._lblXRayStatus_0, Me._lblXRayStatus_1})
        Me.Frame3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(16, 128)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(297, 65)
        Me.Frame3.TabIndex = 28
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Manual X-Ray Switch Status"
        '
        '_lblXRayStatus_0
        '
        Me._lblXRayStatus_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me._lblXRayStatus_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblXRayStatus_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblXRayStatus_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXRayStatus.SetIndex(Me._lblXRayStatus_0, CType(0, Short))
        Me._lblXRayStatus_0.Location = New System.Drawing.Point(56, 32)
        Me._lblXRayStatus_0.Name = "_lblXRayStatus_0"
        Me._lblXRayStatus_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblXRayStatus_0.Size = New System.Drawing.Size(49, 17)
        Me._lblXRayStatus_0.TabIndex = 34
        Me._lblXRayStatus_0.Text = "On"
        '
        '_lblXRayStatus_1
        '
        Me._lblXRayStatus_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me._lblXRayStatus_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblXRayStatus_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblXRayStatus_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXRayStatus.SetIndex(Me._lblXRayStatus_1, CType(1, Short))
        Me._lblXRayStatus_1.Location = New System.Drawing.Point(168, 32)
        Me._lblXRayStatus_1.Name = "_lblXRayStatus_1"
        Me._lblXRayStatus_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblXRayStatus_1.Size = New System.Drawing.Size(49, 17)
        Me._lblXRayStatus_1.TabIndex = 33
        Me._lblXRayStatus_1.Text = "Off"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Frame2.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmbUA, Me.cmbKVp, Me.Label4, Me.Label3})
        Me.Frame2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(336, 16)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(265, 97)
        Me.Frame2.TabIndex = 23
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Power Selection"
        '
        'cmbUA
        '
        Me.cmbUA.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.cmbUA.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbUA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUA.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbUA.Location = New System.Drawing.Point(179, 40)
        Me.cmbUA.Name = "cmbUA"
        Me.cmbUA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbUA.Size = New System.Drawing.Size(71, 26)
        Me.cmbUA.TabIndex = 1
        '
        'cmbKVp
        '
        Me.cmbKVp.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.cmbKVp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbKVp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKVp.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbKVp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbKVp.Location = New System.Drawing.Point(56, 40)
        Me.cmbKVp.Name = "cmbKVp"
        Me.cmbKVp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbKVp.Size = New System.Drawing.Size(71, 26)
        Me.cmbKVp.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(142, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(31, 25)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "?A:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(12, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(40, 25)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "&kVp:"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Frame1.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblUAStatus, Me.lblKVpStatus, Me.Label2, Me.Label1})
        Me.Frame1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(336, 128)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(265, 65)
        Me.Frame1.TabIndex = 20
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Power Status"
        '
        'lblUAStatus
        '
        Me.lblUAStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblUAStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUAStatus.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUAStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUAStatus.Location = New System.Drawing.Point(142, 30)
        Me.lblUAStatus.Name = "lblUAStatus"
        Me.lblUAStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUAStatus.Size = New System.Drawing.Size(58, 25)
        Me.lblUAStatus.TabIndex = 27
        Me.lblUAStatus.Text = "0"
        Me.lblUAStatus.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblKVpStatus
        '
        Me.lblKVpStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblKVpStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKVpStatus.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKVpStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKVpStatus.Location = New System.Drawing.Point(14, 30)
        Me.lblKVpStatus.Name = "lblKVpStatus"
        Me.lblKVpStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKVpStatus.Size = New System.Drawing.Size(58, 25)
        Me.lblKVpStatus.TabIndex = 26
        Me.lblKVpStatus.Text = "0"
        Me.lblKVpStatus.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(208, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(38, 19)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "礎"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(80, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(38, 19)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "kVp"
        '
        'fraMode
        '
        Me.fraMode.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.fraMode.Controls.AddRange(New System.Windows.Forms.Control() {Me._lblMode_0, Me._lblMode_1})
        Me.fraMode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraMode.Location = New System.Drawing.Point(176, 16)
        Me.fraMode.Name = "fraMode"
        Me.fraMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraMode.Size = New System.Drawing.Size(145, 97)
        Me.fraMode.TabIndex = 19
        Me.fraMode.TabStop = False
        Me.fraMode.Text = "Mode"
        '
        '_lblMode_0
        '
        Me._lblMode_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me._lblMode_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMode_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblMode_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMode.SetIndex(Me._lblMode_0, CType(0, Short))
        Me._lblMode_0.Location = New System.Drawing.Point(24, 32)
        Me._lblMode_0.Name = "_lblMode_0"
        Me._lblMode_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMode_0.Size = New System.Drawing.Size(89, 17)
        Me._lblMode_0.TabIndex = 32
        Me._lblMode_0.Text = "Manual"
        '
        '_lblMode_1
        '
        Me._lblMode_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me._lblMode_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMode_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblMode_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMode.SetIndex(Me._lblMode_1, CType(1, Short))
        Me._lblMode_1.Location = New System.Drawing.Point(24, 64)
        Me._lblMode_1.Name = "_lblMode_1"
        Me._lblMode_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMode_1.Size = New System.Drawing.Size(89, 17)
        Me._lblMode_1.TabIndex = 31
        Me._lblMode_1.Text = "Automatic"
        '
        'fraSafetyDoor
        '
        Me.fraSafetyDoor.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.fraSafetyDoor.Controls.AddRange(New System.Windows.Forms.Control() {Me._lblSafetyDoor_1, Me._lblSafetyDoor_0})
        Me.fraSafetyDoor.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraSafetyDoor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSafetyDoor.Location = New System.Drawing.Point(16, 16)
        Me.fraSafetyDoor.Name = "fraSafetyDoor"
        Me.fraSafetyDoor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSafetyDoor.Size = New System.Drawing.Size(137, 97)
        Me.fraSafetyDoor.TabIndex = 18
        Me.fraSafetyDoor.TabStop = False
        Me.fraSafetyDoor.Text = "Safety Door"
        '
        '_lblSafetyDoor_1
        '
        Me._lblSafetyDoor_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me._lblSafetyDoor_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblSafetyDoor_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblSafetyDoor_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSafetyDoor.SetIndex(Me._lblSafetyDoor_1, CType(1, Short))
        Me._lblSafetyDoor_1.Location = New System.Drawing.Point(24, 64)
        Me._lblSafetyDoor_1.Name = "_lblSafetyDoor_1"
        Me._lblSafetyDoor_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblSafetyDoor_1.Size = New System.Drawing.Size(89, 17)
        Me._lblSafetyDoor_1.TabIndex = 30
        Me._lblSafetyDoor_1.Text = "Closed"
        '
        '_lblSafetyDoor_0
        '
        Me._lblSafetyDoor_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me._lblSafetyDoor_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblSafetyDoor_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblSafetyDoor_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSafetyDoor.SetIndex(Me._lblSafetyDoor_0, CType(0, Short))
        Me._lblSafetyDoor_0.Location = New System.Drawing.Point(24, 32)
        Me._lblSafetyDoor_0.Name = "_lblSafetyDoor_0"
        Me._lblSafetyDoor_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblSafetyDoor_0.Size = New System.Drawing.Size(89, 17)
        Me._lblSafetyDoor_0.TabIndex = 29
        Me._lblSafetyDoor_0.Text = "Opened"
        '
        'XRayMotor
        '
        Me.XRayMotor.Enabled = True
        Me.XRayMotor.Location = New System.Drawing.Point(40, 720)
        Me.XRayMotor.Name = "XRayMotor"
        Me.XRayMotor.OcxState = CType(resources.GetObject("XRayMotor.OcxState"), System.Windows.Forms.AxHost.State)
        Me.XRayMotor.Size = New System.Drawing.Size(65, 41)
        Me.XRayMotor.TabIndex = 74
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(736, 620)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(41, 25)
        Me.Label14.TabIndex = 68
        Me.Label14.Text = "ms"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(532, 619)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(121, 25)
        Me.Label13.TabIndex = 65
        Me.Label13.Text = "&Exposure Time:"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(280, 619)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(81, 25)
        Me.Label12.TabIndex = 63
        Me.Label12.Text = "&Bin Mode:"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(24, 620)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(73, 25)
        Me.Label10.TabIndex = 61
        Me.Label10.Text = "&Camera:"
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Line2.Location = New System.Drawing.Point(24, 592)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(744, 1)
        Me.Line2.TabIndex = 76
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(277, 364)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(108, 25)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "&Acceleration:"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(277, 324)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(108, 25)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "&Initial Speed:"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(277, 284)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(108, 25)
        Me.Label7.TabIndex = 38
        Me.Label7.Text = "&Top Speed:"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(277, 244)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(108, 25)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Steps to &Travel:"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(24, 253)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(57, 25)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "&Motor:"
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Line1.Location = New System.Drawing.Point(24, 216)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(744, 1)
        Me.Line1.TabIndex = 77
        '
        'TimerKeepAlive
        '
        Me.TimerKeepAlive.Interval = 30000
        '
        'XRayController
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(793, 753)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdShutdownShutter, Me.cmdStopStress, Me.cmdStressTest, Me.cmdShutdownMotor, Me.cmdFluoro, Me.cmdStopShutter, Me.cmdStartShutter, Me.txtExposureTime, Me.cmbBinMode, Me.cmbCamera, Me.cmdBackAndForth, Me.Frame9, Me.Frame8, Me.Frame7, Me.cmdStopMotor, Me.Frame6, Me.chkLimitRight, Me.chkLimitLeft, Me.cmdShowMotorControls, Me.Frame5, Me.cmdStartMotor, Me.txtAcceleration, Me.txtInitialSpeed, Me.txtTopSpeed, Me.txtStepTravel, Me.Frame4, Me.cmbMotor, Me.cmdQuit, Me.cmdXRayOnOff, Me.Frame3, Me.Frame2, Me.Frame1, Me.fraMode, Me.fraSafetyDoor, Me.XRayMotor, Me.Label14, Me.Label13, Me.Label12, Me.Label10, Me.Line2, Me.Label9, Me.Label8, Me.Label7, Me.Label6, Me.Label5, Me.Line1})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "XRayController"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "eXplore X-Ray and Motor Controller"
        Me.Frame9.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.fraMode.ResumeLayout(False)
        Me.fraSafetyDoor.ResumeLayout(False)
        CType(Me.XRayMotor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OptDirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OptLinearDirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSafetyDoor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblXRayStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optStep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
