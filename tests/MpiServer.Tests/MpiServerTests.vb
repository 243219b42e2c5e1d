Imports System.IO
Imports System.Threading
Imports Xunit

Public Class MpiServerTests
    ''' <summary>Loads a network from a settings file in Tag_Creator's format, connects through the
    ''' MPI adapter stand-in on a pseudo-terminal pair to the PLC at MPI address 2, reads a word
    ''' holding DLE bytes, a counter and an input bit, and sets a marker bit.</summary>
    <Fact>
    Public Sub ExchangesTagValuesWithPlcBehindMpiAdapter()
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        Dim line As New PtyLine
        Dim adapter As New MpiDevice.MpiAdapter
        Dim plc As New S7Device.S7Plc
        adapter.Plcs(2) = plc
        Dim drv As New Global.MpiServer.MpiServer
        Try
            plc.Area(&H84, 10)(0) = &H10 : plc.Area(&H84, 10)(1) = &H10
            plc.Area(&H84, 10)(2) = 1 : plc.Area(&H84, 10)(3) = &H23
            plc.Area(&H81)(0) = 2
            adapter.Start(line.B)
            Dim s As String = ChrW(182), settings As String = Path.GetTempFileName
            IO.File.WriteAllLines(settings, {"D" & s & "0" & s & "0" & s & "0" & s & "0" & s & "1" & s & "1" & s, "A" & s & line.A & ",38400,0", "B" & s & "2", "C" & s & "G1'100",
                "Tag" & s & "2" & s & "G1" & s & "100" & s & "DB10.DBW0" & s & "Flow" & s & "Usigned int16" & s & "0" & s,
                "Tag" & s & "2" & s & "G1" & s & "100" & s & "DB10.DBW2" & s & "Pieces" & s & "Counter" & s & "0" & s,
                "Tag" & s & "2" & s & "G1" & s & "100" & s & "I0.1" & s & "Door" & s & "Boolean" & s & "False" & s,
                "Tag" & s & "2" & s & "G1" & s & "100" & s & "M1.0" & s & "Start" & s & "Boolean" & s & "False" & s})
            drv.LoadSettings_ = settings
            Dim got As New Dictionary(Of UInteger, String)
            AddHandler drv.ReadValue_, Sub(o, id, v) got(id) = v
            Assert.True(drv.TagListErr_)
            drv.MainTagIndex = {0, 1, 2, 3}
            drv.Connect_ = True
            Assert.True(PtyLine.WaitFor(Function() got.Count = 4))
            Assert.Equal({"4112", "123", "True", "False"}, {got(0), got(1), got(2), got(3)})
            drv.Value_(3) = "True"
            Assert.True(PtyLine.WaitFor(Function() got(3) = "True"))
            Assert.Equal(1, plc.Area(&H83)(1))
        Finally
            drv.Connect_ = False
            adapter.Stop()
            line.Dispose()
        End Try
    End Sub
End Class
