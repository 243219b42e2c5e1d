' Builds, saves, connects and edits the form's fieldbus driver controls: RTU slave drivers are
' created from the project's tag grid, and Profinet drivers are added and removed through a
' tree-view context menu. Each driver is a docked user control in a split-container panel, and its
' Name matches its tree node text, such as "Rtu Slave / 3" or "Profinet / 2". That shared name
' links the node, the control, the column-0 grid rows and the settings file, whose name comes from
' the number after the slash. Before RTU drivers connect, each driver's tag list is mapped to
' positions in TagTableTagName, so values the drivers read reach ValueRead under main-table
' indexes. RTU tree nodes turn salmon on a driver error and white again on a connection event.
Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

#Region "Rts Driver"

    ''' <summary>
    ''' Creates one RtuSlave control for each run of grid rows whose column-0 value starts with "Rtu
    ''' Slave " and has a part after a slash. A control is made only when the value differs from the
    ''' previous row's, so consecutive rows of one driver yield one control. Example: "Rtu Slave /
    ''' 3" splits into "Rtu Slave " and " 3", and Mid drops the leading space. The settings then
    ''' come from RtuSlv_3.rts in a folder named like the project file less its last four
    ''' characters, so plant.prj gives plant\RtuSlv_3.rts.
    ''' </summary>
    Friend Sub RtuSlvNetYap()
        ' Cleared before rebuilding, so no driver name is remembered as the previously shown one.
        RtuSlvNodeOld = ""

        Dim prjName As String
        Dim rtuName As String
        Dim prjDosya As String
        Dim driverController() As String
        For i As Integer = 0 To DataGridView1.RowCount - 1
            If prjName <> DataGridView1.Rows(i).Cells(0).Value Then
                prjName = DataGridView1.Rows(i).Cells(0).Value
                driverController = Split(DataGridView1.Rows(i).Cells(0).Value, "/")
                If driverController.Length > 1 Then
                    If driverController(0) = "Rtu Slave " Then 'Rtu Slave
                        driverController(1) = Mid(driverController(1), 2, driverController(1).Length - 1)
                        driverController(0) = "RtuSlv_" & driverController(1)

                        prjDosya = AnaSayfa.OpenFileDialog1.FileName
                        prjDosya = Mid(prjDosya, 1, prjDosya.Length - 4)
                        prjDosya = prjDosya & "\" & driverController(0) & ".rts"

                        ' The name is rebuilt in the "Rtu Slave / n" form that RtuSlvNetKaydet
                        ' splits and the event handlers compare with tree node text.
                        rtuName = "Rtu Slave / " & driverController(1)

                        'Programatik olarak formlar üzerine driverComponent yerleştirmek için yapılmıştır.
                        '##############################################################################
                        Dim rtuSlave1 As New RtuSlave.RtuSlave()
                        AddHandler rtuSlave1.ReadValue_, AddressOf RtuServerSlv1_ReadValue_
                        AddHandler rtuSlave1.Connected_, AddressOf RtuSlvServer1_Connected_
                        AddHandler rtuSlave1.GenericErr_, AddressOf RtuServerSlv1_GenericErr_
                        rtuSlave1.Name = rtuName
                        rtuSlave1.LoadSettings_ = prjDosya
                        rtuSlave1.FileMenu_ = False 'Görünmemesi için
                        rtuSlave1.ConnectButton_ = True 'Görünmemesi için
                        rtuSlave1.StatusStrip_ = True 'Görünmemesi için
                        rtuSlave1.ToolStrip_ = True 'Görünmemesi için
                        rtuSlave1.NotAvailableTagName(TaglistesiVer(rtuSlave1.Name))
                        rtuSlave1.Dock = DockStyle.Fill
                        SplitContainer7.Panel2.Controls.Add(rtuSlave1)
                        ' The license value is set only when AnaSayfa.Basic is true, and
                        ' RtuSlvConnec also refuses to connect otherwise.
                        If AnaSayfa.Basic Then rtuSlave1.Licence_("Bralario Kontrol Sistemleri") = "RTU-SLAVE-LICENCE-KEY"
                        rtuSlave1.DerlemeZaman_(Now) = AnaSayfa.DerlemeZaman
                        rtuSlave1.BringToFront()
                        ' Only a control created from grid row 0 stays visible; every control
                        ' built from a later row is hidden.
                        If i > 0 Then rtuSlave1.Visible = False

                        TreeView5.Nodes.Add(rtuName)
                        TreeView5.SelectedNode = TreeView5.Nodes.Item(TreeView5.Nodes.Count - 1)
                        TreeView5.SelectedNode.ImageIndex = 1
                        TreeView5.SelectedNode.SelectedImageIndex = 1

                        ' When the driver name is in AnaSayfa.PlcNameListArr, the entry at the
                        ' same position in PlcInfoListArr becomes the node's child, so the two
                        ' lists must stay aligned.
                        Dim index As Integer = AnaSayfa.PlcNameListArr.IndexOf(TreeView5.SelectedNode.Text)
                        If index > -1 Then
                            TreeView5.SelectedNode.Nodes.Add(AnaSayfa.PlcInfoListArr(index))
                            TreeView5.SelectedNode.Expand()
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Saves each RTU control's settings to the path RtuSlvNetYap loaded them from, derived the
    ''' same way from the control's Name, so "Rtu Slave / 3" writes RtuSlv_3.rts. Members are
    ''' reached late-bound through Object, and every control in the panel is expected to have a name
    ''' containing a slash.
    ''' </summary>
    Friend Sub RtuSlvNetKaydet()
        Dim driverController() As String

        Dim pPath As String = AnaSayfa.OpenFileDialog1.FileName
        pPath = Mid(pPath, 1, pPath.Length - 4)
        Dim prjDosya As String
        Dim con As Object
        For Each ctl As Control In SplitContainer7.Panel2.Controls
            con = ctl
            With con
                driverController = Split(.Name, "/")
                driverController(1) = Mid(driverController(1), 2, driverController(1).Length - 1)
                driverController(0) = "RtuSlv_" & driverController(1)

                prjDosya = pPath & "\" & driverController(0) & ".rts"

                .SaveSettings_(prjDosya)


            End With
        Next
    End Sub

    ''' <summary>
    ''' Sets AutoStart_ and Connect_ to False on every control in the RTU panel, without the license
    ''' and tag-list checks that RtuSlvConnec makes.
    ''' </summary>
    Friend Sub RtuSlvDisconnect()
        Dim con As Object
        For Each ctl As Control In SplitContainer7.Panel2.Controls
            con = ctl
            With con
                .AutoStart_ = False
                .Connect_ = False
            End With
        Next
    End Sub
    ''' <summary>
    ''' Connects (True) or disconnects (False) all RTU drivers and returns True on success. It
    ''' returns False when AnaSayfa.Basic is false, when any control reports TagListErr_ as False
    ''' (before any driver is switched), or when anything throws. A throw in the last loop can leave
    ''' earlier drivers already switched.
    ''' </summary>
    Public Function RtuSlvConnec(ByVal connect As Boolean)
        Dim con As Object
        Try
            If Not AnaSayfa.Basic Then
                MsgBox("You have a starter license! You can not using Plc driver.")
                Return False
            End If

            For i As Integer = 0 To TreeView5.Nodes.Count - 1
                TreeView5.Nodes(i).BackColor = Color.White
            Next

            Dim m As Integer = 0
            For Each ctl As Control In SplitContainer7.Panel2.Controls
                con = ctl
                With con
                    m = m + 1
                    If .TagListErr_ = False Then Return False
                End With
            Next

            ' Creates one message lock per control, all cleared, so RtuServerSlv1_GenericErr_
            ' shows at most one box per driver until the next call. With no controls, m - 1 is -1
            ' and the array is empty.
            ReDim RtuSlvMsgKilit(m - 1)

            For i As Integer = 0 To m - 1
                RtuSlvMsgKilit(i) = False
            Next

            'aşağıda, maintagindex oluştutulur.
            '###############################################################################
            m = 0
            Dim arr As Array
            For Each ctl As Control In SplitContainer7.Panel2.Controls
                con = ctl
                With con
                    arr = .TagList_
                    ' TagList_ is read as a two-dimensional array with five entries per tag, so
                    ' Length / 5 is the tag count: 3 tags give Length 15 and indexes 0 to 2. Row 2
                    ' of each column holds the tag name.
                    Dim arr_main(arr.Length / 5 - 1) As Integer
                    Dim index As Integer
                    For a As Integer = 0 To arr.Length / 5 - 1
                        index = -1
                        ' A name missing from TagTableTagName gets -1.
                        index = Array.IndexOf(TagTableTagName, arr(2, a))
                        arr_main(a) = index
                    Next
                    ' The map is stored before Connect_ is set, so values read after connecting
                    ' can already be translated.
                    .MainTagIndex = arr_main
                    m = m + 1

                    .AutoStart_ = connect
                    .Connect_ = connect
                End With
            Next
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Any connection event repaints the sending driver's node white, undoing the salmon set by the
    ''' error handler. It is skipped while AnaSayfa.RuntimeAcik is true, and any error ends the
    ''' handler silently.
    ''' </summary>
    Private Sub RtuSlvServer1_Connected_(ByVal sender As Object, ByVal Status As Boolean)
        On Error GoTo hata
        If AnaSayfa.RuntimeAcik Then Exit Sub

        For a As Integer = 0 To TreeView5.Nodes.Count - 1
            If TreeView5.Nodes(a).Text = sender.name Then TreeView5.Nodes(a).BackColor = Color.White
        Next
hata:
    End Sub
    ''' <summary>
    ''' After the loop, i is the matching node's position, or Nodes.Count when none matched. That
    ''' same position indexes RtuSlvMsgKilit, so tree order must follow panel order.
    ''' </summary>
    Private Sub RtuServerSlv1_GenericErr_(ByVal sender As Object, ByVal Message As String)
        On Error GoTo hata
        If AnaSayfa.RuntimeAcik Then Exit Sub

        Dim i As Integer

        For i = 0 To TreeView5.Nodes.Count - 1
            If TreeView5.Nodes(i).Text = sender.name Then
                TreeView5.Nodes(i).BackColor = Color.Salmon
                Exit For
            End If
        Next
        ' A position past the lock array, including the no-match case, shows no box. If
        ' RtuSlvConnec has never run, the array is Nothing, the Length read raises, and On Error
        ' skips to the end.
        If i >= RtuSlvMsgKilit.Length Then Exit Sub
        If RtuSlvMsgKilit(i) Then Exit Sub

        RtuSlvMsgKilit(i) = True
        MsgBox(sender.name & " " & Message)
hata:
    End Sub
    ''' <summary>
    ''' Values are ignored unless the form's Connected flag is set. TagId is a position in the
    ''' sender's tag list, and MainTagIndex converts it: if driver tag 4 maps to table row 17,
    ''' ValueRead gets 17, and it gets -1 for a name not in the table.
    ''' </summary>
    Private Sub RtuServerSlv1_ReadValue_(ByVal sender As Object, ByVal TagId As UInt32, ByVal Value As String)
        If Connected = False Then Exit Sub


        ValueRead(sender.MainTagIndex(TagId), Value)
    End Sub
