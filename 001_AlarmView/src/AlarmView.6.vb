' Merges alarm snapshots from a background worker into DataGridView1 and styles each row by its
' alarm state. The completion handler keeps LastValue as a key list parallel to the grid: the key
' at index i (element 11 of a row's values) belongs to grid row i, so every insert and removal is
' applied to both at the same index. After each merge, and on a vertical scroll or resize, column
' 12 of the on-screen rows is stamped with the current time, with GetDisplayedRowsEndIndex giving
' the last such row. CellFormatting then sets fonts, colours and tooltips for columns 0 to 9 from
' the values in columns 0, 5, 6 and 10.
Imports System.Drawing.Text.TextRenderingHint
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports System.Security.Cryptography
Imports System.Resources
Imports OfficeOpenXml
Imports System.Net.Mail

Partial Public Class AlarmView
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs when the background fetch ends and reconciles its result with the rows already shown,
    ''' so that existing rows are updated in place rather than rebuilt.
    ''' </summary>
    Private Sub GetAlarmBackWork_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles GetAlarmBackWork.RunWorkerCompleted
        ' Any statement that raises an error is skipped and execution continues with the next one,
        ' so this handler never raises out to the worker.
        On Error Resume Next
        ' On cancellation the result is never read: grid and key list are emptied together to stay
        ' parallel, and the alarm list is requested again.
        If e.Cancelled Then
            DataGridView1.Rows.Clear()
            LastValue.Clear()
            LastValue.TrimToSize()
            RefreshListOfAlarm()
            Exit Sub
        End If
        ' The result is read as two items: index 0 is a list of row value arrays, each needing at
        ' least twelve elements with element 11 as the row key, and index 1 is the list of keys
        ' that are still current.
        Dim AllValue As ArrayList = e.Result(0)
        Dim Acknowledgesource As ArrayList = e.Result(1)
        Dim RowLoop As Integer
        Dim Value As Object()
        ' An empty key list clears the view whatever AllValue holds.
        If Acknowledgesource.Count = 0 Then
            DataGridView1.Rows.Clear()
            LastValue.Clear()
            LastValue.TrimToSize()
        Else
            ' First fill: each row goes in at index 0, so the last item ends up on top; for
            ' example A, B, C arrive and the grid reads C, B, A, with LastValue in the same order.
            ' With Web set, only rows whose element 5 is empty are shown.
            If DataGridView1.RowCount = 0 Then
                For RowLoop = 0 To AllValue.Count - 1
                    Value = AllValue.Item(RowLoop)
                    If Web = False Or Value(5).ToString = "" Then
                        DataGridView1.Rows.Insert(0, Value)
                        LastValue.Insert(0, Value(11))
                    End If
                Next
            Else
                Dim Alarmremove As New ArrayList
                Dim ListIndex As Integer
                ' Without Web every row is kept: unknown keys are added on top and known keys are
                ' updated in place.
                If Web = False Then
                    For RowLoop = 0 To AllValue.Count - 1
                        Value = AllValue.Item(RowLoop)
                        ' Because LastValue mirrors the grid, the key's index in LastValue is also
                        ' its grid row index.
                        ListIndex = LastValue.IndexOf(Value(11))
                        If ListIndex = -1 Then
                            DataGridView1.Rows.Insert(0, Value)
                            LastValue.Insert(0, Value(11))
                        Else
                            ' Only columns 5, 6, 9 and 10 are refreshed on an existing row; the
                            ' other columns keep the values from when the row was inserted.
                            DataGridView1.Rows(ListIndex).Cells(5).Value = Value(5)
                            DataGridView1.Rows(ListIndex).Cells(6).Value = Value(6)
                            DataGridView1.Rows(ListIndex).Cells(9).Value = Value(9)
                            DataGridView1.Rows(ListIndex).Cells(10).Value = Value(10)
                        End If
                    Next
                Else
                    ' With Web set, a row is shown only while its element 5 is empty; a shown row
                    ' whose element 5 becomes non-empty is collected for removal instead of
                    ' updated.
                    For RowLoop = 0 To AllValue.Count - 1
                        Value = AllValue.Item(RowLoop)
                        ListIndex = LastValue.IndexOf(Value(11))
                        If ListIndex = -1 Then
                            If Value(5).ToString = "" Then
                                DataGridView1.Rows.Insert(0, Value)
                                LastValue.Insert(0, Value(11))
                            End If
                        Else
                            If Value(5).ToString = "" Then
                                DataGridView1.Rows(ListIndex).Cells(6).Value = Value(6)
                                DataGridView1.Rows(ListIndex).Cells(9).Value = Value(9)
                                DataGridView1.Rows(ListIndex).Cells(10).Value = Value(10)
                            Else
                                ' Removal waits until the loop ends so that row indices do not
                                ' shift while other keys are still being looked up.
                                Alarmremove.Add(Value(11))
                            End If
                        End If
                    Next
                End If

                Dim LoopListIndex As Integer
                ' Keys are removed from the last collected to the first, each at its current index.
                For RowLoop = 0 To Alarmremove.Count - 1
                    ' The index is looked up again on each pass because every earlier removal
                    ' shifts the rows below it up by one.
                    LoopListIndex = LastValue.IndexOf(Alarmremove.Item(Alarmremove.Count - (RowLoop + 1)))
                    DataGridView1.Rows.RemoveAt(LoopListIndex)
                    LastValue.RemoveAt(LoopListIndex)
                Next

                ' Second pass: any shown row whose key is no longer in the current key list is
                ' dropped.
                Dim RemovedItems As New ArrayList
                For RowLoop = 0 To LastValue.Count - 1
                    If Acknowledgesource.IndexOf(LastValue.Item(RowLoop)) = -1 Then
                        ' Indices are collected in ascending order, while LastValue and the grid
                        ' are still in step.
                        RemovedItems.Add(RowLoop)
                    End If
                Next
                ' Removing from the highest index down keeps the lower ones valid: for indices 2
                ' and 5, row 5 goes first and row 2 is still at 2, whereas removing 2 first would
                ' move the old row 5 to 4.
                For RowLoop = 0 To RemovedItems.Count - 1
                    LoopListIndex = RemovedItems.Item(RemovedItems.Count - (RowLoop + 1))
                    DataGridView1.Rows.RemoveAt(LoopListIndex)
                    LastValue.RemoveAt(LoopListIndex)
                Next
                ' Capacity is trimmed only when something was actually removed.
                If Alarmremove.Count + RemovedItems.Count > 0 Then
                    LastValue.TrimToSize()
                End If

                RemovedItems.Clear()
                RemovedItems.TrimToSize()
                Alarmremove.Clear()
                Alarmremove.TrimToSize()
            End If
        End If
        ' The input lists are emptied once they have been merged.
        AllValue.Clear()
        AllValue.TrimToSize()
        Acknowledgesource.Clear()
        Acknowledgesource.TrimToSize()

        Dim rowloop1, startrow, endrow As Integer
        ' The loop writes the current time into column 12 of each visible row, so those rows are
        ' formatted again.
        startrow = DataGridView1.FirstDisplayedScrollingRowIndex
        ' FirstDisplayedScrollingRowIndex is -1 when no row is displayed, and then no row is
        ' stamped.
        If startrow > -1 Then
            endrow = GetDisplayedRowsEndIndex()
            For rowloop1 = startrow To endrow
                DataGridView1.Rows(rowloop1).Cells(12).Value = Now
            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns the index of the last row that is at least partly on screen, or -1 if none is
    ''' displayed. It adds row heights from the first displayed row and stops at the row that pushes
    ''' the sum past the grid height. For example, with rows 22 high and a grid 100 high, the sums
    ''' run 22, 44, 66, 88, 110, so the fifth row counted is returned. If the rows run out first,
    ''' the last row index is returned.
    ''' </summary>
    Public Function GetDisplayedRowsEndIndex()
        If DataGridView1.FirstDisplayedScrollingRowIndex = -1 Then Return -1
        Dim Loop1, SumOfcellheight As Integer
        For Loop1 = DataGridView1.FirstDisplayedScrollingRowIndex To DataGridView1.RowCount - 1
            SumOfcellheight += DataGridView1.Rows(Loop1).Height
            If SumOfcellheight > DataGridView1.Height Then Return Loop1
        Next
        Return DataGridView1.RowCount - 1
    End Function

    ''' <summary>
    ''' Stamps column 12 of the rows now on screen, so rows that scroll into view are refreshed by
    ''' the same path as after a merge.
    ''' </summary>
    Private Sub DataGridView1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DataGridView1.Scroll
        If DataGridView1.FirstDisplayedScrollingRowIndex = -1 Then Exit Sub
        ' A horizontal scroll leaves the set of visible rows unchanged, so nothing needs stamping.
        If e.ScrollOrientation = System.Windows.Forms.ScrollOrientation.HorizontalScroll Then Exit Sub
        Dim rowloop1, startrow, endrow As Integer
        startrow = DataGridView1.FirstDisplayedScrollingRowIndex
        endrow = GetDisplayedRowsEndIndex()
        For rowloop1 = startrow To endrow
            DataGridView1.Rows(rowloop1).Cells(12).Value = Now
        Next
    End Sub

    ''' <summary>
    ''' A resize can bring more rows into view; they are stamped the same way as on a scroll.
    ''' </summary>
    Private Sub DataGridView1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SizeChanged
        If DataGridView1.FirstDisplayedScrollingRowIndex = -1 Then Exit Sub
        Dim rowloop1, startrow, endrow As Integer
        startrow = DataGridView1.FirstDisplayedScrollingRowIndex
        endrow = GetDisplayedRowsEndIndex()
        For rowloop1 = startrow To endrow
            DataGridView1.Rows(rowloop1).Cells(12).Value = Now
        Next
    End Sub

    ''' <summary>
    ''' Styles columns 0 to 9 of the row being formatted and sets their tooltip. Each kind of style
    ''' is compared on cell 0 before anything is assigned, so a row that already has the wanted
    ''' style is left untouched.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting

        Dim RowTipText As String
        ' Fonts are switched only while Active is disabled: a row with an empty column 5 gets
        ' Label2's font, otherwise Label1's.
        If Active.Enabled = False Then
            If DataGridView1.Rows(e.RowIndex).Cells(5).Value.ToString = "" Then
                ' The check is made against the font in the style being formatted, so all ten
                ' cells are assigned only when it differs.
                If Not Object.Equals(e.CellStyle.Font, Label2.Font) Then
                    With DataGridView1.Rows(e.RowIndex)
                        .Cells(0).Style.Font = Label2.Font
                        .Cells(1).Style.Font = Label2.Font
                        .Cells(2).Style.Font = Label2.Font
                        .Cells(3).Style.Font = Label2.Font
                        .Cells(4).Style.Font = Label2.Font
                        .Cells(5).Style.Font = Label2.Font
                        .Cells(6).Style.Font = Label2.Font
                        .Cells(7).Style.Font = Label2.Font
                        .Cells(8).Style.Font = Label2.Font
                        .Cells(9).Style.Font = Label2.Font
                    End With
                End If
            Else
                If Not Object.Equals(e.CellStyle.Font, Label1.Font) Then
                    With DataGridView1.Rows(e.RowIndex)
                        .Cells(0).Style.Font = Label1.Font
                        .Cells(1).Style.Font = Label1.Font
                        .Cells(2).Style.Font = Label1.Font
                        .Cells(3).Style.Font = Label1.Font
                        .Cells(4).Style.Font = Label1.Font
                        .Cells(5).Style.Font = Label1.Font
                        .Cells(6).Style.Font = Label1.Font
                        .Cells(7).Style.Font = Label1.Font
                        .Cells(8).Style.Font = Label1.Font
                        .Cells(9).Style.Font = Label1.Font
                    End With
                End If
            End If
        End If
        ' Column 0 holds an index into the colour and help-text lists; an index at or past the end
        ' of AlarmFColor ends the handler before both colours and tooltip.
        If AlarmFColor.Count <= DataGridView1.Rows(e.RowIndex).Cells(0).Value Then Exit Sub
        ' Colour state from columns 5 and 6: both empty uses the Alarm colours, column 6 empty
        ' with column 5 filled uses the Normal colours, and any row with column 6 filled uses the
        ' Ack colours.
        If DataGridView1.Rows(e.RowIndex).Cells(6).Value.ToString = "" And DataGridView1.Rows(e.RowIndex).Cells(5).Value.ToString = "" Then
            ' Only cell 0 is compared, because cells 0 to 9 are always given the same colour
            ' together in this handler.
            If DataGridView1.Rows(e.RowIndex).Cells(0).Style.ForeColor <> AlarmFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value) Then
                With DataGridView1.Rows(e.RowIndex)
                    .Cells(0).Style.ForeColor = AlarmFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    .Cells(1).Style.ForeColor = AlarmFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    .Cells(2).Style.ForeColor = AlarmFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    .Cells(3).Style.ForeColor = AlarmFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    .Cells(4).Style.ForeColor = AlarmFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    .Cells(5).Style.ForeColor = AlarmFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    .Cells(6).Style.ForeColor = AlarmFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    .Cells(7).Style.ForeColor = AlarmFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    .Cells(8).Style.ForeColor = AlarmFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    .Cells(9).Style.ForeColor = AlarmFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                End With
            End If
            If DataGridView1.Rows(e.RowIndex).Cells(0).Style.BackColor <> AlarmBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value) Then
                With DataGridView1.Rows(e.RowIndex)
                    .Cells(0).Style.BackColor = AlarmBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    .Cells(1).Style.BackColor = AlarmBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    .Cells(2).Style.BackColor = AlarmBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    .Cells(3).Style.BackColor = AlarmBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    .Cells(4).Style.BackColor = AlarmBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    .Cells(5).Style.BackColor = AlarmBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    .Cells(6).Style.BackColor = AlarmBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    .Cells(7).Style.BackColor = AlarmBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    .Cells(8).Style.BackColor = AlarmBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    .Cells(9).Style.BackColor = AlarmBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                End With
            End If
        Else
            ' Column 6 is empty here and column 5 is filled, which selects the Normal colour
            ' lists.
            If DataGridView1.Rows(e.RowIndex).Cells(6).Value.ToString = "" And DataGridView1.Rows(e.RowIndex).Cells(5).Value.ToString <> "" Then
                If DataGridView1.Rows(e.RowIndex).Cells(0).Style.ForeColor <> NormalFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value) Then
                    With DataGridView1.Rows(e.RowIndex)
                        .Cells(0).Style.ForeColor = NormalFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(1).Style.ForeColor = NormalFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(2).Style.ForeColor = NormalFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(3).Style.ForeColor = NormalFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(4).Style.ForeColor = NormalFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(5).Style.ForeColor = NormalFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(6).Style.ForeColor = NormalFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(7).Style.ForeColor = NormalFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(8).Style.ForeColor = NormalFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(9).Style.ForeColor = NormalFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    End With
                End If
                If DataGridView1.Rows(e.RowIndex).Cells(0).Style.BackColor <> NormalBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value) Then
                    With DataGridView1.Rows(e.RowIndex)
                        .Cells(0).Style.BackColor = NormalBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(1).Style.BackColor = NormalBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(2).Style.BackColor = NormalBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(3).Style.BackColor = NormalBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(4).Style.BackColor = NormalBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(5).Style.BackColor = NormalBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(6).Style.BackColor = NormalBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(7).Style.BackColor = NormalBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(8).Style.BackColor = NormalBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(9).Style.BackColor = NormalBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    End With
                End If
            Else
                ' Reached for any row whose column 6 is not empty, whatever column 5 holds.
                If DataGridView1.Rows(e.RowIndex).Cells(0).Style.ForeColor <> AckFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value) Then
                    With DataGridView1.Rows(e.RowIndex)
                        .Cells(0).Style.ForeColor = AckFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(1).Style.ForeColor = AckFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(2).Style.ForeColor = AckFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(3).Style.ForeColor = AckFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(4).Style.ForeColor = AckFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(5).Style.ForeColor = AckFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(6).Style.ForeColor = AckFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(7).Style.ForeColor = AckFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(8).Style.ForeColor = AckFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(9).Style.ForeColor = AckFColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    End With
                End If
                If DataGridView1.Rows(e.RowIndex).Cells(0).Style.BackColor <> AckBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value) Then
                    With DataGridView1.Rows(e.RowIndex)
                        .Cells(0).Style.BackColor = AckBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(1).Style.BackColor = AckBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(2).Style.BackColor = AckBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(3).Style.BackColor = AckBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(4).Style.BackColor = AckBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(5).Style.BackColor = AckBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(6).Style.BackColor = AckBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(7).Style.BackColor = AckBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(8).Style.BackColor = AckBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                        .Cells(9).Style.BackColor = AckBColor(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
                    End With
                End If
            End If
        End If
        ' The tooltip is the help text for the row's index; when column 10 has a value, a second
        ' line naming that acknowledgement source is added.
        If DataGridView1.Rows(e.RowIndex).Cells(10).Value.ToString <> "" Then
            RowTipText = AlarmHelpText(DataGridView1.Rows(e.RowIndex).Cells(0).Value) & vbCrLf & "Acknowledge from " & DataGridView1.Rows(e.RowIndex).Cells(10).Value & "."
        Else
            RowTipText = AlarmHelpText(DataGridView1.Rows(e.RowIndex).Cells(0).Value)
        End If
        ' The tooltip is rewritten on all ten cells only when cell 0's text differs from the new
        ' text.
        If DataGridView1.Rows(e.RowIndex).Cells(0).ToolTipText <> RowTipText Then
            With DataGridView1.Rows(e.RowIndex)
                .Cells(0).ToolTipText = RowTipText
                .Cells(1).ToolTipText = RowTipText
                .Cells(2).ToolTipText = RowTipText
                .Cells(3).ToolTipText = RowTipText
                .Cells(4).ToolTipText = RowTipText
                .Cells(5).ToolTipText = RowTipText
                .Cells(6).ToolTipText = RowTipText
                .Cells(7).ToolTipText = RowTipText
                .Cells(8).ToolTipText = RowTipText
                .Cells(9).ToolTipText = RowTipText
            End With

        End If
    End Sub

End Class
