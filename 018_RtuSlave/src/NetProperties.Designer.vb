<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NetProperties
    Inherits System.Windows.Forms.Form

    'Station settings dialog: port, baud rate, parity, stop bits, flow control, slave address, word order.
    Private Sub InitializeComponent()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.ComboBox1.Location = New System.Drawing.Point(12, 12)
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "19200", "38400", "57600", "115200"})
        Me.ComboBox2.Location = New System.Drawing.Point(12, 39)
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.Items.AddRange(New Object() {"Even", "Mark", "None", "Odd", "Space"})
        Me.ComboBox3.Location = New System.Drawing.Point(12, 66)
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.Items.AddRange(New Object() {"None", "XOnXOff", "RequestToSend", "ReqToSend XOnXOff"})
        Me.ComboBox4.Location = New System.Drawing.Point(12, 93)
        Me.RadioButton1.Text = "1 Stop bit"
        Me.RadioButton1.Location = New System.Drawing.Point(0, 0)
        Me.RadioButton2.Text = "2 Stop bits"
        Me.RadioButton2.Location = New System.Drawing.Point(110, 0)
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.RadioButton1, Me.RadioButton2})
        Me.Panel1.Location = New System.Drawing.Point(12, 120)
        Me.Panel1.Size = New System.Drawing.Size(220, 24)
        Me.RadioButton3.Text = "FH"
        Me.RadioButton3.Location = New System.Drawing.Point(0, 0)
        Me.RadioButton4.Text = "FL"
        Me.RadioButton4.Location = New System.Drawing.Point(110, 0)
        Me.RadioButton3.AutoSize = True
        Me.RadioButton4.AutoSize = True
        Me.Panel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.RadioButton3, Me.RadioButton4})
        Me.Panel2.Location = New System.Drawing.Point(12, 147)
        Me.Panel2.Size = New System.Drawing.Size(220, 24)
        Me.NumericUpDown1.Maximum = 247
        Me.NumericUpDown1.Minimum = 1
        Me.NumericUpDown1.Location = New System.Drawing.Point(12, 204)
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Text = "OK"
        Me.OK_Button.Location = New System.Drawing.Point(12, 235)
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.Location = New System.Drawing.Point(100, 235)
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(250, 270)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ComboBox1, Me.ComboBox2, Me.ComboBox3, Me.ComboBox4, Me.Panel1, Me.Panel2, Me.NumericUpDown1, Me.OK_Button, Me.Cancel_Button})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Network Properties"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
