Partial Class ScreenDesigner
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScreenDesigner))
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Controls.Add(Me.TabPage10)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Enabled = False
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(160, 537)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.ScreenNameSetButton)
        Me.TabPage1.Controls.Add(Me.ScreenNameTextBox)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 94)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(152, 439)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Screen Name"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 74)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(146, 362)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tips"
        '
        'TextBox3
        '
        Me.TextBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox3.Location = New System.Drawing.Point(6, 101)
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox3.Size = New System.Drawing.Size(135, 256)
        Me.TextBox3.TabIndex = 19
        Me.TextBox3.Text = "Name of the screen is determined here."
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(6, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(134, 76)
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'ScreenNameSetButton
        '
        Me.ScreenNameSetButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScreenNameSetButton.Location = New System.Drawing.Point(3, 45)
        Me.ScreenNameSetButton.Name = "ScreenNameSetButton"
        Me.ScreenNameSetButton.Size = New System.Drawing.Size(146, 23)
        Me.ScreenNameSetButton.TabIndex = 16
        Me.ScreenNameSetButton.Text = "Set"
        Me.ScreenNameSetButton.UseVisualStyleBackColor = True
        '
        'ScreenNameTextBox
        '
        Me.ScreenNameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScreenNameTextBox.Location = New System.Drawing.Point(3, 19)
        Me.ScreenNameTextBox.Name = "ScreenNameTextBox"
        Me.ScreenNameTextBox.Size = New System.Drawing.Size(146, 20)
        Me.ScreenNameTextBox.TabIndex = 17
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Screen Name:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.IconSetButton)
        Me.TabPage2.Location = New System.Drawing.Point(4, 94)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(152, 439)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Icon"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.TextBox4)
        Me.GroupBox4.Controls.Add(Me.PictureBox4)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 35)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(146, 546)
        Me.GroupBox4.TabIndex = 21
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Tips"
        '
        'TextBox4
        '
        Me.TextBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox4.Location = New System.Drawing.Point(6, 90)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox4.Size = New System.Drawing.Size(135, 450)
        Me.TextBox4.TabIndex = 20
        Me.TextBox4.Text = "Icon which will be located in Screen's title bar."
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(6, 19)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(134, 65)
        Me.PictureBox4.TabIndex = 16
        Me.PictureBox4.TabStop = False
        '
        'IconSetButton
        '
        Me.IconSetButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IconSetButton.Location = New System.Drawing.Point(3, 6)
        Me.IconSetButton.Name = "IconSetButton"
        Me.IconSetButton.Size = New System.Drawing.Size(146, 23)
        Me.IconSetButton.TabIndex = 20
        Me.IconSetButton.Text = "Set"
        Me.IconSetButton.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.TopMostCheckBox)
        Me.TabPage3.Controls.Add(Me.ScreenStyleComboBox)
        Me.TabPage3.Controls.Add(Me.GroupBox10)
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Location = New System.Drawing.Point(4, 94)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(152, 439)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Style"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TopMostCheckBox
        '
        Me.TopMostCheckBox.AutoSize = True
        Me.TopMostCheckBox.Location = New System.Drawing.Point(3, 48)
        Me.TopMostCheckBox.Name = "TopMostCheckBox"
        Me.TopMostCheckBox.Size = New System.Drawing.Size(71, 17)
        Me.TopMostCheckBox.TabIndex = 24
        Me.TopMostCheckBox.Text = "Top Most"
        Me.TopMostCheckBox.UseVisualStyleBackColor = True
        '
        'ScreenStyleComboBox
        '
        Me.ScreenStyleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ScreenStyleComboBox.DropDownWidth = 200
        Me.ScreenStyleComboBox.FormattingEnabled = True
        Me.ScreenStyleComboBox.Items.AddRange(New Object() {"None", "FixedSingle", "Fixed3D", "FixedDialog", "Sizable", "FixedToolWindow", "SizebleToolWindow"})
        Me.ScreenStyleComboBox.Location = New System.Drawing.Point(3, 21)
        Me.ScreenStyleComboBox.Name = "ScreenStyleComboBox"
        Me.ScreenStyleComboBox.Size = New System.Drawing.Size(146, 21)
        Me.ScreenStyleComboBox.TabIndex = 41
        '
        'GroupBox10
        '
        Me.GroupBox10.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox10.Controls.Add(Me.PictureBox9)
        Me.GroupBox10.Controls.Add(Me.TextBox12)
        Me.GroupBox10.Location = New System.Drawing.Point(3, 71)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(146, 473)
        Me.GroupBox10.TabIndex = 40
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Tips"
        '
        'PictureBox9
        '
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(7, 19)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(134, 91)
        Me.PictureBox9.TabIndex = 19
        Me.PictureBox9.TabStop = False
        '
        'TextBox12
        '
        Me.TextBox12.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox12.Location = New System.Drawing.Point(6, 116)
        Me.TextBox12.Multiline = True
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.ReadOnly = True
        Me.TextBox12.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox12.Size = New System.Drawing.Size(135, 351)
        Me.TextBox12.TabIndex = 18
        Me.TextBox12.Text = "Contains settings about screen style. Options which starts with ""Fixed"" does not a" & _
            "llow resizing."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 4)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(33, 13)
        Me.Label12.TabIndex = 39
        Me.Label12.Text = "Style:"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox9)
        Me.TabPage4.Controls.Add(Me.OpacityNumeric)
        Me.TabPage4.Controls.Add(Me.Label16)
        Me.TabPage4.Location = New System.Drawing.Point(4, 94)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(152, 439)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Opacity"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox9.Controls.Add(Me.PictureBox8)
        Me.GroupBox9.Controls.Add(Me.TextBox11)
        Me.GroupBox9.Location = New System.Drawing.Point(3, 46)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(146, 499)
        Me.GroupBox9.TabIndex = 37
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Tips"
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(7, 19)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(134, 111)
        Me.PictureBox8.TabIndex = 19
        Me.PictureBox8.TabStop = False
        '
        'TextBox11
        '
        Me.TextBox11.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox11.Location = New System.Drawing.Point(6, 136)
        Me.TextBox11.Multiline = True
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.ReadOnly = True
        Me.TextBox11.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox11.Size = New System.Drawing.Size(135, 357)
        Me.TextBox11.TabIndex = 18
        Me.TextBox11.Text = "Determines screen opacity between 1 and 100."
        '
        'OpacityNumeric
        '
        Me.OpacityNumeric.Location = New System.Drawing.Point(3, 20)
        Me.OpacityNumeric.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.OpacityNumeric.Name = "OpacityNumeric"
        Me.OpacityNumeric.Size = New System.Drawing.Size(146, 20)
        Me.OpacityNumeric.TabIndex = 35
        Me.OpacityNumeric.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(3, 4)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(57, 13)
        Me.Label16.TabIndex = 36
        Me.Label16.Text = "Opacity %:"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.ResizeGroupBox)
        Me.TabPage5.Controls.Add(Me.SizeHightNumeric)
        Me.TabPage5.Controls.Add(Me.Label10)
        Me.TabPage5.Controls.Add(Me.GroupBox7)
        Me.TabPage5.Controls.Add(Me.SizeWidthNumeric)
        Me.TabPage5.Controls.Add(Me.Label11)
        Me.TabPage5.Location = New System.Drawing.Point(4, 94)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(152, 439)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Size"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'ResizeGroupBox
        '
        Me.ResizeGroupBox.Controls.Add(Me.ResizeNumeric)
        Me.ResizeGroupBox.Controls.Add(Me.ResizeButton)
        Me.ResizeGroupBox.Controls.Add(Me.Label77)
        Me.ResizeGroupBox.Location = New System.Drawing.Point(10, 87)
        Me.ResizeGroupBox.Name = "ResizeGroupBox"
        Me.ResizeGroupBox.Size = New System.Drawing.Size(136, 74)
        Me.ResizeGroupBox.TabIndex = 40
        Me.ResizeGroupBox.TabStop = False
        Me.ResizeGroupBox.Text = "Resize"
        '
        'ResizeButton
        '
        Me.ResizeButton.Location = New System.Drawing.Point(6, 43)
        Me.ResizeButton.Name = "ResizeButton"
        Me.ResizeButton.Size = New System.Drawing.Size(124, 23)
        Me.ResizeButton.TabIndex = 2
        Me.ResizeButton.Text = "Resize"
        Me.ResizeButton.UseVisualStyleBackColor = True
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(115, 19)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(15, 13)
        Me.Label77.TabIndex = 1
        Me.Label77.Text = "%"
        '
        'SizeHightNumeric
        '
        Me.SizeHightNumeric.Location = New System.Drawing.Point(3, 61)
        Me.SizeHightNumeric.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.SizeHightNumeric.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.SizeHightNumeric.Name = "SizeHightNumeric"
        Me.SizeHightNumeric.Size = New System.Drawing.Size(146, 20)
        Me.SizeHightNumeric.TabIndex = 38
        Me.SizeHightNumeric.Value = New Decimal(New Integer() {400, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 44)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 13)
        Me.Label10.TabIndex = 39
        Me.Label10.Text = "Height:"
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.PictureBox6)
        Me.GroupBox7.Controls.Add(Me.TextBox8)
        Me.GroupBox7.Location = New System.Drawing.Point(3, 167)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(146, 379)
        Me.GroupBox7.TabIndex = 37
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Tips"
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(7, 19)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(134, 90)
        Me.PictureBox6.TabIndex = 19
        Me.PictureBox6.TabStop = False
        '
        'TextBox8
        '
        Me.TextBox8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox8.Location = New System.Drawing.Point(6, 115)
        Me.TextBox8.Multiline = True
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.ReadOnly = True
        Me.TextBox8.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox8.Size = New System.Drawing.Size(135, 258)
        Me.TextBox8.TabIndex = 18
        Me.TextBox8.Text = "Determines Screen's size. Screen can be resized by dragging from the borders also" & _
            "."
        '
        'SizeWidthNumeric
        '
        Me.SizeWidthNumeric.Location = New System.Drawing.Point(3, 21)
        Me.SizeWidthNumeric.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.SizeWidthNumeric.Minimum = New Decimal(New Integer() {150, 0, 0, 0})
        Me.SizeWidthNumeric.Name = "SizeWidthNumeric"
        Me.SizeWidthNumeric.Size = New System.Drawing.Size(146, 20)
        Me.SizeWidthNumeric.TabIndex = 35
        Me.SizeWidthNumeric.Value = New Decimal(New Integer() {600, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 4)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(38, 13)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "Width:"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.ScreenLocYNumeric)
        Me.TabPage6.Controls.Add(Me.Label9)
        Me.TabPage6.Controls.Add(Me.GroupBox6)
        Me.TabPage6.Controls.Add(Me.ScreenLocXNumeric)
        Me.TabPage6.Controls.Add(Me.Label8)
        Me.TabPage6.Location = New System.Drawing.Point(4, 94)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(152, 439)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Location"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'ScreenLocYNumeric
        '
        Me.ScreenLocYNumeric.Location = New System.Drawing.Point(3, 61)
        Me.ScreenLocYNumeric.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.ScreenLocYNumeric.Minimum = New Decimal(New Integer() {20000, 0, 0, -2147483648})
        Me.ScreenLocYNumeric.Name = "ScreenLocYNumeric"
        Me.ScreenLocYNumeric.Size = New System.Drawing.Size(146, 20)
        Me.ScreenLocYNumeric.TabIndex = 33
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 44)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(123, 13)
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "Screen Start Location Y:"
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.PictureBox5)
        Me.GroupBox6.Controls.Add(Me.TextBox7)
        Me.GroupBox6.Location = New System.Drawing.Point(3, 87)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(146, 422)
        Me.GroupBox6.TabIndex = 32
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Tips"
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(7, 19)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(134, 111)
        Me.PictureBox5.TabIndex = 19
        Me.PictureBox5.TabStop = False
        '
        'TextBox7
        '
        Me.TextBox7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox7.Location = New System.Drawing.Point(6, 136)
        Me.TextBox7.Multiline = True
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.ReadOnly = True
        Me.TextBox7.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox7.Size = New System.Drawing.Size(135, 280)
        Me.TextBox7.TabIndex = 18
        Me.TextBox7.Text = "Determines screen opening location."
        '
        'ScreenLocXNumeric
        '
        Me.ScreenLocXNumeric.Location = New System.Drawing.Point(3, 21)
        Me.ScreenLocXNumeric.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.ScreenLocXNumeric.Minimum = New Decimal(New Integer() {20000, 0, 0, -2147483648})
        Me.ScreenLocXNumeric.Name = "ScreenLocXNumeric"
        Me.ScreenLocXNumeric.Size = New System.Drawing.Size(146, 20)
        Me.ScreenLocXNumeric.TabIndex = 30
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(123, 13)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Screen Start Location X:"
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.BackImageClrButton)
        Me.TabPage7.Controls.Add(Me.BackImageSetButton)
        Me.TabPage7.Controls.Add(Me.BackColorTextBox)
        Me.TabPage7.Controls.Add(Me.BackImageLayoutComboBox)
        Me.TabPage7.Controls.Add(Me.Label13)
        Me.TabPage7.Controls.Add(Me.Label14)
        Me.TabPage7.Controls.Add(Me.GroupBox8)
        Me.TabPage7.Controls.Add(Me.Label15)
        Me.TabPage7.Location = New System.Drawing.Point(4, 94)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(152, 439)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Back Ground"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'BackImageClrButton
        '
        Me.BackImageClrButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BackImageClrButton.Location = New System.Drawing.Point(3, 88)
        Me.BackImageClrButton.Name = "BackImageClrButton"
        Me.BackImageClrButton.Size = New System.Drawing.Size(146, 23)
        Me.BackImageClrButton.TabIndex = 40
        Me.BackImageClrButton.Text = "Clear"
        Me.BackImageClrButton.UseVisualStyleBackColor = True
        '
        'BackImageSetButton
        '
        Me.BackImageSetButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BackImageSetButton.Location = New System.Drawing.Point(3, 59)
        Me.BackImageSetButton.Name = "BackImageSetButton"
        Me.BackImageSetButton.Size = New System.Drawing.Size(146, 23)
        Me.BackImageSetButton.TabIndex = 39
        Me.BackImageSetButton.Text = "Set image"
        Me.BackImageSetButton.UseVisualStyleBackColor = True
        '
        'BackColorTextBox
        '
        Me.BackColorTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BackColorTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BackColorTextBox.Location = New System.Drawing.Point(3, 19)
        Me.BackColorTextBox.Name = "BackColorTextBox"
        Me.BackColorTextBox.ReadOnly = True
        Me.BackColorTextBox.Size = New System.Drawing.Size(146, 20)
        Me.BackColorTextBox.TabIndex = 38
        '
        'BackImageLayoutComboBox
        '
        Me.BackImageLayoutComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BackImageLayoutComboBox.DropDownWidth = 200
        Me.BackImageLayoutComboBox.FormattingEnabled = True
        Me.BackImageLayoutComboBox.Items.AddRange(New Object() {"None", "Tile", "Center", "Stretch", "Zoom"})
        Me.BackImageLayoutComboBox.Location = New System.Drawing.Point(3, 129)
        Me.BackImageLayoutComboBox.Name = "BackImageLayoutComboBox"
        Me.BackImageLayoutComboBox.Size = New System.Drawing.Size(146, 21)
        Me.BackImageLayoutComboBox.TabIndex = 33
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(3, 113)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(74, 13)
        Me.Label13.TabIndex = 34
        Me.Label13.Text = "Image Layout:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(3, 43)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(99, 13)
        Me.Label14.TabIndex = 32
        Me.Label14.Text = "Background image:"
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.Controls.Add(Me.TextBox9)
        Me.GroupBox8.Controls.Add(Me.PictureBox7)
        Me.GroupBox8.Location = New System.Drawing.Point(3, 156)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(146, 354)
        Me.GroupBox8.TabIndex = 30
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Tips"
        '
        'TextBox9
        '
        Me.TextBox9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox9.Location = New System.Drawing.Point(6, 126)
        Me.TextBox9.Multiline = True
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.ReadOnly = True
        Me.TextBox9.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox9.Size = New System.Drawing.Size(135, 223)
        Me.TextBox9.TabIndex = 21
        Me.TextBox9.Text = "Determines screen's background color, picture and picture position."
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(6, 19)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(134, 101)
        Me.PictureBox7.TabIndex = 16
        Me.PictureBox7.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(3, 3)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(94, 13)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "Background color:"
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.GroupBox5)
        Me.TabPage8.Controls.Add(Me.RefreshNumeric)
        Me.TabPage8.Controls.Add(Me.Label7)
        Me.TabPage8.Location = New System.Drawing.Point(4, 94)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(152, 439)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "Refresh Time"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.TextBox2)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 47)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(146, 425)
        Me.GroupBox5.TabIndex = 29
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Tips"
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.Location = New System.Drawing.Point(6, 19)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox2.Size = New System.Drawing.Size(135, 400)
        Me.TextBox2.TabIndex = 18
        Me.TextBox2.Text = "The property for determining a period for chart, recipe, alarm, activex update an" & _
            "d running screen refresh script in milisecond."
        '
        'RefreshNumeric
        '
        Me.RefreshNumeric.Location = New System.Drawing.Point(3, 21)
        Me.RefreshNumeric.Maximum = New Decimal(New Integer() {600000, 0, 0, 0})
        Me.RefreshNumeric.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.RefreshNumeric.Name = "RefreshNumeric"
        Me.RefreshNumeric.Size = New System.Drawing.Size(146, 20)
        Me.RefreshNumeric.TabIndex = 27
        Me.RefreshNumeric.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(135, 13)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Screen Refresh Time (ms.):"
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.ScreenNoNumeric)
        Me.TabPage9.Controls.Add(Me.GroupBox2)
        Me.TabPage9.Controls.Add(Me.ScreenNoButton)
        Me.TabPage9.Controls.Add(Me.Label2)
        Me.TabPage9.Location = New System.Drawing.Point(4, 94)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(152, 439)
        Me.TabPage9.TabIndex = 8
        Me.TabPage9.Text = "Screen Number"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'ScreenNoNumeric
        '
        Me.ScreenNoNumeric.Location = New System.Drawing.Point(3, 20)
        Me.ScreenNoNumeric.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.ScreenNoNumeric.Name = "ScreenNoNumeric"
        Me.ScreenNoNumeric.Size = New System.Drawing.Size(146, 20)
        Me.ScreenNoNumeric.TabIndex = 17
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.TextBox5)
        Me.GroupBox2.Controls.Add(Me.PictureBox2)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 74)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(146, 363)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tips"
        '
        'TextBox5
        '
        Me.TextBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox5.Location = New System.Drawing.Point(5, 161)
        Me.TextBox5.Multiline = True
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox5.Size = New System.Drawing.Size(135, 196)
        Me.TextBox5.TabIndex = 20
        Me.TextBox5.Text = resources.GetString("TextBox5.Text")
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(6, 19)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(134, 137)
        Me.PictureBox2.TabIndex = 16
        Me.PictureBox2.TabStop = False
        '
        'ScreenNoButton
        '
        Me.ScreenNoButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScreenNoButton.Location = New System.Drawing.Point(3, 45)
        Me.ScreenNoButton.Name = "ScreenNoButton"
        Me.ScreenNoButton.Size = New System.Drawing.Size(146, 23)
        Me.ScreenNoButton.TabIndex = 19
        Me.ScreenNoButton.Text = "Set"
        Me.ScreenNoButton.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Screen Number:"
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.RefreshScriptListButton)
        Me.TabPage10.Controls.Add(Me.RefreshScriptNumeric)
        Me.TabPage10.Controls.Add(Me.Label6)
        Me.TabPage10.Controls.Add(Me.CloseScriptComboBox)
        Me.TabPage10.Controls.Add(Me.Label5)
        Me.TabPage10.Controls.Add(Me.RefreshScriptComboBox)
        Me.TabPage10.Controls.Add(Me.Label4)
        Me.TabPage10.Controls.Add(Me.LoadScriptComboBox)
        Me.TabPage10.Controls.Add(Me.GroupBox3)
        Me.TabPage10.Controls.Add(Me.Label3)
        Me.TabPage10.Location = New System.Drawing.Point(4, 94)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(152, 439)
        Me.TabPage10.TabIndex = 9
        Me.TabPage10.Text = "Function"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'RefreshScriptListButton
        '
        Me.RefreshScriptListButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RefreshScriptListButton.Location = New System.Drawing.Point(3, 165)
        Me.RefreshScriptListButton.Name = "RefreshScriptListButton"
        Me.RefreshScriptListButton.Size = New System.Drawing.Size(146, 23)
        Me.RefreshScriptListButton.TabIndex = 27
        Me.RefreshScriptListButton.Text = "Refresh Script List"
        Me.RefreshScriptListButton.UseVisualStyleBackColor = True
        '
        'RefreshScriptNumeric
        '
        Me.RefreshScriptNumeric.Location = New System.Drawing.Point(3, 100)
        Me.RefreshScriptNumeric.Maximum = New Decimal(New Integer() {600000, 0, 0, 0})
        Me.RefreshScriptNumeric.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.RefreshScriptNumeric.Name = "RefreshScriptNumeric"
        Me.RefreshScriptNumeric.Size = New System.Drawing.Size(146, 20)
        Me.RefreshScriptNumeric.TabIndex = 25
        Me.RefreshScriptNumeric.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 83)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(135, 13)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Screen Refresh Time (ms.):"
        '
        'CloseScriptComboBox
        '
        Me.CloseScriptComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CloseScriptComboBox.DropDownWidth = 200
        Me.CloseScriptComboBox.FormattingEnabled = True
        Me.CloseScriptComboBox.Location = New System.Drawing.Point(3, 138)
        Me.CloseScriptComboBox.Name = "CloseScriptComboBox"
        Me.CloseScriptComboBox.Size = New System.Drawing.Size(146, 21)
        Me.CloseScriptComboBox.TabIndex = 23
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 122)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(111, 13)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Screen Closing Script:"
        '
        'RefreshScriptComboBox
        '
        Me.RefreshScriptComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RefreshScriptComboBox.DropDownWidth = 200
        Me.RefreshScriptComboBox.FormattingEnabled = True
        Me.RefreshScriptComboBox.Location = New System.Drawing.Point(3, 59)
        Me.RefreshScriptComboBox.Name = "RefreshScriptComboBox"
        Me.RefreshScriptComboBox.Size = New System.Drawing.Size(146, 21)
        Me.RefreshScriptComboBox.TabIndex = 21
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 13)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Screen Refresh Script:"
        '
        'LoadScriptComboBox
        '
        Me.LoadScriptComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LoadScriptComboBox.DropDownWidth = 200
        Me.LoadScriptComboBox.FormattingEnabled = True
        Me.LoadScriptComboBox.Location = New System.Drawing.Point(3, 19)
        Me.LoadScriptComboBox.Name = "LoadScriptComboBox"
        Me.LoadScriptComboBox.Size = New System.Drawing.Size(146, 21)
        Me.LoadScriptComboBox.TabIndex = 16
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.TextBox6)
        Me.GroupBox3.Controls.Add(Me.PictureBox3)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 194)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(146, 243)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Tips"
        '
        'TextBox6
        '
        Me.TextBox6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox6.Location = New System.Drawing.Point(6, 126)
        Me.TextBox6.Multiline = True
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox6.Size = New System.Drawing.Size(135, 112)
        Me.TextBox6.TabIndex = 21
        Me.TextBox6.Text = "Scripts created in Script Writer section."
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(6, 19)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(134, 101)
        Me.PictureBox3.TabIndex = 16
        Me.PictureBox3.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(115, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Screen Loading Script:"
        '
        'Timer4
        '
        Me.Timer4.Interval = 10
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.TagUsageGroupBox)
        Me.Panel3.Controls.Add(Me.ValueGroupBox)
        Me.Panel3.Controls.Add(Me.TipsGroupBox)
        Me.Panel3.Controls.Add(Me.TreeView2)
        Me.Panel3.Controls.Add(Me.TextGroupBox)
        Me.Panel3.Controls.Add(Me.ImageGroupBox)
        Me.Panel3.Controls.Add(Me.EnableGroupBox)
        Me.Panel3.Controls.Add(Me.SizeGroupBox)
        Me.Panel3.Controls.Add(Me.AnimationGroupBox)
        Me.Panel3.Controls.Add(Me.BackGroupBox)
        Me.Panel3.Controls.Add(Me.FunctionGroupBox)
        Me.Panel3.Controls.Add(Me.SymValGroupBox)
        Me.Panel3.Controls.Add(Me.StyleGroupBox)
        Me.Panel3.Controls.Add(Me.ChartStyleGroupBox)
        Me.Panel3.Controls.Add(Me.ChartValGroupBox)
        Me.Panel3.Controls.Add(Me.ForeGroupBox)
        Me.Panel3.Location = New System.Drawing.Point(160, 400)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(688, 160)
        Me.Panel3.TabIndex = 17
        '
        'TagUsageGroupBox
        '
        Me.TagUsageGroupBox.Controls.Add(Me.TagUsageCheckBox)
        Me.TagUsageGroupBox.Controls.Add(Me.TagUsageDtGrid)
        Me.TagUsageGroupBox.Location = New System.Drawing.Point(135, 0)
        Me.TagUsageGroupBox.Name = "TagUsageGroupBox"
        Me.TagUsageGroupBox.Size = New System.Drawing.Size(533, 160)
        Me.TagUsageGroupBox.TabIndex = 24
        Me.TagUsageGroupBox.TabStop = False
        '
        'TagUsageCheckBox
        '
        Me.TagUsageCheckBox.AutoSize = True
        Me.TagUsageCheckBox.Location = New System.Drawing.Point(5, 141)
        Me.TagUsageCheckBox.Name = "TagUsageCheckBox"
        Me.TagUsageCheckBox.Size = New System.Drawing.Size(130, 17)
        Me.TagUsageCheckBox.TabIndex = 1
        Me.TagUsageCheckBox.Text = "Hide Unused Property"
        Me.TagUsageCheckBox.UseVisualStyleBackColor = True
        '
        'TagUsageDtGrid
        '
        Me.TagUsageDtGrid.AllowUserToAddRows = False
        Me.TagUsageDtGrid.AllowUserToDeleteRows = False
        Me.TagUsageDtGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TagUsageDtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TagUsageDtGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column6, Me.Column7, Me.Column8})
        Me.TagUsageDtGrid.Location = New System.Drawing.Point(0, 0)
        Me.TagUsageDtGrid.Name = "TagUsageDtGrid"
        Me.TagUsageDtGrid.ReadOnly = True
        Me.TagUsageDtGrid.RowHeadersWidth = 25
        Me.TagUsageDtGrid.Size = New System.Drawing.Size(532, 135)
        Me.TagUsageDtGrid.TabIndex = 0
        '
        'Column6
        '
        Me.Column6.HeaderText = "Property Name"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 180
        '
        'Column7
        '
        Me.Column7.HeaderText = "Parameter 1"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Width = 150
        '
        'Column8
        '
        Me.Column8.HeaderText = "Parameter 2"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Width = 150
        '
        'ValueGroupBox
        '
        Me.ValueGroupBox.Controls.Add(Me.ValueThousandCheck)
        Me.ValueGroupBox.Controls.Add(Me.ValueDecPlace)
        Me.ValueGroupBox.Controls.Add(Me.ValueGaugeWizard)
        Me.ValueGroupBox.Controls.Add(Me.Label67)
        Me.ValueGroupBox.Controls.Add(Me.ValueGaugeControl)
        Me.ValueGroupBox.Controls.Add(Me.Label66)
        Me.ValueGroupBox.Controls.Add(Me.ValueLargeChange)
        Me.ValueGroupBox.Controls.Add(Me.Label65)
        Me.ValueGroupBox.Controls.Add(Me.ValueSmallChange)
        Me.ValueGroupBox.Controls.Add(Me.Label64)
        Me.ValueGroupBox.Controls.Add(Me.ValIncDecStep)
        Me.ValueGroupBox.Controls.Add(Me.Label63)
        Me.ValueGroupBox.Controls.Add(Me.Label61)
        Me.ValueGroupBox.Controls.Add(Me.ValueMin)
        Me.ValueGroupBox.Controls.Add(Me.Label62)
        Me.ValueGroupBox.Controls.Add(Me.ValueMax)
        Me.ValueGroupBox.Controls.Add(Me.ValueTagSet)
        Me.ValueGroupBox.Controls.Add(Me.Label60)
        Me.ValueGroupBox.Controls.Add(Me.ValueTag)
        Me.ValueGroupBox.Location = New System.Drawing.Point(135, 0)
        Me.ValueGroupBox.Name = "ValueGroupBox"
        Me.ValueGroupBox.Size = New System.Drawing.Size(533, 160)
        Me.ValueGroupBox.TabIndex = 21
        Me.ValueGroupBox.TabStop = False
        '
        'ValueThousandCheck
        '
        Me.ValueThousandCheck.AutoSize = True
        Me.ValueThousandCheck.Location = New System.Drawing.Point(286, 130)
        Me.ValueThousandCheck.Name = "ValueThousandCheck"
        Me.ValueThousandCheck.Size = New System.Drawing.Size(123, 17)
        Me.ValueThousandCheck.TabIndex = 66
        Me.ValueThousandCheck.Text = "Thousand Separator"
        Me.ValueThousandCheck.UseVisualStyleBackColor = True
        '
        'ValueDecPlace
        '
        Me.ValueDecPlace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ValueDecPlace.FormattingEnabled = True
        Me.ValueDecPlace.Items.AddRange(New Object() {"0", "0,0", "0,00", "0,000", "0,0000", "0,00000", "0,000000", "0,0000000", "0,00000000", "0,000000000"})
        Me.ValueDecPlace.Location = New System.Drawing.Point(83, 128)
        Me.ValueDecPlace.Name = "ValueDecPlace"
    End Sub

End Class
