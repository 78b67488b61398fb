''' <summary>
''' One entry of the server list. Setting strURL also fills strIPAddress and lPortNumber.
''' </summary>
Class TORBETORBeamServerInfo

	Private mvarstrIPAddress As String
	Private mvarstrComputerName As String
	Public strComputerDescription As String
	Public lPortNumber As Integer
	Private mvarstrVersion As String
	Private mvarstrURL As String

	Public Property strURL() As String
        Get
            strURL = mvarstrURL
        End Get
		Set(ByVal Value As String)

			Dim iStart As Int16
			Dim iStartPort As Int16
			Dim lIPAddressLength As Int16
			Dim iStrLenValueMinusIPAddressMinusPort As Int16
			Dim iEnd As Int16

			mvarstrURL = Value
			iStart = InStr(1, Value, "http://") + Len("http://")
			' iEnd is the first "/" after the host (21 in that example), or one past the end when
			' there is no path.
			iEnd = InStr(iStart, Value, "/")
			If iEnd = 0 Then iEnd = Len(Value) + 1
			iStartPort = InStr(iStart, Value, ":") + 1
			' A missing colon, or one after iEnd, means no port, so iStartPort moves past iEnd and
			' the port length goes negative.
			If iStartPort = 1 OrElse iStartPort > iEnd Then iStartPort = iEnd + 1
			lIPAddressLength = iStartPort - 1 - Len("http://") - 1
			iStrLenValueMinusIPAddressMinusPort = iEnd - iStartPort
			mvarstrIPAddress = Mid(Value, iStart, lIPAddressLength)
			If iStrLenValueMinusIPAddressMinusPort > 0 Then
				' The example yields "8080"; port text that is not numeric makes CInt throw.
				lPortNumber = CInt(Mid(Value, iStartPort, iStrLenValueMinusIPAddressMinusPort))
			Else
				lPortNumber = 80
			End If

		End Set
	End Property

	Public Property strVersion() As String
        Get
            strVersion = mvarstrVersion
        End Get
		Set(ByVal Value As String)
			mvarstrVersion = Value
		End Set
	End Property

	Public Property strComputerName() As String
        Get
            strComputerName = mvarstrComputerName
        End Get
		Set(ByVal Value As String)
			mvarstrComputerName = Value
		End Set
	End Property

	Public Property strIPAddress() As String
        Get
            strIPAddress = mvarstrIPAddress
        End Get
		Set(ByVal Value As String)
			' Setting the address directly leaves strURL and lPortNumber unchanged.
			mvarstrIPAddress = Value
        End Set
    End Property

End Class
