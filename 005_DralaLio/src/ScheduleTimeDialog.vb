''' <summary>
''' Picks a schedule time for ControlPanel's ScheduleGrid: RadioButton1 not set, 2 h:m:s, 3 XX:m:s,
''' 4 XX:XX:s, 5 XX:XX:XX. Only the fields the chosen form uses are enabled.
''' </summary>
Public Class ScheduleTimeDialog
    Private Sub Radio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged, RadioButton5.CheckedChanged
        NumericUpDown1.Enabled = RadioButton2.Checked
        NumericUpDown2.Enabled = RadioButton2.Checked Or RadioButton3.Checked
        NumericUpDown3.Enabled = RadioButton2.Checked Or RadioButton3.Checked Or RadioButton4.Checked
    End Sub
End Class
