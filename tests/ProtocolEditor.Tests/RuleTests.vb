Imports System.ComponentModel
Imports System.IO
Imports Xunit
Imports ProtocolEditor

' The rules, branches and error paths the editor's jobs rest on.
Public Class RuleTests
    Inherits EditorFixture

    ' A value the protocol refuses marks the field with the reason, and the protocol keeps its value.
    <Theory>
    <InlineData("MS90", "txtKVP", "95", "The maximum acceptable voltage is 90 kVp", "KVP", "80")>
    <InlineData("MS90", "txtKVP", "30", "The minimum acceptable voltage is 40 kVp", "KVP", "80")>
    <InlineData("MS90", "txtMA", "200", "The maximum acceptable current is 180 uA", "MA", "80")>
    <InlineData("MS90", "txtHighUA", "181", "The maximum acceptable current is 180 uA", "HIGH_UA", "80")>
    <InlineData("MS90", "txtAngleOfIncrement", "20", "The maximum acceptable angle of increment is 10 degrees", "ANG_INC", "0.5")>
    <InlineData("MS90", "txtIntegrationTime", "500", "Exposure time must be at least 1600 ms", "INTEGRATION_TIME", "1700")>
    <InlineData("MS90", "txtFramesToAverage", "0", "At least 1 frame must be averaged", "FRAMES", "2")>
    <InlineData("MS90", "txtObjectPosition", "10", "Object position must be greater than or equal to 50", "OBJECT_POS", "60")>
    <InlineData("RS80", "txtFOVRequired", "200", "The number of scans required must be between 1 and 6.", "BED_NUM_POS", "1")>
    <InlineData("RS80", "txtScansRequired", "7", "The number of scans required must be between 1 and 6.", "BED_NUM_POS", "1")>
    Public Sub RefusedValueIsMarkedAndNotWritten(ByVal scanner As String, ByVal field As String, ByVal value As String, ByVal reason As String, ByVal key As String, ByVal kept As String)
        Dim f As frmProtocolEditor = StartEditor(scanner)
        Dim c As Control = f.Controls.Find(field, True)(0)
        Edit(c, value)
        Assert.True(IsError(c))
        Assert.Equal(reason, f.ToolTip1.GetToolTip(c))
        f.btnSave.PerformClick()
        Assert.Equal(kept, Saved("Standard", key))
    End Sub

    ' At start the editor opens the protocol Evolver last selected (Acquisition\ProtocolSelected),
    ' else the first in the list.
    <Theory>
    <InlineData("High_Res.protocol", "High_Res")>
    <InlineData("Gone.protocol", Nothing)>
    Public Sub StartOpensTheProtocolLastSelected(ByVal selected As String, ByVal expected As String)
        SetValue("Acquisition", "ProtocolSelected", Path.Combine(ProtocolDir, selected))
        Dim f As frmProtocolEditor = StartEditor()
        Assert.Equal(If(expected, CStr(f.cmbProtocol.Items(0))), f.cmbProtocol.Text)
    End Sub

    ' Error path: a protocol folder without protocols still opens the editor, with an empty list.
    <Fact>
    Public Sub EmptyProtocolFolderOpensWithAnEmptyList()
        For Each p As String In Directory.GetFiles(ProtocolDir, "*.protocol")
            File.Delete(p)
        Next
        Dim f As frmProtocolEditor = StartEditor()
        Assert.True(f.Visible)
        Assert.Equal(0, f.cmbProtocol.Items.Count)
    End Sub

    ' Every field shows the chosen protocol's value, the trigger divider included.
    <Fact>
    Public Sub ChosenProtocolShowsItsDivider()
        File.WriteAllText(ProtocolFile("High_Res"), File.ReadAllText(ProtocolFile("High_Res")).Replace("DIVIDER=1", "DIVIDER=3"))
        Dim f As frmProtocolEditor = StartEditor("RS80")
        Assert.Equal("1", f.txtDivider.Text)
        f.cmbProtocol.SelectedIndex = f.cmbProtocol.FindStringExact("High_Res")
        Assert.Equal("3", f.txtDivider.Text)
    End Sub

    ' The exposure time must lie between the minimum and maximum of the bin mode (1600 to 60000 ms
    ' in 2 x 2 on the Locus SP); the maximum check does not clear a minimum error.
    <Theory>
    <InlineData("1599", True, "Exposure time must be at least 1600 ms")>
    <InlineData("1600", False, "")>
    <InlineData("60000", False, "")>
    <InlineData("60001", True, "Exposure time must be no more than 60000 ms")>
    Public Sub ExposureTimeIsCheckedAgainstItsLimits(ByVal value As String, ByVal marked As Boolean, ByVal reason As String)
        Dim f As frmProtocolEditor = StartEditor()
        Edit(f.txtIntegrationTime, value)
        Assert.Equal(marked, IsError(f.txtIntegrationTime))
        Assert.Equal(reason, f.ToolTip1.GetToolTip(f.txtIntegrationTime))
    End Sub

    ' The exposure limits follow the bin mode: 1 x 1 needs at least 2960 ms.
    <Fact>
    Public Sub BinModeChangesTheExposureLimits()
        Dim f As frmProtocolEditor = StartEditor()
        Assert.False(IsError(f.txtIntegrationTime))
        Choose(f.cbxBinning, 0)
        Assert.True(IsError(f.txtIntegrationTime))
        Assert.Equal("Exposure time must be at least 2960 ms", f.ToolTip1.GetToolTip(f.txtIntegrationTime))
        Assert.Equal("0.008", f.txtEffectivePixelSize.Text)
    End Sub

    ' Voltage times current above the tube's maximum power (8000 for the Kevex 925) marks both
    ' fields and the tube power.
    <Fact>
    Public Sub PowerAboveTheTubeMaximumIsMarked()
        Dim f As frmProtocolEditor = StartEditor()
        Edit(f.txtMA, "100")
        Assert.False(IsError(f.txtXrayTubePower))
        Edit(f.txtKVP, "90")
        Assert.Equal("9.0", f.txtXrayTubePower.Text)
        Assert.True(IsError(f.txtXrayTubePower))
        Assert.True(IsError(f.txtKVP))
        Assert.True(IsError(f.txtMA))
    End Sub

    ' Leaving a field unchanged is no edit: quitting then asks nothing.
    <Fact>
    Public Sub UnchangedFieldIsNoEdit()
        Dim f As frmProtocolEditor = StartEditor()
        Edit(f.txtKVP, "80")
        Using answers As New MessageBoxAnswerer("Yes")
            f.btnQuit.PerformClick()
            Assert.Equal(0, answers.Count)
        End Using
        Assert.True(f.IsDisposed)
    End Sub

    ' Quit's prompt: No quits without saving, Cancel stays in the editor and records nothing.
    <Theory>
    <InlineData("No", True, "80", "Standard")>
    <InlineData("Cancel", False, "80", Nothing)>
    Public Sub QuitPromptAnswers(ByVal answer As String, ByVal quits As Boolean, ByVal kvp As String, ByVal lastViewed As String)
        Dim f As frmProtocolEditor = StartEditor()
        Edit(f.txtKVP, "60")
        Using answers As New MessageBoxAnswerer(answer)
            f.btnQuit.PerformClick()
            Assert.Equal(1, answers.Count)
        End Using
        Assert.Equal(quits, f.IsDisposed)
        Assert.Equal(kvp, Saved("Standard", "KVP"))
        Assert.Equal(lastViewed, GetValue("Acquisition", "ProtocolLastViewedInEditor"))
    End Sub

    ' Choosing another protocol and declining the save leaves the edited file as it was.
    <Fact>
    Public Sub DecliningTheSaveOnChoosingKeepsTheFile()
        Dim f As frmProtocolEditor = StartEditor()
        Edit(f.txtKVP, "70")
        Using answers As New MessageBoxAnswerer("No")
            f.cmbProtocol.SelectedIndex = f.cmbProtocol.FindStringExact("High_Res")
        End Using
        Assert.Equal("80", Saved("Standard", "KVP"))
    End Sub

    ' A new protocol's name must be new and not empty; the dialog asks again until it is.
    <Theory>
    <InlineData("standard")>
    <InlineData("")>
    Public Sub NewProtocolAsksAgainForAnUnusableName(ByVal first As String)
        Dim f As frmProtocolEditor = StartEditor()
        Using names As New NameDialogAnswerer(first, "Fresh"), answers As New MessageBoxAnswerer("OK", "OK")
            f.btnNew.PerformClick()
            Assert.Equal(2, names.Shown)
            Assert.Equal("Warning", answers.Captions(0))
        End Using
        Assert.True(File.Exists(ProtocolFile("Fresh")))
        Assert.Equal(3, f.cmbProtocol.Items.Count)
    End Sub

    ' Cancelling the name dialog writes nothing; a later Save has no file and asks for a name.
    <Fact>
    Public Sub CancelledNewLeavesSaveAskingForAName()
        Dim f As frmProtocolEditor = StartEditor()
        Using names As New NameDialogAnswerer(Nothing, "Kept")
            f.btnNew.PerformClick()
            Assert.Equal(2, f.cmbProtocol.Items.Count)
            f.btnSave.PerformClick()
            Assert.Equal(2, names.Shown)
        End Using
        Assert.Equal("1700", Saved("Kept", "INTEGRATION_TIME"))
    End Sub

    ' Save As asks again for a name in use, and its Cancel writes nothing.
    <Fact>
    Public Sub SaveAsRefusesANameInUseAndCancels()
        Dim f As frmProtocolEditor = StartEditor()
        Edit(f.txtKVP, "70")
        Using names As New NameDialogAnswerer("High_Res", Nothing), answers As New MessageBoxAnswerer("OK")
            f.btnSaveAs.PerformClick()
            Assert.Equal(2, names.Shown)
            Assert.Equal(1, answers.Count)
        End Using
        Assert.Equal(2, Directory.GetFiles(ProtocolDir, "*.protocol").Length)
        Assert.Equal("80", Saved("High_Res", "KVP"))
    End Sub

    ' The name dialog drops the characters a file name cannot hold and turns spaces into underscores.
    <Fact>
    Public Sub ProtocolNameKeepsToFileNameCharacters()
        Using d As New frmNewProtocol
            d.Show()
            For Each ch As Char In "Rat Head*2?"
                Dim e As New KeyPressEventArgs(ch)
                Fire(d.txtProtocolName, "KeyPress", e)
                If Not e.Handled Then d.txtProtocolName.Text &= ch
            Next
            Assert.Equal("Rat_Head2", d.txtProtocolName.Text)
        End Using
    End Sub

    ' A save that cannot write shows why and keeps the edit pending, so quitting still asks.
    <Fact>
    Public Sub FailedSaveShowsTheErrorAndKeepsTheEditPending()
        Dim f As frmProtocolEditor = StartEditor()
        Edit(f.txtKVP, "70")
        Directory.Delete(ProtocolDir, True)
        Using answers As New MessageBoxAnswerer("OK", "Cancel")
            f.btnSave.PerformClick()
            Assert.Equal("Error", answers.Captions(0))
            f.btnQuit.PerformClick()
            Assert.Equal(2, answers.Count)
        End Using
        Assert.False(f.IsDisposed)
    End Sub

    ' WriteProtocolFile writes every field so that ReadProtocolFile reads the same protocol back.
    <Fact>
    Public Sub WrittenProtocolReadsBackTheSame()
        SetValue("ScannerParams", "ScannerType", "MS90")
        Dim p As New ProtocolClass
        p.Views = 123 : p.AngleOfIncrement = 1.5 : p.KV = 60 : p.MA = 100 : p.IntegrationTime = 2500
        p.Method = ScanMethod.Full_360 : p.Binning = 4 : p.FramesToAverage = 3 : p.ScanBrightDarkFirst = True
        p.HighUA = 90 : p.LowUA = 10 : p.CDSGain = 2 : p.CameraGain = 1 : p.Air = 1.5 : p.Water = 2.5 : p.BoneHU = 1000
        p.Brights = False : p.Bright = False : p.Dark = False : p.UsePreDark = True : p.MultiBrights = True
        p.BedInc = 15 : p.BedNumPos = 3 : p.Trigger = TriggerMode.BreathHold : p.ContinuousScan = True : p.Divider = 4
        p.ObjectPosition = 70 : p.HighEndOutlier = False : p.LowEndOutlier = False : p.LongTermTrend = False
        p.StripNormalize = True : p.HighDynamicRange = True : p.Special = True
        Dim file As String = ProtocolFile("RoundTrip")
        p.WriteProtocolFile(file)
        Assert.Equal(file, p.FileName)

        Dim q As New ProtocolClass
        Assert.True(q.ReadProtocolFile(file))
        For Each prop As Reflection.PropertyInfo In GetType(ProtocolClass).GetProperties()
            If prop.CanWrite And prop.Name <> "FileName" Then Assert.Equal(prop.GetValue(p), prop.GetValue(q))
        Next
    End Sub

    ' The file is KEY=VALUE without spaces, and BRIGHTS comes before BRIGHT and DARK, since
    ' Evolver sets both flags from BRIGHTS.
    <Fact>
    Public Sub WrittenFileIsInTheFormEvolverReads()
        Dim f As frmProtocolEditor = StartEditor()
        f.btnSave.PerformClick()
        Dim lines() As String = File.ReadAllLines(ProtocolFile("Standard"))
        Assert.All(lines, Sub(l) Assert.Matches("^[A-Z_0-9]+=[^ \t=]+$", l))
        Dim keys As List(Of String) = lines.Select(Function(l) l.Split("="c)(0)).ToList()
        Assert.True(keys.IndexOf("BRIGHTS") < keys.IndexOf("BRIGHT"))
        Assert.True(keys.IndexOf("BRIGHTS") < keys.IndexOf("DARK"))
    End Sub

    ' A file that cannot be written throws, and the protocol keeps its file name.
    <Fact>
    Public Sub WriteToAMissingFolderThrows()
        SetValue("ScannerParams", "ScannerType", "MS90")
        Dim p As New ProtocolClass
        p.FileName = ProtocolFile("Standard")
        Assert.ThrowsAny(Of IOException)(Sub() p.WriteProtocolFile(Path.Combine(ProtocolDir, "missing", "x.protocol")))
        Assert.Equal(ProtocolFile("Standard"), p.FileName)
    End Sub
End Class
