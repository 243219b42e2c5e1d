Imports RtuServer

''' <summary>
''' S7 protocol data units (setup communication, read var, write var), the part that S7 over
''' ISO-on-TCP (Profinet) and S7 over the MPI adapter (MpiServer) share. Addresses are S7-300/400
''' style: DB1.DBX0.0, DB1.DBB0, DB1.DBW0, DB1.DBD0, and the same forms for I, Q and M (I0.0, IB0,
''' IW0, ID0).
''' </summary>
Public Module S7

    Public Function ParseAddress(ByVal t As TagDef) As Boolean
        Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(t.Address.Replace(" ", ""), "^(?:DB(\d+)\.DB([XBWD])|([IQM])([XBWD]?))(\d+)(?:\.([0-7]))?$")
        If Not m.Success Then Return False
        Dim kind As String = If(m.Groups(1).Success, m.Groups(2).Value, m.Groups(4).Value)
        If (kind = "X" Or kind = "") <> m.Groups(6).Success Then Return False
        t.Db = If(m.Groups(1).Success, CInt(m.Groups(1).Value), 0)
        t.Area = If(m.Groups(1).Success, &H84, {&H81, &H82, &H83}("IQM".IndexOf(m.Groups(3).Value)))
        t.Offset = CInt(m.Groups(5).Value)
        t.Bit = If(m.Groups(6).Success, CInt(m.Groups(6).Value), -1)
        Return True
    End Function

    Private Function Header(ByVal rosctr As Byte, ByVal ref As UShort, ByVal par() As Byte, ByVal data() As Byte) As Byte()
        Dim l As New List(Of Byte) From {&H32, rosctr, 0, 0, CByte(ref >> 8), CByte(ref And 255), CByte(par.Length >> 8), CByte(par.Length And 255), CByte(data.Length >> 8), CByte(data.Length And 255)}
        l.AddRange(par)
        l.AddRange(data)
        Return l.ToArray
    End Function

    Public Function SetupPdu(ByVal ref As UShort) As Byte()
        Return Header(1, ref, {&HF0, 0, 0, 1, 0, 1, 1, &HE0}, {})
    End Function

    Private Function Item(ByVal t As TagDef) As Byte()
        Dim a As Integer = t.Offset * 8 + Math.Max(t.Bit, 0)
        Dim n As Integer = If(t.Bit >= 0, 1, t.Size)
        Return {&H12, &HA, &H10, If(t.Bit >= 0, 1, 2), CByte(n >> 8), CByte(n And 255), CByte(t.Db >> 8), CByte(t.Db And 255), CByte(t.Area), CByte(a >> 16), CByte((a >> 8) And 255), CByte(a And 255)}
    End Function

    Public Function ReadPdu(ByVal ref As UShort, ByVal t As TagDef) As Byte()
        Return Header(1, ref, New Byte() {4, 1}.Concat(Item(t)).ToArray, {})
    End Function

    Public Function WritePdu(ByVal ref As UShort, ByVal t As TagDef, ByVal value() As Byte) As Byte()
        Dim bits As Integer = If(t.Bit >= 0, 1, value.Length * 8)
        Dim data As Byte() = New Byte() {0, If(t.Bit >= 0, 3, 4), CByte(bits >> 8), CByte(bits And 255)}.Concat(value).ToArray
        Return Header(1, ref, New Byte() {5, 1}.Concat(Item(t)).ToArray, data)
    End Function

    ''' <summary>Checks an ack-data answer to the request with this reference and returns its data
    ''' part: for a read the value bytes, for a write the return code. A refused item throws a
    ''' TimeoutException, a malformed answer an IOException.</summary>
    Public Function Answer(ByVal pdu() As Byte, ByVal ref As UShort) As Byte()
        If pdu.Length < 12 OrElse pdu(0) <> &H32 OrElse pdu(1) <> 3 OrElse pdu(4) * 256 + pdu(5) <> ref Then Throw New System.IO.IOException("Bad S7 answer")
        If pdu(10) <> 0 Or pdu(11) <> 0 Then Throw New TimeoutException("S7 error " & Hex(pdu(10)) & Hex(pdu(11)))
        Dim p As Integer = 12 + pdu(6) * 256 + pdu(7)
        If pdu(12) = &HF0 Then Return {}
        If pdu(p) <> &HFF Then Throw New TimeoutException("S7 item error " & Hex(pdu(p)))
        If pdu(12) = 5 Then Return {pdu(p)}
        Dim n As Integer = pdu(p + 2) * 256 + pdu(p + 3)
        If pdu(p + 1) = 3 Or pdu(p + 1) = 4 Then n = (n + 7) \ 8
        Return pdu.Skip(p + 4).Take(n).ToArray
    End Function
End Module
