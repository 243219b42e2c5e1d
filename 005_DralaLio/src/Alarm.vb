' Edits a table of alarm definitions held in AlarmGrid, one row per alarm, with columns for the
' watched tag, its kind, a bit number, a compare value, an operator, colours and attached function
' lists. The tag choices come from Tag_Creator's tag grid plus a fixed set of built-in names,
' rebuilt by RefreshTagList into AlarmTagTable and ComboBox1. New rows get defaults in AlarmAdd
' and are then opened in AlarmDialog through AlarmProperty. After any load or edit, AlarmGrisTest
' rechecks a row against the tag's data type, locking or clamping cells as needed. Copy, cut and
' paste move whole rows through the clipboard in a private text format, and AlarmNoYap renumbers
' the row headers after every change in row count.
Imports System.Text
Imports System.ComponentModel

Public Class Alarm

    ''' <summary>
    ''' Holds the tag names offered in ComboBox1, built-in names first, then the sorted numeric tags
    ''' from Tag_Creator; Friend access lets code elsewhere in the assembly read it.
    ''' </summary>
    Friend AlarmTagTable As New ArrayList
    ''' <summary>
    ''' Converts one byte value to a one-character string through Encoding.Default. Values outside 0
    ''' to 255 fail on the byte assignment. Because this member shadows the VB runtime Chr inside
    ''' the class, separator characters elsewhere in the class are written as Strings.Chr.
    ''' </summary>
    Public Function Chr(ByVal i As Integer)
        Dim arrByte(0) As Byte
        arrByte(0) = i

        Return Encoding.Default.GetString(arrByte, 0, 1)
    End Function
    ''' <summary>
    ''' Returns the first byte of the character's Encoding.Default encoding, as Object, so callers
    ''' compare the result with late binding. Inside this class, unqualified Asc calls resolve to
    ''' this member rather than the runtime function.
    ''' </summary>
    Public Function Asc(ByVal c As Char)
        Dim arrByte() As Byte = Encoding.Default.GetBytes(c)
        Return arrByte(0)
    End Function
    ''' <summary>
    ''' On F1, shows the help page in the language chosen in AnaSayfa.HelpLanguages. While that
    ''' setting is still 0, the language dialog is shown and the Select is re-entered, so the loop
    ''' ends only once a language value is set. The key is then still passed to the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Windows.Forms.Keys.F1 Then
again:
            Select Case AnaSayfa.HelpLanguages
                Case 0
                    If Languages_.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    End If
                    GoTo again
                Case 1
                    Help.ShowHelp(Me, "DralaLio_En_Help.chm", "Alarm_Manager_En.html")
                Case 2
                    Help.ShowHelp(Me, "DralaLio_Tr_Help.chm", "Alarm_Manager.html")
                Case Else

            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    ''' <summary>
    ''' Closing is cancelled and the form only hidden, so this same instance, with its grid
    ''' contents, stays alive for later use.
    ''' </summary>
    Private Sub Alarm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Visible = False
        e.Cancel = True
    End Sub
    ''' <summary>
    ''' Same help lookup as ProcessCmdKey, reached through the KeyDown event. Any key other than F1
    ''' is ignored here.
    ''' </summary>
    Private Sub Alarm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode <> Windows.Forms.Keys.F1 Then Exit Sub
