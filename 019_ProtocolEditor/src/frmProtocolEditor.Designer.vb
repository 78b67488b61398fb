Partial Class frmProtocolEditor
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private components As System.ComponentModel.IContainer

	Friend WithEvents Panel5 As System.Windows.Forms.Panel
	Friend WithEvents btnComboReplacement As System.Windows.Forms.Button
	Public WithEvents cmbProtocol As System.Windows.Forms.ComboBox
	Friend WithEvents Panel6 As System.Windows.Forms.Panel
	Public WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents btnNew As System.Windows.Forms.Button
	Friend WithEvents Panel4 As System.Windows.Forms.Panel
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents lblBinMode As System.Windows.Forms.Label
	Public WithEvents lblScanTechnique As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents lblExposureTime As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents lblVoltage As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents lblCurrent As System.Windows.Forms.Label
	Public WithEvents txtKVP As System.Windows.Forms.TextBox
	Public WithEvents txtMA As System.Windows.Forms.TextBox
	Public WithEvents txtIntegrationTime As System.Windows.Forms.TextBox
	Friend WithEvents btnAdvanced As System.Windows.Forms.Button
	Friend WithEvents btnBasic As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents cbxMethod As System.Windows.Forms.ComboBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents txtAngleOfIncrement As System.Windows.Forms.TextBox
	Public WithEvents txtFramesToAverage As System.Windows.Forms.TextBox
	Public WithEvents txtViews As System.Windows.Forms.Label
	Public WithEvents btnQuit As System.Windows.Forms.Button
	Public WithEvents btnSaveAs As System.Windows.Forms.Button
	Public WithEvents btnSave As System.Windows.Forms.Button
	Friend WithEvents Panel7 As System.Windows.Forms.Panel
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents txtEstimatedTime As System.Windows.Forms.Label
	Public WithEvents lblPixelSize As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents txtEffectivePixelSize As System.Windows.Forms.Label
	Public WithEvents Label17 As System.Windows.Forms.Label
	Public WithEvents Label19 As System.Windows.Forms.Label
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Label25 As System.Windows.Forms.Label
	Public WithEvents Label31 As System.Windows.Forms.Label
	Public WithEvents Label33 As System.Windows.Forms.Label
	Public WithEvents Label34 As System.Windows.Forms.Label
	Friend WithEvents Panel9 As System.Windows.Forms.Panel
	Public WithEvents Label36 As System.Windows.Forms.Label
	Friend WithEvents panelBasic As System.Windows.Forms.Panel
	Friend WithEvents panelAdvanced As System.Windows.Forms.Panel
	Friend WithEvents btnStitching As System.Windows.Forms.Button
	Public WithEvents Label41 As System.Windows.Forms.Label
	Public WithEvents Label47 As System.Windows.Forms.Label
	Public WithEvents Label48 As System.Windows.Forms.Label
	Friend WithEvents Panel8 As System.Windows.Forms.Panel
	Public WithEvents Label52 As System.Windows.Forms.Label
	Friend WithEvents panelStitching As System.Windows.Forms.Panel
	Friend WithEvents cbxBinning As System.Windows.Forms.ComboBox
	Public WithEvents txtBedMovement As System.Windows.Forms.Label
	Public WithEvents Label54 As System.Windows.Forms.Label
	Public WithEvents Label37 As System.Windows.Forms.Label
	Public WithEvents txtFOVRequired As System.Windows.Forms.TextBox
	Friend WithEvents txtScansRequired As System.Windows.Forms.NumericUpDown
	Public WithEvents Label38 As System.Windows.Forms.Label
	Public WithEvents Label39 As System.Windows.Forms.Label
	Friend WithEvents cbxMultiBrights As System.Windows.Forms.ComboBox
	Friend WithEvents lblHelp As System.Windows.Forms.Label
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
	Public WithEvents Label24 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents btnCorrection As System.Windows.Forms.Button
	Friend WithEvents Panel11 As System.Windows.Forms.Panel
	Public WithEvents Label45 As System.Windows.Forms.Label
	Public WithEvents chkHighDynamicRange As System.Windows.Forms.CheckBox
	Public WithEvents chkStripNormalize As System.Windows.Forms.CheckBox
	Public WithEvents chkLowEndOutlier As System.Windows.Forms.CheckBox
	Public WithEvents chkHighEndOutlier As System.Windows.Forms.CheckBox
	Public WithEvents chkLongTermTrend As System.Windows.Forms.CheckBox
	Friend WithEvents PanelHelp As System.Windows.Forms.Panel
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents PanelInformation As System.Windows.Forms.Panel
	Friend WithEvents PanelCorrection As System.Windows.Forms.Panel
	Public WithEvents txtHighUA As System.Windows.Forms.TextBox
	Public WithEvents txtLowUA As System.Windows.Forms.TextBox
	Public WithEvents lblMultiBrights As System.Windows.Forms.Label
	Public WithEvents txtXrayTubePower As System.Windows.Forms.Label
	Public WithEvents lblXrayTubePower As System.Windows.Forms.Label
	Public WithEvents lblXrayTubePower2 As System.Windows.Forms.Label
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents lblEstimatedTime As System.Windows.Forms.Label
	Public WithEvents lblEstimatedTime2 As System.Windows.Forms.Label
	Public WithEvents Label20 As System.Windows.Forms.Label
	Public WithEvents Label27 As System.Windows.Forms.Label
	Public WithEvents txtDivider As System.Windows.Forms.TextBox
	Public WithEvents lblDivider As System.Windows.Forms.Label
	Public WithEvents lblTrigger As System.Windows.Forms.Label
	Friend WithEvents gbxTriggerDivider As System.Windows.Forms.GroupBox
	Friend WithEvents cbxScanBrightDarkFirst As System.Windows.Forms.ComboBox
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents txtDiskSpaceRequired As System.Windows.Forms.Label
	Friend WithEvents cbxScanType As System.Windows.Forms.ComboBox
	Public WithEvents lblFramesToAverage As System.Windows.Forms.Label
	Public WithEvents txtObjectPosition As System.Windows.Forms.TextBox
	Public WithEvents lblObjectPositionMM As System.Windows.Forms.Label
	Public WithEvents lblObjectPosition As System.Windows.Forms.Label
	Friend WithEvents lblGELogo As System.Windows.Forms.Label
	Public WithEvents lblVersion As System.Windows.Forms.Label
End Class
