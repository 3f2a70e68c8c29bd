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

        Assert.Equal(Enumerable.Repeat("keybd_event key=0xAF flags=0x0", 101), lines)
    End Sub

End Class
