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
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.StartDate = New System.Windows.Forms.DateTimePicker()
        Me.EndDate = New System.Windows.Forms.DateTimePicker()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown4 = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.NumericUpDown5 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown6 = New System.Windows.Forms.NumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.NumericUpDown8 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown7 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.DataGridView5 = New System.Windows.Forms.DataGridView()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.CheckBox2.Name = "CheckBox2"
        Me.StartDate.Name = "StartDate"
        Me.EndDate.Name = "EndDate"
        Me.CheckBox1.Name = "CheckBox1"
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.CheckBox3.Name = "CheckBox3"
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.CheckBox4.Name = "CheckBox4"
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.CheckBox5.Name = "CheckBox5"
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown4.Name = "NumericUpDown4"
        Me.Label11.Name = "Label11"
        Me.NumericUpDown5.Name = "NumericUpDown5"
        Me.NumericUpDown6.Name = "NumericUpDown6"
        Me.Label12.Name = "Label12"
        Me.NumericUpDown8.Name = "NumericUpDown8"
        Me.NumericUpDown7.Name = "NumericUpDown7"
        Me.CheckBox6.Name = "CheckBox6"
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton2.Name = "RadioButton2"
        Me.Button10.Name = "Button10"
        Me.TextBox1.Name = "TextBox1"
        Me.Button8.Name = "Button8"
        Me.TextBox2.Name = "TextBox2"
        Me.DataGridView5.Name = "DataGridView5"
        Me.OK_Button.Name = "OK_Button"
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'Range rows: a check box (or label) with the From and To controls beside it
        '
        Me.CheckBox2.Location = New System.Drawing.Point(12, 12)
        Me.CheckBox2.Size = New System.Drawing.Size(130, 21)
        Me.StartDate.Location = New System.Drawing.Point(150, 12)
        Me.EndDate.Location = New System.Drawing.Point(360, 12)
        Me.CheckBox1.Location = New System.Drawing.Point(12, 42)
        Me.CheckBox1.Size = New System.Drawing.Size(130, 21)
        Me.DateTimePicker2.Location = New System.Drawing.Point(150, 42)
        Me.DateTimePicker1.Location = New System.Drawing.Point(360, 42)
        Me.CheckBox3.Location = New System.Drawing.Point(12, 72)
        Me.CheckBox3.Size = New System.Drawing.Size(130, 21)
        Me.DateTimePicker4.Location = New System.Drawing.Point(150, 72)
        Me.DateTimePicker3.Location = New System.Drawing.Point(360, 72)
        For Each d As System.Windows.Forms.DateTimePicker In New System.Windows.Forms.DateTimePicker() {Me.StartDate, Me.EndDate, Me.DateTimePicker1, Me.DateTimePicker2, Me.DateTimePicker3, Me.DateTimePicker4}
            d.Format = System.Windows.Forms.DateTimePickerFormat.Custom
            d.CustomFormat = "dd.MM.yyyy HH:mm:ss"
            d.Size = New System.Drawing.Size(200, 20)
        Next
        Me.CheckBox4.Location = New System.Drawing.Point(12, 102)
        Me.CheckBox4.Size = New System.Drawing.Size(130, 21)
        Me.NumericUpDown1.Location = New System.Drawing.Point(150, 102)
        Me.NumericUpDown2.Location = New System.Drawing.Point(360, 102)
        Me.CheckBox5.Location = New System.Drawing.Point(12, 132)
        Me.CheckBox5.Size = New System.Drawing.Size(130, 21)
        Me.NumericUpDown3.Location = New System.Drawing.Point(150, 132)
        Me.NumericUpDown4.Location = New System.Drawing.Point(360, 132)
        For Each n As System.Windows.Forms.NumericUpDown In New System.Windows.Forms.NumericUpDown() {Me.NumericUpDown1, Me.NumericUpDown2, Me.NumericUpDown3, Me.NumericUpDown4}
            n.DecimalPlaces = 2
            n.Minimum = New Decimal(-1000000000)
            n.Maximum = New Decimal(1000000000)
            n.Size = New System.Drawing.Size(200, 20)
        Next
        Me.Label11.Location = New System.Drawing.Point(12, 162)
        Me.Label11.Size = New System.Drawing.Size(130, 21)
        Me.NumericUpDown5.Location = New System.Drawing.Point(150, 162)
        Me.NumericUpDown6.Location = New System.Drawing.Point(360, 162)
        Me.Label12.Location = New System.Drawing.Point(12, 192)
        Me.Label12.Size = New System.Drawing.Size(130, 21)
        Me.NumericUpDown8.Location = New System.Drawing.Point(150, 192)
        Me.NumericUpDown7.Location = New System.Drawing.Point(360, 192)
        For Each n As System.Windows.Forms.NumericUpDown In New System.Windows.Forms.NumericUpDown() {Me.NumericUpDown5, Me.NumericUpDown6, Me.NumericUpDown7, Me.NumericUpDown8}
            n.Maximum = New Decimal(255)
            n.Size = New System.Drawing.Size(200, 20)
        Next
        Me.NumericUpDown6.Value = New Decimal(255)
        Me.NumericUpDown7.Value = New Decimal(255)
        Me.CheckBox6.Location = New System.Drawing.Point(12, 222)
        Me.CheckBox6.Size = New System.Drawing.Size(130, 21)
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(150, 222)
        Me.RadioButton1.Size = New System.Drawing.Size(200, 21)
        Me.RadioButton1.Text = "Empty"
        Me.RadioButton2.Location = New System.Drawing.Point(360, 222)
        Me.RadioButton2.Size = New System.Drawing.Size(200, 21)
        Me.RadioButton2.Text = "Not empty"
        '
        'Name and message filters: the button adds the text box's value as a row of DataGridView5
        '
        Me.Button10.Location = New System.Drawing.Point(12, 252)
        Me.Button10.Size = New System.Drawing.Size(130, 23)
        Me.TextBox1.Location = New System.Drawing.Point(150, 253)
        Me.TextBox1.Size = New System.Drawing.Size(410, 20)
        Me.Button8.Location = New System.Drawing.Point(12, 282)
        Me.Button8.Size = New System.Drawing.Size(130, 23)
        Me.TextBox2.Location = New System.Drawing.Point(150, 283)
        Me.TextBox2.Size = New System.Drawing.Size(410, 20)
        Me.DataGridView5.AllowUserToAddRows = False
        Me.DataGridView5.ColumnCount = 1
        Me.DataGridView5.Columns(0).AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridView5.ColumnHeadersVisible = False
        Me.DataGridView5.RowHeadersVisible = False
        Me.DataGridView5.ReadOnly = True
        Me.DataGridView5.Location = New System.Drawing.Point(12, 312)
        Me.DataGridView5.Size = New System.Drawing.Size(548, 100)
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Location = New System.Drawing.Point(404, 420)
        Me.OK_Button.Text = "OK"
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(485, 420)
        Me.Cancel_Button.Text = "Cancel"
        '
        'Filter
        '
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(572, 455)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CheckBox2, Me.StartDate, Me.EndDate, Me.CheckBox1, Me.DateTimePicker2, Me.DateTimePicker1, Me.CheckBox3, Me.DateTimePicker4, Me.DateTimePicker3, Me.CheckBox4, Me.NumericUpDown1, Me.NumericUpDown2, Me.CheckBox5, Me.NumericUpDown3, Me.NumericUpDown4, Me.Label11, Me.NumericUpDown5, Me.NumericUpDown6, Me.Label12, Me.NumericUpDown8, Me.NumericUpDown7, Me.CheckBox6, Me.RadioButton1, Me.RadioButton2, Me.Button10, Me.TextBox1, Me.Button8, Me.TextBox2, Me.DataGridView5, Me.OK_Button, Me.Cancel_Button})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Filter"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Filter"
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents StartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents EndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown7 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown8 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView5 As System.Windows.Forms.DataGridView
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
