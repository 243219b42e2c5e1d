''' <summary>
''' The Zoom dialog of AlarmView (HistoricalOld_Click): ranges for the time, value, group and
''' priority columns, and rows of alarm-number or message conditions in DataGridView5, each row
''' one condition that the caller joins with OR.
''' </summary>
Public Class Filter
    Public onscrkeyboard As Boolean

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        If IsNumeric(TextBox1.Text) Then DataGridView5.Rows.Add("[AlarmNo] = " & CInt(TextBox1.Text))
        TextBox1.Clear()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        If TextBox2.Text <> "" Then DataGridView5.Rows.Add("[Message] LIKE '%" & TextBox2.Text.Replace("'", "''") & "%'")
        TextBox2.Clear()
    End Sub

    Private Sub TextBox_Enter(sender As Object, e As EventArgs) Handles TextBox1.Enter, TextBox2.Enter
        On Error Resume Next
        If onscrkeyboard Then Process.Start("osk")
    End Sub
End Class
