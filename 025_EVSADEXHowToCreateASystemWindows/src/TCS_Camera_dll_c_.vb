' The low-level DLL interface to the Tcs camera control module.
Public Structure ScanSettings
    ' The binning mode. See TCS_BINNING.
    Public binMode As Integer
    ' The exposure time in milliseconds.
    Public exposureTime As Integer
End Structure
Public Enum COMMANDS
    NOP = 1
    TURN_OFF = 2
    IDLE = 3
    FULL_POWER = 4
End Enum
' Tcs camcontrol connected state
Public Enum CONNECTED_STATE
    DISCONNECTED = 0
    CONNECTED = 1
End Enum
Public Enum STATES
    XRAY_OFF = 1
    XRAY_PRE_WARM = 2
    XRAY_WARMING = 3
    XRAY_PRE_FULL_POWER = 4
    XRAY_FULL_POWER = 5
End Enum
Public Enum TCS_BINNING
    _1x1 = 0
    _2x2 = 1
    _4x4 = 2
End Enum
Public Class TCS_Camera
    Private m_connected As Boolean = False
    '-------------------------------------------------------------------------------
    ' Name:     TCS_Connect(char* szTextInfo, int nPortId)
    ' Purpose:  To connect to the x-ray camera.
    '      
    ' Input:    szTextInfo - pointer to the info string    
    '           nPortID - port ID for the camera
    '
    ' Output:   Return code
    '-------------------------------------------------------------------------------
    Private Declare Function TCS_Connect Lib "Tcscam32.dll" (ByRef szTextInfo As String, ByVal nPortId As Integer) As Integer
    ' TCS_Connect

    '-------------------------------------------------------------------------------
    ' Name:     TCS_Disconn(char* szTextInfo )
    ' Purpose:  To disconnect the session with the x-ray camera.
    '      
    ' Input:    szTextInfo - pointer to the info string    
    '
    ' Output:   Return code
    '-------------------------------------------------------------------------------
    Private Declare Function TCS_Disconn Lib "Tcscam32.dll" (ByRef szTextInfo As String) As Integer
    ' TCS_Disconn

    '-------------------------------------------------------------------------------
    ' Name:     TCS_SendData( char* szTextInfo, char* szData, char* szmsgRecpt, int iWait)
    ' Purpose:  To send data to the camera.
    '      
    ' Input:    szTextInfo - pointer to the info string    
    '               szData - string clause to be send
    '               szmsgRecpt - string clause to retrieve    
    '
    ' Output:   Return code
    '-------------------------------------------------------------------------------
    Private Declare Function TCS_SendData Lib "Tcscam32.dll" (ByRef szTextInfo As String, ByRef szData As String, ByRef szmsgRecpt As String, ByVal iWait As Integer) As Integer
    ' TCS_SendData
    Public Sub New()
        ' The driver writes status text back through this reference, so it is given a
        ' 100-character buffer.
        Dim szTextInfo As String = New String(" "c, 100)
        m_connected = False
        Dim nResult As Integer = TCS_Connect(szTextInfo, 1)

        ' Only a result of exactly 1 counts as connected. On any other result the constructor
        ' throws, so no instance exists unconnected and the settings below are never sent.
        If nResult = 1 Then
            ' 1 is CamDLL success
            m_connected = True
        Else
            ' Error
            Throw New ApplicationException("Could not connect to the Camera. Result code: " & nResult)
        End If

        ' Every setting goes through SendData, so a driver error during start-up throws out of the
        ' constructor after the session is disconnected.
        Try
            InitializeCameraSettings()
        Catch
            Dim szDisconnInfo As String = New String(" "c, 100)
            TCS_Disconn(szDisconnInfo)
            Throw
        End Try
    End Sub 'New
    Public Function Close() As Boolean
        Dim szTextInfo As String = New String(" "c, 100)
        Close = True
        ' When already disconnected this returns True without calling the driver, so repeated
        ' Close calls are harmless. A failed disconnect throws and leaves the instance marked
        ' connected.
        If m_connected Then
            Dim nResult As Integer = TCS_Disconn(szTextInfo)
            If nResult = 1 Then
                ' 1 is CamDLL success
                m_connected = False
            Else
                ' Error
                Throw New ApplicationException("Error disconnecting from the camera. Result code: " & nResult)
            End If
        End If
    End Function 'Close
    Private Function InitializeCameraSettings() As Boolean
        InitializeCameraSettings = True
        If m_connected Then
            ' Set the Constant Live Mode Off
            SendData("E=1")
            ' Set Trigger Off
            SendData("T=0")
            ' Set 1x1 Binning
            SendData("B=0")
            ' Set compensation to default
            SendData("H=0")
            ' Set dynamic range to HIGH
            SendData("S=1")
            ' Set Bright to zero
            SendData("D=0")
            ' Set Contrast to zero
            SendData("A=0")
            ' Set exposure time to 1 seconds
            SendData("I=1000")
        Else
            ' Error
            Return False
        End If
    End Function 'InitializeCameraSettings
    Public Function SendData(ByVal data As String) As Boolean

        ' The result is True whenever this returns at all, because every failure throws instead.
        SendData = True
        If m_connected Then
            'Send data string to x-ray camera.          
            Dim strRecv As String = New String(" "c, 100)
            Dim szTextInfo As String = New String(" "c, 100)
            ' The driver is given 75 as its wait value. The reply is written into strRecv, and
            ' that text is put into the error message.
            Dim nResult As Integer = TCS_SendData(szTextInfo, data, strRecv, 75)

            ' Unlike connect and disconnect, only a negative result is a failure here. Clearing
            ' m_connected makes every later call throw "Not connected" until a new instance
            ' connects.
            If nResult < 0 Then
                ' Error
                m_connected = False
                Throw New ApplicationException("TCS_SendData Error: " & nResult & "" & vbCr & vbLf & "" & szTextInfo & "" & vbCr & vbLf & "" & strRecv & "" & vbCr & vbLf & "Data: " & data)
            End If ' nResult
        Else
            ' Error
            Throw New ApplicationException("SendData Error:  Not connected to the camera")
        End If ' m_connected
    End Function 'SendData
    Public Function SetInternalTrigger() As Boolean
        SetInternalTrigger = True
        ' These setters return False when not connected, but a driver error inside SendData still
        ' throws.
        If m_connected Then
            SendData("T=0")
        Else
            ' Error
            Return False
        End If 'm_connected
    End Function 'SetInternalTrigger
    Public Function SetExternalTrigger() As Boolean
        SetExternalTrigger = True
        If m_connected Then
            SendData("T=2")
        Else
            ' Error
            Return False
        End If ' m_connected
        Return True
    End Function 'SetExternalTrigger
    ''' <summary>
    ''' Sends the enum code directly. For example, _4x4 sends "B=2".
    ''' </summary>
    Public Function SetBinning(ByVal binning As TCS_BINNING) As Boolean
        SetBinning = True
        If m_connected Then
            SendData("B=" & CInt(binning))
        Else
            ' Error
            Return False
        End If
        Return True
    End Function 'SetBinning
    ''' <summary>
    ''' Takes the binning factor, not the code. 1, 2 and 4 map to "B=0", "B=1" and "B=2". Any other
    ''' value sends nothing and still returns True.
    ''' </summary>
    Public Function SetBinning(ByVal binning As Integer) As Boolean
        SetBinning = True
        If m_connected Then
            If binning = 1 Then
                SendData("B=" & CInt(TCS_BINNING._1x1))
            ElseIf binning = 2 Then
                SendData("B=" & CInt(TCS_BINNING._2x2))
            ElseIf binning = 4 Then
                SendData("B=" & CInt(TCS_BINNING._4x4))
            End If
        Else
            ' Error
            Return False
        End If ' m_connected
        Return True
    End Function 'SetBinning
End Class 'TCS_Camera
