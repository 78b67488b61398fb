' A Windows Forms editor for scan protocol files. It lists the *.protocol files in a directory
' named in the registry, loads the chosen file into one ProtocolClass instance, and shows its
' values on four panels that sit in the same place. Each text edit first passes a keystroke filter
' that restores the last accepted text. It is then range-checked and coloured, and it is written
' into the protocol only when the field loses focus; a combo choice is written as soon as its
' index changes. RefreshInterface copies the protocol into the controls, and
' m_bRefreshingInterface stops the combo handlers from writing those values back. Views, FOV, scan
' time, disk space, pixel size and tube power are recomputed after changes, and m_bModified
' decides when the user is asked to save before switching, creating or quitting.
Option Explicit On
Public Class frmProtocolEditor
    Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		'Add any initialization after the InitializeComponent() call

	End Sub


    ''' <summary>
    ''' Sends a window message straight to a control's handle; here it is used to open or close the
    ''' protocol list from a separate button.
    ''' </summary>
    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer

    ''' <summary>
    ''' Left button down and up, sent as a pair; an lParam of 0 is the point (0,0) in the receiving
    ''' control's client area.
    ''' </summary>
    Private Const WM_LBUTTONDOWN As Long = &H201
    Private Const WM_LBUTTONUP As Long = &H202


    ''' <summary>
    ''' True while RefreshInterface copies protocol values into the controls.
    ''' ComboBox_SelectedIndexChanged then ignores the index changes this causes instead of writing
    ''' them back into the protocol.
    ''' </summary>
    Private m_bRefreshingInterface As Boolean = False

    ''' <summary>
    ''' The protocol being edited. Every field setter, file read and file write goes through this
    ''' one instance, which is reused for each protocol shown rather than created anew.
    ''' </summary>
    Private m_protocolFile As New ProtocolClass

    ''' <summary>
    ''' One name dialog reused by New and Save As; its ProtocolName is cleared before each showing
    ''' so an old name is not offered again.
    ''' </summary>
    Private formNewProtocol As New frmNewProtocol

    ''' <summary>
    ''' Directory that holds the *.protocol files, read from the registry by
    ''' FillListWithProtocolFileNames. Protocol paths are built as this directory, a backslash, the
    ''' listed name and the extension.
    ''' </summary>
    Private m_sProtocolPath As String

    ''' <summary>
    ''' Full path of the protocol on screen. It is set on every list selection, even when no such
    ''' file exists yet, and emptied by New; an empty value makes Save fall back to Save As.
    ''' </summary>
    Private m_sCurrentProtocolFile As String

    ''' <summary>
    ''' Text of the control that last gained focus. Text boxes and combo boxes share it, which holds
    ''' up because only the focused control is compared against it.
    ''' </summary>
    Private m_sBeforeText As String
    ''' <summary>
    ''' Last accepted text of each text box, keyed by the control object itself, so
    ''' TextBox_TextChanged can undo a rejected keystroke.
    ''' </summary>
    Private m_WorkingTexts As New System.Collections.Generic.Dictionary(Of Object, String)

    ''' <summary>
    ''' Combo index saved together with m_sBeforeText; kept as text and converted back to an integer
    ''' when assigned to SelectedIndex.
    ''' </summary>
    Private m_iBeforeIndex As String

    ''' <summary>
    ''' Set when an edited value is written into the protocol or a combo's text changes, and cleared
    ''' after loading, creating or saving. It decides whether a save prompt appears before
    ''' switching, creating or quitting.
    ''' </summary>
    Private m_bModified As Boolean = False

    ' Detector parameters
    Private m_TypeOfScanner As Scanner_Type
    ''' <summary>
    ''' Bed travel per scan: the registry distance for the current binning less 0.2, so a stored 20
    ''' gives 19.8. The FOV shown is always scans times this value.
    ''' </summary>
    Private m_dBedMovement As Double
    ''' <summary>
    ''' Detector spacing, the detector position for the selected binning and the object position;
    ''' ReadDetectorRegValues refreshes them before each pixel size calculation.
    ''' </summary>
    Private m_dDetectorSpacing As Double
    Private m_dDetectorPosition As Double
    Private m_dObjectPosition As Double

    ''' <summary>
    ''' Help texts for voltage and current, built once in Load from the limits ProtocolClass reports
    ''' then, and not rebuilt when another protocol is loaded.
    ''' </summary>
    Private m_HelpText_KV As String
    Private m_HelpText_MA As String

    ''' <summary>
    ''' Set only while Save As adds and selects the new name, so cmbProtocol_SelectedIndexChanged
    ''' skips its save prompt for that one selection.
    ''' </summary>
    Private m_bDoingSaveAs As Boolean = False

    ''' <summary>
    ''' Idle window caption; WriteProtocolFile puts it back after showing its saving caption.
    ''' </summary>
    Public Const m_strAppName As String = "WELVIVEX eXplore Protocol Editor"
    Public Const m_strAppShortName As String = "Protocol Editor"

