' A Windows Forms user control that loads a settings file into a tree of network entries and a tag
' grid, exposes tag values by row index through a default property, and serial-port settings whose
' setters rewrite the root tree node's text. Loading runs through KayitGetir, which fills
' TreeView1 and DataGridView2 and then calls other routines to fill DataGridView1 and check it.
' Tag rows in DataGridView2 and rows in DataGridView1 are matched by index, so their order
' matters. Writing a tag value stores the parsed value and queues the tag in the YazRowNo/YazVar
' slot arrays. Mouse and key events from the child grid, tree and toolbar are raised again with
' the control itself as sender.
Partial Class Mewtocol_
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Each line of the file is split on "¶", and its first field picks the record kind. "D" sets
    ''' toolbar, status bar and menu options, "A", "B" and "C" add tree nodes at three levels, and
    ''' "Tag" adds a grid row. Any exception stops the load and is reported through GenericErr_,
    ''' leaving whatever was already added.
    ''' </summary>
    Private Sub KayitGetir()
        Try
            ' Acılıs runs before the file check, so it runs even when the file does not exist.
            Acılıs()
            ' xsira counts the A lines read so far and ysira the B lines under the latest A. A B line goes under the latest
            ' A, and a C line uses ysira to find its parent. A B before any A, or a C before any
            ' B, indexes -1 and ends the load through the catch.
            Dim xsira, ysira As Integer
            If My.Computer.FileSystem.FileExists(FileName_) Then
                Using objReader As System.IO.StreamReader = GetStreamReader()
                Dim dizi() As String
                Dim txt As String

                Do While objReader.Peek() >= 0
                    txt = objReader.ReadLine()
                    dizi = Split(txt, "¶")
                    If dizi(0) = "D" Then
                        ' The fields are strings compared with the integer 0, so VB converts them
                        ' to numbers. A non-numeric field throws and ends the load through the
                        ' catch.
                        If dizi(1) = 0 Then
                            NewButton.Visible = False
                            OpenButton.Visible = False
                            SaveButton.Visible = False
                            SaveAs.Visible = False
                            ToolStripSeparator3.Visible = False
                        Else
                            NewButton.Visible = True
                            OpenButton.Visible = True
                            SaveButton.Visible = True
                            SaveAs.Visible = True
                            ToolStripSeparator3.Visible = True
                        End If
                        If dizi(2) = 0 Then
                            Connect.Visible = False
                            DisConnect.Visible = False
                        Else
                            Connect.Visible = True
                            DisConnect.Visible = True
                        End If

                        If dizi(3) = 0 Then
                            ToolStrip1.Visible = False
                        Else
                            ToolStrip1.Visible = True
                        End If
                        If dizi(4) = 0 Then
                            StatusStrip1.Visible = False
                        Else
                            StatusStrip1.Visible = True
                        End If
                        Dim Yer As Point

                        ' The split container sits at Y 0 or 25, depending on the toolbar. Its
                        ' height loses 25 for the toolbar and 22 for the status strip. For
                        ' example, with a control height of 300 and both bars shown, it gets
                        ' height 253 at Y 25.
                        If ToolStrip1.Visible = False Then
                            SplitContainer1.Location = Yer
                            If StatusStrip1.Visible Then
                                SplitContainer1.Height = Me.Height - 22
                            Else
                                SplitContainer1.Height = Me.Height
                            End If
                        Else
                            If StatusStrip1.Visible Then
                                SplitContainer1.Height = Me.Height - 25 - 22
                            Else
                                SplitContainer1.Height = Me.Height - 25
                            End If
                            Yer.Y = 25
                            SplitContainer1.Location = Yer
                        End If
                        If dizi(5) = 0 Then
                            GroupMenuEnb = False
                        Else
                            GroupMenuEnb = True
                        End If
                        If dizi(6) = 0 Then
                            DataGridMenuEnb = False
                        Else
                            DataGridMenuEnb = True
                        End If
                    End If

                    If dizi(0) = "A" Then
                        TreeView1.Nodes.Add(dizi(1))
                        xsira += 1
                        ysira = 0
                    End If

                    If dizi(0) = "B" Then
                        TreeView1.Nodes(xsira - 1).Nodes.Add(dizi(1))
                        ysira += 1
                    End If

                    If dizi(0) = "C" Then
                        TreeView1.Nodes(xsira - 1).Nodes(ysira - 1).Nodes.Add(dizi(1))
                    End If

                    If dizi(0) = "Tag" Then
                        ' A Tag row needs at least seven fields, the kind plus six values for
                        ' cells 0 to 5. An eighth and ninth field, when present, fill cells 6 and
                        ' 7, and shorter lines are skipped.
                        If dizi.Length > 6 Then
                            DataGridView2.Rows.Add()
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(0).Value = dizi(1)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value = dizi(2)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = dizi(3)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(3).Value = dizi(4)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(4).Value = dizi(5)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(5).Value = dizi(6)
                            If dizi.Length > 7 Then DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(6).Value = dizi(7)
                            If dizi.Length > 8 Then DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(7).Value = dizi(8)
                        End If
                    End If

                Loop
                objReader.Close()
                End Using
            End If
        Catch ex As Exception
            RaiseEvent GenericErr_(Me, "File Load Error:" & ex.Message)
        End Try

        Try
            ' Closes VB file number 1 in case it was left open, and any error, such as the file
            ' not being open, is ignored.
            FileClose(1)
        Catch ex As Exception
        End Try
        SelectNode = 0

        ' Post-load setup runs only when at least one tree node was loaded. It selects the first
        ' node, fills DataGridView1 from it, and locks that grid's first three columns and its row
        ' adding and deleting.
        If TreeView1.Nodes.Count > 0 Then
            TreeView1.SelectedNode = TreeView1.Nodes(0)
            NetPropertDoldur()
            NodeOld_ = TreeView1.SelectedNode.Text
            DataGridView1.Columns(0).ReadOnly = True
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.AllowUserToAddRows = False
            DataGridView1.AllowUserToDeleteRows = False
            NetworkGetir()
            HataKontrol()

            ' Copies validation errors from DataGridView1 row x onto DataGridView2 row x. Columns
            ' 0, 1, 2 and 4 map to 3, 4, 5 and 7, which relies on both grids listing the same tags
            ' in the same order.
            For x As Integer = 0 To DataGridView1.RowCount - 1
                DataGridView2.Rows(x).Cells(3).ErrorText = DataGridView1.Rows(x).Cells(0).ErrorText
                DataGridView2.Rows(x).Cells(4).ErrorText = DataGridView1.Rows(x).Cells(1).ErrorText
                DataGridView2.Rows(x).Cells(5).ErrorText = DataGridView1.Rows(x).Cells(2).ErrorText
                DataGridView2.Rows(x).Cells(7).ErrorText = DataGridView1.Rows(x).Cells(4).ErrorText
            Next

            TreeView1.ExpandAll()
        End If
    End Sub

    ''' <summary>
    ''' These Shadows events replace the base control events, so a host sees input from the inner
    ''' controls with this control as sender.
    ''' </summary>
    Public Shadows Event MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Shadows Event MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Shadows Event MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Shadows Event KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        RaiseEvent MouseDown(Me, e)
    End Sub

    Private Sub DataGridView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseUp
        RaiseEvent MouseUp(Me, e)
    End Sub

    Private Sub DataGridView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseMove
        RaiseEvent MouseMove(Me, e)
    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        RaiseEvent KeyDown(Me, e)
    End Sub


    Private Sub TreeView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        RaiseEvent MouseDown(Me, e)
    End Sub

    Private Sub TreeView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseMove
        RaiseEvent MouseMove(Me, e)
    End Sub

    Private Sub TreeView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyDown
        RaiseEvent KeyDown(Me, e)
    End Sub

    Private Sub ToolStrip1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStrip1.MouseDown
        RaiseEvent MouseDown(Me, e)
    End Sub

    Private Sub ToolStrip1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStrip1.MouseMove
        RaiseEvent MouseMove(Me, e)
    End Sub

    Private Sub ToolStrip1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStrip1.MouseUp
        RaiseEvent MouseUp(Me, e)
    End Sub

    Private Sub ToolStrip1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStrip1.KeyDown
        RaiseEvent KeyDown(Me, e)
    End Sub


    ''' <summary>
    ''' Being the Default property, it lets callers write control(i) to read or write tag row i. The
    ''' getter returns column 6 of that row, or an empty string when the index is at or past the row
    ''' count.
    ''' </summary>
    Default Public Property Value_(ByVal TagId As Integer) As String
        Get
            If TagId < DataGridView2.RowCount Then
                Return DataGridView2.Rows(TagId).Cells(6).Value
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            ' An out-of-range index only raises SetErr_. The later rejection paths also raise
            ' ReadValue_ with the current column 6 value, so the host can restore its display.
            If TagId > DataGridView2.RowCount - 1 Then
                RaiseEvent SetErr_(Me, TagId)
                Exit Property
            End If
            If Connect_ = False Then
                RaiseEvent ReadValue_(Me, TagId, DataGridView2.Rows(TagId).Cells(6).Value)
                RaiseEvent SetErr_(Me, TagId)
                Exit Property
            End If
            ' An empty value is not an error: the current value is echoed back and nothing is
            ' written or queued.
            If value = "" Then
                RaiseEvent ReadValue_(Me, TagId, DataGridView2.Rows(TagId).Cells(6).Value)
                Exit Property
            End If
            ' integer_kontrol checks the value against the row's column 5 entry. On success, the
            ' value written to column 7 is taken from Ret_Sayi.
            If integer_kontrol(DataGridView2.Rows(TagId).Cells(5).Value, value) = False Then
                RaiseEvent ReadValue_(Me, TagId, DataGridView2.Rows(TagId).Cells(6).Value)
                RaiseEvent SetErr_(Me, TagId)
                Exit Property
            End If

            DataGridView2.Rows(TagId).Cells(7).Value = Ret_Sayi
            ' Unless SenkronBlok is set, a tag with a mapped DataGridView1 row (Senkron(TagId)
            ' above -1) has the new value mirrored into that row's column 4. ReadValueBlok(TagId)
            ' is then set to True for it.
            If SenkronBlok = False Then
                If Senkron(TagId) > -1 Then
                    DataGridView1.Rows(Senkron(TagId)).Cells(4).Value = DataGridView2.Rows(TagId).Cells(7).Value
                    ReadValueBlok(TagId) = True
                End If
            End If
            ' A tag already queued is not queued again. If its only entry is the slot at YazSıra,
            ' the queue is searched past that slot, and the tag is queued once more only when no
            ' later entry exists. When YazSıra is the last slot, no further search or queuing
            ' happens.
            Dim i As Integer = System.Array.IndexOf(YazRowNo, TagId)

            If i = -1 Then
                YazYerBul(TagId)
            ElseIf i = YazSıra Then
                If i + 1 < YazRowNo.Length Then
                    i = System.Array.IndexOf(YazRowNo, TagId, i + 1)
                    If i = -1 Then
                        YazYerBul(TagId)
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Takes the first free slot (YazVar False) at or after YazSıra, and otherwise the first free
    ''' slot from the start. For example, with four slots, YazSıra 2 and slots 2 and 3 busy, slot 0
    ''' is used. When every slot is busy, the write is not queued and no error is raised. Each
    ''' queued write also resets PollSyc_ to PollTime.
    ''' </summary>
    Public Sub YazYerBul(ByVal TagId As Integer)
        Dim i As Integer = System.Array.IndexOf(YazVar, False, YazSıra)
        If i > -1 Then
            PollSyc_ = PollTime
            YazRowNo(i) = TagId
            YazVar(i) = True
        Else
            i = System.Array.IndexOf(YazVar, False)
            If i > -1 Then
                PollSyc_ = PollTime
                YazRowNo(i) = TagId
                YazVar(i) = True
            End If
        End If
    End Sub


    Public Property Licence_(ByVal LicenceOwner As String) As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' The owner string with "Mewtocol" appended is turned into dash-separated groups, one
            ' per character. Each character code is shifted left 3, halved, squared, multiplied by
            ' its 1-based position and reduced by 1111. For example, "A" at position 1 gives 65,
            ' 520, 260, 67600, 66489 and the group "664". Groups longer than three characters are
            ' cut to their first three, and shorter ones get trailing zeros.
            If LicenceOwner = "" Then Exit Property
            LicenceOwner = LicenceOwner & "Mewtocol"
            Dim b As Integer
            Dim Ret As String = ""
            Dim bas As String
            For i As Integer = 1 To LicenceOwner.Length
                b = Asc(Mid(LicenceOwner, i, 1))
                b <<= 3
                b = b / 2
                b = (b * b) * i
                b -= 1111
                bas = CStr(b)
                If bas.Length > 3 Then bas = Mid(bas, 1, 3)
                If bas.Length < 3 Then bas += "0"
                If bas.Length < 2 Then bas += "00"
                If bas.Length < 1 Then bas += "000"
                Ret += bas & "-"
            Next
            Ret = Mid(Ret, 1, Ret.Length - 1)
            ' A matching value sets TimeOutCnt to -1, and a non-matching one leaves it unchanged.
            If Ret = value Then
                TimeOutCnt = -1
            End If
        End Set
    End Property

    Public Property DerlemeZaman_(ByVal Zaman As Date) As Date
        Get
            Return ""
        End Get
        Set(ByVal value As Date)
            ' Only the setter stores anything, and the Zaman argument is not used.
            DerlemeZaman = value
        End Set
    End Property

    Public Property LoadSettings_() As String
        Get
            Return FileName_
        End Get
        Set(ByVal value As String)
            ' Empty names are ignored, and loading happens only while the Connect button is
            ' enabled. NewButtonYrd runs first, so the new file's contents are loaded after that
            ' call.
            If value = "" Then
                Exit Property
            End If
            If Connect.Enabled Then
                NewButtonYrd()
                FileName_ = value
                If My.Computer.FileSystem.FileExists(FileName_) Then
                    KayitGetir()
                Else
                    RaiseEvent GenericErr_(Me, "File not found!")
                End If
            End If
        End Set
    End Property

    Public Sub SaveSettings_(ByVal value As String)
        If value = "" Then
            Exit Sub
        End If
        ' FileName_ is replaced before saving, so it keeps the new name even when Kaydet throws
        ' and the error is reported through GenericErr_.
        FileName_ = value
        Try
            Kaydet()
        Catch ex As Exception
            RaiseEvent GenericErr_(Me, ex.Message)
        End Try
    End Sub

    Public Property Connect_() As Boolean
        Get
            ' The connection state is read from whether the DisConnect button is enabled, not from
            ' a separate flag.
            Return DisConnect.Enabled
        End Get
        Set(ByVal value As Boolean)
            ' Connecting runs only while the Connect button is enabled, and disconnecting only
            ' while it is disabled, so setting the current state again does nothing.
            If value = True And Connect.Enabled = True Then
                MpiConnect()
            End If
            If value = False And Connect.Enabled = False Then
                ConOff()
            End If
        End Set
    End Property

    Public Property PcBaudrate_() As UInt32
        Get
            Return PcBaudrate
        End Get
        Set(ByVal value As UInt32)
            ' Like the other serial settings below, the change is ignored while the Connect button
            ' is disabled or the tree is empty. When accepted, the root node text is rebuilt as
            ' "Mewtocol'" plus port, baud, parity, stop bits, data bits, flow control, poll time
            ' and timeout, separated by commas. For example, COM1, 9600, None, 1, 8, None, 100 and
            ' 1000 give "Mewtocol'COM1,9600,None,1,8,None,100,1000".
            If Connect.Enabled Then
                If TreeView1.Nodes.Count > 0 Then
                    PcBaudrate = value
                    TreeView1.Nodes(0).Text = "Mewtocol'" & PcPort & "," & PcBaudrate & "," & PcParity & "," & PcStopBit & "," & PcDataBit & "," & PcFlowCon & "," & PollTime & "," & TimeOutTime
                End If
            End If
        End Set
    End Property

    Public Property ComPort_() As String
        Get
            Return PcPort
        End Get
        Set(ByVal value As String)
            If Connect.Enabled Then
                If TreeView1.Nodes.Count > 0 Then
                    PcPort = value
                    TreeView1.Nodes(0).Text = "Mewtocol'" & PcPort & "," & PcBaudrate & "," & PcParity & "," & PcStopBit & "," & PcDataBit & "," & PcFlowCon & "," & PollTime & "," & TimeOutTime
                End If
            End If
        End Set
    End Property

    Public Property PcParity_() As String
        Get
            Return PcParity
        End Get
        Set(ByVal value As String)
            If Connect.Enabled Then
                If TreeView1.Nodes.Count > 0 Then
                    PcParity = value
                    TreeView1.Nodes(0).Text = "Mewtocol'" & PcPort & "," & PcBaudrate & "," & PcParity & "," & PcStopBit & "," & PcDataBit & "," & PcFlowCon & "," & PollTime & "," & TimeOutTime
                End If
            End If
        End Set
    End Property

    Public Property PcStopBit_() As UInt16
        Get
            Return PcStopBit
        End Get
        Set(ByVal value As UInt16)
            If Connect.Enabled Then
                If TreeView1.Nodes.Count > 0 Then
                    PcStopBit = value
                    TreeView1.Nodes(0).Text = "Mewtocol'" & PcPort & "," & PcBaudrate & "," & PcParity & "," & PcStopBit & "," & PcDataBit & "," & PcFlowCon & "," & PollTime & "," & TimeOutTime
                End If
            End If
        End Set
    End Property

    Public Property PcDataBit_() As UInt16
        Get
            Return PcDataBit
        End Get
        Set(ByVal value As UInt16)
            If Connect.Enabled Then
                If TreeView1.Nodes.Count > 0 Then
                    PcDataBit = value
                    TreeView1.Nodes(0).Text = "Mewtocol'" & PcPort & "," & PcBaudrate & "," & PcParity & "," & PcStopBit & "," & PcDataBit & "," & PcFlowCon & "," & PollTime & "," & TimeOutTime
                End If
            End If
        End Set
    End Property

    Public Property PcFlowCon_() As String
        Get
            Return PcFlowCon
        End Get
        Set(ByVal value As String)
            If Connect.Enabled Then
                If TreeView1.Nodes.Count > 0 Then
                    PcFlowCon = value
                    TreeView1.Nodes(0).Text = "Mewtocol'" & PcPort & "," & PcBaudrate & "," & PcParity & "," & PcStopBit & "," & PcDataBit & "," & PcFlowCon & "," & PollTime & "," & TimeOutTime
                End If
            End If
        End Set
    End Property

    Public Property PollTime_() As UInt16
        Get
            Return PollTime
        End Get
        Set(ByVal value As UInt16)
            ' Unlike the serial settings, the poll time has no Connect.Enabled check, so it can
            ' change while connected. It still needs a root node to exist.
            If TreeView1.Nodes.Count > 0 Then
                PollTime = value
                TreeView1.Nodes(0).Text = "Mewtocol'" & PcPort & "," & PcBaudrate & "," & PcParity & "," & PcStopBit & "," & PcDataBit & "," & PcFlowCon & "," & PollTime & "," & TimeOutTime
            End If

        End Set
    End Property

End Class
