''' <summary>
''' On-screen numeric keypad form that edits TextBox1. Digit and separator buttons type at the
''' caret, other buttons delete the character before the caret, clear the box or toggle a leading
''' sign, and OK closes with DialogResult.OK so the caller can read TextBox1. On load all text is
''' selected, so the first key pressed replaces the prefilled value.
''' </summary>
Public Class OnScreenKey
    ''' <summary>
    ''' Maps a byte value to a character through the default ANSI code page. A value outside 0..255
    ''' fails on the Byte assignment, and the return type is Object because none is declared.
    ''' </summary>
    Public Function Chr(ByVal i As Integer)
        Dim B(0) As Byte
        B(0) = i
        Return System.Text.Encoding.Default.GetString(B, 0, 1)
    End Function
    ''' <summary>
    ''' Returns only the first byte of the character's default-encoding bytes, so a multi-byte
    ''' character yields just its lead byte.
    ''' </summary>
    Public Function Asc(ByVal c As Char)
        Dim B() As Byte = System.Text.Encoding.Default.GetBytes(c)
        Return B(0)
    End Function

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        ' Assigning SelectedText replaces any selection, or inserts at the caret, and moves the
        ' caret past the new text. Focus then moves focus back from the button so typing can
        ' continue.
        TextBox1.SelectedText = "1"
        TextBox1.Focus()
    End Sub

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        TextBox1.SelectedText = "2"
        TextBox1.Focus()
    End Sub

    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        TextBox1.SelectedText = "3"
        TextBox1.Focus()
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        TextBox1.SelectedText = "4"
        TextBox1.Focus()
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        TextBox1.SelectedText = "5"
        TextBox1.Focus()
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        TextBox1.SelectedText = "6"
        TextBox1.Focus()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        TextBox1.SelectedText = "7"
        TextBox1.Focus()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        TextBox1.SelectedText = "8"
        TextBox1.Focus()
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        TextBox1.SelectedText = "9"
        TextBox1.Focus()
    End Sub

    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click
        TextBox1.SelectedText = "0"
        TextBox1.Focus()
    End Sub

    Private Sub Button12_Click(sender As System.Object, e As System.EventArgs) Handles Button12.Click
        ' The separator comes from the AnaSayfa form, so the typed text matches the format it
        ' parses.
        TextBox1.SelectedText = My.Forms.AnaSayfa.DecimalSeperator
        TextBox1.Focus()
    End Sub

    Private Sub Button14_Click(sender As System.Object, e As System.EventArgs) Handles Button14.Click
        Dim KarIndex As Integer

        ' With the caret at the start there is nothing before it to delete.
        If TextBox1.SelectionStart = 0 Then
            TextBox1.Focus()
            Exit Sub
        End If

        KarIndex = TextBox1.SelectionStart
        ' Mid is 1-based, so this drops the character just before the caret. For example, "123"
        ' with the caret at 2 becomes "1" & "3" = "13".
        If TextBox1.Text.Length > 0 Then TextBox1.Text = Mid(TextBox1.Text, 1, KarIndex - 1) + Mid(TextBox1.Text, KarIndex + 1, TextBox1.Text.Length - 1)
        ' Setting Text resets the caret, so it is put back one place left of where it was.
        TextBox1.SelectionStart = KarIndex - 1
        TextBox1.Focus()

    End Sub

    Private Sub Button15_Click(sender As System.Object, e As System.EventArgs) Handles Button15.Click
        TextBox1.Text = ""
        TextBox1.Focus()
    End Sub

    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        Dim SayiStr As String
        SayiStr = TextBox1.Text
        If SayiStr.Length > 0 Then
            ' Examples: "+5" becomes "-5", "-5" becomes "+5", "5" becomes "+5", and an empty box
            ' becomes "+".
            If Mid(SayiStr, 1, 1) = "+" Then
                ' The Mid statement overwrites the first character in place.
                Mid(SayiStr, 1, 1) = "-"
            ElseIf Mid(SayiStr, 1, 1) = "-" Then
                Mid(SayiStr, 1, 1) = "+"
            Else
                SayiStr = "+" & SayiStr
            End If
        Else
            SayiStr = "+"
        End If
        TextBox1.Text = SayiStr
        TextBox1.Focus()
        ' The rewrite resets the caret, so it is moved to the end.
        TextBox1.SelectionStart = TextBox1.Text.Length
    End Sub

    Private Sub Button13_Click(sender As System.Object, e As System.EventArgs) Handles Button13.Click
        ' When the form is shown with ShowDialog, the caller receives OK and can then read
        ' TextBox1.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Close()
        TextBox1.Focus()
    End Sub

    Private Sub OnScreenKey_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        TextBox1.SelectAll()
        TextBox1.Focus()
    End Sub
End Class
