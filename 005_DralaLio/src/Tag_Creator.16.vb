' Keeps a tree of RTU network drivers, and the PLC child under each, in step with the main tag
' grid DataGridView1, where column 0 of each row names the driver that owns it. RtuNetYap builds
' one driver control per run of grid rows with the same driver name, and RtuNetKaydet saves their
' settings under the same derived file names. Selecting another network runs RtuNetGotur, which
' swaps the previously shown driver's grid rows for its current tag list, and then shows the newly
' chosen driver's control. RtuNodeOld is the shared state that records which driver was shown
' last. RtuConnec checks every driver's tag list before it switches any of them on or off.
Imports system.IO
Imports system.String
Imports System.Data.SqlClient
Imports Neodynamic.SDK.Barcode
Imports Neodynamic.SDK.BarcodeBuilderUI

Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

    Private Sub Modbus_info_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Modbus_info.Click
        On Error Resume Next
        Dim Add_Network As String = ""
        ' A network node with no child gets a new child with the default name "Plc 1"; otherwise
        ' the first child is renamed. Any other level renames the selected node itself. Empty
        ' input, or input that starts with a space, leaves the tree unchanged.
        If TreeView3.SelectedNode.Level = 0 Then
            If TreeView3.SelectedNode.Nodes.Count = 0 Then
                Add_Network = InputBox("", "Network information", "Plc 1", 100, 100)
                If Add_Network = "" Or Add_Network.StartsWith(" ") Then Exit Sub
                TreeView3.SelectedNode.Nodes.Add(Add_Network)
                TreeView3.SelectedNode.Nodes(0).ImageIndex = 0
                TreeView3.SelectedNode.Nodes(0).SelectedImageIndex = 0
                TreeView3.SelectedNode.Expand()
            Else
                Add_Network = InputBox("", "Network information", TreeView3.SelectedNode.Nodes(0).Text, 100, 100)
                If Add_Network = "" Or Add_Network.StartsWith(" ") Then Exit Sub
                TreeView3.SelectedNode.Nodes(0).Text = Add_Network
                TreeView3.SelectedNode.Expand()
            End If
        Else
            Add_Network = InputBox("", "Network information", TreeView3.SelectedNode.Text, 100, 100)
            If Add_Network = "" Or Add_Network.StartsWith(" ") Then Exit Sub
            TreeView3.SelectedNode.Text = Add_Network
        End If
    End Sub

    Private Sub DeleteModbusNet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteModbusNet.Click
        On Error GoTo hata
        If TreeView3.SelectedNode.Text = "" Then
            Exit Sub
        End If
        'aramadan silinen tag int means
        Dim SilinecekSatir(DataGridView1.RowCount) As Integer
        Dim İlkTagIndex As Integer
        ' A level 1 node is only the PLC description under a network, so only the tree node goes
        ' and no grid rows or driver control are touched.
        If TreeView3.SelectedNode.Level = 1 Then
            TreeView3.SelectedNode.Remove()
        Else

            Dim z As Integer
            Dim KulDegisVar As Integer


            ' Matching row indexes are collected in ascending order. The array has RowCount + 1
            ' slots, so it can hold every row.
            For z = 0 To DataGridView1.RowCount - 1
                If TreeView3.SelectedNode.Text = DataGridView1.Rows(z).Cells(0).Value Then
                    SilinecekSatir(İlkTagIndex) = z
                    İlkTagIndex = İlkTagIndex + 1
                End If
            Next z

            ' Each removal shifts the later rows up by one, so the offset grows by one per
            ' removal. For example, matched rows 3, 4 and 7 are removed at indexes 3, 3 and 5.
            For z = 0 To İlkTagIndex - 1
                DataGridView1.Rows.Remove(DataGridView1.Rows(SilinecekSatir(z) - KulDegisVar))
                KulDegisVar = KulDegisVar + 1
            Next z

            For Each TCP As Control In SplitContainer6.Panel2.Controls
                If TCP.Name = TreeView3.SelectedNode.Text Then
                    SplitContainer6.Panel2.Controls.Remove(TCP)
                    TCP.Dispose()
                    TreeView3.SelectedNode.Remove()
                    If TreeView3.Nodes.Count > 0 Then
                        TreeView3.SelectedNode = TreeView3.Nodes.Item(0)
                    End If
                    ' The loop ends right after the panel's control collection has been changed,
                    ' so enumeration does not go on over a changed collection.
                    Exit Sub
                End If
            Next
        End If
