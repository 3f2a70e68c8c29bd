''' <summary>
''' Tracks which keyboard keys have been pressed while typing in the input box. Each key-down there
''' looks up the key code in a fixed table of 64 keys, counts the press and logs the key's name and
''' code. It then rebuilds the list of table keys that have never been pressed.
''' </summary>
Public Class frmKeyboardTest

    ''' <summary>
    ''' Each row holds the key code, the display name and a press count, all stored as text, with
    ''' every count starting at "0".
    ''' </summary>
    Dim KeyTable(,) As String = {{27, "ESC", 0}, {112, "F1", 0}, {113, "F2", 0}, {114, "F3", 0}, {115, "F4", 0}, _
    {116, "F5", 0}, {117, "F6", 0}, {118, "F7", 0}, {119, "F8", 0}, {120, "F9", 0}, {121, "F10", 0}, {122, "F11", 0}, {123, "F12", 0}, {145, "Scroll Lock", 0}, {19, "Pause", 0}, {45, "Insert", 0}, {36, "Home", 0}, {33, "Page Up", 0}, {46, "Delete", 0}, {35, "End", 0}, {34, "Page Down", 0}, {144, "Num Lock", 0}, {111, "/", 0}, {8, "Backspace", 0}, {106, "*", 0}, {109, "-", 0}, {107, "+", 0}, {13, "Enter", 0}, {36, "Home", 0}, {35, "End", 0}, {37, "Left Arrow", 0}, {39, "Right Arrow", 0}, {38, "Up Arrow", 0}, {40, "Down Arrow", 0}, {16, "Shift", 0}, {17, "Ctrl", 0}, {18, "Alt", 0}, {32, "Space", 0}, {189, "-", 0}, {187, "+", 0}, {219, "[", 0}, {221, "]", 0}, {220, "\", 0}, {186, ";", 0}, {222, "'", 0}, {188, ",", 0}, {190, ".", 0}, {191, "/", 0}, {92, "Right Windows Key", 0}, {91, "Left Windows Key", 0}, {93, "Properties Key", 0}, {192, "~", 0}, {103, "Num 7", 0}, {104, "Num 8", 0}, {105, "Num 9", 0}, {100, "Num 4", 0}, {101, "Num 5", 0}, {102, "Num 6", 0}, {97, "Num 1", 0}, {98, "Num 2", 0}, {99, "Num 3", 0}, {96, "Num 0", 0}, {110, "Num .", 0}, {20, "Caps Lock", 0}}

    Private Sub frmKeyboardTest_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        txtMissingKeys.Text &= e.KeyValue
    End Sub

    Private Function getKeyName(ByVal number As Long) As String
        ' A code that is not in the table falls back to the character with that code, so 65 gives
        ' "A".
        Dim theKey As String = CStr(Convert.ToChar(number))

        ' The loop does not stop at the first match, so a code listed twice, such as 36 for Home,
        ' increments both rows, and the last matching row's name is returned.
        For i As Integer = 0 To 63
            If number = KeyTable(i, 0) Then
                KeyTable(i, 2) += 1
                theKey = KeyTable(i, 1)
            End If
        Next

        Return theKey
    End Function

    Private Sub txtInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInput.KeyDown

        ' Pressing Home, for example, appends "Home(36) ", and getKeyName also counts the press
        ' here.
        txtMissingKeys.Text = txtMissingKeys.Text & getKeyName(e.KeyCode) & "(" & e.KeyCode & ") "


        ' The list is rebuilt from the counts on every key press, so a key drops out as soon as it
        ' has been pressed once.
        txtToBeTested.Text = ""
        For i As Integer = 0 To 63
            If KeyTable(i, 2) < 1 Then
                txtToBeTested.Text &= KeyTable(i, 1) & " "
            End If
        Next


    End Sub


    Private Sub frmKeyboardTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub txtInput_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInput.TextChanged

    End Sub
End Class
