' Hosts the Hostlink and Mewtocol device panels of the tag-creation form. Hostlink events colour
' the matching TreeView7 node on errors and pass read values on to ValueRead. Each Mewtocol device
' is a control in SplitContainer10.Panel2 and a top-level TreeView8 node with the same text, and
' its tags are rows in DataGridView1 whose column 0 holds that name. Selecting another node first
' runs MewtocolNetGotur, which rewrites the grid rows of the previously shown device
' (MewtocolNodeOld) from its TagList_. MewtocolNetYap rebuilds the controls and nodes from the
' grid after a project is opened, and MewtocolNetKaydet saves each control's settings beside the
' project file.
Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

#Region "Hostlink"
    ''' <summary>
    ''' Colours every TreeView7 node whose text equals the sender's name, with no early exit.
    ''' Nothing is coloured while AnaSayfa.RuntimeAcik is set, and any error jumps to Hata and ends
    ''' the sub silently.
    ''' </summary>
    Private Sub Hostlink1_TimeOut_(ByVal sender As Object, ByVal StationName As String)
        On Error GoTo Hata
        If AnaSayfa.RuntimeAcik Then Exit Sub
        Dim i As Integer
        For i = 0 To TreeView7.Nodes.Count - 1
            If TreeView7.Nodes(i).Text = sender.name Then
                TreeView7.Nodes(i).BackColor = Color.Salmon
            End If
        Next
Hata:

    End Sub

    ''' <summary>
    ''' Does the same as the timeout handler but stops after the first matching node.
    ''' </summary>
    Private Sub Hostlink1_GenericErr_(ByVal sender As Object, ByVal Message As String)
        On Error GoTo Hata
        If AnaSayfa.RuntimeAcik Then Exit Sub
        Dim i As Integer
        For i = 0 To TreeView7.Nodes.Count - 1
            If TreeView7.Nodes(i).Text = sender.name Then
                TreeView7.Nodes(i).BackColor = Color.Salmon
                Exit For
            End If
        Next

Hata:

    End Sub

    ''' <summary>
    ''' Values arriving while Connected is false are dropped. Otherwise the device's own TagId is
    ''' mapped through sender.MainTagIndex to the index that ValueRead expects.
    ''' </summary>
    Private Sub Hostlink1_ReadValue_(ByVal sender As Object, ByVal TagId As UInteger, ByVal Value As String)
        If Not Connected Then Exit Sub
        ValueRead(sender.MainTagIndex(TagId), Value)
    End Sub
#End Region

#Region "Mewtocol"
    Private Sub AddMewtocol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddMewtocol.Click
        Dim MewtocolNo As Integer
