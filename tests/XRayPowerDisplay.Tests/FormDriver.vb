' Drives the programs' forms from tests: sets their command line, raises their private event
' handlers, pumps the message loop so their timers run, and answers the message boxes and dialogs they show.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Public Module FormDriver
    ' Mono keeps the process's arguments, which Command() reads, in the runtime; this sets them.
    <DllImport("__Internal")>
    Private Function mono_runtime_set_main_args(ByVal argc As Integer, <MarshalAs(UnmanagedType.LPArray, ArraySubType:=UnmanagedType.LPStr)> ByVal argv() As String) As Integer
    End Function

    ' Makes the command line read as "exe args".
    Public Sub SetCommandLine(ByVal exe As String, ByVal ParamArray args() As String)
        Dim argv As New List(Of String)({exe})
        argv.AddRange(args)
        mono_runtime_set_main_args(argv.Count, argv.ToArray())
    End Sub

    ' Calls the form's own handler of an event, as the control would when clicked.
    Public Sub Raise(ByVal target As Object, ByVal handler As String, Optional ByVal args As Object = Nothing)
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

    ' What a drop of the files on a control hands its DragDrop handler.
    Public Function Drop(ByVal ParamArray files() As String) As DragEventArgs
        Return New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
    End Function

    ' Runs the message loop until done() holds (True) or the seconds are up (False).
    Public Function PumpUntil(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 30) As Boolean
        Dim until As Date = Date.Now.AddSeconds(seconds)
        Do Until done()
            If Date.Now > until Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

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
            Return If(k Is Nothing, Nothing, k.GetValue(name))
        End Using
    End Function
End Module

' Answers the message boxes shown while it lives, one answer (a button's caption) each (OK once they
' run out), and keeps their captions and texts; a dialog form with the action given for its type.
Public Class MessageBoxAnswerer
    Implements IDisposable

    Private WithEvents mTimer As New Timer
    Private ReadOnly mAnswers As Queue(Of String)
    Private ReadOnly mDialogs As New Dictionary(Of String, Action(Of Form))
    Private ReadOnly mAnswered As New HashSet(Of Form)
    Public ReadOnly Captions As New List(Of String)
    Public ReadOnly Texts As New List(Of String)

    Public Sub New(ByVal ParamArray answers() As String)
        mAnswers = New Queue(Of String)(answers)
        mTimer.Interval = 50
        mTimer.Start()
    End Sub

    Public Function OnDialog(ByVal typeName As String, ByVal action As Action(Of Form)) As MessageBoxAnswerer
        mDialogs(typeName) = action
        Return Me
    End Function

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
            ElseIf f.Visible AndAlso mDialogs.ContainsKey(f.GetType().Name) AndAlso f.Modal AndAlso Not mAnswered.Contains(f) Then
                ' Answered after this tick returns, so message boxes the dialog shows are answered too.
                mAnswered.Add(f)
                Dim dialog As Form = f
                f.BeginInvoke(New MethodInvoker(Sub()
                                                    mDialogs(dialog.GetType().Name)(dialog)
                                                    mAnswered.Remove(dialog)
                                                End Sub))
                Exit Sub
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
