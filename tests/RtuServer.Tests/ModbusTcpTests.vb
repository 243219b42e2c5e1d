Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Xunit
Imports DralaLio

Public Class ModbusTcpTests
    ''' <summary>The program's own Modbus TCP slave (ControlPanel CheckBox19) serves the internal
    ''' tag Level at 40001; a Modbus TCP network built by Tag_Creator from the project folder
    ''' (RtuNetYap) and connected through connection_ac reads it into its tag Copy, and a write of
    ''' Copy (ValueWriteToPlc) reaches Level through the slave.</summary>
    <Fact>
    Public Sub ExchangesTagValuesWithProgramsModbusTcpSlave()
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        Dim forms As DralaLio.My.MyProject.MyForms = DralaLio.My.MyProject.Forms
        Dim tc As Tag_Creator = forms.Tag_Creator, cp As ControlPanel = forms.ControlPanel
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        Dim dir As String = Path.Combine(Path.GetTempPath, "rtutcp" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        forms.AnaSayfa.OpenFileDialog1.FileName = Path.Combine(dir, "Plant.prj")
        Dim s As String = ChrW(182)
        File.WriteAllLines(Path.Combine(dir, "Plant") & "\RtuNet_1.rtu", {"D" & s & "0" & s & "0" & s & "0" & s & "0" & s & "1" & s & "1" & s, "A" & s & "127.0.0.1:" & port, "B" & s & "1", "C" & s & "G1'100",
            "Tag" & s & "1" & s & "G1" & s & "100" & s & "40001" & s & "Copy" & s & "Usigned int16" & s & "0" & s})
        tc.DataGridView1.Rows.Clear()
        tc.DataGridView1.Rows.Add("Internal", "Level", "Usigned int16", "321", "Not Historical", "", "", "40001")
        tc.DataGridView1.Rows.Add("Rtu Network / 1", "Copy", "Usigned int16", "0", "Not Historical", "", "", "")
        tc.SplitContainer6.Panel2.Controls.Clear()
        tc.TreeView3.Nodes.Clear()
        tc.RtuNetYap()
        tc.tag_say()
        cp.NumericUpDown21.Value = port
        cp.CheckBox20.Checked = True
        cp.CheckBox19.Checked = True
        ' Without a dongle AnaSayfa_Load leaves the program with the Basic driver licence.
        forms.AnaSayfa.Basic = True
        Try
            tc.connection_ac(False)
            Assert.True(Until(Function() CStr(tc.DataGridView1.Rows(1).Cells(3).Value) = "321"))
            tc.DataGridView1.Rows(1).Cells(3).Value = "55"
            tc.ValueWriteToPlc(1)
            Assert.True(Until(Function() CStr(tc.DataGridView1.Rows(0).Cells(3).Value) = "55"))
        Finally
            tc.RtuDisconnect()
            tc.Connected = False
            cp.CheckBox19.Checked = False
        End Try
    End Sub

    Private Shared Function Until(ByVal cond As Func(Of Boolean)) As Boolean
        Dim t As Date = Now.AddSeconds(10)
        Do Until cond()
            If Now > t Then Return False
            Application.DoEvents()
            Thread.Sleep(5)
        Loop
        Return True
    End Function
End Class
