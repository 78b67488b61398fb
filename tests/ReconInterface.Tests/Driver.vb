' Drives ReconInterface's MainForm from tests (with FormDriver.vb): starts it with a command line,
' calls its private methods, and writes a small scan (evolver.log, Parameters.txt, projections and
' the files beside them) for it to load.
Imports System.IO
Imports System.Reflection
Imports ReconInterface

Public Module Driver
    ' The main form as "ReconInterface.exe args" starts it, after its Load and first activation.
    Friend Function StartForm(ByVal ParamArray args() As String) As MainForm
        SetCommandLine("ReconInterface.exe", args)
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

    Public Function [Call](ByVal target As Object, ByVal method As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Function

    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(target)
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
