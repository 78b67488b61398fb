Option Strict Off
Option Explicit On
Partial Class frmOptions
    Inherits System.Windows.Forms.Form
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdGrow As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents lblSizeFactor As System.Windows.Forms.Label
    Public WithEvents cmdShrink As System.Windows.Forms.Button
    
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOptions))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdGrow = New System.Windows.Forms.Button()
        Me.cmdShrink = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblSizeFactor = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdGrow
        '
        Me.cmdGrow.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdGrow.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdGrow.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGrow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGrow.Location = New System.Drawing.Point(8, 8)
        Me.cmdGrow.Name = "cmdGrow"
        Me.cmdGrow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdGrow.Size = New System.Drawing.Size(105, 33)
        Me.cmdGrow.TabIndex = 2
        Me.cmdGrow.Text = "&Grow"
        '
        'cmdShrink
        '
        Me.cmdShrink.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdShrink.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShrink.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShrink.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShrink.Location = New System.Drawing.Point(120, 8)
        Me.cmdShrink.Name = "cmdShrink"
        Me.cmdShrink.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShrink.Size = New System.Drawing.Size(105, 33)
        Me.cmdShrink.TabIndex = 1
        Me.cmdShrink.Text = "&Shrink"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(76, 48)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(81, 33)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        '
        'lblSizeFactor
        '
        Me.lblSizeFactor.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.lblSizeFactor.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSizeFactor.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSizeFactor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSizeFactor.Location = New System.Drawing.Point(160, 56)
        Me.lblSizeFactor.Name = "lblSizeFactor"
        Me.lblSizeFactor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSizeFactor.Size = New System.Drawing.Size(65, 25)
        Me.lblSizeFactor.TabIndex = 3
        '
        'frmOptions
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(233, 89)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdGrow, Me.cmdShrink, Me.cmdOK, Me.lblSizeFactor})
        Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.ResumeLayout(False)

    End Sub
End Class
