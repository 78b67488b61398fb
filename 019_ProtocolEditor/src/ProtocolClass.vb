' Holds one scan acquisition protocol: X-ray exposure, detector and binning settings, calibration
' values and correction flags, stored in a KEY=VALUE text file. The constructor reads the scanner
' type and the tube make and model from the HKLM registry and copies the matching limit set into
' the m_Min_/m_Max_ fields. It then calls SetToDefaultValues, which also branches on scanner type
' and takes detector geometry from the registry. ReadProtocolFile resets to those defaults,
' overlays the file's values, and then lets registry geometry override some of them before it
' recomputes field of view, resolution and the power flag. WriteProtocolFile writes the fields
' back in the form the reader parses, and the property setters check values against the limits the
' constructor chose.
Imports Microsoft.Win32

Public Class ProtocolClass
    ''' <summary>
    ''' Limits for an SRI tube: kV range, current range and a ceiling on the kV × current product.
    ''' The constructor copies one of the four constant sets into the m_Min_/m_Max_ fields, and the
    ''' KV, MA, HighUA and LowUA setters check against those copies.
    ''' </summary>
    Private Const SRI_MIN_KV As Integer = 35
    Private Const SRI_MAX_KV As Integer = 80
    Private Const SRI_MIN_MA As Integer = 100
    Private Const SRI_MAX_MA As Integer = 500
    Private Const SRI_MAX_POWER As Integer = 40000

    ''' <summary>
    ''' The three Kevex sets are picked by the Tube registry value 925, 924 or 724. The 724 has the
    ''' lowest kV range but the highest current and power limits.
    ''' </summary>
    Private Const KEVEX_925_MIN_KV As Integer = 40
    Private Const KEVEX_925_MAX_KV As Integer = 90
    Private Const KEVEX_925_MIN_MA As Integer = 0
    Private Const KEVEX_925_MAX_MA As Integer = 180
    Private Const KEVEX_925_MAX_POWER As Integer = 8000

    Private Const KEVEX_924_MIN_KV As Integer = 40
    Private Const KEVEX_924_MAX_KV As Integer = 90
    Private Const KEVEX_924_MIN_MA As Integer = 0
    Private Const KEVEX_924_MAX_MA As Integer = 200
    Private Const KEVEX_924_MAX_POWER As Integer = 9000

    Private Const KEVEX_724_MIN_KV As Integer = 25
    Private Const KEVEX_724_MAX_KV As Integer = 50
    Private Const KEVEX_724_MIN_MA As Integer = 0
    Private Const KEVEX_724_MAX_MA As Integer = 1000
    Private Const KEVEX_724_MAX_POWER As Integer = 50000

    Private m_iViews As Integer
    Private m_dAngleOfIncrement As Double
    Private m_iKVP As Integer
    Private m_iMA As Integer
    Private m_iIntegrationTime As Integer
    Private m_Method As ScanMethod
    Private m_iBinning As Integer
    Private m_iFramesToAverage As Integer
    Private m_bScanBrightDarkFirst As Boolean
    Private m_iLowUA As Integer
    Private m_iCDSGain As Integer
    Private m_iCameraGain As Integer
    Private m_fAir As Single
    Private m_fWater As Single
    Private m_fBoneHU As Single
    Private m_bBrights As Boolean
    Private m_bBright As Boolean
    Private m_bDark As Boolean
    Private m_bUsePreDark As Boolean
    Private m_iHighUA As Integer
    Private m_bMultiBrights As Boolean
    Private m_fBedInc As Single
    Private m_iBedNumPos As Integer
    Private m_Trigger As TriggerMode
    Private m_bContinuousScan As Boolean
    Private m_iDivider As Integer
    Private m_bHighEndOutlier As Boolean
    Private m_bLowEndOutlier As Boolean
    Private m_bLongTermTrend As Boolean
    Private m_bStripNormalize As Boolean
    Private m_bHighDynamicRange As Boolean
    Private m_bSpecial As Boolean
    Private m_dDetectorPosition As Double
    Private m_dDetectorSpacing As Double
    Private m_dObjectPosition As Double
    Private m_dMagDiff As Double
    Private m_sFileName As String
    ''' <summary>
    ''' Set only by ReadProtocolFile: 45 when there are fewer than two bed positions, otherwise bed
    ''' positions times bed increment.
    ''' </summary>
    Private m_dFOV As Double
    Private m_TypeOfScanner As Scanner_Type
    Private m_TubeType As Tube_Type
    ''' <summary>
    ''' Left at its default when the tube make or the Kevex model is not recognised.
    ''' </summary>
    Private m_Tube As Tube
    ''' <summary>
    ''' Holds the resolution as text, formatted by CStr from binning × detector spacing × object
    ''' position ÷ detector position.
    ''' </summary>
    Private m_dResolution As String
    ''' <summary>
    ''' Copied from one constant set in the constructor. If the tube is not recognised they stay
    ''' zero, and the KV and MA setters then reject every positive value, because any value above a
    ''' zero maximum throws.
    ''' </summary>
    Private m_Min_KV As Integer
    Private m_Max_KV As Integer
    Private m_Min_MA As Integer
    Private m_Max_MA As Integer
    Private m_Max_Power As Integer
    ''' <summary>
    ''' True when kV × mA is above m_Max_Power. An excess is only flagged; no setter and no file
    ''' read refuses the value.
    ''' </summary>
    Private m_bMaxPowerExceeded As Boolean
    ''' <summary>
    ''' Indexed by bin mode 1, 2 or 4 and read by Min_IntegrationTime on Locus_SP. Slots 0 and 3 are
    ''' zero because they are not valid bin modes.
    ''' </summary>
    Public bin_speeds() As Integer = New Integer() {0, 370, 200, 0, 110}

    ''' <summary>
    ''' Works out scanner and tube identity first, because SetToDefaultValues, called at the end,
    ''' branches on the scanner type. An unrecognised value shows a critical message box, but
    ''' construction continues with that field left at its default.
    ''' </summary>
    Public Sub New()
        Dim key As RegistryKey
        Dim s As String

        key = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ScannerParams", True)
        ' GetValue returns the supplied empty string when the value is missing, so a missing value
        ' takes the unknown branch. MS90 selects Locus_SP and RS80 selects Locus.
        s = key.GetValue("ScannerType", "")
        If s = "MS90" Then
            m_TypeOfScanner = Scanner_Type.Locus_SP
        ElseIf s = "RS80" Then
            m_TypeOfScanner = Scanner_Type.Locus
        Else
            MsgBox("The type of scanner is unknown.", MsgBoxStyle.Critical, "Error")
        End If

        key.Close()
        key = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ScannerParams", True)
        s = key.GetValue("TubeType", "")
        If s = "SRI" Then
            m_TubeType = Tube_Type.SRI

        ElseIf s = "KEVEX" Then
            m_TubeType = Tube_Type.Kevex
        Else
            MsgBox("The x-ray tube make is unknown.", MsgBoxStyle.Critical, "Error")
        End If

        key.Close()
        ' The Tube value from the Acquisition key matters only for Kevex tubes. An SRI tube has a
        ' single limit set.
        key = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
        s = key.GetValue("Tube", "")
        If m_TubeType = Tube_Type.Kevex Then
            If s = "925" Then
                m_Tube = Tube.Kevex_925
                m_Min_KV = KEVEX_925_MIN_KV
                m_Max_KV = KEVEX_925_MAX_KV
                m_Min_MA = KEVEX_925_MIN_MA
                m_Max_MA = KEVEX_925_MAX_MA
                m_Max_Power = KEVEX_925_MAX_POWER
            ElseIf s = "924" Then
                m_Tube = Tube.Kevex_924
                m_Min_KV = KEVEX_924_MIN_KV
                m_Max_KV = KEVEX_924_MAX_KV
                m_Min_MA = KEVEX_924_MIN_MA
                m_Max_MA = KEVEX_924_MAX_MA
                m_Max_Power = KEVEX_924_MAX_POWER
            ElseIf s = "724" Then
                m_Tube = Tube.Kevex_724
                m_Min_KV = KEVEX_724_MIN_KV
                m_Max_KV = KEVEX_724_MAX_KV
                m_Min_MA = KEVEX_724_MIN_MA
                m_Max_MA = KEVEX_724_MAX_MA
                m_Max_Power = KEVEX_724_MAX_POWER
            Else
                ' The limit fields stay zero in this case. They also stay zero for an unknown
                ' make, where neither outer branch runs.
                MsgBox("The x-ray tube model is unknown.", MsgBoxStyle.Critical, "Error")
            End If
        ElseIf m_TubeType = Tube_Type.SRI Then
            m_Tube = Tube.SRI
            m_Min_KV = SRI_MIN_KV
            m_Max_KV = SRI_MAX_KV
            m_Min_MA = SRI_MIN_MA
            m_Max_MA = SRI_MAX_MA
            m_Max_Power = SRI_MAX_POWER
        End If
        key.Close()
        ' Must run after the scanner type is set, since its defaults and geometry differ between
        ' Locus and Locus_SP.
        SetToDefaultValues()
    End Sub

    ''' <summary>
    ''' Puts the protocol fields back to a baseline and recomputes detector position, object
    ''' position and resolution from the registry. ReadProtocolFile calls it first, so a key missing
    ''' from a file gets this baseline rather than the value from the protocol loaded before.
    ''' </summary>
    Public Sub SetToDefaultValues()
        Dim key As RegistryKey

        m_iViews = 400
        m_dAngleOfIncrement = 0.5
        m_iKVP = SRI_MAX_KV
        m_Method = ScanMethod.Short_Scan
        m_iBinning = 2
        m_iFramesToAverage = 2
        m_bScanBrightDarkFirst = False
        m_bBrights = True
        m_bBright = True
        m_bDark = True
        m_bUsePreDark = False
        m_iLowUA = 0
        m_iCDSGain = 1
        m_iCameraGain = 0
        ' The air, water and bone calibration values stay -1 unless a file supplies AIR, WATER or
        ' BONEHU.
        m_fAir = -1
        m_fWater = -1
        m_fBoneHU = -1

        ' Only the Locus branch resets the multi-bright, bed, trigger, continuous and divider
        ' fields. On Locus_SP, or an unknown scanner, those fields keep whatever was set before.
        If m_TypeOfScanner = Scanner_Type.Locus_SP Then
            m_iMA = SRI_MAX_KV
            m_iIntegrationTime = 1700
            m_iHighUA = m_iMA
        ElseIf m_TypeOfScanner = Scanner_Type.Locus Then
            m_iMA = 450
            m_iIntegrationTime = 400
            m_bMultiBrights = False
            m_fBedInc = 0
            m_iBedNumPos = 1
            m_Trigger = TriggerMode.Internal
            m_bContinuousScan = False
            m_iDivider = 1
            m_iHighUA = m_iMA
        End If

        m_bHighEndOutlier = True
        m_bLowEndOutlier = True
        m_bLongTermTrend = True
        m_bStripNormalize = False
        m_bHighDynamicRange = False
        m_bSpecial = False

        key = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
        If Not key Is Nothing Then
            Dim s As String
            ' A registry DetectorSpacing replaces the spacing only when it is present and not
            ' empty. CDbl throws on text that is not a number.
            s = key.GetValue("DetectorSpacing", "")
            If s <> "" Then
                m_dDetectorSpacing = CDbl(s)
            End If

            ' DetectorPosition is a space-separated list with one entry per bin mode, in the order
            ' 1, 2, 4. Binning was just reset to 2, so the second entry is taken: "300 310 320"
            ' gives 310. Any other binning leaves the position unchanged.
            s = key.GetValue("DetectorPosition", "")
            If s <> "" Then
                Dim s2() As String
                s2 = Split(s, " ")
                Select Case m_iBinning
                    Case 1
                        m_dDetectorPosition = CDbl(s2(0))
                    Case 2
                        m_dDetectorPosition = CDbl(s2(1))
                    Case 4
                        m_dDetectorPosition = CDbl(s2(2))
                    Case Else
                End Select
            End If
        End If

        If Not key Is Nothing Then key.Close()
        key = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
        ' MagDiff falls back to 0 when the value is absent.
        m_dMagDiff = CDbl(key.GetValue("MagDiff", "0"))

        ' Object position comes from MagDiff: equal to it on Locus and 10 more on Locus_SP. For
        ' example, MagDiff 35 gives 35 on Locus and 45 on Locus_SP.
        If m_TypeOfScanner = Scanner_Type.Locus Then
            key.Close()
            key = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
            m_dObjectPosition = m_dMagDiff
        ElseIf m_TypeOfScanner = Scanner_Type.Locus_SP Then
            m_dObjectPosition = m_dMagDiff + 10
        End If


        ' Example: binning 2, spacing 0.05, object position 40 and detector position 200 give 2 ×
        ' 0.05 × 40 / 200 = 0.02. A zero detector position gives a non-finite Double rather than
        ' an exception, and that is stored as text.
        m_dResolution = CStr(m_iBinning * m_dDetectorSpacing * m_dObjectPosition / m_dDetectorPosition)
        If Not key Is Nothing Then key.Close()
    End Sub

    ''' <summary>
    ''' Returns True when the whole file is applied. On any exception it closes what is open, shows
    ''' a message box and returns False. The fields are then left as the defaults plus whatever
    ''' lines were parsed before the failure.
    ''' </summary>
    Public Function ReadProtocolFile(ByRef sFileName As String) As Boolean
        Dim key As RegistryKey = Nothing
        Dim tr As IO.TextReader = Nothing
        Try
            SetToDefaultValues()
            key = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
            If Not key Is Nothing Then
                ' The registry MultiBedDistance sets the starting bed increment. A BED_INC line in
                ' the file overrides it.
                m_fBedInc = CSng(key.GetValue("MultiBedDistance", "0"))
            End If

            tr = IO.File.OpenText(sFileName)
            Dim iEqual, iSpace As Integer
            Dim sBuffer, sTitle, sValue As String
            While tr.Peek <> -1
                ' Each line is trimmed and split at the first "=". Lines with no "=" or with "="
                ' in the first position are skipped, so blank lines are ignored.
                sBuffer = Trim(tr.ReadLine)
                iEqual = InStr(1, sBuffer, "=", CompareMethod.Text)
                ' The value ends at the first tab, or at the first space if there is no tab, so
                ' trailing text is dropped: "KVP=80 extra" yields "80". With neither, everything
                ' after "=" is used: "MA=450" has length 6 and "=" at 3, so Right takes 3
                ' characters, "450".
                iSpace = InStr(1, sBuffer, vbTab, CompareMethod.Text)
                If iSpace = 0 Then
                    iSpace = InStr(1, sBuffer, " ", CompareMethod.Text)
                End If
                If iEqual > 1 Then
                    sTitle = Trim(Left(sBuffer, iEqual - 1))
                    If iSpace < 1 Then ' no space
                        sValue = Trim(Right(sBuffer, Len(sBuffer) - iEqual))
                    Else
                        sValue = Mid(sBuffer, iEqual + 1, iSpace - iEqual - 1)
                    End If
                    ' Keys match whatever their case. Unknown keys are ignored, and a key that
                    ' appears twice keeps its last value.
                    Select Case UCase(sTitle)
                        Case "HIGH_UA"
                            m_iHighUA = CInt(sValue)
                        Case "LOW_UA"
                            m_iLowUA = CInt(sValue)
                            ' A -1 in the file is stored as 0, the same value the LowUA setter
                            ' allows below the current minimum.
                            If m_iLowUA = -1 Then m_iLowUA = 0
                        ' SPECIAL can only turn the flag on. Any text other than yes leaves the
                        ' false set by SetToDefaultValues.
                        Case "SPECIAL"
                            If LCase(sValue) = "yes" Then
                                m_bSpecial = True
                            End If
                        Case "FRAMES"
                            m_iFramesToAverage = CInt(sValue)
                        ' VIEWS360 and VIEWS both set the view count, and whichever comes later in
                        ' the file wins.
                        Case "VIEWS360"
                            m_iViews = CInt(sValue)
                        Case "VIEWS"
                            m_iViews = CInt(sValue)
                        Case "ANG_INC"
                            m_dAngleOfIncrement = CDbl(sValue)
                        ' File values are stored straight into the fields and skip the range
                        ' checks in the KV and MA setters. Only MaxPowerExceeded, computed after
                        ' the loop, reflects an out-of-range product.
                        Case "KVP"
                            m_iKVP = CInt(sValue)
                        Case "MA"
                            m_iMA = CInt(sValue)
                        Case "INTEGRATION_TIME"
                            m_iIntegrationTime = CInt(sValue)
                        ' A value other than parker or 360 leaves the short-scan default.
                        Case "METHOD"
                            If LCase(sValue) = "parker" Then
                                m_Method = ScanMethod.Short_Scan
                            ElseIf LCase(sValue) = "360" Then
                                m_Method = ScanMethod.Full_360
                            End If
                        Case "BIN_MODE"
                            m_iBinning = CInt(sValue)
                        Case "CDS_GAIN"
                            m_iCDSGain = CInt(sValue)
                        Case "CAMERA_GAIN"
                            m_iCameraGain = CInt(sValue)
                        Case "AIR"
                            m_fAir = CSng(sValue)
                        Case "WATER"
                            m_fWater = CSng(sValue)
                        ' BONEHU goes through CInt, so a fractional value is rounded to a whole
                        ' number before it is stored in the Single.
                        Case "BONEHU"
                            m_fBoneHU = CInt(sValue)
                        ' Unlike SPECIAL, these yes/no keys set the flag false for any text other
                        ' than yes.
                        Case "SCAN_BRIGHT_FIRST"
                            If LCase(sValue) = "yes" Then
                                m_bScanBrightDarkFirst = True
                            Else
                                m_bScanBrightDarkFirst = False
                            End If
                        Case "MULTI_BRIGHTS"
                            If LCase(sValue) = "yes" Then
                                m_bMultiBrights = True
                            Else
                                m_bMultiBrights = False
                            End If
                        Case "BRIGHTS"
                            If LCase(sValue) = "yes" Then
                                m_bBrights = True
                            Else
                                m_bBrights = False
                            End If
                        Case "BRIGHT"
                            If LCase(sValue) = "yes" Then
                                m_bBright = True
                            Else
                                m_bBright = False
                            End If
                        Case "DARK"
                            If LCase(sValue) = "yes" Then
                                m_bDark = True
                            Else
                                m_bDark = False
                            End If
                        Case "USE_PRE_DARK"
                            If LCase(sValue) = "yes" Then
                                m_bUsePreDark = True
                            Else
                                m_bUsePreDark = False
                            End If
                        Case "BED_INC"
                            m_fBedInc = CSng(sValue)
                        Case "BED_NUM_POS"
                            m_iBedNumPos = CInt(sValue)
                        ' An unrecognised TRIGGER or CONTINUOUS value keeps the setting already
                        ' held. On Locus that is the reset default; on Locus_SP it is whatever was
                        ' set before.
                        Case "TRIGGER"
                            If LCase(sValue) = "edge" Then
                                m_Trigger = TriggerMode.Edge
                            ElseIf LCase(sValue) = "breath_hold" Then
                                m_Trigger = TriggerMode.BreathHold
                            ElseIf LCase(sValue) = "internal" Then
                                m_Trigger = TriggerMode.Internal
                            End If
                        Case "CONTINUOUS"
                            If LCase(sValue) = "true" Then
                                m_bContinuousScan = True
                            ElseIf LCase(sValue) = "false" Then
                                m_bContinuousScan = False
                            End If
                        Case "DIVIDER"
                            ' A DIVIDER that is not a number is skipped instead of making the
                            ' whole read fail.
                            If IsNumeric(sValue) Then
                                m_iDivider = CInt(sValue)
                            End If
                        ' The registry handling below can replace DETECTOR_POS and
                        ' DETECTOR_SPACING from the file. On Locus it also replaces OBJECT_POS.
                        Case "DETECTOR_POS"
                            m_dDetectorPosition = CDbl(sValue)
                        Case "OBJECT_POS"
                            m_dObjectPosition = CDbl(sValue)
                        Case "DETECTOR_SPACING"
                            m_dDetectorSpacing = CDbl(sValue)
                        Case "HIGH_END_OUTLIER"
                            If LCase(sValue) = "yes" Then
                                m_bHighEndOutlier = True
                            Else
                                m_bHighEndOutlier = False
                            End If
                        Case "LOW_END_OUTLIER"
                            If LCase(sValue) = "yes" Then
                                m_bLowEndOutlier = True
                            Else
                                m_bLowEndOutlier = False
                            End If
                        Case "LONG_TERM_TREND"
                            If LCase(sValue) = "yes" Then
                                m_bLongTermTrend = True
                            Else
                                m_bLongTermTrend = False
                            End If
                        Case "STRIP_NORMALIZE"
                            If LCase(sValue) = "yes" Then
                                m_bStripNormalize = True
                            Else
                                m_bStripNormalize = False
                            End If
                        Case "HIGH_DYNAMIC_RANGE"
                            If LCase(sValue) = "yes" Then
                                m_bHighDynamicRange = True
                            Else
                                m_bHighDynamicRange = False
                            End If
                    End Select
                End If
            End While

            ' Example: BED_NUM_POS 3 with BED_INC 30 gives a field of view of 90. One position, or
            ' none, gives 45.
            If m_iBedNumPos < 2 Then
                m_dFOV = 45 ' since no bed
            Else
                m_dFOV = m_iBedNumPos * m_fBedInc
            End If

            ' Registry geometry is applied after parsing, so it wins over the file.
            ' DetectorPosition is indexed by the file's BIN_MODE here, so BIN_MODE=4 takes the
            ' third entry, and a bin mode other than 1, 2 or 4 keeps the file's DETECTOR_POS.
            If Not key Is Nothing Then
                Dim s As String
                s = key.GetValue("DetectorSpacing", "")
                If s <> "" Then
                    m_dDetectorSpacing = CDbl(s)
                End If

                s = key.GetValue("DetectorPosition", "")
                If s <> "" Then
                    Dim s2() As String
                    s2 = Split(s, " ")
                    Select Case m_iBinning
                        Case 1
                            m_dDetectorPosition = CDbl(s2(0))
                        Case 2
                            m_dDetectorPosition = CDbl(s2(1))
                        Case 4
                            m_dDetectorPosition = CDbl(s2(2))
                        Case Else
                    End Select
                End If
            End If

            If Not key Is Nothing Then key.Close()
            key = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", True)
            m_dMagDiff = CDbl(key.GetValue("MagDiff", "0"))

            ' On Locus the file's OBJECT_POS is replaced by MagDiff. On Locus_SP the value from
            ' the file, or the reset default, is kept.
            If m_TypeOfScanner = Scanner_Type.Locus Then
                m_dObjectPosition = m_dMagDiff
            ElseIf m_TypeOfScanner = Scanner_Type.Locus_SP Then
            End If

            ' Recomputed with the file's binning and the final geometry, using the same formula as
            ' SetToDefaultValues.
            m_dResolution = CStr(m_iBinning * m_dDetectorSpacing * m_dObjectPosition / m_dDetectorPosition)

            ' Example: an SRI tube at 80 kV and 500 gives 40000, which is not above the 40000
            ' limit and is not flagged. A Kevex 925 at 90 kV and 100 gives 9000, which is above
            ' 8000 and is flagged.
            If m_iKVP * m_iMA > m_Max_Power Then
                m_bMaxPowerExceeded = True
            Else
                m_bMaxPowerExceeded = False
            End If
            ' The file name is recorded only after every line has been applied without error.
            m_sFileName = sFileName
            key.Close()
            tr.Close()
        Catch
            If Not tr Is Nothing Then tr.Close()
            If Not key Is Nothing Then key.Close()
            MsgBox("Protocol file is invalid", MsgBoxStyle.Critical, "Error")
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Writes every key that ReadProtocolFile reads as KEY=VALUE, one a line. BRIGHTS comes before
    ''' BRIGHT and DARK, since a reader that sets both flags from BRIGHTS lets them override it. A
    ''' failure to write throws; the file name is recorded only once the file is written.
    ''' </summary>
    Public Sub WriteProtocolFile(ByVal sFileName As String)
        Dim tw As IO.TextWriter
        ' CreateText replaces an existing file or creates a new one.
        tw = IO.File.CreateText(sFileName)
        Try
            tw.WriteLine("HIGH_UA=" & CStr(m_iHighUA))
            tw.WriteLine("LOW_UA=" & CStr(m_iLowUA))
            tw.WriteLine("SPECIAL=" & YesNo(m_bSpecial))
            tw.WriteLine("FRAMES=" & CStr(m_iFramesToAverage))
            ' The view count is always written under VIEWS; VIEWS360 is never produced.
            tw.WriteLine("VIEWS=" & CStr(m_iViews))
            ' CStr formats numbers with the current culture, the same culture CDbl and CSng use
            ' when ReadProtocolFile reads the file back.
            tw.WriteLine("ANG_INC=" & CStr(m_dAngleOfIncrement))
            tw.WriteLine("KVP=" & CStr(m_iKVP))
            tw.WriteLine("MA=" & CStr(m_iMA))
            tw.WriteLine("INTEGRATION_TIME=" & CStr(m_iIntegrationTime))
            ' Any method other than Full_360 is saved as parker, which the reader maps back to
            ' Short_Scan.
            If m_Method = ScanMethod.Full_360 Then
                tw.WriteLine("METHOD=360")
            Else
                tw.WriteLine("METHOD=parker")
            End If
            tw.WriteLine("BIN_MODE=" & CStr(m_iBinning))
            tw.WriteLine("CDS_GAIN=" & CStr(m_iCDSGain))
            tw.WriteLine("CAMERA_GAIN=" & CStr(m_iCameraGain))
            tw.WriteLine("AIR=" & CStr(m_fAir))
            tw.WriteLine("WATER=" & CStr(m_fWater))
            tw.WriteLine("BONEHU=" & CStr(m_fBoneHU))
            tw.WriteLine("SCAN_BRIGHT_FIRST=" & YesNo(m_bScanBrightDarkFirst))
            tw.WriteLine("MULTI_BRIGHTS=" & YesNo(m_bMultiBrights))
            tw.WriteLine("BRIGHTS=" & YesNo(m_bBrights))
            tw.WriteLine("BRIGHT=" & YesNo(m_bBright))
            tw.WriteLine("DARK=" & YesNo(m_bDark))
            tw.WriteLine("USE_PRE_DARK=" & YesNo(m_bUsePreDark))
            tw.WriteLine("BED_INC=" & CStr(m_fBedInc))
            tw.WriteLine("BED_NUM_POS=" & CStr(m_iBedNumPos))
            ' Any trigger other than Edge or BreathHold is saved as internal.
            If m_Trigger = TriggerMode.Edge Then
                tw.WriteLine("TRIGGER=edge")
            ElseIf m_Trigger = TriggerMode.BreathHold Then
                tw.WriteLine("TRIGGER=breath_hold")
            Else
                tw.WriteLine("TRIGGER=internal")
            End If
            ' Written as true or false rather than yes or no, because the reader's CONTINUOUS case
            ' accepts only those two words.
            tw.WriteLine("CONTINUOUS=" & LCase(CStr(m_bContinuousScan)))
            tw.WriteLine("DIVIDER=" & CStr(m_iDivider))
            tw.WriteLine("DETECTOR_POS=" & CStr(m_dDetectorPosition))
            tw.WriteLine("OBJECT_POS=" & CStr(m_dObjectPosition))
            tw.WriteLine("DETECTOR_SPACING=" & CStr(m_dDetectorSpacing))
            tw.WriteLine("HIGH_END_OUTLIER=" & YesNo(m_bHighEndOutlier))
            tw.WriteLine("LOW_END_OUTLIER=" & YesNo(m_bLowEndOutlier))
            tw.WriteLine("LONG_TERM_TREND=" & YesNo(m_bLongTermTrend))
            tw.WriteLine("STRIP_NORMALIZE=" & YesNo(m_bStripNormalize))
            tw.WriteLine("HIGH_DYNAMIC_RANGE=" & YesNo(m_bHighDynamicRange))
        Finally
            ' Closed even when a write throws, and the exception still reaches the caller.
            tw.Close()
        End Try
        m_sFileName = sFileName
    End Sub

    ''' <summary>
    ''' Produces the lowercase words the reader compares with after LCase, so every yes/no flag
    ''' survives a write and read.
    ''' </summary>
    Private Function YesNo(ByVal bValue As Boolean) As String
        If bValue Then
            Return "yes"
        Else
            Return "no"
        End If
    End Function

    ''' <summary>
    ''' Updated by a successful read or write. Setting it directly does not touch any file.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return m_sFileName
        End Get
        Set(ByVal Value As String)
            m_sFileName = Value
        End Set


    End Property


    Public Property Views() As Integer
        Get
            Return m_iViews
        End Get
        Set(ByVal Value As Integer)
            m_iViews = Value
        End Set
    End Property

    ''' <summary>
    ''' Bounds are inclusive and depend on the scanner: 0.1 to 10 on Locus and 0.01 to 10 on
    ''' Locus_SP. For example, 0.05 is rejected on Locus and accepted on Locus_SP.
    ''' </summary>
    Public Property AngleOfIncrement() As Double
        Get
            Return m_dAngleOfIncrement
        End Get
        Set(ByVal Value As Double)
            If Value > Max_Angle_Of_Increment Then
                Throw New System.Exception("The maximum acceptable angle of increment is " + CStr(Max_Angle_Of_Increment) + " degrees")
            ElseIf Value < Min_Angle_Of_Increment Then
                Throw New System.Exception("The minimum acceptable angle of increment is " + CStr(Min_Angle_Of_Increment) + " degrees")
            Else
                m_dAngleOfIncrement = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Range-checked against the limits of the configured tube. An in-range value is kept even when
    ''' kV × current exceeds the power ceiling; that case only sets MaxPowerExceeded.
    ''' </summary>
    Public Property KV() As Integer
        Get
            Return m_iKVP
        End Get
        Set(ByVal Value As Integer)
            If Value < m_Min_KV Then
                Throw New System.Exception("The minimum acceptable voltage is " + CStr(m_Min_KV) + " kVp")
            ElseIf Value > m_Max_KV Then
                Throw New System.Exception("The maximum acceptable voltage is " + CStr(m_Max_KV) + " kVp")
            Else
                m_iKVP = Value

                If m_iKVP * m_iMA > m_Max_Power Then
                    m_bMaxPowerExceeded = True
                Else
                    m_bMaxPowerExceeded = False
                End If

            End If
        End Set
    End Property


    ''' <summary>
    ''' Same rules as KV, using the current limits. For example, a Kevex 925 at 90 kV accepts 100
    ''' and flags it, since 9000 is above 8000.
    ''' </summary>
    Public Property MA() As Integer
        Get
            Return m_iMA
        End Get
        Set(ByVal Value As Integer)
            If Value < m_Min_MA Then
                Throw New System.Exception("The minimum acceptable current is " + CStr(m_Min_MA) + " uA")
            ElseIf Value > m_Max_MA Then
                Throw New System.Exception("The maximum acceptable current is " + CStr(m_Max_MA) + " uA")
            Else
                m_iMA = Value
                If m_iKVP * m_iMA > m_Max_Power Then
                    m_bMaxPowerExceeded = True
                Else
                    m_bMaxPowerExceeded = False
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Checked against the minimum and maximum of the current bin mode.
    ''' </summary>
    Public Property IntegrationTime() As Integer
        Get
            Return m_iIntegrationTime
        End Get
        Set(ByVal Value As Integer)
            ' Passing -1 makes both bounds follow the current binning, so Binning should be set
            ' before IntegrationTime. For example, on Locus_SP at binning 2, a value of 1000 is
            ' below the 1600 minimum and throws.
            If Value < Min_IntegrationTime(-1) Then
                Throw New System.Exception("Exposure time must be at least " + CStr(Min_IntegrationTime(-1)) + " ms")
            ElseIf Value > Max_IntegrationTime(-1) Then
                Throw New System.Exception("Exposure time must be no more than " + CStr(Max_IntegrationTime(-1)) + " ms")
            Else
                m_iIntegrationTime = Value
            End If
        End Set
    End Property

    Public Property Method() As ScanMethod
        Get
            Return m_Method
        End Get
        Set(ByVal Value As ScanMethod)
            m_Method = Value
        End Set
    End Property

    ''' <summary>
    ''' The lower bound is MagDiff, as last read from the registry by SetToDefaultValues or
    ''' ReadProtocolFile.
    ''' </summary>
    Public Property ObjectPosition() As Double
        Get
            Return m_dObjectPosition
        End Get
        Set(ByVal Value As Double)
            If Value >= m_dMagDiff Then
                m_dObjectPosition = Value
            Else
                Throw New System.Exception("Object position must be greater than or equal to " + CStr(m_dMagDiff))
            End If
        End Set
    End Property

    Public ReadOnly Property MagDiff() As Double
        Get
            Return m_dMagDiff
        End Get
    End Property

    Public Property Binning() As Integer
        Get
            Return m_iBinning
        End Get
        Set(ByVal Value As Integer)
            ' Only 1, 2 and 4 are accepted, matching the three entries of the registry
            ' DetectorPosition list and the non-zero slots of bin_speeds.
            If Value = 1 Or Value = 2 Or Value = 4 Then
                m_iBinning = Value
            Else
                Throw New System.Exception("Binning must be one of: 1, 2, 4")
            End If
        End Set
    End Property

    Public Property FramesToAverage() As Integer
        Get
            Return m_iFramesToAverage
        End Get
        Set(ByVal Value As Integer)
            ' Zero and negative counts are rejected; there is no upper bound.
            If Value < 1 Then
                Throw New System.Exception("At least 1 frame must be averaged")
            Else
                m_iFramesToAverage = Value
            End If
        End Set
    End Property

    Public Property ScanBrightDarkFirst() As Boolean
        Get
            Return m_bScanBrightDarkFirst
        End Get
        Set(ByVal Value As Boolean)
            m_bScanBrightDarkFirst = Value
        End Set
    End Property

    Public Property HighEndOutlier() As Boolean
        Get
            Return m_bHighEndOutlier
        End Get
        Set(ByVal Value As Boolean)
            m_bHighEndOutlier = Value
        End Set
    End Property

    Public Property LowEndOutlier() As Boolean
        Get
            Return m_bLowEndOutlier
        End Get
        Set(ByVal Value As Boolean)
            m_bLowEndOutlier = Value
        End Set
    End Property

    Public Property LongTermTrend() As Boolean
        Get
            Return m_bLongTermTrend
        End Get
        Set(ByVal Value As Boolean)
            m_bLongTermTrend = Value
        End Set
    End Property

    Public Property StripNormalize() As Boolean
        Get
            Return m_bStripNormalize
        End Get
        Set(ByVal Value As Boolean)
            m_bStripNormalize = Value
        End Set
    End Property

    Public Property HighDynamicRange() As Boolean
        Get
            Return m_bHighDynamicRange
        End Get
        Set(ByVal Value As Boolean)
            m_bHighDynamicRange = Value
        End Set
    End Property

    ''' <summary>
    ''' Accepts the same current range as MA. The power flag is recomputed from the kV and MA
    ''' fields.
    ''' </summary>
    Public Property HighUA() As Integer
        Get
            Return m_iHighUA
        End Get
        Set(ByVal Value As Integer)
            If Value < m_Min_MA Then
                Throw New System.Exception("The minimum acceptable current is " + CStr(m_Min_MA) + " uA")
            ElseIf Value > m_Max_MA Then
                Throw New System.Exception("The maximum acceptable current is " + CStr(m_Max_MA) + " uA")
            Else
                m_iHighUA = Value
                If m_iKVP * m_iMA > m_Max_Power Then
                    m_bMaxPowerExceeded = True
                Else
                    m_bMaxPowerExceeded = False
                End If
            End If
        End Set
    End Property

    Public Property LowUA() As Integer
        Get
            Return m_iLowUA
        End Get
        Set(ByVal Value As Integer)
            ' 0 is allowed below the minimum, matching the reader turning -1 into 0. With an SRI
            ' tube, 0 and 100 to 500 are accepted, while 50 and 600 throw.
            If Value < m_Min_MA And Value <> 0 Then
                Throw New System.Exception("The minimum acceptable current is " + CStr(m_Min_MA) + " uA")
            ElseIf Value > m_Max_MA Then
                Throw New System.Exception("The maximum acceptable current is " + CStr(m_Max_MA) + " uA")
            Else
                m_iLowUA = Value
                If m_iKVP * m_iMA > m_Max_Power Then
                    m_bMaxPowerExceeded = True
                Else
                    m_bMaxPowerExceeded = False
                End If
            End If
        End Set
    End Property

    Public Property CDSGain() As Integer
        Get
            Return m_iCDSGain
        End Get
        Set(ByVal Value As Integer)
            m_iCDSGain = Value
        End Set
    End Property

    Public Property CameraGain() As Integer
        Get
            Return m_iCameraGain
        End Get
        Set(ByVal Value As Integer)
            m_iCameraGain = Value
        End Set
    End Property

    Public Property Air() As Single
        Get
            Return m_fAir
        End Get
        Set(ByVal Value As Single)
            m_fAir = Value
        End Set
    End Property

    Public Property Water() As Single
        Get
            Return m_fWater
        End Get
        Set(ByVal Value As Single)
            m_fWater = Value
        End Set
    End Property

    Public Property BoneHU() As Single
        Get
            Return m_fBoneHU
        End Get
        Set(ByVal Value As Single)
            m_fBoneHU = Value
        End Set
    End Property

    Public Property Brights() As Boolean
        Get
            Return m_bBrights
        End Get
        Set(ByVal Value As Boolean)
            m_bBrights = Value
        End Set
    End Property

    Public Property Bright() As Boolean
        Get
            Return m_bBright
        End Get
        Set(ByVal Value As Boolean)
            m_bBright = Value
        End Set
    End Property

    Public Property Dark() As Boolean
        Get
            Return m_bDark
        End Get
        Set(ByVal Value As Boolean)
            m_bDark = Value
        End Set
    End Property

    Public Property UsePreDark() As Boolean
        Get
            Return m_bUsePreDark
        End Get
        Set(ByVal Value As Boolean)
            m_bUsePreDark = Value
        End Set
    End Property

    Public Property MultiBrights() As Boolean
        Get
            Return m_bMultiBrights
        End Get
        Set(ByVal Value As Boolean)
            m_bMultiBrights = Value
        End Set
    End Property

    Public Property BedInc() As Single
        Get
            Return m_fBedInc
        End Get
        Set(ByVal Value As Single)
            m_fBedInc = Value
        End Set
    End Property

    Public Property BedNumPos() As Integer
        Get
            Return m_iBedNumPos
        End Get
        Set(ByVal Value As Integer)
            m_iBedNumPos = Value
        End Set
    End Property

    Public Property Trigger() As TriggerMode
        Get
            Return m_Trigger
        End Get
        Set(ByVal Value As TriggerMode)
            m_Trigger = Value
        End Set
    End Property

    Public Property ContinuousScan() As Boolean
        Get
            Return m_bContinuousScan
        End Get
        Set(ByVal Value As Boolean)
            m_bContinuousScan = Value
        End Set
    End Property

    Public Property Divider() As Integer
        Get
            Return m_iDivider
        End Get
        Set(ByVal Value As Integer)
            m_iDivider = Value
        End Set
    End Property

    Public Property Special() As Boolean
        Get
            Return m_bSpecial
        End Get
        Set(ByVal Value As Boolean)
            m_bSpecial = Value
        End Set
    End Property


    ''' <summary>
    ''' Returns 0, the Double default, when the scanner type is neither Locus nor Locus_SP, because
    ''' no branch returns a value.
    ''' </summary>
    Public ReadOnly Property Min_Angle_Of_Increment() As Double
        Get
            If m_TypeOfScanner = Scanner_Type.Locus Then
                Return 0.1
            ElseIf m_TypeOfScanner = Scanner_Type.Locus_SP Then
                Return 0.01
            End If
        End Get
    End Property

    Public ReadOnly Property Max_Angle_Of_Increment() As Double
        Get
            Return 10

        End Get
    End Property

    Public ReadOnly Property Min_KV() As Integer
        Get
            Return m_Min_KV
        End Get
    End Property

    Public ReadOnly Property Max_KV() As Integer
        Get
            Return m_Max_KV
        End Get
    End Property

    Public ReadOnly Property Min_MA() As Integer
        Get
            Return m_Min_MA
        End Get
    End Property

    Public ReadOnly Property Max_MA() As Integer
        Get
            Return m_Max_MA

        End Get
    End Property

    Public ReadOnly Property Max_Power() As Integer
        Get
            Return m_Max_Power

        End Get
    End Property

    ''' <summary>
    ''' Recomputed by ReadProtocolFile and by the KV, MA, HighUA and LowUA setters, each time from
    ''' the kV and MA fields.
    ''' </summary>
    Public ReadOnly Property MaxPowerExceeded() As Boolean
        Get
            Return m_bMaxPowerExceeded
        End Get
    End Property

    Public ReadOnly Property Min_IntegrationTime(Optional ByVal iBinMode As Integer = -1) As Integer
        Get
            ' Any argument other than 1, 2 or 4, including the default -1, falls back to the
            ' current binning, so the array index is always a valid bin mode.
            If iBinMode = -1 Or (iBinMode <> 1 And iBinMode <> 2 And iBinMode <> 4) Then
                iBinMode = m_iBinning
            End If

            If m_TypeOfScanner = Scanner_Type.Locus Then
                Return 90

            ElseIf m_TypeOfScanner = Scanner_Type.Locus_SP Then
                ' On Locus_SP the minimum scales with the bin speed: 160 × bin_speeds(mode) / (180
                ' − 160). Binning 2 gives 160 × 200 / 20 = 1600, binning 1 gives 2960 and binning
                ' 4 gives 880. An unknown scanner type gets 0.
                Dim iDuty As Integer = 160
                Return CInt(iDuty * bin_speeds(iBinMode) / (KEVEX_925_MAX_MA - iDuty))

            End If
        End Get
    End Property

    Public ReadOnly Property Max_IntegrationTime(Optional ByVal iBinMode As Integer = -1) As Integer
        Get
            ' Uses the same fallback as Min_IntegrationTime, although the maximum does not depend
            ' on binning: 6553 on Locus, 60000 on Locus_SP and 0 for an unknown scanner.
            If iBinMode = -1 Or (iBinMode <> 1 And iBinMode <> 2 And iBinMode <> 4) Then
                iBinMode = m_iBinning
            End If

            If m_TypeOfScanner = Scanner_Type.Locus Then
                Return 6553

            ElseIf m_TypeOfScanner = Scanner_Type.Locus_SP Then
                Return 60000

            End If
        End Get
    End Property
End Class
