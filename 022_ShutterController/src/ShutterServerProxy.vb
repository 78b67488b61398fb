Imports CookComputing.XmlRpc
Imports Microsoft.Win32

Public Class ShutterServerProxy
    Inherits XmlRpcClientProtocol

    Dim regVersion As RegistryKey
    Public Sub New()
        Dim appName As String

        Try
            ' The key is opened writable so the default URL can be saved; without permission
            ' regVersion stays Nothing and the URL falls back without being stored.
            regVersion = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ShutterServer", True)
        Catch eSec As System.Security.SecurityException
            regVersion = Nothing
        Catch eAccess As UnauthorizedAccessException
            regVersion = Nothing
        End Try
        If regVersion Is Nothing Then
            appName = ""
        Else
            ' A missing value gives Nothing, which VB compares as equal to "", so it also takes
            ' the default branch below.
            appName = regVersion.GetValue("ClientUrl")
        End If
        If appName = "" Then
            appName = "http://localhost:8100"
            If regVersion IsNot Nothing Then regVersion.SetValue("ClientUrl", appName)
        End If
        Me.Url = appName
        ' Ten seconds per call; a timed-out request raises WebException and is reported as -1.
        Me.Timeout = 10000
        If regVersion IsNot Nothing Then regVersion.Close()
    End Sub

    <XmlRpcMethod("InitialShutter")> _
    Public Function InitialShutter() As Integer
        Dim result As Integer = 0
        Try
            ' The returned Object is converted to Integer implicitly; exceptions other than
            ' WebException, such as server faults, reach the caller.
            result = Me.Invoke("InitialShutter")
        Catch eWeb As System.Net.WebException
            result = -1
        End Try
        Return result
    End Function
    <XmlRpcMethod("StartShutter")> _
    Public Function StartShutter(ByVal binMode As Integer, ByVal exposureTime As Double, ByVal numExpo As Integer) As Integer
        Dim result As Integer = 0
        Try
            ' Arguments are sent positionally, so their order must match the server's signature.
            result = Me.Invoke("StartShutter", binMode, exposureTime, numExpo)
        Catch eWeb As System.Net.WebException
            result = -1
        End Try
        Return result
    End Function
    <XmlRpcMethod("StopShutter")> _
    Public Function StopShutter() As Integer
        Dim result As Integer = 0
        Try
            result = Me.Invoke("StopShutter")
        Catch eWeb As System.Net.WebException
            result = -1
        End Try
        Return result
    End Function
    <XmlRpcMethod("getMinExposureTime")> _
    Public Function getMinExposureTime(ByVal binMode As Integer) As Integer
        Try
            ' Same mapping as above, but returns directly instead of through a local.
            Return Me.Invoke("getMinExposureTime", binMode)
        Catch eWeb As System.Net.WebException
            Return -1
        End Try
    End Function
    <XmlRpcMethod("KeepAlive")> _
    Public Function KeepAlive() As Integer
        Try
            Return Me.Invoke("KeepAlive")
        Catch eWeb As System.Net.WebException
            Return -1
        End Try
    End Function
    <XmlRpcMethod("getStatus")> _
    Public Function getStatus() As Integer
        Try
            Return Me.Invoke("getStatus")
        Catch eWeb As System.Net.WebException
            Return -1
        End Try
    End Function
    <XmlRpcMethod("SetTriggerMode")> _
    Public Function SetTriggerMode(ByVal triggerMode As String) As Integer
        Try
            Return Me.Invoke("SetTriggerMode", triggerMode)
        Catch eWeb As System.Net.WebException
            Return -1
        End Try
    End Function
    <XmlRpcMethod("SetDivider")> _
    Public Function SetDivider(ByVal divider As Integer) As Integer
        Try
            Return Me.Invoke("SetDivider", divider)
        Catch eWeb As System.Net.WebException
            Return -1
        End Try
    End Function
    <XmlRpcMethod("SetMotorRate")> _
    Public Function SetMotorRate(ByVal rate As Integer) As Integer
        Try
            Return Me.Invoke("SetMotorRate", rate)
        Catch eWeb As System.Net.WebException
            Return -1
        End Try
    End Function
End Class
