Partial Class ControlPanel
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlPanel))
        Me.NumericUpDown7.Value = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NumericUpDown6.Location = New System.Drawing.Point(410, 22)
        Me.NumericUpDown6.Maximum = New Decimal(New Integer() {1800000, 0, 0, 0})
        Me.NumericUpDown6.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDown6.Name = "NumericUpDown6"
        Me.NumericUpDown6.Size = New System.Drawing.Size(63, 20)
        Me.NumericUpDown6.TabIndex = 19
        Me.NumericUpDown6.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(328, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(76, 13)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Time Out (Ms):"
        Me.Button8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button8.Location = New System.Drawing.Point(9, 233)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(704, 23)
        Me.Button8.TabIndex = 17
        Me.Button8.Text = "Tag Synchronization Table and Tag List Synchronized"
        Me.Button8.UseVisualStyleBackColor = True
        Me.TextBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox3.Location = New System.Drawing.Point(194, 48)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(519, 20)
        Me.TextBox3.TabIndex = 16
        Me.TextBox3.Text = "Connection Status"
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.AllowUserToDeleteRows = False
        Me.DataGridView3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column6, Me.Column4, Me.Column5, Me.Column15, Me.Column7, Me.Column16})
        Me.DataGridView3.Location = New System.Drawing.Point(9, 74)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.Size = New System.Drawing.Size(704, 153)
        Me.DataGridView3.TabIndex = 15
        Me.Column6.HeaderText = "Server Ip Address"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column4.HeaderText = "Server Tag Name"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column4.Width = 120
        Me.Column5.HeaderText = "Server Tag Value Type"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column5.Width = 120
        Me.Column15.HeaderText = "Synchronous Tag Name"
        Me.Column15.Name = "Column15"
        Me.Column15.ReadOnly = True
        Me.Column15.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column15.Width = 120
        Me.Column7.HeaderText = "Read/Write"
        Me.Column7.Items.AddRange(New Object() {"Read Write", "Read Only", "Write Only"})
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 80
        Me.Column16.HeaderText = "Synchronous Tag Id"
        Me.Column16.Name = "Column16"
        Me.Column16.ReadOnly = True
        Me.Column16.Visible = False
        Me.Button1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(629, 20)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(84, 23)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Connect"
        Me.Button1.UseVisualStyleBackColor = True
        Me.NumericUpDown2.Location = New System.Drawing.Point(259, 22)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown2.TabIndex = 13
        Me.NumericUpDown2.Value = New Decimal(New Integer() {8000, 0, 0, 0})
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(191, 25)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 13)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "Tcp Ip Port:"
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Ip Address:"
        Me.TextBox2.Location = New System.Drawing.Point(72, 22)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(97, 20)
        Me.TextBox2.TabIndex = 9
        Me.TextBox2.Text = "127.0.0.1"
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.Button31)
        Me.GroupBox4.Controls.Add(Me.IpComboBox)
        Me.GroupBox4.Controls.Add(Me.Button30)
        Me.GroupBox4.Controls.Add(Me.Button4)
        Me.GroupBox4.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.CheckBox3)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 75)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(719, 51)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Client Station Permits For DralaLio Server"
        Me.GroupBox4.Visible = False
        Me.Button31.Location = New System.Drawing.Point(277, 17)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(79, 23)
        Me.Button31.TabIndex = 15
        Me.Button31.Text = "Delete"
        Me.Button31.UseVisualStyleBackColor = True
        Me.IpComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.IpComboBox.FormattingEnabled = True
        Me.IpComboBox.Location = New System.Drawing.Point(141, 18)
        Me.IpComboBox.Name = "IpComboBox"
        Me.IpComboBox.Size = New System.Drawing.Size(130, 21)
        Me.IpComboBox.TabIndex = 14
        Me.Button30.Location = New System.Drawing.Point(68, 17)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(67, 23)
        Me.Button30.TabIndex = 13
        Me.Button30.Text = "Add New"
        Me.Button30.UseVisualStyleBackColor = True
        Me.Button4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.Location = New System.Drawing.Point(629, 18)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(84, 23)
        Me.Button4.TabIndex = 12
        Me.Button4.Text = "Restart"
        Me.Button4.UseVisualStyleBackColor = True
        Me.NumericUpDown1.Location = New System.Drawing.Point(531, 20)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(57, 20)
        Me.NumericUpDown1.TabIndex = 11
        Me.NumericUpDown1.Value = New Decimal(New Integer() {8000, 0, 0, 0})
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(496, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Port:"
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Ip Address:"
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(379, 21)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(102, 17)
        Me.CheckBox3.TabIndex = 6
        Me.CheckBox3.Text = "Enable All Client"
        Me.CheckBox3.UseVisualStyleBackColor = True
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(267, 29)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(355, 17)
        Me.RadioButton4.TabIndex = 5
        Me.RadioButton4.Text = "Server and Client (Enable Remote Connection and Connected Server)"
        Me.RadioButton4.UseVisualStyleBackColor = True
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(267, 6)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(172, 17)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.Text = "Client (Only Connection Server)"
        Me.RadioButton3.UseVisualStyleBackColor = True
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(8, 29)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(195, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "Server (Enable Remote Connection)"
        Me.RadioButton2.UseVisualStyleBackColor = True
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(8, 6)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(192, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Local (Disable Remote Connection)"
        Me.RadioButton1.UseVisualStyleBackColor = True
        Me.TabPage4.Controls.Add(Me.GroupBox12)
        Me.TabPage4.Controls.Add(Me.GroupBox8)
        Me.TabPage4.Controls.Add(Me.GroupBox7)
        Me.TabPage4.Controls.Add(Me.Label35)
        Me.TabPage4.Controls.Add(Me.Label34)
        Me.TabPage4.Controls.Add(Me.Label36)
        Me.TabPage4.Controls.Add(Me.Label37)
        Me.TabPage4.Controls.Add(Me.GroupBox13)
        Me.TabPage4.Controls.Add(Me.GroupBox10)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(735, 459)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "SMS & E-Mail"
        Me.TabPage4.UseVisualStyleBackColor = True
        Me.GroupBox12.Controls.Add(Me.Button29)
        Me.GroupBox12.Controls.Add(Me.GsmScriptRadio)
        Me.GroupBox12.Controls.Add(Me.GsmRadio)
        Me.GroupBox12.Location = New System.Drawing.Point(6, 22)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(200, 92)
        Me.GroupBox12.TabIndex = 15
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Select Sms Method:"
        Me.Button29.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button29.Enabled = False
        Me.Button29.Location = New System.Drawing.Point(149, 61)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(45, 23)
        Me.Button29.TabIndex = 18
        Me.Button29.Text = "Edit"
        Me.Button29.UseVisualStyleBackColor = True
        Me.GsmScriptRadio.AutoSize = True
        Me.GsmScriptRadio.Location = New System.Drawing.Point(9, 64)
        Me.GsmScriptRadio.Name = "GsmScriptRadio"
        Me.GsmScriptRadio.Size = New System.Drawing.Size(142, 17)
        Me.GsmScriptRadio.TabIndex = 17
        Me.GsmScriptRadio.Text = "Using Visual Basic Script"
        Me.GsmScriptRadio.UseVisualStyleBackColor = True
        Me.GsmRadio.AutoSize = True
        Me.GsmRadio.Location = New System.Drawing.Point(9, 18)
        Me.GsmRadio.Name = "GsmRadio"
        Me.GsmRadio.Size = New System.Drawing.Size(162, 17)
        Me.GsmRadio.TabIndex = 15
        Me.GsmRadio.Text = "Using Gsm Modem Or Phone"
        Me.GsmRadio.UseVisualStyleBackColor = True
        Me.GroupBox8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.Controls.Add(Me.Button16)
        Me.GroupBox8.Controls.Add(Me.Button10)
        Me.GroupBox8.Controls.Add(Me.Label25)
        Me.GroupBox8.Controls.Add(Me.TextBox10)
        Me.GroupBox8.Controls.Add(Me.TextBox11)
        Me.GroupBox8.Controls.Add(Me.Label26)
        Me.GroupBox8.Controls.Add(Me.Button11)
        Me.GroupBox8.Controls.Add(Me.ComboBox14)
        Me.GroupBox8.Controls.Add(Me.Button12)
        Me.GroupBox8.Location = New System.Drawing.Point(216, 22)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(513, 92)
        Me.GroupBox8.TabIndex = 10
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Telephone List"
        Me.Button16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button16.Location = New System.Drawing.Point(421, 62)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(86, 23)
        Me.Button16.TabIndex = 17
        Me.Button16.Text = "Crossreference"
        Me.Button16.UseVisualStyleBackColor = True
        Me.Button10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button10.Location = New System.Drawing.Point(462, 34)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(45, 23)
        Me.Button10.TabIndex = 16
        Me.Button10.Text = "Send"
        Me.Button10.UseVisualStyleBackColor = True
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(122, 20)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(53, 13)
        Me.Label25.TabIndex = 15
        Me.Label25.Text = "Message:"
        Me.TextBox10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox10.Location = New System.Drawing.Point(125, 36)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(331, 20)
        Me.TextBox10.TabIndex = 14
        Me.TextBox10.Text = "Test Message..."
        Me.TextBox11.Location = New System.Drawing.Point(11, 36)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(108, 20)
        Me.TextBox11.TabIndex = 13
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(6, 20)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(78, 13)
        Me.Label26.TabIndex = 12
        Me.Label26.Text = "Telephone No:"
        Me.Button11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button11.Location = New System.Drawing.Point(307, 62)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(109, 23)
        Me.Button11.TabIndex = 11
        Me.Button11.Text = "Remove Phone List"
        Me.Button11.UseVisualStyleBackColor = True
        Me.ComboBox14.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox14.FormattingEnabled = True
        Me.ComboBox14.Location = New System.Drawing.Point(109, 63)
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.Size = New System.Drawing.Size(192, 21)
        Me.ComboBox14.TabIndex = 10
        Me.Button12.Location = New System.Drawing.Point(11, 62)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(92, 23)
        Me.Button12.TabIndex = 9
        Me.Button12.Text = "Add Phone List"
        Me.Button12.UseVisualStyleBackColor = True
        Me.GroupBox7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.NumericUpDown11)
        Me.GroupBox7.Controls.Add(Me.Label19)
        Me.GroupBox7.Controls.Add(Me.Label39)
        Me.GroupBox7.Controls.Add(Me.NumericUpDown8)
        Me.GroupBox7.Controls.Add(Me.Label38)
        Me.GroupBox7.Controls.Add(Me.TextBox5)
        Me.GroupBox7.Controls.Add(Me.TextBox12)
        Me.GroupBox7.Controls.Add(Me.CheckBox4)
        Me.GroupBox7.Controls.Add(Me.Label23)
        Me.GroupBox7.Controls.Add(Me.Button9)
        Me.GroupBox7.Controls.Add(Me.ComboBox9)
        Me.GroupBox7.Controls.Add(Me.NumericUpDown9)
        Me.GroupBox7.Controls.Add(Me.ComboBox11)
        Me.GroupBox7.Controls.Add(Me.ComboBox12)
        Me.GroupBox7.Controls.Add(Me.ComboBox13)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 123)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(721, 100)
        Me.GroupBox7.TabIndex = 8
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Gms Modem Or Phone Setup"
        Me.NumericUpDown11.Location = New System.Drawing.Point(609, 74)
        Me.NumericUpDown11.Maximum = New Decimal(New Integer() {60000, 0, 0, 0})
        Me.NumericUpDown11.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDown11.Name = "NumericUpDown11"
        Me.NumericUpDown11.Size = New System.Drawing.Size(57, 20)
        Me.NumericUpDown11.TabIndex = 15
        Me.NumericUpDown11.Value = New Decimal(New Integer() {500, 0, 0, 0})
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(207, 23)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(48, 13)
        Me.Label19.TabIndex = 10
        Me.Label19.Text = "Data Bit:"
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(465, 76)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(134, 13)
        Me.Label39.TabIndex = 14
        Me.Label39.Text = "Next Sms Delay Time (Ms):"
        Me.NumericUpDown8.Location = New System.Drawing.Point(260, 21)
        Me.NumericUpDown8.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.NumericUpDown8.Minimum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.NumericUpDown8.Name = "NumericUpDown8"
        Me.NumericUpDown8.Size = New System.Drawing.Size(41, 20)
        Me.NumericUpDown8.TabIndex = 9
        Me.NumericUpDown8.Value = New Decimal(New Integer() {8, 0, 0, 0})
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(225, 77)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(104, 13)
        Me.Label38.TabIndex = 13
        Me.Label38.Text = "Message Center No:"
        Me.TextBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox5.Location = New System.Drawing.Point(389, 19)
        Me.TextBox5.Multiline = True
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox5.Size = New System.Drawing.Size(326, 48)
        Me.TextBox5.TabIndex = 8
        Me.TextBox12.Location = New System.Drawing.Point(335, 73)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.ReadOnly = True
        Me.TextBox12.Size = New System.Drawing.Size(124, 20)
        Me.TextBox12.TabIndex = 1
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(6, 76)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(213, 17)
        Me.CheckBox4.TabIndex = 8
        Me.CheckBox4.Text = "Each Connection Send Msg.Center No."
        Me.CheckBox4.UseVisualStyleBackColor = True
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(207, 49)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(47, 13)
        Me.Label23.TabIndex = 7
        Me.Label23.Text = "Stop Bit:"
        Me.Button9.Location = New System.Drawing.Point(310, 21)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(73, 47)
        Me.Button9.TabIndex = 0
        Me.Button9.Text = "Test Connection"
        Me.Button9.UseVisualStyleBackColor = True
        Me.ComboBox9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox9.FormattingEnabled = True
        Me.ComboBox9.Items.AddRange(New Object() {"None", "XOnXOff", "RequestToSend", "ReqToSend XOnXOff"})
        Me.ComboBox9.Location = New System.Drawing.Point(106, 46)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(94, 21)
        Me.ComboBox9.TabIndex = 4
        Me.NumericUpDown9.Location = New System.Drawing.Point(260, 47)
        Me.NumericUpDown9.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.NumericUpDown9.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown9.Name = "NumericUpDown9"
        Me.NumericUpDown9.Size = New System.Drawing.Size(41, 20)
        Me.NumericUpDown9.TabIndex = 3
        Me.NumericUpDown9.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ComboBox11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox11.FormattingEnabled = True
        Me.ComboBox11.Items.AddRange(New Object() {"Even", "Mark", "None", "Odd", "Space"})
        Me.ComboBox11.Location = New System.Drawing.Point(106, 19)
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.Size = New System.Drawing.Size(94, 21)
        Me.ComboBox11.TabIndex = 2
        Me.ComboBox12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox12.FormattingEnabled = True
        Me.ComboBox12.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "19200", "38400", "57600", "115200", "230400", "460800", "921600"})
        Me.ComboBox12.Location = New System.Drawing.Point(6, 46)
        Me.ComboBox12.Name = "ComboBox12"
        Me.ComboBox12.Size = New System.Drawing.Size(94, 21)
        Me.ComboBox12.TabIndex = 1
        Me.ComboBox13.FormattingEnabled = True
        Me.ComboBox13.Location = New System.Drawing.Point(6, 19)
        Me.ComboBox13.Name = "ComboBox13"
        Me.ComboBox13.Size = New System.Drawing.Size(94, 21)
        Me.ComboBox13.TabIndex = 0
        Me.Label35.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label35.BackColor = System.Drawing.Color.IndianRed
        Me.Label35.Location = New System.Drawing.Point(66, 11)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(663, 5)
        Me.Label35.TabIndex = 7
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(3, 6)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(61, 13)
        Me.Label34.TabIndex = 6
        Me.Label34.Text = "Sms Setup:"
        Me.Label36.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label36.BackColor = System.Drawing.Color.IndianRed
        Me.Label36.Location = New System.Drawing.Point(70, 246)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(659, 5)
        Me.Label36.TabIndex = 14
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(3, 241)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(69, 13)
        Me.Label37.TabIndex = 13
        Me.Label37.Text = "E-mail Setup:"
        Me.GroupBox13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox13.Controls.Add(Me.CheckBox5)
        Me.GroupBox13.Controls.Add(Me.Label27)
        Me.GroupBox13.Controls.Add(Me.TextBox13)
        Me.GroupBox13.Controls.Add(Me.TextBox14)
        Me.GroupBox13.Controls.Add(Me.Label28)
        Me.GroupBox13.Controls.Add(Me.NumericUpDown10)
        Me.GroupBox13.Controls.Add(Me.TextBox15)
        Me.GroupBox13.Controls.Add(Me.Label29)
        Me.GroupBox13.Controls.Add(Me.Label30)
        Me.GroupBox13.Location = New System.Drawing.Point(6, 261)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(721, 64)
        Me.GroupBox13.TabIndex = 12
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "E-mail server setup"
        Me.CheckBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(639, 34)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(76, 17)
        Me.CheckBox5.TabIndex = 8
        Me.CheckBox5.Text = "Ssl Enable"
        Me.CheckBox5.UseVisualStyleBackColor = True
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(409, 17)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(56, 13)
        Me.Label27.TabIndex = 7
        Me.Label27.Text = "Password:"
        Me.TextBox13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox13.Location = New System.Drawing.Point(412, 34)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(212, 20)
        Me.TextBox13.TabIndex = 6
        Me.TextBox14.Location = New System.Drawing.Point(279, 34)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(116, 20)
        Me.TextBox14.TabIndex = 5
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(276, 17)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(63, 13)
        Me.Label28.TabIndex = 4
        Me.Label28.Text = "User Name:"
        Me.NumericUpDown10.Location = New System.Drawing.Point(159, 34)
        Me.NumericUpDown10.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumericUpDown10.Name = "NumericUpDown10"
        Me.NumericUpDown10.Size = New System.Drawing.Size(102, 20)
        Me.NumericUpDown10.TabIndex = 3
        Me.NumericUpDown10.Value = New Decimal(New Integer() {25, 0, 0, 0})
        Me.TextBox15.Location = New System.Drawing.Point(9, 34)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(135, 20)
        Me.TextBox15.TabIndex = 2
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(156, 16)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(105, 13)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "Outgoing(Smtp) Port:"
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(6, 16)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(72, 13)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "E-mail Server:"
        Me.GroupBox10.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox10.Controls.Add(Me.Button17)
        Me.GroupBox10.Controls.Add(Me.Button13)
        Me.GroupBox10.Controls.Add(Me.Button14)
        Me.GroupBox10.Controls.Add(Me.ComboBox15)
        Me.GroupBox10.Controls.Add(Me.Button15)
        Me.GroupBox10.Controls.Add(Me.Label31)
        Me.GroupBox10.Controls.Add(Me.Label32)
        Me.GroupBox10.Controls.Add(Me.TextBox16)
        Me.GroupBox10.Controls.Add(Me.TextBox17)
        Me.GroupBox10.Controls.Add(Me.TextBox18)
        Me.GroupBox10.Controls.Add(Me.TextBox19)
        Me.GroupBox10.Controls.Add(Me.Label33)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 329)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(721, 124)
        Me.GroupBox10.TabIndex = 11
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "E-mail Setup"
        Me.Button17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button17.Location = New System.Drawing.Point(590, 95)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(125, 23)
        Me.Button17.TabIndex = 18
        Me.Button17.Text = "Cross Referance"
        Me.Button17.UseVisualStyleBackColor = True
        Me.Button13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button13.Location = New System.Drawing.Point(670, 14)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(45, 74)
        Me.Button13.TabIndex = 17
        Me.Button13.Text = "Send"
        Me.Button13.UseVisualStyleBackColor = True
        Me.Button14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button14.Location = New System.Drawing.Point(477, 95)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(107, 23)
        Me.Button14.TabIndex = 14
        Me.Button14.Text = "< Remove Mail List"
        Me.Button14.UseVisualStyleBackColor = True
        Me.ComboBox15.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox15.FormattingEnabled = True
        Me.ComboBox15.Location = New System.Drawing.Point(114, 96)
        Me.ComboBox15.Name = "ComboBox15"
        Me.ComboBox15.Size = New System.Drawing.Size(357, 21)
        Me.ComboBox15.TabIndex = 13
        Me.Button15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button15.Location = New System.Drawing.Point(9, 95)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(99, 23)
        Me.Button15.TabIndex = 12
        Me.Button15.Text = "Save E-mail List >"
        Me.Button15.UseVisualStyleBackColor = True
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(6, 72)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(46, 13)
        Me.Label31.TabIndex = 8
        Me.Label31.Text = "Subject:"
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(6, 45)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(23, 13)
        Me.Label32.TabIndex = 7
        Me.Label32.Text = "To:"
        Me.TextBox16.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox16.Location = New System.Drawing.Point(184, 16)
        Me.TextBox16.Multiline = True
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(480, 72)
        Me.TextBox16.TabIndex = 6
        Me.TextBox16.Text = "Test Message..."
        Me.TextBox17.Location = New System.Drawing.Point(58, 68)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(120, 20)
        Me.TextBox17.TabIndex = 5
        Me.TextBox18.Location = New System.Drawing.Point(58, 42)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(120, 20)
        Me.TextBox18.TabIndex = 4
        Me.TextBox19.Location = New System.Drawing.Point(58, 16)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(120, 20)
        Me.TextBox19.TabIndex = 3
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(6, 19)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(33, 13)
        Me.Label33.TabIndex = 1
        Me.Label33.Text = "From:"
        Me.TabPage5.Controls.Add(Me.StatusStrip1)
        Me.TabPage5.Controls.Add(Me.ToolStrip1)
        Me.TabPage5.Controls.Add(Me.Panel1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(735, 459)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Print Document"
        Me.TabPage5.UseVisualStyleBackColor = True
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel5})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 437)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(735, 22)
        Me.StatusStrip1.TabIndex = 12
        Me.StatusStrip1.Text = "StatusStrip1"
        Me.ToolStripStatusLabel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(17, 17)
        Me.ToolStripStatusLabel3.Text = "X:"
        Me.ToolStripStatusLabel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(17, 17)
        Me.ToolStripStatusLabel4.Text = "Y:"
        Me.ToolStripStatusLabel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(80, 17)
        Me.ToolStripStatusLabel5.Text = "Object Name:"
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TemplateCombo, Me.DeleteTemplate, Me.SaveAsTemplate, Me.SaveTemplate, Me.Print, Me.PrintPreview, Me.ToolStripSeparator9, Me.TempCrossReferance, Me.ToolStripSeparator8, Me.PrinterCombo, Me.PrintResolution, Me.PrinterLandspace})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(735, 25)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.TemplateCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TemplateCombo.DropDownWidth = 180
        Me.TemplateCombo.Name = "TemplateCombo"
        Me.TemplateCombo.Size = New System.Drawing.Size(121, 25)
        Me.TemplateCombo.ToolTipText = "Select Template"
        Me.DeleteTemplate.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.DeleteTemplate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteTemplate.Image = CType(resources.GetObject("DeleteTemplate.Image"), System.Drawing.Image)
        Me.DeleteTemplate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteTemplate.Name = "DeleteTemplate"
        Me.DeleteTemplate.Size = New System.Drawing.Size(23, 22)
        Me.DeleteTemplate.Text = "Delete Template"
        Me.SaveAsTemplate.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.SaveAsTemplate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveAsTemplate.Image = CType(resources.GetObject("SaveAsTemplate.Image"), System.Drawing.Image)
        Me.SaveAsTemplate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveAsTemplate.Name = "SaveAsTemplate"
        Me.SaveAsTemplate.Size = New System.Drawing.Size(23, 22)
        Me.SaveAsTemplate.Text = "Save As Template"
        Me.SaveTemplate.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.SaveTemplate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveTemplate.Image = CType(resources.GetObject("SaveTemplate.Image"), System.Drawing.Image)
        Me.SaveTemplate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveTemplate.Name = "SaveTemplate"
        Me.SaveTemplate.Size = New System.Drawing.Size(23, 22)
        Me.SaveTemplate.Text = "Save Template"
        Me.Print.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Print.Image = CType(resources.GetObject("Print.Image"), System.Drawing.Image)
        Me.Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Print.Name = "Print"
        Me.Print.Size = New System.Drawing.Size(23, 22)
        Me.Print.Text = "Print"
        Me.Print.ToolTipText = "Print"
        Me.PrintPreview.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.PrintPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintPreview.Image = CType(resources.GetObject("PrintPreview.Image"), System.Drawing.Image)
        Me.PrintPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintPreview.Name = "PrintPreview"
        Me.PrintPreview.Size = New System.Drawing.Size(23, 22)
        Me.PrintPreview.Text = "Print Preview"
        Me.ToolStripSeparator9.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        Me.TempCrossReferance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TempCrossReferance.DropDownWidth = 300
        Me.TempCrossReferance.Name = "TempCrossReferance"
        Me.TempCrossReferance.Size = New System.Drawing.Size(121, 25)
        Me.TempCrossReferance.ToolTipText = "CrossReference"
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        Me.PrinterCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrinterCombo.DropDownWidth = 300
        Me.PrinterCombo.Name = "PrinterCombo"
        Me.PrinterCombo.Size = New System.Drawing.Size(121, 25)
        Me.PrinterCombo.ToolTipText = "Select Printer"
        Me.PrintResolution.Name = "PrintResolution"
        Me.PrintResolution.Size = New System.Drawing.Size(35, 25)
        Me.PrintResolution.Text = "96"
        Me.PrintResolution.ToolTipText = "Print Resolution (Dpi)"
        Me.PrinterLandspace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrinterLandspace.Items.AddRange(New Object() {"Portrait", "Landscape"})
        Me.PrinterLandspace.Name = "PrinterLandspace"
        Me.PrinterLandspace.Size = New System.Drawing.Size(80, 25)
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.DataGridView5)
        Me.Panel1.Controls.Add(Me.DataGridView4)
        Me.Panel1.Location = New System.Drawing.Point(3, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(729, 406)
        Me.Panel1.TabIndex = 2
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.MinimumSize = New System.Drawing.Size(20, 20)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(300, 200)
        Me.Panel2.TabIndex = 0
        Me.DataGridView5.AllowUserToAddRows = False
        Me.DataGridView5.AllowUserToDeleteRows = False
        Me.DataGridView5.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView5.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column23, Me.Column24, Me.Column25, Me.Column26, Me.Column27, Me.Column29})
        Me.DataGridView5.Location = New System.Drawing.Point(3, 266)
        Me.DataGridView5.Name = "DataGridView5"
        Me.DataGridView5.ReadOnly = True
        Me.DataGridView5.Size = New System.Drawing.Size(40, 21)
        Me.DataGridView5.TabIndex = 3
        Me.DataGridView5.Visible = False
        Me.Column23.HeaderText = "Template"
        Me.Column23.Name = "Column23"
        Me.Column23.ReadOnly = True
        Me.Column24.HeaderText = "ObjeName"
        Me.Column24.Name = "Column24"
        Me.Column24.ReadOnly = True
        Me.Column25.HeaderText = "BarcodeTemplate"
        Me.Column25.Name = "Column25"
        Me.Column25.ReadOnly = True
        Me.Column26.HeaderText = "ValueTag"
        Me.Column26.Name = "Column26"
        Me.Column26.ReadOnly = True
        Me.Column27.HeaderText = "TextTag"
        Me.Column27.Name = "Column27"
        Me.Column27.ReadOnly = True
        Me.Column29.HeaderText = "Location"
        Me.Column29.Name = "Column29"
        Me.Column29.ReadOnly = True
        Me.DataGridView4.AllowUserToAddRows = False
        Me.DataGridView4.AllowUserToDeleteRows = False
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column18, Me.Column19, Me.Column20, Me.Column21, Me.Column22, Me.Column28, Me.Column30, Me.Column81})
        Me.DataGridView4.Location = New System.Drawing.Point(3, 206)
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.ReadOnly = True
        Me.DataGridView4.Size = New System.Drawing.Size(40, 21)
        Me.DataGridView4.TabIndex = 2
        Me.DataGridView4.Visible = False
        Me.Column18.HeaderText = "Template"
        Me.Column18.Name = "Column18"
        Me.Column18.ReadOnly = True
        Me.Column19.HeaderText = "Printer"
        Me.Column19.Name = "Column19"
        Me.Column19.ReadOnly = True
        Me.Column20.HeaderText = "BackImage"
        Me.Column20.Name = "Column20"
        Me.Column20.ReadOnly = True
        Me.Column21.HeaderText = "Height"
        Me.Column21.Name = "Column21"
        Me.Column21.ReadOnly = True
        Me.Column22.HeaderText = "Width"
    End Sub
End Class
