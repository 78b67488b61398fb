' Resolves a path on a mapped network drive to its UNC form by calling WNetGetUniversalName in
' mpr.dll with the remote-name info level. The result is split into the universal name, the
' connection name and the remaining path. The native call writes into an unmanaged buffer. The
' code reads that buffer back into a managed structure before freeing it, and grows and retries
' the buffer when the API reports it is too small.
Option Strict Off
Option Explicit On 

Imports System.Runtime.InteropServices

Public Class UniversalPath
    Private Enum INFO_LEVEL
        UNIVERSAL_NAME_INFO_LEVEL = 1
        REMOTE_NAME_INFO_LEVEL = 2
    End Enum

    Private Structure REMOTE_NAME_INFO
        <MarshalAs(UnmanagedType.LPTStr)> Dim lpUniversalName As String
        <MarshalAs(UnmanagedType.LPTStr)> Dim lpConnectionName As String
        <MarshalAs(UnmanagedType.LPTStr)> Dim lpRemainingPath As String
    End Structure

    ''' <summary>
    ''' Declare Auto picks the ANSI or Unicode entry point to match the LPTStr fields of
    ''' REMOTE_NAME_INFO; lpBufferSize is in/out and receives the required size when the buffer is
    ''' too small.
    ''' </summary>
    Private Declare Auto Function WNetGetUniversalName Lib "mpr.dll" ( _
                            ByVal lpLocalPath As String, _
                            ByVal dwInfoLevel As INFO_LEVEL, _
                            ByVal lpBuffer As IntPtr, _
                            ByRef lpBufferSize As Integer) As Integer

    Private Const NO_ERROR As Integer = 0
    Private Const ERROR_MORE_DATA As Integer = 234


    Public Function GetUniversalName(ByVal Path As String, _
                                     ByRef UniversalName As String, _
                                     ByRef ConnectionName As String, _
                                     ByRef RemainingPath As String) As Boolean
        Dim ERR_RETVAL As Integer
        Dim buffSize As Integer
        Dim buffPtr As IntPtr
        Dim retries As Integer
        Dim RemoteNameInfo As REMOTE_NAME_INFO

        retries = 0
        ' The outputs are reset first, so on any failure the caller sees empty strings and a False
        ' result.
        UniversalName = ""
        ConnectionName = ""
        RemainingPath = ""

        buffSize = 1024
        buffPtr = Marshal.AllocHGlobal(buffSize)

        ERR_RETVAL = WNetGetUniversalName(Path, INFO_LEVEL.REMOTE_NAME_INFO_LEVEL, buffPtr, buffSize)

        Do
            Select Case ERR_RETVAL
                Case NO_ERROR
                    ' The string fields point into the unmanaged buffer, so they must be copied
                    ' into managed strings here, before FreeHGlobal releases that memory.
                    RemoteNameInfo = CType(Marshal.PtrToStructure(buffPtr, GetType(REMOTE_NAME_INFO)), REMOTE_NAME_INFO)
                    UniversalName = RemoteNameInfo.lpUniversalName
                    ConnectionName = RemoteNameInfo.lpConnectionName
                    RemainingPath = RemoteNameInfo.lpRemainingPath
                    Exit Do

                Case ERROR_MORE_DATA
                    ' Allows up to four reallocations (retries 0 to 3), so the API is called at
                    ' most five times before giving up with ERROR_MORE_DATA.
                    If retries > 3 Then
                        Exit Do
                    End If
                    retries = retries + 1
                    Marshal.FreeHGlobal(buffPtr)
                    ' buffSize now holds the size the previous call reported as required, so the
                    ' new buffer is allocated at that size.
                    buffPtr = Marshal.AllocHGlobal(buffSize)
                    ERR_RETVAL = WNetGetUniversalName(Path, INFO_LEVEL.REMOTE_NAME_INFO_LEVEL, buffPtr, buffSize)

                Case Else
                    Exit Do

            End Select
        Loop

        Marshal.FreeHGlobal(buffPtr)

        ' True only when the last call returned NO_ERROR; a buffer that is still too small or any
        ' other error code gives False.
        Return (ERR_RETVAL = NO_ERROR)

    End Function
End Class
