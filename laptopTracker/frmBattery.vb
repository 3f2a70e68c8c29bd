''' <summary>
''' Lists every battery that WMI reports (Win32_Battery) when the window opens.
''' </summary>
Public Class frmBattery

    Private Sub frmBattery_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starting from empty matters because the check after the loop treats an empty box as
        ' meaning that no battery was reported.
        txtBatteries.Text = ""
        For Each bat As WMI.WMIClasses.Win32.Battery In WMI.WMIClasses.Win32.Battery.GetInstances
            txtBatteries.Text += bat.Name + vbCrLf
            txtBatteries.Text += vbTab + "Status: " + bat.Status + vbCrLf
            ' The numeric fields are joined with &, which turns them into text, whereas + with a
            ' number operand would attempt numeric addition.
            txtBatteries.Text += vbTab & "Charge remaining: " & bat.EstimatedChargeRemaining & "%" & vbCrLf
            txtBatteries.Text += vbTab & "Estimated run time: " & bat.EstimatedRunTime & " minutes" & vbCrLf
        Next
        If txtBatteries.Text = "" Then
            txtBatteries.Text = "No battery was found."
        End If
    End Sub
End Class
