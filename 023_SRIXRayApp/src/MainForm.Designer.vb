Partial Class MainForm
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
	Public WithEvents cmdXRayOff As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdXRayOn As System.Windows.Forms.Button
	Public WithEvents Label19 As System.Windows.Forms.Label
	Public WithEvents lblInterlock As System.Windows.Forms.Label
	Public WithEvents Label17 As System.Windows.Forms.Label
	Public WithEvents lblInputLine As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents lblUAStatus As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents lblKVStatus As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents lblOverCurrent As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents lblOverVoltage As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents lblARC As System.Windows.Forms.Label
	Public WithEvents lblXRayOn As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblReady As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents fraStatus As System.Windows.Forms.GroupBox
	Public WithEvents cmdSet_KV_UA As System.Windows.Forms.Button
	Public WithEvents txtUA As System.Windows.Forms.TextBox
	Public WithEvents txtKV As System.Windows.Forms.TextBox
	Public WithEvents lblUA As System.Windows.Forms.Label
	Public WithEvents lblKV As System.Windows.Forms.Label
	Public WithEvents fraPower As System.Windows.Forms.GroupBox
	Public WithEvents SRI_Xray_Control As AxDradaDor.AxSRI_Xray_Control
	Public WithEvents Timer As System.Windows.Forms.Timer
	Friend WithEvents Panel7 As System.Windows.Forms.Panel
	Public WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.fraPower = New System.Windows.Forms.GroupBox
        Me.lblKV = New System.Windows.Forms.Label
        Me.txtKV = New System.Windows.Forms.TextBox
        Me.lblUA = New System.Windows.Forms.Label
        Me.txtUA = New System.Windows.Forms.TextBox
        Me.cmdSet_KV_UA = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.fraStatus = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblReady = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblXRayOn = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblARC = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblOverVoltage = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblOverCurrent = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblKVStatus = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblUAStatus = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblInputLine = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.lblInterlock = New System.Windows.Forms.Label
        Me.cmdXRayOn = New System.Windows.Forms.Button
        Me.cmdXRayOff = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.SRI_Xray_Control = New AxDradaDor.AxSRI_Xray_Control
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.Panel7.SuspendLayout()
        Me.fraPower.SuspendLayout()
        Me.fraStatus.SuspendLayout()
        CType(Me.SRI_Xray_Control, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Panel7.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label2, Me.Label15, Me.fraPower, Me.Label16, Me.fraStatus})
        Me.Panel7.Location = New System.Drawing.Point(8, 8)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(280, 384)
        Me.Panel7.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(264, 25)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "SRI X-Ray Generator"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(8, 32)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(264, 1)
        Me.Label15.TabIndex = 1
        '
        'fraPower
        '
        Me.fraPower.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.fraPower.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblKV, Me.txtKV, Me.lblUA, Me.txtUA, Me.cmdSet_KV_UA})
        Me.fraPower.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPower.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPower.Location = New System.Drawing.Point(8, 40)
        Me.fraPower.Name = "fraPower"
        Me.fraPower.Size = New System.Drawing.Size(264, 112)
        Me.fraPower.TabIndex = 2
        Me.fraPower.TabStop = False
        Me.fraPower.Text = "Power"
        '
        'lblKV
        '
        Me.lblKV.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblKV.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKV.Location = New System.Drawing.Point(8, 24)
        Me.lblKV.Name = "lblKV"
        Me.lblKV.Size = New System.Drawing.Size(140, 20)
        Me.lblKV.TabIndex = 0
        Me.lblKV.Text = "kV:"
        '
        'txtKV
        '
        Me.txtKV.AcceptsReturn = True
        Me.txtKV.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.txtKV.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKV.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtKV.Location = New System.Drawing.Point(152, 22)
        Me.txtKV.MaxLength = 0
        Me.txtKV.Name = "txtKV"
        Me.txtKV.Size = New System.Drawing.Size(96, 22)
        Me.txtKV.TabIndex = 1
        Me.txtKV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUA
        '
        Me.lblUA.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblUA.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUA.Location = New System.Drawing.Point(8, 52)
        Me.lblUA.Name = "lblUA"
        Me.lblUA.Size = New System.Drawing.Size(140, 20)
        Me.lblUA.TabIndex = 2
        Me.lblUA.Text = "uA:"
        '
        'txtUA
        '
        Me.txtUA.AcceptsReturn = True
        Me.txtUA.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.txtUA.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUA.Location = New System.Drawing.Point(152, 50)
        Me.txtUA.MaxLength = 0
        Me.txtUA.Name = "txtUA"
        Me.txtUA.Size = New System.Drawing.Size(96, 22)
        Me.txtUA.TabIndex = 3
        Me.txtUA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdSet_KV_UA
        '
        Me.cmdSet_KV_UA.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdSet_KV_UA.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSet_KV_UA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSet_KV_UA.Location = New System.Drawing.Point(152, 78)
        Me.cmdSet_KV_UA.Name = "cmdSet_KV_UA"
        Me.cmdSet_KV_UA.Size = New System.Drawing.Size(96, 26)
        Me.cmdSet_KV_UA.TabIndex = 4
        Me.cmdSet_KV_UA.Text = "&Set"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(8, 160)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(264, 1)
        Me.Label16.TabIndex = 3
        '
        'fraStatus
        '
        Me.fraStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.fraStatus.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label3, Me.lblReady, Me.Label1, Me.lblXRayOn, Me.Label5, Me.lblARC, Me.Label7, Me.lblOverVoltage, Me.Label9, Me.lblOverCurrent, Me.Label11, Me.lblKVStatus, Me.Label13, Me.lblUAStatus, Me.Label17, Me.lblInputLine, Me.Label19, Me.lblInterlock})
        Me.fraStatus.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraStatus.Location = New System.Drawing.Point(8, 168)
        Me.fraStatus.Name = "fraStatus"
        Me.fraStatus.Size = New System.Drawing.Size(264, 208)
        Me.fraStatus.TabIndex = 4
        Me.fraStatus.TabStop = False
        Me.fraStatus.Text = "Status"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 18)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Ready:"
        '
        'lblReady
        '
        Me.lblReady.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblReady.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReady.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReady.Location = New System.Drawing.Point(136, 20)
        Me.lblReady.Name = "lblReady"
        Me.lblReady.Size = New System.Drawing.Size(112, 18)
        Me.lblReady.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 18)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "X-Rays On:"
        '
        'lblXRayOn
        '
        Me.lblXRayOn.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblXRayOn.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXRayOn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXRayOn.Location = New System.Drawing.Point(136, 40)
        Me.lblXRayOn.Name = "lblXRayOn"
        Me.lblXRayOn.Size = New System.Drawing.Size(112, 18)
        Me.lblXRayOn.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 60)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 18)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Arc:"
        '
        'lblARC
        '
        Me.lblARC.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblARC.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblARC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblARC.Location = New System.Drawing.Point(136, 60)
        Me.lblARC.Name = "lblARC"
        Me.lblARC.Size = New System.Drawing.Size(112, 18)
        Me.lblARC.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 18)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Over Voltage:"
        '
        'lblOverVoltage
        '
        Me.lblOverVoltage.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblOverVoltage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOverVoltage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOverVoltage.Location = New System.Drawing.Point(136, 80)
        Me.lblOverVoltage.Name = "lblOverVoltage"
        Me.lblOverVoltage.Size = New System.Drawing.Size(112, 18)
        Me.lblOverVoltage.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(8, 100)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 18)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Over Current:"
        '
        'lblOverCurrent
        '
        Me.lblOverCurrent.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblOverCurrent.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOverCurrent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOverCurrent.Location = New System.Drawing.Point(136, 100)
        Me.lblOverCurrent.Name = "lblOverCurrent"
        Me.lblOverCurrent.Size = New System.Drawing.Size(112, 18)
        Me.lblOverCurrent.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(8, 120)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 18)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "kV:"
        '
        'lblKVStatus
        '
        Me.lblKVStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblKVStatus.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKVStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKVStatus.Location = New System.Drawing.Point(136, 120)
        Me.lblKVStatus.Name = "lblKVStatus"
        Me.lblKVStatus.Size = New System.Drawing.Size(112, 18)
        Me.lblKVStatus.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(8, 140)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 18)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "uA:"
        '
        'lblUAStatus
        '
        Me.lblUAStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblUAStatus.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUAStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUAStatus.Location = New System.Drawing.Point(136, 140)
        Me.lblUAStatus.Name = "lblUAStatus"
        Me.lblUAStatus.Size = New System.Drawing.Size(112, 18)
        Me.lblUAStatus.TabIndex = 13
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(8, 160)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 18)
        Me.Label17.TabIndex = 14
        Me.Label17.Text = "Input Line:"
        '
        'lblInputLine
        '
        Me.lblInputLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblInputLine.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInputLine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInputLine.Location = New System.Drawing.Point(136, 160)
        Me.lblInputLine.Name = "lblInputLine"
        Me.lblInputLine.Size = New System.Drawing.Size(112, 18)
        Me.lblInputLine.TabIndex = 15
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(8, 180)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(120, 18)
        Me.Label19.TabIndex = 16
        Me.Label19.Text = "Interlock:"
        '
        'lblInterlock
        '
        Me.lblInterlock.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblInterlock.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterlock.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInterlock.Location = New System.Drawing.Point(136, 180)
        Me.lblInterlock.Name = "lblInterlock"
        Me.lblInterlock.Size = New System.Drawing.Size(112, 18)
        Me.lblInterlock.TabIndex = 17
        '
        'cmdXRayOn
        '
        Me.cmdXRayOn.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdXRayOn.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdXRayOn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXRayOn.Location = New System.Drawing.Point(296, 8)
        Me.cmdXRayOn.Name = "cmdXRayOn"
        Me.cmdXRayOn.Size = New System.Drawing.Size(116, 33)
        Me.cmdXRayOn.TabIndex = 1
        Me.cmdXRayOn.Text = "X-Rays &On"
        '
        'cmdXRayOff
        '
        Me.cmdXRayOff.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdXRayOff.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdXRayOff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXRayOff.Location = New System.Drawing.Point(296, 46)
        Me.cmdXRayOff.Name = "cmdXRayOff"
        Me.cmdXRayOff.Size = New System.Drawing.Size(116, 33)
        Me.cmdXRayOff.TabIndex = 2
        Me.cmdXRayOff.Text = "X-Rays O&ff"
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(296, 359)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(116, 33)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.Text = "E&xit"
        '
        'SRI_Xray_Control
        '
        Me.SRI_Xray_Control.Enabled = True
        Me.SRI_Xray_Control.Location = New System.Drawing.Point(338, 90)
        Me.SRI_Xray_Control.Name = "SRI_Xray_Control"
        Me.SRI_Xray_Control.OcxState = CType(resources.GetObject("SRI_Xray_Control.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SRI_Xray_Control.Size = New System.Drawing.Size(32, 32)
        Me.SRI_Xray_Control.TabIndex = 4
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(420, 400)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.SRI_Xray_Control, Me.Panel7, Me.cmdXRayOn, Me.cmdXRayOff, Me.cmdExit})
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SRI X-Ray"
        Me.Panel7.ResumeLayout(False)
        Me.fraPower.ResumeLayout(False)
        Me.fraStatus.ResumeLayout(False)
        CType(Me.SRI_Xray_Control, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
