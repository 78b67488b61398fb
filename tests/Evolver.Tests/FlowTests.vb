Imports System.IO
Imports Xunit
Imports Evolver

' The way through the forms from the first one: new subject, add a scan to a subject, help; each
' dialog answered as a user would, up to the acquisition form.
Public Class FlowTests
    Implements IDisposable

    Private ReadOnly fx As New AcquisitionFixture()

    Public Sub New()
        fx.SetValue("Evolver", "DataPath", fx.Data)
        fx.SetValue("Evolver", "ProtocolPath", Path.Combine(fx.Install, "Protocols"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In New Form() {frmChoice.DefInstance, frmSelectSubject.DefInstance}
            f.Dispose()
        Next
        fx.Dispose()
    End Sub

    ' The first form, shown as the program starts it; a message there (such as another copy of the
    ' program running) fails the test.
    Friend Shared Function ShowChoice() As frmChoice
        Dim f As frmChoice = frmChoice.DefInstance
        Using answers As New MessageBoxAnswerer("OK")
            f.Show()
            Application.DoEvents()
            Assert.True(answers.Count = 0, String.Join(" / ", answers.Texts))
        End Using
        Return f
    End Function

    ' What the acquisition form shows when it opens; it is then closed.
    Private Function SeeAcquisition(ByVal seen As List(Of String)) As IDisposable
        Return WhenShown(Of frmAcquisition)(Sub(a)
                                                seen.Add(a.lblSubjectName.Text)
                                                seen.Add(a.lblSubjectDescription.Text)
                                                seen.Add(String.Join(",", a.cmbProtocol.Items.Cast(Of String)()))
                                                a.Close()
                                            End Sub)
    End Function

    Private Function Describe(ByVal description As String) As IDisposable
        Return WhenShown(Of frmScanDescription)(Sub(d)
                                                    d.txtDescription.Text = description
                                                    d.cmdAccept.PerformClick()
                                                End Sub)
    End Function

    ' Job: new subject. The ID typed (a space becomes '_'), the subject and scan folders made, the
    ' description asked for and saved, then the acquisition form for that subject.
    <Fact>
    Public Sub NewSubjectLeadsThroughIDAndDescriptionToTheAcquisition()
        Dim seen As New List(Of String)
        Dim f As frmChoice = ShowChoice()
        Using id As IDisposable = WhenShown(Of frmSubjectID)(Sub(s)
                                                                s.txtSubjectID.SelectedText = "Rat"
                                                                s.txtSubjectID.SelectedText = " "
                                                                s.txtSubjectID.SelectedText = "5"
                                                                s.cmdAccept.PerformClick()
                                                            End Sub),
              d As IDisposable = Describe("Heart"),
              a As IDisposable = SeeAcquisition(seen)
            Raise(f, "cmdNew_Click")
        End Using
        Assert.Equal(New String() {"Rat_5", "Heart", "Test"}, seen.ToArray())
        Assert.Equal("Heart", File.ReadAllLines(Path.Combine(fx.Data, "Rat_5", "001", "Description.txt"))(0))
        Assert.True(f.IsDisposed)
    End Sub

    ' Job: add a scan to an existing subject: the subject chosen from the list gets its next scan
    ' folder, then description and acquisition as for a new subject.
    <Fact>
    Public Sub AddScanToAnExistingSubject()
        Directory.CreateDirectory(Path.Combine(fx.Data, "Rat_5", "001"))
        Directory.CreateDirectory(Path.Combine(fx.Data, "Mouse_2", "001"))
        Dim seen As New List(Of String)
        Dim f As frmChoice = ShowChoice()
        Using s As IDisposable = WhenShown(Of frmSelectSubject)(Sub(l)
                                                                   l.lstSubjects.SelectedIndex = l.lstSubjects.FindStringExact("Rat_5")
                                                                   l.cmdAccept.PerformClick()
                                                               End Sub),
              d As IDisposable = Describe("Heart, again"),
              a As IDisposable = SeeAcquisition(seen)
            Raise(f, "cmdAdd_Click")
        End Using
        Assert.Equal(New String() {"Rat_5", "Heart, again", "Test"}, seen.ToArray())
        Assert.Equal("Heart, again", File.ReadAllLines(Path.Combine(fx.Data, "Rat_5", "002", "Description.txt"))(0))
        Assert.False(Directory.Exists(Path.Combine(fx.Data, "Mouse_2", "002")))
    End Sub

    ' Job: help opens Evolver.chm of the install folder; without an install path the user is told
    ' that there is no help file.
    <Fact>
    Public Sub HelpNeedsTheInstallPath()
        Dim f As frmChoice = ShowChoice()
        Using answers As New MessageBoxAnswerer("OK")
            Raise(f, "cmdHelp_Click")
            Assert.Equal(0, answers.Count)
            fx.SetValue("Acquisition", "InstallPath", Nothing)
            Raise(f, "cmdHelp_Click")
            Assert.Equal(1, answers.Count)
            Assert.Equal("Unable to locate Help file", answers.Texts(0))
        End Using
    End Sub
End Class
