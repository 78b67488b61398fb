Imports System.IO
Imports Xunit
Imports Evolver
Imports AxJalviLio

' The rules, branches and error paths the acquisition rests on: the protocol file's reading, the
' checks before a scan, the multi-bed and RS-9 branches, the progress estimate, the shutter calls
' and the end of a scan when ReconInterface is missing.
Public Class RuleTests
    Implements IDisposable

    Private ReadOnly fx As New AcquisitionFixture()

    Public Sub Dispose() Implements IDisposable.Dispose
        fx.Dispose()
    End Sub

    Private Function Protocol(ByVal ParamArray changes() As String) As String
        Dim text As String = AcquisitionFixture.TestProtocol
        For i As Integer = 0 To changes.Length - 1 Step 2
            text = text.Replace(changes(i), changes(i + 1))
        Next
        Return text
    End Function

    ' Rule: keywords are read without regard to case, the value ends at a tab or space, lines
    ' without '=' are passed over; BRIGHTS sets both capture flags and a later DARK one of them;
    ' the flags are reset for each file read; with several bed positions the FOV is positions x
    ' the registry's bed distance of the bin mode.
    <Fact>
    Public Sub ProtocolFileRules()
        fx.SetValue("Acquisition", "MultiBedDistance_4", "12")
        fx.WriteProtocol("Other", "Free text line" & vbCrLf & "kvp=55" & vbTab & "tube voltage" & vbCrLf & "METHOD=360 degrees" & vbCrLf &
                         "BIN_MODE=4" & vbCrLf & "VIEWS=30" & vbCrLf & "INTEGRATION_TIME=300" & vbCrLf & "TRIGGER=EDGE" & vbCrLf &
                         "DIVIDER=x" & vbCrLf & "BRIGHTS=no" & vbCrLf & "DARK=yes" & vbCrLf & "USE_PRE_DARK=YES" & vbCrLf & "BED_NUM_POS=3" & vbCrLf &
                         "OBJECT_POS=60" & vbCrLf & "DETECTOR_SPACING=0.05" & vbCrLf & "=orphan" & vbCrLf)
        Dim f As frmAcquisition = fx.Choose(fx.ShowAcquisition(), "Other")
        Assert.Equal("55", f.lblkVp.Text)
        Assert.Equal("360 Degree", f.txtScanTechnique.Text)
        Assert.Equal("4 x 4", f.txtBinMode.Text)
        Assert.Equal("36", f.lblFOV.Text)
        Assert.Equal("3", f.lblScansRequired.Text)
        Assert.Equal(f.EVS_FGT_Camera.method360, f.EVS_FGT_Camera.protocolMethod)
        Assert.Equal(f.EVS_FGT_Camera.triggerEDGE, f.EVS_FGT_Camera.protocolTrigger)
        Assert.Equal(440.0, f.EVS_FGT_Camera.protocolDetectorPosition)
        Assert.Equal(12.0F, f.EVS_FGT_Camera.protocolBedInc)
        Assert.False(gbCaptureBright)
        Assert.True(gbCaptureDark)
        Assert.True(gbUsePreDark)

        fx.Choose(f, "Test")
        Assert.True(gbCaptureBright)
        Assert.False(gbUsePreDark)
        Assert.Equal("1", f.lblScansRequired.Text)
        Assert.Equal("45", f.lblFOV.Text)
    End Sub

    ' Error path: an integration time under the shutter server's minimum for the bin mode stops
    ' the start with the minimum shown; nothing is written and the start button comes back.
    <Fact>
    Public Sub IntegrationTimeUnderTheShutterMinimumIsRefused()
        fx.WriteProtocol("Fast", Protocol("INTEGRATION_TIME=250", "INTEGRATION_TIME=150"))
        Dim f As frmAcquisition = fx.Choose(fx.ShowAcquisition(), "Fast")
        Using answers As New MessageBoxAnswerer("OK", "OK")
            Raise(f, "cmdStartScan_Click")
            Assert.Equal(2, answers.Count)
            Assert.Contains("The minimum Integration Time is 200ms.", answers.Texts(1))
        End Using
        Assert.False(File.Exists(Path.Combine(fx.ScanFolder, "Parameters.txt")))
        Assert.False(f.cmdStopScan.Enabled)
        Assert.True(f.cmdStartScan.Enabled)
    End Sub

    ' Error path: when the data drive lacks room for the scan (here for the bin mode's map file, a
    ' sparse one larger than the free space) the user is told how much is needed; Cancel gives the
    ' start button back and writes nothing.
    <Fact>
    Public Sub NotEnoughDiskSpaceCanBeCancelled()
        Using map As New FileStream(Path.Combine(fx.Install, "Parameters", "map2.vff"), FileMode.Create)
            map.SetLength(New DriveInfo(fx.Data).AvailableFreeSpace + 10L * 1024 * 1024 * 1024)
        End Using
        Dim f As frmAcquisition = fx.Choose(fx.ShowAcquisition(), "Test")
        Using answers As New MessageBoxAnswerer("OK", "Cancel")
            Raise(f, "cmdStartScan_Click")
            Assert.Equal(2, answers.Count)
            Assert.Contains("There is not enough free disk space", answers.Texts(1))
        End Using
        Assert.True(f.cmdStartScan.Enabled)
        Assert.False(File.Exists(Path.Combine(fx.ScanFolder, "Parameters.txt")))
    End Sub

    ' Error path: a scan the camera refuses (no frames to capture) is reported with its reason and
    ' the start button is given back.
    <Fact>
    Public Sub CameraRefusingTheScanIsReported()
        fx.WriteProtocol("Empty", Protocol("VIEWS=20", "VIEWS=0"))
        Dim f As frmAcquisition = fx.Choose(fx.ShowAcquisition(), "Empty")
        Using answers As New MessageBoxAnswerer("OK", "OK")
            Raise(f, "cmdStartScan_Click")
            Assert.Equal(2, answers.Count)
            Assert.Contains("The frames to capture must be at least 1.", answers.Texts(1))
        End Using
        Assert.True(f.cmdStartScan.Enabled)
        Assert.True(f.cmbProtocol.Enabled)
        Assert.False(f.cmdStopScan.Enabled)
    End Sub

    ' Branch: several bed positions get a folder each, with their own Parameters.txt, evolver.log,
    ' full.rfan and the scan's Description.txt, and the camera scans each bed, leaving there the uAs
    ' and MultiBedMatrix.txt that ReconInterface reads from a bed's folder (the z shift the 20 mm bed
    ' step in pixels of 0.0142857 mm); a dirty motor flag has the stages homed and is cleared.
    <Fact>
    Public Sub MultiBedScanFillsAFolderPerBed()
        fx.SetValue("Acquisition", "MultiBedDistance_2", "20")
        fx.SetValue("Acquisition", "MotorDirtyFlag", "dirty")
        fx.WriteProtocol("Beds", Protocol("VIEWS=20", "VIEWS=5") & "BED_NUM_POS=2" & vbCrLf)
        Dim f As frmAcquisition = fx.Choose(fx.ShowAcquisition(), "Beds")
        f.chkHomeAllStages.Checked = False
        f.EVS_FGT_Camera.MagPosition = 7
        Using answers As New MessageBoxAnswerer("OK", "OK")
            Raise(f, "cmdStartScan_Click")
            Assert.True(PumpUntil(Function() answers.Count = 2))
            Assert.Equal("The scan has completed successfully.", answers.Texts(1))
        End Using
        For Each bed As String In New String() {"1", "2"}
            Dim folder As String = Path.Combine(fx.ScanFolder, bed)
            Assert.Equal("Lung", File.ReadAllLines(Path.Combine(folder, "Description.txt"))(0))
            Assert.Contains("BED_NUM_POS=2", File.ReadAllLines(Path.Combine(folder, "evolver.log")))
            Assert.True(File.Exists(Path.Combine(folder, "Parameters.txt")))
            Assert.Equal("4200", File.ReadAllLines(Path.Combine(folder, "full.rfan"))(0))
            Assert.Equal(5, Directory.GetFiles(folder, "acq*.vff").Length)
            Assert.Equal(New String() {"90", "0", "0"}, File.ReadAllLines(Path.Combine(folder, "uAs")))
            Assert.Equal("1 0 0 0 0 1 0 0 0 0 1 1400 0 0 0 1", File.ReadAllLines(Path.Combine(folder, "MultiBedMatrix.txt"))(0))
        Next
        Assert.Equal(0.0, f.EVS_FGT_Camera.MagPosition)
        Assert.Null(GetKey("Acquisition", "MotorDirtyFlag"))
    End Sub

    ' Rule: the time left is (100 - p) / p times the time since the first progress, shown in h, m
    ' and s (parts of 0 left out), "calculating..." under 2 %; percent shown in bar, label, title.
    <Fact>
    Public Sub TimeLeftFollowsTheProgress()
        Dim f As frmAcquisition = fx.Choose(fx.ShowAcquisition(), "Test")
        f.gStartTime = Now.AddSeconds(-300)
        RaiseCamera(f, "EVS_FGT_Camera_UpdateCaptureProgress", New _DEVS_FGT_CameraEvents_UpdateCaptureProgressEvent(2500))
        Assert.Matches("^15m:[01]s$", f.lblExpectedTime.Text)
        Assert.Equal(25, f.ProgressBar.Value)
        Assert.Equal("25 %", f.lblPercentDone.Text)
        Assert.Equal("25 % - WELVIVEX eXplore Scan Control", f.Text)

        f.gStartTime = Now.AddSeconds(-3725)
        RaiseCamera(f, "EVS_FGT_Camera_UpdateCaptureProgress", New _DEVS_FGT_CameraEvents_UpdateCaptureProgressEvent(5000))
        Assert.Matches("^1h:2m:[56]s$", f.lblExpectedTime.Text)

        RaiseCamera(f, "EVS_FGT_Camera_UpdateCaptureProgress", New _DEVS_FGT_CameraEvents_UpdateCaptureProgressEvent(150))
        Assert.Equal("calculating...", f.lblExpectedTime.Text)
        Assert.Equal(2, f.ProgressBar.Value)
    End Sub

    ' Branch: on an RS-9 with an edge trigger the shutter is put in external mode with the
    ' protocol's divider before the scan; Parameters.txt then names the system, the bed stage and
    ' the trigger, evolver.log the brights. The form initialises the shutter and the keep-alive timer
    ' calls it every 30 s.
    <Fact>
    Public Sub RS9EdgeTriggerSetsTheShutterAndKeepAliveCallsIt()
        fx.SetValue("ScannerParams", "ScannerType", "RS80")
        InitializeScannerParams()
        fx.SetValue("Acquisition", "MagDiff", "75")
        Using shutter As New RecordingShutter(200)
            fx.SetValue("ShutterServer", "ClientUrl", shutter.Url)
            fx.WriteProtocol("Gated", Protocol("TRIGGER=internal", "TRIGGER=edge", "VIEWS=20", "VIEWS=4") & "DIVIDER=3" & vbCrLf)
            Dim f As frmAcquisition = fx.Choose(fx.ShowAcquisition(), "Gated")
            Assert.True(shutter.Called("InitialShutter("))
            Assert.True(f.Timer1.Enabled)
            Assert.Equal(30000, f.Timer1.Interval)
            Assert.Equal(75.0, f.EVS_FGT_Camera.protocolObjectPosition)
            Using answers As New MessageBoxAnswerer("OK", "OK")
                Raise(f, "cmdStartScan_Click")
                Assert.True(PumpUntil(Function() answers.Count = 2))
            End Using
            Assert.True(shutter.Called("getMinExposureTime(2)"))
            Assert.True(shutter.Called("SetTriggerMode(EXTERNAL_WITH_CAMERA_AND_TUBE)"))
            Assert.True(shutter.Called("SetDivider(3)"))
            Dim parameters As String() = File.ReadAllLines(Path.Combine(fx.ScanFolder, "Parameters.txt"))
            Assert.Equal("System:                 RS-9", parameters(0))
            Assert.Contains("Bed Stage:              0.000", parameters)
            Assert.Contains("Trigger:                Edge", parameters)
            Assert.Contains("BRIGHTS=YES", File.ReadAllLines(Path.Combine(fx.ScanFolder, "evolver.log")))

            Raise(f, "Timer1_Tick")
            Assert.True(shutter.Called("KeepAlive("))
        End Using
    End Sub

    ' Error path: a shutter server that cannot be reached is reported when the form opens.
    <Fact>
    Public Sub UnreachableShutterServerIsReported()
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        fx.SetValue("ShutterServer", "ClientUrl", "http://localhost:" & port & "/")
        Using answers As New MessageBoxAnswerer("OK")
            fx.ShowAcquisition()
            Assert.Equal(1, answers.Count)
            Assert.Equal("Unable to initialize X-Ray shutter controller", answers.Texts(0))
        End Using
    End Sub

    ' Option: bright and dark first. On this scanner (MS-8) the specimen is to be taken out
    ' first; the camera is told to take them before the projections.
    <Fact>
    Public Sub BrightAndDarkFirstHasTheSpecimenTakenOut()
        Dim f As frmAcquisition = fx.Choose(fx.ShowAcquisition(), "Test")
        f.chkBrightDarkFirst.Checked = True
        Using answers As New MessageBoxAnswerer("OK", "OK", "OK")
            Raise(f, "cmdStartScan_Click")
            Assert.Contains("Please remove the specimen", answers.Texts(1))
            Assert.True(f.EVS_FGT_Camera.bScanBrightDarkFirst)
            Assert.True(PumpUntil(Function() answers.Count = 3))
        End Using
        Dim scan As String = fx.ScanFolder
        Assert.True(File.GetLastWriteTime(Path.Combine(scan, "bright.vff")) <= File.GetLastWriteTime(Path.Combine(scan, "acq0000.vff")))
    End Sub

    ' Error path: with Recon after scan, a ReconInterface that isn't there is reported when the
    ' scan ends, and the program stays with Quit enabled.
    <Fact>
    Public Sub MissingReconInterfaceIsReportedAtTheEnd()
        fx.SetValue("Recon", "ReconInterfaceExe", Path.Combine(fx.Root, "none.exe"))
        Dim f As frmAcquisition = fx.Choose(fx.ShowAcquisition(), "Test")
        f.chkTwoClickScan.Checked = True
        Using answers As New MessageBoxAnswerer("OK", "OK")
            Raise(f, "cmdStartScan_Click")
            Assert.True(PumpUntil(Function() answers.Count = 2))
            Assert.Contains("Could not find Reconstruction Utility here:", answers.Texts(1))
        End Using
        Assert.False(f.IsDisposed)
        Assert.True(f.cmdQuit.Enabled)
    End Sub
End Class
