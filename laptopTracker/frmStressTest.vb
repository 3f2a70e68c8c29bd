' Puts load on the CPU and reports it: Timer2 runs a million-step arithmetic loop on the UI thread
' each tick, while Timer1 shows total processor usage from a performance counter and the time
' since the form loaded. The counter is disposed when the form closes.
Imports System.Management
Imports System.Diagnostics

Public Class frmStressTest
    Dim myCounter As New PerformanceCounter
    Dim testStartTime As System.DateTime


    Private Sub frmStressTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Show()
        testStartTime = Now
    End Sub

    Private Sub frmStressTest_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        myCounter.Dispose()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Get the CPU usage.
        myCounter.CategoryName = "Processor"
        myCounter.CounterName = "% Processor Time"
        myCounter.InstanceName = "_Total"
        ' NextValue is computed against the previous sample, so the first tick usually shows 0.
        lblCpuUsage.Text = myCounter.NextValue
        ' For 1 day, 2 hours, 5 minutes and 7 seconds elapsed this shows "1 Days 2:5.7"; no field
        ' is zero-padded.
        lblRunningTime.Text = CStr((Now - testStartTime).Days) & " Days " & CStr((Now - testStartTime).Hours) & _
                            ":" & CStr((Now - testStartTime).Minutes) & "." & (Now - testStartTime).Seconds
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim total As Double
        Dim count As Integer
        Dim i As Long
        Dim k As Integer
        k = 1
        Application.DoEvents()
        total = 500
        ' The result is never read; the loop's only effect is the CPU time it takes on the UI
        ' thread.
        For i = 1 To 1000000
            total = total / 7 + i
            total = total * 3 + i
        Next i
    End Sub
End Class
