' Stand-in for an Omron PLC on Host Link (C-mode) at a serial port (one end of a socat
' pseudo-terminal pair): checks each command's FCS and unit number and answers the word reads and
' writes the driver sends (RD/RR/RH/RL/RJ, WD/WR/WH/WL/WJ) from its own word tables.
Imports System.IO.Ports
Imports System.Threading

Public Class HostLinkPlc
    ''' <summary>Word tables by area letter: D (DM), R (CIO), H (HR), L (LR), J (AR).</summary>
    Public ReadOnly Words As New Dictionary(Of Char, UShort())
    Public Unit As Integer
    Private Port As SerialPort

    Public Sub New()
        For Each c As Char In "DRHLJ"
            Words(c) = New UShort(9999) {}
        Next
    End Sub

    Public Sub Start(ByVal portName As String)
        Port = New SerialPort(portName, 9600, Parity.Even, 7, StopBits.Two) With {.NewLine = vbCr}
        Port.Open()
        Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub [Stop]()
        Port.Close()
    End Sub

    Private Shared Function Fcs(ByVal s As String) As String
        Dim x As Integer
        For Each c As Char In s
            x = x Xor AscW(c)
        Next
        Return x.ToString("X2")
    End Function

    Private Sub Serve()
        Try
            Do
                Dim l As String = Port.ReadLine
                If l.Length < 9 OrElse l(0) <> "@"c OrElse Not l.EndsWith("*") OrElse CInt(l.Substring(1, 2)) <> Unit Then Continue Do
                Dim head As String = l.Substring(0, 5), text As String = l.Substring(5, l.Length - 8), code As String = "00", data As String = ""
                If Fcs(l.Substring(0, l.Length - 3)) <> l.Substring(l.Length - 3, 2) Then
                    code = "13"
                ElseIf Not Words.ContainsKey(l(4)) Or "RW".IndexOf(l(3)) < 0 Then
                    code = "16"
                Else
                    Dim table() As UShort = Words(l(4)), addr As Integer = CInt(text.Substring(0, 4))
                    SyncLock table
                        If l(3) = "R"c Then
                            For i As Integer = 0 To CInt(text.Substring(4, 4)) - 1
                                data &= table(addr + i).ToString("X4")
                            Next
                        Else
                            For i As Integer = 0 To (text.Length - 4) \ 4 - 1
                                table(addr + i) = Convert.ToUInt16(text.Substring(4 + i * 4, 4), 16)
                            Next
                        End If
                    End SyncLock
                End If
                Dim a As String = head & code & data
                Port.Write(a & Fcs(a) & "*" & vbCr)
            Loop
        Catch ex As Exception
        End Try
    End Sub
End Class