again:
        Select Case AnaSayfa.HelpLanguages
            Case 0
                If Languages_.ShowDialog() = Windows.Forms.DialogResult.OK Then
                End If
                GoTo again
            Case 1
                Help.ShowHelp(Me, "DralaLio_En_Help.chm", "Alarm_Manager_En.html")
            Case 2
                Help.ShowHelp(Me, "DralaLio_Tr_Help.chm", "Alarm_Manager.html")
            Case Else

        End Select
    End Sub
    ''' <summary>
    ''' The tag list must be rebuilt before the row headers are numbered, because the refresh also
    ''' revalidates every existing row.
    ''' </summary>
    Private Sub Alarm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        RefreshTagList.PerformClick()
        AlarmNoYap()
    End Sub
    ''' <summary>
    ''' Writes each row's zero-based index into its header cell. The header width is resized only
    ''' when rows exist. Add, paste and delete call this so the numbers stay in step with row
    ''' positions.
    ''' </summary>
    Friend Sub AlarmNoYap()
        For i As Integer = 0 To AlarmGrid.RowCount - 1
            AlarmGrid.Rows.Item(i).HeaderCell.Value = i.ToString()
        Next
        If AlarmGrid.RowCount > 0 Then
            AlarmGrid.AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders)
        End If
    End Sub
    ''' <summary>
    ''' Errors are skipped line by line, so a bad row in Tag_Creator's grid does not stop the
    ''' rebuild.
    ''' </summary>
    Private Sub RefreshTagList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshTagList.Click
        On Error Resume Next
        AlarmTagTable.Clear()
        AlarmTagTable.TrimToSize()
        ' Only tags whose type, in Tag_Creator's column 2, is neither "String" nor "Date Time" can
        ' be alarm sources. Each tag's name is read from column 1.
        For i As Integer = 0 To Tag_Creator.DataGridView1.RowCount - 1
            If Tag_Creator.DataGridView1.Rows.Item(i).Cells(2).Value <> "String" And Tag_Creator.DataGridView1.Rows.Item(i).Cells(2).Value <> "Date Time" Then
                AlarmTagTable.Add(Tag_Creator.DataGridView1.Rows.Item(i).Cells(1).Value)
            End If
        Next
        ' Sorting is done before the built-in names are added, so those names stay at the top in a
        ' fixed order.
        If AlarmTagTable.Count > 0 Then
            AlarmTagTable.Sort()
        End If
        ' Each Insert at 0 pushes the earlier ones down, so the final list starts "Alarm",
        ' "PlcConnectionFault", "SmsOrEmailFault", "ServerConnectionFault", "PasswordLevel10" down
        ' to "PasswordLevel1", then "PasswordTag", then the sorted tags.
        AlarmTagTable.Insert(0, "PasswordTag")
        AlarmTagTable.Insert(0, "PasswordLevel1")
        AlarmTagTable.Insert(0, "PasswordLevel2")
        AlarmTagTable.Insert(0, "PasswordLevel3")
        AlarmTagTable.Insert(0, "PasswordLevel4")
        AlarmTagTable.Insert(0, "PasswordLevel5")
        AlarmTagTable.Insert(0, "PasswordLevel6")
        AlarmTagTable.Insert(0, "PasswordLevel7")
        AlarmTagTable.Insert(0, "PasswordLevel8")
        AlarmTagTable.Insert(0, "PasswordLevel9")
        AlarmTagTable.Insert(0, "PasswordLevel10")
        AlarmTagTable.Insert(0, "ServerConnectionFault")
        AlarmTagTable.Insert(0, "SmsOrEmailFault")
        AlarmTagTable.Insert(0, "PlcConnectionFault")
        AlarmTagTable.Insert(0, "Alarm")
        ComboBox1.Items.Clear()
        ComboBox1.Items.AddRange(AlarmTagTable.ToArray())
        ' A column index of -1 makes AlarmGrisTest check every column of each row, so rows naming
        ' a tag whose type has since changed are corrected.
        For row As Integer = 0 To AlarmGrid.RowCount - 1
            AlarmGrisTest(row, -1)
        Next
    End Sub
    Private Sub EditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click
        AlarmProperty()
    End Sub
    ''' <summary>
    ''' Opens AlarmDialog for the current row and passes the row through AlarmDialogIndex. The
    ''' dialog result is not used here. Errors, such as having no current cell, are skipped.
    ''' </summary>
    Public Sub AlarmProperty()
        On Error Resume Next
        If AlarmGrid.CurrentCell.RowIndex = -1 Then Exit Sub
        AlarmDialog.AlarmDialogIndex = AlarmGrid.CurrentCell.RowIndex
        ' Validate commits any cell still in edit mode, so the dialog sees the value the user just
        ' typed.
        Me.Validate()
        If AlarmDialog.ShowDialog = Windows.Forms.DialogResult.OK Then

        End If
    End Sub
    Private Sub AlarmGrid_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles AlarmGrid.CellMouseDoubleClick
        AlarmProperty()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Header cells (row -1) are skipped. Otherwise only the edited column, plus the tag and type
    ''' logic, is rechecked.
    ''' </summary>
    Private Sub AlarmGrid_CellValidated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles AlarmGrid.CellValidated
        If e.RowIndex = -1 Then Exit Sub
        AlarmGrisTest(e.RowIndex, e.ColumnIndex)
    End Sub
    ''' <summary>
    ''' On a right click, the clicked cell becomes current before the menu opens, so menu actions
    ''' apply to it. A click on a header falls back to column 0 or row 0.
    ''' </summary>
    Private Sub AlarmGrid_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles AlarmGrid.CellMouseUp
        Dim columnIndex As Integer
        If AlarmGrid.RowCount = 0 Then
            Exit Sub
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If e.ColumnIndex > -1 Then
                columnIndex = e.ColumnIndex
            Else
                columnIndex = 0
            End If
            If e.RowIndex > -1 Then

                AlarmGrid.CurrentCell = AlarmGrid.Rows(e.RowIndex).Cells(columnIndex)
            Else
                AlarmGrid.CurrentCell = AlarmGrid.Rows(0).Cells(columnIndex)
            End If
            AlamGridMenu.Show(MousePosition)
        End If
    End Sub
    ''' <summary>
    ''' Columns 9 and 11 show "Function" or "No Function", while their data lives in columns 10 and
    ''' 12. Column 5 holds a compare label whose details are kept in the cell's Tag. Columns 15 to
    ''' 18 open the full property dialog.
    ''' </summary>
    Private Sub AlarmGrid_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles AlarmGrid.CellMouseClick
        On Error Resume Next

        If e.RowIndex = -1 Then Exit Sub

        ' Fonsiyon is given the stored string as Input. On OK, the string is rebuilt from
        ' Fonsiyon's grid.
        If e.ColumnIndex = 9 Then
            Fonsiyon.Input = AlarmGrid.Rows.Item(e.RowIndex).Cells(10).Value
            Fonsiyon.Alarmdan = True
            Fonsiyon.MyParentForm = DralaLio.Screen
            If Fonsiyon.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim deger As String = ""
                ' Each grid row becomes "c0/c1", with "\c2" appended when c2 is non-empty, and
                ' each entry ends in Strings.Chr(2). For example, rows (A,B,"") and (C,D,E) give
                ' "A/B", Chr(2), "C/D\E", Chr(2).
                For i = 0 To Fonsiyon.DataGridView1.RowCount - 1
                    deger = deger & Fonsiyon.DataGridView1.Rows.Item(i).Cells(0).Value & "/" & Fonsiyon.DataGridView1.Rows.Item(i).Cells(1).Value
                    If Fonsiyon.DataGridView1.Rows.Item(i).Cells(2).Value <> "" Then
                        deger = deger & "\" & Fonsiyon.DataGridView1.Rows.Item(i).Cells(2).Value
                    End If
                    deger += Strings.Chr(2)
                Next
                AlarmGrid.Rows.Item(e.RowIndex).Cells(10).Value = deger
                ' The label follows the rebuilt data, so an empty function list shows "No
                ' Function".
                If AlarmGrid.Rows.Item(e.RowIndex).Cells(10).Value = "" Then
                    AlarmGrid.Rows.Item(e.RowIndex).Cells(9).Value = "No Function"
                Else
                    AlarmGrid.Rows.Item(e.RowIndex).Cells(9).Value = "Function"
                End If

            End If
        ElseIf e.ColumnIndex = 11 Then
            Fonsiyon.Input = AlarmGrid.Rows.Item(e.RowIndex).Cells(12).Value
            ' This path differs from the column 9 one only in also setting DisableAlrGitti, and it
            ' uses columns 11 and 12.
            Fonsiyon.DisableAlrGitti = True
            Fonsiyon.MyParentForm = DralaLio.Screen

            Fonsiyon.Alarmdan = True
            If Fonsiyon.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim deger As String = ""
                For j = 0 To Fonsiyon.DataGridView1.RowCount - 1
                    deger = deger & Fonsiyon.DataGridView1.Rows.Item(j).Cells(0).Value & "/" & Fonsiyon.DataGridView1.Rows.Item(j).Cells(1).Value
                    If Fonsiyon.DataGridView1.Rows.Item(j).Cells(2).Value <> "" Then
                        deger = deger & "\" & Fonsiyon.DataGridView1.Rows.Item(j).Cells(2).Value
                    End If
                    deger += Strings.Chr(2)
                Next
                AlarmGrid.Rows.Item(e.RowIndex).Cells(12).Value = deger
                If AlarmGrid.Rows.Item(e.RowIndex).Cells(12).Value = "" Then
                    AlarmGrid.Rows.Item(e.RowIndex).Cells(11).Value = "No Function"
                Else
                    AlarmGrid.Rows.Item(e.RowIndex).Cells(11).Value = "Function"
                End If

            End If
        ElseIf e.ColumnIndex = 5 Then
            ' The dialog edits the displayed text and the ComStr details together. Choosing
            ' "NotSet" clears both, so the value and the Tag never disagree.
            ScheduleTagDialog.ComboBox2.Text = AlarmGrid.Rows.Item(e.RowIndex).Cells(5).Value
            ScheduleTagDialog.ComStr = AlarmGrid.Rows.Item(e.RowIndex).Cells(5).Tag
            ScheduleTagDialog.Text = "Enable Compare Dialog"
            If ScheduleTagDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                If ScheduleTagDialog.ComboBox2.Text <> "NotSet" Then
                    AlarmGrid.Rows.Item(e.RowIndex).Cells(5).Value = ScheduleTagDialog.ComboBox2.Text
                    AlarmGrid.Rows.Item(e.RowIndex).Cells(5).Tag = ScheduleTagDialog.ComStr
                Else
                    AlarmGrid.Rows.Item(e.RowIndex).Cells(5).Value = ""
                    AlarmGrid.Rows.Item(e.RowIndex).Cells(5).Tag = ""
                End If
            End If
        ElseIf e.ColumnIndex = 15 Or e.ColumnIndex = 16 Or e.ColumnIndex = 17 Or e.ColumnIndex = 18 Then
            AlarmProperty()
        End If


    End Sub
    ''' <summary>
    ''' Key characters 3, 24 and 22 are routed to the copy, cut and paste menu items. The byte from
    ''' Asc is compared with a string through late binding.
    ''' </summary>
    Private Sub AlarmGrid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AlarmGrid.KeyPress
        If Asc(e.KeyChar.ToString) = "3" Then CopyToolStripMenuItem.PerformClick()
        If Asc(e.KeyChar.ToString) = "24" Then CutToolStripMenuItem.PerformClick()
        If Asc(e.KeyChar.ToString) = "22" Then PasteToolStripMenuItem.PerformClick()
    End Sub
    Private Sub AddTag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddTag.Click
        AlarmAdd(-1)
    End Sub
    ''' <summary>
    ''' Inserts before the current row. If there is no current row, the error jump falls back to
    ''' appending at the end.
    ''' </summary>
    Private Sub InsertNewAlarmToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertNewAlarmToolStripMenuItem.Click
        On Error GoTo L0
        AlarmAdd(AlarmGrid.CurrentRow.Index)
        Exit Sub
