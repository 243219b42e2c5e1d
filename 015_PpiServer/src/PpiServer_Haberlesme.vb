Imports System.IO.Ports

Partial Public Class PpiServer
    Inherits System.Windows.Forms.UserControl

    ' PPI exchange, one frame at a time: the request (read frame from cell 14, or a write frame)
    ' is acknowledged by the station with E5, the PC then polls with a short frame and the station
    ' answers with the data frame. Step_ 0 waits for the poll time, 1 waits for E5, 2 for the answer.

    Private Sub MpiConnect()
        Dim msg As String
        Dim lastGroup As String
        ' Until the handler is switched below, errors are skipped, as in the other drivers.
        On Error Resume Next
        QueryNo = 1
        Acılıs()
        Me.Validate()
        GoodCount.Text = CStr(0)
        BadCount.Text = CStr(0)
        If SelectNode = 2 Then GroupGotur(TreeView1.SelectedNode.Text)
        HataKontrol()
        For i As Integer = 0 To DataGridView2.RowCount - 1
            If DataGridView2.Rows(i).Cells(3).ErrorText <> "" Or DataGridView2.Rows(i).Cells(4).ErrorText <> "" Or DataGridView2.Rows(i).Cells(5).ErrorText <> "" Then
                msg = "Tag table found error!"
                GoTo L1
            End If
        Next
        If DataGridView2.RowCount < 1 Then
            msg = "Tag list empty! First of all creating Tag."
            GoTo L1
        End If
        NetPropertDoldur()
        ' Frames of an earlier connection are dropped before Doldur and Query_String rebuild them.
        For i As Integer = 0 To DataGridView2.RowCount - 1
            DataGridView2.Rows(i).Cells(13).Value = ""
            DataGridView2.Rows(i).Cells(14).Value = ""
            Doldur(i)
        Next
        Query_String()
        ReDim LastGoodValueTime(DataGridView2.RowCount - 1)
        ReDim YazVar(DataGridView2.RowCount + 100)
        ReDim YazRowNo(DataGridView2.RowCount + 100)
        ReDim ReadValueBlok(DataGridView2.RowCount)
        For i As Integer = 0 To YazRowNo.Length - 1
            YazRowNo(i) = -1
        Next
        For i As Integer = 0 To ReadValueBlok.Length - 1
            ReadValueBlok(i) = True
        Next
        YazSıra = 0
        Connection_ = False
        SenkronYap()
        DisConnect.Enabled = True
        Connect.Enabled = False
        ProgressBar1.Visible = True
        ' Groups start wherever column 1 changes; each starts due (cycle counter 100).
        GroupCnt = 0
        For i As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
            GroupCnt += TreeView1.Nodes(0).Nodes(i).Nodes.Count
        Next
        ReDim GroupCycle(GroupCnt)
        ReDim GroupFirstRow(GroupCnt)
        ReDim Preserve GroupEnable(GroupCnt - 1)
        ReDim GroupName(GroupCnt - 1)
        GroupCnt = 0
        For i As Integer = 0 To DataGridView2.RowCount - 1
            If lastGroup <> DataGridView2.Rows(i).Cells(1).Value Then
                lastGroup = CStr(DataGridView2.Rows(i).Cells(1).Value)
                GroupFirstRow(GroupCnt) = i
                GroupCycle(GroupCnt) = 100
                GroupName(GroupCnt) = lastGroup
                GroupCnt += 1
            End If
        Next
        RowNo_ = 0
        Step_ = 0
        BytCnt_ = 0
        TimeOutSyc = 0

        On Error GoTo L0
        SerialPort1.PortName = PcPort
        SerialPort1.BaudRate = CInt(PcBaudrate)
        SerialPort1.Parity = Parity.Even
        SerialPort1.DataBits = 8
        SerialPort1.StopBits = StopBits.One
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
        If Not SerialPort1.IsOpen Then SerialPort1.Open()
        ' The first frame goes out on the first tick.
        PollSyc_ = PollTime
        Poke.Enabled = True
        TimeOut.Enabled = True
        Exit Sub
L0:
        TreeView1.Nodes(0).BackColor = Color.Salmon
        msg = "Ppi connection error!"
        ConOff()
