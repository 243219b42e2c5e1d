' Edits the text and fore-color trigger settings of the object selected in the active Screen MDI
' child, and stores them in that child's DataGridView1 row at index obje_satır. Text settings go
' in cell 28 and fore-color settings in cell 29: the cell Value holds a trigger tag name, and the
' cell Tag holds a Chr(2)-separated string whose fields are "Con" or "Tag", then a constant text
' or a second tag name, then a comparison field. The mode handlers rebuild that whole string using
' CompareType, while the Exp handlers keep the first two fields and replace the third with their
' own digit. ForeGetir loads the fore-color panel from a row, and the Set buttons either open the
' shared TagDialog filled from the child's tag combos or call the child's own color handlers and
' copy the result back. Every method runs under On Error Resume Next, so a failing statement is
' skipped and the following ones still run.
Partial Public Class ScreenDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Switching the text trigger to tag mode disables the constant box, enables the tag picker,
    ''' and rebuilds cell 28's Tag in "Tag" form from TextTriggerTag2. Switching it off rebuilds the
    ''' Tag in "Con" form from the constant text. While BlokValueChange is True the handler leaves
    ''' the grid untouched, so controls can be set without rewriting the row.
    ''' </summary>
    Private Sub TextTag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextTag.CheckedChanged
        On Error Resume Next
        If BlokValueChange = True Then Exit Sub
        Dim aktifchild As Screen = Me.ActiveMdiChild
        If TextTag.Checked = True Then
            TextConstantText.Enabled = False
            TextTriggerTag2Set.Enabled = True
            ' Example: with TextTriggerTag2 showing "T1", the Tag becomes "Tag", Chr(2), "T1",
            ' Chr(2), followed by whatever CompareType("Text") returns.
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = "Tag" + Chr(2) + TextTriggerTag2.Text + Chr(2) & CompareType("Text")
        Else
            TextConstantText.Enabled = True
            ' The constant is passed through ConstantTextCheck together with the row's text
            ' trigger tag (cell 28 Value) before the Tag is built, so the box and the stored
            ' string hold the same returned text.
            TextConstantText.Text = ConstantTextCheck(aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Value, TextConstantText.Text)
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = "Con" + Chr(2) + TextConstantText.Text + Chr(2) & CompareType("Text")
            TextTriggerTag2Set.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Fills TagDialog with a copy of the child's TextTag combo items and preselects the current
    ''' second tag. Only on OK does it store the chosen name in TextTriggerTag2 and rebuild cell
    ''' 28's Tag in "Tag" form; Cancel changes nothing.
    ''' </summary>
    Private Sub TextTriggerTag2Set_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextTriggerTag2Set.Click
        On Error Resume Next
        Dim Taglar() As String
        Dim aktifchild As Screen = Me.ActiveMdiChild
        ' ReDim takes an upper bound, so Count - 1 gives exactly Count slots. With no items it
        ' gives an empty array, and the dialog list comes up empty.
        ReDim Taglar(aktifchild.TextTag.Items.Count - 1)
        aktifchild.TextTag.Items.CopyTo(Taglar, 0)
        ' The list is cleared first because TagDialog is shared with the fore-color pickers, which
        ' load other items into it.
        TagDialog.ComboBox1.Items.Clear()
        TagDialog.ComboBox1.Items.AddRange(Taglar)
        TagDialog.ComboBox1.SelectedItem = TextTriggerTag2.Text
        If TagDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextTriggerTag2.Text = TagDialog.ComboBox1.Text
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = "Tag" + Chr(2) + TextTriggerTag2.Text + Chr(2) & CompareType("Text")

        End If
    End Sub

    ''' <summary>
    ''' Stores comparison choice 0 for the text trigger. It returns when the control is becoming
    ''' unchecked, so only the option being turned on writes the Tag.
    ''' </summary>
    Private Sub TextExp_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextExp_0.CheckedChanged
        If BlokValueChange = True Then Exit Sub
        On Error Resume Next
        If TextExp_0.Checked = False Then Exit Sub
        Dim aktifchild As Screen = Me.ActiveMdiChild, Text As String()
        ' Example: a Tag of "Con", Chr(2), "5", Chr(2), "2" splits into three fields. The first
        ' two are kept, and the result is "Con", Chr(2), "5", Chr(2), "0".
        Text = Split(aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag, Chr(2))
        ' With fewer than three fields, for instance an empty Tag that splits into one field, the
        ' first two fields are rebuilt from the current mode option and the matching text box.
        If Text.Length < 3 Then
            If TextConstant.Checked = True Then
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = "Con" + Chr(2) + TextConstantText.Text
            Else
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = "Tag" + Chr(2) + TextTriggerTag2.Text
            End If
        Else
            ' Only fields 0 and 1 survive; any fields after them are dropped before the digit is
            ' appended.
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = Text(0) + Chr(2) + Text(1)
        End If
        ' The digit is appended after either branch, so the third field always comes from this
        ' handler.
        aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag &= Chr(2) + "0"
    End Sub

    ''' <summary>
    ''' Same rebuild as TextExp_0_CheckedChanged, but it writes choice 1 as the third field.
    ''' </summary>
    Private Sub TextExp_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextExp_1.CheckedChanged
        If BlokValueChange = True Then Exit Sub
        On Error Resume Next
        If TextExp_1.Checked = False Then Exit Sub
        Dim aktifchild As Screen = Me.ActiveMdiChild, Text As String()
        Text = Split(aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag, Chr(2))
        ' Example: an unset Tag in constant mode with TextConstantText "10" becomes "Con", Chr(2),
        ' "10", Chr(2), "1".
        If Text.Length < 3 Then
            If TextConstant.Checked = True Then
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = "Con" + Chr(2) + TextConstantText.Text
            Else
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = "Tag" + Chr(2) + TextTriggerTag2.Text
            End If
        Else
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = Text(0) + Chr(2) + Text(1)
        End If
        aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag &= Chr(2) + "1"
    End Sub

    ''' <summary>
    ''' Same rebuild as TextExp_0_CheckedChanged, but it writes choice 2 as the third field.
    ''' </summary>
    Private Sub TextExp_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextExp_2.CheckedChanged
        If BlokValueChange = True Then Exit Sub
        On Error Resume Next
        If TextExp_2.Checked = False Then Exit Sub
        Dim aktifchild As Screen = Me.ActiveMdiChild, Text As String()
        Text = Split(aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag, Chr(2))
        ' In tag mode (TextConstant unchecked) the second field is the name in TextTriggerTag2,
        ' not the constant box.
        If Text.Length < 3 Then
            If TextConstant.Checked = True Then
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = "Con" + Chr(2) + TextConstantText.Text
            Else
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = "Tag" + Chr(2) + TextTriggerTag2.Text
            End If
        Else
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = Text(0) + Chr(2) + Text(1)
        End If
        aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag &= Chr(2) + "2"
    End Sub

    ''' <summary>
    ''' Same rebuild as TextExp_0_CheckedChanged, but it writes choice 3 as the third field.
    ''' </summary>
    Private Sub TextExp_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextExp_3.CheckedChanged
        If BlokValueChange = True Then Exit Sub
        On Error Resume Next
        If TextExp_3.Checked = False Then Exit Sub
        Dim aktifchild As Screen = Me.ActiveMdiChild, Text As String()
        Text = Split(aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag, Chr(2))
        If Text.Length < 3 Then
            If TextConstant.Checked = True Then
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = "Con" + Chr(2) + TextConstantText.Text
            Else
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = "Tag" + Chr(2) + TextTriggerTag2.Text
            End If
        Else
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = Text(0) + Chr(2) + Text(1)
        End If
        aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag &= Chr(2) + "3"
    End Sub

    ''' <summary>
    ''' Same rebuild as TextExp_0_CheckedChanged, but it writes choice 4 as the third field.
    ''' </summary>
    Private Sub TextExp_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextExp_4.CheckedChanged
        If BlokValueChange = True Then Exit Sub
        On Error Resume Next
        If TextExp_4.Checked = False Then Exit Sub
        Dim aktifchild As Screen = Me.ActiveMdiChild, Text As String()
        Text = Split(aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag, Chr(2))
        If Text.Length < 3 Then
            If TextConstant.Checked = True Then
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = "Con" + Chr(2) + TextConstantText.Text
            Else
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = "Tag" + Chr(2) + TextTriggerTag2.Text
            End If
        Else
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = Text(0) + Chr(2) + Text(1)
        End If
        aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag &= Chr(2) + "4"
    End Sub

    ''' <summary>
    ''' Same rebuild as TextExp_0_CheckedChanged, but it writes choice 5, the highest digit any text
    ''' handler writes.
    ''' </summary>
    Private Sub TextExp_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextExp_5.CheckedChanged
        If BlokValueChange = True Then Exit Sub
        On Error Resume Next
        If TextExp_5.Checked = False Then Exit Sub
        Dim aktifchild As Screen = Me.ActiveMdiChild, Text As String()
        Text = Split(aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag, Chr(2))
        If Text.Length < 3 Then
            If TextConstant.Checked = True Then
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = "Con" + Chr(2) + TextConstantText.Text
            Else
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = "Tag" + Chr(2) + TextTriggerTag2.Text
            End If
        Else
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag = Text(0) + Chr(2) + Text(1)
        End If
        aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(28).Tag &= Chr(2) + "5"
    End Sub

    ''' <summary>
    ''' Shows the fore-color group and decides from the prefix of s.obje.Name which parts apply,
    ''' then fills them from s's grid row. Off color applies to the listed control prefixes plus
    ''' "Drawin". On color, trigger tag and compare method apply to the same list without "Drawin",
    ''' and line style and width apply only to "Drawin". Example: a name starting "Drawin" shows off
    ''' color, line style, width and the transparent button, and hides on color and trigger tag.
    ''' </summary>
    Public Sub ForeGetir(ByVal s As Screen)
        On Error Resume Next
        ForeGroupBox.Visible = True
        Dim stil As String = s.obje.Name
        If stil.StartsWith("Button") Or stil.StartsWith("CheckB") Or stil.StartsWith("RadioB") Or stil.StartsWith("TextBo") Or stil.StartsWith("GroupB") Or stil.StartsWith("Numeri") Or stil.StartsWith("ComboB") Or stil.StartsWith("DataGr") Or stil.StartsWith("Drawin") Or stil.StartsWith("Label") Then
            ForeOffColor.Visible = True
            ' The off color is read from the style ForeColor of column 1 in the row, and the on
            ' color from column 0.
            ForeOffColor.BackColor = s.DataGridView1(1, s.obje_satır).Style.ForeColor
        Else
            ForeOffColor.Visible = False
        End If
        ' Each label and Set button copies the Visible value of its swatch, so these lines must
        ' follow the swatch decision.
        Label25.Visible = ForeOffColor.Visible : ForeOffColorSet.Visible = ForeOffColor.Visible
        If stil.StartsWith("Button") Or stil.StartsWith("CheckB") Or stil.StartsWith("RadioB") Or stil.StartsWith("TextBo") Or stil.StartsWith("GroupB") Or stil.StartsWith("Numeri") Or stil.StartsWith("ComboB") Or stil.StartsWith("DataGr") Or stil.StartsWith("Label") Then
            ForeOnColor.Visible = True
            ForeOnColor.BackColor = s.DataGridView1(0, s.obje_satır).Style.ForeColor
            ForeTriggerTag.Visible = True
            ForeTriggerTag.Text = s.DataGridView1.Rows(s.obje_satır).Cells(29).Value
            ' An empty or "NotSet" trigger tag disables the compare method because there is
            ' nothing to compare against.
            If ForeTriggerTag.Text = "" Or ForeTriggerTag.Text = "NotSet" Then
                ForeCompareMethod.Enabled = False
            Else
                ForeCompareMethod.Enabled = True
            End If
            ' CompareMethodGet receives the raw Chr(2)-separated string from cell 29's Tag to
            ' restore the compare controls.
            CompareMethodGet(s.DataGridView1.Rows(s.obje_satır).Cells(29).Tag, "Fore Color")
        Else
            ForeOnColor.Visible = False 'Drawing 
            ForeTriggerTag.Visible = False
        End If
        Label20.Visible = ForeOnColor.Visible : ForeOnColorSet.Visible = ForeOnColor.Visible : Label26.Visible = ForeTriggerTag.Visible : ForeTriggerTagSet.Visible = ForeTriggerTag.Visible : ForeCompareMethod.Visible = ForeTriggerTag.Visible
        If stil.StartsWith("Drawin") Then
            ForeLineStyleCombo.Visible = True
            ' Cells 2 and 1 hold list indexes assigned straight to SelectedIndex. An index outside
            ' the list raises an error, which is skipped, and that combo keeps its old selection.
            ForeLineWidthCombo.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(2).Value
            ForeLineStyleCombo.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(1).Value
        Else
            ForeLineStyleCombo.Visible = False
        End If
        Label28.Visible = ForeLineStyleCombo.Visible : ForeLineWidthCombo.Visible = ForeLineStyleCombo.Visible : Label27.Visible = ForeLineStyleCombo.Visible : ForeTransSet.Visible = ForeLineStyleCombo.Visible
        ' This runs only while Panel3 is collapsed to zero height, so an open panel keeps its
        ' layout.
        If Panel3.Height = 0 Then ObjectPropertiesVisible()
    End Sub

    ''' <summary>
    ''' Calls the child's own off-color handler, passing the child's button as sender, then copies
    ''' that button's BackColor into the swatch. The copy must come after the call to pick up the
    ''' new color.
    ''' </summary>
    Private Sub ForeOffColorSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForeOffColorSet.Click
        On Error Resume Next
        Dim aktifchild As Screen = Me.ActiveMdiChild
        aktifchild.OffForeColorSec_Click(aktifchild.OffForeColorSeç, e)
        ForeOffColor.BackColor = aktifchild.OffForeColorSeç.BackColor
    End Sub

    ''' <summary>
    ''' Same pattern as ForeOffColorSet_Click, applied to the child's on-color button and the
    ''' ForeOnColor swatch.
    ''' </summary>
    Private Sub ForeOnColorSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForeOnColorSet.Click
        On Error Resume Next
        Dim aktifchild As Screen = Me.ActiveMdiChild
        aktifchild.OnForeColorSec_Click(aktifchild.OnForeColorSeç, e)
        ForeOnColor.BackColor = aktifchild.OnForeColorSeç.BackColor
    End Sub

    ''' <summary>
    ''' Forwards the chosen line style to the child's DashStyleSeç combo by item, not by index.
    ''' </summary>
    Private Sub ForeLineStyleCombo_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForeLineStyleCombo.DropDownClosed
        On Error Resume Next
        Dim aktifchild As Screen = Me.ActiveMdiChild
        aktifchild.DashStyleSeç.SelectedItem = ForeLineStyleCombo.SelectedItem
    End Sub

    ''' <summary>
    ''' Forwards the chosen line width to the child's LineWidthSeç combo by item, like the line
    ''' style handler.
    ''' </summary>
    Private Sub ForeLineWidthCombo_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForeLineWidthCombo.DropDownClosed
        On Error Resume Next
        Dim aktifchild As Screen = Me.ActiveMdiChild
        aktifchild.LineWidthSeç.SelectedItem = ForeLineWidthCombo.SelectedItem
    End Sub

    ''' <summary>
    ''' Calls the child's empty-fore-color handler. The swatch then takes the default BackColor that
    ''' a newly created Button reports, instead of reading a color back from the child.
    ''' </summary>
    Private Sub ForeTransSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForeTransSet.Click
        On Error Resume Next
        Dim aktifchild As Screen = Me.ActiveMdiChild, deneme As New Button
        aktifchild.ForeColorEmptySec_Click(aktifchild.ForeColorEmptySeç, e)
        ForeOffColor.BackColor = deneme.BackColor

    End Sub

    ''' <summary>
    ''' Picks the main fore-color trigger tag. It fills TagDialog from the child's ForeColorTag
    ''' items and preselects cell 29's current Value. On OK the name goes into cell 29's Value and
    ''' ForeTriggerTag, and the compare method is enabled only for a name other than "" or "NotSet".
    ''' </summary>
    Private Sub ForeTriggerTagSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForeTriggerTagSet.Click
        On Error Resume Next
        Dim Taglar() As String, aktifchild As Screen = Me.ActiveMdiChild
        ReDim Taglar(aktifchild.ForeColorTag.Items.Count - 1)
        aktifchild.ForeColorTag.Items.CopyTo(Taglar, 0)
        TagDialog.ComboBox1.Items.Clear()
        TagDialog.ComboBox1.Items.AddRange(Taglar)
        TagDialog.ComboBox1.SelectedItem = aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Value
        If TagDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Value = TagDialog.ComboBox1.Text
            ForeTriggerTag.Text = TagDialog.ComboBox1.Text
            If ForeTriggerTag.Text = "" Or ForeTriggerTag.Text = "NotSet" Then
                ForeCompareMethod.Enabled = False
            Else
                ForeCompareMethod.Enabled = True
                ' In constant mode the constant is rechecked against the new trigger tag and cell
                ' 29's Tag is rebuilt. In tag mode the Tag is left as it was.
                If ForeConstant.Checked Then
                    ForeConstantText.Text = ConstantTextCheck(ForeTriggerTag.Text, ForeConstantText.Text)
                    aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = "Con" + Chr(2) + ForeConstantText.Text + Chr(2) & CompareType("Fore")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of TextTag_CheckedChanged for cell 29, seen from the constant option. Turning
    ''' ForeConstant on enables the box, runs the text through ConstantTextCheck with cell 29's
    ''' trigger tag, and writes "Con" form. Turning it off writes "Tag" form from ForeTriggerTag2.
    ''' </summary>
    Private Sub ForeConstant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForeConstant.CheckedChanged
        On Error Resume Next
        If BlokValueChange = True Then Exit Sub
        Dim aktifchild As Screen = Me.ActiveMdiChild
        If ForeConstant.Checked = True Then
            ForeConstantText.Enabled = True
            ForeConstantText.Text = ConstantTextCheck(aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Value, ForeConstantText.Text)
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = "Con" + Chr(2) + ForeConstantText.Text + Chr(2) & CompareType("Fore")
            ForeTriggerTag2Set.Enabled = False
        Else
            ForeConstantText.Enabled = False
            ForeTriggerTag2Set.Enabled = True
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = "Tag" + Chr(2) + ForeTriggerTag2.Text + Chr(2) & CompareType("Fore")
        End If
    End Sub

    ''' <summary>
    ''' Enter commits the constant without leaving the box. ForeConstantText_Validated does the same
    ''' commit when focus leaves, so the text is stored either way.
    ''' </summary>
    Private Sub ForeConstantText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ForeConstantText.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            Dim aktifchild As Screen = Me.ActiveMdiChild
            ForeConstantText.Text = ConstantTextCheck(aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Value, ForeConstantText.Text)
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = "Con" + Chr(2) + ForeConstantText.Text + Chr(2) & CompareType("Fore")
        End If
    End Sub

    ''' <summary>
    ''' Runs whether or not the text changed, so each validation also rewrites the third field with
    ''' the current CompareType("Fore") result.
    ''' </summary>
    Private Sub ForeConstantText_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForeConstantText.Validated
        On Error Resume Next
        Dim aktifchild As Screen = Me.ActiveMdiChild
        ForeConstantText.Text = ConstantTextCheck(aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Value, ForeConstantText.Text)
        aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = "Con" + Chr(2) + ForeConstantText.Text + Chr(2) & CompareType("Fore")
    End Sub

    ''' <summary>
    ''' Same writes as ForeConstant_CheckedChanged, seen from the tag option: checked writes "Tag"
    ''' form, unchecked writes "Con" form after ConstantTextCheck.
    ''' </summary>
    Private Sub ForeTag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForeTag.CheckedChanged
        On Error Resume Next
        If BlokValueChange = True Then Exit Sub
        Dim aktifchild As Screen = Me.ActiveMdiChild
        If ForeTag.Checked = True Then
            ForeConstantText.Enabled = False
            ForeTriggerTag2Set.Enabled = True
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = "Tag" + Chr(2) + ForeTriggerTag2.Text + Chr(2) & CompareType("Fore")
        Else
            ForeConstantText.Enabled = True
            ForeConstantText.Text = ConstantTextCheck(aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Value, ForeConstantText.Text)
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = "Con" + Chr(2) + ForeConstantText.Text + Chr(2) & CompareType("Fore")
            ForeTriggerTag2Set.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same dialog flow as TextTriggerTag2Set_Click, but it uses the child's ForeColorTag items and
    ''' rebuilds cell 29's Tag in "Tag" form from ForeTriggerTag2.
    ''' </summary>
    Private Sub ForeTriggerTag2Set_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForeTriggerTag2Set.Click
        On Error Resume Next
        Dim Taglar() As String, aktifchild As Screen = Me.ActiveMdiChild
        ReDim Taglar(aktifchild.ForeColorTag.Items.Count - 1)
        aktifchild.ForeColorTag.Items.CopyTo(Taglar, 0)
        TagDialog.ComboBox1.Items.Clear()
        TagDialog.ComboBox1.Items.AddRange(Taglar)
        TagDialog.ComboBox1.SelectedItem = ForeTriggerTag2.Text
        If TagDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ForeTriggerTag2.Text = TagDialog.ComboBox1.Text
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = "Tag" & Chr(2) + ForeTriggerTag2.Text + Chr(2) & CompareType("Fore")
        End If
    End Sub

    ''' <summary>
    ''' Stores comparison choice 0 for the fore-color trigger using the same keep-two-fields rule as
    ''' the text handlers. The unchecked event is ignored so only the newly chosen option writes.
    ''' </summary>
    Private Sub ForeExp_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForeExp_0.CheckedChanged
        If BlokValueChange = True Then Exit Sub
        On Error Resume Next
        If ForeExp_0.Checked = False Then Exit Sub
        ' AktifTag is split before any write, so it reflects the Tag as it was before this handler
        ' changed it.
        Dim aktifchild As Screen = Me.ActiveMdiChild, AktifTag As String() = Split(aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag, Chr(2))
        ' With fewer than three fields, the first two are rebuilt from ForeConstant's state and
        ' the matching text box.
        If AktifTag.Length < 3 Then
            If ForeConstant.Checked = True Then
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = "Con" + Chr(2) + ForeConstantText.Text
            Else
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = "Tag" + Chr(2) + ForeTriggerTag2.Text
            End If
        Else
            ' With three or more fields, the mode and value fields are kept and any later fields
            ' are dropped.
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = AktifTag(0) + Chr(2) + AktifTag(1)
        End If
        aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag &= Chr(2) + "0"
    End Sub

    ''' <summary>
    ''' Same rebuild as ForeExp_0_CheckedChanged, but it writes choice 1 as the third field.
    ''' </summary>
    Private Sub ForeExp_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForeExp_1.CheckedChanged
        If BlokValueChange = True Then Exit Sub
        On Error Resume Next
        If ForeExp_1.Checked = False Then Exit Sub
        Dim aktifchild As Screen = Me.ActiveMdiChild, AktifTag As String() = Split(aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag, Chr(2))
        If AktifTag.Length < 3 Then
            If ForeConstant.Checked = True Then
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = "Con" + Chr(2) + ForeConstantText.Text
            Else
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = "Tag" + Chr(2) + ForeTriggerTag2.Text
            End If
        Else
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = AktifTag(0) + Chr(2) + AktifTag(1)
        End If
        aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag &= Chr(2) + "1"
    End Sub

    ''' <summary>
    ''' Same rebuild as ForeExp_0_CheckedChanged, but it writes choice 2 as the third field.
    ''' </summary>
    Private Sub ForeExp_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForeExp_2.CheckedChanged
        If BlokValueChange = True Then Exit Sub
        On Error Resume Next
        If ForeExp_2.Checked = False Then Exit Sub
        Dim aktifchild As Screen = Me.ActiveMdiChild, AktifTag As String() = Split(aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag, Chr(2))
        If AktifTag.Length < 3 Then
            ' Example: an unset Tag with ForeConstant checked and "7" in the box becomes "Con",
            ' Chr(2), "7", Chr(2), "2".
            If ForeConstant.Checked = True Then
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = "Con" + Chr(2) + ForeConstantText.Text
            Else
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = "Tag" + Chr(2) + ForeTriggerTag2.Text
            End If
        Else
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = AktifTag(0) + Chr(2) + AktifTag(1)
        End If
        aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag &= Chr(2) + "2"
    End Sub

    ''' <summary>
    ''' Same rebuild as ForeExp_0_CheckedChanged, but it writes choice 3 as the third field.
    ''' </summary>
    Private Sub ForeExp_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForeExp_3.CheckedChanged
        If BlokValueChange = True Then Exit Sub
        On Error Resume Next
        If ForeExp_3.Checked = False Then Exit Sub
        Dim aktifchild As Screen = Me.ActiveMdiChild, AktifTag As String() = Split(aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag, Chr(2))
        If AktifTag.Length < 3 Then
            If ForeConstant.Checked = True Then
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = "Con" + Chr(2) + ForeConstantText.Text
            Else
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = "Tag" + Chr(2) + ForeTriggerTag2.Text
            End If
        Else
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = AktifTag(0) + Chr(2) + AktifTag(1)
        End If
        aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag &= Chr(2) + "3"
    End Sub

    ''' <summary>
    ''' Same rebuild as ForeExp_0_CheckedChanged, but it writes choice 4, the highest digit any
    ''' fore-color handler writes.
    ''' </summary>
    Private Sub ForeExp_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForeExp_4.CheckedChanged
        If BlokValueChange = True Then Exit Sub
        On Error Resume Next
        If ForeExp_4.Checked = False Then Exit Sub
        Dim aktifchild As Screen = Me.ActiveMdiChild, AktifTag As String() = Split(aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag, Chr(2))
        If AktifTag.Length < 3 Then
            If ForeConstant.Checked = True Then
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = "Con" + Chr(2) + ForeConstantText.Text
            Else
                aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = "Tag" + Chr(2) + ForeTriggerTag2.Text
            End If
        Else
            aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag = AktifTag(0) + Chr(2) + AktifTag(1)
        End If
        ' As in every Exp handler, the digit is appended as a separate step after the rebuild, so
        ' both branches end with this choice.
        aktifchild.DataGridView1.Rows(aktifchild.obje_satır).Cells(29).Tag &= Chr(2) + "4"
    End Sub


End Class
