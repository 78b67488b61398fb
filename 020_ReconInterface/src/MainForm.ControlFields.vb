' Declares the form's labels, buttons, check boxes and text boxes as public WithEvents fields, so
' code outside the class can read and change them and methods of this partial class can bind to
' their events with Handles clauses; each field is Nothing until something assigns it a control.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Public WithEvents Label19 As System.Windows.Forms.Label
    ''' <summary>
    ''' Assigning a different button to a WithEvents field moves any Handles-bound handlers to the
    ''' new button, so replacing a control at run time keeps its handlers.
    ''' </summary>
    Public WithEvents cmdFullRes As System.Windows.Forms.Button
    Public WithEvents cmdHalfRes As System.Windows.Forms.Button
    Public WithEvents cmdThumbNail As System.Windows.Forms.Button
    Public WithEvents lblViewIncrement As System.Windows.Forms.Label
    Public WithEvents lblYBinSize As System.Windows.Forms.Label
    Public WithEvents lblXBinSize As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblReconVoxelSize As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents lblOutputVolSize As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents lblMemoryRequired As System.Windows.Forms.Label
    ''' <summary>
    ''' A Handles clause on CheckedChanged also runs when code sets Checked, not only on a click.
    ''' </summary>
    Public WithEvents chkByteVol As System.Windows.Forms.CheckBox
    Public WithEvents chkMiniVol As System.Windows.Forms.CheckBox
    Public WithEvents cmdCleanUp As System.Windows.Forms.Button
    Public WithEvents cmdViewMiniVol As System.Windows.Forms.Button
    Public WithEvents cmdAdvanced As System.Windows.Forms.Button
    Public WithEvents lblStatusMessage As System.Windows.Forms.Label
    Public WithEvents lblPercentDone As System.Windows.Forms.Label
    Public WithEvents chkQueue As System.Windows.Forms.CheckBox
    Public WithEvents btnJobManager As System.Windows.Forms.Button
    Public WithEvents txtSize_X As System.Windows.Forms.TextBox
    Public WithEvents txtOrigin_Z As System.Windows.Forms.TextBox
    Public WithEvents txtOrigin_Y As System.Windows.Forms.TextBox
    Public WithEvents txtOrigin_X As System.Windows.Forms.TextBox
    Public WithEvents txtSize_Z As System.Windows.Forms.TextBox

End Class
