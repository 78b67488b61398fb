<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSubjectID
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdAccept As System.Windows.Forms.Button
	Public WithEvents CmdQuit As System.Windows.Forms.Button
	Public WithEvents cmdHelp As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Panel7 As System.Windows.Forms.Panel
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents lblAppName As System.Windows.Forms.Label
	Public WithEvents txtSubjectID As System.Windows.Forms.TextBox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSubjectID))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Label1 = New System.Windows.Forms.Label
		Me.txtSubjectID = New System.Windows.Forms.TextBox
		Me.cmdAccept = New System.Windows.Forms.Button
		Me.cmdHelp = New System.Windows.Forms.Button
		Me.CmdQuit = New System.Windows.Forms.Button
		Me.Panel7 = New System.Windows.Forms.Panel
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.lblAppName = New System.Windows.Forms.Label
		Me.Panel7.SuspendLayout()
		Me.SuspendLayout()
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(47, Byte), CType(61, Byte), CType(110, Byte))
		Me.Label1.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(240, Byte), CType(242, Byte), CType(247, Byte))
		Me.Label1.Location = New System.Drawing.Point(12, 45)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(376, 22)
		Me.Label1.TabIndex = 4
		Me.Label1.Text = "Subject ID:"
		Me.txtSubjectID.BackColor = System.Drawing.Color.FromArgb(CType(200, Byte), CType(206, Byte), CType(226, Byte))
		Me.txtSubjectID.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSubjectID.Location = New System.Drawing.Point(12, 70)
		Me.txtSubjectID.Name = "txtSubjectID"
		Me.txtSubjectID.Size = New System.Drawing.Size(376, 26)
		Me.txtSubjectID.TabIndex = 0
		Me.cmdAccept.BackColor = System.Drawing.Color.FromArgb(CType(104, Byte), CType(117, Byte), CType(163, Byte))
		Me.cmdAccept.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAccept.Location = New System.Drawing.Point(12, 115)
		Me.cmdAccept.Name = "cmdAccept"
		Me.cmdAccept.Size = New System.Drawing.Size(120, 33)
		Me.cmdAccept.TabIndex = 1
		Me.cmdAccept.Text = "&Accept"
		Me.cmdHelp.BackColor = System.Drawing.Color.FromArgb(CType(104, Byte), CType(117, Byte), CType(163, Byte))
		Me.cmdHelp.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdHelp.Location = New System.Drawing.Point(140, 115)
		Me.cmdHelp.Name = "cmdHelp"
		Me.cmdHelp.Size = New System.Drawing.Size(120, 33)
		Me.cmdHelp.TabIndex = 2
		Me.cmdHelp.Text = "&Help"
		Me.CmdQuit.BackColor = System.Drawing.Color.FromArgb(CType(104, Byte), CType(117, Byte), CType(163, Byte))
		Me.CmdQuit.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdQuit.Location = New System.Drawing.Point(268, 115)
		Me.CmdQuit.Name = "CmdQuit"
		Me.CmdQuit.Size = New System.Drawing.Size(120, 33)
		Me.CmdQuit.TabIndex = 3
		Me.CmdQuit.Text = "&Quit"
		Me.AcceptButton = Me.cmdAccept
		Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(141, Byte), CType(152, Byte), CType(190, Byte))
		Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel7.Controls.Add(Me.lblAppName)
		Me.Panel7.Controls.Add(Me.Label4)
		Me.Panel7.Controls.Add(Me.Label15)
		Me.Panel7.Location = New System.Drawing.Point(0, 0)
		Me.Panel7.Name = "Panel7"
		Me.Panel7.Size = New System.Drawing.Size(400, 31)
		Me.Panel7.TabIndex = 10
		Me.Label15.BackColor = System.Drawing.Color.White
		Me.Label15.Image = CType(resources.GetObject("Label15.Image"), System.Drawing.Image)
		Me.Label15.Location = New System.Drawing.Point(0, 0)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(61, 29)
		Me.Label15.TabIndex = 0
		Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(141, Byte), CType(152, Byte), CType(190, Byte))
		Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.Color.Black
		Me.Label4.Location = New System.Drawing.Point(62, 2)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(180, 26)
		Me.Label4.TabIndex = 1
		Me.Label4.Text = "Contoso Imaging"
		Me.lblAppName.BackColor = System.Drawing.Color.FromArgb(CType(141, Byte), CType(152, Byte), CType(190, Byte))
		Me.lblAppName.Font = New System.Drawing.Font("Univers 57 Condensed", 14.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblAppName.ForeColor = System.Drawing.Color.Black
		Me.lblAppName.Location = New System.Drawing.Point(250, 2)
		Me.lblAppName.Name = "lblAppName"
		Me.lblAppName.Size = New System.Drawing.Size(145, 26)
		Me.lblAppName.TabIndex = 2
		Me.lblAppName.Text = "Scan Control"
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.FromArgb(CType(47, Byte), CType(61, Byte), CType(110, Byte))
		Me.ClientSize = New System.Drawing.Size(400, 160)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel7, Me.Label1, Me.txtSubjectID, Me.cmdAccept, Me.cmdHelp, Me.CmdQuit})
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.Name = "frmSubjectID"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "WELVIVEX eXplore Scan Control"
		Me.Panel7.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
