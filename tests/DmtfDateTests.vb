Imports WMI.WMIClasses.Win32

Public Class DmtfDateTests

    <Fact>
    Public Sub ConvertsDmtfDatesWithAndWithoutOffsetAndRefusesMalformedOnes()
        Dim noon As New DateTime(2024, 3, 5, 12, 30, 45)
        Dim localOffset As Integer = CInt(System.TimeZone.CurrentTimeZone.GetUtcOffset(noon).TotalMinutes)

        ' "***" carries no offset: the date comes back as written.
        Assert.Equal(noon.AddTicks(1234560), BaseBoard.ToDateTime("20240305123045.123456+***"))
        ' A written offset is moved to this machine's offset.
        Assert.Equal(noon.AddMinutes(localOffset - 60), BaseBoard.ToDateTime("20240305123045.000000+060"))
        ' The round trip through this machine's own offset gives the same moment back.
        Assert.Equal(noon, BaseBoard.ToDateTime(BaseBoard.ToDmtfDateTime(noon)))
        ' A fraction of a second is written in microseconds and comes back whole.
        Assert.Equal(noon.AddTicks(1234560), COMClass.ToDateTime(COMClass.ToDmtfDateTime(noon.AddTicks(1234560))))
        ' The microseconds are cut, not rounded: just under a whole second stays .999999.
        Assert.StartsWith("20240305123045.999999", LogonSession.ToDmtfDateTime(noon.AddTicks(9999999)))

        Assert.Throws(Of ArgumentOutOfRangeException)(Function() BaseBoard.ToDateTime("2024-03-05 12:30"))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() BaseBoard.ToDateTime("2024AB05123045.000000+060"))
    End Sub

End Class
