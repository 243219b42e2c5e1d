' Hosts the Profinet and Hostlink driver controls in split-container panels of the tag editor and
' keeps them in step with the DataGridView1 tag rows, the tree views and the driver settings
' files. ProfinetNetYap builds one Profinet control for each node in the grid, loading its
' settings from a .pnt file. ProfinetNetGotur writes one control's tag list back into the grid,
' and ProfinetNetKaydet saves each control's settings to the same path. ProfinetConnec builds each
' control's MainTagIndex map before starting it, and Profinet1_ReadValue_ relies on that map to
' pass values to ValueRead. The event handlers colour the matching tree node, and
' AddHostlink_Click adds a Hostlink control under the lowest free number.
Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

#Region "PROFİNET"
    'Profinet Net --------------------------------------------------------------------
    Private Sub ProfinetNetGotur()
        ' Nothing happens while the main page shows a live connection or when no Profinet node was
        ' previously selected.
        If AnaSayfa.Connection_On.Visible = True Then Exit Sub
        If ProfinetNodeOld = "" Then Exit Sub
        taglist_yap()

        Dim sender
        Dim i As Integer
        Dim say As Integer
        Dim sayi1() As Integer
        Dim sayi2(,) As String
        ' The control whose Name equals ProfinetNodeOld is the source; if none matches, the method
        ' returns before the grid is touched.
        For Each ctrl As Control In SplitContainer8.Panel2.Controls
            If ctrl.Name = ProfinetNodeOld Then
                sender = ctrl
                GoTo found
            End If
        Next
        Exit Sub

