<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class AskWhereToSaveData
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AskWhereToSaveData))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Drive1 = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
		Me.CmdQuit = New System.Windows.Forms.Button
		Me.cmdAccept = New System.Windows.Forms.Button
		Me.Label3 = New System.Windows.Forms.Label
		Me.lblFreeSpace = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me.Drive1.BackColor = System.Drawing.Color.FromArgb(CType(200, Byte), CType(206, Byte), CType(226, Byte))
		Me.Drive1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Drive1.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Drive1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Drive1.Location = New System.Drawing.Point(8, 34)
		Me.Drive1.Name = "Drive1"
		Me.Drive1.Size = New System.Drawing.Size(240, 27)
		Me.Drive1.TabIndex = 1
		Me.CmdQuit.BackColor = System.Drawing.Color.FromArgb(CType(104, Byte), CType(117, Byte), CType(163, Byte))
		Me.CmdQuit.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.CmdQuit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdQuit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdQuit.Location = New System.Drawing.Point(136, 104)
		Me.CmdQuit.Name = "CmdQuit"
		Me.CmdQuit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdQuit.Size = New System.Drawing.Size(80, 32)
		Me.CmdQuit.TabIndex = 3
		Me.CmdQuit.Text = "&Quit"
		Me.cmdAccept.BackColor = System.Drawing.Color.FromArgb(CType(104, Byte), CType(117, Byte), CType(163, Byte))
		Me.cmdAccept.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAccept.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAccept.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAccept.Location = New System.Drawing.Point(40, 104)
		Me.cmdAccept.Name = "cmdAccept"
		Me.cmdAccept.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAccept.Size = New System.Drawing.Size(80, 32)
		Me.cmdAccept.TabIndex = 2
		Me.cmdAccept.Text = "&Accept"
		Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(47, Byte), CType(61, Byte), CType(110, Byte))
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(240, Byte), CType(242, Byte), CType(247, Byte))
		Me.Label3.Location = New System.Drawing.Point(208, 72)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(25, 17)
		Me.Label3.TabIndex = 6
		Me.Label3.Text = "MB"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.lblFreeSpace.BackColor = System.Drawing.Color.FromArgb(CType(47, Byte), CType(61, Byte), CType(110, Byte))
		Me.lblFreeSpace.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFreeSpace.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFreeSpace.ForeColor = System.Drawing.Color.FromArgb(CType(240, Byte), CType(242, Byte), CType(247, Byte))
		Me.lblFreeSpace.Location = New System.Drawing.Point(104, 72)
		Me.lblFreeSpace.Name = "lblFreeSpace"
		Me.lblFreeSpace.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFreeSpace.Size = New System.Drawing.Size(105, 25)
		Me.lblFreeSpace.TabIndex = 5
		Me.lblFreeSpace.Text = "9"
		Me.lblFreeSpace.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(47, Byte), CType(61, Byte), CType(110, Byte))
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(240, Byte), CType(242, Byte), CType(247, Byte))
		Me.Label2.Location = New System.Drawing.Point(8, 72)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(81, 25)
		Me.Label2.TabIndex = 4
		Me.Label2.Text = "Free space:"
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(47, Byte), CType(61, Byte), CType(110, Byte))
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(240, Byte), CType(242, Byte), CType(247, Byte))
		Me.Label1.Location = New System.Drawing.Point(8, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(240, 16)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Choose a drive to save data to:"
		Me.AcceptButton = Me.cmdAccept
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.FromArgb(CType(47, Byte), CType(61, Byte), CType(110, Byte))
		Me.CancelButton = Me.CmdQuit
		Me.ClientSize = New System.Drawing.Size(258, 143)
		Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Drive1, Me.CmdQuit, Me.cmdAccept, Me.Label3, Me.lblFreeSpace, Me.Label2, Me.Label1})
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "AskWhereToSaveData"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WELVIVEX Evolver"
		Me.ResumeLayout(False)
	End Sub
#End Region 
    Public WithEvents Drive1 As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
	Public WithEvents CmdQuit As System.Windows.Forms.Button
	Public WithEvents cmdAccept As System.Windows.Forms.Button
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents lblFreeSpace As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
End Class
