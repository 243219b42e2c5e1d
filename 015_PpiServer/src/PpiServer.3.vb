' Edits a tree of networks, their stations and the stations' groups, with a flat tag table in
' DataGridView2 and a filtered, editable view of it in DataGridView1. Each node's text holds its
' data, split at the apostrophe: networks are "Ppi Net.'" followed by four comma-separated fields,
' stations are "name'Adress N", and group nodes carry a cycle value after a six-character prefix.
' On each mouse-up over the tree, edits from the previously selected node (NodeOld_) are written
' back through GroupGotur or ValueGotur before DataGridView1 is refilled for the new node by
' NetworkGetir, StationGetir or GroupGetir. Adding or renaming stations searches the whole tree
' for free names and addresses, and GroupCyc picks the next group's first row for RowNo_.
Imports System.IO
Imports System.IO.Ports
Imports System.Reflection.Assembly
Imports System.Threading
Imports System.Math
Imports Microsoft.Win32

Partial Public Class PpiServer
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Raised first thing in TreeView1_MouseUp, so hosts of the control receive mouse-up events
    ''' from the tree.
    ''' </summary>
    Public Shadows Event MouseUp As MouseUpEventHandler

    ''' <summary>
    ''' Resets GoodCount to 0. When the file at FileName_ was created more than 51 days ago, it
    ''' compares the last-write time, minus one day, of DralaLio.exe beside the running assembly
    ''' with DerlemeZaman. If that time is later, TimeOutCnt is zeroed and AutoStart_ is cleared.
    ''' Setting GoodCount.Tag makes this check run only once.
    ''' </summary>
    Private Sub ClearCounter()
        GoodCount.Text = CStr(0)
        If File.Exists(FileName_) Then
            Dim Bir As New FileInfo(FileName_)
            If Bir.CreationTime < Now.AddDays(-51) Then
                If GoodCount.Tag Is Nothing Then
                    If File.Exists(Path.GetDirectoryName(GetExecutingAssembly.Location) + "\DralaLio.exe") Then
                        Dim Fil As New FileInfo(Path.GetDirectoryName(GetExecutingAssembly.Location) + "\DralaLio.exe")
                        If Fil.LastWriteTime.AddDays(-1) > DerlemeZaman Then
                            TimeOutCnt = 0
                            AutoStart_ = False
                        End If
                    End If
                    GoodCount.Tag = "0"
                End If
            End If
        End If
    End Sub

    Private Sub GroupCyc()
        Dim say As Integer
        Dim comp As Boolean
        Dim zaman As String
        ' Wraps RowNo_ back to the first row once it has passed the last row of DataGridView2.
        If RowNo_ > DataGridView2.RowCount - 1 Then RowNo_ = 0
        For q = 0 To GroupCnt - 1
            ' Acts only when RowNo_ sits on the first row of a group. It then moves to the next
            ' group and walks forward until one qualifies.
            If RowNo_ = GroupFirstRow(q) Then
                GroupCycCnt += 1
                Do
                    ' Wrapping past the last group also resets QueryNo.
                    If GroupCycCnt > GroupCnt - 1 Then
                        GroupCycCnt = 0
                        QueryNo = 0
                    End If
                    zaman = DataGridView2.Rows(GroupFirstRow(GroupCycCnt)).Cells(2).Value
                    ' A group qualifies when its counter has reached the value taken from cell 2
                    ' of its first row, after the first six characters. It must also have
                    ' GroupEnable false, or every group must already have been tried once (comp).
                    ' For example, a cycle value of 3 with a counter of 2 is passed over and the
                    ' counter becomes 3, so the group is picked on the next visit.
                    If GroupCycle(GroupCycCnt) >= Mid(zaman, 7, zaman.Length - 6) And (Not GroupEnable(GroupCycCnt) Or comp = True) Then
                        ' The counter restarts at 1 so the group waits its full cycle again.
                        GroupCycle(GroupCycCnt) = 1
                        RowNo_ = GroupFirstRow(GroupCycCnt)
                        Exit Do
                    End If
                    GroupCycle(GroupCycCnt) += 1
                    GroupCycCnt += 1
                    say += 1
                    ' After each group has been tried once, comp lets the next group whose counter
                    ' is due be picked regardless of GroupEnable.
                    If say > GroupCnt - 1 Then comp = True
                Loop
                Exit For
            End If
        Next
    End Sub

    Private Sub ReStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReStart.Tick
        ReStart.Enabled = False
        If AutoStart_ Then MpiConnect()
    End Sub

    Private Sub TreeView1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseUp
        RaiseEvent MouseUp(Me, e)
        Dim NodeNew_ As String
        CycleSec.BackColor = Color.White
        NameSec.BackColor = Color.White
        StationAdr.BackColor = Color.White
        StationName.BackColor = Color.White
        ' GetNodeAt returns no node over empty space. Reading SelectedNode.Text then throws, and
        ' the Catch below treats that as no selection.
        TreeView1.SelectedNode = TreeView1.GetNodeAt(e.X, e.Y)
        Try
            If TreeView1.Nodes.Count > 0 Then
                NodeNew_ = TreeView1.SelectedNode.Text
                SelectNode = TreeView1.SelectedNode.Level
            End If

        Catch ex As Exception
            SelectNode = 0
            Exit Sub
        End Try
        ' The context menu is built only for right-clicks while Connect is enabled. Every item
        ' starts disabled or hidden and is then switched on according to the level of the clicked
        ' node.
        If e.Button = Windows.Forms.MouseButtons.Right And Connect.Enabled = True Then
            AddToolStripMenuItem.Enabled = False
            AdressToolStripMenuItem.Enabled = False
            NameToolStripMenuItem.Enabled = False
            DEleToolStripMenuItem.Enabled = False
            AddGroup.Enabled = False
            CycleAc.Enabled = False
            NameAc.Enabled = False
            DeleteGroup.Enabled = False
            PropertiesNet.Enabled = False
            DeleteNet.Enabled = False
            Network.Visible = False
            StationToolStripMenuItem.Visible = False
            Group.Visible = False
            ' With an empty tree, only adding a network is offered.
            If TreeView1.Nodes.Count < 1 Then
                Network.Visible = True
                AddNet.Enabled = True
                If GroupMenuEnb = True Then GroupMenu.Show(MousePosition)
                Exit Sub
            Else
                AddNet.Enabled = False
            End If
            If TreeView1.SelectedNode.Level = 0 Then
                Network.Visible = True
                StationToolStripMenuItem.Visible = True
                ' Stations are always added under the first network, which is limited to 125
                ' stations.
                If TreeView1.Nodes(0).Nodes.Count < 126 Then AddToolStripMenuItem.Enabled = True
                PropertiesNet.Enabled = True
                DeleteNet.Enabled = True
            End If
            If TreeView1.SelectedNode.Level = 1 Then
                StationToolStripMenuItem.Visible = True
                Group.Visible = True
                ' A station is limited to 126 groups.
                If TreeView1.SelectedNode.Nodes.Count < 127 Then AddGroup.Enabled = True
                AdressToolStripMenuItem.Enabled = True
                NameToolStripMenuItem.Enabled = True
                DEleToolStripMenuItem.Enabled = True
                Dim KarakterSayBul() As String
                KarakterSayBul = Split(NodeNew_, "'")
                ' Fills the station boxes from the node text. The name comes before the
                ' apostrophe, and the address is what follows the seven characters of "Adress ".
                StationAdr.Text = Mid(KarakterSayBul(1), 8, (KarakterSayBul(1)).Length - 7)
                StationName.Text = KarakterSayBul(0)
            End If
            If TreeView1.SelectedNode.Level = 2 Then
                Group.Visible = True
                DeleteGroup.Enabled = True
                CycleAc.Enabled = True
                NameAc.Enabled = True
                Dim KarakterSayBul() As String
                KarakterSayBul = Split(NodeNew_, "'")
                ' Group node text holds the name before the apostrophe and the cycle value after a
                ' six-character prefix.
                CycleSec.Text = Mid(KarakterSayBul(1), 7, (KarakterSayBul(1)).Length - 6)
                NameSec.Text = KarakterSayBul(0)
            End If
            If GroupMenuEnb = True Then GroupMenu.Show(MousePosition)
        End If
        If TreeView1.Nodes.Count < 1 Then Exit Sub
        ' While Connect is disabled, DataGridView1 is assumed unedited, so nothing is written
        ' back.
        If Not Connect.Enabled Then GoTo NoReadData
        For x = 0 To TreeView1.Nodes.Count - 1
            For y = 0 To TreeView1.Nodes(x).Nodes.Count - 1
                For z = 0 To TreeView1.Nodes(x).Nodes(y).Nodes.Count - 1
                    ' If the node left behind was a group, its rows go back through GroupGotur.
                    ' Otherwise ValueGotur copies the edited values back into DataGridView2.
                    If TreeView1.Nodes(x).Nodes(y).Nodes(z).Text = NodeOld_ Then
                        GroupGotur(NodeOld_)
                        GoTo NoReadData
                    End If
                Next
            Next
        Next
        ValueGotur()
