Option Strict On
Option Explicit On
Module DemoCheck

    ''' <summary>
    ''' Module-private constant; only code inside DemoCheck can refer to it.
    ''' </summary>
    Const ERROR_KEY_DOES_NOT_EXIST As Integer = 35006
End Module