' Any runtime error jumps here and ends the handler with nothing reported.
hata:
    End Sub

    Private Sub TreeView3_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView3.AfterSelect
        Dim SonSeçilenRTU As String
        ' A click on the PLC child counts as selecting its parent network, so moving between a
        ' network and its child does nothing.
        If TreeView3.SelectedNode.Level = 1 Then
            SonSeçilenRTU = TreeView3.SelectedNode.Parent.Text
        Else
            SonSeçilenRTU = TreeView3.SelectedNode.Text
        End If

        If RtuNodeOld = SonSeçilenRTU Then Exit Sub
        ' RtuNetGotur reads RtuNodeOld as the driver to write back, so it has to run before
        ' RtuNodeOld is overwritten.
        RtuNetGotur()
        RtuNodeOld = SonSeçilenRTU
        For Each TCP As Control In SplitContainer6.Panel2.Controls
            If TCP.Name = SonSeçilenRTU Then
                Dim Modbus_ As Object = TCP
                Modbus_.NotAvailableTagName(TaglistesiVer(Modbus_.Name))
                Modbus_.Visible = True
            Else
                TCP.Visible = False
            End If
        Next
    End Sub

    Private Sub TreeView3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView3.MouseUp
        If AnaSayfa.Connection_On.Visible = True Then
            Exit Sub
        End If
        ' The node under the cursor becomes the selection; on empty space it is Nothing.
        TreeView3.SelectedNode = TreeView3.GetNodeAt(e.X, e.Y)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            AddModbusNet.Enabled = True
            ' With no node under the cursor, reading Text fails and control jumps to hata, which
            ' disables Delete and Info but still shows the menu.
            On Error GoTo hata
            If TreeView3.SelectedNode.Text <> "" Then
                DeleteModbusNet.Enabled = True
            End If
            ' A PLC child cannot get further children, so Add is disabled for it.
            If TreeView3.SelectedNode.Level = 1 Then
                AddModbusNet.Enabled = False
            End If
            Modbus_info.Enabled = True
            ModbusMenu.Show(MousePosition)
            Exit Sub
