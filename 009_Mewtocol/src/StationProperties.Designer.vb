<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StationProperties
    Inherits System.Windows.Forms.Form

    'Station settings dialog: name, PLC station address, retry count.
    Private Sub InitializeComponent()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.NumericUpDown5 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown6 = New System.Windows.Forms.NumericUpDown()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.TextBox1.Location = New System.Drawing.Point(12, 12)
        Me.NumericUpDown5.Maximum = 99
        Me.NumericUpDown5.Location = New System.Drawing.Point(12, 39)
        Me.NumericUpDown6.Maximum = 255
        Me.NumericUpDown6.Location = New System.Drawing.Point(12, 66)
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Text = "OK"
        Me.OK_Button.Location = New System.Drawing.Point(12, 97)
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.Location = New System.Drawing.Point(100, 97)
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(200, 130)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TextBox1, Me.NumericUpDown5, Me.NumericUpDown6, Me.OK_Button, Me.Cancel_Button})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Station Properties"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents NumericUpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
