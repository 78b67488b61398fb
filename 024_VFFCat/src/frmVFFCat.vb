' Runs a Windows Forms tool that joins VFF volume images through native library functions, either
' by concatenating a numbered series of files or by stitching a list of files with a translation
' or a full transformation matrix. Load reads the stitch mode from the registry and chooses which
' matrix fields to show. When a list file is passed on the command line, Load fills the input list
' and starts stitching at once. The buttons pass text box values to the library and report its
' integer result in the window title, where 0 counts as success, and the timer later restores the
' plain title. Handlers reach the form through the shared default instance, which the constructor
' sets to the start-up form.
Option Explicit On
'For this to work, need to copy VFFUtils.dll to Windows\System directory.
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32

Partial Friend Class frmVFFCat
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Form returned by DefInstance; the constructor stores the start-up form here, or the form
    ''' built inside the DefInstance getter.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmVFFCat
    ''' <summary>
    ''' True only while the DefInstance getter is building a replacement form, so the constructor
    ''' adopts that new form as the default.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Base window title; status suffixes are appended to it, and the timer puts it back alone.
    ''' </summary>
    Const mstrAppTitle As String = "eXplore VFF Concatenation"
    ''' <summary>
    ''' Shown in the first two-file stitch input box when the dropped file's extension is not .vff.
    ''' </summary>
    Const ERR_FILE_NOT_VFF As String = "Error: File dropped here is not a VFF image"
    Private mstrCommands As String
    ''' <summary>
    ''' Command-line tokens split on single spaces; only element 0, the path of a text file listing
    ''' the input images, is read.
    ''' </summary>
    Private mstrCommandArray() As String
    ''' <summary>
    ''' Set after Load has started an automatic stitch from a command-line list.
    ''' </summary>
    Private mbStitch As Boolean = False
    Dim key As RegistryKey
    ''' <summary>
    ''' "Simple" means only X, Y and Z shifts are entered; any other value read from the registry
    ''' switches to entering the full 16-element matrix.
    ''' </summary>
    Dim mstrStitchMethod As String

    ''' <summary>
    ''' Declare without a character-set keyword marshals these strings as ANSI; the handlers treat a
    ''' return value of 0 as success.
    ''' </summary>
    Private Declare Function vffAppend16BitFiles Lib "VFFUtils.dll" (ByVal strMergedFile As String, ByVal strAppendToFileName As String, ByVal strAppendToEndFileName As String) As Integer
    ''' <summary>
    ''' The range bounds are Short, so the CShort conversions in the handlers throw for text above
    ''' 32767 or for non-numeric text.
    ''' </summary>
    Private Declare Function vffAppendMany16BitFiles Lib "VFFUtils.dll" (ByVal strMergedFile As String, ByVal strFileNameBase As String, ByVal iStart As Short, ByVal iEnd As Short) As Integer

    Private Declare Function vffAppendFiles Lib "VFFUtils.dll" (ByVal strMergedFile As String, ByVal strFileNameBaseSpec As String, ByVal iStart As Short, ByVal iEnd As Short) As Integer
    Private Declare Function stitchTwoFiles Lib "VFFUtils.dll" (ByVal strOutputFile As String, ByVal strFileNameOne As String, ByVal strFileNameTwo As String, ByVal strMatrix As String) As Integer
    ''' <summary>
    ''' strImageList is the "*"-separated list built in SimpleStitch; a positive return is reported
    ''' as the largest allowed Z offset.
    ''' </summary>
    Private Declare Function stitchMultiSimple Lib "VFFUtils.dll" (ByVal strOutputFile As String, ByVal strImageList As String, ByVal iNumImages As Integer, ByVal strMatrix As String) As Integer

    ''' <summary>
    ''' Opens a document with the application associated with its type.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpszOp As String, ByVal lpszFile As String, ByVal lpszParams As String, ByVal lpszDir As String, ByVal FsShowCmd As Integer) As Integer
    Private Declare Function GetDesktopWindow Lib "user32" () As Integer

#Region "Main procedure for this application"
    ''' <summary>
    ''' The single-threaded apartment is needed for OLE drag and drop, which the text boxes and list
    ''' box accept.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New frmVFFCat())
    End Sub
