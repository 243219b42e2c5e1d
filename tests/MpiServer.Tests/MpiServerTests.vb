Imports Xunit

Public Class MpiServerTests
    ''' <summary>An MPI network that Tag_Creator builds from the project folder and connects through
    ''' the MPI adapter stand-in on a pseudo-terminal pair reads a word holding DLE bytes, a counter
    ''' and an input bit from the PLC at MPI address 2, and a written marker bit reaches it.</summary>
    <Fact>
    Public Sub ExchangesTagValuesWithPlcBehindMpiAdapter()
        Dim line As New PtyLine
        Dim adapter As New MpiDevice.MpiAdapter
        Dim plc As New S7Device.S7Plc
        adapter.Plcs(2) = plc
        plc.Area(&H84, 10)(0) = &H10 : plc.Area(&H84, 10)(1) = &H10
        plc.Area(&H84, 10)(2) = 1 : plc.Area(&H84, 10)(3) = &H23
        plc.Area(&H81)(0) = 2
        adapter.Start(line.B)
        Dim folder As String = NewProject({"Mpi Network / 1", "Flow", "Usigned int16"}, {"Mpi Network / 1", "Pieces", "Usigned int16"}, {"Mpi Network / 1", "Door", "Boolean"}, {"Mpi Network / 1", "Start", "Boolean"})
        NetworkFile(folder & "MpiNet_1.mpi", line.A & ",38400,0", "2|G1|100|DB10.DBW0|Flow|Usigned int16|0", "2|G1|100|DB10.DBW2|Pieces|Counter|0", "2|G1|100|I0.1|Door|Boolean|False", "2|G1|100|M1.0|Start|Boolean|False")
        Try
            BuildAndConnect("Mpi")
            Assert.True(Until(Function() Value(0) = "4112" And Value(1) = "123" And Value(2) = "1"))
            WriteTag(3, "1")
            Assert.True(Until(Function() plc.Area(&H83)(1) = 1))
        Finally
            Disconnect("Mpi")
            adapter.Stop()
            line.Dispose()
        End Try
    End Sub
End Class
