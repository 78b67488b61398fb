' Collects a subject identifier, files it as gstrSubjectID, and prepares the data folders before
' handing over to the scan description form. Keystrokes and text edits are filtered so the
' identifier stays usable as a folder name. Accepting creates the subject folder plus a numbered
' scan subfolder, hides this form while frmScanDescription runs modally, then closes. A shared
' default instance lets other code reach the form through DefInstance.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Reflection
Partial Friend Class frmSubjectID
	Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		' The first instance becomes the default only if DefInstance is building it or this form
		' is the program's entry point type; later instances leave the default alone.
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

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As frmSubjectID
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As frmSubjectID
		Get
			' A disposed default is replaced, so DefInstance never hands back a closed form.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmSubjectID()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmSubjectID)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region

	Private m_strPreviousSubjectID As String

	Private Declare Function ShellExecute Lib "shell32.dll"  Alias "ShellExecuteA"(ByVal hwnd As Integer, ByVal lpszOp As String, ByVal lpszFile As String, ByVal lpszParams As String, ByVal lpszDir As String, ByVal FsShowCmd As Integer) As Integer
	Private Declare Function GetDesktopWindow Lib "user32" () As Integer

	Private Sub cmdAccept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAccept.Click

		cmdAcceptSub()

		' cmdAcceptSub has already warned about an empty ID, so this check only keeps the form
		' open for another try.
		If Len(txtSubjectID.Text) < 1 Then
			Exit Sub
		End If

		' Hidden rather than closed so it stays alive while the dialog runs; it closes once the
		' dialog returns.
		Me.Hide()

		frmScanDescription.DefInstance.ShowDialog()

		Me.Close()
	End Sub

	Sub cmdAcceptSub(Optional ByVal sSubjectID As String = "")

        ' Callers can pass an ID to skip typing; an empty argument keeps whatever is in the text
        ' box.
        If sSubjectID.Length > 0 Then
            txtSubjectID.Text = sSubjectID
        End If

        If Len(txtSubjectID.Text) < 1 Then
            MsgBox("Please enter a name to identify the subject.", MsgBoxStyle.Critical, "WELVIVEX eXplore Scan Control")
            txtSubjectID.Focus()

            Exit Sub
        End If

        gstrSubjectID = Trim(txtSubjectID.Text)

        ' A return of -1 numbers the scan after the highest existing subfolder; any other return
        ' starts at scan 1.
        If CreateSubjectIDFolder(gstrSubjectID) = -1 Then
            'Subject ID was previously scanned. Create a new scan number subfolder.
            Dim scanNum As Integer
            scanNum = GetNextScanNumber(gstrSubjectID)
            CreateScanNumberFolder(scanNum)
        Else
            CreateScanNumberFolder(1)
        End If

    End Sub

	Private Function GetNextScanNumber(ByRef strSubjectName As String) As Integer

		On Error Resume Next

		Dim fsoFolder, fso As Object
		Dim nextScanNum As Integer
		Dim item As Object

		fso = CreateObject("Scripting.FileSystemObject")
		fsoFolder = fso.GetFolder(gstrDataPath & "\" & strSubjectName)
		' Starting at 1 means the result is at least 2; subfolders "1", "2" and "5" give a maximum
		' of 5 and a next scan of 6.
		nextScanNum = 1

		For	Each item In fsoFolder.SubFolders
			If CInt(Trim(item.Name)) > nextScanNum Then
				nextScanNum = CInt(Trim(item.Name))
			End If
		Next item

		GetNextScanNumber = nextScanNum + 1

	End Function

	Private Sub txtSubjectID_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSubjectID.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

		'Characters that are not allowed in folder names: * \ / : ? " < > |
		If KeyAscii = 42 Or KeyAscii = 92 Or KeyAscii = 47 Or KeyAscii = 58 Or KeyAscii = 63 Or KeyAscii = 34 Or KeyAscii = 60 Or KeyAscii = 62 Or KeyAscii = 124 Then
			KeyAscii = 0
		End If

		' Marking the event handled stops the blocked character from reaching the text box.
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click

		'Help File
		Dim strPath As String
		Dim regKey As RegistryKey
		Dim strLaunchPath As String
		Dim h As Integer


		strPath = ""

		' The key is opened writable, though it is only read here; it is closed at the end on both
		' paths.
		regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)

		If Not regKey Is Nothing Then
			strPath = CStr(regKey.GetValue("InstallPath", ""))
		End If

		If strPath = "" Then
			MsgBox("Unable to locate Help file", MsgBoxStyle.Exclamation, "Error")
		Else
			h = GetDesktopWindow()
			strLaunchPath = strPath & "\\Evolver.chm"
			ShellExecute(h, "Open", strLaunchPath, "", "C:\", 1)
		End If

		If Not regKey Is Nothing Then
			regKey.Close()
		End If

	End Sub

	Private Sub CmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdQuit.Click
		Me.Close()
	End Sub

	Private Sub frmSubjectID_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.Text = "WELVIVEX eXplore Scan Control"
		lblAppName.Text = "Scan Control"
	End Sub

	Private Sub txtSubjectID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubjectID.TextChanged
		' The caret is saved first because assigning Text moves it back to the start.
		Dim pos As Integer = txtSubjectID.SelectionStart
		txtSubjectID.Text = txtSubjectID.Text.Replace(" ", "_")
		If pos >= 0 Then
			txtSubjectID.SelectionStart = pos
		End If


		' Comparing lengths detects a typed percent sign; the caret steps back one, so typing % at
		' caret 5 leaves it at 4, floored at 0.
		If txtSubjectID.Text.Length > txtSubjectID.Text.Replace("%", "").Length Then
			txtSubjectID.Text = txtSubjectID.Text.Replace("%", "")
			txtSubjectID.SelectionStart = Math.Max(0, pos - 1)
		End If

	End Sub


End Class
