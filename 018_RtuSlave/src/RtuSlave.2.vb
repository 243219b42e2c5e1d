' Makes the control act as a Modbus RTU slave on a serial port, serving the tag table held in
' DataGridView2. MpiConnect checks that table, builds the address lookup and the Senkron row map,
' configures and opens SerialPort1 and starts the Poke timer; ConOff undoes all of this. Poke_Tick
' gathers incoming bytes into Byt_ and treats a quiet tick as the end of a frame, then passes
' frames for PcAddress to ReadValue, which checks the CRC and dispatches on the function code. The
' read and write helpers rewrite Byt_ in place as the reply, so Byt_ and BytCnt_ serve as both
' receive and send buffer and BytCnt_ must return to 0 after every frame. Writes update column 4
' of DataGridView2, mirror it into DataGridView1 through Senkron, and queue changed rows in
' LastRead so ReadValue_ is raised after the reply has gone out.
Partial Public Class RtuSlave
    Inherits System.Windows.Forms.UserControl

#Region "Değişkenler"
#End Region

#Region "Diğer Değişkenler"
#End Region

    Private Sub MpiConnect()
        Dim errMsg As String
        ' Everything up to the port setup runs under Resume Next, so a failing call or grid access
        ' here is skipped silently instead of aborting the connect.
        On Error Resume Next
        Acılıs()
        Me.Validate()
        GoodCount.Text = 0
        BadCount.Text = 0
        RceiveQuery_Reg.Text = "Wait Connection"
        If (SelectNode = 1) Then
            GroupGotur(TreeView1.SelectedNode.Text)
        End If
        ' TagAdresArr(i) holds the register number from column 1 of tag row i, so Array.IndexOf on
        ' it turns a requested address into a row index; LastRead gets one slot per row, with -1
        ' meaning no pending change.
        ReDim TagAdresArr(DataGridView2.RowCount - 1)
        ReDim LastRead(DataGridView2.Rows.Count - 1)
        LastCnt = 0
        For Index = 0 To DataGridView2.RowCount - 1
            LastRead(Index) = -1
            TagAdresArr(Index) = DataGridView2.Rows(Index).Cells(1).Value
            ' Validation error text on column 1, 2 or 3 of any row stops the connect before the
            ' port is touched.
            If (Not DataGridView2.Rows(Index).Cells(1).ErrorText = "") Then
                errMsg = "Tag table found error!"
                GoTo L1
            End If
            If (Not DataGridView2.Rows(Index).Cells(2).ErrorText = "") Then
                errMsg = "Tag table found error!"
                GoTo L1
            End If
            If (Not DataGridView2.Rows(Index).Cells(3).ErrorText = "") Then
                errMsg = "Tag table found error!"
                GoTo L1
            End If
        Next
        ' Checked after the loop because with zero rows the loop body never runs and both arrays
        ' are empty.
        If DataGridView2.RowCount < 1 Then
            errMsg = "Tag list empty! First of all creating Tag."
            GoTo L1
        End If
        Connection_ = False
        ' The row map is built before the port opens, so every write handler can mirror values
        ' from the first frame on.
        SenkronYap()
        DisConnect.Enabled = True
        Connect.Enabled = False
        ProgressBar1.Visible = True
        NetPropertDoldur()
        ' From here a failure jumps to L0, which marks the root tree node, restores the UI through
        ' ConOff and then falls through to L1 to report.
        On Error GoTo L0
        SerialPort1.PortName = PcPort
        SerialPort1.BaudRate = PcBaudrate
        ' A PcParity or PcFlowCon string matching none of these leaves the port's existing setting
        ' in place.
        If PcParity = "Even" Then SerialPort1.Parity = IO.Ports.Parity.Even
        If PcParity = "Mark" Then SerialPort1.Parity = IO.Ports.Parity.Mark
        If PcParity = "None" Then SerialPort1.Parity = IO.Ports.Parity.None
        If PcParity = "Odd" Then SerialPort1.Parity = IO.Ports.Parity.Odd
        If PcParity = "Space" Then SerialPort1.Parity = IO.Ports.Parity.Space
        SerialPort1.StopBits = PcStopBit
        If PcFlowCon = "None" Then SerialPort1.Handshake = IO.Ports.Handshake.None
        If PcFlowCon = "XOnXOff" Then SerialPort1.Handshake = IO.Ports.Handshake.XOnXOff
        If PcFlowCon = "RequestToSend" Then SerialPort1.Handshake = IO.Ports.Handshake.RequestToSend
        If PcFlowCon = "ReqToSend XOnXOff" Then SerialPort1.Handshake = IO.Ports.Handshake.RequestToSendXOnXOff

        ' DataGridView1 is locked while connected; ConOff unlocks it again only when SelectNode is
        ' 1.
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(2).ReadOnly = True
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        For Index = 0 To DataGridView1.RowCount - 1
            DataGridView1.Rows(Index).DefaultCellStyle.BackColor = Color.White
        Next
        NewButton.Enabled = False
        OpenButton.Enabled = False
        SaveButton.Enabled = False
        SaveAs.Enabled = False
        ' Resetting the count and the pending flag makes the first frame start filling at Byt_(0).
        BytCnt_ = 0 : Poke_ = False
        If SerialPort1.IsOpen = False Then SerialPort1.Open()

        ' The timer is enabled last because it does all reading and replying.
        Poke.Enabled = True
        Exit Sub
