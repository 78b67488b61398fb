' Provides a Windows Forms control panel for a rotation servo stage, where each button forwards to
' the shared ServoRotationRS9 module to initialize, enable or disable, home, stop, continue, make
' absolute or incremental moves in degrees or steps, or run a back-and-forth sweep. After
' Initialize, a 500 ms timer polls position and limit switches into labels. The m_bQuit flag is
' shared by Quit, the sweep and the poll, so each stops calling the hardware once Quit has been
' pressed. Communication is closed before the form closes and the process ends.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class FrmServoRotation
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Set only by Quit. The sweep and UpdatePosition check it between hardware calls, because
	''' their DoEvents calls let the Quit handler run in the middle of them.
	''' </summary>
	Private m_bQuit As Boolean
    Const gstrFormCaption As String = "Servo Rotation - RS-9"
	
	<System.STAThread()> Public Shared Sub Main()
		System.Windows.Forms.Application.Run(New FrmServoRotation())
	End Sub
	
	Public Sub New()
		MyBase.New()
		' Registers the default instance: either the DefInstance getter is building it, or this is
		' the first form of the entry point's type, which Main creates. Any failure reading the
		' entry point is swallowed.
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
	Private Shared m_vb6FormDefInstance As FrmServoRotation
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As FrmServoRotation
		Get
			' Lazily builds a new form when none exists or the held one is disposed. The flag set
			' around construction sends the constructor down its first branch.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New FrmServoRotation()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As FrmServoRotation)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region
	
	Private Sub FrmServoRotation_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' DefInstance is this same startup form, because the constructor registered it.
		DefInstance.Text = gstrFormCaption
		' Polling stays off until Initialize has run, so no position reads reach the hardware
		' before setup.
		Timer1.Enabled = False
		m_bQuit = False
		
	End Sub
	
	Private Sub cmdInitialize_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdInitialize.Click
		System.Windows.Forms.Application.DoEvents()
		cmdInitialize.Enabled = False
		DefInstance.Text = "Servo Rotation - RS-9 - Initializing"
		
		' Initialization runs synchronously on the UI thread while the caption shows Initializing.
		' cmdInitialize stays disabled afterwards, so it runs once per session.
		ServoRotationRS9.ServoRotationInitialize()
        HighlightControl(lblHasBeenHomed)
		
		' Polling starts only after initialization returns and the homed label is highlighted.
		Timer1.Interval = 500
		Timer1.Enabled = True
		DefInstance.Text = gstrFormCaption
		
	End Sub
	
	Private Sub cmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQuit.Click
		' The order matters: the flag goes first so loops bail at their next check, then the timer
		' stops. DoEvents lets a running sweep or poll see the flag and return before
		' communication closes, and End then terminates the process.
		m_bQuit = True
		Timer1.Enabled = False
		System.Windows.Forms.Application.DoEvents()
		
		ServoRotationRS9.ServoRotationCloseComm()
		Me.Close()
		End
		
	End Sub
	
    Private Sub cmdStop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStop.Click
        cmdStop.Enabled = False

        ServoRotationRS9.servoRotationStop()
        cmdStop.Enabled = True

    End Sub

    Private Sub cmdContinue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdContinue.Click
        cmdContinue.Enabled = False

        ServoRotationRS9.ServoRotationContinue()

        cmdContinue.Enabled = True

    End Sub
	

    ''' <summary>
    ''' Homes CCW, waits for the operator to dismiss the message, and reads the current absolute
    ''' angle. It then repeatedly steps +1 degree 360 times and -1 degree 360 times. Starting at 0,
    ''' it visits 1 through 360, then 359 back to 0.
    ''' </summary>
    Private Sub cmdAccuracyTest_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAccuracyTest.Click

        Dim intIndex As Short
        Dim sngInc As Short
        Dim sngPosInDegree As Single

        System.Windows.Forms.Application.DoEvents()

        ServoRotationRS9.ServoRotationHomeCCW()
        MsgBox("Mark the gantry")

        sngPosInDegree = ServoRotationRS9.ServoRotationGetAbsPosInDegrees()

TryNext:
        System.Windows.Forms.Application.DoEvents()
        ' The only exit: the flag is checked once per full out-and-back cycle, so Quit takes
        ' effect after the cycle in progress finishes.
        If m_bQuit = True Then
            GoTo GetOut
        End If

        sngInc = 1
        For intIndex = 1 To 360
            System.Windows.Forms.Application.DoEvents()
            sngPosInDegree = sngPosInDegree + sngInc
            ' The extra parentheses pass the value as an expression, so a ByRef parameter cannot
            ' alter sngPosInDegree.
            ServoRotationRS9.ServoRotationStageMotionInDeg((sngPosInDegree))
        Next intIndex

        sngInc = -1

        For intIndex = 1 To 360
            System.Windows.Forms.Application.DoEvents()
            sngPosInDegree = sngPosInDegree + sngInc
            ServoRotationRS9.ServoRotationStageMotionInDeg((sngPosInDegree))
        Next intIndex

        GoTo TryNext

GetOut:

    End Sub
	
	Private Sub cmdDisable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDisable.Click
		
		System.Windows.Forms.Application.DoEvents()
		ServoRotationRS9.ServoRotationDisable()
		
	End Sub
	
	Private Sub cmdEnable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEnable.Click
		
		System.Windows.Forms.Application.DoEvents()
		ServoRotationRS9.servoRotationEnable()
		
	End Sub
	
	
	Private Sub cmdAbsolutePositionInDegrees_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAbsolutePositionInDegrees.Click
		
		cmdAbsolutePositionInDegrees.Enabled = False
		' Non-numeric text is ignored without a message, and the button is re-enabled either way.
		' Fix(100*x)/100 truncates toward zero to two decimals: 12.3456 gives 1234.56, then 1234,
		' then 12.34; -1.239 gives -1.23.
		If VB.IsNumeric(txtPositionInDegrees.Text) Then
			' The checkbox chooses between the call that waits for the move and the one that does
			' not.
			If chkAbsoluteWaiting.CheckState = System.Windows.Forms.CheckState.Checked Then
                ServoRotationRS9.ServoRotationStageMotionInDeg(Fix(100 * CDbl(txtPositionInDegrees.Text)) / 100)
            Else
                ServoRotationRS9.StageMotionInDegNoWaiting(Fix(100 * CDbl(txtPositionInDegrees.Text)) / 100)
            End If
		End If
		cmdAbsolutePositionInDegrees.Enabled = True
		
	End Sub
	
	Private Sub cmdAbsolutePositionInSteps_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAbsolutePositionInSteps.Click
		
		cmdAbsolutePositionInSteps.Enabled = False
        ' CInt rounds half to even, so "2.5" moves 2 steps. Numeric text outside Integer range
        ' makes CInt throw.
        If IsNumeric(txtPositionInSteps.Text) Then
            If chkAbsoluteWaiting.CheckState = System.Windows.Forms.CheckState.Checked Then
                ServoRotationRS9.servoRotationStageMotionInSteps(CInt(txtPositionInSteps.Text))
            Else
                ServoRotationRS9.StageMotionInStepsNoWaiting(CInt(txtPositionInSteps.Text))
            End If
        End If
		cmdAbsolutePositionInSteps.Enabled = True
		
	End Sub
	
	Private Sub cmdIncrementalPositionInDegrees_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdIncrementalPositionInDegrees.Click
		
		cmdIncrementalPositionInDegrees.Enabled = False
		If VB.IsNumeric(txtIncrementalPositionInDegrees.Text) Then
			' The incremental moves use their own waiting checkbox but the same two-decimal
			' truncation as the absolute degree move.
			If chkIncrementalWaiting.CheckState = System.Windows.Forms.CheckState.Checked Then
                ServoRotationRS9.StageMotionInDegreesIncremental(Fix(100 * CDbl(txtIncrementalPositionInDegrees.Text)) / 100)
            Else
                ServoRotationRS9.StageMotionInDegIncrNoWaiting(Fix(100 * CDbl(txtIncrementalPositionInDegrees.Text)) / 100)
            End If
		End If
		cmdIncrementalPositionInDegrees.Enabled = True
		
	End Sub
	
	Private Sub cmdIncrementalPositionInSteps_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdIncrementalPositionInSteps.Click
		
		cmdIncrementalPositionInSteps.Enabled = False
        If IsNumeric(txtIncrementalPositionInSteps.Text) Then
            If chkIncrementalWaiting.CheckState = System.Windows.Forms.CheckState.Checked Then
                ServoRotationRS9.StageMotionInStepsIncremental(CInt(txtIncrementalPositionInSteps.Text))
            Else
                ServoRotationRS9.StageMotionInStepsIncrNoWaiting(CInt(txtIncrementalPositionInSteps.Text))
            End If
        End If
		cmdIncrementalPositionInSteps.Enabled = True
		
	End Sub
	
	Private Sub cmdHomeTrue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHomeTrue.Click
		
		System.Windows.Forms.Application.DoEvents()
		ServoRotationRS9.servoRotationHomeTrue()
		
	End Sub
	
	Private Sub cmdHomeCCW_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHomeCCW.Click
		
		System.Windows.Forms.Application.DoEvents()
		ServoRotationRS9.servoRotationHomeCCW()
		
	End Sub
	
	Private Sub cmdHomeCW_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHomeCW.Click
		
		System.Windows.Forms.Application.DoEvents()
		ServoRotationRS9.servoRotationHomeCW()
		
	End Sub
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		
		' The timer is off during the poll, so a tick cannot re-enter UpdatePosition while its
		' DoEvents calls are pumping messages.
		Timer1.Enabled = False
		
		UpdatePosition()
		
		Timer1.Enabled = True
		
	End Sub
	
	''' <summary>
	''' Bold, 10 pt dark red marks an active state. UnHighlightControl restores regular 9 pt black,
	''' so the pair acts as an on/off indicator.
	''' </summary>
	Private Sub HighlightControl(ByRef ctrl As System.Windows.Forms.Control)
		
		ctrl.Font = VB6.FontChangeBold(ctrl.Font, True)
		ctrl.Font = VB6.FontChangeSize(ctrl.Font, 10)
		ctrl.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(200, 0, 0))
		
	End Sub
	
	Private Sub UnHighlightControl(ByRef ctrl As System.Windows.Forms.Control)
		
		ctrl.Font = VB6.FontChangeBold(ctrl.Font, False)
		ctrl.Font = VB6.FontChangeSize(ctrl.Font, 9)
		ctrl.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
		
	End Sub
	
	Private Sub UpdatePosition()
		
		' Each of the four reads is preceded by a quit check and DoEvents. Once Quit is pressed,
		' GoTo skips every remaining read so nothing touches closed communication.
		If m_bQuit = True Then GoTo GetOut
		System.Windows.Forms.Application.DoEvents()
		lblAbsPosDegrees.Text = VB6.Format(CDbl(ServoRotationRS9.ServoRotationGetAbsPosInDegrees()), "0.000")
		
		If m_bQuit = True Then GoTo GetOut
		System.Windows.Forms.Application.DoEvents()
		' Adds thousands separators, so 1234567 shows as 1,234,567.
		lblAbsPosSteps.Text = VB6.Format( _
                                          ServoRotationRS9.servoRotationGetAbsPosInSteps(), _
                                          "###,###,###")
		
		If m_bQuit = True Then GoTo GetOut
		System.Windows.Forms.Application.DoEvents()
        ' A switch value of 1 highlights the label; any other value clears it.
        If ServoRotationRS9.ServoRotationCCWLimitSwitch() = 1 Then
            HighlightControl(lblCCWLimitSw)
        Else
            UnHighlightControl(lblCCWLimitSw)
        End If

        If m_bQuit = True Then GoTo GetOut
        System.Windows.Forms.Application.DoEvents()
        If ServoRotationRS9.servoRotationCWLimitSwitch() = 1 Then
            HighlightControl(lblCWLimitSw)
        Else
            UnHighlightControl(lblCWLimitSw)
        End If


GetOut:

    End Sub


End Class
