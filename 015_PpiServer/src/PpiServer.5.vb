' Keeps two grids in step. DataGridView1 holds the five-column rows of the selected tree node, and
' DataGridView2 holds every node's rows, each tagged with its group, node name and node suffix.
' Edits made through the grid menu or keyboard shortcuts (insert, cut, copy, paste, delete) change
' DataGridView1, then call HataKontrol and GroupGotur to write the node's rows back into
' DataGridView2, where TagDiz reorders them to follow the tree. Copy and paste use a private
' clipboard format, and CopyTagNameKontrol makes pasted tag names unique across both grids.
' AdressDuzelt normalizes typed address text.
Partial Public Class PpiServer
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"

#End Region
#Region "Sub&Fonks"
    ''' <summary>
    ''' GroupName is a third-level node text of the form name'suffix. Its rows in DataGridView2 are
    ''' replaced in place by the current DataGridView1 rows.
    ''' </summary>
    Private Sub GroupGotur(ByVal GroupName As String)
        Dim Grup As String
        For I = 0 To TreeView1.Nodes.Count - 1
            For j = 0 To TreeView1.Nodes(I).Nodes.Count - 1
                For K = 0 To TreeView1.Nodes(I).Nodes(j).Nodes.Count - 1
                    ' If the same child text sits under several groups, the last group found wins.
                    If GroupName = TreeView1.Nodes(I).Nodes(j).Nodes(K).Text Then Grup = TreeView1.Nodes(I).Nodes(j).Text
                Next
            Next
        Next
        ' nodename(0) matches DataGridView2 column 1, and nodename(1) is written to column 2, so
        ' the text is expected to contain an apostrophe.
        Dim nodename() As String = Split(GroupName, "'")
        ' Sized one larger than the row count, so every matching row index fits.
        Dim rows(DataGridView2.RowCount) As Integer
        Dim index As Integer
        For I = 0 To DataGridView2.RowCount - 1
            If nodename(0) = DataGridView2.Rows(I).Cells(1).Value AndAlso Grup = DataGridView2.Rows(I).Cells(0).Value Then
                rows(index) = I
                index += 1
            End If
        Next
        ' Removes from the highest collected index down, so earlier indices stay valid. rows(0),
        ' the first match, stays a correct insertion point because every removed row lies at or
        ' after it.
        index -= 1
        For K = 0 To index
            DataGridView2.Rows.Remove(DataGridView2.Rows(rows(index - K)))
        Next
        ' No old rows were found, so the new block is appended at the end.
        If index < 0 Then rows(0) = DataGridView2.RowCount
        Dim c As Integer
        ' When the grid shows its new-row placeholder, the last row is skipped. For example, 4
        ' rows with the placeholder copy rows 0 to 2.
        If DataGridView1.AllowUserToAddRows = False Then
            c = 1
        Else
            c = 2
        End If
        For I = 0 To DataGridView1.RowCount - c
            ' DataGridView1 columns 0 to 4 land in DataGridView2 columns 3 to 7. Error texts are
            ' carried for every column except DataGridView1 column 3.
            DataGridView2.Rows.Insert(rows(0) + I)
            DataGridView2.Rows(rows(0) + I).Cells(0).Value = Grup
            DataGridView2.Rows(rows(0) + I).Cells(1).Value = nodename(0)
            DataGridView2.Rows(rows(0) + I).Cells(2).Value = nodename(1)
            DataGridView2.Rows(rows(0) + I).Cells(3).Value = DataGridView1.Rows(I).Cells(0).Value
            DataGridView2.Rows(rows(0) + I).Cells(4).Value = DataGridView1.Rows(I).Cells(1).Value
            DataGridView2.Rows(rows(0) + I).Cells(5).Value = DataGridView1.Rows(I).Cells(2).Value
            DataGridView2.Rows(rows(0) + I).Cells(6).Value = DataGridView1.Rows(I).Cells(3).Value
            DataGridView2.Rows(rows(0) + I).Cells(7).Value = DataGridView1.Rows(I).Cells(4).Value
            DataGridView2.Rows(rows(0) + I).Cells(3).ErrorText = DataGridView1.Rows(I).Cells(0).ErrorText
            DataGridView2.Rows(rows(0) + I).Cells(4).ErrorText = DataGridView1.Rows(I).Cells(1).ErrorText
            DataGridView2.Rows(rows(0) + I).Cells(5).ErrorText = DataGridView1.Rows(I).Cells(2).ErrorText
            DataGridView2.Rows(rows(0) + I).Cells(7).ErrorText = DataGridView1.Rows(I).Cells(4).ErrorText
        Next
        TagCount.Text = DataGridView2.RowCount
        ' Runs last so the rebuilt grid is put back into tree order.
        TagDiz()
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds DataGridView2 in the order of the first root's groups and their children. Within
    ''' one child, rows keep their old relative order. Example: children A'x and B'y under G1, with
    ''' rows (G1,B),(G1,A),(G1,A), become A, A, B. Rows matching no node under the first root are
    ''' dropped.
    ''' </summary>
    Private Sub TagDiz()
        Dim gr As Integer
        If TreeView1.Nodes.Count < 1 Then Exit Sub
        ' Twelve fields per row: the eight cell values, then error texts for cells 3, 4, 5 and 7.
        Dim DgvObjDgGrup(11, DataGridView2.RowCount - 1) As String
        Dim ndnm() As String
        For I = 0 To TreeView1.Nodes(0).Nodes.Count - 1
            For j = 0 To TreeView1.Nodes(0).Nodes(I).Nodes.Count - 1
                For K = 0 To DataGridView2.RowCount - 1
                    If TreeView1.Nodes(0).Nodes(I).Text = DataGridView2.Rows(K).Cells(0).Value Then
                        ndnm = Split(TreeView1.Nodes(0).Nodes(I).Nodes(j).Text, "'")
                        ' Only the part before the apostrophe is compared with column 1.
                        If ndnm(0) = DataGridView2.Rows(K).Cells(1).Value Then
                            DgvObjDgGrup(0, gr) = DataGridView2.Rows(K).Cells(0).Value
                            DgvObjDgGrup(1, gr) = DataGridView2.Rows(K).Cells(1).Value
                            DgvObjDgGrup(2, gr) = DataGridView2.Rows(K).Cells(2).Value
                            DgvObjDgGrup(3, gr) = DataGridView2.Rows(K).Cells(3).Value
                            DgvObjDgGrup(4, gr) = DataGridView2.Rows(K).Cells(4).Value
                            DgvObjDgGrup(5, gr) = DataGridView2.Rows(K).Cells(5).Value
                            DgvObjDgGrup(6, gr) = DataGridView2.Rows(K).Cells(6).Value
                            DgvObjDgGrup(7, gr) = DataGridView2.Rows(K).Cells(7).Value
                            DgvObjDgGrup(8, gr) = DataGridView2.Rows(K).Cells(3).ErrorText
                            DgvObjDgGrup(9, gr) = DataGridView2.Rows(K).Cells(4).ErrorText
                            DgvObjDgGrup(10, gr) = DataGridView2.Rows(K).Cells(5).ErrorText
                            DgvObjDgGrup(11, gr) = DataGridView2.Rows(K).Cells(7).ErrorText
                            gr += 1
                        End If
                    End If
                Next
            Next
        Next
        ' The buffer is filled before clearing, because clearing removes the source rows.
        DataGridView2.Rows.Clear()
        For I = 0 To gr - 1
            DataGridView2.Rows.Add()
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(0).Value = DgvObjDgGrup(0, I)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value = DgvObjDgGrup(1, I)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = DgvObjDgGrup(2, I)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(3).Value = DgvObjDgGrup(3, I)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(4).Value = DgvObjDgGrup(4, I)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(5).Value = DgvObjDgGrup(5, I)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(6).Value = DgvObjDgGrup(6, I)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(7).Value = DgvObjDgGrup(7, I)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(3).ErrorText = DgvObjDgGrup(8, I)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(4).ErrorText = DgvObjDgGrup(9, I)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(5).ErrorText = DgvObjDgGrup(10, I)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(7).ErrorText = DgvObjDgGrup(11, I)
        Next
    End Sub

