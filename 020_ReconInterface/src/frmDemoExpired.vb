Option Strict Off
Option Explicit On

''' <summary>
''' Notice that MainForm_Load shows when DemoCheck.CheckDemoTimeOut finds the demonstration period
''' over; the main form closes two seconds later.
''' </summary>
Friend Class frmDemoExpired
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Holds the single shared notice form that DefInstance hands out.
	''' </summary>
	Private Shared m_vb6FormDefInstance As frmDemoExpired
	Public WithEvents lblMessage As System.Windows.Forms.Label

	Public Shared Property DefInstance() As frmDemoExpired
		Get
			' A new form is built on first use or after the previous one was closed and disposed,
			' so Show can be called again after a close.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_vb6FormDefInstance = New frmDemoExpired()
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmDemoExpired)
			m_vb6FormDefInstance = Value
		End Set
	End Property

	''' <summary>
	''' Builds the whole layout in code: one label filling most of the client area, with no buttons.
	''' </summary>
	Public Sub New()
		MyBase.New()
		Me.lblMessage = New System.Windows.Forms.Label
		' The label's back color matches the form's, so the label blends into the form.
		Me.lblMessage.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
		Me.lblMessage.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
		Me.lblMessage.ForeColor = System.Drawing.Color.White
		Me.lblMessage.Location = New System.Drawing.Point(8, 16)
		Me.lblMessage.Name = "lblMessage"
		Me.lblMessage.Size = New System.Drawing.Size(289, 57)
		Me.lblMessage.Text = "The demonstration period of this program has expired."
		Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(305, 89)
		Me.Controls.Add(Me.lblMessage)
		' The fixed dialog border keeps the 305 x 89 client size from being resized by the user.
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Name = "frmDemoExpired"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "eXplore Reconstruction Utility"
	End Sub
End Class
