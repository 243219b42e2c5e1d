''' <summary>
''' Adds Boolean tags for chosen bits of the tag in row CurRowNo of Tag_Creator. Each new row is
''' "Bit\&lt;source name&gt;\&lt;bit&gt;" with the next free Tag_N name; bits already in use come disabled.
''' </summary>
Public Class BitInTagDialog
    Friend CurRowNo As Integer

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim names As New ArrayList
        Dim i As Integer
        For i = 0 To Tag_Creator.DataGridView1.RowCount - 1
            names.Add(CStr(Tag_Creator.DataGridView1.Rows(i).Cells(1).Value))
        Next
        For i = 0 To 31
            Dim bit As CheckBox = CType(Controls("Bit" & i), CheckBox)
            If bit.Enabled And bit.Checked Then
                Dim row As Integer = Tag_Creator.DataGridView1.Rows.Add()
                Dim name As String = Tag_Creator.tag_name_bul(names)
                names.Add(name)
                Tag_Creator.DataGridView1.Rows(row).Cells(0).Value = "Bit\" & TextBox1.Text & "\" & i
                Tag_Creator.DataGridView1.Rows(row).Cells(1).Value = name
                Tag_Creator.DataGridView1.Rows(row).Cells(2).Value = "Boolean"
                Tag_Creator.DataGridView1.Rows(row).Cells(3).Value = 0
                Tag_Creator.DataGridView1.Rows(row).Cells(4).Value = "Not Historical"
            End If
        Next
        Tag_Creator.Tag_table_test()
        Tag_Creator.grid_ac_kp(True)
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
