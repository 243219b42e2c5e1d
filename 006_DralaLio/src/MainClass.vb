''' <summary>
''' Each Load call, unless Tag_6 is zero, advances Tag_1 to Tag_5 by 10, 5, 15, 20 and 25, and
''' resets any that exceeds 100 to zero (for example, 95 plus 10 gives 0).
''' </summary>
Public Class MainClass
    Public Tag_1 As UInt16
    Public Tag_2 As UInt16
    Public Tag_3 As UInt16
    Public Tag_4 As UInt16
    Public Tag_5 As UInt16
    Public Tag_6 As UInt16


    Sub Load()

        If Tag_6 = 0 Then Exit Sub

        Tag_1 += 10
        Tag_2 += 5
        Tag_3 += 15
        Tag_4 += 20
        Tag_5 += 25

        If Tag_1 > 100 Then Tag_1 = 0
        If Tag_2 > 100 Then Tag_2 = 0
        If Tag_3 > 100 Then Tag_3 = 0
        If Tag_4 > 100 Then Tag_4 = 0
        If Tag_5 > 100 Then Tag_5 = 0

    End Sub

End Class
