Partial Class ScreenDesigner
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScreenDesigner))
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
        Dim TreeNode22 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Quick Replace", 21, 21)
        Dim TreeNode109 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Mouse Down", 0, 0)
        Dim TreeNode110 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Mouse Up", 1, 1)
        Dim TreeNode111 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Index Changed", 2, 2)
        Me.ChartStyleSrvAddress.Size = New System.Drawing.Size(169, 20)
        Me.ChartStyleSrvAddress.TabIndex = 70
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(2, 52)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(91, 13)
        Me.Label69.TabIndex = 69
        Me.Label69.Text = "Connection Type:"
        '
        'ChartStyleConType
        '
        Me.ChartStyleConType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ChartStyleConType.FormattingEnabled = True
        Me.ChartStyleConType.Items.AddRange(New Object() {"Local", "Remote"})
        Me.ChartStyleConType.Location = New System.Drawing.Point(99, 47)
        Me.ChartStyleConType.Name = "ChartStyleConType"
        Me.ChartStyleConType.Size = New System.Drawing.Size(157, 21)
        Me.ChartStyleConType.TabIndex = 68
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(3, 20)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(62, 13)
        Me.Label68.TabIndex = 67
        Me.Label68.Text = "Chart Type:"
        '
        'ChartStyleType
        '
        Me.ChartStyleType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ChartStyleType.FormattingEnabled = True
        Me.ChartStyleType.Items.AddRange(New Object() {"Standart Chart", "XY Chart"})
        Me.ChartStyleType.Location = New System.Drawing.Point(80, 15)
        Me.ChartStyleType.Name = "ChartStyleType"
        Me.ChartStyleType.Size = New System.Drawing.Size(176, 21)
        Me.ChartStyleType.TabIndex = 66
        '
        'ChartValGroupBox
        '
        Me.ChartValGroupBox.Controls.Add(Me.ChartValWizard)
        Me.ChartValGroupBox.Controls.Add(Me.ChartValXAxisLen)
        Me.ChartValGroupBox.Controls.Add(Me.Label58)
        Me.ChartValGroupBox.Controls.Add(Me.ChartValXAxisTagSet)
        Me.ChartValGroupBox.Controls.Add(Me.Label56)
        Me.ChartValGroupBox.Controls.Add(Me.ChartValMin)
        Me.ChartValGroupBox.Controls.Add(Me.ChartValXAxisTag)
        Me.ChartValGroupBox.Controls.Add(Me.Label55)
        Me.ChartValGroupBox.Controls.Add(Me.ChartValMax)
        Me.ChartValGroupBox.Controls.Add(Me.Label57)
        Me.ChartValGroupBox.Controls.Add(Me.ChartValSeries)
        Me.ChartValGroupBox.Controls.Add(Me.ChartValArea)
        Me.ChartValGroupBox.Controls.Add(Me.Label53)
        Me.ChartValGroupBox.Controls.Add(Me.ChartValTagSet)
        Me.ChartValGroupBox.Controls.Add(Me.Label54)
        Me.ChartValGroupBox.Controls.Add(Me.ChartValTag)
        Me.ChartValGroupBox.Location = New System.Drawing.Point(135, 0)
        Me.ChartValGroupBox.Name = "ChartValGroupBox"
        Me.ChartValGroupBox.Size = New System.Drawing.Size(533, 160)
        Me.ChartValGroupBox.TabIndex = 21
        Me.ChartValGroupBox.TabStop = False
        '
        'ChartValWizard
        '
        Me.ChartValWizard.Image = CType(resources.GetObject("ChartValWizard.Image"), System.Drawing.Image)
        Me.ChartValWizard.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChartValWizard.Location = New System.Drawing.Point(9, 119)
        Me.ChartValWizard.Name = "ChartValWizard"
        Me.ChartValWizard.Size = New System.Drawing.Size(97, 34)
        Me.ChartValWizard.TabIndex = 47
        Me.ChartValWizard.Text = "Wizard"
        Me.ChartValWizard.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChartValWizard.UseVisualStyleBackColor = True
        '
        'ChartValXAxisLen
        '
        Me.ChartValXAxisLen.Controls.Add(Me.ChartValUnit)
        Me.ChartValXAxisLen.Controls.Add(Me.Label59)
        Me.ChartValXAxisLen.Controls.Add(Me.ChartValLenTagSet)
        Me.ChartValXAxisLen.Controls.Add(Me.ChartValLenTagText)
        Me.ChartValXAxisLen.Controls.Add(Me.ChartValLenConstantText)
        Me.ChartValXAxisLen.Controls.Add(Me.ChartValLenTag)
        Me.ChartValXAxisLen.Controls.Add(Me.ChartValLenConstant)
        Me.ChartValXAxisLen.Location = New System.Drawing.Point(274, 67)
        Me.ChartValXAxisLen.Name = "ChartValXAxisLen"
        Me.ChartValXAxisLen.Size = New System.Drawing.Size(255, 90)
        Me.ChartValXAxisLen.TabIndex = 53
        Me.ChartValXAxisLen.TabStop = False
        Me.ChartValXAxisLen.Text = "X Axis Length"
        '
        'ChartValUnit
        '
        Me.ChartValUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ChartValUnit.FormattingEnabled = True
        Me.ChartValUnit.Items.AddRange(New Object() {"Second", "Minute", "Hour", "Day"})
        Me.ChartValUnit.Location = New System.Drawing.Point(79, 14)
        Me.ChartValUnit.Name = "ChartValUnit"
        Me.ChartValUnit.Size = New System.Drawing.Size(170, 21)
        Me.ChartValUnit.TabIndex = 53
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(6, 17)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(29, 13)
        Me.Label59.TabIndex = 52
        Me.Label59.Text = "Unit:"
        '
        'ChartValLenTagSet
        '
        Me.ChartValLenTagSet.Location = New System.Drawing.Point(216, 63)
        Me.ChartValLenTagSet.Name = "ChartValLenTagSet"
        Me.ChartValLenTagSet.Size = New System.Drawing.Size(33, 23)
        Me.ChartValLenTagSet.TabIndex = 16
        Me.ChartValLenTagSet.Text = "Set"
        Me.ChartValLenTagSet.UseVisualStyleBackColor = True
        '
        'ChartValLenTagText
        '
        Me.ChartValLenTagText.Location = New System.Drawing.Point(79, 65)
        Me.ChartValLenTagText.Name = "ChartValLenTagText"
        Me.ChartValLenTagText.ReadOnly = True
        Me.ChartValLenTagText.Size = New System.Drawing.Size(131, 20)
        Me.ChartValLenTagText.TabIndex = 15
        '
        'ChartValLenConstantText
        '
        Me.ChartValLenConstantText.Location = New System.Drawing.Point(79, 40)
        Me.ChartValLenConstantText.Name = "ChartValLenConstantText"
        Me.ChartValLenConstantText.Size = New System.Drawing.Size(170, 20)
        Me.ChartValLenConstantText.TabIndex = 14
        '
        'ChartValLenTag
        '
        Me.ChartValLenTag.AutoSize = True
        Me.ChartValLenTag.Location = New System.Drawing.Point(9, 66)
        Me.ChartValLenTag.Name = "ChartValLenTag"
        Me.ChartValLenTag.Size = New System.Drawing.Size(44, 17)
        Me.ChartValLenTag.TabIndex = 9
        Me.ChartValLenTag.TabStop = True
        Me.ChartValLenTag.Text = "Tag"
        Me.ChartValLenTag.UseVisualStyleBackColor = True
        '
        'ChartValLenConstant
        '
        Me.ChartValLenConstant.AutoSize = True
        Me.ChartValLenConstant.Location = New System.Drawing.Point(9, 41)
        Me.ChartValLenConstant.Name = "ChartValLenConstant"
        Me.ChartValLenConstant.Size = New System.Drawing.Size(67, 17)
        Me.ChartValLenConstant.TabIndex = 8
        Me.ChartValLenConstant.TabStop = True
        Me.ChartValLenConstant.Text = "Constant"
        Me.ChartValLenConstant.UseVisualStyleBackColor = True
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(277, 45)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(61, 13)
        Me.Label58.TabIndex = 51
        Me.Label58.Text = "X Axis Tag:"
        '
        'ChartValXAxisTagSet
        '
        Me.ChartValXAxisTagSet.Location = New System.Drawing.Point(490, 39)
        Me.ChartValXAxisTagSet.Name = "ChartValXAxisTagSet"
        Me.ChartValXAxisTagSet.Size = New System.Drawing.Size(33, 23)
        Me.ChartValXAxisTagSet.TabIndex = 50
        Me.ChartValXAxisTagSet.Text = "Set"
        Me.ChartValXAxisTagSet.UseVisualStyleBackColor = True
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(6, 95)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(57, 13)
        Me.Label56.TabIndex = 51
        Me.Label56.Text = "Min.Value:"
        '
        'ChartValMin
        '
        Me.ChartValMin.Location = New System.Drawing.Point(83, 93)
        Me.ChartValMin.Name = "ChartValMin"
        Me.ChartValMin.Size = New System.Drawing.Size(186, 20)
        Me.ChartValMin.TabIndex = 50
        '
        'ChartValXAxisTag
        '
        Me.ChartValXAxisTag.Location = New System.Drawing.Point(345, 42)
        Me.ChartValXAxisTag.Name = "ChartValXAxisTag"
        Me.ChartValXAxisTag.ReadOnly = True
        Me.ChartValXAxisTag.Size = New System.Drawing.Size(139, 20)
        Me.ChartValXAxisTag.TabIndex = 49
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(6, 69)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(60, 13)
        Me.Label55.TabIndex = 49
        Me.Label55.Text = "Max.Value:"
        '
        'ChartValMax
        '
        Me.ChartValMax.Location = New System.Drawing.Point(83, 67)
        Me.ChartValMax.Name = "ChartValMax"
        Me.ChartValMax.Size = New System.Drawing.Size(186, 20)
        Me.ChartValMax.TabIndex = 48
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(277, 16)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(60, 13)
        Me.Label57.TabIndex = 48
        Me.Label57.Text = "Chart Area:"
        '
        'ChartValSeries
        '
        Me.ChartValSeries.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ChartValSeries.FormattingEnabled = True
        Me.ChartValSeries.Location = New System.Drawing.Point(83, 13)
        Me.ChartValSeries.Name = "ChartValSeries"
        Me.ChartValSeries.Size = New System.Drawing.Size(186, 21)
        Me.ChartValSeries.TabIndex = 46
        '
        'ChartValArea
        '
        Me.ChartValArea.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ChartValArea.FormattingEnabled = True
        Me.ChartValArea.Location = New System.Drawing.Point(345, 13)
        Me.ChartValArea.Name = "ChartValArea"
        Me.ChartValArea.Size = New System.Drawing.Size(178, 21)
        Me.ChartValArea.TabIndex = 47
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(6, 16)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(39, 13)
        Me.Label53.TabIndex = 45
        Me.Label53.Text = "Series:"
        '
        'ChartValTagSet
        '
        Me.ChartValTagSet.Location = New System.Drawing.Point(236, 40)
        Me.ChartValTagSet.Name = "ChartValTagSet"
        Me.ChartValTagSet.Size = New System.Drawing.Size(33, 23)
        Me.ChartValTagSet.TabIndex = 44
        Me.ChartValTagSet.Text = "Set"
        Me.ChartValTagSet.UseVisualStyleBackColor = True
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(6, 43)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(61, 13)
        Me.Label54.TabIndex = 43
        Me.Label54.Text = "Series Tag:"
        '
        'ChartValTag
        '
        Me.ChartValTag.Location = New System.Drawing.Point(83, 41)
        Me.ChartValTag.Name = "ChartValTag"
        Me.ChartValTag.ReadOnly = True
        Me.ChartValTag.Size = New System.Drawing.Size(147, 20)
        Me.ChartValTag.TabIndex = 42
        '
        'ForeGroupBox
        '
        Me.ForeGroupBox.Controls.Add(Me.ForeLineWidthCombo)
        Me.ForeGroupBox.Controls.Add(Me.ForeOnColorSet)
        Me.ForeGroupBox.Controls.Add(Me.ForeOffColorSet)
        Me.ForeGroupBox.Controls.Add(Me.ForeLineStyleCombo)
        Me.ForeGroupBox.Controls.Add(Me.Label27)
        Me.ForeGroupBox.Controls.Add(Me.Label28)
        Me.ForeGroupBox.Controls.Add(Me.ForeTransSet)
        Me.ForeGroupBox.Controls.Add(Me.ForeCompareMethod)
        Me.ForeGroupBox.Controls.Add(Me.ForeTriggerTagSet)
        Me.ForeGroupBox.Controls.Add(Me.ForeTriggerTag)
        Me.ForeGroupBox.Controls.Add(Me.Label26)
        Me.ForeGroupBox.Controls.Add(Me.Label20)
        Me.ForeGroupBox.Controls.Add(Me.Label25)
        Me.ForeGroupBox.Controls.Add(Me.ForeOnColor)
        Me.ForeGroupBox.Controls.Add(Me.ForeOffColor)
        Me.ForeGroupBox.Location = New System.Drawing.Point(135, 0)
        Me.ForeGroupBox.Name = "ForeGroupBox"
        Me.ForeGroupBox.Size = New System.Drawing.Size(533, 160)
        Me.ForeGroupBox.TabIndex = 21
        Me.ForeGroupBox.TabStop = False
        '
        'ForeLineWidthCombo
        '
        Me.ForeLineWidthCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ForeLineWidthCombo.FormattingEnabled = True
        Me.ForeLineWidthCombo.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50"})
        Me.ForeLineWidthCombo.Location = New System.Drawing.Point(83, 94)
        Me.ForeLineWidthCombo.Name = "ForeLineWidthCombo"
        Me.ForeLineWidthCombo.Size = New System.Drawing.Size(186, 21)
        Me.ForeLineWidthCombo.TabIndex = 24
        '
        'ForeOnColorSet
        '
        Me.ForeOnColorSet.Location = New System.Drawing.Point(236, 38)
        Me.ForeOnColorSet.Name = "ForeOnColorSet"
        Me.ForeOnColorSet.Size = New System.Drawing.Size(33, 23)
        Me.ForeOnColorSet.TabIndex = 23
        Me.ForeOnColorSet.Text = "Set"
        Me.ForeOnColorSet.UseVisualStyleBackColor = True
        '
        'ForeOffColorSet
        '
        Me.ForeOffColorSet.Location = New System.Drawing.Point(236, 12)
        Me.ForeOffColorSet.Name = "ForeOffColorSet"
        Me.ForeOffColorSet.Size = New System.Drawing.Size(33, 23)
        Me.ForeOffColorSet.TabIndex = 22
        Me.ForeOffColorSet.Text = "Set"
        Me.ForeOffColorSet.UseVisualStyleBackColor = True
        '
        'ForeLineStyleCombo
        '
        Me.ForeLineStyleCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ForeLineStyleCombo.FormattingEnabled = True
        Me.ForeLineStyleCombo.Items.AddRange(New Object() {"———————", "– – – – – – – –", "..................", "– ∙ – ∙ – ∙ – ∙ – ", "– ∙ ∙ – ∙ ∙ – ∙ ∙ – ", "∙∙∙∙∙∙∙∙∙∙∙∙∙∙∙∙∙∙∙∙∙∙∙"})
        Me.ForeLineStyleCombo.Location = New System.Drawing.Point(83, 67)
        Me.ForeLineStyleCombo.Name = "ForeLineStyleCombo"
        Me.ForeLineStyleCombo.Size = New System.Drawing.Size(186, 21)
        Me.ForeLineStyleCombo.TabIndex = 21
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(6, 97)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(61, 13)
        Me.Label27.TabIndex = 19
        Me.Label27.Text = "Line Width:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(6, 70)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(56, 13)
        Me.Label28.TabIndex = 20
        Me.Label28.Text = "Line Style:"
        '
        'ForeTransSet
        '
        Me.ForeTransSet.Location = New System.Drawing.Point(83, 121)
        Me.ForeTransSet.Name = "ForeTransSet"
        Me.ForeTransSet.Size = New System.Drawing.Size(186, 23)
        Me.ForeTransSet.TabIndex = 18
        Me.ForeTransSet.Text = "Transparent"
        Me.ForeTransSet.UseVisualStyleBackColor = True
        '
        'ForeCompareMethod
        '
        Me.ForeCompareMethod.Controls.Add(Me.ForeTriggerTag2Set)
        Me.ForeCompareMethod.Controls.Add(Me.ForeTriggerTag2)
        Me.ForeCompareMethod.Controls.Add(Me.ForeConstantText)
        Me.ForeCompareMethod.Controls.Add(Me.GroupBox12)
        Me.ForeCompareMethod.Controls.Add(Me.ForeTag)
        Me.ForeCompareMethod.Controls.Add(Me.ForeConstant)
        Me.ForeCompareMethod.Location = New System.Drawing.Point(274, 38)
        Me.ForeCompareMethod.Name = "ForeCompareMethod"
        Me.ForeCompareMethod.Size = New System.Drawing.Size(255, 118)
        Me.ForeCompareMethod.TabIndex = 17
        Me.ForeCompareMethod.TabStop = False
        Me.ForeCompareMethod.Text = "Compare Method"
        '
        'ForeTriggerTag2Set
        '
        Me.ForeTriggerTag2Set.Location = New System.Drawing.Point(216, 42)
        Me.ForeTriggerTag2Set.Name = "ForeTriggerTag2Set"
        Me.ForeTriggerTag2Set.Size = New System.Drawing.Size(33, 23)
        Me.ForeTriggerTag2Set.TabIndex = 16
        Me.ForeTriggerTag2Set.Text = "Set"
        Me.ForeTriggerTag2Set.UseVisualStyleBackColor = True
        '
        'ForeTriggerTag2
        '
        Me.ForeTriggerTag2.Location = New System.Drawing.Point(72, 44)
        Me.ForeTriggerTag2.Name = "ForeTriggerTag2"
        Me.ForeTriggerTag2.ReadOnly = True
        Me.ForeTriggerTag2.Size = New System.Drawing.Size(138, 20)
        Me.ForeTriggerTag2.TabIndex = 15
        '
        'ForeConstantText
        '
        Me.ForeConstantText.Location = New System.Drawing.Point(72, 18)
        Me.ForeConstantText.Name = "ForeConstantText"
        Me.ForeConstantText.Size = New System.Drawing.Size(177, 20)
        Me.ForeConstantText.TabIndex = 14
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.ForeExp_5)
        Me.GroupBox12.Controls.Add(Me.ForeExp_4)
        Me.GroupBox12.Controls.Add(Me.ForeExp_3)
        Me.GroupBox12.Controls.Add(Me.ForeExp_2)
        Me.GroupBox12.Controls.Add(Me.ForeExp_1)
        Me.GroupBox12.Controls.Add(Me.ForeExp_0)
        Me.GroupBox12.Location = New System.Drawing.Point(6, 71)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(243, 44)
        Me.GroupBox12.TabIndex = 12
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Expression"
        '
        'ForeExp_5
        '
        Me.ForeExp_5.AutoSize = True
        Me.ForeExp_5.Location = New System.Drawing.Point(200, 19)
        Me.ForeExp_5.Name = "ForeExp_5"
        Me.ForeExp_5.Size = New System.Drawing.Size(37, 17)
        Me.ForeExp_5.TabIndex = 12
        Me.ForeExp_5.TabStop = True
        Me.ForeExp_5.Text = "<>"
        Me.ForeExp_5.UseVisualStyleBackColor = True
        '
        'ForeExp_4
        '
        Me.ForeExp_4.AutoSize = True
        Me.ForeExp_4.Location = New System.Drawing.Point(157, 19)
        Me.ForeExp_4.Name = "ForeExp_4"
        Me.ForeExp_4.Size = New System.Drawing.Size(37, 17)
        Me.ForeExp_4.TabIndex = 11
        Me.ForeExp_4.TabStop = True
        Me.ForeExp_4.Text = "<="
        Me.ForeExp_4.UseVisualStyleBackColor = True
        '
        'ForeExp_3
        '
        Me.ForeExp_3.AutoSize = True
        Me.ForeExp_3.Location = New System.Drawing.Point(120, 19)
        Me.ForeExp_3.Name = "ForeExp_3"
        Me.ForeExp_3.Size = New System.Drawing.Size(31, 17)
        Me.ForeExp_3.TabIndex = 10
        Me.ForeExp_3.TabStop = True
        Me.ForeExp_3.Text = "<"
        Me.ForeExp_3.UseVisualStyleBackColor = True
        '
        'ForeExp_2
        '
        Me.ForeExp_2.AutoSize = True
        Me.ForeExp_2.Location = New System.Drawing.Point(77, 19)
        Me.ForeExp_2.Name = "ForeExp_2"
        Me.ForeExp_2.Size = New System.Drawing.Size(37, 17)
        Me.ForeExp_2.TabIndex = 9
        Me.ForeExp_2.TabStop = True
        Me.ForeExp_2.Text = ">="
        Me.ForeExp_2.UseVisualStyleBackColor = True
        '
        'ForeExp_1
        '
        Me.ForeExp_1.AutoSize = True
        Me.ForeExp_1.Location = New System.Drawing.Point(42, 19)
        Me.ForeExp_1.Name = "ForeExp_1"
        Me.ForeExp_1.Size = New System.Drawing.Size(31, 17)
        Me.ForeExp_1.TabIndex = 8
        Me.ForeExp_1.TabStop = True
        Me.ForeExp_1.Text = ">"
        Me.ForeExp_1.UseVisualStyleBackColor = True
        '
        'ForeExp_0
        '
        Me.ForeExp_0.AutoSize = True
        Me.ForeExp_0.Location = New System.Drawing.Point(7, 19)
        Me.ForeExp_0.Name = "ForeExp_0"
        Me.ForeExp_0.Size = New System.Drawing.Size(31, 17)
        Me.ForeExp_0.TabIndex = 7
        Me.ForeExp_0.TabStop = True
        Me.ForeExp_0.Text = "="
        Me.ForeExp_0.UseVisualStyleBackColor = True
        '
        'ForeTag
        '
        Me.ForeTag.AutoSize = True
        Me.ForeTag.Location = New System.Drawing.Point(6, 45)
        Me.ForeTag.Name = "ForeTag"
        Me.ForeTag.Size = New System.Drawing.Size(44, 17)
        Me.ForeTag.TabIndex = 9
        Me.ForeTag.TabStop = True
        Me.ForeTag.Text = "Tag"
        Me.ForeTag.UseVisualStyleBackColor = True
        '
        'ForeConstant
        '
        Me.ForeConstant.AutoSize = True
        Me.ForeConstant.Location = New System.Drawing.Point(6, 19)
        Me.ForeConstant.Name = "ForeConstant"
        Me.ForeConstant.Size = New System.Drawing.Size(67, 17)
        Me.ForeConstant.TabIndex = 8
        Me.ForeConstant.TabStop = True
        Me.ForeConstant.Text = "Constant"
        Me.ForeConstant.UseVisualStyleBackColor = True
        '
        'ForeTriggerTagSet
        '
        Me.ForeTriggerTagSet.Location = New System.Drawing.Point(490, 11)
        Me.ForeTriggerTagSet.Name = "ForeTriggerTagSet"
        Me.ForeTriggerTagSet.Size = New System.Drawing.Size(33, 23)
        Me.ForeTriggerTagSet.TabIndex = 16
        Me.ForeTriggerTagSet.Text = "Set"
        Me.ForeTriggerTagSet.UseVisualStyleBackColor = True
        '
        'ForeTriggerTag
        '
        Me.ForeTriggerTag.Location = New System.Drawing.Point(346, 13)
        Me.ForeTriggerTag.Name = "ForeTriggerTag"
        Me.ForeTriggerTag.ReadOnly = True
        Me.ForeTriggerTag.Size = New System.Drawing.Size(138, 20)
        Me.ForeTriggerTag.TabIndex = 15
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(277, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(65, 13)
        Me.Label26.TabIndex = 14
        Me.Label26.Text = "Trigger Tag:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 43)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(51, 13)
        Me.Label20.TabIndex = 6
        Me.Label20.Text = "On Color:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(51, 13)
        Me.Label25.TabIndex = 8
        Me.Label25.Text = "Off Color:"
        '
        'ForeOnColor
        '
        Me.ForeOnColor.Location = New System.Drawing.Point(83, 40)
        Me.ForeOnColor.Name = "ForeOnColor"
        Me.ForeOnColor.ReadOnly = True
        Me.ForeOnColor.Size = New System.Drawing.Size(147, 20)
        Me.ForeOnColor.TabIndex = 5
        '
        'ForeOffColor
        '
        Me.ForeOffColor.Location = New System.Drawing.Point(83, 13)
        Me.ForeOffColor.Name = "ForeOffColor"
        Me.ForeOffColor.ReadOnly = True
        Me.ForeOffColor.Size = New System.Drawing.Size(147, 20)
        Me.ForeOffColor.TabIndex = 7
        '
        'OkimageList
        '
        Me.OkimageList.ImageStream = CType(resources.GetObject("OkimageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.OkimageList.TransparentColor = System.Drawing.Color.Transparent
        Me.OkimageList.Images.SetKeyName(0, "GreenLeft.png")
        Me.OkimageList.Images.SetKeyName(1, "GreenRight.png")
        Me.OkimageList.Images.SetKeyName(2, "GreenUp.png")
        Me.OkimageList.Images.SetKeyName(3, "RedDown.png")
        Me.OkimageList.Images.SetKeyName(4, "RedLeft.png")
        Me.OkimageList.Images.SetKeyName(5, "RedRight.png")
        '
        'Timer5
        '
        Me.Timer5.Interval = 10
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UserObjectDelete})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(108, 26)
        '
        'UserObjectDelete
        '
        Me.UserObjectDelete.Image = CType(resources.GetObject("UserObjectDelete.Image"), System.Drawing.Image)
        Me.UserObjectDelete.Name = "UserObjectDelete"
        Me.UserObjectDelete.Size = New System.Drawing.Size(107, 22)
        Me.UserObjectDelete.Text = "Delete"
        '
        'TreeView2Copy
        '
        Me.TreeView2Copy.ImageIndex = 0
        Me.TreeView2Copy.ImageList = Me.ObjectPropertyImage
        Me.TreeView2Copy.Location = New System.Drawing.Point(166, 28)
        Me.TreeView2Copy.Name = "TreeView2Copy"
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
        TreeNode22.ImageIndex = 21
        TreeNode22.Name = "Node0"
        TreeNode22.SelectedImageIndex = 21
        TreeNode22.Text = "Quick Replace"
        Me.TreeView2Copy.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4, TreeNode5, TreeNode6, TreeNode7, TreeNode8, TreeNode9, TreeNode10, TreeNode11, TreeNode12, TreeNode13, TreeNode14, TreeNode15, TreeNode16, TreeNode17, TreeNode18, TreeNode19, TreeNode20, TreeNode21, TreeNode22})
        Me.TreeView2Copy.SelectedImageIndex = 0
        Me.TreeView2Copy.Size = New System.Drawing.Size(83, 57)
        Me.TreeView2Copy.TabIndex = 21
        Me.TreeView2Copy.Visible = False
        '
        'FuncTreeViewCpy
        '
        Me.FuncTreeViewCpy.ImageIndex = 0
        Me.FuncTreeViewCpy.ImageList = Me.FuncImgList
        Me.FuncTreeViewCpy.Location = New System.Drawing.Point(255, 28)
        Me.FuncTreeViewCpy.Name = "FuncTreeViewCpy"
        TreeNode109.ImageIndex = 0
        TreeNode109.Name = "Node0"
        TreeNode109.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        TreeNode109.SelectedImageIndex = 0
        TreeNode109.Text = "Mouse Down"
        TreeNode110.ImageIndex = 1
        TreeNode110.Name = "Node1"
        TreeNode110.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        TreeNode110.SelectedImageIndex = 1
        TreeNode110.Text = "Mouse Up"
        TreeNode111.ImageIndex = 2
        TreeNode111.Name = "Node2"
        TreeNode111.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        TreeNode111.SelectedImageIndex = 2
        TreeNode111.Text = "Index Changed"
        Me.FuncTreeViewCpy.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode109, TreeNode110, TreeNode111})
        Me.FuncTreeViewCpy.SelectedImageIndex = 0
        Me.FuncTreeViewCpy.Size = New System.Drawing.Size(76, 57)
        Me.FuncTreeViewCpy.TabIndex = 22
        Me.FuncTreeViewCpy.Visible = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(847, 539)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 23)
        Me.Button1.TabIndex = 12
        Me.Button1.Tag = ">"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(826, 398)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(23, 24)
        Me.Button3.TabIndex = 19
        Me.Button3.Tag = ">"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(134, 539)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(24, 23)
        Me.Button2.TabIndex = 15
        Me.Button2.Tag = "<"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ResizeNumeric
        '
        Me.ResizeNumeric.DecimalPlaces = 2
        Me.ResizeNumeric.Location = New System.Drawing.Point(6, 17)
        Me.ResizeNumeric.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ResizeNumeric.Name = "ResizeNumeric"
        Me.ResizeNumeric.Size = New System.Drawing.Size(103, 20)
        Me.ResizeNumeric.TabIndex = 3
        Me.ResizeNumeric.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ResizeNumeric.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'ScreenDesigner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1008, 562)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.FuncTreeViewCpy)
        Me.Controls.Add(Me.TreeView2Copy)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "ScreenDesigner"
        Me.Text = "Screen Designer"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OpacityNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.ResizeGroupBox.ResumeLayout(False)
        Me.ResizeGroupBox.PerformLayout()
        CType(Me.SizeHightNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SizeWidthNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        CType(Me.ScreenLocYNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScreenLocXNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.RefreshNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        CType(Me.ScreenNoNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage10.PerformLayout()
        CType(Me.RefreshScriptNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.TagUsageGroupBox.ResumeLayout(False)
        Me.TagUsageGroupBox.PerformLayout()
        CType(Me.TagUsageDtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ValueGroupBox.ResumeLayout(False)
        Me.ValueGroupBox.PerformLayout()
        Me.TextGroupBox.ResumeLayout(False)
        Me.TextGroupBox.PerformLayout()
        CType(Me.TextLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TextCompareMethod.ResumeLayout(False)
        Me.TextCompareMethod.PerformLayout()
        Me.TextExpression.ResumeLayout(False)
        Me.TextExpression.PerformLayout()
        Me.ImageGroupBox.ResumeLayout(False)
        Me.ImageGroupBox.PerformLayout()
        CType(Me.ImageOnImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageOffImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ImageCompareMethod.ResumeLayout(False)
        Me.ImageCompareMethod.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.EnableGroupBox.ResumeLayout(False)
        Me.EnableGroupBox.PerformLayout()
        Me.EnableCompareMethod.ResumeLayout(False)
        Me.EnableCompareMethod.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.SizeGroupBox.ResumeLayout(False)
        Me.SizeGroupBox.PerformLayout()
        CType(Me.SizeWNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SizeHNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SizeXNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SizeYNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AnimationGroupBox.ResumeLayout(False)
        Me.AnimationGroupBox.PerformLayout()
        Me.AnimationCompareMethod.ResumeLayout(False)
        Me.AnimationCompareMethod.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.BackGroupBox.ResumeLayout(False)
        Me.BackGroupBox.PerformLayout()
        Me.BackCompareMethod.ResumeLayout(False)
        Me.BackCompareMethod.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.FunctionGroupBox.ResumeLayout(False)
        CType(Me.FuncDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SymValGroupBox.ResumeLayout(False)
        Me.SymValGroupBox.PerformLayout()
        CType(Me.DiscreteDtGr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StyleGroupBox.ResumeLayout(False)
        Me.StyleGroupBox.PerformLayout()
        Me.ChartStyleGroupBox.ResumeLayout(False)
        Me.ChartStyleGroupBox.PerformLayout()
        Me.ChartValGroupBox.ResumeLayout(False)
        Me.ChartValGroupBox.PerformLayout()
        Me.ChartValXAxisLen.ResumeLayout(False)
        Me.ChartValXAxisLen.PerformLayout()
        Me.ForeGroupBox.ResumeLayout(False)
        Me.ForeGroupBox.PerformLayout()
        Me.ForeCompareMethod.ResumeLayout(False)
        Me.ForeCompareMethod.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.ResizeNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