' Hata serves as a retry point that finds the smallest unused number. Node text "Mewtocol / 3"
' splits on "/" into "Mewtocol " and " 3", and Mid drops the leading space. For example, with
' nodes 1 and 3 present, 1 is taken, so the code jumps back and tries 2, which is free.
Hata:
        MewtocolNo = MewtocolNo + 1
        Dim i As Integer
        For i = 0 To TreeView8.Nodes.Count - 1
            Dim a() As String = Split(TreeView8.Nodes(i).Text, "/")
            If MewtocolNo = Mid(a(1), 2, a(1).Length - 1) Then GoTo Hata
        Next
        Dim Name As String = "Mewtocol / " & MewtocolNo
        Dim _Mewtocol As New Mewtocol.Mewtocol_
        AddHandler _Mewtocol.ReadValue_, AddressOf Mewtocol1_ReadValue_
        AddHandler _Mewtocol.Connected_, AddressOf Mewtocol1_Connected_
        AddHandler _Mewtocol.GenericErr_, AddressOf Mewtocol1_GenericErr_
        AddHandler _Mewtocol.TimeOut_, AddressOf Mewtocol1_TimeOut_
        ' Name must be set before the tag-list lookup. The same text later locates this control in
        ' Panel2 and its rows in grid column 0, so the tree node, control name and grid value must
        ' stay identical.
        _Mewtocol.Name = Name
        _Mewtocol.FileMenu_ = False
        _Mewtocol.ConnectButton_ = True
        _Mewtocol.StatusStrip_ = True
        _Mewtocol.ToolStrip_ = True
        _Mewtocol.NotAvailableTagName(TaglistesiVer(_Mewtocol.Name))
        _Mewtocol.Dock = DockStyle.Fill
        SplitContainer10.Panel2.Controls.Add(_Mewtocol)
        _Mewtocol.Licence_("Example Control Systems") = "LICENSE-KEY-PLACEHOLDER"
        _Mewtocol.DerlemeZaman_(Now) = AnaSayfa.DerlemeZaman
        _Mewtocol.BringToFront()
        ' Selecting the new node raises AfterSelect, which shows this control and hides the
        ' others.
        TreeView8.Nodes.Add(Name)
        TreeView8.SelectedNode = TreeView8.Nodes(TreeView8.Nodes.Count - 1)
        TreeView8.SelectedNode.ImageIndex = 1
        TreeView8.SelectedNode.SelectedImageIndex = 1
        Dim strPath As String = Application.ExecutablePath
        ' This takes the folder of the executable path and appends the default file
        ' name. For example, "C:\App\DralaLio.exe" gives "C:\App\Mewtocol_Default.mwt".
        strPath = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(strPath), "Mewtocol_Default.mwt")
        ' Defaults are loaded only when the file exists next to the executable; otherwise the
        ' control keeps its own initial settings.
        If My.Computer.FileSystem.FileExists(strPath) Then _Mewtocol.LoadSettings_ = strPath
    End Sub

    ''' <summary>
    ''' A top-level node holds at most one child, which carries the network information. With no
    ''' child, the prompt adds one (default "Plc 1"); with one, it edits that child. A selected
    ''' child is renamed directly. Empty input, or input starting with a space, cancels, and On
    ''' Error Resume Next swallows the case of no selected node.
    ''' </summary>
    Private Sub Mewtocol_info_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Mewtocol_info.Click
        On Error Resume Next
        Dim tx As String = ""
        If TreeView8.SelectedNode.Level = 0 Then
            If TreeView8.SelectedNode.Nodes.Count = 0 Then
                tx = InputBox("", "Network information", "Plc 1", 100, 100)
                If tx = "" Or tx.StartsWith(" ") Then Exit Sub
                TreeView8.SelectedNode.Nodes.Add(tx)
                TreeView8.SelectedNode.Nodes(0).ImageIndex = 0
                TreeView8.SelectedNode.Nodes(0).SelectedImageIndex = 0
                TreeView8.SelectedNode.Expand()
            Else
                tx = InputBox("", "Network information", TreeView8.SelectedNode.Nodes(0).Text, 100, 100)
                If tx = "" Or tx.StartsWith(" ") Then Exit Sub
                TreeView8.SelectedNode.Nodes(0).Text = tx
                TreeView8.SelectedNode.Expand()
            End If
        Else
            tx = InputBox("", "Network information", TreeView8.SelectedNode.Text, 100, 100)
            If tx = "" Or tx.StartsWith(" ") Then Exit Sub
            TreeView8.SelectedNode.Text = tx
        End If

    End Sub

    Private Sub DeleteMewtocol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteMewtocol.Click
        On Error GoTo Hata
        If TreeView8.SelectedNode.Text = "" Then Exit Sub
        ' A child node is only the network-info label, so removing it leaves the device and its
        ' rows intact.
        If TreeView8.SelectedNode.Level = 1 Then
            TreeView8.SelectedNode.Remove()
            Exit Sub
        End If

        Dim Index As Integer
        ' The array is sized RowCount + 1, enough even if every row belongs to this device.
        Dim RowIndex(DataGridView1.RowCount) As Integer
        Dim Index_ As Integer
        For i As Integer = 0 To DataGridView1.RowCount - 1
            If TreeView8.SelectedNode.Text = DataGridView1.Rows(i).Cells(0).Value Then
                RowIndex(Index) = i
                Index += 1
            End If
        Next

        ' Indices were collected in ascending order, and each removal shifts the later rows up by
        ' one, so the count already removed is subtracted. For rows 2 and 5, row 2 is removed,
        ' then row 5 - 1 = 4.
        For i As Integer = 0 To Index - 1
            DataGridView1.Rows.Remove(DataGridView1.Rows(RowIndex(i) - Index_))
            Index_ += 1
        Next

        ' The tree node is removed only when a control with the same name is found in the panel.
        For Each ctl As Control In SplitContainer10.Panel2.Controls
            If ctl.Name = TreeView8.SelectedNode.Text Then
                SplitContainer10.Panel2.Controls.Remove(ctl)
                ctl.Dispose()
                TreeView8.SelectedNode.Remove()
                If TreeView8.Nodes.Count > 0 Then TreeView8.SelectedNode = TreeView8.Nodes(0)
                Exit Sub
            End If
        Next

