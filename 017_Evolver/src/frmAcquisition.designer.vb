Partial Class frmAcquisition
    Inherits System.Windows.Forms.Form

    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents lblExposureTime As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents lblVoltage As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents lblCurrent As System.Windows.Forms.Label
    Public WithEvents lblPixelsPerMM As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Public WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnComboReplacement As System.Windows.Forms.Button
    Public WithEvents cmbProtocol As System.Windows.Forms.ComboBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents chkHomeAllStages As System.Windows.Forms.CheckBox
    Public WithEvents chkUseFluoroROI As System.Windows.Forms.CheckBox
    Public WithEvents chkBrightDarkFirst As System.Windows.Forms.CheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents lblFOV As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents lblScansRequired As System.Windows.Forms.Label
    Public WithEvents lblAppName As System.Windows.Forms.Label
    Public WithEvents chkTwoClickScan As System.Windows.Forms.CheckBox
    Public WithEvents lblScansRequiredLabel As System.Windows.Forms.Label
    Friend WithEvents EVS_FGT_Camera As AxJalviLio.AxEVS_FGT_Camera
End Class
