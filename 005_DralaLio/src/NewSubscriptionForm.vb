''' <summary>
''' Collects a name, update rate, deadband and active flag for a new subscription on selServer. Each
''' text box is checked as focus leaves it, and bad input cancels the focus change: an empty name,
''' an update rate outside 0 to Integer.MaxValue, or a deadband outside 0 to 100. Button1 rejects a
''' name that already appears as a child of the node selected in Tag_Creator.ServerView and marks it
''' salmon. Otherwise it creates the subscription through selServer and adds it to the tree. Loading
''' the form or clicking the name box clears that colour.
''' </summary>
Public Class NewSubscriptionForm
    Private Sub Name_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbName.Validating
        'No Name Entered
        If tbName.Text = "" Then
            MsgBox("Please enter a name for the subscription.")
            e.Cancel = True
        End If
    End Sub

    Private Sub tbUpdateRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbUpdateRate.Validating
        Dim valid As Boolean = False
        'Try to parse value
        If IsNumeric(tbUpdateRate.Text) = True Then
            Dim updateRate As Double = CDbl(tbUpdateRate.Text)
            ' The text is parsed as Double, so a value past the Integer range fails here instead
            ' of overflowing later. For example, 2147483648 is rejected.
            If updateRate >= 0 And updateRate <= Integer.MaxValue Then valid = True
        End If

        'Check Result
        If Not valid Then
            MsgBox("Please enter an update rate between 0 and " & Int32.MaxValue & " MS.")
            e.Cancel = True
        End If
    End Sub

    Private Sub tbDeadband_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbDeadband.Validating
        Dim valid As Boolean = False
        'Try to parse value
        If IsNumeric(tbDeadband.Text) = True Then
            Dim Deadband As Double = CDbl(tbDeadband.Text)
            ' Both bounds are inclusive, so 0 and 100 pass and 100.1 is rejected.
            If Deadband >= 0 And Deadband <= 100 Then valid = True
        End If

        'Check Result
        If Not valid Then
            MsgBox("Please enter an deadband value between 0 and 100.")
            e.Cancel = True
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' Make Sure It's Not A Duplicate
            For i As Integer = 0 To Tag_Creator.ServerView.SelectedNode.Nodes.Count - 1
                If tbName.Text = Tag_Creator.ServerView.SelectedNode.Nodes(i).Text Then
                    tbName.BackColor = Color.Salmon
                    Exit Sub
                End If
            Next

            'Create Sub
            Dim name As String = tbName.Text
            ' A rate with a fraction passes validation and is rounded here, e.g. "1.5" becomes 2.
            Dim updateRate As Integer = CType(tbUpdateRate.Text, Integer)
            Dim deadband As Single = CType(tbDeadband.Text, Single)
            Dim active As Boolean = cbActive.Checked
            Dim subscription As OPCSubscription = selServer.AddSubscription(name, updateRate, deadband, active)

            'Make It Pretty
            Tag_Creator.AddSubscription(subscription)

            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            ' Conversion and creation errors both end up here, and the dialog stays open.
            MsgBox("Exception handle. Reason: " & ex.Message)
        End Try
    End Sub

    Private Sub NewSubscriptionForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clears a salmon duplicate marker left by an earlier attempt.
        tbName.BackColor = Color.Empty
    End Sub

    Private Sub tbName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbName.Click
        tbName.BackColor = Color.Empty
    End Sub
End Class