#Region " Load "
    ''' <summary>
    ''' Lays out the form, adapts the controls to the scanner type in the registry, fills the fixed
    ''' combo lists and sets starting values, then fills and selects the protocol list. Selecting an
    ''' item runs cmbProtocol_SelectedIndexChanged, which loads that protocol and refreshes every
    ''' control, so the combos must already hold their items by then.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set Window Caption
        Me.Text = m_strAppName

        ' The form size is taken from the basic panel and the help panel. The other three panels
        ' then get the basic panel's size and place, so exactly one of them is visible at a time.
        Me.Width = (panelBasic.Left * 2) + panelBasic.Width + 7

        Me.Height = PanelHelp.Top + PanelHelp.Height + 32
        btnBasic.BackColor = Color.FromArgb(104, 117, 163)

        lblVersion.Text = AssemblyVersion.GetSystemRevision("Version: ")

        panelBasic.Visible = True
        panelAdvanced.Visible = False
        panelStitching.Visible = False
        PanelCorrection.Visible = False

        panelAdvanced.Size = panelBasic.Size
        panelAdvanced.Location = panelBasic.Location

        panelStitching.Size = panelBasic.Size
        panelStitching.Location = panelBasic.Location

        PanelCorrection.Size = panelBasic.Size
        PanelCorrection.Location = panelBasic.Location

        Dim regKey As Microsoft.Win32.RegistryKey
        ' The scanner type decides which controls exist. A ScannerType value other than the two
        ' recognised strings leaves m_TypeOfScanner at the enum's default value. Load expects this
        ' key to be present.
        regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ScannerParams", True)
        Dim scannerType As String = CStr(regKey.GetValue("ScannerType", ""))
        regKey.Close()
        If (scannerType = "MS90") Then
            m_TypeOfScanner = Scanner_Type.Locus_SP
        ElseIf (scannerType = "RS80") Then
            m_TypeOfScanner = Scanner_Type.Locus
        End If

        ' Locus
        If (m_TypeOfScanner = Scanner_Type.Locus_SP) Then
            ' On Scanner_Type.Locus_SP the multi-bright, trigger and divider controls and the
            ' stitching tab are hidden, and the object position row moves up into the freed space.
            ' Scanner_Type.Locus instead hides the object position row; its value then comes from
            ' the registry in ReadDetectorRegValues.
            lblMultiBrights.Visible = False
            cbxMultiBrights.Visible = False
            gbxTriggerDivider.Visible = False
            lblTrigger.Visible = False
            cbxScanType.Visible = False
            lblDivider.Visible = False
            txtDivider.Visible = False

            lblObjectPosition.Top = 127
            txtObjectPosition.Top = 123
            lblObjectPositionMM.Top = 125
            btnStitching.Visible = False

        ElseIf (m_TypeOfScanner = Scanner_Type.Locus) Then
            lblObjectPosition.Visible = False
            txtObjectPosition.Visible = False
            lblObjectPositionMM.Visible = False
        End If


        ' Item order matters here. RefreshInterface and both combo handlers address these items by
        ' index, and CalculateEstimatedScanTime and CalculateDiskSpaceRequired read the first
        ' character of the binning text as the bin factor.
        Me.cbxMethod.Items.Add("Short Scan")
        Me.cbxMethod.Items.Add("360 Degree")

        Me.cbxBinning.Items.Add("1 x 1")
        Me.cbxBinning.Items.Add("2 x 2")
        Me.cbxBinning.Items.Add("4 x 4")

        Me.cbxScanBrightDarkFirst.Items.Add("No")
        Me.cbxScanBrightDarkFirst.Items.Add("Yes")

        Me.cbxMultiBrights.Items.Add("No")
        Me.cbxMultiBrights.Items.Add("Yes")
        Me.cbxMultiBrights.SelectedIndex = 0

        Me.cbxScanType.Items.Add("Normal")
        Me.cbxScanType.Items.Add("Gated")
        Me.cbxScanType.Items.Add("Continuous")
        Me.cbxScanType.SelectedIndex = 0

        'initialize data values
        regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
        ' The first bed movement uses the 2x2 distance. RefreshInterface reads it again for the
        ' binning of the protocol it loads.
        txtBedMovement.Text = CStr(regKey.GetValue("MultiBedDistance_2", "0"))
        m_dBedMovement = CDbl(txtBedMovement.Text) - 0.2
        regKey.Close()

        txtFOVRequired.Text = "45"

        ' Scans required is a numeric up-down limited to 1 to 6 whole scans. These limits also
        ' bound a typed scan count and the scan count derived from a typed FOV.
        txtScansRequired.Minimum = 1
        txtScansRequired.Maximum = 6
        txtScansRequired.DecimalPlaces = 0
        txtScansRequired.Increment = 1

        chkHighEndOutlier.Checked = True
        chkLowEndOutlier.Checked = True
        chkLongTermTrend.Checked = True

        chkStripNormalize.Checked = False
        chkHighDynamicRange.Checked = False

        m_HelpText_KV = "Voltage:  The x-ray tube voltage, from " & m_protocolFile.Min_KV & " to " & m_protocolFile.Max_KV & " kVp.  Voltage times current must stay within the maximum tube power."
        m_HelpText_MA = "Current:  The x-ray tube current, from " & m_protocolFile.Min_MA & " to " & m_protocolFile.Max_MA & " uA.  Voltage times current must stay within the maximum tube power."

        'Disable High UA - Mass Balancing for Locus machines for Upgrade 4.05.2
        If (m_TypeOfScanner = Scanner_Type.Locus) Then
            ' Locus disables the high current box, but RefreshInterface still fills it from the
            ' protocol and CheckMaxPowerExceeded still colours it.
            txtHighUA.Enabled = False
            ToolTip1.SetToolTip(txtHighUA, "Not applicable for Locus")
        End If

        'read the multi-bright registry entry, and disable the combo box if its not valid
        regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
        ' Multi-brights can be chosen only when the registry directory exists and holds at least
        ' one *.vff file; otherwise the box is disabled and left at No.
        Dim sDirectory As String = CStr(regKey.GetValue("MultiBrightDirectory", ""))
        If Not (System.IO.Directory.Exists(sDirectory)) Then
            cbxMultiBrights.Enabled = False
            cbxMultiBrights.SelectedIndex = 0
        Else
            Dim s() As String = System.IO.Directory.GetFiles(sDirectory, "*.vff")
            If (s.Length < 1) Then
                cbxMultiBrights.Enabled = False
                cbxMultiBrights.SelectedIndex = 0
            End If
        End If
        regKey.Close()

        FillListWithProtocolFileNames()
        m_bModified = False

        'load previously selected or last viewed checksheet
        regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
        ' The saved path is reduced to a bare name so it can be found in the list. An empty value
        ' is replaced by a dummy name because FileInfo rejects an empty path. A missing file,
        ' another extension or an unlisted name selects the first protocol instead, if there is
        ' one.
        Dim protocolPath As String = CStr(regKey.GetValue("ProtocolSelected", ""))
        If protocolPath.Trim.Length = 0 Then protocolPath = "empty"
        Dim fi As New System.IO.FileInfo(protocolPath)
        If fi.Exists And (fi.Extension.ToLower() = ".protocol") Then
            protocolPath = fi.Name
            ' Strips the extension: 'Spine.protocol' has 14 characters, less 9, which leaves
            ' 'Spine'.
            protocolPath = Strings.Left(protocolPath, Len(protocolPath) - Len(".protocol"))
            Dim iIndex As Integer = cmbProtocol.FindStringExact(protocolPath)
            If iIndex >= 0 Then
                cmbProtocol.SelectedIndex = iIndex
            ElseIf cmbProtocol.Items.Count > 0 Then
                cmbProtocol.SelectedIndex = 0
            End If
        Else
            If cmbProtocol.Items.Count > 0 Then cmbProtocol.SelectedIndex = 0
        End If
        regKey.Close()
    End Sub
    ''' <summary>
    ''' Reads the protocol directory from the registry, creating the key if it is absent, and lists
    ''' the *.protocol files there by name without extension. If the directory is missing, an error
    ''' box is shown and the list is not changed.
    ''' </summary>
    Private Sub FillListWithProtocolFileNames()
        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\\GEMS\\Evolver")
        m_sProtocolPath = CStr(regKey.GetValue("ProtocolPath", ""))
        regKey.Close()
        'First fill combo with protocols which have already been made
        If Not System.IO.Directory.Exists(m_sProtocolPath) Then
            MsgBox("Error: Protocol path '" & m_sProtocolPath & "' does not exist", MsgBoxStyle.Critical, "Error")
        Else
            Dim protocolFile As String
            Dim sFiles() As String = System.IO.Directory.GetFiles(m_sProtocolPath, "*.protocol")
            Dim fi As Object

            ' The list is cleared only after the directory is known to exist, so a missing
            ' directory keeps the names already listed.
            cmbProtocol.Items.Clear()
            For Each protocolFile In sFiles
                fi = New System.IO.FileInfo(protocolFile)
                protocolFile = CStr(fi.Name)
                cmbProtocol.Items.Add(Strings.Left(protocolFile, Len(protocolFile) - Len(".protocol")))
            Next
        End If
    End Sub
#End Region


