Option Strict Off
Option Explicit On
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Writes timestamped entries to a file in the registry's LogDirectory and can echo each one as a
''' UDP datagram to this machine. If no file could be opened, every write is skipped, including the
''' UDP echo.
''' </summary>
Public Class GEMSLogging

    Private m_LogFile As System.IO.StreamWriter
    Private m_fullPath As String
    ''' <summary>
    ''' One million bytes of free space; below this the log is neither created nor written.
    ''' </summary>
    Private Const m_MinDiskSpace As Int64 = 1000000

    Private bLogToPort As Boolean = False
    Private iPort As Integer = -1 'a value of -1 disables logging to a port
    Private EPhost As System.Net.IPEndPoint
    Private logSocket As Socket

    ''' <summary>
    ''' Returns nonzero on success; the outputs are caller-available free bytes, total bytes and
    ''' total free bytes, in that order.
    ''' </summary>
    Private Declare Function GetDiskFreeSpaceEx _
                Lib "kernel32" Alias "GetDiskFreeSpaceExA" _
                (ByVal lpDirectoryName As String, _
                ByRef lpFreeBytesAvailableToCaller As Long, _
                ByRef lpTotalNumberOfBytes As Long, _
                ByRef lpTotalNumberOfFreeBytes As Long) _
                As Integer

    'Constructor:  creates the log in the directory named in the registry, keeping a copy of the previous log.
    Public Sub New(ByVal logFileName As String)
        'Determine the port that log entries are also sent to, if possible
        Try
            Dim RegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\GEMS\Acquisition")
            ' A missing key or a non-numeric value ends in the Catch with iPort still -1, so port
            ' logging stays off.
            iPort = RegKey.GetValue("LogPort", "-1")
            RegKey.Close()

            If iPort <> -1 Then
                bLogToPort = True
                ' Loopback only, so echoed entries never leave this machine.
                EPhost = New IPEndPoint(IPAddress.Loopback, iPort)
                logSocket = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
            End If

        Catch ex As Exception
            'The registry could not be read
        End Try

        'Determine where to save the log, if possible
        Try
            Dim RegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\GEMS\Acquisition")
            m_fullPath = CType(RegKey.GetValue("LogDirectory", ""), String).Trim
            RegKey.Close()

            'Don't complain if no path is present in the registry
            If m_fullPath.Length = 0 Then Exit Sub

            'If there's not enough free space, don't create the log file
            If Me.GetFreeSpace(System.IO.Directory.GetDirectoryRoot(m_fullPath)) < m_MinDiskSpace Then Exit Sub

            'Create the directory if it doesn't exist
            If Not System.IO.Directory.Exists(m_fullPath) Then
                System.IO.Directory.CreateDirectory(m_fullPath)
            End If

            'Add the file name to the path for future reference
            m_fullPath = System.IO.Path.Combine(m_fullPath, logFileName)

            'Copy the previous log file here before the new one is created
            If System.IO.File.Exists(m_fullPath) Then
                ' Overwrites any earlier copy, so only one previous log is kept, named with a
                ' trailing "~".
                System.IO.File.Copy(m_fullPath, m_fullPath & "~", True)
            End If

            'Create the new log file
            m_LogFile = New System.IO.StreamWriter(m_fullPath)
            Write("Log opened on " & Now.ToLongDateString)
            Write("")

        Catch ex As Exception
            m_LogFile = Nothing   'pretend we haven't been given a log file
        End Try
    End Sub

    Public Sub Write(ByVal entry As String, Optional ByVal blankLines As Integer = 0)
        Dim i As Integer

        'Only write to the log file if the log file is available
        If m_LogFile IsNot Nothing Then

            'If the physical disk drive with this log file is full, don't try to write to the log file...
            'just forget about writing to the log file
            If Me.GetFreeSpace(System.IO.Directory.GetDirectoryRoot(m_fullPath)) < m_MinDiskSpace Then Exit Sub

            'Include a time stamp with each log entry
            Dim outstring As String = Now.ToLongTimeString & ":  " & entry
            m_LogFile.WriteLine(outstring)

            If bLogToPort = True Then
                Dim outbytes As Byte()
                ' Encoding.ASCII turns characters outside ASCII into "?".
                outbytes = Encoding.ASCII.GetBytes(outstring)
                logSocket.SendTo(outbytes, EPhost)
            End If

            ' Zero or a negative count writes no blank lines; blank lines never go to the port.
            For i = 1 To blankLines
                m_LogFile.WriteLine("")
            Next

            ' Flushed after every entry so the file is complete up to the last call.
            m_LogFile.Flush()
        End If
    End Sub

    Public Sub WriteBlankLine(Optional ByVal blankLines As Integer = 1)
        'Only write to the log file if the log file is available
        If m_LogFile IsNot Nothing Then

            'If the physical disk drive with this log file is full, don't try to write to the log file...
            'just forget about writing to the log file
            If Me.GetFreeSpace(System.IO.Directory.GetDirectoryRoot(m_fullPath)) < m_MinDiskSpace Then Exit Sub

            Dim j As Integer
            For j = 1 To blankLines
                m_LogFile.WriteLine("")
            Next
            m_LogFile.Flush()
        End If
    End Sub

    ''' <summary>
    ''' Returns total free bytes rather than the caller-available figure, and throws when the call
    ''' fails.
    ''' </summary>
    Public Function GetFreeSpace(ByVal drive As String) As Long
        ' Returns a drive's available free space on the drive
        Dim i As Long
        Dim qTotal As Long, qTotalFree As Long, qFree As Long
        i = GetDiskFreeSpaceEx(drive, qFree, qTotal, qTotalFree)
        If i > 0 Then
            Return qTotalFree
        Else
            Throw New Exception("Invalid or unreadable drive.")
        End If
    End Function

End Class
