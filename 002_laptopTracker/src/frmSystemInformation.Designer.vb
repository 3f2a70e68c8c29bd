Partial Class frmSystemInformation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnGetInfo As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetSystemInformationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LCDDeadPixelTestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SoundTestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InternetCheckerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewComputerStressTestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeyboardTestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VideoCardTestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BatteryTestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRemoteAssistance As System.Windows.Forms.Button
    Friend WithEvents btnGetInfoBig As System.Windows.Forms.Button
    Friend WithEvents btnRemoteAssBig As System.Windows.Forms.Button
    Friend WithEvents btnMonitorTest As System.Windows.Forms.Button
    Friend WithEvents btnSoundTest As System.Windows.Forms.Button
    Friend WithEvents btnInternetTest As System.Windows.Forms.Button
    Friend WithEvents btnStressTest As System.Windows.Forms.Button
    Friend WithEvents btnKeyboardTest As System.Windows.Forms.Button
    Friend WithEvents btnVideoCardTest As System.Windows.Forms.Button
    Friend WithEvents btnBatteryTest As System.Windows.Forms.Button
    Friend WithEvents btnViewTests As System.Windows.Forms.Button
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewHelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
End Class
