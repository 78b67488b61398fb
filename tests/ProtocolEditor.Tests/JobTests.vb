Imports System.IO
Imports Xunit
Imports ProtocolEditor

' One test per job of the protocol editor, driven as a user runs it.
Public Class JobTests
    Inherits EditorFixture

    ' Job: choose a protocol from the list; the editor reads it into the fields.
    <Fact>
    Public Sub ChoosingAProtocolReadsIt()
        Dim f As frmProtocolEditor = StartEditor()
        Assert.Equal("Standard", f.cmbProtocol.Text)
        Assert.Equal("2 x 2", f.cbxBinning.Text)
        f.cmbProtocol.SelectedIndex = f.cmbProtocol.FindStringExact("High_Res")
        Assert.Equal("1 x 1", f.cbxBinning.Text)
        Assert.Equal("3000", f.txtIntegrationTime.Text)
    End Sub

    ' Job: choosing another protocol after an edit offers to save the edited one first.
    <Fact>
    Public Sub ChoosingAnotherProtocolOffersToSaveTheEdit()
        Dim f As frmProtocolEditor = StartEditor()
        Edit(f.txtKVP, "70")
        Using answers As New MessageBoxAnswerer("Yes")
            f.cmbProtocol.SelectedIndex = f.cmbProtocol.FindStringExact("High_Res")
            Assert.Equal(1, answers.Count)
        End Using
        Assert.Equal("70", Saved("Standard", "KVP"))
        Assert.Equal("80", f.txtKVP.Text)
    End Sub

    ' Job: new protocol; the name dialog, then the defaults written under that name.
    <Fact>
    Public Sub NewProtocolWritesTheDefaultsUnderTheGivenName()
        Dim f As frmProtocolEditor = StartEditor()
        f.cmbProtocol.SelectedIndex = f.cmbProtocol.FindStringExact("High_Res")
        Using names As New NameDialogAnswerer("Mouse_Lung"), answers As New MessageBoxAnswerer("OK")
            f.btnNew.PerformClick()
            Assert.Equal(1, names.Shown)
        End Using
        Assert.Equal("Mouse_Lung", f.cmbProtocol.Text)
        Assert.Equal("2", Saved("Mouse_Lung", "BIN_MODE"))
        Assert.Equal("1700", Saved("Mouse_Lung", "INTEGRATION_TIME"))
        Assert.Equal("2 x 2", f.cbxBinning.Text)
    End Sub

    ' Job: save writes the edited protocol to its file.
    <Fact>
    Public Sub SaveWritesTheEditedProtocol()
        Dim f As frmProtocolEditor = StartEditor()
        Edit(f.txtMA, "120")
        f.btnSave.PerformClick()
        Assert.Equal("120", Saved("Standard", "MA"))
    End Sub

    ' Job: save as writes the edited protocol under a new name and leaves the old file alone.
    <Fact>
    Public Sub SaveAsWritesTheEditUnderANewName()
        Dim f As frmProtocolEditor = StartEditor()
        Edit(f.txtFramesToAverage, "4")
        Using names As New NameDialogAnswerer("Standard_4")
            f.btnSaveAs.PerformClick()
        End Using
        Assert.Equal("4", Saved("Standard_4", "FRAMES"))
        Assert.Equal("2", Saved("Standard", "FRAMES"))
        Assert.Equal("Standard_4", f.cmbProtocol.Text)
    End Sub

    ' Job: edit each field; entering shows its help, leaving writes it into the protocol.
    <Theory>
    <InlineData("MS90", "txtKVP", "70", "KVP", "70")>
    <InlineData("MS90", "txtMA", "100", "MA", "100")>
    <InlineData("MS90", "txtHighUA", "90", "HIGH_UA", "90")>
    <InlineData("MS90", "txtLowUA", "20", "LOW_UA", "20")>
    <InlineData("MS90", "txtIntegrationTime", "2000", "INTEGRATION_TIME", "2000")>
    <InlineData("MS90", "txtFramesToAverage", "4", "FRAMES", "4")>
    <InlineData("MS90", "txtAngleOfIncrement", "1", "ANG_INC", "1")>
    <InlineData("MS90", "txtObjectPosition", "80", "OBJECT_POS", "80")>
    <InlineData("RS80", "txtDivider", "2", "DIVIDER", "2")>
    <InlineData("RS80", "txtScansRequired", "3", "BED_NUM_POS", "3")>
    <InlineData("RS80", "txtFOVRequired", "50", "BED_NUM_POS", "3")>
    Public Sub EditedFieldIsWrittenIntoTheProtocol(ByVal scanner As String, ByVal field As String, ByVal value As String, ByVal key As String, ByVal expected As String)
        Dim f As frmProtocolEditor = StartEditor(scanner)
        Dim c As Control = f.Controls.Find(field, True)(0)
        ShowPanelOf(f, c)
        Assert.True(c.Visible And c.Enabled)
        Fire(c, "Enter")
        Assert.NotEqual("", f.lblHelp.Text)
        c.Text = value
        Fire(c, "Validating", New ComponentModel.CancelEventArgs())
        Assert.False(IsError(c))
        f.btnSave.PerformClick()
        Assert.Equal(expected, Saved("Standard", key))
    End Sub

    ' Job: every choice (binning, method, scan type, bright/dark first, multi-brights).
    <Theory>
    <InlineData("MS90", "cbxBinning", 0, "BIN_MODE", "1")>
    <InlineData("MS90", "cbxMethod", 1, "METHOD", "360")>
    <InlineData("MS90", "cbxScanBrightDarkFirst", 1, "SCAN_BRIGHT_FIRST", "yes")>
    <InlineData("RS80", "cbxMultiBrights", 1, "MULTI_BRIGHTS", "yes")>
    <InlineData("RS80", "cbxScanType", 1, "TRIGGER", "edge")>
    <InlineData("RS80", "cbxScanType", 2, "CONTINUOUS", "true")>
    Public Sub ChoiceIsWrittenIntoTheProtocol(ByVal scanner As String, ByVal box As String, ByVal index As Integer, ByVal key As String, ByVal expected As String)
        Dim f As frmProtocolEditor = StartEditor(scanner)
        Dim c As ComboBox = CType(f.Controls.Find(box, True)(0), ComboBox)
        ShowPanelOf(f, c)
        Assert.True(c.Visible And c.Enabled)
        Choose(c, index)
        Assert.NotEqual("", f.lblHelp.Text)
        f.btnSave.PerformClick()
        Assert.Equal(expected, Saved("Standard", key))
    End Sub

    ' Job: the correction check boxes, written when the box is left.
    <Theory>
    <InlineData("chkHighEndOutlier", "HIGH_END_OUTLIER", "no")>
    <InlineData("chkLowEndOutlier", "LOW_END_OUTLIER", "no")>
    <InlineData("chkLongTermTrend", "LONG_TERM_TREND", "no")>
    <InlineData("chkStripNormalize", "STRIP_NORMALIZE", "yes")>
    <InlineData("chkHighDynamicRange", "HIGH_DYNAMIC_RANGE", "yes")>
    Public Sub CorrectionCheckBoxIsWrittenIntoTheProtocol(ByVal box As String, ByVal key As String, ByVal expected As String)
        Dim f As frmProtocolEditor = StartEditor()
        Dim c As CheckBox = CType(f.Controls.Find(box, True)(0), CheckBox)
        ShowPanelOf(f, c)
        Assert.True(c.Visible)
        c.Checked = Not c.Checked
        Fire(c, "Validating", New ComponentModel.CancelEventArgs())
        f.btnSave.PerformClick()
        Assert.Equal(expected, Saved("Standard", key))
    End Sub

    ' Job: the computed figures follow the protocol and the edits.
    <Fact>
    Public Sub ComputedFiguresFollowTheEdits()
        Dim f As frmProtocolEditor = StartEditor()
        Assert.Equal("400", f.txtViews.Text)
        Assert.Equal("33", f.txtEstimatedTime.Text)
        Assert.Equal("0.015", f.txtEffectivePixelSize.Text)
        Assert.Equal("6.4", f.txtXrayTubePower.Text)
        Assert.Equal("772", f.txtDiskSpaceRequired.Text)
        Edit(f.txtAngleOfIncrement, "1")
        Assert.Equal("200", f.txtViews.Text)
        Assert.Equal("18", f.txtEstimatedTime.Text)
        Assert.Equal("388", f.txtDiskSpaceRequired.Text)
        Edit(f.txtObjectPosition, "120")
        Assert.Equal("0.030", f.txtEffectivePixelSize.Text)
        Edit(f.txtKVP, "50")
        Assert.Equal("4.0", f.txtXrayTubePower.Text)
    End Sub

    ' Job: the stitching figures, bed movement and FOV, on the Locus.
    <Fact>
    Public Sub StitchingShowsBedMovementAndFieldOfView()
        Dim f As frmProtocolEditor = StartEditor("RS80")
        f.btnStitching.PerformClick()
        Assert.Equal("20", f.txtBedMovement.Text)
        Assert.Equal("19.8", f.txtFOVRequired.Text)
        Edit(f.txtScansRequired, "3")
        Assert.Equal("59.4", f.txtFOVRequired.Text)
    End Sub

    ' Job: the Basic, Advanced, Stitching and Correction buttons each show their own panel.
    <Fact>
    Public Sub PanelButtonsShowOnePanelEach()
        Dim f As frmProtocolEditor = StartEditor("RS80")
        Dim panels() As Panel = {f.panelBasic, f.panelAdvanced, f.panelStitching, f.PanelCorrection}
        Dim buttons() As Button = {f.btnBasic, f.btnAdvanced, f.btnStitching, f.btnCorrection}
        For i As Integer = 3 To 0 Step -1
            buttons(i).PerformClick()
            For j As Integer = 0 To 3
                Assert.Equal(i = j, panels(j).Visible)
            Next
            Assert.Equal(panels(0).Location, panels(i).Location)
        Next
    End Sub

    ' Job: quit offers to save an edit and tells Evolver which protocol was viewed last.
    <Fact>
    Public Sub QuitSavesOnRequestAndRecordsTheLastViewedProtocol()
        Dim f As frmProtocolEditor = StartEditor()
        f.cmbProtocol.SelectedIndex = f.cmbProtocol.FindStringExact("High_Res")
        Edit(f.txtKVP, "60")
        Using answers As New MessageBoxAnswerer("Yes")
            f.btnQuit.PerformClick()
            Assert.Equal(1, answers.Count)
        End Using
        Assert.True(f.IsDisposed)
        Assert.Equal("60", Saved("High_Res", "KVP"))
        Assert.Equal("High_Res", GetValue("Acquisition", "ProtocolLastViewedInEditor"))
    End Sub

    ' Job: a double click on the logo opens the protocol file in the text editor, found on the
    ' PATH by name (here a script in its place that records what it was given).
    <Fact>
    Public Sub LogoDoubleClickOpensTheProtocolInTheTextEditor()
        Dim f As frmProtocolEditor = StartEditor()
        Dim record As String = Path.Combine(ProtocolDir, "editor.txt")
        File.WriteAllText(Path.Combine(ProtocolDir, "notepad.exe"), "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > '" & record & "'" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(ProtocolDir, "notepad.exe")).WaitForExit()
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", ProtocolDir & ":" & oldPath)
        Try
            Fire(f.lblGELogo, "DoubleClick")
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
        PumpUntil(Function() File.Exists(record), 10)
        Assert.Equal(ProtocolDir & "\Standard.protocol", File.ReadAllText(record))
    End Sub
End Class