NoReadData:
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
        ' Group rows can be edited, added and deleted only while Connect is enabled. Network and
        ' station views are always read-only.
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

        ' Remembered so the next click knows which node's edits to write back.
        NodeOld_ = TreeView1.SelectedNode.Text
    End Sub
    Private Sub NetworkGetir()
        Dim zz As Integer = 1
        ' When AllowUserToAddRows is on, the grid's new-row placeholder stays last, so the row
        ' just added sits at RowCount - 2 rather than RowCount - 1.
        If DataGridView1.AllowUserToAddRows Then zz = 2
        For Adr = 0 To DataGridView2.RowCount - 1
            DataGridView1.Rows.Add()
            ' Columns 3 to 7 of DataGridView2 map to columns 0 to 4 of the view. Error texts are
            ' copied for every column except the one shown in view column 3.
            DataGridView1.Rows(DataGridView1.RowCount - zz).Cells(0).Value = DataGridView2.Rows(Adr).Cells(3).Value
            DataGridView1.Rows(DataGridView1.RowCount - zz).Cells(1).Value = DataGridView2.Rows(Adr).Cells(4).Value
            DataGridView1.Rows(DataGridView1.RowCount - zz).Cells(2).Value = DataGridView2.Rows(Adr).Cells(5).Value
            DataGridView1.Rows(DataGridView1.RowCount - zz).Cells(3).Value = DataGridView2.Rows(Adr).Cells(6).Value
            DataGridView1.Rows(DataGridView1.RowCount - zz).Cells(4).Value = DataGridView2.Rows(Adr).Cells(7).Value
            DataGridView1.Rows(DataGridView1.RowCount - zz).Cells(0).ErrorText = DataGridView2.Rows(Adr).Cells(3).ErrorText
            DataGridView1.Rows(DataGridView1.RowCount - zz).Cells(1).ErrorText = DataGridView2.Rows(Adr).Cells(4).ErrorText
            DataGridView1.Rows(DataGridView1.RowCount - zz).Cells(2).ErrorText = DataGridView2.Rows(Adr).Cells(5).ErrorText
            DataGridView1.Rows(DataGridView1.RowCount - zz).Cells(4).ErrorText = DataGridView2.Rows(Adr).Cells(7).ErrorText
        Next
        ' When Connect is disabled, SenkronYap runs after the view has been filled.
        If Not Connect.Enabled Then SenkronYap()
    End Sub
    Private Sub StationGetir(ByVal StationName As String)
        Dim zz As Integer = 1
        If DataGridView1.AllowUserToAddRows Then zz = 2
        For Adr = 0 To DataGridView2.RowCount - 1
            ' Only tag rows whose column 0 equals the station node's full text, including its
            ' address part, are shown.
            If StationName = DataGridView2.Rows(Adr).Cells(0).Value Then
                DataGridView1.Rows.Add()
                DataGridView1.Rows(DataGridView1.RowCount - zz).Cells(0).Value = DataGridView2.Rows(Adr).Cells(3).Value
                DataGridView1.Rows(DataGridView1.RowCount - zz).Cells(1).Value = DataGridView2.Rows(Adr).Cells(4).Value
                DataGridView1.Rows(DataGridView1.RowCount - zz).Cells(2).Value = DataGridView2.Rows(Adr).Cells(5).Value
                DataGridView1.Rows(DataGridView1.RowCount - zz).Cells(3).Value = DataGridView2.Rows(Adr).Cells(6).Value
                DataGridView1.Rows(DataGridView1.RowCount - zz).Cells(4).Value = DataGridView2.Rows(Adr).Cells(7).Value
                DataGridView1.Rows(DataGridView1.RowCount - zz).Cells(0).ErrorText = DataGridView2.Rows(Adr).Cells(3).ErrorText
                DataGridView1.Rows(DataGridView1.RowCount - zz).Cells(1).ErrorText = DataGridView2.Rows(Adr).Cells(4).ErrorText
                DataGridView1.Rows(DataGridView1.RowCount - zz).Cells(2).ErrorText = DataGridView2.Rows(Adr).Cells(5).ErrorText
                DataGridView1.Rows(DataGridView1.RowCount - zz).Cells(4).ErrorText = DataGridView2.Rows(Adr).Cells(7).ErrorText
            End If
        Next
        If Not Connect.Enabled Then SenkronYap()
    End Sub

    Private Sub ValueGotur()
        ' Indexes DataGridView2 by its column 4 so each view row can find its source row by its
        ' column 1. With duplicate keys, only the first matching row is updated.
        Dim myal As New ArrayList
        For row = 0 To DataGridView2.RowCount - 1
            myal.Add(DataGridView2.Rows(row).Cells(4).Value)
        Next
        Dim index, I As Integer
        For I = 0 To DataGridView1.RowCount - 1
            index = myal.IndexOf(DataGridView1.Rows(I).Cells(1).Value)
            If index > -1 Then
                ' Only view column 3 is written back, into DataGridView2 column 6.
                DataGridView2.Rows(index).Cells(6).Value = DataGridView1.Rows(I).Cells(3).Value
            End If
        Next
    End Sub

    Private Sub AddNet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNet.Click
        Dim Sonuc As String
        Acılıs()
        Validate()
        NetProperties.ComboBox1.Items.Clear()
        For Each Itm As String In SerialPort.GetPortNames()
            NetProperties.ComboBox1.Items.Add(Itm)
        Next
        ' Dialog defaults for a new network: the second ComboBox2 item, the first serial port if
        ' any exist, 1 and 100.
        NetProperties.ComboBox2.SelectedIndex = 1
        If NetProperties.ComboBox1.Items.Count > 0 Then NetProperties.ComboBox1.SelectedIndex = 0
        NetProperties.NumericUpDown1.Value = 1
        NetProperties.NumericUpDown2.Value = 100
        ' Cancelling leaves the tree unchanged.
        If NetProperties.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' For example, port COM1 with the defaults gives "Ppi Net.'COM1,<ComboBox2 item>,1,100".
        ' StationAdrBul and PropertiesNet read the third field back from this text.
        Sonuc = "Ppi Net.'" + CStr(NetProperties.ComboBox1.SelectedItem) + "," + CStr(NetProperties.ComboBox2.SelectedItem) + "," + CStr(NetProperties.NumericUpDown1.Value) + "," + CStr(NetProperties.NumericUpDown2.Value)
        TreeView1.Nodes.Add(Sonuc)
        NetPropertDoldur()
    End Sub
    Private Sub DeleteNet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteNet.Click
        ' Deleting the network clears both grids and the whole tree after confirmation.
        If MsgBox("If you want to clear all tag press ok.", vbOKCancel) <> vbOK Then
            Exit Sub
        Else
            DataGridView1.Rows.Clear()
            DataGridView2.Rows.Clear()
            TreeView1.Nodes.Clear()
            SelectNode = 0
        End If
    End Sub

    Private Sub PropertiesNet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertiesNet.Click
        Dim Sonuc As String
        Validate()
        ' Errors from parsing the node text, or from values the dialog controls reject, are
        ' skipped, so those controls keep their previous contents.
        On Error Resume Next
        Dim Kare() As String
        Kare = Split(TreeView1.SelectedNode.Text, "'")
        Dim Kare1() As String
        Kare1 = Split(Kare(1), ",")
        NetProperties.ComboBox1.Items.Clear()
        For Each Itm As String In SerialPort.GetPortNames()
            NetProperties.ComboBox1.Items.Add(Itm)
        Next
        If NetProperties.ComboBox1.Items.Count > 0 Then NetProperties.ComboBox1.SelectedItem = Kare1(0)
        NetProperties.ComboBox2.SelectedItem = Kare1(1)
        NetProperties.NumericUpDown1.Value = CDec(Kare1(2))
        NetProperties.NumericUpDown2.Value = CDec(Kare1(3))
        NetProperties.NumericUpDown1.BackColor = Color.White
        ' Reopens the dialog until the third field differs from every station address. A clash is
        ' marked in salmon, and Cancel abandons the edit.
        Do
            If NetProperties.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            If (NetAdrKontrol(NetProperties.NumericUpDown1.Value)) = False Then
                NetProperties.NumericUpDown1.BackColor = Color.Salmon
            Else
                Exit Do
            End If
        Loop
        Sonuc = "Ppi Net.'" + CStr(NetProperties.ComboBox1.SelectedItem) + "," + CStr(NetProperties.ComboBox2.SelectedItem) + "," + CStr(NetProperties.NumericUpDown1.Value) + "," + CStr(NetProperties.NumericUpDown2.Value)
        TreeView1.SelectedNode.Text = Sonuc
        NetPropertDoldur()
    End Sub
    ''' <summary>
    ''' Returns False when any station under any network has an address text equal to isim,
    ''' otherwise True. For example, "5" against "Station 1'Adress 5" gives False.
    ''' </summary>
    Function NetAdrKontrol(ByVal isim As String)
        Dim kare() As String
        For x = 0 To TreeView1.Nodes.Count - 1
            For y = 0 To TreeView1.Nodes(x).Nodes.Count - 1
                kare = Split(TreeView1.Nodes(x).Nodes(y).Text, "'")
                If isim = Mid(kare(1), 8, (kare(1)).Length - 7) Then
                    Return False
                End If
            Next
        Next
        Return True
    End Function
    Private Sub AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripMenuItem.Click
        ' Always adds to the first network. SelectedNode is that network here, because the menu
        ' item is enabled only for level-0 nodes.
        TreeView1.Nodes(0).Nodes.Add(StationNameBul())
        TreeView1.SelectedNode.Expand()
    End Sub
    ''' <summary>
    ''' Finds the smallest N from 1 upward such that "Station N" is not an existing station name.
    ''' For example, with Station 1 and Station 3 present it returns Station 2, joined to a free
    ''' address.
    ''' </summary>
    Function StationNameBul()
        Dim ISTASYONADI As String
        Dim StationNumber As Integer
        Dim kare() As String
        Do
            StationNumber += 1
            ISTASYONADI = "Station " & CStr(StationNumber)
            For x = 0 To TreeView1.Nodes.Count - 1
                For y = 0 To TreeView1.Nodes(x).Nodes.Count - 1
                    kare = Split(TreeView1.Nodes(x).Nodes(y).Text, "'")
                    If ISTASYONADI = kare(0) Then GoTo istasyon_sayisi
                Next
            Next
            Exit Do
istasyon_sayisi:
        Loop
        Return "Station " & CStr(StationNumber) & "'" & "Adress " & StationAdrBul()
    End Function

    ''' <summary>
    ''' Finds the smallest address from 1 upward that matches neither any network's third field nor
    ''' any station's address. For example, a network at 1 with stations at 2 and 3 yields 4.
    ''' </summary>
    Function StationAdrBul()
        Dim ADR As Integer
        Dim kare() As String
        Dim kare1() As String
        Do
            ADR += 1
            For x = 0 To TreeView1.Nodes.Count - 1
                kare = Split(TreeView1.Nodes(x).Text, "'")
                kare1 = Split(kare(1), ",")
                If CDbl(kare1(2)) = ADR Then GoTo adres_sayisi
                For y = 0 To TreeView1.Nodes(x).Nodes.Count - 1
                    kare = Split(TreeView1.Nodes(x).Nodes(y).Text, "'")
                    If ADR = CDbl(Mid(kare(1), 8, (kare(1)).Length - 7)) Then
                        GoTo adres_sayisi
                    End If
                Next
            Next
            Exit Do
adres_sayisi:
        Loop
        Return ADR
    End Function

    Private Sub DEleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DEleToolStripMenuItem.Click
        If MsgBox("If you want to delete station press ok.", vbOKCancel) <> vbOK Then Exit Sub
        Dim I, Q As Integer
        ' Collects the indices of the station's tag rows. The array has room for every row, with
        ' one slot spare.
        Dim silinecek(DataGridView2.RowCount) As Integer
        For I = 0 To DataGridView2.RowCount - 1
            If TreeView1.SelectedNode.Text = DataGridView2.Rows(I).Cells(0).Value Then
                silinecek(Q) = I
                Q += 1
            End If
        Next
        Q -= 1
        ' Removes rows from the highest index down so earlier indices stay valid. With no matching
        ' rows Q is -1 and nothing is removed.
        For I = 0 To Q
            DataGridView2.Rows.Remove(DataGridView2.Rows(silinecek(Q - I)))
        Next
        TreeView1.SelectedNode.Remove()
        DataGridView1.Rows.Clear()
        ' After the station is removed, the view is refilled with every tag row.
        NetworkGetir()
        SelectNode = 0
    End Sub

    Private Sub StationName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StationName.Click
        StationName.BackColor = Color.LemonChiffon
    End Sub

    Private Sub StationName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles StationName.KeyDown
        ' Only Enter commits a rename typed into the box.
        If e.KeyData <> Keys.Enter Then Exit Sub
        If karekter(StationName.Text) = False Then
            Exit Sub
        End If
        ' A rejected name is marked in salmon and the node is left unchanged. An accepted one
        ' keeps the address part after the apostrophe.
        If StationNameKontrol(StationName.Text) = False Then
            StationName.BackColor = Color.Salmon
        Else
            StationName.BackColor = Color.LightGreen
            Dim Kare() As String
            Kare = Split(TreeView1.SelectedNode.Text, "'")
            TreeView1.SelectedNode.Text = StationName.Text + "'" + Kare(1)
            IstasyonChange(TreeView1.SelectedNode.Text)
            ' Keeps NodeOld_ equal to the renamed node text, so the next mouse-up compares against
            ' the current name.
            NodeOld_ = TreeView1.SelectedNode.Text
        End If
    End Sub
    ''' <summary>
    ''' Applies the same rename when focus leaves the box, so a name takes effect without pressing
    ''' Enter.
    ''' </summary>
    Private Sub StationName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles StationName.Validated
        If karekter(StationName.Text) = False Then
            Exit Sub
        End If
        If StationNameKontrol(StationName.Text) = False Then
            StationName.BackColor = Color.Salmon
        Else
            StationName.BackColor = Color.LightGreen
            Dim Kare() As String
            Kare = Split(TreeView1.SelectedNode.Text, "'")
            TreeView1.SelectedNode.Text = StationName.Text + "'" + Kare(1)
            IstasyonChange(TreeView1.SelectedNode.Text)
            NodeOld_ = TreeView1.SelectedNode.Text
        End If
    End Sub

End Class
