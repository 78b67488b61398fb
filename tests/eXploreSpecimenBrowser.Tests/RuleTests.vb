' The rules, branches and error paths the browser's jobs rest on: reading Parameters.txt and VFF
' headers, the scan details shown, the volume list, the tree, the search paths and the launches.
Imports AxMSComctlLib
Imports eXploreSpecimenBrowser

Public Class RuleTests
    Inherits BrowserTest

    Private Function WriteFile(ByVal name As String, ByVal text As String) As String
        Directory.CreateDirectory(Work)
        WriteFile = Path.Combine(Work, name)
        File.WriteAllText(WriteFile, text)
    End Function

    ' Parameters.txt: a name ends at the first colon, a value at ";", a value that is no number leaves
    ' its field 0, other names are collected, and nothing after the first empty line is read.
    <Fact>
    Public Sub ParametersFileRules()
        Dim file As String = WriteFile("Parameters.txt", "System:   RS-9" & vbCrLf & "Time:     12:30:00" & vbCrLf &
            "kVp:      high" & vbCrLf & "uA:       450; set by hand" & vbCrLf & "Filter:   Al 0.5mm" & vbCrLf &
            "Exposure Time (ms):  2000" & vbCrLf & vbCrLf & "Protocol: after the gap" & vbCrLf)
        Dim p As New ReadParametersFile.ParametersTxt
        Assert.Equal(0, ReadParametersFile.ReadParametersTxtFile(file, p))
        Assert.Equal("RS-9", p.strSystemType)
        Assert.Equal("12:30:00", p.strTime)
        Assert.Equal(0S, p.iKV)
        Assert.Equal(450S, p.iMA)
        Assert.Equal(2000S, p.iExposureTime)
        Assert.Equal("Filter: " & vbTab & "Al 0.5mm" & vbNewLine, p.strOther)
        Assert.Equal("", p.strProtocolName)
        Assert.Equal(-1, ReadParametersFile.ReadParametersTxtFile(Path.Combine(Work, "none.txt"), p))
    End Sub

    ' VFF headers: sizes and origins by rank, the yyyymmdd date, a rank written with spaces (then no
    ' size), a missing file, and a file without the form feed line that ends a header.
    <Fact>
    Public Sub VffHeaderRules()
        Dim h As New ReadVFFHeader.VFFHeader
        Assert.Equal(0, ReadVFFHeader.ReadTheVFFHeader(h, Path.Combine(Data, "Mouse12", "1", "Volumes", "vol_full.vff")))
        Assert.Equal({3, 4, 4, 3, 16}, {CInt(h.iRank), h.lSizeX, h.lSizeY, h.lSizeZ, h.lBits})
        Assert.Equal(0.05, h.dElementSize)
        Assert.Equal("Mouse 12 full", h.strTitle)
        Assert.Equal(New Date(2008, 3, 4), h.daDate)

        Dim flat As String = WriteFile("flat.vff", "ncaa" & vbLf & "rank=2;" & vbLf & "size=8 6;" & vbLf & "origin=1.5 2;" & vbLf & vbFormFeed & vbLf)
        Assert.Equal(0, ReadVFFHeader.ReadTheVFFHeader(h, flat))
        Assert.Equal({2, 8, 6, 1}, {CInt(h.iRank), h.lSizeX, h.lSizeY, h.lSizeZ})
        Assert.Equal(1.5, h.dOriginX)

        Dim spaced As String = WriteFile("spaced.vff", "ncaa" & vbLf & "rank = 3;" & vbLf & "size=8 6 2;" & vbLf & vbFormFeed & vbLf)
        Assert.Equal(0, ReadVFFHeader.ReadTheVFFHeader(h, spaced))
        Assert.Equal({0, 0, 0, 0}, {CInt(h.iRank), h.lSizeX, h.lSizeY, h.lSizeZ})

        Assert.Equal(-1, ReadVFFHeader.ReadTheVFFHeader(h, Path.Combine(Work, "none.vff")))

        Dim noEnd As String = WriteFile("noend.vff", "ncaa" & vbLf & "rank=3;" & vbLf & "size=2 2 2;" & vbLf)
        Dim result As Integer = -99
        Dim reader As New Threading.Thread(Sub() result = ReadVFFHeader.ReadTheVFFHeader(h, noEnd)) With {.IsBackground = True}
        reader.Start()
        Assert.True(reader.Join(5000))
        Assert.Equal(0, result)
        Assert.Equal(2, h.lSizeZ)
    End Sub

    ' The system codes RS-9 and MS-8 are shown by name, any other as read; a scan without BedPosition
    ' shows N/A on an MS-8.
    <Fact>
    Public Sub SystemNamesAndBedPosition()
        Start()
        SelectNode(Data, "Mouse12", "Lungs, two beds", "1) Lungs, two beds")
        Assert.Equal("Locus", Browser.lblSystemType.Text)
        Assert.Equal("125.5 mm", Browser.lblBedPosition.Text)
        SelectNode(Data, "Rat7", "Rat 7 knee")
        Assert.Equal("Locus SP", Browser.lblSystemType.Text)
        Assert.Equal("N/A", Browser.lblBedPosition.Text)
        File.WriteAllText(Path.Combine(Data, "Rat7", "1", "Parameters.txt"), "System: eXplore CT 120" & vbCrLf)
        Raise(Browser, "lvVolumes_KeyDownEvent", New ListViewEvents_KeyDownEvent(116, 0))
        Assert.Equal("eXplore CT 120", Browser.lblSystemType.Text)
    End Sub

    ' A folder without Parameters.txt, Description.txt or evolver.log (a subject) shows no scan details
    ' and no reconstruction button; the subject is the node below the root.
    <Fact>
    Public Sub ASubjectShowsNoScanDetails()
        Start()
        SelectNode(Data, "Mouse12", "Mouse 12 whole body")
        SelectNode(Data, "Mouse12")
        Assert.Equal("Mouse12", Browser.lblSubjectName.Text)
        Assert.Equal("", Browser.lblSubjectDescription.Text)
        Assert.Equal("", Browser.lblSystemType.Text)
        Assert.Equal("", Browser.lblKV.Text)
        Assert.Equal("", Browser.lblBedPosition.Text)
        Assert.False(Browser.cmdTORBETORBeam.Visible)
        Assert.Empty(Volumes())
        SelectNode(Data)
        Assert.Equal("eXplore_Data", Browser.lblSubjectName.Text)
    End Sub

    ' The volume list holds the .vff files (any case) of the Volumes folder only, each with its header
    ' as the tip; a file that is no volume is listed without one.
    <Fact>
    Public Sub VolumeListRules()
        Dim folder As String = Path.Combine(Data, "Mouse12", "1", "Volumes")
        File.WriteAllText(Path.Combine(folder, "notes.txt"), "not listed")
        File.Copy(Path.Combine(folder, "vol_full.vff"), Path.Combine(folder, "UPPER.VFF"))
        File.WriteAllText(Path.Combine(folder, "broken.vff"), "no header" & vbLf)
        Start()
        SelectNode(Data, "Mouse12", "Mouse 12 whole body")
        Assert.Equal({"broken.vff", "mini_vol.vff", "UPPER.VFF", "vol_full.vff"}, Volumes().OrderBy(Function(s) s.ToLower()))
        Dim tip As String = Browser.lvVolumes.Items(Browser.lvVolumes.FindItem("vol_full.vff").Key).ToolTipText
        Assert.StartsWith("Mouse 12 full" & vbNewLine & "4 x 4 x 3, 16 bits" & vbNewLine & "Element size: 0.05 mm", tip)
        Assert.Contains("2 x 2 x 2", Browser.lvVolumes.Items(Browser.lvVolumes.FindItem("mini_vol.vff").Key).ToolTipText)
        SelectNode(Data, "Rat7", "Rat 7 knee")
        Assert.Empty(Volumes())
    End Sub

    ' The tree: a scan without Description.txt is named by its folder; Brights is not descended.
    <Fact>
    Public Sub TreeRules()
        Directory.CreateDirectory(Path.Combine(Data, "Rat7", "2", "Brights", "set1"))
        Directory.CreateDirectory(Path.Combine(Data, "Rat7", "1", "Brights", "set1"))
        Start()
        Assert.Equal({"2", "Rat 7 knee"}, Texts(Node(Data, "Rat7").Nodes))
        Assert.Empty(Texts(Node(Data, "Rat7", "Rat 7 knee").Nodes))
        Assert.Empty(Texts(Node(Data, "Rat7", "2").Nodes))
    End Sub

    ' No data folder and no search path: a message and an empty tree.
    <Fact>
    Public Sub NoDataFolderShowsAMessage()
        SetValue("Evolver", "DataPath", Path.Combine(Work, "none"))
        Using boxes As New MessageBoxAnswerer()
            Start()
            Assert.Equal({"The data directory could not be found."}, boxes.Texts)
        End Using
        Assert.Equal(0, Browser.TreeView.Nodes.Count)
    End Sub

    ' Search paths: each entry ends with ";" (text after the last one is ignored); a folder already
    ' listed (in any case) is not added again; Remove with nothing selected changes nothing.
    <Fact>
    Public Sub SearchPathRules()
        Dim more As String = Path.Combine(Work, "More")
        Directory.CreateDirectory(more)
        SetValue("SpecimenBrowser", "SearchPath", more.ToUpper() & ";/b;/c")
        Dim dialog As New formFolders()
        dialog.InitializeMe()
        dialog.Show()
        Assert.Equal({"/b", more.ToUpper()}, dialog.listBox.Items.Cast(Of String)())
        dialog.DirBox.Path = more
        dialog.cmdAdd.PerformClick()
        Assert.Equal(2, dialog.listBox.Items.Count)
        dialog.listBox.SelectedIndex = -1
        dialog.cmdRemove.PerformClick()
        Assert.Equal(2, dialog.listBox.Items.Count)
        Assert.Equal(more.ToUpper() & ";/b;/c", GetGems("SpecimenBrowser", "SearchPath"))
        dialog.listBox.SelectedIndex = 1
        dialog.cmdRemove.PerformClick()
        Assert.Equal("/b;", GetGems("SpecimenBrowser", "SearchPath"))
    End Sub

    ' Launches that cannot start: the reconstruction program or Evolver missing, Evolver already running.
    <Fact>
    Public Sub LaunchErrorPaths()
        SetValue("Recon", "ReconInterfaceExe", Path.Combine(Work, "none.exe"))
        SetValue("Evolver", "AppPath", Path.Combine(Work, "none"))
        Start()
        SelectNode(Data, "Rat7", "Rat 7 knee")
        Using boxes As New MessageBoxAnswerer()
            Browser.cmdTORBETORBeam.PerformClick()
            Browser.btnNewScan.PerformClick()
            Assert.Equal({"Reconstruction Utility software is not installed on this computer.",
                          "Scan Controller software is not installed on this computer."}, boxes.Texts)
        End Using

        Dim evolver As String = Recorder(Path.Combine(Work, "app", "Evolver.exe"))
        SetGems("Evolver", "AppPath", Path.Combine(Work, "app"))
        Dim running As Process = JobTests.RunAs(Path.Combine(Work, "Evolver"))
        Try
            Using boxes As New MessageBoxAnswerer()
                Browser.btnNewScan.PerformClick()
                Assert.Equal({"Evolver is already running."}, boxes.Texts)
            End Using
        Finally
            running.Kill()
            running.WaitForExit()
        End Try
        Assert.False(File.Exists(evolver & ".args"))
    End Sub

    ' A selected scan that has gone from the disk: its details, disk figures and volumes are cleared.
    <Fact>
    Public Sub AScanGoneFromTheDiskIsCleared()
        Start()
        SelectNode(Data, "Mouse12", "Mouse 12 whole body")
        Directory.Delete(Path.Combine(Data, "Mouse12", "1"), True)
        Raise(Browser, "lvVolumes_KeyDownEvent", New ListViewEvents_KeyDownEvent(116, 0))
        Assert.Equal("", Browser.lblDiskLocation.Text)
        Assert.Equal("", Browser.lblDiskSpaceUsed.Text)
        Assert.Equal("", Browser.lblSystemType.Text)
        Assert.Empty(Volumes())
    End Sub

    ' A program runs when a running process's file contains the name, in any case.
    <Fact>
    Public Sub ProgramRunningByPartOfItsFileName()
        Dim name As String = "SbProbe" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Directory.CreateDirectory(Work)
        Dim running As Process = JobTests.RunAs(Path.Combine(Work, name & "Tool"))
        Try
            Assert.Equal(1S, modListNT.IsProgramRunning(name.ToLower()))
        Finally
            running.Kill()
            running.WaitForExit()
        End Try
        Assert.Equal(0S, modListNT.IsProgramRunning(name))
    End Sub
End Class
