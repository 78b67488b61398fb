''' <summary>
''' Three trigger modes numbered from 1, so a default zero value matches no member.
''' </summary>
Public Enum TriggerMode
    Internal = 1
    Edge = 2
    BreathHold = 3
End Enum
