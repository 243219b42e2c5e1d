''' <summary>
''' Lets the user pick the help language: each radio button's CheckedChanged handler writes its
''' code, 1 or 2, to AnaSayfa.HelpLanguages, and OK closes the dialog with DialogResult.OK.
''' </summary>
Public Class Languages_

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        AnaSayfa.HelpLanguages = 1
    End Sub

    Private Sub RadioButton8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton8.CheckedChanged
        AnaSayfa.HelpLanguages = 2
    End Sub
End Class
