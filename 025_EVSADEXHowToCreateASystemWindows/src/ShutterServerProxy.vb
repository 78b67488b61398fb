' A client for a shutter server, built on XmlRpcClientProtocol, that sends remote calls over
' XML-RPC. The constructor reads the endpoint URL from the registry, writes a localhost default
' back when it is missing, and sets a 10-second timeout. Each method invokes the remote method of
' the same name with its arguments in order and converts the reply with CInt. A WebException
' becomes -1, and any other exception reaches the caller.
Imports Microsoft.Win32
Imports CookComputing.XmlRpc
Imports System.Web.Services.Protocols
Imports System.Net

Public Class ShutterServerProxy : Inherits XmlRpcClientProtocol

    Private regVersion As RegistryKey
    Sub New()
        ' Get the shutter server part of the registry
        regVersion = Registry.LocalMachine.CreateSubKey("SOFTWARE\\GEMS\\ShutterServer")
        Dim protocol As String = CStr(regVersion.GetValue("ClientUrl"))

        ' A missing value gives CStr(Nothing), which compares equal to an empty string in Visual
        ' Basic, so it also gets the default.
        If protocol = "" Then
            protocol = "http://localhost:8100"
            regVersion.SetValue("ClientUrl", protocol)
        End If

        Url = protocol
        ' The timeout is in milliseconds, so 10000 is 10 seconds per call.
        Timeout = 10000
    End Sub

    <XmlRpcMethod("InitialShutter")> Public Function InitialShutter() As Integer
        ' The 0 is always replaced, either by the reply or by -1. A transport failure therefore
        ' looks the same as a server reply of -1.
        InitialShutter = 0

        Try
            InitialShutter = CInt(Invoke("InitialShutter", New Object() {}))
        Catch e As WebException
            InitialShutter = -1
        End Try
    End Function

    <XmlRpcMethod("StartShutter")> Public Function StartShutter(ByVal binMode As Integer, ByVal exposureTime As Double, ByVal numExpo As Integer) As Integer
        StartShutter = 0

        Try
            ' Arguments are sent by position: binMode, exposureTime, numExpo.
            StartShutter = CInt(Invoke("StartShutter", New Object() {binMode, exposureTime, numExpo}))
        Catch e As WebException
            StartShutter = -1
        End Try
    End Function

    <XmlRpcMethod("StopShutter")> Public Function StopShutter() As Integer
        StopShutter = 0

        Try
            StopShutter = CInt(Invoke("StopShutter", New Object() {}))
        Catch e As WebException
            StopShutter = -1
        End Try
    End Function

    <XmlRpcMethod("getMinExposureTime")> Public Function getMinExposureTime(ByVal binMode As Integer) As Integer
        Try
            ' A reply that CInt cannot convert throws rather than returning -1, because only
            ' WebException is caught.
            getMinExposureTime = CInt(Invoke("getMinExposureTime", New Object() {binMode}))
        Catch e As WebException
            getMinExposureTime = -1
        End Try
    End Function

    <XmlRpcMethod("KeepAlive")> Public Function KeepAlive() As Integer
        Try
            KeepAlive = CInt(Invoke("KeepAlive", New Object() {}))
        Catch e As WebException
            KeepAlive = -1
        End Try
    End Function

    <XmlRpcMethod("getStatus")> Public Function getStatus() As Integer
        Try
            getStatus = CInt(Invoke("getStatus", New Object() {}))
        Catch e As WebException
            getStatus = -1
        End Try
    End Function

    <XmlRpcMethod("SetTriggerMode")> Public Function SetTriggerMode(ByVal triggerMode As String) As Integer
        Try
            SetTriggerMode = CInt(Invoke("SetTriggerMode", New Object() {triggerMode}))
        Catch e As WebException
            SetTriggerMode = -1
        End Try
    End Function

    <XmlRpcMethod("SetDivider")> Public Function SetDivider(ByVal divider As Integer) As Integer
        Try
            SetDivider = CInt(Invoke("SetDivider", New Object() {divider}))
        Catch e As WebException
            SetDivider = -1
        End Try
    End Function

    <XmlRpcMethod("SetMotorRate")> Public Function SetMotorRate(ByVal rate As Integer) As Integer
        Try
            SetMotorRate = CInt(Invoke("SetMotorRate", New Object() {rate}))
        Catch e As WebException
            SetMotorRate = -1
        End Try
    End Function


End Class