L0:     TreeView1.Nodes(0).BackColor = Color.Salmon
        errMsg = "Serial port error!"
        ConOff()
' Reached directly for tag-table errors and, after L0, for port errors.
L1:     RaiseEvent GenericErr_(Me, errMsg)
    End Sub

    ''' <summary>
    ''' Runs under Resume Next so it can be called when the port never opened, as from the
    ''' MpiConnect failure path and the Poke_Tick timeout.
    ''' </summary>
    Private Sub ConOff()
        On Error Resume Next
        Poke.Enabled = False
        If SerialPort1.IsOpen = True Then SerialPort1.Close()
        DisConnect.Enabled = False
        Connect.Enabled = True
        ProgressBar1.Visible = False
        NewButton.Enabled = True
        OpenButton.Enabled = True
        SaveButton.Enabled = True
        SaveAs.Enabled = True
        ' Raised on every call, whether or not a connection had been reported.
        RaiseEvent Connected_(Me, False)
        Connection_ = False
        If SelectNode = 1 Then
            DataGridView1.Columns(0).ReadOnly = False
            DataGridView1.Columns(1).ReadOnly = False
            DataGridView1.Columns(2).ReadOnly = False
            DataGridView1.AllowUserToAddRows = True
            DataGridView1.AllowUserToDeleteRows = True
        Else
            DataGridView1.Columns(0).ReadOnly = True
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.AllowUserToAddRows = False
            DataGridView1.AllowUserToDeleteRows = False
        End If
        If AutoStart_ = True Then ReStart.Enabled = True

    End Sub
#Region "Değişken bağlamalar"
    ''' <summary>
    ''' For each tag row, stores the index of the DataGridView1 row whose column 1 equals the tag's
    ''' column 2, or -1; the last match wins, so a name found in rows 0 and 5 maps to 5.
    ''' </summary>
    Private Sub SenkronYap()
        ' Sized with one spare element beyond the last tag row.
        ReDim Senkron(DataGridView2.RowCount)
        ' While true, the write functions skip mirroring so they never use a half-built map.
        SenkronBlok = True
        Dim ek As Integer = 1
        ' When users may add rows the grid shows a placeholder row at the end; ek = 2 keeps it out
        ' of the search.
        If DataGridView1.AllowUserToAddRows = True Then ek = 2
        For tindex = 0 To DataGridView2.RowCount - 1
            Senkron(tindex) = -1
            For oindex = 0 To DataGridView1.RowCount - ek
                If DataGridView1.Rows(oindex).Cells(1).Value = DataGridView2.Rows(tindex).Cells(2).Value Then
                    Senkron(tindex) = oindex
                End If
            Next
        Next
        SenkronBlok = False
    End Sub

