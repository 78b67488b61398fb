' Counts the running processes whose executable path contains a given name, using Win32 process
' APIs. EnumProcesses lists the process IDs, and OpenProcess gets a query handle for each one.
' EnumProcessModules then gives the process's first module, and GetModuleFileNameExA gives that
' module's path for a case-insensitive substring test.
Option Strict Off
Option Explicit On
Module modListNT
	
	Public Declare Function CloseHandle Lib "Kernel32.dll" (Handle As Integer) As Integer
	Public Declare Function OpenProcess Lib "Kernel32.dll" (dwDesiredAccessas As Integer, bInheritHandle As Integer, dwProcId As Integer) As Integer
	Public Declare Function EnumProcesses Lib "psapi.dll" (ByRef lpidProcess As Integer, cb As Integer, ByRef cbNeeded As Integer) As Integer
	Public Declare Function GetModuleFileNameExA Lib "psapi.dll" (hProcess As Integer, hModule As Integer, ModuleName As String, nSize As Integer) As Integer
	Public Declare Function EnumProcessModules Lib "psapi.dll" (hProcess As Integer, ByRef lphModule As Integer, cb As Integer, ByRef cbNeeded As Integer) As Integer
	
	Public Const PROCESS_QUERY_INFORMATION As Short = 1024
	Public Const PROCESS_VM_READ As Short = 16
	Public Const MAX_PATH As Short = 260
	Public Const STANDARD_RIGHTS_REQUIRED As Integer = &HF0000
	Public Const SYNCHRONIZE As Integer = &H100000
	Public Const PROCESS_ALL_ACCESS As Integer = STANDARD_RIGHTS_REQUIRED Or SYNCHRONIZE Or &HFFF
	
	Function IsProgramRunning(ByRef sProcessName As String) As Short
		Dim sBuf As String
		Dim iSize As Integer
		Dim alhModules(200) As Integer
		Dim dwRet As Integer
		Dim lcbModulesNeeded As Integer
		Dim lhProcess As Integer
		Dim NumOfProcesses As Integer
		Dim X As Integer
		Dim Y As Short
		Dim StartCounter As Integer
		Dim numProcesses As Short
		Dim ProcessName As String
        Dim iTotalBufferSize As Integer
        Dim nSize As Integer
        Dim alProcessIds() As Integer


        iSize = 8

        iTotalBufferSize = 12 * 8
		
		' The ID buffer doubles until the API reports fewer bytes written than the buffer holds,
		' which means no IDs were cut off. For example, with 50 processes (200 bytes) it stops
		' once the buffer reaches 256 bytes.
		Do While iSize <= iTotalBufferSize
			iSize = iSize * 2
			' The upper bound iSize/4 gives iSize/4 four-byte slots from element 1 onward, where
			' the buffer passed to EnumProcesses starts.
			ReDim alProcessIds(iSize / 4)
			
			dwRet = EnumProcesses(alProcessIds(1), iSize, iTotalBufferSize)
		Loop 
		
		' The bytes returned divided by four is the number of IDs filled in, read from index 1.
		NumOfProcesses = iTotalBufferSize / 4
		numProcesses = 0
		StartCounter = 1
		For X = StartCounter To NumOfProcesses
			lhProcess = OpenProcess(PROCESS_QUERY_INFORMATION + PROCESS_VM_READ, 0, alProcessIds(X))
			
			If lhProcess Then
				
				' The first module listed is the process's executable. Processes that can't be
				' opened or whose modules can't be read are not counted.
				dwRet = EnumProcessModules(lhProcess, alhModules(1), 200, lcbModulesNeeded)
				
				If dwRet Then
					sBuf = Space(MAX_PATH)
					nSize = MAX_PATH
					dwRet = GetModuleFileNameExA(lhProcess, alhModules(1), sBuf, nSize)
					ProcessName = Left(sBuf, dwRet)
					' The name is matched anywhere in the full path, ignoring case, so a partial
					' name also matches.
					If InStr(1, LCase(ProcessName), LCase(sProcessName), CompareMethod.Text) > 0 Then
						numProcesses = numProcesses + 1
					End If
					
					Y = Y + 1
				End If
			End If
			
			dwRet = CloseHandle(lhProcess)
		Next X
		' The result is a count, not a flag, and 0 means no matching process.
		IsProgramRunning = numProcesses
	End Function
End Module
