' Builds a dialog for picking OPC items, either typed in by hand or chosen in a browse control,
' and adds them to selSubscription. Load fills the data type list and connects the browser to
' selServer.URL, and Closing disconnects it. Browser selection and text edits switch the two add
' buttons on and off. Both add handlers build OPCItem arrays, pass them to
' selSubscription.AddItems in one call, and then check each item's TableKey to decide between
' Tag_Creator.AddItem and an error box.
Imports Fenvovo.ClientAce.OpcDaClient
Imports Fenvovo.ClientAce.BrowseControls

Public Class NewItemForm

    Private Sub NewItemForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each label here must match a Case in GetSelectedDatatype exactly. Otherwise that
        ' function falls to Case Else and uses the native type.
        cbDatatype.Items.Add("Native")
        cbDatatype.Items.Add("Boolean")
        cbDatatype.Items.Add("Boolean Array")
        cbDatatype.Items.Add("Byte")
        cbDatatype.Items.Add("Byte Array")
        cbDatatype.Items.Add("Char")
        cbDatatype.Items.Add("Char Array")
        cbDatatype.Items.Add("Word")
        cbDatatype.Items.Add("Word Array")
        cbDatatype.Items.Add("Short")
        cbDatatype.Items.Add("Short Array")
        cbDatatype.Items.Add("DWord")
        cbDatatype.Items.Add("DWord Array")
        cbDatatype.Items.Add("Long")
        cbDatatype.Items.Add("Long Array")
        cbDatatype.Items.Add("Float")
        cbDatatype.Items.Add("Float Array")
        cbDatatype.Items.Add("Double")
        cbDatatype.Items.Add("Double Array")
        cbDatatype.Items.Add("String")
        cbDatatype.Items.Add("String Array")
        cbDatatype.SelectedItem = "Native"

        ' Both buttons stay off until there is input. TextChanged enables the single-item button,
        ' and a browser selection enables the multi-item button.
        btnAddItem.Enabled = False
        btnAddItems.Enabled = False

        'Initialize browser
        ItemBrowser.AddServer(selServer.URL)
        ' The browser is given the same server URL it connects to. The Closing handler's
        ' DisconnectAll undoes this connection.
        ItemBrowser.Connect(selServer.URL)
    End Sub

    Private Sub NewItemForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'Cleanup
        ItemBrowser.DisconnectAll()
    End Sub

    Private Sub ItemBrowser_ItemsSelected(ByVal sender As System.Object, ByVal itemCount As Integer) Handles ItemBrowser.ItemsSelected
        If itemCount > 0 Then
            Dim selItems As OpcDaItem() = ItemBrowser.GetSelectedItems()
            ' Only the last selected item, the one at the upper bound, fills the manual fields.
            ' Setting tbItemID.Text raises TextChanged, which enables btnAddItem when the name is
            ' not empty.
            Dim selItem As OpcDaItem = selItems(selItems.GetUpperBound(0))
            tbItemID.Text() = selItem.ItemName
            cbDatatype.SelectedItem = DotNetTypeToString(selItem.DataType)
            btnAddItems.Enabled = True
        Else
            btnAddItems.Enabled = False
        End If
    End Sub

    Private Sub tbItemID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbItemID.TextChanged
        ' An empty ID disables the single add, so AddItem_Click never sends a blank item name.
        If tbItemID.Text = "" Then
            btnAddItem.Enabled = False
        Else
            btnAddItem.Enabled = True
        End If
    End Sub

    Private Sub AddItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddItem.Click
        'Construct item definition
        Dim itemID As String = tbItemID.Text
        ' If "Native" or an unknown label is selected, this is Nothing, and the item is requested
        ' in its native type.
        Dim datatype As Type = GetSelectedDatatype()

        'Add new item
        Dim newItem(0) As OPCItem
        newItem(0) = New OPCItem()
        newItem(0).ItemIdentifier.ItemName = itemID
        ' The OPCItem is used as its own client handle.
        newItem(0).ItemIdentifier.ClientHandle = newItem(0)
        newItem(0).ItemIdentifier.DataType = datatype
        selSubscription.AddItems(newItem)
        ' After AddItems, a TableKey of -1 marks failure. Any other value counts as a created
        ' link.
        If newItem(0).TableKey <> -1 Then
            ' Link was successfully created. Directly store the item here so that we don't have to read
            '   the new item information from the DB with another query.
            Tag_Creator.AddItem(newItem(0), True)
        Else
            MsgBox("Failed to add item: " & newItem(0).ItemIdentifier.ItemName)
        End If
    End Sub

    Private Sub AddItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddItems.Click
        'Set properties from browser selection
        Dim selItems As OpcDaItem() = ItemBrowser.GetSelectedItems()

        ' This holds the last index, not the count. With 3 items selected it is 2, so Dim
        ' newItems(2) makes three slots and both loops run 0 to 2.
        Dim selectedItemCount As Integer = selItems.GetUpperBound(0)

        'Add new item
        Dim newItems(selectedItemCount) As OPCItem
        Dim index As Integer
        For index = 0 To selectedItemCount
            newItems(index) = New OPCItem()
            newItems(index).ItemIdentifier.ItemName = selItems(index).ItemName
            newItems(index).ItemIdentifier.ClientHandle = newItems(index)
            newItems(index).ItemIdentifier.DataType = selItems(index).DataType
        Next

        ' All items go to the server in one call. The results are then checked item by item, so
        ' some items can fail while others succeed.
        selSubscription.AddItems(newItems)

        For index = 0 To selectedItemCount
            If newItems(index).TableKey <> -1 Then
                ' Link was successfully created. Directly store the item here so that we don't have to read
                '   the new item information from the DB with another query.
                Tag_Creator.AddItem(newItems(index), True)
            Else
                ' Each failed item gets its own message box, so the user may see several in a row.
                MsgBox("Failed to add item: " & newItems(index).ItemIdentifier.ItemName)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Turns the combo label into a CLR type. Array labels use the "[]" form, for example "Word
    ''' Array" gives UInt16[].
    ''' </summary>
    Private Function GetSelectedDatatype() As Type
        Dim datatypeString As String = cbDatatype.SelectedItem
        Select Case datatypeString
            Case "Native"
                Return Nothing
            Case "Boolean"
                Return Type.GetType("System.Boolean")
            Case "Boolean Array"
                Return Type.GetType("System.Boolean[]")
            Case "Byte"
                Return Type.GetType("System.Byte")
            Case "Byte Array"
                Return Type.GetType("System.Byte[]")
            Case "Char"
                ' The labels follow the device names, not .NET names: "Char" is signed 8-bit
                ' SByte, "Word" is UInt16, "DWord" is UInt32 and "Long" is Int32.
                Return Type.GetType("System.SByte")
            Case "Char Array"
                Return Type.GetType("System.SByte[]")
            Case "Word"
                Return Type.GetType("System.UInt16")
            Case "Word Array"
                Return Type.GetType("System.UInt16[]")
            Case "Short"
                Return Type.GetType("System.Int16")
            Case "Short Array"
                Return Type.GetType("System.Int16[]")
            Case "DWord"
                Return Type.GetType("System.UInt32")
            Case "DWord Array"
                Return Type.GetType("System.UInt32[]")
            Case "Long"
                Return Type.GetType("System.Int32")
            Case "Long Array"
                Return Type.GetType("System.Int32[]")
            Case "Float"
                Return Type.GetType("System.Single")
            Case "Float Array"
                Return Type.GetType("System.Single[]")
            Case "Double"
                Return Type.GetType("System.Double")
            Case "Double Array"
                Return Type.GetType("System.Double[]")
            Case "String"
                Return Type.GetType("System.String")
            Case "String Array"
                Return Type.GetType("System.String[]")
            Case Else
                ' An unknown label only writes to the console and does not stop the add.
                Console.WriteLine("Unhandled case encountered in NewItemForm::GetSelectedDatatype. Using Native type.")
                Return Nothing ' Use native datatype
        End Select
    End Function
End Class
