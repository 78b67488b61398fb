' Drives a tabbed maintenance window for a scanner workstation. On load it reads install, scanner
' and log settings from the local machine registry, fills a home page with version, serial, disk,
' network and frame-grabber details, and lists files from the acquisition log folder. Four content
' panels share one rectangle, and clicking a tab's Off image swaps the visible panel and tab
' images through three fields that remember the active tab. The error-log panel holds three
' overlaid file lists that open a chosen file in its associated program and re-sort together when
' any header is clicked. Other buttons start companion executables from the install folder, and
' Load must run first because it sets the install path, scanner type and keyed panel collection
' that every handler reads.
Imports Microsoft.Win32
Imports IWshRuntimeLibrary

Public Class CSD_Form

    'imports dll function
    Private Declare Function GetFrameGrabberTypeImageAcquisitionDLL Lib "ImageAcquisitionDLL.dll" () As Int16
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpszOp As String, ByVal lpszFile As String, ByVal lpszParams As String, ByVal lpszDir As String, ByVal FsShowCmd As Integer) As Integer
    Private Declare Function GetDesktopWindow Lib "user32" () As Integer

    ''' <summary>
    ''' The Off and On tab images of the active tab, held as late-bound Object fields so any tab's
    ''' pair can be stored; Load sets them to the Home pair before any click.
    ''' </summary>
    Private CurrentPanelOn = panelHomeOn, CurrentPanelOff = panelHomeOff
    ''' <summary>
    ''' Content panels keyed by name; Load adds all four at its end, and each tab handler looks its
    ''' panel up here, so a tab click depends on Load having finished.
    ''' </summary>
    Private panels As New Collection
    ''' <summary>
    ''' The content panel now shown; each tab handler hides it after showing the new panel and then
    ''' replaces it.
    ''' </summary>
    Private currentPanel = panelHome
    ''' <summary>
    ''' Install folder read in Load, prefixed to every executable name the launch buttons start.
    ''' </summary>
    Private mstrAppPath As String
    ''' <summary>
    ''' Scanner type code; RS80 and MS90 pick which overlaid calibration and diagnostics button
    ''' panel appears and the home page model text, and any other value hides both panels.
    ''' </summary>
    Private mstrScannerType As String
    Private Sub CSD_Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The install path and scanner type are read first because PopulateHomePanel and the panel
        ' choices below both read mstrScannerType.
        Dim rkey As RegistryKey
        rkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\GEMS")
        mstrAppPath = CType(rkey.GetValue("InstallPath", ""), String).Trim()
        rkey.Close()
        'Get scanner type
        rkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\GEMS\ScannerParams")
        mstrScannerType = CType(rkey.GetValue("ScannerType", ""), String).Trim()
        rkey.Close()
        ' Starts on the Home tab with the other content panels hidden, the state the tab handlers
        ' expect to swap from.
        CurrentPanelOn = panelHomeOn
        CurrentPanelOff = panelHomeOff
        currentPanel = panelHome
        panelHome.Visible = True
        panelErrorLogs.Visible = False
        panelDiagnostics.Visible = False
        panelCalibration.Visible = False

        'resize panels
        panelErrorLogs.Left = panelHome.Left
        panelDiagnostics.Left = panelHome.Left
        panelCalibration.Left = panelHome.Left
        panelErrorLogs.Top = panelHome.Top
        panelDiagnostics.Top = panelHome.Top
        panelCalibration.Top = panelHome.Top
        panelErrorLogs.Width = panelHome.Width
        panelDiagnostics.Width = panelHome.Width
        panelCalibration.Width = panelHome.Width
        panelErrorLogs.Height = panelHome.Height
        panelDiagnostics.Height = panelHome.Height
        panelCalibration.Height = panelHome.Height
        ' Every content panel takes the home panel's rectangle, so the form is sized from it
        ' alone; a 800 by 600 home panel with a 40 high tab image gives a 809 by 667 form.
        Width = panelHome.Width + 9  'add 9 for the width of the form
        Height = panelHome.Height + panelHomeOn.Height + 27 'add 27 for the tabcontrol height

        ' The home page is filled once here, after the scanner type is known; later tab clicks do
        ' not refresh it.
        Call PopulateHomePanel()

        'resize the Errorlogs listviews
        lvErrorLogs.Width = panelErrorLogs.Width - 17 '+ 10 for margins + 7 for the vertical scrollbar
        ' The list fills the panel below its own top with a 9 pixel bottom margin; a 600 high
        ' panel with the list at top 40 gives a height of 551.
        lvErrorLogs.Height = panelErrorLogs.Height - lvErrorLogs.Top - 9

        ' The backup and persistent lists take the error list's exact rectangle, so the three list
        ' buttons swap views in place.
        lvErrorLogBackUps.Left = lvErrorLogs.Left
        lvErrorLogBackUps.Top = lvErrorLogs.Top
        lvErrorLogBackUps.Width = lvErrorLogs.Width
        lvErrorLogBackUps.Height = lvErrorLogs.Height
        lvErrorLogBackUps.Left = lvErrorLogs.Left
        lvErrorLogBackUps.Top = lvErrorLogs.Top
        lvErrorLogBackUps.Width = lvErrorLogs.Width
        lvErrorLogBackUps.Height = lvErrorLogs.Height

        lvPersistentLogs.Left = lvErrorLogs.Left
        lvPersistentLogs.Top = lvErrorLogs.Top
        lvPersistentLogs.Width = lvErrorLogs.Width
        lvPersistentLogs.Height = lvErrorLogs.Height

        ' The main error list starts visible with its button in the darker selected shade, the
        ' same pattern the list buttons repeat.
        lvErrorLogs.Visible = True
        lvErrorLogBackUps.Visible = False
        lvPersistentLogs.Visible = False
        btnErrorLogs.BackColor = Color.FromArgb(141, 152, 190)
        btnErrorLogBackUps.BackColor = Color.FromArgb(186, 190, 204)
        btnPersistentLogs.BackColor = Color.FromArgb(186, 190, 204)

        ' FillLogListView creates each row with image index 0, which this list draws from
        ' ImageList1.
        lvErrorLogs.SmallImageList = ImageList1
        lvErrorLogs.LargeImageList = ImageList1
        lvErrorLogs.View = View.Details

        ' All three lists read the same registry log folder, told apart by extension; the
        ' persistent list reads its Persistent subfolder.
        Call FillLogListView(lvErrorLogs, ".log")
        Call FillLogListView(lvErrorLogBackUps, ".log~")
        Call FillLogListView(lvPersistentLogs, ".plog", True)

        ' Name order is the starting sort, the same comparer a click on column 0 sets.
        lvErrorLogs.ListViewItemSorter = New CompareByName
        lvErrorLogBackUps.ListViewItemSorter = New CompareByName
        lvPersistentLogs.ListViewItemSorter = New CompareByName

        ' Each second button panel sits exactly over the first, so one or neither of the pair
        ' shows depending on the scanner type.
        panelCalibrationLocusSP.Top = panelCalibrationLocus.Top
        panelCalibrationLocusSP.Left = panelCalibrationLocus.Left

        If (mstrScannerType = "RS80") Then
            panelCalibrationLocus.Visible = True
            panelCalibrationLocusSP.Visible = False
        ElseIf (mstrScannerType = "MS90") Then
            panelCalibrationLocus.Visible = False
            panelCalibrationLocusSP.Visible = True
        Else
            panelCalibrationLocus.Visible = False
            panelCalibrationLocusSP.Visible = False
        End If

        panelDiagnosticsLocusSP.Top = panelDiagnosticsLocus.Top
        panelDiagnosticsLocusSP.Left = panelDiagnosticsLocus.Left

        If (mstrScannerType = "RS80") Then
            panelDiagnosticsLocus.Visible = True
            panelDiagnosticsLocusSP.Visible = False
        ElseIf (mstrScannerType = "MS90") Then
            panelDiagnosticsLocus.Visible = False
            panelDiagnosticsLocusSP.Visible = True
        Else
            panelDiagnosticsLocus.Visible = False
            panelDiagnosticsLocusSP.Visible = False
        End If

        'add panels to named collection
        panels.Add(panelHome, "panelHome")
        panels.Add(panelErrorLogs, "panelErrorLogs")
        panels.Add(panelDiagnostics, "panelDiagnostics")
        panels.Add(panelCalibration, "panelCalibration")
    End Sub

    ''' <summary>
    ''' Adds one row per file whose extension equals sExtention, with size and last-write columns,
    ''' then paints stripes. It returns with the list untouched when the folder is missing, and it
    ''' never clears existing rows, so a second call adds the files again.
    ''' </summary>
    Private Sub FillLogListView(ByVal lv As ListView, ByVal sExtention As String, Optional ByVal bPersistent As Boolean = False)
        Dim sPath, sAsteriskedExtention As String
        Dim rkey As RegistryKey
        rkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\GEMS\Acquisition")
        sPath = CType(rkey.GetValue("LogDirectory", ""), String).Trim()
        rkey.Close()
        ' lv_DoubleClick and lv_KeyDown rebuild this same Persistent path to open a chosen file.
        If bPersistent Then
            sPath = sPath & "\" & "Persistent"
        End If
        Dim di As New System.IO.DirectoryInfo(sPath)
        If Not di.Exists Then Return

        sAsteriskedExtention = "*" & sExtention
        For Each fi As System.IO.FileInfo In di.GetFiles(sAsteriskedExtention)
            Dim lvItem As New ListViewItem(fi.Name, 0)
            ' A three-letter wildcard such as *.log can also match longer extensions like .log~,
            ' so this exact comparison keeps backup files out of the main list.
            If fi.Extension = sExtention Then
                lv.Items.Add(lvItem)
                ' Bytes over 1024, rounded to whole KB with digit grouping: 1,536,000 bytes gives
                ' "1,500 KB", text that CompareBySize parses back.
                lvItem.SubItems.Add(FormatNumber(fi.Length / 1024, 0, True, TriState.False, True) & " KB")
                ' The date is stored as culture-formatted text, which CompareByDate parses back
                ' with the same culture.
                lvItem.SubItems.Add(fi.LastWriteTime)
            End If
        Next
        'paint alternate row colors
        PaintAlternateBackColour(lv, Color.FromArgb(200, 206, 226), Color.FromArgb(186, 193, 218))
    End Sub

    ''' <summary>
    ''' Colours by display index, even rows c1 and odd rows c2; because indices follow the current
    ''' sort, the column-click handler repaints after sorting. Subitems copy the row colour so the
    ''' stripe spans every column.
    ''' </summary>
    Private Sub PaintAlternateBackColour(ByVal lv As ListView, ByVal c1 As Color, ByVal c2 As Color)
        For Each item As ListViewItem In lv.Items
            If item.Index Mod 2 = 0 Then
                item.BackColor = c1
            Else
                item.BackColor = c2
            End If
            For Each subitem As ListViewItem.ListViewSubItem In item.SubItems
                subitem.BackColor = item.BackColor
            Next
        Next
    End Sub

    'toolbar menu event handlers
    Private Sub TurnHomeOn(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles panelHomeOff.Click
        ' Each tab handler runs the same order: show the clicked tab's On image and hide its Off
        ' image, restore the previous tab's Off image and hide its On image, show the new content
        ' panel, hide the old one, then record the new trio. The active tab's Off image stays
        ' hidden, so it cannot be clicked again.
        panelHomeOn.Visible = True
        panelHomeOff.Visible = False
        ' BringToFront keeps this panel above the others stacked in the shared rectangle.
        panelHome.BringToFront()
        CurrentPanelOff.Visible = True
        CurrentPanelOn.Visible = False
        panels.Item("panelHome").Visible = True
        currentPanel.Visible = False
        CurrentPanelOn = panelHomeOn
        CurrentPanelOff = panelHomeOff
        currentPanel = panels("panelHome")
    End Sub

    Private Sub TurnErrorLogsOn(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles panelErrorLogsOff.Click
        ' Same swap as TurnHomeOn, for the error logs tab.
        panelErrorLogsOn.Visible = True
        panelErrorLogsOff.Visible = False
        panelErrorLogs.BringToFront()
        CurrentPanelOff.Visible = True
        CurrentPanelOn.Visible = False
        panels.Item("panelErrorLogs").Visible = True
        currentPanel.Visible = False
        CurrentPanelOn = panelErrorLogsOn
        CurrentPanelOff = panelErrorLogsOff
        currentPanel = panels("panelErrorLogs")
    End Sub

    Private Sub TurnDiagnosticsOn(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles panelDiagnosticsOff.Click
        ' Same swap as TurnHomeOn, for the diagnostics tab.
        panelDiagnosticsOn.Visible = True
        panelDiagnosticsOff.Visible = False
        panelDiagnostics.BringToFront()
        CurrentPanelOff.Visible = True
        CurrentPanelOn.Visible = False
        panels.Item("panelDiagnostics").Visible = True
        currentPanel.Visible = False
        CurrentPanelOn = panelDiagnosticsOn
        CurrentPanelOff = panelDiagnosticsOff
        currentPanel = panels("panelDiagnostics")
    End Sub

    Private Sub TurnCalibrationOn(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles panelCalibrationOff.Click
        ' Same swap as TurnHomeOn, for the calibration tab.
        panelCalibrationOn.Visible = True
        panelCalibrationOff.Visible = False
        panelCalibration.BringToFront()
        CurrentPanelOff.Visible = True
        CurrentPanelOn.Visible = False
        panels.Item("panelCalibration").Visible = True
        currentPanel.Visible = False
        CurrentPanelOn = panelCalibrationOn
        CurrentPanelOff = panelCalibrationOff
        currentPanel = panels("panelCalibration")

    End Sub

    'Error Logs Panel event handlers
    Private Sub btnErrorLogs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnErrorLogs.Click
        ' Shows only the main error list and gives its button the darker shade; the other two
        ' buttons get the lighter shade.
        lvErrorLogs.Visible = True
        lvErrorLogBackUps.Visible = False
        lvPersistentLogs.Visible = False
        btnErrorLogs.BackColor = Color.FromArgb(141, 152, 190)
        btnErrorLogBackUps.BackColor = Color.FromArgb(186, 190, 204)
        btnPersistentLogs.BackColor = Color.FromArgb(186, 190, 204)
    End Sub

    Private Sub btnErrorLogBackUps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnErrorLogBackUps.Click
        ' Shows only the backup list, with the same button shading rule.
        lvErrorLogs.Visible = False
        lvErrorLogBackUps.Visible = True
        lvPersistentLogs.Visible = False
        btnErrorLogs.BackColor = Color.FromArgb(186, 190, 204)
        btnErrorLogBackUps.BackColor = Color.FromArgb(141, 152, 190)
        btnPersistentLogs.BackColor = Color.FromArgb(186, 190, 204)
    End Sub
    Private Sub btnPersistentLogs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPersistentLogs.Click
        ' Shows only the persistent list, with the same button shading rule.
        lvErrorLogs.Visible = False
        lvErrorLogBackUps.Visible = False
        lvPersistentLogs.Visible = True
        btnErrorLogs.BackColor = Color.FromArgb(186, 190, 204)
        btnErrorLogBackUps.BackColor = Color.FromArgb(186, 190, 204)
        btnPersistentLogs.BackColor = Color.FromArgb(141, 152, 190)
    End Sub
    Private Sub lv_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvErrorLogs.DoubleClick, lvErrorLogBackUps.DoubleClick, lvPersistentLogs.DoubleClick
        Dim key As RegistryKey
        Dim sPath As String
        Dim sFilePath As String
        Dim res As Integer

        ' The log folder is read from the registry again on each double-click, and the persistent
        ' list is recognised by its control name; sender is late-bound, so Name and SelectedItems
        ' resolve at run time.
        key = Registry.LocalMachine.OpenSubKey("SOFTWARE\GEMS\Acquisition")
        sPath = CType(key.GetValue("LogDirectory", ""), String).Trim()
        key.Close()
        If (sender.Name = "lvPersistentLogs") Then
            sPath &= "\Persistent"
        End If
        res = GetDesktopWindow()
        ' With no selected row nothing opens; otherwise the first selected file opens with the
        ' Open verb in its associated program, show command 1, working folder C:\, and the result
        ' is not checked.
        If sender.SelectedItems.Count > 0 Then
            sFilePath = sPath & "\" & sender.SelectedItems(0).Text
            res = ShellExecute(res, "Open", sFilePath, "", "C:\", 1)
        End If
    End Sub
    Private Sub lv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvErrorLogs.KeyDown, lvErrorLogBackUps.KeyDown, lvPersistentLogs.KeyDown
        Dim key As RegistryKey
        Dim sPath As String
        Dim sFilePath As String
        Dim res As Integer

        key = Registry.LocalMachine.OpenSubKey("SOFTWARE\GEMS\Acquisition")
        sPath = CType(key.GetValue("LogDirectory", ""), String).Trim()
        key.Close()
        If (sender.Name = "lvPersistentLogs") Then
            sPath &= "\Persistent"
        End If

        ' Only Enter with a selected row opens a file; other keys still read the registry but do
        ' nothing more.
        If (e.KeyCode = Keys.Enter) AndAlso sender.SelectedItems.Count > 0 Then
            res = GetDesktopWindow()
            sFilePath = sPath & "\" & sender.SelectedItems(0).Text
            res = ShellExecute(res, "Open", sFilePath, "", "C:\", 1)
        End If
    End Sub
    ' Mono stacks a ListView's rows over its column header when it lays the list out hidden (as
    ' Load and a column click do), so a list is laid out again whenever it is shown (or hidden).
    Private Sub lv_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvErrorLogs.VisibleChanged, lvErrorLogBackUps.VisibleChanged, lvPersistentLogs.VisibleChanged
        sender.EndUpdate()
    End Sub
    Private Sub lvErrorLogs_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvErrorLogs.ColumnClick, lvErrorLogBackUps.ColumnClick, lvPersistentLogs.ColumnClick
        ' One comparer type goes on all three lists, so they keep the same order whichever list's
        ' header was clicked; columns 0, 1 and 2 sort by name, size and date, and any other column
        ' re-sorts with the current comparers.
        If e.Column = 0 Then
            lvErrorLogs.ListViewItemSorter = New CompareByName
            lvErrorLogBackUps.ListViewItemSorter = New CompareByName
            lvPersistentLogs.ListViewItemSorter = New CompareByName
        ElseIf e.Column = 1 Then
            lvErrorLogs.ListViewItemSorter = New CompareBySize(1)
            lvErrorLogBackUps.ListViewItemSorter = New CompareBySize(1)
            lvPersistentLogs.ListViewItemSorter = New CompareBySize(1)
        ElseIf e.Column = 2 Then
            lvErrorLogs.ListViewItemSorter = New CompareByDate(2)
            lvErrorLogBackUps.ListViewItemSorter = New CompareByDate(2)
            lvPersistentLogs.ListViewItemSorter = New CompareByDate(2)
        End If
        ' Sorting moves rows to new indices, so the stripes are repainted afterwards.
        lvErrorLogs.Sort()
        lvErrorLogBackUps.Sort()
        lvPersistentLogs.Sort()
        PaintAlternateBackColour(lvErrorLogs, Color.FromArgb(200, 206, 226), Color.FromArgb(186, 193, 218))
        PaintAlternateBackColour(lvErrorLogBackUps, Color.FromArgb(200, 206, 226), Color.FromArgb(186, 193, 218))
        PaintAlternateBackColour(lvPersistentLogs, Color.FromArgb(200, 206, 226), Color.FromArgb(186, 193, 218))
    End Sub

    ''' <summary>
    ''' Sorts rows ascending by file name using culture-sensitive, case-sensitive String.Compare.
    ''' </summary>
    Private Class CompareByName
        Implements IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim itemX As ListViewItem = CType(x, ListViewItem)
            Dim itemY As ListViewItem = CType(y, ListViewItem)
            Return String.Compare(itemX.Text, itemY.Text)
        End Function

    End Class

    ''' <summary>
    ''' Sorts rows ascending by the whole KB number in the chosen subitem.
    ''' </summary>
    Private Class CompareBySize
        Implements IComparer

        Private Index As Integer

        Public Sub New(ByVal subitemIndex As Integer)
            Index = subitemIndex
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim itemX As ListViewItem = CType(x, ListViewItem)
            Dim itemY As ListViewItem = CType(y, ListViewItem)

            Dim textX As String = itemX.SubItems(Index).Text
            Dim textY As String = itemY.SubItems(Index).Text
            ' Takes the text before the space and drops grouping commas, so "1,500 KB" becomes
            ' 1500; against "20 KB" the result is 1480, placing it after, where plain text order
            ' would put it first.
            Dim value As Integer = CInt(textX.Split(" "c)(0).Replace(",", String.Empty))
            Return value - CInt(textY.Split(" "c)(0).Replace(",", String.Empty))
        End Function

    End Class

    ''' <summary>
    ''' Sorts rows oldest first by parsing the chosen subitem, reading back the text FillLogListView
    ''' wrote with the current culture.
    ''' </summary>
    Private Class CompareByDate
        Implements IComparer

        Private Index As Integer

        Public Sub New(ByVal subitemIndex As Integer)
            Index = subitemIndex
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim itemX As ListViewItem = CType(x, ListViewItem)
            Dim itemY As ListViewItem = CType(y, ListViewItem)

            Dim dateX As DateTime = DateTime.Parse(itemX.SubItems(Index).Text)
            Dim dateY As DateTime = DateTime.Parse(itemY.SubItems(Index).Text)
            Return DateTime.Compare(dateX, dateY)
        End Function

    End Class

    'Diagnostics Panel event handlers 
    Private Sub btnShutterController_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShutterController_LocusSP.Click, _
     btnShutterControllerDiag_LocusSP.Click, btnShutterController_Locus.Click, btnShutterControllerDiag_Locus.Click
        ' Each launch handler starts one executable from mstrAppPath through ShellExecute, which
        ' returns 32 or less on failure, so a result below 33 shows a critical (style 16) box. The
        ' message uses the sender's Text, so it names whichever of the shared buttons was clicked.
        Dim hDesktop As Integer
        Dim AppName As String
        Dim res As Integer

        hDesktop = GetDesktopWindow()

        AppName = mstrAppPath & "\ShutterController.exe"
        res = ShellExecute(hDesktop, "Open", AppName, "", "C:\", 1) 'open file returns greater than 32 if succeed
        If (res < 33) Then
            MsgBox(sender.Text() & " could not be found.", 16, "Error")

            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Same launch and failure check as the shutter handler, for ServoRotationApp.exe.
    ''' </summary>
    Private Sub btnServoRotationApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnServoRotationApp.Click, btnServoRotationAppDiag.Click
        Dim hDesktop As Integer
        Dim AppName As String
        Dim res As Integer

        hDesktop = GetDesktopWindow()

        AppName = mstrAppPath & "\ServoRotationApp.exe"
        res = ShellExecute(hDesktop, "Open", AppName, "", "C:\", 1) 'open file returns greater than 32 if succeed
        If (res < 33) Then
            MsgBox(sender.Text() & " could not be found.", 16, "Error")

            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Same launch and failure check, for the stitching calibration executable whose name contains
    ''' spaces.
    ''' </summary>
    Private Sub btnStitchCalibTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStitchCalibTool.Click
        Dim hDesktop As Integer
        Dim AppName As String
        Dim res As Integer

        hDesktop = GetDesktopWindow()

        AppName = mstrAppPath & "\Stitching Calibration Tool.exe"
        res = ShellExecute(hDesktop, "Open", AppName, "", "C:\", 1) 'open file returns greater than 32 if succeed
        If (res < 33) Then
            MsgBox(sender.Text() & " could not be found.", 16, "Error")

            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Same launch and failure check, for SRI_XRay_App.exe.
    ''' </summary>
    Private Sub btnSRIXRayApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSRIXRayApp.Click, btnSRIXRayAppDiag.Click
        Dim hDesktop As Integer
        Dim AppName As String
        Dim res As Integer

        hDesktop = GetDesktopWindow()

        AppName = mstrAppPath & "\SRI_XRay_App.exe"
        res = ShellExecute(hDesktop, "Open", AppName, "", "C:\", 1) 'open file returns greater than 32 if succeed
        If (res < 33) Then
            MsgBox(sender.Text() & " could not be found.", 16, "Error")

            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Same launch and failure check, for XRay_Shutter_CameraInterface_App.exe.
    ''' </summary>
    Private Sub btnXRayCameraShutterInterface_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXRayCameraShutterInterface.Click, btnXRayCameraShutterInterfaceDiag.Click
        Dim hDesktop As Integer
        Dim AppName As String
        Dim res As Integer

        hDesktop = GetDesktopWindow()

        AppName = mstrAppPath & "\XRay_Shutter_CameraInterface_App.exe"
        res = ShellExecute(hDesktop, "Open", AppName, "", "C:\", 1) 'open file returns greater than 32 if succeed
        If (res < 33) Then
            MsgBox(sender.Text() & " could not be found.", 16, "Error")

            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Same launch and failure check, for X_Ray_Controller.exe, shared by four buttons across both
    ''' button panel variants.
    ''' </summary>
    Private Sub btnMotorController_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMotorControllerDiag_LocusSP.Click, _
      btnMotorController_Locus.Click, btnMotorControllerDiag_Locus.Click, btnMotorController_LocusSP.Click
        Dim hDesktop As Integer
        Dim AppName As String
        Dim res As Integer

        hDesktop = GetDesktopWindow()

        AppName = mstrAppPath & "\X_Ray_Controller.exe"
        res = ShellExecute(hDesktop, "Open", AppName, "", "C:\", 1) 'open file returns greater than 32 if succeed
        If (res < 33) Then
            MsgBox(sender.Text() & " could not be found.", 16, "Error")

            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Same launch and failure check, for transgen.exe.
    ''' </summary>
    Private Sub btnTransGen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransGen.Click
        Dim hDesktop As Integer
        Dim AppName As String
        Dim res As Integer

        hDesktop = GetDesktopWindow()

        AppName = mstrAppPath & "\transgen.exe"
        res = ShellExecute(hDesktop, "Open", AppName, "", "C:\", 1)
        If (res < 33) Then
            MsgBox(sender.Text() & " could not be found.", 16, "Error")

            Exit Sub
        End If


    End Sub
    ''' <summary>
    ''' Same launch and failure check, for CalibrationTool.exe.
    ''' </summary>
    Private Sub btnLaunchCalibrationTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLaunchCalibrationTool.Click
        Dim hDesktop As Integer
        Dim AppName As String
        Dim res As Integer

        hDesktop = GetDesktopWindow()

        AppName = mstrAppPath & "\CalibrationTool.exe"
        res = ShellExecute(hDesktop, "Open", AppName, "", "C:\", 1)
        If (res < 33) Then
            MsgBox(sender.Text() & " could not be found.", 16, "Error")
            Exit Sub
        End If


    End Sub

    'runs when home page is selected
    Private Sub PopulateHomePanel()
        ' Fills the home labels once from the registry, the scripting file system object, DNS and
        ' the acquisition library; it reads mstrScannerType, so Load sets that first.
        Dim ssoPC As FileSystemObject = New FileSystemObjectClass()

        Dim ssoDrives As Drives, ssoDrive As Drive

        ssoDrives = ssoPC.Drives

        Dim key As RegistryKey

        key = Registry.LocalMachine.OpenSubKey("SOFTWARE\GEMS")

        Dim ver As String
        ver = CType(key.GetValue("Version", ""), String)
        ' An empty or missing Version value shows the fixed text 2.0.0 instead.
        If (ver.Length < 1) Then
            Me.lblVersion.Text = "2.0.0"
        Else
            Me.lblVersion.Text = ver
        End If

        ' The model label follows the scanner type code, and any other code shows Unknown.
        If (mstrScannerType = "RS80") Then
            lblScannerModel.Text = "eXplore Locus"
        ElseIf (mstrScannerType = "MS90") Then
            lblScannerModel.Text = "eXplore Locus SP"
        Else
            lblScannerModel.Text = "Unknown"
        End If

        lblScannerSN.Text = CType(key.GetValue("SystemSerialID", ""), String).Trim()
        lblXRayTubeSN.Text = CType(key.GetValue("TubeSerialID", ""), String).Trim()
        lblDetectorSN.Text = CType(key.GetValue("DetectorSerialID", ""), String).Trim()

        key.Close()
        key = Registry.LocalMachine.OpenSubKey("SOFTWARE\GEMS\Evolver")
        Dim strraw As String
        strraw = CType(key.GetValue("DataPath", ""), String).Trim()
        key.Close()

        ' The data drive letter is the first character of DataPath, so a path starting D:\ checks
        ' drive D; when that drive does not exist its labels keep their designer text.
        If ssoPC.DriveExists(strraw.Substring(0, 1)) Then

            ssoDrive = ssoPC.GetDrive(strraw.Substring(0, 1))

            lblFreeSpaceDataDriveLabel.Text = "Data Drive (" & ssoDrive.DriveLetter & ") Free Space:"
            ' Free bytes divided by 1024 twice, rounded to whole MB with grouping: 5,368,709,120
            ' bytes gives "5,120 MB".
            lblFreeSpaceDataDrive.Text = FormatNumber(ssoDrive.FreeSpace / 1024 / 1024, 0, True, TriState.False, True) & " MB"

        End If
        If ssoPC.DriveExists("C") Then

            ssoDrive = ssoPC.GetDrive("C")

            lblFreeSpaceCDrive.Text = FormatNumber(ssoDrive.FreeSpace / 1024 / 1024, 0, True, TriState.False, True) & " MB"

        End If

        lblHostName.Text = System.Net.Dns.GetHostName()
        Dim iphe As System.Net.IPHostEntry
        Dim arrayIPAddress As System.Net.IPAddress()
        ' The IP label shows only the first address the host lookup returns.
        iphe = System.Net.Dns.GetHostByName(System.Net.Dns.GetHostName())
        arrayIPAddress = iphe.AddressList
        lblIPAddress.Text = arrayIPAddress(0).ToString()


        ' The library is called again for the second test; codes 1 and 2 name the two known
        ' grabbers, and any other code shows Unknown.
        If (GetFrameGrabberTypeImageAcquisitionDLL() = 1) Then
            lblFrameGrabber.Text = "Coreco X64 CL Express"
        ElseIf (GetFrameGrabberTypeImageAcquisitionDLL() = 2) Then
            lblFrameGrabber.Text = "Atmel FGT"
        Else
            lblFrameGrabber.Text = "Unknown"
        End If
    End Sub

End Class
