Imports System.IO.Ports
Imports RtuServer
Imports Profinet

''' <summary>
''' S7-300/400 over MPI through the serial MPI adapter (8 data bits, odd parity). Frames go with
''' the 3964R procedure (STX / DLE, data with DLE doubled, DLE ETX, XOR block check, DLE). Inside
''' them: adapter init (01 03 02 own address), connect to a PLC (04 dst src E0, answered D0), S7
''' PDUs in data frames (04 dst src F1 seq PDU) each answered by a data frame and acknowledged
''' (04 dst src B0 01 seq). The network text is "COM1,38400,0[,timeout]" (port, baud, own MPI
''' address); a station is the PLC's MPI address.
''' </summary>
Public Class MpiServer
    Inherits DriverPanel

    Public Event Connected_(ByVal sender As Object, ByVal Status As Boolean)
    Public Event ReadValue_(ByVal sender As Object, ByVal TagId As UInteger, ByVal Value As String)
    Public Event TimeOut_(ByVal sender As Object)
    Public Event GenericErr_(ByVal sender As Object, ByVal Message As String)

    Private Const STX As Byte = 2, ETX As Byte = 3, DLE As Byte = &H10
    Private Port As SerialPort
    Private Own As Byte
    Private Seq As Byte
    Private Ref As UShort
    Private ReadOnly Linked As New List(Of Integer)

    Public Sub New()
        MyBase.New("S7 Mpi", "port,baud,own MPI address[,timeout ms]; station = PLC MPI address", "COM1,38400,0", {"Boolean", "Usigned int8", "Signed int8", "Usigned int16", "Signed int16", "Usigned int32", "Signed int32", "Floatpoint", "Counter", "Date", "Time", "Simatic Time", "Time Of Day"}, True, 7)
    End Sub

    Protected Overrides Sub RaiseRead(ByVal TagId As UInteger, ByVal Value As String)
        RaiseEvent ReadValue_(Me, TagId, Value)
    End Sub
    Protected Overrides Sub RaiseConnected(ByVal Status As Boolean)
        RaiseEvent Connected_(Me, Status)
    End Sub
    Protected Overrides Sub RaiseTimeOut(ByVal StationName As String)
        RaiseEvent TimeOut_(Me)
    End Sub
    Protected Overrides Sub RaiseGenericErr(ByVal Message As String)
        RaiseEvent GenericErr_(Me, Message)
    End Sub

    Protected Overrides Function ParseAddress(ByVal t As TagDef) As Boolean
        Return t.Unit > 0 And t.Unit < 127 AndAlso S7.ParseAddress(t)
    End Function

    Protected Overrides Sub OpenLink()
        Dim p() As String = Split(NetworkInfo_, ",")
        Port = New SerialPort(p(0).Trim, Val(p(1)), Parity.Odd, 8, StopBits.One)
        Port.ReadTimeout = If(p.Length > 3, Val(p(3)), 1000)
        Own = CByte(Val(p(2)))
        Port.Open()
        Linked.Clear()
        SendFrame({1, 3, 2, Own})
        Dim a() As Byte = RecvFrame()
        If a.Length < 3 OrElse a(2) <> &H20 Then Throw New System.IO.IOException("MPI adapter refused")
    End Sub

    Protected Overrides Sub CloseLink()
        If Port IsNot Nothing Then Port.Close()
        Port = Nothing
    End Sub

    Private Function Bcc(ByVal b As IEnumerable(Of Byte)) As Byte
        Dim x As Byte
        For Each c As Byte In b
            x = x Xor c
        Next
        Return x
    End Function

    Private Sub Expect(ByVal b As Byte)
        If Port.ReadByte <> b Then Throw New TimeoutException("MPI adapter: no " & Hex(b))
    End Sub

    Private Sub SendFrame(ByVal payload() As Byte)
        Port.DiscardInBuffer()
        Port.Write({STX}, 0, 1)
        Expect(DLE)
        Dim l As New List(Of Byte)
        For Each c As Byte In payload
            l.Add(c)
            If c = DLE Then l.Add(DLE)
        Next
        l.Add(DLE) : l.Add(ETX)
        l.Add(Bcc(l))
        Port.Write(l.ToArray, 0, l.Count)
        Expect(DLE)
    End Sub

    Private Function RecvFrame() As Byte()
        Expect(STX)
        Port.Write({DLE}, 0, 1)
        Dim raw As New List(Of Byte), data As New List(Of Byte)
        Do
            Dim c As Byte = Port.ReadByte
            raw.Add(c)
            If c = DLE Then
                Dim d As Byte = Port.ReadByte
                raw.Add(d)
                If d = ETX Then Exit Do
            End If
            data.Add(c)
        Loop
        If Port.ReadByte <> Bcc(raw) Then Throw New TimeoutException("MPI block check")
        Port.Write({DLE}, 0, 1)
        Return data.ToArray
    End Function

    ''' <summary>Sends an S7 PDU to the PLC at this MPI address and returns the data of its answer,
    ''' connecting to it first when needed.</summary>
    Private Function Exchange(ByVal unit As Integer, ByVal pdu As Func(Of UShort, Byte())) As Byte()
        Dim dst As Byte = CByte(unit Or &H80), src As Byte = CByte(Own Or &H80)
        Try
            If Not Linked.Contains(unit) Then
                SendFrame({4, dst, src, &HE0})
                Dim c() As Byte = RecvFrame()
                If c.Length < 4 OrElse c(3) <> &HD0 Then Throw New TimeoutException("PLC refused connection")
                Linked.Add(unit)
                Exchange(unit, AddressOf S7.SetupPdu)
            End If
            Seq = CByte((Seq + 1) And &H7F)
            Ref = CUShort((Ref Mod 65000) + 1)
            SendFrame(New Byte() {4, dst, src, &HF1, Seq}.Concat(pdu(Ref)).ToArray)
            Dim a() As Byte = RecvFrame()
            SendFrame({4, dst, src, &HB0, 1, Seq})
            If a.Length < 5 OrElse a(1) <> src OrElse a(2) <> dst OrElse a(3) <> &HF1 OrElse a(4) <> Seq Then Throw New TimeoutException("Bad MPI answer")
            Return S7.Answer(a.Skip(5).ToArray, Ref)
        Catch ex As TimeoutException
            Linked.Remove(unit)
            Throw
        End Try
    End Function

    Protected Overrides Function ReadTag(ByVal t As TagDef) As Byte()
        Return Exchange(t.Unit, Function(r) S7.ReadPdu(r, t))
    End Function

    Protected Overrides Sub WriteTag(ByVal t As TagDef, ByVal data() As Byte)
        Exchange(t.Unit, Function(r) S7.WritePdu(r, t, data))
    End Sub
End Class
