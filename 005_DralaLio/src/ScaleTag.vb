''' <summary>
''' Scaling of a tag for Tag_Creator.ScaleAdd_Click: TextBox1 source tag, TextBox2/TextBox3 its
''' range, TextBox5/TextBox4 the scaled range, NumericUpDown1 decimals. The scaled tag is picked or
''' named in ComboBox1 (TextBox6 on OK; a new name when empty); TextBox7 is its value now, from the
''' source row ScaledTag_RowNo. DataGridView1 shows a few points of the scale.
''' </summary>
Public Class ScaleTag
    Friend ScaledTag_RowNo As Integer

    Private Function Olcekle(ByVal ham As Double) As Double
        Dim oran As Double = (Val(TextBox4.Text) - Val(TextBox5.Text)) / (Val(TextBox3.Text) - Val(TextBox2.Text))
        Return Math.Round((ham - Val(TextBox2.Text)) * oran + Val(TextBox5.Text), CInt(NumericUpDown1.Value))
    End Function

    Private Sub Ornekler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged, TextBox3.TextChanged, TextBox4.TextChanged, TextBox5.TextChanged, NumericUpDown1.ValueChanged, Me.Shown
        DataGridView1.Rows.Clear()
        If Val(TextBox3.Text) = Val(TextBox2.Text) Then Exit Sub
        For i As Integer = 0 To 4
            Dim ham As Double = Val(TextBox2.Text) + (Val(TextBox3.Text) - Val(TextBox2.Text)) * i / 4
            DataGridView1.Rows.Add(ham, Olcekle(ham))
        Next
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If Val(TextBox3.Text) = Val(TextBox2.Text) Or Val(TextBox4.Text) = Val(TextBox5.Text) Then
            MsgBox("Invalid range!")
            Exit Sub
        End If
        TextBox6.Text = ComboBox1.Text.Trim
        If TextBox6.Text = "" Then
            Dim names As New ArrayList
            For i As Integer = 0 To Tag_Creator.DataGridView1.RowCount - 1
                names.Add(CStr(Tag_Creator.DataGridView1.Rows(i).Cells(1).Value))
            Next
            TextBox6.Text = Tag_Creator.tag_name_bul(names)
        ElseIf Array.IndexOf(Tag_Creator.InternalTagName, TextBox6.Text) < 0 And Array.IndexOf(Tag_Creator.TagTableTagName, TextBox6.Text) > -1 Then
            MsgBox(TextBox6.Text & " is not an internal tag!")
            Exit Sub
        End If
        TextBox7.Text = "0"
        If ScaledTag_RowNo > -1 And ScaledTag_RowNo < Tag_Creator.DataGridView1.RowCount Then TextBox7.Text = CStr(Olcekle(Val(Tag_Creator.DataGridView1.Rows(ScaledTag_RowNo).Cells(3).Value)))
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
