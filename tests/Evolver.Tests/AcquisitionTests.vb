Imports System.IO
Imports Xunit
Imports Evolver

' The acquisition form's jobs as a user runs them: choose a protocol, fluoro, start a scan (files
' written, camera scanning with progress), stop it, the door opening, create or edit a protocol.
Public Class AcquisitionTests
    Implements IDisposable

    Private ReadOnly fx As New AcquisitionFixture()

    Public Sub Dispose() Implements IDisposable.Dispose
        fx.Dispose()
    End Sub

    ' Job: choosing a protocol reads it into the form and the camera; the registry's detector
    ' position for the bin mode and spacing replace the file's.
    <Fact>
    Public Sub ChoosingAProtocolReadsItIntoFormAndCamera()
        Dim f As frmAcquisition = fx.ShowAcquisition()
        Assert.Equal("Mouse_1", f.lblSubjectName.Text)
        Assert.Equal("Lung", f.lblSubjectDescription.Text)
        Assert.Contains("Test", f.cmbProtocol.Items.Cast(Of String)())
        Assert.False(f.cmdStartScan.Enabled)

        fx.Choose(f, "Test")
        Assert.Equal("70", f.lblkVp.Text)
        Assert.Equal("90", f.lblmA.Text)
        Assert.Equal("20", f.lblNumViews.Text)
        Assert.Equal("250", f.txtExposureTimePerView.Text)
        Assert.Equal("Short Scan", f.txtScanTechnique.Text)
        Assert.Equal("2 x 2", f.txtBinMode.Text)
        Assert.Equal("0.014", f.lblPixelsPerMM.Text)
        Assert.Equal("1", f.lblScansRequired.Text)
        Assert.True(f.cmdStartScan.Enabled)
        Assert.True(f.cmdFluoro.Enabled)
        With f.EVS_FGT_Camera
            Assert.Equal(20, .protocolViews)
            Assert.Equal(2, .protocolBinMode)
            Assert.Equal(420.0, .protocolDetectorPosition)
            Assert.Equal(1.5, .IncrementAngle)
            Assert.Equal(.methodPARKER, .protocolMethod)
            Assert.Equal("Mouse_1", .sVFFSubject)
            Assert.Equal("Lung", .sVFFTitle)
        End With
    End Sub

    ' Job: start scan. The scan folder gets Parameters.txt, evolver.log, full.rfan, BedPosition,
    ' Recon.tilt and the calibration files of the bin mode; the camera scans with progress and time
    ' left shown, and the end is reported.
    <Fact>
    Public Sub StartScanWritesTheScanFilesAndTheCameraScans()
        Dim f As frmAcquisition = fx.Choose(fx.ShowAcquisition(), "Test")
        Dim percents As New List(Of String)
        AddHandler f.lblPercentDone.TextChanged, Sub() percents.Add(f.lblPercentDone.Text)
        Using answers As New MessageBoxAnswerer("OK", "OK")
            Raise(f, "cmdStartScan_Click")
            Assert.Contains("Place the specimen", answers.Texts(0))
            Assert.True(f.cmdStopScan.Enabled)
            Assert.False(f.cmdQuit.Enabled)
            Assert.True(PumpUntil(Function() answers.Count = 2))
            Assert.Equal("The scan has completed successfully.", answers.Texts(1))
        End Using
        Dim scan As String = fx.ScanFolder
        Assert.Equal(20, Directory.GetFiles(scan, "acq*.vff").Length)
        Assert.True(File.Exists(Path.Combine(scan, "bright.vff")))
        Assert.True(File.Exists(Path.Combine(scan, "dark.vff")))
        Assert.Contains("100 %", percents)
        Assert.Equal(100, f.ProgressBar.Value)
        Assert.True(f.lblExpectedTime.Visible)
        Assert.True(f.cmdQuit.Enabled)
        Assert.False(f.cmdStopScan.Enabled)

        Dim parameters As String() = File.ReadAllLines(Path.Combine(scan, "Parameters.txt"))
        Assert.Equal("System:                 MS-8", parameters(0))
        Assert.Equal("Protocol:               Test", parameters(1))
        Assert.Contains("kVp:                    70", parameters)
        Assert.Contains("Number of Views:        20", parameters)
        Assert.Contains("Exposure Time (ms):     250", parameters)
        Assert.Contains("Detector Position (mm): 420", parameters)
        Assert.Contains("Binning:                2 x 2", parameters)
        Assert.Contains("Resolution (mm):        0.014286", parameters)
        Assert.Contains("Elevation Stage:        0.000", parameters)

        Dim log As String() = File.ReadAllLines(Path.Combine(scan, "evolver.log"))
        Assert.Contains("BASENAME=" & fx.Data & "\Mouse_1\001\acq", log)
        Assert.Contains("END_NUMBER=19", log)
        Assert.Contains("ANGLE_INC=1.5", log)
        Assert.Contains("METHOD=PARKER", log)
        Assert.Contains("BRIGHT_CAPTURED=YES", log)

        Assert.Equal("4200", File.ReadAllLines(Path.Combine(scan, "full.rfan"))(0))
        Assert.Equal("12.5", File.ReadAllLines(Path.Combine(scan, "BedPosition"))(0))
        Assert.Equal("0.25", File.ReadAllLines(Path.Combine(scan, "Recon.tilt"))(0))
        Dim params As String = Path.Combine(fx.Install, "Parameters")
        Assert.Equal(File.ReadAllBytes(Path.Combine(params, "map2.vff")), File.ReadAllBytes(Path.Combine(scan, "map.vff")))
        Assert.Equal(File.ReadAllBytes(Path.Combine(params, "full.coeff2")), File.ReadAllBytes(Path.Combine(scan, "full.coeff")))
        Assert.Equal(File.ReadAllBytes(Path.Combine(params, "transform2")), File.ReadAllBytes(Path.Combine(scan, "transform")))
        Assert.Equal(File.ReadAllBytes(Path.Combine(params, "transform2.dat")), File.ReadAllBytes(Path.Combine(scan, "transform.dat")))
        Assert.True(File.Exists(Path.Combine(scan, "Test.protocol")))
        Assert.Equal(File.ReadAllBytes(Path.Combine(params, "Offset2.dat")), File.ReadAllBytes(Path.Combine(fx.Data, "Offset.dat")))
        Assert.False(File.Exists(Path.Combine(scan, "dark.vff.pre")))
    End Sub

    ' Job: stop scan ends the camera's scan early; the user is told it was aborted.
    <Fact>
    Public Sub StopScanEndsTheScan()
        fx.WriteProtocol("Long", AcquisitionFixture.TestProtocol.Replace("VIEWS=20", "VIEWS=2000"))
        Dim f As frmAcquisition = fx.Choose(fx.ShowAcquisition(), "Long")
        Using answers As New MessageBoxAnswerer("OK", "OK")
            Raise(f, "cmdStartScan_Click")
            Assert.True(PumpUntil(Function() f.ProgressBar.Value >= 5))
            Raise(f, "cmdStopScan_Click")
            Assert.False(f.cmdStopScan.Enabled)
            Assert.True(PumpUntil(Function() answers.Count = 2))
            Assert.Equal("Scan aborted by user.", answers.Texts(1))
        End Using
        Assert.True(f.gbStopScan)
        Assert.InRange(Directory.GetFiles(fx.ScanFolder, "acq*.vff").Length, 1, 1999)
        Assert.True(f.cmdQuit.Enabled)
        Assert.False(f.cmdStartScan.Enabled)
    End Sub

    ' Job: the scanner door opened during a scan stops it as Stop does; opened with no scan running
    ' it is only noted.
    <Fact>
    Public Sub DoorOpenedStopsARunningScan()
        fx.WriteProtocol("Long", AcquisitionFixture.TestProtocol.Replace("VIEWS=20", "VIEWS=2000"))
        Dim f As frmAcquisition = fx.Choose(fx.ShowAcquisition(), "Long")
        Raise(f, "EVS_FGT_Camera_DoorOpened")
        Assert.True(f.gDoorHasOpened)
        Assert.False(f.gbStopScan)
        Using answers As New MessageBoxAnswerer("OK", "OK")
            Raise(f, "cmdStartScan_Click")
            Assert.True(PumpUntil(Function() f.ProgressBar.Value >= 5))
            Raise(f, "EVS_FGT_Camera_DoorOpened")
            Assert.True(PumpUntil(Function() answers.Count = 2))
            Assert.Equal("Scan aborted by user.", answers.Texts(1))
        End Using
        Assert.True(f.gbStopScan)
        Assert.True(Directory.GetFiles(fx.ScanFolder, "acq*.vff").Length < 2000)
    End Sub

    ' Job: fluoro runs the camera's live imaging; afterwards the ROI option follows the setting the
    ' fluoro left, and the specimen prompt is no longer shown at the start of the scan.
    <Fact>
    Public Sub FluoroRunsAndTheRoiOptionFollowsItsSetting()
        Dim f As frmAcquisition = fx.Choose(fx.ShowAcquisition(), "Test")
        Using answers As New MessageBoxAnswerer("OK")
            Raise(f, "cmdFluoro_Click")
            Assert.Equal(1, answers.Count)
            Assert.Contains("Place the specimen", answers.Texts(0))
        End Using
        Assert.True(f.EVS_FGT_Camera.bFluoroHasBeenRun)
        Assert.False(f.chkUseFluoroROI.Checked)
        Assert.Equal(FormWindowState.Normal, f.WindowState)

        fx.SetValue("Acquisition", "UseFluoroROI", "1")
        Using answers As New MessageBoxAnswerer("OK")
            Raise(f, "cmdFluoro_Click")
            Assert.Equal(0, answers.Count)
        End Using
        Assert.True(f.chkUseFluoroROI.Checked)

        f.chkUseFluoroROI.Checked = False
        Assert.Equal("0", CStr(GetKey("Acquisition", "UseFluoroROI")))
    End Sub

    ' Job: create or edit a protocol starts the protocol editor, waits for it, then lists the
    ' protocols again and selects the one last viewed in the editor.
    <Fact>
    Public Sub EditProtocolRunsTheEditorAndReloadsTheList()
        Dim editor As String = Path.Combine(fx.Root, "editor.sh")
        File.WriteAllText(editor, "#!/bin/sh" & vbLf & "sleep 1" & vbLf & "cp '" & Path.Combine(fx.Install, "Protocols", "Test.protocol") & "' '" & Path.Combine(fx.Install, "Protocols", "Made.protocol") & "'" & vbLf)
        Process.Start("chmod", "+x " & editor).WaitForExit()
        fx.SetValue("Acquisition", "ProtocolEditorExe", editor)
        fx.SetValue("Acquisition", "ProtocolLastViewedInEditor", "Made")
        Dim f As frmAcquisition = fx.ShowAcquisition()
        Assert.True(f.cmdCreateProtocol.Visible)
        fx.Choose(f, "Test")
        Raise(f, "cmdCreateProtocol_Click")
        Assert.Equal(Path.Combine(fx.Install, "Protocols") & "\Test.protocol", CStr(GetKey("Acquisition", "ProtocolSelected")))
        Assert.Equal(New String() {"Made", "Test"}, f.cmbProtocol.Items.Cast(Of String)().OrderBy(Function(s) s).ToArray())
        Assert.Equal("Made", f.cmbProtocol.Text)
        Assert.True(f.Visible)
    End Sub
End Class
