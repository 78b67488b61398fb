Option Strict Off
Option Explicit On

Imports Microsoft.Win32

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

	Private Const SW_SHOWNORMAL As Integer = 1

	''' <summary>
	''' Closing the form validates its children here (Mono's Form does so on close); only the
	''' enabled ones take part, as on Windows, where the empty origin and size boxes of a disabled
	''' panel are never validated and so never keep the program from quitting.
	''' </summary>
	Public Overrides Function ValidateChildren() As Boolean
		Return MyBase.ValidateChildren(ValidationConstraints.Selectable Or ValidationConstraints.Enabled)
	End Function

	''' <summary>
	''' Reconstructs the loaded, corrected scan into its Volumes folder through ReconstructVolume: as
	''' the mini volume (mini_vol.vff) while "Mini volume" is checked, else under the name asked for
	''' with EnterVolumeName. A multi-bed scan first asks through ReconStitchForm which beds to
	''' reconstruct (not in correct-and-reconstruct mode, which takes the beds as they stand). While
	''' it runs the caption reads "Stop", and a click then stops the job on the reconstruction server.
	''' </summary>
	Private Sub cmdStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStart.Click
		Dim strCaption As String
		Dim strVolumeFileName As String

		gLogging.Write("16000: cmdStart_Click", 0)

		If cmdStart.Text = "Stop" Then
			gbStopRecon = True
			gbReconstructionStopped = True
			If gbUseEVSBeamServer Then
				gClient.stopReconstruction(giReconHandle)
			End If
			Exit Sub
		End If

		lblSubjectDescription.Focus()
		System.Windows.Forms.Application.DoEvents()

		If gEvolverLog.iNumberOfScans > 1 And Not m_bCorrectAndReconstruct Then
			gReconStitchForm.ShowDialog()
			System.Windows.Forms.Application.DoEvents()
			If gReconStitchForm.Status = "Cancel" Or gReconStitchForm.iNumberOfScansToRecon = 0 Then
				Exit Sub
			End If
		End If

		If chkMiniVol.CheckState = System.Windows.Forms.CheckState.Checked Then
			strVolumeFileName = MINIVOL_FILE_NAME
		Else
			EnterVolumeName.DefInstance.ShowDialog()
			System.Windows.Forms.Application.DoEvents()
			If EnterVolumeName.DefInstance.m_bCancel Then
				Exit Sub
			End If
			strVolumeFileName = gstrVolumeNameBase & ".vff"
		End If

		' A crop made in the viewer on this volume is in its binned voxels; LoadCrop scales it back.
		glLastXBin = CInt(UpDownXBinSize.Text)
		glLastYBin = CInt(UpDownYBinSize.Text)

		gbStopRecon = False
		gbReconstructionStopped = False
		strCaption = cmdStart.Text
		cmdStart.Text = "Stop"
		cmdAdvanced.Enabled = False

		ReconstructVolume(gstrScanDirectory & "\" & VOL_SUBDIR, strVolumeFileName)

		cmdStart.Text = strCaption
		cmdAdvanced.Enabled = True
		EnableControlsIfVolExists()

	End Sub

	''' <summary>
	''' Puts back the advanced options that AdvancedForm.SaveAdvancedOptions keeps under
	''' HKLM\SOFTWARE\GEMS\Recon\AdvancedOptions over the defaults InitializeGlobals has just set; a
	''' value not there keeps its default. Flags are stored as "1" and "0".
	''' </summary>
	Private Sub ReadEVSBeamOptionsFile()
		Dim regKey As RegistryKey

		regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\GEMS\Recon\AdvancedOptions", False)
		If regKey Is Nothing Then
			Exit Sub
		End If

		gAdvancedOptions.dAir = CDbl(regKey.GetValue("Air", gAdvancedOptions.dAir))
		gAdvancedOptions.dWater = CDbl(regKey.GetValue("Water", gAdvancedOptions.dWater))
		gAdvancedOptions.lBoneHU = CInt(regKey.GetValue("Bone", gAdvancedOptions.lBoneHU))
		gAdvancedOptions.bHighEndOutlier = (regKey.GetValue("HighEndOutlier", IIf(gAdvancedOptions.bHighEndOutlier, "1", "0")) = "1")
		gAdvancedOptions.bLowEndOutlier = (regKey.GetValue("LowEndOutlier", IIf(gAdvancedOptions.bLowEndOutlier, "1", "0")) = "1")
		gAdvancedOptions.bStripNormalize = (regKey.GetValue("StripNormalize", IIf(gAdvancedOptions.bStripNormalize, "1", "0")) = "1")
		gAdvancedOptions.bHighDynamicRange = (regKey.GetValue("HighDynamicRange", IIf(gAdvancedOptions.bHighDynamicRange, "1", "0")) = "1")
		gAdvancedOptions.bReflectX = (regKey.GetValue("ReflectX", IIf(gAdvancedOptions.bReflectX, "1", "0")) = "1")
		gAdvancedOptions.bNeighbourCorrect = (regKey.GetValue("NeighbourCorrect", IIf(gAdvancedOptions.bNeighbourCorrect, "1", "0")) = "1")
		gAdvancedOptions.bDashQ = (regKey.GetValue("DashQ", IIf(gAdvancedOptions.bDashQ, "1", "0")) = "1")
		gAdvancedOptions.strPortNumberLocal = CStr(regKey.GetValue("PortNumberLocal", gAdvancedOptions.strPortNumberLocal))
		gAdvancedOptions.fAngle = CDbl(regKey.GetValue("Angle", gAdvancedOptions.fAngle))
		regKey.Close()

	End Sub
End Class
