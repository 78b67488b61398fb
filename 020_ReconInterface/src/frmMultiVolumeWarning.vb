Option Strict Off
Option Explicit On

''' <summary>
''' Asked by ReconstructVolume_DualCPU when the volume needs more memory than is free: the callers
''' set the volume name and the two memory figures, call DisplayMessage, show the dialog and read
''' mbResult (True to go on and reconstruct the volume in pieces).
''' </summary>
Friend Class frmMultiVolumeWarning
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Shown on the message's last line, after the colon, exactly as the caller sets it.
	''' </summary>
	Public mstrVolumeName As String
	''' <summary>
	''' Both memory figures are text inserted unchanged, so the caller decides their units and
	''' formatting.
	''' </summary>
	Public mstrMemoryAvailable As String
	Public mstrMemoryRequired As String
	''' <summary>
	''' Stays False on a new form if the window is shut from the title bar, because neither click
	''' handler runs then.
	''' </summary>
	Public mbResult As Boolean

	Public WithEvents lblMessage As System.Windows.Forms.Label
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button

	Public Sub New()
		MyBase.New()
		Me.lblMessage = New System.Windows.Forms.Label
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.lblMessage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
		Me.lblMessage.ForeColor = System.Drawing.Color.White
		Me.lblMessage.Location = New System.Drawing.Point(12, 12)
		Me.lblMessage.Name = "lblMessage"
		Me.lblMessage.Size = New System.Drawing.Size(440, 130)
		Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
		' The buttons sit against the right margin: Cancel ends at 363 + 89 = 452, which leaves 12
		' pixels to the 464-pixel client width and matches the label's 12-pixel left inset.
		Me.cmdOK.Location = New System.Drawing.Point(268, 150)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(89, 30)
		Me.cmdOK.Text = "&Continue"
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
		Me.cmdCancel.Location = New System.Drawing.Point(363, 150)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(89, 30)
		Me.cmdCancel.Text = "C&ancel"
		' Enter and Escape click the buttons, so keyboard answers also go through the click
		' handlers and set mbResult.
		Me.AcceptButton = Me.cmdOK
		Me.CancelButton = Me.cmdCancel
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(464, 192)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMessage, Me.cmdOK, Me.cmdCancel})
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmMultiVolumeWarning"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "eXplore Reconstruction Utility - Warning"
	End Sub

	''' <summary>
	''' Builds the whole label text from the three strings and replaces any earlier text; the label
	''' stays empty until this runs, so it must follow the field assignments.
	''' </summary>
	Public Sub DisplayMessage()
		lblMessage.Text = "The volume needs more memory than this computer has available." & vbCrLf & vbCrLf _
			& "Memory required:  " & mstrMemoryRequired & vbCrLf _
			& "Memory available: " & mstrMemoryAvailable & vbCrLf & vbCrLf _
			& "It will be reconstructed as several volumes:" & vbCrLf & mstrVolumeName
	End Sub

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		' Set before Close so the answer is in place when the caller's ShowDialog returns.
		mbResult = True
		Me.Close()
	End Sub

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		mbResult = False
		Me.Close()
	End Sub
End Class
