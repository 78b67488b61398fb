''' <summary>
''' Scan Locus Specific Settings For Tests Specific to The Locus Imaging System
''' </summary>
Public Enum Tube
    Kevex_925 = 1
    Kevex_924 = 2
    Kevex_724 = 3
    ''' <summary>
    ''' SRI is 4 here but 1 in Tube_Type, so casting between them by number mismatches.
    ''' </summary>
    SRI = 4
End Enum
