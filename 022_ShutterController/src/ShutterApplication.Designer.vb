Option Strict Off
Option Explicit On
Partial Public Class ShutterApplication
	Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents cmdQuit As System.Windows.Forms.Button
    Public WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents cmdShutdownShutter As System.Windows.Forms.Button
    Public WithEvents cmdStopShutter As System.Windows.Forms.Button
    Public WithEvents cmdStartShutter As System.Windows.Forms.Button
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents txtExposureTime As System.Windows.Forms.TextBox
    Public WithEvents cmbBinMode As System.Windows.Forms.ComboBox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents cmbCamera As System.Windows.Forms.ComboBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.cmbCamera = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cmbBinMode = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtExposureTime = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.cmdStartShutter = New System.Windows.Forms.Button
        Me.cmdStopShutter = New System.Windows.Forms.Button
        Me.cmdShutdownShutter = New System.Windows.Forms.Button
        Me.cmdQuit = New System.Windows.Forms.Button
        Me.Panel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(272, 25)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Shutter"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(8, 32)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(272, 1)
        Me.Label15.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(8, 44)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(121, 25)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "&Camera:"
        '
        'cmbCamera
        '
        Me.cmbCamera.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.cmbCamera.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCamera.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCamera.Location = New System.Drawing.Point(132, 40)
        Me.cmbCamera.Name = "cmbCamera"
        Me.cmbCamera.Size = New System.Drawing.Size(148, 27)
        Me.cmbCamera.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(8, 78)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(121, 25)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "&Bin Mode:"
        '
        'cmbBinMode
        '
        Me.cmbBinMode.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.cmbBinMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBinMode.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBinMode.Location = New System.Drawing.Point(132, 74)
        Me.cmbBinMode.Name = "cmbBinMode"
        Me.cmbBinMode.Size = New System.Drawing.Size(148, 27)
        Me.cmbBinMode.TabIndex = 5
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(8, 112)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(121, 25)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "&Exposure Time:"
        '
        'txtExposureTime
        '
        Me.txtExposureTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.txtExposureTime.MaxLength = 5
        Me.txtExposureTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtExposureTime.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExposureTime.Location = New System.Drawing.Point(132, 108)
        Me.txtExposureTime.Name = "txtExposureTime"
        Me.txtExposureTime.Size = New System.Drawing.Size(80, 25)
        Me.txtExposureTime.TabIndex = 7
        Me.txtExposureTime.Text = "500"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Label14.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(216, 112)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(41, 25)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "ms"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(8, 142)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(272, 1)
        Me.Label16.TabIndex = 9
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Panel7.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label3, Me.Label15, Me.Label10, Me.cmbCamera, Me.Label12, Me.cmbBinMode, Me.Label13, Me.txtExposureTime, Me.Label14, Me.Label16})
        Me.Panel7.Location = New System.Drawing.Point(8, 8)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(288, 148)
        Me.Panel7.TabIndex = 0
        '
        'cmdStartShutter
        '
        Me.cmdStartShutter.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdStartShutter.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStartShutter.Location = New System.Drawing.Point(304, 8)
        Me.cmdStartShutter.Name = "cmdStartShutter"
        Me.cmdStartShutter.Size = New System.Drawing.Size(188, 33)
        Me.cmdStartShutter.TabIndex = 1
        Me.cmdStartShutter.Text = "Sta&rt Shutter"
        '
        'cmdStopShutter
        '
        Me.cmdStopShutter.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdStopShutter.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStopShutter.Location = New System.Drawing.Point(304, 46)
        Me.cmdStopShutter.Name = "cmdStopShutter"
        Me.cmdStopShutter.Size = New System.Drawing.Size(188, 33)
        Me.cmdStopShutter.TabIndex = 2
        Me.cmdStopShutter.Text = "Stop / Home Sh&utter"
        '
        'cmdShutdownShutter
        '
        Me.cmdShutdownShutter.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdShutdownShutter.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShutdownShutter.Location = New System.Drawing.Point(304, 84)
        Me.cmdShutdownShutter.Name = "cmdShutdownShutter"
        Me.cmdShutdownShutter.Size = New System.Drawing.Size(188, 33)
        Me.cmdShutdownShutter.TabIndex = 3
        Me.cmdShutdownShutter.Text = "Shutdown Shutter"
        '
        'cmdQuit
        '
        Me.cmdQuit.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdQuit.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuit.Location = New System.Drawing.Point(304, 122)
        Me.cmdQuit.Name = "cmdQuit"
        Me.cmdQuit.Size = New System.Drawing.Size(188, 33)
        Me.cmdQuit.TabIndex = 4
        Me.cmdQuit.Text = "&Quit"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'ShutterApplication
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(500, 164)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel7, Me.cmdStartShutter, Me.cmdStopShutter, Me.cmdShutdownShutter, Me.cmdQuit})
        Me.Name = "ShutterApplication"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Shutter Controller"
        Me.Panel7.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
