Partial Class ScreenDesigner
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScreenDesigner))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Mouse Down", 0, 0)
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Mouse Up", 1, 1)
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Index Changed", 2, 2)
        Me.AnimationGroupBox.Controls.Add(Me.AnimationLocX)
        Me.AnimationGroupBox.Controls.Add(Me.Label37)
        Me.AnimationGroupBox.Controls.Add(Me.AnimationCompareMethod)
        Me.AnimationGroupBox.Controls.Add(Me.AnimationTriggerTagSet)
        Me.AnimationGroupBox.Controls.Add(Me.AnimationTriggerTag)
        Me.AnimationGroupBox.Controls.Add(Me.Label36)
        Me.AnimationGroupBox.Location = New System.Drawing.Point(135, 0)
        Me.AnimationGroupBox.Name = "AnimationGroupBox"
        Me.AnimationGroupBox.Size = New System.Drawing.Size(533, 160)
        Me.AnimationGroupBox.TabIndex = 23
        Me.AnimationGroupBox.TabStop = False
        '
        'AnimationWidthSet
        '
        Me.AnimationWidthSet.Image = CType(resources.GetObject("AnimationWidthSet.Image"), System.Drawing.Image)
        Me.AnimationWidthSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AnimationWidthSet.Location = New System.Drawing.Point(223, 129)
        Me.AnimationWidthSet.Name = "AnimationWidthSet"
        Me.AnimationWidthSet.Size = New System.Drawing.Size(46, 24)
        Me.AnimationWidthSet.TabIndex = 60
        Me.AnimationWidthSet.Text = "Set"
        Me.AnimationWidthSet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AnimationWidthSet.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(6, 133)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(60, 13)
        Me.Label41.TabIndex = 59
        Me.Label41.Text = "Width Tag:"
        '
        'AnimationWidth
        '
        Me.AnimationWidth.Location = New System.Drawing.Point(95, 131)
        Me.AnimationWidth.Name = "AnimationWidth"
        Me.AnimationWidth.ReadOnly = True
        Me.AnimationWidth.Size = New System.Drawing.Size(122, 20)
        Me.AnimationWidth.TabIndex = 58
        '
        'AnimationHeightSet
        '
        Me.AnimationHeightSet.Image = CType(resources.GetObject("AnimationHeightSet.Image"), System.Drawing.Image)
        Me.AnimationHeightSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AnimationHeightSet.Location = New System.Drawing.Point(223, 99)
        Me.AnimationHeightSet.Name = "AnimationHeightSet"
        Me.AnimationHeightSet.Size = New System.Drawing.Size(46, 24)
        Me.AnimationHeightSet.TabIndex = 57
        Me.AnimationHeightSet.Text = "Set"
        Me.AnimationHeightSet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AnimationHeightSet.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(6, 103)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(63, 13)
        Me.Label40.TabIndex = 56
        Me.Label40.Text = "Height Tag:"
        '
        'AnimationHeight
        '
        Me.AnimationHeight.Location = New System.Drawing.Point(95, 101)
        Me.AnimationHeight.Name = "AnimationHeight"
        Me.AnimationHeight.ReadOnly = True
        Me.AnimationHeight.Size = New System.Drawing.Size(122, 20)
        Me.AnimationHeight.TabIndex = 55
        '
        'AnimationLocYSet
        '
        Me.AnimationLocYSet.Image = CType(resources.GetObject("AnimationLocYSet.Image"), System.Drawing.Image)
        Me.AnimationLocYSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AnimationLocYSet.Location = New System.Drawing.Point(223, 69)
        Me.AnimationLocYSet.Name = "AnimationLocYSet"
        Me.AnimationLocYSet.Size = New System.Drawing.Size(46, 24)
        Me.AnimationLocYSet.TabIndex = 54
        Me.AnimationLocYSet.Text = "Set"
        Me.AnimationLocYSet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AnimationLocYSet.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(6, 73)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(83, 13)
        Me.Label39.TabIndex = 53
        Me.Label39.Text = "Location Y Tag:"
        '
        'AnimationLocY
        '
        Me.AnimationLocY.Location = New System.Drawing.Point(95, 71)
        Me.AnimationLocY.Name = "AnimationLocY"
        Me.AnimationLocY.ReadOnly = True
        Me.AnimationLocY.Size = New System.Drawing.Size(122, 20)
        Me.AnimationLocY.TabIndex = 52
        '
        'AnimationLocXSet
        '
        Me.AnimationLocXSet.Image = CType(resources.GetObject("AnimationLocXSet.Image"), System.Drawing.Image)
        Me.AnimationLocXSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AnimationLocXSet.Location = New System.Drawing.Point(223, 39)
        Me.AnimationLocXSet.Name = "AnimationLocXSet"
        Me.AnimationLocXSet.Size = New System.Drawing.Size(46, 24)
        Me.AnimationLocXSet.TabIndex = 51
        Me.AnimationLocXSet.Text = "Set"
        Me.AnimationLocXSet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AnimationLocXSet.UseVisualStyleBackColor = True
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(6, 43)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(83, 13)
        Me.Label38.TabIndex = 50
        Me.Label38.Text = "Location X Tag:"
        '
        'AnimationLocX
        '
        Me.AnimationLocX.Location = New System.Drawing.Point(95, 41)
        Me.AnimationLocX.Name = "AnimationLocX"
        Me.AnimationLocX.ReadOnly = True
        Me.AnimationLocX.Size = New System.Drawing.Size(122, 20)
        Me.AnimationLocX.TabIndex = 49
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(186, 16)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(85, 13)
        Me.Label37.TabIndex = 48
        Me.Label37.Text = "Visible Feature >"
        '
        'AnimationCompareMethod
        '
        Me.AnimationCompareMethod.Controls.Add(Me.AnimationTriggerTag2Set)
        Me.AnimationCompareMethod.Controls.Add(Me.AnimationTriggerTag2)
        Me.AnimationCompareMethod.Controls.Add(Me.AnimationConstantText)
        Me.AnimationCompareMethod.Controls.Add(Me.GroupBox15)
        Me.AnimationCompareMethod.Controls.Add(Me.AnimationTag)
        Me.AnimationCompareMethod.Controls.Add(Me.AnimationConstant)
        Me.AnimationCompareMethod.Location = New System.Drawing.Point(274, 38)
        Me.AnimationCompareMethod.Name = "AnimationCompareMethod"
        Me.AnimationCompareMethod.Size = New System.Drawing.Size(255, 118)
        Me.AnimationCompareMethod.TabIndex = 47
        Me.AnimationCompareMethod.TabStop = False
        Me.AnimationCompareMethod.Text = "Compare Method"
        '
        'AnimationTriggerTag2Set
        '
        Me.AnimationTriggerTag2Set.Location = New System.Drawing.Point(216, 42)
        Me.AnimationTriggerTag2Set.Name = "AnimationTriggerTag2Set"
        Me.AnimationTriggerTag2Set.Size = New System.Drawing.Size(33, 23)
        Me.AnimationTriggerTag2Set.TabIndex = 16
        Me.AnimationTriggerTag2Set.Text = "Set"
        Me.AnimationTriggerTag2Set.UseVisualStyleBackColor = True
        '
        'AnimationTriggerTag2
        '
        Me.AnimationTriggerTag2.Location = New System.Drawing.Point(72, 44)
        Me.AnimationTriggerTag2.Name = "AnimationTriggerTag2"
        Me.AnimationTriggerTag2.ReadOnly = True
        Me.AnimationTriggerTag2.Size = New System.Drawing.Size(138, 20)
        Me.AnimationTriggerTag2.TabIndex = 15
        '
        'AnimationConstantText
        '
        Me.AnimationConstantText.Location = New System.Drawing.Point(72, 18)
        Me.AnimationConstantText.Name = "AnimationConstantText"
        Me.AnimationConstantText.Size = New System.Drawing.Size(177, 20)
        Me.AnimationConstantText.TabIndex = 14
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.AnimationExp_5)
        Me.GroupBox15.Controls.Add(Me.AnimationExp_4)
        Me.GroupBox15.Controls.Add(Me.AnimationExp_3)
        Me.GroupBox15.Controls.Add(Me.AnimationExp_2)
        Me.GroupBox15.Controls.Add(Me.AnimationExp_1)
        Me.GroupBox15.Controls.Add(Me.AnimationExp_0)
        Me.GroupBox15.Location = New System.Drawing.Point(6, 71)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(243, 44)
        Me.GroupBox15.TabIndex = 12
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Expression"
        '
        'AnimationExp_5
        '
        Me.AnimationExp_5.AutoSize = True
        Me.AnimationExp_5.Location = New System.Drawing.Point(200, 19)
        Me.AnimationExp_5.Name = "AnimationExp_5"
        Me.AnimationExp_5.Size = New System.Drawing.Size(37, 17)
        Me.AnimationExp_5.TabIndex = 12
        Me.AnimationExp_5.TabStop = True
        Me.AnimationExp_5.Text = "<>"
        Me.AnimationExp_5.UseVisualStyleBackColor = True
        '
        'AnimationExp_4
        '
        Me.AnimationExp_4.AutoSize = True
        Me.AnimationExp_4.Location = New System.Drawing.Point(157, 19)
        Me.AnimationExp_4.Name = "AnimationExp_4"
        Me.AnimationExp_4.Size = New System.Drawing.Size(37, 17)
        Me.AnimationExp_4.TabIndex = 11
        Me.AnimationExp_4.TabStop = True
        Me.AnimationExp_4.Text = "<="
        Me.AnimationExp_4.UseVisualStyleBackColor = True
        '
        'AnimationExp_3
        '
        Me.AnimationExp_3.AutoSize = True
        Me.AnimationExp_3.Location = New System.Drawing.Point(120, 19)
        Me.AnimationExp_3.Name = "AnimationExp_3"
        Me.AnimationExp_3.Size = New System.Drawing.Size(31, 17)
        Me.AnimationExp_3.TabIndex = 10
        Me.AnimationExp_3.TabStop = True
        Me.AnimationExp_3.Text = "<"
        Me.AnimationExp_3.UseVisualStyleBackColor = True
        '
        'AnimationExp_2
        '
        Me.AnimationExp_2.AutoSize = True
        Me.AnimationExp_2.Location = New System.Drawing.Point(77, 19)
        Me.AnimationExp_2.Name = "AnimationExp_2"
        Me.AnimationExp_2.Size = New System.Drawing.Size(37, 17)
        Me.AnimationExp_2.TabIndex = 9
        Me.AnimationExp_2.TabStop = True
        Me.AnimationExp_2.Text = ">="
        Me.AnimationExp_2.UseVisualStyleBackColor = True
        '
        'AnimationExp_1
        '
        Me.AnimationExp_1.AutoSize = True
        Me.AnimationExp_1.Location = New System.Drawing.Point(42, 19)
        Me.AnimationExp_1.Name = "AnimationExp_1"
        Me.AnimationExp_1.Size = New System.Drawing.Size(31, 17)
        Me.AnimationExp_1.TabIndex = 8
        Me.AnimationExp_1.TabStop = True
        Me.AnimationExp_1.Text = ">"
        Me.AnimationExp_1.UseVisualStyleBackColor = True
        '
        'AnimationExp_0
        '
        Me.AnimationExp_0.AutoSize = True
        Me.AnimationExp_0.Location = New System.Drawing.Point(7, 19)
        Me.AnimationExp_0.Name = "AnimationExp_0"
        Me.AnimationExp_0.Size = New System.Drawing.Size(31, 17)
        Me.AnimationExp_0.TabIndex = 7
        Me.AnimationExp_0.TabStop = True
        Me.AnimationExp_0.Text = "="
        Me.AnimationExp_0.UseVisualStyleBackColor = True
        '
        'AnimationTag
        '
        Me.AnimationTag.AutoSize = True
        Me.AnimationTag.Location = New System.Drawing.Point(6, 45)
        Me.AnimationTag.Name = "AnimationTag"
        Me.AnimationTag.Size = New System.Drawing.Size(44, 17)
        Me.AnimationTag.TabIndex = 9
        Me.AnimationTag.TabStop = True
        Me.AnimationTag.Text = "Tag"
        Me.AnimationTag.UseVisualStyleBackColor = True
        '
        'AnimationConstant
        '
        Me.AnimationConstant.AutoSize = True
        Me.AnimationConstant.Location = New System.Drawing.Point(6, 19)
        Me.AnimationConstant.Name = "AnimationConstant"
        Me.AnimationConstant.Size = New System.Drawing.Size(67, 17)
        Me.AnimationConstant.TabIndex = 8
        Me.AnimationConstant.TabStop = True
        Me.AnimationConstant.Text = "Constant"
        Me.AnimationConstant.UseVisualStyleBackColor = True
        '
        'AnimationTriggerTagSet
        '
        Me.AnimationTriggerTagSet.Location = New System.Drawing.Point(490, 11)
        Me.AnimationTriggerTagSet.Name = "AnimationTriggerTagSet"
        Me.AnimationTriggerTagSet.Size = New System.Drawing.Size(33, 23)
        Me.AnimationTriggerTagSet.TabIndex = 46
        Me.AnimationTriggerTagSet.Text = "Set"
        Me.AnimationTriggerTagSet.UseVisualStyleBackColor = True
        '
        'AnimationTriggerTag
        '
        Me.AnimationTriggerTag.Location = New System.Drawing.Point(346, 13)
        Me.AnimationTriggerTag.Name = "AnimationTriggerTag"
        Me.AnimationTriggerTag.ReadOnly = True
        Me.AnimationTriggerTag.Size = New System.Drawing.Size(138, 20)
        Me.AnimationTriggerTag.TabIndex = 45
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(277, 16)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(65, 13)
        Me.Label36.TabIndex = 44
        Me.Label36.Text = "Trigger Tag:"
        '
        'BackGroupBox
        '
        Me.BackGroupBox.Controls.Add(Me.Label29)
        Me.BackGroupBox.Controls.Add(Me.BackOnImageClr)
        Me.BackGroupBox.Controls.Add(Me.BackOnImageSet)
        Me.BackGroupBox.Controls.Add(Me.BackImageStyle)
        Me.BackGroupBox.Controls.Add(Me.BackOffImageClr)
        Me.BackGroupBox.Controls.Add(Me.BackOffImageSet)
        Me.BackGroupBox.Controls.Add(Me.BackTransSet)
        Me.BackGroupBox.Controls.Add(Me.BackCompareMethod)
        Me.BackGroupBox.Controls.Add(Me.BackTriggerTagSet)
        Me.BackGroupBox.Controls.Add(Me.BackTriggerTag)
        Me.BackGroupBox.Controls.Add(Me.Label33)
        Me.BackGroupBox.Controls.Add(Me.BackOnColorSet)
        Me.BackGroupBox.Controls.Add(Me.BackOffColorSet)
        Me.BackGroupBox.Controls.Add(Me.BackDefaultSet)
        Me.BackGroupBox.Controls.Add(Me.Label31)
        Me.BackGroupBox.Controls.Add(Me.Label32)
        Me.BackGroupBox.Controls.Add(Me.BackOnColor)
        Me.BackGroupBox.Controls.Add(Me.BackOffColor)
        Me.BackGroupBox.Location = New System.Drawing.Point(135, 0)
        Me.BackGroupBox.Name = "BackGroupBox"
        Me.BackGroupBox.Size = New System.Drawing.Size(533, 160)
        Me.BackGroupBox.TabIndex = 21
        Me.BackGroupBox.TabStop = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(6, 133)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(74, 13)
        Me.Label29.TabIndex = 21
        Me.Label29.Text = "Image Layout:"
        '
        'BackOnImageClr
        '
        Me.BackOnImageClr.Location = New System.Drawing.Point(191, 98)
        Me.BackOnImageClr.Name = "BackOnImageClr"
        Me.BackOnImageClr.Size = New System.Drawing.Size(78, 23)
        Me.BackOnImageClr.TabIndex = 44
        Me.BackOnImageClr.Text = "Clear"
        Me.BackOnImageClr.UseVisualStyleBackColor = True
        '
        'BackOnImageSet
        '
        Me.BackOnImageSet.Location = New System.Drawing.Point(6, 97)
        Me.BackOnImageSet.Name = "BackOnImageSet"
        Me.BackOnImageSet.Size = New System.Drawing.Size(179, 23)
        Me.BackOnImageSet.TabIndex = 43
        Me.BackOnImageSet.Text = "Set Background On Image"
        Me.BackOnImageSet.UseVisualStyleBackColor = True
        '
        'BackImageStyle
        '
        Me.BackImageStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BackImageStyle.FormattingEnabled = True
        Me.BackImageStyle.Items.AddRange(New Object() {"None", "Tile", "Center", "Stretch", "Zoom"})
        Me.BackImageStyle.Location = New System.Drawing.Point(86, 129)
        Me.BackImageStyle.Name = "BackImageStyle"
        Me.BackImageStyle.Size = New System.Drawing.Size(99, 21)
        Me.BackImageStyle.TabIndex = 21
        '
        'BackOffImageClr
        '
        Me.BackOffImageClr.Location = New System.Drawing.Point(191, 40)
        Me.BackOffImageClr.Name = "BackOffImageClr"
        Me.BackOffImageClr.Size = New System.Drawing.Size(78, 23)
        Me.BackOffImageClr.TabIndex = 42
        Me.BackOffImageClr.Text = "Clear"
        Me.BackOffImageClr.UseVisualStyleBackColor = True
        '
        'BackOffImageSet
        '
        Me.BackOffImageSet.Location = New System.Drawing.Point(6, 40)
        Me.BackOffImageSet.Name = "BackOffImageSet"
        Me.BackOffImageSet.Size = New System.Drawing.Size(179, 23)
        Me.BackOffImageSet.TabIndex = 41
        Me.BackOffImageSet.Text = "Set Background Off Image"
        Me.BackOffImageSet.UseVisualStyleBackColor = True
        '
        'BackTransSet
        '
        Me.BackTransSet.Location = New System.Drawing.Point(191, 128)
        Me.BackTransSet.Name = "BackTransSet"
        Me.BackTransSet.Size = New System.Drawing.Size(78, 23)
        Me.BackTransSet.TabIndex = 40
        Me.BackTransSet.Text = "Transparent"
        Me.BackTransSet.UseVisualStyleBackColor = True
        '
        'BackCompareMethod
        '
        Me.BackCompareMethod.Controls.Add(Me.BackTriggerTag2Set)
        Me.BackCompareMethod.Controls.Add(Me.BackTriggerTag2)
        Me.BackCompareMethod.Controls.Add(Me.BackConstantText)
        Me.BackCompareMethod.Controls.Add(Me.GroupBox13)
        Me.BackCompareMethod.Controls.Add(Me.BackTag)
        Me.BackCompareMethod.Controls.Add(Me.BackConstant)
        Me.BackCompareMethod.Location = New System.Drawing.Point(274, 38)
        Me.BackCompareMethod.Name = "BackCompareMethod"
        Me.BackCompareMethod.Size = New System.Drawing.Size(255, 118)
        Me.BackCompareMethod.TabIndex = 39
        Me.BackCompareMethod.TabStop = False
        Me.BackCompareMethod.Text = "Compare Method"
        '
        'BackTriggerTag2Set
        '
        Me.BackTriggerTag2Set.Location = New System.Drawing.Point(216, 42)
        Me.BackTriggerTag2Set.Name = "BackTriggerTag2Set"
        Me.BackTriggerTag2Set.Size = New System.Drawing.Size(33, 23)
        Me.BackTriggerTag2Set.TabIndex = 16
        Me.BackTriggerTag2Set.Text = "Set"
        Me.BackTriggerTag2Set.UseVisualStyleBackColor = True
        '
        'BackTriggerTag2
        '
        Me.BackTriggerTag2.Location = New System.Drawing.Point(72, 44)
        Me.BackTriggerTag2.Name = "BackTriggerTag2"
        Me.BackTriggerTag2.ReadOnly = True
        Me.BackTriggerTag2.Size = New System.Drawing.Size(138, 20)
        Me.BackTriggerTag2.TabIndex = 15
        '
        'BackConstantText
        '
        Me.BackConstantText.Location = New System.Drawing.Point(72, 18)
        Me.BackConstantText.Name = "BackConstantText"
        Me.BackConstantText.Size = New System.Drawing.Size(177, 20)
        Me.BackConstantText.TabIndex = 14
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.BackExp_5)
        Me.GroupBox13.Controls.Add(Me.BackExp_4)
        Me.GroupBox13.Controls.Add(Me.BackExp_3)
        Me.GroupBox13.Controls.Add(Me.BackExp_2)
        Me.GroupBox13.Controls.Add(Me.BackExp_1)
        Me.GroupBox13.Controls.Add(Me.BackExp_0)
        Me.GroupBox13.Location = New System.Drawing.Point(6, 71)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(243, 44)
        Me.GroupBox13.TabIndex = 12
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Expression"
        '
        'BackExp_5
        '
        Me.BackExp_5.AutoSize = True
        Me.BackExp_5.Location = New System.Drawing.Point(200, 19)
        Me.BackExp_5.Name = "BackExp_5"
        Me.BackExp_5.Size = New System.Drawing.Size(37, 17)
        Me.BackExp_5.TabIndex = 12
        Me.BackExp_5.TabStop = True
        Me.BackExp_5.Text = "<>"
        Me.BackExp_5.UseVisualStyleBackColor = True
        '
        'BackExp_4
        '
        Me.BackExp_4.AutoSize = True
        Me.BackExp_4.Location = New System.Drawing.Point(157, 19)
        Me.BackExp_4.Name = "BackExp_4"
        Me.BackExp_4.Size = New System.Drawing.Size(37, 17)
        Me.BackExp_4.TabIndex = 11
        Me.BackExp_4.TabStop = True
        Me.BackExp_4.Text = "<="
        Me.BackExp_4.UseVisualStyleBackColor = True
        '
        'BackExp_3
        '
        Me.BackExp_3.AutoSize = True
        Me.BackExp_3.Location = New System.Drawing.Point(120, 19)
        Me.BackExp_3.Name = "BackExp_3"
        Me.BackExp_3.Size = New System.Drawing.Size(31, 17)
        Me.BackExp_3.TabIndex = 10
        Me.BackExp_3.TabStop = True
        Me.BackExp_3.Text = "<"
        Me.BackExp_3.UseVisualStyleBackColor = True
        '
        'BackExp_2
        '
        Me.BackExp_2.AutoSize = True
        Me.BackExp_2.Location = New System.Drawing.Point(77, 19)
        Me.BackExp_2.Name = "BackExp_2"
        Me.BackExp_2.Size = New System.Drawing.Size(37, 17)
        Me.BackExp_2.TabIndex = 9
        Me.BackExp_2.TabStop = True
        Me.BackExp_2.Text = ">="
        Me.BackExp_2.UseVisualStyleBackColor = True
        '
        'BackExp_1
        '
        Me.BackExp_1.AutoSize = True
        Me.BackExp_1.Location = New System.Drawing.Point(42, 19)
        Me.BackExp_1.Name = "BackExp_1"
        Me.BackExp_1.Size = New System.Drawing.Size(31, 17)
        Me.BackExp_1.TabIndex = 8
        Me.BackExp_1.TabStop = True
        Me.BackExp_1.Text = ">"
        Me.BackExp_1.UseVisualStyleBackColor = True
        '
        'BackExp_0
        '
        Me.BackExp_0.AutoSize = True
        Me.BackExp_0.Location = New System.Drawing.Point(7, 19)
        Me.BackExp_0.Name = "BackExp_0"
        Me.BackExp_0.Size = New System.Drawing.Size(31, 17)
        Me.BackExp_0.TabIndex = 7
        Me.BackExp_0.TabStop = True
        Me.BackExp_0.Text = "="
        Me.BackExp_0.UseVisualStyleBackColor = True
        '
        'BackTag
        '
        Me.BackTag.AutoSize = True
        Me.BackTag.Location = New System.Drawing.Point(6, 45)
        Me.BackTag.Name = "BackTag"
        Me.BackTag.Size = New System.Drawing.Size(44, 17)
        Me.BackTag.TabIndex = 9
        Me.BackTag.TabStop = True
        Me.BackTag.Text = "Tag"
        Me.BackTag.UseVisualStyleBackColor = True
        '
        'BackConstant
        '
        Me.BackConstant.AutoSize = True
        Me.BackConstant.Location = New System.Drawing.Point(6, 19)
        Me.BackConstant.Name = "BackConstant"
        Me.BackConstant.Size = New System.Drawing.Size(67, 17)
        Me.BackConstant.TabIndex = 8
        Me.BackConstant.TabStop = True
        Me.BackConstant.Text = "Constant"
        Me.BackConstant.UseVisualStyleBackColor = True
        '
        'BackTriggerTagSet
        '
        Me.BackTriggerTagSet.Location = New System.Drawing.Point(490, 11)
        Me.BackTriggerTagSet.Name = "BackTriggerTagSet"
        Me.BackTriggerTagSet.Size = New System.Drawing.Size(33, 23)
        Me.BackTriggerTagSet.TabIndex = 38
        Me.BackTriggerTagSet.Text = "Set"
        Me.BackTriggerTagSet.UseVisualStyleBackColor = True
        '
        'BackTriggerTag
        '
        Me.BackTriggerTag.Location = New System.Drawing.Point(346, 13)
        Me.BackTriggerTag.Name = "BackTriggerTag"
        Me.BackTriggerTag.ReadOnly = True
        Me.BackTriggerTag.Size = New System.Drawing.Size(138, 20)
        Me.BackTriggerTag.TabIndex = 37
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(277, 16)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(65, 13)
        Me.Label33.TabIndex = 36
        Me.Label33.Text = "Trigger Tag:"
        '
        'BackOnColorSet
        '
        Me.BackOnColorSet.Location = New System.Drawing.Point(236, 69)
        Me.BackOnColorSet.Name = "BackOnColorSet"
        Me.BackOnColorSet.Size = New System.Drawing.Size(33, 23)
        Me.BackOnColorSet.TabIndex = 34
        Me.BackOnColorSet.Text = "Set"
        Me.BackOnColorSet.UseVisualStyleBackColor = True
        '
        'BackOffColorSet
        '
        Me.BackOffColorSet.Location = New System.Drawing.Point(236, 12)
        Me.BackOffColorSet.Name = "BackOffColorSet"
        Me.BackOffColorSet.Size = New System.Drawing.Size(33, 23)
        Me.BackOffColorSet.TabIndex = 33
        Me.BackOffColorSet.Text = "Set"
        Me.BackOffColorSet.UseVisualStyleBackColor = True
        '
        'BackDefaultSet
        '
        Me.BackDefaultSet.Location = New System.Drawing.Point(191, 127)
        Me.BackDefaultSet.Name = "BackDefaultSet"
        Me.BackDefaultSet.Size = New System.Drawing.Size(78, 23)
        Me.BackDefaultSet.TabIndex = 29
        Me.BackDefaultSet.Text = "Default"
        Me.BackDefaultSet.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(6, 74)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(51, 13)
        Me.Label31.TabIndex = 26
        Me.Label31.Text = "On Color:"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(6, 16)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(51, 13)
        Me.Label32.TabIndex = 28
        Me.Label32.Text = "Off Color:"
        '
        'BackOnColor
        '
        Me.BackOnColor.Location = New System.Drawing.Point(83, 71)
        Me.BackOnColor.Name = "BackOnColor"
        Me.BackOnColor.ReadOnly = True
        Me.BackOnColor.Size = New System.Drawing.Size(147, 20)
        Me.BackOnColor.TabIndex = 25
        '
        'BackOffColor
        '
        Me.BackOffColor.Location = New System.Drawing.Point(83, 13)
        Me.BackOffColor.Name = "BackOffColor"
        Me.BackOffColor.ReadOnly = True
        Me.BackOffColor.Size = New System.Drawing.Size(147, 20)
        Me.BackOffColor.TabIndex = 27
        '
        'FunctionGroupBox
        '
        Me.FunctionGroupBox.Controls.Add(Me.FuncOpnButton)
        Me.FunctionGroupBox.Controls.Add(Me.FuncDataGridView)
        Me.FunctionGroupBox.Controls.Add(Me.FuncTreeView)
        Me.FunctionGroupBox.Location = New System.Drawing.Point(135, 0)
        Me.FunctionGroupBox.Name = "FunctionGroupBox"
        Me.FunctionGroupBox.Size = New System.Drawing.Size(533, 160)
        Me.FunctionGroupBox.TabIndex = 21
        Me.FunctionGroupBox.TabStop = False
        '
        'FuncOpnButton
        '
        Me.FuncOpnButton.Image = CType(resources.GetObject("FuncOpnButton.Image"), System.Drawing.Image)
        Me.FuncOpnButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FuncOpnButton.Location = New System.Drawing.Point(3, 134)
        Me.FuncOpnButton.Name = "FuncOpnButton"
        Me.FuncOpnButton.Size = New System.Drawing.Size(139, 23)
        Me.FuncOpnButton.TabIndex = 2
        Me.FuncOpnButton.Text = "Open Function Dialog"
        Me.FuncOpnButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FuncOpnButton.UseVisualStyleBackColor = True
        '
        'FuncDataGridView
        '
        Me.FuncDataGridView.AllowUserToAddRows = False
        Me.FuncDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FuncDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.FuncDataGridView.Location = New System.Drawing.Point(148, 16)
        Me.FuncDataGridView.Name = "FuncDataGridView"
        Me.FuncDataGridView.Size = New System.Drawing.Size(381, 140)
        Me.FuncDataGridView.TabIndex = 1
        '
        'Column1
        '
        Me.Column1.HeaderText = "Func. Name"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Column2
        '
        Me.Column2.HeaderText = "Input"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.HeaderText = "Output / Type"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'FuncTreeView
        '
        Me.FuncTreeView.ImageIndex = 0
        Me.FuncTreeView.ImageList = Me.FuncImgList
        Me.FuncTreeView.Location = New System.Drawing.Point(3, 16)
        Me.FuncTreeView.Name = "FuncTreeView"
        TreeNode1.ImageIndex = 0
        TreeNode1.Name = "Node0"
        TreeNode1.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        TreeNode1.SelectedImageIndex = 0
        TreeNode1.Text = "Mouse Down"
        TreeNode2.ImageIndex = 1
        TreeNode2.Name = "Node1"
        TreeNode2.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        TreeNode2.SelectedImageIndex = 1
        TreeNode2.Text = "Mouse Up"
        TreeNode3.ImageIndex = 2
        TreeNode3.Name = "Node2"
        TreeNode3.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        TreeNode3.SelectedImageIndex = 2
        TreeNode3.Text = "Index Changed"
        Me.FuncTreeView.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3})
        Me.FuncTreeView.SelectedImageIndex = 0
        Me.FuncTreeView.Size = New System.Drawing.Size(139, 115)
        Me.FuncTreeView.TabIndex = 0
        '
        'FuncImgList
        '
        Me.FuncImgList.ImageStream = CType(resources.GetObject("FuncImgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.FuncImgList.TransparentColor = System.Drawing.Color.Transparent
        Me.FuncImgList.Images.SetKeyName(0, "112_DownArrowShort_Blue_16x16_72.png")
        Me.FuncImgList.Images.SetKeyName(1, "112_UpArrowShort_Blue_16x16_72.png")
        Me.FuncImgList.Images.SetKeyName(2, "settings_16.png")
        '
        'SymValGroupBox
        '
        Me.SymValGroupBox.Controls.Add(Me.SymWizard)
        Me.SymValGroupBox.Controls.Add(Me.MinLevelTagSet)
        Me.SymValGroupBox.Controls.Add(Me.Label52)
        Me.SymValGroupBox.Controls.Add(Me.MinLevelTag)
        Me.SymValGroupBox.Controls.Add(Me.LevelTagSet)
        Me.SymValGroupBox.Controls.Add(Me.Label51)
        Me.SymValGroupBox.Controls.Add(Me.LevelTag)
        Me.SymValGroupBox.Controls.Add(Me.MaxLevelTagSet)
        Me.SymValGroupBox.Controls.Add(Me.Label50)
        Me.SymValGroupBox.Controls.Add(Me.MaxLevelTag)
        Me.SymValGroupBox.Controls.Add(Me.DiscreteBand)
        Me.SymValGroupBox.Controls.Add(Me.Label49)
        Me.SymValGroupBox.Controls.Add(Me.DiscreteTagSet)
        Me.SymValGroupBox.Controls.Add(Me.Label48)
        Me.SymValGroupBox.Controls.Add(Me.DiscreteTag)
        Me.SymValGroupBox.Controls.Add(Me.AnalogTagSet)
        Me.SymValGroupBox.Controls.Add(Me.Label47)
        Me.SymValGroupBox.Controls.Add(Me.AnalogTag)
        Me.SymValGroupBox.Controls.Add(Me.DiscreteDtGr)
        Me.SymValGroupBox.Location = New System.Drawing.Point(135, 0)
        Me.SymValGroupBox.Name = "SymValGroupBox"
        Me.SymValGroupBox.Size = New System.Drawing.Size(533, 160)
        Me.SymValGroupBox.TabIndex = 21
        Me.SymValGroupBox.TabStop = False
        '
        'SymWizard
        '
        Me.SymWizard.Image = CType(resources.GetObject("SymWizard.Image"), System.Drawing.Image)
        Me.SymWizard.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SymWizard.Location = New System.Drawing.Point(9, 92)
        Me.SymWizard.Name = "SymWizard"
        Me.SymWizard.Size = New System.Drawing.Size(97, 61)
        Me.SymWizard.TabIndex = 41
        Me.SymWizard.Text = "Wizard"
        Me.SymWizard.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SymWizard.UseVisualStyleBackColor = True
        '
        'MinLevelTagSet
        '
        Me.MinLevelTagSet.Location = New System.Drawing.Point(490, 66)
        Me.MinLevelTagSet.Name = "MinLevelTagSet"
        Me.MinLevelTagSet.Size = New System.Drawing.Size(33, 23)
        Me.MinLevelTagSet.TabIndex = 39
        Me.MinLevelTagSet.Text = "Set"
        Me.MinLevelTagSet.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(276, 70)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(78, 13)
        Me.Label52.TabIndex = 38
        Me.Label52.Text = "Min.Level Tag:"
        '
        'MinLevelTag
        '
        Me.MinLevelTag.Location = New System.Drawing.Point(357, 68)
        Me.MinLevelTag.Name = "MinLevelTag"
        Me.MinLevelTag.ReadOnly = True
        Me.MinLevelTag.Size = New System.Drawing.Size(127, 20)
        Me.MinLevelTag.TabIndex = 37
        '
        'LevelTagSet
        '
        Me.LevelTagSet.Location = New System.Drawing.Point(490, 39)
        Me.LevelTagSet.Name = "LevelTagSet"
        Me.LevelTagSet.Size = New System.Drawing.Size(33, 23)
        Me.LevelTagSet.TabIndex = 36
        Me.LevelTagSet.Text = "Set"
        Me.LevelTagSet.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(276, 43)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(58, 13)
        Me.Label51.TabIndex = 35
        Me.Label51.Text = "Level Tag:"
        '
        'LevelTag
        '
        Me.LevelTag.Location = New System.Drawing.Point(357, 41)
        Me.LevelTag.Name = "LevelTag"
        Me.LevelTag.ReadOnly = True
        Me.LevelTag.Size = New System.Drawing.Size(127, 20)
        Me.LevelTag.TabIndex = 34
        '
        'MaxLevelTagSet
        '
        Me.MaxLevelTagSet.Location = New System.Drawing.Point(490, 12)
        Me.MaxLevelTagSet.Name = "MaxLevelTagSet"
        Me.MaxLevelTagSet.Size = New System.Drawing.Size(33, 23)
        Me.MaxLevelTagSet.TabIndex = 33
        Me.MaxLevelTagSet.Text = "Set"
        Me.MaxLevelTagSet.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(276, 16)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(81, 13)
        Me.Label50.TabIndex = 32
        Me.Label50.Text = "Max.Level Tag:"
        '
        'MaxLevelTag
        '
        Me.MaxLevelTag.Location = New System.Drawing.Point(357, 14)
        Me.MaxLevelTag.Name = "MaxLevelTag"
        Me.MaxLevelTag.ReadOnly = True
        Me.MaxLevelTag.Size = New System.Drawing.Size(127, 20)
        Me.MaxLevelTag.TabIndex = 31
        '
        'DiscreteBand
        '
        Me.DiscreteBand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DiscreteBand.FormattingEnabled = True
        Me.DiscreteBand.Location = New System.Drawing.Point(83, 40)
        Me.DiscreteBand.Name = "DiscreteBand"
        Me.DiscreteBand.Size = New System.Drawing.Size(186, 21)
        Me.DiscreteBand.TabIndex = 30
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(6, 43)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(77, 13)
        Me.Label49.TabIndex = 29
        Me.Label49.Text = "Discrete Band:"
        '
        'DiscreteTagSet
        '
        Me.DiscreteTagSet.Location = New System.Drawing.Point(236, 66)
        Me.DiscreteTagSet.Name = "DiscreteTagSet"
        Me.DiscreteTagSet.Size = New System.Drawing.Size(33, 23)
        Me.DiscreteTagSet.TabIndex = 28
        Me.DiscreteTagSet.Text = "Set"
        Me.DiscreteTagSet.UseVisualStyleBackColor = True
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(6, 70)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(71, 13)
        Me.Label48.TabIndex = 27
        Me.Label48.Text = "Discrete Tag:"
        '
        'DiscreteTag
        '
        Me.DiscreteTag.Location = New System.Drawing.Point(83, 68)
        Me.DiscreteTag.Name = "DiscreteTag"
        Me.DiscreteTag.ReadOnly = True
        Me.DiscreteTag.Size = New System.Drawing.Size(147, 20)
        Me.DiscreteTag.TabIndex = 26
        '
        'AnalogTagSet
        '
        Me.AnalogTagSet.Location = New System.Drawing.Point(236, 12)
        Me.AnalogTagSet.Name = "AnalogTagSet"
        Me.AnalogTagSet.Size = New System.Drawing.Size(33, 23)
        Me.AnalogTagSet.TabIndex = 25
        Me.AnalogTagSet.Text = "Set"
        Me.AnalogTagSet.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(6, 16)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(65, 13)
        Me.Label47.TabIndex = 24
        Me.Label47.Text = "Analog Tag:"
        '
        'AnalogTag
        '
        Me.AnalogTag.Location = New System.Drawing.Point(83, 14)
        Me.AnalogTag.Name = "AnalogTag"
        Me.AnalogTag.ReadOnly = True
        Me.AnalogTag.Size = New System.Drawing.Size(147, 20)
        Me.AnalogTag.TabIndex = 23
        '
        'DiscreteDtGr
        '
        Me.DiscreteDtGr.AllowUserToAddRows = False
        Me.DiscreteDtGr.AllowUserToDeleteRows = False
        Me.DiscreteDtGr.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DiscreteDtGr.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column4, Me.Column5})
        Me.DiscreteDtGr.Location = New System.Drawing.Point(279, 12)
        Me.DiscreteDtGr.Name = "DiscreteDtGr"
        Me.DiscreteDtGr.ReadOnly = True
        Me.DiscreteDtGr.Size = New System.Drawing.Size(244, 142)
        Me.DiscreteDtGr.TabIndex = 40
        '
        'Column4
        '
        Me.Column4.HeaderText = "Band"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 80
        '
        'Column5
        '
        Me.Column5.HeaderText = "Tag"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        '
        'StyleGroupBox
        '
        Me.StyleGroupBox.Controls.Add(Me.StyleReadOnly)
        Me.StyleGroupBox.Controls.Add(Me.EnableDeleting)
        Me.StyleGroupBox.Controls.Add(Me.Label78)
        Me.StyleGroupBox.Controls.Add(Me.UpDownCombo)
        Me.StyleGroupBox.Controls.Add(Me.EnableAdding)
        Me.StyleGroupBox.Controls.Add(Me.Label76)
        Me.StyleGroupBox.Controls.Add(Me.ApranceCombo)
        Me.StyleGroupBox.Controls.Add(Me.Label75)
        Me.StyleGroupBox.Controls.Add(Me.StyleCombo)
        Me.StyleGroupBox.Location = New System.Drawing.Point(135, 0)
        Me.StyleGroupBox.Name = "StyleGroupBox"
        Me.StyleGroupBox.Size = New System.Drawing.Size(533, 160)
        Me.StyleGroupBox.TabIndex = 21
        Me.StyleGroupBox.TabStop = False
        '
        'StyleReadOnly
        '
        Me.StyleReadOnly.AutoSize = True
        Me.StyleReadOnly.Location = New System.Drawing.Point(314, 15)
        Me.StyleReadOnly.Name = "StyleReadOnly"
        Me.StyleReadOnly.Size = New System.Drawing.Size(76, 17)
        Me.StyleReadOnly.TabIndex = 78
        Me.StyleReadOnly.Text = "Read Only"
        Me.StyleReadOnly.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.StyleReadOnly.UseVisualStyleBackColor = True
        '
        'EnableDeleting
        '
        Me.EnableDeleting.AutoSize = True
        Me.EnableDeleting.Location = New System.Drawing.Point(415, 16)
        Me.EnableDeleting.Name = "EnableDeleting"
        Me.EnableDeleting.Size = New System.Drawing.Size(101, 17)
        Me.EnableDeleting.TabIndex = 77
        Me.EnableDeleting.Text = "Enable Deleting"
        Me.EnableDeleting.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.EnableDeleting.UseVisualStyleBackColor = True
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(3, 83)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(90, 13)
        Me.Label78.TabIndex = 76
        Me.Label78.Text = "Drop Down Style:"
        '
        'UpDownCombo
        '
        Me.UpDownCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UpDownCombo.FormattingEnabled = True
        Me.UpDownCombo.Items.AddRange(New Object() {"Standart Chart", "XY Chart"})
        Me.UpDownCombo.Location = New System.Drawing.Point(95, 78)
        Me.UpDownCombo.Name = "UpDownCombo"
        Me.UpDownCombo.Size = New System.Drawing.Size(161, 21)
        Me.UpDownCombo.TabIndex = 75
        '
        'EnableAdding
        '
        Me.EnableAdding.AutoSize = True
        Me.EnableAdding.Location = New System.Drawing.Point(277, 16)
        Me.EnableAdding.Name = "EnableAdding"
        Me.EnableAdding.Size = New System.Drawing.Size(95, 17)
        Me.EnableAdding.TabIndex = 74
        Me.EnableAdding.Text = "Enable Adding"
        Me.EnableAdding.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.EnableAdding.UseVisualStyleBackColor = True
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(3, 51)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(50, 13)
        Me.Label76.TabIndex = 71
        Me.Label76.Text = "Aprance:"
        '
        'ApranceCombo
        '
        Me.ApranceCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ApranceCombo.FormattingEnabled = True
        Me.ApranceCombo.Items.AddRange(New Object() {"Standart Chart", "XY Chart"})
        Me.ApranceCombo.Location = New System.Drawing.Point(80, 46)
        Me.ApranceCombo.Name = "ApranceCombo"
        Me.ApranceCombo.Size = New System.Drawing.Size(176, 21)
        Me.ApranceCombo.TabIndex = 70
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(3, 19)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(33, 13)
        Me.Label75.TabIndex = 69
        Me.Label75.Text = "Style:"
        '
        'StyleCombo
        '
        Me.StyleCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StyleCombo.FormattingEnabled = True
        Me.StyleCombo.Items.AddRange(New Object() {"Standart Chart", "XY Chart"})
        Me.StyleCombo.Location = New System.Drawing.Point(80, 14)
        Me.StyleCombo.Name = "StyleCombo"
        Me.StyleCombo.Size = New System.Drawing.Size(176, 21)
        Me.StyleCombo.TabIndex = 68
        '
        'ChartStyleGroupBox
        '
        Me.ChartStyleGroupBox.Controls.Add(Me.ChartStyleWizard)
        Me.ChartStyleGroupBox.Controls.Add(Me.ChartStyleTestCon)
        Me.ChartStyleGroupBox.Controls.Add(Me.Label73)
        Me.ChartStyleGroupBox.Controls.Add(Me.ChartStyleTableName)
        Me.ChartStyleGroupBox.Controls.Add(Me.Label74)
        Me.ChartStyleGroupBox.Controls.Add(Me.ChartStylePassword)
        Me.ChartStyleGroupBox.Controls.Add(Me.Label70)
        Me.ChartStyleGroupBox.Controls.Add(Me.ChartStyleUserName)
        Me.ChartStyleGroupBox.Controls.Add(Me.Label71)
        Me.ChartStyleGroupBox.Controls.Add(Me.ChartStyleDBaseName)
        Me.ChartStyleGroupBox.Controls.Add(Me.Label72)
        Me.ChartStyleGroupBox.Controls.Add(Me.ChartStyleSrvAddress)
        Me.ChartStyleGroupBox.Controls.Add(Me.Label69)
        Me.ChartStyleGroupBox.Controls.Add(Me.ChartStyleConType)
        Me.ChartStyleGroupBox.Controls.Add(Me.Label68)
        Me.ChartStyleGroupBox.Controls.Add(Me.ChartStyleType)
        Me.ChartStyleGroupBox.Location = New System.Drawing.Point(135, 0)
        Me.ChartStyleGroupBox.Name = "ChartStyleGroupBox"
        Me.ChartStyleGroupBox.Size = New System.Drawing.Size(533, 160)
        Me.ChartStyleGroupBox.TabIndex = 21
        Me.ChartStyleGroupBox.TabStop = False
        '
        'ChartStyleWizard
        '
        Me.ChartStyleWizard.Image = CType(resources.GetObject("ChartStyleWizard.Image"), System.Drawing.Image)
        Me.ChartStyleWizard.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChartStyleWizard.Location = New System.Drawing.Point(5, 95)
        Me.ChartStyleWizard.Name = "ChartStyleWizard"
        Me.ChartStyleWizard.Size = New System.Drawing.Size(121, 53)
        Me.ChartStyleWizard.TabIndex = 81
        Me.ChartStyleWizard.Text = "Wizard"
        Me.ChartStyleWizard.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChartStyleWizard.UseVisualStyleBackColor = True
        '
        'ChartStyleTestCon
        '
        Me.ChartStyleTestCon.Image = CType(resources.GetObject("ChartStyleTestCon.Image"), System.Drawing.Image)
        Me.ChartStyleTestCon.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChartStyleTestCon.Location = New System.Drawing.Point(135, 95)
        Me.ChartStyleTestCon.Name = "ChartStyleTestCon"
        Me.ChartStyleTestCon.Size = New System.Drawing.Size(121, 53)
        Me.ChartStyleTestCon.TabIndex = 80
        Me.ChartStyleTestCon.Text = "Test Connection"
        Me.ChartStyleTestCon.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChartStyleTestCon.UseVisualStyleBackColor = True
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(262, 130)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(68, 13)
        Me.Label73.TabIndex = 79
        Me.Label73.Text = "Table Name:"
        '
        'ChartStyleTableName
        '
        Me.ChartStyleTableName.Location = New System.Drawing.Point(354, 128)
        Me.ChartStyleTableName.Name = "ChartStyleTableName"
        Me.ChartStyleTableName.Size = New System.Drawing.Size(169, 20)
        Me.ChartStyleTableName.TabIndex = 78
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(262, 101)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(56, 13)
        Me.Label74.TabIndex = 77
        Me.Label74.Text = "Password:"
        '
        'ChartStylePassword
        '
        Me.ChartStylePassword.Location = New System.Drawing.Point(354, 99)
        Me.ChartStylePassword.Name = "ChartStylePassword"
        Me.ChartStylePassword.Size = New System.Drawing.Size(169, 20)
        Me.ChartStylePassword.TabIndex = 76
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(262, 72)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(63, 13)
        Me.Label70.TabIndex = 75
        Me.Label70.Text = "User Name:"
        '
        'ChartStyleUserName
        '
        Me.ChartStyleUserName.Location = New System.Drawing.Point(354, 70)
        Me.ChartStyleUserName.Name = "ChartStyleUserName"
        Me.ChartStyleUserName.Size = New System.Drawing.Size(169, 20)
        Me.ChartStyleUserName.TabIndex = 74
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(262, 43)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(87, 13)
        Me.Label71.TabIndex = 73
        Me.Label71.Text = "Database Name:"
        '
        'ChartStyleDBaseName
        '
        Me.ChartStyleDBaseName.Location = New System.Drawing.Point(354, 41)
        Me.ChartStyleDBaseName.Name = "ChartStyleDBaseName"
        Me.ChartStyleDBaseName.Size = New System.Drawing.Size(169, 20)
        Me.ChartStyleDBaseName.TabIndex = 72
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(262, 15)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(82, 13)
        Me.Label72.TabIndex = 71
        Me.Label72.Text = "Server Address:"
        '
        'ChartStyleSrvAddress
        '
        Me.ChartStyleSrvAddress.Location = New System.Drawing.Point(354, 13)
        Me.ChartStyleSrvAddress.Name = "ChartStyleSrvAddress"
    End Sub

End Class
