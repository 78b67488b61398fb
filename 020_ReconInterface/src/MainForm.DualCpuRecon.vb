Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.io
Imports System.Math
Imports AxQuameNix
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Splits the volume into memory-sized chunks along Z and reconstructs each chunk as two halves
	''' run by two engine processes; in direct mode it waits for both, merges them and offers to
	''' open the result.
	''' </summary>
	Private Sub ReconstructVolume_DualCPU(ByRef strVolumeSubdir As String, ByRef strVolumeFileName As String)

		Dim ts As Object
		Dim ts2 As Object

		Dim strFileName As String

		Dim strQueueFileName As String

		Dim bFinished As Boolean
		Dim frmWarning As New frmMultiVolumeWarning
		Dim objReg As RegistryKey
		Dim bResult As Boolean
		Dim strCurrentVolFileName As String
		Dim Xcmdline As String
		Dim Scmdline As String

		Dim Xstartslice As Short
		Dim nextstartslice As Short
		Dim slicedepth As Short
		Dim overlap As Short
		Dim startslice As Short
		Dim endslice As Short
        Dim nSliceNumber As Short
        Dim strMessage As String

        Dim z As Short

        MsgBox("1.1")

        'Open the recon registry key.
        objReg = Registry.LocalMachine.OpenSubKey("Software\GEMS\Recon")

		If Not (objReg Is Nothing) Then
			'Read the path to the queue file.
			strQueueFileName = CStr(objReg.GetValue("QueueFileName"))
			'Close the Registry file.
			objReg.Close()
			If strQueueFileName Is Nothing = False Then gsQueueFileName = strQueueFileName
		End If


        MsgBox("1.2")
        Dim udtMemoryStatus As MEMORYSTATUS
        GlobalMemoryStatus(udtMemoryStatus)
		Dim lAvailPhys As Integer
		' The first line of AvailPhys.txt, in bytes, overrides the free physical memory reported
		' by the system.
		If FileOperations.DoesFileExist(gInstallPath & "\AvailPhys.txt") Then
			On Error Resume Next
			Err.Clear()
			ts2 = gFileSystem.OpenTextFile(gInstallPath & "\AvailPhys.txt", ForReading, 0)
			If Err.Number = 0 Then
                'UPGRADE_WARNING: Couldn't resolve default property of object ts2. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                lAvailPhys = CInt(Trim(ts2.ReadLine()))
                If Err.Number <> 0 Then lAvailPhys = udtMemoryStatus.dwAvailPhys
                'UPGRADE_WARNING: Couldn't resolve default property of object ts2. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                ts2.Close()
			Else
				'If the file could not be opened then use all the available memory on the system.
				lAvailPhys = udtMemoryStatus.dwAvailPhys
			End If
		Else
			lAvailPhys = udtMemoryStatus.dwAvailPhys
		End If


        MsgBox("1.3")
        ' The label is in MB and is scaled to KB, while lAvailPhys is in bytes and divided down to
        ' KB, so both sides and both formatted strings are in KB.
        If CInt(lblMemoryRequired.Text) * 1024 > lAvailPhys / 1024 Then
			frmWarning.mstrVolumeName = strVolumeSubdir & "\" & strVolumeFileName & ".*.vff"
            frmWarning.mstrMemoryAvailable = VB6.Format(lAvailPhys / 1024, "###,###,##0") & " KB"
            frmWarning.mstrMemoryRequired = VB6.Format(CInt(lblMemoryRequired.Text) * 1024, "###,###,##0") & " KB"
			frmWarning.DisplayMessage()
			frmWarning.ShowDialog()
			bResult = frmWarning.mbResult
			If bResult = False Then
				Exit Sub
			End If


		End If

        MsgBox("1.4")
        On Error Resume Next
        gFileSystem.CreateFolder(strVolumeSubdir)
        On Error GoTo 0


        MsgBox("1.5")
        On Error Resume Next
        Err.Clear()
        ' Mode 2 with create set creates or truncates the log of command lines; it is closed at
        ' once and reopened for appending once per chunk.
        ts = gFileSystem.OpenTextFile(strVolumeSubdir & "\" & strVolumeFileName & ".cmdline.txt", ForWriting, True)
        If (Err.Number <> 0) Then
            MsgBox("The following file could not be opened." & vbCrLf & vbCrLf & strVolumeSubdir & "\" & strVolumeFileName & ".cmdline.txt", MsgBoxStyle.Critical, "eXplore Reconstruction Utility Error")
            Exit Sub
        End If
        On Error GoTo 0
        
        ts.Close() ' added to close out the initial command line file save

        MsgBox("1.6")
        Dim nNumCpus As Short = 2 'Always 2 CPUs.
        Dim nTotalWholeCpus As Short

        Dim nNumNonWholeSlices As Short
        Dim nSliceToStartOnThisCpu As Short
        Dim nCpuSliceDepth As Short
        Dim nLastCpuSliceDepth As Short


        'DUAL CPU
        nTotalWholeCpus = nNumCpus

        'Override the current number of engines for 32-bit recon.
        Dim nNumNonWholeEngines As Short
        ' Chunk count is the whole-number ratio of required to available KB plus one, so it is one
        ' higher even on an exact multiple. For example, 3,072,000 KB required against 1,048,576
        ' KB available gives Fix(2.93) + 1 = 3 chunks.
        nNumNonWholeEngines = Fix((CInt(lblMemoryRequired.Text) * 1024) / (lAvailPhys / 1024)) + 1

        MsgBox("1.7")
        If CShort(txtSize_Z.Text) Mod nNumNonWholeEngines = 0 Then
            'No partial CPUs.
            nNumNonWholeSlices = CType(txtSize_Z.Text, Short) / nNumNonWholeEngines
            nLastCpuSliceDepth = nNumNonWholeSlices
        Else
            'There is a partially filled subvolume.
            nNumNonWholeSlices = CType(txtSize_Z.Text, Short) \ nNumNonWholeEngines + 1
            nLastCpuSliceDepth = CType(txtSize_Z.Text, Short) - (nNumNonWholeSlices * (nNumNonWholeEngines - 1))
        End If


        MsgBox("1.8")
        'Here we are calculating where to put volume 1 and where to put volume 2.
		If (nNumNonWholeEngines > 0) Then
            MsgBox("1.9")
            'nextstartslice is the next start slice for 32-bit mode.
            nextstartslice = CInt(txtOrigin_Z.Text)
            For z = 1 To nNumNonWholeEngines

                MsgBox("1.10")
                ' setup slice start and end numbers for cmdline txt files
                startslice = ((z - 1) * (nTotalWholeCpus)) + 1
                endslice = ((z - 1) * (nTotalWholeCpus)) + (nTotalWholeCpus)

                If z < nNumNonWholeEngines Then
                    nCpuSliceDepth = nNumNonWholeSlices
                Else
                    'Use the slice depth of the non-whole cpu if in the last cpu.
                    nCpuSliceDepth = nLastCpuSliceDepth
                End If

                'Set the starting slice for this CPU to the value for nextstartslice.
                nSliceToStartOnThisCpu = nextstartslice

                'Calculate the overlap by dividing the csd by the number of cpus.
                overlap = CInt(nCpuSliceDepth / (nTotalWholeCpus))

                'Calculate the start slice for the second cpu by adding the start slice to the overlap.
                Xstartslice = nSliceToStartOnThisCpu + overlap

                'Calculate the slice depth for the second cpu by subtracting the overlap from the csd.
                slicedepth = (nCpuSliceDepth) - overlap

                'Now increment the slice number by the csd. The start slice of the next cpu is calculated here.
                'This later is used to store into nextstartslice.
                nextstartslice = (nextstartslice + nCpuSliceDepth)


                MsgBox("1.11")
                'If these files exist they must go.
                FileOperations.DeleteFile((gstrScanDirectory & "\Volumes\" + CStr(startslice) + ".done"), True)
                FileOperations.DeleteFile((gstrScanDirectory & "\Volumes\" + CStr(endslice) + ".done"), True)

                MsgBox("1.12")
                Xcmdline = GetEVSBeamCommandline_DualCPU((VB6.GetPath), startslice, nSliceToStartOnThisCpu, overlap)

                MsgBox("1.13")
                ' Create the second command line.
                Scmdline = GetEVSBeamCommandline_DualCPU((VB6.GetPath), endslice, Xstartslice, slicedepth)

                MsgBox("1.14")
                If chkQueue.CheckState = CheckState.Checked Then
                    strFileName = gsQueueFileName
                    ts = gFileSystem.OpenTextFile(strFileName, ForAppending, True)
                    ' The queue header "2 <chunk count> <volume path>" is written only once,
                    ' before the first chunk's command lines.
                    If z = 1 Then
                        'UPGRADE_WARNING: Couldn't resolve default property of object ts. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        ts.WriteLine("2 " & CStr(nNumNonWholeEngines) & " " & strVolumeSubdir & "\" & strVolumeFileName)
                    End If
                Else
                    strFileName = (strVolumeSubdir & "\" & CStr(startslice) & ".txt")
                    ts = gFileSystem.CreateTextFile(strFileName, True)
                End If

                'UPGRADE_WARNING: Couldn't resolve default property of object ts. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                ts.WriteLine(Xcmdline)
                'UPGRADE_WARNING: Couldn't resolve default property of object ts. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                ts.Close()

                MsgBox("1.15")
                If chkQueue.CheckState = CheckState.Checked Then
                    strQueueFileName = gsQueueFileName
                    ts = gFileSystem.OpenTextFile(strQueueFileName, ForAppending, True)
                Else
                    ' In direct mode strQueueFileName is reused to hold the second half's command
                    ' file path, which Exec2Cmds below launches, so it no longer holds the queue
                    ' path here.
                    strQueueFileName = (strVolumeSubdir & "\" & CStr((endslice)) & ".txt")
                    ts = gFileSystem.CreateTextFile(strQueueFileName, True)
                End If

                'UPGRADE_WARNING: Couldn't resolve default property of object ts. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                ts.WriteLine(Scmdline)
                'UPGRADE_WARNING: Couldn't resolve default property of object ts. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                ts.Close()


                If chkQueue.CheckState = CheckState.Checked Then

                    'queue functionality: open queue file, close queue out and enqueue a
                    'job by passing the cmdline file that can then be deleted or deleted
                    'out of the queue

                    MsgBox("The Job has been added to the recon queue.", MsgBoxStyle.OkOnly, "eXplore Reconstruction Utility")


                End If

                MsgBox("1.16")
                On Error Resume Next
                Err.Clear()
                ' Mode 8 appends without creating; the file exists because it was created above,
                ' and it receives both halves' command lines for every chunk.
                ts = gFileSystem.OpenTextFile(strVolumeSubdir & "\" & strVolumeFileName & ".cmdline.txt", ForAppending)
				If (Err.Number <> 0) Then
					MsgBox("The following file could not be opened." & vbCrLf & vbCrLf & strVolumeSubdir & "\" & strVolumeFileName & ".cmdline.txt", MsgBoxStyle.Critical, "eXplore Reconstruction Utility Error")
					Exit Sub
				End If
				On Error GoTo 0

                'UPGRADE_WARNING: Couldn't resolve default property of object ts. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                ts.WriteLine(Xcmdline)
                'UPGRADE_WARNING: Couldn't resolve default property of object ts. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                ts.WriteLine(Scmdline)
                'UPGRADE_WARNING: Couldn't resolve default property of object ts. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                ts.Close()

                MsgBox("1.17")
                ' False compares as 0, which is Unchecked.
                If chkQueue.CheckState = False Then ' no queue - launch immediately
                    System.Windows.Forms.Application.DoEvents()

                    ' Ensure that EvsBeam.exe exists before attempting to launch it.
                    MsgBox("1.18")
                    Dim fif As FileInfo = New FileInfo(VB6.GetPath & "\evsbeam.exe")
                    If Not fif.Exists Then
                        MsgBox("Error: Unable to find 'evsbeam.exe'. Cannot continue.", 48)
                        Exit Sub
                    End If
                    MsgBox("1.19")

                    ExecuteCommand.Exec2Cmds((VB6.GetPath & "\evsbeam.exe -F " & strFileName), (VB6.GetPath & "\evsbeam.exe -F " & strQueueFileName))
                    MsgBox("1.20")

                    System.Windows.Forms.Application.DoEvents()

                    bFinished = False

                    strFileName = gstrScanDirectory & "\Volumes\" & CStr(startslice) & ".txt"
                    FileOperations.DeleteFile((strFileName), True)
                    strFileName = gstrScanDirectory & "\Volumes\" & CStr(endslice) & ".txt"
                    FileOperations.DeleteFile((strFileName), True)

                    MsgBox("1.21")
                    ' The loop has no timeout; it keeps asking the user until both .done files
                    ' exist. Cancel leaves the sub without merging this chunk or any later one.
                    While bFinished = False
                        strFileName = gstrScanDirectory & "\Volumes\" & CStr(startslice) & ".done"

                        If FileOperations.DoesFileExist((strFileName)) And FileOperations.DoesFileExist(gstrScanDirectory & "\Volumes\" & CStr(endslice) & ".done") Then
                            bFinished = True
                        Else
                            Dim iAnswer As Short = MsgBox("Click Ok when the reconstruction has finished." & vbCrLf & "Click Cancel if you have cancelled reconstruction.", MsgBoxStyle.OkCancel, "eXplore Reconstruction Utility")

                            If iAnswer = MsgBoxResult.Ok Then
                                bFinished = False
                            Else
                                Exit Sub
                            End If
                        End If

                    End While

                    MsgBox("1.22")
                    System.Windows.Forms.Application.DoEvents()

                    If nNumNonWholeEngines > 1 Then
                        strCurrentVolFileName = "." & CStr(z)
                    Else
                        strCurrentVolFileName = ""
                    End If

                    MsgBox("1.23")
                    ' Halves are merged into name.N.vff when there are several chunks, or name.vff
                    ' for a single chunk. The .done files are deleted only when the merge returns
                    ' 0.
                    If vffAppend16BitFiles((strVolumeSubdir & "\" & strVolumeFileName & strCurrentVolFileName & ".vff"), strVolumeSubdir & "\" & startslice & ".vff", (strVolumeSubdir & "\" & endslice & ".vff")) = 0 Then
                        Sleep(250)
                        'Delete the done files.
                        gFileSystem.DeleteFile(strVolumeSubdir & "\" & "" & startslice & ".done", True)
                        gFileSystem.DeleteFile(strVolumeSubdir & "\" & "" & endslice & ".done", True)

                    Else
                        MsgBox("The following volume could not be created." & vbCrLf & vbCrLf & strVolumeSubdir & "\" & strVolumeFileName & strCurrentVolFileName & ".vff", MsgBoxStyle.Critical, "eXplore Reconstruction Utility Error")
                        Exit Sub
                    End If

                    MsgBox("1.24")
                End If 'Close the chkQueue.CheckState If statement.
            Next z 'Close the non-whole for loop.

            ' The name is switched to the first chunk's file so the checks and viewer below use
            ' it; as the parameter is ByRef, the caller also sees the changed name.
            If nNumNonWholeEngines > 1 Then
                strVolumeFileName = strVolumeFileName & ".1"
            End If

            MsgBox("1.25")
        Else
            MsgBox("1.26")
        End If

        MsgBox("1.27")
        ' Queued jobs have not run yet, so there is no output to check.
        If chkQueue.CheckState = CheckState.Checked Then
            Exit Sub
        End If

		'Determine if the first volume has been successfully created.
        If gFileSystem.FileExists(strVolumeSubdir & "\" & strVolumeFileName & ".vff") Then
            ts2 = gFileSystem.GetFile(strVolumeSubdir & "\" & strVolumeFileName & ".vff")
            MsgBox("1.28")

            ' An empty output file counts as a failed reconstruction.
            If ts2.Size > 0 Then
                MsgBox("1.29")

                If (gAdvancedOptions.b32BitChecked = True) Then
                    ' The slice index is the Z origin divided by the Y bin size, floored; origin
                    ' 201 with bin size 4 gives 50, formatted as "0050".
                    nSliceNumber = CShort(Int(CShort(txtOrigin_Z.Text) / CShort(UpDownYBinSize.Text)))
                    gstrLastVolumeCreated = gstr32BitSliceFileName & VB6.Format(nSliceNumber, "0000") & ".vff"
                    gstrSecondVolumeToLaunch = strVolumeSubdir & "\" & strVolumeFileName & ".vff"
                Else
                    gstrLastVolumeCreated = strVolumeSubdir & "\" & strVolumeFileName & ".vff"
                    gstrSecondVolumeToLaunch = ""
                End If

                MsgBox("1.30")
                If gAdvancedOptions.b32BitChecked And Len(gstrSecondVolumeToLaunch) > 0 Then
                    strMessage = "Reconstruction was successful." & vbCrLf & vbCrLf & "The 32-bit slice was saved to:" & vbCrLf & gstrLastVolumeCreated & vbCrLf & vbCrLf & "Do you wish to view the 32-bit slice now?"
                Else
                    strMessage = "Reconstruction was successful." & vbCrLf & vbCrLf & "The volume was saved to:" & vbCrLf & gstrLastVolumeCreated & vbCrLf & vbCrLf & "Do you wish to view the volume now?"
                End If

                If MsgBox(strMessage, MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Success") = MsgBoxResult.Yes Then
                    ShellExecute(GetDesktopWindow(), "Open", gstrLastVolumeCreated, "", "C:\", SW_SHOWNORMAL)
                    'Now set the new coordinates of the orthogonal planes.
                    WatchForChangeInSubVolumeCoordinates()
                    EnableControlsIfVolExists()
                End If

                MsgBox("1.31")
                'Reset the progress bar.
                ProgressBar.Value = 0
                lblPercentDone.Text = "0 %"
                lblStatusMessage.Text = ""
                lblTimeRemaining.Text = ""

                'Display the second volume
                If Len(gstrSecondVolumeToLaunch) > 0 Then

                    strMessage = "Would you like to view the volume as well?" & vbCrLf & vbCrLf & "The volume was saved to:" & vbCrLf & gstrSecondVolumeToLaunch & vbCrLf & vbCrLf

                    If MsgBox(strMessage, MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Success") = MsgBoxResult.Yes Then
                        ShellExecute(GetDesktopWindow(), "Open", gstrSecondVolumeToLaunch, "", "C:\", SW_SHOWNORMAL)
                        MsgBox("1.32")
                        'Now set the new coordinates of the orthogonal planes.
                        WatchForChangeInSubVolumeCoordinates()
                        MsgBox("1.33")
                        EnableControlsIfVolExists()
                    End If

                End If

            Else : MsgBox("1.34")
                MsgBox("The volume was not created successfully." & vbCrLf & "The cause could be that the reconstruction was aborted by the user," & vbCrLf & "or that the options on the eXplore Reconstruction Utility interface are not valid.", MsgBoxStyle.Critical, "eXplore Reconstruction Utility")
            End If 'Close the file size If statement.

            MsgBox("1.35")
        End If 'Close the file exist If statement.

        MsgBox("1.36")
    End Sub
End Class
