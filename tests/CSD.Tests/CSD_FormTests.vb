Imports System.IO
Imports System.Reflection
Imports Xunit
Imports CSD

' Drives the Common Service Desktop as a user runs it: its settings come from the registry, its
' logs from a folder of the test's own, and its launchers start the suite's programs.
Public Class CSD_FormTests
    Implements IDisposable

    Private ReadOnly mForms As New List(Of Form)
    ''' <summary>
    ''' Each entry holds key, name and the value SetGems returned when the test set it. Dispose
    ''' writes these back newest first, so a key set twice ends on its first saved value. For
    ''' example, the constructor sets ScannerType to RS80 and saves the prior value X; a test then
    ''' sets " MS90 " and saves RS80. The restore writes RS80, then X.
    ''' </summary>
    Private ReadOnly mSaved As New List(Of Object())
    ''' <summary>
    ''' The GUID in "N" format gives each test instance its own folder, so logs and the opener
    ''' script from one test never show up in another.
    ''' </summary>
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "CSD.Tests." & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' This is read at construction, before FakeOpener puts its bin folder in front, so Dispose can
    ''' restore the PATH the test started with.
    ''' </summary>
    Private ReadOnly mOldPath As String = Environment.GetEnvironmentVariable("PATH")

    ''' <summary>
    ''' xUnit builds a new instance for every test, so this constructor and Dispose bracket each
    ''' test. The Persistent subfolder is created before LogDirectory points at it.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Path.Combine(mDir, "Logs", "Persistent"))
        SetValue("Acquisition", "LogDirectory", Path.Combine(mDir, "Logs"))
        SetValue("Evolver", "DataPath", mDir)
        SetValue("ScannerParams", "ScannerType", "RS80")
    End Sub

    ''' <summary>
    ''' Every change goes through here so that Dispose can undo it. Setting the same key again adds
    ''' another entry rather than replacing the first.
    ''' </summary>
    Private Sub SetValue(ByVal key As String, ByVal name As String, ByVal value As Object)
        mSaved.Add(New Object() {key, name, SetGems(key, name, value)})
    End Sub

    ''' <summary>
    ''' The forms are disposed first so none still reads the settings or log folder while they are
    ''' being restored and deleted.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In mForms
            f.Dispose()
        Next
        ' Going backwards undoes repeated sets of one key in the right order: the oldest saved
        ' value is written last.
        For i As Integer = mSaved.Count - 1 To 0 Step -1
            SetGems(CStr(mSaved(i)(0)), CStr(mSaved(i)(1)), mSaved(i)(2))
        Next
        Environment.SetEnvironmentVariable("PATH", mOldPath)
        ' This deletes recursively, so the logs, the fake opener and its output all go with the
        ' folder.
        Directory.Delete(mDir, True)
    End Sub

    ' Starts the program's form as its Main does.
    Private Function StartProgram() As CSD_Form
        Dim f As New CSD_Form
        mForms.Add(f)
        f.Show()
        ' DoEvents runs the messages queued by Show, so the form's load work has filled the labels
        ' and lists before the caller asserts on them.
        Application.DoEvents()
        Return f
    End Function

    ' Raises a control's event as the control itself does (OnClick, OnKeyDown, ...).
    Private Shared Sub Fire(ByVal control As Control, ByVal onEvent As String, ByVal args As EventArgs)
        ' Reflection reaches the protected On* method, which raises the event through the same
        ' path as real input. A misspelt name makes GetMethod return Nothing, and the Invoke then
        ' throws.
        control.GetType().GetMethod(onEvent, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, New Object() {args})
    End Sub

    Private Function WriteLog(ByVal name As String, ByVal bytes As Integer, ByVal written As Date) As String
        Dim file As String = Path.Combine(mDir, "Logs", name)
        ' An array declared with upper bound bytes - 1 has exactly bytes zero bytes; 3072 gives a
        ' file the form shows as "3 KB".
        IO.File.WriteAllBytes(file, New Byte(bytes - 1) {})
        ' The time is set after writing, because the write itself would stamp the current time.
        IO.File.SetLastWriteTime(file, written)
        Return file
    End Function

    Private Shared Function Names(ByVal lv As ListView) As String()
        Return lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
    End Function

    <Runtime.InteropServices.DllImport("libX11.so.6")>
    Private Shared Function XOpenDisplay(ByVal name As IntPtr) As IntPtr
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")>
    Private Shared Function XTranslateCoordinates(ByVal display As IntPtr, ByVal src As IntPtr, ByVal dest As IntPtr, ByVal x As Integer, ByVal y As Integer, ByRef destX As Integer, ByRef destY As Integer, ByRef child As IntPtr) As Integer
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")>
    Private Shared Function XCloseDisplay(ByVal display As IntPtr) As Integer
    End Function

    ' Whether X hands a click on the list's top line (its column header) to another window than a
    ' click low in the list (its rows): so it does when the header is shown above the rows.
    Private Shared Function HeaderTakesClicks(ByVal lv As ListView) As Boolean
        Application.DoEvents()
        ' Passing a zero pointer makes Xlib open the display named by the DISPLAY environment
        ' variable.
        Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim x, y As Integer, top, rows As IntPtr
        ' Translating a point into the same window leaves the coordinates alone, but child
        ' receives the subwindow under the point: here 5 pixels down, on the top line.
        XTranslateCoordinates(display, lv.Handle, lv.Handle, 20, 5, x, y, top)
        XTranslateCoordinates(display, lv.Handle, lv.Handle, 20, lv.ClientSize.Height - 5, x, y, rows)
        XCloseDisplay(display)
        ' If both points fall in the same child, the top line is no separate window, and the
        ' function returns False.
        Return top <> rows
    End Function

    ' An "xdg-open" of the test's own on the PATH, which keeps the file it is asked to open.
    Private Function FakeOpener() As String
        Dim bin As String = Path.Combine(mDir, "bin")
        Dim opened As String = Path.Combine(mDir, "opened.txt")
        Directory.CreateDirectory(bin)
        ' The script appends its first argument as one line per call, so each open the form asks
        ' for adds one line to opened.txt.
        IO.File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & opened & "'" & vbLf)
        ' The script is written as a plain file, so it must be made executable before the shell
        ' will run it.
        Process.Start("chmod", "+x """ & Path.Combine(bin, "xdg-open") & """").WaitForExit()
        ' Putting bin first means this script is found before any system one of the same name.
        Environment.SetEnvironmentVariable("PATH", bin & ":" & mOldPath)
        Return opened
    End Function

    Private Shared Function WaitForLines(ByVal file As String, ByVal count As Integer) As String()
        ' The opener runs as a separate process, so its file is polled every 50 ms for up to 10
        ' seconds.
        Dim until As Date = Date.Now.AddSeconds(10)
        Do While Date.Now < until
            If IO.File.Exists(file) AndAlso IO.File.ReadAllLines(file).Length >= count Then Return IO.File.ReadAllLines(file)
            Threading.Thread.Sleep(50)
        Loop
        ' Whatever lines exist are returned even after time runs out, so a failed assertion shows
        ' what was actually opened.
        Return If(IO.File.Exists(file), IO.File.ReadAllLines(file), New String() {})
    End Function

    ' The processes this test process started whose command line names program.
    Private Shared Function Started(ByVal program As String) As List(Of Integer)
        Dim pids As New List(Of Integer)
        Dim self As Integer = Process.GetCurrentProcess().Id
        ' Each numeric folder under /proc is one process. The test reads each process's parent id
        ' and command line.
        For Each d As String In Directory.GetDirectories("/proc")
            Dim pid As Integer
            ' Entries such as self or sys are not numbers and are skipped.
            If Not Integer.TryParse(Path.GetFileName(d), pid) Then Continue For
            ' A process can end between the listing and the reads, and the IOException from that
            ' case is ignored.
            Try
                Dim stat As String = IO.File.ReadAllText(d & "/stat")
                ' The name in stat sits in parentheses and may itself hold spaces, so parsing
                ' starts after the last ")". The parent id is then the second field: "12 (a b) S
                ' 45 ..." gives "S 45 ...", whose field 1 is 45.
                Dim parent As Integer = CInt(stat.Substring(stat.LastIndexOf(")"c) + 2).Split(" "c)(1))
                ' The arguments in cmdline are separated by NUL characters, which become spaces so
                ' Contains can match a path.
                Dim cmdline As String = IO.File.ReadAllText(d & "/cmdline").Replace(ChrW(0), " ")
                ' Only direct children of this test process count, so programs started elsewhere
                ' never match.
                If parent = self AndAlso cmdline.Contains(program) Then pids.Add(pid)
            Catch ex As IOException
            End Try
        Next
        Return pids
    End Function

    ' Job: the Home tab shows the version, serial numbers, free space, host and frame grabber.
    <Fact>
    Public Sub HomeTabShowsTheScannersFigures()
        SetValue("", "Version", "3.1.4")
        ' The padded value checks that the label shows the serial number trimmed.
        SetValue("", "SystemSerialID", " S-100 ")
        SetValue("", "TubeSerialID", "T-200")
        SetValue("", "DetectorSerialID", "D-300")
        Dim f As CSD_Form = StartProgram()
        Assert.True(f.panelHome.Visible)
        Assert.Equal("3.1.4", f.lblVersion.Text)
        Assert.Equal("eXplore Locus", f.lblScannerModel.Text)
        Assert.Equal("S-100", f.lblScannerSN.Text)
        Assert.Equal("T-200", f.lblXRayTubeSN.Text)
        Assert.Equal("D-300", f.lblDetectorSN.Text)
        Assert.Equal("Data Drive (C) Free Space:", f.lblFreeSpaceDataDriveLabel.Text)
        ' Free space can change while the test runs, so the label only has to come within 100 MB
        ' of this.
        Dim freeMB As Double = New DriveInfo("/").TotalFreeSpace / 1024 / 1024
        Assert.Matches("^[0-9,]+ MB$", f.lblFreeSpaceDataDrive.Text)
        Assert.InRange(CDbl(f.lblFreeSpaceDataDrive.Text.Replace(" MB", "").Replace(",", "")), freeMB - 100, freeMB + 100)
        Assert.Matches("^[0-9,]+ MB$", f.lblFreeSpaceCDrive.Text)
        Assert.Equal(Net.Dns.GetHostName(), f.lblHostName.Text)
        ' Only the first address the host entry lists is compared.
        Assert.Equal(Net.Dns.GetHostEntry(Net.Dns.GetHostName()).AddressList(0).ToString(), f.lblIPAddress.Text)
        Assert.Equal("Atmel FGT", f.lblFrameGrabber.Text)
    End Sub

    ' The scanner type chooses the model shown and the panels of the Diagnostics and Calibration tabs.
    <Theory>
    <InlineData("RS80", "eXplore Locus", True, False)>
    <InlineData(" MS90 ", "eXplore Locus SP", False, True)>
    <InlineData("ms90", "Unknown", False, False)>
    <InlineData("", "Unknown", False, False)>
    Public Sub ScannerTypeChoosesModelAndPanels(ByVal type As String, ByVal model As String, ByVal locus As Boolean, ByVal locusSP As Boolean)
        ' The cases show that surrounding spaces are ignored but case is not: " MS90 " picks Locus
        ' SP, while "ms90" and "" both give Unknown with neither panel.
        SetValue("ScannerParams", "ScannerType", type)
        Dim f As CSD_Form = StartProgram()
        Assert.Equal(model, f.lblScannerModel.Text)
        ' Clicking a tab's "off" picture selects that tab, and that is how its panel gets shown.
        Fire(f.panelDiagnosticsOff, "OnClick", EventArgs.Empty)
        Assert.Equal(locus, f.panelDiagnosticsLocus.Visible)
        Assert.Equal(locusSP, f.panelDiagnosticsLocusSP.Visible)
        Fire(f.panelCalibrationOff, "OnClick", EventArgs.Empty)
        Assert.Equal(locus, f.panelCalibrationLocus.Visible)
        Assert.Equal(locusSP, f.panelCalibrationLocusSP.Visible)
    End Sub

    ' An empty version shows 2.0.0.
    <Fact>
    Public Sub EmptyVersionShowsTwoZeroZero()
        SetValue("", "Version", "")
        Assert.Equal("2.0.0", StartProgram().lblVersion.Text)
    End Sub

    ' Job: the tabs show one panel at a time, with the chosen tab's "on" picture.
    <Fact>
    Public Sub TabsShowOnePanelAtATime()
        Dim f As CSD_Form = StartProgram()
        Dim tabs() As Control = {f.panelErrorLogsOff, f.panelDiagnosticsOff, f.panelCalibrationOff, f.panelHomeOff}
        Dim ons() As Control = {f.panelErrorLogsOn, f.panelDiagnosticsOn, f.panelCalibrationOn, f.panelHomeOn}
        Dim panels() As Control = {f.panelErrorLogs, f.panelDiagnostics, f.panelCalibration, f.panelHome}
        ' Home is the tab shown at start, so the first click is checked against Home's pictures.
        Dim shown As Integer = 3
        For i As Integer = 0 To 3
            Fire(tabs(i), "OnClick", EventArgs.Empty)
            For j As Integer = 0 To 3
                Assert.Equal(i = j, panels(j).Visible)
            Next
            Assert.True(ons(i).Visible And Not tabs(i).Visible)
            ' The tab shown before must get its "off" picture back and lose its "on" one.
            If shown <> i Then Assert.True(tabs(shown).Visible And Not ons(shown).Visible)
            shown = i
        Next
    End Sub

    ' Job: the Error Logs tab lists the logs, the backups and the persistent logs, one list per button.
    <Fact>
    Public Sub ErrorLogsTabListsTheThreeKindsOfLog()
        ' The names cover each case: ".log" files go to the first list, "~" backups to the second,
        ' Persistent files to the third, and notes.txt to none.
        WriteLog("b.log", 10, #1/2/2020#)
        WriteLog("a.log", 10, #1/3/2020#)
        WriteLog("a.log~", 10, #1/4/2020#)
        WriteLog("notes.txt", 10, #1/4/2020#)
        WriteLog("Persistent/p.plog", 3072, #1/5/2020#)
        Dim f As CSD_Form = StartProgram()
        Fire(f.panelErrorLogsOff, "OnClick", EventArgs.Empty)
        Assert.Equal(New String() {"a.log", "b.log"}, Names(f.lvErrorLogs))
        Assert.Equal(New String() {"a.log~"}, Names(f.lvErrorLogBackUps))
        Assert.Equal(New String() {"p.plog"}, Names(f.lvPersistentLogs))
        Assert.Equal("3 KB", f.lvPersistentLogs.Items(0).SubItems(1).Text)
        Assert.Equal(#1/5/2020#, Date.Parse(f.lvPersistentLogs.Items(0).SubItems(2).Text))

        Dim buttons() As Button = {f.btnErrorLogs, f.btnErrorLogBackUps, f.btnPersistentLogs}
        Dim lists() As ListView = {f.lvErrorLogs, f.lvErrorLogBackUps, f.lvPersistentLogs}
        ' The buttons are clicked in reverse order so each click moves the selection away from a
        ' different list.
        For Each i As Integer In New Integer() {2, 1, 0}
            buttons(i).PerformClick()
            For j As Integer = 0 To 2
                Assert.Equal(i = j, lists(j).Visible)
                Assert.Equal(If(i = j, Color.FromArgb(141, 152, 190), Color.FromArgb(186, 190, 204)), buttons(j).BackColor)
            Next
        Next
    End Sub

    ' A log folder that isn't there leaves the lists empty.
    <Fact>
    Public Sub MissingLogFolderLeavesTheListsEmpty()
        SetValue("Acquisition", "LogDirectory", Path.Combine(mDir, "none"))
        Dim f As CSD_Form = StartProgram()
        Assert.Equal(0, f.lvErrorLogs.Items.Count + f.lvErrorLogBackUps.Items.Count + f.lvPersistentLogs.Items.Count)
    End Sub

    ' Job: a click on a list's column header, shown above its rows, sorts all three lists by name, size
    ' or date; sizes as numbers, dates as dates.
    <Fact>
    Public Sub ColumnClickSortsByNameSizeOrDate()
        ' The sizes make text order and numeric order differ: as text "1,100 KB" would sort before
        ' "20 KB", but by number it comes last.
        WriteLog("big.log", 1100 * 1024, #2/1/2020#)
        WriteLog("small.log", 300 * 1024, #10/1/2019#)
        WriteLog("Zed.log", 20 * 1024, #1/1/2021#)
        WriteLog("x.log~", 5 * 1024, #1/1/2020#)
        WriteLog("w.log~", 9 * 1024, #1/1/2019#)
        Dim f As CSD_Form = StartProgram()
        Fire(f.panelErrorLogsOff, "OnClick", EventArgs.Empty)
        Assert.True(HeaderTakesClicks(f.lvErrorLogs))
        Assert.Equal("1,100 KB", f.lvErrorLogs.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "big.log").SubItems(1).Text)

        ' One click on the size column sorts the backups list as well: Zed, small, big here, and x
        ' before w.
        Fire(f.lvErrorLogs, "OnColumnClick", New ColumnClickEventArgs(1))
        Assert.Equal(New String() {"Zed.log", "small.log", "big.log"}, Names(f.lvErrorLogs))
        Assert.Equal(New String() {"x.log~", "w.log~"}, Names(f.lvErrorLogBackUps))
        Fire(f.lvErrorLogs, "OnColumnClick", New ColumnClickEventArgs(2))
        Assert.Equal(New String() {"small.log", "big.log", "Zed.log"}, Names(f.lvErrorLogs))
        Assert.Equal(New String() {"w.log~", "x.log~"}, Names(f.lvErrorLogBackUps))
        f.btnErrorLogBackUps.PerformClick()
        Assert.True(HeaderTakesClicks(f.lvErrorLogBackUps))
        ' The name sort ignores case, so "Zed.log" comes after "small.log". A click on the
        ' backups' header also re-sorts the logs list.
        Fire(f.lvErrorLogBackUps, "OnColumnClick", New ColumnClickEventArgs(0))
        Assert.Equal(New String() {"big.log", "small.log", "Zed.log"}, Names(f.lvErrorLogs))
        Assert.Equal(New String() {"w.log~", "x.log~"}, Names(f.lvErrorLogBackUps))
    End Sub

    ' Job: Enter or a double click opens the selected log (a persistent one from its subfolder).
    <Fact>
    Public Sub EnterOrDoubleClickOpensTheSelectedLog()
        WriteLog("a.log", 10, #1/2/2020#)
        WriteLog("Persistent/p.plog", 10, #1/2/2020#)
        Dim opened As String = FakeOpener()
        Dim f As CSD_Form = StartProgram()
        Fire(f.panelErrorLogsOff, "OnClick", EventArgs.Empty)
        ' Enter with nothing selected, and Down on its own, must open nothing. Only the Enter
        ' after a selection counts.
        Fire(f.lvErrorLogs, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        f.lvErrorLogs.Items(0).Selected = True
        Fire(f.lvErrorLogs, "OnKeyDown", New KeyEventArgs(Keys.Down))
        Fire(f.lvErrorLogs, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        f.btnPersistentLogs.PerformClick()
        f.lvPersistentLogs.Items(0).Selected = True
        Fire(f.lvPersistentLogs, "OnDoubleClick", EventArgs.Empty)
        ' Exactly these two paths are expected, in order. The persistent log opens from its
        ' Persistent subfolder.
        Assert.Equal(New String() {Path.Combine(mDir, "Logs", "a.log"), Path.Combine(mDir, "Logs", "Persistent", "p.plog")}, WaitForLines(opened, 2))
    End Sub

    ' Job: the Diagnostics and Calibration launchers start the suite's programs from InstallPath.
    <Fact>
    Public Sub LaunchersStartTheSuitesPrograms()
        Dim f As CSD_Form = StartProgram()
        Dim install As String = CStr(GetGems("", "InstallPath"))
        Fire(f.panelDiagnosticsOff, "OnClick", EventArgs.Empty)
        Dim launches As New List(Of Object()) From {
            New Object() {f.btnShutterControllerDiag_Locus, "ShutterController.exe"},
            New Object() {f.btnServoRotationAppDiag, "ServoRotationApp.exe"},
            New Object() {f.btnSRIXRayAppDiag, "SRI_XRay_App.exe"},
            New Object() {f.btnXRayCameraShutterInterfaceDiag, "XRay_Shutter_CameraInterface_App.exe"},
            New Object() {f.btnMotorControllerDiag_Locus, "X_Ray_Controller.exe"}}
        ' An answers.Count of 0 afterwards means none of the launches raised a message box.
        Using answers As New MessageBoxAnswerer("OK")
            For Each launch As Object() In launches
                Dim program As String = install & "/" & CStr(launch(1))
                CType(launch(0), Button).PerformClick()
                ' The started programs are killed before the assertion, so a failure doesn't leave
                ' them running.
                Dim pids As List(Of Integer) = Started(program)
                For Each pid As Integer In pids
                    Process.GetProcessById(pid).Kill()
                Next
                Assert.True(pids.Count = 1, program & " was not started")
            Next
            Assert.Equal(0, answers.Count)
        End Using
    End Sub

    ' A program that isn't installed gives CSD's message naming the button.
    <Fact>
    Public Sub MissingProgramIsReported()
        ' Pointing InstallPath at the empty test folder makes every program missing.
        SetValue("", "InstallPath", mDir)
        Dim f As CSD_Form = StartProgram()
        Fire(f.panelCalibrationOff, "OnClick", EventArgs.Empty)
        Using answers As New MessageBoxAnswerer("OK", "OK", "OK")
            f.btnTransGen.PerformClick()
            f.btnStitchCalibTool.PerformClick()
            f.btnShutterController_Locus.PerformClick()
            ' The messages come back in click order, each naming its button's program.
            Assert.Equal(New String() {"Transform Generator could not be found.", "Stitching Calibration Tool could not be found.", "Shutter Controller could not be found."}, answers.Texts.ToArray())
            Assert.Equal(New String() {"Error", "Error", "Error"}, answers.Captions.ToArray())
        End Using
    End Sub
End Class
