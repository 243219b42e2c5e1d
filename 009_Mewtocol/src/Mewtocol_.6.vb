' Manages a tree of serial networks, stations and groups, plus a tag grid keyed by their node
' texts, for a user control. Networks are top-level TreeView1 nodes with text "Mewtocol'" followed
' by eight comma-separated fields, stations are child nodes "name'address,value", and groups are
' grandchild nodes "name'Cycle n". Add and edit handlers fill a dialog, rebuild the node text from
' its fields, and then rescan the tree to pick default names and addresses or reject duplicates.
' DataGridView2 rows point at nodes by text: Cells(0) holds the station text, Cells(1) the group
' name and Cells(2) the cycle text. When a node is renamed, those rows are rewritten using
' NodeOld_, so NodeOld_ must still hold the pre-edit text when the rewrite runs.
Imports System.IO.Ports

Partial Public Class Mewtocol_
    Inherits System.Windows.Forms.UserControl

    Private Sub AddNet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNet.Click
        Dim NetworkSelect As String
        Acılıs()
        Me.Validate()
        ' The port list is rebuilt from the ports present now, so a port that has disappeared
        ' cannot be picked; the first port is preselected only when at least one exists.
        NetProperties.ComboBox1.Items.Clear()
        For Each Port As String In SerialPort.GetPortNames
            NetProperties.ComboBox1.Items.Add(Port)
        Next
        If NetProperties.ComboBox1.Items.Count > 0 Then
            NetProperties.ComboBox1.SelectedIndex = 0
        End If

        ' These are the defaults for a new network; the index values assume each dialog combo box
        ' already holds at least four items.
        NetProperties.ComboBox2.SelectedIndex = 3
        NetProperties.ComboBox3.SelectedIndex = 3
        NetProperties.RadioButton1.Checked = True
        NetProperties.RadioButton2.Checked = False
        NetProperties.ComboBox4.SelectedIndex = 0
        NetProperties.NumericUpDown2.Value = 100
        NetProperties.NumericUpDown1.Value = 1000
        NetProperties.RadioButton3.Checked = False
        NetProperties.RadioButton4.Checked = True
        If NetProperties.ShowDialog = Windows.Forms.DialogResult.OK Then

        Else
            Exit Sub
        End If
        ' Builds the network text, for example "Mewtocol'COM1,a,b,1,8,c,100,1000": the port, two
        ' combo texts, "1" or "2" from RadioButton1, "7" or "8" from RadioButton3, ComboBox4's
        ' text, then NumericUpDown2 and NumericUpDown1.
        NetworkSelect = "Mewtocol'" & NetProperties.ComboBox1.Text & "," & NetProperties.ComboBox2.Text & "," & NetProperties.ComboBox3.Text & ","
        If NetProperties.RadioButton1.Checked Then
            NetworkSelect = NetworkSelect + "1,"
        Else
            NetworkSelect = NetworkSelect + "2,"
        End If
        If NetProperties.RadioButton3.Checked Then
            NetworkSelect = NetworkSelect + "7,"
        Else
            NetworkSelect = NetworkSelect + "8,"
        End If
        NetworkSelect = NetworkSelect & NetProperties.ComboBox4.Text & "," & NetProperties.NumericUpDown2.Value & "," & NetProperties.NumericUpDown1.Value
        ' The new network is added as a top-level node, which later code treats as tree level 0.
        TreeView1.Nodes.Add(NetworkSelect)
        NetPropertDoldur()
    End Sub

    Private Sub DeleteNet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteNet.Click
        ' Clears both grids and the whole tree, then resets SelectNode to 0 so the other handlers
        ' treat the view as a network view.
        If MsgBox("If you want to clear all tag press ok.", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            DataGridView1.Rows.Clear()
            DataGridView2.Rows.Clear()
            TreeView1.Nodes.Clear()
            SelectNode = 0
        End If
    End Sub

    Private Sub PropertiesNet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertiesNet.Click
        Dim NetworkSelect As String
        Me.Validate()
        ' With On Error Resume Next, any statement that fails, such as indexing a field that is
        ' missing, is skipped, and the dialog keeps whatever value it held before.
        On Error Resume Next
        ' Parses the selected node text back into its fields: the part after the apostrophe, split
        ' on commas, gives indices 0 to 7 in the same order that AddNet_Click writes them.
        Dim NetParts() As String = Split(TreeView1.SelectedNode.Text, "'")
        Dim selection() As String = Split(NetParts(1), ",")
        NetProperties.ComboBox1.Items.Clear()
        For Each Port As String In SerialPort.GetPortNames
            NetProperties.ComboBox1.Items.Add(Port)
        Next
        If NetProperties.ComboBox1.Items.Count > 0 Then
            NetProperties.ComboBox1.SelectedItem = selection(0)
        End If
        NetProperties.ComboBox2.SelectedItem = selection(1)
        NetProperties.ComboBox3.SelectedItem = selection(2)

        ' Only the exact field "1" selects RadioButton1, and any other value selects RadioButton2;
        ' field 4 works the same way with "7".
        If selection(3) = "1" Then
            NetProperties.RadioButton1.Checked = True
            NetProperties.RadioButton2.Checked = False
        Else
            NetProperties.RadioButton1.Checked = False
            NetProperties.RadioButton2.Checked = True
        End If

        If selection(4) = "7" Then
            NetProperties.RadioButton3.Checked = True
            NetProperties.RadioButton4.Checked = False
        Else
            NetProperties.RadioButton3.Checked = False
            NetProperties.RadioButton4.Checked = True
        End If
        NetProperties.ComboBox4.SelectedItem = selection(5)
        NetProperties.NumericUpDown2.Value = CDec(selection(6))
        NetProperties.NumericUpDown1.Value = selection(7)


        If NetProperties.ShowDialog = Windows.Forms.DialogResult.OK Then

        Else
            Exit Sub
        End If

        ' Rebuilds the text in the same format as AddNet_Click and overwrites the selected node in
        ' place, so its child stations are kept.
        NetworkSelect = "Mewtocol'" & NetProperties.ComboBox1.Text & "," & NetProperties.ComboBox2.Text & "," & NetProperties.ComboBox3.Text & ","
        If NetProperties.RadioButton1.Checked Then
            NetworkSelect = NetworkSelect + "1,"
        Else
            NetworkSelect = NetworkSelect + "2,"
        End If
        If NetProperties.RadioButton3.Checked Then
            NetworkSelect = NetworkSelect + "7,"
        Else
            NetworkSelect = NetworkSelect + "8,"
        End If
        NetworkSelect = NetworkSelect & NetProperties.ComboBox4.Text & "," & NetProperties.NumericUpDown2.Value & "," & NetProperties.NumericUpDown1.Value
        TreeView1.SelectedNode.Text = NetworkSelect
        NetPropertDoldur()
    End Sub

    Private Sub AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripMenuItem.Click
        Dim config As String
        Dim AddStation() As String
        Me.Validate()
        ' Resets the error colouring left from an earlier attempt before the dialog is shown
        ' again.
        StationProperties.TextBox1.BackColor = Color.White
        StationProperties.NumericUpDown5.BackColor = Color.White

        ' Prefills the dialog with the first free "Station n" name and the lowest free address.
        StationProperties.TextBox1.Text = StationNameBul()
        StationProperties.NumericUpDown5.Value = StationAdrBul()
        StationProperties.NumericUpDown6.Value = 2
0:      Do Until StationProperties.ShowDialog = Windows.Forms.DialogResult.OK
            ' The loop only decides whether to leave: a result other than OK exits, and OK falls
            ' through to validation. Each failed check colours the bad field and jumps back to the
            ' label to show the dialog again.
            Exit Sub
        Loop
        If karekter(StationProperties.TextBox1.Text) = False Then
            StationProperties.TextBox1.BackColor = Color.Salmon
            GoTo 0
        End If
        If StationNameKontrol(StationProperties.TextBox1.Text) = False Then
            StationProperties.TextBox1.BackColor = Color.Salmon
            GoTo 0
        End If
        If StationAdrKontrol(StationProperties.NumericUpDown5.Value) = False Then
            StationProperties.NumericUpDown5.BackColor = Color.Salmon
            GoTo 0
        End If

        ' Produces text such as "Station 3'4,2", which is the name, an apostrophe, the address, a
        ' comma and NumericUpDown6's value.
        AddStation = {StationProperties.TextBox1.Text, "'", StationProperties.NumericUpDown5.Value, ",", StationProperties.NumericUpDown6.Value}

        config = String.Concat(AddStation)
        ' The station is always added under the first network node, whatever node is selected.
        TreeView1.Nodes.Item(0).Nodes.Add(config)
        TreeView1.SelectedNode.Expand()
    End Sub

    Function StationNameBul()
        'Station 1'2,1000
        Dim SearchVar As String
        Dim a As Integer
        Dim searchstr As String = "Station "
0:
        ' Tries "Station 1", "Station 2" and so on, and restarts the full scan on any hit. For
        ' example, if "Station 1" and "Station 2" exist under any network, it returns "Station 3".
        a = a + 1
        SearchVar = searchstr & a
        Dim StationStri() As String
        For jj = 0 To TreeView1.Nodes.Count - 1
            For ii = 0 To TreeView1.Nodes.Item(jj).Nodes.Count - 1
                StationStri = Split(TreeView1.Nodes(jj).Nodes.Item(ii).Text, "'")
                If SearchVar = StationStri(0) Then
                    GoTo 0
                End If
            Next
        Next
        Return searchstr & a
    End Function

    Function StationAdrBul()
        Dim a As Integer = 0
0:      a = a + 1
        Dim eleman() As String
        Dim ele() As String
        For ii = 0 To TreeView1.Nodes.Count - 1
            ' As soon as the scan reaches a network with no stations, the function returns 1
            ' without looking at the networks after it.
            If TreeView1.Nodes(ii).Nodes.Count = 0 Then
                Return 1
            End If
            For jj = 0 To TreeView1.Nodes(ii).Nodes.Count - 1
                eleman = Split(TreeView1.Nodes.Item(ii).Nodes.Item(jj).Text, "'")
                ele = Split(eleman(1), ",")
                ' This compares an Integer with the address text, so it relies on VB converting
                ' one to the other.
                If a = ele(0) Then
                    GoTo 0
                End If
            Next
        Next
        Return a
    End Function

    Private Sub StationPropertiesTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StationPropertiesTool.Click
        Dim config As String
        Me.Validate()
        On Error Resume Next
        StationProperties.TextBox1.BackColor = Color.White
        StationProperties.NumericUpDown5.BackColor = Color.White
        ' Splits the selected station text "name'address,value" to prefill the dialog; under On
        ' Error Resume Next, fields that cannot be parsed are skipped.
        Dim AddStation() As String = Split(TreeView1.SelectedNode.Text, "'")
        StationProperties.TextBox1.Text = AddStation(0)
        Dim AddStation2() As String = Split(AddStation(1), ",")
        StationProperties.NumericUpDown5.Value = AddStation2(0)
        StationProperties.NumericUpDown6.Value = AddStation2(1)
0:      If StationProperties.ShowDialog = Windows.Forms.DialogResult.OK Then
            If karekter(StationProperties.TextBox1.Text) = False Then
                StationProperties.TextBox1.BackColor = Color.Salmon
                ' A failed check jumps back to the label, which shows the dialog again with the
                ' offending field coloured salmon.
                GoTo 0
            End If
            If StationNameKontrol(StationProperties.TextBox1.Text) = False Then
                StationProperties.TextBox1.BackColor = Color.Salmon
                GoTo 0
            End If
            If StationAdrKontrol(StationProperties.NumericUpDown5.Value) = False Then
                StationProperties.NumericUpDown5.BackColor = Color.Salmon
                GoTo 0
            End If
        Else

            Exit Sub
        End If
        AddStation = {StationProperties.TextBox1.Text, "'", StationProperties.NumericUpDown5.Value, ",", StationProperties.NumericUpDown6.Value}
        config = String.Concat(AddStation)
        ' Renames the grid rows before the node text changes, because IstasyonChange matches those
        ' rows against NodeOld_. NodeOld_ is then set to the new text so later edits match.
        IstasyonChange(config)
        TreeView1.SelectedNode.Text = config
        NodeOld_ = TreeView1.SelectedNode.Text
    End Sub

    Private Sub DEleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DEleToolStripMenuItem.Click
        If MsgBox("If you want to delete station press ok.", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            ' Stores the indices of the matching rows; the array has room for every row.
            Dim altinst(DataGridView2.RowCount) As Integer
            Dim sayac As Integer
            For jj = 0 To DataGridView2.RowCount - 1
                If TreeView1.SelectedNode.Text = DataGridView2.Rows(jj).Cells(0).Value Then
                    altinst(sayac) = jj
                    sayac = sayac + 1
                End If
            Next
            ' Removes the rows from the last match back to the first, so that deleting a row does
            ' not shift the indices still waiting to be removed. For example, matches at rows 1, 3
            ' and 4 are removed in the order 4, 3, 1.
            sayac = sayac - 1
            For jjj = 0 To sayac
                DataGridView2.Rows.Remove(DataGridView2.Rows(altinst(sayac - jjj)))
            Next
            TreeView1.SelectedNode.Remove()
            DataGridView1.Rows.Clear()
            ' After the station is removed, the first network is selected and the network view is
            ' reloaded with SelectNode set to 0.
            TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
            NetworkGetir()
            SelectNode = 0
        End If
    End Sub

    Function StationNameKontrol(ByVal isim As String)
        ' Keeping the selected station's own name counts as valid, so an edit that leaves the name
        ' unchanged is not rejected as a duplicate of itself.
        Dim StationParts() As String = Split(TreeView1.SelectedNode.Text, "'")
        If isim = StationParts(0) Then
            Return True
        End If
        ' Any other station in any network with the same name makes the name invalid.
        For ii = 0 To TreeView1.Nodes.Count - 1
            For jj = 0 To TreeView1.Nodes.Item(ii).Nodes.Count - 1
                StationParts = Split(TreeView1.Nodes.Item(ii).Nodes.Item(jj).Text, "'")
                If isim = StationParts(0) Then
                    Return False
                End If
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns False when a station other than the selected one already uses the given address. The
    ''' selected station is skipped by comparing node text, and the address is compared as text
    ''' against the first field after the apostrophe.
    ''' </summary>
    Function StationAdrKontrol(ByVal isim As String)
        Dim eleman() As String
        Dim ele() As String
        For ii = 0 To TreeView1.Nodes.Count - 1
            For jj = 0 To TreeView1.Nodes(ii).Nodes.Count - 1
                If TreeView1.Nodes.Item(ii).Nodes.Item(jj).Text <> TreeView1.SelectedNode.Text Then
                    eleman = Split(TreeView1.Nodes.Item(ii).Nodes.Item(jj).Text, "'")
                    ele = Split(eleman(1), ",")
                    If isim = ele(0) Then
                        Return False
                    End If
                End If
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Rewrites the station column for every row that still holds the old station text, so the rows
    ''' follow a renamed or readdressed station.
    ''' </summary>
    Private Sub IstasyonChange(ByVal name As String)
        For ii = 0 To DataGridView2.RowCount - 1
            If NodeOld_ = DataGridView2.Rows(ii).Cells(0).Value Then
                DataGridView2.Rows(ii).Cells(0).Value = name
            End If
        Next
    End Sub

    Private Sub AddGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddGroup.Click
        ' Finds every station whose text equals the selected node and adds a new group to it, with
        ' a free group name and "Cycle 1" as the initial cycle.
        For ii = 0 To TreeView1.Nodes.Count - 1
            For jj = 0 To TreeView1.Nodes(ii).Nodes.Count - 1
                If TreeView1.SelectedNode.Text = TreeView1.Nodes.Item(ii).Nodes(jj).Text Then
                    TreeView1.Nodes.Item(ii).Nodes.Item(jj).Nodes.Add(GroupNameBul() & "'Cycle 1")
                End If
            Next
        Next
        TreeView1.SelectedNode.Expand()
    End Sub

    Private Sub DeleteGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteGroup.Click
        DataGridView1.Rows.Clear()
        ' The group's data is handled before the node is removed, because this call receives the
        ' group text taken from the selection.
        GroupGotur(TreeView1.SelectedNode.Text)
        TreeView1.SelectedNode.Remove()
        ' This checks the node that is selected after the removal; only when it is a station is
        ' the station view loaded into a read-only DataGridView1.
        If TreeView1.SelectedNode.Level = 1 Then
            DataGridView1.Columns(0).ReadOnly = True
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.AllowUserToAddRows = False
            DataGridView1.AllowUserToDeleteRows = False
            StationGetir(TreeView1.SelectedNode.Text)
            SelectNode = 1
        End If
    End Sub

    Private Sub CycleSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CycleSec.Click
        CycleSec.BackColor = Color.LemonChiffon
    End Sub

    Private Sub CycleSec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CycleSec.KeyDown
        ' Only the Enter key commits the value; every other key returns at once.
        If e.KeyData <> Keys.Enter Then
            Exit Sub
        End If
        If integer_kontrol("Usigned int16", CycleSec.Text) = False Then
            Exit Sub
        End If
        If CycleSec.Text < 1 Or CycleSec.Text > 10000 Then
            CycleSec.BackColor = Color.Salmon
            Exit Sub
        End If
        CycleSec.BackColor = Color.LightGreen
        ' The grid update must run before the node text changes, because GroupCycChange finds its
        ' rows by the group name held in NodeOld_.
        GroupCycChange()
        Dim EleGrup() As String = Split(TreeView1.SelectedNode.Text, "'")
        ' Keeps the group name and replaces only the cycle part. For example, "Group 2'Cycle 1"
        ' with 250 entered becomes "Group 2'Cycle 250".
        TreeView1.SelectedNode.Text = EleGrup(0) & "'" & "Cycle " & CycleSec.Text
        NodeOld_ = TreeView1.SelectedNode.Text
    End Sub

    ''' <summary>
    ''' Repeats the Enter commit when focus leaves the box. If Enter already committed the value,
    ''' NodeOld_ has been updated and running this again writes the same text.
    ''' </summary>
    Private Sub CycleSec_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CycleSec.Validated
        If integer_kontrol("Usigned int16", CycleSec.Text) = False Then
            Exit Sub
        End If
        ' This handler accepts 1 to 10000.
        If CycleSec.Text < 1 Or CycleSec.Text > 10000 Then
            CycleSec.BackColor = Color.Salmon
            Exit Sub
        End If
        CycleSec.BackColor = Color.LightGreen
        GroupCycChange()
        Dim EleGrup() As String = Split(TreeView1.SelectedNode.Text, "'")
        TreeView1.SelectedNode.Text = EleGrup(0) & "'" & "Cycle " & CycleSec.Text
        NodeOld_ = TreeView1.SelectedNode.Text
    End Sub

    Private Sub GroupCycChange()
        Dim Split_Cycle() As String = Split(NodeOld_, "'")
        For ii = 0 To DataGridView2.RowCount - 1
            ' Rows are matched by group name alone, and every matching row, under any station,
            ' gets the new cycle text.
            If Split_Cycle(0) = DataGridView2.Rows(ii).Cells(1).Value Then
                DataGridView2.Rows(ii).Cells(2).Value = "Cycle " & CycleSec.Text
            End If
        Next
    End Sub

    Private Sub NameSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NameSec.Click
        NameSec.BackColor = Color.LemonChiffon
    End Sub

    Private Sub NameSec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NameSec.KeyDown
        If e.KeyData <> Keys.Enter Then
            Exit Sub
        End If
        ' A name that fails karekter is ignored without colouring; only a failed GroupNameKontrol
        ' turns the box salmon.
        If karekter(NameSec.Text) = False Then
            Exit Sub
        End If
        If GroupNameKontrol(NameSec.Text) = False Then
            NameSec.BackColor = Color.Salmon
            Exit Sub
        End If
        NameSec.BackColor = Color.LightGreen
        ' Renames the rows first, using the old name in NodeOld_, and then rebuilds the node text
        ' with the new name and the old cycle part.
        GroupNameChange()
        Dim EleGrup() As String = Split(TreeView1.SelectedNode.Text, "'")
        TreeView1.SelectedNode.Text = NameSec.Text & "'" & EleGrup(1)
        NodeOld_ = TreeView1.SelectedNode.Text
    End Sub

    Private Sub NameSec_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles NameSec.Validated
        If karekter(NameSec.Text) = False Then
            Exit Sub
        End If
        If GroupNameKontrol(NameSec.Text) = False Then
            NameSec.BackColor = Color.Salmon
            Exit Sub
        End If
        NameSec.BackColor = Color.LightGreen
        GroupNameChange()
        Dim EleGrup() As String = Split(TreeView1.SelectedNode.Text, "'")
        TreeView1.SelectedNode.Text = NameSec.Text & "'" & EleGrup(1)
        NodeOld_ = TreeView1.SelectedNode.Text
    End Sub

    Private Sub GroupNameChange()
        ' Takes the old group name from the part of NodeOld_ before the apostrophe and moves every
        ' row that has that name to NameSec's text.
        Dim Split_Node() As String = Split(NodeOld_, "'")
        For ii = 0 To DataGridView2.RowCount - 1
            If Split_Node(0) = DataGridView2.Rows(ii).Cells(1).Value Then
                DataGridView2.Rows(ii).Cells(1).Value = NameSec.Text
            End If
        Next
    End Sub

    Function GroupNameBul()
        'Group 1
        Dim SearchVar As String
        Dim a As Integer
        Dim searchstr As String = "Group "
0:
        ' Tries "Group 1", "Group 2" and so on across the groups of every station in every
        ' network, and restarts on any hit, so the name it returns is unused anywhere in the tree.
        a = a + 1
        SearchVar = searchstr & a
        Dim StationStri() As String
        For jj = 0 To TreeView1.Nodes.Count - 1
            For hhh = 0 To TreeView1.Nodes.Item(jj).Nodes.Count - 1
                For ii = 0 To TreeView1.Nodes.Item(jj).Nodes(hhh).Nodes.Count - 1
                    StationStri = Split(TreeView1.Nodes(jj).Nodes.Item(hhh).Nodes.Item(ii).Text, "'")
                    If SearchVar = StationStri(0) Then
                        GoTo 0
                    End If
                Next
            Next
        Next
        Return searchstr & a
    End Function
End Class
