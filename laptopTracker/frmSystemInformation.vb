Partial Public Class frmSystemInformation
    Inherits System.Windows.Forms.Form

#Region "Im losing my god damn mind"
    ''' <summary>
    ''' Adds one drive to the report's detail: its root and type, and its label and sizes when it is ready.
    ''' </summary>
    Sub lstDrives(ByVal letter As String)
        Dim drive As New System.IO.DriveInfo(letter)
        TextBox1.Text += "   Drive: " + drive.Name + vbCrLf
        TextBox1.Text += vbTab + "Type: " + drive.DriveType.ToString + vbCrLf
        If drive.IsReady Then
            TextBox1.Text += vbTab + "Volume Label: " + drive.VolumeLabel + vbCrLf
            TextBox1.Text += vbTab + "Size: " & drive.TotalSize \ 1024 \ 1024 \ 1024 & " gb" + vbCrLf
            TextBox1.Text += vbTab + "Free Space: " & drive.TotalFreeSpace \ 1024 \ 1024 \ 1024 & " gb" + vbCrLf
        End If
    End Sub

    ''' <summary>
    ''' The text between startText and endText in source, or "" when either is missing.
    ''' </summary>
    Function findString(ByVal startText As String, ByVal endText As String, ByVal source As String) As String
        If source Is Nothing Then Return ""
        Dim startPos As Integer = source.IndexOf(startText)
        If startPos < 0 Then Return ""
        startPos += startText.Length
        Dim endPos As Integer = source.IndexOf(endText, startPos)
        If endPos < 0 Then Return ""
        Return source.Substring(startPos, endPos - startPos)
    End Function

    ''' <summary>
    ''' The description of a PCI device code, from pci-devices.txt beside the program (code, tab,
    ''' description a line), or "" for a code it doesn't hold.
    ''' </summary>
    Function findInfo(ByVal code As String) As String
        If PciVenTable Is Nothing Then
            Dim lines() As String = System.IO.File.ReadAllLines(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pci-devices.txt"))
            ReDim PciVenTable(lines.Length - 1, 1)
            For i As Integer = 0 To lines.Length - 1
                Dim fields() As String = lines(i).Split(New Char() {ControlChars.Tab}, 2)
                PciVenTable(i, 0) = fields(0)
                PciVenTable(i, 1) = fields(fields.Length - 1)
            Next
        End If
        For i As Integer = 0 To PciVenTable.GetUpperBound(0)
            If PciVenTable(i, 0) = code Then Return PciVenTable(i, 1)
        Next
        Return ""
    End Function

    Private Sub btnRemoteAssistance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoteAssistance.Click
        ' Opens the remote PC repair site that the report names.
        Call ShellExecute(Me.Handle.ToInt32, "", "http://www.ElsavexComputers.com", "", "", SW_SHOWNORMAL)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps the end of the growing report in view.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        TextBox1.SelectionStart = TextBox1.Text.Length
        TextBox1.ScrollToCaret()
    End Sub

    ''' <summary>
    ''' Prints the report a line at a time. readyPrint skips the lines before position, which were
    ''' printed on earlier pages, and asks for another page when a line doesn't fit.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Mono places printed text in points rather than in the page's hundredths of an inch, and
        ' keeps one Graphics for every page.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then e.Graphics.Transform = New Drawing2D.Matrix(0.72F, 0, 0, 0.72F, 0, 0)
        Dim lines() As String = TextBox1.Lines
        For i As Integer = 0 To lines.Length - 1
            readyPrint(sender, e, position, i, 0, mainPrintFont, lines(i))
        Next
    End Sub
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
