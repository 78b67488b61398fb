' Wraps a remote XML-RPC reconstruction server in typed methods, each of which passes its remote
' method name and arguments to Invoke and casts the reply. The constructor reads the server
' address from the local machine registry, falls back to localhost port 8000, and sets a 10-second
' timeout used by every call. A WebException in any call is caught and turned into a sentinel: -1,
' "-1", "unknown", or a one-element array holding -1. Other exceptions, including failed casts of
' the reply, still reach the caller.
Imports CookComputing.XmlRpc

Public Class ReconServerProxy : Inherits XmlRpcClientProtocol

    Private regVersion As Microsoft.Win32.RegistryKey

    Public Sub New()
        Dim reconUrl As String
        Dim reconPort As String
        Dim reconFinalUrl As String
        ' The key is opened read-only and comes back as Nothing when it is absent, which leads to
        ' the default address.
        regVersion = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ReconServer", False)
        If regVersion Is Nothing Then
            reconUrl = ""
            reconPort = ""
        Else
            ' CStr of a missing value gives an empty string, so a key with only one of the two
            ' values also falls back to the default.
            reconUrl = CStr(regVersion.GetValue("Url"))
            reconPort = CStr(regVersion.GetValue("Port"))
            regVersion.Close()
        End If

        ' The default is used when either part is empty.
        If reconUrl = "" Or reconPort = "" Then
            reconFinalUrl = "http://localhost:8000"
        Else
            reconFinalUrl = reconUrl & ":" & reconPort
        End If
        Url = reconFinalUrl
        Timeout = 10000
    End Sub

    <XmlRpcMethodAttribute("getServerVersion")> _
    Public Function getServerVersion() As String
        Dim retVal As String
        Try
            retVal = CStr(Invoke("getServerVersion", New Object() {}))
        Catch ews As System.Net.WebException
            ' Callers recognise a failed call by the text "-1", not by an exception.
            retVal = "-1"
        End Try
        Return retVal
    End Function
    <XmlRpcMethodAttribute("stopReconstruction")> _
    Public Function stopReconstruction(ByVal jobID As Integer) As Integer
        Dim retVal As Integer
        Try
            retVal = CInt(Invoke("stopReconstruction", New Object() {jobID}))
        Catch ews As System.Net.WebException
            retVal = -1
        End Try
        Return retVal
    End Function
    <XmlRpcMethodAttribute("startReconstruction")> _
    Public Function startReconstruction(ByVal cmdline As String) As Integer
        Dim retVal As Integer
        Try
            retVal = CInt(Invoke("startReconstruction", New Object() {cmdline}))
        Catch ews As System.Net.WebException
            retVal = -1
        End Try
        Return retVal
    End Function
    <XmlRpcMethodAttribute("getErrorMessage")> _
    Public Function getErrorMessage() As String
        Dim retVal As String
        Try
            retVal = CStr(Invoke("getErrorMessage", New Object() {}))
        Catch ews As System.Net.WebException
            retVal = "-1"
        End Try
        Return retVal
    End Function
    <XmlRpcMethodAttribute("getImageSequenceMean")> _
    Public Function getImageSequenceMean(ByVal inspec As String, ByVal first As Integer, ByVal last As Integer) As Double
        Dim retVal As Double
        Try
            retVal = CDbl(Invoke("getImageSequenceMean", New Object() {inspec, first, last}))
        Catch ews As System.Net.WebException
            retVal = -1
        End Try
        Return retVal
    End Function

    <XmlRpcMethodAttribute("getJobETA")> _
    Public Function getJobETA(ByVal jobID As Integer) As String
        Dim retVal As String
        Try
            retVal = CStr(Invoke("getJobETA", New Object() {jobID}))
        Catch ews As System.Net.WebException
            ' On failure this returns the text "unknown" rather than "-1", unlike the other string
            ' calls.
            retVal = "unknown"
        End Try
        Return retVal
    End Function

    <XmlRpcMethodAttribute("getJobStatus")> _
    Public Function getJobStatus(ByVal jobID As Integer) As Array
        Dim retVal As Array
        Try
            ' If the server replies with something that is not an array, CType throws
            ' InvalidCastException, which this handler does not catch.
            retVal = CType(Invoke("getJobStatus", New Object() {jobID}), Array)
        Catch ews As System.Net.WebException
            ' The failure value is a one-element Integer array holding -1, so callers must check
            ' element 0 to tell it apart from a real status.
            retVal = (Array.CreateInstance(GetType(Integer), 1))
            retVal(0) = -1
        End Try
        Return retVal
    End Function
    <XmlRpcMethodAttribute("getNetworkServerNum")> _
    Public Function getNetworkServerNum() As Integer
        Dim retVal As Integer
        Try
            retVal = CInt(Invoke("getNetworkServerNum", New Object() {}))
        Catch ews As System.Net.WebException
            retVal = -1
        End Try
        Return retVal
    End Function
    <XmlRpcMethodAttribute("getNetworkServerInfo")> _
    Public Function getNetworkServerInfo(ByVal index As Integer) As Array
        Dim retVal As Array
        Try
            retVal = CType(Invoke("getNetworkServerInfo", New Object() {index}), Array)
        Catch ews As System.Net.WebException
            ' Failure uses the same one-element -1 array as getJobStatus.
            retVal = (Array.CreateInstance(GetType(Integer), 1))
            retVal(0) = -1
        End Try
        Return retVal
    End Function

End Class
