Imports System.IO
Imports Xunit

Public Class BarCodeReaderTests
    ' A barcode line written into one end of a pseudo-terminal pair is reported by the reader on
    ' the other end, cut at its terminator (13), with the reader's tag index.
    <Fact>
    Public Sub BarcodeLineOnSerialPortRaisesReadBarcode()
        Using line As New PtyLine()
            Dim reader As New BCodeReader.BarCodeReader()
            reader.Port_Set = line.A & ";9600;None;None;8;1;ASCII;13;False;0;0"
            reader.Tag_Index = 7
            Dim gotTag As UInteger = 0, gotValue As String = Nothing
            AddHandler reader.ReadBarcode_, Sub(s, tagId, value)
                                                gotTag = tagId
                                                gotValue = value
                                            End Sub
            reader.Start()
            Using scanner As New FileStream(line.B, FileMode.Open, FileAccess.Write)
                Dim code() As Byte = Text.Encoding.ASCII.GetBytes("8691234567890" & vbCr & vbLf)
                scanner.Write(code, 0, code.Length)
                scanner.Flush()
                PtyLine.WaitFor(Function() gotValue IsNot Nothing)
            End Using
            Assert.Equal("8691234567890", gotValue)
            Assert.Equal(7UI, gotTag)
        End Using
    End Sub
    ' A scan that arrives in two parts, the first read before the rest with its terminator comes,
    ' is reported once and whole.
    <Fact>
    Public Sub BarcodeArrivingInTwoPartsIsReportedWhole()
        Using line As New PtyLine(), reader As New BCodeReader.BarCodeReader()
            reader.Port_Set = line.A & ";9600;None;None;8;1;ASCII;13;False;0;0"
            Dim gotValues As New List(Of String)
            AddHandler reader.ReadBarcode_, Sub(s, tagId, value) gotValues.Add(value)
            reader.Start()
            Using scanner As New FileStream(line.B, FileMode.Open, FileAccess.Write)
                Dim first() As Byte = Text.Encoding.ASCII.GetBytes("869123")
                scanner.Write(first, 0, first.Length)
                scanner.Flush()
                ' Long enough for the reader's 40 ms read delay to pass before the rest arrives.
                PtyLine.WaitFor(Function() False, 500)
                Dim rest() As Byte = Text.Encoding.ASCII.GetBytes("4567890" & vbCr & vbLf)
                scanner.Write(rest, 0, rest.Length)
                scanner.Flush()
                PtyLine.WaitFor(Function() gotValues.Contains("8691234567890") OrElse gotValues.Contains("4567890"))
            End Using
            Assert.Equal({"8691234567890"}, gotValues)
        End Using
    End Sub
End Class
