' Keeps the tag grid (DataGridView1) in step with the MPI and RTU network controls hosted on the
' form, and builds, saves, connects and disconnects those controls. MpiNetYap rebuilds one MPI
' control per network named in the grid, and MpiNetKaydet saves each one to a settings file whose
' path is derived the same way. MpiNetGotur replaces one network's grid rows with that control's
' TagList_. MpiConnec maps every server tag to its position in TagTableTagName, and
' MpiServer1_ReadValue_ then uses that map to route read values. The event handlers colour the
' matching tree node white on connect and salmon on timeout or error.
Imports MpiServer
Imports RtuServer



Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

    Private Sub MpiNetGotur()
        ' Does nothing while the connection indicator is showing, or when no MPI network is
        ' selected.
        If AnaSayfa.Connection_On.Visible Then Exit Sub
        If MpiNodeOld = "" Then Exit Sub
        taglist_yap()        'mevcut tag listesine göre tag listesi oluştur.

        Dim item As Control
        Dim kontrol As Object, MpiSrvObj As Array
        ' Finds the hosted control whose Name equals the selected network name; if none matches,
        ' kontrol stays Nothing and the method returns.
        For Each item In SplitContainer5.Panel2.Controls
            If item.Name = MpiNodeOld Then
                kontrol = item
                Exit For
            End If
        Next
        If kontrol Is Nothing Then Exit Sub

        If kontrol.TagListErr_ = False Then
            MsgBox("Invalid parameters! Tag List Cannot update.")
            Exit Sub
        End If


        ' TagList_ is read as a two-dimensional array with seven rows per tag (row 4 name, 5 data
        ' type, 6 passed to BoolIntGetir), so Length / 7 is the tag count.
        MpiSrvObj = kontrol.TagList_
        Dim i As Integer
        Try
            For i = 0 To MpiSrvObj.Length / 7 - 1
                'tag listede var mı?
                Dim ListPosition As Integer = -1
                ListPosition = Array.IndexOf(TagTableTagName, MpiSrvObj(4, i))
                ' A tag name already in the table is only accepted when its grid row belongs to
                ' this same network. This relies on TagTableTagName positions matching grid row
                ' indexes. Any exception in this check is swallowed and the update continues.
                If ListPosition > -1 Then
                    If kontrol.Name <> DataGridView1.Rows(ListPosition).Cells(0).Value Then
                        MsgBox("Same tag name found! Tag List Cannot update.")
                        Exit Sub
                    End If
                End If
            Next
        Catch Err As Exception
        End Try

        ' Both arrays get one more slot than the grid has rows, so at least one tplst slot stays
        ' empty for the restore loop below to stop on.
        Dim SilinecekSatir(DataGridView1.RowCount) As Integer
        Dim tplst(DataGridView1.RowCount, 3) As String

        Dim k As Integer = 0
        ' Records each row of this network, with its name and the user-edited cells 4, 6 and 7, so
        ' those values can be put back after the rows are rebuilt.
        For i = 0 To DataGridView1.RowCount - 1
            If kontrol.Name = DataGridView1.Rows(i).Cells(0).Value Then
                SilinecekSatir(k) = i
                tplst(k, 0) = DataGridView1.Rows(i).Cells(1).Value
                tplst(k, 1) = DataGridView1.Rows(i).Cells(4).Value
                tplst(k, 2) = DataGridView1.Rows(i).Cells(6).Value
                tplst(k, 3) = DataGridView1.Rows(i).Cells(7).Value
                k = k + 1
            End If
        Next

        Dim a As Integer
        For a = 0 To k - 1
            ' Each removal shifts later rows up by one, so the a-th saved index is reduced by a;
            ' for rows 3, 4, 5 the calls remove index 3 three times.
            DataGridView1.Rows.Remove(DataGridView1.Rows(SilinecekSatir(a) - a))
        Next

        ' New rows go where the network's first old row stood. With no old rows SilinecekSatir(0) is still 0,
        ' so they go at the top.
        k = SilinecekSatir(0)
        For i = 0 To MpiSrvObj.Length / 7 - 1
            ' Inserting at the same index k pushes earlier blanks down, leaving a block of empty
            ' rows from k to k + tag count - 1.
            DataGridView1.Rows.Insert(k)
        Next

        a = 0
        Try
            For i = 0 To MpiSrvObj.Length / 7 - 1
                DataGridView1.Rows(k + a).Cells(0).Value = kontrol.Name
                DataGridView1.Rows(k + a).Cells(1).Value = MpiSrvObj(4, i)
                ' 8-bit and Counter types are shown as 16-bit, and the date and time types as
                ' String; any other type is copied as it is.
                If MpiSrvObj(5, i) = "Usigned int8" Or MpiSrvObj(5, i) = "Counter" Then
                    DataGridView1.Rows(k + a).Cells(2).Value = "Usigned int16"
                ElseIf MpiSrvObj(5, i) = "Signed int8" Then
                    DataGridView1.Rows(k + a).Cells(2).Value = "Signed int16"
                ElseIf MpiSrvObj(5, i) = "Date" Or MpiSrvObj(5, i) = "Time" Or MpiSrvObj(5, i) = "Simatic Time" Or MpiSrvObj(5, i) = "Time Of Day" Then
                    DataGridView1.Rows(k + a).Cells(2).Value = "String"
                Else
                    DataGridView1.Rows(k + a).Cells(2).Value = MpiSrvObj(5, i)
                End If
                ' Name and type come from the server's tag list, so they are locked against
                ' editing in the grid.
                DataGridView1.Rows(k + a).Cells(1).ReadOnly = True
                DataGridView1.Rows(k + a).Cells(2).ReadOnly = True
                DataGridView1.Rows(k + a).Cells(3).Value = BoolIntGetir(MpiSrvObj(6, i))
                ' New rows default to Not Historical; saved settings are restored below for tags
                ' whose names still exist.
                DataGridView1.Rows(k + a).Cells(4).Value = "Not Historical"
                a = a + 1
            Next
        Catch Err As Exception
        End Try

        ' Called before the restore loop, which looks tags up in TagTableTagName by row position.
        tag_say()

        For a = 0 To tplst.Length - 1
            ' Unused slots are Nothing, which VB compares equal to "", so the loop ends after the
            ' last saved row.
            If tplst(a, 0) = "" Then
                Exit For
            End If

            Dim ListPosition As Integer = -1
            ListPosition = Array.IndexOf(TagTableTagName, tplst(a, 0))

            If ListPosition > -1 Then
                DataGridView1.Rows(ListPosition).Cells(4).Value = tplst(a, 1)
                DataGridView1.Rows(ListPosition).Cells(6).Value = tplst(a, 2)
                DataGridView1.Rows(ListPosition).Cells(7).Value = tplst(a, 3)
            End If
        Next

    End Sub
    Friend Sub MpiNetYap()
        ' Clears the selected network, since the controls are rebuilt from the grid.
        MpiNodeOld = ""
        Dim i As Integer
        Dim ToplamIndex As Integer
        Dim oldmpi As String


        Dim AyirArray() As String
        Dim MpiSettingsFile As String
        Dim MpiName As String
        For i = 0 To DataGridView1.RowCount - 1
            ' Acts only when cell 0 differs from the previous row's value, so one control is made
            ' per run of consecutive rows of the same network.
            If oldmpi <> DataGridView1.Rows(i).Cells(0).Value Then
                oldmpi = DataGridView1.Rows(i).Cells(0).Value
                AyirArray = Split(DataGridView1.Rows(i).Cells(0).Value, "/")
                If AyirArray.Length > 1 Then
                    ' For "Mpi Network / 3" the split gives "Mpi Network " and " 3"; Mid drops the
                    ' leading space, giving "3".
                    If AyirArray(0) = "Mpi Network " Then
                        AyirArray(1) = Mid(AyirArray(1), 2, AyirArray(1).Length - 1)
                        AyirArray(0) = "MpiNet_" & AyirArray(1)
                        MpiSettingsFile = AnaSayfa.OpenFileDialog1.FileName
                        ' Drops the four-character extension from the project file path, so
                        ' plant.prj gives the folder plant and the file plant\MpiNet_3.mpi.
                        MpiSettingsFile = Mid(MpiSettingsFile, 1, MpiSettingsFile.Length - 4)
                        MpiSettingsFile = MpiSettingsFile & "\" & AyirArray(0) & ".mpi"
                        MpiName = "Mpi Network / " & AyirArray(1)
                        Dim MpiServer1 As New MpiServer.MpiServer
                        AddHandler MpiServer1.ReadValue_, AddressOf MpiServer1_ReadValue_
                        AddHandler MpiServer1.Connected_, AddressOf MpiServer1_Connected_
                        AddHandler MpiServer1.GenericErr_, AddressOf MpiServer1_GenericErr_
                        AddHandler MpiServer1.TimeOut_, AddressOf MpiServer1_TimeOut_
                        MpiServer1.Name = MpiName
                        MpiServer1.LoadSettings_ = MpiSettingsFile
                        MpiServer1.FileMenu_ = False
                        MpiServer1.ConnectButton_ = True
                        MpiServer1.StatusStrip_ = True
                        MpiServer1.ToolStrip_ = True
                        ' Passes the tag names held by the grid under this network's name to the
                        ' control.
                        MpiServer1.NotAvailableTagName(TaglistesiVer(MpiServer1.Name))
                        MpiServer1.Dock = DockStyle.Fill
                        SplitContainer5.Panel2.Controls.Add(MpiServer1)
                        If AnaSayfa.Basic = True Then MpiServer1.Licence_("Bralario Kontrol Sistemleri") = "LICENSE-KEY-PLACEHOLDER"
                        MpiServer1.DerlemeZaman_(Now) = AnaSayfa.DerlemeZaman
                        MpiServer1.BringToFront()

                        ' Only a control created from grid row 0 stays visible; the rest are
                        ' hidden behind it.
                        If i > 0 Then MpiServer1.Visible = False

                        'agaca ekle
                        TreeView2.Nodes.Add(MpiName)
                        TreeView2.SelectedNode = TreeView2.Nodes(TreeView2.Nodes.Count - 1)
                        TreeView2.SelectedNode.ImageIndex = 1
                        TreeView2.SelectedNode.SelectedImageIndex = 1
                        ' If the network name appears in PlcNameListArr, the matching
                        ' PlcInfoListArr entry is added as a child of its tree node.
                        ToplamIndex = AnaSayfa.PlcNameListArr.IndexOf(TreeView2.SelectedNode.Text)
                        If ToplamIndex > -1 Then
                            TreeView2.SelectedNode.Nodes.Add(AnaSayfa.PlcInfoListArr(ToplamIndex))   'secilen dugume ekle 
                            TreeView2.SelectedNode.Expand()
                        End If
                    End If
                End If
            End If
        Next

    End Sub
    Friend Sub MpiNetKaydet()
        Dim SaveNodeName As String = AnaSayfa.OpenFileDialog1.FileName
        ' Uses the same path rule as MpiNetYap, so saved files are found again on the next load.
        SaveNodeName = Mid(SaveNodeName, 1, SaveNodeName.Length - 4)
        Dim SaveFileName As String
        For Each item As Control In SplitContainer5.Panel2.Controls
            Dim kontrol As Object = item
            Dim name() As String = Split(kontrol.Name, "/")
            ' Every control in the panel must have a name containing "/", because name(1) is read
            ' without a check.
            name(1) = Mid(name(1), 2, name(1).Length - 1)
            name(0) = "MpiNet_" & name(1)
            SaveFileName = SaveNodeName & "\" & name(0) & ".mpi"
            kontrol.SaveSettings_(SaveFileName)
        Next
    End Sub
    Friend Sub MpiDisconnect()
        Dim item As Control
        For Each item In SplitContainer5.Panel2.Controls
            Dim kontrol As Object = item
            ' Clearing AutoStart_ as well as Connect_ stops each control from reconnecting by
            ' itself.
            kontrol.AutoStart_ = False
            kontrol.Connect_ = False
        Next
    End Sub
    Function MpiConnec(ByVal connect As Boolean)

        Try
            ' When Basic is False, nothing is connected and False is returned.
            If AnaSayfa.Basic = False Then
                MsgBox("You have a starter license! You can not using Plc driver.")
                Return False
            End If
            For i = 0 To TreeView2.Nodes.Count - 1
                TreeView2.Nodes(i).BackColor = Color.White
            Next
            Dim item As Control
            Dim sayac As Integer
            Dim kontrol As Object, MpiSrvObj As Array
            ' The first pass checks every control before any of them is connected, so one invalid
            ' tag list stops them all.
            For Each item In SplitContainer5.Panel2.Controls
                kontrol = item
                sayac = sayac + 1
                If kontrol.TagListErr_ = False Then
                    Return False
                End If
            Next

            sayac = 0
            For Each item In SplitContainer5.Panel2.Controls
                kontrol = item

                MpiSrvObj = kontrol.TagList_
                Dim i As Integer
                Dim MainListIndex(MpiSrvObj.Length / 7 - 1) As Integer

                ' MainListIndex(i) holds the TagTableTagName position of server tag i, or -1 when
                ' the table lacks that name.
                For i = 0 To MpiSrvObj.Length / 7 - 1
                    'tag listede var mı?
                    Dim ListPosition As Integer = -1
                    ListPosition = Array.IndexOf(TagTableTagName, MpiSrvObj(4, i))
                    MainListIndex(i) = ListPosition
                Next
                kontrol.MainTagIndex = MainListIndex

                sayac = sayac + 1
                ' The same flag both connects and disconnects; any exception during the loop
                ' returns False.
                kontrol.AutoStart_ = connect
                kontrol.Connect_ = connect
            Next

        Catch Err As Exception
            Return False
        End Try
        Return True

    End Function

    Private Sub MpiServer1_Connected_(ByVal sender As Object, ByVal Status As Boolean)
        ' On Error jumps to the end, so any failure leaves the tree unchanged.
        On Error GoTo h
        If AnaSayfa.RuntimeAcik Then Exit Sub
        Dim i As Integer
        For i = 0 To TreeView2.Nodes.Count - 1
            'agacta aratıp bulacak
            If TreeView2.Nodes(i).Text = sender.name Then
                TreeView2.Nodes(i).BackColor = Color.White

            End If
        Next
