' Lists the tags in DataGridView1 that no other part of the application refers to, showing them in
' TreeView1 under a fixed header node. The click handler takes each tag name and searches cells of
' grids on the ControlPanel, AnaSayfa and Alarm forms, plus the list from UsedTagListYap. The
' first match jumps to the NextRow label and the tag is skipped; a tag with no match is added to
' the tree. Then every file ending in "ctg" in a folder derived from
' AnaSayfa.OpenFileDialog1.FileName is read, and each tag named in the first field of a line is
' removed from the tree. Because the other forms' grids are read directly, the result reflects
' only what they hold when the menu item is clicked.
Imports System.Data.OleDb
Imports System.Management
Imports System.IO
Imports System.Security.Cryptography
Imports System.IO.Ports

Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

    Private Sub UnusedTagToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnusedTagToolStripMenuItem.Click

        ' The wait cursor stays on through the whole search. It is set back to the default both in
        ' the Catch block and after the Try, so it is reset whether or not reading the category
        ' files fails.
        Cursor.Current = Cursors.WaitCursor
        TreeView1.Nodes.Clear()
        ' The header node sits at index 0. The category pass later starts its search at index 1,
        ' so this node is never removed even if a category line names the same text.
        TreeView1.Nodes.Add("Script Cannot Inspection")

        Dim k, i, m, n As Integer
        ' Character 2 separates the fields inside many of the grid cells and tags read below. Each
        ' such value is split on it before its parts are compared.
        Const Separator As String = ChrW(2)
        Dim ModuleCheck() As String
        Dim ModulePathCheck() As String, actionParams() As String
        Dim kontrolstring As String

        Dim usedTags As New ArrayList
        ' The returned list is searched with IndexOf further down. A tag found in it is treated as
        ' used, the same as a grid match.
        usedTags = UsedTagListYap()

        ' Column 1 of each DataGridView1 row holds the candidate tag name. Every check below
        ' either jumps to NextRow, which moves on to the next row, or falls through, which means
        ' the tag is unused.
        For k = 0 To DataGridView1.RowCount - 1
            kontrolstring = DataGridView1.Rows(k).Cells(1).Value

            ' A tag equal to the text of ControlPanel.ComboBox8 is skipped outright and never
            ' listed as unused.
            If kontrolstring = ControlPanel.ComboBox8.Text Then
                Continue For
            End If

            ' Report rows are checked in two ways. Columns 5 to 8 and 30 to 39 are compared whole.
            ' Column 9 is only split and searched when none of those columns matched in that row.
            For i = 0 To ControlPanel.ReportDatagrid.RowCount - 1
                If kontrolstring = ControlPanel.ReportDatagrid.Rows(i).Cells(5).Value Then
                    GoTo NextRow
                ElseIf kontrolstring = ControlPanel.ReportDatagrid.Rows(i).Cells(6).Value Then
                    GoTo NextRow
                ElseIf kontrolstring = ControlPanel.ReportDatagrid.Rows(i).Cells(7).Value Then
                    GoTo NextRow
                ElseIf kontrolstring = ControlPanel.ReportDatagrid.Rows(i).Cells(8).Value Then
                    GoTo NextRow
                ElseIf kontrolstring = ControlPanel.ReportDatagrid.Rows(i).Cells(30).Value Then
                    GoTo NextRow
                ElseIf kontrolstring = ControlPanel.ReportDatagrid.Rows(i).Cells(31).Value Then
                    GoTo NextRow
                ElseIf kontrolstring = ControlPanel.ReportDatagrid.Rows(i).Cells(32).Value Then
                    GoTo NextRow
                ElseIf kontrolstring = ControlPanel.ReportDatagrid.Rows(i).Cells(33).Value Then
                    GoTo NextRow
                ElseIf kontrolstring = ControlPanel.ReportDatagrid.Rows(i).Cells(34).Value Then
                    GoTo NextRow
                ElseIf kontrolstring = ControlPanel.ReportDatagrid.Rows(i).Cells(35).Value Then
                    GoTo NextRow
                ElseIf kontrolstring = ControlPanel.ReportDatagrid.Rows(i).Cells(36).Value Then
                    GoTo NextRow
                ElseIf kontrolstring = ControlPanel.ReportDatagrid.Rows(i).Cells(37).Value Then
                    GoTo NextRow
                ElseIf kontrolstring = ControlPanel.ReportDatagrid.Rows(i).Cells(38).Value Then
                    GoTo NextRow
                ElseIf kontrolstring = ControlPanel.ReportDatagrid.Rows(i).Cells(39).Value Then
                    GoTo NextRow
                Else
                    ModuleCheck = Split(ControlPanel.ReportDatagrid.Rows(i).Cells(9).Value, Separator)
                    ' The loop stops at Length - 2, so the last piece of the split is never
                    ' compared. For example, "A" & ChrW(2) & "B" & ChrW(2) splits into {"A", "B",
                    ' ""} and only "A" and "B" are checked.
                    For m = 0 To ModuleCheck.Length - 2
                        If kontrolstring = ModuleCheck(m) Then
                            GoTo NextRow
                        End If
                    Next


                End If
            Next

            ' Column 2 of each barcode reader row is compared whole against the tag name.
            For i = 0 To ControlPanel.BarcodeReaderGrid.RowCount - 1
                If kontrolstring = ControlPanel.BarcodeReaderGrid.Rows(i).Cells(2).Value Then
                    GoTo NextRow
                End If
            Next
            If usedTags.IndexOf(kontrolstring) > -1 Then
                Continue For
            End If

            ' The loop runs to RowCount - 2, so the last schedule row is not inspected. Columns 0
            ' and 1 are each matched either by their displayed value or by a Tag that starts with
            ' "Tag", in which case the field after the first separator is the tag name.
            For i = 0 To ControlPanel.ScheduleGrid.RowCount - 2
                If ControlPanel.ScheduleGrid.Rows(i).Cells(0).Value = kontrolstring Then
                    GoTo NextRow
                ElseIf ControlPanel.ScheduleGrid.Rows(i).Cells(0).Tag <> "" Then
                    ' The Tag is a separated string. For example, "Tag" & ChrW(2) & "Level1"
                    ' splits into {"Tag", "Level1"}, and "Level1" is compared.
                    If ControlPanel.ScheduleGrid.Rows(i).Cells(0).Tag.ToString().StartsWith("Tag") Then
                        ModuleCheck = Split(ControlPanel.ScheduleGrid.Rows(i).Cells(0).Tag, Separator)
                        If ModuleCheck(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    End If
                End If
                If ControlPanel.ScheduleGrid.Rows(i).Cells(1).Value = kontrolstring Then
                    GoTo NextRow
                ElseIf ControlPanel.ScheduleGrid.Rows(i).Cells(1).Tag <> "" Then
                    If ControlPanel.ScheduleGrid.Rows(i).Cells(1).Tag.ToString().StartsWith("Tag") Then
                        ModuleCheck = Split(ControlPanel.ScheduleGrid.Rows(i).Cells(1).Tag, Separator)
                        If ModuleCheck(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    End If
                End If

                ' Action entries have the form "Kind/params", where params are separated by
                ' backslashes. For ConsToTag only the second param is a tag. For TagToTag both
                ' params are tags. For E-mail and Sms every param except the last is compared. For
                ' example, "TagToTag/Level1\Level2" gives actionParams = {"Level1", "Level2"}.
                ModuleCheck = Split(ControlPanel.ScheduleGrid.Rows(i).Cells(4).Tag, Separator)
                ' Each action in column 4's Tag is split on "/" into a kind and its parameters.
                ' The kind then chooses which of the backslash-separated parameters count as tag
                ' names.
                For m = 0 To ModuleCheck.Length - 2
                    ModulePathCheck = Split(ModuleCheck(m), "/")
                    If ModulePathCheck(0) = "ConsToTag" Then
                        actionParams = Split(ModulePathCheck(1), "\")
                        If actionParams(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    ElseIf ModulePathCheck(0) = "TagToTag" Then
                        actionParams = Split(ModulePathCheck(1), "\")
                        If actionParams(0) = kontrolstring Then
                            GoTo NextRow
                        End If
                        If actionParams(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    ElseIf ModulePathCheck(0) = "E-mail" Or ModulePathCheck(0) = "Sms" Then
                        actionParams = Split(ModulePathCheck(1), "\")
                        For n = 0 To actionParams.Length - 2
                            If actionParams(n) = kontrolstring Then
                                GoTo NextRow
                            End If
                        Next
                    End If
                Next
            Next

            ' Each AnaSayfa.DataGridView2 row is searched in several places. Cell 20 holds actions
            ' in the same format as the schedule actions. Cells 21 to 31 hold separated tag lists.
            ' Cells 13 and 17 are read only for active rows. Cells 22, 23 and 29 to 31 may carry a
            ' "Tag" entry in their Tag property.
            For i = 0 To AnaSayfa.DataGridView2.RowCount - 1


                ModuleCheck = Split(AnaSayfa.DataGridView2.Rows(i).Cells(20).Value, Separator)
                For m = 0 To ModuleCheck.Length - 2
                    ModulePathCheck = Split(ModuleCheck(m), "/")

                    If ModulePathCheck(0) = "ConsToTag" Then
                        actionParams = Split(ModulePathCheck(1), "\")
                        If actionParams(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    ElseIf ModulePathCheck(0) = "TagToTag" Then
                        actionParams = Split(ModulePathCheck(1), "\")
                        If actionParams(0) = kontrolstring Then
                            GoTo NextRow
                        End If
                        If actionParams(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    ElseIf ModulePathCheck(0) = "E-mail" Or ModulePathCheck(0) = "Sms" Then
                        actionParams = Split(ModulePathCheck(1), "\")
                        For n = 0 To actionParams.Length - 2
                            If actionParams(n) = kontrolstring Then
                                GoTo NextRow
                            End If
                        Next
                    End If
                Next
                ' Unlike the action lists, every piece of these split cells is compared, including
                ' the last, because the loop runs to Length - 1.
                For m = 21 To 31
                    ModuleCheck = Split(AnaSayfa.DataGridView2.Rows(i).Cells(m).Value, Separator)
                    For n = 0 To ModuleCheck.Length - 1
                        If kontrolstring = ModuleCheck(n) Then
                            GoTo NextRow
                        End If
                    Next
                Next

                ' Only rows whose cell 1 starts with "Active" have cells 13 and 17 searched.
                ' Inactive rows cannot keep a tag in use through these two cells.
                If AnaSayfa.DataGridView2.Rows(i).Cells(1).Value.ToString().StartsWith("Active") Then
                    ModuleCheck = Split(AnaSayfa.DataGridView2.Rows(i).Cells(13).Value, Separator)
                    For m = 0 To ModuleCheck.Length - 2
                        ' An entry in cell 13 is split on "/". Its third part is a single tag, and
                        ' its second part is a comma-separated list of tags. For example,
                        ' "x/T1,T2/T3" matches T1, T2 or T3.
                        ModulePathCheck = Split(ModuleCheck(m), "/")
                        If ModulePathCheck(2) = kontrolstring Then
                            GoTo NextRow
                        End If
                        ModulePathCheck = Split(ModulePathCheck(1), ",")
                        If Array.IndexOf(ModulePathCheck, kontrolstring) > -1 Then
                            GoTo NextRow
                        End If
                    Next

                    ModuleCheck = Split(AnaSayfa.DataGridView2.Rows(i).Cells(17).Value, Separator)
                    For m = 0 To ModuleCheck.Length - 2
                        ' For cell 17 only the third "/" part of each entry is compared. The
                        ' second part is not searched here.
                        ModulePathCheck = Split(ModuleCheck(m), "/")
                        If ModulePathCheck(2) = kontrolstring Then
                            GoTo NextRow
                        End If
                    Next
                End If

                ' Each of these cell Tags is used only when it starts with "Tag". The field after
                ' the first separator is then compared, the same way as for the schedule cells.
                If AnaSayfa.DataGridView2.Rows(i).Cells(22).Tag <> "" Then
                    If AnaSayfa.DataGridView2.Rows(i).Cells(22).Tag.ToString().StartsWith("Tag") Then
                        ModuleCheck = Split(AnaSayfa.DataGridView2.Rows(i).Cells(22).Tag, Separator)
                        If ModuleCheck(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    End If
                End If
                If AnaSayfa.DataGridView2.Rows(i).Cells(23).Tag <> "" Then
                    If AnaSayfa.DataGridView2.Rows(i).Cells(23).Tag.ToString().StartsWith("Tag") Then
                        ModuleCheck = Split(AnaSayfa.DataGridView2.Rows(i).Cells(23).Tag, Separator)
                        If ModuleCheck(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    End If
                End If

                If AnaSayfa.DataGridView2.Rows(i).Cells(29).Tag <> "" Then
                    If AnaSayfa.DataGridView2.Rows(i).Cells(29).Tag.ToString().StartsWith("Tag") Then
                        ModuleCheck = Split(AnaSayfa.DataGridView2.Rows(i).Cells(29).Tag, Separator)
                        If ModuleCheck(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    End If
                End If

                If AnaSayfa.DataGridView2.Rows(i).Cells(30).Tag <> "" Then
                    If AnaSayfa.DataGridView2.Rows(i).Cells(30).Tag.ToString().StartsWith("Tag") Then
                        ModuleCheck = Split(AnaSayfa.DataGridView2.Rows(i).Cells(30).Tag, Separator)
                        If ModuleCheck(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    End If
                End If

                If AnaSayfa.DataGridView2.Rows(i).Cells(31).Tag <> "" Then
                    If AnaSayfa.DataGridView2.Rows(i).Cells(31).Tag.ToString().StartsWith("Tag") Then
                        ModuleCheck = Split(AnaSayfa.DataGridView2.Rows(i).Cells(31).Tag, Separator)
                        If ModuleCheck(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    End If
                End If

            Next
            ' TSDatagrid rows have their separated tag lists in cells 21 to 28, where every piece
            ' is compared. Cell 29 holds actions in the same format as the other action cells.
            For i = 0 To AnaSayfa.TSDatagrid.RowCount - 1


                For m = 21 To 28
                    ModuleCheck = Split(AnaSayfa.TSDatagrid.Rows(i).Cells(m).Value, Separator)
                    For n = 0 To ModuleCheck.Length - 1
                        If kontrolstring = ModuleCheck(n) Then
                            GoTo NextRow
                        End If
                    Next
                Next


                ModuleCheck = Split(AnaSayfa.TSDatagrid.Rows(i).Cells(29).Value, Separator)
                For m = 0 To ModuleCheck.Length - 2
                    ModulePathCheck = Split(ModuleCheck(m), "/")
                    If ModulePathCheck(0) = "ConsToTag" Then
                        actionParams = Split(ModulePathCheck(1), "\")
                        If actionParams(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    ElseIf ModulePathCheck(0) = "TagToTag" Then
                        actionParams = Split(ModulePathCheck(1), "\")
                        If actionParams(0) = kontrolstring Then
                            GoTo NextRow
                        End If
                        If actionParams(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    ElseIf ModulePathCheck(0) = "E-mail" Or ModulePathCheck(0) = "Sms" Then
                        actionParams = Split(ModulePathCheck(1), "\")
                        For n = 0 To actionParams.Length - 2
                            If actionParams(n) = kontrolstring Then
                                GoTo NextRow
                            End If
                        Next
                    End If
                Next
            Next


            ' An alarm row counts as a reference if cell 0, 3, 20 or 21 equals the tag. It also
            ' counts if cell 10 or 12 contains an action naming it, if cell 5 matches by value or
            ' by "Tag" entry, or if cell 15 names it.
            For i = 0 To Alarm.AlarmGrid.RowCount - 1
                If kontrolstring = Alarm.AlarmGrid.Rows(i).Cells(0).Value Then
                    GoTo NextRow
                ElseIf kontrolstring = Alarm.AlarmGrid.Rows(i).Cells(3).Value Then
                    GoTo NextRow
                ElseIf kontrolstring = Alarm.AlarmGrid.Rows(i).Cells(20).Value Then
                    GoTo NextRow
                ElseIf kontrolstring = Alarm.AlarmGrid.Rows(i).Cells(21).Value Then
                    GoTo NextRow
                End If


                ModuleCheck = Split(Alarm.AlarmGrid.Rows(i).Cells(10).Value, Separator)
                For m = 0 To ModuleCheck.Length - 2
                    ModulePathCheck = Split(ModuleCheck(m), "/")

                    If ModulePathCheck(0) = "ConsToTag" Then
                        actionParams = Split(ModulePathCheck(1), "\")
                        If actionParams(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    ElseIf ModulePathCheck(0) = "TagToTag" Then
                        actionParams = Split(ModulePathCheck(1), "\")
                        If actionParams(0) = kontrolstring Then
                            GoTo NextRow
                        End If
                        If actionParams(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    ElseIf ModulePathCheck(0) = "E-mail" Or ModulePathCheck(0) = "Sms" Then
                        actionParams = Split(ModulePathCheck(1), "\")
                        For n = 0 To actionParams.Length - 2
                            If actionParams(n) = kontrolstring Then
                                GoTo NextRow
                            End If
                        Next
                    End If
                Next

                ModuleCheck = Split(Alarm.AlarmGrid.Rows(i).Cells(12).Value, Separator)
                For m = 0 To ModuleCheck.Length - 2
                    ModulePathCheck = Split(ModuleCheck(m), "/")

                    If ModulePathCheck(0) = "ConsToTag" Then
                        actionParams = Split(ModulePathCheck(1), "\")
                        If actionParams(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    ElseIf ModulePathCheck(0) = "TagToTag" Then
                        actionParams = Split(ModulePathCheck(1), "\")
                        If actionParams(0) = kontrolstring Then
                            GoTo NextRow
                        End If
                        If actionParams(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    ElseIf ModulePathCheck(0) = "E-mail" Or ModulePathCheck(0) = "Sms" Then
                        actionParams = Split(ModulePathCheck(1), "\")
                        For n = 0 To actionParams.Length - 2
                            If actionParams(n) = kontrolstring Then
                                GoTo NextRow
                            End If
                        Next
                    End If
                Next

                If Alarm.AlarmGrid.Rows(i).Cells(5).Value = kontrolstring Then
                    GoTo NextRow
                ElseIf Alarm.AlarmGrid.Rows(i).Cells(5).Tag <> "" Then
                    If Alarm.AlarmGrid.Rows(i).Cells(5).Tag.ToString().StartsWith("Tag") Then
                        ModuleCheck = Split(Alarm.AlarmGrid.Rows(i).Cells(5).Tag, Separator)
                        If ModuleCheck(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    End If
                End If

                ' Cell 15 is split on "/". If its first part is "True", the loop exits on its
                ' first pass and nothing in the cell is checked. Otherwise each part except the
                ' last that starts with "Tag Name:" supplies the text after the colon. For
                ' example, "False/Tag Name:Pump1/" checks "Pump1".
                ModuleCheck = Split(Alarm.AlarmGrid.Rows(i).Cells(15).Value, "/")
                For m = 0 To ModuleCheck.Length - 2
                    If ModuleCheck(0) = "True" Then
                        Exit For
                    End If
                    If ModuleCheck(m).StartsWith("Tag Name:") Then
                        ModulePathCheck = Split(ModuleCheck(m), ":")
                        If ModulePathCheck(1) = kontrolstring Then
                            GoTo NextRow
                        End If
                    End If
                Next
            Next

            ' Cells 3 and 4 of each DataGridView5 row are compared whole. This is the last search
            ' before a tag is declared unused.
            For i = 0 To ControlPanel.DataGridView5.RowCount - 1
                If kontrolstring = ControlPanel.DataGridView5.Rows(i).Cells(3).Value Then
                    GoTo NextRow
                ElseIf kontrolstring = ControlPanel.DataGridView5.Rows(i).Cells(4).Value Then
                    GoTo NextRow
                End If

            Next
            ' This is reached only when no search above found the tag, so the tag is listed as
            ' unused.
            TreeView1.Nodes.Add(kontrolstring)

' The label sits just before Next, so every GoTo NextRow ends the checks for the current tag and
' moves on to the following DataGridView1 row.
NextRow:
        Next

        Try
            Dim Path1 As String
            Dim newDataFile As StreamReader
            Dim newDataToProcess As String
            Dim lines() As String = Nothing
            Path1 = AnaSayfa.OpenFileDialog1.FileName
            ' The last four characters of the chosen file name are dropped and a backslash is
            ' added, giving a folder of the same name. For example, "Proj.abc" becomes "Proj\".
            Path1 = Mid(Path1, 1, Path1.Length - 4) & "\"
            lines = Directory.GetFiles(Path1)
            For Each line In lines
                ' Mid takes the last three characters, so only files whose names end in "ctg" are
                ' read.
                If Mid(line, line.Length - 2, 3) = "ctg" Then
                    newDataFile = AnaSayfa.GetStreamReader(line)


                    While newDataFile.Peek() >= 0
                        newDataToProcess = newDataFile.ReadLine()
                        ' Each category line must split on "¶" into at least three fields. Only
                        ' the first field, a tag name, is used here.
                        ModuleCheck = Split(newDataToProcess, "¶")
                        ' On a short line the file name and a message are shown, and the jump to
                        ' lobi stops reading that file. Nodes already removed from earlier lines
                        ' stay removed, and the next file is still processed.
                        If ModuleCheck.Length < 3 Then
                            line = line & " Category file is wrong!"
                            MsgBox(line)
                            GoTo lobi
                        End If
                        ' The search starts at 1 to skip the header node. Only the first node with
                        ' matching text is removed, so a tag listed twice in the tree would need
                        ' two category lines to be fully removed.
                        For k = 1 To TreeView1.Nodes.Count - 1
                            If TreeView1.Nodes(k).Text = ModuleCheck(0) Then
                                TreeView1.Nodes.Remove(TreeView1.Nodes(k))
                                Exit For
                            End If
                        Next

                    End While
lobi:
                    ' The reader is closed both when a file is read to its end and when the jump
                    ' to lobi cuts reading short.
                    newDataFile.Close()


                End If
            Next

            TreeView1.ExpandAll()

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox(ex.Message)
        End Try

        Cursor.Current = Cursors.Default
    End Sub


End Class
