' Drives a vial-handling auto loader over a serial port by writing text commands and waiting for
' text replies that end in CR. Each command method checks the error and connection flags, records
' the command in m_sLastCommand, writes it, and then calls GetResponseFromAutoLoader. That method
' polls with DoEvents until comm_CommEvent turns a reply line into a code in m_iCommandResult, or
' until the timeout sets TIME_OUT. The loaded vial number, scanner door state, homed flag and
' error flag live in fields, can be saved to and read from the registry, and decide which commands
' run. Connect must succeed before any command is sent, and any negative reply latches an error
' state that blocks later motion commands.
Imports Microsoft.Win32

Partial Public Class AutoLoaderClass

    ''' <summary>
    ''' Declared WithEvents so that comm_CommEvent receives its events. Connect replaces it with
    ''' Nothing if the port fails to open, and the retry loop does not run in that case.
    ''' </summary>
    Private WithEvents m_comm As New Rs232
    ''' <summary>
    ''' Number of the tray slot whose vial is in the scanner. A value of 0 means no vial is loaded,
    ''' and UnloadVial and ReplaceVial then return 0 without moving anything. It is set after a LOAD
    ''' or REPLACE succeeds and cleared after an UNLOAD or VialDrop succeeds.
    ''' </summary>
    Private m_iLoadedVialNumber As Integer
    Private m_log As GEMSLogging
    ''' <summary>
    ''' Tracked scanner door state. It is updated after OPEND and CLOSED, after LOAD and REPLACE, by
    ''' any DOOR OPENED or DOOR CLOSED line, and from the registry. The door commands use it to skip
    ''' a command that would not change anything.
    ''' </summary>
    Private m_ScannerDoorState As Door_State
    ''' <summary>
    ''' Starts at 0, which is neither Door_State member. In this file it is only ever set to Open,
    ''' by CheckForDoorEvent, so GetALDoorState reports 0 or Open.
    ''' </summary>
    Private m_ALDoorState As Door_State
    Private m_ALDoorOpenTime As Date
    ''' <summary>
    ''' Collects received characters until a CR ends the line. Because it is a field, a line split
    ''' across several receive events is joined. It is cleared after each complete line is
    ''' dispatched.
    ''' </summary>
    Private m_sBuffer As String = ""
    ''' <summary>
    ''' Chooses which reply parser comm_CommEvent applies. It is cleared when a reply is recognised,
    ''' when HOMING completes, or when a wait times out, so any later lines fall into the catch-all
    ''' branch and are only logged.
    ''' </summary>
    Private m_sLastCommand As String
    ''' <summary>
    ''' Shared by comm_CommEvent, which writes the code for a recognised reply, and
    ''' GetResponseFromAutoLoader, which polls it and then resets it. WAIT_FOR_RESULT (0) means no
    ''' reply has been decoded yet.
    ''' </summary>
    Private m_iCommandResult As Integer
    ''' <summary>
    ''' Whether the axes are believed to be homed. Home skips MAIN and HOMING when this is True
    ''' unless bForce is passed. It is persisted by SaveStateToRegistry.
    ''' </summary>
    Private m_bHomed As Boolean
    ''' <summary>
    ''' Progress window for the long moves. Each operation sets its label text before the
    ''' bDisplayMessages check, and hides the window on every exit after that point.
    ''' </summary>
    Private m_mf As New MessageForm
    Private m_bConnected As Boolean = False
    ''' <summary>
    ''' Latched True by any negative reply code decoded in comm_CommEvent. While it is True, all the
    ''' device command methods other than Alive return AL_IN_ERROR_STATE. In this file, only
    ''' LoadStateFromRegistry sets it back to False.
    ''' </summary>
    Private m_bErrorState As Boolean = False
    ''' <summary>
    ''' Optional late-bound control. After the scanner door is opened, its evsSwDr value is checked
    ''' before loading, unloading or replacing a vial. When it is Nothing, that check is skipped.
    ''' </summary>
    Private m_XRayActiveXControl As Object

    ''' <summary>
    ''' When False, the long operations run without showing m_mf, though its label text is still
    ''' updated.
    ''' </summary>
    Public bDisplayMessages As Boolean = True

    ' *********************************************************************
    Public Sub New(ByVal log As GEMSLogging, Optional ByVal bLoadState As Boolean = False, Optional ByVal bEmergencyApp As Boolean = False, Optional ByVal XRayActiveXControl As Object = Nothing)

        Dim iResult As Integer

        m_log = log
        m_log.Write("50000: --- AutoLoaderClass::New -----", 0)

        m_XRayActiveXControl = XRayActiveXControl

        ' With bLoadState set, the vial number, door state, homed flag and error flag come from
        ' the registry. Otherwise the loader is assumed to be empty, with the door closed and the
        ' axes not homed, while the error flag keeps its field default of False.
        If bLoadState = True Then
            LoadStateFromRegistry()
        Else
            m_iLoadedVialNumber = 0
            m_ScannerDoorState = Door_State.Closed
            m_bHomed = False
        End If
        m_log.Write("50010: LoadedVialNumber = " & CStr(m_iLoadedVialNumber), 0)
        m_log.Write("50020: ScannerDoorState = " & m_ScannerDoorState.ToString, 0)
        m_log.Write("50030: Homed = " & CStr(m_bHomed), 0)


        ' If the port cannot be opened, or it never answers ALIVE within the ten attempts, the
        ' object stays unconnected. Every command then returns AL_NOT_CONNECTED.
        If Connect() = False Then
            Exit Sub
        End If

        ' Passing bEmergencyApp skips the gripper check, so construction only connects and sends
        ' ALIVE, with no motion.
        If bEmergencyApp = False Then

            ' Returns AL_VIAL_IS_IN_GRIPPER (10) on a YES answer, AL_VIAL_IS_NOT_IN_GRIPPER (11)
            ' on NO, or a negative code. Only 10 starts the recovery below. Any other value lets
            ' construction finish normally.
            iResult = CheckForVialInGripper()
            If iResult = AL_VIAL_IS_IN_GRIPPER Then
                ' The operator is asked to empty slot 29 because UnloadVial2 below drops the held
                ' vial into that slot. Slot 29 maps to row 1, column 1.
                Const sMessage As String = "1) Remove vial 29 (the upper right vial when looking at the scanner) from the tray." & vbCrLf & _
                              "2) Close the Auto Loader's door." & vbCrLf & _
                              "3) Click OK to place place the vial in the gripper into the tray."
                Dim msgResult As MsgBoxResult

                msgResult = MsgBox("A vial is in the Auto Loader's gripper." & vbCrLf & vbCrLf & _
                    sMessage, vbOKCancel + vbCritical)
                ' Cancel closes the port, so the object ends up unconnected and the vial stays in
                ' the gripper.
                If msgResult = MsgBoxResult.Cancel Then
                    Disconnect()
                    Exit Sub
                Else
                    ' Homing is forced even when m_bHomed is already True. The held vial is then
                    ' recorded as vial 29, and VialDrop places it at row 1, column 1 (8 - Fix(28 /
                    ' 4) = 1, and 29 Mod 4 = 1).
                    Home(True)

                    m_iLoadedVialNumber = 29
                    UnloadVial2()
                End If
            End If
        End If

        m_log.Write("50040: Finished New", 0)

    End Sub
    ' *********************************************************************
    Public Function Close() As Integer
        ' Returns SUCCESS after calling Finalize, whatever Finalize does.
        Finalize()

        Return SUCCESS
    End Function
    ' *********************************************************************
    Public ReadOnly Property Connected() As Boolean
        Get
            Return m_bConnected
        End Get
    End Property
    ' *********************************************************************
    Public Function Connect() As Boolean

        Dim iNumAttempts As Integer = 1
        Dim rk As RegistryKey

        m_log.Write("62000: --- AutoLoaderClass::Connect -----", 0)

        ' Allows up to ten attempts. Each attempt re-reads the settings, opens the port, waits
        ' half a second and sends a quiet ALIVE. With the Alive wait of about 3 s plus the 0.5 s
        ' and 1 s pauses, ten failed attempts take roughly 45 s.
        For iNumAttempts = 1 To 10
            ' CreateSubKey opens the key and creates it if it is missing. On first run, every
            ' GetValue therefore falls back to its default: port 2, 57600 baud, timeout 10, 8 data
            ' bits, 1 stop bit and no parity.
            rk = Registry.LocalMachine.CreateSubKey("SOFTWARE\\GEMS\\AutoLoader")
            ' The values are stored as strings and converted with CInt, so a non-numeric entry
            ' makes the conversion throw. These conversions sit outside the Try block below.
            m_comm.Port = CInt(rk.GetValue("Comm_Port", "2"))
            m_comm.BaudRate = CInt(rk.GetValue("Comm_BaudRate", "57600"))
            m_comm.Timeout = CInt(rk.GetValue("Comm_Timeout", "10"))
            m_comm.DataBit = CInt(rk.GetValue("Comm_DataBit", "8"))

            Dim sStopBit As String
            sStopBit = CStr(rk.GetValue("Comm_StopBit", "1"))
            ' Any stop-bit text other than exactly "1" or "2" leaves m_comm.StopBit as it was.
            If sStopBit = "1" Then
                m_comm.StopBit = Rs232.DataStopBit.StopBit_1
            ElseIf sStopBit = "2" Then
                m_comm.StopBit = Rs232.DataStopBit.StopBit_2
            End If

            Dim sParity As String
            sParity = CStr(rk.GetValue("Comm_Parity", "None"))
            ' Parity text is compared case-sensitively, so any unrecognised value, including
            ' "even" in lower case, gives no parity.
            If sParity = "Even" Then
                m_comm.Parity = Rs232.DataParity.Parity_Even
            ElseIf sParity = "Odd" Then
                m_comm.Parity = Rs232.DataParity.Parity_Odd
            ElseIf sParity = "Mark" Then
                m_comm.Parity = Rs232.DataParity.Parity_Mark
            Else
                m_comm.Parity = Rs232.DataParity.Parity_None
            End If

            rk.Close()

            ' Set before Open because Alive refuses to send anything unless m_bConnected is True.
            m_bConnected = True
            Try
                m_log.Write("62100: Opening COM " & CStr(m_comm.Port), 0)

                m_comm.Open()
                m_log.Write("62105: COM port opened", 0)
                m_comm.EnableEvents()
                m_log.Write("62110: Events enabled", 0)

            Catch ex As Exception
                ' A failure to open ends Connect at once, without retrying. It shows a dialog,
                ' drops the port object and returns False.
                m_log.Write("62200: ERROR = " & ex.Message, 0)

                MsgBox("Error:  Could not connect Auto Loader to COM " & CStr(m_comm.Port) & ".", vbCritical + vbOKOnly, "Error")
                m_comm = Nothing
                m_bConnected = False
                Connect = False
                Exit Function
            End Try

            Sleep(500)
            ' Only SUCCESS counts as a working link. TIME_OUT or any other result leads to
            ' Disconnect, a 1 s pause and a fresh attempt.
            If Alive(False) = SUCCESS Then
                m_log.Write("62220: Alive called successfully", 0)
                m_bConnected = True
                Return True
            End If

            m_log.Write("62230: Alive called failed", 0)
            ' Closes the port so that the next attempt can reopen it with freshly read settings.
            Disconnect()
            Sleep(1000)
        Next

        m_log.Write("62250: ERROR - Could not connect to the AL", 0)
        Connect = False
    End Function
    ' *********************************************************************
    Public Function Alive(Optional ByVal bDisplayMessageOnError As Boolean = True) As Integer

        ' Sends "Alive" and waits up to 2 s. comm_CommEvent turns an exact ALIVE line into SUCCESS
        ' (1), so the result is SUCCESS, TIME_OUT (-9) or AL_NOT_CONNECTED. It does not test the
        ' error flag, so it still works while the loader is latched in error.
        Dim iResult As Integer

        m_log.Write("60000: --- AutoLoaderClass::Alive -----", 0)

        If m_bConnected = False Then
            m_log.Write("60005: Not connected to the Auto Loader", 0)
            iResult = AL_NOT_CONNECTED
            Return iResult
        End If

        ' The recorded key is upper case while the text sent is mixed case. Only m_sLastCommand
        ' decides how the reply is parsed.
        m_sLastCommand = "ALIVE"
        m_log.Write("60010: About to send ALIVE to the AL", 0)
        ' Every command is terminated with CR LF. Replies are split on CR alone.
        m_comm.Write("Alive" & vbCrLf)

        m_log.Write("60015: Wait for a response...", 0)
        iResult = CInt(GetResponseFromAutoLoader(2))

        m_log.Write("60020: Response from ALIVE: " & CStr(iResult), 0)
        If iResult = TIME_OUT Then
            m_log.Write("60025: TIME_OUT", 0)
            ' Connect passes False so that its retry loop does not pop up a dialog on every failed
            ' attempt.
            If bDisplayMessageOnError = True Then
                MsgBox("Communication with the Auto Loader timed out." & vbCrLf & _
                       "Make sure that the Auto Loader is powered on.", vbCritical, "Error")
            End If
        End If

        m_log.Write("60030:  Finished ALIVE", 0)

        Alive = iResult
    End Function
    ' *********************************************************************
    Public Function OpenGripper() As Integer

        ' Writes OPENG and pauses for 1 s instead of waiting for a reply. comm_CommEvent has no
        ' OPENG parser, so any answer is only logged. On the send path iResult is not assigned, so
        ' the function returns 0.
        Dim iResult As Integer

        m_log.Write("63000: --- AutoLoaderClass::OpenGripper -----", 0)

        If m_bErrorState = True Then
            m_log.Write("63003: Auto Loader is in ERROR STATE", 0)
            iResult = AL_IN_ERROR_STATE
            OpenGripper = iResult
            Exit Function
        End If

        If m_bConnected = False Then
            m_log.Write("63005: Not connected to the Auto Loader", 0)
            iResult = AL_NOT_CONNECTED
            OpenGripper = iResult
            Exit Function
        End If

        m_sLastCommand = "OPENG"
        m_log.Write("63010: About to send OPENG to the AL", 0)
        m_comm.Write("OPENG" & vbCrLf)

        Sleep(1000)

        m_log.Write("60020:  Finished OpenGripper", 0)

        OpenGripper = iResult
    End Function
    ' *********************************************************************
    Public Function Disconnect() As Boolean

        ' Returns True when already disconnected or when the port closes. Returns False only if
        ' Close throws.
        m_log.Write("52000: --- AutoLoaderClass::Disconnect -----", 0)

        If m_bConnected = False Then
            m_log.Write("52002: Not connected to the Auto Loader", 0)
            Disconnect = True
            Exit Function
        End If
        ' Cleared before closing, so the object counts as disconnected even if Close throws.
        m_bConnected = False

        Try
            m_log.Write("52005: Closing COM port", 0)

            m_comm.Close()

            m_log.Write("52010: COM port closed", 0)

        Catch ex As Exception
            m_log.Write("52050: ERROR = " & ex.Message, 0)

            Return False
        End Try

        Return True
    End Function
    ' *********************************************************************
    Public Function SaveStateToRegistry() As Boolean

        ' Writes four values as strings: the vial number, "Open" or "Closed", and "True" or
        ' "False" twice. These are the forms LoadStateFromRegistry parses back. OpenSubKey returns
        ' Nothing when the key is absent, so the key must already exist, as Connect and
        ' LoadStateFromRegistry ensure. The AL door state is not saved.
        Dim rk As RegistryKey

        rk = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\AutoLoader", True)
        rk.SetValue("State_LoadedVialNumber", m_iLoadedVialNumber.ToString)
        rk.SetValue("State_ScannerDoor", m_ScannerDoorState.ToString)
        rk.SetValue("State_Homed", m_bHomed.ToString)
        rk.SetValue("State_Error", m_bErrorState.ToString)
        rk.Close()

        Return True
    End Function
    ' *********************************************************************
    Public Function LoadStateFromRegistry() As Boolean

        Dim rk As RegistryKey
        Dim sDoorState As String

        ' New calls this before Connect, so the key may not exist yet. CreateSubKey creates it
        ' when missing.
        rk = Registry.LocalMachine.CreateSubKey("SOFTWARE\\GEMS\\AutoLoader")

        ' A missing vial number reads as 0, meaning no vial is loaded.
        m_iLoadedVialNumber = CInt(rk.GetValue("State_LoadedVialNumber", "0"))

        ' A missing door value defaults to "Open". Any text other than exactly "Open" gives
        ' Closed, so an unexpected value is treated as a closed door.
        sDoorState = CStr(rk.GetValue("State_ScannerDoor", "Open"))
        If sDoorState = "Open" Then
            m_ScannerDoorState = Door_State.Open
        Else
            m_ScannerDoorState = Door_State.Closed
        End If

        ' sDoorState is reused for the homed and error flags. Only the exact text "True", which
        ' Boolean.ToString writes, sets either flag.
        sDoorState = CStr(rk.GetValue("State_Homed", "False"))
        If sDoorState = "True" Then
            m_bHomed = True
        Else
            m_bHomed = False
        End If

        sDoorState = CStr(rk.GetValue("State_Error", "False"))
        If sDoorState = "True" Then
            m_bErrorState = True
        Else
            m_bErrorState = False
        End If

        rk.Close()

        Return True
    End Function
    ' *********************************************************************
    Public Function Home(Optional ByVal bForce As Boolean = False) As Integer

        ' Sends MAIN and then HOMING, stopping at the first reply that CheckForError rejects.
        ' Returns 0 on success rather than SUCCESS, so callers must test for 0. On failure it
        ' returns the negative code and leaves m_bHomed unchanged.
        Dim iResult As Integer

        m_log.WriteBlankLine(1)
        m_log.Write("53000: --- AutoLoaderClass::Home -----", 0)
        m_log.Write("53003: m_bHomed = " & m_bHomed.ToString, 0)
        m_log.Write("53005: bForce = " & bForce.ToString, 0)

        ' As in every command method here, the error flag is tested before the connection flag, so
        ' a latched error is reported even when disconnected.
        If m_bErrorState = True Then
            m_log.Write("53006: Auto Loader is in ERROR STATE", 0)
            iResult = AL_IN_ERROR_STATE
            Return iResult
        End If

        If m_bConnected = False Then
            m_log.Write("53008: Not connected to the Auto Loader", 0)
            iResult = AL_NOT_CONNECTED
            Return iResult
        End If

        m_mf.lblMessage.Text = vbCrLf & "Homing the Auto Loader"
        If bDisplayMessages = True Then
            m_mf.Show()
            Application.DoEvents()
        End If

        ' Skipped when already homed unless bForce is set. The constructor forces it before
        ' dropping a vial that is held in the gripper.
        If m_bHomed = False Or bForce = True Then
            m_sLastCommand = "MAIN"
            m_log.Write("53010: About to send MAIN to the AL", 0)
            m_comm.Write("MAIN" & vbCrLf)

            m_log.Write("53015: Wait for a response...", 0)
            ' AL_VIAL_IS_IN_GRIPPER is passed as the timeout, so MAIN waits 10 s. The same value
            ' is used for MAIN in Main and for TUBEING.
            iResult = CInt(GetResponseFromAutoLoader(AL_VIAL_IS_IN_GRIPPER))

            m_log.Write("53020: Response from MAIN: " & CStr(iResult), 0)
            ' A rejected MAIN returns before HOMING is sent. An AL door open reply also shows
            ' CheckForError's dialog.
            If CheckForError(iResult) = True Then
                m_log.Write("53025: Found Error: " & CStr(iResult), 0)

                m_mf.Hide()
                Application.DoEvents()

                Return iResult
            End If

            m_log.Write("53030:  Finished MAIN", 0)

            m_sLastCommand = "HOMING"
            m_log.Write("53050: About to send HOMING to the AL", 0)
            ' HOMING completes only after two success lines, counted in comm_CommEvent. A z-axis
            ' error or an AL door open line ends it early. The 150 s timeout covers slow moves.
            m_comm.Write("HOMING" & vbCrLf)

            m_log.Write("53055: Wait for a response...", 0)
            iResult = CInt(GetResponseFromAutoLoader(150))

            m_log.Write("53060: Response from HOMING: " & CStr(iResult), 0)
            If CheckForError(iResult) = True Then
                m_log.Write("53065: Found Error: " & CStr(iResult), 0)

                m_mf.Hide()
                Application.DoEvents()

                Return iResult
            End If

            m_log.Write("53070: Finished HOMING", 0)
        Else
            m_log.Write("AL has already been homed so we will NOT home now.", 0)
        End If
        ' Reached both after a successful homing and when homing was skipped, so the flag is True
        ' on every 0 return.
        m_bHomed = True

        m_mf.Hide()
        Application.DoEvents()

        Return 0
    End Function
    ' *********************************************************************
    Public Function HomeWithoutWaitingToFinish() As Integer

        ' Writes HOMING and returns 0 at once. m_sLastCommand is not set, so the replies are
        ' parsed under whatever command was last recorded, usually none, and are then only logged.
        ' m_bHomed is not changed.
        Dim iResult As Integer

        m_log.WriteBlankLine(1)
        m_log.Write("53500: --- AutoLoaderClass::HomeWithoutWaitingToFinish -----", 0)
        m_log.Write("53505: m_bHomed = " & m_bHomed.ToString, 0)

        If m_bErrorState = True Then
            m_log.Write("53506: Auto Loader is in ERROR STATE", 0)

            iResult = AL_IN_ERROR_STATE
            Return iResult
        End If

        If m_bConnected = False Then
            m_log.Write("53510: Not connected to the Auto Loader", 0)
            iResult = AL_NOT_CONNECTED
            Return iResult
        End If

        m_log.Write("53530: About to send HOMING to the AL", 0)
        m_comm.Write("HOMING" & vbCrLf)

        m_log.Write("53540: NOT waiting for a response", 0)

        m_log.Write("53550: Finished HOMING", 0)

        Return 0
    End Function
    ' *********************************************************************
    Public Function Main() As Integer

        ' Runs the same MAIN exchange as the first step of Home, with a 10 s wait, but without the
        ' progress form and without touching m_bHomed. Returns 0 on success, or the reply code
        ' that CheckForError rejected.
        Dim iResult As Integer

        m_log.WriteBlankLine(1)
        m_log.Write("53600: --- AutoLoaderClass::Main -----", 0)
        m_log.Write("53605: m_bHomed = " & m_bHomed.ToString, 0)

        If m_bErrorState = True Then
            m_log.Write("53606: Auto Loader is in ERROR STATE", 0)

            iResult = AL_IN_ERROR_STATE
            Return iResult
        End If

        If m_bConnected = False Then
            m_log.Write("53607: Not connected to the Auto Loader", 0)

            iResult = AL_NOT_CONNECTED
            Return iResult
        End If

        m_sLastCommand = "MAIN"

        m_log.Write("53610: About to send MAIN to the AL", 0)
        m_comm.Write("MAIN" & vbCrLf)

        m_log.Write("53615: Wait for a response...", 0)
        iResult = CInt(GetResponseFromAutoLoader(AL_VIAL_IS_IN_GRIPPER))

        m_log.Write("53620: Response from MAIN: " & CStr(iResult), 0)
        If CheckForError(iResult) = True Then
            m_log.Write("53625: Found Error: " & CStr(iResult), 0)

            m_mf.Hide()
            Application.DoEvents()

            Return iResult
        End If

        m_log.Write("53630:  Finished MAIN", 0)

        Return 0
    End Function
    ' *********************************************************************
    Public Function Kill() As Integer

        ' Writes !K without setting m_sLastCommand and without waiting. Returns 0 whenever the
        ' guards pass.
        Dim iResult As Integer

        m_log.WriteBlankLine(1)
        m_log.Write("53700: --- AutoLoaderClass::Kill -----", 0)
        m_log.Write("53705: m_bHomed = " & m_bHomed.ToString, 0)

        If m_bErrorState = True Then
            m_log.Write("53706: Auto Loader is in ERROR STATE", 0)

            iResult = AL_IN_ERROR_STATE
            Return iResult
        End If

        If m_bConnected = False Then
            m_log.Write("53710: Not connected to the Auto Loader", 0)

            iResult = AL_NOT_CONNECTED
            Return iResult
        End If

        m_log.Write("53730: About to send !K to the AL", 0)
        m_comm.Write("!K" & vbCrLf)

        m_log.Write("53740: NOT waiting for a response", 0)

        m_log.Write("53750: Finished Kill()", 0)

        Return 0
    End Function
    ' *********************************************************************
    Public Function OpenScannerDoor(Optional ByVal bForce As Boolean = False) As Integer

        ' Confirms the link with Alive, then sends OPEND only when the door is recorded as Closed
        ' or bForce is set, waiting up to 100 s for DOOR OPENED. Returns SUCCESS (1) on success or
        ' when skipped, unlike Home and the vial methods, which return 0.
        Dim iResult As Integer

        m_log.Write("59000: --- AutoLoaderClass::OpenScannerDoor -----", 0)

        If m_bErrorState = True Then
            m_log.Write("59002: Auto Loader is in ERROR STATE", 0)
            iResult = AL_IN_ERROR_STATE
            OpenScannerDoor = iResult
            Exit Function
        End If

        If m_bConnected = False Then
            m_log.Write("59003: Not connected to the Auto Loader", 0)
            iResult = AL_NOT_CONNECTED
            OpenScannerDoor = iResult
            Exit Function
        End If

        ' Alive is called with its default, so a timeout here shows a dialog before the code is
        ' returned.
        iResult = Alive()
        If iResult <> SUCCESS Then
            m_log.Write("59005: Cannot talk to the AL, quitting", 0)
            OpenScannerDoor = iResult
            Exit Function
        End If

        m_mf.lblMessage.Text = vbCrLf & "Opening the scanner door"
        If bDisplayMessages = True Then
            m_mf.Show()
            Application.DoEvents()
        End If

        ' Depends on the tracked m_ScannerDoorState. If that value no longer matches the hardware,
        ' bForce is the only way to resend OPEND.
        If m_ScannerDoorState = Door_State.Closed Or bForce = True Then
            m_log.Write("59010: AL opening the scanner door", 0)
            m_sLastCommand = "OPEND"
            m_comm.Write("OPEND" & vbCrLf)

            m_log.Write("59015: Wait for a response...", 0)
            iResult = CInt(GetResponseFromAutoLoader(100))

            m_log.Write("59020: Response from OPEND: " & CStr(iResult), 0)
            If CheckForError(iResult) = True Then
                m_log.Write("59025: Found Error: " & CStr(iResult), 0)

                m_mf.Hide()
                Application.DoEvents()

                OpenScannerDoor = iResult
                Exit Function
            End If

            m_log.Write("59030:  Finished OPEND", 0)
            ' CheckForDoorEvent has already set Open from the DOOR OPENED line. Setting it here
            ' keeps the state consistent after a successful return.
            m_ScannerDoorState = Door_State.Open
        Else
            m_log.Write("59050: Scanner door is already open", 0)
        End If

        m_mf.Hide()
        Application.DoEvents()
        OpenScannerDoor = SUCCESS
    End Function
    ' *********************************************************************
    Public Function CloseScannerDoor(Optional ByVal bForce As Boolean = False) As Integer

        ' Mirrors OpenScannerDoor. CLOSED is sent only when the door is recorded as Open or bForce
        ' is set, with a 100 s wait for DOOR CLOSED. SUCCESS is returned on success or when
        ' skipped.
        Dim iResult As Integer

        m_log.Write("59100: --- AutoLoaderClass::CloseScannerDoor -----", 0)

        If m_bErrorState = True Then
            m_log.Write("59102: Auto Loader is in ERROR STATE", 0)
            iResult = AL_IN_ERROR_STATE
            CloseScannerDoor = iResult
            Exit Function
        End If

        If m_bConnected = False Then
            m_log.Write("59103: Not connected to the Auto Loader", 0)
            iResult = AL_NOT_CONNECTED
            CloseScannerDoor = iResult
            Exit Function
        End If

        iResult = Alive()
        If iResult <> SUCCESS Then
            m_log.Write("59105: Cannot talk to the AL, quitting", 0)
            CloseScannerDoor = iResult
            Exit Function
        End If

        m_mf.lblMessage.Text = vbCrLf & "Closing the scanner door"
        If bDisplayMessages = True Then
            m_mf.Show()
            Application.DoEvents()
        End If

        If m_ScannerDoorState = Door_State.Open Or bForce = True Then
            m_log.Write("59110: AL closing the scanner door", 0)
            m_sLastCommand = "CLOSED"
            m_comm.Write("CLOSED" & vbCrLf)

            m_log.Write("59115: Wait for a response...", 0)
            iResult = CInt(GetResponseFromAutoLoader(100))

            m_log.Write("59120: Response from CLOSED: " & CStr(iResult), 0)
            If CheckForError(iResult) = True Then
                m_log.Write("59125: Found Error: " & CStr(iResult), 0)

                m_mf.Hide()
                Application.DoEvents()

                CloseScannerDoor = iResult
                Exit Function
            End If

            m_log.Write("59130:  Finished CLOSED", 0)
            m_ScannerDoorState = Door_State.Closed

            ' PressResetButton only writes a log line and returns 0.
            PressResetButton()
        Else
            m_log.Write("59150: Scanner door is already closed", 0)
        End If

        m_mf.Hide()
        Application.DoEvents()
        Return SUCCESS
    End Function
    ' *********************************************************************
    Public Function CheckForVialInGripper() As Integer

        ' Sends TUBEING and waits 10 s. YES maps to AL_VIAL_IS_IN_GRIPPER (10) and NO to
        ' AL_VIAL_IS_NOT_IN_GRIPPER (11). Both are positive, so CheckForError lets them through
        ' and the answer is returned as is. Negative codes such as AL_DOOR_OPEN or TIME_OUT are
        ' returned as errors.
        Dim iResult As Integer

        m_log.Write("49000: --- AutoLoaderClass::CheckForVialInGripper -----", 0)

        If m_bErrorState = True Then
            m_log.Write("49002: Auto Loader is in ERROR STATE", 0)
            iResult = AL_IN_ERROR_STATE
            CheckForVialInGripper = iResult
            Exit Function
        End If

        If m_bConnected = False Then
            m_log.Write("49003: Not connected to the Auto Loader", 0)
            iResult = AL_NOT_CONNECTED
            CheckForVialInGripper = iResult
            Exit Function
        End If

        iResult = Alive()
        If iResult <> SUCCESS Then
            m_log.Write("49005: Cannot talk to the AL", 0)
            CheckForVialInGripper = iResult
            Exit Function
        End If

        m_log.Write("49010: Asking if there is a vial in the gripper", 0)
        m_sLastCommand = "TUBEING"
        m_comm.Write("TUBEING" & vbCrLf)

        m_log.Write("49015: Wait for a response...", 0)
        iResult = CInt(GetResponseFromAutoLoader(AL_VIAL_IS_IN_GRIPPER))

        m_log.Write("49020: Response from TUBEING: " & CStr(iResult), 0)

        If CheckForError(iResult) = True Then
            m_log.Write("49025: Found Error: " & CStr(iResult), 0)

            System.Windows.Forms.Application.DoEvents()

            CheckForVialInGripper = iResult
            Exit Function
        End If

        m_log.Write("49030:  Finished TUBEING", 0)

        Return iResult
    End Function
    ' *********************************************************************
    Public Function LoadVial(ByVal iVialNumber As Integer) As Integer

        ' Runs the guards and Alive, opens the scanner door and applies the optional control
        ' check. It then sends VAR1 (row) and VAR2 (column) of the target slot, each followed by a
        ' 250 ms pause, and finally LOAD with a 300 s wait. Returns 0 on success, -1 when the
        ' control reports the door could not be opened, or the rejected reply code.
        Dim iResult As Integer
        Dim iPosition() As Integer

        m_log.WriteBlankLine(1)
        m_log.Write("54000: --- AutoLoaderClass::LoadVial ----------", 0)
        m_log.Write("54001: AL loading vial " & CStr(iVialNumber), 0)

        If m_bErrorState = True Then
            m_log.Write("54002: Auto Loader is in ERROR STATE", 0)
            iResult = AL_IN_ERROR_STATE
            Return iResult
        End If

        If m_bConnected = False Then
            m_log.Write("54005: Not connected to the Auto Loader", 0)
            iResult = AL_NOT_CONNECTED
            Return iResult
        End If

        iResult = Alive()
        If iResult <> SUCCESS Then
            m_log.Write("54008: Cannot talk to the AL, quitting", 0)
            LoadVial = iResult
            Exit Function
        End If

        ' The door result is not tested here. When a control is supplied, its evsSwDr value
        ' decides whether to continue.
        Call OpenScannerDoor()

        If m_XRayActiveXControl Is Nothing = False Then
            ' Late-bound property read. Per the log text, 0 means the door is closed and the reset
            ' button has been pushed, and it aborts with -1 after a dialog, without showing the
            ' progress form.
            If m_XRayActiveXControl.evsSwDr = 0 Then
                m_log.Write("54010: The scanner door is closed and the reset button has been pushed: " & m_XRayActiveXControl.evsSwDr, 0)

                MsgBox("The scanner door could not be opened.", vbCritical + vbOKOnly, "Error")
                LoadVial = -1
                Exit Function
            Else
                m_log.Write("54011: The scanner door is open, or the door is closed and the reset button has not been pushed: " & m_XRayActiveXControl.evsSwDr, 0)
            End If
        End If


        m_mf.lblMessage.Text = vbCrLf & "Loading vial " & CStr(iVialNumber)
        If bDisplayMessages = True Then
            m_mf.Show()
            Application.DoEvents()
        End If

        ' Worked example: vial 12 gives 8 - Fix(11 / 4) = 6 and 12 Mod 4 = 0, which maps to 4, so
        ' VAR1=6 and VAR2=4 are sent.
        iPosition = CalculatePositionFromVialNumber(iVialNumber)

        ' Only LOAD's replies are parsed. The VAR lines set m_sLastCommand to values that have no
        ' parser, so any echo of them is only logged. The pauses separate the writes.
        m_log.Write("54015: Sending to AL: VAR1=" & CStr(iPosition(0)), 0)
        m_sLastCommand = "VAR1=" & CStr(iPosition(0))
        m_comm.Write("VAR1=" & CStr(iPosition(0)) & vbCrLf)

        Sleep(250)

        m_log.Write("54020: Sending to AL: VAR2=" & CStr(iPosition(1)), 0)
        m_sLastCommand = "VAR2=" & CStr(iPosition(1))
        m_comm.Write("VAR2=" & CStr(iPosition(1)) & vbCrLf)

        Sleep(250)
        m_log.Write("54025: Sending to AL: LOAD", 0)
        m_sLastCommand = "LOAD"
        m_comm.Write("LOAD" & vbCrLf)

        iResult = CInt(GetResponseFromAutoLoader(300))

        m_log.Write("54030: Result from LOAD: " & CStr(iResult), 0)
        If CheckForError(iResult) = True Then
            m_log.WriteBlankLine(1)
            m_log.Write("54040: ############## LOAD ERROR " & CStr(iResult) & " ##############", 0)
            m_log.WriteBlankLine(1)

            m_mf.Hide()
            Application.DoEvents()

            LoadVial = iResult
            Exit Function
        End If

        ' The state is updated only after a positive reply. The door is recorded as Closed without
        ' waiting for a DOOR CLOSED line.
        m_iLoadedVialNumber = iVialNumber

        m_ScannerDoorState = Door_State.Closed

        m_mf.Hide()
        Application.DoEvents()

        m_log.Write("54199: Finished LOAD", 0)
        Return 0
    End Function
    ' *********************************************************************
    Public Function UnloadVial() As Integer

        ' Returns the loaded vial to its slot. It applies the same door and control checks as
        ' LoadVial, then sends VAR1 and VAR2 for m_iLoadedVialNumber and UNLOAD with a 300 s wait.
        ' Returns 0 when nothing is loaded or on success, otherwise the rejected code. The tracked
        ' door state is left as OpenScannerDoor set it.
        Dim iResult As Integer
        Dim iPosition() As Integer

        m_log.WriteBlankLine(1)
        m_log.Write("58000: --- AutoLoaderClass::UnloadVial -----", 0)

        If m_bErrorState = True Then
            m_log.Write("53701: Auto Loader is in ERROR STATE", 0)
            iResult = AL_IN_ERROR_STATE
            Return iResult
        End If

        If m_bConnected = False Then
            m_log.Write("58002: Not connected to the Auto Loader", 0)
            iResult = AL_NOT_CONNECTED
            Return iResult
        End If

        ' An empty scanner returns the same 0 as success, before Alive is called or any message is
        ' shown.
        If m_iLoadedVialNumber = 0 Then
            m_log.Write("58003: No vial is loaded, quitting", 0)
            Return 0
        End If

        iResult = Alive()
        If iResult <> SUCCESS Then
            m_log.Write("58004: Cannot talk to the AL, quitting", 0)
            UnloadVial = iResult
            Exit Function
        End If

        Call OpenScannerDoor()

        If m_XRayActiveXControl Is Nothing = False Then
            If m_XRayActiveXControl.evsSwDr = 0 Then
                m_log.Write("54010: The scanner door is closed and the reset button has been pushed: " & m_XRayActiveXControl.evsSwDr, 0)

                MsgBox("The scanner door could not be opened.", vbCritical + vbOKOnly, "Error")
                UnloadVial = -1
                Exit Function
            Else
                m_log.Write("54011: The scanner door is open, or the door is closed and the reset button has not been pushed: " & m_XRayActiveXControl.evsSwDr, 0)
            End If
        End If


        m_mf.lblMessage.Text = vbCrLf & "Unloading vial " & CStr(m_iLoadedVialNumber)
        If bDisplayMessages = True Then
            m_mf.Show()
            Application.DoEvents()
        End If

        m_log.Write("58005: AL unloading vial " & CStr(m_iLoadedVialNumber), 0)

        iPosition = CalculatePositionFromVialNumber(m_iLoadedVialNumber)

        m_log.Write("58010: Sending to AL: VAR1=" & CStr(iPosition(0)), 0)
        m_sLastCommand = "VAR1=" & CStr(iPosition(0))
        m_comm.Write("VAR1=" & CStr(iPosition(0)) & vbCrLf)

        Sleep(250)

        m_log.Write("58015: Sending to AL: VAR2=" & CStr(iPosition(1)), 0)
        m_sLastCommand = "VAR2=" & CStr(iPosition(1))
        m_comm.Write("VAR2=" & CStr(iPosition(1)) & vbCrLf)

        Sleep(250)

        m_log.Write("58020: Sending to AL: UNLOAD", 0)
        m_sLastCommand = "UNLOAD"
        m_comm.Write("UNLOAD" & vbCrLf)

        iResult = CInt(GetResponseFromAutoLoader(300))

        m_log.Write("58030: Result from UNLOAD: " & CStr(iResult), 0)

        If CheckForError(iResult) = True Then
            m_log.WriteBlankLine(1)
            m_log.Write("58040: ############## UNLOAD ERROR " & CStr(iResult) & " ##############", 0)
            m_log.WriteBlankLine(1)

            m_mf.Hide()
            Application.DoEvents()

            UnloadVial = iResult
            Exit Function
        End If

        ' Cleared only on success. On failure the number is kept, so a retry targets the same
        ' slot.
        m_iLoadedVialNumber = 0

        m_mf.Hide()
        Application.DoEvents()

        m_log.Write("58199: Finished UNLOAD", 0)
        Return 0
    End Function
    ''' <summary>
    ''' Swaps the loaded vial for another in one device command. VAR1 and VAR2 carry the loaded
    ''' vial's row and column, VAR31 and VAR32 carry those of iVialToLoad, and REPLACE then waits up
    ''' to 300 s. Example: replacing vial 5 with vial 12 sends VAR1=7, VAR2=1, VAR31=6 and VAR32=4.
    ''' With nothing loaded it returns 0 without loading anything.
    ''' </summary>
    Public Function ReplaceVial(ByVal iVialToLoad As Integer) As Integer
        Dim iVialPosition() As Integer ' this is the position of the loaded vial
        Dim iPosition() As Integer     ' this is the position of the vial to load
        Dim iResult As Integer

        m_log.WriteBlankLine(1)
        m_log.Write("64000: --- AutoLoaderClass::ReplaceVial(" & CStr(iVialToLoad) & ") -----", 0)

        If m_bErrorState = True Then
            m_log.Write("64001: Auto Loader is in ERROR STATE", 0)
            iResult = AL_IN_ERROR_STATE
            Return iResult
        End If

        If m_bConnected = False Then
            m_log.Write("64002: Not connected to the Auto Loader", 0)
            iResult = AL_NOT_CONNECTED
            Return iResult
        End If

        If m_iLoadedVialNumber = 0 Then
            m_log.Write("64003: No vial is loaded, quitting", 0)
            Return 0
        End If

        iResult = Alive()
        If iResult <> SUCCESS Then
            m_log.Write("64004: Cannot talk to the AL, quitting", 0)
            ReplaceVial = iResult
            Exit Function
        End If

        Call OpenScannerDoor()

        If m_XRayActiveXControl Is Nothing = False Then
            If m_XRayActiveXControl.evsSwDr = 0 Then
                m_log.Write("64005: The scanner door is closed and the reset button has been pushed", 0)

                MsgBox("The scanner door could not be opened.", vbCritical + vbOKOnly, "Error")
                ReplaceVial = -1
                Exit Function
            Else
                m_log.Write("64006: The scanner door is open, or the door is closed and the reset button has not been pushed", 0)
            End If
        End If

        m_mf.lblMessage.Text = vbCrLf & "Replacing vial " & CStr(m_iLoadedVialNumber) & _
        " with " & CStr(iVialToLoad)
        If bDisplayMessages = True Then
            m_mf.Show()
            Application.DoEvents()
        End If

        m_log.Write("64010: AL replacing vial " & CStr(m_iLoadedVialNumber) & " with " & CStr(iVialToLoad), 0)
        iVialPosition = CalculatePositionFromVialNumber(m_iLoadedVialNumber)
        iPosition = CalculatePositionFromVialNumber(iVialToLoad)

        m_log.Write("64012: Sending to AL: VAR1=" & CStr(iVialPosition(0)), 0)
        m_sLastCommand = "VAR1=" & CStr(iVialPosition(0))
        m_comm.Write("VAR1=" & CStr(iVialPosition(0)) & vbCrLf)
        Sleep(250)

        m_log.Write("64015: Sending to AL: VAR2=" & CStr(iVialPosition(1)), 0)
        m_sLastCommand = "VAR2=" & CStr(iVialPosition(1))
        m_comm.Write("VAR2=" & CStr(iVialPosition(1)) & vbCrLf)
        Sleep(250)

        m_log.Write("64017: Sending to AL: VAR31=" & CStr(iPosition(0)), 0)
        m_sLastCommand = "VAR31=" & CStr(iPosition(0))
        m_comm.Write("VAR31=" & CStr(iPosition(0)) & vbCrLf)
        Sleep(250)

        m_log.Write("64018: Sending to AL: VAR32=" & CStr(iPosition(1)), 0)
        m_sLastCommand = "VAR32=" & CStr(iPosition(1))
        m_comm.Write("VAR32=" & CStr(iPosition(1)) & vbCrLf)
        Sleep(250)

        m_log.Write("64020: Sending to AL: REPLACE", 0)
        m_sLastCommand = "REPLACE"
        m_comm.Write("REPLACE" & vbCrLf)

        iResult = CInt(GetResponseFromAutoLoader(300))

        m_log.Write("64030: Result from REPLACE: " & CStr(iResult), 0)
        If CheckForError(iResult) = True Then
            m_log.WriteBlankLine(1)
            m_log.Write("58040: ############## REPLACE ERROR " & CStr(iResult) & " ##############", 0)
            m_log.WriteBlankLine(1)

            m_mf.Hide()
            Application.DoEvents()

            ReplaceVial = iResult
            Exit Function
        End If

        ' Recorded only after a positive REPLACE reply. The door is then marked Closed, as in
        ' LoadVial.
        m_iLoadedVialNumber = iVialToLoad

        m_ScannerDoorState = Door_State.Closed

        m_mf.Hide()
        Application.DoEvents()

        m_log.Write("64199: Finished REPLACE", 0)

        Return 0
    End Function
    ''' <summary>
    ''' Drops the vial held in the gripper into the slot given by m_iLoadedVialNumber, using
    ''' VialDrop with a 180 s wait. Unlike UnloadVial, it does not open the scanner door, check the
    ''' control, or stop when the number is 0. The constructor sets the number to 29 before calling
    ''' it. Returns 0 on success and clears the number.
    ''' </summary>
    Public Function UnloadVial2() As Integer

        Dim iResult As Integer
        Dim iPosition() As Integer

        m_log.WriteBlankLine(1)
        m_log.Write("61000: --- AutoLoaderClass::UnloadVial2 -----", 0)

        If m_bErrorState = True Then
            m_log.Write("61001: Auto Loader is in ERROR STATE", 0)
            iResult = AL_IN_ERROR_STATE
            Return iResult
        End If

        If m_bConnected = False Then
            m_log.Write("61002: Not connected to the Auto Loader", 0)
            iResult = AL_NOT_CONNECTED
            Return iResult
        End If

        iResult = Alive()
        If iResult <> SUCCESS Then
            m_log.Write("61003: Cannot talk to the AL, quitting", 0)
            UnloadVial2 = iResult
            Exit Function
        End If

        m_mf.lblMessage.Text = vbCrLf & "Placing vial into location " & CStr(m_iLoadedVialNumber)
        If bDisplayMessages = True Then
            m_mf.Show()
            Application.DoEvents()
        End If

        m_log.Write("61005: AL unloading vial " & CStr(m_iLoadedVialNumber), 0)

        iPosition = CalculatePositionFromVialNumber(m_iLoadedVialNumber)

        m_log.Write("61010: Sending to AL: VAR1=" & CStr(iPosition(0)), 0)
        m_sLastCommand = "VAR1=" & CStr(iPosition(0))
        m_comm.Write("VAR1=" & CStr(iPosition(0)) & vbCrLf)

        Sleep(250)

        m_log.Write("61015: Sending to AL: VAR2=" & CStr(iPosition(1)), 0)
        m_sLastCommand = "VAR2=" & CStr(iPosition(1))
        m_comm.Write("VAR2=" & CStr(iPosition(1)) & vbCrLf)

        Sleep(250)

        m_log.Write("61020: Sending to AL: VialDrop", 0)
        m_sLastCommand = "VialDrop"
        m_comm.Write("VialDrop" & vbCrLf)

        iResult = CInt(GetResponseFromAutoLoader(180))

        m_log.Write("61030: Result from VialDrop: " & CStr(iResult), 0)
        If CheckForError(iResult) = True Then
            m_log.WriteBlankLine(1)
            m_log.Write("618040: ############## VIALDROP ERROR " & CStr(iResult) & " ##############", 0)
            m_log.WriteBlankLine(1)

            m_mf.Hide()
            Application.DoEvents()

            UnloadVial2 = iResult
            Exit Function
        End If

        m_iLoadedVialNumber = 0

        m_mf.Hide()
        Application.DoEvents()

        m_log.Write("61199: Finished UNLOAD", 0)
        Return 0
    End Function
    ' *********************************************************************
    Public Function PressResetButton() As Integer

        m_log.Write("59200: AL is pressing the Reset button - This does nothing", 0)

        Return 0
    End Function
    ' *********************************************************************
    Public Function GetNumberOfLoadedVial() As Integer

        ' Each of these getters only logs and returns the tracked field. None of them asks the
        ' device.
        m_log.Write("54600: Number of loaded vial = " & CStr(m_iLoadedVialNumber), 0)
        Return m_iLoadedVialNumber
    End Function
    ' *********************************************************************
    Public Function GetScannerDoorState() As Door_State

        m_log.Write("54610: Scanner door state = " & m_ScannerDoorState.ToString, 0)
        Return m_ScannerDoorState
    End Function
    ' *********************************************************************
    Public Function GetALDoorState() As Door_State

        m_log.Write("54620: AL door state = " & m_ALDoorState.ToString, 0)
        Return m_ALDoorState
    End Function
    ' *********************************************************************
    Public Function GetALDoorOpenTime() As Date

        ' Holds the default Date value until the first AL DOOR OPEN line is parsed.
        m_log.Write("54630: AL door open time = " & CStr(m_ALDoorOpenTime), 0)
        Return m_ALDoorOpenTime
    End Function
    ' *********************************************************************
    Private Function CalculatePositionFromVialNumber(ByVal iVial As Integer) As Integer()
        ' Rows count down from 8 in groups of four vials, and columns cycle through 1 to 4. Vial 1
        ' is row 8, column 1; vial 29 is row 1, column 1; vial 32 is row 1, column 4. The division
        ' yields a Double and Fix truncates toward zero, so vial 0 also lands on row 8, with
        ' column 0 mapped to 4.
        Dim iRow As Integer    ' Y location
        Dim iColumn As Integer    ' X location
        ' Declared with upper bound 2, which gives three elements. Only index 0 (row) and index 1
        ' (column) are filled and read.
        Dim aiPosition(2) As Integer

        iRow = CInt(8 - Fix((iVial - 1) / 4))
        iColumn = iVial Mod 4
        If iColumn = 0 Then iColumn = 4

        m_log.Write("57000: Vial " & CStr(iVial) & "'s position is " & CStr(iRow) & ", " & CStr(iColumn), 0)
        aiPosition(0) = iRow
        aiPosition(1) = iColumn
        Return aiPosition
    End Function
    ' *********************************************************************
    Private Sub comm_CommEvent(ByVal source As Rs232, ByVal Mask As Rs232.EventMasks) Handles m_comm.CommEvent
        ' Handles each serial event and reacts only to receive events. Bytes are appended to
        ' m_sBuffer until a CR (13) ends a line. Each line is checked for door and error events,
        ' then parsed by the branch that matches m_sLastCommand. Success texts must match exactly,
        ' while error texts are compared ignoring case. A recognised line sets m_iCommandResult
        ' and clears m_sLastCommand so that GetResponseFromAutoLoader can return.
        Dim iI As Integer
        Dim BData() As Byte
        ' Static, so the count survives across calls and events. It is cleared when it reaches 2
        ' or when a line arrives while HOMING is not pending.
        Static iCommandInProgress As Integer = 0

        If (Mask And Rs232.EventMasks.evReceive) > 0 Then

            m_log.Write("55000: Received data: " & source.InputStreamString, 0)
            BData = source.InputStream

            ' Scan through incoming characters and construct a string until receiving the <cr>.
            For iI = 0 To BData.Length - 1
                If BData(iI) = 13 Then
                    m_log.Write("55010: Complete String: ***" & m_sLastCommand & ": " & m_sBuffer & "***", 0)
                    ' Both checks run on every line, whatever the command, so door changes and
                    ' device faults raise AL_Error even when no command is waiting.
                    Call CheckForDoorEvent()
                    Call CheckForErrors()

                    ' Any line that arrives under another command restarts the HOMING success
                    ' count.
                    If m_sLastCommand <> "HOMING" Then iCommandInProgress = 0

                    If m_sLastCommand = "MAIN" Then
                        m_log.Write("55100: " & m_sLastCommand, 0)

                        ' MAIN accepts only an exact SUCCESS. Any other text except AL Door Open
                        ' is logged, and the wait continues until the timeout.
                        If m_sBuffer = "SUCCESS" Then
                            m_log.Write("55105: SUCCESS", 0)
                            m_sLastCommand = ""
                            m_iCommandResult = SUCCESS
                        ElseIf m_sBuffer.ToUpper = "AL Door Open".ToUpper Then
                            m_log.Write("55110: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DOOR_OPEN
                        Else
                            m_log.Write("55199", 0)
                        End If
                    ElseIf m_sLastCommand = "HOMING" Then
                        m_log.Write("55200: " & m_sLastCommand, 0)

                        ' These two success lines do not clear m_sLastCommand, so HOMING stays
                        ' pending until the count reaches 2.
                        If m_sBuffer = "Z-AXIS HOME SUCCESS" Then
                            m_log.Write("55210: " & m_sBuffer, 0)
                            iCommandInProgress += 1
                        ElseIf m_sBuffer = "HOMING SUCCESS" Then
                            m_log.Write("55220: " & m_sBuffer, 0)
                            iCommandInProgress += 1
                        ElseIf m_sBuffer.ToUpper = "error on z-axis".ToUpper Then
                            m_log.Write("55230: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_Z_AXIS_ERROR
                        ElseIf m_sBuffer.ToUpper = "AL Door Open".ToUpper Then
                            m_log.Write("55240: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DOOR_OPEN
                        Else
                            m_log.Write("55250: ignored result", 0)
                        End If

                        ' Two success lines, in either order or the same one twice, complete
                        ' HOMING. Example: Z-AXIS HOME SUCCESS makes the count 1, HOMING SUCCESS
                        ' makes it 2, and SUCCESS is reported.
                        If iCommandInProgress = 2 Then
                            m_log.Write("55260: received all results", 0)
                            iCommandInProgress = 0
                            m_sLastCommand = ""
                            m_iCommandResult = SUCCESS
                        End If
                    ElseIf m_sLastCommand = "LOAD" Then
                        ' Each LOAD fault text maps to its own negative code. Unrecognised lines
                        ' leave the wait running until another line arrives or the timeout fires.
                        m_log.Write("55300: " & m_sBuffer, 0)

                        If m_sBuffer = "SUCCESS" Then
                            m_log.Write("55305: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = SUCCESS
                        ElseIf m_sBuffer.ToUpper = "Machine axes are not Homed".ToUpper Then
                            m_log.Write("55310: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_NOT_HOMED
                        ElseIf m_sBuffer.ToUpper = "Double loading error".ToUpper Then
                            m_log.Write("55315: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DOUBLE_LOADING
                        ElseIf m_sBuffer.ToUpper = "Door is closed error".ToUpper Then
                            m_log.Write("55317: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DOOR_CLOSED_ERROR
                        ElseIf m_sBuffer.ToUpper = "A testtube already in the gripper".ToUpper Then
                            m_log.Write("55320: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_VIAL_ALREADY_IN_GRIPPER
                        ElseIf m_sBuffer.ToUpper = "error on z-axis 1".ToUpper Then
                            m_log.Write("55325: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_Z_AXIS_ERROR_1
                        ElseIf m_sBuffer.ToUpper = "error on z-axis 2".ToUpper Then
                            m_log.Write("55330: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_Z_AXIS_ERROR_2
                        ElseIf m_sBuffer.ToUpper = "pick up not successful".ToUpper Then
                            m_log.Write("55335: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_PICK_UP_ERROR
                        ElseIf m_sBuffer.ToUpper = "Test tube still in Gripper".ToUpper Then
                            m_log.Write("55335: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_TEST_TUBE_STILL_IN_GRIPPER
                        ElseIf m_sBuffer.ToUpper = "error on z-axis".ToUpper Then
                            m_log.Write("55340: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_Z_AXIS_ERROR
                        ElseIf m_sBuffer.ToUpper = "drop off not successful".ToUpper Then
                            m_log.Write("55345: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DROP_OFF_FAILED
                        ElseIf m_sBuffer.ToUpper = "No test tube in Gripper".ToUpper Then
                            m_log.Write("55350: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_NO_TEST_TUBE_IN_GRIPPER
                        ElseIf m_sBuffer.ToUpper = "Gripper fault".ToUpper Then
                            m_log.Write("55355: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_GRIPPER_FAULT
                        ElseIf m_sBuffer.ToUpper = "AL Door Open".ToUpper Then
                            m_log.Write("55360: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DOOR_OPEN
                        Else
                            m_log.Write("55390: ignored result", 0)
                        End If
                    ElseIf m_sLastCommand = "UNLOAD" Then
                        ' UNLOAD's parser has no cases for double loading, pick-up failure or the
                        ' numbered z-axis errors. Those texts still raise AL_Error through
                        ' CheckForErrors, but they do not end the wait.
                        m_log.Write("55400: " & m_sLastCommand, 0)

                        If m_sBuffer = "SUCCESS" Then
                            m_log.Write("55410: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = SUCCESS
                        ElseIf m_sBuffer.ToUpper = "Machine axes are not Homed".ToUpper Then
                            m_log.Write("55415: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_NOT_HOMED
                        ElseIf m_sBuffer.ToUpper = "A testtube already in the gripper".ToUpper Then
                            m_log.Write("55420: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_VIAL_ALREADY_IN_GRIPPER
                        ElseIf m_sBuffer.ToUpper = "Door is closed error".ToUpper Then
                            m_log.Write("55422: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DOOR_CLOSED_ERROR
                        ElseIf m_sBuffer.ToUpper = "No test tube in Gripper".ToUpper Then
                            m_log.Write("55425: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_NO_TEST_TUBE_IN_GRIPPER
                        ElseIf m_sBuffer.ToUpper = "Gripper fault".ToUpper Then
                            m_log.Write("55430: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_GRIPPER_FAULT
                        ElseIf m_sBuffer.ToUpper = "Test tube still in Gripper".ToUpper Then
                            m_log.Write("55435: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_TEST_TUBE_STILL_IN_GRIPPER
                        ElseIf m_sBuffer.ToUpper = "error on z-axis".ToUpper Then
                            m_log.Write("55440: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_Z_AXIS_ERROR
                        ElseIf m_sBuffer.ToUpper = "drop off not successful".ToUpper Then
                            m_log.Write("55445: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DROP_OFF_FAILED
                        ElseIf m_sBuffer.ToUpper = "AL Door Open".ToUpper Then
                            m_log.Write("55450: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DOOR_OPEN
                        Else
                            m_log.Write("55490: ignored result", 0)
                        End If
                    ElseIf m_sLastCommand = "VialDrop" Then
                        ' VialDrop's parser lacks the double-loading, already-in-gripper,
                        ' door-closed, pick-up and numbered z-axis cases. Those texts only raise
                        ' AL_Error and leave the wait running.
                        m_log.Write("55450: " & m_sLastCommand, 0)

                        If m_sBuffer = "SUCCESS" Then
                            m_log.Write("55455: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = SUCCESS
                        ElseIf m_sBuffer.ToUpper = "Machine axes are not Homed".ToUpper Then
                            m_log.Write("55460: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_NOT_HOMED
                        ElseIf m_sBuffer.ToUpper = "No test tube in Gripper".ToUpper Then
                            m_log.Write("55465: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_NO_TEST_TUBE_IN_GRIPPER
                        ElseIf m_sBuffer.ToUpper = "Gripper fault".ToUpper Then
                            m_log.Write("55470: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_GRIPPER_FAULT
                        ElseIf m_sBuffer.ToUpper = "Test tube still in Gripper".ToUpper Then
                            m_log.Write("55475: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_TEST_TUBE_STILL_IN_GRIPPER
                        ElseIf m_sBuffer.ToUpper = "error on z-axis".ToUpper Then
                            m_log.Write("55480: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_Z_AXIS_ERROR
                        ElseIf m_sBuffer.ToUpper = "drop off not successful".ToUpper Then
                            m_log.Write("55485: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DROP_OFF_FAILED
                        ElseIf m_sBuffer.ToUpper = "AL Door Open".ToUpper Then
                            m_log.Write("55490: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DOOR_OPEN
                        Else
                            m_log.Write("55499: ignored result", 0)
                        End If
                    ElseIf m_sLastCommand = "REPLACE" Then
                        ' REPLACE recognises the union of the LOAD and UNLOAD fault texts.
                        m_log.Write("65400: " & m_sLastCommand, 0)

                        If m_sBuffer = "SUCCESS" Then
                            m_log.Write("65405: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = SUCCESS
                        ElseIf m_sBuffer.ToUpper = "Machine axes are not Homed".ToUpper Then
                            m_log.Write("65410: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_NOT_HOMED
                        ElseIf m_sBuffer.ToUpper = "A testtube already in the gripper".ToUpper Then
                            m_log.Write("65415: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_VIAL_ALREADY_IN_GRIPPER
                        ElseIf m_sBuffer.ToUpper = "Door is closed error".ToUpper Then
                            m_log.Write("65417: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DOOR_CLOSED_ERROR
                        ElseIf m_sBuffer.ToUpper = "Double loading error".ToUpper Then
                            m_log.Write("65320: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DOUBLE_LOADING
                        ElseIf m_sBuffer.ToUpper = "No test tube in Gripper".ToUpper Then
                            m_log.Write("65425: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_NO_TEST_TUBE_IN_GRIPPER
                        ElseIf m_sBuffer.ToUpper = "Gripper fault".ToUpper Then
                            m_log.Write("65430: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_GRIPPER_FAULT
                        ElseIf m_sBuffer.ToUpper = "Test tube still in Gripper".ToUpper Then
                            m_log.Write("65435: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_TEST_TUBE_STILL_IN_GRIPPER
                        ElseIf m_sBuffer.ToUpper = "error on z-axis".ToUpper Then
                            m_log.Write("65440: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_Z_AXIS_ERROR
                        ElseIf m_sBuffer.ToUpper = "drop off not successful".ToUpper Then
                            m_log.Write("65445: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DROP_OFF_FAILED
                        ElseIf m_sBuffer.ToUpper = "error on z-axis 1".ToUpper Then
                            m_log.Write("65350: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_Z_AXIS_ERROR_1
                        ElseIf m_sBuffer.ToUpper = "error on z-axis 2".ToUpper Then
                            m_log.Write("65355: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_Z_AXIS_ERROR_2
                        ElseIf m_sBuffer.ToUpper = "pick up not successful".ToUpper Then
                            m_log.Write("65360: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_PICK_UP_ERROR
                        ElseIf m_sBuffer.ToUpper = "AL Door Open".ToUpper Then
                            m_log.Write("65465: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DOOR_OPEN
                        Else
                            m_log.Write("65490: ignored result", 0)
                        End If
                    ElseIf m_sLastCommand = "VialDrop" Then
                        m_log.Write("55450: " & m_sLastCommand, 0)

                        If m_sBuffer = "SUCCESS" Then
                            m_log.Write("55455: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = SUCCESS
                        ElseIf m_sBuffer.ToUpper = "Machine axes are not Homed".ToUpper Then
                            m_log.Write("55460: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_NOT_HOMED
                        ElseIf m_sBuffer.ToUpper = "No test tube in Gripper".ToUpper Then
                            m_log.Write("55465: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_NO_TEST_TUBE_IN_GRIPPER
                        ElseIf m_sBuffer.ToUpper = "Gripper fault".ToUpper Then
                            m_log.Write("55470: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_GRIPPER_FAULT
                        ElseIf m_sBuffer.ToUpper = "Test tube still in Gripper".ToUpper Then
                            m_log.Write("55475: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_TEST_TUBE_STILL_IN_GRIPPER
                        ElseIf m_sBuffer.ToUpper = "error on z-axis".ToUpper Then
                            m_log.Write("55480: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_Z_AXIS_ERROR
                        ElseIf m_sBuffer.ToUpper = "drop off not successful".ToUpper Then
                            m_log.Write("55485: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DROP_OFF_FAILED
                        ElseIf m_sBuffer.ToUpper = "AL Door Open".ToUpper Then
                            m_log.Write("55490: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DOOR_OPEN
                        Else
                            m_log.Write("55499: ignored result", 0)
                        End If
                    ElseIf m_sLastCommand = "OPEND" Then
                        m_log.Write("55500: " & m_sLastCommand, 0)

                        ' DOOR OPENED has already updated m_ScannerDoorState through
                        ' CheckForDoorEvent before this branch runs.
                        If m_sBuffer = "DOOR OPENED" Then
                            m_log.Write("55510: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = SUCCESS
                        ElseIf m_sBuffer.ToUpper = "Machine axes are not Homed".ToUpper Then
                            m_log.Write("55520: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_NOT_HOMED
                        ElseIf m_sBuffer.ToUpper = "AL Door Open".ToUpper Then
                            m_log.Write("55530: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DOOR_OPEN
                        Else
                            m_log.Write("55590: ignored result", 0)
                        End If
                    ElseIf m_sLastCommand = "CLOSED" Then
                        m_log.Write("55600: " & m_sLastCommand, 0)

                        If m_sBuffer = "DOOR CLOSED" Then
                            m_log.Write("55610: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = SUCCESS
                        ElseIf m_sBuffer.ToUpper = "Machine axes are not Homed".ToUpper Then
                            m_log.Write("55620: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_NOT_HOMED
                        ElseIf m_sBuffer.ToUpper = "AL Door Open".ToUpper Then
                            m_log.Write("55630: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DOOR_OPEN
                        Else
                            m_log.Write("55690: ignored result", 0)
                        End If
                    ElseIf m_sLastCommand = "ALIVE" Then
                        m_log.Write("55700: " & m_sLastCommand, 0)

                        ' Matches only an exact, case-sensitive ALIVE. Any other reply, such as an
                        ' echo, is ignored, so a device that answers differently leads to
                        ' TIME_OUT.
                        If m_sBuffer = "ALIVE" Then
                            m_log.Write("55710: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = SUCCESS
                        Else
                            m_log.Write("55790: ignored result", 0)
                        End If
                    ElseIf m_sLastCommand = "TUBEING" Then
                        m_log.Write("55800: " & m_sLastCommand, 0)

                        ' YES and NO map to positive codes, so they end the wait without latching
                        ' the error state.
                        If m_sBuffer = "YES" Then
                            m_log.Write("55810: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_VIAL_IS_IN_GRIPPER
                        ElseIf m_sBuffer = "NO" Then
                            m_log.Write("55820: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_VIAL_IS_NOT_IN_GRIPPER
                        ElseIf m_sBuffer.ToUpper = "AL Door Open".ToUpper Then
                            m_log.Write("55830: " & m_sBuffer, 0)
                            m_sLastCommand = ""
                            m_iCommandResult = AL_DOOR_OPEN
                        Else
                            m_log.Write("55890: ignored result", 0)
                        End If
                    Else
                        ' Lines that arrive with no active command are only logged here. That
                        ' covers lines after a completed reply, after a timeout, and for commands
                        ' without a parser.
                        m_log.Write("55900: " & m_sLastCommand, 0)

                    End If

                    If m_iCommandResult <> WAIT_FOR_RESULT Then
                        m_log.Write("55991:  m_iCommandResult: " & CStr(m_iCommandResult), 0)
                    End If

                    ' Negative codes, including AL_DOOR_OPEN (-12), latch the error state that
                    ' blocks later motion commands. The result stays set until
                    ' GetResponseFromAutoLoader reads it and resets it.
                    If m_iCommandResult < 0 Then
                        m_log.Write("55992:  We are in ERROR STATE", 0)
                        m_bErrorState = True
                    End If

                    m_sBuffer = ""
                Else
                    ' AL_VIAL_IS_IN_GRIPPER is 10, the ASCII line feed. LF bytes are therefore
                    ' dropped, and a CR LF pair ends exactly one line.
                    If BData(iI) <> AL_VIAL_IS_IN_GRIPPER Then
                        m_sBuffer = m_sBuffer & Chr(BData(iI))
                    End If
                End If
            Next
        End If
    End Sub
    ' *********************************************************************
    Private Sub CheckForDoorEvent()

        ' Compares case-sensitively, unlike the ToUpper checks in comm_CommEvent, so only the
        ' exact upper-case texts update door state. An AL DOOR OPEN line records the time and
        ' raises AL_Error with the pending command and that time as text.
        If m_sBuffer = "DOOR OPENED" Then
            m_log.Write("49010: " & m_sBuffer, 0)
            m_ScannerDoorState = Door_State.Open
        ElseIf m_sBuffer = "DOOR CLOSED" Then
            m_log.Write("49020: " & m_sBuffer, 0)
            m_ScannerDoorState = Door_State.Closed
        ElseIf m_sBuffer = "AL DOOR OPEN" Then
            m_log.Write("49030: " & m_sBuffer, 0)
            m_ALDoorState = Door_State.Open
            m_ALDoorOpenTime = Now
            RaiseEvent AL_Error(Me, New AL_ErrorEventArgs(AL_DOOR_OPEN, m_sLastCommand, m_ALDoorOpenTime.ToString))
        End If
    End Sub
    ' *********************************************************************
    Private Sub CheckForErrors()

        ' Raises AL_Error for each known fault text, ignoring case, whatever command is pending.
        ' It only notifies and sets no state. Each text is compared as a whole line, so "error on
        ' z-axis 1" does not match the plain "error on z-axis" case.
        Dim iAL_ERROR As Integer

        If m_sBuffer.ToUpper = "Test tube still in Gripper".ToUpper Then
            iAL_ERROR = AL_TEST_TUBE_STILL_IN_GRIPPER
            RaiseEvent AL_Error(Me, New AL_ErrorEventArgs(iAL_ERROR, "Test tube still in gripper", ""))
        ElseIf m_sBuffer.ToUpper = "No test tube in Gripper".ToUpper Then
            iAL_ERROR = AL_NO_TEST_TUBE_IN_GRIPPER
            RaiseEvent AL_Error(Me, New AL_ErrorEventArgs(iAL_ERROR, "No test tube still in gripper", ""))
        ElseIf m_sBuffer.ToUpper = "Machine axes are not Homed".ToUpper Then
            iAL_ERROR = AL_NOT_HOMED
            RaiseEvent AL_Error(Me, New AL_ErrorEventArgs(iAL_ERROR, "Auto Loader has not been homed yet", ""))
        ElseIf m_sBuffer.ToUpper = "Double loading error".ToUpper Then
            iAL_ERROR = AL_DOUBLE_LOADING
            RaiseEvent AL_Error(Me, New AL_ErrorEventArgs(iAL_ERROR, "Auto Loader double loading of vial", ""))
        ElseIf m_sBuffer.ToUpper = "A testtube already in the gripper".ToUpper Then
            iAL_ERROR = AL_VIAL_ALREADY_IN_GRIPPER
            RaiseEvent AL_Error(Me, New AL_ErrorEventArgs(iAL_ERROR, "Auto Loader already has vial in gripper", ""))
        ElseIf m_sBuffer.ToUpper = "error on z-axis".ToUpper Then
            iAL_ERROR = AL_Z_AXIS_ERROR
            RaiseEvent AL_Error(Me, New AL_ErrorEventArgs(iAL_ERROR, "Auto Loader Z-Axis Problem", ""))
        ElseIf m_sBuffer.ToUpper = "error on z-axis 1".ToUpper Then
            iAL_ERROR = AL_Z_AXIS_ERROR_1
            RaiseEvent AL_Error(Me, New AL_ErrorEventArgs(iAL_ERROR, "Auto Loader Z-Axis Problem 1", ""))
        ElseIf m_sBuffer.ToUpper = "error on z-axis 2".ToUpper Then
            iAL_ERROR = AL_Z_AXIS_ERROR_2
            RaiseEvent AL_Error(Me, New AL_ErrorEventArgs(iAL_ERROR, "Auto Loader Z-Axis Problem 2", ""))
        ElseIf m_sBuffer.ToUpper = "pick up not successful".ToUpper Then
            iAL_ERROR = AL_PICK_UP_ERROR
            RaiseEvent AL_Error(Me, New AL_ErrorEventArgs(iAL_ERROR, "Auto Loader could not pick up the vial", ""))
        ElseIf m_sBuffer.ToUpper = "drop off not successful".ToUpper Then
            iAL_ERROR = AL_DROP_OFF_FAILED
            RaiseEvent AL_Error(Me, New AL_ErrorEventArgs(iAL_ERROR, "Auto Loader drop off of vial failed", ""))
        ElseIf m_sBuffer.ToUpper = "Gripper fault".ToUpper Then
            iAL_ERROR = AL_GRIPPER_FAULT
            RaiseEvent AL_Error(Me, New AL_ErrorEventArgs(iAL_ERROR, "Auto Loader gripper fault", ""))
        End If

    End Sub
    ' *********************************************************************
    Private Function CheckForError(ByVal iResult As Integer) As Boolean

        ' Any positive code is not an error: SUCCESS (1), or the gripper answers 10 and 11.
        ' Everything else is an error, including 0. Only AL_DOOR_OPEN and TIME_OUT also show a
        ' dialog; for example, AL_NOT_HOMED (-13) returns True silently.
        If iResult > 0 Then
            Return False
        ElseIf iResult = AL_DOOR_OPEN Then
            MsgBox("Auto Loader door has been opened." & vbCrLf & "The current operation " & _
                            "has been cancelled.", vbCritical)
        ElseIf iResult = TIME_OUT Then
            MsgBox("Communication with the Auto Loader timed out.", vbCritical)
        End If

        Return True
    End Function
    ' *********************************************************************
    Private Function GetResponseFromAutoLoader(Optional ByVal iTimeOut As Integer = 10) As Long

        ' Polls every 250 ms, pumping messages with DoEvents so the form repaints, until
        ' m_iCommandResult leaves WAIT_FOR_RESULT. The timeout is in seconds and fires only once
        ' DateDiff exceeds it, so a value of 2 ends at the first poll where DateDiff reports 3.
        Dim dtStart As Date

        m_log.Write("56000:  --- Get ResponseFromAutoLoader(" & CStr(iTimeOut) & ") ------", 0)

        dtStart = Now

        Do
            Sleep(250)
            System.Windows.Forms.Application.DoEvents()

            If DateDiff(DateInterval.Second, dtStart, Now) > iTimeOut Then
                m_log.Write("56020:  TIME_OUT", 0)
                ' A reply that has already set the result is overwritten only if it arrives after
                ' this point. m_sLastCommand is cleared, so a late reply is only logged.
                m_sLastCommand = ""
                m_iCommandResult = TIME_OUT
            End If
        Loop Until m_iCommandResult <> WAIT_FOR_RESULT


        m_log.Write("56050: Command time:  " & CStr(DateDiff(DateInterval.Second, dtStart, Now)) & " seconds", 0)
        m_log.Write("56055: m_iCommandResult:   " & CStr(m_iCommandResult), 0)

        Dim iResult As Integer
        iResult = m_iCommandResult
        ' Reset so that the next command starts from WAIT_FOR_RESULT and does not pick up this
        ' reply.
        m_iCommandResult = WAIT_FOR_RESULT

        Return iResult
    End Function
    ' ******************************************************************************
    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    ' ******************************************************************************

End Class
