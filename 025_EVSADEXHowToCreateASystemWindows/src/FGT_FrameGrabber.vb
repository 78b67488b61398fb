''' <summary>
''' Wraps the native fgt.dll frame grabber library for a monochrome camera at fixed CCD dimensions.
''' Construction initializes the grabber with the caller's binning, throws if that fails, then
''' registers the window handle to receive WM_FGT_MESSAGE notifications. Snap starts an acquisition,
''' GetFrameBuffer hands back a buffer address as an integer, and Close shuts the library down.
''' Reinitialize repeats the init with a new binning but does not register the window again.
''' </summary>
Public Class FGT_FrameGrabber
  ' member variables
  Private m_connected As Boolean = False
	
' Constants
		Const CCD_WIDTH_8M As Integer = 2300	'Width of the CCD array
		Const CCD_HEIGHT_8M As Integer = 3500	'Height of the CCD array
		Const SRC_MONO As Integer = 1		  '1 for monochrome, 2 for color
		Public Const WM_FGT_MESSAGE As Integer = 1481
		Const ePrDefPixelsAndLinearity As Integer = 2

		'Include FrameGrabber TOOLS library
		Private Declare Function FGTInit Lib "fgt.dll" (ByVal Width As Integer, ByVal Height As Integer, ByVal Source As Integer, ByVal nbImages As IntPtr, ByVal Binning As Integer, ByVal Trig As Integer, ByVal NegSync As Integer) As Integer
		Private Declare Sub FGTConfigMsg Lib "fgt.dll" (ByVal hWnd As Integer, ByVal msg As Integer)
		Private Declare Function FGTAcqSnap Lib "fgt.dll" (ByVal eProcessing As Integer, ByVal bDeferredProcessing As Integer) As Integer
		Private Declare Function FGTGetFrameBuffer Lib "fgt.dll" (ByVal index As Integer) As IntPtr
		Private Declare Function FGTClose Lib "fgt.dll" () As Integer
		Private Declare Function FGTGetProperties Lib "fgt.dll" () As Integer

    Public Sub New(ByVal hWnd As Integer, ByVal binning As Integer)
      Dim RC As Integer

      ' initialize the Frame Grabber
      RC = FGTInit(CCD_WIDTH_8M, CCD_HEIGHT_8M, SRC_MONO, IntPtr.Zero, binning, 0, 1)

      ' FGTInit reports success with 0; any other code throws, so a constructed object is always
      ' marked connected.
      If RC = 0 Then
        m_connected = True
      Else
        Throw New ApplicationException("Could not connect to the Frame Grabber.")
      End If

      RC = FGTGetProperties()

      'Initialize the FrameGrabber for Windows Messaging
      FGTConfigMsg(hWnd, WM_FGT_MESSAGE)

    End Sub

    ''' <summary>
    ''' Returns False only when FGTClose gives -1; every other code counts as success.
    ''' </summary>
    Public Function Close() As Boolean
      Dim rc As Integer
      Dim ReturnCode As Boolean = True

      rc = FGTGetProperties()
      rc = FGTClose()
      If rc = -1 Then ReturnCode = False
      Return ReturnCode

    End Function

    Public Function Snap() As Boolean

      'Snap the image
      Dim rc As Integer
      Dim ReturnCode As Boolean = True
      ' Passes processing mode 2 with deferred processing set to 1; only -1 is treated as failure.
      rc = FGTAcqSnap(ePrDefPixelsAndLinearity, 1)
      If rc = -1 Then
        Return False
      End If
      Return ReturnCode
    End Function

    Public Function GetFrameBuffer(ByVal index As Integer) As Integer
      'Returns a pointer to the Image Array
      Dim ptr As IntPtr

      ptr = FGTGetFrameBuffer(index)
      ' On a 64-bit process ToInt32 throws OverflowException when the address does not fit in 32
      ' bits.
      Return ptr.ToInt32

    End Function

    Public Function Reinitialize(ByVal binning As Integer) As Boolean
      Dim rc As Integer

      ' Cleared first so a failed init leaves the object marked disconnected when the exception
      ' propagates.
      m_connected = False

      ' INITIALIZE THE FRAME GRABBER
      rc = FGTInit(CCD_WIDTH_8M, CCD_HEIGHT_8M, SRC_MONO, IntPtr.Zero, binning, 0, 1)

      If rc = 0 Then
        m_connected = True
      Else
        Throw New ApplicationException("Could not reinitialize the Frame Grabber.")
      End If

      Return True
    End Function
End Class
