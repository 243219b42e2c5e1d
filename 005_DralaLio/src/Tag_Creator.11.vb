' Checks a project for tag names that are referenced somewhere but defined nowhere.
' TagNotFoundTest first collects every referenced name, in a fixed order, from ControlPanel's
' device combo box and grids, DataGridView1, AnaSayfa's DataGridView2 and TSDatagrid, Alarm's
' AlarmGrid, the category files beside the opened project file, and the report grid, all into one
' large array. It then checks each name against TagTableTagName and, through Standart_Tag, against
' the standarttag and StandartObjeName lists. The first name that matches none of these is shown
' in a message box, and the function returns True; False means every reference resolved. A menu
' handler runs ServerTagTest and adds a placeholder node when TreeView1 is left empty.
Imports System
Imports System.IO
Imports System.Drawing.Image
Imports System.Drawing.Drawing2D
Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when a name needs no tag-table entry: an empty name, or an exact,
    ''' case-sensitive Array.IndexOf match in standarttag or StandartObjeName; otherwise False. With
    ''' no As clause the result is an Object holding a Boolean, which TagNotFoundTest compares with
    ''' False.
    ''' </summary>
    Function Standart_Tag(ByVal tag_ismi_2 As String)

        ' VB string comparison treats Nothing as equal to "", so blank grid cells gathered by
        ' TagNotFoundTest also count as resolved and never raise a missing-tag message.
        If tag_ismi_2 = "" Then
            Return True
        End If

        If Array.IndexOf(standarttag, tag_ismi_2) > -1 Then
            ''İlgili Değer Bulunur
            Return True
        End If

        'Screen Tag
        If Array.IndexOf(StandartObjeName, tag_ismi_2) > -1 Then
            Return True
        End If

        Return False
    End Function


    ''' <summary>
    ''' Returns True after reporting the first missing name, or False when all resolve. Gathering
    ''' and checking both run in array order, so the message always names the earliest missing
    ''' reference in the source order below. The wait cursor is shown while scanning.
    ''' </summary>
    Function TagNotFoundTest()
        Cursor.Current = Cursors.WaitCursor
        ' Any runtime error, such as a cell whose Value or Tag is Nothing, skips only the failing
        ' statement, so one odd row does not stop the scan.
        On Error Resume Next
        Dim counter1, counter2, counter3, counter4, firstParam As Integer
        Dim stringtoparse As String
        Dim actionParams(), firstsplit(), secondsplit(), fullrowdata() As String
        Dim iletisimgenis As Integer
        Dim folderPath As String
        Dim categoryLine, degiskenadi As String
        Dim fs As System.IO.StreamReader


        ' The upper bound is 10000000, so there are 10000001 slots. SearchTagCounter is both the
        ' next free slot and the number of names collected so far.
        Dim SearchTags(10000000) As String
        Dim SearchTagCounter As Integer

        'Graphic Part Device Selection System Tag
        SearchTags(SearchTagCounter) = ControlPanel.ComboBox8.Text
        SearchTagCounter += 1

        ' For a DataGridView1 path beginning "Bit" that has more than two backslash parts, part 1
        ' is the tag, e.g. "Bit\A\B" gives "A". An "Internal" path needs at least seven parts and
        ' gives part 2.
        For counter4 = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(counter4).Cells(0).Value.ToString.StartsWith("Bit") Then
                fullrowdata = Split(DataGridView1.Rows(counter4).Cells(0).Value, "\")
                If fullrowdata.Length > 2 Then
                    SearchTags(SearchTagCounter) = fullrowdata(1)
                    SearchTagCounter += 1
                End If
            ElseIf DataGridView1.Rows(counter4).Cells(0).Value.ToString.StartsWith("Internal") Then
                ' A value that ends in "Internal" is the bare heading row and yields no tag.
                If Not DataGridView1.Rows(counter4).Cells(0).Value.ToString.EndsWith("Internal") Then
                    fullrowdata = Split(DataGridView1.Rows(counter4).Cells(0).Value, "\")
                    If fullrowdata.Length > 6 Then
                        SearchTags(SearchTagCounter) = fullrowdata(2)
                        SearchTagCounter += 1
                    End If
                End If
            End If
        Next


        'Barcode Reader Read Tag
        For counter4 = 0 To ControlPanel.BarcodeReaderGrid.RowCount - 1
            ' Column 2 of each barcode reader row holds the tag it writes to.
            SearchTags(SearchTagCounter) = ControlPanel.BarcodeReaderGrid.Rows(counter4).Cells(2).Value
            SearchTagCounter += 1
        Next

        ''Schedule
        For counter1 = 0 To ControlPanel.ScheduleGrid.RowCount - 2
            ' The loop ends at RowCount - 2, so the last schedule row is never read. Columns 0 and
            ' 1 each give their Value, plus a second name when their Tag is tag-based.
            SearchTags(SearchTagCounter) = ControlPanel.ScheduleGrid.Rows(counter1).Cells(0).Value
            SearchTagCounter += 1
            ' A Tag beginning with "Tag" holds Chr(2)-separated fields, and field 1 is the tag
            ' name, e.g. "Tag" & Chr(2) & "A" gives "A".
            If ControlPanel.ScheduleGrid.Rows(counter1).Cells(0).Tag.ToString.StartsWith("Tag") = True Then
                fullrowdata = Split(ControlPanel.ScheduleGrid.Rows(counter1).Cells(0).Tag, Chr(2))
                SearchTags(SearchTagCounter) = fullrowdata(1)
                SearchTagCounter += 1
            End If

            SearchTags(SearchTagCounter) = ControlPanel.ScheduleGrid.Rows(counter1).Cells(1).Value
            SearchTagCounter += 1
            If ControlPanel.ScheduleGrid.Rows(counter1).Cells(1).Tag.ToString.StartsWith("Tag") = True Then
                fullrowdata = Split(ControlPanel.ScheduleGrid.Rows(counter1).Cells(1).Tag, Chr(2))
                SearchTags(SearchTagCounter) = fullrowdata(1)
                SearchTagCounter += 1
            End If

            ' Column 4's Tag is an action list: entries each end with Chr(2), so the loop stops at
            ' Length - 2 and drops the empty piece after the last separator. Each entry is
            ' "Type/params", and its parameters are separated by backslashes.
            stringtoparse = ControlPanel.ScheduleGrid.Rows(counter1).Cells(4).Tag
            firstsplit = Split(stringtoparse, Chr(2))
            For counter2 = 0 To firstsplit.Length - 2
                secondsplit = Split(firstsplit(counter2), "/")
                ' These action types carry no tag names, so they add nothing.
                If secondsplit(0) = "Script" Then
                    Continue For
                ElseIf secondsplit(0) = "Sound" Then
                    Continue For
                ElseIf secondsplit(0) = "OpenScreen" Then
                    Continue For
                ElseIf secondsplit(0) = "PrintScreen" Then
                    Continue For
                ElseIf secondsplit(0) = "PrintDocument" Then
                    Continue For
                ElseIf secondsplit(0) = "CreateReport" Then
                    Continue For
                ElseIf secondsplit(0) = "MouseUp" Then
                    Continue For
                ElseIf secondsplit(0) = "ActiveX Method" Then
                    Continue For
                End If
                ' For example, "X/A\B\C" gives parameters A, B and C. Any type not handled below
                ' contributes indices 0 and 1, here A and B.
                actionParams = Split(secondsplit(1), "\")

                ' ConsToTag skips parameter 0, so "ConsToTag/5\A" adds only "A".
                If secondsplit(0) = "ConsToTag" Then
                    firstParam = 1
                Else
                    firstParam = 0
                End If
                ' E-mail and Sms contribute every parameter except the last, e.g. four parameters
                ' give indices 0 to 2.
                If secondsplit(0) = "E-mail" Or secondsplit(0) = "Sms" Then
                    iletisimgenis = actionParams.Length - 2
                Else
                    iletisimgenis = 1
                End If
                For counter3 = firstParam To iletisimgenis
                    ' At action index 20, the 21st entry, parameters 0 to 2 are not collected.
                    If counter3 < 3 And counter2 = 20 Then
                        Continue For
                    End If
                    SearchTags(SearchTagCounter) = actionParams(counter3)
                    SearchTagCounter += 1
                Next
            Next
        Next

        ' Each DataGridView2 row's column 20 is an action list decoded exactly like the schedule's
        ' column 4.
        For counter1 = 0 To AnaSayfa.DataGridView2.RowCount - 1
            stringtoparse = AnaSayfa.DataGridView2.Rows(counter1).Cells(20).Value
            firstsplit = Split(stringtoparse, Chr(2))
            For counter2 = 0 To firstsplit.Length - 2
                secondsplit = Split(firstsplit(counter2), "/")
                If secondsplit(0) = "Script" Then
                    Continue For
                ElseIf secondsplit(0) = "Sound" Then
                    Continue For
                ElseIf secondsplit(0) = "OpenScreen" Then
                    Continue For
                ElseIf secondsplit(0) = "PrintScreen" Then
                    Continue For
                ElseIf secondsplit(0) = "PrintDocument" Then
                    Continue For
                ElseIf secondsplit(0) = "CreateReport" Then
                    Continue For
                ElseIf secondsplit(0) = "MouseUp" Then
                    Continue For
                ElseIf secondsplit(0) = "ActiveX Method" Then
                    Continue For
                End If
                actionParams = Split(secondsplit(1), "\")

                If secondsplit(0) = "ConsToTag" Then
                    firstParam = 1
                Else
                    firstParam = 0
                End If
                If secondsplit(0) = "E-mail" Or secondsplit(0) = "Sms" Then
                    iletisimgenis = actionParams.Length - 2
                Else
                    iletisimgenis = 1
                End If
                For counter3 = firstParam To iletisimgenis
                    If counter3 < 3 And counter2 = 20 Then
                        Continue For
                    End If
                    SearchTags(SearchTagCounter) = actionParams(counter3)
                    SearchTagCounter += 1
                Next
            Next

            ' Every Chr(2) field in columns 21 to 31 is collected as a name, empty ones included;
            ' those pass through Standart_Tag.
            For counter2 = 21 To 31
                stringtoparse = AnaSayfa.DataGridView2.Rows(counter1).Cells(counter2).Value
                firstsplit = Split(stringtoparse, Chr(2))
                For counter3 = 0 To firstsplit.Length - 1
                    If counter3 < 3 And counter2 = 20 Then
                        Continue For
                    End If
                    SearchTags(SearchTagCounter) = firstsplit(counter3)
                    SearchTagCounter += 1
                Next
            Next

            ' Columns 22, 23, 29, 30 and 31 can also carry a tag-based Tag, and field 1 of it is
            ' collected in the same way as in the schedule.
            If AnaSayfa.DataGridView2.Rows(counter1).Cells(22).Tag <> "" Then
                If AnaSayfa.DataGridView2.Rows(counter1).Cells(22).Tag.ToString.StartsWith("Tag") = True Then
                    firstsplit = Split(AnaSayfa.DataGridView2.Rows(counter1).Cells(22).Tag, Chr(2))
                    SearchTags(SearchTagCounter) = firstsplit(1)
                    SearchTagCounter += 1
                End If
            End If
            If AnaSayfa.DataGridView2.Rows(counter1).Cells(23).Tag <> "" Then
                If AnaSayfa.DataGridView2.Rows(counter1).Cells(23).Tag.ToString.StartsWith("Tag") = True Then
                    firstsplit = Split(AnaSayfa.DataGridView2.Rows(counter1).Cells(23).Tag, Chr(2))
                    SearchTags(SearchTagCounter) = firstsplit(1)
                    SearchTagCounter += 1
                End If
            End If
            If AnaSayfa.DataGridView2.Rows(counter1).Cells(29).Tag <> "" Then
                If AnaSayfa.DataGridView2.Rows(counter1).Cells(29).Tag.ToString.StartsWith("Tag") = True Then
                    firstsplit = Split(AnaSayfa.DataGridView2.Rows(counter1).Cells(29).Tag, Chr(2))
                    SearchTags(SearchTagCounter) = firstsplit(1)
                    SearchTagCounter += 1
                End If
            End If
            If AnaSayfa.DataGridView2.Rows(counter1).Cells(30).Tag <> "" Then
                If AnaSayfa.DataGridView2.Rows(counter1).Cells(30).Tag.ToString.StartsWith("Tag") = True Then
                    firstsplit = Split(AnaSayfa.DataGridView2.Rows(counter1).Cells(30).Tag, Chr(2))
                    SearchTags(SearchTagCounter) = firstsplit(1)
                    SearchTagCounter += 1
                End If
            End If
            If AnaSayfa.DataGridView2.Rows(counter1).Cells(31).Tag <> "" Then
                If AnaSayfa.DataGridView2.Rows(counter1).Cells(31).Tag.ToString.StartsWith("Tag") = True Then
                    firstsplit = Split(AnaSayfa.DataGridView2.Rows(counter1).Cells(31).Tag, Chr(2))
                    SearchTags(SearchTagCounter) = firstsplit(1)
                    SearchTagCounter += 1
                End If
            End If
        Next
        ''Touch Panel
        For counter1 = 0 To AnaSayfa.TSDatagrid.RowCount - 1
            ' Every Chr(2) field of TSDatagrid columns 21 to 28 is taken as a name.
            For counter2 = 21 To 28
                stringtoparse = AnaSayfa.TSDatagrid.Rows(counter1).Cells(counter2).Value
                firstsplit = Split(stringtoparse, Chr(2))
                For counter3 = 0 To firstsplit.Length - 1
                    If counter3 < 3 And counter2 = 29 Then
                        Continue For
                    End If
                    SearchTags(SearchTagCounter) = firstsplit(counter3)
                    SearchTagCounter += 1
                Next
            Next

            ' Column 29 is an action list with the same layout and rules as the schedule's column
            ' 4.
            stringtoparse = AnaSayfa.TSDatagrid.Rows(counter1).Cells(29).Value
            firstsplit = Split(stringtoparse, Chr(2))
            For counter2 = 0 To firstsplit.Length - 2
                secondsplit = Split(firstsplit(counter2), "/")
                If secondsplit(0) = "Script" Then
                    Continue For
                ElseIf secondsplit(0) = "Sound" Then
                    Continue For
                ElseIf secondsplit(0) = "OpenScreen" Then
                    Continue For
                ElseIf secondsplit(0) = "PrintScreen" Then
                    Continue For
                ElseIf secondsplit(0) = "PrintDocument" Then
                    Continue For
                ElseIf secondsplit(0) = "CreateReport" Then
                    Continue For
                ElseIf secondsplit(0) = "MouseUp" Then
                    Continue For
                ElseIf secondsplit(0) = "ActiveX Method" Then
                    Continue For
                End If
                actionParams = Split(secondsplit(1), "\")

                If secondsplit(0) = "ConsToTag" Then
                    firstParam = 1
                Else
                    firstParam = 0
                End If
                If secondsplit(0) = "E-mail" Or secondsplit(0) = "Sms" Then
                    iletisimgenis = actionParams.Length - 2
                Else
                    iletisimgenis = 1
                End If
                For counter3 = firstParam To iletisimgenis
                    If counter3 < 3 And counter2 = 20 Then
                        Continue For
                    End If
                    SearchTags(SearchTagCounter) = actionParams(counter3)
                    SearchTagCounter += 1
                Next
            Next
        Next

        ''Alarms
        For counter1 = 0 To Alarm.AlarmGrid.RowCount - 1

            ' Column 0 of each alarm row is always collected.
            SearchTags(SearchTagCounter) = Alarm.AlarmGrid.Rows(counter1).Cells(0).Value
            SearchTagCounter += 1

            ' Numeric text in column 3 is left out of the check; any other text is treated as a
            ' tag name.
            If IsNumeric(Alarm.AlarmGrid.Rows(counter1).Cells(3).Value) = False Then
                SearchTags(SearchTagCounter) = Alarm.AlarmGrid.Rows(counter1).Cells(3).Value
                SearchTagCounter += 1
            End If

            ' Columns 20 and 21 are collected only when they are non-empty.
            If Alarm.AlarmGrid.Rows(counter1).Cells(20).Value <> "" Then
                SearchTags(SearchTagCounter) = Alarm.AlarmGrid.Rows(counter1).Cells(20).Value
                SearchTagCounter += 1
            End If
            If Alarm.AlarmGrid.Rows(counter1).Cells(21).Value <> "" Then
                SearchTags(SearchTagCounter) = Alarm.AlarmGrid.Rows(counter1).Cells(21).Value
                SearchTagCounter += 1
            End If

            ' Columns 10 and 12 are both action lists, parsed as above.
            stringtoparse = Alarm.AlarmGrid.Rows(counter1).Cells(10).Value
            firstsplit = Split(stringtoparse, Chr(2))
            For counter2 = 0 To firstsplit.Length - 2
                secondsplit = Split(firstsplit(counter2), "/")
                If secondsplit(0) = "Script" Then
                    Continue For
                ElseIf secondsplit(0) = "Sound" Then
                    Continue For
                ElseIf secondsplit(0) = "OpenScreen" Then
                    Continue For
                ElseIf secondsplit(0) = "PrintScreen" Then
                    Continue For
                ElseIf secondsplit(0) = "PrintDocument" Then
                    Continue For
                ElseIf secondsplit(0) = "CreateReport" Then
                    Continue For
                ElseIf secondsplit(0) = "MouseUp" Then
                    Continue For
                ElseIf secondsplit(0) = "ActiveX Method" Then
                    Continue For
                End If
                actionParams = Split(secondsplit(1), "\")

                If secondsplit(0) = "ConsToTag" Then
                    firstParam = 1
                Else
                    firstParam = 0
                End If
                If secondsplit(0) = "E-mail" Or secondsplit(0) = "Sms" Then
                    iletisimgenis = actionParams.Length - 2
                Else
                    iletisimgenis = 1
                End If
                For counter3 = firstParam To iletisimgenis
                    If counter3 < 3 And counter2 = 20 Then
                        Continue For
                    End If
                    SearchTags(SearchTagCounter) = actionParams(counter3)
                    SearchTagCounter += 1
                Next
            Next
            stringtoparse = Alarm.AlarmGrid.Rows(counter1).Cells(12).Value
            firstsplit = Split(stringtoparse, Chr(2))
            For counter2 = 0 To firstsplit.Length - 2
                secondsplit = Split(firstsplit(counter2), "/")
                If secondsplit(0) = "Script" Then
                    Continue For
                ElseIf secondsplit(0) = "Sound" Then
                    Continue For
                ElseIf secondsplit(0) = "OpenScreen" Then
                    Continue For
                ElseIf secondsplit(0) = "PrintScreen" Then
                    Continue For
                ElseIf secondsplit(0) = "PrintDocument" Then
                    Continue For
                ElseIf secondsplit(0) = "CreateReport" Then
                    Continue For
                ElseIf secondsplit(0) = "MouseUp" Then
                    Continue For
                ElseIf secondsplit(0) = "ActiveX Method" Then
                    Continue For
                End If
                actionParams = Split(secondsplit(1), "\")

                If secondsplit(0) = "ConsToTag" Then
                    firstParam = 1
                Else
                    firstParam = 0
                End If
                If secondsplit(0) = "E-mail" Or secondsplit(0) = "Sms" Then
                    iletisimgenis = actionParams.Length - 2
                Else
                    iletisimgenis = 1
                End If
                For counter3 = firstParam To iletisimgenis
                    If counter3 < 3 And counter2 = 20 Then
                        Continue For
                    End If
                    SearchTags(SearchTagCounter) = actionParams(counter3)
                    SearchTagCounter += 1
                Next
            Next

            ' Column 5 gives its Value, plus field 1 of its Tag when that Tag begins with "Tag".
            SearchTags(SearchTagCounter) = Alarm.AlarmGrid.Rows(counter1).Cells(5).Value
            SearchTagCounter += 1
            If Alarm.AlarmGrid.Rows(counter1).Cells(5).Tag.ToString.StartsWith("Tag") = True Then
                fullrowdata = Split(Alarm.AlarmGrid.Rows(counter1).Cells(5).Tag, Chr(2))
                SearchTags(SearchTagCounter) = fullrowdata(1)
                SearchTagCounter += 1
            End If

            ' Column 15 is slash-separated. If field 0 is "True", nothing is taken. Otherwise,
            ' every field except the last that begins "Tag Name:" adds the text after the colon,
            ' e.g. "False/Tag Name:A/x" adds "A".
            fullrowdata = Split(Alarm.AlarmGrid.Rows(counter1).Cells(15).Value, "/")
            For counter2 = 0 To fullrowdata.Length - 2
                If fullrowdata(0) = "True" Then
                    Exit For
                End If
                If fullrowdata(counter2).StartsWith("Tag Name:") Then
                    secondsplit = Split(fullrowdata(counter2), ":")
                    SearchTags(SearchTagCounter) = secondsplit(1)
                    SearchTagCounter += 1
                End If
            Next
        Next

        ' Columns 3 and 4 of each DataGridView5 row are both checked.
        For counter1 = 0 To ControlPanel.DataGridView5.RowCount - 1
            SearchTags(SearchTagCounter) = ControlPanel.DataGridView5.Rows(counter1).Cells(3).Value
            SearchTagCounter += 1
            SearchTags(SearchTagCounter) = ControlPanel.DataGridView5.Rows(counter1).Cells(4).Value
            SearchTagCounter += 1
        Next


        ' From here to fileend, an error jumps to the Err handler instead of being skipped.
        On Error GoTo Err
        folderPath = AnaSayfa.OpenFileDialog1.FileName
        ' Removes the last four characters, such as a dot and a three-letter extension, and adds a
        ' backslash, so "proj.abc" becomes the folder "proj\".
        folderPath = Mid(folderPath, 1, folderPath.Length - 4) & "\"

        For Each degiskenadi In System.IO.Directory.GetFiles(folderPath)
            ' Only files whose last three characters are exactly "ctg" are read.
            If Mid(degiskenadi, degiskenadi.Length - 2, 3) = "ctg" Then
                fs = DirectCast(AnaSayfa.GetStreamReader(degiskenadi), IO.StreamReader)
                Do While fs.Peek >= 0
                    categoryLine = fs.ReadLine
                    firstsplit = Split(categoryLine, ChrW(182))
                    ' A line with fewer than three ChrW(182)-separated fields is reported, and the
                    ' rest of that file is skipped. Otherwise, field 0 is collected as a name.
                    If firstsplit.Length < 3 Then
                        degiskenadi &= " Category file is wrong!"
                        MsgBox(degiskenadi)
                        Exit Do
                    Else
                        SearchTags(SearchTagCounter) = firstsplit(0)
                        SearchTagCounter += 1
                    End If

                Loop
                fs.Close()
            End If
        Next

        Cursor.Current = Cursors.Default
        ' The normal path jumps over the handler, so the error message appears only on failure.
        GoTo fileend
Err:
        ' Any failure while listing or reading category files ends that step with a message.
        ' Resume Next is then restored for the remaining collection, and execution falls through
        ' to fileend.
        Cursor.Current = Cursors.Default
        MsgBox(Err.Description)
        On Error Resume Next

' The report grid is read whether or not the category step failed.
fileend:


        ''New Reporting System Add
        For counter1 = 0 To ControlPanel.ReportDatagrid.RowCount - 1
            ' Columns 5 to 8 and 30 to 39 give 14 names per report row, with empty cells included.
            For counter2 = 5 To 8
                SearchTags(SearchTagCounter) = ControlPanel.ReportDatagrid.Rows(counter1).Cells(counter2).Value
                SearchTagCounter += 1
            Next
            For counter2 = 30 To 39
                SearchTags(SearchTagCounter) = ControlPanel.ReportDatagrid.Rows(counter1).Cells(counter2).Value
                SearchTagCounter += 1
            Next
        Next

        '' Yukarıdaki Değerler içinde Standart Tag Listesinde Olmayan Bir Değer Var from Tag Table


        For counter1 = 0 To SearchTagCounter - 1
            'Tag Table Select Menüsünden Ayarlanmışsa
            If SearchTags(counter1) <> "NotSet" Then
                'Tag Table Tag İsmiyle Uygun şekilde Değişty
                If Array.IndexOf(TagTableTagName, SearchTags(counter1)) = -1 Then
                    ' A name reaches this point only if it is not "NotSet" and is absent from
                    ' TagTableTagName, so Standart_Tag gives it a last chance.
                    If Standart_Tag(SearchTags(counter1)) = False Then
                        ' Only the first missing name is reported, because the function returns
                        ' right after this message.
                        MsgBox("Tag: " & SearchTags(counter1) & " Cannot Found!")
                        Return True
                    End If
                End If
            End If
        Next

        ' Every collected name was "NotSet", present in the tag table, or standard.
        Return False
    End Function

    ''' <summary>
    ''' Runs ServerTagTest and then fills TreeView1 with a single "Error not found" node if the tree
    ''' is still empty.
    ''' </summary>
    Private Sub SynchronousTagTestToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SynchronousTagTestToolStripMenuItem.Click

        ServerTagTest()
        If TreeView1.Nodes.Count = 0 Then TreeView1.Nodes.Add("Error not found")

    End Sub


End Class
