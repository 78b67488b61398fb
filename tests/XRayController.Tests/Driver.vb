Imports System.Reflection
Imports X_Ray_Controller

' Starts the X-ray controller's form as Main does (the default instance) against the device and
' shutter server stand-ins, and puts back what a test changed.
Public MustInherit Class Driver
    Implements IDisposable

    Protected ReadOnly Server As New ShutterServerProxy
    Private ReadOnly mForms As New List(Of Form)
    Private ReadOnly mSaved As New List(Of Object())

    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Protected Sub SetValue(ByVal key As String, ByVal name As String, ByVal value As Object)
        mSaved.Add(New Object() {key, name, SetGems(key, name, value)})
    End Sub

    Friend Function StartProgram() As XRayController
        Dim f As New XRayController
        XRayController.DefInstance = f
        mForms.Add(f)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ' Runs the motor of the form's choice by Start Motor and waits until it has arrived.
    Friend Sub RunMotor(ByVal f As XRayController, ByVal steps As Integer, ByVal cw As Boolean)
        f.txtStepTravel.Text = CStr(steps)
        f.txtTopSpeed.Text = "100000"
        f.OptDirection(If(cw, 0, 1)).Checked = True
        f.cmdStartMotor.PerformClick()
        WaitForMotor(f)
    End Sub

    Friend Sub WaitForMotor(ByVal f As XRayController)
        PumpUntil(Function() f.XRayMotor.evsMtrDone() = 0, 20)
    End Sub

    ' Another program's shutter broadcast (PostMessage to HWND_BROADCAST), delivered to every form.
    Friend Sub Broadcast(ByVal f As XRayController, ByVal bin As Integer, ByVal exposure As Integer)
        PostMessage(New IntPtr(&HFFFF), CInt(f.gWM_SHUTTER_CHANGED), bin, exposure)
        Pump(500)
    End Sub

    Friend Shared Function Field(ByVal f As XRayController, ByVal name As String) As Object
        Return GetType(XRayController).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)
    End Function

    Protected Shared Function Highlighted(ByVal c As Control) As Boolean
        Return c.Font.Bold AndAlso c.ForeColor.ToArgb() = Color.FromArgb(200, 0, 0).ToArgb()
    End Function

    ' Clicks a button once, from the message loop of a long-running handler, after milliseconds.
    Protected Shared Function ClickLater(ByVal b As Button, ByVal milliseconds As Integer) As Timer
        Dim t As New Timer With {.Interval = milliseconds}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               b.PerformClick()
                           End Sub
        t.Start()
        Return t
    End Function

    Protected ReadOnly Property ShutterBusy() As Boolean
        Get
            Return (Server.getStatus() And 2) = 2
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In mForms
            f.Dispose()
        Next
        MessageForm.DefInstance.Dispose()
        Server.StopShutter()
        For i As Integer = mSaved.Count - 1 To 0 Step -1
            SetGems(CStr(mSaved(i)(0)), CStr(mSaved(i)(1)), mSaved(i)(2))
        Next
    End Sub
End Class
