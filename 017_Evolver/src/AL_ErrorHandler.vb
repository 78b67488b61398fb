''' <summary>
''' Error details reach event listeners through a handler delegate that takes a sender and an args
''' object. The args object fixes the error number, the command text and an optional message at
''' construction, and exposes them through read-only properties.
''' </summary>
Public Delegate Sub AL_ErrorEventHandler(ByVal sender As Object, ByVal e As AL_ErrorEventArgs)

Public Class AL_ErrorEventArgs
    Inherits EventArgs
    Private m_iErrorNumber As Integer = 1
    Private m_sMessage As String = ""
    Private m_sCommand As String = ""

    ''' <summary>
    ''' When sMessage is omitted, Message returns an empty string.
    ''' </summary>
    Public Sub New(ByVal iErrorNumber As Integer, ByVal sCommand As String, Optional ByVal sMessage As String = "")
        m_iErrorNumber = iErrorNumber
        m_sCommand = sCommand
        m_sMessage = sMessage
    End Sub

    Public ReadOnly Property ErrorNumber() As Integer
        Get
            Return m_iErrorNumber
        End Get
    End Property

    Public ReadOnly Property Message() As String
        Get
            Return m_sMessage
        End Get
    End Property

    Public ReadOnly Property Command() As String
        Get
            Return m_sCommand
        End Get
    End Property
End Class
