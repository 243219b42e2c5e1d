''' <summary>
''' Historical setting of the tag in Tag_Creator row CurrentRowIndex, read from and written to
''' Tag_Creator.selected_histori_type: "Not Historical" or "&lt;Periodically|Changes|Every Minute|
''' Every Hour|Every Day&gt;,&lt;table&gt;", the table one of AnaSayfa.LastValueTableName.
''' </summary>
Public Class Historical_Settings
    Friend CurrentRowIndex As Integer

    Private Sub Historical_Settings_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim st() As String = Split(Tag_Creator.selected_histori_type, ",")
        ComboBox1.Items.Clear()
        For Each tablo As String In AnaSayfa.LastValueTableName
            If tablo <> "AlarmTable" And tablo <> "EventTable" Then ComboBox1.Items.Add(tablo)
        Next
        ComboBox2.SelectedItem = st(0)
        If ComboBox2.SelectedIndex < 0 Then ComboBox2.SelectedIndex = 0
        If st.Length > 1 Then ComboBox1.SelectedItem = Split(st(1), "/")(0)
        If ComboBox1.SelectedIndex < 0 And ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
        Label1.Text = CStr(Tag_Creator.DataGridView1.Rows(CurrentRowIndex).Cells(1).Value)
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ComboBox1.Enabled = ComboBox2.SelectedIndex > 0
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If ComboBox2.SelectedIndex <= 0 Then
            Tag_Creator.selected_histori_type = "Not Historical"
        ElseIf ComboBox1.Text = "" Then
            MsgBox("Select a SQL table (Control Panel, SQL Server)!")
            Exit Sub
        Else
            Tag_Creator.selected_histori_type = ComboBox2.Text & "," & ComboBox1.Text
        End If
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
