''' <summary>
''' Edits every visible, non-button column of Alarm.AlarmGrid's row AlarmDialogIndex as one
''' property list; OK writes the values back and checks the row again.
''' </summary>
Public Class AlarmDialog
    Friend AlarmDialogIndex As Integer

    Private Sub AlarmDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        DataGridView1.Rows.Clear()
        For Each col As DataGridViewColumn In Alarm.AlarmGrid.Columns
            If Not col.Visible Or TypeOf col Is DataGridViewButtonColumn Then Continue For
            Dim satir As Integer = DataGridView1.Rows.Add(col.HeaderText)
            Dim hucre As DataGridViewCell
            If TypeOf col Is DataGridViewComboBoxColumn Then
                hucre = New DataGridViewComboBoxCell
                For Each item As Object In CType(col, DataGridViewComboBoxColumn).Items
                    CType(hucre, DataGridViewComboBoxCell).Items.Add(item)
                Next
            ElseIf TypeOf col Is DataGridViewCheckBoxColumn Then
                hucre = New DataGridViewCheckBoxCell
            Else
                hucre = New DataGridViewTextBoxCell
            End If
            hucre.Value = Alarm.AlarmGrid.Rows(AlarmDialogIndex).Cells(col.Index).Value
            DataGridView1.Rows(satir).Cells(1) = hucre
            DataGridView1.Rows(satir).Tag = col.Index
        Next
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DataGridView1.EndEdit()
        For Each satir As DataGridViewRow In DataGridView1.Rows
            Alarm.AlarmGrid.Rows(AlarmDialogIndex).Cells(CInt(satir.Tag)).Value = satir.Cells(1).Value
        Next
        Alarm.AlarmGrisTest(AlarmDialogIndex, -1)
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
