Partial Class AlarmView
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AlarmView))
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.GroupCombo = New System.Windows.Forms.ToolStripComboBox()
        Me.PriorityCombo = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Acknowledge = New System.Windows.Forms.ToolStripButton()
        Me.AcknowledgeAll = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.HistoricalOld = New System.Windows.Forms.ToolStripButton()
        Me.Historical = New System.Windows.Forms.ToolStripButton()
        Me.Active = New System.Windows.Forms.ToolStripButton()
        Me.Export = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EnableToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DtGridEnbSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.VisibleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlarmNoAç = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlarmNoVisSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ValueAç = New System.Windows.Forms.ToolStripMenuItem()
        Me.ValueVisSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.SetValueAç = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetValVisSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.StartTimeAç = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartTimeVisSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.EndTimeAç = New System.Windows.Forms.ToolStripMenuItem()
        Me.EndTimeVisSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.AckAç = New System.Windows.Forms.ToolStripMenuItem()
        Me.AckSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.GroupNoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupSec = New System.Windows.Forms.ToolStripComboBox()
        Me.PriorityToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrioritySec = New System.Windows.Forms.ToolStripComboBox()
        Me.OperatorMessageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OperatorMessageSec = New System.Windows.Forms.ToolStripComboBox()
        Me.TimeFormatAç = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartTimeFormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartTimeForSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.EndTimeFormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EndDateTimeSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.AcknowledgeToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ColumnNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlarmNoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameAlarmNo = New System.Windows.Forms.ToolStripTextBox()
        Me.MessageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameMessage = New System.Windows.Forms.ToolStripTextBox()
        Me.ValueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameValue = New System.Windows.Forms.ToolStripTextBox()
        Me.SetValueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameSetValue = New System.Windows.Forms.ToolStripTextBox()
        Me.StartTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameStartTime = New System.Windows.Forms.ToolStripTextBox()
        Me.EndTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameEndTime = New System.Windows.Forms.ToolStripTextBox()
        Me.AcknowledgeToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameAcknowledge = New System.Windows.Forms.ToolStripTextBox()
        Me.GroupNoToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameGroup = New System.Windows.Forms.ToolStripTextBox()
        Me.PriorityToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenamePriority = New System.Windows.Forms.ToolStripTextBox()
        Me.OperatorMessageToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameOperatorMessage = New System.Windows.Forms.ToolStripTextBox()
        Me.FontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontSizeCombo = New System.Windows.Forms.ToolStripComboBox()
        Me.MaxRowCountToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MaxRowCntCombo = New System.Windows.Forms.ToolStripComboBox()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EnableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AcknowledgeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AckEnbSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.AcknowledgeAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AckAllEnbSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.GroupNoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupEnbSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.PriorityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PriorityEnbSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.VisibleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.PriorityNoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PriorityBSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.Separator1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Seperator_1Seç = New System.Windows.Forms.ToolStripComboBox()
        Me.AcknowledgeBAç = New System.Windows.Forms.ToolStripMenuItem()
        Me.AcknowledgeBSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.AllAcknowledgeBAç = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllAcknowledgeBSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.Separator2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Seperator_2Seç = New System.Windows.Forms.ToolStripComboBox()
        Me.ZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox2 = New System.Windows.Forms.ToolStripComboBox()
        Me.HistoricalButtonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HistoricalSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ActiveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActiveBSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.Separator3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Seperator_3Seç = New System.Windows.Forms.ToolStripComboBox()
        Me.TextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextBSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcelBSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupAlgSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PriorityAlgSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorAlgSeç1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AckAlgSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllAckAlgSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorAlgSeç2 = New System.Windows.Forms.ToolStripComboBox()
        Me.ZoomToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox3 = New System.Windows.Forms.ToolStripComboBox()
        Me.HistAlgAç = New System.Windows.Forms.ToolStripMenuItem()
        Me.HistAlgSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActiveAlgSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorAlgSeç3 = New System.Windows.Forms.ToolStripComboBox()
        Me.TextToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextAlgSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcelAlgSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripPropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDockSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.BackColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackcolorSeç = New System.Windows.Forms.ToolStripTextBox()
        Me.DefaultSeç = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonSizeSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker3 = New System.ComponentModel.BackgroundWorker()
        Me.GetAlarmBackWork = New System.ComponentModel.BackgroundWorker()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GroupCombo, Me.PriorityCombo, Me.ToolStripSeparator1, Me.Acknowledge, Me.AcknowledgeAll, Me.ToolStripSeparator2, Me.HistoricalOld, Me.Historical, Me.Active, Me.Export, Me.ToolStripSeparator3, Me.ToolStripButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(559, 39)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'GroupCombo
        '
        Me.GroupCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GroupCombo.DropDownWidth = 100
        Me.GroupCombo.Name = "GroupCombo"
        Me.GroupCombo.Size = New System.Drawing.Size(80, 39)
        Me.GroupCombo.ToolTipText = "Group No"
        '
        'PriorityCombo
        '
        Me.PriorityCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PriorityCombo.DropDownWidth = 100
        Me.PriorityCombo.Name = "PriorityCombo"
        Me.PriorityCombo.Size = New System.Drawing.Size(80, 39)
        Me.PriorityCombo.ToolTipText = "Priority"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'Acknowledge
        '
        Me.Acknowledge.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Acknowledge.Image = CType(resources.GetObject("Acknowledge.Image"), System.Drawing.Image)
        Me.Acknowledge.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Acknowledge.Name = "Acknowledge"
        Me.Acknowledge.Size = New System.Drawing.Size(36, 36)
        Me.Acknowledge.Text = "Acknowledge"
        '
        'AcknowledgeAll
        '
        Me.AcknowledgeAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AcknowledgeAll.Image = CType(resources.GetObject("AcknowledgeAll.Image"), System.Drawing.Image)
        Me.AcknowledgeAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AcknowledgeAll.Name = "AcknowledgeAll"
        Me.AcknowledgeAll.Size = New System.Drawing.Size(36, 36)
        Me.AcknowledgeAll.Text = "Acknowledge All"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'HistoricalOld
        '
        Me.HistoricalOld.ForeColor = System.Drawing.Color.Red
        Me.HistoricalOld.Image = CType(resources.GetObject("HistoricalOld.Image"), System.Drawing.Image)
        Me.HistoricalOld.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HistoricalOld.Name = "HistoricalOld"
        Me.HistoricalOld.Size = New System.Drawing.Size(36, 36)
        Me.HistoricalOld.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HistoricalOld.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.HistoricalOld.ToolTipText = "Zoom"
        '
        'Historical
        '
        Me.Historical.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Historical.Image = CType(resources.GetObject("Historical.Image"), System.Drawing.Image)
        Me.Historical.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Historical.Name = "Historical"
        Me.Historical.Size = New System.Drawing.Size(36, 36)
        Me.Historical.Text = "Histrorical"
        '
        'Active
        '
        Me.Active.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Active.Enabled = False
        Me.Active.Image = CType(resources.GetObject("Active.Image"), System.Drawing.Image)
        Me.Active.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Active.Name = "Active"
        Me.Active.Size = New System.Drawing.Size(36, 36)
        Me.Active.Text = "Active"
        '
        'Export
        '
        Me.Export.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Export.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Export.Image = CType(resources.GetObject("Export.Image"), System.Drawing.Image)
        Me.Export.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Export.Name = "Export"
        Me.Export.Size = New System.Drawing.Size(36, 36)
        Me.Export.Text = "Export Excel"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.ToolTipText = "Export Text file"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column7, Me.Column1, Me.Column2, Me.Column6, Me.Column3, Me.Column4, Me.Column5, Me.Column8, Me.Column9, Me.Column10, Me.Column13, Me.Column11, Me.Column12})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 39)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(559, 343)
        Me.DataGridView1.TabIndex = 1
        '
        'Column7
        '
        Me.Column7.HeaderText = "Alarm No"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column1
        '
        Me.Column1.HeaderText = "Message"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        Me.Column2.HeaderText = "Value"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column6
        '
        Me.Column6.HeaderText = "Set Value"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column3
        '
        DataGridViewCellStyle19.Format = "G"
        DataGridViewCellStyle19.NullValue = Nothing
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle19
        Me.Column3.HeaderText = "Start Time"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column4
        '
        Me.Column4.HeaderText = "End Time"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column5
        '
        Me.Column5.HeaderText = "Acknowledge"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column8
        '
        Me.Column8.HeaderText = "Group"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column8.Width = 40
        '
        'Column9
        '
        Me.Column9.HeaderText = "Priority"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column9.Width = 45
        '
        'Column10
        '
        Me.Column10.HeaderText = "Operator Message"
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        Me.Column10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column10.Width = 120
        '
        'Column13
        '
        Me.Column13.HeaderText = "AckUserName"
        Me.Column13.Name = "Column13"
        Me.Column13.ReadOnly = True
        Me.Column13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column13.Visible = False
        '
        'Column11
        '
        Me.Column11.HeaderText = "LastValue"
        Me.Column11.Name = "Column11"
        Me.Column11.ReadOnly = True
        Me.Column11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column11.Visible = False
        '
        'Column12
        '
        Me.Column12.HeaderText = "CellFormating"
        Me.Column12.Name = "Column12"
        Me.Column12.ReadOnly = True
        Me.Column12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column12.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Strikeout, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label1.Location = New System.Drawing.Point(372, 103)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Label1"
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(373, 131)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Label2"
        Me.Label2.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnableToolStripMenuItem1, Me.VisibleToolStripMenuItem, Me.TimeFormatAç, Me.ColumnNameToolStripMenuItem, Me.FontToolStripMenuItem, Me.MaxRowCountToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(170, 158)
        '
        'EnableToolStripMenuItem1
        '
        Me.EnableToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DtGridEnbSeç})
        Me.EnableToolStripMenuItem1.Name = "EnableToolStripMenuItem1"
        Me.EnableToolStripMenuItem1.Size = New System.Drawing.Size(169, 22)
        Me.EnableToolStripMenuItem1.Text = "Enable"
        '
        'DtGridEnbSeç
        '
        Me.DtGridEnbSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DtGridEnbSeç.Items.AddRange(New Object() {"Pass.Level 0", "Pass.Level 1", "Pass.Level 2", "Pass.Level 3", "Pass.Level 4", "Pass.Level 5", "Pass.Level 6", "Pass.Level 7", "Pass.Level 8", "Pass.Level 9", "Pass.Level 10"})
        Me.DtGridEnbSeç.Name = "DtGridEnbSeç"
        Me.DtGridEnbSeç.Size = New System.Drawing.Size(121, 23)
        Me.DtGridEnbSeç.ToolTipText = "Acknowledge Enable"
        '
        'VisibleToolStripMenuItem
        '
        Me.VisibleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlarmNoAç, Me.ValueAç, Me.SetValueAç, Me.StartTimeAç, Me.EndTimeAç, Me.AckAç, Me.GroupNoToolStripMenuItem1, Me.PriorityToolStripMenuItem1, Me.OperatorMessageToolStripMenuItem})
        Me.VisibleToolStripMenuItem.Name = "VisibleToolStripMenuItem"
        Me.VisibleToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.VisibleToolStripMenuItem.Text = "Visible"
        '
        'AlarmNoAç
        '
        Me.AlarmNoAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlarmNoVisSeç})
        Me.AlarmNoAç.Name = "AlarmNoAç"
        Me.AlarmNoAç.Size = New System.Drawing.Size(170, 22)
        Me.AlarmNoAç.Text = "Alarm No"
        '
        'AlarmNoVisSeç
        '
        Me.AlarmNoVisSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AlarmNoVisSeç.Items.AddRange(New Object() {"False", "True"})
        Me.AlarmNoVisSeç.Name = "AlarmNoVisSeç"
        Me.AlarmNoVisSeç.Size = New System.Drawing.Size(121, 23)
        Me.AlarmNoVisSeç.ToolTipText = "Alarm No Visible"
        '
        'ValueAç
        '
        Me.ValueAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ValueVisSeç})
        Me.ValueAç.Name = "ValueAç"
        Me.ValueAç.Size = New System.Drawing.Size(170, 22)
        Me.ValueAç.Text = "Value"
        '
        'ValueVisSeç
        '
        Me.ValueVisSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ValueVisSeç.Items.AddRange(New Object() {"False", "True"})
        Me.ValueVisSeç.Name = "ValueVisSeç"
        Me.ValueVisSeç.Size = New System.Drawing.Size(121, 23)
        Me.ValueVisSeç.ToolTipText = "Value Visible"
        '
        'SetValueAç
        '
        Me.SetValueAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetValVisSeç})
        Me.SetValueAç.Name = "SetValueAç"
        Me.SetValueAç.Size = New System.Drawing.Size(170, 22)
        Me.SetValueAç.Text = "Set Value"
        '
        'SetValVisSeç
        '
        Me.SetValVisSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SetValVisSeç.Items.AddRange(New Object() {"False", "True"})
        Me.SetValVisSeç.Name = "SetValVisSeç"
        Me.SetValVisSeç.Size = New System.Drawing.Size(121, 23)
        Me.SetValVisSeç.ToolTipText = "Set Value Visible"
        '
        'StartTimeAç
        '
        Me.StartTimeAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartTimeVisSeç})
        Me.StartTimeAç.Name = "StartTimeAç"
        Me.StartTimeAç.Size = New System.Drawing.Size(170, 22)
        Me.StartTimeAç.Text = "Start Time"
        '
        'StartTimeVisSeç
        '
        Me.StartTimeVisSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StartTimeVisSeç.Items.AddRange(New Object() {"False", "True"})
        Me.StartTimeVisSeç.Name = "StartTimeVisSeç"
        Me.StartTimeVisSeç.Size = New System.Drawing.Size(121, 23)
        Me.StartTimeVisSeç.ToolTipText = "Start Time Visible"
        '
        'EndTimeAç
        '
        Me.EndTimeAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EndTimeVisSeç})
        Me.EndTimeAç.Name = "EndTimeAç"
        Me.EndTimeAç.Size = New System.Drawing.Size(170, 22)
        Me.EndTimeAç.Text = "End Time"
        '
        'EndTimeVisSeç
        '
        Me.EndTimeVisSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EndTimeVisSeç.Items.AddRange(New Object() {"False", "True"})
        Me.EndTimeVisSeç.Name = "EndTimeVisSeç"
        Me.EndTimeVisSeç.Size = New System.Drawing.Size(121, 23)
        Me.EndTimeVisSeç.ToolTipText = "End Time Visible"
        '
        'AckAç
        '
        Me.AckAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AckSeç})
        Me.AckAç.Name = "AckAç"
        Me.AckAç.Size = New System.Drawing.Size(170, 22)
        Me.AckAç.Text = "Acknowledge"
        '
        'AckSeç
        '
        Me.AckSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AckSeç.Items.AddRange(New Object() {"False", "True"})
        Me.AckSeç.Name = "AckSeç"
        Me.AckSeç.Size = New System.Drawing.Size(121, 23)
        Me.AckSeç.ToolTipText = "Acknowledge Visible"
        '
        'GroupNoToolStripMenuItem1
        '
        Me.GroupNoToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GroupSec})
        Me.GroupNoToolStripMenuItem1.Name = "GroupNoToolStripMenuItem1"
        Me.GroupNoToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.GroupNoToolStripMenuItem1.Text = "Group No"
        '
        'GroupSec
        '
        Me.GroupSec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GroupSec.Items.AddRange(New Object() {"False", "True"})
        Me.GroupSec.Name = "GroupSec"
        Me.GroupSec.Size = New System.Drawing.Size(121, 23)
        Me.GroupSec.ToolTipText = "Group No Visible"
        '
        'PriorityToolStripMenuItem1
        '
        Me.PriorityToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrioritySec})
        Me.PriorityToolStripMenuItem1.Name = "PriorityToolStripMenuItem1"
        Me.PriorityToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.PriorityToolStripMenuItem1.Text = "Priority"
        '
        'PrioritySec
        '
        Me.PrioritySec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrioritySec.Items.AddRange(New Object() {"False", "True"})
        Me.PrioritySec.Name = "PrioritySec"
        Me.PrioritySec.Size = New System.Drawing.Size(121, 23)
        Me.PrioritySec.ToolTipText = "Priority Visible"
        '
        'OperatorMessageToolStripMenuItem
        '
        Me.OperatorMessageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OperatorMessageSec})
        Me.OperatorMessageToolStripMenuItem.Name = "OperatorMessageToolStripMenuItem"
        Me.OperatorMessageToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.OperatorMessageToolStripMenuItem.Text = "Operator Message"
        '
        'OperatorMessageSec
        '
        Me.OperatorMessageSec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OperatorMessageSec.Items.AddRange(New Object() {"False", "True"})
        Me.OperatorMessageSec.Name = "OperatorMessageSec"
        Me.OperatorMessageSec.Size = New System.Drawing.Size(121, 23)
        Me.OperatorMessageSec.ToolTipText = "Operator Message Visible"
        '
        'TimeFormatAç
        '
        Me.TimeFormatAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartTimeFormatToolStripMenuItem, Me.EndTimeFormatToolStripMenuItem, Me.AcknowledgeToolStripMenuItem1})
        Me.TimeFormatAç.Name = "TimeFormatAç"
        Me.TimeFormatAç.Size = New System.Drawing.Size(169, 22)
        Me.TimeFormatAç.Text = "Date Time Format"
        '
        'StartTimeFormatToolStripMenuItem
        '
        Me.StartTimeFormatToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartTimeForSeç})
        Me.StartTimeFormatToolStripMenuItem.Name = "StartTimeFormatToolStripMenuItem"
        Me.StartTimeFormatToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.StartTimeFormatToolStripMenuItem.Text = "Start Date Time"
        '
        'StartTimeForSeç
        '
        Me.StartTimeForSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StartTimeForSeç.Items.AddRange(New Object() {"Short Time", "Long Time", "Date", "Date Time", "Full Date Time"})
        Me.StartTimeForSeç.Name = "StartTimeForSeç"
        Me.StartTimeForSeç.Size = New System.Drawing.Size(121, 23)
        Me.StartTimeForSeç.ToolTipText = "Start Date Time Format"
        '
        'EndTimeFormatToolStripMenuItem
        '
        Me.EndTimeFormatToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EndDateTimeSeç})
        Me.EndTimeFormatToolStripMenuItem.Name = "EndTimeFormatToolStripMenuItem"
        Me.EndTimeFormatToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.EndTimeFormatToolStripMenuItem.Text = "End Date Time"
        '
        'EndDateTimeSeç
        '
        Me.EndDateTimeSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EndDateTimeSeç.Items.AddRange(New Object() {"Short Time", "Long Time", "Date", "Date Time", "Full Date Time"})
        Me.EndDateTimeSeç.Name = "EndDateTimeSeç"
        Me.EndDateTimeSeç.Size = New System.Drawing.Size(121, 23)
        Me.EndDateTimeSeç.ToolTipText = "End Date Time Format"
        '
        'AcknowledgeToolStripMenuItem1
        '
        Me.AcknowledgeToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox1})
        Me.AcknowledgeToolStripMenuItem1.Name = "AcknowledgeToolStripMenuItem1"
        Me.AcknowledgeToolStripMenuItem1.Size = New System.Drawing.Size(155, 22)
        Me.AcknowledgeToolStripMenuItem1.Text = "Acknowledge"
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox1.Items.AddRange(New Object() {"Short Time", "Long Time", "Date", "Date Time", "Full Date Time"})
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(121, 23)
        '
        'ColumnNameToolStripMenuItem
        '
        Me.ColumnNameToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlarmNoToolStripMenuItem, Me.MessageToolStripMenuItem, Me.ValueToolStripMenuItem, Me.SetValueToolStripMenuItem, Me.StartTimeToolStripMenuItem, Me.EndTimeToolStripMenuItem, Me.AcknowledgeToolStripMenuItem2, Me.GroupNoToolStripMenuItem2, Me.PriorityToolStripMenuItem2, Me.OperatorMessageToolStripMenuItem1})
        Me.ColumnNameToolStripMenuItem.Name = "ColumnNameToolStripMenuItem"
        Me.ColumnNameToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.ColumnNameToolStripMenuItem.Text = "Column Name"
        '
        'AlarmNoToolStripMenuItem
        '
        Me.AlarmNoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameAlarmNo})
        Me.AlarmNoToolStripMenuItem.Name = "AlarmNoToolStripMenuItem"
        Me.AlarmNoToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.AlarmNoToolStripMenuItem.Text = "Alarm No"
        '
        'RenameAlarmNo
        '
        Me.RenameAlarmNo.Name = "RenameAlarmNo"
        Me.RenameAlarmNo.Size = New System.Drawing.Size(100, 23)
        '
        'MessageToolStripMenuItem
        '
        Me.MessageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameMessage})
        Me.MessageToolStripMenuItem.Name = "MessageToolStripMenuItem"
        Me.MessageToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.MessageToolStripMenuItem.Text = "Message"
        '
        'RenameMessage
        '
        Me.RenameMessage.Name = "RenameMessage"
        Me.RenameMessage.Size = New System.Drawing.Size(100, 23)
        '
        'ValueToolStripMenuItem
        '
        Me.ValueToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameValue})
        Me.ValueToolStripMenuItem.Name = "ValueToolStripMenuItem"
        Me.ValueToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ValueToolStripMenuItem.Text = "Value"
        '
        'RenameValue
        '
        Me.RenameValue.Name = "RenameValue"
        Me.RenameValue.Size = New System.Drawing.Size(100, 23)
        '
        'SetValueToolStripMenuItem
        '
        Me.SetValueToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameSetValue})
        Me.SetValueToolStripMenuItem.Name = "SetValueToolStripMenuItem"
        Me.SetValueToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.SetValueToolStripMenuItem.Text = "Set Value"
        '
        'RenameSetValue
        '
        Me.RenameSetValue.Name = "RenameSetValue"
        Me.RenameSetValue.Size = New System.Drawing.Size(100, 23)
        '
        'StartTimeToolStripMenuItem
        '
        Me.StartTimeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameStartTime})
        Me.StartTimeToolStripMenuItem.Name = "StartTimeToolStripMenuItem"
        Me.StartTimeToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.StartTimeToolStripMenuItem.Text = "Start Time"
        '
        'RenameStartTime
        '
        Me.RenameStartTime.Name = "RenameStartTime"
        Me.RenameStartTime.Size = New System.Drawing.Size(100, 23)
        '
        'EndTimeToolStripMenuItem
        '
        Me.EndTimeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameEndTime})
        Me.EndTimeToolStripMenuItem.Name = "EndTimeToolStripMenuItem"
        Me.EndTimeToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.EndTimeToolStripMenuItem.Text = "End Time"
        '
        'RenameEndTime
        '
        Me.RenameEndTime.Name = "RenameEndTime"
        Me.RenameEndTime.Size = New System.Drawing.Size(100, 23)
        '
        'AcknowledgeToolStripMenuItem2
        '
        Me.AcknowledgeToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameAcknowledge})
        Me.AcknowledgeToolStripMenuItem2.Name = "AcknowledgeToolStripMenuItem2"
        Me.AcknowledgeToolStripMenuItem2.Size = New System.Drawing.Size(170, 22)
        Me.AcknowledgeToolStripMenuItem2.Text = "Acknowledge"
        '
        'RenameAcknowledge
        '
        Me.RenameAcknowledge.Name = "RenameAcknowledge"
        Me.RenameAcknowledge.Size = New System.Drawing.Size(100, 23)
        '
        'GroupNoToolStripMenuItem2
        '
        Me.GroupNoToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameGroup})
        Me.GroupNoToolStripMenuItem2.Name = "GroupNoToolStripMenuItem2"
        Me.GroupNoToolStripMenuItem2.Size = New System.Drawing.Size(170, 22)
        Me.GroupNoToolStripMenuItem2.Text = "Group No"
        '
        'RenameGroup
        '
        Me.RenameGroup.Name = "RenameGroup"
        Me.RenameGroup.Size = New System.Drawing.Size(100, 23)
        '
        'PriorityToolStripMenuItem2
        '
        Me.PriorityToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenamePriority})
        Me.PriorityToolStripMenuItem2.Name = "PriorityToolStripMenuItem2"
        Me.PriorityToolStripMenuItem2.Size = New System.Drawing.Size(170, 22)
        Me.PriorityToolStripMenuItem2.Text = "Priority"
        '
        'RenamePriority
        '
        Me.RenamePriority.Name = "RenamePriority"
        Me.RenamePriority.Size = New System.Drawing.Size(100, 23)
        '
        'OperatorMessageToolStripMenuItem1
        '
        Me.OperatorMessageToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameOperatorMessage})
        Me.OperatorMessageToolStripMenuItem1.Name = "OperatorMessageToolStripMenuItem1"
        Me.OperatorMessageToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.OperatorMessageToolStripMenuItem1.Text = "Operator Message"
        '
        'RenameOperatorMessage
        '
        Me.RenameOperatorMessage.Name = "RenameOperatorMessage"
        Me.RenameOperatorMessage.Size = New System.Drawing.Size(100, 23)
        '
        'FontToolStripMenuItem
        '
        Me.FontToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FontSizeCombo})
        Me.FontToolStripMenuItem.Name = "FontToolStripMenuItem"
        Me.FontToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.FontToolStripMenuItem.Text = "Font Size"
        '
        'FontSizeCombo
        '
        Me.FontSizeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontSizeCombo.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14", "16", "18", "20", "22", "24", "26", "28", "36", "48", "72"})
        Me.FontSizeCombo.Name = "FontSizeCombo"
        Me.FontSizeCombo.Size = New System.Drawing.Size(121, 23)
        '
        'MaxRowCountToolStripMenuItem
        '
        Me.MaxRowCountToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MaxRowCntCombo})
        Me.MaxRowCountToolStripMenuItem.Name = "MaxRowCountToolStripMenuItem"
        Me.MaxRowCountToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.MaxRowCountToolStripMenuItem.Text = "Max.Row Count"
        '
        'MaxRowCntCombo
        '
        Me.MaxRowCntCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MaxRowCntCombo.Items.AddRange(New Object() {"100", "500", "1000", "5000", "10000"})
        Me.MaxRowCntCombo.Name = "MaxRowCntCombo"
        Me.MaxRowCntCombo.Size = New System.Drawing.Size(121, 23)
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnableToolStripMenuItem, Me.VisibleToolStripMenuItem1, Me.ToolStripMenuItem1, Me.ToolStripPropertiesToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(181, 92)
        '
        'EnableToolStripMenuItem
        '
        Me.EnableToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AcknowledgeToolStripMenuItem, Me.AcknowledgeAllToolStripMenuItem, Me.GroupNoToolStripMenuItem, Me.PriorityToolStripMenuItem})
        Me.EnableToolStripMenuItem.Name = "EnableToolStripMenuItem"
        Me.EnableToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.EnableToolStripMenuItem.Text = "Enable"
        '
        'AcknowledgeToolStripMenuItem
        '
        Me.AcknowledgeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AckEnbSeç})
        Me.AcknowledgeToolStripMenuItem.Name = "AcknowledgeToolStripMenuItem"
        Me.AcknowledgeToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.AcknowledgeToolStripMenuItem.Text = "Acknowledge"
        '
        'AckEnbSeç
        '
        Me.AckEnbSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AckEnbSeç.Items.AddRange(New Object() {"Pass.Level 0", "Pass.Level 1", "Pass.Level 2", "Pass.Level 3", "Pass.Level 4", "Pass.Level 5", "Pass.Level 6", "Pass.Level 7", "Pass.Level 8", "Pass.Level 9", "Pass.Level 10"})
        Me.AckEnbSeç.Name = "AckEnbSeç"
        Me.AckEnbSeç.Size = New System.Drawing.Size(121, 23)
        Me.AckEnbSeç.ToolTipText = "Acknowledge Enable"
        '
        'AcknowledgeAllToolStripMenuItem
        '
        Me.AcknowledgeAllToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AckAllEnbSeç})
        Me.AcknowledgeAllToolStripMenuItem.Name = "AcknowledgeAllToolStripMenuItem"
        Me.AcknowledgeAllToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.AcknowledgeAllToolStripMenuItem.Text = "Acknowledge All"
        '
        'AckAllEnbSeç
        '
        Me.AckAllEnbSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AckAllEnbSeç.Items.AddRange(New Object() {"Pass.Level 0", "Pass.Level 1", "Pass.Level 2", "Pass.Level 3", "Pass.Level 4", "Pass.Level 5", "Pass.Level 6", "Pass.Level 7", "Pass.Level 8", "Pass.Level 9", "Pass.Level 10"})
        Me.AckAllEnbSeç.Name = "AckAllEnbSeç"
        Me.AckAllEnbSeç.Size = New System.Drawing.Size(121, 23)
        Me.AckAllEnbSeç.ToolTipText = "Acknowledge All Enable"
        '
        'GroupNoToolStripMenuItem
        '
        Me.GroupNoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GroupEnbSeç})
        Me.GroupNoToolStripMenuItem.Name = "GroupNoToolStripMenuItem"
        Me.GroupNoToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.GroupNoToolStripMenuItem.Text = "Group No"
        '
        'GroupEnbSeç
        '
        Me.GroupEnbSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GroupEnbSeç.Items.AddRange(New Object() {"Pass.Level 0", "Pass.Level 1", "Pass.Level 2", "Pass.Level 3", "Pass.Level 4", "Pass.Level 5", "Pass.Level 6", "Pass.Level 7", "Pass.Level 8", "Pass.Level 9", "Pass.Level 10"})
        Me.GroupEnbSeç.Name = "GroupEnbSeç"
        Me.GroupEnbSeç.Size = New System.Drawing.Size(121, 23)
        '
        'PriorityToolStripMenuItem
        '
        Me.PriorityToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PriorityEnbSeç})
        Me.PriorityToolStripMenuItem.Name = "PriorityToolStripMenuItem"
        Me.PriorityToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.PriorityToolStripMenuItem.Text = "Priority"
        '
        'PriorityEnbSeç
        '
        Me.PriorityEnbSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PriorityEnbSeç.Items.AddRange(New Object() {"Pass.Level 0", "Pass.Level 1", "Pass.Level 2", "Pass.Level 3", "Pass.Level 4", "Pass.Level 5", "Pass.Level 6", "Pass.Level 7", "Pass.Level 8", "Pass.Level 9", "Pass.Level 10"})
        Me.PriorityEnbSeç.Name = "PriorityEnbSeç"
        Me.PriorityEnbSeç.Size = New System.Drawing.Size(121, 23)
        '
        'VisibleToolStripMenuItem1
        '
        Me.VisibleToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GroupToolStripMenuItem, Me.PriorityNoToolStripMenuItem, Me.Separator1ToolStripMenuItem, Me.AcknowledgeBAç, Me.AllAcknowledgeBAç, Me.Separator2ToolStripMenuItem, Me.ZoomToolStripMenuItem, Me.HistoricalButtonToolStripMenuItem, Me.ActiveToolStripMenuItem, Me.Separator3ToolStripMenuItem, Me.TextToolStripMenuItem, Me.ExcelToolStripMenuItem})
        Me.VisibleToolStripMenuItem1.Name = "VisibleToolStripMenuItem1"
        Me.VisibleToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.VisibleToolStripMenuItem1.Text = "Visible"
        '
        'GroupToolStripMenuItem
        '
        Me.GroupToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GroupBSeç})
        Me.GroupToolStripMenuItem.Name = "GroupToolStripMenuItem"
        Me.GroupToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.GroupToolStripMenuItem.Text = "Group No"
        '
        'GroupBSeç
        '
        Me.GroupBSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GroupBSeç.Items.AddRange(New Object() {"False", "True"})
        Me.GroupBSeç.Name = "GroupBSeç"
        Me.GroupBSeç.Size = New System.Drawing.Size(121, 23)
        Me.GroupBSeç.ToolTipText = "Alarm Button Visible"
        '
        'PriorityNoToolStripMenuItem
        '
        Me.PriorityNoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PriorityBSeç})
        Me.PriorityNoToolStripMenuItem.Name = "PriorityNoToolStripMenuItem"
        Me.PriorityNoToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.PriorityNoToolStripMenuItem.Text = "Priority"
        '
        'PriorityBSeç
        '
        Me.PriorityBSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PriorityBSeç.Items.AddRange(New Object() {"False", "True"})
        Me.PriorityBSeç.Name = "PriorityBSeç"
        Me.PriorityBSeç.Size = New System.Drawing.Size(121, 23)
        Me.PriorityBSeç.ToolTipText = "Warning Button Visible"
        '
        'Separator1ToolStripMenuItem
        '
        Me.Separator1ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Seperator_1Seç})
        Me.Separator1ToolStripMenuItem.Name = "Separator1ToolStripMenuItem"
        Me.Separator1ToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.Separator1ToolStripMenuItem.Text = "Separator 1"
        '
        'Seperator_1Seç
        '
        Me.Seperator_1Seç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Seperator_1Seç.Items.AddRange(New Object() {"False", "True"})
        Me.Seperator_1Seç.Name = "Seperator_1Seç"
        Me.Seperator_1Seç.Size = New System.Drawing.Size(121, 23)
        Me.Seperator_1Seç.ToolTipText = "Seperator 1 Visible"
        '
        'AcknowledgeBAç
        '
        Me.AcknowledgeBAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AcknowledgeBSeç})
        Me.AcknowledgeBAç.Name = "AcknowledgeBAç"
        Me.AcknowledgeBAç.Size = New System.Drawing.Size(163, 22)
        Me.AcknowledgeBAç.Text = "Acknowledge"
        '
        'AcknowledgeBSeç
        '
        Me.AcknowledgeBSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AcknowledgeBSeç.Items.AddRange(New Object() {"False", "True"})
        Me.AcknowledgeBSeç.Name = "AcknowledgeBSeç"
        Me.AcknowledgeBSeç.Size = New System.Drawing.Size(121, 23)
        Me.AcknowledgeBSeç.ToolTipText = "Acknowledge Button Visible"
        '
        'AllAcknowledgeBAç
        '
        Me.AllAcknowledgeBAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllAcknowledgeBSeç})
        Me.AllAcknowledgeBAç.Name = "AllAcknowledgeBAç"
        Me.AllAcknowledgeBAç.Size = New System.Drawing.Size(163, 22)
        Me.AllAcknowledgeBAç.Text = "Acknowledge All"
        '
        'AllAcknowledgeBSeç
        '
        Me.AllAcknowledgeBSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AllAcknowledgeBSeç.Items.AddRange(New Object() {"False", "True"})
        Me.AllAcknowledgeBSeç.Name = "AllAcknowledgeBSeç"
        Me.AllAcknowledgeBSeç.Size = New System.Drawing.Size(121, 23)
        Me.AllAcknowledgeBSeç.ToolTipText = "All Acknowledge Button Visible"
        '
        'Separator2ToolStripMenuItem
        '
        Me.Separator2ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Seperator_2Seç})
        Me.Separator2ToolStripMenuItem.Name = "Separator2ToolStripMenuItem"
        Me.Separator2ToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.Separator2ToolStripMenuItem.Text = "Separator 2"
        '
        'Seperator_2Seç
        '
        Me.Seperator_2Seç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Seperator_2Seç.Items.AddRange(New Object() {"False", "True"})
        Me.Seperator_2Seç.Name = "Seperator_2Seç"
        Me.Seperator_2Seç.Size = New System.Drawing.Size(121, 23)
        Me.Seperator_2Seç.ToolTipText = "Seperator 2 Visible"
        '
        'ZoomToolStripMenuItem
        '
        Me.ZoomToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox2})
        Me.ZoomToolStripMenuItem.Name = "ZoomToolStripMenuItem"
        Me.ZoomToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ZoomToolStripMenuItem.Text = "Zoom"
        '
        'ToolStripComboBox2
        '
        Me.ToolStripComboBox2.Items.AddRange(New Object() {"False", "True"})
        Me.ToolStripComboBox2.Name = "ToolStripComboBox2"
        Me.ToolStripComboBox2.Size = New System.Drawing.Size(121, 23)
        '
        'HistoricalButtonToolStripMenuItem
        '
        Me.HistoricalButtonToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HistoricalSeç})
        Me.HistoricalButtonToolStripMenuItem.Name = "HistoricalButtonToolStripMenuItem"
        Me.HistoricalButtonToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.HistoricalButtonToolStripMenuItem.Text = "Historical"
        '
        'HistoricalSeç
        '
        Me.HistoricalSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HistoricalSeç.Items.AddRange(New Object() {"False", "True"})
        Me.HistoricalSeç.Name = "HistoricalSeç"
        Me.HistoricalSeç.Size = New System.Drawing.Size(121, 23)
        Me.HistoricalSeç.ToolTipText = "Historical Button Visible"
        '
        'ActiveToolStripMenuItem
        '
        Me.ActiveToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActiveBSeç})
        Me.ActiveToolStripMenuItem.Name = "ActiveToolStripMenuItem"
        Me.ActiveToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ActiveToolStripMenuItem.Text = "Active"
        '
        'ActiveBSeç
        '
        Me.ActiveBSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ActiveBSeç.Items.AddRange(New Object() {"False", "True"})
        Me.ActiveBSeç.Name = "ActiveBSeç"
        Me.ActiveBSeç.Size = New System.Drawing.Size(121, 23)
        Me.ActiveBSeç.ToolTipText = "Active Button Visible"
        '
        'Separator3ToolStripMenuItem
        '
        Me.Separator3ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Seperator_3Seç})
        Me.Separator3ToolStripMenuItem.Name = "Separator3ToolStripMenuItem"
        Me.Separator3ToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.Separator3ToolStripMenuItem.Text = "Separator 3"
        '
        'Seperator_3Seç
        '
        Me.Seperator_3Seç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Seperator_3Seç.Items.AddRange(New Object() {"False", "True"})
        Me.Seperator_3Seç.Name = "Seperator_3Seç"
        Me.Seperator_3Seç.Size = New System.Drawing.Size(121, 23)
        Me.Seperator_3Seç.ToolTipText = "Seperator 3 Visible"
        '
        'TextToolStripMenuItem
        '
        Me.TextToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TextBSeç})
        Me.TextToolStripMenuItem.Name = "TextToolStripMenuItem"
        Me.TextToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.TextToolStripMenuItem.Text = "Text"
        '
        'TextBSeç
        '
        Me.TextBSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TextBSeç.Items.AddRange(New Object() {"False", "True"})
        Me.TextBSeç.Name = "TextBSeç"
        Me.TextBSeç.Size = New System.Drawing.Size(121, 23)
        Me.TextBSeç.ToolTipText = "Excel Button Visible"
        '
        'ExcelToolStripMenuItem
        '
        Me.ExcelToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExcelBSeç})
        Me.ExcelToolStripMenuItem.Name = "ExcelToolStripMenuItem"
        Me.ExcelToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ExcelToolStripMenuItem.Text = "Excel"
        '
        'ExcelBSeç
        '
        Me.ExcelBSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ExcelBSeç.Items.AddRange(New Object() {"False", "True"})
        Me.ExcelBSeç.Name = "ExcelBSeç"
        Me.ExcelBSeç.Size = New System.Drawing.Size(121, 23)
        Me.ExcelBSeç.ToolTipText = "Excel Button Visible"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ZoomToolStripMenuItem1, Me.HistAlgAç, Me.ToolStripMenuItem10, Me.ToolStripMenuItem11, Me.TextToolStripMenuItem1, Me.ToolStripMenuItem12})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripMenuItem1.Text = "Aligment"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GroupAlgSeç})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(163, 22)
        Me.ToolStripMenuItem2.Text = "Group No"
        '
        'GroupAlgSeç
        '
        Me.GroupAlgSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GroupAlgSeç.Items.AddRange(New Object() {"Left", "Right"})
        Me.GroupAlgSeç.Name = "GroupAlgSeç"
        Me.GroupAlgSeç.Size = New System.Drawing.Size(121, 23)
        Me.GroupAlgSeç.ToolTipText = "Alarm Button Aligment"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PriorityAlgSeç})
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(163, 22)
        Me.ToolStripMenuItem3.Text = "Priority"
        '
        'PriorityAlgSeç
        '
        Me.PriorityAlgSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PriorityAlgSeç.Items.AddRange(New Object() {"Left", "Right"})
        Me.PriorityAlgSeç.Name = "PriorityAlgSeç"
        Me.PriorityAlgSeç.Size = New System.Drawing.Size(121, 23)
        Me.PriorityAlgSeç.ToolTipText = "Warning Button Aligment"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeparatorAlgSeç1})
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(163, 22)
        Me.ToolStripMenuItem5.Text = "Separator 1"
        '
        'SeparatorAlgSeç1
        '
        Me.SeparatorAlgSeç1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SeparatorAlgSeç1.Items.AddRange(New Object() {"Left", "Right"})
        Me.SeparatorAlgSeç1.Name = "SeparatorAlgSeç1"
        Me.SeparatorAlgSeç1.Size = New System.Drawing.Size(121, 23)
        Me.SeparatorAlgSeç1.ToolTipText = "Separator 1 Button Aligment"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AckAlgSeç})
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(163, 22)
        Me.ToolStripMenuItem6.Text = "Acknowledge"
        '
        'AckAlgSeç
        '
        Me.AckAlgSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AckAlgSeç.Items.AddRange(New Object() {"Left", "Right"})
        Me.AckAlgSeç.Name = "AckAlgSeç"
        Me.AckAlgSeç.Size = New System.Drawing.Size(121, 23)
        Me.AckAlgSeç.ToolTipText = "Alarm Button Aligment"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllAckAlgSeç})
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(163, 22)
        Me.ToolStripMenuItem7.Text = "Acknowledge All"
        '
        'AllAckAlgSeç
        '
        Me.AllAckAlgSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AllAckAlgSeç.Items.AddRange(New Object() {"Left", "Right"})
        Me.AllAckAlgSeç.Name = "AllAckAlgSeç"
        Me.AllAckAlgSeç.Size = New System.Drawing.Size(121, 23)
        Me.AllAckAlgSeç.ToolTipText = "Alarm Button Aligment"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeparatorAlgSeç2})
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(163, 22)
        Me.ToolStripMenuItem8.Text = "Separator 2"
        '
        'SeparatorAlgSeç2
        '
        Me.SeparatorAlgSeç2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SeparatorAlgSeç2.Items.AddRange(New Object() {"Left", "Right"})
        Me.SeparatorAlgSeç2.Name = "SeparatorAlgSeç2"
        Me.SeparatorAlgSeç2.Size = New System.Drawing.Size(121, 23)
        Me.SeparatorAlgSeç2.ToolTipText = "Separator 2 Button Aligment"
        '
        'ZoomToolStripMenuItem1
        '
        Me.ZoomToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox3})
        Me.ZoomToolStripMenuItem1.Name = "ZoomToolStripMenuItem1"
        Me.ZoomToolStripMenuItem1.Size = New System.Drawing.Size(163, 22)
        Me.ZoomToolStripMenuItem1.Text = "Zoom"
        '
        'ToolStripComboBox3
        '
        Me.ToolStripComboBox3.Items.AddRange(New Object() {"Left", "Right"})
        Me.ToolStripComboBox3.Name = "ToolStripComboBox3"
        Me.ToolStripComboBox3.Size = New System.Drawing.Size(121, 23)
        '
        'HistAlgAç
        '
        Me.HistAlgAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HistAlgSeç})
        Me.HistAlgAç.Name = "HistAlgAç"
        Me.HistAlgAç.Size = New System.Drawing.Size(163, 22)
        Me.HistAlgAç.Text = "Historical"
        '
        'HistAlgSeç
        '
        Me.HistAlgSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HistAlgSeç.Items.AddRange(New Object() {"Left", "Right"})
        Me.HistAlgSeç.Name = "HistAlgSeç"
        Me.HistAlgSeç.Size = New System.Drawing.Size(121, 23)
        Me.HistAlgSeç.ToolTipText = "Historical Button Aligment"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActiveAlgSeç})
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(163, 22)
        Me.ToolStripMenuItem10.Text = "Active"
        '
        'ActiveAlgSeç
        '
        Me.ActiveAlgSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ActiveAlgSeç.Items.AddRange(New Object() {"Left", "Right"})
        Me.ActiveAlgSeç.Name = "ActiveAlgSeç"
        Me.ActiveAlgSeç.Size = New System.Drawing.Size(121, 23)
        Me.ActiveAlgSeç.ToolTipText = "Active Button Aligment"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeparatorAlgSeç3})
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(163, 22)
        Me.ToolStripMenuItem11.Text = "Separator 3"
        '
        'SeparatorAlgSeç3
        '
        Me.SeparatorAlgSeç3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SeparatorAlgSeç3.Items.AddRange(New Object() {"Left", "Right"})
        Me.SeparatorAlgSeç3.Name = "SeparatorAlgSeç3"
        Me.SeparatorAlgSeç3.Size = New System.Drawing.Size(121, 23)
        Me.SeparatorAlgSeç3.ToolTipText = "Separator 3 Button Aligment"
        '
        'TextToolStripMenuItem1
        '
        Me.TextToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TextAlgSeç})
        Me.TextToolStripMenuItem1.Name = "TextToolStripMenuItem1"
        Me.TextToolStripMenuItem1.Size = New System.Drawing.Size(163, 22)
        Me.TextToolStripMenuItem1.Text = "Text"
        '
        'TextAlgSeç
        '
        Me.TextAlgSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TextAlgSeç.Items.AddRange(New Object() {"Left", "Right"})
        Me.TextAlgSeç.Name = "TextAlgSeç"
        Me.TextAlgSeç.Size = New System.Drawing.Size(121, 23)
        Me.TextAlgSeç.ToolTipText = "Excel Button Aligment"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExcelAlgSeç})
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(163, 22)
        Me.ToolStripMenuItem12.Text = "Excel"
        '
        'ExcelAlgSeç
        '
        Me.ExcelAlgSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ExcelAlgSeç.Items.AddRange(New Object() {"Left", "Right"})
        Me.ExcelAlgSeç.Name = "ExcelAlgSeç"
        Me.ExcelAlgSeç.Size = New System.Drawing.Size(121, 23)
        Me.ExcelAlgSeç.ToolTipText = "Excel Button Aligment"
        '
        'ToolStripPropertiesToolStripMenuItem
        '
        Me.ToolStripPropertiesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDockSeç, Me.BackColorToolStripMenuItem, Me.ButtonSizeToolStripMenuItem})
        Me.ToolStripPropertiesToolStripMenuItem.Name = "ToolStripPropertiesToolStripMenuItem"
        Me.ToolStripPropertiesToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripPropertiesToolStripMenuItem.Text = "Tool Strip Properties"
        '
        'ToolStripDockSeç
        '
        Me.ToolStripDockSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripDockSeç.Items.AddRange(New Object() {"Top", "Bottom", "Left", "Right"})
        Me.ToolStripDockSeç.Name = "ToolStripDockSeç"
        Me.ToolStripDockSeç.Size = New System.Drawing.Size(121, 23)
        '
        'BackColorToolStripMenuItem
        '
        Me.BackColorToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackcolorSeç, Me.DefaultSeç})
        Me.BackColorToolStripMenuItem.Name = "BackColorToolStripMenuItem"
        Me.BackColorToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.BackColorToolStripMenuItem.Text = "Back Color"
        '
        'BackcolorSeç
        '
        Me.BackcolorSeç.Name = "BackcolorSeç"
        Me.BackcolorSeç.ReadOnly = True
        Me.BackcolorSeç.Size = New System.Drawing.Size(30, 23)
        '
        'DefaultSeç
        '
        Me.DefaultSeç.Name = "DefaultSeç"
        Me.DefaultSeç.Size = New System.Drawing.Size(112, 22)
        Me.DefaultSeç.Text = "Default"
        '
        'ButtonSizeToolStripMenuItem
        '
        Me.ButtonSizeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonSizeSeç})
        Me.ButtonSizeToolStripMenuItem.Name = "ButtonSizeToolStripMenuItem"
        Me.ButtonSizeToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.ButtonSizeToolStripMenuItem.Text = "Button Size"
        '
        'ButtonSizeSeç
        '
        Me.ButtonSizeSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ButtonSizeSeç.Items.AddRange(New Object() {"Small", "Big"})
        Me.ButtonSizeSeç.Name = "ButtonSizeSeç"
        Me.ButtonSizeSeç.Size = New System.Drawing.Size(121, 23)
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "Alarm Text.txt"
        Me.SaveFileDialog1.Filter = "Text files (*.txt)|*.txt"
        '
        'BackgroundWorker2
        '
        Me.BackgroundWorker2.WorkerSupportsCancellation = True
        '
        'BackgroundWorker3
        '
        Me.BackgroundWorker3.WorkerSupportsCancellation = True
        '
        'GetAlarmBackWork
        '
        Me.GetAlarmBackWork.WorkerSupportsCancellation = True
        '
        'AlarmView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "AlarmView"
        Me.Size = New System.Drawing.Size(559, 382)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
