Imports Xunit

Public Class ProfinetTests
    ''' <summary>A Profinet network that Tag_Creator builds from the project folder and connects
    ''' reads a word and a bit from the S7 stand-in, and a written real reaches its data block.</summary>
    <Fact>
    Public Sub ExchangesTagValuesWithS7Plc()
        Dim plc As New S7Device.S7Plc
        plc.Start()
        plc.Area(&H84, 1)(2) = &H12 : plc.Area(&H84, 1)(3) = &H34
        plc.Area(&H83)(0) = 4
        Dim folder As String = NewProject({"Profinet / 1", "Speed", "Signed int16"}, {"Profinet / 1", "Run", "Boolean"}, {"Profinet / 1", "Total", "Floatpoint"})
        NetworkFile(folder & "Profinet_1.pnt", "127.0.0.1:" & plc.Port & ",0,2", "|G1|100|DB1.DBW2|Speed|Signed int16|0||1", "|G1|100|M0.2|Run|Boolean|False||1", "|G1|100|DB1.DBD4|Total|Floatpoint|0||1")
        Try
            BuildAndConnect("Profinet")
            Assert.True(Until(Function() Value(0) = "4660" And Value(1) = "1"))
            WriteTag(2, "1.5")
            Assert.True(Until(Function() plc.Area(&H84, 1).Skip(4).Take(4).SequenceEqual(New Byte() {&H3F, &HC0, 0, 0})))
        Finally
            Disconnect("Profinet")
            plc.Stop()
        End Try
    End Sub
End Class
