Imports CookComputing.XmlRpc
Friend Class MainForm
	Inherits System.Windows.Forms.Form
	Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
	
	Private Declare Function vffAppend16BitFiles Lib "VFFUtils.dll" (ByVal strMergedFile As String, ByVal strAppendToFileName As String, ByVal strAppendToEndFileName As String) As Integer
	Private Declare Function vffAppendMany16BitFiles Lib "VFFUtils.dll" (ByVal strMergedFile As String, ByVal strFileNameBase As String, ByRef iStart As Short, ByRef iEnd As Short) As Integer
	Private Declare Function vffAppendFiles Lib "VFFUtils.dll" (ByVal strMergedFile As String, ByVal strFileNameBaseSpec As String, ByRef iStart As Short, ByRef iEnd As Short) As Integer
	
	Private Shared m_vb6FormDefInstance As MainForm
	Private Shared m_InitializingDefInstance As Boolean
	
	''' <summary>
	''' Stays Nothing if creating the proxy failed in MainForm_Load.
	''' </summary>
	Private gClient As ReconServerProxy 'ActiveX object ReconServerClient
	''' <summary>
	''' Handle of the current server job, or -1 while a job runs locally; used by cmdStop_Click.
	''' </summary>
	Private giReconHandle As Short
	Private gstrLaunch As String
	Private gbUseTORBETORBeamServer As Boolean
	Private gbReconstructionStopped As Boolean
	
	''' <summary>
	''' While True, Timer1 does not change the Start button.
	''' </summary>
	Private gbRunning As Boolean = False
	Private LastWriteTime As Date
	Private gsQueueFileName As String = "C:\Program Files\TORBETOR\TORBETORBeam\Queue.txt"
	
	Const ForReading As Short = 1, ForWriting As Short = 2, ForAppending As Short = 8
	Dim gFileSystem As Object
	
	Private Structure VolumeReconInfo
		Dim iCPUs As Short
		'(i.e., for single-CPU reconstruction, = 1; for dual-CPU reconstruction, = 2)
        Dim iIterations As Short
        'Number of algorithm iterations used in reconstruction (used for file decoding)
        Dim iNumCommandLines As Short
        'iNumCommandLines = iIterations * iCPUs
        Dim sHostName As String
        '"localhost" or "remotehost"
        Dim iPortNumber As Short
        'XML-RPC port number
        Dim sCommandLines() As String
        'array containing each command line
        Dim sVolumeFileName As String
        'pathname to 3-digit VFF output file containing reconstructed volume
        Dim bSkip As Boolean
        'bSkip is a flag, as follows:
        '   bkip = 0, execute command line
        '   bSkip = 1, do not execute command line
        Dim bDOS_BOX As Boolean
        'Execute changes from default settings and/or process volume entirely in DOS box
    End Structure
	Private ReconInfo() As VolumeReconInfo
	
	''' <summary>
	''' Set by cmdStop_Click and checked between steps of the running batch.
	''' </summary>
	Private gbStopNow As Boolean
	Private gbStopHasBeenSent As Boolean
	
	<STAThread()> Public Shared Sub Main()
		System.Windows.Forms.Application.Run(New MainForm())
	End Sub
	
	Public Sub New()
		MyBase.New()
		' The first form created becomes the default instance only when it is the start-up form
		' type, or when DefInstance itself is creating it.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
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
	
	Public Shared Property DefInstance() As MainForm
		Get
			' A disposed default instance is replaced by a new, empty form.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New MainForm()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As MainForm)
			m_vb6FormDefInstance = Value
		End Set
	End Property
	
	Private Sub CreateMyToolTip()
		Dim objToolTip As New ToolTip(components)
		With objToolTip
			.AutoPopDelay = 5000
			.InitialDelay = 1000
			.ReshowDelay = 500
			.ShowAlways = True
			
			'Force the ToolTip text to be displayed whether or not the form is active
			
			'Set up the ToolTip text for various objects:
			.SetToolTip(cmdStart, "Click here to start batch reconstruction")
			.SetToolTip(cmdStop, "Click here to stop batch reconstruction")
			.SetToolTip(cmdRemoveItem, "Click here to remove a selected job")
			.SetToolTip(cmdRemoveAll, "Click here to remove all jobs")
			.SetToolTip(cmdQuit, "Click here to quit the application")
		End With
	End Sub
	
	Private Sub cmdRemoveItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemoveItem.Click
		Dim strLine1 As String
		Dim strLine2 As String
		Dim Input As System.IO.TextReader
		Dim Output As System.IO.StreamWriter
		Dim iFileNumber As Short
		Dim iFileNumberToRemove As Short
		Dim j As Short
		On Error Resume Next
        Dim LBIdx As Short = 0
		If ReconInfo Is Nothing Then
			Exit Sub
		Else
			If lstQueue.Items.Count = 0 Then
				Exit Sub
			End If
		End If
		
		Dim iNumVolumes As Short
		iNumVolumes = UBound(ReconInfo)
		iFileNumberToRemove = lstQueue.SelectedIndex
		
		
		'Mark all lines that are going to be skipped
        For iFileNumber = 0 To UBound(ReconInfo)
            While ReconInfo(iFileNumber).bSkip
                iFileNumber = iFileNumber + 1
            End While
            If LBIdx = lstQueue.SelectedIndex Then
                'This line must be skipped
                ReconInfo(iFileNumber).bSkip = True
                Exit For
            End If
            LBIdx = LBIdx + 1
        Next
		'This line must be skipped
		lstQueue.Items.RemoveAt(lstQueue.SelectedIndex)
		
		
		'Save updated list to queue file
		
		Dim strTemp As String
		' The queue is read back from a copy ending in "~", so the original can be overwritten in
		' place.
		strTemp = gsQueueFileName & "~"
		System.IO.File.Copy(gsQueueFileName, strTemp)
		
		'Open the source file for reading:
		Input = System.IO.File.OpenText(strTemp)
		'Instantiate the destination file for writing:
		Output = New System.IO.StreamWriter(gsQueueFileName)
		
		' Each job is taken as a header line followed by its iNumCommandLines command lines.
		' All iNumVolumes + 1 jobs are copied except the one at the selected list position.
		For iFileNumber = 0 To iNumVolumes
			strLine1 = Input.ReadLine
			If iFileNumber <> iFileNumberToRemove Then
				Output.WriteLine(strLine1)
			End If
			For j = 1 To ReconInfo(iFileNumber).iNumCommandLines
				strLine2 = Input.ReadLine
				If iFileNumber <> iFileNumberToRemove Then
					Output.WriteLine(strLine2)
				End If
			Next
		Next 
		
		Input.Close()
		Output.Close()
		System.IO.File.Delete(strTemp)
		
		
        ' An empty list deletes the queue file, and Timer1 then disables Start.
        If lstQueue.Items.Count = 0 Then
            System.IO.File.Delete(gsQueueFileName)
        End If
		
	End Sub
	
	
	Private Sub MainForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		'Instantiate the ActiveX object ReconServerClient
		Try
			gClient = New ReconServerProxy
		Catch ex As Exception
			MsgBox("Cannot find required ActiveX object ReconServerClient." & vbNewLine & _
			 "Please contact eXplore software support.", MsgBoxStyle.Exclamation, "Error")
        End Try

        'Get the LastWriteTime of the Queue file
        LastWriteTime = Now
        Try
            ' The write time is recorded before LoadQueue, so the first timer tick reloads only if
            ' the file changes afterwards.
            LastWriteTime = IO.File.GetLastWriteTime(gsQueueFileName)
        Catch ex As Exception
            'This file doesn't exist
        End Try

		'Load the text file containing the queue
		LoadQueue()
		
		'Create the form's ToolTip
        CreateMyToolTip()
	End Sub
	
	''' <summary>
	''' Header format is "CPUs iterations volume" (three fields, always run locally) or "CPUs
	''' iterations host port volume". It is followed by CPUs × iterations command lines. Example: "2
	''' 3 host 8080 vol" is followed by 6 lines. Rows are appended to lstQueue, so callers clear the
	''' list first.
	''' </summary>
	Private Sub LoadQueue()
		' A missing queue file leaves vFileSystemObject as Nothing, which is reported below as an
		' empty queue.
		On Error Resume Next
		
		Dim i As Object
		Dim sLine As String
		Dim vSplitAtSpaces As Object
		Dim iVolume As Short
		Dim iLine As Object
		Dim j As Object
		Dim vFileSystemObject As Object
        Dim vQueueFileName As String
		
		gFileSystem = CreateObject("Scripting.FileSystemObject")
		
        'Look up the Queue file name in the registry
        'Demands Registry permissions 
        Dim objKey As Microsoft.Win32.RegistryKey
        ' A registry value, when present, replaces the default queue path. A missing key or value
        ' keeps the default.
        objKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Recon", False) 'Read-only access to key

        If objKey Is Nothing Then
            'The Recon SW version must be no longer than 1.93
        Else
            vQueueFileName = objKey.GetValue("QueueFileName")
            objKey.Close()
            If Not (vQueueFileName Is Nothing) Then
                gsQueueFileName = vQueueFileName
            End If
        End If
		
		'Read lines from queue file until no lines remain
        vFileSystemObject = gFileSystem.OpenTextFile(gsQueueFileName, ForReading)

        If IsNothing(vFileSystemObject) Then
            MsgBox("The are no reconstruction jobs in the Queue.", MsgBoxStyle.Information, "eXplore Reconstruction Job Manager")
        Else
            Do While Not (vFileSystemObject.AtEndOfStream)
                sLine = vFileSystemObject.ReadLine
                vSplitAtSpaces = Split(sLine, " ")
                ' The first header resets the array, so a reload drops all earlier jobs and their
                ' bSkip flags.
                If iVolume = 0 Then
                    ReDim ReconInfo(0)
                Else
                    ReDim Preserve ReconInfo(UBound(ReconInfo) + 1)
                End If
                ' Three fields mean there is no host or port. sHostName stays empty and the job
                ' always runs through the command-line engine.
                If UBound(vSplitAtSpaces) = 2 Then
                    ReconInfo(iVolume).iCPUs = CShort(vSplitAtSpaces(0))
                    ReconInfo(iVolume).iIterations = CShort(vSplitAtSpaces(1))
                    ReconInfo(iVolume).iNumCommandLines = CShort(vSplitAtSpaces(0)) * CShort(vSplitAtSpaces(1))
                    ReconInfo(iVolume).bSkip = False
                    ReconInfo(iVolume).bDOS_BOX = True
                    If ReconInfo(iVolume).iCPUs = CDbl("2") Then
                        ReconInfo(iVolume).sVolumeFileName = vSplitAtSpaces(2)
                        lstQueue.Items.Add(ReconInfo(iVolume).sVolumeFileName & ".vff") 'Add folder
                    Else
                        ReconInfo(iVolume).sVolumeFileName = vSplitAtSpaces(2)
                        lstQueue.Items.Add(ReconInfo(iVolume).sVolumeFileName) 'Add folder
                    End If
                Else
                    ReconInfo(iVolume).iCPUs = CShort(vSplitAtSpaces(0))
                    ReconInfo(iVolume).iIterations = CShort(vSplitAtSpaces(1))
                    ReconInfo(iVolume).iNumCommandLines = CShort(vSplitAtSpaces(0)) * CShort(vSplitAtSpaces(1))
                    ReconInfo(iVolume).sHostName = Trim(vSplitAtSpaces(2))
                    ' A port above 32767 does not fit the Short. The error is ignored here and the
                    ' port stays 0.
                    ReconInfo(iVolume).iPortNumber = vSplitAtSpaces(3)
                    ReconInfo(iVolume).bSkip = False
                    ' Only "localhost", in any case, forces local command lines. Any other host
                    ' uses the server whenever SetupXMLRPC finds one.
                    If LCase(Trim(vSplitAtSpaces(2))) = "localhost" Then
                        ReconInfo(iVolume).bDOS_BOX = True
                    Else
                        ReconInfo(iVolume).bDOS_BOX = False
                    End If
                    If ReconInfo(iVolume).iCPUs = CShort("2") Then
                        ReconInfo(iVolume).sVolumeFileName = vSplitAtSpaces(4)
                        lstQueue.Items.Add(ReconInfo(iVolume).sVolumeFileName & ".vff")
                    Else
                        ReconInfo(iVolume).sVolumeFileName = vSplitAtSpaces(4)
                        lstQueue.Items.Add(ReconInfo(iVolume).sVolumeFileName)
                    End If
                End If

                'Save each command line from queue file into this volume's array element
                ReDim ReconInfo(iVolume).sCommandLines(ReconInfo(iVolume).iNumCommandLines - 1)
                ' The next header is expected right after these N lines, so a wrong count
                ' misaligns every following job.
                For j = 1 To ReconInfo(iVolume).iNumCommandLines
                    ReconInfo(iVolume).sCommandLines(j - 1) = vFileSystemObject.ReadLine
                Next j
                iVolume = iVolume + 1
            Loop

            vFileSystemObject.Close()
        End If
	End Sub
	
	''' <summary>
	''' Returns 1 for localhost, 2 for another host, or 3 when only local command lines can be used.
	''' It also sets gbUseTORBETORBeamServer.
	''' </summary>
	Function SetupXMLRPC(ByRef sHostName As String, ByRef iPortNum As Short) As Short
        On Error GoTo errorhandler
		
		gbUseTORBETORBeamServer = True 'assumes the reconstruction server will be found
		Dim objMessage As New frmMessage
		frmMessage.DefInstance.Text = "Message"
		frmMessage.DefInstance.lblOne.Text = "Searching for server..."
		frmMessage.DefInstance.lblTwo.Text = "Please wait."
		frmMessage.DefInstance.Show()
        ' Lets the message window paint before the blocking server call.
        System.Windows.Forms.Application.DoEvents()
		
		Dim strHostName As String
		If sHostName = "localhost" Then
			SetupXMLRPC = 1 'Initially assume localhost exists
			strHostName = "localhost"
		Else
			SetupXMLRPC = 2 'Initially assume remotehost exists
			strHostName = "remotehost"
		End If
		
		gClient.Url = ("http://" & sHostName & ":" & iPortNum)
		
		Dim strServerVersion As String
		strServerVersion = gClient.getServerVersion
		If CDbl(strServerVersion) < 0 Then
			'TORBETORBeam.exe has no XML-RPC server
			gbUseTORBETORBeamServer = False
			SetupXMLRPC = 3 'Use DOS box only
		End If
		
		frmMessage.DefInstance.Close()
		Exit Function
		
