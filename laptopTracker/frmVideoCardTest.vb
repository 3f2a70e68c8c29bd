' Stresses drawing on the form: the Lines and Circles buttons each start a timer whose tick draws
' thousands of randomly coloured shapes straight onto the window through one Graphics object made
' from the form handle in Load. Each tick also refreshes the CPU usage and elapsed-time labels
' from a shared performance counter and the start time set in Load. Both timers may run at once,
' and neither stops until the form closes, which disables them before disposing the Graphics and
' the counter.
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Diagnostics

Public Class frmVideoCardTest

    Public Declare Function BitBlt Lib "gdi32" Alias "BitBlt" (ByVal hDestDC As Long, ByVal X As Long, ByVal Y As Long, ByVal nWidth As Long, ByVal nHeight As Long, ByVal hSrcDC As Long, ByVal xSrc As Long, ByVal ySrc As Long, ByVal dwRop As Long) As Long

    Dim gr As Graphics
    Dim ImageList1(100) As Image
    Dim myCounter As New PerformanceCounter
    Dim testStartTime As System.DateTime

    Private Sub frmVideoCardTest_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DoubleBuffered = True
        ' Every tick draws through this one object, so it must exist before either timer is
        ' enabled.
        gr = Graphics.FromHwnd(Handle)

        ' Copies a 20 by 20 pixel block from the screen origin onto the form at (10, 10).
        gr.CopyFromScreen(0, 0, 10, 10, New Size(20, 20))

        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)

        gr.CompositingQuality = Drawing2D.CompositingQuality.Default
        gr.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        gr.SmoothingMode = Drawing2D.SmoothingMode.Default

        testStartTime = Now
    End Sub

    Private Sub frmVideoCardTest_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Timers are stopped before gr is disposed so that no later tick draws with a disposed
        ' object.
        tmrLines.Enabled = False
        tmrCircles.Enabled = False
        If gr IsNot Nothing Then
            gr.Dispose()
            gr = Nothing
        End If
        myCounter.Dispose()
    End Sub

    Private Sub btnLines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLines.Click
        tmrLines.Enabled = True
    End Sub

    Private Sub tmrLines_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLines.Tick
        Dim pnX As Integer
        Dim pnY As Integer
        Dim R As Integer
        Dim G As Integer
        Dim B As Integer
        Dim s As Short
        Dim i, j As Short
        Dim k As Short

        ' Get the CPU usage.
        myCounter.CategoryName = "Processor"
        myCounter.CounterName = "% Processor Time"
        myCounter.InstanceName = "_Total"
        lblCPUusage.Text = myCounter.NextValue
        lblRunningTime.Text = CStr((Now - testStartTime).Days) & " Days " & CStr((Now - testStartTime).Hours) & _
                            ":" & CStr((Now - testStartTime).Minutes) & "." & (Now - testStartTime).Seconds

        'dissapears after screen movement so must be redone
        For s = 1 To 10 Step 1
            ' 10 × 150 × 150 gives 225,000 lines per tick, all starting at (1, 1).
            For i = 1 To 150 Step 1
                For j = 1 To 150 Step 1
                    ' Rnd is in [0, 1), so the end point falls in 1..Width; with Width 800 and Rnd
                    ' 0.5 it is 401. Each colour channel below falls in 1..253.
                    pnX = Int(Rnd() * Width) + 1 'random screen width
                    pnY = Int(Rnd() * Height) + 1 'random screen height
                    R = Int(Rnd() * 253) + 1 'random RGB color
                    G = Int(Rnd() * 253) + 1
                    B = Int(Rnd() * 253) + 1
                    ' Using disposes each pen right after its single line is drawn.
                    Using linePen As New Pen(Color.FromArgb(R, G, B))
                        gr.DrawLine(linePen, 1, 1, pnX, pnY)
                    End Using
                Next j
            Next i
        Next s
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        tmrCircles.Enabled = True
    End Sub

    Private Sub tmrCircles_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCircles.Tick
        Dim pnX As Integer
        Dim pnY As Integer
        Dim R As Integer
        Dim G As Integer
        Dim B As Integer
        Dim s As Short
        Dim i, j As Short
        Dim k As Short

        ' Get the CPU usage.
        myCounter.CategoryName = "Processor"
        myCounter.CounterName = "% Processor Time"
        myCounter.InstanceName = "_Total"
        lblCPUusage.Text = myCounter.NextValue
        lblRunningTime.Text = CStr((Now - testStartTime).Days) & " Days " & CStr((Now - testStartTime).Hours) & _
                            ":" & CStr((Now - testStartTime).Minutes) & "." & (Now - testStartTime).Seconds

        'dissapears after screen movement so must be redone
        For s = 1 To 10 Step 1
            ' 10 × 15 × 30 gives 4,500 ellipses per tick.
            For i = 1 To 15 Step 1
                For j = 1 To 30 Step 1
                    pnX = Int(Rnd() * Width) + 1 'random screen width
                    pnY = Int(Rnd() * Height) + 1 'random screen height
                    R = Int(Rnd() * 253) + 1 'random RGB color
                    G = Int(Rnd() * 253) + 1
                    B = Int(Rnd() * 253) + 1
                    Using circlePen As New Pen(Color.FromArgb(R, G, B))
                        ' Every bounding box starts at (1, 1) with width pnX and height pnY, so
                        ' all ellipses share that top-left corner and grow toward the
                        ' bottom-right.
                        gr.DrawEllipse(circlePen, 1, 1, pnX, pnY)
                    End Using
                Next j
            Next i
        Next s
    End Sub

End Class
