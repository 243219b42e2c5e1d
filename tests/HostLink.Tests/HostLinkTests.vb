Imports Xunit

Public Class HostLinkTests
    ''' <summary>A Host Link network that Tag_Creator builds from the project folder and connects
    ''' over a pseudo-terminal pair reads a DM word, a low-word-first double word and a CIO bit
    ''' from the Omron stand-in, and a written BCD value reaches its DM area.</summary>
    <Fact>
    Public Sub ExchangesTagValuesWithHostLinkPlc()
        Dim line As New PtyLine
        Dim plc As New HostLinkDevice.HostLinkPlc With {.Unit = 1}
        plc.Words("D"c)(100) = 1234
        plc.Words("D"c)(200) = &H7960 : plc.Words("D"c)(201) = &HFFFE
        plc.Words("R"c)(10) = &H20
        plc.Start(line.B)
        Dim folder As String = NewProject({"Hostlink / 1", "Level", "Usigned int16"}, {"Hostlink / 1", "Count", "Signed int32"}, {"Hostlink / 1", "Pump", "Boolean"}, {"Hostlink / 1", "Recipe", "Usigned int16"})
        NetworkFile(folder & "Hostlink_1.hst", line.A & ",9600,7,Even,Two", "1|G1|100|DM100|Level|Usigned int16|0", "1|G1|100|DM200|Count|Signed int32|0", "1|G1|100|CIO10.05|Pump|Boolean|False", "1|G1|100|DM300|Recipe|Bcd|0")
        Try
            BuildAndConnect("Hostlink")
            Assert.True(Until(Function() Value(0) = "1234" And Value(1) = "-100000" And Value(2) = "1"))
            WriteTag(3, "1234")
            Assert.True(Until(Function() plc.Words("D"c)(300) = &H1234))
        Finally
            Disconnect("Hostlink")
            plc.Stop()
            line.Dispose()
        End Try
    End Sub
End Class
