' Drives a tag-editing form that holds three linked areas: an OPC server tree with an item list, a
' grid of tags in which child bit rows mirror single bits of a main tag's integer value, and a
' tree of MPI networks whose panels sit in one split panel. AddItem and RemoveSelectedItems both
' route through UpdateItemCount so the status-bar count follows the list. BitInTag_val_yaz copies
' a main value down to its bit rows, and BitInTag_Bit_Yaz rebuilds the main value from one changed
' bit. MPI tree nodes and their hosted controls are paired by name: node text equals the control's
' Name.
Imports Fenvovo.ClientAce.OpcRcw
Imports Fenvovo.ClientAce.BrowseControls.Interfaces
Imports Fenvovo.ClientAce.OpcDaClient

Imports System.Net.Sockets
Imports System.Text

Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

    Public Sub RemoveSelectedSeverViewNode()
        ' Under Resume Next, a Nothing selNode still lets the three selection fields reset and the
        ' item view clear.
        On Error Resume Next

        selNode.Remove()
        selServer = Nothing
        selSubscription = Nothing
        selNode = Nothing
        ClearItemView()

    End Sub


    ''' <summary>
    ''' Builds one row per OPC item with name, type, value, quality and timestamp columns, and keeps
    ''' the item in Tag so handlers can reach it from the row. Callers passing isNewItem False leave
    ''' the total count unchanged.
    ''' </summary>
    Public Sub AddItem(ByRef item As OPCItem, ByVal isNewItem As Boolean)
        On Error Resume Next

        Dim dataType As String = DotNetTypeToString(item.ItemIdentifier.DataType)
        ' Array values become a joined list, so {1, 2, 3} shows as "1, 2, 3".
        Dim value As String = ValueToString(item.Value)

        Dim quality As String = QualityIdToString(item.Quality)
        ' Uses the timestamp's own ToString, so TimestampToString's local-time conversion is not
        ' applied to this column.
        Dim timestamp As String = item.Timestamp.ToString


        Dim li As New ListViewItem

        li.Text = item.ItemIdentifier.ItemName
        li.SubItems.Add(dataType)
        li.SubItems.Add(value)
        li.SubItems.Add(quality)
        li.SubItems.Add(timestamp)
        li.Tag = item

        ItemView.Items.Add(li)
        If isNewItem Then UpdateItemCount(1)

        ListViewListesiYap()

    End Sub

    Private Sub RemoveSelectedItems()
        On Error Resume Next

        Dim item As ListViewItem
        ' The count is taken before the loop because rows leave the selection as they are removed.
        Dim count = ItemView.SelectedItems.Count

        For Each item In ItemView.SelectedItems

            ItemView.Items.Remove(item)

        Next

        UpdateItemCount(-count)

    End Sub

    ''' <summary>
    ''' Keeps the running total shown in the status panel, clamped at zero: removing 5 items when
    ''' the total is 3 shows "Item Count: 0".
    ''' </summary>
    Private Sub UpdateItemCount(ByVal deltaItems As Integer)
        On Error Resume Next

        totalItemCount += deltaItems

        If totalItemCount < 0 Then totalItemCount = 0
        ItemCountPanel.Text = "Item Count: " & totalItemCount

    End Sub

    Private Sub ServerActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ServerActivate.Click

        ' Only sets the UpdateActive flag; no server call is made here.
        UpdateActive = True

    End Sub

    Private Sub ServerDeactivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ServerDeactivate.Click

        UpdateActive = False

    End Sub

    ''' <summary>
    ''' Nothing gives "Unknown", scalars use ToString, and arrays are joined. The implicit return
    ''' variable starts as Nothing and concatenates as empty, so {4, 7} builds "4, 7, " and the last
    ''' two characters are cut to give "4, 7".
    ''' </summary>
    Private Function ValueToString(ByRef value As Object) As String
        On Error Resume Next

        If IsNothing(value) Then
            Return "Unknown"
        Else
            If IsArray(value) Then
                Dim item As Object
                For Each item In value
                    ValueToString = ValueToString & item.ToString & ", "
                Next
                ValueToString = ValueToString.Substring(0, ValueToString.Length - 2)
            Else
                Return value.ToString

            End If

        End If


    End Function


    Public Function TimestampToString(ByVal timestamp As Object) As String
        On Error Resume Next
        Dim dt As DateTime

        ' Converts through the machine's current time zone before formatting with the default
        ' DateTime format.
        dt = TimeZone.CurrentTimeZone.ToLocalTime(timestamp)

        Return dt.ToString()

    End Function

    ''' <summary>
    ''' Stops updates first, then clears both views and zeroes the count, then disconnects each
    ''' server in opcServerTable before emptying the table.
    ''' </summary>
    Public Sub DisconnectAllServers()
        On Error Resume Next
        Dim key As Integer
        Dim server As OPCServer

        UpdateActive = False

        ServerView.Nodes.Clear()
        ItemView.Items.Clear()
        ' Passing minus the total brings the count to exactly zero through the same path that
        ' refreshes the label.
        UpdateItemCount(-totalItemCount)

        For Each key In opcServerTable.Keys
            server = opcServerTable(key)
            server.Disconnect()

        Next

        opcServerTable.Clear()


    End Sub

    ''' <summary>
    ''' Copies a main tag's value (column 3 of its row) onto its child bit rows. ChildTagRow holds
    ''' the child row indexes joined by Chr(2), and the loop skips the last split element. A child
    ''' changes only when its bit differs from its stored 0 or 1; the change then goes to the
    ''' runtime screen when open, to TcpWriteValue when column 6 has text, and to RedValueYaz when
    ''' EnbRedCheckBox is checked.
    ''' </summary>
    Friend Sub BitInTag_val_yaz(ByVal MainTag_Row As Integer)
        On Error GoTo hata

        If ChildTagRow(MainTag_Row) = "" Then Exit Sub

        Dim myBitArray As BitArray
        Dim myByteArray As Byte()
        Dim i As Long

        Dim valsplit() As String = Split(ChildTagRow(MainTag_Row), Chr(2))
        Dim adrSplit() As String

        i = Val(DataGridView1.Rows(MainTag_Row).Cells(3).Value)

        ' Val returns a Double that is stored in a Long, and GetBytes of a Long gives 8 bytes, so
        ' the BitArray has 64 bits; a value of 5 sets bits 0 and 2.
        myByteArray = System.BitConverter.GetBytes(i)

        myBitArray = New BitArray(myByteArray)

        For i = 0 To valsplit.Length - 2

            adrSplit = Split(DataGridView1.Rows(valsplit(i)).Cells(0).Value, "\")

            ' The third "\"-separated part of the child's address is the bit index, so "a\b\3"
            ' reads bit 3.
            If myBitArray(adrSplit(2)) = False Then
                If DataGridView1.Rows(valsplit(i)).Cells(3).Value = 1 Then
                    DataGridView1.Rows(valsplit(i)).Cells(3).Value = 0
                    Tag_Creator.TagTableTagValue(valsplit(i)) = 0

                    If AnaSayfa.RuntimeAcik Then RuntimeScreen.val_geldi(valsplit(i))

                    If DataGridView1.Rows(valsplit(i)).Cells(6).Value <> "" Then
                        TcpWriteValue(valsplit(i), "")
                    End If

                    ' The double negative is simply a test that the box is checked.
                    If Not ControlPanel.EnbRedCheckBox.Checked = False Then
                        RedValueYaz("Tag", valsplit(i), 0)
                    End If

                End If

            Else
                If DataGridView1.Rows(valsplit(i)).Cells(3).Value = 0 Then
                    DataGridView1.Rows(valsplit(i)).Cells(3).Value = 1
                    Tag_Creator.TagTableTagValue(valsplit(i)) = 1
                    If AnaSayfa.RuntimeAcik Then RuntimeScreen.val_geldi(valsplit(i))

                    If DataGridView1.Rows(valsplit(i)).Cells(6).Value <> "" Then
                        TcpWriteValue(valsplit(i), "")
                    End If

                    If Not ControlPanel.EnbRedCheckBox.Checked = False Then
                        RedValueYaz("Tag", valsplit(i), 1)
                    End If

                End If
            End If

        Next

hata:


    End Sub

    ''' <summary>
    ''' Reverse of BitInTag_val_yaz: sets the child's bit from its column 3, rebuilds the main value
    ''' from bits 0 to 15 or 0 to 31 according to the main row's type text, and sends it to
    ''' ValueRead and, when Connected, to ValueWriteToPlc. The main row index is returned, also
    ''' after an error jumps to the end.
    ''' </summary>
    Friend Function BitInTag_Bit_Yaz(ByVal ChildTag_Row As Integer)
        On Error GoTo hata

        Dim myByteArray As Byte()
        Dim i As Long
        Dim k As Integer
        Dim bit As Integer
        Dim myBitArray As BitArray
        Dim adrSplit() As String

        adrSplit = Split(DataGridView1.Rows(ChildTag_Row).Cells(0).Value, "\")

        i = Val(DataGridView1.Rows(MainTagRow(ChildTag_Row)).Cells(3).Value)

        myByteArray = System.BitConverter.GetBytes(i)

        myBitArray = New BitArray(myByteArray)


        If DataGridView1.Rows(ChildTag_Row).Cells(3).Value = 0 Then
            myBitArray.Item(adrSplit(2)) = 0
        Else
            myBitArray.Item(adrSplit(2)) = 1
        End If

        i = 0

        ' The type strings must match column 2 exactly, including the spelling "Usigned".
        If DataGridView1.Rows(MainTagRow(ChildTag_Row)).Cells(2).Value = "Signed int16" Then bit = 15
        If DataGridView1.Rows(MainTagRow(ChildTag_Row)).Cells(2).Value = "Usigned int16" Then bit = 15
        If DataGridView1.Rows(MainTagRow(ChildTag_Row)).Cells(2).Value = "Signed int32" Then bit = 31
        If DataGridView1.Rows(MainTagRow(ChildTag_Row)).Cells(2).Value = "Usigned int32" Then bit = 31

        For k = 0 To bit
            ' Each set bit adds 2^k, so bits 0 and 3 give 1 + 8 = 9.
            i += Convert.ToByte(myBitArray(k)).ToString * Math.Pow(2, k)
        Next

        ' Signed values with the top bit set move into the negative range: a 16-bit 65535 becomes
        ' 65535 - 65536 = -1.
        If DataGridView1.Rows(MainTagRow(ChildTag_Row)).Cells(2).Value = "Signed int16" _
              Or DataGridView1.Rows(MainTagRow(ChildTag_Row)).Cells(2).Value = "Signed int32" Then
            If myBitArray(bit) = True Then
                If bit = 15 Then
                    i -= 65536
                Else
                    i -= 4294967296
                End If
            End If

        End If


        ValueRead(MainTagRow(ChildTag_Row), i)

        If Connected = True Then
            ValueWriteToPlc(MainTagRow(ChildTag_Row))

        End If

hata:
        Return MainTagRow(ChildTag_Row)

    End Function


    ''' <summary>
    ''' Returns tag names from column 1, indexed by grid row, leaving Nothing at rows whose column 0
    ''' equals haric; the array length always equals the row count.
    ''' </summary>
    Public Function TaglistesiVer(ByVal haric As String)

        Dim TagName(DataGridView1.RowCount - 1) As String
        Dim i As Integer

        For i = 0 To DataGridView1.RowCount - 1
            If Not haric = DataGridView1.Rows(i).Cells(0).Value Then
                TagName(i) = DataGridView1.Rows(i).Cells(1).Value
            End If

        Next

        Return TagName
    End Function

    ''' <summary>
    ''' Finds the lowest unused network number. n starts at 1 and the scan restarts whenever a
    ''' top-level node's text after "/" matches n. With networks 1 and 2 present, 1 and 2 match and
    ''' 3 is chosen. Mid drops the space after the slash.
    ''' </summary>
    Private Sub AddMpiNetwork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddMpiNetwork.Click
        Dim MpiNodeKontrol As Integer
        Dim j As Integer
        Dim NetName As String
        Dim addr As String
