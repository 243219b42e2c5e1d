Partial Class ControlPanel
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlPanel))
        Me.GroupBox11.Controls.Add(Me.Label67)
        Me.GroupBox11.Controls.Add(Me.Label65)
        Me.GroupBox11.Controls.Add(Me.Label64)
        Me.GroupBox11.Controls.Add(Me.Report_compEnd)
        Me.GroupBox11.Controls.Add(Me.Report_EndTag)
        Me.GroupBox11.Controls.Add(Me.Report_comp_start)
        Me.GroupBox11.Controls.Add(Me.Report_StartTag)
        Me.GroupBox11.Controls.Add(Me.Label44)
        Me.GroupBox11.Controls.Add(Me.Label45)
        Me.GroupBox11.Controls.Add(Me.Label46)
        Me.GroupBox11.Controls.Add(Me.Label47)
        Me.GroupBox11.Controls.Add(Me.Report_Taglist)
        Me.GroupBox11.Location = New System.Drawing.Point(8, 31)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(721, 425)
        Me.GroupBox11.TabIndex = 41
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Query Builder"
        Me.GroupBox11.Visible = False
        '
        'ReportQueryTypeCombo
        '
        Me.ReportQueryTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReportQueryTypeCombo.FormattingEnabled = True
        Me.ReportQueryTypeCombo.Items.AddRange(New Object() {"Standart Query", "Sum Of Column Values", "Difference Of Column Values", "Previous Row Difference", "End Of Second", "End Of Minute", "End Of Hour", "End Of Day", "End Of Week", "End Of Month", "End Of Year", "Start Of Second", "Start Of Minute", "Start Of Hour", "Start Of Day", "Start Of Week", "Start Of Month", "Start Of Year", "Min. Of Second", "Min. Of Minute", "Min. Of Hour", "Min. Of Day", "Min. Of Week", "Min. Of Month", "Min. Of Year", "Max. Of Second", "Max. Of Minute", "Max. Of Hour", "Max. Of Day", "Max. Of Week", "Max. Of Month", "Max. Of Year", "Sum. Of Second", "Sum. Of Minute", "Sum. Of Hour", "Sum. Of Day", "Sum. Of Week", "Sum. Of Month", "Sum. Of Year", "Avg. Of Second", "Avg. Of Minute", "Avg. Of Hour", "Avg. Of Day", "Avg. Of Week", "Avg. Of Month", "Avg. Of Year"})
        Me.ReportQueryTypeCombo.Location = New System.Drawing.Point(11, 36)
        Me.ReportQueryTypeCombo.Name = "ReportQueryTypeCombo"
        Me.ReportQueryTypeCombo.Size = New System.Drawing.Size(184, 21)
        Me.ReportQueryTypeCombo.TabIndex = 34
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(8, 20)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(98, 13)
        Me.Label100.TabIndex = 33
        Me.Label100.Text = "Select Query Type:"
        '
        'Label66
        '
        Me.Label66.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label66.BackColor = System.Drawing.Color.IndianRed
        Me.Label66.Location = New System.Drawing.Point(74, 320)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(121, 5)
        Me.Label66.TabIndex = 32
        '
        'Label67
        '
        Me.Label67.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(8, 314)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(63, 13)
        Me.Label67.TabIndex = 31
        Me.Label67.Text = "Ending row:"
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.IndianRed
        Me.Label65.Location = New System.Drawing.Point(74, 70)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(121, 5)
        Me.Label65.TabIndex = 30
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(8, 64)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(66, 13)
        Me.Label64.TabIndex = 29
        Me.Label64.Text = "Starting row:"
        '
        'Report_compEnd
        '
        Me.Report_compEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Report_compEnd.FormattingEnabled = True
        Me.Report_compEnd.Location = New System.Drawing.Point(11, 391)
        Me.Report_compEnd.Name = "Report_compEnd"
        Me.Report_compEnd.Size = New System.Drawing.Size(184, 21)
        Me.Report_compEnd.TabIndex = 27
        '
        'Report_EndTag
        '
        Me.Report_EndTag.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Report_EndTag.FormattingEnabled = True
        Me.Report_EndTag.Location = New System.Drawing.Point(11, 351)
        Me.Report_EndTag.Name = "Report_EndTag"
        Me.Report_EndTag.Size = New System.Drawing.Size(184, 21)
        Me.Report_EndTag.TabIndex = 26
        '
        'Report_comp_start
        '
        Me.Report_comp_start.FormattingEnabled = True
        Me.Report_comp_start.Location = New System.Drawing.Point(11, 142)
        Me.Report_comp_start.Name = "Report_comp_start"
        Me.Report_comp_start.Size = New System.Drawing.Size(184, 21)
        Me.Report_comp_start.TabIndex = 24
        '
        'Report_StartTag
        '
        Me.Report_StartTag.FormattingEnabled = True
        Me.Report_StartTag.Location = New System.Drawing.Point(11, 102)
        Me.Report_StartTag.Name = "Report_StartTag"
        Me.Report_StartTag.Size = New System.Drawing.Size(184, 21)
        Me.Report_StartTag.TabIndex = 23
        '
        'Label44
        '
        Me.Label44.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(8, 375)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(82, 13)
        Me.Label44.TabIndex = 28
        Me.Label44.Text = "Comparing Tag:"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(8, 126)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(82, 13)
        Me.Label45.TabIndex = 25
        Me.Label45.Text = "Comparing Tag:"
        '
        'Label46
        '
        Me.Label46.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(8, 335)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(180, 13)
        Me.Label46.TabIndex = 20
        Me.Label46.Text = "Column name for reporting database:"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(8, 86)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(180, 13)
        Me.Label47.TabIndex = 18
        Me.Label47.Text = "Column name for reporting database:"
        '
        'Report_Taglist
        '
        Me.Report_Taglist.AllowUserToAddRows = False
        Me.Report_Taglist.AllowUserToDeleteRows = False
        Me.Report_Taglist.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Report_Taglist.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Report_Taglist.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.Column80, Me.Column82})
        Me.Report_Taglist.Location = New System.Drawing.Point(212, 20)
        Me.Report_Taglist.Name = "Report_Taglist"
        Me.Report_Taglist.ReadOnly = True
        Me.Report_Taglist.Size = New System.Drawing.Size(503, 399)
        Me.Report_Taglist.TabIndex = 4
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Tag Name"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 200
        '
        'Column80
        '
        Me.Column80.HeaderText = "Table Name"
        Me.Column80.Name = "Column80"
        Me.Column80.ReadOnly = True
        Me.Column80.Width = 180
        '
        'Column82
        '
        Me.Column82.HeaderText = "ValueType"
        Me.Column82.Name = "Column82"
        Me.Column82.ReadOnly = True
        Me.Column82.Visible = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox9.Controls.Add(Me.Button28)
        Me.GroupBox9.Controls.Add(Me.SelectTableCombo)
        Me.GroupBox9.Controls.Add(Me.Label22)
        Me.GroupBox9.Controls.Add(Me.DataGridView6)
        Me.GroupBox9.Controls.Add(Me.Label40)
        Me.GroupBox9.Controls.Add(Me.Report_Databaselistesi)
        Me.GroupBox9.Controls.Add(Me.Report_ListingDatabase)
        Me.GroupBox9.Controls.Add(Me.Report_TestConn)
        Me.GroupBox9.Controls.Add(Me.Label41)
        Me.GroupBox9.Controls.Add(Me.Report_Password)
        Me.GroupBox9.Controls.Add(Me.Label42)
        Me.GroupBox9.Controls.Add(Me.Report_Accunt)
        Me.GroupBox9.Controls.Add(Me.Label43)
        Me.GroupBox9.Controls.Add(Me.Report_ServerName)
        Me.GroupBox9.Location = New System.Drawing.Point(8, 31)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(721, 425)
        Me.GroupBox9.TabIndex = 37
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Configure SQL Server 2005 connection settings."
        '
        'Button28
        '
        Me.Button28.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button28.Location = New System.Drawing.Point(308, 396)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(82, 23)
        Me.Button28.TabIndex = 49
        Me.Button28.Text = "Fill Table List>"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'SelectTableCombo
        '
        Me.SelectTableCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelectTableCombo.FormattingEnabled = True
        Me.SelectTableCombo.Items.AddRange(New Object() {"Table1", "AlarmTable", "EventTable"})
        Me.SelectTableCombo.Location = New System.Drawing.Point(472, 398)
        Me.SelectTableCombo.Name = "SelectTableCombo"
        Me.SelectTableCombo.Size = New System.Drawing.Size(237, 21)
        Me.SelectTableCombo.TabIndex = 48
        '
        'Label22
        '
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(396, 402)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(70, 13)
        Me.Label22.TabIndex = 47
        Me.Label22.Text = "Select Table:"
        '
        'DataGridView6
        '
        Me.DataGridView6.AllowUserToAddRows = False
        Me.DataGridView6.AllowUserToDeleteRows = False
        Me.DataGridView6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView6.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView6.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8})
        Me.DataGridView6.Location = New System.Drawing.Point(6, 83)
        Me.DataGridView6.Name = "DataGridView6"
        Me.DataGridView6.ReadOnly = True
        Me.DataGridView6.Size = New System.Drawing.Size(704, 307)
        Me.DataGridView6.TabIndex = 46
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Size"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Owner"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Dbid"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Created"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Status"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Compatibility Level"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        '
        'Label40
        '
        Me.Label40.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(12, 399)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(89, 13)
        Me.Label40.TabIndex = 45
        Me.Label40.Text = "Select Database:"
        '
        'Report_Databaselistesi
        '
        Me.Report_Databaselistesi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Report_Databaselistesi.FormattingEnabled = True
        Me.Report_Databaselistesi.Location = New System.Drawing.Point(107, 396)
        Me.Report_Databaselistesi.Name = "Report_Databaselistesi"
        Me.Report_Databaselistesi.Size = New System.Drawing.Size(188, 21)
        Me.Report_Databaselistesi.TabIndex = 44
        '
        'Report_ListingDatabase
        '
        Me.Report_ListingDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Report_ListingDatabase.Location = New System.Drawing.Point(6, 54)
        Me.Report_ListingDatabase.Name = "Report_ListingDatabase"
        Me.Report_ListingDatabase.Size = New System.Drawing.Size(704, 23)
        Me.Report_ListingDatabase.TabIndex = 43
        Me.Report_ListingDatabase.Text = "DataBase Listing"
        Me.Report_ListingDatabase.UseVisualStyleBackColor = True
        '
        'Report_TestConn
        '
        Me.Report_TestConn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Report_TestConn.Location = New System.Drawing.Point(519, 25)
        Me.Report_TestConn.Name = "Report_TestConn"
        Me.Report_TestConn.Size = New System.Drawing.Size(191, 23)
        Me.Report_TestConn.TabIndex = 42
        Me.Report_TestConn.Text = "Test Connection"
        Me.Report_TestConn.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Enabled = False
        Me.Label41.Location = New System.Drawing.Point(371, 29)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(56, 13)
        Me.Label41.TabIndex = 41
        Me.Label41.Text = "Password:"
        '
        'Report_Password
        '
        Me.Report_Password.Location = New System.Drawing.Point(433, 27)
        Me.Report_Password.Name = "Report_Password"
        Me.Report_Password.Size = New System.Drawing.Size(79, 20)
        Me.Report_Password.TabIndex = 40
        Me.Report_Password.Text = "YOUR_PASSWORD"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Enabled = False
        Me.Label42.Location = New System.Drawing.Point(237, 29)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(36, 13)
        Me.Label42.TabIndex = 39
        Me.Label42.Text = "Login:"
        '
        'Report_Accunt
        '
        Me.Report_Accunt.Location = New System.Drawing.Point(279, 26)
        Me.Report_Accunt.Name = "Report_Accunt"
        Me.Report_Accunt.Size = New System.Drawing.Size(81, 20)
        Me.Report_Accunt.TabIndex = 38
        Me.Report_Accunt.Text = "sa"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(7, 29)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(72, 13)
        Me.Label43.TabIndex = 37
        Me.Label43.Text = "Server Name:"
        '
        'Report_ServerName
        '
        Me.Report_ServerName.Location = New System.Drawing.Point(85, 26)
        Me.Report_ServerName.Name = "Report_ServerName"
        Me.Report_ServerName.Size = New System.Drawing.Size(146, 20)
        Me.Report_ServerName.TabIndex = 36
        Me.Report_ServerName.Text = "(local)\DRALALIO"
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.CheckBox18)
        Me.TabPage9.Controls.Add(Me.CheckBox17)
        Me.TabPage9.Controls.Add(Me.CheckBox15)
        Me.TabPage9.Controls.Add(Me.TextBox1)
        Me.TabPage9.Controls.Add(Me.Label101)
        Me.TabPage9.Controls.Add(Me.CheckBox14)
        Me.TabPage9.Controls.Add(Me.Label71)
        Me.TabPage9.Controls.Add(Me.TextBox24)
        Me.TabPage9.Controls.Add(Me.NumericUpDown13)
        Me.TabPage9.Controls.Add(Me.Label70)
        Me.TabPage9.Controls.Add(Me.GroupBox18)
        Me.TabPage9.Controls.Add(Me.NumericUpDown12)
        Me.TabPage9.Controls.Add(Me.CheckBox12)
        Me.TabPage9.Controls.Add(Me.Label69)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(735, 459)
        Me.TabPage9.TabIndex = 6
        Me.TabPage9.Text = "Web Server"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'CheckBox18
        '
        Me.CheckBox18.AutoSize = True
        Me.CheckBox18.Location = New System.Drawing.Point(216, 47)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.Size = New System.Drawing.Size(105, 17)
        Me.CheckBox18.TabIndex = 25
        Me.CheckBox18.Text = "Ask Confirmation"
        Me.CheckBox18.UseVisualStyleBackColor = True
        Me.CheckBox18.Visible = False
        '
        'CheckBox17
        '
        Me.CheckBox17.AutoSize = True
        Me.CheckBox17.Location = New System.Drawing.Point(322, 47)
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.Size = New System.Drawing.Size(104, 17)
        Me.CheckBox17.TabIndex = 24
        Me.CheckBox17.Text = "Use Home Page"
        Me.CheckBox17.UseVisualStyleBackColor = True
        Me.CheckBox17.Visible = False
        '
        'CheckBox15
        '
        Me.CheckBox15.AutoSize = True
        Me.CheckBox15.Location = New System.Drawing.Point(139, 47)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(76, 17)
        Me.CheckBox15.TabIndex = 23
        Me.CheckBox15.Text = "Read Only"
        Me.CheckBox15.UseVisualStyleBackColor = True
        Me.CheckBox15.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Enabled = False
        Me.TextBox1.Location = New System.Drawing.Point(539, 45)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(188, 20)
        Me.TextBox1.TabIndex = 22
        Me.TextBox1.Text = "DralaLio Scada"
        Me.TextBox1.Visible = False
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Enabled = False
        Me.Label101.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label101.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label101.Location = New System.Drawing.Point(429, 48)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(104, 13)
        Me.Label101.TabIndex = 21
        Me.Label101.Text = "Home Page Header:"
        Me.Label101.Visible = False
        '
        'CheckBox14
        '
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.Location = New System.Drawing.Point(8, 47)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(125, 17)
        Me.CheckBox14.TabIndex = 20
        Me.CheckBox14.Text = "Password protection."
        Me.CheckBox14.UseVisualStyleBackColor = True
        Me.CheckBox14.Visible = False
        '
        'Label71
        '
        Me.Label71.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(535, 16)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(99, 13)
        Me.Label71.TabIndex = 16
        Me.Label71.Text = "Refresh Time (Ms.):"
        Me.Label71.Visible = False
        '
        'TextBox24
        '
        Me.TextBox24.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox24.Location = New System.Drawing.Point(378, 13)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.ReadOnly = True
        Me.TextBox24.Size = New System.Drawing.Size(151, 20)
        Me.TextBox24.TabIndex = 19
        Me.TextBox24.Text = "http://127.0.0.1:8001"
        Me.TextBox24.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox24.Visible = False
        '
        'NumericUpDown13
        '
        Me.NumericUpDown13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown13.Location = New System.Drawing.Point(637, 14)
        Me.NumericUpDown13.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumericUpDown13.Minimum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NumericUpDown13.Name = "NumericUpDown13"
        Me.NumericUpDown13.Size = New System.Drawing.Size(90, 20)
        Me.NumericUpDown13.TabIndex = 17
        Me.NumericUpDown13.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDown13.Visible = False
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label70.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label70.Location = New System.Drawing.Point(245, 16)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(129, 13)
        Me.Label70.TabIndex = 15
        Me.Label70.Text = "http://Ip Address:TcpPort"
        Me.Label70.Visible = False
        '
        'GroupBox18
        '
        Me.GroupBox18.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox18.Controls.Add(Me.SplitContainer3)
        Me.GroupBox18.Location = New System.Drawing.Point(8, 70)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(719, 381)
        Me.GroupBox18.TabIndex = 14
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Select Screen For Web Server"
        Me.GroupBox18.Visible = False
        '
        'SplitContainer3
        '
        Me.SplitContainer3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.Button24)
        Me.SplitContainer3.Panel1.Controls.Add(Me.ComboBox18)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.DataGridView9)
        Me.SplitContainer3.Size = New System.Drawing.Size(713, 362)
        Me.SplitContainer3.SplitterDistance = 248
        Me.SplitContainer3.TabIndex = 1
        '
        'Button24
        '
        Me.Button24.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button24.Location = New System.Drawing.Point(2, 324)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(239, 31)
        Me.Button24.TabIndex = 2
        Me.Button24.Text = "Add Webserver Screen List >>"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'ComboBox18
        '
        Me.ComboBox18.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox18.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.ComboBox18.FormattingEnabled = True
        Me.ComboBox18.Location = New System.Drawing.Point(2, 1)
        Me.ComboBox18.Name = "ComboBox18"
        Me.ComboBox18.Size = New System.Drawing.Size(240, 317)
        Me.ComboBox18.TabIndex = 2
        '
        'DataGridView9
        '
        Me.DataGridView9.AllowUserToAddRows = False
        Me.DataGridView9.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView9.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column60, Me.Column90, Me.Column91})
        Me.DataGridView9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView9.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView9.Name = "DataGridView9"
        Me.DataGridView9.Size = New System.Drawing.Size(457, 358)
        Me.DataGridView9.TabIndex = 0
        '
        'Column60
        '
        Me.Column60.HeaderText = "Screen Name"
        Me.Column60.Name = "Column60"
        Me.Column60.ReadOnly = True
        Me.Column60.Width = 180
        '
        'Column90
        '
        Me.Column90.HeaderText = "Navigate Button"
        Me.Column90.Items.AddRange(New Object() {"Nothing", "Home Page", "Each Page", "Home & Each Page"})
        Me.Column90.Name = "Column90"
        Me.Column90.Width = 120
        '
        'Column91
        '
        Me.Column91.HeaderText = "Users List"
        Me.Column91.Name = "Column91"
        Me.Column91.Width = 80
        '
        'NumericUpDown12
        '
        Me.NumericUpDown12.Location = New System.Drawing.Point(179, 14)
        Me.NumericUpDown12.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumericUpDown12.Name = "NumericUpDown12"
        Me.NumericUpDown12.Size = New System.Drawing.Size(57, 20)
        Me.NumericUpDown12.TabIndex = 11
        Me.NumericUpDown12.Value = New Decimal(New Integer() {8001, 0, 0, 0})
        Me.NumericUpDown12.Visible = False
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Location = New System.Drawing.Point(8, 15)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(59, 17)
        Me.CheckBox12.TabIndex = 13
        Me.CheckBox12.Text = "Enable"
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(70, 16)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(105, 13)
        Me.Label69.TabIndex = 10
        Me.Label69.Text = "Select Port Number :"
        Me.Label69.Visible = False
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.ToolStrip3)
        Me.TabPage10.Controls.Add(Me.GroupBox21)
        Me.TabPage10.Controls.Add(Me.GroupBox20)
        Me.TabPage10.Controls.Add(Me.GroupBox19)
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(735, 459)
        Me.TabPage10.TabIndex = 7
        Me.TabPage10.Text = "Barcode Reader"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BarcodeReaderTempCombo, Me.ToolStripButton3, Me.ToolStripButton2, Me.ToolStripButton1})
        Me.ToolStrip3.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip3.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(729, 25)
        Me.ToolStrip3.TabIndex = 14
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'BarcodeReaderTempCombo
        '
        Me.BarcodeReaderTempCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BarcodeReaderTempCombo.DropDownWidth = 180
        Me.BarcodeReaderTempCombo.Name = "BarcodeReaderTempCombo"
        Me.BarcodeReaderTempCombo.Size = New System.Drawing.Size(121, 25)
        Me.BarcodeReaderTempCombo.ToolTipText = "Select Template"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Enabled = False
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "Delete Template"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "Save As Template"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Save Template"
        '
        'GroupBox21
        '
        Me.GroupBox21.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox21.Controls.Add(Me.BarcodeReaderGrid)
        Me.GroupBox21.Controls.Add(Me.Button26)
        Me.GroupBox21.Controls.Add(Me.Button25)
        Me.GroupBox21.Controls.Add(Me.TextBox23)
        Me.GroupBox21.Location = New System.Drawing.Point(3, 187)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(729, 269)
        Me.GroupBox21.TabIndex = 13
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "Status"
        '
        'BarcodeReaderGrid
        '
        Me.BarcodeReaderGrid.AllowUserToAddRows = False
        Me.BarcodeReaderGrid.AllowUserToDeleteRows = False
        Me.BarcodeReaderGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.BarcodeReaderGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column61, Me.Column62, Me.Column63})
        Me.BarcodeReaderGrid.Location = New System.Drawing.Point(155, 134)
        Me.BarcodeReaderGrid.Name = "BarcodeReaderGrid"
        Me.BarcodeReaderGrid.ReadOnly = True
        Me.BarcodeReaderGrid.Size = New System.Drawing.Size(40, 34)
        Me.BarcodeReaderGrid.TabIndex = 15
        Me.BarcodeReaderGrid.Visible = False
        '
        'Column61
        '
        Me.Column61.HeaderText = "Template Name"
        Me.Column61.Name = "Column61"
        Me.Column61.ReadOnly = True
        '
        'Column62
        '
        Me.Column62.HeaderText = "Settings"
        Me.Column62.Name = "Column62"
        Me.Column62.ReadOnly = True
        '
        'Column63
        '
        Me.Column63.HeaderText = "Tag Name"
        Me.Column63.Name = "Column63"
        Me.Column63.ReadOnly = True
        '
        'Button26
        '
        Me.Button26.Enabled = False
        Me.Button26.Location = New System.Drawing.Point(9, 72)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(73, 47)
        Me.Button26.TabIndex = 9
        Me.Button26.Text = "Disconnect"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(9, 19)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(73, 47)
        Me.Button25.TabIndex = 0
        Me.Button25.Text = "Connect"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'TextBox23
        '
        Me.TextBox23.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox23.Location = New System.Drawing.Point(106, 19)
        Me.TextBox23.Multiline = True
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.ReadOnly = True
        Me.TextBox23.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox23.Size = New System.Drawing.Size(617, 244)
        Me.TextBox23.TabIndex = 8
        '
        'GroupBox20
        '
        Me.GroupBox20.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox20.Controls.Add(Me.NumericUpDown18)
        Me.GroupBox20.Controls.Add(Me.NumericUpDown17)
        Me.GroupBox20.Controls.Add(Me.Label81)
        Me.GroupBox20.Controls.Add(Me.Label80)
        Me.GroupBox20.Controls.Add(Me.CheckBox10)
        Me.GroupBox20.Controls.Add(Me.NumericUpDown16)
        Me.GroupBox20.Controls.Add(Me.BarcodeTag)
        Me.GroupBox20.Controls.Add(Me.Label79)
        Me.GroupBox20.Controls.Add(Me.Label78)
        Me.GroupBox20.Controls.Add(Me.Label76)
        Me.GroupBox20.Controls.Add(Me.ComboBox23)
        Me.GroupBox20.Location = New System.Drawing.Point(3, 88)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(729, 93)
        Me.GroupBox20.TabIndex = 12
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "Extra Settings"
        '
        'NumericUpDown18
        '
        Me.NumericUpDown18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown18.Enabled = False
        Me.NumericUpDown18.Location = New System.Drawing.Point(525, 55)
        Me.NumericUpDown18.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDown18.Name = "NumericUpDown18"
        Me.NumericUpDown18.Size = New System.Drawing.Size(48, 20)
        Me.NumericUpDown18.TabIndex = 25
        '
        'NumericUpDown17
        '
        Me.NumericUpDown17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown17.Location = New System.Drawing.Point(474, 19)
        Me.NumericUpDown17.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDown17.Name = "NumericUpDown17"
        Me.NumericUpDown17.Size = New System.Drawing.Size(48, 20)
        Me.NumericUpDown17.TabIndex = 24
        '
        'Label81
        '
        Me.Label81.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label81.AutoSize = True
        Me.Label81.Enabled = False
        Me.Label81.Location = New System.Drawing.Point(580, 60)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(68, 13)
        Me.Label81.TabIndex = 23
        Me.Label81.Text = "Period(Sec.):"
        '
        'Label80
        '
        Me.Label80.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label80.AutoSize = True
        Me.Label80.Enabled = False
        Me.Label80.Location = New System.Drawing.Point(412, 59)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(114, 13)
        Me.Label80.TabIndex = 21
        Me.Label80.Text = "Wake Up Code (dec.):"
        '
        'CheckBox10
        '
        Me.CheckBox10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Location = New System.Drawing.Point(305, 59)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(100, 17)
        Me.CheckBox10.TabIndex = 20
        Me.CheckBox10.Text = "Send Wake Up"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'NumericUpDown16
        '
        Me.NumericUpDown16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown16.Enabled = False
        Me.NumericUpDown16.Location = New System.Drawing.Point(657, 56)
        Me.NumericUpDown16.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.NumericUpDown16.Name = "NumericUpDown16"
        Me.NumericUpDown16.Size = New System.Drawing.Size(66, 20)
        Me.NumericUpDown16.TabIndex = 19
        '
        'BarcodeTag
        '
        Me.BarcodeTag.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BarcodeTag.DropDownWidth = 200
        Me.BarcodeTag.FormattingEnabled = True
        Me.BarcodeTag.Items.AddRange(New Object() {"ASCII", "BigEndianUnicode", "Default", "Unicode", "UTF32", "UTF7", "UTF8"})
        Me.BarcodeTag.Location = New System.Drawing.Point(100, 55)
        Me.BarcodeTag.Name = "BarcodeTag"
        Me.BarcodeTag.Size = New System.Drawing.Size(183, 21)
        Me.BarcodeTag.TabIndex = 14
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(6, 58)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(88, 13)
        Me.Label79.TabIndex = 17
        Me.Label79.Text = "Read Value Tag:"
        '
        'Label78
        '
        Me.Label78.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(302, 22)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(166, 13)
        Me.Label78.TabIndex = 15
        Me.Label78.Text = "Receive End Charecter (decimal):"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(6, 22)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(55, 13)
        Me.Label76.TabIndex = 12
        Me.Label76.Text = "Encoding:"
        '
        'ComboBox23
        '
        Me.ComboBox23.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox23.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox23.FormattingEnabled = True
        Me.ComboBox23.Items.AddRange(New Object() {"ASCII", "BigEndianUnicode", "Default", "Unicode", "UTF32", "UTF8"})
        Me.ComboBox23.Location = New System.Drawing.Point(67, 19)
        Me.ComboBox23.Name = "ComboBox23"
        Me.ComboBox23.Size = New System.Drawing.Size(216, 21)
        Me.ComboBox23.TabIndex = 11
        '
        'GroupBox19
        '
        Me.GroupBox19.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox19.Controls.Add(Me.Label74)
        Me.GroupBox19.Controls.Add(Me.NumericUpDown14)
        Me.GroupBox19.Controls.Add(Me.Label75)
        Me.GroupBox19.Controls.Add(Me.ComboBox19)
        Me.GroupBox19.Controls.Add(Me.NumericUpDown15)
        Me.GroupBox19.Controls.Add(Me.ComboBox20)
        Me.GroupBox19.Controls.Add(Me.ComboBox21)
        Me.GroupBox19.Controls.Add(Me.ComboBox22)
        Me.GroupBox19.Location = New System.Drawing.Point(3, 31)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(729, 51)
        Me.GroupBox19.TabIndex = 9
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "Serial Port Setup"
        '
        'Label74
        '
        Me.Label74.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(525, 22)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(48, 13)
        Me.Label74.TabIndex = 10
        Me.Label74.Text = "Data Bit:"
        '
        'NumericUpDown14
        '
        Me.NumericUpDown14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown14.Location = New System.Drawing.Point(578, 20)
        Me.NumericUpDown14.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.NumericUpDown14.Minimum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.NumericUpDown14.Name = "NumericUpDown14"
        Me.NumericUpDown14.Size = New System.Drawing.Size(41, 20)
        Me.NumericUpDown14.TabIndex = 9
        Me.NumericUpDown14.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'Label75
        '
        Me.Label75.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(625, 22)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(47, 13)
        Me.Label75.TabIndex = 7
        Me.Label75.Text = "Stop Bit:"
        '
        'ComboBox19
        '
        Me.ComboBox19.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox19.FormattingEnabled = True
        Me.ComboBox19.Items.AddRange(New Object() {"None", "XOnXOff", "RequestToSend", "ReqToSend XOnXOff"})
        Me.ComboBox19.Location = New System.Drawing.Point(358, 19)
        Me.ComboBox19.Name = "ComboBox19"
        Me.ComboBox19.Size = New System.Drawing.Size(112, 21)
        Me.ComboBox19.TabIndex = 4
        '
        'NumericUpDown15
        '
        Me.NumericUpDown15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown15.Location = New System.Drawing.Point(678, 20)
        Me.NumericUpDown15.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.NumericUpDown15.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown15.Name = "NumericUpDown15"
        Me.NumericUpDown15.Size = New System.Drawing.Size(41, 20)
        Me.NumericUpDown15.TabIndex = 3
        Me.NumericUpDown15.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ComboBox20
        '
        Me.ComboBox20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox20.FormattingEnabled = True
        Me.ComboBox20.Items.AddRange(New Object() {"Even", "Mark", "None", "Odd", "Space"})
        Me.ComboBox20.Location = New System.Drawing.Point(240, 19)
        Me.ComboBox20.Name = "ComboBox20"
        Me.ComboBox20.Size = New System.Drawing.Size(112, 21)
        Me.ComboBox20.TabIndex = 2
        '
        'ComboBox21
        '
        Me.ComboBox21.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox21.FormattingEnabled = True
        Me.ComboBox21.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "19200", "38400", "57600", "115200", "230400", "460800", "921600"})
        Me.ComboBox21.Location = New System.Drawing.Point(122, 19)
        Me.ComboBox21.Name = "ComboBox21"
        Me.ComboBox21.Size = New System.Drawing.Size(112, 21)
        Me.ComboBox21.TabIndex = 1
        '
        'ComboBox22
        '
        Me.ComboBox22.FormattingEnabled = True
        Me.ComboBox22.Location = New System.Drawing.Point(6, 19)
        Me.ComboBox22.Name = "ComboBox22"
        Me.ComboBox22.Size = New System.Drawing.Size(110, 21)
        Me.ComboBox22.TabIndex = 0
        '
        'TabPage13
        '
        Me.TabPage13.Controls.Add(Me.ScheduleGrid)
        Me.TabPage13.Location = New System.Drawing.Point(4, 22)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Size = New System.Drawing.Size(735, 459)
        Me.TabPage13.TabIndex = 9
        Me.TabPage13.Text = "Schedule"
        Me.TabPage13.UseVisualStyleBackColor = True
        '
        'ScheduleGrid
        '
        Me.ScheduleGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ScheduleGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column85, Me.Column88, Me.Column86, Me.Column87, Me.Column89, Me.Column84})
        Me.ScheduleGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleGrid.Location = New System.Drawing.Point(0, 0)
        Me.ScheduleGrid.Name = "ScheduleGrid"
        Me.ScheduleGrid.Size = New System.Drawing.Size(735, 459)
        Me.ScheduleGrid.TabIndex = 0
        '
        'Column85
        '
        Me.Column85.HeaderText = "Enable Tag"
        Me.Column85.Name = "Column85"
        Me.Column85.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column85.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column85.Text = ""
        '
        'Column88
        '
        Me.Column88.HeaderText = "Trigger Tag"
        Me.Column88.Name = "Column88"
        Me.Column88.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column88.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column88.Text = ""
        '
        'Column86
        '
        Me.Column86.HeaderText = "Time"
        Me.Column86.Name = "Column86"
        Me.Column86.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column86.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column87
        '
        Me.Column87.HeaderText = "Date"
        Me.Column87.Name = "Column87"
        Me.Column87.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column87.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column89
        '
        Me.Column89.HeaderText = "Function"
        Me.Column89.Name = "Column89"
        Me.Column89.ReadOnly = True
        Me.Column89.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    End Sub

End Class
