Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdStart = New System.Windows.Forms.Button
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.cmdQuit = New System.Windows.Forms.Button
        Me.cmdCorrect = New System.Windows.Forms.Button
        Me.cmdLoadScan = New System.Windows.Forms.Button
        Me.ImageCorrection = New AxQuameNix.AxevsImageCorrection
        Me.lblSubjectName = New System.Windows.Forms.Label
        Me.lblSubjectDescription = New System.Windows.Forms.Label
        Me.FileOpen = New System.Windows.Forms.OpenFileDialog
        Me.Button1 = New System.Windows.Forms.Button
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.PanelSubvolumeRecon = New System.Windows.Forms.Panel
        Me.cmdSetToCentralSlice = New System.Windows.Forms.Button
        Me.cmdLoadCrop = New System.Windows.Forms.Button
        Me.cmdLoadDefaultVolume = New System.Windows.Forms.Button
        Me.txtSize_Z = New System.Windows.Forms.TextBox
        Me.txtSize_Y = New System.Windows.Forms.TextBox
        Me.txtSize_X = New System.Windows.Forms.TextBox
        Me.txtOrigin_Z = New System.Windows.Forms.TextBox
        Me.txtOrigin_Y = New System.Windows.Forms.TextBox
        Me.txtOrigin_X = New System.Windows.Forms.TextBox
        Me.lblZSize = New System.Windows.Forms.Label
        Me.lblYSize = New System.Windows.Forms.Label
        Me.lblXSize = New System.Windows.Forms.Label
        Me.lblZOrigin = New System.Windows.Forms.Label
        Me.lblYOrigin = New System.Windows.Forms.Label
        Me.lblXOrigin = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.PanelDetectorBinning = New System.Windows.Forms.Panel
        Me.UpDownViewIncrement = New System.Windows.Forms.NumericUpDown
        Me.UpDownYBinSize = New System.Windows.Forms.NumericUpDown
        Me.UpDownXBinSize = New System.Windows.Forms.NumericUpDown
        Me.cmdFullRes = New System.Windows.Forms.Button
        Me.cmdHalfRes = New System.Windows.Forms.Button
        Me.cmdThumbNail = New System.Windows.Forms.Button
        Me.lblViewIncrement = New System.Windows.Forms.Label
        Me.lblYBinSize = New System.Windows.Forms.Label
        Me.lblXBinSize = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label19 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label13 = New System.Windows.Forms.Label
        Me.PanelVolumeProperties = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblReconVoxelSize = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblOutputVolSize = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblMemoryRequired = New System.Windows.Forms.Label
        Me.PanelVolumeOptions = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkQueue = New System.Windows.Forms.CheckBox
        Me.btnJobManager = New System.Windows.Forms.Button
        Me.cmdAdvanced = New System.Windows.Forms.Button
        Me.cmdCleanUp = New System.Windows.Forms.Button
        Me.cmdViewMiniVol = New System.Windows.Forms.Button
        Me.chkByteVol = New System.Windows.Forms.CheckBox
        Me.chkMiniVol = New System.Windows.Forms.CheckBox
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Label23 = New System.Windows.Forms.Label
        Me.PanelStatus = New System.Windows.Forms.Panel
        Me.lblTimeRemaining = New System.Windows.Forms.Label
        Me.lblStatusMessage = New System.Windows.Forms.Label
        Me.ProgressBar = New ColorProgressBar.ColorProgressBar
        Me.lblPercentDone = New System.Windows.Forms.Label
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.lblStatusLabel = New System.Windows.Forms.Label
        CType(Me.ImageCorrection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        Me.PanelSubvolumeRecon.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.PanelDetectorBinning.SuspendLayout()
        CType(Me.UpDownViewIncrement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UpDownYBinSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UpDownXBinSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.PanelVolumeProperties.SuspendLayout()
        Me.PanelVolumeOptions.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.PanelStatus.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdStart
        '
        Me.cmdStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStart.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStart.Location = New System.Drawing.Point(371, 100)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStart.Size = New System.Drawing.Size(109, 30)
        Me.cmdStart.TabIndex = 21
        Me.cmdStart.Text = "&Recon"
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(408, 676)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(100, 28)
        Me.cmdHelp.TabIndex = 24
        Me.cmdHelp.Text = "&Help"
        '
        'cmdQuit
        '
        Me.cmdQuit.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdQuit.CausesValidation = False
        Me.cmdQuit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdQuit.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdQuit.Location = New System.Drawing.Point(408, 713)
        Me.cmdQuit.Name = "cmdQuit"
        Me.cmdQuit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdQuit.Size = New System.Drawing.Size(100, 28)
        Me.cmdQuit.TabIndex = 25
        Me.cmdQuit.Text = "&Quit"
        '
        'cmdCorrect
        '
        Me.cmdCorrect.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdCorrect.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCorrect.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCorrect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCorrect.Location = New System.Drawing.Point(218, 100)
        Me.cmdCorrect.Name = "cmdCorrect"
        Me.cmdCorrect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCorrect.Size = New System.Drawing.Size(109, 30)
        Me.cmdCorrect.TabIndex = 2
        Me.cmdCorrect.Text = "&Correct"
        '
        'cmdLoadScan
        '
        Me.cmdLoadScan.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdLoadScan.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLoadScan.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLoadScan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLoadScan.Location = New System.Drawing.Point(65, 100)
        Me.cmdLoadScan.Name = "cmdLoadScan"
        Me.cmdLoadScan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLoadScan.Size = New System.Drawing.Size(109, 30)
        Me.cmdLoadScan.TabIndex = 1
        Me.cmdLoadScan.Text = "&Load Scan"
        '
        'ImageCorrection
        '
        Me.ImageCorrection.Enabled = True
        Me.ImageCorrection.Location = New System.Drawing.Point(171, 858)
        Me.ImageCorrection.Name = "ImageCorrection"
        Me.ImageCorrection.OcxState = CType(resources.GetObject("ImageCorrection.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ImageCorrection.TabIndex = 62
        '
        'lblSubjectName
        '
        Me.lblSubjectName.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.lblSubjectName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSubjectName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblSubjectName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.lblSubjectName.Location = New System.Drawing.Point(1, 41)
        Me.lblSubjectName.Name = "lblSubjectName"
        Me.lblSubjectName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSubjectName.Size = New System.Drawing.Size(543, 22)
        Me.lblSubjectName.TabIndex = 58
        Me.lblSubjectName.Text = "Subject ID"
        Me.lblSubjectName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSubjectDescription
        '
        Me.lblSubjectDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.lblSubjectDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSubjectDescription.Font = New System.Drawing.Font("Arial Narrow", 12.75!, System.Drawing.FontStyle.Bold)
        Me.lblSubjectDescription.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.lblSubjectDescription.Location = New System.Drawing.Point(1, 64)
        Me.lblSubjectDescription.Name = "lblSubjectDescription"
        Me.lblSubjectDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSubjectDescription.Size = New System.Drawing.Size(543, 22)
        Me.lblSubjectDescription.TabIndex = 57
        Me.lblSubjectDescription.Text = "Subject Description"
        Me.lblSubjectDescription.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FileOpen
        '
        Me.FileOpen.DefaultExt = "*.log"
        Me.FileOpen.FileName = "evolver.log"
        Me.FileOpen.Filter = "evolver.log|evolver.log"
        Me.FileOpen.Title = "Open evolver.log"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Button1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(348, 864)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(109, 30)
        Me.Button1.TabIndex = 65
        Me.Button1.Text = "S&ave Scan"
        Me.Button1.Visible = False
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.Label16)
        Me.Panel7.Controls.Add(Me.Label15)
        Me.Panel7.Controls.Add(Me.Label3)
        Me.Panel7.Location = New System.Drawing.Point(1, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(543, 31)
        Me.Panel7.TabIndex = 66
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Univers 57 Condensed", 18.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(280, -1)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(252, 40)
        Me.Label16.TabIndex = 64
        Me.Label16.Text = "Reconstruction Utility"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label15.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Image = CType(resources.GetObject("Label15.Image"), System.Drawing.Image)
        Me.Label15.Location = New System.Drawing.Point(0, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(61, 29)
        Me.Label15.TabIndex = 63
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Univers 57 Condensed", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(86, -1)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(163, 40)
        Me.Label3.TabIndex = 49
        Me.Label3.Text = "Contoso Imaging"
        '
        'PanelSubvolumeRecon
        '
        Me.PanelSubvolumeRecon.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.PanelSubvolumeRecon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelSubvolumeRecon.Controls.Add(Me.cmdSetToCentralSlice)
        Me.PanelSubvolumeRecon.Controls.Add(Me.cmdLoadCrop)
        Me.PanelSubvolumeRecon.Controls.Add(Me.cmdLoadDefaultVolume)
        Me.PanelSubvolumeRecon.Controls.Add(Me.txtSize_Z)
        Me.PanelSubvolumeRecon.Controls.Add(Me.txtSize_Y)
        Me.PanelSubvolumeRecon.Controls.Add(Me.txtSize_X)
        Me.PanelSubvolumeRecon.Controls.Add(Me.txtOrigin_Z)
        Me.PanelSubvolumeRecon.Controls.Add(Me.txtOrigin_Y)
        Me.PanelSubvolumeRecon.Controls.Add(Me.txtOrigin_X)
        Me.PanelSubvolumeRecon.Controls.Add(Me.lblZSize)
        Me.PanelSubvolumeRecon.Controls.Add(Me.lblYSize)
        Me.PanelSubvolumeRecon.Controls.Add(Me.lblXSize)
        Me.PanelSubvolumeRecon.Controls.Add(Me.lblZOrigin)
        Me.PanelSubvolumeRecon.Controls.Add(Me.lblYOrigin)
        Me.PanelSubvolumeRecon.Controls.Add(Me.lblXOrigin)
        Me.PanelSubvolumeRecon.Controls.Add(Me.Panel6)
        Me.PanelSubvolumeRecon.Location = New System.Drawing.Point(4, 138)
        Me.PanelSubvolumeRecon.Name = "PanelSubvolumeRecon"
        Me.PanelSubvolumeRecon.Size = New System.Drawing.Size(535, 138)
        Me.PanelSubvolumeRecon.TabIndex = 67
        '
        'cmdSetToCentralSlice
        '
        Me.cmdSetToCentralSlice.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdSetToCentralSlice.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSetToCentralSlice.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetToCentralSlice.ForeColor = System.Drawing.Color.Black
        Me.cmdSetToCentralSlice.Location = New System.Drawing.Point(350, 98)
        Me.cmdSetToCentralSlice.Name = "cmdSetToCentralSlice"
        Me.cmdSetToCentralSlice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSetToCentralSlice.Size = New System.Drawing.Size(170, 28)
        Me.cmdSetToCentralSlice.TabIndex = 47
        Me.cmdSetToCentralSlice.Text = "Set to Ce&ntral Slice"
        '
        'cmdLoadCrop
        '
        Me.cmdLoadCrop.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdLoadCrop.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLoadCrop.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLoadCrop.ForeColor = System.Drawing.Color.Black
        Me.cmdLoadCrop.Location = New System.Drawing.Point(350, 66)
        Me.cmdLoadCrop.Name = "cmdLoadCrop"
        Me.cmdLoadCrop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLoadCrop.Size = New System.Drawing.Size(170, 28)
        Me.cmdLoadCrop.TabIndex = 46
        Me.cmdLoadCrop.Text = "L&oad Crop"
        '
        'cmdLoadDefaultVolume
        '
        Me.cmdLoadDefaultVolume.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdLoadDefaultVolume.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLoadDefaultVolume.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLoadDefaultVolume.ForeColor = System.Drawing.Color.Black
        Me.cmdLoadDefaultVolume.Location = New System.Drawing.Point(350, 34)
        Me.cmdLoadDefaultVolume.Name = "cmdLoadDefaultVolume"
        Me.cmdLoadDefaultVolume.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLoadDefaultVolume.Size = New System.Drawing.Size(170, 28)
        Me.cmdLoadDefaultVolume.TabIndex = 45
        Me.cmdLoadDefaultVolume.Text = "F&ull Volume"
        '
        'txtSize_Z
        '
        Me.txtSize_Z.AcceptsReturn = True
        Me.txtSize_Z.AutoSize = False
        Me.txtSize_Z.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.txtSize_Z.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSize_Z.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSize_Z.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSize_Z.Location = New System.Drawing.Point(260, 100)
        Me.txtSize_Z.MaxLength = 0
        Me.txtSize_Z.Name = "txtSize_Z"
        Me.txtSize_Z.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSize_Z.Size = New System.Drawing.Size(57, 25)
        Me.txtSize_Z.TabIndex = 38
        Me.txtSize_Z.Text = ""
        Me.txtSize_Z.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSize_Y
        '
        Me.txtSize_Y.AcceptsReturn = True
        Me.txtSize_Y.AutoSize = False
        Me.txtSize_Y.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.txtSize_Y.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSize_Y.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSize_Y.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSize_Y.Location = New System.Drawing.Point(260, 68)
        Me.txtSize_Y.MaxLength = 0
        Me.txtSize_Y.Name = "txtSize_Y"
        Me.txtSize_Y.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSize_Y.Size = New System.Drawing.Size(57, 25)
        Me.txtSize_Y.TabIndex = 37
        Me.txtSize_Y.Text = ""
        Me.txtSize_Y.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSize_X
        '
        Me.txtSize_X.AcceptsReturn = True
        Me.txtSize_X.AutoSize = False
        Me.txtSize_X.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.txtSize_X.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSize_X.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSize_X.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSize_X.Location = New System.Drawing.Point(260, 36)
        Me.txtSize_X.MaxLength = 0
        Me.txtSize_X.Name = "txtSize_X"
        Me.txtSize_X.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSize_X.Size = New System.Drawing.Size(57, 25)
        Me.txtSize_X.TabIndex = 36
        Me.txtSize_X.Text = ""
        Me.txtSize_X.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtOrigin_Z
        '
        Me.txtOrigin_Z.AcceptsReturn = True
        Me.txtOrigin_Z.AutoSize = False
        Me.txtOrigin_Z.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.txtOrigin_Z.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOrigin_Z.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrigin_Z.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOrigin_Z.Location = New System.Drawing.Point(94, 100)
        Me.txtOrigin_Z.MaxLength = 0
        Me.txtOrigin_Z.Name = "txtOrigin_Z"
        Me.txtOrigin_Z.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOrigin_Z.Size = New System.Drawing.Size(57, 25)
        Me.txtOrigin_Z.TabIndex = 35
        Me.txtOrigin_Z.Text = "1"
        Me.txtOrigin_Z.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtOrigin_Y
        '
        Me.txtOrigin_Y.AcceptsReturn = True
        Me.txtOrigin_Y.AutoSize = False
        Me.txtOrigin_Y.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.txtOrigin_Y.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOrigin_Y.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrigin_Y.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOrigin_Y.Location = New System.Drawing.Point(94, 68)
        Me.txtOrigin_Y.MaxLength = 0
        Me.txtOrigin_Y.Name = "txtOrigin_Y"
        Me.txtOrigin_Y.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOrigin_Y.Size = New System.Drawing.Size(57, 25)
        Me.txtOrigin_Y.TabIndex = 34
        Me.txtOrigin_Y.Text = "1"
        Me.txtOrigin_Y.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtOrigin_X
        '
        Me.txtOrigin_X.AcceptsReturn = True
        Me.txtOrigin_X.AutoSize = False
        Me.txtOrigin_X.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.txtOrigin_X.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOrigin_X.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrigin_X.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOrigin_X.Location = New System.Drawing.Point(94, 36)
        Me.txtOrigin_X.MaxLength = 0
        Me.txtOrigin_X.Name = "txtOrigin_X"
        Me.txtOrigin_X.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOrigin_X.Size = New System.Drawing.Size(57, 25)
        Me.txtOrigin_X.TabIndex = 33
        Me.txtOrigin_X.Text = "1"
        Me.txtOrigin_X.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblZSize
        '
        Me.lblZSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblZSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblZSize.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblZSize.Location = New System.Drawing.Point(186, 100)
        Me.lblZSize.Name = "lblZSize"
        Me.lblZSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblZSize.Size = New System.Drawing.Size(78, 25)
        Me.lblZSize.TabIndex = 44
        Me.lblZSize.Text = "Z-Size:"
        '
        'lblYSize
        '
        Me.lblYSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblYSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblYSize.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYSize.Location = New System.Drawing.Point(186, 68)
        Me.lblYSize.Name = "lblYSize"
        Me.lblYSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblYSize.Size = New System.Drawing.Size(78, 25)
        Me.lblYSize.TabIndex = 43
        Me.lblYSize.Text = "Y-Size:"
        '
        'lblXSize
        '
        Me.lblXSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblXSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblXSize.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXSize.Location = New System.Drawing.Point(186, 36)
        Me.lblXSize.Name = "lblXSize"
        Me.lblXSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblXSize.Size = New System.Drawing.Size(78, 25)
        Me.lblXSize.TabIndex = 42
        Me.lblXSize.Text = "X-Size:"
        '
        'lblZOrigin
        '
        Me.lblZOrigin.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblZOrigin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblZOrigin.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZOrigin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblZOrigin.Location = New System.Drawing.Point(12, 100)
        Me.lblZOrigin.Name = "lblZOrigin"
        Me.lblZOrigin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblZOrigin.Size = New System.Drawing.Size(78, 25)
        Me.lblZOrigin.TabIndex = 41
        Me.lblZOrigin.Text = "Z-Origin:"
        '
        'lblYOrigin
        '
        Me.lblYOrigin.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblYOrigin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblYOrigin.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYOrigin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYOrigin.Location = New System.Drawing.Point(12, 68)
        Me.lblYOrigin.Name = "lblYOrigin"
        Me.lblYOrigin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblYOrigin.Size = New System.Drawing.Size(78, 25)
        Me.lblYOrigin.TabIndex = 40
        Me.lblYOrigin.Text = "Y-Origin:"
        '
        'lblXOrigin
        '
        Me.lblXOrigin.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblXOrigin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblXOrigin.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXOrigin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXOrigin.Location = New System.Drawing.Point(12, 36)
        Me.lblXOrigin.Name = "lblXOrigin"
        Me.lblXOrigin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblXOrigin.Size = New System.Drawing.Size(78, 25)
        Me.lblXOrigin.TabIndex = 39
        Me.lblXOrigin.Text = "X-Origin:"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.Label14)
        Me.Panel6.Location = New System.Drawing.Point(-1, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(536, 22)
        Me.Panel6.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Label14.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(2, 2)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(225, 19)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Subvolume Reconstruction"
        '
        'PanelDetectorBinning
        '
        Me.PanelDetectorBinning.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.PanelDetectorBinning.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelDetectorBinning.Controls.Add(Me.UpDownViewIncrement)
        Me.PanelDetectorBinning.Controls.Add(Me.UpDownYBinSize)
        Me.PanelDetectorBinning.Controls.Add(Me.UpDownXBinSize)
        Me.PanelDetectorBinning.Controls.Add(Me.cmdFullRes)
        Me.PanelDetectorBinning.Controls.Add(Me.cmdHalfRes)
        Me.PanelDetectorBinning.Controls.Add(Me.cmdThumbNail)
        Me.PanelDetectorBinning.Controls.Add(Me.lblViewIncrement)
        Me.PanelDetectorBinning.Controls.Add(Me.lblYBinSize)
        Me.PanelDetectorBinning.Controls.Add(Me.lblXBinSize)
        Me.PanelDetectorBinning.Controls.Add(Me.Panel2)
        Me.PanelDetectorBinning.Location = New System.Drawing.Point(4, 282)
        Me.PanelDetectorBinning.Name = "PanelDetectorBinning"
        Me.PanelDetectorBinning.Size = New System.Drawing.Size(535, 107)
        Me.PanelDetectorBinning.TabIndex = 68
        '
        'UpDownViewIncrement
        '
        Me.UpDownViewIncrement.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.UpDownViewIncrement.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDownViewIncrement.Location = New System.Drawing.Point(409, 36)
        Me.UpDownViewIncrement.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UpDownViewIncrement.Name = "UpDownViewIncrement"
        Me.UpDownViewIncrement.Size = New System.Drawing.Size(56, 25)
        Me.UpDownViewIncrement.TabIndex = 51
        Me.UpDownViewIncrement.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UpDownViewIncrement.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'UpDownYBinSize
        '
        Me.UpDownYBinSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.UpDownYBinSize.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDownYBinSize.Location = New System.Drawing.Point(126, 69)
        Me.UpDownYBinSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UpDownYBinSize.Name = "UpDownYBinSize"
        Me.UpDownYBinSize.Size = New System.Drawing.Size(56, 25)
        Me.UpDownYBinSize.TabIndex = 50
        Me.UpDownYBinSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UpDownYBinSize.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'UpDownXBinSize
        '
        Me.UpDownXBinSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.UpDownXBinSize.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDownXBinSize.Location = New System.Drawing.Point(126, 36)
        Me.UpDownXBinSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UpDownXBinSize.Name = "UpDownXBinSize"
        Me.UpDownXBinSize.Size = New System.Drawing.Size(56, 25)
        Me.UpDownXBinSize.TabIndex = 49
        Me.UpDownXBinSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UpDownXBinSize.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cmdFullRes
        '
        Me.cmdFullRes.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdFullRes.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFullRes.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFullRes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFullRes.Location = New System.Drawing.Point(198, 68)
        Me.cmdFullRes.Name = "cmdFullRes"
        Me.cmdFullRes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFullRes.Size = New System.Drawing.Size(104, 27)
        Me.cmdFullRes.TabIndex = 43
        Me.cmdFullRes.Text = "&Full Res"
        '
        'cmdHalfRes
        '
        Me.cmdHalfRes.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdHalfRes.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHalfRes.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHalfRes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHalfRes.Location = New System.Drawing.Point(307, 68)
        Me.cmdHalfRes.Name = "cmdHalfRes"
        Me.cmdHalfRes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHalfRes.Size = New System.Drawing.Size(104, 27)
        Me.cmdHalfRes.TabIndex = 44
        Me.cmdHalfRes.Text = "&Half Res"
        '
        'cmdThumbNail
        '
        Me.cmdThumbNail.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdThumbNail.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdThumbNail.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdThumbNail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdThumbNail.Location = New System.Drawing.Point(416, 68)
        Me.cmdThumbNail.Name = "cmdThumbNail"
        Me.cmdThumbNail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdThumbNail.Size = New System.Drawing.Size(104, 27)
        Me.cmdThumbNail.TabIndex = 45
        Me.cmdThumbNail.Text = "&Thumbnail"
        '
        'lblViewIncrement
        '
        Me.lblViewIncrement.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblViewIncrement.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblViewIncrement.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblViewIncrement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblViewIncrement.Location = New System.Drawing.Point(253, 36)
        Me.lblViewIncrement.Name = "lblViewIncrement"
        Me.lblViewIncrement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblViewIncrement.Size = New System.Drawing.Size(137, 25)
        Me.lblViewIncrement.TabIndex = 48
        Me.lblViewIncrement.Text = "View Increment:"
        Me.lblViewIncrement.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblYBinSize
        '
        Me.lblYBinSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblYBinSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblYBinSize.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYBinSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYBinSize.Location = New System.Drawing.Point(12, 69)
        Me.lblYBinSize.Name = "lblYBinSize"
        Me.lblYBinSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblYBinSize.Size = New System.Drawing.Size(108, 25)
        Me.lblYBinSize.TabIndex = 47
        Me.lblYBinSize.Text = "Z-Bin Size:"
        Me.lblYBinSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblXBinSize
        '
        Me.lblXBinSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblXBinSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblXBinSize.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXBinSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXBinSize.Location = New System.Drawing.Point(12, 36)
        Me.lblXBinSize.Name = "lblXBinSize"
        Me.lblXBinSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblXBinSize.Size = New System.Drawing.Size(108, 25)
        Me.lblXBinSize.TabIndex = 46
        Me.lblXBinSize.Text = "X/Y-Bin Size:"
        Me.lblXBinSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Location = New System.Drawing.Point(-1, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(536, 22)
        Me.Panel2.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Label19.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(2, 2)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(152, 19)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Detector Binning"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Label13)
        Me.Panel4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel4.Location = New System.Drawing.Point(-1, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(536, 22)
        Me.Panel4.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Label13.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(2, 2)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(228, 19)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Volume Properties"
        '
        'PanelVolumeProperties
        '
        Me.PanelVolumeProperties.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.PanelVolumeProperties.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelVolumeProperties.Controls.Add(Me.Label4)
        Me.PanelVolumeProperties.Controls.Add(Me.Label2)
        Me.PanelVolumeProperties.Controls.Add(Me.Label1)
        Me.PanelVolumeProperties.Controls.Add(Me.lblReconVoxelSize)
        Me.PanelVolumeProperties.Controls.Add(Me.Label6)
        Me.PanelVolumeProperties.Controls.Add(Me.lblOutputVolSize)
        Me.PanelVolumeProperties.Controls.Add(Me.Label8)
        Me.PanelVolumeProperties.Controls.Add(Me.lblMemoryRequired)
        Me.PanelVolumeProperties.Controls.Add(Me.Panel4)
        Me.PanelVolumeProperties.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelVolumeProperties.Location = New System.Drawing.Point(4, 536)
        Me.PanelVolumeProperties.Name = "PanelVolumeProperties"
        Me.PanelVolumeProperties.Size = New System.Drawing.Size(535, 118)
        Me.PanelVolumeProperties.TabIndex = 69
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(474, 85)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(32, 25)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = "MB"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(474, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(32, 25)
        Me.Label2.TabIndex = 55
        Me.Label2.Text = "MB"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(13, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(220, 25)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "Reconstruction Voxel Size:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblReconVoxelSize
        '
        Me.lblReconVoxelSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblReconVoxelSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReconVoxelSize.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReconVoxelSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReconVoxelSize.Location = New System.Drawing.Point(211, 31)
        Me.lblReconVoxelSize.Name = "lblReconVoxelSize"
        Me.lblReconVoxelSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReconVoxelSize.Size = New System.Drawing.Size(311, 25)
        Me.lblReconVoxelSize.TabIndex = 53
        Me.lblReconVoxelSize.Text = "0.000 mm  x  0.000 mm  x  0.000 mm"
        Me.lblReconVoxelSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(13, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(220, 25)
        Me.Label6.TabIndex = 52
        Me.Label6.Text = "Output Volume Size:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOutputVolSize
        '
        Me.lblOutputVolSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblOutputVolSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOutputVolSize.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutputVolSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOutputVolSize.Location = New System.Drawing.Point(289, 58)
        Me.lblOutputVolSize.Name = "lblOutputVolSize"
        Me.lblOutputVolSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOutputVolSize.Size = New System.Drawing.Size(177, 25)
        Me.lblOutputVolSize.TabIndex = 51
        Me.lblOutputVolSize.Text = "0"
        Me.lblOutputVolSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(13, 85)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(220, 25)
        Me.Label8.TabIndex = 50
        Me.Label8.Text = "Memory Required:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMemoryRequired
        '
        Me.lblMemoryRequired.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblMemoryRequired.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMemoryRequired.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMemoryRequired.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMemoryRequired.Location = New System.Drawing.Point(289, 85)
        Me.lblMemoryRequired.Name = "lblMemoryRequired"
        Me.lblMemoryRequired.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMemoryRequired.Size = New System.Drawing.Size(177, 25)
        Me.lblMemoryRequired.TabIndex = 49
        Me.lblMemoryRequired.Text = "0"
        Me.lblMemoryRequired.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PanelVolumeOptions
        '
        Me.PanelVolumeOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.PanelVolumeOptions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelVolumeOptions.Controls.Add(Me.GroupBox1)
        Me.PanelVolumeOptions.Controls.Add(Me.cmdAdvanced)
        Me.PanelVolumeOptions.Controls.Add(Me.cmdCleanUp)
        Me.PanelVolumeOptions.Controls.Add(Me.cmdViewMiniVol)
        Me.PanelVolumeOptions.Controls.Add(Me.chkByteVol)
        Me.PanelVolumeOptions.Controls.Add(Me.chkMiniVol)
        Me.PanelVolumeOptions.Controls.Add(Me.Panel9)
        Me.PanelVolumeOptions.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelVolumeOptions.Location = New System.Drawing.Point(4, 395)
        Me.PanelVolumeOptions.Name = "PanelVolumeOptions"
        Me.PanelVolumeOptions.Size = New System.Drawing.Size(535, 135)
        Me.PanelVolumeOptions.TabIndex = 70
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.chkQueue)
        Me.GroupBox1.Controls.Add(Me.btnJobManager)
        Me.GroupBox1.Location = New System.Drawing.Point(161, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(182, 98)
        Me.GroupBox1.TabIndex = 68
        Me.GroupBox1.TabStop = False
        '
        'chkQueue
        '
        Me.chkQueue.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkQueue.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkQueue.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkQueue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkQueue.Location = New System.Drawing.Point(31, 22)
        Me.chkQueue.Name = "chkQueue"
        Me.chkQueue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkQueue.Size = New System.Drawing.Size(121, 25)
        Me.chkQueue.TabIndex = 70
        Me.chkQueue.Text = "Append Job"
        '
        'btnJobManager
        '
        Me.btnJobManager.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnJobManager.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnJobManager.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnJobManager.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnJobManager.Location = New System.Drawing.Point(18, 54)
        Me.btnJobManager.Name = "btnJobManager"
        Me.btnJobManager.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnJobManager.Size = New System.Drawing.Size(147, 28)
        Me.btnJobManager.TabIndex = 69
        Me.btnJobManager.Text = "Job Manager"
        '
        'cmdAdvanced
        '
        Me.cmdAdvanced.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdAdvanced.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdvanced.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdvanced.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdvanced.Location = New System.Drawing.Point(357, 31)
        Me.cmdAdvanced.Name = "cmdAdvanced"
        Me.cmdAdvanced.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdvanced.Size = New System.Drawing.Size(161, 28)
        Me.cmdAdvanced.TabIndex = 66
        Me.cmdAdvanced.Text = "&Advanced"
        '
        'cmdCleanUp
        '
        Me.cmdCleanUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdCleanUp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCleanUp.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCleanUp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCleanUp.Location = New System.Drawing.Point(357, 63)
        Me.cmdCleanUp.Name = "cmdCleanUp"
        Me.cmdCleanUp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCleanUp.Size = New System.Drawing.Size(161, 28)
        Me.cmdCleanUp.TabIndex = 65
        Me.cmdCleanUp.Text = "Cl&ean Up"
        '
        'cmdViewMiniVol
        '
        Me.cmdViewMiniVol.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdViewMiniVol.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdViewMiniVol.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdViewMiniVol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdViewMiniVol.Location = New System.Drawing.Point(357, 96)
        Me.cmdViewMiniVol.Name = "cmdViewMiniVol"
        Me.cmdViewMiniVol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdViewMiniVol.Size = New System.Drawing.Size(161, 28)
        Me.cmdViewMiniVol.TabIndex = 64
        Me.cmdViewMiniVol.Text = "&View Last Volume"
        '
        'chkByteVol
        '
        Me.chkByteVol.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkByteVol.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkByteVol.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkByteVol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkByteVol.Location = New System.Drawing.Point(26, 81)
        Me.chkByteVol.Name = "chkByteVol"
        Me.chkByteVol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkByteVol.Size = New System.Drawing.Size(128, 25)
        Me.chkByteVol.TabIndex = 22
        Me.chkByteVol.Text = "Byte Volume"
        '
        'chkMiniVol
        '
        Me.chkMiniVol.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkMiniVol.Checked = True
        Me.chkMiniVol.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMiniVol.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMiniVol.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMiniVol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMiniVol.Location = New System.Drawing.Point(26, 49)
        Me.chkMiniVol.Name = "chkMiniVol"
        Me.chkMiniVol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMiniVol.Size = New System.Drawing.Size(128, 25)
        Me.chkMiniVol.TabIndex = 21
        Me.chkMiniVol.Text = "Mini Volume"
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.Label23)
        Me.Panel9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel9.Location = New System.Drawing.Point(-1, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(536, 22)
        Me.Panel9.TabIndex = 0
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Label23.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(2, 2)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(228, 19)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "Volume Options"
        '
        'PanelStatus
        '
        Me.PanelStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.PanelStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelStatus.Controls.Add(Me.lblTimeRemaining)
        Me.PanelStatus.Controls.Add(Me.lblStatusMessage)
        Me.PanelStatus.Controls.Add(Me.ProgressBar)
        Me.PanelStatus.Controls.Add(Me.lblPercentDone)
        Me.PanelStatus.Controls.Add(Me.Panel11)
        Me.PanelStatus.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelStatus.Location = New System.Drawing.Point(4, 660)
        Me.PanelStatus.Name = "PanelStatus"
        Me.PanelStatus.Size = New System.Drawing.Size(366, 86)
        Me.PanelStatus.TabIndex = 71
        '
        'lblTimeRemaining
        '
        Me.lblTimeRemaining.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblTimeRemaining.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeRemaining.Location = New System.Drawing.Point(250, 60)
        Me.lblTimeRemaining.Name = "lblTimeRemaining"
        Me.lblTimeRemaining.Size = New System.Drawing.Size(105, 16)
        Me.lblTimeRemaining.TabIndex = 64
        Me.lblTimeRemaining.Text = "Time"
        Me.lblTimeRemaining.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStatusMessage
        '
        Me.lblStatusMessage.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblStatusMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStatusMessage.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusMessage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStatusMessage.Location = New System.Drawing.Point(18, 60)
        Me.lblStatusMessage.Name = "lblStatusMessage"
        Me.lblStatusMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStatusMessage.Size = New System.Drawing.Size(240, 17)
        Me.lblStatusMessage.TabIndex = 63
        Me.lblStatusMessage.Text = "Status"
        '
        'ProgressBar
        '
        Me.ProgressBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(193, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.ProgressBar.BarColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.ProgressBar.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ProgressBar.FillStyle = ColorProgressBar.ColorProgressBar.FillStyles.None
        Me.ProgressBar.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProgressBar.Location = New System.Drawing.Point(16, 33)
        Me.ProgressBar.Maximum = 100
        Me.ProgressBar.Minimum = 0
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(275, 22)
        Me.ProgressBar.Step = 10
        Me.ProgressBar.TabIndex = 65
        Me.ProgressBar.Value = 0
        '
        'lblPercentDone
        '
        Me.lblPercentDone.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblPercentDone.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPercentDone.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercentDone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPercentDone.Location = New System.Drawing.Point(299, 36)
        Me.lblPercentDone.Name = "lblPercentDone"
        Me.lblPercentDone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPercentDone.Size = New System.Drawing.Size(56, 16)
        Me.lblPercentDone.TabIndex = 62
        Me.lblPercentDone.Text = "100 %"
        Me.lblPercentDone.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Controls.Add(Me.lblStatusLabel)
        Me.Panel11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel11.Location = New System.Drawing.Point(-1, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(536, 22)
        Me.Panel11.TabIndex = 0
        '
        'lblStatusLabel
        '
        Me.lblStatusLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lblStatusLabel.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.lblStatusLabel.Location = New System.Drawing.Point(2, 2)
        Me.lblStatusLabel.Name = "lblStatusLabel"
        Me.lblStatusLabel.Size = New System.Drawing.Size(314, 19)
        Me.lblStatusLabel.TabIndex = 0
        Me.lblStatusLabel.Text = "Status"
        '
        'MainForm
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(544, 749)
        Me.Controls.Add(Me.PanelStatus)
        Me.Controls.Add(Me.PanelVolumeOptions)
        Me.Controls.Add(Me.PanelVolumeProperties)
        Me.Controls.Add(Me.PanelDetectorBinning)
        Me.Controls.Add(Me.PanelSubvolumeRecon)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdQuit)
        Me.Controls.Add(Me.cmdCorrect)
        Me.Controls.Add(Me.cmdLoadScan)
        Me.Controls.Add(Me.ImageCorrection)
        Me.Controls.Add(Me.lblSubjectName)
        Me.Controls.Add(Me.lblSubjectDescription)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(552, 783)
        Me.MinimumSize = New System.Drawing.Size(552, 783)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "eXplore Reconstruction Utility - Contoso Imaging"
        CType(Me.ImageCorrection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.PanelSubvolumeRecon.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.PanelDetectorBinning.ResumeLayout(False)
        CType(Me.UpDownViewIncrement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UpDownYBinSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UpDownXBinSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.PanelVolumeProperties.ResumeLayout(False)
        Me.PanelVolumeOptions.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.PanelStatus.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
