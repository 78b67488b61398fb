' Provides the operator form for an X-ray source, a set of stepper motors and a shutter, with
' every hardware call going through XRayMotor and gShutterControl. Load connects and checks the
' controller, reads paths and the scanner type from the registry, fills the combo boxes and starts
' a polling timer that refreshes interlock, power, limit-switch and motor status. Button handlers
' run motor moves, homing, stress loops and shutter commands, pumping DoEvents while the hardware
' works so the form stays responsive and stop flags can be set. Shutter settings are shared with
' other windows through a registered broadcast message that WndProc also receives.
Option Strict Off
Option Explicit On
Imports XRAYACTIVEXCONTROLLib
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class XRayController
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Creates the form lazily and again after disposal, so callers always get a live instance;
	''' m_InitializingDefInstance is True only while the constructor runs.
	''' </summary>
	Public Shared Property DefInstance() As XRayController
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New XRayController()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As XRayController)
			m_vb6FormDefInstance = Value
		End Set
	End Property
	
	''' <summary>
	''' The base handler runs first, so normal message handling is never skipped.
	''' </summary>
	Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
		MyBase.WndProc(m)
		
		' gWM_SHUTTER_CHANGED is registered by name in Load, so every window that registers the
		' same name gets the same ID, including this form when it receives its own broadcast from
		' cmdStartShutter.
		If m.Msg = CInt(gWM_SHUTTER_CHANGED) Then
			Try
				' wParam carries the bin factor, mapped to the combo index in the order Load adds
				' the items: for example 2 becomes index 1, "2 x 2"; any other value leaves the
				' selection unchanged.
				Select Case m.WParam.ToInt32()
					Case 1
						cmbBinMode.SelectedIndex = 0
					Case 2
						cmbBinMode.SelectedIndex = 1
					Case 4
						cmbBinMode.SelectedIndex = 2
				End Select
				' lParam carries the exposure time in milliseconds, written back as text;
				' exceptions from the update are swallowed so a bad message cannot disturb the
				' window procedure.
				txtExposureTime.Text = m.LParam.ToString()
			Catch ex As Exception
			End Try
		End If
		
	End Sub
	
	Private Sub XRayController_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
		
		' cmdQuit sets mbShutdownProgramCalled before closing, so the shutdown runs only once
		' whichever way the form closes.
		If mbShutdownProgramCalled = False Then
			ShutdownProgram()
		End If
		
		End
		
	End Sub
	
	''' <summary>
	''' Runs txtStepTravel cycles of a clockwise move followed by a counter-clockwise move of the
	''' same distance on the selected motor, waiting for each move to finish before starting the
	''' next.
	''' </summary>
	Private Sub cmdBackAndForth_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBackAndForth.Click
		On Error GoTo ErrHandler
		
		Dim iMotor As Integer
		Dim lDistance As Double
		Dim i As Short
		
		mbMotorStopped = False
		
		iMotor = cmbMotor.SelectedIndex
		lDistance = CDbl(txtDistance.Text)
		
		' The status timer is held off for the whole sequence and turned back on at every exit,
		' including an early stop and the error handler.
		Timer_Renamed.Enabled = False
		
		' For example, txtStepTravel = "3000" gives 3000 out-and-back cycles; text above the Short
		' range or that is not numeric raises an error that ErrHandler reports.
		For i = 1 To CShort(CInt(txtStepTravel.Text))
			' mbMotorStopped is checked only between moves, so once it becomes True during the
			' pumped events the move in progress still finishes first.
			If mbMotorStopped = True Then
				Timer_Renamed.Enabled = True
				Exit Sub
			End If
			
			'Step the Motor Clockwise
			System.Windows.Forms.Application.DoEvents()
			XRayMotor.evsRotationStageMotionAndSpeed(XRayMotor.CW, iMotor, lDistance, XRayMotor.FULLSTEP, CInt(txtAcceleration.Text), CInt(txtInitialSpeed.Text), CInt(txtTopSpeed.Text))
			System.Windows.Forms.Application.DoEvents()
			' evsMtrDone returns nonzero while the motor runs; polling every 100 ms with DoEvents
			' keeps the UI alive during the wait.
			Do While (XRayMotor.evsMtrDone() <> 0)
				System.Windows.Forms.Application.DoEvents()
				Sleep(100)
			Loop 
			
			If mbMotorStopped = True Then
				Timer_Renamed.Enabled = True
				Exit Sub
			End If
			
			'Step the Motor Counter Clockwise
			System.Windows.Forms.Application.DoEvents()
			XRayMotor.evsRotationStageMotionAndSpeed(XRayMotor.CCW, iMotor, lDistance, XRayMotor.FULLSTEP, CInt(txtAcceleration.Text), CInt(txtInitialSpeed.Text), CInt(txtTopSpeed.Text))
			System.Windows.Forms.Application.DoEvents()
			Do While (XRayMotor.evsMtrDone() <> 0)
				System.Windows.Forms.Application.DoEvents()
				Sleep(100)
			Loop 
		Next 

		Timer_Renamed.Enabled = True
		
		Exit Sub
		
