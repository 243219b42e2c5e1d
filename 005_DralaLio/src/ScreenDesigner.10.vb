' Edits the image and animation settings of the object selected on the active Screen child window,
' reading and writing row obje_satır of that Screen's DataGridView1. Cell 28 holds the image
' condition and cell 22 the animation trigger tag, and each cell's Tag keeps a record split by
' Chr(2): a "Con" or "Tag" mode, then the constant text or second tag name, then a compare-type
' value. Cells 24 to 27 hold the animation's X, Y, height and width. Pickers fill the shared
' TagDialog from the Screen's own combo box lists and write back only on OK. Every handler runs
' under On Error Resume Next, so failing statements are skipped instead of raising, and the radio
' handlers do nothing while BlokValueChange is True.
Partial Public Class ScreenDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter commits the constant at once, and the Validated handler below does the same when focus
    ''' leaves, so either way cell 28's Tag becomes "Con", the checked text and the compare type,
    ''' joined by Chr(2).
    ''' </summary>
    Private Sub ImageConstantText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ImageConstantText.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            ' If ActiveMdiChild is not a Screen, the conversion fails and the error is skipped,
            ' leaving ssc as Nothing, so every later grid access also fails silently and nothing
            ' is written.
            Dim ssc As Screen = ActiveMdiChild
            ' ConstantTextCheck receives the cell's value and the typed text, and its result
            ' replaces the box so the visible text and the stored Tag agree.
            ImageConstantText.Text = ConstantTextCheck(ssc.DataGridView1.Rows(ssc.obje_satır).Cells(28).Value, ImageConstantText.Text)

            ssc.DataGridView1.Rows(ssc.obje_satır).Cells(28).Tag = "Con" & Chr(2) & ImageConstantText.Text & Chr(2) & CompareType("Image")
        End If
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the box; unlike the radio handlers it does not test BlokValueChange,
    ''' so it rewrites the Tag whenever validation happens.
    ''' </summary>
    Private Sub ImageConstantText_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageConstantText.Validated
        On Error Resume Next
        Dim ssc As Screen = ActiveMdiChild
        ImageConstantText.Text = ConstantTextCheck(ssc.DataGridView1.Rows(ssc.obje_satır).Cells(28).Value, ImageConstantText.Text)
        ssc.DataGridView1.Rows(ssc.obje_satır).Cells(28).Tag = "Con" & Chr(2) & ImageConstantText.Text & Chr(2) & CompareType("Image")
    End Sub

    ''' <summary>
    ''' Switches the image condition between tag mode and constant mode; the Tag is rewritten in
    ''' both branches so its first field always follows the radio state.
    ''' </summary>
    Private Sub ImageTag_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageTag.CheckedChanged
        On Error Resume Next
        ' While BlokValueChange is True, code can set this radio without the cell Tag being
        ' rewritten.
        If BlokValueChange = True Then
            Exit Sub
        End If
        Dim ssc As Screen = ActiveMdiChild
        If ImageTag.Checked = True Then
            ImageConstantText.Enabled = False
            ImageTriggerTag2Set.Enabled = True
            ' Tag mode stores whatever ImageTriggerTag2 currently shows, without asking the user
            ' to pick a name.
            ssc.DataGridView1.Rows(ssc.obje_satır).Cells(28).Tag = "Tag" & Chr(2) & ImageTriggerTag2.Text & Chr(2) & CompareType("Image")
        Else
            ImageConstantText.Enabled = True
            ' Returning to constant mode re-checks the existing text against the cell's value
            ' before storing it, the same as the Enter and Validated paths.
            ImageConstantText.Text = ConstantTextCheck(ssc.DataGridView1.Rows(ssc.obje_satır).Cells(28).Value, ImageConstantText.Text)
            ssc.DataGridView1.Rows(ssc.obje_satır).Cells(28).Tag = "Con" & Chr(2) & ImageConstantText.Text & Chr(2) & CompareType("Image")
            ImageTriggerTag2Set.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Lets the user choose the second image tag from the items of the Screen's ImageTag combo box.
    ''' </summary>
    Private Sub ImageTriggerTag2Set_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageTriggerTag2Set.Click
        On Error Resume Next
        Dim ssc As Screen = ActiveMdiChild
        ' The array is sized to the item count; with no items the bounds are 0 To -1, which gives
        ' an empty array and an empty dialog list.
        Dim s(0 To ssc.ImageTag.Items.Count - 1) As String

        ssc.ImageTag.Items.CopyTo(s, 0)
        TagDialog.ComboBox1.Items.Clear()
        TagDialog.ComboBox1.Items.AddRange(s)
        ' The list was just cleared and refilled, so if the current name is not among the items
        ' nothing is selected.
        TagDialog.ComboBox1.SelectedItem = ImageTriggerTag2.Text

        ' TagDialog is shared by every picker here, which is why its list is cleared and refilled
        ' before each ShowDialog; Cancel leaves both the text box and the cell untouched.
        If TagDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            ' The combo box's Text, not SelectedItem, is what gets stored.
            ImageTriggerTag2.Text = TagDialog.ComboBox1.Text

            ' The record is written with "Tag" regardless of the radio state; the button is only
            ' enabled in tag mode by ImageTag_CheckedChanged.
            ssc.DataGridView1.Rows(ssc.obje_satır).Cells(28).Tag = "Tag" & Chr(2) & ImageTriggerTag2.Text & Chr(2) & CompareType("Image")
        End If
    End Sub

    ''' <summary>
    ''' Each ImageExp_N handler stores N as the third Tag field of cell 28 when its radio becomes
    ''' checked; the radio being unchecked also raises the event but returns early, so one change
    ''' writes once.
    ''' </summary>
    Private Sub ImageExp_0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageExp_0.CheckedChanged

        If BlokValueChange = True Then
            Exit Sub
        End If
        On Error Resume Next
        If ImageExp_0.Checked = False Then Exit Sub
        Dim s As Screen = ActiveMdiChild

        ' Split on Chr(2) yields the mode, the value and the compare type; an empty or partial Tag
        ' yields fewer than three parts.
        Dim AConv() As String = Split(s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag, Chr(2))
        ' With fewer than three parts, the first two fields are rebuilt from the radio and text
        ' boxes; otherwise the stored mode and value are kept and only the third field is
        ' replaced.
        If AConv.Length < 3 Then
            If ImageConstant.Checked = True Then
                s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = "Con" & Chr(2) & ImageConstantText.Text
            Else
                s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = "Tag" & Chr(2) & ImageTriggerTag2.Text
            End If
        Else
            ' Only AConv(0) and AConv(1) are kept, so any parts after the third are dropped as
            ' well.
            s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = AConv(0) & Chr(2) & AConv(1)
        End If
        ' Example: "Con" Chr(2) "5" Chr(2) "1" splits into three parts, is cut back to "Con"
        ' Chr(2) "5", and this line appends Chr(2) "0".
        s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag &= Chr(2) & "0"

    End Sub

    ''' <summary>
    ''' Same steps as ImageExp_0_CheckedChanged, but the third field becomes "1".
    ''' </summary>
    Private Sub ImageExp_1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageExp_1.CheckedChanged

        If BlokValueChange = True Then
            Exit Sub
        End If
        On Error Resume Next
        If ImageExp_1.Checked = False Then Exit Sub
        Dim s As Screen = ActiveMdiChild

        Dim AConv() As String = Split(s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag, Chr(2))
        If AConv.Length < 3 Then
            If ImageConstant.Checked = True Then
                s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = "Con" & Chr(2) & ImageConstantText.Text
            Else
                s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = "Tag" & Chr(2) & ImageTriggerTag2.Text
            End If
        Else
            s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = AConv(0) & Chr(2) & AConv(1)
        End If
        s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag &= Chr(2) & "1"

    End Sub

    ''' <summary>
    ''' Same steps as ImageExp_0_CheckedChanged, with "2" as the third field.
    ''' </summary>
    Private Sub ImageExp_2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageExp_2.CheckedChanged

        If BlokValueChange = True Then
            Exit Sub
        End If
        On Error Resume Next
        If ImageExp_2.Checked = False Then Exit Sub
        Dim s As Screen = ActiveMdiChild

        Dim AConv() As String = Split(s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag, Chr(2))
        If AConv.Length < 3 Then
            If ImageConstant.Checked = True Then
                s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = "Con" & Chr(2) & ImageConstantText.Text
            Else
                s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = "Tag" & Chr(2) & ImageTriggerTag2.Text
            End If
        Else
            s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = AConv(0) & Chr(2) & AConv(1)
        End If
        s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag &= Chr(2) & "2"
    End Sub

    ''' <summary>
    ''' Same steps as ImageExp_0_CheckedChanged, with "3" as the third field.
    ''' </summary>
    Private Sub ImageExp_3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageExp_3.CheckedChanged

        If BlokValueChange = True Then
            Exit Sub
        End If
        On Error Resume Next
        If ImageExp_3.Checked = False Then Exit Sub
        Dim s As Screen = ActiveMdiChild

        Dim AConv() As String = Split(s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag, Chr(2))
        If AConv.Length < 3 Then
            If ImageConstant.Checked = True Then
                s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = "Con" & Chr(2) & ImageConstantText.Text
            Else
                s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = "Tag" & Chr(2) & ImageTriggerTag2.Text
            End If
        Else
            s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = AConv(0) & Chr(2) & AConv(1)
        End If
        s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag &= Chr(2) & "3"
    End Sub

    ''' <summary>
    ''' Same steps as ImageExp_0_CheckedChanged, with "4" as the third field.
    ''' </summary>
    Private Sub ImageExp_4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageExp_4.CheckedChanged

        If BlokValueChange = True Then
            Exit Sub
        End If
        On Error Resume Next
        If ImageExp_4.Checked = False Then Exit Sub
        Dim s As Screen = ActiveMdiChild

        Dim AConv() As String = Split(s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag, Chr(2))
        If AConv.Length < 3 Then
            If ImageConstant.Checked = True Then
                s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = "Con" & Chr(2) & ImageConstantText.Text
            Else
                s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = "Tag" & Chr(2) & ImageTriggerTag2.Text
            End If
        Else
            s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = AConv(0) & Chr(2) & AConv(1)
        End If
        s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag &= Chr(2) & "4"

    End Sub
    ''' <summary>
    ''' Same steps as ImageExp_0_CheckedChanged, with "5" as the third field.
    ''' </summary>
    Private Sub ImageExp_5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageExp_5.CheckedChanged

        If BlokValueChange = True Then
            Exit Sub
        End If
        On Error Resume Next
        If ImageExp_5.Checked = False Then Exit Sub
        Dim s As Screen = ActiveMdiChild

        Dim AConv() As String = Split(s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag, Chr(2))
        If AConv.Length < 3 Then
            If ImageConstant.Checked = True Then
                s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = "Con" & Chr(2) & ImageConstantText.Text
            Else
                s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = "Tag" & Chr(2) & ImageTriggerTag2.Text
            End If
        Else
            s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = AConv(0) & Chr(2) & AConv(1)
        End If
        s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag &= Chr(2) & "5"

    End Sub


    ''' <summary>
    ''' Loads the animation section from the given Screen's selected row into this form's controls,
    ''' then sets the comparison controls from the stored record.
    ''' </summary>
    Public Sub AnimationGetir(ByVal s As Screen)
        On Error Resume Next
        AnimationGroupBox.Visible = True
        Dim objName As String = s.obje.Name

        ' If a cell value cannot be turned into text, the statement is skipped and the box keeps
        ' whatever it showed before.
        AnimationLocX.Text = s.DataGridView1.Rows(s.obje_satır).Cells(24).Value
        AnimationLocY.Text = s.DataGridView1.Rows(s.obje_satır).Cells(25).Value
        AnimationHeight.Text = s.DataGridView1.Rows(s.obje_satır).Cells(26).Value
        AnimationWidth.Text = s.DataGridView1.Rows(s.obje_satır).Cells(27).Value

        AnimationTriggerTag.Visible = True
        AnimationTriggerTag.Text = s.DataGridView1.Rows(s.obje_satır).Cells(22).Value

        ' Comparison settings are enabled only when a trigger tag is set, so an empty name or the
        ' literal "NotSet" disables them.
        If AnimationTriggerTag.Text = "" Or AnimationTriggerTag.Text = "NotSet" Then
            AnimationCompareMethod.Enabled = False
        Else
            AnimationCompareMethod.Enabled = True
        End If
        ' CompareMethodGet receives the record kept in cell 22's Tag, with "Animation" as the
        ' section name, the same string passed to CompareType elsewhere.
        CompareMethodGet(s.DataGridView1.Rows(s.obje_satır).Cells(22).Tag, "Animation")
        ' ObjectPropertiesVisible is only called when Panel3 has zero height, so a panel that
        ' already has height is left as is.
        If Panel3.Height = 0 Then ObjectPropertiesVisible()
    End Sub
    ''' <summary>
    ''' The four location and size pickers share one pattern: copy a Screen combo box's items into
    ''' TagDialog, preselect the cell's current value, and on OK write the chosen text to both the
    ''' grid cell and the matching text box.
    ''' </summary>
    Private Sub AnimationLocXSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnimationLocXSet.Click
        On Error Resume Next
        Dim ssc As Screen = ActiveMdiChild
        ' LocationXSeç supplies the choices; an empty list gives a 0 To -1, empty array.
        Dim s(0 To ssc.LocationXSeç.Items.Count - 1) As String

        ssc.LocationXSeç.Items.CopyTo(s, 0)
        TagDialog.ComboBox1.Items.Clear()
        TagDialog.ComboBox1.Items.AddRange(s)
        TagDialog.ComboBox1.SelectedItem = ssc.DataGridView1.Rows(ssc.obje_satır).Cells(24).Value

        ' Unlike the condition pickers, these write the cell's Value, not its Tag.
        If TagDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ssc.DataGridView1.Rows(ssc.obje_satır).Cells(24).Value = TagDialog.ComboBox1.Text
            AnimationLocX.Text = TagDialog.ComboBox1.Text
        End If


    End Sub

    ''' <summary>
    ''' Same pattern as the X picker, for cell 25 and the LocationYSeç list.
    ''' </summary>
    Private Sub AnimationLocYSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnimationLocYSet.Click
        On Error Resume Next
        Dim ssc As Screen = ActiveMdiChild
        Dim s(0 To ssc.LocationYSeç.Items.Count - 1) As String

        ssc.LocationYSeç.Items.CopyTo(s, 0)
        TagDialog.ComboBox1.Items.Clear()
        TagDialog.ComboBox1.Items.AddRange(s)
        TagDialog.ComboBox1.SelectedItem = ssc.DataGridView1.Rows(ssc.obje_satır).Cells(25).Value

        If TagDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ssc.DataGridView1.Rows(ssc.obje_satır).Cells(25).Value = TagDialog.ComboBox1.Text
            AnimationLocY.Text = TagDialog.ComboBox1.Text
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for cell 26, using the HeightSeç list.
    ''' </summary>
    Private Sub AnimationHeightSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnimationHeightSet.Click
        On Error Resume Next
        Dim ssc As Screen = ActiveMdiChild
        Dim s(0 To ssc.HeightSeç.Items.Count - 1) As String

        ssc.HeightSeç.Items.CopyTo(s, 0)
        TagDialog.ComboBox1.Items.Clear()
        TagDialog.ComboBox1.Items.AddRange(s)
        TagDialog.ComboBox1.SelectedItem = ssc.DataGridView1.Rows(ssc.obje_satır).Cells(26).Value

        If TagDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ssc.DataGridView1.Rows(ssc.obje_satır).Cells(26).Value = TagDialog.ComboBox1.Text
            AnimationHeight.Text = TagDialog.ComboBox1.Text
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for cell 27, using the WidthSeç list.
    ''' </summary>
    Private Sub AnimationWidthSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnimationWidthSet.Click
        On Error Resume Next

        Dim ssc As Screen = ActiveMdiChild
        Dim s(0 To ssc.WidthSeç.Items.Count - 1) As String

        ssc.WidthSeç.Items.CopyTo(s, 0)
        TagDialog.ComboBox1.Items.Clear()
        TagDialog.ComboBox1.Items.AddRange(s)
        TagDialog.ComboBox1.SelectedItem = ssc.DataGridView1.Rows(ssc.obje_satır).Cells(27).Value

        If TagDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ssc.DataGridView1.Rows(ssc.obje_satır).Cells(27).Value = TagDialog.ComboBox1.Text
            AnimationWidth.Text = TagDialog.ComboBox1.Text
        End If
    End Sub

    ''' <summary>
    ''' Picks the animation trigger tag from the VisibleTagSeç list and stores it as cell 22's
    ''' Value, which the constant checks below read.
    ''' </summary>
    Private Sub AnimationTriggerTagSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnimationTriggerTagSet.Click
        On Error Resume Next
        Dim ssc As Screen = ActiveMdiChild
        Dim s(0 To ssc.VisibleTagSeç.Items.Count - 1) As String

        ssc.VisibleTagSeç.Items.CopyTo(s, 0)
        TagDialog.ComboBox1.Items.Clear()
        TagDialog.ComboBox1.Items.AddRange(s)
        TagDialog.ComboBox1.SelectedItem = ssc.DataGridView1.Rows(ssc.obje_satır).Cells(22).Value

        If TagDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ssc.DataGridView1.Rows(ssc.obje_satır).Cells(22).Value = TagDialog.ComboBox1.Text
            AnimationTriggerTag.Text = TagDialog.ComboBox1.Text
            ' After a change, the comparison controls follow the same rule as in AnimationGetir:
            ' enabled only for a name other than empty or "NotSet".
            If AnimationTriggerTag.Text <> "" And AnimationTriggerTag.Text <> "NotSet" Then
                AnimationCompareMethod.Enabled = True
                ' The constant is checked again against the new trigger tag and stored at once.
                If AnimationConstant.Checked = True Then
                    AnimationConstantText.Text = ConstantTextCheck(AnimationTriggerTag.Text, AnimationConstantText.Text)
                    ssc.DataGridView1.Rows(ssc.obje_satır).Cells(22).Tag = "Con" & Chr(2) & AnimationConstantText.Text & Chr(2) & CompareType("Animation")
                End If
            Else
                ' Clearing the tag only disables the comparison controls; the record already in
                ' cell 22's Tag stays as it was.
                AnimationCompareMethod.Enabled = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Mirror of AnimationTag_CheckedChanged with the test inverted, so whichever of the two runs,
    ''' constant mode enables the text box and disables the tag picker, and tag mode does the
    ''' reverse.
    ''' </summary>
    Private Sub AnimationConstant_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnimationConstant.CheckedChanged
        On Error Resume Next
        If BlokValueChange = True Then
            Exit Sub
        End If
        Dim ssc As Screen = ActiveMdiChild
        If AnimationConstant.Checked = True Then
            AnimationConstantText.Enabled = True
            ' ConstantTextCheck gets the trigger tag from cell 22's Value, so the constant is
            ' checked against the tag chosen with AnimationTriggerTagSet.
            AnimationConstantText.Text = ConstantTextCheck(ssc.DataGridView1.Rows(ssc.obje_satır).Cells(22).Value, AnimationConstantText.Text)
            ssc.DataGridView1.Rows(ssc.obje_satır).Cells(22).Tag = "Con" & Chr(2) & AnimationConstantText.Text & Chr(2) & CompareType("Animation")
            AnimationTriggerTag2Set.Enabled = False
        Else
            AnimationConstantText.Enabled = False
            AnimationTriggerTag2Set.Enabled = True
            ' Tag mode puts the name from AnimationTriggerTag2 into the value field.
            ssc.DataGridView1.Rows(ssc.obje_satır).Cells(22).Tag = "Tag" & Chr(2) & AnimationTriggerTag2.Text & Chr(2) & CompareType("Animation")
        End If
    End Sub

    ''' <summary>
    ''' Enter commits the constant immediately; the Validated handler repeats the same write when
    ''' focus leaves.
    ''' </summary>
    Private Sub AnimationConstantText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AnimationConstantText.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            Dim ssc As Screen = ActiveMdiChild
            AnimationConstantText.Text = ConstantTextCheck(ssc.DataGridView1.Rows(ssc.obje_satır).Cells(22).Value, AnimationConstantText.Text)
            ssc.DataGridView1.Rows(ssc.obje_satır).Cells(22).Tag = "Con" & Chr(2) & AnimationConstantText.Text & Chr(2) & CompareType("Animation")
        End If
    End Sub

    ''' <summary>
    ''' There is no BlokValueChange test here, so leaving the box always re-checks the text and
    ''' rewrites the record.
    ''' </summary>
    Private Sub AnimationConstantText_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnimationConstantText.Validated
        On Error Resume Next
        Dim ssc As Screen = ActiveMdiChild
        AnimationConstantText.Text = ConstantTextCheck(ssc.DataGridView1.Rows(ssc.obje_satır).Cells(22).Value, AnimationConstantText.Text)
        ssc.DataGridView1.Rows(ssc.obje_satır).Cells(22).Tag = "Con" & Chr(2) & AnimationConstantText.Text & Chr(2) & CompareType("Animation")
    End Sub

    Private Sub AnimationTag_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnimationTag.CheckedChanged
        On Error Resume Next
        If BlokValueChange = True Then
            Exit Sub
        End If
        Dim ssc As Screen = ActiveMdiChild
        ' Checked means tag mode, so the record's first field becomes "Tag" and the constant box
        ' is locked.
        If AnimationTag.Checked = True Then
            AnimationConstantText.Enabled = False
            AnimationTriggerTag2Set.Enabled = True
            ssc.DataGridView1.Rows(ssc.obje_satır).Cells(22).Tag = "Tag" & Chr(2) & AnimationTriggerTag2.Text & Chr(2) & CompareType("Animation")
        Else
            AnimationConstantText.Enabled = True
            AnimationConstantText.Text = ConstantTextCheck(ssc.DataGridView1.Rows(ssc.obje_satır).Cells(22).Value, AnimationConstantText.Text)
            ssc.DataGridView1.Rows(ssc.obje_satır).Cells(22).Tag = "Con" & Chr(2) & AnimationConstantText.Text & Chr(2) & CompareType("Animation")
            AnimationTriggerTag2Set.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Picks the second animation tag from the same VisibleTagSeç list that the trigger tag picker
    ''' uses.
    ''' </summary>
    Private Sub AnimationTriggerTag2Set_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnimationTriggerTag2Set.Click
        On Error Resume Next
        Dim ssc As Screen = ActiveMdiChild
        Dim s(0 To ssc.VisibleTagSeç.Items.Count - 1) As String

        ssc.VisibleTagSeç.Items.CopyTo(s, 0)
        TagDialog.ComboBox1.Items.Clear()
        TagDialog.ComboBox1.Items.AddRange(s)
        ' The list was just refilled, so nothing is preselected when the current name is not among
        ' its items.
        TagDialog.ComboBox1.SelectedItem = AnimationTriggerTag2.Text

        If TagDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            AnimationTriggerTag2.Text = TagDialog.ComboBox1.Text
            ' The record is written in tag mode whatever the radio state; the button is enabled
            ' only in tag mode by the handlers above.
            ssc.DataGridView1.Rows(ssc.obje_satır).Cells(22).Tag = "Tag" & Chr(2) & AnimationTriggerTag2.Text & Chr(2) & CompareType("Animation")
        End If
    End Sub

    ''' <summary>
    ''' AnimationExp_N handlers work like the ImageExp_N ones but on cell 22's Tag; a record with
    ''' fewer than three parts is rebuilt from AnimationConstant and the two text boxes.
    ''' </summary>
    Private Sub AnimationExp_0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnimationExp_0.CheckedChanged

        If BlokValueChange = True Then
            Exit Sub
        End If
        On Error Resume Next
        If AnimationExp_0.Checked = False Then Exit Sub
        Dim s As Screen = ActiveMdiChild

        ' Example: an empty Tag splits into one part, so with AnimationConstant checked the record
        ' is rebuilt as "Con" Chr(2) and the constant text, and then Chr(2) "0" is appended.
        Dim AConv() As String = Split(s.DataGridView1.Rows(s.obje_satır).Cells(22).Tag, Chr(2))
        If AConv.Length < 3 Then
            If AnimationConstant.Checked = True Then
                s.DataGridView1.Rows(s.obje_satır).Cells(22).Tag = "Con" & Chr(2) & AnimationConstantText.Text
            Else
                s.DataGridView1.Rows(s.obje_satır).Cells(22).Tag = "Tag" & Chr(2) & AnimationTriggerTag2.Text
            End If
        Else
            s.DataGridView1.Rows(s.obje_satır).Cells(22).Tag = AConv(0) & Chr(2) & AConv(1)
        End If
        s.DataGridView1.Rows(s.obje_satır).Cells(22).Tag &= Chr(2) & "0"

    End Sub

    ''' <summary>
    ''' Same steps as AnimationExp_0_CheckedChanged, storing "1" as the third field.
    ''' </summary>
    Private Sub AnimationExp_1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnimationExp_1.CheckedChanged
        If BlokValueChange = True Then
            Exit Sub
        End If
        On Error Resume Next
        If AnimationExp_1.Checked = False Then Exit Sub
        Dim s As Screen = ActiveMdiChild

        Dim AConv() As String = Split(s.DataGridView1.Rows(s.obje_satır).Cells(22).Tag, Chr(2))
        If AConv.Length < 3 Then
            If AnimationConstant.Checked = True Then
                s.DataGridView1.Rows(s.obje_satır).Cells(22).Tag = "Con" & Chr(2) & AnimationConstantText.Text
            Else
                s.DataGridView1.Rows(s.obje_satır).Cells(22).Tag = "Tag" & Chr(2) & AnimationTriggerTag2.Text
            End If
        Else
            s.DataGridView1.Rows(s.obje_satır).Cells(22).Tag = AConv(0) & Chr(2) & AConv(1)
        End If
        s.DataGridView1.Rows(s.obje_satır).Cells(22).Tag &= Chr(2) & "1"
    End Sub

    ''' <summary>
    ''' Same steps as AnimationExp_0_CheckedChanged, storing "2" as the third field while keeping
    ''' the mode and value fields.
    ''' </summary>
    Private Sub AnimationExp_2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnimationExp_2.CheckedChanged

        If BlokValueChange = True Then
            Exit Sub
        End If
        On Error Resume Next
        If AnimationExp_2.Checked = False Then Exit Sub
        Dim s As Screen = ActiveMdiChild

        Dim AConv() As String = Split(s.DataGridView1.Rows(s.obje_satır).Cells(22).Tag, Chr(2))
        If AConv.Length < 3 Then
            If AnimationConstant.Checked = True Then
                s.DataGridView1.Rows(s.obje_satır).Cells(22).Tag = "Con" & Chr(2) & AnimationConstantText.Text
            Else
                s.DataGridView1.Rows(s.obje_satır).Cells(22).Tag = "Tag" & Chr(2) & AnimationTriggerTag2.Text
            End If
        Else
            s.DataGridView1.Rows(s.obje_satır).Cells(22).Tag = AConv(0) & Chr(2) & AConv(1)
        End If
        s.DataGridView1.Rows(s.obje_satır).Cells(22).Tag &= Chr(2) & "2"
    End Sub

End Class
