''' <summary>
''' Picks a schedule date for ControlPanel's ScheduleGrid: RadioButton1 not set, 2 d.m.y,
''' 3 d.m.XXXX, 4 d.XX.XXXX, 5 XX.XX.XXXX, 6 EndDayOfMonth, 7 DayOfWeek:ComboBox1.
''' </summary>
Public Class ScheduleDateDialog
    Private Sub Radio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged, RadioButton5.CheckedChanged, RadioButton6.CheckedChanged, RadioButton7.CheckedChanged
        NumericUpDown1.Enabled = RadioButton2.Checked Or RadioButton3.Checked Or RadioButton4.Checked
        NumericUpDown2.Enabled = RadioButton2.Checked Or RadioButton3.Checked
        NumericUpDown3.Enabled = RadioButton2.Checked
        ComboBox1.Enabled = RadioButton7.Checked
        If RadioButton7.Checked And ComboBox1.SelectedIndex < 0 Then ComboBox1.SelectedIndex = 0
    End Sub
End Class