#Region " Panel Display "
    ''' <summary>
    ''' Each tab button shows its panel and brings it to the front, colours itself as selected and
    ''' the other three as unselected, and clears the help text. The four handlers differ only in
    ''' which panel and button they treat as active.
    ''' </summary>
    Private Sub btnBasic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBasic.Click
        panelBasic.Visible = True
        panelBasic.BringToFront()
        btnBasic.BackColor = Color.FromArgb(104, 117, 163)

        panelAdvanced.Visible = False
        panelStitching.Visible = False
        PanelCorrection.Visible = False

        btnAdvanced.BackColor = Color.FromArgb(186, 190, 204)
        btnStitching.BackColor = Color.FromArgb(186, 190, 204)
        btnCorrection.BackColor = Color.FromArgb(186, 190, 204)

        lblHelp.Text = ""
    End Sub
    Private Sub btnAdvanced_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdvanced.Click
        panelAdvanced.Visible = True
        panelAdvanced.BringToFront()
        btnAdvanced.BackColor = Color.FromArgb(104, 117, 163)

        panelBasic.Visible = False
        panelStitching.Visible = False
        PanelCorrection.Visible = False

        btnBasic.BackColor = Color.FromArgb(186, 190, 204)
        btnStitching.BackColor = Color.FromArgb(186, 190, 204)
        btnCorrection.BackColor = Color.FromArgb(186, 190, 204)

        lblHelp.Text = ""
    End Sub
    Private Sub btnStitching_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStitching.Click
        panelStitching.Visible = True
        panelStitching.BringToFront()
        btnStitching.BackColor = Color.FromArgb(104, 117, 163)

        panelBasic.Visible = False
        panelAdvanced.Visible = False
        PanelCorrection.Visible = False

        btnBasic.BackColor = Color.FromArgb(186, 190, 204)
        btnAdvanced.BackColor = Color.FromArgb(186, 190, 204)
        btnCorrection.BackColor = Color.FromArgb(186, 190, 204)

        lblHelp.Text = ""
    End Sub
    Private Sub btnCorrection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCorrection.Click
        PanelCorrection.Visible = True
        PanelCorrection.BringToFront()
        btnCorrection.BackColor = Color.FromArgb(104, 117, 163)

        panelBasic.Visible = False
        panelAdvanced.Visible = False
        panelStitching.Visible = False

        btnBasic.BackColor = Color.FromArgb(186, 190, 204)
        btnAdvanced.BackColor = Color.FromArgb(186, 190, 204)
        btnStitching.BackColor = Color.FromArgb(186, 190, 204)

        lblHelp.Text = ""
    End Sub
#End Region


#Region " Protocol Selection "
    ''' <summary>
    ''' The protocol list opens from this button. Focusing the combo and sending it a button down
    ''' and up toggles its drop-down the way a click would.
    ''' </summary>
    Private Sub btnComboReplacement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnComboReplacement.Click
        cmbProtocol.Focus()

        ' Toggles the state of the combobox
        SendMessage(cmbProtocol.Handle, WM_LBUTTONDOWN, 0, 0)
        SendMessage(cmbProtocol.Handle, WM_LBUTTONUP, 0, 0)
    End Sub
    ''' <summary>
    ''' Loads the newly selected protocol. Unsaved changes are offered for saving first, unless Save
    ''' As caused this selection, and that save still writes to the old m_sCurrentProtocolFile
    ''' before it is replaced below. A listed name with no file, such as a name Save As has just
    ''' added, keeps the protocol in memory unchanged.
    ''' </summary>
    Private Sub cmbProtocol_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProtocol.SelectedIndexChanged
        'Prevent drop down from opening
        cmbProtocol.Focus()

        If Not (m_bDoingSaveAs) Then

            If m_bModified Then
                If MsgBox("Do you wish to save the previous protocol?", MsgBoxStyle.YesNo, "Save modified protocol") = MsgBoxResult.Yes Then
                    btnSave_Click(Nothing, Nothing)
                End If
            End If
        End If

        ' The path is set even when the file does not exist. Save As relies on this, because
        ' WriteProtocolFile then writes to the name just added.
        m_sCurrentProtocolFile = m_sProtocolPath & "\" & cmbProtocol.Text & ".protocol"

        Dim fi As New System.IO.FileInfo(m_sCurrentProtocolFile)
        If fi.Exists() Then
            m_protocolFile.ReadProtocolFile(m_sProtocolPath & "\" & cmbProtocol.Text & ".protocol")
        End If

        RefreshInterface()
        m_bModified = False
    End Sub
#End Region


#Region " Interface Setup "
    ''' <summary>
    ''' Copies every protocol value into its control and recomputes the derived figures. Text box
    ''' updates still pass through TextBox_TextChanged, which recolours them. Combo changes are not
    ''' written back into the protocol because m_bRefreshingInterface is set.
    ''' </summary>
    Private Sub RefreshInterface()
        m_bRefreshingInterface = True

        txtViews.Text = CStr(m_protocolFile.Views)
        txtAngleOfIncrement.Text = CStr(m_protocolFile.AngleOfIncrement)

        txtKVP.Text = CStr(m_protocolFile.KV)
        txtMA.Text = CStr(m_protocolFile.MA)
        txtIntegrationTime.Text = CStr(m_protocolFile.IntegrationTime)

        If (m_protocolFile.Method = ScanMethod.Short_Scan) Then
            cbxMethod.SelectedIndex = 0
        Else
            cbxMethod.SelectedIndex = 1
        End If

        ' Only bin factors 1, 2 and 4 map to an item; any other value leaves the previous
        ' selection in place.
        If m_protocolFile.Binning = 1 Then
            cbxBinning.SelectedIndex = 0
        ElseIf m_protocolFile.Binning = 2 Then
            cbxBinning.SelectedIndex = 1
        ElseIf m_protocolFile.Binning = 4 Then
            cbxBinning.SelectedIndex = 2
        End If

        txtFramesToAverage.Text = CStr(m_protocolFile.FramesToAverage)

        If m_protocolFile.ScanBrightDarkFirst Then
            cbxScanBrightDarkFirst.SelectedIndex = 1
        Else
            cbxScanBrightDarkFirst.SelectedIndex = 0
        End If

        txtHighUA.Text = CStr(m_protocolFile.HighUA)
        txtLowUA.Text = CStr(m_protocolFile.LowUA)

        If Not m_protocolFile.MultiBrights Then
            cbxMultiBrights.SelectedIndex = 0
        Else
            cbxMultiBrights.SelectedIndex = 1
        End If

        ' Normal means internal triggering. Gated and Continuous both use edge triggering and
        ' differ only by ContinuousScan. A breath-hold trigger leaves the box as it was.
        If (m_protocolFile.Trigger = TriggerMode.Internal) Then
            cbxScanType.SelectedIndex = 0
        ElseIf (m_protocolFile.Trigger = TriggerMode.Edge) Then
            If (m_protocolFile.ContinuousScan = False) Then
                cbxScanType.SelectedIndex = 1
            Else
                cbxScanType.SelectedIndex = 2
            End If
        ElseIf (m_protocolFile.Trigger = TriggerMode.BreathHold) Then
            ' NON - Existant
        End If
        txtDivider.Text = CStr(m_protocolFile.Divider)

        txtObjectPosition.Text = CStr(m_protocolFile.ObjectPosition)

        ' Each check box mirrors its protocol flag. Because the flag is Boolean, one of the two
        ' branches always applies.
        If m_protocolFile.HighEndOutlier = False Then
            chkHighEndOutlier.Checked = False
        ElseIf m_protocolFile.HighEndOutlier = True Then
            chkHighEndOutlier.Checked = True
        End If

        If m_protocolFile.LowEndOutlier = False Then
            chkLowEndOutlier.Checked = False
        ElseIf m_protocolFile.LowEndOutlier = True Then
            chkLowEndOutlier.Checked = True
        End If

        If m_protocolFile.LongTermTrend = False Then
            chkLongTermTrend.Checked = False
        ElseIf m_protocolFile.LongTermTrend = True Then
            chkLongTermTrend.Checked = True
        End If

        If m_protocolFile.StripNormalize = False Then
            chkStripNormalize.Checked = False
        ElseIf m_protocolFile.StripNormalize = True Then
            chkStripNormalize.Checked = True
        End If

        If m_protocolFile.HighDynamicRange = False Then
            chkHighDynamicRange.Checked = False
        ElseIf m_protocolFile.HighDynamicRange = True Then
            chkHighDynamicRange.Checked = True
        End If


        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
        ' The bed distance is stored per binning; with Binning 4 the value MultiBedDistance_4 is
        ' read, and it defaults to 0 when absent.
        txtBedMovement.Text = CStr(regKey.GetValue("MultiBedDistance_" & CStr(m_protocolFile.Binning), "0"))
        m_dBedMovement = CDbl(txtBedMovement.Text) - 0.2
        regKey.Close()

        ' Calculate Tables
        txtScansRequired.Text = CStr(m_protocolFile.BedNumPos)
        Try
            ' FOV is scans times bed movement, so 3 scans at 19.8 give 59.4. If a conversion
            ' fails, the previous FOV text stays.
            txtFOVRequired.Text = (CDbl(txtScansRequired.Text) * m_dBedMovement).ToString("#.######")
        Catch
        End Try

        ' The minimum check runs before the maximum check, so CheckMaxIntegrationMet can leave a
        ' below-minimum mark in place.
        CalculateEstimatedScanTime()
        CalculateDiskSpaceRequired()
        CalculatePixelSize()
        CheckMaxPowerExceeded()
        CheckMinIntegrationMet()
        CheckMaxIntegrationMet()

        m_bRefreshingInterface = False
    End Sub
#End Region


