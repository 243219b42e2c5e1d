<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecipeView
	Inherits System.Windows.Forms.UserControl

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RecipeView))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.Kategori = New System.Windows.Forms.ToolStripComboBox
        Me.RecipeSelect = New System.Windows.Forms.ToolStripComboBox
        Me.Load = New System.Windows.Forms.ToolStripButton
        Me.Upload = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.Save = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.SaveAs = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.Excel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.Delete = New System.Windows.Forms.ToolStripButton
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.VisibleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AlarmNoAç = New System.Windows.Forms.ToolStripMenuItem
        Me.TagNameVisSeç = New System.Windows.Forms.ToolStripComboBox
        Me.ValueTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TagTypeVisSeç = New System.Windows.Forms.ToolStripComboBox
        Me.InfoTextAç = New System.Windows.Forms.ToolStripMenuItem
        Me.InfoVisSeç = New System.Windows.Forms.ToolStripComboBox
        Me.SetValueAç = New System.Windows.Forms.ToolStripMenuItem
        Me.RecipeValVisSeç = New System.Windows.Forms.ToolStripComboBox
        Me.StartTimeAç = New System.Windows.Forms.ToolStripMenuItem
        Me.ActualValVisSeç = New System.Windows.Forms.ToolStripComboBox
        Me.TagToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddTagSeç = New System.Windows.Forms.ToolStripComboBox
        Me.RenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TagNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RenameTagName = New System.Windows.Forms.ToolStripTextBox
        Me.ValueTypeToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.RenameValueType = New System.Windows.Forms.ToolStripTextBox
        Me.InfoTextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RenameInfoText = New System.Windows.Forms.ToolStripTextBox
        Me.RecipeValueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RenameRecipeValue = New System.Windows.Forms.ToolStripTextBox
        Me.ActulaValueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RenameActualValue = New System.Windows.Forms.ToolStripTextBox
        Me.FontSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FontSizeCombo = New System.Windows.Forms.ToolStripComboBox
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.CategoryToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CategoryEnSeç = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadEnSeç = New System.Windows.Forms.ToolStripComboBox
        Me.UploadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpLoadEnSeç = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveEnSeç = New System.Windows.Forms.ToolStripComboBox
        Me.SaveAsEnAç = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsEnSeç = New System.Windows.Forms.ToolStripComboBox
        Me.DeleteenbAç = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteEnSeç = New System.Windows.Forms.ToolStripComboBox
        Me.VisibleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CategorySelectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CatSelComSeç = New System.Windows.Forms.ToolStripComboBox
        Me.RecipeBVisAç = New System.Windows.Forms.ToolStripMenuItem
        Me.RecSelComSeç = New System.Windows.Forms.ToolStripComboBox
        Me.LoadBVisAç = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadBSeç = New System.Windows.Forms.ToolStripComboBox
        Me.UpLoadToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.UpLoadBSeç = New System.Windows.Forms.ToolStripComboBox
        Me.Separator1VisAç = New System.Windows.Forms.ToolStripMenuItem
        Me.Seperator_1Seç = New System.Windows.Forms.ToolStripComboBox
        Me.SaveBVisAç = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveBSeç = New System.Windows.Forms.ToolStripComboBox
        Me.Separator2VisAç = New System.Windows.Forms.ToolStripMenuItem
        Me.Seperator_2Seç = New System.Windows.Forms.ToolStripComboBox
        Me.SaveAsVisAç = New System.Windows.Forms.ToolStripMenuItem
        Me.SAveAsBSeç = New System.Windows.Forms.ToolStripComboBox
        Me.Separator3VisAç = New System.Windows.Forms.ToolStripMenuItem
        Me.Seperator_3Seç = New System.Windows.Forms.ToolStripComboBox
        Me.DeleteVisAç = New System.Windows.Forms.ToolStripMenuItem
        Me.DEleteBSeç = New System.Windows.Forms.ToolStripComboBox
        Me.Separator4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Seperator_4Seç = New System.Windows.Forms.ToolStripComboBox
        Me.ExcelAç = New System.Windows.Forms.ToolStripMenuItem
        Me.Excel_3Seç = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CategorySelectToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CatSelAlgSeç = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.RecSelAlgSeç = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadAlgSeç = New System.Windows.Forms.ToolStripComboBox
        Me.UpLoadToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.UpLoadAlgSeç = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.SeparatorAlgSeç1 = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.SAveAlgSeç = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.SeparatorAlgSeç2 = New System.Windows.Forms.ToolStripComboBox
        Me.HistAlgAç = New System.Windows.Forms.ToolStripMenuItem
        Me.SAveAsAlgSeç = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem
        Me.SeparatorAlgSeç3 = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteAlgSeç = New System.Windows.Forms.ToolStripComboBox
        Me.Separetor4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SeparatorAlgSeç4 = New System.Windows.Forms.ToolStripComboBox
        Me.ExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExcelAlgSeç = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripPropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripDockSeç = New System.Windows.Forms.ToolStripComboBox
        Me.BackColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BackcolorSeç = New System.Windows.Forms.ToolStripTextBox
        Me.DefaultSeç = New System.Windows.Forms.ToolStripMenuItem
        Me.ButtonSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ButtonSizeSeç = New System.Windows.Forms.ToolStripComboBox
        Me.CategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddKategori = New System.Windows.Forms.ToolStripTextBox
        Me.Deletekategori = New System.Windows.Forms.ToolStripMenuItem
        Me.FixCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FixKatogoriSeç = New System.Windows.Forms.ToolStripComboBox
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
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
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Kategori, Me.RecipeSelect, Me.Load, Me.Upload, Me.ToolStripSeparator1, Me.Save, Me.ToolStripSeparator2, Me.SaveAs, Me.ToolStripSeparator3, Me.Excel, Me.ToolStripSeparator4, Me.Delete})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(635, 39)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'Kategori
        '
        Me.Kategori.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Kategori.DropDownWidth = 300
        Me.Kategori.Name = "Kategori"
        Me.Kategori.Size = New System.Drawing.Size(121, 39)
        Me.Kategori.ToolTipText = "Selection Category"
        '
        'RecipeSelect
        '
        Me.RecipeSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RecipeSelect.DropDownWidth = 300
        Me.RecipeSelect.Name = "RecipeSelect"
        Me.RecipeSelect.Size = New System.Drawing.Size(121, 39)
        Me.RecipeSelect.ToolTipText = "Selection Recipe"
        '
        'Load
        '
        Me.Load.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Load.Image = CType(resources.GetObject("Load.Image"), System.Drawing.Image)
        Me.Load.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Load.Name = "Load"
        Me.Load.Size = New System.Drawing.Size(36, 36)
        Me.Load.Text = "Load"
        '
        'Upload
        '
        Me.Upload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Upload.Image = CType(resources.GetObject("Upload.Image"), System.Drawing.Image)
        Me.Upload.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Upload.Name = "Upload"
        Me.Upload.Size = New System.Drawing.Size(36, 36)
        Me.Upload.Text = "UpLoad"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'Save
        '
        Me.Save.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Save.Image = CType(resources.GetObject("Save.Image"), System.Drawing.Image)
        Me.Save.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Save.Name = "Save"
        Me.Save.Size = New System.Drawing.Size(36, 36)
        Me.Save.Text = "Save"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'SaveAs
        '
        Me.SaveAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveAs.Image = CType(resources.GetObject("SaveAs.Image"), System.Drawing.Image)
        Me.SaveAs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveAs.Name = "SaveAs"
        Me.SaveAs.Size = New System.Drawing.Size(36, 36)
        Me.SaveAs.Text = "Save As"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'Excel
        '
        Me.Excel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Excel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Excel.Image = CType(resources.GetObject("Excel.Image"), System.Drawing.Image)
        Me.Excel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Excel.Name = "Excel"
        Me.Excel.Size = New System.Drawing.Size(36, 36)
        Me.Excel.Text = "Export to Excel"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 39)
        '
        'Delete
        '
        Me.Delete.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Delete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Delete.Image = CType(resources.GetObject("Delete.Image"), System.Drawing.Image)
        Me.Delete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Delete.Name = "Delete"
        Me.Delete.Size = New System.Drawing.Size(36, 36)
        Me.Delete.Text = "Delete"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column5, Me.Column2, Me.Column3, Me.Column4})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 39)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(635, 274)
        Me.DataGridView1.TabIndex = 1
        '
        'Column1
        '
        Me.Column1.HeaderText = "Tag Name"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column5
        '
        Me.Column5.HeaderText = "Value Type"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        Me.Column2.HeaderText = "Info Text"
        Me.Column2.Name = "Column2"
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column3
        '
        Me.Column3.HeaderText = "Recipe Value"
        Me.Column3.Name = "Column3"
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column4
        '
        Me.Column4.HeaderText = "Actual Value"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VisibleToolStripMenuItem, Me.TagToolStripMenuItem, Me.RenameToolStripMenuItem, Me.FontSizeToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(153, 92)
        '
        'VisibleToolStripMenuItem
        '
        Me.VisibleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlarmNoAç, Me.ValueTypeToolStripMenuItem, Me.InfoTextAç, Me.SetValueAç, Me.StartTimeAç})
        Me.VisibleToolStripMenuItem.Name = "VisibleToolStripMenuItem"
        Me.VisibleToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.VisibleToolStripMenuItem.Text = "Visible"
        '
        'AlarmNoAç
        '
        Me.AlarmNoAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TagNameVisSeç})
        Me.AlarmNoAç.Name = "AlarmNoAç"
        Me.AlarmNoAç.Size = New System.Drawing.Size(141, 22)
        Me.AlarmNoAç.Text = "Tag Name"
        '
        'TagNameVisSeç
        '
        Me.TagNameVisSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TagNameVisSeç.Items.AddRange(New Object() {"False", "True"})
        Me.TagNameVisSeç.Name = "TagNameVisSeç"
        Me.TagNameVisSeç.Size = New System.Drawing.Size(121, 23)
        Me.TagNameVisSeç.ToolTipText = "Tag Name Visible"
        '
        'ValueTypeToolStripMenuItem
        '
        Me.ValueTypeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TagTypeVisSeç})
        Me.ValueTypeToolStripMenuItem.Name = "ValueTypeToolStripMenuItem"
        Me.ValueTypeToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.ValueTypeToolStripMenuItem.Text = "Value Type"
        '
        'TagTypeVisSeç
        '
        Me.TagTypeVisSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TagTypeVisSeç.Items.AddRange(New Object() {"False", "True"})
        Me.TagTypeVisSeç.Name = "TagTypeVisSeç"
        Me.TagTypeVisSeç.Size = New System.Drawing.Size(121, 23)
        Me.TagTypeVisSeç.ToolTipText = "Value Type Visible"
        '
        'InfoTextAç
        '
        Me.InfoTextAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InfoVisSeç})
        Me.InfoTextAç.Name = "InfoTextAç"
        Me.InfoTextAç.Size = New System.Drawing.Size(141, 22)
        Me.InfoTextAç.Text = "Info Text"
        '
        'InfoVisSeç
        '
        Me.InfoVisSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.InfoVisSeç.Items.AddRange(New Object() {"False", "True"})
        Me.InfoVisSeç.Name = "InfoVisSeç"
        Me.InfoVisSeç.Size = New System.Drawing.Size(121, 23)
        Me.InfoVisSeç.ToolTipText = "Info Text Visible"
        '
        'SetValueAç
        '
        Me.SetValueAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RecipeValVisSeç})
        Me.SetValueAç.Name = "SetValueAç"
        Me.SetValueAç.Size = New System.Drawing.Size(141, 22)
        Me.SetValueAç.Text = "Recipe Value"
        '
        'RecipeValVisSeç
        '
        Me.RecipeValVisSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RecipeValVisSeç.Items.AddRange(New Object() {"False", "True"})
        Me.RecipeValVisSeç.Name = "RecipeValVisSeç"
        Me.RecipeValVisSeç.Size = New System.Drawing.Size(121, 23)
        Me.RecipeValVisSeç.ToolTipText = "Recipe Value Visible"
        '
        'StartTimeAç
        '
        Me.StartTimeAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActualValVisSeç})
        Me.StartTimeAç.Name = "StartTimeAç"
        Me.StartTimeAç.Size = New System.Drawing.Size(141, 22)
        Me.StartTimeAç.Text = "Actual Value"
        '
        'ActualValVisSeç
        '
        Me.ActualValVisSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ActualValVisSeç.Items.AddRange(New Object() {"False", "True"})
        Me.ActualValVisSeç.Name = "ActualValVisSeç"
        Me.ActualValVisSeç.Size = New System.Drawing.Size(121, 23)
        Me.ActualValVisSeç.ToolTipText = "Actual Value Visible"
        '
        'TagToolStripMenuItem
        '
        Me.TagToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddTagSeç})
        Me.TagToolStripMenuItem.Name = "TagToolStripMenuItem"
        Me.TagToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.TagToolStripMenuItem.Text = "Add Tag"
        '
        'AddTagSeç
        '
        Me.AddTagSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AddTagSeç.Name = "AddTagSeç"
        Me.AddTagSeç.Size = New System.Drawing.Size(121, 23)
        '
        'RenameToolStripMenuItem
        '
        Me.RenameToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TagNameToolStripMenuItem, Me.ValueTypeToolStripMenuItem1, Me.InfoTextToolStripMenuItem, Me.RecipeValueToolStripMenuItem, Me.ActulaValueToolStripMenuItem})
        Me.RenameToolStripMenuItem.Name = "RenameToolStripMenuItem"
        Me.RenameToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.RenameToolStripMenuItem.Text = "Column Name"
        '
        'TagNameToolStripMenuItem
        '
        Me.TagNameToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameTagName})
        Me.TagNameToolStripMenuItem.Name = "TagNameToolStripMenuItem"
        Me.TagNameToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.TagNameToolStripMenuItem.Text = "Tag Name"
        '
        'RenameTagName
        '
        Me.RenameTagName.Name = "RenameTagName"
        Me.RenameTagName.Size = New System.Drawing.Size(100, 23)
        '
        'ValueTypeToolStripMenuItem1
        '
        Me.ValueTypeToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameValueType})
        Me.ValueTypeToolStripMenuItem1.Name = "ValueTypeToolStripMenuItem1"
        Me.ValueTypeToolStripMenuItem1.Size = New System.Drawing.Size(141, 22)
        Me.ValueTypeToolStripMenuItem1.Text = "Value Type"
        '
        'RenameValueType
        '
        Me.RenameValueType.Name = "RenameValueType"
        Me.RenameValueType.Size = New System.Drawing.Size(100, 23)
        '
        'InfoTextToolStripMenuItem
        '
        Me.InfoTextToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameInfoText})
        Me.InfoTextToolStripMenuItem.Name = "InfoTextToolStripMenuItem"
        Me.InfoTextToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.InfoTextToolStripMenuItem.Text = "Info Text"
        '
        'RenameInfoText
        '
        Me.RenameInfoText.Name = "RenameInfoText"
        Me.RenameInfoText.Size = New System.Drawing.Size(100, 23)
        '
        'RecipeValueToolStripMenuItem
        '
        Me.RecipeValueToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameRecipeValue})
        Me.RecipeValueToolStripMenuItem.Name = "RecipeValueToolStripMenuItem"
        Me.RecipeValueToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.RecipeValueToolStripMenuItem.Text = "Recipe Value"
        '
        'RenameRecipeValue
        '
        Me.RenameRecipeValue.Name = "RenameRecipeValue"
        Me.RenameRecipeValue.Size = New System.Drawing.Size(100, 23)
        '
        'ActulaValueToolStripMenuItem
        '
        Me.ActulaValueToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameActualValue})
        Me.ActulaValueToolStripMenuItem.Name = "ActulaValueToolStripMenuItem"
        Me.ActulaValueToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.ActulaValueToolStripMenuItem.Text = "Actula Value"
        '
        'RenameActualValue
        '
        Me.RenameActualValue.Name = "RenameActualValue"
        Me.RenameActualValue.Size = New System.Drawing.Size(100, 23)
        '
        'FontSizeToolStripMenuItem
        '
        Me.FontSizeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FontSizeCombo})
        Me.FontSizeToolStripMenuItem.Name = "FontSizeToolStripMenuItem"
        Me.FontSizeToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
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
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem4, Me.VisibleToolStripMenuItem1, Me.ToolStripMenuItem1, Me.ToolStripPropertiesToolStripMenuItem, Me.CategoryToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(182, 114)
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CategoryToolStripMenuItem1, Me.ToolStripMenuItem9, Me.UploadToolStripMenuItem, Me.ToolStripMenuItem13, Me.SaveAsEnAç, Me.DeleteenbAç})
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(181, 22)
        Me.ToolStripMenuItem4.Text = "Enable"
        '
        'CategoryToolStripMenuItem1
        '
        Me.CategoryToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CategoryEnSeç})
        Me.CategoryToolStripMenuItem1.Name = "CategoryToolStripMenuItem1"
        Me.CategoryToolStripMenuItem1.Size = New System.Drawing.Size(163, 22)
        Me.CategoryToolStripMenuItem1.Text = "Category"
        '
        'CategoryEnSeç
        '
        Me.CategoryEnSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CategoryEnSeç.Items.AddRange(New Object() {"Pass.Level 0", "Pass.Level 1", "Pass.Level 2", "Pass.Level 3", "Pass.Level 4", "Pass.Level 5", "Pass.Level 6", "Pass.Level 7", "Pass.Level 8", "Pass.Level 9", "Pass.Level 10"})
        Me.CategoryEnSeç.Name = "CategoryEnSeç"
        Me.CategoryEnSeç.Size = New System.Drawing.Size(121, 23)
        Me.CategoryEnSeç.ToolTipText = "Category Combobox Enable"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadEnSeç})
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(163, 22)
        Me.ToolStripMenuItem9.Text = "Load"
        '
        'LoadEnSeç
        '
        Me.LoadEnSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LoadEnSeç.Items.AddRange(New Object() {"Pass.Level 0", "Pass.Level 1", "Pass.Level 2", "Pass.Level 3", "Pass.Level 4", "Pass.Level 5", "Pass.Level 6", "Pass.Level 7", "Pass.Level 8", "Pass.Level 9", "Pass.Level 10"})
        Me.LoadEnSeç.Name = "LoadEnSeç"
        Me.LoadEnSeç.Size = New System.Drawing.Size(121, 23)
        Me.LoadEnSeç.ToolTipText = "Load Button Enable"
        '
        'UploadToolStripMenuItem
        '
        Me.UploadToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpLoadEnSeç})
        Me.UploadToolStripMenuItem.Name = "UploadToolStripMenuItem"
        Me.UploadToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.UploadToolStripMenuItem.Text = "UpLoad And Edit"
        '
        'UpLoadEnSeç
        '
        Me.UpLoadEnSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UpLoadEnSeç.Items.AddRange(New Object() {"Pass.Level 0", "Pass.Level 1", "Pass.Level 2", "Pass.Level 3", "Pass.Level 4", "Pass.Level 5", "Pass.Level 6", "Pass.Level 7", "Pass.Level 8", "Pass.Level 9", "Pass.Level 10"})
        Me.UpLoadEnSeç.Name = "UpLoadEnSeç"
        Me.UpLoadEnSeç.Size = New System.Drawing.Size(121, 23)
        Me.UpLoadEnSeç.ToolTipText = "UpLoad Button Enable"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveEnSeç})
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(163, 22)
        Me.ToolStripMenuItem13.Text = "Save"
        '
        'SaveEnSeç
        '
        Me.SaveEnSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SaveEnSeç.Items.AddRange(New Object() {"Pass.Level 0", "Pass.Level 1", "Pass.Level 2", "Pass.Level 3", "Pass.Level 4", "Pass.Level 5", "Pass.Level 6", "Pass.Level 7", "Pass.Level 8", "Pass.Level 9", "Pass.Level 10"})
        Me.SaveEnSeç.Name = "SaveEnSeç"
        Me.SaveEnSeç.Size = New System.Drawing.Size(121, 23)
        Me.SaveEnSeç.ToolTipText = "Save Button Enable"
        '
        'SaveAsEnAç
        '
        Me.SaveAsEnAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAsEnSeç})
        Me.SaveAsEnAç.Name = "SaveAsEnAç"
        Me.SaveAsEnAç.Size = New System.Drawing.Size(163, 22)
        Me.SaveAsEnAç.Text = "Save As"
        '
        'SaveAsEnSeç
        '
        Me.SaveAsEnSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SaveAsEnSeç.Items.AddRange(New Object() {"Pass.Level 0", "Pass.Level 1", "Pass.Level 2", "Pass.Level 3", "Pass.Level 4", "Pass.Level 5", "Pass.Level 6", "Pass.Level 7", "Pass.Level 8", "Pass.Level 9", "Pass.Level 10"})
        Me.SaveAsEnSeç.Name = "SaveAsEnSeç"
        Me.SaveAsEnSeç.Size = New System.Drawing.Size(121, 23)
        Me.SaveAsEnSeç.ToolTipText = "SaveAs Button Enable"
        '
        'DeleteenbAç
        '
        Me.DeleteenbAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteEnSeç})
        Me.DeleteenbAç.Name = "DeleteenbAç"
        Me.DeleteenbAç.Size = New System.Drawing.Size(163, 22)
        Me.DeleteenbAç.Text = "Delete"
        '
        'DeleteEnSeç
        '
        Me.DeleteEnSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DeleteEnSeç.Items.AddRange(New Object() {"Pass.Level 0", "Pass.Level 1", "Pass.Level 2", "Pass.Level 3", "Pass.Level 4", "Pass.Level 5", "Pass.Level 6", "Pass.Level 7", "Pass.Level 8", "Pass.Level 9", "Pass.Level 10"})
        Me.DeleteEnSeç.Name = "DeleteEnSeç"
        Me.DeleteEnSeç.Size = New System.Drawing.Size(121, 23)
        Me.DeleteEnSeç.ToolTipText = "Delete Button Enable"
        '
        'VisibleToolStripMenuItem1
        '
        Me.VisibleToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CategorySelectToolStripMenuItem, Me.RecipeBVisAç, Me.LoadBVisAç, Me.UpLoadToolStripMenuItem1, Me.Separator1VisAç, Me.SaveBVisAç, Me.Separator2VisAç, Me.SaveAsVisAç, Me.Separator3VisAç, Me.DeleteVisAç, Me.Separator4ToolStripMenuItem, Me.ExcelAç})
        Me.VisibleToolStripMenuItem1.Name = "VisibleToolStripMenuItem1"
        Me.VisibleToolStripMenuItem1.Size = New System.Drawing.Size(181, 22)
        Me.VisibleToolStripMenuItem1.Text = "Visible"
        '
        'CategorySelectToolStripMenuItem
        '
        Me.CategorySelectToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CatSelComSeç})
        Me.CategorySelectToolStripMenuItem.Name = "CategorySelectToolStripMenuItem"
        Me.CategorySelectToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.CategorySelectToolStripMenuItem.Text = "Category Select"
        '
        'CatSelComSeç
        '
        Me.CatSelComSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CatSelComSeç.Items.AddRange(New Object() {"False", "True"})
        Me.CatSelComSeç.Name = "CatSelComSeç"
        Me.CatSelComSeç.Size = New System.Drawing.Size(121, 23)
        Me.CatSelComSeç.ToolTipText = "Category Select Combobox Visible"
        '
        'RecipeBVisAç
        '
        Me.RecipeBVisAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RecSelComSeç})
        Me.RecipeBVisAç.Name = "RecipeBVisAç"
        Me.RecipeBVisAç.Size = New System.Drawing.Size(156, 22)
        Me.RecipeBVisAç.Text = "Recipe Select"
        '
        'RecSelComSeç
        '
        Me.RecSelComSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RecSelComSeç.Items.AddRange(New Object() {"False", "True"})
        Me.RecSelComSeç.Name = "RecSelComSeç"
        Me.RecSelComSeç.Size = New System.Drawing.Size(121, 23)
        Me.RecSelComSeç.ToolTipText = "Recipe Select Combobox Visible"
        '
        'LoadBVisAç
        '
        Me.LoadBVisAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadBSeç})
        Me.LoadBVisAç.Name = "LoadBVisAç"
        Me.LoadBVisAç.Size = New System.Drawing.Size(156, 22)
        Me.LoadBVisAç.Text = "Load"
        '
        'LoadBSeç
        '
        Me.LoadBSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LoadBSeç.Items.AddRange(New Object() {"False", "True"})
        Me.LoadBSeç.Name = "LoadBSeç"
        Me.LoadBSeç.Size = New System.Drawing.Size(121, 23)
        Me.LoadBSeç.ToolTipText = "Load Button Visible"
        '
        'UpLoadToolStripMenuItem1
        '
        Me.UpLoadToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpLoadBSeç})
        Me.UpLoadToolStripMenuItem1.Name = "UpLoadToolStripMenuItem1"
        Me.UpLoadToolStripMenuItem1.Size = New System.Drawing.Size(156, 22)
        Me.UpLoadToolStripMenuItem1.Text = "UpLoad"
        '
        'UpLoadBSeç
        '
        Me.UpLoadBSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UpLoadBSeç.Items.AddRange(New Object() {"False", "True"})
        Me.UpLoadBSeç.Name = "UpLoadBSeç"
        Me.UpLoadBSeç.Size = New System.Drawing.Size(121, 23)
        Me.UpLoadBSeç.ToolTipText = "UpLoad Button Visible"
        '
        'Separator1VisAç
        '
        Me.Separator1VisAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Seperator_1Seç})
        Me.Separator1VisAç.Name = "Separator1VisAç"
        Me.Separator1VisAç.Size = New System.Drawing.Size(156, 22)
        Me.Separator1VisAç.Text = "Separator 1"
        '
        'Seperator_1Seç
        '
        Me.Seperator_1Seç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Seperator_1Seç.Items.AddRange(New Object() {"False", "True"})
        Me.Seperator_1Seç.Name = "Seperator_1Seç"
        Me.Seperator_1Seç.Size = New System.Drawing.Size(121, 23)
        Me.Seperator_1Seç.ToolTipText = "Seperator 1 Visible"
        '
        'SaveBVisAç
        '
        Me.SaveBVisAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveBSeç})
        Me.SaveBVisAç.Name = "SaveBVisAç"
        Me.SaveBVisAç.Size = New System.Drawing.Size(156, 22)
        Me.SaveBVisAç.Text = "Save"
        '
        'SaveBSeç
        '
        Me.SaveBSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SaveBSeç.Items.AddRange(New Object() {"False", "True"})
        Me.SaveBSeç.Name = "SaveBSeç"
        Me.SaveBSeç.Size = New System.Drawing.Size(121, 23)
        Me.SaveBSeç.ToolTipText = "Save Button Visible"
        '
        'Separator2VisAç
        '
        Me.Separator2VisAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Seperator_2Seç})
        Me.Separator2VisAç.Name = "Separator2VisAç"
        Me.Separator2VisAç.Size = New System.Drawing.Size(156, 22)
        Me.Separator2VisAç.Text = "Separator 2"
        '
        'Seperator_2Seç
        '
        Me.Seperator_2Seç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Seperator_2Seç.Items.AddRange(New Object() {"False", "True"})
        Me.Seperator_2Seç.Name = "Seperator_2Seç"
        Me.Seperator_2Seç.Size = New System.Drawing.Size(121, 23)
        Me.Seperator_2Seç.ToolTipText = "Seperator 2 Visible"
        '
        'SaveAsVisAç
        '
        Me.SaveAsVisAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SAveAsBSeç})
        Me.SaveAsVisAç.Name = "SaveAsVisAç"
        Me.SaveAsVisAç.Size = New System.Drawing.Size(156, 22)
        Me.SaveAsVisAç.Text = "Save As"
        '
        'SAveAsBSeç
        '
        Me.SAveAsBSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SAveAsBSeç.Items.AddRange(New Object() {"False", "True"})
        Me.SAveAsBSeç.Name = "SAveAsBSeç"
        Me.SAveAsBSeç.Size = New System.Drawing.Size(121, 23)
        Me.SAveAsBSeç.ToolTipText = "SaveAs Button Visible"
        '
        'Separator3VisAç
        '
        Me.Separator3VisAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Seperator_3Seç})
        Me.Separator3VisAç.Name = "Separator3VisAç"
        Me.Separator3VisAç.Size = New System.Drawing.Size(156, 22)
        Me.Separator3VisAç.Text = "Separator 3"
        '
        'Seperator_3Seç
        '
        Me.Seperator_3Seç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Seperator_3Seç.Items.AddRange(New Object() {"False", "True"})
        Me.Seperator_3Seç.Name = "Seperator_3Seç"
        Me.Seperator_3Seç.Size = New System.Drawing.Size(121, 23)
        Me.Seperator_3Seç.ToolTipText = "Seperator 3 Visible"
        '
        'DeleteVisAç
        '
        Me.DeleteVisAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DEleteBSeç})
        Me.DeleteVisAç.Name = "DeleteVisAç"
        Me.DeleteVisAç.Size = New System.Drawing.Size(156, 22)
        Me.DeleteVisAç.Text = "Delete"
        '
        'DEleteBSeç
        '
        Me.DEleteBSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DEleteBSeç.Items.AddRange(New Object() {"False", "True"})
        Me.DEleteBSeç.Name = "DEleteBSeç"
        Me.DEleteBSeç.Size = New System.Drawing.Size(121, 23)
        Me.DEleteBSeç.ToolTipText = "Delete Button Visible"
        '
        'Separator4ToolStripMenuItem
        '
        Me.Separator4ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Seperator_4Seç})
        Me.Separator4ToolStripMenuItem.Name = "Separator4ToolStripMenuItem"
        Me.Separator4ToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.Separator4ToolStripMenuItem.Text = "Separator 4"
        '
        'Seperator_4Seç
        '
        Me.Seperator_4Seç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Seperator_4Seç.Items.AddRange(New Object() {"False", "True"})
        Me.Seperator_4Seç.Name = "Seperator_4Seç"
        Me.Seperator_4Seç.Size = New System.Drawing.Size(121, 23)
        Me.Seperator_4Seç.ToolTipText = "Seperator 4 Visible"
        '
        'ExcelAç
        '
        Me.ExcelAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Excel_3Seç})
        Me.ExcelAç.Name = "ExcelAç"
        Me.ExcelAç.Size = New System.Drawing.Size(156, 22)
        Me.ExcelAç.Text = "Excel"
        '
        'Excel_3Seç
        '
        Me.Excel_3Seç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Excel_3Seç.Items.AddRange(New Object() {"False", "True"})
        Me.Excel_3Seç.Name = "Excel_3Seç"
        Me.Excel_3Seç.Size = New System.Drawing.Size(121, 23)
        Me.Excel_3Seç.ToolTipText = "Excel Button Visible"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CategorySelectToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.UpLoadToolStripMenuItem2, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem8, Me.HistAlgAç, Me.ToolStripMenuItem11, Me.ToolStripMenuItem12, Me.Separetor4ToolStripMenuItem, Me.ExcelToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(181, 22)
        Me.ToolStripMenuItem1.Text = "Aligment"
        '
        'CategorySelectToolStripMenuItem1
        '
        Me.CategorySelectToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CatSelAlgSeç})
        Me.CategorySelectToolStripMenuItem1.Name = "CategorySelectToolStripMenuItem1"
        Me.CategorySelectToolStripMenuItem1.Size = New System.Drawing.Size(156, 22)
        Me.CategorySelectToolStripMenuItem1.Text = "Category Select"
        '
        'CatSelAlgSeç
        '
        Me.CatSelAlgSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CatSelAlgSeç.Items.AddRange(New Object() {"Left", "Right"})
        Me.CatSelAlgSeç.Name = "CatSelAlgSeç"
        Me.CatSelAlgSeç.Size = New System.Drawing.Size(121, 23)
        Me.CatSelAlgSeç.ToolTipText = "Category Select Aligment"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RecSelAlgSeç})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(156, 22)
        Me.ToolStripMenuItem2.Text = "Recipe Select"
        '
        'RecSelAlgSeç
        '
        Me.RecSelAlgSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RecSelAlgSeç.Items.AddRange(New Object() {"Left", "Right"})
        Me.RecSelAlgSeç.Name = "RecSelAlgSeç"
        Me.RecSelAlgSeç.Size = New System.Drawing.Size(121, 23)
        Me.RecSelAlgSeç.ToolTipText = "Recipe Select Aligment"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadAlgSeç})
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(156, 22)
        Me.ToolStripMenuItem3.Text = "Load"
        '
        'LoadAlgSeç
        '
        Me.LoadAlgSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LoadAlgSeç.Items.AddRange(New Object() {"Left", "Right"})
        Me.LoadAlgSeç.Name = "LoadAlgSeç"
        Me.LoadAlgSeç.Size = New System.Drawing.Size(121, 23)
        Me.LoadAlgSeç.ToolTipText = "Load Button Aligment"
        '
        'UpLoadToolStripMenuItem2
        '
        Me.UpLoadToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpLoadAlgSeç})
        Me.UpLoadToolStripMenuItem2.Name = "UpLoadToolStripMenuItem2"
        Me.UpLoadToolStripMenuItem2.Size = New System.Drawing.Size(156, 22)
        Me.UpLoadToolStripMenuItem2.Text = "UpLoad"
        '
        'UpLoadAlgSeç
        '
        Me.UpLoadAlgSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UpLoadAlgSeç.Items.AddRange(New Object() {"Left", "Right"})
        Me.UpLoadAlgSeç.Name = "UpLoadAlgSeç"
        Me.UpLoadAlgSeç.Size = New System.Drawing.Size(121, 23)
        Me.UpLoadAlgSeç.ToolTipText = "UpLoad Button Aligment"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeparatorAlgSeç1})
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(156, 22)
        Me.ToolStripMenuItem5.Text = "Separator 1"
        '
        'SeparatorAlgSeç1
        '
        Me.SeparatorAlgSeç1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SeparatorAlgSeç1.Items.AddRange(New Object() {"Left", "Right"})
        Me.SeparatorAlgSeç1.Name = "SeparatorAlgSeç1"
        Me.SeparatorAlgSeç1.Size = New System.Drawing.Size(121, 23)
        Me.SeparatorAlgSeç1.ToolTipText = "Separator 1 Aligment"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SAveAlgSeç})
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(156, 22)
        Me.ToolStripMenuItem6.Text = "Save"
        '
        'SAveAlgSeç
        '
        Me.SAveAlgSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SAveAlgSeç.Items.AddRange(New Object() {"Left", "Right"})
        Me.SAveAlgSeç.Name = "SAveAlgSeç"
        Me.SAveAlgSeç.Size = New System.Drawing.Size(121, 23)
        Me.SAveAlgSeç.ToolTipText = "Save Button Aligment"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeparatorAlgSeç2})
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(156, 22)
        Me.ToolStripMenuItem8.Text = "Separator 2"
        '
        'SeparatorAlgSeç2
        '
        Me.SeparatorAlgSeç2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SeparatorAlgSeç2.Items.AddRange(New Object() {"Left", "Right"})
        Me.SeparatorAlgSeç2.Name = "SeparatorAlgSeç2"
        Me.SeparatorAlgSeç2.Size = New System.Drawing.Size(121, 23)
        Me.SeparatorAlgSeç2.ToolTipText = "Separator 2 Aligment"
        '
        'HistAlgAç
        '
        Me.HistAlgAç.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SAveAsAlgSeç})
        Me.HistAlgAç.Name = "HistAlgAç"
        Me.HistAlgAç.Size = New System.Drawing.Size(156, 22)
        Me.HistAlgAç.Text = "Save As"
        '
        'SAveAsAlgSeç
        '
        Me.SAveAsAlgSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SAveAsAlgSeç.Items.AddRange(New Object() {"Left", "Right"})
        Me.SAveAsAlgSeç.Name = "SAveAsAlgSeç"
        Me.SAveAsAlgSeç.Size = New System.Drawing.Size(121, 23)
        Me.SAveAsAlgSeç.ToolTipText = "Save As Button Aligment"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeparatorAlgSeç3})
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(156, 22)
        Me.ToolStripMenuItem11.Text = "Separator 3"
        '
        'SeparatorAlgSeç3
        '
        Me.SeparatorAlgSeç3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SeparatorAlgSeç3.Items.AddRange(New Object() {"Left", "Right"})
        Me.SeparatorAlgSeç3.Name = "SeparatorAlgSeç3"
        Me.SeparatorAlgSeç3.Size = New System.Drawing.Size(121, 23)
        Me.SeparatorAlgSeç3.ToolTipText = "Separator 3 Aligment"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteAlgSeç})
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(156, 22)
        Me.ToolStripMenuItem12.Text = "Delete"
        '
        'DeleteAlgSeç
        '
        Me.DeleteAlgSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DeleteAlgSeç.Items.AddRange(New Object() {"Left", "Right"})
        Me.DeleteAlgSeç.Name = "DeleteAlgSeç"
        Me.DeleteAlgSeç.Size = New System.Drawing.Size(121, 23)
        Me.DeleteAlgSeç.ToolTipText = "Delete Button Aligment"
        '
        'Separetor4ToolStripMenuItem
        '
        Me.Separetor4ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeparatorAlgSeç4})
        Me.Separetor4ToolStripMenuItem.Name = "Separetor4ToolStripMenuItem"
        Me.Separetor4ToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.Separetor4ToolStripMenuItem.Text = "Separetor 4"
        '
        'SeparatorAlgSeç4
        '
        Me.SeparatorAlgSeç4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SeparatorAlgSeç4.Items.AddRange(New Object() {"Left", "Right"})
        Me.SeparatorAlgSeç4.Name = "SeparatorAlgSeç4"
        Me.SeparatorAlgSeç4.Size = New System.Drawing.Size(121, 23)
        Me.SeparatorAlgSeç4.ToolTipText = "Separator 4 Aligment"
        '
        'ExcelToolStripMenuItem
        '
        Me.ExcelToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExcelAlgSeç})
        Me.ExcelToolStripMenuItem.Name = "ExcelToolStripMenuItem"
        Me.ExcelToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.ExcelToolStripMenuItem.Text = "Excel"
        '
        'ExcelAlgSeç
        '
        Me.ExcelAlgSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ExcelAlgSeç.Items.AddRange(New Object() {"Left", "Right"})
        Me.ExcelAlgSeç.Name = "ExcelAlgSeç"
        Me.ExcelAlgSeç.Size = New System.Drawing.Size(121, 23)
        Me.ExcelAlgSeç.ToolTipText = "Button Aligment"
        '
        'ToolStripPropertiesToolStripMenuItem
        '
        Me.ToolStripPropertiesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDockSeç, Me.BackColorToolStripMenuItem, Me.ButtonSizeToolStripMenuItem})
        Me.ToolStripPropertiesToolStripMenuItem.Name = "ToolStripPropertiesToolStripMenuItem"
        Me.ToolStripPropertiesToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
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
        'CategoryToolStripMenuItem
        '
        Me.CategoryToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.Deletekategori, Me.FixCategoryToolStripMenuItem})
        Me.CategoryToolStripMenuItem.Name = "CategoryToolStripMenuItem"
        Me.CategoryToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.CategoryToolStripMenuItem.Text = "Category"
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddKategori})
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.AddToolStripMenuItem.Text = "Add"
        '
        'AddKategori
        '
        Me.AddKategori.Name = "AddKategori"
        Me.AddKategori.Size = New System.Drawing.Size(100, 23)
        Me.AddKategori.ToolTipText = "Add Category"
        '
        'Deletekategori
        '
        Me.Deletekategori.Name = "Deletekategori"
        Me.Deletekategori.Size = New System.Drawing.Size(139, 22)
        Me.Deletekategori.Text = "Delete"
        Me.Deletekategori.ToolTipText = "Delete Category"
        '
        'FixCategoryToolStripMenuItem
        '
        Me.FixCategoryToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FixKatogoriSeç})
        Me.FixCategoryToolStripMenuItem.Name = "FixCategoryToolStripMenuItem"
        Me.FixCategoryToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.FixCategoryToolStripMenuItem.Text = "Fix Category"
        '
        'FixKatogoriSeç
        '
        Me.FixKatogoriSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FixKatogoriSeç.Name = "FixKatogoriSeç"
        Me.FixKatogoriSeç.Size = New System.Drawing.Size(121, 23)
        Me.FixKatogoriSeç.ToolTipText = "Selection Fix Category"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 290)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(635, 23)
        Me.ProgressBar1.TabIndex = 2
        Me.ProgressBar1.Visible = False
        '
        'RecipeView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "RecipeView"
        Me.Size = New System.Drawing.Size(635, 313)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Kategori As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents RecipeSelect As System.Windows.Forms.ToolStripComboBox
    Friend Shadows WithEvents Load As System.Windows.Forms.ToolStripButton
    Friend WithEvents Upload As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Save As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveAs As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Excel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Delete As System.Windows.Forms.ToolStripButton
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents VisibleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlarmNoAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TagNameVisSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ValueTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TagTypeVisSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents InfoTextAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoVisSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SetValueAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecipeValVisSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents StartTimeAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActualValVisSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TagToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddTagSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents RenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TagNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameTagName As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ValueTypeToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameValueType As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents InfoTextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameInfoText As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents RecipeValueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameRecipeValue As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ActulaValueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameActualValue As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents FontSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontSizeCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CategoryToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CategoryEnSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadEnSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents UploadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpLoadEnSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveEnSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SaveAsEnAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsEnSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents DeleteenbAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteEnSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents VisibleToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CategorySelectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CatSelComSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents RecipeBVisAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecSelComSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents LoadBVisAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadBSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents UpLoadToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpLoadBSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Separator1VisAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Seperator_1Seç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SaveBVisAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveBSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Separator2VisAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Seperator_2Seç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SaveAsVisAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SAveAsBSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Separator3VisAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Seperator_3Seç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents DeleteVisAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DEleteBSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Separator4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Seperator_4Seç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ExcelAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Excel_3Seç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CategorySelectToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CatSelAlgSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecSelAlgSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadAlgSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents UpLoadToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpLoadAlgSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorAlgSeç1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SAveAlgSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorAlgSeç2 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents HistAlgAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SAveAsAlgSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorAlgSeç3 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteAlgSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Separetor4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorAlgSeç4 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcelAlgSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripPropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDockSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents BackColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackcolorSeç As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents DefaultSeç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonSizeSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents CategoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddKategori As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents Deletekategori As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FixCategoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FixKatogoriSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
End Class
