Imports System.Net.Sockets
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Web.Services

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive this box's events.
    ''' </summary>
    Public WithEvents txtSize_Y As System.Windows.Forms.TextBox
#End Region
End Class