#Region " Text Validation "
    ''' <summary>
    ''' Saves the combo's text and index for ComboBox_TextChanged to fall back on, and shows the
    ''' help text for that box.
    ''' </summary>
    Private Sub ComboBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxMethod.Enter, cbxBinning.Enter, cbxScanBrightDarkFirst.Enter, cbxMultiBrights.Enter, cbxScanType.Enter
        m_sBeforeText = CStr(sender.Text)
        m_iBeforeIndex = CStr(sender.SelectedIndex)

        If sender.Name = cbxMethod.Name Then
            lblHelp.Text = "Scan technique:  Choose Short Scan to perform a quicker scan (requires only 200 degrees of data).  Choose 360 to perform a full 360 degree scan."
        ElseIf sender.Name = cbxBinning.Name Then
            lblHelp.Text = "Detector Bin mode:  This option affects the resolution of the scan.  1x1 mode collects 4 times more data than 2x2 mode and 16 times more data than 4x4 mode."
        ElseIf sender.Name = cbxScanBrightDarkFirst.Name Then
            lblHelp.Text = "Scan bright and dark first:  Select Yes if you wish to collect the bright and dark field before the scan, as opposed to after the scan."
        ElseIf sender.Name = cbxMultiBrights.Name Then
            lblHelp.Text = "Multi-brights:  If Yes is chosen, a corresponding bright field is used for every 5 degrees of rotation."
        ElseIf (sender.name = cbxScanType.Name) Then
            lblHelp.Text = "Scan type:  Normal is the default scan type.  Choose gated for respiratory gating.  Choose continuous for continuous motion of the gantry."
        End If

        Call CalculateEstimatedScanTime()
    End Sub
    ''' <summary>
    ''' Checks each keystroke and then the field's limits, colouring the field; nothing is written
    ''' into the protocol here, because TextBox_Validating does that. Any conversion failure or
    ''' thrown range message falls into the Catch, which marks the field with the message, or with
    ''' no tooltip for fields that have none.
    ''' </summary>
    Private Sub TextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAngleOfIncrement.TextChanged, txtKVP.TextChanged, txtMA.TextChanged, txtIntegrationTime.TextChanged, txtHighUA.TextChanged, txtLowUA.TextChanged, txtFramesToAverage.TextChanged, txtFOVRequired.TextChanged, txtObjectPosition.TextChanged, txtDivider.TextChanged, txtScansRequired.TextChanged
        Dim sError As String
        Dim sWorkingText As String = Nothing

        ' Text that IsNumeric rejects, or that contains "-", "$" or a space, is replaced by the
        ' box's last accepted text in m_WorkingTexts. A lone "." is kept so a decimal can be started,
        ' and empty text is left as it is.
        Try
            If (sender.Text = ".") Then
                m_WorkingTexts(sender) = CStr(sender.Text)
            ElseIf Not (IsNumeric(sender.Text)) Or (InStr(sender.Text, "-") > 0) Or (InStr(sender.Text, "$") > 0) Or (InStr(sender.Text, " ") > 0) Then
                If (sender.Text.Length > 0) Then
                    m_WorkingTexts.TryGetValue(sender, sWorkingText)
                    ' Assigning Text raises this handler again with the restored text, which then
                    ' passes. Typing 'a' after '12' restores '12'; a box with no recorded text is
                    ' emptied.
                    sender.Text = sWorkingText
                End If
            Else
                m_WorkingTexts(sender) = CStr(sender.Text)
            End If

            ' A lone '.' or an empty box fails CDbl or CInt in these checks and is marked by the
            ' Catch, so it is kept but shown as invalid.
            If sender.Name = txtAngleOfIncrement.Name Then
                sError = "Angle of increment must be between " & m_protocolFile.Min_Angle_Of_Increment & " and " & m_protocolFile.Max_Angle_Of_Increment.ToString("#.0") & " degrees."
                If (CDbl(txtAngleOfIncrement.Text) > m_protocolFile.Max_Angle_Of_Increment) Or (CDbl(txtAngleOfIncrement.Text) < m_protocolFile.Min_Angle_Of_Increment) Then
                    Throw New Exception(sError)
                Else
                    TextFieldOkay(sender)
                End If
            ElseIf (sender.Name = txtKVP.Name) Or (sender.Name = txtMA.Name) Then
                Call CheckMaxPowerExceeded(sender)

                ' The power shown is kV times uA over 1000: 80 and 450 give 36.0.
                txtXrayTubePower.Text = String.Format("{0:0.0}", CDbl(txtKVP.Text) * CDbl(txtMA.Text) / 1000)
            ElseIf (sender.Name = txtHighUA.Name) Or (sender.Name = txtLowUA.Name) Then
                Call CheckMaxPowerExceeded(sender)
            ElseIf (sender.Name = txtIntegrationTime.Name) Then
                Call CheckMinIntegrationMet()
                Call CheckMaxIntegrationMet()
            ElseIf (sender.Name = txtHighUA.Name) Or (sender.Name = txtLowUA.Name) Then
                Call CheckMaxPowerExceeded(sender)
            ElseIf (sender.Name = txtFramesToAverage.Name) Then
                ' Frames to average must be a whole number of at least 1. An empty box or '0' is
                ' marked without a tooltip.
                If (sender.Text.Length = 0) Or (CInt(sender.Text) < 1) Then
                    Throw New Exception("")
                Else
                    TextFieldOkay(sender)
                End If
            ElseIf (sender.Name = txtObjectPosition.Name) Then
                sError = "Object position must be greater or equal to " & m_protocolFile.MagDiff.ToString("#.0") & "."
                If (CDbl(txtObjectPosition.Text) < m_protocolFile.MagDiff) Then
                    Throw New Exception(sError)
                Else
                    TextFieldOkay(sender)
                End If
            ElseIf (sender.Name = txtDivider.Name) Then
                If (sender.Text.Length = 0) Then
                    Throw New Exception("")
                Else
                    TextFieldOkay(sender)
                End If
            ElseIf (sender.Name = txtScansRequired.Name) Then
                sError = "The number of scans required must be between " & CStr(txtScansRequired.Minimum) & " and " & CStr(txtScansRequired.Maximum) & "."
                ' Scan counts outside the up-down's limits are rejected; an accepted count
                ' recomputes the FOV at once from the bed movement.
                If (CInt(txtScansRequired.Text) < txtScansRequired.Minimum) Or (CInt(txtScansRequired.Text) > txtScansRequired.Maximum) Then
                    Throw New Exception(sError)
                Else
                    TextFieldOkay(sender)

                    ' Calculate FOV
                    txtFOVRequired.Text = (CDbl(txtScansRequired.Text) * m_dBedMovement).ToString("#.######")
                End If
            End If

            ' Reached only by edits that pass their check; a thrown error skips the scan time
            ' refresh.
            Call CalculateEstimatedScanTime()

        Catch
            TextFieldError(sender, sError)
        End Try


    End Sub
    ''' <summary>
    ''' Check boxes write their state into the protocol when they lose focus. They do not set
    ''' m_bModified, so changing only a check box raises no save prompt.
    ''' </summary>
    Private Sub chkHighEndOutlier_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles chkHighEndOutlier.Validating, chkLongTermTrend.Validating, chkLowEndOutlier.Validating, chkStripNormalize.Validating, chkHighDynamicRange.Validating
        If sender.Name = chkHighEndOutlier.Name Then
            m_protocolFile.HighEndOutlier = chkHighEndOutlier.Checked
        ElseIf sender.Name = chkLowEndOutlier.Name Then
            m_protocolFile.LowEndOutlier = chkLowEndOutlier.Checked
        ElseIf sender.Name = chkLongTermTrend.Name Then
            m_protocolFile.LongTermTrend = chkLongTermTrend.Checked
        ElseIf sender.Name = chkStripNormalize.Name Then
            m_protocolFile.StripNormalize = chkStripNormalize.Checked
        ElseIf sender.Name = chkHighDynamicRange.Name Then
            m_protocolFile.HighDynamicRange = chkHighDynamicRange.Checked
        End If
    End Sub
    Private Sub txtScansRequired_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtScansRequired.ValueChanged

    End Sub
    ''' <summary>
    ''' The text is saved on entry, as the last accepted text for TextBox_TextChanged and to tell
    ''' in TextBox_Validating whether the field was edited.
    ''' </summary>
    Private Sub TextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAngleOfIncrement.Enter, txtKVP.Enter, txtMA.Enter, txtIntegrationTime.Enter, txtHighUA.Enter, txtLowUA.Enter, txtFramesToAverage.Enter, txtFOVRequired.Enter, txtObjectPosition.Enter, txtDivider.Enter, txtScansRequired.Enter
        m_sBeforeText = CStr(sender.Text)
        m_WorkingTexts(sender) = CStr(sender.Text)

        If sender.Name = txtKVP.Name Then
            lblHelp.Text = m_HelpText_KV
        ElseIf sender.Name = txtMA.Name Then
            lblHelp.Text = m_HelpText_MA
        ElseIf sender.Name = txtIntegrationTime.Name Then
            ' The integration limits are always asked for with -1, the same argument every caller
            ' in this form passes.
            lblHelp.Text = "Exposure time:  The time in milliseconds that the detector collects each frame, from " & CStr(m_protocolFile.Min_IntegrationTime(-1)) & " to " & CStr(m_protocolFile.Max_IntegrationTime(-1)) & " ms in this bin mode."
        ElseIf sender.Name = txtAngleOfIncrement.Name Then
            lblHelp.Text = "Angle of increment:  The rotation in degrees between two views, from " & m_protocolFile.Min_Angle_Of_Increment & " to " & m_protocolFile.Max_Angle_Of_Increment.ToString("#.0") & ".  A smaller angle takes more views."
        ElseIf sender.Name = txtFramesToAverage.Name Then
            lblHelp.Text = "Frames to average:  The number of frames averaged at each view.  More frames give less noise and a longer scan."
        ElseIf sender.Name = txtHighUA.Name Then
            lblHelp.Text = "High current:  The x-ray tube current in uA for the high part of the scan (mass balancing).  0 turns it off."
        ElseIf sender.Name = txtLowUA.Name Then
            lblHelp.Text = "Low current:  The x-ray tube current in uA for the low part of the scan (mass balancing).  0 turns it off."
        ElseIf sender.Name = txtObjectPosition.Name Then
            lblHelp.Text = "Object position:  The distance of the object in mm, at least " & m_protocolFile.MagDiff.ToString("#.0") & ".  It sets the magnification and the pixel size."
        ElseIf sender.Name = txtDivider.Name Then
            lblHelp.Text = "Divider:  The trigger divider of the scan type."
        ElseIf sender.Name = txtScansRequired.Name Then
            lblHelp.Text = "Scans required:  The number of bed positions scanned and stitched together, from " & CStr(txtScansRequired.Minimum) & " to " & CStr(txtScansRequired.Maximum) & "."
        ElseIf sender.Name = txtFOVRequired.Name Then
            lblHelp.Text = "FOV required:  The field of view in mm along the bed.  The number of scans that cover it is set from the bed movement."
        End If
    End Sub
    ''' <summary>
    ''' An edited field is written into the protocol when it loses focus. A value that the protocol
    ''' refuses leaves the field marked with the reason and the protocol unchanged.
    ''' </summary>
    Private Sub TextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtAngleOfIncrement.Validating, txtKVP.Validating, txtMA.Validating, txtIntegrationTime.Validating, txtHighUA.Validating, txtLowUA.Validating, txtFramesToAverage.Validating, txtFOVRequired.Validating, txtObjectPosition.Validating, txtDivider.Validating, txtScansRequired.Validating
        ' Text equal to what TextBox_Enter recorded leaves the protocol and m_bModified untouched.
        If sender.Text = m_sBeforeText Then Exit Sub

        Try
            If sender.Name = txtKVP.Name Then
                ' Whole-number fields are converted with CInt, which rounds, so '80.6' becomes 81.
                ' A setter that throws is handled by the Catch like a failed conversion.
                m_protocolFile.KV = CInt(txtKVP.Text)
            ElseIf sender.Name = txtMA.Name Then
                m_protocolFile.MA = CInt(txtMA.Text)
            ElseIf sender.Name = txtHighUA.Name Then
                m_protocolFile.HighUA = CInt(txtHighUA.Text)
            ElseIf sender.Name = txtLowUA.Name Then
                m_protocolFile.LowUA = CInt(txtLowUA.Text)
            ElseIf sender.Name = txtIntegrationTime.Name Then
                m_protocolFile.IntegrationTime = CInt(txtIntegrationTime.Text)
            ElseIf sender.Name = txtFramesToAverage.Name Then
                m_protocolFile.FramesToAverage = CInt(txtFramesToAverage.Text)
            ElseIf sender.Name = txtAngleOfIncrement.Name Then
                m_protocolFile.AngleOfIncrement = CDbl(txtAngleOfIncrement.Text)
                ' A new angle changes the view count, which UpdateViews also writes into the
                ' protocol.
                Call UpdateViews()
            ElseIf sender.Name = txtObjectPosition.Name Then
                m_protocolFile.ObjectPosition = CDbl(txtObjectPosition.Text)
                ' Object position feeds the pixel size only on Scanner_Type.Locus_SP; on Locus
                ' ReadDetectorRegValues takes it from the registry.
                Call CalculatePixelSize()
            ElseIf sender.Name = txtDivider.Name Then
                m_protocolFile.Divider = CInt(txtDivider.Text)
            ElseIf (sender.Name = txtScansRequired.Name) Or (sender.Name = txtFOVRequired.Name) Then
                ' A field of view is met by the scans that cover it; the FOV shown is then theirs.
                Dim iScans As Integer
                If sender.Name = txtScansRequired.Name Then
                    iScans = CInt(txtScansRequired.Text)
                Else
                    ' A typed FOV is rounded up to whole scans: 45 over 19.8 per scan is 2.27, so
                    ' 3 scans, and the FOV shown becomes 59.4.
                    iScans = CInt(Math.Ceiling(CDbl(txtFOVRequired.Text) / m_dBedMovement))
                End If
                If (iScans < txtScansRequired.Minimum) Or (iScans > txtScansRequired.Maximum) Then
                    Throw New Exception("The number of scans required must be between " & CStr(txtScansRequired.Minimum) & " and " & CStr(txtScansRequired.Maximum) & ".")
                End If
                ' Setting Value puts the derived count into the up-down, and the FOV box is
                ' recoloured to clear any mark left by an earlier refused FOV.
                txtScansRequired.Value = iScans
                txtFOVRequired.Text = (iScans * m_dBedMovement).ToString("#.######")
                TextFieldOkay(txtFOVRequired)
                m_protocolFile.BedNumPos = iScans
            End If
        Catch ex As Exception
            ' Leaving here skips setting m_bModified, so a refused value changes neither the
            ' protocol nor the modified flag.
            TextFieldError(sender, ex.Message)
            Exit Sub
        End Try

        m_bModified = True
        Call CalculateEstimatedScanTime()
        Call CalculateDiskSpaceRequired()
    End Sub
    ''' <summary>
    ''' Typed text that is not one of the box's items is undone to the text and index saved on
    ''' entry, and accepted text becomes the new saved state. Any difference from the saved text
    ''' sets m_bModified, even one that is then undone.
    ''' </summary>
    Private Sub ComboBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxMethod.TextChanged, cbxBinning.TextChanged, cbxScanBrightDarkFirst.TextChanged, cbxMultiBrights.TextChanged, cbxScanType.TextChanged
        If sender.Text <> m_sBeforeText Then
            m_bModified = True

            If sender.Name = cbxMethod.Name Then
                If Not ((sender.Text = sender.Items.Item(0)) Or (sender.Text = sender.Items.Item(1))) Then
                    sender.SelectedIndex = m_iBeforeIndex
                    sender.Text = m_sBeforeText
                End If
                m_sBeforeText = CStr(sender.Text)
                m_iBeforeIndex = CStr(sender.SelectedIndex)

                ' A method change alters the view count: 200 degrees for Short Scan, 360
                ' otherwise.
                Call UpdateViews()
            ElseIf sender.Name = cbxBinning.Name Then
                If Not ((sender.Text = sender.Items.Item(0)) Or (sender.Text = sender.Items.Item(1)) Or (sender.Text = sender.Items.Item(2))) Then
                    sender.SelectedIndex = m_iBeforeIndex
                    sender.Text = m_sBeforeText
                    ' An undone binning text leaves without recalculating time or disk space.
                    Exit Sub
                Else
                    m_sBeforeText = CStr(sender.Text)
                    m_iBeforeIndex = CStr(sender.SelectedIndex)
                End If
            ElseIf sender.Name = cbxScanBrightDarkFirst.Name Then
                If Not ((sender.Text = sender.Items.Item(0)) Or (sender.Text = sender.Items.Item(1))) Then
                    sender.SelectedIndex = m_iBeforeIndex
                    sender.Text = m_sBeforeText
                End If
                m_sBeforeText = CStr(sender.Text)
                m_iBeforeIndex = CStr(sender.SelectedIndex)
            ElseIf sender.Name = cbxMultiBrights.Name Then
                If Not ((sender.Text = sender.Items.Item(0)) Or (sender.Text = sender.Items.Item(1))) Then
                    sender.SelectedIndex = m_iBeforeIndex
                    sender.Text = m_sBeforeText
                End If
                m_sBeforeText = CStr(sender.Text)
                m_iBeforeIndex = CStr(sender.SelectedIndex)
            ElseIf (sender.Name = cbxScanType.Name) Then
                If Not ((sender.Text = sender.Items.Item(0)) Or (sender.Text = sender.Items.Item(1)) Or (sender.Text = sender.Items.Item(2))) Then
                    sender.SelectedIndex = m_iBeforeIndex
                    sender.Text = m_sBeforeText
                End If
                m_sBeforeText = CStr(sender.Text)
                m_iBeforeIndex = CStr(sender.SelectedIndex)
            End If
        End If

        Call CalculateEstimatedScanTime()
        Call CalculateDiskSpaceRequired()
    End Sub
    ''' <summary>
    ''' A choice is written into the protocol; ComboBox_TextChanged marks it modified. While
    ''' RefreshInterface sets the boxes from the protocol, nothing is written back.
    ''' </summary>
    Private Sub ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxMethod.SelectedIndexChanged, cbxBinning.SelectedIndexChanged, cbxScanBrightDarkFirst.SelectedIndexChanged, cbxMultiBrights.SelectedIndexChanged, cbxScanType.SelectedIndexChanged
        ' A cleared selection, index -1, writes nothing.
        If m_bRefreshingInterface Or (sender.SelectedIndex < 0) Then Exit Sub

        If sender.Name = cbxMethod.Name Then
            If sender.SelectedIndex = 0 Then
                m_protocolFile.Method = ScanMethod.Short_Scan
            Else
                m_protocolFile.Method = ScanMethod.Full_360
            End If
        ElseIf sender.Name = cbxBinning.Name Then
            Select Case sender.SelectedIndex
                Case 0 ' 1x1
                    m_protocolFile.Binning = 1
                Case 1 ' 2x2
                    m_protocolFile.Binning = 2
                Case 2 ' 4x4
                    m_protocolFile.Binning = 4
            End Select

            ' The bed movement, and with it the FOV, is set per binning.
            Dim regKey As Microsoft.Win32.RegistryKey
            ' The new binning selects a different bed distance, which in turn changes the FOV.
            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
            txtBedMovement.Text = CStr(regKey.GetValue("MultiBedDistance_" & CStr(m_protocolFile.Binning), "0"))
            m_dBedMovement = CDbl(txtBedMovement.Text) - 0.2
            regKey.Close()
            ' The FOV keeps the scan count and takes the new bed movement: 3 scans at 9.8 become
            ' 29.4.
            txtFOVRequired.Text = (CDbl(txtScansRequired.Text) * m_dBedMovement).ToString("#.######")

            ' Pixel size, the integration limits, scan time and disk space all depend on the bin
            ' factor, so all are redone.
            CalculatePixelSize()
            CheckMinIntegrationMet()
            CheckMaxIntegrationMet()
            CalculateEstimatedScanTime()
            CalculateDiskSpaceRequired()
        ElseIf sender.Name = cbxScanBrightDarkFirst.Name Then
            m_protocolFile.ScanBrightDarkFirst = (sender.SelectedIndex = 1)
        ElseIf sender.Name = cbxMultiBrights.Name Then
            m_protocolFile.MultiBrights = (sender.SelectedIndex = 1)
        ElseIf sender.Name = cbxScanType.Name Then
            ' Normal, Gated and Continuous, as RefreshInterface maps them.
            If sender.SelectedIndex = 0 Then
                m_protocolFile.Trigger = TriggerMode.Internal
                m_protocolFile.ContinuousScan = False
            Else
                m_protocolFile.Trigger = TriggerMode.Edge
                m_protocolFile.ContinuousScan = (sender.SelectedIndex = 2)
            End If
        End If
    End Sub
#End Region


#Region " Calculate Views "
    ''' <summary>
    ''' Views are the scan arc divided by the angle, rounded up. Short Scan covers 200 degrees, so
    ''' an angle of 0.5 gives 400; 360 degrees with 0.7 gives 514.3, so 515. A non-numeric or
    ''' non-positive angle leaves the views unchanged.
    ''' </summary>
    Private Sub UpdateViews()
        If IsNumeric(txtAngleOfIncrement.Text) AndAlso CDbl(txtAngleOfIncrement.Text) > 0 Then
            If (cbxMethod.Text.ToLower = "short scan") Then
                txtViews.Text = CStr(CInt(Math.Ceiling(200 / CDbl(txtAngleOfIncrement.Text))))
                m_protocolFile.Views = CInt(txtViews.Text)
            Else
                txtViews.Text = CStr(CInt(Math.Ceiling(360 / CDbl(txtAngleOfIncrement.Text))))
                m_protocolFile.Views = CInt(txtViews.Text)
            End If
        End If
    End Sub
