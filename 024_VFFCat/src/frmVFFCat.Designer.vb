Partial Class frmVFFCat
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Timer_Renamed As System.Windows.Forms.Timer
	Public WithEvents cmdQuit As System.Windows.Forms.Button
	Public WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents panelStitch As System.Windows.Forms.Panel
	Public WithEvents btnStitch As System.Windows.Forms.Button
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents panelCat As System.Windows.Forms.Panel
	Public WithEvents cmdAppendFiles As System.Windows.Forms.Button
	Public WithEvents txtEndNumber As System.Windows.Forms.TextBox
	Public WithEvents txtStartNumber As System.Windows.Forms.TextBox
	Public WithEvents txtOutputFile As System.Windows.Forms.TextBox
	Public WithEvents txtFileSpec As System.Windows.Forms.TextBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents txtStitchInput1 As System.Windows.Forms.TextBox
	Public WithEvents txtStitchInput2 As System.Windows.Forms.TextBox
	Public WithEvents txtStitchOutput As System.Windows.Forms.TextBox
	Public WithEvents cmdStartTwo3D As System.Windows.Forms.Button
	Public WithEvents cmdStart As System.Windows.Forms.Button
	Public WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents btnCatTab As System.Windows.Forms.Button
	Friend WithEvents btnStitchTab As System.Windows.Forms.Button
	Friend WithEvents panelLogo As System.Windows.Forms.Panel
	Public WithEvents txtMatrix As System.Windows.Forms.TextBox
	Friend WithEvents btnLaunchOutputFile As System.Windows.Forms.Button
	Friend WithEvents btnLaunchInputFile2 As System.Windows.Forms.Button
	Friend WithEvents btnLaunchInputFile1 As System.Windows.Forms.Button
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents lbxInputFiles As System.Windows.Forms.ListBox
	Friend WithEvents panelStitchMulti As System.Windows.Forms.Panel
	Friend WithEvents btnMVOutputFiles As System.Windows.Forms.Button
	Friend WithEvents btnMVInputFiles As System.Windows.Forms.Button
	Public WithEvents btnStitchMulti As System.Windows.Forms.Button
	Friend WithEvents btnDeleteEntry As System.Windows.Forms.Button
	Public WithEvents txtMatrixMulti As System.Windows.Forms.TextBox
	Public WithEvents txtStitchOutputMulti As System.Windows.Forms.TextBox
	Friend WithEvents btnClearList As System.Windows.Forms.Button
	Friend WithEvents btnViewVolume As System.Windows.Forms.Button
	Public WithEvents lblTransform As System.Windows.Forms.Label
	Public WithEvents txtXShift As System.Windows.Forms.TextBox
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents txtYShift As System.Windows.Forms.TextBox
	Public WithEvents Label12 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmVFFCat))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Timer_Renamed = New System.Windows.Forms.Timer(Me.components)
		Me.panelLogo = New System.Windows.Forms.Panel()
		Me.Label16 = New System.Windows.Forms.Label()
		Me.Label15 = New System.Windows.Forms.Label()
		Me.btnCatTab = New System.Windows.Forms.Button()
		Me.btnStitchTab = New System.Windows.Forms.Button()
		Me.panelCat = New System.Windows.Forms.Panel()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.txtFileSpec = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.txtStartNumber = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.txtEndNumber = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.txtOutputFile = New System.Windows.Forms.TextBox()
		Me.cmdStart = New System.Windows.Forms.Button()
		Me.cmdStartTwo3D = New System.Windows.Forms.Button()
		Me.cmdAppendFiles = New System.Windows.Forms.Button()
		Me.panelStitch = New System.Windows.Forms.Panel()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.txtStitchInput1 = New System.Windows.Forms.TextBox()
		Me.btnLaunchInputFile1 = New System.Windows.Forms.Button()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.txtStitchInput2 = New System.Windows.Forms.TextBox()
		Me.btnLaunchInputFile2 = New System.Windows.Forms.Button()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.txtStitchOutput = New System.Windows.Forms.TextBox()
		Me.btnLaunchOutputFile = New System.Windows.Forms.Button()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.txtMatrix = New System.Windows.Forms.TextBox()
		Me.btnStitch = New System.Windows.Forms.Button()
		Me.panelStitchMulti = New System.Windows.Forms.Panel()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.lbxInputFiles = New System.Windows.Forms.ListBox()
		Me.btnMVInputFiles = New System.Windows.Forms.Button()
		Me.btnDeleteEntry = New System.Windows.Forms.Button()
		Me.btnClearList = New System.Windows.Forms.Button()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.txtStitchOutputMulti = New System.Windows.Forms.TextBox()
		Me.btnMVOutputFiles = New System.Windows.Forms.Button()
		Me.lblTransform = New System.Windows.Forms.Label()
		Me.txtMatrixMulti = New System.Windows.Forms.TextBox()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.txtXShift = New System.Windows.Forms.TextBox()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.txtYShift = New System.Windows.Forms.TextBox()
		Me.btnStitchMulti = New System.Windows.Forms.Button()
		Me.btnViewVolume = New System.Windows.Forms.Button()
		Me.cmdQuit = New System.Windows.Forms.Button()
		Me.panelLogo.SuspendLayout()
		Me.panelCat.SuspendLayout()
		Me.panelStitch.SuspendLayout()
		Me.panelStitchMulti.SuspendLayout()
		Me.SuspendLayout()
		'
		'panelLogo
		'
		Me.panelLogo.BackColor = System.Drawing.Color.FromArgb(CType(104, Byte), CType(117, Byte), CType(163, Byte))
		Me.panelLogo.BackgroundImage = CType(resources.GetObject("panelLogo.BackgroundImage"), System.Drawing.Image)
		Me.panelLogo.Controls.Add(Me.Label16)
		Me.panelLogo.Controls.Add(Me.Label15)
		Me.panelLogo.Controls.Add(Me.btnCatTab)
		Me.panelLogo.Controls.Add(Me.btnStitchTab)
		Me.panelLogo.Location = New System.Drawing.Point(0, 0)
		Me.panelLogo.Name = "panelLogo"
		Me.panelLogo.Size = New System.Drawing.Size(512, 72)
		'
		'Label16
		'
		Me.Label16.BackColor = System.Drawing.Color.Transparent
		Me.Label16.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
		Me.Label16.ForeColor = System.Drawing.Color.White
		Me.Label16.Location = New System.Drawing.Point(8, 6)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(300, 22)
		Me.Label16.Text = "eXplore VFF Concatenation"
		'
		'Label15
		'
		Me.Label15.BackColor = System.Drawing.Color.Transparent
		Me.Label15.ForeColor = System.Drawing.Color.White
		Me.Label15.Location = New System.Drawing.Point(310, 10)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(194, 18)
		Me.Label15.Text = "Append and stitch VFF volumes"
		Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'btnCatTab
		'
		Me.btnCatTab.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnCatTab.Location = New System.Drawing.Point(8, 40)
		Me.btnCatTab.Name = "btnCatTab"
		Me.btnCatTab.Size = New System.Drawing.Size(120, 28)
		Me.btnCatTab.TabIndex = 0
		Me.btnCatTab.Text = "Concatenate"
		'
		'btnStitchTab
		'
		Me.btnStitchTab.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnStitchTab.Location = New System.Drawing.Point(132, 40)
		Me.btnStitchTab.Name = "btnStitchTab"
		Me.btnStitchTab.Size = New System.Drawing.Size(120, 28)
		Me.btnStitchTab.TabIndex = 1
		Me.btnStitchTab.Text = "Stitch"
		Me.ToolTip1.SetToolTip(Me.btnStitchTab, "Click again to switch between stitching a list and stitching two files")
		'
		'panelCat
		'
		Me.panelCat.Controls.Add(Me.Label5)
		Me.panelCat.Controls.Add(Me.Label1)
		Me.panelCat.Controls.Add(Me.txtFileSpec)
		Me.panelCat.Controls.Add(Me.Label2)
		Me.panelCat.Controls.Add(Me.txtStartNumber)
		Me.panelCat.Controls.Add(Me.Label3)
		Me.panelCat.Controls.Add(Me.txtEndNumber)
		Me.panelCat.Controls.Add(Me.Label4)
		Me.panelCat.Controls.Add(Me.txtOutputFile)
		Me.panelCat.Controls.Add(Me.cmdStart)
		Me.panelCat.Controls.Add(Me.cmdStartTwo3D)
		Me.panelCat.Controls.Add(Me.cmdAppendFiles)
		Me.panelCat.Location = New System.Drawing.Point(0, 72)
		Me.panelCat.Name = "panelCat"
		Me.panelCat.Size = New System.Drawing.Size(512, 290)
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(8, 8)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(496, 32)
		Me.Label5.Text = "Drop the first file of a numbered sequence (name.0001.vff) on the file spec, or type a spec with %04d for the number. Append two 3D uses the spec as a plain prefix."
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 52)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(90, 16)
		Me.Label1.Text = "File spec:"
		'
		'txtFileSpec
		'
		Me.txtFileSpec.AllowDrop = True
		Me.txtFileSpec.Location = New System.Drawing.Point(100, 48)
		Me.txtFileSpec.Name = "txtFileSpec"
		Me.txtFileSpec.Size = New System.Drawing.Size(404, 20)
		Me.txtFileSpec.TabIndex = 0
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(8, 82)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(90, 16)
		Me.Label2.Text = "Start number:"
		'
		'txtStartNumber
		'
		Me.txtStartNumber.Location = New System.Drawing.Point(100, 78)
		Me.txtStartNumber.Name = "txtStartNumber"
		Me.txtStartNumber.Size = New System.Drawing.Size(60, 20)
		Me.txtStartNumber.TabIndex = 1
		Me.txtStartNumber.Text = "0"
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(180, 82)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(80, 16)
		Me.Label3.Text = "End number:"
		'
		'txtEndNumber
		'
		Me.txtEndNumber.Location = New System.Drawing.Point(262, 78)
		Me.txtEndNumber.Name = "txtEndNumber"
		Me.txtEndNumber.Size = New System.Drawing.Size(60, 20)
		Me.txtEndNumber.TabIndex = 2
		Me.txtEndNumber.Text = "0"
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(8, 112)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(90, 16)
		Me.Label4.Text = "Output file:"
		'
		'txtOutputFile
		'
		Me.txtOutputFile.AllowDrop = True
		Me.txtOutputFile.Location = New System.Drawing.Point(100, 108)
		Me.txtOutputFile.Name = "txtOutputFile"
		Me.txtOutputFile.Size = New System.Drawing.Size(404, 20)
		Me.txtOutputFile.TabIndex = 3
		'
		'cmdStart
		'
		Me.cmdStart.Location = New System.Drawing.Point(100, 144)
		Me.cmdStart.Name = "cmdStart"
		Me.cmdStart.Size = New System.Drawing.Size(130, 28)
		Me.cmdStart.TabIndex = 4
		Me.cmdStart.Text = "&Concatenate"
		Me.ToolTip1.SetToolTip(Me.cmdStart, "Join the 16-bit files start to end of the spec into the output volume")
		'
		'cmdStartTwo3D
		'
		Me.cmdStartTwo3D.Location = New System.Drawing.Point(236, 144)
		Me.cmdStartTwo3D.Name = "cmdStartTwo3D"
		Me.cmdStartTwo3D.Size = New System.Drawing.Size(130, 28)
		Me.cmdStartTwo3D.TabIndex = 5
		Me.cmdStartTwo3D.Text = "Append &two 3D"
		Me.ToolTip1.SetToolTip(Me.cmdStartTwo3D, "Append the 16-bit volume spec+end.vff to spec+start.vff")
		'
		'cmdAppendFiles
		'
		Me.cmdAppendFiles.Location = New System.Drawing.Point(372, 144)
		Me.cmdAppendFiles.Name = "cmdAppendFiles"
		Me.cmdAppendFiles.Size = New System.Drawing.Size(132, 28)
		Me.cmdAppendFiles.TabIndex = 6
		Me.cmdAppendFiles.Text = "&Append files"
		Me.ToolTip1.SetToolTip(Me.cmdAppendFiles, "Join the files start to end of the spec, of any bit depth")
		'
		'panelStitch
		'
		Me.panelStitch.Controls.Add(Me.Label6)
		Me.panelStitch.Controls.Add(Me.txtStitchInput1)
		Me.panelStitch.Controls.Add(Me.btnLaunchInputFile1)
		Me.panelStitch.Controls.Add(Me.Label7)
		Me.panelStitch.Controls.Add(Me.txtStitchInput2)
		Me.panelStitch.Controls.Add(Me.btnLaunchInputFile2)
		Me.panelStitch.Controls.Add(Me.Label8)
		Me.panelStitch.Controls.Add(Me.txtStitchOutput)
		Me.panelStitch.Controls.Add(Me.btnLaunchOutputFile)
		Me.panelStitch.Controls.Add(Me.Label9)
		Me.panelStitch.Controls.Add(Me.txtMatrix)
		Me.panelStitch.Controls.Add(Me.btnStitch)
		Me.panelStitch.Location = New System.Drawing.Point(0, 72)
		Me.panelStitch.Name = "panelStitch"
		Me.panelStitch.Size = New System.Drawing.Size(512, 290)
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(8, 12)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(90, 16)
		Me.Label6.Text = "Input file 1:"
		'
		'txtStitchInput1
		'
		Me.txtStitchInput1.AllowDrop = True
		Me.txtStitchInput1.Location = New System.Drawing.Point(100, 8)
		Me.txtStitchInput1.Name = "txtStitchInput1"
		Me.txtStitchInput1.Size = New System.Drawing.Size(330, 20)
		Me.txtStitchInput1.TabIndex = 0
		'
		'btnLaunchInputFile1
		'
		Me.btnLaunchInputFile1.Location = New System.Drawing.Point(436, 6)
		Me.btnLaunchInputFile1.Name = "btnLaunchInputFile1"
		Me.btnLaunchInputFile1.Size = New System.Drawing.Size(68, 24)
		Me.btnLaunchInputFile1.TabIndex = 1
		Me.btnLaunchInputFile1.Text = "Open"
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(8, 42)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(90, 16)
		Me.Label7.Text = "Input file 2:"
		'
		'txtStitchInput2
		'
		Me.txtStitchInput2.AllowDrop = True
		Me.txtStitchInput2.Location = New System.Drawing.Point(100, 38)
		Me.txtStitchInput2.Name = "txtStitchInput2"
		Me.txtStitchInput2.Size = New System.Drawing.Size(330, 20)
		Me.txtStitchInput2.TabIndex = 2
		'
		'btnLaunchInputFile2
		'
		Me.btnLaunchInputFile2.Location = New System.Drawing.Point(436, 36)
		Me.btnLaunchInputFile2.Name = "btnLaunchInputFile2"
		Me.btnLaunchInputFile2.Size = New System.Drawing.Size(68, 24)
		Me.btnLaunchInputFile2.TabIndex = 3
		Me.btnLaunchInputFile2.Text = "Open"
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(8, 72)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(90, 16)
		Me.Label8.Text = "Output file:"
		'
		'txtStitchOutput
		'
		Me.txtStitchOutput.Location = New System.Drawing.Point(100, 68)
		Me.txtStitchOutput.Name = "txtStitchOutput"
		Me.txtStitchOutput.Size = New System.Drawing.Size(330, 20)
		Me.txtStitchOutput.TabIndex = 4
		'
		'btnLaunchOutputFile
		'
		Me.btnLaunchOutputFile.Location = New System.Drawing.Point(436, 66)
		Me.btnLaunchOutputFile.Name = "btnLaunchOutputFile"
		Me.btnLaunchOutputFile.Size = New System.Drawing.Size(68, 24)
		Me.btnLaunchOutputFile.TabIndex = 5
		Me.btnLaunchOutputFile.Text = "Open"
		'
		'Label9
		'
		Me.Label9.Location = New System.Drawing.Point(8, 102)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(496, 16)
		Me.Label9.Text = "Transformation matrix (16 floating point elements, row by row):"
		'
		'txtMatrix
		'
		Me.txtMatrix.Location = New System.Drawing.Point(8, 120)
		Me.txtMatrix.Name = "txtMatrix"
		Me.txtMatrix.Size = New System.Drawing.Size(496, 20)
		Me.txtMatrix.TabIndex = 6
		Me.txtMatrix.Text = "1 0 0 0 0 1 0 0 0 0 1 0 0 0 0 1"
		'
		'btnStitch
		'
		Me.btnStitch.Location = New System.Drawing.Point(100, 152)
		Me.btnStitch.Name = "btnStitch"
		Me.btnStitch.Size = New System.Drawing.Size(130, 28)
		Me.btnStitch.TabIndex = 7
		Me.btnStitch.Text = "&Stitch"
		'
		'panelStitchMulti
		'
		Me.panelStitchMulti.Controls.Add(Me.Label11)
		Me.panelStitchMulti.Controls.Add(Me.lbxInputFiles)
		Me.panelStitchMulti.Controls.Add(Me.btnMVInputFiles)
		Me.panelStitchMulti.Controls.Add(Me.btnDeleteEntry)
		Me.panelStitchMulti.Controls.Add(Me.btnClearList)
		Me.panelStitchMulti.Controls.Add(Me.Label13)
		Me.panelStitchMulti.Controls.Add(Me.txtStitchOutputMulti)
		Me.panelStitchMulti.Controls.Add(Me.btnMVOutputFiles)
		Me.panelStitchMulti.Controls.Add(Me.lblTransform)
		Me.panelStitchMulti.Controls.Add(Me.txtMatrixMulti)
		Me.panelStitchMulti.Controls.Add(Me.Label10)
		Me.panelStitchMulti.Controls.Add(Me.txtXShift)
		Me.panelStitchMulti.Controls.Add(Me.Label12)
		Me.panelStitchMulti.Controls.Add(Me.txtYShift)
		Me.panelStitchMulti.Controls.Add(Me.btnStitchMulti)
		Me.panelStitchMulti.Controls.Add(Me.btnViewVolume)
		Me.panelStitchMulti.Location = New System.Drawing.Point(0, 72)
		Me.panelStitchMulti.Name = "panelStitchMulti"
		Me.panelStitchMulti.Size = New System.Drawing.Size(512, 290)
		'
		'Label11
		'
		Me.Label11.Location = New System.Drawing.Point(8, 8)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(400, 16)
		Me.Label11.Text = "Volumes to stitch, in order (drag VFF files here):"
		'
		'lbxInputFiles
		'
		Me.lbxInputFiles.AllowDrop = True
		Me.lbxInputFiles.HorizontalScrollbar = True
		Me.lbxInputFiles.Location = New System.Drawing.Point(8, 26)
		Me.lbxInputFiles.Name = "lbxInputFiles"
		Me.lbxInputFiles.Size = New System.Drawing.Size(400, 134)
		Me.lbxInputFiles.TabIndex = 0
		'
		'btnMVInputFiles
		'
		Me.btnMVInputFiles.Location = New System.Drawing.Point(414, 26)
		Me.btnMVInputFiles.Name = "btnMVInputFiles"
		Me.btnMVInputFiles.Size = New System.Drawing.Size(90, 26)
		Me.btnMVInputFiles.TabIndex = 1
		Me.btnMVInputFiles.Text = "Open"
		Me.ToolTip1.SetToolTip(Me.btnMVInputFiles, "Open the selected volume")
		'
		'btnDeleteEntry
		'
		Me.btnDeleteEntry.Location = New System.Drawing.Point(414, 58)
		Me.btnDeleteEntry.Name = "btnDeleteEntry"
		Me.btnDeleteEntry.Size = New System.Drawing.Size(90, 26)
		Me.btnDeleteEntry.TabIndex = 2
		Me.btnDeleteEntry.Text = "&Delete entry"
		'
		'btnClearList
		'
		Me.btnClearList.Location = New System.Drawing.Point(414, 90)
		Me.btnClearList.Name = "btnClearList"
		Me.btnClearList.Size = New System.Drawing.Size(90, 26)
		Me.btnClearList.TabIndex = 3
		Me.btnClearList.Text = "C&lear list"
		'
		'Label13
		'
		Me.Label13.Location = New System.Drawing.Point(8, 174)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(80, 16)
		Me.Label13.Text = "Output file:"
		'
		'txtStitchOutputMulti
		'
		Me.txtStitchOutputMulti.Location = New System.Drawing.Point(90, 170)
		Me.txtStitchOutputMulti.Name = "txtStitchOutputMulti"
		Me.txtStitchOutputMulti.Size = New System.Drawing.Size(318, 20)
		Me.txtStitchOutputMulti.TabIndex = 4
		'
		'btnMVOutputFiles
		'
		Me.btnMVOutputFiles.Location = New System.Drawing.Point(414, 168)
		Me.btnMVOutputFiles.Name = "btnMVOutputFiles"
		Me.btnMVOutputFiles.Size = New System.Drawing.Size(90, 26)
		Me.btnMVOutputFiles.TabIndex = 5
		Me.btnMVOutputFiles.Text = "Open"
		Me.ToolTip1.SetToolTip(Me.btnMVOutputFiles, "Open the output volume")
		'
		'lblTransform
		'
		Me.lblTransform.AutoSize = True
		Me.lblTransform.Location = New System.Drawing.Point(8, 204)
		Me.lblTransform.Name = "lblTransform"
		Me.lblTransform.Text = "Z Shift:"
		'
		'txtMatrixMulti
		'
		Me.txtMatrixMulti.Location = New System.Drawing.Point(8, 222)
		Me.txtMatrixMulti.Name = "txtMatrixMulti"
		Me.txtMatrixMulti.Size = New System.Drawing.Size(60, 20)
		Me.txtMatrixMulti.TabIndex = 6
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.Location = New System.Drawing.Point(90, 204)
		Me.Label10.Name = "Label10"
		Me.Label10.Text = "X Shift:"
		'
		'txtXShift
		'
		Me.txtXShift.Location = New System.Drawing.Point(90, 222)
		Me.txtXShift.Name = "txtXShift"
		Me.txtXShift.Size = New System.Drawing.Size(60, 20)
		Me.txtXShift.TabIndex = 7
		'
		'Label12
		'
		Me.Label12.AutoSize = True
		Me.Label12.Location = New System.Drawing.Point(172, 204)
		Me.Label12.Name = "Label12"
		Me.Label12.Text = "Y Shift:"
		'
		'txtYShift
		'
		Me.txtYShift.Location = New System.Drawing.Point(172, 222)
		Me.txtYShift.Name = "txtYShift"
		Me.txtYShift.Size = New System.Drawing.Size(60, 20)
		Me.txtYShift.TabIndex = 8
		'
		'btnStitchMulti
		'
		Me.btnStitchMulti.Location = New System.Drawing.Point(8, 254)
		Me.btnStitchMulti.Name = "btnStitchMulti"
		Me.btnStitchMulti.Size = New System.Drawing.Size(100, 28)
		Me.btnStitchMulti.TabIndex = 9
		Me.btnStitchMulti.Text = "&Stitch"
		'
		'btnViewVolume
		'
		Me.btnViewVolume.Location = New System.Drawing.Point(114, 254)
		Me.btnViewVolume.Name = "btnViewVolume"
		Me.btnViewVolume.Size = New System.Drawing.Size(100, 28)
		Me.btnViewVolume.TabIndex = 10
		Me.btnViewVolume.Text = "&View result"
		'
		'cmdQuit
		'
		Me.cmdQuit.Location = New System.Drawing.Point(414, 368)
		Me.cmdQuit.Name = "cmdQuit"
		Me.cmdQuit.Size = New System.Drawing.Size(90, 28)
		Me.cmdQuit.TabIndex = 3
		Me.cmdQuit.Text = "&Quit"
		'
		'frmVFFCat
		'
		Me.ClientSize = New System.Drawing.Size(512, 404)
		Me.Controls.Add(Me.panelLogo)
		Me.Controls.Add(Me.panelCat)
		Me.Controls.Add(Me.panelStitch)
		Me.Controls.Add(Me.panelStitchMulti)
		Me.Controls.Add(Me.cmdQuit)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.Name = "frmVFFCat"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "eXplore VFF Concatenation"
		Me.panelLogo.ResumeLayout(False)
		Me.panelCat.ResumeLayout(False)
		Me.panelCat.PerformLayout()
		Me.panelStitch.ResumeLayout(False)
		Me.panelStitch.PerformLayout()
		Me.panelStitchMulti.ResumeLayout(False)
		Me.panelStitchMulti.PerformLayout()
		Me.ResumeLayout(False)
	End Sub
#End Region 
End Class
