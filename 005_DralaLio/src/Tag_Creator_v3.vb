' Keeps PLC driver controls and the tag grid DataGridView1 in step. PpiConnec checks every driver
' in SplitContainer1.Panel2 and builds a per-driver map from tag position to the tag's index in
' TagTableTagName. It then starts or stops the drivers, and ReadValue_ events use that map to pass
' values to ValueRead. Rtu Slave networks are RtuSlave controls in SplitContainer7.Panel2. Each
' control's Name equals its root node text in TreeView5, which is how selection, deletion and tag
' sync find it. When the selected network changes, RtuSlvNetGotur first copies the previously
' shown network's tag list into the grid.
Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "System Functions"

    ''' <summary>
    ''' Returns True only when every driver passed the check and the loop finished. A starter
    ''' license (AnaSayfa.Basic False) or any exception returns False.
    ''' </summary>
    Function PpiConnec(ByVal connect As Boolean)

        Try

            If AnaSayfa.Basic = False Then
                MsgBox("You have a starter license! You can not using Plc driver.")
                Return False
            End If

            Dim a As Integer

            ' Clears salmon marks left by TimeOut_ or GenericErr_ before drivers are started
            ' again.
            For a = 0 To TreeView4.Nodes.Count - 1
                TreeView4.Nodes(a).BackColor = Color.White
            Next

            Dim Ctrl1 As Object
            Dim CtrlCount As Integer

            ' The first pass only checks TagListErr_, so one invalid tag list returns before any
            ' driver's map or connection flag is changed.
            For Each control As Control In SplitContainer1.Panel2.Controls
                Ctrl1 = control
                CtrlCount = CtrlCount + 1
                If Ctrl1.TagListErr_ = False Then
                    Return False
                End If
            Next

            CtrlCount = 0

            Dim Control1 As Control

            For Each Control1 In SplitContainer1.Panel2.Controls

                Ctrl1 = Control1
                Dim ArrayTemp As Array
                ArrayTemp = Ctrl1.TagList_
                ' TagList_ here holds 7 fields per tag, so Length / 7 is the tag count, and 70
                ' elements give indices 0 to 9. A tag whose name is not in TagTableTagName gets
                ' -1.
                Dim TempIndex(Math.Round(ArrayTemp.Length / 7 - 1)) As Integer
                Dim b As Integer

                For b = 0 To Math.Round(ArrayTemp.Length / 7 - 1)
                    Dim TagListIndex As Integer = -1

                    ' Row 4 of the two-dimensional TagList_ holds the tag name for tag b.
                    TagListIndex = Array.IndexOf(TagTableTagName, ArrayTemp(4, b))

                    TempIndex(b) = TagListIndex
                Next

                ' The map is set before Connect_, so ReadValue_ events raised after connecting can
                ' translate TagId through MainTagIndex.
                Ctrl1.MainTagIndex = TempIndex
                CtrlCount = CtrlCount + 1

                ' The same flag drives AutoStart_ and Connect_, so calling with False stops the
                ' drivers but still rebuilds their maps.
                Ctrl1.AutoStart_ = connect
                Ctrl1.Connect_ = connect

            Next

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Skipped while AnaSayfa.RuntimeAcik is True. Status is not read, so any Connected_ event
    ''' turns the node whose text equals the sender's name white. On Error jumps to the end label if
    ''' the late-bound sender.name fails.
    ''' </summary>
    Private Sub PpiServer1_Connected_(ByVal sender As System.Object, ByVal Status As System.Boolean)

        On Error GoTo a:

        If AnaSayfa.RuntimeAcik = True Then Exit Sub

        Dim i As Integer

        For i = 0 To TreeView4.Nodes.Count - 1

            If TreeView4.Nodes(i).Text = sender.name Then

                TreeView4.Nodes(i).BackColor = Color.White

            End If

        Next

a:


    End Sub

    ''' <summary>
    ''' Marks the sender's node salmon. Unlike GenericErr_, the loop does not stop at the first
    ''' match, so every node with that text is marked.
    ''' </summary>
    Private Sub PpiServer1_TimeOut_(ByVal sender As System.Object, ByVal StationName As System.String)

        On Error GoTo a:
        If AnaSayfa.RuntimeAcik = True Then Exit Sub

        Dim i As Integer

        For i = 0 To TreeView4.Nodes.Count - 1

            If TreeView4.Nodes(i).Text = sender.name Then

                TreeView4.Nodes(i).BackColor = Color.Salmon

            End If

        Next

a:

    End Sub

    Private Sub PpiServer1_GenericErr_(ByVal sender As System.Object, ByVal Message As System.String)

        On Error GoTo a:
        If AnaSayfa.RuntimeAcik = True Then Exit Sub

        Dim i As Integer

        For i = 0 To TreeView4.Nodes.Count - 1

            If TreeView4.Nodes(i).Text = sender.name Then

                TreeView4.Nodes(i).BackColor = Color.Salmon
                Exit For

            End If

        Next

a:

    End Sub

    ''' <summary>
    ''' TagId is the tag's position in the driver's own list, and MainTagIndex turns it into a
    ''' TagTableTagName index. For example, TagId 2 with MainTagIndex {5, -1, 12} gives 12, and a
    ''' tag not found there passes -1.
    ''' </summary>
    Private Sub PpiServer1_ReadValue_(ByVal sender As System.Object, ByVal TagId As UInt32, ByVal Value As System.String)

        If Connected = False Then Exit Sub
        ValueRead(sender.MainTagIndex(TagId), Value)

    End Sub

    Private Sub AddModbusSlvNet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddModbusSlvNet.Click

        Dim Net As Integer

