' The rules, branches and error paths that VFFCat's jobs rest on.
Imports System.ComponentModel
Imports System.IO
Imports Xunit

Public Class RuleTests
    Const Title As String = "eXplore VFF Concatenation"

    <Fact>
    Public Sub NumberFieldsTakeOnlyDigitsAndAskWhenLeftInvalid()
        Dim f = StartForm()
        Try
            ' Both number fields reject a letter by marking its key press handled and let a digit
            ' through.
            For Each h As String In {"txtStartNumber", "txtEndNumber"}
                Dim letter As New KeyPressEventArgs("a"c), digit As New KeyPressEventArgs("7"c)
                Raise(f, h & "_KeyPress", letter)
                Raise(f, h & "_KeyPress", digit)
                Assert.True(letter.Handled)
                Assert.False(digit.Handled)
            Next
            ' An empty start number fails validation; answering the box with Cancel resets the
            ' field to 0 and leaves e.Cancel False, so focus may move on.
            f.txtStartNumber.Text = ""
            Dim e As New CancelEventArgs()
            Using boxes As New MessageBoxAnswerer("Cancel")
                Raise(f, "txtStartNumber_Validating", e)
                Assert.Equal({"The start number is not a valid number."}, boxes.Texts)
            End Using
            Assert.Equal("0", f.txtStartNumber.Text)
            Assert.False(e.Cancel)
            ' The same event args are reused: answering the end number's box with OK keeps the
            ' empty entry and sets Cancel, holding focus in the field.
            f.txtEndNumber.Text = ""
            Using boxes As New MessageBoxAnswerer("OK")
                Raise(f, "txtEndNumber_Validating", e)
                Assert.Equal({"The end number is not a valid number."}, boxes.Texts)
            End Using
            Assert.True(e.Cancel)
            ' A valid number is put back before the form is closed.
            f.txtEndNumber.Text = "1"
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ListDropRejectsMissingAndNonVffFilesAndSkipsDuplicates()
        Dim d As String = NewFolder()
        WriteVff(d & "/a.vff", 2, 2, 1, 0)
        File.WriteAllText(d & "/a.vff.MultiBedMatrix.txt", "1 0 0 12.7 0 1 0 -3.4 0 0 1 -85.9 0 0 0 1")
        File.WriteAllText(d & "/b.raw", "data")
        Dim f = StartForm()
        Try
            Using boxes As New MessageBoxAnswerer()
                Raise(f, "lbxInputFiles_DragDrop", Drop(d & "/sub/none.vff"))
                ' The output follows a file dropped on the empty list, though it is rejected.
                Assert.Equal(d & "/sub\Stitched.vff", f.txtStitchOutputMulti.Text)
                ' The non-VFF file is refused with a message, while a.vff dropped twice enters the
                ' list once with no message, as only two texts are collected.
                Raise(f, "lbxInputFiles_DragDrop", Drop(d & "/b.raw", d & "/a.vff", d & "/a.vff"))
                ' A drop reports a missing file with "!"; the list file read at Load uses "."
                ' instead.
                Assert.Equal({"The file " & d & "/sub/none.vff does not exist!", "The file " & d & "/b.raw is not a VFF image."}, boxes.Texts)
            End Using
            Assert.Equal({d & "/a.vff"}, f.lbxInputFiles.Items.Cast(Of String)())
            ' The accepted file brings the output back to its own folder.
            Assert.Equal(d & "\Stitched.vff", f.txtStitchOutputMulti.Text)
            ' Translation items 3, 7 and 11, truncated, Z made positive.
            Assert.Equal({"85", "12", "-3"}, {f.txtMatrixMulti.Text, f.txtXShift.Text, f.txtYShift.Text})
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DeleteEntryAndClearListResetTheStitchButton()
        Dim d As String = NewFolder()
        WriteVff(d & "/a.vff", 2, 2, 1, 0)
        WriteVff(d & "/b.vff", 2, 2, 1, 0)
        Dim f = StartForm()
        Try
            Raise(f, "lbxInputFiles_DragDrop", Drop(d & "/a.vff", d & "/b.vff"))
            f.btnStitchMulti.Text = "Re&stitch"
            ' With no item selected, deleting changes neither the list nor the Re&stitch label.
            f.btnDeleteEntry.PerformClick()
            Assert.Equal("Re&stitch", f.btnStitchMulti.Text)
            f.lbxInputFiles.SelectedIndex = 0
            ' Removing an entry, like clearing the list, sets the button back to &Stitch.
            f.btnDeleteEntry.PerformClick()
            Assert.Equal({d & "/b.vff"}, f.lbxInputFiles.Items.Cast(Of String)())
            Assert.Equal("&Stitch", f.btnStitchMulti.Text)
            f.btnStitchMulti.Text = "Re&stitch"
            f.btnClearList.PerformClick()
            Assert.Equal(0, f.lbxInputFiles.Items.Count)
            Assert.Equal("&Stitch", f.btnStitchMulti.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StitchingAListRefusesFewerThanTwoMissingOrEmptyFiles()
        Dim d As String = NewFolder()
        WriteVff(d & "/a.vff", 2, 2, 1, 0)
        ' A file holding only the four header letters "ncaa" has no data, which the stitch reports
        ' as empty.
        File.WriteAllText(d & "/empty.vff", "ncaa")
        File.WriteAllLines(d & "/list.txt", {d & "/a.vff", d & "/gone.vff"})
        Dim f As VFFCat.frmVFFCat
        Using boxes As New MessageBoxAnswerer()
            ' Load reports gone.vff as missing yet still lists it, so the test removes it to leave
            ' a single file.
            f = StartForm(d & "/list.txt")
            Assert.Equal({"The file " & d & "/gone.vff does not exist."}, boxes.Texts)
        End Using
        Try
            f.lbxInputFiles.Items.RemoveAt(1)
            Using boxes As New MessageBoxAnswerer()
                ' One file is refused before anything is written.
                f.btnStitchMulti.PerformClick()
                Assert.Equal({"There must be at least two files to stitch together."}, boxes.Texts)
            End Using
            f.lbxInputFiles.Items.Add(d & "/empty.vff")
            Using boxes As New MessageBoxAnswerer()
                f.btnStitchMulti.PerformClick()
                ' The empty file is reported by name; no Stitched.vff appears and the button keeps
                ' &Stitch.
                Assert.Equal({"The file " & d & "/empty.vff is empty."}, boxes.Texts)
            End Using
            Assert.False(File.Exists(d & "/Stitched.vff"))
            Assert.Equal("&Stitch", f.btnStitchMulti.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AZOffsetBeyondAVolumeIsRefusedWithTheLargestAllowed()
        Dim d As String = NewFolder()
        WriteVff(d & "/a.vff", 2, 2, 3, 0)
        WriteVff(d & "/b.vff", 2, 2, 3, 0)
        Dim f = StartForm()
        Try
            Raise(f, "lbxInputFiles_DragDrop", Drop(d & "/a.vff", d & "/b.vff"))
            ' Each volume has 3 slices; the offset 5 is refused and the message names 3, the slice
            ' count, as the largest allowed.
            f.txtMatrixMulti.Text = "5"
            Using boxes As New MessageBoxAnswerer()
                f.btnStitchMulti.PerformClick()
                Assert.Equal({"The Z-Offset value 5 is too large." & vbCrLf & "The maximum value is 3."}, boxes.Texts)
            End Using
            Assert.False(File.Exists(d & "/Stitched.vff"))
            ' After the refusal the title shows the error status and the button is enabled again
            ' for another try.
            Assert.Equal(Title & " - Error", f.Text)
            Assert.True(f.btnStitchMulti.Enabled)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AppendingVolumesOfOtherSizesShowsErrorAndTheTitleComesBack()
        Dim d As String = NewFolder()
        ' Slices of 2 x 2 and 3 x 2 differ in X size, so appending them fails.
        WriteVff(d & "/v1.vff", 2, 2, 1, 0)
        WriteVff(d & "/v2.vff", 3, 2, 1, 0)
        Dim f = StartForm()
        Try
            f.btnCatTab.PerformClick()
            f.txtFileSpec.Text = d & "\v%d.vff"
            f.txtStartNumber.Text = "1"
            f.txtEndNumber.Text = "2"
            f.txtOutputFile.Text = d & "\v.vff"
            f.cmdAppendFiles.PerformClick()
            Assert.Equal(Title & " - Error", f.Text)
            ' The status shows for 2 s, then the plain title comes back.
            Pump(2500)
            Assert.Equal(Title, f.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub OpeningAMissingVolumeSaysSo()
        Dim d As String = NewFolder()
        Dim f = StartForm()
        Try
            ' The missing path goes straight into the list, past the drop checks, so only the view
            ' buttons meet it.
            f.lbxInputFiles.Items.Add(d & "/gone.vff")
            f.lbxInputFiles.SelectedIndex = 0
            f.txtStitchOutputMulti.Text = d & "/out.vff"
            Using boxes As New MessageBoxAnswerer()
                ' Each view button reports its missing file by name, the input first, then the
                ' output; the output view button stays enabled afterwards.
                f.btnMVInputFiles.PerformClick()
                f.btnViewVolume.PerformClick()
                Assert.Equal({"The file " & d & "/gone.vff does not exist.", "The file " & d & "/out.vff does not exist."}, boxes.Texts)
            End Using
            Assert.True(f.btnMVOutputFiles.Enabled)
        Finally
            f.Close()
        End Try
    End Sub
End Class