#End Region

    Public Sub New()
        MyBase.New()
        ' Only a constructor call made while the slot is empty can claim the default instance;
        ' forms created later leave it unchanged.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' EntryPoint is Nothing when there is no executable entry point; any failure here
                ' leaves the default slot empty.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        ' Main creates this form, and Main is declared on this type, so the
                        ' running form becomes DefInstance and the handlers' DefInstance.Text
                        ' calls change its own title.
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Shared Property DefInstance() As frmVFFCat
        Get
            ' A missing or disposed default form is rebuilt, so callers get a live form.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag makes the constructor store the new form rather than test the entry
                ' point.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmVFFCat
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmVFFCat)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub frmVFFCat_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        txtFileSpec.AllowDrop = True
        txtOutputFile.AllowDrop = True

        ' Set before the registry read so that a missing key or value leaves Simple mode.
        mstrStitchMethod = "Simple"
        key = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\Acquisition", False)
        If Not (key Is Nothing) Then
            ' GetValue returns "Simple" when the StitchMethod value is absent.
            mstrStitchMethod = CStr(key.GetValue("StitchMethod", "Simple"))
            key.Close()
        End If
        ' In Simple mode the matrix box holds only the Z shift, and the X and Y boxes start at
        ' zero.
        If (mstrStitchMethod = "Simple") Then
            lblTransform.Text = "Z Shift:"
            txtMatrixMulti.Text = "0"
            txtXShift.Text = "0"
            txtYShift.Text = "0"
        Else
            ' In full-matrix mode the box holds all 16 numbers, so it is widened and the X and Y
            ' boxes are hidden.
            lblTransform.Text = "Transformation matrix (16 floating point elements, row by row):"
            'Make wider
            txtMatrixMulti.Width = Me.Width - txtMatrixMulti.Left * 2
            txtXShift.Visible = False
            txtYShift.Visible = False
        End If
        ' Both stitch panels sit exactly on the concatenation panel, so the tab buttons switch
        ' modes only by changing visibility.
        panelStitch.Location = panelCat.Location
        panelStitchMulti.Location = panelCat.Location
        'Make form smaller
        DefInstance.Width = panelLogo.Size.Width + 8

        ' The form opens on the list stitch panel, with the stitch tab coloured as active.
        panelCat.Visible = False
        panelStitchMulti.Visible = True
        panelStitch.Visible = False
        btnCatTab.BackColor = Color.FromArgb(186, 190, 204)
        btnStitchTab.BackColor = Color.FromArgb(104, 117, 163)

        ' Command() returns the arguments after the program name as one string.
        mstrCommands = Command()
        mstrCommandArray = Split(mstrCommands, " ")
        ''Repaint the form before beginning our processing
        Application.DoEvents()

        ' With no arguments Split returns one empty element, so this test skips the batch path.
        If (mstrCommandArray(0).Trim().Length > 0) Then
            ' The list file holds one input image path per line.
            Using inputFilesStream As New System.IO.StreamReader(mstrCommandArray(0))
                Dim filePathName As String
                Dim file As System.IO.FileInfo
                Dim bstm As IO.StreamReader

                Try
                    ' The first line is read here to derive the output folder and the matrix file;
                    ' the loop below still adds it to the list.
                    filePathName = CStr(inputFilesStream.ReadLine())
                    file = New System.IO.FileInfo(filePathName)
                Catch ex As Exception
                    MsgBox("Error reading file: " + mstrCommandArray(0), MsgBoxStyle.Exclamation)
                    Exit Sub
                End Try

                If (lbxInputFiles.Items.Count = 0) Then
                    ' Default output is Stitched.vff in the folder of the first listed image.
                    txtStitchOutputMulti.Text = file.DirectoryName & "\Stitched.vff"

                    Dim mbFile As Object
                    ' Each image may have a companion "<image>.MultiBedMatrix.txt" whose first
                    ' line is the transformation matrix.
                    mbFile = New System.IO.FileInfo(file.FullName + ".MultiBedMatrix.txt")
                    If (mbFile.Exists) Then
                        bstm = New IO.StreamReader(CStr(mbFile.FullName))
                        Try
                            Dim strText As String
                            If (mstrStitchMethod = "Simple") Then
                                strText = bstm.ReadLine()
                                ' Tokens 3, 7 and 11 are the translation entries of a row-by-row
                                ' 4x4 matrix. For "1 0 0 12.7 0 1 0 -3.2 0 0 1 -45.9 0 0 0 1", Fix
                                ' truncates toward zero, giving Z "45" after Abs, X "12" and Y
                                ' "-3".
                                txtMatrixMulti.Text = CStr(Math.Abs(Fix(CDbl(strText.Split(" "c)(11)))))
                                txtXShift.Text = CStr(Fix(CDbl(strText.Split(" "c)(3))))
                                txtYShift.Text = CStr(Fix(CDbl(strText.Split(" "c)(7))))
                            Else
                                ' In full-matrix mode the line is copied unchanged.
                                txtMatrixMulti.Text = bstm.ReadLine()
                            End If
                        Finally
                            bstm.Close()
                        End Try
                    End If
                End If

                ' ReadLine returns Nothing at end of file, which ends the loop.
                Do While Not filePathName Is Nothing
                    lbxInputFiles.Items.Add(filePathName)
                    filePathName = CStr(inputFilesStream.ReadLine())
                Loop
                inputFilesStream.Close()
            End Using
            Application.DoEvents()


            ' Runs the stitch as if the button had been clicked; the handler ignores its
            ' arguments, so Nothing is passed for both.
            btnStartStitch_Click(Nothing, Nothing)
            mbStitch = True

        End If

    End Sub

    Private Sub cmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQuit.Click
        Me.Close()
    End Sub


    Private Sub cmdStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStart.Click
        Cursor.Current = Cursors.WaitCursor
        DefInstance.Text = mstrAppTitle + " - Processing..."
        ' The validating handlers below keep both number boxes numeric or reset them to "0" before
        ' this conversion runs.
        If vffAppendMany16BitFiles(txtOutputFile.Text, txtFileSpec.Text, CShort(txtStartNumber.Text), CShort(txtEndNumber.Text)) = 0 Then
            DefInstance.Text = mstrAppTitle & " - Finished"
        Else
            DefInstance.Text = mstrAppTitle & " - Error"
        End If
        ' One-shot timer: after 2 seconds the tick handler restores the plain title.
        Timer_Renamed.Interval = 2000
        Timer_Renamed.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub


    Private Sub cmdStartTwo3D_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStartTwo3D.Click
        Cursor.Current = Cursors.WaitCursor
        DefInstance.Text = mstrAppTitle + " - Processing..."

        ' With spec "C:\d\a" and numbers 1 and 2, the inputs are "C:\d\a1.vff" and "C:\d\a2.vff".
        Dim strFileOne As String = txtFileSpec.Text + txtStartNumber.Text + ".vff"
        Dim strFileTwo As String = txtFileSpec.Text + txtEndNumber.Text + ".vff"
        If vffAppend16BitFiles(txtOutputFile.Text, strFileOne, strFileTwo) = 0 Then
            DefInstance.Text = mstrAppTitle & " - Finished"
        Else
            DefInstance.Text = mstrAppTitle & " - Error"
        End If
        Timer_Renamed.Interval = 2000
        Timer_Renamed.Enabled = True
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub cmdAppendFiles_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAppendFiles.Click
        Cursor.Current = Cursors.WaitCursor
        DefInstance.Text = mstrAppTitle + " - Processing..."
        Dim iReturnCode As Short
        ' The spec is passed as a whole, including any "%04d" pattern written by the drop handler.
        iReturnCode = CShort(vffAppendFiles(txtOutputFile.Text, txtFileSpec.Text, CShort(txtStartNumber.Text), CShort(txtEndNumber.Text)))
        If iReturnCode = 0 Then
            DefInstance.Text = mstrAppTitle & " - Finished"
        Else
            DefInstance.Text = mstrAppTitle & " - Error"
        End If

        Timer_Renamed.Interval = 2000
        Timer_Renamed.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Timer_Renamed_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer_Renamed.Tick
        ' Disabling the timer makes each status title show for one interval only.
        Timer_Renamed.Enabled = False
        DefInstance.Text = mstrAppTitle
    End Sub

    Private Sub txtFileSpec_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtFileSpec.DragEnter
        ' Accepts any dragged data; failures in the drop handler are skipped by On Error Resume
        ' Next.
        e.Effect = DragDropEffects.Copy
    End Sub
    Private Sub txtOutputFile_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtOutputFile.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
    End Sub
    Private Sub txtFileSpec_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtFileSpec.DragDrop
        ' Any failing step is skipped, so the boxes can keep values from earlier steps or from an
        ' earlier drop.
        On Error Resume Next
        Dim oGFS As Object = CreateObject("Scripting.FileSystemObject")
        Dim fName As String
        ' Only the first of several dropped files is used.
        fName = CType(e.Data.GetData(DataFormats.FileDrop), Object)(0).ToString()
        txtFileSpec.Text = fName
        ' Dropping "C:\d\scan.0003.vff" makes the two GetBaseName calls strip ".vff" and then
        ' ".0003"; the dot goes back before the number. That gives spec "C:\d\scan.%04d.vff",
        ' start "0003", end 4 and output "C:\d\scan.vff".
        txtFileSpec.Text = oGFS.GetParentFolderName(fName) & "\" & oGFS.GetBaseName(oGFS.GetBaseName(fName)) & ".%04d.vff"
        txtStartNumber.Text = oGFS.GetExtensionName(oGFS.GetBaseName(fName))
        txtEndNumber.Text = CStr(oGFS.GetExtensionName(oGFS.GetBaseName(fName)) + 1)

        'Make up a default output file name.
        txtOutputFile.Text = oGFS.GetParentFolderName(fName) & "\" _
                    & oGFS.GetBaseName(oGFS.GetBaseName(fName)) & ".vff"

    End Sub

    Private Sub txtOutputFile_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtOutputFile.DragDrop
        ' Only the first dropped file is used, and it is not checked.
        txtOutputFile.Text = CType(e.Data.GetData(DataFormats.FileDrop), Object)(0).ToString()
    End Sub

    Private Sub txtEndNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEndNumber.KeyPress
        Dim iKeyChar As Short = Asc(e.KeyChar)
        ' Any key that is not a digit or Backspace is swallowed.
        If Not IsNumeric(Chr(iKeyChar)) AndAlso iKeyChar <> 8 Then
            iKeyChar = 0
            e.Handled = True
        End If
    End Sub

    Private Sub txtEndNumber_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtEndNumber.Validating
        ' Works on a local copy and writes it back, so any earlier Cancel stays set.
        Dim Cancel As Boolean = e.Cancel
        If Not IsNumeric(txtEndNumber.Text) Then
            ' OK keeps focus in the box until it is fixed; Cancel resets it to "0" and lets focus
            ' leave.
            If MsgBox("The end number is not a valid number.", MsgBoxStyle.OKCancel Or MsgBoxStyle.Critical, "VFF Cat") = MsgBoxResult.Cancel Then
                txtEndNumber.Text = "0"
            Else
                Cancel = True
            End If
        End If
        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Same digit-and-Backspace filter as the end number box.
    ''' </summary>
    Private Sub txtStartNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStartNumber.KeyPress
        Dim iKeyChar As Short = Asc(e.KeyChar)
        If Not IsNumeric(Chr(iKeyChar)) AndAlso iKeyChar <> 8 Then
            iKeyChar = 0
            e.Handled = True
        End If
    End Sub

    Private Sub txtStartNumber_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtStartNumber.Validating
        Dim Cancel As Boolean = e.Cancel
        ' Same rule as the end number box: OK keeps focus, Cancel resets the text to "0".
        If Not IsNumeric(txtStartNumber.Text) Then
            If MsgBox("The start number is not a valid number.", MsgBoxStyle.OKCancel Or MsgBoxStyle.Critical, "VFF Cat") = MsgBoxResult.Cancel Then
                txtStartNumber.Text = "0"
            Else
                Cancel = True
            End If
        End If
        e.Cancel = Cancel
    End Sub

    Private Sub btnStitch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStitch.Click
        Cursor.Current = Cursors.WaitCursor
        DefInstance.Text = mstrAppTitle + " - Processing..."
        ' The matrix text goes to the library as typed, and the Integer result is narrowed to
        ' Short.
        Dim iRetVal As Short = CShort(stitchTwoFiles(txtStitchOutput.Text, txtStitchInput1.Text, txtStitchInput2.Text, txtMatrix.Text))
        If iRetVal = 0 Then
            DefInstance.Text = mstrAppTitle & " - Finished"
        Else
            DefInstance.Text = mstrAppTitle & " - Error"
        End If
        Timer_Renamed.Interval = 2000
        Timer_Renamed.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnCatTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCatTab.Click
        ' Darker (104, 117, 163) marks the active tab and lighter (186, 190, 204) the inactive
        ' one.
        panelCat.Visible = True
        panelStitchMulti.Visible = False
        panelStitch.Visible = False
        btnCatTab.BackColor = Color.FromArgb(104, 117, 163)
        btnStitchTab.BackColor = Color.FromArgb(186, 190, 204)
    End Sub

    Private Sub btnStitchTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStitchTab.Click
        panelCat.Visible = False
        ' A second click on the tab switches between the list stitch and the two-file stitch.
        panelStitch.Visible = panelStitchMulti.Visible
        ' Coming from the concatenation tab both stitch panels are hidden, so panelStitch stays
        ' hidden and the list stitch panel shows first.
        panelStitchMulti.Visible = Not panelStitch.Visible
        btnCatTab.BackColor = Color.FromArgb(186, 190, 204)
        btnStitchTab.BackColor = Color.FromArgb(104, 117, 163)
    End Sub

    Private Sub txtStitchInput1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtStitchInput1.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub
    Private Sub txtStitchInput1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtStitchInput1.DragDrop
        On Error Resume Next
        Dim oGFS As Object = CreateObject("Scripting.FileSystemObject")
        Dim fStream As IO.FileStream

        Dim fName As String = CType(e.Data.GetData(DataFormats.FileDrop), Object)(0).ToString()
        Dim file As IO.FileInfo = New IO.FileInfo(fName)

        ' The message does not stop the handler; the extension check and the file read still run.
        If (Not file.Exists) Then
            MsgBox("The file " + fName + " does not exist!", MsgBoxStyle.Exclamation, "VFF Cat")
        End If

        ' LCase makes ".VFF" pass as well.
        If (LCase(file.Extension) = ".vff") Then
            txtStitchInput1.Text = fName
        Else
            txtStitchInput1.Text = ERR_FILE_NOT_VFF
        End If
        fStream = file.Open(System.IO.FileMode.Open, System.IO.FileAccess.Read, IO.FileShare.Read)
        Dim i As Integer = -1
        Dim strFileData As String
        i = fStream.ReadByte
        ' Reads bytes from the start of the file into strFileData until a byte of value 12 or the
        ' end of the file.
        Do While (i <> 12) And (i <> -1)
            strFileData = strFileData + Chr(i)
            i = fStream.ReadByte
        Loop
        fStream.Close()
    End Sub

    Private Sub txtStitchInput2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtStitchInput2.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
    End Sub
    Private Sub txtStitchInput2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtStitchInput2.DragDrop
        ' Unlike the first input box, no existence or extension check is made.
        txtStitchInput2.Text = CType(e.Data.GetData(DataFormats.FileDrop), Object)(0).ToString()
    End Sub

    Private Sub btnLaunchInputFile1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLaunchInputFile1.Click
        Dim lRetVal As Integer
        Dim lDesktopWindow As Integer
        ' The desktop window becomes the owner of anything ShellExecute shows.
        lDesktopWindow = GetDesktopWindow()
        ' Verb "Open", working folder C:\ and show command 1, a normal window.
        lRetVal = ShellExecute(lDesktopWindow, "Open", txtStitchInput1.Text, "", "C:\", 1)
    End Sub
    Private Sub btnLaunchInputFile2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLaunchInputFile2.Click
        Dim lRetVal As Integer
        Dim lDesktopWindow As Integer
        lDesktopWindow = GetDesktopWindow()
        lRetVal = ShellExecute(lDesktopWindow, "Open", txtStitchInput2.Text, "", "C:\", 1)
    End Sub
    Private Sub btnLaunchOutputFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLaunchOutputFile.Click
        Dim lRetVal As Integer
        Dim lDesktopWindow As Integer
        lDesktopWindow = GetDesktopWindow()
        lRetVal = ShellExecute(lDesktopWindow, "Open", txtStitchOutput.Text, "", "C:\", 1)
    End Sub
    Private Sub lbxInputFiles_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbxInputFiles.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub lbxInputFiles_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbxInputFiles.DragDrop
        Dim i As Integer
        ' UBound of the dropped path array lets several files be dropped at once.
        For i = 0 To UBound(CType(e.Data.GetData(DataFormats.FileDrop), Array))
            Dim strFileNameWithPath As String = CType(e.Data.GetData(DataFormats.FileDrop), Object)(i).ToString()
            Dim imageFile As IO.FileInfo = New IO.FileInfo(strFileNameWithPath)
            ' While the list is still empty, each dropped file resets the default output folder;
            ' once one file is added this stops.
            If (lbxInputFiles.Items.Count = 0) Then
                txtStitchOutputMulti.Text = imageFile.DirectoryName & "\Stitched.vff"
            End If


            If (Not imageFile.Exists) Then
                MsgBox("The file " + strFileNameWithPath + " does not exist!", MsgBoxStyle.Exclamation, "VFF Cat")
            ElseIf (LCase(imageFile.Extension) <> ".vff") Then
                MsgBox("The file " + strFileNameWithPath + " is not a VFF image.", MsgBoxStyle.Exclamation, "VFF Cat")
            Else
                ' FindStringExact ignores case, so a path differing only in case counts as already
                ' listed and is skipped.
                If (lbxInputFiles.FindStringExact(strFileNameWithPath) = ListBox.NoMatches) Then
                    lbxInputFiles.Items.Add(strFileNameWithPath)
                    ' The list changed, so the button label goes back from "Restitch".
                    btnStitchMulti.Text = "&Stitch"
                    ' determine the matrix file and read info from it and fill in the text boxes.
                    imageFile = New IO.FileInfo(strFileNameWithPath + ".MultiBedMatrix.txt")

                    ' When several files are dropped, the last added file that has a matrix file
                    ' decides the matrix fields.
                    If imageFile.Exists Then
                        Using mbStream As New IO.StreamReader(strFileNameWithPath + ".MultiBedMatrix.txt")
                            Dim strText As String
                            If (mstrStitchMethod = "Simple") Then
                                strText = CStr(mbStream.ReadLine())
                                ' Same token 3, 7 and 11 parsing as in Load.
                                txtMatrixMulti.Text = CStr(Math.Abs(Fix(CDbl(strText.Split(" "c)(11)))))
                                txtXShift.Text = CStr(Fix(CDbl(strText.Split(" "c)(3))))
                                txtYShift.Text = CStr(Fix(CDbl(strText.Split(" "c)(7))))
                            Else
                                txtMatrixMulti.Text = CStr(mbStream.ReadLine())
                            End If
                            mbStream.Close()
                        End Using
                    End If
                End If
            End If
        Next i
        lbxInputFiles.EndUpdate()
    End Sub

    Private Sub btnMVInputFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMVInputFiles.Click
        If lbxInputFiles.SelectedIndex > -1 Then
            ' SelectedItem is an Object, so Length is resolved at run time.
            If lbxInputFiles.SelectedItem.Length > 0 Then
                Dim imageFile As IO.FileInfo = New IO.FileInfo(CStr(lbxInputFiles.SelectedItem))
                If (imageFile.Exists) Then
                    Dim lRetVal As Integer
                    Dim lDesktopWindow As Integer
                    lDesktopWindow = GetDesktopWindow()
                    lRetVal = ShellExecute(lDesktopWindow, "Open", CStr(lbxInputFiles.SelectedItem), "", "C:\", 1)
                Else
                    MsgBox("The file " & lbxInputFiles.SelectedItem & " does not exist.", MsgBoxStyle.Critical, "Warning")
                End If
            End If
        End If
    End Sub
    Private Sub btnMVOutputFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMVOutputFiles.Click
        ' Disabled while the viewer launches, and re-enabled after the pause.
        btnMVOutputFiles.Enabled = False
        If txtStitchOutputMulti.TextLength > 0 Then
            Dim imageFile As IO.FileInfo = New IO.FileInfo(txtStitchOutputMulti.Text)
            If (imageFile.Exists()) Then
                Dim lRetVal As Integer
                Dim lDesktopWindow As Integer
                lDesktopWindow = GetDesktopWindow()
                lRetVal = ShellExecute(lDesktopWindow, "Open", txtStitchOutputMulti.Text, "", "C:\", 1)
                ' Blocks the UI thread for 3.5 seconds while the viewer starts.
                System.Threading.Thread.Sleep(3500)
            Else
                MsgBox("The file " & txtStitchOutputMulti.Text & " does not exist.", MsgBoxStyle.Critical, "Warning")
            End If
        End If

        btnMVOutputFiles.Enabled = True
    End Sub

    Private Sub btnViewVolume_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewVolume.Click
        ' Viewing the volume opens the same multi-stitch output file.
        btnMVOutputFiles_Click(sender, e)
    End Sub
    Private Sub btnDeleteEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteEntry.Click
        If lbxInputFiles.SelectedIndex > -1 Then
            ' Removing an entry changes the input set, so the label returns to "Stitch".
            lbxInputFiles.Items.RemoveAt(lbxInputFiles.SelectedIndex)
            btnStitchMulti.Text = "&Stitch"
        End If
    End Sub

    ''' <summary>
    ''' Stitches the list pairwise: round i joins the result so far with item i+1 using a matrix
    ''' whose translation grows by one step per round, then copies the temporary output over the
    ''' final output.
    ''' </summary>
    Private Sub StitchMulti()
        Dim astrMatrix() As String
        Dim strMatrix As String
        Dim fImage As IO.FileInfo
        Dim dXOffset As Double
        Dim dYOffset As Double
        Dim dZOffset As Double

        ' Splitting is on single spaces and needs at least 12 tokens, because indexes 3, 7 and 11
        ' are read.
        astrMatrix = Split(txtMatrixMulti.Text, " ")

        strMatrix = txtMatrixMulti.Text
        ' These starting translations are also the increment added after every round.
        dXOffset = CDbl(astrMatrix(3))     'the matrix is a row vector
        dYOffset = CDbl(astrMatrix(7))
        dZOffset = CDbl(astrMatrix(11))

        ' All checks run before any control is disabled, so the jump to the end leaves the form
        ' usable.
        If (lbxInputFiles.Items.Count < 2) Then
            MsgBox("There must be at least two files to stitch together.", MsgBoxStyle.Exclamation, "VFF Cat")
            GoTo donebadfiles
        End If
        'Verify that all the files in the list exist.
        Dim i As Integer
        For i = 0 To lbxInputFiles.Items.Count - 1
            fImage = New IO.FileInfo(CStr(lbxInputFiles.Items(i)))
            If (Not fImage.Exists()) Then
                MsgBox("The file " & lbxInputFiles.Items(i) & " does not exist.", MsgBoxStyle.Critical, "Stitching failed")
                GoTo donebadfiles
            End If
            ' Zero-length files are rejected before the library sees them.
            If (fImage.Length = 0) Then
                MsgBox("The file " & lbxInputFiles.Items(i) & " is empty.", MsgBoxStyle.Critical, "Stitching failed")
                GoTo donebadfiles
            End If
        Next i


        ' Application.DoEvents in the loop lets queued clicks run, so these controls are disabled
        ' to keep the list and settings fixed during the run.
        btnClearList.Enabled = False
        btnDeleteEntry.Enabled = False
        btnMVInputFiles.Enabled = False
        btnMVOutputFiles.Enabled = False
        btnStitchMulti.Enabled = False
        txtStitchOutputMulti.Enabled = False
        btnViewVolume.Enabled = False
        txtMatrixMulti.Enabled = False
        lbxInputFiles.Enabled = False
        btnCatTab.Enabled = False
        btnStitchTab.Enabled = False

        Cursor.Current = Cursors.WaitCursor
        DefInstance.Text = mstrAppTitle + " - Processing..."

        Dim strStitchedSoFar As String
        Dim iRetVal As Short
        ' The first image seeds the running result.
        strStitchedSoFar = CStr(lbxInputFiles.Items(0))
        ' n files take n-1 rounds.
        For i = 0 To lbxInputFiles.Items.Count - 2
            Application.DoEvents()

            strMatrix = Join(astrMatrix, " ")

            Dim strTemp As String
            ' From the second round on, the output file is also the first input (strStitchedSoFar), so
            ' each pair is written to a temporary file and then copied over the output.
            strTemp = txtStitchOutputMulti.Text + ".tmp1"
            Dim strNextInput As String
            strNextInput = CStr(lbxInputFiles.Items(i + 1))
            ' Only the last round's return code survives for the status check below.
            iRetVal = CShort(stitchTwoFiles(strTemp, strStitchedSoFar, strNextInput, strMatrix))
            fImage = New IO.FileInfo(txtStitchOutputMulti.Text)
            If (fImage.Exists()) Then
            End If
            fImage = New IO.FileInfo(strTemp)
            If (fImage.Exists()) Then
                ' Overwrite is allowed, so each round replaces the previous output.
                fImage.CopyTo(txtStitchOutputMulti.Text, True)
            End If

            ' Later rounds read the output file as their first input.
            strStitchedSoFar = txtStitchOutputMulti.Text

            ' With Z offset 50, round 0 uses 50, round 1 uses 100 and round 2 uses 150, so each
            ' new image is placed one step further.
            astrMatrix(3) = CStr(CDbl(astrMatrix(3)) + dXOffset)
            astrMatrix(7) = CStr(CDbl(astrMatrix(7)) + dYOffset)
            astrMatrix(11) = CStr(CDbl(astrMatrix(11)) + dZOffset)

        Next i
        ' After the loop fImage refers to the ".tmp1" file, so this deletes the temporary file.
        fImage.Delete()

        btnClearList.Enabled = True
        btnDeleteEntry.Enabled = True
        btnMVInputFiles.Enabled = True
        btnMVOutputFiles.Enabled = True
        btnStitchMulti.Enabled = True
        txtStitchOutputMulti.Enabled = True
        btnViewVolume.Enabled = True
        txtMatrixMulti.Enabled = True
        lbxInputFiles.Enabled = True
        btnCatTab.Enabled = True
        btnStitchTab.Enabled = True
        Cursor.Current = Cursors.Default
        ' The title reflects only the final round's result.
        If iRetVal = 0 Then
            DefInstance.Text = mstrAppTitle & " - Finished Stitching"
        Else
            DefInstance.Text = mstrAppTitle & " - Error"
        End If
        Application.DoEvents()

        ' The label now offers a restitch of the same list.
        btnStitchMulti.Text = "Re&stitch"
        Timer_Renamed.Interval = 3000
        Timer_Renamed.Enabled = False
