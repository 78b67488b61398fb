Option Strict Off
Option Explicit On
''' <summary>
''' Lists the subjects already in the data folder, so that a new scan can be added to one of them.
''' The chosen subject gets its next scan number folder, then the scan description is asked for.
''' </summary>
Partial Friend Class frmSelectSubject
	Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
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
	Private Shared m_vb6FormDefInstance As frmSelectSubject
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As frmSelectSubject
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmSelectSubject()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmSelectSubject)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region

	Private Sub frmSelectSubject_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim strFolder As String

		lstSubjects.Items.Clear()
		If System.IO.Directory.Exists(gstrDataPath) Then
			For Each strFolder In System.IO.Directory.GetDirectories(gstrDataPath)
				lstSubjects.Items.Add(System.IO.Path.GetFileName(strFolder))
			Next
		End If
	End Sub

	Private Sub cmdAccept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAccept.Click

		If lstSubjects.SelectedIndex < 0 Then
			MsgBox("Please choose a subject.", MsgBoxStyle.Critical, "WELVIVEX eXplore Scan Control")
			Exit Sub
		End If

		' The subject folder exists, so this creates the subject's next scan number folder.
		frmSubjectID.DefInstance.cmdAcceptSub(lstSubjects.Text)

		Me.Hide()

		frmScanDescription.DefInstance.ShowDialog()

		Me.Close()
	End Sub

	Private Sub CmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdQuit.Click
		Me.Close()
	End Sub

End Class
