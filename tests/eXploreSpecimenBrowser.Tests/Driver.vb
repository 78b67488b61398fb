' Drives the specimen browser from tests: a copy of the test tree (Data\) as the data folder, the
' registry values the browser reads (restored afterwards), the form as the program starts it, its
' private handlers and message boxes (through FormDriver.vb), and small programs that record how they
' were started.
Imports eXploreSpecimenBrowser

Public MustInherit Class BrowserTest
    Implements IDisposable

    Private ReadOnly mSaved As New List(Of Object())
    Private ReadOnly mPath As String = Environment.GetEnvironmentVariable("PATH")
    Protected ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "sbtest-" & Guid.NewGuid().ToString("N"))
    ' The browsed tree: a copy of the shipped test tree.
    Protected ReadOnly Data As String = Path.Combine(Work, "Data")
    Friend Browser As SpecimenBrowser

    Protected Sub New()
        CopyTree(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data"), Data)
        SetValue("Evolver", "DataPath", Data)
        SetValue("SpecimenBrowser", "SearchPath", "")
    End Sub

    Private Shared Sub CopyTree(ByVal from As String, ByVal dest As String)
        Directory.CreateDirectory(dest)
        For Each f As String In Directory.GetFiles(from)
            File.Copy(f, Path.Combine(dest, Path.GetFileName(f)))
        Next
        For Each d As String In Directory.GetDirectories(from)
            CopyTree(d, Path.Combine(dest, Path.GetFileName(d)))
        Next
    End Sub

    ' Sets HKLM\SOFTWARE\GEMS\<key>\<name> (Nothing deletes it) until the test ends.
    Protected Sub SetValue(ByVal key As String, ByVal name As String, ByVal value As Object)
        mSaved.Add(New Object() {key, name, SetGems(key, name, value)})
    End Sub

    ' The browser as the program starts it: shown, after its Load.
    Friend Function Start() As SpecimenBrowser
        Browser = New SpecimenBrowser()
        Browser.Show()
        Application.DoEvents()
        Return Browser
    End Function

    ' The tree node reached from the roots through the given texts.
    Protected Function Node(ByVal ParamArray texts() As String) As TreeNode
        Dim nodes As TreeNodeCollection = Browser.TreeView.Nodes
        Dim found As TreeNode = Nothing
        For Each t As String In texts
            found = Nothing
            For Each n As TreeNode In nodes
                If n.Text = t Then found = n
            Next
            If found Is Nothing Then Return Nothing
            nodes = found.Nodes
        Next
        Return found
    End Function

    Protected Shared Function Texts(ByVal nodes As TreeNodeCollection) As List(Of String)
        Dim l As New List(Of String)
        For Each n As TreeNode In nodes
            l.Add(n.Text)
        Next
        l.Sort()
        Return l
    End Function

    ' Selects a node as a click in the tree does.
    Protected Sub SelectNode(ByVal ParamArray texts() As String)
        Browser.TreeView.SelectedNode = Node(texts)
        Application.DoEvents()
    End Sub

    Protected Function Volumes() As List(Of String)
        Dim l As New List(Of String)
        For Each item As ListViewItem In Browser.lvVolumes.Items
            l.Add(item.Text)
        Next
        l.Sort()
        Return l
    End Function

    Protected Sub SelectVolume(ByVal name As String)
        Browser.lvVolumes.FindItem(name).Selected = True
    End Sub

    ' A program at file that, when started, writes its arguments (one line) into file & ".args".
    Protected Shared Function Recorder(ByVal file As String) As String
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, "#!/bin/sh" & vbLf & "echo ""$*"" > """ & file & ".args""" & vbLf)
        Process.Start("chmod", "+x """ & file & """").WaitForExit()
        Return file
    End Function

    ' What the recorder at file was started with; Nothing when it was not started.
    Protected Shared Function Recorded(ByVal file As String) As String
        PumpUntil(Function() IO.File.Exists(file & ".args"), 5)
        Threading.Thread.Sleep(100)
        If Not IO.File.Exists(file & ".args") Then Return Nothing
        Return IO.File.ReadAllText(file & ".args").TrimEnd()
    End Function

    ' Puts a folder first on the PATH, where the browser's Shell and the shell32 stand-in find programs by name.
    Protected Sub OnPath(ByVal folder As String)
        Environment.SetEnvironmentVariable("PATH", folder & ":" & mPath)
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            f.Dispose()
        Next
        Environment.SetEnvironmentVariable("PATH", mPath)
        For i As Integer = mSaved.Count - 1 To 0 Step -1
            SetGems(CStr(mSaved(i)(0)), CStr(mSaved(i)(1)), mSaved(i)(2))
        Next
        Try
            Directory.Delete(Work, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
