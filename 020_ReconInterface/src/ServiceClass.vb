' Wraps the Windows Service Control Manager API in advapi32 so callers can read a local service's
' current state, pause, continue, start or stop it, and translate between service key names and
' display names. Each public method stands alone: it connects to the local SCM, opens the named
' service with the access right its one operation needs, makes a single call, then closes the
' service handle before the manager handle. SetServiceStarted instead requests full access on both
' handles. Failures at any step raise nothing: the state methods return SERVICE_UNKNOWN and the
' name methods return their argument unchanged. No state is kept between calls, so methods may be
' called in any order.
Option Strict Off
Option Explicit On


Friend Class ServiceClass

    ''' <summary>
    ''' Seven sequential 32-bit fields mirroring the native status record that QueryServiceStatus
    ''' and ControlService fill when passed ByRef; only dwCurrentState is read afterwards.
    ''' </summary>
    Private Structure SERVICE_STATUS
        Dim dwServiceType As Integer
        Dim dwCurrentState As Integer
        Dim dwControlsAccepted As Integer
        Dim dwWin32ExitCode As Integer
        Dim dwServiceSpecificExitCode As Integer
        Dim dwCheckPoint As Integer
        Dim dwWaitHint As Integer
    End Structure
    Private Structure ENUM_SERVICE_STATUS
        Dim lpServiceName As String
        Dim lpDisplayName As String
        Dim ServiceStatus As SERVICE_STATUS
    End Structure
    Private Declare Function EnumServicesStatus Lib "advapi32.dll" Alias "EnumServicesStatusA" (ByVal hSCManager As Integer, ByVal dwServiceType As Integer, ByVal dwServiceState As Integer, ByRef lpServices As Byte, ByVal cbBufSize As Integer, ByRef pcbBytesNeeded As Integer, ByRef lpServicesReturned As Integer, ByRef lpResumeHandle As Integer) As Integer
    Private Declare Function OpenSCManager Lib "advapi32.dll" Alias "OpenSCManagerA" (ByVal lpMachineName As String, ByVal lpDatabaseName As String, ByVal dwDesiredAccess As Integer) As Integer
    Private Declare Function CloseServiceHandle Lib "advapi32.dll" (ByVal hSCObject As Integer) As Integer
    Private Declare Function SetServiceStatus Lib "advapi32.dll" (ByVal ServiceStatus As Integer, ByRef lpServiceStatus As SERVICE_STATUS) As Integer
    Private Declare Function QueryServiceStatus Lib "advapi32.dll" (ByVal hService As Integer, ByRef lpServiceStatus As SERVICE_STATUS) As Integer
    Private Declare Function OpenService Lib "advapi32.dll" Alias "OpenServiceA" (ByVal hSCManager As Integer, ByVal lpServiceName As String, ByVal dwDesiredAccess As Integer) As Integer
    Private Declare Function ControlService Lib "advapi32.dll" (ByVal hService As Integer, ByVal controlcommand As Integer, ByRef lpServiceStatus As SERVICE_STATUS) As Integer
    Private Declare Function StartService Lib "advapi32.dll" Alias "StartServiceA" (ByVal hService As Integer, ByVal ArgCount As Integer, ByVal lpArgVectors As Integer) As Integer
    Private Declare Function GetServiceKeyName Lib "advapi32.dll" Alias "GetServiceKeyNameA" (ByVal hSCManager As Integer, ByVal DisplayName As String, ByVal ServiceName As String, ByRef BuffSize As Integer) As Integer
    Private Declare Function GetServiceDisplayName Lib "advapi32.dll" Alias "GetServiceDisplayNameA" (ByVal hSCManager As Integer, ByVal ServiceName As String, ByVal DisplayName As String, ByRef BuffSize As Integer) As Integer

    ''' <summary>
    ''' Access masks are ORed bit flags; the Short constants widen to Integer when combined with the
    ''' Integer ones below.
    ''' </summary>
    Private Const ERROR_MORE_DATA As Short = 234
    Private Const ERROR_INVALID_PARAMETER As Short = 87
    Private Const ERROR_INVALID_HANDLE As Short = 6
    Private Const ERROR_ACCESS_DENIED As Short = 5
    Private Const SC_MANAGER_CONNECT As Short = &H1
    Private Const SC_MANAGER_CREATE_SERVICE As Short = &H2
    Private Const SC_MANAGER_ENUMERATE_SERVICE As Short = &H4
    Private Const SC_MANAGER_LOCK As Short = &H8
    Private Const SC_MANAGER_QUERY_LOCK_STATUS As Short = &H10
    Private Const SC_MANAGER_MODIFY_BOOT_CONFIG As Short = &H20
    Private Const STANDARD_RIGHTS_REQUIRED As Integer = &HF0000
    ''' <summary>
    ''' Combines to &amp;HF0000 Or &amp;H3F = &amp;HF003F.
    ''' </summary>
    Private Const SC_MANAGER_ALL_ACCESS As Integer = (STANDARD_RIGHTS_REQUIRED Or SC_MANAGER_CONNECT Or SC_MANAGER_CREATE_SERVICE Or SC_MANAGER_ENUMERATE_SERVICE Or SC_MANAGER_LOCK Or SC_MANAGER_QUERY_LOCK_STATUS Or SC_MANAGER_MODIFY_BOOT_CONFIG)
    Private Const SERVER_ACCESS_ENUMERATE As Short = &H2
    Private Const SERVICE_QUERY_CONFIG As Short = &H1
    Private Const SERVICE_CHANGE_CONFIG As Short = &H2
    Private Const SERVICE_QUERY_STATUS As Short = &H4
    Private Const SERVICE_ENUMERATE_DEPENDENTS As Short = &H8
    Private Const SERVICE_START As Short = &H10
    Private Const SERVICE_STOP As Short = &H20
    Private Const SERVICE_PAUSE_CONTINUE As Short = &H40
    Private Const SERVICE_INTERROGATE As Short = &H80
    Private Const SERVICE_USER_DEFINED_CONTROL As Short = &H100
    ''' <summary>
    ''' Combines to &amp;HF0000 Or &amp;H1FF = &amp;HF01FF.
    ''' </summary>
    Private Const SERVICE_ALL_ACCESS As Integer = (STANDARD_RIGHTS_REQUIRED Or SERVICE_QUERY_CONFIG Or SERVICE_CHANGE_CONFIG Or SERVICE_QUERY_STATUS Or SERVICE_ENUMERATE_DEPENDENTS Or SERVICE_START Or SERVICE_STOP Or SERVICE_PAUSE_CONTINUE Or SERVICE_INTERROGATE Or SERVICE_USER_DEFINED_CONTROL)
    Private Const SERVICE_INACTIVE As Short = &H2
    Private Const SERVICE_ACTIVE As Short = &H1
    Private Const SERVICE_STATE_ALL = True

    Private Enum SERVICE_CONTROL
        SERVICE_CONTROL_STOP = &H1
        SERVICE_CONTROL_PAUSE = &H2
        SERVICE_CONTROL_CONTINUE = &H3
        SERVICE_CONTROL_INTERROGATE = &H4
        SERVICE_CONTROL_SHUTDOWN = &H5
    End Enum
    ''' <summary>
    ''' Values 1 to 7 line up with the numbers the SCM reports in dwCurrentState, so a plain CType
    ''' converts them; 0 is used locally to mean that no state could be obtained.
    ''' </summary>
    Public Enum SERVICE_STATE
        SERVICE_UNKNOWN = 0 '&H0 
        SERVICE_STOPPED = 1 '&H1 
        SERVICE_START_PENDING = 2 '&H2
        SERVICE_STOP_PENDING = 3 '&H3 
        SERVICE_RUNNING = 4 '&H4 
        SERVICE_CONTINUE_PENDING = 5 '&H5
        SERVICE_PAUSE_PENDING = 6 '&H6 
        SERVICE_PAUSED = 7 '&H7 
    End Enum
    Public Enum SERVICE_TYPE_FLAGS
        SERVICE_WIN32_OWN_PROCESS = &H10
        SERVICE_WIN32_SHARE_PROCESS = &H20
        SERVICE_WIN32 = (SERVICE_WIN32_OWN_PROCESS Or SERVICE_WIN32_SHARE_PROCESS)
        SERVICE_KERNEL_DRIVER = &H1
        SERVICE_FILE_SYSTEM_DRIVER = &H2
        SERVICE_ADAPTER = &H4
        SERVICE_INTERACTIVE_PROCESS = &H100
        SERVICE_DRIVER = (SERVICE_KERNEL_DRIVER Or SERVICE_FILE_SYSTEM_DRIVER Or SERVICE_ADAPTER Or SERVICE_INTERACTIVE_PROCESS)
        ''' <summary>
        ''' Worked value: SERVICE_WIN32 is &amp;H30 and SERVICE_DRIVER is &amp;H107, so SERVICE_ALL
        ''' is &amp;H30 Or &amp;H4 Or &amp;H107 Or &amp;H100 = &amp;H137.
        ''' </summary>
        SERVICE_ALL = (SERVICE_WIN32 Or SERVICE_ADAPTER Or SERVICE_DRIVER Or SERVICE_INTERACTIVE_PROCESS)
    End Enum

    Public Event ServiceEntry(ByVal ServiceName As String, ByVal DisplayName As String, ByVal CurrentState As SERVICE_STATE)

    ''' <summary>
    ''' Returns the live state reported by QueryServiceStatus, or SERVICE_UNKNOWN if the manager,
    ''' the service or the query cannot be opened or fails.
    ''' </summary>
    Public Function GetServiceState(ByVal ServiceName As String) As SERVICE_STATE
        Dim hSCManager As Integer
        Dim hService As Integer
        Dim ServiceStatus As SERVICE_STATUS
        Dim ReturnState As SERVICE_STATE

        ' Preset to the failure value so every early exit below returns SERVICE_UNKNOWN without an
        ' explicit assignment.
        ReturnState = SERVICE_STATE.SERVICE_UNKNOWN
        ' Passing vbNullString for both names selects the local machine and its default service
        ' database.
        hSCManager = OpenSCManager(vbNullString, vbNullString, SC_MANAGER_CONNECT)
        If hSCManager <> 0 Then
            hService = OpenService(hSCManager, ServiceName, SERVICE_QUERY_STATUS)
            If hService <> 0 Then
                ' Success is tested as exactly 1 rather than nonzero, so any other nonzero result
                ' is handled like a failure.
                If QueryServiceStatus(hService, ServiceStatus) = 1 Then
                    ReturnState = CType(ServiceStatus.dwCurrentState, SERVICE_STATE)
                End If
                ' Handles are closed only inside the branch that opened them, service first, so a
                ' zero handle is never passed to CloseServiceHandle.
                CloseServiceHandle(hService)
            End If
            CloseServiceHandle(hSCManager)
        End If
        GetServiceState = ReturnState
    End Function
    ''' <summary>
    ''' Sends a pause control; the returned state is whatever the SCM reports right after the
    ''' request, which may be a pending state such as SERVICE_PAUSE_PENDING rather than
    ''' SERVICE_PAUSED.
    ''' </summary>
    Public Function SetServicePaused(ByVal ServiceName As String) As SERVICE_STATE
        Dim hSCManager As Integer
        Dim hService As Integer
        Dim ServiceStatus As SERVICE_STATUS
        Dim ReturnState As SERVICE_STATE

        ReturnState = SERVICE_STATE.SERVICE_UNKNOWN
        hSCManager = OpenSCManager(vbNullString, vbNullString, SC_MANAGER_CONNECT)
        If hSCManager <> 0 Then
            hService = OpenService(hSCManager, ServiceName, SERVICE_PAUSE_CONTINUE)
            If hService <> 0 Then
                ' ControlService writes the service's latest status into ServiceStatus, which is
                ' why this method, unlike SetServiceStarted, can report a real state.
                If ControlService(hService, SERVICE_CONTROL.SERVICE_CONTROL_PAUSE, ServiceStatus) = 1 Then
                    ReturnState = CType(ServiceStatus.dwCurrentState, SERVICE_STATE)
                End If
                CloseServiceHandle(hService)
            End If
            CloseServiceHandle(hSCManager)
        End If
        SetServicePaused = ReturnState
    End Function
    ''' <summary>
    ''' Same pattern as SetServicePaused, using the continue control and the same
    ''' SERVICE_PAUSE_CONTINUE right.
    ''' </summary>
    Public Function SetServiceContinued(ByVal ServiceName As String) As SERVICE_STATE
        Dim hSCManager As Integer
        Dim hService As Integer
        Dim ServiceStatus As SERVICE_STATUS
        Dim ReturnState As SERVICE_STATE

        ReturnState = SERVICE_STATE.SERVICE_UNKNOWN
        hSCManager = OpenSCManager(vbNullString, vbNullString, SC_MANAGER_CONNECT)
        If hSCManager <> 0 Then
            hService = OpenService(hSCManager, ServiceName, SERVICE_PAUSE_CONTINUE)
            If hService <> 0 Then
                If ControlService(hService, SERVICE_CONTROL.SERVICE_CONTROL_CONTINUE, ServiceStatus) = 1 Then
                    ReturnState = CType(ServiceStatus.dwCurrentState, SERVICE_STATE)
                End If
                CloseServiceHandle(hService)
            End If
            CloseServiceHandle(hSCManager)
        End If
        SetServiceContinued = ReturnState
    End Function
    ''' <summary>
    ''' Reports SERVICE_RUNNING as soon as StartService returns 1, without querying the service
    ''' afterwards, and SERVICE_UNKNOWN otherwise.
    ''' </summary>
    Public Function SetServiceStarted(ByVal ServiceName As String) As SERVICE_STATE
        Dim hSCManager As Integer
        Dim hService As Integer
        Dim ReturnState As SERVICE_STATE

        ReturnState = SERVICE_STATE.SERVICE_UNKNOWN
        ' Unlike the other methods, this requests full rights on both the manager and the service,
        ' so it returns SERVICE_UNKNOWN for a caller that lacks any of those rights, even if the
        ' start right alone would be granted.
        hSCManager = OpenSCManager(vbNullString, vbNullString, SC_MANAGER_ALL_ACCESS)
        If hSCManager <> 0 Then
            hService = OpenService(hSCManager, ServiceName, SERVICE_ALL_ACCESS)
            If hService <> 0 Then
                Err.Clear()
                ' Zero arguments and a null argument vector start the service with no command-line
                ' arguments.
                If StartService(hService, 0, 0) = 1 Then
                    ReturnState = SERVICE_STATE.SERVICE_RUNNING
                End If
                CloseServiceHandle(hService)
            End If
            CloseServiceHandle(hSCManager)
        End If
        SetServiceStarted = ReturnState
    End Function
    ''' <summary>
    ''' Sends a stop control; the reported state is often SERVICE_STOP_PENDING, since the SCM
    ''' returns before the service has fully stopped.
    ''' </summary>
    Public Function SetServiceStopped(ByVal ServiceName As String) As SERVICE_STATE
        Dim hSCManager As Integer
        Dim hService As Integer
        Dim ServiceStatus As SERVICE_STATUS
        Dim ReturnState As SERVICE_STATE

        ReturnState = SERVICE_STATE.SERVICE_UNKNOWN
        hSCManager = OpenSCManager(vbNullString, vbNullString, SC_MANAGER_CONNECT)
        If hSCManager <> 0 Then
            hService = OpenService(hSCManager, ServiceName, SERVICE_STOP)
            If hService <> 0 Then
                If ControlService(hService, SERVICE_CONTROL.SERVICE_CONTROL_STOP, ServiceStatus) = 1 Then
                    ReturnState = CType(ServiceStatus.dwCurrentState, SERVICE_STATE)
                End If
                CloseServiceHandle(hService)
            End If
            CloseServiceHandle(hSCManager)
        End If
        SetServiceStopped = ReturnState
    End Function
    ''' <summary>
    ''' Maps a display name to the service key name; returns DisplayName itself when the lookup
    ''' fails.
    ''' </summary>
    Public Function GetServiceName(ByVal DisplayName As String) As String
        Dim hSCManager As Integer
        Dim ServiceName As String
        Dim BuffSize As Integer

        GetServiceName = DisplayName
        hSCManager = OpenSCManager(vbNullString, vbNullString, SC_MANAGER_CONNECT)
        If hSCManager <> 0 Then
            ' A 256-character space-filled buffer is passed in, with its length in BuffSize; the
            ' API writes a null-terminated name into it and updates BuffSize.
            ServiceName = Space(256)
            BuffSize = Len(ServiceName)
            If GetServiceKeyName(hSCManager, DisplayName, ServiceName, BuffSize) = 1 Then
                ' The value is cut at the first null character, e.g. a name of "Spooler" gives
                ' InStr = 8 and Left(…, 7) = "Spooler". If no null is found, the input is returned
                ' unchanged.
                BuffSize = InStr(ServiceName, vbNullChar)
                If BuffSize > 0 Then
                    GetServiceName = Left(ServiceName, BuffSize - 1)
                End If
            End If
            CloseServiceHandle(hSCManager)
        End If
    End Function
    ''' <summary>
    ''' Reverse of GetServiceName: maps a key name to its display name, using the same buffer and
    ''' null-trimming steps, and falls back to the given ServiceName.
    ''' </summary>
    Public Function GetDisplayName(ByVal ServiceName As String) As String
        Dim hSCManager As Integer
        Dim DisplayName As String
        Dim BuffSize As Integer

        GetDisplayName = ServiceName
        hSCManager = OpenSCManager(vbNullString, vbNullString, SC_MANAGER_CONNECT)
        If hSCManager <> 0 Then
            DisplayName = Space(256)
            BuffSize = Len(DisplayName)
            If GetServiceDisplayName(hSCManager, ServiceName, DisplayName, BuffSize) = 1 Then
                BuffSize = InStr(DisplayName, vbNullChar)
                If BuffSize > 0 Then
                    GetDisplayName = Left(DisplayName, BuffSize - 1)
                End If
            End If
            CloseServiceHandle(hSCManager)
        End If
    End Function
    ''' <summary>
    ''' Reads a zero-terminated single-byte string starting at offset. Because offset is ByRef, the
    ''' caller is left pointing at the terminating zero byte.
    ''' </summary>
    Private Function GetString(ByRef bdata() As Byte, ByRef offset As Integer) As String
        Dim ReturnString As String
        Do While bdata(offset) > 0
            ' Each byte becomes one character through Chr, so the text is read through the ANSI
            ' code page one byte at a time.
            ReturnString = ReturnString & Chr(CInt(bdata(offset)))
            offset = offset + 1
        Loop
        GetString = ReturnString
    End Function
    ''' <summary>
    ''' Turns the live state from GetServiceState into a short English label; SERVICE_UNKNOWN and
    ''' any unlisted value both give "Unknown".
    ''' </summary>
    Private Function GetServiceStateName(ByVal ServiceName As String) As String
        Select Case GetServiceState(ServiceName)
            Case SERVICE_STATE.SERVICE_STOPPED
                GetServiceStateName = "Stopped"
            Case SERVICE_STATE.SERVICE_START_PENDING
                GetServiceStateName = "Starting"
            Case SERVICE_STATE.SERVICE_STOP_PENDING
                GetServiceStateName = "Stopping"
            Case SERVICE_STATE.SERVICE_RUNNING
                GetServiceStateName = "Running"
            Case SERVICE_STATE.SERVICE_CONTINUE_PENDING
                GetServiceStateName = "Continuing"
            Case SERVICE_STATE.SERVICE_PAUSE_PENDING
                GetServiceStateName = "Pausing"
            Case SERVICE_STATE.SERVICE_PAUSED
                GetServiceStateName = "Paused"
            Case Else
                GetServiceStateName = "Unknown"
        End Select
    End Function
End Class