' Finds the smallest unused network number. Root text "Rtu Slave / 3" splits on "/" into " 3", and
' Mid drops the leading space. With roots 1 and 3, Net 1 matches and jumps back, and Net 2 matches
' nothing, giving "Rtu Slave / 2".
Loop1:

        Net = Net + 1
        Dim AgAdi As String
        Dim a As Integer

        For a = 0 To TreeView5.Nodes.Count - 1
            Dim AyirtTemp() As String
            AyirtTemp = Split(TreeView5.Nodes(a).Text, "/")

            If Net = CDbl(Mid(AyirtTemp(1), 2, AyirtTemp(1).Length - 1)) Then GoTo Loop1
        Next

        AgAdi = "Rtu Slave / " & Net

        Dim RtuSrv As New RtuSlave.RtuSlave
        AddHandler RtuSrv.ReadValue_, AddressOf RtuServerSlv1_ReadValue_
        AddHandler RtuSrv.Connected_, AddressOf RtuSlvServer1_Connected_
        AddHandler RtuSrv.GenericErr_, AddressOf RtuServerSlv1_GenericErr_
        ' The control's Name must equal the tree node text added below, since AfterSelect,
        ' DeleteModbusSlvNet_Click and RtuSlvNetGotur match controls by Name.
        RtuSrv.Name = AgAdi
        RtuSrv.FileMenu_ = False
        RtuSrv.ConnectButton_ = True
        RtuSrv.StatusStrip_ = True
        RtuSrv.ToolStrip_ = True
        RtuSrv.NotAvailableTagName(TaglistesiVer(RtuSrv.Name))
        RtuSrv.Dock = DockStyle.Fill
        SplitContainer7.Panel2.Controls.Add(RtuSrv)
        RtuSrv.Licence_("Example Licensee") = "LICENSE-KEY-PLACEHOLDER"
        RtuSrv.DerlemeZaman_(Now) = AnaSayfa.DerlemeZaman
        RtuSrv.BringToFront()
        TreeView5.Nodes.Add(AgAdi)
        ' Setting SelectedNode raises AfterSelect, which syncs the previously shown network into
        ' the grid and then shows this new control.
        TreeView5.SelectedNode = TreeView5.Nodes(TreeView5.Nodes.Count - 1)
        TreeView5.SelectedNode.ImageIndex = 1
        TreeView5.SelectedNode.SelectedImageIndex = 1

        ' Default settings are read from RtuSlv_Default.rts beside the executable, only if that
        ' file exists.
        Dim sXmlFile As String = Application.ExecutablePath
        sXmlFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(sXmlFile), "RtuSlv_Default.rts")

        If My.Computer.FileSystem.FileExists(sXmlFile) Then
            RtuSrv.LoadSettings_ = sXmlFile
        End If

    End Sub

    Private Sub ModSlv_info_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModSlv_info.Click

        On Error Resume Next

        Dim a As String

        a = ""

        ' Each root network holds at most one child, Nodes(0). The first call adds it with "Plc 1"
        ' offered as the default, and later calls rename it. Empty input or input starting with a
        ' space cancels.
        If TreeView5.SelectedNode.Level = 0 Then
            If TreeView5.SelectedNode.Nodes.Count = 0 Then
                a = InputBox("", "Network information", "Plc 1", 100, 100)
                If a = "" Or a.StartsWith(" ") Then Exit Sub
                TreeView5.SelectedNode.Nodes.Add(a)
                TreeView5.SelectedNode.Nodes(0).ImageIndex = 0
                TreeView5.SelectedNode.Nodes(0).SelectedImageIndex = 0
                TreeView5.SelectedNode.Expand()
            Else
                a = InputBox("", "Network information", TreeView5.SelectedNode.Nodes(0).Text, 100, 100)
                If a = "" Or a.StartsWith(" ") Then Exit Sub
                TreeView5.SelectedNode.Nodes(0).Text = a
                TreeView5.SelectedNode.Expand()
            End If

        Else
            If TreeView5.SelectedNode.Level = 1 Then
                a = InputBox("", "Network information", TreeView5.SelectedNode.Text, 100, 100)
                If a = "" Or a.StartsWith(" ") Then Exit Sub
                TreeView5.SelectedNode.Text = a
            End If
        End If

    End Sub

    Private Sub DeleteModbusSlvNet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteModbusSlvNet.Click

        On Error GoTo a

        If TreeView5.SelectedNode.Text = "" Then Exit Sub

        ' A child node is simply removed. A root also loses its grid rows (matched on column 0)
        ' and its control.
        If TreeView5.SelectedNode.Level = 1 Then
            TreeView5.SelectedNode.Remove()
        Else

            Dim b As Integer
            Dim c As Integer
            Dim Removed As Integer
            Dim Index(DataGridView1.RowCount) As Integer
            For b = 0 To DataGridView1.RowCount - 1

                If TreeView5.SelectedNode.Text = DataGridView1.Rows(b).Cells(0).Value Then
                    Index(c) = b
                    c = c + 1
                End If

            Next

            ' Rows are removed in ascending order, and each removal shifts later rows up one. For
            ' example, matches at rows 2 and 5 remove row 2, then row 5 - 1 = 4.
            For b = 0 To c - 1
                DataGridView1.Rows.Remove(DataGridView1.Rows(Index(b) - Removed))
                Removed = Removed + 1
            Next

            ' The loop exits right after changing the Controls collection it is enumerating.
            For Each panel As Control In SplitContainer7.Panel2.Controls
                If panel.Name = TreeView5.SelectedNode.Text Then
                    SplitContainer7.Panel2.Controls.Remove(panel)
                    panel.Dispose()
                    TreeView5.SelectedNode.Remove()
                    If TreeView5.Nodes.Count > 0 Then TreeView5.SelectedNode = TreeView5.Nodes(0)
                    Exit For
                End If
            Next

        End If

