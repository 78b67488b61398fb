''' <summary>
''' Scan Locus Specific Settings For Tests Specific to The Locus Imaging System
''' </summary>
Public Enum ScanMethod
    ''' <summary>
    ''' Numbering starts at 1, so an unset ScanMethod (0) matches no member.
    ''' </summary>
    Short_Scan = 1
    Full_360 = 2
End Enum
