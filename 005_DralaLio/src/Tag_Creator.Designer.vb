Partial Class Tag_Creator
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container()
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Tag_Creator))
Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
Me.DataGridView1 = New System.Windows.Forms.DataGridView()
Me.Button1 = New System.Windows.Forms.Button()
Me.SearchText = New System.Windows.Forms.TextBox()
Me.TreeView1 = New System.Windows.Forms.TreeView()
Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
Me.SQLInputTagAç = New System.Windows.Forms.ToolStripMenuItem()
Me.SQLInpTagAd = New System.Windows.Forms.ToolStripMenuItem()
Me.SQLInpTagInsert = New System.Windows.Forms.ToolStripMenuItem()
Me.RowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.AddToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
Me.InsertToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
Me.ExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.ExportExcel = New System.Windows.Forms.ToolStripMenuItem()
Me.ImportExcel = New System.Windows.Forms.ToolStripMenuItem()
Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
Me.AddBitInTag = New System.Windows.Forms.ToolStripMenuItem()
Me.ScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.ScaleAdd = New System.Windows.Forms.ToolStripMenuItem()
Me.ScaleRemove = New System.Windows.Forms.ToolStripMenuItem()
Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
Me.SQLTagBuilding = New System.Windows.Forms.ToolStripMenuItem()
Me.SQLTagTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
Me.UnusedTagToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.UsedButCannotFoundTagToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.SynchronousTagToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.SynchronousTagTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.CrossReferanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
Me.DeleteTag = New System.Windows.Forms.ToolStripMenuItem()
Me.DeleteAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.TabControl1 = New System.Windows.Forms.TabControl()
Me.TabPage1 = New System.Windows.Forms.TabPage()
Me.TabPage3 = New System.Windows.Forms.TabPage()
Me.StatusBar = New System.Windows.Forms.StatusBar()
Me.StatusPanel = New System.Windows.Forms.StatusBarPanel()
Me.FillPanel = New System.Windows.Forms.StatusBarPanel()
Me.ItemCountPanel = New System.Windows.Forms.StatusBarPanel()
Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
Me.ServerView = New System.Windows.Forms.TreeView()
Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
Me.ItemView = New System.Windows.Forms.ListView()
Me.NameHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
Me.DatatypeHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
Me.ValueHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
Me.QualityHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
Me.TimestampHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
Me.OPC_TO_WIN_Grid = New System.Windows.Forms.DataGridView()
Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.DataGridViewComboBoxColumn1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
Me.DataGridViewComboBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.TabPage4 = New System.Windows.Forms.TabPage()
Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
Me.TreeView2 = New System.Windows.Forms.TreeView()
Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
Me.TabPage2 = New System.Windows.Forms.TabPage()
Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
Me.TreeView4 = New System.Windows.Forms.TreeView()
Me.TabPage5 = New System.Windows.Forms.TabPage()
Me.SplitContainer6 = New System.Windows.Forms.SplitContainer()
Me.TreeView3 = New System.Windows.Forms.TreeView()
Me.TabPage6 = New System.Windows.Forms.TabPage()
Me.SplitContainer7 = New System.Windows.Forms.SplitContainer()
Me.TreeView5 = New System.Windows.Forms.TreeView()
Me.TabPage8 = New System.Windows.Forms.TabPage()
Me.SplitContainer8 = New System.Windows.Forms.SplitContainer()
Me.TreeView6 = New System.Windows.Forms.TreeView()
Me.TabPage9 = New System.Windows.Forms.TabPage()
Me.SplitContainer9 = New System.Windows.Forms.SplitContainer()
Me.TreeView7 = New System.Windows.Forms.TreeView()
Me.TabPage10 = New System.Windows.Forms.TabPage()
Me.SplitContainer10 = New System.Windows.Forms.SplitContainer()
Me.TreeView8 = New System.Windows.Forms.TreeView()
Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
Me.MpiMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
Me.AddMpiNetwork = New System.Windows.Forms.ToolStripMenuItem()
Me.DeleteMpiNetwork = New System.Windows.Forms.ToolStripMenuItem()
Me.Mpi_info = New System.Windows.Forms.ToolStripMenuItem()
Me.ModbusMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
Me.AddModbusNet = New System.Windows.Forms.ToolStripMenuItem()
Me.DeleteModbusNet = New System.Windows.Forms.ToolStripMenuItem()
Me.Modbus_info = New System.Windows.Forms.ToolStripMenuItem()
Me.Cycle = New System.Windows.Forms.Timer(Me.components)
Me.PpiMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
Me.AddPpiNetwork = New System.Windows.Forms.ToolStripMenuItem()
Me.DeletePpiNetwork = New System.Windows.Forms.ToolStripMenuItem()
Me.Ppi_info = New System.Windows.Forms.ToolStripMenuItem()
Me.TcpTimer = New System.Windows.Forms.Timer(Me.components)
Me.ModbusSlvMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
Me.AddModbusSlvNet = New System.Windows.Forms.ToolStripMenuItem()
Me.DeleteModbusSlvNet = New System.Windows.Forms.ToolStripMenuItem()
Me.ModSlv_info = New System.Windows.Forms.ToolStripMenuItem()
Me.TabPage7 = New System.Windows.Forms.TabPage()
Me.ProfinetMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
Me.AddProfinet = New System.Windows.Forms.ToolStripMenuItem()
Me.DeleteProfinet = New System.Windows.Forms.ToolStripMenuItem()
Me.Profinet_info = New System.Windows.Forms.ToolStripMenuItem()
Me.HostlinkMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
Me.AddHostlink = New System.Windows.Forms.ToolStripMenuItem()
Me.DeleteHostlink = New System.Windows.Forms.ToolStripMenuItem()
Me.Host_info = New System.Windows.Forms.ToolStripMenuItem()
Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
Me.RecipeDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.MewtocolMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
Me.AddMewtocol = New System.Windows.Forms.ToolStripMenuItem()
Me.DeleteMewtocol = New System.Windows.Forms.ToolStripMenuItem()
Me.Mewtocol_info = New System.Windows.Forms.ToolStripMenuItem()
Me.ServerViewMenu = New System.Windows.Forms.ContextMenu()
Me.menuServerView_NewServer = New System.Windows.Forms.MenuItem()
Me.menuServerView_NewSubscription = New System.Windows.Forms.MenuItem()
Me.menuServerView_NewItem = New System.Windows.Forms.MenuItem()
Me.menuServerView_Properties = New System.Windows.Forms.MenuItem()
Me.menuServerView_Delete = New System.Windows.Forms.MenuItem()
Me.ServerActivate = New System.Windows.Forms.MenuItem()
Me.ServerDeactivate = New System.Windows.Forms.MenuItem()
Me.ItemViewMenu = New System.Windows.Forms.ContextMenu()
Me.menuItemView_NewItem = New System.Windows.Forms.MenuItem()
Me.menuItemView_Write = New System.Windows.Forms.MenuItem()
Me.menuItemView_Delete = New System.Windows.Forms.MenuItem()
Me.menuItemView_Properties = New System.Windows.Forms.MenuItem()
Me.AddTagInDralaLio = New System.Windows.Forms.MenuItem()
Me.ContextMenuHistrical = New System.Windows.Forms.ContextMenuStrip(Me.components)
Me.SetHistoricalMultiLine = New System.Windows.Forms.ToolStripMenuItem()
Me.ContextMenuTgType = New System.Windows.Forms.ContextMenuStrip(Me.components)
Me.TagTypeMultiLineCombo = New System.Windows.Forms.ToolStripComboBox()
Me.RedundantBackWork = New System.ComponentModel.BackgroundWorker()
Me.ModbusSlaveTimer = New System.Windows.Forms.Timer(Me.components)
Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.Column8 = New System.Windows.Forms.DataGridViewComboBoxColumn()
Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.Historical = New System.Windows.Forms.DataGridViewButtonColumn()
Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.SplitContainer2.Panel1.SuspendLayout
Me.SplitContainer2.Panel2.SuspendLayout
Me.SplitContainer2.SuspendLayout
CType(Me.DataGridView1,System.ComponentModel.ISupportInitialize).BeginInit
Me.ContextMenuStrip1.SuspendLayout
Me.TabControl1.SuspendLayout
Me.TabPage1.SuspendLayout
Me.TabPage3.SuspendLayout
CType(Me.StatusPanel,System.ComponentModel.ISupportInitialize).BeginInit
CType(Me.FillPanel,System.ComponentModel.ISupportInitialize).BeginInit
CType(Me.ItemCountPanel,System.ComponentModel.ISupportInitialize).BeginInit
Me.SplitContainer3.Panel1.SuspendLayout
Me.SplitContainer3.Panel2.SuspendLayout
Me.SplitContainer3.SuspendLayout
Me.SplitContainer4.Panel1.SuspendLayout
Me.SplitContainer4.Panel2.SuspendLayout
Me.SplitContainer4.SuspendLayout
CType(Me.OPC_TO_WIN_Grid,System.ComponentModel.ISupportInitialize).BeginInit
Me.TabPage4.SuspendLayout
Me.SplitContainer5.Panel1.SuspendLayout
Me.SplitContainer5.SuspendLayout
Me.TabPage2.SuspendLayout
Me.SplitContainer1.Panel1.SuspendLayout
Me.SplitContainer1.SuspendLayout
Me.TabPage5.SuspendLayout
Me.SplitContainer6.Panel1.SuspendLayout
Me.SplitContainer6.SuspendLayout
Me.TabPage6.SuspendLayout
Me.SplitContainer7.Panel1.SuspendLayout
Me.SplitContainer7.SuspendLayout
Me.TabPage8.SuspendLayout
Me.SplitContainer8.Panel1.SuspendLayout
Me.SplitContainer8.SuspendLayout
Me.TabPage9.SuspendLayout
Me.SplitContainer9.Panel1.SuspendLayout
Me.SplitContainer9.SuspendLayout
Me.TabPage10.SuspendLayout
Me.SplitContainer10.Panel1.SuspendLayout
Me.SplitContainer10.SuspendLayout
Me.StatusStrip1.SuspendLayout
Me.MpiMenu.SuspendLayout
Me.ModbusMenu.SuspendLayout
Me.PpiMenu.SuspendLayout
Me.ModbusSlvMenu.SuspendLayout
Me.ProfinetMenu.SuspendLayout
Me.HostlinkMenu.SuspendLayout
Me.ContextMenuStrip2.SuspendLayout
Me.MewtocolMenu.SuspendLayout
Me.ContextMenuHistrical.SuspendLayout
Me.ContextMenuTgType.SuspendLayout
Me.SuspendLayout
'
'SplitContainer2
'
Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
Me.SplitContainer2.Name = "SplitContainer2"
'
'SplitContainer2.Panel1
'
Me.SplitContainer2.Panel1.Controls.Add(Me.DataGridView1)
'
'SplitContainer2.Panel2
'
Me.SplitContainer2.Panel2.Controls.Add(Me.Button1)
Me.SplitContainer2.Panel2.Controls.Add(Me.SearchText)
Me.SplitContainer2.Panel2.Controls.Add(Me.TreeView1)
'
'DataGridView1
'
Me.DataGridView1.AllowUserToAddRows = false
Me.DataGridView1.AllowUserToDeleteRows = false
Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column5, Me.Column8, Me.Column4, Me.Historical, Me.Column2, Me.Column3, Me.Column6})
resources.ApplyResources(Me.DataGridView1, "DataGridView1")
Me.DataGridView1.Name = "DataGridView1"
'
'Button1
'
resources.ApplyResources(Me.Button1, "Button1")
Me.Button1.Name = "Button1"
Me.Button1.UseVisualStyleBackColor = true
'
'SearchText
'
resources.ApplyResources(Me.SearchText, "SearchText")
Me.SearchText.Name = "SearchText"
'
'TreeView1
'
resources.ApplyResources(Me.TreeView1, "TreeView1")
Me.TreeView1.Name = "TreeView1"
'
'ContextMenuStrip1
'
Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SQLInputTagAç, Me.RowToolStripMenuItem, Me.ExcelToolStripMenuItem, Me.ToolStripSeparator4, Me.AddBitInTag, Me.ScaleToolStripMenuItem, Me.ToolStripSeparator3, Me.SQLTagBuilding, Me.SQLTagTestToolStripMenuItem, Me.ToolStripSeparator5, Me.UnusedTagToolStripMenuItem, Me.UsedButCannotFoundTagToolStripMenuItem, Me.SynchronousTagToolStripMenuItem, Me.SynchronousTagTestToolStripMenuItem, Me.CrossReferanceToolStripMenuItem, Me.ToolStripSeparator6, Me.DeleteTag, Me.DeleteAllToolStripMenuItem})
Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
'
'SQLInputTagAç
'
Me.SQLInputTagAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SQLInpTagAd, Me.SQLInpTagInsert})
resources.ApplyResources(Me.SQLInputTagAç, "SQLInputTagAç")
Me.SQLInputTagAç.Name = "SQLInputTagAç"
'
'SQLInpTagAd
'
resources.ApplyResources(Me.SQLInpTagAd, "SQLInpTagAd")
Me.SQLInpTagAd.Name = "SQLInpTagAd"
'
'SQLInpTagInsert
'
resources.ApplyResources(Me.SQLInpTagInsert, "SQLInpTagInsert")
Me.SQLInpTagInsert.Name = "SQLInpTagInsert"
'
'RowToolStripMenuItem
'
Me.RowToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem1, Me.InsertToolStripMenuItem1})
resources.ApplyResources(Me.RowToolStripMenuItem, "RowToolStripMenuItem")
Me.RowToolStripMenuItem.Name = "RowToolStripMenuItem"
'
'AddToolStripMenuItem1
'
resources.ApplyResources(Me.AddToolStripMenuItem1, "AddToolStripMenuItem1")
Me.AddToolStripMenuItem1.Name = "AddToolStripMenuItem1"
'
'InsertToolStripMenuItem1
'
resources.ApplyResources(Me.InsertToolStripMenuItem1, "InsertToolStripMenuItem1")
Me.InsertToolStripMenuItem1.Name = "InsertToolStripMenuItem1"
'
'ExcelToolStripMenuItem
'
Me.ExcelToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportExcel, Me.ImportExcel})
resources.ApplyResources(Me.ExcelToolStripMenuItem, "ExcelToolStripMenuItem")
Me.ExcelToolStripMenuItem.Name = "ExcelToolStripMenuItem"
'
'ExportExcel
'
resources.ApplyResources(Me.ExportExcel, "ExportExcel")
Me.ExportExcel.Name = "ExportExcel"
'
'ImportExcel
'
resources.ApplyResources(Me.ImportExcel, "ImportExcel")
Me.ImportExcel.Name = "ImportExcel"
'
'ToolStripSeparator4
'
Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
'
'AddBitInTag
'
resources.ApplyResources(Me.AddBitInTag, "AddBitInTag")
Me.AddBitInTag.Name = "AddBitInTag"
'
'ScaleToolStripMenuItem
'
Me.ScaleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ScaleAdd, Me.ScaleRemove})
resources.ApplyResources(Me.ScaleToolStripMenuItem, "ScaleToolStripMenuItem")
Me.ScaleToolStripMenuItem.Name = "ScaleToolStripMenuItem"
'
'ScaleAdd
'
resources.ApplyResources(Me.ScaleAdd, "ScaleAdd")
Me.ScaleAdd.Name = "ScaleAdd"
'
'ScaleRemove
'
resources.ApplyResources(Me.ScaleRemove, "ScaleRemove")
Me.ScaleRemove.Name = "ScaleRemove"
'
'ToolStripSeparator3
'
Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
'
'SQLTagBuilding
'
resources.ApplyResources(Me.SQLTagBuilding, "SQLTagBuilding")
Me.SQLTagBuilding.Name = "SQLTagBuilding"
'
'SQLTagTestToolStripMenuItem
'
resources.ApplyResources(Me.SQLTagTestToolStripMenuItem, "SQLTagTestToolStripMenuItem")
Me.SQLTagTestToolStripMenuItem.Name = "SQLTagTestToolStripMenuItem"
'
'ToolStripSeparator5
'
Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
'
'UnusedTagToolStripMenuItem
'
resources.ApplyResources(Me.UnusedTagToolStripMenuItem, "UnusedTagToolStripMenuItem")
Me.UnusedTagToolStripMenuItem.Name = "UnusedTagToolStripMenuItem"
'
'UsedButCannotFoundTagToolStripMenuItem
'
resources.ApplyResources(Me.UsedButCannotFoundTagToolStripMenuItem, "UsedButCannotFoundTagToolStripMenuItem")
Me.UsedButCannotFoundTagToolStripMenuItem.Name = "UsedButCannotFoundTagToolStripMenuItem"
'
'SynchronousTagToolStripMenuItem
'
resources.ApplyResources(Me.SynchronousTagToolStripMenuItem, "SynchronousTagToolStripMenuItem")
Me.SynchronousTagToolStripMenuItem.Name = "SynchronousTagToolStripMenuItem"
'
'SynchronousTagTestToolStripMenuItem
'
resources.ApplyResources(Me.SynchronousTagTestToolStripMenuItem, "SynchronousTagTestToolStripMenuItem")
Me.SynchronousTagTestToolStripMenuItem.Name = "SynchronousTagTestToolStripMenuItem"
'
'CrossReferanceToolStripMenuItem
'
resources.ApplyResources(Me.CrossReferanceToolStripMenuItem, "CrossReferanceToolStripMenuItem")
Me.CrossReferanceToolStripMenuItem.Name = "CrossReferanceToolStripMenuItem"
'
'ToolStripSeparator6
'
Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
'
'DeleteTag
'
resources.ApplyResources(Me.DeleteTag, "DeleteTag")
Me.DeleteTag.Name = "DeleteTag"
'
'DeleteAllToolStripMenuItem
'
resources.ApplyResources(Me.DeleteAllToolStripMenuItem, "DeleteAllToolStripMenuItem")
Me.DeleteAllToolStripMenuItem.Name = "DeleteAllToolStripMenuItem"
'
'TabControl1
'
resources.ApplyResources(Me.TabControl1, "TabControl1")
Me.TabControl1.Controls.Add(Me.TabPage1)
Me.TabControl1.Controls.Add(Me.TabPage3)
Me.TabControl1.Controls.Add(Me.TabPage4)
Me.TabControl1.Controls.Add(Me.TabPage2)
Me.TabControl1.Controls.Add(Me.TabPage5)
Me.TabControl1.Controls.Add(Me.TabPage6)
Me.TabControl1.Controls.Add(Me.TabPage8)
Me.TabControl1.Controls.Add(Me.TabPage9)
Me.TabControl1.Controls.Add(Me.TabPage10)
Me.TabControl1.Name = "TabControl1"
Me.TabControl1.SelectedIndex = 0
'
'TabPage1
'
Me.TabPage1.Controls.Add(Me.SplitContainer2)
resources.ApplyResources(Me.TabPage1, "TabPage1")
Me.TabPage1.Name = "TabPage1"
Me.TabPage1.UseVisualStyleBackColor = true
'
'TabPage3
'
Me.TabPage3.Controls.Add(Me.StatusBar)
Me.TabPage3.Controls.Add(Me.SplitContainer3)
resources.ApplyResources(Me.TabPage3, "TabPage3")
Me.TabPage3.Name = "TabPage3"
Me.TabPage3.UseVisualStyleBackColor = true
'
'StatusBar
'
resources.ApplyResources(Me.StatusBar, "StatusBar")
Me.StatusBar.Name = "StatusBar"
Me.StatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusPanel, Me.FillPanel, Me.ItemCountPanel})
Me.StatusBar.ShowPanels = true
'
'StatusPanel
'
Me.StatusPanel.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
resources.ApplyResources(Me.StatusPanel, "StatusPanel")
'
'FillPanel
'
Me.FillPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
Me.FillPanel.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
resources.ApplyResources(Me.FillPanel, "FillPanel")
'
'ItemCountPanel
'
Me.ItemCountPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
resources.ApplyResources(Me.ItemCountPanel, "ItemCountPanel")
'
'SplitContainer3
'
resources.ApplyResources(Me.SplitContainer3, "SplitContainer3")
Me.SplitContainer3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
Me.SplitContainer3.Name = "SplitContainer3"
'
'SplitContainer3.Panel1
'
Me.SplitContainer3.Panel1.Controls.Add(Me.ServerView)
'
'SplitContainer3.Panel2
'
Me.SplitContainer3.Panel2.Controls.Add(Me.SplitContainer4)
'
'ServerView
'
resources.ApplyResources(Me.ServerView, "ServerView")
Me.ServerView.FullRowSelect = true
Me.ServerView.Name = "ServerView"
'
'SplitContainer4
'
Me.SplitContainer4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
resources.ApplyResources(Me.SplitContainer4, "SplitContainer4")
Me.SplitContainer4.Name = "SplitContainer4"
'
'SplitContainer4.Panel1
'
Me.SplitContainer4.Panel1.Controls.Add(Me.ItemView)
'
'SplitContainer4.Panel2
'
Me.SplitContainer4.Panel2.Controls.Add(Me.OPC_TO_WIN_Grid)
'
'ItemView
'
Me.ItemView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameHeader, Me.DatatypeHeader, Me.ValueHeader, Me.QualityHeader, Me.TimestampHeader})
resources.ApplyResources(Me.ItemView, "ItemView")
Me.ItemView.Name = "ItemView"
Me.ItemView.Sorting = System.Windows.Forms.SortOrder.Ascending
Me.ItemView.UseCompatibleStateImageBehavior = false
Me.ItemView.View = System.Windows.Forms.View.Details
'
'NameHeader
'
resources.ApplyResources(Me.NameHeader, "NameHeader")
'
'DatatypeHeader
'
resources.ApplyResources(Me.DatatypeHeader, "DatatypeHeader")
'
'ValueHeader
'
resources.ApplyResources(Me.ValueHeader, "ValueHeader")
'
'QualityHeader
'
resources.ApplyResources(Me.QualityHeader, "QualityHeader")
'
'TimestampHeader
'
resources.ApplyResources(Me.TimestampHeader, "TimestampHeader")
'
'OPC_TO_WIN_Grid
'
Me.OPC_TO_WIN_Grid.AllowUserToAddRows = false
Me.OPC_TO_WIN_Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
Me.OPC_TO_WIN_Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn5, Me.Column13, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewComboBoxColumn1, Me.DataGridViewComboBoxColumn2})
resources.ApplyResources(Me.OPC_TO_WIN_Grid, "OPC_TO_WIN_Grid")
Me.OPC_TO_WIN_Grid.Name = "OPC_TO_WIN_Grid"
'
'DataGridViewTextBoxColumn5
'
resources.ApplyResources(Me.DataGridViewTextBoxColumn5, "DataGridViewTextBoxColumn5")
Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
'
'Column13
'
resources.ApplyResources(Me.Column13, "Column13")
Me.Column13.Name = "Column13"
Me.Column13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
'
'DataGridViewTextBoxColumn6
'
resources.ApplyResources(Me.DataGridViewTextBoxColumn6, "DataGridViewTextBoxColumn6")
Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
'
'DataGridViewTextBoxColumn7
'
resources.ApplyResources(Me.DataGridViewTextBoxColumn7, "DataGridViewTextBoxColumn7")
Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
'
'DataGridViewComboBoxColumn1
'
resources.ApplyResources(Me.DataGridViewComboBoxColumn1, "DataGridViewComboBoxColumn1")
Me.DataGridViewComboBoxColumn1.Items.AddRange(New Object() {"Boolean", "Usigned int8", "Signed int8", "Usigned int16", "Signed int16", "Usigned int32", "Signed int32", "Floatpoint", "String", "Date Time"})
Me.DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
'
'DataGridViewComboBoxColumn2
'
resources.ApplyResources(Me.DataGridViewComboBoxColumn2, "DataGridViewComboBoxColumn2")
Me.DataGridViewComboBoxColumn2.Name = "DataGridViewComboBoxColumn2"
Me.DataGridViewComboBoxColumn2.ReadOnly = true
Me.DataGridViewComboBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
Me.DataGridViewComboBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
'
'TabPage4
'
Me.TabPage4.Controls.Add(Me.SplitContainer5)
resources.ApplyResources(Me.TabPage4, "TabPage4")
Me.TabPage4.Name = "TabPage4"
Me.TabPage4.UseVisualStyleBackColor = true
'
'SplitContainer5
'
Me.SplitContainer5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
resources.ApplyResources(Me.SplitContainer5, "SplitContainer5")
Me.SplitContainer5.Name = "SplitContainer5"
'
'SplitContainer5.Panel1
'
Me.SplitContainer5.Panel1.Controls.Add(Me.TreeView2)
'
'TreeView2
'
resources.ApplyResources(Me.TreeView2, "TreeView2")
Me.TreeView2.ImageList = Me.imageList1
Me.TreeView2.Name = "TreeView2"
'
'imageList1
'
Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"),System.Windows.Forms.ImageListStreamer)
Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
Me.imageList1.Images.SetKeyName(0, "023_Tip_32x32_72.png")
Me.imageList1.Images.SetKeyName(1, "Generic_Device.png")
'
'TabPage2
'
Me.TabPage2.Controls.Add(Me.SplitContainer1)
resources.ApplyResources(Me.TabPage2, "TabPage2")
Me.TabPage2.Name = "TabPage2"
Me.TabPage2.UseVisualStyleBackColor = true
'
'SplitContainer1
'
Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
Me.SplitContainer1.Name = "SplitContainer1"
'
'SplitContainer1.Panel1
'
Me.SplitContainer1.Panel1.Controls.Add(Me.TreeView4)
'
'TreeView4
'
resources.ApplyResources(Me.TreeView4, "TreeView4")
Me.TreeView4.ImageList = Me.imageList1
Me.TreeView4.Name = "TreeView4"
'
'TabPage5
'
Me.TabPage5.Controls.Add(Me.SplitContainer6)
resources.ApplyResources(Me.TabPage5, "TabPage5")
Me.TabPage5.Name = "TabPage5"
Me.TabPage5.UseVisualStyleBackColor = true
'
'SplitContainer6
'
Me.SplitContainer6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
resources.ApplyResources(Me.SplitContainer6, "SplitContainer6")
Me.SplitContainer6.Name = "SplitContainer6"
'
'SplitContainer6.Panel1
'
Me.SplitContainer6.Panel1.Controls.Add(Me.TreeView3)
'
'TreeView3
'
resources.ApplyResources(Me.TreeView3, "TreeView3")
Me.TreeView3.ImageList = Me.imageList1
Me.TreeView3.Name = "TreeView3"
'
'TabPage6
'
Me.TabPage6.Controls.Add(Me.SplitContainer7)
resources.ApplyResources(Me.TabPage6, "TabPage6")
Me.TabPage6.Name = "TabPage6"
Me.TabPage6.UseVisualStyleBackColor = true
'
'SplitContainer7
'
Me.SplitContainer7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
resources.ApplyResources(Me.SplitContainer7, "SplitContainer7")
Me.SplitContainer7.Name = "SplitContainer7"
'
'SplitContainer7.Panel1
'
Me.SplitContainer7.Panel1.Controls.Add(Me.TreeView5)
'
'TreeView5
'
resources.ApplyResources(Me.TreeView5, "TreeView5")
Me.TreeView5.ImageList = Me.imageList1
Me.TreeView5.Name = "TreeView5"
'
'TabPage8
'
Me.TabPage8.Controls.Add(Me.SplitContainer8)
resources.ApplyResources(Me.TabPage8, "TabPage8")
Me.TabPage8.Name = "TabPage8"
Me.TabPage8.UseVisualStyleBackColor = true
'
'SplitContainer8
'
Me.SplitContainer8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
resources.ApplyResources(Me.SplitContainer8, "SplitContainer8")
Me.SplitContainer8.Name = "SplitContainer8"
'
'SplitContainer8.Panel1
'
Me.SplitContainer8.Panel1.Controls.Add(Me.TreeView6)
'
'TreeView6
'
resources.ApplyResources(Me.TreeView6, "TreeView6")
Me.TreeView6.ImageList = Me.imageList1
Me.TreeView6.Name = "TreeView6"
'
'TabPage9
'
Me.TabPage9.Controls.Add(Me.SplitContainer9)
resources.ApplyResources(Me.TabPage9, "TabPage9")
Me.TabPage9.Name = "TabPage9"
Me.TabPage9.UseVisualStyleBackColor = true
'
'SplitContainer9
'
Me.SplitContainer9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
resources.ApplyResources(Me.SplitContainer9, "SplitContainer9")
Me.SplitContainer9.Name = "SplitContainer9"
'
'SplitContainer9.Panel1
'
Me.SplitContainer9.Panel1.Controls.Add(Me.TreeView7)
'
'TreeView7
'
resources.ApplyResources(Me.TreeView7, "TreeView7")
Me.TreeView7.ImageList = Me.imageList1
Me.TreeView7.Name = "TreeView7"
'
'TabPage10
'
Me.TabPage10.Controls.Add(Me.SplitContainer10)
resources.ApplyResources(Me.TabPage10, "TabPage10")
Me.TabPage10.Name = "TabPage10"
Me.TabPage10.UseVisualStyleBackColor = true
'
'SplitContainer10
'
Me.SplitContainer10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
resources.ApplyResources(Me.SplitContainer10, "SplitContainer10")
Me.SplitContainer10.Name = "SplitContainer10"
'
'SplitContainer10.Panel1
'
Me.SplitContainer10.Panel1.Controls.Add(Me.TreeView8)
'
'TreeView8
'
resources.ApplyResources(Me.TreeView8, "TreeView8")
Me.TreeView8.ImageList = Me.imageList1
Me.TreeView8.Name = "TreeView8"
'
'StatusStrip1
'
Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel4, Me.ToolStripProgressBar1})
resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
Me.StatusStrip1.Name = "StatusStrip1"
'
'ToolStripStatusLabel1
'
Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.MistyRose
Me.ToolStripStatusLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
'
'ToolStripStatusLabel2
'
Me.ToolStripStatusLabel2.BackColor = System.Drawing.Color.LemonChiffon
Me.ToolStripStatusLabel2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
resources.ApplyResources(Me.ToolStripStatusLabel2, "ToolStripStatusLabel2")
'
'ToolStripStatusLabel3
'
Me.ToolStripStatusLabel3.BackColor = System.Drawing.Color.Honeydew
Me.ToolStripStatusLabel3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
resources.ApplyResources(Me.ToolStripStatusLabel3, "ToolStripStatusLabel3")
'
'ToolStripStatusLabel4
'
Me.ToolStripStatusLabel4.BackColor = System.Drawing.Color.LightSteelBlue
Me.ToolStripStatusLabel4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
resources.ApplyResources(Me.ToolStripStatusLabel4, "ToolStripStatusLabel4")
'
'ToolStripProgressBar1
'
Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
resources.ApplyResources(Me.ToolStripProgressBar1, "ToolStripProgressBar1")
'
'MpiMenu
'
Me.MpiMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddMpiNetwork, Me.DeleteMpiNetwork, Me.Mpi_info})
Me.MpiMenu.Name = "MpiMenu"
resources.ApplyResources(Me.MpiMenu, "MpiMenu")
'
'AddMpiNetwork
'
resources.ApplyResources(Me.AddMpiNetwork, "AddMpiNetwork")
Me.AddMpiNetwork.Name = "AddMpiNetwork"
'
'DeleteMpiNetwork
'
resources.ApplyResources(Me.DeleteMpiNetwork, "DeleteMpiNetwork")
Me.DeleteMpiNetwork.Name = "DeleteMpiNetwork"
'
'Mpi_info
'
resources.ApplyResources(Me.Mpi_info, "Mpi_info")
Me.Mpi_info.Name = "Mpi_info"
'
'ModbusMenu
'
Me.ModbusMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddModbusNet, Me.DeleteModbusNet, Me.Modbus_info})
Me.ModbusMenu.Name = "ModbusMenu"
resources.ApplyResources(Me.ModbusMenu, "ModbusMenu")
'
'AddModbusNet
'
resources.ApplyResources(Me.AddModbusNet, "AddModbusNet")
Me.AddModbusNet.Name = "AddModbusNet"
'
'DeleteModbusNet
'
resources.ApplyResources(Me.DeleteModbusNet, "DeleteModbusNet")
Me.DeleteModbusNet.Name = "DeleteModbusNet"
'
'Modbus_info
'
resources.ApplyResources(Me.Modbus_info, "Modbus_info")
Me.Modbus_info.Name = "Modbus_info"
'
'PpiMenu
'
Me.PpiMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddPpiNetwork, Me.DeletePpiNetwork, Me.Ppi_info})
Me.PpiMenu.Name = "PpiMenu"
resources.ApplyResources(Me.PpiMenu, "PpiMenu")
'
'AddPpiNetwork
'
resources.ApplyResources(Me.AddPpiNetwork, "AddPpiNetwork")
Me.AddPpiNetwork.Name = "AddPpiNetwork"
'
'DeletePpiNetwork
'
resources.ApplyResources(Me.DeletePpiNetwork, "DeletePpiNetwork")
Me.DeletePpiNetwork.Name = "DeletePpiNetwork"
'
'Ppi_info
'
resources.ApplyResources(Me.Ppi_info, "Ppi_info")
Me.Ppi_info.Name = "Ppi_info"
'
'TcpTimer
'
Me.TcpTimer.Interval = 50
'
'ModbusSlvMenu
'
Me.ModbusSlvMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddModbusSlvNet, Me.DeleteModbusSlvNet, Me.ModSlv_info})
Me.ModbusSlvMenu.Name = "ModbusMenu"
resources.ApplyResources(Me.ModbusSlvMenu, "ModbusSlvMenu")
'
'AddModbusSlvNet
'
resources.ApplyResources(Me.AddModbusSlvNet, "AddModbusSlvNet")
Me.AddModbusSlvNet.Name = "AddModbusSlvNet"
'
'DeleteModbusSlvNet
'
resources.ApplyResources(Me.DeleteModbusSlvNet, "DeleteModbusSlvNet")
Me.DeleteModbusSlvNet.Name = "DeleteModbusSlvNet"
'
'ModSlv_info
'
resources.ApplyResources(Me.ModSlv_info, "ModSlv_info")
Me.ModSlv_info.Name = "ModSlv_info"
'
'TabPage7
'
resources.ApplyResources(Me.TabPage7, "TabPage7")
Me.TabPage7.Name = "TabPage7"
Me.TabPage7.UseVisualStyleBackColor = true
'
'ProfinetMenu
'
Me.ProfinetMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddProfinet, Me.DeleteProfinet, Me.Profinet_info})
Me.ProfinetMenu.Name = "ProfinetMenu"
resources.ApplyResources(Me.ProfinetMenu, "ProfinetMenu")
'
'AddProfinet
'
resources.ApplyResources(Me.AddProfinet, "AddProfinet")
Me.AddProfinet.Name = "AddProfinet"
'
'DeleteProfinet
'
resources.ApplyResources(Me.DeleteProfinet, "DeleteProfinet")
Me.DeleteProfinet.Name = "DeleteProfinet"
'
'Profinet_info
'
resources.ApplyResources(Me.Profinet_info, "Profinet_info")
Me.Profinet_info.Name = "Profinet_info"
'
'HostlinkMenu
'
Me.HostlinkMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddHostlink, Me.DeleteHostlink, Me.Host_info})
Me.HostlinkMenu.Name = "HostlinkMenu"
resources.ApplyResources(Me.HostlinkMenu, "HostlinkMenu")
'
'AddHostlink
'
resources.ApplyResources(Me.AddHostlink, "AddHostlink")
Me.AddHostlink.Name = "AddHostlink"
'
'DeleteHostlink
'
resources.ApplyResources(Me.DeleteHostlink, "DeleteHostlink")
Me.DeleteHostlink.Name = "DeleteHostlink"
'
'Host_info
'
resources.ApplyResources(Me.Host_info, "Host_info")
Me.Host_info.Name = "Host_info"
'
'ContextMenuStrip2
'
Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RecipeDeleteToolStripMenuItem})
Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
resources.ApplyResources(Me.ContextMenuStrip2, "ContextMenuStrip2")
'
'RecipeDeleteToolStripMenuItem
'
resources.ApplyResources(Me.RecipeDeleteToolStripMenuItem, "RecipeDeleteToolStripMenuItem")
Me.RecipeDeleteToolStripMenuItem.Name = "RecipeDeleteToolStripMenuItem"
'
'MewtocolMenu
'
Me.MewtocolMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddMewtocol, Me.DeleteMewtocol, Me.Mewtocol_info})
Me.MewtocolMenu.Name = "MewtocolMenu"
resources.ApplyResources(Me.MewtocolMenu, "MewtocolMenu")
'
'AddMewtocol
'
resources.ApplyResources(Me.AddMewtocol, "AddMewtocol")
Me.AddMewtocol.Name = "AddMewtocol"
'
'DeleteMewtocol
'
resources.ApplyResources(Me.DeleteMewtocol, "DeleteMewtocol")
Me.DeleteMewtocol.Name = "DeleteMewtocol"
'
'Mewtocol_info
'
resources.ApplyResources(Me.Mewtocol_info, "Mewtocol_info")
Me.Mewtocol_info.Name = "Mewtocol_info"
'
'ServerViewMenu
'
Me.ServerViewMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuServerView_NewServer, Me.menuServerView_NewSubscription, Me.menuServerView_NewItem, Me.menuServerView_Properties, Me.menuServerView_Delete, Me.ServerActivate, Me.ServerDeactivate})
'
'menuServerView_NewServer
'
Me.menuServerView_NewServer.Index = 0
resources.ApplyResources(Me.menuServerView_NewServer, "menuServerView_NewServer")
'
'menuServerView_NewSubscription
'
Me.menuServerView_NewSubscription.Index = 1
resources.ApplyResources(Me.menuServerView_NewSubscription, "menuServerView_NewSubscription")
'
'menuServerView_NewItem
'
Me.menuServerView_NewItem.Index = 2
resources.ApplyResources(Me.menuServerView_NewItem, "menuServerView_NewItem")
'
'menuServerView_Properties
'
Me.menuServerView_Properties.Index = 3
resources.ApplyResources(Me.menuServerView_Properties, "menuServerView_Properties")
'
'menuServerView_Delete
'
Me.menuServerView_Delete.Index = 4
resources.ApplyResources(Me.menuServerView_Delete, "menuServerView_Delete")
'
'ServerActivate
'
Me.ServerActivate.Index = 5
resources.ApplyResources(Me.ServerActivate, "ServerActivate")
'
'ServerDeactivate
'
Me.ServerDeactivate.Index = 6
resources.ApplyResources(Me.ServerDeactivate, "ServerDeactivate")
'
'ItemViewMenu
'
Me.ItemViewMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuItemView_NewItem, Me.menuItemView_Write, Me.menuItemView_Delete, Me.menuItemView_Properties, Me.AddTagInDralaLio})
'
'menuItemView_NewItem
'
Me.menuItemView_NewItem.Index = 0
resources.ApplyResources(Me.menuItemView_NewItem, "menuItemView_NewItem")
'
'menuItemView_Write
'
Me.menuItemView_Write.Index = 1
resources.ApplyResources(Me.menuItemView_Write, "menuItemView_Write")
'
'menuItemView_Delete
'
Me.menuItemView_Delete.Index = 2
resources.ApplyResources(Me.menuItemView_Delete, "menuItemView_Delete")
'
'menuItemView_Properties
'
Me.menuItemView_Properties.Index = 3
resources.ApplyResources(Me.menuItemView_Properties, "menuItemView_Properties")
'
'AddTagInDralaLio
'
Me.AddTagInDralaLio.Index = 4
resources.ApplyResources(Me.AddTagInDralaLio, "AddTagInDralaLio")
'
'ContextMenuHistrical
'
Me.ContextMenuHistrical.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetHistoricalMultiLine})
Me.ContextMenuHistrical.Name = "ContextMenuHistrical"
resources.ApplyResources(Me.ContextMenuHistrical, "ContextMenuHistrical")
'
'SetHistoricalMultiLine
'
Me.SetHistoricalMultiLine.Name = "SetHistoricalMultiLine"
resources.ApplyResources(Me.SetHistoricalMultiLine, "SetHistoricalMultiLine")
'
'ContextMenuTgType
'
Me.ContextMenuTgType.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TagTypeMultiLineCombo})
Me.ContextMenuTgType.Name = "ContextMenuTgType"
resources.ApplyResources(Me.ContextMenuTgType, "ContextMenuTgType")
'
'TagTypeMultiLineCombo
'
Me.TagTypeMultiLineCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.TagTypeMultiLineCombo.Items.AddRange(New Object() {resources.GetString("TagTypeMultiLineCombo.Items"), resources.GetString("TagTypeMultiLineCombo.Items1"), resources.GetString("TagTypeMultiLineCombo.Items2"), resources.GetString("TagTypeMultiLineCombo.Items3"), resources.GetString("TagTypeMultiLineCombo.Items4"), resources.GetString("TagTypeMultiLineCombo.Items5"), resources.GetString("TagTypeMultiLineCombo.Items6"), resources.GetString("TagTypeMultiLineCombo.Items7")})
Me.TagTypeMultiLineCombo.Name = "TagTypeMultiLineCombo"
resources.ApplyResources(Me.TagTypeMultiLineCombo, "TagTypeMultiLineCombo")
'
'RedundantBackWork
'
Me.RedundantBackWork.WorkerSupportsCancellation = true
'
'ModbusSlaveTimer
'
Me.ModbusSlaveTimer.Interval = 20
'
'Column1
'
resources.ApplyResources(Me.Column1, "Column1")
Me.Column1.Name = "Column1"
Me.Column1.ReadOnly = true
Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
'
'Column5
'
resources.ApplyResources(Me.Column5, "Column5")
Me.Column5.MaxInputLength = 32
Me.Column5.Name = "Column5"
Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
'
'Column8
'
resources.ApplyResources(Me.Column8, "Column8")
Me.Column8.Items.AddRange(New Object() {"Boolean", "Usigned int16", "Signed int16", "Usigned int32", "Signed int32", "Floatpoint", "String", "Date Time"})
Me.Column8.Name = "Column8"
'
'Column4
'
resources.ApplyResources(Me.Column4, "Column4")
Me.Column4.Name = "Column4"
Me.Column4.ReadOnly = true
Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
'
'Historical
'
resources.ApplyResources(Me.Historical, "Historical")
Me.Historical.Name = "Historical"
Me.Historical.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
Me.Historical.Text = ""
'
'Column2
'
resources.ApplyResources(Me.Column2, "Column2")
Me.Column2.Name = "Column2"
Me.Column2.ReadOnly = true
'
'Column3
'
resources.ApplyResources(Me.Column3, "Column3")
Me.Column3.Name = "Column3"
Me.Column3.ReadOnly = true
'
'Column6
'
resources.ApplyResources(Me.Column6, "Column6")
Me.Column6.MaxInputLength = 64
Me.Column6.Name = "Column6"
Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
'
'Tag_Creator
'
resources.ApplyResources(Me, "$this")
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.Controls.Add(Me.StatusStrip1)
Me.Controls.Add(Me.TabControl1)
Me.Name = "Tag_Creator"
Me.SplitContainer2.Panel1.ResumeLayout(false)
Me.SplitContainer2.Panel2.ResumeLayout(false)
Me.SplitContainer2.Panel2.PerformLayout
Me.SplitContainer2.ResumeLayout(false)
CType(Me.DataGridView1,System.ComponentModel.ISupportInitialize).EndInit
Me.ContextMenuStrip1.ResumeLayout(false)
Me.TabControl1.ResumeLayout(false)
Me.TabPage1.ResumeLayout(false)
Me.TabPage3.ResumeLayout(false)
CType(Me.StatusPanel,System.ComponentModel.ISupportInitialize).EndInit
CType(Me.FillPanel,System.ComponentModel.ISupportInitialize).EndInit
CType(Me.ItemCountPanel,System.ComponentModel.ISupportInitialize).EndInit
Me.SplitContainer3.Panel1.ResumeLayout(false)
Me.SplitContainer3.Panel2.ResumeLayout(false)
Me.SplitContainer3.ResumeLayout(false)
Me.SplitContainer4.Panel1.ResumeLayout(false)
Me.SplitContainer4.Panel2.ResumeLayout(false)
Me.SplitContainer4.ResumeLayout(false)
CType(Me.OPC_TO_WIN_Grid,System.ComponentModel.ISupportInitialize).EndInit
Me.TabPage4.ResumeLayout(false)
Me.SplitContainer5.Panel1.ResumeLayout(false)
Me.SplitContainer5.ResumeLayout(false)
Me.TabPage2.ResumeLayout(false)
Me.SplitContainer1.Panel1.ResumeLayout(false)
Me.SplitContainer1.ResumeLayout(false)
Me.TabPage5.ResumeLayout(false)
Me.SplitContainer6.Panel1.ResumeLayout(false)
Me.SplitContainer6.ResumeLayout(false)
Me.TabPage6.ResumeLayout(false)
Me.SplitContainer7.Panel1.ResumeLayout(false)
Me.SplitContainer7.ResumeLayout(false)
Me.TabPage8.ResumeLayout(false)
Me.SplitContainer8.Panel1.ResumeLayout(false)
Me.SplitContainer8.ResumeLayout(false)
Me.TabPage9.ResumeLayout(false)
Me.SplitContainer9.Panel1.ResumeLayout(false)
Me.SplitContainer9.ResumeLayout(false)
Me.TabPage10.ResumeLayout(false)
Me.SplitContainer10.Panel1.ResumeLayout(false)
Me.SplitContainer10.ResumeLayout(false)
Me.StatusStrip1.ResumeLayout(false)
Me.StatusStrip1.PerformLayout
Me.MpiMenu.ResumeLayout(false)
Me.ModbusMenu.ResumeLayout(false)
Me.PpiMenu.ResumeLayout(false)
Me.ModbusSlvMenu.ResumeLayout(false)
Me.ProfinetMenu.ResumeLayout(false)
Me.HostlinkMenu.ResumeLayout(false)
Me.ContextMenuStrip2.ResumeLayout(false)
Me.MewtocolMenu.ResumeLayout(false)
Me.ContextMenuHistrical.ResumeLayout(false)
Me.ContextMenuTgType.ResumeLayout(false)
Me.ResumeLayout(false)
Me.PerformLayout

End Sub
End Class
