Option Strict Off
Option Explicit On
Partial Public Class frmMessageBox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents lblTwo As System.Windows.Forms.Label
    Public WithEvents lblOne As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMessageBox))
        Me.lblTwo = New System.Windows.Forms.Label
        Me.lblOne = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblTwo
        '
        Me.lblTwo.BackColor = System.Drawing.Color.FromArgb(CType(47, Byte), CType(61, Byte), CType(110, Byte))
        Me.lblTwo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTwo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTwo.ForeColor = System.Drawing.Color.White
        Me.lblTwo.Location = New System.Drawing.Point(8, 48)
        Me.lblTwo.Name = "lblTwo"
        Me.lblTwo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTwo.Size = New System.Drawing.Size(289, 25)
        Me.lblTwo.TabIndex = 3
        Me.lblTwo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblOne
        '
        Me.lblOne.BackColor = System.Drawing.Color.FromArgb(CType(47, Byte), CType(61, Byte), CType(110, Byte))
        Me.lblOne.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOne.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOne.ForeColor = System.Drawing.Color.White
        Me.lblOne.Location = New System.Drawing.Point(8, 16)
        Me.lblOne.Name = "lblOne"
        Me.lblOne.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOne.Size = New System.Drawing.Size(289, 25)
        Me.lblOne.TabIndex = 2
        Me.lblOne.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmMessageBox
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(47, Byte), CType(61, Byte), CType(110, Byte))
        Me.ClientSize = New System.Drawing.Size(312, 85)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblTwo, Me.lblOne})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmMessageBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
End Class
