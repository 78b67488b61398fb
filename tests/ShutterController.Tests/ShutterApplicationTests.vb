Imports System.Reflection
Imports Xunit
Imports ShutterController

' Drives the shutter controller as a user runs it, against the shutter server stand-in.
Public Class ShutterApplicationTests
    Implements IDisposable

    Private ReadOnly mServer As New ShutterServerProxy
    Private ReadOnly mForms As New List(Of Form)
    Private ReadOnly mSaved As New List(Of Object())

    Private Sub SetValue(ByVal key As String, ByVal name As String, ByVal value As Object)
        mSaved.Add(New Object() {key, name, SetGems(key, name, value)})
    End Sub

    ' Starts the program's form as Main does: Load initializes the shutter.
    Private Function StartProgram() As ShutterApplication
        Dim f As New ShutterApplication
        mForms.Add(f)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Sub Broadcast(ByVal f As ShutterApplication, ByVal bin As Integer, ByVal exposure As Integer)
        Dim m As Message = Message.Create(f.Handle, CInt(f.gWM_SHUTTER_CHANGED), New IntPtr(bin), New IntPtr(exposure))
        GetType(ShutterApplication).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, New Object() {m})
    End Sub

    Private ReadOnly Property Busy() As Boolean
        Get
            Return (mServer.getStatus() And 2) = 2
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In mForms
            f.Dispose()
        Next
        mServer.StopShutter()
        For i As Integer = mSaved.Count - 1 To 0 Step -1
            SetGems(CStr(mSaved(i)(0)), CStr(mSaved(i)(1)), mSaved(i)(2))
        Next
    End Sub

    ' Job: start the shutter with the chosen bin mode and exposure time.
    <Fact>
    Public Sub StartRunsTheShutterWithChosenBinAndExposure()
        Dim f As ShutterApplication = StartProgram()
        Assert.True(f.cmdStartShutter.Enabled)
        f.cmbBinMode.SelectedIndex = 0
        f.txtExposureTime.Text = "450"
        Using answers As New MessageBoxAnswerer("OK")
            f.cmdStartShutter.PerformClick()
            Assert.Equal(0, answers.Count)
        End Using
        Assert.True(Busy)
    End Sub

    ' Job: stop (home) the shutter.
    <Fact>
    Public Sub StopHaltsTheRunningShutter()
        Dim f As ShutterApplication = StartProgram()
        f.cmdStartShutter.PerformClick()
        Assert.True(Busy)
        f.cmdStopShutter.PerformClick()
        Assert.False(Busy)
    End Sub

    ' Job: shut the shutter down.
    <Fact>
    Public Sub ShutdownStopsTheShutter()
        Dim f As ShutterApplication = StartProgram()
        f.cmdStartShutter.PerformClick()
        Assert.True(Busy)
        f.cmdShutdownShutter.PerformClick()
        Assert.False(Busy)
        Assert.False(CBool(GetType(ShutterApplication).GetField("mbShutterInitialized", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
    End Sub

    ' Job: the timer keeps the server alive, once every 30 ticks of a second.
    <Fact>
    Public Sub TimerKeepsTheServerAliveEveryThirtyTicks()
        Dim f As ShutterApplication = StartProgram()
        Assert.True(f.Timer1.Enabled)
        Assert.Equal(1000, f.Timer1.Interval)
        f.gCounter = 0
        Pump(1300)
        Assert.Equal(1, f.gCounter)
        f.gCounter = 29
        Raise(f, "Timer1_Tick")
        Assert.Equal(0, f.gCounter)
    End Sub

    ' Job: bin mode and exposure time come from another program's broadcast.
    <Fact>
    Public Sub BroadcastFromAnotherProgramSetsBinAndExposure()
        Dim f As ShutterApplication = StartProgram()
        Broadcast(f, 4, 750)
        Assert.Equal("4 x 4", f.cmbBinMode.Text)
        Assert.Equal("750", f.txtExposureTime.Text)
        Broadcast(f, 1, 900)
        Assert.Equal("1 x 1", f.cmbBinMode.Text)
        Assert.Equal("900", f.txtExposureTime.Text)
    End Sub

    ' Rule: a bin factor other than 1, 2 or 4 leaves the bin mode; the exposure still changes.
    <Fact>
    Public Sub BroadcastWithUnknownBinKeepsTheBinMode()
        Dim f As ShutterApplication = StartProgram()
        Broadcast(f, 3, 650)
        Assert.Equal("2 x 2", f.cmbBinMode.Text)
        Assert.Equal("650", f.txtExposureTime.Text)
    End Sub

    ' Rule: an exposure below the server's minimum for the bin mode is refused with a warning;
    ' a text that is no number is refused before the server is asked.
    <Fact>
    Public Sub StartRefusesTooShortOrInvalidExposure()
        Dim f As ShutterApplication = StartProgram()
        Dim minimum As Integer = mServer.getMinExposureTime(2)
        f.txtExposureTime.Text = CStr(minimum - 1)
        Using answers As New MessageBoxAnswerer("OK", "OK")
            f.cmdStartShutter.PerformClick()
            Assert.Equal(New String() {"Warning"}, answers.Captions.ToArray())
            Assert.Equal("The minimum exposure time is " & minimum & "ms", answers.Texts(0))
            Assert.False(Busy)

            f.txtExposureTime.Text = "fast"
            f.cmdStartShutter.PerformClick()
            Assert.Equal("Invalid exposure time", answers.Texts(1))
            Assert.False(Busy)
        End Using

        ' The first start's broadcast reaches this form too and sets the exposure it sent; it is
        ' taken in before the exposure is typed again.
        Pump(500)
        f.txtExposureTime.Text = CStr(minimum)
        f.cmdStartShutter.PerformClick()
        Assert.True(Busy)
    End Sub

    ' Error path: without a server the shutter can't be initialized and only Quit stays usable;
    ' a call that can't reach the server says so.
    <Fact>
    Public Sub WithoutServerControlsAreDisabledAndCallsReportIt()
        SetValue("ShutterServer", "ClientUrl", "http://localhost:9")
        Using answers As New MessageBoxAnswerer("OK", "OK", "OK")
            Dim f As ShutterApplication = StartProgram()
            Assert.Equal("The shutter could not be initialized.", answers.Texts(0))
            Assert.False(f.cmdStartShutter.Enabled)
            Assert.False(f.cmdStopShutter.Enabled)
            Assert.False(f.cmdShutdownShutter.Enabled)
            Assert.False(f.cmbBinMode.Enabled Or f.cmbCamera.Enabled Or f.txtExposureTime.Enabled)
            Assert.True(f.cmdQuit.Enabled)

            Raise(f, "cmdStopShutter_Click")
            Assert.Equal("Unable to communicate with shutter", answers.Texts(1))
        End Using
    End Sub

    ' Rule: the camera list and the title follow the scanner and camera types of ScannerParams.
    <Fact>
    Public Sub ScannerParamsChooseCameraAndTitle()
        SetValue("ScannerParams", "ScannerType", "RS_9")
        SetValue("ScannerParams", "CameraType", "CAMERA_4M")
        Dim f As ShutterApplication = StartProgram()
        Assert.Equal("Thomson 8M", f.cmbCamera.Text)
        Assert.EndsWith(" - 4M", f.Text)

        SetGems("ScannerParams", "ScannerType", "MS_8")
        SetGems("ScannerParams", "CameraType", "CAMERA_8M")
        f = StartProgram()
        Assert.Equal("Thomson 4M", f.cmbCamera.Text)
        Assert.EndsWith(" - 8M", f.Text)
    End Sub
End Class
