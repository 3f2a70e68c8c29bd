''' <summary>
''' Steps the form's background through a cycle of eight solid colors on a timer, so a display can
''' be checked colour by colour; a click or any key press closes the form.
''' </summary>
Public Class frmLCDtest
    Public count As Integer
    Public colorCount As Integer
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        count += 1
        ' count must reach 6 before it wraps, so the colour changes once every six timer ticks.
        If count > 5 Then
            count = 0
            colorCount += 1

            If colorCount = 1 Then Me.BackColor = Color.Red
            If colorCount = 2 Then Me.BackColor = Color.Blue
            If colorCount = 3 Then Me.BackColor = Color.Lime
            If colorCount = 4 Then Me.BackColor = Color.White
            If colorCount = 5 Then Me.BackColor = Color.Black
            If colorCount = 6 Then Me.BackColor = Color.LightGray
            If colorCount = 7 Then Me.BackColor = Color.DarkGray
            ' The eighth colour resets colorCount to 0, so the next change starts again at red.
            If colorCount = 8 Then
                Me.BackColor = Color.CadetBlue
                colorCount = 0
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clicking anywhere on the form or pressing any key ends the test.
    ''' </summary>
    Private Sub frmLCDtest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Close()
    End Sub

    Private Sub frmLCDtest_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Me.Close()
    End Sub

    Private Sub frmLCDtest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
