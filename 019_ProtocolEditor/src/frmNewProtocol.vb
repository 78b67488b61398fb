' Collects a protocol name in a dialog. The text box drops certain typed characters and turns
' spaces into underscores. OK copies the box text into the stored name, while Cancel empties it.
' Both buttons then close the form, so callers read ProtocolName afterwards.
Option Strict Off
Option Explicit On
Partial Public Class frmNewProtocol
	Inherits System.Windows.Forms.Form

    Dim m_sProtocolName As String = ""

	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

    Public Sub ClearProtocolName()
        m_sProtocolName = ""
        txtProtocolName.Text = ""
    End Sub

    Private Sub txtProtocolName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtProtocolName.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Nine specific character codes are blocked; every other key passes through unchanged.
        If KeyAscii = 42 Or KeyAscii = 92 Or KeyAscii = 47 Or KeyAscii = 58 Or KeyAscii = 63 Or KeyAscii = 34 _
                        Or KeyAscii = 60 Or KeyAscii = 62 Or KeyAscii = 124 Then
            KeyAscii = 0
        End If

        ' Setting Handled stops the text box from inserting the rejected character.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub txtProtocolName_TextChanged(sender As Object, e As System.EventArgs) Handles txtProtocolName.TextChanged
        ' Replacing Text moves the caret, so its position is saved and restored; pasted spaces are
        ' also converted here.
        Dim startpos As Integer = txtProtocolName.SelectionStart
        txtProtocolName.Text = txtProtocolName.Text.Replace(" ", "_")
        If startpos >= 0 Then
            txtProtocolName.SelectionStart = startpos
        End If


    End Sub

    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        m_sProtocolName = txtProtocolName.Text
        Me.Close()
    End Sub

    Public Property ProtocolName() As String
        Get
            Return m_sProtocolName
        End Get
        Set(ByVal Value As String)
            ' The setter also fills the box, so a preset name appears when the dialog opens.
            m_sProtocolName = Value
            txtProtocolName.Text = m_sProtocolName
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        m_sProtocolName = ""
        Me.Close()
    End Sub
End Class
