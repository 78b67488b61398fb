' Chooses between the reconstruction server and the local DOS box method, then runs correction
' over one or many scans of the loaded log. SetupXMLRPC sets the global server flag, the host
' option and the advanced options checkbox from whether a previous server object is returned, and
' its error handler falls back from the remote host to localhost. The correct click handler asks
' which scans to correct and counts them. It then points the global launch path at each checked
' scan's folder, loads that scan and runs the ordinary correction. Afterwards it reloads the log
' that was loaded before the batch.
Option Strict Off
Option Explicit On

Imports QuameNix
Imports CookComputing.XmlRpc
Imports EvolverLogLib

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form
		
	Public Function SetupXMLRPC() As Short
		Dim strTempHost As String

		On Error GoTo SetupXMLRPC_Err

		' This flag is provisional: the result of GetPreviousServer below overrides both it and
		' the checkbox.
		If AdvancedForm.DefInstance.chkUseLocalDOSEVSBeam.CheckState = System.Windows.Forms.CheckState.Checked Then
			gbUseEVSBeamServer = False
		Else
			gbUseEVSBeamServer = True
		End If
		
		Dim messageForm As frmMessage = New frmMessage()

		messageForm.Text = "eXplore Reconstruction Utility"
		messageForm.lblOne.Text = "Searching for server..."
		messageForm.lblTwo.Text = "Please wait."
		messageForm.Show()
		System.Windows.Forms.Application.DoEvents()
		' The host the error handler reports on: the local server or the remote one.
		If gAdvancedOptions.bLocalHost Then
			strTempHost = "localhost"
		Else
			strTempHost = "remotehost"
		End If
		gClient = TORBETORBeamServer.GetPreviousServer() 'Connect to the server here
		' With no server object, the DOS box method is forced and the checkbox is locked so the
		' user cannot switch back to the server.
		If gClient Is Nothing Then
			gbUseEVSBeamServer = False
			AdvancedForm.DefInstance.chkUseLocalDOSEVSBeam.CheckState = System.Windows.Forms.CheckState.Checked
			gAdvancedOptions.bLocalHost = True
			AdvancedForm.DefInstance.chkUseLocalDOSEVSBeam.Enabled = False
		Else
			gbUseEVSBeamServer = True
			AdvancedForm.DefInstance.chkUseLocalDOSEVSBeam.CheckState = System.Windows.Forms.CheckState.Unchecked
			AdvancedForm.DefInstance.chkUseLocalDOSEVSBeam.Enabled = True
			gAdvancedOptions.bLocalHost = False
		End If
		
		messageForm.Close()
		
		Exit Function

