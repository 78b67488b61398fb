''' <summary>
''' Keeps one shared default instance of the form, the way classic VB forms worked. DefInstance
''' creates that instance on demand and replaces it once it has been disposed. The constructor
''' adopts itself as the default when DefInstance is building it, or when this form's type declares
''' the program's entry point. Other code reaches the form through DefInstance.
''' </summary>
Friend Class MessageForm
	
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

    Public Shared Property DefInstance() As MessageForm
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag tells the constructor to register the new form as the default, whatever
                ' the entry point is.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New MessageForm()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As MessageForm)
            m_vb6FormDefInstance = Value
        End Set
    End Property
	
#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As MessageForm
	Private Shared m_InitializingDefInstance As Boolean
#End Region 
	
	Private Sub lblMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMessage.Click
		
	End Sub
End Class