#End Region

#Region "Haber alma"
    Private Sub Poke_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Poke.Tick
        Dim stg As String
        ' Only a nonzero TimeOutCnt advances; after more than 60000 ticks the connection is
        ' closed.
        If (TimeOutCnt > 0) Then
            TimeOutCnt += 1
            If (TimeOutCnt > 60000) Then
                ConOff()
                Exit Sub
            End If

        End If
        ' A frame counts as complete once a whole tick passes with no DataReceived clearing Poke_.
        ' The buffered bytes are then handled as one request.
        ' Bytes still waiting count as a DataReceived (which Mono does not raise): the frame stays open.
        If Poke_ = True And SerialPort1.BytesToRead = 0 Then
            Poke_ = False
            ' Byt_(0) is the slave address; frames for another address are dropped by resetting
            ' the count.
            If (Byt_(0) = PcAddress) Then
                ReadValue()
            Else
                BytCnt_ = 0
            End If
        Else
            ' Mono's ReadExisting waits for a byte when none has come, so it is only called when there are some.
            stg = ""
            If SerialPort1.BytesToRead > 0 Then stg = SerialPort1.ReadExisting()
            For index = 1 To stg.Length
                Poke_ = True
                ' Once 256 bytes are held, the next byte is discarded and filling restarts at
                ' Byt_(0).
                If BytCnt_ <= 255 Then
                    Byt_(BytCnt_) = Asc(Mid(stg, index, 1))
                    BytCnt_ += 1
                Else
                    BytCnt_ = 0
                End If
            Next
        End If
    End Sub

    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        ' Bytes still waiting mean the frame is still arriving, so clearing Poke_ makes the next
        ' tick read instead of closing the frame.
        If SerialPort1.BytesToRead > 0 Then Poke_ = False
    End Sub

    Private Sub ReadValue()
        Dim tBit As Boolean
        Dim strField As String
        Dim WordBytes(1) As Byte
        Dim ilk, boy, prosCevap As UInt16
        Try
            ' Eight bytes is the shortest request handled: address, code, two 2-byte fields and
            ' the CRC.
            If (BytCnt_ < 8) Then
                BytCnt_ = 0
                BadSay()
                Exit Sub
            End If
            Do
                ' The CRC sits in the last two bytes, low byte first, and is compared with CRC_16
                ' over everything before it.
                WordBytes(0) = Byt_(BytCnt_ - 2)
                WordBytes(1) = Byt_(BytCnt_ - 1)
                ilk = System.BitConverter.ToUInt16(WordBytes, 0)
                prosCevap = CRC_16(BytCnt_ - 2)
                If Not ilk = prosCevap Then
                    If tBit = True Then
                        Exit Do
                    Else
                        tBit = True
                    End If
                    ' Read requests (codes 1 to 4) are exactly 8 bytes, so on a first mismatch
                    ' trailing bytes are cut off and the CRC checked once more; a 10-byte frame
                    ' with two bytes of noise becomes 8 with its CRC at Byt_(6) and Byt_(7). A
                    ' second mismatch, or a first one with another code, counts as bad.
                    If (BytCnt_ > 1) Then
                        If Byt_(1) > 0 And Byt_(1) < 5 Then
                            If (BytCnt_ > 7) Then
                                BytCnt_ = 8
                                Continue Do
                            End If
                        End If
                    End If
                    Exit Do
                End If
                GoTo L0
            Loop
            BytCnt_ = 0
            BadSay()
            Exit Sub
