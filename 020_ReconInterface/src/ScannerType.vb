' Holds one shared string, TypeOfScanner, that any code in the project can read or set.
Option Strict Off
Option Explicit On

Module ScannerType
	Public TypeOfScanner As String

End Module
