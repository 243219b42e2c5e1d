<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BitInTagDialog
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Bit0 = New System.Windows.Forms.CheckBox()
        Me.Bit1 = New System.Windows.Forms.CheckBox()
        Me.Bit2 = New System.Windows.Forms.CheckBox()
        Me.Bit3 = New System.Windows.Forms.CheckBox()
        Me.Bit4 = New System.Windows.Forms.CheckBox()
        Me.Bit5 = New System.Windows.Forms.CheckBox()
        Me.Bit6 = New System.Windows.Forms.CheckBox()
        Me.Bit7 = New System.Windows.Forms.CheckBox()
        Me.Bit8 = New System.Windows.Forms.CheckBox()
        Me.Bit9 = New System.Windows.Forms.CheckBox()
        Me.Bit10 = New System.Windows.Forms.CheckBox()
        Me.Bit11 = New System.Windows.Forms.CheckBox()
        Me.Bit12 = New System.Windows.Forms.CheckBox()
        Me.Bit13 = New System.Windows.Forms.CheckBox()
        Me.Bit14 = New System.Windows.Forms.CheckBox()
        Me.Bit15 = New System.Windows.Forms.CheckBox()
        Me.Bit16 = New System.Windows.Forms.CheckBox()
        Me.Bit17 = New System.Windows.Forms.CheckBox()
        Me.Bit18 = New System.Windows.Forms.CheckBox()
        Me.Bit19 = New System.Windows.Forms.CheckBox()
        Me.Bit20 = New System.Windows.Forms.CheckBox()
        Me.Bit21 = New System.Windows.Forms.CheckBox()
        Me.Bit22 = New System.Windows.Forms.CheckBox()
        Me.Bit23 = New System.Windows.Forms.CheckBox()
        Me.Bit24 = New System.Windows.Forms.CheckBox()
        Me.Bit25 = New System.Windows.Forms.CheckBox()
        Me.Bit26 = New System.Windows.Forms.CheckBox()
        Me.Bit27 = New System.Windows.Forms.CheckBox()
        Me.Bit28 = New System.Windows.Forms.CheckBox()
        Me.Bit29 = New System.Windows.Forms.CheckBox()
        Me.Bit30 = New System.Windows.Forms.CheckBox()
        Me.Bit31 = New System.Windows.Forms.CheckBox()
        Me.Bit0.Name = "Bit0" : Me.Bit0.Text = "Bit 0" : Me.Bit0.Location = New System.Drawing.Point(12, 44) : Me.Bit0.Size = New System.Drawing.Size(58, 22)
        Me.Bit1.Name = "Bit1" : Me.Bit1.Text = "Bit 1" : Me.Bit1.Location = New System.Drawing.Point(72, 44) : Me.Bit1.Size = New System.Drawing.Size(58, 22)
        Me.Bit2.Name = "Bit2" : Me.Bit2.Text = "Bit 2" : Me.Bit2.Location = New System.Drawing.Point(132, 44) : Me.Bit2.Size = New System.Drawing.Size(58, 22)
        Me.Bit3.Name = "Bit3" : Me.Bit3.Text = "Bit 3" : Me.Bit3.Location = New System.Drawing.Point(192, 44) : Me.Bit3.Size = New System.Drawing.Size(58, 22)
        Me.Bit4.Name = "Bit4" : Me.Bit4.Text = "Bit 4" : Me.Bit4.Location = New System.Drawing.Point(252, 44) : Me.Bit4.Size = New System.Drawing.Size(58, 22)
        Me.Bit5.Name = "Bit5" : Me.Bit5.Text = "Bit 5" : Me.Bit5.Location = New System.Drawing.Point(312, 44) : Me.Bit5.Size = New System.Drawing.Size(58, 22)
        Me.Bit6.Name = "Bit6" : Me.Bit6.Text = "Bit 6" : Me.Bit6.Location = New System.Drawing.Point(372, 44) : Me.Bit6.Size = New System.Drawing.Size(58, 22)
        Me.Bit7.Name = "Bit7" : Me.Bit7.Text = "Bit 7" : Me.Bit7.Location = New System.Drawing.Point(432, 44) : Me.Bit7.Size = New System.Drawing.Size(58, 22)
        Me.Bit8.Name = "Bit8" : Me.Bit8.Text = "Bit 8" : Me.Bit8.Location = New System.Drawing.Point(12, 70) : Me.Bit8.Size = New System.Drawing.Size(58, 22)
        Me.Bit9.Name = "Bit9" : Me.Bit9.Text = "Bit 9" : Me.Bit9.Location = New System.Drawing.Point(72, 70) : Me.Bit9.Size = New System.Drawing.Size(58, 22)
        Me.Bit10.Name = "Bit10" : Me.Bit10.Text = "Bit 10" : Me.Bit10.Location = New System.Drawing.Point(132, 70) : Me.Bit10.Size = New System.Drawing.Size(58, 22)
        Me.Bit11.Name = "Bit11" : Me.Bit11.Text = "Bit 11" : Me.Bit11.Location = New System.Drawing.Point(192, 70) : Me.Bit11.Size = New System.Drawing.Size(58, 22)
        Me.Bit12.Name = "Bit12" : Me.Bit12.Text = "Bit 12" : Me.Bit12.Location = New System.Drawing.Point(252, 70) : Me.Bit12.Size = New System.Drawing.Size(58, 22)
        Me.Bit13.Name = "Bit13" : Me.Bit13.Text = "Bit 13" : Me.Bit13.Location = New System.Drawing.Point(312, 70) : Me.Bit13.Size = New System.Drawing.Size(58, 22)
        Me.Bit14.Name = "Bit14" : Me.Bit14.Text = "Bit 14" : Me.Bit14.Location = New System.Drawing.Point(372, 70) : Me.Bit14.Size = New System.Drawing.Size(58, 22)
        Me.Bit15.Name = "Bit15" : Me.Bit15.Text = "Bit 15" : Me.Bit15.Location = New System.Drawing.Point(432, 70) : Me.Bit15.Size = New System.Drawing.Size(58, 22)
        Me.Bit16.Name = "Bit16" : Me.Bit16.Text = "Bit 16" : Me.Bit16.Location = New System.Drawing.Point(12, 96) : Me.Bit16.Size = New System.Drawing.Size(58, 22)
        Me.Bit17.Name = "Bit17" : Me.Bit17.Text = "Bit 17" : Me.Bit17.Location = New System.Drawing.Point(72, 96) : Me.Bit17.Size = New System.Drawing.Size(58, 22)
        Me.Bit18.Name = "Bit18" : Me.Bit18.Text = "Bit 18" : Me.Bit18.Location = New System.Drawing.Point(132, 96) : Me.Bit18.Size = New System.Drawing.Size(58, 22)
        Me.Bit19.Name = "Bit19" : Me.Bit19.Text = "Bit 19" : Me.Bit19.Location = New System.Drawing.Point(192, 96) : Me.Bit19.Size = New System.Drawing.Size(58, 22)
        Me.Bit20.Name = "Bit20" : Me.Bit20.Text = "Bit 20" : Me.Bit20.Location = New System.Drawing.Point(252, 96) : Me.Bit20.Size = New System.Drawing.Size(58, 22)
        Me.Bit21.Name = "Bit21" : Me.Bit21.Text = "Bit 21" : Me.Bit21.Location = New System.Drawing.Point(312, 96) : Me.Bit21.Size = New System.Drawing.Size(58, 22)
        Me.Bit22.Name = "Bit22" : Me.Bit22.Text = "Bit 22" : Me.Bit22.Location = New System.Drawing.Point(372, 96) : Me.Bit22.Size = New System.Drawing.Size(58, 22)
        Me.Bit23.Name = "Bit23" : Me.Bit23.Text = "Bit 23" : Me.Bit23.Location = New System.Drawing.Point(432, 96) : Me.Bit23.Size = New System.Drawing.Size(58, 22)
        Me.Bit24.Name = "Bit24" : Me.Bit24.Text = "Bit 24" : Me.Bit24.Location = New System.Drawing.Point(12, 122) : Me.Bit24.Size = New System.Drawing.Size(58, 22)
        Me.Bit25.Name = "Bit25" : Me.Bit25.Text = "Bit 25" : Me.Bit25.Location = New System.Drawing.Point(72, 122) : Me.Bit25.Size = New System.Drawing.Size(58, 22)
        Me.Bit26.Name = "Bit26" : Me.Bit26.Text = "Bit 26" : Me.Bit26.Location = New System.Drawing.Point(132, 122) : Me.Bit26.Size = New System.Drawing.Size(58, 22)
        Me.Bit27.Name = "Bit27" : Me.Bit27.Text = "Bit 27" : Me.Bit27.Location = New System.Drawing.Point(192, 122) : Me.Bit27.Size = New System.Drawing.Size(58, 22)
        Me.Bit28.Name = "Bit28" : Me.Bit28.Text = "Bit 28" : Me.Bit28.Location = New System.Drawing.Point(252, 122) : Me.Bit28.Size = New System.Drawing.Size(58, 22)
        Me.Bit29.Name = "Bit29" : Me.Bit29.Text = "Bit 29" : Me.Bit29.Location = New System.Drawing.Point(312, 122) : Me.Bit29.Size = New System.Drawing.Size(58, 22)
        Me.Bit30.Name = "Bit30" : Me.Bit30.Text = "Bit 30" : Me.Bit30.Location = New System.Drawing.Point(372, 122) : Me.Bit30.Size = New System.Drawing.Size(58, 22)
        Me.Bit31.Name = "Bit31" : Me.Bit31.Text = "Bit 31" : Me.Bit31.Location = New System.Drawing.Point(432, 122) : Me.Bit31.Size = New System.Drawing.Size(58, 22)
        Me.Label1.Text = "Tag" : Me.Label1.Location = New System.Drawing.Point(12, 15) : Me.Label1.AutoSize = True
        Me.TextBox1.Location = New System.Drawing.Point(60, 12) : Me.TextBox1.Width = 200 : Me.TextBox1.ReadOnly = True
        Me.OK_Button.Text = "OK" : Me.OK_Button.Location = New System.Drawing.Point(330, 156)
        Me.Cancel_Button.Text = "Cancel" : Me.Cancel_Button.Location = New System.Drawing.Point(410, 156) : Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(496, 190)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TextBox1, Me.OK_Button, Me.Cancel_Button})
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Bit0, Me.Bit1, Me.Bit2, Me.Bit3, Me.Bit4, Me.Bit5, Me.Bit6, Me.Bit7, Me.Bit8, Me.Bit9, Me.Bit10, Me.Bit11, Me.Bit12, Me.Bit13, Me.Bit14, Me.Bit15, Me.Bit16, Me.Bit17, Me.Bit18, Me.Bit19, Me.Bit20, Me.Bit21, Me.Bit22, Me.Bit23, Me.Bit24, Me.Bit25, Me.Bit26, Me.Bit27, Me.Bit28, Me.Bit29, Me.Bit30, Me.Bit31})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bit In Tag"
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Bit0 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit1 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit2 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit3 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit4 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit5 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit6 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit7 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit8 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit9 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit10 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit11 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit12 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit13 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit14 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit15 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit16 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit17 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit18 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit19 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit20 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit21 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit22 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit23 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit24 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit25 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit26 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit27 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit28 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit29 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit30 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit31 As System.Windows.Forms.CheckBox
End Class
