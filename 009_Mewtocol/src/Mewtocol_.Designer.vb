Partial Class Mewtocol_
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents NameSec As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents BadCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents GoodCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Good As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Bad As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TagCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents QueryBytCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimeOut As System.Windows.Forms.Timer
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents NameAc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CycleAc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CycleSec As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents DeleteGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents Connect As System.Windows.Forms.ToolStripButton
    Friend WithEvents NewButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DisConnect As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents SaveButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveAs As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PropertiesNet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Insert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Group As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Network As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteNet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DEleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Poke As System.Windows.Forms.Timer
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewComboBoxColumn

End Class
