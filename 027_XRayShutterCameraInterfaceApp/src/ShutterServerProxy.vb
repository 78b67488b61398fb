' Wraps a remote shutter server, reached over XML-RPC, as ordinary methods returning Int32. The
' constructor reads the server URL from the local-machine registry, or writes a localhost default
' there, and sets a ten-second timeout. Each method sends the remote method named in its attribute
' through Invoke. Each converts a network failure into -1 instead of an exception.
Imports CookComputing.XmlRpc
Imports Microsoft.Win32
Imports System.Net

Public Class ShutterServerProxy
    Inherits XmlRpcClientProtocol


    Dim regVersion As RegistryKey


    Public Sub New()

        ' CreateSubKey opens the key with write access and creates it if absent, so the SetValue
        ' below can store the default.
        regVersion = Registry.LocalMachine.CreateSubKey("SOFTWARE\\GEMS\\ShutterServer")

        Dim ClientUrl As String = regVersion.GetValue("ClientUrl")

        ' GetValue returns Nothing for a missing value, and VB's = treats Nothing as equal to "".
        ' A missing entry and an empty entry both get the default, which is saved for later runs.
        If ClientUrl = "" Then
            ClientUrl = "http://localhost:8100"
            regVersion.SetValue("ClientUrl", ClientUrl)
        End If

        Me.Url = ClientUrl
        ' Timeout is in milliseconds, so each call waits up to 10 seconds.
        Me.Timeout = 10000

        regVersion.Close()

    End Sub


    <XmlRpcMethod("InitialShutter")> _
    Public Function InitialShutter() As Int32

        Dim result As Int32 = 0

        ' Only WebException is caught. XML-RPC faults or a reply that cannot convert to Int32
        ' still reach the caller as exceptions.
        Try

            result = Invoke("InitialShutter")

        Catch eh As WebException

            ' A server that itself returns -1 looks the same as a transport failure.
            result = -1


        End Try

        Return result

    End Function

    <XmlRpcMethod("StartShutter")> _
    Public Function StartShutter( _
    ByVal binMode As Int32, ByVal exposureTime As Double, ByVal numExpo As Int32) As Int32

        Dim result As Int32 = 0

        Try

            ' Arguments are sent positionally in this order.
            result = Invoke("StartShutter", binMode, exposureTime, numExpo)

        Catch eh As WebException

            result = -1

        End Try

        Return result

    End Function

    <XmlRpcMethod("StopShutter")> _
    Public Function StopShutter() As Int32

        Dim result As Int32 = 0

        Try


            result = Invoke("StopShutter")

        Catch eh As WebException

            result = -1


        End Try

        Return result

    End Function


    <XmlRpcMethod("getMinExposureTime")> _
    Public Function getMinExposureTime(ByVal binMode As Int32) As Int32

        ' Every path assigns result before it is returned.
        Dim result As Int32

        Try

            result = Invoke("getMinExposureTime", binMode)

        Catch eh As WebException

            result = -1

        End Try

        Return result

    End Function


    <XmlRpcMethod("KeepAlive")> _
    Public Function KeepAlive() As Int32

        Dim result As Int32

        Try

            result = Invoke("KeepAlive")

        Catch eh As WebException

            result = -1


        End Try

        Return result

    End Function


    <XmlRpcMethod("getStatus")> _
    Public Function getStatus() As Int32

        Dim result As Int32

        Try

            result = Invoke("getStatus")

        Catch eh As WebException

            result = -1

        End Try

        Return result

    End Function

    <XmlRpcMethod("SetTriggerMode")> _
    Public Function SetTriggerMode(ByVal triggerMode As String) As Int32

        Dim result As Int32
        Try
            result = Invoke("SetTriggerMode", triggerMode)

        Catch eh As WebException

            result = -1

        End Try

        Return result

    End Function

    <XmlRpcMethod("SetDivider")> _
    Public Function SetDivider(ByVal divider As Int32) As Int32

        Dim result As Int32
        Try
            result = Invoke("SetDivider", divider)

        Catch eh As WebException

            result = -1

        End Try

        Return result

    End Function


    <XmlRpcMethod("SetMotorRate")> _
    Public Function SetMotorRate(ByVal rate As Int32) As Int32

        Dim result As Int32
        Try
            result = Invoke("SetMotorRate", rate)

        Catch eh As WebException

            result = -1

        End Try

        Return result

    End Function

End Class