' Connected_ True is raised only on the first valid frame after Connection_ was cleared.
L0:         If Connection_ = False Then
                RaiseEvent Connected_(Me, True)
                Connection_ = True
            End If
            Select Case Byt_(1)
                ' Start and count arrive high byte first. Swapping them into WordBytes makes the
                ' little-endian BitConverter read 00 0A as 10.
                Case 1
                    WordBytes(1) = Byt_(2) : WordBytes(0) = Byt_(3)
                    ilk = System.BitConverter.ToUInt16(WordBytes, 0)
                    WordBytes(1) = Byt_(4) : WordBytes(0) = Byt_(5)
                    boy = System.BitConverter.ToUInt16(WordBytes, 0)
                    ' The offset turns the 0-based protocol address into tag numbering: coils from
                    ' 1, inputs from 10001, input registers from 30001, holding registers from
                    ' 40001; start 0 with code 3 looks up tag 40001.
                    If Discrete_oku(ilk, boy, 1) = False Then GoTo L1
                    ' Discrete_oku leaves the data byte count in BytCnt_, so the reply is address,
                    ' code, count byte, data and two CRC bytes, indices 0 to BytCnt_ + 4; ten
                    ' coils give BytCnt_ = 2 and seven bytes sent.
                    For Index = 0 To BytCnt_ + 4
                        strField = strField & Chr(Byt_(Index))
                    Next Index
                    SerialPort1.Write(strField)
                    GoodSay()

                Case 2
                    WordBytes(1) = Byt_(2) : WordBytes(0) = Byt_(3)
                    ilk = System.BitConverter.ToUInt16(WordBytes, 0)
                    WordBytes(1) = Byt_(4) : WordBytes(0) = Byt_(5)
                    boy = System.BitConverter.ToUInt16(WordBytes, 0)
                    If Discrete_oku(ilk, boy, 10001) = False Then GoTo L1
                    For Index = 0 To BytCnt_ + 4
                        strField = strField & Chr(Byt_(Index))
                    Next Index
                    SerialPort1.Write(strField)
                    GoodSay()

                Case 3
                    WordBytes(1) = Byt_(2) : WordBytes(0) = Byt_(3)
                    ilk = System.BitConverter.ToUInt16(WordBytes, 0)
                    WordBytes(1) = Byt_(4) : WordBytes(0) = Byt_(5)
                    boy = System.BitConverter.ToUInt16(WordBytes, 0)
                    If Analog_oku(ilk, boy, 40001) = False Then GoTo L1
                    ' The same BytCnt_ + 5 byte reply is sent as for codes 1 and 2.
                    For Index = 0 To BytCnt_ + 4
                        strField = strField & Chr(Byt_(Index))
                    Next Index
                    SerialPort1.Write(strField)
                    GoodSay()

                Case 4
                    WordBytes(1) = Byt_(2) : WordBytes(0) = Byt_(3)
                    ilk = System.BitConverter.ToUInt16(WordBytes, 0)
                    WordBytes(1) = Byt_(4) : WordBytes(0) = Byt_(5)
                    boy = System.BitConverter.ToUInt16(WordBytes, 0)
                    If Analog_oku(ilk, boy, 30001) = False Then GoTo L1
                    For Index = 0 To BytCnt_ + 4
                        strField = strField & Chr(Byt_(Index))
                    Next Index
                    SerialPort1.Write(strField)
                    GoodSay()

                Case 5
                    WordBytes(1) = Byt_(2) : WordBytes(0) = Byt_(3)
                    ilk = System.BitConverter.ToUInt16(WordBytes, 0)
                    If Dicret_Yaz_5(ilk) = False Then GoTo L1
                    ' A single-coil write is answered by echoing the 8 request bytes unchanged,
                    ' CRC included.
                    For Index = 0 To 7
                        strField = strField & Chr(Byt_(Index))
                    Next Index
                    SerialPort1.Write(strField)
                    ' Dicret_Yaz_5 sets LastRead(0) only when the coil actually changed, so the
                    ' event fires only on changes.
                    If Not LastRead(0) = -1 Then
                        RaiseEvent ReadValue_(Me, LastRead(0), DataGridView2.Rows(LastRead(0)).Cells(4).Value)
                    End If
                    LastRead(0) = -1
                    GoodSay()

                Case 6
                    WordBytes(1) = Byt_(2) : WordBytes(0) = Byt_(3)
                    ilk = System.BitConverter.ToUInt16(WordBytes, 0)
                    ' LastCnt is cleared before each write so only this request's changes are
                    ' queued.
                    LastCnt = 0
                    If Analog_Yaz_6(ilk) = False Then GoTo L1
                    For Index = 0 To 7
                        strField = strField & Chr(Byt_(Index))
                    Next Index
                    SerialPort1.Write(strField)
                    RaiseEvent ReadValue_(Me, LastRead(0), DataGridView2.Rows(LastRead(0)).Cells(4).Value)
                    LastRead(0) = -1
                    GoodSay()

                Case 15
                    WordBytes(1) = Byt_(2) : WordBytes(0) = Byt_(3)
                    ilk = System.BitConverter.ToUInt16(WordBytes, 0)
                    WordBytes(1) = Byt_(4) : WordBytes(0) = Byt_(5)
                    boy = System.BitConverter.ToUInt16(WordBytes, 0)
                    LastCnt = 0
                    If Discrete_Yaz_15(ilk, boy) = False Then GoTo L1
                    ' The reply is the first six request bytes with a new CRC over them stored in
                    ' Byt_(6) and Byt_(7), low byte first.
                    ilk = CRC_16(6)
                    WordBytes = BitConverter.GetBytes(ilk)
                    Byt_(6) = WordBytes(0) : Byt_(7) = WordBytes(1)
                    For Index = 0 To 7
                        strField = strField & Chr(Byt_(Index))
                    Next Index
                    SerialPort1.Write(strField)
                    ' Events are raised only after the reply is written; each slot is reset to -1
                    ' and the loop stops at the first empty one.
                    For Index = 0 To LastCnt - 1
                        If Not LastRead(Index) = -1 Then
                            RaiseEvent ReadValue_(Me, LastRead(Index), DataGridView2.Rows(LastRead(Index)).Cells(4).Value)
                            LastRead(Index) = -1
                        Else
                            Exit For
                        End If
                    Next
                    GoodSay()

                Case 16
                    WordBytes(1) = Byt_(2) : WordBytes(0) = Byt_(3)
                    ilk = System.BitConverter.ToUInt16(WordBytes, 0)
                    WordBytes(1) = Byt_(4) : WordBytes(0) = Byt_(5)
                    boy = System.BitConverter.ToUInt16(WordBytes, 0)
                    LastCnt = 0
                    If Analog_Yaz_16(ilk, boy) = False Then GoTo L1
                    ' Same six-byte reply with a fresh CRC as for code 15.
                    ilk = CRC_16(6)
                    WordBytes = BitConverter.GetBytes(ilk)
                    Byt_(6) = WordBytes(0) : Byt_(7) = WordBytes(1)
                    For Index = 0 To 7
                        strField = strField & Chr(Byt_(Index))
                    Next Index
                    SerialPort1.Write(strField)
                    For Index = 0 To LastCnt - 1
                        If Not LastRead(Index) = -1 Then
                            RaiseEvent ReadValue_(Me, LastRead(Index), DataGridView2.Rows(LastRead(Index)).Cells(4).Value)
                            LastRead(Index) = -1
                        Else
                            Exit For
                        End If
                    Next
                    GoodSay()

            End Select
        Catch ex As Exception
            ' Any exception counts as a bad frame, shows its message and sends no reply.
            BadSay()
            RceiveQuery_Reg.Text = ex.Message
        End Try
