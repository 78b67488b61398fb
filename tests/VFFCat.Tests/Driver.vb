' Drives frmVFFCat from tests (with FormDriver.vb): starts it with a given command line, and writes
' and reads small VFF volumes.
Imports System.IO

Public Module Driver
    ' The form as started by "VFFCat.exe args", after its Load.
    Friend Function StartForm(ByVal ParamArray args() As String) As VFFCat.frmVFFCat
        SetCommandLine("VFFCat.exe", args)
        VFFCat.frmVFFCat.DefInstance = Nothing
        Dim f As New VFFCat.frmVFFCat()
        VFFCat.frmVFFCat.DefInstance = f
        f.Show()
        Application.DoEvents()
        Return f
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
