' Drives the LCD, keyboard, stress and video-card test windows without real input. Part reads the
' designer's non-public properties by reflection, and Raise calls a control's protected On...
' method, so the program's handlers run as they would for a real event. Tick builds on both to
' fire a named timer once. Each test shows its window, feeds it events in order and checks the
' visible result, then ends the window so its timers stop.
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports laptopTracker

Public Class TestWindowsTests

    ' The designer's controls and timers are Friend to the program.
    Private Shared Function Part(ByVal form As Form, ByVal name As String) As Object
        ' If no property has that name, GetProperty returns Nothing and GetValue then fails with
        ' NullReferenceException.
        Return form.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form, Nothing)
    End Function

    ' Raises an event the way the control itself does, through its protected On... method.
    Private Shared Sub Raise(ByVal target As Object, ByVal onEvent As String, ByVal e As EventArgs)
        ' An exception thrown by the handler arrives wrapped in a TargetInvocationException.
        target.GetType().GetMethod(onEvent, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, New Object() {e})
    End Sub

    Private Shared Sub Tick(ByVal form As Form, ByVal timer As String)
        Raise(Part(form, timer), "OnTick", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub LcdTestCyclesColoursEverySixTicksAndClosesOnClickOrKey()
        Dim lcd As New frmLCDtest()
        lcd.Show()
        For i As Integer = 1 To 5
            Tick(lcd, "Timer1")
        Next
        ' Five ticks still show the starting colour; the sixth switches to Red.
        Assert.Equal(Color.CadetBlue, lcd.BackColor)
        Tick(lcd, "Timer1")
        Assert.Equal(Color.Red, lcd.BackColor)
        For i As Integer = 1 To 6 * 7
            Tick(lcd, "Timer1")
        Next
        ' Forty-two more ticks are seven more six-tick steps, and they bring the colour back to
        ' CadetBlue.
        Assert.Equal(Color.CadetBlue, lcd.BackColor)
        Raise(lcd, "OnClick", EventArgs.Empty)
        ' A click disposes the window rather than hiding it.
        Assert.True(lcd.IsDisposed)

        lcd = New frmLCDtest()
        lcd.Show()
        ' A key press ends it the same way.
        Raise(lcd, "OnKeyDown", New KeyEventArgs(Keys.Space))
        Assert.True(lcd.IsDisposed)
    End Sub

    <Fact>
    Public Sub KeyboardTestListsPressedKeysAndTakesThemFromTheUntested()
        Dim keyboard As New frmKeyboardTest()
        keyboard.Show()
        Dim typing As Control = keyboard.Controls("txtInput")
        Dim pressed As Control = keyboard.Controls("txtMissingKeys")
        Dim untested As Control = keyboard.Controls("txtToBeTested")
        Try
            Raise(typing, "OnKeyDown", New KeyEventArgs(Keys.F1))
            ' Each key is written as its name, its code in brackets and a space, so F1 gives
            ' "F1(112) ".
            Assert.Equal("F1(112) ", pressed.Text)
            ' F1 is taken out of the untested list together with its space.
            Assert.StartsWith("ESC F2 F3 ", untested.Text)
            Assert.Contains(" F10 F11 F12 ", untested.Text)

            ' Home stands in two rows: one press clears both, End stays.
            Raise(typing, "OnKeyDown", New KeyEventArgs(Keys.Home))
            Assert.DoesNotContain("Home", untested.Text)
            Assert.Contains("End", untested.Text)

            Raise(typing, "OnKeyDown", New KeyEventArgs(Keys.A))
            ' Pressed keys pile up in the order they were typed.
            Assert.Equal("F1(112) Home(36) A(65) ", pressed.Text)
        Finally
            keyboard.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StressTestShowsCpuUsageAndRunningTime()
        Dim stress As New frmStressTest()
        stress.Show()
        Try
            Tick(stress, "Timer1")
            Dim usage As Double
            ' The CPU label must parse as a number in the current culture.
            Assert.True(Double.TryParse(stress.Controls("lblCpuUsage").Text, usage))
            ' One tick in, the running time reads "0 Days 0:0." followed by digits.
            Assert.Matches(New Regex("^0 Days 0:0\.\d+$"), stress.Controls("lblRunningTime").Text)
        Finally
            ' Closing the window stops its busy timer.
            stress.Close()
        End Try
        Assert.False(CType(Part(stress, "Timer2"), Timer).Enabled)
    End Sub

    <Fact>
    Public Sub VideoCardTestStartsItsTimersAndDrawsOnTheWindow()
        Dim video As New frmVideoCardTest()
        ' A normal window state puts the client area on screen, so the screen copy below can see
        ' it.
        video.WindowState = FormWindowState.Normal
        video.Show()
        Try
            ' Lets the window lay out and paint before the buttons are clicked.
            Application.DoEvents()
            CType(video.Controls("btnLines"), Button).PerformClick()
            CType(video.Controls("Button1"), Button).PerformClick()
            Assert.True(CType(Part(video, "tmrLines"), Timer).Enabled)
            Assert.True(CType(Part(video, "tmrCircles"), Timer).Enabled)

            Tick(video, "tmrCircles")
            Dim cpu As Double
            Assert.True(Double.TryParse(video.Controls("lblCPUusage").Text, cpu))
            Assert.Matches(New Regex("^0 Days 0:0\.\d+$"), video.Controls("lblRunningTime").Text)

            ' The ellipses all start at (1,1) and reach into the window.
            Dim shot As New Bitmap(200, 200)
            Using g As Graphics = Graphics.FromImage(shot)
                ' Copies whatever is on screen at the client origin, so anything covering the
                ' window would be counted too.
                g.CopyFromScreen(video.PointToScreen(Point.Empty), Point.Empty, shot.Size)
            End Using
            Dim drawn As Integer = 0
            For x As Integer = 0 To 199
                ' Only the lower half of the 200 by 200 copy is scanned; more than 1000 of its
                ' 20000 pixels must differ from the back colour.
                For y As Integer = 100 To 199
                    If shot.GetPixel(x, y).ToArgb() <> video.BackColor.ToArgb() Then drawn += 1
                Next
            Next
            Assert.True(drawn > 1000, drawn & " pixels drawn")
        Finally
            video.Close()
        End Try
    End Sub

End Class
