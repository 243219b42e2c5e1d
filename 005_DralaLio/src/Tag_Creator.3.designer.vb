Partial Class Tag_Creator
    Inherits System.Windows.Forms.Form

    Friend WithEvents SynchronousTagTestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer7 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeView5 As System.Windows.Forms.TreeView
    Friend WithEvents ModbusSlvMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddModbusSlvNet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteModbusSlvNet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer8 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeView6 As System.Windows.Forms.TreeView
    Friend WithEvents ProfinetMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddProfinet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteProfinet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer9 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeView7 As System.Windows.Forms.TreeView
    Friend WithEvents HostlinkMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddHostlink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteHostlink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchText As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RecipeDeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer10 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeView8 As System.Windows.Forms.TreeView
    Friend WithEvents MewtocolMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddMewtocol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteMewtocol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScaleAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScaleRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SQLTagTestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
    Friend WithEvents ServerView As System.Windows.Forms.TreeView
    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents StatusPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents FillPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ItemCountPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ServerViewMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents menuServerView_NewServer As System.Windows.Forms.MenuItem
    Friend WithEvents menuServerView_NewSubscription As System.Windows.Forms.MenuItem
    Friend WithEvents menuServerView_NewItem As System.Windows.Forms.MenuItem
    Friend WithEvents menuServerView_Properties As System.Windows.Forms.MenuItem
    Friend WithEvents menuServerView_Delete As System.Windows.Forms.MenuItem
    Friend WithEvents ItemViewMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents menuItemView_NewItem As System.Windows.Forms.MenuItem
    Friend WithEvents menuItemView_Delete As System.Windows.Forms.MenuItem

End Class
