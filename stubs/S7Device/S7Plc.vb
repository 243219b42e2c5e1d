' Stand-in for a Siemens S7-300/400 PLC on Ethernet: listens on 127.0.0.1, answers the ISO-on-TCP
' connect (TPKT/COTP) and the S7 jobs the drivers send (setup communication, read var, write var)
' from its own memory table (areas I, Q, M and data blocks). MpiDevice answers the same S7 jobs
' behind its MPI adapter through Answer.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Class S7Plc
    ''' <summary>Memory by area code (81 I, 82 Q, 83 M, 84 DB) and DB number, 1024 bytes each.</summary>
    Private ReadOnly Memory As New Dictionary(Of Integer, Byte())
    Private Listener As TcpListener
    Public Port As Integer

    Public Function Area(ByVal code As Integer, Optional ByVal db As Integer = 0) As Byte()
        SyncLock Memory
            Dim key As Integer = code * 65536 + db
            If Not Memory.ContainsKey(key) Then Memory(key) = New Byte(1023) {}
            Return Memory(key)
        End SyncLock
    End Function

    ''' <summary>Starts listening on 127.0.0.1 at a free port (see Port).</summary>
    Public Sub Start()
        Listener = New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        Port = CType(Listener.LocalEndpoint, IPEndPoint).Port
        Dim t As New Thread(AddressOf Accept) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub [Stop]()
        Listener.Stop()
    End Sub

    Private Sub Accept()
        Try
            Do
                Dim c As TcpClient = Listener.AcceptTcpClient
                Dim t As New Thread(Sub() Serve(c)) With {.IsBackground = True}
                t.Start()
            Loop
        Catch ex As SocketException
        End Try
    End Sub

    Private Sub Serve(ByVal c As TcpClient)
        Try
            Using c
                Dim s As NetworkStream = c.GetStream
                Do
                    Dim h() As Byte = Take(s, 4)
                    Dim b() As Byte = Take(s, h(2) * 256 + h(3) - 4)
                    Dim reply As New List(Of Byte)
                    If b(1) = &HE0 Then
                        ' Connection confirm with the references swapped.
                        reply.AddRange({&HD0, b(4), b(5), 0, 1, 0})
                        reply.InsertRange(0, {CByte(reply.Count)})
                    ElseIf b(1) = &HF0 Then
                        reply.AddRange({2, &HF0, &H80})
                        reply.AddRange(Answer(b.Skip(3).ToArray))
                    Else
                        Exit Do
                    End If
                    Dim n As Integer = reply.Count + 4
                    reply.InsertRange(0, {3, 0, CByte(n >> 8), CByte(n And 255)})
                    s.Write(reply.ToArray, 0, reply.Count)
                Loop
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Shared Function Take(ByVal s As IO.Stream, ByVal n As Integer) As Byte()
        Dim b(n - 1) As Byte, got As Integer
        Do While got < n
            Dim k As Integer = s.Read(b, got, n - got)
            If k = 0 Then Throw New IO.EndOfStreamException
            got += k
        Loop
        Return b
    End Function

    ''' <summary>Answers one S7 job PDU with its ack-data PDU.</summary>
    Public Function Answer(ByVal pdu() As Byte) As Byte()
        Dim parLen As Integer = pdu(6) * 256 + pdu(7)
        Dim par() As Byte = pdu.Skip(10).Take(parLen).ToArray
        Dim data() As Byte = pdu.Skip(10 + parLen).ToArray
        Dim outPar As New List(Of Byte), outData As New List(Of Byte)
        If par(0) = &HF0 Then
            outPar.AddRange(par)
        Else
            outPar.AddRange({par(0), par(1)})
            Dim d As Integer = 0
            For i As Integer = 0 To par(1) - 1
                Dim it() As Byte = par.Skip(2 + 12 * i).Take(12).ToArray
                Dim isBit As Boolean = it(3) = 1
                Dim count As Integer = it(4) * 256 + it(5)
                Dim mem() As Byte = Area(it(8), it(6) * 256 + it(7))
                Dim addr As Integer = it(9) * 65536 + it(10) * 256 + it(11)
                If par(0) = 4 Then
                    outData.AddRange({&HFF, If(isBit, 3, 4), CByte((If(isBit, 1, count * 8)) >> 8), CByte((If(isBit, 1, count * 8)) And 255)})
                    If isBit Then
                        outData.Add(CByte((mem(addr \ 8) >> (addr Mod 8)) And 1))
                    Else
                        outData.AddRange(mem.Skip(addr \ 8).Take(count))
                    End If
                    If outData.Count Mod 2 = 1 And i < par(1) - 1 Then outData.Add(0)
                Else
                    Dim n As Integer = data(d + 2) * 256 + data(d + 3)
                    If data(d + 1) <> 9 Then n = (n + 7) \ 8
                    If isBit Then
                        mem(addr \ 8) = CByte(If(data(d + 4) <> 0, mem(addr \ 8) Or (1 << (addr Mod 8)), mem(addr \ 8) And Not (1 << (addr Mod 8))))
                    Else
                        Array.Copy(data, d + 4, mem, addr \ 8, n)
                    End If
                    d += 4 + n + (n Mod 2)
                    outData.Add(&HFF)
                End If
            Next
        End If
        Dim r As New List(Of Byte) From {&H32, 3, 0, 0, pdu(4), pdu(5), CByte(outPar.Count >> 8), CByte(outPar.Count And 255), CByte(outData.Count >> 8), CByte(outData.Count And 255), 0, 0}
        r.AddRange(outPar)
        r.AddRange(outData)
        Return r.ToArray
    End Function
End Class
