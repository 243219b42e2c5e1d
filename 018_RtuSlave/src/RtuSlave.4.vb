' Edits one serial station and its Modbus register tables on the RtuSlave control, using a tree
' and two grids. The tree's root station node stores the port settings in its text, after an
' apostrophe, as comma-separated fields. Up to four table nodes sit below the root. DataGridView2
' is the master tag list: column 0 holds the table name and rows are kept in address-range order.
' DataGridView1 is a working view of either every tag or a single table. On each selection change,
' GroupGotur writes the table shown before back into DataGridView2, and only then does GroupGetir
' or StationGetir refill DataGridView1, so that order must be kept.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.IO.Ports
Imports System.Xml.XPath
Imports System.Net.Sockets
Imports Microsoft.VisualBasic
Imports Microsoft.Win32.Registry
Partial Public Class RtuSlave
    Inherits System.Windows.Forms.UserControl

    Private Sub TreeView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseUp
        RaiseEvent MouseUp(Me, e)
        ' Validate commits any cell still being edited, so the write-back further down sees the
        ' user's last change.
        Validate()
        ' A TreeView does not select a node on right-click by itself, so the node under the
        ' pointer is selected here before the menu and grid logic read SelectedNode.
        TreeView1.SelectedNode = TreeView1.GetNodeAt(e.X, e.Y)

        ' Clicking empty space leaves SelectedNode Nothing. Reading its Level then throws, and the
        ' handler ends here.
        Try
            If TreeView1.Nodes.Count > 0 Then
                SelectNode = CByte(TreeView1.SelectedNode.Level)
            End If
        Catch ex As Exception
            SelectNode = 0
            Exit Sub
        End Try

        ' The context menu is built only while Connect is enabled. Every item is disabled first
        ' and then re-enabled for the current state, so no item stays enabled from an earlier
        ' click.
        If (e.Button = Windows.Forms.MouseButtons.Right) And (Connect.Enabled) Then

            StationToolStripMenuItem1.Enabled = False
            AddToolStripMenuItem1.Enabled = False
            PropertiesToolStripMenuItem1.Enabled = False
            DeleteToolStripMenuItem1.Enabled = False
            RegisterTableToolStripMenuItem.Enabled = False
            AddToolStripMenuItem2.Enabled = False
            DeleteToolStripMenuItem2.Enabled = False
            ' With an empty tree, adding the station is the only action offered.
            If TreeView1.Nodes.Count < 1 Then
                AddToolStripMenuItem1.Enabled = True
                StationToolStripMenuItem1.Enabled = True
                If GroupMenuEnb = True Then
                    ContextMenuStrip2.Show(MousePosition)
                End If

                Exit Sub
            Else
                DeleteToolStripMenuItem1.Enabled = True
                RegisterTableToolStripMenuItem.Enabled = True
                ' SelectNode above 0 means a table node was clicked, so only deleting that table
                ' is offered.
                If SelectNode > 0 Then
                    DeleteToolStripMenuItem2.Enabled = True
                Else
                    StationToolStripMenuItem1.Enabled = True
                    PropertiesToolStripMenuItem1.Enabled = True
                    DeleteToolStripMenuItem1.Enabled = True
                    ' A station holds at most four tables, one per Modbus range, so adding a table
                    ' is offered only while fewer than four exist.
                    If TreeView1.Nodes(0).Nodes.Count < 4 Then
                        AddToolStripMenuItem2.Enabled = True
                    End If
                End If
                If GroupMenuEnb = True Then
                    ContextMenuStrip2.Show(MousePosition)
                End If

            End If
        End If

        ' Execution reaches this point after a right-click as well, because the menu branch exits
        ' only for an empty tree, so the grid still switches to the clicked node.
        If TreeView1.Nodes.Count < 1 Then
            Exit Sub
        End If

        ' With Connect disabled, only the values typed into DataGridView1 are pushed to
        ' DataGridView2. Otherwise the whole previously shown table is written back. The loop
        ' matches NodeOld_ against the table names, so nothing is saved when the station view was
        ' shown last.
        If Connect.Enabled = False Then
            ValueGotur()
        Else
            For i As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                If TreeView1.Nodes(0).Nodes(i).Text = NodeOld_ Then
                    Call GroupGotur(NodeOld_)
                    Exit For
                End If
            Next i
        End If

        ' The station view lists every tag and is always read-only. StationGetir relies on
        ' AllowUserToAddRows being False, which these lines set first.
        If TreeView1.SelectedNode.Level = 0 Then

            DataGridView1.Rows.Clear()
            DataGridView1.Columns(0).ReadOnly = True
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.AllowUserToAddRows = False
            DataGridView1.AllowUserToDeleteRows = False
            call StationGetir()
        End If

        ' A table view can be edited, with rows added and deleted, only while Connect is enabled.
        If TreeView1.SelectedNode.Level = 1 Then
            If Connect.Enabled = True Then
                DataGridView1.Rows.Clear()
                DataGridView1.Columns(0).ReadOnly = False
                DataGridView1.Columns(1).ReadOnly = False
                DataGridView1.Columns(2).ReadOnly = False
                DataGridView1.AllowUserToAddRows = True
                DataGridView1.AllowUserToDeleteRows = True
            Else
                DataGridView1.Rows.Clear()
                DataGridView1.Columns(0).ReadOnly = True
                DataGridView1.Columns(1).ReadOnly = True
                DataGridView1.Columns(2).ReadOnly = True
                DataGridView1.AllowUserToAddRows = False
                DataGridView1.AllowUserToDeleteRows = False
            End If

            GroupGetir(TreeView1.SelectedNode.Text)
        End If
        ' Remembered so the next click knows which table to write back.
        NodeOld_ = TreeView1.SelectedNode.Text
    End Sub

    Private Sub AddToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddToolStripMenuItem1.Click
        Acılıs()
        Validate()
        Dim Ret_Sayi As String
        NetProperties.ComboBox1.Items.Clear()
        ' The port list is rebuilt from the ports present now, so ports that have disappeared are
        ' not offered.
        Dim portNames As String() = SerialPort.GetPortNames()
        For Each s As String In portNames
            NetProperties.ComboBox1.Items.Add(s.ToString())
        Next

        If NetProperties.ComboBox1.Items.Count > 0 Then
            NetProperties.ComboBox1.SelectedIndex = 0
        End If

        NetProperties.ComboBox2.SelectedIndex = 3
        NetProperties.ComboBox3.SelectedIndex = 2
        NetProperties.RadioButton1.Checked = True
        NetProperties.RadioButton2.Checked = False
        NetProperties.ComboBox4.SelectedIndex = 0
        NetProperties.RadioButton3.Checked = True

        If Not (NetProperties.ShowDialog() = Windows.Forms.DialogResult.OK) Then Exit Sub

        ' Builds the station text in the form parsed by NetPropertDoldur and the properties
        ' handler: a name, an apostrophe, then port, baud, parity, stop flag ("1" or "2"), flow,
        ' address and word order ("FH" or "FL"), separated by commas.
        Ret_Sayi = "Station 1'" & NetProperties.ComboBox1.SelectedItem & "," & NetProperties.ComboBox2.SelectedItem & "," & NetProperties.ComboBox3.SelectedItem & ","
        If NetProperties.RadioButton1.Checked = True Then
            Ret_Sayi = Ret_Sayi & "1" & ","
        Else
            Ret_Sayi = Ret_Sayi & "2" & ","
        End If

        Ret_Sayi = Ret_Sayi & NetProperties.ComboBox4.SelectedItem & "," & NetProperties.NumericUpDown1.Value & ","
        ' FH sets WordOrder False and FL sets it True, the same mapping NetPropertDoldur applies
        ' when it re-reads the text.
        If NetProperties.RadioButton3.Checked = True Then
            Ret_Sayi = Ret_Sayi & "FH"
            WordOrder = False
        Else
            Ret_Sayi = Ret_Sayi & "FL"
            WordOrder = True
        End If
        TreeView1.Nodes.Add(Ret_Sayi)
        ' Copies the new settings into the Pc fields straight from the node text.
        NetPropertDoldur()

    End Sub

    Private Sub PropertiesToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PropertiesToolStripMenuItem1.Click
        Validate()
        ' Under On Error Resume Next, a failing step is skipped. If the node text has no
        ' apostrophe, sSplit(1) fails and every later field read fails too, so the dialog opens
        ' with the controls left as they were.
        On Error Resume Next
        Dim Ret_Sayi As String
        ' Splits at the apostrophe into name and settings, then at the commas into the seven
        ' settings fields, indexed 0 to 6.
        Dim sSplit As String() = Split(TreeView1.SelectedNode.Text, "'")
        Dim Ret_Sayi2 As String() = Split(sSplit(1), ",")
        NetProperties.ComboBox1.Items.Clear()
        Dim portNames As String() = SerialPort.GetPortNames()
        For Each s As String In portNames
            NetProperties.ComboBox1.Items.Add(s.ToString())
        Next

        If NetProperties.ComboBox1.Items.Count > 0 Then
            NetProperties.ComboBox1.SelectedItem = Ret_Sayi2(0)
        End If

        NetProperties.ComboBox2.SelectedItem = Ret_Sayi2(1)
        NetProperties.ComboBox3.SelectedItem = Ret_Sayi2(2)
        If Ret_Sayi2(3) = "1" Then
            NetProperties.RadioButton1.Checked = True
            NetProperties.RadioButton2.Checked = False
        Else
            NetProperties.RadioButton1.Checked = False
            NetProperties.RadioButton2.Checked = True
        End If

        NetProperties.ComboBox4.SelectedItem = Ret_Sayi2(4)
        NetProperties.NumericUpDown1.Value = Ret_Sayi2(5)
        If Ret_Sayi2(6) = "FH" Then
            NetProperties.RadioButton3.Checked = True
        Else
            NetProperties.RadioButton4.Checked = True
        End If
        If Not (NetProperties.ShowDialog() = Windows.Forms.DialogResult.OK) Then Exit Sub

        Ret_Sayi = "Station 1'" & NetProperties.ComboBox1.SelectedItem & "," & NetProperties.ComboBox2.SelectedItem & "," & NetProperties.ComboBox3.SelectedItem & ","

        If NetProperties.RadioButton1.Checked = True Then
            Ret_Sayi = Ret_Sayi & "1" & ","
        Else
            Ret_Sayi = Ret_Sayi & "2" & ","
        End If

        Ret_Sayi = Ret_Sayi & NetProperties.ComboBox4.SelectedItem & "," & NetProperties.NumericUpDown1.Value & ","

        If NetProperties.RadioButton3.Checked = True Then
            Ret_Sayi = Ret_Sayi & "FH"
            WordOrder = False
        Else
            Ret_Sayi = Ret_Sayi & "FL"
            WordOrder = True
        End If
        ' The station text is rewritten in place, keeping the same format as the add handler.
        TreeView1.SelectedNode.Text = Ret_Sayi
        NetPropertDoldur()

    End Sub

    Private Sub DeleteToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteToolStripMenuItem1.Click
        ' Confirmation is needed because this clears the station, every table and every tag in
        ' both grids.
        If MsgBox("If you want to clear all tag press ok.", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
        Else
            Exit Sub
        End If
        DataGridView1.Rows.Clear()
        DataGridView2.Rows.Clear()
        TreeView1.Nodes.Clear()
        ' The tag counter is read from DataGridView2's RowCount after clearing, so it shows
        ' whatever rows that grid still reports.
        TagCount.Text = CStr(DataGridView2.RowCount)
    End Sub


    Private Sub ToolStripComboBox1_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripComboBox1.DropDownClosed
        ' Four slots hold up to three existing table names plus the new one in slot 3. The add
        ' menu is offered only while fewer than four tables exist.
        Dim Dizi(3) As System.String
        For i As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
            Dizi(i) = TreeView1.Nodes(0).Nodes(i).Text
            ' Choosing a table that already exists is refused, and the tree is left as it was.
            If TreeView1.Nodes(0).Nodes(i).Text = ToolStripComboBox1.SelectedItem Then
                MsgBox("This table was added before")
                Exit Sub
            End If
        Next i
        ' The tables are cleared and re-added in fixed address order: coils, inputs, input
        ' registers, then holding registers. Empty slots match none of the names and are skipped.
        ' For example, holding registers existing and coils added gives coils first.
        TreeView1.Nodes(0).Nodes.Clear()
        Dizi(3) = ToolStripComboBox1.SelectedItem

        For i As Integer = 0 To 3
            If Dizi(i) = "Discrete Output Coils (1-9999)" Then
                TreeView1.Nodes(0).Nodes.Add(Dizi(i))
                Exit For
            End If
        Next i

        For i As Integer = 0 To 3
            If Dizi(i) = "Discrete Input Contacts (10001-19999)" Then
                TreeView1.Nodes(0).Nodes.Add(Dizi(i))
                Exit For
            End If
        Next i

        For i As Integer = 0 To 3
            If Dizi(i) = "Analog Input Registers (30001-39999)" Then
                TreeView1.Nodes(0).Nodes.Add(Dizi(i))
                Exit For
            End If
        Next i

        For i As Integer = 0 To 3
            If Dizi(i) = "Analog Holding Registers (40001-49999)" Then
                TreeView1.Nodes(0).Nodes.Add(Dizi(i))
                Exit For
            End If
        Next i

        TreeView1.ExpandAll()

    End Sub

    Private Sub DeleteToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteToolStripMenuItem2.Click
        DataGridView1.Rows.Clear()
        ' DataGridView1 is cleared first, so GroupGotur removes this table's tags from
        ' DataGridView2 and inserts nothing back. That is how the table's tags are deleted.
        Call GroupGotur(TreeView1.SelectedNode.Text)

        TreeView1.Nodes(0).Nodes.Remove(TreeView1.SelectedNode)
        ' After the node is removed, the station is selected and shown read-only with the
        ' remaining tags.
        TreeView1.SelectedNode = TreeView1.Nodes(0)
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(2).ReadOnly = True
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        Call StationGetir()
    End Sub

    ''' <summary>
    ''' Parses the root node text back into the Pc fields and WordOrder. Field 3 holds the stop flag
    ''' written by the dialogs as "1" or "2".
    ''' </summary>
    Private Sub NetPropertDoldur()
        Try
            Dim sSplit As String() = Split(TreeView1.Nodes(0).Text, "'")
            Dim Ret_Sayi2 As String() = Split(sSplit(1), ",")
            PcPort = Ret_Sayi2(0)
            PcBaudrate = Ret_Sayi2(1)
            PcParity = Ret_Sayi2(2)
            PcStopBit = Ret_Sayi2(3)
            PcFlowCon = Ret_Sayi2(4)
            PcAddress = Ret_Sayi2(5)
            If Ret_Sayi2(6) = "FL" Then
                WordOrder = True
            Else
                WordOrder = False
            End If
            ' White is set only when parsing succeeds. Any failure, such as missing fields, shows
            ' the exception message and leaves the colour unchanged.
            TreeView1.Nodes(0).BackColor = Color.White
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


#Region "Popup_Menu"
''' <summary>
''' Writes the rows now in DataGridView1 back into DataGridView2 as the given table. Any name other
''' than the four tables is ignored, which includes the station text.
''' </summary>
Private Sub GroupGotur(ByVal GroupName As String)
        If (GroupName <> "Discrete Output Coils (1-9999)") And (GroupName <> "Discrete Input Contacts (10001-19999)") And (GroupName <> "Analog Input Registers (30001-39999)") And (GroupName <> "Analog Holding Registers (40001-49999)") Then Exit Sub

        Dim cntGr As Integer
        Dim GrPos As Integer
        Dim i As Integer
        ' One slot per DataGridView2 row is enough, because a table can match at most every row.
        Dim Arr2(DataGridView2.RowCount - 1) As Integer
        'Datagrid2 de Seçilen grubun bulunduğu ilk satır bulunuyor.
        For i = 0 To DataGridView2.RowCount - 1
            If GroupName = DataGridView2.Rows(i).Cells(0).Value Then
                Arr2(cntGr) = i
                cntGr = cntGr + 1
            End If
        Next i
        'Grubun Datagrid2-de kapladığı alandaki sattır sayısını veriyor.
        cntGr = cntGr - 1

        For i = 0 To cntGr
            ' Rows are removed from the last match back to the first, so earlier indices stay
            ' valid. For matches at 2, 3 and 4, the rows are removed in the order 4, 3, 2.
            DataGridView2.Rows.Remove(DataGridView2.Rows(Arr2(cntGr - i)))
        Next i

        ' Coils go first, with GrPos left at its default of 0, and holding registers go at the
        ' end.
        If GroupName = "Discrete Output Coils (1-9999)" Then
        ElseIf GroupName = "Analog Holding Registers (40001-49999)" Then
            GrPos = DataGridView2.RowCount
        ElseIf GroupName = "Discrete Input Contacts (10001-19999)" Then

            For i = 0 To DataGridView2.RowCount - 1
                ' Val reads column 1 as a number. Inputs go before the first row above 19999, and
                ' input registers before the first row above 39999. When no row qualifies, the
                ' loop ends with i equal to RowCount, so GrPos becomes the end. For addresses 1, 2
                ' and 40001, inputs are inserted at 2.
                If Val(DataGridView2.Rows(i).Cells(1).Value) > 19999 Then
                    GrPos = i
                    Exit For
                End If
            Next i
            GrPos = i
        ElseIf GroupName = "Analog Input Registers (30001-39999)" Then

            For i = 0 To DataGridView2.RowCount - 1
                If Val(DataGridView2.Rows(i).Cells(1).Value) > 39999 Then
                    GrPos = i
                    Exit For
                End If
            Next i
            GrPos = i
        End If
        Dim Satir_ As Integer
        ' With AllowUserToAddRows on, DataGridView1's last row is the empty new-entry row and is
        ' skipped. For three tags plus that row, RowCount is 4 and rows 0 to 2 are copied.
        If DataGridView1.AllowUserToAddRows = False Then
            Satir_ = 1
        Else
            Satir_ = 2
        End If

        For i = 0 To DataGridView1.RowCount - Satir_
            DataGridView2.Rows.Insert(GrPos + i)
            DataGridView2.Rows(GrPos + i).Cells(0).Value = GroupName
            DataGridView2.Rows(GrPos + i).Cells(1).Value = DataGridView1.Rows(i).Cells(0).Value
            DataGridView2.Rows(GrPos + i).Cells(2).Value = DataGridView1.Rows(i).Cells(1).Value
            DataGridView2.Rows(GrPos + i).Cells(3).Value = DataGridView1.Rows(i).Cells(2).Value
            DataGridView2.Rows(GrPos + i).Cells(4).Value = DataGridView1.Rows(i).Cells(3).Value
            ' Validation error texts are carried along with the values, so a reload shows the same
            ' cell errors.
            DataGridView2.Rows(GrPos + i).Cells(1).ErrorText = DataGridView1.Rows(i).Cells(0).ErrorText
            DataGridView2.Rows(GrPos + i).Cells(2).ErrorText = DataGridView1.Rows(i).Cells(1).ErrorText
            DataGridView2.Rows(GrPos + i).Cells(3).ErrorText = DataGridView1.Rows(i).Cells(2).ErrorText
        Next i
        TagCount.Text = CStr(DataGridView2.RowCount)
    End Sub

    ''' <summary>
    ''' On Error Resume Next skips any row whose cells cannot be read or compared.
    ''' </summary>
    Private Sub ValueGotur()
        On Error Resume Next

        For xx As Integer = 0 To DataGridView1.RowCount - 1
            ' The class-level Ret_Sayi, not the locals of the same name in the menu handlers, is
            ' read only after integer_kontrol returns True for that row's columns 2 and 3.
            If integer_kontrol(CStr(DataGridView1.Rows(xx).Cells(2).Value), CStr(DataGridView1.Rows(xx).Cells(3).Value)) = True Then

                For yy As Integer = 0 To DataGridView2.RowCount - 1
                    ' Every DataGridView2 row whose address equals the DataGridView1 address is
                    ' updated, so duplicate addresses all receive the value.
                    If DataGridView1.Rows(xx).Cells(0).Value = DataGridView2.Rows(yy).Cells(1).Value Then
                        DataGridView2.Rows(yy).Cells(4).Value = Ret_Sayi
                    End If
                Next yy
            End If
        Next xx
    End Sub

    ''' <summary>
    ''' Loads one table's tags from DataGridView2 into DataGridView1, keeping their master-list
    ''' order.
    ''' </summary>
    Private Sub GroupGetir(ByVal GroupName As String)
        Dim Satir_ As Integer

        ' Rows.Add places the new row above the new-entry row when one exists. The added row is
        ' then at RowCount - 2, or at RowCount - 1 when there is no new-entry row.
        If DataGridView1.AllowUserToAddRows = False Then
            Satir_ = 1
        Else
            Satir_ = 2
        End If

        For i As Integer = 0 To DataGridView2.RowCount - 1

            If GroupName = DataGridView2.Rows(i).Cells(0).Value Then
                DataGridView1.Rows.Add()
                DataGridView1.Rows(DataGridView1.RowCount - Satir_).Cells(0).Value = DataGridView2.Rows(i).Cells(1).Value
                DataGridView1.Rows(DataGridView1.RowCount - Satir_).Cells(1).Value = DataGridView2.Rows(i).Cells(2).Value
                DataGridView1.Rows(DataGridView1.RowCount - Satir_).Cells(2).Value = DataGridView2.Rows(i).Cells(3).Value
                DataGridView1.Rows(DataGridView1.RowCount - Satir_).Cells(3).Value = DataGridView2.Rows(i).Cells(4).Value
                DataGridView1.Rows(DataGridView1.RowCount - Satir_).Cells(0).ErrorText = DataGridView2.Rows(i).Cells(1).ErrorText
                DataGridView1.Rows(DataGridView1.RowCount - Satir_).Cells(1).ErrorText = DataGridView2.Rows(i).Cells(2).ErrorText
                DataGridView1.Rows(DataGridView1.RowCount - Satir_).Cells(2).ErrorText = DataGridView2.Rows(i).Cells(3).ErrorText
            End If
        Next i

        ' SenkronYap runs only while Connect is disabled.
        If Connect.Enabled = False Then SenkronYap()

    End Sub

    ''' <summary>
    ''' Copies every tag into DataGridView1. It assumes AllowUserToAddRows is False, as both callers
    ''' set, so the added row is always at RowCount - 1.
    ''' </summary>
    Private Sub StationGetir()

        For i As Integer = 0 To DataGridView2.RowCount - 1
            DataGridView1.Rows.Add()
            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(0).Value = DataGridView2.Rows(i).Cells(1).Value
            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(1).Value = DataGridView2.Rows(i).Cells(2).Value
            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(2).Value = DataGridView2.Rows(i).Cells(3).Value
            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(3).Value = DataGridView2.Rows(i).Cells(4).Value
            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(0).ErrorText = DataGridView2.Rows(i).Cells(1).ErrorText
            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(1).ErrorText = DataGridView2.Rows(i).Cells(2).ErrorText
            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(2).ErrorText = DataGridView2.Rows(i).Cells(3).ErrorText
        Next i

        If Connect.Enabled = False Then SenkronYap()
    End Sub
#End Region

    ''' <summary>
    ''' Returns False for an empty string without raising GenericErr_. Otherwise it returns True
    ''' only when no forbidden character appears. The forbidden characters include the comma and
    ''' apostrophe used as separators in the station text, plus the slashes, character code 2 and
    ''' the pilcrow.
    ''' </summary>
    Public Function karekter(ByVal str As String)
        Dim i As Integer

        If str = "" Then
            Return False
        End If

        ' Mid is 1-based, so i runs from 1 to Length. For example, "A,B" stops at i = 2.
        For i = 1 To str.Length
            If Mid(str, i, 1) = "," Then
                GoTo Hata_
            End If
            If Mid(str, i, 1) = "'" Then
                GoTo Hata_
            End If
            If Mid(str, i, 1) = "/" Then
                GoTo Hata_
            End If
            If Mid(str, i, 1) = "\" Then
                GoTo Hata_
            End If
            If Mid(str, i, 1) = Chr(2) Then
                GoTo Hata_
            End If

            If Mid(str, i, 1) = "¶" Then
                GoTo Hata_
            End If
        Next i

        Return True

Hata_:
        ' Only the first forbidden character is reported, for example ", Illegal Character",
        ' through the GenericErr_ event before False is returned.
        str = Mid(str, i, 1) & " Illegal Character"
        RaiseEvent GenericErr_(Me, str)
        Return False
    End Function
End Class
