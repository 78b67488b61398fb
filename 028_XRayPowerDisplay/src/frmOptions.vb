' Lets the user shrink or grow the main window and its controls, and keeps this dialog above other
' windows. The Shrink and Grow buttons pass 0.9 or 1.1 to ChangeApplicationSize, which multiplies
' a running size factor by it and rescales MainForm's default instance only when the product stays
' between 0.5 and 4. Load resets that factor to 1, so the limits count only the steps taken since
' this form last loaded.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Reflection.Assembly
Friend Class frmOptions
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Product of all accepted size steps since Load.
    ''' </summary>
    Private dAccumulativeSizeFactor As Double

    Public Sub New()
        MyBase.New()
        ' Takes this object as the shared default instance only while DefInstance is creating it,
        ' or when this form is the application's start-up form.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmOptions
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmOptions
        Get
            ' Creates a fresh default instance after the previous one is closed and disposed.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmOptions()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As frmOptions)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region 

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub cmdShrink_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdShrink.Click
        ChangeApplicationSize(0.9)
    End Sub

    Private Sub cmdGrow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGrow.Click
        ChangeApplicationSize(1.1)
    End Sub

    Private Sub ChangeApplicationSize(ByRef sFactor As Single)
        ' changes the size of the application
        Dim frm As Object
        Dim r As RECT

        ' limit how much you can shrink or grow the GUI
        If dAccumulativeSizeFactor * sFactor > 4 Or dAccumulativeSizeFactor * sFactor < 0.5 Then Exit Sub

        ' Starting from 1, six shrinks are accepted (0.9^6 ≈ 0.53), and a seventh (≈ 0.48) is
        ' refused by the check above.
        dAccumulativeSizeFactor = dAccumulativeSizeFactor * sFactor

        ' update GUI
        lblSizeFactor.Text = CStr(dAccumulativeSizeFactor)

        'resize main form
        r = GetDesktopDimensions()
        MainForm.DefInstance.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(MainForm.DefInstance.Width) * sFactor)
        MainForm.DefInstance.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(MainForm.DefInstance.Height) * sFactor)
        ' Moves the form to the desktop's top edge and lines its right edge up with the desktop's
        ' right side.
        MainForm.DefInstance.Top = VB6.TwipsToPixelsY(r.Top)
        MainForm.DefInstance.Left = VB6.TwipsToPixelsX((r.Right_Renamed - r.Left_Renamed) * VB6.TwipsPerPixelX() - VB6.PixelsToTwipsX(MainForm.DefInstance.Width))
        ' now go and change all the control heights, widths, locations and fonts
        On Error Resume Next
        ' Controls are late-bound Objects, so a control lacking one of these properties raises an
        ' error that On Error Resume Next skips.
        For Each frm In MainForm.DefInstance.Controls
            frm.Width = frm.Width * sFactor
            frm.Height = frm.Height * sFactor
            frm.Left = frm.Left * sFactor
            frm.Top = frm.Top * sFactor
            frm.Font = VB6.FontChangeSize(frm.Font, frm.Font.Size * sFactor)
        Next frm
    End Sub

    Private Sub frmOptions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Pins the default instance's window above others.
        StayOnTop(DefInstance.Handle.ToInt32)
        ' initialize accumulator variable
        dAccumulativeSizeFactor = 1
        lblSizeFactor.Text = CStr(dAccumulativeSizeFactor)
    End Sub
End Class
