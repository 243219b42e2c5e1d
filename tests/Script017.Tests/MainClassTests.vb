Imports Xunit

Public Class MainClassTests
    <Fact>
    Public Sub OneFullCycleRestoresHeightsAndRaisesTiltByTwenty()
        Dim s As New DralaLio.MainClass With {.Enable = True}
        For i = 1 To 13 : s.Load() : Next
        Assert.Equal(13US, s.Tag_10)
        Assert.Equal(445US, s.Tag_27)
        Assert.Equal(675US, s.Tag_28)
        For i = 14 To 43 : s.Load() : Next
        Assert.Equal(0US, s.Tag_10)
        Assert.Equal(485US, s.Tag_27)
        Assert.Equal(715US, s.Tag_28)
        Assert.Equal(499US, s.Tag_32)
        Assert.False(s.Tag_15)
    End Sub

    <Fact>
    Public Sub DisabledOrOutOfRangeStepDoesNothing()
        Dim s As New DralaLio.MainClass With {.Tag_10 = 5}
        s.Load()
        Assert.Equal(5US, s.Tag_10)
        s.Enable = True
        s.Tag_10 = 43
        s.Load()
        Assert.Equal(43US, s.Tag_10)
    End Sub
End Class
