' Lets the user pick which of up to six scans to correct, based on what each scan's Corrected
' folder already holds. The caller sets the scan directory and acquisition count first, then calls
' SetNumberOfScans, which reads both to enable, tick, style and show one checkbox per scan. OK
' counts the enabled, ticked boxes into iNumberOfScansToCorrect, asks before overwriting any full
' folder, and sets Status to "Ok". Cancel sets Status to "Cancel".
Option Strict Off
Option Explicit On

Public Class CorrectionStitchForm
	Inherits System.Windows.Forms.Form
    Const MaxScans As Integer = 6
    Public Status As String
    Dim iNumScans, iNumAcqs As Integer
    Dim sScanDirectory As String
	''' <summary>
	''' Holds the checkbox controls in slots 1 to 6, with slot 0 unused. Being Object, their members
	''' are late-bound under Option Strict Off.
	''' </summary>
	Public scanArray(MaxScans) As Object
    Public iNumberOfScansToCorrect As Integer

    ''' <summary>
    ''' Refilled from both Load and SetNumberOfScans, so the slots hold the controls even if
    ''' SetNumberOfScans runs before the form loads. Each call also zeroes the count.
    ''' </summary>
    Public Sub Initialize()
        scanArray(1) = chkScan1
        scanArray(2) = chkScan2
        scanArray(3) = chkScan3
        scanArray(4) = chkScan4
        scanArray(5) = chkScan5
        scanArray(6) = chkScan6
        iNumberOfScansToCorrect = 0
    End Sub

	Private Sub CorrectionStitchForm_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load
        Call Initialize()
	End Sub

	
	Public Sub SetScanDirectory(sDir As String)
		sScanDirectory = sDir
	End Sub

	
	Public Sub SetNumberOfAcqs(iNum As Integer)
		iNumAcqs = iNum
	End Sub
	
	''' <summary>
	''' iScans must be 0 to MaxScans, since the loops index scanArray up to it.
	''' </summary>
	Public Sub SetNumberOfScans(iScans As Integer, Optional bRecorrect As Boolean = False)
		Dim i As Integer
		Dim dirInfo As System.IO.DirectoryInfo
		dim fontName as System.Drawing.font
		
		iNumScans = iScans
		Initialize()

        For i = 1 To iNumScans
            dirInfo = New System.IO.DirectoryInfo(sScanDirectory & "\" & CStr(i) & "\Corrected")

            ' With iNumAcqs 10, a folder with 7 .vff files leaves the box enabled and ticked. One
            ' with 10 files leaves it disabled, unless bRecorrect is set. With bRecorrect and 10
            ' files, the box is enabled here but unticked by the block below.
            If (Not dirInfo.Exists) Or bRecorrect = True Then

                scanArray(i).Enabled = True
                scanArray(i).Checked = True

            ElseIf (dirInfo.GetFiles("*.vff").Length < iNumAcqs) Then
                scanArray(i).Enabled = True
                scanArray(i).Checked = True

            Else
                scanArray(i).Enabled = False
                scanArray(i).Checked = False

            End If

            ' Runs after the block above, so for an existing folder the file count here decides
            ' the final Checked state. A folder holding iNumAcqs or more .vff files gets the light text
            ' that Label4 describes.
            If dirInfo.Exists Then
                fontName = scanArray(i).Font
                If dirInfo.GetFiles("*.vff").Length >= iNumAcqs Then
                    scanArray(i).Font = New System.Drawing.Font(fontName, FontStyle.Bold)
                    scanArray(i).Forecolor = System.Drawing.Color.FromArgb(240, 242, 247)
                    scanArray(i).Checked = False
                Else
                    scanArray(i).Font = New System.Drawing.Font(fontName, FontStyle.Bold)
                    scanArray(i).Forecolor = System.Drawing.Color.Black
                    scanArray(i).Checked = True
                End If

            End If

            scanArray(i).Visible = True

        Next i
		
		' With iScans 4, boxes 5 and 6 are hidden, unticked and disabled.
		For i = iNumScans + 1 To MaxScans
			scanArray(i).Checked = False
			scanArray(i).Enabled = False
			scanArray(i).Visible = False
		Next 

    End Sub

    Private Sub cmdOK_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim i As Integer
        Dim bResponse As Boolean
        Dim dirInfo As System.IO.DirectoryInfo

        bResponse = False

        iNumberOfScansToCorrect = 0
        For i = 1 To iNumScans

            ' Only enabled, ticked boxes count, so scans whose full folders were disabled are left
            ' out.
            If scanArray(i).Enabled = True And scanArray(i).Checked = True Then
                iNumberOfScansToCorrect = iNumberOfScansToCorrect + 1
            End If

            ' The expected file count here comes from gEvolverLog's acquisition range, not from
            ' iNumAcqs.
            dirInfo = New System.IO.DirectoryInfo(gstrScanDirectory & "\.." & "\" & CStr(i) & "\Corrected")

            If (dirInfo.Exists) Then
                ' Full means one .vff file per acquisition in the inclusive range, so iStartNumber 3
                ' and iEndNumber 12 need 10 files. Any full folder triggers the warning, whether
                ' its box is ticked or not.
                If dirInfo.GetFiles("*.vff").Length >= (gEvolverLog.iEndNumber - gEvolverLog.iStartNumber + 1) Then
                    bResponse = True
                End If
            End If

        Next i

        ' Answering No leaves the form open with Status unchanged, so the selection can be edited.
        If bResponse Then
            If MsgBox("Do you wish to over-write the existing corrected data?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Me.Close()
        ' Status tells the caller which button ended the dialog.
        Status = "Ok"
	End Sub

    Private Sub cmdCancel_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
        Status = "Cancel"
    End Sub

    Private Sub cmdSelectAll_Scan_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdSelectAll_Scan.Click
		Dim i As Integer
		
		For i = 1 To iNumScans
			' Disabled boxes are skipped, so a full folder stays unticked unless a recorrect
			' enabled it.
			If scanArray(i).enabled Then scanArray(i).Checked = True
		Next 

	End Sub

    Private Sub cmdDeselectAll_Scan_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdDeselectAll_Scan.Click
        Dim i As Integer

        For i = 1 To iNumScans
            If scanArray(i).enabled Then scanArray(i).Checked = False
        Next

    End Sub


End Class
