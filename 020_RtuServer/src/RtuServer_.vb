Imports System.IO
Imports System.IO.Ports
Imports System.Net.Sockets

''' <summary>
''' Modbus master over RTU (serial) or TCP. The network text is "COM1,9600,8,None,One[,timeout]"
''' for RTU or "host:port[,timeout]" for TCP; a station is the slave's unit number. Addresses are
''' Modicon style: 0xxxx coils, 1xxxx inputs, 3xxxx input registers, 4xxxx holding registers
''' (five or six digits), a register bit as "40001.3".
''' </summary>
Public Class RtuServer_
    Inherits DriverPanel

    Public Event Connected_(ByVal sender As Object, ByVal Status As Boolean)
    Public Event ReadValue_(ByVal sender As Object, ByVal TagId As UInteger, ByVal Value As String)
    Public Event TimeOut_(ByVal sender As Object, ByVal StationName As String)
    Public Event GenericErr_(ByVal sender As Object, ByVal Message As String)

    ''' <summary>"ip:port" of each TCP server and, at the same index, the partner to use when it
    ''' does not answer (Tag_Creator's redundancy list).</summary>
    Public ServerIpArray() As String = {}
    Public ServerIp2Array() As String = {}

    Private Port As SerialPort
    Private Client As TcpClient
    Private Stream_ As Stream
    Private Timeout As Integer = 1000
    Private Trans As UShort

    Public Sub New()
        MyBase.New("ModRtu", "port,baud,data bits,parity,stop bits[,timeout ms] for RTU or host:port[,timeout ms] for TCP; station = unit number", "COM1,9600,8,None,One", {"Boolean", "Usigned int16", "Signed int16", "Bcd", "Usigned int32", "Signed int32", "Long Bcd", "Floatpoint", "Time Of Day", "Date"}, True, 7)
    End Sub

    Protected Overrides Sub RaiseRead(ByVal TagId As UInteger, ByVal Value As String)
        RaiseEvent ReadValue_(Me, TagId, Value)
    End Sub
    Protected Overrides Sub RaiseConnected(ByVal Status As Boolean)
        RaiseEvent Connected_(Me, Status)
    End Sub
    Protected Overrides Sub RaiseTimeOut(ByVal StationName As String)
        RaiseEvent TimeOut_(Me, StationName)
    End Sub
    Protected Overrides Sub RaiseGenericErr(ByVal Message As String)
        RaiseEvent GenericErr_(Me, Message)
    End Sub

    Protected Overrides Function ParseAddress(ByVal t As TagDef) As Boolean
        Dim a() As String = Split(t.Address, ".")
        If a.Length > 2 OrElse a(0).Length < 1 OrElse a(0).Length > 6 OrElse Not a(0).All(AddressOf Char.IsDigit) Then Return False
        Dim n As Integer = CInt(a(0))
        t.Area = If(a(0).Length >= 5, n \ If(a(0).Length = 6, 100000, 10000), 0)
        t.Offset = n - t.Area * If(a(0).Length = 6, 100000, 10000) - 1
        If t.Offset < 0 Or Not {0, 1, 3, 4}.Contains(t.Area) Then Return False
        t.Bit = If(t.Area < 3, 0, -1)
        If a.Length = 2 Then
            If t.Area < 3 OrElse Not IsNumeric(a(1)) OrElse Val(a(1)) > 15 Then Return False
            t.Bit = Val(a(1))
        End If
        Return True
    End Function

    Protected Overrides Sub OpenLink()
        Dim p() As String = Split(NetworkInfo_, ",")
        If p(0).Contains(":") Then
            If p.Length > 1 Then Timeout = Val(p(1))
            Try
                Client = Dial(p(0))
            Catch ex As SocketException
                Dim i As Integer = Array.IndexOf(ServerIpArray, p(0).Trim)
                If i < 0 OrElse i >= ServerIp2Array.Length Then Throw
                Client = Dial(ServerIp2Array(i))
            End Try
            Stream_ = Client.GetStream
            Stream_.ReadTimeout = Timeout
        Else
            If p.Length > 5 Then Timeout = Val(p(5))
            Port = New SerialPort(p(0).Trim, Val(p(1)), [Enum].Parse(GetType(Parity), p(3).Trim), Val(p(2)), [Enum].Parse(GetType(StopBits), p(4).Trim))
            Port.ReadTimeout = Timeout
            Port.Open()
            Stream_ = Port.BaseStream
        End If
    End Sub

    Private Function Dial(ByVal hostPort As String) As TcpClient
        Dim hp() As String = Split(hostPort.Trim, ":")
        Dim c As New TcpClient
        If Not c.ConnectAsync(hp(0), CInt(hp(1))).Wait(Timeout) Then c.Close() : Throw New SocketException(10060)
        Return c
    End Function

    Protected Overrides Sub CloseLink()
        If Client IsNot Nothing Then Client.Close()
        If Port IsNot Nothing Then Port.Close()
        Client = Nothing : Port = Nothing
    End Sub

    ''' <summary>Sends one request PDU to the unit and returns the answer PDU (function code on).</summary>
    Private Function Ask(ByVal unit As Integer, ByVal pdu() As Byte) As Byte()
        Dim frame As New List(Of Byte)
        If Client IsNot Nothing Then
            Trans = CUShort((Trans + 1) And &HFFFF)
            frame.AddRange({CByte(Trans >> 8), CByte(Trans And 255), 0, 0, CByte((pdu.Length + 1) >> 8), CByte((pdu.Length + 1) And 255), CByte(unit)})
            frame.AddRange(pdu)
            Stream_.Write(frame.ToArray, 0, frame.Count)
            Dim head() As Byte = Take(7)
            Dim body() As Byte = Take(head(4) * 256 + head(5) - 1)
            If head(0) * 256 + head(1) <> Trans Then Throw New IOException("Transaction mismatch")
            Return Check(body, pdu(0))
        End If
        Port.DiscardInBuffer()
        frame.Add(CByte(unit))
        frame.AddRange(pdu)
        Dim crc As UShort = Crc16(frame.ToArray, frame.Count)
        frame.Add(CByte(crc And 255)) : frame.Add(CByte(crc >> 8))
        Port.Write(frame.ToArray, 0, frame.Count)
        Dim a As New List(Of Byte)(Take(3))
        Dim rest As Integer = If((a(1) And &H80) <> 0, 2, If(a(1) <= 4, a(2) + 2, 5))
        a.AddRange(Take(rest))
        Dim c As UShort = Crc16(a.ToArray, a.Count - 2)
        If a(0) <> unit Or a(a.Count - 2) <> (c And 255) Or a(a.Count - 1) <> (c >> 8) Then Throw New TimeoutException
        Return Check(a.GetRange(1, a.Count - 3).ToArray, pdu(0))
    End Function

    Private Function Check(ByVal answer() As Byte, ByVal fc As Byte) As Byte()
        If answer(0) = (fc Or &H80) Then Throw New TimeoutException("Modbus exception " & answer(1))
        If answer(0) <> fc Then Throw New TimeoutException
        Return answer
    End Function

    Private Function Take(ByVal n As Integer) As Byte()
        Dim b(n - 1) As Byte, got As Integer
        Try
            Do While got < n
                Dim k As Integer = Stream_.Read(b, got, n - got)
                If k = 0 Then Throw New IOException("Connection closed")
                got += k
            Loop
        Catch ex As IOException When Port IsNot Nothing OrElse TypeOf ex.InnerException Is SocketException AndAlso CType(ex.InnerException, SocketException).SocketErrorCode = SocketError.TimedOut
            Throw New TimeoutException
        Catch ex As TimeoutException
            Throw
        End Try
        Return b
    End Function

    Public Shared Function Crc16(ByVal b() As Byte, ByVal n As Integer) As UShort
        Dim crc As Integer = &HFFFF
        For i As Integer = 0 To n - 1
            crc = crc Xor b(i)
            For k As Integer = 1 To 8
                crc = If((crc And 1) <> 0, (crc >> 1) Xor &HA001, crc >> 1)
            Next
        Next
        Return CUShort(crc)
    End Function

    Private Function Words(ByVal t As TagDef) As Integer
        Return If(t.Bit >= 0 Or t.Size <= 2, 1, 2)
    End Function

    Protected Overrides Function ReadTag(ByVal t As TagDef) As Byte()
        Dim n As Integer = If(t.Area < 3, 1, Words(t))
        Dim fc As Byte = {1, 2, 0, 4, 3}(t.Area)
        Dim a() As Byte = Ask(t.Unit, {fc, CByte(t.Offset >> 8), CByte(t.Offset And 255), 0, CByte(n)})
        If t.Area < 3 Then Return {CByte(a(2) And 1)}
        Dim d(n * 2 - 1) As Byte
        Array.Copy(a, 2, d, 0, d.Length)
        If t.Bit >= 0 Then Return {CByte(((d(0) * 256 + d(1)) >> t.Bit) And 1)}
        Return d
    End Function

    Protected Overrides Sub WriteTag(ByVal t As TagDef, ByVal data() As Byte)
        Dim hi As Byte = CByte(t.Offset >> 8), lo As Byte = CByte(t.Offset And 255)
        ' Inputs and input registers take no writes; the next read shows their value again.
        If t.Area = 1 Or t.Area = 3 Then Exit Sub
        If t.Area = 0 Then
            Ask(t.Unit, {5, hi, lo, If(data(0) <> 0, &HFF, 0), 0})
        ElseIf t.Bit >= 0 Then
            Dim a() As Byte = Ask(t.Unit, {3, hi, lo, 0, 1})
            Dim w As Integer = a(2) * 256 + a(3)
            w = If(data(0) <> 0, w Or (1 << t.Bit), w And Not (1 << t.Bit))
            Ask(t.Unit, {6, hi, lo, CByte(w >> 8), CByte(w And 255)})
        ElseIf data.Length = 2 Then
            Ask(t.Unit, {6, hi, lo, data(0), data(1)})
        Else
            Ask(t.Unit, {16, hi, lo, 0, 2, 4, data(0), data(1), data(2), data(3)})
        End If
    End Sub
End Class
