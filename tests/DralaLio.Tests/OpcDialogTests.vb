Imports System.Collections.Concurrent
Imports System.Threading
Imports Xunit
Imports DralaLio

' The OPC tab of the tag editor: the program's OPC dialogs and OPCServer/OPCSubscription/OPCItem
' against the stand-in OPC DA server (stubs/OpcDaClientInternal), as Tag_Creator's menus use them.
<Collection("DralaLio forms")>
Public Class OpcDialogTests

    Private Const StandIn As String = "Fenvovo.OpcDaStandIn.1"

    ' The UI thread's message loop for the OPC callbacks: DaServerMgt posts them to the context
    ' of the thread that connected, and Pump runs them here, on the test's thread.
    Private Class PostQueue
        Inherits SynchronizationContext
        Public ReadOnly Posted As New ConcurrentQueue(Of Action)
        Public Overrides Sub Post(ByVal d As SendOrPostCallback, ByVal state As Object)
            Posted.Enqueue(Sub() d(state))
        End Sub
    End Class

    Private ReadOnly ui As New PostQueue

    ' Runs a step that connects a server with the UI context installed.
    Private Sub Connecting(ByVal stepThatConnects As Action)
        Dim previous As SynchronizationContext = SynchronizationContext.Current
        SynchronizationContext.SetSynchronizationContext(ui)
        Try
            stepThatConnects()
        Finally
            SynchronizationContext.SetSynchronizationContext(previous)
        End Try
    End Sub

    Private Sub Pump(ByVal done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(5)
        Do
            Dim posted As Action = Nothing
            While ui.Posted.TryDequeue(posted)
                posted()
            End While
            Application.DoEvents()
            If done() OrElse Now > until Then Exit Do
            Thread.Sleep(10)
        Loop
    End Sub

    Private closer As Windows.Forms.Timer
    Private ReadOnly boxes As New List(Of String)

    ' From now on the message boxes the program shows are closed and their texts kept in boxes
    ' (a box nobody answers would hold the test).
    Private Sub CloseMessageBoxes()
        closer = New Windows.Forms.Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        If f.GetType().Name = "MessageBoxForm" Then
                                            Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                            boxes.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                                            f.Close()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        closer.Start()
    End Sub

    ' After each test: boxes no longer closed, every server disconnected.
    Private Sub Finish()
        closer.Dispose()
        Forms.Tag_Creator.DisconnectAllServers()
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal parent As Control) As T
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then Return DirectCast(c, T)
            Dim inner As T = Find(Of T)(c)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    Private Shared Function FindNode(ByVal nodes As TreeNodeCollection, ByVal text As String) As TreeNode
        For Each n As TreeNode In nodes
            If n.Text = text Then Return n
            Dim inner As TreeNode = FindNode(n.Nodes, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ' NewServerForm: pick the stand-in under the local machine and press OK.
    Private Function AddServer() As OPCServer
        CloseMessageBoxes()
        Forms.Tag_Creator.DisconnectAllServers()
        Dim f As New NewServerForm
        f.Show()
        Dim tree As TreeView = Find(Of TreeView)(f.ServerBrowser)
        tree.Nodes(0).Expand()
        Pump(Function() FindNode(tree.Nodes(0).Nodes, StandIn) IsNot Nothing)
        tree.SelectedNode = FindNode(tree.Nodes(0).Nodes, StandIn)
        Application.DoEvents()
        Assert.True(f.OK_Button.Enabled)
        Connecting(Sub() f.OK_Button.PerformClick())
        Assert.Equal(DialogResult.OK, f.DialogResult)
        Return selServer
    End Function

    ' NewSubscriptionForm on the selected server node.
    Private Shared Function AddSubscription(ByVal name As String, ByVal rate As String) As OPCSubscription
        Dim f As New NewSubscriptionForm
        f.Show()
        f.tbName.Text = name
        f.tbUpdateRate.Text = rate
        f.tbDeadband.Text = "0"
        f.cbActive.Checked = True
        f.Button1.PerformClick()
        Assert.Equal(DialogResult.OK, f.DialogResult)
        Return selSubscription
    End Function

    ' NewItemForm: browse the branch and add all the items its list shows.
    Private Sub AddBrowsedItems(ByVal branch As String)
        Dim f As New NewItemForm
        f.Show()
        Try
            Dim tree As TreeView = Find(Of TreeView)(f.ItemBrowser)
            tree.Nodes(tree.Nodes.Count - 1).Expand()
            Pump(Function() FindNode(tree.Nodes, branch) IsNot Nothing)
            tree.SelectedNode = FindNode(tree.Nodes, branch)
            Application.DoEvents()
            Dim list As ListView = Nothing
            Pump(Function()
                     list = Find(Of ListView)(f.ItemBrowser)
                     Return list IsNot Nothing AndAlso list.Items.Count > 0
                 End Function)
            For Each item As ListViewItem In list.Items
                item.Selected = True
            Next
            Pump(Function() f.btnAddItems.Enabled)
            f.btnAddItems.PerformClick()
        Finally
            f.Close()
        End Try
    End Sub

    Private Shared Function ItemRow(ByVal itemID As String) As ListViewItem
        For Each li As ListViewItem In Forms.Tag_Creator.ItemView.Items
            If li.Text = itemID Then Return li
        Next
        Return Nothing
    End Function

    ' As the user selects in the item list of the shown editor (selection needs the list's handle).
    Private Shared Sub SelectOnly(ByVal itemID As String)
        Assert.NotEqual(IntPtr.Zero, Forms.Tag_Creator.ItemView.Handle)
        For Each li As ListViewItem In Forms.Tag_Creator.ItemView.Items
            li.Selected = (li.Text = itemID)
        Next
    End Sub

    <Fact>
    Public Sub NewServerFormConnectsTheChosenServerAndShowsItInTheTree()
        Dim server As OPCServer = AddServer()
        Try
            Assert.Equal(StandIn, server.ProgID)
            Assert.True(server.daServerMgt.IsConnected)
            Assert.Same(server, opcServerTable(server.ClientHandle))
            Dim node As TreeNode = Forms.Tag_Creator.ServerView.Nodes(0)
            Assert.Equal(StandIn & "'" & server.URL, node.Text)
            Assert.Same(server, node.Tag)
        Finally
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub NewSubscriptionFormAddsItUnderTheServerAndRefusesADuplicateName()
        AddServer()
        Try
            Dim s As OPCSubscription = AddSubscription("Group1", "250")
            Assert.Equal({"Group1", "250"}, {s.Name, CStr(s.UpdateRate)})
            Assert.Same(s, Forms.Tag_Creator.ServerView.Nodes(0).Nodes(0).Tag)
            ' The same name again under the same server: marked, nothing added.
            Forms.Tag_Creator.ServerView.SelectedNode = Forms.Tag_Creator.ServerView.Nodes(0)
            Dim f As New NewSubscriptionForm
            f.Show()
            f.tbName.Text = "Group1"
            f.Button1.PerformClick()
            Assert.Equal(Drawing.Color.Salmon, f.tbName.BackColor)
            Assert.Equal(1, Forms.Tag_Creator.ServerView.Nodes(0).Nodes.Count)
            f.Close()
        Finally
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub NewItemFormAddsTheBrowsedItems()
        AddServer()
        Try
            Dim s As OPCSubscription = AddSubscription("Group1", "100")
            AddBrowsedItems("Simulation")
            Assert.Equal(7, s.GetItemCount())
            Assert.Equal(7, Forms.Tag_Creator.ItemView.Items.Count)
            Assert.Equal("Short", ItemRow("Simulation.Int16").SubItems(1).Text)
        Finally
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub WrittenValueShowsInTheItemViewWhileUpdatesAreActive()
        AddServer()
        Try
            AddSubscription("Group1", "50")
            AddBrowsedItems("Simulation")
            Forms.Tag_Creator.ServerActivate.PerformClick()
            Dim written As String = CStr(1000 + Environment.TickCount Mod 1000)
            Assert.True(selServer.WriteItem(ItemRow("Simulation.Int32").Tag, written))
            Pump(Function() ItemRow("Simulation.Int32").SubItems(2).Text = written)
            Assert.Equal(written, ItemRow("Simulation.Int32").SubItems(2).Text)
            Assert.Equal("OPC_QUALITY_GOOD", ItemRow("Simulation.Int32").SubItems(3).Text)
        Finally
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub WriteItemFormWritesAScalarAndAnArray()
        AddServer()
        Try
            AddSubscription("Group1", "50")
            AddBrowsedItems("Simulation")
            Dim arrayItem As OPCItem = ItemRow("Simulation.Int16Array").Tag
            Pump(Function() IsArray(arrayItem.Value))
            Assert.True(IsArray(arrayItem.Value))
            Dim written As Short = CShort(100 + Environment.TickCount Mod 1000)
            For Each t In {Tuple.Create("Simulation.Int16", CStr(written)), Tuple.Create("Simulation.Int16Array", "1,2," & written & ",4")}
                SelectOnly(t.Item1)
                Dim f As New WriteItemForm
                f.Show()
                Assert.Equal(t.Item1, f.tbItemID.Text)
                f.tbNumericStringValue.Text = t.Item2
                f.btnApply.PerformClick()
                f.Close()
            Next
            Dim scalar As OPCItem = ItemRow("Simulation.Int16").Tag
            Pump(Function() Equals(scalar.Value, written) AndAlso CType(arrayItem.Value, Short())(2) = written)
            Assert.Equal(written, scalar.Value)
            Assert.Equal(New Short() {1, 2, written, 4}, arrayItem.Value)
        Finally
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub ConnectReportsAServerThatDoesNotAnswer()
        CloseMessageBoxes()
        Try
            Dim server As New OPCServer("opcda://localhost/Fenvovo.Missing.1/{00000000-0000-0000-0000-000000000001}", "Fenvovo.Missing.1", 0)
            Assert.False(server.Connect())
            Assert.False(server.daServerMgt.IsConnected)
            Assert.Single(boxes)
            Assert.StartsWith("Handled Connect OPC exception", boxes(0))
        Finally
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub EditSubscriptionPropertiesFormRenamesItAndKeepsTheRateTheServerRevised()
        AddServer()
        Try
            AddSubscription("Group1", "100")
            Dim f As New NewItemForm
            f.Show()
            f.tbItemID.Text = "Simulation.Double"
            f.cbDatatype.SelectedItem = "Double"
            f.btnAddItem.PerformClick()
            f.Close()
            Assert.Equal("Double", ItemRow("Simulation.Double").SubItems(1).Text)
            Dim edit As New EditSubscriptionPropertiesForm
            edit.Show()
            Assert.Equal("100", edit.tbUpdateRate.Text)
            edit.tbName.Text = "Fast"
            edit.tbUpdateRate.Text = "5"
            edit.btnOK.PerformClick()
            Assert.Equal("Fast", Forms.Tag_Creator.ServerView.Nodes(0).Nodes(0).Text)
            ' The stand-in serves no rate below 10 ms.
            Assert.Equal(10, selSubscription.UpdateRate)
        Finally
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub ItemPropertiesFormShowsTheServersPropertiesOfTheItem()
        AddServer()
        Try
            AddSubscription("Group1", "100")
            AddBrowsedItems("Simulation")
            Dim item As OPCItem = ItemRow("Simulation.Int32").Tag
            Dim written As String = CStr(2000 + Environment.TickCount Mod 1000)
            Assert.True(selServer.WriteItem(item, written))
            ' As the item list's Properties menu does.
            Dim props() As Fenvovo.ClientAce.OpcDaClient.ItemProperties = Nothing
            Assert.True(selServer.GetItemProperties(item, props))
            Dim f As New ItemPropertiesForm
            f.itemID = item.ItemIdentifier.ItemName
            f.datatype = DotNetTypeToString(item.ItemIdentifier.DataType)
            f.itemProperties = props
            f.Show()
            Assert.Equal({"Simulation.Int32", "Long"}, {f.tbItemID.Text, f.tbDatatype.Text})
            Dim value As ListViewItem = f.lvProperties.Items.Cast(Of ListViewItem).First(Function(r) r.Text = "2")
            Assert.Equal(written, value.SubItems(2).Text)
            f.Close()
        Finally
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub DeleteMenusRemoveItemsThenTheSubscriptionThenDisconnectTheServer()
        Dim server As OPCServer = AddServer()
        Try
            Dim tc As Tag_Creator = Forms.Tag_Creator
            Dim s As OPCSubscription = AddSubscription("Group1", "100")
            AddBrowsedItems("Simulation")
            SelectOnly("Simulation.Int16")
            tc.menuItemView_Delete.PerformClick()
            Assert.Equal(6, s.GetItemCount())
            Assert.Null(ItemRow("Simulation.Int16"))
            selNode = tc.ServerView.Nodes(0).Nodes(0)
            tc.menuServerView_Delete.PerformClick()
            Assert.Equal(0, tc.ServerView.Nodes(0).Nodes.Count)
            Assert.Equal(0, server.GetItemCount())
            selNode = tc.ServerView.Nodes(0)
            selServer = server
            tc.menuServerView_Delete.PerformClick()
            Assert.False(server.daServerMgt.IsConnected)
            Assert.Equal(0, opcServerTable.Count)
            Assert.Equal(0, tc.ServerView.Nodes.Count)
        Finally
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub RuntimeTagFollowsItsOpcItem()
        Dim tc As Tag_Creator = Forms.Tag_Creator
        CloseMessageBoxes()
        tc.DisconnectAllServers()
        tc.DataGridView1.Rows.Clear()
        tc.DataGridView1.Rows.Add("OPC / Group1/100/0", "Tag_1", "Signed int32", "0", "Not Historical", "", "", "")
        tc.tag_say()
        tc.OPC_TO_WIN_Grid.Rows.Clear()
        tc.OPC_TO_WIN_Grid.Rows.Add(StandIn & "'" & Fenvovo.ClientAce.OpcDaClientInternal.StandInServer.Url, "Group1/100/0", "Simulation.Int32", "Tag_1", "Signed int32", "0")
        Forms.AnaSayfa.RuntimeAcik = True
        Try
            Connecting(Sub() tc.All_opc_connect())
            Dim written As String = CStr(3000 + Environment.TickCount Mod 1000)
            ' As the runtime writes a tag to its item (Tag_Creator.opc_value_yaz).
            Assert.True(tc.OpcWriteServer(0).WriteItem(tc.OpcWriteItem(0), written))
            Pump(Function() CStr(tc.DataGridView1.Rows(0).Cells(3).Value) = written)
            Assert.Equal(written, CStr(tc.DataGridView1.Rows(0).Cells(3).Value))
            Assert.Equal(written, CStr(tc.TagTableTagValue(0)))
        Finally
            Forms.AnaSayfa.RuntimeAcik = False
            Finish()
            tc.OPC_TO_WIN_Grid.Rows.Clear()
        End Try
    End Sub

    ' The reconnect puts no item into another subscription or server: not the row with an empty
    ' subscription key, nor the row of a server that fails to connect.
    <Fact>
    Public Sub ReconnectAddsRowsWithoutTheirOwnSubscriptionOrServerNowhere()
        Dim tc As Tag_Creator = Forms.Tag_Creator
        CloseMessageBoxes()
        tc.OPC_TO_WIN_Grid.Rows.Clear()
        Dim own As String = StandIn & "'" & Fenvovo.ClientAce.OpcDaClientInternal.StandInServer.Url
        tc.OPC_TO_WIN_Grid.Rows.Add(own, "Group1/100/0", "Simulation.Int32", "Tag_1", "Signed int32", "0")
        tc.OPC_TO_WIN_Grid.Rows.Add(own, "", "Simulation.Int16", "Tag_2", "Signed int16", "0")
        tc.OPC_TO_WIN_Grid.Rows.Add("Fenvovo.Missing.1'opcda://localhost/Fenvovo.Missing.1/{00000000-0000-0000-0000-000000000001}", "Group2/100/0", "Simulation.Int16", "Tag_3", "Signed int16", "0")
        Try
            Connecting(Sub() tc.All_opc_connect())
            Assert.Equal(1, tc.OpcWriteServer(0).GetItemCount())
            Assert.Null(tc.OpcWriteServer(2))
            Assert.Contains("Failed to connect to server:Fenvovo.Missing.1", boxes)
        Finally
            Finish()
            tc.OPC_TO_WIN_Grid.Rows.Clear()
        End Try
    End Sub

    ' "Add tag in DralaLio" on the given items of the stand-in's Group1/100/0, the OPC tab's grid
    ' holding the given rows (server, subscription key, item) first; returns the grid's rows then
    ' as server, key, item and type. The other servers' rows need no connection.
    Private Function AddAsTags(ByVal itemIDs As String(), ByVal ParamArray rows()() As String) As String()()
        Dim tc As Tag_Creator = Forms.Tag_Creator
        AddServer()
        AddSubscription("Group1", "100")
        AddBrowsedItems("Simulation")
        tc.OPC_TO_WIN_Grid.Rows.Clear()
        For Each r As String() In rows
            tc.OPC_TO_WIN_Grid.Rows.Add(r(0), r(1), r(2), "Tag_" & (tc.OPC_TO_WIN_Grid.RowCount + 1), "Boolean", "0")
        Next
        SelectOnly(itemIDs(0))
        For Each li As ListViewItem In tc.ItemView.Items
            If itemIDs.Contains(li.Text) Then li.Selected = True
        Next
        tc.AddTagInDralaLio.PerformClick()
        Return tc.OPC_TO_WIN_Grid.Rows.Cast(Of DataGridViewRow).Select(Function(g) New String() {CStr(g.Cells(0).Value), CStr(g.Cells(1).Value), CStr(g.Cells(2).Value), CStr(g.Cells(4).Value)}).ToArray()
    End Function

    ' Int32 is listed already, below another server's row: its own row gets the item's type, and
    ' the other server's row keeps its own; so too after Int16, added in the same pass, has gone in
    ' before it.
    <Fact>
    Public Sub AddingAListedItemAgainRefreshesItsOwnRowOnly()
        Try
            Dim own As String = StandIn & "'" & Fenvovo.ClientAce.OpcDaClientInternal.StandInServer.Url
            Dim rows = AddAsTags({"Simulation.Int16", "Simulation.Int32"}, {"Other.Server.1'opcda://other", "Group1/100/0", "Other.Item"}, {own, "Group1/100/0", "Simulation.Int32"})
            Assert.Equal({"Other.Server.1'opcda://other", "Group1/100/0", "Other.Item", "Boolean"}, rows(0))
            Assert.Equal({own, "Group1/100/0", "Simulation.Int16", "Signed int16"}, rows(1))
            Assert.Equal({own, "Group1/100/0", "Simulation.Int32", "Signed int32"}, rows(2))
            Assert.Equal(3, rows.Length)
        Finally
            Finish()
            Forms.Tag_Creator.OPC_TO_WIN_Grid.Rows.Clear()
        End Try
    End Sub

    ' Only another server, last in the grid, has a row with the item's subscription key: the new
    ' row goes before this server's rows, not to the top, so they stay together for the reconnect.
    <Fact>
    Public Sub ANewTagRowJoinsItsServersRowsWhenOnlyTheLastServerHasItsKey()
        Try
            Dim own As String = StandIn & "'" & Fenvovo.ClientAce.OpcDaClientInternal.StandInServer.Url
            Dim rows = AddAsTags({"Simulation.Int32"}, {"Other.A.1'opcda://a", "Fast/50/0", "A.Item"}, {own, "Group2/100/0", "Simulation.Int16"}, {"Other.B.1'opcda://b", "Group1/100/0", "B.Item"})
            Assert.Equal({"Other.A.1'opcda://a", own, own, "Other.B.1'opcda://b"}, rows.Select(Function(r) r(0)).ToArray())
            Assert.Equal({own, "Group1/100/0", "Simulation.Int32", "Signed int32"}, rows(1))
        Finally
            Finish()
            Forms.Tag_Creator.OPC_TO_WIN_Grid.Rows.Clear()
        End Try
    End Sub

    ' New Server by a user without administrator rights: Yes to a shortcut as administrator, Yes to
    ' save the project, then its Save As cancelled. The project stays unsaved and open; no shortcut
    ' is offered, whose making ends the process.
    <Fact>
    Public Sub NewServerWithoutAdministratorGoesNoFurtherWhenTheSaveIsCancelled()
        Dim ana = Forms.AnaSayfa
        Dim principal As Security.Principal.IPrincipal = Threading.Thread.CurrentPrincipal
        Threading.Thread.CurrentPrincipal = New Security.Principal.GenericPrincipal(New Security.Principal.GenericIdentity("operator"), New String() {})
        ana.kayıt_profil = False
        ana.new_()
        ana.kayıt_profil = True
        Forms.CreateShortcutDialog.ShortCutPath = ""
        Dim seen As New List(Of String)
        Using SaveCancellingAnswerer(seen, "Do you want")
            Forms.Tag_Creator.menuServerView_NewServer.PerformClick()
        End Using
        Threading.Thread.CurrentPrincipal = principal
        Assert.Equal({"Do you want to create a shortcut as an Administrator?", "Do you want to save project?", "(file dialog)", "Project save failed!"}, seen.ToArray())
        Assert.True(ana.kayıt_profil)
        ana.kayıt_profil = False
    End Sub
End Class
