Imports System.IO
Imports Xunit
Imports Evolver

' The jobs that end the program (its own End): quit, the scan finished with Recon after scan, the
' automatic mode. Each runs in a child process: the test itself again (EvolverDriver.RunInChild),
' or the program as the autoloader starts it.
Public Class EndingTests

    Private Shared Function NewRoot() As String
        Dim root As String = Path.Combine(Path.GetTempPath(), "evend" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(root)
        Return root
    End Function

    ' Job: quit saves the Recon after scan option, tells the camera to quit and ends the program.
    <Fact>
    Public Sub QuitSavesTheReconOptionAndEnds()
        If InChild Then
            Dim fx As New AcquisitionFixture()
            Dim f As frmAcquisition = fx.Choose(fx.ShowAcquisition(), "Test")
            f.chkTwoClickScan.Checked = True
            Console.WriteLine("child: quitting")
            Raise(f, "CmdQuit_Click")
            Console.WriteLine("child: still running")
            Return
        End If
        Dim root As String = NewRoot()
        Try
            Dim output As String = RunInChild("Evolver.Tests.EndingTests.QuitSavesTheReconOptionAndEnds", root)
            Assert.Contains("child: quitting", output)
            Assert.DoesNotContain("child: still running", output)
            Assert.DoesNotContain("Total:", output)
            Assert.Equal("True", GemsOnDisk("Acquisition", "TwoClickScan"))
        Finally
            Directory.Delete(root, True)
        End Try
    End Sub

    ' Job: scan finished with Recon after scan starts ReconInterface on the scan's evolver.log, with
    ' the processing options in the Recon settings, then ends the program.
    <Fact>
    Public Sub ScanFinishedStartsReconInterfaceOnTheEvolverLog()
        If InChild Then
            Dim fx As New AcquisitionFixture()
            fx.SetValue("Recon", "ReconInterfaceExe", Path.Combine(fx.Root, "recon.sh"))
            Dim f As frmAcquisition = fx.Choose(fx.ShowAcquisition(), "Test")
            f.chkTwoClickScan.Checked = True
            Using answers As New MessageBoxAnswerer("OK", "OK")
                Raise(f, "cmdStartScan_Click")
                Console.WriteLine("child: scanning")
                PumpUntil(Function() False, 60)
            End Using
            Return
        End If
        Dim root As String = NewRoot()
        Try
            Dim recon As String = Path.Combine(root, "recon.sh")
            File.WriteAllText(recon, "#!/bin/sh" & vbLf & "echo ""$@"" > '" & Path.Combine(root, "recon-args.txt") & "'" & vbLf)
            Process.Start("chmod", "+x " & recon).WaitForExit()
            Dim output As String = RunInChild("Evolver.Tests.EndingTests.ScanFinishedStartsReconInterfaceOnTheEvolverLog", root)
            Assert.Contains("child: scanning", output)
            Assert.False(output.Contains("Total:"), output)
            Dim args As String = File.ReadAllText(Path.Combine(root, "recon-args.txt")).Trim()
            Assert.Equal(Path.Combine(root, "Data", "Mouse_1", "001", "evolver.log"), args)
            Assert.True(File.Exists(Path.Combine(root, "Data", "Mouse_1", "001", "evolver.log")))
            Assert.Equal("True", GemsOnDisk("Recon", "CorrectAndReconstruct"))
            Assert.Equal("True", GemsOnDisk("Recon", "HighEndOutlier"))
            Assert.Equal("False", GemsOnDisk("Recon", "StripNormalize"))
        Finally
            Directory.Delete(root, True)
        End Try
    End Sub

    ' Job: automatic mode. Subject and protocol come from the AutoLoader settings (the description
    ' defaults to "Vial #"), the scan runs without questions, the autoloader is asked over the serial
    ' line to take the vial out before the bright, and the program ends.
    <Fact>
    Public Sub AutomaticModeScansAndHasTheVialTakenOut()
        Using fx As New AcquisitionFixture()
            fx.SetValue("Evolver", "DataPath", fx.Data)
            fx.SetValue("Evolver", "ProtocolPath", Path.Combine(fx.Install, "Protocols"))
            fx.SetValue("AutoLoader", "SubjectID", "Tray_4")
            fx.SetValue("AutoLoader", "Description", Nothing)
            fx.SetValue("AutoLoader", "Protocol", "C:\Protocols\Test.protocol")
            fx.SetValue("AutoLoader", "State_LoadedVialNumber", "3")
            fx.SetValue("AutoLoader", "State_ScannerDoor", "Closed")
            fx.SetValue("AutoLoader", "Stop", Nothing)
            fx.SetValue("AutoLoader", "FGT_ResumeScan", Nothing)
            Dim checkout As String = Path.GetDirectoryName(AcquisitionFixture.Shipped)
            Dim alLog As String = Path.Combine(checkout, ".run", "Logs", "AutoLoader.log")
            Dim alLogBefore As Long = If(File.Exists(alLog), New FileInfo(alLog).Length, 0)
            Dim psi As New ProcessStartInfo("bash", "-c ""source '" & checkout & "/env.sh' && start_autoloader && exec mono '" & checkout & "/install/Evolver.exe' automatic""")
            psi.UseShellExecute = False
            Using p As Process = Process.Start(psi)
                Dim ended As Boolean = p.WaitForExit(120000)
                If Not ended Then p.Kill()
                Assert.True(ended)
            End Using
            Dim scan As String = Path.Combine(fx.Data, "Tray_4", "001")
            Assert.Equal("Vial #", File.ReadAllLines(Path.Combine(scan, "Description.txt"))(0))
            Assert.Equal(20, Directory.GetFiles(scan, "acq*.vff").Length)
            Assert.True(File.Exists(Path.Combine(scan, "bright.vff")))
            Assert.Contains("Protocol:               Test", File.ReadAllLines(Path.Combine(scan, "Parameters.txt")))
            Assert.Equal(fx.Data & "\Tray_4\001\evolver.log", GemsOnDisk("AutoLoader", "EvolverLogFile"))
            Assert.Equal("0", GemsOnDisk("AutoLoader", "State_LoadedVialNumber"))
            Assert.Equal("True", GemsOnDisk("AutoLoader", "FGT_ResumeScan"))
            Dim conversation As String
            Using s As New FileStream(alLog, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                s.Seek(alLogBefore, SeekOrigin.Begin)
                conversation = New StreamReader(s).ReadToEnd()
            End Using
            Assert.Matches("VAR1=\d+\s+\S+ VAR2=\d+\s+\S+ UNLOAD", conversation)
            Assert.Contains("CLOSED", conversation)
        End Using
    End Sub
End Class
