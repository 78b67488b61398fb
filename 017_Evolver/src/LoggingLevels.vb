''' <summary>
''' Log levels that the acquisition code passes to GEMSLogging.Write, where the second argument is
''' the number of blank lines written after the entry; these levels add none.
''' </summary>
Public Enum NSLogLevel
    NSLOGLEVEL_INFO = 0
End Enum

Public Class LoggingClass
    Public Enum eLoggingInfo
        Trace = 0
    End Enum
End Class
