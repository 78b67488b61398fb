' Startup form that checks for a running copy, resolves the data, application and protocol folders
' from the registry (asking the user for a data drive and writing defaults back when needed), and
' then routes the session. With an "automatic" command-line argument it feeds the subject ID and
' description from the AutoLoader key straight into the subject, description and acquisition forms
' and ends the process. Otherwise the buttons hand control to the new-subject or existing-subject
' dialog, open the help file or quit. Paths read here are stored in shared globals for the other
' forms to use.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmChoice
	Inherits System.Windows.Forms.Form

	Private Const ERROR_KEY_DOES_NOT_EXIST As Integer = 35006
	Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpszOp As String, ByVal lpszFile As String, ByVal lpszParams As String, ByVal lpszDir As String, ByVal FsShowCmd As Integer) As Integer
	Private Declare Function GetDesktopWindow Lib "user32" () As Integer

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As frmChoice
	Private Shared m_InitializingDefInstance As Boolean

	''' <summary>
	''' Returns a shared instance, building a new form on first use or after the previous one was
	''' disposed, so callers always get a usable form.
	''' </summary>
	Public Shared Property DefInstance() As frmChoice
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmChoice()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmChoice)
			m_vb6FormDefInstance = Value
		End Set
	End Property

	''' <summary>
	''' Entry point that runs this form on a single-threaded apartment thread, which Windows Forms
	''' and the shell calls need.
	''' </summary>
	<System.STAThread()> Public Shared Sub Main()
		Application.Run(New frmChoice())
	End Sub
