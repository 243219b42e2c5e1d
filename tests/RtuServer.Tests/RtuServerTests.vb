Imports System.IO
Imports System.Threading
Imports Xunit

Public Class RtuServerTests
    Private Shared ReadOnly S As String = ChrW(182)

    ''' <summary>A settings file in Tag_Creator's layout: network line A, then tags of station 1,
    ''' group G1 (each "address|name|type|value").</summary>
    Private Shared Function Settings(ByVal net As String, ByVal ParamArray tags() As String) As String
        Dim f As String = Path.GetTempFileName
        File.WriteAllLines(f, {"D" & S & "0" & S & "0" & S & "0" & S & "0" & S & "1" & S & "1" & S, "A" & S & net, "B" & S & "1", "C" & S & "G1'100"}.Concat(tags.Select(Function(t) "Tag" & S & "1" & S & "G1" & S & "100" & S & t.Replace("|", S) & S)))
        Return f
    End Function

    ''' <summary>Modbus RTU master against the RtuSlave driver (018) on a pseudo-terminal pair:
    ''' reads a register, a 32-bit value and a coil from the slave's table, and writes a register
    ''' and a coil into it.</summary>
    <Fact>
    Public Sub ExchangesTagValuesWithRtuSlaveOverRtu()
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        Dim line As New PtyLine
        Dim slave As New RtuSlave.RtuSlave
        Dim drv As New RtuServer.RtuServer_
        Try
            Dim slaveFile As String = Path.GetTempFileName
            File.WriteAllLines(slaveFile, {"D" & S & "1" & S & "1" & S & "1" & S & "1" & S & "1" & S & "1" & S, "A" & S & "Station 1'" & line.B & ",9600,None,1,None,1,FH", "B" & S & "T1",
                "Tag" & S & "T1" & S & "40001" & S & "Speed" & S & "Signed int16" & S & "1234" & S & S & S & S,
                "Tag" & S & "T1" & S & "40003" & S & "Total" & S & "Signed int32" & S & "-100000" & S & S & S & S,
                "Tag" & S & "T1" & S & "1" & S & "Pump" & S & "Boolean" & S & "True" & S & S & S & S})
            slave.LoadSettings_ = slaveFile
            slave.Connect_ = True
            drv.LoadSettings_ = Settings(line.A & ",9600,8,None,One", "40001|Speed|Signed int16|0", "40003|Total|Signed int32|0", "00001|Pump|Boolean|False")
            Dim got As New Dictionary(Of UInteger, String)
            AddHandler drv.ReadValue_, Sub(o, id, v) got(id) = v
            Assert.True(drv.TagListErr_)
            drv.MainTagIndex = {0, 1, 2}
            drv.Connect_ = True
            Assert.True(PtyLine.WaitFor(Function() got.Count = 3))
            Assert.Equal({"1234", "-100000", "True"}, {got(0), got(1), got(2)})
            drv.Value_(0) = "777"
            drv.Value_(2) = "False"
            Assert.True(PtyLine.WaitFor(Function() got(0) = "777" And got(2) = "False"))
            Dim list As String(,) = slave.TagList_
            Assert.Equal({"777", "False"}, {list(4, 0), list(4, 2)})
        Finally
            drv.Connect_ = False
            slave.Connect_ = False
            line.Dispose()
        End Try
    End Sub

    ''' <summary>The status strip says "Connected" (and Connected_ is raised) once the slave
    ''' answers, and the station's time-out on a silent line.</summary>
    <Fact>
    Public Sub StatusShowsConnectedOnAHealthyLinkAndTimeOutOnASilentOne()
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        Dim line As New PtyLine, silentLine As New PtyLine
        Dim slave As New RtuSlave.RtuSlave
        Dim drv As New RtuServer.RtuServer_, silent As New RtuServer.RtuServer_
        Try
            Dim slaveFile As String = Path.GetTempFileName
            File.WriteAllLines(slaveFile, {"D" & S & "1" & S & "1" & S & "1" & S & "1" & S & "1" & S & "1" & S, "A" & S & "Station 1'" & line.B & ",9600,None,1,None,1,FH", "B" & S & "T1",
                "Tag" & S & "T1" & S & "40001" & S & "Speed" & S & "Signed int16" & S & "1234" & S & S & S & S})
            slave.LoadSettings_ = slaveFile
            slave.Connect_ = True
            drv.LoadSettings_ = Settings(line.A & ",9600,8,None,One", "40001|Speed|Signed int16|0")
            silent.LoadSettings_ = Settings(silentLine.A & ",9600,8,None,One", "40001|Speed|Signed int16|0")
            Dim connected As Boolean
            AddHandler drv.Connected_, Sub(o, st) connected = st
            drv.MainTagIndex = {0} : silent.MainTagIndex = {0}
            drv.Connect_ = True : silent.Connect_ = True
            Dim status = Function(d As Control) d.Controls.OfType(Of StatusStrip).First.Items(0).Text
            Assert.True(PtyLine.WaitFor(Function() connected AndAlso status(drv) = "Connected"), status(drv))
            Assert.True(PtyLine.WaitFor(Function() status(silent) = "1 Time Out"), status(silent))
        Finally
            drv.Connect_ = False
            silent.Connect_ = False
            slave.Connect_ = False
            line.Dispose()
            silentLine.Dispose()
        End Try
    End Sub
End Class
