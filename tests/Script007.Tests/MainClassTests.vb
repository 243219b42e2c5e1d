Imports Xunit

Public Class MainClassTests
    <Fact>
    Public Sub PressingStrokeLowersTag2UntilReturnThenStartsANewMix()
        Dim s As New DralaLio.MainClass With {.Tag_1 = 1, .Tag_2 = 143, .Tag_3 = 350}
        For i = 1 To 5 : s.Load() : Next
        Assert.Equal(18US, s.Tag_2)
        Assert.Equal(1US, s.Tag_4)
        For i = 1 To 13 : s.Load() : Next
        Assert.Equal(25US, s.Tag_3)
        Assert.Equal(1US, s.Tag_5)
        s.Load()
        Assert.Equal(New UShort() {143, 350, 1}, New UShort() {s.Tag_2, s.Tag_3, s.Tag_6})
    End Sub

    <Fact>
    Public Sub Tag7CountsWhileTag9IsOneAndWrapsAboveHundred()
        Dim s As New DralaLio.MainClass With {.Tag_9 = 1, .Tag_7 = 100}
        s.Load()
        Assert.Equal(0US, s.Tag_7)
    End Sub
End Class
