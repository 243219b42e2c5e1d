' Edits a schedule grid on the ControlPanel form. A click in columns 0 to 4 opens a dialog for
' that column, fills it from the cell's text or Tag, and writes the result back into the cell's
' Value and Tag. Columns 0 and 1 hold compare settings, column 2 a time pattern, column 3 a date
' pattern, and column 4 a function list kept in Tag. The last grid row is treated as the entry
' row: clicking it adds a real row first, and copy or cut never includes it. Key presses start row
' copy, cut and paste, which move rows through the clipboard as delimited text under the
' "CopyRow_Schedule" format, including the Tags of columns 0, 1 and 4.
Imports DralaLio.MainModule
Imports DralaLio.UserControls
Imports DralaLio.Reports
Imports System.Management
Imports Ionic.Zip
Imports System.Security.Cryptography
Imports System.Math
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Linq
Imports Neodynamic.SDK.Barcode
Imports System.Collections.Generic
Imports WpfHlp
Imports System.Xml.Serialization
Imports System.Data.SqlClient
Imports DralaLio.Scada
Imports Fenvovo.ClientAce.OpcDaClient

Partial Public Class ControlPanel
    Inherits System.Windows.Forms.Form


    Private Sub ScheduleGrid_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles ScheduleGrid.CellMouseClick

        ' Any runtime error in this handler, such as a failed conversion while parsing a cell's
        ' text into a NumericUpDown, is passed over and execution resumes at the next statement.
        On Error Resume Next
        ' Clicks on the column header row (RowIndex -1) are ignored.
        If e.RowIndex < 0 Then Exit Sub


        Select Case e.ColumnIndex
            Case 0, 1
                ' Clicking the last row adds a row, then moves the current cell to the new row at
                ' RowCount - 2, because the last row stays at the bottom. The Tags of columns 0, 1
                ' and 4 start as "" so later reads, such as Tag.ToString in CopySchedule, find a
                ' string. The same block opens every column case.
                If ScheduleGrid.CurrentRow.Index = ScheduleGrid.RowCount - 1 Then
                    ScheduleGrid.Rows.Add()
                    ScheduleGrid.CurrentCell = ScheduleGrid.Rows(ScheduleGrid.RowCount - 2).Cells(e.ColumnIndex)
                    ScheduleGrid.CurrentRow.Cells(0).Tag = ""
                    ScheduleGrid.CurrentRow.Cells(1).Tag = ""
                    ScheduleGrid.CurrentRow.Cells(4).Tag = ""

                End If
                ' The dialog gets the visible text in ComboBox2 and the stored expression in
                ' ComStr, and hands both back when it closes.
                ScheduleTagDialog.ComboBox2.Text = ScheduleGrid.CurrentCell.Value
                ScheduleTagDialog.ComStr = ScheduleGrid.CurrentCell.Tag
                If e.ColumnIndex = 0 Then
                    ScheduleTagDialog.Text = "Enable Compare Dialog"
                Else
                    ScheduleTagDialog.Text = "Trigger Compare Dialog"
                End If

                If ScheduleTagDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Choosing "NotSet" clears both the text and the Tag of the cell instead of
                    ' storing the word.
                    If Not ScheduleTagDialog.ComboBox2.Text = "NotSet" Then
                        ScheduleGrid.CurrentCell.Value = ScheduleTagDialog.ComboBox2.Text

                        ScheduleGrid.CurrentCell.Tag = ScheduleTagDialog.ComStr
                    Else
                        ScheduleGrid.CurrentCell.Value = ""
                        ScheduleGrid.CurrentCell.Tag = ""
                    End If
                End If

            Case 2
                If ScheduleGrid.CurrentRow.Index = ScheduleGrid.RowCount - 1 Then
                    ScheduleGrid.Rows.Add()
                    ScheduleGrid.CurrentCell = ScheduleGrid.Rows(ScheduleGrid.RowCount - 2).Cells(e.ColumnIndex)
                    ScheduleGrid.CurrentRow.Cells(0).Tag = ""
                    ScheduleGrid.CurrentRow.Cells(1).Tag = ""
                    ScheduleGrid.CurrentRow.Cells(4).Tag = ""
                End If
                Dim str As String = ScheduleGrid.CurrentCell.Value

                ' Time text is "H:M:S", where "XX" stands for any hour, any hour and minute, or
                ' any time. The longest wildcard prefix must be tested first, because "XX:XX:XX"
                ' also starts with "XX:XX" and "XX". An empty cell selects RadioButton1, which
                ' clears the cell on OK.
                If str = "" Then
                    ScheduleTimeDialog.NumericUpDown1.Value = 00
                    ScheduleTimeDialog.NumericUpDown2.Value = 00
                    ScheduleTimeDialog.NumericUpDown3.Value = 00

                    ScheduleTimeDialog.NumericUpDown1.Enabled = False
                    ScheduleTimeDialog.NumericUpDown2.Enabled = False
                    ScheduleTimeDialog.NumericUpDown3.Enabled = False
                    ScheduleTimeDialog.RadioButton1.Checked = True

                ElseIf str.StartsWith("XX:XX:XX") Then
                    ScheduleTimeDialog.NumericUpDown1.Value = 00
                    ScheduleTimeDialog.NumericUpDown2.Value = 00
                    ScheduleTimeDialog.NumericUpDown3.Value = 00

                    ScheduleTimeDialog.NumericUpDown1.Enabled = False
                    ScheduleTimeDialog.NumericUpDown2.Enabled = False
                    ScheduleTimeDialog.NumericUpDown3.Enabled = False
                    ScheduleTimeDialog.RadioButton5.Checked = True

                ElseIf str.StartsWith("XX:XX") Then
                    ' For "XX:XX:30", Split gives {"XX","XX","30"}, so only the seconds field is
                    ' filled (30) and enabled.
                    Dim array() As String = Split(str, ":")
                    ScheduleTimeDialog.NumericUpDown1.Value = 00
                    ScheduleTimeDialog.NumericUpDown2.Value = 00
                    ScheduleTimeDialog.NumericUpDown3.Value = array(2)

                    ScheduleTimeDialog.NumericUpDown1.Enabled = False
                    ScheduleTimeDialog.NumericUpDown2.Enabled = False
                    ScheduleTimeDialog.NumericUpDown3.Enabled = True
                    ScheduleTimeDialog.RadioButton4.Checked = True

                ElseIf str.StartsWith("XX") Then
                    ' For "XX:15:30", the minute and second fields get 15 and 30, and the hour
                    ' stays 0 and disabled.
                    Dim array() As String = Split(str, ":")
                    ScheduleTimeDialog.NumericUpDown1.Value = 00
                    ScheduleTimeDialog.NumericUpDown2.Value = array(1)
                    ScheduleTimeDialog.NumericUpDown3.Value = array(2)

                    ScheduleTimeDialog.NumericUpDown1.Enabled = False
                    ScheduleTimeDialog.NumericUpDown2.Enabled = True
                    ScheduleTimeDialog.NumericUpDown3.Enabled = True
                    ScheduleTimeDialog.RadioButton3.Checked = True

                Else
                    Dim array() As String = Split(str, ":")
                    ScheduleTimeDialog.NumericUpDown1.Value = array(0)
                    ScheduleTimeDialog.NumericUpDown2.Value = array(1)
                    ScheduleTimeDialog.NumericUpDown3.Value = array(2)

                    ScheduleTimeDialog.NumericUpDown1.Enabled = True
                    ScheduleTimeDialog.NumericUpDown2.Enabled = True
                    ScheduleTimeDialog.NumericUpDown3.Enabled = True
                    ScheduleTimeDialog.RadioButton2.Checked = True
                End If

                ' The chosen option rebuilds the text from the NumericUpDown values with no zero
                ' padding. For example, 7, 5 and 0 under RadioButton2 give "7:5:0", and 5 seconds
                ' under RadioButton4 gives "XX:XX:5".
                If ScheduleTimeDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If ScheduleTimeDialog.RadioButton1.Checked Then
                        ScheduleGrid.CurrentCell.Value = ""
                    ElseIf ScheduleTimeDialog.RadioButton2.Checked Then
                        ScheduleGrid.CurrentCell.Value = ScheduleTimeDialog.NumericUpDown1.Value & ":" & ScheduleTimeDialog.NumericUpDown2.Value & ":" & ScheduleTimeDialog.NumericUpDown3.Value
                    ElseIf ScheduleTimeDialog.RadioButton3.Checked Then
                        ScheduleGrid.CurrentCell.Value = "XX" & ":" & ScheduleTimeDialog.NumericUpDown2.Value & ":" & ScheduleTimeDialog.NumericUpDown3.Value
                    ElseIf ScheduleTimeDialog.RadioButton4.Checked Then
                        ScheduleGrid.CurrentCell.Value = "XX" & ":" & "XX" & ":" & ScheduleTimeDialog.NumericUpDown3.Value
                    ElseIf ScheduleTimeDialog.RadioButton5.Checked Then
                        ScheduleGrid.CurrentCell.Value = "XX" & ":" & "XX" & ":" & "XX"
                    End If
                End If

            Case 3
                If ScheduleGrid.CurrentRow.Index = ScheduleGrid.RowCount - 1 Then
                    ScheduleGrid.Rows.Add()
                    ScheduleGrid.CurrentCell = ScheduleGrid.Rows(ScheduleGrid.RowCount - 2).Cells(e.ColumnIndex)
                    ScheduleGrid.CurrentRow.Cells(0).Tag = ""
                    ScheduleGrid.CurrentRow.Cells(1).Tag = ""
                    ScheduleGrid.CurrentRow.Cells(4).Tag = ""
                End If

                Dim str As String = ScheduleGrid.CurrentCell.Value

                ' Date text is "D.M.YYYY" with "XX" or "XXXX" wildcards, or "EndDayOfMonth", or
                ' "DayOfWeek:<name>". Fields that are not parsed from the text default to 1, 1 and
                ' the current year.
                If str = "" Then
                    ScheduleDateDialog.NumericUpDown1.Value = 1
                    ScheduleDateDialog.NumericUpDown2.Value = 1
                    ScheduleDateDialog.NumericUpDown3.Value = Now.Year

                    ScheduleDateDialog.NumericUpDown1.Enabled = False
                    ScheduleDateDialog.NumericUpDown2.Enabled = False
                    ScheduleDateDialog.NumericUpDown3.Enabled = False
                    ScheduleDateDialog.RadioButton1.Checked = True

                ElseIf str.StartsWith("DayOfWeek") Then
                    ScheduleDateDialog.NumericUpDown1.Value = 1
                    ScheduleDateDialog.NumericUpDown2.Value = 1
                    ScheduleDateDialog.NumericUpDown3.Value = Now.Year

                    ScheduleDateDialog.NumericUpDown1.Enabled = False
                    ScheduleDateDialog.NumericUpDown2.Enabled = False
                    ScheduleDateDialog.NumericUpDown3.Enabled = False
                    ScheduleDateDialog.RadioButton7.Checked = True

                    ' Only Monday to Sunday are matched, to combo indexes 0 to 6. Any other name,
                    ' or text with no colon part, leaves ComboBox1's selection as it was.
                    Dim array() As String = Split(str, ":")

                    If array.Length > 1 Then
                        Select Case array(1)
                            Case "Monday"
                                ScheduleDateDialog.ComboBox1.SelectedIndex = 0
                            Case "Tuesday"
                                ScheduleDateDialog.ComboBox1.SelectedIndex = 1
                            Case "Wednesday"
                                ScheduleDateDialog.ComboBox1.SelectedIndex = 2
                            Case "Thursday"
                                ScheduleDateDialog.ComboBox1.SelectedIndex = 3
                            Case "Friday"
                                ScheduleDateDialog.ComboBox1.SelectedIndex = 4
                            Case "Saturday"
                                ScheduleDateDialog.ComboBox1.SelectedIndex = 5
                            Case "Sunday"
                                ScheduleDateDialog.ComboBox1.SelectedIndex = 6
                        End Select
                    End If


                ElseIf str.EndsWith("EndDayOfMonth") Then
                    ScheduleDateDialog.NumericUpDown1.Value = 1
                    ScheduleDateDialog.NumericUpDown2.Value = 1
                    ScheduleDateDialog.NumericUpDown3.Value = Now.Year

                    ScheduleDateDialog.NumericUpDown1.Enabled = False
                    ScheduleDateDialog.NumericUpDown2.Enabled = False
                    ScheduleDateDialog.NumericUpDown3.Enabled = False
                    ScheduleDateDialog.RadioButton6.Checked = True

                ElseIf str.EndsWith("XX.XX.XXXX") Then
                    ScheduleDateDialog.NumericUpDown1.Value = 1
                    ScheduleDateDialog.NumericUpDown2.Value = 1
                    ScheduleDateDialog.NumericUpDown3.Value = Now.Year

                    ScheduleDateDialog.NumericUpDown1.Enabled = False
                    ScheduleDateDialog.NumericUpDown2.Enabled = False
                    ScheduleDateDialog.NumericUpDown3.Enabled = False
                    ScheduleDateDialog.RadioButton5.Checked = True

                ElseIf str.EndsWith(".XX.XXXX") Then
                    Dim array() As String = Split(str, ".")
                    ScheduleDateDialog.NumericUpDown1.Value = array(0)
                    ScheduleDateDialog.NumericUpDown2.Value = 1
                    ScheduleDateDialog.NumericUpDown3.Value = Now.Year

                    ScheduleDateDialog.NumericUpDown1.Enabled = True
                    ScheduleDateDialog.NumericUpDown2.Enabled = False
                    ScheduleDateDialog.NumericUpDown3.Enabled = False
                    ScheduleDateDialog.RadioButton4.Checked = True

                ElseIf str.EndsWith(".XXXX") Then
                    Dim array() As String = Split(str, ".")
                    ScheduleDateDialog.NumericUpDown1.Value = array(0)
                    ScheduleDateDialog.NumericUpDown2.Value = array(1)
                    ScheduleDateDialog.NumericUpDown3.Value = Now.Year

                    ScheduleDateDialog.NumericUpDown1.Enabled = True
                    ScheduleDateDialog.NumericUpDown2.Enabled = True
                    ScheduleDateDialog.NumericUpDown3.Enabled = False
                    ScheduleDateDialog.RadioButton3.Checked = True

                Else
                    ' A plain date such as "3.11.2024" splits on "." into three parts that fill
                    ' the three fields in order.
                    Dim array() As String = Split(str, ".")
                    ScheduleDateDialog.NumericUpDown1.Value = array(0)
                    ScheduleDateDialog.NumericUpDown2.Value = array(1)
                    ScheduleDateDialog.NumericUpDown3.Value = array(2)

                    ScheduleDateDialog.NumericUpDown1.Enabled = True
                    ScheduleDateDialog.NumericUpDown2.Enabled = True
                    ScheduleDateDialog.NumericUpDown3.Enabled = True
                    ScheduleDateDialog.RadioButton2.Checked = True
                End If

                ' The write-back mirrors the parsing above, so a stored value reopens with the
                ' same option. The DayOfWeek text takes the combo item's own text, which must
                ' match the names in the Select Case above to be read back.
                If ScheduleDateDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If ScheduleDateDialog.RadioButton1.Checked Then
                        ScheduleGrid.CurrentCell.Value = ""
                    ElseIf ScheduleDateDialog.RadioButton2.Checked Then
                        ScheduleGrid.CurrentCell.Value = ScheduleDateDialog.NumericUpDown1.Value & "." & ScheduleDateDialog.NumericUpDown2.Value & "." & ScheduleDateDialog.NumericUpDown3.Value
                    ElseIf ScheduleDateDialog.RadioButton3.Checked Then
                        ScheduleGrid.CurrentCell.Value = ScheduleDateDialog.NumericUpDown1.Value & "." & ScheduleDateDialog.NumericUpDown2.Value & "." & "XXXX"
                    ElseIf ScheduleDateDialog.RadioButton4.Checked Then
                        ScheduleGrid.CurrentCell.Value = ScheduleDateDialog.NumericUpDown1.Value & "." & "XX" & "." & "XXXX"
                    ElseIf ScheduleDateDialog.RadioButton5.Checked Then
                        ScheduleGrid.CurrentCell.Value = "XX" & "." & "XX" & "." & "XXXX"
                    ElseIf ScheduleDateDialog.RadioButton6.Checked Then
                        ScheduleGrid.CurrentCell.Value = "EndDayOfMonth"
                    ElseIf ScheduleDateDialog.RadioButton7.Checked Then
                        ScheduleGrid.CurrentCell.Value = "DayOfWeek" & ":" & ScheduleDateDialog.ComboBox1.SelectedItem.ToString
                    End If
                End If

            Case 4
                If ScheduleGrid.CurrentRow.Index = ScheduleGrid.RowCount - 1 Then
                    ScheduleGrid.Rows.Add()
                    ScheduleGrid.CurrentCell = ScheduleGrid.Rows(ScheduleGrid.RowCount - 2).Cells(e.ColumnIndex)
                    ScheduleGrid.CurrentRow.Cells(0).Tag = ""
                    ScheduleGrid.CurrentRow.Cells(1).Tag = ""
                    ScheduleGrid.CurrentRow.Cells(4).Tag = ""
                End If


                ' The function dialog receives the cell's Tag as its input. Cancelling leaves the
                ' cell untouched and ends the handler.
                Fonsiyon.Input = ScheduleGrid.CurrentCell.Tag
                Fonsiyon.MyParentForm = Screen
                If Not Fonsiyon.ShowDialog = DialogResult.OK Then Exit Sub


                Dim sIn As String = ""

                ' Each dialog row becomes "col0/col1", with "\col2" appended when the third cell
                ' is not empty, and each row is ended by ChrW(2). For example, rows (A,B,"") and
                ' (C,D,E) give "A/B" & ChrW(2) & "C/D\E" & ChrW(2).
                For i As Integer = 0 To Fonsiyon.DataGridView1.RowCount - 1
                    sIn &= Fonsiyon.DataGridView1.Rows(i).Cells(0).Value & "/" & Fonsiyon.DataGridView1.Rows(i).Cells(1).Value
                    If Fonsiyon.DataGridView1.Rows(i).Cells(2).Value <> "" Then
                        sIn &= "\" & Fonsiyon.DataGridView1.Rows(i).Cells(2).Value
                    End If
                    sIn &= ChrW(2)
                Next

                ScheduleGrid.CurrentCell.Tag = sIn

                ' The full list lives only in Tag. The cell shows "Function" when the list has
                ' entries and is blank when the dialog returned no rows.
                If ScheduleGrid.CurrentCell.Tag = "" Then
                    ScheduleGrid.CurrentCell.Value = ""
                Else
                    ScheduleGrid.CurrentCell.Value = "Function"
                End If

        End Select
    End Sub

    Private Sub ScheduleGrid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ScheduleGrid.KeyPress
        ' The character codes 3, 24 and 22 run copy, cut and paste in that order. No other key is
        ' handled here.
        If Asc(CChar(e.KeyChar.ToString)) = "3" Then Call CopySchedule()
        If Asc(CChar(e.KeyChar.ToString)) = "24" Then Call CutSchedule()
        If Asc(CChar(e.KeyChar.ToString)) = "22" Then Call PasteSchedule()
    End Sub


