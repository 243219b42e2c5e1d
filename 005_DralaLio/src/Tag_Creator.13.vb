' Lets the user browse OPC servers and their subscriptions in a tree, list a node's items, and
' copy selected items into OPC_TO_WIN_Grid. Each grid row holds a server key, a subscription key
' "name/rate/deadband", an item name, a tag name, a value type and an initial value.
' All_opc_connect rebuilds connections from the grid in row order: ConnectServer sets selServer,
' CreateSubscription sets selSubscription, and CreateItem adds the run of rows sharing both keys.
' The fields selServer, selSubscription and selNode carry the current choice between mouse
' handlers, menu handlers, dialogs and the connect path. One server's rows for one subscription
' must stay adjacent, and the insert logic here places new rows next to matching ones.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.ControlChars
Imports System.Windows.Forms.ListView
Imports Fenvovo.ClientAce.OpcDaClient


Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For each selected item, finds the subscription holding it under the chosen server and
    ''' refreshes that subscription's key in the grid. It then either updates the item's existing
    ''' row (type and value) or inserts a new row beside rows with the same key for this server.
    ''' With On Error Resume Next, a failing step is skipped and the loop goes on.
    ''' </summary>
    Private Sub AddTagInDralaLio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddTagInDralaLio.Click
        On Error Resume Next

        Dim Satir_no, Satir_no1, item, Subscription_sayisi As Integer
        Dim item_sayilist, Subscription_list As ArrayList
        Dim Secili_items() As OPCItem
        Dim Secili_items_collection As SelectedListViewItemCollection
        Dim variable_type As String
        Dim Server_adı As String
        Dim selected_treenode As TreeNode

        ' A level 0 node is a server and a subscription node sits one level below, so either way
        ' selected_treenode ends up as the server node. Its text is the key matched against grid
        ' column 0.
        If ServerView.SelectedNode.Level = 0 Then
            selected_treenode = ServerView.SelectedNode
        Else
            selected_treenode = ServerView.SelectedNode.Parent
        End If

        Server_adı = selected_treenode.Text
        Secili_items_collection = ItemView.SelectedItems

        If Secili_items_collection.Count = 0 Then Exit Sub

        ReDim Secili_items(Secili_items_collection.Count - 1)
        Subscription_list = New ArrayList

        ' For each item, the first subscription that holds an equal item and is not yet in
        ' Subscription_list is recorded and has its grid rows refreshed. The GoTo then moves on to
        ' the next item. If the matching subscription is already listed, the search goes on
        ' through the remaining subscriptions.
        For item = 0 To Secili_items_collection.Count - 1
            Secili_items(item) = Secili_items_collection.Item(item).Tag
            For Each itemTreeNode As TreeNode In selected_treenode.Nodes
                Dim itemSubscription As OPCSubscription = itemTreeNode.Tag

                For Subscription_sayisi = 0 To itemSubscription.GetItemCount - 1
                    If itemSubscription.GetItems.Item(Subscription_sayisi).Equals(Secili_items(item)) Then
                        If Subscription_list.IndexOf(itemSubscription) = -1 Then
                            Subscription_list.Add(itemSubscription)
                            SubscriptionGuncelle(Server_adı, itemSubscription)
                            GoTo Subscriptions_control
                        End If
                    End If
                Next
            Next
