''' <summary>
''' Tube Family
''' </summary>
Public Enum Tube_Type
    ''' <summary>
    ''' Starts at 1, so an unset Tube_Type (0) matches no member.
    ''' </summary>
    SRI = 1
    Kevex = 2
End Enum