Hata:

    End Sub

    Private Sub TreeView8_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView8.AfterSelect
        Dim NodeName As String
        Dim _Mewtocol As Object
        ' Selecting a child resolves to its parent device, so moving between a device and its info
        ' node does nothing.
        If TreeView8.SelectedNode.Level = 1 Then NodeName = TreeView8.SelectedNode.Parent.Text Else NodeName = TreeView8.SelectedNode.Text
        If Me.MewtocolNodeOld = NodeName Then Exit Sub

        ' This must run before MewtocolNodeOld is overwritten, because it writes back the tag list
        ' of the device that was shown until now.
        MewtocolNetGotur()
        Me.MewtocolNodeOld = NodeName

        For Each ctl As Control In SplitContainer10.Panel2.Controls
            If ctl.Name = NodeName Then
                _Mewtocol = ctl
                _Mewtocol.NotAvailableTagName(TaglistesiVer(_Mewtocol.Name))
                _Mewtocol.Visible = True
            Else
                ctl.Visible = False
            End If
        Next
    End Sub

    Private Sub TreeView8_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView8.MouseUp
        If AnaSayfa.Connection_On.Visible Then Exit Sub
        ' GetNodeAt returns Nothing on empty space, so reading Text raises an error and jumps to
        ' Hata. There only Add stays usable before the menu is shown.
        TreeView8.SelectedNode = TreeView8.GetNodeAt(e.X, e.Y)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            AddMewtocol.Enabled = True
            On Error GoTo Hata
            If TreeView8.SelectedNode.Text <> "" Then DeleteMewtocol.Enabled = True
            ' New devices are offered only from a top-level node.
            If TreeView8.SelectedNode.Level = 1 Then AddMewtocol.Enabled = False
            Mewtocol_info.Enabled = True
            MewtocolMenu.Show(Control.MousePosition)
            Exit Sub
Hata:
            DeleteMewtocol.Enabled = False
            Mewtocol_info.Enabled = False
            MewtocolMenu.Show(Control.MousePosition)
        End If
    End Sub

    Private Sub MewtocolNetGotur()
        If AnaSayfa.Connection_On.Visible Then Exit Sub
        If Me.MewtocolNodeOld = "" Then Exit Sub
        'Tag listede yeni eklenen tag varmı kontrol ediyoruz.
        taglist_yap()
        Dim _Mewtocol As Object

        For Each ctl As Control In SplitContainer10.Panel2.Controls
            If ctl.Name = MewtocolNodeOld Then
                _Mewtocol = ctl
                GoTo onemli
            End If
        Next
        Exit Sub

