''' <summary>
''' Pings the host named by the InternetTestHost setting when the window opens, and again on Check,
''' and shows whether it answered.
''' </summary>
Public Class frmInternetTest

    Private Sub frmInternetTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnCheck_Click(sender, e)
    End Sub

    Private Sub btnCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheck.Click
        Dim host As String = My.Settings.InternetTestHost
        lblHost.Text = "Pinging " & host
        Try
            If My.Computer.Network.Ping(host) Then
                lblResult.Text = host & " answered."
            Else
                lblResult.Text = host & " did not answer."
            End If
        Catch ex As Exception
            ' A host that does not resolve throws instead of returning False.
            lblResult.Text = host & " did not answer: " & ex.Message
        End Try
    End Sub
End Class
