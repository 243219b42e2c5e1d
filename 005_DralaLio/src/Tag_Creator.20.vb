' Manages the Hostlink driver panels on the tag editor form. The tree lists PLC nodes, and each
' level-0 node is matched by name to a HostLink control docked in the split container's right
' panel. The main tag grid groups its rows by the PLC name in column 0. HostlinkNetYap builds the
' controls and tree nodes from the grid at load. HostlinkNetGotur copies a driver's tag list back
' into the grid when the user leaves that node, and HostlinkNetKaydet, HostlinkConnec and
' HostlinkDisconnect walk every control in the panel. Control names, tree node text and grid
' column 0 must match exactly, and HostlinkNodeOld holds the name of the node last shown.
Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

#Region "HOSTLINK EVENTLERİ"
    Private Sub Host_info_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Host_info.Click
        On Error Resume Next
        Dim OutPut As String = ""
        ' A level-0 node is a PLC whose single child (index 0) holds free-text network
        ' information, so the dialog either creates that child or edits it. On a child node, the
        ' child's own text is edited.
        If TreeView7.SelectedNode.Level = 0 Then
            If TreeView7.SelectedNode.Nodes.Count = 0 Then
                OutPut = InputBox("", "Network information", "Plc 1", 100, 100)
                ' Empty input, which is also what InputBox returns on Cancel, leaves the tree
                ' unchanged. So does text that begins with a space.
                If OutPut = "" Or OutPut.StartsWith(" ") Then
                    Exit Sub
                Else
                    TreeView7.SelectedNode.Nodes.Add(OutPut)
                End If
                ' Image index 0 marks an info child, while HostlinkNetYap gives PLC nodes image
                ' index 1.
                TreeView7.SelectedNode.Nodes(0).ImageIndex = 0
                TreeView7.SelectedNode.Nodes(0).SelectedImageIndex = 0
                TreeView7.SelectedNode.Expand()
            Else
                OutPut = InputBox("", "Network information", TreeView7.SelectedNode.Nodes(0).Text, 100, 100)
                If OutPut = "" Or OutPut.StartsWith(" ") Then
                    Exit Sub
                Else
                    TreeView7.SelectedNode.Nodes(0).Text = OutPut
                End If
                TreeView7.SelectedNode.Expand()
            End If
        Else
            OutPut = InputBox("", "Network information", TreeView7.SelectedNode.Text, 100, 100)
            If OutPut = "" Or OutPut.StartsWith(" ") Then
                Exit Sub
            Else
                TreeView7.SelectedNode.Text = OutPut
            End If
        End If
    End Sub
    Private Sub DeleteHostlink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteHostlink.Click
        Dim Remove_index As Integer
        Dim plcsay, Silsay As Integer
        On Error GoTo Hata
        ' Deleting a child node removes only the info text. Deleting a PLC node also drops its
        ' grid rows and its driver control.
        If TreeView7.SelectedNode.Text = "" Then
            Exit Sub
        ElseIf TreeView7.SelectedNode.Level = 1 Then
            TreeView7.SelectedNode.Remove()
            Exit Sub
        End If
        ' Collects, in ascending order, the indices of grid rows whose column 0 equals the PLC
        ' name.
        Dim SelectTaglar(DataGridView1.RowCount) As Integer
        For plcsay = 0 To DataGridView1.RowCount - 1
            If TreeView7.SelectedNode.Text = DataGridView1.Rows(plcsay).Cells(0).Value Then
                SelectTaglar(Remove_index) = plcsay
                Remove_index += 1
            End If
        Next
        For plcsay = 0 To Remove_index - 1
            ' Each removal shifts later rows up by one, so the stored index is reduced by the
            ' number already removed. For example, matches at 3, 4 and 7 are removed at 3, 3 and
            ' 5.
            DataGridView1.Rows.Remove(DataGridView1.Rows(SelectTaglar(plcsay) - Silsay))
            Silsay += 1
        Next
        For Each ctrl As Control In SplitContainer9.Panel2.Controls
            If ctrl.Name = TreeView7.SelectedNode.Text Then
                SplitContainer9.Panel2.Controls.Remove(ctrl)
                ' The handlers attached in HostlinkNetYap are detached before disposal, so this
                ' form stops receiving the control's events.
                Dim Host As HostLink.HostLink_ = TryCast(ctrl, HostLink.HostLink_)
                If Host IsNot Nothing Then
                    RemoveHandler Host.ReadValue_, AddressOf Hostlink1_ReadValue_
                    RemoveHandler Host.Connected_, AddressOf Hostlink1_Connected_
                    RemoveHandler Host.GenericErr_, AddressOf Hostlink1_GenericErr_
                    RemoveHandler Host.TimeOut_, AddressOf Hostlink1_TimeOut_
                End If
                ctrl.Dispose()
                TreeView7.SelectedNode.Remove()
                If TreeView7.Nodes.Count > 0 Then
                    TreeView7.SelectedNode = TreeView7.Nodes(0)
                End If
                ' The loop ends after the first match, so at most one control with this name is
                ' removed. Afterwards the first tree node is selected.
                Exit Sub
            End If
        Next
