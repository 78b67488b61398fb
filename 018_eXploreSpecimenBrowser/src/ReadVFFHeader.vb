' Reads the text header of a VFF volume file, made of name=value pairs, into a VFFHeader record.
' ReadTheVFFHeader clears the record with ClearHeader and opens the file through
' Scripting.FileSystemObject. It scans the file once to find the rank, then reopens it and parses
' each known key without regard to case. Origin and size are split on spaces into two or three
' parts according to that rank, and unknown keys that have a value are collected as text in
' strOther.
Option Strict Off
Option Explicit On 

Module ReadVFFHeader
	
	Structure VFFHeader
		
		Dim strSubject As String
		Dim strTitle As String
		
		Dim iRank As Short
		Dim lSizeX As Integer
		Dim lSizeY As Integer
		Dim lSizeZ As Integer
		Dim dOriginX As Double
		Dim dOriginY As Double
		Dim dOriginZ As Double
		Dim dElementSize As Double
		Dim lBits As Integer
		
		Dim dAir As Double
		Dim dWater As Double
		Dim lBoneHU As Integer
		
		Dim daDate As Date
		
		Dim strOther As String
	End Structure

	Public Sub ClearHeader(ByRef header As VFFHeader)
		With header
			.strSubject = ""
			.strTitle = ""
			
			.iRank = 0
			.lSizeX = 0
			.lSizeY = 0
			.lSizeZ = 0
			.dOriginX = 0
			.dOriginY = 0
			.dOriginZ = 0
			.dElementSize = 0
			.lBits = 0
			
			.dAir = 0
			.dWater = 0
			.lBoneHU = 0
			
			' The header keeps the current time unless the file carries a valid eight-character
			' date.
			.daDate = Now
			
			.strOther = ""
		End With
	End Sub
	
	''' <summary>
	''' Returns -1 if the file cannot be opened, else 0. The first pass reads only the rank, because
	''' origin and size parsing depend on it wherever it appears. Each pass reads to the form feed
	''' line that ends the header, or to the end of a file that has none.
	''' </summary>
	Public Function ReadTheVFFHeader(ByRef vffFileHeader As VFFHeader, ByRef strFileName As String) As Integer
		Dim strBuffer As String
		Dim objFileSystem As Object
		Dim objTextStream As Object
		
		Dim strName As String
		Dim strValue As String
		Dim I As Integer
		Dim iColon As Integer
		Dim iSemicolon As Integer
		Dim iYear As Short
		Dim iMonth As Short
		Dim iDay As Short
		
		ClearHeader(vffFileHeader)
		
		objFileSystem = CreateObject("Scripting.FileSystemObject")
		On Error Resume Next
		
		Err.Clear()
		objTextStream = Nothing
		
		objTextStream = objFileSystem.OpenTextFile(strFileName, ForReading, 0)
		If Err.Number <> 0 Then
			ReadTheVFFHeader = -1
			Exit Function
		End If
		
		Do 
			strBuffer = Trim(objTextStream.ReadLine)
			' The match is a plain substring test on the lowercased line, so the rank is found
			' only when written with no spaces around the equals sign. A later match overwrites an
			' earlier one.
			If InStr(1, LCase(strBuffer), "rank=2", 1) > 0 Then
				vffFileHeader.iRank = 2
			ElseIf InStr(1, LCase(strBuffer), "rank=3", 1) > 0 Then 
				vffFileHeader.iRank = 3
			End If
		Loop Until Asc(strBuffer) = 12 Or objTextStream.AtEndOfStream
		
		strBuffer = ""
		objTextStream.Close()
		
		' Reopening starts again from the first line, so keys that come before the rank line are
		' still parsed with the rank known.
		objTextStream = objFileSystem.OpenTextFile(strFileName, ForReading, 0)
		
		On Error Resume Next
		Do 
			strBuffer = Trim(objTextStream.ReadLine)
			
			' Splitting works as in the parameters file but uses the equals sign. When a semicolon
			' is present, the value keeps its surrounding spaces, and these reach subject and
			' title unchanged.
			iColon = InStr(1, strBuffer, "=", 1)
			iSemicolon = InStr(1, strBuffer, ";", 1)
			If iColon > 1 Then
				strName = Trim(Left(strBuffer, iColon - 1))
				If iSemicolon < 1 Then
					strValue = Trim(Right(strBuffer, Len(strBuffer) - iColon))
				Else
					strValue = Mid(strBuffer, iColon + 1, iSemicolon - iColon - 1)
				End If
				
				Select Case LCase(strName)
					Case "origin"
						' Rank 2 fixes the Z origin at 0. Any rank other than 2 or 3 leaves origin
						' and size at zero.
						If vffFileHeader.iRank = 2 Then
							I = InStr(1, strValue, " ", 1)
							If I > 0 Then
								vffFileHeader.dOriginX = CDbl(Left(strValue, I))
								vffFileHeader.dOriginY = CDbl(Right(strValue, Len(strValue) - I))
								vffFileHeader.dOriginZ = 0
							End If
						ElseIf vffFileHeader.iRank = 3 Then 
							I = InStr(1, strValue, " ", 1)
							If I > 0 Then
								vffFileHeader.dOriginX = CDbl(Left(strValue, I))
								strValue = Right(strValue, Len(strValue) - I)
								
								I = InStr(1, strValue, " ", 1)
								vffFileHeader.dOriginY = CDbl(Left(strValue, I))
								vffFileHeader.dOriginZ = CDbl(Right(strValue, Len(strValue) - I))
							End If
						End If
						
					' For rank 3 with the value "256 256 100", the first space is at position 4,
					' so X is CInt("256 "), which is 256. The remaining "256 100" gives Y as 256
					' and Z as 100. Rank 2 sets lSizeZ to 1 rather than 0.
					Case "size"
						If vffFileHeader.iRank = 2 Then
							I = InStr(1, strValue, " ", 1)
							If I > 0 Then
								vffFileHeader.lSizeX = CInt(Left(strValue, I))
								vffFileHeader.lSizeY = CInt(Right(strValue, Len(strValue) - I))
								vffFileHeader.lSizeZ = 1
							End If
						ElseIf vffFileHeader.iRank = 3 Then 
							I = InStr(1, strValue, " ", 1)
							If I > 0 Then
								vffFileHeader.lSizeX = CInt(Left(strValue, I))
								strValue = Right(strValue, Len(strValue) - I)
								
								I = InStr(1, strValue, " ", 1)
								vffFileHeader.lSizeY = CInt(Left(strValue, I))
								vffFileHeader.lSizeZ = CInt(Right(strValue, Len(strValue) - I))
							End If
						End If
						
					Case "elementsize"
						vffFileHeader.dElementSize = CDbl(strValue)
					Case "bits"
						vffFileHeader.lBits = CInt(strValue)
						
					Case "air"
						vffFileHeader.dAir = CDbl(strValue)
					Case "water"
						vffFileHeader.dWater = CDbl(strValue)
					Case "bonehu"
						vffFileHeader.lBoneHU = CInt(strValue)
						
					Case "subject"
						vffFileHeader.strSubject = strValue
					Case "title"
						vffFileHeader.strTitle = strValue
					Case "date"
						' Only an eight-character value is used, read as a four-digit year
						' followed by a two-digit month and a two-digit day. Other lengths leave
						' the time set by ClearHeader.
						If Len(strValue) = 8 Then
							iYear = CShort(Left(strValue, 4))
							iMonth = CShort(Mid(strValue, 5, 2))
							iDay = CShort(Right(strValue, 2))
							
							vffFileHeader.daDate = DateSerial(iYear, iMonth, iDay)
						End If
					Case Else
						If Len(Trim(strValue)) > 0 Then vffFileHeader.strOther = vffFileHeader.strOther & strName & ": " & vbTab & strValue & vbNewLine
				End Select
			End If
		Loop Until Asc(strBuffer) = 12 Or objTextStream.AtEndOfStream
		
		objTextStream.Close()
		
		ReadTheVFFHeader = 0
		
		Exit Function
	End Function
End Module
