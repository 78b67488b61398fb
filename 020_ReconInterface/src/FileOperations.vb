Option Strict Off
Option Explicit On

''' <summary>
''' The file and path helpers this program calls. Evolver's FileOperations holds the same
''' DoesFileExist and DeleteFile but needs Evolver's globals, so they are written here as there.
''' </summary>
Module FileOperations

	Public Function DoesFileExist(ByRef sFileName As String) As Boolean

		Dim objFileSystem As Object

		objFileSystem = CreateObject("Scripting.FileSystemObject")

		DoesFileExist = objFileSystem.FileExists(sFileName)

	End Function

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

	Public Function DoesPathExist(ByRef sPathName As String) As Boolean

		Dim objFileSystem As Object

		objFileSystem = CreateObject("Scripting.FileSystemObject")

		DoesPathExist = objFileSystem.FolderExists(sPathName)

	End Function

	''' <summary>
	''' The folder part of a path and file name, e.g. "C:\Data\S\1\evolver.log" gives "C:\Data\S\1".
	''' </summary>
	Public Function GetPathFromPathAndFileName(ByRef sPathAndFileName As String) As String

		Dim objFileSystem As Object

		objFileSystem = CreateObject("Scripting.FileSystemObject")

		GetPathFromPathAndFileName = objFileSystem.GetParentFolderName(sPathAndFileName)

	End Function
End Module
