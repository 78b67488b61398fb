Partial Class AdvancedForm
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

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AdvancedForm))
        Me.txtPortNumberLocal = New System.Windows.Forms.TextBox()
        Me.fraCluster = New System.Windows.Forms.GroupBox()
        Me.txtHostName = New System.Windows.Forms.TextBox()
        Me.lblPortNumber = New System.Windows.Forms.Label()
        Me.lblHostName = New System.Windows.Forms.Label()
        Me.chkLocal = New System.Windows.Forms.CheckBox()
        Me.lblPortNumberLocal = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.panelRecon = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtAir = New System.Windows.Forms.TextBox()
        Me.cmdCalibrate = New System.Windows.Forms.Button()
        Me.txtWater = New System.Windows.Forms.TextBox()
        Me.txtBoneHU = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCentreOfRotation = New System.Windows.Forms.TextBox()
        Me.txtKernelSize = New System.Windows.Forms.TextBox()
        Me.txtAngle = New System.Windows.Forms.TextBox()
        Me.chkOffset = New System.Windows.Forms.CheckBox()
        Me.chkReflectX = New System.Windows.Forms.CheckBox()
        Me.chk32Bit = New System.Windows.Forms.CheckBox()
        Me.chkParker = New System.Windows.Forms.CheckBox()
        Me.chkDashQ = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblAngle = New System.Windows.Forms.Label()
        Me.panelCorrection = New System.Windows.Forms.Panel()
        Me.chkNeighbourCorrect = New System.Windows.Forms.CheckBox()
        Me.chkHighDynamicRange = New System.Windows.Forms.CheckBox()
        Me.chkStripNormalize = New System.Windows.Forms.CheckBox()
        Me.chkLowEndOutlier = New System.Windows.Forms.CheckBox()
        Me.chkHighEndOutlier = New System.Windows.Forms.CheckBox()
        Me.panelNetwork = New System.Windows.Forms.Panel()
        Me.ServerList = New System.Windows.Forms.ListView()
        Me.colServer = New System.Windows.Forms.ColumnHeader()
        Me.colVersion = New System.Windows.Forms.ColumnHeader()
        Me.colDescription = New System.Windows.Forms.ColumnHeader()
        Me.txtPortNumber = New System.Windows.Forms.TextBox()
        Me.chkUseLocalDOSEVSBeam = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.btnNetwork = New System.Windows.Forms.Button()
        Me.btnRecon = New System.Windows.Forms.Button()
        Me.btnCorrection = New System.Windows.Forms.Button()
        Me.fraCluster.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.panelRecon.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.panelCorrection.SuspendLayout()
        Me.panelNetwork.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtPortNumberLocal
        '
        Me.txtPortNumberLocal.AcceptsReturn = True
        Me.txtPortNumberLocal.AutoSize = False
        Me.txtPortNumberLocal.BackColor = System.Drawing.SystemColors.Highlight
        Me.txtPortNumberLocal.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPortNumberLocal.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPortNumberLocal.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPortNumberLocal.Location = New System.Drawing.Point(1, 1)
        Me.txtPortNumberLocal.MaxLength = 0
        Me.txtPortNumberLocal.Name = "txtPortNumberLocal"
        Me.txtPortNumberLocal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPortNumberLocal.Size = New System.Drawing.Size(200, 200)
        Me.txtPortNumberLocal.TabIndex = 16
        Me.txtPortNumberLocal.Text = ""
        Me.txtPortNumberLocal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'fraCluster
        '
        Me.fraCluster.BackColor = System.Drawing.SystemColors.Control
        Me.fraCluster.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtHostName, Me.lblPortNumber, Me.lblHostName})
        Me.fraCluster.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCluster.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCluster.Location = New System.Drawing.Point(16, 576)
        Me.fraCluster.Name = "fraCluster"
        Me.fraCluster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraCluster.Size = New System.Drawing.Size(265, 105)
        Me.fraCluster.TabIndex = 32
        Me.fraCluster.TabStop = False
        Me.fraCluster.Text = "Cluster"
        '
        'txtHostName
        '
        Me.txtHostName.AcceptsReturn = True
        Me.txtHostName.AutoSize = False
        Me.txtHostName.BackColor = System.Drawing.SystemColors.Window
        Me.txtHostName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHostName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHostName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHostName.Location = New System.Drawing.Point(136, 32)
        Me.txtHostName.MaxLength = 0
        Me.txtHostName.Name = "txtHostName"
        Me.txtHostName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHostName.Size = New System.Drawing.Size(113, 25)
        Me.txtHostName.TabIndex = 17
        Me.txtHostName.Text = ""
        Me.txtHostName.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPortNumber
        '
        Me.lblPortNumber.BackColor = System.Drawing.SystemColors.Control
        Me.lblPortNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPortNumber.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPortNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPortNumber.Location = New System.Drawing.Point(16, 64)
        Me.lblPortNumber.Name = "lblPortNumber"
        Me.lblPortNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPortNumber.Size = New System.Drawing.Size(113, 25)
        Me.lblPortNumber.TabIndex = 34
        Me.lblPortNumber.Text = "Port Number:"
        '
        'lblHostName
        '
        Me.lblHostName.BackColor = System.Drawing.SystemColors.Control
        Me.lblHostName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHostName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHostName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHostName.Location = New System.Drawing.Point(16, 32)
        Me.lblHostName.Name = "lblHostName"
        Me.lblHostName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHostName.Size = New System.Drawing.Size(113, 25)
        Me.lblHostName.TabIndex = 33
        Me.lblHostName.Text = "Host Name:"
        '
        'chkLocal
        '
        Me.chkLocal.BackColor = System.Drawing.SystemColors.Control
        Me.chkLocal.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLocal.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLocal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLocal.Location = New System.Drawing.Point(16, 488)
        Me.chkLocal.Name = "chkLocal"
        Me.chkLocal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLocal.Size = New System.Drawing.Size(129, 25)
        Me.chkLocal.TabIndex = 15
        Me.chkLocal.Text = "Local Machine"
        '
        'lblPortNumberLocal
        '
        Me.lblPortNumberLocal.BackColor = System.Drawing.SystemColors.Control
        Me.lblPortNumberLocal.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPortNumberLocal.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPortNumberLocal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPortNumberLocal.Location = New System.Drawing.Point(32, 528)
        Me.lblPortNumberLocal.Name = "lblPortNumberLocal"
        Me.lblPortNumberLocal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPortNumberLocal.Size = New System.Drawing.Size(113, 25)
        Me.lblPortNumberLocal.TabIndex = 35
        Me.lblPortNumberLocal.Text = "Port Number:"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdCancel.CausesValidation = False
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(128, 391)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(81, 32)
        Me.cmdCancel.TabIndex = 20
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(32, 391)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(81, 32)
        Me.cmdOK.TabIndex = 19
        Me.cmdOK.Text = "&OK"
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(224, 391)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(81, 32)
        Me.cmdHelp.TabIndex = 21
        Me.cmdHelp.Text = "&Help"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.panelRecon, Me.panelCorrection, Me.panelNetwork, Me.btnNetwork, Me.btnRecon, Me.btnCorrection})
        Me.GroupBox2.Location = New System.Drawing.Point(3, -2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(345, 386)
        Me.GroupBox2.TabIndex = 40
        Me.GroupBox2.TabStop = False
        '
        'panelRecon
        '
        Me.panelRecon.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.panelRecon.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox1, Me.Label1, Me.txtCentreOfRotation, Me.txtKernelSize, Me.txtAngle, Me.chkOffset, Me.chkReflectX, Me.chk32Bit, Me.chkParker, Me.chkDashQ, Me.Label6, Me.lblAngle})
        Me.panelRecon.Location = New System.Drawing.Point(5, 41)
        Me.panelRecon.Name = "panelRecon"
        Me.panelRecon.Size = New System.Drawing.Size(336, 341)
        Me.panelRecon.TabIndex = 42
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label7, Me.txtAir, Me.cmdCalibrate, Me.txtWater, Me.txtBoneHU, Me.Label4, Me.Label2})
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(320, 128)
        Me.GroupBox1.TabIndex = 78
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Calibration values"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(16, 88)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(72, 24)
        Me.Label7.TabIndex = 52
        Me.Label7.Text = "Bone HU:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAir
        '
        Me.txtAir.AcceptsReturn = True
        Me.txtAir.AutoSize = False
        Me.txtAir.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.txtAir.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAir.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAir.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAir.Location = New System.Drawing.Point(120, 24)
        Me.txtAir.MaxLength = 0
        Me.txtAir.Name = "txtAir"
        Me.txtAir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAir.Size = New System.Drawing.Size(88, 25)
        Me.txtAir.TabIndex = 0
        Me.txtAir.Text = ""
        Me.txtAir.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdCalibrate
        '
        Me.cmdCalibrate.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdCalibrate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCalibrate.Enabled = False
        Me.cmdCalibrate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalibrate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCalibrate.Location = New System.Drawing.Point(226, 53)
        Me.cmdCalibrate.Name = "cmdCalibrate"
        Me.cmdCalibrate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCalibrate.Size = New System.Drawing.Size(75, 32)
        Me.cmdCalibrate.TabIndex = 3
        Me.cmdCalibrate.Text = "Calibrate"
        '
        'txtWater
        '
        Me.txtWater.AcceptsReturn = True
        Me.txtWater.AutoSize = False
        Me.txtWater.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.txtWater.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWater.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWater.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWater.Location = New System.Drawing.Point(120, 56)
        Me.txtWater.MaxLength = 0
        Me.txtWater.Name = "txtWater"
        Me.txtWater.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWater.Size = New System.Drawing.Size(88, 25)
        Me.txtWater.TabIndex = 1
        Me.txtWater.Text = ""
        Me.txtWater.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBoneHU
        '
        Me.txtBoneHU.AcceptsReturn = True
        Me.txtBoneHU.AutoSize = False
        Me.txtBoneHU.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.txtBoneHU.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBoneHU.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBoneHU.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBoneHU.Location = New System.Drawing.Point(120, 88)
        Me.txtBoneHU.MaxLength = 0
        Me.txtBoneHU.Name = "txtBoneHU"
        Me.txtBoneHU.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBoneHU.Size = New System.Drawing.Size(88, 25)
        Me.txtBoneHU.TabIndex = 2
        Me.txtBoneHU.Text = ""
        Me.txtBoneHU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(16, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "Air value:"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(88, 16)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "Water value:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(25, 184)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(137, 25)
        Me.Label1.TabIndex = 77
        Me.Label1.Text = "Centre of Rotation:"
        '
        'txtCentreOfRotation
        '
        Me.txtCentreOfRotation.AcceptsReturn = True
        Me.txtCentreOfRotation.AutoSize = False
        Me.txtCentreOfRotation.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.txtCentreOfRotation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCentreOfRotation.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCentreOfRotation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCentreOfRotation.Location = New System.Drawing.Point(189, 184)
        Me.txtCentreOfRotation.MaxLength = 0
        Me.txtCentreOfRotation.Name = "txtCentreOfRotation"
        Me.txtCentreOfRotation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCentreOfRotation.Size = New System.Drawing.Size(114, 25)
        Me.txtCentreOfRotation.TabIndex = 5
        Me.txtCentreOfRotation.Text = ""
        Me.txtCentreOfRotation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtKernelSize
        '
        Me.txtKernelSize.AcceptsReturn = True
        Me.txtKernelSize.AutoSize = False
        Me.txtKernelSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.txtKernelSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtKernelSize.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKernelSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtKernelSize.Location = New System.Drawing.Point(189, 152)
        Me.txtKernelSize.MaxLength = 0
        Me.txtKernelSize.Name = "txtKernelSize"
        Me.txtKernelSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKernelSize.Size = New System.Drawing.Size(114, 25)
        Me.txtKernelSize.TabIndex = 4
        Me.txtKernelSize.Text = ""
        Me.txtKernelSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAngle
        '
        Me.txtAngle.AcceptsReturn = True
        Me.txtAngle.AutoSize = False
        Me.txtAngle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.txtAngle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAngle.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAngle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAngle.Location = New System.Drawing.Point(189, 216)
        Me.txtAngle.MaxLength = 0
        Me.txtAngle.Name = "txtAngle"
        Me.txtAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAngle.Size = New System.Drawing.Size(114, 25)
        Me.txtAngle.TabIndex = 6
        Me.txtAngle.Text = ""
        Me.txtAngle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkOffset
        '
        Me.chkOffset.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkOffset.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOffset.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOffset.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOffset.Location = New System.Drawing.Point(196, 256)
        Me.chkOffset.Name = "chkOffset"
        Me.chkOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOffset.Size = New System.Drawing.Size(112, 24)
        Me.chkOffset.TabIndex = 10
        Me.chkOffset.Text = "Offset correct"
        Me.chkOffset.Visible = False
        '
        'chkReflectX
        '
        Me.chkReflectX.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkReflectX.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReflectX.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReflectX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReflectX.Location = New System.Drawing.Point(16, 307)
        Me.chkReflectX.Name = "chkReflectX"
        Me.chkReflectX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReflectX.Size = New System.Drawing.Size(216, 24)
        Me.chkReflectX.TabIndex = 9
        Me.chkReflectX.Text = "Reflect volume in x direction"
        '
        'chk32Bit
        '
        Me.chk32Bit.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chk32Bit.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk32Bit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk32Bit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk32Bit.Location = New System.Drawing.Point(16, 255)
        Me.chk32Bit.Name = "chk32Bit"
        Me.chk32Bit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk32Bit.Size = New System.Drawing.Size(159, 24)
        Me.chk32Bit.TabIndex = 7
        Me.chk32Bit.Text = "32-bit slice"
        '
        'chkParker
        '
        Me.chkParker.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkParker.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkParker.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkParker.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkParker.Location = New System.Drawing.Point(16, 281)
        Me.chkParker.Name = "chkParker"
        Me.chkParker.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkParker.Size = New System.Drawing.Size(112, 24)
        Me.chkParker.TabIndex = 8
        Me.chkParker.Text = "Short Scan"
        Me.chkParker.Visible = False
        '
        'chkDashQ
        '
        Me.chkDashQ.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkDashQ.Checked = True
        Me.chkDashQ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDashQ.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDashQ.Enabled = False
        Me.chkDashQ.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDashQ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDashQ.Location = New System.Drawing.Point(174, 281)
        Me.chkDashQ.Name = "chkDashQ"
        Me.chkDashQ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDashQ.Size = New System.Drawing.Size(159, 24)
        Me.chkDashQ.TabIndex = 11
        Me.chkDashQ.Text = "Filter by convolution"
        Me.chkDashQ.Visible = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(25, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(137, 25)
        Me.Label6.TabIndex = 72
        Me.Label6.Text = "Kernel size:"
        '
        'lblAngle
        '
        Me.lblAngle.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblAngle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAngle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAngle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAngle.Location = New System.Drawing.Point(25, 216)
        Me.lblAngle.Name = "lblAngle"
        Me.lblAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAngle.Size = New System.Drawing.Size(137, 25)
        Me.lblAngle.TabIndex = 71
        Me.lblAngle.Text = "Angle:"
        '
        'panelCorrection
        '
        Me.panelCorrection.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.panelCorrection.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkNeighbourCorrect, Me.chkHighDynamicRange, Me.chkStripNormalize, Me.chkLowEndOutlier, Me.chkHighEndOutlier})
        Me.panelCorrection.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panelCorrection.Location = New System.Drawing.Point(5, 41)
        Me.panelCorrection.Name = "panelCorrection"
        Me.panelCorrection.Size = New System.Drawing.Size(336, 341)
        Me.panelCorrection.TabIndex = 41
        '
        'chkNeighbourCorrect
        '
        Me.chkNeighbourCorrect.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkNeighbourCorrect.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNeighbourCorrect.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNeighbourCorrect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNeighbourCorrect.Location = New System.Drawing.Point(14, 67)
        Me.chkNeighbourCorrect.Name = "chkNeighbourCorrect"
        Me.chkNeighbourCorrect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNeighbourCorrect.Size = New System.Drawing.Size(267, 24)
        Me.chkNeighbourCorrect.TabIndex = 12
        Me.chkNeighbourCorrect.Text = "Long-term trend correction"
        '
        'chkHighDynamicRange
        '
        Me.chkHighDynamicRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkHighDynamicRange.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHighDynamicRange.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHighDynamicRange.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHighDynamicRange.Location = New System.Drawing.Point(14, 121)
        Me.chkHighDynamicRange.Name = "chkHighDynamicRange"
        Me.chkHighDynamicRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHighDynamicRange.Size = New System.Drawing.Size(267, 24)
        Me.chkHighDynamicRange.TabIndex = 14
        Me.chkHighDynamicRange.Text = "High dynamic range"
        '
        'chkStripNormalize
        '
        Me.chkStripNormalize.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkStripNormalize.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStripNormalize.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStripNormalize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStripNormalize.Location = New System.Drawing.Point(14, 94)
        Me.chkStripNormalize.Name = "chkStripNormalize"
        Me.chkStripNormalize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStripNormalize.Size = New System.Drawing.Size(267, 24)
        Me.chkStripNormalize.TabIndex = 13
        Me.chkStripNormalize.Text = "Strip normalize"
        '
        'chkLowEndOutlier
        '
        Me.chkLowEndOutlier.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkLowEndOutlier.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLowEndOutlier.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLowEndOutlier.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLowEndOutlier.Location = New System.Drawing.Point(14, 40)
        Me.chkLowEndOutlier.Name = "chkLowEndOutlier"
        Me.chkLowEndOutlier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLowEndOutlier.Size = New System.Drawing.Size(267, 24)
        Me.chkLowEndOutlier.TabIndex = 11
        Me.chkLowEndOutlier.Text = "Low-end outlier replacement"
        '
        'chkHighEndOutlier
        '
        Me.chkHighEndOutlier.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkHighEndOutlier.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHighEndOutlier.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHighEndOutlier.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHighEndOutlier.Location = New System.Drawing.Point(14, 13)
        Me.chkHighEndOutlier.Name = "chkHighEndOutlier"
        Me.chkHighEndOutlier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHighEndOutlier.Size = New System.Drawing.Size(267, 24)
        Me.chkHighEndOutlier.TabIndex = 10
        Me.chkHighEndOutlier.Text = "High-end outlier replacement"
        '
        'panelNetwork
        '
        Me.panelNetwork.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.panelNetwork.Controls.AddRange(New System.Windows.Forms.Control() {Me.ServerList, Me.txtPortNumber, Me.chkUseLocalDOSEVSBeam, Me.Label3, Me.cmdUpdate})
        Me.panelNetwork.Location = New System.Drawing.Point(5, 41)
        Me.panelNetwork.Name = "panelNetwork"
        Me.panelNetwork.Size = New System.Drawing.Size(336, 341)
        Me.panelNetwork.TabIndex = 43
        '
        'ServerList
        '
        Me.ServerList.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(193, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.ServerList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colServer, Me.colVersion, Me.colDescription})
        Me.ServerList.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ServerList.FullRowSelect = True
        Me.ServerList.Location = New System.Drawing.Point(13, 40)
        Me.ServerList.MultiSelect = False
        Me.ServerList.Name = "ServerList"
        Me.ServerList.Size = New System.Drawing.Size(311, 208)
        Me.ServerList.TabIndex = 48
        Me.ServerList.View = System.Windows.Forms.View.Details
        '
        'colServer
        '
        Me.colServer.Text = "Server"
        Me.colServer.Width = 110
        '
        'colVersion
        '
        Me.colVersion.Text = "Version"
        Me.colVersion.Width = 50
        '
        'colDescription
        '
        Me.colDescription.Text = "Description"
        Me.colDescription.Width = 200
        '
        'txtPortNumber
        '
        Me.txtPortNumber.Location = New System.Drawing.Point(272, 272)
        Me.txtPortNumber.Name = "txtPortNumber"
        Me.txtPortNumber.Size = New System.Drawing.Size(80, 20)
        Me.txtPortNumber.TabIndex = 47
        Me.txtPortNumber.Text = "txtPortNumber"
        Me.txtPortNumber.Visible = False
        '
        'chkUseLocalDOSEVSBeam
        '
        Me.chkUseLocalDOSEVSBeam.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkUseLocalDOSEVSBeam.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUseLocalDOSEVSBeam.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseLocalDOSEVSBeam.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseLocalDOSEVSBeam.Location = New System.Drawing.Point(67, 304)
        Me.chkUseLocalDOSEVSBeam.Name = "chkUseLocalDOSEVSBeam"
        Me.chkUseLocalDOSEVSBeam.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUseLocalDOSEVSBeam.Size = New System.Drawing.Size(203, 24)
        Me.chkUseLocalDOSEVSBeam.TabIndex = 46
        Me.chkUseLocalDOSEVSBeam.Text = "Use local DOS box method"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(16, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(243, 24)
        Me.Label3.TabIndex = 45
        Me.Label3.Text = "Choose a reconstruction server:"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdUpdate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUpdate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUpdate.Location = New System.Drawing.Point(124, 263)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUpdate.Size = New System.Drawing.Size(89, 32)
        Me.cmdUpdate.TabIndex = 44
        Me.cmdUpdate.Text = "&Refresh"
        '
        'btnNetwork
        '
        Me.btnNetwork.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnNetwork.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNetwork.Location = New System.Drawing.Point(207, 11)
        Me.btnNetwork.Name = "btnNetwork"
        Me.btnNetwork.Size = New System.Drawing.Size(72, 30)
        Me.btnNetwork.TabIndex = 40
        Me.btnNetwork.Text = "Network"
        '
        'btnRecon
        '
        Me.btnRecon.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnRecon.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRecon.Location = New System.Drawing.Point(91, 11)
        Me.btnRecon.Name = "btnRecon"
        Me.btnRecon.Size = New System.Drawing.Size(116, 30)
        Me.btnRecon.TabIndex = 39
        Me.btnRecon.Text = "Reconstruction"
        '
        'btnCorrection
        '
        Me.btnCorrection.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnCorrection.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCorrection.Location = New System.Drawing.Point(6, 11)
        Me.btnCorrection.Name = "btnCorrection"
        Me.btnCorrection.Size = New System.Drawing.Size(85, 30)
        Me.btnCorrection.TabIndex = 36
        Me.btnCorrection.Text = "Correction"
        '
        'AdvancedForm
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(352, 429)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox2, Me.cmdCancel, Me.cmdOK, Me.cmdHelp})
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(600, 800)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(200, 300)
        Me.Name = "AdvancedForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Advanced Options - CydaTra"
        Me.fraCluster.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.panelRecon.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.panelCorrection.ResumeLayout(False)
        Me.panelNetwork.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
    Public WithEvents txtPortNumberLocal As System.Windows.Forms.TextBox
    Public WithEvents fraCluster As System.Windows.Forms.GroupBox
    Public WithEvents txtHostName As System.Windows.Forms.TextBox
    Public WithEvents lblPortNumber As System.Windows.Forms.Label
    Public WithEvents lblHostName As System.Windows.Forms.Label
    Public WithEvents chkLocal As System.Windows.Forms.CheckBox
    Public WithEvents lblPortNumberLocal As System.Windows.Forms.Label
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCorrection As System.Windows.Forms.Button
    Friend WithEvents btnRecon As System.Windows.Forms.Button
    Friend WithEvents btnNetwork As System.Windows.Forms.Button
    Friend WithEvents panelCorrection As System.Windows.Forms.Panel
    Public WithEvents chkNeighbourCorrect As System.Windows.Forms.CheckBox
    Public WithEvents chkHighDynamicRange As System.Windows.Forms.CheckBox
    Public WithEvents chkStripNormalize As System.Windows.Forms.CheckBox
    Public WithEvents chkLowEndOutlier As System.Windows.Forms.CheckBox
    Public WithEvents chkHighEndOutlier As System.Windows.Forms.CheckBox
    Friend WithEvents panelRecon As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents txtAir As System.Windows.Forms.TextBox
    Public WithEvents cmdCalibrate As System.Windows.Forms.Button
    Public WithEvents txtWater As System.Windows.Forms.TextBox
    Public WithEvents txtBoneHU As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtCentreOfRotation As System.Windows.Forms.TextBox
    Public WithEvents txtKernelSize As System.Windows.Forms.TextBox
    Public WithEvents txtAngle As System.Windows.Forms.TextBox
    Public WithEvents chkOffset As System.Windows.Forms.CheckBox
    Public WithEvents chkReflectX As System.Windows.Forms.CheckBox
    Public WithEvents chk32Bit As System.Windows.Forms.CheckBox
    Public WithEvents chkParker As System.Windows.Forms.CheckBox
    Public WithEvents chkDashQ As System.Windows.Forms.CheckBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents lblAngle As System.Windows.Forms.Label
    Friend WithEvents panelNetwork As System.Windows.Forms.Panel
    Friend WithEvents ServerList As System.Windows.Forms.ListView
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPortNumber As System.Windows.Forms.TextBox
    Public WithEvents chkUseLocalDOSEVSBeam As System.Windows.Forms.CheckBox
    Public WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents colServer As System.Windows.Forms.ColumnHeader
    Friend WithEvents colVersion As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDescription As System.Windows.Forms.ColumnHeader
End Class
