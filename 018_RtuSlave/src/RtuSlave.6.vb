' Validates and tidies the rows of DataGridView1 (address, tag name, value type, value) and
' handles new, open and save for the whole project. The two validation passes differ only in the
' address window they accept, 30001–39999 or 40001–49999. Each pass relies on AddressControl to
' parse an address, SameAddressCheck to find overlaps and TagNameBul to fill in a fresh name. They
' also read shared state: Ret_Sayi, NotAvaTagName and the tree's selected node. Tag names must be
' unique across the grid, DataGridView2 rows held under other tree nodes, and NotAvaTagName.
' Saving goes through Kaydet, which writes UI flags, tree nodes and DataGridView2 rows to
' FileName_ as ¶-separated text, and SaveButton falls back to SaveAs when no file name is set yet.
Partial Public Class RtuSlave
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs over every real row of DataGridView1, clears its old error marks, then sets fresh
    ''' ErrorText per cell and writes normalized values back. Only addresses 30001 to 39999 are
    ''' accepted. Because On Error Resume Next is on, a statement that throws (for example when
    ''' TreeView1 has no selected node) is skipped and checking goes on with the next one, so a row
    ''' can end up only partly checked.
    ''' </summary>
    Private Sub HataKontrolAnInput()
        On Error Resume Next
        Dim i, a As Integer
        Dim lastRowDelta As Integer = 1

        ' When the grid shows its blank new row, RowCount includes it, and stopping at RowCount -
        ' 2 leaves it out. Example: 5 data rows plus the new row give RowCount 6, and i runs 0 to
        ' 4.
        If DataGridView1.AllowUserToAddRows Then lastRowDelta = 2

        For i = 0 To DataGridView1.RowCount - lastRowDelta
            DataGridView1.Rows(i).Cells(0).ErrorText = String.Empty
            DataGridView1.Rows(i).Cells(1).ErrorText = String.Empty
            DataGridView1.Rows(i).Cells(2).ErrorText = String.Empty
            DataGridView1.Rows(i).Cells(3).ErrorText = String.Empty

            ' AddressControl accepts decimal or h-prefixed hex in 1..49999. On success the number
            ' in Ret_Sayi replaces the typed text, so h7531 is stored as 30001 before the range
            ' and overlap checks.
            If AddressControl(DataGridView1.Rows(i).Cells(0).Value) = True Then
                DataGridView1.Rows(i).Cells(0).Value = Ret_Sayi
                ' Both bounds are exclusive, so only 30001 to 39999 pass. An address that parses
                ' but falls outside, such as 40001, gets Wrong Address.
                If Ret_Sayi > 30000 And Ret_Sayi < 40000 Then
                    If SameAddressCheck(i) = False Then DataGridView1.Rows(i).Cells(0).ErrorText = "Same Address Found!"
                Else
                    DataGridView1.Rows(i).Cells(0).ErrorText = "Wrong Address!"
                End If
            Else
                DataGridView1.Rows(i).Cells(0).ErrorText = "Wrong Address!"
            End If

            ' A row whose name and type are both empty is treated as new and is filled with a
            ' generated Tag_ name, type Usigned int16 and value 0. That type string must stay
            ' spelled exactly as SameAddressCheck and AddressControl spell it.
            If DataGridView1.Rows(i).Cells(1).Value = "" And DataGridView1.Rows(i).Cells(2).Value = "" Then
                DataGridView1.Rows(i).Cells(1).Value = TagNameBul()
                DataGridView1.Rows(i).Cells(2).Value = "Usigned int16"
                DataGridView1.Rows(i).Cells(3).Value = "0"
            End If

            ' Later checks on this cell write the same ErrorText, so when several fail only the
            ' last message shows.
            If DataGridView1.Rows(i).Cells(1).Value = "" Or Mid(DataGridView1.Rows(i).Cells(1).Value, 1, 1) = " " Then
                DataGridView1.Rows(i).Cells(1).ErrorText = "Tag Name Empty!"
            End If

            If karekter(DataGridView1.Rows(i).Cells(1).Value) = False Then DataGridView1.Rows(i).Cells(1).ErrorText = "Illegal character!"

            ' Compares the name with every other real row. Any match marks this row, so both rows
            ' of a duplicate pair get flagged as each is visited.
            For a = 0 To DataGridView1.RowCount - lastRowDelta
                If i <> a Then
                    If DataGridView1.Rows(i).Cells(1).Value = DataGridView1.Rows(a).Cells(1).Value Then
                        DataGridView1.Rows(i).Cells(1).ErrorText = "Same Tag name detection!"
                        Exit For
                    End If
                End If
            Next

            ' DataGridView2 rows whose first column equals the selected node's text are skipped,
            ' so only names held under other tree nodes count as clashes here.
            For a = 0 To DataGridView2.RowCount - 1
                If TreeView1.SelectedNode.Text <> DataGridView2.Rows(a).Cells(0).Value Then
                    If DataGridView1.Rows(i).Cells(1).Value = DataGridView2.Rows(a).Cells(2).Value Then
                        DataGridView1.Rows(i).Cells(1).ErrorText = "Same Tag name detection!"
                        Exit For
                    End If
                End If
            Next

            ' Names listed in NotAvaTagName are rejected too, with the same message as a
            ' duplicate.
            For a = 0 To NotAvaTagName.Length - 1
                If DataGridView1.Rows(i).Cells(1).Value = NotAvaTagName(a) Then
                    DataGridView1.Rows(i).Cells(1).ErrorText = "Same Tag name detection!"
                    Exit For
                End If
            Next

            ' Boolean is refused in this grid. For any other type, integer_kontrol checks the
            ' value against the type. On failure the value is silently reset to that type's zero
            ' form (using Ayrac and AyracTime as separators, or today's date for Date). On success
            ' Ret_Sayi replaces the typed text.
            If DataGridView1.Rows(i).Cells(2).Value = "Boolean" Then
                DataGridView1.Rows(i).Cells(2).ErrorText = "Wrong value type!"
            Else
                Dim typ As String = DataGridView1.Rows(i).Cells(2).Value
                If integer_kontrol(typ, DataGridView1.Rows(i).Cells(3).Value) = False Then
                    If typ = "Floatpoint" Then
                        DataGridView1.Rows(i).Cells(3).Value = "0" & Ayrac & "0"
                    ElseIf typ = "Time Of Day" Then
                        DataGridView1.Rows(i).Cells(3).Value = "0" & AyracTime & "0" & AyracTime & "0.0"
                    ElseIf typ = "Date" Then
                        DataGridView1.Rows(i).Cells(3).Value = Now.ToShortDateString
                    Else
                        DataGridView1.Rows(i).Cells(3).Value = 0
                    End If
                Else
                    DataGridView1.Rows(i).Cells(3).Value = Ret_Sayi
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Same pass as HataKontrolAnInput, step for step, except for the address window, so a change
    ''' made to one usually has to be made in the other too.
    ''' </summary>
    Private Sub HataKontrolHolding()
        On Error Resume Next
        Dim i, a As Integer
        Dim lastRowDelta As Integer = 1

        If DataGridView1.AllowUserToAddRows Then lastRowDelta = 2

        For i = 0 To DataGridView1.RowCount - lastRowDelta
            DataGridView1.Rows(i).Cells(0).ErrorText = String.Empty
            DataGridView1.Rows(i).Cells(1).ErrorText = String.Empty
            DataGridView1.Rows(i).Cells(2).ErrorText = String.Empty
            DataGridView1.Rows(i).Cells(3).ErrorText = String.Empty

            If AddressControl(DataGridView1.Rows(i).Cells(0).Value) = True Then
                DataGridView1.Rows(i).Cells(0).Value = Ret_Sayi
                ' Exclusive bounds let 40001 to 49999 pass, and 49999 is also the upper limit
                ' AddressControl enforces.
                If Ret_Sayi > 40000 And Ret_Sayi < 50000 Then
                    If SameAddressCheck(i) = False Then DataGridView1.Rows(i).Cells(0).ErrorText = "Same Address Found!"
                Else
                    DataGridView1.Rows(i).Cells(0).ErrorText = "Wrong Address!"
                End If
            Else
                DataGridView1.Rows(i).Cells(0).ErrorText = "Wrong Address!"
            End If

            If DataGridView1.Rows(i).Cells(1).Value = "" And DataGridView1.Rows(i).Cells(2).Value = "" Then
                DataGridView1.Rows(i).Cells(1).Value = TagNameBul()
                DataGridView1.Rows(i).Cells(2).Value = "Usigned int16"
                DataGridView1.Rows(i).Cells(3).Value = "0"
            End If

            If DataGridView1.Rows(i).Cells(1).Value = "" Or Mid(DataGridView1.Rows(i).Cells(1).Value, 1, 1) = " " Then
                DataGridView1.Rows(i).Cells(1).ErrorText = "Tag Name Empty!"
            End If

            If karekter(DataGridView1.Rows(i).Cells(1).Value) = False Then DataGridView1.Rows(i).Cells(1).ErrorText = "Illegal character!"

            For a = 0 To DataGridView1.RowCount - lastRowDelta
                If i <> a Then
                    If DataGridView1.Rows(i).Cells(1).Value = DataGridView1.Rows(a).Cells(1).Value Then
                        DataGridView1.Rows(i).Cells(1).ErrorText = "Same Tag name detection!"
                        Exit For
                    End If
                End If
            Next

            For a = 0 To DataGridView2.RowCount - 1
                If TreeView1.SelectedNode.Text <> DataGridView2.Rows(a).Cells(0).Value Then
                    If DataGridView1.Rows(i).Cells(1).Value = DataGridView2.Rows(a).Cells(2).Value Then
                        DataGridView1.Rows(i).Cells(1).ErrorText = "Same Tag name detection!"
                        Exit For
                    End If
                End If
            Next

            For a = 0 To NotAvaTagName.Length - 1
                If DataGridView1.Rows(i).Cells(1).Value = NotAvaTagName(a) Then
                    DataGridView1.Rows(i).Cells(1).ErrorText = "Same Tag name detection!"
                    Exit For
                End If
            Next

            If DataGridView1.Rows(i).Cells(2).Value = "Boolean" Then
                DataGridView1.Rows(i).Cells(2).ErrorText = "Wrong value type!"
            Else
                Dim typ As String = DataGridView1.Rows(i).Cells(2).Value
                If integer_kontrol(typ, DataGridView1.Rows(i).Cells(3).Value) = False Then
                    If typ = "Floatpoint" Then
                        DataGridView1.Rows(i).Cells(3).Value = "0" & Ayrac & "0"
                    ElseIf typ = "Time Of Day" Then
                        DataGridView1.Rows(i).Cells(3).Value = "0" & AyracTime & "0" & AyracTime & "0.0"
                    ElseIf typ = "Date" Then
                        DataGridView1.Rows(i).Cells(3).Value = Now.ToShortDateString
                    Else
                        DataGridView1.Rows(i).Cells(3).Value = 0
                    End If
                Else
                    DataGridView1.Rows(i).Cells(3).Value = Ret_Sayi
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Returns True when the text is a usable address and leaves the parsed number in Ret_Sayi.
    ''' Empty text, a leading space, or any runtime error (through On Error GoTo L1) returns False.
    ''' </summary>
    Function AddressControl(ByVal str As String)
        On Error GoTo L1

        If (str = "") Or (Mid(str, 1, 1) = " ") Then
            GoTo L1
        End If

        ' An h or H prefix means hex: the rest is read by Val with &H, and a negative result is
        ' moved up by 65536, so -1 becomes 65535, which then fails the upper limit. A bare h with
        ' nothing after it is rejected.
        If Mid(str, 1, 1) = "h" Or Mid(str, 1, 1) = "H" Then
            If str.Length > 1 Then
                str = Mid(str, 2, str.Length - 1)
                str = Val("&H" & str)
                If str < 0 Then
                    str = 32768 + (str) + 32768
                End If
            Else
                GoTo L1
            End If
        End If

        ' integer_kontrol with Usigned int16 does the numeric check, and Ret_Sayi is read right
        ' after it. So the range enforced here is 1 to 49999 whatever the row's value type; the
        ' callers narrow it further.
        If integer_kontrol("Usigned int16", str) = False Then GoTo L1
        If Ret_Sayi > 49999 Then GoTo L1
        If Ret_Sayi < 1 Then GoTo L1

        Return True

L1:
        Return False

    End Function

    ''' <summary>
    ''' Returns False when the row at index collides with another row's address, and True otherwise.
    ''' Types outside the one-word list (for example Floatpoint) are treated as spanning two
    ''' consecutive addresses, so a is 1 for this row and b is 1 for the other row.
    ''' </summary>
    Function SameAddressCheck(ByVal index As Integer)
        Dim a, b, i As Integer

        If (DataGridView1.Rows(index).Cells(2).Value = "Boolean") Or (DataGridView1.Rows(index).Cells(2).Value = "Usigned int16") Or _
            (DataGridView1.Rows(index).Cells(2).Value = "Signed int16") Or (DataGridView1.Rows(index).Cells(2).Value = "Bcd") Or _
            (DataGridView1.Rows(index).Cells(2).Value = "Date") Or (DataGridView1.Rows(index).Cells(2).Value = "") Then
            a = 0
        Else
            a = 1
        End If

        For i = 0 To DataGridView1.RowCount - 2

            If i <> index Then

                If (DataGridView1.Rows(index).Cells(0).Value) = (DataGridView1.Rows(i).Cells(0).Value) Then Return False

                If (DataGridView1.Rows(i).Cells(2).Value = "Boolean") Or (DataGridView1.Rows(i).Cells(2).Value = "Usigned int16") Or _
                        (DataGridView1.Rows(i).Cells(2).Value = "Signed int16") Or (DataGridView1.Rows(i).Cells(2).Value = "Bcd") Or _
                        (DataGridView1.Rows(i).Cells(2).Value = "Date") Or (DataGridView1.Rows(i).Cells(2).Value = "") Then
                    b = 0
                Else
                    b = 1
                    ' The other row spans two addresses, so this row may not sit on its second
                    ' one. For example, a Floatpoint row at 30009 blocks 30010.
                    If DataGridView1.Rows(index).Cells(0).Value = (DataGridView1.Rows(i).Cells(0).Value) + b Then Return False
                End If

                ' This row's own second address may not land on another row either: a Floatpoint
                ' row at 30010 clashes with any row at 30011. For one-word types a is 0 and this
                ' repeats the equality test above.
                If (DataGridView1.Rows(index).Cells(0).Value) + a = (DataGridView1.Rows(i).Cells(0).Value) Then Return False

            End If

        Next

        Return True
    End Function

    ''' <summary>
    ''' Builds the next free Tag_ name by keeping the largest numeric suffix after Tag_ in each of
    ''' three sources: DataGridView1 names, DataGridView2 column 2 and NotAvaTagName. It returns one
    ''' more than the largest of the three. Example: Tag_3 in the grid, Tag_7 in DataGridView2 and
    ''' Tag_5 in NotAvaTagName give max 3, max1 7, maxnew 5 and the result Tag_8. With no such names
    ''' all three stay 0 and the result is Tag_1.
    ''' </summary>
    Function TagNameBul()
        Dim max, max1, maxnew As Integer
        Dim s As String

        For i = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(1).Value <> "" Then
                If DataGridView1.Rows(i).Cells(1).Value.ToString.StartsWith("Tag_") Then
                    If DataGridView1.Rows(i).Cells(1).Value.ToString.Length > 4 Then
                        ' Mid from position 5 takes everything after the four characters of Tag_.
                        ' A name like Tag_x fails IsNumeric and is ignored.
                        s = Mid(DataGridView1.Rows(i).Cells(1).Value, 5, DataGridView1.Rows(i).Cells(1).Value.ToString.Length - 4)
                        If IsNumeric(s) Then
                            If s > max Then
                                max = s
                            End If
                        End If
                    End If
                End If
            End If
        Next

        For i = 0 To DataGridView2.RowCount - 1
            If DataGridView2.Rows(i).Cells(2).Value <> "" Then
                If DataGridView2.Rows(i).Cells(2).Value.ToString.StartsWith("Tag_") Then
                    If DataGridView2.Rows(i).Cells(2).Value.ToString.Length > 4 Then
                        s = Mid(DataGridView2.Rows(i).Cells(2).Value, 5, DataGridView2.Rows(i).Cells(2).Value.ToString.Length - 4)
                        If IsNumeric(s) Then
                            If s > max1 Then
                                max1 = s
                            End If
                        End If
                    End If
                End If
            End If
        Next

        For i = 0 To NotAvaTagName.Count - 1
            If NotAvaTagName(i) <> "" Then
                If NotAvaTagName(i).ToString.StartsWith("Tag_") Then
                    If NotAvaTagName(i).ToString.Length > 4 Then
                        s = Mid(NotAvaTagName(i), 5, NotAvaTagName(i).ToString.Length - 4)
                        If IsNumeric(s) Then
                            If s > maxnew Then
                                maxnew = s
                            End If
                        End If
                    End If
                End If
            End If
        Next

        ' Ties go to the earlier branch, which gives the same name either way because equal maxima
        ' give the same number.
        If max >= max1 Then
            If max >= maxnew Then
                s = "Tag_" & (max + 1)
                Return s
            End If
        End If

        If max1 >= max Then
            If max1 >= maxnew Then
                s = "Tag_" & (max1 + 1)
                Return s
            End If
        End If

        s = "Tag_" & (maxnew + 1)
        Return s

    End Function

    Private Sub NewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click
        NewButtonYrd()
    End Sub

    ''' <summary>
    ''' Resets the control to an empty project. Adding and deleting rows in DataGridView1 are
    ''' switched off, and clearing FileName_ makes the next Save go through the SaveAs dialog.
    ''' </summary>
    Private Sub NewButtonYrd()
        DataGridView1.Rows.Clear()
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView2.Rows.Clear()
        TreeView1.Nodes.Clear()
        FileName_ = ""
    End Sub

    Private Sub OpenButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenButton.Click
        ' Cancelling the dialog leaves the current project untouched. Otherwise everything is
        ' cleared before KayitGetir runs, and FileName_ keeps the opened path, so Save writes back
        ' to the same file.
        If OpenFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        DataGridView1.Rows.Clear()
        DataGridView2.Rows.Clear()
        TreeView1.Nodes.Clear()
        FileName_ = ""
        FileName_ = OpenFileDialog1.FileName
        KayitGetir()
    End Sub

    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        ' An empty tree raises GenericErr_ and writes nothing.
        If TreeView1.Nodes.Count = 0 Then
            RaiseEvent GenericErr_(Me, "Project is empty!")
        Else
            ' With no file name yet, this invokes the SaveAs button's handler, so its dialog and
            ' cancel path apply.
            If FileName_ = "" Then
                SaveAs.PerformClick()
            Else
                Kaydet()
            End If
        End If
    End Sub

    Private Sub SaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAs.Click
        If TreeView1.Nodes.Count = 0 Then
            RaiseEvent GenericErr_(Me, "Project is empty!")
        Else
            If SaveFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
            FileName_ = SaveFileDialog1.FileName
            Kaydet()
        End If
    End Sub

    ''' <summary>
    ''' Writes the whole project to FileName_ as text, one record per line, with fields split by ¶.
    ''' It writes a D header first, then A and B lines for tree nodes and their children, then one
    ''' Tag line per DataGridView2 row. Any failure closes the writer if it was opened and raises
    ''' GenericErr_ with the exception message, which can leave the file partly written.
    ''' </summary>
    Private Sub Kaydet()
        Dim sw As System.IO.StreamWriter = Nothing
        Try
            ' GroupGotur runs before the writer is opened, so an exception from it reaches the
            ' Catch while the existing file is still untouched.
            If SelectNode = 1 Then
                GroupGotur(TreeView1.SelectedNode.Text)
            End If

            ' The False argument opens the file for overwriting rather than appending.
            sw = My.Computer.FileSystem.OpenTextFileWriter(FileName_, False)

            Dim str As String

            ' The header holds six 0/1 flags in a fixed order: visibility of NewButton, Connect,
            ' ToolStrip1 and StatusStrip1, then GroupMenuEnb and DataGridMenuEnb. With all of them
            ' on, the line is D¶1¶1¶1¶1¶1¶1¶, trailing separator included.
            If NewButton.Visible = False Then
                str = "D¶0¶"
            Else
                str = "D¶1¶"
            End If

            If Connect.Visible = False Then
                str = str & "0¶"
            Else
                str = str & "1¶"
            End If

            If ToolStrip1.Visible = False Then
                str = str & "0¶"
            Else
                str = str & "1¶"
            End If

            If StatusStrip1.Visible = False Then
                str = str & "0¶"
            Else
                str = str & "1¶"
            End If

            If GroupMenuEnb = False Then
                str = str & "0¶"
            Else
                str = str & "1¶"
            End If

            If DataGridMenuEnb = False Then
                str = str & "0¶"
            Else
                str = str & "1¶"
            End If

            sw.WriteLine(str)

            ' Each top-level node is written as an A line followed directly by B lines for its
            ' children, so a child belongs to the nearest A line above it. Deeper levels are not
            ' written.
            For i = 0 To TreeView1.Nodes.Count - 1
                str = "A¶" & TreeView1.Nodes(i).Text
                sw.WriteLine(str)
                For a = 0 To TreeView1.Nodes(i).Nodes.Count - 1
                    str = "B¶" & TreeView1.Nodes(i).Nodes(a).Text
                    sw.WriteLine(str)
                Next
            Next

            For i = 0 To DataGridView2.RowCount - 1
                ' Each Tag line carries the row's five cell values and then the ErrorText of cells
                ' 1 to 3, so validation marks are saved along with the data.
                str = "Tag¶" & DataGridView2.Rows(i).Cells(0).Value & "¶" & DataGridView2.Rows(i).Cells(1).Value & "¶" & _
                    DataGridView2.Rows(i).Cells(2).Value & "¶" & DataGridView2.Rows(i).Cells(3).Value & "¶" & _
                    DataGridView2.Rows(i).Cells(4).Value & "¶" & DataGridView2.Rows(i).Cells(1).ErrorText & "¶" & _
                    DataGridView2.Rows(i).Cells(2).ErrorText & "¶" & DataGridView2.Rows(i).Cells(3).ErrorText
                sw.WriteLine(str)
            Next

            sw.Close()

        Catch ex As Exception
            ' Errors from closing are swallowed here so that the original exception's message is
            ' the one reported.
            If sw IsNot Nothing Then
                Try
                    sw.Close()
                Catch
                End Try
            End If
            RaiseEvent GenericErr_(Me, "File Save Error:" & ex.Message)
        End Try

    End Sub

End Class
