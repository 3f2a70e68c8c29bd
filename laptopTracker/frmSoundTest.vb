''' <summary>
''' Runs sound checks from button clicks: one handler sends repeated key presses through the user32
''' keybd_event call, one plays the system beep, one opens sndvol32.exe from the Windows system
''' folder, and the test button raises the first two in that order.
''' </summary>
Public Class frmSoundTest
    Const KEYEVENTF_KEYUP As Long = &H2

    Private Declare Sub keybd_event Lib "user32" Alias "keybd_event" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)

    Private Sub btnMaxVolume_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaxVolume.Click
        Dim i As Integer
        ' Runs 101 times, 0 through 100; each pass sends a key-down and then a key-up for the same
        ' key.
        For i = 0 To 100 Step 1
            keybd_event(&HAF, 0, 0, 0)
            keybd_event(&HAF, 0, KEYEVENTF_KEYUP, 0)
            Application.DoEvents()
        Next
    End Sub

    Private Sub btnBeep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBeep.Click
        Beep()
    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        btnMaxVolume.PerformClick()
        btnBeep.PerformClick()
    End Sub

    Private Sub btnWave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWave.Click
        Shell(Environment.ExpandEnvironmentVariables("%windir%\system32") & "\sndvol32.exe", AppWinStyle.NormalFocus)

    End Sub
End Class
