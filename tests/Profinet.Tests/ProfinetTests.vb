Imports System.IO
Imports System.Threading
Imports Xunit

Public Class ProfinetTests
    ''' <summary>Loads a network from a settings file in Tag_Creator's format, connects, reads a
    ''' word, a bit and a real from the S7 stand-in and writes a real back.</summary>
    <Fact>
    Public Sub ExchangesTagValuesWithS7Plc()
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        Dim plc As New S7Device.S7Plc
        plc.Start()
        plc.Area(&H84, 1)(2) = &H12 : plc.Area(&H84, 1)(3) = &H34
        plc.Area(&H83)(0) = 4
        Dim s As String = ChrW(182), file As String = Path.GetTempFileName
        IO.File.WriteAllLines(file, {"D" & s & "0" & s & "0" & s & "0" & s & "0" & s & "1" & s & "1" & s, "A" & s & "127.0.0.1:" & plc.Port & ",0,2", "B" & s & "G1'100",
            "Tag" & s & s & "G1" & s & "100" & s & "DB1.DBW2" & s & "Speed" & s & "Signed int16" & s & "0" & s & s & "1" & s,
            "Tag" & s & s & "G1" & s & "100" & s & "M0.2" & s & "Run" & s & "Boolean" & s & "False" & s & s & "1" & s,
            "Tag" & s & s & "G1" & s & "100" & s & "DB1.DBD4" & s & "Total" & s & "Floatpoint" & s & "0" & s & s & "1" & s})
        Dim drv As New Global.Profinet.Profinet
        drv.LoadSettings_ = file
        Dim got As New Dictionary(Of UInteger, String)
        AddHandler drv.ReadValue_, Sub(o, id, v) got(id) = v
        Assert.True(drv.TagListErr_)
        drv.MainTagIndex = {0, 1, 2}
        drv.Connect_ = True
        Try
            Assert.True(Until(Function() got.Count = 3))
            Assert.Equal("4660", got(0))
            Assert.Equal("True", got(1))
            drv.Value_(2) = "1.5"
            Assert.True(Until(Function() got(2) = "1.5"))
            Assert.Equal(New Byte() {&H3F, &HC0, 0, 0}, plc.Area(&H84, 1).Skip(4).Take(4).ToArray)
        Finally
            drv.Connect_ = False
            plc.Stop()
        End Try
    End Sub

    Private Function Until(ByVal cond As Func(Of Boolean)) As Boolean
        Dim t As Date = Now.AddSeconds(10)
        Do While Now < t
            Application.DoEvents()
            If cond() Then Return True
            Thread.Sleep(10)
        Loop
        Return False
    End Function
End Class