Subscriptions_control:
        Next item

        ' item_sayilist holds item names and Winttr_Item_List holds subscription keys, one entry
        ' per grid row, so an index in either list is a grid row index. Later inserts into the
        ' grid are mirrored into both lists to keep that alignment.
        item_sayilist = New ArrayList
        Dim Winttr_Item_List As New ArrayList
        For Satir_no = 0 To OPC_TO_WIN_Grid.RowCount - 1

            ' Both lists take an entry for every row so their indices match grid rows. Rows of other
            ' servers get no item name, so an item is found only among this server's rows.
            If OPC_TO_WIN_Grid.Rows(Satir_no).Cells(0).Value = Server_adı Then item_sayilist.Add(OPC_TO_WIN_Grid.Rows(Satir_no).Cells(2).Value) Else item_sayilist.Add(Nothing)
            Winttr_Item_List.Add(OPC_TO_WIN_Grid.Rows(Satir_no).Cells(1).Value)

        Next Satir_no

        ' Collects every tag name already taken, from grid column 3 and TagTableTagName. It grows
        ' as new rows get names, so each call to tag_name_bul sees all names so far.
        Dim DralaLio_item_list_control As New ArrayList
        For Satir_no = 0 To OPC_TO_WIN_Grid.RowCount - 1
            DralaLio_item_list_control.Add(OPC_TO_WIN_Grid.Rows(Satir_no).Cells(3).Value)
        Next Satir_no

        For Satir_no = 0 To TagTableTagName.Length - 1
            DralaLio_item_list_control.Add(TagTableTagName(Satir_no))
        Next

        For item = 0 To Secili_items_collection.Count - 1
            ' value_typ_conv turns the item's .NET type name into the grid's type text. An empty
            ' result skips the item with a message.
            variable_type = value_typ_conv(Secili_items(item).ItemIdentifier.DataType.ToString)
            If variable_type = "" Then
                MsgBox("Value type is wrong.")
            Else
                ' Finds the first row of this server whose item name matches. Because the list
                ' lines up with the grid, the result is the grid row to update, or -1 when a new
                ' row is needed.
                Satir_no = item_sayilist.IndexOf(Secili_items(item).ItemIdentifier.ItemName)

                If Satir_no > -1 Then
                    OPC_TO_WIN_Grid.Rows.Item(Satir_no).Cells(4).Value = variable_type
                    ' When integer_kontrol returns False, the value cell gets the current time for
                    ' DateTime items and 0 for others. When it returns True, Ret_Sayi is written.
                    If integer_kontrol(variable_type, Secili_items(item).Value.ToString) = False Then
                        If Secili_items(item).ItemIdentifier.DataType.ToString = "DateTime" Then
                            OPC_TO_WIN_Grid.Rows.Item(Satir_no).Cells(5).Value = Now
                        Else
                            OPC_TO_WIN_Grid.Rows.Item(Satir_no).Cells(5).Value = 0
                        End If
                    Else
                        OPC_TO_WIN_Grid.Rows.Item(Satir_no).Cells(5).Value = Ret_Sayi
                    End If
                Else
                    ' The key comes from the first listed subscription holding the item, for
                    ' example "Group1/1000/0". If none holds it, the key stays "".
                    Dim Rowitemname As String = ""

                    For Subscription_sayisi = 0 To Subscription_list.Count - 1
                        For Satir_no = 0 To Subscription_list.Item(Subscription_sayisi).GetItemCount - 1
                            If Subscription_list.Item(Subscription_sayisi).GetItems(Satir_no).Equals(Secili_items(item)) Then
                                Rowitemname = Subscription_list.Item(Subscription_sayisi).name & "/" & Subscription_list.Item(Subscription_sayisi).UpdateRate & "/" & Subscription_list.Item(Subscription_sayisi).Deadband
                                GoTo collection_finished
                            End If
                        Next Satir_no
                    Next Subscription_sayisi
collection_finished:
                    ' Searches Winttr_Item_List for the key from Satir_no1 onward. A hit on this
                    ' server's row jumps to Listeye_ekle, and a hit on another server's row moves
                    ' one past it and searches again. Example: row 0 is server A and row 1 is
                    ' server B, both "G/1000/0", and server B is adding. The search finds row 0,
                    ' skips it as A, finds row 1 and inserts at 1.
                    Satir_no1 = 0
                    Do
                        Satir_no1 = Winttr_Item_List.IndexOf(Rowitemname, Satir_no1)
                        ' With no row holding the key, the key goes into the list before this
                        ' server's first row, or at index 0. The jump to Listeye_yaz skips the
                        ' second list insert.
                        If Satir_no1 = -1 Then
                            For Satir_no1 = 0 To OPC_TO_WIN_Grid.RowCount - 1
                                If OPC_TO_WIN_Grid.Rows.Item(Satir_no1).Cells(0).Value = Server_adı Then
                                    Winttr_Item_List.Insert(Satir_no1, Rowitemname)
                                    GoTo Listeye_yaz
                                End If
                            Next Satir_no1
                            Satir_no1 = 0
                            Winttr_Item_List.Insert(0, Rowitemname)
                            GoTo Listeye_yaz
                        End If
                        If OPC_TO_WIN_Grid.Rows.Item(Satir_no1).Cells(0).Value <> Server_adı Then
                            ' At the last index no later match can exist, so the search stops and
                            ' the fallback placement below runs.
                            If Satir_no1 < Winttr_Item_List.Count - 1 Then
                                Satir_no1 += 1
                            Else
                                Exit Do
                            End If
                        Else
                            GoTo Listeye_ekle
                        End If
                    Loop
                    ' Every match belonged to another server, so, as when no row has this key, the new
                    ' row goes before the first row of this server, or at the top if it has none.
                    For Satir_no1 = 0 To OPC_TO_WIN_Grid.RowCount - 1
                        If OPC_TO_WIN_Grid.Rows.Item(Satir_no1).Cells(0).Value = Server_adı Then GoTo Listeye_ekle
                    Next Satir_no1
                    Satir_no1 = 0