onemli:
        ' When TagListErr_ is False the device's parameters are rejected, and the grid is left
        ' untouched.
        If _Mewtocol.TagListErr_ = False Then
            MsgBox("Invalid parameters! Tag List Cannot update.")
            Exit Sub
        End If

        ' TagList_ is indexed as a 2-D array of seven fields per tag. Field 4 is the name, 5 the
        ' type and 6 goes to BoolIntGetir, so Length / 7 is the tag count (21 elements give 3
        ' tags).
        Dim Taglist As System.Array = _Mewtocol.TagList_
        Try
            For i As Integer = 0 To Taglist.Length / 7 - 1
                Dim j As Integer = -1
                ' TagTableTagName positions are used directly as grid row numbers. A name already
                ' used by another device's row aborts the update, while errors inside this check
                ' are swallowed and the update continues.
                j = Array.IndexOf(TagTableTagName, Taglist(4, i))
                If j > -1 Then
                    If _Mewtocol.Name <> DataGridView1.Rows(j).Cells(0).Value Then
                        MsgBox("Same tag name found! Tag List Cannot update.") : Exit Sub
                    End If
                End If
            Next
        Catch ex As Exception

        End Try

        'Önce Datagrid Son kayıtlı ayarlamayı sileceğiz:
        Dim Index As Integer
        ' Historical, deadband and deadband-type settings (columns 4, 6, 7) are saved keyed by tag
        ' name (column 1), so they survive deleting and re-creating the rows.
        Dim RowIndex(DataGridView1.RowCount) As Integer
        Dim TagIndex(DataGridView1.RowCount, 3) As String
        For i As Integer = 0 To DataGridView1.RowCount - 1
            If _Mewtocol.Name = DataGridView1.Rows(i).Cells(0).Value Then
                RowIndex(Index) = i
                TagIndex(Index, 0) = DataGridView1.Rows(i).Cells(1).Value
                TagIndex(Index, 1) = DataGridView1.Rows(i).Cells(4).Value 'historical
                TagIndex(Index, 2) = DataGridView1.Rows(i).Cells(6).Value 'deadband
                TagIndex(Index, 3) = DataGridView1.Rows(i).Cells(7).Value 'DeadbandType
                Index += 1
            End If
        Next

        Dim RowDelete As Integer
        For i As Integer = 0 To Index - 1
            DataGridView1.Rows.Remove(DataGridView1.Rows(RowIndex(i) - RowDelete))
            RowDelete += 1
        Next

        ' New rows go where the device's first old row was. If the device had no rows, RowIndex(0)
        ' stays 0 and they go to the top.
        Dim index_ As Integer = RowIndex(0)

        For i As Integer = 0 To Taglist.Length / 7 - 1
            ' Inserting repeatedly at the same index pushes earlier blanks down, giving one
            ' contiguous block starting at index_.
            DataGridView1.Rows.Insert(index_)
        Next

        Dim IKincisi As Integer = 0
        Try
            For i As Integer = 0 To Taglist.Length / 7 - 1
                DataGridView1.Rows(index_ + IKincisi).Cells(0).Value = _Mewtocol.Name
                DataGridView1.Rows(index_ + IKincisi).Cells(1).Value = Taglist(4, i)
                ' Bcd maps to an unsigned 16-bit type, Long Bcd to 32-bit, and Date and Time Of
                ' Day to String; other types are copied as they are. Name and type become
                ' read-only, and historical resets until the restore loop below.
                If Taglist(5, i) = "Bcd" Then
                    DataGridView1.Rows(index_ + IKincisi).Cells(2).Value = "Usigned int16"
                ElseIf Taglist(5, i) = "Long Bcd" Then
                    DataGridView1.Rows(index_ + IKincisi).Cells(2).Value = "Usigned int32"
                ElseIf Taglist(5, i) = "Date" Or Taglist(5, i) = "Time Of Day" Then
                    DataGridView1.Rows(index_ + IKincisi).Cells(2).Value = "String"
                Else
                    DataGridView1.Rows(index_ + IKincisi).Cells(2).Value = Taglist(5, i)
                End If
                DataGridView1.Rows(index_ + IKincisi).Cells(1).ReadOnly = True
                DataGridView1.Rows(index_ + IKincisi).Cells(2).ReadOnly = True
                DataGridView1.Rows(index_ + IKincisi).Cells(3).Value = BoolIntGetir(Taglist(6, i))
                DataGridView1.Rows(index_ + IKincisi).Cells(4).Value = "Not Historical"
                IKincisi += 1
            Next

        Catch ex As Exception

        End Try

        ' The restore loop looks rows up through TagTableTagName, so it relies on that array
        ' matching the rebuilt grid.
        tag_say()

        ' TagIndex.Length counts all four columns, but the first dimension has one slot more than
        ' saved rows can fill. An empty name is therefore always reached and ends the loop. Tags
        ' no longer in the device are skipped.
        For i As Integer = 0 To TagIndex.Length - 1
            If TagIndex(i, 0) = "" Then Exit Sub
            index_ = -1
            index_ = Array.IndexOf(TagTableTagName, TagIndex(i, 0))
            If index_ > -1 Then
                DataGridView1.Rows(index_).Cells(4).Value = TagIndex(i, 1)
                DataGridView1.Rows(index_).Cells(6).Value = TagIndex(i, 2)
                DataGridView1.Rows(index_).Cells(7).Value = TagIndex(i, 3)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The grid is assumed to hold each device's rows together, since a control is created only
    ''' when column 0 differs from the previous row.
    ''' </summary>
    Friend Sub MewtocolNetYap()
        Dim Node_ As String
        ' With MewtocolNodeOld empty, the AfterSelect raised by the first node added below skips
        ' MewtocolNetGotur.
        MewtocolNodeOld = ""
        For i As Integer = 0 To Me.DataGridView1.RowCount - 1
            If Node_ <> DataGridView1.Rows(i).Cells(0).Value Then
                Node_ = DataGridView1.Rows(i).Cells(0).Value
                Dim a() As String = Split(DataGridView1.Rows(i).Cells(0).Value, "/")
                If a.Length > 1 Then
                    If a(0) = "Mewtocol " Then
                        a(1) = Mid(a(1), 2, a(1).Length - 1)
                        a(0) = "Mewtocol_" & a(1)
                        'ayarlama dosyasının yolu hazırlanıyor...
                        Dim LoadPath As String = AnaSayfa.OpenFileDialog1.FileName
                        ' The last four characters (the extension) are dropped, and the result is
                        ' used as a folder. For example, "D:\P\plant.abc" gives
                        ' "D:\P\plant\Mewtocol_2.mwt".
                        LoadPath = Mid(LoadPath, 1, LoadPath.Length - 4)
                        LoadPath = LoadPath & "\" & a(0) & ".mwt"
                        Dim NodeName As String = "Mewtocol / " & a(1)

                        Dim _Mewtocol As New Mewtocol.Mewtocol_
                        AddHandler _Mewtocol.ReadValue_, AddressOf Mewtocol1_ReadValue_
                        AddHandler _Mewtocol.Connected_, AddressOf Mewtocol1_Connected_
                        AddHandler _Mewtocol.GenericErr_, AddressOf Mewtocol1_GenericErr_
                        AddHandler _Mewtocol.TimeOut_, AddressOf Mewtocol1_TimeOut_
                        _Mewtocol.Name = NodeName
                        _Mewtocol.LoadSettings_ = LoadPath
                        _Mewtocol.FileMenu_ = False
                        _Mewtocol.ConnectButton_ = True
                        _Mewtocol.StatusStrip_ = True
                        _Mewtocol.ToolStrip_ = True
                        _Mewtocol.NotAvailableTagName(TaglistesiVer(_Mewtocol.Name))

                        _Mewtocol.Dock = DockStyle.Fill
                        SplitContainer10.Panel2.Controls.Add(_Mewtocol)
                        ' Here the licence is set only when AnaSayfa.Basic is true.
                        If AnaSayfa.Basic Then _Mewtocol.Licence_("Example Control Systems") = "LICENSE-KEY-PLACEHOLDER"
                        _Mewtocol.DerlemeZaman_(Now) = AnaSayfa.DerlemeZaman
                        _Mewtocol.BringToFront()
                        ' Only the device from the first grid row stays visible.
                        If i > 0 Then _Mewtocol.Visible = False
                        TreeView8.Nodes.Add(NodeName)
                        TreeView8.SelectedNode = TreeView8.Nodes(TreeView8.Nodes.Count - 1)
                        TreeView8.SelectedNode.ImageIndex = 1
                        TreeView8.SelectedNode.SelectedImageIndex = 1

                        ' The info child is restored from AnaSayfa.PlcNameListArr and
                        ' PlcInfoListArr, which are matched by position.
                        Dim index As Integer = AnaSayfa.PlcNameListArr.IndexOf(TreeView8.SelectedNode.Text)
                        If index > -1 Then
                            TreeView8.SelectedNode.Nodes.Add(AnaSayfa.PlcInfoListArr(index))
                            TreeView8.SelectedNode.Expand()
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Uses the same folder and "Mewtocol_n.mwt" naming as MewtocolNetYap, so saved files are found
    ''' again on load. Every control in the panel is assumed to be named "Mewtocol / n".
    ''' </summary>
    Friend Sub MewtocolNetKaydet()
        Dim SaveFiles As String = AnaSayfa.OpenFileDialog1.FileName
        SaveFiles = Mid(SaveFiles, 1, SaveFiles.Length - 4)
        For Each ctl As Control In Me.SplitContainer10.Panel2.Controls
            Dim _Mewtocoll As Object = ctl
            Dim a() As String = Split(_Mewtocoll.Name, "/")
            a(1) = Mid(a(1), 2, a(1).Length - 1)
            a(0) = "Mewtocol_" & a(1)
            'ayarlama dosyasının yolu hazırlanıyor...
            Dim _SaveFiles As String = SaveFiles & "\" & a(0) & ".mwt"
            _Mewtocoll.SaveSettings_(_SaveFiles)
        Next
    End Sub

#End Region

End Class
