Partial Public Class RtuSlave
    Inherits System.Windows.Forms.UserControl

    'Layout of the slave: tool strip, station/register-table tree, tag grid, hidden master list, status strip, timers.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.NewButton = New System.Windows.Forms.ToolStripButton()
        Me.OpenButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveAs = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.DisConnect = New System.Windows.Forms.ToolStripButton()
        Me.Connect = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewComboBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.StationToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropertiesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegisterTableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.DeleteToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGridMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Insert = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TagCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Good = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GoodCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Bad = New System.Windows.Forms.ToolStripStatusLabel()
        Me.BadCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ReceiveQuery = New System.Windows.Forms.ToolStripStatusLabel()
        Me.RceiveQuery_Reg = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Poke = New System.Windows.Forms.Timer(Me.components)
        Me.ReStart = New System.Windows.Forms.Timer(Me.components)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.NewButton.Text = "New"
        Me.OpenButton.Text = "Open"
        Me.SaveButton.Text = "Save"
        Me.SaveAs.Text = "Save As"
        Me.DisConnect.Text = "Disconnect"
        Me.DisConnect.Enabled = False
        Me.Connect.Text = "Connect"
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewButton, Me.OpenButton, Me.SaveButton, Me.SaveAs, Me.ToolStripSeparator3, Me.DisConnect, Me.Connect})
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'DataGridView1: Address, Tag Name, Value Type, Value
        '
        Me.Column1.HeaderText = "Adress"
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.HeaderText = "Tag Name"
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.HeaderText = "Value Type"
        Me.Column3.Items.AddRange(New Object() {"Boolean", "Usigned int16", "Signed int16", "Bcd", "Usigned int32", "Signed int32", "Long Bcd", "Floatpoint", "Time Of Day", "Date"})
        Me.Column4.HeaderText = "Value"
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Name = "DataGridView1"
        '
        'DataGridView2: the master list, Table, Address, Tag Name, Value Type, Value
        '
        Me.Column6.HeaderText = "Table"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Adress"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Tag Name"
        Me.DataGridViewComboBoxColumn1.HeaderText = "Value Type"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Value"
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column6, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewComboBoxColumn1, Me.DataGridViewTextBoxColumn3})
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Visible = False
        '
        'SplitContainer1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Name = "TreeView1"
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Panel1.Controls.Add(Me.TreeView1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridView2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridView1)
        Me.SplitContainer1.SplitterDistance = 150
        '
        'ContextMenuStrip2: station and register-table menu of the tree
        '
        Me.AddToolStripMenuItem1.Text = "Add"
        Me.PropertiesToolStripMenuItem1.Text = "Properties"
        Me.DeleteToolStripMenuItem1.Text = "Delete"
        Me.StationToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem1, Me.PropertiesToolStripMenuItem1, Me.DeleteToolStripMenuItem1})
        Me.StationToolStripMenuItem1.Text = "Station"
        Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox1.Items.AddRange(New Object() {"Discrete Output Coils (1-9999)", "Discrete Input Contacts (10001-19999)", "Analog Input Registers (30001-39999)", "Analog Holding Registers (40001-49999)"})
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(250, 23)
        Me.AddToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox1})
        Me.AddToolStripMenuItem2.Text = "Add"
        Me.DeleteToolStripMenuItem2.Text = "Delete"
        Me.RegisterTableToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem2, Me.DeleteToolStripMenuItem2})
        Me.RegisterTableToolStripMenuItem.Text = "Register Table"
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StationToolStripMenuItem1, Me.RegisterTableToolStripMenuItem})
        '
        'DataGridMenu
        '
        Me.Insert.Text = "Insert"
        Me.CutToolStripMenuItem.Text = "Cut"
        Me.CopyToolStripMenuItem.Text = "Copy"
        Me.PasteToolStripMenuItem.Text = "Paste"
        Me.DeleteToolStripMenuItem.Text = "Delete"
        Me.DataGridMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Insert, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.DeleteToolStripMenuItem})
        '
        'StatusStrip1
        '
        Me.ToolStripStatusLabel2.Text = "Tag Count:"
        Me.TagCount.Text = "0"
        Me.Good.Text = "Good:"
        Me.GoodCount.ForeColor = System.Drawing.Color.Green
        Me.GoodCount.Text = "0"
        Me.Bad.Text = "Bad:"
        Me.BadCount.ForeColor = System.Drawing.Color.Crimson
        Me.BadCount.Text = "0"
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.Visible = False
        Me.ReceiveQuery.Text = "Query:"
        Me.RceiveQuery_Reg.Text = " "
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel2, Me.TagCount, Me.Good, Me.GoodCount, Me.Bad, Me.BadCount, Me.ProgressBar1, Me.ReceiveQuery, Me.RceiveQuery_Reg})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'Dialogs and timers
        '
        Me.OpenFileDialog1.Filter = "Rtu Slave files (*.rts)|*.rts"
        Me.SaveFileDialog1.Filter = "Rtu Slave files (*.rts)|*.rts"
        Me.Poke.Interval = 10
        Me.ReStart.Interval = 3000
        '
        'RtuSlave
        '
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "RtuSlave"
        Me.Size = New System.Drawing.Size(587, 366)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
