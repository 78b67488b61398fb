Option Strict Off
Option Explicit On
''' <summary>
''' Asks for the description of the scan, between the subject ID and the acquisition form. The
''' description is shown on the acquisition form, becomes the VFF title and is saved in the scan
''' folder as Description.txt.
''' </summary>
Partial Friend Class frmScanDescription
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
	Private Shared m_vb6FormDefInstance As frmScanDescription
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As frmScanDescription
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmScanDescription()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmScanDescription)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region

	Private Sub cmdAccept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAccept.Click

		cmdAcceptSub()

		' This form is hidden while the acquisition form is open and closed after it returns.
		Me.Hide()

		frmAcquisition.DefInstance.ShowDialog()

		Me.Close()
	End Sub

	''' <summary>
	''' A non-empty sDescription is put into the text box first. The description is kept for the
	''' acquisition form and written to Description.txt in the scan folder.
	''' </summary>
	Sub cmdAcceptSub(Optional ByVal sDescription As String = "")
		Dim oTextWriter As System.IO.TextWriter

		If sDescription.Length > 0 Then
			txtDescription.Text = sDescription
		End If

		gstrSubjectDescription = Trim(txtDescription.Text)

		oTextWriter = System.IO.File.CreateText(gstrDataPath & "\" & gstrSubjectID & "\" & gstrScanNumber & "\Description.txt")
		oTextWriter.WriteLine(gstrSubjectDescription)
		oTextWriter.Close()

	End Sub

	Private Sub CmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdQuit.Click
		Me.Close()
	End Sub

End Class
