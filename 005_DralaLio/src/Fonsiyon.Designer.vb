Partial Class Fonsiyon
    Inherits System.Windows.Forms.Form

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ConstantTagSeç As System.Windows.Forms.ComboBox
    Friend WithEvents ConstantSeç As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TagTagSeçOutput As System.Windows.Forms.ComboBox
    Friend WithEvents TagTagSeçInput As System.Windows.Forms.ComboBox
    Friend WithEvents ScriptSeç As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents SecreenSeç As System.Windows.Forms.ComboBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents SmsSeç As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SmsList As System.Windows.Forms.TextBox
    Friend WithEvents SmsTagSeçInput As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents MailSeç As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents PrintDocumentSec As System.Windows.Forms.ComboBox
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label

    ' Left: one line per function kind (its inputs and its Add button); right: the function list
    ' (Func / Input / Output) with OK and Cancel under it.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim y As Integer = 8
        Me.Label1 = New System.Windows.Forms.Label() With {.Text = "Constant > Tag", .Location = New Point(8, y), .AutoSize = True}
        Me.ConstantSeç = New System.Windows.Forms.TextBox() With {.Location = New Point(120, y), .Width = 90}
        Me.ConstantTagSeç = New System.Windows.Forms.ComboBox() With {.Location = New Point(215, y), .Width = 170, .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.Button1 = New System.Windows.Forms.Button() With {.Text = "Add", .Location = New Point(390, y - 1), .Width = 60}
        y += 30
        Me.Label2 = New System.Windows.Forms.Label() With {.Text = "Tag > Tag", .Location = New Point(8, y), .AutoSize = True}
        Me.TagTagSeçInput = New System.Windows.Forms.ComboBox() With {.Location = New Point(120, y), .Width = 130, .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.TagTagSeçOutput = New System.Windows.Forms.ComboBox() With {.Location = New Point(255, y), .Width = 130, .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.Button2 = New System.Windows.Forms.Button() With {.Text = "Add", .Location = New Point(390, y - 1), .Width = 60}
        y += 30
        Me.Label3 = New System.Windows.Forms.Label() With {.Text = "Invert Tag", .Location = New Point(8, y), .AutoSize = True}
        Me.Button10 = New System.Windows.Forms.Button() With {.Text = "Add", .Location = New Point(390, y - 1), .Width = 60}
        Me.Label4 = New System.Windows.Forms.Label() With {.Text = "(the tag of Constant > Tag)", .Location = New Point(120, y), .AutoSize = True}
        y += 30
        Me.Label5 = New System.Windows.Forms.Label() With {.Text = "Script", .Location = New Point(8, y), .AutoSize = True}
        Me.ScriptSeç = New System.Windows.Forms.ComboBox() With {.Location = New Point(120, y), .Width = 265, .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.Button3 = New System.Windows.Forms.Button() With {.Text = "Add", .Location = New Point(390, y - 1), .Width = 60}
        y += 30
        Me.Label6 = New System.Windows.Forms.Label() With {.Text = "Open Screen", .Location = New Point(8, y), .AutoSize = True}
        Me.SecreenSeç = New System.Windows.Forms.ComboBox() With {.Location = New Point(120, y), .Width = 265, .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.Button4 = New System.Windows.Forms.Button() With {.Text = "Add", .Location = New Point(390, y - 1), .Width = 60}
        y += 30
        Me.Label7 = New System.Windows.Forms.Label() With {.Text = "Tags to send", .Location = New Point(8, y), .AutoSize = True}
        Me.SmsTagSeçInput = New System.Windows.Forms.ComboBox() With {.Location = New Point(120, y), .Width = 265, .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.Button6 = New System.Windows.Forms.Button() With {.Text = "Insert", .Location = New Point(390, y - 1), .Width = 60}
        y += 30
        Me.SmsList = New System.Windows.Forms.TextBox() With {.Location = New Point(120, y), .Width = 330}
        y += 30
        Me.Label8 = New System.Windows.Forms.Label() With {.Text = "Sms", .Location = New Point(8, y), .AutoSize = True}
        Me.SmsSeç = New System.Windows.Forms.ComboBox() With {.Location = New Point(120, y), .Width = 265, .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.Button5 = New System.Windows.Forms.Button() With {.Text = "Add", .Location = New Point(390, y - 1), .Width = 60}
        y += 30
        Me.Label9 = New System.Windows.Forms.Label() With {.Text = "E-mail", .Location = New Point(8, y), .AutoSize = True}
        Me.MailSeç = New System.Windows.Forms.ComboBox() With {.Location = New Point(120, y), .Width = 265, .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.Button7 = New System.Windows.Forms.Button() With {.Text = "Add", .Location = New Point(390, y - 1), .Width = 60}
        y += 30
        Me.Label10 = New System.Windows.Forms.Label() With {.Text = "Print Screen", .Location = New Point(8, y), .AutoSize = True}
        Me.ComboBox1 = New System.Windows.Forms.ComboBox() With {.Location = New Point(120, y), .Width = 200, .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.TextBox1 = New System.Windows.Forms.TextBox() With {.Location = New Point(325, y), .Width = 60, .Text = "1"}
        Me.Button8 = New System.Windows.Forms.Button() With {.Text = "Add", .Location = New Point(390, y - 1), .Width = 60}
        y += 30
        Me.Label11 = New System.Windows.Forms.Label() With {.Text = "Print Document", .Location = New Point(8, y), .AutoSize = True}
        Me.PrintDocumentSec = New System.Windows.Forms.ComboBox() With {.Location = New Point(120, y), .Width = 265, .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.Button9 = New System.Windows.Forms.Button() With {.Text = "Add", .Location = New Point(390, y - 1), .Width = 60}
        y += 30
        Me.Label12 = New System.Windows.Forms.Label() With {.Text = "Create Report", .Location = New Point(8, y), .AutoSize = True}
        Me.ComboBox2 = New System.Windows.Forms.ComboBox() With {.Location = New Point(120, y), .Width = 265, .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.Button11 = New System.Windows.Forms.Button() With {.Text = "Add", .Location = New Point(390, y - 1), .Width = 60}
        y += 30
        Me.Label13 = New System.Windows.Forms.Label() With {.Text = "Sound", .Location = New Point(8, y), .AutoSize = True}
        Me.ComboBox3 = New System.Windows.Forms.ComboBox() With {.Location = New Point(120, y), .Width = 265}
        Me.Button12 = New System.Windows.Forms.Button() With {.Text = "Add", .Location = New Point(390, y - 1), .Width = 60}
        y += 30
        Me.Button13 = New System.Windows.Forms.Button() With {.Text = "Import", .Location = New Point(120, y), .Width = 62}
        Me.Button14 = New System.Windows.Forms.Button() With {.Text = "Play", .Location = New Point(186, y), .Width = 62}
        Me.Button16 = New System.Windows.Forms.Button() With {.Text = "Record", .Location = New Point(252, y), .Width = 62}
        Me.Button15 = New System.Windows.Forms.Button() With {.Text = "Stop", .Location = New Point(318, y), .Width = 62}
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components) With {.Interval = 60000}
        y += 30
        Me.Label28 = New System.Windows.Forms.Label() With {.Text = "ActiveX Method", .Location = New Point(8, y), .AutoSize = True}
        Me.ComboBox4 = New System.Windows.Forms.ComboBox() With {.Location = New Point(120, y), .Width = 265, .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.Button17 = New System.Windows.Forms.Button() With {.Text = "Add", .Location = New Point(390, y - 1), .Width = 60}
        Me.DataGridView1 = New System.Windows.Forms.DataGridView() With {.Location = New Point(460, 8), .Size = New Size(430, y + 10), .AllowUserToAddRows = False, .ReadOnly = True, .RowHeadersWidth = 24}
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn() With {.HeaderText = "Func", .Width = 110}
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn() With {.HeaderText = "Input", .Width = 140}
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn() With {.HeaderText = "Output", .Width = 140}
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.OK_Button = New System.Windows.Forms.Button() With {.Text = "OK", .Location = New Point(730, y + 28), .Width = 75}
        Me.Cancel_Button = New System.Windows.Forms.Button() With {.Text = "Cancel", .Location = New Point(815, y + 28), .Width = 75}
        Me.Controls.AddRange(New Control() {Me.Label1, Me.ConstantSeç, Me.ConstantTagSeç, Me.Button1, Me.Label2, Me.TagTagSeçInput, Me.TagTagSeçOutput, Me.Button2, _
            Me.Label3, Me.Label4, Me.Button10, Me.Label5, Me.ScriptSeç, Me.Button3, Me.Label6, Me.SecreenSeç, Me.Button4, Me.Label7, Me.SmsTagSeçInput, Me.Button6, _
            Me.SmsList, Me.Label8, Me.SmsSeç, Me.Button5, Me.Label9, Me.MailSeç, Me.Button7, Me.Label10, Me.ComboBox1, Me.TextBox1, Me.Button8, Me.Label11, _
            Me.PrintDocumentSec, Me.Button9, Me.Label12, Me.ComboBox2, Me.Button11, Me.Label13, Me.ComboBox3, Me.Button12, Me.Button13, Me.Button14, Me.Button16, _
            Me.Button15, Me.Label28, Me.ComboBox4, Me.Button17, Me.DataGridView1, Me.OK_Button, Me.Cancel_Button})
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(900, y + 62)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "Fonsiyon"
        Me.Text = "Function"
    End Sub
End Class