h:
    End Sub
    Private Sub MpiServer1_TimeOut_(ByVal sender As Object)
        On Error GoTo h
        If AnaSayfa.RuntimeAcik Then Exit Sub
        Dim i As Integer
        For i = 0 To TreeView2.Nodes.Count - 1
            'agacta aratıp bulacak
            If TreeView2.Nodes(i).Text = sender.name Then
                TreeView2.Nodes(i).BackColor = Color.Salmon
            End If
        Next
h:
    End Sub
    Private Sub MpiServer1_GenericErr_(ByVal sender As Object, ByVal Message As String)
        On Error GoTo h
        If AnaSayfa.RuntimeAcik Then Exit Sub
        Dim i As Integer
        For i = 0 To TreeView2.Nodes.Count - 1
            'agacta aratıp bulacak
            If TreeView2.Nodes(i).Text = sender.name Then
                TreeView2.Nodes(i).BackColor = Color.Salmon
                ' Unlike the timeout handler, this one stops at the first matching node.
                Exit For
            End If
        Next
h:
    End Sub
    Private Sub MpiServer1_ReadValue_(ByVal sender As Object, ByVal TagId As UInt32, ByVal Value As String)
        If Connected = False Then Exit Sub
        ' A negative index means the server tag has no row in the tag table, so its value is
        ' dropped.
        If sender.MainTagIndex(TagId) < 0 Then Exit Sub
        ValueRead(sender.MainTagIndex(TagId), Value)
    End Sub
    Private Sub AddModbusNet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddModbusNet.Click
        Dim NetNo As Integer
        ' Finds the smallest free network number: with nodes numbered 1 and 3, NetNo 1 matches and
        ' jumps back via Devam, 2 matches nothing and leaves the loop.
        Do
            NetNo = NetNo + 1
            Dim i As Integer
            For i = 0 To TreeView3.Nodes.Count - 1
                Dim Ayir = Split(TreeView3.Nodes(i).Text, "/")

                ' Assumes every node text has the form "Rtu Network / n", reading the number after
                ' the slash.
                If NetNo = CDbl(Mid(Ayir(1), 2, Ayir(1).Length - 1)) Then
                    GoTo Devam
                End If
            Next
            Exit Do
