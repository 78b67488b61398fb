Option Strict Off
Option Explicit On
Partial Module ExecuteCommand

	''' <summary>
	''' Starts cmdline as ExecCmd does; the caller waits for it to end only when bWait is True.
	''' </summary>
	Public Sub ExecCmd(ByRef cmdline As String, ByVal bWait As Boolean)
		Dim proc As PROCESS_INFORMATION
		Dim ret As Integer
		Dim start As STARTUPINFO

		start.cb = Len(start)

		ret = CreateProcessA(0&, cmdline, 0&, 0&, 1&, NORMAL_PRIORITY_CLASS, 0&, 0&, start, proc)

		If bWait Then
			ret = WaitForSingleObject(proc.hProcess, INFINITE)
		End If
		ret = CloseHandle(proc.hProcess)
		ret = CloseHandle(proc.hThread)

	End Sub
End Module
