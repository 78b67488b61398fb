' Runs the main form of a warm-up tool for an X-ray scanner: its tray menu, its buttons and its
' startup. On load it checks that only one copy is running, reads the scanner type from the
' registry and starts a 200 ms timer. Menu clicks connect the devices when needed and post
' commands with SetCommand for the timer's tick to act on. Turning the X-rays off and exiting both
' block in a loop that calls Timer_Tick directly until the state reaches XRAY_OFF. Shutdown frees
' the devices and ends the process, so no code after any call to it runs.
Option Strict On
Option Explicit On 
Imports System.Math
Imports System.Threading
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Diagnostics

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over this handler. ShowDialog blocks until the
    ''' About box closes, so Dispose runs only after the user is done with it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '*** Generated in VS2005 with minor tweaks ***
        'Create a new instance of the AboutBox dialog.
        Dim newAbout As frmAbout
        newAbout = New frmAbout()
        'Show the dialog.
        newAbout.ShowDialog(Me)
        'Free up memory.
        newAbout.Dispose()
        newAbout = Nothing
    End Sub

    ''' <summary>
    ''' Unlike mnuExitApp_Click, this handler neither asks for confirmation nor sends TURN_OFF and
    ''' waits. Shutdown frees the devices in whatever state they are in and ends the process.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '*** Generated in VS2005 with minor tweaks ***
        'Terminate this process and all associated threads.
        Shutdown()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only a Yes answer reaches Shutdown; No returns and leaves the form as it was.
        If MsgBox("Do you really wish to quit?", MsgBoxStyle.YesNo, m_AppName) = MsgBoxResult.Yes Then Shutdown()
    End Sub

    Private Sub btnTray_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTray.Click
        ' Fades the form out in steps of 0.1, pausing 5 ms after each and letting DoEvents paint
        ' the new opacity. Stepping a Double by -0.1 can leave a small remainder, so the last
        ' value may sit slightly above zero.
        For i As Double = 1.0 To 0.0 Step -0.1
            Me.Opacity = i
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Next
        ' Forces exactly zero before hiding, whatever value the loop ended on.
        Me.Opacity = 0.0
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Brings the form back from the tray: it restores the window, then fades it in unless it is
    ''' already fully shown.
    ''' </summary>
    Private Sub ntfSystemInfo_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ntfSystemInfo.DoubleClick
        WindowState = FormWindowState.Normal
        ShowInTaskbar = True
        ' An opacity of exactly 1.0 means no fade is needed. After btnTray_Click the opacity is
        ' 0.0, so the fade-in runs.
        If Me.Opacity = 1.0 Then Exit Sub
        ' Setting the opacity to zero before Visible = True keeps the form from flashing at full
        ' opacity before the fade starts.
        Me.Opacity = 0.0
        Me.Visible = True
        For i As Double = 0.0 To 1.0 Step 0.1
            Me.Opacity = i
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Next
        ' Sets exactly 1.0, because adding 0.1 steps may not land on it, and the check at the top
        ' of this method compares against 1.0 exactly.
        Me.Opacity = 1.0
    End Sub

    ''' <summary>
    ''' Runs the one-time startup in this order: instance check, splash, state reset, scanner type
    ''' lookup, menu texts and enables, then the timer. Each failure calls Shutdown, which ends the
    ''' process, so later steps run only when every check passes.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Mono raises Load again when the window is made anew (ShowInTaskbar, on restoring from the
        ' tray); the first Load makes the mutex and is the only one that runs, as on Windows.
        If gAppMutex IsNot Nothing Then Exit Sub

        m_Logging.Write("----- frmMain_Load -----", 0)

        ' For checking if an instance is already running
        gAppMutex = New Mutex(False, "eXplore_Warmup")

        ntfSystemInfo.Visible = False

        ' A count above one means another copy is already running; this copy shows a modal notice
        ' and exits before anything else is set up.
        If NumberOfApplicationInstances() > 1 Then
            m_MSNPopup.ShowModal("The program is already running." & vbNewLine & vbNewLine & "This instance will exit.", 0)
            Shutdown()
        End If

        m_frmSplash.ShowNow(2000)

        '==== initialize variables
        SetConnectedState(CONNECTED_STATE.DISCONNECTED)
        ' Both states start at XRAY_OFF, the same value the turn-off and exit wait loops stop on.
        SetPreviousState(STATES.XRAY_OFF)
        SetState(STATES.XRAY_OFF)
        SetCommand(COMMANDS.NOP)
        m_ShuttingDownApp = False
        m_InterlockTriggered = False
        m_InterlockTriggerTime = Nothing

        '--- Open the Scanner Params key in the Registry
        Dim key As RegistryKey
        key = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ScannerParams", False)
        ' OpenSubKey is read-only here and returns Nothing for a missing key. GetValue with a
        ' default of "" turns a missing value into an empty string, which the next check catches.
        If key IsNot Nothing Then
            m_ScannerType = CStr(key.GetValue("ScannerType", ""))
        Else
            m_Logging.Write("Error:  Could not open \HKLM\SOFTWARE\GEMS\ScannerParams", 0)
            m_MSNPopup.ShowModal("Unable to open ScannerParams in the registry." & vbNewLine & vbNewLine & "eXplore Warm-Up will exit.", 0)
            Shutdown()
        End If

        '--- Determine the ScannerType:  RS80 or MS90
        If m_ScannerType = "" Then
            m_Logging.Write("Error:  \HKLM\SOFTWARE\GEMS\ScannerParams\ScannerType  does not exist", 0)
            m_MSNPopup.ShowModal("Unable to determine type of system." & vbNewLine & vbNewLine & "eXplore Warm-Up will exit.", 0)
            Shutdown()
        ElseIf Not ((m_ScannerType = "MS90") Xor (m_ScannerType = "RS80")) Then
            ' Reached when the id matches neither recognized value. The two equality tests can't
            ' both be True, so the Xor is True only when exactly one matches. For "XY" it gives
            ' False Xor False = False, and Not turns that into True.
            m_Logging.Write("Error:  \HKLM\SOFTWARE\GEMS\ScannerParams\ScannerType  contains unrecognized id", 0)
            m_MSNPopup.ShowModal("Type of system not recognized: " & m_ScannerType & vbNewLine & vbNewLine & "eXplore Warm-Up will exit.", 0)
            Shutdown()
        End If

        '***** set menu information about how long to scan *****
        If m_ScannerType = "MS90" Then
            ' The scan-time limit shown on the menu item and the button depends on the scanner
            ' type: 10 minutes for one id and 3 minutes for the other.
            mnuXXMinutesToScan.Text = "<= 10 minutes to scan"
            btnLessThanXX.Text = "<= 10 min."
        ElseIf m_ScannerType = "RS80" Then
            mnuXXMinutesToScan.Text = "<= 3 minutes to scan"
            btnLessThanXX.Text = "<= 3 min."
        Else
            ' With the check above, an unknown id has already ended the process through Shutdown,
            ' so this branch is not reached.
            m_Logging.Write("Error:  System not recognized", 0)
            m_MSNPopup.ShowModal("System not recognized: " & m_ScannerType & vbNewLine & vbNewLine & "eXplore Warm-Up will exit.", 0)
            Shutdown()
        End If

        '***** initialize various time variables *****
        m_StartTime_PreWarm = New Date(0)
        ' Date(0) is midnight on the first day of year 1 and marks each phase as not yet started.
        ' ToShortTimeString then shows midnight in the current culture's format.
        m_StartTime_Warming = New Date(0)
        m_StartTime_FullPower = New Date(0)
        m_StartTime_TurnOff = New Date(0)

        '***** write initial times to the form *****
        lblPreWarmStartTime.Text = m_StartTime_PreWarm.ToShortTimeString
        lblWarmingStartTime.Text = m_StartTime_Warming.ToShortTimeString
        lblFullPowerStartTime.Text = m_StartTime_FullPower.ToShortTimeString
        lblTurnOffStartTime.Text = m_StartTime_TurnOff.ToShortTimeString


        SetCommand(COMMANDS.NOP)

        '***** now start the timer *****
        SetStatusText("Scan Mode")
        m_StartTime_Application = Now()

        ' The tray icon hidden at the start of Load is shown only now, after every check has
        ' passed.
        ntfSystemInfo.Visible = True

        ' if form is not idle/full_power/shutdown both options are enabled
        ' if form is full power, then shutdown is to be enabled, but not options
        ' if form is idle, then shutdown and full_power are enabled.
        mnuXXMinutesToScan.Enabled = True        

        mnuIdle.Enabled = True

        ' Shutting down the X-rays starts disabled because the state begins at XRAY_OFF.
        mnuShutdownXrays.Enabled = False

        mnuExitApp.Enabled = True

        ' Each button copies its menu item's Enabled value, so the form and the tray menu always
        ' offer the same choices.
        btnLessThanXX.Enabled = mnuXXMinutesToScan.Enabled
        btnIdle.Enabled = mnuIdle.Enabled
        btnSleep.Enabled = mnuShutdownXrays.Enabled
        btnQuit.Enabled = mnuExitApp.Enabled

        m_Logging.Write("Starting the Timer loop", 0)

        ' The interval is in milliseconds, so the timer ticks five times a second.
        Timer.Interval = 200
        Timer.Enabled = True

        ' The key is Nothing only on the path that called Shutdown, and that path ended the
        ' process, so Close is reached only with an open key.
        key.Close()

    End Sub

    ''' <summary>
    ''' Connects the X-ray controller, then the shutter, then the detector, starts the shutter and
    ''' marks the state CONNECTED. Each failure shows a popup, frees whatever was already created,
    ''' resets the status text and throws an ApplicationException, which the menu handlers catch.
    ''' </summary>
    Private Sub InitializeDevices()

        SetStatusText("Initializing X-ray controller")
        ' DoEvents lets the status text paint before the controller's constructor blocks.
        Application.DoEvents()

        ' If the type matches neither id, no controller is created and the method goes straight on
        ' to the shutter.
        If (m_ScannerType = "MS90") Then
            Try
                m_Logging.Write("Initializing the MS90 X-Ray/Motor controller", 0)
                m_XrayTube = New MS90_XRay
            Catch ex As Exception
                ntfSystemInfo.Visible = True
                m_Logging.Write("Error:  " & ex.Message, 0)
                m_MSNPopup.ShowModal(ex.Message & vbNewLine & vbNewLine & "X-rays cannot be turned on at this time.", 0)
                FreeDevices()
                SetStatusText("Scan Mode")
                ' Rethrowing as ApplicationException keeps only the message; the caller's Catch
                ' then stops the menu action.
                Throw New ApplicationException(ex.Message)
            End Try
        ElseIf (m_ScannerType = "RS80") Then
            Try
                m_Logging.Write("Initializing the  RS80 X-Ray controller", 0)
                m_XrayTube = New RS80_XRay
            Catch ex As Exception
                ntfSystemInfo.Visible = True
                m_Logging.Write("Error:  " & ex.Message, 0)
                m_MSNPopup.ShowModal(ex.Message & vbNewLine & vbNewLine & "X-rays cannot be turned on at this time.", 0)
                FreeDevices()
                SetStatusText("Scan Mode")
                Throw New ApplicationException(ex.Message)
            End Try
        End If
        ' The X-ray classes hide the tray icon while the controller starts: it is shown again, so
        ' that its menu can be reached.
        ntfSystemInfo.Visible = True
        '================================
        Application.DoEvents()
        SetStatusText("Initializing the shutter")

        m_Logging.Write("Initializing the shutter", 0)
        Try
            m_ShutterControl = New ShutterServerProxy()
            ' Any return value other than 1 counts as failure.
            If m_ShutterControl.InitialShutter() <> 1 Then
                m_Logging.Write("Error:  The shutter could not be initialized", 0)
                m_MSNPopup.ShowModal("The shutter could not be initialized." & vbNewLine & vbNewLine & "X-rays cannot be turned on at this time.", 0)
                FreeDevices()
                SetStatusText("Scan Mode")
                Throw New ApplicationException("The shutter could not be initialized.")
            End If

            '================================
            Application.DoEvents()
            SetStatusText("Initializing camera")

            Dim retCode As Integer
            Dim errorText As String = Nothing

            m_Logging.Write("Initializing the Detector", 0)
            m_imageAcquisition_ObjPtr = CreateImageAcquisitionDLL()
            m_Logging.Write("Initializing the Detector at binmode = " & CStr(GetPreviousScanSettings.binMode), 0)
            ' The same bin mode from the previous scan settings is passed to StartShutter below.
            InitializeImageAcquisitionDLL(m_imageAcquisition_ObjPtr, GetPreviousScanSettings.binMode)
            m_Logging.Write("Initializing the Detector 2", 0)
            retCode = StartImageAcquisitionDLL(m_imageAcquisition_ObjPtr)

            ' Negative codes are failures: -1 gets the detector message and -2 the frame grabber
            ' message.
            If retCode < 0 Then
                If retCode = -1 Then
                    errorText = "Could not connect to the Detector"
                ElseIf retCode = -2 Then
                    errorText = "Could not connect to the Frame Grabber"
                End If
                m_Logging.Write("Error:  " & errorText, 0)
                m_MSNPopup.ShowModal(errorText & vbNewLine & vbNewLine & "X-rays cannot be turned on at this time.", 0)
                FreeDevices()
                SetStatusText("Scan Mode")
                Throw New ApplicationException(errorText)
            End If
        Catch ex As Exception When m_XrayTube IsNot Nothing
            ' The When filter matters here. The exceptions thrown inside this Try have already run
            ' FreeDevices, which sets m_XrayTube to Nothing, so the filter is False and they pass
            ' out without a second popup. Other exceptions from the shutter or detector steps are
            ' handled here while the controller is still held.
            m_Logging.Write("Error:  " & ex.Message, 0)
            m_MSNPopup.ShowModal(ex.Message & vbNewLine & vbNewLine & "X-rays cannot be turned on at this time.", 0)
            FreeDevices()
            SetStatusText("Scan Mode")
            Throw New ApplicationException(ex.Message)
        End Try

        '================================
        m_Logging.Write("Initializing the Detector 3", 0)

        SetStatusText("Starting the Shutter")
        ' Reached only after all three devices have connected.
        m_ShutterControl.StartShutter(GetPreviousScanSettings.binMode, GetPreviousScanSettings.exposureTime, 60000)  ' 1 minute time-out

        ' CONNECTED is set last, so a failure anywhere above leaves the state DISCONNECTED and the
        ' next menu click tries again.
        SetConnectedState(CONNECTED_STATE.CONNECTED)

    End Sub

    ''' <summary>
    ''' Releases the X-ray tube, then the shutter, then the detector. Each field is cleared after
    ''' release, so a second call, such as a failure path followed by Shutdown, only logs.
    ''' </summary>
    Private Sub FreeDevices()

        SetConnectedState(CONNECTED_STATE.DISCONNECTED)

        If Not m_XrayTube Is Nothing Then
            m_Logging.Write("Shutting down the X-ray tube", 0)
            SetStatusText("Shutting down the X-Ray Tube")
            Application.DoEvents()
            ' DoEvents and the short pause let the status text paint before Close runs.
            Threading.Thread.Sleep(200)
            m_XrayTube.Close()
            m_XrayTube = Nothing
        End If

        If Not m_ShutterControl Is Nothing Then
            m_Logging.Write("Disconnecting from the shutter", 0)
            SetStatusText("Disconnecting from the shutter")
            m_ShutterControl = Nothing
        End If

        ' A zero value means no detector handle exists. It is reset after Destroy so the detector
        ' is not stopped twice.
        If m_imageAcquisition_ObjPtr > 0 Then
            StopImageAcquisitionDLL(m_imageAcquisition_ObjPtr)
            DestroyImageAcquisitionDLL(m_imageAcquisition_ObjPtr)
            m_imageAcquisition_ObjPtr = 0
        End If

        m_Logging.Write("End of FreeDevices()", 0)

    End Sub

    ''' <summary>
    ''' Requests full power for a scan, connecting the devices first when disconnected. A failure
    ''' has already been reported by InitializeDevices, so the handler just exits and leaves the
    ''' menus unchanged.
    ''' </summary>
    Private Sub mnuXXMinutesToScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuXXMinutesToScan.Click

        m_Logging.Write("----- mnuXXMinutesToScan_Click -----", 0)
        If m_ConnectedState = CONNECTED_STATE.DISCONNECTED Then
            Try
                m_Logging.Write("Initialize devices", 0)
                InitializeDevices()
            Catch
                m_Logging.Write("Error initializing devices", 0)
                Exit Sub
            End Try
        End If

        ' Once power is requested, scan and idle are disabled; only shutting down the X-rays and
        ' exiting remain available.
        mnuXXMinutesToScan.Enabled = False

        mnuIdle.Enabled = False

        mnuShutdownXrays.Enabled = True
        mnuExitApp.Enabled = True
        btnLessThanXX.Enabled = mnuXXMinutesToScan.Enabled
        btnIdle.Enabled = mnuIdle.Enabled
        btnSleep.Enabled = mnuShutdownXrays.Enabled
        btnQuit.Enabled = mnuExitApp.Enabled

        ' From pre-warm the command is IDLE with m_RampToFull set, rather than FULL_POWER
        ' directly; every other state gets FULL_POWER.
        If (m_State = STATES.XRAY_PRE_WARM) Then
            SetCommand(COMMANDS.IDLE)
            m_RampToFull = True
        Else
            SetCommand(COMMANDS.FULL_POWER)
        End If

    End Sub

    ''' <summary>
    ''' Sends the tube to idle, following the same connect-first rule as the scan request.
    ''' </summary>
    Private Sub mnuIdle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIdle.Click
        Dim ex As Exception

        m_Logging.Write("----- mnuIdle_Click -----", 0)
        If m_ConnectedState = CONNECTED_STATE.DISCONNECTED Then
            Try
                m_Logging.Write("Initialize devices", 0)
                InitializeDevices()
            Catch ex
                m_Logging.Write("Error initializing devices", 0)
                Exit Sub
            End Try
        End If

        mnuXXMinutesToScan.Enabled = False
        mnuIdle.Enabled = False
        mnuShutdownXrays.Enabled = True
        mnuExitApp.Enabled = True

        btnLessThanXX.Enabled = mnuXXMinutesToScan.Enabled
        btnIdle.Enabled = mnuIdle.Enabled
        btnSleep.Enabled = mnuShutdownXrays.Enabled
        btnQuit.Enabled = mnuExitApp.Enabled

        SetStatusText("Idling the tube")

        ' Leaving full power records it as the previous state and stamps the turn-off start time.
        If m_State = STATES.XRAY_FULL_POWER Then
            SetPreviousState(m_State)
            m_StartTime_TurnOff = Now()
        End If
        ' Clears m_RampToFull, which the scan request sets when starting from pre-warm.
        m_RampToFull = False
        SetCommand(COMMANDS.IDLE)

    End Sub

    ''' <summary>
    ''' Turns the X-rays off without connecting any devices, blocks until the state is XRAY_OFF,
    ''' frees the devices and then restores the startup enables.
    ''' </summary>
    Private Sub mnuShutdownXrays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShutdownXrays.Click

        m_Logging.Write("----- mnuShutdownXrays_Click -----", 0)

        mnuXXMinutesToScan.Enabled = False
        mnuIdle.Enabled = False
        mnuShutdownXrays.Enabled = False
        mnuExitApp.Enabled = True

        btnLessThanXX.Enabled = mnuXXMinutesToScan.Enabled
        btnIdle.Enabled = mnuIdle.Enabled
        btnSleep.Enabled = mnuShutdownXrays.Enabled
        btnQuit.Enabled = mnuExitApp.Enabled

        SetStatusText("Turning off the X-rays")

        m_RampToFull = False

        SetCommand(COMMANDS.TURN_OFF)

        Timer.Enabled = True

        ' Nothing in this method changes m_State; the loop exits once a tick sets it to XRAY_OFF.
        ' Taken inside Timer_Tick (from the warm notice, or a menu click in the tick's DoEvents),
        ' the timer does not tick again until that returns, so the loop runs the tick itself.
        While m_State <> STATES.XRAY_OFF
            System.Threading.Thread.Sleep(250)
            Application.DoEvents()
            Timer_Tick(Timer, EventArgs.Empty)
        End While
        ' After this the state is DISCONNECTED, so the next scan or idle request connects the
        ' devices again.
        FreeDevices()

        SetStatusText("Scan Mode")

        mnuXXMinutesToScan.Enabled = True
        mnuIdle.Enabled = True
        mnuShutdownXrays.Enabled = False
        mnuExitApp.Enabled = True

        btnLessThanXX.Enabled = mnuXXMinutesToScan.Enabled
        btnIdle.Enabled = mnuIdle.Enabled
        btnSleep.Enabled = mnuShutdownXrays.Enabled
        btnQuit.Enabled = mnuExitApp.Enabled

    End Sub

    ''' <summary>
    ''' Asks for confirmation, turns the X-rays off and waits until the state is XRAY_OFF, then ends
    ''' the process.
    ''' </summary>
    Private Sub mnuExitApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExitApp.Click

        m_Logging.Write("----- mnuExitApp_Click -----", 0)
        If MsgBox("Do you really wish to quit?", MsgBoxStyle.YesNo, m_AppName) = MsgBoxResult.No Then
            Exit Sub
        End If

        mnuXXMinutesToScan.Enabled = False
        mnuIdle.Enabled = False
        mnuShutdownXrays.Enabled = False
        mnuExitApp.Enabled = False

        btnLessThanXX.Enabled = mnuXXMinutesToScan.Enabled
        btnIdle.Enabled = mnuIdle.Enabled
        btnSleep.Enabled = mnuShutdownXrays.Enabled
        btnQuit.Enabled = mnuExitApp.Enabled

        ' Set before the wait loop so that any tick run during the loop sees the application is
        ' closing.
        m_ShuttingDownApp = True
        SetStatusText("Closing the application")

        m_RampToFull = False

        If (m_State <> STATES.XRAY_OFF) Then
            Timer.Enabled = True
        Else
            Timer.Enabled = False
        End If

        SetCommand(COMMANDS.TURN_OFF)

        ' This is the same blocking wait as in mnuShutdownXrays_Click, running the tick itself. If
        ' the state is already XRAY_OFF, the loop is skipped and the timer stays off.
        While (m_State <> STATES.XRAY_OFF)
            Threading.Thread.Sleep(250)
            Application.DoEvents()
            Timer_Tick(Timer, EventArgs.Empty)
        End While

        ' Shutdown frees the devices again and ends the process.
        Call Shutdown()

    End Sub

    ''' <summary>
    ''' Frees the devices, hides the tray icon and then runs End, which stops the process at once
    ''' without raising the form's closing events.
    ''' </summary>
    Protected Sub Shutdown()

        m_Logging.Write("----- Shutdown -----", 0)
        FreeDevices()

        ' Hiding the icon before End keeps a stale icon from lingering in the notification area.
        ntfSystemInfo.Visible = False

        End

    End Sub

    ''' <summary>
    ''' Passes every message to the base handling unchanged.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
    End Sub

End Class
