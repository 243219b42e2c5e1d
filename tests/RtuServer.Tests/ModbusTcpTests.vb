Imports System.Net
Imports System.Net.Sockets
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class ModbusTcpTests
    ''' <summary>The program's own Modbus TCP slave (ControlPanel CheckBox19) serves the internal
    ''' tag Level at 40001; a Modbus TCP network that Tag_Creator builds from the project folder
    ''' and connects reads it into its tag Copy, and a write of Copy reaches Level through the
    ''' slave.</summary>
    <Fact>
    Public Sub ExchangesTagValuesWithProgramsModbusTcpSlave()
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        Dim folder As String = NewProject({"Internal", "Level", "Usigned int16", "40001"}, {"Rtu Network / 1", "Copy", "Usigned int16"})
        Grid.Rows(0).Cells(3).Value = "321"
        NetworkFile(folder & "RtuNet_1.rtu", "127.0.0.1:" & port, "1|G1|100|40001|Copy|Usigned int16|0")
        Dim cp As Object = Form("ControlPanel")
        CType(GetM(cp, "NumericUpDown21"), NumericUpDown).Value = port
        CType(GetM(cp, "CheckBox20"), CheckBox).Checked = True
        CType(GetM(cp, "CheckBox19"), CheckBox).Checked = True
        Try
            BuildAndConnect("Rtu")
            Assert.True(Until(Function() Value(1) = "321"))
            WriteTag(1, "55")
            Assert.True(Until(Function() Value(0) = "55"))
        Finally
            Disconnect("Rtu")
            CType(GetM(cp, "CheckBox19"), CheckBox).Checked = False
        End Try
    End Sub
End Class
