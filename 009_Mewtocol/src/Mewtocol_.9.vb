' Exposes the control's settings and runtime state as public properties and functions that read
' and rewrite text held in TreeView1 and DataGridView2. The root tree node holds the network
' settings as one comma-separated string. Its children are stations written as name, an
' apostrophe, then address and retry count, and their children are groups written as name'Cycle N.
' Each grid row repeats the owning station's node text in the first column, the group name in the
' second and the cycle text in the third, so a station edit must rewrite matching grid cells
' before the node text changes. Several setters act only while Connect is enabled, and the group
' lists are built by walking the grid rows in order.
Partial Public Class Mewtocol_
    Inherits System.Windows.Forms.UserControl

#Region " Dim "

#End Region

#Region " Event Free Public Function dan Property "
    ''' <summary>
    ''' The getter returns the root node text, or an empty string when the tree has no nodes. The
    ''' setter is also ignored then, and it refreshes PollTime before storing the text.
    ''' </summary>
    Public Property NetworkInfo_() As String
        Get
            If TreeView1.Nodes.Count > 0 Then Return TreeView1.Nodes(0).Text
            Return ""
        End Get
        Set(ByVal value As String)
            If TreeView1.Nodes.Count > 0 Then
                ' The poll interval is the seventh comma-separated field of the network text.
                Dim InfoParts() As String = Split(value, ",", , CompareMethod.Binary)
                ' Val reads the leading number, so a non-numeric field gives 0. With fewer than
                ' seven fields PollTime keeps its previous value.
                If InfoParts.Length > 6 Then PollTime = Val(InfoParts(6))
                TreeView1.Nodes(0).Text = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the stored field even when the tree is empty, but a set without a root
    ''' node is discarded entirely, including the stored value.
    ''' </summary>
    Public Property TimeOutTime_() As UShort
        Get
            Return TimeOutTime
        End Get
        Set(ByVal value As UShort)
            If TreeView1.Nodes.Count > 0 Then
                TimeOutTime = value
                ' Rebuilds the whole root text from the cached settings fields, so text written
                ' earlier through NetworkInfo_ is replaced. The timeout becomes the eighth field,
                ' after PollTime.
                TreeView1.Nodes(0).Text = "Mewtocol'" & PcPort & "," & PcBaudrate & _
                "," & PcParity & "," & PcStopBit & "," & PcDataBit & "," & PcFlowCon & _
                "," & PollTime & "," & TimeOutTime
            End If
        End Set
    End Property

    ''' <summary>
    ''' Looks a station up by the text before the apostrophe in its node and returns the first comma
    ''' field after it as a number. For a node Pump'12,3 asked for Pump the result is 12; an unknown
    ''' name gives 0.
    ''' </summary>
    Public Property StationAdress_(ByVal StationName As String) As UShort
        Get
            Dim GetName() As String

            If TreeView1.Nodes.Count > 0 Then
                For i As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                    GetName = Split(TreeView1.Nodes(0).Nodes(i).Text, "'", , CompareMethod.Binary)

                    'Panggil nama station yang ada di tree dulu,
                    'Jika sama dengan nama yang dicari, ambil adress station tersebut
                    If GetName(0) = StationName Then
                        Dim Param() As String
                        Param = Split(GetName(1), ",", , CompareMethod.Binary)
                        Return Val(Param(0))
                    End If
                Next

            End If
            Return 0
        End Get
        Set(ByVal value As UShort)
            Dim GetName() As String

            ' Changes are refused while Connect is disabled, and addresses above 255 are dropped
            ' silently rather than clamped.
            If Not Connect.Enabled Then Return
            If value > 255 Then Return

            If TreeView1.Nodes.Count > 0 Then
                For i As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                    GetName = Split(TreeView1.Nodes(0).Nodes(i).Text, "'", , CompareMethod.Binary)

                    'Panggil nama station yang ada di tree dulu,
                    'Jika sama dengan salah satu dari yang sudah ada, ga jadi masukin datanya,
                    'Jika tidak sama ada, masukin datanya
                    'Apakah nilai yang dimasukkan sama dengan nilai yang sudah ada
                    If GetName(0) <> StationName Then
                        Dim Param() As String
                        Param = Split(GetName(1), ",", , CompareMethod.Binary)
                        ' The stored text is converted to a number for the comparison, so an
                        ' address already used by any other station cancels the whole set. The
                        ' station's own current address is skipped, so setting the same value
                        ' again still goes ahead.
                        If value = Param(0) Then
                            Return 'Jika adress yang sama sudah ada, batalkan perintah
                        End If
                    End If
                Next

            End If

            ' This second pass rewrites only the first station whose name matches. The node text
            ' is rebuilt as name'address,retries, so any comma fields beyond the second are
            ' dropped.
            If TreeView1.Nodes.Count > 0 Then
                For i As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                    Dim Rows() As String
                    GetName = Split(TreeView1.Nodes(0).Nodes(i).Text, "'", , CompareMethod.Binary)

                    'Panggil nama station yang ada di tree dulu, jika sama dengan yang ada di tree,
                    'rubah nilai tree
                    If GetName(0) = StationName Then
                        Dim Param() As String
                        Param = Split(GetName(1), ",", , CompareMethod.Binary)
                        Param(0) = value
                        Rows = New String() {GetName(0), "'", Param(0), ",", Param(1)}
                        Dim Newdesc As String = String.Concat(Rows)

                        'Lakukan Scan ke seluruh data tabel yang ada
                        For j As Integer = 0 To DataGridView2.RowCount - 1
                            ' Grid rows are matched against the old node text, which is why the
                            ' grid is updated before the node. Reversing the order would leave
                            ' those rows holding text no node has any more.
                            If TreeView1.Nodes(0).Nodes(i).Text = DataGridView2.Rows(j).Cells(0).Value Then
                                DataGridView2.Rows(j).Cells(0).Value = Newdesc
                            End If
                        Next

                        TreeView1.Nodes(0).Nodes(i).Text = Newdesc
                        Exit Property

                    End If

                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same lookup as StationAdress_, but it returns the second comma field, the retry count. An
    ''' unknown station gives 0.
    ''' </summary>
    Public Property FailRepeatedQueries_(ByVal StationName As String) As UShort
        Get
            Dim GetName() As String

            If TreeView1.Nodes.Count > 0 Then
                For i As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                    GetName = Split(TreeView1.Nodes(0).Nodes(i).Text, "'", , CompareMethod.Binary)

                    'Panggil nama station yang ada di tree dulu,
                    'Jika sama dengan nama yang dicari, ambil adress station tersebut
                    If GetName(0) = StationName Then
                        Dim Param() As String
                        Param = Split(GetName(1), ",", , CompareMethod.Binary)
                        Return Val(Param(1))
                    End If
                Next

            End If
            Return 0
        End Get
        Set(ByVal value As UShort)
            Dim GetName() As String

            If Not Connect.Enabled Then Return
            ' Values above 10 are clamped to 10 rather than rejected, and unlike the address there
            ' is no uniqueness check.
            If value > 10 Then value = 10

            If TreeView1.Nodes.Count > 0 Then
                For i As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                    Dim Rows() As String
                    GetName = Split(TreeView1.Nodes(0).Nodes(i).Text, "'", , CompareMethod.Binary)

                    'Panggil nama station yang ada di tree dulu, jika sama dengan yang ada di tree,
                    'rubah nilai tree
                    If GetName(0) = StationName Then
                        Dim Param() As String
                        Param = Split(GetName(1), ",", , CompareMethod.Binary)
                        Param(1) = value
                        Rows = New String() {GetName(0), "'", Param(0), ",", Param(1)}
                        Dim Newdesc As String = String.Concat(Rows)

                        'Lakukan Scan ke seluruh data tabel yang ada
                        For j As Integer = 0 To DataGridView2.RowCount - 1
                            ' Same ordering rule as for the address: grid cells first, node text
                            ' second.
                            If TreeView1.Nodes(0).Nodes(i).Text = DataGridView2.Rows(j).Cells(0).Value Then
                                DataGridView2.Rows(j).Cells(0).Value = Newdesc
                            End If
                        Next

                        TreeView1.Nodes(0).Nodes(i).Text = Newdesc
                        Exit Property

                    End If

                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns a 7-by-N string array indexed as column then row, copied from the first seven grid
    ''' columns. When a group node is selected and Connect is enabled, GroupGotur is called with the
    ''' group text first and a 100 ms pause follows before copying. Errors are suppressed, so a
    ''' failing cell read leaves its slot Nothing.
    ''' </summary>
    Public Function TagList_()
        On Error Resume Next
        Dim rank As Integer = DataGridView2.RowCount - 1
        If rank < 0 Then rank = 0
        ' The second bound is RowCount - 1, so an empty grid yields an array with no row slots.
        Dim data(6, DataGridView2.RowCount - 1) As String

        If TreeView1.SelectedNode.Level = 2 And Connect.Enabled Then
            GroupGotur(TreeView1.SelectedNode.Text)
            System.Threading.Thread.Sleep(100)
        End If

        For x As Integer = 0 To DataGridView2.RowCount - 1
            data(0, x) = DataGridView2.Rows(x).Cells(0).Value
            data(1, x) = DataGridView2.Rows(x).Cells(1).Value
            data(2, x) = DataGridView2.Rows(x).Cells(2).Value
            data(3, x) = DataGridView2.Rows(x).Cells(3).Value
            data(4, x) = DataGridView2.Rows(x).Cells(4).Value
            data(5, x) = DataGridView2.Rows(x).Cells(5).Value
            data(6, x) = DataGridView2.Rows(x).Cells(6).Value
        Next
        Return data
    End Function

    ''' <summary>
    ''' Returns True at once while Connect is enabled, without inspecting anything. Otherwise it
    ''' refreshes a selected group and waits 500 ms. It then returns False as soon as any row
    ''' carries error text in the fourth, fifth or sixth column; an empty grid gives True.
    ''' </summary>
    Public Function TagListErr_()
        On Error Resume Next

        If Connect.Enabled Then
            Return True
        End If

        If TreeView1.SelectedNode.Level = 2 Then
            GroupGotur(TreeView1.SelectedNode.Text)
            System.Threading.Thread.Sleep(500)
        End If

        For x As Integer = 0 To DataGridView2.RowCount - 1
            If DataGridView2.Rows(x).Cells(3).ErrorText <> "" Then
                Return False
            ElseIf DataGridView2.Rows(x).Cells(4).ErrorText <> "" Then
                Return False
            ElseIf DataGridView2.Rows(x).Cells(5).ErrorText <> "" Then
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Replaces whatever array was held before with the one passed in.
    ''' </summary>
    Public Sub NotAvailableTagName(ByVal TagName As Array)
        NotAvaTagName = TagName
    End Sub

    ''' <summary>
    ''' Finds the first grid row of the group and returns the cycle text after its first six
    ''' characters, which is the length of "Cycle ". A cell holding Cycle 250 gives 250, and an
    ''' unknown group gives 0.
    ''' </summary>
    Public Property GroupCycle_(ByVal GroupName As String) As UShort
        Get
            For i As Integer = 0 To DataGridView2.RowCount - 1
                If GroupName = DataGridView2.Rows(i).Cells(1).Value Then
                    Dim String1 As String = DataGridView2.Rows(i).Cells(2).Value
                    Dim String2 As String
                    String2 = Mid(String1, 7)
                    Return String2
                End If
            Next
            Return 0
        End Get
        Set(ByVal value As UShort)
            ' The cycle is clamped to 1..10000. It is then written to every grid row of that
            ' group, but only to the first matching group node in the tree, searched across all
            ' stations.
            If value < 1 Then value = 1
            If value > 10000 Then value = 10000

            For i As Integer = 0 To DataGridView2.RowCount - 1
                If GroupName = DataGridView2.Rows(i).Cells(1).Value Then
                    DataGridView2.Rows(i).Cells(2).Value = "Cycle " & value
                End If
            Next

            If TreeView1.Nodes.Count > 0 Then
                For i As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                    For j As Integer = 0 To TreeView1.Nodes(0).Nodes(i).Nodes.Count - 1
                        Dim GetName() As String

                        GetName = Split(TreeView1.Nodes(0).Nodes(i).Nodes(j).Text, "'", , CompareMethod.Binary)

                        If GroupName = GetName(0) Then
                            TreeView1.Nodes(0).Nodes(i).Nodes(j).Text = GroupName & "'Cycle " & value
                            Exit Property
                        End If

                    Next
                Next

            End If

        End Set
    End Property

    ''' <summary>
    ''' The stored GroupEnable entry holds the opposite of the public value: the getter returns True
    ''' when the entry is False, and the setter stores the negation. A name not in GroupName reads
    ''' as False and writes to it are ignored. With duplicate names only the first index is used.
    ''' </summary>
    Public Property GroupEnable_(ByVal Name As String) As Boolean
        Get
            Dim index As Integer = Array.IndexOf(GroupName, Name)
            If index > -1 Then
                If GroupEnable(index) Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            Dim index As Integer = Array.IndexOf(GroupName, Name)
            If index > -1 Then
                If value Then
                    GroupEnable(index) = False
                Else
                    GroupEnable(index) = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds station,group,cycle strings from each grid row, using the station name before the
    ''' apostrophe and the second space-separated word of the cycle cell. Only consecutive
    ''' duplicates are removed. Rows A/G1 Cycle 100, A/G1 Cycle 100, A/G2 Cycle 50 give A,G1,100 and
    ''' A,G2,50, while a repeat separated by another row appears again.
    ''' </summary>
    Public Function CreateGroupList()

        On Error Resume Next

        Dim current(-1) As String
        Dim PreviousValue As String = ""

        For x As Integer = 0 To DataGridView2.RowCount - 1
            Dim param1(), param(), newval As String
            param1 = Split(DataGridView2.Rows(x).Cells(2).Value, " ", , CompareMethod.Binary)
            param = Split(DataGridView2.Rows(x).Cells(0).Value, "'", , CompareMethod.Binary)
            newval = param(0) & "," & DataGridView2.Rows(x).Cells(1).Value & "," & param1(1)

            If PreviousValue <> newval Then
                ' Grows the array by one each time a new key appears, starting from the empty
                ' array declared above.
                ReDim Preserve current(current.Length)
                current(current.Length - 1) = newval
                PreviousValue = newval
            End If
        Next

        Return current
    End Function

    ''' <summary>
    ''' Produces the cycle numbers in the same row order, but its key is the full station text plus
    ''' the group, without the cycle. It therefore matches CreateGroupList entry for entry only when
    ''' consecutive rows of a group share one cycle text.
    ''' </summary>
    Public Function CreateGroupListValue()

        On Error Resume Next

        Dim current(-1) As UShort
        Dim PreviousValue As String = ""

        For x As Integer = 0 To DataGridView2.RowCount - 1
            Dim newval As String
            newval = DataGridView2.Rows(x).Cells(0).Value & "," & DataGridView2.Rows(x).Cells(1).Value

            If PreviousValue <> newval Then
                Dim param() As String
                param = Split(DataGridView2.Rows(x).Cells(2).Value, " ", , CompareMethod.Binary)
                ReDim Preserve current(current.Length)
                ' The second word of the cycle cell is converted to UShort on assignment. The slot
                ' was already added by ReDim, so a conversion error that is suppressed leaves a 0
                ' entry.
                current(current.Length - 1) = param(1)
                PreviousValue = newval
            End If
        Next

        Return current
    End Function

