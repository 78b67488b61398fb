' Timestamped text logger that can also echo entries over UDP. The constructor reads a log
' directory and an optional port from the local-machine registry. A non-persistent log replaces
' the previous run's file and keeps it as a copy ending in ~. A persistent log lives in a
' Persistent subfolder and is appended to, either through one writer held open or by reopening and
' closing the file on every Write and WriteBlankLine. Writing stops while the log drive has fewer
' than 1,000,000 free bytes.
Imports System.IO
Imports Microsoft.Win32

Public Class WELVIVEXLogging
    Private m_LogFile As System.IO.StreamWriter
    Private m_fullPath As String
    Private m_bPersistent As Boolean = False
    Private m_bKeepFileOpen As Boolean = True
    Private m_strBeginTime As String
    Private Const m_MinDiskSpace As Long = 1000000
    ''' <summary>
    ''' Set only when the registry gives a port other than -1. Each Write then also sends the bare
    ''' entry, without a timestamp, as ASCII in one UDP datagram to that port on loopback.
    ''' </summary>
    Dim bLogToPort As Boolean = False
    Dim iPort As Integer = -1
    Dim EPhost As System.Net.IPEndPoint
    Dim socket As System.Net.Sockets.Socket

    Public Sub New(ByVal logFileName As String, Optional ByVal bPersistent As Boolean = False, Optional ByVal bKeepFileOpen As Boolean = True)
        Dim key As RegistryKey

        m_LogFile = Nothing

        Dim dtNow As Date
        dtNow = Now
        m_bPersistent = bPersistent
        m_bKeepFileOpen = bKeepFileOpen

        ' The creation time goes in parentheses on every line, so entries from separate runs in
        ' one appended file can be told apart.
        m_strBeginTime = String.Format("{0:00}:{1:00}:{2:00}", dtNow.Hour, dtNow.Minute, dtNow.Second)

        ' A missing key or a value that does not convert to Integer throws and is caught, which
        ' leaves iPort at -1 and the UDP echo off.
        Try
            key = Registry.LocalMachine.OpenSubKey("SOFTWARE\GEMS\Acquisition")
            iPort = key.GetValue("LogPort", "-1")
            key.Close()
            If iPort <> -1 Then
                bLogToPort = True
                EPhost = New System.Net.IPEndPoint(System.Net.IPAddress.Loopback, iPort)
                socket = New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, _
                                System.Net.Sockets.SocketType.Dgram, _
                                System.Net.Sockets.ProtocolType.Udp)
            End If
        Catch ex As Exception
            'do nothing
        End Try

        Try
            key = Registry.LocalMachine.OpenSubKey("SOFTWARE\GEMS\Acquisition")
            m_fullPath = CStr(key.GetValue("LogDirectory", "")).Trim
            key.Close()
            ' With an empty directory value, or less free space than the minimum on that drive's
            ' root, the constructor returns with no file opened.
            If m_fullPath.Length = 0 Then Return
            If GetFreeSpace(System.IO.Directory.GetDirectoryRoot(m_fullPath)) < m_MinDiskSpace Then Return
            If bPersistent Then
                m_fullPath &= "\Persistent"
            End If

            If Not System.IO.Directory.Exists(m_fullPath) Then
                System.IO.Directory.CreateDirectory(m_fullPath)
            End If
            m_fullPath = System.IO.Path.Combine(m_fullPath, logFileName)
            ' The last run's file is copied beside it with ~ appended, overwriting the older copy,
            ' so one previous run is kept.
            If Not bPersistent And IO.File.Exists(m_fullPath) Then
                System.IO.File.Copy(m_fullPath, m_fullPath & "~", True)
            End If

            ' A persistent log that is not kept open opens nothing here. The two writes below
            ' therefore take their reopen-and-close branch.
            If Not bPersistent Then
                m_LogFile = New IO.StreamWriter(m_fullPath) 'create a new log file
            ElseIf bPersistent And bKeepFileOpen Then
                If Not OpenLogFileAppend(m_fullPath) Then
                    m_LogFile = Nothing
                    Return
                End If
            End If

            WriteBlankLine()
            Write("Log_Opened")

            If bPersistent And Not bKeepFileOpen Then
                m_LogFile.Close()
                m_LogFile = Nothing
            End If
        Catch
            m_LogFile = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Example line: an entry at 09:05:03 in a log begun at 09:00:00 reads "date 09:05:03
    ''' (09:00:00)", then a tab, then the entry. Free space is checked again on every write, so
    ''' logging stops when the drive fills and resumes when space returns.
    ''' </summary>
    Public Sub Write(ByVal entry As String, Optional ByVal blankLines As Integer = 0)
        Dim dtNow As Date
        dtNow = Now
        Dim indx As Integer
        Dim strOut As String
        strOut = String.Format("{0:####}-{1:00}-{2:00} ", dtNow.Year, dtNow.Month, dtNow.Day) & _
                String.Format("{0:00}:{1:00}:{2:00} ", dtNow.Hour, dtNow.Minute, dtNow.Second) & _
                "(" & m_strBeginTime & ")" & vbTab
        If Not m_LogFile Is Nothing Then

            If GetFreeSpace(System.IO.Directory.GetDirectoryRoot(m_fullPath)) < m_MinDiskSpace Then Return

            m_LogFile.WriteLine(strOut & entry)

            If bLogToPort Then
                Dim sendBuff() As Byte
                sendBuff = System.Text.Encoding.ASCII.GetBytes(entry)
                socket.SendTo(sendBuff, EPhost)
            End If

            For indx = 1 To blankLines
                m_LogFile.WriteLine("")
            Next
            ' Every entry reaches the file at once, so the log is complete up to the last call
            ' even if the writer is never closed.
            m_LogFile.Flush() ' Update the underlying file
        ElseIf m_bPersistent And Not m_bKeepFileOpen Then
            If Not OpenLogFileAppend(m_fullPath) Then Return

            m_LogFile.WriteLine(strOut & entry)
            m_LogFile.Close()
            m_LogFile = Nothing
        End If
    End Sub

    Public Sub WriteBlankLine(Optional ByVal blankLines As Integer = 1)
        If Not m_LogFile Is Nothing Then
            'Check for available disk space.  Return if disk space is allready compromised.
            If GetFreeSpace(System.IO.Directory.GetDirectoryRoot(m_fullPath)) < m_MinDiskSpace Then Return
            Dim indx As Integer
            For indx = 1 To blankLines
                m_LogFile.WriteLine("")
            Next
            m_LogFile.Flush() ' Update the underlying file
        ElseIf m_bPersistent And Not m_bKeepFileOpen Then
            If Not OpenLogFileAppend(m_fullPath) Then Return
            m_LogFile.WriteLine("")
            m_LogFile.Close()
            m_LogFile = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Tries up to 20 times, 100 ms apart (about two seconds), to open for appending with writes
    ''' from this process and reads shared. A failed open leaves m_LogFile unchanged because errors
    ''' are ignored. It opens m_fullPath; every caller passes that same value as path.
    ''' </summary>
    Private Function OpenLogFileAppend(ByVal path As String) As Boolean
        'Repeating the attempt is due to a known drdware bug in the Image Server.  The HDD has been replace but this bug might return.
        On Error Resume Next
        Dim iAttempt As Integer
        Dim bFileOpen As Boolean = False
        For iAttempt = 1 To 20 'try to open the log file for 2 seconds. The gems_hrcomm is currently hogging the file handle.
            m_LogFile = New IO.StreamWriter(System.IO.File.Open(m_fullPath, FileMode.Append, _
              FileAccess.Write, FileShare.Read))
            If Not m_LogFile Is Nothing Then
                Return True
            End If
            System.Threading.Thread.Sleep(100)
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the volume's total free bytes, not the amount available to the caller under quotas.
    ''' A zero result from the API throws, for example for a drive that cannot be read.
    ''' </summary>
    Public Function GetFreeSpace(ByVal drive As String) As Long
        Dim r As Long
        Dim qFree As Long, qTotal As Long, qTotalFree As Long

        r = GetDiskFreeSpaceEx(drive, qFree, qTotal, qTotalFree)
        If r > 0 Then
            GetFreeSpace = qTotalFree
        Else
            Throw New Exception("Invalid or unreadable drive.")
        End If
    End Function

    ''' <summary>
    ''' ANSI entry point. The ByRef Long arguments receive 64-bit byte counts, and a nonzero result
    ''' means success.
    ''' </summary>
    Private Declare Function GetDiskFreeSpaceEx Lib "kernel32" Alias "GetDiskFreeSpaceExA" ( _
                ByVal lpDirectoryName As String, _
                ByRef lpFreeBytesAvailableToCaller As Long, _
                ByRef lpTotalNumberOfBytes As Long, _
                ByRef lpTotalNumberOfFreeBytes As Long) As Integer

End Class
