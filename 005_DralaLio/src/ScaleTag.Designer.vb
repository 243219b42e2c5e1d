<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScaleTag
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1.Text = "Source tag / range (min, max)" : Me.Label1.Location = New System.Drawing.Point(12, 12) : Me.Label1.AutoSize = True
        Me.TextBox1.Location = New System.Drawing.Point(12, 32) : Me.TextBox1.Width = 150 : Me.TextBox1.ReadOnly = True
        Me.TextBox2.Location = New System.Drawing.Point(170, 32) : Me.TextBox2.Width = 90
        Me.TextBox3.Location = New System.Drawing.Point(268, 32) : Me.TextBox3.Width = 90
        Me.Label2.Text = "Scaled tag / range (min, max)" : Me.Label2.Location = New System.Drawing.Point(12, 62) : Me.Label2.AutoSize = True
        Me.ComboBox1.Location = New System.Drawing.Point(12, 82) : Me.ComboBox1.Width = 150
        Me.TextBox5.Location = New System.Drawing.Point(170, 82) : Me.TextBox5.Width = 90
        Me.TextBox4.Location = New System.Drawing.Point(268, 82) : Me.TextBox4.Width = 90
        Me.Label3.Text = "Decimals" : Me.Label3.Location = New System.Drawing.Point(12, 114) : Me.Label3.AutoSize = True
        Me.NumericUpDown1.Location = New System.Drawing.Point(90, 112) : Me.NumericUpDown1.Width = 50 : Me.NumericUpDown1.Maximum = 10 : Me.NumericUpDown1.Value = 3
        Me.TextBox6.Visible = False
        Me.TextBox7.Visible = False
        Me.DataGridView1.Location = New System.Drawing.Point(12, 142) : Me.DataGridView1.Size = New System.Drawing.Size(346, 150)
        Me.DataGridView1.AllowUserToAddRows = False : Me.DataGridView1.ReadOnly = True : Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.Columns.Add("Raw", "Source value")
        Me.DataGridView1.Columns.Add("Scaled", "Scaled value")
        Me.OK_Button.Text = "OK" : Me.OK_Button.Location = New System.Drawing.Point(202, 302)
        Me.Cancel_Button.Text = "Cancel" : Me.Cancel_Button.Location = New System.Drawing.Point(283, 302) : Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(370, 336)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TextBox1, Me.TextBox2, Me.TextBox3, Me.Label2, Me.ComboBox1, Me.TextBox5, Me.TextBox4, Me.Label3, Me.NumericUpDown1, Me.TextBox6, Me.TextBox7, Me.DataGridView1, Me.OK_Button, Me.Cancel_Button})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Scale Tag"
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
