Option Strict Off
Option Explicit On

Partial Friend Class XRayController
	Inherits System.Windows.Forms.Form
	
	
    Private gFluoroCalled As Short = 0
    Private gShutterControl As Object = New ShutterServerProxy()
    Private gbInitialized As Boolean = False
	
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Timer_Renamed As System.Windows.Forms.Timer
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents cmbMotor As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents _OptDirection_0 As System.Windows.Forms.RadioButton
    Public WithEvents _OptDirection_1 As System.Windows.Forms.RadioButton
	Public WithEvents txtStepTravel As System.Windows.Forms.TextBox
	Public WithEvents cmdShutdownShutter As System.Windows.Forms.Button
	Public WithEvents cmdStopStress As System.Windows.Forms.Button
	Public WithEvents cmdStressTest As System.Windows.Forms.Button
	Public WithEvents txtTopSpeed As System.Windows.Forms.TextBox
	Public WithEvents cmdShutdownMotor As System.Windows.Forms.Button
    Public WithEvents cmdStopShutter As System.Windows.Forms.Button
	Public WithEvents cmdStartShutter As System.Windows.Forms.Button
	Public WithEvents txtInitialSpeed As System.Windows.Forms.TextBox
	Public WithEvents txtExposureTime As System.Windows.Forms.TextBox
	Public WithEvents cmbBinMode As System.Windows.Forms.ComboBox
	Public WithEvents cmbCamera As System.Windows.Forms.ComboBox
    Public WithEvents txtAcceleration As System.Windows.Forms.TextBox
    Public WithEvents cmdBackAndForth As System.Windows.Forms.Button
    Public WithEvents PowerCheckTimer As System.Windows.Forms.Timer
    Public WithEvents lblMotorStatus As System.Windows.Forms.Label
    Public WithEvents Frame9 As System.Windows.Forms.GroupBox
    Public WithEvents cmdStartMotor As System.Windows.Forms.Button
    Public WithEvents cmdLeftHome As System.Windows.Forms.Button
    Public WithEvents cmdRightHome As System.Windows.Forms.Button
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents txtDistance As System.Windows.Forms.TextBox
    Public WithEvents cmdLinearStageMotion As System.Windows.Forms.Button
    Public WithEvents _OptLinearDirection_0 As System.Windows.Forms.RadioButton
    Public WithEvents lblLimitSwitchLeft As System.Windows.Forms.Label
    Public WithEvents _OptLinearDirection_1 As System.Windows.Forms.RadioButton
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents cmdStopMotor As System.Windows.Forms.Button
    Public WithEvents _optStep_1 As System.Windows.Forms.RadioButton
    Public WithEvents lblLimitSwitchRight As System.Windows.Forms.Label
    Public WithEvents _optStep_0 As System.Windows.Forms.RadioButton
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
	Public WithEvents chkLimitRight As System.Windows.Forms.CheckBox
	Public WithEvents cmdShowMotorControls As System.Windows.Forms.Button
	Public WithEvents chkLimitLeft As System.Windows.Forms.CheckBox
	
	Public Sub New()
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
	
	<System.STAThread()> _
	Public Shared Sub Main()
		'**********************************************************************
		' Desc:	Required by Visual Studio.  Handles running the form.
		'**********************************************************************
		System.Windows.Forms.Application.Run(New XRayController())
	End Sub
	
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	
End Class
