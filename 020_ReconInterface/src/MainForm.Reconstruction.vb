' Builds a reconstruction command line for one output volume and either appends it as a job to a
' shared queue file or runs it at once. Immediate runs go through the beam server client, polling
' each job's status into the form's labels and progress bar. Otherwise they launch the local
' executable once per checked scan. In multi-scan runs each checked scan's sibling directory is
' swapped into the command, and a binning-adjusted copy of that scan's MultiBedMatrix.txt is
' written to its Volumes folder. Afterwards a non-empty output file is recorded in
' gstrLastVolumeCreated and gstrSecondVolumeToLaunch and offered for viewing.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' In queue mode it only writes the job and returns; otherwise it blocks the caller until every
    ''' checked scan's job reaches done or error, or until the run stops early. bAskToViewImage
    ''' controls only the closing prompts and the progress reset.
    ''' </summary>
    Public Sub ReconstructVolume(ByRef strVolumeSubdir As String, ByRef strVolumeFileName As String, Optional ByRef bAskToViewImage As Boolean = True)
        Dim iStatus, oFile As Object
        Dim iPrimarySliceNumber As Short
        Dim sgReconError As String
        Dim rkey As Microsoft.Win32.RegistryKey
        Dim lReconHandle As Integer
        Dim sqFileName As String

        ' The registry value overrides gsQueueFileName only when both the key and the value exist
        ' (GetValue returns Nothing for a missing value); otherwise the previously set global
        ' queue file is kept.
        rkey = Registry.LocalMachine.OpenSubKey("Software\GEMS\Recon")
        If Not rkey Is Nothing Then
            sqFileName = rkey.GetValue("QueueFileName")
            rkey.Close()
            If Not sqFileName Is Nothing Then gsQueueFileName = sqFileName
        End If
        Dim sgDispMsg, sgBeamCommand As String
        Dim strQueueFileName As String = gsQueueFileName
        Dim sgOutputDirectory, sgCorrectedDirectory As String
        sgOutputDirectory = UniversalPath(strVolumeSubdir)
        sgCorrectedDirectory = UniversalPath(gstrScanDirectory)
        ' Errors are suppressed so that an existing folder, which makes CreateFolder raise an
        ' error, does not stop the run.
        On Error Resume Next
        gFileSystem.CreateFolder(strVolumeSubdir)
        On Error GoTo 0
        ' %04d is a printf-style four-digit counter inside the input file pattern for the
        ' corrected frames.
        sgBeamCommand = GetEVSBeamCommandline(VB6.GetPath, gstrScanDirectory & "\Corrected\uwarp%04d.vff", strVolumeSubdir & "\" & strVolumeFileName)
        On Error Resume Next
        ' The old output is removed first so the existence and size check at the end reflects only
        ' this run; a missing file is ignored.
        gFileSystem.DeleteFile(strVolumeSubdir & "\" & strVolumeFileName)
        On Error GoTo 0

        If (chkQueue.CheckState = CheckState.Checked) Then
            ' Opened for appending and created if absent, so successive jobs accumulate in the
            ' shared queue file.
            oFile = gFileSystem.OpenTextFile(strQueueFileName, ForAppending, True)
            If gbUseEVSBeamServer Then
                ' Each queue entry is two lines: this header with host, port and output path, then
                ' the command line written below.
                oFile.WriteLine("1 1 " & TORBETORBeamServer.GetCurrentIPAddress() & " " & TORBETORBeamServer.GetCurrentPortNumber() & " " & UniversalPath(strVolumeSubdir & "\" & strVolumeFileName))
            Else
                oFile.WriteLine("1 1 localhost " & _
                                gAdvancedOptions.strPortNumberLocal & " " & strVolumeSubdir & "\" & strVolumeFileName)
            End If
            MsgBox("The Job has been added to the recon queue.", 0 + 0, "eXplore Reconstruction Utility")
        Else
            ' Outside queue mode the command goes to its own file named after the volume plus
            ' ".txt", overwritten each time; strQueueFileName now points there and is later passed
            ' to the local executable with -F.
            strQueueFileName = strVolumeSubdir & "\" & strVolumeFileName & ".txt"
            oFile = gFileSystem.CreateTextFile(strQueueFileName, True)
        End If
        If gbUseEVSBeamServer Then
            oFile.WriteLine(GetEVSBeamCommandline(VB6.GetPath, sgCorrectedDirectory & "\Corrected\uwarp%04d.vff", _
                                                  sgOutputDirectory & "\" & strVolumeFileName))
        Else
            oFile.WriteLine(sgBeamCommand)
        End If
        oFile.Close()
        ' Queue mode ends here; nothing is started and no result is checked.
        If (chkQueue.CheckState = CheckState.Checked) Then Exit Sub
        sgReconError = ""
        If gbUseEVSBeamServer Then
            sgBeamCommand = GetEVSBeamCommandline(VB6.GetPath, sgCorrectedDirectory & _
                "\Corrected\uwarp%04d.vff", sgOutputDirectory & "\" & strVolumeFileName)
            lblStatusLabel.Text = "Reconstruction Status"
            Dim sCorrectedFilePath As String = gstrScanDirectory
            Dim sBeamCommand As String = sgBeamCommand
            Dim iScanCount As Integer = 0
            Dim i As Integer
            ' Scans are numbered from 1. With a single scan no path substitution happens and the
            ' command runs against gstrScanDirectory as built.
            For i = 1 To gEvolverLog.iNumberOfScans
                If gbReconstructionStopped Then Exit For
                If gReconStitchForm.scanArray(i).Checked = True Then
                    iScanCount += 1
                    If gEvolverLog.iNumberOfScans > 1 Then
                        ' Each scan lives in a sibling folder named by its number; FullName
                        ' resolves the "..", so "D:\data\1\..\3" becomes "D:\data\3".
                        Dim di As New FileInfo(gstrScanDirectory & "\..\" & i)
                        ' This drops the path's root. For example, "D:\scans\1" becomes "scans\1"
                        ' and "/scans/1" "scans/1". Only that tail is swapped in the command, so the
                        ' drive prefix the command already has is left alone.
                        Dim strOldValue As String = sCorrectedFilePath.Substring(Path.GetPathRoot(sCorrectedFilePath).Length)
                        Dim strNewValue As String = di.FullName.Substring(Path.GetPathRoot(di.FullName).Length)
                        ' sCorrectedFilePath is advanced after each swap so the next checked scan
                        ' replaces the previous scan's tail, for example "data\1" to "data\2",
                        ' then "data\2" to "data\4".
                        sBeamCommand = sBeamCommand.Replace(strOldValue, strNewValue)
                        sCorrectedFilePath = di.FullName
                        'Adjust values in MultiBedMatrix.txt for binning.
                        Dim fiMatrix As New FileInfo(gstrScanDirectory & "\..\" & i & "\MultiBedMatrix.txt")
                        Dim sr As StreamReader = New StreamReader(fiMatrix.FullName)
                        ' Only the first line is read, and it must hold at least twelve
                        ' space-separated fields for indexes 3, 7 and 11.
                        Dim aValues() As String = Split(sr.ReadLine, " ")
                        sr.Close()
                        ' With Option Strict Off the string fields are divided numerically and
                        ' stored back as text: "12.5" with an X bin of "2" becomes "6.25".
                        aValues(3) = aValues(3) / UpDownXBinSize.Text
                        aValues(7) = aValues(7) / UpDownXBinSize.Text
                        aValues(11) = aValues(11) / UpDownYBinSize.Text
                        ' CreateDirectory does nothing if the folder exists; it must exist before
                        ' the StreamWriter below can create the file.
                        System.IO.Directory.CreateDirectory(gstrScanDirectory & "\..\" & i & "\Volumes")
                        Dim sw As StreamWriter = New StreamWriter(gstrScanDirectory + _
                            "\..\" & i & "\Volumes\" & strVolumeFileName & _
                            ".MultiBedMatrix.txt", False)
                        sw.WriteLine(Join(aValues, " "))
                        sw.Close()
                        Dim iNumberOfScansToRecon As Integer
                        iNumberOfScansToRecon = CInt(gReconStitchForm.iNumberOfScansToRecon)
                        ' A count of zero is shown as 1 so the label reads "1 of 1" rather than
                        ' "of 0".
                        If iNumberOfScansToRecon = 0 Then iNumberOfScansToRecon = 1
                        lblStatusLabel.Text = "Reconstruction Status - " & iScanCount & " of " & iNumberOfScansToRecon
                    End If
                    ' Jobs run one at a time: the next checked scan starts only after this job's
                    ' polling loop ends with done or error.
                    lReconHandle = gClient.startReconstruction(sBeamCommand)
                    ' A handle of -1 means the start call itself failed; other negative values are
                    ' server-side errors handled by ShowReconServerError. Both end the whole run.
                    If lReconHandle = -1 Then       ' call to startReconstruction failed
                        On Error Resume Next
                        sgReconError = gClient.getErrorMessage()
                        If sgReconError = "-1" Then
                            sgReconError = "Communication error occured with Reconstruction Server." & vbCrLf _
                                & "Unable to start reconstruction."
                        End If
                        If sgReconError.Trim.Length = 0 Then
                            MsgBox("Could not connect to the reconstruction server.", 0 + 48, "Error")
                        Else
                            MsgBox(sgReconError, 0 + 48, "Error")
                        End If
                        On Error GoTo 0
                        lblStatusLabel.Text = "Reconstruction Status"
                        Exit Sub
                    ElseIf lReconHandle < 0 Then    ' there is an error on the server
                        TORBETORBeamServer.ShowReconServerError(gClient)
                        lblStatusLabel.Text = "Reconstruction Status"
                        Exit Sub
                    Else
                        giReconHandle = lReconHandle    ' get the reconstruction handle (job id)
                        ' Polls roughly every 0.4 seconds, pumping the message loop so the form
                        ' keeps repainting; the loop exits only on a "done" or "error" status,
                        ' case-insensitively.
                        Do
                            iStatus = gClient.getJobStatus(giReconHandle)
                            If IsNumeric(iStatus) Then
                                ' assume the non-array result is the error code
                                MsgBox("Unable to communicate with Reconstruction Server." & vbCrLf _
                                    & "Reconstruction may complete successfully, but job monitoring is not possible.", _
                                    0 + 48, "Error")
                                lblStatusMessage.Text = "Communication error"
                                lblTimeRemaining.Text = "unknown"
                                lblStatusLabel.Text = "Reconstruction Status"
                                Exit Sub
                            End If
                            ' An array whose first element is the number -1 signals an error; any
                            ' message is shown, and the run ends even when the message is empty.
                            If IsNumeric(iStatus(0)) Then
                                If iStatus(0) = -1 Then     ' some other error condition
                                    Dim sReconServerError As String = ""
                                    On Error Resume Next
                                    sReconServerError = gClient.getErrorMessage()
                                    On Error GoTo 0
                                    If sReconServerError <> "" Then
                                        MsgBox(sReconServerError, 0 + 48, "Error")
                                    End If
                                    lblStatusLabel.Text = "Reconstruction Status"
                                    Exit Sub
                                End If
                            End If

                            ' On "error" the message is shown but the loop condition still ends
                            ' this job, and the For loop continues with the next checked scan.
                            If iStatus(0) = "error" Then
                                lblStatusMessage.Text = "Error"
                                lblTimeRemaining.Text = ""
                                System.Windows.Forms.Application.DoEvents()
                                Sleep(500)      ' half second
                                sgReconError = gClient.getErrorMessage()

                                If sgReconError = "" Then
                                    sgReconError = "Error: an unknown error occurred.  Please contact WELVIVEX."
                                End If
                                MsgBox(sgReconError, 0 + 48, "Error")
                            ElseIf iStatus(0) = "done" Then
                                lblStatusMessage.Text = "Finished"
                                lblTimeRemaining.Text = ""
                            Else
                                lblStatusMessage.Text = iStatus(0)
                            End If
                            ' ETA and progress are refreshed on every pass, including the final
                            ' done or error pass.
                            lblTimeRemaining.Text = gClient.getJobETA(giReconHandle)
                            ' The status array's second element is treated as a fraction: 0.42
                            ' becomes 42 for the capture-progress handler.
                            ImageCorrection_UpdateCaptureProgress(ImageCorrection, New AxQuameNix._DEVSImageCorrectionEvents_UpdateCaptureProgressEvent(CInt(CDbl(iStatus(1)) * 100)))

                            System.Windows.Forms.Application.DoEvents()
                            Sleep(398)
                        Loop While LCase(iStatus(0)) <> "done" And LCase(iStatus(0)) <> "error"

                        ' The stop flag is checked only after a job finishes and at the top of
                        ' each scan, so a running job is never cut short here.
                        If gbReconstructionStopped = True Then
                            lblStatusMessage.Text = "Reconstruction has been stopped"
                            Exit For
                        End If
                    End If
                End If
            Next i
            lblStatusLabel.Text = "Reconstruction Status"
        Else
            ' The local branch needs the executable in the application folder; without it nothing
            ' is launched and no result is checked.
            Dim theExeFile As New FileInfo(VB6.GetPath & "\evsbeam.exe")
            If Not theExeFile.Exists Then
                MsgBox("Error: Unable to find 'evsbeam.exe'. Cannot continue.", 0 + 48)
                Exit Sub
            End If

            If gEvolverLog.iNumberOfScans > 1 Then
                Dim sCorrectedFilePath As String = gstrScanDirectory
                Dim sBeamCommand As String = sgBeamCommand
                Dim hstrLaunchVolumeFilename As String = strQueueFileName
                Dim i As Integer
                For i = 1 To gEvolverLog.iNumberOfScans
                    If gReconStitchForm.scanArray(i).Checked = True Then
                        Dim di As New FileInfo(gstrScanDirectory & "\..\" & i)

                        ' Full paths are replaced, so when the command file lies under the scan
                        ' directory it moves to the matching scan's folder as well.
                        sBeamCommand = sBeamCommand.Replace(sCorrectedFilePath, di.FullName)
                        hstrLaunchVolumeFilename = hstrLaunchVolumeFilename.Replace(sCorrectedFilePath, di.FullName)
                        sCorrectedFilePath = di.FullName

                        System.IO.Directory.CreateDirectory(di.FullName & "\Volumes")

                        ' Each checked scan gets its command written before the matrix copy is
                        ' made and the executable is launched.
                        oFile = gFileSystem.CreateTextFile(hstrLaunchVolumeFilename, True)

                        oFile.WriteLine(sBeamCommand)
                        oFile.Close()
                        If gEvolverLog.iNumberOfScans > 1 Then
                            'Adjust values in MultiBedMatrix.txt for binning.
                            Dim diScan As New FileInfo(gstrScanDirectory & "\..\" & i)

                            ' InStr's 1-based position equals the 0-based index just past the
                            ' first backslash, so "D:\data\2" yields "data\2".
                            Dim hstrOldValue As String = sCorrectedFilePath.Substring(InStr(sCorrectedFilePath, "\"))
                            Dim hstrNewValue As String = diScan.FullName.Substring(InStr(diScan.FullName, "\"))
                            sBeamCommand = sBeamCommand.Replace(hstrOldValue, hstrNewValue)

                            sCorrectedFilePath = diScan.FullName
                            Dim fiMatrix As New FileInfo(gstrScanDirectory & "\..\" & i & "\MultiBedMatrix.txt")
                            Dim srMatrix As StreamReader = New StreamReader(fiMatrix.FullName)
                            Dim aValues() As String = Split(srMatrix.ReadLine, " ")
                            srMatrix.Close()
                            aValues(3) = aValues(3) / UpDownXBinSize.Text
                            aValues(7) = aValues(7) / UpDownXBinSize.Text
                            aValues(11) = aValues(11) / UpDownYBinSize.Text
                            Dim swMatrix As StreamWriter = New StreamWriter(gstrScanDirectory + _
                                "\..\" & i & "\Volumes\" & strVolumeFileName & _
                                ".MultiBedMatrix.txt", False)
                            swMatrix.WriteLine(Join(aValues, " "))
                            swMatrix.Close()

                        End If
                        ' Each checked scan is launched separately with its own command file.
                        ExecCmd(VB6.GetPath & "\evsbeam.exe -F """ & hstrLaunchVolumeFilename & """")
                    End If
                Next

            Else
                ExecCmd(VB6.GetPath & "\evsbeam.exe -F """ & strQueueFileName & """")
            End If
        End If
        If (chkQueue.CheckState = CheckState.Checked) Then Exit Sub
        ' Success is judged only by the output file existing with a non-zero size.
        If gFileSystem.FileExists(strVolumeSubdir & "\" & strVolumeFileName) Then
            oFile = gFileSystem.GetFile(strVolumeSubdir & "\" & strVolumeFileName)
            If oFile.Size > 0 Then
                ' if reconstruction was successful...
                If gAdvancedOptions.b32BitChecked Then
                    ' The slice index is the Z origin divided by the Y bin and floored: 101 with a
                    ' bin of 2 gives 50, so the file name ends in "0050.vff".
                    iPrimarySliceNumber = Int(CShort(txtOrigin_Z.Text) / CShort(UpDownYBinSize.Text))
                    gstrLastVolumeCreated = gstr32BitSliceFileName & VB6.Format(iPrimarySliceNumber, "0000") & ".vff"
                    gstrSecondVolumeToLaunch = strVolumeSubdir & "\" & strVolumeFileName
                Else
                    gstrLastVolumeCreated = strVolumeSubdir & "\" & strVolumeFileName
                    gstrSecondVolumeToLaunch = ""
                End If
                If bAskToViewImage = True Then
                    If gAdvancedOptions.b32BitChecked And Len(gstrSecondVolumeToLaunch) > 0 Then
                        sgDispMsg = "Reconstruction was successful." & vbCrLf & vbCrLf _
                            & "The 32-bit slice was saved to:" & vbCrLf & gstrLastVolumeCreated & vbCrLf & vbCrLf _
                            & "Do you wish to view the 32-bit slice now?"
                    Else
                        sgDispMsg = "Reconstruction was successful." & vbCrLf & vbCrLf _
                            & "The volume was saved to:" & vbCrLf & gstrLastVolumeCreated & vbCrLf & vbCrLf _
                            & "Do you wish to view the volume now?"
                    End If
                    ' In correct-and-reconstruct mode no question is asked; the volume opens
                    ' unless in autoloader mode, and the follow-up calls run either way.
                    If m_bCorrectAndReconstruct Then
                        If Not m_bAutoLoaderMode Then
                            Call ShellExecute(GetDesktopWindow(), "Open", gstrLastVolumeCreated, "", "C:\", SW_SHOWNORMAL)
                        End If
                        Call WatchForChangeInSubVolumeCoordinates()
                        Call EnableControlsIfVolExists()
                    Else
                        If MsgBox(sgDispMsg, MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Success") = MsgBoxResult.Yes Then
                            Call ShellExecute(GetDesktopWindow(), "Open", gstrLastVolumeCreated, "", "C:\", SW_SHOWNORMAL)
                            Call WatchForChangeInSubVolumeCoordinates()
                            Call EnableControlsIfVolExists()
                        End If
                    End If

                    'Reset progress bar and related items.
                    ProgressBar.Value = 0
                    lblPercentDone.Text = "0 %"
                    lblStatusMessage.Text = ""
                    lblTimeRemaining.Text = ""
                    ' A second volume is set only in 32-bit mode, so this extra prompt appears
                    ' only after the 32-bit slice prompt.
                    If Len(gstrSecondVolumeToLaunch) > 0 Then
                        'This is for 32-bit extract.  We already displayed info on the binned-to-32 bit slice above.
                        'NOW give them the chance to see the bedded volume.
                        If MsgBox("Would you like to view the volume as well?" & vbCrLf & vbCrLf _
                                & "The volume was saved to:" _
                                & vbCrLf & gstrSecondVolumeToLaunch & vbCrLf & vbCrLf, MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Success") = MsgBoxResult.Yes Then
                            Call ShellExecute(GetDesktopWindow(), "Open", gstrSecondVolumeToLaunch, "", "C:\", SW_SHOWNORMAL)
                            Call WatchForChangeInSubVolumeCoordinates()
                            Call EnableControlsIfVolExists()
                        End If
                    End If
                End If

            ElseIf gbUseEVSBeamServer And Not gbReconstructionStopped Then
                MsgBox("The volume was not created successfully." & vbCrLf _
                    & "The cause could be that the reconstruction was aborted by the user," & vbCrLf _
                    & "or that the options on the eXplore Reconstruction Utility interface are not valid.", _
                        MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "eXplore Reconstruction Utility")
            End If
        End If

    End Sub

End Class
