<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ReconStitchForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents chkScan1 As System.Windows.Forms.CheckBox
    Public WithEvents chkScan2 As System.Windows.Forms.CheckBox
    Public WithEvents chkScan4 As System.Windows.Forms.CheckBox
    Public WithEvents chkScan5 As System.Windows.Forms.CheckBox
    Public WithEvents chkScan3 As System.Windows.Forms.CheckBox
    Public WithEvents chkScan6 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents chkStitch6 As System.Windows.Forms.CheckBox
    Public WithEvents chkStitch3 As System.Windows.Forms.CheckBox
    Public WithEvents chkStitch5 As System.Windows.Forms.CheckBox
    Public WithEvents chkStitch4 As System.Windows.Forms.CheckBox
    Public WithEvents chkStitch2 As System.Windows.Forms.CheckBox
    Public WithEvents chkStitch1 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cmdSelectAll_Scan As System.Windows.Forms.Button
    Public WithEvents cmdDeselectAll_Scan As System.Windows.Forms.Button
    Public WithEvents cmdDeselectAll_Stitch As System.Windows.Forms.Button
    Public WithEvents cmdSelectAll_Stitch As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ReconStitchForm))
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.cmdDeselectAll_Scan = New System.Windows.Forms.Button
        Me.cmdSelectAll_Scan = New System.Windows.Forms.Button
        Me.chkScan6 = New System.Windows.Forms.CheckBox
        Me.chkScan3 = New System.Windows.Forms.CheckBox
        Me.chkScan5 = New System.Windows.Forms.CheckBox
        Me.chkScan4 = New System.Windows.Forms.CheckBox
        Me.chkScan2 = New System.Windows.Forms.CheckBox
        Me.chkScan1 = New System.Windows.Forms.CheckBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdDeselectAll_Stitch = New System.Windows.Forms.Button
        Me.cmdSelectAll_Stitch = New System.Windows.Forms.Button
        Me.chkStitch6 = New System.Windows.Forms.CheckBox
        Me.chkStitch3 = New System.Windows.Forms.CheckBox
        Me.chkStitch5 = New System.Windows.Forms.CheckBox
        Me.chkStitch4 = New System.Windows.Forms.CheckBox
        Me.chkStitch2 = New System.Windows.Forms.CheckBox
        Me.chkStitch1 = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdDeselectAll_Scan, Me.cmdSelectAll_Scan, Me.chkScan6, Me.chkScan3, Me.chkScan5, Me.chkScan4, Me.chkScan2, Me.chkScan1, Me.Panel6})
        Me.Panel5.Location = New System.Drawing.Point(4, 4)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(286, 158)
        Me.Panel5.TabIndex = 72
        '
        'cmdDeselectAll_Scan
        '
        Me.cmdDeselectAll_Scan.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        Me.cmdDeselectAll_Scan.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeselectAll_Scan.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeselectAll_Scan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDeselectAll_Scan.Location = New System.Drawing.Point(154, 120)
        Me.cmdDeselectAll_Scan.Name = "cmdDeselectAll_Scan"
        Me.cmdDeselectAll_Scan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeselectAll_Scan.Size = New System.Drawing.Size(103, 29)
        Me.cmdDeselectAll_Scan.TabIndex = 71
        Me.cmdDeselectAll_Scan.Text = "&Deselect All"
        '
        'cmdSelectAll_Scan
        '
        Me.cmdSelectAll_Scan.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        Me.cmdSelectAll_Scan.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectAll_Scan.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectAll_Scan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectAll_Scan.Location = New System.Drawing.Point(27, 120)
        Me.cmdSelectAll_Scan.Name = "cmdSelectAll_Scan"
        Me.cmdSelectAll_Scan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectAll_Scan.Size = New System.Drawing.Size(103, 29)
        Me.cmdSelectAll_Scan.TabIndex = 70
        Me.cmdSelectAll_Scan.Text = "&Select All"
        '
        'chkScan6
        '
        Me.chkScan6.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.chkScan6.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkScan6.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkScan6.ForeColor = System.Drawing.Color.Black
        Me.chkScan6.Location = New System.Drawing.Point(177, 90)
        Me.chkScan6.Name = "chkScan6"
        Me.chkScan6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkScan6.Size = New System.Drawing.Size(89, 25)
        Me.chkScan6.TabIndex = 19
        Me.chkScan6.Text = "Scan 6"
        '
        'chkScan3
        '
        Me.chkScan3.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.chkScan3.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkScan3.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkScan3.ForeColor = System.Drawing.Color.Black
        Me.chkScan3.Location = New System.Drawing.Point(36, 90)
        Me.chkScan3.Name = "chkScan3"
        Me.chkScan3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkScan3.Size = New System.Drawing.Size(89, 25)
        Me.chkScan3.TabIndex = 18
        Me.chkScan3.Text = "Scan 3"
        '
        'chkScan5
        '
        Me.chkScan5.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.chkScan5.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkScan5.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkScan5.ForeColor = System.Drawing.Color.Black
        Me.chkScan5.Location = New System.Drawing.Point(177, 61)
        Me.chkScan5.Name = "chkScan5"
        Me.chkScan5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkScan5.Size = New System.Drawing.Size(89, 25)
        Me.chkScan5.TabIndex = 17
        Me.chkScan5.Text = "Scan 5"
        '
        'chkScan4
        '
        Me.chkScan4.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.chkScan4.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkScan4.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkScan4.ForeColor = System.Drawing.Color.Black
        Me.chkScan4.Location = New System.Drawing.Point(177, 32)
        Me.chkScan4.Name = "chkScan4"
        Me.chkScan4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkScan4.Size = New System.Drawing.Size(89, 25)
        Me.chkScan4.TabIndex = 16
        Me.chkScan4.Text = "Scan 4"
        '
        'chkScan2
        '
        Me.chkScan2.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.chkScan2.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkScan2.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkScan2.ForeColor = System.Drawing.Color.Black
        Me.chkScan2.Location = New System.Drawing.Point(36, 61)
        Me.chkScan2.Name = "chkScan2"
        Me.chkScan2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkScan2.Size = New System.Drawing.Size(89, 25)
        Me.chkScan2.TabIndex = 15
        Me.chkScan2.Text = "Scan 2"
        '
        'chkScan1
        '
        Me.chkScan1.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.chkScan1.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkScan1.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkScan1.ForeColor = System.Drawing.Color.Black
        Me.chkScan1.Location = New System.Drawing.Point(36, 32)
        Me.chkScan1.Name = "chkScan1"
        Me.chkScan1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkScan1.Size = New System.Drawing.Size(89, 25)
        Me.chkScan1.TabIndex = 14
        Me.chkScan1.Text = "Scan 1"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label14})
        Me.Panel6.Location = New System.Drawing.Point(-1, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(536, 22)
        Me.Panel6.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        Me.Label14.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(240, 242, 247)
        Me.Label14.Location = New System.Drawing.Point(2, 1)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(230, 19)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Select Scans To Reconstruct"
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(200, 336)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(70, 33)
        Me.cmdHelp.TabIndex = 71
        Me.cmdHelp.Text = "&Help"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(112, 336)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(70, 33)
        Me.cmdCancel.TabIndex = 70
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(24, 336)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(70, 33)
        Me.cmdOK.TabIndex = 69
        Me.cmdOK.Text = "OK"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdDeselectAll_Stitch, Me.cmdSelectAll_Stitch, Me.chkStitch6, Me.chkStitch3, Me.chkStitch5, Me.chkStitch4, Me.chkStitch2, Me.chkStitch1, Me.Panel2})
        Me.Panel1.Location = New System.Drawing.Point(4, 167)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(286, 158)
        Me.Panel1.TabIndex = 73
        '
        'cmdDeselectAll_Stitch
        '
        Me.cmdDeselectAll_Stitch.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        Me.cmdDeselectAll_Stitch.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeselectAll_Stitch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeselectAll_Stitch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDeselectAll_Stitch.Location = New System.Drawing.Point(154, 120)
        Me.cmdDeselectAll_Stitch.Name = "cmdDeselectAll_Stitch"
        Me.cmdDeselectAll_Stitch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeselectAll_Stitch.Size = New System.Drawing.Size(103, 29)
        Me.cmdDeselectAll_Stitch.TabIndex = 73
        Me.cmdDeselectAll_Stitch.Text = "&Deselect All"
        '
        'cmdSelectAll_Stitch
        '
        Me.cmdSelectAll_Stitch.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        Me.cmdSelectAll_Stitch.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectAll_Stitch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectAll_Stitch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectAll_Stitch.Location = New System.Drawing.Point(27, 119)
        Me.cmdSelectAll_Stitch.Name = "cmdSelectAll_Stitch"
        Me.cmdSelectAll_Stitch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectAll_Stitch.Size = New System.Drawing.Size(103, 29)
        Me.cmdSelectAll_Stitch.TabIndex = 72
        Me.cmdSelectAll_Stitch.Text = "&Select All"
        '
        'chkStitch6
        '
        Me.chkStitch6.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.chkStitch6.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStitch6.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkStitch6.ForeColor = System.Drawing.Color.Black
        Me.chkStitch6.Location = New System.Drawing.Point(164, 90)
        Me.chkStitch6.Name = "chkStitch6"
        Me.chkStitch6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStitch6.Size = New System.Drawing.Size(89, 25)
        Me.chkStitch6.TabIndex = 19
        Me.chkStitch6.Text = "Scan 6"
        '
        'chkStitch3
        '
        Me.chkStitch3.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.chkStitch3.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStitch3.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkStitch3.ForeColor = System.Drawing.Color.Black
        Me.chkStitch3.Location = New System.Drawing.Point(36, 90)
        Me.chkStitch3.Name = "chkStitch3"
        Me.chkStitch3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStitch3.Size = New System.Drawing.Size(89, 25)
        Me.chkStitch3.TabIndex = 18
        Me.chkStitch3.Text = "Scan 3"
        '
        'chkStitch5
        '
        Me.chkStitch5.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.chkStitch5.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStitch5.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkStitch5.ForeColor = System.Drawing.Color.Black
        Me.chkStitch5.Location = New System.Drawing.Point(164, 61)
        Me.chkStitch5.Name = "chkStitch5"
        Me.chkStitch5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStitch5.Size = New System.Drawing.Size(89, 25)
        Me.chkStitch5.TabIndex = 17
        Me.chkStitch5.Text = "Scan 5"
        '
        'chkStitch4
        '
        Me.chkStitch4.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.chkStitch4.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStitch4.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkStitch4.ForeColor = System.Drawing.Color.Black
        Me.chkStitch4.Location = New System.Drawing.Point(164, 32)
        Me.chkStitch4.Name = "chkStitch4"
        Me.chkStitch4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStitch4.Size = New System.Drawing.Size(89, 25)
        Me.chkStitch4.TabIndex = 16
        Me.chkStitch4.Text = "Scan 4"
        '
        'chkStitch2
        '
        Me.chkStitch2.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.chkStitch2.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStitch2.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkStitch2.ForeColor = System.Drawing.Color.Black
        Me.chkStitch2.Location = New System.Drawing.Point(36, 61)
        Me.chkStitch2.Name = "chkStitch2"
        Me.chkStitch2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStitch2.Size = New System.Drawing.Size(89, 25)
        Me.chkStitch2.TabIndex = 15
        Me.chkStitch2.Text = "Scan 2"
        '
        'chkStitch1
        '
        Me.chkStitch1.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.chkStitch1.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStitch1.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkStitch1.ForeColor = System.Drawing.Color.Black
        Me.chkStitch1.Location = New System.Drawing.Point(36, 32)
        Me.chkStitch1.Name = "chkStitch1"
        Me.chkStitch1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStitch1.Size = New System.Drawing.Size(89, 25)
        Me.chkStitch1.TabIndex = 14
        Me.chkStitch1.Text = "Scan 1"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1})
        Me.Panel2.Location = New System.Drawing.Point(-1, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(536, 22)
        Me.Panel2.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        Me.Label1.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(240, 242, 247)
        Me.Label1.Location = New System.Drawing.Point(2, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(188, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select Scans To Stitch"
        '
        'ReconStitchForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(47, 61, 110)
        Me.ClientSize = New System.Drawing.Size(294, 374)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel1, Me.Panel5, Me.cmdHelp, Me.cmdCancel, Me.cmdOK})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ReconStitchForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Reconstruction - CydaTra"
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
