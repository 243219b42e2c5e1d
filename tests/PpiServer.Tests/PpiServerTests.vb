Imports System.IO
Imports Xunit
Imports PpiDevice

Public Class PpiServerTests

    ' A network saved the way PpiServer saves it: port, baud, PC address, poll time; one station at
    ' PPI address 2, one group, a word, a signed word and a bit of V memory.
    Private Shared Function Loaded(ByVal file As String) As Global.PpiServer.PpiServer
        Dim m As New Global.PpiServer.PpiServer
        Dim host As New Form
        host.Controls.Add(m)
        host.Show()
        m.LoadSettings_ = file
        Return m
    End Function

    Private Shared Function Project(ByVal port As String) As String
        Dim st As String = "Station 1'Adress 2"
        Dim f As String = Path.GetTempFileName()
        File.WriteAllLines(f, {"D¶1¶1¶1¶1¶1¶1¶", "A¶Ppi Net.'" & port & ",9600,0,50", "B¶" & st, "C¶Group 1'Cycle 1",
            "Tag¶" & st & "¶Group 1¶Cycle 1¶VW 100¶Tag_1¶Usigned int16¶0¶", "Tag¶" & st & "¶Group 1¶Cycle 1¶VW 102¶Tag_2¶Signed int16¶0¶",
            "Tag¶" & st & "¶Group 1¶Cycle 1¶V 104.3¶Tag_3¶Boolean¶False¶"})
        Return f
    End Function

    Private Shared Function Driver(ByVal port As String, ByVal values As Dictionary(Of UInteger, String)) As Global.PpiServer.PpiServer
        Dim m = Loaded(Project(port))
        AddHandler m.ReadValue_, Sub(s, id, v) values(id) = v
        m.MainTagIndex = {0, 1, 2}
        m.Connect_ = True
        Return m
    End Function

    <Fact>
    Public Sub ReadsAndWritesMemoryOfThePlc()
        Using line As New PtyLine
            Dim plc As New PpiPlc
            Dim v() As Byte = plc.Area(132)
            v(100) = &H4 : v(101) = &HD2 : v(102) = &HFF : v(103) = &HFE : v(104) = &H8
            plc.Start(line.B)
            Dim values As New Dictionary(Of UInteger, String)
            Dim m = Driver(line.A, values)
            Assert.True(PtyLine.WaitFor(Function() values.Count = 3), "no values read")
            Assert.Equal("1234", values(0))
            Assert.Equal("-2", values(1))
            Assert.Equal("True", values(2))

            ' Writing a tag sends the write frame; the PLC takes the value into VW 102.
            m.Value_(1) = "-300"
            Assert.True(PtyLine.WaitFor(Function() v(102) = &HFE AndAlso v(103) = &HD4), "write frame not taken")
            m.Connect_ = False
        End Using
    End Sub

    <Fact>
    Public Sub SilentStationRaisesTimeOut()
        Using line As New PtyLine
            Dim plc As New PpiPlc With {.Station = 5}
            plc.Start(line.B)
            Dim timedOut As String = Nothing
            Dim m = Driver(line.A, New Dictionary(Of UInteger, String))
            AddHandler m.TimeOut_, Sub(s, name) timedOut = name
            Assert.True(PtyLine.WaitFor(Function() timedOut IsNot Nothing), "no TimeOut_")
            Assert.Equal("Station 1", timedOut)
            m.Connect_ = False
        End Using
    End Sub

    <Fact>
    Public Sub EditorSavesAndReloadsItsNetwork()
        Dim first = Loaded(Project("/dev/ttyS9"))
        Dim saved As String = Path.GetTempFileName()
        first.SaveSettings_(saved)
        Dim second = Loaded(saved)
        Dim again As String = Path.GetTempFileName()
        second.SaveSettings_(again)
        Assert.Equal(File.ReadAllLines(saved), File.ReadAllLines(again))
        Assert.Contains("A¶Ppi Net.'/dev/ttyS9,9600,0,50", File.ReadAllLines(again))
        Dim tags = CType(second.TagList_(), String(,))
        Assert.Equal({"V 104.3", "Tag_3", "Boolean"}, {tags(3, 2), tags(4, 2), tags(5, 2)})
    End Sub

    ' A write queued while a read's frame is on the line goes out after that read's answer.
    <Fact>
    Public Sub WriteQueuedDuringAReadReachesThePlc()
        Using line As New PtyLine
            Dim plc As New PpiPlc
            Dim v() As Byte = plc.Area(132)
            plc.Start(line.B)
            Dim values As New Dictionary(Of UInteger, String)
            Dim m = Driver(line.A, values)
            Dim stepField = GetType(Global.PpiServer.PpiServer).GetField("Step_", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Assert.True(PtyLine.WaitFor(Function() values.Count = 3 AndAlso CInt(stepField.GetValue(m)) <> 0), "no read on the line")
            m.Value_(1) = "77"
            Assert.True(PtyLine.WaitFor(Function() v(102) = 0 AndAlso v(103) = 77), "write frame not sent")
            m.Connect_ = False
        End Using
    End Sub
End Class
