Option Strict On
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '==========================================================================
    ' Note the reference to AxDradaDor and XRAYACTIVEXCONTROLLib.
    ' This reference was added to the project's references by double clicking
    ' on the XRay Control component in the Visual Basic toolbox and selecting
    ' the Customize Toolbox... menu item, and then selecting the (un-grayed)
    ' XRay Control.  If you not have the XRay Control component loaded in
    ' the toolbox, then compile a copy of it using xraycontrol.vbp in the
    ' \io\xray\xraycontrolocx directory.
    '==========================================================================

    ''' <summary>
    ''' Reads binMode and exposureTime from the ShutterServer key. If the key or either value is
    ''' blank, falls back to bin mode 2 and twice the shutter's minimum exposure for that mode,
    ''' which needs m_ShutterControl.
    ''' </summary>
    Private Function GetPreviousScanSettings() As ScanSettings
        Dim pss As ScanSettings

        Dim RegKey As Microsoft.Win32.RegistryKey
        Dim tmp As String = "", sKE As String = ""

        m_Logging.Write("----- GetPreviousScanSettings -----")

        RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ShutterServer", False)
        Try
            If RegKey IsNot Nothing Then
                tmp = CType(RegKey.GetValue("binMode", ""), String)
                sKE = CType(RegKey.GetValue("exposureTime", ""), String)
            End If

            ' Or does not short-circuit, so all three tests run; tmp and sKE start as "" so the trims
            ' never hit Nothing when RegKey is Nothing.
            If (RegKey Is Nothing) Or (tmp.Trim.Length = 0) Or (sKE.Trim.Length() = 0) Then

                'set default values...
                If m_ShutterControl IsNot Nothing Then
                    With pss
                        .binMode = 2
                        ' For example, a minimum exposure of 50 gives a default of 100.
                        .exposureTime = m_ShutterControl.getMinExposureTime(pss.binMode) * 2
                    End With
                Else

                    Throw New ApplicationException("Shutter is not initialized.")

                End If

                m_Logging.Write("Registry error:  could not find \HKLM\SOFTWARE\\GEMS\\ShutterServer\binMode")
                m_Logging.Write("Registry error:  could not find \HKLM\SOFTWARE\\GEMS\\ShutterServer\exposureTime")
                m_Logging.Write("Using default:  binMode = " & pss.binMode.ToString)
                m_Logging.Write("Using default:  exposureTime = " & pss.exposureTime.ToString)
            Else

                With pss
                    ' A non-numeric registry value makes CType throw InvalidCastException to the
                    ' caller.
                    .binMode = CType(tmp, Integer)
                    .exposureTime = CType(sKE, Integer)
                End With

                m_Logging.Write("binMode = " & tmp)
                m_Logging.Write("exposureTime = " & sKE)

            End If
        Finally
            If RegKey IsNot Nothing Then RegKey.Close()
        End Try

        Return pss
    End Function

    Private Sub SetConnectedState(ByVal state As CONNECTED_STATE)
        ' Logged before assignment so the message can show the old value.
        m_Logging.Write("Connected State changed to " & state.ToString & " from " & m_ConnectedState.ToString)
        m_ConnectedState = state
        lblConnectedState.Text = state.ToString
    End Sub

    Private Sub SetState(ByVal state As STATES)
        m_Logging.Write("State changed to " & state.ToString & " from " & m_State.ToString)
        m_State = state
        lblState.Text = state.ToString
    End Sub

    Private Sub SetPreviousState(ByVal state As STATES)
        m_Logging.Write("Previous State changed to " & state.ToString & " from " & m_PreviousState.ToString)
        m_PreviousState = state
        lblPreviousState.Text = state.ToString
    End Sub

    Private Sub SetCommand(ByVal command As COMMANDS)
        m_Command = command
        lblCommand.Text = command.ToString
        m_Logging.Write("Sending command: " + command.ToString)
    End Sub

    ''' <summary>
    ''' The tray tooltip and the label always get the same text; NotifyIcon.Text raises
    ''' ArgumentException above 63 characters.
    ''' </summary>
    Private Sub SetStatusText(ByVal status As String)
        ntfSystemInfo.Text = status
        lblToolTip.Text = status
    End Sub

    ''' <summary>
    ''' Each button runs its menu item's handler so both paths behave the same.
    ''' </summary>
    Private Sub btnLessThanXX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLessThanXX.Click
        mnuXXMinutesToScan_Click(sender, e)
    End Sub

    Private Sub btnIdle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIdle.Click
        mnuIdle_Click(sender, e)
    End Sub

    Private Sub btnSleep_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSleep.Click
        mnuShutdownXrays_Click(sender, e)
    End Sub

    Private Sub btnQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        mnuExitApp_Click(sender, e)
    End Sub

    Private Sub btnTray_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnTray.KeyDown
        ' KeyValue (its key code: Mono's KeyValue also holds the modifiers) as text parses back to
        ' the key code and is compared with Asc("B") = 66, so Ctrl+Alt+Shift+B is needed.
        If e.Alt And e.Control And e.Shift And CType((e.KeyValue And Keys.KeyCode).ToString.ToUpper, Double) = Asc("B") Then
            ' Grows the form to show lblWndProc: with Top 200 and Height 16, Height becomes 248.
            Me.Height = Me.lblWndProc.Top + (CType(Me.lblWndProc.Height, Integer) * 3)
        End If
    End Sub

End Class
