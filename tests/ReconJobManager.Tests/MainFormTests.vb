Imports System.IO
Imports System.Reflection
Imports Xunit
Imports ReconJobManager

' Drives the reconstruction job manager as a user runs it: its queue is a file of the test's own
' (named by Recon\QueueFileName, as ReconInterface appends to it), server jobs go to the
' reconstruction server stand-in (localhost:8000, started by build.sh), local jobs run the engine
' from the program's folder.
Public Class MainFormTests
    Implements IDisposable

    Private ReadOnly mForms As New List(Of Form)
    Private ReadOnly mSaved As New List(Of Object())
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "ReconJobManager.Tests." & Guid.NewGuid().ToString("N"))
    Private ReadOnly mQueue As String = Path.Combine(mDir, "Queue.txt")
    Private ReadOnly mOldPath As String = Environment.GetEnvironmentVariable("PATH")

    Public Sub New()
        Directory.CreateDirectory(mDir)
        mSaved.Add(New Object() {"Recon", "QueueFileName", SetGems("Recon", "QueueFileName", mQueue)})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In mForms
            f.Dispose()
        Next
        For i As Integer = mSaved.Count - 1 To 0 Step -1
            SetGems(CStr(mSaved(i)(0)), CStr(mSaved(i)(1)), mSaved(i)(2))
        Next
        Environment.SetEnvironmentVariable("PATH", mOldPath)
        Directory.Delete(mDir, True)
    End Sub

    Private Function Vol(ByVal name As String) As String
        Return Path.Combine(mDir, name)
    End Function

    ' A server job: "1 1 host port volume" and the command line the server runs.
    Private Function ServerJob(ByVal name As String, Optional ByVal host As String = "127.0.0.1", Optional ByVal port As Integer = 8000) As String
        Return "1 1 " & host & " " & port & " " & Vol(name) & vbCrLf & " -o """ & Vol(name & ".vff") & """ -c 4 -d 4 -e 2" & vbCrLf
    End Function

    Private Sub WriteQueue(ByVal ParamArray jobs() As String)
        File.WriteAllText(mQueue, String.Join("", jobs))
    End Sub

    ' Starts the program's form as its Main does (it is then the default instance).
    Private Function StartProgram() As MainForm
        Dim f As New MainForm
        mForms.Add(f)
        MainForm.DefInstance = f
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Function Items(ByVal f As MainForm) As String()
        Return f.lstQueue.Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToArray()
    End Function

    ' A VFF volume of 4 x 4 x nz 16-bit elements, as the engine writes one half.
    Private Shared Sub WriteHalf(ByVal file As String, ByVal nz As Integer)
        Dim header As String = "ncaa" & vbLf & "rank=3;" & vbLf & "bits=16;" & vbLf & "size=4 4 " & nz & ";" & vbLf & ChrW(12) & vbLf
        Dim bytes As New List(Of Byte)(Text.Encoding.ASCII.GetBytes(header))
        bytes.AddRange(New Byte(4 * 4 * nz * 2 - 1) {})
        IO.File.WriteAllBytes(file, bytes.ToArray())
    End Sub

    Private Shared Function VffSize(ByVal file As String) As String
        For Each line As String In IO.File.ReadAllText(file).Split(ChrW(10))
            If line.StartsWith("size=") Then Return line.Substring(5).TrimEnd(";"c)
        Next
        Return ""
    End Function

    Private Function ReconInfo(ByVal f As MainForm, ByVal index As Integer, ByVal field As String) As Object
        Dim info As Array = CType(GetType(MainForm).GetField("ReconInfo", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Array)
        Dim job As Object = info.GetValue(index)
        Return job.GetType().GetField(field).GetValue(job)
    End Function

    ' Job: the queued jobs are listed, a two-CPU volume with ".vff".
    <Fact>
    Public Sub ShowsTheQueuedJobs()
        WriteQueue(ServerJob("a"), "2 1 " & Vol("b") & vbCrLf & "x -o 1" & vbCrLf & "y -o 2" & vbCrLf, "1 1 localhost 8000 " & Vol("c") & vbCrLf & "z" & vbCrLf)
        Dim f As MainForm = StartProgram()
        Assert.Equal(New String() {Vol("a"), Vol("b") & ".vff", Vol("c")}, Items(f))
    End Sub

    ' The header chooses where a job runs and how many command lines follow it.
    <Fact>
    Public Sub HeaderChoosesServerOrLocalAndLineCount()
        WriteQueue("1 1 LocalHost 8000 " & Vol("a") & vbCrLf & "one" & vbCrLf,
                   "2 2 remote 70000 " & Vol("b") & vbCrLf & "1" & vbCrLf & "2" & vbCrLf & "3" & vbCrLf & "4" & vbCrLf,
                   "1 2 " & Vol("c") & vbCrLf & "5" & vbCrLf & "6" & vbCrLf)
        Dim f As MainForm = StartProgram()
        Assert.Equal(3, f.lstQueue.Items.Count)
        Assert.True(CBool(ReconInfo(f, 0, "bDOS_BOX")))
        Assert.False(CBool(ReconInfo(f, 1, "bDOS_BOX")))
        Assert.True(CBool(ReconInfo(f, 2, "bDOS_BOX")))
        Assert.Equal(New String() {"1", "2", "3", "4"}, CType(ReconInfo(f, 1, "sCommandLines"), String()))
        Assert.Equal(CShort(0), CShort(ReconInfo(f, 1, "iPortNumber")))
        Assert.Equal(New String() {"5", "6"}, CType(ReconInfo(f, 2, "sCommandLines"), String()))
    End Sub

    ' Job: GO runs every job on the reconstruction server, showing its progress until done.
    <Fact>
    Public Sub GoRunsTheJobsOnTheServer()
        WriteQueue(ServerJob("a"), ServerJob("b"))
        Dim f As MainForm = StartProgram()
        Using answers As New MessageBoxAnswerer("OK")
            f.cmdStart.PerformClick()
            Assert.Equal(1, answers.Count)
        End Using
        Assert.Equal("4 4 2", VffSize(Vol("a.vff")))
        Assert.Equal("4 4 2", VffSize(Vol("b.vff")))
        Assert.Equal("Finished", f.txtCurrentProcess.Text)
        Assert.Equal("Finished", f.lblStatusMessage.Text)
        Assert.Equal(100, f.ProgressBar.Value)
        Assert.Equal("100 % - Reconstruction Job Manager", f.Text)
        Assert.True(f.cmdStart.Enabled)
        Assert.False(f.cmdStop.Enabled)
    End Sub

    ' Job: GO runs a two-CPU job locally in pairs of command lines and merges each pair's halves
    ' (one volume per iteration), deleting the temporary files.
    <Fact>
    Public Sub GoMergesTheHalvesOfALocalJob()
        Dim lines As String = ""
        For i As Integer = 0 To 3
            lines &= "evsbeam.exe -O " & Vol(i & ".done") & " -o " & Vol(i & ".vff") & " -c 4 -d 4 -e 2" & vbCrLf
            WriteHalf(Vol(i & ".done"), 2)
            WriteHalf(Vol(i & ".vff"), 2 + i)
        Next
        WriteQueue("2 2 " & Vol("v") & vbCrLf & lines)
        Dim f As MainForm = StartProgram()
        Using answers As New MessageBoxAnswerer("OK")
            f.cmdStart.PerformClick()
        End Using
        Assert.Equal("4 4 5", VffSize(Vol("v.0.vff")))
        Assert.Equal("4 4 9", VffSize(Vol("v.1.vff")))
        For i As Integer = 0 To 3
            Assert.False(File.Exists(Vol(i & ".done")))
            Assert.False(File.Exists(Vol(i & ".vff")))
        Next
        Assert.Equal("Finished", f.txtCurrentProcess.Text)
    End Sub

    ' A pair whose second -O output is missing is not merged and its files stay.
    <Fact>
    Public Sub PairWithoutBothOutputsIsNotMerged()
        WriteHalf(Vol("0.done"), 2)
        WriteHalf(Vol("0.vff"), 2)
        WriteHalf(Vol("1.vff"), 2)
        WriteQueue("2 1 " & Vol("v") & vbCrLf & "evsbeam.exe -O " & Vol("0.done") & " -o " & Vol("0.vff") & vbCrLf & "evsbeam.exe -O " & Vol("1.done") & " -o " & Vol("1.vff") & vbCrLf)
        Dim f As MainForm = StartProgram()
        Using answers As New MessageBoxAnswerer("OK")
            f.cmdStart.PerformClick()
        End Using
        Assert.False(File.Exists(Vol("v.vff")))
        Assert.True(File.Exists(Vol("0.done")) And File.Exists(Vol("0.vff")) And File.Exists(Vol("1.vff")))
    End Sub

    ' Job: STOP during a server job stops it and ends the run; later jobs don't start.
    <Fact>
    Public Sub StopEndsTheRun()
        WriteQueue(ServerJob("a"), ServerJob("b"))
        Dim f As MainForm = StartProgram()
        Dim stopper As New Timer With {.Interval = 100}
        AddHandler stopper.Tick, Sub()
                                     If f.lblStatusMessage.Text <> "running" Then Return
                                     stopper.Stop()
                                     f.cmdStop.PerformClick()
                                 End Sub
        Using answers As New MessageBoxAnswerer("OK")
            stopper.Start()
            f.cmdStart.PerformClick()
        End Using
        Pump(4000)
        Assert.False(File.Exists(Vol("a.vff")))
        Assert.False(File.Exists(Vol("b.vff")))
        Assert.Equal("", f.lblStatusMessage.Text)
        Assert.Equal("0 %", f.lblPercentDone.Text)
        Assert.True(f.cmdStart.Enabled)
        Assert.False(f.cmdStop.Enabled)
    End Sub

    ' A server that answers a job's status with a number ends the whole run.
    <Fact>
    Public Sub RejectedServerJobEndsTheRun()
        WriteQueue("1 1 127.0.0.1 8000 " & Vol("a") & vbCrLf & " -c 4" & vbCrLf, ServerJob("b"))
        Dim f As MainForm = StartProgram()
        Using answers As New MessageBoxAnswerer("OK")
            f.cmdStart.PerformClick()
        End Using
        Pump(4000)
        Assert.False(File.Exists(Vol("b.vff")))
        Assert.True(f.cmdStart.Enabled)
    End Sub

    ' Where no server answers, the job runs locally instead.
    <Fact>
    Public Sub NoServerRunsTheJobLocally()
        WriteQueue(ServerJob("a", "127.0.0.1", 8999))
        Dim f As MainForm = StartProgram()
        Using answers As New MessageBoxAnswerer("OK")
            f.cmdStart.PerformClick()
            Assert.Equal(1, answers.Count)
        End Using
        Assert.Equal("Finished", f.txtCurrentProcess.Text)
        Assert.Equal(0, f.ProgressBar.Value)
        Assert.False(File.Exists(Vol("a.vff")))
    End Sub

    ' An empty queue is reported at start and at GO, which gives GO back; Cancel at the disk space
    ' warning runs nothing.
    <Fact>
    Public Sub EmptyQueueAndCancelRunNothing()
        Dim f As MainForm
        Using answers As New MessageBoxAnswerer("OK", "OK")
            f = StartProgram()
            f.cmdStart.PerformClick()
            Assert.Equal(New String() {"The are no reconstruction jobs in the Queue.", "There are no jobs in the Queue."}, answers.Texts.ToArray())
        End Using
        Assert.True(f.cmdStart.Enabled)
        Assert.False(f.cmdStop.Enabled)
        WriteQueue(ServerJob("a"))
        f = StartProgram()
        Using answers As New MessageBoxAnswerer("Cancel")
            f.cmdStart.PerformClick()
            Assert.Equal(1, answers.Count)
        End Using
        Pump(4000)
        Assert.False(File.Exists(Vol("a.vff")))
        Assert.True(f.cmdStart.Enabled)
        Assert.False(f.cmdStop.Enabled)
    End Sub

    ' Job: Remove Selected takes the selected job out of the list and the queue file.
    <Fact>
    Public Sub RemoveSelectedTakesTheJobOutOfTheQueue()
        WriteQueue(ServerJob("a"), ServerJob("b"), ServerJob("c"))
        Dim f As MainForm = StartProgram()
        f.lstQueue.SelectedIndex = 1
        f.cmdRemoveItem.PerformClick()
        Assert.Equal(New String() {Vol("a"), Vol("c")}, Items(f))
        Assert.Equal((ServerJob("a") & ServerJob("c")).Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries), File.ReadAllLines(mQueue))
        Assert.False(File.Exists(mQueue & "~"))
        For i As Integer = 1 To 2
            Pump(1500)
            f.lstQueue.SelectedIndex = 0
            f.cmdRemoveItem.PerformClick()
        Next
        Assert.Empty(Items(f))
        Assert.False(File.Exists(mQueue))
    End Sub

    ' Rule: a removal keeps every command line (CPUs times iterations) of the jobs that stay.
    <Fact>
    Public Sub RemoveSelectedKeepsEveryLineOfTheOtherJobs()
        Dim jobA As String = "2 1 127.0.0.1 8000 " & Vol("a") & vbCrLf & "1" & vbCrLf & "2" & vbCrLf
        WriteQueue(jobA, ServerJob("b"), ServerJob("c"))
        Dim f As MainForm = StartProgram()
        f.lstQueue.SelectedIndex = 1
        f.cmdRemoveItem.PerformClick()
        Assert.Equal((jobA & ServerJob("c")).Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries), File.ReadAllLines(mQueue))
    End Sub

    ' Job: Remove All (after OK) deletes the queue and empties the list; GO is then disabled.
    <Fact>
    Public Sub RemoveAllDeletesTheQueue()
        WriteQueue(ServerJob("a"), ServerJob("b"))
        Dim f As MainForm = StartProgram()
        Using answers As New MessageBoxAnswerer("Cancel")
            f.cmdRemoveAll.PerformClick()
        End Using
        Assert.Equal(2, f.lstQueue.Items.Count)
        Assert.True(File.Exists(mQueue))
        Using answers As New MessageBoxAnswerer("OK", "OK")
            f.cmdRemoveAll.PerformClick()
            Assert.Empty(Items(f))
            Assert.False(File.Exists(mQueue))
            Pump(1500)
        End Using
        Assert.False(f.cmdStart.Enabled)
    End Sub

    ' Job: a change of the queue file (a job appended by ReconInterface) reloads the list.
    <Fact>
    Public Sub ChangedQueueIsReloaded()
        WriteQueue(ServerJob("a"))
        Dim f As MainForm = StartProgram()
        Pump(1500)
        Assert.Equal(New String() {Vol("a")}, Items(f))
        File.AppendAllText(mQueue, ServerJob("b"))
        File.SetLastWriteTime(mQueue, Date.Now.AddSeconds(5))
        Pump(2500)
        Assert.Equal(New String() {Vol("a"), Vol("b")}, Items(f))
    End Sub

    ' Job: a double click on "Processing Files:" opens the queue in Notepad.
    <Fact>
    Public Sub DoubleClickOpensTheQueueInNotepad()
        Dim bin As String = Path.Combine(mDir, "bin")
        Dim opened As String = Path.Combine(mDir, "opened.txt")
        Directory.CreateDirectory(bin)
        File.WriteAllText(Path.Combine(bin, "Notepad.exe"), "#!/bin/sh" & vbLf & "echo ""$1"" > '" & opened & "'" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(bin, "Notepad.exe") & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", bin & ":" & mOldPath)
        WriteQueue(ServerJob("a"))
        Dim f As MainForm = StartProgram()
        Raise(f, "lblProcessing_DoubleClick")
        PumpUntil(Function() File.Exists(opened), 10)
        Assert.Equal(mQueue, File.ReadAllText(opened).TrimEnd())
    End Sub

    ' Job: Quit closes the program.
    <Fact>
    Public Sub QuitClosesTheProgram()
        WriteQueue(ServerJob("a"))
        Dim f As MainForm = StartProgram()
        f.cmdQuit.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub
End Class