found:
        ' A control reporting False in TagListErr_ stops the update with a message and leaves the
        ' grid unchanged.
        If sender.TagListErr_ = False Then
            MsgBox("Invalid parameters! Tag List Cannot update.")
            Exit Sub
        End If


        'Tagların yerlerini değiştir
        Dim TagList As System.Array = sender.TagList_
        Try
            ' TagList is read as an 8-row, two-dimensional array, so Length / 8 is the tag count:
            ' 24 elements give tags 0 to 2. Row 4 holds the name, row 5 the data type and row 6
            ' the value passed to BoolIntGetir.
            For i = 0 To TagList.Length / 8 - 1
                Dim mainTagIdx As Integer = -1
                ' A name already in TagTableTagName is refused when that grid row belongs to
                ' another node. This assumes table index equals grid row index. Exceptions end the
                ' check silently.
                mainTagIdx = Array.IndexOf(Tag_Creator.TagTableTagName, TagList(4, i))

                If mainTagIdx > -1 Then
                    If sender.Name <> DataGridView1.Rows(mainTagIdx).Cells(0).Value Then
                        MsgBox("Same tag name found! Tag List Cannot update.")
                        Exit Sub
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

        ' sayi1 keeps the grid indices of this node's rows, and sayi2 keeps their columns 1, 4, 6
        ' and 7. ReDim makes both one longer than RowCount, so sayi2 always ends in an empty slot.
        ReDim sayi1(DataGridView1.RowCount)
        ReDim sayi2(DataGridView1.RowCount, 3)

        i = 0
        For sayi3 = 0 To DataGridView1.RowCount - 1
            If sender.Name = DataGridView1.Rows(sayi3).Cells(0).Value Then
                sayi1(i) = sayi3
                sayi2(i, 0) = DataGridView1.Rows(sayi3).Cells(1).Value
                sayi2(i, 1) = DataGridView1.Rows(sayi3).Cells(4).Value
                sayi2(i, 2) = DataGridView1.Rows(sayi3).Cells(6).Value
                sayi2(i, 3) = DataGridView1.Rows(sayi3).Cells(7).Value
                i = i + 1
            End If
        Next

        ' Each removal shifts later rows up by one, so the running count say is subtracted: rows
        ' 5, 6 and 7 are removed as 5, 5 and 5.
        For yenile = 0 To i - 1
            DataGridView1.Rows.Remove(DataGridView1.Rows(sayi1(yenile) - say))
            say = say + 1
        Next

        'tagları alttan yapıştır
        i = sayi1(0)
        ' Every insert uses the same index, which builds the new block where the node's first old
        ' row was. When the node had no rows, sayi1(0) is 0 and the block goes at the top.
        For yenile As Integer = 0 To TagList.Length / 8 - 1
            DataGridView1.Rows.Insert(i)
        Next

        say = 0
        Try
            For sayi3 As Integer = 0 To TagList.Length / 8 - 1
                DataGridView1.Rows(i + say).Cells(0).Value = sender.Name
                DataGridView1.Rows(i + say).Cells(1).Value = TagList(4, sayi3)
                ' Narrow and counter types are stored as 16-bit types, and date and time types as
                ' String. Any other type is copied unchanged.
                If TagList(5, sayi3) = "Usigned int8" Or TagList(5, sayi3) = "Counter" Then
                    DataGridView1.Rows(i + say).Cells(2).Value = "Usigned int16"
                ElseIf TagList(5, sayi3) = "Signed int8" Then
                    DataGridView1.Rows(i + say).Cells(2).Value = "Signed int16"
                ElseIf TagList(5, sayi3) = "Date" Or TagList(5, sayi3) = "Time" Or TagList(5, sayi3) = "Simatic Time" Or TagList(5, sayi3) = "Time Of Day" Then
                    DataGridView1.Rows(i + say).Cells(2).Value = "String"
                Else : DataGridView1.Rows(i + say).Cells(2).Value = TagList(5, sayi3)
                End If
                ' Name and type are locked in the grid, and column 4 starts as "Not Historical".
                ' The loop below restores the old settings for names that still exist.
                DataGridView1.Rows(i + say).Cells(1).ReadOnly = True
                DataGridView1.Rows(i + say).Cells(2).ReadOnly = True
                DataGridView1.Rows(i + say).Cells(3).Value = BoolIntGetir(TagList(6, sayi3))
                DataGridView1.Rows(i + say).Cells(4).Value = "Not Historical"
                say = say + 1
            Next
        Catch : End Try

        'kullanımalrı eski yerlerine yapıştır
        tag_say()
        ' Old settings return by name through TagTableTagName, so dropped or renamed tags lose
        ' them. The loop stops at the first empty name, which the extra ReDim slot guarantees.
        For sayi3 = 0 To sayi2.Length - 1
            If sayi2(sayi3, 0) = "" Then Exit Sub

            Dim mainTagIdx As Integer = -1
            mainTagIdx = Array.IndexOf(Tag_Creator.TagTableTagName, sayi2(sayi3, 0))

            If mainTagIdx > -1 Then
                DataGridView1.Rows(mainTagIdx).Cells(4).Value = sayi2(sayi3, 1)
                DataGridView1.Rows(mainTagIdx).Cells(6).Value = sayi2(sayi3, 2)
                DataGridView1.Rows(mainTagIdx).Cells(7).Value = sayi2(sayi3, 3)
            End If
        Next
    End Sub

    Friend Sub ProfinetNetYap()
        ProfinetNodeOld = ""

        Dim oldnode As String

        Dim NodeDetails() As String
        Dim ProfinetNode As String
        Dim Profile As String

        'Profile ile parametreli Profinetleri ekle
        For i = 0 To DataGridView1.RowCount - 1
            ' Grid rows for a node must be consecutive, because a new group starts only when
            ' column 0 differs from the previous row.
            If oldnode <> DataGridView1.Rows(i).Cells(0).Value Then
                oldnode = DataGridView1.Rows(i).Cells(0).Value
                ' Splitting "Profinet / 3" gives "Profinet " and " 3", and Mid drops the leading
                ' space. The settings file for "plant.prj" is then "plant\Profinet_3.pnt", from
                ' the project path without its four-character extension.
                NodeDetails = Microsoft.VisualBasic.Split(DataGridView1.Rows(i).Cells(0).Value, "/")
                If NodeDetails.Length > 1 Then
                    If NodeDetails(0) = "Profinet " Then

                        NodeDetails(1) = Mid(NodeDetails(1), 2, NodeDetails(1).Length - 1)
                        NodeDetails(0) = "Profinet_" + NodeDetails(1)
                        Profile = AnaSayfa.OpenFileDialog1.FileName
                        Profile = Mid(Profile, 1, Profile.Length - 4)
                        Profile = Profile & "\" & NodeDetails(0) & ".pnt"

                        ProfinetNode = "Profinet / " & NodeDetails(1)

                        Dim myProfinet = New Profinet.Profinet

                        AddHandler myProfinet.ReadValue_, AddressOf Profinet1_ReadValue_
                        AddHandler myProfinet.Connected_, AddressOf Profinet1_Connected_
                        AddHandler myProfinet.GenericErr_, AddressOf Profinet1_GenericErr_
                        AddHandler myProfinet.TimeOut_, AddressOf Profinet1_TimeOut_

                        myProfinet.Name = ProfinetNode
                        myProfinet.LoadSettings_ = Profile
                        myProfinet.FileMenu_ = False
                        myProfinet.ConnectButton_ = True
                        myProfinet.StatusStrip_ = True
                        myProfinet.ToolStrip_ = True
                        myProfinet.NotAvailableTagName(TaglistesiVer(myProfinet.Name))

                        myProfinet.Dock = DockStyle.Fill
                        SplitContainer8.Panel2.Controls.Add(myProfinet)
                        If AnaSayfa.Basic = True Then myProfinet.Licence_("Sample Automation Ltd") = "PROFINET-LICENCE-KEY"
                        myProfinet.DerlemeZaman_(Now) = AnaSayfa.DerlemeZaman
                        myProfinet.BringToFront()

                        ' Only a control created at grid row 0 stays visible; every later one is
                        ' hidden behind it.
                        If i > 0 Then myProfinet.Visible = False

                        'PLC listesine ekle
                        TreeView6.Nodes.Add(ProfinetNode)
                        ' The new node is selected so that the lines below can set its image and
                        ' child entry.
                        TreeView6.SelectedNode = TreeView6.Nodes.Item(TreeView6.Nodes.Count - 1)

                        'PLC liste resmeini ver
                        TreeView6.SelectedNode.ImageIndex = 1
                        TreeView6.SelectedNode.SelectedImageIndex = 1

                        ' When the node text is in PlcNameListArr, the entry at the same index in
                        ' PlcInfoListArr is added as an expanded child.
                        Dim index As Integer = AnaSayfa.PlcNameListArr.IndexOf(TreeView6.SelectedNode.Text)

                        If index > -1 Then
                            TreeView6.SelectedNode.Nodes.Add(AnaSayfa.PlcInfoListArr(index))
                            TreeView6.SelectedNode.Expand()
                        End If

                    End If
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Derives the same .pnt path as ProfinetNetYap, so the two name rules must stay identical.
    ''' Every control in the panel must have a Name containing "/".
    ''' </summary>
    Friend Sub ProfinetNetKaydet()
        Dim Profile As String = AnaSayfa.OpenFileDialog1.FileName
        Profile = Mid(Profile, 1, Profile.Length - 4)

        For Each sender In SplitContainer8.Panel2.Controls
            Dim NodeDetails() As String = Microsoft.VisualBasic.Split(sender.Name, "/")
            NodeDetails(1) = Mid(NodeDetails(1), 2, NodeDetails(1).Length - 1)
            NodeDetails(0) = "Profinet_" & NodeDetails(1)
            Dim PntFile As String = Profile & "\" & NodeDetails(0) & ".pnt"
            sender.SaveSettings_(PntFile)
        Next
    End Sub

    ''' <summary>
    ''' Turns off AutoStart_ as well as Connect_ on each control.
    ''' </summary>
    Friend Sub ProfinetDisconnect()
        Dim sender

        For Each sender In SplitContainer8.Panel2.Controls
            sender.AutoStart_ = False
            sender.Connect_ = False
        Next
    End Sub

    ''' <summary>
    ''' Returns False on a failed license check, on the first control with a bad tag list, or on any
    ''' exception. It returns True once every control has been configured.
    ''' </summary>
    Public Function ProfinetConnec(ByVal connect As Boolean)
        Try
            If AnaSayfa.Basic = False Then
                MsgBox("You have a starter license! You can not using Plc driver.")
                Return False
            End If

            For ss1 = 0 To TreeView6.Nodes.Count - 1
                ' All tree nodes are reset to white; the event handlers recolour them once the
                ' drivers report back.
                TreeView6.Nodes(ss1).BackColor = Color.White
            Next

            Dim sender
            Dim say2 As Integer = 0

            ' Every control is checked before any is started, so one bad tag list prevents all
            ' connections.
            For Each sender In SplitContainer8.Panel2.Controls
                say2 = say2 + 1
                If sender.TagListErr_ = False Then Return False
            Next


            say2 = 0
            For Each sender In SplitContainer8.Panel2.Controls

                Dim myArray As System.Array = sender.TagList_

                ' Maps each driver tag index to its TagTableTagName index, or -1 if the name is
                ' absent: driver tag 2 named "Level" at table index 17 gives MainTagIdx(2) = 17.
                Dim MainTagIdx(0 To (myArray.Length / 8 - 1)) As Integer


                For yenile As Integer = 0 To myArray.Length / 8 - 1
                    Dim tagIdx As Integer = -1

                    tagIdx = Array.IndexOf(Tag_Creator.TagTableTagName, myArray(4, yenile))
                    MainTagIdx(yenile) = tagIdx
                Next

                sender.MainTagIndex = MainTagIdx
                say2 += 1

                sender.AutoStart_ = connect
                sender.Connect_ = connect
            Next

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Skipped while RuntimeAcik is True; On Error jumps to the end, so failures are ignored. A
    ''' connection turns every node with the control's name white.
    ''' </summary>
    Private Sub Profinet1_Connected_(ByVal sender As Object, ByVal Status As Boolean)
        On Error GoTo err
        If AnaSayfa.RuntimeAcik = True Then Exit Sub

        For ss1 = 0 To TreeView6.Nodes.Count - 1
            If TreeView6.Nodes(ss1).Text = sender.name Then TreeView6.Nodes(ss1).BackColor = Color.White
        Next
err:
    End Sub

    ''' <summary>
    ''' A timeout marks every node with the control's name in salmon.
    ''' </summary>
    Private Sub Profinet1_TimeOut_(ByVal sender As Object)
        On Error GoTo err
        If AnaSayfa.RuntimeAcik = True Then Exit Sub

        For ss1 = 0 To TreeView6.Nodes.Count - 1
            If TreeView6.Nodes(ss1).Text = sender.name Then TreeView6.Nodes(ss1).BackColor = Color.Salmon
        Next
