' Runs a serial polling loop that alternates read queries and queued writes over SerialPort1,
' paced by the Poke timer. Shared state drives each step: QueryWait is 0 while a read reply is
' awaited, 1 when the next request may go out, and 2 while a write reply is awaited. RcvStr,
' BytCntOnc_ and PollSyc_ hold the reply buffer, its length at the previous tick and the pacing
' counter. YazValue encodes the queued write in slot YazSıra from its grid row. Hata and SendHata
' count failures, retry up to a per-tag limit and then move on; TimeOut_Tick routes timeouts to
' them and ConOff tears the connection down.
Imports System.ComponentModel
Partial Public Class Mewtocol_
    Inherits System.Windows.Forms.UserControl

    '-------------------------------

    '

    Private Sub Poke_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Poke.Tick
        ' Any failing statement, such as a grid or tree lookup, is skipped and the tick carries on
        ' with the next line.
        On Error Resume Next
        If PollSyc_ > 10100 Then PollSyc_ = 10100

        ' QueryCnt counts ticks whenever TimeOutCnt is not -1 and is not reset here, so 60000 such
        ' ticks close the connection through ConOff.
        If TimeOutCnt <> -1 Then
            QueryCnt = QueryCnt + 1
            If QueryCnt > 60000 Then
                ConOff()
                Exit Sub
            End If
        End If

        ' Each tick adds 10, so with PollTime 100 a request can go out every tenth tick at most.
        PollSyc_ = PollSyc_ + 10
        If PollSyc_ < PollTime Then Exit Sub
        ' States 1 and 2 go to the send and write-reply code; only state 0, a pending read, falls
        ' through to parse a read reply.
        If QueryWait > 0 Then GoTo L_101

        RcvStr = RcvStr & Oku()
        ' An unchanged length over 4 characters means the device stopped sending partway through a
        ' frame.
        If BytCntOnc_ = RcvStr.Length And RcvStr.Length > 4 Then
            RaiseEvent ReadErr_(Me, RowNo_) '-------
            Hata(False)
            Exit Sub
        End If
        BytCntOnc_ = RcvStr.Length()

        ' The two characters before the final terminator must equal Checksum of everything before
        ' them, and characters 4 and 5 must be "$R"; for a 12-character reply, characters 1 to 9
        ' are checked against characters 10 and 11.
        If RcvStr.Length > 3 AndAlso Mid(RcvStr, RcvStr.Length - 2, 2) = Checksum(Mid(RcvStr, 1, RcvStr.Length - 3)) AndAlso Mid(RcvStr, 4, 2) = "$R" Then
            Dim i As Integer
            ' A good read clears the salmon failure mark from the tree node named like the tag in
            ' column 0.
            For i = 0 To TreeView1.Nodes.Item(0).Nodes.Count - 1
                If TreeView1.Nodes.Item(0).Nodes(i).Text = DataGridView2.Rows(RowNo_).Cells(0).Value Then
                    If TreeView1.Nodes.Item(0).Nodes(i).BackColor = Color.Salmon Then
                        TreeView1.Nodes.Item(0).Nodes(i).BackColor = Color.White
                    End If
                End If
            Next

            ReadValue()

            FailRepeat = 0
            ' Once GoodCount reaches 200000 it is cleared through ClearCounter.
            If GoodCount.Text < 200000 Then
                GoodCount.Text = Val(GoodCount.Text) + 1
            Else
                ClearCounter()
            End If
            RcvStr = ""
            BytCntOnc_ = 0
            QueryWait = 1
            ' PollSyc_ is at least PollTime here, so the next request goes out in this same tick
            ' only when they are equal; otherwise the counter restarts and the next send waits a
            ' full PollTime.
            If PollTime >= PollSyc_ Then GoTo L_101
            PollSyc_ = 0
        Else
            ' Any other buffer content on this tick, including an empty or partial frame, is
            ' handled as a failed read.
            RaiseEvent ReadErr_(Me, RowNo_)
            Hata(False)
        End If
        Exit Sub