L0:
        AlarmAdd(-1)
    End Sub
    ''' <summary>
    ''' Index -1 means append. In both branches, all columns from 0 to 21 get defaults before
    ''' AlarmProperty opens the dialog on the new row. Because the two branches repeat the same
    ''' defaults, a change to one must be made to both.
    ''' </summary>
    Public Sub AlarmAdd(ByVal Index As Integer)
        Dim i, ByteNo As Integer
        If Index = -1 Then Index = AlarmGrid.RowCount
        ByteNo = Index
        AlarmGrid.Rows.Insert(Index)
        AlarmGrid.Rows.Item(Index).Cells(0).Value = ComboBox1.SelectedItem
        AlarmGrid.Rows.Item(Index).Cells(20).Value = ""
        AlarmGrid.Rows.Item(Index).Cells(21).Value = ""
        i = -1
        ' A tag found in Tag_Creator takes its kind from its stored type: "Boolean" gets operator
        ' "=", and anything else becomes "Analog" with ">".
        i = Array.IndexOf(Tag_Creator.TagTableTagName, ComboBox1.SelectedItem)
        If i > -1 Then
            If Tag_Creator.DataGridView1.Rows.Item(i).Cells(2).Value = "Boolean" Then
                AlarmGrid.Rows.Item(Index).Cells(1).Value = "Boolean"
                AlarmGrid.Rows.Item(Index).Cells(4).Value = "="
                AlarmGrid.Rows.Item(Index).Cells(7).Value = "0"
            Else
                AlarmGrid.Rows.Item(Index).Cells(1).Value = "Analog"
                AlarmGrid.Rows.Item(Index).Cells(4).Value = ">"
                AlarmGrid.Rows.Item(Index).Cells(7).Value = "0"
            End If

            AlarmGrid.Rows.Item(Index).Cells(2).Value = 0
            AlarmGrid.Rows.Item(Index).Cells(3).Value = 0
            AlarmGrid.Rows.Item(Index).Cells(5).Value = ""
            AlarmGrid.Rows.Item(Index).Cells(5).Tag = ""
            ' The default message is the tag name followed by " alarm!", for example "Motor1
            ' alarm!".
            AlarmGrid.Rows.Item(Index).Cells(6).Value = AlarmGrid.Rows.Item(Index).Cells(0).Value & " alarm!"
            AlarmGrid.Rows.Item(Index).Cells(8).Value = False
            AlarmGrid.Rows.Item(Index).Cells(9).Value = "No Function"
            AlarmGrid.Rows.Item(Index).Cells(11).Value = "No Function"
            AlarmGrid.Rows.Item(Index).Cells(13).Value = 1
            AlarmGrid.Rows.Item(Index).Cells(14).Value = 1
            AlarmGrid.Rows.Item(Index).Cells(15).Value = "False/"
            AlarmGrid.Rows.Item(Index).Cells(16).Style.BackColor = Color.Salmon
            AlarmGrid.Rows.Item(Index).Cells(17).Style.BackColor = Color.SkyBlue
            AlarmGrid.Rows.Item(Index).Cells(18).Style.BackColor = Color.LimeGreen

            AlarmGrid.Rows.Item(Index).Cells(16).Style.ForeColor = Color.Black
            AlarmGrid.Rows.Item(Index).Cells(17).Style.ForeColor = Color.Black
            AlarmGrid.Rows.Item(Index).Cells(18).Style.ForeColor = Color.Black
            ' Columns 16 to 18 each store "back:fore" colour text from AnaSayfa.ConvertToRbg. The
            ' colours are also applied to the cell style, which copy and export read back.
            AlarmGrid.Rows.Item(Index).Cells(16).Value = AnaSayfa.ConvertToRbg(Color.Salmon.ToArgb()) & ":" & AnaSayfa.ConvertToRbg(Color.Black.ToArgb)
            AlarmGrid.Rows.Item(Index).Cells(17).Value = AnaSayfa.ConvertToRbg(Color.SkyBlue.ToArgb()) & ":" & AnaSayfa.ConvertToRbg(Color.Black.ToArgb)
            AlarmGrid.Rows.Item(Index).Cells(18).Value = AnaSayfa.ConvertToRbg(Color.LimeGreen.ToArgb()) & ":" & AnaSayfa.ConvertToRbg(Color.Black.ToArgb)
            AlarmGrid.Rows.Item(Index).Cells(19).Value = ""
        Else
            ' A name not found in Tag_Creator is one of the built-in entries. "Alarm" and
            ' "PasswordTag" are treated as analog, and every other built-in name as Boolean, which
            ' matches the types AlarmGrisTest assigns them.
            Select Case CStr(ComboBox1.SelectedItem)
                Case "Alarm", "PasswordTag"
                    AlarmGrid.Rows.Item(Index).Cells(1).Value = "Analog"
                    AlarmGrid.Rows.Item(Index).Cells(4).Value = ">"
                    AlarmGrid.Rows.Item(Index).Cells(7).Value = "0"
                Case Else
                    AlarmGrid.Rows.Item(Index).Cells(1).Value = "Boolean"
                    AlarmGrid.Rows.Item(Index).Cells(4).Value = "="
                    AlarmGrid.Rows.Item(Index).Cells(7).Value = "0"
            End Select
            AlarmGrid.Rows.Item(Index).Cells(2).Value = 0
            AlarmGrid.Rows.Item(Index).Cells(3).Value = 0
            AlarmGrid.Rows.Item(Index).Cells(5).Value = ""
            AlarmGrid.Rows.Item(Index).Cells(5).Tag = ""
            AlarmGrid.Rows.Item(Index).Cells(6).Value = AlarmGrid.Rows.Item(Index).Cells(0).Value & " alarm!"
            AlarmGrid.Rows.Item(Index).Cells(8).Value = False
            AlarmGrid.Rows.Item(Index).Cells(9).Value = "No Function"
            AlarmGrid.Rows.Item(Index).Cells(11).Value = "No Function"
            AlarmGrid.Rows.Item(Index).Cells(13).Value = 1
            AlarmGrid.Rows.Item(Index).Cells(14).Value = 1
            AlarmGrid.Rows.Item(Index).Cells(15).Value = "False/"
            AlarmGrid.Rows.Item(Index).Cells(16).Style.BackColor = Color.Salmon
            AlarmGrid.Rows.Item(Index).Cells(17).Style.BackColor = Color.SkyBlue
            AlarmGrid.Rows.Item(Index).Cells(18).Style.BackColor = Color.LimeGreen

            AlarmGrid.Rows.Item(Index).Cells(16).Style.ForeColor = Color.Black
            AlarmGrid.Rows.Item(Index).Cells(17).Style.ForeColor = Color.Black
            AlarmGrid.Rows.Item(Index).Cells(18).Style.ForeColor = Color.Black
            AlarmGrid.Rows.Item(Index).Cells(16).Value = AnaSayfa.ConvertToRbg(Color.Salmon.ToArgb()) & ":" & AnaSayfa.ConvertToRbg(Color.Black.ToArgb)
            AlarmGrid.Rows.Item(Index).Cells(17).Value = AnaSayfa.ConvertToRbg(Color.SkyBlue.ToArgb()) & ":" & AnaSayfa.ConvertToRbg(Color.Black.ToArgb)
            AlarmGrid.Rows.Item(Index).Cells(18).Value = AnaSayfa.ConvertToRbg(Color.LimeGreen.ToArgb()) & ":" & AnaSayfa.ConvertToRbg(Color.Black.ToArgb)
            AlarmGrid.Rows.Item(Index).Cells(19).Value = ""
        End If

        ' Renumbering comes before selecting the new row so the header shows its final index.
        ' ByteNo keeps the resolved row index for the selection.
        AlarmNoYap()
        AlarmGrid.CurrentCell = AlarmGrid.Rows.Item(ByteNo).Cells(0)
        AlarmProperty()

    End Sub
    ''' <summary>
    ''' Clipboard text starts with "CopyRow_Alr" and Strings.Chr(4). Each selected row then adds
    ''' Chr(3)-separated fields: columns 0 to 19, four ReadOnly flags, the column 5 Tag, six ARGB
    ''' colours, and columns 20 and 21, with Chr(4) ending the row. That gives fields 0 to 32, the
    ''' layout the paste code reads.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Dim row, col As Integer
        Dim StrYapistir As String = "CopyRow_Alr" & Strings.Chr(4)
        For row = 0 To AlarmGrid.RowCount - 1
            If AlarmGrid.Rows.Item(row).Selected Then
                col = 0
                While col <= 19
                    StrYapistir &= AlarmGrid.Rows.Item(row).Cells(col).Value & Strings.Chr(3)
                    col += 1
                End While
                ' ReadOnly is saved for columns 1, 2, 4 and 7, the cells AlarmGrisTest locks, so a
                ' pasted row keeps its locks without a recheck.
                If AlarmGrid.Rows.Item(row).Cells(1).ReadOnly Then
                    StrYapistir += "1" & Strings.Chr(3)
                Else
                    StrYapistir += "0" & Strings.Chr(3)
                End If
                If AlarmGrid.Rows.Item(row).Cells(2).ReadOnly Then
                    StrYapistir += "1" & Strings.Chr(3)
                Else
                    StrYapistir += "0" & Strings.Chr(3)
                End If
                If AlarmGrid.Rows.Item(row).Cells(4).ReadOnly Then
                    StrYapistir += "1" & Strings.Chr(3)
                Else
                    StrYapistir += "0" & Strings.Chr(3)
                End If
                If AlarmGrid.Rows.Item(row).Cells(7).ReadOnly Then
                    StrYapistir += "1" & Strings.Chr(3)
                Else
                    StrYapistir += "0" & Strings.Chr(3)
                End If
                StrYapistir += AlarmGrid.Rows.Item(row).Cells(5).Tag.ToString() & Strings.Chr(3)

                StrYapistir &= AlarmGrid.Item(16, row).Style.ForeColor.ToArgb & Strings.Chr(3) & AlarmGrid.Item(16, row).Style.BackColor.ToArgb & Strings.Chr(3)
                StrYapistir &= AlarmGrid.Item(17, row).Style.ForeColor.ToArgb & Strings.Chr(3) & AlarmGrid.Item(17, row).Style.BackColor.ToArgb & Strings.Chr(3)
                StrYapistir &= AlarmGrid.Item(18, row).Style.ForeColor.ToArgb & Strings.Chr(3) & AlarmGrid.Item(18, row).Style.BackColor.ToArgb & Strings.Chr(3)

                StrYapistir &= AlarmGrid.Rows.Item(row).Cells(20).Value & Strings.Chr(3) & AlarmGrid.Rows.Item(row).Cells(21).Value & Strings.Chr(4)

            End If
        Next
        Clipboard.SetData("CopyRow_Alr", StrYapistir)
    End Sub
    ''' <summary>
    ''' Pasted rows are inserted at the current row index, one after another, pushing existing rows
    ''' down. Any failure, such as an empty clipboard or a short field list, jumps to L0, so the
    ''' headers are still renumbered.
    ''' </summary>
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        On Error GoTo L0
        Dim strPaste As String = Clipboard.GetData("CopyRow_Alr")
        Dim strpaste_array(), strsplit() As String
        Dim i, j As Integer
        Dim index As Point = AlarmGrid.CurrentCellAddress
        j = index.Y
        strpaste_array = Split(strPaste, Strings.Chr(4))
        ' Data without the leading marker is ignored.
        If strpaste_array(0) <> "CopyRow_Alr" Then Exit Sub

        ' The trailing Chr(4) leaves an empty last element, so rows run from 1 to Length - 2. For
        ' example, two copied rows split into ["CopyRow_Alr", row1, row2, ""], which gives i from
        ' 1 to 2.
        For i = 1 To strpaste_array.Length - 2
            AlarmGrid.Rows.Insert(j)

            strsplit = Split(strpaste_array(i), Strings.Chr(3))
            For ii = 0 To 19
                AlarmGrid.Rows.Item(j).Cells(ii).Value = strsplit(ii)
            Next
            If strsplit(20) = "1" Then
                AlarmGrid.Rows.Item(j).Cells(1).ReadOnly = True
            Else
                AlarmGrid.Rows.Item(j).Cells(1).ReadOnly = False
            End If
            If strsplit(21) = "1" Then
                AlarmGrid.Rows.Item(j).Cells(2).ReadOnly = True
            Else
                AlarmGrid.Rows.Item(j).Cells(2).ReadOnly = False
            End If
            If strsplit(22) = "1" Then
                AlarmGrid.Rows.Item(j).Cells(4).ReadOnly = True
            Else
                AlarmGrid.Rows.Item(j).Cells(4).ReadOnly = False
            End If
            If strsplit(23) = "1" Then
                AlarmGrid.Rows.Item(j).Cells(7).ReadOnly = True
            Else
                AlarmGrid.Rows.Item(j).Cells(7).ReadOnly = False
            End If
            AlarmGrid.Rows.Item(j).Cells(5).Tag = strsplit(24)
            ' Colours come back from their ARGB text, matching the ToArgb values written by copy.
            AlarmGrid.Rows.Item(j).Cells(16).Style.ForeColor = System.Drawing.Color.FromArgb(strsplit(25))
            AlarmGrid.Rows.Item(j).Cells(16).Style.BackColor = System.Drawing.Color.FromArgb(strsplit(26))
            AlarmGrid.Rows.Item(j).Cells(17).Style.ForeColor = System.Drawing.Color.FromArgb(strsplit(27))
            AlarmGrid.Rows.Item(j).Cells(17).Style.BackColor = System.Drawing.Color.FromArgb(strsplit(28))
            AlarmGrid.Rows.Item(j).Cells(18).Style.ForeColor = System.Drawing.Color.FromArgb(strsplit(29))
            AlarmGrid.Rows.Item(j).Cells(18).Style.BackColor = System.Drawing.Color.FromArgb(strsplit(30))

            AlarmGrid.Rows.Item(j).Cells(20).Value = strsplit(31)
            AlarmGrid.Rows.Item(j).Cells(21).Value = strsplit(32)

            j += 1
        Next
L0:
        AlarmNoYap()
    End Sub
    ''' <summary>
    ''' Selected row indices are collected in ascending order, then removed from last to first so
    ''' earlier indices stay valid. For example, with rows 1 and 3 selected, ii is 2, and row 3 is
    ''' removed before row 1.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Dim index(AlarmGrid.RowCount) As Integer
        Dim ii, i As Integer
        ii = 0
        For i = 0 To AlarmGrid.RowCount - 1
            If AlarmGrid.Rows.Item(i).Selected Then
                index(ii) = i
                ii += 1
            End If
        Next
        For i = 1 To ii

            AlarmGrid.Rows.Remove(AlarmGrid.Rows.Item(index(ii - i)))
        Next
        AlarmNoYap()
    End Sub
    ''' <summary>
    ''' Copy must run before delete, because the rows to copy are taken from the current selection.
    ''' </summary>
    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        CopyToolStripMenuItem.PerformClick()
        DeleteToolStripMenuItem.PerformClick()
    End Sub
    ''' <summary>
    ''' These controls are enabled or disabled together, following CheckBox1.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        NumericUpDown1.Enabled = CheckBox1.Checked
        Label1.Enabled = CheckBox1.Checked
        CheckBox2.Enabled = CheckBox1.Checked
        CheckBox3.Enabled = CheckBox1.Checked
        Button2.Enabled = CheckBox1.Checked
        CheckBox4.Enabled = CheckBox1.Checked
    End Sub
    ''' <summary>
    ''' Rechecks one row against tag types. ColumnIndex -1 checks everything; otherwise only the
    ''' matching extra tag column is checked, while the column 0 logic always runs.
    ''' </summary>
    Friend Sub AlarmGrisTest(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer)

        Dim kk As Integer
        Dim s As String

        ' Columns 20, 21 and 3 may name another tag. If that tag is a String or Date Time, the
        ' name is replaced by "Invalid Tag Type".
        If ColumnIndex = 20 Or ColumnIndex = -1 Then
            kk = Array.IndexOf(Tag_Creator.TagTableTagName, AlarmGrid.Rows.Item(RowIndex).Cells(20).Value)
            If kk > -1 Then
                If Tag_Creator.DataGridView1.Rows.Item(kk).Cells(2).Value = "String" Or Tag_Creator.DataGridView1.Rows.Item(kk).Cells(2).Value = "Date Time" Then
                    AlarmGrid.Rows.Item(RowIndex).Cells(20).Value = "Invalid Tag Type"
                End If
            End If
        End If
        If ColumnIndex = 21 Or ColumnIndex = -1 Then
            kk = Array.IndexOf(Tag_Creator.TagTableTagName, AlarmGrid.Rows.Item(RowIndex).Cells(21).Value)
            If kk > -1 Then
                If Tag_Creator.DataGridView1.Rows.Item(kk).Cells(2).Value = "String" Or Tag_Creator.DataGridView1.Rows.Item(kk).Cells(2).Value = "Date Time" Then
                    AlarmGrid.Rows.Item(RowIndex).Cells(21).Value = "Invalid Tag Type"
                End If
            End If
        End If

        If ColumnIndex = 3 Or ColumnIndex = -1 Then
            kk = Array.IndexOf(Tag_Creator.TagTableTagName, AlarmGrid.Rows.Item(RowIndex).Cells(3).Value)
            If kk > -1 Then
                If Tag_Creator.DataGridView1.Rows.Item(kk).Cells(2).Value = "String" Or Tag_Creator.DataGridView1.Rows.Item(kk).Cells(2).Value = "Date Time" Then
                    AlarmGrid.Rows.Item(RowIndex).Cells(3).Value = "Invalid Tag Type"
                End If
            End If
        End If

        ' The source tag's type goes into s. An unknown name gets a type only if it is a built-in
        ' entry: the fault and password-level names count as "Boolean", and "Alarm" and
        ' "PasswordTag" as "Signed int32". Any other unknown name leaves the row unchanged.
        kk = Array.IndexOf(Tag_Creator.TagTableTagName, AlarmGrid.Rows.Item(RowIndex).Cells(0).Value)
        If kk > -1 Then
            s = Tag_Creator.DataGridView1.Rows.Item(kk).Cells(2).Value
            If s = "String" Or s = "Date Time" Then
                AlarmGrid.Rows.Item(RowIndex).Cells(0).Value = "Invalid Tag Type"
                Exit Sub
            End If

        Else
            s = "Boolean"


            If AlarmGrid.Rows.Item(RowIndex).Cells(0).Value = "ServerConnectionFault" Then

            ElseIf AlarmGrid.Rows.Item(RowIndex).Cells(0).Value = "SmsOrEmailFault" Then

            ElseIf AlarmGrid.Rows.Item(RowIndex).Cells(0).Value = "PlcConnectionFault" Then

            ElseIf AlarmGrid.Rows.Item(RowIndex).Cells(0).Value = "PasswordLevel1" Then

            ElseIf AlarmGrid.Rows.Item(RowIndex).Cells(0).Value = "PasswordLevel2" Then

            ElseIf AlarmGrid.Rows.Item(RowIndex).Cells(0).Value = "PasswordLevel3" Then

            ElseIf AlarmGrid.Rows.Item(RowIndex).Cells(0).Value = "PasswordLevel4" Then

            ElseIf AlarmGrid.Rows.Item(RowIndex).Cells(0).Value = "PasswordLevel5" Then

            ElseIf AlarmGrid.Rows.Item(RowIndex).Cells(0).Value = "PasswordLevel6" Then

            ElseIf AlarmGrid.Rows.Item(RowIndex).Cells(0).Value = "PasswordLevel7" Then

            ElseIf AlarmGrid.Rows.Item(RowIndex).Cells(0).Value = "PasswordLevel8" Then

            ElseIf AlarmGrid.Rows.Item(RowIndex).Cells(0).Value = "PasswordLevel9" Then

            ElseIf AlarmGrid.Rows.Item(RowIndex).Cells(0).Value = "PasswordLevel10" Then

            Else
                s = "Signed int32"
                If AlarmGrid.Rows.Item(RowIndex).Cells(0).Value = "Alarm" Then

                ElseIf AlarmGrid.Rows.Item(RowIndex).Cells(0).Value = "PasswordTag" Then

                Else
                    Exit Sub
                End If
            End If
        End If

        ' A Boolean source forces the kind to "Boolean", and a "Floatpoint" source forces it to
        ' "Analog". In both cases the kind cell is locked and greyed. Other types leave the kind
        ' editable.
        If s = "Boolean" Then
            AlarmGrid.Rows.Item(RowIndex).Cells(1).ReadOnly = True
            AlarmGrid.Item(1, RowIndex).Style.ForeColor = Color.Silver
            AlarmGrid.Rows.Item(RowIndex).Cells(1).Value = "Boolean"
            If AlarmGrid.Rows.Item(RowIndex).Cells(1).Value <> "Boolean" Then
                AlarmGrid.Rows.Item(RowIndex).Cells(1).Value = "Boolean"
            End If
        ElseIf s = "Floatpoint" Then
            AlarmGrid.Rows.Item(RowIndex).Cells(1).ReadOnly = True
            AlarmGrid.Item(1, RowIndex).Style.ForeColor = Color.Silver
            If AlarmGrid.Rows.Item(RowIndex).Cells(1).Value <> "Analog" Then
                AlarmGrid.Rows.Item(RowIndex).Cells(1).Value = "Analog"
            End If
        Else
            AlarmGrid.Rows.Item(RowIndex).Cells(1).ReadOnly = False
            AlarmGrid.Item(1, RowIndex).Style.ForeColor = Color.Black
        End If

        ' In Boolean mode, the operator is fixed at "=" and column 7 at "0", and column 3 is
        ' clamped to 0 or 1 when it is numeric.
        If AlarmGrid.Rows.Item(RowIndex).Cells(1).Value = "Boolean" Then
            ' For a true Boolean source, the bit number in column 2 is locked at 0. For a wider
            ' source, it is editable and kept in range.
            If s = "Boolean" Then
                AlarmGrid.Item(2, RowIndex).Style.ForeColor = Color.Silver
                AlarmGrid.Rows.Item(RowIndex).Cells(2).ReadOnly = True
                AlarmGrid.Rows.Item(RowIndex).Cells(2).Value = 0
            Else
                AlarmGrid.Item(2, RowIndex).Style.ForeColor = Color.Black
                AlarmGrid.Rows.Item(RowIndex).Cells(2).ReadOnly = False
                ' Negative or non-numeric values become 0, as do values above 15 for the 16-bit
                ' type strings and above 31 for all others. For example, bit 20 on a "Signed
                ' int16" tag resets to 0, but stays 20 on "Signed int32".
                If IsNumeric(AlarmGrid.Rows.Item(RowIndex).Cells(2).Value) Then
                    If AlarmGrid.Rows.Item(RowIndex).Cells(2).Value < 0 Then
                        AlarmGrid.Rows.Item(RowIndex).Cells(2).Value = 0
                    End If
                    If (s = "Usigned int16" Or s = "Signed int16") And AlarmGrid.Rows.Item(RowIndex).Cells(2).Value > 15 Then
                        AlarmGrid.Rows.Item(RowIndex).Cells(2).Value = 0
                    End If
                    If AlarmGrid.Rows.Item(RowIndex).Cells(2).Value > 31 Then
                        AlarmGrid.Rows.Item(RowIndex).Cells(2).Value = 0
                    End If
                Else
                    AlarmGrid.Rows.Item(RowIndex).Cells(2).Value = 0
                End If
            End If
            If IsNumeric(AlarmGrid.Rows.Item(RowIndex).Cells(3).Value) Then
                If AlarmGrid.Rows.Item(RowIndex).Cells(3).Value < 0 Then
                    AlarmGrid.Rows.Item(RowIndex).Cells(3).Value = 0
                End If
                If AlarmGrid.Rows.Item(RowIndex).Cells(3).Value > 1 Then
                    AlarmGrid.Rows.Item(RowIndex).Cells(3).Value = 1
                End If
            End If

            AlarmGrid.Rows.Item(RowIndex).Cells(4).Value = "="
            AlarmGrid.Item(4, RowIndex).Style.ForeColor = Color.Silver
            AlarmGrid.Rows.Item(RowIndex).Cells(4).ReadOnly = True

            AlarmGrid.Rows.Item(RowIndex).Cells(7).Value = "0"
            AlarmGrid.Item(7, RowIndex).Style.ForeColor = Color.Silver
            AlarmGrid.Rows.Item(RowIndex).Cells(7).ReadOnly = True

        Else
            ' In Analog mode, the bit number is unused and locked at 0, while the operator becomes
            ' editable. Choosing "<>" locks column 7.
            AlarmGrid.Item(2, RowIndex).Style.ForeColor = Color.Silver
            AlarmGrid.Rows.Item(RowIndex).Cells(2).ReadOnly = True
            AlarmGrid.Rows.Item(RowIndex).Cells(2).Value = 0

            AlarmGrid.Item(4, RowIndex).Style.ForeColor = Color.Black
            AlarmGrid.Rows.Item(RowIndex).Cells(4).ReadOnly = False
            If AlarmGrid.Rows.Item(RowIndex).Cells(4).Value = "<>" Then
                AlarmGrid.Item(7, RowIndex).Style.ForeColor = Color.Silver
                AlarmGrid.Rows.Item(RowIndex).Cells(7).ReadOnly = True
            Else
                AlarmGrid.Item(7, RowIndex).Style.ForeColor = Color.Black
                AlarmGrid.Rows.Item(RowIndex).Cells(7).ReadOnly = False
            End If

            ' Values are checked with Tag_Creator.integer_kontrol for the source type. A rejected
            ' value becomes 0, and an accepted one is replaced by Tag_Creator.Ret_Sayi. Column 3
            ' is checked only when it is numeric, because it may hold a tag name instead.
            If IsNumeric(AlarmGrid.Rows.Item(RowIndex).Cells(3).Value) Then
                If Tag_Creator.integer_kontrol(s, AlarmGrid.Rows.Item(RowIndex).Cells(3).Value) = False Then
                    AlarmGrid.Rows.Item(RowIndex).Cells(3).Value = 0
                Else
                    AlarmGrid.Rows.Item(RowIndex).Cells(3).Value = Tag_Creator.Ret_Sayi
                End If
            End If

            If Tag_Creator.integer_kontrol(s, AlarmGrid.Rows.Item(RowIndex).Cells(7).Value) = False Then
                AlarmGrid.Rows.Item(RowIndex).Cells(7).Value = 0
            Else
                AlarmGrid.Rows.Item(RowIndex).Cells(7).Value = Tag_Creator.Ret_Sayi
            End If

        End If

    End Sub
    ''' <summary>
    ''' Writes one line per row: column 15, the fore and back ARGB values of columns 16, 17 and 18,
    ''' then column 19, all separated by "¶". Any exception is shown in a message box.
    ''' </summary>
    Private Sub ExportForClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportForClient.Click
        Try
            Dim myStream As System.IO.StreamWriter
            Dim saveFileDialog1 As New SaveFileDialog()
            saveFileDialog1.Filter = "Text files (*.txt)|*.txt"
            If saveFileDialog1.ShowDialog() = DialogResult.OK Then
                myStream = My.Computer.FileSystem.OpenTextFileWriter(saveFileDialog1.FileName, False)
                Dim txt As String
                For i As Integer = 0 To AlarmGrid.RowCount - 1
                    txt = AlarmGrid.Rows.Item(i).Cells(15).Value & "¶" & AlarmGrid.Item(16, i).Style.ForeColor.ToArgb & "¶" & AlarmGrid.Item(16, i).Style.BackColor.ToArgb & "¶"
                    txt = txt & AlarmGrid.Item(17, i).Style.ForeColor.ToArgb & "¶" & AlarmGrid.Item(17, i).Style.BackColor.ToArgb & "¶"
                    txt = txt & AlarmGrid.Item(18, i).Style.ForeColor.ToArgb & "¶" & AlarmGrid.Item(18, i).Style.BackColor.ToArgb & "¶"
                    txt = txt & AlarmGrid.Rows.Item(i).Cells(19).Value
                    myStream.WriteLine(txt)
                Next
                myStream.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' The tag list menu opens on a right click only when a tag is selected.
    ''' </summary>
    Private Sub ComboBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox1.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If ComboBox1.SelectedIndex > -1 Then
                TagListMenu.Show(MousePosition)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Finds the next row, after the current one, whose column 0 or column 3 text starts with the
    ''' search text, ignoring case. If none is found, f allows a single wrap-around pass from row 0
    ''' before giving up.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        Dim i As Integer
        Dim b As Integer = AlarmGrid.CurrentCell.RowIndex + 1
        Dim f As Boolean

        If b < 0 Then b = 0
L0:
        For i = b To AlarmGrid.RowCount - 1
            If AlarmGrid.Rows.Item(i).Cells(0).Value.ToString.ToLower.StartsWith(SearchText.Text.ToLower) Then
                AlarmGrid.CurrentCell = AlarmGrid.Rows.Item(i).Cells(0)
                Exit Sub
            ElseIf AlarmGrid.Rows.Item(i).Cells(3).Value.ToString.ToLower.StartsWith(SearchText.Text.ToLower) Then
                AlarmGrid.CurrentCell = AlarmGrid.Rows.Item(i).Cells(3)
                Exit Sub
            End If
        Next

        If f Then Exit Sub
        f = True
        b = 0
        GoTo L0
    End Sub
    ''' <summary>
    ''' The chosen font is stored on Button2 itself, so the button's Font property carries the
    ''' setting.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim FontDialog As New FontDialog
        FontDialog.Font = Button2.Font
        If FontDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Button2.Font = FontDialog.Font
        End If
    End Sub
End Class
