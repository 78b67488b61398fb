' One test per job of the specimen browser, run as a user runs it: the form started on a copy of the
' test tree, its buttons clicked and its handlers raised, the labels, lists, files and started programs read.
Imports AxMSComctlLib
Imports eXploreSpecimenBrowser

Public Class JobTests
    Inherits BrowserTest

    ' Job: browse the tree of specimens and scans (Brights, Corrected and Volumes not descended).
    <Fact>
    Public Sub BrowsesTheTreeOfSpecimensAndScans()
        Start()
        Assert.Equal(1, Browser.TreeView.Nodes.Count)
        Assert.True(Node(Data).IsExpanded)
        Assert.Equal({"Mouse12", "Rat7"}, Texts(Node(Data).Nodes))
        Assert.Equal({"Lungs, two beds", "Mouse 12 whole body"}, Texts(Node(Data, "Mouse12").Nodes))
        Assert.Equal({"1) Lungs, two beds", "2) Lungs, two beds"}, Texts(Node(Data, "Mouse12", "Lungs, two beds").Nodes))
        Assert.Empty(Texts(Node(Data, "Mouse12", "Mouse 12 whole body").Nodes))
        Assert.Equal(Path.Combine(Data, "Mouse12", "1"), CStr(Node(Data, "Mouse12", "Mouse 12 whole body").Tag))
    End Sub

    ' Job: select a scan: its description, parameters, bed position, disk use and free space, volumes.
    <Fact>
    Public Sub SelectingAScanShowsItsDescriptionParametersDiskAndVolumes()
        Start()
        SelectNode(Data, "Mouse12", "Mouse 12 whole body")
        Assert.Equal("Mouse12", Browser.lblSubjectName.Text)
        Assert.Equal("Mouse 12 whole body", Browser.lblSubjectDescription.Text)
        Assert.Equal("Locus SP", Browser.lblSystemType.Text)
        Assert.Equal("Whole body 90um", Browser.lblProtocolName.Text)
        Assert.Equal("10:15:32 AM", Browser.lblTime.Text)
        Assert.Equal("80 kV", Browser.lblKV.Text)
        Assert.Equal("450 uA", Browser.lblMA.Text)
        Assert.Equal("360", Browser.lblNumberOfViews.Text)
        Assert.Equal("2000 ms", Browser.lblExposureTime.Text)
        Assert.Equal("0 mm", Browser.lblBedPosition.Text)
        Assert.Equal(Path.Combine(Data, "Mouse12", "1"), Browser.lblDiskLocation.Text)
        Assert.Matches("^[0-9,]+ KB$", Browser.lblDiskSpaceUsed.Text)
        Assert.Matches("^[0-9,]+ KB$", Browser.lblDiskSpaceFree.Text)
        Assert.EndsWith(" %", Browser.lblDiskPercentFree.Text)
        Assert.Equal({"mini_vol.vff", "vol_full.vff"}, Volumes())
        Assert.Equal(Path.Combine(Data, "Mouse12", "1", "Volumes", "mini_vol.vff"), Browser.lvVolumes.FindItem("mini_vol.vff").Key.Replace("\", "/"))
        Assert.True(Browser.cmdTORBETORBeam.Visible)
    End Sub

    ' Job: open a volume with Enter or a double-click (the desktop's opener, here a recorder on the PATH).
    <Fact>
    Public Sub EnterAndDoubleClickOpenTheVolume()
        Dim opener As String = Recorder(Path.Combine(Work, "bin", "xdg-open"))
        OnPath(Path.Combine(Work, "bin"))
        Start()
        SelectNode(Data, "Mouse12", "Mouse 12 whole body")
        SelectVolume("mini_vol.vff")
        Raise(Browser, "lvVolumes_KeyDownEvent", New ListViewEvents_KeyDownEvent(13, 0))
        Assert.Equal(Path.Combine(Data, "Mouse12", "1", "Volumes", "mini_vol.vff"), Recorded(opener))
        File.Delete(opener & ".args")
        SelectVolume("vol_full.vff")
        Raise(Browser, "lvVolumes_DblClick", EventArgs.Empty)
        Assert.Equal(Path.Combine(Data, "Mouse12", "1", "Volumes", "vol_full.vff"), Recorded(opener))
    End Sub

    ' Job: rename a volume by editing its label: the file is renamed and the list shows and selects it.
    <Fact>
    Public Sub EditingAVolumesLabelRenamesTheFile()
        Start()
        SelectNode(Data, "Mouse12", "Mouse 12 whole body")
        SelectVolume("mini_vol.vff")
        Raise(Browser, "lvVolumes_AfterLabelEdit", New ListViewEvents_AfterLabelEditEvent(0, "lungs.vff"))
        Dim folder As String = Path.Combine(Data, "Mouse12", "1", "Volumes")
        Assert.True(File.Exists(Path.Combine(folder, "lungs.vff")))
        Assert.False(File.Exists(Path.Combine(folder, "mini_vol.vff")))
        Assert.Equal({"lungs.vff", "vol_full.vff"}, Volumes())
        Assert.Equal("lungs.vff", Browser.lvVolumes.SelectedItem.Text)
    End Sub

    ' Job: F5 in the volume list reads the selected scan again.
    <Fact>
    Public Sub F5ReadsTheSelectedScanAgain()
        Start()
        SelectNode(Data, "Mouse12", "Mouse 12 whole body")
        File.WriteAllText(Path.Combine(Data, "Mouse12", "1", "Description.txt"), "Mouse 12 again" & vbCrLf)
        Raise(Browser, "lvVolumes_KeyDownEvent", New ListViewEvents_KeyDownEvent(116, 0))
        Assert.Equal("Mouse 12 again", Browser.lblSubjectDescription.Text)
    End Sub

    ' Job: the file watcher keeps the volume list up to date.
    <Fact>
    Public Sub TheVolumeListFollowsTheFolder()
        Start()
        SelectNode(Data, "Mouse12", "Mouse 12 whole body")
        Dim folder As String = Path.Combine(Data, "Mouse12", "1", "Volumes")
        File.Copy(Path.Combine(folder, "vol_full.vff"), Path.Combine(folder, "recon2.vff"))
        Assert.True(PumpUntil(Function() Volumes().Contains("recon2.vff"), 5))
        File.Delete(Path.Combine(folder, "vol_full.vff"))
        Assert.True(PumpUntil(Function() Not Volumes().Contains("vol_full.vff"), 5))
        Assert.Equal({"mini_vol.vff", "recon2.vff"}, Volumes())
    End Sub

    ' Job: Refresh builds the tree again from the disk and empties the volume list.
    <Fact>
    Public Sub RefreshBuildsTheTreeAgain()
        Start()
        SelectNode(Data, "Mouse12", "Mouse 12 whole body")
        Directory.CreateDirectory(Path.Combine(Data, "Hamster3", "1"))
        File.WriteAllText(Path.Combine(Data, "Hamster3", "1", "Description.txt"), "Hamster heart" & vbCrLf)
        Browser.cmdRefresh.PerformClick()
        Assert.NotNull(Node(Data, "Hamster3", "Hamster heart"))
        Assert.Equal(1, Browser.TreeView.Nodes.Count)
        Assert.Empty(Volumes())
    End Sub

    ' Job: Explore shows the selected folder in the file manager (found on the PATH as "explorer").
    <Fact>
    Public Sub ExploreOpensTheFolderInTheFileManager()
        Dim explorer As String = Recorder(Path.Combine(Work, "bin", "explorer"))
        OnPath(Path.Combine(Work, "bin"))
        Start()
        SelectNode(Data, "Rat7", "Rat 7 knee")
        Browser.cmdExplore.PerformClick()
        Assert.Equal("/e," & Path.Combine(Data, "Rat7", "1"), Recorded(explorer))
    End Sub

    ' Job: Queue Manager starts the program of the registry's Recon\QueueManagerExe.
    <Fact>
    Public Sub QueueManagerStartsTheQueueManager()
        Dim queue As String = Recorder(Path.Combine(Work, "app", "ReconJobManager.exe"))
        SetValue("Recon", "QueueManagerExe", queue)
        Start()
        Browser.cmdQueueManager.PerformClick()
        Assert.Equal("", Recorded(queue))
    End Sub

    ' Job: the reconstruction button starts Recon\ReconInterfaceExe on the selected scan's evolver.log.
    <Fact>
    Public Sub ReconstructionStartsTheReconInterfaceOnTheScansLog()
        Dim recon As String = Recorder(Path.Combine(Work, "app", "ReconInterface.exe"))
        SetValue("Recon", "ReconInterfaceExe", recon)
        Start()
        SelectNode(Data, "Mouse12", "Lungs, two beds", "2) Lungs, two beds")
        Browser.cmdTORBETORBeam.PerformClick()
        Assert.Equal(Path.Combine(Data, "Mouse12", "2", "2", "evolver.log"), Recorded(recon))
    End Sub

    ' Job: New Scan starts Evolver from Evolver\AppPath and turns itself off.
    <Fact>
    Public Sub NewScanStartsEvolver()
        Dim evolver As String = Recorder(Path.Combine(Work, "app", "Evolver.exe"))
        SetValue("Evolver", "AppPath", Path.Combine(Work, "app"))
        Start()
        Browser.btnNewScan.PerformClick()
        Assert.Equal("", Recorded(evolver))
        Assert.False(Browser.btnNewScan.Enabled)
    End Sub

    ' Job: New Scan is off for as long as Evolver runs (the timer looks each second).
    <Fact>
    Public Sub NewScanIsOffWhileEvolverRuns()
        Start()
        Dim running As Process = RunAs(Path.Combine(Work, "Evolver"))
        Try
            Assert.True(PumpUntil(Function() Not Browser.btnNewScan.Enabled, 3))
        Finally
            running.Kill()
            running.WaitForExit()
        End Try
        Assert.True(PumpUntil(Function() Browser.btnNewScan.Enabled, 3))
    End Sub

    ' Job: the Folders dialog adds and removes search paths, saved in the registry, and the tree follows.
    <Fact>
    Public Sub FoldersDialogAddsAndRemovesSearchPaths()
        Dim more As String = Path.Combine(Work, "More")
        Directory.CreateDirectory(Path.Combine(more, "Gerbil1", "1"))
        Start()
        Using dialog As New FoldersDialogDriver(Sub(d)
                                                    d.DirBox.Path = more
                                                    d.cmdAdd.PerformClick()
                                                End Sub)
            Browser.cmdFolders.PerformClick()
            Assert.True(dialog.Done)
        End Using
        Assert.Equal(more & ";", GetGems("SpecimenBrowser", "SearchPath"))
        Assert.Equal(2, Browser.TreeView.Nodes.Count)
        Assert.NotNull(Node(more, "Gerbil1", "1"))

        Using dialog As New FoldersDialogDriver(Sub(d)
                                                    d.listBox.SelectedIndex = 0
                                                    d.cmdRemove.PerformClick()
                                                End Sub)
            Browser.cmdFolders.PerformClick()
            Assert.True(dialog.Done)
        End Using
        Assert.Equal("", GetGems("SpecimenBrowser", "SearchPath"))
        Assert.Equal(1, Browser.TreeView.Nodes.Count)
    End Sub

    ' Job: the three tabs each show their own content, in the same place inside the group box.
    <Fact>
    Public Sub EachTabShowsItsOwnContent()
        Start()
        Browser.btnVolumes.PerformClick()
        Assert.True(Browser.panelVolumes.Visible)
        Assert.False(Browser.panelScanInfo.Visible Or Browser.panelDiskInfo.Visible)
        Assert.True(Browser.lvVolumes.Visible)
        Browser.btnDiskInfo.PerformClick()
        Assert.True(Browser.panelDiskInfo.Visible)
        Assert.False(Browser.panelScanInfo.Visible Or Browser.panelVolumes.Visible)
        Assert.True(Browser.lblDiskLocation.Visible And Browser.lblDiskSpaceFree.Visible)
        Browser.btnScanInfo.PerformClick()
        Assert.True(Browser.panelScanInfo.Visible)
        Assert.False(Browser.panelVolumes.Visible Or Browser.panelDiskInfo.Visible)
        Assert.True(Browser.lblSystemType.Visible And Browser.lblMA.Visible And Browser.lblExposureTime.Visible)
        For Each panel As Panel In {Browser.panelScanInfo, Browser.panelVolumes, Browser.panelDiskInfo}
            Assert.Same(Browser.gbxInfo, panel.Parent)
            Assert.Equal(Browser.panelScanInfo.Location, panel.Location)
            Assert.True(panel.Top < Browser.gbxInfo.Height And panel.Right <= Browser.gbxInfo.Width)
        Next
        Assert.Same(Browser, Browser.TreeView.Parent)
        Assert.Same(Browser, Browser.cmdQuit.Parent)
        Assert.Same(Browser.panelGE, Browser.btnNewScan.Parent)
    End Sub

    ' A copy of sleep at file, running (its process is named by the file once it has started it).
    Friend Shared Function RunAs(ByVal file As String) As Process
        IO.File.Copy("/bin/sleep", file)
        Process.Start("chmod", "+x """ & file & """").WaitForExit()
        RunAs = Process.Start(file, "60")
        Dim pid As Integer = RunAs.Id
        PumpUntil(Function() IO.File.ReadAllText("/proc/" & pid & "/cmdline").StartsWith(file), 5)
    End Function
End Class

' Works the Folders dialog while it is shown: does the given steps, then clicks Close.
Public Class FoldersDialogDriver
    Implements IDisposable

    Private WithEvents mTimer As New Timer With {.Interval = 50}
    Private ReadOnly mSteps As Action(Of formFolders)
    Public Done As Boolean

    Friend Sub New(ByVal steps As Action(Of formFolders))
        mSteps = steps
        mTimer.Start()
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        For Each f As Form In Application.OpenForms
            If TypeOf f Is formFolders AndAlso f.Visible AndAlso Not Done Then
                Done = True
                mTimer.Stop()
                mSteps(CType(f, formFolders))
                CType(f, formFolders).cmdClose.PerformClick()
                Exit Sub
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Stop()
        mTimer.Dispose()
    End Sub
End Class
