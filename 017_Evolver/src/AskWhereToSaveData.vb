' A drive picker that shows the free space of the selected drive in megabytes and records which
' drive the user accepts. On load and on every drive change, a Scripting.FileSystemObject measures
' free space and writes it to a label. Accept reads that label back and refuses a drive showing
' less than one megabyte. Accept and Quit both hide the form rather than close it, so the caller
' can still read m_strSelectedDrive, where an empty string means no drive was chosen.
Imports Microsoft.VisualBasic.Compatibility

Friend Class AskWhereToSaveData
	Inherits System.Windows.Forms.Form

    Public m_strSelectedDrive As String

    Public Sub New()
        MyBase.New()
        ' The form registers itself as the default instance when DefInstance is building it, or
        ' when this form class declares the entry point; any exception from that check is ignored.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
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
	Private Shared m_vb6FormDefInstance As AskWhereToSaveData
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As AskWhereToSaveData
		Get
			' A disposed form is replaced, so DefInstance never hands back a closed form.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New AskWhereToSaveData()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As AskWhereToSaveData)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region 

    Private Sub AskWhereToSaveData_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = "WELVIVEX eXplore Scan Control"
        m_strSelectedDrive = ""
        ' Fills the free-space label for the initially selected drive before any change event
        ' fires.
        Call Drive1_SelectedIndexChanged(Drive1, New System.EventArgs())
    End Sub

    Private Sub Drive1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Drive1.SelectedIndexChanged
        Dim drv, fs

        On Error GoTo Error_Handler

        fs = CreateObject("Scripting.FileSystemObject")
        drv = fs.GetDrive(Microsoft.VisualBasic.Left(Drive1.Drive, 2))
        ' Dividing bytes twice by 1024 gives megabytes, so 5,368,709,120 bytes shows as 5,120; the
        ' trailing 0 in the pattern still prints 0 for a full drive.
        lblFreeSpace.Text = VB6.Format(drv.FreeSpace / 1024 / 1024, "###,###,###,##0")

        Exit Sub
Error_Handler:
        MsgBox(Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error: " & CStr(Err.Number))
        ' Showing 0 makes Accept refuse this drive.
        lblFreeSpace.Text = "0"
    End Sub

    Private Sub cmdAccept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAccept.Click
        If CInt(lblFreeSpace.Text) < 1 Then
            MsgBox("The data directory cannot be on this drive." & vbCrLf & "It does not have any storage space on it." & vbCrLf & vbCrLf & _
                   "Please choose another drive.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "WELVIVEX eXplore Scan Control")
        Else
            ' Keeps only the drive letter and colon, such as C:.
            m_strSelectedDrive = Microsoft.VisualBasic.Left(Drive1.Drive, 2)
            Me.Hide()
        End If

    End Sub

    Private Sub CmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdQuit.Click
        m_strSelectedDrive = ""
        Me.Hide()
    End Sub

End Class
