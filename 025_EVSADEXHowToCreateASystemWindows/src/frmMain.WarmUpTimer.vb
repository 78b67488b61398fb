' Runs the X-ray tube warm-up and shutdown sequence from a form timer. Each tick refreshes the
' status labels, polls tube voltage and current, sends a periodic keep-alive to the shutter
' control and checks the door interlock. It then carries out whatever m_Command holds (TURN_OFF,
' IDLE, FULL_POWER or NOP) according to m_State. Progress lives in form fields: state and previous
' state, command, the start time of each stage, and m_RampToFull, which chains a warm-up into full
' power. The tube's wait times and AllowableTimeOffBeforeFullWarmupCycleNeeded decide when a stage
' is done and whether a short off period lets the tube skip a full warm-up.
Imports Microsoft
Imports System
Imports System.Windows.Forms
Imports Microsoft.Win32

Partial Public Class frmMain
   Inherits System.Windows.Forms.Form


#Region " Timer Event "

   ''' <summary>
   ''' Handles one tick of the warm-up state machine. Stages advance over several ticks: a branch
   ''' records a stage start time and a new state, and a later tick compares the elapsed seconds
   ''' with the tube's wait time before moving on.
   ''' </summary>
   Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
      ' Compared with m_ShuttingDownApp in the turn-off branch to decide whether the timer stays
      ' stopped.
      Dim ShuttingDown As Boolean = True
      ' Static locals keep their values between ticks and start at DateTime.MinValue, so the first
      ' connected tick polls the power and sends a keep-alive at once.
      Static nLastTimeForPeriodicSignalPowerCurrent As DateTime
      Static nLastKeepAliveTime As DateTime
      Dim strPath As String
      Dim powerstat As XRayTube.PowerStatus
      Dim rk As RegistryKey

      ' The timer is stopped for the whole tick because DoEvents and the modal dialogs below pump
      ' messages and would otherwise let another Tick run inside this one. Every return re-enables
      ' it except two: the one after DoEvents when the link has dropped, and the one taken while
      ' the application is shutting down.
      Timer.Enabled = False
      ' Shown as minutes:seconds; for example 125 seconds gives Int(125 / 60) = 2 and 125 Mod 60 =
      ' 5, displayed as 2:05.
      Dim nElapsedTimeInSeconds As Integer = DateDiff(DateInterval.Second, m_StartTime_Application, Now)
      lblElapsedTime.Text = Int(nElapsedTimeInSeconds / 60) & ":" & Format(nElapsedTimeInSeconds Mod 60, "00")

      ' While disconnected only the clock label is refreshed and no tube or shutter call is made.
      If m_ConnectedState = CONNECTED_STATE.DISCONNECTED Then
         Timer.Enabled = True
         Return
      End If

      lblCommand.Text = m_Command.ToString
      lblState.Text = m_State.ToString
      lblPreviousState.Text = m_PreviousState.ToString

      lblPreWarmStartTime.Text = m_StartTime_PreWarm.ToLongTimeString
      lblWarmingStartTime.Text = m_StartTime_Warming.ToLongTimeString
      lblFullPowerStartTime.Text = m_StartTime_FullPower.ToLongTimeString
      lblTurnOffStartTime.Text = m_StartTime_TurnOff.ToLongTimeString

      'update the kV/uA every two seconds
      If DateDiff(DateInterval.Second, nLastTimeForPeriodicSignalPowerCurrent, Now) >= 2 Then
         ' Polled at most once every two seconds, and the same reading is logged.
         powerstat = m_XrayTube.GetPowerStatus
         ' RS80 readings are shown with one decimal place and other scanners show the value as
         ' returned; the turn-off branch zeroes these labels in the matching format.
         If m_ScannerType = "RS80" Then
            lbl_kVp.Text = Format(powerstat.kVp, "0.0")
            lbl_uA.Text = Format(powerstat.uA, "0.0")
         Else
            lbl_kVp.Text = powerstat.kVp
            lbl_uA.Text = powerstat.uA
         End If
         nLastTimeForPeriodicSignalPowerCurrent = Now

         m_Logging.Write("Voltage: " & powerstat.kVp & " kVp     Current: " & powerstat.uA & " uA", 0)
      End If

      ' This allows the menu to work when the timer's processing sequence is running
      Application.DoEvents()
      ' A Shut down X-rays taken there has turned the X-rays off, freed the devices and turned the
      ' timer back on.
      If m_ConnectedState = CONNECTED_STATE.DISCONNECTED Then Return

      'once every 30 seconds as long as the tube is not off, send a keep alive command
      If m_State <> STATES.XRAY_OFF Then
         ' Strictly more than 30 seconds, and the timestamp only advances on success, so a failed
         ' keep-alive is retried on the next tick rather than 30 seconds later.
         If DateDiff(DateInterval.Second, nLastKeepAliveTime, Now) > 30 Then
            Try
               m_Logging.Write("Sending KeepAlive", 0)
               m_ShutterControl.KeepAlive()
               nLastKeepAliveTime = Now
            Catch
               m_Logging.Write("m_ShutterControl.KeepAlive returned an exception!", 0)
            End Try
         End If
      End If

      'If the interlock has been triggered
      If m_XrayTube.Interlock = XRayTube.InterlockStatus.Unsafe Then

         Call m_Logging.Write("### Unsafe Interlock ###", 0)

         ' m_InterlockTriggered latches the first unsafe tick, so the trigger time and the pulled
         ' turn-off time are recorded once per door opening even when the dialog is shown again on
         ' later ticks.
         If m_InterlockTriggered = False Then
            If m_State <> STATES.XRAY_OFF Then
               ' This piece of code will prevent unnecessary warming of the tube when the door is open.
               ' Without pulling this timer to the current time, the auto-warming will warm longer than
               ' The actual time that the door was open.
               m_StartTime_TurnOff = Now
            End If
            ' The full-power recovery below measures the outage from this time; the other states
            ' measure it from m_StartTime_TurnOff.
            m_InterlockTriggerTime = Now
            m_InterlockTriggered = True
         End If

         Call SetStatusText("Scanner door is open, X-rays are Off")
         m_frmCloseDoorWarning.lblWarning.Text = "The scanner door has been opened and the X-rays have automatically turned Off." & vbCrLf & vbCrLf & "Close the door then Press the RESET button on the scanner before continuing."
         ' ShowDialog blocks this tick until the user answers, and with the timer stopped no other
         ' tick runs meanwhile.
         m_frmCloseDoorWarning.ShowDialog()
         ' Sleep abandons the sequence: the tube is treated as off, the command cleared and the
         ' devices freed, leaving only the scan, idle and exit choices.
         If m_frmCloseDoorWarning.ButtonPress = frmCloseDoorWarning.ClickResult.Sleep Then
            Call m_Logging.Write("User chose Scan Mode", 0)

            ' In every block of this routine each button copies the enabled state of its menu
            ' item, so the two are always set as a pair.
            mnuXXMinutesToScan.Enabled = True
            mnuIdle.Enabled = True
            mnuShutdownXrays.Enabled = False
            mnuExitApp.Enabled = True
            btnLessThanXX.Enabled = mnuXXMinutesToScan.Enabled
            btnIdle.Enabled = mnuIdle.Enabled
            btnSleep.Enabled = mnuShutdownXrays.Enabled
            btnQuit.Enabled = mnuExitApp.Enabled

            Call SetState(STATES.XRAY_OFF)
            Call SetCommand(COMMANDS.NOP)
            Call FreeDevices()

            Call SetStatusText("Scan Mode")

            Timer.Enabled = True

            Return

         Else
            ' Continue leaves state and command untouched; the next tick reads the interlock again
            ' and, once it is safe, the recovery block below resumes the sequence.
            Call m_Logging.Write("User chose to Continue", 0)

            Timer.Enabled = True

            Return
         End If
      End If

      'If the interlock is safe and has been triggered
      If m_InterlockTriggered Then
         ' Runs on the first tick after the interlock reads safe again, and rewrites state and
         ' command so the command branches below restart the tube from the right stage.
         Call m_Logging.Write("Interlock is safe", 0)
         Call m_Logging.Write("   State: " & m_State.ToString & "    Previous: " & m_PreviousState.ToString, 0)
         Call m_Logging.Write("   Command: " & m_Command.ToString, 0)

         m_InterlockTriggered = False

         m_frmCloseDoorWarning.Hide()

         ' An off tube already commanded to IDLE needs no change, since the IDLE branch starts it
         ' from off on its own.
         If Not (m_State = STATES.XRAY_OFF And m_Command = COMMANDS.IDLE) Then

            If m_State = STATES.XRAY_OFF Then
               Call SetCommand(COMMANDS.NOP)
            ElseIf m_State = STATES.XRAY_PRE_WARM Then
               ' Pre-warm restarts from scratch. Setting both times to Nothing (DateTime.MinValue)
               ' makes the elapsed time huge, so the IDLE branch skips its quick warming path and
               ' begins a fresh pre-warm.
               Call SetCommand(COMMANDS.IDLE)
               Call SetState(STATES.XRAY_OFF)
               m_StartTime_TurnOff = Nothing
               m_StartTime_PreWarm = Nothing
            ElseIf m_State = STATES.XRAY_WARMING Then
               ' m_StartTime_TurnOff was pulled to the moment the door opened, so this measures
               ' how long the tube was off. Too long means a full cycle from off. Otherwise the
               ' state goes back to PRE_WARM with the earlier pre-warm start, and if that start is
               ' already WaitTimeToPreWarm seconds old, the IDLE branch moves straight on to
               ' warming.
               If DateDiff(DateInterval.Second, m_StartTime_TurnOff, Now) > m_XrayTube.AllowableTimeOffBeforeFullWarmupCycleNeeded Then
                  Call m_Logging.Write("Start pre-warming phase", 0)
                  Call SetCommand(COMMANDS.IDLE)
                  Call SetState(STATES.XRAY_OFF)
               Else
                  Call m_Logging.Write("Start warming phase", 0)
                  Call SetCommand(COMMANDS.IDLE)
                  Call SetState(STATES.XRAY_PRE_WARM)
                  m_RampToFull = False
               End If
            ElseIf m_State = STATES.XRAY_PRE_FULL_POWER Then
               ' A long outage restarts from off with FULL_POWER pending, which the FULL_POWER
               ' branch turns into IDLE plus m_RampToFull. A short one returns to WARMING with the
               ' turn-off time cleared, so the FULL_POWER branch takes its normal path and ramps
               ' up once the earlier warming start is WaitTimeToWarming seconds old.
               If DateDiff(DateInterval.Second, m_StartTime_TurnOff, Now) > m_XrayTube.AllowableTimeOffBeforeFullWarmupCycleNeeded Then
                  Call m_Logging.Write("Do pre-warm, warm, then full power", 0)
                  Call SetCommand(COMMANDS.FULL_POWER)
                  Call SetState(STATES.XRAY_OFF)
               Else
                  Call m_Logging.Write("Start pre-full power phase", 0)
                  Call SetCommand(COMMANDS.FULL_POWER)
                  Call SetState(STATES.XRAY_WARMING)
                  m_StartTime_TurnOff = Nothing
               End If
            ElseIf m_State = STATES.XRAY_FULL_POWER Then
               ' On a short outage the previous state is set to FULL_POWER after SetState. Because
               ' m_StartTime_TurnOff was pulled to the door opening, the FULL_POWER branch then
               ' sees a recent turn-off and turns the tube straight back to full power.
               If DateDiff(DateInterval.Second, m_InterlockTriggerTime, Now) > m_XrayTube.AllowableTimeOffBeforeFullWarmupCycleNeeded Then
                  Call m_Logging.Write("Do pre-warm, warm, then full power", 0)
                  Call SetCommand(COMMANDS.FULL_POWER)
                  Call SetState(STATES.XRAY_OFF)
               Else
                  Call m_Logging.Write("Start full power phase", 0)
                  Call SetCommand(COMMANDS.FULL_POWER)
                  Call SetState(STATES.XRAY_OFF)
                  Call SetPreviousState(STATES.XRAY_FULL_POWER)
               End If
            End If

         End If
      End If


      ' The power is already scanning for the programmed number of minutes
      If m_Command = COMMANDS.NOP Then
         ' NOP means the tube is holding its current stage, so the tick only updates the countdown
         ' text.
         Dim nSeconds As Integer

         If m_State = STATES.XRAY_WARMING Then
            ' With WaitTimeToWarming 600 and 450 seconds elapsed, 150 is shown as 2 minutes and 30
            ' seconds remaining to Idle. Past the target the value goes negative and is shown as
            ' idling time: -75 gives 1 minutes and 15 seconds.
            nSeconds = m_XrayTube.WaitTimeToWarming - DateDiff(DateInterval.Second, m_StartTime_Warming, Now)
            If nSeconds > 0 Then
               Call SetStatusText(Int(nSeconds / 60) & " minutes and " & nSeconds Mod 60 & " seconds remaining to Idle")
            Else
               Call SetStatusText("Idling for " & Int(System.Math.Abs(nSeconds) / 60) & " minutes" & " and " & System.Math.Abs(nSeconds) Mod 60 & " seconds")
            End If
         End If

         If m_State = STATES.XRAY_FULL_POWER Then
            ' Counts up from the full-power start, since full power has no end time.
            nSeconds = DateDiff(DateInterval.Second, m_StartTime_FullPower, Now)
            Call SetStatusText("Full Power for " & Int(nSeconds / 60) & " minutes and " & nSeconds Mod 60 & " seconds")
         End If

         Me.Timer.Enabled = True

         Return
      End If


      ' Command to the power to shut off the X-rays
      If m_Command = COMMANDS.TURN_OFF And Not (m_State = STATES.XRAY_OFF) Then

         m_Logging.Write("--- TURN OFF ---", 0)

         m_RampToFull = False

         ' The turn-off time is written only when leaving full power, both as seconds since 1970
         ' and as a readable string. If the key is missing, OpenSubKey returns Nothing and the
         ' resulting exception is logged rather than stopping the turn-off.
         If m_State = STATES.XRAY_FULL_POWER Then
            Try
               rk = Registry.LocalMachine.OpenSubKey("SOFTWARE\GEMS\Acquisition", True)
               rk.SetValue("LastXRayTurnOffTime", Time.GetTimeSince1970InSeconds(Now))
               rk.SetValue("LastXRayTurnOffTime2", Now.ToString)
               rk.Close()
            Catch
               m_Logging.Write("Could not record the X-ray turn-off time in the registry", 0)
            End Try
         End If

         Call SetStatusText("Turning off the X-rays")
         ' Lets the status text paint before the tube call runs.
         Application.DoEvents()

         m_Logging.Write("Turning off the X-rays", 0)
         m_XrayTube.TurnOff()

         If m_ScannerType = "RS80" Then
            lbl_kVp.Text = "0.0"
            lbl_uA.Text = "0.0"
         Else
            lbl_kVp.Text = "0"
            lbl_uA.Text = "0"
         End If
         Call SetStatusText("X-rays are off")

         ' The IDLE and FULL_POWER branches compare this time with
         ' AllowableTimeOffBeforeFullWarmupCycleNeeded to decide whether a restart can skip
         ' pre-warm. The saved previous state tells the FULL_POWER branch which stage to return
         ' to.
         m_StartTime_TurnOff = Now

         Call SetPreviousState(m_State)
         Call SetState(STATES.XRAY_OFF)
         Call SetCommand(COMMANDS.NOP)

         mnuXXMinutesToScan.Enabled = True
         mnuIdle.Enabled = True
         mnuShutdownXrays.Enabled = False
         mnuExitApp.Enabled = True
         btnLessThanXX.Enabled = mnuXXMinutesToScan.Enabled
         btnIdle.Enabled = mnuIdle.Enabled
         btnSleep.Enabled = mnuShutdownXrays.Enabled
         btnQuit.Enabled = mnuExitApp.Enabled

         ' During application shutdown the timer is left stopped, so no later tick can turn the
         ' tube back on.
         If m_ShuttingDownApp = ShuttingDown Then
            Me.Timer.Enabled = False
            Return
         End If



         ' Command to the power to idle
      ElseIf m_Command = COMMANDS.IDLE Then

         ' A tube turned off within the allowed time skips pre-warm and goes straight to warming.
         ' The checks in this branch are separate Ifs, so their order matters: this block moves an
         ' off tube out of XRAY_OFF before the pre-warm start below, and the pre-warm start comes
         ' after the pre-warm check so a fresh pre-warm is not tested on the same tick.
         If m_State = STATES.XRAY_OFF And DateDiff(DateInterval.Second, m_StartTime_TurnOff, Now) <= m_XrayTube.AllowableTimeOffBeforeFullWarmupCycleNeeded Then
            Call SetStatusText("Turning X-rays on")
            Application.DoEvents()
            m_XrayTube.SetPowerToWarming()
            m_Logging.Write("Turning the X-rays on to Warming", 0)
            m_XrayTube.TurnOn()

            m_StartTime_Warming = Now
            Call SetState(STATES.XRAY_WARMING)

            ' m_RampToFull chains the warm-up into full power by switching the command to
            ' FULL_POWER, which ramps up once warming has lasted WaitTimeToWarming seconds;
            ' otherwise the tube holds at warming under NOP.
            If m_RampToFull = True Then
               m_RampToFull = False
               Call SetCommand(COMMANDS.FULL_POWER)
               mnuXXMinutesToScan.Enabled = False
               mnuIdle.Enabled = False
               mnuShutdownXrays.Enabled = True
               mnuExitApp.Enabled = True
            Else
               Call SetCommand(COMMANDS.NOP)
               mnuXXMinutesToScan.Enabled = True
               mnuIdle.Enabled = False
               mnuShutdownXrays.Enabled = True
               mnuExitApp.Enabled = True
            End If

            btnLessThanXX.Enabled = mnuXXMinutesToScan.Enabled
            btnIdle.Enabled = mnuIdle.Enabled
            btnSleep.Enabled = mnuShutdownXrays.Enabled
            btnQuit.Enabled = mnuExitApp.Enabled


         End If

         ' The power is starting pre-warming and when it is done pre-warming, the 
         ' power should start warming
         If m_State = STATES.XRAY_PRE_WARM And DateDiff(DateInterval.Second, m_StartTime_PreWarm, Now) >= m_XrayTube.WaitTimeToPreWarm Then

            ' Reached once pre-warm has lasted WaitTimeToPreWarm seconds; m_StartTime_Warming then
            ' restarts the countdown for the warming stage.
            Call SetStatusText("Ramping X-rays up")
            Application.DoEvents()
            m_XrayTube.SetPowerToWarming()
            m_Logging.Write("Turning the X-rays on to Warming", 0)

            m_XrayTube.TurnOn()

            m_StartTime_Warming = Now
            Call SetState(STATES.XRAY_WARMING)


            ' it's time to change state  (if ramp to full is selected)

            If m_RampToFull = True Then
               m_RampToFull = False
               Call SetCommand(COMMANDS.FULL_POWER)
               mnuXXMinutesToScan.Enabled = False
               mnuIdle.Enabled = False
               mnuShutdownXrays.Enabled = True
               mnuExitApp.Enabled = True
            Else
               Call SetCommand(COMMANDS.NOP)
               mnuXXMinutesToScan.Enabled = True
               mnuIdle.Enabled = False
               mnuShutdownXrays.Enabled = True
               mnuExitApp.Enabled = True
            End If

            btnLessThanXX.Enabled = mnuXXMinutesToScan.Enabled
            btnIdle.Enabled = mnuIdle.Enabled
            btnSleep.Enabled = mnuShutdownXrays.Enabled
            btnQuit.Enabled = mnuExitApp.Enabled

         ElseIf m_State = STATES.XRAY_PRE_WARM Then
            Dim nSeconds As Integer

            ' Counts down both stages together: WaitTimeToPreWarm 300, WaitTimeToWarming 600 and
            ' 120 seconds since pre-warm started give 780, shown as 13 minutes and 0 seconds
            ' remaining to Idle.
            nSeconds = m_XrayTube.WaitTimeToPreWarm + m_XrayTube.WaitTimeToWarming - DateDiff(DateInterval.Second, m_StartTime_PreWarm, Now)
            Call SetStatusText(Int(nSeconds / 60) & " minutes and " & nSeconds Mod 60 & " seconds remaining to Idle")
         End If


         ' The power is off.  Start pre-warming.  Don't command the power to warm until the
         ' pre-warming is done.
         If m_State = STATES.XRAY_OFF Then

            ' it's time to start pre-warming
            m_XrayTube.SetPowerToPreWarm()
            ' The pre-warm setting is applied before TurnOn, and m_StartTime_PreWarm starts the
            ' countdown checked above on later ticks. The scan-time choice stays enabled only when
            ' no ramp to full power is pending.
            Call SetStatusText("Turning X-rays on")
            Application.DoEvents()
            m_Logging.Write("Turning the X-rays on to Pre-Warm", 0)
            m_XrayTube.TurnOn()

            m_StartTime_PreWarm = Now
            Call SetState(STATES.XRAY_PRE_WARM)

            If m_RampToFull = True Then
               mnuXXMinutesToScan.Enabled = False
            Else
               mnuXXMinutesToScan.Enabled = True
            End If
            mnuIdle.Enabled = False
            mnuShutdownXrays.Enabled = True
            mnuExitApp.Enabled = True

            btnLessThanXX.Enabled = mnuXXMinutesToScan.Enabled
            btnIdle.Enabled = mnuIdle.Enabled
            btnSleep.Enabled = mnuShutdownXrays.Enabled
            btnQuit.Enabled = mnuExitApp.Enabled

         End If


         ' Ramp down the X-ray voltage.  Don't set it to IDLE until it's time.  Just command it to WARMING
         If m_State >= STATES.XRAY_PRE_FULL_POWER Then

            ' it's time to ramp down the X-ray voltage
            Call SetStatusText("Ramping X-rays down")
            ' Any state at or above PRE_FULL_POWER drops back to the warming setting under NOP.
            ' m_StartTime_Warming is not reset, so the NOP countdown measures from when warming
            ' last began.
            Application.DoEvents()
            m_XrayTube.SetPowerToWarming()
            m_Logging.Write("Turning the X-rays on to Warming", 0)
            m_XrayTube.TurnOn()

            Call SetState(STATES.XRAY_WARMING)
            Call SetCommand(COMMANDS.NOP)
            mnuXXMinutesToScan.Enabled = True
            mnuIdle.Enabled = False
            mnuShutdownXrays.Enabled = True
            mnuExitApp.Enabled = True

            btnLessThanXX.Enabled = mnuXXMinutesToScan.Enabled
            btnIdle.Enabled = mnuIdle.Enabled
            btnSleep.Enabled = mnuShutdownXrays.Enabled
            btnQuit.Enabled = mnuExitApp.Enabled

         End If


      ElseIf m_Command = COMMANDS.FULL_POWER Then

         ' Taken when the tube is below PRE_FULL_POWER and was turned off less than
         ' AllowableTimeOffBeforeFullWarmupCycleNeeded seconds ago: the sequence resumes from the
         ' stage in m_PreviousState instead of warming up again.
         If m_State < STATES.XRAY_PRE_FULL_POWER And DateDiff(DateInterval.Second, m_StartTime_TurnOff, Now) < m_XrayTube.AllowableTimeOffBeforeFullWarmupCycleNeeded Then

            If m_PreviousState = STATES.XRAY_FULL_POWER Then

               ' Coming back from full power, the tube goes straight to full power without the
               ' WaitTimeToFullPower settling stage, and the shutter restarts with the previous
               ' scan settings.
               m_RampToFull = False

               If m_State = STATES.XRAY_OFF Then
                  Call SetStatusText("Turning X-rays on")
               Else
                  Call SetStatusText("Ramping X-rays up")
               End If
               Application.DoEvents()

               m_XrayTube.SetPowerToFull()
               m_Logging.Write("Turning the X-rays on to Full Power", 0)
               m_XrayTube.TurnOn()

               m_StartTime_FullPower = Now

               Call SetState(STATES.XRAY_FULL_POWER)
               Call SetCommand(COMMANDS.NOP)

               ' Shutter control should start
               Call SetStatusText("Starting the Shutter")
               m_ShutterControl.StartShutter(GetPreviousScanSettings.binMode, GetPreviousScanSettings.exposureTime, 60000)

               m_MSNPopup.ShowButton("Scan Control")
               m_MSNPopup.ShowModal("The X-ray tube is now warm." & vbCrLf & vbCrLf & "Click the button below to start Scan Control.", 0)

               ' A click runs the X-rays-off menu handler, then launches the executable found
               ' through the registry AppPath value, quoted so a path with spaces stays one
               ' argument; Shell does not wait for it. A missing key or file raises an exception
               ' reported in the popup. Any other result falls through to the common tail below.
               Select Case m_MSNPopup.GetButtonResult
                  Case MSNPopup.BUTTON_RESULT.Clicked
                     Me.Timer.Enabled = True
                     mnuShutdownXrays_Click(Nothing, Nothing)

                     Try
                        rk = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Evolver", False)
                        strPath = rk.GetValue("AppPath", "") & System.IO.Path.DirectorySeparatorChar & "Evolver.exe"
                        rk.Close()
                        Call Shell(ControlChars.Quote & strPath & ControlChars.Quote, AppWinStyle.NormalFocus, False, -1)
                     Catch
                        m_MSNPopup.ShowModal("Scan Control could not be found.", 0)
                     End Try

                     Me.Timer.Enabled = True
                     Return

               End Select

            ElseIf m_PreviousState = STATES.XRAY_PRE_FULL_POWER Then
               ' Resuming from PRE_FULL_POWER, the warming start is backdated by WaitTimeToWarming
               ' + 1 seconds: with 600 it is set 601 seconds ago, so the next tick's test (601 >
               ' 600) ramps to full power at once.
               Call SetState(STATES.XRAY_WARMING)
               m_StartTime_Warming = DateAdd(DateInterval.Second, -(m_XrayTube.WaitTimeToWarming + 1), Now)

            ElseIf m_State = STATES.XRAY_OFF And m_PreviousState = STATES.XRAY_WARMING Then
               ' Resuming from warming, the pre-warm start is backdated past WaitTimeToPreWarm so
               ' the IDLE branch moves straight to warming. m_RampToFull makes that step hand the
               ' command back to FULL_POWER.
               Call SetCommand(COMMANDS.IDLE)
               Call SetState(STATES.XRAY_PRE_WARM)
               m_StartTime_PreWarm = DateAdd(DateInterval.Second, -(m_XrayTube.WaitTimeToPreWarm + 1), Now)
               m_RampToFull = True
            End If

            ' Right after the PRE_FULL_POWER resume the backdated start gives -1, shown as idling
            ' for 0 minutes and 1 seconds.
            If m_State = STATES.XRAY_WARMING Then
               Dim nSeconds As Integer

               nSeconds = m_XrayTube.WaitTimeToWarming - DateDiff(DateInterval.Second, m_StartTime_Warming, Now)
               If nSeconds > 0 Then
                  Call SetStatusText(Int(nSeconds / 60) & " minutes and " & nSeconds Mod 60 & " seconds remaining to Idle")
               Else
                  Call SetStatusText("Idling for " & Int(System.Math.Abs(nSeconds) / 60) & " minutes" & " and " & System.Math.Abs(nSeconds) Mod 60 & " seconds")
               End If
            End If

            mnuXXMinutesToScan.Enabled = False
            mnuIdle.Enabled = True
            mnuShutdownXrays.Enabled = True
            mnuExitApp.Enabled = True

            btnLessThanXX.Enabled = mnuXXMinutesToScan.Enabled
            btnIdle.Enabled = mnuIdle.Enabled
            btnSleep.Enabled = mnuShutdownXrays.Enabled
            btnQuit.Enabled = mnuExitApp.Enabled

            ' Pushing the turn-off time one second past the allowed limit makes the resume test
            ' above false on every later tick, so the resume path runs once and later ticks follow
            ' the normal ramp.
            m_StartTime_TurnOff = Now.AddSeconds(-m_XrayTube.AllowableTimeOffBeforeFullWarmupCycleNeeded - 1)

            Me.Timer.Enabled = True
            Return

         Else

            ' A tube off too long gets a full warm-up: the command becomes IDLE with m_RampToFull
            ' set, and the IDLE branch restores FULL_POWER when warming starts.
            If m_State = STATES.XRAY_OFF Then
               Call SetCommand(COMMANDS.IDLE)
               m_RampToFull = True
               mnuXXMinutesToScan.Enabled = False
               mnuIdle.Enabled = False
               mnuShutdownXrays.Enabled = True
               mnuExitApp.Enabled = True

               btnLessThanXX.Enabled = mnuXXMinutesToScan.Enabled
               btnIdle.Enabled = mnuIdle.Enabled
               btnSleep.Enabled = mnuShutdownXrays.Enabled
               btnQuit.Enabled = mnuExitApp.Enabled

            End If


            ' Warming must have lasted more than WaitTimeToWarming seconds. The tube goes to full
            ' power but stays in PRE_FULL_POWER until WaitTimeToFullPower seconds have passed
            ' since m_StartTime_FullPower, and the shutter starts now.
            If m_State = STATES.XRAY_WARMING And DateDiff(DateInterval.Second, m_StartTime_Warming, Now) > m_XrayTube.WaitTimeToWarming Then

               m_RampToFull = False

               Call SetStatusText("Ramping X-rays up")
               Application.DoEvents()
               m_XrayTube.SetPowerToFull()
               m_Logging.Write("Turning the X-rays on to Full Power", 0)

               m_XrayTube.TurnOn()

               m_StartTime_FullPower = Now
               Call SetState(STATES.XRAY_PRE_FULL_POWER)

               ' Shutter control should start
               Call SetStatusText("Starting the Shutter")
               m_ShutterControl.StartShutter(GetPreviousScanSettings.binMode, GetPreviousScanSettings.exposureTime, 60000)

               mnuXXMinutesToScan.Enabled = False
               mnuIdle.Enabled = True
               mnuShutdownXrays.Enabled = True
               mnuExitApp.Enabled = True

               btnLessThanXX.Enabled = mnuXXMinutesToScan.Enabled
               btnIdle.Enabled = mnuIdle.Enabled
               btnSleep.Enabled = mnuShutdownXrays.Enabled
               btnQuit.Enabled = mnuExitApp.Enabled

            End If


            If m_State = STATES.XRAY_PRE_WARM Then
               Dim nSeconds As Integer

               nSeconds = m_XrayTube.WaitTimeToPreWarm + m_XrayTube.WaitTimeToWarming - DateDiff(DateInterval.Second, m_StartTime_PreWarm, Now)
               Call SetStatusText(Int(nSeconds / 60) & " minutes and " & nSeconds Mod 60 & " seconds remaining to Idle")

            ElseIf m_State = STATES.XRAY_WARMING Then

               Dim nSeconds As Integer

               nSeconds = m_XrayTube.WaitTimeToWarming - DateDiff(DateInterval.Second, m_StartTime_Warming, Now)
               Call SetStatusText(Int(nSeconds / 60) & " minutes and " & nSeconds Mod 60 & " seconds remaining to Idle")

            End If


            ' A tube that just entered PRE_FULL_POWER above is tested here on the same tick with
            ' zero elapsed, so it finishes at once only when WaitTimeToFullPower is zero;
            ' otherwise the countdown is shown. On finishing, the tube holds full power under NOP
            ' and the user is offered Scan Control.
            If m_State = STATES.XRAY_PRE_FULL_POWER And DateDiff(DateInterval.Second, m_StartTime_FullPower, Now) >= m_XrayTube.WaitTimeToFullPower Then

               Call SetState(STATES.XRAY_FULL_POWER)
               Call SetCommand(COMMANDS.NOP)
               m_MSNPopup.ShowButton("Scan Control")
               m_MSNPopup.ShowModal("The X-ray tube is now warm." & vbCrLf & vbCrLf & "Click the button below to start Scan Control.", 0)

               Select Case m_MSNPopup.GetButtonResult
                  Case MSNPopup.BUTTON_RESULT.Clicked
                     Me.Timer.Enabled = True
                     mnuShutdownXrays_Click(Nothing, Nothing)

                     Try
                        rk = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Evolver", False)
                        strPath = rk.GetValue("AppPath", "") & System.IO.Path.DirectorySeparatorChar & "Evolver.exe"
                        rk.Close()
                        Call Shell(ControlChars.Quote & strPath & ControlChars.Quote, AppWinStyle.NormalFocus, False, -1)
                     Catch
                        m_MSNPopup.ShowModal("Scan Control could not be found.", 0)
                     End Try

                     Me.Timer.Enabled = True
                     Return

                  ' Without the OFF check, these lines would re-enable the full-power choices
                  ' after the tube had been turned off while the popup was open.
                  Case Else
                     ' X-rays Off, taken while the notice was up, has left the choices of scan mode.
                     If m_State = STATES.XRAY_OFF Then Exit Select
                     mnuXXMinutesToScan.Enabled = False
                     mnuIdle.Enabled = True
                     mnuShutdownXrays.Enabled = True
                     mnuExitApp.Enabled = True

                     btnLessThanXX.Enabled = mnuXXMinutesToScan.Enabled
                     btnIdle.Enabled = mnuIdle.Enabled
                     btnSleep.Enabled = mnuShutdownXrays.Enabled
                     btnQuit.Enabled = mnuExitApp.Enabled

               End Select

            ElseIf m_State = STATES.XRAY_PRE_FULL_POWER Then

               Dim nSeconds As Integer

               ' WaitTimeToFullPower 120 with 45 seconds elapsed gives 75, shown as 1 minutes and
               ' 15 seconds remaining to Full Power.
               nSeconds = m_XrayTube.WaitTimeToFullPower - DateDiff(DateInterval.Second, m_StartTime_FullPower, Now)
               Call SetStatusText(Int(nSeconds / 60) & " minutes and " & nSeconds Mod 60 & " seconds remaining to Full Power")

            End If

         End If
      End If

      ' Normal exit, restarting the timer for the next tick.
      Me.Timer.Enabled = True
   End Sub

#End Region


End Class
