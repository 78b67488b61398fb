Imports System.IO
Imports Xunit
Imports Evolver

' The start of the program: frmChoice reads the scanner parameters and the Evolver paths, asks for a
' data drive when the data folder is missing, and offers new subject, add scan, help and quit.
Public Class StartTests
    Implements IDisposable

    Private ReadOnly mSaved As New List(Of Object())
    Private ReadOnly mData As String = Path.Combine(Path.GetTempPath(), "evstart" & Guid.NewGuid().ToString("N"))

    Private Sub SetValue(ByVal key As String, ByVal name As String, ByVal value As Object)
        mSaved.Add(New Object() {key, name, SetKey(key, name, value)})
    End Sub

    Public Sub New()
        Directory.CreateDirectory(mData)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In New Form() {frmChoice.DefInstance, AskWhereToSaveData.DefInstance}
            f.Dispose()
        Next
        For i As Integer = mSaved.Count - 1 To 0 Step -1
            SetKey(CStr(mSaved(i)(0)), CStr(mSaved(i)(1)), mSaved(i)(2))
        Next
        Directory.Delete(mData, True)
    End Sub

    ' Job: start. The paths come from the Evolver settings; the program's own folder is written
    ' back as AppPath when none is set; the scanner parameters are read without complaint.
    <Fact>
    Public Sub StartReadsPathsAndScannerParameters()
        SetValue("Evolver", "DataPath", mData)
        SetValue("Evolver", "ProtocolPath", mData & "\Protocols")
        SetValue("Evolver", "AppPath", Nothing)
        Using answers As New MessageBoxAnswerer("OK")
            Dim f As frmChoice = frmChoice.DefInstance
            f.Show()
            Application.DoEvents()
            Assert.True(answers.Count = 0, String.Join(" / ", answers.Texts))
            Assert.True(f.Visible)
            Assert.Equal("Scan Control", f.lblAppName.Text)
        End Using
        Assert.Equal(mData, gstrDataPath)
        Assert.Equal(mData & "\Protocols", gstrProtocolPath)
        Assert.Equal(Application.StartupPath, CStr(GetKey("Evolver", "AppPath")))
        Assert.Equal(ScannerType.MS_8, CInt(gTypeOfScanner))
        Assert.Equal(ScannerType.KEVEX, gTypeOfXRayGenerator)
        Assert.Equal(ScannerType.CAMERA_8M, CInt(gCameraType))
    End Sub

    ' Job: start with the data folder gone: the user is told and asked for a drive; quitting that
    ' dialog quits the program.
    <Fact>
    Public Sub MissingDataFolderAsksForADriveAndQuitQuits()
        SetValue("Evolver", "DataPath", mData & "\gone")
        Dim freeShown As String = Nothing
        Using answers As New MessageBoxAnswerer("OK"),
              ask As IDisposable = WhenShown(Of AskWhereToSaveData)(Sub(d)
                                                                      freeShown = d.lblFreeSpace.Text
                                                                      d.CmdQuit.PerformClick()
                                                                  End Sub)
            Dim f As frmChoice = frmChoice.DefInstance
            f.Show()
            Application.DoEvents()
            Assert.True(answers.Count = 1, String.Join(" / ", answers.Texts))
            Assert.Contains("could not be found", answers.Texts(0))
            Assert.True(f.IsDisposed)
        End Using
        Assert.True(CLng(freeShown) > 0)
        Assert.Equal(mData & "\gone", CStr(GetKey("Evolver", "DataPath")))
    End Sub

    ' Rule: the data drive's free space is shown in MB; a drive showing none is refused, another
    ' one is taken as its first two characters.
    <Fact>
    Public Sub DataDriveWithoutFreeSpaceIsRefused()
        Dim d As AskWhereToSaveData = AskWhereToSaveData.DefInstance
        d.Show()
        Application.DoEvents()
        Dim free As Long = CLng(d.lblFreeSpace.Text)
        Dim expected As Long = New DriveInfo(Path.GetPathRoot(Path.GetTempPath())).TotalFreeSpace \ 1048576
        Assert.InRange(free, expected - 100, expected + 100)

        d.lblFreeSpace.Text = "0"
        Using answers As New MessageBoxAnswerer("OK")
            d.cmdAccept.PerformClick()
            Assert.Equal(1, answers.Count)
            Assert.Contains("cannot be on this drive", answers.Texts(0))
        End Using
        Assert.Equal("", d.m_strSelectedDrive)
        Assert.True(d.Visible)

        d.lblFreeSpace.Text = CStr(free)
        d.cmdAccept.PerformClick()
        Assert.Equal(Left(d.Drive1.Drive, 2), d.m_strSelectedDrive)
        Assert.False(d.Visible)
    End Sub

    ' Error path: an unknown scanner type is reported.
    <Fact>
    Public Sub UnknownScannerTypeIsReported()
        SetValue("ScannerParams", "ScannerType", "XYZ")
        Using answers As New MessageBoxAnswerer("OK")
            InitializeScannerParams()
            Assert.Equal(1, answers.Count)
            Assert.Contains("unknown scanner type", answers.Texts(0))
        End Using
    End Sub

    ' Job: quit from the first form closes it.
    <Fact>
    Public Sub QuitClosesTheChoice()
        SetValue("Evolver", "DataPath", mData)
        Dim f As frmChoice = FlowTests.ShowChoice()
        f.cmdQuit.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

    ' Rule of the single-instance check: the running copies of the program are counted by their
    ' executable, a started one included.
    <Fact>
    Public Sub RunningCopiesOfTheProgramAreCounted()
        ' As at the program's start, the scanner parameters (and the log) come first.
        InitializeScannerParams()
        Dim before As Integer = modListNT.IsProgramRunning("Evolver.exe")
        Dim exe As String = Path.Combine(AcquisitionFixture.Shipped, "Evolver.exe")
        Dim psi As New ProcessStartInfo("mono", """" & exe & """")
        psi.UseShellExecute = False
        Using p As Process = Process.Start(psi)
            Try
                Assert.True(PumpUntil(Function() modListNT.IsProgramRunning("Evolver.exe") = before + 1, 20))
                Assert.Equal(CShort(0), modListNT.IsProgramRunning("NoSuchProgram.exe"))
            Finally
                p.Kill()
                p.WaitForExit()
            End Try
        End Using
        Assert.Equal(before, CInt(modListNT.IsProgramRunning("Evolver.exe")))
    End Sub
End Class
