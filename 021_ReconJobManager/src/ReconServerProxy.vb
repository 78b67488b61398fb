' Wraps a remote XML-RPC reconstruction server so callers can start, stop and query jobs through
' ordinary method calls. The constructor reads the server URL and port from the local machine
' registry, falls back to localhost port 8000, and sets the base client's timeout. Each method
' forwards its arguments to the remote method of the same name through Invoke and casts the reply.
' On a WebException a method returns a sentinel instead of throwing, so callers must check for -1,
' "-1", "unknown" or a one-element array holding -1.
Imports Microsoft.Win32

Public Class ReconServerProxy
    Inherits CookComputing.XmlRpc.XmlRpcClientProtocol 'gives us the ability to call functions on server

    'we need access to the port on which the reconstruction server exists
    'this information is stored in the registry
    Dim regVersion As RegistryKey
    Sub New()

        'get the url and port of the reconstruction server
        'get the registration key that contains the version #
        regVersion = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ReconServer", False)
        Dim sPort As String
        Dim URL As String
        Dim rServerURL As String
        If Not regVersion Is Nothing Then
            rServerURL = CType(regVersion.GetValue("Url"), String)
            sPort = CType(regVersion.GetValue("Port"), String)
            'close registry key
            regVersion.Close()
        End If
        ' In VB, Nothing compares equal to "", so a missing key or either missing value selects
        ' the default address.
        If rServerURL = "" Or sPort = "" Then
            URL = "http://localhost:8000"
        Else
            URL = rServerURL & ":" & sPort
        End If
        MyBase.Url = URL
        ' Milliseconds, so each remote call waits at most 10 seconds.
        MyBase.Timeout = 10000


    End Sub
    '/////API MODIFIER///////
    <CookComputing.XmlRpc.XmlRpcMethodAttribute("getServerVersion")> _
    Function getServerVersion() As String

        Try
            ' An array with upper bound -1 is empty, so the remote method receives no arguments.
            Return CType(MyBase.Invoke("getServerVersion", New System.Object(-1) {}), String)

        Catch e As System.Net.WebException

            ' Only WebException is caught; other exceptions reach the caller.
            Return "-1"

        End Try
    End Function


    '/////API MODIFIER/////
    <CookComputing.XmlRpc.XmlRpcMethodAttribute("stopReconstruction")> _
    Function stopReconstruction(ByVal jobID As Integer) As Integer

        Try
            Return CType(MyBase.Invoke("stopReconstruction", New System.Object() {jobID}), Integer)
        Catch e As System.Net.WebException
            Return -1
        End Try

    End Function


    '/////API MODIFIER/////
    <CookComputing.XmlRpc.XmlRpcMethodAttribute("startReconstruction")> _
    Function startReconstruction(ByVal cmdline As String) As Integer

        Try
            Return CType(MyBase.Invoke("startReconstruction", New System.Object() {cmdline}), Integer)
        Catch e As System.Net.WebException
            Return -1
        End Try

    End Function

    '/////API MODIFIER///////
    <CookComputing.XmlRpc.XmlRpcMethodAttribute("getErrorMessage")> _
    Function getErrorMessage() As String

        Try
            Return CType(MyBase.Invoke("getErrorMessage", New System.Object(-1) {}), String)

        Catch e As System.Net.WebException

            Return "-1"

        End Try
    End Function

    '/////API MODIFIER/////
    <CookComputing.XmlRpc.XmlRpcMethodAttribute("getImageSequenceMean")> _
    Function getImageSequenceMean(ByVal inspec As String, ByVal first As Integer, ByVal last As Integer) As Double

        Try
            Return CType(MyBase.Invoke("getImageSequenceMean", New System.Object() {inspec, first, last}), Double)
        Catch e As System.Net.WebException
            Return -1
        End Try


    End Function

    '/////API MODIFIER/////
    <CookComputing.XmlRpc.XmlRpcMethodAttribute("getJobETA")> _
    Function getJobETA(ByVal jobID As Integer) As String

        Try
            Return CType(MyBase.Invoke("getJobETA", New System.Object() {jobID}), String)
        Catch e As System.Net.WebException
            ' Unlike the other methods, a failed call here returns the text "unknown" rather than
            ' -1.
            Return "unknown"
        End Try

    End Function

    '/////API MODIFIER/////
    <CookComputing.XmlRpc.XmlRpcMethodAttribute("getJobStatus")> _
    Function getJobStatus(ByVal jobID As Integer) As System.Array

        Dim nRetVal As System.Array
        Try

            nRetVal = CType(MyBase.Invoke("getJobStatus", New System.Object() {jobID}), System.Array)
        Catch e As System.Net.WebException
            ' An upper bound of 0 gives a one-element array, so callers can still read element 0
            ' and find -1 there.
            nRetVal = New System.Object(0) {}
            nRetVal(0) = -1

        End Try
        Return nRetVal

    End Function
    '/////API MODIFIER/////
    <CookComputing.XmlRpc.XmlRpcMethodAttribute("getNetworkServerNum")> _
    Function getNetworkServerNum() As Integer

        Try
            Return CType(MyBase.Invoke("getNetworkServerNum", New System.Object(-1) {}), Integer)
        Catch e As System.Net.WebException
            Return -1
        End Try

    End Function

    '/////API MODIFIER/////
    <CookComputing.XmlRpc.XmlRpcMethodAttribute("getNetworkServerInfo")> _
    Function getNetworkServerInfo(ByVal index As Integer) As System.Array

        Dim nRetVal As System.Array
        Try

            nRetVal = CType(MyBase.Invoke("getNetworkServerInfo", New System.Object() {index}), System.Array)

        Catch e As System.Net.WebException

            ' Same sentinel as getJobStatus: a single element holding -1.
            nRetVal = New System.Object(0) {}
            nRetVal(0) = -1

        End Try
        Return nRetVal

    End Function

End Class
