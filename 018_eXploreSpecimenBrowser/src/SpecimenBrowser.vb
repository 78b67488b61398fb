' Implements the main browser window for scan data folders. On load it builds a tree from the data
' root read from the registry plus any extra roots listed in the folders dialog, walking each
' folder recursively. Selecting a node fills the scan-information, volume and disk panels from
' files in that folder and lists its volume files, and a FileSystemWatcher keeps that list
' current. Three buttons switch which of three stacked panels is visible, and other buttons launch
' external tools whose paths come from the registry. State shared between handlers (current node,
' watched volume path, multi-scan flag) means the tree must be loaded before selection, and
' UpdateVolumeView must run before the watcher has a path.
Option Strict Off
Option Explicit On
Imports System
Imports System.IO
Imports Microsoft.Win32
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class SpecimenBrowser
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Single watcher reused for whichever Volumes folder is shown; UpdateVolumeView sets its path
    ''' and turns it on, and its handlers turn it off while the list is rebuilt.
    ''' </summary>
    Private m_FileWatcher As New System.IO.FileSystemWatcher

	Private Const ERROR_KEY_DOES_NOT_EXIST As Integer = 35006 '//Registry key does not exist

	Private Const ForReading As Short = 1 '//Opens a file as read-only.
	Private Const ForWriting As Short = 2 '//Opens a file for writing. Can also be used to create a new file.
	Private Const ForAppending As Short = 8 '//Opens a file and places the I/O pointer at the end of the file. Any data written to the file is automatically appended to the end of the file.

	Public Const m_sAppName As String = "WELVIVEX eXplore Scan Manager"
	Public Const m_sShortAppName As String = "Scan Manager"
	Private mintCurFrame As Short
    ''' <summary>
    ''' Node chosen last in the tree; its Tag holds a folder path. The key handlers and the
    ''' label-edit refresh act only when it is set.
    ''' </summary>
    Private m_Current_Node As System.Windows.Forms.TreeNode
	''' <summary>
	''' Last mouse position over the volume list, stored as Short by the mouse-move handler.
	''' </summary>
	Private m_lvVolumes_X As Short
	Private m_lvVolumes_Y As Short
	''' <summary>
	''' Mirrors the Visible state of the reconstruction-tool button and is set together with it on
	''' load and on every selection.
	''' </summary>
	Private mb_ShowTORBETORBeamButton As Boolean

    ''' <summary>
    ''' Folder last listed by UpdateVolumeView; the watcher handlers and the rename handler rebuild
    ''' the list from it.
    ''' </summary>
    Private m_strVolumePath As String
    ''' <summary>
    ''' Scratch header filled anew for each volume file while its tooltip is built.
    ''' </summary>
    Private m_VFF_Header As ReadVFFHeader.VFFHeader
	''' <summary>
	''' Parameters read from the selected folder; the bed-position check reads its system type after
	''' the labels are filled.
	''' </summary>
	Private m_ParametersTxt As ReadParametersFile.ParametersTxt
	''' <summary>
	''' Shared by every level of CreateTree's recursion. It is set when a subfolder has a child
	''' named "1", makes numeric folders show their number before the description, and is reset
	''' before each top-level folder or when the walked folder has no scan log file.
	''' </summary>
	Private m_bMultiScan As Boolean

	''' <summary>
	''' Dialog holding the extra data roots; Load creates and initializes a new one each time and
	''' reads its list box.
	''' </summary>
	Private FoldersDialog As formFolders

    ' this is needed for file opening.
	Private Declare Function ShellExecute Lib "shell32.dll"  Alias "ShellExecuteA"(ByVal hwnd As Integer, ByVal lpszOp As String, ByVal lpszFile As String, ByVal lpszParams As String, ByVal lpszDir As String, ByVal FsShowCmd As Integer) As Integer
    ''' <summary>
    ''' Desktop handle passed as the owner window to ShellExecute.
    ''' </summary>
    Private Declare Function GetDesktopWindow Lib "user32"() As Integer

