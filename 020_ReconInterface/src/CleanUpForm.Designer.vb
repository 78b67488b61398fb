Option Strict Off
Option Explicit On
Partial Class CleanUpForm
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing AndAlso Not components Is Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CleanUpForm))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdHelp = New System.Windows.Forms.Button
		Me.chkEvolverLog = New System.Windows.Forms.CheckBox
		Me.chkDescription = New System.Windows.Forms.CheckBox
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdDelete = New System.Windows.Forms.Button
		Me.chkSubvolCoords = New System.Windows.Forms.CheckBox
		Me.Panel5 = New System.Windows.Forms.Panel
		Me.chkLogFiles = New System.Windows.Forms.CheckBox
		Me.chkMultiBrights = New System.Windows.Forms.CheckBox
		Me.chkAllFiles = New System.Windows.Forms.CheckBox
		Me.chkVolume = New System.Windows.Forms.CheckBox
		Me.chkMiniVol = New System.Windows.Forms.CheckBox
		Me.chkCorrectedAcqData = New System.Windows.Forms.CheckBox
		Me.chkRawAcqData = New System.Windows.Forms.CheckBox
		Me.Panel6 = New System.Windows.Forms.Panel
		Me.Label14 = New System.Windows.Forms.Label
		Me.Panel5.SuspendLayout()
		Me.Panel6.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdHelp
		'
		Me.cmdHelp.BackColor = System.Drawing.Color.FromArgb((104), (117), (163))
		Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdHelp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (0))
		Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdHelp.Location = New System.Drawing.Point((204), (274))
		Me.cmdHelp.Name = "cmdHelp"
		Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdHelp.Size = New System.Drawing.Size((70), (33))
		Me.cmdHelp.TabIndex = 8
		Me.cmdHelp.Text = "&Help"
		'
		'chkEvolverLog
		'
		Me.chkEvolverLog.BackColor = System.Drawing.SystemColors.Control
		Me.chkEvolverLog.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkEvolverLog.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (0))
		Me.chkEvolverLog.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkEvolverLog.Location = New System.Drawing.Point((16), (416))
		Me.chkEvolverLog.Name = "chkEvolverLog"
		Me.chkEvolverLog.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkEvolverLog.Size = New System.Drawing.Size((217), (25))
		Me.chkEvolverLog.TabIndex = 10
		Me.chkEvolverLog.Text = "Evolver.log"
		Me.chkEvolverLog.Visible = False
		'
		'chkDescription
		'
		Me.chkDescription.BackColor = System.Drawing.SystemColors.Control
		Me.chkDescription.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDescription.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (0))
		Me.chkDescription.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDescription.Location = New System.Drawing.Point((16), (448))
		Me.chkDescription.Name = "chkDescription"
		Me.chkDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDescription.Size = New System.Drawing.Size((217), (25))
		Me.chkDescription.TabIndex = 11
		Me.chkDescription.Text = "Volume Description"
		Me.chkDescription.Visible = False
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb((104), (117), (163))
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (0))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point((113), (274))
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size((70), (33))
		Me.cmdCancel.TabIndex = 7
		Me.cmdCancel.Text = "&Cancel"
		'
		'cmdDelete
		'
		Me.cmdDelete.BackColor = System.Drawing.Color.FromArgb((104), (117), (163))
		Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDelete.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (0))
		Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDelete.Location = New System.Drawing.Point((22), (274))
		Me.cmdDelete.Name = "cmdDelete"
		Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDelete.Size = New System.Drawing.Size((70), (33))
		Me.cmdDelete.TabIndex = 6
		Me.cmdDelete.Text = "Delete"
		'
		'chkSubvolCoords
		'
		Me.chkSubvolCoords.BackColor = System.Drawing.SystemColors.Control
		Me.chkSubvolCoords.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSubvolCoords.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (0))
		Me.chkSubvolCoords.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSubvolCoords.Location = New System.Drawing.Point((16), (384))
		Me.chkSubvolCoords.Name = "chkSubvolCoords"
		Me.chkSubvolCoords.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSubvolCoords.Size = New System.Drawing.Size((217), (25))
		Me.chkSubvolCoords.TabIndex = 9
		Me.chkSubvolCoords.Text = "Subvolume coordinates"
		Me.chkSubvolCoords.Visible = False
		'
		'Panel5
		'
		Me.Panel5.BackColor = System.Drawing.Color.FromArgb((141), (152), (190))
		Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel5.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkLogFiles, Me.chkMultiBrights, Me.chkAllFiles, Me.chkVolume, Me.chkMiniVol, Me.chkCorrectedAcqData, Me.chkRawAcqData, Me.Panel6})
		Me.Panel5.Location = New System.Drawing.Point((6), (6))
		Me.Panel5.Name = "Panel5"
		Me.Panel5.Size = New System.Drawing.Size((286), (258))
		Me.Panel5.TabIndex = 68
		'
		'chkLogFiles
		'
		Me.chkLogFiles.BackColor = System.Drawing.Color.FromArgb((141), (152), (190))
		Me.chkLogFiles.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkLogFiles.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
		Me.chkLogFiles.ForeColor = System.Drawing.Color.Black
		Me.chkLogFiles.Location = New System.Drawing.Point((16), (192))
		Me.chkLogFiles.Name = "chkLogFiles"
		Me.chkLogFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkLogFiles.Size = New System.Drawing.Size((265), (25))
		Me.chkLogFiles.TabIndex = 20
		Me.chkLogFiles.Text = "Log Files"
		'
		'chkMultiBrights
		'
		Me.chkMultiBrights.BackColor = System.Drawing.Color.FromArgb((141), (152), (190))
		Me.chkMultiBrights.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkMultiBrights.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
		Me.chkMultiBrights.ForeColor = System.Drawing.Color.Black
		Me.chkMultiBrights.Location = New System.Drawing.Point((16), (160))
		Me.chkMultiBrights.Name = "chkMultiBrights"
		Me.chkMultiBrights.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkMultiBrights.Size = New System.Drawing.Size((265), (25))
		Me.chkMultiBrights.TabIndex = 19
		Me.chkMultiBrights.Text = "Brights Directory"
		'
		'chkAllFiles
		'
		Me.chkAllFiles.BackColor = System.Drawing.Color.FromArgb((141), (152), (190))
		Me.chkAllFiles.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkAllFiles.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
		Me.chkAllFiles.ForeColor = System.Drawing.Color.Black
		Me.chkAllFiles.Location = New System.Drawing.Point((16), (224))
		Me.chkAllFiles.Name = "chkAllFiles"
		Me.chkAllFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkAllFiles.Size = New System.Drawing.Size((265), (25))
		Me.chkAllFiles.TabIndex = 18
		Me.chkAllFiles.Text = "All files for this scan"
		'
		'chkVolume
		'
		Me.chkVolume.BackColor = System.Drawing.Color.FromArgb((141), (152), (190))
		Me.chkVolume.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkVolume.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
		Me.chkVolume.ForeColor = System.Drawing.Color.Black
		Me.chkVolume.Location = New System.Drawing.Point((16), (128))
		Me.chkVolume.Name = "chkVolume"
		Me.chkVolume.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkVolume.Size = New System.Drawing.Size((265), (25))
		Me.chkVolume.TabIndex = 17
		Me.chkVolume.Text = "All Volumes"
		'
		'chkMiniVol
		'
		Me.chkMiniVol.BackColor = System.Drawing.Color.FromArgb((141), (152), (190))
		Me.chkMiniVol.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkMiniVol.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
		Me.chkMiniVol.ForeColor = System.Drawing.Color.Black
		Me.chkMiniVol.Location = New System.Drawing.Point((16), (96))
		Me.chkMiniVol.Name = "chkMiniVol"
		Me.chkMiniVol.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkMiniVol.Size = New System.Drawing.Size((265), (25))
		Me.chkMiniVol.TabIndex = 16
		Me.chkMiniVol.Text = "Mini Volume"
		'
		'chkCorrectedAcqData
		'
		Me.chkCorrectedAcqData.BackColor = System.Drawing.Color.FromArgb((141), (152), (190))
		Me.chkCorrectedAcqData.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCorrectedAcqData.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
		Me.chkCorrectedAcqData.ForeColor = System.Drawing.Color.Black
		Me.chkCorrectedAcqData.Location = New System.Drawing.Point((16), (64))
		Me.chkCorrectedAcqData.Name = "chkCorrectedAcqData"
		Me.chkCorrectedAcqData.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCorrectedAcqData.Size = New System.Drawing.Size((265), (25))
		Me.chkCorrectedAcqData.TabIndex = 15
		Me.chkCorrectedAcqData.Text = "Corrected Acquisition Data"
		'
		'chkRawAcqData
		'
		Me.chkRawAcqData.BackColor = System.Drawing.Color.FromArgb((141), (152), (190))
		Me.chkRawAcqData.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRawAcqData.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
		Me.chkRawAcqData.ForeColor = System.Drawing.Color.Black
		Me.chkRawAcqData.Location = New System.Drawing.Point((16), (32))
		Me.chkRawAcqData.Name = "chkRawAcqData"
		Me.chkRawAcqData.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRawAcqData.Size = New System.Drawing.Size((265), (25))
		Me.chkRawAcqData.TabIndex = 14
		Me.chkRawAcqData.Text = "Raw Acquisition Data"
		'
		'Panel6
		'
		Me.Panel6.BackColor = System.Drawing.Color.FromArgb((104), (117), (163))
		Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel6.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label14})
		Me.Panel6.Location = New System.Drawing.Point((- 1), (0))
		Me.Panel6.Name = "Panel6"
		Me.Panel6.Size = New System.Drawing.Size((536), (22))
		Me.Panel6.TabIndex = 0
		'
		'Label14
		'
		Me.Label14.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
		Me.Label14.ForeColor = System.Drawing.Color.FromArgb((240), (242), (247))
		Me.Label14.Location = New System.Drawing.Point((1), (2))
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size((225), (19))
		Me.Label14.TabIndex = 0
		Me.Label14.Text = "Select Files To Delete"
		'
		'CleanUpForm
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size((5), (13))
		Me.BackColor = System.Drawing.Color.FromArgb((47), (61), (110))
		Me.ClientSize = New System.Drawing.Size((297), (315))
		Me.ControlBox = False
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel5, Me.cmdHelp, Me.chkEvolverLog, Me.chkDescription, Me.cmdCancel, Me.cmdDelete, Me.chkSubvolCoords})
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (0))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point((3), (22))
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "CleanUpForm"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Clean Up - CydaTra"
		Me.Panel5.ResumeLayout(False)
		Me.Panel6.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
	Public WithEvents cmdHelp As System.Windows.Forms.Button
	Public WithEvents chkEvolverLog As System.Windows.Forms.CheckBox
	Public WithEvents chkDescription As System.Windows.Forms.CheckBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdDelete As System.Windows.Forms.Button
	Public WithEvents chkSubvolCoords As System.Windows.Forms.CheckBox
	Friend WithEvents Panel5 As System.Windows.Forms.Panel
	Friend WithEvents Panel6 As System.Windows.Forms.Panel
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents chkLogFiles As System.Windows.Forms.CheckBox
	Public WithEvents chkMultiBrights As System.Windows.Forms.CheckBox
	Public WithEvents chkAllFiles As System.Windows.Forms.CheckBox
	Public WithEvents chkVolume As System.Windows.Forms.CheckBox
	Public WithEvents chkMiniVol As System.Windows.Forms.CheckBox
	Public WithEvents chkCorrectedAcqData As System.Windows.Forms.CheckBox
	Public WithEvents chkRawAcqData As System.Windows.Forms.CheckBox
End Class
