Option Strict Off
Option Explicit On 
Imports CookComputing.XmlRpc
Imports System.Timers
Imports System.Collections.Queue
Imports EVSADEX.HowTo.CreateASystemWindowsTrayProgram.mod_IDLETime
Imports Microsoft.Win32

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.mnuXXMinutesToScan = New System.Windows.Forms.MenuItem
        Me.mnuIdle = New System.Windows.Forms.MenuItem
        Me.ntfSystemInfo = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.mnuCtx = New System.Windows.Forms.ContextMenu
        Me.mnuShutdownXrays = New System.Windows.Forms.MenuItem
        Me.mnuExitApp = New System.Windows.Forms.MenuItem
        Me.btnTray = New System.Windows.Forms.Button
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.m_XRayControl = New AxXRAYACTIVEXCONTROLLib.AxXRayActiveXControl
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblFullPowerStartTime = New System.Windows.Forms.Label
        Me.lblWarmingStartTime = New System.Windows.Forms.Label
        Me.lblPreWarmStartTime = New System.Windows.Forms.Label
        Me.lblCommand = New System.Windows.Forms.Label
        Me.lblState = New System.Windows.Forms.Label
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.lblTurnOffStartTime = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblPreviousState = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblWndProc = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.SRI_Xray_Control = New AxDradaDor.AxSRI_Xray_Control
        Me.lblConnectedState = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.btnLessThanXX = New System.Windows.Forms.Button
        Me.btnIdle = New System.Windows.Forms.Button
        Me.btnSleep = New System.Windows.Forms.Button
        Me.btnQuit = New System.Windows.Forms.Button
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.lblElapsedTime = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.lblToolTip = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lbl_uA = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.lbl_kVp = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        CType(Me.m_XRayControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SRI_Xray_Control, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuXXMinutesToScan
        '
        Me.mnuXXMinutesToScan.Enabled = CType(resources.GetObject("mnuXXMinutesToScan.Enabled"), Boolean)
        Me.mnuXXMinutesToScan.Index = 0
        Me.mnuXXMinutesToScan.Shortcut = CType(resources.GetObject("mnuXXMinutesToScan.Shortcut"), System.Windows.Forms.Shortcut)
        Me.mnuXXMinutesToScan.ShowShortcut = CType(resources.GetObject("mnuXXMinutesToScan.ShowShortcut"), Boolean)
        Me.mnuXXMinutesToScan.Text = resources.GetString("mnuXXMinutesToScan.Text")
        Me.mnuXXMinutesToScan.Visible = CType(resources.GetObject("mnuXXMinutesToScan.Visible"), Boolean)
        '
        'mnuIdle
        '
        Me.mnuIdle.Enabled = CType(resources.GetObject("mnuIdle.Enabled"), Boolean)
        Me.mnuIdle.Index = 1
        Me.mnuIdle.Shortcut = CType(resources.GetObject("mnuIdle.Shortcut"), System.Windows.Forms.Shortcut)
        Me.mnuIdle.ShowShortcut = CType(resources.GetObject("mnuIdle.ShowShortcut"), Boolean)
        Me.mnuIdle.Text = resources.GetString("mnuIdle.Text")
        Me.mnuIdle.Visible = CType(resources.GetObject("mnuIdle.Visible"), Boolean)
        '
        'ntfSystemInfo
        '
        Me.ntfSystemInfo.ContextMenu = Me.mnuCtx
        Me.ntfSystemInfo.Icon = CType(resources.GetObject("ntfSystemInfo.Icon"), System.Drawing.Icon)
        Me.ntfSystemInfo.Text = resources.GetString("ntfSystemInfo.Text")
        Me.ntfSystemInfo.Visible = CType(resources.GetObject("ntfSystemInfo.Visible"), Boolean)
        '
        'mnuCtx
        '
        Me.mnuCtx.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuXXMinutesToScan, Me.mnuIdle, Me.mnuShutdownXrays, Me.mnuExitApp})
        Me.mnuCtx.RightToLeft = CType(resources.GetObject("mnuCtx.RightToLeft"), System.Windows.Forms.RightToLeft)
        '
        'mnuShutdownXrays
        '
        Me.mnuShutdownXrays.Enabled = CType(resources.GetObject("mnuShutdownXrays.Enabled"), Boolean)
        Me.mnuShutdownXrays.Index = 2
        Me.mnuShutdownXrays.Shortcut = CType(resources.GetObject("mnuShutdownXrays.Shortcut"), System.Windows.Forms.Shortcut)
        Me.mnuShutdownXrays.ShowShortcut = CType(resources.GetObject("mnuShutdownXrays.ShowShortcut"), Boolean)
        Me.mnuShutdownXrays.Text = resources.GetString("mnuShutdownXrays.Text")
        Me.mnuShutdownXrays.Visible = CType(resources.GetObject("mnuShutdownXrays.Visible"), Boolean)
        '
        'mnuExitApp
        '
        Me.mnuExitApp.Enabled = CType(resources.GetObject("mnuExitApp.Enabled"), Boolean)
        Me.mnuExitApp.Index = 3
        Me.mnuExitApp.Shortcut = CType(resources.GetObject("mnuExitApp.Shortcut"), System.Windows.Forms.Shortcut)
        Me.mnuExitApp.ShowShortcut = CType(resources.GetObject("mnuExitApp.ShowShortcut"), Boolean)
        Me.mnuExitApp.Text = resources.GetString("mnuExitApp.Text")
        Me.mnuExitApp.Visible = CType(resources.GetObject("mnuExitApp.Visible"), Boolean)
        '
        'btnTray
        '
        Me.btnTray.AccessibleDescription = resources.GetString("btnTray.AccessibleDescription")
        Me.btnTray.AccessibleName = resources.GetString("btnTray.AccessibleName")
        Me.btnTray.Anchor = CType(resources.GetObject("btnTray.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnTray.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        Me.btnTray.BackgroundImage = CType(resources.GetObject("btnTray.BackgroundImage"), System.Drawing.Image)
        Me.btnTray.Dock = CType(resources.GetObject("btnTray.Dock"), System.Windows.Forms.DockStyle)
        Me.btnTray.Enabled = CType(resources.GetObject("btnTray.Enabled"), Boolean)
        Me.btnTray.FlatStyle = CType(resources.GetObject("btnTray.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnTray.Font = CType(resources.GetObject("btnTray.Font"), System.Drawing.Font)
        Me.btnTray.Image = CType(resources.GetObject("btnTray.Image"), System.Drawing.Image)
        Me.btnTray.ImageAlign = CType(resources.GetObject("btnTray.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnTray.ImageIndex = CType(resources.GetObject("btnTray.ImageIndex"), Integer)
        Me.btnTray.ImeMode = CType(resources.GetObject("btnTray.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnTray.Location = CType(resources.GetObject("btnTray.Location"), System.Drawing.Point)
        Me.btnTray.Name = "btnTray"
        Me.btnTray.RightToLeft = CType(resources.GetObject("btnTray.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnTray.Size = CType(resources.GetObject("btnTray.Size"), System.Drawing.Size)
        Me.btnTray.TabIndex = CType(resources.GetObject("btnTray.TabIndex"), Integer)
        Me.btnTray.Text = resources.GetString("btnTray.Text")
        Me.btnTray.TextAlign = CType(resources.GetObject("btnTray.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnTray.Visible = CType(resources.GetObject("btnTray.Visible"), Boolean)
        '
        'm_XRayControl
        '
        Me.m_XRayControl.AccessibleDescription = CType(resources.GetObject("m_XRayControl.AccessibleDescription"), String)
        Me.m_XRayControl.AccessibleName = CType(resources.GetObject("m_XRayControl.AccessibleName"), String)
        Me.m_XRayControl.Anchor = CType(resources.GetObject("m_XRayControl.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.m_XRayControl.BackgroundImage = CType(resources.GetObject("m_XRayControl.BackgroundImage"), System.Drawing.Image)
        Me.m_XRayControl.Dock = CType(resources.GetObject("m_XRayControl.Dock"), System.Windows.Forms.DockStyle)
        Me.m_XRayControl.Enabled = CType(resources.GetObject("m_XRayControl.Enabled"), Boolean)
        Me.m_XRayControl.Font = CType(resources.GetObject("m_XRayControl.Font"), System.Drawing.Font)
        Me.m_XRayControl.ImeMode = CType(resources.GetObject("m_XRayControl.ImeMode"), System.Windows.Forms.ImeMode)
        Me.m_XRayControl.Location = CType(resources.GetObject("m_XRayControl.Location"), System.Drawing.Point)
        Me.m_XRayControl.Name = "m_XRayControl"
        Me.m_XRayControl.OcxState = CType(resources.GetObject("m_XRayControl.OcxState"), System.Windows.Forms.AxHost.State)
        Me.m_XRayControl.RightToLeft = CType(resources.GetObject("m_XRayControl.RightToLeft"), Boolean)
        Me.m_XRayControl.Size = CType(resources.GetObject("m_XRayControl.Size"), System.Drawing.Size)
        Me.m_XRayControl.TabIndex = CType(resources.GetObject("m_XRayControl.TabIndex"), Integer)
        Me.m_XRayControl.Text = resources.GetString("m_XRayControl.Text")
        Me.m_XRayControl.Visible = CType(resources.GetObject("m_XRayControl.Visible"), Boolean)
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = CType(resources.GetObject("Label3.AccessibleDescription"), String)
        Me.Label3.AccessibleName = CType(resources.GetObject("Label3.AccessibleName"), String)
        Me.Label3.Anchor = CType(resources.GetObject("Label3.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = CType(resources.GetObject("Label3.AutoSize"), Boolean)
        Me.Label3.Dock = CType(resources.GetObject("Label3.Dock"), System.Windows.Forms.DockStyle)
        Me.Label3.Enabled = CType(resources.GetObject("Label3.Enabled"), Boolean)
        Me.Label3.Font = CType(resources.GetObject("Label3.Font"), System.Drawing.Font)
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.ImageAlign = CType(resources.GetObject("Label3.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label3.ImageIndex = CType(resources.GetObject("Label3.ImageIndex"), Integer)
        Me.Label3.ImeMode = CType(resources.GetObject("Label3.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label3.Location = CType(resources.GetObject("Label3.Location"), System.Drawing.Point)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = CType(resources.GetObject("Label3.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label3.Size = CType(resources.GetObject("Label3.Size"), System.Drawing.Size)
        Me.Label3.TabIndex = CType(resources.GetObject("Label3.TabIndex"), Integer)
        Me.Label3.Text = resources.GetString("Label3.Text")
        Me.Label3.TextAlign = CType(resources.GetObject("Label3.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label3.Visible = CType(resources.GetObject("Label3.Visible"), Boolean)
        '
        'Label4
        '
        Me.Label4.AccessibleDescription = CType(resources.GetObject("Label4.AccessibleDescription"), String)
        Me.Label4.AccessibleName = CType(resources.GetObject("Label4.AccessibleName"), String)
        Me.Label4.Anchor = CType(resources.GetObject("Label4.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = CType(resources.GetObject("Label4.AutoSize"), Boolean)
        Me.Label4.Dock = CType(resources.GetObject("Label4.Dock"), System.Windows.Forms.DockStyle)
        Me.Label4.Enabled = CType(resources.GetObject("Label4.Enabled"), Boolean)
        Me.Label4.Font = CType(resources.GetObject("Label4.Font"), System.Drawing.Font)
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.ImageAlign = CType(resources.GetObject("Label4.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label4.ImageIndex = CType(resources.GetObject("Label4.ImageIndex"), Integer)
        Me.Label4.ImeMode = CType(resources.GetObject("Label4.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label4.Location = CType(resources.GetObject("Label4.Location"), System.Drawing.Point)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = CType(resources.GetObject("Label4.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label4.Size = CType(resources.GetObject("Label4.Size"), System.Drawing.Size)
        Me.Label4.TabIndex = CType(resources.GetObject("Label4.TabIndex"), Integer)
        Me.Label4.Text = resources.GetString("Label4.Text")
        Me.Label4.TextAlign = CType(resources.GetObject("Label4.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label4.Visible = CType(resources.GetObject("Label4.Visible"), Boolean)
        '
        'Label5
        '
        Me.Label5.AccessibleDescription = CType(resources.GetObject("Label5.AccessibleDescription"), String)
        Me.Label5.AccessibleName = CType(resources.GetObject("Label5.AccessibleName"), String)
        Me.Label5.Anchor = CType(resources.GetObject("Label5.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = CType(resources.GetObject("Label5.AutoSize"), Boolean)
        Me.Label5.Dock = CType(resources.GetObject("Label5.Dock"), System.Windows.Forms.DockStyle)
        Me.Label5.Enabled = CType(resources.GetObject("Label5.Enabled"), Boolean)
        Me.Label5.Font = CType(resources.GetObject("Label5.Font"), System.Drawing.Font)
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Image)
        Me.Label5.ImageAlign = CType(resources.GetObject("Label5.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label5.ImageIndex = CType(resources.GetObject("Label5.ImageIndex"), Integer)
        Me.Label5.ImeMode = CType(resources.GetObject("Label5.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label5.Location = CType(resources.GetObject("Label5.Location"), System.Drawing.Point)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = CType(resources.GetObject("Label5.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label5.Size = CType(resources.GetObject("Label5.Size"), System.Drawing.Size)
        Me.Label5.TabIndex = CType(resources.GetObject("Label5.TabIndex"), Integer)
        Me.Label5.Text = resources.GetString("Label5.Text")
        Me.Label5.TextAlign = CType(resources.GetObject("Label5.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label5.Visible = CType(resources.GetObject("Label5.Visible"), Boolean)
        '
        'Label6
        '
        Me.Label6.AccessibleDescription = CType(resources.GetObject("Label6.AccessibleDescription"), String)
        Me.Label6.AccessibleName = CType(resources.GetObject("Label6.AccessibleName"), String)
        Me.Label6.Anchor = CType(resources.GetObject("Label6.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = CType(resources.GetObject("Label6.AutoSize"), Boolean)
        Me.Label6.Dock = CType(resources.GetObject("Label6.Dock"), System.Windows.Forms.DockStyle)
        Me.Label6.Enabled = CType(resources.GetObject("Label6.Enabled"), Boolean)
        Me.Label6.Font = CType(resources.GetObject("Label6.Font"), System.Drawing.Font)
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Image = CType(resources.GetObject("Label6.Image"), System.Drawing.Image)
        Me.Label6.ImageAlign = CType(resources.GetObject("Label6.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label6.ImageIndex = CType(resources.GetObject("Label6.ImageIndex"), Integer)
        Me.Label6.ImeMode = CType(resources.GetObject("Label6.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label6.Location = CType(resources.GetObject("Label6.Location"), System.Drawing.Point)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = CType(resources.GetObject("Label6.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label6.Size = CType(resources.GetObject("Label6.Size"), System.Drawing.Size)
        Me.Label6.TabIndex = CType(resources.GetObject("Label6.TabIndex"), Integer)
        Me.Label6.Text = resources.GetString("Label6.Text")
        Me.Label6.TextAlign = CType(resources.GetObject("Label6.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label6.Visible = CType(resources.GetObject("Label6.Visible"), Boolean)
        '
        'Label8
        '
        Me.Label8.AccessibleDescription = CType(resources.GetObject("Label8.AccessibleDescription"), String)
        Me.Label8.AccessibleName = CType(resources.GetObject("Label8.AccessibleName"), String)
        Me.Label8.Anchor = CType(resources.GetObject("Label8.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = CType(resources.GetObject("Label8.AutoSize"), Boolean)
        Me.Label8.Dock = CType(resources.GetObject("Label8.Dock"), System.Windows.Forms.DockStyle)
        Me.Label8.Enabled = CType(resources.GetObject("Label8.Enabled"), Boolean)
        Me.Label8.Font = CType(resources.GetObject("Label8.Font"), System.Drawing.Font)
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Image = CType(resources.GetObject("Label8.Image"), System.Drawing.Image)
        Me.Label8.ImageAlign = CType(resources.GetObject("Label8.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label8.ImageIndex = CType(resources.GetObject("Label8.ImageIndex"), Integer)
        Me.Label8.ImeMode = CType(resources.GetObject("Label8.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label8.Location = CType(resources.GetObject("Label8.Location"), System.Drawing.Point)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = CType(resources.GetObject("Label8.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label8.Size = CType(resources.GetObject("Label8.Size"), System.Drawing.Size)
        Me.Label8.TabIndex = CType(resources.GetObject("Label8.TabIndex"), Integer)
        Me.Label8.Text = resources.GetString("Label8.Text")
        Me.Label8.TextAlign = CType(resources.GetObject("Label8.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label8.Visible = CType(resources.GetObject("Label8.Visible"), Boolean)
        '
        'lblFullPowerStartTime
        '
        Me.lblFullPowerStartTime.AccessibleDescription = CType(resources.GetObject("lblFullPowerStartTime.AccessibleDescription"), String)
        Me.lblFullPowerStartTime.AccessibleName = CType(resources.GetObject("lblFullPowerStartTime.AccessibleName"), String)
        Me.lblFullPowerStartTime.Anchor = CType(resources.GetObject("lblFullPowerStartTime.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblFullPowerStartTime.AutoSize = CType(resources.GetObject("lblFullPowerStartTime.AutoSize"), Boolean)
        Me.lblFullPowerStartTime.Dock = CType(resources.GetObject("lblFullPowerStartTime.Dock"), System.Windows.Forms.DockStyle)
        Me.lblFullPowerStartTime.Enabled = CType(resources.GetObject("lblFullPowerStartTime.Enabled"), Boolean)
        Me.lblFullPowerStartTime.Font = CType(resources.GetObject("lblFullPowerStartTime.Font"), System.Drawing.Font)
        Me.lblFullPowerStartTime.ForeColor = System.Drawing.Color.White
        Me.lblFullPowerStartTime.Image = CType(resources.GetObject("lblFullPowerStartTime.Image"), System.Drawing.Image)
        Me.lblFullPowerStartTime.ImageAlign = CType(resources.GetObject("lblFullPowerStartTime.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblFullPowerStartTime.ImageIndex = CType(resources.GetObject("lblFullPowerStartTime.ImageIndex"), Integer)
        Me.lblFullPowerStartTime.ImeMode = CType(resources.GetObject("lblFullPowerStartTime.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblFullPowerStartTime.Location = CType(resources.GetObject("lblFullPowerStartTime.Location"), System.Drawing.Point)
        Me.lblFullPowerStartTime.Name = "lblFullPowerStartTime"
        Me.lblFullPowerStartTime.RightToLeft = CType(resources.GetObject("lblFullPowerStartTime.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblFullPowerStartTime.Size = CType(resources.GetObject("lblFullPowerStartTime.Size"), System.Drawing.Size)
        Me.lblFullPowerStartTime.TabIndex = CType(resources.GetObject("lblFullPowerStartTime.TabIndex"), Integer)
        Me.lblFullPowerStartTime.Text = resources.GetString("lblFullPowerStartTime.Text")
        Me.lblFullPowerStartTime.TextAlign = CType(resources.GetObject("lblFullPowerStartTime.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblFullPowerStartTime.Visible = CType(resources.GetObject("lblFullPowerStartTime.Visible"), Boolean)
        '
        'lblWarmingStartTime
        '
        Me.lblWarmingStartTime.AccessibleDescription = CType(resources.GetObject("lblWarmingStartTime.AccessibleDescription"), String)
        Me.lblWarmingStartTime.AccessibleName = CType(resources.GetObject("lblWarmingStartTime.AccessibleName"), String)
        Me.lblWarmingStartTime.Anchor = CType(resources.GetObject("lblWarmingStartTime.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblWarmingStartTime.AutoSize = CType(resources.GetObject("lblWarmingStartTime.AutoSize"), Boolean)
        Me.lblWarmingStartTime.Dock = CType(resources.GetObject("lblWarmingStartTime.Dock"), System.Windows.Forms.DockStyle)
        Me.lblWarmingStartTime.Enabled = CType(resources.GetObject("lblWarmingStartTime.Enabled"), Boolean)
        Me.lblWarmingStartTime.Font = CType(resources.GetObject("lblWarmingStartTime.Font"), System.Drawing.Font)
        Me.lblWarmingStartTime.ForeColor = System.Drawing.Color.White
        Me.lblWarmingStartTime.Image = CType(resources.GetObject("lblWarmingStartTime.Image"), System.Drawing.Image)
        Me.lblWarmingStartTime.ImageAlign = CType(resources.GetObject("lblWarmingStartTime.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblWarmingStartTime.ImageIndex = CType(resources.GetObject("lblWarmingStartTime.ImageIndex"), Integer)
        Me.lblWarmingStartTime.ImeMode = CType(resources.GetObject("lblWarmingStartTime.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblWarmingStartTime.Location = CType(resources.GetObject("lblWarmingStartTime.Location"), System.Drawing.Point)
        Me.lblWarmingStartTime.Name = "lblWarmingStartTime"
        Me.lblWarmingStartTime.RightToLeft = CType(resources.GetObject("lblWarmingStartTime.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblWarmingStartTime.Size = CType(resources.GetObject("lblWarmingStartTime.Size"), System.Drawing.Size)
        Me.lblWarmingStartTime.TabIndex = CType(resources.GetObject("lblWarmingStartTime.TabIndex"), Integer)
        Me.lblWarmingStartTime.Text = resources.GetString("lblWarmingStartTime.Text")
        Me.lblWarmingStartTime.TextAlign = CType(resources.GetObject("lblWarmingStartTime.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblWarmingStartTime.Visible = CType(resources.GetObject("lblWarmingStartTime.Visible"), Boolean)
        '
        'lblPreWarmStartTime
        '
        Me.lblPreWarmStartTime.AccessibleDescription = CType(resources.GetObject("lblPreWarmStartTime.AccessibleDescription"), String)
        Me.lblPreWarmStartTime.AccessibleName = CType(resources.GetObject("lblPreWarmStartTime.AccessibleName"), String)
        Me.lblPreWarmStartTime.Anchor = CType(resources.GetObject("lblPreWarmStartTime.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblPreWarmStartTime.AutoSize = CType(resources.GetObject("lblPreWarmStartTime.AutoSize"), Boolean)
        Me.lblPreWarmStartTime.Dock = CType(resources.GetObject("lblPreWarmStartTime.Dock"), System.Windows.Forms.DockStyle)
        Me.lblPreWarmStartTime.Enabled = CType(resources.GetObject("lblPreWarmStartTime.Enabled"), Boolean)
        Me.lblPreWarmStartTime.Font = CType(resources.GetObject("lblPreWarmStartTime.Font"), System.Drawing.Font)
        Me.lblPreWarmStartTime.ForeColor = System.Drawing.Color.White
        Me.lblPreWarmStartTime.Image = CType(resources.GetObject("lblPreWarmStartTime.Image"), System.Drawing.Image)
        Me.lblPreWarmStartTime.ImageAlign = CType(resources.GetObject("lblPreWarmStartTime.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblPreWarmStartTime.ImageIndex = CType(resources.GetObject("lblPreWarmStartTime.ImageIndex"), Integer)
        Me.lblPreWarmStartTime.ImeMode = CType(resources.GetObject("lblPreWarmStartTime.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblPreWarmStartTime.Location = CType(resources.GetObject("lblPreWarmStartTime.Location"), System.Drawing.Point)
        Me.lblPreWarmStartTime.Name = "lblPreWarmStartTime"
        Me.lblPreWarmStartTime.RightToLeft = CType(resources.GetObject("lblPreWarmStartTime.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblPreWarmStartTime.Size = CType(resources.GetObject("lblPreWarmStartTime.Size"), System.Drawing.Size)
        Me.lblPreWarmStartTime.TabIndex = CType(resources.GetObject("lblPreWarmStartTime.TabIndex"), Integer)
        Me.lblPreWarmStartTime.Text = resources.GetString("lblPreWarmStartTime.Text")
        Me.lblPreWarmStartTime.TextAlign = CType(resources.GetObject("lblPreWarmStartTime.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblPreWarmStartTime.Visible = CType(resources.GetObject("lblPreWarmStartTime.Visible"), Boolean)
        '
        'lblCommand
        '
        Me.lblCommand.AccessibleDescription = CType(resources.GetObject("lblCommand.AccessibleDescription"), String)
        Me.lblCommand.AccessibleName = CType(resources.GetObject("lblCommand.AccessibleName"), String)
        Me.lblCommand.Anchor = CType(resources.GetObject("lblCommand.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblCommand.AutoSize = CType(resources.GetObject("lblCommand.AutoSize"), Boolean)
        Me.lblCommand.Dock = CType(resources.GetObject("lblCommand.Dock"), System.Windows.Forms.DockStyle)
        Me.lblCommand.Enabled = CType(resources.GetObject("lblCommand.Enabled"), Boolean)
        Me.lblCommand.Font = CType(resources.GetObject("lblCommand.Font"), System.Drawing.Font)
        Me.lblCommand.ForeColor = System.Drawing.Color.White
        Me.lblCommand.Image = CType(resources.GetObject("lblCommand.Image"), System.Drawing.Image)
        Me.lblCommand.ImageAlign = CType(resources.GetObject("lblCommand.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblCommand.ImageIndex = CType(resources.GetObject("lblCommand.ImageIndex"), Integer)
        Me.lblCommand.ImeMode = CType(resources.GetObject("lblCommand.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblCommand.Location = CType(resources.GetObject("lblCommand.Location"), System.Drawing.Point)
        Me.lblCommand.Name = "lblCommand"
        Me.lblCommand.RightToLeft = CType(resources.GetObject("lblCommand.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblCommand.Size = CType(resources.GetObject("lblCommand.Size"), System.Drawing.Size)
        Me.lblCommand.TabIndex = CType(resources.GetObject("lblCommand.TabIndex"), Integer)
        Me.lblCommand.Text = resources.GetString("lblCommand.Text")
        Me.lblCommand.TextAlign = CType(resources.GetObject("lblCommand.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblCommand.Visible = CType(resources.GetObject("lblCommand.Visible"), Boolean)
        '
        'lblState
        '
        Me.lblState.AccessibleDescription = CType(resources.GetObject("lblState.AccessibleDescription"), String)
        Me.lblState.AccessibleName = CType(resources.GetObject("lblState.AccessibleName"), String)
        Me.lblState.Anchor = CType(resources.GetObject("lblState.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblState.AutoSize = CType(resources.GetObject("lblState.AutoSize"), Boolean)
        Me.lblState.Dock = CType(resources.GetObject("lblState.Dock"), System.Windows.Forms.DockStyle)
        Me.lblState.Enabled = CType(resources.GetObject("lblState.Enabled"), Boolean)
        Me.lblState.Font = CType(resources.GetObject("lblState.Font"), System.Drawing.Font)
        Me.lblState.ForeColor = System.Drawing.Color.White
        Me.lblState.Image = CType(resources.GetObject("lblState.Image"), System.Drawing.Image)
        Me.lblState.ImageAlign = CType(resources.GetObject("lblState.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblState.ImageIndex = CType(resources.GetObject("lblState.ImageIndex"), Integer)
        Me.lblState.ImeMode = CType(resources.GetObject("lblState.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblState.Location = CType(resources.GetObject("lblState.Location"), System.Drawing.Point)
        Me.lblState.Name = "lblState"
        Me.lblState.RightToLeft = CType(resources.GetObject("lblState.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblState.Size = CType(resources.GetObject("lblState.Size"), System.Drawing.Size)
        Me.lblState.TabIndex = CType(resources.GetObject("lblState.TabIndex"), Integer)
        Me.lblState.Text = resources.GetString("lblState.Text")
        Me.lblState.TextAlign = CType(resources.GetObject("lblState.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblState.Visible = CType(resources.GetObject("lblState.Visible"), Boolean)
        '
        'lblTurnOffStartTime
        '
        Me.lblTurnOffStartTime.AccessibleDescription = CType(resources.GetObject("lblTurnOffStartTime.AccessibleDescription"), String)
        Me.lblTurnOffStartTime.AccessibleName = CType(resources.GetObject("lblTurnOffStartTime.AccessibleName"), String)
        Me.lblTurnOffStartTime.Anchor = CType(resources.GetObject("lblTurnOffStartTime.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblTurnOffStartTime.AutoSize = CType(resources.GetObject("lblTurnOffStartTime.AutoSize"), Boolean)
        Me.lblTurnOffStartTime.Dock = CType(resources.GetObject("lblTurnOffStartTime.Dock"), System.Windows.Forms.DockStyle)
        Me.lblTurnOffStartTime.Enabled = CType(resources.GetObject("lblTurnOffStartTime.Enabled"), Boolean)
        Me.lblTurnOffStartTime.Font = CType(resources.GetObject("lblTurnOffStartTime.Font"), System.Drawing.Font)
        Me.lblTurnOffStartTime.ForeColor = System.Drawing.Color.White
        Me.lblTurnOffStartTime.Image = CType(resources.GetObject("lblTurnOffStartTime.Image"), System.Drawing.Image)
        Me.lblTurnOffStartTime.ImageAlign = CType(resources.GetObject("lblTurnOffStartTime.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblTurnOffStartTime.ImageIndex = CType(resources.GetObject("lblTurnOffStartTime.ImageIndex"), Integer)
        Me.lblTurnOffStartTime.ImeMode = CType(resources.GetObject("lblTurnOffStartTime.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblTurnOffStartTime.Location = CType(resources.GetObject("lblTurnOffStartTime.Location"), System.Drawing.Point)
        Me.lblTurnOffStartTime.Name = "lblTurnOffStartTime"
        Me.lblTurnOffStartTime.RightToLeft = CType(resources.GetObject("lblTurnOffStartTime.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblTurnOffStartTime.Size = CType(resources.GetObject("lblTurnOffStartTime.Size"), System.Drawing.Size)
        Me.lblTurnOffStartTime.TabIndex = CType(resources.GetObject("lblTurnOffStartTime.TabIndex"), Integer)
        Me.lblTurnOffStartTime.Text = resources.GetString("lblTurnOffStartTime.Text")
        Me.lblTurnOffStartTime.TextAlign = CType(resources.GetObject("lblTurnOffStartTime.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblTurnOffStartTime.Visible = CType(resources.GetObject("lblTurnOffStartTime.Visible"), Boolean)
        '
        'Label9
        '
        Me.Label9.AccessibleDescription = CType(resources.GetObject("Label9.AccessibleDescription"), String)
        Me.Label9.AccessibleName = CType(resources.GetObject("Label9.AccessibleName"), String)
        Me.Label9.Anchor = CType(resources.GetObject("Label9.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = CType(resources.GetObject("Label9.AutoSize"), Boolean)
        Me.Label9.Dock = CType(resources.GetObject("Label9.Dock"), System.Windows.Forms.DockStyle)
        Me.Label9.Enabled = CType(resources.GetObject("Label9.Enabled"), Boolean)
        Me.Label9.Font = CType(resources.GetObject("Label9.Font"), System.Drawing.Font)
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Image = CType(resources.GetObject("Label9.Image"), System.Drawing.Image)
        Me.Label9.ImageAlign = CType(resources.GetObject("Label9.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label9.ImageIndex = CType(resources.GetObject("Label9.ImageIndex"), Integer)
        Me.Label9.ImeMode = CType(resources.GetObject("Label9.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label9.Location = CType(resources.GetObject("Label9.Location"), System.Drawing.Point)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = CType(resources.GetObject("Label9.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label9.Size = CType(resources.GetObject("Label9.Size"), System.Drawing.Size)
        Me.Label9.TabIndex = CType(resources.GetObject("Label9.TabIndex"), Integer)
        Me.Label9.Text = resources.GetString("Label9.Text")
        Me.Label9.TextAlign = CType(resources.GetObject("Label9.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label9.Visible = CType(resources.GetObject("Label9.Visible"), Boolean)
        '
        'lblPreviousState
        '
        Me.lblPreviousState.AccessibleDescription = CType(resources.GetObject("lblPreviousState.AccessibleDescription"), String)
        Me.lblPreviousState.AccessibleName = CType(resources.GetObject("lblPreviousState.AccessibleName"), String)
        Me.lblPreviousState.Anchor = CType(resources.GetObject("lblPreviousState.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblPreviousState.AutoSize = CType(resources.GetObject("lblPreviousState.AutoSize"), Boolean)
        Me.lblPreviousState.Dock = CType(resources.GetObject("lblPreviousState.Dock"), System.Windows.Forms.DockStyle)
        Me.lblPreviousState.Enabled = CType(resources.GetObject("lblPreviousState.Enabled"), Boolean)
        Me.lblPreviousState.Font = CType(resources.GetObject("lblPreviousState.Font"), System.Drawing.Font)
        Me.lblPreviousState.ForeColor = System.Drawing.Color.White
        Me.lblPreviousState.Image = CType(resources.GetObject("lblPreviousState.Image"), System.Drawing.Image)
        Me.lblPreviousState.ImageAlign = CType(resources.GetObject("lblPreviousState.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblPreviousState.ImageIndex = CType(resources.GetObject("lblPreviousState.ImageIndex"), Integer)
        Me.lblPreviousState.ImeMode = CType(resources.GetObject("lblPreviousState.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblPreviousState.Location = CType(resources.GetObject("lblPreviousState.Location"), System.Drawing.Point)
        Me.lblPreviousState.Name = "lblPreviousState"
        Me.lblPreviousState.RightToLeft = CType(resources.GetObject("lblPreviousState.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblPreviousState.Size = CType(resources.GetObject("lblPreviousState.Size"), System.Drawing.Size)
        Me.lblPreviousState.TabIndex = CType(resources.GetObject("lblPreviousState.TabIndex"), Integer)
        Me.lblPreviousState.Text = resources.GetString("lblPreviousState.Text")
        Me.lblPreviousState.TextAlign = CType(resources.GetObject("lblPreviousState.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblPreviousState.Visible = CType(resources.GetObject("lblPreviousState.Visible"), Boolean)
        '
        'Label12
        '
        Me.Label12.AccessibleDescription = CType(resources.GetObject("Label12.AccessibleDescription"), String)
        Me.Label12.AccessibleName = CType(resources.GetObject("Label12.AccessibleName"), String)
        Me.Label12.Anchor = CType(resources.GetObject("Label12.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = CType(resources.GetObject("Label12.AutoSize"), Boolean)
        Me.Label12.Dock = CType(resources.GetObject("Label12.Dock"), System.Windows.Forms.DockStyle)
        Me.Label12.Enabled = CType(resources.GetObject("Label12.Enabled"), Boolean)
        Me.Label12.Font = CType(resources.GetObject("Label12.Font"), System.Drawing.Font)
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Image = CType(resources.GetObject("Label12.Image"), System.Drawing.Image)
        Me.Label12.ImageAlign = CType(resources.GetObject("Label12.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label12.ImageIndex = CType(resources.GetObject("Label12.ImageIndex"), Integer)
        Me.Label12.ImeMode = CType(resources.GetObject("Label12.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label12.Location = CType(resources.GetObject("Label12.Location"), System.Drawing.Point)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = CType(resources.GetObject("Label12.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label12.Size = CType(resources.GetObject("Label12.Size"), System.Drawing.Size)
        Me.Label12.TabIndex = CType(resources.GetObject("Label12.TabIndex"), Integer)
        Me.Label12.Text = resources.GetString("Label12.Text")
        Me.Label12.TextAlign = CType(resources.GetObject("Label12.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label12.Visible = CType(resources.GetObject("Label12.Visible"), Boolean)
        '
        'lblWndProc
        '
        Me.lblWndProc.AccessibleDescription = CType(resources.GetObject("lblWndProc.AccessibleDescription"), String)
        Me.lblWndProc.AccessibleName = CType(resources.GetObject("lblWndProc.AccessibleName"), String)
        Me.lblWndProc.Anchor = CType(resources.GetObject("lblWndProc.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblWndProc.AutoSize = CType(resources.GetObject("lblWndProc.AutoSize"), Boolean)
        Me.lblWndProc.Dock = CType(resources.GetObject("lblWndProc.Dock"), System.Windows.Forms.DockStyle)
        Me.lblWndProc.Enabled = CType(resources.GetObject("lblWndProc.Enabled"), Boolean)
        Me.lblWndProc.Font = CType(resources.GetObject("lblWndProc.Font"), System.Drawing.Font)
        Me.lblWndProc.ForeColor = System.Drawing.Color.White
        Me.lblWndProc.Image = CType(resources.GetObject("lblWndProc.Image"), System.Drawing.Image)
        Me.lblWndProc.ImageAlign = CType(resources.GetObject("lblWndProc.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblWndProc.ImageIndex = CType(resources.GetObject("lblWndProc.ImageIndex"), Integer)
        Me.lblWndProc.ImeMode = CType(resources.GetObject("lblWndProc.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblWndProc.Location = CType(resources.GetObject("lblWndProc.Location"), System.Drawing.Point)
        Me.lblWndProc.Name = "lblWndProc"
        Me.lblWndProc.RightToLeft = CType(resources.GetObject("lblWndProc.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblWndProc.Size = CType(resources.GetObject("lblWndProc.Size"), System.Drawing.Size)
        Me.lblWndProc.TabIndex = CType(resources.GetObject("lblWndProc.TabIndex"), Integer)
        Me.lblWndProc.Text = resources.GetString("lblWndProc.Text")
        Me.lblWndProc.TextAlign = CType(resources.GetObject("lblWndProc.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblWndProc.Visible = CType(resources.GetObject("lblWndProc.Visible"), Boolean)
        '
        'Label10
        '
        Me.Label10.AccessibleDescription = CType(resources.GetObject("Label10.AccessibleDescription"), String)
        Me.Label10.AccessibleName = CType(resources.GetObject("Label10.AccessibleName"), String)
        Me.Label10.Anchor = CType(resources.GetObject("Label10.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = CType(resources.GetObject("Label10.AutoSize"), Boolean)
        Me.Label10.Dock = CType(resources.GetObject("Label10.Dock"), System.Windows.Forms.DockStyle)
        Me.Label10.Enabled = CType(resources.GetObject("Label10.Enabled"), Boolean)
        Me.Label10.Font = CType(resources.GetObject("Label10.Font"), System.Drawing.Font)
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Image = CType(resources.GetObject("Label10.Image"), System.Drawing.Image)
        Me.Label10.ImageAlign = CType(resources.GetObject("Label10.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label10.ImageIndex = CType(resources.GetObject("Label10.ImageIndex"), Integer)
        Me.Label10.ImeMode = CType(resources.GetObject("Label10.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label10.Location = CType(resources.GetObject("Label10.Location"), System.Drawing.Point)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = CType(resources.GetObject("Label10.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label10.Size = CType(resources.GetObject("Label10.Size"), System.Drawing.Size)
        Me.Label10.TabIndex = CType(resources.GetObject("Label10.TabIndex"), Integer)
        Me.Label10.Text = resources.GetString("Label10.Text")
        Me.Label10.TextAlign = CType(resources.GetObject("Label10.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label10.Visible = CType(resources.GetObject("Label10.Visible"), Boolean)
        '
        'SRI_Xray_Control
        '
        Me.SRI_Xray_Control.AccessibleDescription = CType(resources.GetObject("SRI_Xray_Control.AccessibleDescription"), String)
        Me.SRI_Xray_Control.AccessibleName = CType(resources.GetObject("SRI_Xray_Control.AccessibleName"), String)
        Me.SRI_Xray_Control.Anchor = CType(resources.GetObject("SRI_Xray_Control.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.SRI_Xray_Control.BackgroundImage = CType(resources.GetObject("SRI_Xray_Control.BackgroundImage"), System.Drawing.Image)
        Me.SRI_Xray_Control.Dock = CType(resources.GetObject("SRI_Xray_Control.Dock"), System.Windows.Forms.DockStyle)
        Me.SRI_Xray_Control.Enabled = CType(resources.GetObject("SRI_Xray_Control.Enabled"), Boolean)
        Me.SRI_Xray_Control.Font = CType(resources.GetObject("SRI_Xray_Control.Font"), System.Drawing.Font)
        Me.SRI_Xray_Control.ImeMode = CType(resources.GetObject("SRI_Xray_Control.ImeMode"), System.Windows.Forms.ImeMode)
        Me.SRI_Xray_Control.Location = CType(resources.GetObject("SRI_Xray_Control.Location"), System.Drawing.Point)
        Me.SRI_Xray_Control.Name = "SRI_Xray_Control"
        Me.SRI_Xray_Control.OcxState = CType(resources.GetObject("SRI_Xray_Control.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SRI_Xray_Control.RightToLeft = CType(resources.GetObject("SRI_Xray_Control.RightToLeft"), Boolean)
        Me.SRI_Xray_Control.Size = CType(resources.GetObject("SRI_Xray_Control.Size"), System.Drawing.Size)
        Me.SRI_Xray_Control.TabIndex = CType(resources.GetObject("SRI_Xray_Control.TabIndex"), Integer)
        Me.SRI_Xray_Control.Text = resources.GetString("SRI_Xray_Control.Text")
        Me.SRI_Xray_Control.Visible = CType(resources.GetObject("SRI_Xray_Control.Visible"), Boolean)
        '
        'lblConnectedState
        '
        Me.lblConnectedState.AccessibleDescription = CType(resources.GetObject("lblConnectedState.AccessibleDescription"), String)
        Me.lblConnectedState.AccessibleName = CType(resources.GetObject("lblConnectedState.AccessibleName"), String)
        Me.lblConnectedState.Anchor = CType(resources.GetObject("lblConnectedState.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblConnectedState.AutoSize = CType(resources.GetObject("lblConnectedState.AutoSize"), Boolean)
        Me.lblConnectedState.Dock = CType(resources.GetObject("lblConnectedState.Dock"), System.Windows.Forms.DockStyle)
        Me.lblConnectedState.Enabled = CType(resources.GetObject("lblConnectedState.Enabled"), Boolean)
        Me.lblConnectedState.Font = CType(resources.GetObject("lblConnectedState.Font"), System.Drawing.Font)
        Me.lblConnectedState.ForeColor = System.Drawing.Color.White
        Me.lblConnectedState.Image = CType(resources.GetObject("lblConnectedState.Image"), System.Drawing.Image)
        Me.lblConnectedState.ImageAlign = CType(resources.GetObject("lblConnectedState.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblConnectedState.ImageIndex = CType(resources.GetObject("lblConnectedState.ImageIndex"), Integer)
        Me.lblConnectedState.ImeMode = CType(resources.GetObject("lblConnectedState.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblConnectedState.Location = CType(resources.GetObject("lblConnectedState.Location"), System.Drawing.Point)
        Me.lblConnectedState.Name = "lblConnectedState"
        Me.lblConnectedState.RightToLeft = CType(resources.GetObject("lblConnectedState.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblConnectedState.Size = CType(resources.GetObject("lblConnectedState.Size"), System.Drawing.Size)
        Me.lblConnectedState.TabIndex = CType(resources.GetObject("lblConnectedState.TabIndex"), Integer)
        Me.lblConnectedState.Text = resources.GetString("lblConnectedState.Text")
        Me.lblConnectedState.TextAlign = CType(resources.GetObject("lblConnectedState.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblConnectedState.Visible = CType(resources.GetObject("lblConnectedState.Visible"), Boolean)
        '
        'Label17
        '
        Me.Label17.AccessibleDescription = CType(resources.GetObject("Label17.AccessibleDescription"), String)
        Me.Label17.AccessibleName = CType(resources.GetObject("Label17.AccessibleName"), String)
        Me.Label17.Anchor = CType(resources.GetObject("Label17.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = CType(resources.GetObject("Label17.AutoSize"), Boolean)
        Me.Label17.Dock = CType(resources.GetObject("Label17.Dock"), System.Windows.Forms.DockStyle)
        Me.Label17.Enabled = CType(resources.GetObject("Label17.Enabled"), Boolean)
        Me.Label17.Font = CType(resources.GetObject("Label17.Font"), System.Drawing.Font)
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Image = CType(resources.GetObject("Label17.Image"), System.Drawing.Image)
        Me.Label17.ImageAlign = CType(resources.GetObject("Label17.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label17.ImageIndex = CType(resources.GetObject("Label17.ImageIndex"), Integer)
        Me.Label17.ImeMode = CType(resources.GetObject("Label17.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label17.Location = CType(resources.GetObject("Label17.Location"), System.Drawing.Point)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = CType(resources.GetObject("Label17.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label17.Size = CType(resources.GetObject("Label17.Size"), System.Drawing.Size)
        Me.Label17.TabIndex = CType(resources.GetObject("Label17.TabIndex"), Integer)
        Me.Label17.Text = resources.GetString("Label17.Text")
        Me.Label17.TextAlign = CType(resources.GetObject("Label17.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label17.Visible = CType(resources.GetObject("Label17.Visible"), Boolean)
        '
        'btnLessThanXX
        '
        Me.btnLessThanXX.AccessibleDescription = CType(resources.GetObject("btnLessThanXX.AccessibleDescription"), String)
        Me.btnLessThanXX.AccessibleName = CType(resources.GetObject("btnLessThanXX.AccessibleName"), String)
        Me.btnLessThanXX.Anchor = CType(resources.GetObject("btnLessThanXX.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnLessThanXX.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        Me.btnLessThanXX.BackgroundImage = CType(resources.GetObject("btnLessThanXX.BackgroundImage"), System.Drawing.Image)
        Me.btnLessThanXX.Dock = CType(resources.GetObject("btnLessThanXX.Dock"), System.Windows.Forms.DockStyle)
        Me.btnLessThanXX.Enabled = CType(resources.GetObject("btnLessThanXX.Enabled"), Boolean)
        Me.btnLessThanXX.FlatStyle = CType(resources.GetObject("btnLessThanXX.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnLessThanXX.Font = CType(resources.GetObject("btnLessThanXX.Font"), System.Drawing.Font)
        Me.btnLessThanXX.Image = CType(resources.GetObject("btnLessThanXX.Image"), System.Drawing.Image)
        Me.btnLessThanXX.ImageAlign = CType(resources.GetObject("btnLessThanXX.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnLessThanXX.ImageIndex = CType(resources.GetObject("btnLessThanXX.ImageIndex"), Integer)
        Me.btnLessThanXX.ImeMode = CType(resources.GetObject("btnLessThanXX.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnLessThanXX.Location = CType(resources.GetObject("btnLessThanXX.Location"), System.Drawing.Point)
        Me.btnLessThanXX.Name = "btnLessThanXX"
        Me.btnLessThanXX.RightToLeft = CType(resources.GetObject("btnLessThanXX.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnLessThanXX.Size = CType(resources.GetObject("btnLessThanXX.Size"), System.Drawing.Size)
        Me.btnLessThanXX.TabIndex = CType(resources.GetObject("btnLessThanXX.TabIndex"), Integer)
        Me.btnLessThanXX.Text = resources.GetString("btnLessThanXX.Text")
        Me.btnLessThanXX.TextAlign = CType(resources.GetObject("btnLessThanXX.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnLessThanXX.Visible = CType(resources.GetObject("btnLessThanXX.Visible"), Boolean)
        '
        'btnIdle
        '
        Me.btnIdle.AccessibleDescription = CType(resources.GetObject("btnIdle.AccessibleDescription"), String)
        Me.btnIdle.AccessibleName = CType(resources.GetObject("btnIdle.AccessibleName"), String)
        Me.btnIdle.Anchor = CType(resources.GetObject("btnIdle.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnIdle.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        Me.btnIdle.BackgroundImage = CType(resources.GetObject("btnIdle.BackgroundImage"), System.Drawing.Image)
        Me.btnIdle.Dock = CType(resources.GetObject("btnIdle.Dock"), System.Windows.Forms.DockStyle)
        Me.btnIdle.Enabled = CType(resources.GetObject("btnIdle.Enabled"), Boolean)
        Me.btnIdle.FlatStyle = CType(resources.GetObject("btnIdle.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnIdle.Font = CType(resources.GetObject("btnIdle.Font"), System.Drawing.Font)
        Me.btnIdle.Image = CType(resources.GetObject("btnIdle.Image"), System.Drawing.Image)
        Me.btnIdle.ImageAlign = CType(resources.GetObject("btnIdle.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnIdle.ImageIndex = CType(resources.GetObject("btnIdle.ImageIndex"), Integer)
        Me.btnIdle.ImeMode = CType(resources.GetObject("btnIdle.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnIdle.Location = CType(resources.GetObject("btnIdle.Location"), System.Drawing.Point)
        Me.btnIdle.Name = "btnIdle"
        Me.btnIdle.RightToLeft = CType(resources.GetObject("btnIdle.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnIdle.Size = CType(resources.GetObject("btnIdle.Size"), System.Drawing.Size)
        Me.btnIdle.TabIndex = CType(resources.GetObject("btnIdle.TabIndex"), Integer)
        Me.btnIdle.Text = resources.GetString("btnIdle.Text")
        Me.btnIdle.TextAlign = CType(resources.GetObject("btnIdle.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnIdle.Visible = CType(resources.GetObject("btnIdle.Visible"), Boolean)
        '
        'btnSleep
        '
        Me.btnSleep.AccessibleDescription = CType(resources.GetObject("btnSleep.AccessibleDescription"), String)
        Me.btnSleep.AccessibleName = CType(resources.GetObject("btnSleep.AccessibleName"), String)
        Me.btnSleep.Anchor = CType(resources.GetObject("btnSleep.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnSleep.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        Me.btnSleep.BackgroundImage = CType(resources.GetObject("btnSleep.BackgroundImage"), System.Drawing.Image)
        Me.btnSleep.Dock = CType(resources.GetObject("btnSleep.Dock"), System.Windows.Forms.DockStyle)
        Me.btnSleep.Enabled = CType(resources.GetObject("btnSleep.Enabled"), Boolean)
        Me.btnSleep.FlatStyle = CType(resources.GetObject("btnSleep.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnSleep.Font = CType(resources.GetObject("btnSleep.Font"), System.Drawing.Font)
        Me.btnSleep.Image = CType(resources.GetObject("btnSleep.Image"), System.Drawing.Image)
        Me.btnSleep.ImageAlign = CType(resources.GetObject("btnSleep.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnSleep.ImageIndex = CType(resources.GetObject("btnSleep.ImageIndex"), Integer)
        Me.btnSleep.ImeMode = CType(resources.GetObject("btnSleep.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnSleep.Location = CType(resources.GetObject("btnSleep.Location"), System.Drawing.Point)
        Me.btnSleep.Name = "btnSleep"
        Me.btnSleep.RightToLeft = CType(resources.GetObject("btnSleep.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnSleep.Size = CType(resources.GetObject("btnSleep.Size"), System.Drawing.Size)
        Me.btnSleep.TabIndex = CType(resources.GetObject("btnSleep.TabIndex"), Integer)
        Me.btnSleep.Text = resources.GetString("btnSleep.Text")
        Me.btnSleep.TextAlign = CType(resources.GetObject("btnSleep.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnSleep.Visible = CType(resources.GetObject("btnSleep.Visible"), Boolean)
        '
        'btnQuit
        '
        Me.btnQuit.AccessibleDescription = CType(resources.GetObject("btnQuit.AccessibleDescription"), String)
        Me.btnQuit.AccessibleName = CType(resources.GetObject("btnQuit.AccessibleName"), String)
        Me.btnQuit.Anchor = CType(resources.GetObject("btnQuit.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnQuit.BackColor = System.Drawing.Color.FromArgb(104, 117, 163)
        Me.btnQuit.BackgroundImage = CType(resources.GetObject("btnQuit.BackgroundImage"), System.Drawing.Image)
        Me.btnQuit.Dock = CType(resources.GetObject("btnQuit.Dock"), System.Windows.Forms.DockStyle)
        Me.btnQuit.Enabled = CType(resources.GetObject("btnQuit.Enabled"), Boolean)
        Me.btnQuit.FlatStyle = CType(resources.GetObject("btnQuit.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnQuit.Font = CType(resources.GetObject("btnQuit.Font"), System.Drawing.Font)
        Me.btnQuit.Image = CType(resources.GetObject("btnQuit.Image"), System.Drawing.Image)
        Me.btnQuit.ImageAlign = CType(resources.GetObject("btnQuit.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnQuit.ImageIndex = CType(resources.GetObject("btnQuit.ImageIndex"), Integer)
        Me.btnQuit.ImeMode = CType(resources.GetObject("btnQuit.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnQuit.Location = CType(resources.GetObject("btnQuit.Location"), System.Drawing.Point)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.RightToLeft = CType(resources.GetObject("btnQuit.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnQuit.Size = CType(resources.GetObject("btnQuit.Size"), System.Drawing.Size)
        Me.btnQuit.TabIndex = CType(resources.GetObject("btnQuit.TabIndex"), Integer)
        Me.btnQuit.Text = resources.GetString("btnQuit.Text")
        Me.btnQuit.TextAlign = CType(resources.GetObject("btnQuit.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnQuit.Visible = CType(resources.GetObject("btnQuit.Visible"), Boolean)
        '
        'Panel7
        '
        Me.Panel7.AccessibleDescription = CType(resources.GetObject("Panel7.AccessibleDescription"), String)
        Me.Panel7.AccessibleName = CType(resources.GetObject("Panel7.AccessibleName"), String)
        Me.Panel7.Anchor = CType(resources.GetObject("Panel7.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Panel7.AutoScroll = CType(resources.GetObject("Panel7.AutoScroll"), Boolean)
        Me.Panel7.AutoScrollMargin = CType(resources.GetObject("Panel7.AutoScrollMargin"), System.Drawing.Size)
        Me.Panel7.AutoScrollMinSize = CType(resources.GetObject("Panel7.AutoScrollMinSize"), System.Drawing.Size)
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.Panel7.BackgroundImage = CType(resources.GetObject("Panel7.BackgroundImage"), System.Drawing.Image)
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Label2, Me.Label18})
        Me.Panel7.Dock = CType(resources.GetObject("Panel7.Dock"), System.Windows.Forms.DockStyle)
        Me.Panel7.Enabled = CType(resources.GetObject("Panel7.Enabled"), Boolean)
        Me.Panel7.Font = CType(resources.GetObject("Panel7.Font"), System.Drawing.Font)
        Me.Panel7.ImeMode = CType(resources.GetObject("Panel7.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Panel7.Location = CType(resources.GetObject("Panel7.Location"), System.Drawing.Point)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.RightToLeft = CType(resources.GetObject("Panel7.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Panel7.Size = CType(resources.GetObject("Panel7.Size"), System.Drawing.Size)
        Me.Panel7.TabIndex = CType(resources.GetObject("Panel7.TabIndex"), Integer)
        Me.Panel7.Text = resources.GetString("Panel7.Text")
        Me.Panel7.Visible = CType(resources.GetObject("Panel7.Visible"), Boolean)
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = CType(resources.GetObject("Label1.AccessibleDescription"), String)
        Me.Label1.AccessibleName = CType(resources.GetObject("Label1.AccessibleName"), String)
        Me.Label1.Anchor = CType(resources.GetObject("Label1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = CType(resources.GetObject("Label1.AutoSize"), Boolean)
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Dock = CType(resources.GetObject("Label1.Dock"), System.Windows.Forms.DockStyle)
        Me.Label1.Enabled = CType(resources.GetObject("Label1.Enabled"), Boolean)
        Me.Label1.Font = CType(resources.GetObject("Label1.Font"), System.Drawing.Font)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = CType(resources.GetObject("Label1.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label1.ImageIndex = CType(resources.GetObject("Label1.ImageIndex"), Integer)
        Me.Label1.ImeMode = CType(resources.GetObject("Label1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label1.Location = CType(resources.GetObject("Label1.Location"), System.Drawing.Point)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = CType(resources.GetObject("Label1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label1.Size = CType(resources.GetObject("Label1.Size"), System.Drawing.Size)
        Me.Label1.TabIndex = CType(resources.GetObject("Label1.TabIndex"), Integer)
        Me.Label1.Text = resources.GetString("Label1.Text")
        Me.Label1.TextAlign = CType(resources.GetObject("Label1.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label1.Visible = CType(resources.GetObject("Label1.Visible"), Boolean)
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = CType(resources.GetObject("Label2.AccessibleDescription"), String)
        Me.Label2.AccessibleName = CType(resources.GetObject("Label2.AccessibleName"), String)
        Me.Label2.Anchor = CType(resources.GetObject("Label2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = CType(resources.GetObject("Label2.AutoSize"), Boolean)
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.Label2.Dock = CType(resources.GetObject("Label2.Dock"), System.Windows.Forms.DockStyle)
        Me.Label2.Enabled = CType(resources.GetObject("Label2.Enabled"), Boolean)
        Me.Label2.Font = CType(resources.GetObject("Label2.Font"), System.Drawing.Font)
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Bitmap)
        Me.Label2.ImageAlign = CType(resources.GetObject("Label2.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label2.ImageIndex = CType(resources.GetObject("Label2.ImageIndex"), Integer)
        Me.Label2.ImeMode = CType(resources.GetObject("Label2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label2.Location = CType(resources.GetObject("Label2.Location"), System.Drawing.Point)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = CType(resources.GetObject("Label2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label2.Size = CType(resources.GetObject("Label2.Size"), System.Drawing.Size)
        Me.Label2.TabIndex = CType(resources.GetObject("Label2.TabIndex"), Integer)
        Me.Label2.Text = resources.GetString("Label2.Text")
        Me.Label2.TextAlign = CType(resources.GetObject("Label2.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label2.Visible = CType(resources.GetObject("Label2.Visible"), Boolean)
        '
        'Label18
        '
        Me.Label18.AccessibleDescription = CType(resources.GetObject("Label18.AccessibleDescription"), String)
        Me.Label18.AccessibleName = CType(resources.GetObject("Label18.AccessibleName"), String)
        Me.Label18.Anchor = CType(resources.GetObject("Label18.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label18.AutoSize = CType(resources.GetObject("Label18.AutoSize"), Boolean)
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Dock = CType(resources.GetObject("Label18.Dock"), System.Windows.Forms.DockStyle)
        Me.Label18.Enabled = CType(resources.GetObject("Label18.Enabled"), Boolean)
        Me.Label18.Font = CType(resources.GetObject("Label18.Font"), System.Drawing.Font)
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Image = CType(resources.GetObject("Label18.Image"), System.Drawing.Image)
        Me.Label18.ImageAlign = CType(resources.GetObject("Label18.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label18.ImageIndex = CType(resources.GetObject("Label18.ImageIndex"), Integer)
        Me.Label18.ImeMode = CType(resources.GetObject("Label18.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label18.Location = CType(resources.GetObject("Label18.Location"), System.Drawing.Point)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = CType(resources.GetObject("Label18.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label18.Size = CType(resources.GetObject("Label18.Size"), System.Drawing.Size)
        Me.Label18.TabIndex = CType(resources.GetObject("Label18.TabIndex"), Integer)
        Me.Label18.Text = resources.GetString("Label18.Text")
        Me.Label18.TextAlign = CType(resources.GetObject("Label18.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label18.Visible = CType(resources.GetObject("Label18.Visible"), Boolean)
        '
        'Panel1
        '
        Me.Panel1.AccessibleDescription = CType(resources.GetObject("Panel1.AccessibleDescription"), String)
        Me.Panel1.AccessibleName = CType(resources.GetObject("Panel1.AccessibleName"), String)
        Me.Panel1.Anchor = CType(resources.GetObject("Panel1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = CType(resources.GetObject("Panel1.AutoScroll"), Boolean)
        Me.Panel1.AutoScrollMargin = CType(resources.GetObject("Panel1.AutoScrollMargin"), System.Drawing.Size)
        Me.Panel1.AutoScrollMinSize = CType(resources.GetObject("Panel1.AutoScrollMinSize"), System.Drawing.Size)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label7, Me.Label16, Me.lblElapsedTime, Me.Label15, Me.lblToolTip, Me.Label14, Me.lbl_uA, Me.Label13, Me.lbl_kVp, Me.Label11})
        Me.Panel1.Dock = CType(resources.GetObject("Panel1.Dock"), System.Windows.Forms.DockStyle)
        Me.Panel1.Enabled = CType(resources.GetObject("Panel1.Enabled"), Boolean)
        Me.Panel1.Font = CType(resources.GetObject("Panel1.Font"), System.Drawing.Font)
        Me.Panel1.ImeMode = CType(resources.GetObject("Panel1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Panel1.Location = CType(resources.GetObject("Panel1.Location"), System.Drawing.Point)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.RightToLeft = CType(resources.GetObject("Panel1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Panel1.Size = CType(resources.GetObject("Panel1.Size"), System.Drawing.Size)
        Me.Panel1.TabIndex = CType(resources.GetObject("Panel1.TabIndex"), Integer)
        Me.Panel1.Text = resources.GetString("Panel1.Text")
        Me.Panel1.Visible = CType(resources.GetObject("Panel1.Visible"), Boolean)
        '
        'Label7
        '
        Me.Label7.AccessibleDescription = CType(resources.GetObject("Label7.AccessibleDescription"), String)
        Me.Label7.AccessibleName = CType(resources.GetObject("Label7.AccessibleName"), String)
        Me.Label7.Anchor = CType(resources.GetObject("Label7.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = CType(resources.GetObject("Label7.AutoSize"), Boolean)
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.Label7.Dock = CType(resources.GetObject("Label7.Dock"), System.Windows.Forms.DockStyle)
        Me.Label7.Enabled = CType(resources.GetObject("Label7.Enabled"), Boolean)
        Me.Label7.Font = CType(resources.GetObject("Label7.Font"), System.Drawing.Font)
        Me.Label7.Image = CType(resources.GetObject("Label7.Image"), System.Drawing.Image)
        Me.Label7.ImageAlign = CType(resources.GetObject("Label7.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label7.ImageIndex = CType(resources.GetObject("Label7.ImageIndex"), Integer)
        Me.Label7.ImeMode = CType(resources.GetObject("Label7.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label7.Location = CType(resources.GetObject("Label7.Location"), System.Drawing.Point)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = CType(resources.GetObject("Label7.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label7.Size = CType(resources.GetObject("Label7.Size"), System.Drawing.Size)
        Me.Label7.TabIndex = CType(resources.GetObject("Label7.TabIndex"), Integer)
        Me.Label7.Text = resources.GetString("Label7.Text")
        Me.Label7.TextAlign = CType(resources.GetObject("Label7.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label7.Visible = CType(resources.GetObject("Label7.Visible"), Boolean)
        '
        'Label16
        '
        Me.Label16.AccessibleDescription = CType(resources.GetObject("Label16.AccessibleDescription"), String)
        Me.Label16.AccessibleName = CType(resources.GetObject("Label16.AccessibleName"), String)
        Me.Label16.Anchor = CType(resources.GetObject("Label16.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = CType(resources.GetObject("Label16.AutoSize"), Boolean)
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.Label16.Dock = CType(resources.GetObject("Label16.Dock"), System.Windows.Forms.DockStyle)
        Me.Label16.Enabled = CType(resources.GetObject("Label16.Enabled"), Boolean)
        Me.Label16.Font = CType(resources.GetObject("Label16.Font"), System.Drawing.Font)
        Me.Label16.Image = CType(resources.GetObject("Label16.Image"), System.Drawing.Image)
        Me.Label16.ImageAlign = CType(resources.GetObject("Label16.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label16.ImageIndex = CType(resources.GetObject("Label16.ImageIndex"), Integer)
        Me.Label16.ImeMode = CType(resources.GetObject("Label16.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label16.Location = CType(resources.GetObject("Label16.Location"), System.Drawing.Point)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = CType(resources.GetObject("Label16.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label16.Size = CType(resources.GetObject("Label16.Size"), System.Drawing.Size)
        Me.Label16.TabIndex = CType(resources.GetObject("Label16.TabIndex"), Integer)
        Me.Label16.Text = resources.GetString("Label16.Text")
        Me.Label16.TextAlign = CType(resources.GetObject("Label16.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label16.Visible = CType(resources.GetObject("Label16.Visible"), Boolean)
        '
        'lblElapsedTime
        '
        Me.lblElapsedTime.AccessibleDescription = CType(resources.GetObject("lblElapsedTime.AccessibleDescription"), String)
        Me.lblElapsedTime.AccessibleName = CType(resources.GetObject("lblElapsedTime.AccessibleName"), String)
        Me.lblElapsedTime.Anchor = CType(resources.GetObject("lblElapsedTime.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblElapsedTime.AutoSize = CType(resources.GetObject("lblElapsedTime.AutoSize"), Boolean)
        Me.lblElapsedTime.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.lblElapsedTime.Dock = CType(resources.GetObject("lblElapsedTime.Dock"), System.Windows.Forms.DockStyle)
        Me.lblElapsedTime.Enabled = CType(resources.GetObject("lblElapsedTime.Enabled"), Boolean)
        Me.lblElapsedTime.Font = CType(resources.GetObject("lblElapsedTime.Font"), System.Drawing.Font)
        Me.lblElapsedTime.Image = CType(resources.GetObject("lblElapsedTime.Image"), System.Drawing.Image)
        Me.lblElapsedTime.ImageAlign = CType(resources.GetObject("lblElapsedTime.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblElapsedTime.ImageIndex = CType(resources.GetObject("lblElapsedTime.ImageIndex"), Integer)
        Me.lblElapsedTime.ImeMode = CType(resources.GetObject("lblElapsedTime.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblElapsedTime.Location = CType(resources.GetObject("lblElapsedTime.Location"), System.Drawing.Point)
        Me.lblElapsedTime.Name = "lblElapsedTime"
        Me.lblElapsedTime.RightToLeft = CType(resources.GetObject("lblElapsedTime.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblElapsedTime.Size = CType(resources.GetObject("lblElapsedTime.Size"), System.Drawing.Size)
        Me.lblElapsedTime.TabIndex = CType(resources.GetObject("lblElapsedTime.TabIndex"), Integer)
        Me.lblElapsedTime.Text = resources.GetString("lblElapsedTime.Text")
        Me.lblElapsedTime.TextAlign = CType(resources.GetObject("lblElapsedTime.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblElapsedTime.Visible = CType(resources.GetObject("lblElapsedTime.Visible"), Boolean)
        '
        'Label15
        '
        Me.Label15.AccessibleDescription = CType(resources.GetObject("Label15.AccessibleDescription"), String)
        Me.Label15.AccessibleName = CType(resources.GetObject("Label15.AccessibleName"), String)
        Me.Label15.Anchor = CType(resources.GetObject("Label15.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = CType(resources.GetObject("Label15.AutoSize"), Boolean)
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.Label15.Dock = CType(resources.GetObject("Label15.Dock"), System.Windows.Forms.DockStyle)
        Me.Label15.Enabled = CType(resources.GetObject("Label15.Enabled"), Boolean)
        Me.Label15.Font = CType(resources.GetObject("Label15.Font"), System.Drawing.Font)
        Me.Label15.Image = CType(resources.GetObject("Label15.Image"), System.Drawing.Image)
        Me.Label15.ImageAlign = CType(resources.GetObject("Label15.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label15.ImageIndex = CType(resources.GetObject("Label15.ImageIndex"), Integer)
        Me.Label15.ImeMode = CType(resources.GetObject("Label15.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label15.Location = CType(resources.GetObject("Label15.Location"), System.Drawing.Point)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = CType(resources.GetObject("Label15.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label15.Size = CType(resources.GetObject("Label15.Size"), System.Drawing.Size)
        Me.Label15.TabIndex = CType(resources.GetObject("Label15.TabIndex"), Integer)
        Me.Label15.Text = resources.GetString("Label15.Text")
        Me.Label15.TextAlign = CType(resources.GetObject("Label15.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label15.Visible = CType(resources.GetObject("Label15.Visible"), Boolean)
        '
        'lblToolTip
        '
        Me.lblToolTip.AccessibleDescription = CType(resources.GetObject("lblToolTip.AccessibleDescription"), String)
        Me.lblToolTip.AccessibleName = CType(resources.GetObject("lblToolTip.AccessibleName"), String)
        Me.lblToolTip.Anchor = CType(resources.GetObject("lblToolTip.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblToolTip.AutoSize = CType(resources.GetObject("lblToolTip.AutoSize"), Boolean)
        Me.lblToolTip.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.lblToolTip.Dock = CType(resources.GetObject("lblToolTip.Dock"), System.Windows.Forms.DockStyle)
        Me.lblToolTip.Enabled = CType(resources.GetObject("lblToolTip.Enabled"), Boolean)
        Me.lblToolTip.Font = CType(resources.GetObject("lblToolTip.Font"), System.Drawing.Font)
        Me.lblToolTip.Image = CType(resources.GetObject("lblToolTip.Image"), System.Drawing.Image)
        Me.lblToolTip.ImageAlign = CType(resources.GetObject("lblToolTip.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblToolTip.ImageIndex = CType(resources.GetObject("lblToolTip.ImageIndex"), Integer)
        Me.lblToolTip.ImeMode = CType(resources.GetObject("lblToolTip.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblToolTip.Location = CType(resources.GetObject("lblToolTip.Location"), System.Drawing.Point)
        Me.lblToolTip.Name = "lblToolTip"
        Me.lblToolTip.RightToLeft = CType(resources.GetObject("lblToolTip.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblToolTip.Size = CType(resources.GetObject("lblToolTip.Size"), System.Drawing.Size)
        Me.lblToolTip.TabIndex = CType(resources.GetObject("lblToolTip.TabIndex"), Integer)
        Me.lblToolTip.Text = resources.GetString("lblToolTip.Text")
        Me.lblToolTip.TextAlign = CType(resources.GetObject("lblToolTip.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblToolTip.Visible = CType(resources.GetObject("lblToolTip.Visible"), Boolean)
        '
        'Label14
        '
        Me.Label14.AccessibleDescription = CType(resources.GetObject("Label14.AccessibleDescription"), String)
        Me.Label14.AccessibleName = CType(resources.GetObject("Label14.AccessibleName"), String)
        Me.Label14.Anchor = CType(resources.GetObject("Label14.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = CType(resources.GetObject("Label14.AutoSize"), Boolean)
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.Label14.Dock = CType(resources.GetObject("Label14.Dock"), System.Windows.Forms.DockStyle)
        Me.Label14.Enabled = CType(resources.GetObject("Label14.Enabled"), Boolean)
        Me.Label14.Font = CType(resources.GetObject("Label14.Font"), System.Drawing.Font)
        Me.Label14.Image = CType(resources.GetObject("Label14.Image"), System.Drawing.Image)
        Me.Label14.ImageAlign = CType(resources.GetObject("Label14.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label14.ImageIndex = CType(resources.GetObject("Label14.ImageIndex"), Integer)
        Me.Label14.ImeMode = CType(resources.GetObject("Label14.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label14.Location = CType(resources.GetObject("Label14.Location"), System.Drawing.Point)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = CType(resources.GetObject("Label14.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label14.Size = CType(resources.GetObject("Label14.Size"), System.Drawing.Size)
        Me.Label14.TabIndex = CType(resources.GetObject("Label14.TabIndex"), Integer)
        Me.Label14.Text = resources.GetString("Label14.Text")
        Me.Label14.TextAlign = CType(resources.GetObject("Label14.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label14.Visible = CType(resources.GetObject("Label14.Visible"), Boolean)
        '
        'lbl_uA
        '
        Me.lbl_uA.AccessibleDescription = CType(resources.GetObject("lbl_uA.AccessibleDescription"), String)
        Me.lbl_uA.AccessibleName = CType(resources.GetObject("lbl_uA.AccessibleName"), String)
        Me.lbl_uA.Anchor = CType(resources.GetObject("lbl_uA.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lbl_uA.AutoSize = CType(resources.GetObject("lbl_uA.AutoSize"), Boolean)
        Me.lbl_uA.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.lbl_uA.Dock = CType(resources.GetObject("lbl_uA.Dock"), System.Windows.Forms.DockStyle)
        Me.lbl_uA.Enabled = CType(resources.GetObject("lbl_uA.Enabled"), Boolean)
        Me.lbl_uA.Font = CType(resources.GetObject("lbl_uA.Font"), System.Drawing.Font)
        Me.lbl_uA.Image = CType(resources.GetObject("lbl_uA.Image"), System.Drawing.Image)
        Me.lbl_uA.ImageAlign = CType(resources.GetObject("lbl_uA.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lbl_uA.ImageIndex = CType(resources.GetObject("lbl_uA.ImageIndex"), Integer)
        Me.lbl_uA.ImeMode = CType(resources.GetObject("lbl_uA.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lbl_uA.Location = CType(resources.GetObject("lbl_uA.Location"), System.Drawing.Point)
        Me.lbl_uA.Name = "lbl_uA"
        Me.lbl_uA.RightToLeft = CType(resources.GetObject("lbl_uA.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lbl_uA.Size = CType(resources.GetObject("lbl_uA.Size"), System.Drawing.Size)
        Me.lbl_uA.TabIndex = CType(resources.GetObject("lbl_uA.TabIndex"), Integer)
        Me.lbl_uA.Text = resources.GetString("lbl_uA.Text")
        Me.lbl_uA.TextAlign = CType(resources.GetObject("lbl_uA.TextAlign"), System.Drawing.ContentAlignment)
        Me.lbl_uA.Visible = CType(resources.GetObject("lbl_uA.Visible"), Boolean)
        '
        'Label13
        '
        Me.Label13.AccessibleDescription = CType(resources.GetObject("Label13.AccessibleDescription"), String)
        Me.Label13.AccessibleName = CType(resources.GetObject("Label13.AccessibleName"), String)
        Me.Label13.Anchor = CType(resources.GetObject("Label13.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = CType(resources.GetObject("Label13.AutoSize"), Boolean)
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.Label13.Dock = CType(resources.GetObject("Label13.Dock"), System.Windows.Forms.DockStyle)
        Me.Label13.Enabled = CType(resources.GetObject("Label13.Enabled"), Boolean)
        Me.Label13.Font = CType(resources.GetObject("Label13.Font"), System.Drawing.Font)
        Me.Label13.Image = CType(resources.GetObject("Label13.Image"), System.Drawing.Image)
        Me.Label13.ImageAlign = CType(resources.GetObject("Label13.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label13.ImageIndex = CType(resources.GetObject("Label13.ImageIndex"), Integer)
        Me.Label13.ImeMode = CType(resources.GetObject("Label13.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label13.Location = CType(resources.GetObject("Label13.Location"), System.Drawing.Point)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = CType(resources.GetObject("Label13.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label13.Size = CType(resources.GetObject("Label13.Size"), System.Drawing.Size)
        Me.Label13.TabIndex = CType(resources.GetObject("Label13.TabIndex"), Integer)
        Me.Label13.Text = resources.GetString("Label13.Text")
        Me.Label13.TextAlign = CType(resources.GetObject("Label13.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label13.Visible = CType(resources.GetObject("Label13.Visible"), Boolean)
        '
        'lbl_kVp
        '
        Me.lbl_kVp.AccessibleDescription = CType(resources.GetObject("lbl_kVp.AccessibleDescription"), String)
        Me.lbl_kVp.AccessibleName = CType(resources.GetObject("lbl_kVp.AccessibleName"), String)
        Me.lbl_kVp.Anchor = CType(resources.GetObject("lbl_kVp.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lbl_kVp.AutoSize = CType(resources.GetObject("lbl_kVp.AutoSize"), Boolean)
        Me.lbl_kVp.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.lbl_kVp.Dock = CType(resources.GetObject("lbl_kVp.Dock"), System.Windows.Forms.DockStyle)
        Me.lbl_kVp.Enabled = CType(resources.GetObject("lbl_kVp.Enabled"), Boolean)
        Me.lbl_kVp.Font = CType(resources.GetObject("lbl_kVp.Font"), System.Drawing.Font)
        Me.lbl_kVp.Image = CType(resources.GetObject("lbl_kVp.Image"), System.Drawing.Image)
        Me.lbl_kVp.ImageAlign = CType(resources.GetObject("lbl_kVp.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lbl_kVp.ImageIndex = CType(resources.GetObject("lbl_kVp.ImageIndex"), Integer)
        Me.lbl_kVp.ImeMode = CType(resources.GetObject("lbl_kVp.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lbl_kVp.Location = CType(resources.GetObject("lbl_kVp.Location"), System.Drawing.Point)
        Me.lbl_kVp.Name = "lbl_kVp"
        Me.lbl_kVp.RightToLeft = CType(resources.GetObject("lbl_kVp.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lbl_kVp.Size = CType(resources.GetObject("lbl_kVp.Size"), System.Drawing.Size)
        Me.lbl_kVp.TabIndex = CType(resources.GetObject("lbl_kVp.TabIndex"), Integer)
        Me.lbl_kVp.Text = resources.GetString("lbl_kVp.Text")
        Me.lbl_kVp.TextAlign = CType(resources.GetObject("lbl_kVp.TextAlign"), System.Drawing.ContentAlignment)
        Me.lbl_kVp.Visible = CType(resources.GetObject("lbl_kVp.Visible"), Boolean)
        '
        'Label11
        '
        Me.Label11.AccessibleDescription = CType(resources.GetObject("Label11.AccessibleDescription"), String)
        Me.Label11.AccessibleName = CType(resources.GetObject("Label11.AccessibleName"), String)
        Me.Label11.Anchor = CType(resources.GetObject("Label11.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = CType(resources.GetObject("Label11.AutoSize"), Boolean)
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(141, 152, 190)
        Me.Label11.Dock = CType(resources.GetObject("Label11.Dock"), System.Windows.Forms.DockStyle)
        Me.Label11.Enabled = CType(resources.GetObject("Label11.Enabled"), Boolean)
        Me.Label11.Font = CType(resources.GetObject("Label11.Font"), System.Drawing.Font)
        Me.Label11.Image = CType(resources.GetObject("Label11.Image"), System.Drawing.Image)
        Me.Label11.ImageAlign = CType(resources.GetObject("Label11.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label11.ImageIndex = CType(resources.GetObject("Label11.ImageIndex"), Integer)
        Me.Label11.ImeMode = CType(resources.GetObject("Label11.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label11.Location = CType(resources.GetObject("Label11.Location"), System.Drawing.Point)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = CType(resources.GetObject("Label11.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label11.Size = CType(resources.GetObject("Label11.Size"), System.Drawing.Size)
        Me.Label11.TabIndex = CType(resources.GetObject("Label11.TabIndex"), Integer)
        Me.Label11.Text = resources.GetString("Label11.Text")
        Me.Label11.TextAlign = CType(resources.GetObject("Label11.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label11.Visible = CType(resources.GetObject("Label11.Visible"), Boolean)
        '
        'frmMain
        '
        Me.AccessibleDescription = CType(resources.GetObject("$this.AccessibleDescription"), String)
        Me.AccessibleName = CType(resources.GetObject("$this.AccessibleName"), String)
        Me.Anchor = CType(resources.GetObject("$this.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackColor = System.Drawing.Color.FromArgb(47, 61, 110)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel1, Me.Panel7, Me.btnQuit, Me.btnSleep, Me.btnIdle, Me.btnLessThanXX, Me.lblConnectedState, Me.Label17, Me.SRI_Xray_Control, Me.lblWndProc, Me.Label10, Me.lblPreviousState, Me.Label12, Me.lblTurnOffStartTime, Me.Label9, Me.lblCommand, Me.lblState, Me.lblFullPowerStartTime, Me.lblWarmingStartTime, Me.lblPreWarmStartTime, Me.Label8, Me.Label5, Me.Label6, Me.Label4, Me.Label3, Me.m_XRayControl, Me.btnTray})
        Me.Dock = CType(resources.GetObject("$this.Dock"), System.Windows.Forms.DockStyle)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "frmMain"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.Visible = CType(resources.GetObject("$this.Visible"), Boolean)
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        CType(Me.m_XRayControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SRI_Xray_Control, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
