' Holds the program-wide state that the reconstruction forms share as public module fields:
' parameter and image-header structures, the advanced options, the scan-log settings, sub-volume
' geometry and the folder and file name constants. InitializeGlobals puts these back to their
' starting values and creates the late-bound scripting FileSystemObject kept in gFileSystem, so it
' has to run before any code calls a gFileSystem method. The three key checks each test one
' character code, so key handlers can accept digits, backspace, a minus sign or a decimal point. A
' Reconstruction.log logger is created as a module field.
Imports System.IO.Path

Module Globals_Renamed

    ''' <summary>
    ''' Three reconstruction values, kept together in gReconParameters.
    ''' </summary>
    Public Structure ParametersDir
        Dim Center As Double
        Dim Slice As Double
        Dim RFan As Double
    End Structure

    ''' <summary>
    ''' Image header values: sizes, origin, element size, bit depth and air, water and bone
    ''' calibration. Two copies exist, and InitializeGlobals resets only gAcquiredVFFHeader, so
    ''' gUnwarpedVFFHeader keeps whatever was last assigned to it.
    ''' </summary>
    Public Structure VFFHeader
        Dim lSizeX As Integer
        Dim lSizeY As Integer
        Dim dOriginX As Double
        Dim dOriginY As Double
        Dim dElementSize As Double
        Dim lBits As Integer
        Dim dAir As Double
        Dim dWater As Double
        Dim lBoneHU As Integer
    End Structure

    Public gAcquiredVFFHeader As VFFHeader
    Public gUnwarpedVFFHeader As VFFHeader

    ''' <summary>
    ''' User settings. MainForm.Serialize copies them into the saved XML configuration, turning the
    ''' doubles into Decimal and parsing the remote port text into an integer.
    ''' </summary>
    Public Structure AdvancedOptions
        Dim bHighEndOutlier As Boolean
        Dim bLowEndOutlier As Boolean
        Dim bNeighbourCorrect As Boolean
        Dim bStripNormalize As Boolean
        Dim bHighDynamicRange As Boolean
        Dim dAir As Double
        Dim dWater As Double
        Dim lBoneHU As Integer
        Dim lKernelSize As Integer
        Dim dCentreOfRotation As Double
        Dim b32BitChecked As Boolean
        Dim bDashQ As Boolean
        Dim fAngle As Double
        Dim bReflectX As Boolean
        Dim bLocalHost As Boolean
        Dim strPortNumberLocal As String
        Dim strHostName As String
        ''' <summary>
        ''' Kept as text. Serialize parses it and writes 8000 when the text is empty or not a
        ''' number.
        ''' </summary>
        Dim strPortNumber As String
    End Structure

    Public gAdvancedOptions As AdvancedOptions

    ''' <summary>
    ''' Scan-log settings held in gEvolverLog. When iNumberOfScans is above 1, MainForm watches the
    ''' sub-volume coordinates file and copies it into the numbered sibling scan folders. The Short
    ''' counts limit scan and image numbers to 32767.
    ''' </summary>
    Structure EvolverLog
        Dim bReverse As Boolean
        Dim bPseudoSum As Boolean
        Dim strBaseName As String
        Dim iStartNumber As Short
        Dim iEndNumber As Short
        Dim strBright As String
        Dim strDark As String
        Dim bDefaultNormalize As Boolean
        Dim dAngleInc As Double
        Dim strMethod As String
        Dim bCorrected As Boolean
        Dim bFiltered As Boolean
        Dim bMultiBrights As Boolean
        Dim bBrightCapturedWithScan As Boolean
        Dim bUsePreDark As Boolean
        Dim iNumberOfScans As Short
    End Structure

    Public gEvolverLog As EvolverLog
    Public gMultiBrightsEvolverLog As EvolverLog

    ''' <summary>
    ''' Win32 Sleep, which blocks the calling thread for the given number of milliseconds.
    ''' </summary>
    Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

    ''' <summary>
    ''' Non-persistent log that stays open. Each run copies the previous Reconstruction.log to a
    ''' name ending in ~ and then starts an empty file.
    ''' </summary>
    Public gLogging As WELVIVEXLogging = New WELVIVEXLogging("Reconstruction.log", False, True)

    ''' <summary>
    ''' IOMode values used by the scripting FileSystemObject text-file methods.
    ''' </summary>
    Public Const ForReading As Short = 1, ForWriting As Short = 2, ForAppending As Short = 8

    Public Const VOL_SUBDIR As String = "Volumes"
    Public Const MINIVOL_FILE_NAME As String = "mini_vol.vff"
    Public Const MINIVOL_FILE_NAME_NO_EXT As String = "mini_vol"
    Public Const BYTEVOL_FILE_NAME As String = "byte_vol.vff"
    Public Const BYTEVOL_BASE_NAME As String = "byte_vol"
    Public Const CORRECTED_SUBDIR As String = "Corrected"
    Public Const PARAMETERS_SUBDIR As String = "Parameters"

    Public Const CORRECTED_FILE_PREFIX As String = "uwarp"
    ''' <summary>
    ''' A printf-style four-digit zero-padded number. For example, the prefix followed by image 7
    ''' gives uwarp0007.vff.
    ''' </summary>
    Public Const CORRECTED_FILE_SUFFIX As String = "%04d.vff"

    ''' <summary>
    ''' MainForm's watcher filters on this same name as a literal string, not through this constant,
    ''' so a rename has to change both places.
    ''' </summary>
    Public Const SUBVOLUME_COORDS_FILE As String = "SubVolumeCoordinates"

    Public Const DESCRIPTION_FILE As String = "Description.txt"
    Public Const EVOLVER_LOG_FILE As String = "evolver.log"

    Public giScanBinMode As Integer

    ''' <summary>
    ''' Sub-volume geometry. InitializeGlobals sets every one of these to -1, so code that reads
    ''' them before they are filled sees -1.
    ''' </summary>
    Public giSubVolWholeSizeX As Short
    Public giSubVolWholeSizeY As Short
    Public giSubVolWholeSizeZ As Short
    Public giSubVolOriginX As Short
    Public giSubVolOriginY As Short
    Public giSubVolOriginZ As Short
    Public giSubVolTotalOriginX As Short
    Public giSubVolTotalOriginY As Short
    Public giSubVolTotalOriginZ As Short

    Public giMinNumbersInProjectionFileName As Short

    Public gstrScanDirectory As String
    Public gstrEvolverLogPathAndFileName As String
    'This is the first part in front of the _BRIGHT_00%n.vff.& must be a sequential number that starts at 0
    Public gstrVolumeNameBase As String
    'Where are all the bright projection files going to be stored?
    Public gstrMultiBrightsDir As String
    Public gstrSubjectName As String
    Public gstrScanNumber As String
    Public glMaxXSize As Integer
    Public glMaxYSize As Integer
    Public glMaxZSize As Integer

    Public gstr32BitSliceFileName As String
    Public gstrLastVolumeCreated As String
    Public gstrSecondVolumeToLaunch As String

    ''' <summary>
    ''' These start at 1 after InitializeGlobals, while the max sizes above start at 0.
    ''' </summary>
    Public glLastXBin As Integer
    Public glLastYBin As Integer

    Public gbForceParker As Boolean

    ''' <summary>
    ''' Late-bound, so its method calls are resolved at run time. It is Nothing until
    ''' InitializeGlobals runs.
    ''' </summary>
    Public gFileSystem As Object

    Public gbAirWaterBoneCalibration As Boolean

    Public gstr32BitFileName As String

    Public gReconParameters As ParametersDir


    ''' <summary>
    ''' Compares one key code with the ASCII digits 48 to 57 and with backspace, 8. For example, '7'
    ''' (55) gives True and '-' (45) gives False. The ByRef argument is never changed.
    ''' </summary>
    Public Function IsThisANumber(ByRef KeyAscii As Short) As Boolean
        If (KeyAscii = 49) Or (KeyAscii = 50) Or (KeyAscii = 51) Or _
           (KeyAscii = 52) Or (KeyAscii = 53) Or (KeyAscii = 54) Or _
           (KeyAscii = 55) Or (KeyAscii = 56) Or (KeyAscii = 57) Or _
           (KeyAscii = 48) Or (KeyAscii = 8) Then    'Allow 0-9 and backspace

            IsThisANumber = True
        Else
            IsThisANumber = False
        End If
    End Function

    ''' <summary>
    ''' True only for 45, the ASCII hyphen-minus.
    ''' </summary>
    Public Function IsThisANegative(ByRef KeyAscii As Short) As Boolean

        If KeyAscii = 45 Then
            IsThisANegative = True
        Else
            IsThisANegative = False
        End If
    End Function

    ''' <summary>
    ''' True only for 46, the ASCII full stop. Digits and the minus sign are left to the two checks
    ''' above.
    ''' </summary>
    Public Function IsThisADecimalPoint(ByRef KeyAscii As Short) As Boolean
        If (KeyAscii = 46) Then    'Allow "."

            IsThisADecimalPoint = True
        Else
            IsThisADecimalPoint = False
        End If
    End Function

    ''' <summary>
    ''' Resets the shared state. Strings become empty, max sizes 0, last bins 1 and the sub-volume
    ''' fields -1. Both outlier replacements, the convolution flag and local-host mode are switched
    ''' on with port text 8000. The scan log defaults to the PARKER method, one scan and a bright
    ''' captured with the scan. giScanBinMode, gUnwarpedVFFHeader and gReconParameters are not
    ''' touched.
    ''' </summary>
    Public Sub InitializeGlobals()

        gstrVolumeNameBase = ""
        gstrSubjectName = ""
        gstrScanNumber = ""

        glMaxXSize = 0
        glMaxYSize = 0
        glMaxZSize = 0
        gstrLastVolumeCreated = ""
        gstrSecondVolumeToLaunch = ""
        glLastXBin = 1
        glLastYBin = 1

        giSubVolWholeSizeX = -1
        giSubVolWholeSizeY = -1
        giSubVolWholeSizeZ = -1
        giSubVolOriginX = -1
        giSubVolOriginY = -1
        giSubVolOriginZ = -1
        giSubVolTotalOriginX = -1
        giSubVolTotalOriginY = -1
        giSubVolTotalOriginZ = -1

        gAdvancedOptions.bHighEndOutlier = True
        gAdvancedOptions.bLowEndOutlier = True
        gAdvancedOptions.bNeighbourCorrect = False
        gAdvancedOptions.bStripNormalize = False
        gAdvancedOptions.bHighDynamicRange = False
        gAdvancedOptions.dAir = 0.0
        gAdvancedOptions.dWater = 0.0
        gAdvancedOptions.lBoneHU = 0
        gAdvancedOptions.lKernelSize = -1
        gAdvancedOptions.dCentreOfRotation = 0.0
        gAdvancedOptions.b32BitChecked = False
        gAdvancedOptions.bDashQ = True
        gAdvancedOptions.fAngle = 0.0
        gAdvancedOptions.bReflectX = False
        gAdvancedOptions.bLocalHost = True
        gAdvancedOptions.strPortNumberLocal = "8000"
        gAdvancedOptions.strHostName = ""
        gAdvancedOptions.strPortNumber = ""

        gAcquiredVFFHeader.lSizeX = 0
        gAcquiredVFFHeader.lSizeY = 0
        gAcquiredVFFHeader.dOriginX = 0.0
        gAcquiredVFFHeader.dOriginY = 0.0
        ' Element size starts at 1, while every other header field starts at 0.
        gAcquiredVFFHeader.dElementSize = 1.0
        gAcquiredVFFHeader.lBits = 0
        gAcquiredVFFHeader.dAir = 0.0
        gAcquiredVFFHeader.dWater = 0.0
        gAcquiredVFFHeader.lBoneHU = 0

        gEvolverLog.bReverse = False
        gEvolverLog.bPseudoSum = False
        gEvolverLog.strBaseName = ""
        gEvolverLog.iStartNumber = 0
        gEvolverLog.iEndNumber = 0
        gEvolverLog.strBright = ""
        gEvolverLog.strDark = ""
        gEvolverLog.bDefaultNormalize = False
        gEvolverLog.dAngleInc = 0.0
        gEvolverLog.strMethod = "PARKER"
        gEvolverLog.bCorrected = False
        gEvolverLog.bFiltered = False
        gEvolverLog.bMultiBrights = False
        gEvolverLog.bBrightCapturedWithScan = True
        gEvolverLog.bUsePreDark = False
        gEvolverLog.iNumberOfScans = 1

        gbForceParker = False

        ' Creates a new object on every call, replacing the earlier one. CreateObject raises an
        ' error here if the scripting ProgID is not registered.
        gFileSystem = CreateObject("Scripting.FileSystemObject")

        gbAirWaterBoneCalibration = False

    End Sub
End Module
