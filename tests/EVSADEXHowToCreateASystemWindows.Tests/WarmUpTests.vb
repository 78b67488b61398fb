Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit
Imports EVSADEX.HowTo.CreateASystemWindowsTrayProgram

' Drives the X-ray warm-up tray program as a user runs it, on the X-ray controller stand-ins
' (MS90 and RS80), the shutter server stand-in and the frame grabber stand-in, with the warm-up
' waits set short. What the program shows and waits on (its notice popups, the door warning, the
' About box) is answered by a timer, as a user would click it.
Public Class WarmUpTests
    Implements IDisposable

    Private ReadOnly mSaved As New List(Of Object())
    Private ReadOnly mForms As New List(Of frmMain)
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "warmup-" & Guid.NewGuid().ToString("N"))
    Private WithEvents mAnswerer As New Timer
    Private ReadOnly mPopups As New List(Of String)
    Private mScanControl, mXRaysOff As Boolean
    Private ReadOnly mDoorAnswers As New Queue(Of KeyValuePair(Of String, Action))
    Private mDoorWarnings As Integer
    Private mDoorText As String
    Private mAbout As String

    Public Sub New()
        Directory.CreateDirectory(mDir)
        SetValue("Acquisition", "LogDirectory", mDir)
        SetValue("Acquisition", "WarmUpWaitTime_PreWarm", "0")
        SetValue("Acquisition", "WarmUpWaitTime_Warming", "0")
        SetValue("Acquisition", "WarmUpWaitTime", "0")
        SetValue("Acquisition", "LastXRayTurnOffTime", Nothing)
        SetValue("Acquisition", "LastXRayTurnOffTime2", Nothing)
        SetValue("ScannerParams", "ScannerType", "MS90")
        frmMain.DefInstance = Nothing
        mAnswerer.Interval = 50
        mAnswerer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mAnswerer.Stop()
        For Each f As frmMain In mForms
            f.Timer.Enabled = False
            GetType(frmMain).GetMethod("FreeDevices", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)
            f.Dispose()
        Next
        frmMain.DefInstance = Nothing
        For i As Integer = mSaved.Count - 1 To 0 Step -1
            Write(CStr(mSaved(i)(0)), CStr(mSaved(i)(1)), mSaved(i)(2))
        Next
        Call New ShutterServerProxy().StopShutter()
        Try
            If Environment.GetEnvironmentVariable("KEEPLOG") Is Nothing Then Directory.Delete(mDir, True)
        Catch
        End Try
    End Sub

    ' Sets HKLM\SOFTWARE\GEMS\<key> <name> (Nothing deletes it) until the test ends.
    Private Sub SetValue(ByVal key As String, ByVal name As String, ByVal value As Object)
        mSaved.Add(New Object() {key, name, GetGems(key, name)})
        Write(key, name, value)
    End Sub

    ' Mono keeps each key in memory under the path it was opened by, and the program opens its keys
    ' both as "SOFTWARE\GEMS\X" and as "SOFTWARE\\GEMS\\X" (keeping some open), so a value is set
    ' under both; each is written to the registry files at once, so that a program started in a
    ' process of its own reads it too.
    Private Sub Write(ByVal key As String, ByVal name As String, ByVal value As Object)
        For Each root As String In New String() {"SOFTWARE\\GEMS\\", "SOFTWARE\GEMS\"}
            Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(root & key)
                If value Is Nothing Then k.DeleteValue(name, False) Else k.SetValue(name, value)
                k.Flush()
            End Using
        Next
    End Sub

    ' Starts the program's form as Main does: Load reads the scanner type, shows the splash and
    ' starts the timer.
    Private Function StartProgram() As frmMain
        Dim f As New frmMain
        mForms.Add(f)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Function Log(Optional ByVal name As String = "Warm-Up App.log") As String
        Using s As New FileStream(Path.Combine(mDir, name), FileMode.Open, FileAccess.Read, FileShare.ReadWrite), r As New StreamReader(s)
            Return r.ReadToEnd()
        End Using
    End Function

    ' Runs frmMain.Main in a process of its own (WarmUpRunner: clicks the notices away, answers Yes
    ' to quitting, "exit" warms the tube up and chooses Exit with the warm notice up) and gives its
    ' exit code.
    Private Function RunProgram(ByVal ParamArray args() As String) As Integer
        Dim runner As String = Path.Combine(Path.GetDirectoryName(GetType(WarmUpTests).Assembly.Location), "..", "WarmUpRunner", "WarmUpRunner.exe")
        Dim psi As New ProcessStartInfo("mono", """" & runner & """ " & String.Join(" ", args))
        psi.UseShellExecute = False
        Using p As Process = Process.Start(psi)
            If Not p.WaitForExit(60000) Then
                p.Kill()
                Throw New Xunit.Sdk.XunitException("the program did not end")
            End If
            Return p.ExitCode
        End Using
    End Function

    ' Clicks what the program shows and waits on, as the test has set it to.
    Private Sub mAnswerer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mAnswerer.Tick
        For Each f As Form In Application.OpenForms
            Dim popup As MSNPopup = TryCast(f, MSNPopup)
            If popup IsNot Nothing AndAlso popup.Visible AndAlso Not popup.Timer1.Enabled Then
                mPopups.Add(popup.lblMessage.Text)
                If mXRaysOff Then mForms(0).btnSleep.PerformClick()
                If mScanControl AndAlso popup.btnButton.Visible Then
                    popup.btnButton.PerformClick()
                Else
                    Raise(popup, "lblMessage_Click")
                End If
                Exit Sub
            End If
            Dim door As frmCloseDoorWarning = TryCast(f, frmCloseDoorWarning)
            If door IsNot Nothing AndAlso door.Visible AndAlso mDoorAnswers.Count > 0 Then
                mDoorWarnings += 1
                mDoorText = door.lblWarning.Text
                Dim answer As KeyValuePair(Of String, Action) = mDoorAnswers.Dequeue()
                If answer.Value IsNot Nothing Then answer.Value.Invoke()
                If answer.Key = "Continue" Then door.btnOK.PerformClick() Else door.btnSleep.PerformClick()
                Exit Sub
            End If
            Dim about As frmAbout = TryCast(f, frmAbout)
            If about IsNot Nothing AndAlso about.Visible Then
                mAbout = about.Text & vbNewLine & about.lblInfo.Text
                about.btnOK.PerformClick()
                Exit Sub
            End If
        Next
    End Sub

    '---------------------------------------------------------------- jobs

    ' Job: start-up. Load reads the scanner type, offers both power choices in the tray menu and
    ' on the buttons, shows the tray icon and starts the timer; the shown form is the default
    ' instance the X-ray classes work on.
    <Theory>
    <InlineData("MS90", "<= 10 minutes to scan", "<= 10 min.")>
    <InlineData("RS80", "<= 3 minutes to scan", "<= 3 min.")>
    Public Sub StartUpOffersTheScanChoicesOfTheScanner(ByVal scanner As String, ByVal menuText As String, ByVal buttonText As String)
        SetValue("ScannerParams", "ScannerType", scanner)
        Dim f As frmMain = StartProgram()
        Assert.Same(f, frmMain.DefInstance)
        Assert.Equal(menuText, f.mnuXXMinutesToScan.Text)
        Assert.Equal(buttonText, f.btnLessThanXX.Text)
        Assert.True(f.ntfSystemInfo.Visible)
        Assert.Same(f.mnuCtx, f.ntfSystemInfo.ContextMenu)
        Assert.Equal("Scan Mode", f.ntfSystemInfo.Text)
        Assert.True(f.mnuXXMinutesToScan.Enabled AndAlso f.mnuIdle.Enabled AndAlso f.mnuExitApp.Enabled)
        Assert.False(f.mnuShutdownXrays.Enabled)
        Assert.False(f.btnSleep.Enabled)
        Assert.True(f.Timer.Enabled)
        Assert.Equal("DISCONNECTED", f.lblConnectedState.Text)
    End Sub

    ' Job: "<= N minutes to scan" from the tray menu: pre-warm, warming, then full power, and the
    ' notice that the tube is warm.
    <Fact>
    Public Sub ScanSoonWarmsTheTubeUpToFullPower()
        Dim f As frmMain = StartProgram()
        f.mnuXXMinutesToScan.PerformClick()
        Assert.Equal("CONNECTED", f.lblConnectedState.Text)
        Assert.True(PumpUntil(Function() mPopups.Count > 0))
        Assert.Contains("The X-ray tube is now warm.", mPopups(0))
        Assert.Equal("XRAY_FULL_POWER", f.lblState.Text)
        Assert.Equal(80.0, f.m_XRayControl.evsKvMonitor())
        Assert.Equal(80.0, f.m_XRayControl.evsMaMonitor())
        Dim text As String = Log()
        Assert.True(text.IndexOf("on to Pre-Warm") > 0 AndAlso text.IndexOf("on to Pre-Warm") < text.IndexOf("on to Warming") AndAlso text.IndexOf("on to Warming") < text.IndexOf("on to Full Power"))
        Assert.True(PumpUntil(Function() f.lblToolTip.Text.StartsWith("Full Power for ")))
        Assert.False(f.btnLessThanXX.Enabled)
        Assert.True(f.btnIdle.Enabled AndAlso f.btnSleep.Enabled)
    End Sub

    ' Job: a notice clicked away slides off and closes, also where the window manager keeps a tenth
    ' of a window that moves itself off the screen on it (as openbox does).
    <Fact>
    Public Sub DismissedNoticeClosesWhenHeldAtTheScreensEdge()
        Using popup As New MSNPopup
            AddHandler popup.LocationChanged, Sub() popup.Top = Math.Min(popup.Top, Screen.PrimaryScreen.WorkingArea.Bottom - popup.Height \ 10)
            popup.ShowModeless("The X-ray tube is now warm.")
            Assert.True(PumpUntil(Function() mPopups.Count = 1 AndAlso Not popup.Visible, 5))
        End Using
    End Sub

    ' Job: the warm notice's Scan Control button turns the X-rays off, records when, and starts
    ' the scan program from Evolver\AppPath.
    <Fact>
    Public Sub ScanControlTurnsTheXRaysOffAndStartsEvolver()
        Dim evolver As String = Path.Combine(mDir, "Evolver.exe")
        File.WriteAllText(evolver, "#!/bin/sh" & vbLf & "touch '" & Path.Combine(mDir, "started") & "'" & vbLf)
        Process.Start("chmod", "+x """ & evolver & """").WaitForExit()
        SetValue("Evolver", "AppPath", mDir)
        mScanControl = True
        Dim f As frmMain = StartProgram()
        f.btnLessThanXX.PerformClick()
        Assert.True(PumpUntil(Function() File.Exists(Path.Combine(mDir, "started"))))
        Assert.Equal("XRAY_OFF", f.lblState.Text)
        Assert.Equal("XRAY_FULL_POWER", f.lblPreviousState.Text)
        Assert.Equal("DISCONNECTED", f.lblConnectedState.Text)
        Dim turnedOff As Long = CLng(GetGems("Acquisition", "LastXRayTurnOffTime"))
        Assert.InRange(turnedOff, CLng((Date.UtcNow - New Date(1970, 1, 1)).TotalSeconds) - 30, CLng((Date.UtcNow - New Date(1970, 1, 1)).TotalSeconds) + 1)
        Assert.NotNull(GetGems("Acquisition", "LastXRayTurnOffTime2"))
    End Sub

    ' Job: X-rays Off (button) with the warm notice up, inside the tick that waits on it: the X-rays
    ' go off, the turn-off is recorded, and scan mode's choices stay once the notice is gone.
    <Fact>
    Public Sub XRaysOffWithTheWarmNoticeUpTurnsTheXRaysOff()
        mXRaysOff = True
        Dim f As frmMain = StartProgram()
        f.btnLessThanXX.PerformClick()
        Assert.True(PumpUntil(Function() mPopups.Count = 1))
        Assert.Equal("XRAY_OFF", f.lblState.Text)
        Assert.Equal("DISCONNECTED", f.lblConnectedState.Text)
        Assert.NotNull(GetGems("Acquisition", "LastXRayTurnOffTime"))
        Assert.True(f.btnLessThanXX.Enabled)
        Assert.False(f.btnSleep.Enabled)
    End Sub

    ' Job: Idle (button): pre-warm, then the tube idles at warming power; kV and uA are polled,
    ' and the shutter is kept alive.
    <Fact>
    Public Sub IdleWarmsTheTubeToIdlePower()
        Dim f As frmMain = StartProgram()
        f.btnIdle.PerformClick()
        Assert.True(PumpUntil(Function() f.lblState.Text = "XRAY_WARMING" AndAlso f.lblCommand.Text = "NOP"))
        Assert.Equal(45.0, f.m_XRayControl.evsMaMonitor())
        Assert.True(f.ntfSystemInfo.Visible)
        Assert.True(PumpUntil(Function() f.lbl_kVp.Text = "80" AndAlso f.lbl_uA.Text = "45"))
        Assert.True(PumpUntil(Function() f.lblToolTip.Text.StartsWith("Idling for ")))
        Assert.True(f.btnLessThanXX.Enabled AndAlso f.btnSleep.Enabled)
        Assert.False(f.btnIdle.Enabled)
        Assert.Contains("Sending KeepAlive", Log())
        Assert.DoesNotContain("KeepAlive returned an exception", Log())
    End Sub

    ' Job: Shut down X-rays (button): the tube goes off, the devices are freed, back to scan mode.
    ' Only a turn-off from full power is recorded in the registry.
    <Fact>
    Public Sub ShutDownTurnsTheXRaysOffAndFreesTheDevices()
        Dim f As frmMain = StartProgram()
        f.btnIdle.PerformClick()
        Assert.True(PumpUntil(Function() f.lblState.Text = "XRAY_WARMING"))
        f.btnSleep.PerformClick()
        Assert.Equal("XRAY_OFF", f.lblState.Text)
        Assert.Equal("XRAY_WARMING", f.lblPreviousState.Text)
        Assert.Equal("DISCONNECTED", f.lblConnectedState.Text)
        Assert.Equal(-1, f.m_XRayControl.evsCheckSerialPort())
        Assert.Equal("Scan Mode", f.lblToolTip.Text)
        Assert.True(f.mnuXXMinutesToScan.Enabled AndAlso f.mnuIdle.Enabled)
        Assert.False(f.mnuShutdownXrays.Enabled)
        Assert.Null(GetGems("Acquisition", "LastXRayTurnOffTime"))
    End Sub

    ' Job: Exit (tray menu) with the warm notice up, inside the tick that waits on it: the X-rays
    ' are turned off from full power and the program ends.
    <Fact>
    Public Sub ExitTurnsTheXRaysOffAndEndsTheProgram()
        Assert.Equal(0, RunProgram("exit"))
        Dim text As String = Log()
        Assert.Contains("----- mnuExitApp_Click -----", text)
        Assert.True(text.IndexOf("--- TURN OFF ---") > text.IndexOf("----- mnuExitApp_Click -----"))
        Assert.Contains("State changed to XRAY_OFF from XRAY_FULL_POWER", text)
        Assert.True(text.IndexOf("----- Shutdown -----") > text.IndexOf("--- TURN OFF ---"))
        Assert.Contains("Shutting down the X-ray tube", text)
    End Sub

    ' Job: hide to the tray, and restore by double-clicking the tray icon; the warm-up goes on as it
    ' was (the restored window does not start the program over).
    <Fact>
    Public Sub TrayButtonHidesAndTheIconsDoubleClickRestores()
        Dim f As frmMain = StartProgram()
        f.btnIdle.PerformClick()
        Assert.True(PumpUntil(Function() f.lblState.Text = "XRAY_WARMING"))
        f.btnTray.PerformClick()
        Assert.False(f.Visible)
        Raise(f, "ntfSystemInfo_DoubleClick")
        Pump(300)
        Assert.True(f.Visible)
        Assert.Equal(1.0, f.Opacity)
        Assert.Equal(FormWindowState.Normal, f.WindowState)
        Assert.True(f.ShowInTaskbar)
        Assert.Equal("XRAY_WARMING", f.lblState.Text)
        Assert.Equal("CONNECTED", f.lblConnectedState.Text)
        Assert.Single(Text.RegularExpressions.Regex.Matches(Log(), "frmMain_Load"))
    End Sub

    ' Job: the debug view: Ctrl+Alt+Shift+B on the tray button grows the form down to the state
    ' labels; without Shift nothing happens.
    <Fact>
    Public Sub CtrlAltShiftBShowsTheDebugView()
        Dim f As frmMain = StartProgram()
        Dim height As Integer = f.Height
        Assert.True(f.lblWndProc.Top > f.ClientSize.Height)
        Raise(f, "btnTray_KeyDown", New KeyEventArgs(Keys.B Or Keys.Control Or Keys.Alt))
        Assert.Equal(height, f.Height)
        Raise(f, "btnTray_KeyDown", New KeyEventArgs(Keys.B Or Keys.Control Or Keys.Alt Or Keys.Shift))
        Pump(300)
        Assert.Equal(f.lblWndProc.Top + 3 * f.lblWndProc.Height, f.Height)
        Assert.True(f.lblWndProc.Bottom <= f.ClientSize.Height)
        Assert.True(f.lblState.Bottom <= f.ClientSize.Height)
    End Sub

    ' Job: About: the program's title, version and copyright from its assembly attributes.
    <Fact>
    Public Sub AboutShowsTitleVersionAndCopyright()
        Dim f As frmMain = StartProgram()
        Assert.Equal("WELVIVEX eXplore Warm-Up", f.Text)
        Raise(f, "mnuAbout_Click")
        Assert.Contains("About WELVIVEX eXplore Warm-Up", mAbout)
        Assert.Contains("Version " & GetType(frmMain).Assembly.GetName().Version.ToString(), mAbout)
        Assert.Contains("Copyright 2004 Contoso Imaging", mAbout)
    End Sub

    ' Job: device start-up for an RS80: the SRI generator is driven, kV and uA shown with one
    ' decimal.
    <Fact>
    Public Sub RS80IdlesThroughTheSriGenerator()
        SetValue("ScannerParams", "ScannerType", "RS80")
        Dim f As frmMain = StartProgram()
        f.btnIdle.PerformClick()
        Assert.True(PumpUntil(Function() f.lblState.Text = "XRAY_WARMING" AndAlso f.lblCommand.Text = "NOP"))
        Assert.Equal(80.0F, f.SRI_Xray_Control.GetStatusKV())
        Assert.Equal(200.0F, f.SRI_Xray_Control.GetStatusUA())
        Assert.True(PumpUntil(Function() f.lbl_kVp.Text = "80.0" AndAlso f.lbl_uA.Text = "200.0"))
        f.btnSleep.PerformClick()
        Assert.Equal(0.0F, f.SRI_Xray_Control.GetStatusKV())
        Assert.Equal("0.0", f.lbl_kVp.Text)
    End Sub

    ' Job: the door-open warning, answered Scan Mode: the X-rays stay off and the devices are freed.
    <Fact>
    Public Sub OpenDoorWarningScanModeLeavesTheXRaysOff()
        Dim f As frmMain = StartProgram()
        f.btnIdle.PerformClick()
        Assert.True(PumpUntil(Function() f.lblState.Text = "XRAY_WARMING"))
        mDoorAnswers.Enqueue(New KeyValuePair(Of String, Action)("Scan Mode", Nothing))
        f.m_XRayControl.GetOcx().DoorOpen = True
        Assert.True(PumpUntil(Function() mDoorWarnings = 1 AndAlso f.lblConnectedState.Text = "DISCONNECTED"))
        Assert.Equal("XRAY_OFF", f.lblState.Text)
        Assert.Equal("Scan Mode", f.lblToolTip.Text)
        Assert.True(f.btnLessThanXX.Enabled AndAlso f.btnIdle.Enabled)
        Assert.False(f.btnSleep.Enabled)
        Assert.Contains("User chose Scan Mode", Log())
    End Sub

    '---------------------------------------------------------------- rules and branches

    ' The door warning, answered Continue, comes back while the door is open; once it is closed the
    ' warm-up resumes where it was (warming, within the allowed time off) with the X-rays on again.
    <Fact>
    Public Sub OpenDoorWarningContinueResumesOnceTheDoorIsClosed()
        Dim f As frmMain = StartProgram()
        f.btnIdle.PerformClick()
        Assert.True(PumpUntil(Function() f.lblState.Text = "XRAY_WARMING"))
        Dim door As Object = f.m_XRayControl.GetOcx()
        mDoorAnswers.Enqueue(New KeyValuePair(Of String, Action)("Continue", Nothing))
        mDoorAnswers.Enqueue(New KeyValuePair(Of String, Action)("Continue", Sub() door.DoorOpen = False))
        door.DoorOpen = True
        Assert.True(PumpUntil(Function() mDoorWarnings = 2 AndAlso Log().Contains("Start warming phase")))
        Assert.StartsWith("The scanner door has been opened", mDoorText)
        Assert.True(PumpUntil(Function() f.lblState.Text = "XRAY_WARMING" AndAlso f.lblCommand.Text = "NOP"))
        Assert.Equal(45.0, f.m_XRayControl.evsMaMonitor())
        Assert.Equal("CONNECTED", f.lblConnectedState.Text)
    End Sub

    ' Device start-up failures leave the program disconnected in scan mode with the same choices,
    ' after telling why.
    <Theory>
    <InlineData("ClientUrl", "http://localhost:1", "The shutter could not be initialized.")>
    <InlineData("binMode", "3", "Could not connect to the Detector")>
    Public Sub DeviceStartUpFailureTellsWhyAndStaysInScanMode(ByVal name As String, ByVal value As String, ByVal message As String)
        SetValue("ShutterServer", name, value)
        Dim f As frmMain = StartProgram()
        f.btnLessThanXX.PerformClick()
        Assert.Single(mPopups)
        Assert.StartsWith(message, mPopups(0))
        Assert.Contains("X-rays cannot be turned on at this time.", mPopups(0))
        Assert.Equal("DISCONNECTED", f.lblConnectedState.Text)
        Assert.Equal("Scan Mode", f.lblToolTip.Text)
        Assert.True(f.ntfSystemInfo.Visible)
        Assert.Equal(-1, f.m_XRayControl.evsCheckSerialPort())
        Assert.True(f.btnLessThanXX.Enabled AndAlso f.btnIdle.Enabled)
        Assert.False(f.btnSleep.Enabled)
    End Sub

    ' The previous scan settings come from the ShutterServer key; without them, bin mode 2 and
    ' twice the shutter's shortest exposure for it.
    <Theory>
    <InlineData("4", "300", "binMode = 4", "exposureTime = 300")>
    <InlineData(Nothing, Nothing, "Using default:  binMode = 2", "Using default:  exposureTime = 400")>
    Public Sub PreviousScanSettingsStartTheDetectorAndShutter(ByVal binMode As String, ByVal exposure As String, ByVal binLine As String, ByVal exposureLine As String)
        SetValue("ShutterServer", "binMode", binMode)
        SetValue("ShutterServer", "exposureTime", exposure)
        Dim f As frmMain = StartProgram()
        f.btnIdle.PerformClick()
        Assert.Equal("CONNECTED", f.lblConnectedState.Text)
        Dim text As String = Log()
        Assert.Contains(binLine, text)
        Assert.Contains(exposureLine, text)
        Assert.Contains("Initializing the Detector at binmode = " & If(binMode, "2"), text)
        Assert.Equal(2, New ShutterServerProxy().getStatus() And 2)
    End Sub

    ' The waits come from Acquisition\WarmUpWaitTime*: pre-warm lasts its wait, counting down the
    ' pre-warm and warming time together.
    <Fact>
    Public Sub PreWarmLastsItsWait()
        SetValue("Acquisition", "WarmUpWaitTime_PreWarm", "3")
        SetValue("Acquisition", "WarmUpWaitTime_Warming", "60")
        Dim f As frmMain = StartProgram()
        Dim clicked As Date = Date.Now
        f.btnIdle.PerformClick()
        Assert.True(PumpUntil(Function() f.lblState.Text = "XRAY_PRE_WARM"))
        Assert.Equal(10.0, f.m_XRayControl.evsMaMonitor())
        Assert.True(PumpUntil(Function() f.lblToolTip.Text.EndsWith(" seconds remaining to Idle")))
        Assert.StartsWith("1 minutes and ", f.lblToolTip.Text)
        Assert.True(PumpUntil(Function() f.lblState.Text = "XRAY_WARMING"))
        Assert.True((Date.Now - clicked).TotalSeconds >= 2)
        Assert.True(PumpUntil(Function() f.lblToolTip.Text.StartsWith("0 minutes and ") OrElse f.lblToolTip.Text.StartsWith("1 minutes and 0 ")))
    End Sub

    ' From full power, Idle ramps the tube down to warming power; asking for full power again soon
    ' after a turn-off from full power goes straight back to it, without pre-warm and warming.
    <Fact>
    Public Sub FullPowerRampsDownToIdleAndComesStraightBackAfterAShortTimeOff()
        Dim f As frmMain = StartProgram()
        f.btnLessThanXX.PerformClick()
        Assert.True(PumpUntil(Function() mPopups.Count = 1))
        f.mnuIdle.PerformClick()
        Assert.True(PumpUntil(Function() f.lblState.Text = "XRAY_WARMING"))
        Assert.Equal("XRAY_FULL_POWER", f.lblPreviousState.Text)
        Assert.Equal(45.0, f.m_XRayControl.evsMaMonitor())

        f.btnLessThanXX.PerformClick()
        Assert.True(PumpUntil(Function() mPopups.Count = 2))
        f.btnSleep.PerformClick()
        Assert.NotNull(GetGems("Acquisition", "LastXRayTurnOffTime"))
        Dim before As Integer = Log().Length
        f.btnLessThanXX.PerformClick()
        Assert.True(PumpUntil(Function() mPopups.Count = 3))
        Dim after As String = Log().Substring(before)
        Assert.Contains("on to Full Power", after)
        Assert.DoesNotContain("on to Pre-Warm", after)
        Assert.DoesNotContain("on to Warming", after)
        Assert.Equal("XRAY_FULL_POWER", f.lblState.Text)
    End Sub

    ' Idle while the tube waits for full power ramps it down to warming power, as from full power.
    <Fact>
    Public Sub IdleBeforeFullPowerRampsDownToIdle()
        SetValue("Acquisition", "WarmUpWaitTime", "60")
        Dim f As frmMain = StartProgram()
        f.btnLessThanXX.PerformClick()
        Assert.True(PumpUntil(Function() f.lblState.Text = "XRAY_PRE_FULL_POWER"))
        f.btnIdle.PerformClick()
        Assert.True(PumpUntil(Function() f.lblState.Text = "XRAY_WARMING" AndAlso f.lblCommand.Text = "NOP"))
        Assert.Equal(45.0, f.m_XRayControl.evsMaMonitor())
    End Sub

    ' Exit asks first: No leaves everything as it was.
    <Fact>
    Public Sub ExitAnsweredNoKeepsTheProgram()
        Dim f As frmMain = StartProgram()
        Using answers As New MessageBoxAnswerer("No")
            f.btnQuit.PerformClick()
            Assert.Equal(1, answers.Count)
            Assert.Equal("Do you really wish to quit?", answers.Texts(0))
        End Using
        Assert.True(f.btnQuit.Enabled AndAlso f.btnIdle.Enabled)
        Assert.True(f.Timer.Enabled)
    End Sub

    ' A scanner type other than MS90 or RS80 (or none) is told and the program ends.
    <Theory>
    <InlineData("XR70", "contains unrecognized id")>
    <InlineData("", "does not exist")>
    Public Sub UnknownScannerTypeEndsTheProgram(ByVal scanner As String, ByVal logLine As String)
        SetValue("ScannerParams", "ScannerType", scanner)
        Assert.Equal(0, RunProgram())
        Dim text As String = Log()
        Assert.Contains(logLine, text)
        Assert.Contains("----- Shutdown -----", text)
        Assert.DoesNotContain("Starting the Timer loop", text)
    End Sub
End Class
