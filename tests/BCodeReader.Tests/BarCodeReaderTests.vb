Imports System.Diagnostics
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

Public Class BarCodeReaderTests
    ' A barcode line written into one end of a socat pseudo-terminal pair is reported by the
    ' reader on the other end, without its terminator, with the reader's tag index.
    <Fact>
    Public Sub BarcodeLineOnSerialPortRaisesReadBarcode()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "bcr" & Process.GetCurrentProcess().Id)
        Directory.CreateDirectory(dir)
        Dim socat As Process = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & dir & "/a pty,raw,echo=0,link=" & dir & "/b") With {.UseShellExecute = False})
        Try
            For i = 1 To 50
                If File.Exists(dir & "/a") And File.Exists(dir & "/b") Then Exit For
                Thread.Sleep(100)
            Next
            Dim reader As New BCodeReader.BarCodeReader()
            reader.Port_Set = dir & "/a;9600;None;None;8;1;ASCII;13;False;0;0"
            reader.Tag_Index = 7
            Dim gotTag As UInteger = 0, gotValue As String = Nothing
            AddHandler reader.ReadBarcode_, Sub(s, tagId, value)
                                                gotTag = tagId
                                                gotValue = value
                                            End Sub
            reader.Start()
            Using scanner As New FileStream(dir & "/b", FileMode.Open, FileAccess.Write)
                Dim line() As Byte = Text.Encoding.ASCII.GetBytes("8691234567890" & vbCr)
                scanner.Write(line, 0, line.Length)
                scanner.Flush()
                Dim until As Date = Now.AddSeconds(5)
                While gotValue Is Nothing And Now < until
                    Application.DoEvents()
                    Thread.Sleep(10)
                End While
            End Using
            Assert.Equal("8691234567890", gotValue)
            Assert.Equal(7UI, gotTag)
        Finally
            socat.Kill()
        End Try
    End Sub
End Class
