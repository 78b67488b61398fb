' Prepares a scan's output folder and the files that describe the scan. CopyFiles reads the
' install path from the registry and copies parameter files into the subject/scan folder under
' gstrDataPath, choosing the files by m_lBinningMultiple. It also writes the bed position and tilt
' values from the registry and, when multiple brights are enabled, copies a bright/dark set.
' WriteFullRFanFile writes one computed ratio, and WriteEvolverLogFile writes a KEY=VALUE settings
' file through WriteLineToFile, which copies each line to the application log. Most copy steps
' have their own Try block, so a failed copy is logged and the next step still runs.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmAcquisition
    Inherits System.Windows.Forms.Form

    ' Modular variables

    Private Sub CopyFiles(ByRef strSubDirectory As String)
        ' This log line and the 131999 line at the end bracket the method in the log, so a missing
        ' end marker shows that an exception escaped partway through.
        Globals_Renamed.gLogging.Write("131000: --- CopyFiles(" & strSubDirectory & ") -----", 0)

        Dim szSourceFile, szDestFile As String
        Dim rk As Microsoft.Win32.RegistryKey
        Dim szInstallPath As String

        szInstallPath = ""
        ' The key is opened read-only and stays open until the end of the method, because the bed
        ' position and tilt blocks read values from it before it is closed.
        rk = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", False)
        If Not rk Is Nothing Then
            szInstallPath = CStr(rk.GetValue("InstallPath", ""))
        End If
        ' The message does not stop the method: with an empty install path every source path
        ' becomes relative ("\Parameters\..."), so the copies below fail and are only logged.
        If szInstallPath = "" Then
            Globals_Renamed.gLogging.Write("131010: Could not find InstallPath in registry", 0)
            MsgBox("Error: Cannot file necessary registry info. System will be inoperable", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End If

        ' ---- Try to copy the full.coeff file
        Try
            ' The binning multiple is appended after the extension, so a multiple of 2 copies
            ' "full.coeff2" to "full.coeff". This destination includes strSubDirectory, while the
            ' map, transform, dark and protocol copies go to the scan folder itself.
            szSourceFile = szInstallPath & "\Parameters\" & "full.coeff" & m_lBinningMultiple
            szDestFile = Globals_Renamed.gstrDataPath & "\" & Globals_Renamed.gstrSubjectID & "\" & Globals_Renamed.gstrScanNumber & strSubDirectory & "\" & "full.coeff"
            Globals_Renamed.gLogging.Write("131020: Copying " & szSourceFile & " to " & szDestFile, 0)
            ' File.Copy without the overwrite flag throws if the destination already exists; the
            ' catch logs it, and the existing file is left in place.
            System.IO.File.Copy(szSourceFile, szDestFile)
        Catch excpt As System.Exception
            Globals_Renamed.gLogging.Write("131025: Error: " & excpt.Message, 0)
        End Try

        ' ---- Try to copy the map.vff file
        Try
            ' For a binning multiple of 2 the source is "map2.vff", saved as "map.vff".
            szSourceFile = szInstallPath & "\Parameters\" & "map" & m_lBinningMultiple & ".vff"
            szDestFile = Globals_Renamed.gstrDataPath & "\" & Globals_Renamed.gstrSubjectID & "\" & Globals_Renamed.gstrScanNumber & "\" & "map.vff"
            Globals_Renamed.gLogging.Write("131030: Copying " & szSourceFile & " to " & szDestFile, 0)
            System.IO.File.Copy(szSourceFile, szDestFile)
        Catch excpt As System.Exception
            Globals_Renamed.gLogging.Write("131035: Error: " & excpt.Message, 0)
        End Try

        ' ---- Try to copy the transform file (.vff)
        Try
            szSourceFile = szInstallPath & "\Parameters\" & "transform" & m_lBinningMultiple
            szDestFile = Globals_Renamed.gstrDataPath & "\" & Globals_Renamed.gstrSubjectID & "\" & Globals_Renamed.gstrScanNumber & "\" & "transform"
            ' The transform is copied only when it is not already present, so an existing
            ' transform survives repeated calls. Unlike the earlier copies, a failure here also
            ' shows a message box.
            If Not System.IO.File.Exists(szDestFile) Then
                Globals_Renamed.gLogging.Write("131040: Copying " & szSourceFile & " to " & szDestFile, 0)
                System.IO.File.Copy(szSourceFile, szDestFile)
            End If
        Catch excpt As System.Exception
            Globals_Renamed.gLogging.Write("131045: Error: " & excpt.Message, 0)
            MsgBox("An error occured copying '" & szSourceFile & "' to" & vbCrLf & szDestFile & vbCrLf & vbCrLf & excpt.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Warning")
        End Try

        ' ---- Try to copy the transform file (.dat)
        Try
            ' For a binning multiple of 2 the source is "transform2.dat", saved as
            ' "transform.dat".
            szSourceFile = szInstallPath & "\Parameters\" & "transform" & m_lBinningMultiple & ".dat"
            szDestFile = Globals_Renamed.gstrDataPath & "\" & Globals_Renamed.gstrSubjectID & "\" & Globals_Renamed.gstrScanNumber & "\" & "transform.dat"
            If Not System.IO.File.Exists(szDestFile) Then
                Globals_Renamed.gLogging.Write("131050: Copying " & szSourceFile & " to " & szDestFile, 0)
                System.IO.File.Copy(szSourceFile, szDestFile)
            End If
        Catch excpt As System.Exception
            Globals_Renamed.gLogging.Write("131055: Error: " & excpt.Message, 0)
            MsgBox("An error occured copying '" & szSourceFile & "' to" & vbCrLf & szDestFile & vbCrLf & vbCrLf & excpt.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Warning")
        End Try

        ' The registry value is written as one text line, with "0" if the value is missing.
        ' CreateText replaces any existing file, and because this block is not inside a Try, an
        ' I/O error here leaves CopyFiles without running the later steps.
        If Not rk Is Nothing Then
            ' Write the bed Z-position out to the file BedPosition.

            szSourceFile = CStr(rk.GetValue("PositionOfBed", "0"))

            ' Collect filename and path of file we're about to create
            szDestFile = gstrDataPath & "\" & gstrSubjectID & "\" & gstrScanNumber & strSubDirectory & "\" & "BedPosition"
            ' Create the file
            Dim tw As IO.TextWriter = IO.File.CreateText(szDestFile)
            gLogging.Write("131060: Position of bed = " & szSourceFile, 0)
            tw.WriteLine(szSourceFile)
            tw.Close()
        End If

        ' This block follows the same pattern for the tilt value and reuses log code 131060, so
        ' the log text, not the code, tells the two entries apart.
        If Not rk Is Nothing Then
            ' Write the TILT reading out to a file

            szSourceFile = CStr(rk.GetValue("ReconTilt", "0"))

            '  Collect filename and path of file we're about to create
            szDestFile = gstrDataPath & "\" & gstrSubjectID & "\" & gstrScanNumber & strSubDirectory & "\" & "Recon.tilt"
            ' Create the file
            Dim tw2 As IO.TextWriter = IO.File.CreateText(szDestFile)
            gLogging.Write("131060: Recon tilt = " & szSourceFile, 0)
            tw2.WriteLine(szSourceFile)
            tw2.Close()
        End If

        ' ---- Try to copy pre-dark (if applicable)
        Try
            ' The dark file is copied only when gbUsePreDark is set; otherwise the block does
            ' nothing.
            If gbUsePreDark = True Then
                szSourceFile = szInstallPath & "\Parameters\" & "dark" & m_lBinningMultiple & ".vff"
                szDestFile = Globals_Renamed.gstrDataPath & "\" & Globals_Renamed.gstrSubjectID & "\" & Globals_Renamed.gstrScanNumber & "\" & "dark.vff"
                Globals_Renamed.gLogging.Write("131070: Copying " & szSourceFile & " to " & szDestFile, 0)
                System.IO.File.Copy(szSourceFile, szDestFile)
            End If
        Catch excpt As System.Exception
            Globals_Renamed.gLogging.Write("131075: Error: " & excpt.Message, 0)
        End Try

        ' ---- Copy the protocol file
        Dim szProtocolFilename As String
        ' The protocol file name comes from the combo box text, so it is taken from the Protocols
        ' folder under whatever name is currently shown.
        szProtocolFilename = cmbProtocol.Text & ".protocol"
        Try
            szSourceFile = szInstallPath & "\Protocols\" & szProtocolFilename
            szDestFile = Globals_Renamed.gstrDataPath & "\" & Globals_Renamed.gstrSubjectID & "\" & Globals_Renamed.gstrScanNumber & "\" & szProtocolFilename
            Globals_Renamed.gLogging.Write("131080: Copying " & szSourceFile & " to " & szDestFile, 0)
            System.IO.File.Copy(szSourceFile, szDestFile)
        Catch excpt As System.Exception
            Globals_Renamed.gLogging.Write("131085: Error: " & excpt.Message, 0)
        End Try


        ' ------- Try to copy the Offset.Dat (the default one which comes
        ' with the Evolver installation).
        Dim szOffsetFilename As String
        ' The offset file goes to the data root rather than the subject folder. A multiple of 2
        ' copies "Offset2.dat" to gstrDataPath\Offset.dat, and because overwrite is off, a later
        ' call fails to copy and logs the error once that file exists.
        szOffsetFilename = "Offset" & m_lBinningMultiple & ".dat"
        Try
            szSourceFile = szInstallPath & "\Parameters\" & szOffsetFilename
            szDestFile = Globals_Renamed.gstrDataPath & "\Offset.dat"
            Globals_Renamed.gLogging.Write("131090: Copying " & szSourceFile & " to " & szDestFile, 0)
            System.IO.File.Copy(szSourceFile, szDestFile)
        Catch excpt As System.Exception
            Globals_Renamed.gLogging.Write("131095: Error: " & excpt.Message, 0)
        End Try

        ' Every step in this block shares one Try, so the first failure skips all later copies and
        ' also skips restoring the window title.
        If gbMultiBrights Then

            ' Create the "Brights" directory and copy the bright files into it.

            Try

                DefInstance.Text = "WELVIVEX eXplore Scan Control - Copying files..."
                ' DoEvents lets the form repaint the new title and handle pending messages between
                ' the long copies.
                Application.DoEvents()

                szSourceFile = gstrDataPath & "\" & gstrSubjectID & "\" & gstrScanNumber & "\Brights"
                gLogging.Write("131100: Creating directory: " & szSourceFile, 0)
                ' CreateDirectory does nothing if the folder already exists, so repeated scans
                ' into the same folder do not fail here.
                System.IO.Directory.CreateDirectory(szSourceFile)

                Application.DoEvents()

                ' The wildcard path is split into a directory and a file pattern, because
                ' Directory.GetFiles takes them separately.
                szSourceFile = "D:\EVS\Brights" & m_lBinningMultiple & "\acq*.vff"
                szDestFile = gstrDataPath & "\" & gstrSubjectID & "\" & gstrScanNumber & "\Brights\"
                gLogging.Write("131110: Copying " & szSourceFile & " to " & szDestFile, 0)
                For Each szAcqFile As String In System.IO.Directory.GetFiles(System.IO.Path.GetDirectoryName(szSourceFile), System.IO.Path.GetFileName(szSourceFile))
                    ' These copies pass overwrite True, unlike the parameter copies above, so
                    ' files from an earlier run in the Brights folder are replaced.
                    System.IO.File.Copy(szAcqFile, szDestFile & System.IO.Path.GetFileName(szAcqFile), True)
                Next

                Application.DoEvents()

                szSourceFile = "D:\EVS\Brights" & m_lBinningMultiple & "\evolver.log"
                szDestFile = gstrDataPath & "\" & gstrSubjectID & "\" & gstrScanNumber & "\Brights\"
                gLogging.Write("131120: Copying " & szSourceFile & " to " & szDestFile, 0)
                System.IO.File.Copy(szSourceFile, szDestFile & System.IO.Path.GetFileName(szSourceFile), True)

                Application.DoEvents()

                szSourceFile = "D:\EVS\Brights" & m_lBinningMultiple & "\bright.vff"
                szDestFile = gstrDataPath & "\" & gstrSubjectID & "\" & gstrScanNumber & "\Brights\"
                gLogging.Write("131130: Copying " & szSourceFile & " to " & szDestFile, 0)
                System.IO.File.Copy(szSourceFile, szDestFile & System.IO.Path.GetFileName(szSourceFile), True)

                Application.DoEvents()

                szSourceFile = "D:\EVS\Brights" & m_lBinningMultiple & "\dark.vff"
                szDestFile = gstrDataPath & "\" & gstrSubjectID & "\" & gstrScanNumber & "\Brights\"
                gLogging.Write("131140: Copying " & szSourceFile & " to " & szDestFile, 0)
                System.IO.File.Copy(szSourceFile, szDestFile & System.IO.Path.GetFileName(szSourceFile), True)

                Application.DoEvents()

                szSourceFile = "D:\EVS\Brights" & m_lBinningMultiple & "\uAs"
                szDestFile = gstrDataPath & "\" & gstrSubjectID & "\" & gstrScanNumber & "\Brights\"
                gLogging.Write("131150: Copying " & szSourceFile & " to " & szDestFile, 0)
                System.IO.File.Copy(szSourceFile, szDestFile & System.IO.Path.GetFileName(szSourceFile), True)

                Application.DoEvents()
                ' The title is reset only on success; after an exception it keeps the "Copying
                ' files..." text.
                DefInstance.Text = "WELVIVEX eXplore Scan Control"

            Catch excpt As System.Exception
                gLogging.Write("131155: Error: " & excpt.Message, 0)
            End Try

        End If

        If Not rk Is Nothing Then
            ' The registry key is released only here, after all uses of it above.
            rk.Close()
        End If

        Globals_Renamed.gLogging.Write("131999: ___ CopyFiles(" & strSubDirectory & ") _____", 0)

    End Sub

    Private Sub WriteFullRFanFile(ByRef strSubDirectory As String)
        Globals_Renamed.gLogging.Write("132000: --- WriteFullRFanFile(" & strSubDirectory & ") -----", 0)

        ' Write this bad boy!
        Dim file As Object
        Dim dRFan As Double ' calculate fullRFan
        ' The file is created through a late-bound FileSystemObject, which Option Strict Off
        ' permits; passing True to CreateTextFile replaces an existing full.rfan.
        file = CreateObject("Scripting.FileSystemObject").CreateTextFile _
           (Globals_Renamed.gstrDataPath & "\" & Globals_Renamed.gstrSubjectID & "\" & Globals_Renamed.gstrScanNumber & strSubDirectory & "\full.rfan", True)
        ' The ratio is position over spacing, scaled down by binning: for example, 100 / 0.05 / 2
        ' = 1000. A zero spacing or binning gives an infinite or NaN Double rather than an
        ' exception.
        dRFan = EVS_FGT_Camera.protocolDetectorPosition / EVS_FGT_Camera.protocolDetectorSpacing / m_lBinningMultiple
        Globals_Renamed.gLogging.Write("132010: Writing dRFan = " & dRFan & " to " & Globals_Renamed.gstrDataPath & "\" & Globals_Renamed.gstrSubjectID & "\" & Globals_Renamed.gstrScanNumber & strSubDirectory & "\full.rfan", 0)
        ' CStr formats the Double with the current culture's decimal separator.
        file.WriteLine(CStr(dRFan))
        file.Close()

        Globals_Renamed.gLogging.Write("132999: ___ WriteFullRFanFile(" & strSubDirectory & ") _____", 0)
    End Sub

    ''' <summary>
    ''' Every settings line goes through here so that the file and the application log (code 133030)
    ''' hold the same text; file must be a late-bound object with a WriteLine method.
    ''' </summary>
    Private Sub WriteLineToFile(ByVal file As Object, ByVal line As String)
        file.WriteLine(line)
        Globals_Renamed.gLogging.Write("133030: " & line, 0)
    End Sub

    Private Sub WriteEvolverLogFile(ByRef strSubDirectory As String)
        Globals_Renamed.gLogging.Write("133000: --- WriteEvolverLogFile(" & strSubDirectory & ") -----", 0)

        'CREATING THE EVOLVER LOGFILE
        Dim fso, file As Object
        fso = CreateObject("Scripting.FileSystemObject")
        Dim szLogFile As String
        szLogFile = Globals_Renamed.gstrDataPath & "\" & Globals_Renamed.gstrSubjectID & "\" & Globals_Renamed.gstrScanNumber & strSubDirectory & "\evolver.log"
        Globals_Renamed.gLogging.Write("133010: Opening " & szLogFile, 0)
        ' True overwrites any evolver.log already in the folder, so each call starts the settings
        ' file afresh.
        file = fso.CreateTextFile(szLogFile, True)

        ' Add the evolver log file name to the registry.
        ' Other related information is added to the registry so the file
        ' names can be read and added to the DICOM images.
        ' There is a HKLM\Software\GEMS\evolver . We will, however, write it to
        ' HKLM\Software\GEMS\AutoLoader  with just evolver.log
        ' This key will likely need to be written to a registry rather than the ini file
        ' if more than one laser is to be supported. FMS does not support multiple lasers.

        Dim rk As Microsoft.Win32.RegistryKey

        If (gbAutomatic) Then
            Globals_Renamed.gLogging.Write("133020: Automatic mode", 0)
            Try
                ' If the AutoLoader key does not exist, OpenSubKey returns Nothing and SetValue
                ' throws; that error, like a permission failure, is only logged, and the settings
                ' file is still written.
                rk = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\AutoLoader", True)
                rk.SetValue("EvolverLogFile", szLogFile)
                rk.Close()
            Catch excpt As System.Exception
                Globals_Renamed.gLogging.Write("133025: Error: " & excpt.Message, 0)
            End Try
        End If

        WriteLineToFile(file, "REVERSE=OFF")
        WriteLineToFile(file, "PSEUDO_SUM=OFF")
        ' BASENAME points at the scan folder without strSubDirectory, with "acq" as the file-name
        ' prefix.
        WriteLineToFile(file, "BASENAME=" & Globals_Renamed.gstrDataPath & "\" & Globals_Renamed.gstrSubjectID & "\" & Globals_Renamed.gstrScanNumber & "\acq")
        WriteLineToFile(file, "START_NUMBER=0")

        ' The range is inclusive, so 360 views give START_NUMBER=0 and END_NUMBER=359.
        WriteLineToFile(file, "END_NUMBER=" & EVS_FGT_Camera.protocolViews - 1)
        WriteLineToFile(file, "BRIGHT=" & Globals_Renamed.gstrDataPath & "\" & Globals_Renamed.gstrSubjectID & "\" & Globals_Renamed.gstrScanNumber & "\bright.vff")
        WriteLineToFile(file, "DARK=" & Globals_Renamed.gstrDataPath & "\" & Globals_Renamed.gstrSubjectID & "\" & Globals_Renamed.gstrScanNumber & "\dark.vff")

        WriteLineToFile(file, "DEFAULT_NORMALIZE=ON")

        ' A negative increment is treated as a failed measurement, and an error text is written in
        ' place of a number.
        If EVS_FGT_Camera.IncrementAngle < 0 Then
            WriteLineToFile(file, "ANGLE_INC=Error: Could not determine the centre of rotation.")
        Else
            WriteLineToFile(file, "ANGLE_INC=" & EVS_FGT_Camera.IncrementAngle)
        End If

        ' Only these two methods produce a METHOD line; any other protocolMethod value leaves the
        ' key out.
        If EVS_FGT_Camera.protocolMethod = EVS_FGT_Camera.methodPARKER Then
            WriteLineToFile(file, "METHOD=PARKER")
        ElseIf EVS_FGT_Camera.protocolMethod = EVS_FGT_Camera.method360 Then
            WriteLineToFile(file, "METHOD=360")
        End If

        WriteLineToFile(file, "CORRECTED=OFF")
        WriteLineToFile(file, "FILTERED=OFF") ' filtered data is not wanted in engine

        If gbMultiBrights Then
            WriteLineToFile(file, "MULTI_BRIGHTS=YES")
        Else
            WriteLineToFile(file, "MULTI_BRIGHTS=NO")
        End If

        ' The BRIGHTS key is written only for scanner type 2, and it says YES only when both a
        ' bright and a dark were captured.
        If (ScannerType.gTypeOfScanner = 2) Then
            If (gbCaptureBright And gbCaptureDark) Then
                WriteLineToFile(file, "BRIGHTS=YES")
            Else
                WriteLineToFile(file, "BRIGHTS=NO")
            End If
        End If

        If gbCaptureBright Then
            WriteLineToFile(file, "BRIGHT_CAPTURED=YES")
        Else
            WriteLineToFile(file, "BRIGHT_CAPTURED=NO")
        End If

        If gbCaptureDark Then
            WriteLineToFile(file, "DARK_CAPTURED=YES")
        Else
            WriteLineToFile(file, "DARK_CAPTURED=NO")
        End If

        If gbUsePreDark Then
            WriteLineToFile(file, "USE_PRE_DARK=YES")
        Else
            WriteLineToFile(file, "USE_PRE_DARK=NO")
        End If

        ' BED_NUM_POS is left out when the count is zero or negative.
        If EVS_FGT_Camera.protocolBedNumPos > 0 Then
            WriteLineToFile(file, "BED_NUM_POS=" & EVS_FGT_Camera.protocolBedNumPos)
        End If

        ' The outlier, trend, strip and dynamic-range flags below are always written as YES or NO,
        ' so each key is present in every file.
        If (m_bHighEndOutlier) Then
            WriteLineToFile(file, "HIGH_END_OUTLIER=YES")
        Else
            WriteLineToFile(file, "HIGH_END_OUTLIER=NO")
        End If

        If (m_bLowEndOutlier) Then
            WriteLineToFile(file, "LOW_END_OUTLIER=YES")
        Else
            WriteLineToFile(file, "LOW_END_OUTLIER=NO")
        End If

        If (m_bLongTermTrend) Then
            WriteLineToFile(file, "LONG_TERM_TREND=YES")
        Else
            WriteLineToFile(file, "LONG_TERM_TREND=NO")
        End If

        If (m_bStripNormalize) Then
            WriteLineToFile(file, "STRIP_NORMALIZE=YES")
        Else
            WriteLineToFile(file, "STRIP_NORMALIZE=NO")
        End If

        If (m_bHighDynamicRange) Then
            WriteLineToFile(file, "HIGH_DYNAMIC_RANGE=YES")
        Else
            WriteLineToFile(file, "HIGH_DYNAMIC_RANGE=NO")
        End If

        ' Closing the file is what makes the written text complete on disk.
        file.Close()

        Globals_Renamed.gLogging.Write("133999: ___ WriteEvolverLogFile(" & strSubDirectory & ") _____", 0)
    End Sub

    Private Sub frmAcquisition_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        ' The close handler only writes a log entry.
        Globals_Renamed.gLogging.Write("134000: --- frmAcquisition_Closed() -----", 0)

    End Sub
End Class
