Friend Module Processes
    ''' <summary>
    ''' Counts each same-name process only when this assembly's location, with forward slashes
    ''' turned into backslashes, equals that process's main module path. The string comparison is case
    ''' sensitive.
    ''' </summary>
    Public Function NumberOfApplicationInstances() As Integer
        Dim current As Diagnostics.Process = Diagnostics.Process.GetCurrentProcess
        Dim runningProcesses As Diagnostics.Process() = Diagnostics.Process.GetProcessesByName(current.ProcessName)
        Dim instances As Integer

        For Each runningProcess As Diagnostics.Process In runningProcesses
            Dim assemblylocation As String = System.Reflection.Assembly.GetExecutingAssembly.Location
            Dim processLocation As String = assemblylocation.Replace("/", "\")

            If processLocation = runningProcess.MainModule.FileName Then
                instances += 1
            End If

        Next
        Return instances
    End Function

End Module