' Reached on every path, including a caught exception, so the next frame fills Byt_ from index
' 0.
L1:     BytCnt_ = 0
    End Sub

    ''' <summary>
    ''' The 0-based coil address plus 1 finds the tag row; Byt_(4) = 255 switches it on and any
    ''' other value switches it off. Only a real change is recorded in LastRead(0).
    ''' </summary>
    Public Function Dicret_Yaz_5(ByVal adres As UInt16)
        Dim indis As Integer
        indis = Array.IndexOf(TagAdresArr, adres + 1)
        If indis = -1 Then
            BadSay()
            RceiveQuery_Reg.Text = "Invalid register address"
            Return False
        End If
        If Byt_(4) = 255 Then
            If Not DataGridView2.Rows(indis).Cells(4).Value = True Then
                LastRead(0) = indis
                DataGridView2.Rows(indis).Cells(4).Value = True
                ' Mirrors the new value into column 3 of the mapped DataGridView1 row unless the
                ' map is being rebuilt.
                If Senkron(indis) > -1 And SenkronBlok = False Then
                    DataGridView1.Rows(Senkron(indis)).Cells(3).Value = DataGridView2.Rows(indis).Cells(4).Value
                End If
            End If
        Else
            If Not DataGridView2.Rows(indis).Cells(4).Value = False Then
                LastRead(0) = indis
                DataGridView2.Rows(indis).Cells(4).Value = False
                If Senkron(indis) > -1 And SenkronBlok = False Then
                    DataGridView1.Rows(Senkron(indis)).Cells(3).Value = DataGridView2.Rows(indis).Cells(4).Value
                End If
            End If
        End If
        ' Shows the 0-based address, unlike the offset numbering used by the read messages.
        RceiveQuery_Reg.Text = "Write Address " & adres & " to " & adres
        Return True
    End Function

    ''' <summary>
    ''' Rewrites Byt_ in place as the reply: address and code stay in Byt_(0) and Byt_(1), the data
    ''' byte count goes to Byt_(2), packed bits follow from Byt_(3) and the CRC after them. Returns
    ''' False if any address in the range has no tag.
    ''' </summary>
    Public Function Discrete_oku(ByVal adres As UInt16, ByVal boy As UInt16, ByVal Ofset As UInt16)
        Dim indis As Integer
        Dim cnt, ilk As UInt16
        Dim WordBytes(1) As Byte
        Dim byConvert(7) As Byte
        ' Rejects ranges ending beyond 9999, replies (data plus 5 bytes) that would not fit Byt_,
        ' and byte counts that do not fit in one byte.
        If CInt(adres) + CInt(boy) > 9999 OrElse (CInt(boy) + 7) \ 8 + 5 > Byt_.Length OrElse (CInt(boy) + 7) \ 8 > 255 Then
            BadSay()
            RceiveQuery_Reg.Text = "Invalid register address"
            Return False
        End If
        ' BytCnt_ is reused as the data byte count; ReadValue has already parsed start and count,
        ' so overwriting the request is harmless.
        BytCnt_ = 0
        For cindex = adres To (adres + boy - 1)
            indis = Array.IndexOf(TagAdresArr, cindex + Ofset)
            If indis = -1 Then
                BadSay()
                RceiveQuery_Reg.Text = "Invalid register address"
                Return False
            End If
            ' The first coil goes to bit 0; for ten coils with the first and ninth on, Byt_(3) =
            ' 1, Byt_(4) = 1 and Byt_(2) = 2.
            If DataGridView2.Rows(indis).Cells(4).Value = "True" Then _
                byConvert(cnt) = 1
            cnt += 1
            If cnt >= 8 Then
                Byt_(BytCnt_ + 3) = byConvert(7) * 128 + byConvert(6) * 64 + _
                    byConvert(5) * 32 + byConvert(4) * 16 + byConvert(3) * 8 + _
                    byConvert(2) * 4 + byConvert(1) * 2 + byConvert(0)
                BytCnt_ += 1
                cnt = 0
                ReDim byConvert(7)
            End If
        Next
        ' A partial last byte is stored with its unused high bits zero.
        If cnt > 0 Then
            Byt_(BytCnt_ + 3) = byConvert(7) * 128 + byConvert(6) * 64 + _
                byConvert(5) * 32 + byConvert(4) * 16 + byConvert(3) * 8 + _
                byConvert(2) * 4 + byConvert(1) * 2 + byConvert(0)
            BytCnt_ += 1
        End If
        Byt_(2) = BytCnt_
        ' The CRC covers the three header bytes plus the data bytes.
        ilk = CRC_16(Byt_(2) + 3)
        WordBytes = BitConverter.GetBytes(ilk)
        Byt_(Byt_(2) + 3) = WordBytes(0) : Byt_(Byt_(2) + 4) = WordBytes(1)
        RceiveQuery_Reg.Text = "Read from " & Ofset + adres & " to " & (Ofset + adres) + boy - 1
        Return True
    End Function

    ''' <summary>
    ''' The request holds 7 header bytes, (boy + 7) \ 8 data bytes and 2 CRC bytes; ten coils
    ''' therefore need at least 11 bytes.
    ''' </summary>
    Public Function Discrete_Yaz_15(ByVal adres As UInt16, ByVal boy As UInt16)
        Dim indis As Integer
        Dim sayac As UInt16
        Dim bitk As BitArray
        Dim bytc As Byte()
        Dim butun As Boolean
        Dim bkont As UInt16 = 7
        If CInt(BytCnt_) < 9 + (CInt(boy) + 7) \ 8 Then
            BadSay()
            RceiveQuery_Reg.Text = "Invalid register address"
            Return False
        End If
        For index = adres To adres + boy - 1
            indis = Array.IndexOf(TagAdresArr, index + 1)
            ' Coils earlier in the range have already been updated when a missing address returns
            ' False, and no reply is sent.
            If indis = -1 Then
                BadSay()
                RceiveQuery_Reg.Text = "Invalid register address"
                Return False
            End If
            ' Bits are taken low bit first from Byt_(7) onward; sayac is the bit index and bkont
            ' moves to the next byte after eight bits.
            bytc = BitConverter.GetBytes(Byt_(bkont))
            bitk = New BitArray(bytc)
            butun = bitk.Get(sayac)
            If Not DataGridView2.Rows(indis).Cells(4).Value = butun Then
                ' Distinct addresses in the range give distinct rows, so LastCnt cannot exceed the
                ' number of tag rows.
                LastRead(LastCnt) = indis
                LastCnt += 1
                DataGridView2.Rows(indis).Cells(4).Value = butun
                If Senkron(indis) > -1 And SenkronBlok = False Then
                    DataGridView1.Rows(Senkron(indis)).Cells(3).Value = DataGridView2.Rows(indis).Cells(4).Value
                End If
            End If
            sayac += 1
            If sayac >= 8 Then sayac = 0 : bkont += 1
        Next
        RceiveQuery_Reg.Text = "Write from " & (1 + adres) & " to " & (1 + adres + boy - 1)
        Return True
    End Function

    Public Function Analog_Yaz_6(ByVal adres As UInt16)
        ' The value arrives high byte first at Byt_(4) with the low byte at Byt_(5); ValueYap
        ' receives the low byte first.
        If ValueYap(adres, Byt_(5), Byt_(4)) = False Then
            BadSay()
            RceiveQuery_Reg.Text = "Invalid register address"
            Return False
        End If
        RceiveQuery_Reg.Text = "Write " & adres & " to " & adres
        Return True
    End Function

    Public Function Analog_Yaz_16(ByVal adres As UInt16, ByVal boy As UInt16)
        Dim cnt As Integer
        ' The request holds 7 header bytes, two bytes per register and 2 CRC bytes; three
        ' registers need at least 15.
        If CInt(BytCnt_) < 9 + 2 * CInt(boy) Then
            BadSay()
            RceiveQuery_Reg.Text = "Invalid register address"
            Return False
        End If
        For index = adres To adres + boy - 1
            ' Register k has its high byte at Byt_(7 + 2k) and its low byte at Byt_(8 + 2k); the
            ' second register passes Byt_(10) and Byt_(9). Registers before a failing one have
            ' already been handed to ValueYap.
            If ValueYap(index, Byt_(cnt + 8), Byt_(cnt + 7)) = False Then
                BadSay()
                RceiveQuery_Reg.Text = "Invalid register address"
                Return False
            End If
            cnt = cnt + 2
        Next
        ' Reports the range in 40001 numbering, unlike Analog_Yaz_6, which shows the raw address.
        RceiveQuery_Reg.Text = "Write from " & (40001 + adres) & " to " & (40001 + adres + boy - 1)
        Return True
    End Function

#End Region

#Region "Events"

#End Region

End Class
