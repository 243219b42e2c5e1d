Imports System.Net.Sockets
Imports Xunit
Imports DralaLio

' The Modbus TCP slave's writes, through the program's own forms (default instances).
Public Class ServersTests

    Private Shared Function Forms() As DralaLio.My.MyProject.MyForms
        Return DralaLio.My.MyProject.Forms
    End Function

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim p As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Return p
    End Function

    <Fact>
    Public Sub ModbusSlaveWriteSingleRegisterReachesTheTag()
        Dim g As DataGridView = Forms.Tag_Creator.DataGridView1
        g.Rows.Clear()
        For i As Integer = 1 To 6
            g.Rows.Add("Internal", "Tag_" & i, "Usigned int16", "0", "Not Historical", "", "", "")
        Next
        Forms.Tag_Creator.tag_say()
        Tag_Creator.TagTableModbus(40001) = 6
        Tag_Creator.TagTableModbusType(40001) = "Usigned int16"
        Forms.Tag_Creator.Connected = True
        Dim port As Integer = FreePort()
        Forms.ControlPanel.NumericUpDown21.Value = port
        Forms.ControlPanel.CheckBox20.Checked = True
        ControlPanel.ModbusDisableden = False
        ' The program starts the slave on its UI thread, whose context the sessions post to.
        Dim old = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        ModbusTcpSlave.Main()
        Try
            ' FC6, register 0 (40001) = 0x1234: the reply echoes the request.
            Dim q() As Byte = {0, 1, 0, 0, 0, 6, 1, 6, 0, 0, &H12, &H34}
            Using c As New TcpClient("127.0.0.1", port)
                Dim s As NetworkStream = c.GetStream()
                s.ReadTimeout = 5000
                s.Write(q, 0, q.Length)
                Dim buf(11) As Byte
                Assert.Equal(12, s.Read(buf, 0, 12))
                Assert.Equal(q, buf)
            End Using
            ' The slave's timer, on this thread, hands the value to the tag.
            Dim t As Date = Now.AddSeconds(5)
            While Tag_Creator.TagTableTagValue(5) <> "4660" AndAlso Now < t
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
            Assert.Equal("4660", CStr(Tag_Creator.TagTableTagValue(5)))
        Finally
            ControlPanel.ModbusDisableden = True
            ModbusTcpSession.tcpListener.Stop()
            Forms.Tag_Creator.Connected = False
            Threading.SynchronizationContext.SetSynchronizationContext(old)
        End Try
    End Sub

End Class
