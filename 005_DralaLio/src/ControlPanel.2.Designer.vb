Partial Class ControlPanel
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General Setup"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox17.Controls.Add(Me.RadioButton8)
        Me.GroupBox17.Controls.Add(Me.RadioButton7)
        Me.GroupBox17.Location = New System.Drawing.Point(292, 6)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(435, 50)
        Me.GroupBox17.TabIndex = 10
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Help Language"
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(71, 20)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(60, 17)
        Me.RadioButton8.TabIndex = 1
        Me.RadioButton8.TabStop = True
        Me.RadioButton8.Text = "Turkish"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(6, 20)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(59, 17)
        Me.RadioButton7.TabIndex = 0
        Me.RadioButton7.TabStop = True
        Me.RadioButton7.Text = "English"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'GroupBox16
        '
        Me.GroupBox16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox16.Controls.Add(Me.Button37)
        Me.GroupBox16.Controls.Add(Me.Button33)
        Me.GroupBox16.Controls.Add(Me.TextBox4)
        Me.GroupBox16.Location = New System.Drawing.Point(6, 386)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(721, 67)
        Me.GroupBox16.TabIndex = 9
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Licence Information"
        '
        'Button37
        '
        Me.Button37.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button37.Location = New System.Drawing.Point(640, 19)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(75, 42)
        Me.Button37.TabIndex = 10
        Me.Button37.Text = "Emergency License"
        Me.Button37.UseVisualStyleBackColor = True
        '
        'Button33
        '
        Me.Button33.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button33.Location = New System.Drawing.Point(559, 19)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(75, 42)
        Me.Button33.TabIndex = 9
        Me.Button33.Text = "License Update"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'TextBox4
        '
        Me.TextBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox4.Location = New System.Drawing.Point(6, 19)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(547, 42)
        Me.TextBox4.TabIndex = 8
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.NumericUpDown20)
        Me.TabPage3.Controls.Add(Me.Label105)
        Me.TabPage3.Controls.Add(Me.Button35)
        Me.TabPage3.Controls.Add(Me.Button23)
        Me.TabPage3.Controls.Add(Me.Button32)
        Me.TabPage3.Controls.Add(Me.TextBox9)
        Me.TabPage3.Controls.Add(Me.Button27)
        Me.TabPage3.Controls.Add(Me.SqlTableDataGrid)
        Me.TabPage3.Controls.Add(Me.SQLTimout)
        Me.TabPage3.Controls.Add(Me.Label72)
        Me.TabPage3.Controls.Add(Me.Button6)
        Me.TabPage3.Controls.Add(Me.NumericUpDown4)
        Me.TabPage3.Controls.Add(Me.Label20)
        Me.TabPage3.Controls.Add(Me.Button5)
        Me.TabPage3.Controls.Add(Me.NumericUpDown5)
        Me.TabPage3.Controls.Add(Me.Label21)
        Me.TabPage3.Controls.Add(Me.Label24)
        Me.TabPage3.Controls.Add(Me.ComboBox10)
        Me.TabPage3.Controls.Add(Me.Button7)
        Me.TabPage3.Controls.Add(Me.DataGridView2)
        Me.TabPage3.Controls.Add(Me.Button3)
        Me.TabPage3.Controls.Add(Me.Button2)
        Me.TabPage3.Controls.Add(Me.Label17)
        Me.TabPage3.Controls.Add(Me.TextBox7)
        Me.TabPage3.Controls.Add(Me.Label18)
        Me.TabPage3.Controls.Add(Me.TextBox8)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.TextBox6)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(735, 459)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "SQL Server"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'NumericUpDown20
        '
        Me.NumericUpDown20.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown20.Location = New System.Drawing.Point(491, 408)
        Me.NumericUpDown20.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumericUpDown20.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDown20.Name = "NumericUpDown20"
        Me.NumericUpDown20.Size = New System.Drawing.Size(90, 20)
        Me.NumericUpDown20.TabIndex = 57
        Me.NumericUpDown20.Value = New Decimal(New Integer() {100000, 0, 0, 0})
        '
        'Label105
        '
        Me.Label105.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(331, 411)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(157, 13)
        Me.Label105.TabIndex = 56
        Me.Label105.Text = "Max. Count Of Recording Days:"
        '
        'Button35
        '
        Me.Button35.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button35.Location = New System.Drawing.Point(592, 265)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(134, 23)
        Me.Button35.TabIndex = 54
        Me.Button35.Text = "Shrink Database"
        Me.Button35.UseVisualStyleBackColor = True
        '
        'Button23
        '
        Me.Button23.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button23.Location = New System.Drawing.Point(461, 265)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(120, 23)
        Me.Button23.TabIndex = 53
        Me.Button23.Text = "Delete Database"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Button32
        '
        Me.Button32.Enabled = False
        Me.Button32.Location = New System.Drawing.Point(176, 37)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(191, 23)
        Me.Button32.TabIndex = 52
        Me.Button32.Text = "Set Default Connection Parameters"
        Me.Button32.UseVisualStyleBackColor = True
        '
        'TextBox9
        '
        Me.TextBox9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox9.Location = New System.Drawing.Point(592, 294)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(134, 20)
        Me.TextBox9.TabIndex = 51
        Me.ToolTip1.SetToolTip(Me.TextBox9, "New Table Name")
        '
        'Button27
        '
        Me.Button27.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button27.Location = New System.Drawing.Point(592, 320)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(134, 23)
        Me.Button27.TabIndex = 50
        Me.Button27.Text = "Create New Table"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'SqlTableDataGrid
        '
        Me.SqlTableDataGrid.AllowUserToAddRows = False
        Me.SqlTableDataGrid.AllowUserToDeleteRows = False
        Me.SqlTableDataGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SqlTableDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SqlTableDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column75, Me.Column76, Me.Column77, Me.Column78, Me.Column79})
        Me.SqlTableDataGrid.Location = New System.Drawing.Point(14, 293)
        Me.SqlTableDataGrid.Name = "SqlTableDataGrid"
        Me.SqlTableDataGrid.Size = New System.Drawing.Size(567, 109)
        Me.SqlTableDataGrid.TabIndex = 49
        '
        'Column75
        '
        Me.Column75.HeaderText = "Table Name"
        Me.Column75.Name = "Column75"
        Me.Column75.ReadOnly = True
        Me.Column75.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column75.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column76
        '
        Me.Column76.HeaderText = "Table Row Count"
        Me.Column76.Name = "Column76"
        Me.Column76.ReadOnly = True
        Me.Column76.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column76.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column76.Width = 70
        '
        'Column77
        '
        Me.Column77.HeaderText = "Clear Table Rows"
        Me.Column77.Name = "Column77"
        Me.Column77.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column77.Width = 70
        '
        'Column78
        '
        Me.Column78.HeaderText = "Column Collection"
        Me.Column78.Name = "Column78"
        Me.Column78.Width = 140
        '
        'Column79
        '
        Me.Column79.HeaderText = "Delete Table"
        Me.Column79.Name = "Column79"
        Me.Column79.Width = 70
        '
        'SQLTimout
        '
        Me.SQLTimout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SQLTimout.Location = New System.Drawing.Point(668, 9)
        Me.SQLTimout.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.SQLTimout.Name = "SQLTimout"
        Me.SQLTimout.Size = New System.Drawing.Size(58, 20)
        Me.SQLTimout.TabIndex = 48
        Me.SQLTimout.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'Label72
        '
        Me.Label72.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(590, 12)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(76, 13)
        Me.Label72.TabIndex = 47
        Me.Label72.Text = "Timeout(Sec.):"
        '
        'Button6
        '
        Me.Button6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button6.Location = New System.Drawing.Point(593, 378)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(134, 23)
        Me.Button6.TabIndex = 45
        Me.Button6.Text = "Check Tag Configuration"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'NumericUpDown4
        '
        Me.NumericUpDown4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown4.Location = New System.Drawing.Point(239, 434)
        Me.NumericUpDown4.Maximum = New Decimal(New Integer() {3600000, 0, 0, 0})
        Me.NumericUpDown4.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown4.Name = "NumericUpDown4"
        Me.NumericUpDown4.Size = New System.Drawing.Size(90, 20)
        Me.NumericUpDown4.TabIndex = 42
        Me.NumericUpDown4.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'Label20
        '
        Me.Label20.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(11, 437)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(213, 13)
        Me.Label20.TabIndex = 41
        Me.Label20.Text = "Recording Period(Ms) For Periodically Tags:"
        '
        'Button5
        '
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button5.Location = New System.Drawing.Point(593, 349)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(134, 23)
        Me.Button5.TabIndex = 40
        Me.Button5.Text = "Clear All Table Rows"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'NumericUpDown5
        '
        Me.NumericUpDown5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown5.Location = New System.Drawing.Point(239, 408)
        Me.NumericUpDown5.Maximum = New Decimal(New Integer() {-1486618624, 232830643, 0, 0})
        Me.NumericUpDown5.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDown5.Name = "NumericUpDown5"
        Me.NumericUpDown5.Size = New System.Drawing.Size(90, 20)
        Me.NumericUpDown5.TabIndex = 39
        Me.NumericUpDown5.Value = New Decimal(New Integer() {1000000, 0, 0, 0})
        '
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(11, 411)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(222, 13)
        Me.Label21.TabIndex = 38
        Me.Label21.Text = "Max. Count Of Record Rows For Each Table:"
        '
        'Label24
        '
        Me.Label24.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(9, 269)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(89, 13)
        Me.Label24.TabIndex = 33
        Me.Label24.Text = "Select Database:"
        '
        'ComboBox10
        '
        Me.ComboBox10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox10.FormattingEnabled = True
        Me.ComboBox10.Location = New System.Drawing.Point(104, 266)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(225, 21)
        Me.ComboBox10.TabIndex = 32
        '
        'Button7
        '
        Me.Button7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button7.Location = New System.Drawing.Point(335, 265)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(120, 23)
        Me.Button7.TabIndex = 31
        Me.Button7.Text = "Create New Database"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column8, Me.Column9, Me.Column10, Me.Column11, Me.Column12, Me.Column13, Me.Column14})
        Me.DataGridView2.Location = New System.Drawing.Point(12, 66)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.Size = New System.Drawing.Size(714, 194)
        Me.DataGridView2.TabIndex = 17
        '
        'Column8
        '
        Me.Column8.HeaderText = "Name"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        '
        'Column9
        '
        Me.Column9.HeaderText = "Size"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        '
        'Column10
        '
        Me.Column10.HeaderText = "Owner"
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        '
        'Column11
        '
        Me.Column11.HeaderText = "Dbid"
        Me.Column11.Name = "Column11"
        Me.Column11.ReadOnly = True
        '
        'Column12
        '
        Me.Column12.HeaderText = "Created"
        Me.Column12.Name = "Column12"
        Me.Column12.ReadOnly = True
        '
        'Column13
        '
        Me.Column13.HeaderText = "Status"
        Me.Column13.Name = "Column13"
        Me.Column13.ReadOnly = True
        '
        'Column14
        '
        Me.Column14.HeaderText = "Compatibility Level"
        Me.Column14.Name = "Column14"
        Me.Column14.ReadOnly = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Location = New System.Drawing.Point(385, 37)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(341, 23)
        Me.Button3.TabIndex = 16
        Me.Button3.Text = "DataBase Listing"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(14, 37)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(147, 23)
        Me.Button2.TabIndex = 15
        Me.Button2.Text = "Test Server Connection"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(426, 11)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 13)
        Me.Label17.TabIndex = 14
        Me.Label17.Text = "Password:"
        '
        'TextBox7
        '
        Me.TextBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox7.Location = New System.Drawing.Point(488, 9)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(93, 20)
        Me.TextBox7.TabIndex = 13
        Me.TextBox7.Text = "<password>"
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(312, 11)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(36, 13)
        Me.Label18.TabIndex = 12
        Me.Label18.Text = "Login:"
        '
        'TextBox8
        '
        Me.TextBox8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox8.Location = New System.Drawing.Point(354, 8)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(62, 20)
        Me.TextBox8.TabIndex = 11
        Me.TextBox8.Text = "sa"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(9, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Server Name:"
        '
        'TextBox6
        '
        Me.TextBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox6.Location = New System.Drawing.Point(87, 9)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(219, 20)
        Me.TextBox6.TabIndex = 8
        Me.TextBox6.Text = "(local)\DRALALIO"
        '
        'TabPage12
        '
        Me.TabPage12.Controls.Add(Me.RedSpDtRdBt)
        Me.TabPage12.Controls.Add(Me.VerifyResultGrBox)
        Me.TabPage12.Controls.Add(Me.RedComDtRdBt)
        Me.TabPage12.Controls.Add(Me.RedPartDbGrBox)
        Me.TabPage12.Controls.Add(Me.EnbRedCheckBox)
        Me.TabPage12.Controls.Add(Me.RedPartGrBox)
        Me.TabPage12.Location = New System.Drawing.Point(4, 22)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage12.Size = New System.Drawing.Size(735, 459)
        Me.TabPage12.TabIndex = 8
        Me.TabPage12.Text = "Redundant"
        Me.TabPage12.UseVisualStyleBackColor = True
        '
        'RedSpDtRdBt
        '
        Me.RedSpDtRdBt.AutoSize = True
        Me.RedSpDtRdBt.Location = New System.Drawing.Point(407, 112)
        Me.RedSpDtRdBt.Name = "RedSpDtRdBt"
        Me.RedSpDtRdBt.Size = New System.Drawing.Size(216, 17)
        Me.RedSpDtRdBt.TabIndex = 64
        Me.RedSpDtRdBt.TabStop = True
        Me.RedSpDtRdBt.Text = "Use Two Distinct Synchronize Database"
        Me.RedSpDtRdBt.UseVisualStyleBackColor = True
        Me.RedSpDtRdBt.Visible = False
        '
        'VerifyResultGrBox
        '
        Me.VerifyResultGrBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.VerifyResultGrBox.Location = New System.Drawing.Point(8, 245)
        Me.VerifyResultGrBox.Name = "VerifyResultGrBox"
        Me.VerifyResultGrBox.Size = New System.Drawing.Size(719, 204)
        Me.VerifyResultGrBox.TabIndex = 62
        Me.VerifyResultGrBox.TabStop = False
        Me.VerifyResultGrBox.Text = "Result Window"
        Me.VerifyResultGrBox.Visible = False
        '
        'RedComDtRdBt
        '
        Me.RedComDtRdBt.AutoSize = True
        Me.RedComDtRdBt.Location = New System.Drawing.Point(11, 112)
        Me.RedComDtRdBt.Name = "RedComDtRdBt"
        Me.RedComDtRdBt.Size = New System.Drawing.Size(335, 17)
        Me.RedComDtRdBt.TabIndex = 63
        Me.RedComDtRdBt.TabStop = True
        Me.RedComDtRdBt.Text = "Shared Database (Adjust database settings from SQL Server Tab)"
        Me.RedComDtRdBt.UseVisualStyleBackColor = True
        Me.RedComDtRdBt.Visible = False
        '
        'RedPartDbGrBox
        '
        Me.RedPartDbGrBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RedPartDbGrBox.Controls.Add(Me.RedPartDtGetAllBt)
        Me.RedPartDbGrBox.Controls.Add(Me.RedPartDtVerifyBt)
        Me.RedPartDbGrBox.Controls.Add(Me.Label98)
        Me.RedPartDbGrBox.Controls.Add(Me.RedPartDtName)
        Me.RedPartDbGrBox.Controls.Add(Me.RedPartDtSyncBt)
        Me.RedPartDbGrBox.Controls.Add(Me.RedPartDtSrvTryCon)
        Me.RedPartDbGrBox.Controls.Add(Me.RedPartDtSrvTmOutNm)
        Me.RedPartDbGrBox.Controls.Add(Me.Label94)
        Me.RedPartDbGrBox.Controls.Add(Me.Label95)
        Me.RedPartDbGrBox.Controls.Add(Me.RedPartDtSrvPass)
        Me.RedPartDbGrBox.Controls.Add(Me.Label96)
        Me.RedPartDbGrBox.Controls.Add(Me.RedPartDtSrvUser)
        Me.RedPartDbGrBox.Controls.Add(Me.Label97)
        Me.RedPartDbGrBox.Controls.Add(Me.RedPartDtSrvName)
        Me.RedPartDbGrBox.Location = New System.Drawing.Point(8, 138)
        Me.RedPartDbGrBox.Name = "RedPartDbGrBox"
        Me.RedPartDbGrBox.Size = New System.Drawing.Size(719, 96)
        Me.RedPartDbGrBox.TabIndex = 2
        Me.RedPartDbGrBox.TabStop = False
        Me.RedPartDbGrBox.Text = "Partner Database Connection"
        Me.RedPartDbGrBox.Visible = False
        '
        'RedPartDtGetAllBt
        '
        Me.RedPartDtGetAllBt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RedPartDtGetAllBt.Enabled = False
        Me.RedPartDtGetAllBt.Location = New System.Drawing.Point(566, 58)
        Me.RedPartDtGetAllBt.Name = "RedPartDtGetAllBt"
        Me.RedPartDtGetAllBt.Size = New System.Drawing.Size(140, 23)
        Me.RedPartDtGetAllBt.TabIndex = 63
        Me.RedPartDtGetAllBt.Text = "Get All Data From Remote"
        Me.RedPartDtGetAllBt.UseVisualStyleBackColor = True
        '
        'RedPartDtVerifyBt
        '
        Me.RedPartDtVerifyBt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RedPartDtVerifyBt.Location = New System.Drawing.Point(255, 58)
        Me.RedPartDtVerifyBt.Name = "RedPartDtVerifyBt"
        Me.RedPartDtVerifyBt.Size = New System.Drawing.Size(104, 23)
        Me.RedPartDtVerifyBt.TabIndex = 61
        Me.RedPartDtVerifyBt.Text = "Verify Database"
        Me.RedPartDtVerifyBt.UseVisualStyleBackColor = True
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(10, 63)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(87, 13)
        Me.Label98.TabIndex = 60
        Me.Label98.Text = "Database Name:"
        '
        'RedPartDtName
        '
        Me.RedPartDtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RedPartDtName.Location = New System.Drawing.Point(98, 60)
        Me.RedPartDtName.Name = "RedPartDtName"
        Me.RedPartDtName.Size = New System.Drawing.Size(146, 20)
        Me.RedPartDtName.TabIndex = 59
        Me.RedPartDtName.Text = "Redundant_Database"
        '
        'RedPartDtSyncBt
        '
        Me.RedPartDtSyncBt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RedPartDtSyncBt.Location = New System.Drawing.Point(367, 58)
        Me.RedPartDtSyncBt.Name = "RedPartDtSyncBt"
        Me.RedPartDtSyncBt.Size = New System.Drawing.Size(193, 23)
        Me.RedPartDtSyncBt.TabIndex = 58
        Me.RedPartDtSyncBt.Text = "Synchronize Database With Remote"
        Me.RedPartDtSyncBt.UseVisualStyleBackColor = True
        '
        'RedPartDtSrvTryCon
        '
        Me.RedPartDtSrvTryCon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RedPartDtSrvTryCon.Location = New System.Drawing.Point(637, 23)
        Me.RedPartDtSrvTryCon.Name = "RedPartDtSrvTryCon"
        Me.RedPartDtSrvTryCon.Size = New System.Drawing.Size(69, 23)
        Me.RedPartDtSrvTryCon.TabIndex = 57
        Me.RedPartDtSrvTryCon.Text = "Connect"
        Me.RedPartDtSrvTryCon.UseVisualStyleBackColor = True
        '
        'RedPartDtSrvTmOutNm
        '
        Me.RedPartDtSrvTmOutNm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RedPartDtSrvTmOutNm.Location = New System.Drawing.Point(583, 25)
        Me.RedPartDtSrvTmOutNm.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.RedPartDtSrvTmOutNm.Name = "RedPartDtSrvTmOutNm"
        Me.RedPartDtSrvTmOutNm.Size = New System.Drawing.Size(48, 20)
        Me.RedPartDtSrvTmOutNm.TabIndex = 56
        Me.RedPartDtSrvTmOutNm.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'Label94
        '
        Me.Label94.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(505, 28)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(76, 13)
        Me.Label94.TabIndex = 55
        Me.Label94.Text = "Timeout(Sec.):"
        '
        'Label95
        '
        Me.Label95.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(366, 27)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(56, 13)
        Me.Label95.TabIndex = 54
        Me.Label95.Text = "Password:"
        '
        'RedPartDtSrvPass
        '
        Me.RedPartDtSrvPass.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RedPartDtSrvPass.Location = New System.Drawing.Point(428, 25)
        Me.RedPartDtSrvPass.Name = "RedPartDtSrvPass"
        Me.RedPartDtSrvPass.Size = New System.Drawing.Size(71, 20)
        Me.RedPartDtSrvPass.TabIndex = 53
        Me.RedPartDtSrvPass.Text = "<password>"
        '
        'Label96
        '
        Me.Label96.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(252, 27)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(36, 13)
        Me.Label96.TabIndex = 52
        Me.Label96.Text = "Login:"
        '
        'RedPartDtSrvUser
        '
        Me.RedPartDtSrvUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RedPartDtSrvUser.Location = New System.Drawing.Point(294, 24)
        Me.RedPartDtSrvUser.Name = "RedPartDtSrvUser"
        Me.RedPartDtSrvUser.Size = New System.Drawing.Size(62, 20)
        Me.RedPartDtSrvUser.TabIndex = 51
        Me.RedPartDtSrvUser.Text = "sa"
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(10, 28)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(72, 13)
        Me.Label97.TabIndex = 50
        Me.Label97.Text = "Server Name:"
        '
        'RedPartDtSrvName
        '
        Me.RedPartDtSrvName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RedPartDtSrvName.Location = New System.Drawing.Point(88, 25)
        Me.RedPartDtSrvName.Name = "RedPartDtSrvName"
        Me.RedPartDtSrvName.Size = New System.Drawing.Size(156, 20)
        Me.RedPartDtSrvName.TabIndex = 49
        Me.RedPartDtSrvName.Text = "ComputerName\DRALALIO"
        '
        'EnbRedCheckBox
        '
        Me.EnbRedCheckBox.AutoSize = True
        Me.EnbRedCheckBox.Location = New System.Drawing.Point(8, 12)
        Me.EnbRedCheckBox.Name = "EnbRedCheckBox"
        Me.EnbRedCheckBox.Size = New System.Drawing.Size(152, 17)
        Me.EnbRedCheckBox.TabIndex = 1
        Me.EnbRedCheckBox.Text = "Enable Redundant Partner"
        Me.EnbRedCheckBox.UseVisualStyleBackColor = True
        '
        'RedPartGrBox
        '
        Me.RedPartGrBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RedPartGrBox.Controls.Add(Me.RedPartPokeTimeNm)
        Me.RedPartGrBox.Controls.Add(Me.Label103)
        Me.RedPartGrBox.Controls.Add(Me.RedPartFailCntNm)
        Me.RedPartGrBox.Controls.Add(Me.Label102)
        Me.RedPartGrBox.Controls.Add(Me.RedLocPortNm)
        Me.RedPartGrBox.Controls.Add(Me.Label99)
        Me.RedPartGrBox.Controls.Add(Me.RedSrvRestartBt)
        Me.RedPartGrBox.Controls.Add(Me.RedPartTryCon)
        Me.RedPartGrBox.Controls.Add(Me.RedPartTmOutNm)
        Me.RedPartGrBox.Controls.Add(Me.Label91)
        Me.RedPartGrBox.Controls.Add(Me.RedPartPortNm)
        Me.RedPartGrBox.Controls.Add(Me.Label92)
        Me.RedPartGrBox.Controls.Add(Me.Label93)
        Me.RedPartGrBox.Controls.Add(Me.RedPartIpTxtB)
        Me.RedPartGrBox.Location = New System.Drawing.Point(8, 35)
        Me.RedPartGrBox.Name = "RedPartGrBox"
        Me.RedPartGrBox.Size = New System.Drawing.Size(719, 69)
        Me.RedPartGrBox.TabIndex = 0
        Me.RedPartGrBox.TabStop = False
        Me.RedPartGrBox.Text = "Partner TCP/IP Connection"
        Me.RedPartGrBox.Visible = False
        '
        'RedPartPokeTimeNm
        '
        Me.RedPartPokeTimeNm.Location = New System.Drawing.Point(418, 32)
        Me.RedPartPokeTimeNm.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.RedPartPokeTimeNm.Name = "RedPartPokeTimeNm"
        Me.RedPartPokeTimeNm.Size = New System.Drawing.Size(66, 20)
        Me.RedPartPokeTimeNm.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.RedPartPokeTimeNm, "Partner Failed Count Before Change")
        Me.RedPartPokeTimeNm.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(415, 16)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(68, 13)
        Me.Label103.TabIndex = 32
        Me.Label103.Text = "Poke T.(Ms):"
        '
        'RedPartFailCntNm
        '
        Me.RedPartFailCntNm.Location = New System.Drawing.Point(500, 32)
        Me.RedPartFailCntNm.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.RedPartFailCntNm.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RedPartFailCntNm.Name = "RedPartFailCntNm"
        Me.RedPartFailCntNm.Size = New System.Drawing.Size(66, 20)
        Me.RedPartFailCntNm.TabIndex = 31
        Me.ToolTip1.SetToolTip(Me.RedPartFailCntNm, "Partner Failed Count Before Change")
        Me.RedPartFailCntNm.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(497, 16)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(69, 13)
        Me.Label102.TabIndex = 30
        Me.Label102.Text = "Failed Count:"
        '
        'RedLocPortNm
        '
        Me.RedLocPortNm.Location = New System.Drawing.Point(237, 32)
        Me.RedLocPortNm.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.RedLocPortNm.Name = "RedLocPortNm"
        Me.RedLocPortNm.Size = New System.Drawing.Size(78, 20)
        Me.RedLocPortNm.TabIndex = 29
        Me.RedLocPortNm.Value = New Decimal(New Integer() {8003, 0, 0, 0})
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(234, 16)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(81, 13)
        Me.Label99.TabIndex = 28
        Me.Label99.Text = "Loc.TcpIp Port:"
        '
        'RedSrvRestartBt
        '
        Me.RedSrvRestartBt.Location = New System.Drawing.Point(583, 29)
        Me.RedSrvRestartBt.Name = "RedSrvRestartBt"
        Me.RedSrvRestartBt.Size = New System.Drawing.Size(58, 23)
        Me.RedSrvRestartBt.TabIndex = 27
        Me.RedSrvRestartBt.Text = "Restart"
        Me.RedSrvRestartBt.UseVisualStyleBackColor = True
        '
        'RedPartTryCon
        '
        Me.RedPartTryCon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RedPartTryCon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.RedPartTryCon.Location = New System.Drawing.Point(648, 29)
        Me.RedPartTryCon.Name = "RedPartTryCon"
        Me.RedPartTryCon.Size = New System.Drawing.Size(58, 23)
        Me.RedPartTryCon.TabIndex = 26
        Me.RedPartTryCon.Text = "Connect"
        Me.RedPartTryCon.UseVisualStyleBackColor = True
        '
        'RedPartTmOutNm
        '
        Me.RedPartTmOutNm.Location = New System.Drawing.Point(331, 32)
        Me.RedPartTmOutNm.Maximum = New Decimal(New Integer() {1800000, 0, 0, 0})
        Me.RedPartTmOutNm.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.RedPartTmOutNm.Name = "RedPartTmOutNm"
        Me.RedPartTmOutNm.Size = New System.Drawing.Size(70, 20)
        Me.RedPartTmOutNm.TabIndex = 25
        Me.RedPartTmOutNm.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(328, 16)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(73, 13)
        Me.Label91.TabIndex = 24
        Me.Label91.Text = "TimeOut (Ms):"
        '
        'RedPartPortNm
        '
        Me.RedPartPortNm.Location = New System.Drawing.Point(138, 32)
        Me.RedPartPortNm.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.RedPartPortNm.Name = "RedPartPortNm"
        Me.RedPartPortNm.Size = New System.Drawing.Size(82, 20)
        Me.RedPartPortNm.TabIndex = 23
        Me.RedPartPortNm.Value = New Decimal(New Integer() {8002, 0, 0, 0})
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(135, 16)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(85, 13)
        Me.Label92.TabIndex = 22
        Me.Label92.Text = "Rem.TcpIp Port:"
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(10, 16)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(60, 13)
        Me.Label93.TabIndex = 21
        Me.Label93.Text = "Ip Address:"
        '
        'RedPartIpTxtB
        '
        Me.RedPartIpTxtB.Location = New System.Drawing.Point(13, 32)
        Me.RedPartIpTxtB.Name = "RedPartIpTxtB"
        Me.RedPartIpTxtB.Size = New System.Drawing.Size(109, 20)
        Me.RedPartIpTxtB.TabIndex = 20
        Me.RedPartIpTxtB.Text = "127.0.0.1"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Controls.Add(Me.CheckBox19)
        Me.TabPage2.Controls.Add(Me.CheckBox13)
        Me.TabPage2.Controls.Add(Me.GroupBox6)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.RadioButton4)
        Me.TabPage2.Controls.Add(Me.RadioButton3)
        Me.TabPage2.Controls.Add(Me.RadioButton2)
        Me.TabPage2.Controls.Add(Me.RadioButton1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(735, 459)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Server & Client"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.Button36)
        Me.GroupBox5.Controls.Add(Me.ModbusIpComboBox)
        Me.GroupBox5.Controls.Add(Me.Button38)
        Me.GroupBox5.Controls.Add(Me.Button39)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown21)
        Me.GroupBox5.Controls.Add(Me.Label106)
        Me.GroupBox5.Controls.Add(Me.Label107)
        Me.GroupBox5.Controls.Add(Me.CheckBox20)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 132)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(719, 51)
        Me.GroupBox5.TabIndex = 18
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Client Station Permits For Modbus Slave"
        Me.GroupBox5.Visible = False
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(277, 17)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(79, 23)
        Me.Button36.TabIndex = 15
        Me.Button36.Text = "Del"
        Me.Button36.UseVisualStyleBackColor = True
        '
        'ModbusIpComboBox
        '
        Me.ModbusIpComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ModbusIpComboBox.FormattingEnabled = True
        Me.ModbusIpComboBox.Location = New System.Drawing.Point(141, 18)
        Me.ModbusIpComboBox.Name = "ModbusIpComboBox"
        Me.ModbusIpComboBox.Size = New System.Drawing.Size(130, 21)
        Me.ModbusIpComboBox.TabIndex = 14
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(68, 17)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(67, 23)
        Me.Button38.TabIndex = 13
        Me.Button38.Text = "Add New"
        Me.Button38.UseVisualStyleBackColor = True
        '
        'Button39
        '
        Me.Button39.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button39.Location = New System.Drawing.Point(629, 18)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(84, 23)
        Me.Button39.TabIndex = 12
        Me.Button39.Text = "Restart"
        Me.Button39.UseVisualStyleBackColor = True
        '
        'NumericUpDown21
        '
        Me.NumericUpDown21.Location = New System.Drawing.Point(531, 20)
        Me.NumericUpDown21.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumericUpDown21.Name = "NumericUpDown21"
        Me.NumericUpDown21.Size = New System.Drawing.Size(57, 20)
        Me.NumericUpDown21.TabIndex = 11
        Me.NumericUpDown21.Value = New Decimal(New Integer() {502, 0, 0, 0})
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(496, 23)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(29, 13)
        Me.Label106.TabIndex = 10
        Me.Label106.Text = "Port:"
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(6, 22)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(60, 13)
        Me.Label107.TabIndex = 8
        Me.Label107.Text = "Ip Address:"
        '
        'CheckBox20
        '
        Me.CheckBox20.AutoSize = True
        Me.CheckBox20.Location = New System.Drawing.Point(379, 21)
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.Size = New System.Drawing.Size(102, 17)
        Me.CheckBox20.TabIndex = 6
        Me.CheckBox20.Text = "Enable All Client"
        Me.CheckBox20.UseVisualStyleBackColor = True
        '
        'CheckBox19
        '
        Me.CheckBox19.AutoSize = True
        Me.CheckBox19.Location = New System.Drawing.Point(501, 7)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.Size = New System.Drawing.Size(154, 17)
        Me.CheckBox19.TabIndex = 17
        Me.CheckBox19.Text = "Enable Modbus TCP Slave"
        Me.CheckBox19.UseVisualStyleBackColor = True
        '
        'CheckBox13
        '
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.Location = New System.Drawing.Point(8, 52)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(320, 17)
        Me.CheckBox13.TabIndex = 16
        Me.CheckBox13.Text = "Enable 'EventTable' recording from server or client write value."
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown19)
        Me.GroupBox6.Controls.Add(Me.Label104)
        Me.GroupBox6.Controls.Add(Me.Button34)
        Me.GroupBox6.Controls.Add(Me.Label16)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown7)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown6)
        Me.GroupBox6.Controls.Add(Me.Label14)
        Me.GroupBox6.Controls.Add(Me.Button8)
        Me.GroupBox6.Controls.Add(Me.TextBox3)
        Me.GroupBox6.Controls.Add(Me.DataGridView3)
        Me.GroupBox6.Controls.Add(Me.Button1)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown2)
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Controls.Add(Me.TextBox2)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 189)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(719, 262)
        Me.GroupBox6.TabIndex = 8
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Connected Server For Client"
        Me.GroupBox6.Visible = False
        '
        'NumericUpDown19
        '
        Me.NumericUpDown19.Location = New System.Drawing.Point(563, 22)
        Me.NumericUpDown19.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDown19.Name = "NumericUpDown19"
        Me.NumericUpDown19.Size = New System.Drawing.Size(51, 20)
        Me.NumericUpDown19.TabIndex = 35
        Me.ToolTip1.SetToolTip(Me.NumericUpDown19, "Partner Failed Count Before Change")
        Me.NumericUpDown19.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(490, 25)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(68, 13)
        Me.Label104.TabIndex = 34
        Me.Label104.Text = "Poke T.(Ms):"
        '
        'Button34
        '
        Me.Button34.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button34.Location = New System.Drawing.Point(638, 204)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(75, 23)
        Me.Button34.TabIndex = 22
        Me.Button34.Text = "Full Screen"
        Me.Button34.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 51)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(76, 13)
        Me.Label16.TabIndex = 21
        Me.Label16.Text = "Poll.Time (Ms):"
        '
        'NumericUpDown7
        '
        Me.NumericUpDown7.Location = New System.Drawing.Point(88, 48)
        Me.NumericUpDown7.Maximum = New Decimal(New Integer() {1200000, 0, 0, 0})
        Me.NumericUpDown7.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown7.Name = "NumericUpDown7"
        Me.NumericUpDown7.Size = New System.Drawing.Size(81, 20)
        Me.NumericUpDown7.TabIndex = 20
    End Sub


End Class
