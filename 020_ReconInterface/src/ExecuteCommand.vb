''' <summary>
''' Runs external command lines through the ANSI CreateProcessA and blocks the calling thread until
''' they exit.
''' </summary>
Module ExecuteCommand

	Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
	''' <summary>
	''' lpApplicationName is passed as 0, so the first token of the command line names the program.
	''' bInheritHandles is 1, so the child inherits this process's inheritable handles.
	''' </summary>
	Private Declare Function CreateProcessA Lib "kernel32" (ByVal lpApplicationName As Integer, ByVal lpCommandLine As String, ByVal lpProcessAttributes As Integer, ByVal lpThreadAttributes As Integer, ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, ByVal lpCurrentDirectory As Integer, ByRef lpStartupInfo As STARTUPINFO, ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer
	Private Const INFINITE As Short = -1
	Private Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer

	' Constants
	Private Const NORMAL_PRIORITY_CLASS As Integer = &H20
	''' <summary>
	''' This is what WaitForSingleObject returns when the interval ends before the process has
	''' exited. Every other result counts as finished.
	''' </summary>
	Private Const WAIT_TIMEOUT As Short = &H102s 'recent addition to detect timeout

	''' <summary>
	''' Passed ByRef to CreateProcessA, so the field order and sizes must match the Win32
	''' STARTUPINFO layout. cb must be set to its size before the call.
	''' </summary>
	Private Structure STARTUPINFO
		Dim cb As Integer
		Dim lpReserved As String
		Dim lpDesktop As String
		Dim lpTitle As String
		Dim dwX As Integer
		Dim dwY As Integer
		Dim dwXSize As Integer
		Dim dwYSize As Integer
		Dim dwXCountChars As Integer
		Dim dwYCountChars As Integer
		Dim dwFillAttribute As Integer
		Dim dwFlags As Integer
		Dim wShowWindow As Short
		Dim cbReserved2 As Short
		Dim lpReserved2 As Integer
		Dim hStdInput As Integer
		Dim hStdOutput As Integer
		Dim hStdError As Integer
	End Structure

	''' <summary>
	''' CreateProcessA fills this in. hProcess is the handle waited on and then closed.
	''' </summary>
	Private Structure PROCESS_INFORMATION
		Dim hProcess As Integer
		Dim hThread As Integer
		Dim dwProcessID As Integer
		Dim dwThreadID As Integer
	End Structure

	' Procedure to execute a cmd line command via the shell and wait till done
	Public Sub ExecCmd(ByRef cmdline As String)

		' The wait below uses -1 (INFINITE), so this never returns while the child is still
		' running.
		Dim proc As PROCESS_INFORMATION
		Dim start As STARTUPINFO
		Dim ret As Short

		' Initialize the STARTUPINFO structure:
		start.cb = Len(start)

		' Start the shelled application:
		ret = CreateProcessA(0, cmdline, 0, 0, 1, NORMAL_PRIORITY_CLASS, 0, 0, start, proc)

		' Wait for the shelled application to finish:
		ret = WaitForSingleObject(proc.hProcess, INFINITE)

		ret = CloseHandle(proc.hProcess)
		ret = CloseHandle(proc.hThread)

	End Sub
	' Procedure to execute two cmd line commands in parallel with the shell
	Public Sub Exec2Cmds(ByRef cmdline1 As String, ByRef cmdline2 As String)

		Dim proc1 As PROCESS_INFORMATION
		Dim start1 As STARTUPINFO
		Dim ret1 As Short
		Dim proc2 As PROCESS_INFORMATION
		Dim start2 As STARTUPINFO
		Dim ret2 As Short
		Dim proc1Completed As Boolean
		Dim proc2Completed As Boolean

		' Initialize the STARTUPINFO structure:
		start1.cb = Len(start1)
		start2.cb = Len(start2)

		' Start the shelled application:
		ret1 = CreateProcessA(0, cmdline1, 0, 0, 1, NORMAL_PRIORITY_CLASS, 0, 0, start1, proc1)
		' Both processes start before any waiting, so they run concurrently.
		ret2 = CreateProcessA(0, cmdline2, 0, 0, 1, NORMAL_PRIORITY_CLASS, 0, 0, start2, proc2)

		' wait until both processes finish!
		proc1Completed = False
		proc2Completed = False
		' Each pass waits up to 250 ms per process, so at most 500 ms. Once a process has
		' finished, its handle is signaled and its wait returns at once.
		While ((proc1Completed = False) Or (proc2Completed = False))
			ret1 = WaitForSingleObject(proc1.hProcess, 250) 'wait a quarter second for process to complete
			ret2 = WaitForSingleObject(proc2.hProcess, 250) 'wait a quarter second for process to complete
			' Any result but a timeout marks the process done, including a failed wait. This lets
			' the loop end even if a launch failed.
			If (ret1 <> WAIT_TIMEOUT) Then
				proc1Completed = True 'done executing!
			End If
			If (ret2 <> WAIT_TIMEOUT) Then
				proc2Completed = True 'done executing!
			End If
		End While

		ret1 = CloseHandle(proc1.hProcess)
		ret2 = CloseHandle(proc2.hProcess)
		ret1 = CloseHandle(proc1.hThread)
		ret2 = CloseHandle(proc2.hThread)

	End Sub
End Module
