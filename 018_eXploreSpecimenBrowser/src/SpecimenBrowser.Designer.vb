Partial Class SpecimenBrowser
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
	Public WithEvents btnNewScan As System.Windows.Forms.Button
	Friend WithEvents gbxInfo As System.Windows.Forms.GroupBox
	Public WithEvents lblExposureTime As System.Windows.Forms.Label
	Public WithEvents lblDiskLocation_Label As System.Windows.Forms.Label
	Public WithEvents lblDiskSpaceUsed As System.Windows.Forms.Label
	Public WithEvents lblMA As System.Windows.Forms.Label
	Public WithEvents lblDiskLocation As System.Windows.Forms.Label
	Public WithEvents lblDiskSpaceFree As System.Windows.Forms.Label
	Public WithEvents lblDiskPercentFree As System.Windows.Forms.Label
    Friend WithEvents lvVolumes As AxMSComctlLib.AxListView
    Public WithEvents lbl_SystemType As System.Windows.Forms.Label
    Public WithEvents lbl_ProtocolName As System.Windows.Forms.Label
    Public WithEvents lbl_Date As System.Windows.Forms.Label
    Public WithEvents lbl_Time As System.Windows.Forms.Label
    Public WithEvents lbl_KV As System.Windows.Forms.Label
    Friend WithEvents panelGE As System.Windows.Forms.Panel
    Public WithEvents lbl_MA As System.Windows.Forms.Label
    Public WithEvents lbl_NumberOfViews As System.Windows.Forms.Label
    Public WithEvents lblSubjectName As System.Windows.Forms.Label
    Public WithEvents lbl_FramesAveraged As System.Windows.Forms.Label
    Public WithEvents lblSubjectDescription As System.Windows.Forms.Label
    Public WithEvents lbl_AngleOfIncrement As System.Windows.Forms.Label
    Public WithEvents lbl_ExposureTime As System.Windows.Forms.Label
    Public WithEvents lbl_DetectorPosition As System.Windows.Forms.Label
    Public WithEvents lbl_ObjectPosition As System.Windows.Forms.Label
    Friend WithEvents TreeView As System.Windows.Forms.TreeView
    Public WithEvents lbl_Binning As System.Windows.Forms.Label
    Public WithEvents lbl_Resolution As System.Windows.Forms.Label
    Public WithEvents lblSystemType As System.Windows.Forms.Label
    Public WithEvents lblDate As System.Windows.Forms.Label
    Public WithEvents lblObjectPosition As System.Windows.Forms.Label
    Public WithEvents lblDetectorPosition As System.Windows.Forms.Label
    Public WithEvents lblProtocolName As System.Windows.Forms.Label
    Public WithEvents lblAngleOfIncrement As System.Windows.Forms.Label
    Public WithEvents cmdQuit As System.Windows.Forms.Button
    Public WithEvents lblFramesAveraged As System.Windows.Forms.Label
    Public WithEvents lblNumberOfViews As System.Windows.Forms.Label
    Public WithEvents lblKV As System.Windows.Forms.Label
    Public WithEvents lblResolution As System.Windows.Forms.Label
    Public WithEvents lblBinning As System.Windows.Forms.Label
    Public WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Public WithEvents lbl_DetectorSpacing As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblDetectorSpacing As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lbl_BedPosition As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents lblBedPosition As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents lblAppName As System.Windows.Forms.Label
    Public WithEvents cmdExplore As System.Windows.Forms.Button
    Friend WithEvents panelDiskInfo As System.Windows.Forms.Panel
    Public WithEvents cmdQueueManager As System.Windows.Forms.Button
    Public WithEvents cmdTORBETORBeam As System.Windows.Forms.Button
    Public WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents panelVolumes As System.Windows.Forms.Panel
    Public WithEvents cmdFolders As System.Windows.Forms.Button
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents panelScanInfo As System.Windows.Forms.Panel
    Friend WithEvents btnScanInfo As System.Windows.Forms.Button
    Friend WithEvents btnDiskInfo As System.Windows.Forms.Button
    Friend WithEvents btnVolumes As System.Windows.Forms.Button
    Public WithEvents ToolTip As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SpecimenBrowser))
        Me.btnNewScan = New System.Windows.Forms.Button()
        Me.gbxInfo = New System.Windows.Forms.GroupBox()
        Me.lblExposureTime = New System.Windows.Forms.Label()
        Me.lblDiskLocation_Label = New System.Windows.Forms.Label()
        Me.lblDiskSpaceUsed = New System.Windows.Forms.Label()
        Me.lblMA = New System.Windows.Forms.Label()
        Me.lblDiskLocation = New System.Windows.Forms.Label()
        Me.lblDiskSpaceFree = New System.Windows.Forms.Label()
        Me.lblDiskPercentFree = New System.Windows.Forms.Label()
        Me.lvVolumes = New AxMSComctlLib.AxListView()
        Me.lbl_SystemType = New System.Windows.Forms.Label()
        Me.lbl_ProtocolName = New System.Windows.Forms.Label()
        Me.lbl_Date = New System.Windows.Forms.Label()
        Me.lbl_Time = New System.Windows.Forms.Label()
        Me.lbl_KV = New System.Windows.Forms.Label()
        Me.panelGE = New System.Windows.Forms.Panel()
        Me.lbl_MA = New System.Windows.Forms.Label()
        Me.lbl_NumberOfViews = New System.Windows.Forms.Label()
        Me.lblSubjectName = New System.Windows.Forms.Label()
        Me.lbl_FramesAveraged = New System.Windows.Forms.Label()
        Me.lblSubjectDescription = New System.Windows.Forms.Label()
        Me.lbl_AngleOfIncrement = New System.Windows.Forms.Label()
        Me.lbl_ExposureTime = New System.Windows.Forms.Label()
        Me.lbl_DetectorPosition = New System.Windows.Forms.Label()
        Me.lbl_ObjectPosition = New System.Windows.Forms.Label()
        Me.TreeView = New System.Windows.Forms.TreeView()
        Me.lbl_Binning = New System.Windows.Forms.Label()
        Me.lbl_Resolution = New System.Windows.Forms.Label()
        Me.lblSystemType = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblObjectPosition = New System.Windows.Forms.Label()
        Me.lblDetectorPosition = New System.Windows.Forms.Label()
        Me.lblProtocolName = New System.Windows.Forms.Label()
        Me.lblAngleOfIncrement = New System.Windows.Forms.Label()
        Me.cmdQuit = New System.Windows.Forms.Button()
        Me.lblFramesAveraged = New System.Windows.Forms.Label()
        Me.lblNumberOfViews = New System.Windows.Forms.Label()
        Me.lblKV = New System.Windows.Forms.Label()
        Me.lblResolution = New System.Windows.Forms.Label()
        Me.lblBinning = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.lbl_DetectorSpacing = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDetectorSpacing = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_BedPosition = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblBedPosition = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblAppName = New System.Windows.Forms.Label()
        Me.cmdExplore = New System.Windows.Forms.Button()
        Me.panelDiskInfo = New System.Windows.Forms.Panel()
        Me.cmdQueueManager = New System.Windows.Forms.Button()
        Me.cmdTORBETORBeam = New System.Windows.Forms.Button()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.panelVolumes = New System.Windows.Forms.Panel()
        Me.cmdFolders = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.panelScanInfo = New System.Windows.Forms.Panel()
        Me.btnScanInfo = New System.Windows.Forms.Button()
        Me.btnDiskInfo = New System.Windows.Forms.Button()
        Me.btnVolumes = New System.Windows.Forms.Button()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.gbxInfo.SuspendLayout()
        CType(Me.lvVolumes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelGE.SuspendLayout()
        Me.panelDiskInfo.SuspendLayout()
        Me.panelVolumes.SuspendLayout()
        Me.panelScanInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnNewScan
        '
        Me.btnNewScan.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnNewScan.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnNewScan.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNewScan.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnNewScan.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNewScan.Location = New System.Drawing.Point(3, 136)
        Me.btnNewScan.Name = "btnNewScan"
        Me.btnNewScan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnNewScan.Size = New System.Drawing.Size(233, 45)
        Me.btnNewScan.TabIndex = 30
        Me.btnNewScan.Text = "New Scan"
        Me.btnNewScan.UseVisualStyleBackColor = False
        '
        'gbxInfo
        '
        Me.gbxInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelDiskInfo.Controls.Add(Me.lblDiskLocation_Label)
        Me.panelDiskInfo.Controls.Add(Me.lblDiskSpaceUsed)
        Me.panelDiskInfo.Controls.Add(Me.lblDiskLocation)
        Me.panelDiskInfo.Controls.Add(Me.lblDiskSpaceFree)
        Me.panelDiskInfo.Controls.Add(Me.lblDiskPercentFree)
        Me.gbxInfo.Location = New System.Drawing.Point(467, 82)
        Me.gbxInfo.Name = "gbxInfo"
        Me.gbxInfo.Size = New System.Drawing.Size(512, 527)
        Me.gbxInfo.TabIndex = 55
        Me.gbxInfo.TabStop = False
        '
        'lblExposureTime
        '
        Me.lblExposureTime.BackColor = System.Drawing.Color.Transparent
        Me.lblExposureTime.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblExposureTime.Location = New System.Drawing.Point(96, 151)
        Me.lblExposureTime.Name = "lblExposureTime"
        Me.lblExposureTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblExposureTime.Size = New System.Drawing.Size(267, 16)
        Me.lblExposureTime.TabIndex = 65
        '
        'lblDiskLocation_Label
        '
        Me.lblDiskLocation_Label.AutoSize = True
        Me.lblDiskLocation_Label.BackColor = System.Drawing.Color.Transparent
        Me.lblDiskLocation_Label.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblDiskLocation_Label.Location = New System.Drawing.Point(15, 35)
        Me.lblDiskLocation_Label.Name = "lblDiskLocation_Label"
        Me.lblDiskLocation_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDiskLocation_Label.Size = New System.Drawing.Size(83, 16)
        Me.lblDiskLocation_Label.TabIndex = 60
        Me.lblDiskLocation_Label.Text = "Disk Location :"
        Me.lblDiskLocation_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDiskSpaceUsed
        '
        Me.lblDiskSpaceUsed.BackColor = System.Drawing.Color.Transparent
        Me.lblDiskSpaceUsed.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblDiskSpaceUsed.Location = New System.Drawing.Point(223, 90)
        Me.lblDiskSpaceUsed.Name = "lblDiskSpaceUsed"
        Me.lblDiskSpaceUsed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDiskSpaceUsed.Size = New System.Drawing.Size(267, 16)
        Me.lblDiskSpaceUsed.TabIndex = 59
        '
        'lblMA
        '
        Me.lblMA.BackColor = System.Drawing.Color.Transparent
        Me.lblMA.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblMA.Location = New System.Drawing.Point(96, 131)
        Me.lblMA.Name = "lblMA"
        Me.lblMA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMA.Size = New System.Drawing.Size(267, 16)
        Me.lblMA.TabIndex = 64
        '
        'lblDiskLocation
        '
        Me.lblDiskLocation.BackColor = System.Drawing.Color.Transparent
        Me.lblDiskLocation.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblDiskLocation.Location = New System.Drawing.Point(122, 34)
        Me.lblDiskLocation.Name = "lblDiskLocation"
        Me.lblDiskLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDiskLocation.Size = New System.Drawing.Size(368, 17)
        Me.lblDiskLocation.TabIndex = 61
        '
        'lblDiskSpaceFree
        '
        Me.lblDiskSpaceFree.BackColor = System.Drawing.Color.Transparent
        Me.lblDiskSpaceFree.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblDiskSpaceFree.Location = New System.Drawing.Point(223, 65)
        Me.lblDiskSpaceFree.Name = "lblDiskSpaceFree"
        Me.lblDiskSpaceFree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDiskSpaceFree.Size = New System.Drawing.Size(267, 16)
        Me.lblDiskSpaceFree.TabIndex = 62
        '
        'lblDiskPercentFree
        '
        Me.lblDiskPercentFree.BackColor = System.Drawing.Color.Transparent
        Me.lblDiskPercentFree.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblDiskPercentFree.Location = New System.Drawing.Point(223, 115)
        Me.lblDiskPercentFree.Name = "lblDiskPercentFree"
        Me.lblDiskPercentFree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDiskPercentFree.Size = New System.Drawing.Size(267, 17)
        Me.lblDiskPercentFree.TabIndex = 63
        '
        'lvVolumes
        '
        Me.lvVolumes.Location = New System.Drawing.Point(11, 158)
        Me.lvVolumes.Name = "lvVolumes"
        Me.lvVolumes.OcxState = CType(resources.GetObject("lvVolumes.OcxState"), System.Windows.Forms.AxHost.State)
        Me.lvVolumes.Size = New System.Drawing.Size(485, 338)
        Me.lvVolumes.ShowItemToolTips = True
        Me.lvVolumes.TabIndex = 5
        Me.ToolTip.SetToolTip(Me.lvVolumes, "Double click to open image.")
        '
        'lbl_SystemType
        '
        Me.lbl_SystemType.AutoSize = True
        Me.lbl_SystemType.BackColor = System.Drawing.Color.Transparent
        Me.lbl_SystemType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lbl_SystemType.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lbl_SystemType.Location = New System.Drawing.Point(9, 4)
        Me.lbl_SystemType.Name = "lbl_SystemType"
        Me.lbl_SystemType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_SystemType.Size = New System.Drawing.Size(83, 16)
        Me.lbl_SystemType.TabIndex = 26
        Me.lbl_SystemType.Text = "System Type :"
        Me.lbl_SystemType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_ProtocolName
        '
        Me.lbl_ProtocolName.AutoSize = True
        Me.lbl_ProtocolName.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ProtocolName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lbl_ProtocolName.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lbl_ProtocolName.Location = New System.Drawing.Point(7, 25)
        Me.lbl_ProtocolName.Name = "lbl_ProtocolName"
        Me.lbl_ProtocolName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_ProtocolName.Size = New System.Drawing.Size(89, 16)
        Me.lbl_ProtocolName.TabIndex = 24
        Me.lbl_ProtocolName.Text = "Protocol Name :"
        Me.lbl_ProtocolName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Date
        '
        Me.lbl_Date.AutoSize = True
        Me.lbl_Date.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Date.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lbl_Date.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lbl_Date.Location = New System.Drawing.Point(73, 46)
        Me.lbl_Date.Name = "lbl_Date"
        Me.lbl_Date.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_Date.Size = New System.Drawing.Size(36, 16)
        Me.lbl_Date.TabIndex = 42
        Me.lbl_Date.Text = "Date :"
        Me.lbl_Date.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Time
        '
        Me.lbl_Time.AutoSize = True
        Me.lbl_Time.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Time.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lbl_Time.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lbl_Time.Location = New System.Drawing.Point(269, 46)
        Me.lbl_Time.Name = "lbl_Time"
        Me.lbl_Time.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_Time.Size = New System.Drawing.Size(33, 16)
        Me.lbl_Time.TabIndex = 41
        Me.lbl_Time.Text = "Time :"
        Me.lbl_Time.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_KV
        '
        Me.lbl_KV.AutoSize = True
        Me.lbl_KV.BackColor = System.Drawing.Color.Transparent
        Me.lbl_KV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lbl_KV.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lbl_KV.Location = New System.Drawing.Point(29, 110)
        Me.lbl_KV.Name = "lbl_KV"
        Me.lbl_KV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_KV.Size = New System.Drawing.Size(67, 16)
        Me.lbl_KV.TabIndex = 29
        Me.lbl_KV.Text = "Voltage (kV) :"
        Me.lbl_KV.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panelGE
        '
        Me.panelScanInfo.Controls.Add(Me.lbl_MA)
        Me.panelScanInfo.Controls.Add(Me.lbl_NumberOfViews)
        Me.Controls.Add(Me.lblSubjectName)
        Me.panelScanInfo.Controls.Add(Me.lbl_FramesAveraged)
        Me.Controls.Add(Me.lblSubjectDescription)
        Me.panelScanInfo.Controls.Add(Me.lbl_AngleOfIncrement)
        Me.panelScanInfo.Controls.Add(Me.lbl_ExposureTime)
        Me.panelScanInfo.Controls.Add(Me.lbl_DetectorPosition)
        Me.panelScanInfo.Controls.Add(Me.lbl_ObjectPosition)
        Me.Controls.Add(Me.TreeView)
        Me.panelScanInfo.Controls.Add(Me.lbl_Binning)
        Me.panelScanInfo.Controls.Add(Me.lbl_Resolution)
        Me.panelScanInfo.Controls.Add(Me.lblSystemType)
        Me.panelScanInfo.Controls.Add(Me.lblDetectorPosition)
        Me.panelScanInfo.Controls.Add(Me.lblProtocolName)
        Me.panelScanInfo.Controls.Add(Me.lblAngleOfIncrement)
        Me.Controls.Add(Me.cmdQuit)
        Me.panelScanInfo.Controls.Add(Me.lbl_SystemType)
        Me.panelScanInfo.Controls.Add(Me.lbl_ProtocolName)
        Me.panelScanInfo.Controls.Add(Me.lbl_Date)
        Me.panelScanInfo.Controls.Add(Me.lbl_Time)
        Me.panelScanInfo.Controls.Add(Me.lbl_KV)
        Me.panelScanInfo.Controls.Add(Me.lblFramesAveraged)
        Me.panelScanInfo.Controls.Add(Me.lblNumberOfViews)
        Me.panelScanInfo.Controls.Add(Me.lblResolution)
        Me.panelScanInfo.Controls.Add(Me.lblTime)
        Me.panelScanInfo.Controls.Add(Me.lbl_DetectorSpacing)
        Me.panelScanInfo.Controls.Add(Me.Label1)
        Me.panelScanInfo.Controls.Add(Me.lblDetectorSpacing)
        Me.panelScanInfo.Controls.Add(Me.Label2)
        Me.panelScanInfo.Controls.Add(Me.lbl_BedPosition)
        Me.panelScanInfo.Controls.Add(Me.Label15)
        Me.panelScanInfo.Controls.Add(Me.Label3)
        Me.panelScanInfo.Controls.Add(Me.lblDate)
        Me.panelScanInfo.Controls.Add(Me.lblObjectPosition)
        Me.panelScanInfo.Controls.Add(Me.lblKV)
        Me.panelScanInfo.Controls.Add(Me.lblBinning)
        Me.panelScanInfo.Controls.Add(Me.lblBedPosition)
        Me.panelScanInfo.Controls.Add(Me.lblExposureTime)
        Me.panelScanInfo.Controls.Add(Me.lblMA)
        Me.panelGE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panelGE.Location = New System.Drawing.Point(3, 36)
        Me.panelGE.Name = "panelGE"
        Me.panelGE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.panelGE.Size = New System.Drawing.Size(337, 184)
        Me.panelGE.TabIndex = 56
        '
        'lbl_MA
        '
        Me.lbl_MA.AutoSize = True
        Me.lbl_MA.BackColor = System.Drawing.Color.Transparent
        Me.lbl_MA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lbl_MA.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lbl_MA.Location = New System.Drawing.Point(25, 130)
        Me.lbl_MA.Name = "lbl_MA"
        Me.lbl_MA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_MA.Size = New System.Drawing.Size(71, 16)
        Me.lbl_MA.TabIndex = 26
        Me.lbl_MA.Text = "Current (uA) :"
        Me.lbl_MA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_NumberOfViews
        '
        Me.lbl_NumberOfViews.AutoSize = True
        Me.lbl_NumberOfViews.BackColor = System.Drawing.Color.Transparent
        Me.lbl_NumberOfViews.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lbl_NumberOfViews.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lbl_NumberOfViews.Location = New System.Drawing.Point(222, 110)
        Me.lbl_NumberOfViews.Name = "lbl_NumberOfViews"
        Me.lbl_NumberOfViews.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_NumberOfViews.Size = New System.Drawing.Size(88, 16)
        Me.lbl_NumberOfViews.TabIndex = 23
        Me.lbl_NumberOfViews.Text = "e number of views :"
        Me.lbl_NumberOfViews.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSubjectName
        '
        Me.lblSubjectName.BackColor = System.Drawing.Color.Transparent
        Me.lblSubjectName.Location = New System.Drawing.Point(344, 3)
        Me.lblSubjectName.Name = "lblSubjectName"
        Me.lblSubjectName.Size = New System.Drawing.Size(11, 16)
        Me.lblSubjectName.TabIndex = 58
        Me.lblSubjectName.Text = "-"
        '
        'lbl_FramesAveraged
        '
        Me.lbl_FramesAveraged.AutoSize = True
        Me.lbl_FramesAveraged.BackColor = System.Drawing.Color.Transparent
        Me.lbl_FramesAveraged.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lbl_FramesAveraged.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lbl_FramesAveraged.Location = New System.Drawing.Point(204, 126)
        Me.lbl_FramesAveraged.Name = "lbl_FramesAveraged"
        Me.lbl_FramesAveraged.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_FramesAveraged.Size = New System.Drawing.Size(106, 16)
        Me.lbl_FramesAveraged.TabIndex = 25
        Me.lbl_FramesAveraged.Text = "Number of frames :"
        Me.lbl_FramesAveraged.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSubjectDescription
        '
        Me.lblSubjectDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblSubjectDescription.Location = New System.Drawing.Point(344, 25)
        Me.lblSubjectDescription.Name = "lblSubjectDescription"
        Me.lblSubjectDescription.Size = New System.Drawing.Size(328, 78)
        Me.lblSubjectDescription.TabIndex = 57
        '
        'lbl_AngleOfIncrement
        '
        Me.lbl_AngleOfIncrement.AutoSize = True
        Me.lbl_AngleOfIncrement.BackColor = System.Drawing.Color.Transparent
        Me.lbl_AngleOfIncrement.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lbl_AngleOfIncrement.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lbl_AngleOfIncrement.Location = New System.Drawing.Point(183, 146)
        Me.lbl_AngleOfIncrement.Name = "lbl_AngleOfIncrement"
        Me.lbl_AngleOfIncrement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_AngleOfIncrement.Size = New System.Drawing.Size(128, 16)
        Me.lbl_AngleOfIncrement.TabIndex = 44
        Me.lbl_AngleOfIncrement.Text = "Angle increment (deg) :"
        Me.lbl_AngleOfIncrement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_ExposureTime
        '
        Me.lbl_ExposureTime.AutoSize = True
        Me.lbl_ExposureTime.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ExposureTime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lbl_ExposureTime.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lbl_ExposureTime.Location = New System.Drawing.Point(14, 150)
        Me.lbl_ExposureTime.Name = "lbl_ExposureTime"
        Me.lbl_ExposureTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_ExposureTime.Size = New System.Drawing.Size(82, 16)
        Me.lbl_ExposureTime.TabIndex = 27
        Me.lbl_ExposureTime.Text = "Exposure Time :"
        Me.lbl_ExposureTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_DetectorPosition
        '
        Me.lbl_DetectorPosition.AutoSize = True
        Me.lbl_DetectorPosition.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DetectorPosition.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lbl_DetectorPosition.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lbl_DetectorPosition.Location = New System.Drawing.Point(227, 165)
        Me.lbl_DetectorPosition.Name = "lbl_DetectorPosition"
        Me.lbl_DetectorPosition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_DetectorPosition.Size = New System.Drawing.Size(83, 16)
        Me.lbl_DetectorPosition.TabIndex = 31
        Me.lbl_DetectorPosition.Text = "Detector Pos. :"
        Me.lbl_DetectorPosition.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_ObjectPosition
        '
        Me.lbl_ObjectPosition.AutoSize = True
        Me.lbl_ObjectPosition.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ObjectPosition.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lbl_ObjectPosition.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lbl_ObjectPosition.Location = New System.Drawing.Point(38, 166)
        Me.lbl_ObjectPosition.Name = "lbl_ObjectPosition"
        Me.lbl_ObjectPosition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_ObjectPosition.Size = New System.Drawing.Size(59, 16)
        Me.lbl_ObjectPosition.TabIndex = 30
        Me.lbl_ObjectPosition.Text = "Object Pos. :"
        Me.lbl_ObjectPosition.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TreeView
        '
        Me.TreeView.BackColor = System.Drawing.SystemColors.Window
        Me.TreeView.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.TreeView.ImageIndex = 0
        Me.TreeView.Location = New System.Drawing.Point(0, 223)
        Me.TreeView.Name = "TreeView"
        Me.TreeView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TreeView.SelectedImageIndex = 0
        Me.TreeView.ShowLines = False
        Me.TreeView.Size = New System.Drawing.Size(338, 290)
        Me.TreeView.TabIndex = 22
        '
        'lbl_Binning
        '
        Me.lbl_Binning.AutoSize = True
        Me.lbl_Binning.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Binning.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lbl_Binning.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lbl_Binning.Location = New System.Drawing.Point(44, 95)
        Me.lbl_Binning.Name = "lbl_Binning"
        Me.lbl_Binning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_Binning.Size = New System.Drawing.Size(52, 16)
        Me.lbl_Binning.TabIndex = 28
        Me.lbl_Binning.Text = "Binning :"
        Me.lbl_Binning.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Resolution
        '
        Me.lbl_Resolution.AutoSize = True
        Me.lbl_Resolution.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Resolution.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lbl_Resolution.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lbl_Resolution.Location = New System.Drawing.Point(248, 95)
        Me.lbl_Resolution.Name = "lbl_Resolution"
        Me.lbl_Resolution.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_Resolution.Size = New System.Drawing.Size(62, 16)
        Me.lbl_Resolution.TabIndex = 43
        Me.lbl_Resolution.Text = "Resolution :"
        Me.lbl_Resolution.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSystemType
        '
        Me.lblSystemType.BackColor = System.Drawing.Color.Transparent
        Me.lblSystemType.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblSystemType.Location = New System.Drawing.Point(96, 5)
        Me.lblSystemType.Name = "lblSystemType"
        Me.lblSystemType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSystemType.Size = New System.Drawing.Size(233, 16)
        Me.lblSystemType.TabIndex = 33
        '
        'lblDate
        '
        Me.lblDate.BackColor = System.Drawing.Color.Transparent
        Me.lblDate.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblDate.Location = New System.Drawing.Point(96, 47)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDate.Size = New System.Drawing.Size(93, 16)
        Me.lblDate.TabIndex = 48
        '
        'lblObjectPosition
        '
        Me.lblObjectPosition.BackColor = System.Drawing.Color.Transparent
        Me.lblObjectPosition.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblObjectPosition.Location = New System.Drawing.Point(96, 167)
        Me.lblObjectPosition.Name = "lblObjectPosition"
        Me.lblObjectPosition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblObjectPosition.Size = New System.Drawing.Size(128, 16)
        Me.lblObjectPosition.TabIndex = 54
        '
        'lblDetectorPosition
        '
        Me.lblDetectorPosition.BackColor = System.Drawing.Color.Transparent
        Me.lblDetectorPosition.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblDetectorPosition.Location = New System.Drawing.Point(311, 167)
        Me.lblDetectorPosition.Name = "lblDetectorPosition"
        Me.lblDetectorPosition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDetectorPosition.Size = New System.Drawing.Size(128, 16)
        Me.lblDetectorPosition.TabIndex = 55
        '
        'lblProtocolName
        '
        Me.lblProtocolName.BackColor = System.Drawing.Color.Transparent
        Me.lblProtocolName.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblProtocolName.Location = New System.Drawing.Point(96, 25)
        Me.lblProtocolName.Name = "lblProtocolName"
        Me.lblProtocolName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProtocolName.Size = New System.Drawing.Size(233, 16)
        Me.lblProtocolName.TabIndex = 34
        '
        'lblAngleOfIncrement
        '
        Me.lblAngleOfIncrement.BackColor = System.Drawing.Color.Transparent
        Me.lblAngleOfIncrement.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblAngleOfIncrement.Location = New System.Drawing.Point(311, 149)
        Me.lblAngleOfIncrement.Name = "lblAngleOfIncrement"
        Me.lblAngleOfIncrement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAngleOfIncrement.Size = New System.Drawing.Size(128, 16)
        Me.lblAngleOfIncrement.TabIndex = 53
        '
        'cmdQuit
        '
        Me.cmdQuit.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdQuit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdQuit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.249999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdQuit.Location = New System.Drawing.Point(205, 616)
        Me.cmdQuit.Name = "cmdQuit"
        Me.cmdQuit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdQuit.Size = New System.Drawing.Size(90, 30)
        Me.cmdQuit.TabIndex = 32
        Me.cmdQuit.Text = "Exit"
        Me.cmdQuit.UseVisualStyleBackColor = False
        '
        'lblFramesAveraged
        '
        Me.lblFramesAveraged.BackColor = System.Drawing.Color.Transparent
        Me.lblFramesAveraged.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblFramesAveraged.Location = New System.Drawing.Point(311, 127)
        Me.lblFramesAveraged.Name = "lblFramesAveraged"
        Me.lblFramesAveraged.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFramesAveraged.Size = New System.Drawing.Size(128, 16)
        Me.lblFramesAveraged.TabIndex = 51
        '
        'lblNumberOfViews
        '
        Me.lblNumberOfViews.BackColor = System.Drawing.Color.Transparent
        Me.lblNumberOfViews.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblNumberOfViews.Location = New System.Drawing.Point(311, 111)
        Me.lblNumberOfViews.Name = "lblNumberOfViews"
        Me.lblNumberOfViews.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNumberOfViews.Size = New System.Drawing.Size(128, 16)
        Me.lblNumberOfViews.TabIndex = 50
        '
        'lblKV
        '
        Me.lblKV.BackColor = System.Drawing.Color.Transparent
        Me.lblKV.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblKV.Location = New System.Drawing.Point(96, 111)
        Me.lblKV.Name = "lblKV"
        Me.lblKV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKV.Size = New System.Drawing.Size(120, 16)
        Me.lblKV.TabIndex = 35
        '
        'lblResolution
        '
        Me.lblResolution.BackColor = System.Drawing.Color.Transparent
        Me.lblResolution.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblResolution.Location = New System.Drawing.Point(311, 95)
        Me.lblResolution.Name = "lblResolution"
        Me.lblResolution.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblResolution.Size = New System.Drawing.Size(128, 16)
        Me.lblResolution.TabIndex = 47
        '
        'lblBinning
        '
        Me.lblBinning.BackColor = System.Drawing.Color.Transparent
        Me.lblBinning.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblBinning.Location = New System.Drawing.Point(96, 95)
        Me.lblBinning.Name = "lblBinning"
        Me.lblBinning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBinning.Size = New System.Drawing.Size(120, 16)
        Me.lblBinning.TabIndex = 39
        '
        'lblTime
        '
        Me.lblTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTime.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblTime.Location = New System.Drawing.Point(311, 47)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTime.Size = New System.Drawing.Size(93, 16)
        Me.lblTime.TabIndex = 49
        '
        'lbl_DetectorSpacing
        '
        Me.lbl_DetectorSpacing.AutoSize = True
        Me.lbl_DetectorSpacing.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DetectorSpacing.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lbl_DetectorSpacing.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lbl_DetectorSpacing.Location = New System.Drawing.Point(217, 180)
        Me.lbl_DetectorSpacing.Name = "lbl_DetectorSpacing"
        Me.lbl_DetectorSpacing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_DetectorSpacing.Size = New System.Drawing.Size(93, 16)
        Me.lbl_DetectorSpacing.TabIndex = 36
        Me.lbl_DetectorSpacing.Text = "Detector Spacing:"
        Me.lbl_DetectorSpacing.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label1.Location = New System.Drawing.Point(12, 195)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(81, 16)
        Me.Label1.TabIndex = 0
        '
        'lblDetectorSpacing
        '
        Me.lblDetectorSpacing.BackColor = System.Drawing.Color.Transparent
        Me.lblDetectorSpacing.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblDetectorSpacing.Location = New System.Drawing.Point(311, 180)
        Me.lblDetectorSpacing.Name = "lblDetectorSpacing"
        Me.lblDetectorSpacing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDetectorSpacing.Size = New System.Drawing.Size(128, 16)
        Me.lblDetectorSpacing.TabIndex = 56
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label2.Location = New System.Drawing.Point(12, 211)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(81, 16)
        Me.Label2.TabIndex = 1
        '
        'lbl_BedPosition
        '
        Me.lbl_BedPosition.AutoSize = True
        Me.lbl_BedPosition.BackColor = System.Drawing.Color.Transparent
        Me.lbl_BedPosition.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lbl_BedPosition.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lbl_BedPosition.Location = New System.Drawing.Point(74, 180)
        Me.lbl_BedPosition.Name = "lbl_BedPosition"
        Me.lbl_BedPosition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_BedPosition.Size = New System.Drawing.Size(23, 16)
        Me.lbl_BedPosition.TabIndex = 37
        Me.lbl_BedPosition.Text = "Bed:"
        Me.lbl_BedPosition.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label15.Location = New System.Drawing.Point(11, 228)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(80, 16)
        Me.Label15.TabIndex = 21
        '
        'lblBedPosition
        '
        Me.lblBedPosition.BackColor = System.Drawing.Color.Transparent
        Me.lblBedPosition.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblBedPosition.Location = New System.Drawing.Point(96, 180)
        Me.lblBedPosition.Name = "lblBedPosition"
        Me.lblBedPosition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBedPosition.Size = New System.Drawing.Size(128, 16)
        Me.lblBedPosition.TabIndex = 52
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label3.Location = New System.Drawing.Point(12, 332)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(152, 16)
        Me.Label3.TabIndex = 14
        '
        'lblAppName
        '
        Me.lblAppName.BackColor = System.Drawing.Color.Transparent
        Me.lblAppName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lblAppName.Location = New System.Drawing.Point(3, 3)
        Me.lblAppName.Name = "lblAppName"
        Me.lblAppName.Size = New System.Drawing.Size(461, 30)
        Me.lblAppName.TabIndex = 57
        '
        'cmdExplore
        '
        Me.cmdExplore.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdExplore.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExplore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.249999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExplore.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdExplore.Location = New System.Drawing.Point(480, 616)
        Me.cmdExplore.Name = "cmdExplore"
        Me.cmdExplore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExplore.Size = New System.Drawing.Size(94, 30)
        Me.cmdExplore.TabIndex = 59
        Me.cmdExplore.Text = "Explore"
        Me.cmdExplore.UseVisualStyleBackColor = False
        Me.cmdExplore.Visible = False
        '
        'panelDiskInfo
        '
        Me.panelDiskInfo.BackColor = System.Drawing.Color.Transparent
        Me.panelVolumes.Controls.Add(Me.lvVolumes)
        Me.panelDiskInfo.Location = New System.Drawing.Point(368, 699)
        Me.panelDiskInfo.Name = "panelDiskInfo"
        Me.panelDiskInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.panelDiskInfo.Size = New System.Drawing.Size(586, 103)
        Me.panelDiskInfo.TabIndex = 56
        '
        'cmdQueueManager
        '
        Me.cmdQueueManager.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdQueueManager.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.249999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQueueManager.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdQueueManager.Location = New System.Drawing.Point(583, 616)
        Me.cmdQueueManager.Name = "cmdQueueManager"
        Me.cmdQueueManager.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdQueueManager.Size = New System.Drawing.Size(94, 30)
        Me.cmdQueueManager.TabIndex = 60
        Me.cmdQueueManager.Text = "Queue Manager"
        Me.cmdQueueManager.UseVisualStyleBackColor = False
        Me.cmdQueueManager.Visible = False
        '
        'cmdTORBETORBeam
        '
        Me.cmdTORBETORBeam.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdTORBETORBeam.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.249999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTORBETORBeam.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdTORBETORBeam.Location = New System.Drawing.Point(685, 616)
        Me.cmdTORBETORBeam.Name = "cmdTORBETORBeam"
        Me.cmdTORBETORBeam.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTORBETORBeam.Size = New System.Drawing.Size(93, 30)
        Me.cmdTORBETORBeam.TabIndex = 61
        Me.cmdTORBETORBeam.Text = "TORBETORBeam"
        Me.cmdTORBETORBeam.UseVisualStyleBackColor = False
        Me.cmdTORBETORBeam.Visible = False
        '
        'cmdRefresh
        '
        Me.cmdRefresh.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdRefresh.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.249999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefresh.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdRefresh.Location = New System.Drawing.Point(110, 616)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRefresh.Size = New System.Drawing.Size(90, 30)
        Me.cmdRefresh.TabIndex = 49
        Me.cmdRefresh.Text = "Refresh"
        Me.cmdRefresh.UseVisualStyleBackColor = False
        '
        'panelVolumes
        '
        Me.panelVolumes.BackColor = System.Drawing.Color.Transparent
        Me.panelGE.Controls.Add(Me.btnNewScan)
        Me.panelVolumes.Location = New System.Drawing.Point(773, 538)
        Me.panelVolumes.Name = "panelVolumes"
        Me.panelVolumes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.panelVolumes.Size = New System.Drawing.Size(54, 107)
        Me.panelVolumes.TabIndex = 54
        '
        'cmdFolders
        '
        Me.cmdFolders.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdFolders.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFolders.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.249999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFolders.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdFolders.Location = New System.Drawing.Point(5, 616)
        Me.cmdFolders.Name = "cmdFolders"
        Me.cmdFolders.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFolders.Size = New System.Drawing.Size(100, 30)
        Me.cmdFolders.TabIndex = 50
        Me.cmdFolders.Text = "Folders ..."
        Me.cmdFolders.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label4.Location = New System.Drawing.Point(371, 1445)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(152, 16)
        Me.Label4.TabIndex = 14
        '
        'panelScanInfo
        '
        Me.panelScanInfo.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.panelGE)
        Me.panelScanInfo.Location = New System.Drawing.Point(4, 32)
        Me.panelScanInfo.Name = "panelScanInfo"
        Me.panelScanInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.panelScanInfo.Size = New System.Drawing.Size(599, 696)
        Me.panelScanInfo.TabIndex = 53
        '
        'btnScanInfo
        '
        Me.btnScanInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnScanInfo.Location = New System.Drawing.Point(3, 1)
        Me.btnScanInfo.Name = "btnScanInfo"
        Me.btnScanInfo.Size = New System.Drawing.Size(120, 28)
        Me.btnScanInfo.TabIndex = 57
        Me.btnScanInfo.Text = "Scan Info."
        Me.btnScanInfo.UseVisualStyleBackColor = False
        '
        'btnDiskInfo
        '
        Me.btnDiskInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnDiskInfo.Location = New System.Drawing.Point(365, 1)
        Me.btnDiskInfo.Name = "btnDiskInfo"
        Me.btnDiskInfo.Size = New System.Drawing.Size(120, 28)
        Me.btnDiskInfo.TabIndex = 58
        Me.btnDiskInfo.Text = "Disk Info."
        Me.btnDiskInfo.UseVisualStyleBackColor = False
        '
        'btnVolumes
        '
        Me.btnVolumes.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnVolumes.Location = New System.Drawing.Point(183, 1)
        Me.btnVolumes.Name = "btnVolumes"
        Me.btnVolumes.Size = New System.Drawing.Size(120, 28)
        Me.btnVolumes.TabIndex = 59
        Me.btnVolumes.Text = "Volumes"
        Me.btnVolumes.UseVisualStyleBackColor = False
        '
        'SpecimenBrowser
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(991, 662)
        Me.gbxInfo.Controls.Add(Me.btnVolumes)
        Me.gbxInfo.Controls.Add(Me.btnDiskInfo)
        Me.gbxInfo.Controls.Add(Me.btnScanInfo)
        Me.Controls.Add(Me.cmdFolders)
        Me.gbxInfo.Controls.Add(Me.panelVolumes)
        Me.Controls.Add(Me.cmdTORBETORBeam)
        Me.Controls.Add(Me.cmdQueueManager)
        Me.Controls.Add(Me.cmdRefresh)
        Me.gbxInfo.Controls.Add(Me.panelDiskInfo)
        Me.Controls.Add(Me.cmdExplore)
        Me.Controls.Add(Me.lblAppName)
        Me.gbxInfo.Controls.Add(Me.panelScanInfo)
        Me.Controls.Add(Me.gbxInfo)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.249999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(87, 102)
        Me.Name = "SpecimenBrowser"
        Me.Text = "App Name"
        Me.gbxInfo.ResumeLayout(False)
        CType(Me.lvVolumes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelGE.ResumeLayout(False)
        Me.panelGE.PerformLayout()
        Me.panelDiskInfo.ResumeLayout(False)
        Me.panelVolumes.ResumeLayout(False)
        Me.panelScanInfo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
