Public Class UserSelectForWeb

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult lets the caller of ShowDialog see OK after Close.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i, j As Int32
        Dim b As Boolean
        For i = 0 To DataGridView1.RowCount - 1
            ' A name counts as picked when either its row or its only cell is selected, so
            ' clicking just the cell is enough.
            If DataGridView1.Rows(i).Selected = True Or DataGridView1.Rows(i).Cells(0).Selected = True Then
                b = False
                For j = 0 To DataGridView2.RowCount - 1
                    ' Names already in the selected list are skipped, so each user appears there
                    ' once.
                    If DataGridView1.Rows(i).Cells(0).Value = DataGridView2.Rows(j).Cells(0).Value Then
                        b = True
                        Exit For
                    End If
                Next
                If b = False Then DataGridView2.Rows.Add(DataGridView1.Rows(i).Cells(0).Value)
            End If
        Next
    End Sub
End Class
