Option Explicit On

Imports Microsoft.Win32

Module TORBETORBeamServer

    Public gTORBETORBeamServerRegistry As New TORBETOR_Registry()
    ''' <summary>
    ''' Set by GetPreviousServer: the stored server it connects to, else the local server.
    ''' </summary>
    Private strCurrentIPAddress As String, strCurrentPortNumber As String


    ''' <summary>
    ''' Builds a Collection of TORBETORBeamServerInfo, keyed by computer name, from the server list
    ''' the given proxy reports. With a negative count it shows the server's error message and the
    ''' result stays Nothing.
    ''' </summary>
    Public Function GetListOfTORBETORBeamServersFromLocalServer(ByRef Client As ReconServerProxy) As Collection

        Dim colServerInfo As New Collection()
        Dim iNumServers As Int16
        Dim iIndex As Int16
        Dim arrServerInfo As System.Array
        Dim lError As Integer

        gLogging.Write("3000:  --- GetListOfTORBETORBeamServersFromLocalServer() -----", 0)
        iNumServers = Client.getNetworkServerNum()

        gLogging.Write("3010:  Number of Servers: " & CStr(iNumServers), 0)

        If (iNumServers < 0) Then
            gLogging.Write("3020", 0)
            ShowReconServerError(Client)
        Else
            gLogging.Write("3030", 0)
            ' With a count of zero the loop body never runs and an empty collection is returned.
            For iIndex = 0 To iNumServers - 1
                arrServerInfo = Client.getNetworkServerInfo(iIndex)
                If (lError = "-1") Then
                    GetListOfTORBETORBeamServersFromLocalServer = Nothing
                    Exit Function
                End If
                If (arrServerInfo.Length > 0) Then

                    Try
                        ' Element order is 0 URL, 1 computer name, 2 description, 3 version, and
                        ' the key is the name so GetPreviousServer can fetch the entry by it. Add
                        ' throws on a repeated name, and the Catch then drops that entry. An array
                        ' shorter than four keeps the entry, but only its earlier fields are set.
                        colServerInfo.Add(New TORBETORBeamServerInfo(), arrServerInfo(1))
                        colServerInfo.Item(colServerInfo.Count).strURL = arrServerInfo(0)
                        colServerInfo.Item(colServerInfo.Count).strComputerName = arrServerInfo(1)
                        colServerInfo.Item(colServerInfo.Count).strComputerDescription = arrServerInfo(2)
                        colServerInfo.Item(colServerInfo.Count).strVersion = arrServerInfo(3)
                    Catch eErr As Exception
                        'do nothing
                    End Try

                End If
            Next iIndex
            GetListOfTORBETORBeamServersFromLocalServer = colServerInfo
            gLogging.Write("3099", 0)
        End If

    End Function

    ''' <summary>
    ''' Returns the stored previous server's proxy. It returns the local proxy when no name is
    ''' stored or any step of the lookup throws, and Nothing when the local server does not answer.
    ''' </summary>
    Public Function GetPreviousServer() As ReconServerProxy
        Dim Client As New ReconServerProxy()
        Dim colServerInfo As Collection
        Dim strPreviousServerName As String
        Dim LocalServer As New ReconServerProxy()
        Dim objRegistry As New TORBETOR_Registry()
        Dim previousServerInfo As New TORBETORBeamServerInfo()

        LocalServer = GetLocalServer()
        ' The current host and port start as the local proxy's, so they are already right on every
        ' path that returns LocalServer.
        strCurrentIPAddress = New Uri(LocalServer.Url).Host
        strCurrentPortNumber = CStr(New Uri(LocalServer.Url).Port)
        If (IsServerAlive(LocalServer) = False) Then

            MsgBox("Unable to communicate with local reconstruction daemon. Using fallback reconstruction methods.")
            GetPreviousServer = Nothing
            Exit Function

        End If
        ' The list comes through the local proxy, which is why the liveness check has to run
        ' first.
        colServerInfo = GetListOfTORBETORBeamServersFromLocalServer(LocalServer)

        Try

            'Get registry information
            gLogging.Write("1020:  TORBETORBeamRegistry.Initialize(" & objRegistry.TORBETOR_REGISTRY_TORBETOR_BEAM & ")", 0)
            ' Err.Raise(6) turns a False result into an exception, so the Catch below falls back
            ' to the local server.
            If objRegistry.Initialize(objRegistry.TORBETOR_REGISTRY_TORBETOR_BEAM) = False Then
                gLogging.Write("1025:  Error = " & CStr(Err.Number), 0)
                gLogging.Write("1026:  Error = " & Err.Description, 0)
                Err.Raise(6)
            End If

            'Get TORBETOR previous server name
            gLogging.Write("1030:  Getting Previous server name", 0)
            ' The name is read from the current user hive; an absent value leaves the name
            ' Nothing, which is handled just below.
            If objRegistry.ReadString(objRegistry.TORBETOR_REGISTRY_TORBETOR_BEAM_PREVIOUS_SERVER_NAME, strPreviousServerName, objRegistry.TORBETOR_REGISTRY_CURRENT_USER) = False Then
                gLogging.Write("1035:  Error = " & CStr(Err.Number), 0)
                gLogging.Write("1036:  Error = " & Err.Description, 0)
                Err.Raise(6)
            End If


            ' No stored name means no previous choice. The local server is used, with its address
            ' and port as the current ones.
            If (strPreviousServerName Is Nothing) Then
                GetPreviousServer = LocalServer
                Exit Function
            End If

            gLogging.Write("1040:  strPreviousServerName = " & strPreviousServerName, 0)

            gLogging.Write("1050:  colServerInfo.Item(" & strPreviousServerName & ")", 0)
            ' Looking up a name that the server list does not contain throws, which sends control
            ' to the fallback in the Catch.
            previousServerInfo = CType(colServerInfo.Item(strPreviousServerName), TORBETORBeamServerInfo)
            If (Err.Number) Then
                gLogging.Write("1055:  Error = " & CStr(Err.Number), 0)
                gLogging.Write("1056:  Error = " & Err.Description, 0)
                Err.Raise(6)
            End If

            'start up the product maintenance server
            gLogging.Write("1060:  Setting Client.Url = http://" & previousServerInfo.strIPAddress & ":" & CStr(previousServerInfo.lPortNumber), 0)
            Client.Url = "http://" & previousServerInfo.strIPAddress & ":" & CStr(previousServerInfo.lPortNumber)

            gLogging.Write("1080:  previousServerInfo.strIPAddress = " & previousServerInfo.strIPAddress, 0)
            ' The current address changes only after the URL is set, so if an earlier step fails
            ' the getters keep the local values.
            strCurrentIPAddress = previousServerInfo.strIPAddress
            gLogging.Write("1085:  previousServerInfo.lPortNumber = " & CStr(previousServerInfo.lPortNumber), 0)
            strCurrentPortNumber = CStr(previousServerInfo.lPortNumber)

            GetPreviousServer = Client
            gLogging.Write("1090:  Done", 0)
        Catch eErr As Exception
            gLogging.Write("1091:  Caught an ERROR", 0)
            gLogging.Write("1092:  Unable to communicate with " & strPreviousServerName & " server. Defaulting to local reconstruction server.", 0)
            MsgBox("Unable to communicate with " & strPreviousServerName & " server. Defaulting to local reconstruction server.")
            GetPreviousServer = LocalServer
            Exit Function
        End Try


    End Function

    Public Function GetCurrentIPAddress() As String
        GetCurrentIPAddress = strCurrentIPAddress
    End Function

    Public Function GetCurrentPortNumber() As String
        GetCurrentPortNumber = strCurrentPortNumber
    End Function

    ''' <summary>
    ''' The proxy counts as reachable unless getServerVersion returns the "-1" failure sentinel.
    ''' </summary>
    Public Function IsServerAlive(ByRef Client As ReconServerProxy) As Boolean
        Dim sResults As String

        gLogging.Write("4000:  --- IsServerAlive() -----", 0)
        gLogging.Write("4010", 0)
        sResults = Client.getServerVersion()
        gLogging.Write("4020", 0)
        If (sResults = "-1") Then
            gLogging.Write("4030", 0)
            IsServerAlive = False
            Exit Function
        Else
            IsServerAlive = True
            gLogging.Write("4099:  Done", 0)
        End If

    End Function
    Public Function GetLocalServer() As ReconServerProxy
        ' Returns the local server object

        Dim LocalServer As New ReconServerProxy()
        Try
            LocalServer.Url = "http://127.0.0.1:" & CStr(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\GEMS\ReconServer").GetValue("Port"))
        Catch e As Exception
        End Try
        GetLocalServer = LocalServer

    End Function
    ''' <summary>
    ''' Shows the proxy's last error in a critical message box, unless getErrorMessage itself
    ''' returns the "-1" sentinel.
    ''' </summary>
    Public Sub ShowReconServerError(ByRef Client As ReconServerProxy)
        Dim strErrorMessage As String

        strErrorMessage = Client.getErrorMessage()
        If (strErrorMessage = "-1") Then
            Exit Sub
        Else
            MsgBox(strErrorMessage, MsgBoxStyle.Critical, "Recon Server Error")
        End If
    End Sub

End Module
