' Declares the fields of a Windows Forms form that drives an X-ray source and a motor through an
' ActiveX control. It holds the form's controls and the form's state: a shared default instance,
' motion parameters, power adjustment counters and status flags. It also declares Win32 calls for
' registering window messages and for posting or sending them.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32
Imports CookComputing.XmlRpc

Partial Friend Class XRayController
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' Designer-created controls; the VB6 LabelArray and RadioButtonArray members group the
	''' numbered underscore controls so they can be handled by index.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents lblXRayStatus As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblSafetyDoor As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents optStep As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Friend WithEvents TimerKeepAlive As System.Windows.Forms.Timer
	Public WithEvents lblMode As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents OptLinearDirection As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents OptDirection As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents Line1 As System.Windows.Forms.Label
	Public WithEvents Line2 As System.Windows.Forms.Label
	Public WithEvents XRayMotor As AxXRAYACTIVEXCONTROLLib.AxXRayActiveXControl
	Public WithEvents fraSafetyDoor As System.Windows.Forms.GroupBox
	Public WithEvents _lblSafetyDoor_0 As System.Windows.Forms.Label
	Public WithEvents _lblSafetyDoor_1 As System.Windows.Forms.Label
	Public WithEvents cmdFluoro As System.Windows.Forms.Button
	Public WithEvents fraMode As System.Windows.Forms.GroupBox
	Public WithEvents _lblMode_1 As System.Windows.Forms.Label
	Public WithEvents cmdQuit As System.Windows.Forms.Button
	Public WithEvents _lblMode_0 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents lblKVpStatus As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents lblUAStatus As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents cmbKVp As System.Windows.Forms.ComboBox
	Public WithEvents cmbUA As System.Windows.Forms.ComboBox
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents _lblXRayStatus_1 As System.Windows.Forms.Label
	Public WithEvents _lblXRayStatus_0 As System.Windows.Forms.Label
	Public WithEvents cmdXRayOnOff As System.Windows.Forms.Button
#End Region 

	''' <summary>
	''' Backing field for a VB6-style default form instance; the flag below marks when that instance
	''' is being created.
	''' </summary>
	Private Shared m_vb6FormDefInstance As XRayController
	Private Shared m_InitializingDefInstance As Boolean

	''' <summary>
	''' Class-level Dim fields are Private and start as False, zero or Nothing until code assigns
	''' them.
	''' </summary>
	Dim bXRayIsOn As Boolean
	
    ''' <summary>
    ''' Motion profile values, all Integer (32-bit), so they are limited to the Int32 range.
    ''' </summary>
    Dim lStepTravel As Integer
    Dim lFinalSpeed As Integer
    Dim lInitialSpeed As Integer
    Dim lAcceleration As Integer
    Dim lWhenToDecelerate As Integer
	
	
	''' <summary>
	''' The ANSI aliases match Declare's default ANSI marshalling of String arguments.
	''' </summary>
	Private Declare Function PostMessage Lib "user32"  Alias "PostMessageA"(ByVal hwnd As System.IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
	''' <summary>
	''' Windows returns the same id to every process that registers the same string, so programs can
	''' share a custom message.
	''' </summary>
	Private Declare Function RegisterWindowMessage Lib "user32"  Alias "RegisterWindowMessageA"(ByVal lpString As String) As Integer
	''' <summary>
	''' Public, unlike the other two declarations; the ByRef lpdwResult receives the receiving
	''' window's reply.
	''' </summary>
	Declare Function SendMessageTimeout Lib "user32"  Alias "SendMessageTimeoutA"(ByVal hwnd As System.IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer, ByVal fuFlags As Integer, ByVal uTimeout As Integer, ByRef lpdwResult As System.IntPtr) As Integer
	
	Public gCounter As Integer
	Public gWM_SHUTTER_CHANGED As Long
		
	
    ''' <summary>
    ''' Counters and last programmed kV and mA values, kept across calls as form state.
    ''' </summary>
    Dim mlPowerAdjustmentCounterKv As Integer
    Dim mlPowerAdjustmentCounterMa As Integer
    Dim miPreviousProgrammedKv As Short
    Dim miPreviousProgrammedMa As Short
    Dim mbMotorStopped As Boolean

	Dim mbStopStress As Boolean
	Dim mbShutterInitialized As Boolean
	Dim mbShutdownProgramCalled As Boolean

	''' <summary>
	''' UPDATE_INTERVAL (750) is smaller than POWER_UPDATE_INTERVAL (5000).
	''' </summary>
	Const UPDATE_INTERVAL As Integer = 750
	Const POWER_UPDATE_INTERVAL As Integer = 5000
	
	Const ForReading As Short = 1
	Const ForWriting As Short = 2
	Const ForAppending As Short = 3
	
	''' <summary>
	''' 65535 is &amp;HFFFF, the Win32 HWND_BROADCAST value, which addresses every top-level window.
	''' </summary>
	Const HWND_BROADCAST As Long = 65535
	
	Dim gstrInstallPath As String
	Dim gstrFluoroExe As String
	
	Dim gstrScannerType As String
End Class
