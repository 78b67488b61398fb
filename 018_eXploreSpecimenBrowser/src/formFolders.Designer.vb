Partial Class formFolders
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try 
					'For the start-up form, the first instance
					'created is the default instance.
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(formFolders))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.DriveBox = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
		Me.DirBox = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
		Me.cmdRemove = New System.Windows.Forms.Button
		Me.cmdClose = New System.Windows.Forms.Button
		Me.cmdAdd = New System.Windows.Forms.Button
		Me.listBox = New System.Windows.Forms.ListBox
		Me.SuspendLayout()
		Me.DriveBox.BackColor = System.Drawing.Color.FromArgb(CType(141, Byte), CType(152, Byte), CType(190, Byte))
		Me.DriveBox.Cursor = System.Windows.Forms.Cursors.Default
		Me.DriveBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.DriveBox.ForeColor = System.Drawing.SystemColors.WindowText
		Me.DriveBox.Location = New System.Drawing.Point(6, 206)
		Me.DriveBox.Name = "DriveBox"
		Me.DriveBox.Size = New System.Drawing.Size(297, 23)
		Me.DriveBox.TabIndex = 5
		Me.DirBox.BackColor = System.Drawing.Color.FromArgb(CType(141, Byte), CType(152, Byte), CType(190, Byte))
		Me.DirBox.Cursor = System.Windows.Forms.Cursors.Default
		Me.DirBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.DirBox.ForeColor = System.Drawing.SystemColors.WindowText
		Me.DirBox.IntegralHeight = False
		Me.DirBox.Location = New System.Drawing.Point(6, 230)
		Me.DirBox.Name = "DirBox"
		Me.DirBox.Size = New System.Drawing.Size(297, 210)
		Me.DirBox.TabIndex = 4
		Me.cmdRemove.BackColor = System.Drawing.Color.FromArgb(CType(104, Byte), CType(117, Byte), CType(163, Byte))
		Me.cmdRemove.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRemove.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
		Me.cmdRemove.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdRemove.Location = New System.Drawing.Point(110, 165)
		Me.cmdRemove.Name = "cmdRemove"
		Me.cmdRemove.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRemove.Size = New System.Drawing.Size(89, 32)
		Me.cmdRemove.TabIndex = 3
		Me.cmdRemove.Text = "&Remove"
		Me.cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(104, Byte), CType(117, Byte), CType(163, Byte))
		Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdClose.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
		Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdClose.Location = New System.Drawing.Point(214, 165)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdClose.Size = New System.Drawing.Size(89, 32)
		Me.cmdClose.TabIndex = 2
		Me.cmdClose.Text = "&Close"
		Me.cmdAdd.BackColor = System.Drawing.Color.FromArgb(CType(104, Byte), CType(117, Byte), CType(163, Byte))
		Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAdd.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
		Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAdd.Location = New System.Drawing.Point(8, 165)
		Me.cmdAdd.Name = "cmdAdd"
		Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAdd.Size = New System.Drawing.Size(89, 32)
		Me.cmdAdd.TabIndex = 1
		Me.cmdAdd.Text = "&Add"
		Me.listBox.BackColor = System.Drawing.Color.FromArgb(CType(141, Byte), CType(152, Byte), CType(190, Byte))
		Me.listBox.Cursor = System.Windows.Forms.Cursors.Default
		Me.listBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.listBox.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBox.ItemHeight = 16
		Me.listBox.Location = New System.Drawing.Point(6, 6)
		Me.listBox.Name = "listBox"
		Me.listBox.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.listBox.Size = New System.Drawing.Size(297, 148)
		Me.listBox.Sorted = True
		Me.listBox.TabIndex = 0
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.FromArgb(CType(47, Byte), CType(61, Byte), CType(110, Byte))
		Me.ClientSize = New System.Drawing.Size(309, 445)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.DriveBox, Me.DirBox, Me.cmdRemove, Me.cmdClose, Me.cmdAdd, Me.listBox})
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Name = "formFolders"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Folders"
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents DriveBox As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
	Public WithEvents DirBox As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
	Public WithEvents cmdAdd As System.Windows.Forms.Button
	Public WithEvents listBox As System.Windows.Forms.ListBox
	Public WithEvents cmdClose As System.Windows.Forms.Button
	Public WithEvents cmdRemove As System.Windows.Forms.Button
#End Region
End Class
