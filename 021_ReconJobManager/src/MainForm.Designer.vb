Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public WithEvents cmdRemoveAll As System.Windows.Forms.Button
    Public WithEvents cmdRemoveItem As System.Windows.Forms.Button
    Public WithEvents cmdQuit As System.Windows.Forms.Button
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents cmdStart As System.Windows.Forms.Button
    Public WithEvents cmdStop As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Public WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents PanelStatus As System.Windows.Forms.Panel
    Public WithEvents txtCurrentProcess As System.Windows.Forms.TextBox
    Public WithEvents lblProcessing As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As ColorProgressBar.ColorProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTimeRemaining As System.Windows.Forms.Label
    Public WithEvents lblPercentDone As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblStatusMessage As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents lstQueue As System.Windows.Forms.ListBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Public WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Private components As System.ComponentModel.IContainer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
        Me.cmdRemoveAll = New System.Windows.Forms.Button()
        Me.cmdRemoveItem = New System.Windows.Forms.Button()
        Me.lblStatusMessage = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cmdQuit = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.cmdStop = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.PanelStatus = New System.Windows.Forms.Panel()
        Me.txtCurrentProcess = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.lblTimeRemaining = New System.Windows.Forms.Label()
        Me.lblPercentDone = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lstQueue = New System.Windows.Forms.ListBox()
        Me.lblProcessing = New System.Windows.Forms.Label()
        Me.ProgressBar = New ColorProgressBar.ColorProgressBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2.SuspendLayout()
        Me.PanelStatus.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdRemoveAll
        '
        Me.cmdRemoveAll.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdRemoveAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRemoveAll.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Bold)
        Me.cmdRemoveAll.ForeColor = System.Drawing.Color.Black
        Me.cmdRemoveAll.Image = CType(resources.GetObject("cmdRemoveAll.Image"), System.Drawing.Image)
        Me.cmdRemoveAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRemoveAll.Location = New System.Drawing.Point(227, 18)
        Me.cmdRemoveAll.Name = "cmdRemoveAll"
        Me.cmdRemoveAll.TabIndex = 0
        Me.cmdRemoveAll.Text = " Remove all"
        '
        'cmdRemoveItem
        '
        Me.cmdRemoveItem.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdRemoveItem.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRemoveItem.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Bold)
        Me.cmdRemoveItem.ForeColor = System.Drawing.Color.Black
        Me.cmdRemoveItem.Image = CType(resources.GetObject("cmdRemoveItem.Image"), System.Drawing.Image)
        Me.cmdRemoveItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRemoveItem.Location = New System.Drawing.Point(227, 45)
        Me.cmdRemoveItem.Name = "cmdRemoveItem"
        Me.cmdRemoveItem.TabIndex = 1
        Me.cmdRemoveItem.Text = " Remove Selected"
        '
        'lblStatusMessage
        '
        Me.lblStatusMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusMessage.ForeColor = System.Drawing.Color.Black
        Me.lblStatusMessage.Location = New System.Drawing.Point(64, 357)
        Me.lblStatusMessage.Name = "lblStatusMessage"
        Me.lblStatusMessage.Size = New System.Drawing.Size(80, 24)
        Me.lblStatusMessage.TabIndex = 38
        Me.lblStatusMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Black
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1, 1)
        Me.Panel3.TabIndex = 45
        '
        'cmdQuit
        '
        Me.cmdQuit.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdQuit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdQuit.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Bold)
        Me.cmdQuit.ForeColor = System.Drawing.Color.Black
        Me.cmdQuit.Image = CType(resources.GetObject("cmdQuit.Image"), System.Drawing.Image)
        Me.cmdQuit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdQuit.Location = New System.Drawing.Point(227, 72)
        Me.cmdQuit.Name = "cmdQuit"
        Me.cmdQuit.TabIndex = 4
        Me.cmdQuit.Text = " Quit"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(21, 72)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 20)
        Me.Label9.TabIndex = 49
        Me.Label9.Text = "Queue"
        '
        'cmdStart
        '
        Me.cmdStart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdStart.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmdStart.ForeColor = System.Drawing.Color.Black
        Me.cmdStart.Location = New System.Drawing.Point(227, 113)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(57, 23)
        Me.cmdStart.TabIndex = 2
        Me.cmdStart.Text = "GO"
        '
        'cmdStop
        '
        Me.cmdStop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdStop.Enabled = False
        Me.cmdStop.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmdStop.ForeColor = System.Drawing.Color.Black
        Me.cmdStop.Location = New System.Drawing.Point(227, 153)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(57, 23)
        Me.cmdStop.TabIndex = 3
        Me.cmdStop.Text = "STOP"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Silver
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Location = New System.Drawing.Point(0, 250)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(312, 56)
        Me.Panel2.TabIndex = 51
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Gainsboro
        Me.Label19.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label19.Location = New System.Drawing.Point(123, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(184, 56)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Label19"
        '
        'PanelStatus
        '
        Me.PanelStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelStatus.Controls.Add(Me.txtCurrentProcess)
        Me.PanelStatus.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.PanelStatus.Location = New System.Drawing.Point(115, 304)
        Me.PanelStatus.Name = "PanelStatus"
        Me.PanelStatus.Size = New System.Drawing.Size(176, 23)
        Me.PanelStatus.TabIndex = 52
        '
        'txtCurrentProcess
        '
        Me.txtCurrentProcess.BackColor = System.Drawing.SystemColors.WindowFrame
        Me.txtCurrentProcess.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCurrentProcess.Font = New System.Drawing.Font("Arial", 13.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.txtCurrentProcess.ForeColor = System.Drawing.Color.White
        Me.txtCurrentProcess.Location = New System.Drawing.Point(0, -1)
        Me.txtCurrentProcess.Name = "txtCurrentProcess"
        Me.txtCurrentProcess.Size = New System.Drawing.Size(173, 21)
        Me.txtCurrentProcess.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(9, 277)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 16)
        Me.Label3.TabIndex = 55
        Me.Label3.Text = "Current Reconstruction Step"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
        Me.Label15.Location = New System.Drawing.Point(112, 255)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(64, 34)
        Me.Label15.TabIndex = 59
        '
        'Label16
        '
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(16, 257)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(48, 24)
        Me.Label16.TabIndex = 60
        Me.Label16.Text = "Current Job"
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Gray
        Me.Panel7.Controls.Add(Me.lblTimeRemaining)
        Me.Panel7.Controls.Add(Me.lblPercentDone)
        Me.Panel7.Controls.Add(Me.Label2)
        Me.Panel7.Controls.Add(Me.lstQueue)
        Me.Panel7.Controls.Add(Me.lblProcessing)
        Me.Panel7.Location = New System.Drawing.Point(8, 103)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(208, 136)
        Me.Panel7.TabIndex = 14
        '
        'lblTimeRemaining
        '
        Me.lblTimeRemaining.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeRemaining.ForeColor = System.Drawing.Color.Black
        Me.lblTimeRemaining.Location = New System.Drawing.Point(40, 80)
        Me.lblTimeRemaining.Name = "lblTimeRemaining"
        Me.lblTimeRemaining.Size = New System.Drawing.Size(152, 16)
        Me.lblTimeRemaining.TabIndex = 40
        Me.lblTimeRemaining.Text = "0:00"
        Me.lblTimeRemaining.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPercentDone
        '
        Me.lblPercentDone.BackColor = System.Drawing.Color.Transparent
        Me.lblPercentDone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblPercentDone.ForeColor = System.Drawing.Color.Black
        Me.lblPercentDone.Location = New System.Drawing.Point(112, 108)
        Me.lblPercentDone.Name = "lblPercentDone"
        Me.lblPercentDone.Size = New System.Drawing.Size(80, 24)
        Me.lblPercentDone.TabIndex = 39
        Me.lblPercentDone.Text = "0 %"
        Me.lblPercentDone.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(8, 94)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(184, 14)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Estimated Time Remaining"
        '
        'lstQueue
        '
        Me.lstQueue.BackColor = System.Drawing.Color.DimGray
        Me.lstQueue.ForeColor = System.Drawing.Color.White
        Me.lstQueue.ItemHeight = 19
        Me.lstQueue.Location = New System.Drawing.Point(8, 32)
        Me.lstQueue.Name = "lstQueue"
        Me.lstQueue.Size = New System.Drawing.Size(192, 51)
        Me.lstQueue.TabIndex = 3
        '
        'lblProcessing
        '
        Me.lblProcessing.Font = New System.Drawing.Font("Arial", 7.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.lblProcessing.ForeColor = System.Drawing.Color.Black
        Me.lblProcessing.Location = New System.Drawing.Point(8, 9)
        Me.lblProcessing.Name = "lblProcessing"
        Me.lblProcessing.Size = New System.Drawing.Size(104, 15)
        Me.lblProcessing.TabIndex = 50
        Me.lblProcessing.Text = "Processing Files:"
        '
        'ProgressBar
        '
        Me.ProgressBar.ForeColor1 = System.Drawing.Color.DeepSkyBlue
        Me.ProgressBar.ForeColor2 = System.Drawing.Color.DodgerBlue
        Me.ProgressBar.ForeColor3 = System.Drawing.Color.DeepSkyBlue
        Me.ProgressBar.Location = New System.Drawing.Point(96, 117)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.ShadowOffset = 50
        Me.ProgressBar.Size = New System.Drawing.Size(112, 22)
        Me.ProgressBar.TabIndex = 60
        Me.ProgressBar.TextVisible = False
        Me.ProgressBar.TickColor = System.Drawing.Color.SteelBlue
        Me.ProgressBar.TickOffset = 20
        Me.ProgressBar.TickThickness = 10
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(144, 335)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 24)
        Me.Label1.TabIndex = 61
        Me.Label1.Text = "Reconstruction"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MainForm
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(307, 354)
        Me.Controls.Add(Me.PanelStatus)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblStatusMessage)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.cmdStop)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.cmdRemoveAll)
        Me.Controls.Add(Me.cmdRemoveItem)
        Me.Controls.Add(Me.cmdQuit)
        Me.Controls.Add(Me.Label9)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(323, 392)
        Me.MinimumSize = New System.Drawing.Size(323, 392)
        Me.Name = "MainForm"
        Me.Text = "Reconstruction Job Manager"
        Me.Panel2.ResumeLayout(False)
        Me.PanelStatus.ResumeLayout(False)
        Me.PanelStatus.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
