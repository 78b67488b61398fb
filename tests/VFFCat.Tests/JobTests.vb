' One test per job of VFFCat, each driving the form as a user does.
Imports System.IO
Imports Xunit

Public Class JobTests
    ''' <summary>
    ''' The form's caption; after a job the tests expect it followed by " - " and a status word such
    ''' as Finished or Error.
    ''' </summary>
    Const Title As String = "eXplore VFF Concatenation"

    ''' <summary>
    ''' Returns count consecutive element values from first, the same values WriteVff stores in a
    ''' volume; Range(100, 6) gives 100 to 105.
    ''' </summary>
    Private Shared Function Range(ByVal first As Integer, ByVal count As Integer) As Short()
        Return Enumerable.Range(first, count).Select(Function(i) CShort(i)).ToArray()
    End Function

    <Fact>
    Public Sub ConcatenatesNumberedSequenceIntoOneVolume()
        Dim d As String = NewFolder()
        For i As Integer = 1 To 3
            ' Three 3 x 2 slices, scan.0001.vff to scan.0003.vff, holding 100-105, 200-205 and
            ' 300-305; the four-digit names match the %04d in the spec below.
            WriteVff(d & "/scan." & i.ToString("0000") & ".vff", 3, 2, 1, i * 100, rank:=2)
        Next
        Dim f = StartForm()
        Try
            f.btnCatTab.PerformClick()
            f.txtFileSpec.Text = d & "\scan.%04d.vff"
            f.txtStartNumber.Text = "1"
            f.txtEndNumber.Text = "3"
            f.txtOutputFile.Text = d & "\all.vff"
            ' The output is read straight after the click, so the job must have written it by the
            ' time PerformClick returns.
            f.cmdStart.PerformClick()
            Dim data() As Short
            Dim header As String = ReadVff(d & "/all.vff", data)
            ' Three rank-2 slices come out as one rank-3 volume of 3 slices, and the element size
            ' of the inputs is copied into the new header.
            Assert.Contains("size=3 2 3;", header)
            Assert.Contains("rank=3;", header)
            Assert.Contains("elementsize=0.05;", header)
            ' Elements follow in file order, each file's six values in turn, 18 in all.
            Assert.Equal(Range(100, 6).Concat(Range(200, 6)).Concat(Range(300, 6)), data)
            Assert.Equal(Title & " - Finished", f.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AppendsTwo3DVolumes()
        Dim d As String = NewFolder()
        ' scan3 holds 12 values in two slices (0-11) and scan4 six in one (500-505); the bare spec
        ' "scan" with numbers 3 and 4 is expected to reach these two unpadded names.
        WriteVff(d & "/scan3.vff", 3, 2, 2, 0)
        WriteVff(d & "/scan4.vff", 3, 2, 1, 500)
        Dim f = StartForm()
        Try
            f.btnCatTab.PerformClick()
            f.txtFileSpec.Text = d & "\scan"
            f.txtStartNumber.Text = "3"
            f.txtEndNumber.Text = "4"
            f.txtOutputFile.Text = d & "\both.vff"
            f.cmdStartTwo3D.PerformClick()
            Dim data() As Short
            ' Slice counts add, 2 + 1 = 3, and scan3's 12 values come before scan4's 6.
            Assert.Contains("size=3 2 3;", ReadVff(d & "/both.vff", data))
            Assert.Equal(Range(0, 12).Concat(Range(500, 6)), data)
            Assert.Equal(Title & " - Finished", f.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AppendsFilesOfAnyBitDepth()
        Dim d As String = NewFolder()
        ' Two 8-bit volumes: v7 is one 2 x 2 slice of 10-13, v8 two slices of 20-27.
        WriteVff(d & "/v7.vff", 2, 2, 1, 10, bits:=8)
        WriteVff(d & "/v8.vff", 2, 2, 2, 20, bits:=8)
        Dim f = StartForm()
        Try
            f.btnCatTab.PerformClick()
            f.txtFileSpec.Text = d & "\v%d.vff"
            f.txtStartNumber.Text = "7"
            f.txtEndNumber.Text = "8"
            f.txtOutputFile.Text = d & "\v.vff"
            f.cmdAppendFiles.PerformClick()
            Dim data() As Short
            Dim header As String = ReadVff(d & "/v.vff", data)
            Assert.Contains("size=2 2 3;", header)
            Assert.Contains("bits=8;", header)
            ' ReadVff splits the data into 16-bit elements, which does not fit an 8-bit file, so
            ' the last 12 raw bytes, 4 from v7 then 8 from v8, are compared instead.
            Dim b() As Byte = File.ReadAllBytes(d & "/v.vff")
            Assert.Equal(New Byte() {10, 11, 12, 13, 20, 21, 22, 23, 24, 25, 26, 27}, b.Skip(b.Length - 12).ToArray())
            Assert.Equal(Title & " - Finished", f.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StitchesTwoVolumesWithTheMatrixZOffset()
        Dim d As String = NewFolder()
        WriteVff(d & "/a.vff", 3, 2, 3, 0)
        WriteVff(d & "/b.vff", 3, 2, 2, 1000)
        Dim f = StartForm()
        Try
            f.btnStitchTab.PerformClick()
            Assert.True(f.panelStitch.Visible)
            f.txtStitchInput1.Text = d & "\a.vff"
            f.txtStitchInput2.Text = d & "\b.vff"
            f.txtStitchOutput.Text = d & "\ab.vff"
            ' The 16 numbers form a row-major 4 x 4 matrix; its Z translation of -2 puts b's first
            ' slice at a's slice 2, so b replaces a's last slice: 2 + 2 = 4 slices, a's first 12
            ' values and then all of b's.
            f.txtMatrix.Text = "1 0 0 0 0 1 0 0 0 0 1 -2 0 0 0 1"
            f.btnStitch.PerformClick()
            Dim data() As Short
            Assert.Contains("size=3 2 4;", ReadVff(d & "/ab.vff", data))
            Assert.Equal(Range(0, 12).Concat(Range(1000, 12)), data)
            Assert.Equal(Title & " - Finished", f.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StitchesADroppedListWithTheShiftsOfItsMatrixFile()
        Dim d As String = NewFolder()
        WriteVff(d & "/a.vff", 3, 2, 3, 0)
        WriteVff(d & "/b.vff", 3, 2, 2, 1000)
        ' Only b has a matrix file; its Z translation of -2.6 becomes the offset 2 once dropped,
        ' truncated and made positive.
        File.WriteAllText(d & "/b.vff.MultiBedMatrix.txt", "1 0 0 0 0 1 0 0 0 0 1 -2.6 0 0 0 1")
        Dim f = StartForm()
        Try
            Raise(f, "lbxInputFiles_DragDrop", Drop(d & "/a.vff", d & "/b.vff"))
            Assert.Equal("2", f.txtMatrixMulti.Text)
            ' The output defaults to Stitched.vff in the folder of the dropped files.
            Assert.Equal(d & "\Stitched.vff", f.txtStitchOutputMulti.Text)
            f.txtXShift.Text = "1"
            f.btnStitchMulti.PerformClick()
            Dim data() As Short
            Assert.Contains("size=3 2 4;", ReadVff(d & "/Stitched.vff", data))
            ' b from slice 2 on, one voxel to the right over a's last slice; its last column falls off the frame.
            Assert.Equal(New Short() {12, 1000, 1001, 15, 1003, 1004}, data.Skip(12).Take(6).ToArray())
            ' A list stitch ends with its own status, and its button is relabelled until the list
            ' is changed.
            Assert.Equal(Title & " - Finished Stitching", f.Text)
            Assert.Equal("Re&stitch", f.btnStitchMulti.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StitchesAListPairwiseWithTheFullMatrixWhenTheSettingSaysSo()
        Dim d As String = NewFolder()
        For Each n As String In {"a", "b", "c"}
            ' Volumes a, b and c hold 18 values each, starting at 100 times the letter's character
            ' code: 9700, 9800 and 9900; each has a matrix file with a Z translation of +2.
            WriteVff(d & "/" & n & ".vff", 3, 2, 3, 100 * Asc(n))
            File.WriteAllText(d & "/" & n & ".vff.MultiBedMatrix.txt", "1 0 0 0 0 1 0 0 0 0 1 2 0 0 0 1")
        Next
        ' SetGems returns the setting's previous value, which the Finally writes back so later
        ' tests run with the old stitch method.
        Dim old As Object = SetGems("Acquisition", "StitchMethod", "Matrix")
        Dim f = StartForm()
        Try
            ' With the Matrix method the label names a transformation matrix and the X shift box
            ' is hidden.
            Assert.StartsWith("Transformation matrix", f.lblTransform.Text)
            Assert.False(f.txtXShift.Visible)
            Raise(f, "lbxInputFiles_DragDrop", Drop(d & "/a.vff", d & "/b.vff", d & "/c.vff"))
            ' The matrix field holds the whole 16-number matrix from the files, not a single Z
            ' offset.
            Assert.Equal("1 0 0 0 0 1 0 0 0 0 1 2 0 0 0 1", f.txtMatrixMulti.Text)
            f.btnStitchMulti.PerformClick()
            Dim data() As Short
            ' Each +2 step stacks the next volume two slices further on: c starts at slice 4 and
            ' ends at 4 + 3 = 7.
            Assert.Contains("size=3 2 7;", ReadVff(d & "/Stitched.vff", data))
            ' a at 0, b at 2, c at 4: slice 4 is c's first, slice 3 b's second.
            Assert.Equal(Range(9900, 6), data.Skip(24).Take(6).ToArray())
            Assert.Equal(Range(9806, 6), data.Skip(18).Take(6).ToArray())
            ' No file named Stitched.vff.tmp1 is left beside the output once the three volumes are
            ' joined pair by pair.
            Assert.False(File.Exists(d & "/Stitched.vff.tmp1"))
            Assert.Equal(Title & " - Finished Stitching", f.Text)
        Finally
            f.Close()
            SetGems("Acquisition", "StitchMethod", old)
        End Try
    End Sub

    <Fact>
    Public Sub StitchesTheListFileGivenOnTheCommandLineAtOnce()
        Dim d As String = NewFolder()
        WriteVff(d & "/a.vff", 3, 2, 3, 0)
        WriteVff(d & "/b.vff", 3, 2, 3, 1000)
        ' Only a has a matrix file; its Z of -3 equals a's three slices, so b follows a with no
        ' overlap: 3 + 3 = 6 slices.
        File.WriteAllText(d & "/a.vff.MultiBedMatrix.txt", "1 0 0 0 0 1 0 0 0 0 1 -3 0 0 0 1")
        File.WriteAllLines(d & "/list.txt", {d & "/a.vff", d & "/b.vff"})
        ' With the list file as the only argument, Load fills the list and stitches at once;
        ' nothing is clicked before the output is read.
        Dim f = StartForm(d & "/list.txt")
        Try
            Assert.Equal(2, f.lbxInputFiles.Items.Count)
            Assert.Equal("3", f.txtMatrixMulti.Text)
            Dim data() As Short
            Assert.Contains("size=3 2 6;", ReadVff(d & "/Stitched.vff", data))
            Assert.Equal(Range(0, 18).Concat(Range(1000, 18)), data)
            Assert.Equal(Title & " - Finished Stitching", f.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DroppingFilesFillsTheSpecNumbersOutputAndStitchFields()
        Dim d As String = NewFolder()
        ' Two one-row 2D files, scan.0003.vff holding 30-31 and scan.0004.vff holding 40-41.
        WriteVff(d & "/scan.0003.vff", 2, 1, 1, 30, rank:=2)
        WriteVff(d & "/scan.0004.vff", 2, 1, 1, 40, rank:=2)
        Dim f = StartForm()
        Try
            f.btnCatTab.PerformClick()
            ' Dropping one numbered file turns its four digits into %04d, keeps them as written
            ' for the start number, and with only 0003 and 0004 present sets the end to 4; the
            ' output name loses the number.
            Raise(f, "txtFileSpec_DragDrop", Drop(d & "/scan.0003.vff"))
            Assert.Equal(d & "\scan.%04d.vff", f.txtFileSpec.Text)
            Assert.Equal("0003", f.txtStartNumber.Text)
            Assert.Equal("4", f.txtEndNumber.Text)
            Assert.Equal(d & "\scan.vff", f.txtOutputFile.Text)
            ' A file dropped on the output field is taken as it stands, forward slash included.
            Raise(f, "txtOutputFile_DragDrop", Drop(d & "/out.vff"))
            Assert.Equal(d & "/out.vff", f.txtOutputFile.Text)
            f.cmdStart.PerformClick()
            Dim data() As Short
            ReadVff(d & "/out.vff", data)
            Assert.Equal(New Short() {30, 31, 40, 41}, data)

            ' The two-volume stitch fields take a dropped VFF path unchanged and show an error
            ' text in the field itself for a non-VFF file.
            Raise(f, "txtStitchInput1_DragDrop", Drop(d & "/scan.0003.vff"))
            Assert.Equal(d & "/scan.0003.vff", f.txtStitchInput1.Text)
            File.WriteAllText(d & "/notes.txt", "x")
            Raise(f, "txtStitchInput1_DragDrop", Drop(d & "/notes.txt"))
            Assert.Equal("Error: File dropped here is not a VFF image", f.txtStitchInput1.Text)
            Raise(f, "txtStitchInput2_DragDrop", Drop(d & "/scan.0004.vff"))
            Assert.Equal(d & "/scan.0004.vff", f.txtStitchInput2.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TabsReachEveryPanelAndQuitCloses()
        Dim f = StartForm()
        Try
            ' The form opens on the list-stitch panel.
            Assert.True(f.panelStitchMulti.Visible)
            f.btnCatTab.PerformClick()
            Assert.Equal({True, False, False}, {f.panelCat.Visible, f.panelStitch.Visible, f.panelStitchMulti.Visible})
            ' The stitch tab button alternates between the list-stitch and two-volume panels,
            ' showing the list panel first when coming from the concatenation tab.
            f.btnStitchTab.PerformClick()
            Assert.Equal({False, False, True}, {f.panelCat.Visible, f.panelStitch.Visible, f.panelStitchMulti.Visible})
            f.btnStitchTab.PerformClick()
            Assert.Equal({False, True, False}, {f.panelCat.Visible, f.panelStitch.Visible, f.panelStitchMulti.Visible})
            f.btnStitchTab.PerformClick()
            Assert.Equal({False, False, True}, {f.panelCat.Visible, f.panelStitch.Visible, f.panelStitchMulti.Visible})
            ' Quit disposes the form.
            f.cmdQuit.PerformClick()
            Assert.True(f.IsDisposed)
        Finally
            f.Close()
        End Try
    End Sub
End Class
