<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TestsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GetSystemInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LCDDeadPixelTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SoundTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InternetCheckerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewComputerStressTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KeyboardTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VideoCardTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BatteryTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnGetInfo = New System.Windows.Forms.Button
        Me.btnRemoteAssistance = New System.Windows.Forms.Button
        Me.btnViewTests = New System.Windows.Forms.Button
        Me.btnMonitorTest = New System.Windows.Forms.Button
        Me.btnSoundTest = New System.Windows.Forms.Button
        Me.btnInternetTest = New System.Windows.Forms.Button
        Me.btnStressTest = New System.Windows.Forms.Button
        Me.btnKeyboardTest = New System.Windows.Forms.Button
        Me.btnVideoCardTest = New System.Windows.Forms.Button
        Me.btnBatteryTest = New System.Windows.Forms.Button
        Me.btnGetInfoBig = New System.Windows.Forms.Button
        Me.btnRemoteAssBig = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.TestsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(704, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Text = "&Print"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'TestsToolStripMenuItem
        '
        Me.TestsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetSystemInformationToolStripMenuItem, Me.LCDDeadPixelTestToolStripMenuItem, Me.SoundTestToolStripMenuItem, Me.InternetCheckerToolStripMenuItem, Me.NewComputerStressTestToolStripMenuItem, Me.KeyboardTestToolStripMenuItem, Me.VideoCardTestToolStripMenuItem, Me.BatteryTestToolStripMenuItem})
        Me.TestsToolStripMenuItem.Name = "TestsToolStripMenuItem"
        Me.TestsToolStripMenuItem.Text = "&Tests"
        '
        'GetSystemInformationToolStripMenuItem
        '
        Me.GetSystemInformationToolStripMenuItem.Name = "GetSystemInformationToolStripMenuItem"
        Me.GetSystemInformationToolStripMenuItem.Text = "Get System Information"
        '
        'LCDDeadPixelTestToolStripMenuItem
        '
        Me.LCDDeadPixelTestToolStripMenuItem.Name = "LCDDeadPixelTestToolStripMenuItem"
        Me.LCDDeadPixelTestToolStripMenuItem.Text = "LCD Dead Pixel Test"
        '
        'SoundTestToolStripMenuItem
        '
        Me.SoundTestToolStripMenuItem.Name = "SoundTestToolStripMenuItem"
        Me.SoundTestToolStripMenuItem.Text = "Sound Test"
        '
        'InternetCheckerToolStripMenuItem
        '
        Me.InternetCheckerToolStripMenuItem.Name = "InternetCheckerToolStripMenuItem"
        Me.InternetCheckerToolStripMenuItem.Text = "Internet Checker"
        '
        'NewComputerStressTestToolStripMenuItem
        '
        Me.NewComputerStressTestToolStripMenuItem.Name = "NewComputerStressTestToolStripMenuItem"
        Me.NewComputerStressTestToolStripMenuItem.Text = "New Computer Stress Test"
        '
        'KeyboardTestToolStripMenuItem
        '
        Me.KeyboardTestToolStripMenuItem.Name = "KeyboardTestToolStripMenuItem"
        Me.KeyboardTestToolStripMenuItem.Text = "Keyboard Test"
        '
        'VideoCardTestToolStripMenuItem
        '
        Me.VideoCardTestToolStripMenuItem.Name = "VideoCardTestToolStripMenuItem"
        Me.VideoCardTestToolStripMenuItem.Text = "Video Card Test"
        '
        'BatteryTestToolStripMenuItem
        '
        Me.BatteryTestToolStripMenuItem.Name = "BatteryTestToolStripMenuItem"
        Me.BatteryTestToolStripMenuItem.Text = "Battery Test"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewHelpToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'ViewHelpToolStripMenuItem
        '
        Me.ViewHelpToolStripMenuItem.Name = "ViewHelpToolStripMenuItem"
        Me.ViewHelpToolStripMenuItem.Text = "View Help"
        '
        'btnGetInfo
        '
        Me.btnGetInfo.Location = New System.Drawing.Point(12, 32)
        Me.btnGetInfo.Name = "btnGetInfo"
        Me.btnGetInfo.Size = New System.Drawing.Size(150, 23)
        Me.btnGetInfo.TabIndex = 1
        Me.btnGetInfo.Text = "Get Info"
        Me.btnGetInfo.UseVisualStyleBackColor = True
        '
        'btnRemoteAssistance
        '
        Me.btnRemoteAssistance.Location = New System.Drawing.Point(168, 32)
        Me.btnRemoteAssistance.Name = "btnRemoteAssistance"
        Me.btnRemoteAssistance.Size = New System.Drawing.Size(150, 23)
        Me.btnRemoteAssistance.TabIndex = 2
        Me.btnRemoteAssistance.Text = "Remote Assistance"
        Me.btnRemoteAssistance.UseVisualStyleBackColor = True
        '
        'btnViewTests
        '
        Me.btnViewTests.Location = New System.Drawing.Point(12, 66)
        Me.btnViewTests.Name = "btnViewTests"
        Me.btnViewTests.Size = New System.Drawing.Size(150, 35)
        Me.btnViewTests.TabIndex = 3
        Me.btnViewTests.Text = "View Tests"
        Me.btnViewTests.UseVisualStyleBackColor = True
        Me.btnViewTests.Visible = False
        '
        'btnMonitorTest
        '
        Me.btnMonitorTest.Location = New System.Drawing.Point(12, 66)
        Me.btnMonitorTest.Name = "btnMonitorTest"
        Me.btnMonitorTest.Size = New System.Drawing.Size(150, 35)
        Me.btnMonitorTest.TabIndex = 4
        Me.btnMonitorTest.Text = "LCD Dead Pixel Test"
        Me.btnMonitorTest.UseVisualStyleBackColor = True
        '
        'btnSoundTest
        '
        Me.btnSoundTest.Location = New System.Drawing.Point(12, 107)
        Me.btnSoundTest.Name = "btnSoundTest"
        Me.btnSoundTest.Size = New System.Drawing.Size(150, 35)
        Me.btnSoundTest.TabIndex = 5
        Me.btnSoundTest.Text = "Sound Test"
        Me.btnSoundTest.UseVisualStyleBackColor = True
        '
        'btnInternetTest
        '
        Me.btnInternetTest.Location = New System.Drawing.Point(12, 148)
        Me.btnInternetTest.Name = "btnInternetTest"
        Me.btnInternetTest.Size = New System.Drawing.Size(150, 35)
        Me.btnInternetTest.TabIndex = 6
        Me.btnInternetTest.Text = "Internet Checker"
        Me.btnInternetTest.UseVisualStyleBackColor = True
        '
        'btnStressTest
        '
        Me.btnStressTest.Location = New System.Drawing.Point(12, 189)
        Me.btnStressTest.Name = "btnStressTest"
        Me.btnStressTest.Size = New System.Drawing.Size(150, 35)
        Me.btnStressTest.TabIndex = 7
        Me.btnStressTest.Text = "New Computer Stress Test"
        Me.btnStressTest.UseVisualStyleBackColor = True
        '
        'btnKeyboardTest
        '
        Me.btnKeyboardTest.Location = New System.Drawing.Point(12, 230)
        Me.btnKeyboardTest.Name = "btnKeyboardTest"
        Me.btnKeyboardTest.Size = New System.Drawing.Size(150, 35)
        Me.btnKeyboardTest.TabIndex = 8
        Me.btnKeyboardTest.Text = "Keyboard Test"
        Me.btnKeyboardTest.UseVisualStyleBackColor = True
        '
        'btnVideoCardTest
        '
        Me.btnVideoCardTest.Location = New System.Drawing.Point(12, 271)
        Me.btnVideoCardTest.Name = "btnVideoCardTest"
        Me.btnVideoCardTest.Size = New System.Drawing.Size(150, 35)
        Me.btnVideoCardTest.TabIndex = 9
        Me.btnVideoCardTest.Text = "Video Card Test"
        Me.btnVideoCardTest.UseVisualStyleBackColor = True
        '
        'btnBatteryTest
        '
        Me.btnBatteryTest.Location = New System.Drawing.Point(12, 312)
        Me.btnBatteryTest.Name = "btnBatteryTest"
        Me.btnBatteryTest.Size = New System.Drawing.Size(150, 35)
        Me.btnBatteryTest.TabIndex = 10
        Me.btnBatteryTest.Text = "Battery Test"
        Me.btnBatteryTest.UseVisualStyleBackColor = True
        '
        'btnGetInfoBig
        '
        Me.btnGetInfoBig.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold)
        Me.btnGetInfoBig.Location = New System.Drawing.Point(230, 150)
        Me.btnGetInfoBig.Name = "btnGetInfoBig"
        Me.btnGetInfoBig.Size = New System.Drawing.Size(400, 80)
        Me.btnGetInfoBig.TabIndex = 11
        Me.btnGetInfoBig.Text = "Get System Information"
        Me.btnGetInfoBig.UseVisualStyleBackColor = True
        '
        'btnRemoteAssBig
        '
        Me.btnRemoteAssBig.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold)
        Me.btnRemoteAssBig.Location = New System.Drawing.Point(230, 260)
        Me.btnRemoteAssBig.Name = "btnRemoteAssBig"
        Me.btnRemoteAssBig.Size = New System.Drawing.Size(400, 80)
        Me.btnRemoteAssBig.TabIndex = 12
        Me.btnRemoteAssBig.Text = "Remote Assistance"
        Me.btnRemoteAssBig.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(324, 32)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(368, 23)
        Me.ProgressBar1.TabIndex = 13
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(168, 66)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(524, 452)
        Me.TextBox1.TabIndex = 14
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'frmSystemInformation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(704, 530)
        Me.Controls.Add(Me.btnGetInfoBig)
        Me.Controls.Add(Me.btnRemoteAssBig)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.btnGetInfo)
        Me.Controls.Add(Me.btnRemoteAssistance)
        Me.Controls.Add(Me.btnViewTests)
        Me.Controls.Add(Me.btnMonitorTest)
        Me.Controls.Add(Me.btnSoundTest)
        Me.Controls.Add(Me.btnInternetTest)
        Me.Controls.Add(Me.btnStressTest)
        Me.Controls.Add(Me.btnKeyboardTest)
        Me.Controls.Add(Me.btnVideoCardTest)
        Me.Controls.Add(Me.btnBatteryTest)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmSystemInformation"
        Me.Text = "System Information"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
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
