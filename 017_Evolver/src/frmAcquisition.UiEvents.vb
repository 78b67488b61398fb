' Handles the acquisition form's events (quitting, the two timers, protocol editing, the fluoro
' checkbox and first activation) and provides the scan-angle and disk-space calculations. Settings
' carry over between runs through the Acquisition registry key. The quit handler stores the
' two-click choice as "True" or "False", and the first activation reads it back with
' Boolean.Parse. CalculateIncrementAngle and EnoughDiskSpaceForScan read protocol values from
' EVS_FGT_Camera and return numbers in which -1 and 0 have special meanings. The activation
' handler sets m_TypeOfScanner from the ScannerType registry value once, guarded by
' m_bFirstActivation.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports System.IO
Partial Friend Class frmAcquisition
    Inherits System.Windows.Forms.Form

#Region "EVENT: Form CmdQuit_CLICK"
    Private Sub CmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQuit.Click
        gLogging.Write("135000: --- CmdQuit_Click() -----", 0)

        Dim objFolder As Object
        Dim objFSO As Object
        Dim objItem As Object
        Dim bOKtoRemoveDirectory As Boolean

        ' With errors resumed, a missing registry key or folder makes the failing statement be
        ' skipped instead of stopping the quit sequence. The folder check below tests Err.Number
        ' explicitly.
        On Error Resume Next

        ' Disabling the button first keeps a second click from starting the quit sequence again.
        cmdQuit.Enabled = False
        Dim regKey As RegistryKey
        regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
        ' Boolean.ToString writes "True" or "False", which frmAcquisition_Activated parses on the
        ' next start.
        regKey.SetValue("TwoClickScan", chkTwoClickScan.Checked.ToString)
        regKey.Close()
        If gTypeOfScanner = 2 Then
        End If
        gLogging.Write("135020: EVS_FGT_Camera.Calling QuitProgram()", 0)
        EVS_FGT_Camera.QuitProgram()
        gLogging.Write("135025: Back from EVS_FGT_Camera.QuitProgram()", 0)
        gLogging.Write("135028: Calling End", 0)
        End
        gLogging.Write("135029: End did not work!", 0)
        objFSO = CreateObject("Scripting.FileSystemObject")
        ' Delete data directory - if it exists
        VB.Err.Clear()
        ' GetFolder raises an error for a missing path, which sets Err.Number so the handler logs
        ' and leaves without deleting anything.
        objFolder = objFSO.GetFolder(gstrDataPath + "\" + gstrSubjectID + "\" + gstrScanNumber)
        If VB.Err.Number Then
            gLogging.Write("135030: ERROR Path not found: " & gstrDataPath & "\" & gstrSubjectID & "\" & gstrScanNumber, 0)
            Exit Sub
        End If
        ' The scan folder counts as removable only if every file in it has one of the four listed
        ' names. Any other file keeps it, and an empty folder stays removable.
        bOKtoRemoveDirectory = True
        For Each objItem In objFolder.files
            If (objItem.Name = "evolver.log") Or (objItem.Name = "acq0000.vff") Or (objItem.Name = "bright.vff") Or (objItem.Name = "dark.vff") Then
            Else
                bOKtoRemoveDirectory = False
            End If
        Next

        If bOKtoRemoveDirectory Then
            gLogging.Write("135040: Deleting folder: " & gstrDataPath & "\" + gstrSubjectID + "\" + gstrScanNumber, 0)
            Call DeleteScanNumberFolder(gstrDataPath, gstrSubjectID, gstrScanNumber)
        End If
        Call DeleteSubjectIDFolder(gstrDataPath, gstrSubjectID, True)

        gLogging.Write("135050: Good-bye", 0)
        gLogging.Write("135999: ___ CmdQuit_Click() _____", 0)
        gLogging = Nothing
        End
        Me.Close()
    End Sub
#End Region
    ''' <summary>
    ''' Returns the degrees to rotate per view. A 360 Degree Scan spreads 360 over protocolViews, so
    ''' 720 views give 0.5. A Short Scan spreads 180 plus the fan angle. A zero half detector width
    ''' returns -1, and any other technique text returns 0.
    ''' </summary>
    Public Function CalculateIncrementAngle() As Double

        Dim dbIncrementAngle As Double
        Dim dBetaRadians As Double
        Dim dBetaDegrees As Double
        Dim dTheta As Double
        Dim dRFan As Double
        Dim dParkerAcqDegreesToTravel As Double

        gLogging.Write("136000: --- CalculateIncrementAngle() -----", 0)
        If StrComp(txtScanTechnique.Text, "Short Scan") = 0 Then
            gLogging.Write("136005: Short Scan", 0)
            Dim fHalfDetectorWidth As Double
            fHalfDetectorWidth = EVS_FGT_Camera.GetHalfDetectorWidth()
            ' A zero half width is treated as an error and returns -1 before any of the fan
            ' geometry is computed.
            If fHalfDetectorWidth = 0.0 Then
                dbIncrementAngle = -1
                gLogging.Write("136010: COR error", 0)
                CalculateIncrementAngle = dbIncrementAngle
                Exit Function
            Else
                gLogging.Write("136020: Detector position = " & EVS_FGT_Camera.protocolDetectorPosition, 0)
                gLogging.Write("136030: Detector spacing = " & EVS_FGT_Camera.protocolDetectorSpacing, 0)
                ' For example, half width 512, position 100 and spacing 0.05 give dRFan 2000. Beta
                ' is then atan(0.256) = 0.2506 rad = 14.36 degrees, theta is 28.72, the travel is
                ' 208.72, and 400 views give an increment of 0.5218.
                dRFan = (EVS_FGT_Camera.protocolDetectorPosition) / (EVS_FGT_Camera.protocolDetectorSpacing)
                gLogging.Write("136040: dRFan = " & dRFan, 0)
                dBetaRadians = Math.Atan(fHalfDetectorWidth / dRFan)
                gLogging.Write("136040: dBetaRadians = " & dBetaRadians, 0)
                dBetaDegrees = dBetaRadians * 180.0 / 3.14159265358979
                gLogging.Write("136040: dBetaDegrees = " & dBetaDegrees, 0)
                ' Beta is the angle from the centre to one edge of the detector, so the full fan
                ' is twice beta, and it is added to the 180 degrees a short scan covers.
                dTheta = 2.0 * dBetaDegrees
                gLogging.Write("136040: dTheta = " & dTheta, 0)
                dParkerAcqDegreesToTravel = 180.0 + dTheta
                gLogging.Write("136040: dParkerAcqDegreesToTravel = " & dParkerAcqDegreesToTravel, 0)
                dbIncrementAngle = dParkerAcqDegreesToTravel / EVS_FGT_Camera.protocolViews
                gLogging.Write("136040: CalculateIncrementAngle = " & dbIncrementAngle, 0)
            End If
        ElseIf StrComp(txtScanTechnique.Text, "360 Degree Scan") = 0 Then
            gLogging.Write("136050: 360 Degree Scan", 0)
            dbIncrementAngle = 360 / EVS_FGT_Camera.protocolViews
            gLogging.Write("136060: CalculateIncrementAngle = " & dbIncrementAngle, 0)
        End If
        gLogging.Write("136999: ___ CalculateIncrementAngle() _____", 0)
        CalculateIncrementAngle = dbIncrementAngle
    End Function
    ''' <summary>
    ''' Returns 0 when the drive holding gstrDataPath has room, and otherwise the estimated space
    ''' needed in units of 2^20. The estimate sums the parameter files for the current binning, the
    ''' optional pre-dark and multi-bright data, and an image pixel count times (protocolViews + 2),
    ''' then adds 5 percent.
    ''' </summary>
    Private Function EnoughDiskSpaceForScan() As Double
        gLogging.Write("137000: --- EnoughDiskSpaceForScan() -----", 0)
        Dim fso As Object
        Dim objDrive As Object
        Dim dSpaceNeeded As Double
        Dim strSplit As Object
        Dim objFile As Object
        Dim objFolder As Object
        Dim strExtendedROIs As String
        Dim regKey As RegistryKey


        strExtendedROIs = ""

        fso = CreateObject("Scripting.FileSystemObject")
        On Error Resume Next

        ' With errors resumed, a missing file leaves objFile as Nothing, so its size addition
        ' fails and is skipped and that file adds nothing.
        dSpaceNeeded = 0
        objFile = Nothing
        objFile = fso.GetFile(gInstallPath & "\Parameters\map" & m_lBinningMultiple & ".vff")
        dSpaceNeeded = dSpaceNeeded + (objFile.Size / 1048576)
        objFile = Nothing
        objFile = fso.GetFile(gInstallPath & "\Parameters\transform" & m_lBinningMultiple)
        dSpaceNeeded = dSpaceNeeded + (objFile.Size / 1048576)
        objFile = Nothing
        If gbUsePreDark Then
            objFile = fso.GetFile(gInstallPath & "\Parameters\dark" & m_lBinningMultiple & ".vff")
            dSpaceNeeded = dSpaceNeeded + (objFile.Size / 1048576)
            objFile = Nothing
        End If
        regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
        If gbMultiBrights Then
            If regKey IsNot Nothing Then
                strExtendedROIs = regKey.GetValue("MultiBrightDirectory", "")
                If StrComp(strExtendedROIs, "") = 0 Then
                    MsgBox("MultiBrightDirectory registry value not set. Disabling multi-bright operation")
                Else
                    ' The binning multiple is appended directly to the registry directory, so
                    ' "D:\Brights" with binning 2 is read as "D:\Brights2".
                    objFolder = fso.GetFolder(strExtendedROIs & m_lBinningMultiple)
                    dSpaceNeeded = dSpaceNeeded + (objFolder.Size / 1048576)
                    objFolder = Nothing
                End If
            End If
        End If
        If regKey IsNot Nothing Then
            strExtendedROIs = regKey.GetValue("FluoroROI", "")
        End If
        ' FluoroROI is split on spaces, and fields 2 to 5 are used as two inclusive ranges. Values
        ' 0, 511, 0, 511 give 512 × 512 = 262144, and times 362 frames for 360 views over 1048576
        ' that is about 90.5.
        If (chkUseFluoroROI.Checked And (Not (StrComp(strExtendedROIs, "") = 0))) Then
            strSplit = Split(strExtendedROIs, " ")
            dSpaceNeeded = dSpaceNeeded + (((CInt(strSplit(3)) - CInt(strSplit(2)) + 1) * (CInt(strSplit(5)) - CInt(strSplit(4)) + 1) * (EVS_FGT_Camera.protocolViews + 2)) / 1048576)
        Else
            ' Without a fluoro ROI, the per-binning XRayMask value is used and its fields 2 and 3
            ' are multiplied. If regKey is Nothing, this call fails and is skipped under resumed
            ' errors.
            strExtendedROIs = regKey.GetValue("XRayMask_" & m_lBinningMultiple, "")
            If Not (StrComp(strExtendedROIs, "") = 0) Then
                strSplit = Split(strExtendedROIs, " ")
                dSpaceNeeded = dSpaceNeeded + (((CInt(strSplit(2)) * CInt(strSplit(3))) * (EVS_FGT_Camera.protocolViews + 2)) / 1048576)
            End If
        End If
        objDrive = fso.GetDrive(fso.GetDriveName(gstrDataPath))
        ' For example, a 4 MB map, an 8 MB transform and 362 MB of frames total 374, which the 5
        ' percent margin raises to 392.7. The result is cleared to 0 only when the free space is
        ' strictly greater than that.
        dSpaceNeeded = dSpaceNeeded * 1.05
        If dSpaceNeeded < (objDrive.AvailableSpace / 1048576) Then
            dSpaceNeeded = 0
        End If
        regKey.Close()
        gLogging.Write("137010: EnoughDiskSpaceForScan = " & dSpaceNeeded, 0)
        gLogging.Write("137999: ___ EnoughDiskSpaceForScan() _____", 0)
        EnoughDiskSpaceForScan = dSpaceNeeded

    End Function
    ''' <summary>
    ''' These values are compared with m_TypeOfScanner in frmAcquisition_Activated, which sets it
    ''' from the ScannerType registry string.
    ''' </summary>
    Public Enum Scanner_Type
        Locus = 1
        Locus_SP = 2
    End Enum

    ''' <summary>
    ''' Each tick pings the shutter server. The status is discarded, and any exception is only
    ''' logged, so the timer keeps firing.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        gLogging.Write("138000: --- Timer1_Tick() -----", 0)
        ' protecting against case of this call failing
        Try
            ' Keep shutter server alive
            Dim status As Integer = gShutterControl.KeepAlive()
        Catch ex As Exception
            gLogging.Write("138010: Exception: gShutterControl.KeepAlive()", 0)
        End Try
        gLogging.Write("138499: ___ Timer1_Tick() _____", 0)
    End Sub
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        gLogging.Write("138500: --- Timer2_Tick() -----", 0)
        ' Turning the timer off first makes this a one-shot handler, so further ticks cannot open
        ' more message boxes while this one is open.
        Timer2.Enabled = False
        MsgBox("FOFF")
        g_message.Hide()
        System.Windows.Forms.Application.DoEvents()
        Timer2.Enabled = False
        gLogging.Write("138999: ___ Timer2_Tick() _____", 0)
    End Sub

    ''' <summary>
    ''' Opens the external editor named by the ProtocolEditorExe registry value, then reloads the
    ''' protocol list and selects the protocol the editor last showed.
    ''' </summary>
    Private Sub cmdCreateProtocol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateProtocol.Click
        gLogging.Write("139000: --- cmdCreateProtocol_Click() -----", 0)
        Dim strProtocolEditorExe As String
        Dim strProtocolLastViewedInEditor As String
        Dim strSelectedProtocolBeforeEditing As String
        Dim objProtocolFile As FileInfo
        Dim objFileCheck As FileInfo
        Dim arrProtocolFiles As String()

        strProtocolEditorExe = ""
        Dim regKey As RegistryKey
        regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
        If regKey IsNot Nothing Then
            strProtocolEditorExe = regKey.GetValue("ProtocolEditorExe", "")
        End If
        ' A missing registry key also ends up here, because strProtocolEditorExe stays empty.
        If StrComp(strProtocolEditorExe, "") = 0 Then
            MsgBox("Unable to locate Protocol Editor.", 48, "Error")
        Else
            strSelectedProtocolBeforeEditing = cmbProtocol.Text
            ' The form stays hidden while the editor runs and is shown again after the list is
            ' rebuilt.
            DefInstance.Hide()
            System.Windows.Forms.Application.DoEvents()
            If m_strProtocolFile Is Nothing Then
                ' Hands the current protocol to the editor through the registry, writing an unset
                ' m_strProtocolFile as an empty string.
                regKey.SetValue("ProtocolSelected", "")
            Else
                regKey.SetValue("ProtocolSelected", m_strProtocolFile)
            End If
            regKey.Close()
            ExecCmd(strProtocolEditorExe)

            If Not Directory.Exists(gstrProtocolPath) Then
                MsgBox("Error: Protocol path '" + gstrProtocolPath + "' does not exist", 16, "Error")
            Else
                Dim file As String
                arrProtocolFiles = Directory.GetFiles(gstrProtocolPath, "*.protocol")
                cmbProtocol.Items.Clear()
                For Each file In arrProtocolFiles
                    objFileCheck = New FileInfo(file)
                    file = objFileCheck.Name
                    ' Drops the extension from each file name: "Mouse.protocol" has 14 characters,
                    ' and removing 9 leaves "Mouse".
                    cmbProtocol.Items.Add(VB.Left(file, Len(file) - Len(".protocol")))
                Next
                regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
                strProtocolLastViewedInEditor = regKey.GetValue("ProtocolLastViewedInEditor", "")
                regKey.Close()
                objProtocolFile = New FileInfo(gstrProtocolPath + "\" & strProtocolLastViewedInEditor & ".protocol")

                ' The selection changes only when that protocol file exists. FindStringExact
                ' returns -1 when no entry matches, and that index clears the selection.
                If objProtocolFile.Exists Then
                    cmbProtocol.SelectedIndex = cmbProtocol.FindStringExact(strProtocolLastViewedInEditor)
                End If
            End If
            DefInstance.Show()

            gLogging.Write("139999: ___ cmdCreateProtocol_Click() _____", 0)
        End If
    End Sub

    Private Sub chkUseFluoroROI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseFluoroROI.CheckedChanged
        gLogging.Write("140000: --- chkUseFluoroROI_CheckedChanged() -----", 0)
        Dim regKey As RegistryKey
        regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
        If chkUseFluoroROI.Checked Then
            ' The choice is stored as the string "1" or "0". EnoughDiskSpaceForScan reads the
            ' checkbox itself rather than this value.
            regKey.SetValue("UseFluoroROI", "1")
        Else
            regKey.SetValue("UseFluoroROI", "0")
        End If
        regKey.Close()
        gLogging.Write("140010: chkUseFluoroROI = " & chkUseFluoroROI.ToString, 0)
        gLogging.Write("140999: ___ chkUseFluoroROI_CheckedChanged() _____", 0)
    End Sub

    Private Sub btnComboReplacement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComboReplacement.Click
        ' Neither variable is assigned, so both stay 0: no modifier keys in wParam, and the point
        ' (0,0) in lParam.
        Dim zwparam As Integer
        Dim zlparam As Integer
        gLogging.Write("141000: --- btnComboReplacement_Click() -----", 0)
        ' Focus goes first so the sent click lands on the combo. The zero lParam puts the click
        ' at client point (0,0).
        cmbProtocol.Focus()
        ' SendMessage has the messages handled at once, before this handler goes on. The
        ' down/up pair opens the dropdown like a real click.
        SendMessage(cmbProtocol.Handle, WM_LBUTTONDOWN, zwparam, zlparam)
        SendMessage(cmbProtocol.Handle, WM_LBUTTONUP, zwparam, zlparam)
        gLogging.Write("141999: ___ btnComboReplacement_Click() _____", 0)
    End Sub

    Private Sub chkBrightDarkFirst_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkBrightDarkFirst.CheckedChanged
        gLogging.Write("142000: --- chkBrightDarkFirst_CheckedChanged() -----", 0)
        gLogging.Write("142010: chkBrightDarkFirst = " & chkBrightDarkFirst.ToString, 0)
        If (chkBrightDarkFirst.Checked) Then
        Else
        End If
        gLogging.Write("142999: ___ chkBrightDarkFirst_CheckedChanged() _____", 0)
    End Sub

    Private Sub frmAcquisition_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        gLogging.Write("143000: --- frmAcquisition_Activated() -----", 0)
        ' Setup runs only on the first activation, and the flag is cleared at the end, so later
        ' activations only log.
        If (m_bFirstActivation) Then
            gLogging.Write("143010: First activation", 0)
            lblFOV.Visible = False
            Me.Text = "WELVIVEX eXplore Scan Control"
            lblAppName.Text = "Scan Control"
            Me.Text = gstrAppName
            lblAppName.Text = gstrAppShortName
            Dim regKey As RegistryKey
            regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ScannerParams", True)
            Dim strDescriptor As String
            strDescriptor = regKey.GetValue("ScannerType", "")
            regKey.Close()
            gLogging.Write("143020: Scanner type: " & strDescriptor, 0)
            ' "MS90" maps to Locus_SP and "RS80" to Locus. Any other value shows an error and
            ' leaves m_TypeOfScanner unchanged, so neither branch below hides any controls.
            If (StrComp("MS90", strDescriptor) = 0) Then
                gLogging.Write("143022: Scanner type: Locus SP", 0)
                m_TypeOfScanner = Scanner_Type.Locus_SP
            ElseIf (StrComp("RS80", strDescriptor) = 0) Then
                gLogging.Write("143024: Scanner type: Locus", 0)
                m_TypeOfScanner = Scanner_Type.Locus
            Else
                gLogging.Write("143026: Scanner type: Unknown", 0)
                MsgBox("The type of scanner is unknown.", 16, "Error")
            End If
            If (m_TypeOfScanner = Scanner_Type.Locus) Then
                gLogging.Write("143030: Locus", 0)
                chkHomeAllStages.Enabled = False
                chkHomeAllStages.Visible = False
            ElseIf (m_TypeOfScanner = Scanner_Type.Locus_SP) Then
                gLogging.Write("143035: Locus SP", 0)
                lblScansRequired.Visible = False
                lblScansRequiredLabel.Visible = False
            End If
            regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
            strDescriptor = regKey.GetValue("TwoClickScan", "")
            ' An empty value keeps the checkbox's current state. Otherwise the "True" or "False"
            ' text saved by CmdQuit_Click is parsed.
            If (strDescriptor.Trim.Length > 0) Then
                chkTwoClickScan.Checked = Boolean.Parse(strDescriptor)
            End If
            regKey.Close()
            m_bFirstActivation = False
        End If
        gLogging.Write("143999: ___ frmAcquisition_Activated() _____", 0)
    End Sub
End Class