#End Region
#Region "Profinet Driver"


    ''' <summary>
    ''' Picks the lowest free number for the new Profinet driver. c starts at 1, and whenever it
    ''' equals the number after the slash in any top-level node, the scan restarts with c + 1. With
    ''' "Profinet / 1" and "Profinet / 3" present, 1 is taken and 2 is used.
    ''' </summary>
    Private Sub AddProfinet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddProfinet.Click
        Dim c As Integer
again:
        c = c + 1
        For i = 0 To TreeView6.Nodes.Count - 1
            Dim lev() As String = Split(TreeView6.Nodes(i).Text, "/")
            If c = Mid(lev(1), 2, lev(1).Length - 1) Then GoTo again
        Next

        Dim newPrj As String = "Profinet / " & c

        Dim profinet1 As New Profinet.Profinet
        AddHandler profinet1.ReadValue_, AddressOf Profinet1_ReadValue_
        AddHandler profinet1.Connected_, AddressOf Profinet1_Connected_
        AddHandler profinet1.GenericErr_, AddressOf Profinet1_GenericErr_
        AddHandler profinet1.TimeOut_, AddressOf Profinet1_TimeOut_
        profinet1.Name = newPrj
        profinet1.FileMenu_ = False 'Görünmemesi için
        profinet1.ConnectButton_ = True 'Görünmemesi için
        profinet1.StatusStrip_ = True 'Görünmemesi için
        profinet1.ToolStrip_ = True 'Görünmemesi için
        profinet1.NotAvailableTagName(TaglistesiVer(profinet1.Name))
        profinet1.Dock = DockStyle.Fill
        SplitContainer8.Panel2.Controls.Add(profinet1)
        profinet1.Licence_("Bralario Kontrol Sistemleri") = "PROFINET-LICENCE-KEY"
        profinet1.DerlemeZaman_(Now) = AnaSayfa.DerlemeZaman
        profinet1.BringToFront()

        TreeView6.Nodes.Add(newPrj)

        TreeView6.SelectedNode = TreeView6.Nodes.Item(TreeView6.Nodes.Count - 1)
        TreeView6.SelectedNode.ImageIndex = 1
        TreeView6.SelectedNode.SelectedImageIndex = 1
        Dim dosya As String = Application.ExecutablePath

        ' The default file sits in the executable's folder.
        dosya = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(dosya), "Profinet_Default.pnt")
        ' Default settings load only if that file exists; otherwise no settings file is loaded.
        If My.Computer.FileSystem.FileExists(dosya) Then profinet1.LoadSettings_ = dosya
    End Sub
    ''' <summary>
    ''' Adds or edits the single info child of a driver node. On a driver node with no child, the
    ''' input (default "Plc 1") becomes its first child. On a driver node with a child, that child's
    ''' text is edited, and on an info node its own text is edited. Empty input or input starting
    ''' with a space changes nothing.
    ''' </summary>
    Private Sub Profinet_info_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Profinet_info.Click
        On Error Resume Next

        Dim InfoTRTU As String = ""

        If TreeView6.SelectedNode.Level = 0 Then
            If TreeView6.SelectedNode.Nodes.Count = 0 Then
                InfoTRTU = InputBox("", "Network information", "Plc 1", 100, 100)
                If InfoTRTU = "" Or InfoTRTU.StartsWith(" ") Then
                    Exit Sub
                End If
                TreeView6.SelectedNode.Nodes.Add(InfoTRTU)
                TreeView6.SelectedNode.Nodes(0).ImageIndex = 0
                TreeView6.SelectedNode.Nodes(0).SelectedImageIndex = 0
                TreeView6.SelectedNode.Expand()
            Else
                InfoTRTU = InputBox("", "Network information", TreeView6.SelectedNode.Nodes(0).Text, 100, 100)
                If InfoTRTU = "" Or InfoTRTU.StartsWith(" ") Then
                    Exit Sub
                End If
                TreeView6.SelectedNode.Nodes(0).Text = InfoTRTU
                TreeView6.SelectedNode.Expand()
            End If
        Else
            InfoTRTU = InputBox("", "Network information", TreeView6.SelectedNode.Text, 100, 100)
            If InfoTRTU = "" Or InfoTRTU.StartsWith(" ") Then
                Exit Sub
            End If
            TreeView6.SelectedNode.Text = InfoTRTU
        End If
    End Sub

    Private Sub DeleteProfinet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteProfinet.Click
        On Error GoTo hata
        If TreeView6.SelectedNode.Text = "" Then Exit Sub

        'Önce Grid tablonun silinmesi gerekiyor.
        If TreeView6.SelectedNode.Level = 1 Then
            ' An info node is removed alone, leaving the grid rows and the driver control in
            ' place.
            TreeView6.SelectedNode.Remove()
            Exit Sub
        End If
        '####################################################

        Dim silinecek(DataGridView1.RowCount) As Integer
        Dim z As Integer
        For i As Integer = 0 To DataGridView1.RowCount - 1
            If TreeView6.SelectedNode.Text = DataGridView1.Rows(i).Cells(0).Value Then
                silinecek(z) = i 'Silinecek tablonun indexi...
                z = z + 1
            End If
        Next

        Dim b As Integer
        For i As Integer = 0 To z - 1
            ' Each removal shifts later rows up by one, so the b-th stored index is reduced by b:
            ' matches at rows 2 and 5 remove row 2, then row 4, which was row 5. silinecek has
            ' RowCount + 1 slots, enough for every row.
            DataGridView1.Rows.Remove(DataGridView1.Rows(silinecek(i) - b))
            b = b + 1
        Next

        ' Removes and disposes the control whose Name equals the node text, then removes the node.
        ' Leaving at once means only the first match is removed. Selecting node 0 afterwards
        ' raises TreeView6_AfterSelect, which shows that driver's control.
        For Each con As Control In SplitContainer8.Panel2.Controls
            If con.Name = TreeView6.SelectedNode.Text Then
                SplitContainer8.Panel2.Controls.Remove(con)
                con.Dispose()
                TreeView6.SelectedNode.Remove()

                If TreeView6.Nodes.Count > 0 Then
                    TreeView6.SelectedNode = TreeView6.Nodes.Item(0)
                End If
                Exit Sub
            End If
        Next

hata:

    End Sub

    ''' <summary>
    ''' Shows only the Profinet control named by the selected driver node, using the parent's text
    ''' when an info child is selected. Reselecting within the same driver returns early. Otherwise
    ''' ProfinetNetGotur runs while ProfinetNodeOld still holds the previous name, then the name is
    ''' updated and NotAvailableTagName is called again with TaglistesiVer's list.
    ''' </summary>
    Private Sub TreeView6_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView6.AfterSelect
        Dim Name As String
        Dim con As Object

        If TreeView6.SelectedNode.Level = 1 Then
            Name = TreeView6.SelectedNode.Parent.Text
        Else
            Name = TreeView6.SelectedNode.Text
        End If

        If ProfinetNodeOld = Name Then Exit Sub
        ProfinetNetGotur()
        ProfinetNodeOld = Name

        For Each ctl As Control In SplitContainer8.Panel2.Controls
            If ctl.Name = Name Then
                con = ctl
                With con
                    .NotAvailableTagName(TaglistesiVer(.Name))
                    .Visible = True
                End With
            Else
                ctl.Visible = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' The context menu is not shown at all while AnaSayfa.Connection_On is visible. The node under
    ''' the pointer is selected first. If there is none, reading its Text raises, and the deneme
    ''' branch shows a menu where only AddProfinet is enabled. On an info node, AddProfinet is
    ''' disabled.
    ''' </summary>
    Private Sub TreeView6_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView6.MouseUp
        If AnaSayfa.Connection_On.Visible Then Exit Sub

        TreeView6.SelectedNode = TreeView6.GetNodeAt(e.X, e.Y)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            AddProfinet.Enabled = True
            On Error GoTo deneme
            If TreeView6.SelectedNode.Text <> "" Then DeleteProfinet.Enabled = True
            If TreeView6.SelectedNode.Level = 1 Then AddProfinet.Enabled = False
            Profinet_info.Enabled = True
            ProfinetMenu.Show(MousePosition)
            Exit Sub
deneme:
            DeleteProfinet.Enabled = False
            Profinet_info.Enabled = False
            ProfinetMenu.Show(MousePosition)
        End If
    End Sub
#End Region

End Class
