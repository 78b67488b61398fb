' Runs the acquisition form of the scan control program. It provides a shared default form
' instance that is created on demand. The load handler checks the camera object's hardware error
' flags. Reset reads registry settings, fills the protocol list and initializes the X-ray shutter.
' Choosing a protocol reads its file and, once ReadyToScan agrees, enables the scan and fluoro
' controls. The fluoro button minimizes the form while the camera object runs live imaging, then
' reads the ROI choice back from the registry. Manual and automatic runs split on gbAutomatic:
' automatic runs skip Reset in Load, take the protocol from the AutoLoader key and start the scan
' through RunAutomatic before showing the form modally. A door-open event stops a running scan
' through the Stop button's handler.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32
Imports System.IO


Imports CookComputing.XmlRpc
Imports System.Windows.Forms

Partial Friend Class frmAcquisition
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared accessor for one reusable form. The getter builds a new form when none exists or the
    ''' stored one is disposed, for example after it was closed, so callers get a live form.
    ''' m_InitializingDefInstance is True only while that constructor runs. The setter stores any
    ''' value, including Nothing, and Nothing makes the next Get build a fresh form.
    ''' </summary>
    Public Shared Property DefInstance() As frmAcquisition
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmAcquisition()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmAcquisition)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' Raised by the camera object. An enabled Stop button is taken to mean a scan is running. The
    ''' global flag is set whether or not a scan is stopped.
    ''' </summary>
    Private Sub EVS_FGT_Camera_DoorOpened(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles EVS_FGT_Camera.DoorOpened
        gLogging.Write("110000: --- EVS_FGT_Camera_DoorOpened() -----", 0)

        gDoorHasOpened = True

        If cmdStopScan.Enabled = True Then
            ' Door has opened while we're scanning
            '   Stop the scan!
            gLogging.Write("110010: Stopping the scan", 0)
            ' Calls the Stop button's own click handler with the button as sender, so a
            ' door-triggered stop takes exactly the path of a user click.
            Call cmdStopScan_Click(cmdStopScan, New System.EventArgs())
        End If

        gLogging.Write("110999: ___ EVS_FGT_Camera_DoorOpened() _____", 0)
    End Sub

    ''' <summary>
    ''' The ToolTip is created with the form's components container, so it is disposed together with
    ''' the form.
    ''' </summary>
    Private Sub CreateToolTip()
        gLogging.Write("111000: --- CreateToolTip() -----", 0)

        Dim tipScan As New ToolTip(components)

        ' Values are in milliseconds: a tip appears after 1 s of hovering, stays 5 s, and
        ' reappears after 0.5 s when moving between controls. ShowAlways shows tips even while the
        ' form is inactive.
        tipScan.AutoPopDelay = 5000
        tipScan.InitialDelay = 1000
        tipScan.ReshowDelay = 500
        tipScan.ShowAlways = True

        tipScan.SetToolTip(lblVoltage, "X-ray tube voltage used during scan")
        tipScan.SetToolTip(lblCurrent, "X-ray tube current used during scan")
        tipScan.SetToolTip(Label6, "Number of views acquired during scan")
        tipScan.SetToolTip(lblExposureTime, "Exposure time per view, in milliseconds")
        tipScan.SetToolTip(lblScanTechnique, "Scanning technique: Either short (180 degrees plus fan angle), or full 360-degree scan")
        tipScan.SetToolTip(lblBinMode, "CCD detector binning mode: Either 1x1, 2x2 or 4x4")
        tipScan.SetToolTip(lblPixelSize, "Effective detector pixel size: Effects maximum scan resolution")
        tipScan.SetToolTip(lblSubjectDescription, "Description of the scanned subject")
        tipScan.SetToolTip(lblSubjectName, "Name of the scanned subject")
        tipScan.SetToolTip(cmdFluoro, "Fluoroscopy:  View live X-ray images")
        tipScan.SetToolTip(cmdStartScan, "Start the scan")
        tipScan.SetToolTip(cmdPauseScan, "Pause the scan")
        tipScan.SetToolTip(cmdStopScan, "Stop the scan")
        tipScan.SetToolTip(cmdCreateProtocol, "Create/Edit Scan Protocols")
        tipScan.SetToolTip(chkBrightDarkFirst, "If enabled, bright and dark images are acquired prior to the remainder of the scan images")
        tipScan.SetToolTip(chkHomeAllStages, "If enabled, all stages are homed prior to performing scan")
        tipScan.SetToolTip(chkUseFluoroROI, "If enabled, crop acquired images according to the last selected Fluoro ROI")

        gLogging.Write("111999: ___ CreateToolTip() _____", 0)
    End Sub

    ''' <summary>
    ''' Returns the form to its pre-scan state: install path, mode flags, protocol editor button,
    ''' bed increment, subject labels, protocol list, progress display and shutter. The Acquisition
    ''' key is closed right after the bed increment is read, so later steps here do not use it. The
    ''' AutoLoader key stays open until the protocol name has been read.
    ''' </summary>
    Public Sub Reset()
        gLogging.Write("112000: --- Reset() -----", 0)

        Dim bCannotFindProtocolEditor As Boolean
        Dim strProtocolEditorPath As String
        Dim astrFiles() As String
        Dim strFile As String
        Dim oInfo As Object
        Dim oInfo2 As Object
        Dim strProtocolName As String
        Dim l As Integer

        ' Get access to Win registry values
        Dim regKeyAutoLoader, regKeyGEMSAcquisition As RegistryKey
        ' Both keys are opened writable. OpenSubKey returns Nothing when a key is absent, which is
        ' why the Acquisition key is checked before each use.
        regKeyAutoLoader = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\AutoLoader", True)
        regKeyGEMSAcquisition = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)

        If Not regKeyGEMSAcquisition Is Nothing Then
            ' Get install path
            Me.gInstallPath = regKeyGEMSAcquisition.GetValue("InstallPath", "")
        End If


        ' Manual runs clear the registry UseFluoroROI flag and the homing and fluoro flags, so a
        ' new session starts with no crop region and the stages treated as not homed. Automatic
        ' runs mark homing and fluoro as already done.
        If gbAutomatic = False Then
            gLogging.Write("112010: Automatic = False", 0)

            ' Normal manual mode
            If regKeyGEMSAcquisition Is Nothing = False Then
                regKeyGEMSAcquisition.SetValue("UseFluoroROI", "0")    ' Don't use Fluoro ROI
            End If
            m_bStagesHaveBeenHomed = False

            gLogging.Write("112011", 0)

            EVS_FGT_Camera.bFluoroHasBeenRun = False
            gLogging.Write("112012", 0)
        Else

            gLogging.Write("112020: Automatic = True", 0)

            ' Automatic mode
            m_bFluoroHasRun = True
            m_bStagesHaveBeenHomed = True
            EVS_FGT_Camera.bFluoroHasBeenRun = True
        End If

        gLogging.Write("112030", 0)

        ' Look to see if the protocol editor exists
        bCannotFindProtocolEditor = False
        ' A missing ProtocolEditorExe value gives "", which the next check treats as not found.
        If regKeyGEMSAcquisition Is Nothing = False Then
            strProtocolEditorPath = regKeyGEMSAcquisition.GetValue("ProtocolEditorExe", "")
        End If

       If (StrComp(strProtocolEditorPath, "") = 0) Then
            bCannotFindProtocolEditor = True
        End If
        gLogging.Write("112040", 0)

        ' File.Exists returns False for an empty or Nothing path as well as for a missing file, so
        ' this test also covers the empty case above.
        If Not System.IO.File.Exists(strProtocolEditorPath) Then
            bCannotFindProtocolEditor = True
        End If

        gLogging.Write("112050", 0)

        ' When the editor button is hidden, the protocol combo is widened to 315 pixels and the
        ' replacement button moves to x = 307 to take up the freed space.
        If bCannotFindProtocolEditor = True Then
            ' Can't find protocol editor
            '   Hide the create protocol button
            ' The Protocol Editor is separate from Evolver.
            gLogging.Write("112030: Hide protocol editor button", 0)
            cmdCreateProtocol.Visible = False
            cmbProtocol.SetBounds(cmbProtocol.Location.X, cmbProtocol.Location.Y, 315, cmbProtocol.Size.Height)
            btnComboReplacement.SetBounds(307, btnComboReplacement.Location.Y, btnComboReplacement.Size.Width, btnComboReplacement.Size.Height)
        End If

        gLogging.Write("112060", 0)

        If regKeyGEMSAcquisition Is Nothing = False Then
            gLogging.Write("XXXX_1:  ", 0)
            gLogging.Write("XXXX_2:  bed inc = " & EVS_FGT_Camera.protocolBedInc, 0)
            ' Initialize default bed increment here
            EVS_FGT_Camera.protocolBedInc = regKeyGEMSAcquisition.GetValue("MultiBedDistance_" & m_lBinningMultiple, "0")
            gLogging.Write("112040: EVS_FGT_Camera.protocolBedInc = " & EVS_FGT_Camera.protocolBedInc, 0)
            ' Last use of the Acquisition key in this method.
            regKeyGEMSAcquisition.Close()
        End If
        gLogging.Write("112070", 0)

        ' Clears per-scan flags and progress tracking. Start, Pause, Stop and Fluoro are all
        ' disabled here. Start and Fluoro are enabled again by cmbProtocol_SelectedIndexChanged
        ' once a protocol is loaded.
        m_bStartScanCalled = False
        m_lPreviousPercentDone = 0
        m_bCalculateExpectedScanTime = False
        m_bScanCompleted = False
        cmdStartScan.Enabled = False         ' This button gets enabled when they choose a protocol file
        cmdPauseScan.Enabled = False
        cmdStopScan.Enabled = False
        cmdFluoro.Enabled = False
        ' The subject ID and description are shown on the form and copied to the camera object's
        ' VFF subject and title, so both show the same text.
        lblSubjectName.Text = gstrSubjectID
        EVS_FGT_Camera.sVFFSubject = gstrSubjectID
        lblSubjectDescription.Text = gstrSubjectDescription
        EVS_FGT_Camera.sVFFTitle = gstrSubjectDescription

        If gbAutomatic = False Then
            ' Get subdirectories, which are the protocol names...
            gLogging.Write("112050: Automatic mode = False", 0)

            If Not Directory.Exists(gstrProtocolPath) Then

                MsgBox("Error: Protocol path '" + gstrProtocolPath + "' does not exist", MsgBoxStyle.Critical, "Error")
            Else
                ' GetFiles without a search option looks only in the top directory. The list is
                ' cleared first, so repeated Resets do not duplicate entries.
                astrFiles = Directory.GetFiles(gstrProtocolPath, "*.protocol")

                Me.cmbProtocol.Items.Clear()

                For lCounter As Integer = 0 To astrFiles.Length - 1
                    strFile = astrFiles(lCounter)

                    ' Get base name of protocol file
                    oInfo = New FileInfo(strFile)
                    strFile = oInfo.Name      ' Ex, 'test.protocol'
                    ' Drops the nine-character extension. For example, "test.protocol" has 13
                    ' characters, so Left keeps 4 and yields "test".
                    cmbProtocol.Items.Add(Microsoft.VisualBasic.Left(strFile, Len(strFile) - Len(".protocol")))
                Next lCounter
            End If
        Else
            ' Get name of protocol from registry
            gLogging.Write("112060: Automatic mode = True", 0)

            ' The AutoLoader value may hold a full path; FileInfo.Name keeps only the file name
            ' before the extension is removed, as in the manual branch.
            strProtocolName = regKeyAutoLoader.GetValue("Protocol", "")

            cmbProtocol.Items.Clear()

            ' Get base name of protocol file
            oInfo2 = New FileInfo(strProtocolName)
            strProtocolName = oInfo2.Name      ' Ex, 'test.protocol'
            cmbProtocol.Items.Add(Microsoft.VisualBasic.Left(strProtocolName, Len(strProtocolName) - Len(".protocol")))

            ' Setting SelectedIndex from -1 to 0 raises SelectedIndexChanged, which loads the
            ' protocol file and enables the scan controls.
            cmbProtocol.SelectedIndex = 0
        End If

        If Not regKeyAutoLoader Is Nothing Then regKeyAutoLoader.Close()

        ' Option Strict Off lets the integer 0 be converted to the text "0".
        lblExpectedTime.Text = 0
        lblPercentDone.Text = 0 & " %"
        ProgressBar.Value = 0

        gLogging.Write("112070: Initializing the shutter", 0)
        ' A return of -1 means the shutter could not be reached. This is only reported; Reset goes
        ' on to create the tool tips.
        l = gShutterControl.InitialShutter()

        If l = -1 Then
            ' Error connecting to shutter
            gLogging.Write("112080: Error initializing the shutter", 0)
            MsgBox("Unable to initialize X-Ray shutter controller", MsgBoxStyle.Critical, "WELVIVEX eXplore Scan Control")
        End If

        gLogging.Write("112090: Done initializing the shutter", 0)

        Call CreateToolTip()

        gLogging.Write("112999: ___ Reset() _____", 0)
    End Sub

    ''' <summary>
    ''' Entry point for unattended runs. It puts the camera object in automatic mode and clears and
    ''' locks the two-click and home-all options, so the user cannot change them. It then calls the
    ''' start handler with Nothing for sender and arguments before the form is even visible.
    ''' </summary>
    Public Sub RunAutomatic()
        gLogging.Write("113000: --- RunAutomatic() -----", 0)

        ' Disable user control
        Application.DoEvents()
        EVS_FGT_Camera.bAutomaticMode = True

        chkTwoClickScan.Checked = False
        chkTwoClickScan.Enabled = False

        chkHomeAllStages.Checked = False
        chkHomeAllStages.Enabled = False

        gLogging.Write("113010: About to call cmdStartScan_Click", 0)
        cmdStartScan_Click(Nothing, Nothing)
        gLogging.Write("113020: Back from cmdStartScan_Click", 0)

        ' ShowDialog blocks until the form closes, so the final DoEvents and log line run only
        ' after that.
        ShowDialog()
        gLogging.Write("113030: Showed dialog", 0)

        Application.DoEvents()
        gLogging.Write("113999: ___ RunAutomatic() _____", 0)
    End Sub

    Private Sub frmAcquisition_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        gLogging.Write("114000: --- frmAcquisition_Load() -----", 0)

        Dim errCode As Integer = 0
        Dim errList As String = ""

        ' CheckErrors returns a bit mask; 0 means no hardware error.
        errCode = EVS_FGT_Camera.CheckErrors

        If (errCode <> 0) Then

            gLogging.Write("114010: Received error: " & errCode, 0)

            ' Each set bit adds one line: 1 motor, 2 gantry, 4 X-ray, 8 shutter daemon, 16 door
            ' interlock. For example, 20 = 16 + 4 lists the X-ray and door messages.
            If ((errCode And 1) <> 0) Then
                errList = errList & "Error initializing Motor Controller" & vbNewLine
            End If

            If ((errCode And 2) <> 0) Then
                errList = errList & "Error initializing Gantry Controller" & vbNewLine
            End If

            If ((errCode And 4) <> 0) Then
                errList = errList & "Error initializing X-ray Controller" & vbNewLine
            End If

            If ((errCode And 8) <> 0) Then
                errList = errList & "Error communicating with Shutter Daemon" & vbNewLine
            End If

            If ((errCode And 16) <> 0) Then
                errList = errList & "Interlock error - Door is open" & vbNewLine
            End If

            ' A nonzero code with none of the five bits set leaves errList empty, so no message is
            ' shown and the controls keep their state.
            If errList.Length <> 0 Then
                MsgBox("The following errors were found:" + vbNewLine + vbNewLine + errList _
                            + vbNewLine + vbNewLine + "Scanning cannot continue.")
                cmbProtocol.Enabled = False
                cmdCreateProtocol.Enabled = False
                cmdStartScan.Enabled = False
                cmdFluoro.Enabled = False
            End If

            ' Any nonzero code ends Load here, skipping Reset and leaving g_message visible.
            Exit Sub

        End If

        ' Automatic runs do not call Reset here.
        If gbAutomatic = False Then
            gLogging.Write("114010: Not automatic mode (auto loader), so run Reset()", 0)

            Reset()
        End If

        ' Reached only when CheckErrors returned 0.
        g_message.Hide()
        Application.DoEvents()

        gLogging.Write("114999: ___ frmAcquisition_Load() _____", 0)
    End Sub

    ''' <summary>
    ''' The only readiness test is that the protocol combo shows non-empty text.
    ''' </summary>
    Private Function ReadyToScan() As Boolean
        gLogging.Write("115000: --- ReadyToScan() -----", 0)

        Dim bReadyToScan As Boolean
        Dim lCommand As Boolean

        bReadyToScan = False
        lCommand = False

        If Len(cmbProtocol.Text) > 0 Then
            bReadyToScan = True
        End If

        ReadyToScan = bReadyToScan

        gLogging.Write("115010: Returning " & bReadyToScan, 0)


        gLogging.Write("115999: ___ ReadyToScan() _____", 0)
    End Function

    ''' <summary>
    ''' Builds the file path from the protocol folder and the combo text. For example, "test"
    ''' becomes gstrProtocolPath &amp; "\test.protocol". The file is read before ReadyToScan is
    ''' checked.
    ''' </summary>
    Private Sub cmbProtocol_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbProtocol.SelectedIndexChanged
        gLogging.Write("116000: --- cmbProtocol_SelectedIndexChanged() -----", 0)

        Dim strFile As String

        ' Empty text returns before any file is read, so nothing is enabled.
        If Len(cmbProtocol.Text) = 0 Then
            ' Do nothing
            Exit Sub
        End If

        strFile = gstrProtocolPath + "\" + cmbProtocol.Text + ".protocol"

        ReadProtocolFile(strFile)

        ' Controls are only ever enabled here, never disabled, so picking another protocol leaves
        ' them on.
        If ReadyToScan() = True Then
            cmdStartScan.Enabled = True
            cmdFluoro.Enabled = True

            chkBrightDarkFirst.Enabled = True
            chkUseFluoroROI.Enabled = True
            chkTwoClickScan.Enabled = True
            chkHomeAllStages.Enabled = True
            cmdCreateProtocol.Enabled = True
        End If

        gLogging.Write("116999: ___ cmbProtocol_SelectedIndexChanged() _____", 0)
    End Sub

    ''' <summary>
    ''' Runs live fluoroscopy through the camera object and then syncs the ROI checkbox with the
    ''' registry.
    ''' </summary>
    Private Sub cmdFluoro_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFluoro.Click
        gLogging.Write("117000: --- cmdFluoro_Click() -----", 0)

        Dim lRetVal As Integer

        ' The placement prompt appears only before the first fluoro run; Cancel leaves before
        ' anything changes.
        If Not EVS_FGT_Camera.bFluoroHasBeenRun Then

            If (MsgBox("Place the specimen on the bed, then click OK. ", MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation, "WELVIVEX eXplore Scan Control") = MsgBoxResult.Cancel) Then Exit Sub

        End If

        ' The form is minimized during the Fluoro call, and DoEvents lets the window state change
        ' be processed before that call runs.
        Me.WindowState = FormWindowState.Minimized

        Application.DoEvents()

        Dim regKeyGEMSAcquisition As Microsoft.Win32.RegistryKey

        lRetVal = EVS_FGT_Camera.Fluoro()

        Me.WindowState = FormWindowState.Normal
        Application.DoEvents()

        ' Only -10, -20 and -99 produce a message; any other return value is passed over silently.
        If (lRetVal = -10) Then
            'could not initialize camera
            MsgBox("Could not initialize the detector.", MsgBoxStyle.Critical, "WELVIVEX eXplore Scan Control")
        ElseIf (lRetVal = -20) Then
            'could not initialize framegrabber
            MsgBox("Could not initialize the frame grabber.", MsgBoxStyle.Critical, "WELVIVEX eXplore Scan Control")
        ElseIf (lRetVal = -99) Then
            'could not initialize acquisition application
            MsgBox("Could not initialize ImageAcquisition.", MsgBoxStyle.Critical, "WELVIVEX eXplore Scan Control")
        End If

        regKeyGEMSAcquisition = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
        ' The checkbox mirrors the registry UseFluoroROI value, which Reset sets to "0" in manual
        ' mode. A missing key or any value other than "1" unchecks it.
        If Not regKeyGEMSAcquisition Is Nothing AndAlso regKeyGEMSAcquisition.GetValue("UseFluoroROI", "0") = "1" Then
            Me.chkUseFluoroROI.Checked = True
        Else
            Me.chkUseFluoroROI.Checked = False
        End If
        If Not regKeyGEMSAcquisition Is Nothing Then regKeyGEMSAcquisition.Close()
        Application.DoEvents()

        ' Set even when Fluoro returned an error code, so the placement prompt is not shown again.
        EVS_FGT_Camera.bFluoroHasBeenRun = True

        gLogging.Write("117999: ___ cmdFluoro_Click() _____", 0)
    End Sub


#Region "OBSOLETE CODE:"

    ' Begin OBSOLETE CODE
    Private Sub cmdFluoro_Click_OLD(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' This handler has no Handles clause, so no click event reaches it through its
        ' declaration. It validates settings, launches an external fluoro program through ExecCmd
        ' and exchanges parameters with it through registry values.
        gLogging.Write("117000: --- cmdFluoro_Click() -----", 0)

        Dim astrParameters() As String
        Dim bExeFound As Boolean
        Dim regKeyGEMSAcquisition As RegistryKey

        Dim strErrorMessage As String
        Dim strFluoroProgramPath As String

        strErrorMessage = ""
        strFluoroProgramPath = ""
        bExeFound = False

        ' Until trapping is changed further down, any runtime error jumps to cmdFluoro_Error,
        ' which shows Err.Description.
        On Error GoTo cmdFluoro_Error

        ' Don't let user exceed minimum exposure time
        If EVS_FGT_Camera.protocolIntegrationTime < gShutterControl.getMinExposureTime(m_lBinningMultiple) Then

            gLogging.Write("117010: Exposure time is invalid: " & EVS_FGT_Camera.protocolIntegrationTime & " < " & gShutterControl.getMinExposureTime(m_lBinningMultiple), 0)
            MsgBox("The Integration Time specified in your protocol file is not valid." + vbNewLine + "The minimum Integration Time is " & gShutterControl.getMinExposureTime(m_lBinningMultiple) & "ms.", MsgBoxStyle.Critical, "WELVIVEX eXplore Scan Control")
            Exit Sub
        End If


        regKeyGEMSAcquisition = Registry.LocalMachine.
                  OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)

        If regKeyGEMSAcquisition Is Nothing = False Then
            ' The FluoroExe path must be non-empty and name an existing file; otherwise the method
            ' reports the file name and stops.
            strFluoroProgramPath = regKeyGEMSAcquisition.GetValue("FluoroExe", "")
            regKeyGEMSAcquisition.Close()

            If StrComp(strFluoroProgramPath, "") <> 0 Then
                Dim objFile1 As New FileInfo(strFluoroProgramPath)
                If (objFile1.Exists) Then
                    bExeFound = True
                End If
            End If
        End If

        If bExeFound = False Then
            gLogging.Write("117020: Unable to locate: " & (New FileInfo(strFluoroProgramPath)).Name, 0)

            MsgBox("Unable to locate '" + (New FileInfo(strFluoroProgramPath)).Name + "' program", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If

        ' A non-numeric exposure text makes CInt raise an error, which lands in cmdFluoro_Error.
        If CInt(txtExposureTimePerView.Text) < m_lMinExposureTime Then
            gLogging.Write("117030: Error: CInt(txtExposureTimePerView.Text) < m_lMinExposureTime: " & txtExposureTimePerView.Text & " < " & m_lMinExposureTime, 0)

            MsgBox("The exposure time must be greater than or equal" + vbNewLine _
                            + "to the indicated minimum exposure time.",
                    MsgBoxStyle.Information, "WELVIVEX eXplore Scan Control")

            txtExposureTimePerView.Focus()
            Exit Sub
        End If

        Dim oInfo As New FileInfo(strFluoroProgramPath)
        Dim strFluoroName As String = oInfo.Name
        ' Looked up by file name only; a count of one or more is treated as already running.
        If modListNT.IsProgramRunning(strFluoroName) >= 1 Then
            gLogging.Write("117200: Fluoro is already running", 0)

            MsgBox("Fluoro is already running", , _
                "WELVIVEX eXplore Scan Control")
            Exit Sub
        End If

        gLogging.Write("117040: Fluoro is not currently running", 0)

        Dim bBedNeedsHoming As Boolean
        Dim iAllowHorizontalCropping As Integer
        Dim iMaxScanRadius As Integer

        EVS_FGT_Camera.bFluoroHasBeenRun = True
        bBedNeedsHoming = False
        regKeyGEMSAcquisition = Registry.LocalMachine.
          OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
        If Not regKeyGEMSAcquisition Is Nothing Then
            ' A "dirty" MotorDirtyFlag value sends the method into the homing branch just like the
            ' home-all checkbox does.
            If (regKeyGEMSAcquisition.GetValue("MotorDirtyFlag", "") = "dirty") Then
                bBedNeedsHoming = True
            End If
        End If

        If chkHomeAllStages.Checked = True Or bBedNeedsHoming = True Then


            gLogging.Write("117050: Homing the stages", 0)

            If m_bStagesHaveBeenHomed = False Then

                ' The text must match "1 x 1", "2 x 2" or "4 x 4" exactly; any other text leaves
                ' protocolBinMode unchanged.
                If StrComp(txtBinMode.Text, "1 x 1") = 0 Then
                    EVS_FGT_Camera.protocolBinMode = 1
                ElseIf StrComp(txtBinMode.Text, "2 x 2") = 0 Then
                    EVS_FGT_Camera.protocolBinMode = 2
                ElseIf StrComp(txtBinMode.Text, "4 x 4") = 0 Then
                    EVS_FGT_Camera.protocolBinMode = 4
                End If

                gLogging.Write("117060: EVS_FGT_Camera.protocolBinMode = " & EVS_FGT_Camera.protocolBinMode, 0)

                If chkBrightDarkFirst.CheckState = CheckState.Checked Then

                    gLogging.Write("117070: Scan bright and dark first", 0)
                    EVS_FGT_Camera.bScanBrightDarkFirst = True
                Else
                    gLogging.Write("117080: Scan acqs first", 0)
                    EVS_FGT_Camera.bScanBrightDarkFirst = False
                End If

                ' Disable all controls during homing
                chkBrightDarkFirst.Enabled = False
                chkUseFluoroROI.Enabled = False
                chkTwoClickScan.Enabled = False
                chkHomeAllStages.Enabled = False
                cmdCreateProtocol.Enabled = False

                ' We don't need to home stages again in case Auto is selected
                m_bStagesHaveBeenHomed = True

                ' DeleteValue with False does not raise an error when the value is already absent.
                regKeyGEMSAcquisition.DeleteValue("MotorDirtyFlag", False)
                regKeyGEMSAcquisition.Flush()
            End If
        Else
            ' Without homing, the stages move to their starting positions once per session,
            ' guarded by m_bStagesHaveBeenHomed.
            If m_bStagesHaveBeenHomed = False Then
                gLogging.Write("117110: EVS_FGT_Camera.MoveStagesToStartingPositions()", 0)

                EVS_FGT_Camera.MoveStagesToStartingPositions()

                m_bStagesHaveBeenHomed = True
            End If
        End If


        ' Horizontal cropping is allowed only for single-position protocols; more than one bed
        ' position passes 0.
        If EVS_FGT_Camera.protocolBedNumPos > 1 Then
            iAllowHorizontalCropping = 0
        Else
            iAllowHorizontalCropping = 1
        End If
        gLogging.Write("117120: iAllowHorizontalCropping = " & iAllowHorizontalCropping, 0)

        iMaxScanRadius = 0

        ' Writes a space-separated list: exposure, binning, 0, 0, kVp, rounded mA, crop flag,
        ' maximum radius. For example, exposure "100", binning 2, kVp 80 and mA 1.5 give "100 2 0
        ' 0 80 2 1 0".
        regKeyGEMSAcquisition.SetValue("FluoroParams", txtExposureTimePerView.Text + " " + m_lBinningMultiple.ToString + " " + "0" + " " + "0" + " " + EVS_FGT_Camera.protocolKVP.ToString + " " + CStr(CInt(Math.Round(EVS_FGT_Camera.protocolMA, 0))) + " " + iAllowHorizontalCropping.ToString + " " + iMaxScanRadius.ToString)
        ' A copy under FluoroParams.bak is written as well; unlike FluoroParams, it is not deleted
        ' later in this method.
        regKeyGEMSAcquisition.SetValue("FluoroParams.bak", txtExposureTimePerView.Text + " " + m_lBinningMultiple.ToString + " " + "0" + " " + "0" + " " + EVS_FGT_Camera.protocolKVP.ToString + " " + CStr(CInt(Math.Round(EVS_FGT_Camera.protocolMA, 0))) + " " + iAllowHorizontalCropping.ToString + " " + iMaxScanRadius.ToString)
        regKeyGEMSAcquisition.Flush()

        ' The form is hidden while ExecCmd runs the external program and shown again after it
        ' returns.
        Me.DefInstance.Hide()
        Application.DoEvents()

        gLogging.Write("117150: Starting Fluoro", 0)
        ExecCmd(strFluoroProgramPath)
        gLogging.Write("117160: Back from Fluoro, stopping shutter", 0)

        Me.DefInstance.Show()

        ' Copies the current bed position into PositionOfBed_Previous; it defaults to "0.0" when
        ' missing.
        regKeyGEMSAcquisition.SetValue("PositionOfBed_Previous", regKeyGEMSAcquisition.GetValue("PositionOfBed", "0.0"))

        chkBrightDarkFirst.Enabled = True
        chkUseFluoroROI.Enabled = True
        chkTwoClickScan.Enabled = True
        chkHomeAllStages.Enabled = True
        cmdCreateProtocol.Enabled = True


        If regKeyGEMSAcquisition.GetValue("UseFluoroROI", "0") = "1" Then
            Me.chkUseFluoroROI.Checked = True
        Else
            Me.chkUseFluoroROI.Checked = False
        End If


        ' From here, errors are skipped instead of jumping to the handler, so a failed delete or a
        ' bad FluoroResults field does not abort the method.
        On Error Resume Next
        regKeyGEMSAcquisition.DeleteValue("FluoroParams", False)  ' Remove prev config value from Windows registry

        On Error Resume Next

        Err.Clear()

        Dim strFluoroResults As Object

        ' FluoroResults is split on spaces. Fields 0, 1, 4 and 5 give exposure, binning, bed
        ' position and mag position; fields 2 and 3 are not read. If the list is too short, the
        ' remaining assignments are skipped under Resume Next.
        strFluoroResults = regKeyGEMSAcquisition.GetValue("FluoroResults", "")
        If Not strFluoroResults = "" Then
            astrParameters = Split(CStr(strFluoroResults))
            txtExposureTimePerView.Text = astrParameters(0)
            m_lBinningMultiple = CInt(astrParameters(1))
            m_dBedPosition = CShort(astrParameters(4))
            m_iMagPosition = CShort(astrParameters(5))

            ' What is the effect of choosing the Fluoro Region of Interest based
            '       on what the camera actually sees??  This solves the problem of
            '       having the scanning image jut out to the left even though you
            '       saw the full image during live Fluoro.

            If m_lBinningMultiple = 1 Then
                txtBinMode.Text = "1 x 1"
                EVS_FGT_Camera.protocolBinMode = 1
            ElseIf m_lBinningMultiple = 2 Then
                txtBinMode.Text = "2 x 2"
                optResolution.Item(1).Checked = True
                EVS_FGT_Camera.protocolBinMode = 2
            ElseIf m_lBinningMultiple = 4 Then
                txtBinMode.Text = "4 x 4"
                optResolution.Item(2).Checked = True
                EVS_FGT_Camera.protocolBinMode = 4
            End If

            ' The results are removed once used, so a later call finds none left over from this
            ' run.
            regKeyGEMSAcquisition.DeleteValue("FluoroResults", False)  ' Remove prev config value from Windows registry
            regKeyGEMSAcquisition.Flush()

        End If
        ' Restores default error trapping before the fluoro-run flag is set and the key closed.
        On Error GoTo 0  'Turns off VB6's on-error error trapping

        m_bFluoroHasRun = True

        regKeyGEMSAcquisition.Close()

        gLogging.Write("117999: ___ cmdFluoro_Click() _____", 0)
        Exit Sub

' Reached only through On Error GoTo. It reports the error and returns without closing any
' registry key opened earlier.
cmdFluoro_Error:
        strErrorMessage = Err.Description
        MsgBox(strErrorMessage, MsgBoxStyle.Critical, "Error: cmdFluoro_Click()")

        gLogging.Write("117999: ___ cmdFluoro_Click() (error) _____", 0)


    End Sub

    ' End OBSOLETE CODE

#End Region

End Class
