Imports System.Net.Sockets
''' <summary>
''' Runs a Modbus TCP slave over a shared tag table, serving read and write requests against it. The
''' constructor must run on the UI thread: it captures the tag form, the UI synchronization context,
''' and a snapshot of the client address filter. ProcessThread blocks on AcceptTcpClient and hands
''' each client to a ModbusProcessClass, whose constructor serves that client synchronously. Before
''' serving, each handler arms an asynchronous accept whose callback starts the next handler, so
''' further clients are served on callback threads. Register writes are not applied here: they are
''' queued in Tag_Creator's set tables, and the UI thread's ModbusSlaveTimer is enabled through the
''' captured context.
''' </summary>
Public Class ModbusTcpSession
    ''' <summary>
    ''' Shared so that ProcessThread, which runs on an instance, and any later session use the one
    ''' listener passed to the most recent constructor.
    ''' </summary>
    Public Shared tcpListener As TcpListener
    ''' <summary>
    ''' The client most recently accepted by ProcessThread, kept here so that the Catch block in
    ''' that loop can close it after a failed hand-off.
    ''' </summary>
    Public Shared clientSocket As New TcpClient()
    ''' <summary>
    ''' The remote IPv4/IPv6 address strings allowed to connect, compared by exact string match
    ''' against RemoteEndPoint.Address.ToString. It is refilled only when the filter is on, and left
    ''' unchanged when the checkbox is ticked.
    ''' </summary>
    Public Shared EnableIpAdres As String() = {}
    ' The UI thread's Tag_Creator and its context: the sessions run on worker threads, where the
    ' default instance would be another form whose ModbusSlaveTimer never ticks.
    Public Shared TagForm As Tag_Creator
    Public Shared UiContext As System.Threading.SynchronizationContext
    Public Sub New(ByVal tcpListener As TcpListener)
        ModbusTcpSession.tcpListener = tcpListener
        TagForm = Tag_Creator
        ' SynchronizationContext.Current is the UI context only when this runs on the UI thread.
        ' AddNewValue posts through this value, so building the session on a worker thread would
        ' leave nothing usable to post to.
        UiContext = System.Threading.SynchronizationContext.Current
        ' The checkbox state is copied into a plain field so that request handlers on worker
        ' threads can read it without touching the control.
        ControlPanel.CheckBox20_Checked = ControlPanel.CheckBox20.Checked
        If Not ControlPanel.CheckBox20.Checked Then
            ' ReDim sizes the array to exactly the combo box item count, with upper bound Count -
            ' 1. An empty list therefore gives an empty array, and every client is then refused by
            ' ProcessRequest.
            ReDim EnableIpAdres(ControlPanel.ModbusIpComboBox.Items.Count - 1)
            For i As Integer = 0 To ControlPanel.ModbusIpComboBox.Items.Count - 1
                EnableIpAdres(i) = ControlPanel.ModbusIpComboBox.Items.Item(i).ToString
            Next
        End If
    End Sub

    ''' <summary>
    ''' The main accept loop, meant to run on its own thread. Each iteration blocks until a client
    ''' connects, then stays inside ModbusProcessClass's constructor until that client's session
    ''' ends.
    ''' </summary>
    Public Sub ProcessThread()
        While True
            Try
                ' The disable flag is checked only before blocking, so a thread already waiting in
                ' AcceptTcpClient stays there until a connection arrives or the accept throws.
                If ControlPanel.ModbusDisableden Then Exit Sub
                clientSocket = tcpListener.AcceptTcpClient()
                ' The constructor does all the work, including the whole request loop. The object
                ' is not kept, and control returns here only after that connection closes.
                Dim requestHandler As New ModbusProcessClass(clientSocket, tcpListener)
            Catch ex As Exception
                Try
                    ' The flag is checked again on failure, so an accept that throws because the
                    ' server is being shut down ends the thread instead of looping.
                    If ControlPanel.ModbusDisableden Then Exit Sub
                    ' Any other failure closes the last client if it is still connected, and the
                    ' loop goes back to accepting.
                    If clientSocket.Connected = True Then clientSocket.Close()
                Catch e As Exception
                End Try
            End Try
        End While
    End Sub

