''' <summary>The chart's zoom dialog: the time range shown on the X axis (StartDate..EndDate).</summary>
Public Class ChartZoom
    Inherits System.Windows.Forms.Form

    Friend WithEvents StartDate As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "dd.MM.yyyy HH:mm:ss", .Location = New Point(12, 12), .Width = 200}
    Friend WithEvents EndDate As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "dd.MM.yyyy HH:mm:ss", .Location = New Point(12, 40), .Width = 200}
    Friend WithEvents OK_Button As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(56, 70)}
    Friend WithEvents Cancel_Button As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(137, 70)}

    Public Sub New()
        Text = "Zoom"
        ClientSize = New Size(224, 104)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
        Controls.AddRange(New Control() {StartDate, EndDate, OK_Button, Cancel_Button})
    End Sub
End Class
