' Declares the controls and per-instance state of an acquisition window, and supplies the form's
' constructor and Dispose override. The constructor may record the new form as a shared default
' instance before building its controls through InitializeComponent. Fields initialised at
' declaration, such as the named mutex and the shutter proxy, are created with each instance
' before the constructor body runs. Dispose releases the components container before the base form
' cleans itself up.
Imports System.Drawing.Text
Partial Friend Class frmAcquisition
    Inherits System.Windows.Forms.Form

    Public WithEvents lblkVp As System.Windows.Forms.Label
    Public WithEvents lblmA As System.Windows.Forms.Label
    Public WithEvents lblNumViews As System.Windows.Forms.Label
    Public WithEvents txtBinMode As System.Windows.Forms.Label
    Public WithEvents cmdQuit As System.Windows.Forms.Button
    Public WithEvents txtExposureTimePerView As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Public WithEvents lblScanTechnique As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As ColorProgressBar.ColorProgressBar
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents lblPercentDone As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Public WithEvents txtScanTechnique As System.Windows.Forms.Label
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Public WithEvents lblExpectedTime As System.Windows.Forms.Label
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Public WithEvents lblSubjectName As System.Windows.Forms.Label
    Public WithEvents lblSubjectDescription As System.Windows.Forms.Label
    Public WithEvents cmdStartScan As System.Windows.Forms.Button
    Public WithEvents lblBinMode As System.Windows.Forms.Label
    Friend WithEvents cmdCreateProtocol As System.Windows.Forms.Button
    Public WithEvents cmdPauseScan As System.Windows.Forms.Button
    Public WithEvents cmdStopScan As System.Windows.Forms.Button
    Public WithEvents cmdFluoro As System.Windows.Forms.Button
    ''' <summary>
    ''' The VB6 compatibility array groups radio buttons under one name and addresses them by index,
    ''' so a single handler can serve every resolution option.
    ''' </summary>
    Public WithEvents optResolution As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Public WithEvents lblPixelSize As System.Windows.Forms.Label

    'Hex values of corresponding button down/up messages
    Const WM_LBUTTONDOWN As Long = &H201S
    Const WM_LBUTTONUP As Long = &H202S

    Private autoloader As AutoLoaderClass
    Public gbStopScan As Boolean = False
    Public gStartTime As DateTime
    Private m_bFirstActivation As Boolean = True
    Private m_strProtocolFile As String
    Private m_TypeOfScanner As Scanner_Type
    Private m_bHighEndOutlier As Boolean = True
    Private m_bLowEndOutlier As Boolean = True
    Private m_bLongTermTrend As Boolean = True
    Private m_bStripNormalize As Boolean = False
    Private m_bHighDynamicRange As Boolean = False
    Private m_j As Integer
    Private m_StopDemo As Boolean
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Private Shared m_vb6FormDefInstance As frmAcquisition
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Created without taking ownership, under a fixed operating-system-wide name, so every
    ''' instance of this form in any process opens the same mutex; nothing is owned until a wait on
    ''' it succeeds.
    ''' </summary>
    Public gAppMutex As New System.Threading.Mutex(False, "eXplore_Evolver")
    Private m_bScanCompleted As Boolean
    Private m_lBinningMultiple As Integer
    Private m_lMinExposureTime As Integer
    Private m_lShutterCameraType As Integer
    Private m_bFluoroHasRun As Boolean
    Private m_bStartScanCalled As Boolean
    Private m_bStagesHaveBeenHomed As Boolean
    Public gInstallPath As String = ""
    Private m_dBedPosition As Double
    Private m_iMagPosition As Short
    Public gDoorHasOpened As Boolean
    Private m_lPreviousPercentDone As Integer
    Private m_dtPreviousCaptureTime As DateTime
    Private m_bCalculateExpectedScanTime As Boolean
    ''' <summary>
    ''' A separate proxy is constructed for each form instance as part of field initialisation.
    ''' </summary>
    Private gShutterControl As New ShutterServerProxy

    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpszOp As String, ByVal lpszFile As String, ByVal lpszParams As String, ByVal lpszDir As String, ByVal FsShowCmd As Integer) As Integer
    Private Declare Function GetDesktopWindow Lib "user32" () As Integer
    ''' <summary>
    ''' lParam is passed ByRef, so the callee receives the address of the Integer rather than its
    ''' value and can write back into it.
    ''' </summary>
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        ' Only the first qualifying construction sets the shared default instance; later instances
        ' leave it unchanged.
        If m_vb6FormDefInstance Is Nothing Then
            ' When the shared initializing flag is set, the new form becomes the default instance
            ' whatever the program's startup type is.
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    ' Claims the default instance only when this form's class declares the
                    ' assembly's entry point, i.e. it is the startup form; if EntryPoint is
                    ' Nothing the resulting exception is swallowed and no default is recorded.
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
        ' Disposing is False on the finalizer path, where other managed objects may already be
        ' finalised, so the container is released only on an explicit Dispose.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths and after the container, so the base Form still releases its handle
        ' and child controls.
        MyBase.Dispose(Disposing)
    End Sub
#End Region

End Class