End Class
''' <summary>
''' Serves one Modbus TCP connection per ProcessRequest call, answering function codes 1, 2, 3, 4,
''' 5, 6, 15 and 16 from the shared tag table. Tag_Creator.TagTableModbus maps a Modbus reference
''' number to a tag index plus one, where zero means the reference is unmapped. References use
''' offsets 1, 10001, 30001 and 40001 for coils, discrete inputs, input registers and holding
''' registers.
''' </summary>
Public Class ModbusProcessClass
    Public Sub New(ByVal clientSocket As TcpClient, ByVal oListener As TcpListener)
        ' The request is served on the calling thread, so construction returns only when the
        ' connection ends.
        ProcessRequest(clientSocket, oListener)
    End Sub
    ''' <summary>
    ''' Callback for the asynchronous accept armed in ProcessRequest. It runs on a thread-pool
    ''' thread and serves the new client there, which in turn arms the next accept.
    ''' </summary>
    Public Sub ProcessRequestSocket(ByVal oAr As IAsyncResult)
        ' Errors such as the listener being stopped are passed over line by line. A failed
        ' EndAcceptTcpClient then makes ProcessRequest fail immediately and jump to its own close.
        On Error Resume Next
        If ControlPanel.ModbusDisableden Then Exit Sub
        Dim oListener As TcpListener = CType(oAr.AsyncState, TcpListener)
        Dim clientSocket As New TcpClient()
        clientSocket = oListener.EndAcceptTcpClient(oAr)
        ProcessRequest(clientSocket, oListener)
    End Sub
    ''' <summary>
    ''' Reads requests from one client in a loop, dispatches on the function code, and writes each
    ''' response or exception before waiting for the next request. On Error sends any runtime
    ''' failure to line1, which closes the socket.
    ''' </summary>
    Public Sub ProcessRequest(ByVal clientSocket As TcpClient, ByVal oListener As TcpListener)
        On Error GoTo line1
        ' The next accept is armed before this client is served. A second client can therefore
        ' connect while this one is still being handled, without waiting for ProcessThread.
        oListener.BeginAcceptSocket(New AsyncCallback(AddressOf Me.ProcessRequestSocket), oListener)
        ' The buffer is as large as the socket's receive buffer, so a request that has fully
        ' arrived fits in one Read.
        Dim byteMessage(clientSocket.ReceiveBufferSize - 1) As Byte
        Dim remoteEndPoint As System.Net.IPEndPoint = clientSocket.Client.RemoteEndPoint
        If ControlPanel.CheckBox20_Checked = False Then
            If Array.IndexOf(ModbusTcpSession.EnableIpAdres, remoteEndPoint.Address.ToString) = -1 Then
                clientSocket.Client.Disconnect(True)
                GoTo line1
            End If
        End If
        ' The same stream carries every request and response for this connection until line1
        ' closes it.
        Dim clientStream As NetworkStream = clientSocket.GetStream()
        While True
            ' Checked once per request, so an idle connection stays blocked in Read until the
            ' client sends something or disconnects.
            If ControlPanel.ModbusDisableden Then Exit While
            'Blocks until a client sends a message
            Do
                ' Each Read fills the buffer from index 0. The request parsed below is therefore
                ' whatever the last Read left there; the one-millisecond sleep gives the rest of a
                ' split frame a chance to arrive.
                clientStream.Read(byteMessage, 0, byteMessage.Length)
                System.Threading.Thread.Sleep(1)
            Loop While clientStream.DataAvailable = True
            ' Byte 7 of the MBAP frame is the function code; subtracting one makes case 0 function
            ' 1, case 4 function 5, case 14 function 15 and case 15 function 16. Bytes 8-9 hold
            ' the start address and bytes 10-11 the quantity, both big-endian.
            Select Case byteMessage(7) - 1
                Case 0
                    Dim MasterTransmitMessage(300) As Byte
                    ' Copies the transaction id, the protocol id, the high length byte, the unit
                    ' id and the function code. Byte 5, the low length byte, is set once the reply
                    ' size is known.
                    MasterTransmitMessage(0) = byteMessage(0) : MasterTransmitMessage(1) = byteMessage(1) : MasterTransmitMessage(2) = byteMessage(2) : MasterTransmitMessage(3) = byteMessage(3) : MasterTransmitMessage(4) = byteMessage(4) : MasterTransmitMessage(6) = byteMessage(6) : MasterTransmitMessage(7) = byteMessage(7)
                    Dim Start_Adr, Ardet As UShort
                    Dim k0 As Byte = 0
                    ' Coil references are the wire address plus 1. For example, address bytes 00
                    ' 04 with quantity bytes 00 0A give Start_Adr 5 and Ardet 10, covering
                    ' references 5 to 14.
                    Start_Adr = ((byteMessage(8) * 256 + byteMessage(9)) + 1) : Ardet = (byteMessage(10) * 256 + byteMessage(11))
                    Dim Output_Bin(7) As Byte
                    Dim pCount As UShort = 0
                    For i = Start_Adr To (Start_Adr + Ardet) - 1
                        ' An unmapped reference anywhere in the range aborts the whole read. Bytes
                        ' already packed are discarded, and only the exception frame is sent.
                        If Tag_Creator.TagTableModbus(i) > 0 Then
                            If Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(i) - 1) > 0 Then Output_Bin(pCount) = 1
                        Else
                            ' Exception reply: function code plus 0x80, exception code 2 in byte
                            ' 8, length 3 (unit id, function, code), and 9 bytes written in all.
                            ' line2 then waits for the next request.
                            MasterTransmitMessage(7) = MasterTransmitMessage(7) + &H80 : MasterTransmitMessage(8) = 2 : MasterTransmitMessage(5) = 3 : clientStream.Write(MasterTransmitMessage, 0, 9) : GoTo line2
                        End If
                        pCount = pCount + 1
                        If pCount >= 8 Then
                            ' Output_Bin(0) is the least significant bit, so the first coil of
                            ' each group of eight lands in bit 0. Each packed byte goes after the
                            ' header at index 9 plus k0, and ReDim clears the bits for the next
                            ' group.
                            MasterTransmitMessage(k0 + 9) = (Output_Bin(7) * 128) + (Output_Bin(6) * 64) + (Output_Bin(5) * 32) + (Output_Bin(4) * 16) + (Output_Bin(3) * 8) + (Output_Bin(2) * 4) + (Output_Bin(1) * 2) + Output_Bin(0) : k0 = k0 + 1 : pCount = 0 : ReDim Output_Bin(7)
                        End If
                    Next
                    ' Flushes a partial last group. With 10 coils, the first byte holds coils 1-8
                    ' and a second byte holds coils 9-10 in bits 0-1, so k0 ends at 2.
                    If pCount > 0 Then MasterTransmitMessage(k0 + 9) = (Output_Bin(7) * 128) + (Output_Bin(6) * 64) + (Output_Bin(5) * 32) + (Output_Bin(4) * 16) + (Output_Bin(3) * 8) + (Output_Bin(2) * 4) + (Output_Bin(1) * 2) + Output_Bin(0) : k0 = k0 + 1
                    ' The length counts the unit id, function code, byte count and data, which is
                    ' k0 + 3. With 10 coils that is 5, and the write at the next line sends 2 + 9
                    ' = 11 bytes.
                    MasterTransmitMessage(5) = k0 + 3
                    MasterTransmitMessage(8) = k0 : clientStream.Write(MasterTransmitMessage, 0, (MasterTransmitMessage(8) + 9))
                Case 1
                    Dim MasterTransmitMessage(300) As Byte
                    MasterTransmitMessage(0) = byteMessage(0) : MasterTransmitMessage(1) = byteMessage(1) : MasterTransmitMessage(2) = byteMessage(2) : MasterTransmitMessage(3) = byteMessage(3) : MasterTransmitMessage(4) = byteMessage(4) : MasterTransmitMessage(6) = byteMessage(6) : MasterTransmitMessage(7) = byteMessage(7)
                    Dim Start_Adr, Ardet As UShort
                    Dim k0 As Byte
                    ' Same packing as case 0, but discrete inputs are looked up at the wire
                    ' address plus 10001.
                    Start_Adr = ((byteMessage(8) * 256 + byteMessage(9)) + 10001) : Ardet = (byteMessage(10) * 256 + byteMessage(11))
                    Dim Output_Bin(7) As Byte
                    Dim pCount As UShort = 0
                    k0 = 0
                    For i = Start_Adr To (Start_Adr + Ardet) - 1
                        If Tag_Creator.TagTableModbus(i) > 0 Then
                            If Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(i) - 1) > 0 Then Output_Bin(pCount) = 1
                        Else
                            ' Same exception reply as in case 0, with exception code 2.
                            MasterTransmitMessage(7) = MasterTransmitMessage(7) + &H80 : MasterTransmitMessage(8) = 2 : MasterTransmitMessage(5) = 3 : clientStream.Write(MasterTransmitMessage, 0, 9) : GoTo line2
                        End If
                        pCount = pCount + 1
                        If pCount >= 8 Then
                            MasterTransmitMessage(k0 + 9) = (Output_Bin(7) * 128) + (Output_Bin(6) * 64) + (Output_Bin(5) * 32) + (Output_Bin(4) * 16) + (Output_Bin(3) * 8) + (Output_Bin(2) * 4) + (Output_Bin(1) * 2) + Output_Bin(0) : k0 = k0 + 1 : pCount = 0 : ReDim Output_Bin(7)
                        End If
                    Next
                    If pCount > 0 Then MasterTransmitMessage(k0 + 9) = (Output_Bin(7) * 128) + (Output_Bin(6) * 64) + (Output_Bin(5) * 32) + (Output_Bin(4) * 16) + (Output_Bin(3) * 8) + (Output_Bin(2) * 4) + (Output_Bin(1) * 2) + Output_Bin(0) : k0 = k0 + 1
                    MasterTransmitMessage(5) = k0 + 3
                    MasterTransmitMessage(8) = k0 : clientStream.Write(MasterTransmitMessage, 0, (MasterTransmitMessage(8) + 9))
                Case 2
                    Dim MasterTransmitMessage(300) As Byte
                    ' The byte count is taken from the low quantity byte only, times two. Quantity
                    ' 3 gives 6 data bytes, and the reply written at the end is 6 + 9 = 15 bytes.
                    MasterTransmitMessage(0) = byteMessage(0) : MasterTransmitMessage(1) = byteMessage(1) : MasterTransmitMessage(2) = byteMessage(2) : MasterTransmitMessage(3) = byteMessage(3) : MasterTransmitMessage(4) = byteMessage(4) : MasterTransmitMessage(6) = byteMessage(6) : MasterTransmitMessage(7) = byteMessage(7) : MasterTransmitMessage(8) = byteMessage(11) * 2
                    Dim Start_Adr, Ardet As UShort
                    Dim k0 As Integer
                    ' Holding registers are the wire address plus 40001. The length byte is two
                    ' bytes per register plus 3, matching the byte count above.
                    Start_Adr = ((byteMessage(8) * 256 + byteMessage(9)) + 40001) : Ardet = (byteMessage(10) * 256 + byteMessage(11)) : MasterTransmitMessage(5) = (Ardet * 2) + 3
                    Dim Value16() As Byte
                    Dim Value32() As Byte
                    Dim ValueFloat() As Byte
                    Dim ValueUInt16 As UInt16
                    Dim ValueInt16 As Int16
                    Dim ValueUInt32 As UInt32
                    Dim ValueInt32 As Int32
                    Dim ValueFloat32 As Single
                    ' k0 indexes the response buffer directly; register data starts right after
                    ' the 9-byte header and byte count.
                    k0 = 9
                    For i = Start_Adr To (Start_Adr + Ardet) - 1
                        If Tag_Creator.TagTableModbus(i) > 0 Then
                            Select Case Tag_Creator.TagTableModbusType(i)
                                ' The type string decides how many registers a tag takes and its
                                ' byte order. The comparison is exact, so the spelling must match
                                ' the tag table as it stands.
                                Case "Usigned int16"
                                    ValueUInt16 = Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(i) - 1)
                                    Value16 = BitConverter.GetBytes(ValueUInt16)
                                    ' On a little-endian host BitConverter puts the low byte
                                    ' first, so writing index 1 then index 0 sends the value
                                    ' big-endian, as Modbus expects.
                                    MasterTransmitMessage(k0) = Value16(1) : k0 += 1
                                    MasterTransmitMessage(k0) = Value16(0) : k0 += 1
                                Case "Signed int16"
                                    ValueInt16 = Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(i) - 1)
                                    Value16 = BitConverter.GetBytes(ValueInt16)
                                    MasterTransmitMessage(k0) = Value16(1) : k0 += 1
                                    MasterTransmitMessage(k0) = Value16(0) : k0 += 1
                                Case "Usigned int32"
                                    ValueUInt32 = Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(i) - 1)
                                    Value32 = BitConverter.GetBytes(ValueUInt32)
                                    ' A 32-bit value is sent high word first as four big-endian
                                    ' bytes. For example, the UInt32 0x00010002 is sent as 00 01
                                    ' 00 02.
                                    MasterTransmitMessage(k0) = Value32(3) : k0 += 1
                                    MasterTransmitMessage(k0) = Value32(2) : k0 += 1
                                    MasterTransmitMessage(k0) = Value32(1) : k0 += 1
                                    MasterTransmitMessage(k0) = Value32(0) : k0 += 1
                                    ' The extra increment makes the For loop skip the second
                                    ' register of the pair, so one tag fills two registers. A
                                    ' range starting on the second half of a pair still sends the
                                    ' whole value from that point.
                                    i += 1
                                Case "Signed int32"
                                    ValueInt32 = Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(i) - 1)
                                    Value32 = BitConverter.GetBytes(ValueInt32)
                                    MasterTransmitMessage(k0) = Value32(3) : k0 += 1
                                    MasterTransmitMessage(k0) = Value32(2) : k0 += 1
                                    MasterTransmitMessage(k0) = Value32(1) : k0 += 1
                                    MasterTransmitMessage(k0) = Value32(0) : k0 += 1
                                    i += 1
                                Case "Floatpoint"
                                    ValueFloat32 = Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(i) - 1)
                                    ValueFloat = BitConverter.GetBytes(ValueFloat32)
                                    MasterTransmitMessage(k0) = ValueFloat(3) : k0 += 1
                                    MasterTransmitMessage(k0) = ValueFloat(2) : k0 += 1
                                    MasterTransmitMessage(k0) = ValueFloat(1) : k0 += 1
                                    MasterTransmitMessage(k0) = ValueFloat(0) : k0 += 1
                                    i += 1
                                ' A mapped register whose type matches none of the strings adds no
                                ' bytes, and k0 does not advance.
                                Case Else

                            End Select
                        Else
                            ' Same exception reply as in case 0, with exception code 2.
                            MasterTransmitMessage(7) = MasterTransmitMessage(7) + &H80 : MasterTransmitMessage(8) = 2 : MasterTransmitMessage(5) = 3 : clientStream.Write(MasterTransmitMessage, 0, 9) : GoTo line2
                        End If
                    Next
                    ' The reply length comes from byte 8, the byte count set before the loop, not
                    ' from how far k0 advanced.
                    clientStream.Write(MasterTransmitMessage, 0, (MasterTransmitMessage(8) + 9))
                Case 3
                    Dim MasterTransmitMessage(300) As Byte
                    MasterTransmitMessage(0) = byteMessage(0) : MasterTransmitMessage(1) = byteMessage(1) : MasterTransmitMessage(2) = byteMessage(2) : MasterTransmitMessage(3) = byteMessage(3) : MasterTransmitMessage(4) = byteMessage(4) : MasterTransmitMessage(6) = byteMessage(6) : MasterTransmitMessage(7) = byteMessage(7) : MasterTransmitMessage(8) = byteMessage(11) * 2
                    Dim Start_Adr, Ardet As UShort
                    Dim k0 As Integer
                    ' Input registers are the wire address plus 30001; the encoding is the same as
                    ' for holding registers in case 2.
                    Start_Adr = ((byteMessage(8) * 256 + byteMessage(9)) + 30001) : Ardet = (byteMessage(10) * 256 + byteMessage(11)) : MasterTransmitMessage(5) = (Ardet * 2) + 3
                    Dim Value16() As Byte
                    Dim Value32() As Byte
                    Dim ValueFloat() As Byte
                    Dim ValueUInt16 As UInt16
                    Dim ValueInt16 As Int16
                    Dim ValueUInt32 As UInt32
                    Dim ValueInt32 As Int32
                    Dim ValueFloat32 As Single
                    k0 = 9
                    For i = Start_Adr To (Start_Adr + Ardet) - 1
                        If Tag_Creator.TagTableModbus(i) > 0 Then
                            Select Case Tag_Creator.TagTableModbusType(i)
                                Case "Usigned int16"
                                    ValueUInt16 = Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(i) - 1)
                                    Value16 = BitConverter.GetBytes(ValueUInt16)
                                    MasterTransmitMessage(k0) = Value16(1) : k0 += 1
                                    MasterTransmitMessage(k0) = Value16(0) : k0 += 1
                                Case "Signed int16"
                                    ValueInt16 = Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(i) - 1)
                                    Value16 = BitConverter.GetBytes(ValueInt16)
                                    MasterTransmitMessage(k0) = Value16(1) : k0 += 1
                                    MasterTransmitMessage(k0) = Value16(0) : k0 += 1
                                Case "Usigned int32"
                                    ValueUInt32 = Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(i) - 1)
                                    Value32 = BitConverter.GetBytes(ValueUInt32)
                                    MasterTransmitMessage(k0) = Value32(3) : k0 += 1
                                    MasterTransmitMessage(k0) = Value32(2) : k0 += 1
                                    MasterTransmitMessage(k0) = Value32(1) : k0 += 1
                                    MasterTransmitMessage(k0) = Value32(0) : k0 += 1
                                    i += 1
                                Case "Signed int32"
                                    ValueInt32 = Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(i) - 1)
                                    Value32 = BitConverter.GetBytes(ValueInt32)
                                    MasterTransmitMessage(k0) = Value32(3) : k0 += 1
                                    MasterTransmitMessage(k0) = Value32(2) : k0 += 1
                                    MasterTransmitMessage(k0) = Value32(1) : k0 += 1
                                    MasterTransmitMessage(k0) = Value32(0) : k0 += 1
                                    i += 1
                                Case "Floatpoint"
                                    ValueFloat32 = Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(i) - 1)
                                    ValueFloat = BitConverter.GetBytes(ValueFloat32)
                                    MasterTransmitMessage(k0) = ValueFloat(3) : k0 += 1
                                    MasterTransmitMessage(k0) = ValueFloat(2) : k0 += 1
                                    MasterTransmitMessage(k0) = ValueFloat(1) : k0 += 1
                                    MasterTransmitMessage(k0) = ValueFloat(0) : k0 += 1
                                    i += 1
                                Case Else

                            End Select
                        Else
                            ' Same exception reply as in case 0, with exception code 2.
                            MasterTransmitMessage(7) = MasterTransmitMessage(7) + &H80 : MasterTransmitMessage(8) = 2 : MasterTransmitMessage(5) = 3 : clientStream.Write(MasterTransmitMessage, 0, 9) : GoTo line2
                        End If
                    Next
                    clientStream.Write(MasterTransmitMessage, 0, (MasterTransmitMessage(8) + 9))
                Case 4
                    Dim DataAdr As UShort
                    ' Write single coil: the coil reference is the wire address plus 1.
                    DataAdr = ((byteMessage(8) * 256 + byteMessage(9)) + 1)
                    If Tag_Creator.TagTableModbus(DataAdr) > 0 Then
                        Dim ver As UShort
                        ver = byteMessage(10) * 256 + byteMessage(11)
                        ' Only 0x0000 turns the coil off; any other value, not just 0xFF00, turns
                        ' it on.
                        If ver = &H0 Then
                            AddNewValue(DataAdr, 0)
                        Else
                            AddNewValue(DataAdr, 1)
                        End If
                    Else
                        ' The exception is built in the request buffer itself: function code plus
                        ' 0x80, exception code 1, length 3, and 9 bytes written.
                        byteMessage(7) = byteMessage(7) + &H80 : byteMessage(8) = 1 : byteMessage(5) = 3
                        clientStream.Write(byteMessage, 0, 9)
                        GoTo line2
                    End If
                    ' Success echoes the first 12 bytes of the request: the header, the address
                    ' and the value.
                    clientStream.Write(byteMessage, 0, 12)
                Case 5
                    Dim DataAdr As UShort
                    ' Write single register: the holding-register reference is the wire address
                    ' plus 40001.
                    DataAdr = ((byteMessage(8) * 256 + byteMessage(9)) + 40001)
                    If Tag_Creator.TagTableModbus(DataAdr) > 0 Then
                        Dim ValueByte() As Byte = New Byte(1) {}
                        ' Reversing the two wire bytes lets BitConverter, reading little-endian,
                        ' return high * 256 + low. For example, 12 34 gives 0x1234.
                        ValueByte(1) = byteMessage(10) : ValueByte(0) = byteMessage(11)
                        Select Case Tag_Creator.TagTableModbusType(DataAdr)
                            Case "Usigned int16"
                                AddNewValue(DataAdr, BitConverter.ToUInt16(ValueByte, 0))
                            Case "Signed int16"
                                AddNewValue(DataAdr, BitConverter.ToInt16(ValueByte, 0))
                            ' Writing one register of a 32-bit tag replaces only that half. The
                            ' rest of the value is rebuilt from the tag's current value.
                            Case "Usigned int32"
                                Dim ValueUInt32 As UInt32
                                ValueUInt32 = Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(DataAdr) - 1)
                                Dim ValueByte32() As Byte = BitConverter.GetBytes(ValueUInt32)
                                ' If the previous reference maps to the same tag, this register is
                                ' the second, low word, so bytes 0-1 are replaced. Otherwise the
                                ' high word is replaced: with a current value of 0x00010002,
                                ' writing 0xABCD here gives 0xABCD0002.
                                If Tag_Creator.TagTableModbus(DataAdr) = Tag_Creator.TagTableModbus(DataAdr - 1) Then
                                    ValueByte32(1) = ValueByte(1) : ValueByte32(0) = ValueByte(0)
                                Else
                                    ValueByte32(3) = ValueByte(1) : ValueByte32(2) = ValueByte(0)
                                End If
                                AddNewValue(DataAdr, BitConverter.ToUInt32(ValueByte32, 0))
                            Case "Signed int32"
                                Dim ValueInt32 As Int32
                                ValueInt32 = Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(DataAdr) - 1)
                                Dim ValueByte32() As Byte = BitConverter.GetBytes(ValueInt32)
                                If Tag_Creator.TagTableModbus(DataAdr) = Tag_Creator.TagTableModbus(DataAdr - 1) Then
                                    ValueByte32(1) = ValueByte(1) : ValueByte32(0) = ValueByte(0)
                                Else
                                    ValueByte32(3) = ValueByte(1) : ValueByte32(2) = ValueByte(0)
                                End If
                                AddNewValue(DataAdr, BitConverter.ToInt32(ValueByte32, 0))
                            ' The same half-word merge is applied to the float's raw bytes, so
                            ' writing one register changes the float's bit pattern, not its value
                            ' arithmetically.
                            Case "Floatpoint"
                                Dim ValueFloat32 As Single
                                ValueFloat32 = Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(DataAdr) - 1)
                                Dim ValueByte32() As Byte = BitConverter.GetBytes(ValueFloat32)
                                If Tag_Creator.TagTableModbus(DataAdr) = Tag_Creator.TagTableModbus(DataAdr - 1) Then
                                    ValueByte32(1) = ValueByte(1) : ValueByte32(0) = ValueByte(0)
                                Else
                                    ValueByte32(3) = ValueByte(1) : ValueByte32(2) = ValueByte(0)
                                End If
                                AddNewValue(DataAdr, BitConverter.ToSingle(ValueByte32, 0))
                            Case Else

                        End Select
                    Else
                        byteMessage(7) = byteMessage(7) + &H80 : byteMessage(8) = 1 : byteMessage(5) = 3
                        clientStream.Write(byteMessage, 0, 9)
                        GoTo line2
                    End If
                    ' Echoes the request as the success reply, as in case 4.
                    clientStream.Write(byteMessage, 0, 12)
                Case 14
                    Dim Start_Adr, Ardet As UShort : Dim k1, k0 As UShort
                    ' Write multiple coils: the references start at the wire address plus 1. Byte
                    ' 12 is the byte count and the packed coil bits start at byte 13, held in k0,
                    ' with k1 as the bit within that byte.
                    Start_Adr = ((byteMessage(8) * 256 + byteMessage(9)) + 1) : Ardet = (byteMessage(10) * 256 + byteMessage(11))
                    k0 = 13 : k1 = 0
                    Dim BytesArray() As Byte
                    Dim BitArray As Collections.BitArray
                    Dim BitValue As Boolean
                    For i = Start_Adr To (Start_Adr + Ardet) - 1
                        If Tag_Creator.TagTableModbus(i) > 0 Then
                            ' The request byte is widened to a Short so BitArray gets two bytes.
                            ' With k1 below 8, only bits of the request byte itself are read.
                            BytesArray = BitConverter.GetBytes(CShort(byteMessage(k0)))
                            BitArray = New Collections.BitArray(BytesArray)
                            BitValue = BitArray.Item(k1)
                            If BitValue = False Then
                                ' Coils are written one at a time as they are decoded. An unmapped
                                ' coil later in the range still leaves the earlier writes queued
                                ' before the exception is sent.
                                AddNewValue(i, 0)
                            Else
                                AddNewValue(i, 1)
                            End If
                        Else
                            byteMessage(7) = byteMessage(7) + &H80 : byteMessage(8) = 1 : byteMessage(5) = 3 : clientStream.Write(byteMessage, 0, 9) : GoTo line2
                        End If
                        ' After bit 7, the decoder moves to the next data byte. For example, with
                        ' 10 coils and data bytes 05 01, coils 1 and 3 come from 05 and coil 9
                        ' from bit 0 of 01.
                        k1 = k1 + 1 : If k1 >= 8 Then k1 = 0 : k0 = k0 + 1
                    Next
                    ' The success reply is the header plus start address and quantity: length 6
                    ' (unit id, function, four address and quantity bytes), 12 bytes written.
                    byteMessage(5) = 6
                    clientStream.Write(byteMessage, 0, 12)
                Case 15
                    Dim Start_Adr, Ardet As UShort : Dim k0 As UShort
                    ' Write multiple registers: the references start at the wire address plus
                    ' 40001. k0 starts at 13, past the header and byte count, and advances two
                    ' bytes per register.
                    Start_Adr = ((byteMessage(8) * 256 + byteMessage(9)) + 40001) : Ardet = (byteMessage(10) * 256 + byteMessage(11))
                    k0 = 13
                    For i = Start_Adr To (Start_Adr + Ardet) - 1
                        If Tag_Creator.TagTableModbus(i) > 0 Then
                            Dim ValueByte() As Byte = New Byte(1) {}
                            ' Each register's two wire bytes are reversed for BitConverter, as in
                            ' case 5.
                            ValueByte(1) = byteMessage(k0) : ValueByte(0) = byteMessage(k0 + 1)
                            Select Case Tag_Creator.TagTableModbusType(i)
                                Case "Usigned int16"
                                    AddNewValue(i, BitConverter.ToUInt16(ValueByte, 0))
                                Case "Signed int16"
                                    AddNewValue(i, BitConverter.ToInt16(ValueByte, 0))
                                Case "Usigned int32"
                                    ' When the next register in the request maps to the same tag,
                                    ' both halves are present, so the full 32-bit value is built
                                    ' from four wire bytes, high word first.
                                    If i < ((Start_Adr + Ardet) - 1) And (Tag_Creator.TagTableModbus(i) = Tag_Creator.TagTableModbus(i + 1)) Then
                                        Dim ValueByte32(3) As Byte
                                        ValueByte32(3) = byteMessage(k0) : ValueByte32(2) = byteMessage(k0 + 1) : ValueByte32(1) = byteMessage(k0 + 2) : ValueByte32(0) = byteMessage(k0 + 3)
                                        AddNewValue(i, BitConverter.ToUInt32(ValueByte32, 0))
                                        ' Skips the partner register. These 2 bytes plus the 2
                                        ' added after the Select move k0 past all 4 bytes of the
                                        ' pair.
                                        i += 1 : k0 = k0 + 2
                                    Else
                                        Dim ValueUInt32 As UInt32
                                        ValueUInt32 = Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(i) - 1)
                                        Dim ValueByte32() As Byte = BitConverter.GetBytes(ValueUInt32)
                                        ' Only one half of the pair is in the request, so it is
                                        ' merged into the current value the same way as in case 5.
                                        If Tag_Creator.TagTableModbus(i) = Tag_Creator.TagTableModbus(i - 1) Then
                                            ValueByte32(1) = ValueByte(1) : ValueByte32(0) = ValueByte(0)
                                        Else
                                            ValueByte32(3) = ValueByte(1) : ValueByte32(2) = ValueByte(0)
                                        End If
                                        AddNewValue(i, BitConverter.ToUInt32(ValueByte32, 0))
                                    End If
                                Case "Signed int32"
                                    If i < ((Start_Adr + Ardet) - 1) And (Tag_Creator.TagTableModbus(i) = Tag_Creator.TagTableModbus(i + 1)) Then
                                        Dim ValueByte32(3) As Byte
                                        ValueByte32(3) = byteMessage(k0) : ValueByte32(2) = byteMessage(k0 + 1) : ValueByte32(1) = byteMessage(k0 + 2) : ValueByte32(0) = byteMessage(k0 + 3)
                                        AddNewValue(i, BitConverter.ToInt32(ValueByte32, 0))
                                        i += 1 : k0 = k0 + 2
                                    Else
                                        Dim ValueInt32 As Int32
                                        ValueInt32 = Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(i) - 1)
                                        Dim ValueByte32() As Byte = BitConverter.GetBytes(ValueInt32)
                                        If Tag_Creator.TagTableModbus(i) = Tag_Creator.TagTableModbus(i - 1) Then
                                            ValueByte32(1) = ValueByte(1) : ValueByte32(0) = ValueByte(0)
                                        Else
                                            ValueByte32(3) = ValueByte(1) : ValueByte32(2) = ValueByte(0)
                                        End If
                                        AddNewValue(i, BitConverter.ToInt32(ValueByte32, 0))
                                    End If
                                Case "Floatpoint"
                                    If i < ((Start_Adr + Ardet) - 1) And (Tag_Creator.TagTableModbus(i) = Tag_Creator.TagTableModbus(i + 1)) Then
                                        Dim ValueByte32(3) As Byte
                                        ValueByte32(3) = byteMessage(k0) : ValueByte32(2) = byteMessage(k0 + 1) : ValueByte32(1) = byteMessage(k0 + 2) : ValueByte32(0) = byteMessage(k0 + 3)
                                        AddNewValue(i, BitConverter.ToSingle(ValueByte32, 0))
                                        i += 1 : k0 = k0 + 2
                                    Else
                                        Dim ValueFloat32 As Single
                                        ValueFloat32 = Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(i) - 1)
                                        Dim ValueByte32() As Byte = BitConverter.GetBytes(ValueFloat32)
                                        If Tag_Creator.TagTableModbus(i) = Tag_Creator.TagTableModbus(i - 1) Then
                                            ValueByte32(1) = ValueByte(1) : ValueByte32(0) = ValueByte(0)
                                        Else
                                            ValueByte32(3) = ValueByte(1) : ValueByte32(2) = ValueByte(0)
                                        End If
                                        AddNewValue(i, BitConverter.ToSingle(ValueByte32, 0))
                                    End If
                                Case Else

                            End Select
                            ' Advances past this register's two bytes, whatever its type,
                            ' including types that match no Case.
                            k0 = k0 + 2
                        Else
                            ' Same exception reply as in case 4, with exception code 1.
                            byteMessage(7) = byteMessage(7) + &H80 : byteMessage(8) = 1 : byteMessage(5) = 3 : clientStream.Write(byteMessage, 0, 9) : GoTo line2
                        End If
                    Next
                    ' Success reply as in case 14: length 6 and the first 12 request bytes echoed.
                    byteMessage(5) = 6
                    clientStream.Write(byteMessage, 0, 12)
                Case Else
                    ' Any other function code gets an exception reply with code 1, built in the
                    ' request buffer.
                    byteMessage(7) = byteMessage(7) + &H80 : byteMessage(8) = 1 : byteMessage(5) = 3 : clientStream.Write(byteMessage, 0, 9)
            End Select
