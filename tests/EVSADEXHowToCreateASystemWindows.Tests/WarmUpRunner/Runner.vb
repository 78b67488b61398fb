Imports System.Reflection
Imports EVSADEX.HowTo.CreateASystemWindowsTrayProgram

' Runs frmMain.Main as the program's own start does, answering what it shows: each notice popup is
' clicked away and "Do you really wish to quit?" is answered Yes. With the argument "exit" it idles
' the tube and then chooses Exit from the tray menu once the tube is warming.
Public Module Runner

    Private WithEvents mTimer As New Timer
    Private mAnswers As MessageBoxAnswerer
    Private mExit, mIdleChosen, mExitChosen As Boolean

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
                FormDriver.Raise(f, "lblMessage_Click")
                Exit Sub
            End If
        Next
        If Not mExit Then Exit Sub
        Dim main As frmMain = frmMain.DefInstance
        If Not mIdleChosen AndAlso main.mnuIdle.Enabled AndAlso main.lblToolTip.Text = "Scan Mode" Then
            mIdleChosen = True
            main.mnuIdle.PerformClick()
        ElseIf Not mExitChosen AndAlso main.lblState.Text = "XRAY_WARMING" Then
            mExitChosen = True
            main.mnuExitApp.PerformClick()
        End If
    End Sub
End Module
