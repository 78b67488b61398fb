' Defines the file open mode constants passed to the OpenTextFile calls of
' Scripting.FileSystemObject.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Module Globals_Renamed
	Public Const ForReading As Short = 1
	Public Const ForWriting As Short = 2
	Public Const ForAppending As Short = 8
End Module
