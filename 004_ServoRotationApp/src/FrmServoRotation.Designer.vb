Option Strict Off
Option Explicit On
Partial Class FrmServoRotation
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdContinue As System.Windows.Forms.Button
	Public WithEvents cmdStop As System.Windows.Forms.Button
	Public WithEvents chkIncrementalWaiting As System.Windows.Forms.CheckBox
	Public WithEvents cmdIncrementalPositionInSteps As System.Windows.Forms.Button
	Public WithEvents cmdIncrementalPositionInDegrees As System.Windows.Forms.Button
	Public WithEvents txtIncrementalPositionInSteps As System.Windows.Forms.TextBox
	Public WithEvents txtIncrementalPositionInDegrees As System.Windows.Forms.TextBox
	Public WithEvents Frame5 As System.Windows.Forms.GroupBox
	Public WithEvents cmdAccuracyTest As System.Windows.Forms.Button
	Public WithEvents cmdDisable As System.Windows.Forms.Button
	Public WithEvents cmdEnable As System.Windows.Forms.Button
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents lblHasBeenHomed As System.Windows.Forms.Label
	Public WithEvents lblCWLimitSw As System.Windows.Forms.Label
	Public WithEvents lblCCWLimitSw As System.Windows.Forms.Label
	Public WithEvents frmStatus As System.Windows.Forms.GroupBox
	Public WithEvents chkAbsoluteWaiting As System.Windows.Forms.CheckBox
	Public WithEvents txtPositionInDegrees As System.Windows.Forms.TextBox
	Public WithEvents txtPositionInSteps As System.Windows.Forms.TextBox
	Public WithEvents cmdAbsolutePositionInDegrees As System.Windows.Forms.Button
	Public WithEvents cmdAbsolutePositionInSteps As System.Windows.Forms.Button
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents cmdHomeTrue As System.Windows.Forms.Button
	Public WithEvents cmdHomeCW As System.Windows.Forms.Button
	Public WithEvents cmdHomeCCW As System.Windows.Forms.Button
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblAbsPosSteps As System.Windows.Forms.Label
	Public WithEvents lblAbsPosDegrees As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents cmdInitialize As System.Windows.Forms.Button
	Public WithEvents cmdQuit As System.Windows.Forms.Button
	Friend WithEvents ServoRotationRS9 As AxSERVOROTATIONRS9Lib.AxServoRotationRS9
    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmServoRotation))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdContinue = New System.Windows.Forms.Button
        Me.cmdStop = New System.Windows.Forms.Button
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.chkIncrementalWaiting = New System.Windows.Forms.CheckBox
        Me.cmdIncrementalPositionInSteps = New System.Windows.Forms.Button
        Me.cmdIncrementalPositionInDegrees = New System.Windows.Forms.Button
        Me.txtIncrementalPositionInSteps = New System.Windows.Forms.TextBox
        Me.txtIncrementalPositionInDegrees = New System.Windows.Forms.TextBox
        Me.cmdAccuracyTest = New System.Windows.Forms.Button
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.cmdDisable = New System.Windows.Forms.Button
        Me.cmdEnable = New System.Windows.Forms.Button
        Me.frmStatus = New System.Windows.Forms.GroupBox
        Me.lblHasBeenHomed = New System.Windows.Forms.Label
        Me.lblCWLimitSw = New System.Windows.Forms.Label
        Me.lblCCWLimitSw = New System.Windows.Forms.Label
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.chkAbsoluteWaiting = New System.Windows.Forms.CheckBox
        Me.txtPositionInDegrees = New System.Windows.Forms.TextBox
        Me.txtPositionInSteps = New System.Windows.Forms.TextBox
        Me.cmdAbsolutePositionInDegrees = New System.Windows.Forms.Button
        Me.cmdAbsolutePositionInSteps = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.cmdHomeTrue = New System.Windows.Forms.Button
        Me.cmdHomeCW = New System.Windows.Forms.Button
        Me.cmdHomeCCW = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblAbsPosSteps = New System.Windows.Forms.Label
        Me.lblAbsPosDegrees = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cmdInitialize = New System.Windows.Forms.Button
        Me.cmdQuit = New System.Windows.Forms.Button
        Me.ServoRotationRS9 = New AxSERVOROTATIONRS9Lib.AxServoRotationRS9
        Me.Frame5.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.frmStatus.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.ServoRotationRS9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdContinue
        '
        Me.cmdContinue.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdContinue.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdContinue.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdContinue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdContinue.Location = New System.Drawing.Point(312, 264)
        Me.cmdContinue.Name = "cmdContinue"
        Me.cmdContinue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdContinue.Size = New System.Drawing.Size(81, 33)
        Me.cmdContinue.TabIndex = 6
        Me.cmdContinue.Text = "&Continue"
        '
        'cmdStop
        '
        Me.cmdStop.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdStop.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStop.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStop.Location = New System.Drawing.Point(208, 264)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStop.Size = New System.Drawing.Size(81, 33)
        Me.cmdStop.TabIndex = 5
        Me.cmdStop.Text = "&Stop"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Frame5.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkIncrementalWaiting, Me.cmdIncrementalPositionInSteps, Me.cmdIncrementalPositionInDegrees, Me.txtIncrementalPositionInSteps, Me.txtIncrementalPositionInDegrees})
        Me.Frame5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(472, 104)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(272, 145)
        Me.Frame5.TabIndex = 4
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Incremental Positioning"
        '
        'chkIncrementalWaiting
        '
        Me.chkIncrementalWaiting.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkIncrementalWaiting.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIncrementalWaiting.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncrementalWaiting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIncrementalWaiting.Location = New System.Drawing.Point(16, 112)
        Me.chkIncrementalWaiting.Name = "chkIncrementalWaiting"
        Me.chkIncrementalWaiting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncrementalWaiting.Size = New System.Drawing.Size(248, 25)
        Me.chkIncrementalWaiting.TabIndex = 4
        Me.chkIncrementalWaiting.Text = "Return only &after servo has stopped"
        '
        'cmdIncrementalPositionInSteps
        '
        Me.cmdIncrementalPositionInSteps.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdIncrementalPositionInSteps.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdIncrementalPositionInSteps.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIncrementalPositionInSteps.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdIncrementalPositionInSteps.Location = New System.Drawing.Point(112, 72)
        Me.cmdIncrementalPositionInSteps.Name = "cmdIncrementalPositionInSteps"
        Me.cmdIncrementalPositionInSteps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdIncrementalPositionInSteps.Size = New System.Drawing.Size(137, 33)
        Me.cmdIncrementalPositionInSteps.TabIndex = 3
        Me.cmdIncrementalPositionInSteps.Text = "Position in Steps"
        '
        'cmdIncrementalPositionInDegrees
        '
        Me.cmdIncrementalPositionInDegrees.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdIncrementalPositionInDegrees.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdIncrementalPositionInDegrees.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIncrementalPositionInDegrees.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdIncrementalPositionInDegrees.Location = New System.Drawing.Point(112, 32)
        Me.cmdIncrementalPositionInDegrees.Name = "cmdIncrementalPositionInDegrees"
        Me.cmdIncrementalPositionInDegrees.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdIncrementalPositionInDegrees.Size = New System.Drawing.Size(137, 33)
        Me.cmdIncrementalPositionInDegrees.TabIndex = 1
        Me.cmdIncrementalPositionInDegrees.Text = "Position in Degrees"
        '
        'txtIncrementalPositionInSteps
        '
        Me.txtIncrementalPositionInSteps.AcceptsReturn = True
        Me.txtIncrementalPositionInSteps.AutoSize = False
        Me.txtIncrementalPositionInSteps.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.txtIncrementalPositionInSteps.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtIncrementalPositionInSteps.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncrementalPositionInSteps.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtIncrementalPositionInSteps.Location = New System.Drawing.Point(24, 80)
        Me.txtIncrementalPositionInSteps.MaxLength = 0
        Me.txtIncrementalPositionInSteps.Name = "txtIncrementalPositionInSteps"
        Me.txtIncrementalPositionInSteps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtIncrementalPositionInSteps.Size = New System.Drawing.Size(73, 19)
        Me.txtIncrementalPositionInSteps.TabIndex = 2
        Me.txtIncrementalPositionInSteps.Text = "0"
        Me.txtIncrementalPositionInSteps.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtIncrementalPositionInDegrees
        '
        Me.txtIncrementalPositionInDegrees.AcceptsReturn = True
        Me.txtIncrementalPositionInDegrees.AutoSize = False
        Me.txtIncrementalPositionInDegrees.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.txtIncrementalPositionInDegrees.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtIncrementalPositionInDegrees.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncrementalPositionInDegrees.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtIncrementalPositionInDegrees.Location = New System.Drawing.Point(24, 40)
        Me.txtIncrementalPositionInDegrees.MaxLength = 0
        Me.txtIncrementalPositionInDegrees.Name = "txtIncrementalPositionInDegrees"
        Me.txtIncrementalPositionInDegrees.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtIncrementalPositionInDegrees.Size = New System.Drawing.Size(73, 19)
        Me.txtIncrementalPositionInDegrees.TabIndex = 0
        Me.txtIncrementalPositionInDegrees.Text = "0.000"
        Me.txtIncrementalPositionInDegrees.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdAccuracyTest
        '
        Me.cmdAccuracyTest.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdAccuracyTest.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAccuracyTest.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAccuracyTest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAccuracyTest.Location = New System.Drawing.Point(416, 264)
        Me.cmdAccuracyTest.Name = "cmdAccuracyTest"
        Me.cmdAccuracyTest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAccuracyTest.Size = New System.Drawing.Size(113, 33)
        Me.cmdAccuracyTest.TabIndex = 7
        Me.cmdAccuracyTest.Text = "Accuracy Test"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Frame4.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdDisable, Me.cmdEnable})
        Me.Frame4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(536, 16)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(209, 73)
        Me.Frame4.TabIndex = 2
        Me.Frame4.TabStop = False
        '
        'cmdDisable
        '
        Me.cmdDisable.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdDisable.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDisable.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDisable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDisable.Location = New System.Drawing.Point(112, 24)
        Me.cmdDisable.Name = "cmdDisable"
        Me.cmdDisable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDisable.Size = New System.Drawing.Size(81, 33)
        Me.cmdDisable.TabIndex = 22
        Me.cmdDisable.Text = "Disable"
        '
        'cmdEnable
        '
        Me.cmdEnable.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdEnable.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEnable.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEnable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEnable.Location = New System.Drawing.Point(16, 24)
        Me.cmdEnable.Name = "cmdEnable"
        Me.cmdEnable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEnable.Size = New System.Drawing.Size(81, 33)
        Me.cmdEnable.TabIndex = 21
        Me.cmdEnable.Text = "Enable"
        '
        'frmStatus
        '
        Me.frmStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.frmStatus.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblHasBeenHomed, Me.lblCWLimitSw, Me.lblCCWLimitSw})
        Me.frmStatus.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmStatus.Location = New System.Drawing.Point(16, 176)
        Me.frmStatus.Name = "frmStatus"
        Me.frmStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmStatus.Size = New System.Drawing.Size(169, 112)
        Me.frmStatus.TabIndex = 16
        Me.frmStatus.TabStop = False
        Me.frmStatus.Text = "Status"
        '
        'lblHasBeenHomed
        '
        Me.lblHasBeenHomed.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblHasBeenHomed.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHasBeenHomed.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHasBeenHomed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHasBeenHomed.Location = New System.Drawing.Point(16, 88)
        Me.lblHasBeenHomed.Name = "lblHasBeenHomed"
        Me.lblHasBeenHomed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHasBeenHomed.Size = New System.Drawing.Size(137, 16)
        Me.lblHasBeenHomed.TabIndex = 19
        Me.lblHasBeenHomed.Text = "Has Been Homed"
        '
        'lblCWLimitSw
        '
        Me.lblCWLimitSw.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblCWLimitSw.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCWLimitSw.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCWLimitSw.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCWLimitSw.Location = New System.Drawing.Point(16, 56)
        Me.lblCWLimitSw.Name = "lblCWLimitSw"
        Me.lblCWLimitSw.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCWLimitSw.Size = New System.Drawing.Size(137, 25)
        Me.lblCWLimitSw.TabIndex = 18
        Me.lblCWLimitSw.Text = "CW Limit Switch"
        '
        'lblCCWLimitSw
        '
        Me.lblCCWLimitSw.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblCCWLimitSw.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCCWLimitSw.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCCWLimitSw.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCCWLimitSw.Location = New System.Drawing.Point(16, 24)
        Me.lblCCWLimitSw.Name = "lblCCWLimitSw"
        Me.lblCCWLimitSw.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCCWLimitSw.Size = New System.Drawing.Size(137, 25)
        Me.lblCCWLimitSw.TabIndex = 17
        Me.lblCCWLimitSw.Text = "CCW Limit Switch"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Frame3.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkAbsoluteWaiting, Me.txtPositionInDegrees, Me.txtPositionInSteps, Me.cmdAbsolutePositionInDegrees, Me.cmdAbsolutePositionInSteps})
        Me.Frame3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(192, 104)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(272, 145)
        Me.Frame3.TabIndex = 3
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Absolute Positioning"
        '
        'chkAbsoluteWaiting
        '
        Me.chkAbsoluteWaiting.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkAbsoluteWaiting.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAbsoluteWaiting.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAbsoluteWaiting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAbsoluteWaiting.Location = New System.Drawing.Point(16, 112)
        Me.chkAbsoluteWaiting.Name = "chkAbsoluteWaiting"
        Me.chkAbsoluteWaiting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAbsoluteWaiting.Size = New System.Drawing.Size(248, 25)
        Me.chkAbsoluteWaiting.TabIndex = 4
        Me.chkAbsoluteWaiting.Text = "&Return only after servo has stopped"
        '
        'txtPositionInDegrees
        '
        Me.txtPositionInDegrees.AcceptsReturn = True
        Me.txtPositionInDegrees.AutoSize = False
        Me.txtPositionInDegrees.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.txtPositionInDegrees.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPositionInDegrees.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPositionInDegrees.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPositionInDegrees.Location = New System.Drawing.Point(24, 40)
        Me.txtPositionInDegrees.MaxLength = 0
        Me.txtPositionInDegrees.Name = "txtPositionInDegrees"
        Me.txtPositionInDegrees.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPositionInDegrees.Size = New System.Drawing.Size(73, 19)
        Me.txtPositionInDegrees.TabIndex = 0
        Me.txtPositionInDegrees.Text = "0.000"
        Me.txtPositionInDegrees.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPositionInSteps
        '
        Me.txtPositionInSteps.AcceptsReturn = True
        Me.txtPositionInSteps.AutoSize = False
        Me.txtPositionInSteps.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.txtPositionInSteps.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPositionInSteps.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPositionInSteps.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPositionInSteps.Location = New System.Drawing.Point(24, 80)
        Me.txtPositionInSteps.MaxLength = 0
        Me.txtPositionInSteps.Name = "txtPositionInSteps"
        Me.txtPositionInSteps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPositionInSteps.Size = New System.Drawing.Size(73, 19)
        Me.txtPositionInSteps.TabIndex = 2
        Me.txtPositionInSteps.Text = "0"
        Me.txtPositionInSteps.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdAbsolutePositionInDegrees
        '
        Me.cmdAbsolutePositionInDegrees.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdAbsolutePositionInDegrees.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAbsolutePositionInDegrees.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAbsolutePositionInDegrees.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAbsolutePositionInDegrees.Location = New System.Drawing.Point(112, 32)
        Me.cmdAbsolutePositionInDegrees.Name = "cmdAbsolutePositionInDegrees"
        Me.cmdAbsolutePositionInDegrees.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAbsolutePositionInDegrees.Size = New System.Drawing.Size(137, 33)
        Me.cmdAbsolutePositionInDegrees.TabIndex = 1
        Me.cmdAbsolutePositionInDegrees.Text = "Position in Degrees"
        '
        'cmdAbsolutePositionInSteps
        '
        Me.cmdAbsolutePositionInSteps.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdAbsolutePositionInSteps.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAbsolutePositionInSteps.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAbsolutePositionInSteps.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAbsolutePositionInSteps.Location = New System.Drawing.Point(112, 72)
        Me.cmdAbsolutePositionInSteps.Name = "cmdAbsolutePositionInSteps"
        Me.cmdAbsolutePositionInSteps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAbsolutePositionInSteps.Size = New System.Drawing.Size(137, 33)
        Me.cmdAbsolutePositionInSteps.TabIndex = 3
        Me.cmdAbsolutePositionInSteps.Text = "Position in Steps"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Frame2.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdHomeTrue, Me.cmdHomeCW, Me.cmdHomeCCW})
        Me.Frame2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(200, 8)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(305, 81)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Homing"
        '
        'cmdHomeTrue
        '
        Me.cmdHomeTrue.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdHomeTrue.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHomeTrue.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHomeTrue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHomeTrue.Location = New System.Drawing.Point(112, 32)
        Me.cmdHomeTrue.Name = "cmdHomeTrue"
        Me.cmdHomeTrue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHomeTrue.Size = New System.Drawing.Size(81, 33)
        Me.cmdHomeTrue.TabIndex = 2
        Me.cmdHomeTrue.Text = "Home Mid"
        '
        'cmdHomeCW
        '
        Me.cmdHomeCW.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdHomeCW.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHomeCW.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHomeCW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHomeCW.Location = New System.Drawing.Point(208, 32)
        Me.cmdHomeCW.Name = "cmdHomeCW"
        Me.cmdHomeCW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHomeCW.Size = New System.Drawing.Size(81, 33)
        Me.cmdHomeCW.TabIndex = 3
        Me.cmdHomeCW.Text = "Home CW"
        '
        'cmdHomeCCW
        '
        Me.cmdHomeCCW.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdHomeCCW.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHomeCCW.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHomeCCW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHomeCCW.Location = New System.Drawing.Point(16, 32)
        Me.cmdHomeCCW.Name = "cmdHomeCCW"
        Me.cmdHomeCCW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHomeCCW.Size = New System.Drawing.Size(81, 33)
        Me.cmdHomeCCW.TabIndex = 1
        Me.cmdHomeCCW.Text = "Home CCW"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Frame1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label2, Me.Label1, Me.lblAbsPosSteps, Me.lblAbsPosDegrees})
        Me.Frame1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(16, 64)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(169, 96)
        Me.Frame1.TabIndex = 9
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Absolute Position"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(104, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(57, 17)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Steps"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(104, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(57, 17)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Degrees"
        '
        'lblAbsPosSteps
        '
        Me.lblAbsPosSteps.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblAbsPosSteps.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAbsPosSteps.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbsPosSteps.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAbsPosSteps.Location = New System.Drawing.Point(16, 64)
        Me.lblAbsPosSteps.Name = "lblAbsPosSteps"
        Me.lblAbsPosSteps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAbsPosSteps.Size = New System.Drawing.Size(73, 17)
        Me.lblAbsPosSteps.TabIndex = 11
        Me.lblAbsPosSteps.Text = "____"
        Me.lblAbsPosSteps.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAbsPosDegrees
        '
        Me.lblAbsPosDegrees.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblAbsPosDegrees.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAbsPosDegrees.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbsPosDegrees.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAbsPosDegrees.Location = New System.Drawing.Point(16, 32)
        Me.lblAbsPosDegrees.Name = "lblAbsPosDegrees"
        Me.lblAbsPosDegrees.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAbsPosDegrees.Size = New System.Drawing.Size(73, 17)
        Me.lblAbsPosDegrees.TabIndex = 10
        Me.lblAbsPosDegrees.Text = "____"
        Me.lblAbsPosDegrees.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'cmdInitialize
        '
        Me.cmdInitialize.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdInitialize.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdInitialize.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInitialize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdInitialize.Location = New System.Drawing.Point(56, 16)
        Me.cmdInitialize.Name = "cmdInitialize"
        Me.cmdInitialize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdInitialize.Size = New System.Drawing.Size(81, 33)
        Me.cmdInitialize.TabIndex = 0
        Me.cmdInitialize.Text = "Initialize"
        '
        'cmdQuit
        '
        Me.cmdQuit.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdQuit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdQuit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdQuit.Location = New System.Drawing.Point(656, 264)
        Me.cmdQuit.Name = "cmdQuit"
        Me.cmdQuit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdQuit.Size = New System.Drawing.Size(73, 33)
        Me.cmdQuit.TabIndex = 8
        Me.cmdQuit.Text = "&Quit"
        '
        'ServoRotationRS9
        '
        Me.ServoRotationRS9.Enabled = True
        Me.ServoRotationRS9.Location = New System.Drawing.Point(576, 264)
        Me.ServoRotationRS9.Name = "ServoRotationRS9"
        Me.ServoRotationRS9.OcxState = CType(resources.GetObject("ServoRotationRS9.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ServoRotationRS9.Size = New System.Drawing.Size(32, 32)
        Me.ServoRotationRS9.TabIndex = 33
        '
        'FrmServoRotation
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(753, 306)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ServoRotationRS9, Me.cmdContinue, Me.cmdStop, Me.Frame5, Me.cmdAccuracyTest, Me.Frame4, Me.frmStatus, Me.Frame3, Me.Frame2, Me.Frame1, Me.cmdInitialize, Me.cmdQuit})
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmServoRotation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Servo Rotation - RS-9"
        Me.Frame5.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.frmStatus.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        CType(Me.ServoRotationRS9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
