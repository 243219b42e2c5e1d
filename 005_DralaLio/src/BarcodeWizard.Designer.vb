<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BarcodeWizard
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.BarcodeBuilderUI1 = New Neodynamic.SDK.BarcodeBuilderUI.BarcodeBuilderUI()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.BarcodeBuilderUI1.Location = New System.Drawing.Point(12, 12) : Me.BarcodeBuilderUI1.Size = New System.Drawing.Size(310, 255)
        Me.Label1.Text = "Template Name" : Me.Label1.Location = New System.Drawing.Point(12, 280) : Me.Label1.AutoSize = True
        Me.TextBox1.Location = New System.Drawing.Point(110, 277) : Me.TextBox1.Width = 212
        Me.OK_Button.Text = "OK" : Me.OK_Button.Location = New System.Drawing.Point(166, 308)
        Me.Cancel_Button.Text = "Cancel" : Me.Cancel_Button.Location = New System.Drawing.Point(247, 308) : Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(334, 342)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.BarcodeBuilderUI1, Me.Label1, Me.TextBox1, Me.OK_Button, Me.Cancel_Button})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Barcode Wizard"
    End Sub
    Friend WithEvents BarcodeBuilderUI1 As Neodynamic.SDK.BarcodeBuilderUI.BarcodeBuilderUI
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