L_101:
        If QueryWait <> 2 Then
            ' A pending write in slot YazSıra is sent before the next read; otherwise the read
            ' query string in column 8 of row RowNo_ is sent.
            If YazVar(YazSıra) = False Then 'okuma işlemi var.
                SerialPort1.Write(DataGridView2.Rows(RowNo_).Cells(8).Value)
                RcvStr = ""
                QueryWait = 0
                PollSyc_ = 0
            Else
                YazValue()
                QueryWait = 2
                RcvStr = ""
                BytCntOnc_ = 0
                PollSyc_ = 0
            End If
            Exit Sub
        End If

        ' QueryWait 2: collect and check the reply to the write that YazValue sent.
        RcvStr = RcvStr & Oku()

        ' A stalled buffer shorter than 9 characters counts as a failed write and is cleared.
        If BytCntOnc_ = RcvStr.Length And RcvStr.Length < 9 Then
            SendHata(False)
            RcvStr = ""
            BytCntOnc_ = 0
        End If
        BytCntOnc_ = RcvStr.Length()

        If 9 > RcvStr.Length() Then Exit Sub

        ' The checksum layout matches the read check, but characters 4 and 5 must be "$W".
        If Mid(RcvStr, RcvStr.Length - 2, 2) = Checksum(Mid(RcvStr, 1, RcvStr.Length - 3)) And Mid(RcvStr, 4, 2) = "$W" Then
            If GoodCount.Text < 200000 Then
                GoodCount.Text = Val(GoodCount.Text) + 1
            Else
                ClearCounter()
            End If

            ' Releases the finished slot and moves to the next slot if it also holds a write,
            ' otherwise back to slot 0.
            YazVar(YazSıra) = False
            YazRowNo(YazSıra) = -1
            If YazVar(YazSıra + 1) = True Then YazSıra = YazSıra + 1 Else YazSıra = 0
            If YazSıra >= YazVar.Length Then YazSıra = 0
            QueryWait = 1
            RcvStr = ""
            BytCntOnc_ = 0
            If PollTime >= PollSyc_ Then
                PollSyc_ = 0
                GoTo L_101
            End If
        Else
            ' A complete but invalid reply goes to SendHata, which may resend the same write.
            RcvStr = ""                         'bunla başarısız durumlarda ilk gelen yazdır
            BytCntOnc_ = 0
            SendHata(False)
        End If

    End Sub

    Private Sub YazValue()
        On Error Resume Next
        Dim lclFWbytes() As Byte
        Dim HexWrt As String
        Dim i, j As Integer
        Dim k1(), k2() As String
        Dim k3 As String
        Dim k_uint16 As UInt16
        Dim k_int16 As Int16
        Dim k_uint32 As UInt32
        Dim k_int32 As Int32
        Dim k_float As Single
        Dim kID As UInt32
        Dim tarih As DateTime
        Dim t_tarih As DateTime
        Dim kF As TimeSpan
        Dim k_ushort As UInt16
        Dim k_int As Int32
        ' HexWrt is the decimal text of the address from IlkSatır_yaz, padded with zeros to 4
        ' digits, or 5 when Query(7) is "D" or "F"; "12" becomes "0012".
        i = IlkSatır_yaz(YazRowNo(YazSıra))
        HexWrt = i
        j = 4
        If Query(7) = "D" Or Query(7) = "F" Then j = 5
        If HexWrt.Length < j Then
            Do
                HexWrt = "0" & HexWrt
            Loop Until HexWrt.Length >= j
        End If
        ' The header is Query(0) to Query(4), with parts 5 to 7 added only when set.
        SendQuery = Query(0) & Query(1) & Query(2) & Query(3) & Query(4)
        If Query(5) <> Nothing Then SendQuery = SendQuery & Query(5)
        If Query(6) <> Nothing Then SendQuery = SendQuery & Query(6)
        If Query(7) <> Nothing Then SendQuery = SendQuery & Query(7)

        ReDim lclFWbytes(3)
        '-------------------------------------------------------------------------
        If DataGridView2.Rows(YazRowNo(YazSıra)).Cells(5).Value = "Boolean" Then
            'zaten böyle
            'grup tag yazılmaz.
        ElseIf DataGridView2.Rows(YazRowNo(YazSıra)).Cells(5).Value = "Usigned int16" Then
            k_ushort = DataGridView2.Rows(YazRowNo(YazSıra)).Cells(7).Value
            ' BitConverter.GetBytes yields the value's bytes, low byte first on little-endian
            ' machines, and the frame sends them in that order.
            lclFWbytes = System.BitConverter.GetBytes(k_ushort)
            GoTo L_100
        ElseIf DataGridView2.Rows(YazRowNo(YazSıra)).Cells(5).Value = "Signed int16" Then
            k_int16 = DataGridView2.Rows(YazRowNo(YazSıra)).Cells(7).Value
            lclFWbytes = System.BitConverter.GetBytes(k_int16)
            GoTo L_100
        ElseIf DataGridView2.Rows(YazRowNo(YazSıra)).Cells(5).Value = "Bcd" Then
            ' Reading the decimal text as hex makes each digit a nibble: "1234" becomes &H1234,
            ' bytes 34 and 12, sent as "3412".
            k_int16 = Val("&H" & DataGridView2.Rows(YazRowNo(YazSıra)).Cells(7).Value)
            lclFWbytes = System.BitConverter.GetBytes(k_int16)
            GoTo L_100
        ElseIf DataGridView2.Rows(YazRowNo(YazSıra)).Cells(5).Value = "Usigned int32" Then '
            ' 32-bit types fill two consecutive words and are encoded at L_102.
            k1 = Split(DataGridView2.Rows(YazRowNo(YazSıra)).Cells(0).Value, ",")
            k_uint32 = DataGridView2.Rows(YazRowNo(YazSıra)).Cells(7).Value
            lclFWbytes = System.BitConverter.GetBytes(k_uint32)
            GoTo L_102
        ElseIf DataGridView2.Rows(YazRowNo(YazSıra)).Cells(5).Value = "Signed int32" Then
            k1 = Split(DataGridView2.Rows(YazRowNo(YazSıra)).Cells(0).Value, ",")
            k_int32 = DataGridView2.Rows(YazRowNo(YazSıra)).Cells(7).Value
            lclFWbytes = System.BitConverter.GetBytes(k_int32)
            GoTo L_102
        ElseIf DataGridView2.Rows(YazRowNo(YazSıra)).Cells(5).Value = "Floatpoint" Then
            k_float = DataGridView2.Rows(YazRowNo(YazSıra)).Cells(7).Value
            lclFWbytes = System.BitConverter.GetBytes(k_float)
            GoTo L_102
        ElseIf DataGridView2.Rows(YazRowNo(YazSıra)).Cells(5).Value = "Time Of Day" Then
            ' Time is sent as milliseconds, split with AyracTime: "01:02:03.400" gives 3600000 +
            ' 120000 + 3000 + 400 = 3723400; the part after the dot is added as written.
            k1 = Split(DataGridView2.Rows(YazRowNo(YazSıra)).Cells(7).Value, AyracTime)
            kID = k1(0) * 3600000
            kID = kID + k1(1) * 60000
            k2 = Split(k1(2), ".")
            kID = kID + k2(0) * 1000
            kID = kID + k2(1)
            lclFWbytes = System.BitConverter.GetBytes(kID)
            k1 = Split(DataGridView2.Rows(YazRowNo(YazSıra)).Cells(0).Value, ",")
            GoTo L_102
        ElseIf DataGridView2.Rows(YazRowNo(YazSıra)).Cells(5).Value = "Date" Then
            tarih = #1/1/1990#
            ' Sends the day count from the fixed base date as one word; a date ten days later
            ' gives 10, sent as "0A00".
            t_tarih = DataGridView2.Rows(YazRowNo(YazSıra)).Cells(7).Value
            kF = t_tarih - tarih
            k_uint16 = kF.TotalDays
            lclFWbytes = System.BitConverter.GetBytes(k_uint16)
            GoTo L_100
        ElseIf DataGridView2.Rows(YazRowNo(YazSıra)).Cells(5).Value = "Long Bcd" Then
            ' Long Bcd uses the same hex reading as Bcd but spans two words; for values up to 9999
            ' the high word is forced to zero.
            k_int = Val("&H" & DataGridView2.Rows(YazRowNo(YazSıra)).Cells(7).Value)
            lclFWbytes = System.BitConverter.GetBytes(k_int)
            If DataGridView2.Rows(YazRowNo(YazSıra)).Cells(7).Value <= 9999 Then
                lclFWbytes(2) = 0
                lclFWbytes(3) = 0
            End If
            k1 = Split(DataGridView2.Rows(YazRowNo(YazSıra)).Cells(0).Value, ",")
            GoTo L_102
        Else
            ' An unrecognised type drops the write slot and sends nothing.
            YazVar(YazSıra) = False
            YazRowNo(YazSıra) = -1
            Exit Sub
        End If
        ' A Boolean write uses characters 2 to 4 of the address, the bit number after the "." in
        ' column 3 converted to hex, then "1" or "0"; address "0010", bit "12" and value True
        ' append "010C1".
        SendQuery = SendQuery & Mid(HexWrt, 2, 3)
        Dim k_src() As String
        k_src = Split(DataGridView2.Rows(YazRowNo(YazSıra)).Cells(3).Value, ".")
        SendQuery = SendQuery & Hex(k_src(1))
        If DataGridView2.Rows(YazRowNo(YazSıra)).Cells(7).Value = "1" Or DataGridView2.Rows(YazRowNo(YazSıra)).Cells(7).Value = "True" Then
            SendQuery = SendQuery & "1"
        Else
            SendQuery = SendQuery & "0"
        End If
        SendQuery = SendQuery & Checksum(SendQuery) & vbCr
        GoTo L_101
        '-------------------------------------------------------------------------