errorhandler: 
        Dim strMessage As String
        ' For this error number only, a failed remote host is retried once on localhost with the
        ' same port. Resume re-runs the statement that raised the error with the new URL, and a
        ' second failure then takes the localhost branch. Any other error falls back to local
        ' command lines.
        If Err.Number = &H8000FFFF Then
            If strHostName = "remotehost" Then
                strMessage = "The remote reconstruction server could not be found." & vbCrLf & vbCrLf
                strMessage = strMessage & "Host: " & sHostName & vbCrLf
                strMessage = strMessage & "Port:  " & iPortNum & vbCrLf
                System.Windows.Forms.Application.DoEvents()
                strHostName = "localhost"
                gClient.Url = ("http://localhost:" & iPortNum)
                Resume
            End If
            If strHostName = "localhost" Then
                strMessage = "The local reconstruction server could not be found." & vbCrLf & vbCrLf
                strMessage = strMessage & "Host: localhost" & vbCrLf
                strMessage = strMessage & "Port:  " & iPortNum & vbCrLf & vbCrLf
                strMessage = strMessage & "The DOS box method will be used."
                System.Windows.Forms.Application.DoEvents()

                gbUseTORBETORBeamServer = False
            End If
        Else
            gbUseTORBETORBeamServer = False
        End If
        ' Any path that reaches here uses local command lines only.
        SetupXMLRPC = 3 'Use DOS box only

        frmMessage.DefInstance.Close()

	End Function
	
	Private Sub cmdStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStart.Click
		Dim iDestination As Short
        Dim iSourceVolume() As Short = New Short(2) {}
		Dim iDestinationVolume() As Short = New Short(2) {}
		Dim iDestinationFrame() As Short = New Short(1) {}
		Dim iSourceFrame() As Short = New Short(1) {}
		Dim vSplit As Object
		Dim i As Short
		
        gbRunning = True
        '----------------------------
        'Pause before accessing files
        '----------------------------
        Sleep(250)
        cmdStart.Enabled = False
        cmdStop.Enabled = True

        iSourceVolume(0) = 1 'start slices at one
        iSourceVolume(1) = 1 'start slices at one
        iSourceVolume(2) = 1 'start slices at one
        iDestinationVolume(0) = 1 'start slices at one
        iDestinationVolume(1) = 1 'start slices at one
        iDestinationVolume(2) = 1 'start slices at one
        iDestinationFrame(0) = 1 'start slices at one
        iDestinationFrame(1) = 1 'start slices at one
        iSourceFrame(0) = 1 'start slices at one
        iSourceFrame(1) = 1 'start slices at one

        gbStopHasBeenSent = False
        gbStopNow = False

        ' UBound on an unfilled array raises an error, which is used here to detect an empty
        ' queue.
        On Error Resume Next
        Err.Clear()
        Dim iNumVolumes As Short = UBound(ReconInfo)
        If Err.Number <> 0 Then
            MsgBox("There are no jobs in the Queue.", MsgBoxStyle.Information, "Reconstruction Job Manager")
            cmdStart.Enabled = True
            cmdStop.Enabled = False
            gbRunning = False
            Return
        End If
		
		' Errors after this point are raised normally again.
		On Error GoTo 0
		
		If MsgBox("Ensure that there is enough disk space before beginning." & vbCrLf & "Click OK to begin.", MsgBoxStyle.OKCancel + MsgBoxStyle.Exclamation, "Warning") = MsgBoxResult.Cancel Then
			cmdStart.Enabled = True
			cmdStop.Enabled = False
			gbRunning = False
			Exit Sub
		End If
		
		Dim strMergedFile As String
		Dim strMetaOutputFilesOnly As String
		Dim strMetaOutputFilesWF As String
		Dim strMetaOutputFilesWA As String
		Dim strMergedFileWF, strMergedFileWA As String
		Dim strAppendToEnd As String
		Dim strAppendToFileName As String
		Dim iStartDistance, iEndDistance As Short
		
		Dim m As Integer
		Dim iVolume As Short
		Dim iMetaLine As Short
		For iVolume = 0 To iNumVolumes
			' Called for every job, so gbUseTORBETORBeamServer is set again before each one.
			SetupXMLRPC(ReconInfo(iVolume).sHostName, ReconInfo(iVolume).iPortNumber)
			
			lstQueue.SelectedIndex = iVolume
			' The server path needs both a reachable server and a non-local host. Otherwise the
			' command lines run locally.
			If gbUseTORBETORBeamServer And Not ReconInfo(iVolume).bDOS_BOX Then
				'Execute the first meta command line to start jobs in background
				'On the Server, Return1 = the ReconHandle so all future meta commands can operate on the appropriate reconstruction job.
				
				txtCurrentProcess.Text = ReconInfo(iVolume).sVolumeFileName
				Dim lngReconHandle As Integer
				' Only the first command line is sent to the server. A handle of -1 ends the whole
				' run.
				lngReconHandle = gClient.startReconstruction(ReconInfo(iVolume).sCommandLines(0))
				If lngReconHandle = -1 Then
					'Enable controls when recon has stopped.
					cmdStart.Enabled = True
					cmdStop.Enabled = False
					gbRunning = False
					Exit Sub
				End If
				
				'Store ReconHandle for cmdStop
				giReconHandle = lngReconHandle
				iMetaLine = lngReconHandle
				Dim strCurrentStep As String
				Do 
					Dim Return0 As Object
					Return0 = gClient.getJobStatus(giReconHandle)
					' A numeric first element ends the whole run. Otherwise element 0 is the step
					' name and element 1 a fraction scaled to percent; for example, 0.42 shows 42
					' %.
					If IsNumeric(Return0(0)) Then
						cmdStart.Enabled = True
						cmdStop.Enabled = False
						gbRunning = False
						Exit Sub
					End If
					ImageCorrection_UpdateCaptureProgress(CInt(CDbl(Return0(1)) * 100))
					lblTimeRemaining.Text = gClient.getJobETA(giReconHandle)
					strCurrentStep = Return0(0)
					If strCurrentStep <> "done" Then
						lblStatusMessage.Text = strCurrentStep
					Else
						lblStatusMessage.Text = "Finished"
					End If
					
					' The stop request is sent at most once from this loop. The outer loop then
					' also ends, so no further jobs start.
					If gbStopNow Then
						If Not (gbStopHasBeenSent) Then
							lngReconHandle = gClient.stopReconstruction(giReconHandle)
						End If
						gbStopHasBeenSent = True
						lblStatusMessage.Text = ""
						Exit Do
					End If
					Sleep(398)
				Loop While LCase(strCurrentStep) <> "done"
				If gbReconstructionStopped Then
					lblStatusMessage.Text = "Reconstruction has been stopped"
				End If
			Else
				'Regular DOS box method
				giReconHandle = -1
				If Not (ReconInfo(iVolume).bSkip) Then
					Dim iNumIterationsTimesNumCPUs As Short
					' One CPU steps through the lines one at a time. Any other CPU count steps in
					' pairs, and both lines of a pair run side by side.
					If ReconInfo(iVolume).iCPUs = 1 Then
						iNumIterationsTimesNumCPUs = 1
						txtCurrentProcess.Text = ReconInfo(iVolume).sVolumeFileName
					Else
						iNumIterationsTimesNumCPUs = 2
						txtCurrentProcess.Text = ReconInfo(iVolume).sVolumeFileName & ".vff"
					End If
					For iMetaLine = 0 To UBound(ReconInfo(iVolume).sCommandLines) Step iNumIterationsTimesNumCPUs
                        System.Windows.Forms.Application.DoEvents()

                        If gbStopNow Then
                            Exit For
                        End If

                        Dim strEVSBEAM1Filename As String
                        Dim strEVSBEAM2Filename As String
                        strEVSBEAM1Filename = System.IO.Path.GetTempFileName
                        strEVSBEAM2Filename = System.IO.Path.GetTempFileName

                        If iNumIterationsTimesNumCPUs = 1 Then
                            'For one-CPU recon, run TorbetorBeam in the background
                            Dim Output1 As Object
                            Output1 = gFileSystem.OpenTextFile(strEVSBEAM1Filename, ForWriting, True)
                            Output1.WriteLine(ReconInfo(iVolume).sCommandLines(iMetaLine))
                            Output1.Close()

                            Dim strFirstMetaCommand As String
                            ' The engine is started from the application's folder. Each command
                            ' line is passed through its own temporary file with -F.
                            strFirstMetaCommand = Compatibility.VB6.GetPath & "\evsbeam.exe -F """ & strEVSBEAM1Filename & """"
                            ExecuteCommand.ExecCmd(strFirstMetaCommand)
                            System.IO.File.Delete(strEVSBEAM1Filename)
                            System.IO.File.Delete(strEVSBEAM2Filename)
                        End If

                        If iNumIterationsTimesNumCPUs = 2 Then
                            'Create a text file containing the first line of the pair and the second line of the pair,
                            'The last line in this text file should be the End command for the second line.
                            Dim Output1 As Object
                            Output1 = gFileSystem.OpenTextFile(strEVSBEAM1Filename, ForWriting, True)
                            Output1.WriteLine(ReconInfo(iVolume).sCommandLines(iMetaLine))
                            Output1.Close()
                            Dim Output2 As Object
                            Output2 = gFileSystem.OpenTextFile(strEVSBEAM2Filename, ForWriting, True)
                            Output2.WriteLine(ReconInfo(iVolume).sCommandLines(iMetaLine + 1))
                            Output2.Close()
                            Dim strFirstMetaCommand As String
                            strFirstMetaCommand = Compatibility.VB6.GetPath & "\evsbeam.exe -F """ & strEVSBEAM1Filename & """"
                            Dim strSecondMetaCommand As String
                            strSecondMetaCommand = Compatibility.VB6.GetPath & "\evsbeam.exe -F """ & strEVSBEAM2Filename & """"
                            ExecuteCommand.Exec2Cmds(strFirstMetaCommand, strSecondMetaCommand)
                            System.IO.File.Delete(strEVSBEAM1Filename)
                            System.IO.File.Delete(strEVSBEAM2Filename)

                            ' Each flag's value is the next space-separated token. A flag given as
                            ' the last token has no value and raises an error.
                            vSplit = Split(ReconInfo(iVolume).sCommandLines(iMetaLine), " ")
                            For i = 0 To UBound(vSplit)
                                If vSplit(i) = "-o" Then
                                    strMetaOutputFilesOnly = vSplit(i + 1)
                                ElseIf vSplit(i) = "-O" Then
                                    strMetaOutputFilesWF = vSplit(i + 1)
                                ElseIf vSplit(i) = "-c" Then
                                    iSourceVolume(0) = vSplit(i + 1)
                                ElseIf vSplit(i) = "-d" Then
                                    iSourceVolume(1) = vSplit(i + 1)
                                ElseIf vSplit(i) = "-e" Then
                                    iSourceVolume(2) = vSplit(i + 1)
                                ElseIf vSplit(i) = "-j" Then
                                    iDestinationFrame(0) = vSplit(i + 1)
                                ElseIf vSplit(i) = "-k" Then
                                    iDestinationFrame(1) = vSplit(i + 1)
                                End If
                            Next

                            ' In the second line of the pair, -o names the part appended at the
                            ' end and -O names its full output.
                            vSplit = Split(ReconInfo(iVolume).sCommandLines(iMetaLine + 1), " ")
                            For i = 0 To UBound(vSplit)
                                If vSplit(i) = "-o" Then
                                    strMetaOutputFilesWA = vSplit(i + 1)
                                ElseIf vSplit(i) = "-O" Then
                                    strMergedFileWA = vSplit(i + 1)
                                ElseIf vSplit(i) = "-c" Then
                                    iDestinationVolume(0) = vSplit(i + 1)
                                ElseIf vSplit(i) = "-d" Then
                                    iDestinationVolume(1) = vSplit(i + 1)
                                ElseIf vSplit(i) = "-e" Then
                                    iDestinationVolume(2) = vSplit(i + 1)
                                ElseIf vSplit(i) = "-j" Then
                                    iSourceFrame(0) = vSplit(i + 1)
                                ElseIf vSplit(i) = "-k" Then
                                    iSourceFrame(1) = vSplit(i + 1)
                                End If
                            Next

                            If gbStopNow Then
                                Exit For
                            End If

                            ' A merge happens only when both -O outputs exist. Otherwise the
                            ' pair's outputs are left in place.
                            If gFileSystem.FileExists(strMetaOutputFilesWF) And gFileSystem.FileExists(strMergedFileWA) Then
                                'Stitch volumes together to produce reconstructed volume in Dicom format
                                If ReconInfo(iVolume).iIterations > 1 Then
                                    ' Example: 2 CPUs and 3 iterations give 6 lines run as pairs
                                    ' (0,1), (2,3) and (4,5), merged into vol.0.vff, vol.1.vff and
                                    ' vol.2.vff.
                                    strMergedFile = ReconInfo(iVolume).sVolumeFileName & "." & iMetaLine / 2 & ".vff"
                                Else
                                    strMergedFile = ReconInfo(iVolume).sVolumeFileName & ".vff"
                                End If

                                ' The first part and the appended part are joined, in that order,
                                ' into strMergedFile.
                                If vffAppend16BitFiles(strMergedFile, strMetaOutputFilesOnly, strMetaOutputFilesWA) = 0 Then

                                    'Delete unnecessary tempfiles
                                    On Error Resume Next
                                    DeleteFile(strMetaOutputFilesWF, True)
                                    On Error Resume Next
                                    DeleteFile(strMergedFileWA, True)
                                    On Error Resume Next
                                    DeleteFile(strMetaOutputFilesOnly, True)
                                    On Error Resume Next
                                    DeleteFile(strMetaOutputFilesWA, True)
                                    On Error GoTo 0
                                End If
                            End If
                        End If
                    Next
                End If
            End If
			' A stop ends the whole queue, not just the current job.
			If gbStopNow = True Then
				Exit For
			End If
		Next
		
		cmdStart.Enabled = True
		cmdStop.Enabled = False
		
		txtCurrentProcess.Text = "Finished"
		gbRunning = False
	End Sub
	
	Private Sub cmdRemoveAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemoveAll.Click
		Dim iFileNumber, iEnd As Short
		
		Select Case MsgBox("Click OK to remove all jobs permanently.", MsgBoxStyle.OKCancel + MsgBoxStyle.Critical, "Remove all jobs?")
			Case MsgBoxResult.OK
				On Error Resume Next
				DeleteFile(gsQueueFileName, True)
				' The count is read once, so repeatedly removing row 0 empties the list.
				For iEnd = 0 To (lstQueue.Items.Count - 1)
					lstQueue.Items.RemoveAt(0) 'This line must be removed
				Next 
				
		End Select
	End Sub
	
	''' <summary>
	''' This handler runs during a batch only when DoEvents pumps messages inside cmdStart_Click,
	''' because that handler holds the UI thread.
	''' </summary>
	Private Sub cmdStop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStop.Click
		Dim rc As Integer 'return code
        Dim vReturn As Object
		gbStopNow = True
		cmdStop.Enabled = False
		DefInstance.Text = "Reconstruction Job Manager"
		' Without a server, local jobs stop only through the gbStopNow checks between command
		' lines.
		If gbUseTORBETORBeamServer And giReconHandle <> -1 Then
			rc = gClient.stopReconstruction(giReconHandle)
		End If
		lblStatusMessage.Text = ""
		ProgressBar.Value = 0
		lblPercentDone.Text = "0 %"
	End Sub
	
	Private Sub MainForm_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		On Error Resume Next
		
	End Sub
	
	Private Sub cmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQuit.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' Values outside the bar's range are ignored; for example, 150 leaves the bar unchanged and no
	''' DoEvents runs. While a stop is pending, no progress is shown at all.
	''' </summary>
	Private Sub ImageCorrection_UpdateCaptureProgress(ByVal lPercentDone As Integer)
		If gbStopNow = True Then
			DefInstance.Text = "Stopping  - Reconstruction Job Manager"
			Exit Sub
		End If
		If (lPercentDone >= ProgressBar.Minimum) And (lPercentDone <= ProgressBar.Maximum) Then
			ProgressBar.Value = lPercentDone
			lblPercentDone.Text = lPercentDone & " %"
			DefInstance.Text = lPercentDone & " % - Reconstruction Job Manager"
            ' In the server polling loop this is the only place messages are pumped, so a Stop
            ' click is handled here.
            System.Windows.Forms.Application.DoEvents()
        End If
	End Sub
	
	Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Starting from the old value means a failed read looks unchanged and does not trigger a
        ' reload.
        Dim NewWriteTime As Date = LastWriteTime
        Err.Clear()
        On Error Resume Next
        NewWriteTime = IO.File.GetLastWriteTime(gsQueueFileName)
		
        If Not (gbRunning) Then

            If Err.Number = 0 And IO.File.Exists(gsQueueFileName) Then
                'This file exists. Enable cmdStart
                If cmdStart.Enabled = False And cmdStop.Enabled = False Then
                    cmdStart.Enabled = True
                End If
            Else
                'This file no longer exists
                If cmdStart.Enabled Then
                    cmdStart.Enabled = False
                End If
            End If
        End If
		
		If gbRunning Then
			Exit Sub
		End If
		
		If NewWriteTime.CompareTo(LastWriteTime) = 0 Then
			'The time has not changed
			Exit Sub
		End If
		'The time has changed; update the file and the queue has been updated
		LastWriteTime = NewWriteTime
		
		Dim iIndex As Integer
		' The count is fixed when the loop starts, and removing row 0 each time clears every row.
		For iIndex = 0 To lstQueue.Items.Count - 1
			lstQueue.Items.RemoveAt(0)
		Next 
		
		' cmdRemoveItem rewrites the queue file, which changes its write time, so the next tick
		' reloads from the file and every bSkip flag starts again as False.
		LoadQueue()
	End Sub
	
    Private Sub lblProcessing_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblProcessing.DoubleClick
        ' The path is quoted so spaces survive. Saved edits change the write time, and Timer1
        ' reloads the queue.
        Call Shell("Notepad.exe """ & gsQueueFileName & """", AppWinStyle.NormalFocus)
    End Sub
End Class
