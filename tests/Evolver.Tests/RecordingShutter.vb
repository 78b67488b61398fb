Imports System.Net
Imports System.Text.RegularExpressions

' A shutter server for the tests that look at what the program asks of it: it answers every
' XML-RPC call on a free localhost port with an int (getMinExposureTime: the minimum it was given;
' other calls: 1) and keeps the calls as "method(arg,...)".
Public Class RecordingShutter
    Implements IDisposable

    Public ReadOnly Url As String
    Public ReadOnly Calls As New List(Of String)
    Private ReadOnly mListener As New HttpListener()
    Private ReadOnly mMinExposure As Integer

    Public Sub New(ByVal minExposure As Integer)
        mMinExposure = minExposure
        ' Binding a listener to port 0 makes the OS pick a free loopback port; it is stopped right
        ' away so the HttpListener can take that port.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Url = "http://localhost:" & port & "/"
        mListener.Prefixes.Add(Url)
        mListener.Start()
        ' Only one accept is pending at a time; Answer starts the next one.
        mListener.BeginGetContext(AddressOf Answer, Nothing)
    End Sub

    Private Sub Answer(ByVal result As IAsyncResult)
        Dim context As HttpListenerContext
        Try
            ' Once Dispose closes the listener, EndGetContext throws, and returning here ends the
            ' accept chain.
            context = mListener.EndGetContext(result)
            mListener.BeginGetContext(AddressOf Answer, Nothing)
        Catch
            Return
        End Try
        Dim body As String = New IO.StreamReader(context.Request.InputStream).ReadToEnd()
        Dim method As String = Regex.Match(body, "<methodName>(.*?)</methodName>").Groups(1).Value
        Dim args As New List(Of String)
        ' Each value's text is taken with one optional type tag stripped, so
        ' <value><int>2</int></value> becomes "2" and the call is recorded as
        ' "getMinExposureTime(2)".
        For Each m As Match In Regex.Matches(body, "<value>(?:<\w+>)?([^<]*)(?:</\w+>)?</value>")
            args.Add(m.Groups(1).Value)
        Next
        ' Answer runs on listener callback threads while a test reads the list through Called, so
        ' both lock it.
        SyncLock Calls
            Calls.Add(method & "(" & String.Join(",", args) & ")")
        End SyncLock
        ' For example, a shutter built with 200 answers 200 to getMinExposureTime and 1 to every
        ' other call.
        Dim value As Integer = If(method = "getMinExposureTime", mMinExposure, 1)
        Dim reply As Byte() = Text.Encoding.UTF8.GetBytes("<?xml version=""1.0""?><methodResponse><params><param><value><int>" & value & "</int></value></param></params></methodResponse>")
        context.Response.ContentType = "text/xml"
        context.Response.ContentLength64 = reply.Length
        context.Response.OutputStream.Write(reply, 0, reply.Length)
        context.Response.Close()
    End Sub

    ''' <summary>
    ''' Matches by prefix, so "KeepAlive(" is true whatever arguments were sent.
    ''' </summary>
    Public Function Called(ByVal prefix As String) As Boolean
        SyncLock Calls
            Return Calls.Any(Function(c) c.StartsWith(prefix))
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        mListener.Close()
    End Sub
End Class
