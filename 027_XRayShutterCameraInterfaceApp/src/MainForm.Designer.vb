<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class MainForm
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing AndAlso Not components Is Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(Disposing)
	End Sub

	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdQuit = New System.Windows.Forms.Button()
		Me.cmdStart = New System.Windows.Forms.Button()
		Me.cmdStop = New System.Windows.Forms.Button()
		Me.frmStatus = New System.Windows.Forms.GroupBox()
		Me.lblBusy = New System.Windows.Forms.Label()
		Me.lblValidFrame = New System.Windows.Forms.Label()
		Me.cmdCheckStatus = New System.Windows.Forms.Button()
		Me.cmdReset = New System.Windows.Forms.Button()
		Me.frmParameters = New System.Windows.Forms.GroupBox()
		Me.txtDivider = New System.Windows.Forms.TextBox()
		Me.txtNumExposures = New System.Windows.Forms.TextBox()
		Me.txtXRayOnTime = New System.Windows.Forms.TextBox()
		Me.txtXRayDecayTime = New System.Windows.Forms.TextBox()
		Me.txtBinMode = New System.Windows.Forms.TextBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.optCameraAndTube = New System.Windows.Forms.RadioButton()
		Me.optCameraOnly = New System.Windows.Forms.RadioButton()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.optExternal = New System.Windows.Forms.RadioButton()
		Me.optInternal = New System.Windows.Forms.RadioButton()
		Me.optGatingInternal = New System.Windows.Forms.RadioButton()
		Me.Timer1 = New System.Windows.Forms.Timer(components)
		Me.frmStatus.SuspendLayout()
		Me.frmParameters.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdQuit
		'
		Me.cmdQuit.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
		Me.cmdQuit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdQuit.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdQuit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdQuit.Location = New System.Drawing.Point(387, 216)
		Me.cmdQuit.Name = "cmdQuit"
		Me.cmdQuit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdQuit.Size = New System.Drawing.Size(81, 33)
		Me.cmdQuit.TabIndex = 2
		Me.cmdQuit.Text = "&Quit"
		'
		'cmdStart
		'
		Me.cmdStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
		Me.cmdStart.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdStart.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdStart.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdStart.Location = New System.Drawing.Point(339, 168)
		Me.cmdStart.Name = "cmdStart"
		Me.cmdStart.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdStart.Size = New System.Drawing.Size(81, 33)
		Me.cmdStart.TabIndex = 0
		Me.cmdStart.Text = "&Start"
		'
		'cmdStop
		'
		Me.cmdStop.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
		Me.cmdStop.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdStop.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdStop.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdStop.Location = New System.Drawing.Point(435, 168)
		Me.cmdStop.Name = "cmdStop"
		Me.cmdStop.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdStop.Size = New System.Drawing.Size(81, 33)
		Me.cmdStop.TabIndex = 1
		Me.cmdStop.Text = "S&top"
		'
		'frmStatus
		'
		Me.frmStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.frmStatus.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblBusy, Me.lblValidFrame, Me.cmdCheckStatus, Me.cmdReset})
		Me.frmStatus.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.frmStatus.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmStatus.Location = New System.Drawing.Point(328, 8)
		Me.frmStatus.Name = "frmStatus"
		Me.frmStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmStatus.Size = New System.Drawing.Size(200, 128)
		Me.frmStatus.TabIndex = 23
		Me.frmStatus.TabStop = False
		Me.frmStatus.Text = "Status"
		'
		'lblBusy
		'
		Me.lblBusy.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.lblBusy.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblBusy.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblBusy.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblBusy.Location = New System.Drawing.Point(16, 57)
		Me.lblBusy.Name = "lblBusy"
		Me.lblBusy.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblBusy.Size = New System.Drawing.Size(161, 17)
		Me.lblBusy.TabIndex = 24
		Me.lblBusy.Text = "Busy"
		'
		'lblValidFrame
		'
		Me.lblValidFrame.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.lblValidFrame.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblValidFrame.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblValidFrame.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblValidFrame.Location = New System.Drawing.Point(16, 31)
		Me.lblValidFrame.Name = "lblValidFrame"
		Me.lblValidFrame.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblValidFrame.Size = New System.Drawing.Size(161, 17)
		Me.lblValidFrame.TabIndex = 25
		Me.lblValidFrame.Text = "Valid Frame"
		'
		'cmdCheckStatus
		'
		Me.cmdCheckStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
		Me.cmdCheckStatus.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCheckStatus.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCheckStatus.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCheckStatus.Location = New System.Drawing.Point(14, 87)
		Me.cmdCheckStatus.Name = "cmdCheckStatus"
		Me.cmdCheckStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCheckStatus.Size = New System.Drawing.Size(82, 33)
		Me.cmdCheckStatus.TabIndex = 13
		Me.cmdCheckStatus.Text = "&Check"
		'
		'cmdReset
		'
		Me.cmdReset.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
		Me.cmdReset.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdReset.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdReset.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdReset.Location = New System.Drawing.Point(104, 87)
		Me.cmdReset.Name = "cmdReset"
		Me.cmdReset.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdReset.Size = New System.Drawing.Size(82, 33)
		Me.cmdReset.TabIndex = 14
		Me.cmdReset.Text = "&Reset"
		'
		'frmParameters
		'
		Me.frmParameters.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.frmParameters.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtDivider, Me.txtNumExposures, Me.txtXRayOnTime, Me.txtXRayDecayTime, Me.txtBinMode, Me.Label5, Me.Label1, Me.Label2, Me.Label3, Me.Label4, Me.Frame2, Me.Frame1})
		Me.frmParameters.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.frmParameters.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmParameters.Location = New System.Drawing.Point(8, 8)
		Me.frmParameters.Name = "frmParameters"
		Me.frmParameters.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmParameters.Size = New System.Drawing.Size(305, 256)
		Me.frmParameters.TabIndex = 15
		Me.frmParameters.TabStop = False
		Me.frmParameters.Text = "Parameters"
		'
		'txtDivider
		'
		Me.txtDivider.AcceptsReturn = True
		Me.txtDivider.AutoSize = False
		Me.txtDivider.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.txtDivider.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDivider.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDivider.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDivider.Location = New System.Drawing.Point(220, 126)
		Me.txtDivider.MaxLength = 0
		Me.txtDivider.Name = "txtDivider"
		Me.txtDivider.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDivider.Size = New System.Drawing.Size(69, 22)
		Me.txtDivider.TabIndex = 7
		Me.txtDivider.Text = "1"
		Me.txtDivider.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtNumExposures
		'
		Me.txtNumExposures.AcceptsReturn = True
		Me.txtNumExposures.AutoSize = False
		Me.txtNumExposures.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.txtNumExposures.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtNumExposures.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtNumExposures.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtNumExposures.Location = New System.Drawing.Point(220, 30)
		Me.txtNumExposures.MaxLength = 0
		Me.txtNumExposures.Name = "txtNumExposures"
		Me.txtNumExposures.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtNumExposures.Size = New System.Drawing.Size(69, 22)
		Me.txtNumExposures.TabIndex = 3
		Me.txtNumExposures.Text = "1000"
		Me.txtNumExposures.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtXRayOnTime
		'
		Me.txtXRayOnTime.AcceptsReturn = True
		Me.txtXRayOnTime.AutoSize = False
		Me.txtXRayOnTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.txtXRayOnTime.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtXRayOnTime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtXRayOnTime.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtXRayOnTime.Location = New System.Drawing.Point(220, 54)
		Me.txtXRayOnTime.MaxLength = 0
		Me.txtXRayOnTime.Name = "txtXRayOnTime"
		Me.txtXRayOnTime.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtXRayOnTime.Size = New System.Drawing.Size(69, 22)
		Me.txtXRayOnTime.TabIndex = 4
		Me.txtXRayOnTime.Text = "2500"
		Me.txtXRayOnTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtXRayDecayTime
		'
		Me.txtXRayDecayTime.AcceptsReturn = True
		Me.txtXRayDecayTime.AutoSize = False
		Me.txtXRayDecayTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.txtXRayDecayTime.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtXRayDecayTime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtXRayDecayTime.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtXRayDecayTime.Location = New System.Drawing.Point(220, 102)
		Me.txtXRayDecayTime.MaxLength = 0
		Me.txtXRayDecayTime.Name = "txtXRayDecayTime"
		Me.txtXRayDecayTime.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtXRayDecayTime.Size = New System.Drawing.Size(69, 22)
		Me.txtXRayDecayTime.TabIndex = 5
		Me.txtXRayDecayTime.Text = "900"
		Me.txtXRayDecayTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtBinMode
		'
		Me.txtBinMode.AcceptsReturn = True
		Me.txtBinMode.AutoSize = False
		Me.txtBinMode.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.txtBinMode.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtBinMode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtBinMode.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtBinMode.Location = New System.Drawing.Point(220, 78)
		Me.txtBinMode.MaxLength = 0
		Me.txtBinMode.Name = "txtBinMode"
		Me.txtBinMode.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtBinMode.Size = New System.Drawing.Size(69, 22)
		Me.txtBinMode.TabIndex = 6
		Me.txtBinMode.Text = "2"
		Me.txtBinMode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(16, 129)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(201, 17)
		Me.Label5.TabIndex = 22
		Me.Label5.Text = "Divider:"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(16, 33)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(201, 17)
		Me.Label1.TabIndex = 21
		Me.Label1.Text = "Number of Exposures:"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(16, 57)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(201, 17)
		Me.Label2.TabIndex = 20
		Me.Label2.Text = "X-Ray On Time (in 0.1 ms):"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(16, 105)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(201, 17)
		Me.Label3.TabIndex = 19
		Me.Label3.Text = "Motor Rate:"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(16, 81)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(201, 17)
		Me.Label4.TabIndex = 18
		Me.Label4.Text = "Bin Mode (1, 2, 4):"
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.Frame2.Controls.AddRange(New System.Windows.Forms.Control() {Me.optCameraAndTube, Me.optCameraOnly})
		Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(152, 154)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(144, 94)
		Me.Frame2.TabIndex = 16
		Me.Frame2.TabStop = False
		'
		'optCameraAndTube
		'
		Me.optCameraAndTube.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.optCameraAndTube.Checked = True
		Me.optCameraAndTube.Cursor = System.Windows.Forms.Cursors.Default
		Me.optCameraAndTube.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optCameraAndTube.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optCameraAndTube.Location = New System.Drawing.Point(16, 54)
		Me.optCameraAndTube.Name = "optCameraAndTube"
		Me.optCameraAndTube.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optCameraAndTube.Size = New System.Drawing.Size(113, 30)
		Me.optCameraAndTube.TabIndex = 12
		Me.optCameraAndTube.TabStop = True
		Me.optCameraAndTube.Text = "Camera && &Tube"
		'
		'optCameraOnly
		'
		Me.optCameraOnly.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.optCameraOnly.Cursor = System.Windows.Forms.Cursors.Default
		Me.optCameraOnly.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optCameraOnly.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optCameraOnly.Location = New System.Drawing.Point(16, 16)
		Me.optCameraOnly.Name = "optCameraOnly"
		Me.optCameraOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optCameraOnly.Size = New System.Drawing.Size(105, 34)
		Me.optCameraOnly.TabIndex = 11
		Me.optCameraOnly.Text = "Camera &Only"
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.Frame1.Controls.AddRange(New System.Windows.Forms.Control() {Me.optExternal, Me.optInternal, Me.optGatingInternal})
		Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(16, 154)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(128, 94)
		Me.Frame1.TabIndex = 17
		Me.Frame1.TabStop = False
		'
		'optExternal
		'
		Me.optExternal.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.optExternal.Cursor = System.Windows.Forms.Cursors.Default
		Me.optExternal.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optExternal.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optExternal.Location = New System.Drawing.Point(8, 34)
		Me.optExternal.Name = "optExternal"
		Me.optExternal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optExternal.Size = New System.Drawing.Size(112, 24)
		Me.optExternal.TabIndex = 9
		Me.optExternal.TabStop = True
		Me.optExternal.Text = "&External"
		'
		'optInternal
		'
		Me.optInternal.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.optInternal.Checked = True
		Me.optInternal.Cursor = System.Windows.Forms.Cursors.Default
		Me.optInternal.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optInternal.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optInternal.Location = New System.Drawing.Point(8, 10)
		Me.optInternal.Name = "optInternal"
		Me.optInternal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optInternal.Size = New System.Drawing.Size(112, 24)
		Me.optInternal.TabIndex = 8
		Me.optInternal.TabStop = True
		Me.optInternal.Text = "&Internal"
		'
		'optGatingInternal
		'
		Me.optGatingInternal.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
		Me.optGatingInternal.Cursor = System.Windows.Forms.Cursors.Default
		Me.optGatingInternal.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optGatingInternal.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optGatingInternal.Location = New System.Drawing.Point(8, 58)
		Me.optGatingInternal.Name = "optGatingInternal"
		Me.optGatingInternal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optGatingInternal.Size = New System.Drawing.Size(88, 29)
		Me.optGatingInternal.TabIndex = 10
		Me.optGatingInternal.TabStop = True
		Me.optGatingInternal.Text = "&Gating Internal"
		'
		'Timer1
		'
		'
		'MainForm
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(536, 269)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.frmStatus, Me.frmParameters, Me.cmdStop, Me.cmdQuit, Me.cmdStart})
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "MainForm"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "X-Ray Shutter Camera Interface App"
		Me.frmStatus.ResumeLayout(False)
		Me.frmParameters.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents cmdQuit As System.Windows.Forms.Button
	Public WithEvents cmdStart As System.Windows.Forms.Button
	Public WithEvents cmdStop As System.Windows.Forms.Button
	Public WithEvents cmdCheckStatus As System.Windows.Forms.Button
	Public WithEvents cmdReset As System.Windows.Forms.Button
	Public WithEvents lblValidFrame As System.Windows.Forms.Label
	Public WithEvents lblBusy As System.Windows.Forms.Label
	Public WithEvents frmStatus As System.Windows.Forms.GroupBox
	Public WithEvents txtDivider As System.Windows.Forms.TextBox
	Public WithEvents txtNumExposures As System.Windows.Forms.TextBox
	Public WithEvents txtXRayOnTime As System.Windows.Forms.TextBox
	Public WithEvents txtXRayDecayTime As System.Windows.Forms.TextBox
	Public WithEvents optGatingInternal As System.Windows.Forms.RadioButton
	Public WithEvents optExternal As System.Windows.Forms.RadioButton
	Public WithEvents optInternal As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents optCameraAndTube As System.Windows.Forms.RadioButton
	Public WithEvents optCameraOnly As System.Windows.Forms.RadioButton
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents frmParameters As System.Windows.Forms.GroupBox
	Public WithEvents txtBinMode As System.Windows.Forms.TextBox
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Public ToolTip1 As System.Windows.Forms.ToolTip
#End Region
End Class
