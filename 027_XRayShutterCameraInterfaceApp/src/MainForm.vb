' Drives an X-ray shutter through a ShutterServerProxy from a single form. On load it connects
' with InitialShutter, starts a 30-second KeepAlive timer, and fills the text boxes and option
' buttons from values under the local-machine ShutterServer registry key. On close it writes those
' same values back and then stops the shutter. The Start and Stop buttons validate the text boxes
' and push the trigger mode, divider and motor rate to the proxy before calling StartShutter, so
' the mode is set before the shutter runs. Check Status reads one status code and reflects it in
' two labels.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32
Friend Class MainForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Lazily created default instance returned by DefInstance; the constructor also stores the
	''' first start-up instance here.
	''' </summary>
	Private Shared m_vb6FormDefInstance As MainForm
	''' <summary>
	''' True only while DefInstance is constructing a form, so the constructor knows to register
	''' that new instance as the default.
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean
	Const ForReading As Short = 1
	Const ForWriting As Short = 2
	Const ForAppending As Short = 8

	''' <summary>
	''' One proxy per form, shared by every handler; all shutter calls go through it.
	''' </summary>
	Private Shutter As New ShutterServerProxy

	<STAThread()> Public Shared Sub Main()
		Application.Run(New MainForm())
	End Sub

	Public Sub New()
		MyBase.New()
		' Only the first form becomes the default. A form built directly, not through DefInstance,
		' counts only if MainForm declares the assembly's entry point. Any reflection error is
		' ignored and the form is simply not registered.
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
		InitializeComponent()
	End Sub

	Public Shared Property DefInstance() As MainForm
		Get
			' A closed form is disposed, so a new one is built in that case too. The flag is
			' raised around the constructor call so the new form stores itself as the default.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New MainForm()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As MainForm)
			m_vb6FormDefInstance = Value
		End Set
	End Property

	Private Sub cmdCheckStatus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCheckStatus.Click
		Dim Shutter_status As Integer
		' Status 1 lights the valid-frame label, 2 lights the busy label, and 3 lights both; any
		' other value, such as 0, clears both.
		Shutter_status = Shutter.getStatus()
		If (Shutter_status = 1) Or (Shutter_status = 3) Then
			HighlightControl(lblValidFrame)
		Else
			UnHighlightControl(lblValidFrame)
		End If
		If (Shutter_status = 2) Or (Shutter_status = 3) Then
			HighlightControl(lblBusy)
		Else
			UnHighlightControl(lblBusy)
		End If
	End Sub


	Private Sub cmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQuit.Click
		Me.Close()
	End Sub


	Private Sub cmdReset_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReset.Click
		' Clears only the valid-frame label; the busy label keeps its state until the next status
		' check.
		UnHighlightControl(lblValidFrame)
	End Sub


	Private Sub cmdStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStart.Click

		' Bin mode must be the exact text 1, 2 or 4, so 02 passes IsNumeric but fails here. VB's
		' And and Or do not short-circuit, so every check runs before the branch is chosen.
		If IsNumeric(txtNumExposures.Text) And IsNumeric(txtXRayOnTime.Text) And IsNumeric(txtXRayDecayTime.Text) And IsNumeric(txtBinMode.Text) And ((txtBinMode.Text = "1") Or (txtBinMode.Text = "2") Or (txtBinMode.Text = "4")) And IsNumeric(txtDivider.Text) Then

			' The divider is sent only in external mode. If no camera option is checked, no
			' trigger mode is sent and the proxy keeps its previous one.
			If optInternal.Checked Then
				If optCameraOnly.Checked Then
					Shutter.SetTriggerMode("INTERNAL_WITH_CAMERA")
				ElseIf optCameraAndTube.Checked Then
					Shutter.SetTriggerMode("INTERNAL_WITH_CAMERA_AND_TUBE")
				End If
			ElseIf optExternal.Checked Then
				Shutter.SetDivider(CShort(txtDivider.Text))
				If optCameraOnly.Checked Then
					Shutter.SetTriggerMode("EXTERNAL_WITH_CAMERA")
				ElseIf optCameraAndTube.Checked Then
					Shutter.SetTriggerMode("EXTERNAL_WITH_CAMERA_AND_TUBE")
				End If
			ElseIf optGatingInternal.Checked Then
				If optCameraOnly.Checked Then
					Shutter.SetTriggerMode("GATED_WITH_CAMERA")
				ElseIf optCameraAndTube.Checked Then
					Shutter.SetTriggerMode("GATED_WITH_CAMERA_AND_TUBE")
				End If
			End If

			' CShort rounds a fractional value, so 900.6 is sent as 901.
			Shutter.SetMotorRate(CShort(txtXRayDecayTime.Text))

			' On-time text is divided by ten before sending: the default 2500 becomes 250.0.
			Shutter.StartShutter(CInt(txtBinMode.Text), CDbl(txtXRayOnTime.Text) / 10, CInt(txtNumExposures.Text))

		Else
			MsgBox("One of the values entered is not a number.", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
		End If

	End Sub


	Private Sub cmdStop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStop.Click

		' Same validation and mode setup as Start, so the proxy is configured identically before
		' the restart.
		If IsNumeric(txtNumExposures.Text) And IsNumeric(txtXRayOnTime.Text) And IsNumeric(txtXRayDecayTime.Text) And IsNumeric(txtBinMode.Text) And ((txtBinMode.Text = "1") Or (txtBinMode.Text = "2") Or (txtBinMode.Text = "4")) And IsNumeric(txtDivider.Text) Then

			If optInternal.Checked Then
				If optCameraOnly.Checked Then
					Shutter.SetTriggerMode("INTERNAL_WITH_CAMERA")
				ElseIf optCameraAndTube.Checked Then
					Shutter.SetTriggerMode("INTERNAL_WITH_CAMERA_AND_TUBE")
				End If
			ElseIf optExternal.Checked Then
				Shutter.SetDivider(CShort(txtDivider.Text))
				If optCameraOnly.Checked Then
					Shutter.SetTriggerMode("EXTERNAL_WITH_CAMERA")
				ElseIf optCameraAndTube.Checked Then
					Shutter.SetTriggerMode("EXTERNAL_WITH_CAMERA_AND_TUBE")
				End If
			ElseIf optGatingInternal.Checked Then
				If optCameraOnly.Checked Then
					Shutter.SetTriggerMode("GATED_WITH_CAMERA")
				ElseIf optCameraAndTube.Checked Then
					Shutter.SetTriggerMode("GATED_WITH_CAMERA_AND_TUBE")
				End If
			End If

			Shutter.SetMotorRate(CShort(txtXRayDecayTime.Text))

			' Stops, then immediately restarts with the same bin mode and on-time but an exposure
			' count of 0.
			Shutter.StopShutter()

			Shutter.StartShutter(CInt(txtBinMode.Text), CDbl(txtXRayOnTime.Text) / 10, 0)
		Else
			MsgBox("One of the values entered is not a number.", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
		End If

	End Sub


	Private Sub MainForm_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed


		cmdStart.Enabled = False
		cmdStop.Enabled = False
		cmdQuit.Enabled = True

		'save the settings

		Dim settingsKey As RegistryKey
		Try
			' If the key is absent, OpenSubKey returns Nothing and the first SetValue throws,
			' which skips the remaining writes. The Finally still stops the shutter, and the
			' exception then continues outward.
			settingsKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ShutterServer", True)
			settingsKey.SetValue("XRayShutterApp_NumExposures", txtNumExposures.Text)
			settingsKey.SetValue("XRayShutterApp_XRayOnTime", txtXRayOnTime.Text)
			settingsKey.SetValue("XRayShutterApp_BinMode", txtBinMode.Text)
			settingsKey.SetValue("XRayShutterApp_XRayDecayTime", txtXRayDecayTime.Text)
			settingsKey.SetValue("XRayShutterApp_Divider", txtDivider.Text)
			' Mode codes 1 to 3 match the Select Case in MainForm_Load. When no option is checked,
			' ??? is stored; CShort cannot convert it on the next load, which sends Load to L0.
			Dim strModeCode As String
			If optInternal.Checked Then
				strModeCode = "1"
			ElseIf optExternal.Checked Then
				strModeCode = "2"
			ElseIf optGatingInternal.Checked Then
				strModeCode = "3"
			Else
				strModeCode = "???"
			End If
			settingsKey.SetValue("XRayShutterApp_Mode", strModeCode)
			If optCameraOnly.Checked Then
				strModeCode = "1"
			ElseIf optCameraAndTube.Checked Then
				strModeCode = "2"
			Else
				strModeCode = "???"
			End If
			settingsKey.SetValue("XRayShutterApp_CameraMode", strModeCode)
			settingsKey.Close()

		Finally
			' Runs whether or not saving succeeded, so closing the form always calls StopShutter.
			Shutter.StopShutter()
		End Try

	End Sub
	''' <summary>
	''' Shows a label as active in bold 12-point dark red; UnHighlightControl restores regular
	''' 9-point black.
	''' </summary>
	Private Sub HighlightControl(ByRef ctrl As System.Windows.Forms.Control)
		ctrl.Font = VB6.FontChangeBold(ctrl.Font, True)
		ctrl.Font = VB6.FontChangeSize(ctrl.Font, 12)
		ctrl.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(200, 0, 0))
	End Sub

	Private Sub UnHighlightControl(ByRef ctrl As System.Windows.Forms.Control)
		ctrl.Font = VB6.FontChangeBold(ctrl.Font, False)
		ctrl.Font = VB6.FontChangeSize(ctrl.Font, 9)
		ctrl.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
	End Sub

	Private Sub MainForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Any error, including a missing registry key or a stored code CShort cannot convert,
		' jumps to L0. L0 closes the key and leaves later fields at their designer values.
		On Error GoTo L0
		Dim settingsKey As RegistryKey

		Dim initialization_result As Integer
		Dim ComandsForm As Object
		Dim error_string As String

		' A connection result of -1 is reported, but loading continues so the settings still
		' appear.
		initialization_result = Shutter.InitialShutter()

		' Every 30000 ms, Timer1_Tick sends KeepAlive to the proxy.
		Timer1.Interval = 30000
		Timer1.Enabled = True


		'If the shutter server has not been started, then give up
		If initialization_result = -1 Then

			MsgBox("Could not connect to the shutter.", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
			MsgBox(error_string)

		End If

		settingsKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ShutterServer", True)
		' Each GetValue falls back to its default when the value is absent: 1000 exposures,
		' on-time 2500, bin mode 2, decay 900, divider 1.
		txtNumExposures.Text = CStr(settingsKey.GetValue("XRayShutterApp_NumExposures", "1000"))
		txtXRayOnTime.Text = CStr(settingsKey.GetValue("XRayShutterApp_XRayOnTime", "2500"))
		txtBinMode.Text = CStr(settingsKey.GetValue("XRayShutterApp_BinMode", "2"))
		txtXRayDecayTime.Text = CStr(settingsKey.GetValue("XRayShutterApp_XRayDecayTime", "900"))
		txtDivider.Text = CStr(settingsKey.GetValue("XRayShutterApp_Divider", "1"))


		' A stored code outside 1 to 3 matches no case and leaves the option buttons as designed;
		' the default code 1 selects internal mode.
		Select Case (CShort(settingsKey.GetValue("XRayShutterApp_Mode", "1")))
			Case 1
				optInternal.Checked = True
			Case 2
				optExternal.Checked = True
			Case 3
				optGatingInternal.Checked = True
		End Select


		' The default code 2 selects camera and tube.
		Select Case (CShort(settingsKey.GetValue("XRayShutterApp_CameraMode", "2")))
			Case 1
				optCameraOnly.Checked = True
			Case 2
				optCameraAndTube.Checked = True
		End Select

		settingsKey.Close()
		ComandsForm.Close()

L0:
		' Reached by both the normal path and the error jump, so the key is closed in either case.
		If Not settingsKey Is Nothing Then settingsKey.Close()
	End Sub

	Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		Try
			' Any exception from KeepAlive is discarded, so a failed call does not escape the
			' timer handler.
			Dim stat As Integer = Shutter.KeepAlive()
		Catch ex As Exception
		End Try
	End Sub

End Class
