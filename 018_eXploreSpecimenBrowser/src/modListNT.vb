' Counts the running processes whose executable path contains a given name, ignoring case.
' IsProgramRunning grows a buffer until EnumProcesses returns every process ID. It then opens each
' process for query and memory read, takes its first module from EnumProcessModules, and compares
' the path returned by GetModuleFileNameExA.
Option Strict Off
Option Explicit On 
Module modListNT
	
	Public Const PROCESS_QUERY_INFORMATION As Short = 1024
	Public Const PROCESS_VM_READ As Short = 16
	
	
	Public Const MAX_PATH As Short = 260
	Public Const STANDARD_RIGHTS_REQUIRED As Integer = &HF0000
	Public Const SYNCHRONIZE As Integer = &H100000
	Public Const PROCESS_ALL_ACCESS As Integer = (STANDARD_RIGHTS_REQUIRED Or SYNCHRONIZE Or &HFFF)
	Public Declare Function CloseHandle Lib "Kernel32.dll" (ByVal Handle As Integer) As Integer
	Public Declare Function OpenProcess Lib "Kernel32.dll" (ByVal dwDesiredAccessas As Integer, ByVal bInheritHandle As Integer, ByVal dwProcId As Integer) As Integer
	Public Declare Function EnumProcesses Lib "psapi.dll" (ByRef lpidProcess As Integer, ByVal cb As Integer, ByRef cbNeeded As Integer) As Integer
	Public Declare Function GetModuleFileNameExA Lib "psapi.dll" (ByVal hProcess As Integer, ByVal hModule As Integer, ByVal ModuleName As String, ByVal nSize As Integer) As Integer
	Public Declare Function EnumProcessModules Lib "psapi.dll" (ByVal hProcess As Integer, ByRef lphModule As Integer, ByVal cb As Integer, ByRef cbNeeded As Integer) As Integer
	
	Public Function IsProgramRunning(ByRef sProcessName As String) As Short
		' Get an array of all running processes
		Dim lpidProcess(200) As Integer
		Dim ByteCount As Integer
		Dim cb As Integer
		Dim cbNeeded As Integer
		Dim hProcess As Integer
		Dim retval As Integer
		cb = 8
		cbNeeded = 96
		
		Dim aryPIDs() As Integer ' Array of process IDs
		' cb doubles from 16 until the byte count returned is smaller than the buffer, which shows
		' the list was not cut short. aryPIDs gets cb/4 slots from index 1, exactly cb bytes.
		Do While cb <= cbNeeded
			cb = cb * 2
			ReDim aryPIDs(cb / 4)
			retval = EnumProcesses(aryPIDs(1), cb, cbNeeded)
		Loop
		
		' Derive max number of processes found
		Dim nReturned As Integer
		nReturned = cbNeeded / 4
		
		' Iterate thru running processes
		Dim nPID As Integer
		Dim idx As Integer
		Dim sPath As String
		Dim nLen As Integer
		Dim sModuleName As String
		Dim counter As Short
		IsProgramRunning = 0
		For idx = 1 To nReturned
			hProcess = OpenProcess(PROCESS_QUERY_INFORMATION Or PROCESS_VM_READ, 0, aryPIDs(idx))
			If hProcess Then
				' The 200-byte count fits 50 handles in lpidProcess from index 1. Only the first
				' handle, the process's own executable module, is used.
				retval = EnumProcessModules(hProcess, lpidProcess(1), 200, ByteCount)
				If retval Then
					
					sPath = Space(MAX_PATH)
					
					' The return value is the length of the string
					nLen = MAX_PATH
					retval = GetModuleFileNameExA(hProcess, lpidProcess(1), sPath, nLen)
					' The return value is the number of characters copied, so Left drops the space
					' padding. A failure returns 0 and gives an empty path, which never matches.
					sModuleName = Left(sPath, retval)
					If InStr(1, LCase(sModuleName), LCase(sProcessName), 1) > 0 Then
						IsProgramRunning = IsProgramRunning + 1
					End If
					counter = counter + 1
				End If
			End If
			retval = CloseHandle(hProcess)
		Next idx
		
	End Function
	
End Module
