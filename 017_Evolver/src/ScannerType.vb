Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Module ScannerType
    ' Define constants for Model 9.
    Public Const MS_8 As Integer = 1
    Public Const RS_9 As Integer = 2
    Public Const NOT_SPECIFIC As Integer = 0
    ''' <summary>
    ''' Sub-type values reuse 1 and 2, which MS_8, RS_9, KEVEX and CPI also use, so compare
    ''' gSubTypeOfScanner only against these two constants.
    ''' </summary>
    Public Const RS_9_Renrilio_001 As Integer = 1 'No micro-switches in pallet mode
    Public Const RS_9_Brirotra_001 As Integer = 2 'Micro-switches in pallet mode

    Public Const KEVEX As Integer = 1
    Public Const CPI As Integer = 2

    Public Const CAMERA_4M As Short = 1
    Public Const CAMERA_8M As Short = 2

    ''' <summary>
    ''' These defaults stay in force whenever a registry value is not recognised. The error box does
    ''' not change them.
    ''' </summary>
    Public gTypeOfScanner As Long = ScannerType.MS_8
    Public gSubTypeOfScanner As Long = 0

    Public gTypeOfXRayGenerator As Integer = ScannerType.KEVEX
    Public gCameraType As Integer = ScannerType.CAMERA_8M

    ' Functions.
    Public Sub InitializeScannerParams()
        ' Both keys must exist under HKLM. They are opened for writing, so the process needs write
        ' access, and a missing key leaves RegKey Nothing before the first GetValue.
        Dim RegKey As Microsoft.Win32.RegistryKey
        Dim sData As String
		
        ' Program has been modifed to determine the type of scanner from the registry.
        ' For the MS_8 scanner the registry must contain ScannerType = MS90 under the key
        ' SOFTWARE\GEMS\ScannerParams
		
        gLogging.Write("101000: --- InitializeScannerParams() -----", NSLogLevel.NSLOGLEVEL_INFO)
		
        ' Read the Scanner type from the registry
        RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ScannerParams", True)

        'Need to determine if the scanner is the Model 80 or the XL/XB
        sData = RegKey.GetValue("ScannerType", "")

        gLogging.Write("101005: Scanner = " & sData, NSLogLevel.NSLOGLEVEL_INFO)

        ' Exact, case-sensitive match. A missing value reads as "" and takes the error branch.
        If (sData = "MS90") Then
            gTypeOfScanner = ScannerType.MS_8
        ElseIf (sData = "RS80") Then
            gTypeOfScanner = ScannerType.RS_9

        Else
            MsgBox("Error: unknown scanner type!", MsgBoxStyle.Critical, "Error")
        End If

        sData = RegKey.GetValue("ScannerSubType", "")

        gLogging.Write("101020: Scanner subtype = " & sData, NSLogLevel.NSLOGLEVEL_INFO)

        ' Any other sub-type, including a missing one, keeps the current value and shows no
        ' message.
        If (sData = "1") Then
            gSubTypeOfScanner = ScannerType.RS_9_Renrilio_001
        ElseIf (sData = "2") Then
            gSubTypeOfScanner = ScannerType.RS_9_Brirotra_001
        End If

        sData = RegKey.GetValue("TubeType", "")
        gLogging.Write("101025: Tube type = " & sData, NSLogLevel.NSLOGLEVEL_INFO)

        If (sData = "KEVEX") Then
            gTypeOfXRayGenerator = ScannerType.KEVEX
        ElseIf (sData = "CPI") Then
            gTypeOfXRayGenerator = ScannerType.CPI
        ElseIf (sData = "SRI") Then
            ' SRI tubes are driven as KEVEX.
            gTypeOfXRayGenerator = ScannerType.KEVEX
        Else
            MsgBox("Error: unknown x-ray tube type!", MsgBoxStyle.Critical, "Error")
        End If

        RegKey.Close()

        RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ShutterServer", True)
        sData = RegKey.GetValue("CameraType", "")
        gLogging.Write("101030: Shutter camera type = " & sData, NSLogLevel.NSLOGLEVEL_INFO)

        If (sData = "TOM8M") Then
            gCameraType = ScannerType.CAMERA_8M
        ElseIf (sData = "TOM4M") Then
            gCameraType = ScannerType.CAMERA_4M
        Else
            MsgBox("Error: unknown camera type!", MsgBoxStyle.Critical, "Error")
        End If

        RegKey.Close()

    End Sub

End Module
