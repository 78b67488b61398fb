' Drives an X-ray tube by passing every hardware action to SRI_Xray_Control on frmMain's default
' instance. The constructor initializes that controller and throws a readable message on a
' negative result. m_Initialized then gates Close, TurnOn, TurnOff, Interlock and GetPowerStatus,
' and each of them throws while it is False. The SetPowerTo methods only store a kVp/uA pair in
' inherited fields; TurnOn later range-checks that pair and sends it before switching on. Warm-up
' waits are read from registry values under the local machine, with fixed defaults.
Imports Gemstone.Gems.Common.DACo
Imports Gemstone.Gems.Common.HelperFunctions
Imports Gemstone.Gems.Common.Logging.GEMSLogging
Imports Microsoft.Win32

Public Class RS80_XRay : Inherits XRayTube
    ''' <summary>
    ''' Set only once the constructor succeeds and cleared by Close. After Close, every gated call
    ''' throws, including a second Close.
    ''' </summary>
    Private m_Initialized As Boolean
    Private m_Logging As New GEMSLogging("RS80_XRay.log")

    ''' <summary>
    ''' All three power levels use 80 kVp and differ only in current: 100, 200 and 450 uA.
    ''' </summary>
    Private Const PRE_WARM_KVP As Integer = 80 'kVp
    Private Const PRE_WARM_UA As Integer = 100 'uA

    Private Const WARMING_KVP As Integer = 80 'kVp
    Private Const WARMING_UA As Integer = 200 'uA

    Private Const FULL_WARMING_KVP As Integer = 80 'kVp
    Private Const FULL_WARMING_UA As Integer = 450 'uA

    Public Sub New()
        'initialize
        m_Initialized = False
        'setup
        Dim result As Integer = frmMain.DefInstance.SRI_Xray_Control.Initialize

        frmMain.DefInstance.ntfSystemInfo.Visible = False

        System.Windows.Forms.Application.DoEvents()

        m_Logging.Write("SRI_Xray_Control.Initialize() = " & result, 0)

        Dim theMessage As String
        ' -2010 is tested before the general below -1 branch, otherwise it would get the generic
        ' write message. Zero or positive is success.
        If result = -1 Then
            theMessage = "Serial connection to the X-ray tube failed."
        ElseIf result = -2010 Then
            theMessage = "The scanner door is open."
        ElseIf result < -1 Then
            theMessage = "Communication error writing to the X-ray controller."
        End If

        ' Communication is closed before the throw. Because the constructor throws, no object is
        ' returned and m_Initialized never becomes True.
        If result < 0 Then
            frmMain.DefInstance.SRI_Xray_Control.CloseComm()
            Throw New ApplicationException(theMessage)
        End If

        m_Initialized = True
    End Sub

    Public Overrides Function Close() As Boolean
        If m_Initialized = True Then
            frmMain.DefInstance.SRI_Xray_Control.CloseComm()
            m_Initialized = False
        Else
            Throw New ApplicationException("X-ray tube is not initialized.")
        End If
    End Function

    'this function will turn on the Xray-tube
    Public Overrides Function TurnOn() As Boolean
        If m_Initialized = True Then

            ' Both range checks are inclusive against the controller's own limits, so the stored
            ' pair, for example 80 kVp and 450 uA at full power, must lie within MinKV..MaxKV and
            ' MinUA..MaxUA.
            If m_Desired_kVp <= frmMain.DefInstance.SRI_Xray_Control.MaxKV And m_Desired_kVp >= frmMain.DefInstance.SRI_Xray_Control.MinKV Then
                If m_Desired_uA <= frmMain.DefInstance.SRI_Xray_Control.MaxUA And m_Desired_uA >= frmMain.DefInstance.SRI_Xray_Control.MinUA Then
                    ' And, unlike AndAlso, evaluates both sides, so SetUA is sent even when SetKV
                    ' fails. A nonzero result from either call leads to the exception.
                    If frmMain.DefInstance.SRI_Xray_Control.SetKV(m_Desired_kVp) = 0 And frmMain.DefInstance.SRI_Xray_Control.SetUA(m_Desired_uA) = 0 Then
                        Dim result As Integer = frmMain.DefInstance.SRI_Xray_Control.TurnXRaysOn

                        ' -104 returns False without an exception. Any other nonzero result, for
                        ' example -5, throws the power message, and 0 returns True.
                        If result <> 0 Then
                            If result = -104 Then
                                'This error is returned if door is open
                                'DO NOT throw an exception
                                Return False
                            Else
                                Throw New ApplicationException("Maximum power was exceeded.")
                            End If
                        End If
                        Return True
                    Else
                        Throw New ApplicationException("The Current and/or voltage values are not valid.")
                    End If
                Else
                    Throw New ApplicationException(CStr(m_Desired_uA) & " uA is out of range (" & CStr(frmMain.DefInstance.SRI_Xray_Control.MinUA) & " - " & CStr(frmMain.DefInstance.SRI_Xray_Control.MaxUA) & ").")
                End If
            Else
                Throw New ApplicationException(CStr(m_Desired_kVp) & " kVp is out of range (" & CStr(frmMain.DefInstance.SRI_Xray_Control.MinKV) & " - " & CStr(frmMain.DefInstance.SRI_Xray_Control.MaxKV) & ").")
            End If
        Else
            Throw New ApplicationException("X-ray tube is not initialized.")
        End If
    End Function

    'turns Xray Tube Off
    Public Overrides Function TurnOff() As Boolean
        If m_Initialized = True Then
            ' The result of TurnXRaysOff is not checked.
            frmMain.DefInstance.SRI_Xray_Control.TurnXRaysOff()
        Else
            Throw New ApplicationException("X-ray tube is not initialized.")
        End If
    End Function

    Public Overrides Function Interlock() As InterlockStatus
        ' The status is read once for this log line, even before initialization is checked, and
        ' read again for the decision.
        m_Logging.Write("Interlock = " & frmMain.DefInstance.SRI_Xray_Control.GetStatusInterLock.ToString(), 0)

        If m_Initialized = True Then
            ' A status above 10 is treated as safe. At 10 or below the X-rays are switched off
            ' before Unsafe is returned, so the caller receives an already-off tube.
            If (frmMain.DefInstance.SRI_Xray_Control.GetStatusInterLock > 10) Then
                Return InterlockStatus.Safe
            Else
                frmMain.DefInstance.SRI_Xray_Control.TurnXRaysOff()
                Return InterlockStatus.Unsafe
            End If
        Else
            Throw New ApplicationException("X-ray tube is not initialized.")
        End If
    End Function

    Public Overrides Function SetPowerToPreWarm() As Boolean
        ' These values are only stored, with no hardware call and no initialization check. They
        ' take effect at the next TurnOn.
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
        If m_Initialized = True Then
            GetPowerStatus.kVp = frmMain.DefInstance.SRI_Xray_Control.GetStatusKV
            GetPowerStatus.uA = frmMain.DefInstance.SRI_Xray_Control.GetStatusUA
        Else
            Throw New ApplicationException("X-ray tube is not initialized.")
        End If
    End Function

    Public Overrides ReadOnly Property WaitTimeToPreWarm() As Long
        Get
            Dim RegistrySettings As RegistryKey
            Dim WaitString As String
            ' Get the acquisition registry settings
            RegistrySettings = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", False)

            ' The value is opened read-only and trimmed; an empty or missing value gives the
            ' default. A non-numeric value makes CLng throw InvalidCastException.
            WaitString = CStr(RegistrySettings.GetValue("WarmUpWaitTime_PreWarm", "")).Trim
            RegistrySettings.Close()

            If WaitString.Length = 0 Then
                'default
                Return 120
            Else
                'in seconds
                Return CLng(WaitString)
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property WaitTimeToWarming() As Long
        Get
            Dim RegistrySettings As RegistryKey
            Dim WaitString As String
            ' Get the acquisition registry settings
            RegistrySettings = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", False)

            ' Same pattern as the pre-warm wait, using its own value name and a 120-second
            ' default.
            WaitString = CStr(RegistrySettings.GetValue("WarmUpWaitTime_Warming", "")).Trim
            RegistrySettings.Close()

            If WaitString.Length = 0 Then
                'default
                Return 120
            Else
                'in seconds
                Return CLng(WaitString)
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property WaitTimeToFullPower() As Long
        Get
            Dim RegistrySettings As RegistryKey
            Dim WaitString As String
            ' Get the acquisition registry settings
            RegistrySettings = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", False)

            ' Same pattern, with a 180-second default for full power.
            WaitString = CStr(RegistrySettings.GetValue("WarmUpWaitTime", "")).Trim
            RegistrySettings.Close()

            If WaitString.Length = 0 Then
                'default
                Return 180
            Else
                'in seconds
                Return CLng(WaitString)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fixed at 180 seconds and not read from the registry.
    ''' </summary>
    Public Overrides ReadOnly Property AllowableTimeOffBeforeFullWarmupCycleNeeded() As Long
        Get
            'in seconds
            Return 180
        End Get
    End Property

End Class
