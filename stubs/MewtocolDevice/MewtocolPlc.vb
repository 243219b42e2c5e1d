' Stand-in for a Panasonic FP-series PLC on a serial line (no PLC is here). It answers the
' Mewtocol-COM command frames that 009_Mewtocol sends - word reads RCC/RD/RS/RK, word writes
' WD/WS/WK and the contact write WCS - from a register table, over one end of a serial line
' (for example a socat pseudo-terminal). Usage: MewtocolDevice.exe /dev/pts/N [station] [D100=5 ...]
Imports System.IO
Imports System.Threading

Public Class MewtocolPlc
    ''' <summary>Words by area letter and word number as the frames name them, e.g. "D100", "R1".</summary>
    Public ReadOnly Registers As New Dictionary(Of String, UShort)
    Public Station As Integer = 1
    Private line, lineOut As FileStream

    Public Shared Sub Main(ByVal args() As String)
        Dim plc As New MewtocolPlc
        If args.Length > 1 Then plc.Station = CInt(args(1))
        For Each a As String In args.Skip(2)
            Dim kv() As String = a.Split("="c)
            plc.Registers(kv(0)) = CUShort(kv(1))
        Next
        plc.Start(args(0))
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>Opens the line and answers frames on a background thread.</summary>
    Public Sub Start(ByVal path As String)
        ' Separate read and write streams: a read-write FileStream on a terminal writes back what it has buffered.
        line = New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        lineOut = New FileStream(path, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub Serve()
        Dim frame As New System.Text.StringBuilder
        Dim b(0) As Byte
        Try
            Do While line.Read(b, 0, 1) = 1
                If b(0) <> 13 Then
                    frame.Append(ChrW(b(0)))
                Else
                    Dim resp As String = Answer(frame.ToString())
                    frame.Clear()
                    If resp IsNot Nothing Then
                        Dim bytes() As Byte = System.Text.Encoding.ASCII.GetBytes(resp & vbCr)
                        lineOut.Write(bytes, 0, bytes.Length)
                        lineOut.Flush()
                    End If
                End If
            Loop
        Catch ex As IOException
        End Try
    End Sub

    Public Shared Function Bcc(ByVal s As String) As String
        Dim x As Integer
        For Each c As Char In s
            x = x Xor AscW(c)
        Next
        Return x.ToString("X2")
    End Function

    ''' <summary>The answer to one frame (without its CR), or Nothing for another station.</summary>
    Public Function Answer(ByVal f As String) As String
        If f.Length < 9 OrElse f(0) <> "%"c OrElse f(3) <> "#"c Then Return Nothing
        If CInt(f.Substring(1, 2)) <> Station Then Return Nothing
        Dim head As String = "%" & f.Substring(1, 2)
        If Bcc(f.Substring(0, f.Length - 2)) <> f.Substring(f.Length - 2) Then Return Reply(head & "!40")
        Dim cmd As String = f.Substring(4, f.Length - 6)
        Dim area As String, digits As Integer, code As String
        If cmd.StartsWith("RCC") Or cmd.StartsWith("WCS") Then
            area = cmd.Substring(3, 1) : code = cmd.Substring(0, 2)
            cmd = cmd.Substring(4)
            If code = "WC" Then
                ' Contact write: 3-digit word, hex bit, 1 or 0.
                Dim key As String = area & CInt(cmd.Substring(0, 3))
                Dim bit As Integer = Convert.ToInt32(cmd.Substring(3, 1), 16)
                Dim w As Integer = Word(key)
                If cmd.Substring(4, 1) = "1" Then w = w Or (1 << bit) Else w = w And Not (1 << bit)
                Registers(key) = CUShort(w)
                Return Reply(head & "$WC")
            End If
            digits = 4
        ElseIf cmd.StartsWith("RD") Or cmd.StartsWith("WD") Then
            area = cmd.Substring(2, 1) : code = cmd.Substring(0, 2) : digits = 5
            cmd = cmd.Substring(3)
        Else
            ' RS / RK / WS / WK: set and elapsed values, 4-digit words.
            area = cmd.Substring(1, 1) : code = cmd.Substring(0, 2) : digits = 4
            cmd = cmd.Substring(2)
        End If
        Dim first As Integer = CInt(cmd.Substring(0, digits))
        Dim last As Integer = CInt(cmd.Substring(digits, digits))
        Dim data As String = cmd.Substring(2 * digits)
        Dim r As New System.Text.StringBuilder(head & "$" & code)
        For n As Integer = first To last
            If code.StartsWith("W") Then
                ' Each word is four hex digits, low byte first.
                Dim i As Integer = (n - first) * 4
                Registers(area & n) = CUShort(Convert.ToInt32(data.Substring(i + 2, 2) & data.Substring(i, 2), 16))
            Else
                Dim w As Integer = Word(area & n)
                r.Append((w And &HFF).ToString("X2")).Append((w >> 8).ToString("X2"))
            End If
        Next
        Return Reply(r.ToString())
    End Function

    Private Function Word(ByVal key As String) As Integer
        Dim w As UShort
        Registers.TryGetValue(key, w)
        Return w
    End Function

    Private Shared Function Reply(ByVal s As String) As String
        Return s & Bcc(s)
    End Function
End Class
