Imports Xunit

Public Class MainClassTests
    <Fact>
    Public Sub CountersStepAndWrapAboveHundredWhileTag6IsSet()
        Dim s As New DralaLio.MainClass With {.Tag_6 = 1}
        Dim seen As New List(Of UShort)
        For i = 1 To 11
            s.Load()
            seen.Add(s.Tag_1)
        Next
        Assert.Equal(New UShort() {10, 20, 30, 40, 50, 60, 70, 80, 90, 100, 0}, seen.ToArray())
    End Sub

    <Fact>
    Public Sub ZeroTag6FreezesTheCounters()
        Dim s As New DralaLio.MainClass With {.Tag_1 = 30}
        s.Load()
        Assert.Equal(30US, s.Tag_1)
    End Sub
End Class
