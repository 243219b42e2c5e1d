' Hosts the form's handlers for server and PPI network events and keeps three things in step: the
' TreeView4 nodes, one PpiServer control per network docked in SplitContainer1.Panel2, and the
' rows of DataGridView1. The network name is the shared key. It is the tree node text, the
' control's Name and each grid row's column 0. PpiNodeOld holds the network last shown. Switching
' the selection first copies that network's tag list into the grid through PpiNetGotur and only
' then shows the new control. PpiNetYap rebuilds the controls from the grid when a project is
' loaded, and PpiNetKaydet writes them back as .ppi files using the same path scheme.
Partial Public Class Tag_Creator
    Inherits Form

    ''' <summary>
    ''' While AnaSayfa.RuntimeAcik is set nothing is marked. Otherwise every TreeView3 node whose
    ''' text equals the sender's name turns salmon. Any error jumps to the end and is dropped.
    ''' </summary>
    Private Sub RtuServer1_TimeOut_(ByVal sender As Object, ByVal StationName As String)       'Servera TimeOut olduğu zaman yapılacak işlemleri içerir
        On Error GoTo ERR
        If AnaSayfa.RuntimeAcik Then Exit Sub
        Dim i As Integer
        For i = 0 To TreeView3.Nodes.Count - 1
            If TreeView3.Nodes(i).Text = sender.name Then
                TreeView3.Nodes(i).BackColor = Color.Salmon
            End If
        Next
