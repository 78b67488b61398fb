' Dialog for the advanced reconstruction options, working on shared global option records rather
' than on fields of its own. Load reads one registry flag to decide whether the convolution
' checkbox is offered, then SetupAdvancedDialog copies the globals into the controls. OK copies
' the controls back into the globals, persists them with SaveAdvancedOptions, may rewrite the
' centre-of-rotation file, and records the chosen server. The network tab fills the server list
' from the local server. Calibrate drives the main form through air, water and bone
' reconstructions, with SaveCoordinates and RestoreCoordinates bracketing that work so the main
' form's crop and binning survive.
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32

Partial Friend Class AdvancedForm
    Inherits System.Windows.Forms.Form

#Region "Upgrade Support "
    ''' <summary>
    ''' The one form the rest of the program reaches through DefInstance; it is shared, so every
    ''' caller sees the same dialog and its state.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As AdvancedForm
    ''' <summary>
    ''' True only while the DefInstance getter runs New, so the constructor knows it is building the
    ''' default instance and registers itself.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Creates the form lazily, and creates it again once the previous one is disposed. After a
    ''' Close, the next access yields a fresh form with designer defaults, and any saved coordinates
    ''' in the old one are lost.
    ''' </summary>
    Public Shared Property DefInstance() As AdvancedForm
        Get
            ' A disposed form cannot be shown again, so it is treated the same as no form at all.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New AdvancedForm
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As AdvancedForm)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    Public Sub New()
        MyBase.New()
        ' Registration happens only if no default instance exists yet, so a second New never
        ' replaces the shared one.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' Reflection can fail, for example when there is no entry point. That failure is
                ' swallowed and the form then simply isn't made the default.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Snapshot of the network settings, refreshed on each Activated event.
    ''' </summary>
    Private mbLocal As Boolean
    Private mstrPortNumberLocal As String
    Private mstrHostName As String
    Private mstrPortNumber As String

    ''' <summary>
    ''' Filled by UpdateServerList with one server-info object per server reported by the local
    ''' server.
    ''' </summary>
    Private mcolServers As Collection

    ''' <summary>
    ''' These fields hold the main form's crop text, sub-volume globals, binning and 32-bit state
    ''' between SaveCoordinates and RestoreCoordinates. There is one set only, so a second save
    ''' before a restore overwrites the first.
    ''' </summary>
    Private mstrTxtOriginX As String
    Private mstrTxtOriginY As String
    Private mstrTxtOriginZ As String
    Private mstrTxtSizeX As String
    Private mstrTxtSizeY As String
    Private mstrTxtSizeZ As String
    Private miSubVolWholeSizeX As Integer
    Private miSubVolWholeSizeY As Integer
    Private miSubVolWholeSizeZ As Integer
    Private miSubVolOriginX As Integer
    Private miSubVolOriginY As Integer
    Private miSubVolOriginZ As Integer
    Private miSubVolTotalOriginX As Integer
    Private miSubVolTotalOriginY As Integer
    Private miSubVolTotalOriginZ As Integer
    Private mstrUpDownXBinSize As String
    Private mstrUpDownYBinSize As String
    Private mstrUpDownViewIncrement As String
    Private mb32BitChecked As Boolean
    Private mbChk32Bit As Boolean

    Private mServices As ServiceClass

    ''' <summary>
    ''' ANSI Win32 call used to open the help file. GetDesktopWindow supplies the owner window
    ''' handle passed to it.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpszOp As String, ByVal lpszFile As String, ByVal lpszParams As String, ByVal lpszDir As String, ByVal FsShowCmd As Integer) As Integer
    Private Declare Function GetDesktopWindow Lib "user32" () As Integer


    Private Sub chkLocal_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLocal.CheckStateChanged
        SetupLocalFrame()
    End Sub

    ''' <summary>
    ''' Keeps the two connection groups mutually exclusive. When local is checked only the local
    ''' port is editable; otherwise only the cluster host and port are. It is public so callers that
    ''' set chkLocal in code get the same layout.
    ''' </summary>
    Public Sub SetupLocalFrame()
        If chkLocal.CheckState = System.Windows.Forms.CheckState.Checked Then

            ' The local box has been checked
            lblPortNumberLocal.Enabled = True
            txtPortNumberLocal.Enabled = True

            fraCluster.Enabled = False
            lblHostName.Enabled = False
            lblPortNumber.Enabled = False
            txtHostName.Enabled = False
            txtPortNumber.Enabled = False

        Else
            ' The local box has been unchecked
            lblPortNumberLocal.Enabled = False
            txtPortNumberLocal.Enabled = False

            fraCluster.Enabled = True
            lblHostName.Enabled = True
            lblPortNumber.Enabled = True
            txtHostName.Enabled = True
            txtPortNumber.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on every activation, including when focus returns from another window, so the snapshot
    ''' follows whatever the boxes hold at that moment.
    ''' </summary>
    Private Sub AdvancedForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        If chkLocal.CheckState = System.Windows.Forms.CheckState.Checked Then
            mbLocal = True
        Else
            mbLocal = False
        End If
        mstrPortNumberLocal = txtPortNumberLocal.Text
        mstrHostName = txtHostName.Text
        mstrPortNumber = txtPortNumber.Text

    End Sub

    ''' <summary>
    ''' Order matters here: the convolution flag is forced before SetupAdvancedDialog runs, so that
    ''' checkbox shows the forced value rather than the stored one.
    ''' </summary>
    Private Sub AdvancedForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        'On startup, display reconstruction panel
        panelCorrection.Visible = False
        panelRecon.Visible = True
        panelNetwork.Visible = False
        chkUseLocalDOSEVSBeam.Enabled = False
        chkUseLocalDOSEVSBeam.Visible = False

        ' The active tab button gets the darker colour; the same three colours are reused by the
        ' tab click handlers below.
        btnCorrection.BackColor = System.Drawing.Color.FromArgb(186, 190, 204)
        btnRecon.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        btnNetwork.BackColor = System.Drawing.Color.FromArgb(186, 190, 204)

        mServices = New ServiceClass
        ToolTip1.SetToolTip(txtWater, "water calibration value (set to -1 to autocalibrate)")
        ToolTip1.SetToolTip(txtAir, "air calibration value (set to -1 to autocalibrate)")
        ToolTip1.SetToolTip(txtCentreOfRotation, "centre of rotation value")

        ' CreateSubKey opens the key or creates it, and needs write access under LocalMachine. A
        ' Nothing result is treated like a disabled option: the -q style flag is forced on and the
        ' checkbox hidden.
        Dim regKey As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\GEMS\Recon")

        If regKey Is Nothing Then
            gAdvancedOptions.bDashQ = True
            chkDashQ.Checked = True
            chkDashQ.Visible = False
            chkDashQ.Enabled = False
        Else
            ' The value must be the exact string "True". A missing value defaults to "False", so
            ' anything else hides the checkbox and forces bDashQ to True.
            If CStr(regKey.GetValue("ConvolutionOption", "False")) = "True" Then
                chkDashQ.Visible = True
                chkDashQ.Enabled = True
            Else
                gAdvancedOptions.bDashQ = True
                chkDashQ.Checked = True
                chkDashQ.Visible = False
                chkDashQ.Enabled = False
            End If
            regKey.Close()
        End If

        SetupAdvancedDialog()

        Dim regKeyReg As RegistryKey
        ' Read-only open; the key is expected to exist because the CreateSubKey call above just
        ' made sure of it.
        regKeyReg = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Recon", False)
        Dim width As Integer = regKeyReg.GetValue("ReconAdvanced_Width", 360)
        Dim height As Integer = regKeyReg.GetValue("ReconAdvanced_Height", 455)
        regKeyReg.Close()
        Me.Size = New System.Drawing.Size(360, 455)

    End Sub

    ''' <summary>
    ''' Copies the global options into the controls. CheckState 1 is Checked and 0 is Unchecked in
    ''' the WinForms enum. Public, so it can be re-run to refresh the dialog from the globals.
    ''' </summary>
    Public Sub SetupAdvancedDialog()

        If gAdvancedOptions.bDashQ Then
            chkDashQ.Checked = True
        Else
            chkDashQ.Checked = False
        End If

        If gAdvancedOptions.bStripNormalize Then
            chkStripNormalize.CheckState = 1
        Else
            chkStripNormalize.CheckState = 0
        End If

        If gAdvancedOptions.bHighDynamicRange Then
            chkHighDynamicRange.CheckState = 1
        Else
            chkHighDynamicRange.CheckState = 0
        End If

        If gAdvancedOptions.bHighEndOutlier Then
            chkHighEndOutlier.CheckState = 1
        Else
            chkHighEndOutlier.CheckState = 0
        End If

        If gAdvancedOptions.bLowEndOutlier Then
            chkLowEndOutlier.CheckState = 1
        Else
            chkLowEndOutlier.CheckState = 0
        End If

        If gAdvancedOptions.bNeighbourCorrect Then
            chkNeighbourCorrect.CheckState = 1
        Else
            chkNeighbourCorrect.CheckState = 0
        End If

        ' Four decimal places, e.g. an air value of 0.02 shows as "0.0200"; bone HU is shown as a
        ' whole number.
        txtAir.Text = VB6.Format(gAdvancedOptions.dAir, "0.0000")
        txtWater.Text = VB6.Format(gAdvancedOptions.dWater, "0.0000")
        txtBoneHU.Text = VB6.Format(gAdvancedOptions.lBoneHU, "0")

        If gAdvancedOptions.bReflectX Then
            chkReflectX.CheckState = 1
        Else
            chkReflectX.CheckState = 0
        End If

        ' -1 is the sentinel for the default kernel size, which is the unwarped image width. With
        ' lSizeX 512 the box shows "512".
        If gAdvancedOptions.lKernelSize = -1 Then
            txtKernelSize.Text = gUnwarpedVFFHeader.lSizeX
        Else
            txtKernelSize.Text = gAdvancedOptions.lKernelSize
        End If

        txtCentreOfRotation.Text = VB6.Format(gAdvancedOptions.dCentreOfRotation, "0.0000")

        If gAdvancedOptions.b32BitChecked Then
            chk32Bit.CheckState = 1
        Else
            chk32Bit.CheckState = 0
        End If

        ' The Parker checkbox exists only for the "360" method. For other methods it is hidden and
        ' gbForceParker is left as it was.
        If gEvolverLog.strMethod = "360" Then
            chkParker.Visible = True
            If gbForceParker Then
                chkParker.CheckState = 1
            Else
                chkParker.CheckState = 0
            End If
        Else
            chkParker.Visible = False
        End If

        ' Angle control
        txtAngle.Text = gAdvancedOptions.fAngle

        ' Offset checkbox
        Dim bOffsetReqd As Boolean

        ' And does not short-circuit, so the file check runs even for other scanner types. The
        ' checkbox shows only when the scanner is "RS-9" and Offset.dat exists. Otherwise it is
        ' also cleared, so SaveAdvancedOptions records "0".
        bOffsetReqd = (TypeOfScanner = "RS-9") And (DoesFileExist(gstrScanDirectory & "\Offset.dat"))

        If bOffsetReqd Then
            chkOffset.Visible = True
        Else
            chkOffset.Visible = False
            chkOffset.CheckState = 0
        End If

        ' Restores the local-host choice; setting CheckState fires chkLocal_CheckStateChanged,
        ' which lays out the connection groups.
        If gAdvancedOptions.bLocalHost Then
            chkLocal.CheckState = 1
        Else
            chkLocal.CheckState = 0
        End If

        txtPortNumberLocal.Text = gAdvancedOptions.strPortNumberLocal
        txtHostName.Text = gAdvancedOptions.strHostName
        txtPortNumber.Text = gAdvancedOptions.strPortNumber

        ' Enable airh20bone calibration if air/water/bone crop coordinates exist
        Dim bAirCropExists As Boolean, bWaterCropExists As Boolean, bBoneCropExists As Boolean

        ' Calibration needs all three crop files; each flag folds in the previous one, so
        ' cmdCalibrate is enabled only when air, water and bone files all exist.
        bAirCropExists = DoesFileExist(gstrScanDirectory & "\Volumes\CropCoordinates.air")
        bWaterCropExists = bAirCropExists And DoesFileExist(gstrScanDirectory & "\Volumes\CropCoordinates.water")
        bBoneCropExists = bWaterCropExists And DoesFileExist(gstrScanDirectory & "\Volumes\CropCoordinates.bone")

        If bBoneCropExists Then
            cmdCalibrate.Enabled = True
        Else
            cmdCalibrate.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Writes straight to the global as soon as the box changes, not on OK, so Cancel does not undo
    ''' a Parker change.
    ''' </summary>
    Private Sub chkParker_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkParker.CheckStateChanged
        If chkParker.CheckState = 1 Then
            gbForceParker = True
        Else
            gbForceParker = False
        End If

    End Sub

    ''' <summary>
    ''' Persists the options as string values under an AdvancedOptions subkey, booleans as "1" or
    ''' "0". DashQ and Offset are taken from the checkboxes, not from the globals. cmdOK calls it
    ''' only after it has copied the controls into the globals.
    ''' </summary>
    Public Sub SaveAdvancedOptions()

        Dim regKey As RegistryKey

        regKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\GEMS\Recon\AdvancedOptions")

        ' CStr follows the current culture, so the decimal separator stored depends on the
        ' machine's locale, e.g. 0.5 may be written as "0,5".
        regKey.SetValue("Air", CStr(gAdvancedOptions.dAir))
        regKey.SetValue("Water", CStr(gAdvancedOptions.dWater))
        regKey.SetValue("Bone", CStr(gAdvancedOptions.lBoneHU))

        If gAdvancedOptions.bHighEndOutlier Then
            regKey.SetValue("HighEndOutlier", "1")
        Else
            regKey.SetValue("HighEndOutlier", "0")
        End If

        If gAdvancedOptions.bLowEndOutlier Then
            regKey.SetValue("LowEndOutlier", "1")
        Else
            regKey.SetValue("LowEndOutlier", "0")
        End If

        If gAdvancedOptions.bStripNormalize Then
            regKey.SetValue("StripNormalize", "1")
        Else
            regKey.SetValue("StripNormalize", "0")
        End If

        If gAdvancedOptions.bHighDynamicRange Then
            regKey.SetValue("HighDynamicRange", "1")
        Else
            regKey.SetValue("HighDynamicRange", "0")
        End If

        If gAdvancedOptions.bReflectX Then
            regKey.SetValue("ReflectX", "1")
        Else
            regKey.SetValue("ReflectX", "0")
        End If

        If gAdvancedOptions.bNeighbourCorrect Then
            regKey.SetValue("NeighbourCorrect", "1")
        Else
            regKey.SetValue("NeighbourCorrect", "0")
        End If

        regKey.SetValue("PortNumberLocal", gAdvancedOptions.strPortNumberLocal)

        If chkUseLocalDOSEVSBeam.CheckState = System.Windows.Forms.CheckState.Checked Then
            regKey.SetValue("UseDosBox", "0")
        Else
            regKey.SetValue("UseDosBox", "0")
        End If

        ' Offset correction
        If chkOffset.CheckState = System.Windows.Forms.CheckState.Checked Then
            regKey.SetValue("Offset", "1")
        Else
            regKey.SetValue("Offset", "0")
        End If

        regKey.SetValue("Angle", CStr(gAdvancedOptions.fAngle))

        If chkDashQ.CheckState = System.Windows.Forms.CheckState.Checked Then
            regKey.SetValue("DashQ", "1")
        Else
            regKey.SetValue("DashQ", "0")
        End If

        regKey.Close()

    End Sub

    ''' <summary>
    ''' OK applies the dialog in a fixed order: copy checkboxes, detect a kernel change, parse the
    ''' numbers, update the centre file, copy the network fields, save to the registry, record the
    ''' server, then hide.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        RememberWindowSize()
        ' advanced options
        If chkHighEndOutlier.CheckState = 1 Then
            gAdvancedOptions.bHighEndOutlier = True
        Else
            gAdvancedOptions.bHighEndOutlier = False
        End If

        If chkLowEndOutlier.CheckState = 1 Then
            gAdvancedOptions.bLowEndOutlier = True
        Else
            gAdvancedOptions.bLowEndOutlier = False
        End If

        If chkNeighbourCorrect.CheckState = 1 Then
            gAdvancedOptions.bNeighbourCorrect = True
        Else
            gAdvancedOptions.bNeighbourCorrect = False
        End If

        If chkStripNormalize.CheckState = 1 Then
            gAdvancedOptions.bStripNormalize = True
        Else
            gAdvancedOptions.bStripNormalize = False
        End If

        If chkHighDynamicRange.CheckState = 1 Then
            gAdvancedOptions.bHighDynamicRange = True
        Else
            gAdvancedOptions.bHighDynamicRange = False
        End If

        If chkDashQ.CheckState = 1 Then
            gAdvancedOptions.bDashQ = True
        Else
            gAdvancedOptions.bDashQ = False
        End If

        If chkReflectX.CheckState = 1 Then
            gAdvancedOptions.bReflectX = True
        Else
            gAdvancedOptions.bReflectX = False
        End If

        ' This must run before lKernelSize is overwritten below, since it compares the old global
        ' with the new text. With 512 stored and "256" typed, bDashQ becomes True even if its
        ' checkbox was cleared. CInt raises on text that is not a number.
        If gAdvancedOptions.lKernelSize <> CInt(txtKernelSize.Text) Then
            ' There is a change in the kernelsize
            ' Force a refresh of the RawImage
            gAdvancedOptions.bDashQ = True
        End If

        ' CDbl and CInt parse using the current culture, matching the way SetupAdvancedDialog
        ' formatted the values.
        gAdvancedOptions.dAir = CDbl(txtAir.Text)
        gAdvancedOptions.dWater = CDbl(txtWater.Text)
        gAdvancedOptions.lBoneHU = CInt(txtBoneHU.Text)
        gAdvancedOptions.lKernelSize = CInt(txtKernelSize.Text)

        gAdvancedOptions.fAngle = CDbl(txtAngle.Text)

        ' This code was moved here so that the preview was correct
        ' i.e. so that a new air.middle file created with a new centre of rotation
        ' would show the correct preview to the user without having to apply changes

        ' Should the centre of rotation be written to the centre file?
        ' It has changed and is different from the .center file
        ' This code manipulates a file and is also contained in the crop function and should be moved into a separate procedure
        ' This does not affect EXPLORE as the center file should never be changed
        If gAdvancedOptions.dCentreOfRotation <> CDbl(txtCentreOfRotation.Text) Then
            ' Only change the center file/write a new adv parameter if the value has really changed

            gAdvancedOptions.dCentreOfRotation = CDbl(txtCentreOfRotation.Text)

            ' We must use the full.center file not the crop.center file

            ' Has this file been changed to one named UniversalPath\full.center by the registration process?
            Dim strCentreOfRotationFile As String

            ' The full.center file is looked for first in the scan directory, then in its parent.
            ' "not found" acts as the marker for neither.
            If DoesFileExist(gstrScanDirectory & "\full.center") Then
                strCentreOfRotationFile = gstrScanDirectory & "\full.center"
            ElseIf DoesFileExist(gstrScanDirectory & "\..\full.center") Then
                strCentreOfRotationFile = gstrScanDirectory & "\..\full.center"
            Else
                strCentreOfRotationFile = "not found"
            End If

            If strCentreOfRotationFile <> "not found" Then

                ' Save a copy of the full.center file
                If Not DoesFileExist(strCentreOfRotationFile & ".original") Then
                    gFileSystem.CopyFile(strCentreOfRotationFile, strCentreOfRotationFile & ".original")
                End If

                ' Open the original centre of rotation value and write in the new value
                ' from exploreCropToVff, so a resulting vff file with no HDR can be read in by explore:
                On Error Resume Next
                Dim objFile As Object
                objFile = gFileSystem.OpenTextFile(strCentreOfRotationFile, ForWriting, True)
                objFile.WriteLine(CStr(gAdvancedOptions.dCentreOfRotation))
                objFile.Close()
                On Error GoTo 0

            End If

        End If

        'filenames are currently hardcoded to: volume%03d.vff, just change boolean flag for use by client.I/O
        If chk32Bit.CheckState = 1 Then
            gAdvancedOptions.b32BitChecked = True
        Else
            gAdvancedOptions.b32BitChecked = False
        End If

        ' bLocalHost follows the local DOS box checkbox.
        If chkUseLocalDOSEVSBeam.CheckState = 1 Then
            gAdvancedOptions.bLocalHost = True
        Else
            gAdvancedOptions.bLocalHost = False
        End If
        ' Trimmed so stray spaces typed in the boxes are not stored in the globals or the
        ' registry.
        gAdvancedOptions.strPortNumberLocal = Trim(txtPortNumberLocal.Text)
        gAdvancedOptions.strHostName = Trim(txtHostName.Text)
        gAdvancedOptions.strPortNumber = Trim(txtPortNumber.Text)

        'Active Advanced option control
        SaveAdvancedOptions()

        'Write the server type to the registry
        If Len(Trim(GetSelectedServerName())) Then
            Dim objRegistry As TORBETOR_Registry
            objRegistry = New TORBETOR_Registry
            objRegistry.Initialize(objRegistry.TORBETOR_REGISTRY_TORBETOR_BEAM)
            ' The name is stored per user, and UpdateServerList reads it back to preselect the
            ' same server next time.
            objRegistry.WriteString(objRegistry.TORBETOR_REGISTRY_TORBETOR_BEAM_PREVIOUS_SERVER_NAME, CStr(GetSelectedServerName()), objRegistry.TORBETOR_REGISTRY_CURRENT_USER)
            MainForm.DefInstance.SetupXMLRPC()
        End If

        ' Hidden rather than closed, so the default instance and its fields survive until the next
        ' time it is shown.
        Me.Hide()
        MainForm.DefInstance.Activate()

    End Sub

    ''' <summary>
    ''' Cancel changes no globals and writes nothing to the registry, but the window size is still
    ''' remembered.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        RememberWindowSize()
        Me.Hide()
        MainForm.DefInstance.Activate()
    End Sub

    '------------------------------------------------------------------------
    Private Sub txtAir_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAir.KeyPress, txtWater.KeyPress, txtCentreOfRotation.KeyPress, txtAngle.KeyPress
        'Terminates the event if keys other than numeric and other keys are hit (in
        'accordance with MS windows convention): 0-9, backspace (8), delete
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Shared by four numeric boxes. Any key that none of the three helpers accepts is dropped
        ' by marking the event handled.
        If IsThisANumber(KeyAscii) = False And IsThisANegative(KeyAscii) = False And IsThisADecimalPoint(KeyAscii) = False Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub txtBoneHU_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtBoneHU.KeyPress
        'Terminates the event if keys other than numeric and other keys are hit (in
        'accordance with MS windows convention): 0-9, backspace (8), delete
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Bone HU takes no decimal point: only keys accepted by the number or negative helpers get
        ' through.
        If IsThisANumber(KeyAscii) = False And IsThisANegative(KeyAscii) = False Then KeyAscii = 0
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub txtKernelSize_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtKernelSize.KeyPress

        ' For the kernel size, only allow for positive integer values. Do not allow negative values.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Kernel size accepts only what IsThisANumber allows, so no sign or decimal point can be
        ' typed.
        If IsThisANumber(KeyAscii) = False Then KeyAscii = 0
        If KeyAscii = 0 Then eventArgs.Handled = True


    End Sub

    ''' <summary>
    ''' Each Validating handler works the same way. OK on the message keeps focus in the box by
    ''' cancelling validation. Cancel restores the last applied global value and lets focus move on.
    ''' Starting from eventArgs.Cancel preserves a cancellation already set.
    ''' </summary>
    Private Sub txtAir_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAir.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        If IsNumeric(txtAir.Text) = False Then
            If MsgBox("The air value is not a valid number.", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "eXplore Reconstruction Utility") = MsgBoxResult.Cancel Then
                txtAir.Text = VB6.Format(gAdvancedOptions.dAir, "0.0000")
            Else
                Cancel = True
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txtWater_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtWater.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        If IsNumeric(txtWater.Text) = False Then
            If MsgBox("The water value is not a valid number.", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "eXplore Reconstruction Utility") = MsgBoxResult.Cancel Then
                txtWater.Text = VB6.Format(gAdvancedOptions.dWater, "0.0000")
            Else
                Cancel = True
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txtBoneHU_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtBoneHU.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        If IsNumeric(txtBoneHU.Text) = False Then
            If MsgBox("The boneHU value is not a valid number.", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "eXplore Reconstruction Utility") = MsgBoxResult.Cancel Then
                txtBoneHU.Text = VB6.Format(gAdvancedOptions.lBoneHU, "0")
            Else
                Cancel = True
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Valid numbers are clamped into the range 1 to the image width. With lSizeX 512, "900"
    ''' becomes "512" and "0" becomes "1". The message's Cancel resets to the width, not to the
    ''' stored kernel size.
    ''' </summary>
    Private Sub txtKernelSize_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtKernelSize.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        On Error GoTo ErrorHandler
        If IsNumeric(txtKernelSize.Text) = False Then
            If MsgBox("The kernel size value is not a valid number.", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "eXplore Reconstruction Utility") = MsgBoxResult.Cancel Then
                txtKernelSize.Text = VB6.Format(gUnwarpedVFFHeader.lSizeX, "0")
            Else
                Cancel = True
            End If
        Else
            If CInt(txtKernelSize.Text) > gUnwarpedVFFHeader.lSizeX Then
                txtKernelSize.Text = gUnwarpedVFFHeader.lSizeX
            ElseIf CInt(txtKernelSize.Text) = 0 Then
                ' Make sure there is a minimum Kernel Size of 1
                txtKernelSize.Text = "1"
            End If
        End If
        GoTo EventExitSub

' Reached when CInt fails, e.g. on a digit string too large for an Integer, and falls back to the
' image width.
ErrorHandler:
        ' Force the Kernel Size to its default value
        txtKernelSize.Text = gUnwarpedVFFHeader.lSizeX

EventExitSub:
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txtCentreOfRotation_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCentreOfRotation.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        If IsNumeric(txtCentreOfRotation.Text) = False Then
            If MsgBox("The center of rotation value is not a valid number.", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "eXplore Reconstruction Utility") = MsgBoxResult.Cancel Then
                txtCentreOfRotation.Text = VB6.Format(gAdvancedOptions.dCentreOfRotation, "0.0000")
            Else
                Cancel = True
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txtAngle_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAngle.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        If IsNumeric(txtAngle.Text) = False Then
            If MsgBox("The Angle is not a valid number.", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "eXplore Reconstruction Utility") = MsgBoxResult.Cancel Then
                txtAngle.Text = VB6.Format(gAdvancedOptions.fAngle, "0.0000")
            Else
                Cancel = True
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Selecting the whole contents on entry lets a typed value replace the old one.
    ''' </summary>
    Private Sub txtAir_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAir.Enter
        HighlightTextInTextBox(txtAir)
    End Sub

    Private Sub txtWater_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtWater.Enter
        HighlightTextInTextBox(txtWater)
    End Sub

    Private Sub txtBoneHU_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBoneHU.Enter
        HighlightTextInTextBox(txtBoneHU)
    End Sub

    Private Sub txtKernelSize_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtKernelSize.Enter
        HighlightTextInTextBox(txtKernelSize)
    End Sub

    Private Sub txtCentreOfRotation_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCentreOfRotation.Enter
        HighlightTextInTextBox(txtCentreOfRotation)
    End Sub

    Private Sub txtAngle_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAngle.Enter
        HighlightTextInTextBox(txtAngle)
    End Sub

    Private Sub txtPortNumberLocal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPortNumberLocal.Enter
        HighlightTextInTextBox(txtPortNumberLocal)
    End Sub

    Private Sub txtHostName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtHostName.Enter
        HighlightTextInTextBox(txtHostName)
    End Sub

    ''' <summary>
    ''' The help path comes from an InstallPath registry value. If the key or value is missing, the
    ''' user is told and nothing is launched.
    ''' </summary>
    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click

        Dim InstallPath As String = ""
        Dim iReturn As Integer
        Dim strFile As String
        Dim strExtraInfo As String
        Dim regKey As RegistryKey

        regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS", False)
        If regKey Is Nothing = False Then
            InstallPath = regKey.GetValue("InstallPath", "")
            regKey.Close()
        End If

        If InstallPath = "" Then
            ' Help File not found in the registry
            MsgBox("Unable to locate Help file", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If

        iReturn = GetDesktopWindow()
        strFile = "ReconInterface.chm"
        strExtraInfo = "#Advanced.html"
        ' The anchor "#Advanced.html" is passed as the parameter string with "Open" on the .chm
        ' file. Show command 1 is a normal window, and the return value is not checked.
        iReturn = ShellExecute(iReturn, "Open", InstallPath & "\\" & strFile, strExtraInfo, "C:\", 1)

    End Sub

    ''' <summary>
    ''' Rebuilds the server list. It queries only the local server, adds a row per server (name,
    ''' version, description) and preselects the previously used server. It also tags the local
    ''' recon server with " (Local)". Any exception empties the list, forces the DOS box method on
    ''' and clears the main form's beam-server flag.
    ''' </summary>
    Public Function UpdateServerList() As Integer
        ' Go searching for servers
        Dim objBeamServer As TORBETORBeamServerInfo
        Dim SelectThisItem As Integer
        Dim objRegistry As TORBETOR_Registry = New TORBETOR_Registry
        Dim strPreviousServer As String
        Dim strReconServer As String

        Try
            ServerList.Items.Clear()

            SelectThisItem = 0

            'When enumerating the servers on the network do not contact the Load balancer
            ' just the server on this machine
            mcolServers = TORBETORBeamServer.GetListOfTORBETORBeamServersFromLocalServer(TORBETORBeamServer.GetLocalServer())

            objRegistry.Initialize(objRegistry.TORBETOR_REGISTRY_TORBETOR_BEAM)
            ' The name recorded by cmdOK is read back here under the current user.
            objRegistry.ReadString(objRegistry.TORBETOR_REGISTRY_TORBETOR_BEAM_PREVIOUS_SERVER_NAME, strPreviousServer, objRegistry.TORBETOR_REGISTRY_CURRENT_USER)

            For Each objBeamServer In mcolServers
                Dim lvItem As ListViewItem = New ListViewItem(objBeamServer.strComputerName)
                lvItem.SubItems.Add(objBeamServer.strVersion)
                lvItem.SubItems.Add(objBeamServer.strComputerDescription)
                ServerList.Items.AddRange(New ListViewItem() {lvItem})
                ' The comparison ignores case. If several rows match, the last one is selected;
                ' with no match the first row is selected.
                If LCase(objBeamServer.strComputerName) = LCase(strPreviousServer) Then
                    SelectThisItem = ServerList.Items.Count - 1
                End If
            Next

            ' Show which is the fast local server in the list
            strReconServer = ""
            Dim regKey As RegistryKey
            regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ReconServer", False)
            If regKey Is Nothing = False Then
                strReconServer = regKey.GetValue("ServerName", "")
                regKey.Close()
            End If
            If Not strReconServer = "" Then
                ' Mark the machine that is running on the local machine as well, for quick access
                Dim itm As ListViewItem
                For Each itm In ServerList.Items
                    ' Unlike the match above, this comparison is case-sensitive.
                    ' GetSelectedServerName maps the " (Local)" suffix back to the real name.
                    If itm.Text = strReconServer Then
                        itm.Text = strReconServer & " (Local)"
                    End If
                Next
            End If

            ' Make sure that one is always highlighted before bringing the form to the screen
            ServerList.Items(SelectThisItem).Selected = True
            ' Keeps the selected row highlighted even when the list does not have focus.
            ServerList.HideSelection = False

            If ServerList.Items.Count = 0 Then
                ' Either there are no servers or you are not connected to the level3 network.
                ' Default to using the local dos box method
                DefInstance.chkUseLocalDOSEVSBeam.Enabled = False
                DefInstance.chkUseLocalDOSEVSBeam.Checked = True
            Else
                DefInstance.chkUseLocalDOSEVSBeam.Enabled = False
            End If

        Catch ex As Exception

            ' Could not connect to local server
            ' Only way to solve this is to re-install

            DefInstance.chkUseLocalDOSEVSBeam.Enabled = False
            DefInstance.chkUseLocalDOSEVSBeam.CheckState = System.Windows.Forms.CheckState.Checked
            ' Tells the main form not to use the beam server after the server query failed.
            MainForm.DefInstance.gbUseEVSBeamServer = False
            ServerList.Items.Clear()

        End Try

    End Function

    ''' <summary>
    ''' Returns the text of the first selected row. On Error Resume Next makes an empty selection
    ''' yield an empty string instead of an error.
    ''' </summary>
    Public Function GetSelectedServerName() As String

        On Error Resume Next

        GetSelectedServerName = ServerList.SelectedItems(0).Text

        ' InStr with text comparison finds the marker in any case. A tagged row is replaced by the
        ' recon server's registry name, so the marker never reaches callers.
        If InStr(GetSelectedServerName, "(Local)", vbTextCompare) Then
            Dim regKey As RegistryKey
            regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ReconServer", False)
            GetSelectedServerName = regKey.GetValue("ServerName", "")
            regKey.Close()
        End If

    End Function

    ''' <summary>
    ''' Calibration runs three reconstructions (air, water, bone) from their crop files. It measures
    ''' the mean of each result and writes the measured air and water values, and the bone value,
    ''' into the globals and the boxes.
    ''' </summary>
    Private Sub cmdCalibrate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalibrate.Click
        Dim strSplitVersion() As String

        strSplitVersion = Split(MainForm.DefInstance.gClient.getServerVersion(), ".")

        ' Refused only for major version 1 with minor below 176, e.g. "1.175" stops here while
        ' "1.176" or "2.0" goes on. AndAlso keeps CInt from running on the minor part when the
        ' major is not "1".
        If strSplitVersion(0) = "1" AndAlso CInt(strSplitVersion(1)) < 176 Then
            MsgBox("Selected server does not support air/water/bone autocalibration!" & vbCrLf & "Aborting operation.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Error")
        Else

            Dim frmCalibrate As New frmMessage
            frmCalibrate.Text = "eXplore Reconstruction Utility"
            frmCalibrate.lblOne.Text = "Calibrating"
            frmCalibrate.lblTwo.Text = "Please Wait"
            frmCalibrate.Show()
            ' Lets the wait message paint before the long blocking work starts.
            Application.DoEvents()

            Dim dAir As Double, dWater As Double
            Dim lBone As Int64

            ' The main form's crop, bin and 32-bit state is saved here because each pass below
            ' overwrites it. RestoreCoordinates at the end puts it back, also when a pass fails. The
            ' flag stays True until the same point.
            gbAirWaterBoneCalibration = True
            SaveCoordinates()
            Try

                ' Disable autocalibration so values are returned
                txtAir.Text = "-1"
                txtBoneHU.Text = "-1"
                txtWater.Text = "-1"

                ' The tooltips say -1 means autocalibrate; these globals are what the
                ' reconstruction reads.
                gAdvancedOptions.dAir = -1
                gAdvancedOptions.dWater = -1
                gAdvancedOptions.lBoneHU = -1

                ' Fixed binning for the calibration passes: 3 by 5 with every view. The volume
                ' properties are recalculated so the main form's derived values follow.
                MainForm.DefInstance.UpDownXBinSize.Text = "3"
                MainForm.DefInstance.UpDownYBinSize.Text = "5"
                MainForm.DefInstance.UpDownViewIncrement.Text = "1"
                MainForm.DefInstance.CalculateVolumePropertiesFrame()

                gAdvancedOptions.b32BitChecked = True

                ' The air pass writes numbered 32-bit slices named by this pattern.
                gstr32BitFileName = gstrScanDirectory & "\Volumes\air%04d.vff"

                MainForm.DefInstance.LoadCrop(gstrScanDirectory & "\Volumes\CropCoordinates.air")

                ' The Y bin may not exceed the crop depth. With Z size 3 and bin 5 the bin becomes
                ' 3, giving at least one binned slice.
                If CInt(MainForm.DefInstance.txtSize_Z.Text) < CInt(MainForm.DefInstance.UpDownYBinSize.Text) Then
                    MainForm.DefInstance.UpDownYBinSize.Text = CStr(CInt(MainForm.DefInstance.txtSize_Z.Text))
                End If

                MainForm.DefInstance.ReconstructVolume(gstrScanDirectory & "\Volumes", "air.vff", False)

                ' clever stuff is done by autocalibration - let's not interfere
                Dim slice As Integer, slicespercall As Integer

                ' Division truncated to whole slices. With origin Z 20, size Z 30 and bin 5, slice
                ' is 4 and slicespercall is 4 + 6 - 1 = 9, covering binned slices 4 to 9.
                slice = Int(Int(MainForm.DefInstance.txtOrigin_Z.Text) / Int(MainForm.DefInstance.UpDownYBinSize.Text))
                slicespercall = Int(Int(MainForm.DefInstance.txtOrigin_Z.Text) / Int(MainForm.DefInstance.UpDownYBinSize.Text)) + Int(Int(MainForm.DefInstance.txtSize_Z.Text) / Int(MainForm.DefInstance.UpDownYBinSize.Text)) - 1
                ' UniversalPath turns the local path into a network name so the server can reach
                ' the files.
                dAir = MainForm.DefInstance.gClient.getImageSequenceMean(UniversalPath(gstrScanDirectory) & "\Volumes\air%04d.vff", slice, slicespercall)

                gstr32BitFileName = gstrScanDirectory & "\Volumes\water%04d.vff"

                MainForm.DefInstance.LoadCrop(gstrScanDirectory & "\Volumes\CropCoordinates.water")

                If CInt(MainForm.DefInstance.txtSize_Z.Text) < CInt(MainForm.DefInstance.UpDownYBinSize.Text) Then
                    MainForm.DefInstance.UpDownYBinSize.Text = CStr(CInt(MainForm.DefInstance.txtSize_Z.Text))
                End If

                MainForm.DefInstance.ReconstructVolume(gstrScanDirectory & "\Volumes", "water.vff", False)

                slice = Int(Int(MainForm.DefInstance.txtOrigin_Z.Text) / Int(MainForm.DefInstance.UpDownYBinSize.Text))
                slicespercall = Int(Int(MainForm.DefInstance.txtOrigin_Z.Text) / Int(MainForm.DefInstance.UpDownYBinSize.Text)) + Int(Int(MainForm.DefInstance.txtSize_Z.Text) / Int(MainForm.DefInstance.UpDownYBinSize.Text)) - 1
                dWater = MainForm.DefInstance.gClient.getImageSequenceMean(UniversalPath(gstrScanDirectory) & "\Volumes\water%04d.vff", slice, slicespercall)

                gstr32BitFileName = gstrScanDirectory & "\Volumes\bone%04d.vff"

                MainForm.DefInstance.LoadCrop(UniversalPath(gstrScanDirectory) & "\Volumes\CropCoordinates.bone")

                If CInt(MainForm.DefInstance.txtSize_Z.Text) < CInt(MainForm.DefInstance.UpDownYBinSize.Text) Then
                    MainForm.DefInstance.UpDownYBinSize.Text = CStr(CInt(MainForm.DefInstance.txtSize_Z.Text))
                End If

                ' The bone pass runs in 16-bit mode and with the air and water just measured,
                ' instead of -1.
                gAdvancedOptions.b32BitChecked = False

                gAdvancedOptions.dAir = dAir

                txtAir.Text = CStr(dAir)
                gAdvancedOptions.dWater = dWater
                txtWater.Text = VB6.Format(dWater, "0.0000")

                MainForm.DefInstance.ReconstructVolume(gstrScanDirectory & "\Volumes", "bone.vff", False)

                slice = Int(Int(MainForm.DefInstance.txtOrigin_Z.Text) / Int(MainForm.DefInstance.UpDownYBinSize.Text))
                slicespercall = Int(Int(MainForm.DefInstance.txtOrigin_Z.Text) / Int(MainForm.DefInstance.UpDownYBinSize.Text)) + Int(Int(MainForm.DefInstance.txtSize_Z.Text) / Int(MainForm.DefInstance.UpDownYBinSize.Text)) - 1
                Dim MyDirectory As System.IO.DirectoryInfo
                Dim MyFile As System.IO.FileInfo
                ' The bone mean is read from bone.vff with slice arguments 0 and 0.
                lBone = MainForm.DefInstance.gClient.getImageSequenceMean(UniversalPath(gstrScanDirectory) & "\Volumes\bone.vff", 0, 0)
                gAdvancedOptions.lBoneHU = CInt(lBone)
                txtBoneHU.Text = VB6.Format(gAdvancedOptions.lBoneHU, "0.0000")

                ' Delete air*.vff, water*.vff and bone*.vff files
                MyDirectory = New System.IO.DirectoryInfo(gstrScanDirectory & "\Volumes")

                ' Removes the temporary calibration outputs. The patterns match any air, water or
                ' bone .vff file in the Volumes folder.
                For Each MyFile In MyDirectory.GetFiles("air*.vff")
                    System.IO.File.Delete(MyFile.FullName)
                Next MyFile
                For Each MyFile In MyDirectory.GetFiles("water*.vff")
                    System.IO.File.Delete(MyFile.FullName)
                Next MyFile
                For Each MyFile In MyDirectory.GetFiles("bone*.vff")
                    System.IO.File.Delete(MyFile.FullName)
                Next MyFile

            Finally
                ' Finally restores the main form even when a pass throws. The exception itself
                ' still propagates, since there is no Catch.
                RestoreCoordinates()

                gbAirWaterBoneCalibration = False

                ' Clears the progress display the reconstruction passes left on the main form.
                MainForm.DefInstance.ProgressBar.Value = 0
                MainForm.DefInstance.lblPercentDone.Text = "0 %"
                MainForm.DefInstance.lblStatusMessage.Text = ""
                MainForm.DefInstance.lblTimeRemaining.Text = ""

                frmCalibrate.Close()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Captures the main form's six crop boxes, the nine sub-volume globals, the bin and increment
    ''' boxes, and both 32-bit flags. RestoreCoordinates must follow before another save.
    ''' </summary>
    Public Sub SaveCoordinates()

        mstrTxtOriginX = MainForm.DefInstance.txtOrigin_X.Text
        mstrTxtOriginY = MainForm.DefInstance.txtOrigin_Y.Text
        mstrTxtOriginZ = MainForm.DefInstance.txtOrigin_Z.Text
        mstrTxtSizeX = MainForm.DefInstance.txtSize_X.Text
        mstrTxtSizeY = MainForm.DefInstance.txtSize_Y.Text
        mstrTxtSizeZ = MainForm.DefInstance.txtSize_Z.Text

        miSubVolWholeSizeX = giSubVolWholeSizeX
        miSubVolWholeSizeY = giSubVolWholeSizeY
        miSubVolWholeSizeZ = giSubVolWholeSizeZ
        miSubVolOriginX = giSubVolOriginX
        miSubVolOriginY = giSubVolOriginY
        miSubVolOriginZ = giSubVolOriginZ
        miSubVolTotalOriginX = giSubVolTotalOriginX
        miSubVolTotalOriginY = giSubVolTotalOriginY
        miSubVolTotalOriginZ = giSubVolTotalOriginZ

        mstrUpDownXBinSize = MainForm.DefInstance.UpDownXBinSize.Text
        mstrUpDownYBinSize = MainForm.DefInstance.UpDownYBinSize.Text
        mstrUpDownViewIncrement = MainForm.DefInstance.UpDownViewIncrement.Text

        MainForm.DefInstance.CalculateVolumePropertiesFrame()

        mb32BitChecked = gAdvancedOptions.b32BitChecked
        mbChk32Bit = chk32Bit.Checked

    End Sub

    ''' <summary>
    ''' The text boxes go back first, then the globals and binning. CalculateVolumePropertiesFrame
    ''' runs last so its derived values use the restored inputs.
    ''' </summary>
    Public Sub RestoreCoordinates()
        ' Set the Crop Coordinates to the saved value

        ' These are the visible crop parameters
        ' Restore them first
        MainForm.DefInstance.txtOrigin_X.Text = mstrTxtOriginX
        MainForm.DefInstance.txtOrigin_Y.Text = mstrTxtOriginY
        MainForm.DefInstance.txtOrigin_Z.Text = mstrTxtOriginZ
        MainForm.DefInstance.txtSize_X.Text = mstrTxtSizeX
        MainForm.DefInstance.txtSize_Y.Text = mstrTxtSizeY
        MainForm.DefInstance.txtSize_Z.Text = mstrTxtSizeZ

        giSubVolWholeSizeX = miSubVolWholeSizeX
        giSubVolWholeSizeY = miSubVolWholeSizeY
        giSubVolWholeSizeZ = miSubVolWholeSizeZ
        giSubVolOriginX = miSubVolOriginX
        giSubVolOriginY = miSubVolOriginY
        giSubVolOriginZ = miSubVolOriginZ
        giSubVolTotalOriginX = miSubVolTotalOriginX
        giSubVolTotalOriginY = miSubVolTotalOriginY
        giSubVolTotalOriginZ = miSubVolTotalOriginZ

        MainForm.DefInstance.UpDownXBinSize.Text = mstrUpDownXBinSize
        MainForm.DefInstance.UpDownYBinSize.Text = mstrUpDownYBinSize
        MainForm.DefInstance.UpDownViewIncrement.Text = mstrUpDownViewIncrement

        MainForm.DefInstance.CalculateVolumePropertiesFrame()

        ' Both the global and the checkbox are restored, since the calibration passes change the
        ' global while the box keeps its own state.
        gAdvancedOptions.b32BitChecked = mb32BitChecked
        chk32Bit.Checked = mbChk32Bit

    End Sub

    ''' <summary>
    ''' Resolves a path to its universal network name. An empty result falls back to the input, so a
    ''' path with no network form passes through unchanged.
    ''' </summary>
    Public Function UniversalPath(ByRef sInput As String) As String
        Dim oUniversalPath As New UniversalPath
        Dim sUniversalPathName As String
        Dim sUniversalDriveName As String = ""
        Dim sDriveLetter As String = ""

        oUniversalPath.GetUniversalName(sInput, sUniversalPathName, sDriveLetter, sUniversalDriveName)

        If sUniversalPathName = "" Then
            sUniversalPathName = sInput
        End If

        UniversalPath = sUniversalPathName

    End Function

    ''' <summary>
    ''' Each tab button shows only its own panel and gives itself the darker active colour.
    ''' </summary>
    Private Sub btnCorrection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCorrection.Click
        panelCorrection.Visible = True
        panelRecon.Visible = False
        panelNetwork.Visible = False

        btnCorrection.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        btnRecon.BackColor = System.Drawing.Color.FromArgb(186, 190, 204)
        btnNetwork.BackColor = System.Drawing.Color.FromArgb(186, 190, 204)

    End Sub

    Private Sub btnRecon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecon.Click
        panelCorrection.Visible = False
        panelRecon.Visible = True
        panelNetwork.Visible = False

        btnCorrection.BackColor = System.Drawing.Color.FromArgb(186, 190, 204)
        btnRecon.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        btnNetwork.BackColor = System.Drawing.Color.FromArgb(186, 190, 204)

    End Sub

    ''' <summary>
    ''' The server list is refreshed each time the network tab opens. DoEvents paints the searching
    ''' text before the blocking query.
    ''' </summary>
    Private Sub btnNetwork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNetwork.Click
        panelCorrection.Visible = False
        panelRecon.Visible = False
        panelNetwork.Visible = True

        btnCorrection.BackColor = System.Drawing.Color.FromArgb(186, 190, 204)
        btnRecon.BackColor = System.Drawing.Color.FromArgb(186, 190, 204)
        btnNetwork.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)

        Label3.Text = "Searching for servers..."
        System.Windows.Forms.Application.DoEvents()
        UpdateServerList()
        If ServerList.Items.Count = 0 Then
            Label3.Text = "No servers were found"
        Else
            Label3.Text = "Choose a reconstruction server:"
        End If

    End Sub

    Private Sub chkUseLocalDOSEVSBeam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseLocalDOSEVSBeam.Click
        ' Warns only when the box becomes checked on a machine with two or more processors.
        If chkUseLocalDOSEVSBeam.Checked = True AndAlso m_typSystemInfo.dwNumberOfProcessors >= 2 Then
            MsgBox("It is recommended that the DOS box method NOT be used to reconstruct." & vbCrLf & vbCrLf & "If the Air and Water values are not set on the Reconstruction tab of the" & vbCrLf & "Advanced dialog then only one of the computer's CPUs will be used to" & vbCrLf & "reconstruct.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Warning")
        End If
    End Sub

    ''' <summary>
    ''' Manual refresh: the same search and status text as opening the network tab.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Label3.Text = "Searching for servers..."
        System.Windows.Forms.Application.DoEvents()
        UpdateServerList()
        If ServerList.Items.Count = 0 Then
            Label3.Text = "No servers were found"
        Else
            Label3.Text = "Choose a reconstruction server:"
        End If

    End Sub

    ''' <summary>
    ''' Stores the current size as strings in the Recon key. The key must already exist, because
    ''' OpenSubKey returns Nothing for a missing key, and it needs write access under LocalMachine.
    ''' </summary>
    Private Sub RememberWindowSize()
        Dim regKey As RegistryKey
        regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Recon", True)
        regKey.SetValue("ReconAdvanced_Width", CStr(Me.Size.Width))
        regKey.SetValue("ReconAdvanced_Height", CStr(Me.Size.Height))
        regKey.Close()
    End Sub
End Class
