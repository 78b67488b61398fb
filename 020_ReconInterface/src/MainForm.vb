' Declares the application's main window: its designer-created controls, the shared
' default-instance bookkeeping, the form-wide state fields, the native DLL entry points, and the
' Main routine that starts the program. Main builds a MainForm and hands it to the message loop.
' During construction, the field initializers create the two stitch forms and the registry and
' watcher objects. The constructor then decides whether this instance becomes the shared default
' instance before InitializeComponent builds the controls.
Option Explicit On

Imports System.IO
Imports System.Threading
Imports System.Security.Permissions
Imports System.EventArgs
Imports System.Windows.Forms

Imports QuameNix

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Private ToolTip1 As System.Windows.Forms.ToolTip
    Public gAppMutex As Mutex

    ''' <summary>
    ''' Only the first MainForm to be constructed can claim the default instance, because the check
    ''' requires m_vb6FormDefInstance to still be Nothing; later instances leave it untouched.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        If m_vb6FormDefInstance Is Nothing Then
            ' When the initializing flag is set, this instance is taken as the default without the
            ' entry-point check.
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' EntryPoint is Nothing when the executing assembly has no entry point. The
                ' resulting exception is swallowed so that construction still reaches
                ' InitializeComponent.
                Try
                    ' Main is declared in MainForm, so when the program runs as the executable,
                    ' the form created by Main passes this test. An instance of a derived type
                    ' would not pass it, because Me.GetType would differ.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False on the finalizer path, and the managed components container must not
        ' be touched there.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs whether or not Disposing is set, so the form's own resources are
        ' always released.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents lblYOrigin As System.Windows.Forms.Label
    Public WithEvents cmdLoadDefaultVolume As System.Windows.Forms.Button
    Public WithEvents lblZOrigin As System.Windows.Forms.Label
    Public WithEvents cmdLoadCrop As System.Windows.Forms.Button
    Public WithEvents cmdSetToCentralSlice As System.Windows.Forms.Button
    Public WithEvents lblXSize As System.Windows.Forms.Label
    Public WithEvents lblYSize As System.Windows.Forms.Label
    Public WithEvents lblZSize As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents UpDownViewIncrement As System.Windows.Forms.NumericUpDown
    Friend WithEvents UpDownYBinSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents UpDownXBinSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents FileOpen As System.Windows.Forms.OpenFileDialog
    Public WithEvents ImageCorrection As AxQuameNix.AxevsImageCorrection
    Friend WithEvents PanelSubvolumeRecon As System.Windows.Forms.Panel
    Public WithEvents lblSubjectDescription As System.Windows.Forms.Label
    Friend WithEvents PanelDetectorBinning As System.Windows.Forms.Panel
    Public WithEvents lblSubjectName As System.Windows.Forms.Label
    Friend WithEvents PanelVolumeProperties As System.Windows.Forms.Panel
    Public WithEvents cmdLoadScan As System.Windows.Forms.Button
    Friend WithEvents PanelVolumeOptions As System.Windows.Forms.Panel
    Friend WithEvents lblStatusLabel As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Public WithEvents cmdCorrect As System.Windows.Forms.Button
    Public WithEvents cmdQuit As System.Windows.Forms.Button
    Public WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Public WithEvents lblXOrigin As System.Windows.Forms.Label
    Friend WithEvents PanelStatus As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar As ColorProgressBar.ColorProgressBar
    Friend WithEvents lblTimeRemaining As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Public WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Public WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents cmdHelp As System.Windows.Forms.Button
#End Region

    ''' <summary>
    ''' Shared, so one default instance is kept across all MainForm objects and is set only in the
    ''' constructor.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As MainForm
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Each MainForm creates its own stitch forms as part of construction, after MyBase.New returns
    ''' and before the default-instance check runs.
    ''' </summary>
    Private gCorrectionStitchForm As CorrectionStitchForm = New CorrectionStitchForm
    Private gReconStitchForm As ReconStitchForm = New ReconStitchForm
    Public gClient As ReconServerProxy
    Private gbStopRecon As Boolean
    Private giReconHandle As Short
    Private gstrLaunch As String
    Public gbUseEVSBeamServer As Boolean
    Private gbReconstructionStopped As Boolean
    Private gsQueueFileName As String = "C:\Program Files\EVS\EVSBeam\Queue.txt"
    Private gbDone As Boolean = False
    Private gEVSReg As TORBETOR_Registry = New TORBETOR_Registry
    Private gEVSBeamRegistry As TORBETOR_Registry = New TORBETOR_Registry
    Public gInstallPath As String = ""
    ''' <summary>
    ''' Created with no path or filter; nothing is set on it here.
    ''' </summary>
    Private gWatcher As FileSystemWatcher = New FileSystemWatcher
    Private m_bCorrectAndReconstruct As Boolean = False
    Private m_bFirstActivation As Boolean = True
    Private m_sOrigLaunch As String
    Private m_bStopCorrection As Boolean
    Private m_bCommandLineLaunch As Boolean = False
    Private gstrPreviousEvolverLogPathAndFileName As String
    Private m_bAutoLoaderMode As Boolean = False

    Private Const UNIVERSAL_NAME_INFO_LEVEL As Short = 1
    Private Const REMOTE_NAME_INFO_LEVEL As Short = 2
    Private Const UNIVERSAL_NAME_BUFFER_SIZE As Short = 1000
    Private Const NO_ERROR As Short = 0
    Private Const ERROR_KEY_DOES_NOT_EXIST As Integer = 35006

    ''' <summary>
    ''' Ansi marshals each String argument as a single-byte character string.
    ''' </summary>
    Private Declare Ansi Function vffAppend16BitFiles Lib "VFFUtils.dll" (ByVal strMergedFile As String, ByVal strAppendToFileName As String, ByVal strAppendToEndFileName As String) As Integer
    ''' <summary>
    ''' The structure is passed ByRef so the native call can fill it in place.
    ''' </summary>
    Private Declare Ansi Sub GlobalMemoryStatus Lib "kernel32" (ByRef lpBuffer As MEMORYSTATUS)
    ''' <summary>
    ''' The ANSI export is bound explicitly through Alias, so the Ansi string marshaling matches it.
    ''' The window handle is declared as a 32-bit Integer.
    ''' </summary>
    Private Declare Ansi Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpszOp As String, ByVal lpszFile As String, ByVal lpszParams As String, ByVal lpszDir As String, ByVal FsShowCmd As Integer) As Integer
    Private Declare Ansi Function GetDesktopWindow Lib "user32" () As Integer

    ''' <summary>
    ''' The UI thread must be single-threaded apartment for Windows Forms and for hosting the
    ''' ActiveX image-correction control. Application.Run shows the new form and blocks until it
    ''' closes.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New MainForm())
    End Sub

End Class