#End Region


#Region " Create New Protocol File "
    ''' <summary>
    ''' Offers to save unsaved changes to the protocol's own FileName, then asks for a name. An
    ''' empty or already listed name runs the whole handler again. A valid name is added and
    ''' selected, defaults are set and written at once, and the form is refreshed. Cancelling leaves
    ''' m_sCurrentProtocolFile empty, so a later Save goes to Save As.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        m_sCurrentProtocolFile = ""

        cmbProtocol.Text = ""
        txtEstimatedTime.Text = "0"

        If m_bModified Then
            If MsgBox("Do you wish to save the current protocol?", MsgBoxStyle.YesNo, "Save protocol") = MsgBoxResult.Yes Then
                MsgBox("Writing previous: " & m_protocolFile.FileName)

                m_protocolFile.WriteProtocolFile(m_protocolFile.FileName)
                m_bModified = False
            End If
        End If

        formNewProtocol.lblInstructions.Text = "Enter a name for the new protocol:"
        formNewProtocol.ProtocolName = ""

        If formNewProtocol.ShowDialog = Windows.Forms.DialogResult.OK Then
            If formNewProtocol.ProtocolName.Length > 0 Then
                If Not (cmbProtocol.FindStringExact(formNewProtocol.ProtocolName) < 0) Then
                    MsgBox("The protocol " & formNewProtocol.ProtocolName & " already exists." & vbCrLf & "Choose a new protocol name.", MsgBoxStyle.Critical, "Warning")
                    btnNew_Click(sender, e)

                    Exit Sub
                Else
                    ' Selecting the added name runs cmbProtocol_SelectedIndexChanged, which points
                    ' m_sCurrentProtocolFile at the new path. No file exists yet, so nothing is
                    ' read before the defaults are written below.
                    cmbProtocol.SelectedIndex = cmbProtocol.Items.Add(formNewProtocol.ProtocolName)

                    m_protocolFile.SetToDefaultValues()
                    m_protocolFile.FileName = m_sProtocolPath & "\" & formNewProtocol.ProtocolName & ".protocol"

                    MsgBox("Writing new protocol: " & m_protocolFile.FileName)
                    m_protocolFile.WriteProtocolFile(m_protocolFile.FileName)

                    Me.RefreshInterface()
                    m_bModified = False

                    formNewProtocol.ProtocolName = ""
                End If
            Else
                MsgBox("The protocol name was empty." & vbCrLf & "Type a protocol name.", MsgBoxStyle.Critical, "Warning")
                btnNew_Click(sender, e)

                Exit Sub
            End If
        End If
    End Sub
#End Region


#Region " Save Protocol "
    ''' <summary>
    ''' An empty current path, as after a cancelled New, turns Save into Save As.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If m_sCurrentProtocolFile.Length = 0 Then
            btnSaveAs_Click(Nothing, Nothing)
        Else
            WriteProtocolFile()
        End If
    End Sub
    ''' <summary>
    ''' Returns to the name prompt until the user cancels or gives a new, non-empty name. The name
    ''' is then added and selected, and the protocol in memory is written under it.
    ''' </summary>
    Private Sub btnSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAs.Click
Start:
        formNewProtocol.lblInstructions.Text = "Enter a protocol name to save to:"
        formNewProtocol.ProtocolName = ""

        Select Case formNewProtocol.ShowDialog()

            Case Windows.Forms.DialogResult.Cancel
                Exit Sub

            Case Windows.Forms.DialogResult.OK
                If formNewProtocol.ProtocolName.Length > 0 Then
                    If Not (cmbProtocol.FindStringExact(formNewProtocol.ProtocolName) < 0) Then
                        MsgBox("The protocol " & formNewProtocol.ProtocolName & " already exists." & vbCrLf & "Choose a new protocol name.", MsgBoxStyle.Critical, "Warning")
                        GoTo Start
                    Else
                        m_bDoingSaveAs = True
                        ' The selection points m_sCurrentProtocolFile at the new path without
                        ' reading anything, because the file does not exist, and clears
                        ' m_bModified. DoEvents handles pending messages while the save prompt is
                        ' still suppressed.
                        cmbProtocol.SelectedIndex = cmbProtocol.Items.Add(formNewProtocol.ProtocolName)
                        Application.DoEvents()
                        m_bDoingSaveAs = False

                        m_protocolFile.FileName = m_sProtocolPath & "\" & formNewProtocol.ProtocolName & ".protocol"

                        formNewProtocol.ProtocolName = ""

                        ' Writes to m_sCurrentProtocolFile, which the selection above already
                        ' pointed at the new name.
                        WriteProtocolFile()
                        Exit Sub
                    End If
                Else
                    MsgBox("The protocol name was empty." & vbCrLf & "Type a protocol name.", MsgBoxStyle.Critical, "Warning")
                End If

        End Select
        GoTo Start
    End Sub
#End Region


#Region " Quit Application "
    ''' <summary>
    ''' Yes saves and then quits, No quits without saving, and Cancel stays. Before closing, the
    ''' selected name without extension is stored in the registry.
    ''' </summary>
    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        If m_bModified Then
            Select Case MsgBox("The protocol has been modified.  Would you like to save your changes?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, m_strAppName)
                Case MsgBoxResult.Yes
                    btnSave_Click(Nothing, Nothing)
                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
        End If

        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
        regKey.SetValue("ProtocolLastViewedInEditor", cmbProtocol.SelectedItem)
        regKey.Close()

        Me.Close()
    End Sub
#End Region


#Region " Calculate Estimated Scan Time "
    ''' <summary>
    ''' Estimates the scan time and shows it as hours and minutes, or N/A for gated scans. Any
    ''' failed conversion, such as an empty box, is swallowed and leaves the previous text.
    ''' </summary>
    Private Sub CalculateEstimatedScanTime()
        Dim nMinutes As Integer
        Dim nTimePerFrame As Integer
        Dim dScanTime As Double
        Dim nEstScanTimeInMS As Integer
        Dim sTime As String

        Try
            If cbxScanType.Text = "Gated" Then
                txtEstimatedTime.Text = "N/A"
                Exit Sub
            End If

            ' Timing Tables
            nTimePerFrame = CInt(txtIntegrationTime.Text) + m_protocolFile.bin_speeds(CInt(cbxBinning.Text.Substring(0, 1))) + 200
            nEstScanTimeInMS = nTimePerFrame * CInt(txtFramesToAverage.Text) * CInt(txtViews.Text) + (527 * CInt(txtViews.Text))

            If CInt(txtScansRequired.Text) > 1 Then nEstScanTimeInMS *= CInt(txtScansRequired.Text)

            ' Bright and dark fields each take ten frames per averaged frame, capped at 50: 3
            ' frames give 30 and 8 give 50. In the example, 20 frames at 350 ms add 7000 ms each
            ' for bright and dark.
            If CInt(txtFramesToAverage.Text) * 10 > 50 Then
                If m_protocolFile.Brights Then
                    If m_protocolFile.Bright Then nEstScanTimeInMS += 50 * nTimePerFrame
                    If m_protocolFile.Dark Then nEstScanTimeInMS += 50 * nTimePerFrame
                End If

            Else
                If m_protocolFile.Brights Then
                    If m_protocolFile.Bright Then nEstScanTimeInMS += CInt(txtFramesToAverage.Text) * 10 * nTimePerFrame
                    If m_protocolFile.Dark Then nEstScanTimeInMS += CInt(txtFramesToAverage.Text) * 10 * nTimePerFrame
                End If
            End If

            ' Add 25 seconds for extra time not shown in the *.protocol file
            nEstScanTimeInMS += (25 * 1000)

            If m_TypeOfScanner = Scanner_Type.Locus_SP Then
                ' Scanner_Type.Locus_SP adds one more set of averaged frames.
                nEstScanTimeInMS += (1 * CInt(txtFramesToAverage.Text) * nTimePerFrame)
            End If

            ' Milliseconds become minutes, and \ then gives whole hours after rounding its Double
            ' operand. In the example, 490800 + 14000 + 25000 = 529800 ms is 8.83 minutes: no
            ' hours, shown as '9'. 75.4 minutes would show as '1 hr, 15'.
            dScanTime = CDbl(nEstScanTimeInMS / (1000 * 60))
            nMinutes = CInt(dScanTime \ 60)

            ' Below one hour sTime stays unset, and concatenating it adds nothing to the text.
            If (nMinutes > 0) Then
                If (nMinutes = 1) Then
                    sTime = "1 hr, "
                Else
                    sTime = CStr(nMinutes) & " hrs, "
                End If
            End If

            dScanTime -= nMinutes * 60
            txtEstimatedTime.Text = sTime & CStr(CInt(Math.Round(dScanTime)))

        Catch
        End Try
    End Sub
#End Region


#Region " Calculate Disk Space Required "
    ''' <summary>
    ''' Estimates disk space in MB: one image per view, one more each for bright and dark, and the
    ''' transform file for the bin factor if it exists. Any failure is swallowed and leaves the
    ''' previous text.
    ''' </summary>
    Private Sub CalculateDiskSpaceRequired()
        Dim dDiskSpaceRequired As Double
        Dim dImageSize As Double
        Dim sInstallPath As String

        Try
            ' Image size in MB for a full 360 degree scan with bin 1
            dImageSize = 8050000 / 1024 / 1024 / CDbl(cbxBinning.Text.Substring(0, 1)) / CDbl(cbxBinning.Text.Substring(0, 1))

            dDiskSpaceRequired = dImageSize * CDbl(txtViews.Text)
            If m_protocolFile.Bright Then dDiskSpaceRequired += dImageSize
            If m_protocolFile.Dark Then dDiskSpaceRequired += dImageSize

            ' Lets add the AutoCal transform file

            Dim regKey As Microsoft.Win32.RegistryKey
            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\", True)
            sInstallPath = CStr(regKey.GetValue("InstallPath", ""))
            sInstallPath &= "\Parameters\transform" & CStr(m_protocolFile.Binning) & ".dat"

            Dim fiAutoCalTransformFile As New System.IO.FileInfo(sInstallPath)

            If (fiAutoCalTransformFile.Exists) Then
                dDiskSpaceRequired += (fiAutoCalTransformFile.Length / 1024 / 1024)
            End If
            regKey.Close()

            sInstallPath = CStr(dDiskSpaceRequired)
            ' Shown grouped with no decimals, so 3953.7 appears as '3,954'.
            sInstallPath = String.Format("{0:#,###}", dDiskSpaceRequired)

            txtDiskSpaceRequired.Text = sInstallPath

        Catch
        End Try
    End Sub
