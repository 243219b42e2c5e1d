' Wraps one OPC DA server connection and its subscriptions. OPCServer owns the DaServerMgt
' instance and hands the same instance to each OPCSubscription it creates, so connecting,
' subscribing, reading and writing all go through one connection. A subscription is only
' registered with the server on its first AddItems call; before that it just holds local settings.
' Value changes come back through the DataChanged handler, which stores them on the OPCItem and
' pushes them into the Tag_Creator grids and lists, depending on the AnaSayfa flags. Connect must
' succeed before items are added, and failures are reported through message boxes and False or -1
' results rather than exceptions.
Imports Fenvovo.ClientAce.OpcDaClient
Public Class OPCServer
    Private tUrl As String
    Private tProgID As String
    Private tClientHandle As Integer
    ''' <summary>
    ''' WithEvents is what lets the Handles clauses further down receive this manager's DataChanged,
    ''' ReadCompleted, WriteCompleted and ServerStateChanged events.
    ''' </summary>
    Public WithEvents daServerMgt As DaServerMgt
    ''' <summary>
    ''' Maps the integer keys from GenerateSubscriptionTableKey to OPCSubscription objects; each key
    ''' also serves as that subscription's client handle.
    ''' </summary>
    Private opcSubscriptionTable As Hashtable

    ''' <summary>
    ''' Builds the manager but does not connect; call Connect before adding subscriptions or
    ''' reading. Connect uses url, while progID is only stored for the property.
    ''' </summary>
    Public Sub New(ByVal url As String, ByVal progID As String, ByVal clientHandle As Integer)
        daServerMgt = New DaServerMgt()
        opcSubscriptionTable = New Hashtable

        tUrl = url
        tProgID = progID
        tClientHandle = clientHandle
    End Sub

    Public ReadOnly Property URL() As String
        Get
            URL = tUrl
        End Get
    End Property

    Public ReadOnly Property ProgID() As String
        Get
            ProgID = tProgID
        End Get
    End Property

    Public ReadOnly Property ClientHandle() As Integer
        Get
            ClientHandle = tClientHandle
        End Get
    End Property

    ''' <summary>
    ''' Disconnects first, so calling it again tears down the old session instead of leaving it
    ''' open. Returns True only when the library clears connectFailed and nothing throws.
    ''' </summary>
    Public Function Connect() As Boolean
        Disconnect()

        ' Starts as failure so that any path that does not clear it, including an exception,
        ' reports False.
        Dim connectFailed As Boolean = True

        Dim info As New ConnectInfo()
        info.LocalID = "en"
        info.KeepAliveTime = 1000
        ' Retry after a lost connection is on, but the first attempt is not retried, so an
        ' unreachable server shows up here as a False result.
        info.RetryAfterConnectionError = True
        info.RetryInitialConnection = False

        Try
            daServerMgt.Connect(tUrl, tClientHandle, info, connectFailed)
        Catch opcExcept As OPCException
            MsgBox("Handled Connect OPC exception. Code: " _
                            & opcExcept.ResultID.Code & " Reason: " _
                            & opcExcept.Message & " from " & tUrl.ToString())
            connectFailed = True
        Catch e As Exception
            MsgBox("Handled Connect exception. Reason: " & e.Message)
            connectFailed = True
        End Try

        ' The flag is negated because callers test for success.
        Return Not connectFailed
    End Function

    ''' <summary>
    ''' The IsConnected check makes this a no-op on a manager that never connected, which is the
    ''' case on the first Connect call. Errors are shown and not rethrown.
    ''' </summary>
    Public Sub Disconnect()
        Try
            If daServerMgt.IsConnected Then
                daServerMgt.Disconnect()
            End If
        Catch opcExcept As OPCException
            MsgBox("Handled Disconnect OPC exception. Code: " _
                            & opcExcept.ResultID.Code & " Reason: " _
                            & opcExcept.Message)
        Catch e As Exception
            MsgBox("Handled Disconnect exception. Reason: " & e.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the subscription locally only; no server call happens until its first AddItems. The
    ''' generated number is both the table key and the client handle, so RemoveSubscription can find
    ''' the entry again through ClientHandle.
    ''' </summary>
    Public Function AddSubscription(ByVal name As String, ByVal updateRate As Integer, ByVal deadband As Single, ByVal active As Boolean) As OPCSubscription
        ' Generate a valid opcSubscriptionTable key for this subscription
        Dim key As Integer
        ' Takes the lowest unused key, so keys freed by RemoveSubscription are reused. For
        ' example, with keys {0, 2} the new handle is 1.
        Dim handle As Integer = GenerateSubscriptionTableKey()
        key = handle

        ' Create the new subscription
        Dim newSubscription As OPCSubscription
        newSubscription = New OPCSubscription(handle, daServerMgt)

        ' Configure it with user-supplied information
        newSubscription.Name = name
        newSubscription.UpdateRate = updateRate
        newSubscription.Deadband = deadband
        newSubscription.IsActive = active

        ' Add the new subscription to the hashtable using the returned key
        opcSubscriptionTable.Add(key, newSubscription)

        Return newSubscription
    End Function
    ''' <summary>
    ''' Does nothing for Nothing. The subscription is cancelled on the server before it leaves the
    ''' table; removal uses ClientHandle because it equals the key chosen in AddSubscription.
    ''' </summary>
    Public Sub RemoveSubscription(ByRef subscription As OPCSubscription)
        ' Only if we have an object
        If Not IsNothing(subscription) Then
            ' Cancel out of the subscription
            subscription.Cancel()

            ' Actually remove the subscription from the table
            Dim key As Integer = subscription.ClientHandle
            opcSubscriptionTable.Remove(key)
        End If
    End Sub

    ''' <summary>
    ''' Sends one asynchronous read for all items, with subscription handle 0 and transaction 0.
    ''' True means only that the request was accepted; the values themselves arrive through the
    ''' ReadCompleted event, not through this return value.
    ''' </summary>
    Public Function ReadItems(ByRef items() As OPCItem) As Boolean
        Dim readCompleted As Boolean = False

        If Not IsNothing(items) Then
            Dim upperBound As Integer = items.GetUpperBound(0)
            ' Builds an identifier array parallel to items. A zero-length items array gives
            ' upperBound -1 and an empty identifier array.
            Dim itemIdentifiers(upperBound) As ItemIdentifier
            For i As Integer = 0 To upperBound
                itemIdentifiers(i) = items(i).ItemIdentifier
            Next

            Dim subscriptionHandle As Integer = 0
            Dim transactionID As Integer = 0

            Try

                Dim result As ReturnCode = daServerMgt.ReadAsync(subscriptionHandle, transactionID, itemIdentifiers)

                ' Any result other than S_OK counts as failure, even if some items succeeded. The
                ' per-item ResultID values set by the library tell which items to report.
                If result = ReturnCode.S_OK Then
                    readCompleted = True
                Else
                    For Each identifier As ItemIdentifier In itemIdentifiers
                        If Not identifier.ResultID.Succeeded Then
                            MsgBox("Failed to read item: " & identifier.ItemName & " because: " & identifier.ResultID.Description)
                        End If
                    Next
                End If

            Catch opcExcept As OPCException
                MsgBox("Handled ReadAsync OPC exception. Code: " _
                                & opcExcept.ResultID.Code & " Reason: " _
                                & opcExcept.Message)
            Catch e As Exception
                MsgBox("Handled ReadAsyc exception. Reason: " & e.Message)
            End Try
        End If
        Return readCompleted
    End Function

    ''' <summary>
    ''' Writes one value asynchronously through single-element arrays. True means the server
    ''' accepted the request, and an exception leaves the result False.
    ''' </summary>
    Public Function WriteItem(ByRef item As OPCItem, ByVal value As Object) As Boolean
        Dim itemWritten As Boolean = False

        If Not IsNothing(item) Then
            Dim itemIdentifiers(0) As ItemIdentifier
            itemIdentifiers(0) = item.ItemIdentifier

            ' Create the ItemValue for item to be written
            Dim itemValues(0) As ItemValue
            ' The value is wrapped in an ItemValue whose index matches its identifier in
            ' itemIdentifiers.
            itemValues(0) = New Fenvovo.ClientAce.OpcDaClient.ItemValue
            itemValues(0).Value = value

            Dim serverSubscriptionHandle As Integer = 0

            Try
                Dim result As ReturnCode = daServerMgt.WriteAsync(serverSubscriptionHandle, itemIdentifiers, itemValues)

                If result = ReturnCode.S_OK Then
                    itemWritten = True
                Else
                    For Each identifier As ItemIdentifier In itemIdentifiers
                        If Not identifier.ResultID.Succeeded Then
                            MsgBox("Failed to write item: " & identifier.ItemName & " because: " & identifier.ResultID.Description)
                        End If
                    Next
                End If
            Catch opcExcept As OPCException
            Catch e As Exception
            End Try
        End If

        Return itemWritten
    End Function

    ''' <summary>
    ''' Queries one item's properties; the library fills the caller's itemProperties array through
    ''' the ByRef argument. The True result is set only on S_OK.
    ''' </summary>
    Public Function GetItemProperties(ByRef item As OPCItem, ByRef itemProperties() As ItemProperties) As Boolean
        Dim propertiesGotten As Boolean = False

        If Not IsNothing(item) Then
            ' Update our itemProperties argument so its correct
            Dim whichProperties() As Integer
            ' Both flags ask the server to return property values and diagnostic info together
            ' with the property list.
            Dim returnValues As Boolean = True
            Dim returnDiagnosticInfo As Boolean = True

            Dim itemIdentifiers(0) As ItemIdentifier
            itemIdentifiers(0) = item.ItemIdentifier

            Try
                Dim result As ReturnCode = daServerMgt.GetProperties(itemIdentifiers, whichProperties, returnValues, returnDiagnosticInfo, itemProperties)
                If result = ReturnCode.S_OK Then
                    propertiesGotten = True
                Else
                    For Each identifier As ItemIdentifier In itemIdentifiers
                        If Not identifier.ResultID.Succeeded Then
                            MsgBox("Failed to get properties for item: " & identifier.ItemName & " because: " & identifier.ResultID.Description)
                        End If
                    Next
                End If
            Catch opcExcept As OPCException
                MsgBox("Handled GetProperties OPC exception. Code: " _
                                & opcExcept.ResultID.Code & " Reason: " _
                                & opcExcept.Message)
            Catch e As Exception
                MsgBox("Handled GetProperties exception. Reason: " & e.Message)
            End Try
        End If

        Return propertiesGotten
    End Function

    ''' <summary>
    ''' Sums the item tables of every subscription, so it counts only items that subscribed
    ''' successfully and were given a table key. With no subscriptions it returns 0.
    ''' </summary>
    Public Function GetItemCount() As Integer
        Dim itemCount As Integer = 0

        Dim subscriptionKey As Integer
        Dim subscription As OPCSubscription
        For Each subscriptionKey In opcSubscriptionTable.Keys
            subscription = opcSubscriptionTable.Item(subscriptionKey)
            itemCount += subscription.GetItemCount()
        Next

        Return itemCount
    End Function

    ''' <summary>
    ''' Handles pushed value changes; one callback can carry several items. Each item's value,
    ''' quality and timestamp is first stored on its OPCItem. Then one of three paths runs: runtime
    ''' mode forwards the value to ValueRead, a visible Connection_On updates the grids, and
    ''' otherwise the list view is updated. The first unhandled error jumps to Err_1, which ends the
    ''' handler and skips the rest of the items in that callback.
    ''' </summary>
    Private Sub daServerMgt_DataChanged(ByVal clientSubscription As Integer, ByVal allQualitiesGood As Boolean, ByVal noErrors As Boolean, ByVal itemValues() As ItemValueCallback) Handles daServerMgt.DataChanged
        ' Loop through the list of updated ItemValues and update the items (columns) displayed in the list view.
        On Error GoTo Err_1
        Dim changedValue As ItemValueCallback
        For Each changedValue In itemValues
            ' The item keeps its latest value, quality and time stamp (read by WriteItemForm,
            ' AddTagInDralaLio and TagAccess). A runtime item's handle is its OPC_TO_WIN_Grid row.
            Dim latest As OPCItem = TryCast(changedValue.ClientHandle, OPCItem)
            ' When the handle is not an OPCItem, it is treated as a grid row number and the item
            ' is taken from OpcWriteItem by that number.
            If latest Is Nothing Then latest = Tag_Creator.OpcWriteItem(changedValue.ClientHandle)
            latest.Value = changedValue.Value
            latest.Quality = changedValue.Quality
            latest.Timestamp = changedValue.TimeStamp
            If AnaSayfa.RuntimeAcik = True Then
                ' Column 3 of the grid row holds the tag name, and its position in TagTableTagName
                ' is the index that ValueRead expects. A name not in the table gives -1 and is
                ' skipped.
                Dim index As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, Tag_Creator.OPC_TO_WIN_Grid.Rows(changedValue.ClientHandle).Cells(3).Value)
                If index > -1 Then Tag_Creator.ValueRead(index, changedValue.Value.ToString)
            Else
                ' In this path values are normalised and written into the grid as well as
                ' forwarded.
                If AnaSayfa.Connection_On.Visible Then
                    Dim VALUE As String = changedValue.Value.ToString
                    ' Booleans are stored as digits: the Integer 1 or 0 is converted back to the
                    ' String "1" or "0". Other values keep their ToString text.
                    If VALUE = "True" Then VALUE = 1
                    If VALUE = "False" Then VALUE = 0
                    ' Column 5 of the row named by the handle shows the current value.
                    Tag_Creator.OPC_TO_WIN_Grid.Rows(changedValue.ClientHandle).Cells(5).Value = VALUE
                    Dim index As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, Tag_Creator.OPC_TO_WIN_Grid.Rows(changedValue.ClientHandle).Cells(3).Value)
                    If index > -1 Then
                        Tag_Creator.ValueRead(index, VALUE)
                        ' Only the quality name OPC_QUALITY_GOOD clears the highlight back to
                        ' Color.Empty, the default style. Any other quality paints both the
                        ' handle's grid row and the tag-table row Salmon.
                        If changedValue.Quality.Name = "OPC_QUALITY_GOOD" Then
                            Tag_Creator.OPC_TO_WIN_Grid.Rows(changedValue.ClientHandle).DefaultCellStyle.BackColor = Color.Empty
                            Tag_Creator.DataGridView1.Rows(index).DefaultCellStyle.BackColor = Color.Empty
                        Else
                            Tag_Creator.OPC_TO_WIN_Grid.Rows(changedValue.ClientHandle).DefaultCellStyle.BackColor = Color.Salmon
                            Tag_Creator.DataGridView1.Rows(index).DefaultCellStyle.BackColor = Color.Salmon
                        End If
                    End If
                Else

                    ' Check if we're currently updating - IE. list view is active.  If so, update it.
                    If (Tag_Creator.UpdateActive) Then
                        ' From here, an error while updating this item jumps to Skip_Item, so only
                        ' the rest of that item's list-view update is skipped.
                        On Error GoTo Skip_Item

                        ' Locate the client handle in our application to determine which item to update
                        Dim item As OPCItem
                        ' A handle that is not an OPCItem raises a conversion error here, which
                        ' lands on Skip_Item.
                        item = changedValue.ClientHandle
                        If Not IsNothing(item) Then
                            ' Update the value in the list view
                            Dim itemNumber As Integer = 0
                            ' IndexOf returns -1 for a name that is no longer listed, which is
                            ' what the check below relies on.
                            itemNumber = Tag_Creator.ListViewTagName.IndexOf(item.ItemIdentifier.ItemName)

                            ' There is one more consideration.  Since we're currently unsubscribing from all items prior to deleting them from the list view
                            ' we may get a data callback on an item which is either no longer in the list view or a different item all together.
                            ' Be sure we're updating the correct item.
                            If (itemNumber > -1) Then
                                ' Sub-items 2, 3 and 4 hold value, quality text and timestamp, in
                                ' that order.
                                Tag_Creator.ItemView.Items(itemNumber).SubItems(2).Text = changedValue.Value
                                Tag_Creator.ItemView.Items(itemNumber).SubItems(3).Text = QualityIdToString(changedValue.Quality)
                                Tag_Creator.ItemView.Items(itemNumber).SubItems(4).Text = changedValue.TimeStamp.ToString()
                            End If
                        End If
' Each item that reaches this label, normally or through an error, sets the error target back to
' Err_1.
Skip_Item:
                        On Error GoTo Err_1
                    End If
                End If
            End If
        Next
        Exit Sub
' The handler ends here without a message, so errors in the callback are dropped.
Err_1:
    End Sub

    Private Sub daServerMgt_ReadCompleted(ByVal transactionHandle As Integer, ByVal allQualitiesGood As Boolean, ByVal noErrors As Boolean, ByVal itemValues() As ItemValueCallback) Handles daServerMgt.ReadCompleted
    End Sub

    Private Sub daServerMgt_WriteCompleted(ByVal transaction As Integer, ByVal noErrors As Boolean, ByVal itemResults() As ItemResultCallback) Handles daServerMgt.WriteCompleted
    End Sub

    Private Sub daServerMgt_ServerStateChanged(ByVal clientHandle As Integer, ByVal state As Fenvovo.ClientAce.OpcDaClient.ServerState) Handles daServerMgt.ServerStateChanged
    End Sub

    ''' <summary>
    ''' Returns the lowest non-negative integer not already used as a key.
    ''' </summary>
    Private Function GenerateSubscriptionTableKey() As Integer
        Dim i As Integer
        ' With n keys, at least one value in 0..n is free, so the loop always finds a key. For
        ' example, keys {0, 1, 3} give Count 3; the loop checks 0, 1 and 2 and returns 2.
        For i = 0 To opcSubscriptionTable.Count
            If Not opcSubscriptionTable.ContainsKey(i) Then Exit For
        Next

        Return i
    End Function
End Class

''' <summary>
''' Keeps one server subscription's settings and items. started records whether the server currently
''' holds a subscription that Cancel must release.
''' </summary>
Public Class OPCSubscription
    Private tName As String
    Private tUpdateRate As Integer
    Private tDeadband As Single
    Private tIsActive As Boolean = True
    Private tClientHandle As Integer
    Private tServerHandle As Integer
    Private tDaServerMgt As DaServerMgt
    Private started As Boolean
    ''' <summary>
    ''' Maps keys from GenerateItemTableKey to OPCItem objects; each item's TableKey holds its key.
    ''' </summary>
    Private opcItemTable As New Hashtable

    ''' <summary>
    ''' The manager reference is the same one the owning OPCServer uses. tServerHandle stays 0 until
    ''' the first Subscribe call fills it.
    ''' </summary>
    Public Sub New(ByVal clientHandle As Integer, ByRef daServerMgt As DaServerMgt)
        tClientHandle = clientHandle
        tDaServerMgt = daServerMgt
        tName = ""
        ' These defaults (rate 100, deadband 0, active) are the values sent with Subscribe unless
        ' they are changed before the first AddItems.
        tUpdateRate = 100
        tDeadband = 0.0F
        tIsActive = True
        tServerHandle = 0
        started = False
    End Sub

    Public Property Name() As String
        Get
            Name = tName
        End Get
        Set(ByVal value As String)
            tName = value
        End Set
    End Property

    ''' <summary>
    ''' The setters change only local fields. Once the subscription is started, only Modify sends
    ''' changes to the server.
    ''' </summary>
    Public Property UpdateRate() As Integer
        Get
            UpdateRate = tUpdateRate
        End Get
        Set(ByVal value As Integer)
            tUpdateRate = value
        End Set
    End Property

    Public Property Deadband() As Single
        Get
            Deadband = tDeadband
        End Get
        Set(ByVal Value As Single)
            tDeadband = Value
        End Set
    End Property

    Public Property IsActive() As Boolean
        Get
            IsActive = tIsActive
        End Get
        Set(ByVal value As Boolean)
            tIsActive = value
        End Set
    End Property

    Public ReadOnly Property ClientHandle() As Integer
        Get
            ClientHandle = tClientHandle
        End Get
    End Property

    Public ReadOnly Property ServerHandle() As Integer
        Get
            ServerHandle = tServerHandle
        End Get
    End Property


    ''' <summary>
    ''' Returns the live table rather than a copy, so changes the caller makes affect this
    ''' subscription.
    ''' </summary>
    Public Function GetItems() As Hashtable
        GetItems = opcItemTable
    End Function

    ''' <summary>
    ''' When the table is empty, this subscribes on the server with the current settings and
    ''' receives the server handle; otherwise it adds the items to that existing handle. Items the
    ''' server rejects get TableKey -1 and are not stored. For example, three items into an empty
    ''' table where the second fails get keys 0, -1 and 1.
    ''' </summary>
    Public Sub AddItems(ByRef items() As OPCItem)
        Try
            Dim itemIdentifiers() As ItemIdentifier
            Dim i As Integer
            Dim upperBound As Integer = items.GetUpperBound(0)
            ReDim itemIdentifiers(upperBound)
            For i = 0 To upperBound
                itemIdentifiers(i) = items(i).ItemIdentifier
            Next

            Dim revisedUpdateRate As Integer
            ' If every item in an earlier call failed, the table is still empty and this branch
            ' subscribes again.
            If opcItemTable.Count = 0 Then
                tDaServerMgt.Subscribe(tClientHandle, tIsActive, tUpdateRate, revisedUpdateRate, tDeadband, itemIdentifiers, tServerHandle)
                ' The server may change the requested rate; the value it returns is stored so that
                ' Modify compares against it.
                tUpdateRate = revisedUpdateRate
            Else
                tDaServerMgt.SubscriptionAddItems(tServerHandle, itemIdentifiers)
            End If

            ' The library sets ResultID on each identifier after Subscribe or
            ' SubscriptionAddItems, and this loop reads those results.
            For i = 0 To upperBound
                If Not itemIdentifiers(i).ResultID.Succeeded Then
                    items(i).TableKey = -1
                Else
                    Dim key As Integer = GenerateItemTableKey()
                    items(i).TableKey = key
                    opcItemTable.Add(key, items(i))
                    started = True
                End If
            Next

        Catch opcExcept As OPCException
            MsgBox("Handled SubscriptionAddItems OPC exception. Code: " _
                            & opcExcept.ResultID.Code & " Reason: " _
                            & opcExcept.Message)
        Catch e As Exception
            MsgBox("Handle SubscriptionAddItems exception. Reason: " & e.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the given items from the server subscription, or cancels the whole subscription when
    ''' they cover the whole table. Items are then dropped from the table by TableKey; a key of -1
    ''' is not in the table, and Hashtable.Remove ignores it.
    ''' </summary>
    Public Sub RemoveItems(ByVal items() As OPCItem)
        Try
            Dim i As Integer
            Dim upperBound As Integer = items.GetUpperBound(0)
            Dim itemIdentifiers() As ItemIdentifier

            ' For example, a table of 3 with 2 items removed goes to SubscriptionRemoveItems,
            ' while removing 3 cancels the subscription. After a cancel the table is empty, so the
            ' next AddItems subscribes again.
            If opcItemTable.Count > items.GetLength(0) Then
                ReDim itemIdentifiers(upperBound)
                For i = 0 To upperBound
                    itemIdentifiers(i) = items(i).ItemIdentifier
                Next
                tDaServerMgt.SubscriptionRemoveItems(tServerHandle, itemIdentifiers)
            Else
                Me.Cancel()
            End If

            Dim key As Integer
            For i = 0 To upperBound
                key = items(i).TableKey
                opcItemTable.Remove(key)
            Next

        Catch opcExcept As OPCException
            MsgBox("Handled SubscriptionRemoveItems OPC exception. Code: " _
                             & opcExcept.ResultID.Code & " Reason: " _
                             & opcExcept.Message)
        Catch e As Exception
            MsgBox("Handle SubscriptionRemoveItems exception. Reason: " & e.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Calls the server only while started. Returns True when no server subscription remains, so a
    ''' second call returns True without contacting the server. If the cancel throws, started stays
    ''' True and the result is False.
    ''' </summary>
    Public Function Cancel() As Boolean
        If started Then
            Try
                tDaServerMgt.SubscriptionCancel(tServerHandle)
                started = False
            Catch opcExcept As OPCException
                MsgBox("Handled SubscriptionCancel OPC exception. Code: " _
                                & opcExcept.ResultID.Code & " Reason: " _
                                & opcExcept.Message)
            Catch e As Exception
                MsgBox("Handled SubscriptionCancel exception. Reason: " & e.Message)
            End Try
        End If

        ' The flag is negated because callers ask whether the cancel took effect.
        Return Not started
    End Function

    ''' <summary>
    ''' The server is contacted only if the subscription is started and the rate, deadband or active
    ''' state differs; a name change alone is local. When not started, the new values are stored and
    ''' used by the next Subscribe, and the result is True.
    ''' </summary>
    Public Function Modify(ByVal name As String, ByVal updateRate As Integer, ByVal deadband As Single, ByVal active As Boolean) As Boolean
        Dim modified As Boolean = False

        ' Modify the underlying subscription
        Dim revisedUpdateRate As Integer
        ' Starts at the requested rate, so when the server is not called, that rate is the one
        ' stored. For example, a started subscription changed from 100 to 500, which the server
        ' revises to 250, stores 250.
        revisedUpdateRate = updateRate
        If started And ((tUpdateRate <> updateRate) Or (tDeadband <> deadband) Or (tIsActive <> active)) Then
            Try
                If tDaServerMgt.SubscriptionModify(tServerHandle, active, updateRate, revisedUpdateRate, deadband) = ReturnCode.S_OK Then
                    modified = True
                End If
            Catch opcExcept As OPCException
                MsgBox("Handled SubscriptionModify OPC exception. Code: " _
                                & opcExcept.ResultID.Code & " Reason: " _
                                & opcExcept.Message)
            Catch e As Exception
                MsgBox("Handled SubscriptionModify exception. Reason: " & e.Message)
            End Try
        Else
            modified = True
        End If

        ' Update the subscription's normal level data
        tName = name
        tUpdateRate = revisedUpdateRate
        tDeadband = deadband
        tIsActive = active


        Return modified
    End Function

    ' Added for cleanup of item objects
    Public Function GetItemCount() As Integer
        Return opcItemTable.Count()
    End Function

    ''' <summary>
    ''' Same scheme as GenerateSubscriptionTableKey: the lowest free key, so keys from removed items
    ''' are reused. For example, items keyed {0, 1} with 0 removed give 0 to the next added item.
    ''' </summary>
    Private Function GenerateItemTableKey() As Integer
        Dim i As Integer
        For i = 0 To opcItemTable.Count
            If Not opcItemTable.ContainsKey(i) Then Exit For
        Next

        Return i
    End Function
End Class