Listeye_ekle:
                    ' Inserting into the list at the same index as the grid row keeps
                    ' Winttr_Item_List aligned with the grid.
                    Winttr_Item_List.Insert(Satir_no1, Rowitemname)
Listeye_yaz:

                    ' Rows.Insert shifts the row at Satir_no1 and all below it down by one, so the
                    ' new row sits before the matched row, inside the group.
                    OPC_TO_WIN_Grid.Rows.Insert(Satir_no1)
                    OPC_TO_WIN_Grid.Rows.Item(Satir_no1).Cells(0).Value = Server_adı
                    OPC_TO_WIN_Grid.Rows.Item(Satir_no1).Cells(1).Value = Rowitemname
                    OPC_TO_WIN_Grid.Rows.Item(Satir_no1).Cells(2).Value = Secili_items(item).ItemIdentifier.ItemName
                    OPC_TO_WIN_Grid.Rows.Item(Satir_no1).Cells(3).Value = tag_name_bul(DralaLio_item_list_control)
                    ' Recording the new tag name here lets a later item in this loop get a
                    ' different name from tag_name_bul.
                    DralaLio_item_list_control.Add(OPC_TO_WIN_Grid.Rows.Item(Satir_no1).Cells(3).Value)
                    OPC_TO_WIN_Grid.Rows.Item(Satir_no1).Cells(4).Value = variable_type

                    ' Mirrors the grid insert so that later IndexOf lookups in this loop still
                    ' return correct grid rows.
                    item_sayilist.Insert(Satir_no1, Secili_items(item).ItemIdentifier.ItemName)
                    If integer_kontrol(variable_type, Secili_items(item).Value.ToString) = False Then
                        If Secili_items(item).ItemIdentifier.DataType.ToString = "DateTime" Then
                            OPC_TO_WIN_Grid.Rows.Item(Satir_no1).Cells(5).Value = Now
                        Else
                            OPC_TO_WIN_Grid.Rows.Item(Satir_no1).Cells(5).Value = 0
                        End If
                    Else
                        OPC_TO_WIN_Grid.Rows.Item(Satir_no1).Cells(5).Value = Ret_Sayi
                    End If
                End If
            End If
        Next item

    End Sub

    ''' <summary>
    ''' Finds the first row of Server whose key starts with the subscription name. It rewrites that
    ''' row and each following row with the same name to the current "name/rate/deadband", and stops
    ''' at the first row with another name. Example: with rows "G/500/0", "G/500/0", "H/500/0" and a
    ''' rate now of 1000, the first two become "G/1000/0". The following rows are matched by name
    ''' only, not by server, so this relies on rows staying grouped.
    ''' </summary>
    Private Sub SubscriptionGuncelle(ByVal Server As String, ByVal Subscription As OPCSubscription)
        On Error Resume Next
        Dim Satir_no1, Satir_no2 As Integer
        Dim Row_itemname() As String

        If OPC_TO_WIN_Grid.RowCount = 0 Then Exit Sub

        For Satir_no1 = 0 To OPC_TO_WIN_Grid.RowCount - 1
            If Server = OPC_TO_WIN_Grid.Rows.Item(Satir_no1).Cells(0).Value Then
                Row_itemname = Split(OPC_TO_WIN_Grid.Rows.Item(Satir_no1).Cells(1).Value, "/")
                If Row_itemname(0) = Subscription.Name Then
                    For Satir_no2 = Satir_no1 To OPC_TO_WIN_Grid.RowCount - 1
                        Row_itemname = Split(OPC_TO_WIN_Grid.Rows.Item(Satir_no2).Cells(1).Value, "/")
                        If Row_itemname(0) <> Subscription.Name Then Exit Sub
                        OPC_TO_WIN_Grid.Rows.Item(Satir_no2).Cells(1).Value = Subscription.Name & "/" & Subscription.UpdateRate & "/" & Subscription.Deadband
                    Next Satir_no2
                    Exit For
                End If
            End If
        Next Satir_no1

    End Sub

    ''' <summary>
    ''' Disconnects every server, then sizes OpcWriteItem, OpcTagNameList and OpcWriteServer to one
    ''' slot per grid row before walking the rows in order. With zero rows the ReDim to -1 gives
    ''' empty arrays and the loop does nothing.
    ''' </summary>
    Friend Sub All_opc_connect()
        On Error Resume Next

        DisconnectAllServers()
        ReDim OpcWriteItem(OPC_TO_WIN_Grid.RowCount - 1)
        ReDim OpcTagNameList(OPC_TO_WIN_Grid.RowCount - 1)
        ReDim OpcWriteServer(OPC_TO_WIN_Grid.RowCount - 1)

        Dim ServerNameList As New ArrayList
        Dim SubscriptionNameList As New ArrayList
        Dim i As Integer
        For i = 0 To OPC_TO_WIN_Grid.RowCount - 1
            If ServerNameList.IndexOf(OPC_TO_WIN_Grid.Rows.Item(i).Cells(0).Value) = -1 Then
                ServerNameList.Add(OPC_TO_WIN_Grid.Rows.Item(i).Cells(0).Value)
                ' ConnectServer runs only for a server's first row and sets selServer when it
                ' connects, or clears it when it doesn't. Subscriptions and items of the following
                ' rows attach to whatever selServer holds, so a server's rows must stay grouped.
                ConnectServer(i)
            End If
            ' The server key concatenated with the subscription key marks each server and
            ' subscription pair once. CreateItem returns the last row of the pair's run, and the
            ' For's Next steps past it. If CreateItem fails it returns i, and the later rows of
            ' that run are skipped because their pair is already listed.
            If SubscriptionNameList.IndexOf(OPC_TO_WIN_Grid.Rows.Item(i).Cells(0).Value & OPC_TO_WIN_Grid.Rows.Item(i).Cells(1).Value) = -1 Then
                SubscriptionNameList.Add(OPC_TO_WIN_Grid.Rows.Item(i).Cells(0).Value & OPC_TO_WIN_Grid.Rows.Item(i).Cells(1).Value)
                CreateSubscription(i)
                i = CreateItem(i)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Scans from index while both the subscription key and the server key equal those of row
    ''' index. It then builds one OPCItem per row of that run, adds them to selSubscription and
    ''' returns the run's last row. Example: index 3, rows 3 to 5 match and row 6 differs. The loop
    ''' exits at 6, startItem becomes 5, and an array of three items is built. Any error returns
    ''' index instead.
    ''' </summary>
    Function CreateItem(ByVal index As Integer)
        On Error GoTo ErrorHandler

        Dim Satir_no1, startItem As Integer
        Dim Secili_items() As OPCItem

        For startItem = index To OPC_TO_WIN_Grid.RowCount - 1
            If OPC_TO_WIN_Grid.Rows.Item(index).Cells(1).Value <> OPC_TO_WIN_Grid.Rows.Item(startItem).Cells(1).Value Then Exit For
            If OPC_TO_WIN_Grid.Rows.Item(index).Cells(0).Value <> OPC_TO_WIN_Grid.Rows.Item(startItem).Cells(0).Value Then Exit For
        Next startItem
        ' Whether the loop exits on a mismatch or runs to RowCount, startItem is one past the run,
        ' so subtracting one gives its last row.
        startItem = startItem - 1

        ReDim Secili_items(startItem - index)

        For Satir_no1 = index To startItem
            Secili_items(Satir_no1 - index) = New OPCItem
            Secili_items(Satir_no1 - index).ItemIdentifier.ItemName = OPC_TO_WIN_Grid.Rows.Item(Satir_no1).Cells(2).Value
            ' The grid row index serves both as the item's ClientHandle and as its slot in the
            ' three row-indexed arrays.
            Secili_items(Satir_no1 - index).ItemIdentifier.ClientHandle = Satir_no1
            ' typ_value_conv turns the grid's type text back into a type name for Type.GetType.
            Secili_items(Satir_no1 - index).ItemIdentifier.DataType = System.Type.GetType(typ_value_conv(OPC_TO_WIN_Grid.Rows.Item(Satir_no1).Cells(4).Value))
            OpcWriteItem(Satir_no1) = Secili_items(Satir_no1 - index)
            OpcTagNameList(Satir_no1) = OPC_TO_WIN_Grid.Rows.Item(Satir_no1).Cells(3).Value
            ' selServer is whatever ConnectServer left for this server's first row, which may be
            ' Nothing if the connection failed.
            OpcWriteServer(Satir_no1) = selServer
        Next Satir_no1

        ' The arrays above are filled before this call, so they keep their entries even when
        ' AddItems raises and the handler returns index.
        selSubscription.AddItems(Secili_items)
        Return startItem
ErrorHandler:
        Return index
    End Function

    ''' <summary>
    ''' Splits the row's key into name, update rate and deadband, and adds that subscription to
    ''' selServer. The strings are converted implicitly because Option Strict is Off. A part that
    ''' fails to convert leaves its variable at zero, and the call still runs.
    ''' </summary>
    Private Sub CreateSubscription(ByVal index As Integer)
        On Error Resume Next
        Dim Addgroup As String
        Dim upt As Integer
        Dim Dead As Single
        Dim sub_val() As String
        Dim Subscription As OPCSubscription

        ' A subscription name containing "/" shifts the fields. With fewer than three parts no
        ' subscription is added, and selSubscription stays empty, so CreateItem adds no items.
        selSubscription = Nothing
        sub_val = Split(OPC_TO_WIN_Grid.Rows.Item(index).Cells(1).Value, "/")
        If sub_val.Length < 3 Then Exit Sub
        Addgroup = sub_val(0)
        upt = sub_val(1)
        Dead = sub_val(2)
        Subscription = selServer.AddSubscription(Addgroup, upt, Dead, True)
        ' If AddSubscription raised, for example because selServer is Nothing, Subscription is
        ' still Nothing here, so selSubscription stays empty.
        selSubscription = Subscription
    End Sub

    ''' <summary>
    ''' Splits the server key on "'", using part 0 as the URL and part 1 as the ProgID. A key with
    ''' fewer than two parts leaves selServer Nothing. A connected server is stored in
    ''' opcServerTable under a newly generated key and becomes selServer.
    ''' </summary>
    Private Sub ConnectServer(ByVal index As Integer)
        Dim server As OPCServer
        Dim tableKey As Integer
        Dim progID As String
        Dim url As String = Nothing
        Dim str1() As String

        selServer = Nothing
        Try
            str1 = Split(OPC_TO_WIN_Grid.Rows.Item(index).Cells(0).Value, "'")
            If str1.Length < 2 Then Exit Sub
            progID = str1(1)
            url = str1(0)
            tableKey = GenerateServerTableKey()
            server = New OPCServer(progID, url, tableKey)

            If server.Connect Then
                selServer = server
                opcServerTable.Add(tableKey, server)
            Else
                MsgBox("Failed to connect to server:" & url)
            End If
        Catch ex As Exception
            MsgBox("Failed to connect to server:" & url)
        End Try
    End Sub

    ''' <summary>
    ''' Ignored while AnaSayfa.Connection_On is visible. A click on a server node clears ItemView
    ''' once, then loads every child subscription without clearing, so selSubscription ends as the
    ''' last child, or Nothing if it has none. A click on a subscription node loads only its items.
    ''' A right click then builds the menu for the node kind.
    ''' </summary>
    Private Sub ServerView_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ServerView.MouseDown
        On Error Resume Next
        Dim node As TreeNode
        Dim i As Integer
        If AnaSayfa.Connection_On.Visible = True Then Exit Sub
        node = ServerView.GetNodeAt(e.X, e.Y)

        If Not IsNothing(node) Then
            ServerView.SelectedNode = node
            selNode = node

            If node.Tag.GetType Is GetType(OPCServer) Then
                selServer = node.Tag
                selSubscription = Nothing
                ClearItemView()
                For i = 0 To ServerView.SelectedNode.Nodes.Count - 1
                    selSubscription = ServerView.SelectedNode.Nodes(i).Tag
                    LoadItemView(False)
                Next
            Else
                selServer = node.Parent.Tag
                selSubscription = node.Tag
                LoadItemView(True)
            End If
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If ServerViewMenu.MenuItems.Count > 0 Then
                ServerViewMenu.MenuItems.Clear()
            End If

            If IsNothing(node) Then
                ServerViewMenu.MenuItems.Add(menuServerView_NewServer)
            ElseIf node.Tag.GetType Is GetType(OPCServer) Then
                ServerViewMenu.MenuItems.Add(menuServerView_NewSubscription)
                ServerViewMenu.MenuItems.Add("-")
                ServerViewMenu.MenuItems.Add(menuServerView_Delete)
            Else
                ServerViewMenu.MenuItems.Add(menuServerView_NewItem)
                ServerViewMenu.MenuItems.Add("-")
                ServerViewMenu.MenuItems.Add(menuServerView_Properties)
                ServerViewMenu.MenuItems.Add("-")
                ServerViewMenu.MenuItems.Add(menuServerView_Delete)
            End If

            ' Activate or Deactivate is offered only when items are shown, chosen by the current
            ' UpdateActive flag.
            If ItemView.Items.Count > 0 Then
                If UpdateActive = False Then
                    ServerViewMenu.MenuItems.Add("-")
                    ServerViewMenu.MenuItems.Add(ServerActivate)
                Else
                    ServerViewMenu.MenuItems.Add("-")
                    ServerViewMenu.MenuItems.Add(ServerDeactivate)
                End If
            End If
            ServerViewMenu.Show(ServerView, e.Location)
        End If

        ' Runs on every mouse down, so ListViewTagName always reflects the items just loaded.
        ListViewListesiYap()
    End Sub

    ''' <summary>
    ''' Rebuilds ListViewTagName from the first column text of each row in ItemView.
    ''' </summary>
    Private Sub ListViewListesiYap()
        Dim item As Integer
        ListViewTagName.Clear()
        ListViewTagName.TrimToSize()

        For item = 0 To ItemView.Items.Count - 1
            ListViewTagName.Add(ItemView.Items(item).SubItems(0).Text)
        Next
    End Sub

    ''' <summary>
    ''' The menu appears only while a subscription is selected. Write and Properties are offered for
    ''' exactly one selected item, and the add-tag entry for one or more.
    ''' </summary>
    Private Sub ItemView_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ItemView.MouseUp
        On Error Resume Next
        Dim item As ListViewItem
        Dim selItemCount As Integer
        If AnaSayfa.Connection_On.Visible = True Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then
            item = ItemView.GetItemAt(e.X, e.Y)

            If ItemViewMenu.MenuItems.Count > 0 Then
                ItemViewMenu.MenuItems.Clear()
            End If

            If Not IsNothing(selSubscription) Then
                If IsNothing(item) Then
                    ItemViewMenu.MenuItems.Add(menuItemView_NewItem)
                    ItemViewMenu.Show(ItemView, e.Location)
                Else
                    selItemCount = ItemView.SelectedIndices.Count

                    ItemViewMenu.MenuItems.Add(menuItemView_NewItem)

                    If selItemCount = 1 Then
                        ItemViewMenu.MenuItems.Add(menuItemView_Write)
                    End If

                    ItemViewMenu.MenuItems.Add("-")
                    ItemViewMenu.MenuItems.Add(menuItemView_Delete)

                    If selItemCount = 1 Then
                        ItemViewMenu.MenuItems.Add("-")
                        ItemViewMenu.MenuItems.Add(menuItemView_Properties)
                    End If

                    If selItemCount > 0 Then
                        ItemViewMenu.MenuItems.Add("-")
                        ItemViewMenu.MenuItems.Add(AddTagInDralaLio)
                    End If

                    ItemViewMenu.Show(ItemView, e.Location)
                End If
            End If
        End If
    End Sub

    Private Sub menuServerView_NewServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuServerView_NewServer.Click
        Dim frm As NewServerForm
        ' Without administrator rights the user is offered a restart: the project may be saved
        ' first, a shortcut is created with its checkbox forced on, and the shortcut is started
        ' elevated before this process exits.
        If My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator) Then
            'Application is running with administrative rights
            On Error Resume Next
            frm = New NewServerForm
            frm.ShowDialog()
        Else
            Dim answer As System.Windows.Forms.DialogResult = MessageBox.Show("Do you want to create a shortcut as an Administrator?", _
                                                "Administrator mode is required for Opc.", _
                                                MessageBoxButtons.YesNo)

            If answer = System.Windows.Forms.DialogResult.Yes Then

                answer = MessageBox.Show("Do you want to save project?", _
                                                 "", _
                                                 MessageBoxButtons.YesNo)
                If answer = System.Windows.Forms.DialogResult.Yes Then
                    AnaSayfa.ToolStripButton3.PerformClick()
                    ' A save that failed or was cancelled keeps this process and its unsaved project.
                    If AnaSayfa.kayıt_profil = True Then Exit Sub

                    MeCloseFlag = True

                    ' Disabling the checkbox after checking it keeps the user from turning that
                    ' option off in the shortcut dialog.
                    CreateShortcutDialog.CheckBox2.Enabled = False
                    CreateShortcutDialog.CheckBox2.Checked = True

                    AnaSayfa.CreateShortcut.PerformClick()

                    MeCloseFlag = False

                    ' An empty path means no shortcut was made, so the process stays running and
                    ' nothing is started.
                    If CreateShortcutDialog.ShortCutPath = "" Then MsgBox("Shortcut not created!") : Exit Sub

                    ' Quoting the path with Chr(34) keeps a path containing spaces as one file
                    ' name, and the "runas" verb asks Windows to start it elevated.
                    Dim p As New System.Diagnostics.ProcessStartInfo(Chr(34) & CreateShortcutDialog.ShortCutPath & Chr(34))
                    p.Verb = "runas"
                    System.Diagnostics.Process.Start(p)
                    ' Exit without asking user
                    MeCloseFlag = True
                    Environment.Exit(0)
                End If
            End If
        End If

    End Sub

    Private Sub menuServerView_NewSubscription_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuServerView_NewSubscription.Click
        On Error Resume Next
        Dim frm As NewSubscriptionForm
        frm = New NewSubscriptionForm
        frm.ShowDialog()
    End Sub

    Private Sub menuServerView_NewItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuServerView_NewItem.Click
        On Error Resume Next
        Dim frm As NewItemForm
        frm = New NewItemForm
        frm.ShowDialog()
    End Sub

    Private Sub menuServerView_Properties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuServerView_Properties.Click
        On Error Resume Next
        Dim frm As EditSubscriptionPropertiesForm
        If selNode.Tag.GetType Is GetType(OPCSubscription) Then
            frm = New EditSubscriptionPropertiesForm
            frm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Deleting a server disconnects it and removes it from opcServerTable by its ClientHandle,
    ''' while deleting a subscription removes it from selServer. Either way the deleted item count
    ''' is subtracted through UpdateItemCount, the tree node goes, and UpdateActive is reset.
    ''' </summary>
    Private Sub menuServerView_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuServerView_Delete.Click
        On Error Resume Next

        Dim Item_delete_count As Integer = 0

        If selNode.Tag.GetType Is GetType(OPCServer) Then
            Item_delete_count = selServer.GetItemCount
            selServer.Disconnect()
            Dim key As Integer = selServer.ClientHandle
            opcServerTable.Remove(key)
        Else
            Item_delete_count = selSubscription.GetItemCount()
            selServer.RemoveSubscription(selSubscription)
        End If

        UpdateItemCount(-Item_delete_count)
        RemoveSelectedSeverViewNode()
        UpdateActive = False
    End Sub

    Private Sub menuItemView_NewItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemView_NewItem.Click
        On Error Resume Next
        Dim frm As NewItemForm
        frm = New NewItemForm
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reads the selected items through selServer.ReadItems and shows a message when the request
    ''' returns False. Nothing happens when no item is selected.
    ''' </summary>
    Private Sub menuItemView_Read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim ItemCount As Integer
        Dim selItemCount As Integer
        Dim selItems() As OPCItem
        Dim selItemsCollection As SelectedListViewItemCollection

        selItemsCollection = ItemView.SelectedItems
        selItemCount = selItemsCollection.Count

        If selItemCount > 0 Then
            ReDim selItems(selItemCount - 1)
            For ItemCount = 0 To selItemCount - 1
                selItems(ItemCount) = selItemsCollection.Item(ItemCount).Tag
            Next

            If Not selServer.ReadItems(selItems) Then
                MsgBox("Read request failed")
            End If
        End If
    End Sub

    Private Sub menuItemView_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemView_Write.Click
        On Error Resume Next
        Dim frm As WriteItemForm
        If ItemView.SelectedIndices.Count > 1 Then
            MsgBox("Please select a single item to write to")
        Else
            frm = New WriteItemForm
            frm.ShowDialog()
        End If
    End Sub

    Private Sub menuItemView_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemView_Delete.Click
        On Error Resume Next
        Dim i As Integer
        Dim itemCount As Object
        Dim selItems As SelectedListViewItemCollection
        Dim itemArray() As OPCItem

        selItems = ItemView.SelectedItems
        ' With nothing selected itemCount is -1, so the ReDim gives an empty array and the copy
        ' loop does not run.
        itemCount = selItems.Count - 1
        ReDim itemArray(itemCount)
        For i = 0 To itemCount
            itemArray(i) = selItems(i).Tag
        Next
        selSubscription.RemoveItems(itemArray)
        RemoveSelectedItems()

        ' The tag name list is rebuilt because the deleted rows are gone from ItemView.
        ListViewListesiYap()
    End Sub

    Private Sub menuItemView_Properties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemView_Properties.Click
        On Error Resume Next

        ' Only the first selected item is used. GetItemProperties fills itemPropertyList through
        ' its ByRef argument, and the form is shown only when that call returns True.
        If ItemView.SelectedIndices.Count > 1 Then
            MsgBox("Please select a single item to get properties for.")
            Exit Sub
        End If
        Dim item As OPCItem
        Dim itemPropertyList() As ItemProperties = Nothing
        Dim selItems As SelectedListViewItemCollection
        selItems = ItemView.SelectedItems
        item = selItems(0).Tag
        If selServer.GetItemProperties(item, itemPropertyList) Then
            Dim frm As ItemPropertiesForm
            frm = New ItemPropertiesForm
            frm.itemID = item.ItemIdentifier.ItemName
            frm.datatype = DotNetTypeToString(item.ItemIdentifier.DataType)
            frm.itemProperties = itemPropertyList
            frm.ShowDialog()
        Else
            MsgBox("Failed to get item properties")
        End If
    End Sub

    Private Sub ClearItemView()
        ' ClearItemView: Empties the Item view and removes all items
        ItemView.Items.Clear()
    End Sub

    Private Sub LoadItemView(ByVal clear As Boolean)
        On Error Resume Next
        ' LoadItemView loads the items into the listview from the subscription object.
        ' If the clear parameter is False, the listview isn't cleared first
        ' This feature allows more than one subscriptions items to be displayed in the listview
        ' whilst at the same time having seperate subscription objects.
        If IsNothing(selSubscription) Then Exit Sub
        Dim items As Hashtable
        Dim item As OPCItem
        Dim key As Integer

        If clear Then ClearItemView()
        ' Items come from the subscription's Hashtable, so their order in the list view follows
        ' the table's key order, not the order they were added.
        items = selSubscription.GetItems
        For Each key In items.Keys
            item = items(key)
            AddItem(item, False)
        Next
    End Sub

    ''' <summary>
    ''' The node text, ProgID and URL joined by "'", is the server key later stored in grid column
    ''' 0. Setting selServer and selNode here makes a following AddSubscription attach under this
    ''' node.
    ''' </summary>
    Public Sub AddServer(ByRef server As OPCServer)
        On Error Resume Next
        Dim newnode As TreeNode
        newnode = New TreeNode
        newnode.Text = server.ProgID & "'" & server.URL
        newnode.Tag = server
        ServerView.Nodes.Add(newnode)
        ServerView.SelectedNode = newnode

        selServer = server
        selNode = newnode
    End Sub

    ''' <summary>
    ''' Adds the new node under selNode and then makes the new node selNode, so a second call
    ''' without reselecting would nest under this subscription node.
    ''' </summary>
    Public Sub AddSubscription(ByRef subscription As OPCSubscription)
        On Error Resume Next
        Dim newnode As TreeNode
        newnode = New TreeNode
        newnode.Text = subscription.Name
        newnode.Tag = subscription
        selNode.Nodes.Add(newnode)
        ServerView.SelectedNode = newnode

        selSubscription = subscription
        selNode = newnode
    End Sub
End Class
