' Holds the application-wide paths, subject and scan state, capture flags, and the shared logger
' and message form that the forms read and write. InitializeGlobals sets their starting values.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Module Globals_Renamed

    Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    ''' <summary>
    ''' These are the IO mode values 1, 2 and 8 used by Scripting.FileSystemObject's OpenTextFile.
    ''' </summary>
    Public Const ForReading As Short = 1
    Public Const ForWriting As Short = 2
    Public Const ForAppending As Short = 8

    Public Const gstrAppName As String = "WELVIVEX eXplore Scan Control"
    Public Const gstrAppShortName As String = "Scan Control"

    Public gstrDataPath As String
    Public gstrAppPath As String
    Public gstrProtocolPath As String
    Public gstrSubjectID As String
    Public gstrSubjectDescription As String
    Public gstrScanNumber As String
    Public giNumberOfScansCompleted As Short
    Public giFramesToAverage As Short
    Public g_message As New MessageForm

    Public gbMultiBrights As Boolean
    Public gbCaptureBright As Boolean
    Public gbCaptureDark As Boolean
    Public gbUsePreDark As Boolean
    Public gbAutomatic As Boolean = False

    Public gLogging As New GEMSLogging("Acquisition.log", False, True)
    ''' <summary>
    ''' Clears the paths and subject fields and sets the capture flags so that bright and dark
    ''' capture are on and one frame is averaged. gstrScanNumber, giNumberOfScansCompleted and
    ''' gbAutomatic keep their current values.
    ''' </summary>
    Public Sub InitializeGlobals()
        gLogging.Write("102000: --- InitializeGlobals() -----", 0)
        gstrDataPath = ""
        gstrAppPath = ""
        gstrProtocolPath = ""
        gstrSubjectID = ""
        gstrSubjectDescription = ""
        giFramesToAverage = 1
        gbMultiBrights = False
        gbCaptureBright = True
        gbCaptureDark = True
        gbUsePreDark = False
    End Sub
End Module