hata:
            DeleteModbusNet.Enabled = False
            Modbus_info.Enabled = False
            ModbusMenu.Show(MousePosition)
        End If
    End Sub

    Private Sub RtuNetGotur()
        If AnaSayfa.Connection_On.Visible = True Then
            Exit Sub
        End If

        ' An empty RtuNodeOld means no driver has been shown yet, so there is nothing to write
        ' back.
        If RtuNodeOld = "" Then Exit Sub
        taglist_yap()
        For Each TCP As Control In SplitContainer6.Panel2.Controls
            If TCP.Name = RtuNodeOld Then
                Dim Modbus_ As Object = TCP
                ' If the driver reports an invalid tag list, the grid is left unchanged.
                If Modbus_.TagListErr_ = False Then
                    MsgBox("Invalid parameters! Tag List Cannot update.")
                    Exit Sub
                End If
                Dim Taglist As System.Array = Modbus_.TagList_()
                Dim TagIndex As Integer
                Try
                    ' The tag list is a two-dimensional array with 7 entries per tag, so Length /
                    ' 7 is the tag count. Entry 4 is the tag name, 5 the data type and 6 the value
                    ' passed to BoolIntGetir.
                    For i As Integer = 0 To Taglist.Length / 7 - 1
                        TagIndex = -1
                        TagIndex = Array.IndexOf((TagTableTagName), Taglist(4, i))
                        If TagIndex > -1 Then
                            ' Index lookups in TagTableTagName are used as grid row indexes, so
                            ' that array must follow the grid row order. A name that is already
                            ' used by another driver stops the update before any row is removed.
                            If Modbus_.Name <> DataGridView1.Rows(TagIndex).Cells(0).Value Then
                                MsgBox("Same tag name found! Tag List Cannot update.")
                                Exit Sub
                            End If
                        End If
                    Next
                Catch ex As Exception
                End Try
                'aramadan silinen tag int means
                Dim SilinecekSatir(DataGridView1.RowCount) As Integer
                ' Columns 1, 4, 6 and 7 of each old row are kept here so they can be put back
                ' after the rows are rebuilt.
                Dim RtuChange(DataGridView1.RowCount, 3) As String
                Dim İlkTagIndex As Integer = 0
                For z = 0 To DataGridView1.RowCount - 1
                    If Modbus_.Name = DataGridView1.Rows(z).Cells(0).Value Then
                        SilinecekSatir(İlkTagIndex) = z
                        RtuChange(İlkTagIndex, 0) = (DataGridView1.Rows(z).Cells(1).Value)
                        RtuChange(İlkTagIndex, 1) = (DataGridView1.Rows(z).Cells(4).Value)
                        RtuChange(İlkTagIndex, 2) = (DataGridView1.Rows(z).Cells(6).Value)
                        RtuChange(İlkTagIndex, 3) = (DataGridView1.Rows(z).Cells(7).Value)
                        İlkTagIndex = İlkTagIndex + 1
                    End If
                Next z
                Dim KulDegisVar As Integer
                For z = 0 To İlkTagIndex - 1
                    DataGridView1.Rows.Remove(DataGridView1.Rows(SilinecekSatir(z) - KulDegisVar))
                    KulDegisVar = KulDegisVar + 1
                Next z
                ' The new block goes where the driver's first old row was, so its place in the
                ' table is kept. If the driver had no rows, SilinecekSatir(0) is 0 and the block goes at the
                ' top.
                İlkTagIndex = SilinecekSatir(0)
                ' All inserts go at the same index, which leaves one block of blank rows for the
                ' new tags starting there.
                For z = 0 To (Taglist.Length / 7 - 1)
                    DataGridView1.Rows.Insert(İlkTagIndex)
                Next z
                KulDegisVar = 0
                Try
                    For i As Integer = 0 To (Taglist.Length / 7 - 1)


                        DataGridView1.Rows(İlkTagIndex + KulDegisVar).Cells(0).Value = Modbus_.Name
                        DataGridView1.Rows(İlkTagIndex + KulDegisVar).Cells(1).Value = Taglist(4, i)

                        ' Bcd and Long Bcd map to unsigned 16 and 32 bit grid types, and Date and
                        ' Time Of Day map to String. Every other type is copied as it is.
                        If Taglist(5, i) = "Bcd" Then
                            DataGridView1.Rows(İlkTagIndex + KulDegisVar).Cells(2).Value = "Usigned int16"
                        ElseIf Taglist(5, i) = "Long Bcd" Then
                            DataGridView1.Rows(İlkTagIndex + KulDegisVar).Cells(2).Value = "Usigned int32"
                        ElseIf Taglist(5, i) = "Date" Or Taglist(5, i) = "Time Of Day" Then
                            DataGridView1.Rows(İlkTagIndex + KulDegisVar).Cells(2).Value = "String"
                        Else
                            DataGridView1.Rows(İlkTagIndex + KulDegisVar).Cells(2).Value = Taglist(5, i)
                        End If
                        DataGridView1.Rows(İlkTagIndex + KulDegisVar).Cells(1).ReadOnly = True
                        DataGridView1.Rows(İlkTagIndex + KulDegisVar).Cells(2).ReadOnly = True

                        DataGridView1.Rows(İlkTagIndex + KulDegisVar).Cells(3).Value = BoolIntGetir(Taglist(6, i))
                        ' Column 4 first gets "Not Historical" and is then overwritten below for
                        ' tag names that existed before.
                        DataGridView1.Rows(İlkTagIndex + KulDegisVar).Cells(4).Value = ("Not Historical")
                        KulDegisVar = KulDegisVar + 1
                    Next
                Catch ex As Exception
                End Try
                ' tag_say runs before the lookups below, which search TagTableTagName for the
                ' rebuilt rows.
                tag_say()
                ' Old values are put back by tag name, so tags that were renamed or dropped lose
                ' them. The loop stops at the first unused slot.
                For i As Integer = 0 To RtuChange.Length - 1
                    If RtuChange(i, 0) = "" Then Exit Sub
                    TagIndex = -1
                    TagIndex = Array.IndexOf(Of String)(TagTableTagName, RtuChange(i, 0))
                    If TagIndex > -1 Then
                        DataGridView1.Rows(TagIndex).Cells(4).Value = (RtuChange(i, 1))
                        DataGridView1.Rows(TagIndex).Cells(6).Value = (RtuChange(i, 2))
                        DataGridView1.Rows(TagIndex).Cells(7).Value = (RtuChange(i, 3))
                    End If
                Next
                ' Only the control that matches RtuNodeOld is handled.
                Exit For
            End If
        Next
    End Sub

    Friend Sub RtuNetYap()
        Dim RtuDriverControl As String
        RtuNodeOld = ""
        For z = 0 To DataGridView1.RowCount - 1
            ' A driver is created each time column 0 differs from the row before it. A driver
            ' whose rows are not consecutive therefore gets one control per run.
            If RtuDriverControl <> DataGridView1.Rows(z).Cells(0).Value Then
                RtuDriverControl = DataGridView1.Rows(z).Cells(0).Value
                Dim strb As String() = Microsoft.VisualBasic.Split(DataGridView1.Rows(z).Cells(0).Value, "/")
                If strb.Length > 1 Then
                    ' For example, "Rtu Network / 3" splits into "Rtu Network " and " 3". The
                    ' leading space is dropped, giving "3" and the file name "RtuNet_3.rtu".
                    If strb(0) = "Rtu Network " Then
                        strb(1) = Mid(strb(1), 2, strb(1).Length - 1)
                        strb(0) = "RtuNet_" + strb(1)
                        Dim OpnPath As String = AnaSayfa.OpenFileDialog1.FileName
                        ' The settings folder is the opened project file path with its last four
                        ' characters removed.
                        OpnPath = Mid(OpnPath, 1, OpnPath.Length - 4)

                        Dim Strb2 As String = OpnPath + "\" + strb(0) + ".rtu"
                        Dim Modbus_Network = "Rtu Network / " + strb(1)
                        Dim RtuServer As New RtuServer.RtuServer_()
                        AddHandler RtuServer.ReadValue_, AddressOf RtuServer1_ReadValue_
                        AddHandler RtuServer.Connected_, AddressOf RtuServer1_Connected_
                        AddHandler RtuServer.GenericErr_, AddressOf RtuServer1_GenericErr_
                        AddHandler RtuServer.TimeOut_, AddressOf RtuServer1_TimeOut_
                        RtuServer.Name = Modbus_Network
                        RtuServer.LoadSettings_ = (Strb2)
                        RtuServer.FileMenu_ = False
                        RtuServer.ConnectButton_ = True
                        RtuServer.StatusStrip_ = True
                        RtuServer.ToolStrip_ = True
                        RtuServer.NotAvailableTagName(TaglistesiVer(RtuServer.Name))
                        RtuServer.Dock = DockStyle.Fill
                        RtuServer.ServerIp2Array = (ServerIp2Array)
                        RtuServer.ServerIpArray = (ServerIpArray)
                        SplitContainer6.Panel2.Controls.Add(RtuServer)
                        If AnaSayfa.Basic = True Then RtuServer.Licence_("Example Automation Ltd") = "LICENCE-KEY-PLACEHOLDER"
                        RtuServer.DerlemeZaman_(Now()) = AnaSayfa.DerlemeZaman
                        RtuServer.BringToFront()
                        ' Only a driver whose first row is row 0 stays visible; every later one
                        ' starts hidden.
                        If z > 0 Then
                            RtuServer.Visible = False
                        End If

                        TreeView3.Nodes.Add(Modbus_Network)
                        ' Selecting the new node raises AfterSelect, so the handler above runs for
                        ' each network added here. RtuNodeOld was cleared at the top, so the first
                        ' of these calls has no previous driver to write back.
                        TreeView3.SelectedNode = TreeView3.Nodes.Item(TreeView3.Nodes.Count - 1)
                        TreeView3.SelectedNode.ImageIndex = 1
                        TreeView3.SelectedNode.SelectedImageIndex = 1
                        ' A stored PLC description is found by the network's name and taken from
                        ' the same index of PlcInfoListArr.
                        Dim PlcNameListArrIndex As Integer = AnaSayfa.PlcNameListArr.IndexOf(TreeView3.SelectedNode.Text)
                        If PlcNameListArrIndex > -1 Then
                            TreeView3.SelectedNode.Nodes.Add(AnaSayfa.PlcInfoListArr.Item(PlcNameListArrIndex))
                            TreeView3.SelectedNode.Expand()
                        End If
                    End If
                End If
            End If
        Next z
    End Sub

    Friend Sub RtuNetKaydet()
        Dim SvPath As String = AnaSayfa.OpenFileDialog1.FileName
        SvPath = Mid(SvPath, 1, SvPath.Length - 4)
        For Each TCP As Control In SplitContainer6.Panel2.Controls
            ' Each control name is turned into a file path in the same way RtuNetYap builds it, so
            ' the saved files are the ones it loads. A name without "/" makes strb(1) fail, and
            ' that error leaves the method.
            Dim strb() As String = Microsoft.VisualBasic.Split(TCP.Name, "/")
            strb(1) = Mid(strb(1), 2, strb(1).Length - 1)
            strb(0) = "RtuNet_" + strb(1)
            Dim Strb2 As String = SvPath + "\" + strb(0) + ".rtu"
            Dim Modbus_ As Object = TCP
            Modbus_.SaveSettings_(Strb2)
        Next
    End Sub

    ''' <summary>
    ''' Turns off auto start and disconnects every driver in the panel.
    ''' </summary>
    Friend Sub RtuDisconnect()
        For Each TCP As Control In SplitContainer6.Panel2.Controls
            Dim Modbus_ As Object = TCP
            Modbus_.AutoStart_ = (False)
            Modbus_.Connect_() = False
        Next
    End Sub


    Public Function RtuConnec(ByVal connect As Boolean)
        Try
            If AnaSayfa.Basic = False Then
                MsgBox("You have a starter license! You can not using Plc driver.")
                Return (False)
            End If
            ' Each network node's background is reset to white before any driver is switched.
            For i As Integer = 0 To TreeView3.Nodes.Count - 1
                TreeView3.Nodes(i).BackColor = Color.White
            Next
            Dim SayHaa As Integer
            ' Every driver's tag list is checked first, so one bad list returns False before any
            ' driver is switched.
            For Each TCP As Control In SplitContainer6.Panel2.Controls
                Dim Modbus_ As Object = TCP
                SayHaa = SayHaa + 1
                If Modbus_.TagListErr_ = False Then
                    Return (False)
                End If
            Next
            SayHaa = 0
            For Each TCP As Control In SplitContainer6.Panel2.Controls
                Dim Modbus_ As Object = TCP
                Dim Taglist As System.Array = Modbus_.TagList_()
                ' Maps each driver tag to its row in the main table. Tags not found get -1.
                Dim MainTagIndex(Taglist.Length / 7 - 1) As Integer
                Dim tagindex As Integer
                ' Unknown tag names get -1 from Array.IndexOf.
                For i As Integer = 0 To Taglist.Length / 7 - 1
                    tagindex = -1
                    tagindex = Array.IndexOf((TagTableTagName), Taglist(4, i))
                    MainTagIndex(i) = tagindex
                Next
                Modbus_.MainTagIndex = MainTagIndex
                SayHaa = SayHaa + 1
                Modbus_.AutoStart_ = (connect)
                ' AutoStart_ and Connect_ both follow the argument, so the same call connects or
                ' disconnects the drivers.
                Modbus_.Connect_() = connect
            Next
        Catch ex As Exception
            Return (False)
        End Try
        Return (True)
    End Function

    Private Sub RtuServer1_Connected_(ByVal sender As Object, ByVal Status As Boolean)
        On Error GoTo hata
        If AnaSayfa.RuntimeAcik Then Exit Sub
        For i As Integer = 0 To TreeView3.Nodes.Count - 1
            ' The network node whose text equals the sender's name is set back to a white
            ' background. An error, such as a sender with no name member, ends the handler
            ' silently.
            If TreeView3.Nodes(i).Text = sender.name Then
                TreeView3.Nodes(i).BackColor = Color.White
            End If
        Next
hata:
    End Sub


End Class
