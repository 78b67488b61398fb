' Wraps the user32 calls that MainForm uses for placement. GetDesktopDimensions reads the desktop
' window's screen rectangle, and StayOnTop raises a window to the topmost band without moving or
' resizing it. It also holds the RECT layout those calls fill and the OLE colour values used for
' the status label.
Option Strict Off
Option Explicit On
Module Misc
	
	Public Declare Function GetWindowRect Lib "user32"  (ByVal HWND As Integer, ByRef lpRect As RECT) As Integer
	Public Declare Function GetDesktopWindow Lib "user32"  () As Integer
	Public Declare Function GetClientRect Lib "user32"  (ByVal HWND As Integer, ByRef lpRect As RECT) As Integer
    Public Declare Function SetWindowPos Lib "user32" (ByVal HWND As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
	
	Public Const SWP_NOSIZE As Integer = 1
	Public Const SWP_NOMOVE As Short = 2
	Public Const HWND_TOPMOST As Short = -1
	' VB6 colour constants (OLE colour values, &HBBGGRR)
	Public Const vbRed As Integer = &HFF
	Public Const vbBlack As Integer = &H0
	
	''' <summary>
	''' The four Integers must stay in left, top, right, bottom order to match the Win32 RECT that
	''' GetWindowRect fills by reference.
	''' </summary>
	Public Structure RECT
		Dim Left_Renamed As Integer
		Dim Top As Integer
		Dim Right_Renamed As Integer
		Dim Bottom As Integer
	End Structure
	
	''' <summary>
	''' Returns the desktop window's rectangle in screen pixels.
	''' </summary>
	Public Function GetDesktopDimensions() As RECT
        Dim bResult As Integer
        Dim r As Misc.RECT
        Dim lh As Integer
        Dim lw As Integer
		
		bResult = GetWindowRect(GetDesktopWindow, r)
		lh = r.Bottom - r.Top
		lw = r.Right_Renamed - r.Left_Renamed
		
        GetDesktopDimensions = r
    End Function

    ''' <summary>
    ''' Makes the window with handle hWnd topmost without changing its position or size.
    ''' </summary>
    Public Sub StayOnTop(ByRef hWnd As Integer)
        Dim flags As Short
		
		' 2 Or 1 = 3. SetWindowPos then ignores the zero position and size and only changes the
		' z-order.
		flags = SWP_NOMOVE Or SWP_NOSIZE
		Call SetWindowPos(hWnd, HWND_TOPMOST, 0, 0, 0, 0, flags)
		
	End Sub
End Module
