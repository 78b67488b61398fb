Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmAcquisition
    Inherits System.Windows.Forms.Form


    ' Stuff from the system registry (HKEY_LOCAL_MACHINE settings)

    ' Directory where the help file was put.

    ' Shutter control

#Region "Protocol settings"
    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        ' Display help file if installed

        gLogging.Write("118000: --- cmdHelp_Click() -----", 0)
        ' An empty install path is the only case caught before the shell is called. A set path
        ' whose help file is absent still goes to ShellExecute.
        If gInstallPath = "" Then
            gLogging.Write("118010: Can't find help file", 0)
            MsgBox("Unable to locate Help file", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "Error")
        Else
            Dim Action, Path, Para, Dir_Renamed As String
            Action = "Open"
            ' VB strings have no escape sequences, so "\\" puts two backslash characters between
            ' the install path and the file name.
            Path = gInstallPath + "\\Evolver.chm"
            Para = ""
            Dir_Renamed = "C:\"
            ' The "Open" verb hands the .chm to whatever viewer Windows associates with it, and 1
            ' is SW_SHOWNORMAL. The return value is ignored, so a missing file or viewer raises no
            ' message here.
            ShellExecute(GetDesktopWindow, Action, Path, Para, Dir_Renamed, 1)
        End If
        gLogging.Write("118999: ___ cmdHelp_Click() _____", 0)

    End Sub
#End Region

#Region "Miscellaneous"
    Private Sub optResolution_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optResolution.CheckedChanged
        ' A resolution option has been selected, so stuff it into the camera
        ' object for later use during acquisition.
        ' Changed from Option buttons to radio buttons.
        Dim dPixelsPerMM As Double

        gLogging.Write("119000: --- optResolution_CheckedChanged() -----", 0)
        ' CheckedChanged fires for the button being cleared as well as the one being set. This
        ' test means the settings are applied once, for the newly checked button.
        If eventSender.Checked Then
            Dim Index As Short = optResolution.GetIndex(eventSender)

            ' First see if we can enable the Start this Scan button, giving up
            ' the privledge to choose an Analog protocol if we do so.

            If ReadyToScan() Then
                cmdStartScan.Enabled = True
            End If

            ' Option index 0, 1 and 2 map to binning 1, 2 and 4. Any other index leaves the
            ' previous binning and bin mode in place.
            Select Case Index
                Case 0
                    m_lBinningMultiple = 1
                    EVS_FGT_Camera.protocolBinMode = 1
                Case 1
                    m_lBinningMultiple = 2
                    EVS_FGT_Camera.protocolBinMode = 2
                Case 2
                    m_lBinningMultiple = 4
                    EVS_FGT_Camera.protocolBinMode = 4
            End Select

            If gTypeOfScanner = 1 Then
                ' Only scanner type 1 asks the shutter server for a minimum exposure, and that
                ' minimum depends on the binning just chosen.
                m_lMinExposureTime = gShutterControl.getMinExposureTime(m_lBinningMultiple)
                lblExposureTime.Text = "Exposure time (" & m_lMinExposureTime & " ms):"
            Else
                lblExposureTime.Text = "Exposure time:"
            End If

            ' Spacing and object position are whatever the last protocol file and registry read
            ' left on the camera. The detector position is reselected for the new binning.
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition")
            If Not key Is Nothing Then
                Dim strRegValue As String = key.GetValue("DetectorPosition", "")
                If strRegValue <> "" Then EVS_FGT_Camera.protocolDetectorPosition = Split(strRegValue, " ")(Index)
                key.Close()
            End If
            dPixelsPerMM = CalculatePixelSize()
            lblPixelsPerMM.Text = VB6.Format(dPixelsPerMM, "###0.000")
            EVS_FGT_Camera.PixelSize = dPixelsPerMM

            gLogging.Write("119010: EVS_FGT_Camera.PixelSize = " & EVS_FGT_Camera.PixelSize, 0)
        End If
        gLogging.Write("119999: ___ optResolution_CheckedChanged() _____", 0)
    End Sub
#End Region

