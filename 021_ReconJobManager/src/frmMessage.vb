''' <summary>
''' "Please wait" window shown while a blocking call runs; callers set Text, lblOne and lblTwo,
''' Show it, and Close it when the call returns. Used by ReconJobManager and ReconInterface.
''' </summary>
Friend Class frmMessage

	Public Sub New()
		MyBase.New()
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

	Public Shared Property DefInstance() As frmMessage
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmMessage()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmMessage)
			m_vb6FormDefInstance = Value
		End Set
	End Property

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As frmMessage
	Private Shared m_InitializingDefInstance As Boolean
#End Region
End Class
