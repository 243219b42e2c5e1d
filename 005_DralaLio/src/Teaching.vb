' Shown once after the program's version changes (AnaSayfa_Load) and from its toolbar: the first
' steps of a project.
Public Class Teaching
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OK_Button As System.Windows.Forms.Button

    Public Sub New()
        Label1 = New System.Windows.Forms.Label With {.Dock = DockStyle.Fill, .Padding = New Padding(10)}
        OK_Button = New System.Windows.Forms.Button With {.Text = "OK", .Dock = DockStyle.Bottom}
        Label1.Text = "1. Save the new project (Save As)." & vbCrLf & "2. Set the SQL Server and the database in Control Panel." & vbCrLf & _
            "3. Create the tags in Tag Editor." & vbCrLf & "4. Draw the screens (New Screen, Multiple Screen Designer)." & vbCrLf & _
            "5. Write scripts in Script Writer." & vbCrLf & "6. Start Runtime."
        Controls.Add(Label1)
        Controls.Add(OK_Button)
        Text = "DralaLio"
        Size = New Size(420, 240)
        StartPosition = FormStartPosition.CenterScreen
        Name = "Teaching"
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Close()
    End Sub
End Class
