' Edits an existing subscription in a dialog. Load copies selSubscription's name, update rate,
' deadband and active flag into the controls. The Validating handlers keep focus on a box holding
' an empty name or an out-of-range number. OK converts the text back, calls selSubscription.Modify
' and renames selNode to match. Cancel and a successful OK each set DialogResult before closing,
' so the caller can tell them apart.
Imports System.ComponentModel

Public Class EditSubscriptionPropertiesForm
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub EditSubscriptionPropertiesForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load the contents of a subscriptions into the proper controls.
        tbName.Text = selSubscription.Name
        tbUpdateRate.Text = selSubscription.UpdateRate
        tbDeadband.Text = selSubscription.Deadband
        cbActive.Checked = selSubscription.IsActive
    End Sub

    Private Sub Name_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbName.Validating
        If tbName.Text = "" Then
            MsgBox("Please enter a name for the subscription.")
            e.Cancel = True
        End If
    End Sub

    Private Sub tbUpdateRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbUpdateRate.Validating
        Dim bValid As Boolean
        Dim tmp As Double
        bValid = False
        ' IsNumeric screens out text CDbl cannot parse, and the range test runs on a Double, so
        ' very large entries are compared instead of overflowing.
        If IsNumeric(tbUpdateRate.Text) Then
            tmp = CDbl(tbUpdateRate.Text)
            If tmp >= 0 And tmp <= 2147483647 Then
                bValid = True
            End If
        End If

        If bValid = False Then
            MsgBox("Please enter an update rate between 0 and " & Int32.MaxValue & " MS.")
            e.Cancel = True
        End If
    End Sub

    Private Sub tbDeadband_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbDeadband.Validating
        Dim bValid As Boolean
        Dim tmp As Double
        bValid = False
        If IsNumeric(tbDeadband.Text) Then
            tmp = CDbl(tbDeadband.Text)
            ' Inclusive range, so 100 passes and 100.5 is refused.
            If tmp >= 0 And tmp <= 100 Then
                bValid = True
            End If
        End If

        If bValid = False Then
            MsgBox("Please enter an deadband value between 0 and 100.")
            e.Cancel = True
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim subscriptionName As String = tbName.Text
            ' Implicit conversions: a failing or overflowing value, such as 2147483647.6 rounding
            ' past the Integer range, throws before Modify runs, and the Catch reports it with the
            ' dialog left open.
            Dim updateRate As Integer = tbUpdateRate.Text
            Dim deadband As Single = tbDeadband.Text
            Dim isActive As Boolean = cbActive.Checked

            selSubscription.Modify(subscriptionName, updateRate, deadband, isActive)
            ' Runs only after Modify returns, so a throwing Modify leaves the node text unchanged.
            selNode.Text = subscriptionName

            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MsgBox("Exception handled. Reason: " & ex.Message)
        End Try
    End Sub
End Class
