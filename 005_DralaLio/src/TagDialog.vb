''' <summary>
''' The tag picker: the caller fills ComboBox1 with tag names, preselects one and reads
''' ComboBox1.Text after OK ("NotSet" clears the binding).
''' </summary>
Public Class TagDialog

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub ComboBox1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox1.DoubleClick
        OK_Button.PerformClick()
    End Sub
End Class