' Every handled request, and every request answered with an exception, ends here, and the loop
' waits for the next request on the same connection.
line2:
        End While
' Reached after a refused address, after the disable flag ends the loop, or through On Error after
' any failure. Errors while closing are ignored.
line1:
        On Error Resume Next
        clientSocket.Close()
    End Sub
    ''' <summary>
    ''' Queues a value written by the Modbus client for the tag at reference DataAdr. Numbers passed
    ''' in are converted to String by the parameter, and the comparison and store use that form.
    ''' </summary>
    Public Sub AddNewValue(ByVal DataAdr As UShort, ByVal Value As String)
        ' A write equal to the tag's current value queues nothing and does not wake the timer.
        If Tag_Creator.TagTableTagValue(Tag_Creator.TagTableModbus(DataAdr) - 1) <> Value Then
            ' Only the pending set value is stored, keyed by Modbus reference; TagTableTagValue
            ' itself is not written here.
            Tag_Creator.TagTableModbusSetValue(DataAdr) = Value
            ' Each reference is listed at most once, so repeated writes before the timer runs
            ' leave one index whose set value is the latest write.
            If Tag_Creator.TagTableModbusSetIndex.IndexOf(DataAdr) = -1 Then
                Tag_Creator.TagTableModbusSetIndex.Add(DataAdr)
            End If
            ' Form controls belong to the UI thread, so the timer is enabled by posting to the
            ' captured context rather than being set from this worker thread.
            If Not ModbusTcpSession.TagForm.ModbusSlaveTimer.Enabled Then
                ModbusTcpSession.UiContext.Post(Sub(o) ModbusTcpSession.TagForm.ModbusSlaveTimer.Enabled = True, Nothing)
            End If
        End If
    End Sub
End Class
