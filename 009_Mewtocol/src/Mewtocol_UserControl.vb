' Keeps two tag grids in step with the tree of groups. DataGridView1 holds the rows being edited
' for one node, and DataGridView2 holds every node's rows, tagged by group and key. GroupGotur
' writes DataGridView1 back into DataGridView2 in place of that node's old rows, then TagDiz
' reorders DataGridView2 to follow the tree. Insert, cut, copy, paste and delete on DataGridView1
' run from the context menu or control keys, and most of them end by calling HataKontrol.
' CopyTagNameKontrol and TagNameBul produce tag names unused in either grid or in NotAvaTagName.
#Region "Kütüphaneler"
Imports System
Imports System.IO.Ports
Imports System.Net.Sockets
Imports System.Threading.Thread
#End Region
Partial Public Class Mewtocol_
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' GroupName is a third-level node text of the form "key'value"; its parent node's text is the
    ''' group stored in DataGridView2 column 0, and the part before the quote is stored in column 1.
    ''' </summary>
    Private Sub GroupGotur(ByVal GroupName As String)

        Dim StrArray() As String
        Dim HeadIndex As Integer
        Dim FGroupName As String

        ' Scans every third-level node, so if several nodes share GroupName the parent of the last
        ' match wins.
        For Kk = 0 To TreeView1.Nodes.Count - 1
            For Jj = 0 To TreeView1.Nodes(Kk).Nodes.Count - 1
                For Ll = 0 To TreeView1.Nodes(Kk).Nodes(Jj).Nodes.Count - 1
                    If GroupName = TreeView1.Nodes(Kk).Nodes(Jj).Nodes(Ll).Text Then
                        FGroupName = TreeView1.Nodes(Kk).Nodes(Jj).Text
                    End If
                Next
            Next
        Next

        ' StrArray(1) is read later, so GroupName must contain a single quote.
        StrArray = Split(GroupName, "'")


        Dim Head() As Integer
        ' Sized one past the row count, which leaves room for every row to match.
        ReDim Head(DataGridView2.RowCount)

        'bu kısımda aynı grubuma sahip node header ları buluyor
        For Ii = 0 To DataGridView2.RowCount - 1 Step +1
            ' Collects the indices of this node's old rows in ascending order; Head(0) is the
            ' first, where the replacement block will go.
            If StrArray(0) = DataGridView2.Rows(Ii).Cells(1).Value AndAlso FGroupName = DataGridView2.Rows(Ii).Cells(0).Value Then
                Head(HeadIndex) = Ii
                HeadIndex += 1
            End If
        Next


        'Daha sonra bu headerlar ın altındaki kayıtlar siliniyor
        HeadIndex -= 1

        ' Removes from the highest index down so earlier indices stay valid; Head(0) still points
        ' at the block's start because only rows at or after it were removed.
        For Ul = 0 To HeadIndex
            DataGridView2.Rows.Remove(DataGridView2.Rows.Item(Head(HeadIndex - Ul)))
        Next
        ' With no old rows, the new block is appended after the last row.
        If HeadIndex < 0 Then Head(0) = DataGridView2.RowCount

        'Node başına geliyor
        If DataGridView1.AllowUserToAddRows = False Then
            ' The offset leaves out DataGridView1's trailing new-row placeholder: with 4 data rows
            ' plus the placeholder, RowCount is 5 and Kk runs 0 to 3.
            HeadIndex = 1
        Else
            HeadIndex = 2
        End If
        ' header ile DataGridView1 arasındaki kayıtlar yeni header a aktarliyor
        For Kk = 0 To DataGridView1.RowCount - HeadIndex
            ' Each DataGridView1 row becomes one DataGridView2 row: group, key and value first,
            ' then DataGridView1 columns 0–4 in columns 3–7.
            DataGridView2.Rows.Insert(Head(0) + Kk)
            DataGridView2.Rows.Item(Head(0) + Kk).Cells(0).Value = FGroupName
            DataGridView2.Rows.Item(Head(0) + Kk).Cells(1).Value = StrArray(0)
            DataGridView2.Rows.Item(Head(0) + Kk).Cells(2).Value = StrArray(1)


            DataGridView2.Rows.Item(Head(0) + Kk).Cells(3).Value = DataGridView1.Rows(Kk).Cells(0).Value
            DataGridView2.Rows.Item(Head(0) + Kk).Cells(4).Value = DataGridView1.Rows(Kk).Cells(1).Value
            DataGridView2.Rows.Item(Head(0) + Kk).Cells(5).Value = DataGridView1.Rows(Kk).Cells(2).Value
            DataGridView2.Rows.Item(Head(0) + Kk).Cells(6).Value = DataGridView1.Rows(Kk).Cells(3).Value
            DataGridView2.Rows.Item(Head(0) + Kk).Cells(7).Value = DataGridView1.Rows(Kk).Cells(4).Value

            ' Error text is carried only for columns 3, 4, 5 and 7, the same set that TagDiz saves
            ' and restores.
            DataGridView2.Rows.Item(Head(0) + Kk).Cells(3).ErrorText = DataGridView1.Rows(Kk).Cells(0).ErrorText
            DataGridView2.Rows.Item(Head(0) + Kk).Cells(4).ErrorText = DataGridView1.Rows(Kk).Cells(1).ErrorText
            DataGridView2.Rows.Item(Head(0) + Kk).Cells(5).ErrorText = DataGridView1.Rows(Kk).Cells(2).ErrorText
            DataGridView2.Rows.Item(Head(0) + Kk).Cells(7).ErrorText = DataGridView1.Rows(Kk).Cells(4).ErrorText


        Next

        ' The count is refreshed before TagDiz runs; TagDiz keeps only rows that match a node.
        TagCount.Text = DataGridView2.RowCount
        TagDiz()

    End Sub

    ''' <summary>
    ''' Rebuilds DataGridView2 in tree order: group nodes under the first root, then their child
    ''' nodes, and for each pair all matching rows in their current order.
    ''' </summary>
    Private Sub TagDiz()
        Dim BosTagy As Integer

        If TreeView1.Nodes.Count < 1 Then Exit Sub
        ' Rows 0–7 of the buffer hold cell values, and rows 8–11 hold the error texts of columns
        ' 3, 4, 5 and 7; each buffer column is one grid row.
        Dim SortiV(0 To 11, 0 To DataGridView2.RowCount - 1) As String 'DataGridView satır ve sütünlarını oluşturlıyor
        Dim SortiGrupLar() As String


        For Ag = 0 To TreeView1.Nodes(0).Nodes.Count - 1 'Treeview daki node ismi tiklandiğinde Object adreslere göre grup cevapları bulunuyor
            For Agn = 0 To TreeView1.Nodes(0).Nodes(Ag).Nodes.Count - 1
                For Bi = 0 To DataGridView2.RowCount - 1
                    If TreeView1.Nodes(0).Nodes(Ag).Text = DataGridView2.Rows(Bi).Cells(0).Value Then
                        ' A row matches when column 0 equals the group node's text and column 1
                        ' equals the child node's text up to its first quote.
                        SortiGrupLar = Split(TreeView1.Nodes(0).Nodes(Ag).Nodes(Agn).Text, "'")
                        If SortiGrupLar(0) = DataGridView2.Rows(Bi).Cells(1).Value Then
                            SortiV(0, BosTagy) = DataGridView2.Rows(Bi).Cells(0).Value
                            SortiV(1, BosTagy) = DataGridView2.Rows(Bi).Cells(1).Value
                            SortiV(2, BosTagy) = DataGridView2.Rows(Bi).Cells(2).Value
                            SortiV(3, BosTagy) = DataGridView2.Rows(Bi).Cells(3).Value
                            SortiV(4, BosTagy) = DataGridView2.Rows(Bi).Cells(4).Value
                            SortiV(5, BosTagy) = DataGridView2.Rows(Bi).Cells(5).Value
                            SortiV(6, BosTagy) = DataGridView2.Rows(Bi).Cells(6).Value
                            SortiV(7, BosTagy) = DataGridView2.Rows(Bi).Cells(7).Value
                            SortiV(8, BosTagy) = DataGridView2.Rows(Bi).Cells(3).ErrorText
                            SortiV(9, BosTagy) = DataGridView2.Rows(Bi).Cells(4).ErrorText
                            SortiV(10, BosTagy) = DataGridView2.Rows(Bi).Cells(5).ErrorText
                            SortiV(11, BosTagy) = DataGridView2.Rows(Bi).Cells(7).ErrorText
                            BosTagy += 1
                        End If
                    End If
                Next
            Next
        Next
        ' The grid is emptied only after the buffer is filled, so rows whose pair matches no node
        ' under the first root are not added back.
        DataGridView2.Rows.Clear()

        For FJ = 0 To BosTagy - 1
            DataGridView2.Rows.Add()
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(0).Value = SortiV(0, FJ)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value = SortiV(1, FJ)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = SortiV(2, FJ)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(3).Value = SortiV(3, FJ)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(4).Value = SortiV(4, FJ)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(5).Value = SortiV(5, FJ)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(6).Value = SortiV(6, FJ)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(7).Value = SortiV(7, FJ)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(3).ErrorText = SortiV(8, FJ)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(4).ErrorText = SortiV(9, FJ)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(5).ErrorText = SortiV(10, FJ)
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(7).ErrorText = SortiV(11, FJ)
        Next

    End Sub

    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged
        ' Caches the current cell's column and row indices in class fields.
        col = DataGridView1.CurrentCellAddress.X
        row = DataGridView1.CurrentCellAddress.Y
    End Sub

    ''' <summary>
    ''' Shows the context menu on right-click, but only while Connect is enabled and SelectNode is
    ''' 2.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick

        Dim Tag_Y As Integer

        If e.Button <> Windows.Forms.MouseButtons.Right Then Return
        If Me.Connect.Enabled = False Then Exit Sub
        If SelectNode <> 2 Then Exit Sub

        Insert.Enabled = False
        CutToolStripMenuItem.Enabled = False
        CopyToolStripMenuItem.Enabled = False
        DeleteToolStripMenuItem.Enabled = False

        ' Row-level actions are enabled only with more than one row (the placeholder counts) and
        ' at least one row that is selected or has column 0 selected.
        If DataGridView1.RowCount > 1 Then

            For Yy As Integer = 0 To DataGridView1.RowCount - 1
                If (DataGridView1.Rows(Yy).Selected = True) Or (DataGridView1.Rows(Yy).Cells(0).Selected = True) Then
                    Tag_Y += 1
                End If
            Next

            If Tag_Y > 0 Then
                Insert.Enabled = True
                CutToolStripMenuItem.Enabled = True
                CopyToolStripMenuItem.Enabled = True
                DeleteToolStripMenuItem.Enabled = True
            End If
        End If

        ' The item states are set even when DataGridMenuEnb keeps the menu hidden.
        If DataGridMenuEnb = True Then
            DataGridMenu.Show(MousePosition)
        End If

    End Sub


    ''' <summary>
    ''' Sets the same menu states as a right-click, then maps control characters to menu actions.
    ''' </summary>
    Private Sub DataGridView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView1.KeyPress

        Dim Tag_Y As Integer

        If DataGridMenuEnb = False Then Return
        If Me.Connect.Enabled = False Then Exit Sub
        If SelectNode <> 2 Then Exit Sub

        Insert.Enabled = False
        CutToolStripMenuItem.Enabled = False
        CopyToolStripMenuItem.Enabled = False
        DeleteToolStripMenuItem.Enabled = False

        If DataGridView1.RowCount > 1 Then

            For Yy As Integer = 0 To DataGridView1.RowCount - 1
                If (DataGridView1.Rows(Yy).Selected = True) Or (DataGridView1.Rows(Yy).Cells(0).Selected = True) Then
                    Tag_Y += 1
                End If
            Next

            If Tag_Y > 0 Then
                Insert.Enabled = True
                CutToolStripMenuItem.Enabled = True
                CopyToolStripMenuItem.Enabled = True
                DeleteToolStripMenuItem.Enabled = True
            End If
        End If

        ' Asc gives the character code, compared here as a number: 3, 24 and 22 are the characters
        ' produced by Ctrl+C, Ctrl+X and Ctrl+V.
        If (Asc(e.KeyChar.ToString) = "3") Then
            CopyToolStripMenuItem.PerformClick()
        End If

        If (Asc(e.KeyChar.ToString) = "24") Then
            CutToolStripMenuItem.PerformClick()
        End If

        If (Asc(e.KeyChar.ToString) = "22") Then
            PasteToolStripMenuItem.PerformClick()
        End If

    End Sub


    ''' <summary>
    ''' Inserts a blank row above the current row; On Error Resume Next ignores a failed insert and
    ''' still calls HataKontrol.
    ''' </summary>
    Private Sub Insert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Insert.Click
        On Error Resume Next
        DataGridView1.Rows.Insert(DataGridView1.CurrentCellAddress.Y)
        HataKontrol()
    End Sub

    ''' <summary>
    ''' Copy must run first, because Delete removes the selected rows that Copy reads.
    ''' </summary>
    Private Sub CutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        CopyToolStripMenuItem.PerformClick()
        DeleteToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' Serialises selected data rows, skipping the new-row placeholder, into one string under the
    ''' private clipboard format "Mewt_Row".
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click

        Dim Ii As Integer
        ' The marker before the first "¶" lets Paste reject clipboard data that this method did
        ' not create.
        Dim SirtV As String = "CopyRow_DralaLio¶"
        For Ii = 0 To DataGridView1.RowCount - 1
            If Not DataGridView1.Rows(Ii).IsNewRow AndAlso ((DataGridView1.Rows(Ii).Selected = True) Or (DataGridView1.Rows(Ii).Cells(0).Selected = True)) Then
                SirtV = SirtV & DataGridView1.Rows(Ii).Cells(0).Value & Chr(2) & DataGridView1.Rows(Ii).Cells(1).Value & Chr(2) & DataGridView1.Rows(Ii).Cells(2).Value & Chr(2) & DataGridView1.Rows(Ii).Cells(3).Value & Chr(2) & DataGridView1.Rows(Ii).Cells(4).Value & "¶"
            End If
        Next
        ' Layout: marker¶, then per row five cells joined by Chr(2) and ended by "¶".
        Clipboard.SetData("Mewt_Row", SirtV)
    End Sub

    ''' <summary>
    ''' Any error jumps to Errr, and the normal path also falls through to it, so HataKontrol runs
    ''' unless the marker check exits first.
    ''' </summary>
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        On Error GoTo Errr
        Dim Cut As String = Clipboard.GetData("Mewt_Row")
        Dim InsertRow As Integer = DataGridView1.CurrentCellAddress.Y
        Dim Sirt() As String = Split(Cut, "¶")
        If Sirt(0) <> "CopyRow_DralaLio" Then Exit Sub
        ' The trailing "¶" leaves an empty last element: marker plus two rows splits into 4 parts,
        ' so Iy1 runs 1 to 2.
        For Iy1 = 1 To Sirt.Length - 2
            DataGridView1.Rows.Insert(InsertRow)
            Dim Sirt2() As String = Split(Sirt(Iy1), Chr(2))

            DataGridView1.Rows(InsertRow).Cells(0).Value = Sirt2(0)
            ' Pasted tag names are made unique against both grids and NotAvaTagName; the other
            ' cells are pasted as copied.
            DataGridView1.Rows(InsertRow).Cells(1).Value = CopyTagNameKontrol(Sirt2(1))
            DataGridView1.Rows(InsertRow).Cells(2).Value = Sirt2(2)
            DataGridView1.Rows(InsertRow).Cells(3).Value = Sirt2(3)
            DataGridView1.Rows(InsertRow).Cells(4).Value = Sirt2(4)
            InsertRow = InsertRow + 1
        Next
