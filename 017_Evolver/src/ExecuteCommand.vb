' Runs a command line as a child process through the Win32 CreateProcessA call and blocks until
' that process exits. ExecCmd sets only the size field of STARTUPINFO, passes both structures by
' reference so kernel32 fills PROCESS_INFORMATION, waits on the returned process handle, then
' closes both handles.
Option Strict Off
Option Explicit On
Module ExecuteCommand
	
	Const NORMAL_PRIORITY_CLASS As Integer = &H20
	''' <summary>
	''' Widened to the Integer -1 when passed, which as an unsigned DWORD is &amp;HFFFFFFFF, so the
	''' wait never times out.
	''' </summary>
	Const INFINITE As Short = -1
	
	''' <summary>
	''' Field order and widths follow the Win32 layout, since the structure is passed to kernel32 by
	''' reference.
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
	
	Private Structure PROCESS_INFORMATION
		Dim hProcess As Integer
		Dim hThread As Integer
		Dim dwProcessID As Integer
		Dim dwThreadID As Integer
	End Structure
	
	Private Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer
	
	Private Declare Function CreateProcessA Lib "kernel32" (ByVal lpApplicationName As Integer, ByVal lpCommandLine As String, ByVal lpProcessAttributes As Integer, ByVal lpThreadAttributes As Integer, ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, ByVal lpCurrentDirectory As Integer, ByRef lpStartupInfo As STARTUPINFO, ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer
	
	Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
	
	''' <summary>
	''' The caller's thread is held here until the child process ends.
	''' </summary>
	Public Sub ExecCmd(ByRef cmdline As String)
		Dim proc As PROCESS_INFORMATION
		Dim ret As Integer
		Dim start As STARTUPINFO
		
		' Initialize the STARTUPINFO structure:
		start.cb = Len(start)
		
		' Start the shelled application:
		ret = CreateProcessA(0&, cmdline, 0&, 0&, 1&, NORMAL_PRIORITY_CLASS, 0&, 0&, start, proc)
		
		' Wait for the shelled application to finish:
		ret = WaitForSingleObject(proc.hProcess, INFINITE)
		' Both handles are released after the wait because nothing here keeps them.
		ret = CloseHandle(proc.hProcess)
		ret = CloseHandle(proc.hThread)
		
	End Sub
End Module