#Region "Disable controls"
    ' Disables controls while we are doing brights and darks
    Private Sub EnableUserOptions(ByRef bEnable As Boolean)
        gLogging.Write("120000: --- EnableUserOptions(" & bEnable & ") -----", 0)

        ' Only the protocol list and the fluoro button are toggled. The caller must pass True
        ' again to give them back.
        cmbProtocol.Enabled = bEnable
        cmdFluoro.Enabled = bEnable
        gLogging.Write("120999: ___ EnableUserOptions(" & bEnable & ") _____", 0)
    End Sub
#End Region

#Region "Protocol file reading and parsing"
    Private Function ReadProtocolFile(ByRef sFileName As String) As Boolean
        ' There is a simple text file for each analog scanning protocol.
        ' These text files are typically copied into the program directory with the extension
        ' .VEA (for a vet acquisition system) or .LIM (Low Intensity Mode).  For Fluoro
        ' the program dictory is D:\IMAGE_SERVER.  Here, they have the pre-defined file names:
        ' Medium.VEA, High.VEA and Full.VEA for Vets, and VetEx.LIM, Medium.LIM and High.LIM for
        ' the Fluoro. You probably want to process this information up front when you come to
        ' the screen in which you can select or de-select scanning protocols.  That screen
        ' always comes up in batch mode, when starting an unattended batch of 1 or multiple
        ' scans (like when people just slap film and press a button --- in contrast to our AAPM
        ' when we had to run a room full of equipment.  In Fluoro, you can select the protocol
        ' file (*.LIM) in the Tools>Options screen.  But, as soon as you start the software,
        ' you want to read this file and process the stuff correctly.  Here are the important
        ' lines in a vetexam.lim file (again, medium.vea and high.vea have exactly the same
        ' structure, and real protocol files have the same structure)
        Dim sr As System.IO.TextReader
        Dim sKeyWord As String
        Dim sVariable As String
        Dim iEqualsLocation As Integer
        Dim iTabLocation As Integer
        Dim bStitch As Boolean = False
        Dim dPixelsPerMM As Double
        Dim aDetectorPosition() As String

        ' Used when reading the registry.
        Dim strRegValue As String

        gLogging.Write("121000: --- ReadProtocolFile(" & sFileName & ") -----", 0)

        ' Open the file defined by the path and filename
        sr = System.IO.File.OpenText(sFileName)

        ' Save this info to use when writing the film file .
        m_strProtocolFile = sFileName

        ' The following are added initializations for those
        ' keywords that may not exist in the protocol file,
        ' but may exist after an earlier file op'n.
        chkBrightDarkFirst.CheckState = System.Windows.Forms.CheckState.Unchecked
        ' The camera and these globals keep values from any file read earlier, so these keywords
        ' are reset to defaults first. Keywords not reset here, such as KVP or the outlier flags,
        ' keep the earlier file's value when this file omits them.
        gbMultiBrights = False
        gbUsePreDark = False
        gbCaptureBright = True
        gbCaptureDark = True
        EVS_FGT_Camera.protocolBedInc = 0             ' for MISSING BED_INC
        EVS_FGT_Camera.protocolBedNumPos = 1          ' for MISSING BED_NUM_POS

        Dim key As RegistryKey
        ' OpenSubKey returns Nothing when the key is absent, and every registry override below is
        ' then skipped. The key is opened read-only, as this method only reads from it.
        key = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition")
        If Not key Is Nothing Then
            ' Only base the distance on the BIN_MODE value (1,2 or 4)
            EVS_FGT_Camera.protocolBedInc = key.GetValue("MultiBedDistance_" & CStr(m_lBinningMultiple), "0")
            gLogging.Write("121010: EVS_FGT_Camera.protocolBedInc = " & EVS_FGT_Camera.protocolBedInc, 0)
        End If

        Do While sr.Peek <> -1
            sVariable = Trim(sr.ReadLine)
            iEqualsLocation = InStr(1, sVariable, "=", CompareMethod.Text)
            iTabLocation = InStr(1, sVariable, vbTab, CompareMethod.Text)
            ' With no tab, the first space ends the value instead. A value can therefore never
            ' contain a tab or a space.
            If iTabLocation = 0 Then
                iTabLocation = InStr(1, sVariable, " ", CompareMethod.Text)
            End If

            ' Lines without "=", or starting with it, are skipped. That lets blank lines and free
            ' text sit in the file.
            If iEqualsLocation > 1 Then
                ' Keywords are matched without regard to case. Values are mostly compared in lower
                ' case.
                sKeyWord = Trim(Strings.Left(sVariable, iEqualsLocation - 1))
                If iTabLocation < 1 Then
                    ' With no separator, the value is everything after "=". "MA=0.5" has length 6
                    ' and "=" at 3, so Right takes 3 characters: "0.5".
                    sVariable = Trim(Strings.Right(sVariable, Len(sVariable) - iEqualsLocation))
                Else
                    ' The value runs from after "=" up to the separator. For "KVP=80" followed by
                    ' a tab at position 7, "=" is at 4, so Mid(s, 5, 2) gives "80".
                    sVariable = Mid(sVariable, iEqualsLocation + 1, iTabLocation - iEqualsLocation - 1)
                End If
                gLogging.Write("121020: " & sKeyWord & " = " & sVariable, 0)

                ' The order in which the cases appear was determined by the general
                ' appearance/value of these variables.  Only make changes in
                ' the very near future

                ' Note many of the variables may not be needed ... they will be passed to
                ' the program and simply used to write the film folder, but not to change
                ' the program's instructions
                Select Case UCase(sKeyWord)
                    ' same in both (Standard Settings ~ cQC)
                    Case "HIGH_UA"
                        ' used to pass params to water check file
                        ' in either MED or XRAY cases
                        EVS_FGT_Camera.protocolHighUA = sVariable

                    Case "LOW_UA"
                        ' used to pass params to water check file
                        ' in either MED or XRAY cases
                        EVS_FGT_Camera.protocolLowUA = sVariable

                    Case "FRAMES"
                        ' This is needed by Bi-Linear interpolation function
                        ' to determine the size of the weighted average of
                        ' each frame. Was Val(4) for VET and now TEST is Val(2)
                        ' Note- 2 frames seems to be higher minimum
                        EVS_FGT_Camera.FramesToAverage = sVariable
                        ' And, shared with the main program
                        giFramesToAverage = CInt(sVariable)

                    Case "VIEWS360" 'Med "VIEWS" = 900
                        ' total # views in 360 deg except in quick check test,
                        ' in which case the # may be as low as 3 to save time.
                        EVS_FGT_Camera.protocolViews = sVariable
                        ' And, need to see (?)
                        lblNumViews.Text = sVariable

                    Case "VIEWS" 'Med "VIEWS" = 900
                        ' total # views in 360 deg except in quick check test,
                        ' in which case the # may be as low as 3 to save time.
                        EVS_FGT_Camera.protocolViews = sVariable
                        ' And, need to see (?)
                        lblNumViews.Text = sVariable

                    Case "ANG_INC" 'Med = 5.0
                        ' Angular increment (may be different from 360/#views
                        ' Defaults to (360 / Views)
                        EVS_FGT_Camera.IncrementAngle = sVariable

                    Case "KVP"
                        ' Kilovolage actually applied during the scan
                        ' Used to write a film txt file,performed functions
                        ' in PREPARE.FOR (not needed?).
                        EVS_FGT_Camera.protocolKVP = sVariable
                        ' Show value on protocol screen.
                        lblkVp.Text = sVariable

                    Case "MA"
                        ' MilliAmps actually applied during the scan
                        ' Used to write a film txt file,performed functions
                        ' in PREPARE.FOR (not needed?).
                        EVS_FGT_Camera.protocolMA = sVariable
                        ' Show value on protocol screen.
                        lblmA.Text = sVariable

                    Case "INTEGRATION_TIME"
                        EVS_FGT_Camera.protocolIntegrationTime = sVariable
                        ' Show value on protocol screen.
                        txtExposureTimePerView.Text = sVariable

                    Case "METHOD"
                        ' Acquisition Method - optins are "parker" and "360".
                        ' This info can be useful with VET (breast) scanning,
                        ' but (I think) its influence is beyond the scope of
                        ' this program
                        If LCase(sVariable) = "parker" Then
                            ' METHOD values other than "parker" and "360" leave the previous
                            ' method and label unchanged.
                            EVS_FGT_Camera.protocolMethod = EVS_FGT_Camera.methodPARKER
                            ' Show value on protocol screen.
                            txtScanTechnique.Text = "Short Scan"

                        ElseIf LCase(sVariable) = "360" Then
                            EVS_FGT_Camera.protocolMethod = EVS_FGT_Camera.method360
                            ' Show value on protocol screen.
                            txtScanTechnique.Text = "360 Degree"
                        End If

                    Case "DETECTOR_POS"
                        ' The following three variables are used to calculate
                        ' the magfactor in images from which metrics will be made.
                        ' NOTE: Be sure to use the same focal point to detector
                        ' distance for FORE and AFT images!
                        ' It seems they are no longer looking at the focal spot...
                        ' rather they want to use the centerline, whose position
                        ' just happens to change according to the binning mode.
                        ' DETECTOR_POS is set equal to their "126" for VETS.
                        EVS_FGT_Camera.protocolDetectorPosition = sVariable

                    Case "OBJECT_POS"
                        EVS_FGT_Camera.protocolObjectPosition = sVariable

                    Case "BIN_MODE"
                        ' set integrated pixels at 1,2,3,or 4 pix > 1
                        ' controls detector speed (e.g, 1,2,4 X motor speed
                        ' and Custom0Min, Custom0Max and CustomLinearInt
                        EVS_FGT_Camera.protocolBinMode = CLng(sVariable)
                        ' CInt throws on non-numeric text. A numeric value other than 1, 2 or 4
                        ' still reaches protocolBinMode but leaves m_lBinningMultiple and the
                        ' label as they were.
                        Select Case CInt(sVariable)
                            Case 1
                                m_lBinningMultiple = 1
                                txtBinMode.Text = "1 x 1"
                            Case 2
                                m_lBinningMultiple = 2
                                txtBinMode.Text = "2 x 2"
                            Case 4
                                m_lBinningMultiple = 4
                                txtBinMode.Text = "4 x 4"
                        End Select

                    Case "DETECTOR_SPACING"
                        ' ED distance in mm (~ 0.010 in VA, maybe 14 in Fluoro)
                        ' used with BIN_MODE to rotate/transpose image layer in prep.for
                        ' for the main program
                        EVS_FGT_Camera.protocolDetectorSpacing = sVariable

                    Case "AIR"
                        ' used to pass air reading to the water check file,
                        ' in either mag type case

                        EVS_FGT_Camera.SetProtocolAir(sVariable)

                    Case "WATER"
                        ' used to pass water reading to the water check file,
                        ' in either mag type case
                        EVS_FGT_Camera.SetProtocolWater(sVariable)

                    Case "BONEHU"
                        ' used to pass bone HV setting for HV window defaults
                        ' (only XRAY reset screen)
                        EVS_FGT_Camera.SetProtocolBoneHU(sVariable)

                    Case "SCAN_BRIGHT_FIRST"
                        ' This keyword seems to be present only for VET protocols.
                        ' From code I deduce that this "bolean" variable tells us
                        ' whether to do the flat field corrections at the start of
                        ' the scan.
                        If LCase(sVariable) = "yes" Then
                            ' The actual check box update must occur AFTER the
                            ' code on the Main Screen to check the user
                            ' options has been completed.
                            chkBrightDarkFirst.CheckState = System.Windows.Forms.CheckState.Checked
                        Else
                            chkBrightDarkFirst.CheckState = System.Windows.Forms.CheckState.Unchecked
                        End If

                    Case "MULTI_BRIGHTS"
                        ' In the VETEXAM software the boolean MULTI_BRIGHTS is
                        ' (by code analysis) a decision on whether to select the
                        ' brights from a menu, or to automatically select them
                        ' without a menu.  Leave the decision in the hands
                        ' of the scan tech (i.e., keep the menu at all times)
                        If LCase(sVariable) = "yes" Then
                            ' Any MULTI_BRIGHTS value other than "yes" counts as no. The same
                            ' holds for the bright, dark and pre-dark flags below.
                            gbMultiBrights = True

                        Else
                            gbMultiBrights = False
                        End If

                    Case "BRIGHTS"
                        ' Eliminating "BRIGHT" here introduced a change in
                        ' the VET program.  It seems as if a new protocol file
                        ' having a separate line for brights and for darks
                        ' exists.
                        If LCase(sVariable) = "yes" Then
                            ' BRIGHTS sets both flags. Lines are applied in file order, so a later
                            ' BRIGHT or DARK line overrides one of them.
                            gbCaptureBright = True
                            gbCaptureDark = True

                        Else
                            gbCaptureBright = False
                            gbCaptureDark = False
                        End If

                    Case "BRIGHT"
                        ' From the XRAY 4301 reset screen, which we don't have. I kept
                        ' the split bright/dark capability for the case of separate
                        ' aquisitions for brights and darks.  This protocol keyword
                        ' is true for aquiring brights.
                        If LCase(sVariable) = "yes" Then
                            gbCaptureBright = True

                        Else
                            gbCaptureBright = False
                        End If

                    Case "DARK"
                        ' From the XRAY 4301 reset screen, which we don't have. I kept
                        ' the split bright/dark capability for the case of separate
                        ' aquisitions for brights and darks.  This protocol keyword
                        ' is true for aquiring darks.
                        If LCase(sVariable) = "yes" Then
                            gbCaptureDark = True

                        Else
                            gbCaptureDark = False
                        End If

                    Case "USE_PRE_DARK"
                        ' This is a Boolean for a specific type of MED aquisition,
                        ' one which does the dark current at the beginning of the
                        ' aquisition rather than at the end
                        If LCase(sVariable) = "yes" Then
                            gbUsePreDark = True

                        Else
                            gbUsePreDark = False
                        End If

                        ' The rest are for mag type scan and reconstruct programs with options.
                    Case "BED_INC"
                        ' BED_INC is the desired physical displacement between adjacent bed scans

                    Case "BED_NUM_POS"
                        ' CShort throws on non-numeric text. Any BED_NUM_POS line, even one giving
                        ' 1, marks the scan as stitched.
                        EVS_FGT_Camera.protocolBedNumPos = CShort(sVariable)
                        bStitch = True

                    Case "TRIGGER"
                        ' An unrecognised trigger name leaves the previous trigger in place.
                        If LCase(sVariable) = "edge" Then
                            EVS_FGT_Camera.protocolTrigger = EVS_FGT_Camera.triggerEDGE
                        ElseIf LCase(sVariable) = "breath_hold" Then
                            EVS_FGT_Camera.protocolTrigger = EVS_FGT_Camera.triggerBREATHHOLD
                        ElseIf LCase(sVariable) = "internal" Then
                            EVS_FGT_Camera.protocolTrigger = EVS_FGT_Camera.triggerINTERNAL
                        End If

                    Case "CONTINUOUS"
                        ' Only "true" or "false" change the flag, and other text keeps the earlier
                        ' setting.
                        If LCase(sVariable) = "true" Then
                            EVS_FGT_Camera.protocolbContinuousScan = True
                        ElseIf LCase(sVariable) = "false" Then
                            EVS_FGT_Camera.protocolbContinuousScan = False
                        End If

                    Case "DIVIDER"
                        ' A non-numeric DIVIDER is ignored rather than throwing, leaving the
                        ' earlier divider.
                        If IsNumeric(sVariable) Then

                            ' The divider is "2" in AAPM ... and the sole
                            ' reason for its existence was the VHR operational
                            ' system, in which a divider of 4 would imply a
                            ' separation of beam-on intervolas enough for frames
                            ' to merge into a single image during viewing.
                            EVS_FGT_Camera.protocolDivider = CShort(sVariable)
                        End If

                    Case "HIGH_END_OUTLIER"
                        ' High end as to high and low pixel values on the image.
                        If LCase(sVariable) = "yes" Then
                            ' The five image-processing flags change only on "yes" or "no". They
                            ' are not reset at the start of the file, so an absent line keeps the
                            ' earlier state.
                            m_bHighEndOutlier = True
                        ElseIf LCase(sVariable) = "no" Then
                            m_bHighEndOutlier = False
                        End If

                    Case "LOW_END_OUTLIER"
                        ' Low end as to high and low pixel values on the image.
                        If LCase(sVariable) = "yes" Then
                            m_bLowEndOutlier = True
                        ElseIf LCase(sVariable) = "no" Then
                            m_bLowEndOutlier = False
                        End If

                    Case "LONG_TERM_TREND"
                        ' Not sure what this does .. perhaps groups some number
                        ' of scans together.
                        If LCase(sVariable) = "yes" Then
                            m_bLongTermTrend = True
                        ElseIf LCase(sVariable) = "no" Then
                            m_bLongTermTrend = False
                        End If

                    Case "STRIP_NORMALIZE"
                        If LCase(sVariable) = "yes" Then
                            m_bStripNormalize = True
                        ElseIf LCase(sVariable) = "no" Then
                            m_bStripNormalize = False
                        End If

                    Case "HIGH_DYNAMIC_RANGE"
                        If LCase(sVariable) = "yes" Then
                            m_bHighDynamicRange = True
                        ElseIf LCase(sVariable) = "no" Then
                            m_bHighDynamicRange = False
                        End If

                    Case Else
                        ' The following keywords may appear in the protocol files
                        ' sent to us buy are not necessary or needed for scanning
                        ' by the program.
                        ' Note: Protocol file may not have a variable for the
                        ' following keywords (.VEA files don't seem to have DEV_TYPE)
                        ' and/or they were not filled in.
                        '    DEV_TYPE
                        '    RECONSTRUCT
                        '    RECON_METHOD
                        '    STITCH
                        '    SCAN_DIRECTION
                        '    TEMP_MOVEMENT
                        '    DUAL_SCAN
                        '    BED_DOWN
                End Select
            End If
        Loop

        ' The bed increment is re-read here because BIN_MODE may have changed binning since the
        ' first read. The registry value then replaces any earlier one.
        If bStitch Then
            gLogging.Write("121050: bStitch = " & bStitch, 0)

            ' Return only here for stitch exposure, moved up from below for Bin detector
            ' get distance from registry based on type of scan
            ' This now only handles BIN_MODE really. Doesn't consider any different scan types.
            ' (variables in TRF file don't tell a thing about the scan type).
            If Not key Is Nothing Then

                ' Only base the distance on the BIN_MODE value (1,2 or 4)
                EVS_FGT_Camera.protocolBedInc = key.GetValue("MultiBedDistance_" & CStr(m_lBinningMultiple), "0")
                gLogging.Write("121060: EVS_FGT_Camera.protocolBedInc = " & EVS_FGT_Camera.protocolBedInc, 0)
            End If

        End If

        ' We save the bed number of positions and calculate the FOV.
        ' If we didn't find a number of scans position > 1, then just make it 1, and
        ' place that value into the display box.
        If EVS_FGT_Camera.protocolBedNumPos < 2 Then
            gLogging.Write("121070: EVS_FGT_Camera.protocolBedNumPos < 2", 0)
            ' With fewer than two positions the FOV shown is this fixed 45, whatever the bed
            ' increment.
            lblFOV.Text = "45"  ' Value meant for Pluto
        Else
            gLogging.Write("121080: EVS_FGT_Camera.protocolBedNumPos >= 2", 0)
            ' FOV is positions times bed increment. For example, 3 positions at 20 show 60.
            lblFOV.Text = EVS_FGT_Camera.protocolBedNumPos * EVS_FGT_Camera.protocolBedInc
        End If
        ' This always shows at least 1, since the count was reset to 1 before parsing.
        lblScansRequired.Text = EVS_FGT_Camera.protocolBedNumPos

        ' Get the detector spacing from the registry
        If Not key Is Nothing Then

            ' Pixel Size must come from the registry.
            strRegValue = key.GetValue("DetectorSpacing", "")
            If strRegValue <> "" Then
                EVS_FGT_Camera.protocolDetectorSpacing = strRegValue
                gLogging.Write("121090: EVS_FGT_Camera.protocolDetectorSpacing = " & EVS_FGT_Camera.protocolDetectorSpacing, 0)
            End If

            strRegValue = key.GetValue("DetectorPosition", "")
            If strRegValue <> "" Then
                ' There are three different detector positions,
                ' one for each of three binning modes: 1 pix, 2 pix and 4 pix. This
                ' function is used upon entry into this screen, upon selecting a
                ' resolution, and upon reading a protocol file.
                aDetectorPosition = Split(strRegValue, " ")
                Select Case EVS_FGT_Camera.protocolBinMode
                    Case 1
                        EVS_FGT_Camera.protocolDetectorPosition = aDetectorPosition(0)
                    Case 2
                        EVS_FGT_Camera.protocolDetectorPosition = aDetectorPosition(1)
                    Case 4
                        EVS_FGT_Camera.protocolDetectorPosition = aDetectorPosition(2)
                End Select
                gLogging.Write("121100: EVS_FGT_Camera.protocolDetectorPosition = " & EVS_FGT_Camera.protocolDetectorPosition, 0)
            End If
            key.Close()
        End If

        ' On scanner type 2 the object position always comes from MagDiff, or "0" if that value is
        ' absent. This replaces any OBJECT_POS from the file, unless the key is missing.
        If gTypeOfScanner = 2 AndAlso Not key Is Nothing Then

            ' Get the Object position from the registry
            key = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition")
            ' Note we now only use a single X-Ray Magnification scanner, and add the differences
            EVS_FGT_Camera.protocolObjectPosition = key.GetValue("MagDiff", "0")  'Was .329 for wrist
            gLogging.Write("121110: EVS_FGT_Camera.protocolObjectPosition = " & EVS_FGT_Camera.protocolObjectPosition, 0)

            key.Close()
        End If

        ' This must come after every override above, because pixel size depends on the final
        ' spacing, object position and detector position.
        dPixelsPerMM = CalculatePixelSize()
        lblPixelsPerMM.Text = VB6.Format(dPixelsPerMM, "###0.000")
        EVS_FGT_Camera.PixelSize = dPixelsPerMM
        gLogging.Write("121120: dPixelsPerMM = " & dPixelsPerMM, 0)

        sr.Close()

        gLogging.Write("121999: ___ ReadProtocolFile(" & sFileName & ") _____", 0)

    End Function
