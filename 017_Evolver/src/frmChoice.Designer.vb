<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmChoice
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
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
	Public WithEvents cmdHelp As System.Windows.Forms.Button
	Public WithEvents cmdQuit As System.Windows.Forms.Button
	Public WithEvents cmdAdd As System.Windows.Forms.Button
	Public WithEvents cmdNew As System.Windows.Forms.Button
	Friend WithEvents Panel7 As System.Windows.Forms.Panel
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents lblAppName As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmChoice))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdNew = New System.Windows.Forms.Button
		Me.cmdAdd = New System.Windows.Forms.Button
		Me.cmdHelp = New System.Windows.Forms.Button
		Me.cmdQuit = New System.Windows.Forms.Button
		Me.Panel7 = New System.Windows.Forms.Panel
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.lblAppName = New System.Windows.Forms.Label
		Me.Panel7.SuspendLayout()
		Me.SuspendLayout()
		Me.cmdNew.BackColor = System.Drawing.Color.FromArgb(CType(104, Byte), CType(117, Byte), CType(163, Byte))
		Me.cmdNew.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdNew.Location = New System.Drawing.Point(60, 50)
		Me.cmdNew.Name = "cmdNew"
		Me.cmdNew.Size = New System.Drawing.Size(280, 33)
		Me.cmdNew.TabIndex = 0
		Me.cmdNew.Text = "&New Subject"
		Me.cmdAdd.BackColor = System.Drawing.Color.FromArgb(CType(104, Byte), CType(117, Byte), CType(163, Byte))
		Me.cmdAdd.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAdd.Location = New System.Drawing.Point(60, 95)
		Me.cmdAdd.Name = "cmdAdd"
		Me.cmdAdd.Size = New System.Drawing.Size(280, 33)
		Me.cmdAdd.TabIndex = 1
		Me.cmdAdd.Text = "&Add Scan to Existing Subject"
		Me.cmdHelp.BackColor = System.Drawing.Color.FromArgb(CType(104, Byte), CType(117, Byte), CType(163, Byte))
		Me.cmdHelp.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdHelp.Location = New System.Drawing.Point(60, 160)
		Me.cmdHelp.Name = "cmdHelp"
		Me.cmdHelp.Size = New System.Drawing.Size(130, 33)
		Me.cmdHelp.TabIndex = 2
		Me.cmdHelp.Text = "&Help"
		Me.cmdQuit.BackColor = System.Drawing.Color.FromArgb(CType(104, Byte), CType(117, Byte), CType(163, Byte))
		Me.cmdQuit.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdQuit.Location = New System.Drawing.Point(210, 160)
		Me.cmdQuit.Name = "cmdQuit"
		Me.cmdQuit.Size = New System.Drawing.Size(130, 33)
		Me.cmdQuit.TabIndex = 3
		Me.cmdQuit.Text = "&Quit"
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
		Me.ClientSize = New System.Drawing.Size(400, 210)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel7, Me.cmdNew, Me.cmdAdd, Me.cmdHelp, Me.cmdQuit})
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.Name = "frmChoice"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "WELVIVEX eXplore Scan Control"
		Me.Panel7.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
