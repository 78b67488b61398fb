' Client for an XML-RPC shutter server. The constructor takes the server URL from the registry,
' stores a local default there if none is set, and sets a ten-second timeout. Each method invokes
' the remote method of the same name with its arguments in order. A network failure becomes a
' return value of -1 instead of an exception, while other exception types still reach the caller.
Imports CookComputing.XmlRpc

Public Class ShutterServerProxy
    Inherits CookComputing.XmlRpc.XmlRpcClientProtocol

    Private regVersion As Microsoft.Win32.RegistryKey

    Public Sub New()
        MyBase.New()

        ' CreateSubKey opens the key with write access, creating it if absent, so a default URL
        ' can be saved back.
        regVersion = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\\GEMS\\ShutterServer")
        Dim sURL As String = regVersion.GetValue("ClientUrl")

        ' A missing value comes back as Nothing, which VB's string comparison treats as equal to
        ' an empty string, so both cases get the default.
        If sURL = "" Then
            sURL = "http://localhost:8100"
            regVersion.SetValue("ClientUrl", sURL)

        End If
        Me.Url = sURL

        ' The timeout is in milliseconds.
        Me.Timeout = 10000 'ten seconds

        regVersion.Close()
    End Sub

    <XmlRpcMethod("InitialShutter")> _
    Public Function InitialShutter() As Integer

        Dim iResults As Integer = 0

        Try
            ' New Object(-1) {} is an empty argument array, for a remote call that takes no
            ' parameters.
            iResults = Me.Invoke("InitialShutter", New Object(-1) {})
        Catch e As System.Net.WebException
            iResults = -1
        End Try 'try

        InitialShutter = iResults
    End Function 'InitialShutter

    <XmlRpcMethod("StartShutter")> _
    Public Function StartShutter(ByVal binMode As Integer, ByVal exposureTime As Double, ByVal numExpo As Integer) As Integer

        Dim iResults As Integer = 0

        Try
            ' The argument order must match the remote method's parameter order: bin mode,
            ' exposure time, then exposure count.
            iResults = Me.Invoke("StartShutter", New Object() {binMode, exposureTime, numExpo})
        Catch e As System.Net.WebException
            iResults = -1
        End Try 'try

        StartShutter = iResults
    End Function 'startshutter

    <XmlRpcMethod("StopShutter")> _
    Public Function StopShutter() As Integer

        Dim iResults As Integer = 0

        Try
            iResults = Me.Invoke("StopShutter", New Object(-1) {})
        Catch e As System.Net.WebException
            iResults = -1
        End Try 'try

        StopShutter = iResults
    End Function 'StopShutter

    <XmlRpcMethod("getMinExposureTime")> _
    Public Function getMinExposureTime(ByVal binMode As Integer) As Integer

        Try
            ' The remote result is returned as is. A server reply of -1 therefore looks the same
            ' to callers as a network failure.
            getMinExposureTime = Me.Invoke("getMinExposureTime", New Object() {binMode})
        Catch e As System.Net.WebException
            getMinExposureTime = -1
        End Try
    End Function 'getMinExposureTime

    <XmlRpcMethod("KeepAlive")> _
    Public Function KeepAlive() As Integer

        Try
            KeepAlive = Me.Invoke("KeepAlive", New Object(-1) {})
        Catch e As System.Net.WebException
            KeepAlive = -1
        End Try

    End Function 'keepAlive

    <XmlRpcMethod("getStatus")> _
    Public Function getStatus() As Integer

        Try
            getStatus = Me.Invoke("getStatus", New Object(-1) {})
        Catch e As System.Net.WebException
            getStatus = -1
        End Try
    End Function 'getStatus

    <XmlRpcMethod("SetTriggerMode")> _
    Public Function SetTriggerMode(ByVal triggerMode As String) As Integer

        Try
            ' The trigger mode is sent as a string and is passed through without checks.
            SetTriggerMode = Me.Invoke("SetTriggerMode", New Object() {triggerMode})
        Catch e As System.Net.WebException
            SetTriggerMode = -1
        End Try
    End Function 'SetTriggerMode

    <XmlRpcMethod("SetDivider")> _
    Public Function SetDivider(ByVal divider As Integer) As Integer
        Try
            SetDivider = Me.Invoke("SetDivider", New Object() {divider})
        Catch e As System.Net.WebException
            SetDivider = -1
        End Try
    End Function 'SetDivider


    <XmlRpcMethod("SetMotorRate")> _
    Public Function SetMotorRate(ByVal rate As Integer) As Integer
        Try
            SetMotorRate = Me.Invoke("SetMotorRate", New Object() {rate})
        Catch e As System.Net.WebException
            SetMotorRate = -1
        End Try

    End Function


End Class 'ShutterServerProxy
