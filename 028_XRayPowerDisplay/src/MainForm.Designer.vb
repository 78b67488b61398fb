Partial Class MainForm
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	Public WithEvents Timer_Renamed As System.Windows.Forms.Timer
    Friend WithEvents lblVoltage As System.Windows.Forms.Label
    Friend WithEvents lblCurrent As System.Windows.Forms.Label
    Public WithEvents lblXRayOnOff As System.Windows.Forms.Label
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.lblXRayOnOff = New System.Windows.Forms.Label
		Me.Timer_Renamed = New System.Windows.Forms.Timer(Me.components)
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblVoltage = New System.Windows.Forms.Label
        Me.lblCurrent = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblXRayOnOff
        '
        Me.lblXRayOnOff.BackColor = System.Drawing.Color.Red
        Me.lblXRayOnOff.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblXRayOnOff.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXRayOnOff.ForeColor = System.Drawing.Color.White
        Me.lblXRayOnOff.Location = New System.Drawing.Point(8, 32)
        Me.lblXRayOnOff.Name = "lblXRayOnOff"
        Me.lblXRayOnOff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblXRayOnOff.Size = New System.Drawing.Size(201, 33)
        Me.lblXRayOnOff.TabIndex = 0
        Me.lblXRayOnOff.Text = "X-Rays Are OFF"
        Me.lblXRayOnOff.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblXRayOnOff, "Click here to move the window")
        '
        'Timer_Renamed
        '
        Me.Timer_Renamed.Interval = 1
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(-1, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(217, 25)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Tube Status"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblVoltage
        '
        Me.lblVoltage.BackColor = System.Drawing.Color.Maroon
        Me.lblVoltage.ForeColor = System.Drawing.Color.White
        Me.lblVoltage.Location = New System.Drawing.Point(6, 6)
        Me.lblVoltage.Name = "lblVoltage"
        Me.lblVoltage.Size = New System.Drawing.Size(34, 16)
        Me.lblVoltage.TabIndex = 2
        Me.lblVoltage.Text = "-- kV"
        Me.lblVoltage.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblVoltage.Visible = False
        '
        'lblCurrent
        '
        Me.lblCurrent.BackColor = System.Drawing.Color.Maroon
        Me.lblCurrent.ForeColor = System.Drawing.Color.White
        Me.lblCurrent.Location = New System.Drawing.Point(176, 6)
        Me.lblCurrent.Name = "lblCurrent"
        Me.lblCurrent.Size = New System.Drawing.Size(40, 16)
        Me.lblCurrent.TabIndex = 3
        Me.lblCurrent.Text = "-- uA"
        Me.lblCurrent.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblCurrent.Visible = False
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(218, 72)
        Me.Controls.Add(Me.lblCurrent)
        Me.Controls.Add(Me.lblVoltage)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblXRayOnOff)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MainForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "e"
        Me.ResumeLayout(False)

    End Sub
End Class
