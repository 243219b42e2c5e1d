<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NetProperties
    Inherits System.Windows.Forms.Form

    'Network settings dialog: port, baud rate, PC PPI address, poll time.
    Private Sub InitializeComponent()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.ComboBox1.Location = New System.Drawing.Point(12, 12)
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Items.AddRange(New Object() {"19200", "9600", "187500"})
        Me.ComboBox2.Location = New System.Drawing.Point(12, 39)
        Me.NumericUpDown1.Maximum = 126
        Me.NumericUpDown1.Location = New System.Drawing.Point(12, 66)
        Me.NumericUpDown2.Maximum = 65000
        Me.NumericUpDown2.Minimum = 10
        Me.NumericUpDown2.Location = New System.Drawing.Point(12, 93)
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Text = "OK"
        Me.OK_Button.Location = New System.Drawing.Point(12, 124)
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.Location = New System.Drawing.Point(100, 124)
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(200, 160)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ComboBox1, Me.ComboBox2, Me.NumericUpDown1, Me.NumericUpDown2, Me.OK_Button, Me.Cancel_Button})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Network Properties"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