ErrHandler: 
		MsgBox("Error Number: " & CStr(Err.Number) & vbCrLf & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
		Timer_Renamed.Enabled = True
		
	End Sub
	
	
	''' <summary>
	''' Stores the fluoroscopy parameters in the registry and then launches the external fluoro
	''' program, which reads them.
	''' </summary>
	Private Sub cmdFluoro_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFluoro.Click
		
		Dim iBinMode As Integer
		
		'Put Fluoro Parameters into the registry
		Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\\GEMS\\Acquisition")
		
		If (cmbBinMode.Text = "1 x 1") Then iBinMode = 1
		If (cmbBinMode.Text = "2 x 2") Then iBinMode = 2
		If (cmbBinMode.Text = "4 x 4") Then iBinMode = 4
		
		' A bin mode text other than the three listed leaves iBinMode at 0 and stops here before
		' the registry value is written.
		If (iBinMode <> 1) And (iBinMode <> 2) And (iBinMode <> 4) Then
			MsgBox("Invalid Bin Mode", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
			Exit Sub
		End If
		
		' Builds a space-separated list with the bin mode as its second field; for "2 x 2" the
		' stored value is "0 2 0 0 -1 -1 1 1".
		key.SetValue("FluoroParams", "0" & " " & CStr(iBinMode) & " " & "0" & " " & "0" & " " & "-1" & " " & "-1" & " " & "1" & " " & "1")
		key.Close()
		
		' Records that the fluoro program was launched so cmdQuit deletes its FluoroResults value
		' on exit.
		gFluoroCalled = 1
		ExecCmd(gstrFluoroExe, False)
		
	End Sub
	
	''' <summary>
	''' A rotation stage homes clockwise and every other motor homes against its left limit; the
	''' combo index is the motor number passed to the controller.
	''' </summary>
	Private Sub cmdLeftHome_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLeftHome.Click
		
		Dim iMotor As Integer
		Dim iRetCode As Integer
		
		If (cmbMotor.Text = "Rotation") Then
			MessageForm.DefInstance.lblMessage.Text = "Please wait while the home position is found."
			' The message form is shown modeless and owned by this form, and DoEvents lets it
			' paint before the blocking home call starts.
			VB6.ShowForm(MessageForm.DefInstance, 0, Me)
			iMotor = cmbMotor.SelectedIndex
			System.Windows.Forms.Application.DoEvents()
			iRetCode = XRayMotor.evsCWRotationHome(iMotor)
			Call MessageForm.DefInstance.Hide()
		Else
			MessageForm.DefInstance.lblMessage.Text = "Please wait while the home position is found."
			VB6.ShowForm(MessageForm.DefInstance, 0, Me)
			iMotor = cmbMotor.SelectedIndex
			System.Windows.Forms.Application.DoEvents()
			iRetCode = XRayMotor.evsLeftLinearHome((iMotor))
			Call MessageForm.DefInstance.Hide()
		End If
		
	End Sub
	
	''' <summary>
	''' Makes one move of txtDistance on the selected motor; the rotation stage takes CW/CCW and the
	''' chosen step size, while linear stages take left/right and always half steps.
	''' </summary>
	Private Sub cmdLinearStageMotion_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLinearStageMotion.Click
		On Error GoTo ErrHandler
		
		Dim iMotor As Integer
		Dim lDistance As Double
		Dim iDirection As Short
		Dim iSteps As Short
		
		If (cmbMotor.Text = "Rotation") Then
			iMotor = cmbMotor.SelectedIndex
			lDistance = CDbl(txtDistance.Text)
			' The first direction option maps to CW on the rotation stage and to MOTORLEFT on a
			' linear stage, matching the left/CW limit-switch labels in the timer.
			If OptLinearDirection(0).Checked = True Then
				iDirection = XRayMotor.CW
			Else
				iDirection = XRayMotor.CCW
			End If
			If optStep(0).Checked = True Then
				iSteps = XRayMotor.FULLSTEP
			ElseIf optStep(1).Checked = True Then 
				iSteps = XRayMotor.HALFSTEP
			End If
			System.Windows.Forms.Application.DoEvents()
			Call XRayMotor.evsRotationStageMotionAndSpeed(iDirection, iMotor, lDistance, iSteps, CInt(txtAcceleration.Text), CInt(txtInitialSpeed.Text), CInt(txtTopSpeed.Text))
		Else
			iMotor = cmbMotor.SelectedIndex
			lDistance = CDbl(txtDistance.Text)
			If OptLinearDirection(0).Checked = True Then
				iDirection = XRayMotor.MOTORLEFT
			Else
				iDirection = XRayMotor.MOTORRIGHT
			End If
			System.Windows.Forms.Application.DoEvents()
			Call XRayMotor.evsLinearStageMotion((iDirection), iMotor, lDistance, XRayMotor.HALFSTEP)
		End If
		
		Exit Sub
		
ErrHandler: 
		MsgBox("Error Number: " & CStr(Err.Number) & vbCrLf & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
		
	End Sub
	
	''' <summary>
	''' Mirror of cmdLeftHome: the rotation stage homes counter-clockwise and the other motors home
	''' against the right limit.
	''' </summary>
	Private Sub cmdRightHome_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRightHome.Click
		
		Dim iMotor As Integer
		Dim iRetCode As Integer
		
		If (cmbMotor.Text = "Rotation") Then
			MessageForm.DefInstance.lblMessage.Text = "Please wait while the home position is found."
			VB6.ShowForm(MessageForm.DefInstance, 0, Me)
			iMotor = cmbMotor.SelectedIndex
			System.Windows.Forms.Application.DoEvents()
			iRetCode = XRayMotor.evsCCWRotationHome(iMotor)
			Call MessageForm.DefInstance.Hide()
		Else
			MessageForm.DefInstance.lblMessage.Text = "Please wait while the home position is found."
			VB6.ShowForm(MessageForm.DefInstance, 0, Me)
			iMotor = cmbMotor.SelectedIndex
			System.Windows.Forms.Application.DoEvents()
			iRetCode = XRayMotor.evsRightLinearHome(CShort(iMotor))
			Call MessageForm.DefInstance.Hide()
		End If
		
	End Sub
	
	''' <summary>
	''' Checks the bin mode and exposure time, starts the shutter, turns on the keep-alive timer and
	''' broadcasts the new settings.
	''' </summary>
	Private Sub cmdStartShutter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStartShutter.Click
		
		Dim Ret As Integer
		Dim iBinMode As Integer
		
		If (cmbBinMode.Text = "1 x 1") Then iBinMode = 1
		If (cmbBinMode.Text = "2 x 2") Then iBinMode = 2
		If (cmbBinMode.Text = "4 x 4") Then iBinMode = 4
		
		If (iBinMode <> 1) And (iBinMode <> 2) And (iBinMode <> 4) Then
			MsgBox("Invalid Bin Mode", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
			Exit Sub
		End If
		
		' IsNumeric must pass before CDbl runs, and the magnitude check keeps the later CInt calls
		' from overflowing; for example "3000000000" is rejected.
		If Not IsNumeric(txtExposureTime.Text) OrElse Math.Abs(CDbl(txtExposureTime.Text)) > Integer.MaxValue Then
			MsgBox("Invalid exposure time", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
			Exit Sub
		End If
		
		MessageForm.DefInstance.lblMessage.Text = "Starting the shutter"
		VB6.ShowForm(MessageForm.DefInstance, 0, Me)
		System.Windows.Forms.Application.DoEvents()
		
		Ret = gShutterControl.StartShutter(iBinMode, CInt(txtExposureTime.Text), 60000)
		' A return of -1 means the hardware refused the exposure time; the settings are still
		' broadcast and the keep-alive still starts.
		If Ret = -1 Then
			MsgBox("The exposure time must be greater than " & txtExposureTime.Text & "ms", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Warning")
		End If
		
		' 30000 ms, so the keep-alive timer fires every 30 seconds until a stop or shutdown turns
		' it off.
		TimerKeepAlive.Interval = 30000
		TimerKeepAlive.Enabled = True
		
		' Other windows listening for the registered message get the bin factor in wParam and the
		' exposure in lParam, which WndProc turns back into the combo index and text.
		PostMessage(HWND_BROADCAST, gWM_SHUTTER_CHANGED, iBinMode, CInt(txtExposureTime.Text))

		MessageForm.DefInstance.Hide()

	End Sub
	
	''' <summary>
	''' The keep-alive timer is turned off before the stop call so it cannot fire while the shutter
	''' returns home.
	''' </summary>
	Private Sub cmdStopShutter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStopShutter.Click
		
		MessageForm.DefInstance.lblMessage.Text = "Finding the shutter's home position"
		VB6.ShowForm(MessageForm.DefInstance, 0, Me)
		System.Windows.Forms.Application.DoEvents()
		
		TimerKeepAlive.Enabled = False
		
		gShutterControl.StopShutter()
		
		MessageForm.DefInstance.Hide()
		
	End Sub
	
	Private Sub cmdShutdownShutter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdShutdownShutter.Click
		
		' Clearing mbShutterInitialized marks the shutter as no longer usable; the form controls
		' stay enabled.
		mbShutterInitialized = False
		
		TimerKeepAlive.Enabled = False
		
		gShutterControl.StopShutter()
		
	End Sub
	
	
	Private Sub cmdStopStress_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStopStress.Click
		' Only sets the flag; the stress loop sees it while it pumps events in its motor wait
		' loops.
		mbStopStress = True
	End Sub
	
	''' <summary>
	''' Drives the motor back and forth by txtStepTravel steps, full step, until mbStopStress is
	''' set, then resets the flag so the next test can start.
	''' </summary>
	Private Sub cmdStressTest_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStressTest.Click
		
		Dim iDirection As Short
		Dim iSteps As Short
		Dim iStepTravel As Integer
		
		' Step travel is read once, but speed and acceleration are re-read from the text boxes on
		' every move, so edits take effect on the next move.
		iStepTravel = CInt(txtStepTravel.Text)
		
		Do While (mbStopStress = False)
			iDirection = XRayMotor.CW
			iSteps = XRayMotor.FULLSTEP
			System.Windows.Forms.Application.DoEvents()
			Call XRayMotor.evsMtrRun(CInt(txtAcceleration.Text), CInt(txtInitialSpeed.Text), CInt(txtTopSpeed.Text), iStepTravel, iDirection, iSteps)
			System.Windows.Forms.Application.DoEvents()
			Do While (XRayMotor.evsMtrDone() <> 0)
				System.Windows.Forms.Application.DoEvents()
				Sleep(100)
				' The stop request is checked on each 100 ms poll and ends the test at once,
				' without waiting for the current move to finish.
				If mbStopStress = True Then
					mbStopStress = False
					Exit Sub
				End If
			Loop 
			
			iDirection = XRayMotor.CCW
			System.Windows.Forms.Application.DoEvents()
			Call XRayMotor.evsMtrRun(CInt(txtAcceleration.Text), CInt(txtInitialSpeed.Text), CInt(txtTopSpeed.Text), iStepTravel, iDirection, iSteps)
			System.Windows.Forms.Application.DoEvents()
			Do While (XRayMotor.evsMtrDone() <> 0)
				System.Windows.Forms.Application.DoEvents()
				Sleep(100)
				If mbStopStress = True Then
					mbStopStress = False
					Exit Sub
				End If
			Loop 
		Loop 
		' Reached only when the flag was already set before the outer loop tested it, and resets
		' it in the same way as the early exits.
		mbStopStress = False
		
	End Sub
	
	''' <summary>
	''' Load starts this timer at POWER_UPDATE_INTERVAL, but its ticks do nothing.
	''' </summary>
	Private Sub PowerCheckTimer_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PowerCheckTimer.Tick
	End Sub
	
	
	Private Sub Shutter24441_ReadyStateChange()
	End Sub
	
	''' <summary>
	''' Polls the hardware and updates the status labels; the timer is turned off on entry so the
	''' DoEvents calls cannot start a second tick before this one finishes.
	''' </summary>
	Private Sub Timer_Renamed_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer_Renamed.Tick
		
		Timer_Renamed.Enabled = False
		
		'Check for certain things if this is an MS90
		If gstrScannerType = "MS90" Then
			
			'Check the safety door or interlock (on an MS90 the interlock secures the safety door)
			System.Windows.Forms.Application.DoEvents()
			' lblSafetyDoor, lblMode and lblXRayStatus are two-label pairs, and exactly one label
			' in each pair is highlighted, chosen by whether the switch reads 0.
			If (XRayMotor.evsSwDr() = 0) Then
				UnHighlightControl(lblSafetyDoor(0))
				HighlightControl(lblSafetyDoor(1))
			Else
				HighlightControl(lblSafetyDoor(0))
				UnHighlightControl(lblSafetyDoor(1))
			End If
			
			
			'Check whether the MA or Auto switch has been pressed.  If pressed, pre-set KVp and Current is selected
			System.Windows.Forms.Application.DoEvents()
			If (XRayMotor.evsSwMaOrAu() = 0) Then
				UnHighlightControl(lblMode(0))
				HighlightControl(lblMode(1))
			Else
				HighlightControl(lblMode(0))
				UnHighlightControl(lblMode(1))
			End If
			
			'Check for X-Ray Power by measuring the KVp value
			System.Windows.Forms.Application.DoEvents()
			' Shows the raw kV and current readings from the controller; no scaling is applied.
			lblKVpStatus.Text = CStr(XRayMotor.evsKvMonitor())
			
			'Check for X-Ray Power by measuring the Current value
			System.Windows.Forms.Application.DoEvents()
			lblUAStatus.Text = CStr(XRayMotor.evsMaMonitor())
			
			'Check for X-Ray Power by sensing whether the X-Ray tube is turned on or off.
			System.Windows.Forms.Application.DoEvents()
			If (XRayMotor.evsSwMxrayOn() = 0) Then
				HighlightControl(lblXRayStatus(0))
				UnHighlightControl(lblXRayStatus(1))
			Else
				UnHighlightControl(lblXRayStatus(0))
				HighlightControl(lblXRayStatus(1))
			End If
			
		End If
		
		'Check the limit switches only if the motor controls are shown.
		If Strings.Left(cmdShowMotorControls.Text, 4) = "Hide" Then
			System.Windows.Forms.Application.DoEvents()
			If (XRayMotor.evsMtrChkLftLmt() = 1) Then
				lblLimitSwitchLeft.Text = "Left (CW) is On"
				HighlightControl(lblLimitSwitchLeft)
			Else
				lblLimitSwitchLeft.Text = "Left (CW) is Off"
				UnHighlightControl(lblLimitSwitchLeft)
			End If
			
			System.Windows.Forms.Application.DoEvents()
			If (XRayMotor.evsMtrChkRgtLmt() = 1) Then
				lblLimitSwitchRight.Text = "Right (CCW) is On"
				HighlightControl(lblLimitSwitchRight)
			Else
				lblLimitSwitchRight.Text = "Right (CCW) is Off"
				UnHighlightControl(lblLimitSwitchRight)
			End If
		End If
		
		'Check the motor status
		System.Windows.Forms.Application.DoEvents()
		' A zero from evsMtrDone means idle, the same test the move loops use to end their waits.
		If (XRayMotor.evsMtrDone() = 0) Then
			lblMotorStatus.Text = "Idle"
			UnHighlightControl(lblMotorStatus)
		Else
			lblMotorStatus.Text = "Running"
			HighlightControl(lblMotorStatus)
		End If
		
		' Re-enables the timer only after every poll has finished, so ticks never overlap.
		Timer_Renamed.Enabled = True
		
	End Sub
	
	
	''' <summary>
	''' Startup order matters: the registry is read, the controller is connected and checked, the
	''' combos are filled, the motor and limit switches are configured, the shutter is initialized,
	''' and only then do the timers start polling.
	''' </summary>
	Private Sub XRayController_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim ret As Short
		Dim Response As Microsoft.VisualBasic.MsgBoxResult
		Dim iKVP As Short
		Dim iUA As Short
		Dim lRet As Integer
		
		mbStopStress = False
		mbShutdownProgramCalled = False
		
		'Register with Windows for the shutter changed message
		gWM_SHUTTER_CHANGED = RegisterWindowMessage("EXPLORE_SHUTTER_CHANGED")
		
		' Missing values fall back to empty strings, which leads to the warning below instead of a
		' failure.
		Dim keyGEMS As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
		If Not keyGEMS Is Nothing Then
			gstrInstallPath = keyGEMS.GetValue("InstallPath", "")
			gstrFluoroExe = keyGEMS.GetValue("FluoroExe", "")
			keyGEMS.Close()
		End If
		
		If (gstrInstallPath = "") Then
			MsgBox("Warning.  InstallPath not found in registry.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
		End If
		
		MessageForm.DefInstance.lblMessage.Text = "Initializing the X-Ray controller"
		VB6.ShowForm(MessageForm.DefInstance, 0, Me)
		System.Windows.Forms.Application.DoEvents()
		ret = XRayMotor.evsConnectXray()
		gbInitialized = True
		
		' -101 and -102 are tube-file errors that close the program; -1 is a connection failure
		' that the retry loop below handles.
		If ret = -101 Then
			Call XRayMotor.evsCloseComm()
			MsgBox("The X-Ray tube file could not be found." & vbCrLf & "The application will now terminate.", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
			Me.Close()
			Exit Sub
		ElseIf ret = -102 Then
			Call XRayMotor.evsCloseComm()
			MsgBox("The X-Ray tube file is corrupt." & vbCrLf & "The application will now terminate.", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
			Me.Close()
			Exit Sub
		End If
		
		'Check the communication port
		lRet = XRayMotor.evsCheckSerialPort
		' Any nonzero result counts as failure, because the Integer is converted to Boolean.
		If lRet Then
			Call XRayMotor.evsCloseComm()
			MsgBox("The X-Ray / Motor Controller could not be initialized." & vbCrLf & "The application will now terminate.", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
			Me.Close()
			Exit Sub
		End If
		
		' Retries the connection until it succeeds or the user cancels, which closes the form.
		Do While ret = -1
			Response = MsgBox("Could not connect to the x-ray controller.", MsgBoxStyle.RetryCancel, "eXplore X-Ray Controller")
			If Response = MsgBoxResult.Cancel Then
				Me.Close()
				Exit Sub
			End If
			System.Windows.Forms.Application.DoEvents()
			ret = XRayMotor.evsConnectXray()
		Loop 
		
		System.Windows.Forms.Application.DoEvents()
		
		'Start with the x-ray off
		bXRayIsOn = False
		
		'Initialize the global variables
		miPreviousProgrammedKv = XRayMotor.evsGetMinKv()
		miPreviousProgrammedMa = XRayMotor.evsGetMinMa()
		
		mlPowerAdjustmentCounterKv = 0
		mlPowerAdjustmentCounterMa = 0
		
		'SETTING THE MIN TO MAX KvP TO BE DISPLAYED IN THE COMBOBOX
		For iKVP = XRayMotor.evsGetMinKv() To XRayMotor.evsGetMaxKv() Step 5
			cmbKVp.Items.Add(CStr(iKVP))
			cmbKVp.SelectedIndex = 0
		Next iKVP
		
		'SETTING THE MIN TO MAX CURRENT(uA) TO BE DISPLAYED IN THE COMBOBOX
		For iUA = XRayMotor.evsGetMinMa() To XRayMotor.evsGetMaxMa() Step 10
			cmbUA.Items.Add(CStr(iUA))
			cmbUA.SelectedIndex = 0
		Next iUA
		
		cmdShowMotorControls.Text = "Hide Motor Controls"
		' Starts with the motor panel shown, so the height matches the "Hide Motor Controls"
		' caption that the timer checks.
		DefInstance.Height = VB6.TwipsToPixelsY(10970)
		
		Dim keyScanner As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ScannerParams", True)
		If Not keyScanner Is Nothing Then
			gstrScannerType = keyScanner.GetValue("ScannerType", "")
			keyScanner.Close()
		End If
		
		If (gstrScannerType = "") Then
			MsgBox("Warning.  Scanner type is not known.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
		End If
		
		' Item positions are the motor numbers passed to the controller, so their order decides
		' which motor each entry drives; an unknown scanner type adds no motors.
		If gstrScannerType = "MS90" Then
			cmbMotor.Items.Insert(0, "Magnification")
			cmbMotor.Items.Insert(1, "Rotation")
			cmbMotor.Items.Insert(2, "Elevation")
			cmbMotor.Items.Insert(3, "Centering")
		ElseIf gstrScannerType = "RS80" Then 
			cmbMotor.Items.Insert(0, "Bed")
			cmbMotor.Items.Insert(1, "Magnification")
			
			'No X-Ray On/Off control for the RS80
			cmdXRayOnOff.Enabled = False
		End If
		If cmbMotor.Items.Count > 0 Then cmbMotor.SelectedIndex = 0
		
		System.Windows.Forms.Application.DoEvents()
		' Selects the controller's active motor; with no items the SelectedIndex is -1 and that
		' value is passed.
		XRayMotor.evsChangeMot((CShort(CStr(cmbMotor.SelectedIndex))))
		
		'SET SCREEN SETTING FOR A STEP MOTOR (RIGHT)((LEFT))
		OptDirection(0).Checked = True
		OptDirection(1).Checked = False
		
		'SET STEP SIZE FOR STEPPING MOTION TO HALF STEP
		optStep(0).Checked = False
		optStep(1).Checked = True
		
		'Check both left and right limit switches. Make sure they are enabled.
		chkLimitLeft.CheckState = System.Windows.Forms.CheckState.Checked
		chkLimitRight.CheckState = System.Windows.Forms.CheckState.Checked
		
		System.Windows.Forms.Application.DoEvents()
		XRayMotor.evsMtrLftLmtEnable()
		
		System.Windows.Forms.Application.DoEvents()
		XRayMotor.evsMtrRgtLmtEnable()
		
		'SET SCREEN SETTING FOR HOW MANY STEPS YOU WANT THE MOTOR TO GO
		txtStepTravel.Text = "3000"
		
		'SET SCREEN SETTINGS FOR A GIVEN TOP SPEED OF STEP PULSE TRAIN
		txtTopSpeed.Text = "10000"
		
		'SET SCREEN SETTING FOR AN INITIAL SPEED OF STEP PULSE TRAIN
		txtInitialSpeed.Text = "7500"
		
		'SET SCREEN SETTINGS FOR AN ACCELERATION RATE
		txtAcceleration.Text = "10000"
		
		' Copies the default motion values into the module fields so they hold the same numbers as
		' the text boxes at startup.
		lStepTravel = CInt(txtStepTravel.Text)
		lFinalSpeed = CInt(txtTopSpeed.Text)
		lInitialSpeed = CInt(txtInitialSpeed.Text)
		lAcceleration = CInt(txtAcceleration.Text)
		
		'Initialize the shutter
		
		MessageForm.DefInstance.lblMessage.Text = "Initializing the shutter"
		VB6.ShowForm(MessageForm.DefInstance, 0, Me)
		System.Windows.Forms.Application.DoEvents()
		
		lRet = gShutterControl.InitialShutter()
		
		' When the shutter fails, the form is shortened and every shutter and fluoro control is
		' turned off, so none of their handlers can run.
		If lRet = -1 Then
			MsgBox("The shutter could not be initialized.", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
			DefInstance.Height = VB6.TwipsToPixelsY(9165)
			mbShutterInitialized = False
			cmbCamera.Enabled = False
			cmbBinMode.Enabled = False
			txtExposureTime.Enabled = False
			cmdStartShutter.Enabled = False
			cmdStopShutter.Enabled = False
			cmdShutdownShutter.Enabled = False
			cmdFluoro.Enabled = False
		Else
			mbShutterInitialized = True
		End If
		
		Call MessageForm.DefInstance.Hide()
		
		cmbCamera.Items.Add("Thomson 4M")
		cmbCamera.Items.Add("Thomson 8M")
		
		'set thomson 8M at start
		cmbCamera.SelectedIndex = 1
		
		' Item order has to match the WndProc mapping of bin factors 1, 2 and 4 to indexes 0, 1
		' and 2; index 2 makes "4 x 4" the default.
		cmbBinMode.Items.Add("1 x 1")
		cmbBinMode.Items.Add("2 x 2")
		cmbBinMode.Items.Add("4 x 4")
		
		cmbBinMode.SelectedIndex = 2
		
		' The status polling starts only after the hardware and combos are ready, because each
		' tick reads from the controller.
		Timer_Renamed.Interval = UPDATE_INTERVAL
		Timer_Renamed.Enabled = True
		
		PowerCheckTimer.Interval = POWER_UPDATE_INTERVAL
		PowerCheckTimer.Enabled = True
		
	End Sub
	
	''' <summary>
	''' Sets the shutdown flag before ShutdownProgram so the Closed handler, which Me.Close
	''' triggers, does not run the shutdown again.
	''' </summary>
	Private Sub cmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQuit.Click
		
		mbShutdownProgramCalled = True
		
		ShutdownProgram()
		
		' FluoroResults is deleted only when this session launched the fluoro program; an
		' exception, such as a missing value, is ignored.
		If gFluoroCalled = 1 Then
			Dim keyGEMS As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
			If Not keyGEMS Is Nothing Then
				Try 
					keyGEMS.DeleteValue("FluoroResults")
					keyGEMS.Close()
				Catch myException As Exception
				End Try
			End If
		End If
		
		Call Me.Close()
		
		Call MessageForm.DefInstance.Hide()
		
		End
		
	End Sub
End Class
