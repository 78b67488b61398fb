' A dialog that collects a base file name for a volume, pre-filled from the main form's subject
' name and description, with the characters Windows forbids in file names, and spaces, turned into
' underscores. Typing is filtered key by key and the whole text is cleaned again on load and on
' validation, so pasted text is also caught. Accept or Quit sets m_bCancel and DialogResult, which
' ends the modal dialog. On Accept the name is written to the shared gstrVolumeNameBase. A shared
' default instance gives the single-form access style used with MainForm.DefInstance.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Partial Friend Class EnterVolumeName
    Inherits System.Windows.Forms.Form

    Private Shared m_vb6FormDefInstance As EnterVolumeName
    ''' <summary>
    ''' Set only while DefInstance builds a new form, so the constructor knows to register that form
    ''' as the default.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    Public m_bCancel As Boolean
#Region "Windows API - some declarations for 'ShellExecute' used to launch help system"
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpszOp As String, ByVal lpszFile As String, ByVal lpszParams As String, ByVal lpszDir As String, ByVal FsShowCmd As Integer) As Integer
    Private Declare Function GetDesktopWindow Lib "user32" () As Integer
#End Region

    Public Sub New()
        MyBase.New()
        ' A new form becomes the default only if none exists and either DefInstance is creating it
        ' or it is the entry-point form type. Any reflection failure is ignored and the form is
        ' then simply not registered.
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

    Public Shared Property DefInstance() As EnterVolumeName
        Get
            ' A disposed default is replaced, so opening the dialog after it was closed gives a
            ' fresh form whose Load handler builds the name again.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New EnterVolumeName()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As EnterVolumeName)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' Ends the dialog through its result, which hides it without closing, so the caller can still
    ''' read m_bCancel and gets its form back enabled; the stored base name never includes the
    ''' extension shown beside the box.
    ''' </summary>
    Private Sub cmdAccept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAccept.Click
        m_bCancel = False
        ' The name is stored before DialogResult is set, so it is already in place when the dialog
        ' returns to the caller.
        gstrVolumeNameBase = txtSubjectFileName.Text
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdQuit.Click
        m_bCancel = True
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub EnterVolumeName_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The two labels are joined with "_-_" and spaces become underscores. For example, a name
        ' of "Case 1" and a description of "A/B" give "Case_1_-_A/B", and the "/" step below turns
        ' that into "Case_1_-_A_B".
        txtSubjectFileName.Text = ReplaceCharsInString(MainForm.DefInstance.lblSubjectName.Text & "_-_" & MainForm.DefInstance.lblSubjectDescription.Text, " ", "_")
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, "*", "_")
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, "\", "_")
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, "/", "_")
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, ":", "_")
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, "?", "_")
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, """", "_")
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, "<", "_")
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, ">", "_")
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, "|", "_")
    End Sub

    Private Sub txtSubjectFileName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSubjectFileName.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' These codes are the nine forbidden characters. Zeroing KeyAscii here marks the key for
        ' suppression in the last step of this handler.
        If KeyAscii = 42 Or KeyAscii = 92 Or KeyAscii = 47 Or KeyAscii = 58 Or KeyAscii = 63 Or KeyAscii = 34 Or KeyAscii = 60 Or KeyAscii = 62 Or KeyAscii = 124 Then 'mask out *,\,/,:,?,",<,>,and |
            KeyAscii = 0
        End If
        ' A space puts "_" in its place, replacing any selected text, and then the space itself is
        ' suppressed.
        If KeyAscii = 32 Then KeyAscii = 0 : txtSubjectFileName.SelectedText = "_" ' replace spaces with underscores
        ' Setting Handled keeps the character out of the text box.
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        Dim sInstallPath As String = ""
        Dim regMyRegistry As RegistryKey
        Dim dhwnd As Integer
        regMyRegistry = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS", False)
        If regMyRegistry IsNot Nothing Then
            sInstallPath = CType(regMyRegistry.GetValue("InstallPath", ""), String)
            regMyRegistry.Close()
        End If
        ' A missing GEMS key and an empty InstallPath value both end here with the same message.
        If sInstallPath = "" Then
            MsgBox("Unable to locate Help file", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Error")
        Else
            dhwnd = GetDesktopWindow()
            ' The last argument, 1, asks for a normally shown window, and the help file opens in
            ' whatever program the shell has associated with it.
            ShellExecute(dhwnd, "Open", sInstallPath & "\\ReconInterface.chm", "", "C:\", 1)
        End If
    End Sub

    Private Sub txtSubjectFileName_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtSubjectFileName.Validating
        ' Cancel is read and then written back unchanged, so validation never keeps focus in the
        ' box. It only rewrites the text.
        Dim Cancel As Boolean = eventArgs.Cancel
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, " ", "_")
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, "*", "_")
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, "\", "_")
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, "/", "_")
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, ":", "_")
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, "?", "_")
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, """", "_")
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, "<", "_")
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, ">", "_")
        txtSubjectFileName.Text = ReplaceCharsInString(txtSubjectFileName.Text, "|", "_")
        eventArgs.Cancel = Cancel
    End Sub
End Class
