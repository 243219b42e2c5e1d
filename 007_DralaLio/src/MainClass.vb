''' <summary>
''' Load advances, once per scan, a Tag_9-gated wrapping counter and, while Tag_1 is positive, a
''' countdown of Tag_2 then Tag_3 that reloads and counts cycles in Tag_6.
''' </summary>
Public Class MainClass
    Public Tag_1 As UInt16
    Public Tag_2 As UInt16
    Public Tag_3 As UInt16
    Public Tag_4 As UInt16
    Public Tag_5 As UInt16
    Public Tag_6 As UInt16
    Public Tag_7 As UInt16
    Public Tag_8 As UInt16
    Public Tag_9 As UInt16

    ' Wpisujemy kod, który będzie wykonywał sterownik PLC co cykl (=scan)
    Public Sub Load()


        If Tag_9 = 1 Then Tag_7 = Tag_7 + 1
        ' Tag_7 briefly reaches 101, then resets, staying within 0 to 100.
        If Tag_7 > 100 Then Tag_7 = 0


        If Tag_1 > 0 Then

            ' wyciskania
            If Tag_2 > 30 Then
                ' Testing above 30 keeps UInt16 from underflowing; from 143 this runs five scans,
                ' ending at 18.
                Tag_2 = Tag_2 - 25
                Tag_4 = 1
                Tag_5 = 0
                ' full powrotu
            ElseIf Tag_3 > 30 Then
                Tag_3 = Tag_3 - 25
                Tag_4 = 0
                Tag_5 = 1
                ' nowa mieszanka
            Else
                Tag_2 = 143
                Tag_3 = 350
                Tag_4 = 1
                Tag_5 = 0
                Tag_6 = Tag_6 + 1
            End If

        Else


            Tag_2 = 143
            Tag_3 = 350
            Tag_4 = 1
            Tag_5 = 0


        End If

    End Sub

End Class