L_100:
        ' A one-word write repeats the address as both start and end, followed by the low and high
        ' bytes.
        SendQuery = SendQuery & HexWrt  '				memadr
        k3 = hex_tamamla(Hex(lclFWbytes(0)), Hex(lclFWbytes(1)))
        SendQuery = SendQuery & HexWrt & k3  'xxxxyyyy
        SendQuery = SendQuery & Checksum(SendQuery) & vbCr
        GoTo L_101
        '-------------------------------------------------------------------------
L_102:
        ' A two-word write runs from HexWrt to HexWrt + 1, low word first; 70000 at "0100" sends
        ' "0100", "0101", "7011" and "0100".
        SendQuery = SendQuery & HexWrt
        k3 = hex_tamamla(Hex(lclFWbytes(0)), Hex(lclFWbytes(1)))
        HexWrt = HexWrt + 1            'memadr
        If HexWrt.Length < j Then
            Do
                HexWrt = "0" & HexWrt
            Loop Until HexWrt.Length >= j
        End If
        SendQuery = SendQuery & HexWrt & k3  'xxxxyyyy
        k3 = hex_tamamla(Hex(lclFWbytes(2)), Hex(lclFWbytes(3)))
        SendQuery = SendQuery & k3
        SendQuery = SendQuery & Checksum(SendQuery) & vbCr
