Imports System.IO
Imports Xunit
Imports XRayPowerDisplay

' Drives the tube status display as a user runs it, on the registry copy of the test run.
Public Class MainFormTests
    Implements IDisposable

    ''' <summary>
    ''' Each entry is {key, name, value before the change}; Dispose writes these back newest first,
    ''' so a value set twice by SetValue ends on the value it had before the test.
    ''' </summary>
    Private ReadOnly mSaved As New List(Of Object())

    ' The screen saver's on/off flag as the system (here its stand-in) keeps it.
    Private Declare Function SystemParametersInfo Lib "user32" Alias "SystemParametersInfoA" (ByVal uAction As Integer, ByVal uParam As Integer, ByRef lpvParam As Integer, ByVal fuWinIni As Integer) As Integer

    ''' <summary>
    ''' Get reads the flag through the ByRef argument, and any nonzero value counts as on; Set
    ''' passes the new flag as 1 or 0 in uParam.
    ''' </summary>
    Private Property ScreenSaverActive() As Boolean
        Get
            Dim active As Integer
            SystemParametersInfo(16, 0, active, 0)
            Return active <> 0
        End Get
        Set(ByVal value As Boolean)
            SystemParametersInfo(17, If(value, 1, 0), 0, 0)
        End Set
    End Property

    ''' <summary>
    ''' Only the first change of a key and name needs to go through here; later changes in a test
    ''' call SetGems directly, because the original is already saved.
    ''' </summary>
    Private Sub SetValue(ByVal key As String, ByVal name As String, ByVal value As Object)
        mSaved.Add(New Object() {key, name, SetGems(key, name, value)})
    End Sub

    ''' <summary>
    ''' The tests and Dispose all work on MainForm.DefInstance; DoEvents lets Load and the first
    ''' reading finish before the test asserts anything.
    ''' </summary>
    Private Function ShowDisplay() As MainForm
        Dim f As MainForm = MainForm.DefInstance
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' The Options form is disposed before the display. The registry is then restored in reverse
    ''' order of the saves, so the oldest saved value is written last.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not frmOptions.DefInstance.IsDisposed Then frmOptions.DefInstance.Dispose()
        If Not MainForm.DefInstance.IsDisposed Then MainForm.DefInstance.Dispose()
        For i As Integer = mSaved.Count - 1 To 0 Step -1
            SetGems(CStr(mSaved(i)(0)), CStr(mSaved(i)(1)), mSaved(i)(2))
        Next
    End Sub

    ' Job: every 500 ms, ON in red / OFF in black from the registry's kVp and uA.
    <Fact>
    Public Sub ShowsXRaysOnOrOffFromRegistryEveryHalfSecond()
        ' Both readings start at zero, so the first reading on Show must be OFF.
        SetValue("XRayPowerDisplay", "kVp", 0)
        SetValue("XRayPowerDisplay", "uA", 0)
        Dim f As MainForm = ShowDisplay()
        Assert.Equal("X-Rays Are OFF", f.lblXRayOnOff.Text)
        Assert.Equal(Color.Black.ToArgb(), f.lblXRayOnOff.BackColor.ToArgb())

        ' The reading is changed without a new save, and the 700 ms pump covers at least one 500
        ' ms tick.
        SetGems("XRayPowerDisplay", "kVp", 40)
        SetGems("XRayPowerDisplay", "uA", 100)
        Pump(700)
        Assert.Equal("X-Rays Are ON", f.lblXRayOnOff.Text)
        Assert.Equal(Color.Red.ToArgb(), f.lblXRayOnOff.BackColor.ToArgb())
        Assert.Equal("40 kV", f.lblVoltage.Text)
        Assert.Equal("100 uA", f.lblCurrent.Text)
    End Sub

    ' Job: in backward-compatibility mode the reading comes from <InstallPath>\XRay\CurrentPowerSettings.txt.
    <Fact>
    Public Sub BackwardCompatibilityModeReadsFirstLineOfPowerSettingsFile()
        ' A fresh temporary folder stands as the install path, so runs never share the settings
        ' file.
        Dim install As String = Path.Combine(Path.GetTempPath(), "xpd" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(install)
        SetValue("Acquisition", "BackwardCompatabilityMode", 1)
        SetValue("Acquisition", "InstallPath", install)
        SetValue("XRayPowerDisplay", "kVp", 80)
        Try
            Dim f As MainForm = ShowDisplay()
            ' Showing the display creates the XRay folder under the install path when it is
            ' missing.
            Assert.True(Directory.Exists(Path.Combine(install, "XRay")))
            Assert.Equal("X-Rays Are OFF", f.lblXRayOnOff.Text)

            ' Only the first line counts: "45 120 X-RAY" gives ON with 45 kV and 120 uA, while the
            ' second line, "0 0 X", would read OFF.
            File.WriteAllText(Path.Combine(install, "XRay", "CurrentPowerSettings.txt"), "45 120 X-RAY" & vbCrLf & "0 0 X" & vbCrLf)
            Pump(700)
            Assert.Equal("X-Rays Are ON", f.lblXRayOnOff.Text)
            Assert.Equal("45 kV", f.lblVoltage.Text)
            Assert.Equal("120 uA", f.lblCurrent.Text)
        Finally
            ' The temporary tree is removed even when an assertion fails; Dispose restores the
            ' registry.
            Directory.Delete(install, True)
        End Try
    End Sub

    ' Job: a click on the ON/OFF label moves the window round the desktop's corners.
    <Fact>
    Public Sub ClickOnStatusMovesWindowRoundTheCorners()
        Dim f As MainForm = ShowDisplay()
        Dim r As RECT = GetDesktopDimensions()
        Dim w As Integer = r.Right_Renamed - r.Left_Renamed
        Dim h As Integer = r.Bottom - r.Top
        Assert.True(w > f.Width And h > f.Height)
        ' Worked case: on a 1920 x 1080 desktop with a 300 x 100 form, bottom is 1080 - 100 - 28 =
        ' 952. The clicks then go from (1620,0) to (1620,952), then (0,952), then (0,0), and back
        ' to (1620,0).
        Dim bottom As Integer = h - f.Height - 28

        Assert.Equal(New Point(w - f.Width, 0), f.Location)
        Raise(f, "lblXRayOnOff_Click")
        Assert.Equal(New Point(w - f.Width, bottom), f.Location)
        Raise(f, "lblXRayOnOff_Click")
        Assert.Equal(New Point(0, bottom), f.Location)
        Raise(f, "lblXRayOnOff_Click")
        Assert.Equal(New Point(0, 0), f.Location)
        Raise(f, "lblXRayOnOff_Click")
        Assert.Equal(New Point(w - f.Width, 0), f.Location)
    End Sub

    ' Job: a double-click on the title opens Options: Grow, Shrink, OK.
    <Fact>
    Public Sub TitleDoubleClickOpensOptionsThatResizeTheDisplay()
        Dim f As MainForm = ShowDisplay()
        Dim width As Integer = f.Width
        Dim size As Single = f.lblXRayOnOff.Font.Size
        ' The title's handler opens the shared Options instance with a size factor of 1.
        Raise(f, "lblTitle_DoubleClick")
        Dim o As frmOptions = frmOptions.DefInstance
        Assert.True(o.Visible)
        Assert.Equal("1", o.lblSizeFactor.Text)

        ' Grow multiplies the factor by 1.1 and scales the width and fonts to match, within one
        ' pixel for rounding. The window stays against the right edge of the desktop.
        o.cmdGrow.PerformClick()
        Assert.Equal(1.1, CDbl(o.lblSizeFactor.Text), 5)
        Assert.InRange(f.Width, CInt(width * 1.1) - 1, CInt(width * 1.1) + 1)
        Assert.Equal(GetDesktopDimensions().Right_Renamed - f.Width, f.Left)
        Assert.Equal(size * 1.1, f.lblXRayOnOff.Font.Size, 1)

        ' Shrink multiplies by 0.9, so 1.1 x 0.9 gives 0.99; the width may be two pixels off,
        ' since it was rounded twice.
        o.cmdShrink.PerformClick()
        Assert.Equal(0.99, CDbl(o.lblSizeFactor.Text), 5)
        Assert.InRange(f.Width, CInt(width * 0.99) - 2, CInt(width * 0.99) + 2)

        o.cmdOK.PerformClick()
        ' OK may either close Options or hide it, and both count.
        Assert.True(o.IsDisposed Or Not o.Visible)
    End Sub

    ' Job: a double-click on the form asks whether to quit; only Yes closes it.
    <Fact>
    Public Sub DoubleClickOnFormAsksWhetherToQuit()
        Dim f As MainForm = ShowDisplay()
        ' The answers are used in order: the first quit question gets No and the form stays, and
        ' the second gets Yes. The modal box is answered while Raise is still running.
        Using answers As New MessageBoxAnswerer("No", "Yes")
            Raise(f, "MainForm_DoubleClick")
            Assert.Equal(1, answers.Count)
            Assert.False(f.IsDisposed)
            Assert.True(f.Visible)

            Raise(f, "MainForm_DoubleClick")
            Assert.Equal(2, answers.Count)
            Assert.Equal("Do you wish to quit?", answers.Texts(1))
        End Using
        ' The form is checked only after the Using block ends, because it is disposed once the Yes
        ' answer has been handled.
        Assert.True(f.IsDisposed)
    End Sub

    ' Job: the screen saver is held off while the display runs.
    <Fact>
    Public Sub ScreenSaverIsHeldOffWhileRunning()
        ' The flag is forced on first, so that turning it off while the display runs, and back on
        ' at Close, can both be seen.
        ScreenSaverActive = True
        Dim f As MainForm = ShowDisplay()
        Assert.False(ScreenSaverActive)
        f.Close()
        Assert.True(ScreenSaverActive)
    End Sub

    ' Rule: a screen saver that was already off stays off after exit.
    <Fact>
    Public Sub ScreenSaverAlreadyOffStaysOff()
        ScreenSaverActive = False
        Try
            Dim f As MainForm = ShowDisplay()
            f.Close()
            Assert.False(ScreenSaverActive)
        Finally
            ' The flag is turned back on even when an assertion fails.
            ScreenSaverActive = True
        End Try
    End Sub

    ' Rule: ON only above 3 kV or 3 uA; the label rounds but the test uses the raw reading.
    <Fact>
    Public Sub OnMeansAboveThreeOfEitherReading()
        ' Exactly 3 on both readings is not above 3, so the display reads OFF.
        SetValue("XRayPowerDisplay", "kVp", "3")
        SetValue("XRayPowerDisplay", "uA", "3")
        Dim f As MainForm = ShowDisplay()
        Assert.Equal("X-Rays Are OFF", f.lblXRayOnOff.Text)

        ' 3.4 shows as "3 kV" but is above 3, so the display reads ON. Calling the tick directly
        ' checks it at once, with no pump.
        SetGems("XRayPowerDisplay", "kVp", "3.4")
        Raise(f, "Timer_Renamed_Tick")
        Assert.Equal("3 kV", f.lblVoltage.Text)
        Assert.Equal("X-Rays Are ON", f.lblXRayOnOff.Text)

        ' A current of 3.5 uA alone, with 0 kV, is enough for ON.
        SetGems("XRayPowerDisplay", "kVp", "0")
        SetGems("XRayPowerDisplay", "uA", "3.5")
        Raise(f, "Timer_Renamed_Tick")
        Assert.Equal("X-Rays Are ON", f.lblXRayOnOff.Text)
    End Sub

    ' Branches of the file mode: a first line without the X field, a short line and a missing
    ' file all read as zero (OFF) without an error.
    <Fact>
    Public Sub FileModeReadsZeroFromLinesWithoutXAndFromMissingFile()
        Dim install As String = Path.Combine(Path.GetTempPath(), "xpd" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(install, "XRay"))
        Dim settings As String = Path.Combine(install, "XRay", "CurrentPowerSettings.txt")
        SetValue("Acquisition", "BackwardCompatabilityMode", 1)
        SetValue("Acquisition", "InstallPath", install)
        Try
            ' The first line ends in Y rather than X, so it reads as zero (OFF, 0 kV), even though
            ' the second line would be ON.
            File.WriteAllText(settings, "45 120 Y" & vbCrLf & "45 120 X" & vbCrLf)
            Dim f As MainForm = ShowDisplay()
            Assert.Equal("X-Rays Are OFF", f.lblXRayOnOff.Text)
            Assert.Equal("0 kV", f.lblVoltage.Text)

            ' A single line with the X field and no line break still reads ON.
            File.WriteAllText(settings, "45 120 X")
            Raise(f, "Timer_Renamed_Tick")
            Assert.Equal("X-Rays Are ON", f.lblXRayOnOff.Text)

            ' A line with only two fields reads OFF.
            File.WriteAllText(settings, "45 120")
            Raise(f, "Timer_Renamed_Tick")
            Assert.Equal("X-Rays Are OFF", f.lblXRayOnOff.Text)

            ' A missing file reads as zero, and the tick raises no error.
            File.Delete(settings)
            Raise(f, "Timer_Renamed_Tick")
            Assert.Equal("X-Rays Are OFF", f.lblXRayOnOff.Text)
        Finally
            Directory.Delete(install, True)
        End Try
    End Sub

    ' Rule: the size factor stays within 0.5 to 4; a step past either end changes nothing.
    <Fact>
    Public Sub OptionsKeepTheSizeFactorBetweenHalfAndFour()
        Dim f As MainForm = ShowDisplay()
        Raise(f, "lblTitle_DoubleClick")
        Dim o As frmOptions = frmOptions.DefInstance
        ' 1.1^14 is about 3.80, which is still within 4; a fifteenth step would give about 4.18,
        ' so the factor and the width must not change.
        For i As Integer = 1 To 14
            o.cmdGrow.PerformClick()
        Next
        Dim factor As String = o.lblSizeFactor.Text
        Dim width As Integer = f.Width
        Assert.Equal(1.1 ^ 14, CDbl(factor), 4)
        o.cmdGrow.PerformClick()
        Assert.Equal(factor, o.lblSizeFactor.Text)
        Assert.Equal(width, f.Width)

        ' The Options instance taken after Close starts again at a factor of 1. Six shrinks give
        ' 0.9^6, about 0.531; a seventh would give about 0.478, below 0.5, so it is refused.
        o.Close()
        o = frmOptions.DefInstance
        o.Show()
        For i As Integer = 1 To 6
            o.cmdShrink.PerformClick()
        Next
        Assert.Equal(0.9 ^ 6, CDbl(o.lblSizeFactor.Text), 4)
        o.cmdShrink.PerformClick()
        Assert.Equal(0.9 ^ 6, CDbl(o.lblSizeFactor.Text), 4)
    End Sub
End Class