donebadfiles:
    End Sub

    Private Sub btnStartStitch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStitchMulti.Click
        ' The mode read at load decides between the translation-only and the full-matrix stitch.
        If ((mstrStitchMethod = "Simple")) Then
            SimpleStitch()
        Else
            StitchMulti()
        End If
    End Sub

    ''' <summary>
    ''' Stitches all listed images in one library call, building the matrix from the X, Y and Z
    ''' shift boxes.
    ''' </summary>
    Private Sub SimpleStitch()
        Dim iRetVal As Short
        Dim fImage As IO.FileInfo
        Dim i As Integer
        Dim strFileList As String
        Dim strMatrix As String
        Dim dZOffset As Double

        ' X "12", Y "-3", Z "45" give "1.0 0.0 0.0 12 0.0 1.0 0.0 -3 0.0 0.0 1.0 45 0.0 0.0 0.0
        ' 1.0", an identity rotation with that translation.
        strMatrix = "1.0 0.0 0.0 " & txtXShift.Text.Trim() & " 0.0 1.0 0.0 " & txtYShift.Text.Trim() & " 0.0 0.0 1.0 " & txtMatrixMulti.Text.Trim() & " 0.0 0.0 0.0 1.0"
        ' CDbl throws if the Z box is not numeric, before any control is disabled.
        dZOffset = CDbl(txtMatrixMulti.Text.Trim)

        If (lbxInputFiles.Items.Count < 2) Then
            MsgBox("There must be at least two files to stitch together.", MsgBoxStyle.Exclamation, "VFF Cat")
            GoTo donefiles
        End If
        'Verify that all the files in the list exist.

        For i = 0 To lbxInputFiles.Items.Count - 1
            fImage = New IO.FileInfo(CStr(lbxInputFiles.Items(i)))
            If (Not fImage.Exists()) Then
                MsgBox("The file " & lbxInputFiles.Items(i) & " does not exist.", MsgBoxStyle.Critical, "Stitching failed")
                GoTo donefiles
            End If
            ' Files under 10 bytes are reported as empty.
            If (fImage.Length < 10) Then
                MsgBox("The file " & lbxInputFiles.Items(i) & " is empty.", MsgBoxStyle.Critical, "Stitching failed")
                GoTo donefiles
            End If
        Next i

        btnClearList.Enabled = False
        btnDeleteEntry.Enabled = False
        btnMVInputFiles.Enabled = False
        btnMVOutputFiles.Enabled = False
        btnStitchMulti.Enabled = False
        txtStitchOutputMulti.Enabled = False
        btnViewVolume.Enabled = False
        txtMatrixMulti.Enabled = False
        lbxInputFiles.Enabled = False
        btnCatTab.Enabled = False
        btnStitchTab.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        DefInstance.Text = mstrAppTitle + " - Processing..."
        For i = 0 To lbxInputFiles.Items.Count - 1
            ' Two files give "C:\a.vff*C:\b.vff*", with a trailing separator; the count is passed
            ' separately.
            strFileList = strFileList & CStr(lbxInputFiles.Items(i)) & "*"
        Next i

        ''Repaint the form before beginning our processing
        Application.DoEvents()
        Try
            iRetVal = CShort(stitchMultiSimple(txtStitchOutputMulti.Text(), strFileList, lbxInputFiles.Items.Count(), strMatrix))
        Catch ex As Exception
            ' A failed native call, such as a missing library, becomes -1 and shows the error
            ' title without a message box.
            iRetVal = -1

        End Try
        Application.DoEvents()
        If (iRetVal > 0) Then
            ' With Z 300 and a return of 250 the message reads "The Z-Offset value 300 is too
            ' large. The maximum value is 250.", and the title shows Error.
            MsgBox("The Z-Offset value " & Math.Abs(CInt(dZOffset)) & " is too large." & ControlChars.CrLf & "The maximum value is " & CStr(iRetVal) & ".", MsgBoxStyle.Exclamation, "Warning")
        End If
        btnClearList.Enabled = True
        btnDeleteEntry.Enabled = True
        btnMVInputFiles.Enabled = True
        btnMVOutputFiles.Enabled = True
        btnStitchMulti.Enabled = True
        txtStitchOutputMulti.Enabled = True
        btnViewVolume.Enabled = True
        txtMatrixMulti.Enabled = True
        lbxInputFiles.Enabled = True
        btnCatTab.Enabled = True
        btnStitchTab.Enabled = True
        Cursor.Current = Cursors.Default

        If iRetVal = 0 Then
            DefInstance.Text = mstrAppTitle & " - Finished Stitching"
        Else
            DefInstance.Text = mstrAppTitle & " - Error"
        End If
        Application.DoEvents()

        btnStitchMulti.Text = "Re&stitch"
        Timer_Renamed.Interval = 3000
        Timer_Renamed.Enabled = False
donefiles:
    End Sub

    Private Sub btnClearList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearList.Click
        ' Clearing the list resets the label, since there is nothing left to restitch.
        lbxInputFiles.Items.Clear()
        btnStitchMulti.Text = "&Stitch"
    End Sub

    Private Sub frmVFFCat_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

    End Sub
End Class
