Imports System.IO
Imports Evolver

' An acquisition as the program reaches it: a subject, its scan folder and description, and the
' acquisition form shown; the install folder (calibration files, stage positions, a test protocol)
' is a copy of install/ in a temporary folder, which the settings point at.
Friend Class AcquisitionFixture
    Implements IDisposable

    ' The temporary folder: a child run (see EvolverDriver.RunInChild) takes the one its parent names.
    Public ReadOnly Root As String = If(Environment.GetEnvironmentVariable("EVOLVER_TESTS_ROOT"), Path.Combine(Path.GetTempPath(), "evacq" & Guid.NewGuid().ToString("N")))
    Public ReadOnly Data As String = Path.Combine(Root, "Data")
    Public ReadOnly Install As String = Path.Combine(Root, "install")
    ' install/ of this checkout (the tests are built to build/Evolver.Tests/).
    Public Shared ReadOnly Shipped As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(AcquisitionFixture).Assembly.Location), "..", "..", "install"))
    Private ReadOnly mSaved As New List(Of Object())

    Public Const TestProtocol As String =
        "KVP=70" & vbCrLf & "MA=90" & vbCrLf & "HIGH_UA=90" & vbCrLf & "LOW_UA=10" & vbCrLf & "VIEWS=20" & vbCrLf &
        "FRAMES=1" & vbCrLf & "ANG_INC=1.5" & vbCrLf & "INTEGRATION_TIME=250" & vbCrLf & "METHOD=parker" & vbCrLf &
        "BIN_MODE=2" & vbCrLf & "DETECTOR_POS=400" & vbCrLf & "OBJECT_POS=60" & vbCrLf & "DETECTOR_SPACING=0.05" & vbCrLf &
        "BRIGHTS=yes" & vbCrLf & "TRIGGER=internal" & vbCrLf & "CONTINUOUS=false" & vbCrLf

    Public Sub New()
        For Each folder As String In New String() {"Parameters", "Motors", "Protocols"}
            Directory.CreateDirectory(Path.Combine(Install, folder))
        Next
        For Each folder As String In New String() {"Parameters", "Motors"}
            For Each f As String In Directory.GetFiles(Path.Combine(Shipped, folder))
                File.Copy(f, Path.Combine(Install, folder, Path.GetFileName(f)))
            Next
        Next
        WriteProtocol("Test", TestProtocol)
        Directory.CreateDirectory(Data)
        SetValue("Acquisition", "InstallPath", Install)
        SetValue("Acquisition", "DetectorPosition", "410 420 440")
        SetValue("Acquisition", "DetectorSpacing", "0.05")
        SetValue("Acquisition", "PositionOfBed", "12.5")
        SetValue("Acquisition", "ReconTilt", "0.25")
        SetValue("Acquisition", "TwoClickScan", Nothing)
        SetValue("Acquisition", "MotorDirtyFlag", Nothing)
        InitializeGlobals()
        InitializeScannerParams()
        gbAutomatic = False
        gstrDataPath = Data
        gstrProtocolPath = Path.Combine(Install, "Protocols")
    End Sub

    Public Sub WriteProtocol(ByVal name As String, ByVal text As String)
        File.WriteAllText(Path.Combine(Install, "Protocols", name & ".protocol"), text)
    End Sub

    Public Sub SetValue(ByVal key As String, ByVal name As String, ByVal value As Object)
        mSaved.Add(New Object() {key, name, SetKey(key, name, value)})
    End Sub

    ' Subject, scan folder and description as frmSubjectID and frmScanDescription make them, then
    ' the acquisition form shown (its Load resets it from the settings).
    Public Function ShowAcquisition(Optional ByVal subject As String = "Mouse_1") As frmAcquisition
        frmSubjectID.DefInstance.cmdAcceptSub(subject)
        frmScanDescription.DefInstance.cmdAcceptSub("Lung")
        Dim f As frmAcquisition = frmAcquisition.DefInstance
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Public ReadOnly Property ScanFolder() As String
        Get
            Return Path.Combine(Data, gstrSubjectID, gstrScanNumber)
        End Get
    End Property

    Public Function Choose(ByVal f As frmAcquisition, ByVal protocol As String) As frmAcquisition
        f.cmbProtocol.SelectedIndex = f.cmbProtocol.FindStringExact(protocol)
        Application.DoEvents()
        Return f
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In New Form() {frmAcquisition.DefInstance, frmSubjectID.DefInstance, frmScanDescription.DefInstance}
            f.Dispose()
        Next
        For i As Integer = mSaved.Count - 1 To 0 Step -1
            SetKey(CStr(mSaved(i)(0)), CStr(mSaved(i)(1)), mSaved(i)(2))
        Next
        gbAutomatic = False
        Try
            Directory.Delete(Root, True)
        Catch
        End Try
    End Sub
End Class
