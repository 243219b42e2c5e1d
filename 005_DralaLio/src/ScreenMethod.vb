' Asked by Fonsiyon for an OpenScreen function: open the screen in a new window (Yes; as a dialog
' with CheckBox1), in the existing window (No), or cancel (Abort).
Public Class ScreenMethod
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Yes_Button, No_Button, Abort_Button As System.Windows.Forms.Button

    Public Sub New()
        CheckBox1 = New System.Windows.Forms.CheckBox With {.Text = "Open as dialog", .Location = New Point(10, 10), .AutoSize = True}
        Yes_Button = New System.Windows.Forms.Button With {.Text = "New Window", .Location = New Point(10, 45), .Width = 100, .DialogResult = DialogResult.Yes}
        No_Button = New System.Windows.Forms.Button With {.Text = "Existing Window", .Location = New Point(115, 45), .Width = 100, .DialogResult = DialogResult.No}
        Abort_Button = New System.Windows.Forms.Button With {.Text = "Cancel", .Location = New Point(220, 45), .Width = 80, .DialogResult = DialogResult.Abort}
        Controls.AddRange(New Control() {CheckBox1, Yes_Button, No_Button, Abort_Button})
        CancelButton = Abort_Button
        FormBorderStyle = FormBorderStyle.FixedDialog
        Text = "Open Screen"
        Size = New Size(325, 120)
        StartPosition = FormStartPosition.CenterParent
        Name = "ScreenMethod"
    End Sub
End Class