ERR:
    End Sub

    ''' <summary>
    ''' Same marking as the timeout handler, but the loop stops at the first matching node.
    ''' </summary>
    Private Sub RtuServer1_GenericErr_(ByVal sender As Object, ByVal Message As String)
        On Error GoTo ERR
        If AnaSayfa.RuntimeAcik Then Exit Sub
        Dim i As Integer
        For i = 0 To TreeView3.Nodes.Count - 1
            If TreeView3.Nodes(i).Text = sender.name Then
                TreeView3.Nodes(i).BackColor = Color.Salmon
                Exit For
            End If
        Next
ERR:
    End Sub

    ''' <summary>
    ''' Values are dropped unless Connected. The sender turns its own TagId into the form's main tag
    ''' index through MainTagIndex before ValueRead receives it.
    ''' </summary>
    Private Sub RtuServer1_ReadValue_(ByVal sender As Object, ByVal TagId As UInteger, ByVal Value As String)
        If Not Connected Then Exit Sub
        ValueRead(sender.MainTagIndex(TagId), Value)
    End Sub

#Region " PPI "
    Private Sub AddPpiNetwork_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddPpiNetwork.Click
        Dim i As Integer, j As Integer
        Dim name As String
        Dim Dosya As String
' Finds the smallest unused network number starting at 1. Each node text such as "Ppi Network / 3"
' splits at "/" into " 3", and Mid drops the leading space. On a match the scan restarts with the
' next number, so with networks 1 and 3 present the new name is "Ppi Network / 2".
Hata:
        i += 1
        Dim Strs() As String
        For j = 0 To TreeView4.Nodes.Count - 1
            Strs = Split(TreeView4.Nodes(j).Text, "/")
            If i = Mid(Strs(1), 2, Strs(1).Length - 1) Then GoTo Hata
        Next

        name = "Ppi Network / " + i.ToString
        Dim NewPpiNetwork As New PpiServer.PpiServer
        ' All networks share the PpiServer1 handlers, so the sender is what tells them apart.
        AddHandler NewPpiNetwork.ReadValue_, AddressOf PpiServer1_ReadValue_
        AddHandler NewPpiNetwork.Connected_, AddressOf PpiServer1_Connected_
        AddHandler NewPpiNetwork.GenericErr_, AddressOf PpiServer1_GenericErr_
        AddHandler NewPpiNetwork.TimeOut_, AddressOf PpiServer1_TimeOut_
        NewPpiNetwork.Name = name
        NewPpiNetwork.FileMenu_ = False
        NewPpiNetwork.ConnectButton_ = True
        NewPpiNetwork.StatusStrip_ = True
        NewPpiNetwork.ToolStrip_ = True
        NewPpiNetwork.NotAvailableTagName(TaglistesiVer(NewPpiNetwork.Name))
        NewPpiNetwork.Dock = DockStyle.Fill
        ' The control's Name must match the tree node text added below, because selection,
        ' deletion and grid syncing look controls up by that text.
        SplitContainer1.Panel2.Controls.Add(NewPpiNetwork)
        NewPpiNetwork.Licence_("Bralario Kontrol Sistemleri") = "LICENCE-KEY-PLACEHOLDER"
        NewPpiNetwork.DerlemeZaman_(Now) = AnaSayfa.DerlemeZaman
        NewPpiNetwork.BringToFront()
        TreeView4.Nodes.Add(name)

        '** kayitli PLC listesine ekle **
        TreeView4.SelectedNode = TreeView4.Nodes(TreeView4.Nodes.Count - 1)
        TreeView4.SelectedNode.ImageIndex = 1
        TreeView4.SelectedNode.SelectedImageIndex = 1
        '**kayitli PLC listesine ekle **

        Dosya = Application.ExecutablePath
        ' The default file sits in the executable's folder.
        Dosya = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Dosya), "PpiNet_Default.ppi")
        ' A PpiNet_Default.ppi beside the executable, when present, supplies the starting
        ' settings.
        If My.Computer.FileSystem.FileExists(Dosya) = True Then NewPpiNetwork.LoadSettings_ = Dosya
    End Sub

    ''' <summary>
    ''' A root node carries at most one child info node, and child 0 is always the one read or
    ''' edited. The first edit creates it with "Plc 1" offered as the default, and later edits
    ''' rename it. An info node that is selected directly is renamed itself. Empty input, or input
    ''' starting with a space, changes nothing.
    ''' </summary>
    Private Sub Ppi_info_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ppi_info.Click
        On Error Resume Next
        Dim s As String = ""

        If TreeView4.SelectedNode.Level = 0 Then
            If TreeView4.SelectedNode.Nodes.Count = 0 Then
                s = InputBox("", "Network information", "Plc 1", 100, 100)
                If s = "" Or s.StartsWith(" ") = True Then Exit Sub
                TreeView4.SelectedNode.Nodes.Add(s)
                TreeView4.SelectedNode.Nodes(0).ImageIndex = 0
                TreeView4.SelectedNode.Nodes(0).SelectedImageIndex = 0
                TreeView4.SelectedNode.Expand()
            Else
                s = InputBox("", "Network information", TreeView4.SelectedNode.Nodes(0).Text, 100, 100)
                If s = "" Or s.StartsWith(" ") = True Then Exit Sub
                TreeView4.SelectedNode.Nodes(0).Text = s
                TreeView4.SelectedNode.Expand()
            End If

        Else
            s = InputBox("", "Network information", TreeView4.SelectedNode.Text, 100, 100)
            If s = "" Or s.StartsWith(" ") = True Then Exit Sub
            TreeView4.SelectedNode.Text = s
        End If

    End Sub

    Private Sub DeletePpiNetwork_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeletePpiNetwork.Click
        Dim i As Integer
        Dim j As Integer, k As Integer
        On Error GoTo errr
        If TreeView4.SelectedNode.Text = "" Then GoTo errr
        ' A level-1 node is only the info text, so removing it leaves the grid and the control
        ' alone.
        If TreeView4.SelectedNode.Level = 1 Then
            TreeView4.SelectedNode.Remove()
            Exit Sub
        End If
        ' Matching row indices are collected in ascending order before anything is removed. The
        ' array has RowCount+1 slots, so every row fits.
        Dim SilinecekSatir(DataGridView1.RowCount) As Integer
        For i = 0 To DataGridView1.RowCount - 1
            If TreeView4.SelectedNode.Text = DataGridView1.Rows.Item(i).Cells(0).Value Then
                SilinecekSatir(j) = i
                j += 1
            End If
        Next
        For i = 0 To j - 1
            ' Each removal shifts later rows up by one, so k offsets the stored index. Rows 2 and
            ' 5 are removed as row 2, then row 4.
            DataGridView1.Rows.Remove(DataGridView1.Rows.Item(SilinecekSatir(i) - k))
            k += 1
        Next

        Dim ppıControl As Windows.Forms.Control
        ' The control is removed and disposed before its node, and the first remaining network is
        ' then selected.
        For Each ppıControl In SplitContainer1.Panel2.Controls
            If ppıControl.Name = TreeView4.SelectedNode.Text Then
                SplitContainer1.Panel2.Controls.Remove(ppıControl)
                ppıControl.Dispose()
                TreeView4.SelectedNode.Remove()
                If TreeView4.Nodes.Count > 0 Then TreeView4.SelectedNode = TreeView4.Nodes(0)
                Exit Sub
            End If
        Next
errr:
    End Sub

    ''' <summary>
    ''' A child node resolves to its parent network. PpiNetGotur must run while PpiNodeOld still
    ''' names the outgoing network, so the assignment comes after it.
    ''' </summary>
    Private Sub TreeView4_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView4.AfterSelect
        Dim PpiName As String
        If TreeView4.SelectedNode.Level = 1 Then
            PpiName = TreeView4.SelectedNode.Parent.Text
        Else
            PpiName = TreeView4.SelectedNode.Text
        End If

        If PpiNodeOld = PpiName Then Exit Sub
        PpiNetGotur()
        PpiNodeOld = PpiName

        ' Only the control named PpiName stays visible, and its unavailable-tag list is refreshed
        ' from TaglistesiVer each time it is shown.
        For Each ppi As Windows.Forms.Control In SplitContainer1.Panel2.Controls
            If ppi.Name = PpiName Then
                Dim ppi1 As Object
                ppi1 = ppi
                ppi1.NotAvailableTagName(TaglistesiVer(ppi1.Name))
                ppi1.Visible = True
            Else
                ppi.Visible = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clicks are ignored while AnaSayfa.Connection_On is visible. When no node is under the
    ''' cursor, reading SelectedNode.Text throws and control jumps to err. There Delete and info are
    ''' disabled, but Add stays available.
    ''' </summary>
    Private Sub TreeView4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView4.MouseUp
        If AnaSayfa.Connection_On.Visible = True Then Exit Sub
        TreeView4.SelectedNode = TreeView4.GetNodeAt(e.X, e.Y)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            AddPpiNetwork.Enabled = True
            On Error GoTo err

            If TreeView4.SelectedNode.Text <> "" Then
                DeletePpiNetwork.Enabled = True
            End If

            ' Networks cannot be added from an info node.
            If TreeView4.SelectedNode.Level = 1 Then
                AddPpiNetwork.Enabled = False
            End If

            Ppi_info.Enabled = True
            PpiMenu.Show(Control.MousePosition)
            Exit Sub
