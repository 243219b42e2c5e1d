<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Viewer
    Inherits System.Windows.Forms.UserControl

    'UserControl, bileşen listesini temizlemek için dispose yöntemini geçersiz kılıyor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows Form Tasarımcısı tarafından gerekli
    Private components As System.ComponentModel.IContainer

    'NOT: Aşağıdaki yordam Windows Form Tasarımcısı için gereklidir
    'Windows Form Tasarımcısı kullanılarak değiştirilebilir.  
    'Kod düzenleyicisi kullanılarak değiştirmeyin.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Viewer))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Active = New System.Windows.Forms.ToolStripButton()
        Me.Zoom = New System.Windows.Forms.ToolStripButton()
        Me.Export = New System.Windows.Forms.ToolStripButton()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.VisibleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EventNoAç = New System.Windows.Forms.ToolStripMenuItem()
        Me.EventNoVisSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.DateTimeAç = New System.Windows.Forms.ToolStripMenuItem()
        Me.DateTimeVisSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.UserAç = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserVisSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ParentAç = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParentVisSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ChildAç = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChildVisSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.InfoAç = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoVisSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ValueAc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ValueVisSec = New System.Windows.Forms.ToolStripComboBox()
        Me.OperatorMessageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpMsgVisSec = New System.Windows.Forms.ToolStripComboBox()
        Me.TimeFormatAç = New System.Windows.Forms.ToolStripMenuItem()
        Me.DateTimeSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ColumnNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EventNoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameEventNo = New System.Windows.Forms.ToolStripTextBox()
        Me.DateTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameDateTime = New System.Windows.Forms.ToolStripTextBox()
        Me.RenameUserNameSec = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameUserName = New System.Windows.Forms.ToolStripTextBox()
        Me.RenameParentSec = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameParent = New System.Windows.Forms.ToolStripTextBox()
        Me.RenameChildSec = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameChild = New System.Windows.Forms.ToolStripTextBox()
        Me.RenameInfoSec = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameInfo = New System.Windows.Forms.ToolStripTextBox()
        Me.RenameValueSec = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameValue = New System.Windows.Forms.ToolStripTextBox()
        Me.RenameOperatorMessage = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameOpMsg = New System.Windows.Forms.ToolStripTextBox()
        Me.FontSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontSizeCombo = New System.Windows.Forms.ToolStripComboBox()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.VisibleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomAc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomSec = New System.Windows.Forms.ToolStripComboBox()
        Me.ActiveAc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActiveSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ExcelAc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcelSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomAlignAc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomAlignSec = New System.Windows.Forms.ToolStripComboBox()
        Me.ActiveAlignAc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActiveAlgSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ExcelAlignAc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcelAlgSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripPropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDockSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.BackColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackcolorSeç = New System.Windows.Forms.ToolStripTextBox()
        Me.DefaultSeç = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonSizeSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker3 = New System.ComponentModel.BackgroundWorker()
        Me.RemoteRefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker4 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker5 = New System.ComponentModel.BackgroundWorker()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Active, Me.Zoom, Me.Export})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(745, 39)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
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
        'Zoom
        '
        Me.Zoom.ForeColor = System.Drawing.Color.Red
        Me.Zoom.Image = CType(resources.GetObject("Zoom.Image"), System.Drawing.Image)
        Me.Zoom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Zoom.Name = "Zoom"
        Me.Zoom.Size = New System.Drawing.Size(36, 36)
        Me.Zoom.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Zoom.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.Zoom.ToolTipText = "Zoom"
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
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VisibleToolStripMenuItem, Me.TimeFormatAç, Me.ColumnNameToolStripMenuItem, Me.FontSizeToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(170, 92)
        '
        'VisibleToolStripMenuItem
        '
        Me.VisibleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EventNoAç, Me.DateTimeAç, Me.UserAç, Me.ParentAç, Me.ChildAç, Me.InfoAç, Me.ValueAc, Me.OperatorMessageToolStripMenuItem})
        Me.VisibleToolStripMenuItem.Name = "VisibleToolStripMenuItem"
        Me.VisibleToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.VisibleToolStripMenuItem.Text = "Visible"
        '
        'EventNoAç
        '
        Me.EventNoAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EventNoVisSeç})
        Me.EventNoAç.Name = "EventNoAç"
        Me.EventNoAç.Size = New System.Drawing.Size(170, 22)
        Me.EventNoAç.Text = "Event No"
        '
        'EventNoVisSeç
        '
        Me.EventNoVisSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EventNoVisSeç.Items.AddRange(New Object() {"False", "True"})
        Me.EventNoVisSeç.Name = "EventNoVisSeç"
        Me.EventNoVisSeç.Size = New System.Drawing.Size(121, 23)
        Me.EventNoVisSeç.ToolTipText = "Alarm No Visible"
        '
        'DateTimeAç
        '
        Me.DateTimeAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateTimeVisSeç})
        Me.DateTimeAç.Name = "DateTimeAç"
        Me.DateTimeAç.Size = New System.Drawing.Size(170, 22)
        Me.DateTimeAç.Text = "Date Time"
        '
        'DateTimeVisSeç
        '
        Me.DateTimeVisSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DateTimeVisSeç.Items.AddRange(New Object() {"False", "True"})
        Me.DateTimeVisSeç.Name = "DateTimeVisSeç"
        Me.DateTimeVisSeç.Size = New System.Drawing.Size(121, 23)
        Me.DateTimeVisSeç.ToolTipText = "Value Visible"
        '
        'UserAç
        '
        Me.UserAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UserVisSeç})
        Me.UserAç.Name = "UserAç"
        Me.UserAç.Size = New System.Drawing.Size(170, 22)
        Me.UserAç.Text = "User"
        '
        'UserVisSeç
        '
        Me.UserVisSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UserVisSeç.Items.AddRange(New Object() {"False", "True"})
        Me.UserVisSeç.Name = "UserVisSeç"
        Me.UserVisSeç.Size = New System.Drawing.Size(121, 23)
        Me.UserVisSeç.ToolTipText = "Set Value Visible"
        '
        'ParentAç
        '
        Me.ParentAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ParentVisSeç})
        Me.ParentAç.Name = "ParentAç"
        Me.ParentAç.Size = New System.Drawing.Size(170, 22)
        Me.ParentAç.Text = "Parent"
        '
        'ParentVisSeç
        '
        Me.ParentVisSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ParentVisSeç.Items.AddRange(New Object() {"False", "True"})
        Me.ParentVisSeç.Name = "ParentVisSeç"
        Me.ParentVisSeç.Size = New System.Drawing.Size(121, 23)
        Me.ParentVisSeç.ToolTipText = "Start Time Visible"
        '
        'ChildAç
        '
        Me.ChildAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChildVisSeç})
        Me.ChildAç.Name = "ChildAç"
        Me.ChildAç.Size = New System.Drawing.Size(170, 22)
        Me.ChildAç.Text = "Child"
        '
        'ChildVisSeç
        '
        Me.ChildVisSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ChildVisSeç.Items.AddRange(New Object() {"False", "True"})
        Me.ChildVisSeç.Name = "ChildVisSeç"
        Me.ChildVisSeç.Size = New System.Drawing.Size(121, 23)
        Me.ChildVisSeç.ToolTipText = "End Time Visible"
        '
        'InfoAç
        '
        Me.InfoAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InfoVisSeç})
        Me.InfoAç.Name = "InfoAç"
        Me.InfoAç.Size = New System.Drawing.Size(170, 22)
        Me.InfoAç.Text = "Info"
        '
        'InfoVisSeç
        '
        Me.InfoVisSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.InfoVisSeç.Items.AddRange(New Object() {"False", "True"})
        Me.InfoVisSeç.Name = "InfoVisSeç"
        Me.InfoVisSeç.Size = New System.Drawing.Size(121, 23)
        Me.InfoVisSeç.ToolTipText = "Acknowledge Visible"
        '
        'ValueAc
        '
        Me.ValueAc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ValueVisSec})
        Me.ValueAc.Name = "ValueAc"
        Me.ValueAc.Size = New System.Drawing.Size(170, 22)
        Me.ValueAc.Text = "Value"
        '
        'ValueVisSec
        '
        Me.ValueVisSec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ValueVisSec.Items.AddRange(New Object() {"False", "True"})
        Me.ValueVisSec.Name = "ValueVisSec"
        Me.ValueVisSec.Size = New System.Drawing.Size(121, 23)
        '
        'OperatorMessageToolStripMenuItem
        '
        Me.OperatorMessageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpMsgVisSec})
        Me.OperatorMessageToolStripMenuItem.Name = "OperatorMessageToolStripMenuItem"
        Me.OperatorMessageToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.OperatorMessageToolStripMenuItem.Text = "Operator Message"
        '
        'OpMsgVisSec
        '
        Me.OpMsgVisSec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OpMsgVisSec.Items.AddRange(New Object() {"False", "True"})
        Me.OpMsgVisSec.Name = "OpMsgVisSec"
        Me.OpMsgVisSec.Size = New System.Drawing.Size(121, 23)
        '
        'TimeFormatAç
        '
        Me.TimeFormatAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateTimeSeç})
        Me.TimeFormatAç.Name = "TimeFormatAç"
        Me.TimeFormatAç.Size = New System.Drawing.Size(169, 22)
        Me.TimeFormatAç.Text = "Date Time Format"
        '
        'DateTimeSeç
        '
        Me.DateTimeSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DateTimeSeç.Items.AddRange(New Object() {"Short Time", "Long Time", "Date", "Date Time", "Full Date Time"})
        Me.DateTimeSeç.Name = "DateTimeSeç"
        Me.DateTimeSeç.Size = New System.Drawing.Size(121, 23)
        Me.DateTimeSeç.ToolTipText = "End Date Time Format"
        '
        'ColumnNameToolStripMenuItem
        '
        Me.ColumnNameToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EventNoToolStripMenuItem, Me.DateTimeToolStripMenuItem, Me.RenameUserNameSec, Me.RenameParentSec, Me.RenameChildSec, Me.RenameInfoSec, Me.RenameValueSec, Me.RenameOperatorMessage})
        Me.ColumnNameToolStripMenuItem.Name = "ColumnNameToolStripMenuItem"
        Me.ColumnNameToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.ColumnNameToolStripMenuItem.Text = "Column Name"
        '
        'EventNoToolStripMenuItem
        '
        Me.EventNoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameEventNo})
        Me.EventNoToolStripMenuItem.Name = "EventNoToolStripMenuItem"
        Me.EventNoToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.EventNoToolStripMenuItem.Text = "Event No"
        '
        'RenameEventNo
        '
        Me.RenameEventNo.Name = "RenameEventNo"
        Me.RenameEventNo.Size = New System.Drawing.Size(100, 23)
        '
        'DateTimeToolStripMenuItem
        '
        Me.DateTimeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameDateTime})
        Me.DateTimeToolStripMenuItem.Name = "DateTimeToolStripMenuItem"
        Me.DateTimeToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.DateTimeToolStripMenuItem.Text = "Date Time"
        '
        'RenameDateTime
        '
        Me.RenameDateTime.Name = "RenameDateTime"
        Me.RenameDateTime.Size = New System.Drawing.Size(100, 23)
        '
        'RenameUserNameSec
        '
        Me.RenameUserNameSec.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameUserName})
        Me.RenameUserNameSec.Name = "RenameUserNameSec"
        Me.RenameUserNameSec.Size = New System.Drawing.Size(170, 22)
        Me.RenameUserNameSec.Text = "User Name"
        '
        'RenameUserName
        '
        Me.RenameUserName.Name = "RenameUserName"
        Me.RenameUserName.Size = New System.Drawing.Size(100, 23)
        '
        'RenameParentSec
        '
        Me.RenameParentSec.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameParent})
        Me.RenameParentSec.Name = "RenameParentSec"
        Me.RenameParentSec.Size = New System.Drawing.Size(170, 22)
        Me.RenameParentSec.Text = "Parent"
        '
        'RenameParent
        '
        Me.RenameParent.Name = "RenameParent"
        Me.RenameParent.Size = New System.Drawing.Size(100, 23)
        '
        'RenameChildSec
        '
        Me.RenameChildSec.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameChild})
        Me.RenameChildSec.Name = "RenameChildSec"
        Me.RenameChildSec.Size = New System.Drawing.Size(170, 22)
        Me.RenameChildSec.Text = "Child"
        '
        'RenameChild
        '
        Me.RenameChild.Name = "RenameChild"
        Me.RenameChild.Size = New System.Drawing.Size(100, 23)
        '
        'RenameInfoSec
        '
        Me.RenameInfoSec.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameInfo})
        Me.RenameInfoSec.Name = "RenameInfoSec"
        Me.RenameInfoSec.Size = New System.Drawing.Size(170, 22)
        Me.RenameInfoSec.Text = "Info"
        '
        'RenameInfo
        '
        Me.RenameInfo.Name = "RenameInfo"
        Me.RenameInfo.Size = New System.Drawing.Size(100, 23)
        '
        'RenameValueSec
        '
        Me.RenameValueSec.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameValue})
        Me.RenameValueSec.Name = "RenameValueSec"
        Me.RenameValueSec.Size = New System.Drawing.Size(170, 22)
        Me.RenameValueSec.Text = "Value"
        '
        'RenameValue
        '
        Me.RenameValue.Name = "RenameValue"
        Me.RenameValue.Size = New System.Drawing.Size(100, 23)
        '
        'RenameOperatorMessage
        '
        Me.RenameOperatorMessage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameOpMsg})
        Me.RenameOperatorMessage.Name = "RenameOperatorMessage"
        Me.RenameOperatorMessage.Size = New System.Drawing.Size(170, 22)
        Me.RenameOperatorMessage.Text = "Operator Message"
        '
        'RenameOpMsg
        '
        Me.RenameOpMsg.Name = "RenameOpMsg"
        Me.RenameOpMsg.Size = New System.Drawing.Size(100, 23)
        '
        'FontSizeToolStripMenuItem
        '
        Me.FontSizeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FontSizeCombo})
        Me.FontSizeToolStripMenuItem.Name = "FontSizeToolStripMenuItem"
        Me.FontSizeToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.FontSizeToolStripMenuItem.Text = "Font Size"
        '
        'FontSizeCombo
        '
        Me.FontSizeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontSizeCombo.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14", "16", "18", "20", "22", "24", "26", "28", "36", "48", "72"})
        Me.FontSizeCombo.Name = "FontSizeCombo"
        Me.FontSizeCombo.Size = New System.Drawing.Size(121, 23)
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VisibleToolStripMenuItem1, Me.ToolStripMenuItem1, Me.ToolStripPropertiesToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(181, 70)
        '
        'VisibleToolStripMenuItem1
        '
        Me.VisibleToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomAc, Me.ActiveAc, Me.ExcelAc})
        Me.VisibleToolStripMenuItem1.Name = "VisibleToolStripMenuItem1"
        Me.VisibleToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.VisibleToolStripMenuItem1.Text = "Visible"
        '
        'ZoomAc
        '
        Me.ZoomAc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomSec})
        Me.ZoomAc.Name = "ZoomAc"
        Me.ZoomAc.Size = New System.Drawing.Size(107, 22)
        Me.ZoomAc.Text = "Zoom"
        '
        'ZoomSec
        '
        Me.ZoomSec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ZoomSec.Items.AddRange(New Object() {"False", "True"})
        Me.ZoomSec.Name = "ZoomSec"
        Me.ZoomSec.Size = New System.Drawing.Size(121, 23)
        '
        'ActiveAc
        '
        Me.ActiveAc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActiveSeç})
        Me.ActiveAc.Name = "ActiveAc"
        Me.ActiveAc.Size = New System.Drawing.Size(107, 22)
        Me.ActiveAc.Text = "Active"
        '
        'ActiveSeç
        '
        Me.ActiveSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ActiveSeç.Items.AddRange(New Object() {"False", "True"})
        Me.ActiveSeç.Name = "ActiveSeç"
        Me.ActiveSeç.Size = New System.Drawing.Size(121, 23)
        Me.ActiveSeç.ToolTipText = "Active Button Visible"
        '
        'ExcelAc
        '
        Me.ExcelAc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExcelSeç})
        Me.ExcelAc.Name = "ExcelAc"
        Me.ExcelAc.Size = New System.Drawing.Size(107, 22)
        Me.ExcelAc.Text = "Excel"
        '
        'ExcelSeç
        '
        Me.ExcelSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ExcelSeç.Items.AddRange(New Object() {"False", "True"})
        Me.ExcelSeç.Name = "ExcelSeç"
        Me.ExcelSeç.Size = New System.Drawing.Size(121, 23)
        Me.ExcelSeç.ToolTipText = "Excel Button Visible"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomAlignAc, Me.ActiveAlignAc, Me.ExcelAlignAc})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripMenuItem1.Text = "Aligment"
        '
        'ZoomAlignAc
        '
        Me.ZoomAlignAc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomAlignSec})
        Me.ZoomAlignAc.Name = "ZoomAlignAc"
        Me.ZoomAlignAc.Size = New System.Drawing.Size(107, 22)
        Me.ZoomAlignAc.Text = "Zoom"
        '
        'ZoomAlignSec
        '
        Me.ZoomAlignSec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ZoomAlignSec.Items.AddRange(New Object() {"Left", "Right"})
        Me.ZoomAlignSec.Name = "ZoomAlignSec"
        Me.ZoomAlignSec.Size = New System.Drawing.Size(121, 23)
        '
        'ActiveAlignAc
        '
        Me.ActiveAlignAc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActiveAlgSeç})
        Me.ActiveAlignAc.Name = "ActiveAlignAc"
        Me.ActiveAlignAc.Size = New System.Drawing.Size(107, 22)
        Me.ActiveAlignAc.Text = "Active"
        '
        'ActiveAlgSeç
        '
        Me.ActiveAlgSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ActiveAlgSeç.Items.AddRange(New Object() {"Left", "Right"})
        Me.ActiveAlgSeç.Name = "ActiveAlgSeç"
        Me.ActiveAlgSeç.Size = New System.Drawing.Size(121, 23)
        Me.ActiveAlgSeç.ToolTipText = "Active Button Aligment"
        '
        'ExcelAlignAc
        '
        Me.ExcelAlignAc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExcelAlgSeç})
        Me.ExcelAlignAc.Name = "ExcelAlignAc"
        Me.ExcelAlignAc.Size = New System.Drawing.Size(107, 22)
        Me.ExcelAlignAc.Text = "Excel"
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
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.Column1})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 39)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(745, 361)
        Me.DataGridView1.TabIndex = 7
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Event No"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 80
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Date Time"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "User Name"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Parent"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Child"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Info"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Value"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column1
        '
        Me.Column1.HeaderText = "Operator Message"
        Me.Column1.MaxInputLength = 256
        Me.Column1.Name = "Column1"
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 150
        '
        'BackgroundWorker2
        '
        Me.BackgroundWorker2.WorkerSupportsCancellation = True
        '
        'BackgroundWorker3
        '
        Me.BackgroundWorker3.WorkerSupportsCancellation = True
        '
        'BackgroundWorker4
        '
        Me.BackgroundWorker4.WorkerSupportsCancellation = True
        '
        'BackgroundWorker5
        '
        Me.BackgroundWorker5.WorkerSupportsCancellation = True
        '
        'Viewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "Viewer"
        Me.Size = New System.Drawing.Size(745, 400)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Active As System.Windows.Forms.ToolStripButton
    Friend WithEvents Zoom As System.Windows.Forms.ToolStripButton
    Friend WithEvents Export As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents VisibleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EventNoAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EventNoVisSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents DateTimeAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateTimeVisSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents UserAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UserVisSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ParentAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParentVisSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ChildAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChildVisSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents InfoAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoVisSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TimeFormatAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateTimeSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ValueAc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValueVisSec As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents VisibleToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomAc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomSec As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ActiveAc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActiveSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ExcelAc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcelSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomAlignAc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomAlignSec As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ActiveAlignAc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActiveAlgSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ExcelAlignAc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcelAlgSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripPropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDockSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents BackColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackcolorSeç As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents DefaultSeç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonSizeSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker3 As System.ComponentModel.BackgroundWorker
    Friend WithEvents RemoteRefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents BackgroundWorker4 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker5 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ColumnNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EventNoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameEventNo As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents DateTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameDateTime As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents RenameUserNameSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameParentSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameChildSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameInfoSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameValueSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameUserName As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents RenameParent As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents RenameChild As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents RenameInfo As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents RenameValue As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents FontSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontSizeCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents OperatorMessageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpMsgVisSec As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents RenameOperatorMessage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameOpMsg As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
