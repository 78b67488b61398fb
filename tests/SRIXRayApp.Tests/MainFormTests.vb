Imports System.IO
Imports Xunit
Imports SRI_XRay_App

' The generator stand-in also serves the test's own wrapper below (its clsid is looked up in the
' assembly of the wrapper's class).
<Assembly: ActiveX.AxDevice(GetType(Devices.SriXrayGenerator))>

' The form's wrapper of the generator, logging the calls that switch and close, and answering the
' status flags a test sets (0 Yes/On/Detected, 1 No/Off/Okay, others an error) or else as the
' generator does.
Public Class LoggingGenerator
    Inherits AxDradaDor.AxSRI_Xray_Control

    Public ReadOnly Log As New List(Of String)
    Public ReadOnly Codes As New Dictionary(Of String, Integer)
    Public InitResult As Integer

    Public Overrides Function Initialize() As Integer
        Log.Add("Initialize")
        Return If(InitResult < 0, InitResult, MyBase.Initialize())
    End Function

    Public Overrides Function TurnXRaysOff() As Integer
        TurnXRaysOff = MyBase.TurnXRaysOff()
        Log.Add("TurnXRaysOff " & TurnXRaysOff)
    End Function

    Public Overrides Function CloseComm() As Integer
        Log.Add("CloseComm")
        Return MyBase.CloseComm()
    End Function

    Private Function Code(ByVal name As String, ByVal actual As Integer) As Integer
        Return If(Codes.ContainsKey(name), Codes(name), actual)
    End Function

    Public Overrides Function GetStatusReady() As Integer
        Return Code("Ready", MyBase.GetStatusReady())
    End Function

    Public Overrides Function GetStatusXRayOn() As Integer
        Return Code("XRayOn", MyBase.GetStatusXRayOn())
    End Function

    Public Overrides Function GetStatusARC() As Integer
        Return Code("ARC", MyBase.GetStatusARC())
    End Function

    Public Overrides Function GetStatusOverVoltage() As Integer
        Return Code("OverVoltage", MyBase.GetStatusOverVoltage())
    End Function

    Public Overrides Function GetStatusOverCurrent() As Integer
        Return Code("OverCurrent", MyBase.GetStatusOverCurrent())
    End Function
End Class

