Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.IO
Imports System.Text
''' <summary>
''' Writes time-stamped lines to a file in the registry LogDirectory, and can also send each entry
''' as a UDP datagram to a port on 127.0.0.1.
''' </summary>
Public Class GEMSLogging

    Private m_LogFile As StreamWriter
    Private m_fullPath As String
    Private m_bPersistent As Boolean = False
    Private m_bKeepFileOpen As Boolean = True

    Private m_strBeginTime As String

    Private Const m_MinDiskSpace As Long = 1000000

    Private bLogToPort As Boolean = False
    Private iPort As Integer = -1
    Private EPhost As IPEndPoint
    Private socket As Socket

    ''' <summary>
    ''' CreateLogFile: creates sets the internal member holding the name of the log file.
    ''' </summary>
    Public Sub New(ByVal logFileName As String, Optional ByVal bPersistent As Boolean = False, Optional ByVal bKeepFileOpen As Boolean = True)
        Dim objReg As RegistryKey
        Dim sTime As Date
        m_LogFile = Nothing
        sTime = Now()
        m_bPersistent = bPersistent
        m_bKeepFileOpen = bKeepFileOpen
        ' Session start time, added to every entry. The hour is not padded but minutes and seconds
        ' are, so 9:05:07 gives "9:05:07".
        m_strBeginTime = sTime.Hour

        If sTime.Minute < 10 Then
            m_strBeginTime = m_strBeginTime & ":0" & CStr(sTime.Minute)
        Else
            m_strBeginTime = m_strBeginTime & ":" & CStr(sTime.Minute)
        End If

        If sTime.Second < 10 Then
            m_strBeginTime = m_strBeginTime & ":0" & CStr(sTime.Second)
        Else
            m_strBeginTime = m_strBeginTime & ":" & CStr(sTime.Second)
        End If

        ' If the key is missing, objReg is Nothing and GetValue throws; the Catch leaves port
        ' logging off.
        Try
            objReg = Registry.LocalMachine.OpenSubKey("SOFTWARE\GEMS\Acquisition")
            'Get the port to send logs on
            iPort = CInt(objReg.GetValue("LogPort", "-1"))
            objReg.Close()
            ' -1, the default when LogPort is absent, means no datagrams are sent.
            If iPort <> -1 Then
                bLogToPort = True
                EPhost = New IPEndPoint(IPAddress.Loopback, iPort)
                socket = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
            End If
        Catch e As Exception
        End Try

        Try
            objReg = Registry.LocalMachine.OpenSubKey("SOFTWARE\GEMS\Acquisition")
            'Get the path for the logfiles
            m_fullPath = CStr(objReg.GetValue("LogDirectory", "")).Trim
            objReg.Close()
            If m_fullPath.Length = 0 Then
                Exit Sub
            End If

            ' GetFreeSpace throws on an unreadable path, and the outer Catch then leaves logging
            ' off.
            If GetFreeSpace(Directory.GetDirectoryRoot(m_fullPath)) < m_MinDiskSpace Then
                'Log file disabled
                Exit Sub
            End If

            If Directory.Exists(m_fullPath) = False Then
                Directory.CreateDirectory(m_fullPath)
            End If

            If bPersistent Then
                'Persistent logs have an arching story line
                logFileName = "Persistent\" & logFileName
                Directory.CreateDirectory(Path.Combine(m_fullPath, "Persistent"))
            End If

            'full path plus file
            m_fullPath = Path.Combine(m_fullPath, logFileName)

            ' Each session overwrites the single "~" backup, and then the new StreamWriter empties
            ' the file.
            If bPersistent = False And File.Exists(m_fullPath) Then
                'Backup this protocol log
                File.Copy(m_fullPath, m_fullPath & "~", True)
            End If


            If bPersistent = False Then
                m_LogFile = New StreamWriter(m_fullPath)
            ElseIf bPersistent AndAlso OpenLogFileAppend(m_fullPath) = False Then
                'something went wrong
                m_LogFile = Nothing
                Exit Sub
            End If

            'Write a blank line  & begin message here
            WriteBlankLine() 'Write a blank line to distinguish the effects of this user initiated app. session
            Write("Log_opened") 'Record the fact that the app was started
            ' In this mode the file stays closed between entries, and Write reopens it for each
            ' line.
            If bPersistent And bKeepFileOpen = False Then
                'Close the log file now if we are only going to open it while recording
                m_LogFile.Close()
                m_LogFile = Nothing
            End If


        Catch
            ' Any failure leaves m_LogFile as Nothing, so Write only writes if the persistent
            ' reopen-per-entry mode is set.
            m_LogFile = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Write the text to the log file if the file was successfully opened.
    ''' </summary>
    Public Sub Write(ByVal entry As String, Optional ByVal blankLines As Integer = 0)
        ' Line format is year-MM-dd H:mm:ss (start time), a tab, then the entry; blankLines adds
        ' empty lines after it.
        Dim t As Integer
        Dim outString As String
        Dim sTime As Date
        Dim sendBuf() As Byte
        sTime = Now()
        outString = sTime.Year
        If sTime.Month < 10 Then
            outString = outString & "-0" & CStr(sTime.Month)
        Else
            outString = outString & "-" & CStr(sTime.Month)
        End If
        If sTime.Day < 10 Then
            outString = outString & "-0" & CStr(sTime.Day) & " " & CStr(sTime.Hour)
        Else
            outString = outString & "-" & CStr(sTime.Day) & " " & CStr(sTime.Hour)
        End If

        If sTime.Minute < 10 Then
            outString = outString & ":0" & CStr(sTime.Minute)
        Else
            outString = outString & ":" & CStr(sTime.Minute)
        End If

        If sTime.Second < 10 Then
            outString = outString & ":0" & CStr(sTime.Second)
        Else
            outString = outString & ":" & CStr(sTime.Second)
        End If

        outString = outString & " (" & m_strBeginTime & ")" & vbTab

        If IsNothing(m_LogFile) = False Then

            ' Free space is checked on the root of the log path before every entry, and below
            ' 1,000,000 bytes entries are dropped silently.
            If GetFreeSpace(Directory.GetDirectoryRoot(m_fullPath)) < m_MinDiskSpace Then
                'We are running low on disk space, do not write to logs anymore
                Exit Sub
            End If

            m_LogFile.WriteLine(outString & entry)

            If bLogToPort Then
                ' Only the entry text is sent, without the timestamp; ASCII encoding turns
                ' non-ASCII characters into '?'.
                sendBuf = Encoding.ASCII.GetBytes(entry)
                socket.SendTo(sendBuf, EPhost)
            End If

            For t = 1 To blankLines
                m_LogFile.WriteLine("")
            Next

            ' Flushing after each entry keeps written lines on disk if the process ends.
            m_LogFile.Flush()

        ElseIf (m_bPersistent And m_bKeepFileOpen = False) Then
            If OpenLogFileAppend(m_fullPath) Then
                m_LogFile.WriteLine(outString & entry)
                m_LogFile.Close()
                m_LogFile = Nothing
            End If
        End If


    End Sub

    ''' <summary>
    ''' Write the blank lines to the log file if the file was successfully opened.
    ''' </summary>
    ''' <remarks>This is to distinguish the effects of this user initiated app. session</remarks>
    Public Sub WriteBlankLine(Optional ByVal blankLines As Integer = 1)
        If IsNothing(m_LogFile) = False Then
            If GetFreeSpace(Directory.GetDirectoryRoot(m_fullPath)) < m_MinDiskSpace Then
                Exit Sub
            End If

            For i As Integer = 1 To blankLines
                m_LogFile.WriteLine("")
            Next
            m_LogFile.Flush()

        ElseIf (m_bPersistent And m_bKeepFileOpen = False) Then
            If OpenLogFileAppend(m_fullPath) Then
                m_LogFile.WriteLine("")
                m_LogFile.Close()
                m_LogFile = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' Tries up to 20 times, 100 ms apart (about 2 s). On Error Resume Next skips a failed open, so
    ''' m_LogFile keeps its old value. FileShare.Read lets other programs read the log while it is
    ''' open.
    ''' </summary>
    Private Function OpenLogFileAppend(ByVal path As String) As Boolean
        On Error Resume Next
        Dim retries As Integer
        For retries = 1 To 20
            m_LogFile = New StreamWriter(File.Open(m_fullPath, FileMode.Append, FileAccess.Write, FileShare.Read))
            If IsNothing(m_LogFile) = False Then Return True
            System.Threading.Thread.Sleep(100)
        Next

        Return False

    End Function

    Private Declare Function GetDiskFreeSpaceEx Lib "kernel32" Alias "GetDiskFreeSpaceExA" (ByVal lpDirectoryName As String, ByRef lpFreeBytesAvailableToCaller As Long, ByRef lpTotalNumberOfBytes As Long, ByRef lpTotalNumberOfFreeBytes As Long) As Integer

    ''' <summary>
    ''' Returns the total free bytes on the volume, not the caller's quota, and throws when the call
    ''' fails.
    ''' </summary>
    Public Function GetFreeSpace(ByVal drive As String) As Long
        Dim lpFree As Long
        Dim lpTotal As Long
        Dim lpFreeToCaller As Long
        Dim lngReturn As Long

        lngReturn = GetDiskFreeSpaceEx(drive, lpFreeToCaller, lpTotal, lpFree)
        If lngReturn > 0 Then
            GetFreeSpace = lpFree
        Else
            Throw New Exception("Invalid or unreadable drive.")
        End If
    End Function

End Class
