' Maps a path to a universal name through a UniversalPath helper, returning the input unchanged
' when the helper yields nothing.
#Region "Imports"

Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility.Data
Imports System
Imports System.Drawing
Imports System.Drawing.Imaging
Imports CosmosInterface
Imports CustomFormControls
Imports ReconInterface.ScanControl
Imports ReconInterface.ProcessLine
Imports System.Windows.Forms
Imports System.Web.Mail
Imports Microsoft.VisualBasic
Imports ReconInterface.ImportBordereaux
Imports ReconInterface.SearchCommon
Imports CookComputing.XmlRpc
Imports ColorProgressBar.CProgressBar

#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private Function UniversalPath(ByRef sInput As String) As String
        Dim oUniversalPath As New UniversalPath

        Dim sUniversalPath, sDrive, sPath As String
        sDrive = ""
        sPath = ""

        ' Only sUniversalPath is read after this call; sDrive and sPath are not used by this
        ' method.
        oUniversalPath.GetUniversalName(sInput, sUniversalPath, sDrive, sPath)
        ' An empty result, or Nothing (which VB compares as equal to ""), falls back to the
        ' original input.
        If sUniversalPath = "" Then sUniversalPath = sInput
        UniversalPath = sUniversalPath
    End Function

End Class