#End Region

#Region "Calculate pixel size"
    ' Returns the pixel size.  The constant 4 is the baseline binning modes
    ' for which all other binning modes are multiples.  That is, Detector
    ' Spacing is defined as 1/4 lp/mm.  With 2 x 2 binning, this
    ' becomes 1/2 lp/mm.
    Private Function CalculatePixelSize() As Double
        Dim dCalculatedPixelSize As Double

        gLogging.Write("122000: --- CalculatePixelSize() -----", 0)

        ' Binning 2, spacing 0.05 and object position 100 give 10 here.
        dCalculatedPixelSize = m_lBinningMultiple * EVS_FGT_Camera.protocolDetectorSpacing * EVS_FGT_Camera.protocolObjectPosition
        ' Continuing the example, dividing by detector position 125 gives 0.08, shown as "0.080".
        ' This is Double division, so a zero detector position yields Infinity or NaN rather than
        ' an exception.
        dCalculatedPixelSize = dCalculatedPixelSize / EVS_FGT_Camera.protocolDetectorPosition

        gLogging.Write("122010: Pixel Size = " & dCalculatedPixelSize, 0)
        gLogging.Write("122999: ___ CalculatePixelSize() _____", 0)

        Return dCalculatedPixelSize

    End Function
#End Region
End Class
