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
#End Region 
End Class
