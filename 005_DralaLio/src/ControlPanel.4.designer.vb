Partial Class ControlPanel
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlPanel))
        Column22.Name = "Column22"
        Column22.ReadOnly = True
        Column28.HeaderText = "Path"
        Column28.Name = "Column28"
        Column28.ReadOnly = True
        Column30.HeaderText = "PrintResolution"
        Column30.Name = "Column30"
        Column30.ReadOnly = True
        Column81.HeaderText = "Landspace"
        Column81.Name = "Column81"
        Column81.ReadOnly = True
        Me.TabPage6.Controls.Add(Me.ToolStrip2)
        Me.TabPage6.Controls.Add(Me.GroupBox15)
        Me.TabPage6.Controls.Add(Me.GroupBox14)
        Me.TabPage6.Controls.Add(Me.GroupBox11)
        Me.TabPage6.Controls.Add(Me.GroupBox9)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(735, 459)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Reporting"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReportTemplate, Me.ReportCross, Me.ToolStripSeparator6, Me.ButtonNewReport, Me.ButtonSave, Me.ButtonSaveAs, Me.ButtonDel, Me.ToolStripSeparator10, Me.ButtonNext, Me.ButtonBack})
        Me.ToolStrip2.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(729, 25)
        Me.ToolStrip2.TabIndex = 0
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ReportTemplate
        '
        Me.ReportTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReportTemplate.DropDownWidth = 180
        Me.ReportTemplate.Name = "ReportTemplate"
        Me.ReportTemplate.Size = New System.Drawing.Size(121, 25)
        '
        'ReportCross
        '
        Me.ReportCross.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReportCross.DropDownWidth = 300
        Me.ReportCross.Name = "ReportCross"
        Me.ReportCross.Size = New System.Drawing.Size(121, 25)
        Me.ReportCross.ToolTipText = "CrossReference"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'ButtonNewReport
        '
        Me.ButtonNewReport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonNewReport.Image = CType(resources.GetObject("ButtonNewReport.Image"), System.Drawing.Image)
        Me.ButtonNewReport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonNewReport.Name = "ButtonNewReport"
        Me.ButtonNewReport.Size = New System.Drawing.Size(23, 22)
        Me.ButtonNewReport.Text = "Create New Report"
        '
        'ButtonSave
        '
        Me.ButtonSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonSave.Enabled = False
        Me.ButtonSave.Image = CType(resources.GetObject("ButtonSave.Image"), System.Drawing.Image)
        Me.ButtonSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(23, 22)
        Me.ButtonSave.Text = "Save Template"
        '
        'ButtonSaveAs
        '
        Me.ButtonSaveAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonSaveAs.Enabled = False
        Me.ButtonSaveAs.Image = CType(resources.GetObject("ButtonSaveAs.Image"), System.Drawing.Image)
        Me.ButtonSaveAs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonSaveAs.Name = "ButtonSaveAs"
        Me.ButtonSaveAs.Size = New System.Drawing.Size(23, 22)
        Me.ButtonSaveAs.Text = "Save As Template"
        '
        'ButtonDel
        '
        Me.ButtonDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonDel.Enabled = False
        Me.ButtonDel.Image = CType(resources.GetObject("ButtonDel.Image"), System.Drawing.Image)
        Me.ButtonDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonDel.Name = "ButtonDel"
        Me.ButtonDel.Size = New System.Drawing.Size(23, 22)
        Me.ButtonDel.Text = "Delete Template"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'ButtonNext
        '
        Me.ButtonNext.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ButtonNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonNext.Image = CType(resources.GetObject("ButtonNext.Image"), System.Drawing.Image)
        Me.ButtonNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonNext.Name = "ButtonNext"
        Me.ButtonNext.Size = New System.Drawing.Size(23, 22)
        Me.ButtonNext.Text = "ToolStripButton4"
        Me.ButtonNext.ToolTipText = "Next"
        '
        'ButtonBack
        '
        Me.ButtonBack.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ButtonBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonBack.Enabled = False
        Me.ButtonBack.Image = CType(resources.GetObject("ButtonBack.Image"), System.Drawing.Image)
        Me.ButtonBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonBack.Name = "ButtonBack"
        Me.ButtonBack.Size = New System.Drawing.Size(23, 22)
        Me.ButtonBack.Text = "ToolStripButton5"
        Me.ButtonBack.ToolTipText = "Back"
        '
        'GroupBox15
        '
        Me.GroupBox15.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox15.Controls.Add(Me.ChartXaxisTag_)
        Me.GroupBox15.Controls.Add(Me.TabControl2)
        Me.GroupBox15.Controls.Add(Me.Label61)
        Me.GroupBox15.Controls.Add(Me.Label59)
        Me.GroupBox15.Controls.Add(Me.Label60)
        Me.GroupBox15.Controls.Add(Me.Label53)
        Me.GroupBox15.Controls.Add(Me.ReportSelectChart)
        Me.GroupBox15.Controls.Add(Me.Label52)
        Me.GroupBox15.Controls.Add(Me.ReportSelectDatagrid)
        Me.GroupBox15.Controls.Add(Me.Label51)
        Me.GroupBox15.Controls.Add(Me.ReportSelectScreen)
        Me.GroupBox15.Controls.Add(Me.ReportUseChart)
        Me.GroupBox15.Controls.Add(Me.ReportUseDatagrid)
        Me.GroupBox15.Controls.Add(Me.Label57)
        Me.GroupBox15.Controls.Add(Me.Label58)
        Me.GroupBox15.Location = New System.Drawing.Point(8, 31)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(724, 425)
        Me.GroupBox15.TabIndex = 48
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Showing report on runtime and exporting setup"
        Me.GroupBox15.Visible = False
        '
        'ChartXaxisTag_
        '
        Me.ChartXaxisTag_.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChartXaxisTag_.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ChartXaxisTag_.Enabled = False
        Me.ChartXaxisTag_.FormattingEnabled = True
        Me.ChartXaxisTag_.Location = New System.Drawing.Point(412, 112)
        Me.ChartXaxisTag_.Name = "ChartXaxisTag_"
        Me.ChartXaxisTag_.Size = New System.Drawing.Size(297, 21)
        Me.ChartXaxisTag_.TabIndex = 30
        '
        'TabControl2
        '
        Me.TabControl2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl2.Controls.Add(Me.TabPage8)
        Me.TabControl2.Controls.Add(Me.TabPage7)
        Me.TabControl2.Controls.Add(Me.TabPage11)
        Me.TabControl2.Location = New System.Drawing.Point(6, 162)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(713, 257)
        Me.TabControl2.TabIndex = 17
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.ReportDatagrid)
        Me.TabPage8.Controls.Add(Me.CheckBox9)
        Me.TabPage8.Controls.Add(Me.ComboBox16)
        Me.TabPage8.Controls.Add(Me.DataGridView7)
        Me.TabPage8.Controls.Add(Me.Label55)
        Me.TabPage8.Controls.Add(Me.TextBox20)
        Me.TabPage8.Controls.Add(Me.CheckBox6)
        Me.TabPage8.Controls.Add(Me.Button20)
        Me.TabPage8.Controls.Add(Me.Label54)
        Me.TabPage8.Controls.Add(Me.UsePdf)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(705, 231)
        Me.TabPage8.TabIndex = 1
        Me.TabPage8.Text = "PDF"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'ReportDatagrid
        '
        Me.ReportDatagrid.AllowUserToAddRows = False
        Me.ReportDatagrid.AllowUserToDeleteRows = False
        Me.ReportDatagrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ReportDatagrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column17, Me.Column31, Me.Column32, Me.Column33, Me.Column34, Me.Column35, Me.Column36, Me.Column37, Me.Column38, Me.Column39, Me.Column40, Me.Column41, Me.Column42, Me.Column43, Me.Column44, Me.Column45, Me.Column46, Me.Column48, Me.Column49, Me.Column50, Me.Column51, Me.Column52, Me.Column53, Me.Column54, Me.Column55, Me.Column56, Me.Column57, Me.Column58, Me.Column59, Me.Column64, Me.Column65, Me.Column66, Me.Column67, Me.Column68, Me.Column69, Me.Column70, Me.Column71, Me.Column72, Me.Column73, Me.Column74, Me.TableName, Me.Column83})
        Me.ReportDatagrid.Location = New System.Drawing.Point(230, 36)
        Me.ReportDatagrid.Name = "ReportDatagrid"
        Me.ReportDatagrid.ReadOnly = True
        Me.ReportDatagrid.Size = New System.Drawing.Size(33, 33)
        Me.ReportDatagrid.TabIndex = 50
        Me.ReportDatagrid.Visible = False
        '
        'Column17
        '
        Me.Column17.HeaderText = "TemplateName"
        Me.Column17.Name = "Column17"
        Me.Column17.ReadOnly = True
        '
        'Column31
        '
        Me.Column31.HeaderText = "Report_ServerName"
        Me.Column31.Name = "Column31"
        Me.Column31.ReadOnly = True
        '
        'Column32
        '
        Me.Column32.HeaderText = "Report_Accunt"
        Me.Column32.Name = "Column32"
        Me.Column32.ReadOnly = True
        '
        'Column33
        '
        Me.Column33.HeaderText = "Report_Password"
        Me.Column33.Name = "Column33"
        Me.Column33.ReadOnly = True
        '
        'Column34
        '
        Me.Column34.HeaderText = "Report_Databaselistesi"
        Me.Column34.Name = "Column34"
        Me.Column34.ReadOnly = True
        '
        'Column35
        '
        Me.Column35.HeaderText = "Report_StartTag"
        Me.Column35.Name = "Column35"
        Me.Column35.ReadOnly = True
        '
        'Column36
        '
        Me.Column36.HeaderText = "Report_comp_start"
        Me.Column36.Name = "Column36"
        Me.Column36.ReadOnly = True
        '
        'Column37
        '
        Me.Column37.HeaderText = "Report_EndTag"
        Me.Column37.Name = "Column37"
        Me.Column37.ReadOnly = True
        '
        'Column38
        '
        Me.Column38.HeaderText = "Report_compEnd"
        Me.Column38.Name = "Column38"
        Me.Column38.ReadOnly = True
        '
        'Column39
        '
        Me.Column39.HeaderText = "Report_Taglist"
        Me.Column39.Name = "Column39"
        Me.Column39.ReadOnly = True
        '
        'Column40
        '
        Me.Column40.HeaderText = "Report_Query"
        Me.Column40.Name = "Column40"
        Me.Column40.ReadOnly = True
        '
        'Column41
        '
        Me.Column41.HeaderText = "ReportSelectScreen"
        Me.Column41.Name = "Column41"
        Me.Column41.ReadOnly = True
        '
        'Column42
        '
        Me.Column42.HeaderText = "ReportUseDatagrid"
        Me.Column42.Name = "Column42"
        Me.Column42.ReadOnly = True
        '
        'Column43
        '
        Me.Column43.HeaderText = "ReportUseChart"
        Me.Column43.Name = "Column43"
        Me.Column43.ReadOnly = True
        '
        'Column44
        '
        Me.Column44.HeaderText = "ReportSelectDatagrid"
        Me.Column44.Name = "Column44"
        Me.Column44.ReadOnly = True
        '
        'Column45
        '
        Me.Column45.HeaderText = "ReportSelectChart"
        Me.Column45.Name = "Column45"
        Me.Column45.ReadOnly = True
        '
        'Column46
        '
        Me.Column46.HeaderText = "XAxisTag"
        Me.Column46.Name = "Column46"
        Me.Column46.ReadOnly = True
        '
        'Column48
        '
        Me.Column48.HeaderText = "Exportpdf"
        Me.Column48.Name = "Column48"
        Me.Column48.ReadOnly = True
        '
        'Column49
        '
        Me.Column49.HeaderText = "pdf folder"
        Me.Column49.Name = "Column49"
        Me.Column49.ReadOnly = True
        '
        'Column50
        '
        Me.Column50.HeaderText = "show pdf"
        Me.Column50.Name = "Column50"
        Me.Column50.ReadOnly = True
        '
        'Column51
        '
        Me.Column51.HeaderText = "use pdf email"
        Me.Column51.Name = "Column51"
        Me.Column51.ReadOnly = True
        '
        'Column52
        '
        Me.Column52.HeaderText = "e-mail list"
        Me.Column52.Name = "Column52"
        Me.Column52.ReadOnly = True
        '
        'Column53
        '
        Me.Column53.HeaderText = "Export excel"
        Me.Column53.Name = "Column53"
        Me.Column53.ReadOnly = True
        '
        'Column54
        '
        Me.Column54.HeaderText = "create new"
        Me.Column54.Name = "Column54"
        Me.Column54.ReadOnly = True
        '
        'Column55
        '
        Me.Column55.HeaderText = "source file"
        Me.Column55.Name = "Column55"
        Me.Column55.ReadOnly = True
        '
        'Column56
        '
        Me.Column56.HeaderText = "excel folder"
        Me.Column56.Name = "Column56"
        Me.Column56.ReadOnly = True
        '
        'Column57
        '
        Me.Column57.HeaderText = "show excel"
        Me.Column57.Name = "Column57"
        Me.Column57.ReadOnly = True
        '
        'Column58
        '
        Me.Column58.HeaderText = "use excel email"
        Me.Column58.Name = "Column58"
        Me.Column58.ReadOnly = True
        '
        'Column59
        '
        Me.Column59.HeaderText = "e-mail list"
        Me.Column59.Name = "Column59"
        Me.Column59.ReadOnly = True
        '
        'Column64
        '
        Me.Column64.HeaderText = "Topla_Checkbox"
        Me.Column64.Name = "Column64"
        Me.Column64.ReadOnly = True
        '
        'Column65
        '
        Me.Column65.HeaderText = "Tag_L1"
        Me.Column65.Name = "Column65"
        Me.Column65.ReadOnly = True
        '
        'Column66
        '
        Me.Column66.HeaderText = "Tag_L2"
        Me.Column66.Name = "Column66"
        Me.Column66.ReadOnly = True
        '
        'Column67
        '
        Me.Column67.HeaderText = "Tag_L3"
        Me.Column67.Name = "Column67"
        Me.Column67.ReadOnly = True
        '
        'Column68
        '
        Me.Column68.HeaderText = "Tag_L4"
        Me.Column68.Name = "Column68"
        Me.Column68.ReadOnly = True
        '
        'Column69
        '
        Me.Column69.HeaderText = "Tag_L5"
        Me.Column69.Name = "Column69"
        Me.Column69.ReadOnly = True
        '
        'Column70
        '
        Me.Column70.HeaderText = "Tag_R1"
        Me.Column70.Name = "Column70"
        Me.Column70.ReadOnly = True
        '
        'Column71
        '
        Me.Column71.HeaderText = "Tag_R2"
        Me.Column71.Name = "Column71"
        Me.Column71.ReadOnly = True
        '
        'Column72
        '
        Me.Column72.HeaderText = "Tag_R3"
        Me.Column72.Name = "Column72"
        Me.Column72.ReadOnly = True
        '
        'Column73
        '
        Me.Column73.HeaderText = "Tag_R4"
        Me.Column73.Name = "Column73"
        Me.Column73.ReadOnly = True
        '
        'Column74
        '
        Me.Column74.HeaderText = "Tag_R5"
        Me.Column74.Name = "Column74"
        Me.Column74.ReadOnly = True
        '
        'TableName
        '
        Me.TableName.HeaderText = "TableName"
        Me.TableName.Name = "TableName"
        Me.TableName.ReadOnly = True
        '
        'Column83
        '
        Me.Column83.HeaderText = "QueryType"
        Me.Column83.Name = "Column83"
        Me.Column83.ReadOnly = True
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Enabled = False
        Me.CheckBox9.Location = New System.Drawing.Point(229, 132)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(224, 17)
        Me.CheckBox9.TabIndex = 25
        Me.CheckBox9.Text = "Send PDF By E-Mail After Creating Report"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'ComboBox16
        '
        Me.ComboBox16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox16.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox16.Enabled = False
        Me.ComboBox16.FormattingEnabled = True
        Me.ComboBox16.Location = New System.Drawing.Point(469, 32)
        Me.ComboBox16.Name = "ComboBox16"
        Me.ComboBox16.Size = New System.Drawing.Size(230, 21)
        Me.ComboBox16.TabIndex = 24
        '
        'DataGridView7
        '
        Me.DataGridView7.AllowUserToAddRows = False
        Me.DataGridView7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView7.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView7.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column47})
        Me.DataGridView7.Enabled = False
        Me.DataGridView7.Location = New System.Drawing.Point(469, 65)
        Me.DataGridView7.Name = "DataGridView7"
        Me.DataGridView7.ReadOnly = True
        Me.DataGridView7.Size = New System.Drawing.Size(230, 160)
        Me.DataGridView7.TabIndex = 23
        '
        'Column47
        '
        Me.Column47.HeaderText = "E-Mail List"
        Me.Column47.Name = "Column47"
        Me.Column47.ReadOnly = True
        Me.Column47.Width = 120
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(466, 16)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(72, 13)
        Me.Label55.TabIndex = 22
        Me.Label55.Text = "Select E-Mail:"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(10, 81)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.ReadOnly = True
        Me.TextBox20.Size = New System.Drawing.Size(398, 20)
        Me.TextBox20.TabIndex = 18
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Enabled = False
        Me.CheckBox6.Location = New System.Drawing.Point(10, 132)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(179, 17)
        Me.CheckBox6.TabIndex = 21
        Me.CheckBox6.Text = "Show PDF After Creating Report"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'Button20
        '
        Me.Button20.BackgroundImage = CType(resources.GetObject("Button20.BackgroundImage"), System.Drawing.Image)
        Me.Button20.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button20.Enabled = False
        Me.Button20.Location = New System.Drawing.Point(414, 75)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(39, 30)
        Me.Button20.TabIndex = 20
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(7, 65)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(79, 13)
        Me.Label54.TabIndex = 19
        Me.Label54.Text = "Storage Folder:"
        '
        'UsePdf
        '
        Me.UsePdf.AutoSize = True
        Me.UsePdf.Location = New System.Drawing.Point(10, 26)
        Me.UsePdf.Name = "UsePdf"
        Me.UsePdf.Size = New System.Drawing.Size(96, 17)
        Me.UsePdf.TabIndex = 17
        Me.UsePdf.Text = "Export To PDF"
        Me.UsePdf.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.CheckBox11)
        Me.TabPage7.Controls.Add(Me.ComboBox17)
        Me.TabPage7.Controls.Add(Me.DataGridView8)
        Me.TabPage7.Controls.Add(Me.Label63)
        Me.TabPage7.Controls.Add(Me.RadioButton6)
        Me.TabPage7.Controls.Add(Me.RadioButton5)
        Me.TabPage7.Controls.Add(Me.Label62)
        Me.TabPage7.Controls.Add(Me.TextBox22)
        Me.TabPage7.Controls.Add(Me.CheckBox7)
        Me.TabPage7.Controls.Add(Me.Label56)
        Me.TabPage7.Controls.Add(Me.TextBox21)
        Me.TabPage7.Controls.Add(Me.CheckBox8)
        Me.TabPage7.Controls.Add(Me.Button22)
        Me.TabPage7.Controls.Add(Me.Button21)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(705, 231)
        Me.TabPage7.TabIndex = 5
        Me.TabPage7.Text = "Excel"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Enabled = False
        Me.CheckBox11.Location = New System.Drawing.Point(212, 160)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(248, 17)
        Me.CheckBox11.TabIndex = 47
        Me.CheckBox11.Text = "Send Excel File By E-Mail After Creating Report"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'ComboBox17
        '
        Me.ComboBox17.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox17.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox17.Enabled = False
        Me.ComboBox17.FormattingEnabled = True
        Me.ComboBox17.Location = New System.Drawing.Point(469, 32)
        Me.ComboBox17.Name = "ComboBox17"
        Me.ComboBox17.Size = New System.Drawing.Size(230, 21)
        Me.ComboBox17.TabIndex = 46
        '
        'DataGridView8
        '
        Me.DataGridView8.AllowUserToAddRows = False
        Me.DataGridView8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView8.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView8.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn9})
        Me.DataGridView8.Enabled = False
        Me.DataGridView8.Location = New System.Drawing.Point(469, 65)
        Me.DataGridView8.Name = "DataGridView8"
        Me.DataGridView8.ReadOnly = True
        Me.DataGridView8.Size = New System.Drawing.Size(230, 131)
        Me.DataGridView8.TabIndex = 45
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "E-Mail List"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Width = 120
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(466, 16)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(71, 13)
        Me.Label63.TabIndex = 44
        Me.Label63.Text = "Select E-mail:"
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Enabled = False
        Me.RadioButton6.Location = New System.Drawing.Point(346, 18)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(95, 17)
        Me.RadioButton6.TabIndex = 42
        Me.RadioButton6.Text = "From Template"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Checked = True
        Me.RadioButton5.Enabled = False
        Me.RadioButton5.Location = New System.Drawing.Point(230, 19)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(81, 17)
        Me.RadioButton5.TabIndex = 41
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "Create New"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(8, 52)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(63, 13)
        Me.Label62.TabIndex = 40
        Me.Label62.Text = "Source File:"
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(11, 68)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.ReadOnly = True
        Me.TextBox22.Size = New System.Drawing.Size(380, 20)
        Me.TextBox22.TabIndex = 39
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Enabled = False
        Me.CheckBox7.Location = New System.Drawing.Point(10, 160)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(184, 17)
        Me.CheckBox7.TabIndex = 38
        Me.CheckBox7.Text = "Show Excel After Creating Report"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(7, 103)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(79, 13)
        Me.Label56.TabIndex = 36
        Me.Label56.Text = "Storage Folder:"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(11, 119)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.ReadOnly = True
        Me.TextBox21.Size = New System.Drawing.Size(380, 20)
        Me.TextBox21.TabIndex = 35
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(9, 19)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(101, 17)
        Me.CheckBox8.TabIndex = 34
        Me.CheckBox8.Text = "Export To Excel"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button22.Enabled = False
        Me.Button22.Location = New System.Drawing.Point(402, 62)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(39, 30)
        Me.Button22.TabIndex = 43
        Me.Button22.UseVisualStyleBackColor = True
        '
        'Button21
        '
        Me.Button21.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button21.Enabled = False
        Me.Button21.Location = New System.Drawing.Point(402, 113)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(39, 30)
        Me.Button21.TabIndex = 37
        Me.Button21.UseVisualStyleBackColor = True
        '
        'TabPage11
        '
        Me.TabPage11.Controls.Add(Me.ReportCheckBox_topla)
        Me.TabPage11.Controls.Add(Me.ReportComBox_R5)
        Me.TabPage11.Controls.Add(Me.Label89)
        Me.TabPage11.Controls.Add(Me.ReportComBox_L5)
        Me.TabPage11.Controls.Add(Me.Label90)
        Me.TabPage11.Controls.Add(Me.ReportComBox_R4)
        Me.TabPage11.Controls.Add(Me.Label87)
        Me.TabPage11.Controls.Add(Me.ReportComBox_L4)
        Me.TabPage11.Controls.Add(Me.Label88)
        Me.TabPage11.Controls.Add(Me.ReportComBox_R3)
        Me.TabPage11.Controls.Add(Me.Label85)
        Me.TabPage11.Controls.Add(Me.ReportComBox_L3)
        Me.TabPage11.Controls.Add(Me.Label86)
        Me.TabPage11.Controls.Add(Me.ReportComBox_R2)
        Me.TabPage11.Controls.Add(Me.Label83)
        Me.TabPage11.Controls.Add(Me.ReportComBox_L2)
        Me.TabPage11.Controls.Add(Me.Label84)
        Me.TabPage11.Controls.Add(Me.ReportComBox_R1)
        Me.TabPage11.Controls.Add(Me.Label82)
        Me.TabPage11.Controls.Add(Me.ReportComBox_L1)
        Me.TabPage11.Controls.Add(Me.Label77)
        Me.TabPage11.Location = New System.Drawing.Point(4, 22)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage11.Size = New System.Drawing.Size(705, 231)
        Me.TabPage11.TabIndex = 6
        Me.TabPage11.Text = "End Of Page"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'ReportCheckBox_topla
        '
        Me.ReportCheckBox_topla.AutoSize = True
        Me.ReportCheckBox_topla.Location = New System.Drawing.Point(10, 8)
        Me.ReportCheckBox_topla.Name = "ReportCheckBox_topla"
        Me.ReportCheckBox_topla.Size = New System.Drawing.Size(202, 17)
        Me.ReportCheckBox_topla.TabIndex = 52
        Me.ReportCheckBox_topla.Text = "Collect The Values Of Table Columns"
        Me.ReportCheckBox_topla.UseVisualStyleBackColor = True
        '
        'ReportComBox_R5
        '
        Me.ReportComBox_R5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportComBox_R5.DropDownWidth = 200
        Me.ReportComBox_R5.FormattingEnabled = True
        Me.ReportComBox_R5.Items.AddRange(New Object() {"ASCII", "BigEndianUnicode", "Default", "Unicode", "UTF32", "UTF7", "UTF8"})
        Me.ReportComBox_R5.Location = New System.Drawing.Point(513, 158)
        Me.ReportComBox_R5.Name = "ReportComBox_R5"
        Me.ReportComBox_R5.Size = New System.Drawing.Size(186, 21)
        Me.ReportComBox_R5.TabIndex = 49
        '
        'Label89
        '
        Me.Label89.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(418, 161)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(89, 13)
        Me.Label89.TabIndex = 48
        Me.Label89.Text = "Line 5 Right Tag:"
        '
        'ReportComBox_L5
        '
        Me.ReportComBox_L5.DropDownWidth = 200
        Me.ReportComBox_L5.FormattingEnabled = True
        Me.ReportComBox_L5.Items.AddRange(New Object() {"ASCII", "BigEndianUnicode", "Default", "Unicode", "UTF32", "UTF7", "UTF8"})
        Me.ReportComBox_L5.Location = New System.Drawing.Point(95, 158)
        Me.ReportComBox_L5.Name = "ReportComBox_L5"
        Me.ReportComBox_L5.Size = New System.Drawing.Size(186, 21)
        Me.ReportComBox_L5.TabIndex = 47
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(7, 161)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(82, 13)
        Me.Label90.TabIndex = 46
        Me.Label90.Text = "Line 5 Left Tag:"
        '
        'ReportComBox_R4
        '
        Me.ReportComBox_R4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportComBox_R4.DropDownWidth = 200
        Me.ReportComBox_R4.FormattingEnabled = True
        Me.ReportComBox_R4.Items.AddRange(New Object() {"ASCII", "BigEndianUnicode", "Default", "Unicode", "UTF32", "UTF7", "UTF8"})
        Me.ReportComBox_R4.Location = New System.Drawing.Point(513, 127)
        Me.ReportComBox_R4.Name = "ReportComBox_R4"
        Me.ReportComBox_R4.Size = New System.Drawing.Size(186, 21)
        Me.ReportComBox_R4.TabIndex = 45
        '
        'Label87
        '
        Me.Label87.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(418, 130)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(89, 13)
        Me.Label87.TabIndex = 44
        Me.Label87.Text = "Line 4 Right Tag:"
        '
        'ReportComBox_L4
        '
        Me.ReportComBox_L4.DropDownWidth = 200
        Me.ReportComBox_L4.FormattingEnabled = True
        Me.ReportComBox_L4.Items.AddRange(New Object() {"ASCII", "BigEndianUnicode", "Default", "Unicode", "UTF32", "UTF7", "UTF8"})
        Me.ReportComBox_L4.Location = New System.Drawing.Point(95, 127)
        Me.ReportComBox_L4.Name = "ReportComBox_L4"
        Me.ReportComBox_L4.Size = New System.Drawing.Size(186, 21)
        Me.ReportComBox_L4.TabIndex = 43
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(7, 130)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(82, 13)
        Me.Label88.TabIndex = 42
        Me.Label88.Text = "Line 4 Left Tag:"
        '
        'ReportComBox_R3
        '
        Me.ReportComBox_R3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportComBox_R3.DropDownWidth = 200
        Me.ReportComBox_R3.FormattingEnabled = True
        Me.ReportComBox_R3.Items.AddRange(New Object() {"ASCII", "BigEndianUnicode", "Default", "Unicode", "UTF32", "UTF7", "UTF8"})
        Me.ReportComBox_R3.Location = New System.Drawing.Point(513, 95)
        Me.ReportComBox_R3.Name = "ReportComBox_R3"
        Me.ReportComBox_R3.Size = New System.Drawing.Size(186, 21)
        Me.ReportComBox_R3.TabIndex = 41
        '
        'Label85
        '
        Me.Label85.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(418, 98)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(89, 13)
        Me.Label85.TabIndex = 40
        Me.Label85.Text = "Line 3 Right Tag:"
        '
        'ReportComBox_L3
        '
        Me.ReportComBox_L3.DropDownWidth = 200
        Me.ReportComBox_L3.FormattingEnabled = True
        Me.ReportComBox_L3.Items.AddRange(New Object() {"ASCII", "BigEndianUnicode", "Default", "Unicode", "UTF32", "UTF7", "UTF8"})
        Me.ReportComBox_L3.Location = New System.Drawing.Point(95, 95)
        Me.ReportComBox_L3.Name = "ReportComBox_L3"
        Me.ReportComBox_L3.Size = New System.Drawing.Size(186, 21)
        Me.ReportComBox_L3.TabIndex = 39
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(7, 98)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(82, 13)
        Me.Label86.TabIndex = 38
        Me.Label86.Text = "Line 3 Left Tag:"
        '
        'ReportComBox_R2
        '
        Me.ReportComBox_R2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportComBox_R2.DropDownWidth = 200
        Me.ReportComBox_R2.FormattingEnabled = True
        Me.ReportComBox_R2.Items.AddRange(New Object() {"ASCII", "BigEndianUnicode", "Default", "Unicode", "UTF32", "UTF7", "UTF8"})
        Me.ReportComBox_R2.Location = New System.Drawing.Point(513, 63)
        Me.ReportComBox_R2.Name = "ReportComBox_R2"
        Me.ReportComBox_R2.Size = New System.Drawing.Size(186, 21)
        Me.ReportComBox_R2.TabIndex = 37
        '
        'Label83
        '
        Me.Label83.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(418, 66)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(89, 13)
        Me.Label83.TabIndex = 36
        Me.Label83.Text = "Line 2 Right Tag:"
        '
        'ReportComBox_L2
        '
        Me.ReportComBox_L2.DropDownWidth = 200
        Me.ReportComBox_L2.FormattingEnabled = True
        Me.ReportComBox_L2.Items.AddRange(New Object() {"ASCII", "BigEndianUnicode", "Default", "Unicode", "UTF32", "UTF7", "UTF8"})
        Me.ReportComBox_L2.Location = New System.Drawing.Point(95, 63)
        Me.ReportComBox_L2.Name = "ReportComBox_L2"
        Me.ReportComBox_L2.Size = New System.Drawing.Size(186, 21)
        Me.ReportComBox_L2.TabIndex = 35
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(7, 66)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(82, 13)
        Me.Label84.TabIndex = 34
        Me.Label84.Text = "Line 2 Left Tag:"
        '
        'ReportComBox_R1
        '
        Me.ReportComBox_R1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportComBox_R1.DropDownWidth = 200
        Me.ReportComBox_R1.FormattingEnabled = True
        Me.ReportComBox_R1.Items.AddRange(New Object() {"ASCII", "BigEndianUnicode", "Default", "Unicode", "UTF32", "UTF7", "UTF8"})
        Me.ReportComBox_R1.Location = New System.Drawing.Point(513, 31)
        Me.ReportComBox_R1.Name = "ReportComBox_R1"
        Me.ReportComBox_R1.Size = New System.Drawing.Size(186, 21)
        Me.ReportComBox_R1.TabIndex = 33
        '
        'Label82
        '
        Me.Label82.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(418, 34)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(89, 13)
        Me.Label82.TabIndex = 32
        Me.Label82.Text = "Line 1 Right Tag:"
        '
        'ReportComBox_L1
        '
        Me.ReportComBox_L1.DropDownWidth = 200
        Me.ReportComBox_L1.FormattingEnabled = True
        Me.ReportComBox_L1.Items.AddRange(New Object() {"ASCII", "BigEndianUnicode", "Default", "Unicode", "UTF32", "UTF7", "UTF8"})
        Me.ReportComBox_L1.Location = New System.Drawing.Point(95, 31)
        Me.ReportComBox_L1.Name = "ReportComBox_L1"
        Me.ReportComBox_L1.Size = New System.Drawing.Size(186, 21)
        Me.ReportComBox_L1.TabIndex = 31
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(7, 34)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(82, 13)
        Me.Label77.TabIndex = 30
        Me.Label77.Text = "Line 1 Left Tag:"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(128, 94)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(167, 13)
        Me.Label61.TabIndex = 29
        Me.Label61.Text = "Select Chart On Selected Screen:"
        '
        'Label59
        '
        Me.Label59.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label59.BackColor = System.Drawing.Color.IndianRed
        Me.Label59.Location = New System.Drawing.Point(177, 26)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(542, 5)
        Me.Label59.TabIndex = 27
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(3, 21)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(168, 13)
        Me.Label60.TabIndex = 26
        Me.Label60.Text = "Report settings for runtime screen:"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(409, 94)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(199, 13)
        Me.Label53.TabIndex = 25
        Me.Label53.Text = "Select Tag For X Axis Of Selected Chart:"
        '
        'ReportSelectChart
        '
        Me.ReportSelectChart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReportSelectChart.Enabled = False
        Me.ReportSelectChart.FormattingEnabled = True
        Me.ReportSelectChart.Location = New System.Drawing.Point(131, 110)
        Me.ReportSelectChart.Name = "ReportSelectChart"
        Me.ReportSelectChart.Size = New System.Drawing.Size(248, 21)
        Me.ReportSelectChart.TabIndex = 24
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(409, 47)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(182, 13)
        Me.Label52.TabIndex = 23
        Me.Label52.Text = "Select Datagrid On Selected Screen:"
        '
        'ReportSelectDatagrid
        '
        Me.ReportSelectDatagrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportSelectDatagrid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReportSelectDatagrid.Enabled = False
        Me.ReportSelectDatagrid.FormattingEnabled = True
        Me.ReportSelectDatagrid.Location = New System.Drawing.Point(412, 63)
        Me.ReportSelectDatagrid.Name = "ReportSelectDatagrid"
        Me.ReportSelectDatagrid.Size = New System.Drawing.Size(297, 21)
        Me.ReportSelectDatagrid.TabIndex = 22
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(6, 46)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(77, 13)
        Me.Label51.TabIndex = 21
        Me.Label51.Text = "Select Screen:"
        '
        'ReportSelectScreen
        '
        Me.ReportSelectScreen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReportSelectScreen.FormattingEnabled = True
        Me.ReportSelectScreen.Location = New System.Drawing.Point(6, 63)
        Me.ReportSelectScreen.Name = "ReportSelectScreen"
        Me.ReportSelectScreen.Size = New System.Drawing.Size(240, 21)
        Me.ReportSelectScreen.TabIndex = 20
        '
        'ReportUseChart
        '
        Me.ReportUseChart.AutoSize = True
        Me.ReportUseChart.Enabled = False
        Me.ReportUseChart.Location = New System.Drawing.Point(6, 112)
        Me.ReportUseChart.Name = "ReportUseChart"
        Me.ReportUseChart.Size = New System.Drawing.Size(98, 17)
        Me.ReportUseChart.TabIndex = 19
        Me.ReportUseChart.Text = "Show On Chart"
        Me.ReportUseChart.UseVisualStyleBackColor = True
        '
        'ReportUseDatagrid
        '
        Me.ReportUseDatagrid.AutoSize = True
        Me.ReportUseDatagrid.Enabled = False
        Me.ReportUseDatagrid.Location = New System.Drawing.Point(270, 65)
        Me.ReportUseDatagrid.Name = "ReportUseDatagrid"
        Me.ReportUseDatagrid.Size = New System.Drawing.Size(113, 17)
        Me.ReportUseDatagrid.TabIndex = 18
        Me.ReportUseDatagrid.Text = "Show On Datagrid"
        Me.ReportUseDatagrid.UseVisualStyleBackColor = True
        '
        'Label57
        '
        Me.Label57.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label57.BackColor = System.Drawing.Color.IndianRed
        Me.Label57.Location = New System.Drawing.Point(88, 148)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(631, 5)
        Me.Label57.TabIndex = 16
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(3, 143)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(81, 13)
        Me.Label58.TabIndex = 15
        Me.Label58.Text = "Export Settings:"
        '
        'GroupBox14
        '
        Me.GroupBox14.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox14.Controls.Add(Me.SplitContainer1)
        Me.GroupBox14.Location = New System.Drawing.Point(8, 31)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(724, 425)
        Me.GroupBox14.TabIndex = 47
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "SQL Query Test"
        Me.GroupBox14.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 19)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Report_Result)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label48)
        Me.SplitContainer1.Size = New System.Drawing.Size(721, 406)
        Me.SplitContainer1.SplitterDistance = 203
        Me.SplitContainer1.TabIndex = 37
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 2)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.Button18)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Report_Query)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label50)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Report_Query2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label49)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Button19)
        Me.SplitContainer2.Size = New System.Drawing.Size(715, 195)
        Me.SplitContainer2.SplitterDistance = 91
        Me.SplitContainer2.TabIndex = 40
        '
        'Button18
        '
        Me.Button18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button18.Location = New System.Drawing.Point(647, 17)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(61, 57)
        Me.Button18.TabIndex = 40
        Me.Button18.Text = "Calculate Query"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Report_Query
        '
        Me.Report_Query.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Report_Query.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Report_Query.Location = New System.Drawing.Point(9, 17)
        Me.Report_Query.Multiline = True
        Me.Report_Query.Name = "Report_Query"
        Me.Report_Query.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.Report_Query.Size = New System.Drawing.Size(632, 57)
        Me.Report_Query.TabIndex = 38
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(7, 1)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(92, 13)
        Me.Label50.TabIndex = 39
        Me.Label50.Text = "SQL Query String:"
        '
        'Report_Query2
        '
        Me.Report_Query2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Report_Query2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Report_Query2.Location = New System.Drawing.Point(9, 23)
        Me.Report_Query2.Multiline = True
        Me.Report_Query2.Name = "Report_Query2"
        Me.Report_Query2.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.Report_Query2.Size = New System.Drawing.Size(632, 60)
        Me.Report_Query2.TabIndex = 37
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(7, 7)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(509, 13)
        Me.Label49.TabIndex = 38
        Me.Label49.Text = "SQL Query String With Value (Use only En.USA DateTime format this textbox M/D/YYY" & _
            "Y HH:MM:SS AM):"
        '
        'Button19
        '
        Me.Button19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button19.Location = New System.Drawing.Point(647, 23)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(61, 60)
        Me.Button19.TabIndex = 36
        Me.Button19.Text = "Execute Query"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Report_Result
        '
        Me.Report_Result.AllowUserToAddRows = False
        Me.Report_Result.AllowUserToDeleteRows = False
        Me.Report_Result.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Report_Result.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Report_Result.Location = New System.Drawing.Point(2, 22)
        Me.Report_Result.Name = "Report_Result"
        Me.Report_Result.ReadOnly = True
        Me.Report_Result.Size = New System.Drawing.Size(708, 158)
        Me.Report_Result.TabIndex = 39
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(6, 6)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(71, 13)
        Me.Label48.TabIndex = 40
        Me.Label48.Text = "Query Result:"
        '
        'GroupBox11
        '
        Me.GroupBox11.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox11.Controls.Add(Me.ReportQueryTypeCombo)
        Me.GroupBox11.Controls.Add(Me.Label100)
        Me.GroupBox11.Controls.Add(Me.Label66)
    End Sub

End Class