a:

    End Sub

    Private Sub TreeView5_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView5.AfterSelect

        Dim RtuNetYol As String

        ' Selecting a child resolves to its parent network, so clicking a PLC node under the shown
        ' network hits the early exit below.
        If TreeView5.SelectedNode.Level = 1 Then
            RtuNetYol = TreeView5.SelectedNode.Parent.Text
        Else
            RtuNetYol = TreeView5.SelectedNode.Text
        End If

        If RtuSlvNodeOld = RtuNetYol Then
            Exit Sub
        End If

        ' Must run before RtuSlvNodeOld is updated, because RtuSlvNetGotur works on the old
        ' network name.
        RtuSlvNetGotur()

        RtuSlvNodeOld = RtuNetYol

        Dim Control3 As Control
        Dim Ctrl As Object

        For Each Control3 In SplitContainer7.Panel2.Controls

            If Control3.Name = RtuNetYol Then
                Ctrl = Control3
                ' The selected network's control gets a fresh NotAvailableTagName list from
                ' TaglistesiVer, and every other control is hidden.
                Ctrl.NotAvailableTagName(TaglistesiVer(Ctrl.Name))
                Ctrl.Visible = True
            Else
                Control3.Visible = False

            End If

        Next

    End Sub

    Private Sub TreeView5_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView5.MouseUp

        If AnaSayfa.Connection_On.Visible = True Then Exit Sub

        ' GetNodeAt returns Nothing over empty space. SelectedNode.Text then fails and jumps to
        ' label a, which shows the menu with only Add enabled.
        TreeView5.SelectedNode = TreeView5.GetNodeAt(e.X, e.Y)

        If e.Button = Windows.Forms.MouseButtons.Right Then

            AddModbusSlvNet.Enabled = True
            ' Placed after Add is enabled so that both paths keep Add available.
            On Error GoTo a
            If TreeView5.SelectedNode.Text <> "" Then DeleteModbusSlvNet.Enabled = True
            ' A child node cannot host a new network, so Add is turned off for it.
            If TreeView5.SelectedNode.Level = 1 Then AddModbusSlvNet.Enabled = False
            ModSlv_info.Enabled = True
            ModbusSlvMenu.Show(System.Windows.Forms.Control.MousePosition)

            Exit Sub