Devam:
        Loop


        Dim SlaveSettingsFile As String
        Dim SlaveName As String
        SlaveName = "Rtu Network / " & NetNo

        Dim RtuServer1 As New RtuServer.RtuServer_
        AddHandler RtuServer1.ReadValue_, AddressOf RtuServer1_ReadValue_ 'olayi yakalamak icin (adresof haricinde baska yol varmı)
        AddHandler RtuServer1.Connected_, AddressOf RtuServer1_Connected_ 'olayi yakalamak icin (adresof haricinde baska yol varmı)
        AddHandler RtuServer1.GenericErr_, AddressOf RtuServer1_GenericErr_ 'olayi yakalamak icin (adresof haricinde baska yol varmı)
        AddHandler RtuServer1.TimeOut_, AddressOf RtuServer1_TimeOut_ 'olayi yakalamak icin (adresof haricinde baska yol varmı)
        RtuServer1.Name = SlaveName
        RtuServer1.FileMenu_ = False
        RtuServer1.ConnectButton_ = True
        RtuServer1.StatusStrip_ = True
        RtuServer1.ToolStrip_ = True
        RtuServer1.NotAvailableTagName(TaglistesiVer(RtuServer1.Name))
        RtuServer1.Dock = DockStyle.Fill             'ekrana ekle
        SplitContainer6.Panel2.Controls.Add(RtuServer1)
        RtuServer1.Licence_("Bralario Kontrol Sistemleri") = "LICENSE-KEY-PLACEHOLDER"
        RtuServer1.DerlemeZaman_(Now) = AnaSayfa.DerlemeZaman
        RtuServer1.BringToFront()

        'agacx ekle
        TreeView3.Nodes.Add(SlaveName)
        TreeView3.SelectedNode = TreeView3.Nodes(TreeView3.Nodes.Count - 1)
        TreeView3.SelectedNode.ImageIndex = 1
        TreeView3.SelectedNode.SelectedImageIndex = 1

        'mevcut kayıtlıyı yükle
        SlaveSettingsFile = Application.ExecutablePath
        ' Default settings are loaded from RtuNet_Default.rtu next to the executable, only if that
        ' file exists.
        SlaveSettingsFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(SlaveSettingsFile), "RtuNet_Default.rtu")
        If My.Computer.FileSystem.FileExists(SlaveSettingsFile) Then
            RtuServer1.LoadSettings_ = SlaveSettingsFile
        End If


        ' The new control gets the form's ServerIp2Array and ServerIpArray.
        RtuServer1.ServerIp2Array = ServerIp2Array
        RtuServer1.ServerIpArray = ServerIpArray
    End Sub
End Class
