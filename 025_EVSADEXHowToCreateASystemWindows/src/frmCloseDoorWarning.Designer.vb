Partial Class frmCloseDoorWarning
  Inherits System.Windows.Forms.Form

  Friend WithEvents btnOK As System.Windows.Forms.Button
  Friend WithEvents btnSleep As System.Windows.Forms.Button
  Friend WithEvents lblWarning As System.Windows.Forms.Label

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCloseDoorWarning))
    Me.lblWarning = New System.Windows.Forms.Label
    Me.btnOK = New System.Windows.Forms.Button
    Me.btnSleep = New System.Windows.Forms.Button
    Me.SuspendLayout()
    '
    'lblWarning
    '
    Me.lblWarning.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblWarning.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer))
    Me.lblWarning.Location = New System.Drawing.Point(64, 16)
    Me.lblWarning.Name = "lblWarning"
    Me.lblWarning.Size = New System.Drawing.Size(244, 144)
    Me.lblWarning.TabIndex = 0
    Me.lblWarning.Text = "The scanner door has been opened and the X-rays have automatically turned Off.  Cl" & _
        "ose the door then Press the RESET button on the scanner before continuing."
    '
    'btnOK
    '
    Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
    Me.btnOK.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnOK.Location = New System.Drawing.Point(84, 168)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(96, 28)
    Me.btnOK.TabIndex = 1
    Me.btnOK.Text = "&Continue"
    '
    'btnSleep
    '
    Me.btnSleep.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(163, Byte), Integer))
    Me.btnSleep.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnSleep.Location = New System.Drawing.Point(188, 168)
    Me.btnSleep.Name = "btnSleep"
    Me.btnSleep.Size = New System.Drawing.Size(96, 28)
    Me.btnSleep.TabIndex = 2
    Me.btnSleep.Text = "&Scan Mode"
    '
    'frmCloseDoorWarning
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(110, Byte), Integer))
    Me.ClientSize = New System.Drawing.Size(368, 202)
    Me.ControlBox = False
    Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnSleep, Me.btnOK, Me.lblWarning})
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "frmCloseDoorWarning"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "WELVIVEX eXplore Warm-up"
    Me.ResumeLayout(False)

  End Sub


End Class
