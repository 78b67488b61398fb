' Declares the fields of a partial Windows Forms class and the program's entry point. Native
' functions from ImageAcquisitionDLL.dll are declared so that CreateImageAcquisitionDLL returns an
' Integer that the other calls take back as objptr. The form also holds a tray icon with a context
' menu, labels for state and start times, and two ActiveX x-ray controls. State, command,
' connection and interlock fields track the controller, and constants hold the messages it shows.
' Main builds the form and runs it.
#Region " Namespaces to import "
Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DradaDor
Imports Microsoft.Win32
Imports System.Math
Imports System.Threading
#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so each frmMain instance reads and writes the same instance reference and flag.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmMain
    Private Shared m_InitializingDefInstance As Boolean

#Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer

    ' DLL to create instance of ImageAcquisitionDLL control
    Private Declare Function CreateImageAcquisitionDLL Lib "ImageAcquisitionDLL.dll" () As Integer
    ''' <summary>
    ''' The handle crosses into native code as a 32-bit Integer, so the value from
    ''' CreateImageAcquisitionDLL must be passed back unchanged to every other call.
    ''' </summary>
    Private Declare Sub DestroyImageAcquisitionDLL Lib "ImageAcquisitionDLL.dll" (ByVal objptr As Integer)
    ''' <summary>
    ''' Sends the binning value to the native object with the handle, and returns the native Short
    ''' result unchanged.
    ''' </summary>
    Private Declare Function InitializeImageAcquisitionDLL Lib "ImageAcquisitionDLL.dll" (ByVal objptr As Integer, ByVal binning As Integer) As Short
    ''' <summary>
    ''' Start and Stop take only the handle and return a Short from the native side; nothing here
    ''' reads that value.
    ''' </summary>
    Private Declare Function StartImageAcquisitionDLL Lib "ImageAcquisitionDLL.dll" (ByVal objptr As Integer) As Short
    Private Declare Function StopImageAcquisitionDLL Lib "ImageAcquisitionDLL.dll" (ByVal objptr As Integer) As Short

    ''' <summary>
    ''' Typed Integer to match objptr in the declared functions, so it can hold the handle they
    ''' share. It is 0 until assigned.
    ''' </summary>
    Dim m_imageAcquisition_ObjPtr As Integer

    Friend WithEvents mnuIdle As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExitApp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCtx As System.Windows.Forms.ContextMenu
    ''' <summary>
    ''' A NotifyIcon shows an icon in the taskbar notification area. Here it sits next to the mnuCtx
    ''' context menu and the btnTray button.
    ''' </summary>
    Friend WithEvents ntfSystemInfo As System.Windows.Forms.NotifyIcon
    Friend WithEvents btnTray As System.Windows.Forms.Button
    Friend WithEvents mnuShutdownXrays As System.Windows.Forms.MenuItem
    Friend WithEvents m_XRayControl As AxXRAYACTIVEXCONTROLLib.AxXRayActiveXControl
    ''' <summary>
    ''' Application.Run shows the new form and runs its message loop on the calling thread. It
    ''' returns only when that form closes, so the program ends there.
    ''' </summary>
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New frmMain)
    End Sub

    Friend WithEvents lblCommand As System.Windows.Forms.Label
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents mnuXXMinutesToScan As System.Windows.Forms.MenuItem
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents lblFullPowerStartTime As System.Windows.Forms.Label
    Friend WithEvents lblWarmingStartTime As System.Windows.Forms.Label
    Friend WithEvents lblPreWarmStartTime As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblTurnOffStartTime As System.Windows.Forms.Label
    Friend WithEvents lblPreviousState As System.Windows.Forms.Label
    Friend WithEvents lblWndProc As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblConnectedState As System.Windows.Forms.Label
    Friend WithEvents btnLessThanXX As System.Windows.Forms.Button
    Friend WithEvents btnIdle As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblElapsedTime As System.Windows.Forms.Label
    Friend WithEvents lblToolTip As System.Windows.Forms.Label
    Friend WithEvents lbl_uA As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lbl_kVp As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents btnSleep As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SRI_Xray_Control As AxDradaDor.AxSRI_Xray_Control
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
#End Region

    ''' <summary>
    ''' Public and typed as Mutex so it can hold a named or unnamed mutex object. It stays Nothing
    ''' until something assigns it.
    ''' </summary>
    Public gAppMutex As System.Threading.Mutex
    Public m_ScannerType As String

    Private m_XrayTube As XRayTube
    Private m_ShutterControl As ShutterServerProxy

    ''' <summary>
    ''' m_PreviousState keeps a second STATES value beside m_State, so the state before the latest
    ''' change can be shown or compared.
    ''' </summary>
    Private m_ConnectedState As CONNECTED_STATE
    Private m_State As STATES
    Private m_PreviousState As STATES
    Private m_Command As COMMANDS
    Private m_RampToFull As Boolean

    ''' <summary>
    ''' Each DateTime field holds DateTime.MinValue until it is assigned. Any elapsed time measured
    ''' from an unset field is therefore very large.
    ''' </summary>
    Private m_StartTime_Application As DateTime
    Private m_StartTime_PreWarm As DateTime
    Private m_StartTime_Warming As DateTime
    Private m_StartTime_FullPower As DateTime
    Private m_StartTime_TurnOff As DateTime

    Private m_ShuttingDownApp As Boolean
    ''' <summary>
    ''' The interlock flag is paired with the time it was raised, so the time only has meaning while
    ''' the flag is True.
    ''' </summary>
    Private m_InterlockTriggered As Boolean
    Private m_InterlockTriggerTime As DateTime

    ''' <summary>
    ''' Const strings are fixed when the program is compiled and are shared by every instance of the
    ''' form.
    ''' </summary>
    Private Const m_AppName As String = "WELVIVEX eXplore Warm-Up"
    Private Const m_ExitString As String = "eXplore Warm-Up will exit."
    Private Const m_NoXRaysString As String = "X-rays cannot be turned on at this time."

End Class
