' Sets its window title when loaded and holds no other logic. The shared DefInstance property
' keeps a single instance and creates a new form whenever none exists or the held one has been
' disposed. Its setter lets callers replace or clear that instance.
Option Strict Off
Option Explicit On
Friend Class formLoading
    Inherits System.Windows.Forms.Form

    Private Shared m_vb6FormDefInstance As formLoading
    Private Shared m_InitializingDefInstance As Boolean

    Public Shared Property DefInstance() As formLoading
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New formLoading()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As formLoading)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub formLoading_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "WELVIVEX eXplore Scan Manager"
    End Sub
End Class
