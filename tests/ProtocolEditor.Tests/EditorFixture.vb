Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports ProtocolEditor

' Starts the editor on a copy of the shipped protocols (Evolver\ProtocolPath points at a scratch
' folder while a test runs) and puts back every registry value a test changes.
Public MustInherit Class EditorFixture
    Implements IDisposable

    Protected ReadOnly ProtocolDir As String = Path.Combine(Path.GetTempPath(), "ProtocolEditorTests_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly mForms As New List(Of Form)
    Private ReadOnly mSaved As New List(Of Object())

    Protected Sub New()
        Directory.CreateDirectory(ProtocolDir)
        For Each f As String In Directory.GetFiles(CStr(GetValue("Evolver", "ProtocolPath")), "*.protocol")
            File.Copy(f, Path.Combine(ProtocolDir, Path.GetFileName(f)))
        Next
        SetValue("Evolver", "ProtocolPath", ProtocolDir)
        SetValue("Acquisition", "ProtocolLastViewedInEditor", Nothing)
    End Sub

    ' The keys are opened under the very names the program uses ("SOFTWARE\\GEMS\\..."): Mono keeps
    ' the values of each name it has opened, so a value written under another spelling of the
    ' name stays unseen by the program.
    Protected Sub SetValue(ByVal key As String, ByVal name As String, ByVal value As Object)
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\GEMS\\" & key)
            mSaved.Add(New Object() {key, name, k.GetValue(name)})
            If value Is Nothing Then
                k.DeleteValue(name, False)
            Else
                k.SetValue(name, value)
            End If
        End Using
    End Sub

    Protected Shared Function GetValue(ByVal key As String, ByVal name As String) As Object
        Using k As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\" & key)
            Return k.GetValue(name)
        End Using
    End Function

    ' Starts the program as its Main does: the form's Load fills the list and reads the first
    ' protocol. RS80 is the Locus layout (stitching, scan type, multi-brights), MS90 the Locus SP.
    Protected Function StartEditor(Optional ByVal scanner As String = "MS90") As frmProtocolEditor
        SetValue("ScannerParams", "ScannerType", scanner)
        Dim f As New frmProtocolEditor
        mForms.Add(f)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ' Raises a control's own event (Enter, Validating, DoubleClick, KeyPress ...), so the handlers
    ' the form joins to it run with the control as sender.
    Protected Shared Sub Fire(ByVal c As Control, ByVal name As String, Optional ByVal args As EventArgs = Nothing)
        c.GetType().GetMethod("On" & name, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Type() {If(args, EventArgs.Empty).GetType()}, Nothing).Invoke(c, New Object() {If(args, EventArgs.Empty)})
    End Sub

    ' A user's edit: focus the field, type the text, leave the field.
    Protected Shared Sub Edit(ByVal c As Control, ByVal text As String)
        Fire(c, "Enter")
        c.Text = text
        Fire(c, "Validating", New CancelEventArgs())
    End Sub

    ' Clicks the button of the panel that holds the control, as a user does to reach it.
    Protected Shared Sub ShowPanelOf(ByVal f As frmProtocolEditor, ByVal c As Control)
        Dim panels() As Panel = {f.panelBasic, f.panelAdvanced, f.panelStitching, f.PanelCorrection}
        Dim buttons() As Button = {f.btnBasic, f.btnAdvanced, f.btnStitching, f.btnCorrection}
        Do Until c Is Nothing OrElse Array.IndexOf(panels, c) >= 0
            c = c.Parent
        Loop
        If c IsNot Nothing Then buttons(Array.IndexOf(panels, c)).PerformClick()
    End Sub

    Protected Shared Sub Choose(ByVal c As ComboBox, ByVal index As Integer)
        Fire(c, "Enter")
        c.SelectedIndex = index
    End Sub

    Protected Function ProtocolFile(ByVal name As String) As String
        Return Path.Combine(ProtocolDir, name & ".protocol")
    End Function

    ' The value of KEY=VALUE in a protocol file, Nothing when the key is absent.
    Protected Function Saved(ByVal name As String, ByVal key As String) As String
        For Each l As String In File.ReadAllLines(ProtocolFile(name))
            If l.StartsWith(key & "=") Then Return l.Substring(key.Length + 1)
        Next
        Return Nothing
    End Function

    Protected Shared Function IsError(ByVal c As Control) As Boolean
        Return c.BackColor.ToArgb() = Color.FromArgb(255, 229, 6).ToArgb()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In mForms
            f.Dispose()
        Next
        For i As Integer = mSaved.Count - 1 To 0 Step -1
            SetValue(CStr(mSaved(i)(0)), CStr(mSaved(i)(1)), mSaved(i)(2))
        Next
        If Directory.Exists(ProtocolDir) Then Directory.Delete(ProtocolDir, True)
    End Sub
End Class

' Answers the protocol name dialog each time it shows: types the next name and clicks OK, or
' clicks Cancel for Nothing (and when no names are left).
Public Class NameDialogAnswerer
    Implements IDisposable

    Private WithEvents mTimer As New Timer
    Private ReadOnly mNames As Queue(Of String)
    Public Shown As Integer

    Public Sub New(ByVal ParamArray names() As String)
        mNames = New Queue(Of String)(names)
        mTimer.Interval = 50
        mTimer.Start()
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        For Each f As Form In Application.OpenForms
            Dim d As frmNewProtocol = TryCast(f, frmNewProtocol)
            If d IsNot Nothing AndAlso d.Visible AndAlso d.Modal Then
                Shown += 1
                Dim name As String = If(mNames.Count > 0, mNames.Dequeue(), Nothing)
                If name Is Nothing Then
                    d.btnCancel.PerformClick()
                Else
                    d.txtProtocolName.Text = name
                    d.btnOK.PerformClick()
                End If
                Exit Sub
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Stop()
        mTimer.Dispose()
    End Sub
End Class