ekle:
        MpiNodeKontrol += 1

        For j = 0 To TreeView2.Nodes.Count - 1
            Dim nodsplit() As String = Split(TreeView2.Nodes(j).Text, "/")

            If MpiNodeKontrol = Mid(nodsplit(1), 2, nodsplit(1).Length - 1) Then
                GoTo ekle
            End If

        Next

        NetName = "Mpi Network / " & MpiNodeKontrol

        ' The control's Name equals the node text, which is how AfterSelect and DeleteMpiNetwork
        ' find it again.
        Dim MpiServer1 As New MpiServer.MpiServer

        AddHandler MpiServer1.ReadValue_, AddressOf MpiServer1_ReadValue_
        AddHandler MpiServer1.Connected_, AddressOf MpiServer1_Connected_
        AddHandler MpiServer1.GenericErr_, AddressOf MpiServer1_GenericErr_
        AddHandler MpiServer1.TimeOut_, AddressOf MpiServer1_TimeOut_

        MpiServer1.Name = NetName

        MpiServer1.FileMenu_ = False
        MpiServer1.ConnectButton_ = True
        MpiServer1.StatusStrip_ = True
        MpiServer1.ToolStrip_ = True

        ' Passes the names of all grid rows except those whose column 0 is this network's name.
        MpiServer1.NotAvailableTagName(TaglistesiVer(MpiServer1.Name))

        MpiServer1.Dock = Windows.Forms.DockStyle.Fill
        SplitContainer5.Panel2.Controls.Add(MpiServer1)

        MpiServer1.Licence_("Example Automation Ltd") = "LICENSE-KEY-PLACEHOLDER"

        MpiServer1.DerlemeZaman_(Now) = AnaSayfa.DerlemeZaman

        MpiServer1.BringToFront()


        TreeView2.Nodes.Add(NetName)
        ' Setting SelectedNode raises AfterSelect, which shows this control and hides the others.
        TreeView2.SelectedNode = TreeView2.Nodes(TreeView2.Nodes.Count - 1)
        TreeView2.SelectedNode.ImageIndex = 1
        TreeView2.SelectedNode.SelectedImageIndex = 1

        ' A default settings file next to the executable is loaded when present.
        addr = Application.ExecutablePath
        addr = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(addr), "MpiNet_Default.mpi")
        If My.Computer.FileSystem.FileExists(addr) = True Then
            MpiServer1.LoadSettings_ = addr
        End If

    End Sub


    Private Sub Mpi_info_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mpi_info.Click
        On Error Resume Next

        Dim MpiNode As String = ""

        ' On a network node, edits its first child node, creating one when there are none; on a
        ' child node, renames it. An empty answer (including Cancel) or a leading space leaves
        ' things unchanged.
        If TreeView2.SelectedNode.Level = 0 Then
            If TreeView2.SelectedNode.Nodes.Count = 0 Then
                MpiNode = InputBox("", "Network information", "Plc 1", 100, 100)
                If MpiNode = "" Or MpiNode.StartsWith(" ") Then Exit Sub

                TreeView2.SelectedNode.Nodes.Add(MpiNode)

                TreeView2.SelectedNode.Nodes(0).ImageIndex = 0
                TreeView2.SelectedNode.Nodes(0).SelectedImageIndex = 0

                TreeView2.SelectedNode.Expand()
            Else
                MpiNode = InputBox("", "Network information", TreeView2.SelectedNode.Nodes(0).Text, 100, 100)
                If MpiNode = "" Or MpiNode.StartsWith(" ") Then Exit Sub
                TreeView2.SelectedNode.Nodes(0).Text = MpiNode

                TreeView2.SelectedNode.Expand()
            End If


        Else
            MpiNode = InputBox("", "Network information", TreeView2.SelectedNode.Text, 100, 100)
            If MpiNode = "" Or MpiNode.StartsWith(" ") Then Exit Sub
            TreeView2.SelectedNode.Text = MpiNode
        End If

    End Sub

    Private Sub DeleteMpiNetwork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteMpiNetwork.Click
        On Error GoTo hata

        Dim i As Integer
        Dim k As Integer
        Dim netSatir() As Integer
        Dim v As Integer

        If TreeView2.SelectedNode.Text = "" Then Exit Sub

        ' A child node has no grid rows or control of its own, so only the node goes.
        If TreeView2.SelectedNode.Level = 1 Then
            TreeView2.SelectedNode.Remove()
            Exit Sub
        End If

        ReDim netSatir(DataGridView1.RowCount)

        ' Collects the indexes of the network's grid rows in ascending order.
        For i = 0 To DataGridView1.RowCount - 1
            If TreeView2.SelectedNode.Text = DataGridView1.Rows(i).Cells(0).Value Then
                netSatir(k) = i
                k += 1
            End If
        Next

        ' Each removal shifts later rows up by one, so v is subtracted: rows 2 and 5 are deleted
        ' as row 2, then row 4.
        For i = 0 To k - 1
            DataGridView1.Rows.Remove(DataGridView1.Rows(netSatir(i) - v))
            v += 1
        Next

        Dim co As Control
        ' The control whose Name matches the node is removed and disposed, then the node, and
        ' selection moves to the first remaining network.
        For Each co In SplitContainer5.Panel2.Controls
            If co.Name = TreeView2.SelectedNode.Text Then
                SplitContainer5.Panel2.Controls.Remove(co)
                co.Dispose()
                TreeView2.SelectedNode.Remove()

                If TreeView2.Nodes.Count > 0 Then
                    TreeView2.SelectedNode = TreeView2.Nodes(0)
                End If

                Exit Sub
            End If
        Next


