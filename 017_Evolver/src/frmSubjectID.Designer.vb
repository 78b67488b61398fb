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
#End Region
End Class