L1:
        RaiseEvent GenericErr_(Me, msg)
        ConFault = True
    End Sub

    Private Sub ConOff()
        On Error Resume Next
        If SerialPort1.IsOpen = True Then SerialPort1.Close()
        TimeOut.Enabled = False
        Poke.Enabled = False
        DisConnect.Enabled = False
        Connect.Enabled = True
        ProgressBar1.Visible = False
        NewButton.Enabled = True
        OpenButton.Enabled = True
        SaveButton.Enabled = True
        SaveAs.Enabled = True
        RaiseEvent Connected_(Me, False)
        Connection_ = False
        ' Only a group view (SelectNode 2) is editable again.
        If SelectNode = 2 Then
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

    Private Sub Connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Connect.Click
        ReDim GroupEnable(-1)
        MpiConnect()
    End Sub

    Private Sub DisConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisConnect.Click
        ConOff()
    End Sub

    ''' <summary>
    ''' Reads the network node text "Ppi Net.'port,baud,pcAddr,poll". A missing field keeps its old
    ''' value.
    ''' </summary>
    Private Sub NetPropertDoldur()
        On Error Resume Next
        Dim Kare() As String = Split(TreeView1.Nodes(0).Text, "'")
        Dim Kare1() As String = Split(Kare(1), ",")
        PcPort = Kare1(0)
        PcBaudrate = Kare1(1)
        PcAdress = Kare1(2)
        PollTime = Kare1(3)
        TimeOut.Interval = PollTime + 500
        TreeView1.Nodes(0).BackColor = Color.White
    End Sub

    Private Sub SenkronYap()
        ' For each DataGridView2 row, the DataGridView1 row showing the same tag name, or -1.
        ReDim Senkron(DataGridView2.RowCount)
        SenkronBlok = True
        Dim hafizaSatırsayisi As Integer = 1
        If DataGridView1.AllowUserToAddRows = True Then hafizaSatırsayisi = 2
        Dim List As New ArrayList
        For plcSatır = 0 To DataGridView1.RowCount - hafizaSatırsayisi
            List.Add(DataGridView1.Rows(plcSatır).Cells(1).Value)
        Next
        For asilSatır = 0 To DataGridView2.RowCount - 1
            Senkron(asilSatır) = List.IndexOf(DataGridView2.Rows(asilSatır).Cells(4).Value)
        Next
        SenkronBlok = False
    End Sub

    ''' <summary>
    ''' Frame check sum: the sum of Byt_(Bas) to Byt_(Bas + Uzunluk - 2), modulo 256, stored in
    ''' Byt_(Bas + Uzunluk - 1). Bcc(4, 28) sums the 27 bytes after the header into Byt_(31).
    ''' </summary>
    Private Sub Bcc(ByVal Bas As Integer, ByVal Uzunluk As Integer)
        Dim Toplam As Integer
        For i As Integer = Bas To Bas + Uzunluk - 2
            Toplam += Byt_(i)
        Next
        Byt_(Bas + Uzunluk - 1) = Toplam Mod 256
    End Sub

    ''' <summary>
    ''' Takes into Sira's frame the rows after it that read the same station, group and area from
    ''' its address on, up to 64 bytes in all. Cell 15 gets the byte count (two per timer or counter
    ''' number); the rows taken in get no frame of their own. Returns how many rows were taken in.
    ''' </summary>
    Private Function DataBoyHesapla(ByVal Sira As Integer) As Integer
        Dim Satir As DataGridViewRow = DataGridView2.Rows(Sira)
        Dim Carpan As Integer = 1
        If Satir.Cells(10).Value = 30 Or Satir.Cells(10).Value = 31 Then Carpan = 2
        Dim Ilk As Integer = Satir.Cells(11).Value
        Dim Son As Integer = Ilk + Boy(Sira)
        Dim Adet, Sonraki As Integer
        For j As Integer = Sira + 1 To DataGridView2.RowCount - 1
            Dim Diger As DataGridViewRow = DataGridView2.Rows(j)
            If Diger.Cells(0).Value <> Satir.Cells(0).Value Or Diger.Cells(1).Value <> Satir.Cells(1).Value Then Exit For
            If Diger.Cells(10).Value <> Satir.Cells(10).Value Or Diger.Cells(11).Value < Ilk Then Exit For
            Sonraki = Math.Max(Son, Diger.Cells(11).Value + Boy(j))
            If (Sonraki - Ilk) * Carpan > 64 Then Exit For
            Son = Sonraki
            Adet += 1
        Next
        Satir.Cells(15).Value = (Son - Ilk) * Carpan
        Return Adet
    End Function

    ' Bytes a row spans from its offset: one for a bit or a timer/counter number, else cell 8.
    Private Function Boy(ByVal Sira As Integer) As Integer
        Dim Alan As Integer = DataGridView2.Rows(Sira).Cells(10).Value
        If Alan = 30 Or Alan = 31 Or DataGridView2.Rows(Sira).Cells(8).Value = 0 Then Return 1
        Return DataGridView2.Rows(Sira).Cells(8).Value
    End Function

    Private Sub Poke_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Poke.Tick
        On Error Resume Next
        ' Without a licence the link closes after 60000 ticks.
        If TimeOutCnt <> -1 Then
            QueryCnt = QueryCnt + 1
            If QueryCnt > 60000 Then
                ConOff()
                Exit Sub
            End If
        End If
        If PollSyc_ < 10100 Then PollSyc_ = PollSyc_ + 10

        If Step_ = 0 Then
            If PollSyc_ < PollTime Then Exit Sub
            ' A queued write goes before the next read.
            YazGitti = YazVar(YazSıra)
            If YazGitti Then
                YazValue()
            Else
                SerialPort1.Write(CStr(DataGridView2.Rows(RowNo_).Cells(14).Value))
            End If
            BytCnt_ = 0
            TimeOutSyc = 0
            PollSyc_ = 0
            Step_ = 1
            Exit Sub
        End If

        ' Mono's ReadExisting waits for a byte when none has come, so it is only called when there are some.
        If SerialPort1.BytesToRead = 0 Then Exit Sub
        Dim Gelen As String = SerialPort1.ReadExisting
        TimeOutSyc = 0
        For i As Integer = 1 To Gelen.Length
            If BytCnt_ <= 200 Then Byt_(BytCnt_) = Asc(Mid(Gelen, i, 1))
            BytCnt_ += 1
        Next

        Dim Istasyon As Byte = DataGridView2.Rows(IslenenSatir).Cells(9).Value
        If Step_ = 1 Then
            ' The station takes the request with E5; the PC then polls: 10 DA SA 5C FCS 16.
            If Byt_(0) <> &HE5 Then GoTo Yanlis
            Dim Sor() As Byte = {&H10, Istasyon, PcAdress, &H5C, (CInt(Istasyon) + PcAdress + &H5C) Mod 256, &H16}
            BytCnt_ = 0
            Step_ = 2
            SerialPort1.Write(Sor, 0, 6)
            Exit Sub
        End If

        ' Answer: 68 LE LE 68, LE bytes from DA on, FCS, 16.
        If Byt_(0) <> &H68 Then GoTo Yanlis
        If BytCnt_ < 6 OrElse BytCnt_ < Byt_(1) + 6 Then Exit Sub
        Dim Toplam As Integer
        For i As Integer = 4 To Byt_(1) + 3
            Toplam += Byt_(i)
        Next
        ' Byte 21 is the return code of the item, FF when it was read or written.
        If Byt_(1) <> Byt_(2) Or Byt_(3) <> &H68 Or Toplam Mod 256 <> Byt_(Byt_(1) + 4) Or Byt_(Byt_(1) + 5) <> &H16 Or Byt_(21) <> &HFF Then GoTo Yanlis
        Step_ = 0
        For i As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
            If TreeView1.Nodes(0).Nodes(i).Text = DataGridView2.Rows(IslenenSatir).Cells(0).Value Then TreeView1.Nodes(0).Nodes(i).BackColor = Color.White
        Next
        If GoodCount.Text < 200000 Then
            GoodCount.Text = Val(GoodCount.Text) + 1
        Else
            ClearCounter()
        End If
        If YazGitti Then
            YazBitti()
        Else
            ReadValue()
        End If
        Exit Sub
Yanlis:
        ' A wrong answer: the read or write is given up and the next frame goes out after the
        ' poll time.
        If YazGitti Then
            RaiseEvent SetErr_(Me, YazRowNo(YazSıra))
            YazBitti()
        Else
            RaiseEvent ReadErr_(Me, RowNo_)
            SonrakiBlok()
        End If
        Hata()
    End Sub

    ' The row whose frame is on the line: the queued write, or the first row of the read block.
    Private Function IslenenSatir() As Integer
        If YazGitti Then Return YazRowNo(YazSıra)
        Return RowNo_
    End Function

    Private Sub TimeOut_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimeOut.Tick
        ' A frame is timed out on the second tick without a byte; nothing is awaited in Step_ 0.
        If Step_ = 0 Then Exit Sub
        If TimeOutSyc = 0 Then TimeOutSyc = 1 : Exit Sub
        Dim Istasyon() As String = Split(DataGridView2.Rows(IslenenSatir).Cells(0).Value, "'")
        For i As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
            If TreeView1.Nodes(0).Nodes(i).Text = DataGridView2.Rows(IslenenSatir).Cells(0).Value Then TreeView1.Nodes(0).Nodes(i).BackColor = Color.Salmon
        Next
        If YazGitti Then
            RaiseEvent SetErr_(Me, YazRowNo(YazSıra))
            YazBitti()
        Else
            RaiseEvent TimeOut_(Me, Istasyon(0))
            SonrakiBlok()
        End If
        Hata()
    End Sub

    Private Sub Hata()
        ConFault = True
        If BadCount.Text < 2000000000 Then
            BadCount.Text = Val(BadCount.Text) + 1
        Else
            BadCount.Text = 0
        End If
        Step_ = 0
        BytCnt_ = 0
        TimeOutSyc = 0
        PollSyc_ = 0
    End Sub

    ' Moves RowNo_ past the current read block and on to the next due group.
    Private Sub SonrakiBlok()
        For RowNo_ = RowNo_ + 1 To DataGridView2.RowCount - 1
            If DataGridView2.Rows(RowNo_).Cells(14).Value <> "" Then Exit For
        Next
        GroupCyc()
    End Sub

    ' Frees the write slot just sent and moves on to the next queued write, or back to slot 0.
    Private Sub YazBitti()
        YazVar(YazSıra) = False
        YazRowNo(YazSıra) = -1
        If YazSıra + 1 < YazVar.Length AndAlso YazVar(YazSıra + 1) Then YazSıra = YazSıra + 1 Else YazSıra = 0
        Step_ = 0
    End Sub

    ''' <summary>
    ''' Puts the answer's data (from byte 25 on) into the rows of the block that starts at RowNo_.
    ''' Values are high byte first; a timer takes 5 bytes and a counter 3, its value in the last two.
    ''' </summary>
    Private Sub ReadValue()
        Dim Ilk As Integer = RowNo_
        Dim Alan As Integer = DataGridView2.Rows(Ilk).Cells(10).Value
        Dim IlkAdr As Integer = DataGridView2.Rows(Ilk).Cells(11).Value
        Dim Yer, rowx As Integer
        Dim Deger As String
        Dim b(3) As Byte
        If Connection_ = False Then
            RaiseEvent Connected_(Me, True)
            Connection_ = True
        End If
        QueryBytCount.Text = DataGridView2.Rows(Ilk).Cells(15).Value
        ConFault = False
        Do
            If Alan = 31 Then
                Yer = 25 + (DataGridView2.Rows(RowNo_).Cells(11).Value - IlkAdr) * 5 + 3
            ElseIf Alan = 30 Then
                Yer = 25 + (DataGridView2.Rows(RowNo_).Cells(11).Value - IlkAdr) * 3 + 1
            Else
                Yer = 25 + DataGridView2.Rows(RowNo_).Cells(11).Value - IlkAdr
            End If
            b(0) = Byt_(Yer + 1) : b(1) = Byt_(Yer)
            Select Case DataGridView2.Rows(RowNo_).Cells(5).Value
                Case "Boolean"
                    Deger = CStr(((Byt_(Yer) >> CInt(DataGridView2.Rows(RowNo_).Cells(12).Value)) And 1) = 1)
                Case "Usigned int8"
                    Deger = CStr(Byt_(Yer))
                Case "Signed int8"
                    Deger = CStr(IIf(Byt_(Yer) > 127, Byt_(Yer) - 256, Byt_(Yer)))
                Case "Usigned int16"
                    Deger = CStr(BitConverter.ToUInt16(b, 0))
                Case "Signed int16"
                    Deger = CStr(BitConverter.ToInt16(b, 0))
                Case "Bcd"
                    Deger = Hex(BitConverter.ToUInt16(b, 0))
                Case Else
                    b(0) = Byt_(Yer + 3) : b(1) = Byt_(Yer + 2) : b(2) = Byt_(Yer + 1) : b(3) = Byt_(Yer)
                    If DataGridView2.Rows(RowNo_).Cells(5).Value = "Signed int32" Then
                        Deger = CStr(BitConverter.ToInt32(b, 0))
                    ElseIf DataGridView2.Rows(RowNo_).Cells(5).Value = "Floatpoint" Then
                        Deger = CStr(BitConverter.ToSingle(b, 0))
                    Else
                        Deger = CStr(BitConverter.ToUInt32(b, 0))
                    End If
            End Select
            DataGridView2.Rows(RowNo_).HeaderCell.Value = QueryNo.ToString
            LastGoodValueTime(RowNo_) = Now
            ' As in the other drivers, a row with a write still queued keeps its value.
            If DataGridView2.Rows(RowNo_).Cells(6).Value <> Deger Or ReadValueBlok(RowNo_) Then
                rowx = Array.IndexOf(YazRowNo, RowNo_)
                If rowx = -1 OrElse YazVar(rowx) = False Then
                    If rowx > -1 Then YazRowNo(rowx) = -1
                    DataGridView2.Rows(RowNo_).Cells(6).Value = Deger
                    RaiseEvent ReadValue_(Me, RowNo_, Deger)
                    ReadValueBlok(RowNo_) = False
                End If
            End If
            If Not SenkronBlok Then
                If Senkron(RowNo_) > -1 Then
                    DataGridView1.Rows(Senkron(RowNo_)).Cells(3).Value = DataGridView2.Rows(RowNo_).Cells(6).Value
                    DataGridView1.Rows(Senkron(RowNo_)).HeaderCell.Value = QueryNo.ToString
                    If DataGridView1.Rows(Senkron(RowNo_)).DefaultCellStyle.BackColor = Color.Salmon Then DataGridView1.Rows(Senkron(RowNo_)).DefaultCellStyle.BackColor = Color.White
                End If
            End If
            RowNo_ = RowNo_ + 1
        Loop While RowNo_ < DataGridView2.RowCount AndAlso DataGridView2.Rows(RowNo_).Cells(14).Value = ""
        GroupCyc()
        QueryNo = QueryNo + 1
    End Sub

    ''' <summary>
    ''' Builds the write frame for the row in the current queue slot into Byt_ and sends it: the
    ''' read frame's item with function 05, followed by the data (bit, bytes high first, or for a
    ''' timer/counter the 5/3 bytes that a read returns).
    ''' </summary>
    Private Sub YazValue()
        Dim Satir As DataGridViewRow = DataGridView2.Rows(YazRowNo(YazSıra))
        Dim Alan As Integer = Satir.Cells(10).Value
        Dim Deger As String = Satir.Cells(7).Value
        Dim Veri() As Byte
        Dim Ts As Byte = 2
        Dim Adet As Integer
        Dim Adres As Integer = Satir.Cells(11).Value * 8
        Select Case Satir.Cells(5).Value
            Case "Boolean"
                Ts = 1
                Adres += CInt(Satir.Cells(12).Value)
                Veri = New Byte() {IIf(Deger = "1" Or Deger = "True", 1, 0)}
            Case "Usigned int8", "Signed int8"
                Veri = New Byte() {CInt(Deger) And &HFF}
            Case "Usigned int16", "Signed int16", "Bcd"
                If Satir.Cells(5).Value = "Bcd" Then Deger = Val("&H" & Deger)
                Veri = BitConverter.GetBytes(CInt(Deger))
                Veri = New Byte() {Veri(1), Veri(0)}
            Case Else
                If Satir.Cells(5).Value = "Floatpoint" Then
                    Veri = BitConverter.GetBytes(CSng(Deger))
                Else
                    Veri = BitConverter.GetBytes(CLng(Deger))
                End If
                Veri = New Byte() {Veri(3), Veri(2), Veri(1), Veri(0)}
        End Select
        Adet = Veri.Length
        If Alan = 6 Or Alan = 7 Then Ts = 4 : Adet = 1
        If Alan = 30 Or Alan = 31 Then
            Ts = Alan
            Adet = 1
            Adres = Satir.Cells(11).Value
            If Alan = 31 Then Veri = New Byte() {0, 0, 0, Veri(0), Veri(1)} Else Veri = New Byte() {0, Veri(0), Veri(1)}
        End If
        Dim n As Integer = Veri.Length
        Dim Baslik() As Byte = {&H68, 31 + n, 31 + n, &H68, Satir.Cells(9).Value, PcAdress, &H7C, &H32, 1, 0, 0, 0, 0, 0, &HE, 0, 4 + n,
                                5, 1, &H12, &HA, &H10, Ts, 0, Adet, 0, IIf(Alan = 132, 1, 0), Alan, (Adres >> 16) And &HFF, (Adres >> 8) And &HFF, Adres And &HFF,
                                0, IIf(Alan = 30 Or Alan = 31, 9, IIf(Ts = 1, 3, 4)), 0, IIf(Alan = 30 Or Alan = 31 Or Ts = 1, n, n * 8)}
        Baslik.CopyTo(Byt_, 0)
        Veri.CopyTo(Byt_, 35)
        Bcc(4, 32 + n)
        Byt_(36 + n) = &H16
        SerialPort1.Write(Byt_, 0, 37 + n)
    End Sub

End Class
