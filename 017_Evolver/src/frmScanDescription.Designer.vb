<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmScanDescription
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents cmdAccept As System.Windows.Forms.Button
	Public WithEvents CmdQuit As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents txtDescription As System.Windows.Forms.TextBox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmScanDescription))
		Me.Label1 = New System.Windows.Forms.Label
		Me.txtDescription = New System.Windows.Forms.TextBox
		Me.cmdAccept = New System.Windows.Forms.Button
		Me.CmdQuit = New System.Windows.Forms.Button
		Me.SuspendLayout()
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(47, Byte), CType(61, Byte), CType(110, Byte))
		Me.Label1.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(240, Byte), CType(242, Byte), CType(247, Byte))
		Me.Label1.Location = New System.Drawing.Point(12, 12)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(376, 22)
		Me.Label1.TabIndex = 3
		Me.Label1.Text = "Scan description:"
		Me.txtDescription.BackColor = System.Drawing.Color.FromArgb(CType(200, Byte), CType(206, Byte), CType(226, Byte))
		Me.txtDescription.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDescription.Location = New System.Drawing.Point(12, 37)
		Me.txtDescription.Name = "txtDescription"
		Me.txtDescription.Size = New System.Drawing.Size(376, 26)
		Me.txtDescription.TabIndex = 0
		Me.cmdAccept.BackColor = System.Drawing.Color.FromArgb(CType(104, Byte), CType(117, Byte), CType(163, Byte))
		Me.cmdAccept.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAccept.Location = New System.Drawing.Point(76, 80)
		Me.cmdAccept.Name = "cmdAccept"
		Me.cmdAccept.Size = New System.Drawing.Size(120, 33)
		Me.cmdAccept.TabIndex = 1
		Me.cmdAccept.Text = "&Accept"
		Me.CmdQuit.BackColor = System.Drawing.Color.FromArgb(CType(104, Byte), CType(117, Byte), CType(163, Byte))
		Me.CmdQuit.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdQuit.Location = New System.Drawing.Point(204, 80)
		Me.CmdQuit.Name = "CmdQuit"
		Me.CmdQuit.Size = New System.Drawing.Size(120, 33)
		Me.CmdQuit.TabIndex = 2
		Me.CmdQuit.Text = "&Quit"
		Me.AcceptButton = Me.cmdAccept
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.FromArgb(CType(47, Byte), CType(61, Byte), CType(110, Byte))
		Me.ClientSize = New System.Drawing.Size(400, 125)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.txtDescription, Me.cmdAccept, Me.CmdQuit})
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.Name = "frmScanDescription"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "WELVIVEX eXplore Scan Control"
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
