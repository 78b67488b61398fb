Imports Microsoft.Win32

''' <summary>
''' Drives the controller held in frmMain.DefInstance.m_XRayControl. All three power levels use 80
''' kVp and differ only in current: 10, 45 and 80 uA.
''' </summary>
Public Class MS90_XRay
    Inherits XRayTube

    Const PRE_WARM_KVP As Integer = 80
    Const PRE_WARM_UA As Integer = 10
    Const WARMING_KVP As Integer = 80
    Const WARMING_UA As Integer = 45
    Const FULL_WARMING_KVP As Integer = 80
    Const FULL_WARMING_UA As Integer = 80


    ''' <summary>
    ''' Connects to the controller and throws ApplicationException if the connection or its serial
    ''' port check fails.
    ''' </summary>
    Public Sub New()
        Dim m_lngInitCode As Integer
        Dim strMessage As String

        'Check 80kV Port Address
        m_lngInitCode = frmMain.DefInstance.m_XRayControl.evsConnectXray

        'the notifyicon, like any other component no longer changes on it's own,
        'it has to be manually invalidated after updating the control.  We want
        'the X-ray initialization activity to be invisible so we will set its
        'visible property to false now.  Setting visible to false automatically
        'invalidates the control.
        frmMain.DefInstance.ntfSystemInfo.Visible = False
        'we want to make sure we process any other windows messages pending
        'before calling the X-ray initialization so that the notify icon notice
        'of invalidation is processed.
        System.Windows.Forms.Application.DoEvents()

        ' Only -100 and -101 get their own messages; other codes fall through to the serial port
        ' check.
        If m_lngInitCode = -100 Then
            strMessage = "The X-Ray tube registry entry is corrupt."
        ElseIf m_lngInitCode = -101 Then
            strMessage = "The X-Ray tube registry entry could not be found."
        ElseIf frmMain.DefInstance.m_XRayControl.evsCheckSerialPort <> 0 Then
            'the XRayControl sets initialized to false in several special initialization cases,
            'so we can't test m_lngInitCode for 0 to determine if initialization had no problems...
            'so to be sure, call evsCheckSerialPort to determine if the X-ray control can access
            'its serial port with no problem.  If it can't then the initialization failed.
            m_lngInitCode = -1
            strMessage = "The X-Ray / Motor Controller could not be initialized."
        End If

        If m_lngInitCode < 0 Then
            ' Clearing the shared control makes later Close, TurnOn, TurnOff and GetPowerStatus
            ' calls report "not initialized".
            frmMain.DefInstance.m_XRayControl.evsCloseComm()
            frmMain.DefInstance.m_XRayControl = Nothing

            Throw New ApplicationException(strMessage)
        End If

        If frmMain.DefInstance.m_XRayControl.evsCheckSerialPort() <> 0 Then
            Throw New ApplicationException("Could not connect to the X-Ray / Motor Controller")
        End If

    End Sub

    Public Overrides Function Close() As Boolean

        If frmMain.DefInstance.m_XRayControl IsNot Nothing Then
            frmMain.DefInstance.m_XRayControl.evsCloseComm()
        Else
            Throw New ApplicationException("X-ray tube is not initialized.")
        End If

    End Function

    ''' <summary>
    ''' Applies the targets set by the SetPowerTo methods. Refuses with an ApplicationException when
    ''' the door sensor reads nonzero or either target lies outside the controller's limits.
    ''' </summary>
    Public Overrides Function TurnOn() As Boolean

        If frmMain.DefInstance.m_XRayControl IsNot Nothing Then

            If frmMain.DefInstance.m_XRayControl.evsSwDr = 0 Then

                ' Limits are inclusive and read from the controller on every call.
                If m_Desired_kVp <= frmMain.DefInstance.m_XRayControl.evsGetMaxKv() And _
                   m_Desired_kVp >= frmMain.DefInstance.m_XRayControl.evsGetMinKv() Then

                    If m_Desired_uA <= frmMain.DefInstance.m_XRayControl.evsGetMaxMa() And _
                       m_Desired_uA >= frmMain.DefInstance.m_XRayControl.evsGetMinMa() Then

                        ' A nonzero result from evsXRayGoTo is reported as exceeding maximum
                        ' power.
                        If frmMain.DefInstance.m_XRayControl.evsXRayGoTo(m_Desired_kVp, m_Desired_uA) <> 0 Then
                            Throw New ApplicationException("Maximum power was exceeded.")
                        End If
                    Else
                        Throw New ApplicationException( _
                            m_Desired_uA.ToString & " uA is out of range (" & _
                            frmMain.DefInstance.m_XRayControl.evsGetMinMa.ToString & " - " & _
                            frmMain.DefInstance.m_XRayControl.evsGetMaxMa.ToString & ").")
                    End If
                Else
                    Throw New ApplicationException( _
                        m_Desired_kVp.ToString & " kVp is out of range (" & _
                        frmMain.DefInstance.m_XRayControl.evsGetMinKv.ToString & " - " & _
                        frmMain.DefInstance.m_XRayControl.evsGetMaxKv.ToString & ").")
                End If
            Else
                Throw New ApplicationException("Door is open.")
            End If

        Else
            Throw New ApplicationException("X-ray tube is not initialized.")
        End If

        Return True
    End Function

    Public Overrides Function TurnOff() As Boolean

        If frmMain.DefInstance.m_XRayControl IsNot Nothing Then
            ' Normal switch-off; Interlock uses evsXRayImmediateOff instead.
            frmMain.DefInstance.m_XRayControl.evsXRayOff()
        Else
            Throw New ApplicationException("X-ray tube is not initialized.")
        End If

    End Function

    ''' <summary>
    ''' Checking the interlock has a side effect: a nonzero door sensor switches the X-rays off
    ''' immediately before Unsafe is returned.
    ''' </summary>
    Public Overrides Function Interlock() As InterlockStatus

        'check the door sensor
        If frmMain.DefInstance.m_XRayControl.evsSwDr = 0 Then
            Return InterlockStatus.Safe
        Else
            frmMain.DefInstance.m_XRayControl.evsXRayImmediateOff()
            Return InterlockStatus.Unsafe
        End If

    End Function

    Public Overrides Function SetPowerToPreWarm() As Boolean

        ' Only stores the targets; nothing reaches the tube until TurnOn.
        m_Desired_kVp = PRE_WARM_KVP
        m_Desired_uA = PRE_WARM_UA

    End Function

    Public Overrides Function SetPowerToWarming() As Boolean

        m_Desired_kVp = WARMING_KVP
        m_Desired_uA = WARMING_UA

    End Function

    Public Overrides Function SetPowerToFull() As Boolean

        m_Desired_kVp = FULL_WARMING_KVP
        m_Desired_uA = FULL_WARMING_UA

    End Function

    Public Overrides Function GetPowerStatus() As PowerStatus
        Dim ps As PowerStatus

        If frmMain.DefInstance.m_XRayControl IsNot Nothing Then
            ps.kVp = frmMain.DefInstance.m_XRayControl.evsKvMonitor()
            ps.uA = frmMain.DefInstance.m_XRayControl.evsMaMonitor()
        Else
            Throw New ApplicationException("X-ray tube is not initialized.")
        End If

        Return ps
    End Function

    ''' <summary>
    ''' Seconds to wait, from WarmUpWaitTime_PreWarm in the Acquisition key; blank or absent gives
    ''' 120. The key must exist, and a non-numeric value makes CLng throw.
    ''' </summary>
    Public Overrides ReadOnly Property WaitTimeToPreWarm() As Long
        Get
            Dim Warmingkey As RegistryKey
            Dim wait As String

            Warmingkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", False)
            wait = CType(Warmingkey.GetValue("WarmUpWaitTime_PreWarm", ""), String).Trim
            Warmingkey.Close()
            If wait.Length = 0 Then
                'Use a default wait time of two minutes since this wasn't given
                Return 2 * 60
            Else
                Return CLng(wait)
            End If

        End Get
    End Property

    Public Overrides ReadOnly Property WaitTimeToWarming() As Long
        Get
            Dim Warmingkey As RegistryKey
            Dim wait As String

            Warmingkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", False)
            ' Read from WarmUpWaitTime_Warming, with the same 120-second default.
            wait = CType(Warmingkey.GetValue("WarmUpWaitTime_Warming", ""), String).Trim
            Warmingkey.Close()
            If wait.Length = 0 Then
                'Use a default wait time of two minutes since this wasn't given
                Return 2 * 60
            Else
                Return CLng(wait)
            End If

        End Get
    End Property

    Public Overrides ReadOnly Property WaitTimeToFullPower() As Long
        Get
            Dim Warmingkey As RegistryKey
            Dim wait As String

            Warmingkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", False)
            ' Full power reads WarmUpWaitTime, without a suffix; blank or absent gives 600
            ' seconds.
            wait = CType(Warmingkey.GetValue("WarmUpWaitTime", ""), String).Trim
            Warmingkey.Close()
            If wait.Length = 0 Then
                'Use a default wait time of 10 minutes since this wasn't given
                Return 10 * 60
            Else
                Return CLng(wait)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Fixed at 180 seconds and not read from the registry.
    ''' </summary>
    Public Overrides ReadOnly Property AllowableTimeOffBeforeFullWarmupCycleNeeded() As Long
        Get
            Return 3 * 60
        End Get
    End Property

End Class