' Drives the SRI X-ray generator form as a user runs it, on the generator stand-in (20-80 kV,
' 10-500 uA, line and interlock at 24 V).
Public Class MainFormTests
    Implements IDisposable

    ' The form as the program starts it (its Load opens the link), optionally on a logging wrapper.
    Private Function Started(Optional ByVal generator As LoggingGenerator = Nothing) As MainForm
        Dim f As MainForm = MainForm.DefInstance
        If generator IsNot Nothing Then f.SRI_Xray_Control = generator
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ' Sets kV and uA with the Set button; gives back the messages it showed.
    Private Function SetPower(ByVal f As MainForm, ByVal kV As String, ByVal uA As String) As List(Of String)
        f.txtKV.Text = kV
        f.txtUA.Text = uA
        Using answers As New MessageBoxAnswerer()
            Raise(f, "cmdSet_KV_UA_Click")
            Return answers.Texts
        End Using
    End Function

    ' The status rows after the next tick of the 250 ms timer.
    Private Function Status(ByVal f As MainForm) As String
        Pump(350)
        Return String.Join(" ", f.lblReady.Text, f.lblXRayOn.Text, f.lblARC.Text, f.lblOverVoltage.Text, f.lblOverCurrent.Text,
                           f.lblKVStatus.Text, f.lblUAStatus.Text, f.lblInputLine.Text, f.lblInterlock.Text)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not MainForm.DefInstance.IsDisposed Then MainForm.DefInstance.Dispose()
    End Sub

    ' Start: Load opens the link, shows the ranges and starts the 250 ms status timer.
    <Fact>
    Public Sub StartShowsRangesAndStatusEveryQuarterSecond()
        Dim f As MainForm = Started()
        Assert.Equal("kV (20 - 80):", f.lblKV.Text)
        Assert.Equal("uA (10 - 500):", f.lblUA.Text)
        Assert.True(f.Timer.Enabled)
        Assert.Equal(250, f.Timer.Interval)
        Assert.Equal("Yes Off Okay Okay Okay 0.000 0.000 24.000 24.000", Status(f))
    End Sub

    ' Job: X-rays on; the status shows them on at the set power.
    <Fact>
    Public Sub XRaysOnShowsOnAtSetPower()
        Dim f As MainForm = Started()
        Raise(f, "cmdXRayOn_Click")
        Assert.True(f.cmdXRayOn.Enabled)
        Assert.Equal("Yes On Okay Okay Okay 20.000 10.000 24.000 24.000", Status(f))
    End Sub

    ' Job: X-rays off.
    <Fact>
    Public Sub XRaysOffShowsOff()
        Dim f As MainForm = Started()
        Raise(f, "cmdXRayOn_Click")
        Assert.Equal("On", Status(f).Split(" "c)(1))
        Raise(f, "cmdXRayOff_Click")
        Assert.True(f.cmdXRayOff.Enabled)
        Assert.Equal("Yes Off Okay Okay Okay 0.000 0.000 24.000 24.000", Status(f))
    End Sub

    ' Job: set kV and uA; the tube runs at them.
    <Fact>
    Public Sub SetKVAndUAIsWhatTheTubeRunsAt()
        Dim f As MainForm = Started()
        Raise(f, "cmdXRayOn_Click")
        Assert.Empty(SetPower(f, "45.5", "120"))
        Assert.Equal("Yes On Okay Okay Okay 45.500 120.000 24.000 24.000", Status(f))
    End Sub

    ' Job: a value the generator refuses gives a message with the range; the other value still goes.
    <Fact>
    Public Sub RefusedValueGivesMessageWithRange()
        Dim f As MainForm = Started()
        Raise(f, "cmdXRayOn_Click")
        Assert.Equal({"The kV value is not valid." & vbCrLf & "The range of the kV values are 20 to 80."}, SetPower(f, "99", "200"))
        Assert.Equal("20.000 200.000", String.Join(" ", Status(f).Split(" "c), 5, 2))

        Assert.Equal({"The uA value is not valid." & vbCrLf & "The range of the uA values are 10 to 500."}, SetPower(f, "60", "5"))
        Assert.Equal("60.000 200.000", String.Join(" ", Status(f).Split(" "c), 5, 2))

        Assert.Equal(2, SetPower(f, "10", "501").Count)
        Assert.Equal("60.000 200.000", String.Join(" ", Status(f).Split(" "c), 5, 2))
    End Sub

    ' Job: Exit switches the X-rays off while the link is open, then closes the port.
    <Fact>
    Public Sub ExitSwitchesOffThenClosesPort()
        Dim g As New LoggingGenerator()
        Dim f As MainForm = Started(g)
        Raise(f, "cmdXRayOn_Click")
        Raise(f, "cmdExit_Click")
        Assert.True(f.IsDisposed)
        Assert.Equal({"Initialize", "TurnXRaysOff 0", "CloseComm"}, g.Log)
        Assert.Equal(1, g.GetStatusReady())
    End Sub

    ' Error path: a failed connect shows the message, closes the link and ends the program (run in a
    ' child process, which reports from its exit).
    <Fact>
    Public Sub FailedConnectShowsMessageAndEnds()
        Dim report As String = Environment.GetEnvironmentVariable("SRI_CONNECT_REPORT")
        If report IsNot Nothing Then
            Dim g As New LoggingGenerator()
            g.InitResult = -1
            Dim answers As New MessageBoxAnswerer("OK")
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() File.WriteAllLines(report, answers.Texts.Concat(g.Log))
            Started(g)
            Return
        End If
        report = Path.GetTempFileName()
        Try
            Dim psi As New ProcessStartInfo("mono", """" & Environment.GetCommandLineArgs()(0) & """ """ & GetType(MainFormTests).Assembly.Location & """ -noshadow -parallel none -method " & GetType(MainFormTests).FullName & ".FailedConnectShowsMessageAndEnds")
            psi.UseShellExecute = False
            psi.RedirectStandardOutput = True
            psi.EnvironmentVariables("SRI_CONNECT_REPORT") = report
            Using p As Process = Process.Start(psi)
                Dim output As String = p.StandardOutput.ReadToEnd()
                Assert.True(p.WaitForExit(60000))
                ' The run ends in the middle of the test: no summary.
                Assert.DoesNotContain("Total:", output)
            End Using
            Dim lines As String() = File.ReadAllLines(report)
            Assert.Equal("Could not connect to the X-ray tube.", lines(0))
            Assert.Equal("This program will now exit.", lines(1))
            Assert.Equal({"Initialize", "CloseComm"}, lines.Skip(2).Take(2))
        Finally
            File.Delete(report)
        End Try
    End Sub

    ' Rule: an empty or non-numeric field is skipped without a message; the other value still goes.
    <Fact>
    Public Sub FieldThatIsNotANumberIsSkippedSilently()
        Dim f As MainForm = Started()
        Raise(f, "cmdXRayOn_Click")
        Assert.Empty(SetPower(f, "", "300"))
        Assert.Equal("20.000 300.000", String.Join(" ", Status(f).Split(" "c), 5, 2))
        Assert.Empty(SetPower(f, "50", "lots"))
        Assert.Equal("50.000 300.000", String.Join(" ", Status(f).Split(" "c), 5, 2))
    End Sub

    ' Branches of the status flags: 0 Yes/On/Detected, 1 No/Off/Okay, any other code Error.
    <Fact>
    Public Sub StatusFlagsReadZeroOneOrError()
        Dim g As New LoggingGenerator()
        Dim f As MainForm = Started(g)
        For Each flag As String In {"Ready", "XRayOn", "ARC", "OverVoltage", "OverCurrent"}
            g.Codes(flag) = 0
        Next
        Assert.Equal("Yes On Detected Detected Detected", String.Join(" ", Status(f).Split(" "c), 0, 5))
        For Each flag As String In {"Ready", "XRayOn", "ARC", "OverVoltage", "OverCurrent"}
            g.Codes(flag) = 1
        Next
        Assert.Equal("No Off Okay Okay Okay", String.Join(" ", Status(f).Split(" "c), 0, 5))
        For Each flag As String In {"Ready", "XRayOn", "ARC", "OverVoltage", "OverCurrent"}
            g.Codes(flag) = -1
        Next
        Assert.Equal("Error Error Error Error Error", String.Join(" ", Status(f).Split(" "c), 0, 5))
    End Sub
End Class
