''' <summary>
''' Clicks the main window's help item and remote-assistance button and checks that each asks
''' ShellExecuteA to open the expected target, judged by the lines the Win32 calls log to the file
''' named by WIN32_STAND_IN_LOG. StandInLines points that variable at a fresh temp file around a job
''' and returns its lines. MainWindowLines builds on it by showing the main window and pumping
''' messages before handing the form to the job. SoundTests reuses StandInLines.
''' </summary>
Public Class ShellTests

    ' Runs a job with the Windows stand-ins (stubs/win32) writing to a log file of its own, and
    ' returns the lines they wrote, one for each call.
    Friend Shared Function StandInLines(ByVal job As Action) As String()
        Dim log As String = Path.Combine(Path.GetTempPath(), "win32-stand-in-tests.log")
        Dim previous As String = Environment.GetEnvironmentVariable("WIN32_STAND_IN_LOG")
        ' Deleting first keeps lines from an earlier run out of the result, since the log name is
        ' fixed.
        File.Delete(log)
        Environment.SetEnvironmentVariable("WIN32_STAND_IN_LOG", log)
        Try
            job()
            ' No file means no call was logged, so an empty array comes back instead of a read
            ' failure.
            Return If(File.Exists(log), File.ReadAllLines(log), New String() {})
        Finally
            Environment.SetEnvironmentVariable("WIN32_STAND_IN_LOG", previous)
            File.Delete(log)
        End Try
    End Function

    Private Shared Function MainWindowLines(ByVal job As Action(Of laptopTracker.frmSystemInformation)) As String()
        Return StandInLines(
            Sub()
                Using frm As New laptopTracker.frmSystemInformation
                    frm.Show()
                    ' Handles the messages queued by Show before the job acts on the form.
                    Application.DoEvents()
                    job(frm)
                End Using
            End Sub)
    End Function

    <Fact>
    Public Sub ViewHelpAsksTheShellToOpenTheHelpFileBesideTheProgram()
        Dim lines() As String = MainWindowLines(
            Sub(frm)
                Dim help As ToolStripMenuItem = CType(frm.MainMenuStrip.Items("HelpToolStripMenuItem"), ToolStripMenuItem)
                help.DropDownItems("ViewHelpToolStripMenuItem").PerformClick()
            End Sub)

        ' Expects one call: an empty verb, show=1, and the help file joined to StartupPath with a
        ' backslash.
        Assert.Equal({"ShellExecuteA verb="""" file=""" & Application.StartupPath & "\system-information.chm"" show=1"}, lines)
    End Sub

    <Fact>
    Public Sub RemoteAssistanceAsksTheShellToOpenTheSite()
        Dim lines() As String = MainWindowLines(
            Sub(frm) CType(frm.Controls("btnRemoteAssistance"), Button).PerformClick())

        Assert.Equal({"ShellExecuteA verb="""" file=""http://www.ElsavexComputers.com"" show=1"}, lines)
    End Sub

End Class
