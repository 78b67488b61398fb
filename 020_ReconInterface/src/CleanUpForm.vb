' Dialog that deletes chosen parts of a scan's output under gstrScanDirectory, based on
' checkboxes, and opens a help topic. A shared default instance keeps one live form reachable
' through DefInstance and is rebuilt when missing or disposed. The Delete handler either removes
' the whole scan folder, plus its parent if that is left empty, or removes each checked category
' in turn, then closes.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Partial Friend Class CleanUpForm
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		' The new form takes the default slot only while DefInstance is building it or when this
		' type declares the entry point, so other instances never replace an existing default.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					' Any exception here, such as a Nothing EntryPoint, is swallowed and the form
					' simply stays non-default.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		InitializeComponent()
	End Sub

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As CleanUpForm
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As CleanUpForm
		Get
			' Rebuilding when disposed means a closed form is never handed out again.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				' The flag tells the constructor to register itself as the default instance.
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New CleanUpForm()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As CleanUpForm)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region 

	Private Declare Function ShellExecute Lib "shell32.dll"  Alias "ShellExecuteA"(ByVal hwnd As Integer, ByVal lpszOp As String, ByVal lpszFile As String, ByVal lpszParams As String, ByVal lpszDir As String, ByVal FsShowCmd As Integer) As Integer
	Private Declare Function GetDesktopWindow Lib "user32" () As Integer
	
	Private Sub CleanUpForm_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load

		
	End Sub
	
	Private Sub cmdDelete_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdDelete.Click
        Dim fsScan ' file system object
		Dim dirScan ' folder
		Dim strFolder As String
		' Errors are ignored so a missing file or folder does not stop the remaining deletions.
		On Error Resume Next
		fsScan = CreateObject("Scripting.FileSystemObject")
		If chkAllFiles.CheckState = System.Windows.Forms.CheckState.Checked Then
            fsScan.DeleteFolder(gstrScanDirectory, True)
            strFolder = fsScan.GetParentFolderName(gstrScanDirectory)
            dirScan = fsScan.GetFolder(strFolder)
            ' From here errors are raised again, so failing to inspect or remove the parent folder
            ' surfaces to the user.
            On Error GoTo 0
            ' Example: a parent that held only this scan folder is now empty and is deleted too.
            If dirScan.SubFolders.Count = 0 And dirScan.Files.Count = 0 Then
                fsScan.DeleteFolder(strFolder, True)
            End If
            Me.Close()
            Exit Sub
        End If
        If chkMultiBrights.CheckState = System.Windows.Forms.CheckState.Checked Then
            fsScan.DeleteFolder(gstrScanDirectory & "\Brights", True)
        End If
        If chkRawAcqData.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' The first acquisition file is renamed aside so the base-name .vff wildcard delete
            ' cannot match it, and it is restored after the bright and dark files are gone.
            fsScan.MoveFile(gstrScanDirectory & "\acq0000.vff", gstrScanDirectory & "\xacq0000.vff")
            fsScan.DeleteFile(gEvolverLog.strBaseName & "*.vff", True)

            fsScan.DeleteFile(gEvolverLog.strBright, True)
            fsScan.DeleteFile(gEvolverLog.strDark, True)
            ' Also removes the variants of the bright and dark files whose names end in "a".
            fsScan.DeleteFile(gEvolverLog.strBright & "a", True)
            fsScan.DeleteFile(gEvolverLog.strDark & "a", True)
            fsScan.MoveFile(gstrScanDirectory & "\xacq0000.vff", gstrScanDirectory & "\acq0000.vff")
        End If
        If chkCorrectedAcqData.CheckState = System.Windows.Forms.CheckState.Checked Then
            fsScan.DeleteFolder(gstrScanDirectory & "\Corrected", True)
        End If
        If chkMiniVol.CheckState = System.Windows.Forms.CheckState.Checked Then
            fsScan.DeleteFile(gstrScanDirectory & "\Volumes\mini_vol.vff", True)
            fsScan.DeleteFile(gstrScanDirectory & "\Volumes\mini_vol.vff.txt", True)

        End If
        If chkLogFiles.CheckState = System.Windows.Forms.CheckState.Checked Then
            fsScan.DeleteFile(gstrScanDirectory & "\Volumes\reconjob-*", True)

        End If
        If chkVolume.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' The files are deleted before the folder itself is removed.
            fsScan.DeleteFile(gstrScanDirectory & "\Volumes\*.*", True)
            fsScan.DeleteFolder(gstrScanDirectory & "\Volumes", True)
        End If
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdHelp_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdHelp.Click
        Dim rgKey As RegistryKey
        Dim strPath As String = ""
        ' The key is opened read-only, and a missing key or value leaves strPath empty.
        rgKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS", False)
        If Not rgKey Is Nothing Then
            strPath = CType(rgKey.GetValue("InstallPath", ""), String)
            rgKey.Close()
        End If
        If (strPath = "") Then
            MsgBox("Unable to locate Help file", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        Else
            ' The help page is passed as the parameter string, and show command 1 opens a normal
            ' window.
            ShellExecute(GetDesktopWindow(), "Open", strPath & "\\ReconInterface.chm", "#CleanUp.html", "C:\", 1)
        End If
    End Sub

End Class
