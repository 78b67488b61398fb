' Form event handlers that drive the X-ray source and the stepper motors through the XRayMotor
' calls, reading parameters from the form's combo boxes and text boxes. Nearly every hardware call
' is preceded by DoEvents so pending UI messages are processed before the form blocks on the
' device. Shared state is kept in form fields: bXRayIsOn for the source, the l* fields for
' validated motion values, and mbMotorStopped. Selecting a motor switches the active motor,
' reloads its speed settings from a per-motor file and re-enables both limits. Shutdown runs X-ray
' off, motor shutdown, then closing communication, in that order.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class XRayController
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' The X-rays are switched off here only when gstrScannerType is "MS90"; the motor shutdown and
	''' the closing of communication run for every scanner type. The trailing End stops the process
	''' at once, so form closing events do not run after it.
	''' </summary>
	Private Sub ShutdownProgram()
		If (gstrScannerType = "MS90") Then
			MessageForm.DefInstance.lblMessage.Text = "Turning Off the X-Rays"
			Call VB6.ShowForm(MessageForm.DefInstance, 0, Me)
			' The timer is disabled before the off command, so its Tick handler cannot run during
			' shutdown.
			Timer_Renamed.Enabled = False
			System.Windows.Forms.Application.DoEvents()
			XRayMotor.evsXRayOff()
		End If
		
		System.Windows.Forms.Application.DoEvents()
		XRayMotor.evsMtrShutDn()
		System.Windows.Forms.Application.DoEvents()
		XRayMotor.evsCloseComm()
		End
	End Sub
	
	Private Sub cmbKVp_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbKVp.SelectedIndexChanged
		
		
	End Sub
	
	Private Sub cmdXRayOnOff_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdXRayOnOff.Click
        Dim ret As Integer
		' The button stays disabled until the very end of the handler, on every path, so a second
		' click cannot start an overlapping on or off sequence.
		cmdXRayOnOff.Enabled = False
		If bXRayIsOn = True Then
			MessageForm.DefInstance.lblMessage.Text = "Please wait while the X-Rays are turned off."
			Call VB6.ShowForm(MessageForm.DefInstance, 0, Me)
			System.Windows.Forms.Application.DoEvents()
			XRayMotor.evsXRayOff()
			cmdXRayOnOff.Text = "Turn &X-Ray On"
			bXRayIsOn = False
			MessageForm.DefInstance.Hide()
		Else
			System.Windows.Forms.Application.DoEvents()
            ' The turn-on attempt happens only when evsSwDr returns 0. Any other value leaves the
            ' flag, the button text and the form unchanged, and no message is shown.
            ret = XRayMotor.evsSwDr()
			If ret = 0 Then
				MessageForm.DefInstance.lblMessage.Text = "Please wait while the X-Rays are turned on."
				Call VB6.ShowForm(MessageForm.DefInstance, 0, Me)
				System.Windows.Forms.Application.DoEvents()
                ' The kVp and uA values are passed as the combo boxes' text. Success means the
                ' result equals evsPASSED; anything else hides the wait form and warns the user.
                If XRayMotor.evsXRayOn(cmbKVp.Text, cmbUA.Text) = XRayMotor.evsPASSED() Then
					'UPGRADE_WARNING: Couldn't resolve default property of object XRayMotor.evsPASSED. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					cmdXRayOnOff.Text = "Turn &X-Ray Off"
					' bXRayIsOn changes only after a confirmed result, so the flag and the button
					' caption stay in step.
					bXRayIsOn = True
					MessageForm.DefInstance.Hide()
				Else
					MessageForm.DefInstance.Hide()
					VB.MsgBox("The X-Rays could not be turned on.", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Warning")
				End If
			End If
		End If
		System.Windows.Forms.Application.DoEvents()
		cmdXRayOnOff.Enabled = True
		
	End Sub
	
	Private Sub cmdShowMotorControls_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdShowMotorControls.Click
		' The mode is chosen from the caption's first four characters. For example, "Show Motor
		' Controls" gives "Show", so the form expands to 10970 twips, converted to pixels; any
		' other caption shrinks it to 3480 twips.
		If VB.Left(cmdShowMotorControls.Text, 4) = "Show" Then
			cmdShowMotorControls.Text = "Hide Motor Controls"
			DefInstance.Height = VB6.TwipsToPixelsY(10970)
		Else
			cmdShowMotorControls.Text = "Show Motor Controls"
			DefInstance.Height = VB6.TwipsToPixelsY(3480)
		End If
		
	End Sub
	
	''' <summary>
	''' Validated text is stored in lStepTravel through CInt, which rounds fractions half to even,
	''' so "2.5" gives 2. Text that fails IsNumeric shows a message and sets Cancel, which keeps
	''' focus in the box. Text that is numeric but outside the Integer range passes IsNumeric, and
	''' CInt then raises an overflow.
	''' </summary>
	Private Sub txtStepTravel_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtStepTravel.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		If IsNumeric(txtStepTravel.Text) = True Then
			lStepTravel = CInt(txtStepTravel.Text)
		Else
			VB.MsgBox("Step Travel must be a number")
			Cancel = True
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	''' <summary>
	''' Same pattern as step travel. Note that the top speed box feeds lFinalSpeed.
	''' </summary>
	Private Sub txtTopSpeed_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtTopSpeed.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		If IsNumeric(txtTopSpeed.Text) = True Then
			lFinalSpeed = CInt(txtTopSpeed.Text)
		Else
			VB.MsgBox("Final Speed must be a number")
			Cancel = True
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	''' <summary>
	''' Same pattern; a valid value is stored in lInitialSpeed.
	''' </summary>
	Private Sub txtInitialSpeed_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtInitialSpeed.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		If IsNumeric(txtInitialSpeed.Text) = True Then
			lInitialSpeed = CInt(txtInitialSpeed.Text)
		Else
			VB.MsgBox("Initial Speed must be a number")
			Cancel = True
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	''' <summary>
	''' Same pattern; a valid value is stored in lAcceleration.
	''' </summary>
	Private Sub txtAcceleration_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAcceleration.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		If IsNumeric(txtAcceleration.Text) = True Then
			lAcceleration = CInt(txtAcceleration.Text)
		Else
			VB.MsgBox("Acceleration must be a number")
			Cancel = True
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub cmdShutdownMotor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdShutdownMotor.Click
		System.Windows.Forms.Application.DoEvents()
		XRayMotor.evsMtrShutDn()
	End Sub
	
	Private Sub cmdStartMotor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStartMotor.Click
		' Option index 0 maps to CW and index 1 to CCW. If neither option is checked, iDirection
		' keeps its default of 0. The step mode works the same way: 0 for full step, 1 for half
		' step.
		Dim iDirection As Short
		Dim iStepMode As Short
		'UPGRADE_WARNING: Couldn't resolve default property of object OptDirection(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If OptDirection.Item(0).Checked = True Then
			'UPGRADE_WARNING: Couldn't resolve default property of object XRayMotor.CW. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			iDirection = XRayMotor.CW()
			'UPGRADE_WARNING: Couldn't resolve default property of object OptDirection(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		ElseIf OptDirection.Item(1).Checked = True Then 
			'UPGRADE_WARNING: Couldn't resolve default property of object XRayMotor.CCW. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			iDirection = XRayMotor.CCW()
		End If
		
		'UPGRADE_WARNING: Couldn't resolve default property of object optStep(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If optStep.Item(0).Checked = True Then
			'UPGRADE_WARNING: Couldn't resolve default property of object XRayMotor.FULLSTEP. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			iStepMode = XRayMotor.FULLSTEP()
			'UPGRADE_WARNING: Couldn't resolve default property of object optStep(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		ElseIf optStep.Item(1).Checked = True Then 
			'UPGRADE_WARNING: Couldn't resolve default property of object XRayMotor.HALFSTEP. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			iStepMode = XRayMotor.HALFSTEP()
		End If
		System.Windows.Forms.Application.DoEvents()
		' The motion values are read directly from the text boxes here, not from the validated l*
		' fields. Arguments go in this order: acceleration, initial speed, top speed, step travel,
		' direction, step mode.
		XRayMotor.evsMtrRun(CInt(txtAcceleration.Text), CInt(txtInitialSpeed.Text), CInt(txtTopSpeed.Text), CInt(txtStepTravel.Text), iDirection, iStepMode)
		
	End Sub
	
	Private Sub cmdStopMotor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStopMotor.Click
		System.Windows.Forms.Application.DoEvents()
		XRayMotor.evsMtrStop()
		' The flag is set only after the stop request has been issued.
		mbMotorStopped = True
		
	End Sub
	
	''' <summary>
	''' Disabling the limit always reaches the motor. Enabling reaches it only once gbInitialized is
	''' True, so checking the box earlier changes only the checkbox.
	''' </summary>
	Private Sub chkLimitLeft_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLimitLeft.CheckStateChanged
		If chkLimitLeft.CheckState = System.Windows.Forms.CheckState.Checked Then
			System.Windows.Forms.Application.DoEvents()
			If gbInitialized = True Then
				XRayMotor.evsMtrLftLmtEnable()
			End If
		Else
			System.Windows.Forms.Application.DoEvents()
			XRayMotor.evsMtrLftLmtDisable()
		End If
		
		
	End Sub
	
	''' <summary>
	''' Same rule as the left limit: the disable always runs, and the enable waits for
	''' gbInitialized.
	''' </summary>
	Private Sub chkLimitRight_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLimitRight.CheckStateChanged
		If chkLimitRight.CheckState = System.Windows.Forms.CheckState.Checked Then
			System.Windows.Forms.Application.DoEvents()
			If gbInitialized = True Then
				XRayMotor.evsMtrRgtLmtEnable()
			End If
		Else
			System.Windows.Forms.Application.DoEvents()
			XRayMotor.evsMtrRgtLmtDisable()
		End If
	End Sub
	
	
	Private Sub LoadMotorProperties(ByRef iWhichMotor As Object)
		Dim tsAttribs As Object
		Dim FSys As Object
		Dim strAttribsFile As String
		Dim i As Short
		
		' The file name ends in the motor index formatted to two digits, so index 3 gives
		' "MotorStageAttribs03" under the install path's Motors folder.
		strAttribsFile = gstrInstallPath & "\Motors\MotorStageAttribs" & VB6.Format(iWhichMotor, "00")
		FSys = VB.CreateObject("Scripting.FileSystemObject") 'File System Object
		'Try to open motor attributes file. If error then we couldn't
		On Error Resume Next
		Err.Clear()
		tsAttribs = FSys.OpenTextFile(strAttribsFile, ForReading)
		If Err.Number<> 0 Then
			MsgBox("Could not find the file: " & vbCrLf & strAttribsFile, MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "Warning!")
			Exit Sub
		End If
		
		' Restoring normal error handling means a read failure, such as a file shorter than
		' thirteen lines, raises instead of passing silently.
		On Error GoTo 0
		For i = 1 To 10
			tsAttribs.SkipLine()
		Next 
		
		' Setting Text does not raise Validating, so the l* fields keep their last validated
		' values until the user leaves each box.
		txtAcceleration.Text = tsAttribs.ReadLine ' read in acceleration
		txtInitialSpeed.Text = tsAttribs.ReadLine ' read in initial speed
		txtTopSpeed.Text = tsAttribs.ReadLine ' read in top speed
		'UPGRADE_NOTE: Object tsAttribs may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
		tsAttribs = Nothing
		'UPGRADE_NOTE: Object FSys may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
		FSys = Nothing
		
	End Sub
	
	Private Sub cmbMotor_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbMotor.SelectedIndexChanged
		System.Windows.Forms.Application.DoEvents()
		'UPGRADE_WARNING: Couldn't resolve default property of object XRayMotor.evsChangeMot. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		XRayMotor.evsChangeMot(cmbMotor.SelectedIndex)
		' The labels and units depend on the exact item text "Rotation": degrees for rotation, mm
		' for every other motor.
		If cmbMotor.Text = "Rotation" Then
			cmdLinearStageMotion.Text = "Rotation Stage Motion"
			cmdLeftHome.Text = "Left (CW) Rotate Home"
			cmdRightHome.Text = "Right (CCW) Rotate Home"
			Label11.Text = "Degrees"
		Else
			cmdLinearStageMotion.Text = "Linear Stage Motion"
			cmdLeftHome.Text = "Left (CW) Linear Home"
			cmdRightHome.Text = "Right (CCW) Linear Home"
			Label11.Text = "mm"
		End If
		
		LoadMotorProperties(CShort(cmbMotor.SelectedIndex))
		
		System.Windows.Forms.Application.DoEvents()
		XRayMotor.evsMtrLftLmtEnable()
		System.Windows.Forms.Application.DoEvents()
		XRayMotor.evsMtrRgtLmtEnable()
		' Setting the boxes to Checked raises their CheckStateChanged handlers only when the state
		' actually changes. If it does and gbInitialized is True, each limit is enabled a second
		' time.
		chkLimitLeft.CheckState = System.Windows.Forms.CheckState.Checked
		chkLimitRight.CheckState = System.Windows.Forms.CheckState.Checked
		
	End Sub
	Private Sub HighlightControl(ByRef ctrl As System.Windows.Forms.Control)
		' Each FontChange call returns a new Font that is assigned back. Highlighting gives 12 pt
		' bold in RGB(200,0,0), and UnHighlightControl restores 10 pt regular in black.
		ctrl.Font = VB6.FontChangeBold(ctrl.Font, True)
		ctrl.Font = VB6.FontChangeSize(ctrl.Font, 12)
		'UPGRADE_WARNING: Couldn't resolve default property of object RGB(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		ctrl.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(200, 0, 0))
	End Sub
	Private Sub UnHighlightControl(ByRef ctrl As System.Windows.Forms.Control)
		ctrl.Font = VB6.FontChangeBold(ctrl.Font, False)
		ctrl.Font = VB6.FontChangeSize(ctrl.Font, 10)
		'UPGRADE_WARNING: Couldn't resolve default property of object RGB(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		ctrl.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
	End Sub
	
	Private Sub TimerKeepAlive_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerKeepAlive.Tick
		' NOTE - this is not an ideal solution to this problem.
		Try
			' Any exception from KeepAlive is swallowed, so a failed call neither reaches the user
			' nor stops later ticks.
			gShutterControl.KeepAlive()
		Catch exp As Exception

		End Try

	End Sub
End Class
