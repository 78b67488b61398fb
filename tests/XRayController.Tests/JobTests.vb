Imports System.IO
Imports Xunit
Imports X_Ray_Controller
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

' One test per job of the X-ray and motor controller, driven through its form as a user does.
Public Class JobTests
    Inherits Driver

    ' Job: X-rays on with the chosen kV and uA (the door is closed), and off again.
    <Fact>
    Public Sub XRaysGoOnWithTheChosenKvAndUaAndOff()
        Dim f As XRayController = StartProgram()
        f.cmbKVp.SelectedIndex = f.cmbKVp.Items.IndexOf("40")
        f.cmbUA.SelectedIndex = f.cmbUA.Items.IndexOf("50")
        f.cmdXRayOnOff.PerformClick()
        Assert.Equal("Turn &X-Ray Off", f.cmdXRayOnOff.Text)
        Assert.Equal(40.0, f.XRayMotor.evsKvMonitor())
        Assert.Equal(50.0, f.XRayMotor.evsMaMonitor())
        f.cmdXRayOnOff.PerformClick()
        Assert.Equal("Turn &X-Ray On", f.cmdXRayOnOff.Text)
        Assert.Equal(0.0, f.XRayMotor.evsKvMonitor())
        Assert.True(f.cmdXRayOnOff.Enabled)
    End Sub

    ' Job: choose a motor: its acceleration and speeds come from its MotorStageAttribs file, the
    ' stage buttons name a rotation or a linear stage.
    <Fact>
    Public Sub ChoosingAMotorLoadsItsAccelerationAndSpeeds()
        Dim f As XRayController = StartProgram()
        f.cmbMotor.SelectedIndex = 1
        Assert.Equal("Rotation", f.cmbMotor.Text)
        Assert.Equal({"5000", "1000", "4000"}, {f.txtAcceleration.Text, f.txtInitialSpeed.Text, f.txtTopSpeed.Text})
        Assert.Equal("Rotation Stage Motion", f.cmdLinearStageMotion.Text)
        Assert.Equal("Degrees", f.Label11.Text)
        f.cmbMotor.SelectedIndex = 2
        Assert.Equal({"6000", "1500", "5000"}, {f.txtAcceleration.Text, f.txtInitialSpeed.Text, f.txtTopSpeed.Text})
        Assert.Equal("Left (CW) Linear Home", f.cmdLeftHome.Text)
        Assert.Equal("mm", f.Label11.Text)
    End Sub

    ' Job: run the motor by steps, CW then CCW, at full or half step.
    <Fact>
    Public Sub StartMotorRunsTheStepsCwAndCcw()
        Dim f As XRayController = StartProgram()
        f.optStep(0).Checked = True
        RunMotor(f, 20000, True)
        Assert.Equal(1S, f.XRayMotor.evsMtrChkLftLmt())
        f.optStep(1).Checked = True
        RunMotor(f, 40000, False)
        Assert.Equal(0S, f.XRayMotor.evsMtrChkLftLmt())
        Assert.Equal(1S, f.XRayMotor.evsMtrChkRgtLmt())
    End Sub

    ' Job: stop a running motor.
    <Fact>
    Public Sub StopMotorHaltsTheRun()
        Dim f As XRayController = StartProgram()
        f.txtStepTravel.Text = "20000"
        f.txtTopSpeed.Text = "4000"
        f.cmdStartMotor.PerformClick()
        Pump(200)
        Assert.Equal(1S, f.XRayMotor.evsMtrDone())
        f.cmdStopMotor.PerformClick()
        Assert.Equal(0S, f.XRayMotor.evsMtrDone())
        Pump(300)
        Assert.Equal(0S, f.XRayMotor.evsMtrChkLftLmt())
    End Sub

    ' Job: shut the motors down.
    <Fact>
    Public Sub ShutdownMotorStopsTheRun()
        Dim f As XRayController = StartProgram()
        f.txtStepTravel.Text = "20000"
        f.cmdStartMotor.PerformClick()
        Pump(100)
        f.cmdShutdownMotor.PerformClick()
        Assert.Equal(0S, f.XRayMotor.evsMtrDone())
    End Sub

    ' Job: left/right limits on and off: a motor stops at an enabled switch and runs past a
    ' disabled one.
    <Fact>
    Public Sub LimitSwitchesStopTheMotorOnlyWhileEnabled()
        Dim f As XRayController = StartProgram()
        RunMotor(f, 30000, True)
        RunMotor(f, 5000, False)
        Assert.Equal(0S, f.XRayMotor.evsMtrChkLftLmt())
        f.chkLimitLeft.CheckState = CheckState.Unchecked
        RunMotor(f, 30000, True)
        RunMotor(f, 5000, False)
        Assert.Equal(1S, f.XRayMotor.evsMtrChkLftLmt())
    End Sub

    ' Job: home a linear stage left and the rotation stage right, each behind the wait message.
    <Fact>
    Public Sub HomeFindsTheLeftAndRightSwitches()
        Dim f As XRayController = StartProgram()
        f.cmdLeftHome.PerformClick()
        Assert.Equal(1S, f.XRayMotor.evsMtrChkLftLmt())
        f.cmbMotor.SelectedIndex = 1
        f.cmdRightHome.PerformClick()
        Assert.Equal(1S, f.XRayMotor.evsMtrChkRgtLmt())
        Assert.False(MessageForm.DefInstance.Visible)
    End Sub

    ' Job: move a linear stage by millimetres and the rotation stage by degrees (400 steps a mm,
    ' 100 a degree, 20000 steps to a switch).
    <Fact>
    Public Sub StageMotionMovesByMillimetresOrDegrees()
        Dim f As XRayController = StartProgram()
        f.txtDistance.Text = "50"
        f.OptLinearDirection(0).Checked = True
        f.cmdLinearStageMotion.PerformClick()
        WaitForMotor(f)
        Assert.Equal(1S, f.XRayMotor.evsMtrChkLftLmt())
        f.cmbMotor.SelectedIndex = 1
        f.txtDistance.Text = "199"
        f.OptLinearDirection(1).Checked = True
        f.txtTopSpeed.Text = "100000"
        f.cmdLinearStageMotion.PerformClick()
        WaitForMotor(f)
        Assert.Equal(0S, f.XRayMotor.evsMtrChkRgtLmt())
        f.txtDistance.Text = "1"
        f.cmdLinearStageMotion.PerformClick()
        WaitForMotor(f)
        Assert.Equal(1S, f.XRayMotor.evsMtrChkRgtLmt())
    End Sub

    ' Job: the stress test runs the motor back and forth until Stop Stress.
    <Fact>
    Public Sub StressTestRunsBackAndForthUntilStopped()
        Dim f As XRayController = StartProgram()
        f.txtStepTravel.Text = "20000"
        f.txtTopSpeed.Text = "100000"
        Dim sawLeft As Boolean, sawBack As Boolean
        Dim sampler As New Timer With {.Interval = 20}
        AddHandler sampler.Tick, Sub()
                                     If f.XRayMotor.evsMtrChkLftLmt() = 1 Then sawLeft = True Else If sawLeft Then sawBack = True
                                 End Sub
        sampler.Start()
        Using ClickLater(f.cmdStopStress, 2500)
            f.cmdStressTest.PerformClick()
        End Using
        sampler.Stop()
        Assert.True(sawLeft)
        Assert.True(sawBack)
        Assert.False(CBool(Field(f, "mbStopStress")))
    End Sub

    ' Job: the back-and-forth test: the step-travel box counts round trips of the given distance.
    ' Its button is disabled in the form's design, so the test calls its handler.
    <Fact>
    Public Sub BackAndForthMakesTheRoundTrips()
        Dim f As XRayController = StartProgram()
        f.cmbMotor.SelectedIndex = 1
        f.txtDistance.Text = "200"
        f.txtStepTravel.Text = "2"
        f.txtTopSpeed.Text = "100000"
        Dim lefts As Integer, onLeft As Boolean
        Dim sampler As New Timer With {.Interval = 10}
        AddHandler sampler.Tick, Sub()
                                     Dim now As Boolean = f.XRayMotor.evsMtrChkLftLmt() = 1
                                     If now AndAlso Not onLeft Then lefts += 1
                                     onLeft = now
                                 End Sub
        sampler.Start()
        Raise(f, "cmdBackAndForth_Click")
        sampler.Stop()
        Assert.Equal(2, lefts)
        Assert.Equal(0S, f.XRayMotor.evsMtrChkLftLmt())
        Assert.True(f.Timer_Renamed.Enabled)
    End Sub

    ' Job: show and hide the motor panel (the form's height in twips).
    <Fact>
    Public Sub ShowMotorControlsTogglesThePanel()
        Dim f As XRayController = StartProgram()
        Assert.Equal(CInt(VB6.TwipsToPixelsY(10970)), f.Height)
        f.cmdShowMotorControls.PerformClick()
        Assert.Equal("Show Motor Controls", f.cmdShowMotorControls.Text)
        Assert.Equal(CInt(VB6.TwipsToPixelsY(3480)), f.Height)
        f.cmdShowMotorControls.PerformClick()
        Assert.Equal("Hide Motor Controls", f.cmdShowMotorControls.Text)
        Assert.Equal(CInt(VB6.TwipsToPixelsY(10970)), f.Height)
    End Sub

    ' Job: numeric check of a motor field: a number is taken, anything else is refused.
    <Fact>
    Public Sub StepTravelMustBeANumber()
        Dim f As XRayController = StartProgram()
        Dim e As New System.ComponentModel.CancelEventArgs
        f.txtStepTravel.Text = "abc"
        Using answers As New MessageBoxAnswerer("OK")
            Raise(f, "txtStepTravel_Validating", e)
            Assert.Equal({"Step Travel must be a number"}, answers.Texts.ToArray())
        End Using
        Assert.True(e.Cancel)
        e = New System.ComponentModel.CancelEventArgs
        f.txtStepTravel.Text = "1500"
        Raise(f, "txtStepTravel_Validating", e)
        Assert.False(e.Cancel)
        Assert.Equal(1500, CInt(Field(f, "lStepTravel")))
    End Sub

    ' Job: start the shutter with the bin mode and exposure; the keep-alive runs and the other
    ' programs (here a second window) are told the bin mode and exposure.
    <Fact>
    Public Sub StartShutterRunsItKeepsItAliveAndBroadcasts()
        Dim other As XRayController = StartProgram()
        Dim f As XRayController = StartProgram()
        f.cmbBinMode.SelectedIndex = 0
        f.txtExposureTime.Text = "450"
        Using answers As New MessageBoxAnswerer("OK")
            f.cmdStartShutter.PerformClick()
            Assert.True(ShutterBusy)
            Pump(500)
            Assert.Equal(0, answers.Count)
        End Using
        Assert.True(f.TimerKeepAlive.Enabled)
        Assert.Equal(30000, f.TimerKeepAlive.Interval)
        Assert.Equal("1 x 1", other.cmbBinMode.Text)
        Assert.Equal("450", other.txtExposureTime.Text)
    End Sub

    ' Job: stop (home) the shutter.
    <Fact>
    Public Sub StopShutterStopsItAndTheKeepAlive()
        Dim f As XRayController = StartProgram()
        f.cmdStartShutter.PerformClick()
        Assert.True(ShutterBusy)
        f.cmdStopShutter.PerformClick()
        Assert.False(ShutterBusy)
        Assert.False(f.TimerKeepAlive.Enabled)
    End Sub

    ' Job: shut the shutter down.
    <Fact>
    Public Sub ShutdownShutterStopsItAndMarksItUninitialized()
        Dim f As XRayController = StartProgram()
        f.cmdStartShutter.PerformClick()
        f.cmdShutdownShutter.PerformClick()
        Assert.False(ShutterBusy)
        Assert.False(f.TimerKeepAlive.Enabled)
        Assert.False(CBool(Field(f, "mbShutterInitialized")))
    End Sub

    ' Job: take the bin mode and exposure from another program's broadcast.
    <Fact>
    Public Sub AnotherProgramsBroadcastSetsBinAndExposure()
        Dim f As XRayController = StartProgram()
        Broadcast(f, 2, 800)
        Assert.Equal("2 x 2", f.cmbBinMode.Text)
        Assert.Equal("800", f.txtExposureTime.Text)
    End Sub

    ' Job: fluoro writes its parameters for the bin mode and starts the fluoro program of the
    ' settings, without waiting for it.
    <Fact>
    Public Sub FluoroWritesItsParametersAndStartsTheProgram()
        Dim started As String = Path.Combine(Path.GetTempPath(), "fluoro" & Guid.NewGuid().ToString("N"))
        SetValue("Acquisition", "FluoroExe", "/usr/bin/touch " & started)
        SetValue("Acquisition", "FluoroParams", Nothing)
        Dim f As XRayController = StartProgram()
        f.cmbBinMode.SelectedIndex = 1
        f.cmdFluoro.PerformClick()
        Assert.Equal("0 2 0 0 -1 -1 1 1", CStr(GetGems("Acquisition", "FluoroParams")))
        Pump(1000)
        Assert.True(File.Exists(started))
        File.Delete(started)
    End Sub

    ' Job: the timer readings: door, manual/automatic, kV and uA monitors, X-rays on, limit
    ' switches and motor status.
    <Fact>
    Public Sub TheTimerShowsTheControllersReadings()
        Dim f As XRayController = StartProgram()
        Pump(1000)
        Assert.True(Highlighted(f.lblSafetyDoor(1)))
        Assert.False(Highlighted(f.lblSafetyDoor(0)))
        Assert.True(Highlighted(f.lblMode(1)))
        Assert.True(Highlighted(f.lblXRayStatus(1)))
        Assert.Equal("Idle", f.lblMotorStatus.Text)
        f.cmbKVp.SelectedIndex = f.cmbKVp.Items.IndexOf("60")
        f.cmbUA.SelectedIndex = f.cmbUA.Items.IndexOf("80")
        f.cmdXRayOnOff.PerformClick()
        f.cmdLeftHome.PerformClick()
        f.txtStepTravel.Text = "20000"
        f.txtTopSpeed.Text = "4000"
        f.OptDirection(1).Checked = True
        f.cmdStartMotor.PerformClick()
        Pump(1000)
        Assert.Equal("60", f.lblKVpStatus.Text)
        Assert.Equal("80", f.lblUAStatus.Text)
        Assert.True(Highlighted(f.lblXRayStatus(0)))
        Assert.False(Highlighted(f.lblXRayStatus(1)))
        Assert.Equal("Running", f.lblMotorStatus.Text)
        Assert.True(Highlighted(f.lblMotorStatus))
        Assert.Equal("Left (CW) is Off", f.lblLimitSwitchLeft.Text)
        f.cmdStopMotor.PerformClick()
        f.cmdLeftHome.PerformClick()
        Pump(1000)
        Assert.Equal("Left (CW) is On", f.lblLimitSwitchLeft.Text)
        Assert.True(Highlighted(f.lblLimitSwitchLeft))
        Assert.Equal("Idle", f.lblMotorStatus.Text)
    End Sub

    ' Job: quit: X-rays off (MS90), motors shut down, the port closed, the program ended. Runs in a
    ' child test run, since the program ends the process.
    <Fact>
    Public Sub QuitTurnsXRaysOffStopsMotorsAndClosesThePort()
        If Not InChild Then
            Dim output As String = RunInChild(GetType(JobTests).FullName & ".QuitTurnsXRaysOffStopsMotorsAndClosesThePort")
            Assert.Contains("at exit: x-rays on False, motor done 0, port -1", output)
            Return
        End If
        Dim f As XRayController = StartProgram()
        f.cmdXRayOnOff.PerformClick()
        f.txtStepTravel.Text = "20000"
        f.txtTopSpeed.Text = "4000"
        f.cmdStartMotor.PerformClick()
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Console.WriteLine("at exit: x-rays on " & CStr(XRaysOn(f)) & ", motor done " & f.XRayMotor.evsMtrDone() & ", port " & f.XRayMotor.evsCheckSerialPort())
        f.cmdQuit.PerformClick()
    End Sub

    ' Job: closing the window shuts down as Quit does.
    <Fact>
    Public Sub ClosingTheWindowShutsDownAsQuitDoes()
        If Not InChild Then
            Dim output As String = RunInChild(GetType(JobTests).FullName & ".ClosingTheWindowShutsDownAsQuitDoes")
            Assert.Contains("at exit: x-rays on False, port -1", output)
            Return
        End If
        Dim f As XRayController = StartProgram()
        f.cmdXRayOnOff.PerformClick()
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Console.WriteLine("at exit: x-rays on " & CStr(XRaysOn(f)) & ", port " & f.XRayMotor.evsCheckSerialPort())
        f.Close()
    End Sub

    ' The tube's own state (its monitors read 0 once the port is closed, on or off).
    Private Shared Function XRaysOn(ByVal f As XRayController) As Boolean
        Dim device As Object = f.XRayMotor.GetOcx()
        Return CBool(device.GetType().GetField("xrayOn", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(device))
    End Function
End Class