hata:
    End Sub

    Private Sub TreeView2_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView2.AfterSelect
        Dim mpinode As String
        Dim MpiNett As Object
        Dim c As Control

        If TreeView2.SelectedNode.Level = 1 Then
            mpinode = TreeView2.SelectedNode.Parent.Text
        Else
            mpinode = TreeView2.SelectedNode.Text
        End If

        ' Reselecting within the same network does nothing; MpiNetGotur runs before the shown
        ' network changes.
        If MpiNodeOld = mpinode Then Exit Sub

        MpiNetGotur()

        MpiNodeOld = mpinode

        For Each c In SplitContainer5.Panel2.Controls
            If c.Name = mpinode Then
                MpiNett = c
                ' The excluded-name list is refreshed each time a network is shown, so grid
                ' changes made elsewhere are picked up.
                MpiNett.NotAvailableTagName(TaglistesiVer(MpiNett.Name))
                MpiNett.Visible = True
            Else
                c.Visible = False
            End If
        Next



    End Sub


    Private Sub TreeView2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView2.MouseUp


        ' Editing is blocked while Connection_On is visible.
        If AnaSayfa.Connection_On.Visible = True Then Exit Sub


        ' Right-click selects the node under the cursor. On empty space SelectedNode becomes
        ' Nothing, reading its Text raises an error, and the handler at ata disables delete and
        ' info but still shows the menu with Add enabled.
        TreeView2.SelectedNode = TreeView2.GetNodeAt(e.X, e.Y)

        If e.Button = Windows.Forms.MouseButtons.Right Then

            AddMpiNetwork.Enabled = True


            On Error GoTo ata
            If Not TreeView2.SelectedNode.Text = "" Then
                DeleteMpiNetwork.Enabled = True
            End If

            If TreeView2.SelectedNode.Level = 1 Then
                AddMpiNetwork.Enabled = False
            End If

            Mpi_info.Enabled = True

            MpiMenu.Show(MousePosition)

            Exit Sub
ata:
            DeleteMpiNetwork.Enabled = False
            Mpi_info.Enabled = False
            MpiMenu.Show(MousePosition)
        End If

    End Sub

End Class
