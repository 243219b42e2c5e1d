' Builds a cross-reference tree in TreeView1 that lists every place where the tag in the selected
' DataGridView1 row is used. The single click handler reads the searched name once, clears the
' tree, and then scans the sources in a fixed order: this form's own grid, grids on the
' ControlPanel, AnaSayfa and Alarm forms, recipe category files beside the opened project file,
' and the report grid. Each hit goes under a root node that is found by its text or created on
' first use, so sources that share a root text share one node. Many stored cells hold lists
' separated by Chr(2). Their entries are split further on "/", "\", "," or ":" before they are
' compared. The wait cursor stays on for the whole scan and is reset at the end, or when the file
' and report part fails.
Imports System.Windows.Forms
Imports Neodynamic.SDK.Barcode
Imports Neodynamic.SDK.BarcodeBuilderUI
Imports BCodeReader.BarcodeManager
Imports System.Management
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.Office.Interop


Imports System.ComponentModel
Imports dbAutoTrack.PDFWriter

Imports System.Net.Sockets

Imports Ionic.Zip

Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs from a menu item and rebuilds the tree from scratch on every click, so nothing carries
    ''' over from one search to the next.
    ''' </summary>
    Private Sub CrossReferanceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CrossReferanceToolStripMenuItem.Click

        ' CurrentCellAddress.Y is -1 when the grid has no current cell. Without a selected row
        ' there is no name to search for, so the tree is left as it was.
        If DataGridView1.CurrentCellAddress.Y < 0 Then

            Exit Sub

        End If

        ' Besides serving as loop counters, w, iq, g, l and m are reused after their search loops
        ' as the index of the node they found or created. etb records whether the Report Manager
        ' root already exists.
        Dim i, t, g, l, m, etb As Integer
        Dim q, w, iq As Integer


        Dim searchedTag As String
        Dim folder As String
        Dim fileName As String


        ' These hold the successive levels of a split stored string and are overwritten at every
        ' use, so none of them keeps a value from one source to the next.
        Dim MySplit, MySplitA, MySplitB As String()
        Dim dk As String

        ' Reads one recipe category file at a time and is closed after each file.
        Dim str As System.IO.StreamReader
        Dim sTemp As String
        ' Receives only the exceptions that the Active-row parsing below discards.
        Dim ata As Exception
        ' The wait cursor covers the whole synchronous scan, and both exit paths further down set
        ' it back to the default.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        With DataGridView1.Rows

            ' Column 1 of the selected row holds the name that every later comparison uses. Column
            ' 0 of the same grid holds a backslash-separated entry that the loop below examines.
            searchedTag = .Item(DataGridView1.CurrentCellAddress.Y).Cells(1).Value

            TreeView1.Nodes.Clear()
            ' This node is always added first, so the tree is never empty and every find-or-create
            ' search below has at least one root to look through.
            TreeView1.Nodes.Add("Script Cannot Inspection")

            ' Scans this form's own grid for rows whose column 0 entry refers to the searched
            ' name. Rows starting with "Bit" are grouped under "Bit In Tag", and rows starting
            ' with "Internal" are grouped under "Scale".
            For q = 0 To DataGridView1.RowCount - 1

                If DataGridView1.Rows(q).Cells(0).Value.ToString.StartsWith("Bit") = True Then

                    ' For example, "Bit\X\0" splits into three parts, so it passes the length
                    ' check and its second part, X, is compared with the searched name. An entry
                    ' with only two parts is skipped.
                    MySplit = Split(DataGridView1.Rows(q).Cells(0).Value, "\")

                    If MySplit.Length > 2 Then

                        If searchedTag = MySplit(1) Then

                            ' This is the find-or-create idiom used throughout. The loop exits
                            ' early on a matching root; otherwise Visual Basic leaves the counter
                            ' at Count after the last pass. With three roots and no match, w ends
                            ' at 3, which is greater than 2, so the node is added and w is set to
                            ' its new index, 3.
                            For w = 0 To TreeView1.Nodes.Count - 1

                                If TreeView1.Nodes.Item(w).Text = "Bit In Tag" Then

                                    Exit For

                                End If

                            Next

                            If w > TreeView1.Nodes.Count - 1 Then


                                TreeView1.Nodes.Add("Bit In Tag")

                                w = TreeView1.Nodes.Count - 1

                            End If


                            ' Children are added without checking for an existing one, so a row
                            ' that matches more than once appears once per match.
                            TreeView1.Nodes.Item(w).Nodes.Add(DataGridView1.Rows(q).Cells(1).Value)

                        End If

                    End If

                ElseIf DataGridView1.Rows(q).Cells(0).Value.ToString.StartsWith("Internal") Then

                    ' An entry that ends in "Internal" is skipped. The others must split into at
                    ' least seven parts, and their third part is the one compared with the
                    ' searched name.
                    If DataGridView1.Rows(q).Cells(0).Value.ToString.EndsWith("Internal") = False Then

                        MySplit = Split(DataGridView1.Rows(q).Cells(0).Value, "\")

                        If MySplit.Length > 6 Then

                            If searchedTag = MySplit(2) Then

                                For w = 0 To TreeView1.Nodes.Count - 1

                                    If TreeView1.Nodes.Item(w).Text = "Scale" Then

                                        Exit For

                                    End If

                                Next

                                If w > TreeView1.Nodes.Count - 1 Then


                                    TreeView1.Nodes.Add("Scale")

                                    w = TreeView1.Nodes.Count - 1

                                End If


                                TreeView1.Nodes.Item(w).Nodes.Add(DataGridView1.Rows(q).Cells(1).Value)

                            End If

                        End If
                    End If

                End If

            Next

            ' The screen tag chosen in ControlPanel's ComboBox8 is a single value, so a match gets
            ' its own root with no children.
            If searchedTag = ControlPanel.ComboBox8.Text Then

                TreeView1.Nodes.Add("Control Panel / Screen Tag")


            End If

            ' Each barcode reader row whose column 2 holds the searched name gets its own root,
            ' labelled with the reader's column 0 value. These roots are added directly and are
            ' never merged with existing ones.
            For w = 0 To ControlPanel.BarcodeReaderGrid.RowCount - 1


                If searchedTag = ControlPanel.BarcodeReaderGrid.Item(2, w).Value Then


                    TreeView1.Nodes.Add("Control Panel / Barcode Reader / " & ControlPanel.BarcodeReaderGrid.Item(0, w).Value)

                End If
            Next

            ' The loop stops at RowCount - 2, so the last row of ScheduleGrid is never examined.
            ' Every schedule hit below uses the zero-based row number w as its label.
            For w = 0 To ControlPanel.ScheduleGrid.RowCount - 2

                If searchedTag = ControlPanel.ScheduleGrid.Item(0, w).Value Then


                    For iq = 0 To TreeView1.Nodes.Count - 1

                        If TreeView1.Nodes.Item(iq).Text = "Control Panel / Schedule" Then

                            Exit For

                        End If

                    Next

                    If iq > TreeView1.Nodes.Count - 1 Then


                        TreeView1.Nodes.Add("Control Panel / Schedule")

                        iq = TreeView1.Nodes.Count - 1

                    End If


                    TreeView1.Nodes.Item(iq).Nodes.Add("Line " & w)

                End If



                ' A cell Tag that starts with "Tag" holds fields separated by Chr(2), and its
                ' second field is the referenced name.
                If ControlPanel.ScheduleGrid.Item(0, w).Tag.ToString.StartsWith("Tag") = True Then


                    MySplit = Split(ControlPanel.ScheduleGrid.Item(0, w).Tag, Chr(2))

                    If searchedTag = MySplit(1) Then


                        For iq = 0 To TreeView1.Nodes.Count - 1

                            If TreeView1.Nodes.Item(iq).Text = "Control Panel / Schedule" Then

                                Exit For

                            End If

                        Next

                        If iq > TreeView1.Nodes.Count - 1 Then


                            TreeView1.Nodes.Add("Control Panel / Schedule")

                            iq = TreeView1.Nodes.Count - 1

                        End If


                        TreeView1.Nodes.Item(iq).Nodes.Add("Line " & w)

                    End If

                End If


                ' Column 1 gets the same two checks as column 0, a direct value match and a Tag
                ' match. One schedule row can therefore produce several identical "Line" children.
                If searchedTag = ControlPanel.ScheduleGrid.Item(1, w).Value Then


                    For iq = 0 To TreeView1.Nodes.Count - 1

                        If TreeView1.Nodes.Item(iq).Text = "Control Panel / Schedule" Then

                            Exit For

                        End If

                    Next

                    If iq > TreeView1.Nodes.Count - 1 Then


                        TreeView1.Nodes.Add("Control Panel / Schedule")

                        iq = TreeView1.Nodes.Count - 1

                    End If


                    TreeView1.Nodes.Item(iq).Nodes.Add("Line " & w)


                End If


                If ControlPanel.ScheduleGrid.Item(1, w).Tag.ToString.StartsWith("Tag") = True Then


                    MySplit = Split(ControlPanel.ScheduleGrid.Item(1, w).Tag, Chr(2))

                    If searchedTag = MySplit(1) Then


                        For iq = 0 To TreeView1.Nodes.Count - 1

                            If TreeView1.Nodes.Item(iq).Text = "Control Panel / Schedule" Then

                                Exit For

                            End If

                        Next

                        If iq > TreeView1.Nodes.Count - 1 Then


                            TreeView1.Nodes.Add("Control Panel / Schedule")

                            iq = TreeView1.Nodes.Count - 1

                        End If


                        TreeView1.Nodes.Item(iq).Nodes.Add("Line " & w)


                    End If

                End If

                ' Column 4's Tag is a list of entries, each ending in Chr(2). Each entry carries
                ' its names after the first "/", separated by "\".
                If ControlPanel.ScheduleGrid.Item(4, w).Tag <> "" Then

                    dk = ControlPanel.ScheduleGrid.Item(4, w).Tag

                    MySplit = Split(dk, Chr(2))

                    ' The loop stops at Length - 2 because a list that ends with Chr(2) splits
                    ' into one trailing empty piece, which is left out.
                    For t = 0 To MySplit.Length - 2

                        ' For an entry "Set/A\B", the part after the first slash is "A\B", which
                        ' gives the names A and B. Any text after a second slash is ignored.
                        MySplitA = Split(Split(MySplit(t), "/")(1), "\")

                        For q = 0 To MySplitA.Length - 1

                            If searchedTag = MySplitA(q) Then


                                For iq = 0 To TreeView1.Nodes.Count - 1

                                    If TreeView1.Nodes.Item(iq).Text = "Control Panel / Schedule" Then

                                        Exit For

                                    End If

                                Next

                                If iq > TreeView1.Nodes.Count - 1 Then


                                    TreeView1.Nodes.Add("Control Panel / Schedule")

                                    iq = TreeView1.Nodes.Count - 1

                                End If


                                TreeView1.Nodes.Item(iq).Nodes.Add("Line " & w)


                            End If

                        Next

                    Next

                End If

            Next

            ' Each row of AnaSayfa's DataGridView2 groups its hits under a root named by the row's
            ' column 0 value, with the row's column 1 value as the child. Several columns are
            ' checked, each in its own format.
            For i = 0 To AnaSayfa.DataGridView2.RowCount - 1

                dk = AnaSayfa.DataGridView2.Rows(i).Cells(20).Value

                MySplit = Split(dk, Chr(2))

                For q = 0 To MySplit.Length - 2

                    ' Entries equal to "MouseUp" are skipped. Every other entry is expected to
                    ' hold a "/" followed by backslash-separated names, as in the column 4 example
                    ' above.
                    If MySplit(q) <> "MouseUp" Then

                        MySplitA = Split(Split(MySplit(q), "/")(1), "\")

                        For t = 0 To MySplitA.Length - 1

                            If searchedTag = MySplitA(t) Then


                                For w = 0 To TreeView1.Nodes.Count - 1

                                    ' Roots here are matched by text. Two rows with the same
                                    ' column 0 value, or a row whose column 0 equals a fixed label
                                    ' such as "Alarm", end up under one shared node.
                                    If TreeView1.Nodes.Item(w).Text = AnaSayfa.DataGridView2.Rows(i).Cells(0).Value Then

                                        Exit For

                                    End If

                                Next


                                If w > TreeView1.Nodes.Count - 1 Then


                                    TreeView1.Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(0).Value)


                                    w = TreeView1.Nodes.Count - 1

                                End If


                                TreeView1.Nodes.Item(w).Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(1).Value)


                            End If

                        Next

                    End If

                Next

                ' Columns 21 to 31 hold plain Chr(2)-separated names. Unlike the lists above,
                ' every piece is compared, including the last; an empty trailing piece cannot
                ' match a non-empty name.
                For g = 21 To 31


                    dk = AnaSayfa.DataGridView2.Rows(i).Cells(g).Value

                    MySplit = Split(dk, Chr(2))

                    For q = 0 To MySplit.Length - 1

                        If searchedTag = MySplit(q) Then
                            For w = 0 To TreeView1.Nodes.Count - 1

                                If TreeView1.Nodes.Item(w).Text = AnaSayfa.DataGridView2.Rows(i).Cells(0).Value Then

                                    Exit For

                                End If

                            Next

                            If w > TreeView1.Nodes.Count - 1 Then

                                TreeView1.Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(0).Value)

                                w = TreeView1.Nodes.Count - 1

                            End If
                            TreeView1.Nodes.Item(w).Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(1).Value)

                        End If

                    Next

                Next

                ' Rows whose column 1 starts with "Active" carry two more lists, in columns 13 and
                ' 17.
                If AnaSayfa.DataGridView2.Rows(i).Cells(1).Value.ToString.StartsWith("Active") = True Then

                    ' Any exception while parsing this row's column 13 or 17 is discarded and ends
                    ' the rest of this block for the row. A bad column 13 entry therefore also
                    ' leaves column 17 unchecked, while later columns and rows still run.
                    Try


                        MySplit = Split(AnaSayfa.DataGridView2.Rows(i).Cells(13).Value, Chr(2))
                        For g = 0 To MySplit.Length - 2

                            ' Each column 13 entry splits on "/" into at least three fields, and
                            ' both the third and the second field are comma-separated name lists.
                            ' For "x/B,C/A", the third field gives A and the second gives B and C.
                            MySplitA = Split(MySplit(g), "/")
                            MySplitB = Split(MySplitA(2), ",")
                            For q = 0 To MySplitB.Length - 1
                                If searchedTag = MySplitB(q) Then


                                    For l = 0 To TreeView1.Nodes.Count - 1

                                        If TreeView1.Nodes.Item(l).Text = AnaSayfa.DataGridView2.Rows(i).Cells(0).Value Then

                                            Exit For

                                        End If

                                    Next

                                    If l > TreeView1.Nodes.Count - 1 Then


                                        TreeView1.Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(0).Value)

                                        l = TreeView1.Nodes.Count - 1

                                    End If


                                    TreeView1.Nodes.Item(l).Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(1).Value)

                                End If

                            Next

                            ' An empty second field is skipped, since splitting it would give a
                            ' single empty name.
                            If MySplitA(1) <> "" Then

                                MySplitA = Split(MySplitA(1), ",")

                                For q = 0 To MySplitA.Length - 1
                                    If searchedTag = MySplitA(q) Then


                                        For l = 0 To TreeView1.Nodes.Count - 1

                                            If TreeView1.Nodes.Item(l).Text = AnaSayfa.DataGridView2.Rows(i).Cells(0).Value Then

                                                Exit For

                                            End If

                                        Next

                                        If l > TreeView1.Nodes.Count - 1 Then


                                            TreeView1.Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(0).Value)

                                            l = TreeView1.Nodes.Count - 1

                                        End If


                                        TreeView1.Nodes.Item(l).Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(1).Value)

                                    End If

                                Next

                            End If
                        Next

                        ' Each column 17 entry is split on "/", and only its third field is
                        ' compared, as a single name rather than a list.
                        MySplit = Split(AnaSayfa.DataGridView2.Rows(i).Cells(17).Value, Chr(2))
                        For g = 0 To MySplit.Length - 2
                            MySplitA = Split(MySplit(g), "/")

                            If searchedTag = MySplitA(2) Then


                                For l = 0 To TreeView1.Nodes.Count - 1

                                    If TreeView1.Nodes.Item(l).Text = AnaSayfa.DataGridView2.Rows(i).Cells(0).Value Then

                                        Exit For

                                    End If

                                Next

                                If l > TreeView1.Nodes.Count - 1 Then


                                    TreeView1.Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(0).Value)

                                    l = TreeView1.Nodes.Count - 1

                                End If


                                TreeView1.Nodes.Item(l).Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(1).Value)

                            End If
                        Next

                    Catch ata


                    End Try

                End If

                ' Columns 22, 23, 29, 30 and 31 may also carry a Tag in the "Tag" plus Chr(2)
                ' form. These matches are added on top of any value match from the 21 to 31 loop,
                ' so one cell can produce two children.
                If AnaSayfa.DataGridView2.Rows(i).Cells(22).Tag <> "" Then

                    If AnaSayfa.DataGridView2.Rows(i).Cells(22).Tag.ToString.StartsWith("Tag") = True Then


                        MySplit = Split(AnaSayfa.DataGridView2.Rows(i).Cells(22).Tag, Chr(2))

                        If searchedTag = MySplit(1) Then


                            For l = 0 To TreeView1.Nodes.Count - 1

                                If TreeView1.Nodes.Item(l).Text = AnaSayfa.DataGridView2.Rows(i).Cells(0).Value Then

                                    Exit For

                                End If

                            Next

                            If l > TreeView1.Nodes.Count - 1 Then


                                TreeView1.Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(0).Value)

                                l = TreeView1.Nodes.Count - 1

                            End If


                            TreeView1.Nodes.Item(l).Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(1).Value)

                        End If

                    End If

                End If

                If AnaSayfa.DataGridView2.Rows(i).Cells(23).Tag <> "" Then

                    If AnaSayfa.DataGridView2.Rows(i).Cells(23).Tag.ToString.StartsWith("Tag") = True Then


                        MySplit = Split(AnaSayfa.DataGridView2.Rows(i).Cells(23).Tag, Chr(2))

                        If searchedTag = MySplit(1) Then


                            For l = 0 To TreeView1.Nodes.Count - 1

                                If TreeView1.Nodes.Item(l).Text = AnaSayfa.DataGridView2.Rows(i).Cells(0).Value Then

                                    Exit For

                                End If

                            Next

                            If l > TreeView1.Nodes.Count - 1 Then


                                TreeView1.Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(0).Value)

                                l = TreeView1.Nodes.Count - 1

                            End If


                            TreeView1.Nodes.Item(l).Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(1).Value)

                        End If

                    End If

                End If

                If AnaSayfa.DataGridView2.Rows(i).Cells(29).Tag <> "" Then

                    If AnaSayfa.DataGridView2.Rows(i).Cells(29).Tag.ToString.StartsWith("Tag") = True Then


                        MySplit = Split(AnaSayfa.DataGridView2.Rows(i).Cells(29).Tag, Chr(2))

                        If searchedTag = MySplit(1) Then


                            For l = 0 To TreeView1.Nodes.Count - 1

                                If TreeView1.Nodes.Item(l).Text = AnaSayfa.DataGridView2.Rows(i).Cells(0).Value Then

                                    Exit For

                                End If

                            Next

                            If l > TreeView1.Nodes.Count - 1 Then


                                TreeView1.Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(0).Value)

                                l = TreeView1.Nodes.Count - 1

                            End If


                            TreeView1.Nodes.Item(l).Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(1).Value)

                        End If

                    End If

                End If

                If AnaSayfa.DataGridView2.Rows(i).Cells(30).Tag <> "" Then

                    If AnaSayfa.DataGridView2.Rows(i).Cells(30).Tag.ToString.StartsWith("Tag") = True Then

                        MySplit = Split(AnaSayfa.DataGridView2.Rows(i).Cells(30).Tag, Chr(2))

                        If searchedTag = MySplit(1) Then


                            For l = 0 To TreeView1.Nodes.Count - 1

                                If TreeView1.Nodes.Item(l).Text = AnaSayfa.DataGridView2.Rows(i).Cells(0).Value Then

                                    Exit For

                                End If

                            Next

                            If l > TreeView1.Nodes.Count - 1 Then


                                TreeView1.Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(0).Value)

                                l = TreeView1.Nodes.Count - 1

                            End If


                            TreeView1.Nodes.Item(l).Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(1).Value)

                        End If

                    End If

                End If


                If AnaSayfa.DataGridView2.Rows(i).Cells(31).Tag <> "" Then

                    If AnaSayfa.DataGridView2.Rows(i).Cells(31).Tag.ToString.StartsWith("Tag") = True Then

                        MySplit = Split(AnaSayfa.DataGridView2.Rows(i).Cells(31).Tag, Chr(2))

                        If searchedTag = MySplit(1) Then


                            For l = 0 To TreeView1.Nodes.Count - 1

                                If TreeView1.Nodes.Item(l).Text = AnaSayfa.DataGridView2.Rows(i).Cells(0).Value Then

                                    Exit For

                                End If

                            Next

                            If l > TreeView1.Nodes.Count - 1 Then


                                TreeView1.Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(0).Value)

                                l = TreeView1.Nodes.Count - 1

                            End If


                            TreeView1.Nodes.Item(l).Nodes.Add(AnaSayfa.DataGridView2.Rows(i).Cells(1).Value)

                        End If

                    End If

                End If
            Next

            ' The TSDatagrid scan builds three levels: a root from column 0, a middle node from
            ' column 20 found or created the same way, and the row's column 1 value as the leaf.
            For i = 0 To AnaSayfa.TSDatagrid.RowCount - 1

                For q = 21 To 28


                    dk = AnaSayfa.TSDatagrid.Rows(i).Cells(q).Value

                    MySplit = Split(dk, Chr(2))

                    For t = 0 To MySplit.Length - 1

                        If searchedTag = MySplit(t) Then
                            For w = 0 To TreeView1.Nodes.Count - 1

                                If TreeView1.Nodes.Item(w).Text = AnaSayfa.TSDatagrid.Rows(i).Cells(0).Value Then

                                    Exit For

                                End If

                            Next

                            If w > TreeView1.Nodes.Count - 1 Then

                                TreeView1.Nodes.Add(AnaSayfa.TSDatagrid.Rows(i).Cells(0).Value)

                                w = TreeView1.Nodes.Count - 1

                            End If

                            ' The same find-or-create idiom one level down: m ends at the child
                            ' count when no child of root w has the column 20 text.
                            For m = 0 To TreeView1.Nodes.Item(w).Nodes.Count - 1

                                If TreeView1.Nodes.Item(w).Nodes.Item(m).Text = AnaSayfa.TSDatagrid.Rows(i).Cells(20).Value Then

                                    Exit For

                                End If

                            Next

                            If m > TreeView1.Nodes.Item(w).Nodes.Count - 1 Then


                                TreeView1.Nodes.Item(w).Nodes.Add(AnaSayfa.TSDatagrid.Rows(i).Cells(20).Value)

                                m = TreeView1.Nodes.Item(w).Nodes.Count - 1

                            End If


                            TreeView1.Nodes.Item(w).Nodes.Item(m).Nodes.Add(AnaSayfa.TSDatagrid.Rows(i).Cells(1).Value)

                        End If

                    Next

                Next

                ' Column 29 uses the same format as DataGridView2's column 20: "MouseUp" entries
                ' are filtered out, then each entry is split on slash and then on backslash.
                dk = AnaSayfa.TSDatagrid.Rows(i).Cells(29).Value

                MySplit = Split(dk, Chr(2))

                For q = 0 To MySplit.Length - 2

                    If MySplit(q) <> "MouseUp" Then

                        MySplitA = Split(Split(MySplit(q), "/")(1), "\")

                        For t = 0 To MySplitA.Length - 1

                            If searchedTag = MySplitA(t) Then


                                For w = 0 To TreeView1.Nodes.Count - 1

                                    If TreeView1.Nodes.Item(w).Text = AnaSayfa.TSDatagrid.Rows(i).Cells(0).Value Then

                                        Exit For

                                    End If

                                Next


                                If w > TreeView1.Nodes.Count - 1 Then


                                    TreeView1.Nodes.Add(AnaSayfa.TSDatagrid.Rows(i).Cells(0).Value)


                                    w = TreeView1.Nodes.Count - 1

                                End If

                                For m = 0 To TreeView1.Nodes.Item(w).Nodes.Count - 1

                                    If TreeView1.Nodes.Item(w).Nodes.Item(m).Text = AnaSayfa.TSDatagrid.Rows(i).Cells(20).Value Then

                                        Exit For

                                    End If

                                Next

                                If m > TreeView1.Nodes.Item(w).Nodes.Count - 1 Then


                                    TreeView1.Nodes.Item(w).Nodes.Add(AnaSayfa.TSDatagrid.Rows(i).Cells(20).Value)

                                    m = TreeView1.Nodes.Item(w).Nodes.Count - 1

                                End If

                                TreeView1.Nodes.Item(w).Nodes.Item(m).Nodes.Add(AnaSayfa.TSDatagrid.Rows(i).Cells(1).Value)

                            End If

                        Next

                    End If

                Next

            Next

            ' All alarm hits share one "Alarm" root, and the child label records which part of the
            ' alarm row refers to the name.
            For i = 0 To Alarm.AlarmGrid.RowCount - 1

                If searchedTag = Alarm.AlarmGrid.Item(0, i).Value Then

                    For g = 0 To TreeView1.Nodes.Count - 1

                        If TreeView1.Nodes.Item(g).Text = "Alarm" Then

                            Exit For

                        End If

                    Next

                    If g > TreeView1.Nodes.Count - 1 Then


                        TreeView1.Nodes.Add("Alarm")

                        g = TreeView1.Nodes.Count - 1

                    End If


                    TreeView1.Nodes.Item(g).Nodes.Add("Alarm Line " & i + 1 & "")

                End If

                If searchedTag = Alarm.AlarmGrid.Item(3, i).Value Then

                    For g = 0 To TreeView1.Nodes.Count - 1

                        If TreeView1.Nodes.Item(g).Text = "Alarm" Then

                            Exit For

                        End If

                    Next

                    If g > TreeView1.Nodes.Count - 1 Then


                        TreeView1.Nodes.Add("Alarm")

                        g = TreeView1.Nodes.Count - 1

                    End If


                    TreeView1.Nodes.Item(g).Nodes.Add("Alarm Line " & i + 1 & "")

                End If

                If searchedTag = Alarm.AlarmGrid.Item(20, i).Value Then

                    For g = 0 To TreeView1.Nodes.Count - 1

                        If TreeView1.Nodes.Item(g).Text = "Alarm" Then

                            Exit For

                        End If

                    Next

                    If g > TreeView1.Nodes.Count - 1 Then


                        TreeView1.Nodes.Add("Alarm")

                        g = TreeView1.Nodes.Count - 1

                    End If


                    TreeView1.Nodes.Item(g).Nodes.Add("Alarm Line " & i + 1 & "")

                End If

                If searchedTag = Alarm.AlarmGrid.Item(21, i).Value Then

                    For g = 0 To TreeView1.Nodes.Count - 1

                        If TreeView1.Nodes.Item(g).Text = "Alarm" Then

                            Exit For

                        End If

                    Next

                    If g > TreeView1.Nodes.Count - 1 Then


                        TreeView1.Nodes.Add("Alarm")

                        g = TreeView1.Nodes.Count - 1

                    End If


                    TreeView1.Nodes.Item(g).Nodes.Add("Alarm Line " & i + 1 & "")

                End If

                ' Columns 10 and 12 hold lists in the "MouseUp"-filtered format. Their matches are
                ' labelled "Alarm Activate Line" and "Alarm Deactivate Line", also one-based.
                dk = Alarm.AlarmGrid.Item(10, i).Value

                MySplit = Split(dk, Chr(2))

                For t = 0 To MySplit.Length - 2

                    If MySplit(t) <> "MouseUp" Then

                        MySplitA = Split(Split(MySplit(t), "/")(1), "\")

                        For q = 0 To MySplitA.Length - 1

                            If searchedTag = MySplitA(q) Then


                                For g = 0 To TreeView1.Nodes.Count - 1

                                    If TreeView1.Nodes.Item(g).Text = "Alarm" Then

                                        Exit For

                                    End If

                                Next

                                If g > TreeView1.Nodes.Count - 1 Then


                                    TreeView1.Nodes.Add("Alarm")

                                    g = TreeView1.Nodes.Count - 1

                                End If


                                TreeView1.Nodes.Item(g).Nodes.Add("Alarm Activate Line " & i + 1 & "")

                            End If

                        Next

                    End If

                Next

                dk = Alarm.AlarmGrid.Item(12, i).Value

                MySplit = Split(dk, Chr(2))

                For t = 0 To MySplit.Length - 2

                    If MySplit(t) <> "MouseUp" Then

                        MySplitA = Split(Split(MySplit(t), "/")(1), "\")

                        For q = 0 To MySplitA.Length - 1

                            If searchedTag = MySplitA(q) Then


                                For g = 0 To TreeView1.Nodes.Count - 1

                                    If TreeView1.Nodes.Item(g).Text = "Alarm" Then

                                        Exit For

                                    End If

                                Next

                                If g > TreeView1.Nodes.Count - 1 Then


                                    TreeView1.Nodes.Add("Alarm")

                                    g = TreeView1.Nodes.Count - 1

                                End If


                                TreeView1.Nodes.Item(g).Nodes.Add("Alarm Deactivate Line " & i + 1 & "")

                            End If

                        Next

                    End If

                Next


                If searchedTag = Alarm.AlarmGrid.Item(5, i).Value Then

                    For g = 0 To TreeView1.Nodes.Count - 1

                        If TreeView1.Nodes.Item(g).Text = "Alarm" Then

                            Exit For

                        End If

                    Next

                    If g > TreeView1.Nodes.Count - 1 Then


                        TreeView1.Nodes.Add("Alarm")

                        g = TreeView1.Nodes.Count - 1

                    End If


                    TreeView1.Nodes.Item(g).Nodes.Add("Enable Line " & i)

                End If

                ' Column 5's Tag is checked separately from its value, so both can add an "Enable
                ' Line" child for the same row.
                If Alarm.AlarmGrid.Item(5, i).Tag.ToString.StartsWith("Tag") = True Then

                    MySplit = Split(Alarm.AlarmGrid.Item(5, i).Tag, Chr(2))

                    If searchedTag = MySplit(1) Then


                        For g = 0 To TreeView1.Nodes.Count - 1

                            If TreeView1.Nodes.Item(g).Text = "Alarm" Then

                                Exit For

                            End If

                        Next

                        If g > TreeView1.Nodes.Count - 1 Then


                            TreeView1.Nodes.Add("Alarm")

                            g = TreeView1.Nodes.Count - 1

                        End If


                        TreeView1.Nodes.Item(g).Nodes.Add("Enable Line " & i)

                    End If

                End If

                ' Column 15 is a "/"-separated list. A first field of "True" skips the whole list,
                ' and the last field is never examined.
                MySplit = Split(Alarm.AlarmGrid.Item(15, i).Value, "/")

                For q = 0 To MySplit.Length - 2

                    ' This tests field 0 rather than field q, so it either exits on the first pass
                    ' or never.
                    If MySplit(0) = "True" Then

                        Exit For

                    End If

                    ' For "False/Tag Name:X/", the split gives three fields and the loop looks at
                    ' the first two. "Tag Name:X" then splits on ":" to give the compared name, X.
                    If MySplit(q).StartsWith("Tag Name:") Then

                        MySplitA = Split(MySplit(q), ":")

                        If MySplitA(1) = searchedTag Then


                            For g = 0 To TreeView1.Nodes.Count - 1

                                If TreeView1.Nodes.Item(g).Text = "Alarm" Then

                                    Exit For

                                End If

                            Next

                            If g > TreeView1.Nodes.Count - 1 Then


                                TreeView1.Nodes.Add("Alarm")

                                g = TreeView1.Nodes.Count - 1

                            End If


                            TreeView1.Nodes.Item(g).Nodes.Add("Acknowledge Line " & i)

                        End If

                    End If

                Next


            Next

            ' Print document rows match on column 3 or 4 and nest as "Print Document", then the
            ' row's column 0 value, then its column 1 value. A row that matches in both columns
            ' adds two leaves.
            For i = 0 To ControlPanel.DataGridView5.RowCount - 1


                For q = 3 To 4


                    If searchedTag = ControlPanel.DataGridView5.Rows(i).Cells(q).Value Then

                        For g = 0 To TreeView1.Nodes.Count - 1

                            If TreeView1.Nodes.Item(g).Text = "Print Document" Then

                                Exit For

                            End If

                        Next

                        If g > TreeView1.Nodes.Count - 1 Then


                            TreeView1.Nodes.Add("Print Document")

                            g = TreeView1.Nodes.Count - 1

                        End If

                        For m = 0 To TreeView1.Nodes.Item(g).Nodes.Count - 1

                            If TreeView1.Nodes.Item(g).Nodes.Item(m).Text = ControlPanel.DataGridView5.Rows(i).Cells(0).Value Then

                                Exit For

                            End If

                        Next

                        If m > TreeView1.Nodes.Item(g).Nodes.Count - 1 Then


                            TreeView1.Nodes.Item(g).Nodes.Add(ControlPanel.DataGridView5.Rows(i).Cells(0).Value)

                            m = TreeView1.Nodes.Item(g).Nodes.Count - 1

                        End If


                        TreeView1.Nodes.Item(g).Nodes.Item(m).Nodes.Add(ControlPanel.DataGridView5.Rows(i).Cells(1).Value)


                    End If

                Next

            Next

            ' The recipe file scan, the report scan and ExpandAll all sit inside this one Try. An
            ' error in any of them, such as a missing folder, skips everything after it and only
            ' shows the message.
            Try

                folder = AnaSayfa.OpenFileDialog1.FileName

                ' The project folder is the opened file's path with its last four characters
                ' removed, so "Project.ext" becomes "Project\". This only works for a three-letter
                ' extension.
                folder = Mid(folder, 1, folder.Length - 4) & "\"

                Dim fileArray As String() = IO.Directory.GetFiles(folder)

                For Each fileName In fileArray

                    ' Mid is one-based, so starting at Length - 2 takes the last three characters.
                    ' For "Mix.ctg" (length 7), it reads from position 5 and gives "ctg".
                    If Mid(fileName, fileName.Length - 2, 3) = "ctg" Then 'recipe category file.

                        ' GetStreamReader is a helper on AnaSayfa. The loop keeps reading until
                        ' Peek reports the end of the stream.
                        str = AnaSayfa.GetStreamReader(fileName)

                        Do While str.Peek() >= 0

                            sTemp = str.ReadLine
                            ' Each line holds fields separated by "¶", and its first field is the
                            ' name compared with the searched tag.
                            MySplit = Split(sTemp, "¶")

                            ' A line with fewer than three fields marks the whole file as
                            ' malformed. The file name is reported and reading stops, but matches
                            ' from earlier lines of that file stay in the tree.
                            If MySplit.Length < 3 Then


                                fileName = fileName & " Category file is wrong!"

                                MsgBox(fileName)

                                Exit Do

                            End If

                            If searchedTag = MySplit(0) Then

                                For g = 0 To TreeView1.Nodes.Count - 1

                                    If TreeView1.Nodes.Item(g).Text = "Recipe" Then

                                        Exit For

                                    End If

                                Next

                                If g > TreeView1.Nodes.Count - 1 Then


                                    TreeView1.Nodes.Add("Recipe")

                                    g = TreeView1.Nodes.Count - 1

                                End If


                                ' MySplit and sTemp are reused here for the file name. This does
                                ' no harm because both are refilled from the next line at the top
                                ' of the loop.
                                MySplit = Split(fileName, "\")

                                sTemp = MySplit(MySplit.Length - 1)

                                ' Dropping the last four characters removes ".ctg", so "Mix.ctg"
                                ' is listed as "Catagory Mix".
                                sTemp = Mid(sTemp, 1, sTemp.Length - 4)

                                TreeView1.Nodes.Item(g).Nodes.Add("Catagory " & sTemp & "")

                            End If

                        Loop

                        ' Reached both at a normal end of file and after the malformed-line exit.
                        ' An exception inside the loop would skip it.
                        str.Close()

                    End If

                Next

                ' etb replaces the usual find-or-create search for the Report Manager root. The
                ' root is created on the first match and g keeps its index, so g must not be
                ' reassigned until this loop ends.
                etb = 0

                For i = 0 To ControlPanel.ReportDatagrid.RowCount - 1

                    For t = 5 To 8

                        ' Report rows are compared directly in columns 5 to 8 and 30 to 39. Each
                        ' match adds the row's column 0 value, so one report can appear several
                        ' times.
                        If ControlPanel.ReportDatagrid.Rows(i).Cells(t).Value = searchedTag Then
                            If etb = 0 Then
                                TreeView1.Nodes.Add("Report Manager")
                                g = TreeView1.Nodes.Count - 1
                                etb = 1
                            End If

                            TreeView1.Nodes.Item(g).Nodes.Add(ControlPanel.ReportDatagrid.Rows(i).Cells(0).Value)
                        End If

                    Next

                    For t = 30 To 39

                        If ControlPanel.ReportDatagrid.Rows(i).Cells(t).Value = searchedTag Then
                            If etb = 0 Then
                                TreeView1.Nodes.Add("Report Manager")
                                g = TreeView1.Nodes.Count - 1
                                etb = 1
                            End If

                            TreeView1.Nodes.Item(g).Nodes.Add(ControlPanel.ReportDatagrid.Rows(i).Cells(0).Value)
                        End If

                    Next

                    ' Column 9 is a list ending in Chr(2), so its trailing empty piece is left
                    ' out, as in the schedule lists.
                    MySplit = Split(ControlPanel.ReportDatagrid.Rows(i).Cells(9).Value, Chr(2))

                    For t = 0 To MySplit.Length - 2

                        If MySplit(t) = searchedTag Then

                            If etb = 0 Then
                                TreeView1.Nodes.Add("Report Manager")
                                g = TreeView1.Nodes.Count - 1
                                etb = 1
                            End If

                            TreeView1.Nodes.Item(g).Nodes.Add(ControlPanel.ReportDatagrid.Rows(i).Cells(0).Value)

                        End If

                    Next

                Next
                ' Expanding everything once at the end shows all found references without further
                ' clicks. This step is skipped when the Try fails.
                TreeView1.ExpandAll()

            Catch ex As Exception
                ' The cursor is reset before the message box so the pointer looks normal while the
                ' dialog waits.
                System.Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox(ex.Message)
            End Try

        End With


        ' Restores the cursor on the normal path; after a caught error this simply repeats the
        ' reset.
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

End Class
