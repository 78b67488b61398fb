' A popup form that slides up from just below the bottom-right corner of the primary screen's
' working area, rests for a while, then slides back down and hides. Load places it below the
' working area, and Start (called by ShowModeless and ShowModal) arms Timer1, whose Tick moves the
' form 3 pixels up or down according to m_DirectionIsUp. Clicking the label, the form or the
' optional button calls HidePopup, which turns the motion downward. ShowModal blocks in
' WaitForClick until the downward slide clears m_FormIsVisible. ShowButton must come before a Show
' call, because that call uses the button flag once and then clears it.
Option Strict Off
Option Explicit On
Friend Class MSNPopup
    Inherits System.Windows.Forms.Form
#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As MSNPopup
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' The getter builds a new form when none is held or the held one is disposed.
    ''' m_InitializingDefInstance tells the constructor that the getter is creating it, so the new
    ''' form registers itself.
    ''' </summary>
    Public Shared Property DefInstance() As MSNPopup
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New MSNPopup()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As MSNPopup)
            m_vb6FormDefInstance = Value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' True moves the form up on each tick and False moves it down. It is set to False on reaching
    ''' the top, so the next tick after the pause starts the downward slide.
    ''' </summary>
    Private m_DirectionIsUp As Boolean
    Private m_FormIsVisible As Boolean
    ''' <summary>
    ''' The pause at the top, in milliseconds, which is used directly as the timer interval. Zero
    ''' keeps the form up until it is clicked.
    ''' </summary>
    Private m_DisplayTime As Long
    Private m_ButtonResult As BUTTON_RESULT
    Private m_ShowButton As Boolean
    ''' <summary>
    ''' Top before the previous downward step, used to detect a form that is no longer moving.
    ''' </summary>
    Private m_LastTop As Integer

    Public Enum BUTTON_RESULT
        Clicked
        NotClicked
    End Enum

    Public Sub New()
        MyBase.New()

        '==== Added by the VB6 to VB.NET Conversion Assistant
        If m_vb6FormDefInstance Is Nothing Then
            ' When DefInstance is constructing the form it becomes the shared instance; otherwise
            ' a form becomes the default only if its type declares the entry point.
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
        '----

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    Private Sub MSNPopup_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        m_ButtonResult = BUTTON_RESULT.NotClicked
        Me.TopMost = False
        ' Starting at the working-area bottom hides the form below the visible area. Left leaves a
        ' 10-pixel margin: with right edge 1920 and width 300, Left is 1610.
        Me.Top = Screen.PrimaryScreen.WorkingArea.Bottom
        Me.Left = Screen.PrimaryScreen.WorkingArea.Right - (Me.Width + 10)
        m_DirectionIsUp = True

        m_FormIsVisible = False
    End Sub
    Public Sub Start(Optional ByVal time As Long = 0)
        m_DirectionIsUp = True
        m_FormIsVisible = True

        m_DisplayTime = time
        Me.Timer1.Enabled = True
    End Sub

    Private Sub lblMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMessage.Click
        HidePopup()
    End Sub

    Private Sub MSNPopup_MouseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Click
        HidePopup()
    End Sub
    ''' <summary>
    ''' A 10 ms interval makes the first downward step almost immediate, and that tick restores 15
    ''' ms. A click during the upward slide reverses it at once. A click on a form resting at the
    ''' top re-enables the stopped timer.
    ''' </summary>
    Private Sub HidePopup()
        Me.TopMost = False
        m_DirectionIsUp = False
        Me.Timer1.Interval = 10
        Me.Timer1.Enabled = True
    End Sub
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        Dim iStep As Integer

        'pixels to move on each tick
        iStep = 3

        System.Windows.Forms.Application.DoEvents()
        ' Resetting the interval on every tick also cancels the long display-time interval once
        ' the pause has passed.
        Me.Timer1.Interval = 15

        If m_DirectionIsUp Then
            Me.Top = Me.Top - (iStep)
            ' With working-area bottom 1040 and height 120, the slide stops once Top is 920 or
            ' less, which is 40 steps of 3 from 1040.
            If Me.Top <= Screen.PrimaryScreen.WorkingArea.Bottom - Me.Height Then
                If m_DisplayTime = 0 Then
                    'form visible until user clicks on label
                    Me.Timer1.Enabled = False
                Else
                    'setup timer to move form down
                    Me.Timer1.Interval = CInt(m_DisplayTime)
                End If
                ' The form is kept on top only while it rests fully shown.
                Me.TopMost = True
                m_DirectionIsUp = False
            End If
        Else
            Me.TopMost = False
            ' A window manager that keeps part of every window on the screen (openbox) holds it
            ' above the edge: a tick that finds it where the last one did ends the slide too.
            Dim held As Boolean = (Me.Top = m_LastTop)
            m_LastTop = Me.Top
            Me.Top = Me.Top + (iStep)
            ' Fully below the working area (or held). Clearing m_FormIsVisible is what releases
            ' WaitForClick.
            If Me.Top >= Screen.PrimaryScreen.WorkingArea.Bottom Or held Then
                'form is gone so disable timer1 and hide it
                Me.TopMost = False
                Me.Timer1.Enabled = False
                m_FormIsVisible = False
                Me.Hide()
            End If
        End If
    End Sub

    Public Sub WaitForClick()
        ' Sleeping and pumping messages keep Timer1 ticking on this same thread. The loop returns
        ' at once if the form is not visible.
        Do While (m_FormIsVisible = True)
            System.Threading.Thread.Sleep(10)
            System.Windows.Forms.Application.DoEvents()
        Loop
    End Sub
    Public Sub SetMessage(ByVal message As String)
        Me.lblMessage.Text = message
        ' Pumping messages lets the new label text paint before the form moves.
        System.Windows.Forms.Application.DoEvents()

    End Sub
    Public Sub ShowModeless(ByVal message As String, Optional ByVal time As Long = 0)
        m_ButtonResult = BUTTON_RESULT.NotClicked

        SetMessage(message)
        Me.Show()

        ' The button shows only if ShowButton was called since the last show. Clearing the flag
        ' hides the button next time unless ShowButton is called again.
        btnButton.Visible = m_ShowButton
        m_ShowButton = False

        Start(time)
    End Sub

    Public Sub ShowModal(ByVal message As String, Optional ByVal time As Long = 0)
        m_ButtonResult = BUTTON_RESULT.NotClicked

        SetMessage(message)
        Me.Show()

        btnButton.Visible = m_ShowButton
        m_ShowButton = False

        Start(time)
        WaitForClick()
    End Sub

    Private Sub btnScanControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnButton.Click

        ' Set before hiding so that GetButtonResult reads Clicked after ShowModal returns. Each
        ' Show call resets it to NotClicked.
        m_ButtonResult = BUTTON_RESULT.Clicked

        HidePopup()

    End Sub

    Public Function GetButtonResult() As BUTTON_RESULT
        Return m_ButtonResult
    End Function

    Public Sub ShowButton(ByVal label As String)
        btnButton.Text = label
        m_ShowButton = True
    End Sub

    Public Sub HideButton()
        btnButton.Visible = False
        m_ShowButton = False
    End Sub
End Class
