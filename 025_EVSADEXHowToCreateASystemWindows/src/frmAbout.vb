''' <summary>
''' About box: the program's title, version, description, copyright and company, read from the
''' assembly's attributes through AssemblyInfo.
''' </summary>
Public Class frmAbout
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' This runs after InitializeComponent because lblInfo is only created there, and setting
        ' its text earlier would hit Nothing.
        Dim myAssemblyInfo As New AssemblyInfo
        Me.Text = "About " & myAssemblyInfo.Title
        lblInfo.Text = myAssemblyInfo.Product & vbNewLine & "Version " & myAssemblyInfo.Version & vbNewLine & vbNewLine & _
            myAssemblyInfo.Description & vbNewLine & vbNewLine & myAssemblyInfo.Copyright & vbNewLine & myAssemblyInfo.Company

    End Sub

    Private Sub InitializeComponent()
        Me.lblInfo = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(12, 12)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(296, 112)
        Me.lblInfo.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(233, 132)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'frmAbout
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(320, 167)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.lblInfo})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

End Class
