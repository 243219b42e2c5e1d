' Gives a Windows Forms user control a byte-and-character converter based on the system default
' encoding, and a routine that starts serial polling driven by the tag table in DataGridView2.
' MpiConnect calls Acılıs to set the port encoding and the culture separators, checks the tag
' cells for errors, and sizes the per-row and per-group arrays. It then sets SerialPort1 from the
' Pc* settings, opens the port, sends row 0's column 8 text and enables the Poke and TimeOut
' timers. Every failure path ends at L1, which raises GenericErr_ and sets ConFault and CommErr.
Partial Public Class Mewtocol_
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' CByte raises an error for values outside 0 to 255. The result is one character in the
    ''' default code page, returned as Object because no return type is declared.
    ''' </summary>
    Public Function Chr(ByVal i As Integer)
        Dim _byte(0) As Byte
        _byte(0) = CByte(i)
        Return System.Text.Encoding.Default.GetString(_byte, 0, 1)
    End Function

    ''' <summary>
    ''' Only the first encoded byte is returned, so any further bytes of a multi-byte encoding are
    ''' dropped.
    ''' </summary>
    Public Function Asc(ByVal c As Char)
        Dim bytes As Byte() = System.Text.Encoding.Default.GetBytes(c)
        Return bytes(0)
    End Function

    'Broadcast Datalar
    'Network property settings

    Private Sub Acılıs()
        ' Using the same encoding as Chr and Asc keeps the bytes sent and received consistent with
        ' those helpers.
        SerialPort1.Encoding = System.Text.Encoding.Default
        Ayrac = CChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
        AyracTime = CChar(System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.TimeSeparator)
        DataGridView1.RowHeadersWidth = 50
    End Sub

    Private Sub MpiConnect()
        Dim boolCount As Integer
        Dim lastGroup As String
        ' Until the handler changes further down, a runtime error in these setup and validation
        ' steps is skipped and execution goes on with the next statement.
        On Error Resume Next
        QueryNo = 1
        Acılıs()
        Me.Validate()
        GoodCount.Text = CStr(0)
        BadCount.Text = CStr(0)
        Status_Toolstrip.Text = ""
        If SelectNode = 2 Then
            GroupGotur(TreeView1.SelectedNode.Text)
        End If
        HataKontrol()
        Dim msg As String
        ' The first error text in column 3, 4 or 5 of any row jumps straight to L1. Rows whose
        ' column 5 says Boolean are counted for the bit arrays.
        For i As Integer = 0 To DataGridView2.RowCount - 1
            If DataGridView2.Rows(i).Cells(3).ErrorText <> "" Then
                msg = "Tag table found error!"
                GoTo L1
            End If
            If DataGridView2.Rows(i).Cells(4).ErrorText <> "" Then
                msg = "Tag table found error!"
                GoTo L1
            End If
            If DataGridView2.Rows(i).Cells(5).ErrorText <> "" Then
                msg = "Tag table found error!"
                GoTo L1
            End If
            If DataGridView2.Rows(i).Cells(5).Value = "Boolean" Then
                boolCount += 1
            End If
        Next
        ReDim RowsErr(-1)
        ReDim RowsErr(DataGridView2.RowCount - 1)
        ReDim LastGoodValueTime(-1)
        ReDim LastGoodValueTime(DataGridView2.RowCount - 1)
        ' The upper bound is boolCount, so three Boolean rows give four slots, 0 to 3.
        ReDim bit_word_list(boolCount)
        ReDim bit_word_val(boolCount)
        ' An empty tag list skips connecting but still falls through to L1 and raises GenericErr_.
        If DataGridView2.RowCount < 1 Then
            msg = "Tag list empty! First of all creating Tag."
        Else
            QueryYap()
            Connection_ = False
            SenkronYap()
            DisConnect.Enabled = True
            Connect.Enabled = False
            ProgressBar1.Visible = True
            NetPropertDoldur()
            GroupCycCnt = 0
            RowNo_ = 0
            TimeOutSyc = False
            BytCntOnc_ = 0
            FailRepeat = 0
            QueryWait = 0
            ' Both write arrays get 100 slots beyond the row count. Each slot starts as False with
            ' row number -1.
            ReDim YazVar(DataGridView2.RowCount + 100)
            ReDim YazRowNo(DataGridView2.RowCount + 100)
            ReDim ReadValueBlok(DataGridView2.RowCount)
            YazSıra = 0
            For i As Integer = 0 To YazVar.Length - 1
                YazVar(i) = False
                YazRowNo(i) = -1
            Next
            For i As Integer = 0 To ReadValueBlok.Length - 1
                ReadValueBlok(i) = True
            Next
            ' From here on, any runtime error goes to L0 instead of being skipped.
            On Error GoTo L0
            SerialPort1.PortName = PcPort
            SerialPort1.BaudRate = CInt(PcBaudrate)
            ' A parity string that matches none of these five leaves the port's current parity in
            ' place. The handshake strings below behave the same way.
            If PcParity = "Even" Then
                SerialPort1.Parity = System.IO.Ports.Parity.Even
            End If
            If PcParity = "Mark" Then
                SerialPort1.Parity = System.IO.Ports.Parity.Mark
            End If
            If PcParity = "None" Then
                SerialPort1.Parity = System.IO.Ports.Parity.None
            End If
            If PcParity = "Odd" Then
                SerialPort1.Parity = System.IO.Ports.Parity.Odd
            End If
            If PcParity = "Space" Then
                SerialPort1.Parity = System.IO.Ports.Parity.Space
            End If
            SerialPort1.StopBits = CType(PcStopBit, System.IO.Ports.StopBits)
            SerialPort1.DataBits = PcDataBit
            If PcFlowCon = "None" Then
                SerialPort1.Handshake = System.IO.Ports.Handshake.None
            End If
            If PcFlowCon = "XOnXOff" Then
                SerialPort1.Handshake = System.IO.Ports.Handshake.XOnXOff
            End If
            If PcFlowCon = "RequestToSend" Then
                SerialPort1.Handshake = System.IO.Ports.Handshake.RequestToSend
            End If
            If PcFlowCon = "ReqToSend XOnXOff" Then
                SerialPort1.Handshake = System.IO.Ports.Handshake.RequestToSendXOnXOff
            End If
            DataGridView1.Columns(0).ReadOnly = True
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.AllowUserToAddRows = False
            DataGridView1.AllowUserToDeleteRows = False
            For i As Integer = 0 To DataGridView1.RowCount - 1
                DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.White
            Next
            NewButton.Enabled = False
            OpenButton.Enabled = False
            SaveButton.Enabled = False
            SaveAs.Enabled = False
            GroupCnt = 0
            ' Counts the grandchildren of the root tree node. For example, children holding 3 and
            ' 2 nodes give 5, so GroupCycle and GroupFirstRow get 6 slots while GroupEnable and
            ' GroupName get 5. GroupEnable keeps its existing values.
            For i As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                GroupCnt += TreeView1.Nodes(0).Nodes(i).Nodes.Count
            Next
            ReDim GroupCycle(GroupCnt)
            ReDim GroupFirstRow(GroupCnt)
            ReDim Preserve GroupEnable(GroupCnt - 1)
            ReDim GroupName(GroupCnt - 1)
            GroupCnt = 0
            ' A new group entry starts at each row whose column 1 differs from the row above. For
            ' example, rows A, A, B give first rows 0 and 2 and a GroupCnt of 2, and each group's
            ' cycle is set to 100.
            For i As Integer = 0 To DataGridView2.RowCount - 1
                If lastGroup <> DataGridView2.Rows(i).Cells(1).Value Then
                    lastGroup = CStr(DataGridView2.Rows(i).Cells(1).Value)
                    GroupFirstRow(GroupCnt) = i
                    GroupCycle(GroupCnt) = 100
                    GroupName(GroupCnt) = lastGroup
                    GroupCnt += 1
                End If
            Next
            If Not SerialPort1.IsOpen Then
                SerialPort1.Open()
            End If
            ' The receive buffer is cleared before the first request goes out, so the reply is
            ' collected from empty.
            RcvStr = ""
            SerialPort1.Write(CStr(DataGridView2.Rows(0).Cells(8).Value))
            Poke.Enabled = True
            TimeOut.Enabled = True
            PollSyc_ = 0
            CommErr = False
            ' A successful start leaves here, so it never reaches L1.
            Exit Sub
' A port or setup error marks the root node in salmon and calls ConOff, then falls through to L1.
L0:
            TreeView1.Nodes(0).BackColor = Color.Salmon
            msg = "Mewtocol connection error!"
            ConOff()
        End If
' This is reached from a table error, an empty list or a port failure. All three raise GenericErr_
' and set ConFault and CommErr.
L1:
        RaiseEvent GenericErr_(Me, msg)
        ConFault = True
        CommErr = True
    End Sub
End Class
