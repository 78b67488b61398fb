' Parses a text file of colon-separated names and values into a ParametersTxt record.
' ReadParametersTxtFile first resets every field through InitializeVariables. It then reads lines
' until the first blank line or the end of the stream, matching each name without regard to case
' against a fixed set of keys. Names it does not know, if they have a non-empty value, are kept as
' text in strOther instead of being dropped. It returns -1 when the file cannot be opened and 0
' otherwise.
Option Strict Off
Option Explicit On 

Module ReadParametersFile
	
	''' <summary>
	''' Any key missing from the file leaves its numeric field at zero and its string empty, because
	''' InitializeVariables runs before parsing.
	''' </summary>
	Structure ParametersTxt
		
		Dim strSystemType As String
		Dim strProtocolName As String
		Dim strDate As String
		Dim strTime As String
		
		Dim iKV As Short
		Dim iMA As Short
		Dim iHighMA As Short
		Dim iLowMA As Short
		Dim bSpecial As Boolean
		
		Dim iNumberOfViews As Short
		Dim iFramesAveraged As Short
		Dim dAngleOfIncrement As Double
		Dim iExposureTime As Short
		Dim dDetectorPosition As Double
		Dim dObjectPosition As Double
		Dim dDetectorSpacing As Double
		
		Dim strTechnique As String
		Dim strBinning As String
		Dim dResolution As Double
		
		''' <summary>
		''' Collects unrecognized entries in file order, one per line, as the name, a colon, a tab
		''' and then the value.
		''' </summary>
		Dim strOther As String
	End Structure

	Public Sub InitializeVariables(ByRef params As ParametersTxt)
		'Clear it
		With params
			.strSystemType = ""
			.strProtocolName = ""
			.strDate = ""
			.strTime = ""
			
			.iKV = 0
			.iMA = 0
			.iHighMA = 0
			.iLowMA = 0
			.bSpecial = False
			
			.iNumberOfViews = 0
			.iFramesAveraged = 0
			.dAngleOfIncrement = 0
			.iExposureTime = 0
			.dDetectorPosition = 0
			.dObjectPosition = 0
			.dDetectorSpacing = 0
			
			.strTechnique = ""
			.strBinning = ""
			.dResolution = 0

			.strOther = ""
		End With
	End Sub
	
	'Reads the entire parameters file in one go :-)
	
	Public Function ReadParametersTxtFile(ByRef strFileName As String, ByRef params As ParametersTxt) As Integer
		Dim strBuffer As String
		Dim objFileSystem As Object
		Dim objTextStream As Object
		
		Dim strName As String
		Dim strValue As String
		Dim iColon As Integer
		Dim iSemicolon As Integer
		
		InitializeVariables(params)
		
		objFileSystem = CreateObject("Scripting.FileSystemObject")
		' From here on, a failed CShort or CDbl conversion is skipped rather than raised. A
		' malformed number therefore leaves its field at the cleared value, or at the value set by
		' an earlier line with the same key.
		On Error Resume Next
		
		Err.Clear()
		objTextStream = objFileSystem.OpenTextFile(strFileName, ForReading, 0)
		If Err.Number <> 0 Then
			ReadParametersTxtFile = -1
			Exit Function
		End If
		
		Do While objTextStream.AtEndOfStream = False
			strBuffer = Trim(objTextStream.ReadLine)
			
			iColon = InStr(1, strBuffer, ":", 1)
			iSemicolon = InStr(1, strBuffer, ";", 1)
			' Only lines with a name before the first colon are parsed, and the value stops at the
			' first semicolon. For "kVp: 80; x", iColon is 4 and iSemicolon is 8, so Mid takes 3
			' characters from position 5, giving " 80", which is trimmed later.
			If iColon > 1 Then
				strName = Trim(Left(strBuffer, iColon - 1))
				If iSemicolon < 1 Then
					strValue = Trim(Right(strBuffer, Len(strBuffer) - iColon))
				Else
					strValue = Mid(strBuffer, iColon + 1, iSemicolon - iColon - 1)
				End If
				
				Select Case LCase(strName)
					Case "system"
						params.strSystemType = Trim(strValue)
					Case "protocol"
						params.strProtocolName = Trim(strValue)
					Case "date"
						params.strDate = Trim(strValue)
					Case "time"
						params.strTime = Trim(strValue)
						
					Case "kvp"
						params.iKV = CShort(Trim(strValue))
					Case "ua"
						params.iMA = CShort(Trim(strValue))
					Case "high ua"
						params.iHighMA = CShort(Trim(strValue))
					Case "low ua"
						params.iLowMA = CShort(Trim(strValue))
					Case "special"
						' Only a value of 1 sets the flag; any other number gives False.
						params.bSpecial = (CShort(Trim(strValue)) = 1)
						
					Case "number of views"
						params.iNumberOfViews = CShort(Trim(strValue))
					Case "frames averaged"
						params.iFramesAveraged = CShort(Trim(strValue))
					Case "angle of increment"
						params.dAngleOfIncrement = CDbl(Trim(strValue))
					Case "exposure time (ms)"
						params.iExposureTime = CShort(Trim(strValue))
					Case "detector position (mm)"
						params.dDetectorPosition = CDbl(Trim(strValue))
					Case "object position (mm)"
						params.dObjectPosition = CDbl(Trim(strValue))
					Case "detector spacing (mm)"
						params.dDetectorSpacing = CDbl(Trim(strValue))
						
					Case "technique"
						params.strTechnique = Trim(strValue)
					Case "binning"
						params.strBinning = Trim(strValue)
					Case "resolution (mm)"
						params.dResolution = CDbl(Trim(strValue))
						
					Case Else
						If Len(Trim(strValue)) > 0 Then params.strOther = params.strOther & strName & ": " & vbTab & strValue & vbNewLine
				End Select
			End If
			' A blank line ends the parse, so nothing after it in the file is read.
			If Len(Trim(strBuffer)) <= 0 Then
				Exit Do
			End If
		Loop 
		
		objTextStream.Close()
		
		ReadParametersTxtFile = 0
		
		Exit Function
	End Function
	
End Module