#Region "Copy/Cut/Paste Schedule"


#Region "CUT SCHEDULE"


    ''' <summary>
    ''' Copies the selected rows to the clipboard, then deletes them. Nothing happens when the
    ''' current row is the entry row.
    ''' </summary>
    Private Sub CutSchedule()
        If ScheduleGrid.CurrentRow.Index = ScheduleGrid.RowCount - 1 Then Exit Sub

        Call CopySchedule()

        Dim selectedList As New ArrayList

        ' Selected rows are gathered before any removal, because deleting inside this index loop
        ' would shift the indexes of the rows still to be checked. The entry row at RowCount - 1
        ' is never included.
        For i As Integer = 0 To ScheduleGrid.RowCount - 2
            If ScheduleGrid.Rows(i).Selected Then
                selectedList.Add(ScheduleGrid.Rows(i))
            End If
        Next

        ' Rows are removed from the last gathered, which is the lowest in the grid, up to the
        ' first.
        For i As Integer = 0 To selectedList.Count - 1
            ScheduleGrid.Rows.Remove(selectedList(selectedList.Count - 1 - i))
        Next
    End Sub
#End Region

#Region "COPY SCHEDULE"

    ''' <summary>
    ''' Builds one string from the selected rows, excluding the entry row. The string starts with
    ''' "CopyRow_Schedule" and ChrW(182). Each row then adds its five cell values, each followed by
    ''' ChrW(167), then the Tags of columns 0, 1 and 4 separated by ChrW(167), then ChrW(182). Each
    ''' row therefore splits into eight fields, the count that PasteSchedule requires.
    ''' </summary>
    Private Sub CopySchedule()
        On Error Resume Next

        If ScheduleGrid.CurrentRow.Index = ScheduleGrid.RowCount - 1 Then Exit Sub

        Dim str As String = "CopyRow_Schedule" & ChrW(182)

        For i As Integer = 0 To ScheduleGrid.RowCount - 2
            If ScheduleGrid.Rows(i).Selected Then
                Dim cc As Integer = 0
                Do
                    str = str & ScheduleGrid.Rows(i).Cells(cc).Value & ChrW(167)

                    cc += 1
                Loop Until cc > 4

                str = str & ScheduleGrid.Rows(i).Cells(0).Tag.ToString

                str = str & ChrW(167)
                str = str & ScheduleGrid.Rows(i).Cells(1).Tag.ToString
                str = str & ChrW(167)
                str = str & ScheduleGrid.Rows(i).Cells(4).Tag.ToString

                str = str & ChrW(182)

            End If
        Next

        ' The data is always stored under the custom format name, even when no row was selected.
        ' In that case the string is only the marker and ChrW(182), and a paste adds nothing.
        Clipboard.SetData("CopyRow_Schedule", str)

    End Sub

