' Maintains a list of search folders stored as one semicolon-separated SearchPath value under the
' local machine registry. InitializeMe fills the list box from that value. Add and Remove edit the
' list, then WriteSearchPath rewrites the whole value so the box and the registry stay in step.
' Choosing a drive moves the directory box to that drive's root.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class formFolders
    Inherits System.Windows.Forms.Form

    Private Shared m_vb6FormDefInstance As formFolders
    Private Shared m_InitializingDefInstance As Boolean

    Public Shared Property DefInstance() As formFolders
        Get
            ' Replaces a missing or disposed instance with a new one.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New formFolders()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As formFolders)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Public Sub InitializeMe()
        Dim m_SubKey As RegistryKey
        Dim strTemp As String
        Dim strSearchList As String
        Dim intFind As Short

        DriveBox.Drive = "C:\"

        ' get the search paths

        m_SubKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\GEMS\SpecimenBrowser")
        ' CreateSubKey creates the key if it is missing, and the "" default then leaves the list
        ' empty.
        strSearchList = CStr(m_SubKey.GetValue("SearchPath", ""))

        m_SubKey.Close()

        ' add the directories to the listbox
        Do
            ' Only text ending in ';' is added. For "C:\A;D:\B;" the loop adds C:\A and D:\B, then
            ' IndexOf returns -1 and the loop ends. An empty segment such as ";;" also ends the
            ' loop, because strTemp becomes "".
            intFind = CShort(strSearchList.IndexOf(";"))

            If intFind = -1 Then
                strTemp = ""
            Else
                strTemp = strSearchList.Substring(0, intFind)
                strSearchList = strSearchList.Substring(intFind + 1)
                listBox.Items.Add(strTemp)
            End If
        Loop Until strTemp = ""

    End Sub

    Public Sub RefreshMe()
        DriveBox.Refresh()
    End Sub

    Private Sub DriveBox_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DriveBox.SelectedIndexChanged
        ' Uses only the drive letter, so a drive string beginning with "d" sets the directory box
        ' to "D:\".
        DirBox.Path = UCase(Microsoft.VisualBasic.Left(DriveBox.Drive, 1) & ":\")
    End Sub

    Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
        Dim intFind As Short
        ' Compares paths without regard to case. An existing path jumps to ExitSub without writing
        ' the registry.
        For intFind = 1 To listBox.Items.Count
            If LCase(VB6.GetItemString(listBox, intFind - 1)) = LCase(DirBox.Path) Then
                GoTo ExitSub
            End If
        Next intFind

        listBox.Items.Add(DirBox.Path)

        WriteSearchPath()

ExitSub:
    End Sub

    Private Sub cmdRemove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemove.Click
        ' With nothing selected, SelectedIndex is -1 and RemoveAt throws, so the handler exits
        ' before the registry is rewritten.
        On Error GoTo ExitSub

        listBox.Items.RemoveAt(listBox.SelectedIndex)

        WriteSearchPath()

ExitSub:
    End Sub

    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub WriteSearchPath()
        Dim strSearchList As String
        Dim m_SubKey As RegistryKey
        Dim i As Short

        strSearchList = ""

        m_SubKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\GEMS\SpecimenBrowser")

        For i = 1 To listBox.Items.Count
            ' Every entry gets a trailing ';', which InitializeMe needs in order to read the last
            ' entry back.
            strSearchList = strSearchList & VB6.GetItemString(listBox, i - 1) & ";"
        Next

        m_SubKey.SetValue("SearchPath", strSearchList)

        m_SubKey.Close()

    End Sub

    Public Function GetListBox() As System.Windows.Forms.ListBox
        GetListBox = listBox
    End Function

    Private Sub formFolders_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Folders - WELVIVEX eXplore Scan Manager"
    End Sub
End Class
