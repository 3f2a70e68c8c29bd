''' <summary>
''' Tests for frmBattery, run on a repository file written for each test. TextOfOpening uses
''' MainWindowTests.WithRepository so that WMI_REPOSITORY names that file while the form exists. It
''' shows the form and reads the txtBatteries text before the Using block disposes the form. One
''' test gives a single Win32_Battery instance and expects its name, status, charge percent and run
''' time in minutes to appear in the text. The other test gives an empty repository and expects the
''' no-battery message as the whole text.
''' </summary>
Public Class BatteryTests

    Private Shared Function TextOfOpening(ByVal repository As String) As String
        Dim text As String = Nothing
        MainWindowTests.WithRepository(repository,
            Sub()
                Using frm As New laptopTracker.frmBattery
                    frm.Show()
                    text = frm.Controls("txtBatteries").Text
                End Using
            End Sub)
        Return text
    End Function

    <Fact>
    Public Sub ListsEachBatteryWithItsChargeAndRunTime()
        Dim text As String = TextOfOpening(
            "<repository>" &
            "<class name=""Win32_Battery"" keys=""DeviceID"" />" &
            "<instance class=""Win32_Battery"">" &
            "<property name=""DeviceID"" type=""string"">1</property>" &
            "<property name=""Name"" type=""string"">Primary Battery</property>" &
            "<property name=""Status"" type=""string"">OK</property>" &
            "<property name=""EstimatedChargeRemaining"" type=""uint16"">87</property>" &
            "<property name=""EstimatedRunTime"" type=""uint32"">143</property>" &
            "</instance>" &
            "</repository>")

        Assert.Contains("Primary Battery", text)
        Assert.Contains("Status: OK", text)
        Assert.Contains("Charge remaining: 87%", text)
        Assert.Contains("Estimated run time: 143 minutes", text)
    End Sub

    <Fact>
    Public Sub SaysSoWhenNoBatteryIsFound()
        Assert.Equal("No battery was found.", TextOfOpening("<repository />"))
    End Sub

End Class
