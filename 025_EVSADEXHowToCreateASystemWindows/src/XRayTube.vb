Imports Microsoft.Win32

Public Module Time
    Public Function GetTimeSince1970InSeconds(ByVal d As Date) As Long
        '/// correct bias for current timezone
        Dim base As RegistryKey
        base = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\TimeZoneInformation")
        Dim Bias As Long = CLng(base.GetValue("ActiveTimeBias", 0))
        ' 621355968000000000 ticks is 1970-01-01 00:00.
        Dim epoch As Date = New Date(621355968000000000L)
        ' ActiveTimeBias is the number of minutes added to local time to get UTC. Shifting the
        ' epoch by -Bias expresses it in local time, so its difference from the local d is
        ' UTC-based. For example, with a bias of -60 the base is 01:00, and an hour more is
        ' subtracted.
        epoch = epoch.AddMinutes(-Bias)
        Return DateDiff(DateInterval.Second, epoch, d)
    End Function 'GetTimeSince1970InSeconds
End Module 'Time
    
' x-ray tube
Public MustInherit Class XRayTube
    ' NOTE when setting these values they are not set immediately
    Protected m_Desired_kVp As Double = 0
    Protected m_Desired_uA As Double = 0
    Protected m_Monitored_kVp As Double = 0
    Protected m_Monitored_uA As Double = 0
    MustOverride Function Close() As Boolean

    Public Structure PowerStatus
        Public kVp As Double
        Public uA As Double
    End Structure 'PowerStatus
    Public Enum InterlockStatus
        Safe
        Unsafe
    End Enum
    ' setters
    Public Property kVp() As Double
        Get
            Return m_Monitored_kVp
        End Get
        Set(ByVal Value As Double)
            m_Desired_kVp = Value
        End Set
    End Property
    Public Property uA() As Double
        Get
            Return m_Monitored_uA
        End Get
        Set(ByVal Value As Double)
            m_Desired_uA = Value
        End Set
    End Property

    MustOverride Function TurnOn() As Boolean
    MustOverride Function TurnOff() As Boolean
    ' warm-up timing
    MustOverride ReadOnly Property WaitTimeToPreWarm() As Long
    MustOverride ReadOnly Property WaitTimeToWarming() As Long
    MustOverride ReadOnly Property WaitTimeToFullPower() As Long
    MustOverride ReadOnly Property AllowableTimeOffBeforeFullWarmupCycleNeeded() As Long
    ' interlock sense
    MustOverride Function Interlock() As InterlockStatus

    ' heat and ion pump control
    MustOverride Function SetPowerToPreWarm() As Boolean
    MustOverride Function SetPowerToWarming() As Boolean
    MustOverride Function SetPowerToFull() As Boolean

    MustOverride Function GetPowerStatus() As PowerStatus
End Class 'XRayTube
    
