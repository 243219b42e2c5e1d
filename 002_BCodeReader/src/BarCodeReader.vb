''' <summary>
''' Connects a barcode scanner on a serial port and reports each scanned value through the
''' ReadBarcode_ event, tagged with Tag_Index. Start reads its port settings from Port_Set, a
''' semicolon-separated list. A 10 ms timer drains the port about 40 ms after data arrives and cuts
''' each value at a terminator character. Text without that terminator is kept in PendingBuffer and
''' joined to the next read. An optional second timer keeps sending a wake character while no read
''' is pending.
''' </summary>
Public Class BarCodeReader
    Public Port_Set As String
    Public Template_Name As String
    Public Tag_Index As UInt32

    Private Port_Settings() As String
    Private TimeOutSyc As Boolean
    Private PollSyc As Byte
    Public BarcodeVar As Boolean
    Public BarcodeValue As String
    Private PendingBuffer As String = ""

    Public Shadows Event ReadBarcode_(ByVal sender As Object, ByVal TagId As UInt32, ByVal Value As String)

    Private Sub BarCodeReader_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Start()
    End Sub
    Public Sub Start()
        Try
            ' Load starts the reader, and its host may call Start again: the port is opened once.
            If SerialPort2.IsOpen Then Exit Sub
            Port_Settings = Split(Port_Set, ";")
            ' Fields are, in order: port, baud, parity, handshake, data bits, stop bits, encoding,
            ' terminator code, wake on, wake code, wake seconds. With fewer than 11 fields the
            ' port stays closed and no timer runs.
            If Port_Settings.Length < 11 Then Exit Sub
            SerialPort2.PortName = Port_Settings(0)
            SerialPort2.BaudRate = CInt(Port_Settings(1))
            If Port_Settings(2) = "Even" Then SerialPort2.Parity = IO.Ports.Parity.Even
            If Port_Settings(2) = "Mark" Then SerialPort2.Parity = IO.Ports.Parity.Mark
            If Port_Settings(2) = "None" Then SerialPort2.Parity = IO.Ports.Parity.None
            If Port_Settings(2) = "Odd" Then SerialPort2.Parity = IO.Ports.Parity.Odd
            If Port_Settings(2) = "Space" Then SerialPort2.Parity = IO.Ports.Parity.Space
            ' The number is taken as the StopBits enum value, so 1 gives One and 2 gives Two.
            SerialPort2.StopBits = CType(CInt(Port_Settings(5)), IO.Ports.StopBits)
            SerialPort2.DataBits = CInt(Port_Settings(4))
            If Port_Settings(3) = "None" Then SerialPort2.Handshake = IO.Ports.Handshake.None
            If Port_Settings(3) = "XOnXOff" Then SerialPort2.Handshake = IO.Ports.Handshake.XOnXOff
            If Port_Settings(3) = "RequestToSend" Then SerialPort2.Handshake = IO.Ports.Handshake.RequestToSend
            If Port_Settings(3) = "ReqToSend XOnXOff" Then SerialPort2.Handshake = IO.Ports.Handshake.RequestToSendXOnXOff
            ' Default is set first, so an unrecognised encoding name leaves Default in place.
            SerialPort2.Encoding = System.Text.Encoding.Default
            If Port_Settings(6) = "ASCII" Then SerialPort2.Encoding = System.Text.Encoding.ASCII
            If Port_Settings(6) = "Default" Then SerialPort2.Encoding = System.Text.Encoding.Default
            If Port_Settings(6) = "BigEndianUnicode" Then SerialPort2.Encoding = System.Text.Encoding.BigEndianUnicode
            If Port_Settings(6) = "Unicode" Then SerialPort2.Encoding = System.Text.Encoding.Unicode
            If Port_Settings(6) = "UTF32" Then SerialPort2.Encoding = System.Text.Encoding.UTF32
            If Port_Settings(6) = "UTF8" Then SerialPort2.Encoding = System.Text.Encoding.UTF8
            SerialPort2.Open()
            If CBool(Port_Settings(8)) Then
                ' A wake interval of 0 becomes 600 seconds; "0.5" gives a 500 ms interval.
                If Port_Settings(10) = 0 Then Port_Settings(10) = 600
                SerialPort2.Write(CStr(Chr(CInt(Port_Settings(9)))))
                WakeUp.Interval = CInt(CDbl(Port_Settings(10)) * 1000)
                WakeUp.Enabled = True
            End If
            TimeOutSyc = False
            BarCodeRead.Interval = 10
            BarCodeRead.Enabled = True
        Catch ex As Exception
            ' Bad numbers in the settings or a port that fails to open end up here, and any step
            ' after the failure is skipped.
            MsgBox(ex.Message & "   Barcode Reader, Template: " + Template_Name)
        End Try
    End Sub

    Private Sub WakeUp_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WakeUp.Tick
        ' No wake character is sent while received data is waiting to be read.
        If TimeOutSyc = False Then SerialPort2.Write(CStr(Chr(CInt(Port_Settings(9)))))
    End Sub

    Private Sub BarCodeRead_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BarCodeRead.Tick
        Dim Buffer As String, Value As String, Ptr As Integer

        Try
        ' DataReceived only sets this flag. Reading waits four 10 ms ticks after it, about 40 ms,
        ' so the scanner can finish sending before ReadExisting.
        ' Mono raises no DataReceived, so bytes already waiting set the flag here as well.
        If TimeOutSyc = False AndAlso SerialPort2.BytesToRead > 0 Then TimeOutSyc = True
        If TimeOutSyc = False Then Exit Sub
        PollSyc += CByte(1)
        If PollSyc < 4 Then Exit Sub
        TimeOutSyc = False
        PollSyc = 0

        ' Text left over from an earlier read that had no terminator is put in front of the new
        ' text.
        Buffer = PendingBuffer & SerialPort2.ReadExisting()
        PendingBuffer = ""
        If Buffer = "" Then Exit Sub

        ' With terminator 13, the text "ABC", CR, "D" gives the value "ABC", and the "D" after the
        ' terminator is dropped. A terminator code of 0 passes the whole buffer through as the
        ' value.
        If CDbl(Port_Settings(7)) > 0 Then
            For Ptr = 1 To Buffer.Length
                If CDbl(Port_Settings(7)) = Asc(Mid(Buffer, Ptr, 1)) Then
                    Value = Mid(Buffer, 1, Ptr - 1)
                    GoTo RemoveSuffix_Exit
                End If
            Next
            ' No terminator yet, so the value is held until more data arrives.
            PendingBuffer = Buffer
            Exit Sub
        Else
            Value = Buffer
        End If

RemoveSuffix_Exit:

        RaiseEvent ReadBarcode_(Me, Tag_Index, Value)

        Catch Ex As Exception
            MsgBox(Ex.ToString + " " + Ex.Message)
        End Try
    End Sub

    Private Sub SerialPort2_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort2.DataReceived
        TimeOutSyc = True
    End Sub

End Class
