' Loads a crop description from a text file into the form's origin and size boxes, then fits them
' to the unwarped volume and passes the Z range on. The file is read line by line through
' late-bound calls on the object from gFileSystem, which Option Strict Off permits. Two required
' lines give a binned origin and size. Up to four optional lines then override or offset those
' values and fill the giSubVol globals. Later lines build on the text boxes filled by earlier
' ones, so the read order matters.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

	Sub LoadCrop(ByRef strFileName As String)
		Dim tsCropFile As Object
		Dim strNumbers As String
		Dim iSpacePosition As Integer
		Dim iNewPosition As Integer
		Dim iValue As Integer
		
		' Any runtime error from here on lands at the handler below, and text boxes already set
		' keep their values. That includes a failed open and a number that does not parse or
		' overflows.
		On Error GoTo ErrorFileNotOpen
		
		tsCropFile = gFileSystem.OpenTextFile(strFileName, ForReading, 0)

		'Find first number and use to initialize a group of Origin/Size Values
		strNumbers = Trim(tsCropFile.ReadLine)
		' Each line must hold three numbers separated by single spaces. Left keeps the first space
		' and Trim drops it, Mid starts on that space, and Right takes everything after the second
		' space. With glLastXBin 2 and glLastYBin 1, "10.7 20 5" gives X = Int(11.7)*2 = 22, Y =
		' 21*2 = 42 and Z = 6*1 = 6.
		iSpacePosition = InStr(1, strNumbers, " ", CompareMethod.Text)
		iValue = Int(CDbl(Trim(VB.Left(strNumbers, iSpacePosition))) + 1) * glLastXBin
		' A negative number in the file still yields a one-based position; for example, -3 gives
		' Int(-2)*bin, which is clamped up to 1.
		If iValue < 1 Then iValue = 1
		txtOrigin_X.Text = CStr(iValue)
		iNewPosition = InStr(iSpacePosition + 1, strNumbers, " ", CompareMethod.Text)
		iValue = Int(CDbl(Trim(Mid(strNumbers, iSpacePosition, iNewPosition - iSpacePosition))) + 1) * glLastXBin
		If iValue < 1 Then iValue = 1
		txtOrigin_Y.Text = CStr(iValue)
		iValue = Int(CDbl(Trim(VB.Right(strNumbers, Len(strNumbers) - iNewPosition))) + 1) * glLastYBin
		If iValue < 1 Then iValue = 1
		txtOrigin_Z.Text = CStr(iValue)

		'Read second number and initialize Size Textbox
		strNumbers = Trim(tsCropFile.ReadLine)
		iSpacePosition = InStr(1, strNumbers, " ", CompareMethod.Text)
		' Sizes use the same truncate, add one and scale formula but are not clamped. Y is scaled
		' by glLastXBin like X, and Z by glLastYBin.
		txtSize_X.Text = CStr(Int(CDbl(Trim(VB.Left(strNumbers, iSpacePosition))) + 1) * glLastXBin)
		iNewPosition = InStr(iSpacePosition + 1, strNumbers, " ", CompareMethod.Text)
		txtSize_Y.Text = CStr(Int(CDbl(Trim(Mid(strNumbers, iSpacePosition, iNewPosition - iSpacePosition))) + 1) * glLastXBin)
		txtSize_Z.Text = CStr(CInt(Int(CDbl(Trim(VB.Right(strNumbers, Len(strNumbers) - iNewPosition))) + 1) * glLastYBin))


		'Read next line for subvolume data
		If Not tsCropFile.AtEndOfStream Then
			' An empty or "?" line leaves the values from the first two lines in place. Otherwise
			' this line replaces the origin with unscaled one-based values and also stores them in
			' giSubVolOriginX, Y and Z.
			strNumbers = Trim(tsCropFile.ReadLine)
			If (Len(strNumbers) > 0) And (strNumbers <> "?") Then
				iSpacePosition = InStr(1, strNumbers, " ", CompareMethod.Text)
				iValue = Int(CDbl(Trim(VB.Left(strNumbers, iSpacePosition))) + 1)
				If iValue < 1 Then iValue = 1
				giSubVolOriginX = iValue
				txtOrigin_X.Text = CStr(iValue)
				iNewPosition = InStr(iSpacePosition + 1, strNumbers, " ", CompareMethod.Text)
				iValue = Int(CDbl(Trim(Mid(strNumbers, iSpacePosition, iNewPosition - iSpacePosition))) + 1)
				If iValue < 1 Then iValue = 1
				giSubVolOriginY = iValue
				txtOrigin_Y.Text = CStr(iValue)
				iValue = Int(CDbl(Trim(VB.Right(strNumbers, Len(strNumbers) - iNewPosition))) + 1)
				If iValue < 1 Then iValue = 1
				giSubVolOriginZ = iValue
				txtOrigin_Z.Text = CStr(iValue)
			End If
		End If

		If Not tsCropFile.AtEndOfStream Then
			strNumbers = Trim(tsCropFile.ReadLine)
			If (Len(strNumbers) > 0) And (strNumbers <> "?") Then
				iSpacePosition = InStr(1, strNumbers, " ", CompareMethod.Text)
				' The fourth line replaces the sizes as written. CShort rounds fractional text to
				' an integer and fails above 32767, which sends control to the handler.
				txtSize_X.Text = CStr(System.Math.Round(CDec(CShort(Trim(VB.Left(strNumbers, iSpacePosition))))))
				iNewPosition = InStr(iSpacePosition + 1, strNumbers, " ", CompareMethod.Text)
				txtSize_Y.Text = CStr(System.Math.Round(CDec(CShort(Trim(Mid(strNumbers, iSpacePosition, iNewPosition - iSpacePosition))))))
				txtSize_Z.Text = CStr(System.Math.Round(CDec(CShort(Trim(VB.Right(strNumbers, Len(strNumbers) - iNewPosition))))))
			End If
		End If

		'Read next line for subvolume data
		If Not tsCropFile.AtEndOfStream Then
			strNumbers = Trim(tsCropFile.ReadLine)
			If (Len(strNumbers) > 0) And (strNumbers <> "?") Then
				iSpacePosition = InStr(1, strNumbers, " ", CompareMethod.Text)
				' The fifth line is an offset rather than a position. Its truncated values are
				' added to whatever origin the boxes hold now, so origin 5 plus offset 12 gives
				' 17.
				iValue = Int(CDbl(Trim(VB.Left(strNumbers, iSpacePosition))))
				giSubVolTotalOriginX = CShort(iValue)
				txtOrigin_X.Text = CStr(CShort(txtOrigin_X.Text) + CShort(iValue))
				iNewPosition = InStr(iSpacePosition + 1, strNumbers, " ", CompareMethod.Text)
				iValue = Int(CDbl(Trim(Mid(strNumbers, iSpacePosition, iNewPosition - iSpacePosition))))
				giSubVolTotalOriginY = CShort(iValue)
				txtOrigin_Y.Text = CStr(CShort(txtOrigin_Y.Text) + CShort(iValue))
				iValue = System.Math.Round(Int(CDbl(Trim(VB.Right(strNumbers, Len(strNumbers) - iNewPosition)))))
				giSubVolTotalOriginZ = CShort(iValue)
				txtOrigin_Z.Text = CStr(CShort(txtOrigin_Z.Text) + CShort(iValue))
			End If
		End If

		' The globals become -1 only when the file ends before this line. A blank or "?" sixth
		' line leaves them unchanged.
		If Not tsCropFile.AtEndOfStream Then
			strNumbers = Trim(tsCropFile.ReadLine)
			If (Len(strNumbers) > 0) And (strNumbers <> "?") Then
				iSpacePosition = InStr(1, strNumbers, " ", CompareMethod.Text)
				iValue = Int(CDbl(Trim(VB.Left(strNumbers, iSpacePosition))))
				giSubVolWholeSizeX = CShort(iValue)
				iNewPosition = InStr(iSpacePosition + 1, strNumbers, " ", CompareMethod.Text)
				iValue = Int(CDbl(Trim(Mid(strNumbers, iSpacePosition, iNewPosition - iSpacePosition))))
				giSubVolWholeSizeY = CShort(iValue)
				iValue = System.Math.Round(Int(CDbl(Trim(VB.Right(strNumbers, Len(strNumbers) - iNewPosition)))))
				giSubVolWholeSizeZ = iValue
			End If
		Else
			giSubVolWholeSizeX = -1
			giSubVolWholeSizeY = -1
			giSubVolWholeSizeZ = -1
		End If


		'Close the Crop File
		tsCropFile.Close()

		' The X and Y origins are both checked against lSizeX, and Z against lSizeY. If all three
		' fit, each size is trimmed so the last voxel stays inside. For example, lSizeX 100,
		' origin 90 and size 20 give 90+20-1 = 109, so the size becomes 100-90+1 = 11.
		If (CShort(txtOrigin_X.Text) >= 1 And CShort(txtOrigin_X.Text) <= gUnwarpedVFFHeader.lSizeX) And (CShort(txtOrigin_Y.Text) >= 1 And CShort(txtOrigin_Y.Text) <= gUnwarpedVFFHeader.lSizeX) And (CShort(txtOrigin_Z.Text) >= 1 And CShort(txtOrigin_Z.Text) <= gUnwarpedVFFHeader.lSizeY) Then
			If CShort(txtSize_X.Text) + CShort(txtOrigin_X.Text) - 1 > gUnwarpedVFFHeader.lSizeX Then
				txtSize_X.Text = CStr(gUnwarpedVFFHeader.lSizeX - CShort(txtOrigin_X.Text) + 1)
			End If
			If CShort(txtSize_Y.Text) + CShort(txtOrigin_Y.Text) - 1 > gUnwarpedVFFHeader.lSizeX Then
				txtSize_Y.Text = CStr(gUnwarpedVFFHeader.lSizeX - CShort(txtOrigin_Y.Text) + 1)
			End If
			If CShort(txtSize_Z.Text) + CShort(txtOrigin_Z.Text) - 1 > gUnwarpedVFFHeader.lSizeY Then
				txtSize_Z.Text = CStr(gUnwarpedVFFHeader.lSizeY - CShort(txtOrigin_Z.Text) + 1)
			End If
		Else
			' Any origin outside the volume discards the whole crop and selects the full volume
			' starting at 1.
			txtOrigin_X.Text = "1"
			txtOrigin_Y.Text = "1"
			txtOrigin_Z.Text = "1"
			txtSize_X.Text = CStr(gUnwarpedVFFHeader.lSizeX)
			txtSize_Y.Text = CStr(gUnwarpedVFFHeader.lSizeX)
			txtSize_Z.Text = CStr(gUnwarpedVFFHeader.lSizeY)
		End If
		' Runs after clamping, so the Z range handed on here and the call that follows both see
		' the final text box values.
		SetZOriginAndSize(CInt(txtOrigin_Z.Text), CInt(txtSize_Z.Text))

		CalculateVolumePropertiesFrame()

		Exit Sub

ErrorFileNotOpen: 
		' Reached for every error trapped above, so this message also appears when the file opened
		' but a line failed to parse.
		MsgBox("The subvolume crop file could not be found.", MsgBoxStyle.Critical, "eXplore Reconstruction Utility")
	End Sub
End Class
