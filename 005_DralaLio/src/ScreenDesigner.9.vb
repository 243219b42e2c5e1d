' Edits the Image, Fore and Back trigger settings of the object selected in the active MDI child
' Screen, one row of that Screen's DataGridView1 at a time (the row at obje_satır). BackGetir and
' ImageGetir load that row into this form's controls, and BackGetir also shows or hides controls
' by the prefix of the object's name. The handlers write changes back either into the same row or
' by calling the Screen's own click handlers with the Screen's own controls as sender. Cells 28,
' 29 and 30 hold a trigger tag name in Value and, in Tag, fields joined by Chr(2): "Con" or "Tag",
' then the constant text or second tag name, then a compare digit. Handlers that copy UI changes
' into the grid return early while BlokValueChange is set, so loading a row into the controls does
' not rewrite it.
Partial Public Class ScreenDesigner
    Inherits Form

    ''' <summary>
    ''' Stores compare digit 5 as the third Chr(2) field of the Tag in cell 29, keeping the first
    ''' two fields that are already there.
    ''' </summary>
    Private Sub ForeExp_5_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ForeExp_5.CheckedChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        ' A radio pair raises CheckedChanged on both the old and the new choice; only the newly
        ' checked one may write, or the digit would be appended twice.
        If ForeExp_5.Checked = False Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        ' An empty or short Tag splits into fewer than three fields, so the source fields are
        ' rebuilt from the Fore constant and tag controls instead of being copied.
        Dim AktifClr() As String = Split(AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(29).Tag, Chr(2))
        If AktifClr.Length < 3 Then
            If ForeConstant.Checked = True Then
                AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(29).Tag = "Con" & Chr(2) & ForeConstantText.Text
            Else
                AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(29).Tag = "Tag" & Chr(2) & ForeTriggerTag2.Text
            End If
        Else
            ' Only fields 0 and 1 are kept, so any fields beyond the third are dropped. For
            ' example, "Con",Chr(2),"12",Chr(2),"2" becomes "Con",Chr(2),"12" here and then gets
            ' Chr(2),"5" appended below.
            AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(29).Tag = AktifClr(0) & Chr(2) & AktifClr(1)
        End If
        ' Appended after both branches so the digit is always the third field, whichever branch
        ' built the first two.
        AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(29).Tag = AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(29).Tag & Chr(2) & "5"
    End Sub

    ''' <summary>
    ''' Loads the background settings of the selected object s into the Back group and sets which
    ''' buttons apply to that object type, judged by the prefix of s.obje.Name. The off colour comes
    ''' from the style of column 1 and the on colour from the style of column 0 in row obje_satır.
    ''' </summary>
    Public Sub BackGetir(ByVal s As Screen)
        On Error Resume Next
        BackGroupBox.Visible = True
        Dim objename As String = s.obje.Name
        BackOffColor.Visible = True
        If objename.StartsWith("Drawin") Then
            ' For names starting "Drawin", a zero in cell 3 means no background is set. The swatch
            ' then shows the default BackColor of a fresh TextBox instead of a stored colour.
            If s.DataGridView1.Rows(s.obje_satır).Cells(3).Value = 0 Then
                Dim box As New TextBox
                BackOffColor.BackColor = box.BackColor
            Else
                BackOffColor.BackColor = s.DataGridView1.Item(1, s.obje_satır).Style.BackColor
            End If
        Else
            ' Other objects mark "no background" with a Transparent style colour, which would not
            ' show on the swatch, so the TextBox default is shown instead.
            If s.DataGridView1.Item(1, s.obje_satır).Style.BackColor.Name = ("Transparent") Then
                Dim box As New TextBox
                BackOffColor.BackColor = box.BackColor
            Else
                BackOffColor.BackColor = s.DataGridView1.Item(1, s.obje_satır).Style.BackColor
            End If
        End If
        Label32.Visible = True
        BackOffColorSet.Visible = True
        BackOffImageClr.Visible = True
        ' Background images can be set for the listed prefixes including "Drawin", but the layout
        ' style list below excludes "Drawin".
        If objename.StartsWith("Button") Or objename.StartsWith("CheckB") Or objename.StartsWith("RadioB") Or objename.StartsWith("GroupB") Or objename.StartsWith("Pictur") Or objename.StartsWith("TabPag") Or objename.StartsWith("ToolSt") Or objename.StartsWith("Drawin") Then
            BackOffImageSet.Visible = True
        Else
            BackOffImageSet.Visible = False
        End If
        If objename.StartsWith("Button") Or objename.StartsWith("CheckB") Or objename.StartsWith("RadioB") Or objename.StartsWith("GroupB") Or objename.StartsWith("Pictur") Or objename.StartsWith("TabPag") Or objename.StartsWith("ToolSt") Then
            BackImageStyle.Visible = True
            ' Cell 17 holds the image layout as an index into BackImageStyle's items.
            BackImageStyle.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(17).Value
        Else
            BackImageStyle.Visible = False
        End If
        ' Labels and companion buttons copy the Visible state of the control they belong to, so
        ' each group shows or hides as one unit.
        Label29.Visible = BackImageStyle.Visible
        BackOnColor.Text = ""
        ' Objects named "Drawin" or "ToolSt" have no on-state colour and no trigger tag.
        If Not objename.StartsWith("Drawin") And Not objename.StartsWith("ToolSt") Then
            BackOnColor.Visible = True
            If s.DataGridView1.Item(0, s.obje_satır).Style.BackColor.Name = ("Transparent") Then
                Dim box As New TextBox
                BackOnColor.BackColor = box.BackColor
            Else
                BackOnColor.BackColor = s.DataGridView1.Item(0, s.obje_satır).Style.BackColor
            End If

            BackTriggerTag.Visible = True
            BackTriggerTag.Text = s.DataGridView1.Rows(s.obje_satır).Cells(30).Value
            ' An empty tag or the literal "NotSet" means no trigger is assigned, so the compare
            ' method cannot be chosen.
            If BackTriggerTag.Text = "" Or BackTriggerTag.Text = "NotSet" Then
                BackCompareMethod.Enabled = False
            Else
                BackCompareMethod.Enabled = True
            End If
            ' Passes the encoded Chr(2) string from cell 30's Tag to CompareMethodGet together
            ' with the group name "Back Color".
            CompareMethodGet(s.DataGridView1.Rows(s.obje_satır).Cells(30).Tag, "Back Color")
        Else
            BackOnColor.Visible = False
            BackTriggerTag.Visible = False
        End If
        Label31.Visible = BackOnColor.Visible
        BackOnColorSet.Visible = BackOnColor.Visible
        BackOnImageClr.Visible = BackOnColor.Visible
        Label33.Visible = BackTriggerTag.Visible
        BackTriggerTagSet.Visible = BackTriggerTag.Visible
        BackCompareMethod.Visible = BackTriggerTag.Visible
        ' The on image uses the same prefixes as the off image, minus "ToolSt" and "Drawin".
        If objename.StartsWith("Button") Or objename.StartsWith("CheckB") Or objename.StartsWith("RadioB") Or objename.StartsWith("GroupB") Or objename.StartsWith("Pictur") Or objename.StartsWith("TabPag") Then
            BackOnImageSet.Visible = True
        Else
            BackOnImageSet.Visible = False
        End If
        ' Note that "Gauge" and "Label" are matched in addition to "Drawin" here.
        If objename.StartsWith("Drawin") Or objename.StartsWith("Gauge") Or objename.StartsWith("Label") Then
            BackTransSet.Visible = True
        Else
            BackTransSet.Visible = False
        End If
        If objename.StartsWith("ToolSt") Then
            BackDefaultSet.Visible = True
        Else
            BackDefaultSet.Visible = False
        End If
        ' ObjectPropertiesVisible is called only when Panel3 has zero height.
        If Panel3.Height = 0 Then ObjectPropertiesVisible()
    End Sub
    Private Sub BackOffColorSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackOffColorSet.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        ' Runs the Screen's own handler with the Screen's control as sender, so the Screen carries
        ' out the edit itself. The swatch then copies the colour that the handler left on that
        ' control.
        AktifEkran.OffBackColorSec_Click(AktifEkran.OffBackColorSeç, e)
        BackOffColor.BackColor = AktifEkran.OffBackColorSeç.BackColor
        BackOffColor.Text = ""
    End Sub

    ''' <summary>
    ''' The image choice is handled entirely by the Screen. No preview is refreshed here.
    ''' </summary>
    Private Sub BackOffImageSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackOffImageSet.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.OffBackGroundImageSec_Click(AktifEkran.OffBackGroundImageSeç, e)
    End Sub

    Private Sub BackImageStyle_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles BackImageStyle.DropDownClosed
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        ' Passes the chosen layout to the Screen's own combo, which then applies it on the Screen
        ' side.
        AktifEkran.BackImageLayoutSeç.SelectedItem = BackImageStyle.SelectedItem
    End Sub

    Private Sub BackOffImageClr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BackOffImageClr.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.ClearImageSeç_Click(AktifEkran.ClearImageSeç, e)
        ' After the image is cleared, the swatch copies the live object's BackColor rather than
        ' the grid cell.
        BackOffColor.BackColor = AktifEkran.obje.BackColor
    End Sub

    ''' <summary>
    ''' Works like the off-colour button, but uses the Screen's on-colour control.
    ''' </summary>
    Private Sub BackOnColorSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackOnColorSet.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.OnBackColorSec_Click(AktifEkran.OnBackColorSeç, e)
        BackOnColor.BackColor = AktifEkran.OnBackColorSeç.BackColor
    End Sub
    ''' <summary>
    ''' Shown only for "ToolSt" objects. The swatch then reads the object's resulting BackColor.
    ''' </summary>
    Private Sub BackDefaultSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BackDefaultSet.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.DefaultSec_Click(AktifEkran.DefaultSeç, e)
        BackOffColor.BackColor = AktifEkran.obje.BackColor
    End Sub
    Private Sub BackOnImageSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackOnImageSet.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.OnBackGroundImageSec_Click(AktifEkran.OnBackGroundImageSeç, e)
    End Sub

    ''' <summary>
    ''' Once the Screen clears the on image, the swatch is reloaded from the style of column 0,
    ''' where the on colour is kept.
    ''' </summary>
    Private Sub BackOnImageClr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BackOnImageClr.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.ClearImageSeçOn_Click(AktifEkran.ClearImageSeçOn, e)
        BackOnColor.BackColor = AktifEkran.DataGridView1.Item(0, AktifEkran.obje_satır).Style.BackColor
    End Sub
    ''' <summary>
    ''' Shown for "Drawin", "Gauge" and "Label" objects. The swatch rereads the off colour from
    ''' column 1 after the Screen empties it.
    ''' </summary>
    Private Sub BackTransSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BackTransSet.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.BackColorEmptySec_Click(AktifEkran.BackColorEmptySeç, e)
        BackOffColor.BackColor = AktifEkran.DataGridView1.Item(1, AktifEkran.obje_satır).Style.BackColor
    End Sub
    ''' <summary>
    ''' Lets the user choose the trigger tag from the Screen's BackColorTag list through the shared
    ''' TagDialog, then stores the choice in cell 30's Value.
    ''' </summary>
    Private Sub BackTriggerTagSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BackTriggerTagSet.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        ' The array upper bound is Count - 1, so an empty list gives a zero-length array and the
        ' dialog opens with no items.
        Dim str(AktifEkran.BackColorTag.Items.Count - 1) As String
        AktifEkran.BackColorTag.Items.CopyTo(str, 0)
        TagDialog.ComboBox1.Items.Clear()
        TagDialog.ComboBox1.Items.AddRange(str)
        ' Preselects the tag already stored. If it is not in the list, SelectedItem stays unset.
        TagDialog.ComboBox1.SelectedItem = AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Value
        If TagDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Cell 30 is written only on OK; cancelling leaves the row unchanged.
            AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Value = TagDialog.ComboBox1.Text
            BackTriggerTag.Text = TagDialog.ComboBox1.Text
            If BackTriggerTag.Text <> "" And BackTriggerTag.Text <> "NotSet" Then
                BackCompareMethod.Enabled = True
                If BackConstant.Checked = True Then
                    ' The constant is checked again against the newly chosen tag, and the Tag
                    ' string is rebuilt so its first two fields match that tag.
                    BackConstantText.Text = ConstantTextCheck(BackTriggerTag.Text, BackConstantText.Text)
                    AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Con" & Chr(2) & BackConstantText.Text & Chr(2) & CompareType("Back")
                End If
            Else
                BackCompareMethod.Enabled = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Switches the Back source between a constant value and a second tag. Each branch rewrites
    ''' cell 30's Tag with the matching "Con" or "Tag" fields plus the current compare digit.
    ''' </summary>
    Private Sub BackConstant_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BackConstant.CheckedChanged
        On Error Resume Next
        ' Placed after On Error, unlike the ForeExp and BackExp handlers. The guard works the same
        ' either way.
        If BlokValueChange Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        If BackConstant.Checked = True Then
            BackConstantText.Enabled = True
            ' ConstantTextCheck receives the trigger tag name from cell 30's Value and the current
            ' text, and its result replaces the text before it is stored.
            BackConstantText.Text = ConstantTextCheck(AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Value, BackConstantText.Text)
            AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Con" & Chr(2) & BackConstantText.Text & Chr(2) & CompareType("Back")
            ' Only one source can be edited at a time: either the constant box or the button that
            ' picks the second tag.
            BackTriggerTag2Set.Enabled = False
        Else
            BackConstantText.Enabled = False
            BackTriggerTag2Set.Enabled = True
            AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Tag" & Chr(2) & BackTriggerTag2.Text & Chr(2) & CompareType("Back")
        End If
    End Sub
    ''' <summary>
    ''' Enter commits the constant at once, using the same check and encoding as the Validated
    ''' handler below.
    ''' </summary>
    Private Sub BackConstantText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BackConstantText.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            Dim AktifEkran As Screen = ActiveMdiChild
            BackConstantText.Text = ConstantTextCheck(AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Value, BackConstantText.Text)
            AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Con" & Chr(2) & BackConstantText.Text & Chr(2) & CompareType("Back")
        End If
    End Sub
    ''' <summary>
    ''' Commits the constant when focus leaves the box. The text always gets the "Con" prefix here,
    ''' even if the Tag source is selected.
    ''' </summary>
    Private Sub BackConstantText_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles BackConstantText.Validated
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        BackConstantText.Text = ConstantTextCheck(AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Value, BackConstantText.Text)
        AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Con" & Chr(2) & BackConstantText.Text & Chr(2) & CompareType("Back")
    End Sub
    ''' <summary>
    ''' Mirror of BackConstant_CheckedChanged. If the two buttons switch together, both handlers
    ''' write the same string, so the order in which they fire does not matter.
    ''' </summary>
    Private Sub BackTag_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BackTag.CheckedChanged
        On Error Resume Next
        If BlokValueChange Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        If BackTag.Checked = True Then
            BackConstantText.Enabled = False
            BackTriggerTag2Set.Enabled = True
            AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Tag" & Chr(2) & BackTriggerTag2.Text & Chr(2) & CompareType("Back")
        Else
            BackConstantText.Enabled = True
            BackConstantText.Text = ConstantTextCheck(AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Value, BackConstantText.Text)
            AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Con" & Chr(2) & BackConstantText.Text & Chr(2) & CompareType("Back")
            BackTriggerTag2Set.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Picks the second tag that the trigger is compared against and stores it only in cell 30's
    ''' Tag. The trigger tag in Value stays unchanged.
    ''' </summary>
    Private Sub BackTriggerTag2Set_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BackTriggerTag2Set.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        Dim str(AktifEkran.BackColorTag.Items.Count - 1) As String
        AktifEkran.BackColorTag.Items.CopyTo(str, 0)
        TagDialog.ComboBox1.Items.Clear()
        TagDialog.ComboBox1.Items.AddRange(str)
        ' Preselects the current second tag from its label, not from the grid.
        TagDialog.ComboBox1.SelectedItem = BackTriggerTag2.Text
        If TagDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            BackTriggerTag2.Text = TagDialog.ComboBox1.Text
            ' Writes the "Tag" fields only after OK, keeping the compare digit from
            ' CompareType("Back").
            AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Tag" & Chr(2) & BackTriggerTag2.Text & Chr(2) & CompareType("Back")
        End If

    End Sub
    ''' <summary>
    ''' BackExp_0 to BackExp_5 each write their own digit 0 to 5 as the third field of cell 30's
    ''' Tag. They share the same rebuild-then-append steps as ForeExp_5, using the Back controls.
    ''' </summary>
    Private Sub BackExp_0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackExp_0.CheckedChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        ' Skips the unchecked half of the radio switch, so the digit is appended only once.
        If BackExp_0.Checked = False Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        Dim AktifClr() As String = Split(AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag, Chr(2))
        ' With fewer than three fields, for example an empty Tag, the first two fields are rebuilt
        ' from BackConstant and either BackConstantText or BackTriggerTag2.
        If AktifClr.Length < 3 Then
            If BackConstant.Checked = True Then
                AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Con" & Chr(2) & BackConstantText.Text
            Else
                AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Tag" & Chr(2) & BackTriggerTag2.Text
            End If
        Else
            AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = AktifClr(0) & Chr(2) & AktifClr(1)
        End If
        ' For example, "Tag",Chr(2),"T1",Chr(2),"3" becomes "Tag",Chr(2),"T1",Chr(2),"0".
        AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag & Chr(2) & "0"
    End Sub
    ''' <summary>
    ''' Same as BackExp_0, but stores digit 1.
    ''' </summary>
    Private Sub BackExp_1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackExp_1.CheckedChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        If BackExp_1.Checked = False Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        Dim AktifClr() As String = Split(AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag, Chr(2))
        If AktifClr.Length < 3 Then
            If BackConstant.Checked = True Then
                AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Con" & Chr(2) & BackConstantText.Text
            Else
                AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Tag" & Chr(2) & BackTriggerTag2.Text
            End If
        Else
            AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = AktifClr(0) & Chr(2) & AktifClr(1)
        End If
        AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag & Chr(2) & "1"
    End Sub
    ''' <summary>
    ''' Same steps, but stores digit 2.
    ''' </summary>
    Private Sub BackExp_2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackExp_2.CheckedChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        If BackExp_2.Checked = False Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        Dim AktifClr() As String = Split(AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag, Chr(2))
        If AktifClr.Length < 3 Then
            If BackConstant.Checked = True Then
                AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Con" & Chr(2) & BackConstantText.Text
            Else
                AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Tag" & Chr(2) & BackTriggerTag2.Text
            End If
        Else
            AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = AktifClr(0) & Chr(2) & AktifClr(1)
        End If
        AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag & Chr(2) & "2"
    End Sub
    ''' <summary>
    ''' Same steps, but stores digit 3.
    ''' </summary>
    Private Sub BackExp_3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackExp_3.CheckedChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        If BackExp_3.Checked = False Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        Dim AktifClr() As String = Split(AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag, Chr(2))
        If AktifClr.Length < 3 Then
            If BackConstant.Checked = True Then
                AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Con" & Chr(2) & BackConstantText.Text
            Else
                AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Tag" & Chr(2) & BackTriggerTag2.Text
            End If
        Else
            AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = AktifClr(0) & Chr(2) & AktifClr(1)
        End If
        AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag & Chr(2) & "3"
    End Sub
    ''' <summary>
    ''' Same steps, but stores digit 4.
    ''' </summary>
    Private Sub BackExp_4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackExp_4.CheckedChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        If BackExp_4.Checked = False Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        Dim AktifClr() As String = Split(AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag, Chr(2))
        If AktifClr.Length < 3 Then
            If BackConstant.Checked = True Then
                AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Con" & Chr(2) & BackConstantText.Text
            Else
                AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Tag" & Chr(2) & BackTriggerTag2.Text
            End If
        Else
            AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = AktifClr(0) & Chr(2) & AktifClr(1)
        End If
        AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag & Chr(2) & "4"
    End Sub
    ''' <summary>
    ''' Same steps, but stores digit 5.
    ''' </summary>
    Private Sub BackExp_5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackExp_5.CheckedChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        If BackExp_5.Checked = False Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        Dim AktifClr() As String = Split(AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag, Chr(2))
        If AktifClr.Length < 3 Then
            If BackConstant.Checked = True Then
                AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Con" & Chr(2) & BackConstantText.Text
            Else
                AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = "Tag" & Chr(2) & BackTriggerTag2.Text
            End If
        Else
            AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = AktifClr(0) & Chr(2) & AktifClr(1)
        End If
        AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag = AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(30).Tag & Chr(2) & "5"
    End Sub

    ''' <summary>
    ''' Loads the image settings of the selected object s into the Image group. It does not hide
    ''' anything by object type.
    ''' </summary>
    Public Sub ImageGetir(ByVal s As Screen)
        On Error Resume Next
        ImageGroupBox.Visible = True
        Dim objename As String = s.obje.Name
        ' Cell 2 holds the off-image path and cell 1 the on-image path. The picture boxes load
        ' them through ImageLocation.
        ImageOffImage.ImageLocation = s.DataGridView1.Rows(s.obje_satır).Cells(2).Value
        ImageOnImage.ImageLocation = s.DataGridView1.Rows(s.obje_satır).Cells(1).Value
        ImageTriggerTag.Visible = True
        ImageTriggerTag.Text = s.DataGridView1.Rows(s.obje_satır).Cells(28).Value
        ' As in BackGetir, an empty tag or "NotSet" disables the compare method.
        If ImageTriggerTag.Text = "" Or ImageTriggerTag.Text = "NotSet" Then
            ImageCompareMethod.Enabled = False
        Else
            ImageCompareMethod.Enabled = True
        End If
        ' The compare settings come from cell 28's Tag, under the group name "Image".
        CompareMethodGet(s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag, "Image")
        If Panel3.Height = 0 Then ObjectPropertiesVisible()
    End Sub

    Private Sub ImageOffImageSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ImageOffImageSet.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.OffImageSec_Click(AktifEkran.OffImageSeç, e)
        ' After the Screen picks the file, the preview reloads the path now stored in cell 2.
        ImageOffImage.ImageLocation = AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(2).Value
    End Sub
    Private Sub ImageOnImageSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ImageOnImageSet.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.OnImageSec_Click(AktifEkran.OnImageSeç, e)
        ' After the Screen picks the file, the preview reloads the path now stored in cell 1.
        ImageOnImage.ImageLocation = AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(1).Value
    End Sub
    ''' <summary>
    ''' Image counterpart of BackTriggerTagSet_Click. It uses the Screen's ImageTag list and cell
    ''' 28.
    ''' </summary>
    Private Sub ImageTriggerSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ImageTriggerSet.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        ' A zero-item list gives an empty array, because the upper bound is Count - 1.
        Dim str(AktifEkran.ImageTag.Items.Count - 1) As String
        AktifEkran.ImageTag.Items.CopyTo(str, 0)
        TagDialog.ComboBox1.Items.Clear()
        TagDialog.ComboBox1.Items.AddRange(str)
        TagDialog.ComboBox1.SelectedItem = AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(28).Value
        If TagDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Stores the chosen trigger tag name only when the dialog returns OK.
            AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(28).Value = TagDialog.ComboBox1.Text
            ImageTriggerTag.Text = TagDialog.ComboBox1.Text
            If ImageTriggerTag.Text <> "" And ImageTriggerTag.Text <> "NotSet" Then
                ImageCompareMethod.Enabled = True
                If ImageConstant.Checked = True Then
                    ' Checks the constant again against the new tag before it is encoded into cell
                    ' 28's Tag with CompareType("Image").
                    ImageConstantText.Text = ConstantTextCheck(ImageTriggerTag.Text, ImageConstantText.Text)
                    AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(28).Tag = "Con" & Chr(2) & ImageConstantText.Text & Chr(2) & CompareType("Image")
                End If
            Else
                ImageCompareMethod.Enabled = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Image counterpart of BackConstant_CheckedChanged. Each branch rewrites cell 28's Tag with
    ''' "Con" or "Tag" fields plus the compare digit from CompareType("Image").
    ''' </summary>
    Private Sub ImageConstant_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ImageConstant.CheckedChanged
        On Error Resume Next
        If BlokValueChange Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        If ImageConstant.Checked = True Then
            ImageConstantText.Enabled = True
            ' The constant is checked against the trigger tag stored in cell 28's Value before it
            ' is written back.
            ImageConstantText.Text = ConstantTextCheck(AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(28).Value, ImageConstantText.Text)
            AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(28).Tag = "Con" & Chr(2) & ImageConstantText.Text & Chr(2) & CompareType("Image")
            ImageTriggerTag2Set.Enabled = False
        Else
            ImageConstantText.Enabled = False
            ImageTriggerTag2Set.Enabled = True
            ' In tag mode the second field is taken from the ImageTriggerTag2 label as it
            ' currently reads.
            AktifEkran.DataGridView1.Rows(AktifEkran.obje_satır).Cells(28).Tag = "Tag" & Chr(2) & ImageTriggerTag2.Text & Chr(2) & CompareType("Image")
        End If
    End Sub
End Class
