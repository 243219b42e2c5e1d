' Stand-in for the serial MPI adapter with S7-300/400 PLCs on its MPI bus, at one end of a socat
' pseudo-terminal pair: takes the 3964R frames the driver sends (STX/DLE, DLE doubling, DLE ETX,
' XOR block check), answers adapter init, PLC connect and S7 data frames (the S7 jobs answered by
' S7Device's S7Plc at that MPI address) and takes the driver's acknowledgements.
Imports System.IO.Ports
Imports System.Threading
Imports S7Device

Public Class MpiAdapter
    ''' <summary>The PLCs on the bus by MPI address.</summary>
    Public ReadOnly Plcs As New Dictionary(Of Integer, S7Plc)
    Private Port As SerialPort
    Private Const STX As Byte = 2, ETX As Byte = 3, DLE As Byte = &H10

    Public Sub Start(ByVal portName As String)
        Port = New SerialPort(portName, 38400, Parity.Odd, 8, StopBits.One)
        Port.Open()
        Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub [Stop]()
        Port.Close()
    End Sub

    Private Sub Serve()
        Try
            Do
                Dim f() As Byte = RecvFrame()
                If f Is Nothing OrElse f.Length < 3 Then Continue Do
                If f(0) = 1 Then SendFrame({1, f(1), &H20}) : Continue Do
                Dim plc As S7Plc = Nothing
                If f(0) <> 4 OrElse f.Length < 4 OrElse Not Plcs.TryGetValue(f(1) And &H7F, plc) Then Continue Do
                If f(3) = &HE0 Then
                    SendFrame({4, f(2), f(1), &HD0})
                ElseIf f(3) = &HF1 Then
                    SendFrame(New Byte() {4, f(2), f(1), &HF1, f(4)}.Concat(plc.Answer(f.Skip(5).ToArray)).ToArray)
                End If
            Loop
        Catch ex As Exception
        End Try
    End Sub

    Private Function RecvFrame() As Byte()
        Do Until Port.ReadByte = STX
        Loop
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
        Dim x As Byte
        For Each c As Byte In raw
            x = x Xor c
        Next
        If Port.ReadByte <> x Then Port.Write({&H15}, 0, 1) : Return Nothing
        Port.Write({DLE}, 0, 1)
        Return data.ToArray
    End Function

    Private Sub SendFrame(ByVal payload() As Byte)
        Port.Write({STX}, 0, 1)
        If Port.ReadByte <> DLE Then Exit Sub
        Dim l As New List(Of Byte)
        For Each c As Byte In payload
            l.Add(c)
            If c = DLE Then l.Add(DLE)
        Next
        l.Add(DLE) : l.Add(ETX)
        Dim x As Byte
        For Each c As Byte In l
            x = x Xor c
        Next
        l.Add(x)
        Port.Write(l.ToArray, 0, l.Count)
        Port.ReadByte()
    End Sub
End Class
