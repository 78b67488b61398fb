Partial Class MainForm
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
	Public WithEvents cmdXRayOff As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdXRayOn As System.Windows.Forms.Button
	Public WithEvents Label19 As System.Windows.Forms.Label
	Public WithEvents lblInterlock As System.Windows.Forms.Label
	Public WithEvents Label17 As System.Windows.Forms.Label
	Public WithEvents lblInputLine As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents lblUAStatus As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents lblKVStatus As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents lblOverCurrent As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents lblOverVoltage As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents lblARC As System.Windows.Forms.Label
	Public WithEvents lblXRayOn As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblReady As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents fraStatus As System.Windows.Forms.GroupBox
	Public WithEvents cmdSet_KV_UA As System.Windows.Forms.Button
	Public WithEvents txtUA As System.Windows.Forms.TextBox
	Public WithEvents txtKV As System.Windows.Forms.TextBox
	Public WithEvents lblUA As System.Windows.Forms.Label
	Public WithEvents lblKV As System.Windows.Forms.Label
	Public WithEvents fraPower As System.Windows.Forms.GroupBox
	Public WithEvents SRI_Xray_Control As AxDradaDor.AxSRI_Xray_Control
	Public WithEvents Timer As System.Windows.Forms.Timer
	Friend WithEvents Panel7 As System.Windows.Forms.Panel
	Public WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
#End Region 
End Class
