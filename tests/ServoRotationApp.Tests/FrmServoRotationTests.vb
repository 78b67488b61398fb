Imports System.IO
Imports System.Reflection
Imports Xunit
Imports ServoRotationApp

' Drives the RS-9 servo rotation form as a user runs it, on the servo stage stand-in (1000 steps a
' degree, limit switches at 0 and 370 degrees, home mark at 5 degrees, 40 degrees a second).
Public Class FrmServoRotationTests
    Implements IDisposable

    Private ReadOnly mLit As Integer = Color.FromArgb(200, 0, 0).ToArgb()

    ' The form as the program starts it, shown, initialised with the Initialize button.
    Private Function Initialized() As FrmServoRotation
        Dim f As FrmServoRotation = FrmServoRotation.DefInstance
        f.Show()
        Application.DoEvents()
        Raise(f, "cmdInitialize_Click")
        Return f
    End Function

    ' Types text into a field and clicks the button beside it.
    Private Sub Enter(ByVal f As FrmServoRotation, ByVal field As TextBox, ByVal text As String, ByVal handler As String)
        field.Text = text
        Raise(f, handler)
    End Sub

    ' The readout after the next tick of the 500 ms timer.
    Private Function Readout(ByVal f As FrmServoRotation) As String
        Pump(600)
        Return f.lblAbsPosDegrees.Text & " / " & f.lblAbsPosSteps.Text
    End Function

    Private Function IsLit(ByVal l As Label) As Boolean
        Return l.ForeColor.ToArgb() = mLit AndAlso l.Font.Bold AndAlso l.Font.Size = 10
    End Function

    Private Function IsDark(ByVal l As Label) As Boolean
        Return l.ForeColor.ToArgb() = Color.Black.ToArgb() AndAlso Not l.Font.Bold AndAlso l.Font.Size = 9
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not FrmServoRotation.DefInstance.IsDisposed Then FrmServoRotation.DefInstance.Dispose()
    End Sub

    ' Job: Initialize opens the stage and starts the 500 ms readout; nothing is polled before.
    <Fact>
    Public Sub InitializeStartsHalfSecondReadout()
        Dim f As FrmServoRotation = FrmServoRotation.DefInstance
        f.Show()
        Pump(700)
        Assert.False(f.Timer1.Enabled)
        Assert.Equal("____", f.lblAbsPosDegrees.Text)

        Raise(f, "cmdInitialize_Click")
        Assert.False(f.cmdInitialize.Enabled)
        Assert.Equal("Servo Rotation - RS-9", f.Text)
        Assert.True(IsLit(f.lblHasBeenHomed))
        Assert.Equal(500, f.Timer1.Interval)
        Assert.Equal("0.000 / ", Readout(f))
        Assert.True(IsDark(f.lblCCWLimitSw))
        Assert.True(IsDark(f.lblCWLimitSw))
    End Sub

    ' Job: Home CCW sets the origin at the CCW limit switch, which lights; it goes out on leaving it.
    <Fact>
    Public Sub HomeCCWLightsCCWSwitchAtZero()
        Dim f As FrmServoRotation = Initialized()
        f.chkAbsoluteWaiting.Checked = True
        Enter(f, f.txtPositionInDegrees, "30", "cmdAbsolutePositionInDegrees_Click")
        Raise(f, "cmdHomeCCW_Click")
        Assert.Equal("0.000 / ", Readout(f))
        Assert.True(IsLit(f.lblCCWLimitSw))
        Assert.True(IsDark(f.lblCWLimitSw))

        Enter(f, f.txtPositionInDegrees, "10", "cmdAbsolutePositionInDegrees_Click")
        Assert.Equal("10.000 / 10,000", Readout(f))
        Assert.True(IsDark(f.lblCCWLimitSw))
    End Sub

    ' Job: Home CW sets the origin at the CW limit switch, 370 degrees from the CCW one.
    <Fact>
    Public Sub HomeCWLightsCWSwitchAtZero()
        Dim f As FrmServoRotation = Initialized()
        Raise(f, "cmdHomeCW_Click")
        Assert.Equal("0.000 / ", Readout(f))
        Assert.True(IsLit(f.lblCWLimitSw))
        Assert.True(IsDark(f.lblCCWLimitSw))

        f.chkAbsoluteWaiting.Checked = True
        Enter(f, f.txtPositionInDegrees, "-370", "cmdAbsolutePositionInDegrees_Click")
        Assert.Equal("-370.000 / -370,000", Readout(f))
        Assert.True(IsLit(f.lblCCWLimitSw))
        Assert.True(IsDark(f.lblCWLimitSw))
    End Sub

    ' Job: Home Mid sets the origin at the home mark, 5 degrees from the CCW switch, neither lit.
    <Fact>
    Public Sub HomeMidSetsOriginAtHomeMark()
        Dim f As FrmServoRotation = Initialized()
        Raise(f, "cmdHomeCW_Click")
        Raise(f, "cmdHomeTrue_Click")
        Assert.Equal("0.000 / ", Readout(f))
        Assert.True(IsDark(f.lblCCWLimitSw))
        Assert.True(IsDark(f.lblCWLimitSw))

        f.chkAbsoluteWaiting.Checked = True
        Enter(f, f.txtPositionInDegrees, "-5", "cmdAbsolutePositionInDegrees_Click")
        Assert.Equal("-5.000 / -5,000", Readout(f))
        Assert.True(IsLit(f.lblCCWLimitSw))
    End Sub

    ' Job: Disable refuses moves until Enable.
    <Fact>
    Public Sub DisableRefusesMovesUntilEnable()
        Dim f As FrmServoRotation = Initialized()
        Raise(f, "cmdHomeCCW_Click")
        f.chkAbsoluteWaiting.Checked = True
        Raise(f, "cmdDisable_Click")
        Enter(f, f.txtPositionInSteps, "20000", "cmdAbsolutePositionInSteps_Click")
        Assert.Equal("0.000 / ", Readout(f))

        Raise(f, "cmdEnable_Click")
        Raise(f, "cmdAbsolutePositionInSteps_Click")
        Assert.Equal("20.000 / 20,000", Readout(f))
    End Sub

    ' Job: Stop holds a running move where it is; Continue takes it on to its target.
    <Fact>
    Public Sub StopHoldsAMoveAndContinueFinishesIt()
        Dim f As FrmServoRotation = Initialized()
        Raise(f, "cmdHomeCCW_Click")
        f.chkAbsoluteWaiting.Checked = False
        Enter(f, f.txtPositionInDegrees, "60", "cmdAbsolutePositionInDegrees_Click")
        Pump(300)
        Raise(f, "cmdStop_Click")
        Assert.True(f.cmdStop.Enabled)
        Dim held As String = Readout(f)
        Dim degrees As Double = CDbl(f.lblAbsPosDegrees.Text)
        Assert.InRange(degrees, 1.0, 30.0)
        Assert.Equal(held, Readout(f))

        Raise(f, "cmdContinue_Click")
        Assert.True(f.cmdContinue.Enabled)
        Pump(1800)
        Assert.Equal("60.000 / 60,000", Readout(f))
    End Sub

    ' Job: absolute position in degrees, waiting: the stage is there when the click returns.
    <Fact>
    Public Sub AbsoluteDegreesWaitingIsThereAtOnce()
        Dim f As FrmServoRotation = Initialized()
        Raise(f, "cmdHomeCCW_Click")
        f.chkAbsoluteWaiting.Checked = True
        Enter(f, f.txtPositionInDegrees, "90", "cmdAbsolutePositionInDegrees_Click")
        Assert.True(f.cmdAbsolutePositionInDegrees.Enabled)
        Assert.Equal("90.000 / 90,000", Readout(f))
    End Sub

    ' Job: absolute position in degrees, not waiting: the readout follows the stage on its way.
    <Fact>
    Public Sub AbsoluteDegreesNotWaitingIsFollowedByReadout()
        Dim f As FrmServoRotation = Initialized()
        Raise(f, "cmdHomeCCW_Click")
        f.chkAbsoluteWaiting.Checked = False
        Enter(f, f.txtPositionInDegrees, "90", "cmdAbsolutePositionInDegrees_Click")
        Readout(f)
        Assert.InRange(CDbl(f.lblAbsPosDegrees.Text), 1.0, 60.0)
        Pump(3500)
        Assert.Equal("90.000 / 90,000", Readout(f))
    End Sub

    ' Job: absolute position in steps, waiting.
    <Fact>
    Public Sub AbsoluteStepsWaitingIsThereAtOnce()
        Dim f As FrmServoRotation = Initialized()
        Raise(f, "cmdHomeCCW_Click")
        f.chkAbsoluteWaiting.Checked = True
        Enter(f, f.txtPositionInSteps, "123456", "cmdAbsolutePositionInSteps_Click")
        Assert.True(f.cmdAbsolutePositionInSteps.Enabled)
        Assert.Equal("123.456 / 123,456", Readout(f))
    End Sub

    ' Job: absolute position in steps, not waiting.
    <Fact>
    Public Sub AbsoluteStepsNotWaitingIsFollowedByReadout()
        Dim f As FrmServoRotation = Initialized()
        Raise(f, "cmdHomeCCW_Click")
        f.chkAbsoluteWaiting.Checked = False
        Enter(f, f.txtPositionInSteps, "90000", "cmdAbsolutePositionInSteps_Click")
        Readout(f)
        Assert.InRange(CInt(f.lblAbsPosSteps.Text), 1000, 60000)
        Pump(3500)
        Assert.Equal("90.000 / 90,000", Readout(f))
    End Sub

    ' Job: incremental move in degrees, waiting: from where the stage stands.
    <Fact>
    Public Sub IncrementalDegreesWaitingAddsAtOnce()
        Dim f As FrmServoRotation = Initialized()
        Raise(f, "cmdHomeCCW_Click")
        f.chkIncrementalWaiting.Checked = True
        Enter(f, f.txtIncrementalPositionInDegrees, "12.5", "cmdIncrementalPositionInDegrees_Click")
        Raise(f, "cmdIncrementalPositionInDegrees_Click")
        Assert.True(f.cmdIncrementalPositionInDegrees.Enabled)
        Assert.Equal("25.000 / 25,000", Readout(f))
    End Sub

    ' Job: incremental move in degrees, not waiting.
    <Fact>
    Public Sub IncrementalDegreesNotWaitingIsFollowedByReadout()
        Dim f As FrmServoRotation = Initialized()
        Raise(f, "cmdHomeCW_Click")
        f.chkIncrementalWaiting.Checked = False
        Enter(f, f.txtIncrementalPositionInDegrees, "-80", "cmdIncrementalPositionInDegrees_Click")
        Readout(f)
        Assert.InRange(CDbl(f.lblAbsPosDegrees.Text), -60.0, -1.0)
        Pump(3000)
        Assert.Equal("-80.000 / -80,000", Readout(f))
    End Sub

    ' Job: incremental move in steps, waiting.
    <Fact>
    Public Sub IncrementalStepsWaitingAddsAtOnce()
        Dim f As FrmServoRotation = Initialized()
        Raise(f, "cmdHomeCCW_Click")
        f.chkIncrementalWaiting.Checked = True
        Enter(f, f.txtIncrementalPositionInSteps, "1500", "cmdIncrementalPositionInSteps_Click")
        Raise(f, "cmdIncrementalPositionInSteps_Click")
        Assert.True(f.cmdIncrementalPositionInSteps.Enabled)
        Assert.Equal("3.000 / 3,000", Readout(f))
    End Sub

    ' Job: incremental move in steps, not waiting.
    <Fact>
    Public Sub IncrementalStepsNotWaitingIsFollowedByReadout()
        Dim f As FrmServoRotation = Initialized()
        Raise(f, "cmdHomeCCW_Click")
        f.chkIncrementalWaiting.Checked = False
        Enter(f, f.txtIncrementalPositionInSteps, "80000", "cmdIncrementalPositionInSteps_Click")
        Readout(f)
        Assert.InRange(CInt(f.lblAbsPosSteps.Text), 1000, 60000)
        Pump(3000)
        Assert.Equal("80.000 / 80,000", Readout(f))
    End Sub

    ' Job: the accuracy test homes CCW, asks for the gantry to be marked, then swings +360 and back
    ' in one-degree moves until quit (here the quit flag, as Quit sets it, which ends the program).
    <Fact>
    Public Sub AccuracyTestSwingsWholeDegreesUntilQuit()
        Dim f As FrmServoRotation = Initialized()
        Dim seen As New List(Of Double)
        Dim homedAtMark, rising, falling As Boolean
        Dim answers As MessageBoxAnswerer = Nothing
        Dim watch As New Timer()
        watch.Interval = 20
        AddHandler watch.Tick, Sub()
                                   For Each m As Form In Application.OpenForms
                                       If m.GetType().Name = "MessageBoxForm" AndAlso answers.Count = 0 Then homedAtMark = f.ServoRotationRS9.ServoRotationCCWLimitSwitch() = 1
                                   Next
                               End Sub
        ' Started before the answerer's timer: Mono fires timers that are due together in the order
        ' they were started, so the message is seen before it is answered.
        watch.Start()
        answers = New MessageBoxAnswerer("OK")
        Using answers
            ' The readout of each 500 ms tick, taken after the form's own handler.
            AddHandler f.Timer1.Tick, Sub()
                                          If answers.Count = 0 Then Exit Sub
                                          seen.Add(CDbl(f.lblAbsPosDegrees.Text))
                                          Dim n As Integer = seen.Count - 1
                                          If n > 0 AndAlso seen(n) > seen(n - 1) Then rising = True
                                          If n > 0 AndAlso seen(n) < seen(n - 1) Then falling = True
                                          If (rising And falling) Or n = 60 Then GetType(FrmServoRotation).GetField("m_bQuit", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, True)
                                      End Sub
            Raise(f, "cmdAccuracyTest_Click")
            watch.Dispose()
            Assert.Equal("Mark the gantry", answers.Texts.Single())
        End Using
        Assert.True(homedAtMark)
        Assert.All(seen, Sub(d) Assert.InRange(d, 0.0, 360.0))
        Assert.All(seen, Sub(d) Assert.Equal(Math.Round(d), d))
        Assert.True(rising And falling)
    End Sub

    ' Job: Quit stops the polling, closes the port and ends the program (run in a child process,
    ' which reports the stage's link from its exit).
    <Fact>
    Public Sub QuitClosesThePortAndEnds()
        Dim report As String = Environment.GetEnvironmentVariable("SERVO_QUIT_REPORT")
        If report IsNot Nothing Then
            Dim f As FrmServoRotation = Initialized()
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() File.WriteAllText(report, f.IsDisposed & " " & f.Timer1.Enabled & " " & f.ServoRotationRS9.servoRotationEnable())
            Readout(f)
            Raise(f, "cmdQuit_Click")
            Return
        End If
        report = Path.GetTempFileName()
        Try
            Dim psi As New ProcessStartInfo("mono", """" & Environment.GetCommandLineArgs()(0) & """ """ & GetType(FrmServoRotationTests).Assembly.Location & """ -noshadow -parallel none -method " & GetType(FrmServoRotationTests).FullName & ".QuitClosesThePortAndEnds")
            psi.UseShellExecute = False
            psi.RedirectStandardOutput = True
            psi.EnvironmentVariables("SERVO_QUIT_REPORT") = report
            Using p As Process = Process.Start(psi)
                Dim output As String = p.StandardOutput.ReadToEnd()
                Assert.True(p.WaitForExit(60000))
                Assert.DoesNotContain("[FAIL]", output)
            End Using
            ' Closed form, timer off, and Enable refused (-1): the link is closed.
            Assert.Equal("True False -1", File.ReadAllText(report))
        Finally
            File.Delete(report)
        End Try
    End Sub

    ' Rule: degrees are cut toward zero to two decimals before the move.
    <Fact>
    Public Sub DegreesAreCutToTwoDecimalsTowardZero()
        Dim f As FrmServoRotation = Initialized()
        Raise(f, "cmdHomeTrue_Click")
        f.chkAbsoluteWaiting.Checked = True
        Enter(f, f.txtPositionInDegrees, "12.349", "cmdAbsolutePositionInDegrees_Click")
        Assert.Equal("12.340 / 12,340", Readout(f))
        Enter(f, f.txtPositionInDegrees, "-1.239", "cmdAbsolutePositionInDegrees_Click")
        Assert.Equal("-1.230 / -1,230", Readout(f))

        f.chkIncrementalWaiting.Checked = True
        Enter(f, f.txtIncrementalPositionInDegrees, "0.019", "cmdIncrementalPositionInDegrees_Click")
        Assert.Equal("-1.220 / -1,220", Readout(f))
    End Sub

    ' Rule: steps are rounded half to even.
    <Fact>
    Public Sub StepsRoundHalfToEven()
        Dim f As FrmServoRotation = Initialized()
        Raise(f, "cmdHomeCCW_Click")
        f.chkAbsoluteWaiting.Checked = True
        Enter(f, f.txtPositionInSteps, "2.5", "cmdAbsolutePositionInSteps_Click")
        Assert.Equal("0.002 / 2", Readout(f))
        Enter(f, f.txtPositionInSteps, "3.5", "cmdAbsolutePositionInSteps_Click")
        Assert.Equal("0.004 / 4", Readout(f))
    End Sub

    ' Error path: text that is not a number moves nothing, and the buttons come back.
    <Fact>
    Public Sub TextThatIsNotANumberMovesNothing()
        Dim f As FrmServoRotation = Initialized()
        Raise(f, "cmdHomeCCW_Click")
        f.chkAbsoluteWaiting.Checked = True
        f.chkIncrementalWaiting.Checked = True
        Enter(f, f.txtPositionInDegrees, "ten", "cmdAbsolutePositionInDegrees_Click")
        Enter(f, f.txtPositionInSteps, "", "cmdAbsolutePositionInSteps_Click")
        Enter(f, f.txtIncrementalPositionInDegrees, "1,5x", "cmdIncrementalPositionInDegrees_Click")
        Enter(f, f.txtIncrementalPositionInSteps, "+-", "cmdIncrementalPositionInSteps_Click")
        Assert.Equal("0.000 / ", Readout(f))
        Assert.True(f.cmdAbsolutePositionInDegrees.Enabled And f.cmdAbsolutePositionInSteps.Enabled)
        Assert.True(f.cmdIncrementalPositionInDegrees.Enabled And f.cmdIncrementalPositionInSteps.Enabled)
    End Sub

    ' Branch: once Quit has set its flag, a tick no longer reads the stage.
    <Fact>
    Public Sub TickAfterQuitFlagLeavesReadout()
        Dim f As FrmServoRotation = Initialized()
        Raise(f, "cmdHomeCCW_Click")
        Assert.Equal("0.000 / ", Readout(f))
        f.chkAbsoluteWaiting.Checked = True
        Enter(f, f.txtPositionInDegrees, "45", "cmdAbsolutePositionInDegrees_Click")
        GetType(FrmServoRotation).GetField("m_bQuit", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, True)
        Raise(f, "Timer1_Tick")
        Assert.Equal("0.000", f.lblAbsPosDegrees.Text)
        Assert.True(IsLit(f.lblCCWLimitSw))
    End Sub
End Class
