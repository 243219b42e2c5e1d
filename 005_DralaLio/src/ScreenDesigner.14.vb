' Loads the style settings of the object selected on a Screen into this designer's property panel,
' and sends the user's edits back to that Screen. StyleGetir reads from row s.obje_satır of
' s.DataGridView1, and TagUsageGetir reads from s.GetTagUsage. The event handlers write back by
' setting the selection of the Screen's own selector combos on the active MDI child. The prefix of
' the object's name decides which controls appear and what they list. Clicks on group boxes and
' text-rule controls run ValidateFunction, and most routines run under On Error Resume Next, so a
' failing statement is skipped and the rest still run.
Partial Public Class ScreenDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds each option list from scratch for the selected object and picks the entry whose
    ''' position equals a number stored in that object's grid row. The grid's columns mean different
    ''' things per object type: Cells(11) holds scroll alignment for scroll bars but size mode for
    ''' pictures. A stored number outside the list makes the SelectedIndex assignment fail and be
    ''' skipped, so the combo keeps no selection and the method carries on.
    ''' </summary>
    Public Sub StyleGetir(ByVal s As Screen)
        'Stil Getirme
        On Error Resume Next
        StyleGroupBox.Visible = True
        Dim Nesne As String = s.obje.Name
        StyleCombo.Items.Clear()
        ' Only the first matching prefix in this ElseIf chain fills StyleCombo; a name matching
        ' none leaves the list empty while the group box is still shown.
        If Nesne.StartsWith("ToolSt") Then
            StyleCombo.Items.Add("StackWithOverflow")
            StyleCombo.Items.Add("HorizontalStackWithOverflow")
            StyleCombo.Items.Add("VerticalStackWithOverflow")
            StyleCombo.Items.Add("Flow")
            StyleCombo.Items.Add("Table")
            StyleCombo.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(3).Value
        ElseIf Nesne.StartsWith("HScrol") Then
            StyleCombo.Items.Add("Left")
            StyleCombo.Items.Add("Right")
            ' Scroll bars keep their choice in column 11 rather than column 3, used directly as
            ' the list position, so a stored 0 selects Left and 1 selects Right.
            StyleCombo.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(11).Value
        ElseIf Nesne.StartsWith("VScrol") Then
            StyleCombo.Items.Add("Top")
            StyleCombo.Items.Add("Bottom")
            StyleCombo.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(11).Value
        ElseIf Nesne.StartsWith("DataGr") Or Nesne.StartsWith("TabPag") Or Nesne.StartsWith("Pictur") Or Nesne.StartsWith("Numeri") Then
            StyleCombo.Items.Add("None")
            StyleCombo.Items.Add("FixedSingle")
            StyleCombo.Items.Add("Fixed3D")
            StyleCombo.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(3).Value
        ElseIf Nesne.StartsWith("TabCon") Then
            StyleCombo.Items.Add("Normal")
            StyleCombo.Items.Add("Buttons")
            StyleCombo.Items.Add("FlatButtons")
            StyleCombo.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(3).Value
        ElseIf Nesne.StartsWith("DateTi") Then
            StyleCombo.Items.Add("Long")
            StyleCombo.Items.Add("Short")
            StyleCombo.Items.Add("Time")
            StyleCombo.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(3).Value
        ElseIf Nesne.StartsWith("Combo") Then
            StyleCombo.Items.Add("Flat")
            StyleCombo.Items.Add("Popup")
            ' The item text is copied as it stands into the Screen's StyleSeç by
            ' StyleCombo_DropDownClosed, so these strings are what the Screen receives.
            StyleCombo.Items.Add("Standart")
            StyleCombo.Items.Add("System")
            StyleCombo.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(3).Value
        ElseIf Nesne.StartsWith("Progre") Then
            StyleCombo.Items.Add("Block")
            StyleCombo.Items.Add("Continuous")
            StyleCombo.Items.Add("Marquee")
            StyleCombo.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(3).Value
        ElseIf Nesne.StartsWith("TextBo") Or Nesne.StartsWith("Label") Then
            StyleCombo.Items.Add("None")
            StyleCombo.Items.Add("FixedSingle")
            StyleCombo.Items.Add("Fixed3D")
            StyleCombo.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(3).Value
        ElseIf Nesne.StartsWith("Button") Or Nesne.StartsWith("Check") Or Nesne.StartsWith("Radio") Then
            StyleCombo.Items.Add("Flat")
            StyleCombo.Items.Add("Popup")
            StyleCombo.Items.Add("Standart")
            StyleCombo.Items.Add("System")
            StyleCombo.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(3).Value
        End If

        If Nesne.StartsWith("ToolSt") Then
            Label76.Text = "Render Mode:"
            ApranceCombo.Items.Clear()
            ApranceCombo.Items.Add("System")
            ApranceCombo.Items.Add("Professional")
            ApranceCombo.Items.Add("ManagerRenderMode")
            ' Render mode is stored one higher than its list position: a stored 2 becomes index 1,
            ' Professional.
            ApranceCombo.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(2).Value - 1
            ApranceCombo.Visible = True
        ElseIf Nesne.StartsWith("Check") Or Nesne.StartsWith("Radio") Then
            Label76.Text = "Appearance:"
            ApranceCombo.Items.Clear()
            ApranceCombo.Items.Add("Normal")
            ApranceCombo.Items.Add("Button")
            ApranceCombo.Visible = True
            ApranceCombo.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(11).Value
            ApranceCombo.Visible = True
        Else
            ApranceCombo.Visible = False
        End If
        ' The caption label takes the combo's visibility, so object types without an appearance
        ' setting show neither.
        Label76.Visible = ApranceCombo.Visible

        UpDownCombo.Items.Clear()
        If Nesne.StartsWith("ToolSt") Then
            Label78.Text = "Dock Style"
            UpDownCombo.Items.Add("None")
            UpDownCombo.Items.Add("Top")
            UpDownCombo.Items.Add("Bottom")
            UpDownCombo.Items.Add("Left")
            UpDownCombo.Items.Add("Right")
            ' Column 1 is a position in None, Top, Bottom, Left, Right, so a stored 2 selects
            ' Bottom.
            UpDownCombo.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(1).Value
            UpDownCombo.Visible = True
        ElseIf Nesne.StartsWith("Numeri") Then
            Label78.Text = "UpDown Align"
            UpDownCombo.Items.Clear()
            UpDownCombo.Items.Add("Left")
            UpDownCombo.Items.Add("Right")
            UpDownCombo.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(12).Value
            UpDownCombo.Visible = True
        ElseIf Nesne.StartsWith("Pictur") Then
            Label78.Text = "Size Mode"
            UpDownCombo.Items.Clear()
            UpDownCombo.Items.Add("Normal")
            UpDownCombo.Items.Add("StretchImage")
            UpDownCombo.Items.Add("AutoSize")
            UpDownCombo.Items.Add("CenterImage")
            UpDownCombo.Items.Add("Zoom")
            UpDownCombo.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(11).Value
            UpDownCombo.Visible = True
        ElseIf Nesne.StartsWith("Combo") Then
            Label78.Text = "Drop Down Style"
            UpDownCombo.Items.Add("Simple")
            UpDownCombo.Items.Add("DropDown")
            UpDownCombo.Items.Add("DropDownList")
            UpDownCombo.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(11).Value
            UpDownCombo.Visible = True
        ElseIf Nesne.StartsWith("Check") Or Nesne.StartsWith("Radio") Then
            Label78.Text = "Check Align"
            UpDownCombo.Items.Clear()
            UpDownCombo.Items.Add("TopLeft")
            UpDownCombo.Items.Add("TopCenter")
            UpDownCombo.Items.Add("TopRight")
            UpDownCombo.Items.Add("MiddleLeft")
            UpDownCombo.Items.Add("MiddleCenter")
            UpDownCombo.Items.Add("MiddleRight")
            UpDownCombo.Items.Add("BottomLeft")
            UpDownCombo.Items.Add("BottomCenter")
            UpDownCombo.Items.Add("BottomRight")
            ' Column 10 holds an alignment flag value rather than a position; the nine flags match
            ' System.Drawing.ContentAlignment in list order, so a stored 32 selects index 4,
            ' MiddleCenter. Any other value selects nothing, because the list was just cleared.
            If s.DataGridView1.Rows(s.obje_satır).Cells(10).Value = 1 Then UpDownCombo.SelectedIndex = 0
            If s.DataGridView1.Rows(s.obje_satır).Cells(10).Value = 2 Then UpDownCombo.SelectedIndex = 1
            If s.DataGridView1.Rows(s.obje_satır).Cells(10).Value = 4 Then UpDownCombo.SelectedIndex = 2
            If s.DataGridView1.Rows(s.obje_satır).Cells(10).Value = 16 Then UpDownCombo.SelectedIndex = 3
            If s.DataGridView1.Rows(s.obje_satır).Cells(10).Value = 32 Then UpDownCombo.SelectedIndex = 4
            If s.DataGridView1.Rows(s.obje_satır).Cells(10).Value = 64 Then UpDownCombo.SelectedIndex = 5
            If s.DataGridView1.Rows(s.obje_satır).Cells(10).Value = 256 Then UpDownCombo.SelectedIndex = 6
            If s.DataGridView1.Rows(s.obje_satır).Cells(10).Value = 512 Then UpDownCombo.SelectedIndex = 7
            If s.DataGridView1.Rows(s.obje_satır).Cells(10).Value = 1024 Then UpDownCombo.SelectedIndex = 8
            UpDownCombo.Visible = True
        Else
            UpDownCombo.Visible = False
        End If
        Label78.Visible = UpDownCombo.Visible

        ' For grids, columns 9 and 10 hold the adding and deleting switches as text; only the
        ' exact text "False" unchecks, so an empty or any other value shows the box checked.
        ' Setting Checked here raises the CheckedChanged handlers below, which write back to the
        ' Screen unless BlokValueChange is True at that moment.
        If Nesne.StartsWith("DataGr") Then
            EnableAdding.Visible = True
            If s.DataGridView1.Rows(s.obje_satır).Cells(9).Value = "False" Then
                EnableAdding.Checked = False
            Else
                EnableAdding.Checked = True
            End If
            If s.DataGridView1.Rows(s.obje_satır).Cells(10).Value = "False" Then
                EnableDeleting.Checked = False
            Else
                EnableDeleting.Checked = True
            End If
        Else
            EnableAdding.Visible = False
        End If
        ' EnableDeleting shares EnableAdding's visibility, so both appear only for grids.
        EnableDeleting.Visible = EnableAdding.Visible

        ' For text boxes column 10 counts as not read-only only when it is "0"; any other value
        ' checks the box. The same column holds check alignment for check boxes and the deleting
        ' switch for grids.
        If Nesne.StartsWith("TextBo") Then
            StyleReadOnly.Visible = True
            If s.DataGridView1.Rows(s.obje_satır).Cells(10).Value = "0" Then
                StyleReadOnly.Checked = False
            Else
                StyleReadOnly.Checked = True
            End If
        Else
            StyleReadOnly.Visible = False

        End If
        ' ObjectPropertiesVisible is called only while Panel3 has zero height, the same check that
        ' ends TagUsageGetir.
        If Me.Panel3.Height = 0 Then ObjectPropertiesVisible()

    End Sub

    ''' <summary>
    ''' Pushes the chosen style into the Screen's StyleSeç combo, then shows back whatever that
    ''' combo now holds, so this box mirrors what the Screen accepted. With no active MDI child, s
    ''' is Nothing and both statements fail and are skipped; an active child that is not a Screen
    ''' fails the DirectCast and is skipped the same way.
    ''' </summary>
    Private Sub StyleCombo_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles StyleCombo.DropDownClosed
        On Error Resume Next
        Dim s As Screen = DirectCast(Me.ActiveMdiChild, Screen)
        s.StyleSeç.SelectedItem = StyleCombo.SelectedItem
        StyleCombo.Text = s.StyleSeç.SelectedItem
    End Sub

    ''' <summary>
    ''' Same round trip as StyleCombo_DropDownClosed, for the appearance or render-mode setting
    ''' through ApranceSeç.
    ''' </summary>
    Private Sub ApranceCombo_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ApranceCombo.DropDownClosed
        On Error Resume Next
        Dim s As Screen = DirectCast(Me.ActiveMdiChild, Screen)
        s.ApranceSeç.SelectedItem = ApranceCombo.SelectedItem
        ApranceCombo.Text = s.ApranceSeç.SelectedItem
    End Sub

    ''' <summary>
    ''' Same round trip through UpDownAlignSeç, for whichever of dock style, up-down align, size
    ''' mode, drop-down style or check align the combo was loaded with.
    ''' </summary>
    Private Sub UpDownCombo_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpDownCombo.DropDownClosed
        On Error Resume Next
        Dim s As Screen = DirectCast(Me.ActiveMdiChild, Screen)
        s.UpDownAlignSeç.SelectedItem = UpDownCombo.SelectedItem
        UpDownCombo.Text = s.UpDownAlignSeç.SelectedItem
    End Sub



    ''' <summary>
    ''' Writes the checkbox state to the Screen as a list position: checked selects index 1,
    ''' unchecked index 0. The BlokValueChange test comes first, so while it is True nothing is
    ''' written back.
    ''' </summary>
    Private Sub EnableAdding_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnableAdding.CheckedChanged
        If BlokValueChange = True Then Exit Sub
        On Error Resume Next
        Dim s As Screen = DirectCast(Me.ActiveMdiChild, Screen)
        If EnableAdding.Checked = True Then
            s.EnableAddingSeç.SelectedIndex = 1
        Else
            s.EnableAddingSeç.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Same mapping as EnableAdding_CheckedChanged, into EnableDeletingSeç.
    ''' </summary>
    Private Sub EnableDeleting_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableDeleting.CheckedChanged
        If BlokValueChange = True Then Exit Sub
        On Error Resume Next
        Dim s As Screen = DirectCast(Me.ActiveMdiChild, Screen)
        If EnableDeleting.Checked = True Then
            s.EnableDeletingSeç.SelectedIndex = 1
        Else
            s.EnableDeletingSeç.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Same mapping into ReadOnlySeç: checked selects index 1, unchecked index 0.
    ''' </summary>
    Private Sub StyleReadOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StyleReadOnly.CheckedChanged
        If BlokValueChange = True Then Exit Sub
        On Error Resume Next
        Dim s As Screen = DirectCast(Me.ActiveMdiChild, Screen)
        If StyleReadOnly.Checked = True Then
            s.ReadOnlySeç.SelectedIndex = 1
        Else
            s.ReadOnlySeç.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected user object from the shared AnaSayfa.UserObjectTreeNode collection,
    ''' matched by display text, and then from TreeView1.
    ''' </summary>
    Private Sub UserObjectDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UserObjectDelete.Click
        On Error Resume Next
        For Each b As System.Windows.Forms.TreeNode In AnaSayfa.UserObjectTreeNode
            If b.Text = TreeView1.SelectedNode.Text Then
                AnaSayfa.UserObjectTreeNode.Remove(b)
                ' Leaving the loop right after Remove matters, because changing the collection
                ' during For Each would make the next step of the enumeration fail. It also means
                ' only the first node with that text is removed.
                Exit For
            End If
        Next


        TreeView1.SelectedNode.Remove()
        Dim sayi As Integer = AnaSayfa.UserObjectTreeNode.Count
        sayi = sayi
    End Sub

    Public Sub ValidateFunction()
        On Error Resume Next

        ' ContainerControl.Validate runs validation for the active control, so a value typed into
        ' a numeric box is committed to its Value before the values are read below.
        Me.Validate()

        Dim LeftPositionResult = Convert.ToInt32(Me.SizeXNum.Value)
        Dim TopPositionResult = Convert.ToInt32(Me.SizeYNum.Value)
        Dim WidthPositionResult = Convert.ToInt32(Me.SizeHNum.Value)
        Dim HeightPositionResult = Convert.ToInt32(Me.SizeWNum.Value)
        Dim TextLengthResult = Convert.ToInt32(Me.TextLength.Value)
    End Sub

    ''' <summary>
    ''' A GroupBox cannot take focus, so clicking its empty area would not validate the control
    ''' being edited; calling ValidateFunction does it explicitly. The handlers below do the same
    ''' for the other group boxes and the text-rule controls.
    ''' </summary>
    Private Sub TipsGroupBox_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TipsGroupBox.MouseClick
        ValidateFunction()
    End Sub

    Private Sub SizeGroupBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SizeGroupBox.Click
        ValidateFunction()
    End Sub

    Private Sub TextGroupBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextGroupBox.Click
        ValidateFunction()
    End Sub

    Private Sub TextCompareMethod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextCompareMethod.Click
        ValidateFunction()
    End Sub

    Private Sub TextExpression_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextExpression.Click
        ValidateFunction()
    End Sub

    Private Sub TagUsageGroupBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TagUsageGroupBox.Click
        ValidateFunction()
    End Sub

    Private Sub TagUsageCheckBox_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TagUsageCheckBox.MouseClick
        ' Reloads the tag usage list for the object selected on the active MDI child, passed in as
        ' the Screen.
        TagUsageGetir(Me.ActiveMdiChild)
    End Sub
    ''' <summary>
    ''' GetTagUsage returns, late-bound, six parallel lists indexed 0 to 5: lists 0 to 2 fill the
    ''' three visible cells of each row, and lists 3 to 5 go into those cells' Tag properties. If
    ''' nothing is returned, the grid stays empty but the group box is still shown.
    ''' </summary>
    Public Sub TagUsageGetir(ByVal s As Screen)
        '-----Tag Usage Getir
        On Error Resume Next
        Dim r As Integer
        ' Cleared first so an object without tag usage does not keep the previous object's rows.
        Me.TagUsageDtGrid.Rows.Clear()
        Dim TagValues As Object = s.GetTagUsage(s.obje.Name)
        If Not TagValues Is Nothing Then
            ' The row count comes from list 0 alone, so the other five lists need at least as many
            ' entries; three entries in list 0 add three rows, and row r carries TagValues(3)(r)
            ' to TagValues(5)(r) as hidden data.
            For r = 0 To TagValues(0).Count - 1
                Me.TagUsageDtGrid.Rows.Add(TagValues(0)(r), TagValues(1)(r), TagValues(2)(r))
                ' The hidden values ride on the cell Tags; TagUsageChange receives the whole grid
                ' on a double-click, so it can read them there.
                Me.TagUsageDtGrid.Rows(Me.TagUsageDtGrid.RowCount - 1).Cells(0).Tag = TagValues(3)(r)
                Me.TagUsageDtGrid.Rows(Me.TagUsageDtGrid.RowCount - 1).Cells(1).Tag = TagValues(4)(r)
                Me.TagUsageDtGrid.Rows(Me.TagUsageDtGrid.RowCount - 1).Cells(2).Tag = TagValues(5)(r)
            Next
            ' Emptied and trimmed through late-bound Clear and TrimToSize once every row is
            ' copied; the grid cells and their Tags now hold the values.
            TagValues.Clear()
            TagValues.TrimToSize()
        End If
        TagUsageGroupBox.Visible = True
        If Me.Panel3.Height = 0 Then ObjectPropertiesVisible()
    End Sub

    Private Sub TagUsageDtGrid_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles TagUsageDtGrid.CellMouseDoubleClick
        Dim s As Screen = DirectCast(Me.ActiveMdiChild, Screen)
        ' Passes the grid, a fixed 0, and the clicked cell's column and row to the Screen's
        ' TagUsageChange; the list is rebuilt only when that call returns True, so the grid then
        ' shows the changed usage.
        If s.TagUsageChange(Me.TagUsageDtGrid, 0, e.ColumnIndex, e.RowIndex) Then
            TagUsageGetir(Me.ActiveMdiChild)
        End If
    End Sub
End Class
