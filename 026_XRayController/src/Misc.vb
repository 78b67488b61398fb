' Declares the Win32 kernel32 Sleep call, which blocks the calling thread for a number of
' milliseconds.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Module Misc

    Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

End Module
