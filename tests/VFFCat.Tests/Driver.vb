' Drives frmVFFCat from tests: starts it with a given command line, raises its private handlers,
' answers its message boxes, and writes and reads small VFF volumes.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Public Module Driver
    ' Mono keeps the process's arguments, which Command() reads, in the runtime; this sets them.
    <DllImport("__Internal")>
    Private Function mono_runtime_set_main_args(ByVal argc As Integer, <MarshalAs(UnmanagedType.LPArray, ArraySubType:=UnmanagedType.LPStr)> ByVal argv() As String) As Integer
    End Function

    ' The form as started by "VFFCat.exe args", after its Load.
    Friend Function StartForm(ByVal ParamArray args() As String) As VFFCat.frmVFFCat
        Dim argv As New List(Of String)({"VFFCat.exe"})
        argv.AddRange(args)
        mono_runtime_set_main_args(argv.Count, argv.ToArray())
        VFFCat.frmVFFCat.DefInstance = Nothing
        Dim f As New VFFCat.frmVFFCat()
        VFFCat.frmVFFCat.DefInstance = f
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Public Sub Raise(ByVal target As Object, ByVal handler As String, ByVal args As EventArgs)
        target.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, New Object() {target, args})
    End Sub

    Public Function Drop(ByVal ParamArray files() As String) As DragEventArgs
        Return New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
    End Function

    ' Sets HKLM\SOFTWARE\GEMS\Acquisition\StitchMethod; gives back the old value.
    Public Function SetStitchMethod(ByVal value As String) As String
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\GEMS\Acquisition")
            SetStitchMethod = CStr(k.GetValue("StitchMethod"))
            k.SetValue("StitchMethod", value)
        End Using
    End Function

    Public Function NewFolder() As String
        NewFolder = Path.Combine(Path.GetTempPath(), "vffcat-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(NewFolder)
    End Function

    ' A volume of nx*ny*nz elements of the given bits, element i holding first + i.
    Public Sub WriteVff(ByVal file As String, ByVal nx As Integer, ByVal ny As Integer, ByVal nz As Integer, ByVal first As Integer, Optional ByVal bits As Integer = 16, Optional ByVal rank As Integer = 3)
        Dim size As String = nx & " " & ny & If(rank = 3, " " & nz, "")
        Using w As New BinaryWriter(IO.File.Create(file))
            w.Write(Text.Encoding.ASCII.GetBytes("ncaa" & vbLf & "rank=" & rank & ";" & vbLf & "type=raster;" & vbLf & "bits=" & bits & ";" & vbLf & "size=" & size & ";" & vbLf & "elementsize=0.05;" & vbLf & vbFormFeed & vbLf))
            For i As Integer = 0 To nx * ny * nz - 1
                If bits = 8 Then w.Write(CByte((first + i) Mod 256)) Else w.Write(CShort(first + i))
            Next
        End Using
    End Sub

    ' The header text of a volume (up to its form feed line) and its 16-bit elements.
    Public Function ReadVff(ByVal file As String, ByRef data() As Short) As String
        Dim b() As Byte = IO.File.ReadAllBytes(file)
        Dim ff As Integer = Array.IndexOf(b, CByte(12))
        ReDim data((b.Length - ff - 2) \ 2 - 1)
        Buffer.BlockCopy(b, ff + 2, data, 0, data.Length * 2)
        Return Text.Encoding.ASCII.GetString(b, 0, ff)
    End Function
End Module

' Answers the message boxes shown while it lives (OK, or the given button) and keeps their texts.
Public Class MessageBoxes
    Implements IDisposable

    Private WithEvents mTimer As New Timer With {.Interval = 50}
    Private ReadOnly mAnswer As String
    Public ReadOnly Texts As New List(Of String)
    Private Shared ReadOnly Answered As New HashSet(Of Form)

    Public Sub New(Optional ByVal answer As String = "OK")
        mAnswer = answer
        mTimer.Start()
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible AndAlso Answered.Add(f) Then
                For Each c As Control In f.Controls
                    If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = mAnswer Then
                        Texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
                        CType(c, Button).PerformClick()
                        Exit Sub
                    End If
                Next
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Dispose()
    End Sub
End Class
