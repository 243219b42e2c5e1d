' Stand-in for a Siemens S7-200 PLC on a PPI serial line (no PLC is here). It answers the frames
' that 015_PpiServer sends: a read or write request (acknowledged with E5) and the poll that
' follows it (answered with the data or write result), from a memory table per area, over one
' end of a serial line (for example a socat pseudo-terminal).
' Usage: PpiDevice.exe /dev/pts/N [station]
Imports System.IO
Imports System.Threading

Public Class PpiPlc
    ''' <summary>Memory by area code (132 V, 131 M, 130 Q, 129 I, 31 T, 30 C, ...), byte-addressed;
    ''' a timer takes 5 bytes and a counter 3, at number * 5 or number * 3.</summary>
    Public ReadOnly Memory As New Dictionary(Of Integer, Byte())
    Public Station As Integer = 2
    Private line, lineOut As FileStream
    Private pending() As Byte

    Public Shared Sub Main(ByVal args() As String)
        Dim plc As New PpiPlc
        If args.Length > 1 Then plc.Station = CInt(args(1))
        plc.Start(args(0))
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Public Function Area(ByVal code As Integer) As Byte()
        If Not Memory.ContainsKey(code) Then Memory(code) = New Byte(10239) {}
        Return Memory(code)
    End Function

    Public Sub Start(ByVal path As String)
        ' Separate read and write streams: a read-write FileStream on a terminal writes back what it has buffered.
        line = New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        lineOut = New FileStream(path, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Function ReadByte() As Integer
        Dim b(0) As Byte
        If line.Read(b, 0, 1) <> 1 Then Throw New IOException("line closed")
        Return b(0)
    End Function

    Private Sub Serve()
        Try
            Do
                Dim first As Integer = ReadByte()
                Dim f As New List(Of Byte) From {CByte(first)}
                If first = &H10 Then
                    For i As Integer = 1 To 5 : f.Add(CByte(ReadByte())) : Next
                ElseIf first = &H68 Then
                    For i As Integer = 1 To 3 : f.Add(CByte(ReadByte())) : Next
                    For i As Integer = 1 To f(1) + 2 : f.Add(CByte(ReadByte())) : Next
                Else
                    Continue Do
                End If
                Dim resp() As Byte = Answer(f.ToArray())
                If resp IsNot Nothing Then
                    lineOut.Write(resp, 0, resp.Length)
                    lineOut.Flush()
                End If
            Loop
        Catch ex As IOException
        End Try
    End Sub

    ''' <summary>The answer to one frame: E5 for a request, the result frame for the poll after it.</summary>
    Public Function Answer(ByVal f() As Byte) As Byte()
        If f(0) = &H10 Then
            ' Poll: 10 DA SA FC FCS 16
            If f(1) <> Station OrElse pending Is Nothing Then Return Nothing
            If (CInt(f(1)) + f(2) + f(3)) Mod 256 <> f(4) Then Return Nothing
            Dim r() As Byte = Result(pending)
            pending = Nothing
            Return r
        End If
        ' Request: 68 LE LE 68 DA SA FC, S7 job, FCS 16
        If f(4) <> Station Then Return Nothing
        Dim sum As Integer
        For i As Integer = 4 To f(1) + 3 : sum += f(i) : Next
        If sum Mod 256 <> f(f(1) + 4) Then Return Nothing
        pending = f
        Return New Byte() {&HE5}
    End Function

    Private Function Result(ByVal f() As Byte) As Byte()
        Dim ts As Integer = f(22), count As Integer = f(23) * 256 + f(24), code As Integer = f(27)
        Dim addr As Integer = f(28) * 65536 + f(29) * 256 + f(30)
        Dim mem() As Byte = Area(code)
        Dim start, size As Integer
        Select Case ts
            Case 1 : start = addr \ 8 : size = 1
            Case 2 : start = addr \ 8 : size = count
            Case 4 : start = addr \ 8 : size = count * 2
            Case 31 : start = addr * 5 : size = count * 5
            Case 30 : start = addr * 3 : size = count * 3
        End Select
        Dim body As New List(Of Byte) From {&H32, 3, 0, 0, f(11), f(12), 0, 2, 0, 0, 0, 0, f(17), 1, &HFF}
        If f(17) = 5 Then
            ' Write: data after 00 TS LEN LEN at byte 35.
            If ts = 1 Then
                If f(35) = 1 Then mem(start) = mem(start) Or CByte(1 << (addr Mod 8)) Else mem(start) = mem(start) And CByte(255 - (1 << (addr Mod 8)))
            Else
                Array.Copy(f, 35, mem, start, size)
            End If
            body(9) = 1
        Else
            Dim data() As Byte
            If ts = 1 Then
                data = {CByte((mem(start) >> (addr Mod 8)) And 1)}
            Else
                data = mem.Skip(start).Take(size).ToArray()
            End If
            Dim bits As Integer = If(ts = 30 Or ts = 31, size, If(ts = 1, 1, size * 8))
            body.AddRange({CByte(If(ts = 1, 3, If(ts = 30 Or ts = 31, 9, 4))), CByte(bits \ 256), CByte(bits Mod 256)})
            body.AddRange(data)
            body(9) = CByte(4 + data.Length)
        End If
        Dim frame As New List(Of Byte) From {&H68, CByte(body.Count + 3), CByte(body.Count + 3), &H68, f(5), CByte(Station), 8}
        frame.AddRange(body)
        Dim sum As Integer
        For i As Integer = 4 To frame.Count - 1 : sum += frame(i) : Next
        frame.Add(CByte(sum Mod 256))
        frame.Add(&H16)
        Return frame.ToArray()
    End Function
End Class
