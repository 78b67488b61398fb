' Starts the form: it reads settings from the registry and loads a scan log that was passed on the
' command line or dropped onto the form. On its first activation it can run correction and
' reconstruction without the user. MainForm_Load sets up globals, the server proxy and the
' registry-backed flags, then stores the launch path in gstrLaunch. MainForm_Activated uses
' m_bFirstActivation so the batch run happens once. The run either walks every scan counted in
' gEvolverLog or polls the registry for each vial in auto-loader mode. The load path always goes
' through gstrLaunch and m_bCommandLineLaunch before cmdLoadScan_Click is called, and the button
' handlers set preset values and which controls are enabled.
Option Strict Off
Option Explicit On

Imports AxQuameNix
Imports QuameNix
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility

Imports System.Threading
Imports Microsoft.Win32
Imports CookComputing.XmlRpc

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

    'This Mutex object will be used to ensure that only one instance of this
    'form can run at a given time.

	Public Shared Property DefInstance() As MainForm
		Get
			' Creates the form lazily, again whenever the previous one was disposed, and
			' m_InitializingDefInstance is True only while the constructor runs.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New MainForm()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal value As MainForm)
			m_vb6FormDefInstance = value
		End Set
	End Property

	Private Sub MainForm_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter

		' Only drags that carry files are accepted, as a copy.
		If e.Data.GetDataPresent(DataFormats.FileDrop) Then
			e.Effect = System.Windows.Forms.DragDropEffects.Copy
		Else
			e.Effect = System.Windows.Forms.DragDropEffects.None
		End If

	End Sub

	''' <summary>
	''' Only the first of several dropped files is used.
	''' </summary>
	Private Sub MainForm_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop

		gLogging.Write("2000: MainForm_DragDrop", 0)

		Dim strFilePath As String
		Dim strFileName As String

		strFilePath = e.Data.GetData(DataFormats.FileDrop)(0).ToString

		strFileName = Path.GetFileName(strFilePath)

		' The string = compares case-sensitively under the default Option Compare Binary, so a
		' file named "Evolver.log" goes to Deserialize instead of being loaded as a scan.
		If strFileName = "evolver.log" Then

			' Sets the same state a command-line launch would, so cmdLoadScan_Click loads this
			' path.
			gstrLaunch = strFilePath
			m_bCommandLineLaunch = True

			gLogging.Write("2050: gstrLaunch = " & gstrLaunch, 0)
			gLogging.Write("2055: m_bCommandLineLaunch = " & CStr(m_bCommandLineLaunch), 0)

			Me.cmdLoadScan_Click(Me.cmdLoadScan, New System.EventArgs())

		Else

			Deserialize(strFilePath)

		End If

	End Sub

	''' <summary>
	''' Full-resolution preset: no detector binning and every view used, after which the volume
	''' properties frame is recalculated from the new values.
	''' </summary>
	Private Sub cmdFullRes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFullRes.Click

		UpDownXBinSize.Text = "1"
		UpDownYBinSize.Text = "1"
		UpDownViewIncrement.Text = "1"

		CalculateVolumePropertiesFrame()

	End Sub

	''' <summary>
	''' Half-resolution preset: 2 x 2 detector binning with every view kept.
	''' </summary>
	Private Sub cmdHalfRes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHalfRes.Click

		UpDownXBinSize.Text = "2"
		UpDownYBinSize.Text = "2"
		UpDownViewIncrement.Text = "1"

		CalculateVolumePropertiesFrame()

	End Sub

	''' <summary>
	''' Thumbnail preset: 5 x 5 binning and a view increment of 5; the batch runs in
	''' MainForm_Activated apply it just before starting reconstruction.
	''' </summary>
	Private Sub cmdThumbNail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdThumbNail.Click

		UpDownXBinSize.Text = "5"
		UpDownYBinSize.Text = "5"
		UpDownViewIncrement.Text = "5"

		CalculateVolumePropertiesFrame()

	End Sub

    Private Sub CreateMyToolTip()

        ' Passing components adds the tooltip to the form's container, so it is disposed with the
        ' form.
        Dim toolTip1 As New System.Windows.Forms.ToolTip(components)

        ' Set up the delays for the ToolTip.
        toolTip1.AutoPopDelay = 5000
        ' Delays are in milliseconds: 1 s before showing, 5 s visible, 0.5 s when moving between
        ' controls.
        toolTip1.InitialDelay = 1000
        toolTip1.ReshowDelay = 500
        toolTip1.ShowAlways = True

        ' Set up the ToolTip text for the Object.
        toolTip1.SetToolTip(cmdLoadScan, "Click here to load a scan log file")
        toolTip1.SetToolTip(cmdCorrect, "Click here to perform image correction on the current scan data")
        toolTip1.SetToolTip(cmdAdvanced, "Click here to edit advanced settings")
        toolTip1.SetToolTip(cmdCleanUp, "Click here to remove scan files that are no longer needed")

    End Sub


	Private Sub MainForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		gLogging.Write("3000: MainForm_Load", 0)

        ' The named mutex is created without requesting initial ownership.
        gAppMutex = New System.Threading.Mutex(False, "eXplore_ReconInterface")

        ' If the proxy cannot be built the user is warned, but loading continues with gClient left
        ' unset.
        Try

            gClient = New ReconServerProxy

        Catch ex As Exception

            MsgBox("Cannot find required ActiveX object ReconServerClient." + vbCrLf + _
                "Please contact eXplore software support.", MsgBoxStyle.Exclamation, "Error")

        End Try

        Me.gReconStitchForm.Initialize()
        Me.gCorrectionStitchForm.Initialize()

        Dim rkExploreRoot As Microsoft.Win32.RegistryKey
        ' Opened read-only; gInstallPath keeps its previous value if the key is absent, and
        ' becomes empty if only the value is absent.
        rkExploreRoot = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", False)
        If (rkExploreRoot IsNot Nothing) Then

            gInstallPath = rkExploreRoot.GetValue("InstallPath", "")
            rkExploreRoot.Close()

        End If

        gEVSReg.Initialize(gEVSReg.TORBETOR_REGISTRY_ROOT)

        gEVSBeamRegistry.Initialize(gEVSReg.TORBETOR_REGISTRY_TORBETOR_BEAM)

        'Initialize the commmon beamServer Code
        TORBETORBeamServer.gTORBETORBeamServerRegistry.Initialize(gEVSReg.TORBETOR_REGISTRY_TORBETOR_BEAM_SERVER)

        Me.CreateMyToolTip()

        ' Command() returns the arguments after the executable name as one string, normally the
        ' path of the scan log.
        Me.gstrLaunch = Command()

        gLogging.Write("3010: Command line = " & gstrLaunch, 0)

        ' When the demo period has expired, the expired-notice form is shown for two seconds and
        ' the form closes without any of the initialization below.
        If DemoCheck.CheckDemoTimeOut() = False Then

            frmDemoExpired.DefInstance.Show()

            Sleep(2000)

            Me.Close()

        Else

            gLogging.Write("3020", 0)

            ' Globals are set up before the form fields, and the controls stay disabled until a
            ' scan is loaded.
            InitializeGlobals()

            gLogging.Write("3030", 0)

            InitializeFormData()

            gLogging.Write("3040", 0)

            DisableFormControls()

            ReadEVSBeamOptionsFile()

            gLogging.Write("3050", 0)

            ImageCorrection.SetDynamicRange(False)

            SetupXMLRPC()

            gLogging.Write("3060", 0)

            ' The one-shot mode flags are read only when something was passed on the command line.
            If Len(Trim(gstrLaunch)) > 0 Or DoesFileExist(gstrLaunch) Then

                Dim rkCommonRoot As Microsoft.Win32.RegistryKey
                rkCommonRoot = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Recon", True)

                'Now, to figure out which mode we're really running in

                If rkCommonRoot IsNot Nothing AndAlso rkCommonRoot.GetValue("CorrectAndReconstruct", "") = "True" Then

                    gLogging.Write("3030: CorrectAndReconstruct mode is on", 0)

                    Me.m_bCorrectAndReconstruct = True

                    gAdvancedOptions.bHighEndOutlier = rkCommonRoot.GetValue("HighEndOutlier", "True")
                    gAdvancedOptions.bLowEndOutlier = rkCommonRoot.GetValue("LowEndOutlier", "True")
                    gAdvancedOptions.bNeighbourCorrect = rkCommonRoot.GetValue("LongTermTrend", "True")
                    gAdvancedOptions.bStripNormalize = rkCommonRoot.GetValue("StripNormalize", "False")
                    gAdvancedOptions.bHighDynamicRange = rkCommonRoot.GetValue("HighDynamicRange", "False")

                Else

                    gLogging.Write("3031: CorrectAndReconstruct mode is off", 0)

                    Me.m_bCorrectAndReconstruct = False

                End If

                'This is a one-time use flag
                If rkCommonRoot IsNot Nothing Then
                    ' Resetting the flag means the next launch runs in correct-and-reconstruct
                    ' mode only if another program sets it again.
                    rkCommonRoot.SetValue("CorrectAndReconstruct", "False")

                    rkCommonRoot.Close()
                End If

                Dim rkAutoLoaderRoot As Microsoft.Win32.RegistryKey
                ' Opened writable because the Correct flag is reset to "False" after it is read.
                rkAutoLoaderRoot = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\AutoLoader", True)

                If (rkAutoLoaderRoot Is Nothing) = False Then

                    If rkAutoLoaderRoot.GetValue("Correct", "") = "True" Then

                        gLogging.Write("3040: Auto Loader mode is on", 0)

                        Me.m_bAutoLoaderMode = True

                    Else

                        gLogging.Write("3041: Auto Loader mode is off", 0)

                        Me.m_bAutoLoaderMode = False

                    End If

                    rkAutoLoaderRoot.SetValue("Correct", "False")

                    rkAutoLoaderRoot.Close()

                End If

            End If

            gLogging.Write("3070", 0)

            ' A non-empty launch string loads the scan immediately, while the form is still
            ' loading.
            If Len(Trim(gstrLaunch)) > 0 Then

                Me.m_bCommandLineLaunch = True

                gLogging.Write("3050: gstrLaunch = " & gstrLaunch, 0)
                gLogging.Write("3055: m_bCommandLineLaunch = " & CStr(m_bCommandLineLaunch), 0)

                Me.cmdLoadScan_Click(Nothing, Nothing)

            Else
                Me.m_bCommandLineLaunch = False
            End If

            gLogging.Write("3080", 0)

        End If

	End Sub

	Private Sub MainForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

        gLogging.Write("4000: MainForm_Activated", 0)

        ' Captured on every activation, because the multi-scan loop below rewrites gstrLaunch and
        ' needs the original path as its base.
        m_sOrigLaunch = gstrLaunch

        Me.EnableControlsIfVolExists()

        ' Only the first activation runs the automatic batch; later activations just refresh the
        ' volume buttons.
        If m_bFirstActivation = True Then

            m_bFirstActivation = False

            gLogging.Write("4010: First activation", 0)

            gLogging.Write("4020: m_bCorrectAndReconstruct = " & CStr(m_bCorrectAndReconstruct), 0)

            If m_bCorrectAndReconstruct = True Then

                gLogging.Write("4030: Correcting and Reconstructing", 0)

                'Do everything with just the command line changes 
                If m_bAutoLoaderMode = False Then

                    Dim iScanCount As Integer = gEvolverLog.iNumberOfScans
                    Dim iVialIndex As Integer
                    Dim fiScanFile As FileInfo

                    ' Scans are processed from the last index down to 1, and each one is loaded
                    ' and then corrected.
                    For iVialIndex = iScanCount To 1 Step -1

                        If gEvolverLog.iNumberOfScans > 1 Then

                            fiScanFile = New FileInfo(m_sOrigLaunch)

                            ' Builds the sibling folder named by the index, for example
                            ' C:\s\1\evolver.log with index 3 gives C:\s\1\..\3\evolver.log; with
                            ' a single scan the launch path is used unchanged.
                            gstrLaunch = fiScanFile.DirectoryName + "\..\" + CStr(iVialIndex) + "\" + fiScanFile.Name

                        End If

                        m_bCommandLineLaunch = True

                        gLogging.Write("4050: gstrLaunch = " & gstrLaunch, 0)
                        gLogging.Write("4055: m_bCommandLineLaunch = " & CStr(m_bCommandLineLaunch), 0)

                        cmdLoadScan_Click(Nothing, Nothing)

                        ' With 4 scans, index 4 shows "1 of 4" and index 1 shows "4 of 4".
                        lblStatusLabel.Text = "Correction Status - " & CStr(gEvolverLog.iNumberOfScans - iVialIndex + 1) _
                            & " of " & CStr(gEvolverLog.iNumberOfScans)

                        cmdCorrect_Click(Nothing, Nothing)

                    Next iVialIndex

                    ' After all corrections, one reconstruction starts at thumbnail settings.
                    cmdThumbNail_Click(Nothing, Nothing)

                    cmdStart_Click(Nothing, Nothing)

                Else 'The new file based system

                    Dim rkAutoLoaderRoot As Microsoft.Win32.RegistryKey

                    Dim iVialIndex As Integer
                    Dim strFilePath As String

                    gLogging.Write("4100: Auto Loader Mode", 0)

                    rkAutoLoaderRoot = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\AutoLoader", True)

                    ' Auto-loader mode handles vials 1 to 32 in order, each waiting for its own
                    ' CompletedScan_n registry value.
                    For iVialIndex = 1 To 32

                        gLogging.Write("4120: Working on vial " & CStr(iVialIndex), 0)

                        ' Polls once per second and pumps messages so the form stays responsive;
                        ' setting gbDone ends the whole wait and closes the key.
                        Do

                            strFilePath = rkAutoLoaderRoot.GetValue("CompletedScan_" & CStr(iVialIndex), "")

                            If strFilePath.Length = 0 Then

                                Application.DoEvents()

                                Sleep(1000)

                                If gbDone = True Then

                                    rkAutoLoaderRoot.Close()
                                    Exit Sub

                                End If

                            End If

                        Loop Until strFilePath.Length > 0

                        gLogging.Write("4130: CompletedScan_" & CStr(iVialIndex) & " = " & strFilePath, 0)

                        ' A value of "NULL", in any letter case, skips that vial; any other value
                        ' is taken as the scan path.
                        If strFilePath.ToUpper <> "NULL" Then

                            gLogging.Write("4140: Found next scan", 0)

                            Me.gstrLaunch = strFilePath

                            Me.m_bCommandLineLaunch = True
                            Me.m_bCorrectAndReconstruct = True
                            Me.m_bCommandLineLaunch = True

                            gLogging.Write("4150: gstrLaunch = " & gstrLaunch, 0)
                            gLogging.Write("4155: m_bCommandLineLaunch = " & CStr(m_bCommandLineLaunch), 0)

                            ' Unlike the loop above, each vial here is loaded, corrected and
                            ' reconstructed on its own before the next vial is awaited.
                            Me.cmdLoadScan_Click(Nothing, Nothing)

                            lblStatusLabel.Text = "Correction Status - Vial " & CStr(iVialIndex)

                            cmdCorrect_Click(Nothing, Nothing)

                            cmdThumbNail_Click(Nothing, Nothing)

                            cmdStart_Click(Nothing, Nothing)

                        Else

                            gLogging.Write("4190: Found NULL", 0)

                        End If

                    Next iVialIndex

                    rkAutoLoaderRoot.Close()

                End If

            End If

        End If

    End Sub

    Private Sub cmdCleanUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCleanUp.Click

        ' Focus is moved and pending messages are processed before the modal clean-up dialog
        ' opens.
        Me.lblSubjectDescription.Focus()

        Application.DoEvents()

        CleanUpForm.DefInstance.ShowDialog()

        Dim bHasCorrectionBeenDone As Boolean

        ' After clean-up, the reconstruction controls are enabled only if the Corrected folder
        ' exists and the unwarped header there is read with a result of 0.
        bHasCorrectionBeenDone = DoesPathExist(gstrScanDirectory & "\Corrected")

        If bHasCorrectionBeenDone And (ReadTheVFFHeader(gUnwarpedVFFHeader, gstrScanDirectory & "\Corrected\uwarp") = 0) Then

            'The image data header file exists

            PanelSubvolumeRecon.Enabled = True
            PanelDetectorBinning.Enabled = True
            PanelVolumeProperties.Enabled = True
            PanelVolumeOptions.Enabled = True
            cmdStart.Enabled = True
            cmdAdvanced.Enabled = True
            cmdCleanUp.Enabled = True
            cmdCorrect.Text = "Re-Correct"

        Else

            'The image data or its header file does not yet exist

            cmdCorrect.Enabled = True
            PanelSubvolumeRecon.Enabled = False
            PanelDetectorBinning.Enabled = False
            PanelVolumeProperties.Enabled = False
            cmdStart.Enabled = False
            cmdAdvanced.Enabled = False
            cmdCleanUp.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Sets the subvolume to the whole corrected volume, starting at 1 on each axis.
    ''' </summary>
    Private Sub cmdLoadDefaultVolume_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLoadDefaultVolume.Click

        txtOrigin_X.Text = 1
        txtOrigin_Y.Text = 1
        txtOrigin_Z.Text = 1
        ' X and Y sizes are both taken from lSizeX and Z from lSizeY, so a header of 512 by 300
        ' gives 512 x 512 x 300.
        txtSize_X.Text = gUnwarpedVFFHeader.lSizeX
        txtSize_Y.Text = gUnwarpedVFFHeader.lSizeX
        txtSize_Z.Text = gUnwarpedVFFHeader.lSizeY
        SetZOriginAndSize(CInt(txtOrigin_Z.Text), CInt(txtSize_Z.Text))
        ' All nine subvolume globals are set to -1 whenever the default volume is chosen.
        giSubVolWholeSizeX = -1
        giSubVolWholeSizeY = -1
        giSubVolWholeSizeZ = -1
        giSubVolOriginX = -1
        giSubVolOriginY = -1
        giSubVolOriginZ = -1
        giSubVolTotalOriginX = -1
        giSubVolTotalOriginY = -1
        giSubVolTotalOriginZ = -1

    End Sub

    Private Sub cmdSetToCentralSlice_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSetToCentralSlice.Click

        Dim dCentralSliceLocation As Double

        ' Math.Round uses banker's rounding, so 12.5 becomes 12 and 13.5 becomes 14.
        dCentralSliceLocation = Math.Round(gReconParameters.Slice)

        ' A negative slice position means the acquired region does not reach the central slice, so
        ' nothing is changed.
        If dCentralSliceLocation < 0 Then

            MsgBox("The acquired scan data region of interest (ROI) does not overlap the central slice." _
                    & vbCrLf & "Cannot reconstruct desired ROI. User action aborted.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Warning")
            Exit Sub

        End If

        ' Selects a single Z slice at the central position and turns off Y binning.
        txtOrigin_Z.Text = dCentralSliceLocation

        txtSize_Z.Text = "1"

        UpDownYBinSize.Text = 1

    End Sub

	''' <summary>
	''' Resets the subvolume fields, binning, result labels and progress to their empty state before
	''' any scan is loaded.
	''' </summary>
	Private Sub InitializeFormData()

		txtOrigin_X.Text = ""
		txtOrigin_Y.Text = ""
		txtOrigin_Z.Text = ""
		txtSize_X.Text = ""
		txtSize_Y.Text = ""
		txtSize_Z.Text = ""

		UpDownXBinSize.Text = "1"
		UpDownYBinSize.Text = "1"
		UpDownViewIncrement.Text = "1"

		lblReconVoxelSize.Text = "0.000 mm   x   0.000 mm   x   0.000 mm"
		lblOutputVolSize.Text = "0"
		lblMemoryRequired.Text = "0"
		lblTimeRemaining.Text = ""
		lblStatusMessage.Text = ""
		lblPercentDone.Text = "0 %"
		ProgressBar.Value = 0
		' Updates the volume buttons from gstrLastVolumeCreated instead of setting them here.
		Me.EnableControlsIfVolExists()
		chkByteVol.CheckState = System.Windows.Forms.CheckState.Unchecked

	End Sub

	Public Sub EnableControlsIfVolExists()

		' Len of Nothing is 0, so an unset path also disables both buttons.
		If Len(gstrLastVolumeCreated) > 0 Then

			cmdViewMiniVol.Enabled = True
			cmdLoadCrop.Enabled = True

		Else

			cmdViewMiniVol.Enabled = False
			cmdLoadCrop.Enabled = False

		End If

	End Sub

	''' <summary>
	''' Leaves cmdCorrect and PanelVolumeProperties as they are; the scan-load and clean-up paths
	''' enable the rest later.
	''' </summary>
	Private Sub DisableFormControls()

		PanelSubvolumeRecon.Enabled = False
		PanelDetectorBinning.Enabled = False
		PanelVolumeOptions.Enabled = False
		cmdStart.Enabled = False
		cmdAdvanced.Enabled = False
		cmdCleanUp.Enabled = False

	End Sub

End Class
