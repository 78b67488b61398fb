Imports System.IO
Imports Xunit
Imports Evolver

' The subject and scan folders, the subject ID's character rules and the scan description, as
' frmSubjectID, frmSelectSubject and frmScanDescription make them.
Public Class SubjectTests
    Implements IDisposable

    Private ReadOnly mData As String = Path.Combine(Path.GetTempPath(), "evsub" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(mData)
        gstrDataPath = mData
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In New Form() {frmSubjectID.DefInstance, frmScanDescription.DefInstance, frmSelectSubject.DefInstance}
            f.Dispose()
        Next
        Directory.Delete(mData, True)
    End Sub

    Private Function TypeKey(ByVal c As Char) As Boolean
        Dim e As New KeyPressEventArgs(c)
        Raise(frmSubjectID.DefInstance, "txtSubjectID_KeyPress", e)
        Return e.Handled
    End Function

    ' Rule: characters not allowed in folder names are refused as typed; spaces become '_' and a
    ' '%' is taken out again.
    <Fact>
    Public Sub SubjectIDRefusesFolderNameCharactersAndReplacesSpaces()
        For Each c As Char In "*\/:?""<>|"
            Assert.True(TypeKey(c), "refused: " & c)
        Next
        For Each c As Char In "aZ9_-. %"
            Assert.False(TypeKey(c), "accepted: " & c)
        Next
        Dim f As frmSubjectID = frmSubjectID.DefInstance
        f.txtSubjectID.Text = "Mouse 12 left"
        Assert.Equal("Mouse_12_left", f.txtSubjectID.Text)
        ' A '%' typed before the 3 (as the text box inserts a typed character).
        f.txtSubjectID.Text = "Rat3"
        f.txtSubjectID.SelectionStart = 3
        f.txtSubjectID.SelectedText = "%"
        Assert.Equal("Rat3", f.txtSubjectID.Text)
        Assert.Equal(3, f.txtSubjectID.SelectionStart)
    End Sub

    ' Rule: a new subject gets scan folder 001; a subject seen before gets the highest numbered
    ' folder plus one, other folder names being passed over.
    <Fact>
    Public Sub ScanFoldersAreNumberedAfterTheHighestOne()
        frmSubjectID.DefInstance.cmdAcceptSub("Mouse_1")
        Assert.Equal("Mouse_1", gstrSubjectID)
        Assert.Equal("001", gstrScanNumber)
        Assert.True(Directory.Exists(Path.Combine(mData, "Mouse_1", "001")))

        frmSubjectID.DefInstance.cmdAcceptSub("Mouse_1")
        Assert.Equal("002", gstrScanNumber)

        Directory.CreateDirectory(Path.Combine(mData, "Mouse_1", "007"))
        Directory.CreateDirectory(Path.Combine(mData, "Mouse_1", "Brights"))
        frmSubjectID.DefInstance.cmdAcceptSub("Mouse_1")
        Assert.Equal("008", gstrScanNumber)
        Assert.True(Directory.Exists(Path.Combine(mData, "Mouse_1", "008")))
    End Sub

    ' Error path: an empty subject ID is refused with a message and makes no folder.
    <Fact>
    Public Sub EmptySubjectIDIsRefused()
        Dim f As frmSubjectID = frmSubjectID.DefInstance
        f.txtSubjectID.Text = ""
        Using answers As New MessageBoxAnswerer("OK")
            f.cmdAcceptSub()
            Assert.Equal(1, answers.Count)
            Assert.Contains("Please enter a name", answers.Texts(0))
        End Using
        Assert.Empty(Directory.GetDirectories(mData))
    End Sub

    ' Rule: the description typed (or passed) is kept for the acquisition form and written as the
    ' first line of the scan folder's Description.txt.
    <Fact>
    Public Sub ScanDescriptionIsWrittenToTheScanFolder()
        frmSubjectID.DefInstance.cmdAcceptSub("Rat_2")
        Dim d As frmScanDescription = frmScanDescription.DefInstance
        d.txtDescription.Text = "  Femur, left  "
        d.cmdAcceptSub()
        Assert.Equal("Femur, left", gstrSubjectDescription)
        Assert.Equal("Femur, left", File.ReadAllLines(Path.Combine(mData, "Rat_2", "001", "Description.txt"))(0))

        d.cmdAcceptSub("Vial #")
        Assert.Equal("Vial #", d.txtDescription.Text)
        Assert.Equal("Vial #", File.ReadAllLines(Path.Combine(mData, "Rat_2", "001", "Description.txt"))(0))
    End Sub

    ' Rule: the existing subjects are listed; accepting with none chosen is refused.
    <Fact>
    Public Sub SelectSubjectListsSubjectsAndNeedsAChoice()
        Directory.CreateDirectory(Path.Combine(mData, "B_subject", "001"))
        Directory.CreateDirectory(Path.Combine(mData, "A_subject"))
        Dim f As frmSelectSubject = frmSelectSubject.DefInstance
        f.Show()
        Application.DoEvents()
        Assert.Equal(New String() {"A_subject", "B_subject"}, f.lstSubjects.Items.Cast(Of String)().ToArray())
        Using answers As New MessageBoxAnswerer("OK")
            Raise(f, "cmdAccept_Click")
            Assert.Equal(1, answers.Count)
            Assert.Contains("choose a subject", answers.Texts(0))
        End Using
        Assert.Empty(Directory.GetDirectories(Path.Combine(mData, "A_subject")))
    End Sub
End Class
