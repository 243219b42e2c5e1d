' The PrintScreen function of Fonsiyon: printer (ComboBox2, "NotSet" removes the function), screen
' (ComboBox1), copies (NumericUpDown1) and Portrait (RadioButton1) or Landscape (RadioButton2).
Public Class PrintScreenDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox1, ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadioButton1, RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents OK_Button, Cancel_Button As System.Windows.Forms.Button

    Public Sub New()
        ComboBox2 = New System.Windows.Forms.ComboBox With {.Location = New Point(10, 10), .Width = 280, .DropDownStyle = ComboBoxStyle.DropDownList}
        ComboBox1 = New System.Windows.Forms.ComboBox With {.Location = New Point(10, 40), .Width = 280, .DropDownStyle = ComboBoxStyle.DropDownList}
        NumericUpDown1 = New System.Windows.Forms.NumericUpDown With {.Location = New Point(10, 70), .Minimum = 1, .Maximum = 100}
        RadioButton1 = New System.Windows.Forms.RadioButton With {.Text = "Portrait", .Location = New Point(10, 100), .Checked = True}
        RadioButton2 = New System.Windows.Forms.RadioButton With {.Text = "Landscape", .Location = New Point(120, 100)}
        OK_Button = New System.Windows.Forms.Button With {.Text = "OK", .Location = New Point(130, 135), .DialogResult = DialogResult.OK}
        Cancel_Button = New System.Windows.Forms.Button With {.Text = "Cancel", .Location = New Point(215, 135), .DialogResult = DialogResult.Cancel}
        Controls.AddRange(New Control() {ComboBox2, ComboBox1, NumericUpDown1, RadioButton1, RadioButton2, OK_Button, Cancel_Button})
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
        FormBorderStyle = FormBorderStyle.FixedDialog
        Text = "Print Screen"
        Size = New Size(315, 205)
        StartPosition = FormStartPosition.CenterParent
        Name = "PrintScreenDialog"
    End Sub

    ''' <summary>
    ''' Fills the printers (with "NotSet" first when notSet) and the project's screens.
    ''' </summary>
    Friend Sub PrintScreenDoldur(ByVal notSet As Boolean)
        ComboBox2.Items.Clear()
        If notSet Then ComboBox2.Items.Add("NotSet")
        For Each p As Object In ControlPanel.PrinterCombo.Items
            ComboBox2.Items.Add(p)
        Next
        ComboBox1.Items.Clear()
        For i As Integer = 0 To AnaSayfa.DataGridView1.RowCount - 1
            ComboBox1.Items.Add(AnaSayfa.DataGridView1.Rows(i).Cells(1).Value)
        Next
        If ComboBox2.Items.Count > 0 Then ComboBox2.SelectedIndex = 0
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
    End Sub
End Class
