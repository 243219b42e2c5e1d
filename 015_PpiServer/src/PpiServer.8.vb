' Exposes the control's PPI network settings, station addresses, group cycle times, tag tables and
' layout switches as public properties and functions. The tree view is the shared store: the root
' node text holds port, baud rate, PC address and poll time, comma-separated after an apostrophe.
' Station nodes hold "Name'Adress N" and group nodes "Name'Cycle N", and most members parse or
' rewrite these strings. DataGridView2 holds tag rows, with station text in column 0, group name
' in column 1 and "Cycle N" in column 2, and the address and cycle setters keep it in step with
' the tree. Several setters are ignored while the Connect button is disabled.
Partial Public Class PpiServer
    Inherits System.Windows.Forms.UserControl


    Public Property ComPort_() As String 'read and set  com port 
        Get
            Return PcPort
        End Get
        Set(ByVal value As String)
            ' Changes are refused while Connect is disabled, and also when the tree is empty, so
            ' the port field and the root node caption never disagree.
            If Connect.Enabled = False Then Exit Property
            If TreeView1.Nodes.Count > 0 Then
                PcPort = value
                ' The root caption is rebuilt from all four fields, so other setters can parse the
                ' PC address back out of its third comma-separated part.
                TreeView1.Nodes(0).Text = "Ppi Net.'" & PcPort & "," & PcBaudrate & "," & PcAdress & "," & PollTime
            Else
                Exit Property
            End If
        End Set
    End Property
    Public Property PcPpiAdress_() As UInt16
        Get
            Return PcAdress
        End Get
        Set(ByVal value As UInt16)
            If Connect.Enabled = False Then Exit Property
            ' The address is stored only when NetAdrKontrol accepts it; otherwise the old value
            ' and caption stay unchanged.
            If NetAdrKontrol(value) = False Then Exit Property

            If TreeView1.Nodes.Count > 0 Then
                PcAdress = value
                TreeView1.Nodes(0).Text = "Ppi Net.'" & PcPort & "," & PcBaudrate & "," & PcAdress & "," & PollTime
            Else
                Exit Property
            End If
        End Set
    End Property

    Public Property PollInterval_() As UInt16
        Get
            Return PollTime
        End Get
        Set(ByVal value As UInt16)
            ' Unlike the port and address setters, this one does not check the Connect button, so
            ' the poll time can change at any time.
            If TreeView1.Nodes.Count > 0 Then
                PollTime = value
                ' The timeout always runs 500 ms longer than one poll, for example a poll time of
                ' 100 gives a 600 ms timeout.
                TimeOut.Interval = PollTime + 500
                TreeView1.Nodes(0).Text = "Ppi Net.'" & PcPort & "," & PcBaudrate & "," & PcAdress & "," & PollTime
            Else
                Exit Property
            End If
        End Set
    End Property

    Public Property StationAdress_(ByVal StationName As String) As UInt16
        Get
            Dim stemp() As String
            If TreeView1.Nodes.Count > 0 Then
                For i As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1 'öncelikle istasyona göre adım bulunuyor
                    stemp = Split(TreeView1.Nodes(0).Nodes(i).Text, "'")
                    If stemp(0) = StationName Then
                        ' Mid from position 8 skips the 7 characters of "Adress ", so "S1'Adress
                        ' 5" gives "Adress 5" after the split and then 5.
                        Return Val(Mid(stemp(1), 8, stemp(1).Length - 7))
                    End If
                Next

                ' An unknown station name reads as 0, and an empty tree leaves the default value 0
                ' as well.
                Return 0
            Else
                Exit Property
            End If
        End Get
        Set(ByVal value As UInt16)
            If Connect.Enabled = False Then Exit Property
            ' Addresses above 126 are rejected without any message.
            If value > 126 Then Exit Property
            If TreeView1.Nodes.Count = 0 Then Exit Property
            Dim stemp(), stemp2() As String
            Dim strtmp As String
            For i As Integer = 0 To TreeView1.Nodes.Count - 1 'aynı adres var mı diye ilk kontrol yapılıyor
                stemp = Split(TreeView1.Nodes(i).Text, "'")
                ' The third comma field of the root caption is the PC's own address, so a station
                ' may not take it.
                stemp2 = Split(stemp(1), ",")
                If stemp2(2) = value Then Exit Property
                ' Every other station is checked as well, and any duplicate address aborts the
                ' change; the station's own current address is skipped, so setting the same value
                ' again is allowed.
                For j As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1 'aynı adres var mı diye ilk kontrol yapılıyor
                    stemp = Split(TreeView1.Nodes(0).Nodes(j).Text, "'")
                    If stemp(0) <> StationName Then
                        If value = Val(Mid(stemp(1), 8, stemp(1).Length - 7)) Then Exit Property
                    End If

                Next
            Next

            'istasyona göre adım bulunuyor
            For i As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                stemp = Split(TreeView1.Nodes(0).Nodes(i).Text, "'")
                If stemp(0) = StationName Then
                    strtmp = stemp(0) & "'Adress " & value.ToString
                    For j As Integer = 0 To DataGridView2.RowCount - 1
                        ' Grid rows are matched against the station's old node text, so this must
                        ' run before the node is renamed below, or no row would match.
                        If TreeView1.Nodes(0).Nodes(i).Text = DataGridView2.Rows(j).Cells(0).Value Then DataGridView2.Rows(j).Cells(0).Value = strtmp
                    Next
                    TreeView1.Nodes(0).Nodes(i).Text = strtmp

                    Exit Property
                End If
            Next
        End Set
    End Property
    Public Function TagList_() ' Taglar yazma ve okuma durumu ile birlikte dizi olarak veriliyor
        On Error Resume Next
        ' When a group node is selected and Connect is disabled, GroupGotur is called with the
        ' group text before the grid is read.
        If TreeView1.SelectedNode.Level = 2 And Connect.Enabled = False Then
            GroupGotur(TreeView1.SelectedNode.Text)
        End If

        Dim row As Integer
        Dim listCount As Integer
        row = DataGridView2.RowCount - 1
        If row < 0 Then row = 0
        ' The array is indexed (column, row) with 7 columns, for example 3 rows give a 7 by 3
        ' array; an empty grid gives a zero-length second dimension.
        Dim txtlist(6, DataGridView2.RowCount - 1) As String


        For listCount = 0 To DataGridView2.RowCount - 1
            txtlist(0, listCount) = DataGridView2.Rows(listCount).Cells(0).Value
            txtlist(1, listCount) = DataGridView2.Rows(listCount).Cells(1).Value
            txtlist(2, listCount) = DataGridView2.Rows(listCount).Cells(2).Value
            txtlist(3, listCount) = DataGridView2.Rows(listCount).Cells(3).Value
            txtlist(4, listCount) = DataGridView2.Rows(listCount).Cells(4).Value
            txtlist(5, listCount) = DataGridView2.Rows(listCount).Cells(5).Value
            txtlist(6, listCount) = DataGridView2.Rows(listCount).Cells(6).Value

        Next
        Return txtlist
    End Function
    Public Function TagListErr_()
        On Error Resume Next
        ' While Connect is enabled the check is skipped and True is returned.
        If Connect.Enabled = True Then Return True

        If TreeView1.SelectedNode.Level = 2 Then
            GroupGotur(TreeView1.SelectedNode.Text)
        End If

        Dim listCount As Integer
        For listCount = 0 To DataGridView2.RowCount - 1

            ' The first row with error text in column 3, 4 or 5 makes the result False; otherwise
            ' True.
            If DataGridView2.Rows(listCount).Cells(3).ErrorText <> "" Then Return False
            If DataGridView2.Rows(listCount).Cells(4).ErrorText <> "" Then Return False

            If DataGridView2.Rows(listCount).Cells(5).ErrorText <> "" Then Return False
        Next
        Return True
    End Function
    Public Sub NotAvailableTagName(ByVal TagName As System.Array)
        ' The passed array is stored as given, not copied.
        NotAvaTagName = TagName
    End Sub
    Public Property GroupCycle_(ByVal GroupName As String) As UInt16
        Get
            For i As Integer = 0 To DataGridView2.RowCount - 1 'isimlerde var ise adres veriliyor
                If GroupName = DataGridView2.Rows(i).Cells(1).Value Then
                    ' Mid from position 7 drops the 6 characters of "Cycle ", so "Cycle 250"
                    ' yields 250; an unknown group reads as 0.
                    Return CUShort(Mid(DataGridView2.Rows(i).Cells(2).Value, 7, DataGridView2.Rows(i).Cells(2).Value.ToString.Length - 6))
                End If
            Next

            Return 0
        End Get
        Set(ByVal value As UInt16)
            ' The cycle is clamped to 1 to 10000, for example 0 becomes 1 and 20000 becomes 10000.
            If value < 1 Then value = 1
            If value > 10000 Then value = 10000
            ' Every grid row of the group is updated, but only the first matching group node in
            ' the tree is renamed below.
            For i As Integer = 0 To DataGridView2.RowCount - 1 'isimlerde var ise adres veriliyor
                If GroupName = DataGridView2.Rows(i).Cells(1).Value Then
                    DataGridView2.Rows(i).Cells(2).Value = "Cycle " & value
                End If
            Next

            If TreeView1.Nodes.Count > 0 Then
                'treview de gruplar kısmını gez bul
                Dim txt() As String
                For i As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                    For j As Integer = 0 To TreeView1.Nodes(0).Nodes(i).Nodes.Count - 1
                        txt = Split(TreeView1.Nodes(0).Nodes(i).Nodes(j).Text, "'")
                        If GroupName = txt(0) Then
                            TreeView1.Nodes(0).Nodes(i).Nodes(j).Text = GroupName & "'Cycle " & value
                            Exit Property
                        End If
                    Next

                Next
            End If

        End Set
    End Property
    Public Property GroupEnable_(ByVal Name As String) As Boolean
        Get
            Dim index As Integer = Array.IndexOf(GroupName, Name)
            If index > -1 Then
                ' GroupEnable stores the inverse, True meaning disabled, so the getter negates it;
                ' an unknown name reads as False.
                If GroupEnable(index) = True Then Return False
                Return True
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' An unknown group name is ignored by the setter.
            Dim index As Integer = Array.IndexOf(GroupName, Name)
            If index > -1 Then
                If value = True Then
                    GroupEnable(index) = False
                Else
                    GroupEnable(index) = True
                End If
            End If
        End Set
    End Property
    Public Function CreateGroupList() ' Okuma grup adreslerini aktar
        On Error Resume Next
        Dim gl(-1) As String
        Dim str As String = ""
        For i As Integer = 0 To DataGridView2.RowCount - 1
            Dim txt() As String = Split(DataGridView2.Rows(i).Cells(2).Value, " ")
            Dim stemp() As String = Split(DataGridView2.Rows(i).Cells(0).Value, "'")
            ' Each entry has the form "station,group,cycle", where the station is the part of
            ' column 0 before the apostrophe and the cycle is the number after "Cycle ".
            Dim st As String = stemp(0) & "," & DataGridView2.Rows(i).Cells(1).Value & "," & txt(1)
            ' Only consecutive rows are compared, so rows S1,G1 S1,G1 S2,G2 give two entries,
            ' while a group that appears again later gets a second entry.
            If str <> st Then
                ReDim Preserve gl(gl.Length)
                gl(gl.Length - 1) = st
                str = st
            End If
        Next
        Return gl
    End Function
    Public Function CreateGroupListValue()
        On Error Resume Next
        Dim gl(-1) As UInt16
        Dim str As String = ""
        For i As Integer = 0 To DataGridView2.RowCount - 1
            ' The key here uses the whole column 0 text, while CreateGroupList uses only the part
            ' before the apostrophe.
            Dim st As String = DataGridView2.Rows(i).Cells(0).Value & "," & DataGridView2.Rows(i).Cells(1).Value
            If str <> st Then
                Dim txt() As String = Split(DataGridView2.Rows(i).Cells(2).Value, " ")
                ReDim Preserve gl(gl.Length)
                ' CUShort fails on text that is not a number; under On Error Resume Next that
                ' entry is left as 0 and the loop goes on.
                gl(gl.Length - 1) = CUShort(txt(1))
                str = st
            End If
        Next
        Return gl
    End Function
    Public Property FileMenu_() As Boolean
        Get
            ' Only NewButton is read back, since the setter always shows or hides all five items
            ' together.
            Return NewButton.Visible
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                NewButton.Visible = True
                OpenButton.Visible = True
                SaveButton.Visible = True
                SaveAs.Visible = True
                ToolStripSeparator3.Visible = True
            Else
                NewButton.Visible = False
                OpenButton.Visible = False
                SaveButton.Visible = False
                SaveAs.Visible = False
                ToolStripSeparator3.Visible = False
            End If
        End Set
    End Property
    Public Property ConnectButton_() As Boolean
        Get
            ' The getter reports Connect only; the setter switches both buttons as a pair.
            Return Connect.Visible
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Connect.Visible = True
                DisConnect.Visible = True
            Else
                Connect.Visible = False
                DisConnect.Visible = False
            End If
        End Set
    End Property

    Public Property ToolStrip_() As Boolean
        Get
            Return ToolStrip1.Visible
        End Get
        Set(ByVal value As Boolean)

            ' The layout assumes a 25 px tool strip at the top and a 22 px status strip at the
            ' bottom, for example a 400 px control with both visible gives a 353 px split
            ' container at Y = 25.
            ToolStrip1.Visible = value
            Dim p As New System.Drawing.Point
            If value = False Then
                ' A new Point is (0,0), so hiding the tool strip moves the split container to the
                ' top edge.
                SplitContainer1.Location = p
                If StatusStrip1.Visible = True Then
                    SplitContainer1.Height = Me.Height - 22
                Else
                    SplitContainer1.Height = Me.Height
                End If

            Else
                If StatusStrip1.Visible = True Then
                    SplitContainer1.Height = Me.Height - 25 - 22
                Else
                    SplitContainer1.Height = Me.Height - 25
                End If
                p.Y = 25
                SplitContainer1.Location = p
            End If

        End Set
    End Property
    Public Property StatusStrip_() As Boolean
        Get
            Return StatusStrip1.Visible
        End Get
        Set(ByVal value As Boolean)
            ' Only the height changes here, because the status strip sits below the split
            ' container and does not affect its position.
            StatusStrip1.Visible = value
            If value = False Then
                If ToolStrip1.Visible = True Then
                    SplitContainer1.Height = Me.Height - 25
                Else
                    SplitContainer1.Height = Me.Height

                End If

            Else
                If ToolStrip1.Visible = True Then
                    SplitContainer1.Height = Me.Height - 22 - 25
                Else
                    SplitContainer1.Height = Me.Height - 22
                End If
            End If
        End Set
    End Property
    Public Property TreeviewMenu_() As Boolean
        Get
            Return GroupMenuEnb
        End Get
        Set(ByVal value As Boolean)
            ' The setter only stores the flag in GroupMenuEnb and changes no control.
            GroupMenuEnb = value
        End Set
    End Property
    Public Property DataGridMenu_() As Boolean
        Get
            Return DataGridMenuEnb
        End Get
        Set(ByVal value As Boolean)
            ' The setter only stores the flag in DataGridMenuEnb and changes no control.
            DataGridMenuEnb = value
        End Set
    End Property
    Public Function PlcErrorList_()
        On Error Resume Next
        ' The result has one slot per station; unused slots stay Nothing, for example 3 stations
        ' with only the second one marked give {"S2", Nothing, Nothing}.
        Dim str(TreeView1.Nodes(0).Nodes.Count - 1) As String
        Dim strtmp() As String
        Dim k As Integer
        ' A salmon root node marks the whole network as failed, so every station name is returned;
        ' otherwise only stations whose own node is salmon are returned.
        If TreeView1.Nodes(0).BackColor = Color.Salmon Then
            For i As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                strtmp = Split(TreeView1.Nodes(0).Nodes(i).Text, "'")
                str(k) = strtmp(0)
                k = k + 1
            Next
        Else
            For i As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                If TreeView1.Nodes(0).Nodes(i).BackColor = Color.Salmon Then
                    strtmp = Split(TreeView1.Nodes(0).Nodes(i).Text, "'")
                    str(k) = strtmp(0)
                    k = k + 1
                End If

            Next
        End If
        Return str
    End Function

    ''' <summary>
    ''' These delegates give the signatures of the control's events, passing a connection state, a
    ''' message, a tag id with its value, or a station name.
    ''' </summary>
    Public Delegate Sub Connected_EventHandler(ByVal sender As Object, ByVal Status As Boolean)
    Public Delegate Sub GenericErr_EventHandler(ByVal sender As Object, ByVal Message As String)
    Public Delegate Sub KeyDownEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Delegate Sub MouseDownEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub MouseMoveEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub MouseUpEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub ReadErr_EventHandler(ByVal sender As Object, ByVal TagId As UInteger)
    Public Delegate Sub ReadValue_EventHandler(ByVal sender As Object, ByVal TagId As UInteger, ByVal Value As String)
    Public Delegate Sub SetErr_EventHandler(ByVal sender As Object, ByVal TagId As UInteger)
    Public Delegate Sub TimeOut_EventHandler(ByVal sender As Object, ByVal StationName As String)
End Class
