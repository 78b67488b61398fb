Option Strict Off
Option Explicit On
Public Module Time
	
	''' <summary>
	''' Seconds from the Unix epoch to the current local clock, with the epoch first moved into
	''' local time by the registry bias.
	''' </summary>
	Public Function GetTimeSince1970InSeconds(ByVal d As Date) As Long
		
        Dim RegKey As Microsoft.Win32.RegistryKey
        Dim nOffset As Long ' offset between local time and GMT
		
        'Read the Windows registry to determine time zone offset between GMT and local time
        RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\TimeZoneInformation")
        ' ActiveTimeBias is in minutes, UTC minus local, and is 0 when absent. For example, 300
        ' moves the epoch to 12/31/1969 19:00 local.
        nOffset = RegKey.GetValue("ActiveTimeBias", 0)
        RegKey.Close()
		
        'get the zero date (1/1/1970)
        d = #1/1/1970#
        'adjust the zero date to local time
        d = d.AddMinutes(-nOffset)
		
        'convert delta of the zero date and now to seconds
        GetTimeSince1970InSeconds = DateDiff(Microsoft.VisualBasic.DateInterval.Second, d, Now)
		
    End Function
End Module
