' Windows Forms front end for an X-ray tube driven through SRI_Xray_Control. On load it
' initialises the link and exits if that fails; otherwise it labels the kV and uA ranges and
' starts a timer that polls the tube's status. Buttons switch X-rays on or off and send kV and uA
' setpoints. Closing the form switches X-rays off and closes the connection.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class MainForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.STAThread()> Public Shared Sub Main()
		System.Windows.Forms.Application.Run(New MainForm())
	End Sub
	Public Sub New()
		MyBase.New()
		' The DefInstance getter sets m_InitializingDefInstance, so an instance it creates
		' registers itself. Otherwise, the first instance of the entry-point type becomes the
		' default, and any reflection failure is ignored.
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
#End Region 

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As MainForm
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As MainForm
		Get
			' A new form is built lazily whenever none exists or the stored one has been disposed.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New MainForm
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As MainForm)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region
	
	Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
		
		Close()
	End Sub
	
	
	Private Sub cmdXRayOn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdXRayOn.Click
		
		' The button is greyed out for the duration of the call and re-enabled after it returns.
		cmdXRayOn.Enabled = False
		SRI_Xray_Control.TurnXRaysOn()
		cmdXRayOn.Enabled = True
		
	End Sub
	
	Private Sub cmdXRayOff_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdXRayOff.Click
		
		cmdXRayOff.Enabled = False
		SRI_Xray_Control.TurnXRaysOff()
		cmdXRayOff.Enabled = True
		
	End Sub
	
	Private Sub MainForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim InitError As Short
		
		InitError = SRI_Xray_Control.Initialize()
		' A negative return from Initialize means the connection failed. The link is closed and
		' End stops the process, so the rest of the load never runs.
		If InitError < 0 Then
			MsgBox("Could not connect to the X-ray tube." & vbCrLf & "This program will now exit.", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
			SRI_Xray_Control.CloseComm()
			Me.Close()
			End
		End If
		
		lblKV.Text = "kV (" & SRI_Xray_Control.MinKV & " - " & SRI_Xray_Control.MaxKV & "):"
		lblUA.Text = "uA (" & SRI_Xray_Control.MinUA & " - " & SRI_Xray_Control.MaxUA & "):"
		
		' 250 ms gives four status refreshes per second.
		Timer.Interval = 250
		Timer.Enabled = True
		
	End Sub
	
	Private Sub MainForm_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		
		' X-rays are switched off first, while the connection is still open, and only then is it
		' closed.
		SRI_Xray_Control.TurnXRaysOff()
		SRI_Xray_Control.CloseComm()
		
	End Sub
	
	
	Private Sub cmdSet_KV_UA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSet_KV_UA.Click
		
		' AndAlso short-circuits, so SetKV is called only for non-empty numeric text. Any nonzero
		' result is reported as an out-of-range value.
		If Trim(Len(txtKV.Text)) > 0 AndAlso IsNumeric(txtKV.Text) AndAlso SRI_Xray_Control.SetKV(CSng(txtKV.Text)) <> 0 Then
			MsgBox("The kV value is not valid." & vbCrLf & _
				"The range of the kV values are " & SRI_Xray_Control.MinKV & " to " & SRI_Xray_Control.MaxKV & ".", MsgBoxStyle.Information, "Warning")
		End If
		
		' The uA value is handled independently, so a bad kV entry does not stop the uA value
		' being sent.
		If IsNumeric(txtUA.Text) AndAlso SRI_Xray_Control.SetUA(CSng(txtUA.Text)) <> 0 Then
			MsgBox("The uA value is not valid." & vbCrLf & _
				"The range of the uA values are " & SRI_Xray_Control.MinUA & " to " & SRI_Xray_Control.MaxUA & ".", MsgBoxStyle.Information, "Warning")
		End If
		
	End Sub
	
	Private Sub Timer_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer.Tick
		
		' Each getter is called again for the second test. 0 and 1 map to fixed texts, and any
		' other value shows Error. For the ARC and over-voltage/current flags, 0 means "Detected",
		' the reverse of the Ready flag.
		If SRI_Xray_Control.GetStatusReady = 0 Then
			lblReady.Text = "Yes"
		ElseIf SRI_Xray_Control.GetStatusReady = 1 Then 
			lblReady.Text = "No"
		Else
			lblReady.Text = "Error"
		End If
		
		If SRI_Xray_Control.GetStatusXRayOn = 0 Then
			lblXRayOn.Text = "On"
		ElseIf SRI_Xray_Control.GetStatusXRayOn = 1 Then 
			lblXRayOn.Text = "Off"
		Else
			lblXRayOn.Text = "Error"
		End If
		
		If SRI_Xray_Control.GetStatusARC = 0 Then
			lblARC.Text = "Detected"
		ElseIf SRI_Xray_Control.GetStatusARC = 1 Then 
			lblARC.Text = "Okay"
		Else
			lblARC.Text = "Error"
		End If
		
		If SRI_Xray_Control.GetStatusOverVoltage = 0 Then
			lblOverVoltage.Text = "Detected"
		ElseIf SRI_Xray_Control.GetStatusOverVoltage = 1 Then 
			lblOverVoltage.Text = "Okay"
		Else
			lblOverVoltage.Text = "Error"
		End If
		
		If SRI_Xray_Control.GetStatusOverCurrent = 0 Then
			lblOverCurrent.Text = "Detected"
		ElseIf SRI_Xray_Control.GetStatusOverCurrent = 1 Then 
			lblOverCurrent.Text = "Okay"
		Else
			lblOverCurrent.Text = "Error"
		End If
		
		' "#0.000" keeps at least one integer digit and three decimals; for example, 5 shows as
		' "5.000" and 0.5 as "0.500".
		lblKVStatus.Text = VB6.Format(SRI_Xray_Control.GetStatusKV, "#0.000")
		lblUAStatus.Text = VB6.Format(SRI_Xray_Control.GetStatusUA, "#0.000")
		lblInputLine.Text = VB6.Format(SRI_Xray_Control.GetStatusInputLine, "#0.000")
		lblInterlock.Text = VB6.Format(SRI_Xray_Control.GetStatusInterLock, "#0.000")
		
	End Sub
End Class
