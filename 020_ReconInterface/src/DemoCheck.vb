Option Strict On
Option Explicit On
Module DemoCheck

    ''' <summary>
    ''' Module-private constant; only code inside DemoCheck can refer to it.
    ''' </summary>
    Const ERROR_KEY_DOES_NOT_EXIST As Integer = 35006

    ''' <summary>
    ''' True while the program may run. With CHECK_FOR_DEMO off this is the full version and the
    ''' answer is always True. A demo counts each start in the REG_KEY_NAME value of
    ''' HKLM\SOFTWARE\GEMS\Recon: it starts at DEMO_SEED and each start adds
    ''' COUNT_UP_TO_THIS / NUMBER_OF_DEMO_USES, so after NUMBER_OF_DEMO_USES starts it reaches
    ''' COUNT_UP_TO_THIS and the demo has timed out (False). UNLOCK_DEMO_CODE there unlocks it.
    ''' </summary>
    Public Function CheckDemoTimeOut() As Boolean
        Dim key As Microsoft.Win32.RegistryKey
        Dim iCount As Integer

        If Not CHECK_FOR_DEMO Then
            Return True
        End If

        key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\GEMS\Recon")
        iCount = CInt(key.GetValue(REG_KEY_NAME, DEMO_SEED))

        If iCount = UNLOCK_DEMO_CODE Then
            key.Close()
            Return True
        End If

        If iCount >= COUNT_UP_TO_THIS Then
            key.Close()
            Return False
        End If

        key.SetValue(REG_KEY_NAME, iCount + COUNT_UP_TO_THIS \ NUMBER_OF_DEMO_USES)
        key.Close()
        Return True
    End Function
End Module
