''' <summary>
''' ShowNow displays the splash form and starts a timer (2000 ms by default), and that timer's first
''' tick disables itself and hides the form again.
''' </summary>
Public Class frmSplash

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub ShowNow(Optional ByVal milliseconds As Integer = 2000)

        Me.Show()
        Timer.Interval = milliseconds
        Timer.Enabled = True

    End Sub

    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.Tick
        Timer.Enabled = False
        Me.Hide()
    End Sub

End Class
