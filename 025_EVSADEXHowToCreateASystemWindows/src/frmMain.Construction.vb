Option Strict On
Option Explicit On 


Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	Public Shared Property DefInstance() As frmMain
		Get
			' A closed form is disposed, so checking IsDisposed as well as Nothing gives the
			' next caller a fresh window instead of a dead one.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				' True only while the constructor runs from here.
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmMain()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmMain)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#Region "Upgrade Support "
#End Region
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

		' Instantiate an instance of AssemblyInfo
		Dim myAssemblyInfo As New AssemblyInfo

		' Use the Title property of the AssemblyInfo Object
		' instead of the hard-coded Title property.
		Me.Text = myAssemblyInfo.Title

	End Sub

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer

	''' <summary>
	''' These run on every construction, so each new frmMain gets its own warning, splash, popup
	''' and log writer.
	''' </summary>
	Private m_frmCloseDoorWarning As New frmCloseDoorWarning
	Private m_frmSplash As New frmSplash
	Private m_MSNPopup As New MSNPopup
	Private m_Logging As New GEMSLogging("Warm-Up App.log")

#End Region

End Class
