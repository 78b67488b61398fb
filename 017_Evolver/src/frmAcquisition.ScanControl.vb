Option Strict Off
Option Explicit On

Partial Friend Class frmAcquisition
	Inherits System.Windows.Forms.Form

	'Before starting a scan, we home the elevation stage (all the
	'stages really) so that we have the highest accuracy.
	'Once we have done this during a series of scans, there is
	'no need to do it again.

	'The installation path

	' Define the shutter control here

	Private Sub cmdStartScan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStartScan.Click

        gLogging.Write("123000: --- cmdStartScan_Click() -----", 0)

        ' If the camera is not inited tell them to put the specimen in first
        If (EVS_FGT_Camera.bFluoroHasBeenRun = False) Then
            ' This prompt appears only while the camera's fluoro has not run. Cancel returns
            ' before anything is changed, so the start button stays enabled.
            If (MsgBox("Place the specimen on the bed, then click OK", MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, "WELVIVEX eXplore Scan Control") = MsgBoxResult.Cancel) Then
                Exit Sub
            End If
        End If

        ' Disable the scan button
        Me.cmdStartScan.Enabled = False

        ' Check if the scanner can scan at the requested framerate
        If EVS_FGT_Camera.protocolIntegrationTime < gShutterControl.getMinExposureTime(m_lBinningMultiple) Then
            ' The protocol integration time is checked against the minimum for the current binning
            ' multiple. The on-screen exposure is checked the same way below, and that value is
            ' what gets copied into the camera before scanning.
            gLogging.Write("123010: Integration time is not valid: " & EVS_FGT_Camera.protocolIntegrationTime & _
            " < " & gShutterControl.getMinExposureTime(m_lBinningMultiple), 0)


            Call MsgBox("The Integration Time specified in your protocol file is not valid." & _
            vbCrLf & "The minimum Integration Time is " & _
            gShutterControl.getMinExposureTime(m_lBinningMultiple) & "ms.", MsgBoxStyle.Critical, "WELVIVEX eXplore Scan Control")
            cmdStartScan.Enabled = True
            Exit Sub
        End If

        ' check to see if there is enough disk space for the scan
        Dim iDiskSpaceRequired As Integer
        ' A nonzero result is shown to the user as the megabytes required, and 0 lets the scan go
        ' ahead.
        iDiskSpaceRequired = EnoughDiskSpaceForScan()
        If (iDiskSpaceRequired <> 0) Then
            Dim strMessage As String
            Dim oDriveInfo As Object
            ' Left(FullName, 3) keeps only the drive root, for example "D:\" from "D:\Data".
            oDriveInfo = New IO.FileInfo(gstrDataPath)
            strMessage = "There is not enough free disk space to scan the specimen." & vbCrLf & _
            "Approximately " & iDiskSpaceRequired & " MB on " & Strings.Left(oDriveInfo.FullName, 3) & " drive is required to scan." & vbCrLf & vbCrLf & _
            "Free disk space then click OK to scan now, otherwise click Cancel."

            gLogging.Write("123020: Not enough free disk space", 0)

            ' OK continues without checking the disk space again.
            If MsgBox(strMessage, MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "WELVIVEX eXplore Scan Control - Warning") = MsgBoxResult.Cancel Then
                gLogging.Write("123030: User chose not to continue", 0)
                cmdStartScan.Enabled = True
                Exit Sub
            Else
                gLogging.Write("123040: User chose to continue", 0)
                ' Otherwise, go ahead and proceed wth the scan.
            End If
        End If

        'UPGRADE_WARNING: Couldn't resolve default property of object txtExposureTimePerView.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If CInt(txtExposureTimePerView.Text) < gShutterControl.getMinExposureTime(m_lBinningMultiple) Then
            'UPGRADE_WARNING: Couldn't resolve default property of object txtExposureTimePerView.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            gLogging.Write("123050: Exposure time is too small: " & CInt(txtExposureTimePerView.Text) & " < " & gShutterControl.getMinExposureTime(m_lBinningMultiple), 0)


            MsgBox("The exposure time must be greater than or equal" & vbCrLf & _
            "to the indicated minimum exposure time of " & gShutterControl.getMinExposureTime(m_lBinningMultiple) & " ms.", _
            MsgBoxStyle.Information, "WELVIVEX eXplore Scan Control")
            ' Focus returns the user to the exposure field so it can be corrected.
            txtExposureTimePerView.Focus()


            cmdStartScan.Enabled = True
            Exit Sub
        End If

        ' If this is an RS-9 system, we use our new trigger model for expousres.
        If gTypeOfScanner = 2 Then
            gLogging.Write("123060: Locus", 0)
            ' Only the edge trigger on scanner type 2 switches the shutter to external mode with
            ' the protocol divider. Other triggers leave the shutter mode as it was.
            If EVS_FGT_Camera.protocolTrigger = EVS_FGT_Camera.triggerEDGE Then
                gLogging.Write("123070: Trigger = EDGE,  Divider = " & EVS_FGT_Camera.protocolDivider, 0)
                gShutterControl.SetTriggerMode("EXTERNAL_WITH_CAMERA_AND_TUBE")
                gShutterControl.SetDivider(EVS_FGT_Camera.protocolDivider)
            End If
        End If

        If ReadyToScan() Then 'ex and cat filters, areas and motors all ready to scan
            gLogging.Write("123090: Ready to scan", 0)

            ' If doing a multibed scan create the subdirectories for the beds
            Dim strSubDirectory As String
            Dim iBed As Short

            '108p deal with multi-bed scanning
            If EVS_FGT_Camera.protocolBedInc > 0 And EVS_FGT_Camera.protocolBedNumPos > 1 Then
                gLogging.Write("123100: Multi-bed scanning in ON", 0)
                For iBed = 1 To EVS_FGT_Camera.protocolBedNumPos
                    strSubDirectory = gstrDataPath & "\" & gstrSubjectID & "\" & gstrScanNumber & "\" & iBed
                    gLogging.Write("123110: Creating " & strSubDirectory, 0)

                    ' A failure to create a folder is reported (an existing folder counts as one), and
                    ' the scan is not started while the folder is missing.
                    If Not (CreateFolder(strSubDirectory)) Then
                        gLogging.Write("123120: Error creating " & strSubDirectory, 0)

                        Call MsgBox("Error creating subdirectories for each bed position to be scanned.", MsgBoxStyle.Critical, "WELVIVEX eXplore Scan Control - Error")
                        If Not IO.Directory.Exists(strSubDirectory) Then
                            cmdStartScan.Enabled = True
                            Exit Sub
                        End If
                    End If

                    ' Copy the Description.txt file to each of the new subdirectories.
                    If Not CopyFile(gstrDataPath & "\" & gstrSubjectID & "\" & gstrScanNumber & "\Description.txt", _
                    strSubDirectory & "\Description.txt") Then
                        Call MsgBox("Could not copy the file Description.txt to" & vbCrLf & strSubDirectory, _
                        MsgBoxStyle.Critical, "WELVIVEX eXplore Scan Control - Warning")
                    End If
                Next
            End If

            ' Disable the appropriate scan options
            chkBrightDarkFirst.Enabled = False
            ' These options are locked so they cannot change once the scan is being prepared.
            chkUseFluoroROI.Enabled = False
            chkTwoClickScan.Enabled = False
            chkHomeAllStages.Enabled = False
            cmdCreateProtocol.Enabled = False


            ' Scan the dark and bright first
            If chkBrightDarkFirst.CheckState = 1 Then
                gLogging.Write("123130: Scanning the bright and dark first", 0)

                EVS_FGT_Camera.bScanBrightDarkFirst = True

                'Not this generation
                If gTypeOfScanner = 1 Then
                    gLogging.Write("123140: Locus SP", 0)

                    ' For scanner type 1 the specimen must come out first, because the bright and
                    ' dark images are captured before the acquisition.
                    MsgBox("Please remove the specimen from the scanner then click OK.", MsgBoxStyle.Information, "WELVIVEX eXplore Scan Control")
                End If
            Else
                gLogging.Write("123150: Scanning acqs first", 0)
                EVS_FGT_Camera.bScanBrightDarkFirst = False
            End If

            ' Load the registry hive that knows if the motors are dirty
            Dim bResult As Boolean
            bResult = False
            Dim objKey As Microsoft.Win32.RegistryKey
            ' The key is opened writable because the dirty flag may be deleted below. If the key
            ' is missing, objKey is Nothing and the stages count as not dirty. The key stays open
            ' until after Scan returns and is closed on both outcomes.
            objKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
            If Not objKey Is Nothing Then
                ' Only the exact value "dirty" counts. A missing value reads as "".
                If objKey.GetValue("MotorDirtyFlag", "") = "dirty" Then
                    gLogging.Write("123160: Motor dirty flag = dirty", 0)
                    bResult = True
                End If
            End If

            ' Home the stages before the scan if specified or the stages are dirty.
            If (chkHomeAllStages.Checked = True) Or bResult Then
                ' m_bStagesHaveBeenHomed lives as long as this form, so later scans skip both
                ' homing and the move to starting positions.
                If Not m_bStagesHaveBeenHomed Then

                    gLogging.Write("123170: Homing the stages", 0)

                    'UPGRADE_WARNING: Couldn't resolve default property of object txtBinMode.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If txtBinMode.Text = "1 x 1" Then
                        ' Bin mode text other than these three leaves protocolBinMode unchanged.
                        EVS_FGT_Camera.protocolBinMode = 1
                        'UPGRADE_WARNING: Couldn't resolve default property of object txtBinMode.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    ElseIf txtBinMode.Text = "2 x 2" Then
                        EVS_FGT_Camera.protocolBinMode = 2
                        'UPGRADE_WARNING: Couldn't resolve default property of object txtBinMode.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    ElseIf txtBinMode.Text = "4 x 4" Then
                        EVS_FGT_Camera.protocolBinMode = 4
                    End If
                    EVS_FGT_Camera.HomeStages()

                    ' The dirty flag is cleared only on this homing path. DeleteValue with False
                    ' does not throw when the value is already gone, and Flush commits the
                    ' removal.
                    m_bStagesHaveBeenHomed = True

                    ' Clear and flush the registry hive.
                    If objKey IsNot Nothing Then
                        objKey.DeleteValue("MotorDirtyFlag", False)
                        objKey.Flush()
                    End If
                End If

            Else
                gLogging.Write("123190: Don't home the stages", 0)
                ' Move the stages to the starting positions so the images will start with
                ' magnification = 1
                If Not m_bStagesHaveBeenHomed Then
                    gLogging.Write("123200: Moving stages to starting positions", 0)
                    ' This move makes the images start at magnification 1. It runs only while no
                    ' earlier scan on this form has homed or positioned the stages.
                    EVS_FGT_Camera.MoveStagesToStartingPositions()
                    gLogging.Write("123210: Done moving stages to starting positions", 0)
                    m_bStagesHaveBeenHomed = True
                End If
            End If

            Dim bHomeTheStages As Integer

            ' This is 1 only when fluoro has not run on this form and exactly one scan has
            ' completed.
            If m_bFluoroHasRun = False And giNumberOfScansCompleted = 1 Then
                gLogging.Write("123220: bHomeTheStages = 1", 0)

                bHomeTheStages = 1
            Else
                gLogging.Write("123230: bHomeTheStages = 0", 0)

                bHomeTheStages = 0
            End If

            ' User options are disabled before the parameter files are written and the scan
            ' starts.
            EnableUserOptions(False)

            ' Save down integration time since that can change dynamically based on binning, etc.
            gLogging.Write("123240: EVS_FGT_Camera.IntegrationTime = " & txtExposureTimePerView.Text, 0)
            'UPGRADE_WARNING: Couldn't resolve default property of object txtExposureTimePerView.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            EVS_FGT_Camera.protocolIntegrationTime = CInt(txtExposureTimePerView.Text)

            ' Tell the camera control where to save the acquisition views and write the scan info to.
            gLogging.Write("123250: EVS_FGT_Camera.SetScanDir(" & gstrDataPath & "\" & gstrSubjectID & "\" & gstrScanNumber & ")", 0)

            ' The scan directory must be set before Scan, because the camera saves its views and
            ' scan info there.
            EVS_FGT_Camera.SetScanDirectory(gstrDataPath & "\" & gstrSubjectID & "\" & gstrScanNumber)


            gLogging.Write("123300: EVS_FGT_Camera.bCaptureBright = " & gbCaptureBright.ToString, 0)
            gLogging.Write("123310: EVS_FGT_Camera.bCaptureDark = " & gbCaptureDark.ToString, 0)

            ' Both capture flags must be copied before Scan is called.
            EVS_FGT_Camera.bCaptureBright = gbCaptureBright
            ' Indicate whether or not to capture a dark image...
            EVS_FGT_Camera.bCaptureDark = gbCaptureDark

            If EVS_FGT_Camera.protocolBedInc > 0 And EVS_FGT_Camera.protocolBedNumPos > 1 Then
                gLogging.Write("123320: Multi-bed scan", 0)

                ' Each bed gets its own files in its numbered subfolder. A suffix of "\2" writes
                ' to ...\ScanNumber\2\Parameters.txt, and "" writes to the scan folder itself.
                For iBed = 1 To EVS_FGT_Camera.protocolBedNumPos
                    ' Write the scan parameters file to the root of the scan directory, then copy.
                    WriteScanParametersFile("\" & iBed)
                    WriteEvolverLogFile("\" & iBed)

                    WriteFullRFanFile("\" & iBed)
                    CopyFiles("\" & iBed)
                Next
            Else
                gLogging.Write("123330: Normal scan", 0)

                ' Write the scan parameters file to the root of the scan directory, then copy.
                WriteScanParametersFile("")
                WriteEvolverLogFile("")

                WriteFullRFanFile("")

                ' Copy the file to the subdirectory of the scan directory.
                CopyFiles("")
            End If

            ' This is set before the generator wait and before Scan, so it stays True even when
            ' Scan returns an error.
            m_bStartScanCalled = True

            'udpate lengthy ser port command to new timing issue
            If gTypeOfXRayGenerator = 2 Then
                gLogging.Write("123340: CPI Generator", 0)

                Dim dateTimeReg As Date
                Dim timeReg As Integer
                ' When the generator type is 2, the scan waits until XRayTime.txt was last written
                ' at least 180 seconds ago. For example, if it was written 50 s ago, the caption
                ' counts down from 130. The loop polls about every 245 ms, and DoEvents keeps the
                ' form responsive while it waits.
                dateTimeReg = System.IO.File.GetLastWriteTime(gInstallPath & "\XRay\XRayTime.txt")
                timeReg = DateDiff(DateInterval.Second, dateTimeReg, Now)

                Do Until timeReg >= 180
                    System.Windows.Forms.Application.DoEvents()
                    ' Update the form caption.  By doing this, the scan screen can be closed anytime.
                    frmAcquisition.DefInstance.Text = "WELVIVEX eXplore Scan Control - The scan will begin in " & (180 - timeReg) & " seconds"
                    timeReg = DateDiff(DateInterval.Second, dateTimeReg, Now)
                    Sleep(245)
                Loop
            End If
            System.Windows.Forms.Application.DoEvents()

            ' This sets gStartTime to the default Date value, 1/1/0001.
            gStartTime = CDate(Nothing)  ' Reset the scan timer
            gLogging.Write("123350: Calling EVS_FGT_Camera.Scan(" & gstrDataPath & "\" & gstrSubjectID & "\" & gstrScanNumber & "\acq, " & bHomeTheStages & ")", 0)

            ' Start the scan. If lResult returns 0, then all is well, if other, then not successful.
            Dim lResult As Integer
            lResult = EVS_FGT_Camera.Scan()

            gLogging.Write("123360: Back from EVS_FGT_Camera.Scan, result = " & lResult, 0)

            ' NOTE: In the rare case that other errors are returned from the program,
            ' we do not need to exit the program. This has to be handled differently.
            ' Doesn't hurt to have other errors of this much higher,  Minor issues should
            ' return about a -100.
            If lResult <> EVS_FGT_Camera.evsSuccess Then
                Dim strMessage As String
                ' -10 and -20 are matched as literals, and the other codes through the control's
                ' constants. Any other code gets the generic message, which still shows the
                ' number.
                Select Case lResult
                    Case -10
                        strMessage = "Error: " & lResult & vbCrLf & vbCrLf & _
                        "The detector could not be initialized."
                    Case -20
                        strMessage = "Error: " & lResult & vbCrLf & vbCrLf & _
                        "The frame grabber could not be initialized."
                    Case EVS_FGT_Camera.evsErrorNoPath
                        strMessage = "Error: " & lResult & vbCrLf & vbCrLf & _
                        "The directory to save the acquisition data to could not be found.  Please exit the program and try the acquisition again."
                    ' These error numbers are problem in the Protocol file
                    Case EVS_FGT_Camera.evsErrorBadNumFramesToCapture
                        strMessage = "Error: " & lResult & vbCrLf & vbCrLf & _
                        "There is an error with the selected protocol file.  The frames to capture must be at least 1."
                    Case EVS_FGT_Camera.evsErrorBadNumberFramesToAvg
                        strMessage = "Error: " & lResult & vbCrLf & vbCrLf & _
                        "There is an error with the selected protocol file.  The frames to average must be at least 1."
                    Case EVS_FGT_Camera.evsErrorSnappingImage
                        strMessage = "Error: " & lResult & vbCrLf & vbCrLf & _
                        "This is a problem communicating with the camera.  Please ensure that all connections in the system are made."

                    ' cpi tube errors
                    Case EVS_FGT_Camera.evsErrorNoTubeFile
                        strMessage = "Error: " & lResult & vbCrLf & vbCrLf & _
                        "The X-Ray tube file is missing."
                    Case EVS_FGT_Camera.evsErrorTubeFileCorrupt
                        strMessage = "Error: " & lResult & vbCrLf & vbCrLf & _
                        "The X-Ray tube file is corrupt."
                    Case EVS_FGT_Camera.evsErrorUnknownTube
                        strMessage = "Error: " & lResult & vbCrLf & vbCrLf & _
                        "The X-Ray tube file contains an unknown model number."

                    Case EVS_FGT_Camera.evsErrorConnectingToController
                        strMessage = "Error: " & lResult & vbCrLf & vbCrLf & _
                        "Could not connect to the X-Ray/Motor controller."
                    Case Else
                        strMessage = "Error: " & lResult & vbCrLf & vbCrLf & _
                        "The scan was not successful."
                End Select

                gLogging.Write("123370: " & strMessage, 0)

                Call MsgBox(strMessage, MsgBoxStyle.Critical, "WELVIVEX eXplore Scan Control")

                ' Enable the scan screen's stop button (red) for closure.
                EnableUserOptions(True)
                ' On failure, the options and the start button are enabled again so the user can
                ' retry.
                cmdStartScan.Enabled = True

                If objKey IsNot Nothing Then objKey.Close()

                Exit Sub
            Else
                If objKey IsNot Nothing Then objKey.Close()
            End If
        Else
            cmdStartScan.Enabled = True
            Exit Sub
        End If
        gLogging.Write("123380: Almost done", 0)


        ' Disable the scan screen's scan button (green).
        cmdStartScan.Enabled = False

        ' Enable the scan screen's stop button (red).
        cmdStopScan.Enabled = True

        ' Disable the scan screen's quit button (blue).
        cmdQuit.Enabled = False

        ' Start showing the percent done and expected time remaining.
        Me.lblExpectedTime.Visible = True
        Me.Label11.Visible = True

        ' This placeholder shows until the progress updates supply a real time.
        lblExpectedTime.Text = "calculating..."

        gLogging.Write("123999: ___ cmdStartScan_Click() _____", 0)

    End Sub

    ''' <summary>
    ''' Creates or overwrites Parameters.txt in the scan folder plus strSubDirectory, which is
    ''' either "" or "\n" for bed n. The folder must already exist. CreateText runs before On Error
    ''' Resume Next, so a failure to create the file propagates to the caller.
    ''' </summary>
    Private Sub WriteScanParametersFile(ByRef strSubDirectory As String)

        gLogging.Write("124000: --- WriteScanParametersFile(" & strSubDirectory & ") -----", 0)

        Dim oTextWriter As IO.TextWriter
        Dim oMotorPositionStreamReader As System.IO.TextReader
        Dim oBedStreamReader As System.IO.TextReader

        oTextWriter = System.IO.File.CreateText(gstrDataPath & "\" & gstrSubjectID & "\" & gstrScanNumber & strSubDirectory & "\Parameters.txt")

        ' Resume on errors so as not to abort the software
        ' if an error occurs while recording the file.
        On Error Resume Next


        ' From here on, On Error Resume Next skips any failing line and still writes the rest. For
        ' example, a missing motor position file leaves out only that stage line.
        If gTypeOfScanner = 1 Then
            oTextWriter.WriteLine("System:                 MS-8")
        ElseIf gTypeOfScanner = 2 Then
            oTextWriter.WriteLine("System:                 RS-9")
        End If

        oTextWriter.WriteLine("Protocol:               " & cmbProtocol.Text)
        oTextWriter.WriteLine("Date:                   " & Format$(Now, "Long Date"))
        oTextWriter.WriteLine("Time:                   " & Format$(Now, "Long Time"))

        'UPGRADE_WARNING: Couldn't resolve default property of object lblkVp.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        oTextWriter.WriteLine("kVp:                    " & lblkVp.Text)
        'UPGRADE_WARNING: Couldn't resolve default property of object lblmA.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        oTextWriter.WriteLine("uA:                     " & lblmA.Text)
        oTextWriter.WriteLine("High uA:                " & EVS_FGT_Camera.protocolHighUA)
        oTextWriter.WriteLine("Low uA:                 " & EVS_FGT_Camera.protocolLowUA)
        ' Special is always written as 0.
        oTextWriter.WriteLine("Special:                0")
        oTextWriter.WriteLine("Number of Views:        " & EVS_FGT_Camera.protocolViews)
        oTextWriter.WriteLine("Frames Averaged:        " & giFramesToAverage)
        oTextWriter.WriteLine("Angle of Increment:     " & EVS_FGT_Camera.IncrementAngle)

        'UPGRADE_WARNING: Couldn't resolve default property of object txtExposureTimePerView.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        oTextWriter.WriteLine("Exposure Time (ms):     " & txtExposureTimePerView.Text)
        oTextWriter.WriteLine("Detector Position (mm): " & EVS_FGT_Camera.protocolDetectorPosition)
        oTextWriter.WriteLine("Object Position (mm):   " & EVS_FGT_Camera.protocolObjectPosition)
        oTextWriter.WriteLine("Detector Spacing (mm):  " & EVS_FGT_Camera.protocolDetectorSpacing)
        'UPGRADE_WARNING: Couldn't resolve default property of object txtScanTechnique.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        oTextWriter.WriteLine("Technique:              " & txtScanTechnique.Text)
        'UPGRADE_WARNING: Couldn't resolve default property of object txtBinMode.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        oTextWriter.WriteLine("Binning:                " & txtBinMode.Text)

        ' Six decimals are used, so a pixel size of 0.0465 is written as "0.046500".
        oTextWriter.WriteLine("Resolution (mm):        " & Format$(CalculatePixelSize(), "0.000000"))

        If gTypeOfScanner = 1 Then
            ' Only the first line of the position file is used, trimmed. The elevation file is
            ' read for scanner type 1 and the bed file for type 2.
            oMotorPositionStreamReader = System.IO.File.OpenText(gInstallPath & "\Motors\PositionOfElevation")
            oTextWriter.WriteLine("Elevation Stage:        " & Trim(oMotorPositionStreamReader.ReadLine))
            oMotorPositionStreamReader.Close()
        End If

        If gTypeOfScanner = 2 Then
            oBedStreamReader = System.IO.File.OpenText(gInstallPath & "\Motors\PositionOfBed")
            oTextWriter.WriteLine("Bed Stage:              " & Trim(oBedStreamReader.ReadLine))
            oBedStreamReader.Close()

        End If

        ' If the system is RS-9 (a.k.a. Locus) write to the Parameters file
        ' with the external trigger type.
        If (gTypeOfScanner = 2) Then
            ' Any other trigger value writes no Trigger line.
            If EVS_FGT_Camera.protocolTrigger = EVS_FGT_Camera.triggerINTERNAL Then
                oTextWriter.WriteLine("Trigger:                Internal")
            ElseIf EVS_FGT_Camera.protocolTrigger = EVS_FGT_Camera.triggerEDGE Then
                oTextWriter.WriteLine("Trigger:                Edge")
            ElseIf EVS_FGT_Camera.protocolTrigger = EVS_FGT_Camera.triggerBREATHHOLD Then
                oTextWriter.WriteLine("Trigger:                Breath Hold")
            End If
        End If

        If EVS_FGT_Camera.protocolbContinuousScan = True Then
            oTextWriter.WriteLine("Continuous:             True")
        ElseIf EVS_FGT_Camera.protocolbContinuousScan = False Then
            oTextWriter.WriteLine("Continuous:             False")
        End If

   
        ' Close is still reached when earlier lines failed, because errors are resumed.
        oTextWriter.Close()
        gLogging.Write("124999: ___ WriteScanParametersFile(" & strSubDirectory & ") _____", 0)
    End Sub

    Private Sub cmdPauseScan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPauseScan.Click
    End Sub

    ''' <summary>
    ''' Stops the running scan and leaves the start, pause, stop and quit buttons all disabled.
    ''' </summary>
    Private Sub cmdStopScan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStopScan.Click

        gLogging.Write("126000: --- cmdStopScan_Click() -----", 0)

        ' Disable the scan screen's stop button (red) so it can only be clicked once.
        cmdStopScan.Enabled = False
        ' gbStopScan is public and is set before StopScanning is called.
        gbStopScan = True

        ' Set the expected time remaining to 0 so it cannot go negative.
        lblExpectedTime.Text = "0"
        lblPercentDone.Text = "0 %"

        ' Reset the progress bar to 0.
        ProgressBar.Value = 0
        ' DoEvents repaints the zeroed progress before the blocking stop call.
        System.Windows.Forms.Application.DoEvents()


        ' Stop the scan...call a function in the camera control module.
        gLogging.Write("126010: EVS_FGT_Camera.StopScanning()", 0)

        EVS_FGT_Camera.StopScanning()

        ' Keep the same text on the cmdPauseScan button.
        cmdPauseScan.Text = "Pause Scan"

        ' Disable all appropriate buttons on the scan screen (except quit).
        cmdStartScan.Enabled = False
        ' Nothing in this handler enables these buttons again.
        cmdPauseScan.Enabled = False
        cmdStopScan.Enabled = False

        ' Disable the scan screen's quit button (blue).
        cmdQuit.Enabled = False

        ' Don't save settings here because the user is using stop
        ' as an abort...
        gLogging.Write("126999: ___ cmdStopScan_Click() _____", 0)
    End Sub

End Class
