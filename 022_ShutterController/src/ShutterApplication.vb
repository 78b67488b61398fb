' Gives a Windows Forms panel for driving a shutter through one ShutterServerProxy. On load it
' registers a shared window message, reads scanner settings from the registry, and initializes the
' shutter, disabling the controls if that fails. Starting validates the bin mode and exposure time
' against the proxy's minimum, starts the shutter, then broadcasts the bin and exposure under the
' registered message. WndProc receives that message, including this form's own broadcast, and
' mirrors the values into the controls. A timer pings the proxy on every thirtieth tick.
Option Strict Off
Option Explicit On
Partial Public Class ShutterApplication
	Inherits System.Windows.Forms.Form
	Const ForReading As Short = 1
	Const ForWriting As Short = 2
	Const ForAppending As Short = 3
	
    Private m_MessageForm As frmMessageBox
	
	' the current status of the shutter
	Dim mbShutterInitialized As Boolean
    ''' <summary>
    ''' A single proxy is shared by all handlers; InitialShutter is called on it during load before
    ''' any other call.
    ''' </summary>
    Dim gShutterControl As New ShutterServerProxy

	' default width and height
    Dim miHeight As Short
    ''' <summary>
    ''' Both stay zero until the end of load, so resizing during startup is not blocked.
    ''' </summary>
    Dim miWidth As Short

    ''' <summary>
    ''' Counts timer ticks modulo 30 so KeepAlive runs on the first tick and then on every
    ''' thirtieth.
    ''' </summary>
    Public gCounter As Integer
    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Private Declare Function RegisterWindowMessage Lib "user32" Alias "RegisterWindowMessageA" (ByVal lpString As String) As Integer
    Declare Function SendMessageTimeout Lib "user32" Alias "SendMessageTimeoutA" (ByVal hwnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer, ByVal fuFlags As Integer, ByVal uTimeout As Integer, ByRef lpdwResult As IntPtr) As Integer
    Const HWND_BROADCAST As Long = &HFFFF
    ''' <summary>
    ''' Every process registering the same string gets the same id, so instances can share it;
    ''' wParam carries the bin factor and lParam the exposure time.
    ''' </summary>
    Public gWM_SHUTTER_CHANGED As Long

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
	
	<System.STAThread()> _
	Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New ShutterApplication)
	End Sub
	
	Private Sub ShutterApplication_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim iReturn As Integer
        gWM_SHUTTER_CHANGED = RegisterWindowMessage("EXPLORE_SHUTTER_CHANGED")
		
		gCounter = 0
		
		' Fills the module-level scanner and camera settings that are read further down in this
		' handler.
		InitializeScannerParams()
		
        m_MessageForm = New frmMessageBox
        m_MessageForm.lblOne.Text = "Initializing the shutter"
		m_MessageForm.Show()
        ' Lets the message form paint before the blocking proxy call.
        Application.DoEvents()
		
        iReturn = gShutterControl.InitialShutter()
		' Only -1 counts as failure; any other return is taken as success.
		If iReturn = -1 Then
            MsgBox("The shutter could not be initialized.", 16, "Shutter Control Error")

			mbShutterInitialized = False
			cmbCamera.Enabled = False
			cmbBinMode.Enabled = False
			txtExposureTime.Enabled = False
			cmdStartShutter.Enabled = False
			cmdStopShutter.Enabled = False
			cmdShutdownShutter.Enabled = False
		Else
			mbShutterInitialized = True
		End If
		
		m_MessageForm.Close()
		
		' The listed camera follows the scanner type, while the title suffix below follows the
		' camera type.
		If gTypeOfScanner = ScannerType.MS_8 Then
			cmbCamera.Items.Add("Thomson 4M")
		ElseIf gTypeOfScanner = ScannerType.RS_9 Then 
			cmbCamera.Items.Add("Thomson 8M")
		End If
		If gCameraType = ScannerType.CAMERA_4M Then
			cmbCamera.SelectedIndex = 0
            Me.Text = Me.Text + " - 4M"
		ElseIf gCameraType = ScannerType.CAMERA_8M Then 
			cmbCamera.SelectedIndex = 0
            Me.Text = Me.Text + " - 8M"
        End If
		cmbBinMode.Items.Add("1 x 1")
		cmbBinMode.Items.Add("2 x 2")
		cmbBinMode.Items.Add("4 x 4")
		cmbBinMode.SelectedIndex = 1
		
		miHeight = CShort(Me.Height)
		miWidth = CShort(Me.Width)

    End Sub
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        MyBase.WndProc(m)
        If m.Msg = CInt(gWM_SHUTTER_CHANGED) Then
            Try
                ' Maps bin factors 1, 2 and 4 to combo indexes 0, 1 and 2; any other factor leaves
                ' the selection alone, but the exposure text is still updated.
                Select Case (m.WParam.ToInt32)
                    Case 1
                        cmbBinMode.SelectedIndex = 0
                    Case 2
                        cmbBinMode.SelectedIndex = 1
                    Case 4
                        cmbBinMode.SelectedIndex = 2
                End Select
                txtExposureTime.Text = m.LParam.ToString()
            Catch ex As Exception
                'just in case it fails out
            End Try
        End If

    End Sub

    Private Sub ShutterApplication_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        On Error Resume Next
        ' Once load has stored the size, every resize snaps the form back, fixing its size.
        If miHeight > 0 And miWidth > 0 Then
            Me.Height = miHeight
            Me.Width = miWidth
        End If
    End Sub
	
    Private Sub cmdStartShutter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStartShutter.Click
        Dim iBin As Integer
        Dim dExposureTime As Double
        Dim iReturn As Integer

        'acquire bin mode information

        If cmbBinMode.Text = "1 x 1" Then
            iBin = 1
        ElseIf cmbBinMode.Text = "2 x 2" Then
            iBin = 2
        ElseIf cmbBinMode.Text = "4 x 4" Then
            iBin = 4
        Else
            MsgBox("Invalid Bin Mode", 16, "Error")
            Exit Sub
        End If

        'make sure the exposure time is a number

        If IsNumeric(txtExposureTime.Text) = False OrElse Math.Abs(CDbl(txtExposureTime.Text)) > Integer.MaxValue Then
            MsgBox("Invalid exposure time", 16, "Error")
            Exit Sub
        End If

        'start the shutter

        m_MessageForm = New frmMessageBox
        m_MessageForm.lblOne.Text = "Starting the shutter"
        m_MessageForm.Show()
        Application.DoEvents()

        dExposureTime = gShutterControl.getMinExposureTime(iBin)

        ' CInt rounds the text first, so with a minimum of 10.4 the input "10.4" becomes 10 and
        ' triggers the warning.
        If CInt(txtExposureTime.Text) < dExposureTime Then
            MsgBox("The minimum exposure time is " & CStr(dExposureTime) & "ms", 64, "Warning")
        Else
            iReturn = gShutterControl.StartShutter(iBin, CInt(txtExposureTime.Text), 60000)
            If (iReturn = -1) Then
                MsgBox("Unable to communicate with shutter", 16, "Error")
            End If
        End If

        ' Runs whether or not the shutter started, so listeners receive the requested values even
        ' after a warning or failure.
        PostMessage(CType(HWND_BROADCAST, IntPtr), gWM_SHUTTER_CHANGED, iBin, CInt(txtExposureTime.Text))
        m_MessageForm.Close()


    End Sub
    Private Sub cmdStopShutter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStopShutter.Click
        Dim iReturn As Integer
        m_MessageForm = New frmMessageBox
        m_MessageForm.lblOne.Text = "Finding home position..."
        m_MessageForm.Show()
        Application.DoEvents()

        iReturn = gShutterControl.StopShutter()
        If (iReturn = -1) Then
            MsgBox("Unable to communicate with shutter", 16, "Error")
        End If

        m_MessageForm.Close()
    End Sub
    Private Sub cmdShutdownShutter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdShutdownShutter.Click
        Dim iReturn As Integer
        m_MessageForm = New frmMessageBox
        m_MessageForm.lblOne.Text = "Shutting down the shutter..."
        m_MessageForm.Show()
        mbShutterInitialized = False
        Application.DoEvents()
        ' Shutdown uses the same StopShutter call as the Stop button.
        iReturn = gShutterControl.StopShutter()

        If (iReturn = -1) Then
            MsgBox("Unable to communicate with shutter", 16, "Error")
        End If

        Application.DoEvents()
        m_MessageForm.Close()
    End Sub
    Private Sub cmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQuit.Click
        ' End ends the process right after the form closes.
        Me.Close()
        End
    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        If gCounter = 0 Then
            Try
                ' Exceptions are swallowed so that a failed ping does not break the timer handler.
                gShutterControl.KeepAlive()
            Catch ex As Exception

            End Try
        End If
        ' Keeps the counter within 0 to 29.
        gCounter = (gCounter + 1) Mod 30
    End Sub

End Class
