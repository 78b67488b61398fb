''' <summary>
''' A dialog lets the user choose which of up to six scans to reconstruct and which to stitch, and
''' hands the results back through the public count fields and Status. SetNumberOfScans sets the
''' scan count and runs Initialize, which maps the twelve checkboxes into 1-based arrays; it then
''' hides and unchecks every box above that count. Unchecking a scan box hides and disables its
''' stitch box. OK counts the checked boxes and accepts only one consecutive run of stitch boxes
''' before closing, and Cancel just closes.
''' </summary>
Public Class ReconStitchForm
    Inherits System.Windows.Forms.Form
#Region "Initialize the form"
    Public Status As String
    Private iNumScans As Integer
    Const MaxScans As Integer = 6
    ''' <summary>
    ''' Both arrays have indices 0 to MaxScans, and index 0 is never filled, so checkbox n always
    ''' sits at index n.
    ''' </summary>
    Public scanArray(MaxScans) As Object
    Public stitchArray(MaxScans) As Object
    Public iNumberOfScansToRecon As Integer   'After user has done with reconstruction, make known how many scans he wants to reconstruct
    Public iNumberOfScansToStitch As Integer  'Ditto with stitching

    Public Sub Initialize()
        Dim iScan As Integer
        ' Set up the scan & stitch arrays to permit efficient coding
        scanArray(1) = chkScan1
        scanArray(2) = chkScan2
        scanArray(3) = chkScan3
        scanArray(4) = chkScan4
        scanArray(5) = chkScan5
        scanArray(6) = chkScan6
        stitchArray(1) = chkStitch1
        stitchArray(2) = chkStitch2
        stitchArray(3) = chkStitch3
        stitchArray(4) = chkStitch4
        stitchArray(5) = chkStitch5
        stitchArray(6) = chkStitch6
        ' Visible settings will be employed later to hide potentially unavailable scans or stitches
        ' What happens if you have unit that is missing, sign that scan has not been completed, 
        ' then you try to reconstruct it?
        For iScan = 1 To MaxScans
            scanArray(iScan).Checked = True
            scanArray(iScan).Enabled = True
            scanArray(iScan).Visible = True
            stitchArray(iScan).Checked = True
            stitchArray(iScan).Enabled = True
            stitchArray(iScan).Visible = True
        Next iScan
        iNumberOfScansToRecon = 0
        iNumberOfScansToStitch = 0
    End Sub

    Private Sub ReconStitchForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    End Sub

    Public Sub SetNumberOfScans(ByVal iScans As Integer)
        'This will make available iScans for reconstruction
        Dim iScan As Integer
        iNumScans = iScans
        ' Everything starts checked and visible before the trailing boxes are hidden. For example,
        ' iScans = 4 leaves boxes 1 to 4 checked and hides 5 and 6.
        Initialize()
        For iScan = 1 To iNumScans
            scanArray(iScan).Checked = True
            scanArray(iScan).Enabled = True
            scanArray(iScan).Visible = True
        Next iScan
        For iScan = iNumScans + 1 To MaxScans
            ' Unchecking a scan box also fires chkScan_CheckedChanged, which hides its stitch box
            ' before the loop below unchecks it.
            scanArray(iScan).Checked = False
            scanArray(iScan).Enabled = False
            scanArray(iScan).Visible = False
        Next iScan
        For iScan = 1 To iNumScans
            stitchArray(iScan).Checked = True
            stitchArray(iScan).Enabled = True
            stitchArray(iScan).Visible = True
        Next iScan
        For iScan = iNumScans + 1 To MaxScans
            stitchArray(iScan).Checked = False
            stitchArray(iScan).Enabled = False
            stitchArray(iScan).Visible = False
        Next iScan
    End Sub

#End Region