err:
            DeletePpiNetwork.Enabled = False
            Ppi_info.Enabled = False
            PpiMenu.Show(Control.MousePosition)

        End If

    End Sub
#End Region

#Region " Ppi "
    ''' <summary>
    ''' Replaces the grid rows of the network named PpiNodeOld with that control's current TagList_.
    ''' It is skipped while connected or when no network has been shown yet.
    ''' </summary>
    Private Sub PpiNetGotur()
        Dim i As Integer, j As Integer, k As Integer
        If AnaSayfa.Connection_On.Visible = True Then Exit Sub
        If PpiNodeOld = "" Then Exit Sub
        taglist_yap()
        Dim PpiControl As Object
        For Each Pc As Windows.Forms.Control In SplitContainer1.Panel2.Controls
            If Pc.Name = PpiNodeOld Then
                PpiControl = Pc
                Exit For
            End If
        Next
        If PpiControl Is Nothing Then Exit Sub
        ' When TagListErr_ is False the grid is left untouched.
        If PpiControl.TagListErr_ = False Then MsgBox("Invalid parameters! Tag List Cannot update.") : Exit Sub
        Dim PpiTagList As Array = PpiControl.TagList_

        Try
            ' TagList_ is a 2D array with seven rows per tag, so Length/7 is the tag count. Row 4
            ' holds the name, row 5 the type and row 6 the value passed to BoolIntGetir.
            For i = 0 To PpiTagList.Length / 7 - 1
                j = -1
                ' The index j found in TagTableTagName is used as a grid row. A name that already
                ' belongs to another network's row aborts the update, and exceptions during this
                ' check are ignored.
                j = Array.IndexOf(TagTableTagName, PpiTagList(4, i))
                If j > -1 Then If PpiControl.Name <> DataGridView1.Rows.Item(j).Cells(0).Value Then MsgBox("Same tag name found! Tag List Cannot update.") : Exit Sub
            Next
        Catch ex As Exception

        End Try

        ' The user-set columns of each old row are kept before deletion so they can be put back on
        ' tags that still exist: group (4), polling (6) and record type (7).
        Dim SilinecekSatir(DataGridView1.RowCount) As Integer
        Dim SilinecekSatirdaki_Veriler(DataGridView1.RowCount, 3) As String
        Dim slk As Integer = 0
        'Aynı isimli PPi olan taglerin hafızaya alınması
        For i = 0 To DataGridView1.RowCount - 1
            If PpiControl.Name = DataGridView1.Rows.Item(i).Cells(0).Value Then
                SilinecekSatir(slk) = i
                SilinecekSatirdaki_Veriler(slk, 0) = DataGridView1.Rows.Item(i).Cells(1).Value   'Tag name
                SilinecekSatirdaki_Veriler(slk, 1) = DataGridView1.Rows.Item(i).Cells(4).Value   'Tag group
                SilinecekSatirdaki_Veriler(slk, 2) = DataGridView1.Rows.Item(i).Cells(6).Value   'Polling
                SilinecekSatirdaki_Veriler(slk, 3) = DataGridView1.Rows.Item(i).Cells(7).Value   'Kayıt Tipi 
                slk += 1
            End If
        Next

        'Aynı isimli olanların silinmesi
        For i = 0 To slk - 1
            DataGridView1.Rows.Remove(DataGridView1.Rows.Item(SilinecekSatir(i) - k))
            k += 1
        Next

        ' New rows are inserted where the old block began. If the network had no rows,
        ' SilinecekSatir(0) is 0 and the rows go at the top.
        slk = SilinecekSatir(0)
        'Yeni satırların açılması 
        For i = 0 To PpiTagList.Length / 7 - 1
            DataGridView1.Rows.Insert(slk)
        Next

        'datagrid yaz
        j = 0
        Try
            For i = 0 To PpiTagList.Length / 7 - 1
                DataGridView1.Rows.Item(slk + j).Cells(0).Value = PpiControl.Name                   'tag network
                DataGridView1.Rows.Item(slk + j).Cells(1).Value = PpiTagList(4, i)        'tag name
                ' Both 8-bit types and Bcd are shown as their 16-bit counterparts in the grid. The
                ' name and type cells become read-only because they come from the network.
                If PpiTagList(5, i) = "Usigned int8" Or PpiTagList(5, i) = "Bcd" Then ' int16 8 bite dönecek
                    DataGridView1.Rows.Item(slk + j).Cells(2).Value = "Usigned int16"
                Else
                    If PpiTagList(5, i) = "Signed int8" Then
                        DataGridView1.Rows.Item(slk + j).Cells(2).Value = "Signed int16"
                    Else
                        DataGridView1.Rows.Item(slk + j).Cells(2).Value = PpiTagList(5, i)        'data type
                    End If
                End If
                DataGridView1.Rows.Item(slk + j).Cells(1).ReadOnly = True
                DataGridView1.Rows.Item(slk + j).Cells(2).ReadOnly = True
                DataGridView1.Rows.Item(slk + j).Cells(3).Value = BoolIntGetir(PpiTagList(6, i)) 'BoolInt
                ' New rows start as "Not Historical". Saved groups are restored below for tags
                ' that keep their names.
                DataGridView1.Rows.Item(slk + j).Cells(4).Value = "Not Historical" 'Tag Group
                j += 1
            Next
        Catch ex As Exception

        End Try

        tag_say()

        'datagrid taglerindeki veri tabanı verilerinin gelmesi
        For i = 0 To SilinecekSatirdaki_Veriler.Length - 1
            If SilinecekSatirdaki_Veriler(i, 0) = "" Then Exit Sub
            j = -1
            j = System.Array.IndexOf(Of String)(TagTableTagName, SilinecekSatirdaki_Veriler(i, 0))          'tag name
            If j > -1 Then
                DataGridView1.Rows.Item(j).Cells(4).Value = SilinecekSatirdaki_Veriler(i, 1)               'tag group
                DataGridView1.Rows.Item(j).Cells(6).Value = SilinecekSatirdaki_Veriler(i, 2)               'polling
                DataGridView1.Rows.Item(j).Cells(7).Value = SilinecekSatirdaki_Veriler(i, 3)               'kayıt
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clearing PpiNodeOld stops the first selection after a load from pushing a stale tag list
    ''' into the grid. A control is created whenever column 0 differs from the row above, so one
    ''' network's rows are expected to be contiguous.
    ''' </summary>
    Friend Sub PpiNetYap()
        PpiNodeOld = ""
        Dim i As Integer
        Dim sonNetwork As String
        Dim name As String
        Dim Strs() As String
        Dim plcadres As String
        For i = 0 To DataGridView1.RowCount - 1
            If sonNetwork <> DataGridView1.Rows.Item(i).Cells(0).Value Then
                sonNetwork = DataGridView1.Rows.Item(i).Cells(0).Value
                Strs = Split(DataGridView1.Rows.Item(i).Cells(0).Value, "/")
                If Strs.Length > 1 Then
                    If Strs(0) = "Ppi Network " Then
                        ' " 3" becomes "3", which gives the file PpiNet_3.ppi. The file sits in a
                        ' folder named after the project file with its last four characters
                        ' removed, so proj.abc gives folder proj.
                        Strs(1) = Strs(1).Substring(1, Strs(1).Length - 1)
                        Strs(0) = "PpiNet_" & Strs(1)
                        plcadres = AnaSayfa.OpenFileDialog1.FileName
                        plcadres = Mid(plcadres, 1, plcadres.Length - 4) + "\" + Strs(0) + ".ppi"
                        name = "Ppi Network / " + Strs(1)
                        Dim ppi As New PpiServer.PpiServer
                        AddHandler ppi.ReadValue_, AddressOf PpiServer1_ReadValue_
                        AddHandler ppi.Connected_, AddressOf PpiServer1_Connected_
                        AddHandler ppi.GenericErr_, AddressOf PpiServer1_GenericErr_
                        AddHandler ppi.TimeOut_, AddressOf PpiServer1_TimeOut_
                        ppi.Name = name
                        ppi.LoadSettings_ = plcadres
                        ppi.FileMenu_ = False
                        ppi.ConnectButton_ = True
                        ppi.StatusStrip_ = True
                        ppi.ToolStrip_ = True
                        ppi.NotAvailableTagName(TaglistesiVer(ppi.Name))
                        ppi.Dock = DockStyle.Fill
                        SplitContainer1.Panel2.Controls.Add(ppi)
                        If AnaSayfa.Basic = True Then ppi.Licence_("Bralario Kontrol Sistemleri") = "LICENCE-KEY-PLACEHOLDER"
                        ppi.DerlemeZaman_(Now) = AnaSayfa.DerlemeZaman
                        ppi.BringToFront()
                        ' i is a grid row index, so only a network whose rows start at row 0 stays
                        ' visible.
                        If i > 0 Then ppi.Visible = False
                        TreeView4.Nodes.Add(name)

                        '** kayitli PLC listesine ekle **

                        TreeView4.SelectedNode = TreeView4.Nodes(TreeView4.Nodes.Count - 1)
                        TreeView4.SelectedNode.ImageIndex = 1
                        TreeView4.SelectedNode.SelectedImageIndex = 1
                        Dim index As Integer
                        ' PlcNameListArr and PlcInfoListArr are parallel lists. The info child is
                        ' taken from the same index as the network name.
                        index = AnaSayfa.PlcNameListArr.IndexOf(TreeView4.SelectedNode.Text)
                        If index > -1 Then TreeView4.SelectedNode.Nodes.Add(AnaSayfa.PlcInfoListArr(index))
                        TreeView4.SelectedNode.Expand()

                        '**kayitli PLC listesine ekle**

                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds each file path exactly as PpiNetYap reads it, so saved settings load back into the
    ''' same network. Every control in Panel2 is treated as a network whose Name contains "/".
    ''' </summary>
    Friend Sub PpiNetKaydet()
        Dim PlcAdres As String
        Dim PpiName As String, Strs() As String
        PlcAdres = AnaSayfa.OpenFileDialog1.FileName
        PlcAdres = Mid(PlcAdres, 1, PlcAdres.Length - 4)


        For Each ppı As Windows.Forms.Control In SplitContainer1.Panel2.Controls
            Dim ppı1 As Object
            ppı1 = ppı
            Strs = Split(ppı1.Name, "/")
            Strs(1) = Strs(1).Substring(1, Strs(1).Length - 1)
            Strs(0) = "PpiNet_" + Strs(1)
            PpiName = PlcAdres + "\" + Strs(0) + ".ppi"
            ppı1.SaveSettings_(PpiName)
        Next
    End Sub

    ''' <summary>
    ''' Clearing AutoStart_ as well as Connect_ keeps every network from reconnecting by itself.
    ''' </summary>
    Friend Sub PpiDisconnect()
        For Each ppı As Windows.Forms.Control In SplitContainer1.Panel2.Controls
            Dim ppı1 As Object
            ppı1 = ppı
            ppı1.AutoStart_ = False
            ppı1.Connect_ = False
        Next
    End Sub


#End Region

End Class
