Public Class InternetTestTests

    ' My.Settings is Friend to the program, so the host is set through its settings object by name,
    ' as laptopTracker.exe.config would set it.
    Private Shared Sub SetHost(ByVal host As String)
        Dim settingsType As Type = GetType(laptopTracker.frmInternetTest).Assembly.GetType("laptopTracker.My.MySettings")
        Dim settings As Object = settingsType.GetProperty("Default").GetValue(Nothing, Nothing)
        settingsType.GetProperty("Item").SetValue(settings, host, New Object() {"InternetTestHost"})
    End Sub

    Private Shared Function ResultOfOpening(ByVal host As String) As String
        SetHost(host)
        Using frm As New laptopTracker.frmInternetTest
            frm.Show()
            Return frm.Controls("lblResult").Text
        End Using
    End Function

    <Fact>
    Public Sub ShowsWhetherTheConfiguredHostAnswered()
        Assert.Equal("127.0.0.1 answered.", ResultOfOpening("127.0.0.1"))

        Assert.StartsWith("no-such-host.invalid did not answer", ResultOfOpening("no-such-host.invalid"))
    End Sub

End Class
