' Property-panel handlers of the designer form that show and edit the selected object on the
' active MDI child Screen. The symbol part works on a Chr(2)-delimited string in cell 20 of the
' Screen's DataGridView1 row obje_satır. Its fields are the analog tag, max level, level and min
' level, then one discrete tag per band, and each field is followed by Chr(2). SymCutValueTagGetir
' loads that string into the panel, and each Set button rewrites one field through the shared
' TagDialog. The chart part copies the Screen's selector controls into panel controls, writes
' edits back through those controls or the Screen's KeyDown handlers, and treats a Salmon
' background as a rejected value.
Partial Public Class ScreenDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every field ends with Chr(2), so Split leaves an empty last element: the bands sit in arr(4)
    ''' to arr(Length-2) and their count is Length-5. Example, with ^ standing for Chr(2):
    ''' "A^Mx^L^Mn^D1^D2^" splits into 7 elements, giving Band 1 = D1 and Band 2 = D2. Fewer than
    ''' five elements sends every field to NotSet.
    ''' </summary>
    Sub SymCutValueTagGetir(ByVal str As String)
        On Error Resume Next
        Dim arr() As String
        arr = Split(str, Chr(2))
        ' The grid is cleared before the length check, so rows from a previously shown object
        ' never remain, even when the string is short.
        DiscreteDtGr.Rows.Clear()
        If arr.Length >= 5 Then
            AnalogTag.Text = arr(0)
            MaxLevelTag.Text = arr(1)
            LevelTag.Text = arr(2)
            MinLevelTag.Text = arr(3)
            DiscreteBand.Items.Clear()
            ' a runs from 1 to Length-5 and band a reads arr(a+3). With exactly five elements
            ' (four fields and no band) the loop body does not run.
            For a As Integer = 1 To arr.Length - 5
                str = "Band " & a
                DiscreteBand.Items.Add(str)
                DiscreteDtGr.Rows.Add(str, arr(a + 3))
            Next
            ' More than five elements means at least one band exists, so the first band's tag is
            ' shown and selected. Otherwise the band list gets a single NotSet entry.
            If arr.Length > 5 Then
                DiscreteTag.Text = arr(4)
                DiscreteBand.SelectedItem = "Band 1"
            Else
                DiscreteBand.Items.Add("NotSet")
                DiscreteTag.Text = "NotSet"
            End If
        Else

            DiscreteBand.Items.Clear()
            DiscreteBand.Items.Add("NotSet")
            DiscreteBand.SelectedItem = "NotSet"
            DiscreteTag.Text = "NotSet"
            AnalogTag.Text = "NotSet"
            MaxLevelTag.Text = "NotSet"
            LevelTag.Text = "NotSet"
            MinLevelTag.Text = "NotSet"
        End If

    End Sub


    Private Sub AnalogTagSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalogTagSet.Click
        On Error Resume Next
        Dim arr() As String

        ' ActiveMdiChild is used as a Screen. If it is not one, scr is Nothing and On Error Resume
        ' Next skips each statement that uses it.
        Dim scr As Screen = ActiveMdiChild
        Dim tmp As String
        Dim scris() As String

        ' The dialog's choices are copied from the Screen's own selector, so only tags that
        ' selector offers can be picked. The panel's current value is preselected.
        ReDim arr(scr.SymFacAnalogTagSeç.Items.Count - 1)
        scr.SymFacAnalogTagSeç.Items.CopyTo(arr, 0)
        DralaLio.TagDialog.ComboBox1.Items.Clear()
        DralaLio.TagDialog.ComboBox1.Items.AddRange(arr)
        DralaLio.TagDialog.ComboBox1.SelectedItem = AnalogTag.Text

        If DralaLio.TagDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Column 20 of the selected object's row holds the same Chr(2)-delimited string that
            ' SymCutValueTagGetir parses. Field 0 is the analog tag.
            tmp = scr.DataGridView1.Rows(scr.obje_satır).Cells(20).Value
            scris = Split(tmp, Chr(2))
            scris(0) = DralaLio.TagDialog.ComboBox1.Text
            tmp = ""
            ' The loop stops at Length-2 to drop the empty element after the final Chr(2), then
            ' re-terminates each field, keeping the format. For example, the elements X, Mx, L, Mn
            ' and an empty one become "X^Mx^L^Mn^".
            For i As Integer = 0 To scris.Length - 2
                tmp = tmp & scris(i) & Chr(2)
            Next
            scr.DataGridView1.Rows(scr.obje_satır).Cells(20).Value = tmp
            ' The panel text changes only after the new string is stored, so it matches what the
            ' grid cell now holds.
            AnalogTag.Text = DralaLio.TagDialog.ComboBox1.Text

        End If

    End Sub

    Private Sub DiscreteBand_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles DiscreteBand.DropDownClosed
        On Error Resume Next
        Dim scr As Screen = ActiveMdiChild
        ' SelectedIndex is -1 when the drop-down closes with nothing chosen, so there is no band
        ' to look up.
        If DiscreteBand.SelectedIndex < 0 Then Exit Sub
        Dim tmp As String = scr.DataGridView1.Rows(scr.obje_satır).Cells(20).Value
        Dim scris() As String = Split(tmp, Chr(2))
        ' Band index i maps to field i+4, and Length-2 is the last real field. In a 7-element
        ' split, Band 2 (index 1) reads scris(5) and passes the check because 5 <= 5.
        If DiscreteBand.SelectedIndex + 4 <= scris.Length - 2 Then
            DiscreteTag.Text = scris(DiscreteBand.SelectedIndex + 4)
        End If
    End Sub

    Private Sub DiscreteTagSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiscreteTagSet.Click
        On Error Resume Next
        Dim arr() As String
        Dim scr As Screen = ActiveMdiChild

        Dim tmp As String
        Dim scris() As String

        ReDim arr(scr.SymFacDisc_TSeç.Items.Count - 1)
        scr.SymFacDisc_TSeç.Items.CopyTo(arr, 0)
        DralaLio.TagDialog.ComboBox1.Items.Clear()
        DralaLio.TagDialog.ComboBox1.Items.AddRange(arr)
        ' Same dialog sequence as AnalogTagSet_Click, filled from the Screen's discrete-tag
        ' selector.
        DralaLio.TagDialog.ComboBox1.SelectedItem = DiscreteTag.Text

        If DralaLio.TagDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            tmp = scr.DataGridView1.Rows(scr.obje_satır).Cells(20).Value
            scris = Split(tmp, Chr(2))
            ' Uses the same band-to-field mapping as DiscreteBand_DropDownClosed. An index past
            ' the last real field leaves the stored string untouched.
            If DiscreteBand.SelectedIndex + 4 > scris.Length - 2 Then Exit Sub
            scris(DiscreteBand.SelectedIndex + 4) = DralaLio.TagDialog.ComboBox1.Text
            tmp = ""
            For i As Integer = 0 To scris.Length - 2
                tmp = tmp & scris(i) & Chr(2)
            Next
            scr.DataGridView1.Rows(scr.obje_satır).Cells(20).Value = tmp
            DiscreteTag.Text = DralaLio.TagDialog.ComboBox1.Text

            ' The band grid is rebuilt from the updated fields so it shows the new tag. The band
            ' list keeps its entries because the band count is unchanged.
            DiscreteDtGr.Rows.Clear()
            For a As Integer = 1 To scris.Length - 5
                tmp = "Band " & a
                DiscreteDtGr.Rows.Add(tmp, scris(a + 3))
            Next

        End If
    End Sub

    Private Sub MaxLevelTagSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaxLevelTagSet.Click
        On Error Resume Next
        Dim arr() As String

        Dim scr As Screen = ActiveMdiChild
        Dim tmp As String
        Dim scris() As String

        ReDim arr(scr.CutMaxLevSeç.Items.Count - 1)
        scr.CutMaxLevSeç.Items.CopyTo(arr, 0)
        DralaLio.TagDialog.ComboBox1.Items.Clear()
        DralaLio.TagDialog.ComboBox1.Items.AddRange(arr)
        DralaLio.TagDialog.ComboBox1.SelectedItem = MaxLevelTag.Text

        If DralaLio.TagDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            tmp = scr.DataGridView1.Rows(scr.obje_satır).Cells(20).Value
            scris = Split(tmp, Chr(2))
            ' Field 1 of the stored string is the max-level tag. Rebuilding and storing follow the
            ' same steps as for the analog tag.
            scris(1) = DralaLio.TagDialog.ComboBox1.Text
            tmp = ""
            For i As Integer = 0 To scris.Length - 2
                tmp = tmp & scris(i) & Chr(2)
            Next
            scr.DataGridView1.Rows(scr.obje_satır).Cells(20).Value = tmp
            MaxLevelTag.Text = DralaLio.TagDialog.ComboBox1.Text

        End If
    End Sub

    Private Sub LevelTagSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LevelTagSet.Click
        On Error Resume Next
        Dim arr() As String

        Dim scr As Screen = ActiveMdiChild
        Dim tmp As String
        Dim scris() As String

        ReDim arr(scr.CutLevSeç.Items.Count - 1)
        scr.CutLevSeç.Items.CopyTo(arr, 0)
        DralaLio.TagDialog.ComboBox1.Items.Clear()
        DralaLio.TagDialog.ComboBox1.Items.AddRange(arr)
        DralaLio.TagDialog.ComboBox1.SelectedItem = LevelTag.Text

        If DralaLio.TagDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            tmp = scr.DataGridView1.Rows(scr.obje_satır).Cells(20).Value
            scris = Split(tmp, Chr(2))
            ' Field 2 of the stored string is the level tag.
            scris(2) = DralaLio.TagDialog.ComboBox1.Text
            tmp = ""
            For i As Integer = 0 To scris.Length - 2
                tmp = tmp & scris(i) & Chr(2)
            Next
            scr.DataGridView1.Rows(scr.obje_satır).Cells(20).Value = tmp
            LevelTag.Text = DralaLio.TagDialog.ComboBox1.Text


        End If

    End Sub

    Private Sub MinLevelTagSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinLevelTagSet.Click
        On Error Resume Next
        Dim arr() As String

        Dim scr As Screen = ActiveMdiChild
        Dim tmp As String
        Dim scris() As String

        ReDim arr(scr.CutMinLevSeç.Items.Count - 1)
        scr.CutMinLevSeç.Items.CopyTo(arr, 0)
        DralaLio.TagDialog.ComboBox1.Items.Clear()
        DralaLio.TagDialog.ComboBox1.Items.AddRange(arr)
        DralaLio.TagDialog.ComboBox1.SelectedItem = MinLevelTag.Text

        If DralaLio.TagDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            tmp = scr.DataGridView1.Rows(scr.obje_satır).Cells(20).Value
            scris = Split(tmp, Chr(2))
            ' Field 3 of the stored string is the min-level tag, the last fixed field before the
            ' bands.
            scris(3) = DralaLio.TagDialog.ComboBox1.Text
            tmp = ""
            For i As Integer = 0 To scris.Length - 2
                tmp = tmp & scris(i) & Chr(2)
            Next
            scr.DataGridView1.Rows(scr.obje_satır).Cells(20).Value = tmp
            MinLevelTag.Text = DralaLio.TagDialog.ComboBox1.Text


        End If

    End Sub

    Private Sub SymWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SymWizard.Click
        On Error Resume Next

        Dim Scr As Screen = ActiveMdiChild
        ' The Screen's wizard button is clicked first. SymValueGetir then runs with the same
        ' Screen, so it sees whatever the wizard left behind.
        Scr.WizardSeç.PerformClick()
        SymValueGetir(Scr)
    End Sub

    ''' <summary>
    ''' Fills the chart group from the Screen's chart selectors: series, value tag, chart area, max
    ''' and min, x-axis tag, time unit and axis-minimum settings.
    ''' </summary>
    Sub ChartValueGetir(ByVal s As Screen)
        On Error Resume Next
        ChartValGroupBox.Visible = True
        ChartValSeries.Items.Clear()
        For i As Integer = 0 To s.ChartSeriesSeç.Items.Count - 1
            ChartValSeries.Items.Add(s.ChartSeriesSeç.Items(i))
        Next
        ' Index 0 is selected unconditionally. If the series list is empty, the assignment throws
        ' and On Error Resume Next moves on.
        ChartValSeries.SelectedIndex = 0
        ChartValTag.Text = s.ValueTagSeç.SelectedItem
        ChartValArea.Items.Clear()
        For i As Integer = 0 To s.XChartAreaSeç.Items.Count - 1
            ChartValArea.Items.Add(s.XChartAreaSeç.Items(i))
        Next
        ChartValArea.SelectedIndex = 0
        ChartValMax.Text = s.MaxValueSeç.Text
        ChartValMin.Text = s.MinValueSeç.Text
        ChartValXAxisTag.Text = s.XChartTagSeç.SelectedItem
        ChartValUnit.SelectedItem = s.AxisTimeTypeSeç.SelectedItem
        ChartValLenConstantText.Text = s.AxisMinumumFixSeç.Text
        ChartValLenTagText.Text = s.AxisMinumumTagSeç.SelectedItem

        ' ChartValVisible sets the Constant/Tag check state from the Screen. The enable states
        ' below then follow whichever option is checked.
        ChartValVisible(s)

        If ChartValLenTag.Checked Then

            ChartValLenConstantText.Enabled = False
            ChartValLenTagSet.Enabled = True
        Else

            ChartValLenConstantText.Enabled = True
            ChartValLenTagSet.Enabled = False

        End If
        ' ObjectPropertiesVisible is called only when Panel3 has zero height. Otherwise the panel
        ' layout is left as it is.
        If Panel3.Height = 0 Then
            ObjectPropertiesVisible()
        End If


    End Sub

    Sub ChartValVisible(ByVal s As Screen)
        On Error Resume Next

        ' The Tag values of the Screen controls serve as Boolean flags, converted implicitly from
        ' Object. Setting Checked raises the CheckedChanged handlers below, which write to the
        ' Screen unless BlokValueChange is True.
        If s.AxisMinumumFixSeç.Tag Then
            ChartValLenConstant.Checked = True
        Else
            ChartValLenTag.Checked = True
        End If
        ' The x-axis tag controls appear only when XChartTagSeç.Tag is True, and the unit controls
        ' only when AxisTimeTypeSeç.Tag is True.
        Label58.Visible = s.XChartTagSeç.Tag
        ChartValXAxisTag.Visible = s.XChartTagSeç.Tag
        ChartValXAxisTagSet.Visible = s.XChartTagSeç.Tag
        ChartValXAxisLen.Visible = s.XChartTagSeç.Tag
        Label59.Visible = s.AxisTimeTypeSeç.Tag
        ChartValUnit.Visible = s.AxisTimeTypeSeç.Tag
    End Sub

    Private Sub ChartValSeries_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartValSeries.DropDownClosed
        On Error Resume Next
        Dim s As Screen = ActiveMdiChild
        ' The value tag is read after the series is pushed to the Screen, so it reflects the
        ' Screen's state for the new series.
        s.ChartSeriesSeç.SelectedItem = ChartValSeries.SelectedItem
        ChartValTag.Text = s.ValueTagSeç.SelectedItem
    End Sub

    Private Sub ChartValTagSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartValTagSet.Click
        On Error Resume Next
        Dim scrIn() As String

        Dim scr As Screen = ActiveMdiChild
        ReDim scrIn(scr.ValueTagSeç.Items.Count - 1)

        scr.ValueTagSeç.Items.CopyTo(scrIn, 0)
        DralaLio.TagDialog.ComboBox1.Items.Clear()
        DralaLio.TagDialog.ComboBox1.Items.AddRange(scrIn)
        DralaLio.TagDialog.ComboBox1.SelectedItem = scr.ValueTagSeç.SelectedItem
        If DralaLio.TagDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The panel reads back from the Screen selector rather than the dialog, so it shows
            ' what the Screen actually holds.
            scr.ValueTagSeç.SelectedItem = DralaLio.TagDialog.ComboBox1.Text
            ChartValTag.Text = scr.ValueTagSeç.SelectedItem
        End If

    End Sub

    Private Sub ChartValMax_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChartValMax.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Enter Then
            Dim s As Screen = ActiveMdiChild
            Dim tmpStr As String


            ' The old Screen text is saved so the panel can revert. The Screen's
            ' MaxValueSec_KeyDown does the checking, and a Salmon background afterwards counts as
            ' rejection, so the panel shows the previous value.
            tmpStr = s.MaxValueSeç.Text
            s.MaxValueSeç.Text = ChartValMax.Text
            s.MaxValueSec_KeyDown(s.MaxValueSeç, e)
            If s.MaxValueSeç.BackColor <> Color.Salmon Then
                ChartValMax.Text = s.MaxValueSeç.Text
            Else
                ChartValMax.Text = tmpStr
            End If
            ' Min is re-read as well, so both panel boxes match the Screen after its handler has
            ' run.
            ChartValMin.Text = s.MinValueSeç.Text
        End If
    End Sub
    Private Sub ChartValMax_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartValMax.Validated
        On Error Resume Next

        Dim s As Screen = ActiveMdiChild
        Dim tmpStr As String
        Dim kee As KeyEventArgs


        tmpStr = s.MaxValueSeç.Text
        s.MaxValueSeç.Text = ChartValMax.Text
        ' A synthetic Enter key runs the same Screen check when focus leaves the box without Enter
        ' being pressed.
        kee = New KeyEventArgs(Keys.Enter)
        s.MaxValueSec_KeyDown(s.MaxValueSeç, kee)
        If s.MaxValueSeç.BackColor <> Color.Salmon Then
            ChartValMax.Text = s.MaxValueSeç.Text
        Else
            ChartValMax.Text = tmpStr
        End If
        ChartValMin.Text = s.MinValueSeç.Text
    End Sub

    Private Sub ChartValMin_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChartValMin.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Enter Then
            Dim s As Screen = ActiveMdiChild
            Dim tmpStr As String


            ' Mirrors ChartValMax_KeyDown with the Screen's min-value box and handler, re-reading
            ' max afterwards.
            tmpStr = s.MinValueSeç.Text
            s.MinValueSeç.Text = ChartValMin.Text
            s.MinValueSec_KeyDown(s.MinValueSeç, e)
            If s.MinValueSeç.BackColor <> Color.Salmon Then
                ChartValMin.Text = s.MinValueSeç.Text
            Else
                ChartValMin.Text = tmpStr
            End If
            ChartValMax.Text = s.MaxValueSeç.Text
        End If
    End Sub
    Private Sub ChartValMin_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartValMin.Validated
        On Error Resume Next
        Dim s As Screen = ActiveMdiChild
        Dim tmpStr As String
        Dim kee As KeyEventArgs


        ' Mirrors ChartValMax_Validated for the min value.
        tmpStr = s.MinValueSeç.Text
        s.MinValueSeç.Text = ChartValMin.Text
        kee = New KeyEventArgs(Keys.Enter)

        s.MinValueSec_KeyDown(s.MinValueSeç, kee)
        If s.MinValueSeç.BackColor <> Color.Salmon Then
            ChartValMin.Text = s.MinValueSeç.Text
        Else
            ChartValMin.Text = tmpStr
        End If
        ChartValMax.Text = s.MaxValueSeç.Text
    End Sub


    Private Sub ChartValArea_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartValArea.DropDownClosed
        On Error Resume Next
        Dim s As Screen = ActiveMdiChild
        ' Axis settings follow the chosen chart area. After switching the area, the visibility and
        ' every axis and limit field are refreshed from the Screen.
        s.XChartAreaSeç.SelectedItem = ChartValArea.SelectedItem
        ChartValVisible(s)

        ChartValXAxisTag.Text = s.XChartTagSeç.SelectedItem
        ChartValUnit.SelectedItem = s.AxisTimeTypeSeç.SelectedItem
        ChartValLenConstantText.Text = s.AxisMinumumFixSeç.Text
        ChartValLenTagText.Text = s.AxisMinumumTagSeç.SelectedItem
        ChartValMax.Text = s.MaxValueSeç.Text
        ChartValMin.Text = s.MinValueSeç.Text
    End Sub


    Private Sub ChartValXAxisTagSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartValXAxisTagSet.Click
        On Error Resume Next
        Dim scrIn() As String

        Dim s As Screen = ActiveMdiChild
        ReDim scrIn(s.XChartTagSeç.Items.Count - 1)

        s.XChartTagSeç.Items.CopyTo(scrIn, 0)
        DralaLio.TagDialog.ComboBox1.Items.Clear()
        DralaLio.TagDialog.ComboBox1.Items.AddRange(scrIn)
        DralaLio.TagDialog.ComboBox1.SelectedItem = ChartValXAxisTag.Text
        If DralaLio.TagDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            s.XChartTagSeç.SelectedItem = DralaLio.TagDialog.ComboBox1.Text
            ChartValXAxisTag.Text = s.XChartTagSeç.SelectedItem
        End If


    End Sub

    Private Sub ChartValUnit_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartValUnit.DropDownClosed
        On Error Resume Next
        Dim s As Screen = ActiveMdiChild
        ' The unit is pushed straight to the Screen with no check or read-back.
        s.AxisTimeTypeSeç.SelectedItem = ChartValUnit.SelectedItem
    End Sub


    Private Sub ChartValLenConstant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartValLenConstant.CheckedChanged
        ' When BlokValueChange is True the change is ignored and nothing is written to the Screen.
        If BlokValueChange = True Then Exit Sub
        On Error Resume Next

        Dim s As Screen = ActiveMdiChild
        If ChartValLenConstant.Checked Then
            s.AxisMinumumTypeSeç.SelectedItem = "Constant"

        Else
            s.AxisMinumumTypeSeç.SelectedItem = "Tag"

        End If
        ' The state is read back from AxisMinumumTypeSeç, so the enable states follow the item the
        ' Screen combo actually holds. Constant enables the text box, and Tag enables the tag Set
        ' button.
        If s.AxisMinumumTypeSeç.SelectedItem = "Constant" Then
            ChartValLenConstant.Checked = True
            ChartValLenConstantText.Enabled = True
            ChartValLenTagSet.Enabled = False
        Else
            ChartValLenConstantText.Enabled = False
            ChartValLenTagSet.Enabled = True
        End If

    End Sub

    Private Sub ChartValLenConstantText_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChartValLenConstantText.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Enter Then
            Dim s As Screen = ActiveMdiChild
            Dim tmpStr As String


            ' Same save, check and revert sequence as ChartValMax_KeyDown, using the Screen's
            ' AxisMinumumFixSec_KeyDown.
            tmpStr = s.AxisMinumumFixSeç.Text
            s.AxisMinumumFixSeç.Text = ChartValLenConstantText.Text
            s.AxisMinumumFixSec_KeyDown(s.MinValueSeç, e)
            If s.AxisMinumumFixSeç.BackColor <> Color.Salmon Then
                ChartValLenConstantText.Text = s.AxisMinumumFixSeç.Text
            Else
                ChartValLenConstantText.Text = tmpStr
            End If
        End If
    End Sub
    Private Sub ChartValLenConstantText_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartValLenConstantText.Validated
        On Error Resume Next

        Dim s As Screen = ActiveMdiChild
        Dim tmpStr As String
        Dim kee As KeyEventArgs

        tmpStr = s.AxisMinumumFixSeç.Text
        s.AxisMinumumFixSeç.Text = ChartValLenConstantText.Text
        ' A synthetic Enter applies the same check when the constant box loses focus.
        kee = New KeyEventArgs(Keys.Enter)
        s.AxisMinumumFixSec_KeyDown(s.MinValueSeç, kee)
        If s.AxisMinumumFixSeç.BackColor <> Color.Salmon Then
            ChartValLenConstantText.Text = s.AxisMinumumFixSeç.Text
        Else
            ChartValLenConstantText.Text = tmpStr
        End If
    End Sub

    Private Sub ChartValLenTag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartValLenTag.CheckedChanged
        ' Mirror of ChartValLenConstant_CheckedChanged with the roles of Tag and Constant swapped,
        ' under the same BlokValueChange guard.
        If BlokValueChange = True Then Exit Sub
        On Error Resume Next
        Dim s As Screen = ActiveMdiChild
        If ChartValLenTag.Checked Then
            s.AxisMinumumTypeSeç.SelectedItem = "Tag"

        Else
            s.AxisMinumumTypeSeç.SelectedItem = "Constant"

        End If
        ' When Tag is checked, the constant text box is disabled and the tag Set button is
        ' enabled.
        If s.AxisMinumumTypeSeç.SelectedItem = "Tag" Then
            ChartValLenTag.Checked = True
            ChartValLenConstantText.Enabled = False
            ChartValLenTagSet.Enabled = True
        Else
            ChartValLenConstantText.Enabled = True
            ChartValLenTagSet.Enabled = False
        End If
    End Sub

    Private Sub ChartValLenTagSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartValLenTagSet.Click
        On Error Resume Next
        Dim scrIn() As String

        Dim s As Screen = ActiveMdiChild
        ' The dialog lists the Screen's axis-minimum tags, with the panel's current tag text
        ' preselected.
        ReDim scrIn(s.AxisMinumumTagSeç.Items.Count - 1)

        s.AxisMinumumTagSeç.Items.CopyTo(scrIn, 0)
        DralaLio.TagDialog.ComboBox1.Items.Clear()
        DralaLio.TagDialog.ComboBox1.Items.AddRange(scrIn)
        DralaLio.TagDialog.ComboBox1.SelectedItem = ChartValLenTagText.Text
        If DralaLio.TagDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            s.AxisMinumumTagSeç.SelectedItem = DralaLio.TagDialog.ComboBox1.Text
            ChartValLenTagText.Text = s.AxisMinumumTagSeç.SelectedItem
        End If


    End Sub

    Private Sub ChartValWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartValWizard.Click
        On Error Resume Next

        Dim s As Screen = ActiveMdiChild
        ' The order matters: the Screen's wizard runs, then the Screen's obje_getir, and only then
        ' is the panel refilled from the Screen's controls.
        s.WizardSeç.PerformClick()
        s.obje_getir()
        ChartValueGetir(s)
    End Sub

End Class
