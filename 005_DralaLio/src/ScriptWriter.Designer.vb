Partial Class ScriptWriter
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip

    Public Sub New()
        InitializeComponent()
    End Sub

    ' Toolbar (file, test, undo/redo, language, zoom, search, comment/indent), the editor over the
    ' error list on the left, and on the right the cross-reference tree and the tag list with the
    ' run type (RadioButton1 synchronous, RadioButton2 asynchronous).
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.NewScript = New System.Windows.Forms.ToolStripButton() With {.Text = "New", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.OpenScript = New System.Windows.Forms.ToolStripButton() With {.Text = "Open", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.SaveScript = New System.Windows.Forms.ToolStripButton() With {.Text = "Save", .DisplayStyle = ToolStripItemDisplayStyle.Text, .Enabled = False}
        Me.SaveAsScript = New System.Windows.Forms.ToolStripButton() With {.Text = "Save As", .DisplayStyle = ToolStripItemDisplayStyle.Text, .Enabled = False}
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TestButon = New System.Windows.Forms.ToolStripButton() With {.Text = "Test", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.TestRunButon = New System.Windows.Forms.ToolStripButton() With {.Text = "Test Run", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton() With {.Text = "Undo", .DisplayStyle = ToolStripItemDisplayStyle.Text, .Enabled = False}
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton() With {.Text = "Redo", .DisplayStyle = ToolStripItemDisplayStyle.Text, .Enabled = False}
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton() With {.Text = "?", .DisplayStyle = ToolStripItemDisplayStyle.Text, .Visible = False}
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Me.ToolStripComboBox1.Items.AddRange(New Object() {"Visual Basic", "C#"})
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ZoomIn = New System.Windows.Forms.ToolStripButton() With {.Text = "Zoom In", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.ZoomOut = New System.Windows.Forms.ToolStripButton() With {.Text = "Zoom Out", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.SearchText = New System.Windows.Forms.ToolStripTextBox()
        Me.SearchButton = New System.Windows.Forms.ToolStripButton() With {.Text = "Search", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.Comment = New System.Windows.Forms.ToolStripButton() With {.Text = "Comment", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.UnComment = New System.Windows.Forms.ToolStripButton() With {.Text = "Uncomment", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.IndentSelection = New System.Windows.Forms.ToolStripButton() With {.Text = "Indent", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.UnindentSelection = New System.Windows.Forms.ToolStripButton() With {.Text = "Unindent", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar() With {.Visible = False}
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewScript, Me.OpenScript, Me.SaveScript, Me.SaveAsScript, Me.ToolStripSeparator1, Me.TestButon, Me.TestRunButon, Me.ToolStripSeparator2, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripSeparator3, Me.ToolStripComboBox1, Me.ToolStripSeparator4, Me.ZoomIn, Me.ZoomOut, Me.SearchText, Me.SearchButton, Me.ToolStripSeparator5, Me.Comment, Me.UnComment, Me.IndentSelection, Me.UnindentSelection, Me.ToolStripSeparator6, Me.ToolStripProgressBar1})
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.txtSourceCode = New System.Windows.Forms.RichTextBox() With {.Dock = DockStyle.Fill, .AcceptsTab = True, .WordWrap = False, .Font = New Font("Courier New", 10)}
        Me.lvwErrors = New System.Windows.Forms.ListView() With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True}
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader() With {.Text = "Error", .Width = 600}
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader() With {.Text = "Line", .Width = 60}
        Me.lvwErrors.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer() With {.Dock = DockStyle.Fill}
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer() With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal}
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer() With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal}
        Me.TreeView1 = New System.Windows.Forms.TreeView() With {.Dock = DockStyle.Fill}
        Me.Label1 = New System.Windows.Forms.Label() With {.Text = "Tags", .Dock = DockStyle.Top}
        Me.TextBox1 = New System.Windows.Forms.TextBox() With {.Dock = DockStyle.Top}
        Me.ListBox1 = New System.Windows.Forms.ListBox() With {.Dock = DockStyle.Fill, .SelectionMode = SelectionMode.MultiExtended}
        Me.Label2 = New System.Windows.Forms.Label() With {.Text = "Cross reference", .Dock = DockStyle.Top}
        Me.GroupBox1 = New System.Windows.Forms.GroupBox() With {.Text = "Run Type", .Dock = DockStyle.Bottom, .Height = 70}
        Me.RadioButton1 = New System.Windows.Forms.RadioButton() With {.Text = "Synchronous", .Location = New Point(8, 18), .AutoSize = True, .Checked = True}
        Me.RadioButton2 = New System.Windows.Forms.RadioButton() With {.Text = "Asynchronous", .Location = New Point(8, 42), .AutoSize = True}
        Me.GroupBox1.Controls.AddRange(New Control() {Me.RadioButton1, Me.RadioButton2})
        Me.GroupBox2 = New System.Windows.Forms.GroupBox() With {.Dock = DockStyle.Fill}
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddTagInScript = New System.Windows.Forms.ToolStripMenuItem() With {.Text = "Add Tag In Script"}
        Me.ClearSelectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem() With {.Text = "Clear Selection"}
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddTagInScript, Me.ClearSelectionToolStripMenuItem})
        Me.ListBox1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.SplitContainer2.Panel1.Controls.Add(Me.txtSourceCode)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lvwErrors)
        Me.SplitContainer3.Panel1.Controls.Add(Me.TreeView1)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.ListBox1)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.SplitContainer3.Panel2.Controls.Add(Me.GroupBox2)
        Me.SplitContainer3.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer3)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.ClientSize = New System.Drawing.Size(1000, 650)
        Me.SplitContainer1.SplitterDistance = 750
        Me.SplitContainer2.SplitterDistance = 500
        Me.Name = "ScriptWriter"
        Me.Text = "Script Writer"
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
