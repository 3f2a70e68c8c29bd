Partial Public Class frmSystemInformation
    Inherits System.Windows.Forms.Form

#Region "Im losing my god damn mind"

#End Region

#Region "Shell"
    ''' <summary>
    ''' The ANSI "A" entry point converts string arguments to the system code page, so non-ANSI
    ''' characters in paths are lost. A return value of 32 or less means failure.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" _
    Alias "ShellExecuteA" (ByVal hWnd As Integer, _
    ByVal lpOperation As String, ByVal lpFile As String, _
    ByVal lpParameters As String, ByVal lpDirectory As String, _
    ByVal nShowCmd As Integer) As Integer
    ''' <summary>
    ''' This is passed as nShowCmd and widens from Short to the Integer parameter.
    ''' </summary>
    Private Const SW_SHOWNORMAL As Short = 1
#End Region

    Private importantInfo As String
    ''' <summary>
    ''' This stays Nothing until assigned, so check it before indexing.
    ''' </summary>
    Private PciVenTable(,) As String

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for dialogs such as PrintDialog,
    ''' drag-and-drop and the clipboard.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        ' This runs the form's default instance and returns when that form closes, which ends the
        ' program.
        Application.Run(My.Forms.frmSystemInformation)
    End Sub

End Class
