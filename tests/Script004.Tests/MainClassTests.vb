Imports Xunit

Public Class MainClassTests
    <Fact>
    Public Sub SideZeroAdvancesTag1AndMovesToSideOneAfter720()
        Dim s As New DralaLio.MainClass With {.Enable = True, .Tag_1 = 716}
        s.Load()
        Assert.True(s.Tag_5)
        Assert.Equal(1US, s.Tag_9)
        Assert.Equal(New UShort() {6, 441, 720, 6}, New UShort() {s.Tag_1, s.Tag_2, s.Tag_3, s.Tag_4})
    End Sub

    <Fact>
    Public Sub SideThreeWrapsToSideZeroAndDisabledDoesNothing()
        Dim s As New DralaLio.MainClass With {.Enable = True, .Tag_9 = 3, .Tag_4 = 440}
        s.Load()
        Assert.True(s.Tag_8)
        Assert.Equal(0US, s.Tag_9)
        s.Enable = False
        s.Load()
        Assert.Equal(6US, s.Tag_4)
    End Sub
End Class
