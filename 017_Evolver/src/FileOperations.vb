Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility

Module FileOperations
	
	''' <summary>
	''' Only fo_SUCCESS is positive, so callers compare against it rather than testing the sign or
	''' for nonzero.
	''' </summary>
	Public Const fo_SUCCESS As Short = 1
	Public Const fo_FOLDER_EXISTS As Short = -1
	Public Const fo_INVALID_PATH As Short = -2
	Public Const fo_SUBFOLDERS_OR_FILES_EXIST As Short = -3
	
	''' <summary>
	''' An existing subject folder returns fo_FOLDER_EXISTS and nothing is created. Otherwise any
	''' missing parents under gstrDataPath are built as well.
	''' </summary>
	Public Function CreateSubjectIDFolder(ByRef sSubjectID As String) As Short
		Dim objFileSystem As Object
		
		objFileSystem = CreateObject("Scripting.FileSystemObject")
		
		If objFileSystem.FolderExists(gstrDataPath & "\" & sSubjectID) Then
			CreateSubjectIDFolder = fo_FOLDER_EXISTS
		Else
			If CreatePathIfItDoesNotExist(gstrDataPath & "\" & sSubjectID) <> fo_SUCCESS Then
				CreateSubjectIDFolder = fo_INVALID_PATH
			Else
				CreateSubjectIDFolder = fo_SUCCESS
			End If
		End If
		
		
	End Function
	
	Public Function DeleteSubjectIDFolder(ByRef strDataPath As String, ByRef strSubjectID As String, Optional ByRef bSafely As Boolean = True) As Integer
		On Error Resume Next
		
		Dim objFileSystem As Object
		Dim objFolder As Object
		
		'Delete a Subject's subfolders and the files in those subfolders
		'then delete the Subject's Id folder. If bSafely = TRUE, then
		'only delete the files if there are no subfolders.
		
		objFileSystem = CreateObject("Scripting.FileSystemObject")
		Err.Clear()
		
		objFolder = objFileSystem.GetFolder(strDataPath & "\" & strSubjectID)
		' A missing or unreadable subject folder is reported as fo_INVALID_PATH.
		If Err.Number Then
			DeleteSubjectIDFolder = fo_INVALID_PATH
			Exit Function
		End If
		
		' With bSafely, the default, the folder is removed only if it holds no files and no
		' subfolders. Passing False removes it with its contents.
		If bSafely And ((objFolder.SubFolders.Count > 0) Or (objFolder.files.Count > 0)) Then
			DeleteSubjectIDFolder = fo_SUBFOLDERS_OR_FILES_EXIST
			Exit Function
		End If
		
		Err.Clear()
		objFileSystem.DeleteFolder(strDataPath & "\" & strSubjectID)
		If Err.Number Then
			DeleteSubjectIDFolder = fo_INVALID_PATH
		Else
			DeleteSubjectIDFolder = fo_SUCCESS
		End If
		
	End Function
	
	''' <summary>
	''' The scan number is zero-padded to three digits, so 7 becomes "007". Values above 999 keep
	''' all their digits. gstrScanNumber changes only when a new folder is made, not when it already
	''' exists.
	''' </summary>
	Public Function CreateScanNumberFolder(ByRef iScanNumber As Object) As Short
		
		Dim strScanNumber As String
		Dim objFileSystem As Object
		
		' This method assumes the SubjectID folder and parent folders
		' On the SubjectID already exist.  This should always be the case.
		' If they do not exist for some reason, then create them first
		
		strScanNumber = VB6.Format(iScanNumber, "000")
		objFileSystem = CreateObject("Scripting.FileSystemObject")
		
		If objFileSystem.FolderExists(gstrDataPath & "\" & gstrSubjectID & "\" & strScanNumber) Then
			CreateScanNumberFolder = fo_FOLDER_EXISTS
		Else
			If CreatePathIfItDoesNotExist(gstrDataPath & "\" & gstrSubjectID & "\" & strScanNumber) <> fo_SUCCESS Then
				CreateScanNumberFolder = fo_INVALID_PATH
			Else
				gstrScanNumber = strScanNumber
				CreateScanNumberFolder = fo_SUCCESS
			End If
		End If
		
	End Function
	
	Public Function DeleteScanNumberFolder(ByRef strDataPath As String, ByRef strSubjectID As String, ByRef strScanNumber As String) As Integer
		' Delete a scan number folder.  Assume it does not have not subfolders
		' and is empty.
		
		On Error Resume Next
		
		Dim objFileSystem As Object
		
		objFileSystem = CreateObject("Scripting.FileSystemObject")
		
		Err.Clear()
		objFileSystem.DeleteFolder(strDataPath & "\" & strSubjectID & "\" & strScanNumber)
		
		If Err.Number Then
			DeleteScanNumberFolder = fo_INVALID_PATH
		Else
			DeleteScanNumberFolder = fo_SUCCESS
		End If
		
	End Function
	
	Public Function CreateFolder(ByRef sFolderName As String) As Boolean
		
		If CreatePathIfItDoesNotExist(sFolderName) = fo_SUCCESS Then
			CreateFolder = True
		Else
			CreateFolder = False
		End If
	End Function
	
	Public Function DoesFileExist(ByRef sFileName As String) As Boolean
		
		Dim objFileSystem As Object
		
		objFileSystem = CreateObject("Scripting.FileSystemObject")
		
		DoesFileExist = objFileSystem.FileExists(sFileName)
		
	End Function
	
	Public Function DeleteFile(ByRef sFileName As String, Optional ByRef bForce As Boolean = False) As Boolean
		On Error Resume Next
		
		Dim objFileSystem As Object
		
		objFileSystem = CreateObject("Scripting.FileSystemObject")
		
		If objFileSystem.FileExists(sFileName) Then
			objFileSystem.DeleteFile(sFileName, bForce)
		End If
		' Errors are suppressed, so the result comes from checking again after the delete. A file
		' that never existed also gives True.
		If objFileSystem.FileExists(sFileName) Then
			DeleteFile = False
		Else
			DeleteFile = True
		End If
		
	End Function
	
	''' <summary>
	''' An existing path returns fo_FOLDER_EXISTS, not fo_SUCCESS, so CreateFolder gives False for a
	''' folder that is already there. An empty path gives fo_INVALID_PATH.
	''' </summary>
	Public Function CreatePathIfItDoesNotExist(ByRef sPathName As String) As Short
		
		On Error Resume Next
		
		Dim objFileSystem As Object
		Dim sParentPath As String
		Dim objFolder As Object
		
		objFileSystem = CreateObject("Scripting.FileSystemObject")
		
		If Len(sPathName) = 0 Then
			CreatePathIfItDoesNotExist = fo_INVALID_PATH
			Exit Function
		End If
		
		If objFileSystem.FolderExists(sPathName) Then
			CreatePathIfItDoesNotExist = fo_FOLDER_EXISTS
			Exit Function
		Else
			'If it doesn't exist, then try to create it
			'(This makes it possible to create more than one nested folder)
			
			'First attempt to create the folder
			'If that fails, create the parent
			
			Err.Clear()
			objFileSystem.CreateFolder(sPathName)
			' Creating the folder fails while its parent is missing. The parent chain is built
			' recursively, then creation is tried once more. Recursion stops at an existing folder
			' or at the empty parent name of a root. The recursive result is ignored, and only the
			' retry decides.
			If Err.Number Then
				
				objFolder = objFileSystem
				
				sParentPath = objFolder.GetParentFolderName(sPathName)
				Call CreatePathIfItDoesNotExist(sParentPath)
				
				objFolder.GetParentFolderName(sPathName) = sParentPath
				
				Err.Clear()
				objFileSystem.CreateFolder(sPathName)
				
				If Err.Number Then
					CreatePathIfItDoesNotExist = fo_INVALID_PATH
					Exit Function
				End If
			End If
		End If
		
		CreatePathIfItDoesNotExist = fo_SUCCESS
		
	End Function
	
	''' <summary>
	''' Any error raised by the copy, such as a missing source, gives False.
	''' </summary>
	Public Function CopyFile(ByRef strFrom As String, ByRef strTo As String) As Boolean
		
		On Error GoTo Handle_Error
		
		Dim objFileSystem As Object
		
		objFileSystem = CreateObject("Scripting.FileSystemObject")
		objFileSystem.CopyFile(strFrom, strTo)
		
		CopyFile = True
		Exit Function
Handle_Error: 
		CopyFile = False
		
	End Function
End Module
