' One test per job of ReconInterface, each driving the main form as a user does, on a small scan
' written by the test, the image-correction stand-in and the reconstruction server stand-in.
Imports System.IO
Imports ReconInterface
Imports Xunit

''' <summary>
''' The tests share process-wide state: the g-prefixed globals, MainForm.DefInstance and the GEMS
''' settings that SetGems writes. Any test that changes a setting restores it in its Finally block,
''' so later tests start from the same defaults. Each scan goes in its own NewFolder, a fresh temp
''' folder named with a GUID, so no two tests ever touch the same files.
''' </summary>
Public Class JobTests

    ' A scan that has been corrected already: Corrected\uwarp0000.vff.. of 8 x 6.
    Friend Shared Function CorrectedScan(ByVal dir As String, Optional ByVal views As Integer = 4, Optional ByVal beds As Integer = 1) As String
        ' The function's result is WriteScan's evolver.log path. beds is passed through so that
        ' BED_NUM_POS in the log matches the bed folders a multi-bed caller makes.
        CorrectedScan = WriteScan(dir, views, beds)
        Directory.CreateDirectory(Path.Combine(dir, "Corrected"))
        For i As Integer = 0 To views - 1
            ' Corrected images hold 200+i, unlike the raw acq files' 100+i. The four-digit index
            ' gives names uwarp0000..uwarp0003 for 4 views, which fit the uwarp%04d pattern the
            ' queue test checks.
            WriteVff(Path.Combine(dir, "Corrected", "uwarp" & i.ToString("0000") & ".vff"), 8, 6, 1, CShort(200 + i))
        Next
    End Function

    <Fact>
    Public Sub LoadsScanFromCommandLineAndShowsWhatExists()
        Dim d As String = NewFolder()
        ' The scan sits at subject/scan depth (Mouse12/001), the layout the clean-up tests rely on
        ' when they delete a scan's folder and its subject's folder.
        Dim log As String = CorrectedScan(d & "/Mouse12/001")
        Directory.CreateDirectory(d & "/Mouse12/001/Volumes")
        ' Having mini_vol.vff in Volumes is what the enabled View Mini Vol button at the end of
        ' this test checks.
        WriteVff(d & "/Mouse12/001/Volumes/mini_vol.vff", 4, 4, 3)
        ' No answers are queued, so the empty Texts check below asserts that loading showed no
        ' message box at all.
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(log)
            Try
                ' WriteScan writes Description.txt as "Head scan" then "Mouse 12". The second line
                ' shows as the subject and the first as the description.
                Assert.Equal("Mouse 12", f.lblSubjectName.Text)
                Assert.Equal("Head scan", f.lblSubjectDescription.Text)
                ' The Corrected folder is there, so the button offers Re-Correct and Start is
                ' enabled. Compare the dropped uncorrected scan below, which shows Correct with
                ' Start disabled.
                Assert.Equal("Re-Correct", f.cmdCorrect.Text)
                Assert.True(f.cmdStart.Enabled)
                Assert.Equal({"1", "1", "1"}, {f.txtOrigin_X.Text, f.txtOrigin_Y.Text, f.txtOrigin_Z.Text})
                ' Projections are 8 wide and 6 high. The default volume is 8 x 8 in X and Y (the
                ' width twice) and 6 in Z (the height), with a 1-based origin.
                Assert.Equal({"8", "8", "6"}, {f.txtSize_X.Text, f.txtSize_Y.Text, f.txtSize_Z.Text})
                Assert.True(f.cmdViewMiniVol.Enabled)
                ' 3.5 is the value WriteScan put in full.center.
                Assert.Equal(3.5, gAdvancedOptions.dCentreOfRotation)
                Assert.Empty(a.Texts)
            Finally
                ' The form is closed in Finally so that a failed assert still leaves no window
                ' behind. StartForm clears and resets MainForm.DefInstance for the next test.
                CloseForm(f)
            End Try
        End Using
    End Sub

    ' Types the file name into the open-file dialog and presses Open (Cancel where there is none).
    Friend Shared Sub ChooseFile(ByVal dialog As Form, ByVal file As String)
        ' The dialog's controls are gathered by a recursive walk, because the file-name box and
        ' buttons can sit inside nested containers.
        Dim all As New List(Of Control)
        Dim walk As Action(Of Control) = Sub(c)
                                             all.Add(c)
                                             For Each child As Control In c.Controls
                                                 walk(child)
                                             Next
                                         End Sub
        walk(dialog)
        ' The editable combo box (DropDown style) is taken as the file-name box. First throws if
        ' the dialog has none.
        If file IsNot Nothing Then all.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
        ' "&" is stripped so mnemonic captions such as "&Open" still match. A Nothing file presses
        ' Cancel instead.
        all.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = If(file Is Nothing, "Cancel", "Open")).PerformClick()
    End Sub

    <Fact>
    Public Sub LoadsScanChosenInTheFileDialog()
        Dim d As String = NewFolder()
        Dim log As String = WriteScan(d & "/Rat/001")
        File.WriteAllText(d & "/Rat/001/notes.log", "")
        ' The first dialog is given notes.log, which is refused, and the second gets the real
        ' evolver.log. Any later dialog finds the queue empty and cancels. This checks that the
        ' form offers the dialog again after refusing a file.
        Dim files As New Queue(Of String)({d & "/Rat/001/notes.log", log})
        Using a As New MessageBoxAnswerer()
            a.OnDialog("DialogForm", Sub(dlg) ChooseFile(dlg, If(files.Count > 0, files.Dequeue(), Nothing)))
            Dim f As MainForm = StartForm()
            Try
                f.cmdLoadScan.PerformClick()
                ' Exactly one message is expected: the refusal of the wrongly named file.
                Assert.Equal({"The file chosen is not an evolver.log file.  Please choose a file named evolver.log."}, a.Texts)
                Assert.Equal("Mouse 12", f.lblSubjectName.Text)
                ' The scan directory is kept in the "/" form the test built, with no
                ' normalisation.
                Assert.Equal(d & "/Rat/001", gstrScanDirectory)
                Assert.True(f.cmdCorrect.Enabled)
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub LoadsScanDroppedOnTheForm()
        Dim d As String = NewFolder()
        Dim log As String = WriteScan(d & "/Rat/002")
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm()
            Try
                Assert.False(f.cmdStart.Enabled)
                ' The form's DragDrop handler is invoked directly by name, with drop arguments
                ' carrying the log path.
                Raise(f, "MainForm_DragDrop", Drop(log))
                Assert.Equal("Mouse 12", f.lblSubjectName.Text)
                Assert.Equal("Correct", f.cmdCorrect.Text)
                Assert.True(f.cmdCorrect.Enabled)
                ' There is no Corrected folder yet, so Start stays disabled until correction has
                ' run.
                Assert.False(f.cmdStart.Enabled)
                ' END_NUMBER is views-1, so 3 for the default 4 views. The field is a Short, hence
                ' CShort.
                Assert.Equal(CShort(3), gEvolverLog.iEndNumber)
                Assert.Empty(a.Texts)
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CorrectsTheScanWithProgressAndStatus()
        Dim d As String = NewFolder()
        Dim log As String = WriteScan(d & "/Mouse12/003")
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(log)
            Try
                f.cmdCorrect.PerformClick()
                ' 4 views give uwarp0000.vff through uwarp0003.vff.
                For i As Integer = 0 To 3
                    Assert.True(File.Exists(d & "/Mouse12/003/Corrected/uwarp" & i.ToString("0000") & ".vff"))
                Next
                Assert.Equal("Re-Correct", f.cmdCorrect.Text)
                Assert.True(f.cmdStart.Enabled)
                Assert.Equal({"8", "8", "6"}, {f.txtSize_X.Text, f.txtSize_Y.Text, f.txtSize_Z.Text})
                ' After a correction the progress label goes back to "0 %" and the title bar to
                ' the utility's name.
                Assert.Equal("0 %", f.lblPercentDone.Text)
                Assert.Equal("eXplore Reconstruction Utility", f.Text)
                Assert.Empty(a.Texts)
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ReconstructsTheMiniVolumeOnTheServerAndOffersToViewIt()
        Dim d As String = NewFolder()
        Dim log As String = CorrectedScan(d & "/Mouse12/004")
        ' "No" answers the success message, declining to view the volume.
        Using a As New MessageBoxAnswerer("No")
            Dim f As MainForm = StartForm(log)
            Try
                Assert.True(f.gbUseEVSBeamServer)
                ' Thumbnail sets the bins to 5, which the later glLastXBin of 5 confirms.
                f.cmdThumbNail.PerformClick()
                f.cmdStart.PerformClick()
                Assert.True(New FileInfo(d & "/Mouse12/004/Volumes/mini_vol.vff").Length > 0)
                ' The .vff.txt beside the volume holds the command line, with the output path
                ' quoted after -o.
                Assert.Contains("-o """, File.ReadAllText(d & "/Mouse12/004/Volumes/mini_vol.vff.txt"))
                Assert.StartsWith("Reconstruction was successful.", a.Texts.Single())
                ' After the job the Start button's caption is back to &Recon.
                Assert.Equal("&Recon", f.cmdStart.Text)
                Assert.Equal("Reconstruction Status", f.lblStatusLabel.Text)
                Assert.Equal(5, glLastXBin)
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AppendsTheJobToTheQueue()
        Dim d As String = NewFolder()
        Dim log As String = CorrectedScan(d & "/Mouse12/005")
        Dim queue As String = d & "/Queue.txt"
        ' The queue already holds one job. Each job takes two lines: a header (two counts, host,
        ' port, output volume) and a command line. That is why exactly 2 lines are skipped.
        File.WriteAllText(queue, "1 1 localhost 8000 /other/job.vff" & vbLf & "evsbeam.exe -i x" & vbLf)
        Dim before As Integer = 2
        Dim old As Object = SetGems("Recon", "QueueFileName", queue)
        ' A user who never chose a server: the job names the local server that ReconJobManager runs it on.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\GEMS\TORBETORBeam").DeleteValue("PreviousServerName", False)
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(log)
            Try
                f.chkQueue.Checked = True
                f.cmdStart.PerformClick()
                Dim lines() As String = File.ReadAllLines(queue).Skip(before).ToArray()
                Assert.Equal(2, lines.Length)
                Assert.StartsWith("1 1 127.0.0.1 8000 ", lines(0))
                Assert.EndsWith("\Volumes\mini_vol.vff", lines(0))
                Assert.Contains("-i """ & d & "/Mouse12/005\Corrected\uwarp%04d.vff""", lines(1))
                Assert.Equal({"The Job has been added to the recon queue."}, a.Texts)
                ' Queuing only records the job: no mini-volume is written now.
                Assert.False(File.Exists(d & "/Mouse12/005/Volumes/mini_vol.vff"))
            Finally
                CloseForm(f)
                SetGems("Recon", "QueueFileName", old)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ReconstructsAVolumeUnderTheNameEntered()
        Dim d As String = NewFolder()
        Dim log As String = CorrectedScan(d & "/Mouse12/006")
        Using a As New MessageBoxAnswerer("No")
            ' The volume-name dialog is accepted with the name it proposes.
            a.OnDialog("EnterVolumeName", Sub(dlg) CType(dlg, EnterVolumeName).cmdAccept.PerformClick())
            Dim f As MainForm = StartForm(log)
            Try
                ' With the mini-volume unchecked a full volume is made, which is what brings up
                ' the name dialog.
                f.chkMiniVol.Checked = False
                f.cmdStart.PerformClick()
                ' The expected name joins Description.txt's "Mouse 12" and "Head scan" with " - ",
                ' with spaces turned into underscores.
                Assert.True(File.Exists(d & "/Mouse12/006/Volumes/Mouse_12_-_Head_scan.vff"))
                ' The main form must be enabled again once the job ends.
                Assert.True(f.Enabled)
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    ' A multi-bed scan in dir: beds 1..beds, each a corrected scan with its MultiBedMatrix.txt.
    Friend Shared Function MultiBedScan(ByVal dir As String, ByVal beds As Integer, Optional ByVal corrected As Boolean = True) As String
        ' Bed folders are numbered 1..beds under dir, and each log carries the full bed count.
        For b As Integer = 1 To beds
            If corrected Then CorrectedScan(dir & "/" & b, beds:=beds) Else WriteScan(dir & "/" & b, beds:=beds)
            ' A row-major 4 x 4 matrix: identity rotation with translation 12, 8, -30.
            File.WriteAllText(dir & "/" & b & "/MultiBedMatrix.txt", "1 0 0 12 0 1 0 8 0 0 1 -30 0 0 0 1" & vbLf)
            Directory.CreateDirectory(dir & "/" & b & "/Volumes")
        Next
        ' The scan is opened from bed 1's log.
        Return dir & "/1/evolver.log"
    End Function

    <Fact>
    Public Sub ReconstructsTheBedsChosenInReconStitchForm()
        Dim d As String = NewFolder()
        Dim log As String = MultiBedScan(d & "/Mouse12/007", 3)
        Using a As New MessageBoxAnswerer("No")
            a.OnDialog("ReconStitchForm", Sub(dlg)
                                              Dim r As ReconStitchForm = CType(dlg, ReconStitchForm)
                                              r.chkScan2.Checked = False
                                              r.chkStitch3.Checked = False
                                              r.cmdOK.PerformClick()
                                          End Sub)
            Dim f As MainForm = StartForm(log)
            Try
                ' Half resolution sets bins of 2, 2 and a view increment of 1.
                f.cmdHalfRes.PerformClick()
                f.cmdStart.PerformClick()
                Assert.True(File.Exists(d & "/Mouse12/007/1/Volumes/mini_vol.vff"))
                Assert.False(File.Exists(d & "/Mouse12/007/2/Volumes/mini_vol.vff"))
                Assert.True(File.Exists(d & "/Mouse12/007/3/Volumes/mini_vol.vff"))
                ' At half resolution the translation is halved: 12 becomes 6, 8 becomes 4, -30
                ' becomes -15. The result is written beside bed 3's mini-volume.
                Assert.Equal("1 0 0 6 0 1 0 4 0 0 1 -15 0 0 0 1", File.ReadAllText(d & "/Mouse12/007/3/Volumes/mini_vol.vff.MultiBedMatrix.txt").Trim())
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CorrectsTheBedsChosenInCorrectionStitchForm()
        Dim d As String = NewFolder()
        For b As Integer = 1 To 2
            ' The beds here are uncorrected and have no MultiBedMatrix.txt, which is enough for
            ' correction.
            WriteScan(d & "/Mouse12/008/" & b, beds:=2)
        Next
        Using a As New MessageBoxAnswerer()
            a.OnDialog("CorrectionStitchForm", Sub(dlg)
                                                   Dim c As CorrectionStitchForm = CType(dlg, CorrectionStitchForm)
                                                   ' With bed 1 unchecked only bed 2 is corrected, yet
                                                   ' the loaded scan stays bed 1.
                                                   c.chkScan1.Checked = False
                                                   c.cmdOK.PerformClick()
                                               End Sub)
            Dim f As MainForm = StartForm(d & "/Mouse12/008/1/evolver.log")
            Try
                f.cmdCorrect.PerformClick()
                Assert.False(Directory.Exists(d & "/Mouse12/008/1/Corrected"))
                Assert.True(File.Exists(d & "/Mouse12/008/2/Corrected/uwarp0003.vff"))
                Assert.Equal(d & "/Mouse12/008/1", gstrScanDirectory)
                ' Substring(0, 17) takes the "Correction Status" prefix. It throws if the label is
                ' shorter.
                Assert.Equal("Correction Status", f.lblStatusLabel.Text.Substring(0, 17))
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SetsVolumeAndResolutionPresets()
        Dim d As String = NewFolder()
        Dim log As String = CorrectedScan(d & "/Mouse12/009")
        Directory.CreateDirectory(d & "/Mouse12/009/Volumes")
        ' The file's first line is an origin and its second a size. Load Crop is expected to turn
        ' them into origin 2 3 1 and size 4 4 3.
        File.WriteAllText(d & "/Mouse12/009/Volumes/SubVolumeCoordinates", "1.2 2.7 0.4" & vbLf & "3 3 2" & vbLf)
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(log)
            Try
                f.cmdThumbNail.PerformClick()
                Assert.Equal({"5", "5", "5"}, {f.UpDownXBinSize.Text, f.UpDownYBinSize.Text, f.UpDownViewIncrement.Text})
                ' 0.250 mm is WriteVff's elementsize of 0.05 times the bin of 5.
                Assert.Equal("0.250 mm  x  0.250 mm  x  0.250 mm", f.lblReconVoxelSize.Text)
                f.cmdHalfRes.PerformClick()
                Assert.Equal({"2", "2", "1"}, {f.UpDownXBinSize.Text, f.UpDownYBinSize.Text, f.UpDownViewIncrement.Text})
                f.cmdFullRes.PerformClick()
                Assert.Equal({"1", "1", "1"}, {f.UpDownXBinSize.Text, f.UpDownYBinSize.Text, f.UpDownViewIncrement.Text})
                f.cmdLoadCrop.PerformClick()
                Assert.Equal({"2", "3", "1", "4", "4", "3"}, {f.txtOrigin_X.Text, f.txtOrigin_Y.Text, f.txtOrigin_Z.Text, f.txtSize_X.Text, f.txtSize_Y.Text, f.txtSize_Z.Text})
                f.cmdSetToCentralSlice.PerformClick()
                ' Central slice keeps X and Y and sets Z to origin 3, size 1: the middle of Z size
                ' 6.
                Assert.Equal({"3", "1"}, {f.txtOrigin_Z.Text, f.txtSize_Z.Text})
                f.cmdLoadDefaultVolume.PerformClick()
                ' Default volume brings back the full 1 1 1 / 8 8 6 that the scan loaded with.
                Assert.Equal({"1", "1", "1", "8", "8", "6"}, {f.txtOrigin_X.Text, f.txtOrigin_Y.Text, f.txtOrigin_Z.Text, f.txtSize_X.Text, f.txtSize_Y.Text, f.txtSize_Z.Text})
                Assert.Empty(a.Texts)
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ViewsTheMiniVolumeAndKeepsTheSiblingBedsCropInStep()
        Dim d As String = NewFolder()
        Dim log As String = MultiBedScan(d & "/Mouse12/010", 2)
        ' Only bed 1 gets a mini-volume. Bed 2's Volumes folder comes empty from MultiBedScan.
        WriteVff(d & "/Mouse12/010/1/Volumes/mini_vol.vff", 4, 4, 3)
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(log)
            Try
                Assert.True(f.cmdViewMiniVol.Enabled)
                f.cmdViewMiniVol.PerformClick()
                ' Writing bed 1's crop stands in for the viewer saving it. The form is expected to
                ' copy it to the sibling bed.
                File.WriteAllText(d & "/Mouse12/010/1/Volumes/SubVolumeCoordinates", "1 1 1" & vbLf & "2 2 2" & vbLf)
                ' The copy happens while messages are pumped, so the test polls until bed 2's file
                ' appears, up to the given limit.
                PumpUntil(Function() File.Exists(d & "/Mouse12/010/2/Volumes/SubVolumeCoordinates"), 10)
                Assert.Equal("1 1 1" & vbLf & "2 2 2" & vbLf, File.ReadAllText(d & "/Mouse12/010/2/Volumes/SubVolumeCoordinates"))
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SavesAdvancedOptionsAndWritesTheCentreOfRotation()
        Dim d As String = NewFolder()
        Dim log As String = CorrectedScan(d & "/Mouse12/011")
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(log)
            Try
                f.cmdAdvanced.PerformClick()
                Dim adv As AdvancedForm = AdvancedForm.DefInstance
                Assert.True(adv.Visible)
                ' The centre of rotation from full.center (3.5) is shown to four decimals.
                Assert.Equal("3.5000", adv.txtCentreOfRotation.Text)
                ' The Correction tab shows its panel and hides the Recon one.
                adv.btnCorrection.PerformClick()
                Assert.True(adv.panelCorrection.Visible)
                Assert.False(adv.panelRecon.Visible)
                adv.chkHighEndOutlier.Checked = False
                adv.chkStripNormalize.Checked = True
                adv.txtCentreOfRotation.Text = "4.25"
                adv.txtAngle.Text = "1.5"
                adv.cmdOK.PerformClick()
                Assert.False(adv.Visible)
                Assert.False(gAdvancedOptions.bHighEndOutlier)
                Assert.True(gAdvancedOptions.bStripNormalize)
                ' The settings store booleans as "0" and "1".
                Assert.Equal("0", GetGems("Recon\AdvancedOptions", "HighEndOutlier"))
                Assert.Equal("1", GetGems("Recon\AdvancedOptions", "StripNormalize"))
                ' OK writes the new centre into full.center and keeps the previous 3.5 in
                ' full.center.original.
                Assert.Equal("4.25", File.ReadAllText(d & "/Mouse12/011/full.center").Trim())
                Assert.Equal("3.5", File.ReadAllText(d & "/Mouse12/011/full.center.original").Trim())
            Finally
                CloseForm(f)
                ' These settings persist between tests, so they are set back to their defaults.
                SetGems("Recon\AdvancedOptions", "HighEndOutlier", "1")
                SetGems("Recon\AdvancedOptions", "StripNormalize", "0")
                SetGems("Recon\AdvancedOptions", "Angle", "0")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ChoosesTheServerFromTheNetworkList()
        Dim d As String = NewFolder()
        Dim log As String = CorrectedScan(d & "/Mouse12/012")
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(log)
            Try
                f.cmdAdvanced.PerformClick()
                Dim adv As AdvancedForm = AdvancedForm.DefInstance
                adv.btnNetwork.PerformClick()
                Assert.True(adv.panelNetwork.Visible)
                Assert.Equal("Choose a reconstruction server:", adv.Label3.Text)
                ' The first entry in the list is the local server.
                Assert.Equal("localhost (Local)", adv.ServerList.Items(0).Text)
                adv.cmdOK.PerformClick()
                Assert.Equal("localhost", TORBETORBeamServer.GetCurrentIPAddress())
                ' The port is returned as text, "8000".
                Assert.Equal("8000", TORBETORBeamServer.GetCurrentPortNumber())
                Assert.True(f.gbUseEVSBeamServer)
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CalibratesAirWaterAndBoneThroughTheServer()
        Dim d As String = NewFolder()
        Dim log As String = CorrectedScan(d & "/Mouse12/013")
        Directory.CreateDirectory(d & "/Mouse12/013/Volumes")
        For Each m As String In {"air", "water", "bone"}
            ' There is one crop file per material, named CropCoordinates.<material>, each with
            ' origin 1 1 1 and size 3 3 2.
            File.WriteAllText(d & "/Mouse12/013/Volumes/CropCoordinates." & m, "1 1 1" & vbLf & "3 3 2" & vbLf)
        Next
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(log)
            Try
                f.cmdAdvanced.PerformClick()
                Dim adv As AdvancedForm = AdvancedForm.DefInstance
                ' Calibrate is expected to be enabled once all three crop files exist.
                Assert.True(adv.cmdCalibrate.Enabled)
                adv.cmdCalibrate.PerformClick()
                Assert.Equal(200.0, gAdvancedOptions.dAir)
                Assert.Equal(200.0, gAdvancedOptions.dWater)
                ' Air, water and bone all come out at 200 with this scan. Water shows to four
                ' decimals.
                Assert.Equal(200, gAdvancedOptions.lBoneHU)
                Assert.Equal("200.0000", adv.txtWater.Text)
                ' Calibration leaves no volume files in Volumes and puts the crop back to the full
                ' default.
                Assert.Empty(Directory.GetFiles(d & "/Mouse12/013/Volumes", "*.vff"))
                Assert.Equal({"1", "1", "1", "8", "8", "6"}, {f.txtOrigin_X.Text, f.txtOrigin_Y.Text, f.txtOrigin_Z.Text, f.txtSize_X.Text, f.txtSize_Y.Text, f.txtSize_Z.Text})
                Assert.False(gAdvancedOptions.b32BitChecked)
                Assert.Empty(a.Texts)
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CleansUpTheChosenIntermediateFiles()
        Dim d As String = NewFolder()
        Dim log As String = CorrectedScan(d & "/Mouse12/014")
        Using a As New MessageBoxAnswerer()
            a.OnDialog("CleanUpForm", Sub(dlg)
                                          Dim c As CleanUpForm = CType(dlg, CleanUpForm)
                                          c.chkCorrectedAcqData.Checked = True
                                          c.chkRawAcqData.Checked = True
                                          ' Corrected and raw data are both chosen for deletion
                                          ' before Delete is pressed.
                                          c.cmdDelete.PerformClick()
                                      End Sub)
            Dim f As MainForm = StartForm(log)
            Try
                f.cmdCleanUp.PerformClick()
                Assert.False(Directory.Exists(d & "/Mouse12/014/Corrected"))
                ' Of the raw data only acq0000.vff is left: the other projections, bright.vff and
                ' dark.vff go, while evolver.log stays.
                Assert.Equal({"acq0000.vff"}, Directory.GetFiles(d & "/Mouse12/014", "*.vff").Select(Function(x) Path.GetFileName(x)).ToArray())
                Assert.True(File.Exists(d & "/Mouse12/014/evolver.log"))
                ' With Corrected gone, Start is disabled and Correct enabled again, as for a scan
                ' never corrected.
                Assert.False(f.cmdStart.Enabled)
                Assert.True(f.cmdCorrect.Enabled)
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    ' Rule: All files takes the scan's folder, and its subject's folder only with no other scan
    ' left in it.
    <Fact>
    Public Sub CleanUpOfAllFilesKeepsTheSubjectsOtherScans()
        Dim d As String = NewFolder()
        Dim log As String = CorrectedScan(d & "/Mouse12/016")
        ' A second scan under the same subject must keep the subject folder alive.
        CorrectedScan(d & "/Mouse12/017")
        Using a As New MessageBoxAnswerer()
            a.OnDialog("CleanUpForm", Sub(dlg)
                                          Dim c As CleanUpForm = CType(dlg, CleanUpForm)
                                          c.chkAllFiles.Checked = True
                                          c.cmdDelete.PerformClick()
                                      End Sub)
            Dim f As MainForm = StartForm(log)
            Try
                f.cmdCleanUp.PerformClick()
                ' The scan's own folder is removed, while Mouse12 stays because 017 is still in
                ' it.
                Assert.False(Directory.Exists(d & "/Mouse12/016"))
                Assert.True(File.Exists(d & "/Mouse12/017/evolver.log"))
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CorrectsAndReconstructsInBatchMode()
        Dim d As String = NewFolder()
        Dim log As String = MultiBedScan(d & "/Mouse12/015", 2, corrected:=False)
        ' The batch flag is read when the form activates. The test expects it reset to "False"
        ' once the batch has run.
        SetGems("Recon", "CorrectAndReconstruct", "True")
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(log)
            Try
                ' The Activated handler is invoked directly so that the batch runs inside this
                ' call.
                Raise(f, "MainForm_Activated")
                Assert.Equal("False", GetGems("Recon", "CorrectAndReconstruct"))
                For b As Integer = 1 To 2
                    Assert.True(File.Exists(d & "/Mouse12/015/" & b & "/Corrected/uwarp0003.vff"))
                    Assert.True(New FileInfo(d & "/Mouse12/015/" & b & "/Volumes/mini_vol.vff").Length > 0)
                Next
                ' The batch uses thumbnail bins of 5.
                Assert.Equal({"5", "5", "5"}, {f.UpDownXBinSize.Text, f.UpDownYBinSize.Text, f.UpDownViewIncrement.Text})
                Assert.True(f.cmdViewMiniVol.Enabled)
                Assert.Empty(a.Texts)
            Finally
                CloseForm(f)
                ' The flag is cleared again in case the form did not reset it.
                SetGems("Recon", "CorrectAndReconstruct", "False")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CorrectsAndReconstructsTheAutoloadersScans()
        Dim d As String = NewFolder()
        Dim log1 As String = WriteScan(d & "/Vial1/001")
        Dim log3 As String = WriteScan(d & "/Vial3/001")
        SetGems("Recon", "CorrectAndReconstruct", "True")
        SetGems("AutoLoader", "Correct", "True")
        SetGems("AutoLoader", "CompletedScan_1", log1)
        ' Slot 2 holds "NULL", so only the vials in slots 1 and 3 have scans to process.
        SetGems("AutoLoader", "CompletedScan_2", "NULL")
        SetGems("AutoLoader", "CompletedScan_3", log3)
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(log1)
            ' The timer checks every 100 ms and presses Quit once the last vial's mini-volume
            ' exists. It stops itself first, so Quit is pressed only once.
            Dim quit As New Timer With {.Interval = 100}
            AddHandler quit.Tick, Sub()
                                      If File.Exists(d & "/Vial3/001/Volumes/mini_vol.vff") Then
                                          quit.Stop()
                                          f.cmdQuit.PerformClick()
                                      End If
                                  End Sub
            Try
                quit.Start()
                Raise(f, "MainForm_Activated")
                Assert.True(File.Exists(d & "/Vial1/001/Volumes/mini_vol.vff"))
                Assert.True(File.Exists(d & "/Vial3/001/Corrected/uwarp0000.vff"))
                ' The autoloader's Correct flag is expected to be reset to "False" after the run.
                Assert.Equal("False", GetGems("AutoLoader", "Correct"))
                Assert.Empty(a.Texts)
            Finally
                quit.Dispose()
                CloseForm(f)
                SetGems("Recon", "CorrectAndReconstruct", "False")
                SetGems("AutoLoader", "Correct", "False")
                For i As Integer = 1 To 3
                    ' The completed-scan slots are cleared with Nothing so no later test finds
                    ' them.
                    SetGems("AutoLoader", "CompletedScan_" & i, Nothing)
                Next
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SavesSettingsToXmlAndLoadsThemByDroppingTheFile()
        Dim d As String = NewFolder()
        Dim log As String = CorrectedScan(d & "/Mouse12/016")
        Dim xml As String = d & "/settings.xml"
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(log)
            Try
                f.txtOrigin_X.Text = "2"
                f.txtSize_Z.Text = "4"
                f.cmdHalfRes.PerformClick()
                ' Serialize writes the current scan and settings as XML, such as x_origin for the
                ' origin field.
                f.Serialize(xml)
            Finally
                CloseForm(f)
            End Try
            Assert.Contains("<x_origin>2</x_origin>", File.ReadAllText(xml))
            f = StartForm()
            Try
                ' Dropping an XML file loads both the scan it names and the saved fields,
                ' including the half-resolution bins of 2.
                Raise(f, "MainForm_DragDrop", Drop(xml))
                Assert.Equal(d & "/Mouse12/016", gstrScanDirectory)
                Assert.Equal("Mouse 12", f.lblSubjectName.Text)
                Assert.Equal({"2", "4", "2", "2"}, {f.txtOrigin_X.Text, f.txtSize_Z.Text, f.UpDownXBinSize.Text, f.UpDownYBinSize.Text})
                Assert.Empty(a.Texts)
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub StartsTheJobManagerAndQuits()
        Dim d As String = NewFolder()
        Dim script As String = d & "/jobmanager.sh"
        ' The job manager is a shell script that only touches a file, so the test can see that it
        ' was started.
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "touch '" & d & "/started'" & vbLf)
        ' The script needs execute permission before it can be launched.
        Process.Start("chmod", "+x " & script).WaitForExit()
        Dim old As Object = SetGems("Recon", "QueueManagerExe", script)
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(WriteScan(d & "/Mouse12/017"))
            Try
                f.btnJobManager.PerformClick()
                ' The script runs on its own, so the test waits until its file appears.
                PumpUntil(Function() File.Exists(d & "/started"), 10)
                Assert.True(File.Exists(d & "/started"))
                f.cmdQuit.PerformClick()
                Pump(200)
                ' Quit disposes the form. CloseForm then skips Close because the form is already
                ' disposed.
                Assert.True(f.IsDisposed)
            Finally
                CloseForm(f)
                ' The previous job-manager setting, kept from SetGems, is written back.
                SetGems("Recon", "QueueManagerExe", old)
            End Try
        End Using
    End Sub
End Class
