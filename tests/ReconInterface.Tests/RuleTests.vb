' The rules, branches and error paths that ReconInterface's jobs rest on.
Imports System.IO
Imports ReconInterface
Imports Xunit

''' <summary>
''' Each test drives MainForm or a stitch form through a real scan folder built by the helpers, and
''' uses MessageBoxAnswerer to record every message shown. Most tests start from a fresh NewFolder
''' and close the form in Finally; settings changed through SetGems are put back there too.
''' </summary>
Public Class RuleTests

    <Fact>
    Public Sub LicenceCheckAsTheConstantsSetItLetsTheFullVersionRun()
        ' The setting is read before the check so the test can show that CheckDemoTimeOut leaves
        ' it as it was.
        Dim before As Object = GetGems("Recon", DemoConstants.REG_KEY_NAME)
        ' With CHECK_FOR_DEMO off, the check passes without showing the expired form, and the main
        ' form comes up with its default subject label.
        Assert.False(DemoConstants.CHECK_FOR_DEMO)
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm()
            Try
                Assert.True(DemoCheck.CheckDemoTimeOut())
                Assert.Equal(before, GetGems("Recon", DemoConstants.REG_KEY_NAME))
                Assert.False(frmDemoExpired.DefInstance.Visible)
                Assert.True(f.Visible)
                Assert.NotNull(gFileSystem)
                Assert.Equal("Subject ID", f.lblSubjectName.Text)
            Finally
                CloseForm(f)
                frmDemoExpired.DefInstance.Dispose()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub EvolverLogValuesEndAtATabAndAMissingLastProjectionIsReported()
        Dim d As String = NewFolder()
        ' The log gives ANGLE_INC as "1.5", a tab, then "degrees". The value must stop at the tab
        ' for 1.5 to parse, and METHOD=360 is kept as the string "360".
        Dim log As String = WriteScan(d & "/Mouse12/101", extraLog:="ANGLE_INC=1.5" & vbTab & "degrees" & vbLf & "METHOD=360" & vbLf)
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(log)
            Try
                Assert.Equal(1.5, gEvolverLog.dAngleInc)
                Assert.Equal("360", gEvolverLog.strMethod)
                ' The base name joins the forward-slash scan folder to "\acq", so the expected
                ' path mixes both separators.
                Assert.Equal(d & "/Mouse12/101\acq", gEvolverLog.strBaseName)
                ' Deleting the last projection and dropping the log again makes the reload fail.
                ' It shows two messages in order: the missing file, then the corrupt log. Correct
                ' is disabled and the subject label falls back to "Subject ID".
                File.Delete(d & "/Mouse12/101/acq0003.vff")
                Raise(f, "MainForm_DragDrop", Drop(log))
                Assert.Equal(2, a.Texts.Count)
                Assert.StartsWith("The last acquisition file does not exist.", a.Texts(0))
                Assert.Equal("The evolver.log file is corrupt.", a.Texts(1))
                Assert.False(f.cmdCorrect.Enabled)
                Assert.Equal("Subject ID", f.lblSubjectName.Text)
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ParameterFilesMissingInTheScanAreReadFromItsParent()
        Dim d As String = NewFolder()
        Dim log As String = WriteScan(d & "/Mouse12/102/1")
        ' full.slice is moved up to the parent folder while Recon.Tilt stays in the scan folder.
        ' Loading must still find both: the slice values come from the parent and the tilt of 0.75
        ' comes from the scan.
        File.Move(d & "/Mouse12/102/1/full.slice", d & "/Mouse12/102/full.slice")
        File.WriteAllText(d & "/Mouse12/102/1/Recon.Tilt", "0.75" & vbLf)
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(log)
            Try
                Assert.Equal(2.6, gReconParameters.Slice)
                Assert.Equal(120.0, gReconParameters.RFan)
                Assert.Equal(0.75, gAdvancedOptions.fAngle)
                Assert.Empty(a.Texts)
                ' Once the parent's copy is gone as well, no full.slice is left anywhere. The
                ' reload reports the corrupt Parameters directory as its only message.
                File.Delete(d & "/Mouse12/102/full.slice")
                Raise(f, "MainForm_DragDrop", Drop(log))
                Assert.Equal({"Error: The Parameters directory is corrupt."}, a.Texts)
                Assert.Equal("Subject ID", f.lblSubjectName.Text)
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub VolumePropertiesFollowSizeBinningAndByteVolume()
        Dim d As String = NewFolder()
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(JobTests.CorrectedScan(d & "/Mouse12/103"))
            Try
                f.txtSize_X.Text = "1024"
                f.txtSize_Y.Text = "1024"
                f.txtSize_Z.Text = "512"
                ' Half resolution is applied to a 1024 x 1024 x 512 request. The labels show 0.100
                ' mm voxels, a 128.00 output size and 281.60 memory required.
                f.cmdHalfRes.PerformClick()
                Assert.Equal("0.100 mm  x  0.100 mm  x  0.100 mm", f.lblReconVoxelSize.Text)
                Assert.Equal("128.00", f.lblOutputVolSize.Text)
                Assert.Equal("281.60", f.lblMemoryRequired.Text)
                ' The byte volume option halves the output size from 128.00 to 64.00 but leaves
                ' the memory figure at 281.60.
                f.chkByteVol.CheckState = CheckState.Checked
                Assert.Equal("64.00", f.lblOutputVolSize.Text)
                Assert.Equal("281.60", f.lblMemoryRequired.Text)
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ReconstructionCommandLineFollowsTheOptions()
        Dim d As String = NewFolder()
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(JobTests.CorrectedScan(d & "/Mouse12/104"))
            Try
                f.txtOrigin_X.Text = "2"
                f.txtSize_X.Text = "4"
                ' GetEVSBeamCommandline is private, so it is reached through [Call]. In server
                ' form the line starts with a space and quotes both paths. Origin X of 2 appears
                ' as -x 2 and size X of 4 appears as -c 4.
                Dim line As String = CStr([Call](f, "GetEVSBeamCommandline", "", "in%04d.vff", "out.vff"))
                Assert.StartsWith(" -i ""in%04d.vff"" -f 0 -o ""out.vff"" -q -R -a 3.5 -s 2.6 -r 120 -t 45 -x 2 -y 1 -z 1 -c 4 -d 8 -e 6 -E 0.05 -B 0", line)
                Assert.DoesNotContain(" -j ", line)
                Assert.DoesNotContain(" -v", line)
                Assert.DoesNotContain(" -W ", line)
                ' The thumbnail click adds -j 5 -k 5 -l 5 to the later line. Switching off the
                ' server then makes the line start with "evsbeam.exe" and drop the quotes around
                ' the paths.
                f.cmdThumbNail.PerformClick()
                gEvolverLog.strMethod = "360"
                gAdvancedOptions.dWater = 0.5
                gAdvancedOptions.fAngle = 1.25
                gAdvancedOptions.bReflectX = True
                f.gbUseEVSBeamServer = False
                line = CStr([Call](f, "GetEVSBeamCommandline", "", "in%04d.vff", "out.vff"))
                Assert.StartsWith("evsbeam.exe -i in%04d.vff -f 0 -o out.vff -q -v -j 5 -k 5 -l 5 -a 3.5", line)
                ' fAngle shows up as -n 1.25. dWater shows up as -W 0.5, which the line follows
                ' with -A 0.
                Assert.Contains(" -n 1.25 ", line)
                Assert.Contains(" -x 2 ", line)
                Assert.Contains(" -W 0.5 -A 0 ", line)
                ' Even with the settings that produced -v above, gbForceParker removes -v from the
                ' line.
                gbForceParker = True
                Assert.DoesNotContain(" -v", CStr([Call](f, "GetEVSBeamCommandline", "", "in%04d.vff", "out.vff")))
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CropIsScaledByTheLastBinningAndKeptInsideTheVolume()
        Dim d As String = NewFolder()
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(JobTests.CorrectedScan(d & "/Mouse12/105"))
            Try
                ' The last binning is 2 in X and 1 in Y. The first crop file's origin and size
                ' lines then become the origin 6, 2, 2 and the size 3, 7, 5 asserted below.
                glLastXBin = 2
                glLastYBin = 1
                File.WriteAllText(d & "/crop", "2 0 1" & vbLf & "3 3 9" & vbLf)
                f.LoadCrop(d & "/crop")
                Assert.Equal({"6", "2", "2", "3", "7", "5"}, {f.txtOrigin_X.Text, f.txtOrigin_Y.Text, f.txtOrigin_Z.Text, f.txtSize_X.Text, f.txtSize_Y.Text, f.txtSize_Z.Text})
                ' This crop asks for an origin of 9 in X on this scan. The load gives back origin
                ' 1, 1, 1 with sizes 8, 8, 6, so the values stay inside the volume and no message
                ' is shown.
                File.WriteAllText(d & "/crop", "9 0 0" & vbLf & "1 1 1" & vbLf)
                f.LoadCrop(d & "/crop")
                Assert.Equal({"1", "1", "1", "8", "8", "6"}, {f.txtOrigin_X.Text, f.txtOrigin_Y.Text, f.txtOrigin_Z.Text, f.txtSize_X.Text, f.txtSize_Y.Text, f.txtSize_Z.Text})
                Assert.Empty(a.Texts)
                ' A missing crop file produces exactly one message and no exception.
                f.LoadCrop(d & "/none")
                Assert.Equal({"The subvolume crop file could not be found."}, a.Texts)
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub MultiBedSlicesTheScanOffsetsOutOfZ()
        Dim d As String = NewFolder()
        ' The left and right Z offsets for a two-bed scan are set to 2 and 4. SetGems returns the
        ' old values so that Finally can restore them.
        Dim left As Object = SetGems("Acquisition", "MultiBedZReconOffset_Left_2", "2")
        Dim right As Object = SetGems("Acquisition", "MultiBedZReconOffset_Right_2", "4")
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(JobTests.MultiBedScan(d & "/Mouse12/106", 2))
            Try
                ' The offsets give a Z origin of 2 and a Z size of 3. Loading the default volume
                ' again must keep that slice and not reset to the full Z range.
                Assert.Equal({"2", "3"}, {f.txtOrigin_Z.Text, f.txtSize_Z.Text})
                f.cmdLoadDefaultVolume.PerformClick()
                Assert.Equal({"2", "3"}, {f.txtOrigin_Z.Text, f.txtSize_Z.Text})
            Finally
                CloseForm(f)
                SetGems("Acquisition", "MultiBedZReconOffset_Left_2", left)
                SetGems("Acquisition", "MultiBedZReconOffset_Right_2", right)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub RecorrectingAScanAsksBeforeOverwriting()
        Dim d As String = NewFolder()
        ' Answering "No" to the overwrite question must leave everything as it was. The dark file
        ' still exists, the button still reads Re-Correct, and uwarp0000.vff keeps its original
        ' write time.
        Using a As New MessageBoxAnswerer("No")
            Dim f As MainForm = StartForm(JobTests.CorrectedScan(d & "/Mouse12/107"))
            Try
                Dim written As Date = File.GetLastWriteTime(d & "/Mouse12/107/Corrected/uwarp0000.vff")
                f.cmdCorrect.PerformClick()
                Assert.Equal({"Do you wish to over-write the existing corrected data?"}, a.Texts)
                Assert.Equal("Re-Correct", f.cmdCorrect.Text)
                Assert.True(File.Exists(d & "/Mouse12/107/dark.vff"))
                Assert.Equal(written, File.GetLastWriteTime(d & "/Mouse12/107/Corrected/uwarp0000.vff"))
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AServerThatCannotBeReachedIsReported()
        Dim d As String = NewFolder()
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(JobTests.CorrectedScan(d & "/Mouse12/108"))
            Try
                ' Port 1 on localhost gives a connection failure. After the error the status
                ' label, the start button caption and the absence of mini_vol.vff show that the
                ' run never began.
                f.gClient.Url = "http://localhost:1"
                f.cmdStart.PerformClick()
                Assert.Equal({"Communication error occured with Reconstruction Server." & vbCrLf & "Unable to start reconstruction."}, a.Texts)
                Assert.Equal("Reconstruction Status", f.lblStatusLabel.Text)
                Assert.Equal("&Recon", f.cmdStart.Text)
                Assert.False(File.Exists(d & "/Mouse12/108/Volumes/mini_vol.vff"))
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub LocalReconstructionNeedsTheEngineProgram()
        Dim d As String = NewFolder()
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(JobTests.CorrectedScan(d & "/Mouse12/109"))
            Try
                ' Without the server, the command line is written to mini_vol.vff.txt before the
                ' engine program is looked for. That file therefore exists even though the run
                ' fails on the missing evsbeam.exe.
                f.gbUseEVSBeamServer = False
                f.cmdStart.PerformClick()
                Assert.Equal({"Error: Unable to find 'evsbeam.exe'. Cannot continue."}, a.Texts)
                Assert.StartsWith("evsbeam.exe -i " & d & "/Mouse12/109\Corrected\uwarp%04d.vff", File.ReadAllText(d & "/Mouse12/109/Volumes/mini_vol.vff.txt"))
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub StoppingTheReconstructionLeavesNoVolumeAndNoError()
        Dim d As String = NewFolder()
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(JobTests.CorrectedScan(d & "/Mouse12/110"))
            ' The timer must fire while the start click is still running. It waits until the
            ' button reads "Stop" and stops itself before clicking, so the stop click is sent only
            ' once.
            Dim stopper As New Timer With {.Interval = 300}
            AddHandler stopper.Tick, Sub()
                                         If f.cmdStart.Text = "Stop" Then
                                             stopper.Stop()
                                             f.cmdStart.PerformClick()
                                         End If
                                     End Sub
            Try
                stopper.Start()
                f.cmdStart.PerformClick()
                ' A stopped run shows its own status text, writes no volume and shows no message.
                Assert.Equal("Reconstruction has been stopped", f.lblStatusMessage.Text)
                Assert.False(File.Exists(d & "/Mouse12/110/Volumes/mini_vol.vff"))
                Assert.Empty(a.Texts)
                Assert.Equal("&Recon", f.cmdStart.Text)
            Finally
                stopper.Dispose()
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub VolumeNameDialogCancelsAndKeepsFileNamesValid()
        Dim d As String = NewFolder()
        Using a As New MessageBoxAnswerer()
            ' The handler runs when the name dialog opens. Validation replaces the space, colon
            ' and question mark, turning "a b:c?d" into "a_b_c_d", and then the dialog is quit.
            a.OnDialog("EnterVolumeName", Sub(dlg)
                                              Dim v As EnterVolumeName = CType(dlg, EnterVolumeName)
                                              v.txtSubjectFileName.Text = "a b:c?d"
                                              Raise(v, "txtSubjectFileName_Validating", New ComponentModel.CancelEventArgs())
                                              Assert.Equal("a_b_c_d", v.txtSubjectFileName.Text)
                                              v.CmdQuit.PerformClick()
                                          End Sub)
            Dim f As MainForm = StartForm(JobTests.CorrectedScan(d & "/Mouse12/111"))
            Try
                ' With the mini volume off, starting asks for a volume name. Cancelling that
                ' prompt must set m_bCancel before any Volumes folder is created.
                f.chkMiniVol.Checked = False
                f.cmdStart.PerformClick()
                Assert.True(EnterVolumeName.DefInstance.m_bCancel)
                Assert.False(Directory.Exists(d & "/Mouse12/111/Volumes"))
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub StitchedBedsMustBeConsecutiveAndCorrectedBedsAreSkipped()
        Dim r As New ReconStitchForm()
        Using a As New MessageBoxAnswerer()
            r.Initialize()
            r.SetNumberOfScans(3)
            ' Leaving bed 2 out of three stitched beds leaves a gap, so OK is refused with the
            ' consecutive-scans message. Status stays Nothing and the stitch box for bed 3 stays
            ' enabled.
            r.chkStitch2.Checked = False
            Raise(r, "cmdOK_Click")
            Assert.Equal({"Scans that are to be stitched together must be consecutive." & vbCrLf & "For example: 1, 2, 3 is acceptable, but" & vbCrLf & " 1, 3 is not."}, a.Texts)
            Assert.True(r.chkStitch3.Enabled)
            Assert.Null(r.Status)
            ' With bed 3 also unchecked, beds 1 and 2 are consecutive and OK gives Status "Ok"
            ' with two scans to reconstruct.
            r.chkScan3.Checked = False
            Raise(r, "cmdOK_Click")
            Assert.Equal("Ok", r.Status)
            Assert.Equal(2, r.iNumberOfScansToRecon)
        End Using
        Dim d As String = NewFolder()
        ' Bed 1 is already corrected and bed 2 is raw. The correction form disables and unchecks
        ' bed 1, checks bed 2, and hides bed 3 because only two scans are set.
        JobTests.CorrectedScan(d & "/1")
        WriteScan(d & "/2")
        Dim c As New CorrectionStitchForm()
        c.SetScanDirectory(d)
        c.SetNumberOfAcqs(4)
        c.SetNumberOfScans(2)
        Assert.False(c.chkScan1.Enabled)
        Assert.False(c.chkScan1.Checked)
        Assert.True(c.chkScan2.Checked)
        Assert.False(c.chkScan3.Visible)
    End Sub

    <Fact>
    Public Sub OriginsAndSizesOutsideTheVolumeAreRefused()
        Dim d As String = NewFolder()
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(JobTests.CorrectedScan(d & "/Mouse12/112"))
            Try
                Dim e As New ComponentModel.CancelEventArgs()
                ' This scan accepts Z origins from 1 to 6, as the message below states, so 7
                ' cancels validation. A Y size of 8 is still accepted.
                f.txtOrigin_Z.Text = "7"
                [Call](f, "txtOrigin_Validating", f.txtOrigin_Z, e)
                Assert.True(e.Cancel)
                e = New ComponentModel.CancelEventArgs()
                f.txtSize_Y.Text = "8"
                [Call](f, "txtSize_Validating", f.txtSize_Y, e)
                Assert.False(e.Cancel)
            Finally
                CloseForm(f)
            End Try
            ' Duplicate messages are collapsed before the check, so the rule is only that every
            ' message shown was the origin range.
            Assert.Equal("The Origin must be a value between 1 and 6.", a.Texts.Distinct().Single())
        End Using
    End Sub

    <Fact>
    Public Sub ReadOnlyScanFilesAreMadeWritableWhenTheUserAgrees()
        Dim d As String = NewFolder()
        Dim log As String = WriteScan(d & "/Mouse12/113")
        ' Answering "Yes" to the read-only prompt must clear the flag. Masking the attributes down
        ' to ReadOnly and Normal must give Normal alone, and loading then goes on to show the
        ' subject name.
        File.SetAttributes(d & "/Mouse12/113/acq0001.vff", FileAttributes.ReadOnly)
        Using a As New MessageBoxAnswerer("Yes")
            Dim f As MainForm = StartForm(log)
            Try
                Assert.StartsWith("Read-only files were found.", a.Texts.Single())
                Assert.Equal(FileAttributes.Normal, File.GetAttributes(d & "/Mouse12/113/acq0001.vff") And (FileAttributes.ReadOnly Or FileAttributes.Normal))
                Assert.Equal("Mouse 12", f.lblSubjectName.Text)
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub HelpWithoutAnInstallPathIsReported()
        ' InstallPath is cleared so the Help click can find no help file, and the old value is
        ' restored in Finally.
        Dim old As Object = SetGems("Acquisition", "InstallPath", "")
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm()
            Try
                f.cmdHelp.PerformClick()
                Assert.Equal({"Unable to locate Help file"}, a.Texts)
            Finally
                CloseForm(f)
                SetGems("Acquisition", "InstallPath", old)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub KernelSizeIsKeptWithinTheImageWidth()
        Dim d As String = NewFolder()
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(JobTests.CorrectedScan(d & "/Mouse12/114"))
            Try
                f.cmdAdvanced.PerformClick()
                Dim adv As AdvancedForm = AdvancedForm.DefInstance
                ' The kernel size is held inside the image width: 600 drops to 8 and 0 rises to 1.
                ' After OK, the value 1 reaches gAdvancedOptions and the command line as -u 1.
                adv.txtKernelSize.Text = "600"
                Raise(adv, "txtKernelSize_Validating", New ComponentModel.CancelEventArgs())
                Assert.Equal("8", adv.txtKernelSize.Text)
                adv.txtKernelSize.Text = "0"
                Raise(adv, "txtKernelSize_Validating", New ComponentModel.CancelEventArgs())
                Assert.Equal("1", adv.txtKernelSize.Text)
                adv.cmdOK.PerformClick()
                Assert.Equal(1, gAdvancedOptions.lKernelSize)
                Assert.Contains(" -u 1 ", CStr([Call](f, "GetEVSBeamCommandline", "", "in%04d.vff", "out.vff")))
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    ' Error path: an RS-9 scan whose dark reference is missing is refused with the file named, and
    ' nothing is corrected.
    <Fact>
    Public Sub AnRS9ScanWithoutItsDarkIsRefused()
        Dim d As String = NewFolder()
        Using a As New MessageBoxAnswerer("OK")
            Dim f As MainForm = StartForm(WriteScan(d & "/Mouse12/116", scanner:="RS-9"))
            ' The dark file is deleted after the form has loaded the scan, so the refusal comes
            ' from the correct click and not from loading.
            File.Delete(d & "/Mouse12/116/dark.vff")
            Try
                f.cmdCorrect.PerformClick()
                Assert.Equal(1, a.Count)
                Assert.StartsWith("This file does not exist", a.Texts(0))
                ' The Corrected folder exists but holds no files, so no projection was corrected
                ' before the refusal.
                Assert.Empty(Directory.GetFiles(d & "/Mouse12/116/Corrected"))
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub StoppingTheCorrectionLeavesItUnfinished()
        Dim d As String = NewFolder()
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(WriteScan(d & "/Mouse12/115", views:=20))
            ' With 20 views, the correction is stopped from its own progress event at 50 percent.
            ' That leaves 10 corrected files, resets the percent label, keeps the button caption
            ' Correct and keeps Recon disabled.
            AddHandler f.ImageCorrection.UpdateCaptureProgress, Sub(s, e)
                                                                    If e.lPercentDone = 50 Then f.cmdCorrect.PerformClick()
                                                                End Sub
            Try
                f.cmdCorrect.PerformClick()
                Assert.Equal("Correct", f.cmdCorrect.Text)
                Assert.Equal(10, Directory.GetFiles(d & "/Mouse12/115/Corrected").Length)
                Assert.False(f.cmdStart.Enabled)
                Assert.Equal("0 %", f.lblPercentDone.Text)
                Assert.Empty(a.Texts)
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ACorrectionErrorIsReportedWithItsCode()
        Dim d As String = NewFolder()
        Dim log As String = WriteScan(d & "/Mouse12/116")
        ' A plain file takes the place of the Corrected folder, so correction fails. The error is
        ' reported as code -1 along with the click handler and the correction member, and Recon
        ' stays disabled.
        File.WriteAllText(d & "/Mouse12/116/Corrected", "")
        Using a As New MessageBoxAnswerer()
            Dim f As MainForm = StartForm(log)
            Try
                f.cmdCorrect.PerformClick()
                Assert.Equal({"Error: -1" & vbCrLf & "cmdCorrect_Click from ImageCorrection.evsImageCorrection"}, a.Texts)
                Assert.False(f.cmdStart.Enabled)
            Finally
                CloseForm(f)
            End Try
        End Using
    End Sub
End Class
