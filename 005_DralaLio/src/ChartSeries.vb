''' <summary>
''' The chart's series dialog: one row per series (name, value column, shown). ConnectionStr is
''' the chart's database; the caller reads the rows back after OK.
''' </summary>
Public Class ChartSeries
    Inherits System.Windows.Forms.Form

    Friend ConnectionStr As String
    Friend WithEvents DataGridView1 As New DataGridView With {.Dock = DockStyle.Top, .Height = 200, .AllowUserToAddRows = False}
    Friend WithEvents OK_Button As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(136, 208)}
    Friend WithEvents Cancel_Button As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(217, 208)}

    Public Sub New()
        Text = "Series"
        ClientSize = New Size(300, 240)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        DataGridView1.Columns.Add("Series", "Series")
        DataGridView1.Columns.Add("Value", "Value")
        DataGridView1.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "Show", .HeaderText = "Show"})
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
        Controls.AddRange(New Control() {DataGridView1, OK_Button, Cancel_Button})
    End Sub
End Class
