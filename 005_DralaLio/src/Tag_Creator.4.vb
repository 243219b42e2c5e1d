' Manages the tag grid of the editor form, where each row is one tag: column 0 holds its address
' path, 1 its name, 2 its data type, 3 its value, 4 its historical setting and 6 its list of
' synchronised servers. Bit tags and scale tags are built by filling BitInTagDialog or ScaleTag
' from the current row before showing it, and scale addresses are parsed back from their
' backslash-separated fields. The add and delete handlers change rows and then call tag_say,
' Tag_table_test and grid_ac_kp(True) in that order, so counts, checks and the redraw follow every
' edit. Closing by the user only hides the form, so the grid keeps its rows.
Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

    Private Sub AddBitInTag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddBitInTag.Click
        Dim p As Point
        p = DataGridView1.CurrentCellAddress
        Dim st() As String
        Dim st1 As String
        ' A negative Y means there is no current cell, so there is no source tag to take bits
        ' from.
        If p.Y < 0 Then Exit Sub
        ' The dialog adds a new row, so once the grid already holds 65535 rows, adding is refused.
        If DataGridView1.RowCount > 65534 Then
            MsgBox("Maximum Tag 65535!")
            Exit Sub
        End If
        Dim bit() As Boolean
        Dim i As Integer
        ' Setting Bit0 checked and then unchecked leaves it unchecked; if the value really
        ' changes, its CheckedChanged event is raised both times.
        BitInTagDialog.Bit0.Checked = True
        BitInTagDialog.Bit0.Checked = False
        ' The 16-bit types, matched by their exact cell text including the spelling "Usigned",
        ' offer only bits 0 to 15; every other type offers all 32 bits.
        If DataGridView1.Rows.Item(DataGridView1.CurrentCellAddress.Y).Cells(2).Value = "Usigned int16" Or _
          DataGridView1.Rows.Item(DataGridView1.CurrentCellAddress.Y).Cells(2).Value = "Signed int16" Then
            BitInTagDialog.Bit0.Enabled = True
            BitInTagDialog.Bit1.Enabled = True
            BitInTagDialog.Bit2.Enabled = True
            BitInTagDialog.Bit3.Enabled = True
            BitInTagDialog.Bit4.Enabled = True
            BitInTagDialog.Bit5.Enabled = True
            BitInTagDialog.Bit6.Enabled = True
            BitInTagDialog.Bit7.Enabled = True
            BitInTagDialog.Bit8.Enabled = True
            BitInTagDialog.Bit9.Enabled = True
            BitInTagDialog.Bit10.Enabled = True
            BitInTagDialog.Bit11.Enabled = True
            BitInTagDialog.Bit12.Enabled = True
            BitInTagDialog.Bit13.Enabled = True
            BitInTagDialog.Bit14.Enabled = True
            BitInTagDialog.Bit15.Enabled = True
            BitInTagDialog.Bit16.Enabled = False
            BitInTagDialog.Bit17.Enabled = False
            BitInTagDialog.Bit18.Enabled = False
            BitInTagDialog.Bit19.Enabled = False
            BitInTagDialog.Bit20.Enabled = False
            BitInTagDialog.Bit21.Enabled = False
            BitInTagDialog.Bit22.Enabled = False
            BitInTagDialog.Bit23.Enabled = False
            BitInTagDialog.Bit24.Enabled = False
            BitInTagDialog.Bit25.Enabled = False
            BitInTagDialog.Bit26.Enabled = False
            BitInTagDialog.Bit27.Enabled = False
            BitInTagDialog.Bit28.Enabled = False
            BitInTagDialog.Bit29.Enabled = False
            BitInTagDialog.Bit30.Enabled = False
            BitInTagDialog.Bit31.Enabled = False
        Else
            BitInTagDialog.Bit0.Enabled = True
            BitInTagDialog.Bit1.Enabled = True
            BitInTagDialog.Bit2.Enabled = True
            BitInTagDialog.Bit3.Enabled = True
            BitInTagDialog.Bit4.Enabled = True
            BitInTagDialog.Bit5.Enabled = True
            BitInTagDialog.Bit6.Enabled = True
            BitInTagDialog.Bit7.Enabled = True
            BitInTagDialog.Bit8.Enabled = True
            BitInTagDialog.Bit9.Enabled = True
            BitInTagDialog.Bit10.Enabled = True
            BitInTagDialog.Bit11.Enabled = True
            BitInTagDialog.Bit12.Enabled = True
            BitInTagDialog.Bit13.Enabled = True
            BitInTagDialog.Bit14.Enabled = True
            BitInTagDialog.Bit15.Enabled = True
            BitInTagDialog.Bit16.Enabled = True
            BitInTagDialog.Bit17.Enabled = True
            BitInTagDialog.Bit18.Enabled = True
            BitInTagDialog.Bit19.Enabled = True
            BitInTagDialog.Bit20.Enabled = True
            BitInTagDialog.Bit21.Enabled = True
            BitInTagDialog.Bit22.Enabled = True
            BitInTagDialog.Bit23.Enabled = True
            BitInTagDialog.Bit24.Enabled = True
            BitInTagDialog.Bit25.Enabled = True
            BitInTagDialog.Bit26.Enabled = True
            BitInTagDialog.Bit27.Enabled = True
            BitInTagDialog.Bit28.Enabled = True
            BitInTagDialog.Bit29.Enabled = True
            BitInTagDialog.Bit30.Enabled = True
            BitInTagDialog.Bit31.Enabled = True
        End If
        ' The dialog's TextBox1 receives the source tag name, and the loop below compares each bit
        ' tag's owner against it.
        BitInTagDialog.TextBox1.Text = DataGridView1.Rows.Item(DataGridView1.CurrentCellAddress.Y).Cells(1).Value
        ReDim bit(31)
        ' Bit tag addresses have the form Bit\<source name>\<bit number>; each bit already taken
        ' by this source is disabled, so "Bit\Tag_3\5" turns off Bit5 while Tag_3 is selected.
        For i = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows.Item(i).Cells(0).Value.ToString.StartsWith("Bit") Then
                st = Split(DataGridView1.Rows.Item(i).Cells(0).Value, "\")
                If st(1) = BitInTagDialog.TextBox1.Text Then
                    bit(st(2)) = True
                    st1 = st(2)
                    ' st1 is a string, so each Case compares it to a number through VB's implicit
                    ' conversion; a value outside 0 to 31 matches no Case and disables nothing.
                    Select Case st1
                        Case 0
                            BitInTagDialog.Bit0.Enabled = False
                        Case 1
                            BitInTagDialog.Bit1.Enabled = False
                        Case 2
                            BitInTagDialog.Bit2.Enabled = False
                        Case 3
                            BitInTagDialog.Bit3.Enabled = False
                        Case 4
                            BitInTagDialog.Bit4.Enabled = False
                        Case 5
                            BitInTagDialog.Bit5.Enabled = False
                        Case 6
                            BitInTagDialog.Bit6.Enabled = False
                        Case 7
                            BitInTagDialog.Bit7.Enabled = False
                        Case 8
                            BitInTagDialog.Bit8.Enabled = False
                        Case 9
                            BitInTagDialog.Bit9.Enabled = False
                        Case 10
                            BitInTagDialog.Bit10.Enabled = False
                        Case 11
                            BitInTagDialog.Bit11.Enabled = False
                        Case 12
                            BitInTagDialog.Bit12.Enabled = False
                        Case 13
                            BitInTagDialog.Bit13.Enabled = False
                        Case 14
                            BitInTagDialog.Bit14.Enabled = False
                        Case 15
                            BitInTagDialog.Bit15.Enabled = False
                        Case 16
                            BitInTagDialog.Bit16.Enabled = False
                        Case 17
                            BitInTagDialog.Bit17.Enabled = False
                        Case 18
                            BitInTagDialog.Bit18.Enabled = False
                        Case 19
                            BitInTagDialog.Bit19.Enabled = False
                        Case 20
                            BitInTagDialog.Bit20.Enabled = False
                        Case 21
                            BitInTagDialog.Bit21.Enabled = False
                        Case 22
                            BitInTagDialog.Bit22.Enabled = False
                        Case 23
                            BitInTagDialog.Bit23.Enabled = False
                        Case 24
                            BitInTagDialog.Bit24.Enabled = False
                        Case 25
                            BitInTagDialog.Bit25.Enabled = False
                        Case 26
                            BitInTagDialog.Bit26.Enabled = False
                        Case 27
                            BitInTagDialog.Bit27.Enabled = False
                        Case 28
                            BitInTagDialog.Bit28.Enabled = False
                        Case 29
                            BitInTagDialog.Bit29.Enabled = False
                        Case 30
                            BitInTagDialog.Bit30.Enabled = False
                        Case 31
                            BitInTagDialog.Bit31.Enabled = False
                    End Select
                End If
            End If
        Next
        ' The dialog is told which grid row is the source tag.
        BitInTagDialog.CurRowNo = DataGridView1.CurrentCellAddress.Y
        If BitInTagDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
    End Sub

    Private Sub ScaleAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScaleAdd.Click
        Dim st() As String
        Dim TagNameRow As Integer
        If DataGridView1.CurrentCellAddress.Y < 0 Then Exit Sub
        ' Scale tag addresses have the form Internal\Scale\<source>\<raw min>\<raw max>\<scaled
        ' min>\<scaled max>\<decimals>.
        st = Split(DataGridView1.Rows.Item(DataGridView1.CurrentCellAddress.Y).Cells(0).Value, "\")
        ' The dialog is cleared and its name list is reloaded from InternalTagName each time, so
        ' nothing from the previous edit carries over.
        ScaleTag.DataGridView1.Rows.Clear()
        ScaleTag.ComboBox1.Items.Clear()
        ScaleTag.ComboBox1.Text = ""
        ScaleTag.ComboBox1.Items.AddRange(InternalTagName)
        ScaleTag.ComboBox1.SelectedIndex = -1
        If st.Length > 1 Then
            ' The current row is already a scale tag, so its stored fields are copied back into
            ' the dialog for editing.
            If st(0) = "Internal" And st(1) = "Scale" Then
                ScaleTag.TextBox1.Text = st(2)
                ScaleTag.TextBox2.Text = st(3)
                ScaleTag.TextBox3.Text = st(4)
                ' Field 5 goes to TextBox5 and field 6 to TextBox4; the save code below writes
                ' them back in the same TextBox5-then-TextBox4 order.
                ScaleTag.TextBox5.Text = st(5)
                ScaleTag.TextBox4.Text = st(6)
                ' Addresses with only seven fields carry no decimals, and 3 is used for them.
                If st.Length > 7 Then ScaleTag.NumericUpDown1.Value = st(7)
                If st.Length <= 7 Then ScaleTag.NumericUpDown1.Value = 3 'default before R5.26
                ScaleTag.ComboBox1.SelectedItem = DataGridView1.Rows.Item(DataGridView1.CurrentCellAddress.Y).Cells(1).Value
                ScaleTag.TextBox6.Text = DataGridView1.Rows.Item(DataGridView1.CurrentCellAddress.Y).Cells(1).Value
                ' The row number passed to the dialog is that of the source tag, looked up by name
                ' in TagTableTagName, not that of the scale row itself.
                ScaleTag.ScaledTag_RowNo = Array.IndexOf(TagTableTagName, st(2))
            Else
                ' The current row is a plain tag and becomes the source; its type sets the default
                ' raw range, for example Signed int16 gives -32768 to 32767 mapped to 0 to 100.
                ScaleTag.TextBox1.Text = DataGridView1.Rows.Item(DataGridView1.CurrentCellAddress.Y).Cells(1).Value
                Select Case DataGridView1.Rows.Item(DataGridView1.CurrentCellAddress.Y).Cells(2).Value
                    Case "Usigned int16"
                        ScaleTag.TextBox2.Text = 0
                        ScaleTag.TextBox3.Text = 65535
                    Case "Signed int16"
                        ScaleTag.TextBox2.Text = -32768
                        ScaleTag.TextBox3.Text = 32767
                    Case "Usigned int32"
                        ScaleTag.TextBox2.Text = 0
                        ScaleTag.TextBox3.Text = 4294967295
                    Case "Signed int32"
                        ScaleTag.TextBox2.Text = -2147483648
                        ScaleTag.TextBox3.Text = 2147483647
                    Case "Floatpoint"
                        ScaleTag.TextBox2.Text = 0
                        ScaleTag.TextBox3.Text = 1000
                End Select
                ScaleTag.TextBox5.Text = 0
                ScaleTag.TextBox4.Text = 100
                ScaleTag.TextBox6.Text = ""
                ScaleTag.ScaledTag_RowNo = DataGridView1.CurrentCellAddress.Y
            End If
        Else
            ' An address with no backslash gets the same defaults as a plain source tag.
            ScaleTag.TextBox1.Text = DataGridView1.Rows.Item(DataGridView1.CurrentCellAddress.Y).Cells(1).Value
            Select Case DataGridView1.Rows.Item(DataGridView1.CurrentCellAddress.Y).Cells(2).Value
                Case "Usigned int16"
                    ScaleTag.TextBox2.Text = 0
                    ScaleTag.TextBox3.Text = 65535
                Case "Signed int16"
                    ScaleTag.TextBox2.Text = -32768
                    ScaleTag.TextBox3.Text = 32767
                Case "Usigned int32"
                    ScaleTag.TextBox2.Text = 0
                    ScaleTag.TextBox3.Text = 4294967295
                Case "Signed int32"
                    ScaleTag.TextBox2.Text = -2147483648
                    ScaleTag.TextBox3.Text = 2147483647
                Case "Floatpoint"
                    ScaleTag.TextBox2.Text = 0
                    ScaleTag.TextBox3.Text = 1000
            End Select
            ScaleTag.TextBox5.Text = 0
            ScaleTag.TextBox4.Text = 100
            ScaleTag.TextBox6.Text = ""
            ScaleTag.ScaledTag_RowNo = DataGridView1.CurrentCellAddress.Y
        End If
        If ScaleTag.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'if not find a tag name
            TagNameRow = Array.IndexOf(InternalTagName, ScaleTag.TextBox6.Text)
            If TagNameRow < 0 Then
                ' A new scale tag is always Floatpoint and Not Historical, and its initial value
                ' comes from TextBox7.
                DataGridView1.Rows.Add()
                DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(0).Value = "Internal\Scale\" _
                                            & ScaleTag.TextBox1.Text & "\" _
                                            & ScaleTag.TextBox2.Text & "\" _
                                            & ScaleTag.TextBox3.Text & "\" _
                                            & ScaleTag.TextBox5.Text & "\" _
                                            & ScaleTag.TextBox4.Text & "\" _
                                            & ScaleTag.NumericUpDown1.Value
                DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(1).Value = ScaleTag.TextBox6.Text
                DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(2).Value = "Floatpoint"
                DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(3).Value = ScaleTag.TextBox7.Text
                DataGridView1.Rows.Item(DataGridView1.RowCount - 1).Cells(4).Value = "Not Historical"
            Else
                ' The existing row is found again by name in TagTableTagName; only its address and
                ' value are updated, while its name, type and historical setting stay.
                TagNameRow = Array.IndexOf(TagTableTagName, ScaleTag.TextBox6.Text)
                DataGridView1.Rows.Item(TagNameRow).Cells(0).Value = "Internal\Scale\" _
                                            & ScaleTag.TextBox1.Text & "\" _
                                            & ScaleTag.TextBox2.Text & "\" _
                                            & ScaleTag.TextBox3.Text & "\" _
                                            & ScaleTag.TextBox5.Text & "\" _
                                            & ScaleTag.TextBox4.Text & "\" _
                                            & ScaleTag.NumericUpDown1.Value
                DataGridView1.Rows.Item(TagNameRow).Cells(3).Value = ScaleTag.TextBox7.Text
            End If
            ' The table is checked again after the change, before the grid is redrawn.
            Tag_table_test()
            grid_ac_kp(True)
        End If
    End Sub

    Private Sub ScaleRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaleRemove.Click
        Dim st() As String
        Dim st1 As String
        Dim y As Integer
        If DataGridView1.CurrentCellAddress.Y < 0 Then Exit Sub
        st = Split(DataGridView1.Rows.Item(DataGridView1.CurrentCellAddress.Y).Cells(0).Value, "\")
        If st.Length > 1 Then
            ' When the current row is a scale tag, resetting its address to "Internal" keeps the
            ' tag but drops its scaling; no other row is touched.
            If st(0) = "Internal" And st(1) = "Scale" Then
                DataGridView1.Rows.Item(DataGridView1.CurrentCellAddress.Y).Cells(0).Value = "Internal"
                grid_ac_kp(True)
                Exit Sub
            End If
        End If
        ' Otherwise the current row is treated as a source, and every scale tag built on it is
        ' reset to a plain internal tag.
        For y = 0 To DataGridView1.RowCount - 1
            ' The trailing backslash keeps the prefix exact, so removing scaling from Tag_1 does
            ' not also strip tags scaled from Tag_10.
            st1 = "Internal\Scale\" & DataGridView1.Rows.Item(DataGridView1.CurrentCellAddress.Y).Cells(1).Value & "\"
            If DataGridView1.Rows.Item(y).Cells(0).Value.ToString.StartsWith(st1) Then
                DataGridView1.Rows.Item(y).Cells(0).Value = "Internal"
            End If
        Next
        grid_ac_kp(True)
    End Sub


    ''' <summary>
    ''' Opens (True) or closes (False) the tag grid for editing, and redraws it after the table
    ''' changed.
    ''' </summary>
    Friend Sub grid_ac_kp(ByVal ac As Boolean)
        ' ReadOnly always ends as Not ac, and the refresh runs either way, so calling with True
        ' after an edit both unlocks the grid and redraws it.
        If DataGridView1.ReadOnly = ac Then DataGridView1.ReadOnly = Not ac
        DataGridView1.Refresh()
    End Sub

    ''' <summary>
    ''' A new row at the end (satir = -1) or before row satir: address adres, the next free Tag_N
    ''' name, Usigned int16, value 0, not historical.
    ''' </summary>
    Private Sub TagSatiriEkle(ByVal adres As String, ByVal satir As Integer)
        ' Names are collected before the new row exists, so its empty name cell cannot be counted
        ' when tag_name_bul picks a name.
        Dim names As New ArrayList
        For i As Integer = 0 To DataGridView1.RowCount - 1
            names.Add(CStr(DataGridView1.Rows(i).Cells(1).Value))
        Next
        ' Rows.Add returns the index of the appended row; Insert puts the new row at satir and
        ' moves the old row there down by one.
        If satir < 0 Then
            satir = DataGridView1.Rows.Add()
        Else
            DataGridView1.Rows.Insert(satir, 1)
        End If
        DataGridView1.Rows(satir).Cells(0).Value = adres
        DataGridView1.Rows(satir).Cells(1).Value = tag_name_bul(names)
        DataGridView1.Rows(satir).Cells(2).Value = "Usigned int16"
        DataGridView1.Rows(satir).Cells(3).Value = "0"
        DataGridView1.Rows(satir).Cells(4).Value = "Not Historical"
        ' The name cell becomes current so the user can rename the new tag straight away.
        DataGridView1.CurrentCell = DataGridView1.Rows(satir).Cells(1)
        tag_say()
        Tag_table_test()
        grid_ac_kp(True)
    End Sub

    Private Sub AddToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripMenuItem1.Click
        TagSatiriEkle("Internal", -1)
    End Sub

    Private Sub InsertToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertToolStripMenuItem1.Click
        ' With no current cell Y is -1, so Insert behaves like Add and appends at the end.
        TagSatiriEkle("Internal", DataGridView1.CurrentCellAddress.Y)
    End Sub

    Private Sub SQLInpTagAd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SQLInpTagAd.Click
        TagSatiriEkle("SQL Inp.\Out.", -1)
    End Sub

    Private Sub SQLInpTagInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SQLInpTagInsert.Click
        TagSatiriEkle("SQL Inp.\Out.", DataGridView1.CurrentCellAddress.Y)
    End Sub

    ''' <summary>
    ''' Deletes the rows of the selected cells (the menu allows it only for SQL, internal and bit
    ''' tags).
    ''' </summary>
    Private Sub DeleteTag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteTag.Click
        ' Rows are gathered first because removing them while walking SelectedCells would change
        ' that collection; a row with several selected cells is listed once, so it is removed only
        ' once.
        Dim satirlar As New List(Of DataGridViewRow)
        For Each cell As DataGridViewCell In DataGridView1.SelectedCells
            If Not satirlar.Contains(cell.OwningRow) Then satirlar.Add(cell.OwningRow)
        Next
        For Each row As DataGridViewRow In satirlar
            DataGridView1.Rows.Remove(row)
        Next
        tag_say()
        Tag_table_test()
        grid_ac_kp(True)
    End Sub

    ''' <summary>
    ''' Deletes every SQL, internal and bit tag after asking; network tags go with their networks.
    ''' </summary>
    Private Sub DeleteAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteAllToolStripMenuItem.Click
        If MsgBox("If You Want To All Internal, Bit And SQL Tags Delete Press yes", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        ' Walking from the last row to the first keeps RemoveAt from shifting rows that are still
        ' to be visited.
        For i As Integer = DataGridView1.RowCount - 1 To 0 Step -1
            Dim adres As String = CStr(DataGridView1.Rows(i).Cells(0).Value)
            ' SQL tags must match the address exactly, while the prefix tests also catch scale
            ' tags (Internal\Scale\...) and every bit tag.
            If adres = "SQL Inp.\Out." Or adres.StartsWith("Internal") Or adres.StartsWith("Bit") Then DataGridView1.Rows.RemoveAt(i)
        Next
        tag_say()
        Tag_table_test()
        grid_ac_kp(True)
    End Sub

    Private Sub UsedButCannotFoundTagToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UsedButCannotFoundTagToolStripMenuItem.Click
        TreeView1.Nodes.Clear()
        ' The tree is cleared first, and when TagNotFoundTest returns False, a single "Error not
        ' found" node is shown.
        If TagNotFoundTest() = False Then TreeView1.Nodes.Add("Error not found")
    End Sub

    ''' <summary>
    ''' Lists in TreeView1 the tags synchronised with the DralaLio servers (column 6:
    ''' "server/index\..."), one node per server.
    ''' </summary>
    Private Sub SynchronousTagToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SynchronousTagToolStripMenuItem.Click
        TreeView1.Nodes.Clear()
        For i As Integer = 0 To DataGridView1.RowCount - 1
            ' An empty cell becomes "" through CStr, gives a single element, and so adds nothing.
            Dim parca() As String = Split(CStr(DataGridView1.Rows(i).Cells(6).Value), "\")
            ' The last element is skipped, so entries are read only before each backslash;
            ' "A/3\B/7\" lists the tag under A and under B.
            For j As Integer = 0 To parca.Length - 2
                Dim sunucu As String = Split(parca(j), "/")(0)
                ' The server name is used as the node key, so the tags of one server gather under
                ' one node.
                If Not TreeView1.Nodes.ContainsKey(sunucu) Then TreeView1.Nodes.Add(sunucu, sunucu)
                TreeView1.Nodes(sunucu).Nodes.Add(CStr(DataGridView1.Rows(i).Cells(1).Value))
            Next
        Next
        ' An empty tree gets a placeholder node so the user sees that the search ran.
        If TreeView1.Nodes.Count = 0 Then TreeView1.Nodes.Add("Synchronous tag not found")
        TreeView1.ExpandAll()
    End Sub

    Private Sub Tag_Creator_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Tag counts are worked out as soon as the form loads.
        tag_say()
    End Sub

    ''' <summary>
    ''' The tag list lives as long as the program: closing the editor only hides it.
    ''' </summary>
    Private Sub Tag_Creator_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close started by the user is cancelled; closes for other reasons, such as the
        ' application exiting, go ahead.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            ' Tag_Creator_kapaniyor runs before the form is hidden, so it still sees the form as
            ' it was left.
            Tag_Creator_kapaniyor()
            Hide()
        End If
    End Sub

End Class
