' Reads a scan's key=value log into an EvolverLog record and the global advanced options, then
' checks that the scan's last image file is present and sets the Correct button to match.
' ReadParameterDirectory fills gReconParameters from four single-value files, each of which may
' sit in the given folder or one level above it. The methods share state through gFileSystem,
' gAdvancedOptions, gReconParameters and the stitch and advanced forms. cmdAdvanced_Click prepares
' the advanced dialog before it shows it.
Option Strict Off
Option Explicit On

Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    '///////////////////////////////////////////////
    Private Function ReadEvolverLogFile(ByRef sFileName As String, ByRef EvolverLog As EvolverLog) As Boolean
        '///////////////////////////////////////////////

        Dim FileStreamR As Object
        ' iIndex holds the position of the first "=", and iIndex2 holds the position of the first
        ' tab after it, which ends the value when a tab is present.
        Dim iIndex, iIndex2 As Integer
        Dim strValue, strKeyWord, strScanDirectory As String
        Dim strAcquisitionFileName, strCorrectedFileName As String
        Dim strTextLine As String

        ' The result stays True unless the log cannot be opened or neither of the final image
        ' files exists.
        ReadEvolverLogFile = True
        strScanDirectory = gFileSystem.GetParentFolderName(sFileName)

        ' Errors are caught only for the open. On Error GoTo 0 then restores normal handling, so a
        ' later failure such as CShort overflowing on a huge number raises to the caller.
        On Error Resume Next
        Err.Clear()

        FileStreamR = gFileSystem.OpenTextFile(sFileName, ForReading, 0)
        If Err.Number <> 0 Then
            MsgBox("The evolver.log file could not be opened." & vbCrLf & vbCrLf & sFileName, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "eXplore Reconstruction Utility Error")
            Return False
        Else
            On Error GoTo 0
        End If

        Do While FileStreamR.AtEndOfStream <> True
            strTextLine = Trim(FileStreamR.ReadLine)
            ' Example: "METHOD=fdk" followed by a tab and a note gives iIndex 7 and iIndex2 11, so
            ' the key is "METHOD" and the value is Mid(line, 8, 3) = "fdk". A value cut at a tab
            ' is not trimmed.
            iIndex = InStr(1, strTextLine, "=", CompareMethod.Text)
            iIndex2 = InStr(iIndex + 1, strTextLine, Chr(9), CompareMethod.Text)
            ' A line with no "=" (iIndex 0) or one that starts with "=" has no key, so it is
            ' skipped.
            If iIndex > 1 Then
                strKeyWord = Trim(VB.Left(strTextLine, iIndex - 1))
                If iIndex2 < 1 Then
                    strValue = Trim(VB.Right(strTextLine, Len(strTextLine) - iIndex))
                Else
                    strValue = Mid(strTextLine, iIndex + 1, iIndex2 - iIndex - 1)
                End If
                ' Keys match case-sensitively, and unknown keys are ignored. For switch values,
                ' any text other than the two recognised words leaves the field unchanged.
                Select Case strKeyWord
                    Case "REVERSE"
                        If LCase(strValue) = "off" Then
                            EvolverLog.bReverse = False
                        ElseIf LCase(strValue) = "on" Then
                            EvolverLog.bReverse = True
                        End If

                    Case "PSEUDO_SUM"
                        If LCase(strValue) = "off" Then
                            EvolverLog.bPseudoSum = False
                        ElseIf LCase(strValue) = "on" Then
                            EvolverLog.bPseudoSum = True
                        End If

                    Case "BASENAME"
                        ' Only the file name from the log is kept, and it is placed in the log's
                        ' own folder. A path recorded elsewhere therefore still resolves beside
                        ' the log.
                        EvolverLog.strBaseName = gFileSystem.GetParentFolderName(sFileName) & "\" & gFileSystem.GetFileName(strValue)

                    Case "START_NUMBER"
                        If IsNumeric(strValue) Then EvolverLog.iStartNumber = CShort(strValue)

                    Case "END_NUMBER"
                        If IsNumeric(strValue) Then EvolverLog.iEndNumber = CShort(strValue)

                    Case "BRIGHT"
                        EvolverLog.strBright = gFileSystem.GetParentFolderName(sFileName) & "\" & gFileSystem.GetFileName(strValue)

                    Case "DARK"
                        EvolverLog.strDark = gFileSystem.GetParentFolderName(sFileName) & "\" & gFileSystem.GetFileName(strValue)

                    Case "DEFAULT_NORMALIZE"
                        If LCase(strValue) = "off" Then
                            EvolverLog.bDefaultNormalize = False
                        ElseIf LCase(strValue) = "on" Then
                            EvolverLog.bDefaultNormalize = True
                        End If

                    Case "ANGLE_INC"
                        If IsNumeric(strValue) Then EvolverLog.dAngleInc = CDbl(strValue)

                    Case "METHOD"
                        ' The method is uppercased so that later comparisons need not care about
                        ' case.
                        EvolverLog.strMethod = UCase(strValue)

                    Case "CORRECTED"
                        If LCase(strValue) = "off" Then
                            EvolverLog.bCorrected = False
                        ElseIf LCase(strValue) = "on" Then
                            EvolverLog.bCorrected = True
                        End If

                    Case "FILTERED"
                        If LCase(strValue) = "off" Then
                            EvolverLog.bFiltered = False
                        ElseIf LCase(strValue) = "on" Then
                            EvolverLog.bFiltered = True
                        End If

                    Case "MULTI_BRIGHTS"
                        If LCase(strValue) = "no" Then
                            EvolverLog.bMultiBrights = False
                        ElseIf LCase(strValue) = "yes" Then
                            EvolverLog.bMultiBrights = True
                            ' Turning on multiple brights also disables neighbour correction in
                            ' the dialog and the global. A LONG_TERM_TREND=yes line later in the
                            ' file sets the global back to True, because lines apply in file
                            ' order.
                            AdvancedForm.DefInstance.chkNeighbourCorrect.CheckState = System.Windows.Forms.CheckState.Unchecked
                            AdvancedForm.DefInstance.chkNeighbourCorrect.Enabled = False
                            gAdvancedOptions.bNeighbourCorrect = False
                        End If

                    Case "BRIGHTS"
                        If LCase(strValue) = "no" Then
                            EvolverLog.bBrightCapturedWithScan = False
                        ElseIf LCase(strValue) = "yes" Then
                            EvolverLog.bBrightCapturedWithScan = True
                        End If

                    Case "USE_PRE_DARK"
                        If LCase(strValue) = "no" Then
                            EvolverLog.bUsePreDark = False
                        ElseIf LCase(strValue) = "yes" Then
                            EvolverLog.bUsePreDark = True
                        End If

                    Case "BED_NUM_POS"
                        If IsNumeric(strValue) Then EvolverLog.iNumberOfScans = CShort(strValue)

                    ' These keys write straight into gAdvancedOptions, so reading a log overrides
                    ' the user's advanced settings.
                    Case "HIGH_END_OUTLIER"
                        If LCase(strValue) = "yes" Then
                            gAdvancedOptions.bHighEndOutlier = True
                        ElseIf LCase(strValue) = "no" Then
                            gAdvancedOptions.bHighEndOutlier = False
                        End If
                    Case "LOW_END_OUTLIER"
                        If LCase(strValue) = "yes" Then
                            gAdvancedOptions.bLowEndOutlier = True
                        ElseIf LCase(strValue) = "no" Then
                            gAdvancedOptions.bLowEndOutlier = False
                        End If
                    Case "LONG_TERM_TREND"
                        If LCase(strValue) = "yes" Then
                            gAdvancedOptions.bNeighbourCorrect = True
                        ElseIf LCase(strValue) = "no" Then
                            gAdvancedOptions.bNeighbourCorrect = False
                        End If
                    Case "STRIP_NORMALIZE"
                        If LCase(strValue) = "yes" Then
                            gAdvancedOptions.bStripNormalize = True
                        ElseIf LCase(strValue) = "no" Then
                            gAdvancedOptions.bStripNormalize = False
                        End If

                    Case "HIGH_DYNAMIC_RANGE"
                        If LCase(strValue) = "yes" Then
                            gAdvancedOptions.bHighDynamicRange = True
                        ElseIf LCase(strValue) = "no" Then
                            gAdvancedOptions.bHighDynamicRange = False
                        End If

                End Select
            End If
        Loop

        ' For a multi-position scan, the stitch form's directory is the parent of the log's
        ' folder. For example, a log in D:\bed\pos1 gives D:\bed.
        If EvolverLog.iNumberOfScans > 1 Then
            Dim objDirectory As New FileInfo(sFileName)
            gCorrectionStitchForm.SetScanDirectory(objDirectory.Directory.Parent.FullName)
            gReconStitchForm.SetNumberOfScans(EvolverLog.iNumberOfScans)
        End If

        ' If the bright file is not beside the log in a multi-scan, it is looked for one level up.
        ' GetAbsolutePathName collapses the "..", so D:\bed\pos1\..\b.vff becomes D:\bed\b.vff.
        ' The dark file below is handled the same way.
        If (EvolverLog.iNumberOfScans > 1 And (Not DoesFileExist(EvolverLog.strBright))) Then
            EvolverLog.strBright = gFileSystem.GetParentFolderName(sFileName) & "\..\" & gFileSystem.GetFileName(EvolverLog.strBright)
            EvolverLog.strBright = gFileSystem.GetAbsolutePathName(EvolverLog.strBright)
        End If

        If (EvolverLog.iNumberOfScans > 1 And (Not DoesFileExist(EvolverLog.strDark))) Then
            EvolverLog.strDark = gFileSystem.GetParentFolderName(sFileName) & "\..\" & gFileSystem.GetFileName(EvolverLog.strDark)
            EvolverLog.strDark = gFileSystem.GetAbsolutePathName(EvolverLog.strDark)
        End If

        strAcquisitionFileName = EvolverLog.strBaseName & VB6.Format(EvolverLog.iEndNumber, "0000") & ".vff"
        strCorrectedFileName = gstrScanDirectory & "\Corrected\uwarp" & VB6.Format(EvolverLog.iEndNumber, "0000") & ".vff"

        FileStreamR.Close()
        ' The check fails only when neither file exists. In autoloader mode it returns False
        ' without a message box, and the button state is left alone.
        If (Not DoesFileExist(strAcquisitionFileName)) And (Not DoesFileExist(strCorrectedFileName)) Then
            If m_bAutoLoaderMode Then
            Else
                MsgBox("The last acquisition file does not exist." & vbCrLf & vbCrLf & strAcquisitionFileName, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error")
                cmdCorrect.Enabled = False
            End If
            Return False
        Else
            cmdCorrect.Enabled = True
        End If

    End Function
    '///////////////////////////////////////////////
    Private Function ReadParameterDirectory(ByRef sPath As String) As Boolean
        '///////////////////////////////////////////////

        On Error GoTo L0
        Dim tsParamFile As Object
        Dim sStr As String = ""
        ' Each value is the first line of its file, trimmed and converted with CDbl. Any failure
        ' jumps to L0.
        ReadParameterDirectory = True

        ' sStr is cleared before each open, so every file gets its own single retry in the parent
        ' folder.
        tsParamFile = gFileSystem.OpenTextFile(sPath & sStr & "\full.center", ForReading, 0)
        gReconParameters.Center = CDbl(Trim(tsParamFile.ReadLine))
        ' The centre is also copied into the advanced options, so the dialog shows the value that
        ' was read.
        gAdvancedOptions.dCentreOfRotation = gReconParameters.Center
        tsParamFile.Close()
        sStr = ""
        tsParamFile = gFileSystem.OpenTextFile(sPath & sStr & "\full.slice", ForReading, 0)
        gReconParameters.Slice = CDbl(Trim(tsParamFile.ReadLine))
        tsParamFile.Close()
        sStr = ""
        tsParamFile = gFileSystem.OpenTextFile(sPath & sStr & "\full.rfan", ForReading, 0)
        gReconParameters.RFan = CDbl(Trim(tsParamFile.ReadLine))
        tsParamFile.Close()
        ' Get the angle from the tilt file.
        Dim strTiltName As String
        ' The tilt path uses whatever sStr was left after the rfan read. If rfan came from the
        ' parent folder, the tilt file is looked for there too.
        strTiltName = sPath & sStr & "\Recon.Tilt"
        ' The tilt file is optional. When it is absent, fAngle keeps its previous value.
        If DoesFileExist(strTiltName) Then
            tsParamFile = gFileSystem.OpenTextFile(sPath & sStr & "\Recon.Tilt", ForReading, 0)

            gAdvancedOptions.fAngle = CDbl(Trim(tsParamFile.ReadLine))
            tsParamFile.Close()
        End If
        ReadParameterDirectory = True
        Exit Function
L0:
        ' On the first error, the folder suffix becomes "\.." and Resume re-runs the failing
        ' statement, which rebuilds its path. A second error, or a parse error that repeats, falls
        ' through to failure.
        If sStr = "" Then
            sStr = "\.."
            Resume
        End If
        ' The last stream may be open or Nothing, so it is closed through the tolerant helper.
        CloseTextStream(tsParamFile)
        ReadParameterDirectory = False
        Exit Function
    End Function
    Private Sub CloseTextStream(ByVal objStream As Object)
        On Error Resume Next
        ' Errors from closing are swallowed, so cleanup never raises from inside the error
        ' handler.
        If Not objStream Is Nothing Then objStream.Close()
    End Sub
    '///////////////////////////////////////////////
    Private Sub cmdAdvanced_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdvanced.Click
        '///////////////////////////////////////////////

        lblSubjectDescription.Focus()
        ' Pending window messages, including those from the focus change, are processed before the
        ' dialog is prepared.
        Application.DoEvents()
        ' The dialog's controls are refreshed from the current options before it is shown. Style 0
        ' shows it modeless, with this form as its owner.
        AdvancedForm.DefInstance.SetupAdvancedDialog()
        VB6.ShowForm(AdvancedForm.DefInstance, 0, Me)

    End Sub
End Class
