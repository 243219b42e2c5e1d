Imports System.IO
Imports System.IO.Ports
Imports Xunit

Public Class RtuSlaveTests

    ' Modbus CRC-16 (polynomial A001, start FFFF), low byte first on the line.
    Private Shared Function WithCrc(ByVal ParamArray f() As Byte) As Byte()
        Dim crc As Integer = &HFFFF
        For Each b As Byte In f
            crc = crc Xor b
            For i As Integer = 1 To 8
                If (crc And 1) = 1 Then crc = (crc >> 1) Xor &HA001 Else crc >>= 1
            Next
        Next
        Return f.Concat({CByte(crc And &HFF), CByte(crc >> 8)}).ToArray()
    End Function

    ' The master writes a request and collects the answer of the expected length.
    Private Shared Function Ask(ByVal master As SerialPort, ByVal expected As Integer, ByVal ParamArray request() As Byte) As Byte()
        master.Write(WithCrc(request), 0, request.Length + 2)
        Dim got As New List(Of Byte)
        PtyLine.WaitFor(Function()
                            Do While master.BytesToRead > 0
                                got.Add(CByte(master.ReadByte()))
                            Loop
                            Return got.Count >= expected
                        End Function)
        Return got.ToArray()
    End Function

    ' Slave address 1 with two holding registers, saved the way RtuSlave saves them.
    Private Shared Function Project(ByVal port As String) As String
        Dim f As String = Path.GetTempFileName()
        Dim table As String = "Analog Holding Registers (40001-49999)"
        File.WriteAllLines(f, {"D¶1¶1¶1¶1¶1¶1¶", "A¶Station 1'" & port & ",9600,None,1,None,1,FH", "B¶" & table,
            "Tag¶" & table & "¶40001¶Tag_1¶Usigned int16¶1234¶¶¶", "Tag¶" & table & "¶40002¶Tag_2¶Signed int16¶-2¶¶¶"})
        Return f
    End Function

    Private Shared Function Loaded(ByVal file As String) As Global.RtuSlave.RtuSlave
        Dim slave As New Global.RtuSlave.RtuSlave
        Dim host As New Form
        host.Controls.Add(slave)
        host.Show()
        slave.LoadSettings_ = file
        Return slave
    End Function

    <Fact>
    Public Sub AnswersReadsAndTakesWritesOfAModbusMaster()
        Using line As New PtyLine
            Dim slave = Loaded(Project(line.A))
            Dim values As New Dictionary(Of UInteger, String)
            AddHandler slave.ReadValue_, Sub(s, id, v) values(id) = v
            slave.MainTagIndex = {0, 1}
            slave.Connect_ = True
            Using master As New SerialPort(line.B, 9600)
                master.Open()
                ' FC3: read 2 holding registers from 0; the answer carries both values and a good CRC.
                Dim answer() As Byte = Ask(master, 9, 1, 3, 0, 0, 0, 2)
                Assert.Equal(WithCrc(1, 3, 4, &H4, &HD2, &HFF, &HFE), answer)

                ' FC6: write register 1; the request is echoed and the tag takes the value.
                answer = Ask(master, 8, 1, 6, 0, 1, &HFE, &HD4)
                Assert.Equal(WithCrc(1, 6, 0, 1, &HFE, &HD4), answer)
                Assert.Equal("-300", values(1))

                ' FC16: write both registers.
                answer = Ask(master, 8, 1, 16, 0, 0, 0, 2, 4, 0, 7, 0, 8)
                Assert.Equal(WithCrc(1, 16, 0, 0, 0, 2), answer)
                Assert.Equal("7", values(0))
                Assert.Equal("8", values(1))

                ' A request with a broken CRC gets no answer.
                Dim bad() As Byte = WithCrc(1, 3, 0, 0, 0, 2)
                bad(7) = bad(7) Xor &HFF
                master.Write(bad, 0, 8)
                Assert.False(PtyLine.WaitFor(Function() master.BytesToRead > 0, 500))
            End Using
            slave.Connect_ = False
        End Using
    End Sub

    <Fact>
    Public Sub EditorSavesAndReloadsItsStation()
        Dim first = Loaded(Project("/dev/ttyS9"))
        Dim saved As String = Path.GetTempFileName()
        first.SaveSettings_(saved)
        Dim second = Loaded(saved)
        Dim again As String = Path.GetTempFileName()
        second.SaveSettings_(again)
        Assert.Equal(File.ReadAllLines(saved), File.ReadAllLines(again))
        Assert.Contains("A¶Station 1'/dev/ttyS9,9600,None,1,None,1,FH", File.ReadAllLines(again))
        Dim tags = CType(second.TagList_(), String(,))
        Assert.Equal({"40002", "Tag_2", "Signed int16", "-2"}, {tags(1, 1), tags(2, 1), tags(3, 1), tags(4, 1)})
    End Sub
    <Fact>
    Public Sub LongBcdTagTakesAndAnswersATopDigitOf8()
        Using line As New PtyLine
            Dim f As String = Path.GetTempFileName()
            Dim table As String = "Analog Holding Registers (40001-49999)"
            File.WriteAllLines(f, {"D¶1¶1¶1¶1¶1¶1¶", "A¶Station 1'" & line.A & ",9600,None,1,None,1,FH", "B¶" & table,
                "Tag¶" & table & "¶40001¶Tag_1¶Long Bcd¶1234¶¶¶"})
            Dim slave = Loaded(f)
            Dim values As New Dictionary(Of UInteger, String)
            AddHandler slave.ReadValue_, Sub(s, id, v) values(id) = v
            slave.MainTagIndex = {0}
            slave.Connect_ = True
            Using master As New SerialPort(line.B, 9600)
                master.Open()
                ' FC6 on the high word (FH), then on the low word: the digits become 80001234, then 80005678.
                Assert.Equal(WithCrc(1, 6, 0, 0, &H80, 0), Ask(master, 8, 1, 6, 0, 0, &H80, 0))
                Assert.Equal("80001234", values(0))
                Assert.Equal(WithCrc(1, 6, 0, 1, &H56, &H78), Ask(master, 8, 1, 6, 0, 1, &H56, &H78))
                Assert.Equal("80005678", values(0))
                ' FC3 reads the same BCD digits back.
                Assert.Equal(WithCrc(1, 3, 4, &H80, 0, &H56, &H78), Ask(master, 9, 1, 3, 0, 0, 0, 2))
            End Using
            slave.Connect_ = False
        End Using
    End Sub
End Class