' Any error, including a click with no node selected, jumps here and ends the handler silently.
Hata:
    End Sub
    Private Sub TreeView7_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView7.AfterSelect
        Dim Node As String
        Dim Net As Object
        ' A PLC node and its info child both resolve to the PLC name, so moving between them does
        ' not reload the panel.
        If TreeView7.SelectedNode.Level = 1 Then
            Node = TreeView7.SelectedNode.Parent.Text
        Else
            Node = TreeView7.SelectedNode.Text
        End If
        If HostlinkNodeOld = Node Then Exit Sub
        ' The tag list of the previously shown driver is merged back into the grid first.
        ' HostlinkNodeOld must still hold the old name at that point, so it is updated only
        ' afterwards.
        HostlinkNetGotur()
        HostlinkNodeOld = Node

        For Each ctrl As Control In SplitContainer9.Panel2.Controls
            If ctrl.Name = Node Then
                Net = ctrl
                ' The matching control is late-bound through Object. It receives the tag names
                ' from TaglistesiVer and becomes the only visible control in the panel.
                Net.NotAvailableTagName(TaglistesiVer(Net.Name))
                Net.Visible = True
            Else
                ctrl.Visible = False
            End If
        Next
    End Sub
    Private Sub TreeView7_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView7.MouseUp
        ' While Connection_On is visible, the tree ignores mouse-up, so selection and the context
        ' menu are locked.
        If AnaSayfa.Connection_On.Visible = True Then Exit Sub
        ' GetNodeAt returns Nothing over empty space. Reading SelectedNode.Text then raises an
        ' error, and the Hata branch shows the menu with only the add item enabled.
        TreeView7.SelectedNode = TreeView7.GetNodeAt(e.X, e.Y)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            AddHostlink.Enabled = True
            On Error GoTo Hata
            If TreeView7.SelectedNode.Text <> "" Then DeleteHostlink.Enabled = True
            ' An info child cannot receive another child, so adding is disabled on level 1.
            If TreeView7.SelectedNode.Level = 1 Then AddHostlink.Enabled = False
            Host_info.Enabled = True
            HostlinkMenu.Show(MousePosition)
            Exit Sub
