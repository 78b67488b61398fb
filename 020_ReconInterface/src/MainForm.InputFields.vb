' Builds the evsbeam command line for a reconstruction from form fields and global settings. It
' also handles the subvolume origin and size boxes and the bin size and view increment boxes. Key
' filters discard keys that IsThisANumber rejects, Validating handlers cancel focus changes on
' empty or out-of-range values, and change handlers recompute the volume properties frame. Other
' handlers open created volumes and the help file through ShellExecute, relay image correction
' status and progress to labels, the progress bar and the title, and run the quit handler on close
' when gbDone is False. Before a correction, a disk space check keeps prompting until there is
' room or the user cancels.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends the program name and flags to one string in a fixed order and returns it.
    ''' iFileNumber names the outputs; for example, 3 gives -O &lt;scan&gt;\Volumes\3.done and -o
    ''' &lt;scan&gt;\Volumes\3.vff. iZOrigin and iZSize fill -z and -e, so the Z text boxes are not
    ''' read here.
    ''' </summary>
    Private Function GetEVSBeamCommandline_DualCPU(ByRef sPath As String, ByRef iFileNumber As Short, ByRef iZOrigin As Short, ByRef iZSize As Short) As String
        Dim sPathQuote As String, sProgramAndArgs As String, slice32BitFileName As String, sTempOutput As String
        ' Paths are wrapped in double quotes only when gbUseEVSBeamServer is True; otherwise they
        ' are inserted bare.
        If gbUseEVSBeamServer Then
            sPathQuote = """"
        Else
            sPathQuote = ""
        End If
        sProgramAndArgs = "evsbeam.exe"

        sProgramAndArgs = sProgramAndArgs & " -O " & sPathQuote & gstrScanDirectory & "\Volumes\" & CStr(iFileNumber) & ".done" & sPathQuote

        ' The %04d pattern is passed through as text and is not expanded here; -f supplies the
        ' start number that goes with it.
        sProgramAndArgs = sProgramAndArgs & " -i " & sPathQuote & gstrScanDirectory & "\Corrected\uwarp%04d.vff" & sPathQuote
        sProgramAndArgs = sProgramAndArgs & " -f " & CStr(gEvolverLog.iStartNumber)

        sProgramAndArgs = sProgramAndArgs & " -o " & sPathQuote & gstrScanDirectory & "\Volumes\" & CStr(iFileNumber) & ".vff" & sPathQuote
        If gAdvancedOptions.bDashQ Then
            sProgramAndArgs = sProgramAndArgs & " -q"
        End If
        ' -R is added only when X reflection is off, and the same flag decides how the -x value is
        ' computed below.
        If Not gAdvancedOptions.bReflectX Then
            sProgramAndArgs = sProgramAndArgs & " -R"
        End If
        ' 032906 only set -v if acquisition is 360 and customer is using 360 in parker
        If gEvolverLog.strMethod = "360" And Not gbForceParker Then sProgramAndArgs = sProgramAndArgs & " -v"
        ' CInt converts the up-down text, so non-numeric or empty text raises an error here. A
        ' value of 1 adds no -j, -k or -l flag.
        If CInt(UpDownXBinSize.Text) > 1 Then
            sProgramAndArgs = sProgramAndArgs & " -j " & CStr(CInt(UpDownXBinSize.Text))
        End If
        If CInt(UpDownYBinSize.Text) > 1 Then
            sProgramAndArgs = sProgramAndArgs & " -k " & CStr(CInt(UpDownYBinSize.Text))
        End If
        If CInt(UpDownViewIncrement.Text) > 1 Then
            sProgramAndArgs = sProgramAndArgs & " -l " & CStr(CInt(UpDownViewIncrement.Text))
        End If
        sProgramAndArgs = sProgramAndArgs & " -a " & CStr(gAdvancedOptions.dCentreOfRotation)
        sProgramAndArgs = sProgramAndArgs & " -s " & CStr(gReconParameters.Slice)
        sProgramAndArgs = sProgramAndArgs & " -r " & CStr(gReconParameters.RFan)
        sProgramAndArgs = sProgramAndArgs & " -t " & CStr(gEvolverLog.dAngleInc)
        ' -n is sent only for a non-zero angle, and -u only when the kernel size differs from the
        ' unwarped header X size.
        If gAdvancedOptions.fAngle <> 0 Then
            sProgramAndArgs = sProgramAndArgs & " -n " & CStr(gAdvancedOptions.fAngle)
        End If
        If gAdvancedOptions.lKernelSize <> gUnwarpedVFFHeader.lSizeX Then
            sProgramAndArgs = sProgramAndArgs & " -u " & CStr(gAdvancedOptions.lKernelSize)
        End If
        ' With reflection on, the X origin is passed exactly as typed.
        If gAdvancedOptions.bReflectX Then
            sProgramAndArgs = sProgramAndArgs & " -x " & txtOrigin_X.Text
        Else ' user checkbox or global flag: reflect volume in X 
            'if NOT called from AquiredVolumeListForm (giSubVolWholeSizeX=-1)
            If giSubVolWholeSizeX = -1 Or giSubVolOriginX = -1 Or giSubVolTotalOriginX = -1 Then
                ' Mirrors the X origin across the unwarped width. With lSizeX 512, origin 100 and
                ' size 200, -x becomes 512 - 300 = 212. CShort raises an overflow error for text
                ' above 32767.
                sProgramAndArgs = sProgramAndArgs & " -x " & CStr(gUnwarpedVFFHeader.lSizeX - (CShort(txtOrigin_X.Text) + CShort(txtSize_X.Text)))
            Else               'if called from AquiredVolumeListForm
                ' The + binds tighter than &, so the offset is added numerically before the
                ' append. With whole size 400, origin 50, size 100 and total origin 20, -x is (400
                ' - 150) + 20 = 270.
                sProgramAndArgs = sProgramAndArgs & " -x " & CDbl(CStr(giSubVolWholeSizeX - (giSubVolOriginX + CShort(txtSize_X.Text)))) + giSubVolTotalOriginX
            End If

        End If
        ' The Y origin and the X and Y sizes are copied from the text boxes without conversion, so
        ' their text reaches the command line unchanged.
        sProgramAndArgs = sProgramAndArgs & " -y " & txtOrigin_Y.Text
        sProgramAndArgs = sProgramAndArgs & " -z " & CStr(iZOrigin)
        sProgramAndArgs = sProgramAndArgs & " -c " & txtSize_X.Text
        sProgramAndArgs = sProgramAndArgs & " -d " & txtSize_Y.Text
        sProgramAndArgs = sProgramAndArgs & " -e " & CStr(iZSize)
        If gEvolverLog.bReverse Then sProgramAndArgs = sProgramAndArgs & " -m"
        sProgramAndArgs = sProgramAndArgs & " -E " & CStr(gAcquiredVFFHeader.dElementSize)
        ' -W and -A are added together whenever either value is non-zero; when both are zero,
        ' neither flag appears.
        If gAdvancedOptions.dWater <> 0 Or gAdvancedOptions.dAir <> 0 Then
            sProgramAndArgs = sProgramAndArgs & " -W " & CStr(gAdvancedOptions.dWater)
            sProgramAndArgs = sProgramAndArgs & " -A " & CStr(gAdvancedOptions.dAir)
        End If
        sProgramAndArgs = sProgramAndArgs & " -B " & CStr(gAdvancedOptions.lBoneHU)
        ' The byte volume output is named after the same file number, for example byte_vol3.vff.
        If chkByteVol.CheckState = System.Windows.Forms.CheckState.Checked Then
            sProgramAndArgs = sProgramAndArgs & " -b " & sPathQuote & gstrScanDirectory & "\Volumes\byte_vol" & CStr(iFileNumber) & ".vff" & sPathQuote
        End If

        ' Stores the slice path prefix without the %04d suffix in a global before building the -w
        ' argument.
        If gAdvancedOptions.b32BitChecked = True Then
            gstr32BitSliceFileName = gstrScanDirectory & "\Volumes\slice"
            slice32BitFileName = gstr32BitSliceFileName & "%04d.vff"
            sProgramAndArgs = sProgramAndArgs & " -w " & sPathQuote & slice32BitFileName & sPathQuote
        End If

        'check if Offset flag is set
        If AdvancedForm.DefInstance.chkOffset.CheckState = System.Windows.Forms.CheckState.Checked Then
            'create offset.dat on windows drive
            sTempOutput = UniversalPath(gstrScanDirectory) & "\Offset.dat"
            ' Unlike the other paths, this one is built from UniversalPath of the scan directory.
            sProgramAndArgs = sProgramAndArgs & " -g " & sPathQuote & sTempOutput & sPathQuote
        End If

        ' The function returns the assembled string and does not start the program.
        GetEVSBeamCommandline_DualCPU = sProgramAndArgs
    End Function

    ''' <summary>
    ''' Moves focus to a label and pumps messages first, then opens the last created volume with its
    ''' associated program. A second volume is opened only if one is set, and afterwards the
    ''' subvolume coordinate watch and control enabling run again.
    ''' </summary>
    Private Sub cmdViewMiniVol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdViewMiniVol.Click

        'workaround to fix pez-544
        lblSubjectDescription.Focus()
        System.Windows.Forms.Application.DoEvents()

        Dim ret As Integer

        ret = GetDesktopWindow()

        ' ShellExecute with the "Open" verb uses the desktop window as owner and C:\ as the
        ' working folder; the returned value is stored but not tested.
        ret = ShellExecute(ret, "Open", gstrLastVolumeCreated, "", "C:\", SW_SHOWNORMAL)

        ' Len returns 0 for both an empty string and Nothing, so the second launch is skipped in
        ' either case.
        If Len(gstrSecondVolumeToLaunch) > 0 Then
            ret = GetDesktopWindow()
            ret = ShellExecute(ret, "Open", gstrSecondVolumeToLaunch, "", "C:\", SW_SHOWNORMAL)
        End If

        WatchForChangeInSubVolumeCoordinates()
        EnableControlsIfVolExists()
    End Sub

    ''' <summary>
    ''' Closes the stitch form first. If gbDone is still False, the quit handler is called with a
    ''' new empty EventArgs so its cleanup runs when the form closes by another route.
    ''' </summary>
    Private Sub MainForm_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        gReconStitchForm.Close()

        ' -- This tests passing the Quit button because commented out code
        ' -- in Exit sub checks gbDone to see if the projects have already
        ' -- been closed.  If gbDone = True, we have gotten here via the
        ' -- Quit button rather than the Exit menu.

        If gbDone = False Then cmdQuit_Click(cmdQuit, New System.EventArgs())
    End Sub


    ''' <summary>
    ''' Maps status codes 0 to 3 to fixed messages, and any other code clears the label. DoEvents
    ''' lets the label repaint while the correction keeps the UI thread busy.
    ''' </summary>
    Private Sub ImageCorrection_UpdateStatusMessage(ByVal eventSender As System.Object, ByVal eventArgs As AxQuameNix._DEVSImageCorrectionEvents_UpdateStatusMessageEvent) Handles ImageCorrection.UpdateStatusMessage
        Dim statusmessage As Long

        statusmessage = eventArgs.statusMessage

        If statusmessage = 0 Then
            lblStatusMessage.Text = "Performing projcorr correction..."
        ElseIf statusmessage = 1 Then
            lblStatusMessage.Text = "Performing dering correction..."
        ElseIf statusmessage = 2 Then
            lblStatusMessage.Text = "Performing image unwarp..."
        ElseIf statusmessage = 3 Then
            lblStatusMessage.Text = "Calculating centre-of-rotation..."
        Else
            lblStatusMessage.Text = ""
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub ImageCorrection_UpdateCaptureProgress(ByVal eventSender As System.Object, ByVal eventArgs As AxQuameNix._DEVSImageCorrectionEvents_UpdateCaptureProgressEvent) Handles ImageCorrection.UpdateCaptureProgress
        ' Values outside the progress bar range are ignored, because assigning such a value to
        ' ProgressBar.Value raises ArgumentOutOfRangeException. The label, the bar and the window
        ' title are updated only together.
        If (eventArgs.lPercentDone >= ProgressBar.Minimum) And (eventArgs.lPercentDone <= ProgressBar.Maximum) Then
            ProgressBar.Value = eventArgs.lPercentDone
            lblPercentDone.Text = CStr(eventArgs.lPercentDone) & " %"
            DefInstance.Text = CStr(eventArgs.lPercentDone) & " % - eXplore Reconstruction Utility"
            'adding this to get rid of "smearing"
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

    '
    '*******************************************************
    '
    '    SUBVOLUME text box key press
    '
    '*******************************************************
    '
    Private Sub txtOrigin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOrigin_X.KeyPress, txtOrigin_Y.KeyPress, txtOrigin_Z.KeyPress
        ' Uses the VB6 KeyAscii pattern: a rejected key is set to 0, and then Handled is set to
        ' True so the character never reaches the box.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)


        If Not IsThisANumber(KeyAscii) Then KeyAscii = 0


        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub
    '
    '*******************************************************
    '
    '    SUBVOLUME text box on enter
    '
    '*******************************************************
    '
    Private Sub txtOrigin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOrigin_X.Enter, txtOrigin_Y.Enter, txtOrigin_Z.Enter
        ' got to highlight
        HighlightTextInTextBox(eventSender)
    End Sub

    ''' <summary>
    ''' Recalculates only when the changed box has text, so clearing a box leaves the volume
    ''' properties as they were.
    ''' </summary>
    Private Sub txtSize_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSize_X.TextChanged, txtSize_Y.TextChanged, txtSize_Z.TextChanged
        If Len(eventSender.Text) > 0 Then
            CalculateVolumePropertiesFrame()
        End If
    End Sub

    ''' <summary>
    ''' Entering a size box selects its text, as the origin boxes do.
    ''' </summary>
    Private Sub txtSize_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSize_X.Enter, txtSize_Y.Enter, txtSize_Z.Enter
        ' got to highlight
        HighlightTextInTextBox(eventSender)
    End Sub
    '
    '*******************************************************
    '
    '    SUBVOLUME text box key press
    '
    '*******************************************************
    '


    Private Sub txtSize_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSize_X.KeyPress, txtSize_Y.KeyPress, txtSize_Z.KeyPress
        ' The same numeric key filter as the origin boxes, shared by the three size boxes.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)


        If Not IsThisANumber(KeyAscii) Then KeyAscii = 0

        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub UpDownXBinSize_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpDownXBinSize.TextChanged
        ' Errors, including any raised inside CalculateVolumePropertiesFrame, are ignored, and
        ' empty text returns without recalculating.
        On Error Resume Next

        If Len(UpDownXBinSize.Text) = 0 Then
            Exit Sub
        End If
        If Len(UpDownXBinSize.Text) > 0 Then
            CalculateVolumePropertiesFrame()
        End If

    End Sub

    Private Sub UpDownYBinSize_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpDownYBinSize.TextChanged
        ' The same handling as the X bin size: errors are ignored and nothing is recalculated for
        ' empty text.
        On Error Resume Next

        If Len(UpDownYBinSize.Text) = 0 Then
            Exit Sub
        End If

        If Len(UpDownYBinSize.Text) > 0 Then
            CalculateVolumePropertiesFrame()
        End If

    End Sub
    ''' <summary>
    ''' These filters apply the same IsThisANumber test to the X bin size box, the Y bin size box
    ''' and the view increment box.
    ''' </summary>
    Private Sub UpDownXBinSize_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles UpDownXBinSize.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)


        If Not IsThisANumber(KeyAscii) Then KeyAscii = 0

        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub UpDownYBinSize_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles UpDownYBinSize.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)


        If Not IsThisANumber(KeyAscii) Then KeyAscii = 0

        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub UpDownViewIncrement_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles UpDownViewIncrement.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)


        If Not IsThisANumber(KeyAscii) Then KeyAscii = 0

        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub UpDownXBinSize_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles UpDownXBinSize.Validating
        ' Starts from the incoming Cancel value, so an earlier cancel is kept. Empty text or a
        ' value outside Minimum to Maximum shows the range and cancels, which keeps focus in the
        ' box.
        Dim Cancel As Boolean = eventArgs.Cancel

        If Len(Trim(UpDownXBinSize.Text)) = 0 Then
            MsgBox("The bin size must be between " & UpDownXBinSize.Minimum & " and " & UpDownXBinSize.Maximum & ".", MsgBoxStyle.Critical)
            Cancel = True
        ElseIf CDbl(UpDownXBinSize.Text) < Convert.ToDouble(UpDownXBinSize.Minimum) Or CDbl(UpDownXBinSize.Text) > Convert.ToDouble(UpDownXBinSize.Maximum) Then
            MsgBox("The bin size must be between " & UpDownXBinSize.Minimum & " and " & UpDownXBinSize.Maximum & ".", MsgBoxStyle.Critical)
            Cancel = True
        End If

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub UpDownYBinSize_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles UpDownYBinSize.Validating
        ' The same range check for the Y bin size, using that control's own Minimum and Maximum.
        Dim Cancel As Boolean = eventArgs.Cancel

        If Len(Trim(UpDownYBinSize.Text)) = 0 Then
            MsgBox("The bin size must be between " & UpDownYBinSize.Minimum & " and " & UpDownYBinSize.Maximum & ".", MsgBoxStyle.Critical)
            Cancel = True
        ElseIf CDbl(UpDownYBinSize.Text) < Convert.ToDouble(UpDownYBinSize.Minimum) Or CDbl(UpDownYBinSize.Text) > Convert.ToDouble(UpDownYBinSize.Maximum) Then
            MsgBox("The bin size must be between " & UpDownYBinSize.Minimum & " and " & UpDownYBinSize.Maximum & ".", MsgBoxStyle.Critical)
            Cancel = True
        End If

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub UpDownViewIncrement_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles UpDownViewIncrement.Validating
        ' The same range check for the view increment, with its own message text.
        Dim Cancel As Boolean = eventArgs.Cancel

        If Len(Trim(UpDownViewIncrement.Text)) = 0 Then
            MsgBox("The View Increment must be between " & UpDownViewIncrement.Minimum & " and " & UpDownViewIncrement.Maximum & ".", MsgBoxStyle.Critical)
            Cancel = True
        ElseIf CDbl(UpDownViewIncrement.Text) < Convert.ToDouble(UpDownViewIncrement.Minimum) Or CDbl(UpDownViewIncrement.Text) > Convert.ToDouble(UpDownViewIncrement.Maximum) Then
            MsgBox("The View Increment must be between " & UpDownViewIncrement.Minimum & " and " & UpDownViewIncrement.Maximum & ".", MsgBoxStyle.Critical)
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    '
    '*******************************************************
    '
    '    SUBVOLUME origin Textbox validation
    '
    '*******************************************************
    '
    Private Sub txtOrigin_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtOrigin_X.Validating, txtOrigin_Y.Validating, txtOrigin_Z.Validating
        ' Accepts 1 through the axis length; with an axis length of 512, the values 0 and 513 are
        ' rejected. Empty text shows the same message as an out-of-range value.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim SoFarSoGood As Boolean
        Dim AxisLength As Integer
        SoFarSoGood = True

        If Len(Trim(eventSender.Text)) = 0 Then
            SoFarSoGood = False
        End If

        'get the appropriate axis lenght to check against
        If (eventSender.Name.EndsWith("X")) Or (eventSender.Name.EndsWith("Y")) Then
            AxisLength = gUnwarpedVFFHeader.lSizeX
        Else
            AxisLength = gUnwarpedVFFHeader.lSizeY
        End If


        If Len(Trim(eventSender.Text)) > 0 Then
            If ((CDbl(eventSender.Text) < 1) Or (CDbl(eventSender.Text) > AxisLength)) Then SoFarSoGood = False
        End If

        If Not SoFarSoGood Then
            MsgBox("The Origin must be a value between " & 1 & " and " & AxisLength & ".", MsgBoxStyle.Critical)
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub
    '
    '*******************************************************
    '
    '    SUBVOLUME Size Textbox validation
    '
    '*******************************************************
    '
    Private Sub txtSize_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtSize_X.Validating, txtSize_Y.Validating, txtSize_Z.Validating
        ' Uses the same rules as the origin check: the X and Y sizes are limited by lSizeX, the Z
        ' size by lSizeY, and the allowed range starts at 1.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim SoFarSoGood As Boolean
        Dim AxisLength As Integer

        SoFarSoGood = True

        If Len(Trim(eventSender.Text)) = 0 Then
            SoFarSoGood = False
        End If

        'get the appropriate axis lenght to check against
        If (eventSender.Name.EndsWith("X")) Or (eventSender.Name.EndsWith("Y")) Then
            AxisLength = gUnwarpedVFFHeader.lSizeX
        Else
            AxisLength = gUnwarpedVFFHeader.lSizeY
        End If


        If Len(Trim(eventSender.Text)) > 0 Then
            If ((CDbl(eventSender.Text) < 1) Or (CDbl(eventSender.Text) > AxisLength)) Then SoFarSoGood = False
        End If

        If Not SoFarSoGood Then
            MsgBox("The Size must be a value between " & 1 & " and " & AxisLength & ".", MsgBoxStyle.Critical)
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub UpDownXBinSize_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpDownXBinSize.Enter
        ' Each Enter handler only calls Select on its own up-down control.
        UpDownXBinSize.Select()
    End Sub

    Private Sub UpDownYBinSize_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpDownYBinSize.Enter
        UpDownYBinSize.Select()
    End Sub

    Private Sub UpDownViewIncrement_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpDownViewIncrement.Enter
        UpDownViewIncrement.Select()
    End Sub

    '
    '*******************************************************
    '
    '    BYTE VOL check state
    '
    '*******************************************************
    '
    Private Sub chkByteVol_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkByteVol.CheckStateChanged
        ' Toggling the byte volume box recomputes the volume properties and ignores any error from
        ' that call.
        On Error Resume Next

        CalculateVolumePropertiesFrame()
    End Sub

    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        'workaround to fix pez-544
        lblSubjectDescription.Focus()
        System.Windows.Forms.Application.DoEvents()

        Dim ret As Integer

        ' An empty install path shows an error message; otherwise the ReconInterface.chm file
        ' under that path is opened with ShellExecute.
        If gInstallPath = "" Then
            MsgBox("Unable to locate Help file", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "Error")
        Else
            ret = GetDesktopWindow()
            ret = ShellExecute(ret, "Open", gInstallPath & "\\" & "ReconInterface.chm", "", "C:\", SW_SHOWNORMAL)
        End If
    End Sub

    ''' <summary>
    ''' Uses the first acquisition file as a size reference; for example, a start number of 12 gives
    ''' acq0012.vff in the scan directory. The check measures free space on the drive that holds the
    ''' scan directory. It returns True once enough space is free and False if the user cancels.
    ''' </summary>
    Private Function EnoughDiskSpaceForDarkFile() As Boolean
        Dim drvDrive As Object
        Dim EnoughDiskSpace As Boolean
        Dim fil As Object
        Dim darkFileName As String
        EnoughDiskSpace = True

        darkFileName = gstrScanDirectory & "\acq" & VB6.Format(gEvolverLog.iStartNumber, "0000") & ".vff"
        fil = gFileSystem.GetFile(darkFileName)
        drvDrive = gFileSystem.GetDrive(gFileSystem.GetDriveName(gstrScanDirectory))

        ' Requires free space of more than five times the file size. A 100 MB file keeps the
        ' prompt looping while less than 500 MB is free, and each OK re-reads the free space
        ' before testing again.
        Do While (fil.Size * 5 > drvDrive.AvailableSpace)
            'there isn't enough disk space on the workdrive
            If MsgBox("Drive space is low. Free disk space then click OK." & vbCrLf & "Click Cancel to quit the correction.", MsgBoxStyle.OKCancel, "eXplore Reconstruction Utility - Warning") = MsgBoxResult.Cancel Then
                EnoughDiskSpace = False
                Exit Do
            End If
        Loop
        EnoughDiskSpaceForDarkFile = EnoughDiskSpace 'return this value
    End Function

End Class
