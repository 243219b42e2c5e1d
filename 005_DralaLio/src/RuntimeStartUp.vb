''' <summary>
''' Each button stores a code in AnaSayfa.say (5000 for OK, 5001 for Cancel), asks AnaSayfa's
''' RuntimeStartBackWork to cancel, then closes with the matching dialog result.
''' </summary>
Public Class RuntimeStartUp

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        AnaSayfa.say = 5000
        AnaSayfa.RuntimeStartBackWork.CancelAsync()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' As in OK, the code is written before cancellation is requested.
        AnaSayfa.say = 5001
        AnaSayfa.RuntimeStartBackWork.CancelAsync()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
