Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module ReadVFFHeader

	''' <summary>
	''' Reads the header of the first file of a numbered image sequence: strBaseName, the scan's start
	''' number in four digits and ".vff", e.g. ...\Corrected\uwarp plus start 0 reads uwarp0000.vff.
	''' Returns -1 if that file cannot be opened, else 0. Header lines are "name=value;" up to the
	''' form feed line; a value that fails conversion leaves its field unchanged.
	''' </summary>
	Public Function ReadTheVFFHeader(ByRef vffFileHeader As VFFHeader, ByRef strBaseName As String) As Integer
		Dim objTextStream As Object
		Dim strBuffer As String
		Dim strName As String
		Dim strValue() As String
		Dim iEquals As Integer
		Dim iSemicolon As Integer

		On Error Resume Next
		Err.Clear()

		objTextStream = CreateObject("Scripting.FileSystemObject").OpenTextFile(strBaseName & VB6.Format(gEvolverLog.iStartNumber, "0000") & ".vff", ForReading, 0)
		If Err.Number <> 0 Then
			ReadTheVFFHeader = -1
			Exit Function
		End If

		Do
			strBuffer = Trim(objTextStream.ReadLine)
			iEquals = InStr(1, strBuffer, "=")
			iSemicolon = InStr(1, strBuffer, ";")
			If iSemicolon < 1 Then iSemicolon = Len(strBuffer) + 1
			If iEquals > 1 Then
				strName = LCase(Trim(Left(strBuffer, iEquals - 1)))
				strValue = Split(Trim(Mid(strBuffer, iEquals + 1, iSemicolon - iEquals - 1)), " ")
				Select Case strName
					Case "size"
						vffFileHeader.lSizeX = CInt(strValue(0))
						vffFileHeader.lSizeY = CInt(strValue(1))
					Case "origin"
						vffFileHeader.dOriginX = CDbl(strValue(0))
						vffFileHeader.dOriginY = CDbl(strValue(1))
					Case "elementsize"
						vffFileHeader.dElementSize = CDbl(strValue(0))
					Case "bits"
						vffFileHeader.lBits = CInt(strValue(0))
					Case "air"
						vffFileHeader.dAir = CDbl(strValue(0))
					Case "water"
						vffFileHeader.dWater = CDbl(strValue(0))
					Case "bonehu"
						vffFileHeader.lBoneHU = CInt(strValue(0))
				End Select
			End If
		Loop Until Left(strBuffer, 1) = Chr(12) Or objTextStream.AtEndOfStream

		objTextStream.Close()

		ReadTheVFFHeader = 0
	End Function
End Module