#Region "Windows Form Designer generated code"
	''' <summary>
	''' Registers the form as the default instance when DefInstance is creating it, or when it is
	''' the first instance of the start-up form. The reflection check sits in a Try so a failure
	''' there cannot stop the form from being built.
	''' </summary>
	Public Sub New()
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
	Private Shared m_vb6FormDefInstance As SpecimenBrowser
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' The form built here becomes the default instance through the start-up check in the
	''' constructor.
	''' </summary>
	<System.STAThread()> Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New SpecimenBrowser())

	End Sub
	''' <summary>
	''' Returns the shared instance, building a new one when none exists or the last one was
	''' disposed; the flag set around the constructor call makes the constructor record it.
	''' </summary>
	Public Shared Property DefInstance() As SpecimenBrowser
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New SpecimenBrowser()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As SpecimenBrowser)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region

    ''' <summary>
    ''' Rebuilds the tree from scratch and empties the volume list, since the old selection no
    ''' longer exists after the rebuild.
    ''' </summary>
    Private Sub cmdRefresh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRefresh.Click
        Try
            ClearTreeView()
            LoadTreeView()
            lvVolumes.ListItems.Clear()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ClearTreeView()
        On Error Resume Next
        ' Clears repeatedly until the count reaches zero, with errors ignored.
        Do While TreeView.Nodes.Count > 0
            TreeView.Nodes.Clear()
        Loop
    End Sub

    Private Sub LoadTreeView()
        Try
            ' Reuses the Load handler to rebuild, which also re-reads the registry, recreates the
            ' folders dialog and resets the panels.
            SpecimenBrowser_Load(Me, New System.EventArgs())
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SpecimenBrowser_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' With errors resumed, a failing step is skipped and the rest still runs, so the tree can
        ' end up partly built.
        On Error Resume Next
        Me.Text = m_sAppName
        lblAppName.Text = m_sShortAppName
        Dim fso As Object = CreateObject("Scripting.FileSystemObject")
        Dim i As Short
        Dim frmLoading As New formLoading
        ' The DoEvents call lets the loading window paint before the slow folder walk starts.
        frmLoading.Show()
        System.Windows.Forms.Application.DoEvents()
        FoldersDialog = New formFolders
        FoldersDialog.InitializeMe()
        frmLoading.lblStatus.Text = "Retrieving data directory from registry"
        Dim node As System.Windows.Forms.TreeNode
        Dim oFolder As Object = Nothing
        Dim rootNode As System.Windows.Forms.TreeNode
        Dim oRootFolder As Object
        ' Empty when the registry key is missing, in which case only the dialog's extra roots are
        ' shown.
        Dim strDataPath As String = GetDataPathFromRegistry()
        Dim oSubFolder As Object
        Dim childNode As System.Windows.Forms.TreeNode
        ' Repainting is held until EndUpdate, which is reached at either exit below.
        TreeView.BeginUpdate()
        If Len(Trim(strDataPath)) > 0 And fso.FolderExists(strDataPath) Then
            oFolder = fso.GetFolder(strDataPath)
            oRootFolder = fso.GetFolder(strDataPath)
            frmLoading.lblStatus.Text = strDataPath
            System.Windows.Forms.Application.DoEvents()
            rootNode = New System.Windows.Forms.TreeNode(strDataPath)
            rootNode.Tag = strDataPath
            TreeView.Nodes.Add(rootNode)
            For Each oSubFolder In oFolder.SubFolders
                childNode = New System.Windows.Forms.TreeNode(oSubFolder.Name)
                childNode.Tag = oSubFolder.Path
                ' Inserting at index 0 puts each new child before the earlier ones, so children
                ' appear in reverse enumeration order: subfolders met as A, B, C show as C, B, A.
                rootNode.Nodes.Insert(0, childNode)
                ' Reset per top-level folder so one subject's layout does not carry into the next.
                m_bMultiScan = False
                CreateTree(oSubFolder, childNode)
            Next
        End If
        If FoldersDialog.listBox.Items.Count > 0 Then
            For i = 0 To FoldersDialog.listBox.Items.Count - 1
                strDataPath = VB6.GetItemString(FoldersDialog.listBox, i)
                If fso.FolderExists(strDataPath) Then
                    oFolder = fso.GetFolder(strDataPath)
                    frmLoading.lblStatus.Text = strDataPath
                    System.Windows.Forms.Application.DoEvents()
                    ' The error state is cleared before the root is added, so its subfolders are
                    ' walked only if adding the node raised no error.
                    Err.Clear()
                    rootNode = New System.Windows.Forms.TreeNode(strDataPath)
                    rootNode.Tag = strDataPath
                    TreeView.Nodes.Add(rootNode)
                    If Err.Number = 0 Then
                        For Each oSubFolder In oFolder.SubFolders
                            childNode = New System.Windows.Forms.TreeNode(oSubFolder.Name)
                            childNode.Tag = oSubFolder.Path
                            rootNode.Nodes.Insert(0, childNode)
                            m_bMultiScan = False
                            CreateTree(oSubFolder, childNode)
                        Next
                    End If
                End If
            Next i
        End If
        mintCurFrame = 0
        cmdExplore.Visible = True
        cmdQueueManager.Visible = True
        cmdTORBETORBeam.Visible = False
        mb_ShowTORBETORBeamButton = False
        ClearScanInfoView()
        ' No roots at all means neither the registry path nor any listed folder existed; the user
        ' is told, and the rest of the setup, watcher handlers included, is skipped.
        If TreeView.Nodes.Count = 0 Then
            frmLoading.lblStatus.Text = "No data folders found."
            MsgBox("The data directory could not be found.", MsgBoxStyle.Critical, m_sAppName)
            frmLoading.Close()
            TreeView.EndUpdate()
            Exit Sub
        End If
        ' Expands the registry root and takes its folder for the disk labels. If no root matches,
        ' oFolder keeps the last folder assigned above, which is the last listed extra root that
        ' existed.
        For Each node In TreeView.Nodes
            If node.Tag = GetDataPathFromRegistry() Then
                node.Expand()
                oFolder = fso.GetFolder(node.Tag)
                Exit For
            End If
        Next node
        lblDiskLocation.Text = oFolder.Path
        ToolTip.SetToolTip(lblDiskLocation, lblDiskLocation.Text)
        ' Sizes are shown in KB with thousands separators.
        lblDiskSpaceUsed.Text = Format(oFolder.Size / 1024, "#,###") & " KB"
        lblDiskSpaceFree.Text = Format(oFolder.Drive.FreeSpace / 1024, "#,###") & " KB"
        ' The figure is the folder's share of the whole drive: a 512 MB folder on a 100 GB drive
        ' gives about 0.005, which the percent format shows as 0.50 %.
        lblDiskPercentFree.Text = Format(oFolder.Size / oFolder.Drive.TotalSize, "0.00 %")
        lblSubjectName.Text = "eXplore_Data"
        lblSubjectDescription.Text = ""
        ToolTip.SetToolTip(lblSubjectDescription, lblSubjectDescription.Text)
        ' Places the info group just under the description label.
        gbxInfo.Top = lblSubjectDescription.Top + lblSubjectDescription.Height + 2
        panelScanInfo.Visible = True
        panelVolumes.Visible = False
        panelDiskInfo.Visible = False
        ' The three panels are stacked at one spot so the tab buttons only need to switch
        ' visibility.
        panelVolumes.Left = panelScanInfo.Left
        panelVolumes.Top = panelScanInfo.Top
        panelDiskInfo.Left = panelScanInfo.Left
        panelDiskInfo.Top = panelScanInfo.Top
        btnScanInfo.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        btnVolumes.BackColor = System.Drawing.Color.FromArgb(186, 190, 204)
        btnDiskInfo.BackColor = System.Drawing.Color.FromArgb(186, 190, 204)
        frmLoading.Hide()
        frmLoading.Close()
        ' Polls once a second to keep the new-scan button in step with the scan controller's
        ' process.
        Timer.Interval = 1000
        Timer.Enabled = True
        ' Filter and handlers are set here, but the watcher's Path is set, and its events enabled,
        ' only by UpdateVolumeView. Events are limited to volume files directly in that folder.
        m_FileWatcher.IncludeSubdirectories = False
        m_FileWatcher.Filter = "*.vff"
        AddHandler m_FileWatcher.Changed, AddressOf FileWatcher_EventHandler
        AddHandler m_FileWatcher.Created, AddressOf FileWatcher_EventHandler
        AddHandler m_FileWatcher.Deleted, AddressOf FileWatcher_EventHandler
        AddHandler m_FileWatcher.Renamed, AddressOf FileWatcher_RenameHandler
        TreeView.EndUpdate()
    End Sub

    ''' <summary>
    ''' Adds a node under treeNode for each subfolder of folder and recurses into it. Each node is
    ''' labelled with the first line of the folder's Description.txt when that can be read, and with
    ''' the folder name otherwise; every node's Tag is the folder path.
    ''' </summary>
    Public Sub CreateTree(ByRef folder As Object, ByVal treeNode As System.Windows.Forms.TreeNode)
        Dim bHasDescription As Boolean
        Dim oFile As Object
        Dim fso As Object = CreateObject("Scripting.FileSystemObject")
        Dim node As System.Windows.Forms.TreeNode
        Dim strDescription As String
        Dim oSubFolder As Object
        Dim oChildFolder As Object
        Dim iTesting As Integer
        Dim logFile As System.IO.FileInfo
        For Each oSubFolder In folder.SubFolders
            ' A folder holding a Brights, Corrected or Volumes subfolder is treated as a scan. At
            ' the first such subfolder met, the walk of this folder stops: later siblings are not
            ' added, and the log-file check at the end is skipped.
            If LCase(oSubFolder.Name) = LCase("Brights") Or LCase(oSubFolder.Name) = LCase("Corrected") Or LCase(oSubFolder.Name) = LCase("Volumes") Then
                Exit Sub
            End If
            ' Any failure opening or reading the description sets Err, which is how a missing or
            ' unreadable file is told apart. On Error GoTo 0 then restores normal error handling.
            On Error Resume Next
            Err.Clear()
            oFile = fso.OpenTextFile(oSubFolder.Path & "\Description.txt", ForReading, 0)
            strDescription = oFile.ReadLine
            oFile.Close()
            If Err.Number <> 0 Then
                bHasDescription = False
            Else
                bHasDescription = True
            End If
            On Error GoTo 0
            If oSubFolder.Name = "Testing" Then
                iTesting = 1
            End If
            ' In multi-scan mode a numeric folder gets its number as a prefix: folder 2 with
            ' description Baseline becomes "2) Baseline". This only shows when the description was
            ' read, since otherwise the folder name is used.
            If m_bMultiScan = True And IsNumeric(oSubFolder.Name) Then
                strDescription = oSubFolder.Name & ") " & strDescription
            End If
            ' Detects a multi-scan layout by a child folder named 1; the flag then stays on for
            ' the rest of the walk until reset below.
            If Not m_bMultiScan Then
                For Each oChildFolder In oSubFolder.SubFolders
                    If oChildFolder.Name = "1" Then
                        m_bMultiScan = True
                        Exit For
                    End If
                Next
            End If
            If bHasDescription = True Then
                node = New System.Windows.Forms.TreeNode(strDescription)
                node.Tag = oSubFolder.Path
                treeNode.Nodes.Insert(0, node)
            Else
                node = New System.Windows.Forms.TreeNode(oSubFolder.Name)
                node.Tag = oSubFolder.Path
                treeNode.Nodes.Insert(0, node)
            End If
            ' Recursion depth follows folder depth; the node just added becomes the parent for the
            ' next level.
            CreateTree(oSubFolder, node)
        Next
        ' After the subfolders are walked, multi-scan mode survives only if this folder holds the
        ' scan log file.
        If m_bMultiScan = True Then
            logFile = New System.IO.FileInfo(folder.Path & "\evolver.log")
            If Not logFile.Exists Then
                m_bMultiScan = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the DataPath value, or an empty string when the key cannot be opened. Errors are
    ''' swallowed, and a missing value still counts as empty under the caller's Len(Trim(...)) test.
    ''' </summary>
    Public Function GetDataPathFromRegistry() As String
        On Error Resume Next
        GetDataPathFromRegistry = ""
        Err.Clear()
        Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Evolver", False)
        If regKey Is Nothing Then
            Exit Function
        End If
        GetDataPathFromRegistry = regKey.GetValue("DataPath")
        regKey.Close()
    End Function

    ''' <summary>
    ''' Lays out the window from its current size: the tree takes 30 % of the width, the info group
    ''' fills the rest, and the buttons sit along the bottom. For a 1000-pixel-wide window the tree
    ''' is 300 wide and the group starts 3 pixels right of it.
    ''' </summary>
    Private Sub SpecimenBrowser_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        Try
            lblSubjectName.BringToFront()
            lblSubjectDescription.BringToFront()
            cmdFolders.Top = Size.Height - cmdFolders.Height - 30
            cmdRefresh.Top = cmdFolders.Top
            cmdQuit.Top = cmdFolders.Top
            TreeView.Height = Size.Height - TreeView.Top - cmdFolders.Height - 35
            TreeView.Width = CInt(Size.Width * 0.3)
            panelGE.Width = TreeView.Width
            lblAppName.Width = TreeView.Width
            btnNewScan.Width = TreeView.Width - 9
            gbxInfo.Left = TreeView.Width + TreeView.Left + 3
            gbxInfo.Width = Size.Width - TreeView.Width - TreeView.Left - 15
            gbxInfo.Height = Size.Height - gbxInfo.Top - 31
            panelScanInfo.Width = gbxInfo.Width - 8
            panelScanInfo.Height = gbxInfo.Height - panelScanInfo.Top - 4
            panelVolumes.Width = gbxInfo.Width - 8
            ' All three panels get the same height, measured from the scan panel's top, because
            ' they share one spot.
            panelVolumes.Height = gbxInfo.Height - panelScanInfo.Top - 4
            panelDiskInfo.Width = gbxInfo.Width - 8
            panelDiskInfo.Height = gbxInfo.Height - panelScanInfo.Top - 4
            lblSubjectName.Left = TreeView.Left + TreeView.Width + 6
            lblSubjectName.Width = Size.Width - lblSubjectName.Left - 13
            lblSubjectDescription.Left = lblSubjectName.Left
            lblSubjectDescription.Width = lblSubjectName.Width
            cmdExplore.Left = gbxInfo.Left + 10
            cmdExplore.Top = Size.Height - cmdExplore.Height - 38
            cmdExplore.BringToFront()
            cmdQueueManager.Left = cmdExplore.Left + cmdExplore.Width + 12
            cmdQueueManager.Top = cmdExplore.Top
            cmdTORBETORBeam.Left = cmdQueueManager.Left + cmdQueueManager.Width + 12
            cmdTORBETORBeam.Top = cmdExplore.Top
            ' Each pair is a caption label and its value label; FormatTabFrameInfo places the
            ' value right of the caption and sizes it.
            FormatTabFrameInfo(lbl_SystemType, lblSystemType)
            FormatTabFrameInfo(lbl_ProtocolName, lblProtocolName)
            FormatTabFrameInfo(lbl_Date, lblDate)
            FormatTabFrameInfo(lbl_Time, lblTime)
            FormatTabFrameInfo(lbl_Binning, lblBinning)
            FormatTabFrameInfo(lbl_Resolution, lblResolution)
            FormatTabFrameInfo(lbl_KV, lblKV)
            FormatTabFrameInfo(lbl_MA, lblMA)
            FormatTabFrameInfo(lbl_NumberOfViews, lblNumberOfViews)
            FormatTabFrameInfo(lbl_FramesAveraged, lblFramesAveraged)
            FormatTabFrameInfo(lbl_AngleOfIncrement, lblAngleOfIncrement)
            FormatTabFrameInfo(lbl_ExposureTime, lblExposureTime)
            FormatTabFrameInfo(lbl_DetectorPosition, lblDetectorPosition)
            FormatTabFrameInfo(lbl_ObjectPosition, lblObjectPosition)
            FormatTabFrameInfo(lbl_DetectorSpacing, lblDetectorSpacing)
            FormatTabFrameInfo(lbl_BedPosition, lblBedPosition)
            lvVolumes.Width = gbxInfo.Width - lvVolumes.Left - 13
            lvVolumes.Height = gbxInfo.Height - lvVolumes.Top - 83
            ' All four disk values are aligned against the one location caption, so they share a
            ' column.
            FormatTabFrameInfo(lblDiskLocation_Label, lblDiskLocation)
            FormatTabFrameInfo(lblDiskLocation_Label, lblDiskSpaceUsed)
            FormatTabFrameInfo(lblDiskLocation_Label, lblDiskSpaceFree)
            FormatTabFrameInfo(lblDiskLocation_Label, lblDiskPercentFree)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Puts ctrl 10 pixels right of leftLabel and gives it 65 % of the room left in the group, less
    ''' a 20-pixel margin. With a group width of 600 and ctrl.Left of 150, the width is CInt(430 *
    ''' 0.65) = CInt(279.5) = 280.
    ''' </summary>
    Private Sub FormatTabFrameInfo(ByRef leftLabel As System.Windows.Forms.Label, ByRef ctrl As System.Windows.Forms.Label)
        Try
            ctrl.Left = leftLabel.Left + leftLabel.Width + 10
            ctrl.Width = CInt((gbxInfo.Width - ctrl.Left - 20) * 0.65)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Renames the volume file on disk to the edited text in the same folder, since each item's key
    ''' is its full path. The list is then rebuilt and the renamed item selected; any error ends the
    ''' handler silently.
    ''' </summary>
    Private Sub lvVolumes_AfterLabelEdit(ByVal sender As Object, ByVal e As AxMSComctlLib.ListViewEvents_AfterLabelEditEvent) Handles lvVolumes.AfterLabelEdit
        On Error GoTo ErrorHandler
        Dim fso As Object = CreateObject("Scripting.FileSystemObject")
        fso.MoveFile(lvVolumes.SelectedItem.Key, fso.GetParentFolderName(lvVolumes.SelectedItem.Key) & "\" & e.newString)
        If Not m_Current_Node Is Nothing Then
            System.Windows.Forms.Application.DoEvents()
            ' The watcher is switched off before the rebuild; UpdateVolumeView switches it back on
            ' once the list is filled.
            m_FileWatcher.EnableRaisingEvents = False
            UpdateVolumeView(m_strVolumePath)
        End If
        ' Looks up the new name in the rebuilt list; if no node is selected, the rebuild is
        ' skipped and the lookup runs against the old list.
        lvVolumes.FindItem(e.newString).Selected = True
        Exit Sub
ErrorHandler:
    End Sub

    ''' <summary>
    ''' Opens the chosen volume file with the program the shell associates with it, using C:\ as the
    ''' working folder.
    ''' </summary>
    Private Sub lvVolumes_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvVolumes.DblClick
        Dim strFile As String
        Try
            strFile = lvVolumes.SelectedItem.Key
            ShellExecute(GetDesktopWindow(), "Open", strFile, "", "C:\", 1)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Key code 13 opens the selected file as a double-click does, 113 starts renaming it, and 116
    ''' re-runs the selection handler to refresh every panel for the current node.
    ''' </summary>
    Private Sub lvVolumes_KeyDownEvent(ByVal sender As Object, ByVal e As AxMSComctlLib.ListViewEvents_KeyDownEvent) Handles lvVolumes.KeyDownEvent
        Try
            If e.keyCode = 13 Then
                If Len(Trim(lvVolumes.SelectedItem.Key)) > 0 Then
                    ShellExecute(GetDesktopWindow(), "Open", lvVolumes.SelectedItem.Key, "", "C:\", 1)
                End If
            ElseIf e.keyCode = 113 Then
                lvVolumes.StartLabelEdit()
            ElseIf e.keyCode = 116 AndAlso Not m_Current_Node Is Nothing Then
                ' AfterSelect reads TreeView.SelectedNode rather than its arguments, so passing
                ' Nothing is enough.
                TreeView_AfterSelect(Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lvVolumes_MouseMoveEvent(ByVal sender As Object, ByVal e As AxMSComctlLib.ListViewEvents_MouseMoveEvent) Handles lvVolumes.MouseMoveEvent
        Try
            ' Coordinates that do not fit a Short are dropped by the Catch.
            m_lvVolumes_X = CShort(e.x)
            m_lvVolumes_Y = CShort(e.y)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TabStrip_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSComctlLib.ITabStripEvents_KeyDownEvent)
        Try
            ' Same refresh key as in the volume list.
            If eventArgs.keyCode = 116 AndAlso Not m_Current_Node Is Nothing Then
                TreeView_AfterSelect(Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TreeView_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSComctlLib.ITreeViewEvents_KeyDownEvent)
        Try
            If eventArgs.keyCode = 116 AndAlso Not m_Current_Node Is Nothing Then
                TreeView_AfterSelect(Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes every panel for the selected folder: disk figures, subject name and description,
    ''' scan parameters, bed position and volume list. Any exception, such as a Tag path that no
    ''' longer exists, blanks them all instead.
    ''' </summary>
    Private Sub TreeView_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView.AfterSelect
        Dim oFile As Object
        Dim fso As Object
        Dim oFolder As Object
        Dim strBedPosition As String
        Dim node As System.Windows.Forms.TreeNode
        Try
            m_Current_Node = TreeView.SelectedNode
            fso = CreateObject("Scripting.FileSystemObject")
            Dim strParametersFile As String
            oFolder = fso.GetFolder(m_Current_Node.Tag)
            lblDiskLocation.Text = m_Current_Node.Tag
            ToolTip.SetToolTip(lblDiskLocation, lblDiskLocation.Text)
            lblDiskSpaceUsed.Text = VB6.Format(oFolder.Size / 1024, "#,###") & " KB"
            lblDiskSpaceFree.Text = VB6.Format(oFolder.Drive.FreeSpace / 1024, "#,###") & " KB"
            lblDiskPercentFree.Text = VB6.Format(oFolder.Size / oFolder.Drive.TotalSize, "0.00 %")
            ' The reconstruction button is shown only for folders holding the scan log file, which
            ' is what that tool is given.
            If fso.FileExists(oFolder.Path & "\evolver.log") Then
                cmdTORBETORBeam.Visible = True
                mb_ShowTORBETORBeamButton = True
            Else
                cmdTORBETORBeam.Visible = False
                mb_ShowTORBETORBeamButton = False
            End If
            ' Walks up to the node whose parent is a root and uses its text as the subject name.
            ' For root > Mouse1 > Scan3, selecting Scan3 yields Mouse1; a root itself shows the
            ' fixed default.
            If Not m_Current_Node.Parent Is Nothing Then
                node = m_Current_Node
                Do
                    If node.Parent.Parent Is Nothing Then
                        lblSubjectName.Text = node.Text
                    End If
                    node = node.Parent
                Loop While Not node.Parent Is Nothing
            Else
                lblSubjectName.Text = "eXplore_Data"
            End If
            ' Only the first line of the description file is shown.
            If fso.FileExists(oFolder.Path & "\Description.txt") Then
                oFile = fso.OpenTextFile(oFolder.Path & "\Description.txt", ForReading, 0)
                lblSubjectDescription.Text = oFile.ReadLine
                ToolTip.SetToolTip(lblSubjectDescription, lblSubjectDescription.Text)
                oFile.Close()
            Else
                lblSubjectDescription.Text = ""
                ToolTip.SetToolTip(lblSubjectDescription, lblSubjectDescription.Text)
            End If
            If fso.FileExists(oFolder.Path & "\Parameters.txt") Then
                strParametersFile = oFolder.Path & "\Parameters.txt"
                ' Labels are filled only when the reader returns 0; otherwise they keep what the
                ' previous selection left.
                If ReadParametersFile.ReadParametersTxtFile(strParametersFile, m_ParametersTxt) = 0 Then
                    ' Two known system codes are shown by a display name; any other code is shown
                    ' as read.
                    If m_ParametersTxt.strSystemType.Trim() = "RS-9" Then
                        lblSystemType.Text = "Locus"
                    ElseIf m_ParametersTxt.strSystemType.Trim() = "MS-8" Then
                        lblSystemType.Text = "Locus SP"
                    Else
                        lblSystemType.Text = m_ParametersTxt.strSystemType
                    End If
                    lblProtocolName.Text = m_ParametersTxt.strProtocolName
                    lblDate.Text = m_ParametersTxt.strDate
                    lblTime.Text = m_ParametersTxt.strTime
                    lblBinning.Text = m_ParametersTxt.strBinning
                    lblResolution.Text = m_ParametersTxt.dResolution & " mm"
                    lblKV.Text = m_ParametersTxt.iKV & " kV"
                    lblMA.Text = m_ParametersTxt.iMA & " uA"
                    lblNumberOfViews.Text = CStr(m_ParametersTxt.iNumberOfViews)
                    lblFramesAveraged.Text = CStr(m_ParametersTxt.iFramesAveraged)
                    lblAngleOfIncrement.Text = m_ParametersTxt.dAngleOfIncrement & " Degrees"
                    lblExposureTime.Text = m_ParametersTxt.iExposureTime & " ms"
                    lblDetectorPosition.Text = m_ParametersTxt.dDetectorPosition & " mm"
                    lblObjectPosition.Text = m_ParametersTxt.dObjectPosition & " mm"
                    lblDetectorSpacing.Text = m_ParametersTxt.dDetectorSpacing & " mm"
                End If
            Else
                ' Without a parameters file all scan labels, bed position included, are blanked.
                ClearScanInfoView()
            End If
            ' A BedPosition file takes precedence. Without one, the label reads N/A for one system
            ' type and otherwise keeps whatever the steps above left.
            If fso.FileExists(oFolder.Path & "\BedPosition") Then
                oFile = fso.OpenTextFile(oFolder.Path & "\BedPosition", ForReading, 0)
                strBedPosition = Trim(oFile.ReadLine)
                lblBedPosition.Text = strBedPosition & " mm"
                oFile.Close()
            ElseIf m_ParametersTxt.strSystemType = "MS-8" Then
                lblBedPosition.Text = "N/A"
            End If
            ' Volumes live in a Volumes subfolder of the scan; if it is missing, the list stays
            ' empty and the watcher is switched off.
            UpdateVolumeView(oFolder.Path & "\Volumes")
            ' Runs after the bed-position check, which reads the system type from the same
            ' structure.
            ReadParametersFile.InitializeVariables(m_ParametersTxt)
        Catch ex As Exception
            ClearScanInfoView()
            lvVolumes.ListItems.Clear()
            lblDiskLocation.Text = ""
            ToolTip.SetToolTip(lblDiskLocation, "")
            lblDiskSpaceUsed.Text = ""
            lblDiskSpaceFree.Text = ""
            lblDiskPercentFree.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Lists the *.vff files of strPath (a scan's Volumes folder) in the volume list: each item's key
    ''' is the file's full path and its text the file name, its tip what the file's header holds. The
    ''' file watcher is pointed at the folder and turned on; a missing folder leaves the list empty
    ''' and the watcher off. Called from the watcher's worker thread, it runs on the form's thread.
    ''' </summary>
    Private Sub UpdateVolumeView(ByVal strPath As String)
        Dim fso As Object
        Dim oFolder As Object
        Dim oFile As Object
        Dim strTip As String
        ' Watcher events arrive on a worker thread, so the call is marshalled to the list's thread
        ' and this invocation returns.
        If lvVolumes.InvokeRequired Then
            lvVolumes.Invoke(New Action(Of String)(AddressOf UpdateVolumeView), strPath)
            Exit Sub
        End If
        ' Stored before the existence test so later watcher or rename refreshes retry the same
        ' folder.
        m_strVolumePath = strPath
        lvVolumes.ListItems.Clear()
        fso = CreateObject("Scripting.FileSystemObject")
        If Not fso.FolderExists(strPath) Then
            m_FileWatcher.EnableRaisingEvents = False
            Exit Sub
        End If
        oFolder = fso.GetFolder(strPath)
        For Each oFile In oFolder.Files
            ' The extension is compared case-insensitively, so VFF and vff both match.
            If LCase(fso.GetExtensionName(oFile.Name)) = "vff" Then
                lvVolumes.ListItems.Add(, oFile.Path, oFile.Name)
                ' A tooltip is built only when the header read returns 0, e.g. "512 x 512 x 400,
                ' 16 bits", then the element size and date, with the title, if any, as the first
                ' line.
                If ReadVFFHeader.ReadTheVFFHeader(m_VFF_Header, oFile.Path) = 0 Then
                    strTip = m_VFF_Header.lSizeX & " x " & m_VFF_Header.lSizeY & " x " & m_VFF_Header.lSizeZ & ", " & m_VFF_Header.lBits & " bits" & vbNewLine
                    strTip = strTip & "Element size: " & m_VFF_Header.dElementSize & " mm" & vbNewLine & "Date: " & VB6.Format(m_VFF_Header.daDate, "Short Date")
                    If Len(m_VFF_Header.strTitle) > 0 Then strTip = m_VFF_Header.strTitle & vbNewLine & strTip
                    lvVolumes.Items(oFile.Path).ToolTipText = strTip
                End If
            End If
        Next
        ' Path is set only once the folder is known to exist, and events are enabled last, after
        ' the list is complete.
        m_FileWatcher.Path = oFolder.Path
        m_FileWatcher.EnableRaisingEvents = True
    End Sub

    ''' <summary>
    ''' Blanks the scan-parameter labels only; disk labels and the volume list are left alone.
    ''' </summary>
    Private Sub ClearScanInfoView()
        Try
            lblSystemType.Text = ""
            lblProtocolName.Text = ""
            lblDate.Text = ""
            lblTime.Text = ""
            lblBinning.Text = ""
            lblResolution.Text = ""
            lblKV.Text = ""
            lblMA.Text = ""
            lblNumberOfViews.Text = ""
            lblFramesAveraged.Text = ""
            lblAngleOfIncrement.Text = ""
            lblExposureTime.Text = ""
            lblDetectorPosition.Text = ""
            lblObjectPosition.Text = ""
            lblDetectorSpacing.Text = ""
            lblBedPosition.Text = ""
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lblDiskLocation_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblDiskLocation.DoubleClick
        Try
            ' Opens Explorer in folder view on the shown path; the quotes keep paths with spaces
            ' whole.
            Shell("explorer /e,""" & lblDiskLocation.Text & """", AppWinStyle.NormalFocus)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lblDiskLocation_Label_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblDiskLocation_Label.DoubleClick
        Try
            Shell("explorer /e,""" & lblDiskLocation.Text & """", AppWinStyle.NormalFocus)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same as double-clicking the location, but only when the folder still exists.
    ''' </summary>
    Private Sub cmdExplore_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExplore.Click
        Dim fso As Object
        Try
            fso = CreateObject("Scripting.FileSystemObject")
            If fso.FolderExists(lblDiskLocation.Text) Then
                Shell("explorer /e,""" & lblDiskLocation.Text & """", AppWinStyle.NormalFocus)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Launches the queue manager whose path the registry holds; nothing starts when the key is
    ''' missing or the file is not found, and errors are ignored.
    ''' </summary>
    Private Sub cmdQueueManager_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQueueManager.Click
        On Error Resume Next
        Dim fso As Object
        Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Recon", False)
        If regKey Is Nothing Then
            Exit Sub
        End If
        Dim strValue As String = regKey.GetValue("QueueManagerExe")
        Dim strDefaultExe As String
        Dim strExe As String
        If Not strValue Is Nothing Then
            strExe = strValue
        End If
        fso = CreateObject("Scripting.FileSystemObject")
        If fso.FileExists(strExe) Then
            Shell(strExe, AppWinStyle.NormalFocus)
        Else
            If fso.FileExists(strDefaultExe) Then
                Shell(strDefaultExe, AppWinStyle.NormalFocus)
            End If
        End If
        regKey.Close()
    End Sub

    ''' <summary>
    ''' Starts the reconstruction tool on the current folder's scan log. Whenever the key exists,
    ''' its value replaces the built-in default, even when the value is absent and comes back empty;
    ''' the not-installed message is then shown.
    ''' </summary>
    Private Sub cmdTORBETORBeam_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTORBETORBeam.Click
        Dim regKey As RegistryKey
        Dim strExe As String = "C:\Program Files\TORBETOR\TORBETORBeam\WinTORBETORBeam.exe"
        On Error Resume Next
        regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Recon", False)
        If Not regKey Is Nothing Then
            strExe = regKey.GetValue("ReconInterfaceExe", "")
        End If
        If File.Exists(strExe) = True Then
            ' The current folder's evolver.log path is passed as the program's argument, joined with
            ' this machine's separator (where "/" is, a "\" would not survive the argument split).
            Shell("""" & strExe & """ " & lblDiskLocation.Text & Path.DirectorySeparatorChar & "evolver.log", AppWinStyle.NormalFocus)
        Else
            MsgBox("Reconstruction Utility software is not installed on this computer.", MsgBoxStyle.Critical, "Error")
        End If
        regKey.Close()
    End Sub

    ''' <summary>
    ''' After the modal folders dialog closes, the tree is rebuilt so added or removed roots appear.
    ''' </summary>
    Private Sub cmdFolders_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFolders.Click
        Try
            FoldersDialog.Refresh()
            FoldersDialog.ShowDialog(Me)
            cmdRefresh_Click(cmdRefresh, New System.EventArgs())
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQuit.Click
        End
        Timer.Enabled = False
        Close()
    End Sub

    ''' <summary>
    ''' Stops the poll timer so no tick runs while the form closes.
    ''' </summary>
    Private Sub SpecimenBrowser_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Timer.Enabled = False
    End Sub

    ''' <summary>
    ''' Closes the folders dialog's default instance along with the main window; a failure there is
    ''' ignored.
    ''' </summary>
    Private Sub SpecimenBrowser_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        Try
            formFolders.DefInstance.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The active tab button gets the darker colour and the other two the lighter one, and only the
    ''' matching panel of the three stacked ones is visible.
    ''' </summary>
    Private Sub btnScanInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScanInfo.Click
        Try
            btnScanInfo.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
            btnVolumes.BackColor = System.Drawing.Color.FromArgb(186, 190, 204)
            btnDiskInfo.BackColor = System.Drawing.Color.FromArgb(186, 190, 204)
            panelScanInfo.Visible = True
            panelVolumes.Visible = False
            panelDiskInfo.Visible = False
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same colour-and-visibility switch, selecting the volume list.
    ''' </summary>
    Private Sub btnVolumes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVolumes.Click
        Try
            btnScanInfo.BackColor = System.Drawing.Color.FromArgb(186, 190, 204)
            btnVolumes.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
            btnDiskInfo.BackColor = System.Drawing.Color.FromArgb(186, 190, 204)
            panelScanInfo.Visible = False
            panelVolumes.Visible = True
            panelDiskInfo.Visible = False
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same switch, selecting the disk information panel.
    ''' </summary>
    Private Sub btnDiskInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDiskInfo.Click
        Try
            btnScanInfo.BackColor = System.Drawing.Color.FromArgb(186, 190, 204)
            btnVolumes.BackColor = System.Drawing.Color.FromArgb(186, 190, 204)
            btnDiskInfo.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
            panelScanInfo.Visible = False
            panelVolumes.Visible = False
            panelDiskInfo.Visible = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Starts the scan controller, whose folder comes from the registry. A missing file gives the
    ''' not-installed message, and a process already running gives a warning. Otherwise the button
    ''' is disabled, the program started and this window minimized; the timer turns the button back
    ''' on once the process is gone.
    ''' </summary>
    Private Sub btnNewScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewScan.Click
        On Error Resume Next
        Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Evolver", False)
        Dim strExe As String
        If Not regKey Is Nothing Then
            ' The scan controller is expected as Evolver.exe inside the registered AppPath (joined
            ' with this machine's separator, which Shell's command line keeps).
            strExe = regKey.GetValue("AppPath", "") & Path.DirectorySeparatorChar & "Evolver.exe"
        End If
        If Not File.Exists(strExe) Then
            MsgBox("Scan Controller software is not installed on this computer.", MsgBoxStyle.Critical, "Error")
            regKey.Close()
            Exit Sub
        End If
        regKey.Close()
        ' Any nonzero result counts as running.
        If modListNT.IsProgramRunning("Evolver") <> 0 Then
            MsgBox("Evolver is already running.", MsgBoxStyle.Critical, "Warning")
            Exit Sub
        End If
        btnNewScan.Enabled = False
        Shell(strExe, AppWinStyle.NormalFocus)
        WindowState = System.Windows.Forms.FormWindowState.Minimized
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Each tick enables the new-scan button only while IsProgramRunning reports 0 for the scan
    ''' controller.
    ''' </summary>
    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        Try
            If modListNT.IsProgramRunning("Evolver") <> 0 Then
                btnNewScan.Enabled = False
            Else
                btnNewScan.Enabled = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Handles change, create and delete events for volume files. Events are switched off first so
    ''' a burst for one file leads to one rebuild. The 250 ms pause gives the writer time before the
    ''' folder is reread, and UpdateVolumeView switches events back on.
    ''' </summary>
    Private Sub FileWatcher_EventHandler(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs)
        Try
            m_FileWatcher.EnableRaisingEvents = False
            System.Threading.Thread.Sleep(250)
            UpdateVolumeView(m_strVolumePath)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Works like the handler above but for renames; it rebuilds the list from the stored path, so
    ''' the old and new names in the event are not used.
    ''' </summary>
    Public Sub FileWatcher_RenameHandler(ByVal sender As Object, ByVal e As System.IO.RenamedEventArgs)
        Try
            m_FileWatcher.EnableRaisingEvents = False
            System.Threading.Thread.Sleep(250)
            UpdateVolumeView(m_strVolumePath)
        Catch ex As Exception
        End Try
    End Sub
End Class
