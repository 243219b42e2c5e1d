' Dialog that accepts an SMS choice together with a backslash-separated list of tags. Button6
' builds the list from the tag selector, and OK checks the list before returning OK. Picking
' "NotSet" skips the checks and, after confirmation, returns OK.
Option Strict Off
Option Explicit On
Public Class SmsMailDialog


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If SmsSeç.Text = "NotSet" Then
            ' Answering No leaves the dialog open with no result set.
            If MsgBox("Are you sure? This function will be deleted", vbYesNo) <> MsgBoxResult.Yes Then Exit Sub
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            If SmsList.Text <> "" Then
                ' Typed text that matches no item falls through to the invalid-input message.
                For i = 0 To SmsSeç.Items.Count - 1
                    If SmsSeç.Items(i) = SmsSeç.Text Then
                        If SmsList.Text = "" Then Exit For
                        If SmsList.Text <> "" Then
                            If SmsListCheck() = False Then
                                MsgBox("Tag can not Found!")
                                Exit Sub
                            End If
                        End If
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK
                        Me.Close()
                        Exit Sub
                    End If
                Next
            End If
            MsgBox("Input value invalid!")
        End If
    End Sub


    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' True only when every backslash segment equals a tag item, so with items A and B, "A\B"
    ''' passes and "A\\B" fails on its empty segment.
    ''' </summary>
    Function SmsListCheck()
        Dim SmsTemp() As String
        SmsTemp = Split(SmsList.Text, "\")
        For i = 0 To SmsTemp.Length - 1
            For j = 0 To SmsTagSeçInput.Items.Count - 1
                If SmsTemp(i) = SmsTagSeçInput.Items(j).ToString Then
                    GoTo Continue1
                End If
            Next
            Return False
Continue1:
        Next
        Return True
    End Function

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If SmsTagSeçInput.Text = "NotSet" Then
            MsgBox("NotSet not accessible Tag!")
            Exit Sub
        End If
        ' The separator goes only between tags, so Split yields exactly the added tags.
        If SmsList.Text <> "" Then SmsList.Text = SmsList.Text & "\"
        SmsList.Text = SmsList.Text & SmsTagSeçInput.Text
    End Sub
End Class
