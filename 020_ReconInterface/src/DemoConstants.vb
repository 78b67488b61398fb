Module DemoConstants

    ''' <summary>
    ''' All values are compile-time constants shared across the ReconInterface namespace.
    ''' </summary>
    Public Const CHECK_FOR_DEMO As Boolean = False
    Public Const COUNT_UP_TO_THIS As Integer = 1900
    Public Const UNLOCK_DEMO_CODE As Integer = -9

    Public Const DEMO_SEED As Integer = 9
    Public Const NUMBER_OF_DEMO_USES As Integer = 100

    Public Const REG_KEY_NAME As String = "Rpt" 'Begin with the letter 'R', then an unlikely set of characters
End Module
