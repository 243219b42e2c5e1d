Partial Class AlarmView
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Acknowledge As System.Windows.Forms.ToolStripButton
    Friend WithEvents AcknowledgeAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Active As System.Windows.Forms.ToolStripButton
    Friend WithEvents Historical As System.Windows.Forms.ToolStripButton
    Friend WithEvents Export As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents VisibleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlarmNoAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlarmNoVisSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ValueAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValueVisSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SetValueAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetValVisSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents StartTimeAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartTimeVisSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents EndTimeAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EndTimeVisSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents AckAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AckSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TimeFormatAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartTimeFormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartTimeForSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents EndTimeFormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EndDateTimeSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents VisibleToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PriorityNoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AcknowledgeBAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllAcknowledgeBAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistoricalButtonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActiveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents PriorityBSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents AcknowledgeBSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents AllAcknowledgeBSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents HistoricalSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ActiveBSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ExcelBSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents Separator1ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Seperator_1Seç As ToolStripComboBox
End Class
