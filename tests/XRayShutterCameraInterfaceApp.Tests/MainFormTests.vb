Imports Xunit
Imports XRay_Shutter_CameraInterface_App

' Drives the shutter/camera interface as a user runs it, against the shutter server stand-in.
Public Class MainFormTests
    Implements IDisposable

    Private Shared ReadOnly Settings() As String = {"NumExposures", "XRayOnTime", "BinMode", "XRayDecayTime", "Divider", "Mode", "CameraMode"}
    Private ReadOnly mServer As New ShutterServerProxy
    Private ReadOnly mForms As New List(Of Form)
    Private ReadOnly mSaved As New List(Of Object())

    Public Sub New()
        For Each name As String In Settings
            mSaved.Add(New Object() {"XRayShutterApp_" & name, GetGems("ShutterServer", "XRayShutterApp_" & name)})
        Next
        mSaved.Add(New Object() {"ClientUrl", GetGems("ShutterServer", "ClientUrl")})
    End Sub

    Private Function StartProgram() As MainForm
        Dim f As New MainForm
        mForms.Add(f)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Function Highlighted(ByVal l As Label) As Boolean
        Return l.Font.Bold And l.Font.Size = 12 And l.ForeColor.ToArgb() = Color.FromArgb(200, 0, 0).ToArgb()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In mForms
            f.Dispose()
        Next
        mServer.StopShutter()
        For Each s As Object() In mSaved
            SetGems("ShutterServer", CStr(s(0)), s(1))
        Next
    End Sub

    ' Job: start with the trigger mode, motor rate, bin mode, on time (0.1 ms units) and number
    ' of exposures of the form.
    <Fact>
    Public Sub StartRunsTheExposuresOfTheForm()
        Dim f As MainForm = StartProgram()
        f.txtNumExposures.Text = "2"
        f.txtXRayOnTime.Text = "2500"
        f.txtBinMode.Text = "2"
        f.cmdStart.PerformClick()
        Assert.Equal(2, mServer.getStatus())
        Pump(300)
        Assert.Equal(3, mServer.getStatus())
        Pump(400)
        Assert.Equal(1, mServer.getStatus())
    End Sub

    ' Rule: the number of exposures is sent as the full integer the shutter server takes.
    <Fact>
    Public Sub StartTakesMoreThan32767Exposures()
        Dim f As MainForm = StartProgram()
        f.txtNumExposures.Text = "40000"
        f.cmdStart.PerformClick()
        Assert.Equal(2, mServer.getStatus() And 2)
    End Sub

    ' Job: stop the shutter.
    <Fact>
    Public Sub StopHaltsTheShutter()
        Dim f As MainForm = StartProgram()
        f.cmdStart.PerformClick()
        Assert.Equal(2, mServer.getStatus() And 2)
        f.cmdStop.PerformClick()
        Assert.Equal(0, mServer.getStatus() And 2)
    End Sub

    ' Job: check status shows valid frame and busy from getStatus.
    <Fact>
    Public Sub CheckStatusShowsValidFrameAndBusy()
        Dim f As MainForm = StartProgram()
        f.cmdCheckStatus.PerformClick()
        Assert.False(Highlighted(f.lblValidFrame))
        Assert.False(Highlighted(f.lblBusy))

        f.cmdStart.PerformClick()
        Pump(300)
        f.cmdCheckStatus.PerformClick()
        Assert.True(Highlighted(f.lblValidFrame))
        Assert.True(Highlighted(f.lblBusy))

        f.cmdStop.PerformClick()
        f.cmdCheckStatus.PerformClick()
        Assert.False(Highlighted(f.lblBusy))
        Assert.Equal(9, f.lblBusy.Font.Size)
    End Sub

    ' Job: reset clears the valid-frame mark and leaves busy as it is.
    <Fact>
    Public Sub ResetClearsOnlyTheValidFrameMark()
        Dim f As MainForm = StartProgram()
        f.cmdStart.PerformClick()
        Pump(300)
        f.cmdCheckStatus.PerformClick()
        f.cmdReset.PerformClick()
        Assert.False(Highlighted(f.lblValidFrame))
        Assert.True(Highlighted(f.lblBusy))
    End Sub

    ' Job: the keep-alive timer runs every 30 s from Load.
    <Fact>
    Public Sub KeepAliveTimerRunsEveryThirtySeconds()
        Dim f As MainForm = StartProgram()
        Assert.True(f.Timer1.Enabled)
        Assert.Equal(30000, f.Timer1.Interval)
        Raise(f, "Timer1_Tick")
        Assert.Equal(1, mServer.KeepAlive())
    End Sub

    ' Job: quit; on close the seven settings are saved and the shutter is stopped.
    <Fact>
    Public Sub QuitSavesTheSettingsAndStopsTheShutter()
        Dim f As MainForm = StartProgram()
        f.cmdStart.PerformClick()
        f.txtNumExposures.Text = "40"
        f.txtXRayOnTime.Text = "3000"
        f.txtBinMode.Text = "4"
        f.txtXRayDecayTime.Text = "700"
        f.txtDivider.Text = "3"
        f.optExternal.Checked = True
        f.optCameraOnly.Checked = True
        f.cmdQuit.PerformClick()
        Assert.True(f.IsDisposed)
        Assert.Equal(0, mServer.getStatus() And 2)
        Dim expected() As String = {"40", "3000", "4", "700", "3", "2", "1"}
        For i As Integer = 0 To 6
            Assert.Equal(expected(i), GetGems("ShutterServer", "XRayShutterApp_" & Settings(i)))
        Next

        f = StartProgram()
        Assert.Equal("40", f.txtNumExposures.Text)
        Assert.Equal("3", f.txtDivider.Text)
        Assert.True(f.optExternal.Checked)
        Assert.True(f.optCameraOnly.Checked)
    End Sub

    ' Rule: the on time is entered in 0.1 ms, so 1900 asks for 190 ms, below the server's
    ' 2 x 2 minimum, and nothing starts; 2000 (200 ms) starts.
    <Fact>
    Public Sub OnTimeIsSentInMilliseconds()
        Dim f As MainForm = StartProgram()
        Dim minimum As Integer = mServer.getMinExposureTime(2)
        f.txtBinMode.Text = "2"
        f.txtXRayOnTime.Text = CStr(minimum * 10 - 100)
        f.cmdStart.PerformClick()
        Assert.Equal(0, mServer.getStatus() And 2)
        f.txtXRayOnTime.Text = CStr(minimum * 10)
        f.cmdStart.PerformClick()
        Assert.Equal(2, mServer.getStatus() And 2)
    End Sub

    ' Rule: bin mode must be 1, 2 or 4 and every field a number, for Start and for Stop alike.
    <Fact>
    Public Sub StartAndStopRefuseValuesThatAreNoNumbers()
        Dim f As MainForm = StartProgram()
        Using answers As New MessageBoxAnswerer("OK", "OK", "OK")
            f.txtBinMode.Text = "3"
            f.cmdStart.PerformClick()
            f.txtBinMode.Text = "2"
            f.txtDivider.Text = "x"
            f.cmdStart.PerformClick()
            f.cmdStop.PerformClick()
            Assert.Equal(3, answers.Count)
            Assert.All(answers.Texts, Sub(t) Assert.Equal("One of the values entered is not a number.", t))
        End Using
        Assert.Equal(0, mServer.getStatus() And 2)
    End Sub

    ' Rule: the mode codes read at Load pick the options; an unknown code keeps the defaults.
    <Fact>
    Public Sub ModeCodesChooseTheOptions()
        SetGems("ShutterServer", "XRayShutterApp_Mode", "3")
        SetGems("ShutterServer", "XRayShutterApp_CameraMode", "1")
        Dim f As MainForm = StartProgram()
        Assert.True(f.optGatingInternal.Checked)
        Assert.True(f.optCameraOnly.Checked)
        f.Dispose()

        SetGems("ShutterServer", "XRayShutterApp_Mode", "7")
        SetGems("ShutterServer", "XRayShutterApp_CameraMode", "9")
        f = StartProgram()
        Assert.True(f.optInternal.Checked)
        Assert.True(f.optCameraAndTube.Checked)
    End Sub

    ' Error path: without a server Load says so, and still reads the settings.
    <Fact>
    Public Sub WithoutServerLoadSaysSoAndReadsTheSettings()
        SetGems("ShutterServer", "ClientUrl", "http://localhost:9")
        SetGems("ShutterServer", "XRayShutterApp_NumExposures", "77")
        Using answers As New MessageBoxAnswerer("OK", "OK")
            Dim f As MainForm = StartProgram()
            Assert.Equal("Could not connect to the shutter.", answers.Texts(0))
            Assert.Equal("77", f.txtNumExposures.Text)
            Assert.True(f.Timer1.Enabled)
        End Using
    End Sub
End Class
