' Drives ReconInterface's MainForm from tests: starts it with a command line, raises its private
' handlers, answers its message boxes and dialogs, and writes a small scan (evolver.log,
' Parameters.txt, projections and the files beside them) for it to load.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports ReconInterface

Public Module Driver
    ' Mono keeps the process's arguments, which Command() reads, in the runtime; this sets them.
    <DllImport("__Internal")>
    Private Function mono_runtime_set_main_args(ByVal argc As Integer, <MarshalAs(UnmanagedType.LPArray, ArraySubType:=UnmanagedType.LPStr)> ByVal argv() As String) As Integer
    End Function

    ' The main form as "ReconInterface.exe args" starts it, after its Load and first activation.
    Friend Function StartForm(ByVal ParamArray args() As String) As MainForm
        Dim argv As New List(Of String)({"ReconInterface.exe"})
        argv.AddRange(args)
        mono_runtime_set_main_args(argv.Count, argv.ToArray())
        MainForm.DefInstance = Nothing
        Dim f As New MainForm()
        MainForm.DefInstance = f
        f.Show()
        Pump(200)
        Return f
    End Function

    ' Closes the form the way the window's close box does (its Closed handler runs Quit).
    Friend Sub CloseForm(ByVal f As MainForm)
        If Not f.IsDisposed Then f.Close()
        Pump(50)
    End Sub

    Public Sub Raise(ByVal target As Object, ByVal handler As String, Optional ByVal args As EventArgs = Nothing)
        Dim m As MethodInfo = target.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        m.Invoke(target, New Object() {target, If(args, EventArgs.Empty)})
    End Sub

    Public Function [Call](ByVal target As Object, ByVal method As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Function

    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(target)
    End Function

    Public Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(milliseconds)
        Do While Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Public Function Drop(ByVal ParamArray files() As String) As DragEventArgs
        Return New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
    End Function

    ' Sets a value under HKLM\SOFTWARE\GEMS\<key> (Nothing deletes it) and gives back the old one.
    Public Function SetGems(ByVal key As String, ByVal name As String, ByVal value As Object) As Object
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\GEMS\" & key)
            SetGems = k.GetValue(name)
            If value Is Nothing Then k.DeleteValue(name, False) Else k.SetValue(name, value)
        End Using
    End Function

    Public Function GetGems(ByVal key As String, ByVal name As String) As Object
        Using k As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\GEMS\" & key)
            Return If(k Is Nothing, Nothing, k.GetValue(name))
        End Using
    End Function

    Public Function NewFolder() As String
        NewFolder = Path.Combine(Path.GetTempPath(), "recon-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(NewFolder)
    End Function

    ' A 16-bit VFF image or volume of nx*ny*nz elements, all holding value.
    Public Sub WriteVff(ByVal file As String, ByVal nx As Integer, ByVal ny As Integer, Optional ByVal nz As Integer = 1, Optional ByVal value As Short = 100)
        Dim rank As String = If(nz > 1, "rank=3;" & vbLf & "size=" & nx & " " & ny & " " & nz & ";", "rank=2;" & vbLf & "size=" & nx & " " & ny & ";")
        Using w As New BinaryWriter(IO.File.Create(file))
            w.Write(Text.Encoding.ASCII.GetBytes("ncaa" & vbLf & rank & vbLf & "type=raster;" & vbLf & "format=slice;" & vbLf & "bits=16;" & vbLf & "elementsize=0.05;" & vbLf & vbFormFeed & vbLf))
            For i As Integer = 1 To nx * ny * nz
                w.Write(CByte(value >> 8))
                w.Write(CByte(value And 255))
            Next
        End Using
    End Sub

    ' A scan as the scanner leaves it in dir: views projections acq0000.vff.. of 8 x 6, bright and
    ' dark, evolver.log, Parameters.txt, the centre/slice/fan files, uAs and Description.txt.
    Public Function WriteScan(ByVal dir As String, Optional ByVal views As Integer = 4, Optional ByVal beds As Integer = 1, Optional ByVal scanner As String = "eXplore", Optional ByVal extraLog As String = "") As String
        Directory.CreateDirectory(dir)
        For i As Integer = 0 To views - 1
            WriteVff(Path.Combine(dir, "acq" & i.ToString("0000") & ".vff"), 8, 6, 1, CShort(100 + i))
        Next
        WriteVff(Path.Combine(dir, "bright.vff"), 8, 6, 1, 1000)
        WriteVff(Path.Combine(dir, "dark.vff"), 8, 6, 1, 10)
        IO.File.WriteAllText(Path.Combine(dir, "evolver.log"),
            "REVERSE=OFF" & vbLf & "BASENAME=" & dir & "\acq" & vbLf & "START_NUMBER=0" & vbLf &
            "END_NUMBER=" & (views - 1) & vbLf & "BRIGHT=" & dir & "\bright.vff" & vbLf & "DARK=" & dir & "\dark.vff" & vbLf &
            "ANGLE_INC=" & (180 \ views) & vbLf & "METHOD=PARKER" & vbLf & "MULTI_BRIGHTS=NO" & vbLf & "USE_PRE_DARK=NO" & vbLf &
            "BED_NUM_POS=" & beds & vbLf & extraLog)
        IO.File.WriteAllText(Path.Combine(dir, "Parameters.txt"), "System:                 " & scanner & vbLf &
            "Protocol:               Standard" & vbLf & "Binning:                2x2" & vbLf & vbLf)
        IO.File.WriteAllText(Path.Combine(dir, "full.center"), "3.5" & vbLf)
        IO.File.WriteAllText(Path.Combine(dir, "full.slice"), "2.6" & vbLf)
        IO.File.WriteAllText(Path.Combine(dir, "full.rfan"), "120" & vbLf)
        IO.File.WriteAllText(Path.Combine(dir, "uAs"), "0.5" & vbLf & "0" & vbLf & (views - 1) & vbLf)
        IO.File.WriteAllText(Path.Combine(dir, "Description.txt"), "Head scan" & vbLf & "Mouse 12" & vbLf)
        Return Path.Combine(dir, "evolver.log")
    End Function
End Module

' Answers the message boxes and dialogs shown while it lives: a message box with the next of the
' given button captions (OK once they run out), a dialog form with the action given for its type.
Public Class Answerer
    Implements IDisposable

    Private WithEvents mTimer As New Timer With {.Interval = 50}
    Private ReadOnly mAnswers As Queue(Of String)
    Private ReadOnly mDialogs As New Dictionary(Of String, Action(Of Form))
    Private ReadOnly mAnswered As New HashSet(Of Form)
    Public ReadOnly Texts As New List(Of String)

    Public Sub New(ByVal ParamArray answers() As String)
        mAnswers = New Queue(Of String)(answers)
        mTimer.Start()
    End Sub

    Public Function OnDialog(ByVal typeName As String, ByVal action As Action(Of Form)) As Answerer
        mDialogs(typeName) = action
        Return Me
    End Function

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not f.Visible Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Dim answer As String = If(mAnswers.Count > 0, mAnswers.Peek(), "OK")
                For Each c As Control In f.Controls
                    If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = answer Then
                        Texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
                        If mAnswers.Count > 0 Then mAnswers.Dequeue()
                        CType(c, Button).PerformClick()
                        Exit Sub
                    End If
                Next
            ElseIf mDialogs.ContainsKey(f.GetType().Name) AndAlso f.Modal AndAlso Not mAnswered.Contains(f) Then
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

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Stop()
        mTimer.Dispose()
    End Sub
End Class