err:
    End Sub

    ''' <summary>
    ''' An error marks only the first matching node in salmon.
    ''' </summary>
    Private Sub Profinet1_GenericErr_(ByVal sender As Object, ByVal Message As String)
        On Error GoTo err
        If AnaSayfa.RuntimeAcik = True Then Exit Sub

        For ss1 = 0 To TreeView6.Nodes.Count - 1
            If TreeView6.Nodes(ss1).Text = sender.name Then
                TreeView6.Nodes(ss1).BackColor = Color.Salmon
                Exit For
            End If
        Next
err:
    End Sub

    ''' <summary>
    ''' Values are dropped unless Connected is True, and TagId must index the map built by
    ''' ProfinetConnec. Tags with no table entry (-1) are skipped.
    ''' </summary>
    Private Sub Profinet1_ReadValue_(ByVal sender As Object, ByVal TagId As UInteger, ByVal Value As String)
        If Connected = False Then Exit Sub
        Dim tagId1 As Integer = sender.MainTagIndex(TagId)
        If tagId1 < 0 Then Exit Sub
        ValueRead(tagId1, Value)
    End Sub
#End Region
#Region "HOSTLINK"
    ''' <summary>
    ''' Finds the lowest unused number by restarting the scan whenever an existing node uses the
    ''' current one: with nodes 1 and 3, it tries 1, then settles on 2.
    ''' </summary>
    Private Sub AddHostlink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddHostlink.Click
        Dim HostlinkNo As Integer
again:
        HostlinkNo += 1

        For i = 0 To TreeView7.Nodes.Count - 1
            Dim NodeDetails As String() = Microsoft.VisualBasic.Split(TreeView7.Nodes.Item(i).Text, "/")
            ' The text after "/" without its leading space is compared with the Integer through VB
            ' conversion; every node text must contain "/".
            If HostlinkNo = Mid(NodeDetails(1), 2, NodeDetails(1).Length - 1) Then GoTo again
        Next

        Dim HostlinkNode = "Hostlink / " & HostlinkNo & ""

        Dim myHostlink = New HostLink.HostLink_

        AddHandler myHostlink.ReadValue_, AddressOf Hostlink1_ReadValue_
        AddHandler myHostlink.Connected_, AddressOf Hostlink1_Connected_
        AddHandler myHostlink.GenericErr_, AddressOf Hostlink1_GenericErr_
        AddHandler myHostlink.TimeOut_, AddressOf Hostlink1_TimeOut_

        myHostlink.Name = HostlinkNode
        myHostlink.FileMenu_ = False
        myHostlink.ConnectButton_ = True
        myHostlink.StatusStrip_ = True
        myHostlink.ToolStrip_ = True
        myHostlink.NotAvailableTagName(TaglistesiVer(myHostlink.Name))

        myHostlink.Dock = DockStyle.Fill
        SplitContainer9.Panel2.Controls.Add(myHostlink)
        myHostlink.Licence_("Sample Automation Ltd") = "HOSTLINK-LICENCE-KEY"
        myHostlink.DerlemeZaman_(Now) = AnaSayfa.DerlemeZaman
        myHostlink.BringToFront()

        'PLC listesine ekle
        TreeView7.Nodes.Add(HostlinkNode)
        TreeView7.SelectedNode = TreeView7.Nodes.Item(TreeView7.Nodes.Count - 1)

        'PLC liste resmeini ver
        TreeView7.SelectedNode.ImageIndex = 1
        TreeView7.SelectedNode.SelectedImageIndex = 1

        ' Hostlink_Default.hst next to the executable is loaded when it exists; otherwise the new
        ' control keeps its own defaults.
        Dim Profile = Application.ExecutablePath

        Profile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Profile), "Hostlink_Default.hst")
        If My.Computer.FileSystem.FileExists(Profile) = True Then myHostlink.LoadSettings_ = Profile
    End Sub

#End Region

End Class