#Region "Command Button routines"
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim iScan As Integer
        Dim iStitchScan As Integer, bStitchErr As Boolean
        ' The counts restart at zero, so pressing OK again after a rejected stitch selection does
        ' not add to the old totals.
        iNumberOfScansToRecon = 0
        iNumberOfScansToStitch = 0
        ' Determine the number of scans to reconstruct
        For iScan = 1 To iNumScans
            ' Only how many boxes are checked is counted, not which ones.
            If scanArray(iScan).Enabled = True And scanArray(iScan).Checked = True Then
                iNumberOfScansToRecon = iNumberOfScansToRecon + 1
            End If
        Next iScan
        ' Determine the number of scans to stitch - they must all be consecutive
        For iScan = 1 To iNumScans
            If stitchArray(iScan).Enabled = True AndAlso stitchArray(iScan).Checked = True Then
                ' iStitchScan holds the index of the last accepted stitch box, or 0 before any.
                ' With 2 and 3 checked, 2 is accepted from 0 and 3 follows 2, giving a count of 2.
                ' With 1 and 3 checked, box 3 finds 1 instead of 2 and is rejected. A stitch box
                ' disabled by an unchecked scan also breaks the run.
                If iStitchScan = iScan - 1 Or iStitchScan = 0 Then
                    iStitchScan = iScan
                    iNumberOfScansToStitch = iNumberOfScansToStitch + 1
                Else
                    MsgBox("Scans that are to be stitched together must be consecutive." & vbCrLf & _
                        "For example: 1, 2, 3 is acceptable, but" & vbCrLf & " 1, 3 is not.", MsgBoxStyle.Exclamation, "Warning")
                    ' The form stays open and Status is left unchanged, so the user can correct
                    ' the selection.
                    Exit Sub
                End If
            End If
        Next iScan
        Me.Close()
        ' Callers read Status and the counts after the dialog closes.
        Status = "Ok"
        Exit Sub
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
        Status = "Cancel"
    End Sub

    Private Sub cmdSelectAll_Scan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectAll_Scan.Click
        Dim iScan As Integer
        ' The loop stops at iNumScans, so hidden boxes stay unchecked.
        For iScan = 1 To iNumScans
            scanArray(iScan).Checked = True
        Next iScan
        Exit Sub
    End Sub

    Private Sub cmdSelectAll_Stitch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectAll_Stitch.Click
        Dim iScan As Integer
        For iScan = 1 To iNumScans
            stitchArray(iScan).Checked = True
        Next iScan
        Exit Sub
    End Sub

    Private Sub cmdDeselectAll_Scan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeselectAll_Scan.Click
        Dim iScan As Integer
        ' Each uncheck fires chkScan_CheckedChanged, which hides the matching stitch box.
        For iScan = 1 To iNumScans
            scanArray(iScan).Checked = False
        Next iScan
        Exit Sub
    End Sub

    Private Sub cmdDeselectAll_Stitch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeselectAll_Stitch.Click
        Dim iScan As Integer
        For iScan = 1 To iNumScans
            stitchArray(iScan).Checked = False
        Next iScan
        Exit Sub
    End Sub
#End Region

#Region "Check Boxes"
    Private Sub chkScan_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkScan6.CheckedChanged, chkScan5.CheckedChanged, chkScan4.CheckedChanged, chkScan3.CheckedChanged, chkScan2.CheckedChanged, chkScan1.CheckedChanged
        Dim sWhichScan As String, iWhichScan As Integer
        ' The scan number comes from the last character of the control's name, so each name must
        ' end in a single digit from 1 to 6. The properties are resolved through late binding on
        ' eventSender.
        sWhichScan = eventSender.Name.Substring(eventSender.Name.Length - 1)
        iWhichScan = CInt(sWhichScan)
        ' The stitch box keeps its Checked state, but while it is disabled OK leaves it out of the
        ' stitch count.
        If eventSender.Checked = False Then
            stitchArray(iWhichScan).Visible = False
            stitchArray(iWhichScan).Enabled = False
        Else
            stitchArray(iWhichScan).Visible = True
            stitchArray(iWhichScan).Enabled = True
        End If

        Exit Sub
    End Sub
#End Region

End Class
