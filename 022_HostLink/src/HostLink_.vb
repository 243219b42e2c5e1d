Imports System.IO.Ports
Imports RtuServer

''' <summary>
''' Omron Host Link (C-mode) over a serial port: "@" unit, header code, text, FCS (XOR of all
''' characters before it, two hex digits), "*" and CR. The network text is
''' "COM1,9600,7,Even,Two[,timeout]"; a station is the unit number 0-31. Addresses: DM100, CIO10
''' (or IR10), HR5, LR3, AR2, a bit as CIO10.05. 32-bit values stand low word first.
''' </summary>
Public Class HostLink_
    Inherits DriverPanel

    Public Event Connected_(ByVal sender As Object, ByVal Status As Boolean)
    Public Event ReadValue_(ByVal sender As Object, ByVal TagId As UInteger, ByVal Value As String)
    Public Event TimeOut_(ByVal sender As Object, ByVal StationName As String)
    Public Event GenericErr_(ByVal sender As Object, ByVal Message As String)

    Private Port As SerialPort
    Private Shared ReadOnly Areas() As String = {"DM", "CIO", "IR", "HR", "LR", "AR"}
    Private Shared ReadOnly Codes() As String = {"D", "R", "R", "H", "L", "J"}

    Public Sub New()
        MyBase.New("HostLink", "port,baud,data bits,parity,stop bits[,timeout ms]; station = unit number", "COM1,9600,7,Even,Two", {"Boolean", "Usigned int16", "Signed int16", "Bcd", "Usigned int32", "Signed int32", "Long Bcd", "Floatpoint", "Time Of Day", "Date"}, True, 7)
        SwapWords = True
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
        Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(t.Address.Replace(" ", ""), "^(DM|D|CIO|IR|HR|LR|AR)(\d{1,4})(?:\.(\d{1,2}))?$")
        If Not m.Success OrElse t.Unit > 31 Then Return False
        t.Area = Math.Max(0, Array.IndexOf(Areas, m.Groups(1).Value))
        t.Offset = CInt(m.Groups(2).Value)
        t.Bit = If(m.Groups(3).Success, CInt(m.Groups(3).Value), -1)
        Return t.Bit < 16
    End Function

    Protected Overrides Sub OpenLink()
        Dim p() As String = Split(NetworkInfo_, ",")
        Port = New SerialPort(p(0).Trim, Val(p(1)), [Enum].Parse(GetType(Parity), p(3).Trim), Val(p(2)), [Enum].Parse(GetType(StopBits), p(4).Trim))
        Port.ReadTimeout = If(p.Length > 5, Val(p(5)), 1000)
        Port.NewLine = vbCr
        Port.Open()
    End Sub

    Protected Overrides Sub CloseLink()
        If Port IsNot Nothing Then Port.Close()
        Port = Nothing
    End Sub

    Public Shared Function Fcs(ByVal s As String) As String
        Dim x As Integer
        For Each c As Char In s
            x = x Xor AscW(c)
        Next
        Return x.ToString("X2")
    End Function

    ''' <summary>Sends one command and returns the answer's data after the end code.</summary>
    Private Function Ask(ByVal unit As Integer, ByVal cmd As String) As String
        Dim s As String = "@" & unit.ToString("00") & cmd
        Port.DiscardInBuffer()
        Port.Write(s & Fcs(s) & "*" & vbCr)
        Dim a As String = Port.ReadLine
        If a.Length < 10 OrElse Not a.EndsWith("*") OrElse Fcs(a.Substring(0, a.Length - 3)) <> a.Substring(a.Length - 3, 2) Then Throw New TimeoutException("Bad answer")
        If a.Substring(0, 5) <> s.Substring(0, 5) Then Throw New TimeoutException("Wrong answer")
        If a.Substring(5, 2) <> "00" Then Throw New TimeoutException("End code " & a.Substring(5, 2))
        Return a.Substring(7, a.Length - 10)
    End Function

    Private Function ReadWords(ByVal t As TagDef, ByVal n As Integer) As Byte()
        Dim d As String = Ask(t.Unit, "R" & Codes(t.Area) & t.Offset.ToString("0000") & n.ToString("0000"))
        Dim b(n * 2 - 1) As Byte
        For i As Integer = 0 To n * 2 - 1
            b(i) = Convert.ToByte(d.Substring(i * 2, 2), 16)
        Next
        Return b
    End Function

    Protected Overrides Function ReadTag(ByVal t As TagDef) As Byte()
        Dim b() As Byte = ReadWords(t, If(t.Size > 2 And t.Bit < 0, 2, 1))
        If t.Bit >= 0 Then Return {CByte(((b(0) * 256 + b(1)) >> t.Bit) And 1)}
        Return b
    End Function

    Protected Overrides Sub WriteTag(ByVal t As TagDef, ByVal data() As Byte)
        If t.Bit >= 0 Then
            Dim w() As Byte = ReadWords(t, 1)
            Dim v As Integer = w(0) * 256 + w(1)
            v = If(data(0) <> 0, v Or (1 << t.Bit), v And Not (1 << t.Bit))
            data = {CByte(v >> 8), CByte(v And 255)}
        End If
        Ask(t.Unit, "W" & Codes(t.Area) & t.Offset.ToString("0000") & BitConverter.ToString(data).Replace("-", ""))
    End Sub
End Class
