Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class MainForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' While a correction runs the button reads Stop, so a second click lands in the first branch
	''' and asks ImageCorrection to halt instead of starting another run; the status code 89 branch
	''' near the end handles the stopped result.
	''' </summary>
	Private Sub cmdCorrect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim IDirectory As System.IO.DirectoryInfo
		Dim fiFullCenter As System.IO.FileInfo
		Dim sMask As String
		Dim tsFile As Object
		Dim iCorrectionStatus As Integer
		Dim dDiscardedFirstLine As Double
		
		Dim sTrueDarkPath As String
		Dim sDarkPath As String
		Dim sbPath As String
		Dim sCorrectScaCmd As String
		Dim iStart As Short
		Dim iEnd As Short
		Dim iLastProjection As Short
		Dim sKkeepPath As String
		Dim sProjCorrOutputFile As String
		Dim sMapxPath As String
		Dim sMapxCmd As String
		Dim sMapPath As String
		Dim sTmpMapPath As String
		Dim sOutPath As String
		
		Dim iLogLineBreaks As Short
		Dim bDarkAIsThePreDark As Boolean
		Dim bNeedToCreateDarkVFFa As Boolean
		Dim bNeedToCorrect_uA As Boolean
		Dim sPath560_packet As String
		Dim sScaPath As String
		
		' True here comes to mean that a complete set of corrected projections already exists,
		' which is the only case that can prompt before overwriting.
		Dim bDoCorrection As Boolean
		
		bDoCorrection = True
		
		If cmdCorrect.Text = "Stop" Then
			ImageCorrection.StopCorrection()
			cmdCorrect.Text = "Correct"
			ProgressBar.Value = 0
			lblPercentDone.Text = "0 %"
			lblStatusMessage.Text = ""
			lblTimeRemaining.Text = ""
			Exit Sub
		Else
			'check if corrected data is already present
			IDirectory = New System.IO.DirectoryInfo(gstrScanDirectory & "\Corrected")
			If IDirectory.Exists Then
				' A Corrected folder with fewer .vff files than projections (iEndNumber - iStartNumber
				' + 1, so 0..359 needs 360) counts as incomplete and is overwritten without
				' asking.
				If IDirectory.GetFiles("*.vff").Length < gEvolverLog.iEndNumber - gEvolverLog.iStartNumber + 1 Then
					bDoCorrection = False
				End If
			Else
				bDoCorrection = False
			End If
			' Only a single-scan run prompts; with several scans, complete existing output is
			' overwritten without asking.
			If bDoCorrection And gEvolverLog.iNumberOfScans = 1 Then
				If MsgBox("Do you wish to over-write the existing corrected data?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Warning") = MsgBoxResult.No Then
					Exit Sub
				End If
			End If
			' From here the same button acts as Stop, and Advanced is locked so options can't
			' change mid-run; only the success path at the end restores both.
			cmdCorrect.Text = "Stop"
			cmdAdvanced.Enabled = False
		End If
		
		If DoesFileExist(gstrScanDirectory & "\true_dark.vff") Then
			bDarkAIsThePreDark = True
		Else
			bDarkAIsThePreDark = False
		End If
		
		' For MS-8, and for other scanners whose brights were taken with the scan, sDarkPath holds
		' the log's bright reference and sTrueDarkPath its dark one; otherwise both come from the
		' multi-brights folder, as does the uAs file read later.
		If ScannerType.TypeOfScanner = "MS-8" Then
			sbPath = gstrScanDirectory & "\uAs"
			sDarkPath = gEvolverLog.strBright
			sTrueDarkPath = gEvolverLog.strDark
		Else
			If gEvolverLog.bBrightCapturedWithScan Then
				sbPath = gstrScanDirectory & "\uAs"
				sDarkPath = gEvolverLog.strBright
				sTrueDarkPath = gEvolverLog.strDark
			Else
				sbPath = gstrMultiBrightsDir & "\uAs"
				sDarkPath = gstrMultiBrightsDir & "\bright.vff"
				sTrueDarkPath = gstrMultiBrightsDir & "\dark.vff"
			End If
			
			' A pre-captured dark named in the log overrides the chosen dark path, for non-MS-8
			' scanners only.
			If gEvolverLog.bUsePreDark Then
				sTrueDarkPath = gEvolverLog.strDark
			End If
		End If
		
		' An existing mapx.vff is reused; otherwise it is copied from the out.vff produced by the
		' external command, and sProjCorrOutputFile then records as "True" or "False" text whether
		' the map file is present.
		If gAdvancedOptions.bNeighbourCorrect Then
			sTmpMapPath = gstrScanDirectory & "\map_tmp.vff"
			sOutPath = gstrScanDirectory & "\out.vff"
			sMapxPath = gstrScanDirectory & "\mapx.vff"
			sKkeepPath = VB6.GetPath() & "\kkeep.dat"
			If DoesFileExist(sMapxPath) Then
				sProjCorrOutputFile = CStr(True)
			Else
				' PARKER covers 180 degrees and other methods 360; with dAngleInc 0.5 that gives
				' 359 or 719, then capped at iEndNumber.
				If gEvolverLog.strMethod = "PARKER" Then
					iLastProjection = CShort(180 / gEvolverLog.dAngleInc) - 1
				Else
					iLastProjection = gEvolverLog.iEndNumber
					iLastProjection = CShort(360 / gEvolverLog.dAngleInc) - 1
				End If
				
				If iLastProjection > gEvolverLog.iEndNumber Then
					iLastProjection = gEvolverLog.iEndNumber
				End If
				
				' Handed to ImageCorrection as iLogForProjCorr: 2000 in high dynamic range mode,
				' 10000 otherwise.
				If gAdvancedOptions.bHighDynamicRange Then
					iLogLineBreaks = 2000
				Else
					iLogLineBreaks = 10000
				End If
				
				ImageCorrection.iLogForProjCorr = iLogLineBreaks
				
				' With multi-brights the bright frames go in as a %04d pattern with the
				' acquisition angle step, the multi-bright angle step and the last multi-bright
				' index; otherwise the single bright path is passed in quotes.
				If gEvolverLog.bMultiBrights Then
					sMapxCmd = sMapxCmd & " -b """ & gMultiBrightsEvolverLog.strBaseName & "%04d.vff"" -a " & gEvolverLog.dAngleInc & " -m " & gMultiBrightsEvolverLog.dAngleInc & " -n " & gMultiBrightsEvolverLog.iEndNumber
				Else
					sMapxCmd = sMapxCmd & " -b """ & sDarkPath & """"
				End If
				ExecCmd(sMapxCmd)
				
				On Error Resume Next
				' The copy overwrites; if out.vff is missing the error is ignored and the
				' DoesFileExist check below records the outcome.
				gFileSystem.CopyFile(sOutPath, sMapxPath, True)
				On Error GoTo 0
				sProjCorrOutputFile = CStr(DoesFileExist(sMapxPath))
			End If
			
			' Temporary map files are removed on both paths, and ImageCorrection is pointed at
			' mapx.vff even when it could not be made.
			On Error Resume Next ' do some cleaning
			gFileSystem.DeleteFile(sTmpMapPath, True)
			gFileSystem.DeleteFile(sOutPath, True)
			On Error GoTo 0
			ImageCorrection.sProjCorrOutputFile = sMapxPath
		End If
		
		' A per-scan FULL.TILT takes precedence over the one in the install's Parameters folder.
		sScaPath = gstrScanDirectory & "\FULL.TILT"
		If Not DoesFileExist(sScaPath) Then
			sScaPath = gInstallPath & "Parameters\\FULL.TILT"
		End If
		
		On Error Resume Next
		' Errors are ignored, so an existing Corrected folder doesn't stop the run.
		gFileSystem.CreateFolder((gstrScanDirectory & "\Corrected"))
		On Error GoTo 0
		
		If ScannerType.TypeOfScanner = "MS-8" Then
			' A dark file ending in "a" means the reference was already prepared; its absence
			' means rename and rebuild. If the rename fails the handler exits, and the message is
			' suppressed in autoloader mode.
			If DoesFileExist(sTrueDarkPath & "a") Then
				bNeedToCreateDarkVFFa = False
			Else
				bNeedToCreateDarkVFFa = True
			End If
			
			If bNeedToCreateDarkVFFa Then
				On Error Resume Next
				Err.Clear()
				gFileSystem.MoveFile(sTrueDarkPath, sTrueDarkPath & "a")
				If Err.Number <> 0 Then
					If Not m_bAutoLoaderMode Then
						MsgBox("This file does not exist: " & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sTrueDarkPath, MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
					End If
					Exit Sub
				End If
			End If
			
			On Error Resume Next
			Err.Clear()
			tsFile = gFileSystem.OpenTextFile((gstrScanDirectory & "\uAs"), ForReading, 0)
			If Err.Number <> 0 Then
				
				'inform the user a file is missing
				MsgBox("The uAs file could not be opened." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & gstrScanDirectory & "\uAs", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "eXplore Reconstruction Utility Error")
				Exit Sub
			End If
			On Error GoTo 0
			' The first line is skipped and the next two give the start and end indices for
			' make_dark.exe; error handling is reset here, so a non-numeric line raises an
			' exception.
			dDiscardedFirstLine = tsFile.ReadLine
			iStart = tsFile.ReadLine
			iEnd = tsFile.ReadLine
			tsFile.Close()
			
			'======================================================================================
			If bNeedToCreateDarkVFFa Then
				' make_dark.exe gets the bright path, the start index, the renamed dark path and
				' the end index, plus a trailing 1 only when a pre-dark is used. Without enough
				' disk space, MoveDarkVFFaToDarkVFF is called with the dark path and the run stops
				' with the button re-enabled.
				If gEvolverLog.bUsePreDark Then
					If EnoughDiskSpaceForDarkFile() Then
						ExecCmd(VB6.GetPath() & "\make_dark.exe """ & sDarkPath & """ " & iStart & " """ & sTrueDarkPath & "a"" " & iEnd & " 1")
					Else
						MoveDarkVFFaToDarkVFF(sTrueDarkPath)
						cmdCorrect.Enabled = True
						Exit Sub
					End If
				Else
					If EnoughDiskSpaceForDarkFile() Then
						ExecCmd(VB6.GetPath() & "\make_dark.exe """ & sDarkPath & """ " & iStart & " """ & sTrueDarkPath & "a"" " & iEnd)
					Else
						MoveDarkVFFaToDarkVFF(sTrueDarkPath)
						cmdCorrect.Enabled = True
						Exit Sub  'with disk space error
					End If
				End If
				
				On Error Resume Next
				' The dark.vff beside the executable is copied into the scan folder, overwriting
				' any copy there; failures are ignored.
				gFileSystem.CopyFile((VB6.GetPath() & "\dark.vff"), gstrScanDirectory, True)
				On Error GoTo 0
			End If
			'======================================================================================
		ElseIf ScannerType.TypeOfScanner = "RS-9" Then
			
			If DoesFileExist(sTrueDarkPath & "a") Then
				bNeedToCreateDarkVFFa = False
			Else
				bNeedToCreateDarkVFFa = True
			End If
			
			' bNeedToCorrect_uA is true when the bright path has no copy ending in "a"; it only
			' decides whether bright.vff is copied from the program folder in the SpecialuA case.
			If DoesFileExist(sDarkPath & "a") Then
				bNeedToCorrect_uA = False
			Else
				bNeedToCorrect_uA = True
			End If
			
			If bNeedToCreateDarkVFFa = True Then
				' As for MS-8, a failed rename means there is no dark reference, so the run stops.
				On Error Resume Next
				Err.Clear()
				gFileSystem.MoveFile(sTrueDarkPath, sTrueDarkPath & "a")
				If Err.Number <> 0 Then
					If Not m_bAutoLoaderMode Then
						MsgBox("This file does not exist: " & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sTrueDarkPath, MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
					End If
					Exit Sub
				End If
				On Error GoTo 0
			End If
			
			' With a SpecialuA file, the uAs file in the scan folder supplies the indices; without
			' one, sbPath is read instead, and it may point into the multi-brights folder.
			If DoesFileExist(gstrScanDirectory & "\SpecialuA") Then
				On Error Resume Next
				Err.Clear()
				tsFile = gFileSystem.OpenTextFile((gstrScanDirectory & "\SpecialuA"), ForReading, 0)
				If Err.Number <> 0 Then
					
					'inform the user a file is missing
					MsgBox("The SpecialuA file could not be opened." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & gstrScanDirectory & "\SpecialuA", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "eXplore Reconstruction Utility Error")
					Exit Sub
				End If
				On Error GoTo 0
				' Only the integer part of the first line is kept; Str adds a leading space for
				' non-negative values.
				sPath560_packet = Str(Int(tsFile.ReadLine))
				tsFile.Close()
				
				If bNeedToCreateDarkVFFa Then
					If ScannerType.TypeOfScanner = "RS-9" Then
						On Error Resume Next
						Err.Clear()
						tsFile = gFileSystem.OpenTextFile((gstrScanDirectory & "\uAs"), ForReading, 0)
						If Err.Number <> 0 Then
							'inform the user a file is missing
							MsgBox("The uAs file could not be opened." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & gstrScanDirectory & "\uAs", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "eXplore Reconstruction Utility Error")
							Exit Sub
						End If
						On Error GoTo 0
						
						dDiscardedFirstLine = tsFile.ReadLine
						iStart = tsFile.ReadLine
						iEnd = tsFile.ReadLine
						tsFile.Close()
						
						If EnoughDiskSpaceForDarkFile() Then
							sCorrectScaCmd = VB6.GetPath() & "\make_dark.exe """ & sDarkPath & """ " & iStart & " """ & sTrueDarkPath & "a"" " & iEnd
						Else
							MoveDarkVFFaToDarkVFF(sTrueDarkPath)
							cmdCorrect.Enabled = True
							Exit Sub
						End If
						
						' Writes the make_dark command line to a batch file. The same command is
						' then run directly below, also when the file can't be written.
						On Error Resume Next
						tsFile = gFileSystem.CreateTextFile("C:\make_dark_cmdline.bat", True)
						tsFile.WriteLine(sCorrectScaCmd & " > make_dark_result.txt")
						tsFile.WriteLine("Command")
						tsFile.Close()
						On Error GoTo 0
						
						' Disk space is checked again before the run, so the batch file can exist
						' even when make_dark.exe is not started.
						If EnoughDiskSpaceForDarkFile() Then
							ExecCmd(VB6.GetPath() & "\make_dark.exe """ & sDarkPath & """ " & iStart & " """ & sTrueDarkPath & "a"" " & iEnd)
						Else
							MoveDarkVFFaToDarkVFF(sTrueDarkPath)
							cmdCorrect.Enabled = True
							Exit Sub
						End If
					End If
					
					On Error Resume Next
					gFileSystem.CopyFile((VB6.GetPath() & "\dark.vff"), gstrScanDirectory, True)
					On Error GoTo 0
				End If
				
				If bNeedToCorrect_uA = True Then
					On Error Resume Next
					' Overwrites any bright.vff in the scan folder with the program folder's copy;
					' errors are ignored.
					gFileSystem.CopyFile((VB6.GetPath() & "\bright.vff"), gstrScanDirectory, True)
					On Error GoTo 0
				End If
			ElseIf bNeedToCreateDarkVFFa Then
				On Error Resume Next
				Err.Clear()
				tsFile = gFileSystem.OpenTextFile(sbPath, ForReading, 0)
				If Err.Number <> 0 Then
					
					'inform the user a file is missing
					MsgBox("The following file could not be opened." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sbPath, MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "eXplore Reconstruction Utility Error")
					Exit Sub
				End If
				On Error GoTo 0
				dDiscardedFirstLine = tsFile.ReadLine
				iStart = tsFile.ReadLine
				iEnd = tsFile.ReadLine
				tsFile.Close()
				
				If EnoughDiskSpaceForDarkFile() Then
					ExecCmd(VB6.GetPath() & "\make_dark.exe """ & sDarkPath & """ " & iStart & " """ & sTrueDarkPath & "a"" " & iEnd)
				Else
					MoveDarkVFFaToDarkVFF(sTrueDarkPath)
					cmdCorrect.Enabled = True
					Exit Sub  'with disk space error
				End If
				
				On Error Resume Next
				' With several scans, the scan folder's dark.vff is first moved to the true-dark
				' path, which the program folder's dark.vff then overwrites. When brights come
				' from the multi-brights folder, any dark.vff left in the scan folder is moved
				' there; all of these steps ignore errors.
				If gEvolverLog.iNumberOfScans > 1 Then
					gFileSystem.MoveFile((gstrScanDirectory & "\dark.vff"), sTrueDarkPath)
				End If
				
				gFileSystem.CopyFile((VB6.GetPath() & "\dark.vff"), sTrueDarkPath, True)
				If (gEvolverLog.bBrightCapturedWithScan = False) And (gEvolverLog.bMultiBrights = True) Then
					gFileSystem.MoveFile(gstrScanDirectory & "\dark.vff", gstrMultiBrightsDir & "\")
				End If
				On Error GoTo 0
			End If
		End If
		' Lets the form repaint and handle queued input before the long correction call.
		System.Windows.Forms.Application.DoEvents()
		
		'assign the input filename format
		sMask = gEvolverLog.strBaseName & "%04d.vff"
		
		' Subvolume scans share one FULL.CROP in the parent folder.
		If gEvolverLog.iNumberOfScans = 1 Then 'no subvolume stitch
			ImageCorrection.evsCropFile = gstrScanDirectory & "\FULL.CROP"
		Else
			ImageCorrection.evsCropFile = gstrScanDirectory & "\..\FULL.CROP"
		End If
		
		ImageCorrection.sTransformFileName = gstrScanDirectory & "\Transform"
		
		' A per-scan Transform is preferred; multi-scan runs fall back to the parent folder's
		' copy, resolved to an absolute path.
		If gEvolverLog.iNumberOfScans > 1 And Not DoesFileExist((ImageCorrection.sTransformFileName)) Then
			ImageCorrection.sTransformFileName = gstrScanDirectory & "\..\Transform"
			ImageCorrection.sTransformFileName = gFileSystem.GetAbsolutePathName(ImageCorrection.sTransformFileName)
		End If
		
		'assign the advanced options to the class
		ImageCorrection.bHighEndOutliers = System.Convert.ToSByte(gAdvancedOptions.bHighEndOutlier)
		ImageCorrection.bLowEndOutliers = System.Convert.ToSByte(gAdvancedOptions.bLowEndOutlier)
		ImageCorrection.bNeighbourCorrection = System.Convert.ToSByte(gAdvancedOptions.bNeighbourCorrect)
		ImageCorrection.SetDynamicRange(System.Convert.ToSByte(gAdvancedOptions.bHighDynamicRange))
		ImageCorrection.fCentreOfRotation = CSng(gAdvancedOptions.dCentreOfRotation)
		
		If gAdvancedOptions.bStripNormalize = True Then
			ImageCorrection.bStripMean = 1
		Else
			ImageCorrection.bStripMean = 0
		End If
		
		sMapPath = gstrScanDirectory & "\map.vff"
		' Same fallback as the Transform file: a missing per-scan map.vff in a multi-scan run
		' resolves to the parent folder's copy.
		If gEvolverLog.iNumberOfScans > 1 And Not DoesFileExist(sMapPath) Then
			sMapPath = gstrScanDirectory & "\..\map.vff"
			sMapPath = gFileSystem.GetAbsolutePathName(sMapPath)
		End If
		
		' Single-bright runs pass sDarkPath as the bright reference; multi-bright runs pass the
		' acq%04d.vff pattern in the multi-brights folder, with the two angle steps and the last
		' multi-bright index set first.
		If Not gEvolverLog.bMultiBrights Then
			ImageCorrection.bMultiBrights = System.Convert.ToSByte(False)
			iCorrectionStatus = ImageCorrection.evsImageCorrection(sMapPath, sMask, gEvolverLog.iStartNumber, gEvolverLog.iEndNumber, sDarkPath, sTrueDarkPath, gstrScanDirectory & "\Corrected\uwarp%04d.vff", sScaPath)
		Else
			ImageCorrection.bMultiBrights = System.Convert.ToSByte(True)
			ImageCorrection.dAcqAngle = gEvolverLog.dAngleInc
			ImageCorrection.dMultiBrightAngle = gMultiBrightsEvolverLog.dAngleInc
			ImageCorrection.lLargestMultiBrightIndex = gMultiBrightsEvolverLog.iEndNumber
			
			iCorrectionStatus = ImageCorrection.evsImageCorrection(sMapPath, sMask, gEvolverLog.iStartNumber, gEvolverLog.iEndNumber, gstrMultiBrightsDir & "\acq%04d.vff", sTrueDarkPath, gstrScanDirectory & "\Corrected\uwarp%04d.vff", sScaPath)
		End If
		
		'delete the mapx.vff file if it was created
		If DoesFileExist(sMapxPath) Then
			gFileSystem.DeleteFile(sMapxPath, True)
		End If
		
		' full.center is looked up in the scan folder, then its parent; if neither exists the run
		' ends here, before the correction status is checked.
		fiFullCenter = New System.IO.FileInfo(gstrScanDirectory & "\full.center")
		If fiFullCenter.Exists Then
		Else
			fiFullCenter = New System.IO.FileInfo(gstrScanDirectory & "\..\full.center")
			If fiFullCenter.Exists Then
			Else
				MsgBox("Could not find the file full.center", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
				Exit Sub
			End If
		End If
		tsFile = gFileSystem.OpenTextFile(fiFullCenter.FullName, ForReading, 0)
		' The centre read from the file is stored, then replaced by ImageCorrection's
		' fCentreOfRotation narrowed to Single, so both gReconParameters.Center and
		' dCentreOfRotation end with the correction object's value.
		gReconParameters.Center = CDbl(Trim(tsFile.ReadLine))
		gAdvancedOptions.dCentreOfRotation = gReconParameters.Center
		tsFile.Close()
		
		gReconParameters.Center = CSng(ImageCorrection.fCentreOfRotation)
		gAdvancedOptions.dCentreOfRotation = gReconParameters.Center
		
		DefInstance.Text = "eXplore Reconstruction Utility"
		
		' -666 shows Access Denied, -105 re-enables the button, 89 resets the caption to Correct,
		' -89 does nothing, and any other code is reported with its number; every nonzero code
		' leaves before the size fields are filled.
		If iCorrectionStatus <> 0 Then
			If iCorrectionStatus = -666 Then
				
				MsgBox("Access Denied.", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "eXplore Reconstruction Utility")
				
			ElseIf iCorrectionStatus = -105 Then
				cmdCorrect.Enabled = True
				Exit Sub
				
			ElseIf iCorrectionStatus = 89 Then 'If user hit stop
				cmdCorrect.Text = "Correct"
			ElseIf iCorrectionStatus = -89 Then
			Else 'If there is a problem
				MsgBox("Error: " & CStr(iCorrectionStatus) & vbCrLf & "cmdCorrect_Click from ImageCorrection.evsImageCorrection", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "eXplore Reconstruction Utility")
			End If
			Exit Sub
		Else
			' get size
			ReadTheVFFHeader(gUnwarpedVFFHeader, gstrScanDirectory & "\Corrected\uwarp")
			
			txtOrigin_X.Text = "1"
			txtOrigin_Y.Text = "1"
			txtOrigin_Z.Text = "1"
			txtSize_X.Text = CStr(gUnwarpedVFFHeader.lSizeX)
			txtSize_Y.Text = CStr(gUnwarpedVFFHeader.lSizeX)
			txtSize_Z.Text = CStr(gUnwarpedVFFHeader.lSizeY)
			gAdvancedOptions.lKernelSize = gUnwarpedVFFHeader.lSizeX
			
			'check the size to keep it within an acceptable range
			SetZOriginAndSize((CType(txtOrigin_Z.Text, Integer)), (CType(txtSize_Z.Text, Integer)))
			
			CalculateVolumePropertiesFrame()
			
			' Reconstruction controls are enabled only when the Corrected folder exists; otherwise
			' only the Correct button comes back.
			If DoesPathExist(gstrScanDirectory & "\Corrected") Then
				'enable buttons
				PanelSubvolumeRecon.Enabled = True
				PanelDetectorBinning.Enabled = True
				PanelVolumeProperties.Enabled = True
				PanelVolumeOptions.Enabled = True
				cmdStart.Enabled = True
				cmdCleanUp.Enabled = True
			Else
				cmdCorrect.Enabled = True
				Exit Sub
			End If
		End If
		
		' Re-Correct marks that corrected data now exists; the next click runs the completeness
		' check above again.
		cmdCorrect.Text = "Re-Correct"
		cmdCorrect.Enabled = True
		cmdAdvanced.Enabled = True
		ProgressBar.Value = 0
		lblPercentDone.Text = "0 %"
		
	End Sub
End Class
