<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CSD_Form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSD_Form))
        Me.panelHomeOff = New System.Windows.Forms.Panel
        Me.panelHomeOn = New System.Windows.Forms.Panel
        Me.panelErrorLogsOff = New System.Windows.Forms.Panel
        Me.panelErrorLogsOn = New System.Windows.Forms.Panel
        Me.panelDiagnosticsOff = New System.Windows.Forms.Panel
        Me.panelDiagnosticsOn = New System.Windows.Forms.Panel
        Me.panelCalibrationOn = New System.Windows.Forms.Panel
        Me.panelCalibrationOff = New System.Windows.Forms.Panel
        Me.panelErrorLogs = New System.Windows.Forms.Panel
        Me.btnPersistentLogs = New System.Windows.Forms.Button
        Me.btnErrorLogBackUps = New System.Windows.Forms.Button
        Me.btnErrorLogs = New System.Windows.Forms.Button
        Me.lvPersistentLogs = New System.Windows.Forms.ListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.lvErrorLogBackUps = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.lvErrorLogs = New System.Windows.Forms.ListView
        Me.chFileName = New System.Windows.Forms.ColumnHeader
        Me.chSize = New System.Windows.Forms.ColumnHeader
        Me.chDate = New System.Windows.Forms.ColumnHeader
        Me.panelCalibration = New System.Windows.Forms.Panel
        Me.panelCalibrationLocusSP = New System.Windows.Forms.Panel
        Me.btnMotorController_LocusSP = New System.Windows.Forms.Button
        Me.btnShutterController_LocusSP = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnTransGen = New System.Windows.Forms.Button
        Me.panelCalibrationLocus = New System.Windows.Forms.Panel
        Me.btnStitchCalibTool = New System.Windows.Forms.Button
        Me.btnMotorController_Locus = New System.Windows.Forms.Button
        Me.btnXRayCameraShutterInterface = New System.Windows.Forms.Button
        Me.btnSRIXRayApp = New System.Windows.Forms.Button
        Me.btnServoRotationApp = New System.Windows.Forms.Button
        Me.btnShutterController_Locus = New System.Windows.Forms.Button
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnLaunchCalibrationTool = New System.Windows.Forms.Button
        Me.panelHome = New System.Windows.Forms.Panel
        Me.lblFrameGrabber = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblFreeSpaceDataDriveLabel = New System.Windows.Forms.Label
        Me.lblHostName = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblIPAddress = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblFreeSpaceCDrive = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblDetectorSN = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblXRayTubeSN = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblScannerSN = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblScannerModel = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblFreeSpaceDataDrive = New System.Windows.Forms.Label
        Me.panelDiagnostics = New System.Windows.Forms.Panel
        Me.panelDiagnosticsLocusSP = New System.Windows.Forms.Panel
        Me.btnMotorControllerDiag_LocusSP = New System.Windows.Forms.Button
        Me.btnShutterControllerDiag_LocusSP = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.panelDiagnosticsLocus = New System.Windows.Forms.Panel
        Me.btnMotorControllerDiag_Locus = New System.Windows.Forms.Button
        Me.btnXRayCameraShutterInterfaceDiag = New System.Windows.Forms.Button
        Me.btnSRIXRayAppDiag = New System.Windows.Forms.Button
        Me.btnServoRotationAppDiag = New System.Windows.Forms.Button
        Me.btnShutterControllerDiag_Locus = New System.Windows.Forms.Button
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.panelErrorLogs.SuspendLayout()
        Me.panelCalibration.SuspendLayout()
        Me.panelCalibrationLocusSP.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.panelCalibrationLocus.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.panelHome.SuspendLayout()
        Me.panelDiagnostics.SuspendLayout()
        Me.panelDiagnosticsLocusSP.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.panelDiagnosticsLocus.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelHomeOff
        '
        Me.panelHomeOff.BackColor = System.Drawing.SystemColors.Info
        Me.panelHomeOff.BackgroundImage = CType(resources.GetObject("panelHomeOff.BackgroundImage"), System.Drawing.Image)
        Me.panelHomeOff.Location = New System.Drawing.Point(282, 0)
        Me.panelHomeOff.Name = "panelHomeOff"
        Me.panelHomeOff.Size = New System.Drawing.Size(94, 85)
        Me.panelHomeOff.TabIndex = 0
        '
        'panelHomeOn
        '
        Me.panelHomeOn.BackColor = System.Drawing.SystemColors.Info
        Me.panelHomeOn.BackgroundImage = CType(resources.GetObject("panelHomeOn.BackgroundImage"), System.Drawing.Image)
        Me.panelHomeOn.Location = New System.Drawing.Point(282, 0)
        Me.panelHomeOn.Name = "panelHomeOn"
        Me.panelHomeOn.Size = New System.Drawing.Size(94, 85)
        Me.panelHomeOn.TabIndex = 1
        '
        'panelErrorLogsOff
        '
        Me.panelErrorLogsOff.BackColor = System.Drawing.SystemColors.Info
        Me.panelErrorLogsOff.BackgroundImage = CType(resources.GetObject("panelErrorLogsOff.BackgroundImage"), System.Drawing.Image)
        Me.panelErrorLogsOff.Location = New System.Drawing.Point(0, 0)
        Me.panelErrorLogsOff.Name = "panelErrorLogsOff"
        Me.panelErrorLogsOff.Size = New System.Drawing.Size(94, 85)
        Me.panelErrorLogsOff.TabIndex = 2
        '
        'panelErrorLogsOn
        '
        Me.panelErrorLogsOn.BackColor = System.Drawing.SystemColors.Info
        Me.panelErrorLogsOn.BackgroundImage = CType(resources.GetObject("panelErrorLogsOn.BackgroundImage"), System.Drawing.Image)
        Me.panelErrorLogsOn.Location = New System.Drawing.Point(0, 0)
        Me.panelErrorLogsOn.Name = "panelErrorLogsOn"
        Me.panelErrorLogsOn.Size = New System.Drawing.Size(94, 85)
        Me.panelErrorLogsOn.TabIndex = 3
        '
        'panelDiagnosticsOff
        '
        Me.panelDiagnosticsOff.BackColor = System.Drawing.SystemColors.Info
        Me.panelDiagnosticsOff.BackgroundImage = CType(resources.GetObject("panelDiagnosticsOff.BackgroundImage"), System.Drawing.Image)
        Me.panelDiagnosticsOff.Location = New System.Drawing.Point(94, 0)
        Me.panelDiagnosticsOff.Name = "panelDiagnosticsOff"
        Me.panelDiagnosticsOff.Size = New System.Drawing.Size(94, 85)
        Me.panelDiagnosticsOff.TabIndex = 4
        '
        'panelDiagnosticsOn
        '
        Me.panelDiagnosticsOn.BackColor = System.Drawing.SystemColors.Info
        Me.panelDiagnosticsOn.BackgroundImage = CType(resources.GetObject("panelDiagnosticsOn.BackgroundImage"), System.Drawing.Image)
        Me.panelDiagnosticsOn.Location = New System.Drawing.Point(94, 0)
        Me.panelDiagnosticsOn.Name = "panelDiagnosticsOn"
        Me.panelDiagnosticsOn.Size = New System.Drawing.Size(94, 85)
        Me.panelDiagnosticsOn.TabIndex = 5
        '
        'panelCalibrationOn
        '
        Me.panelCalibrationOn.BackColor = System.Drawing.SystemColors.Info
        Me.panelCalibrationOn.BackgroundImage = CType(resources.GetObject("panelCalibrationOn.BackgroundImage"), System.Drawing.Image)
        Me.panelCalibrationOn.Location = New System.Drawing.Point(188, 0)
        Me.panelCalibrationOn.Name = "panelCalibrationOn"
        Me.panelCalibrationOn.Size = New System.Drawing.Size(94, 85)
        Me.panelCalibrationOn.TabIndex = 7
        '
        'panelCalibrationOff
        '
        Me.panelCalibrationOff.BackColor = System.Drawing.SystemColors.Info
        Me.panelCalibrationOff.BackgroundImage = CType(resources.GetObject("panelCalibrationOff.BackgroundImage"), System.Drawing.Image)
        Me.panelCalibrationOff.Location = New System.Drawing.Point(188, 0)
        Me.panelCalibrationOff.Name = "panelCalibrationOff"
        Me.panelCalibrationOff.Size = New System.Drawing.Size(94, 85)
        Me.panelCalibrationOff.TabIndex = 6
        '
        'panelErrorLogs
        '
        Me.panelErrorLogs.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.panelErrorLogs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelErrorLogs.Controls.Add(Me.btnPersistentLogs)
        Me.panelErrorLogs.Controls.Add(Me.btnErrorLogBackUps)
        Me.panelErrorLogs.Controls.Add(Me.btnErrorLogs)
        Me.panelErrorLogs.Controls.Add(Me.lvPersistentLogs)
        Me.panelErrorLogs.Controls.Add(Me.lvErrorLogBackUps)
        Me.panelErrorLogs.Controls.Add(Me.lvErrorLogs)
        Me.panelErrorLogs.Location = New System.Drawing.Point(589, 84)
        Me.panelErrorLogs.Name = "panelErrorLogs"
        Me.panelErrorLogs.Size = New System.Drawing.Size(584, 443)
        Me.panelErrorLogs.TabIndex = 8
        '
        'btnPersistentLogs
        '
        Me.btnPersistentLogs.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnPersistentLogs.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnPersistentLogs.Location = New System.Drawing.Point(357, 12)
        Me.btnPersistentLogs.Name = "btnPersistentLogs"
        Me.btnPersistentLogs.Size = New System.Drawing.Size(164, 33)
        Me.btnPersistentLogs.TabIndex = 5
        Me.btnPersistentLogs.Text = "Persistent Logs"
        '
        'btnErrorLogBackUps
        '
        Me.btnErrorLogBackUps.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnErrorLogBackUps.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnErrorLogBackUps.Location = New System.Drawing.Point(186, 12)
        Me.btnErrorLogBackUps.Name = "btnErrorLogBackUps"
        Me.btnErrorLogBackUps.Size = New System.Drawing.Size(164, 33)
        Me.btnErrorLogBackUps.TabIndex = 4
        Me.btnErrorLogBackUps.Text = "Error Log Backups"
        '
        'btnErrorLogs
        '
        Me.btnErrorLogs.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnErrorLogs.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnErrorLogs.Location = New System.Drawing.Point(15, 12)
        Me.btnErrorLogs.Name = "btnErrorLogs"
        Me.btnErrorLogs.Size = New System.Drawing.Size(164, 33)
        Me.btnErrorLogs.TabIndex = 3
        Me.btnErrorLogs.Text = "Error Logs"
        '
        'lvPersistentLogs
        '
        Me.lvPersistentLogs.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(193, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.lvPersistentLogs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader6, Me.ColumnHeader4})
        Me.lvPersistentLogs.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lvPersistentLogs.Location = New System.Drawing.Point(9, 297)
        Me.lvPersistentLogs.Name = "lvPersistentLogs"
        Me.lvPersistentLogs.Size = New System.Drawing.Size(520, 108)
        Me.lvPersistentLogs.TabIndex = 2
        Me.lvPersistentLogs.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "File Name"
        Me.ColumnHeader3.Width = 285
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Size"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 90
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Date"
        Me.ColumnHeader4.Width = 180
        '
        'lvErrorLogBackUps
        '
        Me.lvErrorLogBackUps.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(193, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.lvErrorLogBackUps.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader5, Me.ColumnHeader2})
        Me.lvErrorLogBackUps.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lvErrorLogBackUps.Location = New System.Drawing.Point(8, 174)
        Me.lvErrorLogBackUps.Name = "lvErrorLogBackUps"
        Me.lvErrorLogBackUps.Size = New System.Drawing.Size(520, 108)
        Me.lvErrorLogBackUps.TabIndex = 1
        Me.lvErrorLogBackUps.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "File Name"
        Me.ColumnHeader1.Width = 285
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Size"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 90
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Date"
        Me.ColumnHeader2.Width = 180
        '
        'lvErrorLogs
        '
        Me.lvErrorLogs.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(193, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.lvErrorLogs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chFileName, Me.chSize, Me.chDate})
        Me.lvErrorLogs.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lvErrorLogs.Location = New System.Drawing.Point(7, 52)
        Me.lvErrorLogs.Name = "lvErrorLogs"
        Me.lvErrorLogs.Size = New System.Drawing.Size(520, 108)
        Me.lvErrorLogs.TabIndex = 0
        Me.lvErrorLogs.View = System.Windows.Forms.View.Details
        '
        'chFileName
        '
        Me.chFileName.Text = "File Name"
        Me.chFileName.Width = 285
        '
        'chSize
        '
        Me.chSize.Text = "Size"
        Me.chSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chSize.Width = 90
        '
        'chDate
        '
        Me.chDate.Text = "Date"
        Me.chDate.Width = 180
        '
        'panelCalibration
        '
        Me.panelCalibration.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.panelCalibration.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelCalibration.Controls.Add(Me.panelCalibrationLocusSP)
        Me.panelCalibration.Controls.Add(Me.btnTransGen)
        Me.panelCalibration.Controls.Add(Me.panelCalibrationLocus)
        Me.panelCalibration.Controls.Add(Me.btnLaunchCalibrationTool)
        Me.panelCalibration.Location = New System.Drawing.Point(589, 532)
        Me.panelCalibration.Name = "panelCalibration"
        Me.panelCalibration.Size = New System.Drawing.Size(584, 417)
        Me.panelCalibration.TabIndex = 9
        '
        'panelCalibrationLocusSP
        '
        Me.panelCalibrationLocusSP.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.panelCalibrationLocusSP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelCalibrationLocusSP.Controls.Add(Me.btnMotorController_LocusSP)
        Me.panelCalibrationLocusSP.Controls.Add(Me.btnShutterController_LocusSP)
        Me.panelCalibrationLocusSP.Controls.Add(Me.Panel2)
        Me.panelCalibrationLocusSP.Location = New System.Drawing.Point(335, 104)
        Me.panelCalibrationLocusSP.Name = "panelCalibrationLocusSP"
        Me.panelCalibrationLocusSP.Size = New System.Drawing.Size(298, 124)
        Me.panelCalibrationLocusSP.TabIndex = 63
        '
        'btnMotorController_LocusSP
        '
        Me.btnMotorController_LocusSP.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnMotorController_LocusSP.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnMotorController_LocusSP.Location = New System.Drawing.Point(15, 33)
        Me.btnMotorController_LocusSP.Name = "btnMotorController_LocusSP"
        Me.btnMotorController_LocusSP.Size = New System.Drawing.Size(267, 33)
        Me.btnMotorController_LocusSP.TabIndex = 16
        Me.btnMotorController_LocusSP.Text = "Motor Controller"
        '
        'btnShutterController_LocusSP
        '
        Me.btnShutterController_LocusSP.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnShutterController_LocusSP.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnShutterController_LocusSP.Location = New System.Drawing.Point(15, 77)
        Me.btnShutterController_LocusSP.Name = "btnShutterController_LocusSP"
        Me.btnShutterController_LocusSP.Size = New System.Drawing.Size(267, 33)
        Me.btnShutterController_LocusSP.TabIndex = 12
        Me.btnShutterController_LocusSP.Text = "Shutter Controller"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(-1, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(414, 22)
        Me.Panel2.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Locus SP"
        '
        'btnTransGen
        '
        Me.btnTransGen.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnTransGen.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnTransGen.Location = New System.Drawing.Point(61, 55)
        Me.btnTransGen.Name = "btnTransGen"
        Me.btnTransGen.Size = New System.Drawing.Size(226, 33)
        Me.btnTransGen.TabIndex = 62
        Me.btnTransGen.Text = "Transform Generator"
        '
        'panelCalibrationLocus
        '
        Me.panelCalibrationLocus.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.panelCalibrationLocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelCalibrationLocus.Controls.Add(Me.btnStitchCalibTool)
        Me.panelCalibrationLocus.Controls.Add(Me.btnMotorController_Locus)
        Me.panelCalibrationLocus.Controls.Add(Me.btnXRayCameraShutterInterface)
        Me.panelCalibrationLocus.Controls.Add(Me.btnSRIXRayApp)
        Me.panelCalibrationLocus.Controls.Add(Me.btnServoRotationApp)
        Me.panelCalibrationLocus.Controls.Add(Me.btnShutterController_Locus)
        Me.panelCalibrationLocus.Controls.Add(Me.Panel9)
        Me.panelCalibrationLocus.Location = New System.Drawing.Point(25, 104)
        Me.panelCalibrationLocus.Name = "panelCalibrationLocus"
        Me.panelCalibrationLocus.Size = New System.Drawing.Size(298, 300)
        Me.panelCalibrationLocus.TabIndex = 61
        '
        'btnStitchCalibTool
        '
        Me.btnStitchCalibTool.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnStitchCalibTool.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnStitchCalibTool.Location = New System.Drawing.Point(14, 168)
        Me.btnStitchCalibTool.Name = "btnStitchCalibTool"
        Me.btnStitchCalibTool.Size = New System.Drawing.Size(267, 33)
        Me.btnStitchCalibTool.TabIndex = 17
        Me.btnStitchCalibTool.Text = "Stitching Calibration Tool"
        '
        'btnMotorController_Locus
        '
        Me.btnMotorController_Locus.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnMotorController_Locus.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnMotorController_Locus.Location = New System.Drawing.Point(15, 33)
        Me.btnMotorController_Locus.Name = "btnMotorController_Locus"
        Me.btnMotorController_Locus.Size = New System.Drawing.Size(267, 33)
        Me.btnMotorController_Locus.TabIndex = 16
        Me.btnMotorController_Locus.Text = "Motor Controller"
        '
        'btnXRayCameraShutterInterface
        '
        Me.btnXRayCameraShutterInterface.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnXRayCameraShutterInterface.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnXRayCameraShutterInterface.Location = New System.Drawing.Point(15, 260)
        Me.btnXRayCameraShutterInterface.Name = "btnXRayCameraShutterInterface"
        Me.btnXRayCameraShutterInterface.Size = New System.Drawing.Size(267, 33)
        Me.btnXRayCameraShutterInterface.TabIndex = 15
        Me.btnXRayCameraShutterInterface.Text = "X-Ray Shutter Camera Interface"
        '
        'btnSRIXRayApp
        '
        Me.btnSRIXRayApp.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnSRIXRayApp.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnSRIXRayApp.Location = New System.Drawing.Point(15, 214)
        Me.btnSRIXRayApp.Name = "btnSRIXRayApp"
        Me.btnSRIXRayApp.Size = New System.Drawing.Size(267, 33)
        Me.btnSRIXRayApp.TabIndex = 14
        Me.btnSRIXRayApp.Text = "SRI X-Ray App"
        '
        'btnServoRotationApp
        '
        Me.btnServoRotationApp.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnServoRotationApp.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnServoRotationApp.Location = New System.Drawing.Point(15, 122)
        Me.btnServoRotationApp.Name = "btnServoRotationApp"
        Me.btnServoRotationApp.Size = New System.Drawing.Size(267, 33)
        Me.btnServoRotationApp.TabIndex = 13
        Me.btnServoRotationApp.Text = "Servo Rotation App"
        '
        'btnShutterController_Locus
        '
        Me.btnShutterController_Locus.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnShutterController_Locus.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnShutterController_Locus.Location = New System.Drawing.Point(15, 77)
        Me.btnShutterController_Locus.Name = "btnShutterController_Locus"
        Me.btnShutterController_Locus.Size = New System.Drawing.Size(267, 33)
        Me.btnShutterController_Locus.TabIndex = 12
        Me.btnShutterController_Locus.Text = "Shutter Controller"
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.Label3)
        Me.Panel9.Location = New System.Drawing.Point(-1, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(414, 22)
        Me.Panel9.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Locus"
        '
        'btnLaunchCalibrationTool
        '
        Me.btnLaunchCalibrationTool.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnLaunchCalibrationTool.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnLaunchCalibrationTool.Location = New System.Drawing.Point(61, 16)
        Me.btnLaunchCalibrationTool.Name = "btnLaunchCalibrationTool"
        Me.btnLaunchCalibrationTool.Size = New System.Drawing.Size(226, 33)
        Me.btnLaunchCalibrationTool.TabIndex = 4
        Me.btnLaunchCalibrationTool.Text = "Calibration Tool"
        '
        'panelHome
        '
        Me.panelHome.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.panelHome.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelHome.Controls.Add(Me.lblFrameGrabber)
        Me.panelHome.Controls.Add(Me.Label14)
        Me.panelHome.Controls.Add(Me.lblVersion)
        Me.panelHome.Controls.Add(Me.Label13)
        Me.panelHome.Controls.Add(Me.lblFreeSpaceDataDriveLabel)
        Me.panelHome.Controls.Add(Me.lblHostName)
        Me.panelHome.Controls.Add(Me.Label12)
        Me.panelHome.Controls.Add(Me.lblIPAddress)
        Me.panelHome.Controls.Add(Me.Label7)
        Me.panelHome.Controls.Add(Me.lblFreeSpaceCDrive)
        Me.panelHome.Controls.Add(Me.Label9)
        Me.panelHome.Controls.Add(Me.lblDetectorSN)
        Me.panelHome.Controls.Add(Me.Label11)
        Me.panelHome.Controls.Add(Me.lblXRayTubeSN)
        Me.panelHome.Controls.Add(Me.Label8)
        Me.panelHome.Controls.Add(Me.lblScannerSN)
        Me.panelHome.Controls.Add(Me.Label6)
        Me.panelHome.Controls.Add(Me.lblScannerModel)
        Me.panelHome.Controls.Add(Me.Label10)
        Me.panelHome.Controls.Add(Me.lblFreeSpaceDataDrive)
        Me.panelHome.Location = New System.Drawing.Point(0, 84)
        Me.panelHome.Name = "panelHome"
        Me.panelHome.Size = New System.Drawing.Size(584, 443)
        Me.panelHome.TabIndex = 10
        '
        'lblFrameGrabber
        '
        Me.lblFrameGrabber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFrameGrabber.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.lblFrameGrabber.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFrameGrabber.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblFrameGrabber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFrameGrabber.Location = New System.Drawing.Point(246, 203)
        Me.lblFrameGrabber.Name = "lblFrameGrabber"
        Me.lblFrameGrabber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFrameGrabber.Size = New System.Drawing.Size(185, 16)
        Me.lblFrameGrabber.TabIndex = 80
        Me.lblFrameGrabber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(32, 203)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(214, 16)
        Me.Label14.TabIndex = 79
        Me.Label14.Text = "Frame Grabber:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.lblVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVersion.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVersion.Location = New System.Drawing.Point(246, 48)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVersion.Size = New System.Drawing.Size(185, 16)
        Me.lblVersion.TabIndex = 78
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(32, 48)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(214, 16)
        Me.Label13.TabIndex = 77
        Me.Label13.Text = "eXplore Software Version:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFreeSpaceDataDriveLabel
        '
        Me.lblFreeSpaceDataDriveLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.lblFreeSpaceDataDriveLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFreeSpaceDataDriveLabel.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblFreeSpaceDataDriveLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFreeSpaceDataDriveLabel.Location = New System.Drawing.Point(32, 234)
        Me.lblFreeSpaceDataDriveLabel.Name = "lblFreeSpaceDataDriveLabel"
        Me.lblFreeSpaceDataDriveLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFreeSpaceDataDriveLabel.Size = New System.Drawing.Size(215, 16)
        Me.lblFreeSpaceDataDriveLabel.TabIndex = 69
        Me.lblFreeSpaceDataDriveLabel.Text = "Data Drive (D) Free Space:"
        Me.lblFreeSpaceDataDriveLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHostName
        '
        Me.lblHostName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHostName.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.lblHostName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHostName.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblHostName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHostName.Location = New System.Drawing.Point(246, 296)
        Me.lblHostName.Name = "lblHostName"
        Me.lblHostName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHostName.Size = New System.Drawing.Size(185, 16)
        Me.lblHostName.TabIndex = 76
        Me.lblHostName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(32, 296)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(214, 16)
        Me.Label12.TabIndex = 75
        Me.Label12.Text = "Host Name:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIPAddress
        '
        Me.lblIPAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblIPAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.lblIPAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIPAddress.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblIPAddress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIPAddress.Location = New System.Drawing.Point(246, 327)
        Me.lblIPAddress.Name = "lblIPAddress"
        Me.lblIPAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIPAddress.Size = New System.Drawing.Size(185, 16)
        Me.lblIPAddress.TabIndex = 74
        Me.lblIPAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(32, 327)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(214, 16)
        Me.Label7.TabIndex = 73
        Me.Label7.Text = "IP Address:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFreeSpaceCDrive
        '
        Me.lblFreeSpaceCDrive.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFreeSpaceCDrive.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.lblFreeSpaceCDrive.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFreeSpaceCDrive.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblFreeSpaceCDrive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFreeSpaceCDrive.Location = New System.Drawing.Point(246, 265)
        Me.lblFreeSpaceCDrive.Name = "lblFreeSpaceCDrive"
        Me.lblFreeSpaceCDrive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFreeSpaceCDrive.Size = New System.Drawing.Size(185, 16)
        Me.lblFreeSpaceCDrive.TabIndex = 72
        Me.lblFreeSpaceCDrive.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(32, 265)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(214, 16)
        Me.Label9.TabIndex = 71
        Me.Label9.Text = "C Drive Free Space:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDetectorSN
        '
        Me.lblDetectorSN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDetectorSN.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.lblDetectorSN.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDetectorSN.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblDetectorSN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDetectorSN.Location = New System.Drawing.Point(246, 172)
        Me.lblDetectorSN.Name = "lblDetectorSN"
        Me.lblDetectorSN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDetectorSN.Size = New System.Drawing.Size(185, 16)
        Me.lblDetectorSN.TabIndex = 68
        Me.lblDetectorSN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(32, 172)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(214, 16)
        Me.Label11.TabIndex = 67
        Me.Label11.Text = "Detector S/N:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblXRayTubeSN
        '
        Me.lblXRayTubeSN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblXRayTubeSN.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.lblXRayTubeSN.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblXRayTubeSN.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblXRayTubeSN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXRayTubeSN.Location = New System.Drawing.Point(246, 141)
        Me.lblXRayTubeSN.Name = "lblXRayTubeSN"
        Me.lblXRayTubeSN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblXRayTubeSN.Size = New System.Drawing.Size(185, 16)
        Me.lblXRayTubeSN.TabIndex = 66
        Me.lblXRayTubeSN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(32, 141)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(214, 16)
        Me.Label8.TabIndex = 65
        Me.Label8.Text = "X-Ray Tube S/N:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblScannerSN
        '
        Me.lblScannerSN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblScannerSN.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.lblScannerSN.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblScannerSN.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblScannerSN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblScannerSN.Location = New System.Drawing.Point(246, 110)
        Me.lblScannerSN.Name = "lblScannerSN"
        Me.lblScannerSN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblScannerSN.Size = New System.Drawing.Size(185, 16)
        Me.lblScannerSN.TabIndex = 64
        Me.lblScannerSN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(32, 110)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(214, 16)
        Me.Label6.TabIndex = 63
        Me.Label6.Text = "Scanner S/N:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblScannerModel
        '
        Me.lblScannerModel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblScannerModel.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.lblScannerModel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblScannerModel.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblScannerModel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblScannerModel.Location = New System.Drawing.Point(246, 79)
        Me.lblScannerModel.Name = "lblScannerModel"
        Me.lblScannerModel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblScannerModel.Size = New System.Drawing.Size(185, 16)
        Me.lblScannerModel.TabIndex = 62
        Me.lblScannerModel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(32, 79)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(214, 16)
        Me.Label10.TabIndex = 61
        Me.Label10.Text = "Scanner Model:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFreeSpaceDataDrive
        '
        Me.lblFreeSpaceDataDrive.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFreeSpaceDataDrive.BackColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.lblFreeSpaceDataDrive.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFreeSpaceDataDrive.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblFreeSpaceDataDrive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFreeSpaceDataDrive.Location = New System.Drawing.Point(246, 234)
        Me.lblFreeSpaceDataDrive.Name = "lblFreeSpaceDataDrive"
        Me.lblFreeSpaceDataDrive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFreeSpaceDataDrive.Size = New System.Drawing.Size(185, 16)
        Me.lblFreeSpaceDataDrive.TabIndex = 70
        Me.lblFreeSpaceDataDrive.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'panelDiagnostics
        '
        Me.panelDiagnostics.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.panelDiagnostics.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelDiagnostics.Controls.Add(Me.panelDiagnosticsLocusSP)
        Me.panelDiagnostics.Controls.Add(Me.panelDiagnosticsLocus)
        Me.panelDiagnostics.Location = New System.Drawing.Point(0, 532)
        Me.panelDiagnostics.Name = "panelDiagnostics"
        Me.panelDiagnostics.Size = New System.Drawing.Size(584, 385)
        Me.panelDiagnostics.TabIndex = 11
        '
        'panelDiagnosticsLocusSP
        '
        Me.panelDiagnosticsLocusSP.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.panelDiagnosticsLocusSP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelDiagnosticsLocusSP.Controls.Add(Me.btnMotorControllerDiag_LocusSP)
        Me.panelDiagnosticsLocusSP.Controls.Add(Me.btnShutterControllerDiag_LocusSP)
        Me.panelDiagnosticsLocusSP.Controls.Add(Me.Panel3)
        Me.panelDiagnosticsLocusSP.Location = New System.Drawing.Point(335, 25)
        Me.panelDiagnosticsLocusSP.Name = "panelDiagnosticsLocusSP"
        Me.panelDiagnosticsLocusSP.Size = New System.Drawing.Size(298, 124)
        Me.panelDiagnosticsLocusSP.TabIndex = 65
        '
        'btnMotorControllerDiag_LocusSP
        '
        Me.btnMotorControllerDiag_LocusSP.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnMotorControllerDiag_LocusSP.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnMotorControllerDiag_LocusSP.Location = New System.Drawing.Point(15, 33)
        Me.btnMotorControllerDiag_LocusSP.Name = "btnMotorControllerDiag_LocusSP"
        Me.btnMotorControllerDiag_LocusSP.Size = New System.Drawing.Size(267, 33)
        Me.btnMotorControllerDiag_LocusSP.TabIndex = 16
        Me.btnMotorControllerDiag_LocusSP.Text = "Motor Controller"
        '
        'btnShutterControllerDiag_LocusSP
        '
        Me.btnShutterControllerDiag_LocusSP.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnShutterControllerDiag_LocusSP.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnShutterControllerDiag_LocusSP.Location = New System.Drawing.Point(15, 77)
        Me.btnShutterControllerDiag_LocusSP.Name = "btnShutterControllerDiag_LocusSP"
        Me.btnShutterControllerDiag_LocusSP.Size = New System.Drawing.Size(267, 33)
        Me.btnShutterControllerDiag_LocusSP.TabIndex = 12
        Me.btnShutterControllerDiag_LocusSP.Text = "Shutter Controller"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Location = New System.Drawing.Point(-1, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(414, 22)
        Me.Panel3.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Locus SP"
        '
        'panelDiagnosticsLocus
        '
        Me.panelDiagnosticsLocus.BackColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.panelDiagnosticsLocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelDiagnosticsLocus.Controls.Add(Me.btnMotorControllerDiag_Locus)
        Me.panelDiagnosticsLocus.Controls.Add(Me.btnXRayCameraShutterInterfaceDiag)
        Me.panelDiagnosticsLocus.Controls.Add(Me.btnSRIXRayAppDiag)
        Me.panelDiagnosticsLocus.Controls.Add(Me.btnServoRotationAppDiag)
        Me.panelDiagnosticsLocus.Controls.Add(Me.btnShutterControllerDiag_Locus)
        Me.panelDiagnosticsLocus.Controls.Add(Me.Panel5)
        Me.panelDiagnosticsLocus.Location = New System.Drawing.Point(25, 25)
        Me.panelDiagnosticsLocus.Name = "panelDiagnosticsLocus"
        Me.panelDiagnosticsLocus.Size = New System.Drawing.Size(298, 260)
        Me.panelDiagnosticsLocus.TabIndex = 64
        '
        'btnMotorControllerDiag_Locus
        '
        Me.btnMotorControllerDiag_Locus.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnMotorControllerDiag_Locus.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnMotorControllerDiag_Locus.Location = New System.Drawing.Point(15, 33)
        Me.btnMotorControllerDiag_Locus.Name = "btnMotorControllerDiag_Locus"
        Me.btnMotorControllerDiag_Locus.Size = New System.Drawing.Size(267, 33)
        Me.btnMotorControllerDiag_Locus.TabIndex = 16
        Me.btnMotorControllerDiag_Locus.Text = "Motor Controller"
        '
        'btnXRayCameraShutterInterfaceDiag
        '
        Me.btnXRayCameraShutterInterfaceDiag.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnXRayCameraShutterInterfaceDiag.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnXRayCameraShutterInterfaceDiag.Location = New System.Drawing.Point(15, 214)
        Me.btnXRayCameraShutterInterfaceDiag.Name = "btnXRayCameraShutterInterfaceDiag"
        Me.btnXRayCameraShutterInterfaceDiag.Size = New System.Drawing.Size(267, 33)
        Me.btnXRayCameraShutterInterfaceDiag.TabIndex = 15
        Me.btnXRayCameraShutterInterfaceDiag.Text = "X-Ray Shutter Camera Interface"
        '
        'btnSRIXRayAppDiag
        '
        Me.btnSRIXRayAppDiag.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnSRIXRayAppDiag.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnSRIXRayAppDiag.Location = New System.Drawing.Point(15, 168)
        Me.btnSRIXRayAppDiag.Name = "btnSRIXRayAppDiag"
        Me.btnSRIXRayAppDiag.Size = New System.Drawing.Size(267, 33)
        Me.btnSRIXRayAppDiag.TabIndex = 14
        Me.btnSRIXRayAppDiag.Text = "SRI X-Ray App"
        '
        'btnServoRotationAppDiag
        '
        Me.btnServoRotationAppDiag.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnServoRotationAppDiag.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnServoRotationAppDiag.Location = New System.Drawing.Point(15, 122)
        Me.btnServoRotationAppDiag.Name = "btnServoRotationAppDiag"
        Me.btnServoRotationAppDiag.Size = New System.Drawing.Size(267, 33)
        Me.btnServoRotationAppDiag.TabIndex = 13
        Me.btnServoRotationAppDiag.Text = "Servo Rotation App"
        '
        'btnShutterControllerDiag_Locus
        '
        Me.btnShutterControllerDiag_Locus.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.btnShutterControllerDiag_Locus.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnShutterControllerDiag_Locus.Location = New System.Drawing.Point(15, 77)
        Me.btnShutterControllerDiag_Locus.Name = "btnShutterControllerDiag_Locus"
        Me.btnShutterControllerDiag_Locus.Size = New System.Drawing.Size(267, 33)
        Me.btnShutterControllerDiag_Locus.TabIndex = 12
        Me.btnShutterControllerDiag_Locus.Text = "Shutter Controller"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Label4)
        Me.Panel5.Location = New System.Drawing.Point(-1, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(414, 22)
        Me.Panel5.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(136, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Locus"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'CSD_Form
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1183, 954)
        Me.Controls.Add(Me.panelDiagnostics)
        Me.Controls.Add(Me.panelHome)
        Me.Controls.Add(Me.panelCalibration)
        Me.Controls.Add(Me.panelErrorLogsOff)
        Me.Controls.Add(Me.panelHomeOn)
        Me.Controls.Add(Me.panelHomeOff)
        Me.Controls.Add(Me.panelErrorLogsOn)
        Me.Controls.Add(Me.panelDiagnosticsOff)
        Me.Controls.Add(Me.panelDiagnosticsOn)
        Me.Controls.Add(Me.panelCalibrationOff)
        Me.Controls.Add(Me.panelCalibrationOn)
        Me.Controls.Add(Me.panelErrorLogs)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CSD_Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WELVIVEX eXplore Common Service Desktop"
        Me.panelErrorLogs.ResumeLayout(False)
        Me.panelCalibration.ResumeLayout(False)
        Me.panelCalibrationLocusSP.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.panelCalibrationLocus.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.panelHome.ResumeLayout(False)
        Me.panelDiagnostics.ResumeLayout(False)
        Me.panelDiagnosticsLocusSP.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.panelDiagnosticsLocus.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelHomeOff As System.Windows.Forms.Panel
    Friend WithEvents panelErrorLogsOff As System.Windows.Forms.Panel
    Friend WithEvents panelErrorLogsOn As System.Windows.Forms.Panel
    Friend WithEvents panelHomeOn As System.Windows.Forms.Panel
    Friend WithEvents panelDiagnosticsOff As System.Windows.Forms.Panel
    Friend WithEvents panelDiagnosticsOn As System.Windows.Forms.Panel
    Friend WithEvents panelCalibrationOn As System.Windows.Forms.Panel
    Friend WithEvents panelCalibrationOff As System.Windows.Forms.Panel
    Friend WithEvents panelErrorLogs As System.Windows.Forms.Panel
    Friend WithEvents panelHome As System.Windows.Forms.Panel
    Friend WithEvents panelCalibration As System.Windows.Forms.Panel
    Friend WithEvents panelDiagnostics As System.Windows.Forms.Panel
    Friend WithEvents lvErrorLogs As System.Windows.Forms.ListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents chFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvErrorLogBackUps As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvPersistentLogs As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnErrorLogs As System.Windows.Forms.Button
    Friend WithEvents btnErrorLogBackUps As System.Windows.Forms.Button
    Friend WithEvents btnPersistentLogs As System.Windows.Forms.Button
    Friend WithEvents btnLaunchCalibrationTool As System.Windows.Forms.Button
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnServoRotationApp As System.Windows.Forms.Button
    Friend WithEvents btnSRIXRayApp As System.Windows.Forms.Button
    Friend WithEvents btnXRayCameraShutterInterface As System.Windows.Forms.Button
    Friend WithEvents btnTransGen As System.Windows.Forms.Button
    Friend WithEvents btnShutterController_Locus As System.Windows.Forms.Button
    Friend WithEvents btnMotorController_Locus As System.Windows.Forms.Button
    Friend WithEvents panelCalibrationLocus As System.Windows.Forms.Panel
    Friend WithEvents panelCalibrationLocusSP As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents panelDiagnosticsLocusSP As System.Windows.Forms.Panel
    Friend WithEvents panelDiagnosticsLocus As System.Windows.Forms.Panel
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents lblScannerModel As System.Windows.Forms.Label
    Public WithEvents lblScannerSN As System.Windows.Forms.Label
    Public WithEvents lblXRayTubeSN As System.Windows.Forms.Label
    Public WithEvents lblDetectorSN As System.Windows.Forms.Label
    Public WithEvents lblFreeSpaceDataDrive As System.Windows.Forms.Label
    Public WithEvents lblFreeSpaceCDrive As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents lblFreeSpaceDataDriveLabel As System.Windows.Forms.Label
    Public WithEvents lblIPAddress As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnMotorController_LocusSP As System.Windows.Forms.Button
    Friend WithEvents btnShutterController_LocusSP As System.Windows.Forms.Button
    Friend WithEvents btnMotorControllerDiag_LocusSP As System.Windows.Forms.Button
    Friend WithEvents btnShutterControllerDiag_LocusSP As System.Windows.Forms.Button
    Friend WithEvents btnMotorControllerDiag_Locus As System.Windows.Forms.Button
    Friend WithEvents btnXRayCameraShutterInterfaceDiag As System.Windows.Forms.Button
    Friend WithEvents btnSRIXRayAppDiag As System.Windows.Forms.Button
    Friend WithEvents btnServoRotationAppDiag As System.Windows.Forms.Button
    Friend WithEvents btnShutterControllerDiag_Locus As System.Windows.Forms.Button
    Public WithEvents lblHostName As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnStitchCalibTool As System.Windows.Forms.Button
    Public WithEvents lblVersion As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents lblFrameGrabber As System.Windows.Forms.Label


End Class