' Rows are inserted at increasing positions, so the pasted block keeps its copied order above the
' original current row.
Errr:
        HataKontrol()
    End Sub
    ''' <summary>
    ''' Returns Orj_name if no row of DataGridView1 column 1, no row of DataGridView2 column 4 and
    ''' no entry of NotAvaTagName holds it.
    ''' </summary>
    Public Function CopyTagNameKontrol(ByVal Orj_name As String)
        Dim NewName As String
        Dim ayni1 As Integer
        Dim TmpArr As New ArrayList
        Dim TmpArr2 As New ArrayList

        For Ii = 0 To DataGridView1.RowCount - 1
            TmpArr.Add(DataGridView1.Rows(Ii).Cells(1).Value)
        Next

        For Ii1 = 0 To DataGridView2.RowCount - 1
            TmpArr2.Add(DataGridView2.Rows(Ii1).Cells(4).Value)
        Next

        NewName = Orj_name
        ' Otherwise it appends 1, 2, 3… directly: if "Tag_3" and "Tag_31" are both taken, "Tag_32"
        ' is returned.
        While ((TmpArr.IndexOf(NewName) <> -1) OrElse (TmpArr2.IndexOf(NewName) <> -1) OrElse (Array.IndexOf(NotAvaTagName, NewName) <> -1))
            ayni1 += 1
            NewName = Orj_name & ayni1
        End While
        Return NewName
    End Function
    ''' <summary>
    ''' Gathers the indices of selected data rows in ascending order, then deletes them.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Dim Ii, Sayii As Integer
        Dim SelectRows(DataGridView1.RowCount) As Integer

        For Ii = 0 To DataGridView1.RowCount - 1
            If Not DataGridView1.Rows(Ii).IsNewRow AndAlso ((DataGridView1.Rows(Ii).Selected = True) Or (DataGridView1.Rows(Ii).Cells(0).Selected = True)) Then
                SelectRows(Sayii) = Ii
                Sayii += 1
            End If
        Next

        ' Deletes from the last gathered index backwards so the remaining indices still point at
        ' the right rows.
        For Iy = 1 To Sayii
            DataGridView1.Rows.Remove(DataGridView1.Rows.Item(SelectRows(Sayii - Iy)))
        Next
        HataKontrol()
    End Sub
    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        HataKontrol()
    End Sub

    ''' <summary>
    ''' Proposes the next "Tag_n" name: one past the highest numeric suffix found in DataGridView1
    ''' column 1, DataGridView2 column 4 and NotAvaTagName.
    ''' </summary>
    Public Function TagNameBul()
        Dim TagSayisi1 As Integer
        Dim TagSayisi2 As Integer
        Dim DiziTagSayisi As Integer
        Dim TagName As String
        For Ii = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(Ii).Cells(1).Value <> "" Then
                If DataGridView1.Rows(Ii).Cells(1).Value.ToString.StartsWith("Tag_") Then
                    If DataGridView1.Rows(Ii).Cells(1).Value.ToString.Length > 4 Then
                        ' Takes everything after the four-character "Tag_" prefix; names without a
                        ' numeric suffix are ignored.
                        Dim Sayisa As String = Mid(DataGridView1.Rows(Ii).Cells(1).Value, 5, (DataGridView1.Rows(Ii).Cells(1).Value.ToString.Length - 4))
                        If IsNumeric(Sayisa) Then
                            If Sayisa > TagSayisi1 Then TagSayisi1 = Sayisa
                        End If
                    End If
                End If
            End If
        Next
        For Ii = 0 To DataGridView2.RowCount - 1
            If DataGridView2.Rows(Ii).Cells(4).Value <> "" Then
                If DataGridView2.Rows(Ii).Cells(4).Value.ToString.StartsWith("Tag_") Then
                    If DataGridView2.Rows(Ii).Cells(4).Value.ToString.Length > 4 Then
                        Dim Sayisa As String = Mid(DataGridView2.Rows(Ii).Cells(4).Value, 5, (DataGridView2.Rows(Ii).Cells(4).Value.ToString.Length - 4))
                        If IsNumeric(Sayisa) Then
                            If Sayisa > TagSayisi2 Then TagSayisi2 = Sayisa
                        End If
                    End If
                End If
            End If
        Next


        ' NotAvaTagName is scanned on its own, so reserved names also push the number up.
        For Ii = 0 To NotAvaTagName.Count - 1
            If NotAvaTagName(Ii) <> "" Then
                If NotAvaTagName(Ii).ToString.StartsWith("Tag_") Then
                    If NotAvaTagName(Ii).ToString.Length > 4 Then
                        Dim Sayisa1 As String = Mid(NotAvaTagName(Ii), 5, (NotAvaTagName(Ii).ToString.Length - 4))

                        If IsNumeric(Sayisa1) Then
                            If Sayisa1 > DiziTagSayisi Then DiziTagSayisi = Sayisa1
                        End If
                    End If
                End If
            End If

        Next

        ' Each single-line nested If returns only when both comparisons hold, with ties going to
        ' the earlier source; for example, maxima 5, 9 and 7 give "Tag_10", and no matches at all
        ' give "Tag_1".
        If TagSayisi1 >= TagSayisi2 Then If TagSayisi1 >= DiziTagSayisi Then TagName = "Tag_" & (TagSayisi1 + 1) : Return TagName
        If TagSayisi2 >= TagSayisi1 Then If TagSayisi2 >= DiziTagSayisi Then TagName = "Tag_" & (TagSayisi2 + 1) : Return TagName
        TagName = "Tag_" & (DiziTagSayisi + 1)
        Return TagName

    End Function

End Class
