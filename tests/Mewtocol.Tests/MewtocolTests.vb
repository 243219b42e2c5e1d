Imports System.IO
Imports Xunit
Imports MewtocolDevice

Public Class MewtocolTests

    ' A network saved the way Mewtocol_ saves it: port, baud, parity, stop, data, flow, poll, timeout;
    ' one station (PLC station 1, 2 retries), one group, two data words.
    Private Shared Function Project(ByVal port As String, ByVal station As Integer) As String
        Dim st As String = "Station 1'" & station & ",2"
        Dim f As String = Path.GetTempFileName()
        File.WriteAllLines(f, {"D¶1¶1¶1¶1¶1¶1¶", "A¶Mewtocol'" & port & ",9600,Odd,1,8,None,50,300", "B¶" & st, "C¶Group 1'Cycle 1",
            "Tag¶" & st & "¶Group 1¶Cycle 1¶DW 100¶Tag_1¶Usigned int16¶0¶", "Tag¶" & st & "¶Group 1¶Cycle 1¶DW 101¶Tag_2¶Signed int16¶0¶"})
        Return f
    End Function

    Private Shared Function Loaded(ByVal file As String) As Mewtocol.Mewtocol_
        Dim m As New Mewtocol.Mewtocol_
        Dim host As New Form
        host.Controls.Add(m)
        host.Show()
        m.LoadSettings_ = file
        Return m
    End Function

    Private Shared Function Driver(ByVal port As String, ByVal station As Integer, ByVal values As Dictionary(Of UInteger, String)) As Mewtocol.Mewtocol_
        Dim m = Loaded(Project(port, station))
        AddHandler m.ReadValue_, Sub(s, id, v) values(id) = v
        m.MainTagIndex = {0, 1}
        m.Connect_ = True
        Return m
    End Function

    <Fact>
    Public Sub ReadsAndWritesRegistersOfThePlc()
        Using line As New PtyLine
            Dim plc As New MewtocolPlc
            plc.Registers("D100") = 1234
            plc.Registers("D101") = &HFFFE
            plc.Start(line.B)
            Dim values As New Dictionary(Of UInteger, String)
            Dim m = Driver(line.A, 1, values)
            Assert.True(PtyLine.WaitFor(Function() values.ContainsKey(0) AndAlso values.ContainsKey(1)), "no values read")
            Assert.Equal("1234", values(0))
            Assert.Equal("-2", values(1))

            ' Writing a tag sends the WD frame; the PLC takes the value into D101.
            m.Value_(1) = "-300"
            Assert.True(PtyLine.WaitFor(Function() plc.Registers("D101") = CUShort(65536 - 300)), "write frame not taken")
            m.Connect_ = False
        End Using
    End Sub

    <Fact>
    Public Sub ReadsABitThatEndsItsGroupBeforeAnotherGroup()
        Using line As New PtyLine
            Dim plc As New MewtocolPlc
            plc.Registers("R1") = &H4
            plc.Registers("D100") = 1234
            plc.Start(line.B)
            Dim st As String = "Station 1'1,2"
            Dim f As String = Path.GetTempFileName()
            File.WriteAllLines(f, {"D¶1¶1¶1¶1¶1¶1¶", "A¶Mewtocol'" & line.A & ",9600,Odd,1,8,None,50,300", "B¶" & st, "C¶Group 1'Cycle 1", "C¶Group 2'Cycle 1",
                "Tag¶" & st & "¶Group 1¶Cycle 1¶R 1.2¶Tag_1¶Boolean¶False¶", "Tag¶" & st & "¶Group 2¶Cycle 1¶DW 100¶Tag_2¶Usigned int16¶0¶"})
            Dim values As New Dictionary(Of UInteger, String)
            Dim m = Loaded(f)
            AddHandler m.ReadValue_, Sub(s, id, v) values(id) = v
            m.MainTagIndex = {0, 1}
            m.Connect_ = True
            Assert.True(PtyLine.WaitFor(Function() values.ContainsKey(1)), "no values read")
            Assert.True(PtyLine.WaitFor(Function() values.ContainsKey(0) AndAlso values(0) = "True"), "bit R 1.2 not read")
            m.Connect_ = False
        End Using
    End Sub

    <Fact>
    Public Sub ReadsTimerContactsAcrossAWordBoundary()
        Using line As New PtyLine
            Dim plc As New MewtocolPlc
            plc.Registers("T0") = &H8000
            plc.Registers("T1") = &H1
            plc.Start(line.B)
            Dim st As String = "Station 1'1,2"
            Dim f As String = Path.GetTempFileName()
            File.WriteAllLines(f, {"D¶1¶1¶1¶1¶1¶1¶", "A¶Mewtocol'" & line.A & ",9600,Odd,1,8,None,50,300", "B¶" & st, "C¶Group 1'Cycle 1",
                "Tag¶" & st & "¶Group 1¶Cycle 1¶T 15¶Tag_1¶Boolean¶False¶", "Tag¶" & st & "¶Group 1¶Cycle 1¶T 16¶Tag_2¶Boolean¶False¶"})
            Dim values As New Dictionary(Of UInteger, String)
            Dim m = Loaded(f)
            AddHandler m.ReadValue_, Sub(s, id, v) values(id) = v
            m.MainTagIndex = {0, 1}
            m.Connect_ = True
            Assert.True(PtyLine.WaitFor(Function() values.ContainsKey(0) AndAlso values(0) = "True"), "contact T 15 not read")
            Assert.True(PtyLine.WaitFor(Function() values.ContainsKey(1) AndAlso values(1) = "True"), "contact T 16 not read")
            m.Connect_ = False
        End Using
    End Sub

    <Fact>
    Public Sub SilentStationRaisesTimeOut()
        Using line As New PtyLine
            Dim plc As New MewtocolPlc
            plc.Start(line.B)
            Dim timedOut As String = Nothing
            Dim m = Driver(line.A, 7, New Dictionary(Of UInteger, String))
            AddHandler m.TimeOut_, Sub(s, name) timedOut = name
            Assert.True(PtyLine.WaitFor(Function() timedOut IsNot Nothing), "no TimeOut_")
            Assert.Equal("Station 1", timedOut)
            m.Connect_ = False
        End Using
    End Sub

    <Fact>
    Public Sub EditorSavesAndReloadsItsNetwork()
        Dim first = Loaded(Project("/dev/ttyS9", 1))
        Dim saved As String = Path.GetTempFileName()
        first.SaveSettings_(saved)
        Dim second = Loaded(saved)
        Dim again As String = Path.GetTempFileName()
        second.SaveSettings_(again)
        Assert.Equal(File.ReadAllLines(saved), File.ReadAllLines(again))
        Assert.Contains("A¶Mewtocol'/dev/ttyS9,9600,Odd,1,8,None,50,300", File.ReadAllLines(again))
        Dim tags = CType(second.TagList_(), String(,))
        Assert.Equal({"DW 101", "Tag_2", "Signed int16"}, {tags(3, 1), tags(4, 1), tags(5, 1)})
    End Sub
End Class
