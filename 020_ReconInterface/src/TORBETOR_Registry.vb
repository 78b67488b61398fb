''' <summary>
''' Reads and writes string values in one application subkey, held open in both the local machine
''' and current user hives. The constructor fills the public fields with subkey paths, value names
''' and the two hive selectors. Initialize must be called with a subkey path before any read or
''' write, because it opens the two keys the other methods use. ReadString returns raw text, and the
''' typed readers convert it, reporting False when the read or the conversion fails. Errors come
''' back through the Boolean results rather than as exceptions.
''' </summary>
Class TORBETOR_Registry

    'Constant for registry access
    Private m_objRegKey As Microsoft.Win32.RegistryKey

    Private m_objRegKeyLocalMachine_TORBETORRoot As Microsoft.Win32.RegistryKey
    Private m_objRegKeyCurrentUser_TORBETORRoot As Microsoft.Win32.RegistryKey

    Private m_objRegKeyLocalMachine_App As Microsoft.Win32.RegistryKey
    Private m_objRegKeyCurrentUser_App As Microsoft.Win32.RegistryKey

    ''' <summary>
    ''' Values for iMachineOrUser, 0 for local machine and 1 for current user. Any other value makes
    ''' a read or write do nothing yet still return True.
    ''' </summary>
    Public TORBETOR_REGISTRY_LOCAL_MACHINE As Short
    Public TORBETOR_REGISTRY_CURRENT_USER As Short

    ''' <summary>
    ''' Fields holding a backslash path are subkeys to pass to Initialize. The rest are value names
    ''' inside such a subkey, as GetPreviousServer pairs TORBETOR_REGISTRY_TORBETOR_BEAM with
    ''' TORBETOR_REGISTRY_TORBETOR_BEAM_PREVIOUS_SERVER_NAME.
    ''' </summary>
    Public TORBETOR_REGISTRY_EVOLVER As String
    Public TORBETOR_REGISTRY_EVOLVER_DATA_PATH As String

    Public TORBETOR_REGISTRY_TORBETOR_BEAM As String
    Public TORBETOR_REGISTRY_TORBETOR_BEAM_PREVIOUS_SERVER_NAME As String
    Public TORBETOR_REGISTRY_TORBETOR_BEAM_SERVER As String
    Public TORBETOR_REGISTRY_TORBETOR_BEAM_SERVER_NAME As String
    Public TORBETOR_REGISTRY_TORBETOR_BEAM_SERVER_SMTP_SERVER As String
    Public TORBETOR_REGISTRY_TORBETOR_BEAM_SERVER_PORT As String

    Public TORBETOR_REGISTRY_FLUORO As String
    Public TORBETOR_REGISTRY_MICROVIEW As String
    Public TORBETOR_REGISTRY_QUEUE_MANAGER As String
    Public TORBETOR_REGISTRY_SERVO_ROTATION_APP As String
    Public TORBETOR_REGISTRY_SHUTTER_CONTROLLER_APP As String
    Public TORBETOR_REGISTRY_SPECIMEN_BROWSER As String
    Public TORBETOR_REGISTRY_VFF_CAT As String
    Public TORBETOR_REGISTRY_X_RAY_CONTROLLER_MS_8 As String
    Public TORBETOR_REGISTRY_X_RAY_CONTROLLER_RS_9 As String
    Public TORBETOR_REGISTRY_X_RAY_POWER_DISPLAY As String
    Public TORBETOR_REGISTRY_X_RAY_POWER_DISPLAY_KVP As String
    Public TORBETOR_REGISTRY_X_RAY_POWER_DISPLAY_UA As String
    Public TORBETOR_REGISTRY_X_RAY_POWER_DISPLAY_APP_SIZE As String

    Public TORBETOR_REGISTRY_X_RAY_SHUTTER_APP As String

    Public TORBETOR_REGISTRY_ROOT As String
    Public TORBETOR_REGISTRY_LOG_FOLDER As String
    Public TORBETOR_REGISTRY_LOGGING_ENABLED As String

    Public GEMS_REGISTRY_INSTALL_PATH As String
    Public GEMS_REGISTRY_COMMAND_LINE As String

    Public GEMS_REGISTRY_RECCORR As String

    ''' <summary>
    ''' The fields are plain public variables, so these values hold only until a caller assigns
    ''' them.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()

        TORBETOR_REGISTRY_LOCAL_MACHINE = 0
        TORBETOR_REGISTRY_CURRENT_USER = 1

        TORBETOR_REGISTRY_EVOLVER = "Software\GEMS\Evolver"
        TORBETOR_REGISTRY_EVOLVER_DATA_PATH = "DataPath"

        TORBETOR_REGISTRY_TORBETOR_BEAM = "Software\GEMS\TORBETORBeam"
        TORBETOR_REGISTRY_TORBETOR_BEAM_PREVIOUS_SERVER_NAME = "PreviousServerName"
        TORBETOR_REGISTRY_TORBETOR_BEAM_SERVER = "Software\GEMS\ReconServer"
        TORBETOR_REGISTRY_TORBETOR_BEAM_SERVER_NAME = "ServerName"
        TORBETOR_REGISTRY_TORBETOR_BEAM_SERVER_SMTP_SERVER = "SMTPServer"
        TORBETOR_REGISTRY_TORBETOR_BEAM_SERVER_PORT = "Port"

        TORBETOR_REGISTRY_FLUORO = "Software\GEMS\Fluoro"
        TORBETOR_REGISTRY_MICROVIEW = "Software\GEMS\MicroView"
        TORBETOR_REGISTRY_QUEUE_MANAGER = "Software\GEMS\Queue Manager"
        TORBETOR_REGISTRY_SERVO_ROTATION_APP = "Software\GEMS\Servo Rotation App"
        TORBETOR_REGISTRY_SHUTTER_CONTROLLER_APP = "Software\GEMS\Shutter Controller App"
        TORBETOR_REGISTRY_SPECIMEN_BROWSER = "Software\GEMS\Specimen Browser"
        TORBETOR_REGISTRY_VFF_CAT = "Software\GEMS\VFF Cat"
        TORBETOR_REGISTRY_X_RAY_CONTROLLER_MS_8 = "Software\GEMS\X-Ray Controller MS-8"
        TORBETOR_REGISTRY_X_RAY_CONTROLLER_RS_9 = "Software\GEMS\X-Ray Controller RS-9"
        TORBETOR_REGISTRY_X_RAY_POWER_DISPLAY = "Software\GEMS\X-Ray Power Display"
        TORBETOR_REGISTRY_X_RAY_POWER_DISPLAY_KVP = "kVp"
        TORBETOR_REGISTRY_X_RAY_POWER_DISPLAY_UA = "uA"
        TORBETOR_REGISTRY_X_RAY_POWER_DISPLAY_APP_SIZE = "App Size"
        TORBETOR_REGISTRY_X_RAY_SHUTTER_APP = "Software\GEMS\X-Ray Shutter App"
        TORBETOR_REGISTRY_ROOT = "Software\TORBETOR"
        TORBETOR_REGISTRY_LOG_FOLDER = "Log Folder"
        TORBETOR_REGISTRY_LOGGING_ENABLED = "Logging Enabled"
        GEMS_REGISTRY_INSTALL_PATH = "InstallPath"
        GEMS_REGISTRY_COMMAND_LINE = "CommandLine"
        GEMS_REGISTRY_RECCORR = "Software\GEMS\Reccorr"

    End Sub

    ''' <summary>
    ''' Filling the fields here lets callers pass them straight to Initialize and ReadString right
    ''' after New.
    ''' </summary>
    Sub New()

        Class_Initialize_Renamed()

    End Sub

    ''' <summary>
    ''' The local machine key is opened first, so if that fails, for example without write access to
    ''' that hive, the current user key is not opened either and the result is False.
    ''' </summary>
    Public Function Initialize(ByRef strApplication As String) As Boolean

        ' use create subkey, as this opens the subkey if it exists, or creates it
        '   if it does not.  OpenSubKey only opens reg keys, which is not needed right now!
        On Error GoTo errhandler

        ' True is set first so that the error handler only has to override it.
        Initialize = True

        m_objRegKeyLocalMachine_App = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(strApplication)
        m_objRegKeyCurrentUser_App = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(strApplication)

        Exit Function

