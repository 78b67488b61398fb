''' <summary>
''' DeleteFile of Evolver's FileOperations (that module needs Evolver's globals, so this program
''' holds the one member it calls).
''' </summary>
Module FileOperations

	''' <summary>
	''' True when the file is gone afterwards, including a file that never existed.
	''' </summary>
	Public Function DeleteFile(ByRef sFileName As String, Optional ByRef bForce As Boolean = False) As Boolean
		On Error Resume Next

		Dim objFileSystem As Object

		objFileSystem = CreateObject("Scripting.FileSystemObject")

		If objFileSystem.FileExists(sFileName) Then
			objFileSystem.DeleteFile(sFileName, bForce)
		End If
		If objFileSystem.FileExists(sFileName) Then
			DeleteFile = False
		Else
			DeleteFile = True
		End If

	End Function
End Module