#End Region


#Region " Save Protocol File "
    ''' <summary>
    ''' Writes the protocol to m_sCurrentProtocolFile while the caption says it is saving. DoEvents
    ''' repaints the caption before the write blocks, and the pause keeps it on screen. On failure
    ''' the message is shown and m_bModified stays set.
    ''' </summary>
    Private Sub WriteProtocolFile()
        Try
            Me.Text = "WELVIVEX eXplore Protocol Editor - Saving..."
            System.Windows.Forms.Application.DoEvents()
            m_protocolFile.WriteProtocolFile(m_sCurrentProtocolFile)

            System.Threading.Thread.Sleep(750)
            Me.Text = m_strAppName
        Catch ex As Exception
            Me.Text = m_strAppName
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Exit Sub
        End Try

        m_bModified = False
    End Sub
#End Region


#Region " X-Ray Tube Power Validation "
    ''' <summary>
    ''' Checks voltage, current and the two mass balancing currents against the protocol limits and
    ''' colours each box. Voltage or current is marked when it is outside its own range or when
    ''' their product exceeds Max_Power, so a power breach marks both boxes. A failed conversion
    ''' marks only the box that caused the change.
    ''' </summary>
    Private Function CheckMaxPowerExceeded(Optional ByVal sender As Object = Nothing) As Boolean
        Dim sToolTip As String
        Dim bReturn As Boolean

        bReturn = True

        ' KV / MA
        Try
            If (CInt(txtKVP.Text) * CInt(txtMA.Text) > m_protocolFile.Max_Power) Or (CInt(txtKVP.Text) < m_protocolFile.Min_KV) Or (CInt(txtKVP.Text) > m_protocolFile.Max_KV) Then
                sToolTip = "Voltage must be in the range of " & m_protocolFile.Min_KV & " to " & m_protocolFile.Max_KV & "."
                TextFieldError(txtKVP, sToolTip)
            Else
                sToolTip = "Voltage must be in the range of " & m_protocolFile.Min_KV & " to " & m_protocolFile.Max_KV & "."
                TextFieldOkay(txtKVP, sToolTip)
                bReturn = False
            End If
            If (CInt(txtKVP.Text) * CInt(txtMA.Text) > m_protocolFile.Max_Power) Or (CInt(txtMA.Text) < m_protocolFile.Min_MA) Or (CInt(txtMA.Text) > m_protocolFile.Max_MA) Then
                sToolTip = "Current must be in the range of " & m_protocolFile.Min_MA & " to " & m_protocolFile.Max_MA & "."
                TextFieldError(txtMA, sToolTip)
            Else
                sToolTip = "Current must be in the range of " & m_protocolFile.Min_MA & " to " & m_protocolFile.Max_MA & "."
                TextFieldOkay(txtMA, sToolTip)
                bReturn = False
            End If

            If (CInt(txtKVP.Text) * CInt(txtMA.Text) > m_protocolFile.Max_Power) Then
                sToolTip = "Maximum x-ray tube power has been exceeded." & vbCrLf & "Maximum x-ray tube power is " & CStr(m_protocolFile.Max_Power) & "."
                TextFieldError(txtXrayTubePower, sToolTip)
                TextFieldError(lblXrayTubePower, sToolTip)
                TextFieldError(lblXrayTubePower2, sToolTip)
            Else
                sToolTip = "Maximum x-ray tube power is " & CStr(m_protocolFile.Max_Power) & "."
                LabelOkay(txtXrayTubePower, sToolTip)
                LabelOkay(lblXrayTubePower, sToolTip)
                LabelOkay(lblXrayTubePower2, sToolTip)
                bReturn = False
            End If

        Catch
            If Not (sender Is Nothing) Then
                If sender.Name = txtKVP.Name Then
                    TextFieldError(txtKVP)
                ElseIf sender.Name = txtMA.Name Then
                    TextFieldError(txtMA)
                End If
            End If
            bReturn = False
        End Try

        ' HighUA
        Try
            sToolTip = "Maximum x-ray tube power has been exceeded." & vbCrLf & "Maximum x-ray tube power is " & CStr(m_protocolFile.Max_Power) & "."
            bReturn = True
            ' A mass balancing current of 0 means off and is accepted below Min_MA. Any other
            ' value must lie within the current range and, multiplied by the voltage, stay within
            ' Max_Power.
            If (CInt(txtKVP.Text) * CInt(txtHighUA.Text) > m_protocolFile.Max_Power) Or (CInt(txtHighUA.Text) > m_protocolFile.Max_MA) Or ((CInt(txtHighUA.Text) < m_protocolFile.Min_MA) And Not (CInt(txtHighUA.Text) = 0)) Then
                TextFieldError(txtHighUA, sToolTip)
            Else
                TextFieldOkay(txtHighUA)
                bReturn = False
            End If
        Catch
            TextFieldError(txtHighUA, sToolTip)
        End Try

        ' LowUA
        Try
            sToolTip = "Maximum x-ray tube power has been exceeded." & vbCrLf & "Maximum x-ray tube power is " & CStr(m_protocolFile.Max_Power) & "."
            bReturn = True
            If (CInt(txtKVP.Text) * CInt(txtLowUA.Text) > m_protocolFile.Max_Power) Or (CInt(txtLowUA.Text) > m_protocolFile.Max_MA) Or ((CInt(txtLowUA.Text) < m_protocolFile.Min_MA) And Not (CInt(txtLowUA.Text) = 0)) Then
                TextFieldError(txtLowUA, sToolTip)
            Else
                TextFieldOkay(txtLowUA)
                bReturn = False
            End If
        Catch
            TextFieldError(txtLowUA, sToolTip)
        End Try

        ' bReturn is reset before each section, so the value returned is that of the low current
        ' check alone: True when it marked the box.
        Return bReturn
    End Function
    ''' <summary>
    ''' Marks an exposure time above the maximum, and also when the text does not convert. It clears
    ''' the mark only when the time also meets the minimum.
    ''' </summary>
    Private Function CheckMaxIntegrationMet() As Boolean
        Try
            If (CInt(txtIntegrationTime.Text) > m_protocolFile.Max_IntegrationTime(-1)) Then
                TextFieldError(txtIntegrationTime, "Exposure time must be no more than " & CStr(m_protocolFile.Max_IntegrationTime(-1)) & " ms")
            ElseIf (CInt(txtIntegrationTime.Text) >= m_protocolFile.Min_IntegrationTime(-1)) Then
                ' Runs after CheckMinIntegrationMet, so a time below the minimum stays marked.
                TextFieldOkay(txtIntegrationTime)
            End If
        Catch
            TextFieldError(txtIntegrationTime, "Exposure time must be no more than " & CStr(m_protocolFile.Max_IntegrationTime(-1)) & " ms")
        End Try
    End Function
    ''' <summary>
    ''' Marks an exposure time below the minimum and clears the mark otherwise. It must run before
    ''' CheckMaxIntegrationMet, which may then mark a time above the maximum.
    ''' </summary>
    Private Function CheckMinIntegrationMet() As Boolean
        Try
            If (CInt(txtIntegrationTime.Text) < m_protocolFile.Min_IntegrationTime(-1)) Then
                TextFieldError(txtIntegrationTime, "Exposure time must be at least " & CStr(m_protocolFile.Min_IntegrationTime(-1)) & " ms")
            Else
                TextFieldOkay(txtIntegrationTime)
            End If
        Catch
            TextFieldError(txtIntegrationTime, "Exposure time must be at least " & CStr(m_protocolFile.Min_IntegrationTime(-1)) & " ms")
        End Try
    End Function
#End Region


#Region " Set Colors "
    ''' <summary>
    ''' Error, valid-field and valid-label colours. Each call also replaces the control's tooltip,
    ''' so an okay call without text removes an earlier error tooltip.
    ''' </summary>
    Private Sub TextFieldError(ByVal ctl As Object, Optional ByVal sToolTip As String = "")
        ctl.BackColor = Color.FromArgb(255, 229, 6)
        ToolTip1.SetToolTip(ctl, sToolTip)
    End Sub
    Private Sub TextFieldOkay(ByVal ctl As Object, Optional ByVal sToolTip As String = "")
        ctl.BackColor = Color.FromArgb(200, 206, 226)
        ToolTip1.SetToolTip(ctl, sToolTip)
    End Sub
    Private Sub LabelOkay(ByVal ctl As Object, Optional ByVal sToolTip As String = "")
        ctl.BackColor = Color.FromArgb(141, 152, 190)
        ToolTip1.SetToolTip(ctl, sToolTip)
    End Sub
#End Region


#Region " Calculate Pixel Size "
    ''' <summary>
    ''' Reads the detector spacing, and the detector position for the selected binning, from the
    ''' registry. The object position comes from the registry on Scanner_Type.Locus and from the
    ''' protocol on Scanner_Type.Locus_SP. Empty registry values keep the fields' previous values.
    ''' </summary>
    Private Sub ReadDetectorRegValues()
        'Read other settings from registry.  Consider if these should be saved with the protocol
        'as well
        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
        If Not regKey Is Nothing Then
            Dim s As String

            s = CStr(regKey.GetValue("DetectorSpacing", ""))
            If StrComp(s, "") <> 0 Then m_dDetectorSpacing = CDbl(s)

            s = CStr(regKey.GetValue("DetectorPosition", ""))
            If StrComp(s, "") <> 0 Then
                Dim sa() As String
                ' The position value holds one space-separated number per binning, in item order,
                ' so '200 210 220' gives 210 at 2x2. With no binning selected, the previous
                ' position stays.
                sa = Split(s, " ")

                Select Case cbxBinning.SelectedIndex
                    Case 0 ' 1x1
                        m_dDetectorPosition = CDbl(sa(0))
                    Case 1 ' 2x2
                        m_dDetectorPosition = CDbl(sa(1))
                    Case 2 ' 4x4
                        m_dDetectorPosition = CDbl(sa(2))
                End Select
            End If
        End If


        ' For Locus
        If m_TypeOfScanner = Scanner_Type.Locus Then
            ' Read from the key opened above, so on Locus the pixel size follows the registry
            ' value rather than the edited object position.
            m_dObjectPosition = CDbl(regKey.GetValue("MagDiff", "0"))
        ElseIf m_TypeOfScanner = Scanner_Type.Locus_SP Then
            m_dObjectPosition = m_protocolFile.ObjectPosition
        End If


        regKey.Close()
    End Sub
    ''' <summary>
    ''' Pixel size is bin times detector spacing times object position, divided by detector
    ''' position: 2 x 0.05 x 40 / 200 = 0.020. With no binning selected, bin stays 0 and so does the
    ''' result.
    ''' </summary>
    Private Function CalculatePixelSize() As Double
        Dim bin As Integer
        Dim dPixelSize As Double

        If cbxBinning.SelectedIndex = 0 Then
            bin = 1 ' 1x1
        ElseIf cbxBinning.SelectedIndex = 1 Then
            bin = 2 ' 2x2
        ElseIf cbxBinning.SelectedIndex = 2 Then
            bin = 4 ' 4x4
        End If

        ReadDetectorRegValues()
        dPixelSize = bin * m_dDetectorSpacing * m_dObjectPosition
        dPixelSize = dPixelSize / m_dDetectorPosition
        txtEffectivePixelSize.Text = dPixelSize.ToString("0.000")

        Return dPixelSize
    End Function
#End Region


#Region " Logo "
    ' On double-click on the logo, service staff can edit the protocol file manually
    Private Sub lblGELogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblGELogo.DoubleClick
        ' Opens the current protocol file in Notepad, with the path quoted so spaces survive. The
        ' form does not read the file again afterwards, so manual edits show up only after it is
        ' selected again.
        Shell("notepad.exe " & Chr(34) & m_sCurrentProtocolFile & Chr(34), AppWinStyle.NormalFocus)
    End Sub

#End Region
End Class
