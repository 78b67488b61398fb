' Shows the X-ray tube voltage and current in a small topmost form, polling every 500 ms. Load
' turns off an active screen saver and flags it so Closing turns it back on. Load also reads a
' registry flag that picks where each Timer tick gets its readings: registry values, or a one-line
' text file whose folder may come from a registry install path. Each tick updates both labels and
' shows ON on red when either reading exceeds 3. Clicking the status label cycles the form through
' four desktop corners, and the shared DefInstance is the form that all handlers move and close.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class MainForm

    ''' <summary>
    ''' Corner index from 1 to 4: top-right, bottom-right, bottom-left, top-left. Load sets it to 1.
    ''' </summary>
    Dim gAppPosition As Short
    ''' <summary>
    ''' Desktop bounds in pixels, re-read before every move so a changed resolution is picked up.
    ''' </summary>
    Dim r As RECT

    ''' <summary>
    ''' Path of the settings file read on each tick in backward-compatibility mode. Load replaces it
    ''' when that mode is on.
    ''' </summary>
    Dim gstrXraySettingsFile As String = "C:\Program Files\TORBETOR\XRay\CurrentPowerSettings.txt"
    ''' <summary>
    ''' Set only in Load. When True, the Timer reads the file instead of the registry.
    ''' </summary>
    Dim gbBackwardCompatability As Boolean = False

#Region "Screen Saver Disable"
    ''' <summary>
    ''' lpvParam is ByRef so the GET action can write the current state into an Integer.
    ''' </summary>
    Private Declare Function SystemParametersInfo Lib "user32"  Alias "SystemParametersInfoA"(ByVal uAction As Integer, ByVal uParam As Integer, ByRef lpvParam As Integer, ByVal fuWinIni As Integer) As Integer

    Private Const SPI_SETSCREENSAVEACTIVE As Integer = 17
    Private Const SPI_GETSCREENSAVEACTIVE As Integer = 16

    ''' <summary>
    ''' True only if Load turned off a screen saver that was active, so closing never enables one
    ''' the user had off.
    ''' </summary>
    Private m_blnRestoreScreenSaver As Boolean

    Private Sub MainForm_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If m_blnRestoreScreenSaver Then
            Call SystemParametersInfo(SPI_SETSCREENSAVEACTIVE, 1, 0, 0)
        End If
    End Sub
