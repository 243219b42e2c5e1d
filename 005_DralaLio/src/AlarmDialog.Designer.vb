<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AlarmDialog
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.DataGridView1.Location = New System.Drawing.Point(12, 12) : Me.DataGridView1.Size = New System.Drawing.Size(400, 420)
        Me.DataGridView1.AllowUserToAddRows = False : Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.Columns.Add("Property", "Property")
        Me.DataGridView1.Columns.Add("Value", "Value")
        Me.DataGridView1.Columns(0).ReadOnly = True
        Me.OK_Button.Text = "OK" : Me.OK_Button.Location = New System.Drawing.Point(256, 442)
        Me.Cancel_Button.Text = "Cancel" : Me.Cancel_Button.Location = New System.Drawing.Point(337, 442) : Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(424, 476)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.DataGridView1, Me.OK_Button, Me.Cancel_Button})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Alarm Properties"
    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