a:
            DeleteModbusSlvNet.Enabled = False
            ModSlv_info.Enabled = False
            ModbusSlvMenu.Show(System.Windows.Forms.Control.MousePosition)

        End If
    End Sub
#End Region

#Region "Local Function"

    ''' <summary>
    ''' Copies the tag list of the network named RtuSlvNodeOld into DataGridView1. It replaces that
    ''' network's rows with rows built from TagList_ and restores columns 4, 6 and 7 for tags whose
    ''' names still exist. It does nothing while AnaSayfa.Connection_On is visible or when no
    ''' network was shown before.
    ''' </summary>
    Private Sub RtuSlvNetGotur()

        If AnaSayfa.Connection_On.Visible = True Then Exit Sub

        If RtuSlvNodeOld = "" Then Exit Sub

        taglist_yap()
        Dim Ctrl As Object

        Dim Control3 As Control

        For Each Control3 In SplitContainer7.Panel2.Controls

            If Control3.Name = RtuSlvNodeOld Then
                Ctrl = Control3
                Exit For
            End If

        Next

        If Ctrl Is Nothing Then Exit Sub

        If Ctrl.TagListErr_ = False Then
            MsgBox("Invalid parameters! Tag List Cannot update.")
            Exit Sub
        End If
        Dim ArrayTemp As Array
        ArrayTemp = Ctrl.TagList_
        Dim a As Integer

        Try

            ' Here TagList_ holds 5 fields per tag with the name at index 2, so a Length of 15
            ' gives tags 0 to 2.
            For a = 0 To Math.Round(ArrayTemp.Length / 5 - 1)
                Dim TagIndex As Integer = -1

                TagIndex = Array.IndexOf(TagTableTagName, ArrayTemp(2, a))

                If TagIndex > -1 Then
                    ' TagIndex is used as a grid row index. A name already owned by a different
                    ' network (column 0) aborts before anything in the grid changes.
                    If Ctrl.Name <> DataGridView1.Rows(TagIndex).Cells(0).Value Then
                        MsgBox("Same tag name found! Tag List Cannot update.")
                        Exit Sub
                    End If
                End If
            Next
        Catch ex As Exception

        End Try

        ' Sized to RowCount + 1, enough for every row to belong to this network. Columns 1, 4, 6
        ' and 7 of each removed row are saved.
        Dim liste(DataGridView1.RowCount) As Integer
        Dim DeleteTagGrid(DataGridView1.RowCount, 3) As String
        Dim ListeIndex As Integer = 0

        For a = 0 To DataGridView1.RowCount - 1

            If Ctrl.Name = DataGridView1.Rows(a).Cells(0).Value Then
                liste(ListeIndex) = a
                DeleteTagGrid(ListeIndex, 0) = DataGridView1.Rows(a).Cells(1).Value
                DeleteTagGrid(ListeIndex, 1) = DataGridView1.Rows(a).Cells(4).Value
                DeleteTagGrid(ListeIndex, 2) = DataGridView1.Rows(a).Cells(6).Value
                DeleteTagGrid(ListeIndex, 3) = DataGridView1.Rows(a).Cells(7).Value
                ListeIndex = ListeIndex + 1
            End If
        Next

        Dim i As Integer
        Dim Removed As Integer

        For i = 0 To ListeIndex - 1
            DataGridView1.Rows.Remove(DataGridView1.Rows(liste(i) - Removed))
            Removed = Removed + 1
        Next

        ' New rows go where the network's first row was. If the network had no rows, liste(0) is 0
        ' and they go at the top.
        ListeIndex = liste(0)

        For a = 0 To Math.Round(ArrayTemp.Length / 5 - 1)
            ' Blank rows are inserted at the same index, so they form one contiguous block that
            ' the loop below fills top-down.
            DataGridView1.Rows.Insert(ListeIndex)
        Next

        Dim counter As Integer = 0
        Try

            For a = 0 To Math.Round(ArrayTemp.Length / 5 - 1)

                DataGridView1.Rows(ListeIndex + counter).Cells(0).Value = Ctrl.Name
                DataGridView1.Rows(ListeIndex + counter).Cells(1).Value = ArrayTemp(2, a)

                ' Bcd maps to a 16-bit unsigned type, Long Bcd to a 32-bit one, and Date or Time
                ' Of Day are shown as String. Other types pass through unchanged.
                If ArrayTemp(3, a) = "Bcd" Then
                    DataGridView1.Rows(ListeIndex + counter).Cells(2).Value = "Usigned int16"
                ElseIf ArrayTemp(3, a) = "Long Bcd" Then
                    DataGridView1.Rows(ListeIndex + counter).Cells(2).Value = "Usigned int32"
                ElseIf ArrayTemp(3, a) = "Date" Or ArrayTemp(3, a) = "Time Of Day" Then
                    DataGridView1.Rows(ListeIndex + counter).Cells(2).Value = "String"

                Else
                    DataGridView1.Rows(ListeIndex + counter).Cells(2).Value = ArrayTemp(3, a)
                End If

                DataGridView1.Rows(ListeIndex + counter).Cells(1).ReadOnly = True
                DataGridView1.Rows(ListeIndex + counter).Cells(2).ReadOnly = True

                'Length

                DataGridView1.Rows(ListeIndex + counter).Cells(3).Value = BoolIntGetir(ArrayTemp(4, a))

                'Historical
                DataGridView1.Rows(ListeIndex + counter).Cells(4).Value = "Not Historical"
                counter = counter + 1
            Next

        Catch ex As Exception

        End Try

        ' Runs before the restore loop, which looks names up in TagTableTagName and uses the
        ' result as a grid row index.
        tag_say()

        Dim b As Integer
        ' DeleteTagGrid.Length counts all cells, not rows. Unused slots are Nothing, which VB
        ' treats as equal to "", so the loop ends at the first slot after the rows that were
        ' saved.
        For b = 0 To DeleteTagGrid.Length - 1
            If DeleteTagGrid(b, 0) = "" Then Exit Sub
            ListeIndex = -1
            ListeIndex = Array.IndexOf(TagTableTagName, DeleteTagGrid(b, 0))
            If ListeIndex > -1 Then
                DataGridView1.Rows(ListeIndex).Cells(4).Value = DeleteTagGrid(b, 1)
                DataGridView1.Rows(ListeIndex).Cells(6).Value = DeleteTagGrid(b, 2)
                DataGridView1.Rows(ListeIndex).Cells(7).Value = DeleteTagGrid(b, 3)
            End If
        Next

    End Sub

#End Region

End Class
