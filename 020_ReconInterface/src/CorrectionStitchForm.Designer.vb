Option Strict Off
Option Explicit On
Partial Class CorrectionStitchForm
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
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
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Public WithEvents cmdDeselectAll_Scan As System.Windows.Forms.Button
    Public WithEvents cmdSelectAll_Scan As System.Windows.Forms.Button
    Public WithEvents chkScan6 As System.Windows.Forms.CheckBox
    Public WithEvents chkScan3 As System.Windows.Forms.CheckBox
    Public WithEvents chkScan5 As System.Windows.Forms.CheckBox
    Public WithEvents chkScan4 As System.Windows.Forms.CheckBox
    Public WithEvents chkScan2 As System.Windows.Forms.CheckBox
    Public WithEvents chkScan1 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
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
        Me.Panel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel1, Me.cmdDeselectAll_Scan, Me.cmdSelectAll_Scan, Me.chkScan6, Me.chkScan3, Me.chkScan5, Me.chkScan4, Me.chkScan2, Me.chkScan1, Me.Panel6})
        Me.Panel5.Location = New System.Drawing.Point(4, 4)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(286, 193)
        Me.Panel5.TabIndex = 73
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label4})
        Me.Panel1.Location = New System.Drawing.Point(11, 151)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(262, 36)
        Me.Panel1.TabIndex = 74
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(9, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(243, 35)
        Me.Label4.TabIndex = 74
        Me.Label4.Text = "Scans with light text are already corrected"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdDeselectAll_Scan
        '
        Me.cmdDeselectAll_Scan.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdDeselectAll_Scan.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeselectAll_Scan.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeselectAll_Scan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDeselectAll_Scan.Location = New System.Drawing.Point(154, 117)
        Me.cmdDeselectAll_Scan.Name = "cmdDeselectAll_Scan"
        Me.cmdDeselectAll_Scan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeselectAll_Scan.Size = New System.Drawing.Size(103, 29)
        Me.cmdDeselectAll_Scan.TabIndex = 71
        Me.cmdDeselectAll_Scan.Text = "&Deselect All"
        '
        'cmdSelectAll_Scan
        '
        Me.cmdSelectAll_Scan.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdSelectAll_Scan.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectAll_Scan.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectAll_Scan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectAll_Scan.Location = New System.Drawing.Point(27, 117)
        Me.cmdSelectAll_Scan.Name = "cmdSelectAll_Scan"
        Me.cmdSelectAll_Scan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectAll_Scan.Size = New System.Drawing.Size(103, 29)
        Me.cmdSelectAll_Scan.TabIndex = 70
        Me.cmdSelectAll_Scan.Text = "&Select All"
        '
        'chkScan6
        '
        Me.chkScan6.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkScan6.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkScan6.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkScan6.ForeColor = System.Drawing.Color.Black
        Me.chkScan6.Location = New System.Drawing.Point(177, 89)
        Me.chkScan6.Name = "chkScan6"
        Me.chkScan6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkScan6.Size = New System.Drawing.Size(89, 25)
        Me.chkScan6.TabIndex = 19
        Me.chkScan6.Text = "Scan 6"
        '
        'chkScan3
        '
        Me.chkScan3.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkScan3.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkScan3.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkScan3.ForeColor = System.Drawing.Color.Black
        Me.chkScan3.Location = New System.Drawing.Point(36, 89)
        Me.chkScan3.Name = "chkScan3"
        Me.chkScan3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkScan3.Size = New System.Drawing.Size(89, 25)
        Me.chkScan3.TabIndex = 18
        Me.chkScan3.Text = "Scan 3"
        '
        'chkScan5
        '
        Me.chkScan5.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkScan5.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkScan5.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkScan5.ForeColor = System.Drawing.Color.Black
        Me.chkScan5.Location = New System.Drawing.Point(177, 60)
        Me.chkScan5.Name = "chkScan5"
        Me.chkScan5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkScan5.Size = New System.Drawing.Size(89, 25)
        Me.chkScan5.TabIndex = 17
        Me.chkScan5.Text = "Scan 5"
        '
        'chkScan4
        '
        Me.chkScan4.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkScan4.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkScan4.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkScan4.ForeColor = System.Drawing.Color.Black
        Me.chkScan4.Location = New System.Drawing.Point(177, 31)
        Me.chkScan4.Name = "chkScan4"
        Me.chkScan4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkScan4.Size = New System.Drawing.Size(89, 25)
        Me.chkScan4.TabIndex = 16
        Me.chkScan4.Text = "Scan 4"
        '
        'chkScan2
        '
        Me.chkScan2.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkScan2.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkScan2.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkScan2.ForeColor = System.Drawing.Color.Black
        Me.chkScan2.Location = New System.Drawing.Point(36, 60)
        Me.chkScan2.Name = "chkScan2"
        Me.chkScan2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkScan2.Size = New System.Drawing.Size(89, 25)
        Me.chkScan2.TabIndex = 15
        Me.chkScan2.Text = "Scan 2"
        '
        'chkScan1
        '
        Me.chkScan1.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkScan1.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkScan1.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkScan1.ForeColor = System.Drawing.Color.Black
        Me.chkScan1.Location = New System.Drawing.Point(36, 31)
        Me.chkScan1.Name = "chkScan1"
        Me.chkScan1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkScan1.Size = New System.Drawing.Size(89, 25)
        Me.chkScan1.TabIndex = 14
        Me.chkScan1.Text = "Scan 1"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label14})
        Me.Panel6.Location = New System.Drawing.Point(-1, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(536, 22)
        Me.Panel6.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(1, 1)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(267, 19)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Select Scans To Correct"
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(200, 203)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(70, 33)
        Me.cmdHelp.TabIndex = 76
        Me.cmdHelp.Text = "&Help"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(112, 203)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(70, 33)
        Me.cmdCancel.TabIndex = 75
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(24, 203)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(70, 33)
        Me.cmdOK.TabIndex = 74
        Me.cmdOK.Text = "OK"
        '
        'CorrectionStitchForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(294, 240)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdHelp, Me.cmdCancel, Me.cmdOK, Me.Panel5})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "CorrectionStitchForm"
        Me.Opacity = 0.99!
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Correction - Northwind Imaging"
        Me.Panel5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
