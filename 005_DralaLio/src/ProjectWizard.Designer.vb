<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProjectWizard
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Go_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.ListBox1.Items.AddRange(New Object() {"1. New project", "2. SQL Server connection and tables (Control Panel)", "3. Tags and PLC networks (Tag Database)", "4. Alarms", "5. Screens", "6. Scripts"})
        Me.ListBox1.Location = New System.Drawing.Point(12, 12) : Me.ListBox1.Size = New System.Drawing.Size(320, 110)
        Me.Go_Button.Text = "Go" : Me.Go_Button.Location = New System.Drawing.Point(176, 130)
        Me.Cancel_Button.Text = "Close" : Me.Cancel_Button.Location = New System.Drawing.Point(257, 130) : Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.Go_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(344, 164)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ListBox1, Me.Go_Button, Me.Cancel_Button})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Project Wizard"
    End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Go_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
