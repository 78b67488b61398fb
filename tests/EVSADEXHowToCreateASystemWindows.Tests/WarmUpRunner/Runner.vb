Imports System.Reflection
Imports EVSADEX.HowTo.CreateASystemWindowsTrayProgram

' Runs frmMain.Main as the program's own start does, answering what it shows: each notice popup is
' clicked away and "Do you really wish to quit?" is answered Yes. With the argument "exit" it chooses
' "<= N minutes to scan" and then Exit from the tray menu while the warm notice is up.
Public Module Runner

    Private WithEvents mTimer As New Timer
    Private mAnswers As MessageBoxAnswerer
    Private mExit, mScanChosen As Boolean

    Public Sub Main(ByVal args() As String)
        mExit = args.Length > 0 AndAlso args(0) = "exit"
        mAnswers = New MessageBoxAnswerer("Yes")
        mTimer.Interval = 50
        mTimer.Start()
        frmMain.Main()
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = "MSNPopup" AndAlso f.Visible AndAlso Not CType(f.GetType().GetProperty("Timer1").GetValue(f, Nothing), Timer).Enabled Then
                If mExit Then frmMain.DefInstance.mnuExitApp.PerformClick()
                FormDriver.Raise(f, "lblMessage_Click")
                Exit Sub
            End If
        Next
        If mExit AndAlso Not mScanChosen AndAlso frmMain.DefInstance.lblToolTip.Text = "Scan Mode" Then
            mScanChosen = True
            frmMain.DefInstance.mnuXXMinutesToScan.PerformClick()
        End If
    End Sub
End Module
