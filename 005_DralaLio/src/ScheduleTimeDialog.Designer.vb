<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScheduleTimeDialog
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.RadioButton1.Text = "Not Set" : Me.RadioButton1.Location = New System.Drawing.Point(12, 12) : Me.RadioButton1.AutoSize = True
        Me.RadioButton2.Text = "Hour : Minute : Second" : Me.RadioButton2.Location = New System.Drawing.Point(12, 36) : Me.RadioButton2.AutoSize = True
        Me.RadioButton3.Text = "Every Hour (XX : Minute : Second)" : Me.RadioButton3.Location = New System.Drawing.Point(12, 60) : Me.RadioButton3.AutoSize = True
        Me.RadioButton4.Text = "Every Minute (XX : XX : Second)" : Me.RadioButton4.Location = New System.Drawing.Point(12, 84) : Me.RadioButton4.AutoSize = True
        Me.RadioButton5.Text = "Every Second (XX : XX : XX)" : Me.RadioButton5.Location = New System.Drawing.Point(12, 108) : Me.RadioButton5.AutoSize = True
        Me.NumericUpDown1.Maximum = 23 : Me.NumericUpDown1.Location = New System.Drawing.Point(12, 140) : Me.NumericUpDown1.Width = 50
        Me.NumericUpDown2.Maximum = 59 : Me.NumericUpDown2.Location = New System.Drawing.Point(72, 140) : Me.NumericUpDown2.Width = 50
        Me.NumericUpDown3.Maximum = 59 : Me.NumericUpDown3.Location = New System.Drawing.Point(132, 140) : Me.NumericUpDown3.Width = 50
        Me.OK_Button.Text = "OK" : Me.OK_Button.Location = New System.Drawing.Point(120, 176) : Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Cancel_Button.Text = "Cancel" : Me.Cancel_Button.Location = New System.Drawing.Point(200, 176) : Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(290, 212)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.RadioButton1, Me.RadioButton2, Me.RadioButton3, Me.RadioButton4, Me.RadioButton5, Me.NumericUpDown1, Me.NumericUpDown2, Me.NumericUpDown3, Me.OK_Button, Me.Cancel_Button})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Schedule Time"
    End Sub
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
