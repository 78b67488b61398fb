' Form code that saves the reconstruction settings to an XML file and loads them back, plus
' handlers for quitting, bin-size changes, starting a job manager program and mirroring a
' sub-volume coordinates file. Serialize collects the form's text fields and gAdvancedOptions into
' a ReconInterfaceData object and writes it with XmlSerializer. Deserialize reads one back, sets
' the scan directory and launch path, runs the load-scan handler and only then refills the region
' and bin boxes. For a multi-scan acquisition, a FileSystemWatcher on the Volumes folder copies
' every rewritten coordinates file into each numbered sibling scan folder.
Imports System
Imports System.IO
Imports System.IO.Path
Imports Microsoft.CSharp
Imports System.Xml.Serialization
Imports System.Xml
Imports CookComputing.XmlRpc
Imports AxQuameNix


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' VBFixedArray(996) gives bounds 0 to 996, which is 997 bytes. The array stays Nothing until
    ''' Initialize runs ReDim.
    ''' </summary>
    Private Structure UNIVERSAL_NAME_INFO
        Dim lpUniversalName As Integer
        <VBFixedArray(996)> Dim buf() As Byte

        Public Sub Initialize()
            ReDim buf(996)
        End Sub
    End Structure

    ''' <summary>
    ''' Eight 32-bit fields in the layout of the Win32 MEMORYSTATUS record. dwLength must be set to
    ''' the record size before that call.
    ''' </summary>
    Private Structure MEMORYSTATUS
        Dim dwLength As Integer
        Dim dwMemoryLoad As Integer
        Dim dwTotalPhys As Integer
        Dim dwAvailPhys As Integer
        Dim dwTotalPageFile As Integer
        Dim dwAvailPageFile As Integer
        Dim dwTotalVirtual As Integer
        Dim dwAvailVirtual As Integer
    End Structure

    ''' <summary>
    ''' Moves the file named strDarkFile plus "a" onto strDarkFile; for example, dark.vffa becomes
    ''' dark.vff. FileSystemObject.MoveFile raises an error if the destination already exists, and
    ''' gFileSystem must already be created.
    ''' </summary>
    Private Sub MoveDarkVFFaToDarkVFF(ByRef strDarkFile As String)
        Call gFileSystem.MoveFile(strDarkFile & "a", strDarkFile) 'save the previous VFF name
    End Sub

    Private Sub cmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQuit.Click
        ' Errors are ignored, so every shutdown step below is still attempted even if stopping
        ' correction or reconstruction fails.
        On Error Resume Next

        Dim ReconHandle As Short
        Dim rc As Integer
        Dim errCode As VariantType

        Dim recon As New ReconInterfaceData

        cmdQuit.Enabled = False 'this prevents a storm of requests
        ' Focus moves away and DoEvents lets the disabled button repaint before the stop calls
        ' block.
        lblSubjectDescription.Focus()
        System.Windows.Forms.Application.DoEvents()

        'Halt the correction process
        ImageCorrection.StopCorrection()

        ' The remote stop is sent only in beam-server mode, and giReconHandle identifies the job
        ' to the client.
        If gbUseEVSBeamServer Then

            'Halt the reconstruction process
            rc = gClient.stopReconstruction(giReconHandle)
            If rc = errCode Then

            End If
        End If

        gbDone = True

        'Hide the enter scan volume name form if it is visible
        EnterVolumeName.DefInstance.Close()
        AdvancedForm.DefInstance.Close()
        Close()

    End Sub

    ''' <summary>
    ''' The Y bin control is stored as z_bin_size, and Deserialize reverses that same mapping.
    ''' </summary>
    Public Sub Serialize(ByVal filename As String)
        Dim recon_Config = New ReconInterfaceData()
        Dim Serializer = New XmlSerializer(GetType(ReconInterfaceData))

        recon_Config.ScanDirectory = gstrScanDirectory
        ' A blank or non-numeric field throws here, before the StreamWriter below creates or
        ' empties the file.
        recon_Config.x_origin = CInt(txtOrigin_X.Text)
        recon_Config.y_origin = CInt(txtOrigin_Y.Text)
        recon_Config.z_origin = CInt(txtOrigin_Z.Text)

        recon_Config.x_size = CInt(txtSize_X.Text)
        recon_Config.y_size = CInt(txtSize_Y.Text)
        recon_Config.z_size = CInt(txtSize_Z.Text)

        recon_Config.x_bin_size = CShort(UpDownXBinSize.Text)
        recon_Config.z_bin_size = CShort(UpDownYBinSize.Text)

        recon_Config.view_skip = CShort(UpDownViewIncrement.Text)

        recon_Config.replace_hi_outlier = gAdvancedOptions.bHighEndOutlier
        recon_Config.replace_lo_outlier = gAdvancedOptions.bLowEndOutlier

        recon_Config.perform_long_term_correction = gAdvancedOptions.bNeighbourCorrect
        recon_Config.strip_normalize = gAdvancedOptions.bStripNormalize
        recon_Config.hi_dynamic_range = gAdvancedOptions.bHighDynamicRange

        ' The doubles become Decimal for the XML, so a value outside the Decimal range throws
        ' here.
        recon_Config.air_value = CDec(gAdvancedOptions.dAir)
        recon_Config.water_value = CDec(gAdvancedOptions.dWater)
        recon_Config.bone_value = gAdvancedOptions.lBoneHU

        recon_Config.kernel_size = gAdvancedOptions.lKernelSize
        recon_Config.centre_of_rotation = CDec(gAdvancedOptions.dCentreOfRotation)
        recon_Config.reconstruction_angle = CDec(gAdvancedOptions.fAngle)

        recon_Config.float_slice = gAdvancedOptions.b32BitChecked
        recon_Config.use_convolution_method = gAdvancedOptions.bDashQ

        recon_Config.reflect_in_x = gAdvancedOptions.bReflectX
        recon_Config.local_recon = gAdvancedOptions.bLocalHost
        recon_Config.recon_host = gAdvancedOptions.strHostName
        ' Examples: "" gives 8000, "abc" gives 8000, "9001" gives 9001.
        Try
            recon_Config.recon_port = CInt(gAdvancedOptions.strPortNumber)
        Catch ex As Exception
            recon_Config.recon_port = 8000
        End Try


        ' The StreamWriter creates the file or overwrites it.
        Dim readStream As New System.IO.StreamWriter(filename)
        Serializer.Serialize(readStream, recon_Config)
        readStream.Close()
    End Sub 'Serialize

    ''' <summary>
    ''' Only the region, bin and view-skip fields come back into the form. The advanced options that
    ''' Serialize writes are not read back here.
    ''' </summary>
    Public Sub Deserialize(ByVal filename As String)

        Dim Serializer = New XmlSerializer(GetType(ReconInterfaceData))
        Dim writeStream As New System.IO.StreamReader(filename)

        gLogging.Write("30000: Deserialize", 0)
        Dim recon_Config As ReconInterfaceData
        ' The reader is closed in Finally even if the XML is malformed. A failure there propagates
        ' before any global is changed.
        Try
            recon_Config = Serializer.Deserialize(writeStream)
        Finally
            writeStream.Close()
        End Try
        gstrScanDirectory = recon_Config.ScanDirectory
        ' The launch path and the command-line flag must be set before the load-scan handler below
        ' is called directly.
        gstrLaunch = gstrScanDirectory & "\evolver.log"
        m_bCommandLineLaunch = True
        gLogging.Write("30050: gstrLaunch = " & gstrLaunch, 0)
        gLogging.Write("30055: m_bCommandLineLaunch = " & CStr(m_bCommandLineLaunch), 0)

        cmdLoadScan_Click(cmdLoadScan, New System.EventArgs())

        'Parameters
        txtOrigin_X.Text = CStr(recon_Config.x_origin)
        txtOrigin_Y.Text = CStr(recon_Config.y_origin)
        txtOrigin_Z.Text = CStr(recon_Config.z_origin)

        txtSize_X.Text = CStr(recon_Config.x_size)
        txtSize_Y.Text = CStr(recon_Config.y_size)
        txtSize_Z.Text = CStr(recon_Config.z_size)

        UpDownXBinSize.Text = CStr(recon_Config.x_bin_size)
        ' z_bin_size goes back into the Y bin control, matching Serialize.
        UpDownYBinSize.Text = CStr(recon_Config.z_bin_size)

        UpDownViewIncrement.Text = CStr(recon_Config.view_skip)

    End Sub 'Deserialize

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Writes the current settings to a fixed file at the root of drive C.
        Serialize("C:\output.xml")
    End Sub

    ''' <summary>
    ''' Copies the numeric Value into Text, because Serialize reads Text, and then recomputes the
    ''' volume properties.
    ''' </summary>
    Private Sub UpDownXBinSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpDownXBinSize.ValueChanged
        UpDownXBinSize.Text = CStr(UpDownXBinSize.Value)
        CalculateVolumePropertiesFrame()
    End Sub

    Private Sub UpDownYBinSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpDownYBinSize.ValueChanged
        UpDownYBinSize.Text = CStr(UpDownYBinSize.Value)
        CalculateVolumePropertiesFrame()
    End Sub

    Private Sub btnJobManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJobManager.Click
        Dim fso As Object
        Dim applName As String
        Dim key As Microsoft.Win32.RegistryKey

        lblSubjectDescription.Focus()
        System.Windows.Forms.Application.DoEvents()
        ' The executable path comes from a local-machine registry value. If the key is absent,
        ' applName stays unset, FileExists finds nothing and nothing is started.
        key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Recon", False)
        If Not key Is Nothing Then
            applName = key.GetValue("QueueManagerExe", "")
            key.Close()
        End If
        On Error Resume Next
        fso = CreateObject("Scripting.FileSystemObject")
        If fso.FileExists(applName) Then
            ' Shell starts the program with normal focus and returns without waiting for it.
            Shell(applName, vbNormalFocus) 'AppWinStyle.NormalFocus
        End If
    End Sub

    ''' <summary>
    ''' Each call adds one more Changed handler. Calling it twice would copy the file twice for
    ''' every change.
    ''' </summary>
    Private Sub WatchForChangeInSubVolumeCoordinates()
        'We now raise an event if the file in the volumes directory that contains the SubVolume
        'coordinates (gstrScanDirectory & "\Volumes\SubVolumeCoordinates") changes
        Dim i As Integer

        If gEvolverLog.iNumberOfScans > 1 Then
            'set the directory to be watched (as a full path: the watcher takes no "\" for "/").
            gWatcher.Path = gFileSystem.GetAbsolutePathName(gstrScanDirectory & "\Volumes")

            ' Watch for changes in LastWrite times.
            gWatcher.Filter = "SubVolumeCoordinates"
            ' Only write-time changes raise events; creation, rename and attribute changes are
            ' ignored. A single save can still raise Changed more than once.
            gWatcher.NotifyFilter = NotifyFilters.LastWrite
            ' Add event handlers.
            AddHandler gWatcher.Changed, AddressOf OnChanged_SubVolumeCoordinates

            ' Begin watching.
            gWatcher.EnableRaisingEvents = True
        End If

    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread and reads only module globals. Targets are scan
    ''' directory\..\i\Volumes\name for i from 1 to the scan count. With the scan directory in
    ''' folder 2 and 3 scans, it targets folders 1, 2 and 3. In folder 2, source and target are the
    ''' same file with equal times, so that copy is skipped.
    ''' </summary>
    Public Shared Sub OnChanged_SubVolumeCoordinates(ByVal source As Object, ByVal e As System.IO.FileSystemEventArgs)
        Dim i As Integer
        Dim targetFile As FileInfo
        Dim sourceFile As FileInfo

        For i = 1 To gEvolverLog.iNumberOfScans
            sourceFile = New FileInfo(e.FullPath)
            targetFile = New FileInfo(gstrScanDirectory & "\..\" & CStr(i) & "\Volumes\" & e.Name)
            ' A missing target reports FileInfo's fixed default time, so the times differ and the
            ' file is copied.
            If (sourceFile.LastWriteTime <> targetFile.LastWriteTime) Then
                ' A file still held open by its writer is skipped; the next change event copies it.
                Try
                    FileCopy(sourceFile.FullName, targetFile.FullName)
                Catch ex As IOException
                End Try
            End If
        Next
    End Sub
End Class
