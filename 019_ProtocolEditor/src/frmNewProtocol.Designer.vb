Partial Class frmNewProtocol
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
	Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents Panel7 As System.Windows.Forms.Panel
	Public WithEvents lblAppName As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents btnOK As System.Windows.Forms.Button
	Public WithEvents btnHelp As System.Windows.Forms.Button
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents txtProtocolName As System.Windows.Forms.TextBox
	Public WithEvents lblInstructions As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Panel7 = New System.Windows.Forms.Panel()
		Me.lblAppName = New System.Windows.Forms.Label()
		Me.Label15 = New System.Windows.Forms.Label()
		Me.lblInstructions = New System.Windows.Forms.Label()
		Me.txtProtocolName = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.btnOK = New System.Windows.Forms.Button()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.btnHelp = New System.Windows.Forms.Button()
		Me.Panel7.SuspendLayout()
		Me.SuspendLayout()
		'
		'Panel7
		'
		Me.Panel7.Controls.Add(Me.lblAppName)
		Me.Panel7.Controls.Add(Me.Label15)
		Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
		Me.Panel7.Location = New System.Drawing.Point(0, 0)
		Me.Panel7.Name = "Panel7"
		Me.Panel7.Size = New System.Drawing.Size(340, 40)
		Me.Panel7.TabIndex = 0
		'
		'lblAppName
		'
		Me.lblAppName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblAppName.ForeColor = System.Drawing.Color.White
		Me.lblAppName.Location = New System.Drawing.Point(8, 4)
		Me.lblAppName.Name = "lblAppName"
		Me.lblAppName.Size = New System.Drawing.Size(320, 16)
		Me.lblAppName.TabIndex = 0
		Me.lblAppName.Text = "Protocol Editor"
		'
		'Label15
		'
		Me.Label15.ForeColor = System.Drawing.Color.White
		Me.Label15.Location = New System.Drawing.Point(8, 20)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(320, 16)
		Me.Label15.TabIndex = 1
		Me.Label15.Text = "Protocol name"
		'
		'lblInstructions
		'
		Me.lblInstructions.Location = New System.Drawing.Point(12, 50)
		Me.lblInstructions.Name = "lblInstructions"
		Me.lblInstructions.Size = New System.Drawing.Size(316, 16)
		Me.lblInstructions.TabIndex = 1
		Me.lblInstructions.Text = "Enter a name for the new protocol:"
		'
		'txtProtocolName
		'
		Me.txtProtocolName.Location = New System.Drawing.Point(12, 70)
		Me.txtProtocolName.Name = "txtProtocolName"
		Me.txtProtocolName.Size = New System.Drawing.Size(316, 20)
		Me.txtProtocolName.TabIndex = 2
		Me.txtProtocolName.Text = ""
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(12, 94)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(316, 16)
		Me.Label4.TabIndex = 3
		Me.Label4.Text = "A name cannot hold * \ / : ? "" < > |"
		'
		'btnOK
		'
		Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnOK.Location = New System.Drawing.Point(12, 120)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(90, 24)
		Me.btnOK.TabIndex = 4
		Me.btnOK.Text = "OK"
		'
		'btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(108, 120)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(90, 24)
		Me.btnCancel.TabIndex = 5
		Me.btnCancel.Text = "Cancel"
		'
		'btnHelp
		'
		Me.btnHelp.Visible = False
		Me.btnHelp.Location = New System.Drawing.Point(238, 120)
		Me.btnHelp.Name = "btnHelp"
		Me.btnHelp.Size = New System.Drawing.Size(90, 24)
		Me.btnHelp.TabIndex = 6
		Me.btnHelp.Text = "Help"
		'
		'frmNewProtocol
		'
		Me.AcceptButton = Me.btnOK
		Me.CancelButton = Me.btnCancel
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.ClientSize = New System.Drawing.Size(340, 154)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "New Protocol"
		Me.Controls.Add(Me.Panel7)
		Me.Controls.Add(Me.lblInstructions)
		Me.Controls.Add(Me.txtProtocolName)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnHelp)
		Me.Name = "frmNewProtocol"
		Me.Panel7.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
