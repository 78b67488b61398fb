Option Strict Off
Option Explicit On
Partial Public Class frmMessageBox
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Status popup shown during blocking shutter calls; callers set lblOne text.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmMessageBox_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
