Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

' Drives what the tests of Evolver need beyond FormDriver: the modal forms it opens one after the
' other, and the test runs in a child process for the jobs that end the program (End).
Public Module EvolverDriver

    ' Runs action once, on the UI thread, when a form of type T is shown (also from within a modal
    ' loop); gives back the timer, which the test disposes.
    Public Function WhenShown(Of T As Form)(ByVal action As Action(Of T)) As IDisposable
        Dim tm As New Timer()
        tm.Interval = 50
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If TypeOf f Is T AndAlso f.Visible Then
                                        tm.Stop()
                                        action(CType(CObj(f), T))
                                        Exit Sub
                                    End If
                                Next
                            End Sub
        tm.Start()
        Return tm
    End Function

    ' Calls the form's own handler of a camera event, with that event's arguments.
    Public Sub RaiseCamera(ByVal target As Object, ByVal handler As String, ByVal args As Object)
        Dim m As MethodInfo = target.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        m.Invoke(target, New Object() {target, args})
    End Sub

    ' Whether this is the child run of a test (see RunInChild).
    Public ReadOnly Property InChild() As Boolean
        Get
            Return Environment.GetEnvironmentVariable("EVOLVER_TESTS_CHILD") = "1"
        End Get
    End Property

    ' Runs the test method (full name) again in a child test run, in which InChild is True, so that
    ' it can go through a job that ends the process, with its temporary files in root (when given); waits for it
    ' and gives back its output.
    Public Function RunInChild(ByVal testMethod As String, Optional ByVal root As String = Nothing, Optional ByVal timeoutSeconds As Integer = 120) As String
        Dim runner As String = Environment.GetCommandLineArgs()(0)
        Dim psi As New ProcessStartInfo("mono", """" & runner & """ """ & GetType(EvolverDriver).Assembly.Location & """ -noshadow -parallel none -method " & testMethod)
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        psi.EnvironmentVariables("EVOLVER_TESTS_CHILD") = "1"
        If root IsNot Nothing Then psi.EnvironmentVariables("EVOLVER_TESTS_ROOT") = root
        Using p As Process = Process.Start(psi)
            Dim err As Threading.Tasks.Task(Of String) = p.StandardError.ReadToEndAsync()
            Dim out As String = p.StandardOutput.ReadToEnd()
            If Not p.WaitForExit(timeoutSeconds * 1000) Then p.Kill()
            Return out & err.Result
        End Using
    End Function

    ' Sets a value under HKLM\SOFTWARE\GEMS\<key>, named as the program names its keys (Mono keeps
    ' one cached copy of a key per name), and gives back the old one (Nothing when absent).
    Public Function SetKey(ByVal key As String, ByVal name As String, ByVal value As Object) As Object
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\GEMS\\" & key)
            SetKey = k.GetValue(name)
            If value Is Nothing Then
                k.DeleteValue(name, False)
            Else
                k.SetValue(name, value)
            End If
            k.Flush()
        End Using
    End Function

    Public Function GetKey(ByVal key As String, ByVal name As String) As Object
        Using k As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\" & key)
            Return k.GetValue(name)
        End Using
    End Function

    ' A value under HKLM\SOFTWARE\GEMS\<key> as the registry files hold it (values a child process
    ' wrote, which this process's registry cache doesn't see).
    Public Function GemsOnDisk(ByVal key As String, ByVal name As String) As String
        Dim file As String = Path.Combine(Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH"), "LocalMachine", "software", "gems", key.ToLower(), "values.xml")
        For Each v As XElement In XDocument.Load(file).Root.Elements("value")
            If CStr(v.Attribute("name")) = name Then Return v.Value
        Next
        Return Nothing
    End Function
End Module
