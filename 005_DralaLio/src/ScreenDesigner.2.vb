Partial Public Class ScreenDesigner
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Layout", 20, 20)
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Item", 0, 0)
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Text", 1, 1)
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Tab Page", 2, 2)
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Column", 3, 3)
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Row", 4, 4)
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Item", 5, 5)
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Image", 6, 6)
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Fore Color", 7, 7)
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Back Color", 8, 8)
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Style", 9, 9)
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Animation", 10, 10)
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Value", 11, 11)
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Value", 12, 12)
        Dim TreeNode15 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Function", 13, 13)
        Dim TreeNode16 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Enable", 14, 14)
        Dim TreeNode17 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Mirror Line", 15, 15)
        Dim TreeNode18 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Wizard", 16, 16)
        Dim TreeNode19 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Properties", 17, 17)
        Dim TreeNode20 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Xml")
        Dim TreeNode21 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Refresh Time")
        Dim TreeNode22 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Quick Replace")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScreenDesigner))
        Me.ValueDecPlace.Size = New System.Drawing.Size(186, 21)
        Me.ValueDecPlace.TabIndex = 57
        Me.ValueGaugeWizard.Image = CType(resources.GetObject("ValueGaugeWizard.Image"), System.Drawing.Image)
        Me.ValueGaugeWizard.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ValueGaugeWizard.Location = New System.Drawing.Point(429, 99)
        Me.ValueGaugeWizard.Name = "ValueGaugeWizard"
        Me.ValueGaugeWizard.Size = New System.Drawing.Size(97, 53)
        Me.ValueGaugeWizard.TabIndex = 42
        Me.ValueGaugeWizard.Text = "Wizard"
        Me.ValueGaugeWizard.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ValueGaugeWizard.UseVisualStyleBackColor = True
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(6, 18)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(43, 13)
        Me.Label67.TabIndex = 65
        Me.Label67.Text = "Control:"
        '
        'ValueGaugeControl
        '
        Me.ValueGaugeControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ValueGaugeControl.FormattingEnabled = True
        Me.ValueGaugeControl.Items.AddRange(New Object() {"0", "0,0", "0,00", "0,000", "0,0000", "0,00000", "0,000000", "0,0000000", "0,00000000", "0,000000000"})
        Me.ValueGaugeControl.Location = New System.Drawing.Point(83, 13)
        Me.ValueGaugeControl.Name = "ValueGaugeControl"
        Me.ValueGaugeControl.Size = New System.Drawing.Size(186, 21)
        Me.ValueGaugeControl.TabIndex = 64
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(280, 74)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(77, 13)
        Me.Label66.TabIndex = 63
        Me.Label66.Text = "Large Change:"
        '
        'ValueLargeChange
        '
        Me.ValueLargeChange.Location = New System.Drawing.Point(357, 72)
        Me.ValueLargeChange.Name = "ValueLargeChange"
        Me.ValueLargeChange.Size = New System.Drawing.Size(169, 20)
        Me.ValueLargeChange.TabIndex = 62
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(280, 45)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(75, 13)
        Me.Label65.TabIndex = 61
        Me.Label65.Text = "Small Change:"
        '
        'ValueSmallChange
        '
        Me.ValueSmallChange.Location = New System.Drawing.Point(357, 43)
        Me.ValueSmallChange.Name = "ValueSmallChange"
        Me.ValueSmallChange.Size = New System.Drawing.Size(169, 20)
        Me.ValueSmallChange.TabIndex = 60
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(280, 17)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(73, 13)
        Me.Label64.TabIndex = 59
        Me.Label64.Text = "Inc-Dec Step:"
        '
        'ValIncDecStep
        '
        Me.ValIncDecStep.Location = New System.Drawing.Point(357, 15)
        Me.ValIncDecStep.Name = "ValIncDecStep"
        Me.ValIncDecStep.Size = New System.Drawing.Size(169, 20)
        Me.ValIncDecStep.TabIndex = 58
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(6, 131)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(78, 13)
        Me.Label63.TabIndex = 56
        Me.Label63.Text = "Decimal Place:"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(6, 102)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(57, 13)
        Me.Label61.TabIndex = 55
        Me.Label61.Text = "Min.Value:"
        '
        'ValueMin
        '
        Me.ValueMin.Location = New System.Drawing.Point(83, 100)
        Me.ValueMin.Name = "ValueMin"
        Me.ValueMin.Size = New System.Drawing.Size(186, 20)
        Me.ValueMin.TabIndex = 54
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(6, 74)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(60, 13)
        Me.Label62.TabIndex = 53
        Me.Label62.Text = "Max.Value:"
        '
        'ValueMax
        '
        Me.ValueMax.Location = New System.Drawing.Point(83, 72)
        Me.ValueMax.Name = "ValueMax"
        Me.ValueMax.Size = New System.Drawing.Size(186, 20)
        Me.ValueMax.TabIndex = 52
        '
        'ValueTagSet
        '
        Me.ValueTagSet.Location = New System.Drawing.Point(236, 42)
        Me.ValueTagSet.Name = "ValueTagSet"
        Me.ValueTagSet.Size = New System.Drawing.Size(33, 23)
        Me.ValueTagSet.TabIndex = 47
        Me.ValueTagSet.Text = "Set"
        Me.ValueTagSet.UseVisualStyleBackColor = True
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(6, 45)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(59, 13)
        Me.Label60.TabIndex = 46
        Me.Label60.Text = "Value Tag:"
        '
        'ValueTag
        '
        Me.ValueTag.Location = New System.Drawing.Point(83, 43)
        Me.ValueTag.Name = "ValueTag"
        Me.ValueTag.ReadOnly = True
        Me.ValueTag.Size = New System.Drawing.Size(147, 20)
        Me.ValueTag.TabIndex = 45
        '
        'TipsGroupBox
        '
        Me.TipsGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TipsGroupBox.Location = New System.Drawing.Point(671, 0)
        Me.TipsGroupBox.Name = "TipsGroupBox"
        Me.TipsGroupBox.Size = New System.Drawing.Size(14, 160)
        Me.TipsGroupBox.TabIndex = 21
        Me.TipsGroupBox.TabStop = False
        Me.TipsGroupBox.Text = "Tips"
        '
        'TreeView2
        '
        Me.TreeView2.Dock = System.Windows.Forms.DockStyle.Left
        Me.TreeView2.ImageIndex = 0
        Me.TreeView2.ImageList = Me.ObjectPropertyImage
        Me.TreeView2.Location = New System.Drawing.Point(0, 0)
        Me.TreeView2.Name = "TreeView2"
        TreeNode1.ImageIndex = 20
        TreeNode1.Name = "Node0"
        TreeNode1.SelectedImageIndex = 20
        TreeNode1.Text = "Layout"
        TreeNode2.ImageIndex = 0
        TreeNode2.Name = "Node0"
        TreeNode2.SelectedImageIndex = 0
        TreeNode2.Text = "Item"
        TreeNode3.ImageIndex = 1
        TreeNode3.Name = "Node1"
        TreeNode3.SelectedImageIndex = 1
        TreeNode3.Text = "Text"
        TreeNode4.ImageIndex = 2
        TreeNode4.Name = "Node2"
        TreeNode4.SelectedImageIndex = 2
        TreeNode4.Text = "Tab Page"
        TreeNode5.ImageIndex = 3
        TreeNode5.Name = "Node3"
        TreeNode5.SelectedImageIndex = 3
        TreeNode5.Text = "Column"
        TreeNode6.ImageIndex = 4
        TreeNode6.Name = "Node4"
        TreeNode6.SelectedImageIndex = 4
        TreeNode6.Text = "Row"
        TreeNode7.ImageIndex = 5
        TreeNode7.Name = "Node5"
        TreeNode7.SelectedImageIndex = 5
        TreeNode7.Text = "Item"
        TreeNode8.ImageIndex = 6
        TreeNode8.Name = "Node6"
        TreeNode8.SelectedImageIndex = 6
        TreeNode8.Text = "Image"
        TreeNode9.ImageIndex = 7
        TreeNode9.Name = "Node7"
        TreeNode9.SelectedImageIndex = 7
        TreeNode9.Text = "Fore Color"
        TreeNode10.ImageIndex = 8
        TreeNode10.Name = "Node8"
        TreeNode10.SelectedImageIndex = 8
        TreeNode10.Text = "Back Color"
        TreeNode11.ImageIndex = 9
        TreeNode11.Name = "Node9"
        TreeNode11.SelectedImageIndex = 9
        TreeNode11.Text = "Style"
        TreeNode12.ImageIndex = 10
        TreeNode12.Name = "Node10"
        TreeNode12.SelectedImageIndex = 10
        TreeNode12.Text = "Animation"
        TreeNode13.ImageIndex = 11
        TreeNode13.Name = "Node11"
        TreeNode13.SelectedImageIndex = 11
        TreeNode13.Text = "Value"
        TreeNode14.ImageIndex = 12
        TreeNode14.Name = "Node12"
        TreeNode14.SelectedImageIndex = 12
        TreeNode14.Text = "Value"
        TreeNode15.ImageIndex = 13
        TreeNode15.Name = "Node13"
        TreeNode15.SelectedImageIndex = 13
        TreeNode15.Text = "Function"
        TreeNode16.ImageIndex = 14
        TreeNode16.Name = "Node14"
        TreeNode16.SelectedImageIndex = 14
        TreeNode16.Text = "Enable"
        TreeNode17.ImageIndex = 15
        TreeNode17.Name = "Node16"
        TreeNode17.SelectedImageIndex = 15
        TreeNode17.Text = "Mirror Line"
        TreeNode18.ImageIndex = 16
        TreeNode18.Name = "Node17"
        TreeNode18.SelectedImageIndex = 16
        TreeNode18.Text = "Wizard"
        TreeNode19.ImageIndex = 17
        TreeNode19.Name = "Node18"
        TreeNode19.SelectedImageIndex = 17
        TreeNode19.Text = "Properties"
        TreeNode20.ImageKey = "Xml.png"
        TreeNode20.Name = "Node20"
        TreeNode20.SelectedImageIndex = 18
        TreeNode20.Text = "Xml"
        TreeNode21.ImageKey = "Refresh.png"
        TreeNode21.Name = "Node21"
        TreeNode21.SelectedImageIndex = 19
        TreeNode21.Text = "Refresh Time"
        TreeNode22.ImageKey = "XSDSchema_AllIcon.png"
        TreeNode22.Name = "Node0"
        TreeNode22.Text = "Quick Replace"
        Me.TreeView2.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4, TreeNode5, TreeNode6, TreeNode7, TreeNode8, TreeNode9, TreeNode10, TreeNode11, TreeNode12, TreeNode13, TreeNode14, TreeNode15, TreeNode16, TreeNode17, TreeNode18, TreeNode19, TreeNode20, TreeNode21, TreeNode22})
        Me.TreeView2.SelectedImageIndex = 0
        Me.TreeView2.Size = New System.Drawing.Size(135, 160)
        Me.TreeView2.TabIndex = 0
        '
        'ObjectPropertyImage
        '
        Me.ObjectPropertyImage.ImageStream = CType(resources.GetObject("ObjectPropertyImage.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ObjectPropertyImage.TransparentColor = System.Drawing.Color.Transparent
        Me.ObjectPropertyImage.Images.SetKeyName(0, "Item.png")
        Me.ObjectPropertyImage.Images.SetKeyName(1, "Text.png")
        Me.ObjectPropertyImage.Images.SetKeyName(2, "TabPage.png")
        Me.ObjectPropertyImage.Images.SetKeyName(3, "Col.png")
        Me.ObjectPropertyImage.Images.SetKeyName(4, "Row.png")
        Me.ObjectPropertyImage.Images.SetKeyName(5, "Item.png")
        Me.ObjectPropertyImage.Images.SetKeyName(6, "image.png")
        Me.ObjectPropertyImage.Images.SetKeyName(7, "Forecolor.png")
        Me.ObjectPropertyImage.Images.SetKeyName(8, "BackColor.png")
        Me.ObjectPropertyImage.Images.SetKeyName(9, "Style.png")
        Me.ObjectPropertyImage.Images.SetKeyName(10, "Animate.png")
        Me.ObjectPropertyImage.Images.SetKeyName(11, "Value.png")
        Me.ObjectPropertyImage.Images.SetKeyName(12, "Value.png")
        Me.ObjectPropertyImage.Images.SetKeyName(13, "Function.png")
        Me.ObjectPropertyImage.Images.SetKeyName(14, "Keys2.png")
        Me.ObjectPropertyImage.Images.SetKeyName(15, "MirrorLine.png")
        Me.ObjectPropertyImage.Images.SetKeyName(16, "wizard.png")
        Me.ObjectPropertyImage.Images.SetKeyName(17, "Properties.png")
        Me.ObjectPropertyImage.Images.SetKeyName(18, "Xml.png")
        Me.ObjectPropertyImage.Images.SetKeyName(19, "Refresh.png")
        Me.ObjectPropertyImage.Images.SetKeyName(20, "AlignToGridHS.png")
        Me.ObjectPropertyImage.Images.SetKeyName(21, "compareversionsHS.png")
        '
        'TextGroupBox
        '
        Me.TextGroupBox.Controls.Add(Me.TextFontSet)
        Me.TextGroupBox.Controls.Add(Me.TextMultiLine)
        Me.TextGroupBox.Controls.Add(Me.Label23)
        Me.TextGroupBox.Controls.Add(Me.Label19)
        Me.TextGroupBox.Controls.Add(Me.TextFont)
        Me.TextGroupBox.Controls.Add(Me.Label24)
        Me.TextGroupBox.Controls.Add(Me.TextLength)
        Me.TextGroupBox.Controls.Add(Me.TextAlign)
        Me.TextGroupBox.Controls.Add(Me.Label22)
        Me.TextGroupBox.Controls.Add(Me.TextToolTip)
        Me.TextGroupBox.Controls.Add(Me.TextCompareMethod)
        Me.TextGroupBox.Controls.Add(Me.TextTriggerTagSet)
        Me.TextGroupBox.Controls.Add(Me.TextTriggerTag)
        Me.TextGroupBox.Controls.Add(Me.Label17)
        Me.TextGroupBox.Controls.Add(Me.Label21)
        Me.TextGroupBox.Controls.Add(Me.Label18)
        Me.TextGroupBox.Controls.Add(Me.OnText)
        Me.TextGroupBox.Controls.Add(Me.OffText)
        Me.TextGroupBox.Location = New System.Drawing.Point(135, 0)
        Me.TextGroupBox.Name = "TextGroupBox"
        Me.TextGroupBox.Size = New System.Drawing.Size(533, 160)
        Me.TextGroupBox.TabIndex = 21
        Me.TextGroupBox.TabStop = False
        Me.TextGroupBox.Visible = False
        '
        'TextFontSet
        '
        Me.TextFontSet.Location = New System.Drawing.Point(236, 82)
        Me.TextFontSet.Name = "TextFontSet"
        Me.TextFontSet.Size = New System.Drawing.Size(33, 23)
        Me.TextFontSet.TabIndex = 25
        Me.TextFontSet.Text = "Set"
        Me.TextFontSet.UseVisualStyleBackColor = True
        '
        'TextMultiLine
        '
        Me.TextMultiLine.AutoSize = True
        Me.TextMultiLine.Location = New System.Drawing.Point(165, 135)
        Me.TextMultiLine.Name = "TextMultiLine"
        Me.TextMultiLine.Size = New System.Drawing.Size(100, 17)
        Me.TextMultiLine.TabIndex = 21
        Me.TextMultiLine.Text = "Enable Multiline"
        Me.TextMultiLine.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 134)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(66, 13)
        Me.Label23.TabIndex = 12
        Me.Label23.Text = "Max.Length:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 86)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(31, 13)
        Me.Label19.TabIndex = 24
        Me.Label19.Text = "Font:"
        '
        'TextFont
        '
        Me.TextFont.Location = New System.Drawing.Point(83, 83)
        Me.TextFont.Name = "TextFont"
        Me.TextFont.ReadOnly = True
        Me.TextFont.Size = New System.Drawing.Size(147, 20)
        Me.TextFont.TabIndex = 23
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(6, 62)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(42, 13)
        Me.Label24.TabIndex = 22
        Me.Label24.Text = "Tooltip:"
        '
        'TextLength
        '
        Me.TextLength.Location = New System.Drawing.Point(83, 132)
        Me.TextLength.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.TextLength.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TextLength.Name = "TextLength"
        Me.TextLength.Size = New System.Drawing.Size(59, 20)
        Me.TextLength.TabIndex = 11
        Me.TextLength.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(6, 110)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(57, 13)
        Me.Label22.TabIndex = 10
        Me.Label22.Text = "Text Align:"
        '
        'TextToolTip
        '
        Me.TextToolTip.Location = New System.Drawing.Point(83, 59)
        Me.TextToolTip.Name = "TextToolTip"
        Me.TextToolTip.Size = New System.Drawing.Size(186, 20)
        Me.TextToolTip.TabIndex = 21
        '
        'TextCompareMethod
        '
        Me.TextCompareMethod.Controls.Add(Me.TextTriggerTag2Set)
        Me.TextCompareMethod.Controls.Add(Me.TextTriggerTag2)
        Me.TextCompareMethod.Controls.Add(Me.TextConstantText)
        Me.TextCompareMethod.Controls.Add(Me.TextExpression)
        Me.TextCompareMethod.Controls.Add(Me.TextTag)
        Me.TextCompareMethod.Controls.Add(Me.TextConstant)
        Me.TextCompareMethod.Location = New System.Drawing.Point(274, 38)
        Me.TextCompareMethod.Name = "TextCompareMethod"
        Me.TextCompareMethod.Size = New System.Drawing.Size(255, 118)
        Me.TextCompareMethod.TabIndex = 13
        Me.TextCompareMethod.TabStop = False
        Me.TextCompareMethod.Text = "Compare Method"
        '
        'TextTriggerTag2Set
        '
        Me.TextTriggerTag2Set.Location = New System.Drawing.Point(216, 42)
        Me.TextTriggerTag2Set.Name = "TextTriggerTag2Set"
        Me.TextTriggerTag2Set.Size = New System.Drawing.Size(33, 23)
        Me.TextTriggerTag2Set.TabIndex = 16
        Me.TextTriggerTag2Set.Text = "Set"
        Me.TextTriggerTag2Set.UseVisualStyleBackColor = True
        '
        'TextTriggerTag2
        '
        Me.TextTriggerTag2.Location = New System.Drawing.Point(72, 44)
        Me.TextTriggerTag2.Name = "TextTriggerTag2"
        Me.TextTriggerTag2.ReadOnly = True
        Me.TextTriggerTag2.Size = New System.Drawing.Size(138, 20)
        Me.TextTriggerTag2.TabIndex = 15
        '
        'TextConstantText
        '
        Me.TextConstantText.Location = New System.Drawing.Point(72, 18)
        Me.TextConstantText.Name = "TextConstantText"
        Me.TextConstantText.Size = New System.Drawing.Size(177, 20)
        Me.TextConstantText.TabIndex = 14
        '
        'TextExpression
        '
        Me.TextExpression.Controls.Add(Me.TextExp_5)
        Me.TextExpression.Controls.Add(Me.TextExp_4)
        Me.TextExpression.Controls.Add(Me.TextExp_3)
        Me.TextExpression.Controls.Add(Me.TextExp_2)
        Me.TextExpression.Controls.Add(Me.TextExp_1)
        Me.TextExpression.Controls.Add(Me.TextExp_0)
        Me.TextExpression.Location = New System.Drawing.Point(6, 71)
        Me.TextExpression.Name = "TextExpression"
        Me.TextExpression.Size = New System.Drawing.Size(243, 44)
        Me.TextExpression.TabIndex = 12
        Me.TextExpression.TabStop = False
        Me.TextExpression.Text = "Expression"
        '
        'TextExp_5
        '
        Me.TextExp_5.AutoSize = True
        Me.TextExp_5.Location = New System.Drawing.Point(200, 19)
        Me.TextExp_5.Name = "TextExp_5"
        Me.TextExp_5.Size = New System.Drawing.Size(37, 17)
        Me.TextExp_5.TabIndex = 12
        Me.TextExp_5.TabStop = True
        Me.TextExp_5.Text = "<>"
        Me.TextExp_5.UseVisualStyleBackColor = True
        '
        'TextExp_4
        '
        Me.TextExp_4.AutoSize = True
        Me.TextExp_4.Location = New System.Drawing.Point(157, 19)
        Me.TextExp_4.Name = "TextExp_4"
        Me.TextExp_4.Size = New System.Drawing.Size(37, 17)
        Me.TextExp_4.TabIndex = 11
        Me.TextExp_4.TabStop = True
        Me.TextExp_4.Text = "<="
        Me.TextExp_4.UseVisualStyleBackColor = True
        '
        'TextExp_3
        '
        Me.TextExp_3.AutoSize = True
        Me.TextExp_3.Location = New System.Drawing.Point(120, 19)
        Me.TextExp_3.Name = "TextExp_3"
        Me.TextExp_3.Size = New System.Drawing.Size(31, 17)
        Me.TextExp_3.TabIndex = 10
        Me.TextExp_3.TabStop = True
        Me.TextExp_3.Text = "<"
        Me.TextExp_3.UseVisualStyleBackColor = True
        '
        'TextExp_2
        '
        Me.TextExp_2.AutoSize = True
        Me.TextExp_2.Location = New System.Drawing.Point(77, 19)
        Me.TextExp_2.Name = "TextExp_2"
        Me.TextExp_2.Size = New System.Drawing.Size(37, 17)
        Me.TextExp_2.TabIndex = 9
        Me.TextExp_2.TabStop = True
        Me.TextExp_2.Text = ">="
        Me.TextExp_2.UseVisualStyleBackColor = True
        '
        'TextExp_1
        '
        Me.TextExp_1.AutoSize = True
        Me.TextExp_1.Location = New System.Drawing.Point(42, 19)
        Me.TextExp_1.Name = "TextExp_1"
        Me.TextExp_1.Size = New System.Drawing.Size(31, 17)
        Me.TextExp_1.TabIndex = 8
        Me.TextExp_1.TabStop = True
        Me.TextExp_1.Text = ">"
        Me.TextExp_1.UseVisualStyleBackColor = True
        '
        'TextExp_0
        '
        Me.TextExp_0.AutoSize = True
        Me.TextExp_0.Location = New System.Drawing.Point(7, 19)
        Me.TextExp_0.Name = "TextExp_0"
        Me.TextExp_0.Size = New System.Drawing.Size(31, 17)
        Me.TextExp_0.TabIndex = 7
        Me.TextExp_0.TabStop = True
        Me.TextExp_0.Text = "="
        Me.TextExp_0.UseVisualStyleBackColor = True
        '
        'TextTag
        '
        Me.TextTag.AutoSize = True
        Me.TextTag.Location = New System.Drawing.Point(6, 45)
        Me.TextTag.Name = "TextTag"
        Me.TextTag.Size = New System.Drawing.Size(44, 17)
        Me.TextTag.TabIndex = 9
        Me.TextTag.TabStop = True
        Me.TextTag.Text = "Tag"
        Me.TextTag.UseVisualStyleBackColor = True
        '
        'TextConstant
        '
        Me.TextConstant.AutoSize = True
        Me.TextConstant.Location = New System.Drawing.Point(6, 19)
        Me.TextConstant.Name = "TextConstant"
        Me.TextConstant.Size = New System.Drawing.Size(67, 17)
        Me.TextConstant.TabIndex = 8
        Me.TextConstant.TabStop = True
        Me.TextConstant.Text = "Constant"
        Me.TextConstant.UseVisualStyleBackColor = True
        '
        'TextTriggerTagSet
        '
        Me.TextTriggerTagSet.Location = New System.Drawing.Point(490, 11)
        Me.TextTriggerTagSet.Name = "TextTriggerTagSet"
        Me.TextTriggerTagSet.Size = New System.Drawing.Size(33, 23)
        Me.TextTriggerTagSet.TabIndex = 7
        Me.TextTriggerTagSet.Text = "Set"
        Me.TextTriggerTagSet.UseVisualStyleBackColor = True
        '
        'TextTriggerTag
        '
        Me.TextTriggerTag.Location = New System.Drawing.Point(346, 13)
        Me.TextTriggerTag.Name = "TextTriggerTag"
        Me.TextTriggerTag.ReadOnly = True
        Me.TextTriggerTag.Size = New System.Drawing.Size(138, 20)
        Me.TextTriggerTag.TabIndex = 6
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 40)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(48, 13)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "On Text:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(277, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(65, 13)
        Me.Label21.TabIndex = 5
        Me.Label21.Text = "Trigger Tag:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(48, 13)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "Off Text:"
        '
        'OnText
        '
        Me.OnText.Location = New System.Drawing.Point(83, 37)
        Me.OnText.Name = "OnText"
        Me.OnText.Size = New System.Drawing.Size(186, 20)
        Me.OnText.TabIndex = 1
        '
        'OffText
        '
        Me.OffText.Location = New System.Drawing.Point(83, 13)
        Me.OffText.Name = "OffText"
        Me.OffText.Size = New System.Drawing.Size(186, 20)
        Me.OffText.TabIndex = 3
        '
        'ImageGroupBox
        '
        Me.ImageGroupBox.Controls.Add(Me.ImageOnImage)
        Me.ImageGroupBox.Controls.Add(Me.ImageOnImageSet)
        Me.ImageGroupBox.Controls.Add(Me.Label35)
        Me.ImageGroupBox.Controls.Add(Me.ImageOffImage)
        Me.ImageGroupBox.Controls.Add(Me.ImageOffImageSet)
        Me.ImageGroupBox.Controls.Add(Me.Label34)
        Me.ImageGroupBox.Controls.Add(Me.ImageCompareMethod)
        Me.ImageGroupBox.Controls.Add(Me.ImageTriggerSet)
        Me.ImageGroupBox.Controls.Add(Me.ImageTriggerTag)
        Me.ImageGroupBox.Controls.Add(Me.Label30)
        Me.ImageGroupBox.Location = New System.Drawing.Point(135, 0)
        Me.ImageGroupBox.Name = "ImageGroupBox"
        Me.ImageGroupBox.Size = New System.Drawing.Size(533, 160)
        Me.ImageGroupBox.TabIndex = 21
        Me.ImageGroupBox.TabStop = False
        '
        'ImageOnImage
        '
        Me.ImageOnImage.Location = New System.Drawing.Point(63, 86)
        Me.ImageOnImage.Name = "ImageOnImage"
        Me.ImageOnImage.Size = New System.Drawing.Size(167, 63)
        Me.ImageOnImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ImageOnImage.TabIndex = 50
        Me.ImageOnImage.TabStop = False
        '
        'ImageOnImageSet
        '
        Me.ImageOnImageSet.Location = New System.Drawing.Point(236, 86)
        Me.ImageOnImageSet.Name = "ImageOnImageSet"
        Me.ImageOnImageSet.Size = New System.Drawing.Size(33, 23)
        Me.ImageOnImageSet.TabIndex = 49
        Me.ImageOnImageSet.Text = "Set"
        Me.ImageOnImageSet.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(6, 90)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(56, 13)
        Me.Label35.TabIndex = 48
        Me.Label35.Text = "On Image:"
        '
        'ImageOffImage
        '
        Me.ImageOffImage.Location = New System.Drawing.Point(63, 12)
        Me.ImageOffImage.Name = "ImageOffImage"
        Me.ImageOffImage.Size = New System.Drawing.Size(167, 63)
        Me.ImageOffImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ImageOffImage.TabIndex = 47
        Me.ImageOffImage.TabStop = False
        '
        'ImageOffImageSet
        '
        Me.ImageOffImageSet.Location = New System.Drawing.Point(236, 12)
        Me.ImageOffImageSet.Name = "ImageOffImageSet"
        Me.ImageOffImageSet.Size = New System.Drawing.Size(33, 23)
        Me.ImageOffImageSet.TabIndex = 46
        Me.ImageOffImageSet.Text = "Set"
        Me.ImageOffImageSet.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(6, 16)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(56, 13)
        Me.Label34.TabIndex = 45
        Me.Label34.Text = "Off Image:"
        '
        'ImageCompareMethod
        '
        Me.ImageCompareMethod.Controls.Add(Me.ImageTriggerTag2Set)
        Me.ImageCompareMethod.Controls.Add(Me.ImageTriggerTag2)
        Me.ImageCompareMethod.Controls.Add(Me.ImageConstantText)
        Me.ImageCompareMethod.Controls.Add(Me.GroupBox14)
        Me.ImageCompareMethod.Controls.Add(Me.ImageTag)
        Me.ImageCompareMethod.Controls.Add(Me.ImageConstant)
        Me.ImageCompareMethod.Location = New System.Drawing.Point(274, 37)
        Me.ImageCompareMethod.Name = "ImageCompareMethod"
        Me.ImageCompareMethod.Size = New System.Drawing.Size(255, 118)
        Me.ImageCompareMethod.TabIndex = 43
        Me.ImageCompareMethod.TabStop = False
        Me.ImageCompareMethod.Text = "Compare Method"
        '
        'ImageTriggerTag2Set
        '
        Me.ImageTriggerTag2Set.Location = New System.Drawing.Point(216, 42)
        Me.ImageTriggerTag2Set.Name = "ImageTriggerTag2Set"
        Me.ImageTriggerTag2Set.Size = New System.Drawing.Size(33, 23)
        Me.ImageTriggerTag2Set.TabIndex = 16
        Me.ImageTriggerTag2Set.Text = "Set"
        Me.ImageTriggerTag2Set.UseVisualStyleBackColor = True
        '
        'ImageTriggerTag2
        '
        Me.ImageTriggerTag2.Location = New System.Drawing.Point(72, 44)
        Me.ImageTriggerTag2.Name = "ImageTriggerTag2"
        Me.ImageTriggerTag2.ReadOnly = True
        Me.ImageTriggerTag2.Size = New System.Drawing.Size(138, 20)
        Me.ImageTriggerTag2.TabIndex = 15
        '
        'ImageConstantText
        '
        Me.ImageConstantText.Location = New System.Drawing.Point(72, 18)
        Me.ImageConstantText.Name = "ImageConstantText"
        Me.ImageConstantText.Size = New System.Drawing.Size(177, 20)
        Me.ImageConstantText.TabIndex = 14
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.ImageExp_5)
        Me.GroupBox14.Controls.Add(Me.ImageExp_4)
        Me.GroupBox14.Controls.Add(Me.ImageExp_3)
        Me.GroupBox14.Controls.Add(Me.ImageExp_2)
        Me.GroupBox14.Controls.Add(Me.ImageExp_1)
        Me.GroupBox14.Controls.Add(Me.ImageExp_0)
        Me.GroupBox14.Location = New System.Drawing.Point(6, 71)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(243, 44)
        Me.GroupBox14.TabIndex = 12
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Expression"
        '
        'ImageExp_5
        '
        Me.ImageExp_5.AutoSize = True
        Me.ImageExp_5.Location = New System.Drawing.Point(200, 19)
        Me.ImageExp_5.Name = "ImageExp_5"
        Me.ImageExp_5.Size = New System.Drawing.Size(37, 17)
        Me.ImageExp_5.TabIndex = 12
        Me.ImageExp_5.TabStop = True
        Me.ImageExp_5.Text = "<>"
        Me.ImageExp_5.UseVisualStyleBackColor = True
        '
        'ImageExp_4
        '
        Me.ImageExp_4.AutoSize = True
        Me.ImageExp_4.Location = New System.Drawing.Point(157, 19)
        Me.ImageExp_4.Name = "ImageExp_4"
        Me.ImageExp_4.Size = New System.Drawing.Size(37, 17)
        Me.ImageExp_4.TabIndex = 11
        Me.ImageExp_4.TabStop = True
        Me.ImageExp_4.Text = "<="
        Me.ImageExp_4.UseVisualStyleBackColor = True
        '
        'ImageExp_3
        '
        Me.ImageExp_3.AutoSize = True
        Me.ImageExp_3.Location = New System.Drawing.Point(120, 19)
        Me.ImageExp_3.Name = "ImageExp_3"
        Me.ImageExp_3.Size = New System.Drawing.Size(31, 17)
        Me.ImageExp_3.TabIndex = 10
        Me.ImageExp_3.TabStop = True
        Me.ImageExp_3.Text = "<"
        Me.ImageExp_3.UseVisualStyleBackColor = True
        '
        'ImageExp_2
        '
        Me.ImageExp_2.AutoSize = True
        Me.ImageExp_2.Location = New System.Drawing.Point(77, 19)
        Me.ImageExp_2.Name = "ImageExp_2"
        Me.ImageExp_2.Size = New System.Drawing.Size(37, 17)
        Me.ImageExp_2.TabIndex = 9
        Me.ImageExp_2.TabStop = True
        Me.ImageExp_2.Text = ">="
        Me.ImageExp_2.UseVisualStyleBackColor = True
        '
        'ImageExp_1
        '
        Me.ImageExp_1.AutoSize = True
        Me.ImageExp_1.Location = New System.Drawing.Point(42, 19)
        Me.ImageExp_1.Name = "ImageExp_1"
        Me.ImageExp_1.Size = New System.Drawing.Size(31, 17)
        Me.ImageExp_1.TabIndex = 8
        Me.ImageExp_1.TabStop = True
        Me.ImageExp_1.Text = ">"
        Me.ImageExp_1.UseVisualStyleBackColor = True
        '
        'ImageExp_0
        '
        Me.ImageExp_0.AutoSize = True
        Me.ImageExp_0.Location = New System.Drawing.Point(7, 19)
        Me.ImageExp_0.Name = "ImageExp_0"
        Me.ImageExp_0.Size = New System.Drawing.Size(31, 17)
        Me.ImageExp_0.TabIndex = 7
        Me.ImageExp_0.TabStop = True
        Me.ImageExp_0.Text = "="
        Me.ImageExp_0.UseVisualStyleBackColor = True
        '
        'ImageTag
        '
        Me.ImageTag.AutoSize = True
        Me.ImageTag.Location = New System.Drawing.Point(6, 45)
        Me.ImageTag.Name = "ImageTag"
        Me.ImageTag.Size = New System.Drawing.Size(44, 17)
        Me.ImageTag.TabIndex = 9
        Me.ImageTag.TabStop = True
        Me.ImageTag.Text = "Tag"
        Me.ImageTag.UseVisualStyleBackColor = True
        '
        'ImageConstant
        '
        Me.ImageConstant.AutoSize = True
        Me.ImageConstant.Location = New System.Drawing.Point(6, 19)
        Me.ImageConstant.Name = "ImageConstant"
        Me.ImageConstant.Size = New System.Drawing.Size(67, 17)
        Me.ImageConstant.TabIndex = 8
        Me.ImageConstant.TabStop = True
        Me.ImageConstant.Text = "Constant"
        Me.ImageConstant.UseVisualStyleBackColor = True
        '
        'ImageTriggerSet
        '
        Me.ImageTriggerSet.Location = New System.Drawing.Point(490, 10)
        Me.ImageTriggerSet.Name = "ImageTriggerSet"
        Me.ImageTriggerSet.Size = New System.Drawing.Size(33, 23)
        Me.ImageTriggerSet.TabIndex = 42
        Me.ImageTriggerSet.Text = "Set"
        Me.ImageTriggerSet.UseVisualStyleBackColor = True
        '
        'ImageTriggerTag
        '
        Me.ImageTriggerTag.Location = New System.Drawing.Point(346, 12)
        Me.ImageTriggerTag.Name = "ImageTriggerTag"
        Me.ImageTriggerTag.ReadOnly = True
        Me.ImageTriggerTag.Size = New System.Drawing.Size(138, 20)
        Me.ImageTriggerTag.TabIndex = 41
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(277, 15)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(65, 13)
        Me.Label30.TabIndex = 40
        Me.Label30.Text = "Trigger Tag:"
        '
        'EnableGroupBox
        '
        Me.EnableGroupBox.Controls.Add(Me.EnableCompareMethod)
        Me.EnableGroupBox.Controls.Add(Me.EnableTriggerTagSet)
        Me.EnableGroupBox.Controls.Add(Me.EnableTriggerTag)
        Me.EnableGroupBox.Controls.Add(Me.Label42)
        Me.EnableGroupBox.Location = New System.Drawing.Point(135, 0)
        Me.EnableGroupBox.Name = "EnableGroupBox"
        Me.EnableGroupBox.Size = New System.Drawing.Size(533, 160)
        Me.EnableGroupBox.TabIndex = 21
        Me.EnableGroupBox.TabStop = False
        '
        'EnableCompareMethod
        '
        Me.EnableCompareMethod.Controls.Add(Me.EnableTriggerTag2Set)
        Me.EnableCompareMethod.Controls.Add(Me.EnableTriggerTag2)
        Me.EnableCompareMethod.Controls.Add(Me.EnableConstantText)
        Me.EnableCompareMethod.Controls.Add(Me.GroupBox16)
        Me.EnableCompareMethod.Controls.Add(Me.EnableTag)
        Me.EnableCompareMethod.Controls.Add(Me.EnableConstant)
        Me.EnableCompareMethod.Location = New System.Drawing.Point(274, 38)
        Me.EnableCompareMethod.Name = "EnableCompareMethod"
        Me.EnableCompareMethod.Size = New System.Drawing.Size(255, 118)
        Me.EnableCompareMethod.TabIndex = 51
        Me.EnableCompareMethod.TabStop = False
        Me.EnableCompareMethod.Text = "Compare Method"
        '
        'EnableTriggerTag2Set
        '
        Me.EnableTriggerTag2Set.Location = New System.Drawing.Point(216, 42)
        Me.EnableTriggerTag2Set.Name = "EnableTriggerTag2Set"
        Me.EnableTriggerTag2Set.Size = New System.Drawing.Size(33, 23)
        Me.EnableTriggerTag2Set.TabIndex = 16
        Me.EnableTriggerTag2Set.Text = "Set"
        Me.EnableTriggerTag2Set.UseVisualStyleBackColor = True
        '
        'EnableTriggerTag2
        '
        Me.EnableTriggerTag2.Location = New System.Drawing.Point(72, 44)
        Me.EnableTriggerTag2.Name = "EnableTriggerTag2"
        Me.EnableTriggerTag2.ReadOnly = True
        Me.EnableTriggerTag2.Size = New System.Drawing.Size(138, 20)
        Me.EnableTriggerTag2.TabIndex = 15
        '
        'EnableConstantText
        '
        Me.EnableConstantText.Location = New System.Drawing.Point(72, 18)
        Me.EnableConstantText.Name = "EnableConstantText"
        Me.EnableConstantText.Size = New System.Drawing.Size(177, 20)
        Me.EnableConstantText.TabIndex = 14
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.EnableExp_5)
        Me.GroupBox16.Controls.Add(Me.EnableExp_4)
        Me.GroupBox16.Controls.Add(Me.EnableExp_3)
        Me.GroupBox16.Controls.Add(Me.EnableExp_2)
        Me.GroupBox16.Controls.Add(Me.EnableExp_1)
        Me.GroupBox16.Controls.Add(Me.EnableExp_0)
        Me.GroupBox16.Location = New System.Drawing.Point(6, 71)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(243, 44)
        Me.GroupBox16.TabIndex = 12
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Expression"
        '
        'EnableExp_5
        '
        Me.EnableExp_5.AutoSize = True
        Me.EnableExp_5.Location = New System.Drawing.Point(200, 19)
        Me.EnableExp_5.Name = "EnableExp_5"
        Me.EnableExp_5.Size = New System.Drawing.Size(37, 17)
        Me.EnableExp_5.TabIndex = 12
        Me.EnableExp_5.TabStop = True
        Me.EnableExp_5.Text = "<>"
        Me.EnableExp_5.UseVisualStyleBackColor = True
        '
        'EnableExp_4
        '
        Me.EnableExp_4.AutoSize = True
        Me.EnableExp_4.Location = New System.Drawing.Point(157, 19)
        Me.EnableExp_4.Name = "EnableExp_4"
        Me.EnableExp_4.Size = New System.Drawing.Size(37, 17)
        Me.EnableExp_4.TabIndex = 11
        Me.EnableExp_4.TabStop = True
        Me.EnableExp_4.Text = "<="
        Me.EnableExp_4.UseVisualStyleBackColor = True
        '
        'EnableExp_3
        '
        Me.EnableExp_3.AutoSize = True
        Me.EnableExp_3.Location = New System.Drawing.Point(120, 19)
        Me.EnableExp_3.Name = "EnableExp_3"
        Me.EnableExp_3.Size = New System.Drawing.Size(31, 17)
        Me.EnableExp_3.TabIndex = 10
        Me.EnableExp_3.TabStop = True
        Me.EnableExp_3.Text = "<"
        Me.EnableExp_3.UseVisualStyleBackColor = True
        '
        'EnableExp_2
        '
        Me.EnableExp_2.AutoSize = True
        Me.EnableExp_2.Location = New System.Drawing.Point(77, 19)
        Me.EnableExp_2.Name = "EnableExp_2"
        Me.EnableExp_2.Size = New System.Drawing.Size(37, 17)
        Me.EnableExp_2.TabIndex = 9
        Me.EnableExp_2.TabStop = True
        Me.EnableExp_2.Text = ">="
        Me.EnableExp_2.UseVisualStyleBackColor = True
        '
        'EnableExp_1
        '
        Me.EnableExp_1.AutoSize = True
        Me.EnableExp_1.Location = New System.Drawing.Point(42, 19)
        Me.EnableExp_1.Name = "EnableExp_1"
        Me.EnableExp_1.Size = New System.Drawing.Size(31, 17)
        Me.EnableExp_1.TabIndex = 8
        Me.EnableExp_1.TabStop = True
        Me.EnableExp_1.Text = ">"
        Me.EnableExp_1.UseVisualStyleBackColor = True
        '
        'EnableExp_0
        '
        Me.EnableExp_0.AutoSize = True
        Me.EnableExp_0.Location = New System.Drawing.Point(7, 19)
        Me.EnableExp_0.Name = "EnableExp_0"
        Me.EnableExp_0.Size = New System.Drawing.Size(31, 17)
        Me.EnableExp_0.TabIndex = 7
        Me.EnableExp_0.TabStop = True
        Me.EnableExp_0.Text = "="
        Me.EnableExp_0.UseVisualStyleBackColor = True
        '
        'EnableTag
        '
        Me.EnableTag.AutoSize = True
        Me.EnableTag.Location = New System.Drawing.Point(6, 45)
        Me.EnableTag.Name = "EnableTag"
        Me.EnableTag.Size = New System.Drawing.Size(44, 17)
        Me.EnableTag.TabIndex = 9
        Me.EnableTag.TabStop = True
        Me.EnableTag.Text = "Tag"
        Me.EnableTag.UseVisualStyleBackColor = True
        '
        'EnableConstant
        '
        Me.EnableConstant.AutoSize = True
        Me.EnableConstant.Location = New System.Drawing.Point(6, 19)
        Me.EnableConstant.Name = "EnableConstant"
        Me.EnableConstant.Size = New System.Drawing.Size(67, 17)
        Me.EnableConstant.TabIndex = 8
        Me.EnableConstant.TabStop = True
        Me.EnableConstant.Text = "Constant"
        Me.EnableConstant.UseVisualStyleBackColor = True
        '
        'EnableTriggerTagSet
        '
        Me.EnableTriggerTagSet.Location = New System.Drawing.Point(490, 11)
        Me.EnableTriggerTagSet.Name = "EnableTriggerTagSet"
        Me.EnableTriggerTagSet.Size = New System.Drawing.Size(33, 23)
        Me.EnableTriggerTagSet.TabIndex = 50
        Me.EnableTriggerTagSet.Text = "Set"
        Me.EnableTriggerTagSet.UseVisualStyleBackColor = True
        '
        'EnableTriggerTag
        '
        Me.EnableTriggerTag.Location = New System.Drawing.Point(346, 13)
        Me.EnableTriggerTag.Name = "EnableTriggerTag"
        Me.EnableTriggerTag.ReadOnly = True
        Me.EnableTriggerTag.Size = New System.Drawing.Size(138, 20)
        Me.EnableTriggerTag.TabIndex = 49
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(277, 16)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(65, 13)
        Me.Label42.TabIndex = 48
        Me.Label42.Text = "Trigger Tag:"
        '
        'SizeGroupBox
        '
        Me.SizeGroupBox.Controls.Add(Me.Label46)
        Me.SizeGroupBox.Controls.Add(Me.Label45)
        Me.SizeGroupBox.Controls.Add(Me.Label44)
        Me.SizeGroupBox.Controls.Add(Me.SizeWNum)
        Me.SizeGroupBox.Controls.Add(Me.SizeHNum)
        Me.SizeGroupBox.Controls.Add(Me.SizeXNum)
        Me.SizeGroupBox.Controls.Add(Me.PictureBox10)
        Me.SizeGroupBox.Controls.Add(Me.SizeYNum)
        Me.SizeGroupBox.Controls.Add(Me.Label43)
        Me.SizeGroupBox.Location = New System.Drawing.Point(135, 0)
        Me.SizeGroupBox.Name = "SizeGroupBox"
        Me.SizeGroupBox.Size = New System.Drawing.Size(533, 160)
        Me.SizeGroupBox.TabIndex = 21
        Me.SizeGroupBox.TabStop = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(194, 137)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(38, 13)
        Me.Label46.TabIndex = 59
        Me.Label46.Text = "Height"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(419, 76)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(35, 13)
        Me.Label45.TabIndex = 58
        Me.Label45.Text = "Width"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(351, 15)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(58, 13)
        Me.Label44.TabIndex = 57
        Me.Label44.Text = "Location X"
        '
        'SizeWNum
        '
        Me.SizeWNum.Location = New System.Drawing.Point(340, 73)
        Me.SizeWNum.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.SizeWNum.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SizeWNum.Name = "SizeWNum"
        Me.SizeWNum.Size = New System.Drawing.Size(73, 20)
        Me.SizeWNum.TabIndex = 56
        Me.SizeWNum.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'SizeHNum
        '
        Me.SizeHNum.Location = New System.Drawing.Point(238, 134)
        Me.SizeHNum.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.SizeHNum.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SizeHNum.Name = "SizeHNum"
        Me.SizeHNum.Size = New System.Drawing.Size(73, 20)
        Me.SizeHNum.TabIndex = 55
        Me.SizeHNum.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'SizeXNum
        '
        Me.SizeXNum.Location = New System.Drawing.Point(274, 12)
        Me.SizeXNum.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.SizeXNum.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.SizeXNum.Name = "SizeXNum"
        Me.SizeXNum.Size = New System.Drawing.Size(73, 20)
        Me.SizeXNum.TabIndex = 54
        Me.SizeXNum.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'PictureBox10
        '
        Me.PictureBox10.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.PictureBox10.Location = New System.Drawing.Point(205, 16)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(129, 126)
        Me.PictureBox10.TabIndex = 53
        Me.PictureBox10.TabStop = False
        '
        'SizeYNum
        '
        Me.SizeYNum.Location = New System.Drawing.Point(126, 43)
        Me.SizeYNum.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.SizeYNum.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.SizeYNum.Name = "SizeYNum"
        Me.SizeYNum.Size = New System.Drawing.Size(73, 20)
        Me.SizeYNum.TabIndex = 52
        Me.SizeYNum.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(60, 46)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(58, 13)
        Me.Label43.TabIndex = 51
        Me.Label43.Text = "Location Y"
        '
        'AnimationGroupBox
        '
        Me.AnimationGroupBox.Controls.Add(Me.AnimationWidthSet)
        Me.AnimationGroupBox.Controls.Add(Me.Label41)
        Me.AnimationGroupBox.Controls.Add(Me.AnimationWidth)
        Me.AnimationGroupBox.Controls.Add(Me.AnimationHeightSet)
        Me.AnimationGroupBox.Controls.Add(Me.Label40)
        Me.AnimationGroupBox.Controls.Add(Me.AnimationHeight)
        Me.AnimationGroupBox.Controls.Add(Me.AnimationLocYSet)
        Me.AnimationGroupBox.Controls.Add(Me.Label39)
        Me.AnimationGroupBox.Controls.Add(Me.AnimationLocY)
        Me.AnimationGroupBox.Controls.Add(Me.AnimationLocXSet)
        Me.AnimationGroupBox.Controls.Add(Me.Label38)


    End Sub

End Class
