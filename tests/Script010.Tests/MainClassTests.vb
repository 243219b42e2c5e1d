Imports Xunit

Public Class MainClassTests
    <Fact>
    Public Sub EachLoadTogglesTag8AndCountsTag1Tag2Tag3()
        Dim s As New DralaLio.MainClass
        s.Load()
        Assert.True(s.Tag_8)
        Assert.Equal(1, s.Tag_1)
        Assert.Equal(2, s.Tag_2)
        Assert.Equal(1.2F, s.Tag_3)
        s.Load()
        Assert.False(s.Tag_8)
    End Sub

    <Fact>
    Public Sub CounterRestartsAtOneAfterPassingHundred()
        Dim s As New DralaLio.MainClass With {.Tag_1 = 101, .Tag_3 = 50}
        s.Load()
        Assert.Equal(1, s.Tag_1)
        Assert.Equal(1.2F, s.Tag_3)
    End Sub
End Class
