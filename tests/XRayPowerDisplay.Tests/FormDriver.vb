' Drives the programs' forms from tests: raises their private event handlers, pumps the message
' loop so their timers run, and answers the message boxes they show.
Imports System.Reflection
Imports Microsoft.Win32

Public Module FormDriver

    ' Calls the form's own handler of an event, as the control would when clicked.
    Public Sub Raise(ByVal target As Object, ByVal handler As String, Optional ByVal args As EventArgs = Nothing)
        Dim m As MethodInfo = target.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        m.Invoke(target, New Object() {target, If(args, EventArgs.Empty)})
    End Sub

    ' Runs the message loop for a while, so timers tick and posted messages arrive.
    Public Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(milliseconds)
        Do While Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ' Sets a value under HKLM\SOFTWARE\GEMS\<key> and gives back the old one (Nothing when absent).
    Public Function SetGems(ByVal key As String, ByVal name As String, ByVal value As Object) As Object
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\GEMS\" & key)
            SetGems = k.GetValue(name)
            If value Is Nothing Then
                k.DeleteValue(name, False)
            Else
                k.SetValue(name, value)
            End If
        End Using
    End Function

    Public Function GetGems(ByVal key As String, ByVal name As String) As Object
        Using k As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\GEMS\" & key)
            Return k.GetValue(name)
        End Using
    End Function
End Module

' Answers the message boxes shown while it lives, one answer (a button's caption) each, and keeps
' their captions and texts.
Public Class MessageBoxAnswerer
    Implements IDisposable

    Private WithEvents mTimer As New Timer
    Private ReadOnly mAnswers As Queue(Of String)
    Public ReadOnly Captions As New List(Of String)
    Public ReadOnly Texts As New List(Of String)

    Public Sub New(ByVal ParamArray answers() As String)
        mAnswers = New Queue(Of String)(answers)
        mTimer.Interval = 50
        mTimer.Start()
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Dim answer As String = If(mAnswers.Count > 0, mAnswers.Peek(), "OK")
                For Each c As Control In f.Controls
                    If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = answer Then
                        Captions.Add(f.Text)
                        Dim t As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                        Texts.Add(If(t Is Nothing, "", CStr(t.GetValue(f))))
                        If mAnswers.Count > 0 Then mAnswers.Dequeue()
                        CType(c, Button).PerformClick()
                        Exit Sub
                    End If
                Next
            End If
        Next
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return Captions.Count
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Stop()
        mTimer.Dispose()
    End Sub
End Class
