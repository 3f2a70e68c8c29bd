' Checks that the Max Volume button sends its key 101 times, each press logging two keybd_event
' lines in order, flags 0x0 then 0x2, so 202 lines in all.
Imports System.Linq

Public Class SoundTests

    <Fact>
    Public Sub MaxVolumeSendsTheVolumeUpKey101Times()
        Dim lines() As String = ShellTests.StandInLines(
            Sub()
                Using frm As New laptopTracker.frmSoundTest
                    frm.Show()
                    CType(frm.Controls("btnMaxVolume"), Button).PerformClick()
                End Using
            End Sub)

        Assert.Equal(Enumerable.Repeat({"keybd_event key=0xAF flags=0x0", "keybd_event key=0xAF flags=0x2"}, 101).SelectMany(Function(pair) pair), lines)
    End Sub

End Class