SetupXMLRPC_Err: 
		If Err.Number = -2147418113 Then
			'Catastrophic error!! Server is there but not talking to the client.
			Select Case strTempHost
				' A remote failure warns the user, points the client at localhost and saves the
				' options. Resume then retries the failing statement, and since strTempHost is now
				' "localhost", a second failure takes the branch below.
				Case "remotehost"
					strTempHost = "The remote evsbeam server could not be found." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
					strTempHost = strTempHost & "Host: " & gAdvancedOptions.strHostName & Chr(13) & Chr(10)
					strTempHost = strTempHost & "Port:  " & gAdvancedOptions.strPortNumber & Chr(13) & Chr(10)
					MsgBox(strTempHost, MsgBoxStyle.OKOnly + MsgBoxStyle.Information, "eXplore Reconstruction Utility warning")
					System.Windows.Forms.Application.DoEvents()
					strTempHost = "localhost"
					gClient.Url = "http://localhost" & gAdvancedOptions.strPortNumberLocal
					gAdvancedOptions.bLocalHost = True
					AdvancedForm.DefInstance.SaveAdvancedOptions()
					Resume
				' A localhost failure switches to the DOS box method and locks the checkbox.
				Case "localhost"
					strTempHost = "The local reconstruction server could not be found." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
					strTempHost = strTempHost & "Host: localhost" & Chr(13) & Chr(10)
					strTempHost = strTempHost & "Port:  " & gAdvancedOptions.strPortNumberLocal & Chr(13) & Chr(10) & Chr(13) & Chr(10)
					strTempHost = strTempHost & "The DOS box method will be used."
					System.Windows.Forms.Application.DoEvents()
					gbUseEVSBeamServer = False
					AdvancedForm.DefInstance.chkUseLocalDOSEVSBeam.CheckState = System.Windows.Forms.CheckState.Checked
					AdvancedForm.DefInstance.chkUseLocalDOSEVSBeam.Enabled = False
			End Select
		Else
			' Any other error number continues at the statement after the one that failed.
			Resume Next
		End If

		frmMessage.DefInstance.Close()
		
	End Function
	
	Private Sub cmdCorrect_Click_Interceptor(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCorrect.Click
		Dim FIL1 As System.IO.FileInfo
		Dim iMainScanLoop As Integer
		Dim strEvolverLogPathAndFileName As String
		
		' Kept so the batch can reload this log once every selected scan has been corrected.
		strEvolverLogPathAndFileName = gstrPreviousEvolverLogPathAndFileName
		
		gLogging.Write("10000: cmdCorrect_Click_Interceptor", 0)
		
		lblSubjectDescription.Focus()
		System.Windows.Forms.Application.DoEvents()
		If (gstrEvolverLogPathAndFileName Is Nothing) Then
			gLogging.Write("10002: No command loaded.", 0)
			Exit Sub
		End If
		
		' While a correction runs the button reads "Stop"; the flag keeps the loop below from
		' starting further scans.
		If cmdCorrect.Text = "Stop" Then
			m_bStopCorrection = True
			Call cmdCorrect_Click(eventSender, eventArgs)
		Else
			m_bStopCorrection = False
			lblStatusLabel.Text = "Correction Status"
			
			gLogging.Write("10010: gEvolverLog.iNumberOfScans = " & gEvolverLog.iNumberOfScans, 0)
			
			If gEvolverLog.iNumberOfScans > 1 Then
				gLogging.Write("10015: m_bCorrectAndReconstruct = " & m_bCorrectAndReconstruct, 0)
				
				' The selection dialog is skipped in correct-and-reconstruct mode, so the existing
				' checkbox states in scanArray decide which scans run.
				If Not (m_bCorrectAndReconstruct) Then
					If gEvolverLog.iNumberOfScans > 1 Then
						' The count is inclusive; for example, start 1 and end 360 give 360
						' acquisitions.
						gCorrectionStitchForm.SetNumberOfAcqs(gEvolverLog.iEndNumber - gEvolverLog.iStartNumber + 1)
						gCorrectionStitchForm.SetNumberOfScans(gEvolverLog.iNumberOfScans, True)
						
						gLogging.Write("10020: Call gCorrectionStitchForm.ShowDialog()", 0)
						
						gCorrectionStitchForm.ShowDialog()
						System.Windows.Forms.Application.DoEvents()
						
						If gCorrectionStitchForm.Status = "Cancel" Or gCorrectionStitchForm.iNumberOfScansToCorrect = 0 Then
							Exit Sub
						End If
					End If
				End If
				
				' The checked scans are counted first so the loop can tell which one is the last.
				Dim iScan As Integer = 0
				Dim iNumberOfScansSelected As Integer = 0
				For iMainScanLoop = 1 To gEvolverLog.iNumberOfScans
					If gCorrectionStitchForm.scanArray(iMainScanLoop).Checked = True Then
						iNumberOfScansSelected = iNumberOfScansSelected + 1
					End If
				Next iMainScanLoop
				
				' Launch!
				For iMainScanLoop = 1 To gEvolverLog.iNumberOfScans
					If m_bStopCorrection = False Then
						FIL1 = New System.IO.FileInfo(gstrEvolverLogPathAndFileName)
						' The scan number replaces the log's folder name under the same parent: a
						' log at A\1\name gives A\3\name for scan 3.
						gstrLaunch = FIL1.Directory.Parent.FullName & "\" & iMainScanLoop & "\" & FIL1.Name
						If gCorrectionStitchForm.scanArray(iMainScanLoop).Checked = True Then
							iScan = iScan + 1
							lblStatusLabel.Text = "Correction Status - " & iScan & " of " & gCorrectionStitchForm.iNumberOfScansToCorrect
							m_bCommandLineLaunch = True
							
							gLogging.Write("10020: gstrLaunch = " & gstrLaunch, 0)
							gLogging.Write("10025: m_bCommandLineLaunch = " & m_bCommandLineLaunch, 0)
							
							cmdLoadScan_Click(Nothing, Nothing)
							
							' Only the last selected scan gets bCOR true; with scans 2 and 4
							' checked, scan 2 gets false and scan 4 gets true.
							If iNumberOfScansSelected = iScan Then
								ImageCorrection.bCOR = System.Convert.ToSByte(True)
							Else
								ImageCorrection.bCOR = System.Convert.ToSByte(False)
							End If
							
							cmdCorrect_Click(Nothing, Nothing)
						End If
					End If
				Next iMainScanLoop
				
				' Restores the launch path to the log saved on entry and loads it again.
				gstrLaunch = strEvolverLogPathAndFileName
				m_bCommandLineLaunch = True
				
				gLogging.Write("10050: gstrLaunch = " & gstrLaunch, 0)
				gLogging.Write("10055: m_bCommandLineLaunch = " & m_bCommandLineLaunch, 0)
				
				cmdLoadScan_Click(Nothing, Nothing)
			Else
				' A log with one scan or fewer goes straight to the ordinary correction handler.
				cmdCorrect_Click(eventSender, eventArgs)
			End If
			
			Beep()
		End If
		
	End Sub
End Class
