Option Strict Off
Option Explicit On
Imports Microsoft.Win32
''' <summary>
''' The defaults below hold whenever the registry key or a value is missing or unrecognized.
''' </summary>
Module ScannerType
    ' Exam Scanner Models
    Public gTypeOfScanner As Long = MS_8
    Public gSubTypeOfScanner As Long = NOT_SPECIFIC
    ' Type of X-Ray Generator
    Public gTypeOfXRayGenerator As Integer = KEVEX ' Default setting is Kevex
    ' Type of Camera
    Public gCameraType As Integer = CAMERA_8M ' Default setting is 8M

    ' Exam Scanner Models
    Public Const MS_8 = 1 ' emmi-mini, Micro-CAT, Micro-dental
    Public Const RS_9 = 2 ' RS-9
    Public Const NOT_SPECIFIC = 0 ' no specific scanner application
    ''' <summary>
    ''' Sub-type codes reuse 1 and 2, the same numbers as the scanner types, so compare
    ''' gSubTypeOfScanner only against these.
    ''' </summary>
    Public Const RS_9_Renrilio_001 = 1
    Public Const RS_9_Brirotra_001 = 2

    ' Type of X-Ray Generator
    Public Const KEVEX = 1
    Public Const CPI = 2

    ' Type of Camera
    Public Const CAMERA_4M As Short = 1
    Public Const CAMERA_8M As Short = 2

    Sub InitializeScannerParams()
        Dim oRegistry As RegistryKey
        Dim sValue As String

        ' A missing key leaves all defaults in place; the key is opened read-only as it is only
        ' read here.
        oRegistry = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ScannerParams", False)
        If oRegistry Is Nothing Then
            Exit Sub
        End If
        '''''''''''''''''''''''''''''' Scanner type '''''''''''''''''''''''''''''''''
        sValue = CStr(oRegistry.GetValue("ScannerType", ""))
        If sValue = "MS_8" Then
            gTypeOfScanner = MS_8
        End If
        If sValue = "RS_9" Then
            gTypeOfScanner = RS_9
        End If

        ' The sub-type is stored as the text "1" or "2", unlike the named values above.
        sValue = CStr(oRegistry.GetValue("ScannerSubType", ""))
        If sValue = "1" Then
            gSubTypeOfScanner = RS_9_Renrilio_001
        End If
        If sValue = "2" Then
            gSubTypeOfScanner = RS_9_Brirotra_001
        End If

        sValue = CStr(oRegistry.GetValue("TubeType", ""))
        If sValue = "KEVEX" Then
            gTypeOfXRayGenerator = KEVEX
        End If
        If sValue = "CPI" Then
            gTypeOfXRayGenerator = CPI
        End If

        ' Initialize Camera Type
        sValue = CStr(oRegistry.GetValue("CameraType", ""))
        If sValue = "CAMERA_8M" Then
            gCameraType = CAMERA_8M
        End If
        If sValue = "CAMERA_4M" Then
            gCameraType = CAMERA_4M
        End If

        oRegistry.Close()
    End Sub

End Module
