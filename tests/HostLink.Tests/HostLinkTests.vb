Imports System.IO
Imports System.Threading
Imports Xunit

Public Class HostLinkTests
    ''' <summary>Loads a network from a settings file in Tag_Creator's format, connects over a
    ''' pseudo-terminal pair, reads a DM word, a low-word-first double word and a CIO bit from the
    ''' Host Link stand-in and writes a BCD word back.</summary>
    <Fact>
    Public Sub ExchangesTagValuesWithHostLinkPlc()
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        Dim dir As String = Path.Combine(Path.GetTempPath, "hl" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Dim line As New PtyLine
        Dim plc As New HostLinkDevice.HostLinkPlc With {.Unit = 1}
        Dim drv As New Global.HostLink.HostLink_
        Try
            plc.Words("D"c)(100) = 1234
            plc.Words("D"c)(200) = &H7960 : plc.Words("D"c)(201) = &HFFFE
            plc.Words("R"c)(10) = &H20
            plc.Start(line.B)
            Dim s As String = ChrW(182), settings As String = Path.Combine(dir, "Hostlink_1.hst")
            IO.File.WriteAllLines(settings, {"D" & s & "0" & s & "0" & s & "0" & s & "0" & s & "1" & s & "1" & s, "A" & s & line.A & ",9600,7,Even,Two", "B" & s & "1", "C" & s & "G1'100",
                "Tag" & s & "1" & s & "G1" & s & "100" & s & "DM100" & s & "Level" & s & "Usigned int16" & s & "0" & s,
                "Tag" & s & "1" & s & "G1" & s & "100" & s & "DM200" & s & "Count" & s & "Signed int32" & s & "0" & s,
                "Tag" & s & "1" & s & "G1" & s & "100" & s & "CIO10.05" & s & "Pump" & s & "Boolean" & s & "False" & s,
                "Tag" & s & "1" & s & "G1" & s & "100" & s & "DM300" & s & "Recipe" & s & "Bcd" & s & "0" & s})
            drv.LoadSettings_ = settings
            Dim got As New Dictionary(Of UInteger, String)
            AddHandler drv.ReadValue_, Sub(o, id, v) got(id) = v
            Assert.True(drv.TagListErr_)
            drv.MainTagIndex = {0, 1, 2, 3}
            drv.Connect_ = True
            Assert.True(PtyLine.WaitFor(Function() got.Count = 4))
            Assert.Equal({"1234", "-100000", "True", "0"}, {got(0), got(1), got(2), got(3)})
            drv.Value_(3) = "1234"
            Assert.True(PtyLine.WaitFor(Function() got(3) = "1234"))
            Assert.Equal(&H1234US, plc.Words("D"c)(300))
        Finally
            drv.Connect_ = False
            plc.Stop()
            line.Dispose()
        End Try
    End Sub
End Class
