' Serves as the design-time and programmatic settings surface of the control, covering serial link
' settings, tag list export, tag error checks and the visibility and layout of its tool and status
' strips. The serial settings live in two places: a backing field and a comma-separated field
' inside the root tree node's text, which degistir rewrites by index. Most setters do nothing
' while the Connect button is disabled, and most also do nothing while the tree is empty. The
' strip setters recompute the split container's height and position from fixed strip heights.
Partial Public Class RtuSlave
    Inherits System.Windows.Forms.UserControl

    Public Delegate Sub Connected_EventHandler(ByVal sender As Object, ByVal Status As Boolean)
    Public Delegate Sub GenericErr_EventHandler(ByVal sender As Object, ByVal Message As String)
    Public Delegate Sub KeyDownEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Delegate Sub MouseDownEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub MouseMoveEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub MouseUpEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    ''' <summary>
    ''' Signature for reporting a tag's value as text, keyed by its numeric tag id.
    ''' </summary>
    Public Delegate Sub ReadValue_EventHandler(ByVal sender As Object, ByVal TagId As UInteger, ByVal Value As String)
    Public Delegate Sub SetErr_EventHandler(ByVal sender As Object, ByVal TagId As UInteger)

    Property PcBaudrate_() As UInteger
        Get
            Return PcBaudrate
        End Get

        Set(ByVal value As UInteger)
            ' Both guards apply before the field is written, so a rejected value leaves the
            ' backing field and the node text unchanged.
            If Connect.Enabled = False Then Exit Property
            If TreeView1.Nodes.Count = 0 Then Exit Property
            PcBaudrate = value
            ' Index 1 of the node's settings list holds the baud rate; the other setters use
            ' indexes 0 and 2 to 6.
            degistir(1, value)
        End Set
    End Property

    Property ComPort_() As String
        Get
            Return PcPort
        End Get

        Set(ByVal value As String)
            If Connect.Enabled = False Then Exit Property
            If TreeView1.Nodes.Count = 0 Then Exit Property
            PcPort = value
            degistir(0, value)
        End Set
    End Property

    Property PcParity_() As String
        Get
            Return PcParity
        End Get

        Set(ByVal value As String)
            If Connect.Enabled = False Then Exit Property
            If TreeView1.Nodes.Count = 0 Then Exit Property
            PcParity = value
            degistir(2, value)
        End Set
    End Property

    Property NetworkInfo_() As String
        Get
            ' Returns an empty string rather than failing when no root node exists.
            If TreeView1.Nodes.Count = 0 Then Return ""
            Return TreeView1.Nodes(0).Text
        End Get
        Set(ByVal value As String)
            If Connect.Enabled = False Then Exit Property
            If TreeView1.Nodes.Count = 0 Then Exit Property
            ' Replaces the whole root text, so any later degistir call depends on the new text
            ' still having the apostrophe and seven-field layout.
            TreeView1.Nodes(0).Text = value
        End Set
    End Property

    Property PcStopBit_() As UInt16
        Get
            Return PcStopBit
        End Get

        Set(ByVal value As UInt16)
            If Connect.Enabled = False Then Exit Property
            If TreeView1.Nodes.Count = 0 Then Exit Property
            PcStopBit = value
            degistir(3, value)
        End Set
    End Property

    Property PcFlowCon_() As String
        Get
            Return PcFlowCon
        End Get

        Set(ByVal value As String)
            If Connect.Enabled = False Then Exit Property
            If TreeView1.Nodes.Count = 0 Then Exit Property
            PcFlowCon = value
            degistir(4, value)
        End Set
    End Property

    Property StationAdress_() As UInt16
        Get
            Return PcAddress
        End Get
        Set(ByVal value As UInt16)
            If Connect.Enabled = False Then Exit Property
            ' Limits the address to one byte; values 0 to 255 pass. There is no tree-count check
            ' here, but degistir performs one.
            If value > 255 Then Exit Property
            PcAddress = value
            degistir(5, value)
        End Set
    End Property

    Property WordOrder_() As Boolean
        Get
            Return WordOrder
        End Get
        Set(ByVal value As Boolean)
            If Connect.Enabled = False Then Exit Property
            WordOrder = value
            ' The Boolean is written into the node text as its string form, "True" or "False".
            degistir(6, value)
        End Set
    End Property

    ''' <summary>
    ''' Expects root text shaped as prefix'f0,f1,f2,f3,f4,f5,f6; for example
    ''' "Net'COM1,9600,None,1,None,1,False" with index 1 and "19200" becomes
    ''' "Net'COM1,19200,None,1,None,1,False". Fewer than seven fields or no apostrophe raises an
    ''' index error.
    ''' </summary>
    Private Sub degistir(ByVal index As Integer, ByVal value As String)
        If TreeView1.Nodes.Count = 0 Then Exit Sub
        Dim Net() As String = Split(TreeView1.Nodes(0).Text, "'")
        Dim NetFields() As String = Split(Net(1), ",")
        NetFields(index) = value
        ' Rebuilds from only the first two apostrophe parts and the first seven fields, so
        ' anything beyond them is dropped.
        Dim newnet As String = Net(0) + "'" + NetFields(0) + "," + NetFields(1) + "," + NetFields(2) + "," + NetFields(3) + "," + NetFields(4) + "," + NetFields(5) + "," + NetFields(6)
        TreeView1.Nodes(0).Text = newnet
    End Sub

    Function TagList_()
        ' Errors such as a missing selected node are skipped, and execution carries on to the next
        ' statement.
        On Error Resume Next
        ' With a level-1 node selected, GroupGotur runs first with that node's text, before the
        ' grid is read.
        If TreeView1.SelectedNode.Level = 1 Then GroupGotur(TreeView1.SelectedNode.Text)
        Dim ROWCNT As Integer = DataGridView2.RowCount - 1
        If ROWCNT < 0 Then ROWCNT = 0
        ' Five rows by one column per grid row; columns 0 to 4 of each grid row are copied in
        ' order into rows 0 to 4.
        Dim TagList(4, DataGridView2.RowCount - 1) As String
        For i = 0 To DataGridView2.RowCount - 1
            TagList(0, i) = DataGridView2.Rows(i).Cells(0).Value
            TagList(1, i) = DataGridView2.Rows(i).Cells(1).Value
            TagList(2, i) = DataGridView2.Rows(i).Cells(2).Value
            TagList(3, i) = DataGridView2.Rows(i).Cells(3).Value
            TagList(4, i) = DataGridView2.Rows(i).Cells(4).Value
        Next
        Return TagList
    End Function

    Function TagListErr_()
        On Error Resume Next
        ' The cell error check is bypassed entirely while Connect is enabled.
        If Connect.Enabled = True Then Return True
        If TreeView1.SelectedNode.Level = 1 Then GroupGotur(TreeView1.SelectedNode.Text)
        For i = 0 To DataGridView2.RowCount - 1
            ' Only columns 1 to 3 are checked; the first cell with non-empty error text makes the
            ' result False.
            If Not DataGridView2.Rows(i).Cells(1).ErrorText = "" Then Return False
            If Not DataGridView2.Rows(i).Cells(2).ErrorText = "" Then Return False
            If Not DataGridView2.Rows(i).Cells(3).ErrorText = "" Then Return False
        Next
        Return True
    End Function

    Sub NotAvailableTagName(ByVal TagName As Array)
        ' The array reference is stored as given in the field.
        NotAvaTagName = TagName
    End Sub

    Property FileMenu_() As Boolean
        Get
            ' Reports only NewButton's visibility, although the setter changes five items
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

    Property ConnectButton_() As Boolean
        Get
            Return Connect.Visible
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Connect.Visible = True
                ' Both buttons share one flag, and the getter reads only Connect.
                DisConnect.Visible = True
            Else
                Connect.Visible = False
                DisConnect.Visible = False
            End If
        End Set
    End Property

    Property ToolStrip_() As Boolean
        Get
            Return ToolStrip1.Visible
        End Get
        Set(ByVal value As Boolean)
            ToolStrip1.Visible = value
            ' An unset Point is (0,0), which the hidden-toolbar branch uses to move the container
            ' to the top.
            Dim pnt As Drawing.Point
            If value = False Then
                SplitContainer1.Location = pnt
                If StatusStrip1.Visible = True Then
                    ' The tool strip is taken as 25 pixels high and the status strip as 22; with
                    ' Height 300 and both visible, the container gets 253 pixels at Y = 25.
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
                pnt.Y = 25
                SplitContainer1.Location = pnt
            End If
        End Set
    End Property

    Property StatusStrip_() As Boolean
        Get
            Return StatusStrip1.Visible
        End Get
        Set(ByVal value As Boolean)
            StatusStrip1.Visible = value
            If value = False Then
                If ToolStrip1.Visible = True Then
                    ' Only the height changes here; the Y offset is left as ToolStrip_ last set
                    ' it.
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

    Property TreeviewMenu_() As Boolean
        Get
            Return GroupMenuEnb
        End Get
        Set(ByVal MenuEnable As Boolean)
            ' Only stores the flag; this setter changes no control directly.
            GroupMenuEnb = MenuEnable
        End Set
    End Property

    Property DataGridMenu_() As Boolean
        Get
            Return DataGridMenuEnb
        End Get
        Set(ByVal MenuEnable As Boolean)
            ' Only stores the flag, as TreeviewMenu_ does for its own flag.
            DataGridMenuEnb = MenuEnable
        End Set
    End Property
End Class
