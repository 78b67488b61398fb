' Handles the events that the camera control raises on the acquisition form: vial removal between
' scans, capture progress, message pumping and scan completion. During vial removal the camera's
' elevation and magazine axes go to the autoloader's load positions. A separate autoloader object
' then unloads the vial and closes the scanner door, the axes are returned, and a resume flag is
' written to the registry. Progress events become a remaining-time estimate and a progress bar
' value. In automatic mode a Stop value of YES in the autoloader registry key is checked at
' several points and ends the run through the stop and quit handlers; ScanFinished may launch a
' reconstruction utility and ends the process in automatic mode.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32

Partial Friend Class frmAcquisition
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the camera asks for the vial to be taken out of the scanner. The order matters:
    ''' the elevation position is read before any move so it can be restored at the end, the axes
    ''' reach the load positions before the autoloader unloads, and the camera moves its axes back
    ''' only after the autoloader has disconnected.
    ''' </summary>
    Private Sub EVS_FGT_Camera_AL_RemoveVialFromScanner(ByVal eventSender As System.Object, ByVal eventArgs As AxJalviLio._DEVS_FGT_CameraEvents_AL_RemoveVialFromScannerEvent) Handles EVS_FGT_Camera.AL_RemoveVialFromScanner
        Dim objRegistryKey As RegistryKey
        Dim objPosition As Double
        Dim objAutoloaderRegistryKey As RegistryKey

        gLogging.Write("127000: --- EVS_FGT_Camera_AL_RemoveVialFromScanner() -----", LoggingClass.eLoggingInfo.Trace)
        objRegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
        objAutoloaderRegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\AutoLoader", True)
        ' Saved elevation to restore later; a missing value falls back to "0", which gives 0.0.
        objPosition = CDbl(objRegistryKey.GetValue("PositionOfElevation", "0"))
        gLogging.Write("127010: Position of elevation = " & objPosition, LoggingClass.eLoggingInfo.Trace)
        gLogging.Write("127020: Move AL to Elevation load position", LoggingClass.eLoggingInfo.Trace)
        ' Both load positions come from the autoloader key, with defaults of "0" for elevation and
        ' 100 for the magazine when absent. Option Strict Off lets the raw registry object pass as
        ' the position argument.
        EVS_FGT_Camera.AL_MoveElevationToPosition(objAutoloaderRegistryKey.GetValue("ElevationLoadPosition", "0"))
        gLogging.Write("127030: Move AL to Mag load position", LoggingClass.eLoggingInfo.Trace)
        EVS_FGT_Camera.AL_MoveMagToPosition(objAutoloaderRegistryKey.GetValue("MagLoadPosition", 100))
        ' Stop is checked before the autoloader is touched. The test upper-cases the value, so
        ' "Yes" or "yes" also stop, and any other value, or none, continues.
        If gbAutomatic Then
            gLogging.Write("127040: Automatic mode", LoggingClass.eLoggingInfo.Trace)
            objAutoloaderRegistryKey.Close()
            objAutoloaderRegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\AutoLoader", True)
            If CStr(objAutoloaderRegistryKey.GetValue("Stop", "No")).ToUpper = "YES" Then
                gLogging.Write("127050: Automatic mode - Stop the scan", LoggingClass.eLoggingInfo.Trace)
                ' Stop and quit are called directly with Nothing arguments, so those handlers must
                ' not rely on sender or event arguments. Quit is enabled before it is invoked.
                cmdStopScan_Click(Nothing, Nothing)
                cmdQuit.Enabled = True
                gLogging.Write("127060: Automatic mode - Calling CmdQuit_Click", LoggingClass.eLoggingInfo.Trace)
                CmdQuit_Click(Nothing, Nothing)
                gLogging.Write("127070: Automatic mode - Back from CmdQuit_Click", LoggingClass.eLoggingInfo.Trace)
                Exit Sub
            End If
        End If

        gLogging.Write("127080: Connecting to the AL", LoggingClass.eLoggingInfo.Trace)
        ' A new autoloader object is created for each removal and replaces the field; Disconnect
        ' further down is its matching close.
        autoLoader = New AutoLoaderClass(gLogging, True, False, Nothing)
        gLogging.Write("127090: Done connecting to the AL", LoggingClass.eLoggingInfo.Trace)


        ' The loaded vial number is logged before unloading and is read again for the error
        ' message if unloading fails.
        gLogging.Write("127100: Unload Vial " & autoLoader.GetNumberOfLoadedVial(), LoggingClass.eLoggingInfo.Trace)
        ' Any negative return counts as failure. End then terminates the whole process at once,
        ' without closing forms or registry keys.
        If (autoLoader.UnloadVial() < 0) Then
            gLogging.Write("127110: Error: Could not Unload Vial number " & CInt(autoLoader.GetNumberOfLoadedVial()), LoggingClass.eLoggingInfo.Trace)
            MsgBox("Error: Could not unload vial number " & CInt(autoLoader.GetNumberOfLoadedVial()) & ".", 16)
            End
        End If


        ' Stop is checked again after the unload, so a request set during the unload takes effect
        ' before the door is closed. On this path CloseScannerDoor, SaveStateToRegistry and
        ' Disconnect are not called.
        If gbAutomatic Then
            objAutoloaderRegistryKey.Close()
            objAutoloaderRegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\AutoLoader", True)
            If CStr(objAutoloaderRegistryKey.GetValue("Stop", "No")).ToUpper = "YES" Then
                gLogging.Write("127120: Stopping", LoggingClass.eLoggingInfo.Trace)
                gLogging.Write("127130: Starting cmdStopScan_Click", LoggingClass.eLoggingInfo.Trace)
                cmdStopScan_Click(Nothing, Nothing)
                cmdQuit.Enabled = True
                gLogging.Write("127140: Starting CmdQuit_Click", LoggingClass.eLoggingInfo.Trace)
                CmdQuit_Click(Nothing, Nothing)
                gLogging.Write("127150: Back from CmdQuit_Click", LoggingClass.eLoggingInfo.Trace)
                Exit Sub
            End If
        End If

        gLogging.Write("127170: Calling autoLoader.CloseScannerDoor", LoggingClass.eLoggingInfo.Trace)
        ' Only a return of exactly -1 counts as failure here, unlike the unload check, which
        ' rejects any negative value.
        If (autoLoader.CloseScannerDoor(False) = -1) Then
            gLogging.Write("127180: Cannot close scanner door", LoggingClass.eLoggingInfo.Trace)
            MsgBox("Error: Could not close the scanner door.", 16)
            gLogging.Write("127190: Good-bye", LoggingClass.eLoggingInfo.Trace)
            End
        End If
        ' State is saved while the autoloader is still connected, and only then is the connection
        ' closed.
        autoLoader.SaveStateToRegistry()
        gLogging.Write("127200: Calling autoloader.Disconnect()", LoggingClass.eLoggingInfo.Trace)
        autoLoader.Disconnect()
        gLogging.Write("127210: Back from autoloader.Disconnect()", LoggingClass.eLoggingInfo.Trace)

        gLogging.Write("127220: Calling EVS_FGT_Camera.AL_MoveElevationToPosition(" & objPosition & ")", LoggingClass.eLoggingInfo.Trace)
        ' Elevation returns to the value read on entry. The magazine goes to the protocol's object
        ' position, not to a saved value.
        EVS_FGT_Camera.AL_MoveElevationToPosition(objPosition)
        gLogging.Write("127230: EVS_FGT_Camera.AL_MoveMagToPosition(" & EVS_FGT_Camera.protocolObjectPosition & ")", LoggingClass.eLoggingInfo.Trace)
        EVS_FGT_Camera.AL_MoveMagToPosition(EVS_FGT_Camera.protocolObjectPosition)

        'Save the value to resume the scan
        ' Opened again: SaveStateToRegistry closed the autoloader's own handle of this key, and
        ' Mono's registry then refuses the handles still open on it.
        objAutoloaderRegistryKey.Close()
        ' The resume flag is stored as the string "True", not as a numeric value.
        objAutoloaderRegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\AutoLoader", True)
        objAutoloaderRegistryKey.SetValue("FGT_ResumeScan", "True")
        ' This closes the key opened last; the flag above goes into that same key.
        objAutoloaderRegistryKey.Close()
        ' This key has been open since entry, only for reading PositionOfElevation.
        objRegistryKey.Close()
        gLogging.Write("127999: ___ EVS_FGT_Camera_AL_RemoveVialFromScanner() _____", LoggingClass.eLoggingInfo.Trace)
    End Sub
    ''' <summary>
    ''' Turns camera progress into the percent shown on the bar, the label and the window title,
    ''' plus an estimate of the time left. In automatic mode it first checks Stop, so a stop request
    ''' takes effect at the next progress event.
    ''' </summary>
    Private Sub EVS_FGT_Camera_UpdateCaptureProgress(ByVal eventSender As System.Object, ByVal eventArgs As AxJalviLio._DEVS_FGT_CameraEvents_UpdateCaptureProgressEvent) Handles EVS_FGT_Camera.UpdateCaptureProgress
        Dim dblNumberOfSecPerPercent As Double
        Dim strTemp As String
        Dim lngNumberOfSecDiffBetweenPercent As Long
        Dim dblExpectedNumberOfSecForFullScan As Double
        Dim lHours As Integer
        Dim lMinutes As Integer
        Dim lSeconds As Integer
        Dim objAutoloaderRegistryKey As RegistryKey

        If gbAutomatic Then
            gLogging.Write("128010: Automatic mode", LoggingClass.eLoggingInfo.Trace)
            ' Opened fresh for each event and closed when no stop is requested.
            objAutoloaderRegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\AutoLoader", True)
            If CStr(objAutoloaderRegistryKey.GetValue("Stop", "No")).ToUpper = "YES" Then
                gLogging.Write("128020: Automatic mode - Stop scanning now", LoggingClass.eLoggingInfo.Trace)
                gLogging.Write("128030: Automatic mode - Calling cmdStopScan_Click", LoggingClass.eLoggingInfo.Trace)
                cmdStopScan_Click(Nothing, Nothing)
                cmdQuit.Enabled = True
                gLogging.Write("128040: Automatic mode - Calling CmdQuit_Click", LoggingClass.eLoggingInfo.Trace)
                CmdQuit_Click(Nothing, Nothing)
                gLogging.Write("128050: Automatic mode - Back from CmdQuit_Click", LoggingClass.eLoggingInfo.Trace)
                Exit Sub
            End If
            objAutoloaderRegistryKey.Close()
        End If

        ' Label with number of minutes left


        lblExpectedTime.Visible = True
        Label11.Visible = True

        ' gStartTime still holding the default Date means no start has been recorded. The first
        ' progress event sets it, so elapsed time is measured from that event.
        If gStartTime = Nothing Then
            gStartTime = Now
        End If

        ' The event value divided by 100 is used as the percent complete everywhere below,
        ' whatever the variable name suggests.
        dblNumberOfSecPerPercent = eventArgs.percentDone / 100
        ' Below 2 percent no estimate is shown; this also avoids dividing by zero at 0 percent.
        If dblNumberOfSecPerPercent < 2 Then
            lblExpectedTime.Text = "calculating..."
        Else
            lngNumberOfSecDiffBetweenPercent = DateDiff(DateInterval.Second, gStartTime, Now)
            ' Remaining seconds scale the elapsed time by the ratio of work left to work done. At
            ' 25 percent after 300 s: (100-25)/25*300 = 900 s.
            dblExpectedNumberOfSecForFullScan = (100 - dblNumberOfSecPerPercent) / dblNumberOfSecPerPercent * lngNumberOfSecDiffBetweenPercent
            ' Hours and minutes are taken off by flooring; 900 s gives 0 h, 15 m and 0 s, shown as
            ' "15m:0s".
            lHours = Int(dblExpectedNumberOfSecForFullScan / (60 * 60))
            dblExpectedNumberOfSecForFullScan -= (lHours * (60 * 60))
            lMinutes = Int(dblExpectedNumberOfSecForFullScan / 60)
            dblExpectedNumberOfSecForFullScan -= lMinutes * 60
            ' Storing the leftover into an Integer rounds rather than truncates, so 59.6 becomes
            ' 60.
            lSeconds = dblExpectedNumberOfSecForFullScan ' Implicit conversion to Int
            strTemp = ""
            ' Zero hour or minute parts are left out, so 3605 s shows as "1h:5s" and 42 s as
            ' "42s".
            If lHours > 0 Then
                strTemp = CStr(lHours) & "h:"
            End If
            If lMinutes > 0 Then
                strTemp = strTemp & CStr(lMinutes) & "m:"
            End If
            strTemp = strTemp & CStr(lSeconds) & "s"

            lblExpectedTime.Text = strTemp
        End If

        ' The percent and time of this event are kept in form fields; this handler does not read
        ' them back.
        m_bCalculateExpectedScanTime = True
        m_lPreviousPercentDone = eventArgs.percentDone
        m_dtPreviousCaptureTime = Now

        'Update the progress bar (be carefull not to overload it with value that are out of boundary -> If condition

        If (CInt(dblNumberOfSecPerPercent) >= Me.ProgressBar.Minimum And CInt(dblNumberOfSecPerPercent) <= Me.ProgressBar.Maximum) Then
            Me.ProgressBar.Value = CInt(dblNumberOfSecPerPercent)
            lblPercentDone.Text = CStr(CInt(dblNumberOfSecPerPercent)) & " %"
            DefInstance.Text = CStr(CInt(dblNumberOfSecPerPercent)) & " % - WELVIVEX eXplore Scan Control"

            Application.DoEvents()
        End If

    End Sub
    ''' <summary>
    ''' Pumps pending window messages whenever the camera raises EventsDo, so the form keeps
    ''' responding during camera work.
    ''' </summary>
    Private Sub EVS_FGT_Camera_EventsDo(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles EVS_FGT_Camera.EventsDo
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs when the camera reports the scan done. It marks completion and disables every button,
    ''' then launches reconstruction, reports success or reports an abort. Finally it re-enables
    ''' Quit or, in automatic mode, quits and ends the process.
    ''' </summary>
    Private Sub EVS_FGT_Camera_ScanFinished(ByVal eventSender As System.Object, ByVal eventArgs As AxJalviLio._DEVS_FGT_CameraEvents_ScanFinishedEvent) Handles EVS_FGT_Camera.ScanFinished
        Dim objAcquisitionRegistryKey As RegistryKey
        Dim strReconUtilityPathAndName As String
        Dim objReconInterfaceFileInfo As System.IO.FileInfo
        Dim astrCommandLine(4) As String

        gLogging.Write("130000: --- EVS_FGT_Camera_ScanFinished() -----", LoggingClass.eLoggingInfo.Trace)

        m_bScanCompleted = True

        EnableUserOptions(False)
        cmdStartScan.Enabled = False
        cmdPauseScan.Enabled = False
        cmdStopScan.Enabled = False
        cmdQuit.Enabled = False

        ' For scanner type 2 the handler is switched straight back off, so runtime errors
        ' propagate. For other types Resume Next stays active, and statements that fail in the
        ' rest of this handler are skipped.
        On Error Resume Next
        If gTypeOfScanner = 2 Then
            On Error GoTo 0
        End If

        Beep()

        ' False means the scan ran to its end. Reconstruction is offered only with the two-click
        ' option outside automatic mode.
        If gbStopScan = False Then
            gLogging.Write("130030: gsStopScan = " & gbStopScan.ToString, LoggingClass.eLoggingInfo.Trace)
            If chkTwoClickScan.Checked And Not gbAutomatic Then
                gLogging.Write("130040: chkTwoClickScan.Checked = " & chkTwoClickScan.ToString, LoggingClass.eLoggingInfo.Trace)

                ' A missing Recon key or value leaves the path empty, which leads to the "could
                ' not be found" message below.
                objAcquisitionRegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Recon", False)
                strReconUtilityPathAndName = ""
                If Not (objAcquisitionRegistryKey Is Nothing) Then
                    strReconUtilityPathAndName = CStr(objAcquisitionRegistryKey.GetValue("ReconInterfaceExe", ""))
                    objAcquisitionRegistryKey.Close()
                End If


                gLogging.Write("130050: Recon Utility is here: " & strReconUtilityPathAndName, LoggingClass.eLoggingInfo.Trace)

                If strReconUtilityPathAndName.Trim.Length > 0 Then
                    objReconInterfaceFileInfo = New System.IO.FileInfo(strReconUtilityPathAndName)
                    ' The early exits re-enable Quit themselves because they skip the common tail
                    ' that does it.
                    If Not objReconInterfaceFileInfo.Exists Then
                        gLogging.Write("130060: Could not find Recon Utility", LoggingClass.eLoggingInfo.Trace)
                        MsgBox("Could not find Reconstruction Utility here: " & vbCrLf & strReconUtilityPathAndName & vbCrLf & "Reconstruction can not be done at this time.", 16, "Error")
                        cmdQuit.Enabled = True
                        Exit Sub
                    End If

                    strReconUtilityPathAndName = objReconInterfaceFileInfo.FullName
                    ' The log path is built from data path, subject and scan number. With more
                    ' than one bed position, the first bed's folder "1" is added before the file
                    ' name.
                    astrCommandLine(0) = gstrDataPath & "\" & gstrSubjectID & "\" & gstrScanNumber
                    If EVS_FGT_Camera.protocolBedNumPos > 1 Then
                        astrCommandLine(0) += "\" & "1" & "\"
                    End If
                    astrCommandLine(0) += "\evolver.log"
                    gLogging.Write("130070: Evolver.log file = " & astrCommandLine(0), LoggingClass.eLoggingInfo.Trace)
                    objReconInterfaceFileInfo = New IO.FileInfo(astrCommandLine(0))
                    ' If no log exists there, the parent of the scan folder is tried; FullName
                    ' resolves the ".." into an absolute path.
                    If Not objReconInterfaceFileInfo.Exists Then
                        astrCommandLine(0) = gstrDataPath & "\" & gstrSubjectID & "\" & gstrScanNumber & "\..\evolver.log"
                        gLogging.Write("Launching this data in Recon Interface: " & astrCommandLine(0), LoggingClass.eLoggingInfo.Trace)
                        objReconInterfaceFileInfo = New IO.FileInfo(astrCommandLine(0))
                        If Not objReconInterfaceFileInfo.Exists Then
                            gLogging.Write("130080: Could not fine the file: " & astrCommandLine(0), LoggingClass.eLoggingInfo.Trace)
                            MsgBox("Could not find scan data." & vbCrLf & "Reconstruction can not be done at this time.", 16, "Error")
                            cmdQuit.Enabled = True
                            Exit Sub
                        End If
                        astrCommandLine(0) = objReconInterfaceFileInfo.FullName
                    Else
                        astrCommandLine(0) = objReconInterfaceFileInfo.FullName
                    End If
                    gLogging.Write("130090: Evolver.log file = " & astrCommandLine(0), LoggingClass.eLoggingInfo.Trace)

                    ' The recon settings are written before the launch, so they are already stored
                    ' when the utility starts. The boolean options are stored as "True" or "False"
                    ' text.
                    objAcquisitionRegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Recon", True)
                    objAcquisitionRegistryKey.SetValue("CorrectAndReconstruct", "True")
                    'User could have changed them in the Optional Processing Form:
                    objAcquisitionRegistryKey.SetValue("HighEndOutlier", m_bHighEndOutlier.ToString)
                    objAcquisitionRegistryKey.SetValue("LowEndOutlier", m_bLowEndOutlier.ToString)
                    objAcquisitionRegistryKey.SetValue("LongTermTrend", m_bLongTermTrend.ToString)
                    objAcquisitionRegistryKey.SetValue("StripNormalize", m_bStripNormalize.ToString)
                    objAcquisitionRegistryKey.SetValue("HighDynamicRange", m_bHighDynamicRange.ToString)
                    objAcquisitionRegistryKey.Close()

                    gLogging.Write("130100: Launching: " & strReconUtilityPathAndName & " " & astrCommandLine(0), LoggingClass.eLoggingInfo.Trace)
                    ' The utility path is quoted for spaces. With Wait set to False, Shell returns
                    ' while the utility runs.
                    Shell("""" & strReconUtilityPathAndName & """ " & astrCommandLine(0), AppWinStyle.NormalFocus, False)
                    gLogging.Write("130110: Back from Recon Utility", LoggingClass.eLoggingInfo.Trace)

                    ' After a two-second pause and a message pump the form quits. Execution then
                    ' continues into the common tail below.
                    System.Threading.Thread.Sleep(2000)

                    Application.DoEvents()
                    gLogging.Write("130120: Calling CmdQuit_Click", LoggingClass.eLoggingInfo.Trace)
                    CmdQuit_Click(Nothing, Nothing)
                    gLogging.Write("130130: Back from CmdQuit_Click", LoggingClass.eLoggingInfo.Trace)
                Else
                    gLogging.Write("130140: Could not find Recon Utility", LoggingClass.eLoggingInfo.Trace)
                    MsgBox("ReconInterface could not be found.", 16, "Error")
                End If
            Else
                ' In automatic mode no message box is shown, so an unattended run is not held up.
                If gbAutomatic = False Then
                    gLogging.Write("130150: Automatic mode - Scan completed successfully", LoggingClass.eLoggingInfo.Trace)
                    MsgBox("The scan has completed successfully.", 0, "WELVIVEX eXplore Scan Control")
                End If
            End If
        Else
            gLogging.Write("130160: Scan was aborted by the user", LoggingClass.eLoggingInfo.Trace)
            MsgBox("Scan aborted by user.", 0, "WELVIVEX eXplore Scan Control")
            gbStopScan = True
        End If

        cmdQuit.Enabled = True
        ' Restores the plain title, removing the percentage prefix set during progress.
        DefInstance.Text = "WELVIVEX eXplore Scan Control"

        ' Automatic mode quits whether the scan finished or was aborted.
        If gbAutomatic Then
            gLogging.Write("130180: Automatic mode - Calling CmdQuit_Click", LoggingClass.eLoggingInfo.Trace)
            CmdQuit_Click(Nothing, Nothing)
            gLogging.Write("130185: Automatic mode - Back from CmdQuit_Click", LoggingClass.eLoggingInfo.Trace)
            gLogging.Write("130190: Good-bye", LoggingClass.eLoggingInfo.Trace)
            End  'Important to have in Automatic mode! Otherwise the Acquisition Program won't stop for the next scan when it will be automatically relaunched.
        End If

        ' Reached only outside automatic mode.
        gLogging.Write("130999: ___ EVS_FGT_Camera_ScanFinished() _____", LoggingClass.eLoggingInfo.Trace)
    End Sub

End Class
