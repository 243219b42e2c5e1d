<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Filter
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.StartDate = New System.Windows.Forms.DateTimePicker()
        Me.EndDate = New System.Windows.Forms.DateTimePicker()
        Me.DataGridView5 = New System.Windows.Forms.DataGridView()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Panel1.Name = "Panel1"
        Me.Panel2.Name = "Panel2"
        Me.Panel3.Name = "Panel3"
        Me.Panel4.Name = "Panel4"
        Me.Panel5.Name = "Panel5"
        Me.Panel6.Name = "Panel6"
        Me.Button10.Name = "Button10"
        Me.Button8.Name = "Button8"
        Me.Button6.Name = "Button6"
        Me.Button4.Name = "Button4"
        Me.Button1.Name = "Button1"
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox5.Name = "ComboBox5"
        Me.CheckBox1.Name = "CheckBox1"
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.CheckBox2.Name = "CheckBox2"
        Me.StartDate.Name = "StartDate"
        Me.EndDate.Name = "EndDate"
        Me.DataGridView5.Name = "DataGridView5"
        Me.OK_Button.Name = "OK_Button"
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'Panel2-6: one column each (User, Parent, Child, Info, Value); the button adds the
        'combo's text as a row of DataGridView5
        '
        Dim panels() As System.Windows.Forms.Panel = {Me.Panel2, Me.Panel3, Me.Panel4, Me.Panel5, Me.Panel6}
        Dim buttons() As System.Windows.Forms.Button = {Me.Button10, Me.Button8, Me.Button6, Me.Button4, Me.Button1}
        Dim combos() As System.Windows.Forms.ComboBox = {Me.ComboBox1, Me.ComboBox2, Me.ComboBox3, Me.ComboBox4, Me.ComboBox5}
        For i As Integer = 0 To 4
            buttons(i).Location = New System.Drawing.Point(3, 3)
            buttons(i).Size = New System.Drawing.Size(130, 23)
            combos(i).Location = New System.Drawing.Point(140, 4)
            combos(i).Size = New System.Drawing.Size(400, 21)
            panels(i).Controls.Add(buttons(i))
            panels(i).Controls.Add(combos(i))
            panels(i).Location = New System.Drawing.Point(1, 1 + 33 * i)
            panels(i).Size = New System.Drawing.Size(548, 30)
            Me.Panel1.Controls.Add(panels(i))
        Next
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Size = New System.Drawing.Size(550, 166)
        '
        'Range rows
        '
        Me.CheckBox1.Location = New System.Drawing.Point(15, 186)
        Me.CheckBox1.Size = New System.Drawing.Size(130, 21)
        Me.NumericUpDown1.Location = New System.Drawing.Point(152, 186)
        Me.NumericUpDown2.Location = New System.Drawing.Point(360, 186)
        For Each n As System.Windows.Forms.NumericUpDown In New System.Windows.Forms.NumericUpDown() {Me.NumericUpDown1, Me.NumericUpDown2}
            n.Maximum = New Decimal(Integer.MaxValue)
            n.Size = New System.Drawing.Size(200, 20)
        Next
        Me.CheckBox2.Location = New System.Drawing.Point(15, 216)
        Me.CheckBox2.Size = New System.Drawing.Size(130, 21)
        Me.StartDate.Location = New System.Drawing.Point(152, 216)
        Me.EndDate.Location = New System.Drawing.Point(360, 216)
        For Each d As System.Windows.Forms.DateTimePicker In New System.Windows.Forms.DateTimePicker() {Me.StartDate, Me.EndDate}
            d.Format = System.Windows.Forms.DateTimePickerFormat.Custom
            d.CustomFormat = "dd.MM.yyyy HH:mm:ss"
            d.Size = New System.Drawing.Size(200, 20)
        Next
        Me.DataGridView5.AllowUserToAddRows = False
        Me.DataGridView5.ColumnCount = 1
        Me.DataGridView5.Columns(0).AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridView5.ColumnHeadersVisible = False
        Me.DataGridView5.RowHeadersVisible = False
        Me.DataGridView5.ReadOnly = True
        Me.DataGridView5.Location = New System.Drawing.Point(12, 246)
        Me.DataGridView5.Size = New System.Drawing.Size(550, 100)
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Location = New System.Drawing.Point(406, 354)
        Me.OK_Button.Text = "OK"
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(487, 354)
        Me.Cancel_Button.Text = "Cancel"
        '
        'Filter
        '
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(574, 389)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel1, Me.CheckBox1, Me.NumericUpDown1, Me.NumericUpDown2, Me.CheckBox2, Me.StartDate, Me.EndDate, Me.DataGridView5, Me.OK_Button, Me.Cancel_Button})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Filter"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Filter"
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents StartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents EndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DataGridView5 As System.Windows.Forms.DataGridView
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
