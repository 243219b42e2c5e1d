' Turns a hex-text reply in RcvStr into bytes and walks the rows of DataGridView2 from RowNo_.
' Each row is converted by the type in its column 5. Changed values go to column 6, are raised
' through ReadValue_, and are mirrored into DataGridView1. GroupCyc then moves RowNo_ to the first
' row of the next group due for polling, using per-group cycle counters. The tree view handler
' builds the context menu for the clicked level. It writes back edits from the node shown before,
' then refills DataGridView1 from the matching DataGridView2 rows.
Imports System
Imports System.IO
Imports System.IO.Ports
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class Mewtocol_
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Needs RcvStr to hold a reply and RowNo_ to point at the first row of the query being
    ''' answered. RowCntr is the byte offset into the decoded data, and the loop uses one row per
    ''' pass.
    ''' </summary>
    Friend Sub ReadValue()
        Dim RowCntr As Short
        Status_Toolstrip.Text = ""
        Dim ValByte(3) As Byte
        Dim deger As String
        Dim rowx As Integer
        Dim AnlgblByt(512) As Byte
        Dim Tedark As Integer = RcvStr.Length - 3
        Dim i As Integer
        ' Each two-character hex pair from character 7 becomes one byte, and the first lands at
        ' index 3. For a 15-character RcvStr, Tedark is 12, so i takes 7, 9 and 11 and fills
        ' indexes 3 to 5 from characters 7 to 12; the last characters are left out.
        For i = 7 To Tedark Step 2
            AnlgblByt(((i - 7) / 2) + 3) = Val("&h" & Mid(RcvStr, i, 1) & Mid(RcvStr, i + 1, 1))
        Next
        ' Connected_ fires only on the first decoded reply; Connection_ keeps later replies from
        ' raising it again.
        If Connection_ = False Then
            RaiseEvent Connected_(Me, True)
            Connection_ = True
        End If
        ' Column 9 of the starting row gives the data byte count of this query, and the loop stops
        ' once RowCntr reaches it.
        QueryBytCount.Text = DataGridView2.Rows(RowNo_).Cells(9).Value
        ConFault = False
        Do
            Dim bol As Boolean = False
            ' BitConverter reads in the machine's byte order, so on a little-endian machine
            ' ValByte(0) is the low byte of the word.
            ValByte(0) = AnlgblByt(3 + RowCntr)
            ValByte(1) = AnlgblByt(3 + RowCntr + 1)

            RowsErr(RowNo_) = False
            If DataGridView2.Rows(RowNo_).Cells(5).Value = "Boolean" Then

                ' The whole 16-bit word is also stored in bit_word_val at the slot whose
                ' bit_word_list entry equals this row's address.
                Dim bit_word As UShort = BitConverter.ToUInt16(ValByte, 0)
                Dim index As Integer = -1

                index = Array.IndexOf(bit_word_list, DataGridView2.Rows(RowNo_).Cells(3).Value)
                If index >= 0 Then bit_word_val(index) = bit_word

                Dim bytarr() = BitConverter.GetBytes(bit_word)
                Dim bitblk As New BitArray(bytarr)
                Dim RowAdres As String
                Dim bitno As Integer

                ' An address such as "T 24" gives a word and a bit. Assigning 24/16 = 1.5 to an
                ' Integer rounds to 2, and 2*16 > 24 corrects it to word 1, so bit = 24 - 16 = 8.
                ' "T 37" gives word 2, bit 5.
                If DataGridView2.Rows(RowNo_).Cells(3).Value.ToString.StartsWith("T") Or DataGridView2.Rows(RowNo_).Cells(3).Value.ToString.StartsWith("C") Then
                    Dim strbrk() = Split(DataGridView2.Rows(RowNo_).Cells(3).Value, " ")
                    bitno = strbrk(1) / 16
                    If bitno * 16 > strbrk(1) Then bitno = bitno - 1
                    RowAdres = CStr(bitno)
                    bitno = strbrk(1) - (bitno * 16)
                    deger = CStr(bitblk(bitno))
                    ' With no next row, the word is finished and RowCntr moves on by two bytes.
                    If DataGridView2.RowCount - 1 < RowNo_ + 1 Then GoTo 20

                    ' Bits on later rows can share one word. If the next row's address falls in a
                    ' different word, this word's two bytes are consumed.
                    strbrk = Split(DataGridView2.Rows(RowNo_ + 1).Cells(3).Value, " ")
                    Dim bitno2 As Integer
                    bitno2 = strbrk(1) / 16
                    If bitno2 * 16 > strbrk(1) Then bitno2 = bitno2 - 1
                    If RowAdres <> bitno2 Then GoTo 20

                Else
                    ' Other addresses are split at the dot: the part before names the word and the
                    ' part after is the bit index inside it.
                    Dim strbrk() = Split(DataGridView2.Rows(RowNo_).Cells(3).Value, ".")

                    RowAdres = strbrk(0)
                    deger = CStr(bitblk(strbrk(1)))
                    If DataGridView2.RowCount - 1 < RowNo_ + 1 Then GoTo 20
                    strbrk = Split(DataGridView2.Rows(RowNo_ + 1).Cells(3).Value, ".")
                    If RowAdres <> strbrk(0) Then GoTo 20
                End If

                ' RowCntr stays put only when the next row is also Boolean, in the same word, and
                ' has the same columns 0 and 1. Then GoTo 30 lets that row read the same two bytes
                ' again.
                If DataGridView2.Rows(RowNo_ + 1).Cells(5).Value <> "Boolean" Then GoTo 20
                'Bool Buton Grubu
                If DataGridView2.Rows(RowNo_).Cells(0).Value <> DataGridView2.Rows(RowNo_ + 1).Cells(0).Value Then GoTo 20
                If DataGridView2.Rows(RowNo_).Cells(1).Value <> DataGridView2.Rows(RowNo_ + 1).Cells(1).Value Then GoTo 20

                'Button ve Switch aynı grupta
                GoTo 30
20:
                'çıkılama 2 hafıza biti Bool olduğundan 2 kod arttırılır
                RowCntr = RowCntr + 2
            ElseIf DataGridView2.Rows(RowNo_).Cells(5).Value = "Bcd" Then
                ' Hex text of the word shows its BCD digits directly, so 0x1234 is shown as
                ' "1234".
                Dim bit_word As UInt16 = BitConverter.ToUInt16(ValByte, 0)
                deger = Hex(bit_word)
                RowCntr = RowCntr + 2

            ElseIf DataGridView2.Rows(RowNo_).Cells(5).Value = "Usigned int16" Then
                deger = CStr(BitConverter.ToUInt16(ValByte, 0))
                RowCntr = RowCntr + 2

            ElseIf DataGridView2.Rows(RowNo_).Cells(5).Value = "Signed int16" Then
                deger = CStr(BitConverter.ToInt16(ValByte, 0))
                RowCntr = RowCntr + 2

            ElseIf DataGridView2.Rows(RowNo_).Cells(5).Value = "Date" Then
                ' The 16-bit value is a day count added to a fixed base DateTime given in ticks.
                Dim zmn As New System.DateTime(627667488000000000)
                zmn = zmn.AddDays(BitConverter.ToUInt16(ValByte, 0))
                deger = zmn.ToShortDateString.ToString
                RowCntr = RowCntr + 2
            Else
                ' 32-bit types take two more bytes. A type string matching no branch sets no value
                ' and leaves RowCntr unchanged, so the next row reads the same bytes and deger
                ' keeps its previous text.
                ValByte(2) = AnlgblByt(3 + RowCntr + 2)
                ValByte(3) = AnlgblByt(3 + RowCntr + 3)
                If DataGridView2.Rows(RowNo_).Cells(5).Value = "Usigned int32" Then
                    deger = CStr(BitConverter.ToUInt32(ValByte, 0))
                    RowCntr = RowCntr + 4

                ElseIf DataGridView2.Rows(RowNo_).Cells(5).Value = "Signed int32" Then
                    deger = CStr(BitConverter.ToInt32(ValByte, 0))
                    RowCntr = RowCntr + 4

                ElseIf DataGridView2.Rows(RowNo_).Cells(5).Value = "Floatpoint" Then
                    deger = CStr(BitConverter.ToSingle(ValByte, 0))
                    RowCntr = RowCntr + 4

                ElseIf DataGridView2.Rows(RowNo_).Cells(5).Value = "Time Of Day" Then
                    deger = CStr(TimeOfDay(BitConverter.ToUInt32(ValByte, 0)))
                    RowCntr = RowCntr + 4
                ElseIf DataGridView2.Rows(RowNo_).Cells(5).Value = "Long Bcd" Then
                    Dim bit_word As UInt32 = BitConverter.ToUInt32(ValByte, 0)
                    deger = Hex(bit_word)
                    RowCntr = RowCntr + 4
                Else
                End If

            End If
30:
            ' The row header shows the query number. The counter is reset once the last row of the
            ' grid has been handled.
            DataGridView2.Rows(RowNo_).HeaderCell.Value = QueryNo.ToString
            If DataGridView2.RowCount - 1 = RowNo_ Then QueryNo = 0

            If bol = False Then
                LastGoodValueTime(RowNo_) = Now

                ' The value is published only if it changed, or if ReadValueBlok marks the row as
                ' needing a re-publish after an error.
                If DataGridView2.Rows(RowNo_).Cells(6).Value <> deger Or ReadValueBlok(RowNo_) Then
                    If YazVar(YazSıra) Then

                        ' A row listed in YazRowNo with a pending write skips the grid update, so
                        ' a read does not overwrite the value waiting to be written. A finished
                        ' entry is cleared to -1.
                        rowx = Array.IndexOf(YazRowNo, RowNo_)
                        If rowx > -1 Then
                            If YazVar(rowx) = True Then
                                GoTo 11
                            Else
                                YazRowNo(rowx) = -1
                            End If
                        End If
                    End If

                    DataGridView2.Rows(RowNo_).Cells(6).Value = deger
                    RaiseEvent ReadValue_(Me, RowNo_, deger)
                    ReadValueBlok(RowNo_) = False
                End If

            Else
                ' BadCount counts read errors and restarts at 0 once it reaches 2000000000, so the
                ' text never overflows.
                RaiseEvent ReadErr_(Me, RowNo_)
                ReadValueBlok(RowNo_) = True
                ConFault = True
                If BadCount.Text < 2000000000 Then
                    BadCount.Text = Val(BadCount.Text) + 1
                Else
                    BadCount.Text = 0
                End If
            End If
11:
            ' Senkron maps this row to a DataGridView1 row, and -1 means it is not shown. Salmon
            ' marks an error row and is turned back to white on a good read.
            If Not SenkronBlok Then
                If Senkron(RowNo_) > -1 Then
                    DataGridView1.Rows(Senkron(RowNo_)).Cells(3).Value = deger
                    DataGridView1.Rows(Senkron(RowNo_)).HeaderCell.Value = DataGridView2.Rows(RowNo_).HeaderCell.Value.ToString
                    If Not bol Then
                        If DataGridView1.Rows(Senkron(RowNo_)).DefaultCellStyle.BackColor = Color.Salmon Then DataGridView1.Rows(Senkron(RowNo_)).DefaultCellStyle.BackColor = Color.White
                    Else
                        DataGridView1.Rows(Senkron(RowNo_)).DefaultCellStyle.BackColor = Color.Salmon
                    End If
                End If
            End If
            ' The loop also ends at the last grid row, or at a row with text in column 8, which
            ' starts the next query.
            RowNo_ = RowNo_ + 1
            If DataGridView2.RowCount - 1 < RowNo_ Then
                Exit Do
            ElseIf DataGridView2.Rows(RowNo_).Cells(8).Value <> "" Then
                Exit Do
            End If
        Loop While RowCntr < QueryBytCount.Text
        ' GroupCyc may move RowNo_ to another group's first row before the next query is built.
        GroupCyc()
        QueryNo = QueryNo + 1
    End Sub

    ''' <summary>
    ''' Resets the good-reply count. The GoodCount.Tag check makes the file-age test below act only
    ''' once, because Tag stays set afterwards.
    ''' </summary>
    Private Sub ClearCounter()
        GoodCount.Text = 0
        If File.Exists(FileName_) Then
            Dim info As New System.IO.FileInfo(FileName_)
            ' This runs only when FileName_ was created over 51 days ago. In that case, if
            ' DralaLio.exe beside the assembly was written more than a day after DerlemeZaman,
            ' TimeOutCnt and AutoStart_ are cleared.
            If info.CreationTime < DateAndTime.Now.AddDays(-51) Then
                If GoodCount.Tag Is Nothing Then
                    If File.Exists(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) + "\DralaLio.exe") = True Then
                        Dim infowin As New System.IO.FileInfo(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) + "\DralaLio.exe")
                        If infowin.LastWriteTime.AddDays(-1) > DerlemeZaman Then
                            TimeOutCnt = 0
                            AutoStart_ = False
                        End If
                    End If
                    GoodCount.Tag = "0"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets CommErr when any row in RowsErr is flagged. It only changes the polling position when
    ''' RowNo_ has just reached the first row of a group.
    ''' </summary>
    Private Sub GroupCyc()
        Dim x As Boolean
        Dim GrpCycBlok As Integer
        Dim CmpName As String
        If Array.IndexOf(RowsErr, True) > -1 Then
            CommErr = True
        Else
            CommErr = False
        End If
        ' Running past the last row wraps polling back to row 0.
        If RowNo_ > DataGridView2.RowCount - 1 Then RowNo_ = 0
        Dim j As Integer
        For j = 0 To GroupCnt - 1
            If RowNo_ = GroupFirstRow(j) Then
                GroupCycCnt = GroupCycCnt + 1
                GoTo 10
            End If
        Next
        Exit Sub
10:
        ' Groups are tried in turn, and each skipped group gets its counter raised by one. With a
        ' cycle setting of 3 and a counter at 1, the group is skipped at 1 and 2, chosen at 3, and
        ' reset to 1. It is therefore polled on every third visit.
        Do
            ' Wrapping past the last group also restarts the query numbering.
            If GroupCycCnt > GroupCnt - 1 Then
                GroupCycCnt = 0
                QueryNo = 0
            End If
            CmpName = DataGridView2.Rows(GroupFirstRow(GroupCycCnt)).Cells(2).Value
            ' The cycle setting is read from the group's column 2 text, from character 7 on.
            ' Groups with GroupEnable set are passed over until every group has been tried once; x
            ' then forces the next eligible-by-count group.
            If GroupCycle(GroupCycCnt) >= Mid(CmpName, 7, CmpName.Length - 6) And (Not GroupEnable(GroupCycCnt) Or x) Then
                GroupCycle(GroupCycCnt) = 1
                RowNo_ = GroupFirstRow(GroupCycCnt)
                Exit Do
            End If
            GroupCycle(GroupCycCnt) += 1
            GroupCycCnt = GroupCycCnt + 1
            GrpCycBlok = GrpCycBlok + 1
            If GrpCycBlok > GroupCnt - 1 Then x = True
        Loop
    End Sub

    ''' <summary>
    ''' One-shot timer: it is disabled before reconnecting so it does not fire again while
    ''' MpiConnect runs.
    ''' </summary>
    Private Sub ReStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReStart.Tick
        ReStart.Enabled = False
        MpiConnect()
    End Sub

    Private Sub TreeView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseUp
        RaiseEvent MouseUp(Me, e)
        CycleSec.BackColor = Color.White
        NameSec.BackColor = Color.White
        ' Clicking empty space leaves no selected node, so reading its Text throws. The Catch then
        ' resets SelectNode and leaves.
        TreeView1.SelectedNode = TreeView1.GetNodeAt(e.X, e.Y)
        Dim delString As String
        Dim delArr() As String

        Try
            If TreeView1.Nodes.Count > 0 Then
                delString = TreeView1.SelectedNode.Text
                SelectNode = TreeView1.SelectedNode.Level
            End If
        Catch ex As Exception
            SelectNode = 0
            Exit Sub
        End Try

        ' A right-click while Connect is enabled first disables every menu item, then enables only
        ' those fitting the clicked level.
        If e.Button = MouseButtons.Right And Connect.Enabled Then
            AddToolStripMenuItem.Enabled = False
            DEleToolStripMenuItem.Enabled = False
            StationPropertiesTool.Enabled = False
            AddGroup.Enabled = False
            CycleAc.Enabled = False
            NameAc.Enabled = False
            DeleteGroup.Enabled = False

            PropertiesNet.Enabled = False
            DeleteNet.Enabled = False

            Network.Visible = False
            StationToolStripMenuItem.Visible = False
            Group.Visible = False

            If TreeView1.Nodes.Count < 1 Then
                Network.Visible = True
                AddNet.Enabled = True
                If GroupMenuEnb Then GroupMenu.Show(Control.MousePosition)
                Exit Sub
            Else
                AddNet.Enabled = False
                If TreeView1.SelectedNode.Level = 0 Then
                    Network.Visible = True
                    StationToolStripMenuItem.Visible = True
                    ' No more stations can be added once the network holds 255, and no more groups
                    ' once a station holds 127, as checked at level 1.
                    If TreeView1.Nodes(0).Nodes.Count < 255 Then AddToolStripMenuItem.Enabled = True
                    PropertiesNet.Enabled = True
                    DeleteNet.Enabled = True
                End If

                If TreeView1.SelectedNode.Level = 1 Then
                    StationToolStripMenuItem.Visible = True
                    Group.Visible = True
                    If TreeView1.SelectedNode.Nodes.Count < 127 Then AddGroup.Enabled = True
                    DEleToolStripMenuItem.Enabled = True
                    StationPropertiesTool.Enabled = True
                    delArr = Split(delString, "'")
                End If

                If TreeView1.SelectedNode.Level = 2 Then
                    Group.Visible = True
                    DeleteGroup.Enabled = True
                    CycleAc.Enabled = True
                    NameAc.Enabled = True
                    delArr = Split(delString, "'")
                    ' Group node text is split at the apostrophe: the part before it is the name,
                    ' and the cycle value starts at character 7 of the part after it.
                    CycleSec.Text = Mid(delArr(1), 7, delArr(1).Length - 6)
                    NameSec.Text = delArr(0)
                End If

                If GroupMenuEnb Then GroupMenu.Show(Control.MousePosition)
            End If

        End If

        If TreeView1.Nodes.Count < 1 Then Exit Sub
        ' Before the grid is refilled, edits shown for the previous node are saved. A group node
        ' goes back through GroupGotur, and any other node through ValueGotur.
        If Connect.Enabled Then
            Dim i, j, k As Integer
            For i = 0 To TreeView1.Nodes.Count - 1
                For j = 0 To TreeView1.Nodes(i).Nodes.Count - 1
                    For k = 0 To TreeView1.Nodes(i).Nodes(j).Nodes.Count - 1
                        If TreeView1.Nodes(i).Nodes(j).Nodes(k).Text = NodeOld_ Then
                            GroupGotur(NodeOld_)
                            GoTo 10
                        End If
                    Next
                Next
            Next
            ValueGotur()
        End If
10:
        ' Columns and row adding are editable only for a group node while Connect is enabled.
        ' Network and station views are read-only.
        DataGridView1.Rows.Clear()
        If TreeView1.SelectedNode.Level = 0 Then
            DataGridView1.Columns(0).ReadOnly = True
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.AllowUserToAddRows = False
            DataGridView1.AllowUserToDeleteRows = False
            NetworkGetir()
        End If

        If TreeView1.SelectedNode.Level = 1 Then
            DataGridView1.Columns(0).ReadOnly = True
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.AllowUserToAddRows = False
            DataGridView1.AllowUserToDeleteRows = False
            StationGetir(TreeView1.SelectedNode.Text)
        End If

        If TreeView1.SelectedNode.Level = 2 Then
            If Connect.Enabled Then
                DataGridView1.Columns(0).ReadOnly = False
                DataGridView1.Columns(1).ReadOnly = False
                DataGridView1.Columns(2).ReadOnly = False
                DataGridView1.AllowUserToAddRows = True
                DataGridView1.AllowUserToDeleteRows = True
            Else
                DataGridView1.Columns(0).ReadOnly = True
                DataGridView1.Columns(1).ReadOnly = True
                DataGridView1.Columns(2).ReadOnly = True
                DataGridView1.AllowUserToAddRows = False
                DataGridView1.AllowUserToDeleteRows = False
            End If
            GroupGetir(TreeView1.SelectedNode.Text)
        End If

        ' This text is used on the next click to tell which node's edits to save.
        NodeOld_ = TreeView1.SelectedNode.Text
    End Sub

    Private Sub NetworkGetir()
        Dim Artar As Integer = 1
        Dim i As Integer
        ' When adding rows is allowed, the empty new-row line stays last, so the row just added is
        ' at RowCount - 2.
        If DataGridView1.AllowUserToAddRows Then Artar = 2
        For i = 0 To DataGridView2.RowCount - 1
            DataGridView1.Rows.Add()
            ' DataGridView2 columns 3 to 7 map to DataGridView1 columns 0 to 4. Error texts are
            ' copied for every mapped column except the value column.
            DataGridView1.Rows(DataGridView1.RowCount - (Artar)).Cells(0).Value = DataGridView2.Rows(i).Cells(3).Value
            DataGridView1.Rows(DataGridView1.RowCount - (Artar)).Cells(1).Value = DataGridView2.Rows(i).Cells(4).Value
            DataGridView1.Rows(DataGridView1.RowCount - (Artar)).Cells(2).Value = DataGridView2.Rows(i).Cells(5).Value
            DataGridView1.Rows(DataGridView1.RowCount - (Artar)).Cells(3).Value = DataGridView2.Rows(i).Cells(6).Value
            DataGridView1.Rows(DataGridView1.RowCount - (Artar)).Cells(4).Value = DataGridView2.Rows(i).Cells(7).Value

            DataGridView1.Rows(DataGridView1.RowCount - (Artar)).Cells(0).ErrorText = DataGridView2.Rows(i).Cells(3).ErrorText
            DataGridView1.Rows(DataGridView1.RowCount - (Artar)).Cells(1).ErrorText = DataGridView2.Rows(i).Cells(4).ErrorText
            DataGridView1.Rows(DataGridView1.RowCount - (Artar)).Cells(2).ErrorText = DataGridView2.Rows(i).Cells(5).ErrorText
            DataGridView1.Rows(DataGridView1.RowCount - (Artar)).Cells(4).ErrorText = DataGridView2.Rows(i).Cells(7).ErrorText
        Next
        ' When Connect is disabled, SenkronYap is called after the rows are filled.
        If Not Connect.Enabled Then SenkronYap()
    End Sub

    Private Sub StationGetir(ByVal StationName As String)
        Dim Artar As Integer = 1
        Dim i As Integer
        If DataGridView1.AllowUserToAddRows Then Artar = 2
        For i = 0 To DataGridView2.RowCount - 1
            ' Only rows whose column 0 equals the station name are copied, using the same column
            ' mapping as the network view.
            If StationName = DataGridView2.Rows(i).Cells(0).Value Then
                DataGridView1.Rows.Add()
                DataGridView1.Rows(DataGridView1.RowCount - (Artar)).Cells(0).Value = DataGridView2.Rows(i).Cells(3).Value
                DataGridView1.Rows(DataGridView1.RowCount - (Artar)).Cells(1).Value = DataGridView2.Rows(i).Cells(4).Value
                DataGridView1.Rows(DataGridView1.RowCount - (Artar)).Cells(2).Value = DataGridView2.Rows(i).Cells(5).Value
                DataGridView1.Rows(DataGridView1.RowCount - (Artar)).Cells(3).Value = DataGridView2.Rows(i).Cells(6).Value
                DataGridView1.Rows(DataGridView1.RowCount - (Artar)).Cells(4).Value = DataGridView2.Rows(i).Cells(7).Value

                DataGridView1.Rows(DataGridView1.RowCount - (Artar)).Cells(0).ErrorText = DataGridView2.Rows(i).Cells(3).ErrorText
                DataGridView1.Rows(DataGridView1.RowCount - (Artar)).Cells(1).ErrorText = DataGridView2.Rows(i).Cells(4).ErrorText
                DataGridView1.Rows(DataGridView1.RowCount - (Artar)).Cells(2).ErrorText = DataGridView2.Rows(i).Cells(5).ErrorText
                DataGridView1.Rows(DataGridView1.RowCount - (Artar)).Cells(4).ErrorText = DataGridView2.Rows(i).Cells(7).ErrorText
            End If
        Next
        If Not Connect.Enabled Then SenkronYap()
    End Sub


    ''' <summary>
    ''' Copies the values edited in DataGridView1 column 3 back to DataGridView2 column 6. Rows are
    ''' matched on column 1 against DataGridView2 column 4; with duplicate entries only the first
    ''' match receives the value.
    ''' </summary>
    Private Sub ValueGotur()
        Dim strgArr As New ArrayList
        Dim i As Integer
        Dim Indx As Integer
        For i = 0 To DataGridView2.RowCount - 1
            strgArr.Add(DataGridView2.Rows(i).Cells(4).Value)
        Next
        For i = 0 To DataGridView1.RowCount - 1
            Indx = strgArr.IndexOf(DataGridView1.Rows(i).Cells(1).Value)
            If Indx > -1 Then DataGridView2.Rows(Indx).Cells(6).Value = DataGridView1.Rows(i).Cells(3).Value
        Next
    End Sub

End Class