#End Region


    Private Sub MainForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim lRC As Integer
        Dim lScreenSaver As Integer
        ' A nonzero return means success, and lScreenSaver then holds the current active state.
        lRC = SystemParametersInfo(SPI_GETSCREENSAVEACTIVE, 0, lScreenSaver, 0)
        If lRC <> 0 And lScreenSaver <> 0 Then
            If SystemParametersInfo(SPI_SETSCREENSAVEACTIVE, 0, 0, 0) Then
                m_blnRestoreScreenSaver = True
            End If
        End If


        r = GetDesktopDimensions()

        Dim TORBETOR_Key As Microsoft.Win32.RegistryKey

        TORBETOR_Key = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", False)

        ' A value of 1 turns the mode on. A missing value falls back to 0.
        If Not (TORBETOR_Key Is Nothing) AndAlso TORBETOR_Key.GetValue("BackwardCompatabilityMode", 0) = 1 Then
            gbBackwardCompatability = True
        End If

        If Not (TORBETOR_Key Is Nothing) And gbBackwardCompatability = True Then

            ' If InstallPath is missing, the path becomes empty. File.Exists then fails on each
            ' tick, so the labels show 0 kV, 0 uA and OFF.
            gstrXraySettingsFile = CStr(TORBETOR_Key.GetValue("InstallPath", ""))

            If gstrXraySettingsFile <> "" Then
                Dim myDirInfo As IO.DirectoryInfo = New IO.DirectoryInfo(gstrXraySettingsFile & "\XRay")

                ' Does the directory exist?
                If Not myDirInfo.Exists Then
                    ' A failed create only shows a message. Load goes on and still builds the file
                    ' path below.
                    Try
                        ' Try to create directory.
                        IO.Directory.CreateDirectory(gstrXraySettingsFile & "\XRay")
                    Catch xErr As Exception
                        ' Display error message.
                        MsgBox("Error: Unable to create directory '" & gstrXraySettingsFile & "\XRay'")
                    End Try
                End If

                gstrXraySettingsFile = gstrXraySettingsFile & "\XRay\CurrentPowerSettings.txt"
            End If
        End If

        gAppPosition = 1
        ' Left is the desktop width in twips minus the form width, converted back to pixels.
        ' Example at 15 twips per pixel: a 1920 px desktop and a 200 px form give 28800 − 3000 =
        ' 25800 twips, so Left is 1720 px.
        DefInstance.Top = VB6.TwipsToPixelsY(r.Top)
        DefInstance.Left = VB6.TwipsToPixelsX(((r.Right_Renamed - r.Left_Renamed) * VB6.TwipsPerPixelX) - VB6.PixelsToTwipsX(DefInstance.Width))
        ' Runs one read at once so the labels are correct before the first 500 ms interval
        ' elapses.
        Timer_Renamed_Tick(Timer_Renamed, New System.EventArgs())
        Call StayOnTop(DefInstance.Handle.ToInt32)
        Timer_Renamed.Interval = 500
        Timer_Renamed.Enabled = True

        ' The key is closed only here, after both reads of it above.
        If Not (TORBETOR_Key Is Nothing) Then
            TORBETOR_Key.Close()
        End If

    End Sub

    Private Sub lblTitle_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblTitle.DoubleClick

        frmOptions.DefInstance.Show()

    End Sub

    Private Sub Timer_Renamed_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer_Renamed.Tick

        Dim data As Object
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim strModeData As String
        Dim dbl_kv As Double
        Dim dbl_uA As Double

        If (gbBackwardCompatability = False) Then

            ' If the key is missing, the tick returns before touching any label.
            regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\XRayPowerDisplay", False)
            If regKey Is Nothing Then
                Exit Sub
            End If

            dbl_kv = CDbl(regKey.GetValue("kVp", 0.0#))
            dbl_uA = CDbl(regKey.GetValue("uA", 0.0#))

            regKey.Close()

        Else
            ' A file that cannot be read keeps the labels' last values. A parse failure is swallowed,
            ' leaving both readings at 0 and the display at OFF until a later tick succeeds.
            Try
                If IO.File.Exists(gstrXraySettingsFile) Then
                    Dim fXray As System.IO.TextReader = IO.File.OpenText(gstrXraySettingsFile)
                    strModeData = fXray.ReadLine
                    fXray.Close()

                    ' The line is split on single spaces. The third field must start with "X", or
                    ' both readings stay 0. Example: "35 100 X" gives 35 kV and 100 uA. A line
                    ' with fewer than three fields throws, and the catch below swallows it.
                    data = Split(Trim(strModeData), " ")
                    ' don't care about these settings right now
                    If data(2)(0) = "X" Then
                        ' The string fields convert to Double implicitly because Option Strict is
                        ' Off.
                        dbl_kv = data(0)
                        dbl_uA = data(1)
                    End If
                End If
            Catch excLocked As IO.IOException
                Exit Sub
            Catch excXray As Exception

            End Try
        End If

        ' CInt rounds half to even, so 2.5 kV shows as "2 kV".
        lblVoltage.Text = CStr(CInt(dbl_kv)) & " kV"

        lblCurrent.Text = CStr(CInt(dbl_uA)) & " uA"

        ' The test uses the unrounded values. So 3.4 kV shows ON even though the label reads "3
        ' kV".
        If (dbl_kv > 3) Or (dbl_uA > 3) Then
            lblXRayOnOff.Text = "X-Rays Are ON"
            ' FromOle reads the value as &HBBGGRR, so &HFF gives pure red.
            lblXRayOnOff.BackColor = System.Drawing.ColorTranslator.FromOle(vbRed)
        Else
            lblXRayOnOff.Text = "X-Rays Are OFF"
            lblXRayOnOff.BackColor = System.Drawing.ColorTranslator.FromOle(vbBlack)
        End If



    End Sub

    ''' <summary>
    ''' Each click advances 1→2→3→4 and then wraps to 1. The form moves to that corner.
    ''' </summary>
    Private Sub lblXRayOnOff_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblXRayOnOff.Click

        r = GetDesktopDimensions()

        If gAppPosition < 4 Then
            gAppPosition = gAppPosition + 1
        Else
            gAppPosition = 1
        End If

        If gAppPosition = 1 Then
            DefInstance.Top = VB6.TwipsToPixelsY(r.Top)
            DefInstance.Left = VB6.TwipsToPixelsX(((r.Right_Renamed - r.Left_Renamed) * VB6.TwipsPerPixelX) - VB6.PixelsToTwipsX(DefInstance.Width))
        ElseIf gAppPosition = 2 Then
            ' Top is the desktop height minus the form height, less 420 twips (28 px at 15 twips
            ' per pixel) above the bottom edge.
            DefInstance.Top = VB6.TwipsToPixelsY((((r.Bottom - r.Top) * VB6.TwipsPerPixelX) - VB6.PixelsToTwipsY(DefInstance.Height)) - 420)
            DefInstance.Left = VB6.TwipsToPixelsX(((r.Right_Renamed - r.Left_Renamed) * VB6.TwipsPerPixelX) - VB6.PixelsToTwipsX(DefInstance.Width))
        ElseIf gAppPosition = 3 Then
            DefInstance.Top = VB6.TwipsToPixelsY((((r.Bottom - r.Top) * VB6.TwipsPerPixelX) - VB6.PixelsToTwipsY(DefInstance.Height)) - 420)
            DefInstance.Left = 0
        ElseIf gAppPosition = 4 Then
            DefInstance.Top = 0
            DefInstance.Left = 0
        End If

    End Sub

    ''' <summary>
    ''' Places the form top-left like position 4 but leaves gAppPosition unchanged.
    ''' </summary>
    Private Sub lblKV_Click()

        r = GetDesktopDimensions()

        DefInstance.Top = 0
        DefInstance.Left = 0

    End Sub

    ''' <summary>
    ''' Top-right placement, the same as position 1.
    ''' </summary>
    Private Sub lblKVLabel_Click()

        r = GetDesktopDimensions()

        DefInstance.Top = VB6.TwipsToPixelsY(r.Top)
        DefInstance.Left = VB6.TwipsToPixelsX(((r.Right_Renamed - r.Left_Renamed) * VB6.TwipsPerPixelX) - VB6.PixelsToTwipsX(DefInstance.Width))

    End Sub

    ''' <summary>
    ''' Bottom-left placement, the same as position 3.
    ''' </summary>
    Private Sub lblUA_Click()

        r = GetDesktopDimensions()

        DefInstance.Top = VB6.TwipsToPixelsY((((r.Bottom - r.Top) * VB6.TwipsPerPixelX) - VB6.PixelsToTwipsY(DefInstance.Height)) - 420)
        DefInstance.Left = 0

    End Sub

    ''' <summary>
    ''' Bottom-right placement, the same as position 2.
    ''' </summary>
    Private Sub lblUALabel_Click()

        r = GetDesktopDimensions()

        DefInstance.Top = VB6.TwipsToPixelsY((((r.Bottom - r.Top) * VB6.TwipsPerPixelX) - VB6.PixelsToTwipsY(DefInstance.Height)) - 420)
        DefInstance.Left = VB6.TwipsToPixelsX(((r.Right_Renamed - r.Left_Renamed) * VB6.TwipsPerPixelX) - VB6.PixelsToTwipsX(DefInstance.Width))

    End Sub
    Private Sub MainForm_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.DoubleClick

        AskIfWeShouldQuit()

    End Sub
    ''' <summary>
    ''' Answering Yes closes the default instance. That raises Closing, which turns the screen saver
    ''' back on if Load turned it off.
    ''' </summary>
    Sub AskIfWeShouldQuit()

        Dim result As MsgBoxResult

        result = MsgBox("Do you wish to quit?", MsgBoxStyle.YesNo, "")

        If result = MsgBoxResult.Yes Then
            MainForm.DefInstance.Close()
        End If

    End Sub

	Private Shared m_vb6FormDefInstance As MainForm
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' Creates a new form lazily when none exists or the last one was disposed. The initializing
	''' flag tells the constructor to register itself.
	''' </summary>
	Public Shared Property DefInstance() As MainForm
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New MainForm
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As MainForm)
			m_vb6FormDefInstance = Value
		End Set
	End Property
	''' <summary>
	''' A new form becomes the default when the DefInstance getter creates it, or when its type
	''' declares the assembly entry point. Any exception from that reflection check is ignored.
	''' </summary>
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try 
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
End Class
