Imports System.IO
Imports System.Net.Sockets
Imports RtuServer

''' <summary>
''' S7 over ISO-on-TCP (RFC 1006: TPKT, COTP connect and data, S7 read var / write var) for
''' S7-300/400/1200 PLCs on Ethernet. The network text is "host[:port],rack,slot[,timeout]"; there
''' are no stations (tag field 0 stays empty) and field 7 is the length of a String tag.
''' </summary>
Public Class Profinet
    Inherits DriverPanel

    Public Event Connected_(ByVal sender As Object, ByVal Status As Boolean)
    Public Event ReadValue_(ByVal sender As Object, ByVal TagId As UInteger, ByVal Value As String)
    Public Event TimeOut_(ByVal sender As Object)
    Public Event GenericErr_(ByVal sender As Object, ByVal Message As String)

    Private Client As TcpClient
    Private Stream_ As NetworkStream
    Private Ref As UShort

    Public Sub New()
        MyBase.New("Profinet", "host[:port],rack,slot[,timeout ms]", "127.0.0.1:102,0,2", {"Boolean", "Usigned int8", "Signed int8", "Usigned int16", "Signed int16", "Usigned int32", "Signed int32", "Floatpoint", "Counter", "Date", "Time", "Simatic Time", "Time Of Day", "String"}, False, 8)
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
        Return S7.ParseAddress(t)
    End Function

    Protected Overrides Sub OpenLink()
        Dim p() As String = Split(NetworkInfo_, ",")
        Dim hp() As String = Split(p(0).Trim, ":")
        Dim timeout As Integer = If(p.Length > 3, Val(p(3)), 1000)
        Client = New TcpClient
        If Not Client.ConnectAsync(hp(0), If(hp.Length > 1, CInt(hp(1)), 102)).Wait(timeout) Then Throw New SocketException(10060)
        Stream_ = Client.GetStream
        Stream_.ReadTimeout = timeout
        Dim tsap As Byte = CByte(Val(p(1)) * 32 + Val(p(2)))
        ' COTP connection request: TPDU size 1024, calling TSAP 01 00, called TSAP 01 (rack*32+slot).
        Send({&HE0, 0, 0, 0, 1, 0, &HC0, 1, &HA, &HC1, 2, 1, 0, &HC2, 2, 1, tsap})
        If Receive()(0) <> &HD0 Then Throw New IOException("COTP connection refused")
        Exchange(S7.SetupPdu(NextRef))
    End Sub

    Protected Overrides Sub CloseLink()
        If Client IsNot Nothing Then Client.Close()
        Client = Nothing
    End Sub

    Private Function NextRef() As UShort
        Ref = CUShort((Ref Mod 65000) + 1)
        Return Ref
    End Function

    ''' <summary>Writes one TPKT with this COTP part (length byte added here).</summary>
    Private Sub Send(ByVal cotp() As Byte, Optional ByVal pdu() As Byte = Nothing)
        If pdu Is Nothing Then pdu = {}
        Dim n As Integer = 4 + 1 + cotp.Length + pdu.Length
        Dim f As New List(Of Byte) From {3, 0, CByte(n >> 8), CByte(n And 255), CByte(cotp.Length)}
        f.AddRange(cotp)
        f.AddRange(pdu)
        Stream_.Write(f.ToArray, 0, f.Count)
    End Sub

    ''' <summary>Reads one TPKT and returns it from the COTP PDU type on.</summary>
    Private Function Receive() As Byte()
        Dim h() As Byte = Take(4)
        If h(0) <> 3 Then Throw New IOException("Bad TPKT")
        Dim b() As Byte = Take(h(2) * 256 + h(3) - 4)
        Return b.Skip(1).ToArray
    End Function

    Private Function Take(ByVal n As Integer) As Byte()
        Dim b(n - 1) As Byte, got As Integer
        Try
            Do While got < n
                Dim k As Integer = Stream_.Read(b, got, n - got)
                If k = 0 Then Throw New IOException("Connection closed")
                got += k
            Loop
        Catch ex As IOException When TypeOf ex.InnerException Is SocketException
            Throw New IOException("No answer", ex)
        End Try
        Return b
    End Function

    ''' <summary>Sends an S7 PDU in a COTP data TPDU and returns the data of the answer.</summary>
    Private Function Exchange(ByVal pdu() As Byte) As Byte()
        Send({&HF0, &H80}, pdu)
        Dim a() As Byte = Receive()
        If a(0) <> &HF0 Then Throw New IOException("Bad COTP data")
        Return S7.Answer(a.Skip(2).ToArray, Ref)
    End Function

    Protected Overrides Function ReadTag(ByVal t As TagDef) As Byte()
        Return Exchange(S7.ReadPdu(NextRef, t))
    End Function

    Protected Overrides Sub WriteTag(ByVal t As TagDef, ByVal data() As Byte)
        Exchange(S7.WritePdu(NextRef, t, data))
    End Sub
End Class
