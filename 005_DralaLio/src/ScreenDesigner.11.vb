' Keeps the designer's property panel and the active Screen child's object grid in step for the
' selected object. The row at obje_satır in the child's DataGridView1 holds that object's data.
' Cell 22's Tag carries animation trigger settings, cell 21 holds the enable trigger tag in Value
' and its comparison settings in Tag, and cells 4 to 7 feed SizeHNum, SizeWNum, SizeXNum and
' SizeYNum. EnableGetir and LayoutGetir copy a row into the panel, and the event handlers write
' user edits back into that row, rebuilding Tag strings from fields joined by Chr(2). Every
' handler reaches the row through ActiveMdiChild, so a Screen child must be active with obje_satır
' on the selected object; most handlers return early while BlokValueChange is set, so that filling
' controls from code does not write back.
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Partial Public Class ScreenDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores compare method 3 for the animation trigger in cell 22's Tag, whose layout is source
    ''' kind ("Con" or "Tag"), source value and compare digit, separated by Chr(2).
    ''' </summary>
    Private Sub AnimationExp_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnimationExp_3.CheckedChanged
        ' Skipped while BlokValueChange is set, so loading the panel from a row does not write
        ' back into that same row.
        If BlokValueChange Then Exit Sub
        ' From here any failing line, such as one reached with no active Screen child, is skipped
        ' and execution continues with the next line.
        On Error Resume Next
        ' CheckedChanged also fires on the button that loses its check; only the newly checked one
        ' writes, so the old choice cannot overwrite the new digit.
        If AnimationExp_3.Checked = False Then Exit Sub
        Dim mdichild As Screen = ActiveMdiChild
        ' Splitting on Chr(2): a full Tag gives three or more parts, while an empty Tag gives a
        ' single empty part.
        Dim Property_parse As String() = Split(mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(22).Tag, Chr(2))
        ' With fewer than three parts there is no stored source to keep, so kind and value come
        ' from the panel: "Con" plus the constant text when AnimationConstant is checked,
        ' otherwise "Tag" plus AnimationTriggerTag2.
        If Property_parse.Length < 3 Then
            If AnimationConstant.Checked Then
                mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(22).Tag = "Con" & Chr(2) & AnimationConstantText.Text
            Else
                mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(22).Tag = "Tag" & Chr(2) & AnimationTriggerTag2.Text
            End If
        Else
            ' Keeps the stored source kind and value and drops the old digit; any parts after the
            ' third are dropped as well.
            mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(22).Tag = Property_parse(0) & Chr(2) & Property_parse(1)
        End If
        ' Worked example: a Tag of Con, 10, 1 becomes Con, 10, 3, and an empty Tag with
        ' AnimationConstant checked and text 10 also becomes Con, 10, 3.
        mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(22).Tag &= Chr(2) & "3"
    End Sub

    ''' <summary>
    ''' Same rebuild as the handler above, appending compare digit 4 to cell 22's Tag; a Tag of Tag,
    ''' T1, 0 becomes Tag, T1, 4.
    ''' </summary>
    Private Sub AnimationExp_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnimationExp_4.CheckedChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        If AnimationExp_4.Checked = False Then Exit Sub
        Dim mdichild As Screen = ActiveMdiChild
        Dim Property_parse As String() = Split(mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(22).Tag, Chr(2))
        If Property_parse.Length < 3 Then
            If AnimationConstant.Checked Then
                mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(22).Tag = "Con" & Chr(2) & AnimationConstantText.Text
            Else
                mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(22).Tag = "Tag" & Chr(2) & AnimationTriggerTag2.Text
            End If
        Else
            mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(22).Tag = Property_parse(0) & Chr(2) & Property_parse(1)
        End If
        mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(22).Tag &= Chr(2) & "4"
    End Sub

    ''' <summary>
    ''' Same rebuild with digit 5; these handlers differ only in the button tested and the digit
    ''' written.
    ''' </summary>
    Private Sub AnimationExp_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnimationExp_5.CheckedChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        If AnimationExp_5.Checked = False Then Exit Sub
        Dim mdichild As Screen = ActiveMdiChild
        Dim Property_parse As String() = Split(mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(22).Tag, Chr(2))
        If Property_parse.Length < 3 Then
            If AnimationConstant.Checked Then
                mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(22).Tag = "Con" & Chr(2) & AnimationConstantText.Text
            Else
                mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(22).Tag = "Tag" & Chr(2) & AnimationTriggerTag2.Text
            End If
        Else
            mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(22).Tag = Property_parse(0) & Chr(2) & Property_parse(1)
        End If
        mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(22).Tag &= Chr(2) & "5"
    End Sub

    ''' <summary>
    ''' Fills the enable section from the selected row: the trigger tag name comes from cell 21's
    ''' Value, and the comparison settings stored in cell 21's Tag are handed to CompareMethodGet
    ''' with the "Enable" prefix.
    ''' </summary>
    Sub EnableGetir(ByVal s As Screen)
        On Error Resume Next
        EnableGroupBox.Visible = True
        Dim objectName As String = s.obje.Name

        EnableTriggerTag.Visible = True

        EnableTriggerTag.Text = s.DataGridView1.Rows(s.obje_satır).Cells(21).Value

        ' An empty name and the literal NotSet both mean no trigger tag, so the comparison choice
        ' is disabled.
        If EnableTriggerTag.Text = "" Or EnableTriggerTag.Text = "NotSet" Then
            EnableCompareMethod.Enabled = False
        Else
            EnableCompareMethod.Enabled = True
        End If

        CompareMethodGet(s.DataGridView1.Rows(s.obje_satır).Cells(21).Tag, "Enable")

        ' A height of zero means the properties panel is collapsed, so it is opened to show the
        ' values just loaded.
        If Panel3.Height = 0 Then
            ObjectPropertiesVisible()
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick the enable trigger tag from the child's EnableTagSeç list through
    ''' TagDialog, then stores the pick in cell 21's Value.
    ''' </summary>
    Private Sub EnableTriggerTagSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableTriggerTagSet.Click
        On Error Resume Next
        Dim tagList() As String
        Dim mdichild As Screen = ActiveMdiChild
        ' ReDim to Count - 1 makes an array of exactly Count slots for CopyTo; with no items the
        ' array is empty and the dialog opens with an empty list.
        ReDim tagList(mdichild.EnableTagSeç.Items.Count - 1)
        mdichild.EnableTagSeç.Items.CopyTo(tagList, 0)
        TagDialog.ComboBox1.Items.Clear()
        TagDialog.ComboBox1.Items.AddRange(tagList)
        ' Preselects the tag already stored for the object, so the dialog opens on the current
        ' choice.
        TagDialog.ComboBox1.SelectedItem = mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Value
        If TagDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Value = TagDialog.ComboBox1.Text
            EnableTriggerTag.Text = TagDialog.ComboBox1.Text
            ' For a real tag in constant mode, the constant is checked again against the newly
            ' chosen tag and the whole three-part Tag is rewritten; in tag-to-tag mode the stored
            ' Tag is left unchanged.
            If EnableTriggerTag.Text <> "" And EnableTriggerTag.Text <> "NotSet" Then
                EnableCompareMethod.Enabled = True
                If EnableConstant.Checked Then
                    EnableConstantText.Text = ConstantTextCheck(EnableTriggerTag.Text, EnableConstantText.Text)
                    mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Con" & Chr(2) & EnableConstantText.Text & Chr(2) & CompareType("Enable")
                End If
            Else
                EnableCompareMethod.Enabled = False
            End If

        End If
    End Sub


    ''' <summary>
    ''' Switches the enable comparison between a constant and a second tag. Each branch rewrites
    ''' cell 21's Tag in full and enables only the input that the chosen mode uses.
    ''' </summary>
    Private Sub EnableConstant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableConstant.CheckedChanged
        On Error Resume Next
        If BlokValueChange Then Exit Sub
        Dim mdichild As Screen = ActiveMdiChild
        If EnableConstant.Checked Then
            EnableConstantText.Enabled = True
            ' The constant passes through ConstantTextCheck with the row's trigger tag before it
            ' is stored, so the box and the Tag hold the same checked text.
            EnableConstantText.Text = ConstantTextCheck(mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Value, EnableConstantText.Text)
            mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Con" & Chr(2) & EnableConstantText.Text & Chr(2) & CompareType("Enable")
            EnableTriggerTag2Set.Enabled = False
        Else
            EnableConstantText.Enabled = False
            EnableTriggerTag2Set.Enabled = True
            mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Tag" & Chr(2) & EnableTriggerTag2.Text & Chr(2) & CompareType("Enable")
        End If
    End Sub

    ''' <summary>
    ''' Enter commits the constant without leaving the box; Validated below commits it when focus
    ''' leaves, and both build the same Con Tag.
    ''' </summary>
    Private Sub EnableConstantText_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EnableConstantText.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            Dim mdichild As Screen = ActiveMdiChild
            EnableConstantText.Text = ConstantTextCheck(mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Value, EnableConstantText.Text)
            mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Con" & Chr(2) & EnableConstantText.Text & Chr(2) & CompareType("Enable")
        End If
    End Sub

    ''' <summary>
    ''' Runs once the box has lost focus and passed validation, storing the checked constant even if
    ''' Enter was never pressed.
    ''' </summary>
    Private Sub EnableConstantText_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableConstantText.Validated
        On Error Resume Next
        Dim mdichild As Screen = ActiveMdiChild
        EnableConstantText.Text = ConstantTextCheck(mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Value, EnableConstantText.Text)
        mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Con" & Chr(2) & EnableConstantText.Text & Chr(2) & CompareType("Enable")
    End Sub

    ''' <summary>
    ''' Mirror of EnableConstant_CheckedChanged with the branches swapped; when the two change
    ''' together, both handlers produce the same Tag, so their firing order does not change the
    ''' result.
    ''' </summary>
    Private Sub EnableTag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableTag.CheckedChanged
        On Error Resume Next
        If BlokValueChange Then Exit Sub
        Dim mdichild As Screen = ActiveMdiChild
        If EnableTag.Checked Then
            EnableConstantText.Enabled = False
            EnableTriggerTag2Set.Enabled = True
            mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Tag" & Chr(2) & EnableTriggerTag2.Text & Chr(2) & CompareType("Enable")
        Else
            EnableConstantText.Enabled = True
            EnableConstantText.Text = ConstantTextCheck(mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Value, EnableConstantText.Text)
            mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Con" & Chr(2) & EnableConstantText.Text & Chr(2) & CompareType("Enable")
            EnableTriggerTag2Set.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Chooses the second tag that the enable trigger is compared against, from the same
    ''' EnableTagSeç list, and stores it as a Tag-kind source with the current compare type.
    ''' </summary>
    Private Sub EnableTriggerTag2Set_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableTriggerTag2Set.Click
        On Error Resume Next
        Dim tagList() As String
        Dim mdichild As Screen = ActiveMdiChild
        ReDim tagList(mdichild.EnableTagSeç.Items.Count - 1)
        mdichild.EnableTagSeç.Items.CopyTo(tagList, 0)
        TagDialog.ComboBox1.Items.Clear()
        TagDialog.ComboBox1.Items.AddRange(tagList)
        TagDialog.ComboBox1.SelectedItem = EnableTriggerTag2.Text
        If TagDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            EnableTriggerTag2.Text = TagDialog.ComboBox1.Text
            mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Tag" & Chr(2) & EnableTriggerTag2.Text & Chr(2) & CompareType("Enable")
        End If
    End Sub

    ''' <summary>
    ''' Compare-method handlers 0 to 5 for the enable trigger repeat the cell 22 logic on cell 21.
    ''' They keep the stored kind and value, or take them from the EnableConstant controls when the
    ''' Tag has fewer than three parts, and then append their digit.
    ''' </summary>
    Private Sub EnableExp_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableExp_0.CheckedChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        If EnableExp_0.Checked = False Then Exit Sub
        Dim mdichild As Screen = ActiveMdiChild
        Dim Property_parse As String() = Split(mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag, Chr(2))
        If Property_parse.Length < 3 Then
            If EnableConstant.Checked Then
                mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Con" & Chr(2) & EnableConstantText.Text
            Else
                mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Tag" & Chr(2) & EnableTriggerTag2.Text
            End If
        Else
            mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = Property_parse(0) & Chr(2) & Property_parse(1)
        End If
        mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag &= Chr(2) & "0"
    End Sub

    ''' <summary>
    ''' Digit 1; for example Con, 5, 0 becomes Con, 5, 1.
    ''' </summary>
    Private Sub EnableExp_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableExp_1.CheckedChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        If EnableExp_1.Checked = False Then Exit Sub
        Dim mdichild As Screen = ActiveMdiChild
        Dim Property_parse As String() = Split(mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag, Chr(2))
        If Property_parse.Length < 3 Then
            If EnableConstant.Checked Then
                mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Con" & Chr(2) & EnableConstantText.Text
            Else
                mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Tag" & Chr(2) & EnableTriggerTag2.Text
            End If
        Else
            mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = Property_parse(0) & Chr(2) & Property_parse(1)
        End If
        mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag &= Chr(2) & "1"
    End Sub

    ''' <summary>
    ''' Digit 2; a Tag of only Tag, T1 has two parts, so it is rebuilt from the panel before 2 is
    ''' appended.
    ''' </summary>
    Private Sub EnableExp_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableExp_2.CheckedChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        If EnableExp_2.Checked = False Then Exit Sub
        Dim mdichild As Screen = ActiveMdiChild
        Dim Property_parse As String() = Split(mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag, Chr(2))
        If Property_parse.Length < 3 Then
            If EnableConstant.Checked Then
                mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Con" & Chr(2) & EnableConstantText.Text
            Else
                mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Tag" & Chr(2) & EnableTriggerTag2.Text
            End If
        Else
            mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = Property_parse(0) & Chr(2) & Property_parse(1)
        End If
        mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag &= Chr(2) & "2"
    End Sub

    Private Sub EnableExp_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableExp_3.CheckedChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        If EnableExp_3.Checked = False Then Exit Sub
        Dim mdichild As Screen = ActiveMdiChild
        Dim Property_parse As String() = Split(mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag, Chr(2))
        If Property_parse.Length < 3 Then
            If EnableConstant.Checked Then
                mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Con" & Chr(2) & EnableConstantText.Text
            Else
                mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Tag" & Chr(2) & EnableTriggerTag2.Text
            End If
        Else
            mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = Property_parse(0) & Chr(2) & Property_parse(1)
        End If
        mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag &= Chr(2) & "3"
    End Sub

    Private Sub EnableExp_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableExp_4.CheckedChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        If EnableExp_4.Checked = False Then Exit Sub
        Dim mdichild As Screen = ActiveMdiChild
        Dim Property_parse As String() = Split(mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag, Chr(2))
        If Property_parse.Length < 3 Then
            If EnableConstant.Checked Then
                mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Con" & Chr(2) & EnableConstantText.Text
            Else
                mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Tag" & Chr(2) & EnableTriggerTag2.Text
            End If
        Else
            mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = Property_parse(0) & Chr(2) & Property_parse(1)
        End If
        mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag &= Chr(2) & "4"
    End Sub

    ''' <summary>
    ''' Digit 5, the highest compare method these handlers write.
    ''' </summary>
    Private Sub EnableExp_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableExp_5.CheckedChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        If EnableExp_5.Checked = False Then Exit Sub
        Dim mdichild As Screen = ActiveMdiChild
        Dim Property_parse As String() = Split(mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag, Chr(2))
        If Property_parse.Length < 3 Then
            If EnableConstant.Checked Then
                mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Con" & Chr(2) & EnableConstantText.Text
            Else
                mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = "Tag" & Chr(2) & EnableTriggerTag2.Text
            End If
        Else
            mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag = Property_parse(0) & Chr(2) & Property_parse(1)
        End If
        mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(21).Tag &= Chr(2) & "5"
    End Sub

    ''' <summary>
    ''' Loads the selected object's position and size from cells 6, 7, 4 and 5 into the X, Y, H and
    ''' W boxes, and opens the properties panel if it is collapsed.
    ''' </summary>
    Sub LayoutGetir(ByVal s As Screen)
        On Error Resume Next
        SizeGroupBox.Visible = True

        Dim objectName As String = s.obje.Name

        ' Setting Value raises the ValueChanged handlers below, which return early only while
        ' BlokValueChange is set.
        SizeXNum.Value = s.DataGridView1.Rows(s.obje_satır).Cells(6).Value
        SizeYNum.Value = s.DataGridView1.Rows(s.obje_satır).Cells(7).Value
        SizeHNum.Value = s.DataGridView1.Rows(s.obje_satır).Cells(4).Value
        SizeWNum.Value = s.DataGridView1.Rows(s.obje_satır).Cells(5).Value
        If Panel3.Height = 0 Then
            ObjectPropertiesVisible()
        End If

        ' The boxes can be edited only when ZoomCombo is at index 4; at any other zoom they show
        ' the values read-only.
        If ZoomCombo.SelectedIndex = 4 Then
            SizeXNum.Enabled = True
            SizeYNum.Enabled = True
            SizeHNum.Enabled = True
            SizeWNum.Enabled = True
        Else
            SizeXNum.Enabled = False
            SizeYNum.Enabled = False
            SizeHNum.Enabled = False
            SizeWNum.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected object horizontally to the entered X, keeps it inside the child form,
    ''' redraws its frame and stores the final X in cell 6.
    ''' </summary>
    Private Sub SizeXNum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SizeXNum.ValueChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        Dim mdichild As Screen = ActiveMdiChild
        ' Clamps to the right edge, keeping the object plus a 6 pixel margin left of Width minus
        ' Sag_tol. Example: form width 800, Sag_tol 20 and object width 100 give a limit of 674,
        ' so an entry of 700 becomes 674; no lower bound is checked.
        If SizeXNum.Value + mdichild.obje.Width + 6 >= mdichild.Width - mdichild.Sag_tol Then SizeXNum.Value = mdichild.Width - mdichild.obje.Width - mdichild.Sag_tol - 6
        Dim p As New Point
        ' Point is a structure, so the location is copied, changed in X and assigned back as a
        ' whole, which keeps Y.
        p = mdichild.obje.Location
        p.X = Convert.ToInt32(SizeXNum.Value)
        mdichild.obje.Location = p
        ' obje_ciz gets the object's height and width each plus 5, and its location moved 3 pixels
        ' up and left; a 50 by 100 object at 674, 40 gives 55, 105, 671, 37.
        mdichild.obje_ciz(mdichild.obje.Height + 5, mdichild.obje.Width + 5, mdichild.obje.Location.X - 3, mdichild.obje.Location.Y - 3)
        ' Stores the position actually applied, so the grid and the box agree after clamping.
        mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(6).Value = mdichild.obje.Location.X
    End Sub

    ''' <summary>
    ''' Vertical counterpart of SizeXNum_ValueChanged, using Height, Alt_tol and a 5 pixel margin
    ''' and storing Y in cell 7.
    ''' </summary>
    Private Sub SizeYNum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SizeYNum.ValueChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        Dim mdichild As Screen = ActiveMdiChild
        ' Example: form height 600, Alt_tol 40 and object height 50 give a limit of 505, so an
        ' entry of 550 becomes 505.
        If SizeYNum.Value + mdichild.obje.Height + 5 >= mdichild.Height - mdichild.Alt_tol Then SizeYNum.Value = mdichild.Height - mdichild.obje.Height - mdichild.Alt_tol - 5
        Dim p As New Point
        p = mdichild.obje.Location
        p.Y = Convert.ToInt32(SizeYNum.Value)
        mdichild.obje.Location = p
        mdichild.obje_ciz(mdichild.obje.Height + 5, mdichild.obje.Width + 5, mdichild.obje.Location.X - 3, mdichild.obje.Location.Y - 3)
        ' Cell 7 receives the Y actually applied after clamping.
        mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(7).Value = mdichild.obje.Location.Y
    End Sub

End Class