#End Region

	Private Sub frmChoice_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Dim KeyCheck As Microsoft.Win32.RegistryKey
		Dim AcqKey As Microsoft.Win32.RegistryKey
		Dim ALKey As Microsoft.Win32.RegistryKey
		Dim bDataFound, bAppFound, bProtocolFound As Boolean
		Dim objDir As System.IO.DirectoryInfo
		Dim arrArguments() As String
		Dim nArg As Integer
		Dim strDescription As String

		KeyCheck = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Evolver", True)
		AcqKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
		ALKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\AutoLoader", True)
		' From this statement on, a failing statement is skipped and the next one runs. The three
		' key openings above are not covered.
		On Error Resume Next

		gLogging.Write("100000: --- frmChoice_Load() -----", 0)

		Me.Text = "WELVIVEX eXplore Scan Control"
		lblAppName.Text = "Scan Control"

		InitializeScannerParams()

		' A result above one is treated as a second instance, so this copy closes and releases its
		' keys before leaving.
		If modListNT.IsProgramRunning(VB6.GetEXEName()) > 1 Then
			MsgBox("WELVIVEX eXplore Scan Control is already running.", MsgBoxStyle.OkOnly, "WELVIVEX eXplore Scan Control")
			Me.Close()
			KeyCheck.Close()
			AcqKey.Close()
			ALKey.Close()
			Exit Sub
		End If

		' During initialization, increment the scan count
		giNumberOfScansCompleted = giNumberOfScansCompleted + 1

		' Initialize path globals
		InitializeGlobals()

		' Creates the Evolver key on first run so the values set below have somewhere to go.
		If KeyCheck Is Nothing Then
			KeyCheck = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\\GEMS\\Evolver")
		End If

		bDataFound = False
		bAppFound = False
		bProtocolFound = False

		' If DataPath is missing it reads as the text "empty", not an empty string. The directory
		' check below is what sends that case to the prompt.
		gstrDataPath = CStr(KeyCheck.GetValue("DataPath", "empty"))
		gLogging.Write("100010: Data path = " & gstrDataPath, 0)
		If gstrDataPath <> "" Then
			bDataFound = True
		End If

		gstrAppPath = CStr(KeyCheck.GetValue("AppPath", ""))
		gLogging.Write("100015: App path = " & gstrAppPath, 0)
		If gstrAppPath <> "" Then
			bAppFound = True
		End If

		gstrProtocolPath = CStr(KeyCheck.GetValue("ProtocolPath", ""))
		gLogging.Write("100020: Protocol path = " & gstrProtocolPath, 0)
		If gstrProtocolPath <> "" Then
			bProtocolFound = True
		End If

		objDir = New System.IO.DirectoryInfo(gstrDataPath)

		' A missing or non-existent data folder asks the user for a drive. Cancelling quits.
		' Otherwise, for example, drive "d:" becomes "D:\" plus the fixed data folder name, which
		' is saved and created.
		If bDataFound = False Or objDir.Exists = False Then
			If objDir.Exists = False Then
				MsgBox(gstrDataPath & " could not be found." & vbCrLf & "Choose a new data directory.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, vbNullString)
			End If
			VB6.ShowForm(AskWhereToSaveData.DefInstance, VB6.FormShowConstants.Modal, Me)
			If Len(Trim(AskWhereToSaveData.DefInstance.m_strSelectedDrive)) = 0 Then
				' Goes through the quit handler, so the close is logged the same way as a button
				' press.
				Call cmdQuit_Click(cmdQuit, New System.EventArgs())
				KeyCheck.Close()
				AcqKey.Close()
				ALKey.Close()
				Exit Sub
			Else
				gstrDataPath = UCase(AskWhereToSaveData.DefInstance.m_strSelectedDrive) & "\eXplore_Data"
				AskWhereToSaveData.DefInstance.Close()
				KeyCheck.SetValue("DataPath", gstrDataPath)

				' Create the folder since it did not exist
				CreateFolder(gstrDataPath)
			End If
		End If

		' A missing AppPath falls back to the running executable's folder and is saved, so later
		' starts read it back.
		If bAppFound = False Then
			gstrAppPath = VB6.GetPath()
			KeyCheck.SetValue("AppPath", gstrAppPath)
		End If

		' Protocol path
		If bProtocolFound = False Then
			gstrProtocolPath = "C:\Program Files\GE Medical Systems\eXplore Utilities\Protocols"
			KeyCheck.SetValue("ProtocolPath", gstrProtocolPath)
		End If

		' Flushes so the defaults just written are committed before the key is released.
		KeyCheck.Flush()
		KeyCheck.Close()

		' Delete the ROI info from the registry so that we are starting new
		AcqKey.Close()
		' Reopens the Acquisition key writable and drops FluoroROI, so no ROI from an earlier scan
		' carries into this session.
		AcqKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
		AcqKey.DeleteSubKey("FluoroROI")
		AcqKey.Close()

		arrArguments = System.Environment.GetCommandLineArgs()

		' Starts at 1 because element 0 holds the executable path. The match ignores letter case.
		For nArg = 1 To arrArguments.Length - 1
			If arrArguments(nArg).ToLower = "automatic" Then
				gLogging.Write("100040: Automatic mode in use", 0)
				gbAutomatic = True

				gLogging.Write("100045: Subject ID = " & ALKey.GetValue("SubjectID", "Auto_Loader"), 0)
				' Uses "Auto_Loader" as the subject when the AutoLoader key has no SubjectID.
				Call frmSubjectID.DefInstance.cmdAcceptSub(ALKey.GetValue("SubjectID", "Auto_Loader"))

				strDescription = CStr(ALKey.GetValue("Description", ""))
				' An empty description falls back to "Vial #".
				If strDescription.Length = 0 Then
					strDescription = "Vial #"
				End If
				gLogging.Write("100050: Description = " & strDescription, 0)
				Call frmScanDescription.DefInstance.cmdAcceptSub(strDescription)

				gLogging.Write("100055: Reseting", 0)
				frmAcquisition.DefInstance.Reset()

				gLogging.Write("100060: Starting RunAutomatic", 0)
				frmAcquisition.DefInstance.RunAutomatic()

				gLogging.Write("100065: Done RunAutomatic", 0)

				ALKey.Close()

				gLogging.Write("100070: Closing form", 0)
				Me.Close()

				gLogging.Write("100075: End", 0)
				End
			End If
		Next nArg

		ALKey.Close()


	End Sub

	''' <summary>
	''' Opens the AutoLoader key read-only and returns its Description, or "Vial #" if there is
	''' none. The vial number is only written to the log.
	''' </summary>
	Private Function AL_GetScanDescription(ByVal iVial As Integer) As String

		Dim ALKey As Microsoft.Win32.RegistryKey
		Dim strDescription As String

		gLogging.Write("100100: --- AL_GetScanDescription(" & CStr(iVial) & ") -----", 0)


		ALKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\AutoLoader")

		strDescription = CStr(ALKey.GetValue("Description", "Vial #"))

		ALKey.Close()

		AL_GetScanDescription = strDescription

	End Function

	Private Sub cmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNew.Click
		gLogging.Write("100200: --- cmdNew_Click() -----", 0)
		' Hides the chooser while the modal dialog runs, then closes it once the dialog returns.
		Me.Hide()
		Call frmSubjectID.DefInstance.ShowDialog()
		Me.Close()
	End Sub

	Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
		gLogging.Write("100300: --- cmdAdd_Click() -----", 0)
		Me.Hide()
		Call frmSelectSubject.DefInstance.ShowDialog()
		Me.Close()
	End Sub

	Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click

		Dim AcqKey As Microsoft.Win32.RegistryKey
		Dim strInstallPath As String

		strInstallPath = ""
		gLogging.Write("100400: --- cmdNew_Click() -----", 0)

		AcqKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)

		' Without the Acquisition key or its InstallPath value, the help path stays empty and the
		' user gets an error message.
		If AcqKey Is Nothing = False Then
			strInstallPath = CStr(AcqKey.GetValue("InstallPath", ""))
		End If

		If strInstallPath = "" Then
			MsgBox("Unable to locate Help file", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Error")
		Else
			Dim iRetVal As Integer = 0
			Dim strCmd As String = ""
			Dim strMode As String = "Open"
			Dim strDir As String = "C:\"
			Dim strHelpFile As String = strInstallPath & "\\Evolver.chm"

			' Asks the shell to open the compiled help file from the install folder, with show
			' mode 1 and C:\ as the working folder.
			iRetVal = ShellExecute(GetDesktopWindow(), strMode, strHelpFile, strCmd, strDir, 1)
		End If

		' Close the registry key
		If AcqKey Is Nothing = False Then
			AcqKey.Close()
		End If

	End Sub

	Private Sub CmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQuit.Click
		gLogging.Write("100500: --- CmdQuit_Click() -----", 0)
		Me.Close()
	End Sub

End Class