#Region " Event Free "

    ''' <summary>
    ''' Shows or hides the five file-related tool items together. The getter reports only NewButton,
    ''' so it matches the others only while they are changed through this property.
    ''' </summary>
    Public Property FileMenu_() As Boolean
        Get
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

    ''' <summary>
    ''' Connect and DisConnect are toggled together, and the getter reads Connect alone.
    ''' </summary>
    Public Property ConnectButton_() As Boolean
        Get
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

    ''' <summary>
    ''' Lays out SplitContainer1 around a 25-pixel tool strip at the top and a 22-pixel status strip
    ''' at the bottom. With a 300-pixel control and both strips shown, the container starts at y 25
    ''' and is 253 tall. Hiding the tool strip moves it to y 0 and makes it 278 tall.
    ''' </summary>
    Public Property ToolStrip_() As Boolean
        Get
            Return ToolStrip1.Visible
        End Get
        Set(ByVal value As Boolean)
            ToolStrip1.Visible = value
            If value = False Then
                Dim p As New Point
                SplitContainer1.Location = p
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
                Dim p As New Point
                p.Y = 25
                SplitContainer1.Location = p
            End If
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Uses the same 25 and 22 pixel allowances but changes only the height, since the container's
    ''' top edge does not depend on the status strip.
    ''' </summary>
    Public Property StatusStrip_() As Boolean
        Get
            Return StatusStrip1.Visible
        End Get
        Set(ByVal value As Boolean)
            StatusStrip1.Visible = value
            If value = False Then
                If ToolStrip1.Visible Then
                    SplitContainer1.Height = Me.Height - 25
                Else
                    SplitContainer1.Height = Me.Height
                End If
            Else
                If ToolStrip1.Visible Then
                    SplitContainer1.Height = Me.Height - 22 - 25
                Else
                    SplitContainer1.Height = Me.Height - 22
                End If
            End If
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Only stores GroupMenuEnb; nothing here changes the tree directly.
    ''' </summary>
    Public Property TreeviewMenu_() As Boolean
        Get
            Return GroupMenuEnb
        End Get
        Set(ByVal value As Boolean)
            GroupMenuEnb = value
        End Set
    End Property

    ''' <summary>
    ''' Only stores DataGridMenuEnb; nothing here changes the grid directly.
    ''' </summary>
    Public Property DataGridMenu_() As Boolean
        Get
            Return DataGridMenuEnb
        End Get
        Set(ByVal value As Boolean)
            DataGridMenuEnb = value
        End Set
    End Property

    ''' <summary>
    ''' Returns an array sized to the number of stations. If the root node is Salmon every station
    ''' name is listed, otherwise only stations whose own node is Salmon. Unfilled slots stay
    ''' Nothing at the end, so the length is the station count, not the number of flagged stations.
    ''' </summary>
    Public Function PlcErrorList_()

        On Error Resume Next
        Dim curr(TreeView1.Nodes(0).Nodes.Count - 1) As String
        Dim x As Integer, y As Integer

        If TreeView1.Nodes(0).BackColor = Color.Salmon Then
            For x = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                Dim GetName() As String
                GetName = Split(TreeView1.Nodes(0).Nodes(x).Text, "'", , CompareMethod.Binary)
                curr(y) = GetName(0)
                y += 1
            Next
        Else
            For x = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                If TreeView1.Nodes(0).Nodes(x).BackColor = Color.Salmon Then
                    Dim GetName() As String
                    GetName = Split(TreeView1.Nodes(0).Nodes(x).Text, "'", , CompareMethod.Binary)
                    curr(y) = GetName(0)
                    y += 1
                End If
            Next
        End If

        Return curr

    End Function

#End Region

#End Region

    ''' <summary>
    ''' Each delegate passes the sender plus a payload: a status flag, a message, a tag id (with its
    ''' value as text for reads) or a station name.
    ''' </summary>
    Public Delegate Sub Connected_EventHandler(ByVal sender As Object, ByVal Status As Boolean)
    Public Delegate Sub GenericErr_EventHandler(ByVal sender As Object, ByVal Message As String)
    Public Delegate Sub ReadErr_EventHandler(ByVal sender As Object, ByVal TagId As UInteger)
    Public Delegate Sub ReadValue_EventHandler(ByVal sender As Object, ByVal TagId As UInteger, ByVal Value As String)
    Public Delegate Sub SetErr_EventHandler(ByVal sender As Object, ByVal TagId As UInteger)
    Public Delegate Sub TimeOut_EventHandler(ByVal sender As Object, ByVal StationName As String)

End Class