#End Region

#Region "PASTE SCHEDULE"

    ''' <summary>
    ''' Inserts the rows that CopySchedule put on the clipboard before the current row, with the
    ''' tags of columns 0, 1 and 4.
    ''' </summary>
    Private Sub PasteSchedule()
        If Not Clipboard.ContainsData("CopyRow_Schedule") Then Exit Sub
        ' Because every record ends with ChrW(182), Split yields the marker, one entry per row and
        ' a trailing empty entry. Two copied rows give four entries.
        Dim kayitlar() As String = Split(CStr(Clipboard.GetData("CopyRow_Schedule")), ChrW(182))
        ' The first entry must be the marker, or the clipboard text is not treated as schedule
        ' rows.
        If kayitlar(0) <> "CopyRow_Schedule" Then Exit Sub
        Dim satir As Integer = ScheduleGrid.CurrentCellAddress.Y
        ' With no current cell (Y = -1), rows go in before the last row, which is the entry row.
        If satir < 0 Then satir = ScheduleGrid.RowCount - 1
        ' Starting at 1 skips the marker, and stopping at Length - 2 skips the trailing empty
        ' entry.
        For i As Integer = 1 To kayitlar.Length - 2
            Dim h() As String = Split(kayitlar(i), ChrW(167))
            ' Records that do not split into the eight fields written by CopySchedule are skipped.
            If h.Length < 8 Then Continue For
            ' The five values fill columns 0 to 4 of the new row in order.
            ScheduleGrid.Rows.Insert(satir, h(0), h(1), h(2), h(3), h(4))
            ScheduleGrid.Rows(satir).Cells(0).Tag = h(5)
            ScheduleGrid.Rows(satir).Cells(1).Tag = h(6)
            ScheduleGrid.Rows(satir).Cells(4).Tag = h(7)
            ' Moving the insert point down keeps the pasted rows in the order they were copied.
            satir += 1
        Next
    End Sub

#End Region


#End Region

End Class
