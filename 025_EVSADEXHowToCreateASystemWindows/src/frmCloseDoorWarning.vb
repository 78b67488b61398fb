Public Class frmCloseDoorWarning
  Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

 Public Sub New()
   MyBase.New()

   InitializeComponent()


 End Sub


#End Region

#Region "Windows AF Definitions"

 Enum ClickResult
   Ok
   Quit
   Sleep
 End Enum

 Public ButtonPress As ClickResult


#End Region


#Region "Window Handlers"

 Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

   ' Sleep is the default, so any way out other than Continue reads as a return to scan mode.
   ButtonPress = ClickResult.Sleep
Me.TopMost = True
 End Sub

 Private Sub frmCloseDoorWarning_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
   If Me.Visible Then ButtonPress = ClickResult.Sleep
 End Sub

 Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
   ButtonPress = ClickResult.Ok
' Ending the dialog hides the form and keeps it alive, so ButtonPress can still be read
' afterwards (and, unlike Hide under Mono, gives the main form back its input).
Me.DialogResult = DialogResult.OK
 End Sub

 Private Sub btnSleep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSleep.Click
   ButtonPress = ClickResult.Sleep
Me.DialogResult = DialogResult.OK
 End Sub

#End Region

End Class
