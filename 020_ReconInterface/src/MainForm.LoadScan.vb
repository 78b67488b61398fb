' Loads a scan into the form. The scan directory comes either from a command-line launch path or
' from a file dialog in which the user picks an evolver.log. The click handler then offers to
' clear read-only attributes and reads the scanner type and binning from Parameters.txt, the
' evolver.log (plus a Brights log when brights are substituted), the Parameters directory,
' Description.txt and the acquired VFF header. Whether corrected uwarp files already exist decides
' the form state: with them the reconstruction panels open and the Z range and volume labels are
' computed; without them only correction controls are enabled. The results sit in shared globals
' (gstrScanDirectory, gEvolverLog, the VFF headers, giScanBinMode) that SetZOriginAndSize and
' CalculateVolumePropertiesFrame read, so those run only after a scan is loaded.
Imports System.IO
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

    Private Sub cmdLoadScan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLoadScan.Click
        gLogging.Write("5000: cmdLoadScan_Click", 0)
        System.Windows.Forms.Application.DoEvents()

        Dim bFoundEvolverLog As Boolean

        lblSubjectDescription.Focus()
        System.Windows.Forms.Application.DoEvents()
        gLogging.Write("5010: gstrlaunch = " & gstrLaunch, 0)
        gLogging.Write("5015: m_bCommandLineLaunch = " & m_bCommandLineLaunch.ToString, 0)
        ' The launch path is used only when it is non-blank, names an existing file and the form
        ' was started from the command line; in every other case the user is asked to pick an
        ' evolver.log.
        If (Len(Trim(gstrLaunch)) < 1) Or (Not DoesFileExist(gstrLaunch)) Or (Not m_bCommandLineLaunch) Then
            gLogging.Write("5020", 0)
            bFoundEvolverLog = GetLocationOfEvolverLogFile()
        Else
            gLogging.Write("5025", 0)
            ' Clearing the flag makes the launch path a one-time shortcut, so any later click of
            ' Load Scan goes through the file dialog.
            m_bCommandLineLaunch = False
            gstrScanDirectory = GetPathFromPathAndFileName(gstrLaunch)
            gstrEvolverLogPathAndFileName = gstrLaunch
            bFoundEvolverLog = True

            ' The process's current drive and directory are set to the scan directory. The drive
            ' comes from the first character of a path that has one ("C:\..."); a path without a
            ' drive letter ("/...") has only the directory to set.
            ChDir(gstrScanDirectory)
            If Mid(gstrScanDirectory, 2, 1) = ":" Then ChDrive(Microsoft.VisualBasic.Left(gstrScanDirectory, 1))
        End If


        gLogging.Write("5040: bFoundEvolverLog = " & bFoundEvolverLog.ToString, 0)
        gLogging.Write("5040: gstrScanDirectory = " & gstrScanDirectory, 0)
        gLogging.Write("5040: gstrEvolverLogPathAndFileName = " & gstrEvolverLogPathAndFileName, 0)
        ' Records the log just chosen as the previous one before any of the scan files are read.
        gstrPreviousEvolverLogPathAndFileName = gstrEvolverLogPathAndFileName

        If (bFoundEvolverLog = True) Then
            Dim sScanDirectory As New IO.DirectoryInfo(gstrScanDirectory)
            Dim sSubDir As IO.DirectoryInfo
            Dim sFile As IO.FileInfo
            Dim bReadOnlyFound As Boolean


            bReadOnlyFound = False

            ' Attributes are tested by masking the ReadOnly bit, so other bits such as Directory
            ' or Archive do not affect the result.
            If (CType(sScanDirectory.Attributes, Integer) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                bReadOnlyFound = True
            End If
            For Each sFile In sScanDirectory.GetFiles()
                If (CType(sFile.Attributes, Integer) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                    bReadOnlyFound = True
                    Exit For
                End If
                If (bReadOnlyFound) Then
                    Exit For
                End If
            Next

            ' Only one level of subdirectories is inspected. Exit For leaves just the inner file
            ' loop, so the outer loop still visits the remaining subdirectories.
            For Each sSubDir In sScanDirectory.GetDirectories
                For Each sFile In sSubDir.GetFiles
                    If (CType(sFile.Attributes, Integer) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                        bReadOnlyFound = True
                        Exit For
                    End If
                    If (bReadOnlyFound) Then
                        Exit For
                    End If
                Next
            Next

            If (bReadOnlyFound) Then
                If MsgBox("Read-only files were found.  It is recommended that you click" & vbNewLine & _
                   "Yes to make all files and folders in the scan directory writeable." & vbNewLine & _
                   "If you click No, results may not be as expected.", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "Warning") = MsgBoxResult.Yes Then

                    ' With Resume Next a failure on one item does not stop the others; Err keeps
                    ' the error, so the single check after the loops reports whether any change
                    ' failed.
                    On Error Resume Next
                    Err.Clear()
                    If (CType(sScanDirectory.Attributes, Integer) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                        ' The ReadOnly value is subtracted only when the bit is set, which clears
                        ' that bit and leaves the other attributes as they were.
                        sScanDirectory.Attributes = CType(sScanDirectory.Attributes, Integer) - FileAttributes.ReadOnly
                    End If
                    For Each sFile In sScanDirectory.GetFiles()
                        If (CType(sFile.Attributes, Integer) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                            sFile.Attributes = CType(sFile.Attributes, Integer) - FileAttributes.ReadOnly
                        End If
                    Next

                    For Each sSubDir In sScanDirectory.GetDirectories
                        If (CType(sSubDir.Attributes, Integer) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                            sSubDir.Attributes = CType(sSubDir.Attributes, Integer) - FileAttributes.ReadOnly
                        End If
                        For Each sFile In sSubDir.GetFiles
                            If (CType(sFile.Attributes, Integer) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                                sFile.Attributes = CType(sFile.Attributes, Integer) - FileAttributes.ReadOnly
                            End If
                        Next
                    Next

                    If (Err.Number <> 0) Then
                        MsgBox("Changing the permissions of the files was not successful." & vbNewLine & _
                               "Unexpected results may occur.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
                    End If
                    On Error GoTo 0
                End If
            End If
            lblSubjectName.Text = "Loading..."
            lblSubjectDescription.Text = ""
            ' Lets the "Loading..." text paint before the blocking file reads below.
            System.Windows.Forms.Application.DoEvents()

            ' The globals and form are reset before any scan file is read, so values from a
            ' previously loaded scan cannot leak into this one.
            InitializeGlobals()
            InitializeFormData()
            DisableFormControls()
            ReadEVSBeamOptionsFile()

            Dim srParameters As StreamReader
            Dim TypeOfScanner, strLine As String
            Dim sSection() As String
            srParameters = File.OpenText(gstrScanDirectory & "\Parameters.txt")
            TypeOfScanner = srParameters.ReadLine
            ' The first line is expected as "label: value". The text after the first colon becomes
            ' the scanner type, so a first line without a colon fails here.
            sSection = TypeOfScanner.Split(":")
            TypeOfScanner = Trim(sSection(1))       'IR10
            ScannerType.TypeOfScanner = TypeOfScanner

            ' Scans the lines that follow for one whose label is "Binning" and keeps the first
            ' character of its value; "Binning: 4x4" gives "4". The search stops at the first
            ' blank line, and if no Binning line comes before it, giScanBinMode is not set here.
            strLine = srParameters.ReadLine
            Do
                sSection = strLine.Split(":")
                strLine = Trim(sSection(0))
                If strLine = "Binning" Then
                    strLine = Trim(sSection(1))
                    giScanBinMode = strLine.Substring(0, 1)
                    Exit Do
                End If
                strLine = srParameters.ReadLine
            Loop While strLine.Trim.Length > 0
            srParameters.Close()

            ' Try to read the log file
            If Not ReadEvolverLogFile(gstrEvolverLogPathAndFileName, gEvolverLog) Then
                ' In autoloader mode an unreadable log ends the load without a message box, so
                ' nothing waits on the user.
                If m_bAutoLoaderMode = True Then
                    Exit Sub
                Else
                    MsgBox("The evolver.log file is corrupt.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "eXplore Reconstruction Utility")
                    lblSubjectName.Text = "Subject ID"
                    Exit Sub
                End If
            End If
            gLogging.Write("5200: gEvolverLog.iNumberOfScans = " & gEvolverLog.iNumberOfScans, 0)

            ' Check for substituted brights
            If (gEvolverLog.bMultiBrights = True) Then
                ' Check for the Brights directory.
                gstrMultiBrightsDir = gstrScanDirectory & "\Brights"
                ' For a multi-scan acquisition the Brights folder sits beside the scan folder
                ' rather than inside it. C:\Data\Scan2 gives C:\Data\Scan2\..\Brights, which
                ' resolves to C:\Data\Brights.
                If (gEvolverLog.iNumberOfScans > 1) Then
                    gstrMultiBrightsDir = gstrScanDirectory & "\..\Brights"
                    gstrMultiBrightsDir = gFileSystem.GetAbsolutePathName(gstrMultiBrightsDir)
                End If

                If Not ReadEvolverLogFile(gstrMultiBrightsDir & "\evolver.log", gMultiBrightsEvolverLog) Then
                    MsgBox("The Brights evolver.log file is corrupt.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "eXplore Reconstruction Utility")
                    lblSubjectName.Text = "Subject ID"
                    Exit Sub
                End If
            End If


            If Not ReadParameterDirectory(gstrScanDirectory) Then
                MsgBox("Error: The Parameters directory is corrupt.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "eXplore Reconstruction Utility")
                lblSubjectName.Text = "Subject ID"
                Exit Sub
            End If

            ' Error suppression lasts until On Error GoTo 0 below and covers both the
            ' Description.txt read and the folder-name fallback.
            On Error Resume Next ' Do not complain if the Description.txt is missing.

            Dim fsDescriptionFile
            lblSubjectName.Text = ""
            Err.Clear()
            ' Description.txt holds the description on its first line and the subject name on its
            ' second.
            fsDescriptionFile = gFileSystem.OpenTextFile(gstrScanDirectory & "\Description.txt", ForReading, 0)
            If Err.Number = 0 Then
                lblSubjectDescription.Text = Trim(fsDescriptionFile.ReadLine())
                lblSubjectName.Text = Trim(fsDescriptionFile.ReadLine())
                fsDescriptionFile.Close()
            Else
                lblSubjectDescription.Text = ""
            End If

            ' The scan subject name has not been found yet, assume that this is a scan
            ' from the autoloader or whatever and use the parent folder name as the subject name.
            If (Len(lblSubjectName.Text) = 0) Then
                ' Falls back to folder names. For C:\Data\Mouse1\Scan03 the subject becomes
                ' "Mouse1" and the scan number "Scan03"; these two globals are set only on this
                ' path.
                lblSubjectName.Text = gFileSystem.GetBaseName(gFileSystem.GetParentFolderName(gstrScanDirectory))
                gstrSubjectName = lblSubjectName.Text
                gstrScanNumber = gFileSystem.GetBaseName(gstrScanDirectory)
            End If

            On Error GoTo 0

            ' Read the VFF header.
            If (ReadTheVFFHeader(gAcquiredVFFHeader, gEvolverLog.strBaseName) = -1) Then
                'The VFF file was not found, attempt to read the parameters file so 
                'the digital detector can be determined.
                Dim fsParameters As StreamReader
                Dim iLineCount As Integer
                Dim sTemp As String

                fsParameters = File.OpenText(gstrScanDirectory & "\Parameters.txt")
                iLineCount = 1
                Do
                    sTemp = fsParameters.ReadLine()
                    iLineCount = iLineCount + 1
                Loop While iLineCount <= 19
                gAcquiredVFFHeader.dElementSize = CDbl(Trim(sTemp.Split(":")(1)))
                fsParameters.Close()
            End If

            ' Change the correct button to re-correct if data was previouly corrected.
            cmdCorrect.Text = "Correct"
            ' Data counts as corrected only when both the first and last uwarp files exist and
            ' their header reads with a 0 result. Start number 5 formats to uwarp0005.vff.
            If (DoesFileExist(gstrScanDirectory & "\Corrected\uwarp" & VB6.Format(gEvolverLog.iStartNumber, "0000") & ".vff") = True) And _
                (DoesFileExist(gstrScanDirectory & "\Corrected\uwarp" & VB6.Format(gEvolverLog.iEndNumber, "0000") & ".vff") = True) And _
                (ReadTheVFFHeader(gUnwarpedVFFHeader, gstrScanDirectory & "\Corrected\uwarp") = 0) Then
                ' Enable the controls for volume reconstruction.
                PanelSubvolumeRecon.Enabled = True
                PanelDetectorBinning.Enabled = True
                PanelVolumeProperties.Enabled = True
                PanelVolumeOptions.Enabled = True
                cmdCorrect.Enabled = True
                cmdCorrect.Text = "Re-Correct"
                cmdStart.Enabled = True
                cmdAdvanced.Enabled = True
                cmdCleanUp.Enabled = True

                ' Set default values Origin and Size
                txtOrigin_X.Text = 1
                txtOrigin_Y.Text = 1
                txtOrigin_Z.Text = 1
                txtSize_X.Text = gUnwarpedVFFHeader.lSizeX
                txtSize_Y.Text = gUnwarpedVFFHeader.lSizeX
                txtSize_Z.Text = gUnwarpedVFFHeader.lSizeY

                ' Set the advanced options.
                gAdvancedOptions.lKernelSize = gUnwarpedVFFHeader.lSizeX

                ' Set the z origin and size
                SetZOriginAndSize(CInt(txtOrigin_Z.Text), CInt(txtSize_Z.Text))

                ' Runs after SetZOriginAndSize so the volume labels use the Z size it may have
                ' shrunk.
                CalculateVolumePropertiesFrame()
            Else
                ' The data has not been corrected yet.  Enable the controls for correction.
                cmdCorrect.Enabled = True
                cmdAdvanced.Enabled = True
                PanelVolumeOptions.Enabled = True
                ' Leaving here means the checks for earlier volumes below run only for data that
                ' is already corrected.
                Exit Sub
            End If

            ' Is there a previous reconstruction present
            If (DoesFileExist(gstrScanDirectory & "\Volumes\mini_vol.vff") = True) Then
                cmdViewMiniVol.Enabled = True
                gstrLastVolumeCreated = gstrScanDirectory & "\Volumes\mini_vol.vff"
            End If

            ' Is there a previous subvolume reconstruction present
            If (DoesFileExist(gstrScanDirectory & "\Volumes\SubVolumeCoordinates") = True) Then
                cmdLoadCrop.Enabled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Fills the voxel-size, output-size and memory labels from the bin sizes, the size boxes and
    ''' dElementSize; chkByteVol chooses how the output size is shown.
    ''' </summary>
    Public Sub CalculateVolumePropertiesFrame()
        Dim dVolumeSize As Double

        ' If a text box holds a non-number, the failing statement is skipped and its label keeps
        ' its previous text.
        On Error Resume Next ' Just fail the bad calculation.

        ' The X bin scales the first two axes and the Y bin the third. Bin 2 with a 0.05 mm
        ' element gives "0.100 mm  x  0.100 mm  x  0.100 mm".
        lblReconVoxelSize.Text = VB6.Format(CInt(UpDownXBinSize.Text) * gAcquiredVFFHeader.dElementSize, "0.000") & " mm" & "  x  " & VB6.Format(CInt(UpDownXBinSize.Text) * gAcquiredVFFHeader.dElementSize, "0.000") & " mm" & "  x  " & VB6.Format(CInt(UpDownYBinSize.Text) * gAcquiredVFFHeader.dElementSize, "0.000") & " mm"
        ' Binned voxel count divided by 1024*1024. For 1024 x 1024 x 512 with both bins at 2:
        ' 512*512*256 = 67,108,864, shown as "64.00".
        lblOutputVolSize.Text = VB6.Format((CInt(txtSize_X.Text) / CInt(UpDownXBinSize.Text)) * (CInt(txtSize_Y.Text) / CInt(UpDownXBinSize.Text)) * (CInt(txtSize_Z.Text) / CInt(UpDownYBinSize.Text)) / (1024 * 1024), "###,###,###,##0.00")

        dVolumeSize = CDbl(txtSize_X.Text) * CDbl(txtSize_Z.Text) * 4 / 1024 / 1024

        If (chkByteVol.CheckState = 1) Then
            ' The memory figure is 4.4 times the output size. It is read here, before the
            ' unchecked case below rewrites lblOutputVolSize, so it always uses the undoubled
            ' value; 64.00 gives 281.60.
            lblMemoryRequired.Text = VB6.Format(CDbl(lblOutputVolSize.Text) * 4.4, "###,###,###,##0.00")
        Else
            lblMemoryRequired.Text = VB6.Format(CDbl(lblOutputVolSize.Text) * 4.4, "###,###,###,##0.00")
        End If

        If (chkByteVol.CheckState = 0) Then
            ' With chkByteVol unchecked the output size is doubled, so the example above shows
            ' "128.00".
            lblOutputVolSize.Text = VB6.Format((2 * (CInt(txtSize_X.Text) / CInt(UpDownXBinSize.Text)) * (CInt(txtSize_Y.Text) / CInt(UpDownXBinSize.Text)) * (CInt(txtSize_Z.Text) / CInt(UpDownYBinSize.Text))) / (1024 * 1024), "###,###,###,##0.00")
        End If

    End Sub

    Public Function GetLocationOfEvolverLogFile() As Boolean
        ' Finds the scan directory by soliciting the user to click on an evolver.log file.  Once an 
        ' evolver.log is chosen, the containing directory is used as the scan directory.  Returns true 
        ' if an evolver.log file was chosen.

        On Error GoTo GetLocationOfEvolverLogFile_Exit

        Dim bEvolverLogFound As Boolean
        Dim strDataPath As String

        bEvolverLogFound = False

        ' A non-blank DataPath from the registry becomes the dialog's starting folder; otherwise
        ' the dialog keeps its own default.
        strDataPath = Trim(GetDataPathFromRegistry())
        If (Len(strDataPath) > 0) Then
            FileOpen.InitialDirectory = strDataPath
        End If

        ' Shows the dialog again after every wrong file until a valid evolver.log is picked or the
        ' dialog is cancelled.
        While (Not bEvolverLogFound)

            If (FileOpen.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                If (Len(FileOpen.FileName) >= Len("evolver.log")) Then
                    ' Comparing with the leading separator ("\" on Windows) rejects names like
                    ' "myevolver.log". The comparison is case-insensitive.
                    If (LCase(Microsoft.VisualBasic.Right(Trim(FileOpen.FileName), Len("evolver.log") + 1)) = LCase(System.IO.Path.DirectorySeparatorChar & "evolver.log")) Then
                        bEvolverLogFound = True
                    End If
                End If
                If (bEvolverLogFound = False) Then
                    MsgBox("The file chosen is not an evolver.log file.  Please choose a file named evolver.log.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "eXplore Reconstruction Utility")
                End If
            Else
                ' Cancelling returns False and leaves the scan directory and log path globals
                ' unchanged.
                GetLocationOfEvolverLogFile = bEvolverLogFound
                Exit Function
            End If
        End While


        ' Get the scan directory from the path and file name
        gstrScanDirectory = GetPathFromPathAndFileName(FileOpen.FileName)
        gstrEvolverLogPathAndFileName = FileOpen.FileName

        GetLocationOfEvolverLogFile = bEvolverLogFound
        Exit Function

GetLocationOfEvolverLogFile_Exit:
        ' Any runtime error ends here and returns the found flag as it stood when the error
        ' happened.
        GetLocationOfEvolverLogFile = bEvolverLogFound
        Exit Function
    End Function
    Public Function GetDataPathFromRegistry() As String
        ' When the key is absent, OpenSubKey returns Nothing; the GetValue call then fails and is
        ' skipped, so the empty DataPath is returned either way.
        On Error Resume Next
        Dim key As RegistryKey
        Dim DataPath As String = ""
        Err.Clear()
        key = Registry.LocalMachine.OpenSubKey("SOFTWARE\GEMS\Evolver")
        If Err.Number = ERROR_KEY_DOES_NOT_EXIST Then
            Return DataPath
        End If
        DataPath = key.GetValue("DataPath", "")
        key.Close()
        Return DataPath
    End Function
    ''' <summary>
    ''' When a multi-scan acquisition is loaded, the Z range is trimmed by per-binning offsets read
    ''' from the registry.
    ''' </summary>
    Private Sub SetZOriginAndSize(ByVal iOrigin As Integer, ByVal iSize As Integer)

        ' Set the reconstruction volume from the unwarped volume header size.

        txtOrigin_Z.Text = iOrigin
        txtSize_Z.Text = iSize

        ' If the scanner is multi-bed then slice the scan out.
        If (gEvolverLog.iNumberOfScans > 1) Then

            Dim iLeftOffset As Integer
            Dim iRightOffset As Integer

            Dim RegKey As Microsoft.Win32.RegistryKey

            iLeftOffset = 0
            iRightOffset = 0

            ' Use registry enteries from entech calculated offset if they are present
            RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", False)

            If Not RegKey Is Nothing Then
                ' Value names carry the bin mode, such as MultiBedZReconOffset_Left_2. Each stored
                ' offset is divided by the bin mode and truncated, so 101 at bin mode 2 becomes
                ' Fix(50.5) = 50. Missing values read as "0".
                iLeftOffset = CInt(Fix(CInt(RegKey.GetValue("MultiBedZReconOffset_Left_" & CInt(giScanBinMode), "0")) / CInt(giScanBinMode)))
                iRightOffset = CInt(Fix(CInt(RegKey.GetValue("MultiBedZReconOffset_Right_" & CInt(giScanBinMode), "0")) / CInt(giScanBinMode)))
                RegKey.Close()
            End If

            ' The right offset becomes the Z origin, with 1 used when it is zero.
            If iRightOffset = 0 Then
                txtOrigin_Z.Text = 1
            Else
                txtOrigin_Z.Text = iRightOffset
            End If

            ' Both offsets are removed from the height. With lSizeY 1000, left 50 and right 30,
            ' the origin is 30 and the size is 920.
            txtSize_Z.Text = gUnwarpedVFFHeader.lSizeY - (iLeftOffset + iRightOffset)

        End If
    End Sub
    Private Sub cmdLoadCrop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLoadCrop.Click
        ' Reads the subvolume coordinates saved with the previous reconstruction; the button is
        ' enabled only when this file exists.
        LoadCrop(gstrScanDirectory & "\Volumes\SubVolumeCoordinates")
    End Sub

End Class
