' Compiled only when the Config constant is not "Lite", this part of the script editor form does
' three jobs. It lists where the current script is referenced across grids on other forms, keeps
' an undo/redo history, and re-parses edited text. crossreferance fills TreeView1 from
' ControlPanel, AnaSayfa, Alarm and schedule data. Keyboard and mouse handlers push snapshots of
' text, caret and language index into parallel arrays that the undo and redo buttons walk back and
' forth. Paste, undo and redo set the shared blok_ flag so that txtSourceCode_TextChanged skips
' its per-line parse while they run their own parsing.
#If Config <> "Lite" Then
Imports Microsoft.VisualBasic.FileIO
Imports System.Text.RegularExpressions

Partial Public Class ScriptWriter
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Raised by txtSourceCode_TextChanged on each edit that is not under blok_.
    ''' </summary>
    Dim kaydet As Boolean
    ''' <summary>
    ''' Set by undo and redo only when restoring a snapshot will change ToolStripComboBox1's
    ''' selected language index.
    ''' </summary>
    Dim blok As Boolean

    ''' <summary>
    ''' undo_cnt indexes the snapshot currently shown, and undo_max is the highest index redo may
    ''' reach. Taking a new snapshot drops any redo steps by making the two equal.
    ''' </summary>
    Dim undo_cnt As Integer
    Dim undo_max As Integer
    ''' <summary>
    ''' Parallel arrays indexed by undo_cnt, holding the text, caret position and ToolStripComboBox1
    ''' index of each snapshot. undo_kaydet writes up to index 100 before shifting, so each must
    ''' hold at least 101 entries.
    ''' </summary>
    Dim undo_str() As String
    Dim undo_crs() As Integer
    Dim undo_tip() As Integer


    ''' <summary>
    ''' Rebuilds TreeView1 with one root per kind of reference (control panel event, screen event,
    ''' function, ActiveX event, alarm, schedule) and one child per place that names the script.
    ''' Each root is found by text or added on first use, so a root appears only if something refers
    ''' to the script.
    ''' </summary>
    Private Sub crossreferance(ByVal script_ismi As String)
        ' With On Error Resume Next, a failing lookup or split skips that statement instead of
        ' ending the rebuild.
        On Error Resume Next
        Dim i, j, sy As Integer
        Dim str As String
        Dim tmp(), tmp_() As String

        TreeView1.Nodes.Clear()

        ' Scans backward for the last backslash, then keeps the characters after it minus the last
        ' four. For example, "C:\S\Pump.vbs" (13 chars) hits the backslash at i = 8 and becomes
        ' Mid(s, 6, 4) = "Pump".
        For i = 0 To script_ismi.Length
            If Mid(script_ismi, script_ismi.Length - i, 1) = "\" Then
                script_ismi = Mid(script_ismi, script_ismi.Length - i + 1, i - 4)
                Exit For
            End If
        Next



        ' Each of the six ControlPanel combo boxes is a trigger slot; a match adds a child named
        ' after that slot under "Control Panel".
        If ControlPanel.ComboBox1.SelectedItem = script_ismi Then
            ' Find-or-create idiom used throughout: if no root has the text, the loop ends with j
            ' equal to Nodes.Count, which triggers the Add and points j at the new last node.
            For j = 0 To TreeView1.Nodes.Count - 1
                If TreeView1.Nodes(j).Text = "Control Panel" Then Exit For
            Next
            If j = TreeView1.Nodes.Count Then
                TreeView1.Nodes.Add("Control Panel")
                j = TreeView1.Nodes.Count - 1
            End If

            TreeView1.Nodes(j).Nodes.Add("Runtime Start Up")
        End If

        If ControlPanel.ComboBox2.SelectedItem = script_ismi Then
            For j = 0 To TreeView1.Nodes.Count - 1
                If TreeView1.Nodes(j).Text = "Control Panel" Then Exit For
            Next
            If j = TreeView1.Nodes.Count Then
                TreeView1.Nodes.Add("Control Panel")
                j = TreeView1.Nodes.Count - 1
            End If

            TreeView1.Nodes(j).Nodes.Add("Time Based")
        End If

        If ControlPanel.ComboBox3.SelectedItem = script_ismi Then
            For j = 0 To TreeView1.Nodes.Count - 1
                If TreeView1.Nodes(j).Text = "Control Panel" Then Exit For
            Next
            If j = TreeView1.Nodes.Count Then
                TreeView1.Nodes.Add("Control Panel")
                j = TreeView1.Nodes.Count - 1
            End If

            TreeView1.Nodes(j).Nodes.Add("Every Minute")
        End If

        If ControlPanel.ComboBox4.SelectedItem = script_ismi Then
            For j = 0 To TreeView1.Nodes.Count - 1
                If TreeView1.Nodes(j).Text = "Control Panel" Then Exit For
            Next
            If j = TreeView1.Nodes.Count Then
                TreeView1.Nodes.Add("Control Panel")
                j = TreeView1.Nodes.Count - 1
            End If

            TreeView1.Nodes(j).Nodes.Add("Every Hour")
        End If

        If ControlPanel.ComboBox5.SelectedItem = script_ismi Then
            For j = 0 To TreeView1.Nodes.Count - 1
                If TreeView1.Nodes(j).Text = "Control Panel" Then Exit For
            Next
            If j = TreeView1.Nodes.Count Then
                TreeView1.Nodes.Add("Control Panel")
                j = TreeView1.Nodes.Count - 1
            End If

            TreeView1.Nodes(j).Nodes.Add("Every Day")
        End If

        If ControlPanel.ComboBox6.SelectedItem = script_ismi Then
            For j = 0 To TreeView1.Nodes.Count - 1
                If TreeView1.Nodes(j).Text = "Control Panel" Then Exit For
            Next
            If j = TreeView1.Nodes.Count Then
                TreeView1.Nodes.Add("Control Panel")
                j = TreeView1.Nodes.Count - 1
            End If

            TreeView1.Nodes(j).Nodes.Add("Runtime Shut Down")
        End If

        ' Cells 11, 12 and 13 of each AnaSayfa.DataGridView1 row name the scripts for loading,
        ' refresh and closing. The child text is that row's cell 1.
        For i = 0 To AnaSayfa.DataGridView1.RowCount - 1
            If AnaSayfa.DataGridView1.Rows(i).Cells(11).Value = script_ismi Then
                For j = 0 To TreeView1.Nodes.Count - 1
                    If TreeView1.Nodes(j).Text = "Screen Loading" Then Exit For
                Next
                If j = TreeView1.Nodes.Count Then
                    TreeView1.Nodes.Add("Screen Loading")
                    j = TreeView1.Nodes.Count - 1
                End If

                TreeView1.Nodes(j).Nodes.Add(AnaSayfa.DataGridView1.Rows(i).Cells(1).Value)
            End If

            If AnaSayfa.DataGridView1.Rows(i).Cells(12).Value = script_ismi Then
                For j = 0 To TreeView1.Nodes.Count - 1
                    If TreeView1.Nodes(j).Text = "Screen Refresh" Then Exit For
                Next
                If j = TreeView1.Nodes.Count Then
                    TreeView1.Nodes.Add("Screen Refresh")
                    j = TreeView1.Nodes.Count - 1
                End If

                TreeView1.Nodes(j).Nodes.Add(AnaSayfa.DataGridView1.Rows(i).Cells(1).Value)
            End If

            If AnaSayfa.DataGridView1.Rows(i).Cells(13).Value = script_ismi Then
                For j = 0 To TreeView1.Nodes.Count - 1
                    If TreeView1.Nodes(j).Text = "Screen Closing" Then Exit For
                Next
                If j = TreeView1.Nodes.Count Then
                    TreeView1.Nodes.Add("Screen Closing")
                    j = TreeView1.Nodes.Count - 1
                End If

                TreeView1.Nodes(j).Nodes.Add(AnaSayfa.DataGridView1.Rows(i).Cells(1).Value)
            End If
        Next

        For i = 0 To AnaSayfa.DataGridView2.RowCount - 1
            ' Cell 20 holds entries separated by Chr(2), each shaped "kind/name". The list ends
            ' with a separator, so the last element is empty and the loop stops at Length - 2.
            tmp = Split(AnaSayfa.DataGridView2.Rows(i).Cells(20).Value, Chr(2))
            For j = 0 To tmp.Length - 2
                tmp_ = Split(tmp(j), "/")
                If tmp_(0) = "Script" Then
                    If tmp_(1) = script_ismi Then
                        For sy = 0 To TreeView1.Nodes.Count - 1
                            If TreeView1.Nodes(sy).Text = "Function" Then Exit For
                        Next
                        If sy = TreeView1.Nodes.Count Then
                            TreeView1.Nodes.Add("Function")
                            sy = TreeView1.Nodes.Count - 1
                        End If

                        ' The child reads "cell0 / cell1" of the referring row.
                        str = AnaSayfa.DataGridView2.Rows(i).Cells(0).Value & " / " & AnaSayfa.DataGridView2.Rows(i).Cells(1).Value
                        TreeView1.Nodes(sy).Nodes.Add(str)
                    End If
                End If
            Next

            ' Only rows whose cell 1 starts with "Active" are checked for ActiveX event scripts in
            ' cell 18.
            If AnaSayfa.DataGridView2.Rows(i).Cells(1).Value.ToString.StartsWith("Active") Then
                If Not AnaSayfa.DataGridView2.Rows(i).Cells(18).Value = "" Then
                    tmp = Split(AnaSayfa.DataGridView2.Rows(i).Cells(18).Value, Chr(2))
                    For j = 0 To tmp.Length - 2
                        tmp_ = Split(tmp(j), "/")
                        ' Here the name part carries a four-character suffix, which is cut off
                        ' before comparing with the script name.
                        If Mid(tmp_(1), 1, tmp_(1).Length - 4) = script_ismi Then
                            For sy = 0 To TreeView1.Nodes.Count - 1
                                If TreeView1.Nodes(sy).Text = "ActiveX Event" Then Exit For
                            Next
                            If sy = TreeView1.Nodes.Count Then
                                TreeView1.Nodes.Add("ActiveX Event")
                                sy = TreeView1.Nodes.Count - 1
                            End If

                            str = AnaSayfa.DataGridView2.Rows(i).Cells(0).Value & " / " & AnaSayfa.DataGridView2.Rows(i).Cells(1).Value
                            TreeView1.Nodes(sy).Nodes.Add(str)
                        End If


                    Next
                End If
            End If
        Next
        ' TSDatagrid rows use cell 29 for their entry list and share the "Function" root with
        ' DataGridView2. Their child text adds cell 20 between cells 0 and 1.
        For i = 0 To AnaSayfa.TSDatagrid.RowCount - 1
            tmp = Split(AnaSayfa.TSDatagrid.Rows(i).Cells(29).Value, Chr(2))
            For j = 0 To tmp.Length - 2
                tmp_ = Split(tmp(j), "/")
                If tmp_(0) = "Script" Then
                    If tmp_(1) = script_ismi Then
                        For sy = 0 To TreeView1.Nodes.Count - 1
                            If TreeView1.Nodes(sy).Text = "Function" Then Exit For
                        Next
                        If sy = TreeView1.Nodes.Count Then
                            TreeView1.Nodes.Add("Function")
                            sy = TreeView1.Nodes.Count - 1
                        End If

                        str = AnaSayfa.TSDatagrid.Rows(i).Cells(0).Value & " / " & AnaSayfa.TSDatagrid.Rows(i).Cells(20).Value & " / " & AnaSayfa.TSDatagrid.Rows(i).Cells(1).Value
                        TreeView1.Nodes(sy).Nodes.Add(str)
                    End If
                End If
            Next
        Next

        For i = 0 To Alarm.AlarmGrid.RowCount - 1
            tmp = Split(Alarm.AlarmGrid.Rows(i).Cells(10).Value, Chr(2))
            For j = 0 To tmp.Length - 2
                tmp_ = Split(tmp(j), "/")
                If tmp_(0) = "Script" Then
                    If tmp_(1) = script_ismi Then
                        For sy = 0 To TreeView1.Nodes.Count - 1
                            If TreeView1.Nodes(sy).Text = "Alarm Activate Function" Then Exit For
                        Next
                        If sy = TreeView1.Nodes.Count Then
                            TreeView1.Nodes.Add("Alarm Activate Function")
                            sy = TreeView1.Nodes.Count - 1
                        End If

                        str = "Line " & i + 1
                        TreeView1.Nodes(sy).Nodes.Add(str)
                    End If
                End If
            Next

            tmp = Split(Alarm.AlarmGrid.Rows(i).Cells(12).Value, Chr(2))
            For j = 0 To tmp.Length - 2
                tmp_ = Split(tmp(j), "/")
                If tmp_(0) = "Script" Then
                    If tmp_(1) = script_ismi Then
                        For sy = 0 To TreeView1.Nodes.Count - 1
                            If TreeView1.Nodes(sy).Text = "Alarm Deactivate Function" Then Exit For
                        Next
                        If sy = TreeView1.Nodes.Count Then
                            TreeView1.Nodes.Add("Alarm Deactivate Function")
                            sy = TreeView1.Nodes.Count - 1
                        End If

                        str = "Line " & i + 1
                        TreeView1.Nodes(sy).Nodes.Add(str)
                    End If
                End If
            Next
        Next

        ' Stops one row short of RowCount, reads the entry list from the Tag of cell 4, and labels
        ' children with the 0-based row index, unlike the alarm branch.
        For i = 0 To ControlPanel.ScheduleGrid.RowCount - 2
            If ControlPanel.ScheduleGrid.Rows(i).Cells(4).Tag <> "" Then
                tmp = Split(ControlPanel.ScheduleGrid.Rows(i).Cells(4).Tag, Chr(2))
                For j = 0 To tmp.Length - 2
                    tmp_ = Split(tmp(j), "/")
                    If tmp_(0) = "Script" Then
                        If tmp_(1) = script_ismi Then
                            For sy = 0 To TreeView1.Nodes.Count - 1
                                If TreeView1.Nodes(sy).Text = "Schedule" Then Exit For
                            Next
                            If sy = TreeView1.Nodes.Count Then
                                TreeView1.Nodes.Add("Schedule")
                                sy = TreeView1.Nodes.Count - 1
                            End If

                            str = "Line " & i
                            TreeView1.Nodes(sy).Nodes.Add(str)
                        End If
                    End If
                Next
            End If
        Next

        TreeView1.ExpandAll()
    End Sub



    ''' <summary>
    ''' Snapshots only when the text differs from the current snapshot, so arrow keys and other
    ''' non-editing keys add no history.
    ''' </summary>
    Private Sub txtSourceCode_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSourceCode.KeyUp
        If undo_str(undo_cnt) <> txtSourceCode.Text Then undo_kaydet()
    End Sub

    ''' <summary>
    ''' Snapshots on every mouse release, even without a text change, so that caret moves made with
    ''' the mouse are recorded too.
    ''' </summary>
    Private Sub txtSourceCode_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtSourceCode.MouseUp
        undo_kaydet()
    End Sub
    ''' <summary>
    ''' Advances to a new slot and records text, caret and language index. Setting undo_max here
    ''' discards any redo steps beyond this point.
    ''' </summary>
    Private Sub undo_kaydet()
        undo_cnt += 1
        undo_max = undo_cnt
        undo_str(undo_cnt) = txtSourceCode.Text
        undo_crs(undo_cnt) = txtSourceCode.SelectionStart
        undo_tip(undo_cnt) = ToolStripComboBox1.SelectedIndex
        ToolStripButton1.Enabled = True
        ToolStripButton2.Enabled = False
        ' Once the index passes 99, every entry shifts down by one, dropping the oldest. For
        ' example, at undo_cnt = 100 slot 0 is lost and the newest entry moves to 99, keeping at
        ' most 100 steps.
        If undo_cnt > 99 Then
            For i As Integer = 0 To 99
                undo_str(i) = undo_str(i + 1)
                undo_crs(i) = undo_crs(i + 1)
                undo_tip(i) = undo_tip(i + 1)
            Next
            undo_cnt = 99
            undo_max = 99
        End If

        ' Both save actions are disabled after each snapshot.
        SaveScript.Enabled = False
        SaveAsScript.Enabled = False

    End Sub

    ''' <summary>
    ''' Undo: moves one snapshot back, clamping at 0 and disabling itself there. Redo becomes
    ''' available whenever the index is below undo_max.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        undo_cnt -= 1
        If undo_cnt <= 0 Then
            undo_cnt = 0
            ToolStripButton1.Enabled = False
        End If
        If undo_cnt < undo_max Then ToolStripButton2.Enabled = True


        txtSourceCode.Text = undo_str(undo_cnt)

        ' blok is raised only when the language index will really change, before it is applied.
        If ToolStripComboBox1.SelectedIndex <> undo_tip(undo_cnt) Then blok = True
        ToolStripComboBox1.SelectedIndex = undo_tip(undo_cnt)
        ' blok_ keeps txtSourceCode_TextChanged from running its single-line parse while the whole
        ' restored text is parsed at once.
        blok_ = True
        Parse_full(False)
        txtSourceCode.Focus()

        ' The caret is restored after Focus, so the restored position is the one left in the box.
        txtSourceCode.SelectionStart = undo_crs(undo_cnt)


    End Sub

    ''' <summary>
    ''' Redo: moves one snapshot forward, clamping at undo_max and disabling itself there. Undo is
    ''' always re-enabled.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        undo_cnt += 1
        ToolStripButton1.Enabled = True
        If undo_cnt >= undo_max Then
            undo_cnt = undo_max
            ToolStripButton2.Enabled = False
        End If

        txtSourceCode.Text = undo_str(undo_cnt)

        If ToolStripComboBox1.SelectedIndex <> undo_tip(undo_cnt) Then blok = True
        ToolStripComboBox1.SelectedIndex = undo_tip(undo_cnt)

        blok_ = True
        Parse_full(False)
        txtSourceCode.Focus()

        txtSourceCode.SelectionStart = undo_crs(undo_cnt)


    End Sub

    ''' <summary>
    ''' Handles Ctrl+V, Ctrl+Z and Ctrl+Y. Each sets e.Handled so the box's own paste and undo do
    ''' not also run.
    ''' </summary>
    Private Sub txtSourceCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSourceCode.KeyDown
        On Error Resume Next

        Dim i As Integer
        If e.Modifiers = Keys.Control Then

            Select Case e.KeyCode
                Case 86 'V
                    Dim tmp_str As String

                    blok_ = True

                    ' WM_SETREDRAW 0 freezes painting during the paste and parse, and the matching
                    ' 1 below plus Invalidate repaints once at the end.
                    SendMessage(txtSourceCode.Handle, WM_SETREDRAW, 0, IntPtr.Zero)

                    Dim cursor As Integer = txtSourceCode.SelectionStart
                    ' The caret line is taken before pasting, because pasted lines are re-parsed
                    ' starting from it.
                    Dim cursorSatir As Integer = txtSourceCode.GetLineFromCharIndex(cursor)

                    tmp_str = Clipboard.GetText

                    Dim tmp_str_ As String = ""
                    ' Rebuilds the clipboard text one character at a time, turning the character
                    ' codes tested below into straight double or single quotes and copying all
                    ' others unchanged.
                    For i = 1 To tmp_str.Length
                        If Asc(Mid(tmp_str, i, 1)) = 168 Then
                            tmp_str_ &= Chr(34)
                        ElseIf Mid(tmp_str, i, 1) = Chr(147) Or Mid(tmp_str, i, 1) = Chr(148) Then
                            tmp_str_ &= Chr(34)
                        ElseIf Asc(Mid(tmp_str, i, 1)) = 145 Then
                            tmp_str_ &= "'"
                        Else
                            tmp_str_ &= Mid(tmp_str, i, 1)
                        End If
                    Next
                    ' The cleaned text is written back to the clipboard so that Paste inserts the
                    ' converted version.
                    Clipboard.SetText(tmp_str_)


                    Dim rgx0 As New Regex("\n")
                    Dim lines() As String = rgx0.Split(tmp_str_)

                    cursor = txtSourceCode.SelectionStart
                    Dim myf As System.Windows.Forms.DataFormats.Format = System.Windows.Forms.DataFormats.GetFormat(System.Windows.Forms.DataFormats.Text)
                    txtSourceCode.Paste(myf)

                    Dim rgx1 As New Regex("\n")
                    Dim lines1() As String = rgx1.Split(txtSourceCode.Text)

                    ' A paste of more than five lines re-parses the whole document. Shorter pastes
                    ' re-parse just the lines from the caret line onward, one per pasted line,
                    ' using the VB parser when index 0 is selected and the C parser otherwise.
                    If lines.Length > 5 Then
                        Parse_full(True)
                    Else
                        For i = 0 To lines.Length - 1
                            ' Skips line indexes past the end of the box's text.
                            If lines1.Length > cursorSatir + i Then
                                If ToolStripComboBox1.SelectedIndex = 0 Then
                                    ParseLine_Vb2(lines1(cursorSatir + i), cursorSatir + i)
                                Else
                                    ParseLine_C2(lines1(cursorSatir + i), cursorSatir + i)
                                End If
                            End If
                        Next
                    End If

                    txtSourceCode.SelectionLength = 0
                    ' Places the caret after the pasted text, subtracting one per line break. For
                    ' example, pasting "ab" CR LF "c" (5 characters, 2 lines) at position 10 puts
                    ' the caret at 14.
                    txtSourceCode.SelectionStart = cursor + tmp_str_.Length - (lines.Length - 1)


                    SendMessage(txtSourceCode.Handle, WM_SETREDRAW, 1, IntPtr.Zero)
                    txtSourceCode.Invalidate()

                    txtSourceCode.Focus()

                    e.Handled = True
                    ' blok_ is cleared only after the paste finishes, so the TextChanged events
                    ' raised by Paste are ignored.
                    blok_ = False

                Case 90
                    e.Handled = True
                    ToolStripButton1.PerformClick()

                Case 89
                    e.Handled = True
                    ToolStripButton2.PerformClick()
            End Select
        End If
    End Sub


    ''' <summary>
    ''' For ordinary typing, only the line holding the caret is re-parsed with the parser chosen by
    ''' ToolStripComboBox1.
    ''' </summary>
    Private Sub txtSourceCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSourceCode.TextChanged
        If blok_ Then Exit Sub
        kaydet = True
        On Error Resume Next
        SendMessage(txtSourceCode.Handle, WM_SETREDRAW, 0, IntPtr.Zero)

        Dim cursor As Integer = txtSourceCode.SelectionStart
        Dim cursorSatir As Integer = txtSourceCode.GetLineFromCharIndex(cursor)

        If ToolStripComboBox1.SelectedIndex = 0 Then
            ParseLine_Vb2(txtSourceCode.Lines(cursorSatir), cursorSatir)
        Else
            ParseLine_C2(txtSourceCode.Lines(cursorSatir), cursorSatir)
        End If


        ' After parsing, the selection is collapsed and the caret is put back at its pre-parse
        ' position, so typing continues where it was.
        txtSourceCode.SelectionLength = 0
        txtSourceCode.SelectionStart = cursor
        SendMessage(txtSourceCode.Handle, WM_SETREDRAW, 1, IntPtr.Zero)
        txtSourceCode.Invalidate()
    End Sub

End Class
#End If
