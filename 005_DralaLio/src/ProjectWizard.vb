''' <summary>
''' Project Wizard (AnaSayfa's ToolStripButton7): lists the steps of setting up a project in their
''' order; Go closes the wizard and opens the chosen step from the main window.
''' </summary>
Public Class ProjectWizard
    Private Sub Go_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Go_Button.Click, ListBox1.DoubleClick
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        Dim adim As Integer = ListBox1.SelectedIndex
        DialogResult = Windows.Forms.DialogResult.OK
        Select Case adim
            Case 0 : AnaSayfa.ToolStripButton1.PerformClick()
            Case 1 : AnaSayfa.ControlPanelToolStripMenuItem.PerformClick()
            Case 2 : AnaSayfa.TagCreatorToolStripMenuItem.PerformClick()
            Case 3 : AnaSayfa.AlarmsToolStripMenuItem.PerformClick()
            Case 4 : AnaSayfa.NewScreenSec.PerformClick()
            Case 5 : AnaSayfa.ScriptWriterToolStripMenuItem.PerformClick()
        End Select
    End Sub
End Class
