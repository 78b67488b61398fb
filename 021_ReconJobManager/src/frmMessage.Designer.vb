Partial Class frmMessage
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents lblTwo As System.Windows.Forms.Label
    Public WithEvents lblOne As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTwo = New System.Windows.Forms.Label
        Me.lblOne = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblTwo
        '
        Me.lblTwo.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.lblTwo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblTwo.ForeColor = System.Drawing.Color.White
        Me.lblTwo.Location = New System.Drawing.Point(8, 48)
        Me.lblTwo.Name = "lblTwo"
        Me.lblTwo.Size = New System.Drawing.Size(289, 25)
        Me.lblTwo.TabIndex = 3
        Me.lblTwo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblOne
        '
        Me.lblOne.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.lblOne.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblOne.ForeColor = System.Drawing.Color.White
        Me.lblOne.Location = New System.Drawing.Point(8, 16)
        Me.lblOne.Name = "lblOne"
        Me.lblOne.Size = New System.Drawing.Size(289, 25)
        Me.lblOne.TabIndex = 2
        Me.lblOne.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmMessage
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(312, 85)
        Me.Controls.Add(Me.lblTwo)
        Me.Controls.Add(Me.lblOne)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MinimizeBox = False
        Me.Name = "frmMessage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
End Class
