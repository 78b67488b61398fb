''' <summary>
''' Two scanner variants numbered from 1, so a default zero value matches neither member.
''' </summary>
Public Enum Scanner_Type
    Locus = 1
    Locus_SP = 2
End Enum
