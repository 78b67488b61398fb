#Region " I M P O R T S "

Option Explicit On 

Imports Microsoft.VisualBasic.Compatibility

#End Region

Module CommonCode

#Region " S U B R O U T I N E S "

    ' purpose: Highlight all the text in the text box passed by reference
    '
    ' parameters: - a reference to a text box
    '
    ' returns: nothing
    '
    Public Sub HighlightTextInTextBox(ByRef txtBox As TextBox)
        txtBox.SelectionStart() = 0
        txtBox.SelectionLength() = Len(txtBox.Text)
    End Sub

    ' purpose: Search and replace a specific character with another char
    '
    ' parameters: - text string in which to search and replace substrings
    '             - the character to search for
    '             - the character to replace with
    '
    ' returns: modified string
    ' 
    Public Function ReplaceCharsInString(ByRef strIn As Object, ByRef strSearchChar As Object, ByRef strReplaceChar As Object) As String

        Dim strTemp As String
        Dim intPosition As Short

        strTemp = CStr(strIn)
        Do
            ' Search restarts at position 1 each pass, so the replacement must not contain the
            ' search character or the loop never ends. The Short limits matches to the first 32767
            ' characters.
            intPosition = CShort(InStr(1, strTemp, CStr(strSearchChar)))
            If intPosition < 1 Then
                Exit Do
            End If
            ' Only one character is dropped per match, so the search value must be a single
            ' character. E.g. "abc" with "b" at 2: Left gives "a", Right(3 - 2) gives "c".
            strTemp = Left(strTemp, intPosition - 1) & strReplaceChar & Right(strTemp, Len(strTemp) - intPosition)
        Loop
        ReplaceCharsInString = strTemp
    End Function

    ' Purpose: Write a listing of the contents of a specific directory to a text file
    '          If lRecursive is TRUE then all directories will be listed recursively
    '
    ' Parameters: - the path to a valid directory
    '             - a reference to a valid, open file stream
    '             - a boolean value that determines whether subdirectories are listed
    '
    ' Returns: nothing
    '
    Public Sub WriteDirectoryListingToFile(ByRef strDirectory As String, ByRef textStream As Object, ByRef bRecurseSubDirectories As Boolean)

        ' Any failing call is skipped and execution resumes at the next statement, so an
        ' unreadable folder yields a partial block and the caller never sees an error.
        On Error Resume Next

        Dim objFileSystem As Object
        Dim objDirectoryContents As Object
        Dim objEnumDirectories As Object
        Dim objEnumFiles As Object
        Dim strTempFormat As String
        Dim strSubDirectory As String

        ' Create the FileSystemObject:
        objFileSystem = CreateObject("Scripting.FileSystemObject")
        objDirectoryContents = objFileSystem.GetFolder(strDirectory)

        ' Write the directory name to the file stream:
        Call textStream.WriteLine("")
        Call textStream.WriteLine(" Directory of " & objDirectoryContents.ParentFolder & "\" & objDirectoryContents.Name)
        Call textStream.WriteLine(" Created:       " & objDirectoryContents.DateCreated)
        Call textStream.WriteLine(" Last modified: " & objDirectoryContents.DateLastModified)
        ' Folder size covers everything beneath it, and "#,##0" renders 1234567 as 1,234,567.
        Call textStream.WriteLine(" Size:          " & VB6.Format(objDirectoryContents.Size, "#,##0"))
        Call textStream.WriteLine(" Attributes:    " & objDirectoryContents.Attributes)
        ' Counts files only; subfolders are not included.
        Call textStream.WriteLine(" Objects:       " & objDirectoryContents.Files.Count)
        Call textStream.WriteLine("")

        ' Enumerate over the files and subdirectories in objDirectoryContents:
        For Each objEnumDirectories In objDirectoryContents.SubFolders()
            strTempFormat = CStr(objEnumDirectories.DateLastModified)
            strTempFormat = strTempFormat & vbTab & VB6.Format(objEnumDirectories.Size, "#,##0")
            strTempFormat = strTempFormat & vbTab & "<DIR>"
            strTempFormat = strTempFormat & vbTab & objEnumDirectories.Name
            Call textStream.WriteLine(strTempFormat)
        Next objEnumDirectories

        For Each objEnumFiles In objDirectoryContents.Files()
            strTempFormat = CStr(objEnumFiles.DateLastModified)
            strTempFormat = strTempFormat & vbTab & VB6.Format(objEnumFiles.Size, "#,##0")
            strTempFormat = strTempFormat & vbTab & objEnumFiles.Name
            Call textStream.WriteLine(strTempFormat)
        Next objEnumFiles

        Call textStream.WriteLine("")
        Call textStream.WriteLine("")
        Call textStream.WriteLine("")

        ' Only write the subdirectories if lRecursive is TRUE:
        If bRecurseSubDirectories = True Then
            ' Children are walked only after this folder's block and spacing are written, giving a
            ' depth-first listing.
            For Each objEnumDirectories In objDirectoryContents.SubFolders()
                strSubDirectory = objEnumDirectories.ParentFolder & "\" & objEnumDirectories.Name
                ' Passing True keeps recursion on for every level below.
                Call WriteDirectoryListingToFile(strSubDirectory, textStream, True)
            Next objEnumDirectories
        End If
    End Sub

#End Region

End Module
