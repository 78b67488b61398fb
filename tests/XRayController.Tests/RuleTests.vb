Imports System.IO
Imports Xunit
Imports X_Ray_Controller
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

' The rules, branches and error paths the jobs rest on.
Public Class RuleTests
    Inherits Driver

    ' An RS80 has a bed and a magnification motor and no X-ray switch; the timer reads no door,
    ' mode or tube there.
    <Fact>
    Public Sub AnRS80HasTwoMotorsAndNoXRaySwitch()
        SetValue("ScannerParams", "ScannerType", "RS80")
        Dim f As XRayController = StartProgram()
        Assert.Equal({"Bed", "Magnification"}, f.cmbMotor.Items.Cast(Of String)().ToArray())
        Assert.False(f.cmdXRayOnOff.Enabled)
        Pump(1000)
        Assert.False(Highlighted(f.lblSafetyDoor(1)))
        Assert.False(Highlighted(f.lblXRayStatus(1)))
    End Sub

    ' A scanner type that is missing or unknown is warned of; the form starts without motors.
    <Fact>
    Public Sub AnUnknownScannerTypeStartsWithoutMotors()
        SetValue("ScannerParams", "ScannerType", Nothing)
        Using answers As New MessageBoxAnswerer("OK")
            Dim f As XRayController = StartProgram()
            Assert.Equal({"Warning.  Scanner type is not known."}, answers.Texts.ToArray())
            Assert.True(f.Visible)
            Assert.Equal(0, f.cmbMotor.Items.Count)
        End Using
    End Sub

    ' With the door open the X-rays stay off, without a message, and the timer shows the door open.
    <Fact>
    Public Sub AnOpenDoorKeepsTheXRaysOff()
        Dim f As XRayController = StartProgram()
        f.XRayMotor.GetOcx().DoorOpen = True
        Using answers As New MessageBoxAnswerer("OK")
            f.cmdXRayOnOff.PerformClick()
            Pump(1000)
            Assert.Equal(0, answers.Count)
        End Using
        Assert.Equal("Turn &X-Ray On", f.cmdXRayOnOff.Text)
        Assert.Equal(0.0, f.XRayMotor.evsKvMonitor())
        Assert.True(Highlighted(f.lblSafetyDoor(0)))
        Assert.False(Highlighted(f.lblSafetyDoor(1)))
    End Sub

    ' A shutter server that can't be reached: the user is told, the shutter part is cut off and
    ' its controls disabled.
    <Fact>
    Public Sub AnUnreachableShutterServerDisablesTheShutterControls()
        SetValue("ShutterServer", "ClientUrl", "http://localhost:1")
        Dim f As XRayController
        Using answers As New MessageBoxAnswerer("OK")
            f = StartProgram()
            Assert.Equal({"The shutter could not be initialized."}, answers.Texts.ToArray())
        End Using
        Assert.Equal(CInt(VB6.TwipsToPixelsY(9165)), f.Height)
        For Each c As Control In New Control() {f.cmbCamera, f.cmbBinMode, f.txtExposureTime, f.cmdStartShutter, f.cmdStopShutter, f.cmdShutdownShutter, f.cmdFluoro}
            Assert.False(c.Enabled, c.Name)
        Next
        Assert.False(CBool(Field(f, "mbShutterInitialized")))
    End Sub

    ' A motor whose attributes file is missing: the user is told which file, the fields keep their
    ' values.
    <Fact>
    Public Sub AMissingMotorFileIsReported()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "xrc" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        SetValue("Acquisition", "InstallPath", dir)
        Using answers As New MessageBoxAnswerer("OK")
            Dim f As XRayController = StartProgram()
            Assert.Equal(1, answers.Count)
            Assert.Contains("Could not find the file: ", answers.Texts(0))
            Assert.EndsWith("\Motors\MotorStageAttribs00", answers.Texts(0))
            Assert.Equal("10000", f.txtAcceleration.Text)
        End Using
        Directory.Delete(dir, True)
    End Sub

    ' An exposure shorter than the server's minimum for the bin mode (400 ms at 1 x 1) is reported,
    ' the shutter stays off, and keep-alive and broadcast still follow.
    <Fact>
    Public Sub AnExposureBelowTheMinimumIsReported()
        Dim f As XRayController = StartProgram()
        f.cmbBinMode.SelectedIndex = 0
        f.txtExposureTime.Text = "300"
        Using answers As New MessageBoxAnswerer("OK")
            f.cmdStartShutter.PerformClick()
            Pump(200)
            Assert.Equal({"The exposure time must be greater than 300ms"}, answers.Texts.ToArray())
        End Using
        Assert.False(ShutterBusy)
        Assert.True(f.TimerKeepAlive.Enabled)
    End Sub

    ' Start Shutter refuses an exposure that is no number and a missing bin mode; Fluoro refuses a
    ' missing bin mode and writes nothing.
    <Fact>
    Public Sub ShutterAndFluoroRefuseInvalidInput()
        SetValue("Acquisition", "FluoroParams", "before")
        Dim f As XRayController = StartProgram()
        f.txtExposureTime.Text = "abc"
        Using answers As New MessageBoxAnswerer("OK", "OK", "OK")
            f.cmdStartShutter.PerformClick()
            f.txtExposureTime.Text = "500"
            f.cmbBinMode.SelectedIndex = -1
            f.cmdStartShutter.PerformClick()
            f.cmdFluoro.PerformClick()
            Assert.Equal({"Invalid exposure time", "Invalid Bin Mode", "Invalid Bin Mode"}, answers.Texts.ToArray())
        End Using
        Assert.False(ShutterBusy)
        Assert.False(f.TimerKeepAlive.Enabled)
        Assert.Equal("before", CStr(GetGems("Acquisition", "FluoroParams")))
    End Sub

    ' A broadcast bin factor other than 1, 2 or 4 leaves the bin mode; the exposure is taken.
    <Fact>
    Public Sub AnUnknownBroadcastBinFactorKeepsTheBinMode()
        Dim f As XRayController = StartProgram()
        Broadcast(f, 3, 650)
        Assert.Equal("4 x 4", f.cmbBinMode.Text)
        Assert.Equal("650", f.txtExposureTime.Text)
    End Sub

    ' The other motor fields are checked as numbers too, each with its own message.
    <Fact>
    Public Sub SpeedsAndAccelerationMustBeNumbers()
        Dim f As XRayController = StartProgram()
        Using answers As New MessageBoxAnswerer("OK", "OK", "OK")
            For Each box As TextBox In {f.txtTopSpeed, f.txtInitialSpeed, f.txtAcceleration}
                Dim e As New System.ComponentModel.CancelEventArgs
                box.Text = "x"
                Raise(f, box.Name & "_Validating", e)
                Assert.True(e.Cancel, box.Name)
            Next
            Assert.Equal({"Final Speed must be a number", "Initial Speed must be a number", "Acceleration must be a number"}, answers.Texts.ToArray())
        End Using
    End Sub

    ' A speed that is no number ends the back-and-forth test with a message; the status timer runs
    ' again.
    <Fact>
    Public Sub ABadSpeedEndsTheBackAndForthTestWithTheTimerOn()
        Dim f As XRayController = StartProgram()
        f.txtTopSpeed.Text = "x"
        Using answers As New MessageBoxAnswerer("OK")
            Raise(f, "cmdBackAndForth_Click")
            Assert.Equal(1, answers.Count)
        End Using
        Assert.True(f.Timer_Renamed.Enabled)
    End Sub

    ' The limit switches are read only while the motor panel is shown.
    <Fact>
    Public Sub LimitSwitchesAreReadOnlyWithThePanelShown()
        Dim f As XRayController = StartProgram()
        f.cmdShowMotorControls.PerformClick()
        f.cmdLeftHome.PerformClick()
        Pump(1000)
        Assert.Equal("Left (CW) is Off", f.lblLimitSwitchLeft.Text)
    End Sub

    ' Stop Motor ends the back-and-forth test before its round trips are done.
    <Fact>
    Public Sub StopMotorEndsTheBackAndForthTest()
        Dim f As XRayController = StartProgram()
        f.txtDistance.Text = "20"
        f.txtStepTravel.Text = "100"
        Dim started As Date = Date.Now
        Using ClickLater(f.cmdStopMotor, 500)
            Raise(f, "cmdBackAndForth_Click")
        End Using
        Assert.True(Date.Now - started < TimeSpan.FromSeconds(5))
        Assert.True(CBool(Field(f, "mbMotorStopped")))
        Assert.True(f.Timer_Renamed.Enabled)
    End Sub
End Class