L_101:
        SerialPort1.Write(SendQuery)
    End Sub
    ''' <summary>
    ''' Pads each hex byte to two characters so a value such as 5 sends "05".
    ''' </summary>
    Function hex_tamamla(ByVal str1 As String, ByVal str2 As String)
        Do While str1.Length < 2
            str1 = "0" & str1
        Loop
        Do While str2.Length < 2
            str2 = "0" & str2
        Loop
        hex_tamamla = str1 & str2
    End Function
    ''' <summary>
    ''' Handles a failed write: counts it, marks the tree node of the current read row on timeout or
    ''' the synced DataGridView1 row otherwise, then retries or gives up.
    ''' </summary>
    Private Sub SendHata(ByVal timoutdan As Boolean)
        On Error Resume Next
        RaiseEvent SetErr_(Me, YazRowNo(YazSıra))
        ConFault = True
        ' BadCount restarts at 0 once it reaches 2000000000.
        If BadCount.Text < 2000000000 Then
            BadCount.Text = Val(BadCount.Text) + 1
        Else
            BadCount.Text = 0
        End If
        If timoutdan = True Then
            Dim i As Integer
            For i = 0 To TreeView1.Nodes.Item(0).Nodes.Count - 1
                If TreeView1.Nodes.Item(0).Nodes(i).Text = DataGridView2.Rows(RowNo_).Cells(0).Value Then
                    TreeView1.Nodes.Item(0).Nodes(i).BackColor = Color.Salmon
                End If
            Next
            'read olayında bir tag 2 kere aynı anda aynı node altında olamaz o yüzden ikinci olayda elimizde yoksa i çıkar bize lsımde sıkıntı oluyor.
        Else
            If SenkronBlok = False Then
                If Senkron(YazRowNo(YazSıra)) > -1 Then
                    DataGridView1.Rows(Senkron(YazRowNo(YazSıra))).DefaultCellStyle.BackColor = Color.Salmon
                End If
            End If
        End If
        Status_Toolstrip.Text = "Write Error"
        Dim a() As String, b() As String
        ' Column 0 holds text like "name'x,3"; the number after the comma in the part after the
        ' apostrophe is the tag's retry limit, 3 here.
        a = Split(DataGridView2.Rows(YazRowNo(YazSıra)).Cells(0).Value, "'")
        b = Split(a(1), ",")
        ' Once the limit is reached, the row's last value in column 6 is reported, the row is
        ' flagged in RowsErr and its write slot is released so polling moves on.
        If b(1) <= FailRepeat Then
            RaiseEvent ReadValue_(Me, YazRowNo(YazSıra), DataGridView2.Rows(YazRowNo(YazSıra)).Cells(6).Value) ' kalite, değer, zaman
            RowsErr(YazRowNo(YazSıra)) = True
            FailRepeat = 0
            YazVar(YazSıra) = False
            YazRowNo(YazSıra) = -1
            If YazVar(YazSıra + 1) = True Then YazSıra = YazSıra + 1 Else YazSıra = 0
            If YazSıra >= YazVar.Length Then YazSıra = 0
            QueryWait = 1
            RcvStr = ""
            BytCntOnc_ = 0
            PollSyc_ = 0
            Exit Sub
        End If
        ' Below the limit the same frame in SendQuery is sent again and the write reply is awaited
        ' afresh.
        FailRepeat = FailRepeat + 1
        PollSyc_ = 0
        RcvStr = ""
        BytCntOnc_ = 0
        SerialPort1.Write(SendQuery)
        QueryWait = 2
    End Sub
    ''' <summary>
    ''' Handles a failed read the same way as SendHata but for row RowNo_, and always resends a read
    ''' query.
    ''' </summary>
    Private Sub Hata(ByVal timoutdan As Boolean)
        On Error Resume Next
        'bir tag okunamadıysa onun için aynı yere tekrar sor.
        ConFault = True
        If BadCount.Text < 2000000000 Then
            BadCount.Text = Val(BadCount.Text) + 1
        Else
            BadCount.Text = 0
        End If
        If timoutdan = True Then
            Dim i As Integer
            For i = 0 To TreeView1.Nodes.Item(0).Nodes.Count - 1
                If TreeView1.Nodes.Item(0).Nodes(i).Text = DataGridView2.Rows(RowNo_).Cells(0).Value Then
                    TreeView1.Nodes.Item(0).Nodes(i).BackColor = Color.Salmon
                End If
            Next
            'read olayında bir tag 2 kere aynı anda aynı node altında olamaz o yüzden ikinci olayda elimizde yoksa i çıkar bize lsımde sıkıntı oluyor.
        Else
            If SenkronBlok = False Then
                If Senkron(RowNo_) > -1 Then
                    DataGridView1.Rows(Senkron(RowNo_)).DefaultCellStyle.BackColor = Color.Salmon
                End If
            End If
        End If
        ' "Read Error" is shown only when more than 7 characters arrived, not for a silent device.
        If RcvStr.Length > 7 Then Status_Toolstrip.Text = "Read Error"
        Dim a() As String, b() As String
        a = Split(DataGridView2.Rows(RowNo_).Cells(0).Value, "'")
        b = Split(a(1), ",")
        ' When retries run out, RowNo_ moves to the next row with a query string in column 8; if
        ' none is found the loop leaves RowNo_ at RowCount before GroupCyc runs.
        If b(1) <= FailRepeat Then
            RowsErr(RowNo_) = True
            FailRepeat = 0
            For RowNo_ = RowNo_ + 1 To DataGridView2.RowCount - 1
                If DataGridView2.Rows(RowNo_).Cells(8).Value <> "" Then Exit For
            Next
            GroupCyc()
        End If
        ' This also runs after the limit branch, so the new row starts with FailRepeat at 1 and
        ' its query is sent straight away.
        FailRepeat = FailRepeat + 1
        PollSyc_ = 0
        RcvStr = ""
        BytCntOnc_ = 0
        SerialPort1.Write(DataGridView2.Rows(RowNo_).Cells(8).Value)
        QueryWait = 0 'kişiyi sıfırdan başlattık.
    End Sub

    Private Sub TimeOut_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimeOut.Tick
        ' The first tick after TimeOutSyc is cleared only arms it, so a timeout needs a second
        ' tick with no reset in between.
        If TimeOutSyc = False Then TimeOutSyc = True : Exit Sub
        Dim a() As String
        a = Split(DataGridView2.Rows(RowNo_).Cells(0).Value, "'")
        ' QueryWait 0 or 1 means a read was outstanding; 2 means a write reply was awaited.
        If QueryWait < 2 Then '1 auto grup uyuyordu, 0 sistem tagları okuyordu ve uymadı.
            RaiseEvent TimeOut_(Me, a(0))
            Hata(True)
        Else
            SendHata(True)
        End If
    End Sub
    ''' <summary>
    ''' Closes the port, stops the polling and timeout timers and reenables the file controls.
    ''' </summary>
    Private Sub ConOff()
        On Error Resume Next
        If SerialPort1.IsOpen = True Then
            SerialPort1.Close()
        End If
        TimeOut.Enabled = False
        Poke.Enabled = False
        DisConnect.Enabled = False
        Connect.Enabled = True
        ProgressBar1.Visible = False
        NewButton.Enabled = True
        OpenButton.Enabled = True
        SaveButton.Enabled = True
        SaveAs.Enabled = True
        RaiseEvent Connected_(Me, False) 'connection status 
        Connection_ = False
        ' Only when SelectNode is 2 do the first three DataGridView1 columns become editable again
        ' and rows can be added or deleted.
        If SelectNode = 2 Then
            DataGridView1.Columns.Item(0).ReadOnly = False
            DataGridView1.Columns.Item(1).ReadOnly = False
            DataGridView1.Columns.Item(2).ReadOnly = False

            DataGridView1.AllowUserToAddRows = True
            DataGridView1.AllowUserToDeleteRows = True
        Else
            DataGridView1.Columns.Item(0).ReadOnly = True
            DataGridView1.Columns.Item(1).ReadOnly = True
            DataGridView1.Columns.Item(2).ReadOnly = True

            DataGridView1.AllowUserToAddRows = False
            DataGridView1.AllowUserToDeleteRows = False
        End If
        ' With AutoStart_ set, the ReStart timer is enabled after disconnecting.
        If AutoStart_ = True Then
            ReStart.Enabled = True
        End If
    End Sub

End Class