Hata:
            DeleteHostlink.Enabled = False
            Host_info.Enabled = False
            HostlinkMenu.Show(MousePosition)
        End If
    End Sub
    Private Sub HostlinkNetGotur()
        ' Nothing is merged while a connection is active, or before any node has been shown.
        If AnaSayfa.Connection_On.Visible Then Exit Sub 'ACIK ISE GUNCELLEME YAPMA
        If HostlinkNodeOld = "" Then Exit Sub
        taglist_yap()
        Dim ctrl1 As Object = Nothing
        For Each ctrl As Control In SplitContainer9.Panel2.Controls
            If ctrl.Name = HostlinkNodeOld Then
                ctrl1 = ctrl
                Exit For
            End If
        Next
        If ctrl1 Is Nothing Then Exit Sub
        ' When TagListErr_ is False, the message is shown and the grid is left as it is.
        If ctrl1.TagListErr_ = False Then
            MsgBox("Invalid parameters! Tag List Cannot update.")
            Exit Sub
        End If
        Dim TagList As Array = ctrl1.TagList_
        Dim plcsay, c As Integer
        Dim Sayi As Integer = -1
        Dim Tarray() As Integer
        Dim Plctakiler(,) As String
        Try
            ' TagList_ is two-dimensional with 7 fields per tag, so Length / 7 gives the tag
            ' count. Field 4 is the name, field 5 the type and field 6 goes to BoolIntGetir. For
            ' example, a Length of 21 gives tags 0 to 2.
            For plcsay = 0 To CInt(TagList.Length / 7 - 1)
                Sayi = -1
                ' A name that already belongs to a row of another PLC aborts the update. An error
                ' inside this loop is swallowed, and the update continues.
                Sayi = Array.IndexOf(TagTableTagName, TagList(4, plcsay))
                If Sayi > -1 Then
                    If ctrl1.Name <> DataGridView1.Rows(Sayi).Cells(0).Value Then
                        MsgBox("Same tag name found! Tag List Cannot update.")
                        Exit Sub
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
        ' This PLC's rows are collected together with columns 1, 4, 6 and 7, so those settings can
        ' be restored after the rows are rebuilt.
        ReDim Tarray(DataGridView1.RowCount)
        ReDim Plctakiler(DataGridView1.RowCount, 3)
        c = 0
        For plcsay = 0 To DataGridView1.RowCount - 1
            If ctrl1.Name = DataGridView1.Rows(plcsay).Cells(0).Value Then
                Tarray(c) = plcsay 'Secilen tagların indekslerini havuzda tut
                Plctakiler(c, 0) = DataGridView1.Rows(plcsay).Cells(1).Value ' bunları sonra ekle
                Plctakiler(c, 1) = DataGridView1.Rows(plcsay).Cells(4).Value
                Plctakiler(c, 2) = DataGridView1.Rows(plcsay).Cells(6).Value
                Plctakiler(c, 3) = DataGridView1.Rows(plcsay).Cells(7).Value
                c += 1
            End If
        Next
        Dim silsay As Integer = 0
        For plcsay = 0 To c - 1
            ' Removal uses the same shifting index as in DeleteHostlink.
            DataGridView1.Rows.Remove(DataGridView1.Rows(Tarray(plcsay) - silsay))
            silsay += 1
        Next

        ' New rows are inserted at the position of the first old row, so the PLC's block keeps its
        ' place in the grid. Each Insert at the same index pushes the earlier blank rows down,
        ' giving one blank row per tag.
        Sayi = Tarray(0)
        For plcsay = 0 To CInt(TagList.Length / 7 - 1)
            DataGridView1.Rows.Insert(Sayi)
        Next

        c = 0
        Try
            For plcsay = 0 To CInt(TagList.Length / 7 - 1)

                DataGridView1.Rows(Sayi + c).Cells(0).Value = ctrl1.Name

                DataGridView1.Rows(Sayi + c).Cells(1).Value = TagList(4, plcsay)
                ' Driver types with no grid equivalent are mapped: Bcd to a 16-bit unsigned type,
                ' Long Bcd to 32-bit, and Date and Time Of Day to String. Any other type is copied
                ' as it is.
                If TagList(5, plcsay) = "Bcd" Then
                    DataGridView1.Rows(Sayi + c).Cells(2).Value = "Usigned int16"
                ElseIf TagList(5, plcsay) = "Long Bcd" Then
                    DataGridView1.Rows(Sayi + c).Cells(2).Value = "Usigned int32"
                ElseIf TagList(5, plcsay) = "Date" Or TagList(5, plcsay) = "Time Of Day" Then
                    DataGridView1.Rows(Sayi + c).Cells(2).Value = "String"
                Else
                    DataGridView1.Rows(Sayi + c).Cells(2).Value = TagList(5, plcsay)
                End If
                ' Name and type come from the driver, so they are made read-only in the grid.
                DataGridView1.Rows(Sayi + c).Cells(1).ReadOnly = True
                DataGridView1.Rows(Sayi + c).Cells(2).ReadOnly = True

                DataGridView1.Rows(Sayi + c).Cells(3).Value = BoolIntGetir(TagList(6, plcsay))

                ' Every rebuilt row starts as Not Historical. Saved values replace this below when
                ' a tag name is found again.
                DataGridView1.Rows(Sayi + c).Cells(4).Value = "Not Historical"
                c += 1
            Next
        Catch ex As Exception
        End Try

        tag_say()

        For plcsay = 0 To Plctakiler.Length - 1
            ' The loop ends at the first unused slot, because an unset string compares equal to
            ' "".
            If Plctakiler(plcsay, 0) = "" Then Exit Sub
            Sayi = -1
            ' Saved settings are matched by tag name through TagTableTagName. A tag that is still
            ' present gets its columns 4, 6 and 7 back, and a renamed tag does not.
            Sayi = Array.IndexOf(TagTableTagName, Plctakiler(plcsay, 0))

            If Sayi > -1 Then
                DataGridView1.Rows(Sayi).Cells(4).Value = Plctakiler(plcsay, 1)
                DataGridView1.Rows(Sayi).Cells(6).Value = Plctakiler(plcsay, 2)
                DataGridView1.Rows(Sayi).Cells(7).Value = Plctakiler(plcsay, 3)

            End If

        Next
    End Sub
    Friend Sub HostlinkNetYap()
        HostlinkNodeOld = ""
        Dim PlcNode, g As String
        Dim plcname() As String
        For plcsay As Integer = 0 To DataGridView1.RowCount - 1
            ' A driver control is created only when column 0 differs from the previous row's
            ' value, so each PLC's rows are expected to be contiguous.
            If PlcNode <> DataGridView1.Rows(plcsay).Cells(0).Value Then
                PlcNode = DataGridView1.Rows(plcsay).Cells(0).Value
                ' Only names of the form "Hostlink / X" are handled. Splitting on "/" gives
                ' "Hostlink " and " X", and the leading space is dropped. The settings path is the
                ' project path without its last 4 characters, plus \Hostlink_X.hst; for example,
                ' C:\p\a.prj with "Hostlink / Plc1" loads C:\p\a\Hostlink_Plc1.hst.
                plcname = Split(DataGridView1.Rows(plcsay).Cells(0).Value, "/")
                If plcname.Length > 1 Then
                    If plcname(0) = "Hostlink " Then
                        plcname(1) = Mid(plcname(1), 2, plcname(1).Length - 1)
                        plcname(0) = "Hostlink_" & plcname(1)
                        g = AnaSayfa.OpenFileDialog1.FileName
                        g = Mid(g, 1, g.Length - 4)
                        g = g & "\" & plcname(0) & ".hst"
                        Dim Name_ As String = "Hostlink / " & plcname(1)

                        ' Event handlers are attached here and detached in DeleteHostlink.
                        Dim Host As New HostLink.HostLink_
                        AddHandler Host.ReadValue_, AddressOf Hostlink1_ReadValue_
                        AddHandler Host.Connected_, AddressOf Hostlink1_Connected_
                        AddHandler Host.GenericErr_, AddressOf Hostlink1_GenericErr_
                        AddHandler Host.TimeOut_, AddressOf Hostlink1_TimeOut_

                        Host.Name = Name_
                        Host.LoadSettings_ = g
                        Host.FileMenu_ = False
                        Host.ConnectButton_ = True
                        Host.StatusStrip_ = True
                        Host.ToolStrip_ = True
                        Host.NotAvailableTagName(TaglistesiVer(Host.Name))
                        Host.Dock = System.Windows.Forms.DockStyle.Fill
                        SplitContainer9.Panel2.Controls.Add(Host)
                        If AnaSayfa.Basic = True Then Host.Licence_("Bralario Kontrol Sistemleri") = "LICENSE-KEY-PLACEHOLDER"
                        Host.DerlemeZaman_(Now) = AnaSayfa.DerlemeZaman
                        Host.BringToFront()
                        ' A control is left visible only when it comes from grid row 0. Others
                        ' stay hidden until their node is selected.
                        If plcsay > 0 Then Host.Visible = False
                        TreeView7.Nodes.Add(Name_)

                        TreeView7.SelectedNode = TreeView7.Nodes(TreeView7.Nodes.Count - 1)
                        TreeView7.SelectedNode.ImageIndex = 1
                        TreeView7.SelectedNode.SelectedImageIndex = 1

                        ' Stored network information for this PLC is found by node text in
                        ' PlcNameListArr. It is taken from the same index in PlcInfoListArr and
                        ' becomes the info child.
                        Dim index As Integer = AnaSayfa.PlcNameListArr.IndexOf(TreeView7.SelectedNode.Text)
                        If index > -1 Then
                            TreeView7.SelectedNode.Nodes.Add(AnaSayfa.PlcInfoListArr.Item(index))
                            TreeView7.SelectedNode.Expand()
                        End If
                    End If
                End If
            End If
        Next

    End Sub
    Friend Sub HostlinkNetKaydet()
        Dim a As String
        Dim Net As Object
        Dim g As String = AnaSayfa.OpenFileDialog1.FileName
        ' File paths are built the same way HostlinkNetYap reads them, so saved settings are found
        ' on the next load. Each control name is split as "Hostlink / X".
        g = Mid(g, 1, g.Length - 4)
        Dim PlcName() As String
        For Each ctrl As Control In SplitContainer9.Panel2.Controls
            Net = ctrl
            PlcName = Split(Net.Name, "/")
            PlcName(1) = Mid(PlcName(1), 2, PlcName(1).Length - 1)
            PlcName(0) = "Hostlink_" & PlcName(1)
            a = g & "\" & PlcName(0) & ".hst"
            Net.SaveSettings_(a)
        Next
    End Sub
    Friend Sub HostlinkDisconnect()
        Dim Net As Object
        For Each ctrl As Control In SplitContainer9.Panel2.Controls
            Net = ctrl
            ' AutoStart_ and Connect_ are both set to False for every control in the panel.
            Net.AutoStart_ = False
            Net.Connect_ = False
        Next
    End Sub
    Public Function HostlinkConnec(ByVal connect As Boolean)
        Dim Net As Object
        Try
            ' Returns False without connecting when Basic is False, when any driver's TagListErr_
            ' is False, or on any exception. Otherwise it gives each driver a map from its tags to
            ' grid rows and sets AutoStart_ and Connect_ to the requested state.
            If AnaSayfa.Basic = False Then
                MsgBox("You have a starter license! You can not using Plc driver.")
                Return False
            End If
            Dim Sayi As Integer
            For Sayi = 0 To TreeView7.Nodes.Count - 1
                ' Every node is reset to white, and Hostlink1_Connected_ later sets the reporting
                ' node to white as well.
                TreeView7.Nodes(Sayi).BackColor = Color.White
            Next
            Dim videx As Integer
            ' All tag lists are checked before any driver is changed, so a single bad list leaves
            ' every driver untouched.
            For Each ctrl As Control In SplitContainer9.Panel2.Controls
                Net = ctrl
                videx += 1
                If Net.TagListErr_ = False Then Return False
            Next
            videx = 0
            For Each ctrl As Control In SplitContainer9.Panel2.Controls
                Net = ctrl
                Dim Veri As Array = Net.TagList_
                ' This maps each driver tag position to its row in the main tag table. A name that
                ' is not found gets -1.
                Dim MainTagIndex(CInt(Veri.Length / 7 - 1)) As Integer
                For TagSayi As Integer = 0 To CInt(Veri.Length / 7 - 1)
                    Sayi = -1
                    Sayi = Array.IndexOf(TagTableTagName, Veri(4, TagSayi))
                    MainTagIndex(TagSayi) = Sayi
                Next
                ' The map is assigned to the late-bound MainTagIndex property of the driver
                ' control.
                Net.MainTagIndex = MainTagIndex
                videx += 1

                Net.AutoStart_ = connect
                Net.Connect_ = connect
            Next
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    Private Sub Hostlink1_Connected_(ByVal sender As System.Object, ByVal Status As Boolean)
        On Error GoTo ERR
        ' The handler is ignored while the runtime is open. Otherwise the node whose text equals
        ' the sender's name is painted white, and any error ends the handler silently.
        If AnaSayfa.RuntimeAcik Then Exit Sub
        For SAYI As Integer = 0 To TreeView7.Nodes.Count - 1
            If TreeView7.Nodes(SAYI).Text = sender.name Then
                TreeView7.Nodes(SAYI).BackColor = Color.White
            End If
        Next
ERR:
    End Sub
#End Region

End Class
