Partial Class ScreenDesigner
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Button", 1, 1)
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Check Box", 2, 2)
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Combo Box", 3, 3)
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Data Grid View", 4, 4)
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Date Time Picker", 5, 5)
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Group Box", 6, 6)
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Hor.Scroll Bar", 7, 7)
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Label", 31, 31)
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Numeric Up Down", 8, 8)
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Picture Box", 9, 9)
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Progress Bar", 10, 10)
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Radio Button", 11, 11)
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Tab Control", 12, 12)
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Text Box", 13, 13)
        Dim TreeNode15 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Tool Strip", 14, 14)
        Dim TreeNode16 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Ver.Scroll Bar", 15, 15)
        Dim TreeNode17 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode(".Net Component", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4, TreeNode5, TreeNode6, TreeNode7, TreeNode8, TreeNode9, TreeNode10, TreeNode11, TreeNode12, TreeNode13, TreeNode14, TreeNode15, TreeNode16})
        Dim TreeNode18 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Gauge", 16, 16)
        Dim TreeNode19 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Chart", 17, 17)
        Dim TreeNode20 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Symbol Factory", 18, 18)
        Dim TreeNode21 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Cutaway", 19, 19)
        Dim TreeNode22 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Alarm View", 20, 20)
        Dim TreeNode23 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Event View", 21, 21)
        Dim TreeNode24 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Recipe View", 22, 22)
        Dim TreeNode25 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Line", 24, 24)
        Dim TreeNode26 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Circle", 25, 25)
        Dim TreeNode27 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Rectangle", 26, 26)
        Dim TreeNode28 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Icon", 27, 27)
        Dim TreeNode29 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Invisible Button", 28, 28)
        Dim TreeNode30 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Drawing", 23, 23, New System.Windows.Forms.TreeNode() {TreeNode25, TreeNode26, TreeNode27, TreeNode28, TreeNode29})
        Dim TreeNode31 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ActiveX, Ocx, .Net", 29, 29)
        Dim TreeNode32 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("User Object", 30, 30)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScreenDesigner))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextAlign = New System.Windows.Forms.ComboBox
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.NewButton = New System.Windows.Forms.ToolStripButton
        Me.OpenCombo = New System.Windows.Forms.ToolStripComboBox
        Me.CloseButton = New System.Windows.Forms.ToolStripButton
        Me.CloseAllButton = New System.Windows.Forms.ToolStripButton
        Me.ScreenDeleteButton = New System.Windows.Forms.ToolStripButton
        Me.SaveAsButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ZoomCombo = New System.Windows.Forms.ToolStripComboBox
        Me.ScreenProperties = New System.Windows.Forms.ToolStripButton
        Me.RefreshTagList = New System.Windows.Forms.ToolStripButton
        Me.HelpButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CutButton = New System.Windows.Forms.ToolStripButton
        Me.CopyButton = New System.Windows.Forms.ToolStripButton
        Me.PasteButton = New System.Windows.Forms.ToolStripButton
        Me.DeleteButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.BringToFrontButton = New System.Windows.Forms.ToolStripButton
        Me.BringToFrontOne = New System.Windows.Forms.ToolStripButton
        Me.SendToBackButton = New System.Windows.Forms.ToolStripButton
        Me.SendToBackOne = New System.Windows.Forms.ToolStripButton
        Me.FindComboBox = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.LeftButton = New System.Windows.Forms.ToolStripButton
        Me.RightButton = New System.Windows.Forms.ToolStripButton
        Me.TopButton = New System.Windows.Forms.ToolStripButton
        Me.BottomButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.SpaceObjectHorizontalEqual = New System.Windows.Forms.ToolStripButton
        Me.SpaceObjectVerticalEqual = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.SizeObjectHorizontalEqual = New System.Windows.Forms.ToolStripButton
        Me.SizeObjectVerticalEqual = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.AddUserObjectButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ScreenNameSetButton = New System.Windows.Forms.Button
        Me.ScreenNameTextBox = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.IconSetButton = New System.Windows.Forms.Button
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TopMostCheckBox = New System.Windows.Forms.CheckBox
        Me.ScreenStyleComboBox = New System.Windows.Forms.ComboBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.PictureBox9 = New System.Windows.Forms.PictureBox
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.OpacityNumeric = New System.Windows.Forms.NumericUpDown
        Me.Label16 = New System.Windows.Forms.Label
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.ResizeGroupBox = New System.Windows.Forms.GroupBox
        Me.ResizeButton = New System.Windows.Forms.Button
        Me.Label77 = New System.Windows.Forms.Label
        Me.SizeHightNumeric = New System.Windows.Forms.NumericUpDown
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.SizeWidthNumeric = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.ScreenLocYNumeric = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.ScreenLocXNumeric = New System.Windows.Forms.NumericUpDown
        Me.Label8 = New System.Windows.Forms.Label
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.BackImageClrButton = New System.Windows.Forms.Button
        Me.BackImageSetButton = New System.Windows.Forms.Button
        Me.BackColorTextBox = New System.Windows.Forms.TextBox
        Me.BackImageLayoutComboBox = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.RefreshNumeric = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.TabPage9 = New System.Windows.Forms.TabPage
        Me.ScreenNoNumeric = New System.Windows.Forms.NumericUpDown
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.ScreenNoButton = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabPage10 = New System.Windows.Forms.TabPage
        Me.RefreshScriptListButton = New System.Windows.Forms.Button
        Me.RefreshScriptNumeric = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.CloseScriptComboBox = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.RefreshScriptComboBox = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.LoadScriptComboBox = New System.Windows.Forms.ComboBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.TagUsageGroupBox = New System.Windows.Forms.GroupBox
        Me.TagUsageCheckBox = New System.Windows.Forms.CheckBox
        Me.TagUsageDtGrid = New System.Windows.Forms.DataGridView
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ValueGroupBox = New System.Windows.Forms.GroupBox
        Me.ValueThousandCheck = New System.Windows.Forms.CheckBox
        Me.ValueDecPlace = New System.Windows.Forms.ComboBox
        Me.ValueGaugeWizard = New System.Windows.Forms.Button
        Me.Label67 = New System.Windows.Forms.Label
        Me.ValueGaugeControl = New System.Windows.Forms.ComboBox
        Me.Label66 = New System.Windows.Forms.Label
        Me.ValueLargeChange = New System.Windows.Forms.TextBox
        Me.Label65 = New System.Windows.Forms.Label
        Me.ValueSmallChange = New System.Windows.Forms.TextBox
        Me.Label64 = New System.Windows.Forms.Label
        Me.ValIncDecStep = New System.Windows.Forms.TextBox
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.ValueMin = New System.Windows.Forms.TextBox
        Me.Label62 = New System.Windows.Forms.Label
        Me.ValueMax = New System.Windows.Forms.TextBox
        Me.ValueTagSet = New System.Windows.Forms.Button
        Me.Label60 = New System.Windows.Forms.Label
        Me.ValueTag = New System.Windows.Forms.TextBox
        Me.TipsGroupBox = New System.Windows.Forms.GroupBox
        Me.TreeView2 = New System.Windows.Forms.TreeView
        Me.ObjectPropertyImage = New System.Windows.Forms.ImageList(Me.components)
        Me.TextGroupBox = New System.Windows.Forms.GroupBox
        Me.TextFontSet = New System.Windows.Forms.Button
        Me.TextMultiLine = New System.Windows.Forms.CheckBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.TextFont = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.TextLength = New System.Windows.Forms.NumericUpDown
        Me.Label22 = New System.Windows.Forms.Label
        Me.TextToolTip = New System.Windows.Forms.TextBox
        Me.TextCompareMethod = New System.Windows.Forms.GroupBox
        Me.TextTriggerTag2Set = New System.Windows.Forms.Button
        Me.TextTriggerTag2 = New System.Windows.Forms.TextBox
        Me.TextConstantText = New System.Windows.Forms.TextBox
        Me.TextExpression = New System.Windows.Forms.GroupBox
        Me.TextExp_5 = New System.Windows.Forms.RadioButton
        Me.TextExp_4 = New System.Windows.Forms.RadioButton
        Me.TextExp_3 = New System.Windows.Forms.RadioButton
        Me.TextExp_2 = New System.Windows.Forms.RadioButton
        Me.TextExp_1 = New System.Windows.Forms.RadioButton
        Me.TextExp_0 = New System.Windows.Forms.RadioButton
        Me.TextTag = New System.Windows.Forms.RadioButton
        Me.TextConstant = New System.Windows.Forms.RadioButton
        Me.TextTriggerTagSet = New System.Windows.Forms.Button
        Me.TextTriggerTag = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.OnText = New System.Windows.Forms.TextBox
        Me.OffText = New System.Windows.Forms.TextBox
        Me.ImageGroupBox = New System.Windows.Forms.GroupBox
        Me.ImageOnImage = New System.Windows.Forms.PictureBox
        Me.ImageOnImageSet = New System.Windows.Forms.Button
        Me.Label35 = New System.Windows.Forms.Label
        Me.ImageOffImage = New System.Windows.Forms.PictureBox
        Me.ImageOffImageSet = New System.Windows.Forms.Button
        Me.Label34 = New System.Windows.Forms.Label
        Me.ImageCompareMethod = New System.Windows.Forms.GroupBox
        Me.ImageTriggerTag2Set = New System.Windows.Forms.Button
        Me.ImageTriggerTag2 = New System.Windows.Forms.TextBox
        Me.ImageConstantText = New System.Windows.Forms.TextBox
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.ImageExp_5 = New System.Windows.Forms.RadioButton
        Me.ImageExp_4 = New System.Windows.Forms.RadioButton
        Me.ImageExp_3 = New System.Windows.Forms.RadioButton
        Me.ImageExp_2 = New System.Windows.Forms.RadioButton
        Me.ImageExp_1 = New System.Windows.Forms.RadioButton
        Me.ImageExp_0 = New System.Windows.Forms.RadioButton
        Me.ImageTag = New System.Windows.Forms.RadioButton
        Me.ImageConstant = New System.Windows.Forms.RadioButton
        Me.ImageTriggerSet = New System.Windows.Forms.Button
        Me.ImageTriggerTag = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.EnableGroupBox = New System.Windows.Forms.GroupBox
        Me.EnableCompareMethod = New System.Windows.Forms.GroupBox
        Me.EnableTriggerTag2Set = New System.Windows.Forms.Button
        Me.EnableTriggerTag2 = New System.Windows.Forms.TextBox
        Me.EnableConstantText = New System.Windows.Forms.TextBox
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.EnableExp_5 = New System.Windows.Forms.RadioButton
        Me.EnableExp_4 = New System.Windows.Forms.RadioButton
        Me.EnableExp_3 = New System.Windows.Forms.RadioButton
        Me.EnableExp_2 = New System.Windows.Forms.RadioButton
        Me.EnableExp_1 = New System.Windows.Forms.RadioButton
        Me.EnableExp_0 = New System.Windows.Forms.RadioButton
        Me.EnableTag = New System.Windows.Forms.RadioButton
        Me.EnableConstant = New System.Windows.Forms.RadioButton
        Me.EnableTriggerTagSet = New System.Windows.Forms.Button
        Me.EnableTriggerTag = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.SizeGroupBox = New System.Windows.Forms.GroupBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.SizeWNum = New System.Windows.Forms.NumericUpDown
        Me.SizeHNum = New System.Windows.Forms.NumericUpDown
        Me.SizeXNum = New System.Windows.Forms.NumericUpDown
        Me.PictureBox10 = New System.Windows.Forms.PictureBox
        Me.SizeYNum = New System.Windows.Forms.NumericUpDown
        Me.Label43 = New System.Windows.Forms.Label
        Me.AnimationGroupBox = New System.Windows.Forms.GroupBox
        Me.AnimationWidthSet = New System.Windows.Forms.Button
        Me.Label41 = New System.Windows.Forms.Label
        Me.AnimationWidth = New System.Windows.Forms.TextBox
        Me.AnimationHeightSet = New System.Windows.Forms.Button
        Me.Label40 = New System.Windows.Forms.Label
        Me.AnimationHeight = New System.Windows.Forms.TextBox
        Me.AnimationLocYSet = New System.Windows.Forms.Button
        Me.Label39 = New System.Windows.Forms.Label
        Me.AnimationLocY = New System.Windows.Forms.TextBox
        Me.AnimationLocXSet = New System.Windows.Forms.Button
        Me.Label38 = New System.Windows.Forms.Label
        Me.AnimationLocX = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.AnimationCompareMethod = New System.Windows.Forms.GroupBox
        Me.AnimationTriggerTag2Set = New System.Windows.Forms.Button
        Me.AnimationTriggerTag2 = New System.Windows.Forms.TextBox
        Me.AnimationConstantText = New System.Windows.Forms.TextBox
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.AnimationExp_5 = New System.Windows.Forms.RadioButton
        Me.AnimationExp_4 = New System.Windows.Forms.RadioButton
        Me.AnimationExp_3 = New System.Windows.Forms.RadioButton
        Me.AnimationExp_2 = New System.Windows.Forms.RadioButton
        Me.AnimationExp_1 = New System.Windows.Forms.RadioButton
        Me.AnimationExp_0 = New System.Windows.Forms.RadioButton
        Me.AnimationTag = New System.Windows.Forms.RadioButton
        Me.AnimationConstant = New System.Windows.Forms.RadioButton
        Me.AnimationTriggerTagSet = New System.Windows.Forms.Button
        Me.AnimationTriggerTag = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.BackGroupBox = New System.Windows.Forms.GroupBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.BackOnImageClr = New System.Windows.Forms.Button
        Me.BackOnImageSet = New System.Windows.Forms.Button
        Me.BackImageStyle = New System.Windows.Forms.ComboBox
        Me.BackOffImageClr = New System.Windows.Forms.Button
        Me.BackOffImageSet = New System.Windows.Forms.Button
        Me.BackTransSet = New System.Windows.Forms.Button
        Me.BackCompareMethod = New System.Windows.Forms.GroupBox
        Me.BackTriggerTag2Set = New System.Windows.Forms.Button
        Me.BackTriggerTag2 = New System.Windows.Forms.TextBox
        Me.BackConstantText = New System.Windows.Forms.TextBox
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.BackExp_5 = New System.Windows.Forms.RadioButton
        Me.BackExp_4 = New System.Windows.Forms.RadioButton
        Me.BackExp_3 = New System.Windows.Forms.RadioButton
        Me.BackExp_2 = New System.Windows.Forms.RadioButton
        Me.BackExp_1 = New System.Windows.Forms.RadioButton
        Me.BackExp_0 = New System.Windows.Forms.RadioButton
        Me.BackTag = New System.Windows.Forms.RadioButton
        Me.BackConstant = New System.Windows.Forms.RadioButton
        Me.BackTriggerTagSet = New System.Windows.Forms.Button
        Me.BackTriggerTag = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.BackOnColorSet = New System.Windows.Forms.Button
        Me.BackOffColorSet = New System.Windows.Forms.Button
        Me.BackDefaultSet = New System.Windows.Forms.Button
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.BackOnColor = New System.Windows.Forms.TextBox
        Me.BackOffColor = New System.Windows.Forms.TextBox
        Me.FunctionGroupBox = New System.Windows.Forms.GroupBox
        Me.FuncOpnButton = New System.Windows.Forms.Button
        Me.FuncDataGridView = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FuncTreeView = New System.Windows.Forms.TreeView
        Me.FuncImgList = New System.Windows.Forms.ImageList(Me.components)
        Me.SymValGroupBox = New System.Windows.Forms.GroupBox
        Me.SymWizard = New System.Windows.Forms.Button
        Me.MinLevelTagSet = New System.Windows.Forms.Button
        Me.Label52 = New System.Windows.Forms.Label
        Me.MinLevelTag = New System.Windows.Forms.TextBox
        Me.LevelTagSet = New System.Windows.Forms.Button
        Me.Label51 = New System.Windows.Forms.Label
        Me.LevelTag = New System.Windows.Forms.TextBox
        Me.MaxLevelTagSet = New System.Windows.Forms.Button
        Me.Label50 = New System.Windows.Forms.Label
        Me.MaxLevelTag = New System.Windows.Forms.TextBox
        Me.DiscreteBand = New System.Windows.Forms.ComboBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.DiscreteTagSet = New System.Windows.Forms.Button
        Me.Label48 = New System.Windows.Forms.Label
        Me.DiscreteTag = New System.Windows.Forms.TextBox
        Me.AnalogTagSet = New System.Windows.Forms.Button
        Me.Label47 = New System.Windows.Forms.Label
        Me.AnalogTag = New System.Windows.Forms.TextBox
        Me.DiscreteDtGr = New System.Windows.Forms.DataGridView
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.StyleGroupBox = New System.Windows.Forms.GroupBox
        Me.StyleReadOnly = New System.Windows.Forms.CheckBox
        Me.EnableDeleting = New System.Windows.Forms.CheckBox
        Me.Label78 = New System.Windows.Forms.Label
        Me.UpDownCombo = New System.Windows.Forms.ComboBox
        Me.EnableAdding = New System.Windows.Forms.CheckBox
        Me.Label76 = New System.Windows.Forms.Label
        Me.ApranceCombo = New System.Windows.Forms.ComboBox
        Me.Label75 = New System.Windows.Forms.Label
        Me.StyleCombo = New System.Windows.Forms.ComboBox
        Me.ChartStyleGroupBox = New System.Windows.Forms.GroupBox
        Me.ChartStyleWizard = New System.Windows.Forms.Button
        Me.ChartStyleTestCon = New System.Windows.Forms.Button
        Me.Label73 = New System.Windows.Forms.Label
        Me.ChartStyleTableName = New System.Windows.Forms.TextBox
        Me.Label74 = New System.Windows.Forms.Label
        Me.ChartStylePassword = New System.Windows.Forms.TextBox
        Me.Label70 = New System.Windows.Forms.Label
        Me.ChartStyleUserName = New System.Windows.Forms.TextBox
        Me.Label71 = New System.Windows.Forms.Label
        Me.ChartStyleDBaseName = New System.Windows.Forms.TextBox
        Me.Label72 = New System.Windows.Forms.Label
        Me.ChartStyleSrvAddress = New System.Windows.Forms.TextBox
        Me.Label69 = New System.Windows.Forms.Label
        Me.ChartStyleConType = New System.Windows.Forms.ComboBox
        Me.Label68 = New System.Windows.Forms.Label
        Me.ChartStyleType = New System.Windows.Forms.ComboBox
        Me.ChartValGroupBox = New System.Windows.Forms.GroupBox
        Me.ChartValWizard = New System.Windows.Forms.Button
        Me.ChartValXAxisLen = New System.Windows.Forms.GroupBox
        Me.ChartValUnit = New System.Windows.Forms.ComboBox
        Me.Label59 = New System.Windows.Forms.Label
        Me.ChartValLenTagSet = New System.Windows.Forms.Button
        Me.ChartValLenTagText = New System.Windows.Forms.TextBox
        Me.ChartValLenConstantText = New System.Windows.Forms.TextBox
        Me.ChartValLenTag = New System.Windows.Forms.RadioButton
        Me.ChartValLenConstant = New System.Windows.Forms.RadioButton
        Me.Label58 = New System.Windows.Forms.Label
        Me.ChartValXAxisTagSet = New System.Windows.Forms.Button
        Me.Label56 = New System.Windows.Forms.Label
        Me.ChartValMin = New System.Windows.Forms.TextBox
        Me.ChartValXAxisTag = New System.Windows.Forms.TextBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.ChartValMax = New System.Windows.Forms.TextBox
        Me.Label57 = New System.Windows.Forms.Label
        Me.ChartValSeries = New System.Windows.Forms.ComboBox
        Me.ChartValArea = New System.Windows.Forms.ComboBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.ChartValTagSet = New System.Windows.Forms.Button
        Me.Label54 = New System.Windows.Forms.Label
        Me.ChartValTag = New System.Windows.Forms.TextBox
        Me.ForeGroupBox = New System.Windows.Forms.GroupBox
        Me.ForeLineWidthCombo = New System.Windows.Forms.ComboBox
        Me.ForeOnColorSet = New System.Windows.Forms.Button
        Me.ForeOffColorSet = New System.Windows.Forms.Button
        Me.ForeLineStyleCombo = New System.Windows.Forms.ComboBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.ForeTransSet = New System.Windows.Forms.Button
        Me.ForeCompareMethod = New System.Windows.Forms.GroupBox
        Me.ForeTriggerTag2Set = New System.Windows.Forms.Button
        Me.ForeTriggerTag2 = New System.Windows.Forms.TextBox
        Me.ForeConstantText = New System.Windows.Forms.TextBox
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.ForeExp_5 = New System.Windows.Forms.RadioButton
        Me.ForeExp_4 = New System.Windows.Forms.RadioButton
        Me.ForeExp_3 = New System.Windows.Forms.RadioButton
        Me.ForeExp_2 = New System.Windows.Forms.RadioButton
        Me.ForeExp_1 = New System.Windows.Forms.RadioButton
        Me.ForeExp_0 = New System.Windows.Forms.RadioButton
        Me.ForeTag = New System.Windows.Forms.RadioButton
        Me.ForeConstant = New System.Windows.Forms.RadioButton
        Me.ForeTriggerTagSet = New System.Windows.Forms.Button
        Me.ForeTriggerTag = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.ForeOnColor = New System.Windows.Forms.TextBox
        Me.ForeOffColor = New System.Windows.Forms.TextBox
        Me.OkimageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UserObjectDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.TreeView2Copy = New System.Windows.Forms.TreeView
        Me.FuncTreeViewCpy = New System.Windows.Forms.TreeView
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.ResizeNumeric = New System.Windows.Forms.NumericUpDown
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OpacityNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.ResizeGroupBox.SuspendLayout()
        CType(Me.SizeHightNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SizeWidthNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        CType(Me.ScreenLocYNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScreenLocXNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage8.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.RefreshNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage9.SuspendLayout()
        CType(Me.ScreenNoNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage10.SuspendLayout()
        CType(Me.RefreshScriptNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.TagUsageGroupBox.SuspendLayout()
        CType(Me.TagUsageDtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ValueGroupBox.SuspendLayout()
        Me.TextGroupBox.SuspendLayout()
        CType(Me.TextLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TextCompareMethod.SuspendLayout()
        Me.TextExpression.SuspendLayout()
        Me.ImageGroupBox.SuspendLayout()
        CType(Me.ImageOnImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageOffImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ImageCompareMethod.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.EnableGroupBox.SuspendLayout()
        Me.EnableCompareMethod.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.SizeGroupBox.SuspendLayout()
        CType(Me.SizeWNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SizeHNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SizeXNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SizeYNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AnimationGroupBox.SuspendLayout()
        Me.AnimationCompareMethod.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.BackGroupBox.SuspendLayout()
        Me.BackCompareMethod.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.FunctionGroupBox.SuspendLayout()
        CType(Me.FuncDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SymValGroupBox.SuspendLayout()
        CType(Me.DiscreteDtGr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StyleGroupBox.SuspendLayout()
        Me.ChartStyleGroupBox.SuspendLayout()
        Me.ChartValGroupBox.SuspendLayout()
        Me.ChartValXAxisLen.SuspendLayout()
        Me.ForeGroupBox.SuspendLayout()
        Me.ForeCompareMethod.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.ResizeNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextAlign
        '
        Me.TextAlign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TextAlign.FormattingEnabled = True
        Me.TextAlign.Location = New System.Drawing.Point(83, 107)
        Me.TextAlign.Name = "TextAlign"
        Me.TextAlign.Size = New System.Drawing.Size(186, 21)
        Me.TextAlign.TabIndex = 9
        Me.ToolTip.SetToolTip(Me.TextAlign, "Align")
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.ImageList = Me.imageList1
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        TreeNode1.ImageIndex = 1
        TreeNode1.Name = "Node9"
        TreeNode1.SelectedImageIndex = 1
        TreeNode1.Text = "Button"
        TreeNode2.ImageIndex = 2
        TreeNode2.Name = "Node10"
        TreeNode2.SelectedImageIndex = 2
        TreeNode2.Text = "Check Box"
        TreeNode3.ImageIndex = 3
        TreeNode3.Name = "Node11"
        TreeNode3.SelectedImageIndex = 3
        TreeNode3.Text = "Combo Box"
        TreeNode4.ImageIndex = 4
        TreeNode4.Name = "Node12"
        TreeNode4.SelectedImageIndex = 4
        TreeNode4.Text = "Data Grid View"
        TreeNode5.ImageIndex = 5
        TreeNode5.Name = "Node13"
        TreeNode5.SelectedImageIndex = 5
        TreeNode5.Text = "Date Time Picker"
        TreeNode6.ImageIndex = 6
        TreeNode6.Name = "Node14"
        TreeNode6.SelectedImageIndex = 6
        TreeNode6.Text = "Group Box"
        TreeNode7.ImageIndex = 7
        TreeNode7.Name = "Node15"
        TreeNode7.SelectedImageIndex = 7
        TreeNode7.Text = "Hor.Scroll Bar"
        TreeNode8.ImageIndex = 31
        TreeNode8.Name = "Node3"
        TreeNode8.SelectedImageIndex = 31
        TreeNode8.Text = "Label"
        TreeNode8.ToolTipText = "Label"
        TreeNode9.ImageIndex = 8
        TreeNode9.Name = "Node16"
        TreeNode9.SelectedImageIndex = 8
        TreeNode9.Text = "Numeric Up Down"
        TreeNode10.ImageIndex = 9
        TreeNode10.Name = "Node17"
        TreeNode10.SelectedImageIndex = 9
        TreeNode10.Text = "Picture Box"
        TreeNode11.ImageIndex = 10
        TreeNode11.Name = "Node18"
        TreeNode11.SelectedImageIndex = 10
        TreeNode11.Text = "Progress Bar"
        TreeNode12.ImageIndex = 11
        TreeNode12.Name = "Node19"
        TreeNode12.SelectedImageIndex = 11
        TreeNode12.Text = "Radio Button"
        TreeNode13.ImageIndex = 12
        TreeNode13.Name = "Node20"
        TreeNode13.SelectedImageIndex = 12
        TreeNode13.Text = "Tab Control"
        TreeNode14.ImageIndex = 13
        TreeNode14.Name = "Node21"
        TreeNode14.SelectedImageIndex = 13
        TreeNode14.Text = "Text Box"
        TreeNode15.ImageIndex = 14
        TreeNode15.Name = "Node22"
        TreeNode15.SelectedImageIndex = 14
        TreeNode15.Text = "Tool Strip"
        TreeNode16.ImageIndex = 15
        TreeNode16.Name = "Node23"
        TreeNode16.SelectedImageIndex = 15
        TreeNode16.Text = "Ver.Scroll Bar"
        TreeNode17.Name = "Node0"
        TreeNode17.Text = ".Net Component"
        TreeNode18.ImageIndex = 16
        TreeNode18.Name = "Node1"
        TreeNode18.SelectedImageIndex = 16
        TreeNode18.Text = "Gauge"
        TreeNode19.ImageIndex = 17
        TreeNode19.Name = "Node2"
        TreeNode19.SelectedImageIndex = 17
        TreeNode19.Text = "Chart"
        TreeNode20.ImageIndex = 18
        TreeNode20.Name = "Node3"
        TreeNode20.SelectedImageIndex = 18
        TreeNode20.Text = "Symbol Factory"
        TreeNode21.ImageIndex = 19
        TreeNode21.Name = "Node4"
        TreeNode21.SelectedImageIndex = 19
        TreeNode21.Text = "Cutaway"
        TreeNode22.ImageIndex = 20
        TreeNode22.Name = "Node5"
        TreeNode22.SelectedImageIndex = 20
        TreeNode22.Text = "Alarm View"
        TreeNode23.ImageIndex = 21
        TreeNode23.Name = "Node6"
        TreeNode23.SelectedImageIndex = 21
        TreeNode23.Text = "Event View"
        TreeNode24.ImageIndex = 22
        TreeNode24.Name = "Node7"
        TreeNode24.SelectedImageIndex = 22
        TreeNode24.Text = "Recipe View"
        TreeNode25.ImageIndex = 24
        TreeNode25.Name = "Node25"
        TreeNode25.SelectedImageIndex = 24
        TreeNode25.Text = "Line"
        TreeNode26.ImageIndex = 25
        TreeNode26.Name = "Node26"
        TreeNode26.SelectedImageIndex = 25
        TreeNode26.Text = "Circle"
        TreeNode27.ImageIndex = 26
        TreeNode27.Name = "Node27"
        TreeNode27.SelectedImageIndex = 26
        TreeNode27.Text = "Rectangle"
        TreeNode28.ImageIndex = 27
        TreeNode28.Name = "Node28"
        TreeNode28.SelectedImageIndex = 27
        TreeNode28.Text = "Icon"
        TreeNode29.ImageIndex = 28
        TreeNode29.Name = "Node29"
        TreeNode29.SelectedImageIndex = 28
        TreeNode29.Text = "Invisible Button"
        TreeNode30.ImageIndex = 23
        TreeNode30.Name = "Node8"
        TreeNode30.SelectedImageIndex = 23
        TreeNode30.Text = "Drawing"
        TreeNode31.ImageIndex = 29
        TreeNode31.Name = "Node0"
        TreeNode31.SelectedImageIndex = 29
        TreeNode31.Text = "ActiveX, Ocx, .Net"
        TreeNode32.ImageIndex = 30
        TreeNode32.Name = "Node0"
        TreeNode32.SelectedImageIndex = 30
        TreeNode32.Text = "User Object"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode17, TreeNode18, TreeNode19, TreeNode20, TreeNode21, TreeNode22, TreeNode23, TreeNode24, TreeNode30, TreeNode31, TreeNode32})
        Me.TreeView1.SelectedImageIndex = 0
        Me.TreeView1.Size = New System.Drawing.Size(160, 537)
        Me.TreeView1.TabIndex = 7
        '
        'imageList1
        '
        Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.imageList1.Images.SetKeyName(0, ".Net.png")
        Me.imageList1.Images.SetKeyName(1, "Button.png")
        Me.imageList1.Images.SetKeyName(2, "Checkbox.png")
        Me.imageList1.Images.SetKeyName(3, "ComboBox.png")
        Me.imageList1.Images.SetKeyName(4, "DataGridView.png")
        Me.imageList1.Images.SetKeyName(5, "DateTimePicker.png")
        Me.imageList1.Images.SetKeyName(6, "GroupBox.png")
        Me.imageList1.Images.SetKeyName(7, "HScrollBar.png")
        Me.imageList1.Images.SetKeyName(8, "NumericUpDown.png")
        Me.imageList1.Images.SetKeyName(9, "PictureBox.png")
        Me.imageList1.Images.SetKeyName(10, "ProgressBar.png")
        Me.imageList1.Images.SetKeyName(11, "RadioButton.png")
        Me.imageList1.Images.SetKeyName(12, "TabControl.png")
        Me.imageList1.Images.SetKeyName(13, "TextBox.png")
        Me.imageList1.Images.SetKeyName(14, "ToolBar.png")
        Me.imageList1.Images.SetKeyName(15, "VScrollBar.png")
        Me.imageList1.Images.SetKeyName(16, "Gauge.png")
        Me.imageList1.Images.SetKeyName(17, "Chart.png")
        Me.imageList1.Images.SetKeyName(18, "SymbolFactory.png")
        Me.imageList1.Images.SetKeyName(19, "Cutaway.png")
        Me.imageList1.Images.SetKeyName(20, "AlarmView.png")
        Me.imageList1.Images.SetKeyName(21, "EventView.png")
        Me.imageList1.Images.SetKeyName(22, "Recipe.png")
        Me.imageList1.Images.SetKeyName(23, "Drawing.png")
        Me.imageList1.Images.SetKeyName(24, "Line.png")
        Me.imageList1.Images.SetKeyName(25, "Shape.png")
        Me.imageList1.Images.SetKeyName(26, "Rectangle.png")
        Me.imageList1.Images.SetKeyName(27, "icon.png")
        Me.imageList1.Images.SetKeyName(28, "invisible.png")
        Me.imageList1.Images.SetKeyName(29, ".Net.png")
        Me.imageList1.Images.SetKeyName(30, "FavoriteStar_16x16.png")
        Me.imageList1.Images.SetKeyName(31, "Label.png")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewButton, Me.OpenCombo, Me.CloseButton, Me.CloseAllButton, Me.ScreenDeleteButton, Me.SaveAsButton, Me.ToolStripSeparator6, Me.ZoomCombo, Me.ScreenProperties, Me.RefreshTagList, Me.HelpButton, Me.ToolStripSeparator1, Me.CutButton, Me.CopyButton, Me.PasteButton, Me.DeleteButton, Me.ToolStripSeparator8, Me.BringToFrontButton, Me.BringToFrontOne, Me.SendToBackButton, Me.SendToBackOne, Me.FindComboBox, Me.ToolStripSeparator2, Me.LeftButton, Me.RightButton, Me.TopButton, Me.BottomButton, Me.ToolStripSeparator3, Me.SpaceObjectHorizontalEqual, Me.SpaceObjectVerticalEqual, Me.ToolStripSeparator4, Me.SizeObjectHorizontalEqual, Me.SizeObjectVerticalEqual, Me.ToolStripSeparator5, Me.AddUserObjectButton, Me.ToolStripSeparator7})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1008, 25)
        Me.ToolStrip1.TabIndex = 8
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'NewButton
        '
        Me.NewButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewButton.Image = CType(resources.GetObject("NewButton.Image"), System.Drawing.Image)
        Me.NewButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(23, 22)
        Me.NewButton.Text = "New"
        '
        'OpenCombo
        '
        Me.OpenCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OpenCombo.DropDownWidth = 200
        Me.OpenCombo.Name = "OpenCombo"
        Me.OpenCombo.Size = New System.Drawing.Size(100, 25)
        Me.OpenCombo.ToolTipText = "Select Screen"
        '
        'CloseButton
        '
        Me.CloseButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CloseButton.Enabled = False
        Me.CloseButton.Image = CType(resources.GetObject("CloseButton.Image"), System.Drawing.Image)
        Me.CloseButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(23, 22)
        Me.CloseButton.Text = "Close Selected Screen"
        '
        'CloseAllButton
        '
        Me.CloseAllButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CloseAllButton.Enabled = False
        Me.CloseAllButton.Image = CType(resources.GetObject("CloseAllButton.Image"), System.Drawing.Image)
        Me.CloseAllButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CloseAllButton.Name = "CloseAllButton"
        Me.CloseAllButton.Size = New System.Drawing.Size(23, 22)
        Me.CloseAllButton.Text = "Close All Screen"
        '
        'ScreenDeleteButton
        '
        Me.ScreenDeleteButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ScreenDeleteButton.Enabled = False
        Me.ScreenDeleteButton.Image = CType(resources.GetObject("ScreenDeleteButton.Image"), System.Drawing.Image)
        Me.ScreenDeleteButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ScreenDeleteButton.Name = "ScreenDeleteButton"
        Me.ScreenDeleteButton.Size = New System.Drawing.Size(23, 22)
        Me.ScreenDeleteButton.Text = "Delete Selected Screen"
        '
        'SaveAsButton
        '
        Me.SaveAsButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveAsButton.Enabled = False
        Me.SaveAsButton.Image = CType(resources.GetObject("SaveAsButton.Image"), System.Drawing.Image)
        Me.SaveAsButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveAsButton.Name = "SaveAsButton"
        Me.SaveAsButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveAsButton.Text = "Save As"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'ZoomCombo
        '
        Me.ZoomCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ZoomCombo.Enabled = False
        Me.ZoomCombo.Items.AddRange(New Object() {"%400", "%200", "%150", "%125", "%100", "%75", "%50"})
        Me.ZoomCombo.Name = "ZoomCombo"
        Me.ZoomCombo.Size = New System.Drawing.Size(75, 25)
        Me.ZoomCombo.ToolTipText = "Zoom"
        '
        'ScreenProperties
        '
        Me.ScreenProperties.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ScreenProperties.Enabled = False
        Me.ScreenProperties.Image = CType(resources.GetObject("ScreenProperties.Image"), System.Drawing.Image)
        Me.ScreenProperties.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ScreenProperties.Name = "ScreenProperties"
        Me.ScreenProperties.Size = New System.Drawing.Size(23, 22)
        Me.ScreenProperties.Text = "Selected Screen Properties"
        '
        'RefreshTagList
        '
        Me.RefreshTagList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RefreshTagList.Enabled = False
        Me.RefreshTagList.Image = CType(resources.GetObject("RefreshTagList.Image"), System.Drawing.Image)
        Me.RefreshTagList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RefreshTagList.Name = "RefreshTagList"
        Me.RefreshTagList.Size = New System.Drawing.Size(23, 22)
        Me.RefreshTagList.Text = "Refresh Tag List"
        '
        'HelpButton
        '
        Me.HelpButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpButton.Image = CType(resources.GetObject("HelpButton.Image"), System.Drawing.Image)
        Me.HelpButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(23, 22)
        Me.HelpButton.Text = "Help"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'CutButton
        '
        Me.CutButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CutButton.Enabled = False
        Me.CutButton.Image = CType(resources.GetObject("CutButton.Image"), System.Drawing.Image)
        Me.CutButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CutButton.Name = "CutButton"
        Me.CutButton.Size = New System.Drawing.Size(23, 22)
        Me.CutButton.Text = "Cut"
        '
        'CopyButton
        '
        Me.CopyButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CopyButton.Enabled = False
        Me.CopyButton.Image = CType(resources.GetObject("CopyButton.Image"), System.Drawing.Image)
        Me.CopyButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopyButton.Name = "CopyButton"
        Me.CopyButton.Size = New System.Drawing.Size(23, 22)
        Me.CopyButton.Text = "Copy"
        '
        'PasteButton
        '
        Me.PasteButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PasteButton.Enabled = False
        Me.PasteButton.Image = CType(resources.GetObject("PasteButton.Image"), System.Drawing.Image)
        Me.PasteButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PasteButton.Name = "PasteButton"
        Me.PasteButton.Size = New System.Drawing.Size(23, 22)
        Me.PasteButton.Text = "Paste"
        '
        'DeleteButton
        '
        Me.DeleteButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteButton.Enabled = False
        Me.DeleteButton.Image = CType(resources.GetObject("DeleteButton.Image"), System.Drawing.Image)
        Me.DeleteButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(23, 22)
        Me.DeleteButton.Text = "Delete Object"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'BringToFrontButton
        '
        Me.BringToFrontButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BringToFrontButton.Enabled = False
        Me.BringToFrontButton.Image = CType(resources.GetObject("BringToFrontButton.Image"), System.Drawing.Image)
        Me.BringToFrontButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BringToFrontButton.Name = "BringToFrontButton"
        Me.BringToFrontButton.Size = New System.Drawing.Size(23, 22)
        Me.BringToFrontButton.Text = "Bring To Front"
        '
        'BringToFrontOne
        '
        Me.BringToFrontOne.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BringToFrontOne.Enabled = False
        Me.BringToFrontOne.Image = CType(resources.GetObject("BringToFrontOne.Image"), System.Drawing.Image)
        Me.BringToFrontOne.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BringToFrontOne.Name = "BringToFrontOne"
        Me.BringToFrontOne.Size = New System.Drawing.Size(23, 22)
        Me.BringToFrontOne.Text = "Bring To Front One Level"
        '
        'SendToBackButton
        '
        Me.SendToBackButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SendToBackButton.Enabled = False
        Me.SendToBackButton.Image = CType(resources.GetObject("SendToBackButton.Image"), System.Drawing.Image)
        Me.SendToBackButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SendToBackButton.Name = "SendToBackButton"
        Me.SendToBackButton.Size = New System.Drawing.Size(23, 22)
        Me.SendToBackButton.Text = "Send To Back"
        '
        'SendToBackOne
        '
        Me.SendToBackOne.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SendToBackOne.Enabled = False
        Me.SendToBackOne.Image = CType(resources.GetObject("SendToBackOne.Image"), System.Drawing.Image)
        Me.SendToBackOne.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SendToBackOne.Name = "SendToBackOne"
        Me.SendToBackOne.Size = New System.Drawing.Size(23, 22)
        Me.SendToBackOne.Text = "Send To Back One Level"
        '
        'FindComboBox
        '
        Me.FindComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FindComboBox.DropDownWidth = 200
        Me.FindComboBox.Enabled = False
        Me.FindComboBox.Name = "FindComboBox"
        Me.FindComboBox.Size = New System.Drawing.Size(100, 25)
        Me.FindComboBox.ToolTipText = "Find Scada Object"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'LeftButton
        '
        Me.LeftButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LeftButton.Enabled = False
        Me.LeftButton.Image = CType(resources.GetObject("LeftButton.Image"), System.Drawing.Image)
        Me.LeftButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LeftButton.Name = "LeftButton"
        Me.LeftButton.Size = New System.Drawing.Size(23, 22)
        Me.LeftButton.Text = "Left Alignment"
        '
        'RightButton
        '
        Me.RightButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RightButton.Enabled = False
        Me.RightButton.Image = CType(resources.GetObject("RightButton.Image"), System.Drawing.Image)
        Me.RightButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RightButton.Name = "RightButton"
        Me.RightButton.Size = New System.Drawing.Size(23, 22)
        Me.RightButton.Text = "Right Alignment"
        '
        'TopButton
        '
        Me.TopButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TopButton.Enabled = False
        Me.TopButton.Image = CType(resources.GetObject("TopButton.Image"), System.Drawing.Image)
        Me.TopButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TopButton.Name = "TopButton"
        Me.TopButton.Size = New System.Drawing.Size(23, 22)
        Me.TopButton.Text = "Top Alignment"
        '
        'BottomButton
        '
        Me.BottomButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BottomButton.Enabled = False
        Me.BottomButton.Image = CType(resources.GetObject("BottomButton.Image"), System.Drawing.Image)
        Me.BottomButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BottomButton.Name = "BottomButton"
        Me.BottomButton.Size = New System.Drawing.Size(23, 22)
        Me.BottomButton.Text = "Bottom Alignment"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'SpaceObjectHorizontalEqual
        '
        Me.SpaceObjectHorizontalEqual.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SpaceObjectHorizontalEqual.Enabled = False
        Me.SpaceObjectHorizontalEqual.Image = CType(resources.GetObject("SpaceObjectHorizontalEqual.Image"), System.Drawing.Image)
        Me.SpaceObjectHorizontalEqual.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SpaceObjectHorizontalEqual.Name = "SpaceObjectHorizontalEqual"
        Me.SpaceObjectHorizontalEqual.Size = New System.Drawing.Size(23, 22)
        Me.SpaceObjectHorizontalEqual.Text = "Space Object Horizontal Equal"
        '
        'SpaceObjectVerticalEqual
        '
        Me.SpaceObjectVerticalEqual.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SpaceObjectVerticalEqual.Enabled = False
        Me.SpaceObjectVerticalEqual.Image = CType(resources.GetObject("SpaceObjectVerticalEqual.Image"), System.Drawing.Image)
        Me.SpaceObjectVerticalEqual.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SpaceObjectVerticalEqual.Name = "SpaceObjectVerticalEqual"
        Me.SpaceObjectVerticalEqual.Size = New System.Drawing.Size(23, 22)
        Me.SpaceObjectVerticalEqual.Text = "Space Object Vertical Equal"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'SizeObjectHorizontalEqual
        '
        Me.SizeObjectHorizontalEqual.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SizeObjectHorizontalEqual.Enabled = False
        Me.SizeObjectHorizontalEqual.Image = CType(resources.GetObject("SizeObjectHorizontalEqual.Image"), System.Drawing.Image)
        Me.SizeObjectHorizontalEqual.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SizeObjectHorizontalEqual.Name = "SizeObjectHorizontalEqual"
        Me.SizeObjectHorizontalEqual.Size = New System.Drawing.Size(23, 22)
        Me.SizeObjectHorizontalEqual.Text = "Size Object Horizontal Equal"
        '
        'SizeObjectVerticalEqual
        '
        Me.SizeObjectVerticalEqual.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SizeObjectVerticalEqual.Enabled = False
        Me.SizeObjectVerticalEqual.Image = CType(resources.GetObject("SizeObjectVerticalEqual.Image"), System.Drawing.Image)
        Me.SizeObjectVerticalEqual.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SizeObjectVerticalEqual.Name = "SizeObjectVerticalEqual"
        Me.SizeObjectVerticalEqual.Size = New System.Drawing.Size(23, 22)
        Me.SizeObjectVerticalEqual.Text = "Size Object Vertical Equal"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'AddUserObjectButton
        '
        Me.AddUserObjectButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddUserObjectButton.Enabled = False
        Me.AddUserObjectButton.Image = CType(resources.GetObject("AddUserObjectButton.Image"), System.Drawing.Image)
        Me.AddUserObjectButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddUserObjectButton.Name = "AddUserObjectButton"
        Me.AddUserObjectButton.Size = New System.Drawing.Size(23, 22)
        Me.AddUserObjectButton.Text = "Add User Object"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TreeView1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(848, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(160, 537)
        Me.Panel1.TabIndex = 10
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TabControl1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 25)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(160, 537)
        Me.Panel2.TabIndex = 14
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub
End Class
