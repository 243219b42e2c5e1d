' Mirrors the selected object's settings from the active Screen's grid row into this designer's
' Value and Chart Style panels, and pushes edits back through the Screen's own editor controls.
' ValueGetir and ChartStyleGetir read row s.obje_satır of s.DataGridView1, decide which inputs are
' visible from the prefix of the object's name, and fill them from fixed cell positions. Each edit
' handler copies its text or selection into the matching control on ActiveMdiChild, runs that
' control's handler directly, and then copies the result back. For numeric fields, a Salmon back
' color on the Screen's control is treated as a rejection, and the previous value is restored. The
' wizard buttons run the Screen's wizard and then reload the panel, because the wizard may have
' rewritten the row.
Imports DralaLio.Screen.CBoxIndexYaz
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Partial Public Class ScreenDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the Value panel for the object currently selected on s. The meaning of a cell depends
    ''' on the object type. For example, cell 10 holds the gauge item list for a Gauge, the
    ''' decimal-place index for a Numeric, and the large change for a scroll bar. Later blocks can
    ''' override the visibility set by earlier ones, so the order of the blocks matters.
    ''' </summary>
    Sub ValueGetir(ByVal s As Screen)
        ' With Resume Next, a failing line is skipped and filling continues. A missing cell or a
        ' short split array therefore leaves that input as it was rather than aborting the whole
        ' panel.
        On Error Resume Next

        Dim i As Integer
        Dim objectType As String
        Dim gaughItemText As String
        Dim gaughItems() As String
        Dim gaughTags As String
        Dim gaughTag() As String

        ValueGroupBox.Visible = True

        objectType = s.obje.Name

        ' Gauges keep several items in one row. The item captions are in cell 10 and the matching
        ' tags are in cell 20, and each list is Chr(2)-terminated.
        If objectType.StartsWith("Gauge") Then
            ValueGaugeControl.Visible = True
            ValueGaugeControl.Items.Clear()
            gaughItemText = s.DataGridView1.Rows(s.obje_satır).Cells(10).Value 'Item_Text;
            gaughItems = Strings.Split(gaughItemText, Chr(2))
            ' Each entry ends with Chr(2), so Split yields one trailing empty element, which the
            ' loop stops before. For example, "A"+Chr(2)+"B"+Chr(2) splits into three parts, and
            ' only A and B are added.
            For i = 0 To gaughItems.Length - 2
                ValueGaugeControl.Items.Add(gaughItems(i))
            Next
            ValueGaugeControl.SelectedIndex = 0
            ' The tag list shares indices with the item list, so selecting item 0 above pairs with
            ' showing tag 0 here.
            gaughTags = s.DataGridView1.Rows(s.obje_satır).Cells(20).Value
            gaughTag = Strings.Split(gaughTags, Chr(2))
            ValueTag.Text = gaughTag(0)
        Else
            ValueGaugeControl.Visible = False
            ' For non-gauge objects, cell 20 is a single tag string with no separators.
            ValueTag.Text = s.DataGridView1.Rows(s.obje_satır).Cells(20).Value
        End If

        ' The caption and the wizard button follow the gauge combo, so they appear only for
        ' gauges.
        Label67.Visible = ValueGaugeControl.Visible
        ValueGaugeWizard.Visible = ValueGaugeControl.Visible

        ' Only scroll bars, numerics and progress bars use cells 1 and 2 as min and max. The min
        ' box and its labels copy ValueMax's visibility just below.
        If objectType.StartsWith("HScrol") Or objectType.StartsWith("VScrol") Or _
            objectType.StartsWith("Numeri") Or objectType.StartsWith("Progre") Then

            ValueMax.Visible = True
            ValueMax.Text = s.DataGridView1.Rows(s.obje_satır).Cells(2).Value
            ValueMin.Text = s.DataGridView1.Rows(s.obje_satır).Cells(1).Value
        Else
            ValueMax.Visible = False
        End If

        Label62.Visible = ValueMax.Visible
        Label61.Visible = ValueMax.Visible
        ValueMin.Visible = ValueMax.Visible

        If objectType.StartsWith("Numeri") Then

            ValueDecPlace.Visible = True
            ' SelectedIndex takes the stored number directly, so cell 10 is the index into the
            ' decimal-place list, not a display string.
            ValueDecPlace.SelectedIndex = s.DataGridView1.Rows(s.obje_satır).Cells(10).Value
            ValIncDecStep.Text = s.DataGridView1.Rows(s.obje_satır).Cells(11).Value
            ValueThousandCheck.Checked = s.DataGridView1.Rows(s.obje_satır).Cells(17).Value

        Else
            ValueDecPlace.Visible = False
        End If

        Label63.Visible = ValueDecPlace.Visible
        ValIncDecStep.Visible = ValueDecPlace.Visible
        ' Label64 is reset to its numeric caption on every call, because the TextBox/Label block
        ' below may have renamed it to "Unit:" for a previous object.
        Label64.Text = "Inc-Dec Step:"
        Label64.Visible = ValueDecPlace.Visible

        ' For scroll bars, cells 9 and 10 hold the small change and the large change.
        If objectType.StartsWith("HScrol") Or objectType.StartsWith("VScrol") Then
            ValueSmallChange.Visible = True
            ValueSmallChange.Text = s.DataGridView1.Rows(s.obje_satır).Cells(9).Value
            ValueLargeChange.Text = s.DataGridView1.Rows(s.obje_satır).Cells(10).Value
        Else
            ValueSmallChange.Visible = False
        End If

        Label65.Visible = ValueSmallChange.Visible
        ValueLargeChange.Visible = ValueSmallChange.Visible
        Label66.Visible = ValueSmallChange.Visible


        ' TextBox and Label store their format in cell 16 as one semicolon list. The fields are,
        ' in order: decimal places, thousands flag, min, max, unit. For example, "2;1;0;100;kg"
        ' gives 2 decimals, a separator, range 0 to 100, and unit kg.
        If objectType.StartsWith("TextBo") Or objectType.StartsWith("Label") Then
            Dim vStr As String = s.DataGridView1.Rows(s.obje_satır).Cells(16).Value
            Dim veriler() As String = Split(vStr, ";")
            ' Only TextBox shows min and max. This reopens the controls that the range block above
            ' hid for it.
            If objectType.StartsWith("TextBo") Then
                ValueMax.Text = veriler(3)
                ValueMin.Text = veriler(2)
                ValueMax.Visible = True
                Label62.Visible = True
                Label61.Visible = True
                ValueMin.Visible = True
            End If

            ' These settings reuse the Numeric inputs. The decimal and step boxes are shown again
            ' here, and the step box is relabeled as the unit.
            ValueDecPlace.SelectedIndex = veriler(0)
            ' Only the exact text "0" clears the check. Any other value, including an empty field,
            ' sets it.
            If veriler(1) = "0" Then
                ValueThousandCheck.Checked = False
            Else
                ValueThousandCheck.Checked = True
            End If
            ValueDecPlace.Visible = True
            Label63.Visible = True
            ValIncDecStep.Text = veriler(4)
            ValIncDecStep.Visible = True
            Label64.Text = "Unit:"
            Label64.Visible = True

        End If

        ' A Panel3 height of 0 means the properties area is collapsed, so it is opened to reveal
        ' the panel just filled.
        If Panel3.Height = 0 Then ObjectPropertiesVisible()

    End Sub

    ''' <summary>
    ''' When a different gauge item is picked, shows that item's tag by reading the same index from
    ''' the Chr(2)-separated list in cell 20.
    ''' </summary>
    Private Sub ValueGaugeControl_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValueGaugeControl.DropDownClosed
        On Error Resume Next

        Dim s As Screen
        Dim gaughTag As String
        Dim gaughTags() As String

        ' Every handler edits ActiveMdiChild as a Screen. If there is no active child, s stays
        ' Nothing, and Resume Next skips each line that then fails.
        s = ActiveMdiChild
        gaughTag = s.DataGridView1.Rows(s.obje_satır).Cells(20).Value
        gaughTags = Strings.Split(gaughTag, Chr(2))
        ValueTag.Text = gaughTags(ValueGaugeControl.SelectedIndex)

    End Sub

    ''' <summary>
    ''' Lets the user choose a tag from the Screen's tag list and stores it in cell 20. For a gauge,
    ''' only the slot of the selected item changes.
    ''' </summary>
    Private Sub ValueTagSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValueTagSet.Click
        On Error Resume Next

        Dim s As Screen
        Dim st As String()

        s = ActiveMdiChild
        ' The Screen's combo items are copied into an array so that the dialog's combo receives
        ' the same list without sharing the collection.
        ReDim st(s.ValueTagSeç.Items.Count - 1)
        s.ValueTagSeç.Items.CopyTo(st, 0)
        TagDialog.ComboBox1.Items.Clear()
        TagDialog.ComboBox1.Items.AddRange(st)
        ' Preselects the current tag so that an unchanged confirmation keeps it.
        TagDialog.ComboBox1.SelectedItem = ValueTag.Text

        If TagDialog.ShowDialog() = DialogResult.OK Then

            If s.obje.Name.ToString.StartsWith("Gauge") Then

                Dim i As Integer
                Dim gaughTag As String
                Dim gaughTags() As String

                gaughTag = s.DataGridView1.Rows(s.obje_satır).Cells(20).Value
                gaughTags = Strings.Split(gaughTag, Chr(2))
                ' The list must have the selected slot plus a trailing empty element. For example,
                ' "T0"+Chr(2) splits into two parts; with index 2 it is grown to four, so slot 2
                ' exists.
                If gaughTags.Length < ValueGaugeControl.SelectedIndex + 2 Then ReDim Preserve gaughTags(ValueGaugeControl.SelectedIndex + 1)
                gaughTags(ValueGaugeControl.SelectedIndex) = TagDialog.ComboBox1.Text
                ' Cell 20 is rebuilt from empty, with every element except the last followed by
                ' Chr(2). Continuing the example, slot 2 set to X gives T0, empty, X, each
                ' Chr(2)-terminated.
                s.DataGridView1.Rows(s.obje_satır).Cells(20).Value = "" 'Item_Tag;
                For i = 0 To gaughTags.Length - 2
                    s.DataGridView1.Rows(s.obje_satır).Cells(20).Value &= gaughTags(i) + Chr(2)
                Next
            Else
                ' Non-gauge objects have one tag, so the chosen text replaces the cell outright.
                s.DataGridView1.Rows(s.obje_satır).Cells(20).Value = TagDialog.ComboBox1.Text
            End If

            ValueTag.Text = TagDialog.ComboBox1.Text

        End If

    End Sub

    ''' <summary>
    ''' Pressing Enter in the max box runs the Screen's own max validation on the typed text. The
    ''' result is kept unless the Screen colors its box Salmon, in which case the previous max is
    ''' restored.
    ''' </summary>
    Private Sub ValueMax_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ValueMax.KeyDown
        On Error Resume Next

        Dim s As Screen
        Dim asTxt As String

        If e.KeyCode = Windows.Forms.Keys.Enter Then
            s = ActiveMdiChild
            ' Saved before overwriting so the old value can be put back on rejection.
            asTxt = s.MaxValueSeç.Text
            s.MaxValueSeç.Text = ValueMax.Text
            ' Called directly so the Screen's validation and storage run exactly as if the user
            ' had pressed Enter in its own box.
            s.MaxValueSec_KeyDown(s.MaxValueSeç, e)
            If s.MaxValueSeç.BackColor <> Color.Salmon Then
                ValueMax.Text = s.MaxValueSeç.Text
            Else
                ValueMax.Text = asTxt
            End If
            ' The Screen's min is refreshed too, since its max handler may also have changed the
            ' Screen's min box.
            ValueMin.Text = s.MinValueSeç.Text
        End If

    End Sub

    ''' <summary>
    ''' Same as the Enter path but fires when focus leaves. A Return key event is built for it;
    ''' Keys.Return and Keys.Enter are the same value, so the Screen's Enter check passes.
    ''' </summary>
    Private Sub ValueMax_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValueMax.Validated
        On Error Resume Next

        Dim s As Screen
        Dim asTxt As String

        s = ActiveMdiChild
        asTxt = s.MaxValueSeç.Text
        s.MaxValueSeç.Text = ValueMax.Text
        Dim X As New KeyEventArgs(Windows.Forms.Keys.Return)
        s.MaxValueSec_KeyDown(s.MaxValueSeç, X)
        If s.MaxValueSeç.BackColor <> Color.Salmon Then
            ValueMax.Text = s.MaxValueSeç.Text
        Else
            ValueMax.Text = asTxt
        End If
        ValueMin.Text = s.MinValueSeç.Text

    End Sub

    ''' <summary>
    ''' The min counterpart of ValueMax_KeyDown. It restores the old min when the Screen marks its
    ''' box Salmon, and refreshes max afterwards.
    ''' </summary>
    Private Sub ValueMin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ValueMin.KeyDown
        On Error Resume Next

        Dim s As Screen
        Dim asTxt As String

        If e.KeyCode = Windows.Forms.Keys.Enter Then
            s = ActiveMdiChild
            asTxt = s.MinValueSeç.Text
            s.MinValueSeç.Text = ValueMin.Text
            s.MinValueSec_KeyDown(s.MinValueSeç, e)

            If s.MinValueSeç.BackColor <> Color.Salmon Then
                ValueMin.Text = s.MinValueSeç.Text
            Else
                ValueMin.Text = asTxt
            End If
            ValueMax.Text = s.MaxValueSeç.Text
        End If

    End Sub

    ''' <summary>
    ''' Runs the min check on focus loss through a synthesized Return key, as ValueMax_Validated
    ''' does.
    ''' </summary>
    Private Sub ValueMin_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValueMin.Validated
        On Error Resume Next

        Dim s As Screen
        Dim asTxt As String

        s = ActiveMdiChild
        asTxt = s.MinValueSeç.Text
        s.MinValueSeç.Text = ValueMin.Text
        Dim X As New KeyEventArgs(Windows.Forms.Keys.Return)
        s.MinValueSec_KeyDown(s.MinValueSeç, X)

        If s.MinValueSeç.BackColor <> Color.Salmon Then
            ValueMin.Text = s.MinValueSeç.Text
        Else
            ValueMin.Text = asTxt
        End If
        ValueMax.Text = s.MaxValueSeç.Text

    End Sub

    ''' <summary>
    ''' Forwards the chosen decimal-place item to the Screen's selector. That selector's items are
    ''' assumed to match this combo's items.
    ''' </summary>
    Private Sub ValueDecPlace_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValueDecPlace.DropDownClosed
        On Error Resume Next
        Dim s As Screen

        s = ActiveMdiChild
        s.DecimalPlaceSeç.SelectedItem = ValueDecPlace.SelectedItem

    End Sub

    Private Sub ValueThousandCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValueThousandCheck.CheckedChanged
        On Error Resume Next

        Dim s As Screen

        s = ActiveMdiChild
        ' The Screen's selector holds "True"/"False" text, so the Boolean is passed as a string.
        ' ValueGetir also triggers this when it changes Checked programmatically.
        s.ThousandSeparatorSec.SelectedItem = ValueThousandCheck.Checked.ToString

    End Sub

    ''' <summary>
    ''' The step box doubles as the unit box. For a Numeric, it goes through the Screen's step
    ''' validation with Salmon rollback. For other types, the text is passed to the Screen's unit
    ''' field with no rollback.
    ''' </summary>
    Private Sub ValIncDecStep_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ValIncDecStep.KeyDown
        On Error Resume Next

        Dim s As Screen
        Dim asTxt As String

        If e.KeyCode = Windows.Forms.Keys.Enter Then
            s = ActiveMdiChild
            If s.obje.name.ToString.StartsWith("Numeri") Then

                asTxt = s.IncDecStepSeç.Text
                s.IncDecStepSeç.Text = ValIncDecStep.Text
                s.IncDecStepSec_KeyDown(s.IncDecStepSeç, e)
                If s.IncDecStepSeç.BackColor <> Color.Salmon Then
                    ValIncDecStep.Text = s.IncDecStepSeç.Text
                Else
                    ValIncDecStep.Text = asTxt
                End If

            Else
                s.UnitSeç.Text = ValIncDecStep.Text
                s.UnitSeç_KeyDown(s.UnitSeç, e)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Focus-loss version of ValIncDecStep_KeyDown, using a synthesized Return key for both
    ''' branches.
    ''' </summary>
    Private Sub ValIncDecStep_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValIncDecStep.Validated
        On Error Resume Next

        Dim s As Screen
        Dim asTxt As String

        s = ActiveMdiChild
        If s.obje.name.ToString.StartsWith("Numeri") Then

            asTxt = s.IncDecStepSeç.Text
            s.IncDecStepSeç.Text = ValIncDecStep.Text
            Dim X As New KeyEventArgs(Windows.Forms.Keys.Return)
            s.IncDecStepSec_KeyDown(s.IncDecStepSeç, X)
            If s.IncDecStepSeç.BackColor <> Color.Salmon Then
                ValIncDecStep.Text = s.IncDecStepSeç.Text
            Else
                ValIncDecStep.Text = asTxt
            End If

        Else
            s.UnitSeç.Text = ValIncDecStep.Text
            Dim X As New KeyEventArgs(Windows.Forms.Keys.Return)
            s.UnitSeç_KeyDown(s.UnitSeç, X)
        End If

    End Sub

    ''' <summary>
    ''' Enter commits the small change through the Screen's handler. The old value is restored if
    ''' the Screen's box turns Salmon.
    ''' </summary>
    Private Sub ValueSmallChange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ValueSmallChange.KeyDown
        On Error Resume Next

        Dim s As Screen
        Dim asTxt As String

        If e.KeyCode = Windows.Forms.Keys.Enter Then
            s = ActiveMdiChild
            asTxt = s.SmallChangeSeç.Text
            s.SmallChangeSeç.Text = ValueSmallChange.Text
            s.SmallChangeSec_KeyDown(s.SmallChangeSeç, e)
            If s.SmallChangeSeç.BackColor <> Color.Salmon Then
                ValueSmallChange.Text = s.SmallChangeSeç.Text
            Else
                ValueSmallChange.Text = asTxt
            End If

        End If

    End Sub

    ''' <summary>
    ''' Commits the small change when focus leaves, using the same Salmon rollback.
    ''' </summary>
    Private Sub ValueSmallChange_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValueSmallChange.Validated
        On Error Resume Next

        Dim s As Screen
        Dim asTxt As String

        s = ActiveMdiChild
        asTxt = s.SmallChangeSeç.Text
        s.SmallChangeSeç.Text = ValueSmallChange.Text
        Dim X As New KeyEventArgs(Windows.Forms.Keys.Return)
        s.SmallChangeSec_KeyDown(s.SmallChangeSeç, X)
        If s.SmallChangeSeç.BackColor <> Color.Salmon Then
            ValueSmallChange.Text = s.SmallChangeSeç.Text
        Else
            ValueSmallChange.Text = asTxt
        End If

    End Sub

    ''' <summary>
    ''' Enter commits the large change through the Screen's handler, with the same Salmon rollback.
    ''' </summary>
    Private Sub ValueLargeChange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ValueLargeChange.KeyDown
        On Error Resume Next

        Dim s As Screen
        Dim asTxt As String

        If e.KeyCode = Windows.Forms.Keys.Enter Then
            s = ActiveMdiChild
            asTxt = s.LargeChangeSeç.Text
            s.LargeChangeSeç.Text = ValueLargeChange.Text
            s.LargeChangeSec_KeyDown(s.LargeChangeSeç, e)
            If s.LargeChangeSeç.BackColor <> Color.Salmon Then
                ValueLargeChange.Text = s.LargeChangeSeç.Text
            Else
                ValueLargeChange.Text = asTxt
            End If

        End If

    End Sub

    ''' <summary>
    ''' Commits the large change when focus leaves, using the same Salmon rollback.
    ''' </summary>
    Private Sub ValueLargeChange_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValueLargeChange.Validated
        On Error Resume Next


        Dim s As Screen
        Dim asTxt As String

        s = ActiveMdiChild
        asTxt = s.LargeChangeSeç.Text
        s.LargeChangeSeç.Text = ValueLargeChange.Text
        Dim X As New KeyEventArgs(Windows.Forms.Keys.Return)
        s.LargeChangeSec_KeyDown(s.LargeChangeSeç, X)
        If s.LargeChangeSeç.BackColor <> Color.Salmon Then
            ValueLargeChange.Text = s.LargeChangeSeç.Text
        Else
            ValueLargeChange.Text = asTxt
        End If

    End Sub

    ''' <summary>
    ''' After the Screen's wizard runs, the Screen reselects the object and the panel is rebuilt
    ''' from the possibly rewritten row.
    ''' </summary>
    Private Sub ValueGaugeWizard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValueGaugeWizard.Click
        On Error Resume Next

        Dim s As Screen

        s = ActiveMdiChild
        s.WizardSeç.PerformClick()
        s.obje_getir()
        ValueGetir(s)

    End Sub


    ''' <summary>
    ''' Fills the Chart Style panel. Cell 3 equal to "1" selects style 1; any other value selects
    ''' style 0 and reads connection settings from cell 2.
    ''' </summary>
    Sub ChartStyleGetir(ByVal s As Screen)
        On Error Resume Next

        Dim chartParam() As String

        ChartStyleGroupBox.Visible = True

        If s.DataGridView1.Rows(s.obje_satır).Cells(3).Value = "1" Then
            ChartStyleType.SelectedIndex = 1
        Else
            ChartStyleType.SelectedIndex = 0
            ' Cell 2 holds Chr(2)-separated fields: connection kind, server, database, user,
            ' password, table.
            chartParam = Split(s.DataGridView1.Rows(s.obje_satır).Cells(2).Value, Microsoft.VisualBasic.Chr(2))

            ' With fewer than six fields, only the connection kind is reset. The text boxes keep
            ' whatever the previously shown chart left in them.
            If chartParam.Length < 6 Then
                ChartStyleConType.SelectedIndex = 0
            Else
                ChartStyleSrvAddress.Text = chartParam(1)
                ChartStyleDBaseName.Text = chartParam(2)
                ChartStyleUserName.Text = chartParam(3)
                ChartStylePassword.Text = chartParam(4)
                If chartParam(5) <> "" Then
                    ChartStyleTableName.Text = chartParam(5)
                Else
                    ' An empty table field shows "Table1" as the default.
                    ChartStyleTableName.Text = "Table1"
                End If
                ' Only the exact text "Local" gives connection index 0; anything else selects
                ' index 1.
                If chartParam(0) = "Local" Then
                    ChartStyleConType.SelectedIndex = 0
                Else
                    ChartStyleConType.SelectedIndex = 1
                End If
            End If

        End If

        ' Visibility is applied after both indices are set, because it reads them.
        ChartStyleVisible()

        If Panel3.Height = 0 Then ObjectPropertiesVisible()

    End Sub

    ''' <summary>
    ''' Shows the connection controls according to the two chart combos. Style index 1 hides all of
    ''' them. Style 0 always shows the connection kind, and shows the server fields only when
    ''' connection index 1 is selected.
    ''' </summary>
    Sub ChartStyleVisible()
        On Error Resume Next

        If ChartStyleType.SelectedIndex = 1 Then
            ChartStyleConType.Visible = False
            Label69.Visible = False
            ChartStyleSrvAddress.Visible = False
            Label72.Visible = False
            ChartStyleDBaseName.Visible = False
            Label71.Visible = False
            ChartStyleUserName.Visible = False
            Label70.Visible = False
            ChartStylePassword.Visible = False
            Label74.Visible = False
            ChartStyleTableName.Visible = False
            Label73.Visible = False
            ChartStyleTestCon.Visible = False
        Else
            ChartStyleConType.Visible = True
            Label69.Visible = True
            If ChartStyleConType.SelectedIndex = 0 Then
                ChartStyleSrvAddress.Visible = False
                Label72.Visible = False
                ChartStyleDBaseName.Visible = False
                Label71.Visible = False
                ChartStyleUserName.Visible = False
                Label70.Visible = False
                ChartStylePassword.Visible = False
                Label74.Visible = False
                ChartStyleTableName.Visible = False
                Label73.Visible = False
                ChartStyleTestCon.Visible = False
            Else
                ChartStyleSrvAddress.Visible = True
                Label72.Visible = True
                ChartStyleDBaseName.Visible = True
                Label71.Visible = True
                ChartStyleUserName.Visible = True
                Label70.Visible = True
                ChartStylePassword.Visible = True
                Label74.Visible = True
                ChartStyleTableName.Visible = True
                Label73.Visible = True
                ChartStyleTestCon.Visible = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Pushes the style choice to the Screen, then shows the Screen's resulting selection so that
    ''' both stay in agreement.
    ''' </summary>
    Private Sub ChartStyleType_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartStyleType.DropDownClosed
        On Error Resume Next

        Dim s As Screen

        s = ActiveMdiChild
        s.StyleSeç.SelectedItem = ChartStyleType.SelectedItem
        ChartStyleType.Text = s.StyleSeç.SelectedItem
        ChartStyleVisible()

    End Sub

    ''' <summary>
    ''' Setting SelectedItem in code does not raise DropDownClosed, so the Screen's handler is
    ''' called explicitly to apply the connection change.
    ''' </summary>
    Private Sub ChartStyleConType_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartStyleConType.DropDownClosed
        On Error Resume Next

        Dim s As Screen

        s = ActiveMdiChild
        s.MasterSlaveSeç.SelectedItem = ChartStyleConType.SelectedItem
        s.MasterSlaveSeç_DropDownClosed(s.MasterSlaveSeç, e)
        ChartStyleConType.Text = s.MasterSlaveSeç.SelectedItem
        ChartStyleVisible()

    End Sub

    ''' <summary>
    ''' Enter passes the server address to the Screen's handler, then shows what the Screen kept.
    ''' Unlike the numeric fields, there is no Salmon rollback.
    ''' </summary>
    Private Sub ChartStyleSrvAddress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChartStyleSrvAddress.KeyDown
        On Error Resume Next

        Dim s As Screen

        If e.KeyCode = Windows.Forms.Keys.Enter Then
            s = ActiveMdiChild
            s.ServerAddressSeç.Text = ChartStyleSrvAddress.Text
            s.ServerAddressSeç_KeyDown(s.ServerAddressSeç, e)
            ChartStyleSrvAddress.Text = s.ServerAddressSeç.Text
        End If

    End Sub

    ''' <summary>
    ''' Commits the server address on focus loss through a synthesized Return key.
    ''' </summary>
    Private Sub ChartStyleSrvAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartStyleSrvAddress.Validated
        On Error Resume Next

        Dim s As Screen

        s = ActiveMdiChild
        s.ServerAddressSeç.Text = ChartStyleSrvAddress.Text
        Dim X As New KeyEventArgs(Windows.Forms.Keys.Return)
        s.ServerAddressSeç_KeyDown(s.ServerAddressSeç, X)
        ChartStyleSrvAddress.Text = s.ServerAddressSeç.Text

    End Sub

    ''' <summary>
    ''' Enter passes the database name to the Screen's handler and shows the result back.
    ''' </summary>
    Private Sub ChartStyleDBaseName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChartStyleDBaseName.KeyDown
        On Error Resume Next

        Dim s As Screen

        If e.KeyCode = Windows.Forms.Keys.Enter Then
            s = ActiveMdiChild
            s.ServerDatabaseSeç.Text = ChartStyleDBaseName.Text
            s.ServerDatabaseSeç_KeyDown(s.ServerDatabaseSeç, e)
            ChartStyleDBaseName.Text = s.ServerDatabaseSeç.Text
        End If

    End Sub

    ''' <summary>
    ''' Commits the database name on focus loss through a synthesized Return key.
    ''' </summary>
    Private Sub ChartStyleDBaseName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartStyleDBaseName.Validated
        On Error Resume Next

        Dim s As Screen

        s = ActiveMdiChild
        s.ServerDatabaseSeç.Text = ChartStyleDBaseName.Text
        Dim X As New KeyEventArgs(Windows.Forms.Keys.Return)
        s.ServerDatabaseSeç_KeyDown(s.ServerDatabaseSeç, X)
        ChartStyleDBaseName.Text = s.ServerDatabaseSeç.Text

    End Sub

    ''' <summary>
    ''' Enter passes the user name to the Screen's handler and shows the result back.
    ''' </summary>
    Private Sub ChartStyleUserName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChartStyleUserName.KeyDown
        On Error Resume Next

        Dim s As Screen

        If e.KeyCode = Windows.Forms.Keys.Enter Then
            s = ActiveMdiChild
            s.UserNameSeç.Text = ChartStyleUserName.Text
            s.UserNameSeç_KeyDown(s.UserNameSeç, e)
            ChartStyleUserName.Text = s.UserNameSeç.Text
        End If

    End Sub

    ''' <summary>
    ''' Commits the user name on focus loss through a synthesized Return key.
    ''' </summary>
    Private Sub ChartStyleUserName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartStyleUserName.Validated
        On Error Resume Next

        Dim s As Screen

        s = ActiveMdiChild
        s.UserNameSeç.Text = ChartStyleUserName.Text
        Dim X As New KeyEventArgs(Windows.Forms.Keys.Return)
        s.UserNameSeç_KeyDown(s.UserNameSeç, X)
        ChartStyleUserName.Text = s.UserNameSeç.Text

    End Sub

    ''' <summary>
    ''' Enter passes the password to the Screen's handler and shows the result back.
    ''' </summary>
    Private Sub ChartStylePassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChartStylePassword.KeyDown
        On Error Resume Next

        Dim s As Screen

        If e.KeyCode = Windows.Forms.Keys.Enter Then
            s = ActiveMdiChild
            s.PasswordSeç.Text = ChartStylePassword.Text
            s.PasswordSeç_KeyDown(s.PasswordSeç, e)
            ChartStylePassword.Text = s.PasswordSeç.Text
        End If
    End Sub
    ''' <summary>
    ''' Commits the password on focus loss through a synthesized Return key.
    ''' </summary>
    Private Sub ChartStylePassword_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartStylePassword.Validated
        On Error Resume Next

        Dim s As Screen

        s = ActiveMdiChild
        s.PasswordSeç.Text = ChartStylePassword.Text
        Dim X As New KeyEventArgs(Windows.Forms.Keys.Return)
        s.PasswordSeç_KeyDown(s.PasswordSeç, X)
        ChartStylePassword.Text = s.PasswordSeç.Text

    End Sub

    ''' <summary>
    ''' Enter passes the table name to the Screen's handler and shows the result back.
    ''' </summary>
    Private Sub ChartStyleTableName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChartStyleTableName.KeyDown
        On Error Resume Next

        Dim s As Screen

        If e.KeyCode = Windows.Forms.Keys.Enter Then
            s = ActiveMdiChild
            s.TableNameSec.Text = ChartStyleTableName.Text
            s.TableNameSec_KeyDown(s.TableNameSec, e)
            ChartStyleTableName.Text = s.TableNameSec.Text
        End If

    End Sub

    ''' <summary>
    ''' Commits the table name on focus loss through a synthesized Return key.
    ''' </summary>
    Private Sub ChartStyleTableName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartStyleTableName.Validated
        On Error Resume Next

        Dim s As Screen

        s = ActiveMdiChild
        s.TableNameSec.Text = ChartStyleTableName.Text
        Dim X As New KeyEventArgs(Windows.Forms.Keys.Return)
        s.TableNameSec_KeyDown(s.TableNameSec, X)
        ChartStyleTableName.Text = s.TableNameSec.Text

    End Sub

    ''' <summary>
    ''' Runs the Screen's connection test with its own button as the sender, so it uses the settings
    ''' already pushed to the Screen.
    ''' </summary>
    Private Sub ChartStyleTestCon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartStyleTestCon.Click
        On Error Resume Next

        Dim s As Screen

        s = ActiveMdiChild
        s.TestConnection_Click(s.TestConnection, e)

    End Sub

    ''' <summary>
    ''' Runs the Screen's wizard, has the Screen reselect the object, and then refreshes the panel
    ''' through ChartValueGetir.
    ''' </summary>
    Private Sub ChartStyleWizard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartStyleWizard.Click
        On Error Resume Next

        Dim s As Screen

        s = ActiveMdiChild
        s.WizardSeç.PerformClick()
        s.obje_getir()
        ChartValueGetir(s)

    End Sub

End Class