errhandler:

        Initialize = False

    End Function

    ''' <summary>
    ''' Defaults to the HKLM key. A failed write returns False.
    ''' </summary>
    Public Function WriteString(ByRef strKey As String, ByRef strValue As String, Optional ByRef iMachineOrUser As Short = 0) As Boolean

        ' WriteString sets a registry key to a string value.
        ' It uses the registry key root that was already set in the initialize method.

        On Error GoTo ErrHandler

        WriteString = True

        ' SetValue on a key Initialize never opened raises an error, which ends in the False
        ' result.
        If iMachineOrUser = TORBETOR_REGISTRY_LOCAL_MACHINE Then
            Err.Clear()
            m_objRegKeyLocalMachine_App.SetValue(strKey, strValue)
        ElseIf iMachineOrUser = TORBETOR_REGISTRY_CURRENT_USER Then
            Err.Clear()
            m_objRegKeyCurrentUser_App.SetValue(strKey, strValue)
        End If

        Exit Function

ErrHandler:
        WriteString = False

    End Function

    Public Function ReadString(ByRef strKey As String, ByRef strValue As String, Optional ByRef iMachineOrUser As Short = 0) As Boolean

        ' ReadString gets a registry key.
        ' The return value indicates success or failure.

        On Error GoTo ErrHandler

        ReadString = True

        If iMachineOrUser = TORBETOR_REGISTRY_LOCAL_MACHINE Then
			' GetValue gives Nothing for a missing value and CStr keeps it Nothing, yet the result
			' stays True. Callers must therefore test the text for Nothing, as GetPreviousServer
			' does.
			strValue = CStr(m_objRegKeyLocalMachine_App.GetValue(strKey))
		ElseIf iMachineOrUser = TORBETOR_REGISTRY_CURRENT_USER Then
			strValue = CStr(m_objRegKeyCurrentUser_App.GetValue(strKey))
		End If

		' NO-ERROR
		Exit Function

		' ERROR
ErrHandler:
		ReadString = False

	End Function


	Public Function ReadString_Boolean(ByRef strKey As String, ByRef bValue As Boolean, Optional ByRef iMachineOrUser As Short = 0) As Boolean

		' ReadString gets a registry key.
		' The return value indicates success or failure.

		Dim strValue As String

		On Error GoTo ErrHandler

		' The comparison ignores case, so "TRUE" gives True. Any other text sets bValue False and
		' returns False even though the read itself succeeded.
		ReadString_Boolean = ReadString(strKey, strValue, iMachineOrUser)

		If LCase(strValue) = "true" Then
			bValue = True
		ElseIf LCase(strValue) = "false" Then
			bValue = False
		Else
			bValue = False
			ReadString_Boolean = False
			Exit Function
		End If

		' NO-ERROR
		Exit Function

		' ERROR
ErrHandler:
		ReadString_Boolean = False

	End Function


	Public Function ReadString_Long(ByRef strKey As String, ByRef lValue As Integer, Optional ByRef iMachineOrUser As Short = 0) As Boolean

		' ReadString gets a registry key.
		' The return value indicates success or failure.

		Dim strValue As String

		On Error GoTo ErrHandler

		ReadString_Long = ReadString(strKey, strValue, iMachineOrUser)
		' CInt rounds, so "4.6" gives 5, and text such as "abc" raises an error that returns
		' False.
		lValue = CInt(strValue)

		' NO-ERROR
		Exit Function

		' ERROR
ErrHandler:
		ReadString_Long = False

	End Function

	Public Function ReadString_Single(ByRef strKey As String, ByRef sngValue As Single, Optional ByRef iMachineOrUser As Short = 0) As Boolean

		' ReadString gets a registry key.
		' The return value indicates success or failure.

		Dim strValue As String

		On Error GoTo ErrHandler

		ReadString_Single = ReadString(strKey, strValue, iMachineOrUser)
		' CSng parses with the current culture's number format, so a stored "12.5" reads
		' differently where the decimal sign is a comma.
		sngValue = CSng(strValue)

		' NO-ERROR
		Exit Function

		' ERROR
ErrHandler:
		ReadString_Single = False

	End Function

	Public Function ReadString_Double(ByRef strKey As String, ByRef dValue As Double, Optional ByRef iMachineOrUser As Short = 0) As Boolean

		' ReadString gets a registry key.
		' The return value indicates success or failure.

		Dim strValue As String

		On Error GoTo ErrHandler

		ReadString_Double = ReadString(strKey, strValue, iMachineOrUser)
		' As with the Single reader, a failed CDbl conversion returns False and leaves dValue
		' unchanged.
		dValue = CDbl(strValue)

		' NO-ERROR
		Exit Function

		'     ERROR HANDLER
ErrHandler:
		ReadString_Double = False

	End Function
End Class
