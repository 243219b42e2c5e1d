' Connects the form's tag grid to remote TCP tag servers. ServerConnected checks a server's tag
' list reply and validates each grid row's server bindings in column 6. It stores the per-server
' read list in TcpIp_Query(1) and the matching index list in TcpIpTagIndex, and TcpReadValueResult
' uses these to map each value in a read reply back to a grid row. Writes go the other way:
' TcpWriteValue queues row changes in the shared TcpWrite* lists and blocks the row in
' TcpReadBlockTagId, and TcpWriteValueAll groups that queue per server and hands it to
' CreateBackWorkServer. The remaining handlers run grid search, the tree context menu and deletion
' of recipe files.
Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns False when Response is empty, a Bad Request or has an unknown header. On a Tag List
    ''' Answer it binds grid rows to the server's tags and returns True. Silent only suppresses
    ''' TreeView messages; DisableServer is still updated.
    ''' </summary>
    Public Function ServerConnected(ByVal TcpSrv As Integer, ByVal Response As String, ByVal Silent As Boolean)
        If Response = "" Then
            If Not Silent Then
                TreeView1.Nodes.Add(TcpIp_Query(0)(TcpSrv) & " Not Connected!")
            End If
            Return False
        ElseIf Response.StartsWith("Bad Request") Then
            GoTo L0
        ElseIf Response.StartsWith("Tag List Answer") Then
            ' The expected layout is the header, one element per tag, the tag count, then one
            ' final element. For example, 5 elements (header, "A¶..", "B¶..", "2", last) pass
            ' because Length-3 = 2 equals the count.
            Dim TagListArray() As String = Split(Response, Chr(2))
            If Not IsNumeric(TagListArray(TagListArray.Length - 2)) Then GoTo L0
            If Not TagListArray.Length - 3 = TagListArray(TagListArray.Length - 2) Then GoTo L0


            ' These are parallel lists indexed by the tag's position in the server list.
            ' tempTagIndex holds the grid row bound to that tag and starts at "-1" for unbound.
            Dim tempTagName As ArrayList = New ArrayList
            Dim tempTagKind As ArrayList = New ArrayList
            Dim tempTagType As ArrayList = New ArrayList
            Dim tempTagIndex As ArrayList = New ArrayList

            For i = 1 To TagListArray.Length - 3
                ' Each tag line has the form name¶kind¶type; a line with fewer than three fields
                ' throws here.
                Dim TagLine() As String = Split(TagListArray(i), "¶")
                tempTagName.Add(TagLine(0))
                tempTagKind.Add(TagLine(1))
                tempTagType.Add(TagLine(2))
                tempTagIndex.Add("-1")
            Next

            ' Holds each row's access mode (the field after the first colon), so the later loop
            ' can tell Write Only tags apart.
            Dim TagValue_Type(DataGridView1.RowCount - 1) As String
            For j = 0 To DataGridView1.RowCount - 1
                ' Column 6 holds backslash-terminated bindings of the form server/tag:mode[:type].
                ' Because of the Exit Do below, only the first binding whose server matches this
                ' connection is handled.
                If DataGridView1.Rows(j).Cells(6).Value <> "" Then
                    Dim CheckTag() As String = Split(DataGridView1.Rows(j).Cells(6).Value, "\")
                    Dim yy As Integer = 0
                    ' The loop stops at Length-2 because the trailing backslash leaves an empty
                    ' last element.
                    Do Until yy > CheckTag.Length - 2
                        Dim SrvAndTag() As String = Split(CheckTag(yy), "/")
                        If ServerDogrula(SrvAndTag(0), TcpIp_Query(0)(TcpSrv)) Then
                            Dim TagValueType() As String = Split(SrvAndTag(1), ":")
                            Dim ArrayIndex As Integer = tempTagName.IndexOf(TagValueType(0))
                            If ArrayIndex > -1 Then
                                ' The server's tag kind must equal the row's column 2. If it does
                                ' not, the binding's server is added to DisableServer once.
                                If tempTagKind(ArrayIndex) = DataGridView1.Rows(j).Cells(2).Value Then
                                    ' Rewrites the binding as server/tag:mode:type, dropping any
                                    ' old type and putting in the server's type. For example,
                                    ' "Srv1/Tank1:Read Write\" with server type "Int" becomes
                                    ' "Srv1/Tank1:Read Write:Int\", and TcpWriteValue later reads
                                    ' that third field.
                                    Dim newValue As String = SrvAndTag(0) & "/" & TagValueType(0) & ":" & TagValueType(1) & ":" & tempTagType(ArrayIndex) & "\"
                                    DataGridView1.Rows(j).Cells(6).Value = DataGridView1.Rows(j).Cells(6).Value.ToString.Replace(CheckTag(yy) & "\", newValue)
                                    ' If several rows bind the same server tag, the row checked
                                    ' last wins.
                                    tempTagIndex(ArrayIndex) = j
                                    TagValue_Type(j) = TagValueType(1)
                                Else
                                    If Not Silent Then TreeView1.Nodes.Add(DataGridView1.Rows(j).Cells(1).Value & " = " & SrvAndTag(0) & "/" & TagValueType(0) & " Value type not equal")
                                    If DisableServer.IndexOf(SrvAndTag(0)) = -1 Then DisableServer.Add(SrvAndTag(0))
                                End If
                            Else
                                If Not Silent Then TreeView1.Nodes.Add(DataGridView1.Rows(j).Cells(1).Value & " = " & SrvAndTag(0) & "/" & TagValueType(0) & " Cannot found on server.")
                                If DisableServer.IndexOf(SrvAndTag(0)) = -1 Then DisableServer.Add(SrvAndTag(0))
                            End If
                            Exit Do
                        End If
                        yy += 1
                    Loop

                End If

            Next

            ' TagIndex entries are "position¶row", in the same order as the positions sent in
            ' TagIndexRead. TcpReadValueResult relies on this order to pair reply items with rows.
            Dim TagIndex As New ArrayList
            Dim TagIndexRead As String = ""
            For t = 0 To tempTagIndex.Count - 1
                If tempTagIndex(t) > -1 Then
                    ' Write Only tags are not read. Their current column 3 value is queued once as
                    ' an initial write, and the row is added to the read block list.
                    If Not TagValue_Type(tempTagIndex(t)) = "Write Only" Then
                        TagIndex.Add(t & "¶" & tempTagIndex(t))
                        TagIndexRead += t & Chr(2)
                    Else
                        Dim Tcp_Query As String = tempTagName(t) & "¶" & tempTagType(t) & "¶" & DataGridView1.Rows(tempTagIndex(t)).Cells(3).Value & Chr(2)
                        TcpWriteQuery.Add(Tcp_Query)
                        TcpWriteTagId.Add(tempTagIndex(t))
                        TcpWriteServerId.Add(TcpSrv)
                        TcpReadBlockTagId.Add(tempTagIndex(t).ToString)
                    End If
                End If

            Next


            ' Stores the read request body (positions separated by Chr(2)) and the matching index
            ' list under this server number.
            TcpIp_Query(1)(TcpSrv) = TagIndexRead
            TcpIpTagIndex(TcpSrv) = TagIndex
            Return True

        Else

' Bad Request replies, malformed tag lists and unknown headers all end here.
L0:         If Not Silent Then TreeView1.Nodes.Add(TcpIp_Query(0)(TcpSrv) & " Connected but Cannot Read Tag Table.")
            Return False
        End If

    End Function


    ''' <summary>
    ''' True when the binding's server equals the queried server. It is also true when the queried
    ''' server appears in ServerIp2Array and the entry at the same index in ServerIpArray equals the
    ''' binding's server.
    ''' </summary>
    Public Function ServerDogrula(ByVal TagSrv As String, ByVal ReadSrv As String)
        On Error Resume Next

        If TagSrv = ReadSrv Then Return True
        If ServerIp2Array.Count > 0 Then
            Dim farkliIndex As Integer = Array.IndexOf(ServerIp2Array, ReadSrv)
            If farkliIndex > -1 Then
                If TagSrv = ServerIpArray(farkliIndex) Then Return True
            End If
        End If
        Return False

    End Function

    ''' <summary>
    ''' Handles one read reply. Every success path resets TcpComError to 0, and each failure
    ''' increments it up to 10. Once the count is at 10, a failure sets TcpRestartServer to 600000 /
    ''' (NumericUpDown7 / 2), e.g. 12000 for a value of 100.
    ''' </summary>
    Private Sub TcpReadValueResult(ByVal TcpSrv As Integer, ByVal Response As String)
        ' Any runtime error, such as an index past the end of TcpIpTagIndex, is counted as a
        ' failure at L3.
        On Error GoTo L3
        Dim i As Integer, yy As Integer
        If Response.StartsWith("Bad Request") Or Response = "" Then GoTo L0
        Dim ResponseArray() As String = Split(Response, Chr(2))
        If ResponseArray.Length < 2 Then GoTo L0

        If ResponseArray.Length = 2 AndAlso ResponseArray(0) = "Read Answer" Then GoTo L2 'Read Answer okunduysa ve değer yoksa cık herşey yolunda
        If ResponseArray(0) = "Read Answer" Then
            Dim OkunanDeger() As String
            ' Items 1..Length-2 are values and the last element is skipped. Item i pairs with
            ' entry i-1 of TcpIpTagIndex, so the server must answer in the order requested.
            For i = 1 To ResponseArray.Length - 2
                OkunanDeger = Split(ResponseArray(i), "¶")
                ' Each item needs at least three fields: the value at index 1 and the tag name at
                ' index 2.
                If OkunanDeger.Length > 2 Then
                    'DataGridview1'deki listede indexsıra ile okunan taglar kontrol ediliyor.
                    Dim TagIdServerArray() As String = Split(TcpIpTagIndex(TcpSrv)(i - 1), "¶") 'taşracı listesinden alınan datanın hangi satır olduğu buluu
                    ' Rows with a queued write are skipped, so a read cannot overwrite a value
                    ' that has not been sent yet.
                    If TcpReadBlockTagId.IndexOf(TagIdServerArray(1)) = -1 Then ' değer bloklama algoritması, bir tag okunmadan yazılmışsa bir sonraki okumayla gelenveri değiştirilsin
                        Dim CheckTag() As String = Split(DataGridView1.Rows(CInt(TagIdServerArray(1))).Cells(6).Value, "\")
                        For yy = 0 To CheckTag.Length - 2
                            Dim SrvAndTag() As String = Split(CheckTag(yy), "/")
                            If ServerDogrula(SrvAndTag(0), TcpIp_Query(0)(TcpSrv)) Then
                                Dim TagValueType() As String = Split(SrvAndTag(1), ":")
                                ' A name mismatch means the reply no longer lines up with the
                                ' index list. The error count is forced to 10 and a restart is
                                ' scheduled, and the GoTo L0 then repeats the restart assignment.
                                If TagValueType(0) = OkunanDeger(2) Then
                                    ' The timestamp is refreshed on every matching read, even when
                                    ' the value is unchanged.
                                    If ServerTimeStamp.Length > TagIdServerArray(1) Then
                                        ServerTimeStamp(TagIdServerArray(1)) = Now
                                    End If
                                    ' Only changed values are pushed: to the runtime screen when
                                    ' it is open, otherwise through ValueReadFromTcp.
                                    If DataGridView1.Rows(TagIdServerArray(1)).Cells(3).Value <> OkunanDeger(1) Then
                                        If AnaSayfa.RuntimeAcik Then
                                            RuntimeScreen.val_gir(TagIdServerArray(1), OkunanDeger(1), TcpIp_Query(0)(TcpSrv))
                                        Else
                                            ValueReadFromTcp(CInt(TagIdServerArray(1)), OkunanDeger(1))
                                        End If
                                    End If
                                Else
                                    TcpComError(TcpSrv) = 10
                                    TcpRestartServer(TcpSrv) = 600000 / (ControlPanel.NumericUpDown7.Value / 2)
                                    GoTo L0
                                End If
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
        Else
            GoTo L0
        End If
        GoTo L1
L0:
        If TcpComError(TcpSrv) < 10 Then
            TcpComError(TcpSrv) = TcpComError(TcpSrv) + 1
        Else
            TcpRestartServer(TcpSrv) = 600000 / (ControlPanel.NumericUpDown7.Value / 2)
        End If
        Exit Sub
L1:
L2:     TcpComError(TcpSrv) = 0
        Exit Sub

L3:
        If TcpComError(TcpSrv) < 10 Then
            TcpComError(TcpSrv) = TcpComError(TcpSrv) + 1
        Else
            TcpRestartServer(TcpSrv) = 600000 / (ControlPanel.NumericUpDown7.Value / 2)
        End If
    End Sub

    ''' <summary>
    ''' Batches the write queue. Each distinct server number gets one command string: "Write" plus
    ''' Chr(2), followed by all its queued tag queries in queue order.
    ''' </summary>
    Private Sub TcpWriteValueAll()
        If TcpWriteQuery.Count = 0 Then Exit Sub
        On Error Resume Next
        Dim i As Integer
        Dim TcpWriteValueCommandArray As New ArrayList 'bu array her bir device için ayrılmış Ip bilgisi içerir ek olarak komutları barındırır
        Dim TcpWriteValueIpArray As New ArrayList
        Dim TcpWriteValueTagIdArray As New ArrayList ' buradada sıralı olarak yazılan değerlerin tag idsi bulunur.
        For i = 0 To TcpWriteQuery.Count - 1
            Dim TcpWriteServerIndex As Integer = TcpWriteValueIpArray.IndexOf(TcpWriteServerId(i))
            If TcpWriteServerIndex = -1 Then
                TcpWriteValueIpArray.Add(TcpWriteServerId(i))
                TcpWriteServerIndex = TcpWriteValueIpArray.Count - 1
                TcpWriteValueCommandArray.Add("Write" & Chr(2))
            End If
            TcpWriteValueCommandArray(TcpWriteServerIndex) &= TcpWriteQuery(i)
            TcpWriteValueTagIdArray.Add(TcpWriteTagId(i))
        Next
        ' The queue lists are emptied before dispatch, so writes queued during dispatch go to the
        ' next batch. TcpReadBlockTagId is left untouched here.
        TcpWriteQuery.Clear()
        TcpWriteQuery.TrimToSize()
        TcpWriteTagId.Clear()
        TcpWriteTagId.TrimToSize()
        TcpWriteServerId.Clear()
        TcpWriteServerId.TrimToSize()


        For i = 0 To TcpWriteValueIpArray.Count - 1
            ' The work item layout is positional: server number, NumericUpDown6 value, command,
            ' "Write", tag ids, False, NumericUpDown19 value.
            Dim WorkingServer As New ArrayList

            WorkingServer.Add(TcpWriteValueIpArray(i))
            WorkingServer.Add(ControlPanel.NumericUpDown6.Value)
            WorkingServer.Add(TcpWriteValueCommandArray(i))
            WorkingServer.Add("Write")
            ' Each work item gets the same list, which holds the tag ids of all queued writes
            ' across every server.
            WorkingServer.Add(TcpWriteValueTagIdArray)
            WorkingServer.Add(False)
            WorkingServer.Add(ControlPanel.NumericUpDown19.Value)


            CreateBackWorkServer(WorkingServer)


        Next


    End Sub

    ''' <summary>
    ''' Queues the row's column 3 value for every bound server except DegistirenIp. It skips Read
    ''' Only bindings, a full queue (65535 entries), and servers that are in SrvSenkCallList, have
    ''' an error count above 9 or are waiting to restart.
    ''' </summary>
    Friend Sub TcpWriteValue(ByVal TagId As Integer, ByVal DegistirenIp As String)
        On Error Resume Next
        Dim i As Integer
        Dim ServerTarget As String
        Dim CheckTag() As String = Split(DataGridView1.Rows(TagId).Cells(6).Value, "\")

        For i = 0 To CheckTag.Length - 2
            Dim SrvAndTag() As String = Split(CheckTag(i), "/")
            If SrvAndTag(0) = DegistirenIp Then Continue For
            Dim TagValueType() As String = Split(SrvAndTag(1), ":")
            If TagValueType(1) = "Read Only" Then Continue For
            If Not TcpWriteQuery.Count < 65535 Then Continue For

            ' The binding's server is first looked up in TcpIp_Query(0), then through its
            ' alternate address in ServerIp2Array. The binding is skipped if neither is found.
            Dim ServerNo As Integer = TcpIp_Query(0).IndexOf(SrvAndTag(0))
            If ServerNo = -1 Then
                If ServerIpArray.Count > 0 Then
                    Dim farkliIndex As Integer = Array.IndexOf(ServerIpArray, SrvAndTag(0))
                    If farkliIndex > -1 Then
                        ServerNo = TcpIp_Query(0).IndexOf(ServerIp2Array(farkliIndex))
                        ServerTarget = ServerIp2Array(farkliIndex)
                    End If
                End If
                If ServerNo = -1 Then Continue For
            Else
                ServerTarget = TcpIp_Query(0)(ServerNo)
            End If

            If SrvSenkCallList.IndexOf(ServerTarget) > -1 Then Continue For
            If TcpComError(ServerNo) > 9 Then Continue For 'Yazılacak server erişilebilir değilse yazma yapma
            If TcpRestartServer(ServerNo) > 0 Then Continue For
            ' TagValueType(2) is the server type that ServerConnected wrote into the binding.
            Dim Tcp_Query As String = TagValueType(0) & "¶" & TagValueType(2) & "¶" & DataGridView1.Rows(TagId).Cells(3).Value & Chr(2)
            Dim TagLocate As Integer = 0
            ' Searches the queue for an entry with the same tag and server. If one is found, only
            ' its query is replaced, so repeated changes before a flush send just the latest
            ' value. Otherwise a new entry is appended and the row is blocked from reads.
            Do
                TagLocate = TcpWriteTagId.IndexOf(TagId, TagLocate)
                If TagLocate > -1 Then
                    If TcpWriteServerId(TagLocate) = ServerNo Then
                        TcpWriteQuery(TagLocate) = Tcp_Query
                        Exit Do
                    Else
                        TagLocate = TagLocate + 1
                        ' When the match was the last entry, execution falls through to the
                        ' append.
                        If TcpWriteTagId.Count > TagLocate Then Continue Do
                    End If
                End If
                TcpWriteQuery.Add(Tcp_Query)
                TcpWriteTagId.Add(TagId)
                TcpWriteServerId.Add(ServerNo)
                TcpReadBlockTagId.Add(TagId.ToString)
                Exit Do
            Loop

        Next


    End Sub
    ''' <summary>
    ''' Finds the next row whose column 1 starts with the search text, ignoring case. The search
    ''' starts after the current row and wraps once to the top.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' With Resume Next, a missing current cell leaves FirstIndex at 0, so the search runs from
        ' the top.
        On Error Resume Next
        Dim i As Integer
        Dim FirstIndex As Integer = DataGridView1.CurrentCell.RowIndex + 1
        If FirstIndex < 0 Then FirstIndex = 0
        Dim SecondLoop As Boolean
L0:     For i = FirstIndex To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(1).Value IsNot Nothing AndAlso DataGridView1.Rows(i).Cells(1).Value.ToString.ToLower.StartsWith(SearchText.Text.ToLower) Then
                DataGridView1.CurrentCell = DataGridView1.Rows(i).Cells(1)
                Exit Sub
            End If
        Next
        ' The second pass starts at row 0 and covers the whole grid, then the search stops.
        If SecondLoop Then Exit Sub
        SecondLoop = True
        FirstIndex = 0
        GoTo L0
    End Sub

    Private Sub SearchText_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SearchText.KeyDown
        If e.KeyData = Keys.Enter Then Button1.PerformClick()
    End Sub

    Private Sub TreeView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseUp
        ' The node under the cursor is selected for any button. Only a right-click on a child of a
        ' "Recipe" node opens the menu. Root nodes have no parent, so the check errors and the
        ' handler leaves through L0.
        TreeView1.SelectedNode = TreeView1.GetNodeAt(e.X, e.Y)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            On Error GoTo L0
            If TreeView1.SelectedNode.Parent.Text = "Recipe" Then
                ContextMenuStrip2.Show(Control.MousePosition)
            End If
        End If
L0:
    End Sub

    Private Sub RecipeDeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecipeDeleteToolStripMenuItem.Click
        If MsgBox("If you want to delete this category, click yes button.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Try 'Eğer file open dialog iptal edilirse hata veriyo
                Dim myText As String = AnaSayfa.OpenFileDialog1.FileName

                ' The folder is the opened file path minus its last four characters, plus "\".
                myText = Mid(myText, 1, myText.Length - 4) & "\"
                Dim kisimlar() As String = Split(TreeView1.SelectedNode.Text, " ")

                For Each foundFile As String In System.IO.Directory.GetFiles(myText)
                    ' A .ctg file matches when "Catagory " plus its name with the dots removed
                    ' equals the node text; e.g. "Mix.ctg" gives "Catagory Mix".
                    If foundFile.EndsWith("ctg") Then
                        Dim pathparca() As String = Split(foundFile, "\")
                        pathparca = Split(pathparca(pathparca.Length - 1), ".")
                        Dim categoryname As String = "Catagory "
                        For i = 0 To pathparca.Length - 2
                            categoryname += pathparca(i)
                        Next
                        If categoryname = TreeView1.SelectedNode.Text Then
                            System.IO.File.Delete(foundFile)
                        End If
                    End If
                    If foundFile.EndsWith("rcp") Then
                        Dim contentparca() As String = Split(foundFile, "\")
                        If contentparca(contentparca.Length - 1).StartsWith(kisimlar(1) & "@") Then
                            System.IO.File.Delete(foundFile)
                        End If
                    End If
                Next
                ' When the node is its parent's only child, the parent is removed as well.
                If TreeView1.SelectedNode.Parent.Nodes.Count = 1 Then
                    TreeView1.Nodes.Remove(TreeView1.SelectedNode.Parent)
                Else
                    TreeView1.Nodes.Remove(TreeView1.SelectedNode)
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End If
    End Sub
End Class