#Region "DataGrid Menu"

    ''' <summary>
    ''' Records the current cell in the shared col and row fields. Each value is -1 when there is no
    ''' current cell.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged
        col = DataGridView1.CurrentCellAddress.X
        row = DataGridView1.CurrentCellAddress.Y
    End Sub

    ''' <summary>
    ''' On a right click the context menu opens only while Connect is enabled and SelectNode is 2.
    ''' Row commands are enabled only when the grid has more than one row and some row, or its first
    ''' cell, is selected.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If Connect.Enabled = False Then Exit Sub
            If SelectNode <> 2 Then Exit Sub
            Insert.Enabled = False
            CutToolStripMenuItem.Enabled = False
            CopyToolStripMenuItem.Enabled = False
            DeleteToolStripMenuItem.Enabled = False
            If DataGridView1.RowCount > 1 Then
                Dim obj As Integer
                For I = 0 To DataGridView1.RowCount - 1
                    If (DataGridView1.Rows(I).Selected = True) Or (DataGridView1.Rows(I).Cells(0).Selected = True) Then obj += 1
                Next
                If obj > 0 Then
                    Insert.Enabled = True
                    CutToolStripMenuItem.Enabled = True
                    CopyToolStripMenuItem.Enabled = True
                    DeleteToolStripMenuItem.Enabled = True
                End If
            End If
            ' The item states are updated even when the menu itself is suppressed.
            If DataGridMenuEnb = False Then Exit Sub
            DataGridMenu.Show(MousePosition)
        End If
    End Sub

    ''' <summary>
    ''' Applies the same gating as the right click, then maps control characters to the menu
    ''' handlers.
    ''' </summary>
    Private Sub DataGridView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView1.KeyPress
        If DataGridMenuEnb = False Then Exit Sub
        If Connect.Enabled = False Then Exit Sub
        If SelectNode <> 2 Then Exit Sub
        Insert.Enabled = False
        CutToolStripMenuItem.Enabled = False
        CopyToolStripMenuItem.Enabled = False
        DeleteToolStripMenuItem.Enabled = False
        If DataGridView1.RowCount > 1 Then
            Dim obj As Integer
            For I = 0 To DataGridView1.RowCount - 1
                If (DataGridView1.Rows(I).Selected = True) Or (DataGridView1.Rows(I).Cells(0).Selected = True) Then obj += 1
            Next
            If obj > 0 Then
                Insert.Enabled = True
                CutToolStripMenuItem.Enabled = True
                CopyToolStripMenuItem.Enabled = True
                DeleteToolStripMenuItem.Enabled = True
            End If
        End If
        ' Codes 3, 24 and 22 are the characters produced by Ctrl+C, Ctrl+X and Ctrl+V.
        If Asc(e.KeyChar.ToString) = "3" Then CopyToolStripMenuItem.PerformClick()
        If Asc(e.KeyChar.ToString) = "24" Then CutToolStripMenuItem.PerformClick()
        If Asc(e.KeyChar.ToString) = "22" Then PasteToolStripMenuItem.PerformClick()
    End Sub

    Private Sub Insert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Insert.Click
        ' Errors are ignored, for example when there is no current cell and the row index is -1.
        On Error Resume Next
        DataGridView1.Rows.Insert(DataGridView1.CurrentCellAddress.Y)
        HataKontrol()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        ' Copy must run first, because delete removes the selected rows it reads.
        CopyToolStripMenuItem.PerformClick()
        DeleteToolStripMenuItem.PerformClick()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        ' The marker leads the payload so paste can reject other data stored under the same
        ' format.
        Dim istr As String = "CopyRow_DralaLio¶"
        For I = 0 To DataGridView1.RowCount - 1
            If Not DataGridView1.Rows(I).IsNewRow AndAlso ((DataGridView1.Rows(I).Selected = True) Or (DataGridView1.Rows(I).Cells(0).Selected = True)) Then
                ' Fields are separated by Chr(2), and each row ends with ¶. Two rows give
                ' marker¶r1¶r2¶, which splits into the marker, two rows and a trailing empty
                ' element.
                istr &= DataGridView1.Rows(I).Cells(0).Value & Chr(2) & DataGridView1.Rows(I).Cells(1).Value & Chr(2) & DataGridView1.Rows(I).Cells(2).Value & Chr(2) & DataGridView1.Rows(I).Cells(3).Value & Chr(2) & DataGridView1.Rows(I).Cells(4).Value & "¶"
            End If
        Next
        ' Stored under the application-defined format "Ppi_Row", so ordinary text on the clipboard
        ' is not read back as rows.
        Clipboard.SetData("Ppi_Row", istr)
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        On Error GoTo HATA
        ' With nothing stored, CStr gives an empty string, the marker test fails and the paste is
        ' abandoned.
        Dim sdt As String = CStr(Clipboard.GetData("Ppi_Row"))
        Dim str() As String
        str = Split(sdt, "¶")
        If str(0) <> "CopyRow_DralaLio" Then Exit Sub
        Dim Row_index As Integer = DataGridView1.CurrentCellAddress.Y
        ' Element 0 is the marker and the last element is the empty text after the final ¶, so
        ' only the rows in between are pasted.
        For I = 1 To str.Length - 2
            ' Each row is inserted above the current row, and the index then moves down, so the
            ' pasted rows keep their copied order.
            DataGridView1.Rows.Insert(Row_index)
            Dim Row_cell() As String = Split(str(I), Chr(2))
            DataGridView1.Rows(Row_index).Cells(0).Value = Row_cell(0)
            ' Earlier rows of this paste are already in the grid, so two pasted rows with the same
            ' name still get distinct names.
            DataGridView1.Rows(Row_index).Cells(1).Value = CopyTagNameKontrol(Row_cell(1))
            DataGridView1.Rows(Row_index).Cells(2).Value = Row_cell(2)
            DataGridView1.Rows(Row_index).Cells(3).Value = Row_cell(3)
            DataGridView1.Rows(Row_index).Cells(4).Value = Row_cell(4)
            Row_index = Row_index + 1
        Next
        ' HataKontrol and GroupGotur run on the normal path and also after an error, e.g.
        ' no current cell or a row with fewer than five fields.
        HataKontrol()
        GroupGotur(TreeView1.SelectedNode.Text)
        Exit Sub
HATA:
        HataKontrol()
        GroupGotur(TreeView1.SelectedNode.Text)
    End Sub

    ''' <summary>
    ''' Returns Orj_name when it is free, otherwise the first free Orj_name followed by a counter.
    ''' Example: with Motor and Motor1 taken, the result is Motor2. A name counts as taken if it
    ''' appears in DataGridView1 column 1, in DataGridView2 column 4 (the tag names of all nodes),
    ''' or in NotAvaTagName.
    ''' </summary>
    Public Function CopyTagNameKontrol(ByVal Orj_name As String)

        Dim TagNameList As New ArrayList
        Dim OpcTagList As New ArrayList
        For I = 0 To DataGridView1.RowCount - 1
            TagNameList.Add(DataGridView1.Rows(I).Cells(1).Value)
        Next
        For I = 0 To DataGridView2.RowCount - 1
            OpcTagList.Add(DataGridView2.Rows(I).Cells(4).Value)
        Next

        ' The counter starts at 0 and is appended to the original name each time, never to the
        ' last candidate, so Motor becomes Motor1, then Motor2, and never Motor12.
        Dim SayI As Integer
        Dim yenititle As String = Orj_name

TagAc:
        If TagNameList.IndexOf(yenititle) = -1 Then
            If OpcTagList.IndexOf(yenititle) = -1 Then
                If Array.IndexOf(NotAvaTagName, yenititle) = -1 Then
                    Return yenititle
                Else
                    SayI += 1
                    yenititle = Orj_name & SayI
                    GoTo TagAc
                End If
            Else
                SayI += 1
                yenititle = Orj_name & SayI
                GoTo TagAc
            End If
        Else
            SayI += 1
            yenititle = Orj_name & SayI
            GoTo TagAc
        End If
    End Function

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Dim index As Integer
        ' Holds the indices of the rows to delete, in ascending order.
        Dim Dels(DataGridView1.RowCount) As Integer
        ' The new-row placeholder is never collected.
        For I = 0 To DataGridView1.RowCount - 1
            If Not DataGridView1.Rows(I).IsNewRow AndAlso ((DataGridView1.Rows(I).Selected = True) Or (DataGridView1.Rows(I).Cells(0).Selected = True)) Then
                Dels(index) = I
                index += 1
            End If
        Next
        ' Deletes from the last collected index back to the first, so each remaining index still
        ' points at its row.
        For I = 1 To index
            DataGridView1.Rows.Remove(DataGridView1.Rows(Dels(index - I)))
        Next
        HataKontrol()
        ' Writes the node's shortened row list back into DataGridView2.
        GroupGotur(TreeView1.SelectedNode.Text)
    End Sub

    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        HataKontrol()
    End Sub

#End Region

#Region " Dynamic Data Adress Change Iqmwdbstcav to IQMWDBSTCAV"

    ''' <summary>
    ''' Uppercases the listed address letters, then puts one space between the area prefix and the
    ''' number. Examples: mw20 becomes MW 20, i0.1 becomes I 0.1, aiw4 becomes AIW 4, smb10 becomes
    ''' SMB 10. Text starting with D is only uppercased, and an empty string comes back unchanged.
    ''' </summary>
    Public Function AdressDuzelt(ByVal str As String)
        For I = 1 To str.Length
            ' The dotless ı also maps to I. The Mid statement replaces one character in place
            ' without changing the length.
            If Mid(str, I, 1) = "i" Or Mid(str, I, 1) = "ı" Then Mid(str, I, 1) = "I"
            If Mid(str, I, 1) = "q" Then Mid(str, I, 1) = "Q"
            If Mid(str, I, 1) = "m" Then Mid(str, I, 1) = "M"
            If Mid(str, I, 1) = "w" Then Mid(str, I, 1) = "W"
            If Mid(str, I, 1) = "d" Then Mid(str, I, 1) = "D"
            If Mid(str, I, 1) = "b" Then Mid(str, I, 1) = "B"
            If Mid(str, I, 1) = "v" Then Mid(str, I, 1) = "V"
            If Mid(str, I, 1) = "s" Then Mid(str, I, 1) = "S"
            If Mid(str, I, 1) = "t" Then Mid(str, I, 1) = "T"
            If Mid(str, I, 1) = "c" Then Mid(str, I, 1) = "C"
            If Mid(str, I, 1) = "a" Then Mid(str, I, 1) = "A"
        Next
        ' GİBVM
        If Mid(str, 1, 1) = "I" Or Mid(str, 1, 1) = "Q" Or Mid(str, 1, 1) = "M" Or Mid(str, 1, 1) = "V" Then

            ' A B, W or D after the first letter is a size letter, so the space goes after two
            ' characters instead of one. Example: VB100 becomes VB 100.
            If Mid(str, 2, 1) <> "B" And Mid(str, 2, 1) <> "W" And Mid(str, 2, 1) <> "D" Then
                If Mid(str, 2, 1) <> " " Then str = Mid(str, 1, 1) & " " & Mid(str, 2, str.Length - 1)
            Else
                If Mid(str, 3, 1) <> " " Then str = Mid(str, 1, 2) & " " & Mid(str, 3, str.Length - 2)

            End If
        End If
        'TC
        If Mid(str, 1, 1) = "T" Or Mid(str, 1, 1) = "C" Then
            ' Timer and counter areas take no size letter. Example: T5 becomes T 5.
            If Mid(str, 2, 1) <> " " Then str = Mid(str, 1, 1) & " " & Mid(str, 2, str.Length - 1)

        End If
        'AIW AQW
        If Mid(str, 1, 3) = "AIW" Or Mid(str, 1, 3) = "AQW" Then
            ' Text starting with A is matched only against these two prefixes.
            If Mid(str, 4, 1) <> " " Then str = Mid(str, 1, 3) & " " & Mid(str, 4, str.Length - 3)

        End If
        ' S
        If Mid(str, 1, 1) = "S" And Mid(str, 2, 1) <> "M" Then
            ' SM is excluded here and handled by the next branch. S with a size letter gives, for
            ' example, SB 3.
            If Mid(str, 2, 1) <> "B" And Mid(str, 2, 1) <> "W" And Mid(str, 2, 1) <> "D" Then
                If Mid(str, 2, 1) <> " " Then
                    str = Mid(str, 1, 1) & " " & Mid(str, 2, str.Length - 1)
                End If
            Else
                If Mid(str, 3, 1) <> " " Then str = Mid(str, 1, 2) & " " & Mid(str, 3, str.Length - 2)

            End If
        End If
        ' SM
        If Mid(str, 1, 2) = "SM" Then
            If Mid(str, 3, 1) <> "B" And Mid(str, 3, 1) <> "W" And Mid(str, 3, 1) <> "D" Then
                If Mid(str, 3, 1) <> " " Then
                    str = Mid(str, 1, 2) & " " & Mid(str, 3, str.Length - 2)
                End If
            Else
                ' SM followed by a size letter puts the space after three characters. Example:
                ' SMW2 becomes SMW 2.
                If Mid(str, 4, 1) <> " " Then str = Mid(str, 1, 3) & " " & Mid(str, 4, str.Length - 3)
            End If
        End If
        ' An existing space in the expected position is left alone, so normalizing the same text
        ' twice gives the same result.
        Return str
    End Function
#End Region
End Class
